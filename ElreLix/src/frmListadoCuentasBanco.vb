''' <summary>
''' Lists the active company's bank accounts in a list view, filtered by account number or bank
''' name, and sends the chosen account to the subaccount editor. Typing in the search box restarts a
''' tick counter, and after three timer ticks cargarListado runs the query again. Changing the match
''' criterion reloads the list only after the mouse has passed over the search group. cargarListado
''' keeps the selected row's id in lbId. enviarDatos reads lbDestino to decide where the selection
''' goes, copies the spaced account number back in six four-character pieces, and then disposes the
''' form.
''' </summary>
Public Class frmListadoCuentasBanco
    Dim activarBusqueda As Boolean = False
    Dim filtrado As DataTable

    Private Sub frmListadoCuentasBanco_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtCriterioBusqueda.Text = "contenido"
        cargarListado()
    End Sub
    Sub cargarListado()
        Dim filtrocontenido = ""
        Dim campoBusqueda = If(opCodigoIban.Checked, "cuentabanco", "banco")
        ' Backslashes and single quotes are doubled so the typed text stays inside the quoted LIKE
        ' pattern.
        Dim textoBusqueda = Replace(Replace(txtbusca.Text, "\", "\\"), "'", "''")
        ' With an empty search box no extra condition is added, so every account of the company is
        ' listed.
        If txtbusca.Text <> "" Then
            ' "orden alfabetico" matches values that start with the text, while "contenido"
            ' matches it anywhere in the field.
            If txtCriterioBusqueda.Text = "orden alfabetico" Then
                filtrocontenido = " AND " & campoBusqueda & " LIKE '" & textoBusqueda & "%'"
            End If
            If txtCriterioBusqueda.Text = "contenido" Then
                filtrocontenido = " AND " & campoBusqueda & " LIKE '%" & textoBusqueda & "%'"
            End If
        End If
        If opBanco.Checked = True Then
            ' The join uses characters 5 to 8 of the account number as the bank code. The left
            ' join keeps accounts whose code matches no bank, and those rows have a null banco.
            filtrado = consultar("SELECT * FROM cuentasbancarias LEFT JOIN bancos ON SUBSTRING(cuentabanco,5,4)=bancos.codigo WHERE idempresa=" & IDEMPRESAACTIVA & filtrocontenido, bdComunServer)
        End If
        If opCodigoIban.Checked = True Then
            filtrado = consultar("SELECT * FROM cuentasbancarias LEFT JOIN bancos ON SUBSTRING(cuentabanco,5,4)=bancos.codigo WHERE idempresa=" & IDEMPRESAACTIVA & filtrocontenido, bdComunServer)
        End If
        lvCuentas.Items.Clear()
        If filtrado.Rows.Count > 0 Then
            For i = 0 To filtrado.Rows.Count - 1
                lvCuentas.Items.Add(filtrado.Rows(i).Item("id"))
                ' Splits the account into six space-separated groups of four. A 24-character
                ' account becomes 29 characters, with groups starting at positions 1, 6, 11, 16,
                ' 21 and 26, and enviarDatos relies on those positions.
                Dim cuentaCampo = Mid(filtrado.Rows(i).Item("cuentabanco"), 1, 4) & " " & Mid(filtrado.Rows(i).Item("cuentabanco"), 5, 4) & " " & Mid(filtrado.Rows(i).Item("cuentabanco"), 9, 4) & " " & Mid(filtrado.Rows(i).Item("cuentabanco"), 13, 4) & " " & Mid(filtrado.Rows(i).Item("cuentabanco"), 17, 4) & " " & Mid(filtrado.Rows(i).Item("cuentabanco"), 21, 4)

                lvCuentas.Items(i).SubItems.Add(cuentaCampo)
                If Not IsDBNull(filtrado.Rows(i).Item("sufijo")) Then
                    lvCuentas.Items(i).SubItems.Add(filtrado.Rows(i).Item("sufijo"))
                Else
                    lvCuentas.Items(i).SubItems.Add("")
                End If
                If Not IsDBNull(filtrado.Rows(i).Item("banco")) Then
                    lvCuentas.Items(i).SubItems.Add(filtrado.Rows(i).Item("banco"))
                Else
                    lvCuentas.Items(i).SubItems.Add("")
                End If
                lvCuentas.Items(i).SubItems.Add(filtrado.Rows(i).Item("pordefecto"))
            Next
            ' The first row is selected and its id stored, so a selection exists as soon as the
            ' list loads.
            lbId.Text = filtrado.Rows(0).Item("id")
            lvCuentas.Items(0).Selected = True
        End If
    End Sub

    Private Sub lvCuentas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvCuentas.SelectedIndexChanged
        Try
            lbId.Text = lvCuentas.SelectedItems(0).Text
        Catch ex As Exception
            lbId.Text = ""
        End Try
    End Sub

    Private Sub lvCuentas_DoubleClick(sender As Object, e As EventArgs) Handles lvCuentas.DoubleClick
        enviarDatos()
    End Sub
    Private Sub enviarDatos()
        Dim destinoDatos = lbDestino.Text
        ' Only "editar_subcuenta" is handled; any other destination leaves the form open and does
        ' nothing.
        Select Case destinoDatos
            Case "editar_subcuenta"
                If lvCuentas.SelectedIndices.Count = 0 Then Exit Sub
                frmEditarSubCuenta.lbidOrigen.Text = lbId.Text
                With lvCuentas
                    ' Reads each group back from offsets 1, 6, 11, 16, 21 and 26 of the spaced
                    ' text built in cargarListado, skipping the separating spaces.
                    frmEditarSubCuenta.txtCcc1.Text = Mid(.Items.Item(.SelectedIndices(0)).SubItems(1).Text, 1, 4)
                    frmEditarSubCuenta.txtCcc2.Text = Mid(.Items.Item(.SelectedIndices(0)).SubItems(1).Text, 6, 4)
                    frmEditarSubCuenta.txtCcc3.Text = Mid(.Items.Item(.SelectedIndices(0)).SubItems(1).Text, 11, 4)
                    frmEditarSubCuenta.txtCcc4.Text = Mid(.Items.Item(.SelectedIndices(0)).SubItems(1).Text, 16, 4)
                    frmEditarSubCuenta.txtCcc5.Text = Mid(.Items.Item(.SelectedIndices(0)).SubItems(1).Text, 21, 4)
                    frmEditarSubCuenta.txtCcc6.Text = Mid(.Items.Item(.SelectedIndices(0)).SubItems(1).Text, 26, 4)

                End With
                ' The form is disposed only after the values are copied, so the editor already
                ' holds them.
                Me.Dispose()
        End Select
    End Sub

    Private Sub GroupBox1_MouseMove(sender As Object, e As MouseEventArgs) Handles GroupBox1.MouseMove
        ' Until the mouse moves over this group, criterion changes, including the one made in
        ' Load, don't reload the list.
        activarBusqueda = True
    End Sub

    Private Sub txtSituacion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtCriterioBusqueda.SelectedIndexChanged
        If activarBusqueda = True Then cargarListado()
    End Sub

    Private Sub lbTiempoBusqueda_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusqueda.TextChanged
        ' Reached three ticks after the last keystroke. Stopping the timer first keeps later ticks
        ' from running the query again.
        If lbTiempoBusqueda.Text = 3 Then
            tmBusqueda.Stop()
            cargarListado()
        End If
    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        lbTiempoBusqueda.Text += 1
    End Sub

    Private Sub txtbusca_TextChanged(sender As Object, e As EventArgs) Handles txtbusca.TextChanged
        ' Each keystroke resets the count, so the search runs only once typing pauses.
        lbTiempoBusqueda.Text = 0
        tmBusqueda.Start()
    End Sub

    Private Sub txtbusca_KeyDown(sender As Object, e As KeyEventArgs) Handles txtbusca.KeyDown
        Select Case e.KeyCode

            Case Keys.Enter
                ' Enter sends the selected account, just as a double-click does.
                enviarDatos()

        End Select
    End Sub
End Class
