''' <summary>
''' Shows a filterable list of accounts, read from pgc2008 on bdComunServer when lbdestino reads
''' "principal" and from cont_cuentas on bdEmpresaServer otherwise. Typing in any of the four filter
''' boxes resets a tick counter held in lbTiempoBusqueda and starts tmBusqueda; when the counter
''' reaches 3, cargarListado runs the query and refills lvListado. The chosen row's id is kept in
''' lbid. Double-click, Enter or the modify button all go through enviarDatos, which either opens
''' the edit dialog and reloads afterwards, or copies the account into frmEditarSubCuenta and
''' disposes this form.
''' </summary>
Public Class frmListadoPlanGeneralContable

    ''' <summary>
    ''' Holds the last query result and is replaced on each call to cargarListado.
    ''' </summary>
    Private filtrado As DataTable
    Private activarBusqueda As Boolean = False
        Private Sub frmListadoCuentas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'tomamos permisos

        Dim valorPermisos() = traducirPermiso(RWUSUARIOACTIVO("permisoContabilidad"), 0).Split(",")
        ' The second comma-separated value from traducirPermiso controls both the add and the
        ' delete button.
        Me.btnAñadir.Visible = valorPermisos(1)
        Me.btnEliminar.Visible = valorPermisos(1)

        ' Puts focus in the description filter so the user can start typing at once.
        txtBuscarDescripcion.Select()

    End Sub

    Private Function escaparTexto(ByVal valor As String) As String
        ' Doubles backslashes and single quotes so the text fits inside the quoted LIKE patterns,
        ' e.g. O'Neil becomes O''Neil.
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function

    Sub cargarListado()

        ' The account number is matched as a prefix and the other fields as substrings, so "43"
        ' matches 430 and 4300001. An empty box becomes '%' and matches every row.
        If lbdestino.Text = "principal" Then
            filtrado = consultar("SELECT * FROM pgc2008 WHERE cuenta Like '" & escaparTexto(txtBuscaCuenta.Text) & "%' AND grupo LIKE '%" & escaparTexto(txtBuscarGrupo.Text) & "%' AND subgrupo LIKE '%" & escaparTexto(txtBuscaSubgrupo.Text) & "%' AND descripcion LIKE '%" & escaparTexto(txtBuscarDescripcion.Text) & "%' ORDER BY cuenta", bdComunServer)
        Else
            filtrado = consultar("SELECT * FROM cont_cuentas WHERE cuenta Like '" & escaparTexto(txtBuscaCuenta.Text) & "%' AND grupo LIKE '%" & escaparTexto(txtBuscarGrupo.Text) & "%' AND subgrupo LIKE '%" & escaparTexto(txtBuscaSubgrupo.Text) & "%' AND descripcion LIKE '%" & escaparTexto(txtBuscarDescripcion.Text) & "%' ORDER BY cuenta", bdEmpresaServer)
        End If

        lvListado.Items.Clear()

        ' Preselects the first result's id so that modify works without a click. With no rows,
        ' lbid keeps its previous value.
        If filtrado.Rows.Count > 0 Then
            lbid.Text = CStr(filtrado.Rows(0)("id"))
        End If

        For i = 0 To filtrado.Rows.Count - 1
            ' Item text is the id; SubItems(1) is the account number that enviarDatos reads.
            lvListado.Items.Add(filtrado.Rows.Item(i).Item("id"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows.Item(i).Item("cuenta"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows.Item(i).Item("grupo"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows.Item(i).Item("subgrupo"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows.Item(i).Item("descripcion"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows.Item(i).Item("codigo"))
        Next

    End Sub

    Private Sub lvListado_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListado.Click
        If lvListado.SelectedItems.Count > 0 Then lbid.Text = lvListado.SelectedItems(0).Text
    End Sub

    Private Sub lvListado_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListado.DoubleClick
        enviarDatos()
    End Sub

    Private Sub enviarDatos()
        Select Case lbdestino.Text
            Case "principal"
                With frmEditarPlanGeneralContable
                    .lbId.Text = lbid.Text
                    .lbDestino.Text = lbdestino.Text
                    .cargardatos()
                    .ShowDialog()
                    ' Reloads after the dialog closes so the list shows any changes.
                    cargarListado()
                End With

            Case "EditarSubcuenta_Contrapartida"
                ' Only this branch needs a selected row; it sends the account number, not the id.
                If lvListado.SelectedItems.Count = 0 Then Exit Sub
                With frmEditarSubCuenta
                    .txtSubcuentaContrapartida.Text = lvListado.SelectedItems(0).SubItems(1).Text
                    Me.Dispose()
                End With


        End Select
    End Sub

    Private Sub frmListadoCuentas_FormClosing(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    Private Sub txtbusca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBuscaSubgrupo.KeyPress, txtBuscarGrupo.KeyPress, txtBuscarDescripcion.KeyPress, txtBuscaCuenta.KeyPress
        ' Enter selects the first row and sends it; Handled stops the key from reaching the text
        ' box.
        If e.KeyChar = Chr(Keys.Enter) Then
            If lvListado.Items.Count > 0 Then
                lvListado.Items(0).Selected = True
                enviarDatos()
            End If
            e.Handled = True
        End If
    End Sub

    Private Sub btnAñadir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAñadir.Click
        ' Opens the edit dialog without setting an id, then reloads the list.
        frmEditarPlanGeneralContable.ShowDialog()
        cargarListado()
    End Sub

    Private Sub GroupBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        activarBusqueda = True
    End Sub

    Private Sub txtBuscaCuenta_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBuscaCuenta.TextChanged
        ' Each keystroke restarts the count from 0, so the query waits for three ticks without
        ' typing.
        lbTiempoBusqueda.Text = 0
        tmBusqueda.Start()
    End Sub

    Private Sub txtBuscarGrupo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBuscarGrupo.TextChanged
        lbTiempoBusqueda.Text = 0
        tmBusqueda.Start()
    End Sub

    Private Sub txtBuscaSubgrupo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBuscaSubgrupo.TextChanged
        lbTiempoBusqueda.Text = 0
        tmBusqueda.Start()
    End Sub

    Private Sub txtBuscarDescripcion_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBuscarDescripcion.TextChanged
        lbTiempoBusqueda.Text = 0
        tmBusqueda.Start()
    End Sub

    Private Sub tmBusqueda_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmBusqueda.Tick
        ' The label text is converted to a number, incremented, and written back, which raises
        ' lbTiempoBusqueda_TextChanged.
        lbTiempoBusqueda.Text = lbTiempoBusqueda.Text + 1
    End Sub

    Private Sub lbTiempoBusqueda_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbTiempoBusqueda.TextChanged
        ' On the third tick the timer stops before loading, so the query runs once per pause in
        ' typing.
        If lbTiempoBusqueda.Text = 3 Then
            tmBusqueda.Stop()
            cargarListado()
        End If
    End Sub

    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        ' Follows the same path as a double-click on the list.
        enviarDatos()
    End Sub

    Private Sub lvListado_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvListado.SelectedIndexChanged

    End Sub
End Class
