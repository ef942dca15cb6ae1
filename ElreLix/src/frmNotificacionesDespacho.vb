''' <summary>
''' Lists each active company that has dispatch notifications, one row per company, and lets the
''' user switch the application's current company or delete that company's notifications.
''' cargarDatos fills the list on load and again after a delete, and both switching paths go through
''' cambiarEmpresa.
''' </summary>
Public Class frmNotificacionesDespacho
    Private Sub frmActividadDespacho_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cargarDatos()
    End Sub

    Private Sub cargarDatos()

        ' GROUP BY company id merges a company's several notification rows into one list row; the
        ' notification text is a fixed literal, not read from the table.
        Dim tabla As DataTable = consultar("SELECT empresas.id idempresa, empresas.nombrecomercial, ('Registro de actividad para contabilizar') notificacion FROM notificacionesDespacho JOIN empresas ON notificacionesDespacho.idempresa=empresas.id WHERE empresas.inactiva=0 GROUP BY empresas.id ORDER BY empresas.nombrecomercial", bdComunServer)

        lvListado.Items.Clear()

        For n = 0 To tabla.Rows.Count - 1
            ' The item text holds the company id, which both actions read back from the selection.
            lvListado.Items.Add(tabla.Rows(n).Item("idempresa"))
            lvListado.Items(n).SubItems.Add(tabla.Rows(n).Item("nombrecomercial"))
            lvListado.Items(n).SubItems.Add(tabla.Rows(n).Item("notificacion"))
        Next

    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        cambiarEmpresa()
    End Sub

    Private Sub IrAEmpresaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IrAEmpresaToolStripMenuItem.Click
        cambiarEmpresa()
    End Sub

    Private Sub cambiarEmpresa()
        If lvListado.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        ' Only the first selected item is used, even when several are selected.
        Dim idempresa As Integer = lvListado.SelectedItems(0).Text
        modConexionApp.execSql("UPDATE control SET idempresa=" & idempresa & "")
        Me.Dispose()
    End Sub

    Private Sub QuitarNotificaciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuitarNotificaciónToolStripMenuItem.Click
        If lvListado.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        Dim idempresa As Integer = lvListado.SelectedItems(0).Text
        ' Removes every notification for that company, then reloads so its row disappears.
        modConexionServer.execSql("DELETE FROM notificacionesDespacho WHERE idempresa=" & idempresa & "", bdComunServer)
        cargarDatos()
    End Sub

    Private Sub frmNotificacionesDespacho_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub
End Class
