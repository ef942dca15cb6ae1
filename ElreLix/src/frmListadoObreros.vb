''' <summary>
''' Lists the workers in rrhh_obreros that are not flagged as deleted, filtered by the search box,
''' and acts on the selected worker. The selected id is kept in lbId: it is preset to the first
''' result on each reload and updated by clicks. enviarDatos uses the text of destino to decide
''' which calling form receives the chosen worker, after which this form disposes itself. Adding and
''' editing open frmEditarObrero modally and reload the list afterwards. Deleting only sets the
''' papelera flag. Typing restarts a timer, so the query runs once the user pauses.
''' </summary>
Public Class frmListadoObreros
    ''' <summary>
    ''' Holds the last query result. Printing and PDF export reuse it, so they output exactly what
    ''' is currently listed.
    ''' </summary>
    Private filtrado As DataTable
    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click

        ' The editor's lookup lists and default country are prepared before the modal dialog
        ' opens. The list is reloaded once the dialog closes, so a newly saved worker appears.
        With frmEditarObrero
            .cargarVias()
            .cargarPaises()
            .txtPais.Text = "ESPAÑA"
            .cargarDiasNuevaJornada()
            .ShowDialog()
        End With

        Call cargarListado()

    End Sub

    Private Sub frmListadoEmpresas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim permisos() As String
        ' Index 1 of the comma-separated permission string controls both Add and Delete. VB
        ' converts the string to Boolean implicitly when it is assigned to Visible.
        permisos = traducirPermiso(RWUSUARIOACTIVO("permisoRrhh"), 0).Split(",")

        btnAñadir.Visible = permisos(1)
        btnEliminar.Visible = permisos(1)
        Call cargarListado()

    End Sub

    Public Sub cargarListado()
        ' The pattern is matched against cif and the three name parts joined with spaces, so a
        ' search such as "Juan Pérez" can match across fields. Backslashes and quotes are doubled
        ' so they stay literal inside the LIKE string.
        filtrado = consultar("SELECT * FROM rrhh_obreros WHERE CONCAT(cif,' ', nombre,' ', apellido1,' ', apellido2) LIKE '%" & txtbusca.Text.Replace("\", "\\").Replace("'", "''") & "%' AND papelera=False", bdEmpresaServer)
        ' Preselecting the first row lets Enter, Delete or Modify work without a click. If there
        ' are no results, lbId keeps its previous value.
        If filtrado.Rows.Count <> 0 Then
            lbId.Text = filtrado.Rows(0)("id")
        End If
        Dim i As Integer

        lvListado.Items.Clear()

        ' The column order is id as the item text, full name as SubItem 1 and cif as SubItem 2.
        ' The editarJornada and editarCurso branches read SubItem 1 by position.
        For i = 0 To filtrado.Rows.Count - 1
            lvListado.Items.Add(filtrado.Rows(i)("id"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows(i)("nombre") & " " & filtrado.Rows(i)("apellido1") & " " & filtrado.Rows(i)("apellido2"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows(i)("cif"))
        Next

        lvListado.HideSelection = True
    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click

        Call eliminar()

    End Sub
    Public Sub eliminar()
        ' Does nothing when no id has been set. The delete is soft: the row stays and papelera
        ' becomes True, which cargarListado excludes. The list reloads whether the answer is Yes
        ' or No.
        If lbId.Text <> "" Then
            If MsgBox("¿Seguro que desea eliminar el proveedor " & consultar("SELECT * FROM rrhh_obreros WHERE id=" & lbId.Text & "", bdEmpresaServer).Rows(0)("nombre") & "?", vbQuestion + vbYesNo, "Pregunta") = vbYes Then
                execSql("UPDATE rrhh_obreros SET papelera=True WHERE id=" & lbId.Text & "", bdEmpresaServer)
            End If
            Call cargarListado()
        End If
    End Sub
    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        Call modificar()
    End Sub
    Private Sub modificar()
        If lbId.Text <> "" Then

            With frmEditarObrero
                .cargarVias()
                .cargarPaises()
                ' The id must be written to the editor before cargarObrero runs, because that call
                ' follows immediately.
                .lbid.Text = lbId.Text

                .cargarObrero()

                .ShowDialog()
            End With
            Call cargarListado()
        End If
    End Sub
    Private Sub txtbusca_KeyDown(sender As Object, e As KeyEventArgs) Handles txtbusca.KeyDown
        Select Case e.KeyCode
            ' Key code 13 is Enter. It sends the selection onward exactly as a double-click does.
            Case 13
                Call enviarDatos()
        End Select
    End Sub

    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        If lvListado.SelectedItems.Count <> 0 Then
            lbId.Text = lvListado.SelectedItems(0).Text


        End If
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick

        Call enviarDatos()

    End Sub
    Public Sub enviarDatos()
        ' Each case writes the worker into the controls of one specific calling form, then
        ' disposes this picker. "principal" opens the editor instead, and an unmatched value does
        ' nothing. The branches that query by lbId take Rows(0), so they expect that id to exist.
        Select Case destino.Text
            Case "editarPartidaPresupuesto"
                frmEditarPartidasPresupuestoEx.lbIdObrero.Text = lbId.Text
                Me.Dispose()
            Case "editarCertificadoOperaciones"
                frmExtintoresEditarCertificadoOperaciones.lbIdTecnico.Text = lbId.Text
                Me.Dispose()
            Case "editarNomina"
                Dim trabajador As DataRow
                trabajador = consultar("SELECT * FROM rrhh_obreros WHERE id=" & lbId.Text & "", bdEmpresaServer).Rows(0)
                frmEditarNomina.txtCif.Text = trabajador("cif")

                Me.Dispose()
            Case "editarGastoIndirecto"
                Dim trabajador As DataRow
                trabajador = consultar("SELECT * FROM rrhh_obreros WHERE id=" & lbId.Text & "", bdEmpresaServer).Rows(0)
                With frmEditarGastoIndirecto
                    .lbIdSujeto.Text = trabajador("id")
                    .txtConcepto.Text = trabajador("nombre") & " " & trabajador("apellido1") & " " & trabajador("apellido2")
                    .txtPrecio.Text = FormatNumber(trabajador("costeMes"))
                End With
                Me.Dispose()
            Case "editarEjecucioGastoIndirecto"
                Dim trabajador As DataRow
                trabajador = consultar("SELECT * FROM rrhh_obreros WHERE id=" & lbId.Text & "", bdEmpresaServer).Rows(0)
                With frmEditarEjecutarGastoIndirecto
                    .lbIdSujeto.Text = trabajador("id")
                    .txtConcepto.Text = trabajador("nombre") & " " & trabajador("apellido1") & " " & trabajador("apellido2")
                    .txtPrecio.Text = FormatNumber(trabajador("costeMes"))
                End With
                Me.Dispose()


            Case "editarJornada"
                Dim linea As Integer
                ' This branch reads the list's current selection rather than lbId. If nothing is
                ' selected it exits without closing the form.
                If lvListado.SelectedIndices.Count = 0 Then Exit Sub
                linea = lvListado.SelectedIndices(0)
                With frmEditarJornadaTrabajadores
                    .lbidTrabajdor.Text = lvListado.Items(linea).Text
                    .txtNombreTrabajador.Text = lvListado.Items(linea).SubItems(1).Text

                End With
                Me.Dispose()

            Case "editarCurso"
                Dim linea As Integer
                If lvListado.SelectedIndices.Count = 0 Then Exit Sub
                linea = lvListado.SelectedIndices(0)
                With frmEditarCurso.lvDocentes
                    Dim linea1 As Integer
                    ' The count is captured before Add, so linea1 is the index of the newly
                    ' appended docente. Existing rows in the target list are kept.
                    linea1 = .Items.Count
                    .Items.Add(lvListado.Items(linea).Text)
                    .Items(linea1).SubItems.Add(lvListado.Items(linea).SubItems(1).Text)

                End With
                Me.Dispose()
            Case "editarcuenta_contabilidad"
                Dim trabajador As DataRow
                trabajador = consultar("SELECT * FROM rrhh_obreros WHERE id=" & lbId.Text & "", bdEmpresaServer).Rows(0)
                frmEditarSubCuenta.txtCifOrigen.Text = trabajador("cif")
                Me.Dispose()
            Case "editarProyecto_trabajador"
                Dim trabajador As DataRow
                trabajador = consultar("SELECT * FROM rrhh_obreros WHERE id=" & lbId.Text & "", bdEmpresaServer).Rows(0)

                frmProyectoEditarTarea.lbidTrabajdor.Text = trabajador("id")
                frmProyectoEditarTarea.txtNombreTrabajador.Text = trabajador("nombre") & " " & trabajador("apellido1") & " " & trabajador("apellido2")

                ' Converts the monthly cost into an hourly rate: monthly cost divided by the
                ' company's working days, divided by 8 hours. For example, 1600 / 20 = 80 per day,
                ' and 80 / 8 = 10 per hour. A zero or negative cost is passed through unchanged.
                Dim costeHora As Decimal = trabajador("costeMes")
                Dim diasTrabajo As Decimal = RWEMPRESA("diasTrabajoMes")

                If costeHora > 0 Then
                    costeHora = costeHora / diasTrabajo
                    costeHora = costeHora / 8
                End If

                frmProyectoEditarTarea.txtPrecioTrabajador.Text = FormatNumber(costeHora)
                Me.Dispose()
            Case "editarEjecucionProyecto_trabajador"
                Dim trabajador As DataRow
                trabajador = consultar("SELECT * FROM rrhh_obreros WHERE id=" & lbId.Text & "", bdEmpresaServer).Rows(0)

                frmEjecucionProyectoEditarTarea.lbidTrabajdor.Text = trabajador("id")
                frmEjecucionProyectoEditarTarea.txtNombreTrabajador.Text = trabajador("nombre") & " " & trabajador("apellido1") & " " & trabajador("apellido2")

                ' Same hourly-rate derivation as the editarProyecto_trabajador case, written to
                ' the execution task form instead.
                Dim costeHora As Decimal = trabajador("costeMes")
                Dim diasTrabajo As Decimal = RWEMPRESA("diasTrabajoMes")

                If costeHora > 0 Then
                    costeHora = costeHora / diasTrabajo
                    costeHora = costeHora / 8
                End If

                frmEjecucionProyectoEditarTarea.txtPrecioTrabajador.Text = FormatNumber(costeHora)
                Me.Dispose()
            Case "editarParteTrabajo"
                With frmEditarParteTrabajo
                    .lbIdObrero.Text = lbId.Text
                End With
                Me.Dispose()
            Case "editarPlanificacion"
                With frmEditarPlanificacion
                    .lbIdUsuario.Text = lbId.Text
                End With
                Me.Dispose()
                Exit Sub
            Case "editarPartePiezas"
                Dim trabajador As DataRow
                trabajador = consultar("SELECT * FROM rrhh_obreros WHERE id=" & lbId.Text & "", bdEmpresaServer).Rows(0)

                frmEditarParteTrabajoPiezas.txtCifObrero.Text = trabajador("cif")

                Me.Dispose()
                Exit Sub
            Case "principal"
                ' When opened from the main menu, confirming a row edits that worker.
                Call modificar()
        End Select
    End Sub


    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown

    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Call listadoObrerosPrint(filtrado)
    End Sub

    Private Sub btnPdf_Click(sender As Object, e As EventArgs) Handles btnPdf.Click
        Dim rutaPdf As String = ""


        With sfdPdf
            .Filter = " archivos pdf (*.pdf)|*.pdf"
            .Title = "Seleccionar una archivo"
            ' The suggested file name is the form caption.
            .FileName = Me.Text
            ' Cancelling the dialog aborts the export. Otherwise the chosen path is passed to
            ' listadoObrerosPdf together with the current results.
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            If .FileName <> "" Then
                rutaPdf = sfdPdf.FileName
            End If

        End With

        Call listadoObrerosPdf(filtrado, rutaPdf)
    End Sub

    Private Sub frmListadoProveedores_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Disposing on close means the default instance is recreated fresh on the next use.
        Me.Dispose()
    End Sub

    Private Sub RegistroDeHorasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegistroDeHorasToolStripMenuItem.Click
        If lvListado.SelectedItems.Count <> 0 Then
            With frmRegistroJornadaObrero

                ' Both the month and the year are taken from the same date one month back. In
                ' January, for instance, this gives December together with the previous year, so
                ' the pair stays consistent.
                .txtMes.Text = StrConv(Format(Date.Now.AddMonths(-1), "MMMM"), vbProperCase)
                .udEjercicio.Value = Date.Now.AddMonths(-1).Year
                .lbIdObrero.Text = lvListado.SelectedItems(0).Text
                .ShowDialog()

            End With
        End If

    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        ' The timer is stopped first so the tick fires only once per pause in typing.
        tmBusqueda.Stop()
        Call cargarListado()
    End Sub

    Private Sub txtbusca_TextChanged(sender As Object, e As EventArgs) Handles txtbusca.TextChanged
        ' Restarting on every keystroke delays the query until typing has paused for the timer's
        ' interval.
        tmBusqueda.Stop()
        tmBusqueda.Start()

    End Sub

    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged

    End Sub
End Class
