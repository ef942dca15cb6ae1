''' <summary>
''' Lists income invoices that are neither posted nor in the bin, lets the user tick them, and posts
''' the ticked ones on a background worker. The click handler builds an id array that lines up with
''' the list rows. DoWork posts each id through facturaIngresos and then flags it contabilizado=1.
''' The progress and completion handlers drive and close frmProgreso. A context menu can flag
''' invoices without posting them, and a double-click opens an invoice in one of two editors, picked
''' by a company setting.
''' </summary>
Public Class frmContabilizarFactura
    Friend Sub cargarListado()
        ' Rows come ordered by date, then number, so list order matches invoice order.
        Dim dtDatos As DataTable = consultar("SELECT * FROM ing_facturas WHERE (contabilizado=0 OR contabilizado IS NULL) AND papelera=0 ORDER BY fecha, numero", bdEmpresaServer)
        lvListado.Items.Clear()
        If dtDatos.Rows.Count > 0 Then
            For i As Integer = 0 To dtDatos.Rows.Count - 1
                ' Items(i) below relies on the list having just been cleared, so item index equals
                ' row index.
                lvListado.Items.Add(dtDatos.Rows(i).Item("id"))
                ' New rows take the current state of the "all" checkbox.
                lvListado.Items(i).Checked = chTodos.Checked
                lvListado.Items(i).SubItems.Add(dtDatos.Rows(i).Item("fecha"))
                lvListado.Items(i).SubItems.Add(dtDatos.Rows(i).Item("numero") & dtDatos.Rows(i).Item("serie"))
                lvListado.Items(i).SubItems.Add(dtDatos.Rows(i).Item("cif") & "  " & dtDatos.Rows(i).Item("cliente"))
                ' Zero amounts show as a blank cell, but a subitem is still added so later columns
                ' keep their positions; for example, recargo 0 leaves that column empty and
                ' retención stays in the next one.
                If dtDatos.Rows(i).Item("base") <> 0 Then lvListado.Items(i).SubItems.Add(FormatNumber(dtDatos.Rows(i).Item("base"))) Else lvListado.Items(i).SubItems.Add("")
                If dtDatos.Rows(i).Item("iva") <> 0 Then lvListado.Items(i).SubItems.Add(FormatNumber(dtDatos.Rows(i).Item("iva"))) Else lvListado.Items(i).SubItems.Add("")
                If dtDatos.Rows(i).Item("recargo") <> 0 Then lvListado.Items(i).SubItems.Add(FormatNumber(dtDatos.Rows(i).Item("recargo"))) Else lvListado.Items(i).SubItems.Add("")
                If dtDatos.Rows(i).Item("retencion") <> 0 Then lvListado.Items(i).SubItems.Add(FormatNumber(dtDatos.Rows(i).Item("retencion"))) Else lvListado.Items(i).SubItems.Add("")
                If dtDatos.Rows(i).Item("total") <> 0 Then lvListado.Items(i).SubItems.Add(FormatNumber(dtDatos.Rows(i).Item("total"))) Else lvListado.Items(i).SubItems.Add("")
            Next
        End If
    End Sub
    Private Sub chTodos_CheckedChanged(sender As Object, e As EventArgs) Handles chTodos.CheckedChanged
        ' Ticks or unticks every row to match the checkbox.
        For i As Integer = 0 To lvListado.Items.Count - 1
            lvListado.Items(i).Checked = chTodos.Checked
        Next
    End Sub
    Private Sub btnContabilizar_Click(sender As Object, e As EventArgs) Handles btnContabilizar.Click
        frmProgreso.Show()
        Dim maximo As Integer = lvListado.Items.Count
        ' The bar's maximum is the row count, while DoWork reports the row index, so the last
        ' report is count-1.
        frmProgreso.pbProceso.Maximum = maximo
        ' Ticked rows carry their invoice id; unticked rows stay Nothing.
        Dim ids(maximo - 1) As String
        For i As Integer = 0 To maximo - 1
            If lvListado.Items(i).Checked = True Then ids(i) = lvListado.Items(i).Text
        Next
        ' The worker reads only this array, not the ListView.
        bgwContabilizar.RunWorkerAsync(ids)
    End Sub
    Private Sub bgwContabilizar_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwContabilizar.DoWork
        Dim ids As String() = DirectCast(e.Argument, String())
        For i As Integer = 0 To ids.Length - 1
            If ids(i) IsNot Nothing Then
                Dim idfac As Integer = CInt(ids(i))
                ' Posting comes before flagging, so if facturaIngresos throws, that invoice stays
                ' unflagged, the loop stops and the error reaches RunWorkerCompleted.
                facturaIngresos(idfac)
                execSql("UPDATE ing_facturas SET contabilizado=1 WHERE id=" & idfac & " ", bdEmpresaServer)
            End If
            ' Progress is reported for every row, ticked or not, so the bar tracks list position.
            bgwContabilizar.ReportProgress(i)
        Next
    End Sub
    Private Sub bgwContabilizar_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwContabilizar.ProgressChanged
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub
    Private Sub bgwContabilizar_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwContabilizar.RunWorkerCompleted
        ' On failure the list is reloaded so invoices already flagged drop out, and the form stays
        ' open.
        If e.Error IsNot Nothing Then
            frmProgreso.Close()
            MsgBox(e.Error.Message, MsgBoxStyle.Exclamation)
            cargarListado()
            Return
        End If
        ' The notification is dropped only when every row was ticked, meaning nothing unposted was
        ' left behind.
        eliminarNotificacion()
        frmProgreso.Close()
        Me.Dispose()
    End Sub
    Private Sub eliminarNotificacion()
        Dim eliminar As Boolean = True
        ' An empty list leaves eliminar True.
        For i As Integer = 0 To lvListado.Items.Count - 1
            If lvListado.Items.Item(i).Checked = False Then
                eliminar = False
                Exit For
            End If
        Next
        If eliminar Then eliminarNotificacionDespacho("Facturas emitidas")
    End Sub

    Private Sub tsmMarcarContabilizado_Click(sender As Object, e As EventArgs) Handles tsmMarcarContabilizado.Click
        ' Only flags the selected invoices as posted; facturaIngresos is not called for them.
        For Each lvItem As ListViewItem In lvListado.SelectedItems
            Dim idfac As Integer = CInt(lvItem.Text)
            execSql("UPDATE ing_facturas SET contabilizado=1 WHERE id=" & idfac & " ", bdEmpresaServer)
        Next
        'refrescar
        cargarListado()
        ' The notification is removed and the form closed only once the reload shows no pending
        ' invoices.
        If lvListado.Items.Count = 0 Then
            Dim eliminar As Boolean = True
            For i As Integer = 0 To lvListado.Items.Count - 1
                If lvListado.Items.Item(i).Checked = False Then
                    eliminar = False
                    Exit For
                End If
            Next
            If eliminar Then
                eliminarNotificacionDespacho("Facturas emitidas")
                Me.Dispose()
            End If
        End If
    End Sub

    Private Sub AbrirFacturaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AbrirFacturaToolStripMenuItem.Click
        abrirFactura()
    End Sub
    Private Sub abrirFactura()
        If lvListado.SelectedItems.Count = 0 Then Return
        ' Only the first selected row is opened.
        Dim indice As Integer = lvListado.SelectedIndices(0)
        Dim idfac As Integer = CInt(lvListado.Items(indice).Text)

        ' The active company's modIngFacturaExt flag, read from the common database, chooses which
        ' editor is used.
        Dim modIngFacturaExt As Boolean = consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA & "", bdComunServer).Rows(0).Item("modIngFacturaExt")
        If modIngFacturaExt Then
            With frmEditarFacturaExt
                .Text = "Modificar factura"
                .lbId.Text = idfac
                .cargarActividades(0)
                .cargarSeries()
                .cargarfactura()
                .btnFacturaAbono.Visible = True
                .chBloqueo.Visible = True
                .ShowDialog()
            End With
        Else
            With frmEditarFactura
                .Text = "Modificar factura"
                .lbidfactura.Text = idfac
                .cargarActividades(0)
                .cargarSeries()
                .cargarfactura("alfabetico")
                .chBloqueo.Checked = True
                .ShowDialog()
            End With
        End If
    End Sub
    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        abrirFactura()
    End Sub
End Class
