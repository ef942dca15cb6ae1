' Handles content clicks on two grids with the same toggle logic. A click on a header past the
' second column inverts that column's value in every row. A click on column 1 of a data row sets
' columns 2 to 4 of that row to the inverse of column 2. Only cells that are not read-only are
' written. Both handlers reach the grid through late-bound calls on sender.
Partial Public Class frmEditarUsuario
    Inherits Form

    Private Sub dgvGeneral_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvGeneral.CellContentClick
        Dim columna As Integer = e.ColumnIndex
        Dim fila As Integer = e.RowIndex

        ' A negative row index means a header was clicked; header clicks on columns 0 and 1 do
        ' nothing.
        If fila < 0 Then
            If columna > 1 Then
                For fila2 = 0 To sender.Rows.Count - 1
                    Dim estado As Boolean
                    ' Late-bound conversion to Boolean, so an empty cell reads as False and
                    ' becomes True. Each row is inverted on its own, so a mixed column stays
                    ' mixed: True, False becomes False, True.
                    estado = sender.Rows(fila2).Cells(columna).Value
                    If estado = True Then
                        estado = False
                    Else
                        estado = True
                    End If
                    If sender.Rows(fila2).Cells(columna).ReadOnly = False Then
                        sender.Rows(fila2).Cells(columna).Value() = estado
                    End If
                Next
            End If
        Else
            If columna = 1 Then
                ' Column 2 drives the whole row: if it is True, editable columns 2, 3 and 4 all
                ' become False, whatever columns 3 and 4 held.
                Dim estado As Boolean = sender.Rows(fila).Cells(2).Value
                If estado = True Then
                    estado = False
                Else
                    estado = True
                End If

                If sender.Rows(fila).Cells(2).ReadOnly = False Then
                    sender.Rows(fila).Cells(2).Value = estado
                End If

                If sender.Rows(fila).Cells(3).ReadOnly = False Then
                    sender.Rows(fila).Cells(3).Value = estado
                End If
                If sender.Rows(fila).Cells(4).ReadOnly = False Then
                    sender.Rows(fila).Cells(4).Value = estado
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Repeats dgvGeneral's handler line for line, so both grids toggle the same way.
    ''' </summary>
    Private Sub dgvIngresos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvIngresos.CellContentClick
        Dim columna As Integer = e.ColumnIndex
        Dim fila As Integer = e.RowIndex

        If fila < 0 Then
            If columna > 1 Then
                For fila2 = 0 To sender.Rows.Count - 1
                    Dim estado As Boolean
                    estado = sender.Rows(fila2).Cells(columna).Value
                    If estado = True Then
                        estado = False
                    Else
                        estado = True
                    End If
                    If sender.Rows(fila2).Cells(columna).ReadOnly = False Then
                        sender.Rows(fila2).Cells(columna).Value() = estado
                    End If
                Next
            End If
        Else
            If columna = 1 Then
                Dim estado As Boolean = sender.Rows(fila).Cells(2).Value
                If estado = True Then
                    estado = False
                Else
                    estado = True
                End If

                If sender.Rows(fila).Cells(2).ReadOnly = False Then
                    sender.Rows(fila).Cells(2).Value = estado
                End If

                If sender.Rows(fila).Cells(3).ReadOnly = False Then
                    sender.Rows(fila).Cells(3).Value = estado
                End If
                If sender.Rows(fila).Cells(4).ReadOnly = False Then
                    sender.Rows(fila).Cells(4).Value = estado
                End If
            End If
        End If
    End Sub

End Class
