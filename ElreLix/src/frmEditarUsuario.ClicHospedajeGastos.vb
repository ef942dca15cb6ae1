' Gives the two grids, dgvHospedaje and dgvGastos, the same check-toggling behaviour when cell
' content is clicked. A header click on any column past index 1 inverts that column cell by cell.
' A click in column 1 of a row writes the inverse of column 2 into columns 2, 3 and 4 of that row.
' Read-only cells are never written, and both handlers reach the grid through late binding on
' sender.
Partial Public Class frmEditarUsuario
    Inherits System.Windows.Forms.Form

    Private Sub dgvHospedaje_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvHospedaje.CellContentClick
        Dim row As Integer = e.RowIndex
        Dim col As Integer = e.ColumnIndex

        ' A negative RowIndex means the column header was clicked; each row is inverted on its
        ' own, so a column with mixed values stays mixed instead of all becoming the same.
        If row < 0 Then

            If col > 1 Then
                For x = 0 To sender.Rows.Count - 1
                    ' An empty cell value converts to False here, so that cell becomes True after
                    ' the flip.
                    Dim valor As Boolean = sender.Rows(x).Cells(col).Value
                    If valor = True Then
                        valor = False
                    Else
                        valor = True
                    End If
                    If Not sender.Rows(x).Cells(col).ReadOnly Then
                        sender.Rows(x).Cells(col).Value = valor
                    End If

                Next
            End If
        Else
            If col = 1 Then
                ' Column 2 alone decides the new value for the row: if columns 2, 3 and 4 hold
                ' True, False, True, clicking column 1 sets all three to False.
                Dim valor As Boolean = sender.Rows(row).Cells(2).Value
                If valor = True Then
                    valor = False
                Else
                    valor = True
                End If
                If Not sender.Rows(row).Cells(2).ReadOnly Then
                    sender.Rows(row).Cells(2).Value = valor
                End If
                If Not sender.Rows(row).Cells(3).ReadOnly Then
                    sender.Rows(row).Cells(3).Value = valor
                End If
                If Not sender.Rows(row).Cells(4).ReadOnly Then
                    sender.Rows(row).Cells(4).Value = valor
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Follows the same rules as the dgvHospedaje handler, applied to dgvGastos.
    ''' </summary>
    Private Sub dgvGastos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvGastos.CellContentClick
        Dim row As Integer = e.RowIndex
        Dim col As Integer = e.ColumnIndex

        If row < 0 Then

            If col > 1 Then
                For x = 0 To sender.Rows.Count - 1
                    Dim valor As Boolean = sender.Rows(x).Cells(col).Value
                    If valor = True Then
                        valor = False
                    Else
                        valor = True
                    End If
                    If Not sender.Rows(x).Cells(col).ReadOnly Then
                        sender.Rows(x).Cells(col).Value = valor
                    End If

                Next
            End If
        Else
            If col = 1 Then
                Dim valor As Boolean = sender.Rows(row).Cells(2).Value
                If valor = True Then
                    valor = False
                Else
                    valor = True
                End If
                If Not sender.Rows(row).Cells(2).ReadOnly Then
                    sender.Rows(row).Cells(2).Value = valor
                End If
                If Not sender.Rows(row).Cells(3).ReadOnly Then
                    sender.Rows(row).Cells(3).Value = valor
                End If
                If Not sender.Rows(row).Cells(4).ReadOnly Then
                    sender.Rows(row).Cells(4).Value = valor
                End If
            End If
        End If
    End Sub

End Class
