' Both grids share the same checkbox shortcuts, with the grid reached late-bound through sender.
' Clicking column 1 of a data row sets that row's columns 2 to 4 together. Clicking the header of
' any column after 1 inverts that column in every row. Cells marked read-only are never changed,
' so locked options keep their values.
Imports System.ComponentModel
Imports ElreLix.GestionBasica
Imports MySql.Data.MySqlClient
Imports ElreLix.Data
Imports System.Net.Http
Imports Newtonsoft.Json.Linq

Partial Public Class frmEditarUsuario
    Inherits System.Windows.Forms.Form

    Private Sub dgvObligaciones_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvObligaciones.CellContentClick

        Dim fila As Integer = e.RowIndex
        Dim columna As Integer = e.ColumnIndex
        Dim i As Object
        Dim check As Boolean
        If fila >= 0 Then

            ' The new value comes only from column 2, and all three cells receive it: with column
            ' 2 True and column 3 False, both end up False. An empty column 2 converts to False,
            ' so the row becomes checked.
            If columna = 1 Then

                check = sender.Rows(fila).Cells(2).Value
                If check = True Then
                    check = False
                Else
                    check = True
                End If

                ' Each cell is checked for read-only on its own, so one locked cell does not stop
                ' the other two from changing.
                If Not sender.Rows(fila).Cells(2).ReadOnly Then _
                            sender.Rows(fila).Cells(2).Value = check

                If Not sender.Rows(fila).Cells(3).ReadOnly Then _
                sender.Rows(fila).Cells(3).Value = check

                If Not sender.Rows(fila).Cells(4).ReadOnly Then _
                   sender.Rows(fila).Cells(4).Value = check

            End If

        Else

            ' A header click arrives with RowIndex -1; clicks on the headers of columns 0 and 1 do
            ' nothing.
            If columna > 1 Then
                ' Each row is inverted separately rather than set to one shared value, so a column
                ' that was partly checked stays mixed, just flipped.
                For i = 0 To sender.Rows.Count - 1
                    check = sender.Rows(i).Cells(columna).Value
                    If check = True Then
                        check = False
                    Else
                        check = True
                    End If
                    If Not sender.Rows(i).Cells(columna).ReadOnly Then
                        sender.Rows(i).Cells(columna).Value = check
                    End If

                Next

            End If
        End If


    End Sub

    ''' <summary>
    ''' Works exactly like the obligations grid handler above, but for the communications grid, with
    ''' the same column positions 1 to 4.
    ''' </summary>
    Private Sub dgvComunicaciones_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvComunicaciones.CellContentClick

        Dim fila As Integer = e.RowIndex
        Dim columna As Integer = e.ColumnIndex
        Dim i As Object
        Dim check As Boolean
        If fila >= 0 Then

            If columna = 1 Then

                check = sender.Rows(fila).Cells(2).Value
                If check = True Then
                    check = False
                Else
                    check = True
                End If

                If Not sender.Rows(fila).Cells(2).ReadOnly Then _
                            sender.Rows(fila).Cells(2).Value = check

                If Not sender.Rows(fila).Cells(3).ReadOnly Then _
                sender.Rows(fila).Cells(3).Value = check

                If Not sender.Rows(fila).Cells(4).ReadOnly Then _
                   sender.Rows(fila).Cells(4).Value = check

            End If

        Else

            If columna > 1 Then
                For i = 0 To sender.Rows.Count - 1
                    check = sender.Rows(i).Cells(columna).Value
                    If check = True Then
                        check = False
                    Else
                        check = True
                    End If
                    If Not sender.Rows(i).Cells(columna).ReadOnly Then
                        sender.Rows(i).Cells(columna).Value = check
                    End If

                Next

            End If
        End If

    End Sub

End Class
