''' <summary>
''' Maintains the especializades table through a list view and an edit panel, then hands the ticked
''' entries back to the worker edit screen. cargarDatos fills lvListado with id and descripcion.
''' Adding or modifying opens pnEditar and locks the list; an empty lbId means a new row and a
''' filled one means an update. gravar writes through modConexionServer.execSql, reloads the list
''' and restores the layout. On closing, guardar copies the checked rows into
''' frmEditarObrero.lvEspecialidades before the form disposes itself.
''' </summary>
Public Class frmObrero_editarEspecialidad
    Private Sub btnAñadir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAñadir.Click
        pnEditar.Top = 0
        pnEditar.Visible = True
        ' Clearing lbId is what makes gravar insert rather than update.
        limpiarPartida()
        lvListado.Enabled = False
        txtDescripcion.Focus()
    End Sub
    Private Sub limpiarPartida()
        txtDescripcion.Text = ""
        lbId.Text = ""
    End Sub

    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        modificar()
    End Sub
    Public Sub modificar()
        ' With nothing selected, the panel stays hidden and the fields keep their current values.
        If lvListado.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' Column 0 holds the id and subitem 1 the description, the layout cargarDatos builds.
        lbId.Text = lvListado.SelectedItems.Item(0).Text
        txtDescripcion.Text = lvListado.SelectedItems.Item(0).SubItems(1).Text
        pnEditar.Top = 0
        pnEditar.Visible = True
        lvListado.Enabled = False
        txtDescripcion.Focus()
    End Sub

    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
        If lvListado.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' The selected row's id text goes straight into the WHERE clause, and the list is then
        ' reloaded so the deleted row disappears.
        modConexionServer.execSql("DELETE FROM especializades WHERE id=" & lvListado.SelectedItems.Item(0).Text & "", modConexionServer.bdComunServer)
        cargarDatos()
    End Sub
    Friend Sub cargarDatos()
        lvListado.Items.Clear()
        Dim dtTemp As DataTable = modConexionServer.consultar("SELECT * FROM especializades ORDER BY descripcion", modConexionServer.bdComunServer) 'guarda los datos de la consulta
        ' Index cont lines up with the item just added only because the list was cleared first;
        ' for example, the third row becomes Items(2).
        For cont = 0 To dtTemp.Rows.Count - 1
            Me.lvListado.Items.Add(dtTemp.Rows(cont).Item("id"))
            Me.lvListado.Items(cont).SubItems.Add(dtTemp.Rows(cont).Item("descripcion"))
        Next
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        ' Cancel restores the list to top 41 and height 229 without saving, the same layout gravar
        ' restores.
        lvListado.Top = 41
        lvListado.Height = 229
        lvListado.Enabled = True
        pnEditar.Visible = False
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub
    Private Sub gravar()
        ' An empty description saves nothing and leaves the panel open.
        If txtDescripcion.Text = "" Then
            Exit Sub
        End If
        If lbId.Text = "" Then
            ' Single quotes are doubled, so O'Neil is stored as written instead of ending the SQL
            ' literal.
            modConexionServer.execSql("INSERT INTO especializades (descripcion) VALUES ('" & Replace(txtDescripcion.Text, "'", "''") & "')", modConexionServer.bdComunServer)
        Else
            modConexionServer.execSql("UPDATE especializades SET descripcion='" & Replace(txtDescripcion.Text, "'", "''") & "' WHERE id=" & lbId.Text & "", modConexionServer.bdComunServer)
        End If
        cargarDatos()
        lvListado.Top = 41
        lvListado.Height = 229
        lvListado.Enabled = True
        pnEditar.Visible = False
        ' Clearing afterwards means the next save starts as a new insert.
        limpiarPartida()
    End Sub

    Private Sub txtDescripcion_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDescripcion.KeyPress
        ' Enter saves like the Accept button, and marking it handled stops the key from reaching
        ' the text box.
        If e.KeyChar = ControlChars.Cr Then
            gravar()
            e.Handled = True
        End If
    End Sub


    Private Sub lvListado_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListado.DoubleClick
        modificar()
    End Sub

    Private Sub frmEmpresa_editarEspecialidad_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' guardar runs before Dispose, while lvListado and its checked items still exist.
        guardar()
        Me.Dispose()
    End Sub
    Private Sub guardar()
        ' The worker list is cleared even when nothing is ticked, so unchecking everything empties
        ' it.
        frmEditarObrero.lvEspecialidades.Items.Clear()
        For cont As Integer = 0 To lvListado.Items.Count - 1
            If lvListado.Items(cont).Checked Then
                ' Ticked trades replace the items in the worker screen's list.
                With frmEditarObrero.lvEspecialidades
                    .Items.Add(lvListado.Items(cont).Text)
                    .Items(.Items.Count - 1).SubItems.Add(lvListado.Items(cont).SubItems(1).Text)
                End With
            End If
        Next
    End Sub
End Class
