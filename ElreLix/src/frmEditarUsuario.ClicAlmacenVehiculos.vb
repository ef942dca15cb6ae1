' Edits a user's per-company permissions in a form. Two grid handlers share the same logic:
' clicking a column header flips every editable checkbox in that column, and clicking column 1 of
' a row sets columns 2 to 4 of that row together. The load handler shows the licence fields for
' one licence value and enables the add-company button and every permission grid from the single
' flag permisoUsuarios(1). The add-company button opens the company list dialog, then calls
' cargarEmpresas and cargarPermisos. añadirEmpresa appends a company's permission row to
' tbPermisos unless that company is already there.
Partial Public Class frmEditarUsuario
    Inherits System.Windows.Forms.Form

    ' ========================================
    ' CONTROL CELDAS DE ALMACÉN
    ' ========================================
    Private Sub dgvAlmacen_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAlmacen.CellContentClick

        Dim fila As Integer = e.RowIndex
        Dim columna As Integer = e.ColumnIndex
        Dim acceso As Boolean

        ' Si se pulsa la cabecera de la columna cambia todas las filas
        If fila < 0 Then

            ' Columns 0 and 1 are skipped. Each row's cell is flipped on its own rather than set
            ' to one shared value, so a column holding True, False becomes False, True.
            If columna > 1 Then

                For i = 0 To sender.Rows.Count - 1

                    ' sender is late-bound, and the cell value is converted to Boolean. A cell
                    ' whose value is Nothing reads as False, so it becomes True.
                    acceso = sender.Rows(i).Cells(columna).Value

                    If acceso = True Then
                        acceso = False
                    Else
                        acceso = True
                    End If

                    ' Comprueba que la celda sea editable
                    If Not sender.Rows(i).Cells(columna).ReadOnly Then

                        sender.Rows(i).Cells(columna).Value = acceso

                    End If

                Next

            End If

        Else

            ' The new value is the inverse of column 2 only and is written to columns 2, 3 and 4.
            ' For example, True, False, True all become False. Read-only cells keep their value.
            If columna = 1 Then
                ' Si se marca el acceso a la empresa se marcan todos los demás

                acceso = sender.Rows(fila).Cells(2).Value

                If acceso = True Then
                    acceso = False
                Else
                    acceso = True
                End If

                If Not sender.Rows(fila).Cells(2).ReadOnly Then
                    sender.Rows(fila).Cells(2).Value = acceso
                End If

                If Not sender.Rows(fila).Cells(3).ReadOnly Then
                    sender.Rows(fila).Cells(3).Value = acceso
                End If

                If Not sender.Rows(fila).Cells(4).ReadOnly Then
                    sender.Rows(fila).Cells(4).Value = acceso
                End If

            End If

        End If

    End Sub

    ' ========================================
    ' Si se activa la licencia permite
    ' ver el apartado
    ' ========================================
    Private Sub frmEditarUsuario_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Only licence 18 shows these fields. Any other value leaves their visibility as set in
        ' the designer.
        If IDLICENCIA = 18 Then
            txtLicencia.Visible = True
            lbLicencia.Visible = True
        End If

        ' The Catch is empty, so an exception on any line below ends the remaining assignments
        ' without a message. Controls after that line keep their designer state.
        Try

            ' One flag drives both the button's visibility and every grid's Enabled state. Without
            ' it, the grids are still shown but cannot be clicked or edited.
            btnAñadirEmpresa.Visible = permisoUsuarios(1)

            dgvGeneral.Enabled = permisoUsuarios(1)
            dgvIngresos.Enabled = permisoUsuarios(1)
            dgvExtintores.Enabled = permisoUsuarios(1)
            dgvAcademia.Enabled = permisoUsuarios(1)
            dgvHospedaje.Enabled = permisoUsuarios(1)
            dgvGastos.Enabled = permisoUsuarios(1)
            dgvRrhh.Enabled = permisoUsuarios(1)
            dgvContabilidad.Enabled = permisoUsuarios(1)
            dgvObligaciones.Enabled = permisoUsuarios(1)
            dgvComunicaciones.Enabled = permisoUsuarios(1)
            dgvAlmacen.Enabled = permisoUsuarios(1)

        Catch ex As Exception

        End Try

    End Sub

    ' ========================================
    ' CONTROL DE CELDAS. Marca o desmarca las
    ' casillas editables de la tabla
    ' ========================================
    Private Sub dgvVehiculosLogistica_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvVehiculosLogistica.CellContentClick

        ' Same logic as the warehouse grid handler. A header click past column 1 flips every
        ' editable cell of that column, and a click on column 1 sets columns 2 to 4 to the inverse
        ' of column 2.
        Dim fila As Integer = e.RowIndex
        Dim columna As Integer = e.ColumnIndex
        Dim acceso As Boolean

        ' Si se pulsa la cabecera de la columna cambia todas las filas
        If fila < 0 Then

            If columna > 1 Then

                For i = 0 To sender.Rows.Count - 1

                    acceso = sender.Rows(i).Cells(columna).Value

                    If acceso = True Then
                        acceso = False
                    Else
                        acceso = True
                    End If

                    ' Comprueba que la celda sea editable
                    If Not sender.Rows(i).Cells(columna).ReadOnly Then

                        sender.Rows(i).Cells(columna).Value = acceso

                    End If

                Next

            End If

        Else

            If columna = 1 Then
                ' Si se marca el acceso a la empresa se marcan todos los demás

                acceso = sender.Rows(fila).Cells(2).Value

                If acceso = True Then
                    acceso = False
                Else
                    acceso = True
                End If

                If Not sender.Rows(fila).Cells(2).ReadOnly Then
                    sender.Rows(fila).Cells(2).Value = acceso
                End If

                If Not sender.Rows(fila).Cells(3).ReadOnly Then
                    sender.Rows(fila).Cells(3).Value = acceso
                End If

                If Not sender.Rows(fila).Cells(4).ReadOnly Then
                    sender.Rows(fila).Cells(4).Value = acceso
                End If

            End If

        End If

    End Sub

    Private Sub btnAñadirEmpresa_Click(sender As Object, e As EventArgs) Handles btnAñadirEmpresa.Click

        ' The labels are filled before ShowDialog so the dialog receives the destination, the
        ' status filter and the user id. ShowDialog blocks, so the reload below runs only after
        ' the dialog closes.
        With frmListadoEmpresas
            .lbdestino.Text = "permisos"
            .txtEstado.Text = "Activas"
            .lbIdUsuario.Text = lbId.Text
            .ShowDialog()
            cargarEmpresas()
            If lvEmpresas.Items.Count > 0 Then
                ' The index of the last list item is also used as the row index into tbPermisos.
                ' With three items, lbFila becomes "2" and row 2 is loaded, which assumes both
                ' hold companies in the same order.
                lbFila.Text = lvEmpresas.Items(lvEmpresas.Items.Count - 1).Index
                cargarPermisos(tbPermisos.Rows(lbFila.Text))
            End If
        End With

    End Sub

    Friend Sub añadirEmpresa(rwEmpresaPermiso As DataRow)

        Dim idEmpresa As Integer = rwEmpresaPermiso("idempresa")

        ' Comprueba si la tabla ya contiene la empresa
        For i = 0 To tbPermisos.Rows.Count - 1
            ' Duplicates are found by a linear scan on idempresa. A match shows a notice and
            ' returns without adding anything.
            If tbPermisos.Rows(i)("idempresa") = idEmpresa Then
                MsgBox("La empresa seleccionada ya existe en este permiso", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Aviso")
                Exit Sub
            End If
        Next

        ' The values are passed by position, so this order must match the column order of
        ' tbPermisos. The final False fills the last column.
        tbPermisos.Rows.Add(rwEmpresaPermiso("idempresa"),
                            rwEmpresaPermiso("nombreEmpresa"),
                            rwEmpresaPermiso("cif"),
                            rwEmpresaPermiso("permisoGeneral"),
                            rwEmpresaPermiso("permisoIngresos"),
                            rwEmpresaPermiso("permisoHospedaje"),
                            rwEmpresaPermiso("permisoVehiculosLogistica"),
                            rwEmpresaPermiso("permisoAlmacen"),
                            rwEmpresaPermiso("permisoExtintores"),
                            rwEmpresaPermiso("permisoGastos"),
                            rwEmpresaPermiso("permisoAcademia"),
                            rwEmpresaPermiso("permisoRrhh"),
                            rwEmpresaPermiso("permisoContabilidad"),
                            rwEmpresaPermiso("permisoSoporteContabilidad"),
                            rwEmpresaPermiso("permisoObligaciones"),
                            rwEmpresaPermiso("permisoComunicaciones"),
                            False)

    End Sub

End Class
