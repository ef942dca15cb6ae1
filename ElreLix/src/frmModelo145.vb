''' <summary>
''' Shows and edits a worker's yearly withholding data (Modelo 145) together with a grid of
''' dependent relatives. The constructor reads the worker's header row, sets up the family grid with
''' the worker's id as a fixed value, and wires the handlers. On Load, cargar fills the controls for
''' the chosen year and the grid loads its rows. Changing the year reloads the controls. guardar
''' writes one row per worker and year, then saves the grid.
''' </summary>
Public Class frmModelo145

    Private ReadOnly idObrero As Integer

    Public Sub New(idObrero As Integer, ejercicio As Integer)
        InitializeComponent()
        estiloAsesoria(Me)
        Me.idObrero = idObrero

        ' Expects the worker row to exist, because Rows(0) is read with no count check.
        Dim dt = consultar("SELECT nombre, apellido1, apellido2, cif, fechanacimiento FROM rrhh_obreros WHERE id=" & idObrero, bdEmpresaServer)
        Dim ob = dt.Rows(0)
        Dim nombre = $"Modelo 145 - {ob("nombre")} {ob("apellido1")} {ob("apellido2")} ({ob("cif")})"
        Me.Text = "ElreLix · " & nombre
        cabecera.Titulo = nombre
        lbNacimiento.Text = If(IsDBNull(ob("fechanacimiento")), "¡Falta la fecha de nacimiento en la ficha del trabajador!", "Nacimiento: " & CDate(ob("fechanacimiento")).ToString("dd/MM/yyyy"))
        If IsDBNull(ob("fechanacimiento")) Then lbNacimiento.ForeColor = Color.Firebrick
        udEjercicio.Value = ejercicio
        ' The handler is attached only after the year is set, so setting the initial value does
        ' not call cargar before Load does.
        AddHandler udEjercicio.ValueChanged, Sub() cargar()

        With gFamiliares
            .Titulo = "Descendientes (menores de 25 o con discapacidad) y ascendientes a cargo"
            .Tabla = "rrhh_obreros_familiares"
            .BaseDatos = bdEmpresaServer
            .ValoresFijos("idobrero") = idObrero
            .Desplegable("tipo", "DESCENDIENTE", "Descendiente", "ASCENDIENTE", "Ascendiente")
            desplegableDiscapacidad(gFamiliares, "discapacidad")
            .Titulos("tipo") = "Tipo"
            .Titulos("anioNacimiento") = "Año nacimiento"
            .Titulos("discapacidad") = "Discapacidad"
            .Titulos("porEntero") = "Computa por entero"
            .Titulos("convivencia") = "Ascendiente: nº descendientes con los que convive"
            .Anchos("convivencia") = 260
        End With

        AddHandler btnGuardar.Click, Sub() guardar()
        AddHandler btnCerrar.Click, Sub() Me.Close()
        AddHandler Me.Load, Sub()
                                cargar()
                                gFamiliares.Cargar()
                            End Sub
    End Sub

    Private Sub cargar()
        ' Takes the newest record at or before the chosen year, so an earlier year's data carries
        ' forward. For example, with rows for 2022 and 2024, choosing 2023 shows the 2022 values.
        Dim dt = consultar("SELECT * FROM rrhh_obreros_irpf WHERE idobrero=" & idObrero & " AND ejercicio<=" & udEjercicio.Value & " ORDER BY ejercicio DESC LIMIT 1", bdEmpresaServer)
        If dt.Rows.Count = 0 Then
            ' The default index 2 matches the value situacion=3 that guardar would store.
            cbSituacion.SelectedIndex = 2
            cbDiscapacidad.SelectedIndex = 0
            For Each c In {chMovilidad, chPensionista, chDesempleado, chVivienda, chCeuta}
                c.Checked = False
            Next
            txtPension.Value = 0
            txtAnualidades.Value = 0
            txtVoluntario.Value = 0
            txtNifConyuge.Text = ""
            Return
        End If
        Dim r = dt.Rows(0)
        ' situacion is stored 1-based and the combo is 0-based, so a stored 1 selects the first
        ' item. discapacidad, on the next line, maps directly to the index.
        cbSituacion.SelectedIndex = CInt(r("situacion")) - 1
        cbDiscapacidad.SelectedIndex = CInt(r("discapacidad"))
        chMovilidad.Checked = CBool(r("movilidad"))
        chPensionista.Checked = CBool(r("pensionista"))
        chDesempleado.Checked = CBool(r("desempleado"))
        chVivienda.Checked = CBool(r("prestamoVivienda"))
        chCeuta.Checked = CBool(r("ceutaMelilla"))
        txtPension.Value = CDec(r("pensionCompensatoria"))
        txtAnualidades.Value = CDec(r("anualidadesAlimentos"))
        txtVoluntario.Value = CDec(r("tipoVoluntario"))
        ' Reads the spouse's tax ID only if the column is present and not null, and falls back to
        ' an empty text.
        txtNifConyuge.Text = If(dt.Columns.Contains("nifConyuge") AndAlso Not IsDBNull(r("nifConyuge")), r("nifConyuge").ToString(), "")
    End Sub

    Private Sub guardar()
        ' Formats each value as an SQL literal through the grid's shared helper.
        Dim v = Function(o As Object) As String
                    Return GrillaTabla.SqlValor(o)
                End Function
        Dim valores = "situacion=" & (cbSituacion.SelectedIndex + 1) & ", discapacidad=" & cbDiscapacidad.SelectedIndex &
            ", movilidad=" & v(chMovilidad.Checked) & ", pensionista=" & v(chPensionista.Checked) &
            ", desempleado=" & v(chDesempleado.Checked) & ", prestamoVivienda=" & v(chVivienda.Checked) &
            ", ceutaMelilla=" & v(chCeuta.Checked) & ", pensionCompensatoria=" & v(txtPension.Value) &
            ", anualidadesAlimentos=" & v(txtAnualidades.Value) & ", tipoVoluntario=" & v(txtVoluntario.Value) &
            ", nifConyuge=" & v(txtNifConyuge.Text.Trim()) & ", fechaComunicacion=" & v(Date.Today)
        ' Looks for an exact match on the year. A year that was only shown by carry-forward gets
        ' its own new row here.
        Dim existe = consultar("SELECT id FROM rrhh_obreros_irpf WHERE idobrero=" & idObrero & " AND ejercicio=" & udEjercicio.Value, bdEmpresaServer)
        If existe.Rows.Count = 0 Then
            execSql("INSERT INTO rrhh_obreros_irpf SET idobrero=" & idObrero & ", ejercicio=" & udEjercicio.Value & ", " & valores, bdEmpresaServer)
        Else
            execSql("UPDATE rrhh_obreros_irpf SET " & valores & " WHERE id=" & existe.Rows(0)("id"), bdEmpresaServer)
        End If
        ' The relatives grid is saved after the withholding row, in a separate step.
        gFamiliares.Guardar()
        MsgBox("Datos guardados.", MsgBoxStyle.Information, "Modelo 145")
    End Sub

End Class
