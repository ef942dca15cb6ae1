' Handles the module and settings area of the company editor: which module checkboxes and tabs
' appear, previews of invoice and delivery-note templates, email header and footer images, the
' order of representatives, and several lookups and external pages. modulosConfiguracion is the
' centre. It reads the active user's permission fields from RWUSUARIOACTIVO and stacks each
' permitted checkbox 23 pixels apart. It then removes and re-adds the module tab pages according
' to which boxes are checked. Each module checkbox click runs it again, so the layout and tabs
' follow the current check state, and checking a box also sets actualizarBaseDatos. The other
' handlers fill fields when focus changes, or open child forms and browser pages using the form's
' current values.
Imports OpenQA.Selenium
Imports OpenQA.Selenium.Chrome
Imports OpenQA.Selenium.Support.UI
Imports Tesseract

Partial Public Class frmEditarEmpresa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the trade name only when it is empty, by joining the first name and both surnames.
    ''' Trim removes only the outer spaces, so "Ana" with no surnames gives "Ana", but an empty
    ''' first surname with "Ruiz" as the second gives "Ana  Ruiz" with a double space inside.
    ''' </summary>
    Private Sub txtNombreComercial_GotFocus(sender As Object, e As EventArgs) Handles txtNombreComercial.GotFocus
        If txtNombreComercial.Text = "" Then txtNombreComercial.Text = (txtNombre.Text + " " + txtApellido1.Text + " " + txtApellido2.Text).Trim
    End Sub

    ''' <summary>
    ''' Maps the chosen invoice model name to a preview image in the application folder. Any text
    ''' that is not one of the five names leaves the previous preview in place.
    ''' </summary>
    Private Sub txtFormatoFactura_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtModeloFactura.SelectedIndexChanged
        Select Case txtModeloFactura.Text()
            Case "Por defecto"
                pbModeloFactura.ImageLocation = My.Application.Info.DirectoryPath + "\modelo_factura_pordefecto.JPG"
            Case "Personalizada 1"
                pbModeloFactura.ImageLocation = My.Application.Info.DirectoryPath + "\modelo_factura_personalizada1.JPG"
            Case "Personalizada 2"
                pbModeloFactura.ImageLocation = My.Application.Info.DirectoryPath + "\modelo_factura_personalizada2.JPG"
            Case "Personalizada 3"
                pbModeloFactura.ImageLocation = My.Application.Info.DirectoryPath + "\modelo_factura_personalizada3.JPG"
            Case "Personalizada 4"
                pbModeloFactura.ImageLocation = My.Application.Info.DirectoryPath + "\modelo_factura_personalizada4.JPG"
        End Select
    End Sub

    ''' <summary>
    ''' Works like the invoice preview, but only two delivery-note models are recognised. Any other
    ''' text keeps the current image.
    ''' </summary>
    Private Sub txtModelAlbaran_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtModelAlbaran.SelectedIndexChanged
        Select Case txtModelAlbaran.Text()
            Case "Por defecto"
                pbModeloAlbaran.ImageLocation = My.Application.Info.DirectoryPath + "\modelo_albaran_pordefecto.JPG"
            Case "Personalizada 1"
                pbModeloAlbaran.ImageLocation = My.Application.Info.DirectoryPath + "\modelo_albaran_personalizada1.JPG"
        End Select
    End Sub

    ''' <summary>
    ''' Lays out the module checkboxes and rebuilds the module tabs. top starts at 23 and grows by
    ''' 23 for each box shown, so the third visible box sits at 69 no matter which modules are
    ''' skipped before it. A box without permission is not hidden here; it is just left where it
    ''' was.
    ''' </summary>
    Friend Sub modulosConfiguracion()
        Dim top As Integer = 23

        ' Any error while reading or comparing permisoProyectos is swallowed and only skips the
        ' projects box. The later permission reads are not wrapped this way.
        Try
            If CStr(RWUSUARIOACTIVO("permisoProyectos")) <> 0 Then
                With cbProyectos
                    .Visible = True
                    .Top = top
                    top += 23
                End With
            End If
        Catch ex As Exception

        End Try

        If CStr(RWUSUARIOACTIVO("permisoIngresos")) <> 0 Then
            With cbIngresos
                .Visible = True
                .Top = top

                ' Both print-model tabs are removed first, so re-adding them when Ingresos is
                ' checked leaves each tab once, and unchecking drops them. tcModelosImpresiones is
                ' made visible here but is never hidden again in this method.
                tcModelosImpresiones.TabPages.Remove(tpModeloAlbaran)
                tcModelosImpresiones.TabPages.Remove(tpModeloFactura)
                If .Checked Then
                    tcModelosImpresiones.Visible = True
                    tcModelosImpresiones.TabPages.Add(tpModeloAlbaran)
                    tcModelosImpresiones.TabPages.Add(tpModeloFactura)
                End If

                top += 23
            End With
        End If

        If RWUSUARIOACTIVO("permisoHospedaje") <> 0 Then
            With chHospedaje
                .Visible = True
                .Top = top
                top += 23
            End With
        End If

        If RWUSUARIOACTIVO("permisoExtintores") <> 0 Then
            With cbExtintores
                .Visible = True
                .Top = top
                top += 23
            End With
        End If

        If RWUSUARIOACTIVO("permisoAcademia") <> 0 Then
            With cbAcademia
                .Visible = True
                .Top = top
                top += 23
            End With
        End If

        If RWUSUARIOACTIVO("permisoVehiculosLogistica") <> 0 Then
            With chVehiculosLogistica
                .Visible = True
                .Top = top
                top += 23
            End With
        End If

        If RWUSUARIOACTIVO("permisoGastos") <> 0 Then
            With cbGastos
                .Visible = True
                .Top = top
                top += 23
            End With
        End If

        If RWUSUARIOACTIVO("permisoAlmacen") <> 0 Then
            With cbAlmacen
                .Visible = True
                .Top = top
                top += 23
            End With
        End If

        ' The RRHH box is shown for every user with no permission check, and it still takes its
        ' 23-pixel slot in the stack.
        With cbRrhh
            .Visible = True
            .Top = top
            top += 23
        End With

        If RWUSUARIOACTIVO("permisoContabilidad") <> 0 Then
            With chContabilidad
                .Visible = True
                .Top = top
                top += 23
            End With
        End If

        If RWUSUARIOACTIVO("permisoObligaciones") <> 0 Then
            With cbObligaciones
                .Visible = True
                .Top = top
                top += 23
            End With
        End If

        If RWUSUARIOACTIVO("permisoComunicaciones") <> 0 Then
            With cbComunicaciones
                .Visible = True
                .Top = top
                top += 23
            End With
        End If


        ' Each optional tab is removed before it is conditionally added, so repeated calls from
        ' chModulos_Click never duplicate tabs. Tabs are appended in the fixed order Ingresos,
        ' Hospedaje, Contabilidad, Proyectos, whatever order the user clicked them in.
        tcOpcionesIngresos.TabPages.Remove(tpIngresosTpv)
        With tcModulos
            .TabPages.Remove(tpModuloIngresos)
            .TabPages.Remove(tpModuloHospedaje)
            .TabPages.Remove(tpModuloContabilidad)
            .TabPages.Remove(tpModuloProyectos)

            If cbIngresos.Checked Then
                .TabPages.Add(tpModuloIngresos)

                ' traducirPermiso turns the raw Ingresos permission into comma-separated text.
                ' Element 1 of that list, converted to Boolean by VB, decides whether the TPV
                ' options tab is added.
                If traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 10).Split(",")(1) Then
                    tcOpcionesIngresos.TabPages.Add(tpIngresosTpv)

                    ' The printer combo is refilled and reset to "Predeterminada" every time this
                    ' branch runs. A printer picked earlier is therefore replaced on the next
                    ' module click while Ingresos stays checked.
                    cargarComboImpresoras(txtTpvImpresora)
                    txtTpvImpresora.Text = "Predeterminada"
                End If
            End If
            If chHospedaje.Checked Then
                .TabPages.Add(tpModuloHospedaje)
            End If
            If chContabilidad.Checked Then
                .TabPages.Add(tpModuloContabilidad)
            End If
            If cbProyectos.Checked Then
                .TabPages.Add(tpModuloProyectos)
            End If
        End With


    End Sub

    Private Sub lvLocal_DoubleClick(sender As Object, e As EventArgs) Handles lvLocal.DoubleClick
        modificarLocal()
    End Sub

    Private Sub lvRepresentantes_KeyDown(sender As Object, e As KeyEventArgs) Handles lvRepresentantes.KeyDown
        ' Reordering needs at least two items. Only Ctrl+Up and Ctrl+Down are handled; every other
        ' key passes through unchanged.
        If lvRepresentantes.Items.Count > 1 Then
            Select Case e.KeyData
                Case System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Up
                    ' Sube un elemento a la posición anterior y lo marca seleccionado
                    MoverSeleccionRepresentantes(Function(index) index = 0, Function(index) index - 1)

                Case System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Down
                    ' Baja un elemento a la siguiente posición y lo marca seleccionado
                    MoverSeleccionRepresentantes(Function(index) index = lvRepresentantes.Items.Count - 1, Function(index) index + 1)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' validacion returns True when the item is already at the edge and cannot move, and operacion
    ''' gives the target index. Only the first selected item moves; with no selection nothing moves.
    ''' </summary>
    Private Sub MoverSeleccionRepresentantes(validacion As Func(Of Integer, Boolean), operacion As Func(Of Integer, Integer))
        If lvRepresentantes.SelectedItems.Count = 0 Then Exit Sub
        Dim item = lvRepresentantes.SelectedItems(0)

        If Not validacion(item.Index) Then
            Dim nuevoIndice = operacion(item.Index)

            ' The target index is computed before removal. Moving down from index 1 in a list of
            ' four: removing shifts the old item 2 to index 1, and inserting at 2 puts the moved
            ' item one place lower, just after it.
            lvRepresentantes.Items.RemoveAt(item.Index)
            lvRepresentantes.Items.Insert(nuevoIndice, item)
            ' Focus goes back to the list and the moved item is reselected, so repeated Ctrl+arrow
            ' presses keep moving the same item.
            lvRepresentantes.Focus()
            lvRepresentantes.Items(nuevoIndice).Selected = True
        End If
    End Sub

    Private Sub chInactiva_Click(sender As Object, e As EventArgs) Handles chInactiva.Click
        If chInactiva.Checked Then
            ' Only checking the box asks for confirmation, and answering No unchecks it again.
            ' Unchecking happens without any prompt.
            If MsgBox("¿Seguro que desea establecer la empresa como inactiva?", MsgBoxStyle.Information + vbYesNo, "Aviso") = vbNo Then chInactiva.Checked = False
        End If
    End Sub

    Private Sub btnBuscarCabeceraEmail_Click(sender As Object, e As EventArgs) Handles btnBuscarCabeceraEmail.Click
        ' The dialog result is not checked. The image loads whenever FileName is non-empty after
        ' the dialog closes.
        With ofdBuscarLogo
            .Filter = "Imagen BMP (*.bmp)|*.bmp|Imagen JPG (*.jpg)|*.jpg|Imagen PNG (*.png)|*.png"
            .Title = "Seleccionar logotipo de empresa"
            .ShowDialog()
            If .FileName <> "" Then
                Try
                    ' The new image is assigned before the old one is disposed, so the picture box
                    ' is never left holding a disposed image. If the load fails, the old image and
                    ' the path label both stay unchanged.
                    Dim nuevaImagen As Image = Image.FromFile(ofdBuscarLogo.FileName)
                    Dim imagenAnterior As Image = pbCabeceraEmail.Image
                    pbCabeceraEmail.Image = nuevaImagen
                    If imagenAnterior IsNot Nothing Then imagenAnterior.Dispose()
                    lbRutaCabezeraEmail.Text = ofdBuscarLogo.FileName
                Catch ex As Exception
                    MsgBox("La imagen seleccionada no es válida.", MsgBoxStyle.Information, "Aviso")
                End Try
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same flow as the header button, but it fills the footer picture box and the footer path
    ''' label.
    ''' </summary>
    Private Sub btnBuscarPieEmail_Click(sender As Object, e As EventArgs) Handles btnBuscarPieEmail.Click
        With ofdBuscarLogo
            .Filter = "Imagen BMP (*.bmp)|*.bmp|Imagen JPG (*.jpg)|*.jpg|Imagen PNG (*.png)|*.png"
            .Title = "Seleccionar logotipo de empresa"
            .ShowDialog()
            If .FileName <> "" Then
                Try
                    Dim nuevaImagen As Image = Image.FromFile(ofdBuscarLogo.FileName)
                    Dim imagenAnterior As Image = pbPieEmail.Image
                    pbPieEmail.Image = nuevaImagen
                    If imagenAnterior IsNot Nothing Then imagenAnterior.Dispose()
                    lbRutaPieEmail.Text = ofdBuscarLogo.FileName
                Catch ex As Exception
                    MsgBox("La imagen seleccionada no es válida.", MsgBoxStyle.Information, "Aviso")
                End Try
            End If
        End With
    End Sub

    ''' <summary>
    ''' Passes this company's id and contact email into the transfer-contract form, then shows it
    ''' modally.
    ''' </summary>
    Private Sub btnTraspaso_Click(sender As Object, e As EventArgs) Handles btnContratoTraspaso.Click
        With frmContratoTraspaso
            .lbIdEmpresa.Text = lbid.Text
            .txtEmailDeudas.Text = txtEmailContacto.Text
            .ShowDialog()
        End With
    End Sub

    Private Sub btnBuscarDato_Click(sender As Object, e As EventArgs) Handles btnBuscarDato.Click
        ' The printer list is loaded before the dialog opens, so it shows current data each time.
        With frmListaImpresorasTpv
            .cargarDatos()
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Shared by every module checkbox. The layout and tabs are rebuilt on every click, but
    ''' actualizarBaseDatos is set only when the clicked box ends up checked. Unchecking leaves the
    ''' flag as it was.
    ''' </summary>
    Private Sub chModulos_Click(sender As Object, e As EventArgs) Handles chContabilidad.Click, chHospedaje.Click, cbIngresos.Click, cbRrhh.Click, cbAcademia.Click, cbAlmacen.Click, cbComunicaciones.Click, cbExtintores.Click, cbGastos.Click, cbObligaciones.Click, cbProyectos.Click, chVehiculosLogistica.Click
        modulosConfiguracion()
        If CType(sender, CheckBox).Checked Then actualizarBaseDatos = True
    End Sub

    Private Sub btnMod036_Click(sender As Object, e As EventArgs) Handles btnMod036.Click
        ' Val returns 0 for an empty or non-numeric id, so a company that has not been saved yet
        ' is stopped here with a notice.
        If Val(lbid.Text) = 0 Then
            MsgBox("Guarde primero la empresa: el modelo 036 se genera con los datos guardados.", MsgBoxStyle.Information, "Modelo 036")
            Exit Sub
        End If

        ' The form is built from the stored id and disposed by Using once its modal dialog closes.
        Using frm As New frmModelo036(CInt(Val(lbid.Text)))
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Starts a Chrome session on the representation dialog page, clicks the representative option,
    ''' and types the NIF and the name into their fields.
    ''' </summary>
    Private Sub Abrir036ComoRepresentante(nif As String, nombre As String)
        Dim driver As New ChromeDriver

        Try
            driver.Navigate.GoToUrl("https://www1.agenciatributaria.gob.es/wlpl/OVCT-CXEW/DialogoRepresentacion?ref=%2Fwlpl%2FBU36-M036%2FMOD036%2Findex.zul")

            ' WebDriverWait retries FindElement until the element appears or 20 seconds pass. A
            ' timeout or any other error is reported only by its message text.
            Dim enlace As New WebDriverWait(driver, TimeSpan.FromSeconds(20))
            enlace.Until(Function(d) d.FindElement(By.Id("representante"))).Click()


            enlace.Until(Function(d) d.FindElement(By.Id("nif"))).SendKeys(nif)
            enlace.Until(Function(d) d.FindElement(By.Id("nombre"))).SendKeys(nombre)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnDuplicarReparto_Click(sender As Object, e As EventArgs) Handles btnDuplicarReparto.Click
        ' A selected local is required. Subitem columns 1 and 3 to 19 are copied into the local
        ' editor with its action label set to "nueva", so the new entry starts from the same
        ' address and contact data. Columns 0 and 2 are not copied.
        If lvLocal.SelectedIndices.Count = 0 Then Exit Sub
        Dim index = lvLocal.SelectedIndices(0)
        With frmEditarLocalEmpresa
            .lbAccion.Text = "nueva"
            ' The street-type and country lists are loaded before any field is filled, so the
            ' copied texts are set after those combos have their items.
            .cargarVias()
            .cargarPaises()
            .txtNombreComercial.Text = lvLocal.Items(index).SubItems(1).Text
            .txtVia.Text = lvLocal.Items(index).SubItems(3).Text
            .txtDireccion.Text = lvLocal.Items(index).SubItems(4).Text
            .txtNumero.Text = lvLocal.Items(index).SubItems(5).Text
            .txtEsc.Text = lvLocal.Items(index).SubItems(6).Text
            .txtPiso.Text = lvLocal.Items(index).SubItems(7).Text
            .txtPuerta.Text = lvLocal.Items(index).SubItems(8).Text
            .txtCp.Text = lvLocal.Items(index).SubItems(9).Text
            .txtMunicipio.Text = lvLocal.Items(index).SubItems(10).Text
            .txtProvincia.Text = lvLocal.Items(index).SubItems(11).Text
            .txtpais.Text = lvLocal.Items(index).SubItems(12).Text
            .txtTelefono.Text = lvLocal.Items(index).SubItems(13).Text
            .txtTelefono2.Text = lvLocal.Items(index).SubItems(14).Text
            .txtFax.Text = lvLocal.Items(index).SubItems(15).Text
            .txtEmail.Text = lvLocal.Items(index).SubItems(16).Text
            .txtReferenciaCatastral.Text = lvLocal.Items(index).SubItems(17).Text
            .txtSuperficie.Text = lvLocal.Items(index).SubItems(18).Text
            .txtDestino.Text = lvLocal.Items(index).SubItems(19).Text
            .ShowDialog()
        End With
    End Sub

    Private Sub txtFechaVerifactu_LostFocus(sender As Object, e As EventArgs) Handles txtFechaVerifactu.LostFocus
        ' The date is normalised with formatoCortoFecha against the current year only when both
        ' the date and the CIF are filled. Otherwise the typed text is kept as entered.
        If txtFechaVerifactu.Text <> "" Then
            If txtCif.Text <> "" Then
                txtFechaVerifactu.Text = formatoCortoFecha(txtFechaVerifactu.Text, Date.Now.Year())
            End If

        End If
    End Sub

    Private Sub btnVerConstraseñaServicioHospedaje_Click(sender As Object, e As EventArgs) Handles btnVerConstraseñaServicioHospedaje.Click
        ' Toggles between masked and plain text. The empty value shows the password unmasked, and
        ' the next click restores the asterisk.
        txthpdContareñaServicioWeb.PasswordChar = If(txthpdContareñaServicioWeb.PasswordChar = "*", "", "*")
    End Sub

    Private Sub btnImportarJalravio_Click(sender As Object, e As EventArgs) Handles btnImportarJalravio.Click
        Dim folderDialog As New FolderBrowserDialog
        ' Browsing starts in the application folder. If the dialog is cancelled, nothing is
        ' imported and the progress form never opens.
        folderDialog.SelectedPath = Application.StartupPath

        If DialogResult.OK = folderDialog.ShowDialog() Then
            ' The import runs on the UI thread while the progress form is open, and the form
            ' closes only after importarJalravio returns.
            frmProgreso.Show()
            importarJalravio(folderDialog.SelectedPath)
            frmProgreso.Close()
        End If
    End Sub

    Private Sub btnVerContraseñaEmail_Click(sender As Object, e As EventArgs) Handles btnVerContraseñaEmail.Click
        txtEmailContraseña.PasswordChar = If(txtEmailContraseña.PasswordChar = "*", "", "*")
    End Sub

    Private Sub btnConfigurarGmail_Click(sender As Object, e As EventArgs) Handles btnConfigurarGmail.Click
        AbrirConShell("https://myaccount.google.com/apppasswords")
    End Sub

    Private Sub txtEmailServidorSmtp_LostFocus(sender As Object, e As EventArgs) Handles txtEmailServidorSmtp.LostFocus
        ' The app-password button appears only when the server text is exactly "smtp.gmail.com".
        ' Any other capitalisation or surrounding spaces hides it.
        btnConfigurarGmail.Visible = (txtEmailServidorSmtp.Text = "smtp.gmail.com")
    End Sub

    Private Sub btnLocalizacion_Click(sender As Object, e As EventArgs) Handles btnLocalizacion.Click
        ' Coordinates take priority. Otherwise each non-empty address part is appended with a
        ' trailing space, the postal code gets a "- " prefix and the province is put in brackets.
        ' For example, "C/", "Mayor", "3", "28001", "Madrid", "Madrid" gives "C/ Mayor 3 - 28001
        ' Madrid (Madrid)". If every field is empty, an empty string is passed on.
        Dim direccion As String = ""

        If txtCoordenadas.Text <> "" Then
            direccion = txtCoordenadas.Text
        Else
            If txtVia.Text <> "" Then direccion += txtVia.Text + " "
            If txtDireccion.Text <> "" Then direccion += txtDireccion.Text + " "
            If txtNumero.Text <> "" Then direccion += txtNumero.Text + " "
            If txtEsc.Text <> "" Then direccion += txtEsc.Text + " "
            If txtPiso.Text <> "" Then direccion += txtPiso.Text + " "
            If txtPuerta.Text <> "" Then direccion += txtPuerta.Text + " "
            If txtCp.Text <> "" Then direccion += "- " + txtCp.Text + " "
            If txtMunicipio.Text <> "" Then direccion += txtMunicipio.Text + " "
            If txtProvincia.Text <> "" Then direccion += "(" + txtProvincia.Text + ")"
        End If

        AbrirDireccionEnGoogleMaps(direccion)
    End Sub

    Private Sub txtEmail_LostFocus(sender As Object, e As EventArgs) Handles txtEmail.LostFocus
        ' Blank input is accepted. A malformed address shows a notice and sends focus back to the
        ' field.
        If Not String.IsNullOrWhiteSpace(txtEmail.Text) Then
            If Not EsEmailValido(txtEmail.Text) Then
                MsgBox("El email no está bien formado.", MsgBoxStyle.Information, "Aviso")
                txtEmail.Focus()
            End If
        End If
    End Sub

    Private Sub txtCifContactoObligaciones_LostFocus(sender As Object, e As EventArgs) Handles txtCifContactoObligaciones.LostFocus
        Dim dt As DataTable
        Dim dr As DataRow

        ' letraCif normalises the CIF first. The query then uses that result, with backslashes and
        ' single quotes doubled so the text stays inside the SQL literal.
        txtCifContactoObligaciones.Text = letraCif(txtCifContactoObligaciones.Text)

        dt = consultar("SELECT * FROM datos WHERE cif='" + txtCifContactoObligaciones.Text.Replace("\", "\\").Replace("'", "''") + "'", bdComunServer)
        ' Only the first matching row from datos on bdComunServer is used. If nothing matches,
        ' every contact field keeps its current value.
        If dt.Rows.Count > 0 Then
            dr = dt.Rows(0)
            Dim nombre As String = dr("nombre").ToString.Trim()
            ' A single Replace pass collapses pairs of spaces, so a run of four spaces becomes
            ' two, not one.
            nombre = nombre.Replace("  ", " ")
            Dim ape1 As String = dr("apellido1")
            Dim ape2 As String = dr("apellido2")

            txtNombreContactoObligaciones.Text = nombre
            txtApellido1ContactoObligaciones.Text = ape1
            txtApellido2ContactoObligaciones.Text = ape2

            txtViaContactoObligaciones.Text = dr("via")
            txtDireccionContactoObligaciones.Text = dr("direccion")
            txtNumeroContactoObligaciones.Text = dr("numero")
            txtEscaleraContactoObligaciones.Text = dr("escalera")
            txtPisoContactoObligaciones.Text = dr("piso")
            txtPuertaContactoObligaciones.Text = dr("puerta")

            txtCpContactoObligaciones.Text = dr("codigopostal")
            txtPoblacionContactoObligaciones.Text = dr("poblacion")
            txtProvinciaContactoObligaciones.Text = dr("provincia")
            txtPaisContactoObligaciones.Text = dr("pais")

            ' The CIF box is overwritten with the value stored in the row, replacing the text
            ' letraCif produced.
            txtCifContactoObligaciones.Text = dr("cif")
            txtTelefonoContactoObligaciones.Text = dr("telefono")
            txtEmailContactoObligaciones.Text = dr("email")
        End If

    End Sub

    Private Sub btnConsultaAeat_Click(sender As Object, e As EventArgs) Handles btnConsultaAeat.Click
        Dim modelo As String = "036"
        ' The tax year comes from the main form's year selector and the NIF from this form's CIF
        ' box. Both are joined into the query string of the lookup page, which AbrirConShell then
        ' opens.
        Dim ejercicio As String = frmPrincipal.udEjercicio.Value
        Dim nifoblicado As String = txtCif.Text

        AbrirConShell(
            "https://www1.agenciatributaria.gob.es/wlpl/SCEJ-MANT/CONSUL/index.zul?" & _
            "MODELO=" & modelo & _
            "&EJERCICIO=" & ejercicio & _
            "&NIFOBLIGADO=" & nifoblicado & "")

    End Sub

End Class
