' Two grids, one for extinguishers and one for the academy, get the same checkbox-toggle behaviour
' on a content click. Clicking column 1 of a data row flips the row's boxes in columns 2 to 4
' together. Clicking a header past column 1 flips that whole column. Read-only cells are never
' changed, so locked permissions keep their value.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports Newtonsoft.Json

Partial Public Class frmEditarUsuario
    Inherits Form

    ''' <summary>
    ''' The grid is reached late-bound through sender, so the same body works on whichever grid
    ''' raised the event.
    ''' </summary>
    Private Sub dgvExtintoress_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvExtintores.CellContentClick
        Dim rowIndex As Integer = e.RowIndex
        Dim columnaIndex As Integer = e.ColumnIndex
        Dim nuevoValor As Boolean

        If rowIndex >= 0 Then
            If columnaIndex = 1 Then
                ' Cell 2 alone sets the new state: if it holds True, cells 2, 3 and 4 all become
                ' False, even when cell 3 was already False. An empty (Nothing) value reads as
                ' False.
                Dim valorActual As Boolean = sender.Rows(rowIndex).Cells(2).Value

                nuevoValor = Not valorActual

                ' Each target cell is checked on its own, so a read-only cell 3 keeps its value
                ' while cells 2 and 4 still change.
                If Not sender.Rows(rowIndex).Cells(2).ReadOnly Then
                    sender.Rows(rowIndex).Cells(2).Value = nuevoValor
                End If
                If Not sender.Rows(rowIndex).Cells(3).ReadOnly Then
                    sender.Rows(rowIndex).Cells(3).Value = nuevoValor
                End If
                If Not sender.Rows(rowIndex).Cells(4).ReadOnly Then
                    sender.Rows(rowIndex).Cells(4).Value = nuevoValor
                End If
            End If
        Else

            ' A negative row index means a header cell. Columns 0 and 1 are skipped here.
            If columnaIndex > 1 Then

                ' Each row flips independently rather than to one shared value, so a column
                ' holding True, False becomes False, True.
                For i As Integer = 0 To sender.Rows.Count - 1
                    Dim valorActual As Boolean = sender.Rows(i).Cells(columnaIndex).Value

                    If valorActual Then
                        nuevoValor = False
                    Else
                        nuevoValor = True
                    End If

                    If Not sender.Rows(i).Cells(columnaIndex).ReadOnly Then
                        sender.Rows(i).Cells(columnaIndex).Value = nuevoValor
                    End If
                Next

            End If

        End If


    End Sub

    ''' <summary>
    ''' Same logic as the extinguisher handler, with the same column positions 1 to 4.
    ''' </summary>
    Private Sub dgvAcademia_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAcademia.CellContentClick
        Dim rowIndex As Integer = e.RowIndex
        Dim columnaIndex As Integer = e.ColumnIndex
        Dim nuevoValor As Boolean

        If rowIndex >= 0 Then
            If columnaIndex = 1 Then
                Dim valorActual As Boolean = sender.Rows(rowIndex).Cells(2).Value

                nuevoValor = Not valorActual

                If Not sender.Rows(rowIndex).Cells(2).ReadOnly Then
                    sender.Rows(rowIndex).Cells(2).Value = nuevoValor
                End If
                If Not sender.Rows(rowIndex).Cells(3).ReadOnly Then
                    sender.Rows(rowIndex).Cells(3).Value = nuevoValor
                End If
                If Not sender.Rows(rowIndex).Cells(4).ReadOnly Then
                    sender.Rows(rowIndex).Cells(4).Value = nuevoValor
                End If
            End If
        Else

            ' Header clicks on columns 0 and 1 do nothing in this grid as well.
            If columnaIndex > 1 Then

                For i As Integer = 0 To sender.Rows.Count - 1
                    Dim valorActual As Boolean = sender.Rows(i).Cells(columnaIndex).Value

                    If valorActual Then
                        nuevoValor = False
                    Else
                        nuevoValor = True
                    End If

                    If Not sender.Rows(i).Cells(columnaIndex).ReadOnly Then
                        sender.Rows(i).Cells(columnaIndex).Value = nuevoValor
                    End If
                Next

            End If

        End If
    End Sub

End Class
