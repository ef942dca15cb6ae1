''' <summary>
''' Lists reservations that are checked in but not yet reported, so they can be printed or marked as
''' reported. NuevoFichero fills filtrado and the list, and the print, mark and edit handlers all
''' use each row's Text as the reservation id. Both marking and editing call NuevoFichero again, so
''' the list always matches the database.
''' </summary>
Public Class frmEditarParteViajeros
    Dim filtrado As DataTable

    ''' <summary>
    ''' Empieza un parte nuevo con las entradas ya registradas (check-in) que aún no se han
    ''' comunicado.
    ''' </summary>
    Friend Sub NuevoFichero()
        ' Only rows that are not deleted, have a check-in other than '0001-01-01' and have an
        ' empty or null batch are listed, oldest check-in first.
        filtrado = consultar("SELECT id, numero, cliente, entrada, salida, checkin FROM hpd_reservas WHERE papelera=0 AND checkin<>'0001-01-01' AND IFNULL(loteComunicacionParteViajeros,'')='' ORDER BY checkin, id", bdEmpresaServer)
        llenarListado(lvListado, filtrado, "numero", "cliente", "entrada", "salida", "checkin")
        For Each item As ListViewItem In lvListado.Items
            ' Every row starts checked, so printing or marking covers all rows unless some are
            ' unchecked.
            item.Checked = True
        Next
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        For Each item As ListViewItem In lvListado.CheckedItems
            imprimirParteViajeros(item.Text)
        Next
    End Sub

    ''' <summary>
    ''' Las reservas marcadas quedan como comunicadas por el usuario y salen del parte.
    ''' </summary>
    Private Sub btnComunicado_Click(sender As Object, e As EventArgs) Handles btnComunicado.Click
        For Each item As ListViewItem In lvListado.CheckedItems
            ' Setting the batch to 'USUARIO' makes the row fail the empty-batch filter, so the
            ' reload below drops it.
            execSql("UPDATE hpd_reservas SET loteComunicacionParteViajeros='USUARIO' WHERE id=@p0", bdEmpresaServer, item.Text)
        Next
        NuevoFichero()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        Dim id As String = idSeleccionado(lvListado)
        If id = "" Then Exit Sub
        With frmEditarReserva
            .cargarTipos()
            .lbDestino.Text = ""
            .cargarActividades()
            .cargarMediadores()
            .lbid.Text = id
            .cargarDatos()
            .ShowDialog()
        End With
        ' The editor is modal, so the reload runs only after it closes and reflects any change
        ' made there.
        NuevoFichero()
    End Sub

    Private Sub frmEditarParteViajeros_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
End Class
