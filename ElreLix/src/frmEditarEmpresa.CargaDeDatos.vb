' Loads one company's record and its related rows into this edit form, with lbid.Text as the
' company id in every query and no writes back to the database. The main empresas row fills the
' text boxes and check boxes, and module flags are applied only where the active user's matching
' permission in RWUSUARIOACTIVO is nonzero. Bank accounts, activities, premises and
' representatives are then appended to their list views by row index. The principal activity found
' while reading activities picks the logo, which is read from disk or from the RWCONTROL web
' service depending on the licence connection mode. Tax obligations, the app-side series and the
' email header and footer images are loaded last.
Partial Public Class frmEditarEmpresa
    Inherits System.Windows.Forms.Form

    Public Sub cargardatos()
        ' Reused for two queries, first the bank accounts and later the premises; each query
        ' replaces the table.
        Dim registros As DataTable

        ' Rows(0) needs a matching empresas row; with none, an IndexOutOfRangeException ends the
        ' load before any control is filled. Every value of row used below comes from this single
        ' row.
        Dim row As DataRow = modConexionServer.consultar("SELECT * FROM empresas WHERE id= " & lbid.Text & "", bdComunServer).Rows(0)

        ' Only columns that can be null are checked with IsDBNull. Columns assigned directly, such
        ' as nombre or cif, must hold a value, because converting DBNull to String throws and
        ' stops the rest of the load.
        If IsDBNull(row.Item("nombrecomercial")) = False Then
            txtNombreComercial.Text = row.Item("nombrecomercial")
        End If

        ' Address fields are copied as stored; no formatting or validation is done here.
        txtNombre.Text = row.Item("nombre")
        txtApellido1.Text = row.Item("apellido1")
        txtApellido2.Text = row.Item("apellido2")
        txtVia.Text = row.Item("via")
        txtDireccion.Text = row.Item("direccion")
        txtNumero.Text = row.Item("numero")
        txtEsc.Text = row.Item("escalera")
        txtPiso.Text = row.Item("piso")
        txtPuerta.Text = row.Item("puerta")
        txtCp.Text = row.Item("codigopostal")
        txtMunicipio.Text = row.Item("poblacion")
        txtProvincia.Text = row.Item("provincia")
        txtPais.Text = row.Item("pais")

        txtCif.Text = row.Item("cif")
        txtNss.Text = row.Item("nss")
        txtTelefono.Text = row.Item("telefono")
        txtTelefono2.Text = row.Item("telefono2")
        txtFax.Text = row.Item("fax")
        txtEmail.Text = row.Item("email")
        txtWeb.Text = row.Item("web")
        txtCoordenadas.Text = row.Item("coordenadas")

        ' A null contact field leaves the text box as it was rather than clearing it, so a repeat
        ' call on a reused form keeps any earlier text.
        If IsDBNull(row.Item("nombre_contacto")) = False Then
            txtNombreContacto.Text = row.Item("nombre_contacto")
        End If
        If IsDBNull(row.Item("cargo_contacto")) = False Then
            txtCargoContacto.Text = row.Item("cargo_contacto")
        End If
        If IsDBNull(row.Item("telefono_contacto")) = False Then
            txtTelefonoContacto.Text = row.Item("telefono_contacto")
        End If
        If IsDBNull(row.Item("email_contacto")) = False Then
            txtEmailContacto.Text = row.Item("email_contacto")
        End If

        txtTipoIva.Text = row.Item("iva")
        If IsDBNull(row.Item("reg_industrial")) = False Then
            txtRegInsdustrial.Text = row.Item("reg_industrial")
        End If

        ' Runs between the tax and registry fields; the registry text boxes are then assigned
        ' straight from the row.
        Call datosRegistro()
        txtProvinciaRegistro.Text = row.Item("provinciaregistro")
        txtIrusRegistro.Text = row.Item("irus")
        txtTomoRegistro.Text = row.Item("tomo")
        txtLibroRegistro.Text = row.Item("libro")
        txtSeccionRegistro.Text = row.Item("seccion")
        txtFolioRegistro.Text = row.Item("folio")
        txtHojaRegistro.Text = row.Item("hoja")
        txtInscripcionRegistro.Text = row.Item("inscripcion")
        ' The empty Then branch means a null registry date leaves txtFechaRegistro unchanged; only
        ' a non-null value is written.
        If IsDBNull(row.Item("fecharegistro")) Then
        Else
            txtFechaRegistro.Text = row.Item("fecharegistro")
        End If

        If Not IsDBNull(row("emailservidor")) Then
            txtEmailServidorSmtp.Text = row("emailservidor")
        End If

        If Not IsDBNull(row("emailservidorImap")) Then
            txtEmailServidorImap.Text = row("emailservidorImap")
        End If

        ' Any exception while reading emailclave, including a null value that cannot become
        ' String, is swallowed and leaves the password box as it was.
        Try
            txtEmailContraseña.Text = row("emailclave")
        Catch ex As Exception
        End Try

        ' These Boolean assignments rely on VB conversion of the column value: 0 gives False and
        ' any other number gives True. A null value throws.
        cbCertificadoSsl.Checked = row.Item("emailSsl")
        cbActualizarProductos.Checked = row("actualizarProductos")
        chInactiva.Checked = row.Item("inactiva")

        If Not IsDBNull(row("fechaVerifactu")) Then
            txtFechaVerifactu.Text = row("fechaVerifactu")
        End If
        ' The If operator with three arguments evaluates only the chosen branch, so a null
        ' certificate password becomes an empty string instead of raising a conversion error.
        txtPassCertificado.Text = If(Not IsDBNull(row("pass_certificado")), row("pass_certificado"), "")
        ' When the check returns True, the path box shows a fixed marker in white on green, the
        ' search button's image is swapped, and the password box is disabled. When it returns
        ' False, those controls keep their designer state.
        If modComunes.comprobarExisteCertificadoElectronico(lbid.Text) Then
            txtRutaCertificadoElectronico.Text = ">>>CERTIFICADO EXISTENTE<<<"
            txtRutaCertificadoElectronico.BackColor = Color.Green
            txtRutaCertificadoElectronico.ForeColor = Color.White
            btnBuscaCertificadoElectronico.Image = My.Resources.dialog_close_21
            txtPassCertificado.Enabled = False
        End If

        txtCalculoPrecioHpd.Text = row.Item("hpd_calculoprecio")
        txtCodigoArrendador.Text = row.Item("hpd_codigoArrendador")
        txthpdUsuarioServicioWeb.Text = row.Item("hpd_usuarioServicio")
        txthpdContareñaServicioWeb.Text = row.Item("hpd_contrasenaServicio")

        ' Setting a NumericUpDown Value outside its Minimum to Maximum range throws
        ' ArgumentOutOfRangeException, so the stored day count must fit the control's range.
        udDiasPrechekin.Value = row.Item("hpd_diasPrechekin")

        chAlmServicios.Checked = row.Item("almServicios")
        chAlmMatariales.Checked = row.Item("almMateriales")
        chAlmMaquinaria.Checked = row.Item("almMaquinaria")

        txtIdWhatsapp.Text = row.Item("idWhatsapp")
        txtTokenWhatsapp.Text = row.Item("tokenWhatsapp")
        txtLicencia.Text = row.Item("idlicencia")

        ' The three print-model tab pages are taken out and the tab control hidden on every load,
        ' whatever the stored model values are.
        With tcModelosImpresiones
            .Visible = False
            .TabPages.Remove(tpModeloPresupuesto)
            .TabPages.Remove(tpModeloAlbaran)
            .TabPages.Remove(tpModeloFactura)
        End With

        ' Each module check box is set from the row only when the user's matching permission is
        ' nonzero. Otherwise it keeps its designer default, so the saved flag is not shown to a
        ' user without that permission.
        If RWUSUARIOACTIVO.Item("permisoProyectos") <> 0 Then
            cbProyectos.Checked = row.Item("modProyectos")
        End If

        ' The permission is converted to a string and compared with 0; VB converts it back to a
        ' number, so the result is the same as in the other permission checks. This block sets six
        ' boxes at once, including the accounting sync for receipts.
        If CStr(RWUSUARIOACTIVO.Item("permisoIngresos")) <> 0 Then
            cbIngresos.Checked = row.Item("modIngresos")
            chIngPresupuestoExt.Checked = row.Item("modIngPresupuestoExt")
            chCalculoServiciosMateriales.Checked = row.Item("calculoServiciosMateriales")
            chAlbaranExt.Checked = row.Item("modIngAlbaranExt")
            chFacturaExt.Checked = row.Item("modIngFacturaExt")
            chSincronizarRecibosContabilidad.Checked = row.Item("sincronizarRecibosContabilidad")
        End If

        If RWUSUARIOACTIVO.Item("permisoHospedaje") <> 0 Then
            chHospedaje.Checked = row.Item("modHospedaje")
        End If

        If RWUSUARIOACTIVO.Item("permisoExtintores") <> 0 Then
            cbExtintores.Checked = row.Item("modExtintores")
        End If

        If RWUSUARIOACTIVO.Item("permisoAcademia") <> 0 Then
            cbAcademia.Checked = row.Item("modAcademia")
        End If

        If RWUSUARIOACTIVO.Item("permisoVehiculosLogistica") <> 0 Then
            chVehiculosLogistica.Checked = row.Item("modvehiculosLogistica")
        End If

        If RWUSUARIOACTIVO.Item("permisoGastos") <> 0 Then
            cbGastos.Checked = row.Item("modGastos")
        End If

        If RWUSUARIOACTIVO.Item("permisoAlmacen") <> 0 Then
            cbAlmacen.Checked = row.Item("modalmacen")
        End If

        ' The payroll sync flag is loaded together with the HR module and under the same
        ' permission.
        If RWUSUARIOACTIVO.Item("permisoRrhh") <> 0 Then
            cbRrhh.Checked = row.Item("modRrhh")
            chSincronizarNominasContabilidad.Checked = row.Item("sincronizarNominasContabilidad")
        End If

        If RWUSUARIOACTIVO.Item("permisoContabilidad") <> 0 Then
            chContabilidad.Checked = row.Item("modContabilidad")
        End If

        If RWUSUARIOACTIVO.Item("permisoObligaciones") <> 0 Then
            cbObligaciones.Checked = row.Item("modObligaciones")
        End If

        If RWUSUARIOACTIVO.Item("permisoComunicaciones") <> 0 Then
            cbComunicaciones.Checked = row.Item("modcomuniaciones")
        End If

        ' These settings are loaded for every user, with no permission check.
        txtTpvImpresora.Text = row.Item("tpvImpresora")
        txtSecuenciaTpv.Text = row.Item("tpvSecuencia")
        chCompraActualizarTarifa.Checked = row.Item("comprasActualizarTarifa")
        cbContabilidadRevisionCuentas.Checked = row.Item("modContRevisionCuentas")
        chBloquearCotejados.Checked = row.Item("bloquearCotejados")
        chContabilizaIa.Checked = row.Item("contabilizaIa")
        ' Same range rule as udDiasPrechekin: the stored work days and daily hours must fit their
        ' NumericUpDown limits.
        udDiasTrabajoMes.Value = row.Item("diasTrabajoMes")
        udJornadaLaboral.Value = row.Item("jornadaLaboral")

        If Not IsDBNull(row.Item("modeloFactura")) Then
            txtModeloFactura.Text = row.Item("modeloFactura")
        End If

        If Not IsDBNull(row.Item("modeloAlbaran")) Then
            txtModelAlbaran.Text = row.Item("modeloAlbaran")
        End If

        ' Called only after all module check boxes have their final values, so anything these
        ' methods derive from the boxes sees the loaded state.
        Call modulosConfiguracion()
        Call tipoEntidad()

        ' The bank accounts are added by position: Items.Item(i) must be the row just added, so
        ' lvCuentas has to be empty when this loop starts, or subitems land on the wrong entries.
        registros = modConexionServer.consultar("SELECT * FROM cuentasbancarias WHERE idempresa= " & lbid.Text & "", bdComunServer)

        For i As Integer = 0 To registros.Rows.Count - 1

            lvCuentas.Items.Add(registros.Rows(i).Item("id"))
            ' The account string is shown as six groups of four characters; for example
            ' "ES0012345678901234567890" becomes "ES00 1234 5678 9012 3456 7890". Mid returns ""
            ' past the end, so a shorter value ends in empty groups, each still preceded by its
            ' space.
            lvCuentas.Items.Item(i).SubItems.Add(Mid(registros.Rows(i).Item("cuentabanco"), 1, 4) & " " &
                                             Mid(registros.Rows(i).Item("cuentabanco"), 5, 4) & " " &
                                             Mid(registros.Rows(i).Item("cuentabanco"), 9, 4) & " " &
                                             Mid(registros.Rows(i).Item("cuentabanco"), 13, 4) & " " &
                                             Mid(registros.Rows(i).Item("cuentabanco"), 17, 4) & " " &
                                             Mid(registros.Rows(i).Item("cuentabanco"), 21, 4))

            If IsDBNull(registros.Rows(i).Item("sufijo")) = False Then
                lvCuentas.Items.Item(i).SubItems.Add(registros.Rows(i).Item("sufijo"))
            Else
                lvCuentas.Items.Item(i).SubItems.Add("")
            End If


            Try
                ' The bank name is looked up by characters 5 to 8, the second group shown above.
                ' If no bancos row matches, Rows(0) throws and the Catch adds an empty subitem, so
                ' every row keeps the same number of columns.
                lvCuentas.Items.Item(i).SubItems.Add(modConexionServer.consultar("SELECT * FROM bancos WHERE codigo='" & Mid(registros.Rows(i).Item("cuentabanco"), 5, 4) & "'", bdComunServer).Rows(0).Item("banco"))
            Catch ex As Exception
                lvCuentas.Items.Item(i).SubItems.Add("")
            End Try

            lvCuentas.Items.Item(i).SubItems.Add(registros.Rows(i).Item("pordefecto"))

            ' ToString on a null uid gives "", so null and blank uids are treated the same below.
            Dim uid As String = registros.Rows(i).Item("uid").ToString.Trim
            lvCuentas.Items.Item(i).SubItems.Add(uid)

            ' A row with a uid is drawn in blue with "x" in the last column; a row without one is
            ' drawn in red with an empty cell. Both branches add exactly one subitem so the
            ' columns stay aligned.
            If uid <> "" Then
                lvCuentas.Items.Item(i).ForeColor = Color.Blue
                lvCuentas.Items.Item(i).SubItems.Add("x")
            Else
                lvCuentas.Items.Item(i).ForeColor = Color.Red
                lvCuentas.Items.Item(i).SubItems.Add("")
            End If

        Next

        ' Stays 0 when no active activity is flagged principal; when several are flagged, the last
        ' one read wins. The logo path below uses this value.
        Dim idActividadPrincipal As Integer = 0
        ' Rows with papelera set to a nonzero value are skipped, so only live activities are
        ' listed and can become principal.
        Dim regActividades As DataTable = modConexionServer.consultar("SELECT * FROM empresa_actividades WHERE idempresa=" & lbid.Text & " AND papelera=0", bdComunServer)
        For i As Integer = 0 To regActividades.Rows.Count - 1

            If regActividades.Rows(i).Item("principal") Then
                idActividadPrincipal = regActividades.Rows(i).Item("id")
            End If

            ' As with the accounts, subitems are added through index i, so lvActividades must
            ' start empty.
            lvActividades.Items.Add(regActividades.Rows(i).Item("id"))
            lvActividades.Items.Item(i).SubItems.Add(regActividades.Rows(i).Item("epigrafe"))
            lvActividades.Items.Item(i).SubItems.Add(regActividades.Rows(i).Item("clave"))
            lvActividades.Items.Item(i).SubItems.Add(regActividades.Rows(i).Item("descripcion"))
            lvActividades.Items.Item(i).SubItems.Add(regActividades.Rows(i).Item("seriefactura"))
            lvActividades.Items.Item(i).SubItems.Add(regActividades.Rows(i).Item("iva"))
            lvActividades.Items.Item(i).SubItems.Add(regActividades.Rows(i).Item("principal"))

            ' Nullable columns get an empty string in place of a missing value, so every activity
            ' row has the same column layout.
            If IsDBNull(regActividades.Rows(i).Item("alta")) = False Then
                lvActividades.Items.Item(i).SubItems.Add(regActividades.Rows(i).Item("alta"))
            Else
                lvActividades.Items.Item(i).SubItems.Add("")
            End If

            If IsDBNull(regActividades.Rows(i).Item("baja")) = False Then
                lvActividades.Items.Item(i).SubItems.Add(regActividades.Rows(i).Item("baja"))
            Else
                lvActividades.Items.Item(i).SubItems.Add("")
            End If

            ' An empty placeholder subitem that fills a column position between baja and regimen.
            lvActividades.Items.Item(i).SubItems.Add("")
            lvActividades.Items.Item(i).SubItems.Add(regActividades.Rows(i).Item("regimen"))


            lvActividades.Items.Item(i).SubItems.Add(regActividades.Rows(i).Item("cuentaIngresos"))
            lvActividades.Items.Item(i).SubItems.Add(regActividades.Rows(i).Item("cuentaGastos"))


            If IsDBNull(regActividades.Rows(i).Item("cnae")) = False Then
                lvActividades.Items.Item(i).SubItems.Add(regActividades.Rows(i).Item("cnae"))
            Else
                lvActividades.Items.Item(i).SubItems.Add("")
            End If

            If IsDBNull(regActividades.Rows(i).Item("serieabonos")) = False Then
                lvActividades.Items.Item(i).SubItems.Add(regActividades.Rows(i).Item("serieabonos"))
            Else
                lvActividades.Items.Item(i).SubItems.Add("")
            End If

            If IsDBNull(regActividades.Rows(i).Item("seriepresupuesto")) = False Then
                lvActividades.Items.Item(i).SubItems.Add(regActividades.Rows(i).Item("seriepresupuesto"))
            Else
                lvActividades.Items.Item(i).SubItems.Add("")
            End If

            If IsDBNull(regActividades.Rows(i).Item("seriealbaran")) = False Then
                lvActividades.Items.Item(i).SubItems.Add(regActividades.Rows(i).Item("seriealbaran"))
            Else
                lvActividades.Items.Item(i).SubItems.Add("")
            End If

            ' The digit-count and serie columns added from here on are read directly and must be
            ' non-null.
            lvActividades.Items.Item(i).SubItems.Add(regActividades.Rows(i).Item("digitosNumPresupuesto"))
            lvActividades.Items.Item(i).SubItems.Add(regActividades.Rows(i).Item("digitosNumAlbaran"))
            lvActividades.Items.Item(i).SubItems.Add(regActividades.Rows(i).Item("digitosNumFactura"))
            lvActividades.Items.Item(i).SubItems.Add(regActividades.Rows(i).Item("digitosNumAbono"))

            lvActividades.Items.Item(i).SubItems.Add(regActividades.Rows(i).Item("serieproforma"))
            lvActividades.Items.Item(i).SubItems.Add(regActividades.Rows(i).Item("digitosNumProforma"))

            lvActividades.Items.Item(i).SubItems.Add(regActividades.Rows(i).Item("tipo"))
        Next

        ' CONFIGURACION DE DISEÑO
        'logo
        Dim archivoLogo As String
        Dim readLogo As IO.StreamReader

        ' Select Case True runs the first Case whose flag is True. If both connection flags are
        ' set, only the local branch runs; if neither is, no logo is loaded.
        Select Case True
            Case modLicencia.PERMISO_CONEXION_LOCAL
                ' The path comes from the principal activity id, which is 0 when no activity is
                ' principal.
                archivoLogo = obtenerLogo(idActividadPrincipal)

                ' The file is opened only if it exists, and is decoded through the reader's
                ' underlying stream. The image is copied into a new Bitmap so the picture box does
                ' not depend on imgLogo, which the Using block disposes, or on the stream, which
                ' is disposed right after.
                If My.Computer.FileSystem.FileExists(archivoLogo) Then
                    readLogo = New IO.StreamReader(archivoLogo)
                    Using imgLogo As Image = Image.FromStream(readLogo.BaseStream)
                        pbLogo.Image = New Bitmap(imgLogo)
                    End Using
                    readLogo.Dispose()
                End If
            Case modLicencia.PERMISO_CONEXION_REMOTA

                ' In remote mode the picture box loads the logo by URL itself. For company 7 with
                ' principal activity 3 the address ends in "/archivo/emp_7/logo_atv3".
                Dim archivoLogoServer As String = RWCONTROL("webservice") & "/archivo/"
                pbLogo.ImageLocation = archivoLogoServer & "emp_" & lbid.Text & "/logo_atv" & idActividadPrincipal

        End Select

        ' Only the first obligations row is read. With no row, every obligation box and contact
        ' field keeps its current state.
        Dim consultaObligaciones As DataTable = modConexionServer.consultar("SELECT * FROM empresa_obligaciones WHERE idempresa=" & lbid.Text & "", bdComunServer)
        If consultaObligaciones.Rows.Count > 0 Then

            ' A non-empty period text for a tax model ticks its check box and shows that period.
            ' An empty value leaves both untouched, so a repeat load does not untick a box ticked
            ' earlier.
            If consultaObligaciones.Rows(0).Item("mod_111") <> "" Then
                cbOblicacion111.Checked = True
                txtPeriodo111.Text = consultaObligaciones.Rows(0).Item("mod_111")
            End If
            If consultaObligaciones.Rows(0).Item("mod_115") <> "" Then
                cbOblicacion115.Checked = True
                txtPeriodo115.Text = consultaObligaciones.Rows(0).Item("mod_115")
            End If
            If consultaObligaciones.Rows(0).Item("mod_130") <> "" Then
                cbOblicacion130.Checked = True
                txtPeriodo130.Text = consultaObligaciones.Rows(0).Item("mod_130")
            End If
            If consultaObligaciones.Rows(0).Item("mod_131") <> "" Then
                cbOblicacion131.Checked = True
                txtPeriodo131.Text = consultaObligaciones.Rows(0).Item("mod_131")
            End If
            If consultaObligaciones.Rows(0).Item("mod_190") <> "" Then
                cbOblicacion190.Checked = True
                txtPeriodo190.Text = consultaObligaciones.Rows(0).Item("mod_190")
            End If
            If consultaObligaciones.Rows(0).Item("mod_180") <> "" Then
                cbOblicacion180.Checked = True
                txtPeriodo180.Text = consultaObligaciones.Rows(0).Item("mod_180")
            End If
            If consultaObligaciones.Rows(0).Item("mod_303") <> "" Then
                cbOblicacion303.Checked = True
                txtPeriodo303.Text = consultaObligaciones.Rows(0).Item("mod_303")
            End If
            If consultaObligaciones.Rows(0).Item("mod_309") <> "" Then
                cbOblicacion309.Checked = True
                txtPeriodo309.Text = consultaObligaciones.Rows(0).Item("mod_309")
            End If
            If consultaObligaciones.Rows(0).Item("mod_390") <> "" Then
                cbOblicacion390.Checked = True
                txtPeriodo390.Text = consultaObligaciones.Rows(0).Item("mod_390")
            End If
            If consultaObligaciones.Rows(0).Item("mod_347") <> "" Then
                cbOblicacion347.Checked = True
                txtPeriodo347.Text = consultaObligaciones.Rows(0).Item("mod_347")
            End If
            If consultaObligaciones.Rows(0).Item("mod_349") <> "" Then
                cbObligacion349.Checked = True
                txtPeriodo349.Text = consultaObligaciones.Rows(0).Item("mod_349")
            End If

            ' The same first row is passed on for the company-type obligations, before the
            ' remaining flags and contact fields are read.
            cargarObligacionesSociedades(consultaObligaciones.Rows(0))
            cbLegalizacion.Checked = consultaObligaciones.Rows(0).Item("legalizacion")
            cbSii.Checked = consultaObligaciones.Rows(0).Item("sii")

            ' Each contact field is copied only when non-null; a null one leaves the text box
            ' unchanged.
            If IsDBNull(consultaObligaciones.Rows(0).Item("cifContacto")) = False Then
                txtCifContactoObligaciones.Text = consultaObligaciones.Rows(0).Item("cifContacto")
            End If
            If IsDBNull(consultaObligaciones.Rows(0).Item("nombreContacto")) = False Then
                txtNombreContactoObligaciones.Text = consultaObligaciones.Rows(0).Item("nombreContacto")
            End If
            If IsDBNull(consultaObligaciones.Rows(0).Item("apellido1Contacto")) = False Then
                txtApellido1ContactoObligaciones.Text = consultaObligaciones.Rows(0).Item("apellido1Contacto")
            End If
            If IsDBNull(consultaObligaciones.Rows(0).Item("apellido2Contacto")) = False Then
                txtApellido2ContactoObligaciones.Text = consultaObligaciones.Rows(0).Item("apellido2Contacto")
            End If

            If IsDBNull(consultaObligaciones.Rows(0).Item("viaContacto")) = False Then
                txtViaContactoObligaciones.Text = consultaObligaciones.Rows(0).Item("viaContacto")
            End If
            If IsDBNull(consultaObligaciones.Rows(0).Item("direccionContacto")) = False Then
                txtDireccionContactoObligaciones.Text = consultaObligaciones.Rows(0).Item("direccionContacto")
            End If
            If IsDBNull(consultaObligaciones.Rows(0).Item("numeroContacto")) = False Then
                txtNumeroContactoObligaciones.Text = consultaObligaciones.Rows(0).Item("numeroContacto")
            End If
            If IsDBNull(consultaObligaciones.Rows(0).Item("escaleraContacto")) = False Then
                txtEscaleraContactoObligaciones.Text = consultaObligaciones.Rows(0).Item("escaleraContacto")
            End If
            If IsDBNull(consultaObligaciones.Rows(0).Item("pisoContacto")) = False Then
                txtPisoContactoObligaciones.Text = consultaObligaciones.Rows(0).Item("pisoContacto")
            End If
            If IsDBNull(consultaObligaciones.Rows(0).Item("puertaContacto")) = False Then
                txtPuertaContactoObligaciones.Text = consultaObligaciones.Rows(0).Item("puertaContacto")
            End If
            If IsDBNull(consultaObligaciones.Rows(0).Item("codigopostalContacto")) = False Then
                txtCpContactoObligaciones.Text = consultaObligaciones.Rows(0).Item("codigopostalContacto")
            End If
            If IsDBNull(consultaObligaciones.Rows(0).Item("poblacionContacto")) = False Then
                txtPoblacionContactoObligaciones.Text = consultaObligaciones.Rows(0).Item("poblacionContacto")
            End If
            If IsDBNull(consultaObligaciones.Rows(0).Item("provinciaContacto")) = False Then
                txtProvinciaContactoObligaciones.Text = consultaObligaciones.Rows(0).Item("provinciaContacto")
            End If
            If IsDBNull(consultaObligaciones.Rows(0).Item("paisContacto")) = False Then
                txtPaisContactoObligaciones.Text = consultaObligaciones.Rows(0).Item("paisContacto")
            End If

            If IsDBNull(consultaObligaciones.Rows(0).Item("telefono_contacto")) = False Then
                txtTelefonoContactoObligaciones.Text = consultaObligaciones.Rows(0).Item("telefono_contacto")
            End If
            If IsDBNull(consultaObligaciones.Rows(0).Item("email_contacto")) = False Then
                txtEmailContactoObligaciones.Text = consultaObligaciones.Rows(0).Item("email_contacto")
            End If


        End If

        ' Premises are joined to the company's own provider table, in a schema named from
        ' USUARIOSERVIDOR plus "_god_emp" plus the id; for company 7 that is USUARIOSERVIDOR &
        ' "_god_emp7". With the LEFT JOIN, premises with no matching provider are still returned,
        ' and their cif and nombreProveedor are null.
        registros = modConexionServer.consultar("SELECT empresa_locales.*, proveedor.cif, proveedor.nombrecomercial nombreProveedor FROM empresa_locales LEFT JOIN " & USUARIOSERVIDOR & "_god_emp" & lbid.Text & ".gast_proveedores proveedor ON empresa_locales.idArrendador=proveedor.id WHERE idempresa=" & lbid.Text & "", bdComunServer)
        For i As Integer = 0 To registros.Rows.Count - 1
            'formar la direccion larga
            Dim direccion As String = formatoDireccionLarga(registros.Rows(i).Item("via"),
                                                            registros.Rows(i).Item("direccion"),
                                                            registros.Rows(i).Item("numero"),
                                                            registros.Rows(i).Item("escalera"),
                                                            registros.Rows(i).Item("piso"),
                                                            registros.Rows(i).Item("puerta"),
                                                            registros.Rows(i).Item("codigopostal"),
                                                            registros.Rows(i).Item("poblacion"),
                                                            registros.Rows(i).Item("provincia"))

            ' lvLocal is filled by index like the other lists, so it must be empty before this
            ' loop.
            With lvLocal
                .Items.Add(registros.Rows(i).Item("id"))
                .Items.Item(i).SubItems.Add(registros.Rows(i).Item("nombrecomercial"))
                .Items.Item(i).SubItems.Add(direccion)
                .Items.Item(i).SubItems.Add(registros.Rows(i).Item("via"))
                .Items.Item(i).SubItems.Add(registros.Rows(i).Item("direccion"))
                .Items.Item(i).SubItems.Add(registros.Rows(i).Item("numero"))
                .Items.Item(i).SubItems.Add(registros.Rows(i).Item("escalera"))
                .Items.Item(i).SubItems.Add(registros.Rows(i).Item("piso"))
                .Items.Item(i).SubItems.Add(registros.Rows(i).Item("puerta"))

                .Items.Item(i).SubItems.Add(registros.Rows(i).Item("codigopostal"))
                .Items.Item(i).SubItems.Add(registros.Rows(i).Item("poblacion"))
                .Items.Item(i).SubItems.Add(registros.Rows(i).Item("provincia"))
                .Items.Item(i).SubItems.Add(registros.Rows(i).Item("pais"))

                .Items.Item(i).SubItems.Add(registros.Rows(i).Item("telefono"))
                .Items.Item(i).SubItems.Add(registros.Rows(i).Item("telefono2"))
                .Items.Item(i).SubItems.Add(registros.Rows(i).Item("fax"))
                .Items.Item(i).SubItems.Add(registros.Rows(i).Item("email"))
                .Items.Item(i).SubItems.Add(registros.Rows(i).Item("referenciaCatastral"))
                .Items.Item(i).SubItems.Add(registros.Rows(i).Item("superficie"))
                .Items.Item(i).SubItems.Add(registros.Rows(i).Item("destino"))

                Dim idArrendador As Integer = registros.Rows(i).Item("idArrendador")
                .Items.Item(i).SubItems.Add(idArrendador)
                ' Provider id 0 means the premises have no landlord. Two empty strings are added
                ' in place of cif and name so the coordinate and establishment-code columns stay
                ' in the same position.
                If idArrendador <> 0 Then
                    .Items.Item(i).SubItems.Add(registros.Rows(i).Item("cif"))
                    .Items.Item(i).SubItems.Add(registros.Rows(i).Item("nombreProveedor"))
                Else
                    .Items.Item(i).SubItems.Add("")
                    .Items.Item(i).SubItems.Add("")
                End If

                .Items.Item(i).SubItems.Add(registros.Rows(i).Item("coordenadas"))
                .Items.Item(i).SubItems.Add(registros.Rows(i).Item("hpd_codigoestablecimiento"))

            End With
        Next

        ' ORDER BY orden sets the order of the list; the row id is kept as the item text.
        Dim registrosFirmas As DataTable = modConexionServer.consultar("SELECT * FROM empresa_representantes WHERE idempresa=" & lbid.Text & " ORDER BY orden", bdComunServer)
        For i As Integer = 0 To registrosFirmas.Rows.Count - 1

            ' Only apellido1, apellido2, cargo and fechanacimiento are checked for null. The other
            ' columns are converted to String directly, so a null value there throws and stops the
            ' rest of the load.
            Dim nombre As String = registrosFirmas.Rows(i).Item("nombre")
            Dim apellido1 As String = ""
            Dim apellido2 As String = ""
            If Not IsDBNull(registrosFirmas.Rows(i).Item("apellido1")) Then
                apellido1 = registrosFirmas.Rows(i).Item("apellido1")
            End If
            If Not IsDBNull(registrosFirmas.Rows(i).Item("apellido2")) Then
                apellido2 = registrosFirmas.Rows(i).Item("apellido2")
            End If
            Dim cif As String = registrosFirmas.Rows(i).Item("cif")
            Dim via As String = registrosFirmas.Rows(i).Item("via")
            Dim direccion As String = registrosFirmas.Rows(i).Item("direccion")
            Dim numero As String = registrosFirmas.Rows(i).Item("numero")
            Dim escalera As String = registrosFirmas.Rows(i).Item("escalera")
            Dim piso As String = registrosFirmas.Rows(i).Item("piso")
            Dim puerta As String = registrosFirmas.Rows(i).Item("puerta")
            Dim codigoPostal As String = registrosFirmas.Rows(i).Item("codigopostal")
            Dim poblacion As String = registrosFirmas.Rows(i).Item("poblacion")
            Dim provincia As String = registrosFirmas.Rows(i).Item("provincia")
            Dim pais As String = registrosFirmas.Rows(i).Item("pais")
            Dim telefono As String = registrosFirmas.Rows(i).Item("telefono")
            Dim telefono2 As String = registrosFirmas.Rows(i).Item("telefono2")
            Dim fax As String = registrosFirmas.Rows(i).Item("fax")
            Dim email As String = registrosFirmas.Rows(i).Item("email")
            Dim cargo As String
            If Not IsDBNull(registrosFirmas.Rows(i).Item("cargo")) Then
                cargo = registrosFirmas.Rows(i).Item("cargo")
            Else
                cargo = ""
            End If
            Dim participacion As String = ""
            ' A share of 0 is shown as an empty cell. Other values go through FormatNumber, which
            ' uses the machine's regional settings for decimals and separators.
            If registrosFirmas.Rows(i).Item("participacion") <> 0 Then
                participacion = FormatNumber(registrosFirmas.Rows(i).Item("participacion"))
            End If
            Dim sexo As String = registrosFirmas.Rows(i).Item("sexo")
            Dim tipoDocumento As String = registrosFirmas.Rows(i).Item("tipodocumento")
            Dim fechaNacimiento As String = ""
            If Not IsDBNull(registrosFirmas.Rows(i).Item("fechanacimiento")) Then
                fechaNacimiento = registrosFirmas.Rows(i).Item("fechanacimiento")
            End If

            ' Subitems are added in the same order as the locals above. The list's column layout
            ' depends on this order, so a new column must be added at the same position here.
            lvRepresentantes.Items.Add(registrosFirmas.Rows(i).Item("id"))
            lvRepresentantes.Items.Item(i).SubItems.Add(nombre)
            lvRepresentantes.Items.Item(i).SubItems.Add(apellido1)
            lvRepresentantes.Items.Item(i).SubItems.Add(apellido2)
            lvRepresentantes.Items.Item(i).SubItems.Add(cif)
            lvRepresentantes.Items.Item(i).SubItems.Add(via)
            lvRepresentantes.Items.Item(i).SubItems.Add(direccion)
            lvRepresentantes.Items.Item(i).SubItems.Add(numero)
            lvRepresentantes.Items.Item(i).SubItems.Add(escalera)
            lvRepresentantes.Items.Item(i).SubItems.Add(piso)
            lvRepresentantes.Items.Item(i).SubItems.Add(puerta)
            lvRepresentantes.Items.Item(i).SubItems.Add(codigoPostal)
            lvRepresentantes.Items.Item(i).SubItems.Add(poblacion)
            lvRepresentantes.Items.Item(i).SubItems.Add(provincia)
            lvRepresentantes.Items.Item(i).SubItems.Add(pais)
            lvRepresentantes.Items.Item(i).SubItems.Add(telefono)
            lvRepresentantes.Items.Item(i).SubItems.Add(telefono2)
            lvRepresentantes.Items.Item(i).SubItems.Add(fax)
            lvRepresentantes.Items.Item(i).SubItems.Add(email)
            lvRepresentantes.Items.Item(i).SubItems.Add(cargo)
            lvRepresentantes.Items.Item(i).SubItems.Add(participacion)
            lvRepresentantes.Items.Item(i).SubItems.Add(sexo)
            lvRepresentantes.Items.Item(i).SubItems.Add(tipoDocumento)
            lvRepresentantes.Items.Item(i).SubItems.Add(fechaNacimiento)
        Next

        ' This query goes through modConexionApp rather than the common server connection used
        ' above. If Rows.Count is zero, the If converts it to False and txtSerie keeps its value.
        Dim registroConfigEmp As DataTable = modConexionApp.consultar("SELECT * FROM config_empresa WHERE id=" & lbid.Text & "")
        If registroConfigEmp.Rows.Count Then
            txtSerie.Text = registroConfigEmp.Rows(0).Item("serie")
        End If

        ' The email header and footer images are loaded by URL from the web service in both
        ' connection modes, unlike the logo.
        pbCabeceraEmail.ImageLocation = RWCONTROL("webservice") & "/archivo/emp_" & lbid.Text & "/cabecera_email"
        pbPieEmail.ImageLocation = RWCONTROL("webservice") & "/archivo/emp_" & lbid.Text & "/pie_email"
    End Sub
End Class
