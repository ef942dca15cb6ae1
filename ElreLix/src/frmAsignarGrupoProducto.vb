' Assigns one group name to every product ticked in the list, running the database updates on a
' background worker while the progress form follows them. Accepting packs the typed group and an
' array of ticked ids into the worker's argument. The worker updates each product and reports its
' index. On completion the progress form closes, any error is shown and the form disposes itself.
Imports System.ComponentModel

Public Class frmAsignarGrupoProducto

    Friend Sub cargarGrupos()
        Dim dt As DataTable = consultar("SELECT grupo FROM alm_productos GROUP BY grupo ORDER BY grupo", bdEmpresaServer)
        For x As Integer = 0 To dt.Rows.Count - 1
            txtGrupo.Items.Add(dt.Rows(x).Item("grupo"))
        Next

    End Sub

    Private Sub frmAsignarGrupoProducto_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = lvListado.Items.Count
        ' The array has one slot per list item, so an unticked item leaves Nothing at its index
        ' and the worker skips it; with 5 items and 2 ticked, 3 slots stay empty.
        Dim ids(lvListado.Items.Count - 1) As String
        For x As Integer = 0 To lvListado.Items.Count - 1
            If lvListado.Items(x).Checked Then ids(x) = lvListado.Items(x).Text
        Next
        bgwGrupo.RunWorkerAsync(New Object() {txtGrupo.Text, ids})
    End Sub

    Private Sub bgwGrupo_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwGrupo.DoWork
        Dim args As Object() = DirectCast(e.Argument, Object())
        Dim ids As String() = DirectCast(args(1), String())
        Dim grupo As String = CStr(args(0)).Trim().Replace("'", "''")
        For x As Integer = 0 To ids.Length - 1
            If ids(x) IsNot Nothing Then
                ' The id text is converted to Integer here; a non-numeric id throws, which ends
                ' the loop and reaches RunWorkerCompleted as e.Error.
                Dim id As Integer = ids(x)
                execSql("UPDATE alm_productos SET grupo='" & grupo & "' WHERE id=" & id & "", bdEmpresaServer)
            End If
            bgwGrupo.ReportProgress(x)
        Next
    End Sub

    Private Sub bgwGrupo_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgwGrupo.ProgressChanged
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    Private Sub bgwGrupo_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwGrupo.RunWorkerCompleted
        frmProgreso.Close()
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Me.Dispose()
    End Sub
End Class
