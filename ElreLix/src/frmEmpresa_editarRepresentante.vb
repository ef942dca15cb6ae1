' Dialog that edits one company representative, writing its fields into a row of
' frmEditarEmpresa.lvRepresentantes and keeping any signature change pending for that row until
' the company is saved. The caller sets lbAccion ("nueva" or "modificar"), lbIdEmpresa and lbid
' before showing it. On Shown the picture box shows either the signature already pending for the
' selected row or the one loaded from the database by the row's saved CIF. Browsing or removing an
' image only sets _firmaCambiada; gravar copies the fields into the list row and then calls
' AnotarFirma, which stores the image in the row's FirmaPendiente. Leaving the CIF box normalises
' it and may fill the form from the common directory.
Imports System.IO

Public Class frmEmpresa_editarRepresentante
    ''' <summary>
    ''' Cleared on Shown and set only by a successful browse or a confirmed removal; gravar checks
    ''' it before requiring a NIF, and AnotarFirma checks it before overwriting the pending image.
    ''' </summary>
    Private _firmaCambiada As Boolean = False ' ¿se ha tocado la firma en esta sesión?

    ''' <summary>
    ''' TryParse leaves 0 when the label is empty or not numeric, so 0 means there is no saved
    ''' company and Shown skips the database load.
    ''' </summary>
    Private ReadOnly Property IdEmpresa() As Integer
        Get
            Dim id As Integer
            Integer.TryParse(lbIdEmpresa.Text, id)
            Return id
        End Get
    End Property

    ' Devuelve la fila del representante que se esta editando, o Nothing
    ' si este es uno recien anadido (modo "nueva").
    Private Function FilaRepresentante() As ListViewItem
        ' In "nueva" mode the row does not exist yet, so Shown exits with an empty picture box.
        If lbAccion.Text <> "modificar" Then Return Nothing
        With frmEditarEmpresa.lvRepresentantes
            ' With no selection there is no row to read; otherwise the first selected row is used.
            If .SelectedIndices.Count = 0 Then Return Nothing
            Return .Items(.SelectedIndices(0))
        End With
    End Function

    Private Sub frmEmpresa_editarRepresentante_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Clearing the flag on every show means only changes made after this point are written
        ' back by AnotarFirma.
        _firmaCambiada = False
        pbLogo.SizeMode = PictureBoxSizeMode.Zoom

        ' Si ya hay una firma pendiente (subida o borrada antes de guardar),
        ' se muestra esa. Si no, se carga la que reside en la BBDD, usando el
        ' CIF guardado del representante, no el que esta en la caja de texto.
        Dim fila As ListViewItem = FilaRepresentante()
        If fila Is Nothing Then Exit Sub

        Dim estado As modEmpresas.FirmaPendiente = modEmpresas.FirmaDe(fila)
        ' Cambiada is set by an earlier accept; Imagen is Nothing when that accept removed the
        ' signature. A new Bitmap is shown so the picture box does not hold the image object kept
        ' in the pending state.
        If estado.Cambiada Then
            pbLogo.Image = If(estado.Imagen Is Nothing, Nothing, New Bitmap(estado.Imagen))
        ElseIf IdEmpresa <> 0 Then
            Cursor = Cursors.WaitCursor
            pbLogo.Image = modEmpresas.CargarFirmaRepresentante(IdEmpresa, estado.CifGuardado)
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub btnBuscarLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscarLogo.Click
        Using dialogo As New OpenFileDialog
            dialogo.Title = "Seleccionar la imagen de la firma"
            dialogo.Filter = "Imágenes (*.png;*.jpg;*.jpeg;*.bmp;*.gif)|*.png;*.jpg;*.jpeg;*.bmp;*.gif"

            If dialogo.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

            Try
                ' The file is read into memory and the loaded image is copied into a new Bitmap.
                ' Image.FromStream needs its stream to stay open while the image is used, so the
                ' copy lets both the stream and the original be disposed without leaving the file
                ' open.
                Dim bytes() As Byte = System.IO.File.ReadAllBytes(dialogo.FileName)
                Using ms As New MemoryStream(bytes)
                    pbLogo.SizeMode = PictureBoxSizeMode.Zoom
                    Using original As Image = Image.FromStream(ms)
                        pbLogo.Image = New Bitmap(original)
                    End Using
                End Using
                ' Reached only after a successful load; on failure the message is shown and both
                ' the previous image and the flag are kept.
                _firmaCambiada = True
            Catch ex As Exception
                MsgBox("No se ha podido abrir la imagen:" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Firma")
            End Try
        End Using
    End Sub

    Private Sub btnEliminarLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminarLogo.Click
        ' With no image there is nothing to remove and the flag is left as it was. A removal
        ' leaves Image as Nothing with the flag set, which AnotarFirma records as a pending
        ' deletion.
        If pbLogo.Image IsNot Nothing Then
            If MsgBox("¿Quitar la firma del representante?", vbQuestion + vbYesNo, "Firma") = vbNo Then Exit Sub
            pbLogo.Image = Nothing
            _firmaCambiada = True
        End If
    End Sub

    ' Anota la firma del representante en su memoria, para que se
    ' escriba en la BBDD al guardar la empresa.
    Private Sub AnotarFirma(ByVal item As ListViewItem, ByVal cif As String)
        ' CifActual is set on every accept, even when the image was not touched; the image and
        ' Cambiada are written only when this session changed the signature.
        Dim estado As modEmpresas.FirmaPendiente = modEmpresas.FirmaDe(item)
        estado.CifActual = cif
        If _firmaCambiada Then
            ' Stores its own copy of the bitmap, not the picture box's image object.
            estado.Imagen = If(pbLogo.Image Is Nothing, Nothing, New Bitmap(pbLogo.Image))
            estado.Cambiada = True
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Try
            ' Any exception from gravar, for example no selected row in "modificar" mode, is shown
            ' here and the form stays open.
            gravar()
        Catch ex As Exception
            MsgBox("No se ha podido aceptar el representante:" & vbNewLine & vbNewLine & ex.Message, _
                   MsgBoxStyle.Exclamation, "Representante")
        End Try
    End Sub

    Sub gravar()
        ' Saving a new signature needs a NIF for which NombreFirmaRepresentante gives a non-empty
        ' name; this check runs before any row is touched. Removing a signature (no image) passes
        ' without a NIF.
        If _firmaCambiada AndAlso pbLogo.Image IsNot Nothing AndAlso _
           modEmpresas.NombreFirmaRepresentante(txtCif.Text) = "" Then
            MsgBox("Indique el NIF del representante para poder guardar la firma.", MsgBoxStyle.Exclamation, "Firma")
            Exit Sub
        End If

        Dim CIF As String = txtCif.Text
        Dim Nombre As String = txtNombre.Text
        Dim Apellido1 As String = txtApellido1.Text
        Dim Apellido2 As String = txtApellido2.Text
        Dim Via As String = txtVia.Text
        Dim Direccion As String = txtDireccion.Text
        Dim Numero As String = txtNumero.Text
        Dim Esc As String = txtEsc.Text
        Dim Piso As String = txtPiso.Text
        Dim Puerta As String = txtPuerta.Text
        Dim Cp As String = txtCp.Text
        Dim Municipio As String = txtMunicipio.Text
        Dim Provincia As String = txtProvincia.Text
        Dim Pais As String = txtpais.Text
        Dim Telefono As String = txtTelefono.Text
        Dim Telefono2 As String = txtTelefono2.Text
        Dim Fax As String = txtFax.Text
        Dim Email As String = txtEmail.Text
        ' The ticked roles are joined with "/" in a fixed order, e.g. Administrador and
        ' Representante ticked gives "Administrador/Representante"; none ticked gives "".
        Dim Cargo As String = ""
        If chAdministrador.Checked Then Cargo = "Administrador"
        If chSocio.Checked Then
            If Cargo <> "" Then Cargo &= "/"
            Cargo &= "Socio"
        End If
        If chRepresentante.Checked Then
            If Cargo <> "" Then Cargo &= "/"
            Cargo &= "Representante"
        End If
        ' Participacion stays Nothing when the box is empty; otherwise it is reformatted with
        ' FormatNumber, as the box's LostFocus handler also does.
        Dim Participacion As String
        If txtParticipacion.Text <> "" Then
            Participacion = FormatNumber(txtParticipacion.Text)
        End If
        Dim sexo As String = txtSexo.Text
        Dim tipo As String = txtTipoDocumento.Text
        Dim fechaNacimiento As String = txtFechaNacimiento.Text

        Select Case lbAccion.Text
            Case "nueva"
                'si es nuevo representante se añade
                With frmEditarEmpresa
                    ' c is read before Add, so it is the index of the item about to be appended.
                    ' Its main text is left empty and the subitems take indexes 1 to 23 in this
                    ' order, which the "modificar" branch relies on.
                    Dim c = .lvRepresentantes.Items.Count
                    .lvRepresentantes.Items.Add("")
                    .lvRepresentantes.Items(c).SubItems.Add(Nombre)
                    .lvRepresentantes.Items(c).SubItems.Add(Apellido1)
                    .lvRepresentantes.Items(c).SubItems.Add(Apellido2)
                    .lvRepresentantes.Items(c).SubItems.Add(CIF)
                    .lvRepresentantes.Items(c).SubItems.Add(Via)
                    .lvRepresentantes.Items(c).SubItems.Add(Direccion)
                    .lvRepresentantes.Items(c).SubItems.Add(Numero)
                    .lvRepresentantes.Items(c).SubItems.Add(Esc)
                    .lvRepresentantes.Items(c).SubItems.Add(Piso)
                    .lvRepresentantes.Items(c).SubItems.Add(Puerta)
                    .lvRepresentantes.Items(c).SubItems.Add(Cp)
                    .lvRepresentantes.Items(c).SubItems.Add(Municipio)
                    .lvRepresentantes.Items(c).SubItems.Add(Provincia)
                    .lvRepresentantes.Items(c).SubItems.Add(Pais)
                    .lvRepresentantes.Items(c).SubItems.Add(Telefono)
                    .lvRepresentantes.Items(c).SubItems.Add(Telefono2)
                    .lvRepresentantes.Items(c).SubItems.Add(Fax)
                    .lvRepresentantes.Items(c).SubItems.Add(Email)
                    .lvRepresentantes.Items(c).SubItems.Add(Cargo)
                    .lvRepresentantes.Items(c).SubItems.Add(Participacion)
                    .lvRepresentantes.Items(c).SubItems.Add(sexo)
                    .lvRepresentantes.Items(c).SubItems.Add(tipo)
                    .lvRepresentantes.Items(c).SubItems.Add(fechaNacimiento)

                    AnotarFirma(.lvRepresentantes.Items(c), CIF)
                End With
            Case "modificar"
                'si se trata de modificar un representante 
                With frmEditarEmpresa
                    ' Each field goes to the same subitem index that the "nueva" branch appends it
                    ' at (1 Nombre through 23 fechaNacimiento). SelectedIndices(0) needs a
                    ' selected row.
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(1).Text = Nombre
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(2).Text = Apellido1
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(3).Text = Apellido2
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(4).Text = CIF
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(5).Text = Via
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(6).Text = Direccion
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(7).Text = Numero
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(8).Text = Esc
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(9).Text = Piso
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(10).Text = Puerta
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(11).Text = Cp
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(12).Text = Municipio
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(13).Text = Provincia
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(14).Text = Pais
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(15).Text = Telefono
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(16).Text = Telefono2
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(17).Text = Fax
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(18).Text = Email
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(19).Text = Cargo
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(20).Text = Participacion
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(21).Text = sexo
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(22).Text = tipo
                    .lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)).SubItems(23).Text = fechaNacimiento

                    AnotarFirma(.lvRepresentantes.Items(.lvRepresentantes.SelectedIndices(0)), CIF)
                End With
        End Select
        ' The form is disposed only after the row is written; the early Exit Sub leaves it open
        ' for correction.
        Me.Dispose()
    End Sub

    Sub cargarVias() 'cargar las lista de las vias publicas  
        ' The same query runs twice: once for the data source and once to take the caption of the
        ' second column as the display member.
        Me.txtVia.DataSource = consultar("Select * FROM vias", bdComunServer)
        Me.txtVia.DisplayMember = consultar("Select * FROM vias", bdComunServer).Columns(1).Caption.ToString
    End Sub

    Sub cargarPaises() 'cargar la lista de los paises
        ' Same pattern as cargarVias: the second column of codigopaises is displayed.
        Me.txtpais.DataSource = consultar("SELECT * FROM codigopaises", bdComunServer)
        Me.txtpais.DisplayMember = consultar("SELECT * FROM codigopaises", bdComunServer).Columns(1).Caption.ToString
    End Sub

    Private Sub txtCp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCp.TextChanged
        ' Runs on every change, so municipality and province follow the postal code as it is typed
        ' and are cleared when it is emptied.
        If txtCp.Text <> "" Then
            txtMunicipio.Text = modFunciones_comunes.Municipio(txtCp.Text)
            txtProvincia.Text = modFunciones_comunes.Provincia(txtCp.Text)
        Else
            txtMunicipio.Text = ""
            txtProvincia.Text = ""
        End If
    End Sub

    Private Sub txtCif_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCif.LostFocus
        ' After the CIF is normalised, a lookup runs only when lbid is empty and no name has been
        ' typed, so data already in the form is not overwritten.
        txtCif.Text = modFunciones_comunes.letraCif(txtCif.Text)
        If lbid.Text = "" Then
            If txtNombre.Text = "" Then buscarDato()
        End If
    End Sub

    ' Escapa un texto para incluirlo entre comillas simples en una consulta.
    Private Function TextoSql(ByVal valor As String) As String
        ' Backslashes are doubled and single quotes doubled, e.g. O'Neil becomes O''Neil and a\b
        ' becomes a\\b.
        Return Replace(Replace(valor, "\", "\\"), "'", "''")
    End Function

    Sub buscarDato() 'buscar datos y comprobar datos duplicados
        ' The duplicate check only applies when a company id is known and only within that
        ' company; on a match the CIF is cleared, focus returns to it and the directory lookup is
        ' skipped.
        If lbIdEmpresa.Text <> "" Then  'amplio el CIF duplicado y comprobar esto porque en otras empresas puede haber representantes con el mismo CIF, pero dentro de la misma empresa no.
            Dim tabla As DataTable = consultar("SELECT * FROM empresa_representantes WHERE idempresa=" & lbIdEmpresa.Text _
                                                & " AND cif='" & TextoSql(txtCif.Text) & "'", bdComunServer)
            If tabla.Rows.Count <> 0 Then
                MsgBox("Ya existe un representante con este mismo CIF", MsgBoxStyle.Exclamation, "CIF duplicado")
                txtCif.Text = ""
                txtCif.Focus()
                Exit Sub
            End If
        End If

        ' Only the first matching row of the common directory is used; most text fields are
        ' upper-cased.
        Dim dts As DataTable = consultar("SELECT * FROM datos WHERE cif='" & TextoSql(txtCif.Text) & "'", bdComunServer)
        If dts.Rows.Count > 0 Then 'se busca en el directorio comun
            txtCif.Text = dts.Rows(0).Item("cif")
            txtNombre.Text = dts.Rows(0).Item("nombre").ToString.ToUpper
            txtApellido1.Text = dts.Rows(0).Item("apellido1").ToString.ToUpper
            txtApellido2.Text = dts.Rows(0).Item("apellido2").ToString.ToUpper
            txtVia.Text = dts.Rows(0).Item("via").ToString.ToUpper
            txtDireccion.Text = dts.Rows(0).Item("direccion").ToString.ToUpper
            txtNumero.Text = dts.Rows(0).Item("numero").ToString.ToUpper
            txtEsc.Text = dts.Rows(0).Item("escalera").ToString.ToUpper
            txtPiso.Text = dts.Rows(0).Item("piso").ToString.ToUpper
            txtPuerta.Text = dts.Rows(0).Item("puerta").ToString.ToUpper
            ' Setting txtCp fires txtCp_TextChanged, which fills municipality and province from
            ' the postal code; the next two lines then overwrite them with the directory's
            ' poblacion and provincia.
            txtCp.Text = dts.Rows(0).Item("codigopostal").ToString
            txtMunicipio.Text = dts.Rows(0).Item("poblacion").ToString.ToUpper
            txtProvincia.Text = dts.Rows(0).Item("provincia").ToString.ToUpper
            txtpais.Text = dts.Rows(0).Item("pais").ToString.ToUpper
            txtCif.Text = dts.Rows(0).Item("cif")
            txtTelefono.Text = dts.Rows(0).Item("telefono")
            txtTelefono2.Text = dts.Rows(0).Item("telefono2").ToString
            txtFax.Text = dts.Rows(0).Item("fax").ToString
            txtEmail.Text = dts.Rows(0).Item("email").ToString
        End If
    End Sub

    Private Sub frmEmpresa_editarRepresentante_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing the form in any way disposes it, as gravar does after a successful accept.
        Me.Dispose()
    End Sub

    Private Sub txtParticipacion_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtParticipacion.KeyPress
        ' A typed "." is swallowed and a comma is sent instead; the comma arrives as its own key
        ' press and passes the filter below.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' Any character other than digits, ".", ",", "-" or backspace is replaced by Chr(0) so it
        ' is not inserted.
        If InStr("0123456789.,-" & ControlChars.Back, e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub

    Private Sub txtParticipacion_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParticipacion.LostFocus
        If txtParticipacion.Text <> "" Then
            txtParticipacion.Text = FormatNumber(txtParticipacion.Text)
        End If
    End Sub

    Private Sub txtFechaNacimiento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFechaNacimiento.LostFocus
        ' The date text is reformatted on every focus loss, with the current year passed to
        ' formatoCortoFecha.
        txtFechaNacimiento.Text = formatoCortoFecha(txtFechaNacimiento.Text, DateTime.Now.Year)
    End Sub

    Private Sub txtCif_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCif.TextChanged

    End Sub

End Class
