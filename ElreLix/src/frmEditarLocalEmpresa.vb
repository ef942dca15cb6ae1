' Edits one business premises (address, contact, cadastral data and an assigned provider) and
' writes it as a row of the lvLocal list on frmEditarEmpresa. gravar reads every field, builds a
' one-line address with formatoDireccionLarga, then appends or overwrites a row depending on
' lbAccion, which the caller must set to "nueva" or "modificar". Typing a postal code fills
' municipality and province, and the CIF field resolves a provider from gast_proveedores, offering
' to create it through frmEditarProveedor. The form disposes itself after saving or when closed.
Imports MySql.Data.MySqlClient

Public Class frmEditarLocalEmpresa
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub

    ''' <summary>
    ''' Column layout is shared by both branches: column 0 holds empty text and columns 1 to 24 hold
    ''' the fields in the order added below, so any new field must be added at the same position in
    ''' both branches.
    ''' </summary>
    Public Sub gravar()

        Dim nombreComercial As String = txtNombreComercial.Text
        Dim direccionLarga As String
        Dim via As String = txtVia.Text
        Dim direccion As String = txtDireccion.Text
        Dim numero As String = txtNumero.Text
        Dim esc As String = txtEsc.Text
        Dim piso As String = txtPiso.Text
        Dim puerta As String = txtPuerta.Text
        Dim cp As String = txtCp.Text
        Dim municipio As String = txtMunicipio.Text
        Dim provincia As String = txtProvincia.Text
        Dim pais As String = txtpais.Text
        Dim telefono As String = txtTelefono.Text
        Dim telefono2 As String = txtTelefono2.Text
        Dim fax As String = txtFax.Text
        Dim email As String = txtEmail.Text
        Dim referenciaCatastral As String = txtReferenciaCatastral.Text
        Dim superficie As String = txtSuperficie.Text
        Dim destino As String = txtDestino.Text
        Dim coordenadas As String = txtCoordenadas.Text
        Dim codEstablecimiento As String = txtCodigoEstablecimiento.Text

        'Formateamos la direccion larga, nombre via + direccion + numero + esc + planta + cp + municipio + (provincia)
        direccionLarga = formatoDireccionLarga(via, direccion, numero, esc, piso, puerta, cp, municipio, provincia)

        ' The provider id stays 0 when the label is empty; cargarProveedor also writes "0" there
        ' when the CIF is cleared, so CInt normally receives a number.
        Dim idProveedor As Integer = 0
        If lbIdProveedor.Text <> "" Then
            idProveedor = CInt(lbIdProveedor.Text)
        End If
        Dim cif As String = txtCif.Text
        Dim nombre As String = txtNombre.Text
        ' Any other value of lbAccion writes nothing, but the form is still disposed below.
        Select Case lbAccion.Text
            Case "nueva" 'Permitira añadir un nuevo local
                With frmEditarEmpresa
                    ' The new row's index is the count before Add, e.g. with 3 existing rows the
                    ' new one is index 3.
                    Dim nuevoLocal As Integer = .lvLocal.Items.Count
                    .lvLocal.Items.Add("")
                    .lvLocal.Items(nuevoLocal).SubItems.Add(nombreComercial)
                    .lvLocal.Items(nuevoLocal).SubItems.Add(direccionLarga)
                    .lvLocal.Items(nuevoLocal).SubItems.Add(via)
                    .lvLocal.Items(nuevoLocal).SubItems.Add(direccion)
                    .lvLocal.Items(nuevoLocal).SubItems.Add(numero)
                    .lvLocal.Items(nuevoLocal).SubItems.Add(esc)
                    .lvLocal.Items(nuevoLocal).SubItems.Add(piso)
                    .lvLocal.Items(nuevoLocal).SubItems.Add(puerta)
                    .lvLocal.Items(nuevoLocal).SubItems.Add(cp)
                    .lvLocal.Items(nuevoLocal).SubItems.Add(municipio)
                    .lvLocal.Items(nuevoLocal).SubItems.Add(provincia)
                    .lvLocal.Items(nuevoLocal).SubItems.Add(pais)
                    .lvLocal.Items(nuevoLocal).SubItems.Add(telefono)
                    .lvLocal.Items(nuevoLocal).SubItems.Add(telefono2)
                    .lvLocal.Items(nuevoLocal).SubItems.Add(fax)
                    .lvLocal.Items(nuevoLocal).SubItems.Add(email)
                    .lvLocal.Items(nuevoLocal).SubItems.Add(referenciaCatastral)
                    .lvLocal.Items(nuevoLocal).SubItems.Add(superficie)
                    .lvLocal.Items(nuevoLocal).SubItems.Add(destino)
                    ' The Integer id is converted implicitly to the string the sub-item stores.
                    .lvLocal.Items(nuevoLocal).SubItems.Add(idProveedor)
                    .lvLocal.Items(nuevoLocal).SubItems.Add(cif)
                    .lvLocal.Items(nuevoLocal).SubItems.Add(nombre)
                    .lvLocal.Items(nuevoLocal).SubItems.Add(coordenadas)
                    .lvLocal.Items(nuevoLocal).SubItems.Add(codEstablecimiento)
                End With
            Case "modificar" ' Permitira modificar un local existente
                With frmEditarEmpresa
                    ' A row must be selected in lvLocal; the first selected index is the one
                    ' overwritten.
                    Dim elementoModificado As Integer = .lvLocal.SelectedIndices(0)
                    .lvLocal.Items(elementoModificado).SubItems(1).Text = nombreComercial
                    .lvLocal.Items(elementoModificado).SubItems(2).Text = direccionLarga
                    .lvLocal.Items(elementoModificado).SubItems(3).Text = via
                    .lvLocal.Items(elementoModificado).SubItems(4).Text = direccion
                    .lvLocal.Items(elementoModificado).SubItems(5).Text = numero
                    .lvLocal.Items(elementoModificado).SubItems(6).Text = esc
                    .lvLocal.Items(elementoModificado).SubItems(7).Text = piso
                    .lvLocal.Items(elementoModificado).SubItems(8).Text = puerta
                    .lvLocal.Items(elementoModificado).SubItems(9).Text = cp
                    .lvLocal.Items(elementoModificado).SubItems(10).Text = municipio
                    .lvLocal.Items(elementoModificado).SubItems(11).Text = provincia
                    .lvLocal.Items(elementoModificado).SubItems(12).Text = pais
                    .lvLocal.Items(elementoModificado).SubItems(13).Text = telefono
                    .lvLocal.Items(elementoModificado).SubItems(14).Text = telefono2
                    .lvLocal.Items(elementoModificado).SubItems(15).Text = fax
                    .lvLocal.Items(elementoModificado).SubItems(16).Text = email
                    .lvLocal.Items(elementoModificado).SubItems(17).Text = referenciaCatastral
                    .lvLocal.Items(elementoModificado).SubItems(18).Text = superficie
                    .lvLocal.Items(elementoModificado).SubItems(19).Text = destino
                    .lvLocal.Items(elementoModificado).SubItems(20).Text = idProveedor
                    .lvLocal.Items(elementoModificado).SubItems(21).Text = cif
                    .lvLocal.Items(elementoModificado).SubItems(22).Text = nombre
                    .lvLocal.Items(elementoModificado).SubItems(23).Text = coordenadas
                    .lvLocal.Items(elementoModificado).SubItems(24).Text = codEstablecimiento
                End With
        End Select


        ' Disposing closes the form, so each save ends the edit session.
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Appends only the non-empty parts, each with its own separator, e.g. via "Calle", direccion
    ''' "Mayor", numero "5", cp "28001", municipio "Madrid", provincia "Madrid" gives "Calle Mayor,
    ''' 5 - 28001 Madrid (Madrid) " with a trailing space. The country is not included. With every
    ''' part empty the unassigned string is returned as Nothing.
    ''' </summary>
    Private Function formatoDireccionLarga(via As String, direccion As String, numero As String, esc As String, piso As String, puerta As String, cp As String, municipio As String, provincia As String) As String
        Dim direccionLarga As String

        If via <> "" Then direccionLarga = direccionLarga & via & " "
        If direccion <> "" Then direccionLarga = direccionLarga & direccion
        If numero <> "" Then direccionLarga = direccionLarga & ", " & numero & " "
        If esc <> "" Then direccionLarga = direccionLarga & esc & " "
        If piso <> "" Then direccionLarga = direccionLarga & piso & " "
        If puerta <> "" Then direccionLarga = direccionLarga & puerta & " "
        If cp <> "" Then direccionLarga = direccionLarga & "- " & cp & " "
        If municipio <> "" Then direccionLarga = direccionLarga & municipio & " "
        If provincia <> "" Then direccionLarga = direccionLarga & "(" & provincia & ") "
        Return direccionLarga

    End Function

    ''' <summary>
    ''' The query runs twice: once for the combo's data and once only to take the caption of the
    ''' second column as the display member.
    ''' </summary>
    Public Sub cargarVias()
        txtVia.DataSource = consultar("Select * FROM vias", bdComunServer)
        txtVia.DisplayMember = consultar("Select * FROM vias", bdComunServer).Columns.Item(1).Caption.ToString()
    End Sub
    Public Sub cargarPaises()
        txtpais.DataSource = consultar("SELECT * FROM codigopaises", bdComunServer)
        txtpais.DisplayMember = consultar("SELECT * FROM codigopaises", bdComunServer).Columns.Item(1).Caption.ToString()
    End Sub
    ''' <summary>
    ''' Fires on every change, including each keystroke and the assignment made when copying company
    ''' data, so the lookups run for partial codes too.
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

    ''' <summary>
    ''' Copies the company's name, address, contact and coordinates, leaving cadastral reference,
    ''' surface, use, establishment code and provider untouched. Because setting txtCp triggers the
    ''' postal-code lookup, the company's municipality and province assigned right after it are the
    ''' values that remain.
    ''' </summary>
    Private Sub btnCopiarDatosEmpresa_Click(sender As Object, e As EventArgs) Handles btnCopiarDatosEmpresa.Click
        Dim datosCopiar As frmEditarEmpresa
        datosCopiar = frmEditarEmpresa
        With datosCopiar
            txtNombreComercial.Text = datosCopiar.txtNombreComercial.Text
            txtVia.Text = datosCopiar.txtVia.Text
            txtDireccion.Text = datosCopiar.txtDireccion.Text
            txtNumero.Text = datosCopiar.txtNumero.Text
            txtEsc.Text = datosCopiar.txtEsc.Text
            txtPiso.Text = datosCopiar.txtPiso.Text
            txtPuerta.Text = datosCopiar.txtPuerta.Text
            txtCp.Text = datosCopiar.txtCp.Text
            txtMunicipio.Text = datosCopiar.txtMunicipio.Text
            txtProvincia.Text = datosCopiar.txtProvincia.Text
            txtpais.Text = datosCopiar.txtPais.Text
            txtTelefono.Text = datosCopiar.txtTelefono.Text
            txtTelefono2.Text = datosCopiar.txtTelefono2.Text
            txtFax.Text = datosCopiar.txtFax.Text
            txtEmail.Text = datosCopiar.txtEmail.Text
            txtCoordenadas.Text = datosCopiar.txtCoordenadas.Text

        End With
    End Sub

    ''' <summary>
    ''' Disposing here as well means no closed instance of this form is reused with stale field
    ''' values.
    ''' </summary>
    Private Sub frmEditarLocalEmpresa_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub btnCambiarEmpresa_Click(sender As Object, e As EventArgs) Handles btnCambiarEmpresa.Click
        buscarListaProveedores()
    End Sub
    ''' <summary>
    ''' destino tells the provider list which form it is serving; once the modal list closes, the
    ''' provider is reloaded from whatever txtCif then holds.
    ''' </summary>
    Private Sub buscarListaProveedores()
        With frmListadoProveedores
            .destino.Text = "editarLocalEmpresa"
            .ShowDialog()
            cargarProveedor()
        End With
    End Sub

    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        cargarProveedor()
    End Sub
    ''' <summary>
    ''' An empty CIF clears the provider. Otherwise the CIF is normalised with letraCif, looked up
    ''' with quotes escaped, and the first matching row supplies id, canonical CIF and the name
    ''' built from nombre, apellido1 and apellido2 joined by spaces.
    ''' </summary>
    Private Sub cargarProveedor()
        If txtCif.Text = "" Then
            lbIdProveedor.Text = 0
            txtNombre.Text = ""
        Else
            txtCif.Text = modFunciones_comunes.letraCif(txtCif.Text)
            Dim dtProveedor As DataTable = consultar("SELECT * FROM gast_proveedores WHERE cif='" & MySqlHelper.EscapeString(txtCif.Text) & "'", bdEmpresaServer)
            If dtProveedor.Rows.Count <> 0 Then
                lbIdProveedor.Text = dtProveedor.Rows(0).Item("id")
                txtCif.Text = dtProveedor.Rows(0).Item("cif")
                txtNombre.Text = dtProveedor.Rows(0).Item("nombre") & " " & dtProveedor.Rows(0).Item("apellido1") & " " & dtProveedor.Rows(0).Item("apellido2")
            Else
                ' After the creation dialog closes the method calls itself, so the lookup repeats
                ' and the question is asked again until the provider exists or the user answers
                ' No.
                If MsgBox("Proveedor no encontrado, ¿Desea crearlo?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                    With frmEditarProveedor
                        .cargarVias()
                        .cargarPaises()
                        ' The new provider form starts with country ESPAÑA and the CIF typed here,
                        ' after loading its own combo sources.
                        .txtPais.Text = "ESPAÑA"
                        .txtCif.Text = txtCif.Text
                        .ShowDialog()
                        cargarProveedor()
                    End With

                End If
            End If
        End If
    End Sub

    Private Sub btnLocalizacion_Click(sender As Object, e As EventArgs) Handles btnLocalizacion.Click
        Dim direccionAbrir As String = ""

        ' Coordinates take precedence over the address when both are present.
        If txtCoordenadas.Text <> "" Then
            direccionAbrir = txtCoordenadas.Text
        Else
            ' Builds a space-separated address, unlike formatoDireccionLarga there is no comma
            ' before the number and no trailing space after the province, e.g. "Calle Mayor 5 -
            ' 28001 Madrid (Madrid)".
            If txtVia.Text <> "" Then direccionAbrir = direccionAbrir & txtVia.Text & " "
            If txtDireccion.Text <> "" Then direccionAbrir = direccionAbrir & txtDireccion.Text & " "
            If txtNumero.Text <> "" Then direccionAbrir = direccionAbrir & txtNumero.Text & " "
            If txtEsc.Text <> "" Then direccionAbrir = direccionAbrir & txtEsc.Text & " "
            If txtPiso.Text <> "" Then direccionAbrir = direccionAbrir & txtPiso.Text & " "
            If txtPuerta.Text <> "" Then direccionAbrir = direccionAbrir & txtPuerta.Text & " "
            If txtCp.Text <> "" Then direccionAbrir = direccionAbrir & "- " & txtCp.Text & " "
            If txtMunicipio.Text <> "" Then direccionAbrir = direccionAbrir & txtMunicipio.Text & " "
            If txtProvincia.Text <> "" Then direccionAbrir = direccionAbrir & "(" & txtProvincia.Text & ")"

        End If
        AbrirDireccionEnGoogleMaps(direccionAbrir)
    End Sub
End Class
