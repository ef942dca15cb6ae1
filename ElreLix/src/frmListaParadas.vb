''' <summary>
''' Lists local client records filtered by commercial name, shows each with an assembled address,
''' and passes the chosen id to another form. On load the criterion is set to "contenido" and
''' cargarListado runs, and it runs again on each change of txtbusca. Clicking a row stores its id
''' in lbid. Double-click or Enter calls enviarDatos, which copies lbid into frmEditarRuta when
''' lbDestino reads "editarRuta" and then disposes the form.
''' </summary>
Public Class frmListaParadas
    Dim filtrado As DataTable
    Private Sub frmListadoEmpresas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtCriterioBusqueda.Text = "contenido"
        Call cargarListado()
    End Sub
    Public Sub cargarListado()
        Try
            If opNombreComercial.Checked = True Then
                ' Backslashes and single quotes are doubled so the search text can sit inside the
                ' quoted SQL literal; O'Neil becomes O''Neil.
                Dim textoBusqueda As String = txtbusca.Text.Replace("\", "\\").Replace("'", "''")
                ' "orden alfabetico" matches names that start with the text (LIKE 'abc%'), and
                ' "contenido" matches names containing it anywhere ('%abc%'); any other criterion
                ' leaves filtrado holding the previous result.
                Select Case txtCriterioBusqueda.Text
                    Case "orden alfabetico"
                        filtrado = consultar("SELECT * FROM ing_clientes_locales WHERE nombrecomercial LIKE'" & textoBusqueda & "%'", bdEmpresaServer)
                    Case "contenido"
                        filtrado = consultar("SELECT * FROM ing_clientes_locales WHERE nombrecomercial LIKE'%" & textoBusqueda & "%'", bdEmpresaServer)
                End Select

            End If
            ' The first row's id is preselected so Enter can send a result without a click; with
            ' no rows, lbid keeps its earlier value.
            If filtrado.Rows.Count <> 0 Then
                lbid.Text = filtrado.Rows(0).Item("id")
            End If
            lvListado.Items.Clear()
            ' Row i becomes list item i, which keeps Items(i) aligned with the row when its
            ' subitems are added.
            For i As Integer = 0 To filtrado.Rows.Count - 1
                lvListado.Items.Add(filtrado.Rows(i).Item("id"))
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("nombrecomercial"))
                ' Each address part is appended only when non-empty, with its own separator; via
                ' "C/", direccion "Mayor", numero "5", piso "2", puerta "A" and poblacion "Elche"
                ' give "C/ Mayor, 5 - 2A - Elche".
                Dim direccioncompleta As String = ""
                If filtrado.Rows(i).Item("via") <> "" Then
                    direccioncompleta = filtrado.Rows(i).Item("via")
                End If

                If filtrado.Rows(i).Item("direccion") <> "" Then
                    direccioncompleta = direccioncompleta & " " & filtrado.Rows(i).Item("direccion")
                End If
                If filtrado.Rows(i).Item("numero") <> "" Then
                    direccioncompleta = direccioncompleta & ", " & filtrado.Rows(i).Item("numero")
                End If
                If filtrado.Rows(i).Item("escalera") <> "" Then
                    direccioncompleta = direccioncompleta & " Esc:" & filtrado.Rows(i).Item("escalera")
                End If
                If filtrado.Rows(i).Item("piso") <> "" Then
                    direccioncompleta = direccioncompleta & " - " & filtrado.Rows(i).Item("piso")
                End If
                If filtrado.Rows(i).Item("puerta") <> "" Then
                    direccioncompleta = direccioncompleta & filtrado.Rows(i).Item("puerta")
                End If

                If filtrado.Rows(i).Item("poblacion") <> "" Then
                    direccioncompleta = direccioncompleta & " - " & filtrado.Rows(i).Item("poblacion")
                End If


                lvListado.Items(i).SubItems.Add(direccioncompleta)

            Next i
            lvListado.HideSelection = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtbusca.TextChanged
        Call cargarListado()
    End Sub

    Private Sub opNombre_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        txtbusca.Focus()
    End Sub

    Private Sub opCif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opNombreComercial.Click
        txtbusca.Focus()
    End Sub

    Private Sub lvListado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvListado.Click
        ' A clicked row replaces the preselected id with that row's id.
        If lvListado.SelectedItems.Count > 0 Then lbid.Text = lvListado.SelectedItems(0).Text
    End Sub

    Private Sub lvListado_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListado.DoubleClick
        enviarDatos()
    End Sub

    Public Sub enviarDatos()
        ' Only the "editarRuta" destination is handled; any other value sends nothing and leaves
        ' the form open.
        Select Case lbDestino.Text
            Case "editarRuta"
                frmEditarRuta.lbIdLocal.Text = lbid.Text

                Me.Dispose()
        End Select
    End Sub

    Private Sub frmListadoClientes_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    Private Sub txtCriterioBusqueda_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCriterioBusqueda.SelectedIndexChanged
        txtbusca.Focus()
    End Sub

    Private Sub txtbusca_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtbusca.KeyDown
        Select Case e.KeyCode
            ' Key code 13 is Enter, so pressing Enter in the search box sends lbid just as a
            ' double-click does.
            Case 13
                enviarDatos()
        End Select
    End Sub
End Class
