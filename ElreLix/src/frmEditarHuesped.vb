' Edits one guest of a reservation and hands the result back to the reservation form,
' frmEditarReserva. The guest is found by CIF in ing_clientes, picked from the client listing, or
' created through the client form. In every case the row found is loaded by cargarHuesped. lbId
' carries the client id between these steps. On accept, lbTitular, chTitular and lbFila choose
' where the data goes: the contract holder fields, a new row in lvHuespedes, or the selected row.
Imports System.Drawing.Text

Public Class frmEditarHuesped

    ''' <summary>
    ''' Doubles backslashes and single quotes so the value can sit inside a quoted SQL literal; for
    ''' example O'Neil becomes O''Neil.
    ''' </summary>
    Private Function escaparSql(valor As String) As String
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Runs when the CIF box loses focus. An empty CIF does nothing; a match loads the first row;
    ''' no match clears lbId and offers to create the client.
    ''' </summary>
    Private Sub txtCifHuesped_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        If txtCif.Text <> "" Then
            Dim dt As DataTable = consultar("SELECT * FROM ing_clientes WHERE cif='" & escaparSql(txtCif.Text) & "'", bdEmpresaServer)
            If dt.Rows.Count = 0 Then
                lbId.Text = ""
                Dim resp As MsgBoxResult = MsgBox("Huesped no encontrado, ¿Desea crearlo?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso")
                If resp = MsgBoxResult.Yes Then
                    ' Fills the client form with the data already typed on this form, so the user
                    ' does not have to enter it again.
                    With My.Forms.frmEditarCliente
                        .lbDestino.Text = "editarreservahuesped"
                        .txtTipoDocumento.Text = "NIF"
                        .cargarVias()
                        .cargarPaises()
                        .txtPais.Text = "ESPAÑA"
                        .txtCif.Text = txtCif.Text
                        .pnOtrosDni.Visible = True
                        If lbId.Text <> "0" Then
                            .lbid.Text = lbId.Text
                        End If
                        .txtNombre.Text = txtNombre.Text
                        .txtApellido1.Text = txtApellido1.Text
                        .txtApellido2.Text = txtApellido2.Text
                        .txtTelefono.Text = txtTelefono.Text
                        .txtTelefono2.Text = txtTelefono2.Text
                        .txtEmail.Text = txtEmail.Text

                        ' Shown modally, so the lookup below runs only after the client form
                        ' closes.
                        .ShowDialog()
                    End With

                    ' Searches again by the same CIF; if the client was saved, it is loaded, and
                    ' otherwise the fields stay as typed.
                    dt = consultar("SELECT * FROM ing_clientes WHERE cif='" & escaparSql(txtCif.Text) & "'", bdEmpresaServer)
                    If dt.Rows.Count > 0 Then
                        cargarHuesped(dt.Rows(0))
                    End If
                End If
            Else
                cargarHuesped(dt.Rows(0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies a client row into the form. Phone and email are copied only when the row has a value,
    ''' so numbers the user typed are not replaced by blanks.
    ''' </summary>
    Private Sub cargarHuesped(rwCliente As DataRow)
        lbId.Text = rwCliente("id")
        txtCif.Text = rwCliente("cif")
        txtNombre.Text = rwCliente("nombre")
        txtApellido1.Text = rwCliente("apellido1")
        txtApellido2.Text = rwCliente("apellido2")
        If rwCliente("telefono") <> "" Then txtTelefono.Text = rwCliente("telefono")
        If rwCliente("telefono2") <> "" Then txtTelefono2.Text = rwCliente("telefono2")
        If rwCliente("email") <> "" Then txtEmail.Text = rwCliente("email")
        btnAceptar.Focus()
    End Sub

    Private Sub btnBuscarHuesped_Click(sender As Object, e As EventArgs) Handles btnBuscarHuesped.Click
        buscarListaHuesped()
    End Sub

    ''' <summary>
    ''' Opens the client listing with the CIF as search text, then reloads by whatever id lbId holds
    ''' once it closes; if no row matches, nothing changes.
    ''' </summary>
    Private Sub buscarListaHuesped()
        With My.Forms.frmListadoClientes
            .lbDestino.Text = "editarreservahuesped"
            .txtbusca.Text = txtCif.Text
            .cargarListado(0)
            .ShowDialog()
        End With
        Dim dt As DataTable = consultar("SELECT * FROM ing_clientes WHERE id='" & escaparSql(lbId.Text) & "'", bdEmpresaServer)
        If dt.Rows.Count > 0 Then
            cargarHuesped(dt.Rows(0))
        End If
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        gravarHuesped()
    End Sub

    ''' <summary>
    ''' Checks that the name, the first surname and at least one of the two phones or the email are
    ''' filled, in that order. It then stops at the first missing one and focuses it where possible.
    ''' </summary>
    Private Sub gravarHuesped()
        If txtNombre.Text = "" Then
            MsgBox("Debe poner el nombre", MsgBoxStyle.Information, "Aviso")
            txtNombre.Select()
            Exit Sub
        End If
        If txtApellido1.Text = "" Then
            MsgBox("Debe poner el primer apellido", MsgBoxStyle.Information, "Aviso")
            txtApellido1.Select()
            Exit Sub
        End If
        If txtTelefono.Text = "" AndAlso txtTelefono2.Text = "" AndAlso txtEmail.Text = "" Then
            MsgBox("Debe poner algun dato de comunicacion", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If

        ' In holder mode, only the reservation's holder fields are filled, and the form closes
        ' without touching the guest list.
        If lbTitular.Text = "Titular del contrato" Then
            With My.Forms.frmEditarReserva
                ' An unknown id keeps the reservation's previous client id; the checked-holder
                ' path below overwrites it in every case.
                If lbId.Text <> "" Then
                    .lbidcliente.Text = lbId.Text
                End If
                .txtCifCliente.Text = txtCif.Text
                .lbNombreCliente.Text = txtNombre.Text
                .lbApellido1Cliente.Text = txtApellido1.Text
                .lbApellido2Cliente.Text = txtApellido2.Text
                ' Joins the name parts and trims them; for example "Ana", "Ruiz" and "" give "Ana
                ' Ruiz".
                .txtCliente.Text = (txtNombre.Text & " " & txtApellido1.Text & " " & txtApellido2.Text).ToString.Trim
                .txtTelefono.Text = txtTelefono.Text
                .txtEmail.Text = txtEmail.Text
            End With
            Me.Dispose()
            Exit Sub
        End If

        Dim chklque As String = ""
        ' Marking this guest as holder first blanks column 5 on every existing row, so at most one
        ' row carries the "x" set below.
        If chTitular.Checked = True Then
            With My.Forms.frmEditarReserva.lvHuespedes
                For n As Integer = 0 To .Items.Count - 1
                    .Items(n).SubItems(5).Text = ""
                Next
            End With

            With My.Forms.frmEditarReserva
                .lbidcliente.Text = lbId.Text
                .txtCifCliente.Text = txtCif.Text
                .lbNombreCliente.Text = txtNombre.Text
                .lbApellido1Cliente.Text = txtApellido1.Text
                .lbApellido2Cliente.Text = txtApellido2.Text
                .txtCliente.Text = (txtNombre.Text & " " & txtApellido1.Text & " " & txtApellido2.Text).ToString.Trim
                .txtTelefono.Text = txtTelefono.Text
                .txtEmail.Text = txtEmail.Text
            End With
            chklque = "x"
        End If

        ' An empty lbFila means a new guest. Columns are: 1 id, 2 CIF, 3 full name, 4
        ' relationship, 5 holder mark, 6–8 name parts, 9–10 phones, 11 email.
        If lbFila.Text = "" Then
            With My.Forms.frmEditarReserva.lvHuespedes
                .Items.Add("")
                .Items(.Items.Count - 1).SubItems.Add(lbId.Text)
                .Items(.Items.Count - 1).SubItems.Add(txtCif.Text)
                .Items(.Items.Count - 1).SubItems.Add((txtNombre.Text & " " & txtApellido1.Text & " " & txtApellido2.Text).ToString.Trim)
                .Items(.Items.Count - 1).SubItems.Add(txtParentesco.Text)

                .Items(.Items.Count - 1).SubItems.Add(chklque)
                .Items(.Items.Count - 1).SubItems.Add(txtNombre.Text)
                .Items(.Items.Count - 1).SubItems.Add(txtApellido1.Text)
                .Items(.Items.Count - 1).SubItems.Add(txtApellido2.Text)
                .Items(.Items.Count - 1).SubItems.Add(txtTelefono.Text)
                .Items(.Items.Count - 1).SubItems.Add(txtTelefono2.Text)
                .Items(.Items.Count - 1).SubItems.Add(txtEmail.Text)
            End With
            ' The form stays open for the next guest. Once a holder has been added, the holder box
            ' is hidden so no second holder can be added.
            limpiar()
            If chTitular.Checked = True Then
                chTitular.Checked = False
                chTitular.Visible = False
            End If
            txtCif.Select()
        Else
            ' Editing needs a selected row in lvHuespedes; SelectedIndices(0) throws if nothing is
            ' selected.
            With My.Forms.frmEditarReserva.lvHuespedes
                .Items(.SelectedIndices(0)).SubItems(1).Text = lbId.Text
                .Items(.SelectedIndices(0)).SubItems(2).Text = txtCif.Text
                .Items(.SelectedIndices(0)).SubItems(3).Text = (txtNombre.Text & " " & txtApellido1.Text & " " & txtApellido2.Text).ToString.Trim
                .Items(.SelectedIndices(0)).SubItems(4).Text = txtParentesco.Text
                .Items(.SelectedIndices(0)).SubItems(5).Text = chklque
                .Items(.SelectedIndices(0)).SubItems(6).Text = txtNombre.Text
                .Items(.SelectedIndices(0)).SubItems(7).Text = txtApellido1.Text
                .Items(.SelectedIndices(0)).SubItems(8).Text = txtApellido2.Text
                .Items(.SelectedIndices(0)).SubItems(9).Text = txtTelefono.Text
                .Items(.SelectedIndices(0)).SubItems(10).Text = txtTelefono2.Text
                .Items(.SelectedIndices(0)).SubItems(11).Text = txtEmail.Text
            End With
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Phones and email are not cleared, so they carry over to the next guest added.
    ''' </summary>
    Private Sub limpiar()
        lbId.Text = ""
        txtCif.Text = ""
        txtNombre.Text = ""
        txtApellido1.Text = ""
        txtApellido2.Text = ""
        txtParentesco.Text = ""
    End Sub

    ''' <summary>
    ''' Disposing on close makes My.Forms create a fresh instance the next time this form is used.
    ''' </summary>
    Private Sub frmEditarHuesped_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub chTitular_CheckedChanged(sender As Object, e As EventArgs) Handles chTitular.CheckedChanged

    End Sub

    ''' <summary>
    ''' Clearing the CIF also clears the id, so an old client id is not saved with a new guest.
    ''' </summary>
    Private Sub txtCif_TextChanged(sender As Object, e As EventArgs) Handles txtCif.TextChanged
        If txtCif.Text = "" Then lbId.Text = ""
    End Sub

    Private Sub frmEditarHuesped_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub
End Class
