''' <summary>
''' Collects a representative's tax id, name, address and contact data and writes it into
''' frmEditarCliente's lvRepresentantes list, appending a row when lbAccion reads "nueva" or
''' overwriting the selected row when it reads "modificar". Typing a postal code fills municipality
''' and province through Municipio and Provincia. Leaving the CIF box normalizes it with letraCif
''' and, only while lbid is empty, rejects a CIF the client already has or pre-fills the fields from
''' the shared datos table. The search button runs the same lookup after the frmListadoDatos dialog
''' closes. gravar disposes the form once it has written.
''' </summary>
Public Class frmEditarClienteRepresentante

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub

    ''' <summary>
    ''' Subitem 0 is the empty item text, so nombre lands at index 1, cif at 2 and so on up to email
    ''' at 16. The "modificar" branch writes to the same indices, so both branches must change
    ''' together. Any other lbAccion text writes nothing, but the form is still disposed.
    ''' </summary>
    Public Sub gravar()
        Dim cif As String = txtCif.Text
        Dim nombre As String = txtNombre.Text
        Dim via As String = txtVia.Text
        Dim direccion As String = txtDireccion.Text
        Dim numero As String = txtNumero.Text
        Dim escalera As String = txtEsc.Text
        Dim piso As String = txtPiso.Text
        Dim puerta As String = txtPuerta.Text
        Dim cp As String = txtCp.Text
        Dim municipio As String = txtMunicipio.Text
        Dim provincia As String = txtProvincia.Text
        Dim pais As String = txtpais.Text
        Dim telefono1 As String = txtTelefono.Text
        Dim telefono2 As String = txtTelefono2.Text
        Dim fax As String = txtFax.Text
        Dim email As String = txtEmail.Text
        Dim accion As String = lbAccion.Text

        Select Case accion
            Case "nueva"
                With frmEditarCliente
                    ' Add appends at the end, so the current count is the new row's index: with 3
                    ' rows present, the new item is Items(3).
                    Dim nROWS As Integer = .lvRepresentantes.Items.Count
                    .lvRepresentantes.Items.Add("")
                    .lvRepresentantes.Items(nROWS).SubItems.Add(nombre)
                    .lvRepresentantes.Items(nROWS).SubItems.Add(cif)
                    .lvRepresentantes.Items(nROWS).SubItems.Add(via)
                    .lvRepresentantes.Items(nROWS).SubItems.Add(direccion)
                    .lvRepresentantes.Items(nROWS).SubItems.Add(numero)
                    .lvRepresentantes.Items(nROWS).SubItems.Add(escalera)
                    .lvRepresentantes.Items(nROWS).SubItems.Add(piso)
                    .lvRepresentantes.Items(nROWS).SubItems.Add(puerta)
                    .lvRepresentantes.Items(nROWS).SubItems.Add(cp)
                    .lvRepresentantes.Items(nROWS).SubItems.Add(municipio)
                    .lvRepresentantes.Items(nROWS).SubItems.Add(provincia)
                    .lvRepresentantes.Items(nROWS).SubItems.Add(pais)
                    .lvRepresentantes.Items(nROWS).SubItems.Add(telefono1)
                    .lvRepresentantes.Items(nROWS).SubItems.Add(telefono2)
                    .lvRepresentantes.Items(nROWS).SubItems.Add(fax)
                    .lvRepresentantes.Items(nROWS).SubItems.Add(email)
                End With
            Case "modificar"
                With frmEditarCliente
                    ' Needs at least one selected row holding 17 subitems, or indexing throws.
                    ' With several rows selected, only the first selected one is updated.
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(1).Text = nombre
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(2).Text = cif
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(3).Text = via
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(4).Text = direccion
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(5).Text = numero
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(6).Text = escalera
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(7).Text = piso
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(8).Text = puerta
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(9).Text = cp
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(10).Text = municipio
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(11).Text = provincia
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(12).Text = pais
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(13).Text = telefono1
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(14).Text = telefono2
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(15).Text = fax
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(16).Text = email
                End With
        End Select
        ' Runs on every path, so all field values are read into locals before the form goes away.
        Me.Dispose()
    End Sub

    Sub cargarVias()
        ' The query runs a second time only to read column 1's caption, which names the column
        ' shown in the list.
        txtVia.DataSource = consultar("Select * FROM vias", bdComunServer)
        txtVia.DisplayMember = consultar("Select * FROM vias", bdComunServer).Columns(1).Caption.ToString
    End Sub

    Sub cargarPaises()
        ' Same pattern as cargarVias: the country table is bound as the source and its second
        ' column is displayed.
        txtpais.DataSource = consultar("SELECT * FROM codigopaises", bdComunServer)
        txtpais.DisplayMember = consultar("SELECT * FROM codigopaises", bdComunServer).Columns(1).Caption.ToString
    End Sub

    ''' <summary>
    ''' Also fires when buscarDato assigns the postal code, so a lookup happens mid-fill. It is then
    ''' overwritten by the stored municipality and province.
    ''' </summary>
    Private Sub txtCp_TextChanged(sender As Object, e As EventArgs) Handles txtCp.TextChanged
        If txtCp.Text <> "" Then
            txtMunicipio.Text = Municipio(txtCp.Text)
            txtProvincia.Text = Provincia(txtCp.Text)
        Else
            txtMunicipio.Text = ""
            txtProvincia.Text = ""
        End If
    End Sub

    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        ' Normalizing the text before buscarDato means the duplicate check and the lookup both use
        ' the letraCif result.
        txtCif.Text = letraCif(txtCif.Text)
        buscarDato()
    End Sub

    Sub buscarDato()
        ' With an id present the CIF is neither checked for duplicates nor looked up.
        If lbid.Text = "" Then
            Dim dt As DataTable
            ' lbIdCliente.Text goes in unquoted as a number, while the CIF is escaped through
            ' textoSql and quoted.
            dt = consultar("SELECT * FROM ing_clientes_representante WHERE idcliente=" & lbIdCliente.Text & " AND cif='" & textoSql(txtCif.Text) & "'", bdEmpresaServer)
            'cargar datos del documento'
            If dt.Rows.Count = 0 Then
                Dim dt2 As DataTable
                Dim r As DataRow
                Try
                    dt2 = consultar("SELECT * FROM datos WHERE cif='" & textoSql(txtCif.Text) & "'", bdComunServer)
                    If dt2.Rows.Count = 0 Then Exit Sub
                    r = dt2.Rows(0)
                    ' Leaves the form untouched when no row is found. Null columns become empty text.
                    ' Any other error is shown to the user.
                    txtCif.Text = r("cif").ToString()
                    ' The full name joins nombre and both surnames with single spaces.
                    txtNombre.Text = r("nombre") & " " & r("apellido1") & " " & r("apellido2")
                    txtVia.Text = r("via").ToString()
                    txtDireccion.Text = r("direccion").ToString()
                    txtNumero.Text = r("numero").ToString()
                    txtEsc.Text = r("escalera").ToString()
                    txtPiso.Text = r("piso").ToString()
                    txtPuerta.Text = r("puerta").ToString()
                    ' Assigning this raises txtCp_TextChanged; the two lines that follow then
                    ' replace its municipality and province with the stored values.
                    txtCp.Text = r("codigopostal").ToString()
                    txtMunicipio.Text = r("poblacion").ToString()
                    txtProvincia.Text = r("provincia").ToString()
                    txtpais.Text = r("pais").ToString()
                    txtCif.Text = r("cif").ToString()
                    txtTelefono.Text = r("telefono").ToString()
                    txtTelefono2.Text = r("telefono2").ToString()
                    txtFax.Text = r("fax").ToString()
                    txtEmail.Text = r("email").ToString()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try
            Else
                ' Clearing the CIF and refocusing makes the user enter a different one before
                ' continuing.
                MsgBox("Ya existe un representante con este mismo CIF", MsgBoxStyle.Exclamation, "CIF duplicado")
                txtCif.Text = ""
                txtCif.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Doubles backslashes first, then single quotes, so O'Neil\ becomes O''Neil\\. Nothing returns
    ''' an empty string.
    ''' </summary>
    Private Function textoSql(ByVal valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function

    Private Sub btnBuscarDato_Click(sender As System.Object, e As System.EventArgs) Handles btnBuscarDato.Click
        buscarRepresentante()
    End Sub
    ''' <summary>
    ''' buscarDato runs once the modal dialog returns, using whatever txtCif holds at that point.
    ''' </summary>
    Private Sub buscarRepresentante()
        With frmListadoDatos
            .lbDestino.Text = "editarClienteRepresentante"
            .ShowDialog()
            buscarDato()
        End With
    End Sub

End Class
