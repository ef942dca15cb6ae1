Imports System.Security.Cryptography
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports System.Drawing.Printing

Partial Public Class frmEditarEmpresa
    Inherits System.Windows.Forms.Form

    Private Sub gravarEmpresa()

        '*************************************
        'comprivaciones
        '*************************************
        'comprobar campos
        If txtCif.Text = "" Then
            MsgBox("Es necesario que ponga el C.I.F.", MsgBoxStyle.Information, "Aviso")
            txtCif.Focus()
            Exit Sub
        ElseIf txtNombre.Text = "" Then
            MsgBox("Es necesario que ponga el Nombre", MsgBoxStyle.Information, "Aviso")
            txtNombre.Focus()
            Exit Sub
        End If

        '------------------------------------------------
        'NO ELIMINAR, ES NELCESARIO PARA EL IDERNTIFIVADOR
        If txtFechaRegistro.Text = "" Then txtFechaRegistro.Text = "2000/01/01"
        '------------------------------------------------

        'comprobar si hay una actividad por lo menos
        If lvActividades.Items.Count = 0 Then
            MsgBox("Debe dar de alta al menos una actividad", MsgBoxStyle.Information, "Abiso")
            Exit Sub
        ElseIf lvLocal.Items.Count = 0 Then
            MsgBox("Debe dar de alta al menos un local", MsgBoxStyle.Information, "Abiso")
            Exit Sub
        End If

        Dim rutaLocal As String = ""
        If RWCONTROL("servidor") = "localhost" Then
            '*****************************************************
            'obtener ruta local
            '******************************************************
            rutaLocal = My.Application.Info.DirectoryPath
            Dim ruta() As String = rutaLocal.Split("\")
            rutaLocal = rutaLocal.Replace(ruta(0) & "\", "")
            rutaLocal = rutaLocal.Replace(ruta(1), "")
            rutaLocal = rutaLocal.Replace("\", "\\")
        End If

        '-----------------------------------------------------
        'adaptar la fecha de verifactu
        Dim fechaVerifactu As String = "Null"
        If txtFechaVerifactu.Text <> "" Then fechaVerifactu = "'" & formatoFechaDb(CDate(txtFechaVerifactu.Text)) & "'"
        '-----------------------------------------------------

        'guardar empresa
        If lbid.Text = "" Then
            '********************************************************
            'crear y guardar empresa
            '********************************************************
            modConexionServer.execSql("INSERT INTO empresas (idlicencia, nombrecomercial, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, provincia, pais, cif, nss, telefono,telefono2, fax, " &
                    " email, web, coordenadas, nombre_contacto, cargo_contacto, telefono_contacto, email_contacto, iva, provinciaregistro, irus, tomo, libro, seccion, folio, " &
                    "hoja, inscripcion, fecharegistro, emailservidor, emailservidorImap, emailclave, emailSsl, reg_industrial, modProyectos, modingresos, modHospedaje, modIngPresupuestoExt, calculoServiciosMateriales, modIngAlbaranExt, modIngFacturaExt, sincronizarRecibosContabilidad, modExtintores, modAcademia, modvehiculosLogistica,  modgastos, modalmacen, modrrhh, sincronizarNominasContabilidad, modcontabilidad, modobligaciones, modcomuniaciones, almServicios, almMateriales, almMaquinaria, modeloFactura, modeloAlbaran, rutaLocal, actualizarProductos, inactiva,  " &
                    "hpd_calculoprecio, hpd_codigoArrendador, hpd_usuarioServicio, hpd_contrasenaServicio, hpd_diasPrechekin, tpvImpresora, tpvSecuencia, comprasActualizarTarifa, modContRevisionCuentas, fechaVerifactu, pass_certificado, diasTrabajoMes, jornadaLaboral, bloquearCotejados, idWhatsapp, tokenWhatsapp, contabilizaIa, sincronizado)VALUES (" & IDLICENCIA & ",'" & txtNombreComercial.Text & "','" & txtNombre.Text & "', '" & txtApellido1.Text & "', '" & txtApellido2.Text & "', '" & txtVia.Text & "', '" & txtDireccion.Text & "', '" & txtNumero.Text & "', '" & txtEsc.Text & "', '" & txtPiso.Text & "', '" & txtPuerta.Text & "', '" & txtCp.Text & "', '" & txtMunicipio.Text & "', '" & txtProvincia.Text & "', '" & txtPais.Text & "', '" & txtCif.Text & "', '" & txtNss.Text & "', '" & txtTelefono.Text & "', '" & txtTelefono2.Text & "', '" & txtFax.Text & "','" & txtEmail.Text & "', '" & txtWeb.Text & "', '" & txtCoordenadas.Text & "', '" & txtNombreContacto.Text & "', '" & txtCargoContacto.Text & "', '" & txtTelefonoContacto.Text & "', '" & txtEmailContacto.Text & "', '" & txtTipoIva.Text & "', '" & txtProvinciaRegistro.Text & "', '" & txtIrusRegistro.Text & "', '" & txtTomoRegistro.Text & "' , '" & txtLibroRegistro.Text & "' , '" & txtSeccionRegistro.Text & "' , '" & txtFolioRegistro.Text & "' , '" & txtHojaRegistro.Text & "' , '" & txtInscripcionRegistro.Text & "' , '" & formatoFechaDb(CDate(txtFechaRegistro.Text)) & "', '" & txtEmailServidorSmtp.Text & "', '" & txtEmailServidorImap.Text & "', '" & txtEmailContraseña.Text & "', " & cbCertificadoSsl.Checked & ", '" & txtRegInsdustrial.Text & "', " & cbProyectos.Checked & ", " & cbIngresos.Checked & ", " & chHospedaje.Checked & ", " & chIngPresupuestoExt.Checked & ", " & chCalculoServiciosMateriales.Checked & ", " & chAlbaranExt.Checked & ", " & chFacturaExt.Checked & ", " & chSincronizarRecibosContabilidad.Checked & ", " & cbExtintores.Checked & ", " & cbAcademia.Checked & ", " & chVehiculosLogistica.Checked & ", " & cbGastos.Checked & ", " & cbAlmacen.Checked & ", " & cbRrhh.Checked & ", " & chSincronizarNominasContabilidad.Checked & ", " & chContabilidad.Checked & ", " & cbObligaciones.Checked & ", " & cbComunicaciones.Checked & ", " & chAlmServicios.Checked & ", " & chAlmMatariales.Checked & ", " & chAlmMaquinaria.Checked & ", '" & txtModeloFactura.Text & "', '" & txtModelAlbaran.Text & "', '" & rutaLocal & "', " & cbActualizarProductos.Checked & ", " & chInactiva.Checked & ",  '" & txtCalculoPrecioHpd.Text & "', '" & txtCodigoArrendador.Text & "', '" & txthpdUsuarioServicioWeb.Text & "', '" & txthpdContareñaServicioWeb.Text & "', " & udDiasPrechekin.Value & ", '" & txtTpvImpresora.Text & "', '" & txtSecuenciaTpv.Text & "', " & chCompraActualizarTarifa.Checked & ", " & cbContabilidadRevisionCuentas.Checked & ", " & fechaVerifactu & ", '" & txtPassCertificado.Text & "', " & udDiasTrabajoMes.Value & ", " & udJornadaLaboral.Value & ", " & chBloquearCotejados.Checked & ", '" & txtIdWhatsapp.Text & "', '" & txtTokenWhatsapp.Text & "', " & chContabilizaIa.Checked & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdComunServer)

            'obtener el id
            lbid.Text = modConexionServer.consultar("SELECT Max(empresas.id) AS MaxDeid FROM empresas", bdComunServer).Rows(0)(0)

            '*************************************************************************
            ' guardar cuentas bancarias
            '**********************************************************************

            For i = 0 To lvCuentas.Items.Count - 1
                If lvCuentas.Items(i).SubItems(1).Text <> "" Then
                    modConexionServer.execSql("INSERT INTO cuentasbancarias (idempresa, cuentabanco, sufijo, pordefecto, uid) VALUES (" & lbid.Text & ", '" & lvCuentas.Items(i).SubItems(1).Text.Replace(" ", "") & "', '" & lvCuentas.Items(i).SubItems(2).Text & "', " & lvCuentas.Items(i).SubItems(4).Text & ", '" & lvCuentas.Items(i).SubItems(5).Text & "')", bdComunServer)
                End If
            Next

            '*************************************************************************
            ' guardar actividades
            '**********************************************************************
            Dim epigrafe As String
            Dim clave As String
            Dim tipo As String
            Dim cnae As String
            Dim descripcion As String
            Dim iva As String
            Dim regimen As String
            Dim cuentaIngresos As String
            Dim cuentaGastos As String
            Dim principal As String
            Dim alta As String
            Dim baja As String
            Dim serieabonos As String
            Dim seriepresupuesto As String
            Dim seriealbaran As String
            Dim id As Integer

            Dim digitosNumPresupuesto As Integer
            Dim digitosNumAlbaran As Integer
            Dim digitosNumAbono As Integer
            Dim digitosNumProforma As Integer
            Dim digitosNumFactura As Integer

            Dim serieproforma As String
            Dim seriefactura As String
            Dim logo As String

            For f = 0 To lvActividades.Items.Count - 1
                If lvActividades.Items(f).SubItems(1).Text <> "" Then
                    epigrafe = ""
                    clave = 0
                    descripcion = ""
                    seriefactura = ""
                    principal = ""
                    alta = "NULL"
                    baja = "NULL"
                    id = 0

                    epigrafe = lvActividades.Items(f).SubItems(1).Text
                    clave = lvActividades.Items(f).SubItems(2).Text
                    descripcion = lvActividades.Items(f).SubItems(3).Text
                    seriefactura = lvActividades.Items(f).SubItems(4).Text
                    iva = lvActividades.Items(f).SubItems(5).Text
                    principal = lvActividades.Items(f).SubItems(6).Text
                    If lvActividades.Items(f).SubItems(7).Text <> "" Then alta = "'" & formatoFechaDb(CDate(lvActividades.Items(f).SubItems(7).Text)) & "'"
                    If lvActividades.Items(f).SubItems(8).Text <> "" Then baja = "'" & formatoFechaDb(CDate(lvActividades.Items(f).SubItems(8).Text)) & "'"
                    logo = lvActividades.Items(f).SubItems(9).Text
                    regimen = lvActividades.Items(f).SubItems(10).Text
                    cuentaIngresos = lvActividades.Items(f).SubItems(11).Text
                    cuentaGastos = lvActividades.Items(f).SubItems(12).Text
                    cnae = lvActividades.Items(f).SubItems(13).Text
                    serieabonos = lvActividades.Items(f).SubItems(14).Text
                    seriepresupuesto = lvActividades.Items(f).SubItems(15).Text
                    seriealbaran = lvActividades.Items(f).SubItems(16).Text
                    digitosNumPresupuesto = lvActividades.Items(f).SubItems(17).Text
                    digitosNumAlbaran = lvActividades.Items(f).SubItems(18).Text
                    digitosNumFactura = lvActividades.Items(f).SubItems(19).Text
                    digitosNumAbono = lvActividades.Items(f).SubItems(20).Text
                    serieproforma = lvActividades.Items(f).SubItems(21).Text
                    digitosNumProforma = lvActividades.Items(f).SubItems(22).Text
                    tipo = lvActividades.Items(f).SubItems(23).Text

                    Try
                        modConexionServer.execSql("INSERT INTO empresa_actividades (idempresa, epigrafe, cnae, tipo, clave, descripcion, serieproforma, seriefactura, iva, regimen, cuentaIngresos, cuentaGastos, principal, alta, baja, serieabonos,  seriepresupuesto, seriealbaran, digitosNumPresupuesto, digitosNumAlbaran, digitosNumProforma, digitosNumFactura, digitosNumAbono, sincronizado) VALUES (" & lbid.Text & ", '" & epigrafe & "', '" & cnae & "', '" & tipo & "', " & clave & ", '" & descripcion & "', '" & serieproforma & "', '" & seriefactura & "', '" & iva & "', '" & regimen & "', '" & cuentaIngresos & "','" & cuentaGastos & "', " & principal & ", " & alta & ", " & baja & ", '" & serieabonos & "', '" & seriepresupuesto & "', '" & seriealbaran & "', " & digitosNumPresupuesto & ", " & digitosNumAlbaran & ", " & digitosNumProforma & ", " & digitosNumFactura & ", " & digitosNumAbono & ",  '" & formatoFechaHoraDb(Date.Now) & "')", bdComunServer)
                        ' obtener el id
                        id = modConexionServer.consultar("SELECT Max(id) AS MaxDeid FROM empresa_actividades", bdComunServer).Rows(0)(0)

                        'subir el logo
                        If logo <> "" Then
                            publicarDocumentacion(logo, CInt(lbid.Text), "", "logo_atv" & id)
                        End If

                    Catch ex As Exception

                    End Try

                End If

            Next

            modConexionServer.execSql("INSERT INTO empresa_obligaciones (idempresa, mod_111, mod_115, mod_130, mod_131, mod_190, mod_180, mod_303, mod_309, mod_390, mod_347, mod_349, legalizacion, sii, nombreContacto, apellido1Contacto, apellido2Contacto, viaContacto, direccionContacto, numeroContacto, escaleraContacto, pisoContacto, puertaContacto, codigopostalContacto, poblacionContacto, ProvinciaContacto, PaisContacto, cifContacto, telefono_contacto, email_contacto) VALUES (" & lbid.Text & ", '" & txtPeriodo111.Text & "', '" & txtPeriodo115.Text & "','" & txtPeriodo130.Text & "', '" & txtPeriodo131.Text & "', '" & txtPeriodo190.Text & "','" & txtPeriodo180.Text & "','" & txtPeriodo303.Text & "','" & txtPeriodo309.Text & "','" & txtPeriodo390.Text & "','" & txtPeriodo347.Text & "','" & txtPeriodo349.Text & "', " & cbLegalizacion.Checked & ", " & cbSii.Checked & ",  '" & txtNombreContactoObligaciones.Text & "', '" & txtApellido1ContactoObligaciones.Text & "', '" & txtApellido2ContactoObligaciones.Text & "', '" & txtViaContactoObligaciones.Text & "', '" & txtDireccionContactoObligaciones.Text & "', '" & txtNumeroContactoObligaciones.Text & "', '" & txtEscaleraContactoObligaciones.Text & "', '" & txtPisoContactoObligaciones.Text & "', '" & txtPuertaContactoObligaciones.Text & "', '" & txtCpContactoObligaciones.Text & "', '" & txtPoblacionContactoObligaciones.Text & "', '" & txtProvinciaContactoObligaciones.Text & "', '" & txtPaisContactoObligaciones.Text & "', '" & txtCifContactoObligaciones.Text & "',  '" & txtTelefonoContactoObligaciones.Text & "', '" & txtEmailContactoObligaciones.Text & "')", bdComunServer)
            guardarObligacionesSociedades()


            'guardar locales
            With Me.lvLocal
                Dim _totalLocales As Integer = (.Items.Count - 1)
                For r = 0 To _totalLocales
                    modConexionServer.execSql("INSERT INTO empresa_locales (idempresa, nombrecomercial, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, telefono, telefono2, fax, email, referenciaCatastral, superficie, destino, idArrendador, coordenadas, hpd_codigoestablecimiento) VALUES (" & lbid.Text & ", '" & .Items(r).SubItems(1).Text & "', '" & .Items(r).SubItems(3).Text & "', '" & .Items(r).SubItems(4).Text & "', '" & .Items(r).SubItems(5).Text & "', '" & .Items(r).SubItems(6).Text & "','" & .Items(r).SubItems(7).Text & "', '" & .Items(r).SubItems(8).Text & "', '" & .Items(r).SubItems(9).Text & "', '" & .Items(r).SubItems(10).Text & "', '" & .Items(r).SubItems(11).Text & "','" & .Items(r).SubItems(12).Text & "', '" & .Items(r).SubItems(13).Text & "', '" & .Items(r).SubItems(14).Text & "', '" & .Items(r).SubItems(15).Text & "', '" & .Items(r).SubItems(17).Text & "', '" & .Items(r).SubItems(16).Text & "', '" & .Items(r).SubItems(18).Text & "', '" & .Items(r).SubItems(19).Text & "', '" & .Items(r).SubItems(20).Text & "', '" & .Items(r).SubItems(23).Text & "', '" & .Items(r).SubItems(24).Text & "')", bdComunServer)
                Next
            End With

            'guardar indicando el codigo
            With Me.lvRepresentantes
                Dim _totalRepre As Integer = (.Items.Count - 1)
                For r = 0 To _totalRepre
                    Dim _nombre As String = .Items(r).SubItems(1).Text
                    Dim _apellido1 As String = .Items(r).SubItems(2).Text
                    Dim _apellido2 As String = .Items(r).SubItems(3).Text
                    Dim _cif As String = .Items(r).SubItems(4).Text
                    Dim _via As String = .Items(r).SubItems(5).Text
                    Dim _direccion As String = .Items(r).SubItems(6).Text
                    Dim _numero As String = .Items(r).SubItems(7).Text
                    Dim _escalera As String = .Items(r).SubItems(8).Text
                    Dim _piso As String = .Items(r).SubItems(9).Text
                    Dim _puerta As String = .Items(r).SubItems(10).Text
                    Dim _cp As String = .Items(r).SubItems(11).Text
                    Dim _poblacion As String = .Items(r).SubItems(12).Text
                    Dim _provincia As String = .Items(r).SubItems(13).Text
                    Dim _pais As String = .Items(r).SubItems(14).Text
                    Dim _telefono As String = .Items(r).SubItems(15).Text
                    Dim _telefono2 As String = .Items(r).SubItems(16).Text
                    Dim _fax As String = .Items(r).SubItems(17).Text
                    Dim _email As String = .Items(r).SubItems(18).Text
                    Dim _cargo As String = .Items(r).SubItems(19).Text
                    Dim _participacion As String = "0.00"
                    If .Items(r).SubItems(20).Text <> "" Then _participacion = formatoDecimalDb(.Items(r).SubItems(20).Text)
                    Dim _sexo As String = .Items(r).SubItems(21).Text
                    Dim _tipo As String = .Items(r).SubItems(22).Text
                    Dim _fechaNacimiento As String = "NULL"
                    If .Items(r).SubItems(23).Text <> "" Then _fechaNacimiento = "'" & formatoFechaDb(CDate(.Items(r).SubItems(23).Text)) & "'"

                    modConexionServer.execSql("INSERT INTO empresa_representantes (orden, idempresa, cif, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, provincia, pais, telefono, telefono2, fax, email, cargo, participacion, sexo, tipodocumento, fechanacimiento) VALUES (" & r & ", " & lbid.Text & ",  '" & _cif & "', '" & _nombre & "', '" & _apellido1 & "', '" & _apellido2 & "', '" & _via & "', '" & _direccion & "', '" & _numero & "', '" & _escalera & "', '" & _piso & "', '" & _puerta & "', '" & _cp & "', '" & _poblacion & "', '" & _provincia & "', '" & _pais & "', '" & _telefono & "', '" & _telefono2 & "', '" & _fax & "', '" & _email & "', '" & _cargo & "', '" & _participacion & "', '" & _sexo & "', '" & _tipo & "', " & _fechaNacimiento & ") ", bdComunServer)
                Next
            End With

            'crear permiso
            If RWUSUARIOACTIVO("id") <> 0 Then
                If RWUSUARIOACTIVO("permisoGeneral").ToString.Substring(0, 1) <> "7" Then crearPermiso(lbid.Text)
            End If

            'reconsultar la base de datos de la empresa
            bdEmpresaServer = USUARIOSERVIDOR & "_god_emp" & lbid.Text
        Else
            '*******************************************************************
            ' actualizar empresa 
            ' ************************************************************
            Dim rutaLocalUpdate As String = ""
            If rutaLocal <> "" Then rutaLocalUpdate = " rutaLocal='" & rutaLocal & "',"
            modConexionServer.execSql("UPDATE empresas SET nombrecomercial='" & txtNombreComercial.Text & "', nombre='" & txtNombre.Text & "',  apellido1='" & txtApellido1.Text & "', apellido2='" & txtApellido2.Text & "', via='" & txtVia.Text & "', direccion='" & txtDireccion.Text & "', numero='" & txtNumero.Text & "', escalera='" & txtEsc.Text & "', piso='" & txtPiso.Text & "', puerta='" & txtPuerta.Text & "', codigopostal='" & txtCp.Text & "', poblacion='" & txtMunicipio.Text & "', provincia= '" & txtProvincia.Text & "', pais='" & txtPais.Text & "', cif='" & txtCif.Text & "', nss='" & txtNss.Text & "', telefono='" & txtTelefono.Text & "',telefono2='" & txtTelefono2.Text & "', fax='" & txtFax.Text & "',  email='" & txtEmail.Text & "', web='" & txtWeb.Text & "', coordenadas='" & txtCoordenadas.Text & "', nombre_contacto ='" & txtNombreContacto.Text & "', cargo_contacto='" & txtCargoContacto.Text & "', telefono_contacto='" & txtTelefonoContacto.Text & "', email_contacto='" & txtEmailContacto.Text & "', iva='" & txtTipoIva.Text & "', provinciaregistro='" & txtProvinciaRegistro.Text & "', irus='" & txtIrusRegistro.Text & "', tomo='" & txtTomoRegistro.Text & "', libro='" & txtLibroRegistro.Text & "', seccion='" & txtSeccionRegistro.Text & "', folio='" & txtFolioRegistro.Text & "', hoja='" & txtHojaRegistro.Text & "', inscripcion='" & txtInscripcionRegistro.Text & "', fecharegistro='" & formatoFechaDb(CDate(txtFechaRegistro.Text)) & "', emailservidor= '" & txtEmailServidorSmtp.Text & "',  emailservidorImap= '" & txtEmailServidorImap.Text & "',  emailclave= '" & txtEmailContraseña.Text & "', emailSsl=" & cbCertificadoSsl.Checked & ", reg_industrial='" & txtRegInsdustrial.Text & "', modProyectos=" & cbProyectos.Checked & ", modingresos=" & cbIngresos.Checked & ", modHospedaje=" & chHospedaje.Checked & ", modIngPresupuestoExt=" & chIngPresupuestoExt.Checked & ", calculoServiciosMateriales=" & chCalculoServiciosMateriales.Checked & ", modIngAlbaranExt=" & chAlbaranExt.Checked & ", modIngFacturaExt=" & chFacturaExt.Checked & ", sincronizarRecibosContabilidad=" & chSincronizarRecibosContabilidad.Checked & ", modExtintores=" & cbExtintores.Checked & ", modAcademia=" & cbAcademia.Checked & ", modvehiculosLogistica=" & chVehiculosLogistica.Checked & ",  modgastos=" & cbGastos.Checked & ", modalmacen=" & cbAlmacen.Checked & ",  modrrhh=" & cbRrhh.Checked & ", sincronizarNominasContabilidad=" & chSincronizarNominasContabilidad.Checked & ",  modcontabilidad=" & chContabilidad.Checked & ", modobligaciones=" & cbObligaciones.Checked & ", modcomuniaciones=" & cbComunicaciones.Checked & ", almServicios=" & chAlmServicios.Checked & ", almMateriales=" & chAlmMatariales.Checked & ", almMaquinaria=" & chAlmMaquinaria.Checked & ", modeloFactura='" & txtModeloFactura.Text & "',  modeloAlbaran='" & txtModelAlbaran.Text & "', " & rutaLocalUpdate & " actualizarProductos=" & cbActualizarProductos.Checked & ", inactiva=" & chInactiva.Checked & ", " &
                    "hpd_calculoprecio='" & txtCalculoPrecioHpd.Text & "', hpd_codigoArrendador='" & txtCodigoArrendador.Text & "', hpd_usuarioServicio='" & txthpdUsuarioServicioWeb.Text & "', hpd_contrasenaServicio='" & txthpdContareñaServicioWeb.Text & "', hpd_diasPrechekin=" & udDiasPrechekin.Value & ", tpvImpresora='" & txtTpvImpresora.Text & "', tpvSecuencia='" & txtSecuenciaTpv.Text & "', comprasActualizarTarifa=" & chCompraActualizarTarifa.Checked & ", modContRevisionCuentas=" & cbContabilidadRevisionCuentas.Checked & ", diasTrabajoMes=" & udDiasTrabajoMes.Value & ", jornadaLaboral=" & udJornadaLaboral.Value & ", idlicencia=" & txtLicencia.Text & ", fechaVerifactu=" & fechaVerifactu & ", pass_certificado='" & txtPassCertificado.Text & "', bloquearCotejados=" & chBloquearCotejados.Checked & ", idWhatsapp='" & txtIdWhatsapp.Text & "', tokenWhatsapp='" & txtTokenWhatsapp.Text & "', contabilizaIa=" & chContabilizaIa.Checked & ", sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbid.Text & "", bdComunServer)

            '*************************************************************************
            ' guardar cuentas bancarias
            '**********************************************************************

            For i = 0 To lvCuentas.Items.Count - 1
                If lvCuentas.Items(i).SubItems(0).Text = "" And lvCuentas.Items(i).SubItems(1).Text <> "" Then
                    modConexionServer.execSql("INSERT INTO cuentasbancarias (idempresa, cuentabanco, sufijo, pordefecto, uid) VALUES (" & lbid.Text & ", '" & lvCuentas.Items(i).SubItems(1).Text.Replace(" ", "") & "', '" & lvCuentas.Items(i).SubItems(2).Text & "', " & lvCuentas.Items(i).SubItems(4).Text & ", '" & lvCuentas.Items(i).SubItems(5).Text & "' )", bdComunServer)
                End If
                If lvCuentas.Items(i).SubItems(0).Text <> "" Then
                    If lvCuentas.Items(i).SubItems(1).Text <> "" Then
                        modConexionServer.execSql("UPDATE cuentasbancarias SET cuentabanco='" & lvCuentas.Items(i).SubItems(1).Text.Replace(" ", "") & "', sufijo='" & lvCuentas.Items(i).SubItems(2).Text & "', pordefecto=" & lvCuentas.Items(i).SubItems(4).Text & ", uid='" & lvCuentas.Items(i).SubItems(5).Text & "' WHERE  id=" & lvCuentas.Items(i).SubItems(0).Text & "", bdComunServer)
                    Else
                        modConexionServer.execSql("DELETE FROM cuentasbancarias WHERE  id=" & lvCuentas.Items(i).SubItems(0).Text & "", bdComunServer)
                    End If
                End If
            Next

            For j = 0 To lvActividades.Items.Count - 1
                Dim epigrafe As String = ""
                Dim clave As String = 0
                Dim tipo As String = ""
                Dim cnae As String = ""
                Dim descripcion As String = ""
                Dim iva As String = ""
                Dim regimen As String = ""
                Dim cuentaIngresos As String = ""
                Dim cuentaGastos As String = ""
                Dim principal As String = ""
                Dim alta As String = "Null"
                Dim baja As String = "Null"
                Dim serieabonos As String = ""
                Dim seriepresupuesto As String = ""
                Dim seriealbaran As String = ""
                Dim id As Integer = 0
                Dim digitosNumPresupuesto As Integer
                Dim digitosNumAlbaran As Integer
                Dim digitosNumAbono As Integer
                Dim digitosNumProforma As Integer
                Dim digitosNumFactura As Integer
                Dim serieproforma As String = ""
                Dim seriefactura As String = ""
                Dim logo As String = ""

                epigrafe = lvActividades.Items(j).SubItems(1).Text
                clave = lvActividades.Items(j).SubItems(2).Text
                descripcion = lvActividades.Items(j).SubItems(3).Text
                seriefactura = lvActividades.Items(j).SubItems(4).Text
                iva = lvActividades.Items(j).SubItems(5).Text
                principal = lvActividades.Items(j).SubItems(6).Text
                If lvActividades.Items(j).SubItems(7).Text <> "" Then
                    alta = "'" & formatoFechaDb(CDate(lvActividades.Items(j).SubItems(7).Text)) & "'"
                End If
                If lvActividades.Items(j).SubItems(8).Text <> "" Then
                    baja = "'" & formatoFechaDb(CDate(lvActividades.Items(j).SubItems(8).Text)) & "'"
                Else
                    baja = "NULL"
                End If

                logo = lvActividades.Items(j).SubItems(9).Text
                regimen = lvActividades.Items(j).SubItems(10).Text
                cuentaIngresos = lvActividades.Items(j).SubItems(11).Text
                cuentaGastos = lvActividades.Items(j).SubItems(12).Text
                cnae = lvActividades.Items(j).SubItems(13).Text
                serieabonos = lvActividades.Items(j).SubItems(14).Text
                seriepresupuesto = lvActividades.Items(j).SubItems(15).Text
                seriealbaran = lvActividades.Items(j).SubItems(16).Text

                digitosNumPresupuesto = lvActividades.Items(j).SubItems(17).Text
                digitosNumAlbaran = lvActividades.Items(j).SubItems(18).Text
                digitosNumFactura = lvActividades.Items(j).SubItems(19).Text
                digitosNumAbono = lvActividades.Items(j).SubItems(20).Text
                serieproforma = lvActividades.Items(j).SubItems(21).Text
                digitosNumProforma = lvActividades.Items(j).SubItems(22).Text
                tipo = lvActividades.Items(j).SubItems(23).Text

                If lvActividades.Items(j).SubItems(0).Text = "" And epigrafe <> "" Then
                    modConexionServer.execSql("INSERT INTO empresa_actividades (idempresa, epigrafe, cnae, tipo, clave, descripcion, serieproforma, seriefactura, iva, regimen, cuentaIngresos, cuentaGastos, principal, alta, baja, serieabonos,   seriepresupuesto, seriealbaran, digitosNumPresupuesto, digitosNumAlbaran, digitosNumProforma, digitosNumFactura, digitosNumAbono, sincronizado) VALUES (" & lbid.Text & ", '" & epigrafe & "', '" & cnae & "', '" & tipo & "', " & clave & ", '" & descripcion & "', '" & serieproforma & "', '" & seriefactura & "', '" & iva & "', '" & regimen & "','" & cuentaIngresos & "','" & cuentaGastos & "', " & principal & ", " & alta & ", " & baja & ", '" & serieabonos & "',  '" & seriepresupuesto & "', '" & seriealbaran & "',  " & digitosNumPresupuesto & ", " & digitosNumAlbaran & ", " & digitosNumProforma & ", " & digitosNumFactura & ", " & digitosNumAbono & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdComunServer)
                    'obtener el identificadoer
                    id = modConexionServer.consultar("SELECT id FROM empresa_actividades WHERE idempresa=" & lbid.Text & " AND epigrafe='" & epigrafe & "'", bdComunServer).Rows(0)(0)
                End If
                If lvActividades.Items(j).SubItems(0).Text <> "" Then
                    id = lvActividades.Items(j).SubItems(0).Text
                    If lvActividades.Items(j).SubItems(1).Text <> "" Then
                        modConexionServer.execSql("UPDATE empresa_actividades SET epigrafe='" & epigrafe & "', cnae='" & cnae & "', tipo='" & tipo & "', clave=" & clave & ", descripcion='" & descripcion & "', serieproforma='" & serieproforma & "', seriefactura='" & seriefactura & "', iva='" & iva & "', regimen='" & regimen & "', cuentaIngresos='" & cuentaIngresos & "', cuentaGastos='" & cuentaGastos & "', principal=" & principal & ", alta=" & alta & ", baja=" & baja & ", sincronizado='" & formatoFechaHoraDb(Date.Now) & "', serieabonos='" & serieabonos & "', seriepresupuesto='" & seriepresupuesto & "', seriealbaran='" & seriealbaran & "', digitosNumPresupuesto=" & digitosNumPresupuesto & ", digitosNumAlbaran=" & digitosNumAlbaran & ", digitosNumProforma=" & digitosNumProforma & ", digitosNumFactura=" & digitosNumFactura & ", digitosNumAbono=" & digitosNumAbono & " WHERE  id=" & lvActividades.Items(j).SubItems(0).Text & "", bdComunServer)
                    Else
                        'eliminar actividad
                        modConexionServer.execSql("UPDATE empresa_actividades SET papelera=1 WHERE  id=" & lvActividades.Items(j).SubItems(0).Text & "", bdComunServer)
                    End If
                End If

                'subir el logo
                If logo <> "" Then
                    publicarDocumentacion(logo, CInt(lbid.Text), "", "logo_atv" & id)
                End If
            Next

            If modConexionServer.consultar("SELECT * FROM empresa_obligaciones WHERE idempresa=" & lbid.Text & "", bdComunServer).Rows.Count > 0 Then
                modConexionServer.execSql("UPDATE empresa_obligaciones SET mod_111='" & txtPeriodo111.Text & "', mod_115='" & txtPeriodo115.Text & "', mod_130='" & txtPeriodo130.Text & "', mod_131='" & txtPeriodo131.Text & "', mod_190='" & txtPeriodo190.Text & "', mod_180='" & txtPeriodo180.Text & "', mod_303='" & txtPeriodo303.Text & "', mod_309='" & txtPeriodo309.Text & "', mod_390='" & txtPeriodo390.Text & "', mod_347='" & txtPeriodo347.Text & "', mod_349='" & txtPeriodo349.Text & "', legalizacion=" & cbLegalizacion.Checked & ", sii=" & cbSii.Checked & ", nombreContacto='" & txtNombreContactoObligaciones.Text & "', apellido1Contacto='" & txtApellido1ContactoObligaciones.Text & "', apellido2Contacto='" & txtApellido2ContactoObligaciones.Text & "', viaContacto='" & txtViaContactoObligaciones.Text & "', direccionContacto='" & txtDireccionContactoObligaciones.Text & "', numeroContacto='" & txtNumeroContactoObligaciones.Text & "', escaleraContacto='" & txtEscaleraContactoObligaciones.Text & "', pisoContacto='" & txtPisoContactoObligaciones.Text & "', puertaContacto='" & txtPuertaContactoObligaciones.Text & "', codigopostalContacto='" & txtCpContactoObligaciones.Text & "', poblacionContacto='" & txtPoblacionContactoObligaciones.Text & "', ProvinciaContacto='" & txtProvinciaContactoObligaciones.Text & "', PaisContacto='" & txtPaisContactoObligaciones.Text & "', cifContacto='" & txtCifContactoObligaciones.Text & "',  telefono_contacto='" & txtTelefonoContactoObligaciones.Text & "', email_contacto='" & txtEmailContactoObligaciones.Text & "' WHERE idempresa=" & lbid.Text & " ", bdComunServer)
                guardarObligacionesSociedades()
            Else
                modConexionServer.execSql("INSERT INTO empresa_obligaciones (idempresa, mod_111, mod_115, mod_130, mod_131, mod_190, mod_180, mod_303, mod_309, mod_390, mod_347, mod_349, legalizacion, sii,  nombreContacto, apellido1Contacto, apellido2Contacto, viaContacto, direccionContacto, numeroContacto, escaleraContacto, pisoContacto, puertaContacto, codigopostalContacto, poblacionContacto, ProvinciaContacto, PaisContacto, cifContacto,  telefono_contacto, email_contacto) VALUES (" & lbid.Text & ", '" & txtPeriodo111.Text & "', '" & txtPeriodo115.Text & "','" & txtPeriodo130.Text & "', '" & txtPeriodo131.Text & "', '" & txtPeriodo190.Text & "','" & txtPeriodo180.Text & "','" & txtPeriodo303.Text & "','" & txtPeriodo309.Text & "','" & txtPeriodo390.Text & "','" & txtPeriodo347.Text & "','" & txtPeriodo349.Text & "', " & cbLegalizacion.Checked & ", " & cbSii.Checked & ",  '" & txtNombreContactoObligaciones.Text & "', '" & txtApellido1ContactoObligaciones.Text & "', '" & txtApellido2ContactoObligaciones.Text & "', '" & txtViaContactoObligaciones.Text & "', '" & txtDireccionContactoObligaciones.Text & "', '" & txtNumeroContactoObligaciones.Text & "', '" & txtEscaleraContactoObligaciones.Text & "', '" & txtPisoContactoObligaciones.Text & "', '" & txtPuertaContactoObligaciones.Text & "', '" & txtCpContactoObligaciones.Text & "', '" & txtPoblacionContactoObligaciones.Text & "', '" & txtProvinciaContactoObligaciones.Text & "', '" & txtPaisContactoObligaciones.Text & "', '" & txtCifContactoObligaciones.Text & "',  '" & txtTelefonoContactoObligaciones.Text & "', '" & txtEmailContactoObligaciones.Text & "')", bdComunServer)
                guardarObligacionesSociedades()
            End If

            '*************************************************
            'actualizar o guardar locales
            '#existe local
            '#no existe local
            '*************************************************
            With Me.lvLocal
                'no existe
                For i = 0 To .Items.Count - 1
                    If .Items(i).SubItems(0).Text = "" And .Items(i).SubItems(1).Text <> "" Then
                        modConexionServer.execSql("INSERT INTO empresa_locales (idempresa, nombrecomercial, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, telefono, telefono2, fax, email, referenciaCatastral, superficie, destino, idArrendador, coordenadas, hpd_codigoestablecimiento) VALUES (" & lbid.Text & ", '" & .Items(i).SubItems(1).Text & "', '" & .Items(i).SubItems(3).Text & "', '" & .Items(i).SubItems(4).Text & "', '" & .Items(i).SubItems(5).Text & "', '" & .Items(i).SubItems(6).Text & "','" & .Items(i).SubItems(7).Text & "', '" & .Items(i).SubItems(8).Text & "', '" & .Items(i).SubItems(9).Text & "', '" & .Items(i).SubItems(10).Text & "', '" & .Items(i).SubItems(11).Text & "','" & .Items(i).SubItems(12).Text & "', '" & .Items(i).SubItems(13).Text & "', '" & .Items(i).SubItems(14).Text & "', '" & .Items(i).SubItems(15).Text & "', '" & .Items(i).SubItems(16).Text & "', '" & .Items(i).SubItems(17).Text & "', '" & .Items(i).SubItems(18).Text & "', '" & .Items(i).SubItems(19).Text & "', '" & .Items(i).SubItems(20).Text & "', '" & .Items(i).SubItems(23).Text & "', '" & .Items(i).SubItems(24).Text & "')", bdComunServer)
                    End If

                    If .Items(i).SubItems(0).Text <> "" Then
                        If .Items(i).SubItems(1).Text <> "" Then
                            modConexionServer.execSql("UPDATE empresa_locales SET nombrecomercial='" & .Items(i).SubItems(1).Text & "',  via='" & .Items(i).SubItems(3).Text & "', direccion='" & .Items(i).SubItems(4).Text & "', numero='" & .Items(i).SubItems(5).Text & "', escalera='" & .Items(i).SubItems(6).Text & "', piso='" & .Items(i).SubItems(7).Text & "', puerta= '" & .Items(i).SubItems(8).Text & "', codigopostal='" & .Items(i).SubItems(9).Text & "', poblacion='" & .Items(i).SubItems(10).Text & "', Provincia ='" & .Items(i).SubItems(11).Text & "', Pais='" & .Items(i).SubItems(12).Text & "', telefono= '" & .Items(i).SubItems(13).Text & "', telefono2= '" & .Items(i).SubItems(14).Text & "', fax= '" & .Items(i).SubItems(15).Text & "', email='" & .Items(i).SubItems(16).Text & "', referenciaCatastral='" & .Items(i).SubItems(17).Text & "', superficie='" & .Items(i).SubItems(18).Text & "', destino='" & .Items(i).SubItems(19).Text & "', idArrendador='" & .Items(i).SubItems(20).Text & "', coordenadas='" & .Items(i).SubItems(23).Text & "', hpd_codigoestablecimiento='" & .Items(i).SubItems(24).Text & "' WHERE  id=" & .Items(i).SubItems(0).Text & "", bdComunServer)
                        Else
                            modConexionServer.execSql("DELETE FROM empresa_locales WHERE  id=" & .Items(i).SubItems(0).Text & "", bdComunServer)
                        End If
                    End If
                Next
            End With

            '************************************
            'Representantes
            '*****************************************
            With Me.lvRepresentantes
                Dim _nombre As String
                Dim _apellido1 As String
                Dim _apellido2 As String
                Dim _cif As String
                Dim _via As String
                Dim _direccion As String
                Dim _numero As String
                Dim _escalera As String
                Dim _piso As String
                Dim _puerta As String
                Dim _cp As String
                Dim _poblacion As String
                Dim _provincia As String
                Dim _pais As String
                Dim _telefono As String
                Dim _telefono2 As String
                Dim _fax As String
                Dim _email As String
                Dim _cargo As String
                Dim _participacion As String = "0.00"
                Dim _sexo As String
                Dim _tipo As String

                For i = 0 To .Items.Count - 1
                    _nombre = .Items(i).SubItems(1).Text
                    _apellido1 = .Items(i).SubItems(2).Text
                    _apellido2 = .Items(i).SubItems(3).Text
                    _cif = .Items(i).SubItems(4).Text
                    _via = .Items(i).SubItems(5).Text
                    _direccion = .Items(i).SubItems(6).Text
                    _numero = .Items(i).SubItems(7).Text
                    _escalera = .Items(i).SubItems(8).Text
                    _piso = .Items(i).SubItems(9).Text
                    _puerta = .Items(i).SubItems(10).Text
                    _cp = .Items(i).SubItems(11).Text
                    _poblacion = .Items(i).SubItems(12).Text
                    _provincia = .Items(i).SubItems(13).Text
                    _pais = .Items(i).SubItems(14).Text
                    _telefono = .Items(i).SubItems(15).Text
                    _telefono2 = .Items(i).SubItems(16).Text
                    _fax = .Items(i).SubItems(17).Text
                    _email = .Items(i).SubItems(18).Text
                    _cargo = .Items(i).SubItems(19).Text
                    _participacion = "0.00"
                    If .Items(i).SubItems(20).Text <> "" Then _participacion = formatoDecimalDb(.Items(i).SubItems(20).Text)
                    _sexo = .Items(i).SubItems(21).Text
                    _tipo = .Items(i).SubItems(22).Text
                    Dim _fechaNacimiento As String = "NULL"
                    If .Items(i).SubItems(23).Text <> "" Then _fechaNacimiento = "'" & formatoFechaDb(CDate(.Items(i).SubItems(23).Text)) & "'"


                    'añadir representante
                    If .Items(i).SubItems(0).Text = "" And .Items(i).SubItems(1).Text <> "" Then
                        modConexionServer.execSql("INSERT INTO empresa_representantes (orden, idempresa, cif, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, provincia, pais, telefono, telefono2, fax, email, cargo, participacion, sexo, tipodocumento, fechanacimiento) VALUES (" & i & ", " & lbid.Text & ",  '" & _cif & "', '" & _nombre & "', '" & _apellido1 & "', '" & _apellido2 & "', '" & _via & "', '" & _direccion & "', '" & _numero & "', '" & _escalera & "', '" & _piso & "', '" & _puerta & "', '" & _cp & "', '" & _poblacion & "', '" & _provincia & "', '" & _pais & "', '" & _telefono & "', '" & _telefono2 & "', '" & _fax & "', '" & _email & "', '" & _cargo & "', '" & _participacion & "', '" & _sexo & "', '" & _tipo & "', " & _fechaNacimiento & ") ", bdComunServer)
                    End If
                    If .Items(i).SubItems(0).Text <> "" Then
                        If .Items(i).SubItems(1).Text <> "" Then
                            modConexionServer.execSql("UPDATE empresa_representantes SET orden=" & i & ", cif='" & _cif & "', nombre='" & _nombre & "', apellido1='" & _apellido1 & "', apellido2='" & _apellido2 & "',  via='" & _via & "', direccion='" & _direccion & "', numero='" & _numero & "', escalera='" & _escalera & "', piso='" & _piso & "', puerta= '" & _puerta & "', codigopostal='" & _cp & "', poblacion='" & _poblacion & "', Provincia ='" & _provincia & "', Pais='" & _pais & "', telefono= '" & _telefono & "', telefono2= '" & _telefono2 & "', fax= '" & _fax & "', email='" & _email & "', cargo='" & _cargo & "', participacion='" & _participacion & "', sexo='" & _sexo & "', tipodocumento='" & _tipo & "', fechaNacimiento=" & _fechaNacimiento & " WHERE  id=" & .Items(i).SubItems(0).Text & "", bdComunServer)
                        Else
                            'elimianr
                            modConexionServer.execSql("DELETE FROM empresa_representantes WHERE  id=" & .Items(i).SubItems(0).Text & "", bdComunServer)
                        End If
                    End If

                Next
            End With
        End If

        ' intentar guardar las que faltan
        Dim firmasPendientes As List(Of String) = GuardarFirmasPendientes(CInt(lbid.Text), lvRepresentantes)

        If firmasPendientes.Count > 0 Then
            MsgBox("No se ha podido guardar en el servidor la firma de:" & vbCrLf & vbCrLf &
                    String.Join(vbCrLf, firmasPendientes), MsgBoxStyle.Exclamation, "Firma de representantes")
        End If

        '**************************************************
        'Actualizar el certificado electronico
        '**************************************************
        If txtRutaCertificadoElectronico.Text = "" Then
            Call eliminarCertificadoElectronico(lbid.Text)
        Else
            If txtRutaCertificadoElectronico.Text = ">>>CERTIFICADO EXISTENTE<<<" Then
                'pasar
            Else
                Call subirCertificadoElectronico(lbid.Text, txtRutaCertificadoElectronico.Text)
            End If
        End If

        '***********************
        'SUBIR logos
        '**************************
        If lbRutaCabezeraEmail.Text <> "" Then Call publicarDocumentacion(lbRutaCabezeraEmail.Text, CInt(lbid.Text), "", "cabecera_email")
        If lbRutaPieEmail.Text <> "" Then Call publicarDocumentacion(lbRutaPieEmail.Text, CInt(lbid.Text), "", "pie_email")


        'caturar ls serie
        Dim serie As String = txtSerie.Text

        '***************************************************
        'guardar datos activos
        '***************************************************
        guardarDatos(txtNombre.Text, txtApellido1.Text, txtApellido2.Text, txtVia.Text, txtDireccion.Text, txtNumero.Text, txtEsc.Text, txtPiso.Text, txtPuerta.Text, txtCp.Text, txtMunicipio.Text, txtProvincia.Text, txtPais.Text, txtCif.Text, txtNss.Text, txtTelefono.Text, txtTelefono2.Text, txtFax.Text, txtEmail.Text)

        '***************************************************
        'Generar la configuracion para la empresa
        '***************************************************
        If modConexionApp.consultar("SELECT * FROM config_empresa WHERE id=" & lbid.Text & "").Rows.Count = 0 Then
            modConexionApp.execSql("INSERT INTO config_empresa (id, serie) VALUES (" & lbid.Text & ", '" & serie & "') ")
        Else
            modConexionApp.execSql("UPDATE config_empresa SET serie='" & serie & "' WHERE id=" & lbid.Text)
        End If


        '***************************************
        'actualizar versiones de empresas
        '***************************************
        If actualizarBaseDatos Then
            'revisar la base de datos
            Dim drEmpresa As DataRow = modConexionServer.consultar("SELECT * FROM empresas WHERE id=" & lbid.Text & "", bdComunServer).Rows(0)
            Dim versionServidor As Double = RWCONTROL("version").ToString.Replace(".", ",")
            actualizaBaseEmpresaServer(bdEmpresaServer, versionServidor, drEmpresa, True)
        End If

        Me.Dispose()
    End Sub


End Class
