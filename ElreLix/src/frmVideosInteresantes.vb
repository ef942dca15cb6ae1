''' <summary>
''' Maintains the list of videos in the videos_interesantes table. cargarDatos reloads the ListView
''' with id, title and address, ordered by the orden column, and the form adds rows, deletes the
''' selected row after confirmation, and lets Ctrl+Up/Down move the selected item. The on-screen
''' order is saved only on closing, when each item's position is written back as orden starting at
''' 1. Closing also sends a single push notification covering every row whose notificadoPush is 0,
''' then marks those rows, so each video is announced once.
''' </summary>
Public Class frmVideosInteresantes

    Friend Sub cargarDatos()
        Dim dtDatos As DataTable = consultar("SELECT * FROM videos_interesantes ORDER BY orden", bdComunServer)

        lvListado.Items.Clear()
        For i As Integer = 0 To dtDatos.Rows.Count - 1
            ' The id goes in the item's Text, which eliminar and the closing handler read back as
            ' the row key. Index i matches the item just added because the list was cleared first.
            lvListado.Items.Add(dtDatos.Rows(i).Item("id"))
            lvListado.Items(i).SubItems.Add(dtDatos.Rows(i).Item("titulo"))
            lvListado.Items(i).SubItems.Add(dtDatos.Rows(i).Item("url"))
        Next
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' Both fields must be non-empty, otherwise the click does nothing. No orden value is
        ' written for the new row here.
        If txtTitulo.Text <> "" And txtUrl.Text <> "" Then
            execSql("INSERT INTO videos_interesantes (titulo, url)
VALUES ('" & escaparSql(txtTitulo.Text) & "', '" & escaparSql(txtUrl.Text) & "')", bdComunServer)
            cargarDatos()
            limpiar()
            txtTitulo.Select()
        End If
    End Sub

    Private Function escaparSql(texto As String) As String
        ' Backslashes are doubled before quotes are, so the input It's a\b becomes It''s a\\b.
        Return texto.Replace("\", "\\").Replace("'", "''")
    End Function

    Private Sub limpiar()
        txtTitulo.Text = ""
        txtUrl.Text = ""
    End Sub

    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                eliminar()
            Case Else
                ' Moving needs at least two items, whereas Delete is handled above regardless of
                ' count.
                If lvListado.Items.Count > 1 Then
                    Select Case e.KeyData
                        ' KeyData includes modifiers, so only Ctrl+Up matches. The first lambda
                        ' stops the move at index 0 and the second gives the target index.
                        Case Keys.Up Or Keys.Control
                            MoverSeleccion(Function(index) index = 0, Function(index) index - 1)
                        Case Keys.Down Or Keys.Control
                            MoverSeleccion(Function(index) index = lvListado.Items.Count - 1, Function(index) index + 1)
                    End Select
                End If
        End Select
    End Sub

    Private Sub eliminar()
        If lvListado.SelectedItems.Count <> 0 Then
            If MsgBox("¿Seguro que quieres eliminar el video seleccionado?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                Dim id As Integer = CInt(lvListado.SelectedItems.Item(0).Text)

                execSql("DELETE FROM videos_interesantes WHERE id=" & id & "", bdComunServer)
                cargarDatos()
            End If
        End If

    End Sub

    Private Sub frmVideosInteresantes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim indice As Integer = 1

        If lvListado.Items.Count > 0 Then
            frmProgreso.Show()

            Dim numVideos As Integer = lvListado.Items.Count
            frmProgreso.pbProceso.Maximum = numVideos

            Dim proc As Integer = 0
            ' Positions are renumbered from 1 in the list's current order, so three items shown as
            ' ids 7, 3, 5 get orden 1, 2, 3 respectively.
            For i As Integer = 0 To numVideos - 1
                execSql("UPDATE videos_interesantes SET orden=" & indice & " WHERE id=" & lvListado.Items(i).Text & "", bdComunServer)
                indice += 1

                proc += 1
                frmProgreso.progreso(proc)
            Next

            frmProgreso.Close()
        End If

        ' Runs after the reordering. The message is singular for one pending row and gives the
        ' count otherwise.
        Dim dtDatos As DataTable = consultar("SELECT * FROM videos_interesantes WHERE notificadoPush=0", bdComunServer)

        If dtDatos.Rows.Count > 0 Then
            Dim mensaje As String = "Hemos publicado un nuevo video interesante para ti, deverias verlo"

            If dtDatos.Rows.Count > 1 Then
                mensaje = "Hemos publicado " & dtDatos.Rows.Count & " videos interesantes para ti, deverias verlos"
            End If

            Dim contenido As String = "{""tipo"":""aviso"",""destino"":""videos interesantes""}"

            enviarNotificacionesPush(0, False, "Videos interesantes", mensaje, contenido)

            For Each fila As DataRow In dtDatos.Rows
                ' Rows are marked only after the notification is sent, so a later close does not
                ' announce them again.
                execSql("UPDATE videos_interesantes SET notificadoPush=1 WHERE id=@p0", bdComunServer, fila.Item("id"))
            Next
        End If

        Me.Dispose()
    End Sub

    Private Sub MoverSeleccion(validacion As Func(Of Integer, Boolean), operacion As Func(Of Integer, Integer))
        If lvListado.SelectedItems.Count = 0 Then Return
        Dim seleccion As ListViewItem = lvListado.SelectedItems(0)

        ' validacion reports whether the item is already at the edge. If it is not, the item is
        ' removed and reinserted at the index operacion computed beforehand, so Ctrl+Down on b in
        ' a, b, c, d gives a, c, b, d.
        If Not validacion(seleccion.Index) Then
            Dim index As Integer = operacion(seleccion.Index)
            lvListado.Items.RemoveAt(seleccion.Index)
            lvListado.Items.Insert(index, seleccion)
            ' Focusing and reselecting keep the moved item selected, so repeated key presses keep
            ' moving it.
            lvListado.Focus()
            lvListado.Items(index).Selected = True
        End If
    End Sub

    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged

    End Sub

    Private Sub frmVideosInteresantes_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
