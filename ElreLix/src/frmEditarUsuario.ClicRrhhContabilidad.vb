Partial Public Class frmEditarUsuario
    Inherits System.Windows.Forms.Form

#Region "Eventos CellContentClick"

    Private Sub dgvRrhh_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvRrhh.CellContentClick
        Dim fila As Integer = e.RowIndex
        Dim columna As Integer = e.ColumnIndex

        ' A negative row index means the header was clicked. Columns 0 and 1 are skipped, so only
        ' permission columns get inverted.
        If fila < 0 Then
            If columna > 1 Then
                Dim estado As Boolean

                For i = 0 To sender.Rows.Count - 1
                    ' Each cell is flipped on its own, so a mixed column stays mixed: True, False
                    ' becomes False, True. An empty value converts to False, so it becomes True.
                    estado = sender.Rows(i).Cells(columna).Value

                    If estado Then
                        estado = False
                    Else
                        estado = True
                    End If

                    'Si es solo lectura no hemos de cambiar su estado
                    If Not sender.Rows(i).Cells(columna).ReadOnly Then
                        sender.Rows(i).Cells(columna).Value = estado
                    End If
                Next
            End If
            ' Returning here keeps the row logic from indexing row -1.
            Return
        End If

        If columna = 1 Then
            ' Cell 2 alone sets the new state, which is then written to cells 2, 3 and 4. A row of
            ' True, False, True becomes False, False, False. A read-only cell 2 still decides the
            ' others.
            Dim estado As Boolean = sender.Rows(fila).Cells(2).Value

            If estado Then
                estado = False
            Else
                estado = True
            End If

            'Cambiamos la lectura y escritura de dgvRrhh (Ver_usuario_rrhh, Editar_usuario_rrhh)
            If Not sender.Rows(fila).Cells(2).ReadOnly Then
                sender.Rows(fila).Cells(2).Value = estado
            End If
            If Not sender.Rows(fila).Cells(3).ReadOnly Then
                sender.Rows(fila).Cells(3).Value = estado
            End If

            'Cambiamos la lectura y escritura de dgvRrhh (Ver_documento_rrhh, Crear_documento_rrhh, Editar_documento_rrhh)
            If Not sender.Rows(fila).Cells(4).ReadOnly Then
                sender.Rows(fila).Cells(4).Value = estado
            End If
        End If
    End Sub

    Private Sub dgvContabilidad_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvContabilidad.CellContentClick
        Dim fila As Integer = e.RowIndex
        Dim columna As Integer = e.ColumnIndex

        If fila < 0 Then
            If columna > 1 Then
                Dim estado As Boolean

                For i = 0 To sender.Rows.Count - 1
                    estado = sender.Rows(i).Cells(columna).Value

                    If estado Then
                        estado = False
                    Else
                        estado = True
                    End If

                    'Si es solo lectura no hemos de cambiar su estado
                    If Not sender.Rows(i).Cells(columna).ReadOnly Then
                        sender.Rows(i).Cells(columna).Value = estado
                    End If
                Next
            End If
            Return
        End If

        If columna = 1 Then
            ' As in dgvRrhh, cell 2 decides the state for cells 2 to 4.
            Dim estado As Boolean = sender.Rows(fila).Cells(2).Value

            If estado Then
                estado = False
            Else
                estado = True
            End If

            'Cambiamos la lectura y escritura de dgvContabilidad
            If Not sender.Rows(fila).Cells(2).ReadOnly Then
                sender.Rows(fila).Cells(2).Value = estado
            End If
            If Not sender.Rows(fila).Cells(3).ReadOnly Then
                sender.Rows(fila).Cells(3).Value = estado
            End If

            'Cambiamos la lectura y escritura de dgvContabilidad
            If Not sender.Rows(fila).Cells(4).ReadOnly Then
                sender.Rows(fila).Cells(4).Value = estado
            End If
        End If
    End Sub

#End Region

End Class
