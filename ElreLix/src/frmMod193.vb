' Shows and exports Modelo 193 data for the active company and the year in Ejercicio. cargarDatos
' reads the company row and the stored header for the year, then fills an in-memory table of
' payees that the grid displays. mostrarTotales compares the table's totals with the presented
' model 123 returns. Header edits are saved through guardarCabecera, and _cargando stops those
' saves while data is loading. GenerarFichero needs cargarDatos to have run first, because it
' reads contact fields from _empresa; it turns each table row into a Perceptor193, validates the
' list and writes the .193 file.
Imports System.IO
Imports ElreLix.CapitalMobiliario

''' <summary>Modelo 193: retenciones e ingresos a cuenta sobre rendimientos del capital mobiliario.</summary>
Public Class frmMod193

    ''' <summary>
    ''' Defaults to the current year. It is Friend so a caller can change it before the form loads
    ''' or reloads.
    ''' </summary>
    Friend Ejercicio As Integer = Date.Today.Year

    ''' <summary>
    ''' Formats the totals with Spanish separators, so 1234.5 is shown as "1.234,50".
    ''' </summary>
    Private ReadOnly es As Globalization.CultureInfo = Globalization.CultureInfo.GetCultureInfo("es-ES")

    ''' <summary>
    ''' Holds one row per payee. It feeds the grid, the totals and the generated file.
    ''' </summary>
    Private ReadOnly tabla As New DataTable

    Private _empresa As DataRow
    ''' <summary>
    ''' Stays True while cargarDatos fills the checkboxes, so their CheckedChanged handlers do not
    ''' save half-loaded values.
    ''' </summary>
    Private _cargando As Boolean

    Public Sub New()
        MyBase.New()
        Text = "Modelo 193"
        Font = New Font("Segoe UI", 9.0!)
        BackColor = ColorFondo

        ' This column order must match the positional values passed to tabla.Rows.Add in
        ' cargarDatos.
        With tabla.Columns
            .Add("nif", GetType(String))
            .Add("nombre", GetType(String))
            .Add("provincia", GetType(String))
            .Add("clave", GetType(String))
            .Add("naturaleza", GetType(Integer))
            .Add("pagos", GetType(Integer))
            .Add("importe", GetType(Decimal))
            .Add("base", GetType(Decimal))
            .Add("porcentaje", GetType(Decimal))
            .Add("retencion", GetType(Decimal))
            .Add("ultimaFecha", GetType(Date))
            .Add("nifRepresentante", GetType(String))
        End With

        With rejilla
            .Dock = DockStyle.Fill
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .ReadOnly = True
            .RowHeadersWidth = 24
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' Only the columns added below are shown, so ultimaFecha and nifRepresentante are
            ' hidden but still go into the file.
            .AutoGenerateColumns = False
        End With
        columna("nif", "NIF", 95, "")
        columna("nombre", "Apellidos y nombre / razón social", 280, "")
        columna("provincia", "Prov.", 45, "")
        columna("clave", "Clave", 45, "")
        ' The format "00" shows naturaleza as two digits, so 1 appears as "01".
        columna("naturaleza", "Nat.", 40, "00")
        columna("pagos", "Pagos", 50, "")
        columna("importe", "Percepciones", 100, "N2")
        columna("base", "Base retenciones", 110, "N2")
        columna("porcentaje", "%", 50, "N2")
        columna("retencion", "Retenciones", 100, "N2")
        rejilla.DataSource = tabla

        Dim panel As New TableLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True, .ColumnCount = 4,
                                                 .Padding = New Padding(8), .BackColor = Color.White}
        panel.Controls.Add(New Label With {.Text = "NIF", .AutoSize = True, .Margin = New Padding(3, 7, 3, 3)})
        panel.Controls.Add(txtNif)
        panel.Controls.Add(New Label With {.Text = "Declarante", .AutoSize = True, .Margin = New Padding(12, 7, 3, 3)})
        panel.Controls.Add(txtNombre)
        panel.Controls.Add(New Label With {.Text = "Nº identificativo", .AutoSize = True, .Margin = New Padding(3, 7, 3, 3)})
        panel.Controls.Add(txtJustificante)
        panel.Controls.Add(chPresentado)
        panel.SetColumnSpan(chPresentado, 2)
        panel.Controls.Add(chNaturalezaS)
        panel.SetColumnSpan(chNaturalezaS, 4)

        ' WinForms docks controls from the last added back to the first, so the grid, added first,
        ' fills whatever space the panel and label leave.
        Controls.Add(rejilla)
        Controls.Add(lbTotales)
        Controls.Add(panel)

        AddHandler chPresentado.CheckedChanged, Sub() If Not _cargando Then guardarCabecera()
        AddHandler chNaturalezaS.CheckedChanged, Sub() If Not _cargando Then guardarCabecera()
        ' This handler has no _cargando check of its own; guardarCabecera makes that check itself.
        AddHandler txtJustificante.Leave, Sub() guardarCabecera()
    End Sub


    Private Sub columna(campo As String, titulo As String, ancho As Integer, formato As String)
        Dim c As New DataGridViewTextBoxColumn With {.DataPropertyName = campo, .Name = campo, .HeaderText = titulo, .Width = ancho}
        ' An empty formato leaves the default cell format. Only "N2" columns are also
        ' right-aligned.
        If formato <> "" Then c.DefaultCellStyle.Format = formato
        If formato = "N2" Then c.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        rejilla.Columns.Add(c)
    End Sub


    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' The style is applied before the data is loaded.
        aplicarEstilo(Me)
        cargarDatos()
    End Sub


    Friend Sub cargarDatos()
        _cargando = True
        Try
            ' The LEFT JOIN keeps the company row when it has no obligations contact, leaving
            ' those contact fields empty. Rows(0) assumes the query returns at least one row.
            _empresa = consultar("SELECT empresas.*, " &
                                 "empresa_obligaciones.nombreContacto nombreContactoObligaciones, empresa_obligaciones.apellido1Contacto apellido1ContactoObligaciones, " &
                                 "empresa_obligaciones.apellido2Contacto apellido2ContactoObligaciones, empresa_obligaciones.telefono_contacto telefonoContactoObligaciones " &
                                 "FROM empresas LEFT JOIN empresa_obligaciones ON empresas.id=empresa_obligaciones.idempresa " &
                                 "WHERE empresas.id=" & IDEMPRESAACTIVA, bdComunServer).Rows(0)

            txtNif.Text = RcmTexto(_empresa, "cif")
            txtNombre.Text = nombreDeclarante()

            ' Reads the stored header for the year and restores the receipt number and both flags.
            Dim fila As DataRow = RcmFilaModelo193(Ejercicio)
            txtJustificante.Text = RcmTexto(fila, "numeroJustificante")
            chNaturalezaS.Checked = CBool(fila("naturalezaS"))
            chPresentado.Checked = CBool(fila("presentado"))

            ' Clearing first stops a reload from duplicating rows.
            tabla.Rows.Clear()
            For Each f As DataRow In RcmDatosModelo193(Ejercicio).Rows
                ' Uppercases the NIF with invariant rules, so the result does not depend on the
                ' machine's culture.
                tabla.Rows.Add(RcmTexto(f, "nif").ToUpperInvariant(), RcmNombreAeat(f), ProvinciaPerceptor(f),
                               RcmTexto(f, "clave"), Convert.ToInt32(RcmNumero(f, "naturaleza")), Convert.ToInt32(RcmNumero(f, "pagos")),
                               RcmNumero(f, "importe"), RcmNumero(f, "base"), RcmNumero(f, "porcentaje"),
                               RcmNumero(f, "retencion"), CDate(f("ultimaFecha")), RcmTexto(f, "nifRepresentante"))
            Next
        Finally
            ' Resetting in Finally keeps later checkbox edits saving even if loading failed.
            _cargando = False
        End Try

        mostrarTotales()
    End Sub


    Private Function nombreDeclarante() As String
        ' Joins the two surnames and trims them, so empty surnames give an empty string and only
        ' the company name is used. Surnames "X" and "Y" with name "Z" give "X Y Z".
        Dim personaFisica As String = (RcmTexto(_empresa, "apellido1") & " " & RcmTexto(_empresa, "apellido2")).Trim()
        Dim razonSocial As String = RcmTexto(_empresa, "nombre")
        Return If(personaFisica = "", razonSocial, personaFisica & " " & razonSocial)
    End Function


    Private Sub mostrarTotales()
        Dim base As Decimal = 0, retencion As Decimal = 0
        For Each f As DataRow In tabla.Rows
            base += CDec(f("base"))
            retencion += CDec(f("retencion"))
        Next

        ' trimestres starts at zero. If it is still zero after the call, no presented 123 was
        ' counted.
        Dim trimestres As Integer
        Dim retencion123 As Decimal = RetencionesPresentadas123(Ejercicio, trimestres)
        Dim texto As String = tabla.Rows.Count & " registros" &
                              "   ·   base " & base.ToString("N2", es) & " €" &
                              "   ·   retenciones " & retencion.ToString("N2", es) & " €"

        If trimestres = 0 Then
            texto &= vbCrLf & "No hay ningún modelo 123 de " & Ejercicio & " marcado como presentado."
            lbTotales.ForeColor = Color.FromArgb(160, 60, 0)
        ElseIf retencion123 <> retencion Then
            texto &= vbCrLf & "No cuadra con los 123 presentados (" & trimestres & " trimestres): " & retencion123.ToString("N2", es) &
                     " €. Diferencia " & (retencion - retencion123).ToString("N2", es) & " €."
            lbTotales.ForeColor = Color.FromArgb(180, 30, 30)
        Else
            texto &= vbCrLf & "Cuadra con los 123 presentados (" & trimestres & " trimestres)."
            lbTotales.ForeColor = Color.FromArgb(20, 110, 50)
        End If
        lbTotales.Text = texto
    End Sub


    Private Sub guardarCabecera()
        ' Also stops the Leave handler from saving during a load.
        If _cargando Then Exit Sub
        Try
            RcmGuardarModelo193(Ejercicio, Fichero193.SoloDigitos(txtJustificante.Text), chNaturalezaS.Checked, chPresentado.Checked)
        Catch ex As Exception
            ' The error is reported but not rethrown, so GenerarFichero carries on even if the
            ' save failed.
            MsgBox("No se ha podido guardar: " & ex.Message, MsgBoxStyle.Exclamation, "Modelo 193")
        End Try
    End Sub


    Friend Sub GenerarFichero(carpeta As String)
        ' Saves the header first, so the stored data matches the file about to be written.
        guardarCabecera()

        Dim declarante As New Declarante193()
        declarante.Ejercicio = Ejercicio
        declarante.Nif = txtNif.Text
        declarante.Nombre = txtNombre.Text
        declarante.Telefono = RcmTexto(_empresa, "telefonoContactoObligaciones")
        declarante.PersonaContacto = (RcmTexto(_empresa, "apellido1ContactoObligaciones") & " " &
                                      RcmTexto(_empresa, "apellido2ContactoObligaciones") & " " &
                                      RcmTexto(_empresa, "nombreContactoObligaciones")).Trim()
        declarante.NumeroJustificante = txtJustificante.Text
        declarante.NaturalezaS = chNaturalezaS.Checked

        Dim perceptores As New List(Of Perceptor193)
        For Each f As DataRow In tabla.Rows
            ' Every payee gets Pago and TipoPercepcion set to 1, and Reducciones is importe minus
            ' base; importe 1000 with base 800 gives 200.
            perceptores.Add(New Perceptor193 With {.Nif = f("nif").ToString(), .NifRepresentante = f("nifRepresentante").ToString(), .Nombre = f("nombre").ToString(), .Provincia = f("provincia").ToString(), .Clave = f("clave").ToString(), .Naturaleza = CInt(f("naturaleza")),
                .Pago = 1, .TipoPercepcion = 1, .Importe = CDec(f("importe")), .Base = CDec(f("base")),
                .Reducciones = CDec(f("importe")) - CDec(f("base")), .Porcentaje = CDec(f("porcentaje")),
                .Retencion = CDec(f("retencion")), .FechaDevengo = CDate(f("ultimaFecha"))})
        Next

        Dim errores As List(Of String) = ValidarModelo193(declarante, perceptores)
        ' If validation finds any error, no file is written and only the first 15 messages are
        ' shown.
        If errores.Count > 0 Then
            MsgBox("No se puede generar el fichero del modelo 193:" & vbCrLf & vbCrLf & String.Join(vbCrLf, errores.Take(15)), MsgBoxStyle.Exclamation, "Modelo 193")
            Exit Sub
        End If

        Try
            ' The name is the trimmed NIF, an underscore, the year and the extension .193.
            Dim fichero As String = Path.Combine(carpeta, txtNif.Text.Trim & "_" & Ejercicio & ".193")
            ' Code page 28591 writes the file as ISO-8859-1 (Latin-1) rather than UTF-8.
            File.WriteAllText(fichero, Fichero193.Generar(declarante, perceptores), System.Text.Encoding.GetEncoding(28591))
            Try
                My.Computer.Clipboard.SetText(txtNif.Text.Trim)
            Catch ex As Exception
                ' El portapapeles del sistema no siempre responde; no abortamos por esto.
            End Try
            MsgBox("Fichero del modelo 193 generado:" & vbCrLf & fichero & vbCrLf & vbCrLf & "Se abre la Sede de la AEAT: «Presente (mediante fichero)». El NIF está copiado.", MsgBoxStyle.Information, "Modelo 193")
            ' The tax agency's submission page is opened only after the file has been written
            ' successfully.
            AbrirConShell("https://sede.agenciatributaria.gob.es/Sede/procedimientoini/GI12.shtml")
        Catch ex As Exception
            MsgBox("No se ha podido generar el fichero: " & ex.Message, MsgBoxStyle.Exclamation, "Modelo 193")
        End Try
    End Sub

End Class
