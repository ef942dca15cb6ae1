' Manages a user's per-company permissions on top of the DataTable tbPermisos, whose row index
' also serves as the index of the matching item in lvEmpresas. cargarEmpresas fills the list from
' the table. Selecting an item stores its index as text in lbFila, and cargarPermisos then spreads
' that row's permission strings across twelve grids, one character per grid row. Edits in any grid
' flow back through its CellValueChanged handler, which rebuilds the grid's string with
' valorPermiso and writes it into the same table row via actualizarPermiso. Deleting a company
' only flags the row's papelera column, so rows are never removed and list and table indices stay
' aligned.
Partial Public Class frmEditarUsuario
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds the list so that item f mirrors tbPermisos row f, and the selection, delete and
    ''' grid handlers all rely on that one-to-one index. Rows flagged papelera keep their item with
    ''' only the id visible and blank name and CIF columns, which is the same look eliminarEmpresa
    ''' gives a row deleted during this session.
    ''' </summary>
    Private Sub cargarEmpresas()
        lvEmpresas.Items.Clear()

        For f As Integer = 0 To tbPermisos.Rows.Count - 1
            lvEmpresas.Items.Add(tbPermisos.Rows(f).Item("idempresa"))

            ' papelera is read directly as a Boolean, and a deleted company still gets an item so
            ' the list keeps exactly one item per table row.
            If tbPermisos.Rows(f).Item("papelera") Then
                lvEmpresas.Items(f).SubItems.Add("")
                lvEmpresas.Items(f).SubItems.Add("")
            Else
                lvEmpresas.Items(f).SubItems.Add(tbPermisos.Rows(f).Item("nombreEmpresa"))
                lvEmpresas.Items(f).SubItems.Add(tbPermisos.Rows(f).Item("cif"))
            End If

        Next

        ' With no rows there is nothing to select, so the permission tabs are hidden; otherwise
        ' they are shown even before a company is picked.
        If tbPermisos.Rows.Count = 0 Then
            tcPermisos.Visible = False
        Else
            tcPermisos.Visible = True
        End If

    End Sub

    Private Sub lvEmpresas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvEmpresas.SelectedIndexChanged
        ' SelectedItems.Count is used as a Boolean, so a count of zero, as happens when the
        ' selection is cleared while switching items, skips the reload.
        If lvEmpresas.SelectedItems.Count Then
            ' lbFila holds the current row index as text and is the only link between the list and
            ' the grids. It is set before loading, so any CellValueChanged raised while the grids
            ' are filled writes into the newly selected row rather than the previous one.
            lbFila.Text = lvEmpresas.SelectedIndices.Item(0)
            cargarPermisos(tbPermisos.Rows(lbFila.Text))
        End If
    End Sub

    ''' <summary>
    ''' Each permission column holds one digit per grid row: character f is converted to a number
    ''' and handed to cargarPermiso with row f of the matching grid, so "101" gives row 0 the value
    ''' 1, row 1 the value 0 and row 2 the value 1. A grid with no rows is skipped, and the length
    ''' of the string, not the grid's row count, drives each loop.
    ''' </summary>
    Private Sub cargarPermisos(fila As DataRow)
        If dgvGeneral.Rows.Count Then
            Dim permisos As String = fila("permisoGeneral")
            For f As Integer = 0 To permisos.ToString.Length - 1
                ' The one-character substring is implicitly converted to Double, so a non-digit
                ' character throws at this point.
                Dim valor As Double = permisos.ToString.Substring(f, 1)
                cargarPermiso(dgvGeneral.Rows(f), valor)
            Next
        End If

        If dgvIngresos.Rows.Count Then
            Dim permisos As String = fila("permisoIngresos")
            For f As Integer = 0 To permisos.ToString.Length - 1
                ' Only this block catches per character: a character that cannot be converted, or
                ' a position beyond the grid's last row, is skipped and the loop carries on. In
                ' every other block the same exception propagates out of cargarPermisos.
                Try
                    Dim valor As Double = permisos.ToString.Substring(f, 1)
                    cargarPermiso(dgvIngresos.Rows(f), valor)
                Catch ex As Exception

                End Try

            Next
        End If

        If dgvExtintores.Rows.Count Then
            Dim permisos As String = fila("permisoExtintores")
            For f As Integer = 0 To permisos.ToString.Length - 1
                Dim valor As Double = permisos.ToString.Substring(f, 1)
                cargarPermiso(dgvExtintores.Rows(f), valor)
            Next
        End If

        If dgvAcademia.Rows.Count Then
            Dim permisos As String = fila("permisoAcademia")
            For f As Integer = 0 To permisos.ToString.Length - 1
                Dim valor As Double = permisos.ToString.Substring(f, 1)
                cargarPermiso(dgvAcademia.Rows(f), valor)
            Next
        End If

        If dgvHospedaje.Rows.Count Then
            Dim permisos As String = fila("permisoHospedaje")
            For f As Integer = 0 To permisos.ToString.Length - 1
                Dim valor As Double = permisos.ToString.Substring(f, 1)
                cargarPermiso(dgvHospedaje.Rows(f), valor)
            Next
        End If

        If dgvVehiculosLogistica.Rows.Count Then
            Dim permisos As String = fila("permisoVehiculosLogistica")
            For f As Integer = 0 To permisos.ToString.Length - 1
                Dim valor As Double = permisos.ToString.Substring(f, 1)
                cargarPermiso(dgvVehiculosLogistica.Rows(f), valor)
            Next
        End If

        If dgvGastos.Rows.Count Then
            Dim permisos As String = fila("permisoGastos")
            For f As Integer = 0 To permisos.ToString.Length - 1
                Dim valor As Double = permisos.ToString.Substring(f, 1)
                cargarPermiso(dgvGastos.Rows(f), valor)
            Next
        End If

        If dgvRrhh.Rows.Count Then
            Dim permisos As String = fila("permisoRrhh")
            For f As Integer = 0 To permisos.ToString.Length - 1
                Dim valor As Double = permisos.ToString.Substring(f, 1)
                cargarPermiso(dgvRrhh.Rows(f), valor)
            Next
        End If

        If dgvContabilidad.Rows.Count Then
            Dim permisos As String = fila("permisoContabilidad")
            For f As Integer = 0 To permisos.ToString.Length - 1
                Dim valor As Double = permisos.ToString.Substring(f, 1)
                cargarPermiso(dgvContabilidad.Rows(f), valor)
            Next
        End If

        If dgvObligaciones.Rows.Count Then
            Dim permisos As String = fila("permisoObligaciones")
            For f As Integer = 0 To permisos.ToString.Length - 1
                Dim valor As Double = permisos.ToString.Substring(f, 1)
                cargarPermiso(dgvObligaciones.Rows(f), valor)
            Next
        End If

        If dgvComunicaciones.Rows.Count Then
            Dim permisos As String = fila("permisoComunicaciones")
            For f As Integer = 0 To permisos.ToString.Length - 1
                Dim valor As Double = permisos.ToString.Substring(f, 1)
                cargarPermiso(dgvComunicaciones.Rows(f), valor)
            Next
        End If

        If dgvAlmacen.Rows.Count Then
            Dim permisos As String = fila("permisoAlmacen")
            For f As Integer = 0 To permisos.ToString.Length - 1
                Dim valor As Double = permisos.ToString.Substring(f, 1)
                cargarPermiso(dgvAlmacen.Rows(f), valor)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Changes only the DataTable and refreshes neither the list nor the grids; fila arrives as the
    ''' text of lbFila converted to Integer.
    ''' </summary>
    Private Sub actualizarPermiso(fila As Integer, columna As String, valor As String)
        tbPermisos.Rows(fila).Item(columna) = valor
    End Sub

    Private Sub lvEmpresas_KeyDown(sender As Object, e As KeyEventArgs) Handles lvEmpresas.KeyDown
        ' An empty lbFila means no company has been selected yet, so Delete does nothing.
        If lbFila.Text <> "" Then
            Select Case e.KeyCode
                Case Keys.Delete
                    ' Deletion additionally requires permisoUsuarios(1) to evaluate true;
                    ' otherwise the key is ignored.
                    If permisoUsuarios(1) Then eliminarEmpresa(lbFila.Text)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Soft delete: the table row and the list item both stay so indices keep matching, and only
    ''' name and CIF are blanked while papelera is set, which cargarEmpresas reproduces on the next
    ''' reload. The row's permission columns are left as they were.
    ''' </summary>
    Private Sub eliminarEmpresa(fila As Integer)
        lvEmpresas.Items.Item(fila).SubItems(1).Text = ""
        lvEmpresas.Items.Item(fila).SubItems(2).Text = ""
        tbPermisos.Rows(fila).Item("papelera") = True
    End Sub
    ''' <summary>
    ''' Each grid handler rebuilds its grid's whole permission string with valorPermiso and
    ''' overwrites its column in the selected row, so every edit replaces the stored value instead
    ''' of patching one character. Edits made before any company is selected are ignored.
    ''' </summary>
    Private Sub dgvGeneral_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvGeneral.CellValueChanged
        If lbFila.Text <> "" Then
            Dim sPermisos As String = valorPermiso(dgvGeneral)
            actualizarPermiso(lbFila.Text, "permisoGeneral", sPermisos)
        End If
    End Sub

    Private Sub dgvIngresos_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvIngresos.CellValueChanged
        If lbFila.Text <> "" Then
            Dim sPermisos As String = valorPermiso(dgvIngresos)
            actualizarPermiso(lbFila.Text, "permisoIngresos", sPermisos)
        End If
    End Sub


    Private Sub dgvExtintores_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvExtintores.CellValueChanged
        If lbFila.Text <> "" Then
            Dim sPermisos As String = valorPermiso(dgvExtintores)
            actualizarPermiso(lbFila.Text, "permisoExtintores", sPermisos)
        End If
    End Sub
    Private Sub dgvVehiculosLogistica_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvVehiculosLogistica.CellValueChanged
        If lbFila.Text <> "" Then
            Dim sPermisos As String = valorPermiso(dgvVehiculosLogistica)
            actualizarPermiso(lbFila.Text, "permisoVehiculosLogistica", sPermisos)
        End If
    End Sub
    Private Sub dgvGastos_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvGastos.CellValueChanged
        If lbFila.Text <> "" Then
            Dim sPermisos As String = valorPermiso(dgvGastos)
            actualizarPermiso(lbFila.Text, "permisoGastos", sPermisos)
        End If
    End Sub

    Private Sub dgvAlmacen_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAlmacen.CellValueChanged
        If lbFila.Text <> "" Then
            Dim sPermisos As String = valorPermiso(dgvAlmacen)
            actualizarPermiso(lbFila.Text, "permisoAlmacen", sPermisos)
        End If
    End Sub

    Private Sub dgvRrhh_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvRrhh.CellValueChanged
        If lbFila.Text <> "" Then
            Dim sPermisos As String = valorPermiso(dgvRrhh)
            actualizarPermiso(lbFila.Text, "permisoRrhh", sPermisos)
        End If
    End Sub

    Private Sub dgvContabilidad_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvContabilidad.CellValueChanged
        If lbFila.Text <> "" Then
            Dim sPermisos As String = valorPermiso(dgvContabilidad)
            actualizarPermiso(lbFila.Text, "permisoContabilidad", sPermisos)
        End If
    End Sub

    Private Sub dgvObligaciones_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvObligaciones.CellValueChanged
        If lbFila.Text <> "" Then
            Dim sPermisos As String = valorPermiso(dgvObligaciones)
            actualizarPermiso(lbFila.Text, "permisoObligaciones", sPermisos)
        End If
    End Sub

    Private Sub dgvComunicaciones_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvComunicaciones.CellValueChanged
        If lbFila.Text <> "" Then
            Dim sPermisos As String = valorPermiso(dgvComunicaciones)
            actualizarPermiso(lbFila.Text, "permisoComunicaciones", sPermisos)
        End If
    End Sub

    Private Sub dgvAcademia_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAcademia.CellValueChanged
        If lbFila.Text <> "" Then
            Dim sPermisos As String = valorPermiso(dgvAcademia)
            actualizarPermiso(lbFila.Text, "permisoAcademia", sPermisos)
        End If
    End Sub

    ''' <summary>
    ''' The column name written by each handler must match the one cargarPermisos reads for the same
    ''' grid; otherwise edits would be saved where loading never looks.
    ''' </summary>
    Private Sub dgvHospedaje_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvHospedaje.CellValueChanged
        If lbFila.Text <> "" Then
            Dim sPermisos As String = valorPermiso(dgvHospedaje)
            actualizarPermiso(lbFila.Text, "permisoHospedaje", sPermisos)
        End If
    End Sub
End Class
