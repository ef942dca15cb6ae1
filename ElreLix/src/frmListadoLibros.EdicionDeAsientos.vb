' Partial form that adds, edits, deletes and exports accounting entries for whichever book view is
' embedded as the first control of PnLibro. Add, modify and delete branch on that control's Name
' string, while the invoice download branches on its runtime type. Add and modify fill the shared
' frmEditarAsiento default instance, show it modally, then reload the book so changes appear.
' Deletes clear the idcontejo links on the entry's apuntes before removing the cont_asientos row.
' The Load handler sets permisoEscritura, which later decides whether the lock checkbox is shown,
' and picks which Excel export buttons are visible.
Partial Public Class frmListadoLibros
    Inherits System.Windows.Forms.Form

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        ' Assumes PnLibro already holds a book view, because Controls(0) throws on an empty panel.
        ' The branch is chosen from the control's Name, so a view whose Name matches none of the
        ' strings below does nothing.
        Dim c As Control = PnLibro.Controls(0)
        Dim t As String = c.Name.ToString

        Select Case t
            Case "frmLibroFacturasEmitidas"
                ' Every field is set before ShowDialog, which blocks until the editor closes, so
                ' cargarLibro then reloads the book with the saved entry included.
                With frmEditarAsiento
                    .ejercicio = udEjercicio.Value
                    .lbDestino.Text = "ListadoLibros_FacturaEmitidas"
                    .formularioDestino = c
                    .cargarActividades(txtActividad.SelectedValue)
                    .txtTipoDocumento.Text = "Fact. Expedida"
                    .cargarFormulario("Fact. Expedida")
                    .btnImportarExcel.Visible = True
                    .btnProcesos.Visible = True
                    .ShowDialog()
                    ' The book key passed to cargarLibro is not always the document type: nóminas
                    ' use "Nomina" for the document but "Nominas" here, and ingresos and gastos
                    ' both edit an "Apunte" yet reload "Ingresos" or "Gastos".
                    cargarLibro("Fact. Expedida", udEjercicio.Value, False)
                End With

            Case "frmLibroFacturasRecibidas"
                With frmEditarAsiento
                    .ejercicio = udEjercicio.Value
                    .lbDestino.Text = "ListadoLibros_FacturarRecibidas"
                    .formularioDestino = c
                    .cargarActividades(txtActividad.SelectedValue)
                    .txtTipoDocumento.Text = "Fact. Recibida"
                    .cargarFormulario("Fact. Recibida")
                    .btnImportarExcel.Visible = True
                    .btnProcesos.Visible = True
                    .ShowDialog()
                    cargarLibro("Fact. Recibida", udEjercicio.Value, False)
                End With

            Case "frmLibroNominas"
                ' Unlike the other books, nóminas start unlocked, get the "Nuevo asiento" caption
                ' and leave the Excel import and process buttons untouched.
                With frmEditarAsiento
                    .ejercicio = udEjercicio.Value
                    .lbDestino.Text = "ListadoLibros_Nominas"
                    .formularioDestino = c
                    .cargarActividades(txtActividad.SelectedValue)
                    .txtTipoDocumento.Text = "Nomina"
                    .cargarFormulario("Nomina")
                    .chBloqueo.Checked = False
                    .Text = "Nuevo asiento"
                    .ShowDialog()
                    cargarLibro("Nominas", udEjercicio.Value, False)
                End With

            Case "frmLibroIngresos"
                With frmEditarAsiento
                    .ejercicio = udEjercicio.Value
                    .lbDestino.Text = "ListadoLibros_Ingresos"
                    .formularioDestino = c
                    .cargarActividades(txtActividad.SelectedValue)
                    .txtTipoDocumento.Text = "Apunte"
                    .cargarFormulario("Apunte")
                    .btnImportarExcel.Visible = True
                    .btnProcesos.Visible = True
                    .ShowDialog()
                    cargarLibro("Ingresos", udEjercicio.Value, False)
                End With

            Case "frmLibroGastos"
                With frmEditarAsiento
                    .ejercicio = udEjercicio.Value
                    .lbDestino.Text = "ListadoLibros_Gastos"
                    .formularioDestino = c
                    .cargarActividades(txtActividad.SelectedValue)
                    .txtTipoDocumento.Text = "Apunte"
                    .cargarFormulario("Apunte")
                    .btnImportarExcel.Visible = True
                    .btnProcesos.Visible = True
                    .ShowDialog()
                    cargarLibro("Gastos", udEjercicio.Value, False)
                End With

        End Select
    End Sub

    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        Dim c As Control = PnLibro.Controls(0)
        Dim t As String = c.Name.ToString

        Select Case t
            Case "frmLibroFacturasEmitidas"
                ' The invoice books use a ListView, so the entry id is read from the first column
                ' of the first selected row.
                Dim fr As frmLibroFacturasEmitidas = PnLibro.Controls(0)
                If fr.lvListado.SelectedItems.Count = 0 Then Exit Sub
                ' The index is kept because cargarListado rebuilds the list; the same position is
                ' selected again afterwards only if it still exists, so with row 5 selected and 5
                ' rows left (indices 0–4) nothing is reselected.
                Dim ind As Integer = fr.lvListado.SelectedIndices(0)
                With frmEditarAsiento
                    .Text = "Modificar Asiento"
                    ' The lock checkbox is only shown to users with write permission, but it is
                    ' ticked for every edit.
                    .chBloqueo.Visible = permisoEscritura
                    .cargarActividades(0)
                    .cargarAsiento(fr.lvListado.Items(ind).Text, 0, False)
                    .chBloqueo.Checked = True
                    .ShowDialog()
                    fr.cargarListado()
                    If ind < fr.lvListado.Items.Count Then
                        fr.lvListado.EnsureVisible(ind)
                        fr.lvListado.Items(ind).Selected = True
                    End If
                End With
            Case "frmLibroFacturasRecibidas"
                Dim fr As frmLibroFacturasRecibidas = PnLibro.Controls(0)
                If fr.lvListado.SelectedItems.Count = 0 Then Exit Sub
                Dim ind As Integer = fr.lvListado.SelectedIndices(0)
                With frmEditarAsiento
                    .Text = "Modificar Asiento"
                    .chBloqueo.Visible = permisoEscritura
                    .cargarActividades(0)
                    .cargarAsiento(fr.lvListado.Items(ind).Text, 0, False)
                    .chBloqueo.Checked = True
                    .ShowDialog()
                    fr.cargarListado()
                    If ind < fr.lvListado.Items.Count Then
                        fr.lvListado.EnsureVisible(ind)
                        fr.lvListado.Items(ind).Selected = True
                    End If
                End With

            Case "frmLibroNominas"
                Dim fr As frmLibroNominas = PnLibro.Controls(0)
                ' These books expose the selected entry id through the lbid label; an empty label
                ' means no entry is selected.
                If fr.lbid.Text = "" Then Exit Sub
                With frmEditarAsiento
                    .Text = "Modificar Asiento"
                    .chBloqueo.Visible = permisoEscritura
                    .chBloqueo.Checked = True
                    .cargarActividades(0)
                    .cargarAsiento(fr.lbid.Text, 0, False)
                    .ShowDialog()
                    fr.cargarListado()
                End With

            Case "frmLibroIngresos"
                Dim fr As frmLibroIngresos = PnLibro.Controls(0)
                If fr.lbid.Text = "" Then Exit Sub
                With frmEditarAsiento
                    .Text = "Modificar Asiento"
                    .chBloqueo.Visible = permisoEscritura
                    .chBloqueo.Checked = True
                    .cargarActividades(0)
                    .cargarAsiento(fr.lbid.Text, 0, False)
                    .ShowDialog()
                    fr.cargarListado()
                End With

            Case "frmLibroGastos"
                Dim fr As frmLibroGastos = PnLibro.Controls(0)
                If fr.lbid.Text = "" Then Exit Sub
                With frmEditarAsiento
                    .Text = "Modificar Asiento"
                    .chBloqueo.Visible = permisoEscritura
                    .chBloqueo.Checked = True
                    .cargarActividades(0)
                    .cargarAsiento(fr.lbid.Text, 0, False)
                    .ShowDialog()
                    fr.cargarListado()
                End With

        End Select
    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        Dim c As Control = PnLibro.Controls(0)
        Dim t As String = c.Name.ToString

        Select Case t
            Case "frmLibroFacturasEmitidas"
                Dim fr As frmLibroFacturasEmitidas = PnLibro.Controls(0)
                If fr.lvListado.SelectedItems.Count = 0 Then Exit Sub
                Dim ind As Integer = fr.lvListado.SelectedIndices(0)
                ' Only a Yes answer deletes; any other answer leaves the data untouched.
                If MsgBox("¿Seguro que deseas eliminar el asiento seleccionado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Pregunta") = MsgBoxResult.Yes Then
                    ' Loads every apunte of the entry so their reconciliation links can be undone
                    ' first. CInt throws if the first column text is not numeric.
                    Dim dt As DataTable = consultar("SELECT * FROM cont_apuntes  WHERE idasiento=" & CInt(fr.lvListado.Items(ind).Text) & "", bdEmpresaServer)
                    For i As Integer = 0 To dt.Rows.Count - 1
                        Dim idcontejo As Integer = dt.Rows(i)("idcontejo")
                        ' A zero idcontejo means unlinked and is skipped. A nonzero value is
                        ' cleared on every apunte sharing it, including apuntes of other entries.
                        ' For example, apuntes with idcontejo 0 and 37 cause a single update that
                        ' sets 37 to 0 on all matching rows.
                        If idcontejo <> 0 Then
                            execSql("UPDATE cont_apuntes SET idcontejo=0 WHERE idcontejo=" & idcontejo & " ", bdEmpresaServer)
                        End If
                    Next
                    ' Only after the links are cleared is the entry row removed by its id.
                    execSql("DELETE FROM cont_asientos WHERE id=" & CInt(fr.lvListado.Items(ind).Text) & "", bdEmpresaServer)
                    fr.cargarListado()
                    If ind < fr.lvListado.Items.Count Then
                        fr.lvListado.EnsureVisible(ind)
                        fr.lvListado.Items(ind).Selected = True
                    End If
                End If

            Case "frmLibroFacturasRecibidas"
                Dim fr As frmLibroFacturasRecibidas = PnLibro.Controls(0)
                If fr.lvListado.SelectedItems.Count = 0 Then Exit Sub
                Dim ind As Integer = fr.lvListado.SelectedIndices(0)
                If MsgBox("¿Seguro que deseas eliminar el asiento seleccionado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Pregunta") = MsgBoxResult.Yes Then
                    Dim dt As DataTable = consultar("SELECT * FROM cont_apuntes  WHERE idasiento=" & CInt(fr.lvListado.Items(ind).Text) & "", bdEmpresaServer)
                    For i As Integer = 0 To dt.Rows.Count - 1
                        Dim idcontejo As Integer = dt.Rows(i)("idcontejo")
                        If idcontejo <> 0 Then
                            execSql("UPDATE cont_apuntes SET idcontejo=0 WHERE idcontejo=" & idcontejo & " ", bdEmpresaServer)
                        End If
                    Next
                    execSql("DELETE FROM cont_asientos WHERE id=" & CInt(fr.lvListado.Items(ind).Text) & "", bdEmpresaServer)

                    ' Column 16 holding "x" marks an entry with a stored PDF. This check runs
                    ' before cargarListado because, after the reload, the item at ind may be a
                    ' different row.
                    If fr.lvListado.Items(ind).SubItems(16).Text = "x" Then
                        ' The server path is built from the active company, the selected exercise
                        ' and the entry id: company 12 and id 340 give
                        ' "emp_12/<exercise>/gastos/factura_340.pdf".
                        eliminarArchivosServidor("emp_" & IDEMPRESAACTIVA & "/" & udEjercicio.Value & "/gastos/factura_" & fr.lvListado.Items(ind).Text & ".pdf")
                    End If

                    fr.cargarListado()
                    If ind < fr.lvListado.Items.Count Then
                        fr.lvListado.EnsureVisible(ind)
                        fr.lvListado.Items(ind).Selected = True
                    End If
                End If

            Case "frmLibroNominas"
                Dim fr As frmLibroNominas = PnLibro.Controls(0)
                If fr.lbid.Text = "" Then Exit Sub
                If MsgBox("¿Seguro que deseas eliminar el asiento seleccionado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Pregunta") = MsgBoxResult.Yes Then
                    Dim dt As DataTable = consultar("SELECT * FROM cont_apuntes  WHERE idasiento=" & CInt(fr.lbid.Text) & "", bdEmpresaServer)
                    For i As Integer = 0 To dt.Rows.Count - 1
                        Dim idcontejo As Integer = dt.Rows(i)("idcontejo")
                        If idcontejo <> 0 Then
                            execSql("UPDATE cont_apuntes SET idcontejo=0 WHERE idcontejo=" & idcontejo & " ", bdEmpresaServer)
                        End If
                    Next
                    execSql("DELETE FROM cont_asientos WHERE id=" & CInt(fr.lbid.Text) & "", bdEmpresaServer)
                    ' Clearing lbid before the reload keeps a later Modificar or Eliminar from
                    ' acting on the deleted id.
                    fr.lbid.Text = ""
                    fr.cargarListado()
                End If

            Case "frmLibroIngresos"
                Dim fr As frmLibroIngresos = PnLibro.Controls(0)
                If fr.lbid.Text = "" Then Exit Sub
                If MsgBox("¿Seguro que deseas eliminar el asiento seleccionado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Pregunta") = MsgBoxResult.Yes Then
                    Dim dt As DataTable = consultar("SELECT * FROM cont_apuntes  WHERE idasiento=" & CInt(fr.lbid.Text) & "", bdEmpresaServer)
                    For i As Integer = 0 To dt.Rows.Count - 1
                        Dim idcontejo As Integer = dt.Rows(i)("idcontejo")
                        If idcontejo <> 0 Then
                            execSql("UPDATE cont_apuntes SET idcontejo=0 WHERE idcontejo=" & idcontejo & " ", bdEmpresaServer)
                        End If
                    Next
                    execSql("DELETE FROM cont_asientos WHERE id=" & CInt(fr.lbid.Text) & "", bdEmpresaServer)
                    fr.lbid.Text = ""
                    fr.cargarListado()
                End If

            Case "frmLibroGastos"
                Dim fr As frmLibroGastos = PnLibro.Controls(0)
                If fr.lbid.Text = "" Then Exit Sub
                If MsgBox("¿Seguro que deseas eliminar el asiento seleccionado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Pregunta") = MsgBoxResult.Yes Then
                    Dim dt As DataTable = consultar("SELECT * FROM cont_apuntes  WHERE idasiento=" & CInt(fr.lbid.Text) & "", bdEmpresaServer)
                    For i As Integer = 0 To dt.Rows.Count - 1
                        Dim idcontejo As Integer = dt.Rows(i)("idcontejo")
                        If idcontejo <> 0 Then
                            execSql("UPDATE cont_apuntes SET idcontejo=0 WHERE idcontejo=" & idcontejo & " ", bdEmpresaServer)
                        End If
                    Next
                    execSql("DELETE FROM cont_asientos WHERE id=" & CInt(fr.lbid.Text) & "", bdEmpresaServer)
                    fr.lbid.Text = ""
                    fr.cargarListado()
                End If
        End Select
    End Sub

    Private Sub btnDescargarFacturas_Click(sender As Object, e As EventArgs) Handles btnDescargarFacturas.Click
        ' This handler checks for an empty panel and dispatches by type, so a book view of any
        ' other type does nothing.
        If PnLibro.Controls.Count <> 0 Then

            Select Case True
                Case TypeOf PnLibro.Controls(0) Is frmLibroFacturasEmitidas
                    Dim fr As frmLibroFacturasEmitidas = PnLibro.Controls(0)
                    ' The Boolean selects issued invoices (True) or received invoices (False). The
                    ' view's filter and this form's filtradoFechaDesde/filtradoFechaHasta bounds
                    ' limit what is downloaded.
                    descargarFacturasLibro(fr.filtrado, True, filtradoFechaDesde, filtradoFechaHasta)
                Case TypeOf PnLibro.Controls(0) Is frmLibroFacturasRecibidas
                    Dim fr As frmLibroFacturasRecibidas = PnLibro.Controls(0)
                    descargarFacturasLibro(fr.filtrado, False, filtradoFechaDesde, filtradoFechaHasta)
            End Select

        End If
    End Sub

    Private Sub btnRequerimientoAeat_Click(sender As Object, e As EventArgs) Handles btnRequerimientoAeat.Click
        With frmRequerimientoAeat
            ' The requirement dialog starts on the same exercise as this listing.
            .udEjercicio.Value = udEjercicio.Value
            .ShowDialog()
        End With
    End Sub

    Private Sub frmListadoLibros_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Write access comes from the second comma-separated field of the translated accounting
        ' permission. That field must exist and convert to Boolean, because it then drives the
        ' Visible properties below.
        permisoEscritura = traducirPermiso(RWUSUARIOACTIVO("permisoContabilidad"), 1).Split(",")(1)
        btnAñadir.Visible = permisoEscritura
        btnEliminar.Visible = permisoEscritura

        ' Licence 73 shows only the second export button. Otherwise, companies 9 and 46 get both
        ' buttons and all other companies only the first.
        Select Case IDLICENCIA
            Case 73
                btnExportarExcel.Visible = False
                btnExportarExcel2.Visible = True

            Case Else

                If IDEMPRESAACTIVA = 9 OrElse IDEMPRESAACTIVA = 46 Then
                    btnExportarExcel.Visible = True
                    btnExportarExcel2.Visible = True
                Else
                    btnExportarExcel.Visible = True
                    btnExportarExcel2.Visible = False
                End If
        End Select
    End Sub

    Private Sub btnExportarExcel_Click(sender As Object, e As EventArgs) Handles btnExportarExcel.Click
        exportarExcelNormal()
    End Sub

    ''' <summary>
    ''' ButtonClick fires only for the main part of the split button, so picking an item from its
    ''' dropdown does not run this normal export.
    ''' </summary>
    Private Sub btnExportarExcel2_ButtonClick(sender As Object, e As EventArgs) Handles btnExportarExcel2.ButtonClick
        exportarExcelNormal()
    End Sub

    Private Sub btnExportarExcelCai_Click(sender As Object, e As EventArgs) Handles btnExportarExcelCai.Click
        ' Each specific export receives the embedded book view as is and, like the handlers above,
        ' needs the panel to be non-empty.
        Dim c As Control = PnLibro.Controls(0)
        exportarExcelCai(c)
    End Sub

    Private Sub ExcelCAICONTAToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExcelCAICONTAToolStripMenuItem.Click
        Dim c As Control = PnLibro.Controls(0)
        exportarExcelCaiconta(c)
    End Sub

    Private Sub ExcelGestorsolToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExcelGestorsolToolStripMenuItem.Click
        Dim c As Control = PnLibro.Controls(0)
        exportarExcelGestorSol(c)
    End Sub

    Private Sub ExcelContaplusToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' Passes the current book view to its own export routine, the same way as the other export
        ' menu items.
        Dim c As Control = PnLibro.Controls(0)
        exportarExcelContaplus(c)
    End Sub


End Class
