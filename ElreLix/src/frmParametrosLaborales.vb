' Edits four per-year labour parameter tables in the shared server database through four
' GrillaTabla grids, which the constructor configures with table, sort order, column titles and
' widths. Each grid is filtered by the year chosen in udEjercicio and is reloaded when the form
' loads and whenever that year changes. A button seeds an empty year by copying the previous
' year's rows into all four tables, then reloads. On closing, each grid with pending edits offers
' to save them.
Imports System.Windows.Forms

''' <summary>
''' Parámetros laborales por ejercicio: cotización (bases/tipos), IRPF y SMI
''' (rrhh_parametros), grupos de cotización (rrhh_param_grupos), escala de
''' retención IRPF (rrhh_param_escala_irpf) y tarifa de primas AT/EP
''' (rrhh_tarifa_at).
''' </summary>
Public Class frmParametrosLaborales

    ''' <summary>
    ''' Only configures the grids and wires events; no data is read until the Load event runs
    ''' cargar.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        estiloAsesoria(Me)

        With gParametros
            .Titulo = "Cotización, IRPF y SMI"
            .Tabla = "rrhh_parametros"
            .BaseDatos = modConexionServer.bdComunServer
            .Orden = "clave"
            .Titulos("clave") = "Clave"
            .Titulos("valor") = "Valor"
            .Titulos("descripcion") = "Descripción"
            .Anchos("clave") = 200
            .Anchos("descripcion") = 520
        End With

        With gGrupos
            .Titulo = "Bases mínimas y máximas por grupo"
            .Tabla = "rrhh_param_grupos"
            .BaseDatos = modConexionServer.bdComunServer
            .Orden = "grupo"
            .Titulos("grupo") = "Grupo"
            .Titulos("descripcion") = "Descripción"
            .Titulos("diaria") = "Bases diarias"
            .Titulos("baseMinima") = "Base mínima"
            .Titulos("baseMaxima") = "Base máxima"
            .Anchos("descripcion") = 340
        End With

        With gEscala
            .Titulo = "Escala de retención IRPF"
            .Tabla = "rrhh_param_escala_irpf"
            .BaseDatos = modConexionServer.bdComunServer
            .Orden = "desde"
            .Titulos("desde") = "Base desde"
            .Titulos("cuotaDesde") = "Cuota hasta ese importe"
            .Titulos("tipo") = "Tipo %"
        End With

        With gTarifa
            .Titulo = "Tarifa de primas AT/EP"
            .Tabla = "rrhh_tarifa_at"
            .BaseDatos = modConexionServer.bdComunServer
            ' Sorted by cuadro and then by codigo, so codes of the same cuadro stay together.
            .Orden = "cuadro, codigo"
            ' Restricts the cuadro column to a drop-down; the array lists "I" and "II", each
            ' followed by its caption.
            .Desplegable("cuadro", New Object() {"I", "Cuadro I (CNAE)", "II", "Cuadro II (ocupación)"})
            .Titulos("cuadro") = "Cuadro"
            .Titulos("codigo") = "Código"
            .Titulos("descripcion") = "Descripción"
            .Titulos("tipoIT") = "IT %"
            .Titulos("tipoIMS") = "IMS %"
            .Anchos("descripcion") = 480
        End With

        ' The year starts from the main form's selector. It is assigned before the ValueChanged
        ' handler is attached, so this assignment does not trigger a premature cargar.
        udEjercicio.Value = CInt(frmPrincipal.udEjercicio.Value)

        AddHandler udEjercicio.ValueChanged, AddressOf udEjercicio_ValueChanged
        AddHandler btnCopiarAnterior.Click, AddressOf btnCopiarAnterior_Click
        AddHandler Me.Load, AddressOf frmParametrosLaborales_Load
        AddHandler Me.FormClosing, AddressOf frmParametrosLaborales_FormClosing
    End Sub

    ''' <summary>Carga todas las grillas filtrando por el ejercicio actual.</summary>
    Private Sub cargar()
        For Each g As GrillaTabla In New GrillaTabla() {gParametros, gGrupos, gEscala, gTarifa}
            ' The fixed value is reassigned on every load, so a change of year re-filters all four
            ' grids before Cargar reads them.
            g.ValoresFijos("ejercicio") = CInt(udEjercicio.Value)
            g.Cargar()
        Next
    End Sub

    ''' <summary>
    ''' Crea los parámetros del ejercicio elegido copiando los del ejercicio
    ''' anterior. Es el mecanismo para iniciar un año: luego el usuario ajusta
    ''' las pestañas de cotización e IRPF si han cambiado.
    ''' </summary>
    Private Sub copiarAnterior()
        ' The year is an integer from the spin control, so concatenating it into the SQL below
        ' yields a plain numeric literal.
        Dim ej As Integer = CInt(udEjercicio.Value)
        ' If any of the four tables already has rows for the year, none of the four
        ' tables is copied.
        If consultar("SELECT id FROM rrhh_parametros WHERE ejercicio=" & ej & " LIMIT 1", bdComunServer).Rows.Count > 0 _
            OrElse consultar("SELECT ejercicio FROM rrhh_param_grupos WHERE ejercicio=" & ej & " LIMIT 1", bdComunServer).Rows.Count > 0 _
            OrElse consultar("SELECT ejercicio FROM rrhh_param_escala_irpf WHERE ejercicio=" & ej & " LIMIT 1", bdComunServer).Rows.Count > 0 _
            OrElse consultar("SELECT ejercicio FROM rrhh_tarifa_at WHERE ejercicio=" & ej & " LIMIT 1", bdComunServer).Rows.Count > 0 Then
            MsgBox(String.Format("El ejercicio {0} ya tiene parámetros.", ej), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Aviso")
            Return
        End If
        ' Answering anything but Yes leaves all tables untouched.
        If MsgBox(String.Format("Se crearán los parámetros de {0} copiando los de {1}. Después deberá actualizar los valores que cambien. ¿Continuar?", ej, ej - 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Aviso") <> MsgBoxResult.Yes Then Return
        ' Example: with ej = 2025, rows with ejercicio = 2024 are read and reinserted with
        ' ejercicio = 2025. If 2024 has no rows, nothing is inserted and no message is shown.
        Dim anter As Integer = ej - 1
        ' Each INSERT names its columns explicitly and replaces only ejercicio, copying every
        ' other listed column unchanged from the source year.
        execSql("INSERT INTO rrhh_parametros (ejercicio, clave, valor, descripcion) " _
                & "SELECT " & ej & ", clave, valor, descripcion FROM rrhh_parametros WHERE ejercicio=" & anter, bdComunServer)
        execSql("INSERT INTO rrhh_param_grupos (ejercicio, grupo, descripcion, diaria, baseMinima, baseMaxima) " _
                & "SELECT " & ej & ", grupo, descripcion, diaria, baseMinima, baseMaxima FROM rrhh_param_grupos WHERE ejercicio=" & anter, bdComunServer)
        execSql("INSERT INTO rrhh_param_escala_irpf (ejercicio, desde, cuotaDesde, tipo) " _
                & "SELECT " & ej & ", desde, cuotaDesde, tipo FROM rrhh_param_escala_irpf WHERE ejercicio=" & anter, bdComunServer)
        execSql("INSERT INTO rrhh_tarifa_at (ejercicio, cuadro, codigo, descripcion, tipoIT, tipoIMS) " _
                & "SELECT " & ej & ", cuadro, codigo, descripcion, tipoIT, tipoIMS FROM rrhh_tarifa_at WHERE ejercicio=" & anter, bdComunServer)
        ' Reloads so the grids show the copied rows under the new year.
        cargar()
    End Sub

    ''' <summary>
    ''' Reloads all four grids for the newly selected year.
    ''' </summary>
    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs)
        cargar()
    End Sub

    Private Sub btnCopiarAnterior_Click(sender As Object, e As EventArgs)
        copiarAnterior()
    End Sub

    Private Sub frmParametrosLaborales_Load(sender As Object, e As EventArgs)
        cargar()
    End Sub

    ''' <summary>
    ''' The close is never cancelled: answering No discards that grid's edits. Grids are asked one
    ''' at a time, in the same order as cargar.
    ''' </summary>
    Private Sub frmParametrosLaborales_FormClosing(s As Object, e As FormClosingEventArgs)
        For Each g As GrillaTabla In New GrillaTabla() {gParametros, gGrupos, gEscala, gTarifa}
            ' AndAlso skips the prompt entirely for grids without changes.
            If g.HayCambios() AndAlso MsgBox(String.Format("Hay cambios sin guardar en «{0}». ¿Guardarlos?", g.Titulo), MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                g.Guardar()
            End If
        Next
    End Sub
End Class
