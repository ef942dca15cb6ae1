' A chat form: each non-empty message, sent by button or Enter, is added to the grid with the
' company logo and passed to chatGpt on a BackgroundWorker. The reply is appended with the bot
' icon when the worker completes. A new message is ignored while a request is still running. The
' company logo is fetched once at load time from the web service.
Imports System.ComponentModel
Imports System.IO
Imports System.Net

Public Class frmChatGpt
    Dim logoEmpresa As Image
    Dim logoChat As Image
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        añadirMensaje()
    End Sub

    Private Sub añadirMensaje()
        Dim mensaje As String = txtMensaje.Text
        ' An empty or blocked message is dropped silently, and the text box keeps it because it is
        ' only cleared inside this branch.
        If mensaje <> "" AndAlso Not bgwChat.IsBusy Then
            With dgvChat
                ' The row count before Add is the new row's index: with 3 rows the new one is
                ' index 3.
                Dim i As Integer = .Rows.Count
                .Rows.Add()
                .Rows.Item(i).Cells(0).Value = logoEmpresa
                .Rows.Item(i).Cells(1).Value = mensaje
                .FirstDisplayedScrollingRowIndex = .RowCount - 1
            End With
            bgwChat.RunWorkerAsync(mensaje)
            txtMensaje.Text = ""
            txtMensaje.Focus()
        End If
    End Sub

    Private Sub frmChatGpt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim idAtv As Integer = 0
        Dim dt As DataTable = consultar("SELECT * FROM empresa_actividades WHERE idempresa=" & IDEMPRESAACTIVA & " AND papelera=0", bdComunServer)
        For i As Integer = 0 To dt.Rows.Count - 1
            ' Only the first row flagged principal is used, because Exit For stops the loop. With
            ' no such row, logoEmpresa stays Nothing and user rows show no image.
            If dt.Rows.Item(i).Item("principal") Then
                idAtv = dt.Rows.Item(i).Item("id")
                Dim pathImg As String = RWCONTROL.Item("webservice") & "/archivo/"
                ' Any download or decode failure is swallowed, which also leaves logoEmpresa as
                ' Nothing.
                Try
                    Using wc As New WebClient()
                        Dim asegurarBytes = wc.DownloadData(pathImg & "emp_" & IDEMPRESAACTIVA & "/logo_atv" & idAtv)
                        Using ms As New MemoryStream(asegurarBytes)
                            Using original As Image = Image.FromStream(ms)
                                Dim Ancho As Integer = 50
                                Dim Alto As Integer = 50
                                ' The 50x50 thumbnail is a separate image, so it outlives the
                                ' disposed original and stream.
                                logoEmpresa = original.GetThumbnailImage(Ancho, Alto, Nothing, System.IntPtr.Zero)
                            End Using
                        End Using
                    End Using
                Catch ex As Exception
                End Try
                Exit For
            End If
        Next
        logoChat = My.Resources.chatbot_24
    End Sub

    Private Sub txtMensaje_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMensaje.KeyPress
        ' ChrW(13) is Enter. Setting Handled keeps the key from reaching the text box.
        If e.KeyChar = ChrW(13) Then
            añadirMensaje()
            e.Handled = True
        End If
    End Sub

    Private Sub bgwChat_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwChat.DoWork
        Dim respuesta As String = chatGpt(e.Argument.ToString)
        e.Result = respuesta
    End Sub

    Private Sub bgwChat_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwChat.RunWorkerCompleted
        ' The form can close while a request runs, so the reply is dropped instead of being
        ' written to a disposed grid.
        If Me.IsDisposed OrElse dgvChat.IsDisposed Then Exit Sub
        Dim respuesta As String = e.Result.ToString
        With dgvChat
            Dim i As Integer = .Rows.Count
            .Rows.Add()
            .Rows.Item(i).Cells(0).Value = logoChat
            .Rows.Item(i).Cells(1).Value = respuesta
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With
    End Sub

    Private Sub frmChatGpt_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub
End Class
