''' <summary>
''' Shows the rows of publicaciones in a ListView, sorted by orden, and shows published rows in
''' green with an "x" in the last column. Adding an entry or double-clicking one opens the shared
''' edit dialog and reloads the list when it closes. Pressing Delete removes the selected row from
''' the database after the user confirms. Ctrl+Up and Ctrl+Down move the selected item within the
''' ListView only, and closing the form writes each item's position back to orden.
''' </summary>
Public Class frmPublicaciones

    Private Sub btnAñadir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAñadir.Click
        frmEditarPublicacion.ShowDialog()
        cargarListado()
    End Sub

    Private Sub lvListado_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListado.DoubleClick
        If lvListado.SelectedItems.Count = 0 Then Return
        ' The item Text holds the row id, converted implicitly to Integer.
        Dim id As Integer = lvListado.SelectedItems(0).Text
        With frmEditarPublicacion
            .cargarPublicacion(id)
            .ShowDialog()
        End With
        cargarListado()
    End Sub
    ''' <summary>
    ''' Clears the list before refilling it, so item index i always matches row index i.
    ''' </summary>
    Private Sub cargarListado()
        Dim tabla As DataTable = consultar("SELECT * FROM publicaciones ORDER BY orden", bdComunServer)
        lvListado.Items.Clear()
        For i As Integer = 0 To tabla.Rows.Count - 1
            lvListado.Items.Add(tabla.Rows(i).Item("id"))
            lvListado.Items(i).SubItems.Add(tabla.Rows(i).Item("concepto"))

            Dim pub As String = ""
            If tabla.Rows(i).Item("publicado") Then
                lvListado.Items(i).BackColor = Color.GreenYellow
                pub = "x"
            End If

            lvListado.Items(i).SubItems.Add(pub)
        Next
    End Sub

    Private Sub frmPublicaciones_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        cargarListado()
    End Sub

    Private ordenar As Boolean = False


    Private Sub lvListado_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lvListado.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                eliminar()
                Exit Sub
        End Select
        If lvListado.Items.Count <= 1 Then Exit Sub
        ' KeyData includes the modifier keys, so plain arrow keys match neither case.
        Select Case e.KeyData
            Case Keys.Control Or Keys.Up
                ' For example, an item at index 2 moves to index 1, while an item at index 0 is
                ' left in place.
                MoverSeleccion(Function(index) index = 0, Function(index) index - 1)
            Case Keys.Control Or Keys.Down
                MoverSeleccion(Function(index) index = lvListado.Items.Count - 1, Function(index) index + 1)
        End Select
        ordenar = True
    End Sub
    Private Sub eliminar()
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        If MsgBox("¿Seguro que quieres eliminar la publicacion seleccionada?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
            Dim seleccionado As Integer = lvListado.SelectedItems(0).Text

            execSql("DELETE FROM publicaciones WHERE id=" & seleccionado, bdComunServer)

            cargarListado()
        End If
    End Sub
    ''' <summary>
    ''' The first function rejects a move at the list boundary, and the second gives the target
    ''' index. The item is removed first, then inserted at that target.
    ''' </summary>
    Private Sub MoverSeleccion(ByVal validacion As Func(Of Integer, Boolean), ByVal operacion As Func(Of Integer, Integer))
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        Dim seleccionado As ListViewItem = lvListado.SelectedItems(0)
        If validacion(seleccionado.Index) Then Exit Sub
        Dim posFin As Integer = operacion(seleccionado.Index)
        lvListado.Items.RemoveAt(seleccionado.Index)
        lvListado.Items.Insert(posFin, seleccionado)
        lvListado.Focus()
        ' Selects the moved item again so that repeated Ctrl+arrow presses keep moving the same
        ' item.
        lvListado.Items(posFin).Selected = True
    End Sub


    Private Sub lvListado_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lvListado.SelectedIndexChanged

    End Sub

    Private Sub frmPublicaciones_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If lvListado.Items.Count > 0 Then
            frmProgreso.Show()
            Dim cant As Integer = lvListado.Items.Count
            frmProgreso.pbProceso.Maximum = cant
            Dim contador As Integer = 0
            Dim valor As Integer = 1
            ' Gives each item its position plus one, so three items get orden 1, 2 and 3.
            For i As Integer = 0 To cant - 1
                execSql("UPDATE publicaciones SET orden=" & valor & " WHERE id=" & CInt(lvListado.Items(i).Text), bdComunServer)
                valor += 1
                contador += 1
                frmProgreso.progreso(contador)
            Next
            frmProgreso.Close()
        End If
        Dispose()
    End Sub
End Class
