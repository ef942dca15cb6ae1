' Saves the company shown in this form to the server database. The label lbid holds the company id
' and drives the flow. When lbid is empty, the company is new: the main row is inserted first, and
' its generated id is written into lbid before child rows use it as idempresa. For an existing
' company, each list is reconciled by column 0: no id inserts, an id with a blank key column
' deletes (activities are only flagged), and any other id updates. Pending signatures, the
' certificate, email images, the local series and an optional schema update follow, and the form
' is disposed last.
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
            ' CIF is checked before Nombre, so when both are empty only the CIF message appears
            ' and only that box receives focus.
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
            ' At least one activity and one premises row are required, and the save stops here
            ' before any database work. Unlike the text checks, these messages move focus nowhere.
            MsgBox("Debe dar de alta al menos una actividad", MsgBoxStyle.Information, "Abiso")
            Exit Sub
        ElseIf lvLocal.Items.Count = 0 Then
            MsgBox("Debe dar de alta al menos un local", MsgBoxStyle.Information, "Abiso")
            Exit Sub
        End If

        ' rutaLocal stays empty unless the server setting equals localhost. The update branch
        ' relies on that emptiness to leave the stored path unchanged.
        Dim rutaLocal As String = ""
        If RWCONTROL("servidor") = "localhost" Then
            '*****************************************************
            'obtener ruta local
            '******************************************************
            rutaLocal = My.Application.Info.DirectoryPath
            ' Strips the first two segments of the program folder. For example, C:\Apps\Prog\bin
            ' splits into C:, Apps, Prog and bin. Removing C:\ gives Apps\Prog\bin, removing Apps
            ' gives \Prog\bin, and the next step doubles the separators.
            Dim ruta() As String = rutaLocal.Split("\")
            rutaLocal = rutaLocal.Replace(ruta(0) & "\", "")
            rutaLocal = rutaLocal.Replace(ruta(1), "")
            ' Backslashes are doubled because rutaLocal is pasted inside a quoted literal in the
            ' SQL text, where MySQL reads a single backslash as an escape. Doubled, each pair is
            ' stored as one backslash, so \Prog\bin is saved as typed.
            rutaLocal = rutaLocal.Replace("\", "\\")
        End If

        '-----------------------------------------------------
        'adaptar la fecha de verifactu
        Dim fechaVerifactu As String = "Null"
        ' fechaVerifactu is spliced unquoted. It therefore carries either the bare word Null, read
        ' as SQL NULL, or the formatted date already wrapped in quotes. CDate parses the box with
        ' the current culture and throws on text it cannot read.
        If txtFechaVerifactu.Text <> "" Then fechaVerifactu = "'" & formatoFechaDb(CDate(txtFechaVerifactu.Text)) & "'"
        '-----------------------------------------------------

        'guardar empresa
        If lbid.Text = "" Then
            '********************************************************
            'crear y guardar empresa
            '********************************************************
            lbid.Text = modConexionServer.consultar("INSERT INTO empresas (idlicencia, nombrecomercial, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, provincia, pais, cif, nss, telefono,telefono2, fax, " &
                    " email, web, coordenadas, nombre_contacto, cargo_contacto, telefono_contacto, email_contacto, iva, provinciaregistro, irus, tomo, libro, seccion, folio, " &
                    "hoja, inscripcion, fecharegistro, emailservidor, emailservidorImap, emailclave, emailSsl, reg_industrial, modProyectos, modingresos, modHospedaje, modIngPresupuestoExt, calculoServiciosMateriales, modIngAlbaranExt, modIngFacturaExt, sincronizarRecibosContabilidad, modExtintores, modAcademia, modvehiculosLogistica,  modgastos, modalmacen, modrrhh, sincronizarNominasContabilidad, modcontabilidad, modobligaciones, modcomuniaciones, almServicios, almMateriales, almMaquinaria, modeloFactura, modeloAlbaran, rutaLocal, actualizarProductos, inactiva,  " &
                    "hpd_calculoprecio, hpd_codigoArrendador, hpd_usuarioServicio, hpd_contrasenaServicio, hpd_diasPrechekin, tpvImpresora, tpvSecuencia, comprasActualizarTarifa, modContRevisionCuentas, fechaVerifactu, pass_certificado, diasTrabajoMes, jornadaLaboral, bloquearCotejados, idWhatsapp, tokenWhatsapp, contabilizaIa, sincronizado)VALUES (" & IDLICENCIA & ",@p0,@p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18,@p19, @p20, @p21, @p22, @p23, @p24, @p25, @p26, @p27, @p28, @p29 , @p30 , @p31 , @p32 , @p33 , @p34 , '" & formatoFechaDb(CDate(txtFechaRegistro.Text)) & "', @p35, @p36, @p37, " & cbCertificadoSsl.Checked & ", @p38, " & cbProyectos.Checked & ", " & cbIngresos.Checked & ", " & chHospedaje.Checked & ", " & chIngPresupuestoExt.Checked & ", " & chCalculoServiciosMateriales.Checked & ", " & chAlbaranExt.Checked & ", " & chFacturaExt.Checked & ", " & chSincronizarRecibosContabilidad.Checked & ", " & cbExtintores.Checked & ", " & cbAcademia.Checked & ", " & chVehiculosLogistica.Checked & ", " & cbGastos.Checked & ", " & cbAlmacen.Checked & ", " & cbRrhh.Checked & ", " & chSincronizarNominasContabilidad.Checked & ", " & chContabilidad.Checked & ", " & cbObligaciones.Checked & ", " & cbComunicaciones.Checked & ", " & chAlmServicios.Checked & ", " & chAlmMatariales.Checked & ", " & chAlmMaquinaria.Checked & ", @p39, @p40, '" & rutaLocal & "', " & cbActualizarProductos.Checked & ", " & chInactiva.Checked & ",  @p41, @p42, @p43, @p44, " & udDiasPrechekin.Value & ", @p45, @p46, " & chCompraActualizarTarifa.Checked & ", " & cbContabilidadRevisionCuentas.Checked & ", " & fechaVerifactu & ", @p47, " & udDiasTrabajoMes.Value & ", " & udJornadaLaboral.Value & ", " & chBloquearCotejados.Checked & ", @p48, @p49, " & chContabilizaIa.Checked & ", '" & formatoFechaHoraDb(Date.Now) & "'); SELECT LAST_INSERT_ID() AS Maxid", bdComunServer, txtNombreComercial.Text, txtNombre.Text, txtApellido1.Text, txtApellido2.Text, txtVia.Text, txtDireccion.Text, txtNumero.Text, txtEsc.Text, txtPiso.Text, txtPuerta.Text, txtCp.Text, txtMunicipio.Text, txtProvincia.Text, txtPais.Text, txtCif.Text, txtNss.Text, txtTelefono.Text, txtTelefono2.Text, txtFax.Text, txtEmail.Text, txtWeb.Text, txtCoordenadas.Text, txtNombreContacto.Text, txtCargoContacto.Text, txtTelefonoContacto.Text, txtEmailContacto.Text, txtTipoIva.Text, txtProvinciaRegistro.Text, txtIrusRegistro.Text, txtTomoRegistro.Text, txtLibroRegistro.Text, txtSeccionRegistro.Text, txtFolioRegistro.Text, txtHojaRegistro.Text, txtInscripcionRegistro.Text, txtEmailServidorSmtp.Text, txtEmailServidorImap.Text, txtEmailContraseña.Text, txtRegInsdustrial.Text, txtModeloFactura.Text, txtModelAlbaran.Text, txtCalculoPrecioHpd.Text, txtCodigoArrendador.Text, txthpdUsuarioServicioWeb.Text, txthpdContareñaServicioWeb.Text, txtTpvImpresora.Text, txtSecuenciaTpv.Text, txtPassCertificado.Text, txtIdWhatsapp.Text, txtTokenWhatsapp.Text).Rows(0)("Maxid")

            '*************************************************************************
            ' guardar cuentas bancarias
            '**********************************************************************

            For i = 0 To lvCuentas.Items.Count - 1
                ' By this point lbid holds the Maxid returned by LAST_INSERT_ID from the company
                ' insert, so every child row below links to the new company. Bank rows whose
                ' account column is empty are skipped.
                If lvCuentas.Items(i).SubItems(1).Text <> "" Then
                    ' Spaces are stripped from the account number before it binds as @p0. Column 4
                    ' is spliced unquoted as pordefecto, so it must hold a literal SQL accepts.
                    ' Column 5 is stored as uid.
                    modConexionServer.execSql("INSERT INTO cuentasbancarias (idempresa, cuentabanco, sufijo, pordefecto, uid) VALUES (" & lbid.Text & ", @p0, @p1, " & lvCuentas.Items(i).SubItems(4).Text & ", @p2)", bdComunServer, lvCuentas.Items(i).SubItems(1).Text.Replace(" ", ""), lvCuentas.Items(i).SubItems(2).Text, lvCuentas.Items(i).SubItems(5).Text)
                End If
            Next

            '*************************************************************************
            ' guardar actividades
            '**********************************************************************
            Dim epigrafe As String
            ' These variables are declared once outside the activity loop and reused by every row.
            ' That is why the loop body resets several of them before reading the cells.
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
                    ' Resets come first so a row never inherits the previous activity's values.
                    ' alta and baja restart as the SQL word NULL and stay that way unless their
                    ' cell has a date.
                    epigrafe = ""
                    ' Assigning 0 to a String stores the text 0. clave is later spliced unquoted,
                    ' so column 2 must hold numeric text.
                    clave = 0
                    descripcion = ""
                    seriefactura = ""
                    principal = ""
                    alta = "NULL"
                    baja = "NULL"
                    id = 0

                    ' Activity columns are laid out as follows. Column 1 is epigrafe, 2 clave, 3
                    ' descripcion, 4 the invoice series, 5 iva, 6 principal, and 7 and 8 the alta
                    ' and baja dates. Column 9 is the logo path, 10 regimen, 11 and 12 the income
                    ' and expense accounts, 13 cnae, and 14 to 16 the credit, quote and delivery
                    ' series. Columns 17 to 20 and 22 are digit counts, 21 is the proforma series
                    ' and 23 is tipo. The update branch reads the same map.
                    epigrafe = lvActividades.Items(f).SubItems(1).Text
                    clave = lvActividades.Items(f).SubItems(2).Text
                    descripcion = lvActividades.Items(f).SubItems(3).Text
                    seriefactura = lvActividades.Items(f).SubItems(4).Text
                    iva = lvActividades.Items(f).SubItems(5).Text
                    ' principal is spliced unquoted into the insert, so column 6 must hold a
                    ' literal SQL can take as a value.
                    principal = lvActividades.Items(f).SubItems(6).Text
                    ' Dates from columns 7 and 8 are parsed with CDate, re-formatted by
                    ' formatoFechaDb and wrapped in quotes, because they are pasted straight into
                    ' the SQL rather than bound.
                    If lvActividades.Items(f).SubItems(7).Text <> "" Then alta = "'" & formatoFechaDb(CDate(lvActividades.Items(f).SubItems(7).Text)) & "'"
                    If lvActividades.Items(f).SubItems(8).Text <> "" Then baja = "'" & formatoFechaDb(CDate(lvActividades.Items(f).SubItems(8).Text)) & "'"
                    ' Column 9 holds a local file path for the activity logo. An empty cell means
                    ' nothing is uploaded for that row.
                    logo = lvActividades.Items(f).SubItems(9).Text
                    regimen = lvActividades.Items(f).SubItems(10).Text
                    cuentaIngresos = lvActividades.Items(f).SubItems(11).Text
                    cuentaGastos = lvActividades.Items(f).SubItems(12).Text
                    cnae = lvActividades.Items(f).SubItems(13).Text
                    serieabonos = lvActividades.Items(f).SubItems(14).Text
                    seriepresupuesto = lvActividades.Items(f).SubItems(15).Text
                    seriealbaran = lvActividades.Items(f).SubItems(16).Text
                    ' The digit-count cells are converted to Integer implicitly. An empty or
                    ' non-numeric cell throws here, outside the Try below, so the exception leaves
                    ' gravarEmpresa before the remaining activities and the later sections run.
                    digitosNumPresupuesto = lvActividades.Items(f).SubItems(17).Text
                    digitosNumAlbaran = lvActividades.Items(f).SubItems(18).Text
                    digitosNumFactura = lvActividades.Items(f).SubItems(19).Text
                    digitosNumAbono = lvActividades.Items(f).SubItems(20).Text
                    serieproforma = lvActividades.Items(f).SubItems(21).Text
                    digitosNumProforma = lvActividades.Items(f).SubItems(22).Text
                    tipo = lvActividades.Items(f).SubItems(23).Text

                    ' The Try covers only the insert and the logo upload of this one activity. If
                    ' either throws, the exception is dropped and the loop moves on to the next
                    ' row.
                    Try
                        ' The batch ends with SELECT LAST_INSERT_ID(), so Maxid in the first
                        ' returned row is the new activity id. The 13 text values bind as @p0 to
                        ' @p12 in column order.
                        id = modConexionServer.consultar("INSERT INTO empresa_actividades (idempresa, epigrafe, cnae, tipo, clave, descripcion, serieproforma, seriefactura, iva, regimen, cuentaIngresos, cuentaGastos, principal, alta, baja, serieabonos,  seriepresupuesto, seriealbaran, digitosNumPresupuesto, digitosNumAlbaran, digitosNumProforma, digitosNumFactura, digitosNumAbono, sincronizado) VALUES (" & lbid.Text & ", @p0, @p1, @p2, " & clave & ", @p3, @p4, @p5, @p6, @p7, @p8,@p9, " & principal & ", " & alta & ", " & baja & ", @p10, @p11, @p12, " & digitosNumPresupuesto & ", " & digitosNumAlbaran & ", " & digitosNumProforma & ", " & digitosNumFactura & ", " & digitosNumAbono & ",  '" & formatoFechaHoraDb(Date.Now) & "'); SELECT LAST_INSERT_ID() AS Maxid", bdComunServer, epigrafe, cnae, tipo, descripcion, serieproforma, seriefactura, iva, regimen, cuentaIngresos, cuentaGastos, serieabonos, seriepresupuesto, seriealbaran).Rows(0)("Maxid")

                        'subir el logo
                        If logo <> "" Then
                            ' Logo files are named after the activity id and published under the
                            ' company id from lbid. For example, activity 57 gives the name
                            ' logo_atv57.
                            publicarDocumentacion(logo, CInt(lbid.Text), "", "logo_atv" & id)
                        End If

                    Catch ex As Exception

                    End Try

                End If

            Next

            ' The obligations row is inserted once for a new company. legalizacion and sii are
            ' spliced as the True or False text of their check boxes, which SQL reads as boolean
            ' literals. The 27 text fields bind as @p0 to @p26.
            modConexionServer.execSql("INSERT INTO empresa_obligaciones (idempresa, mod_111, mod_115, mod_130, mod_131, mod_190, mod_180, mod_303, mod_309, mod_390, mod_347, mod_349, legalizacion, sii, nombreContacto, apellido1Contacto, apellido2Contacto, viaContacto, direccionContacto, numeroContacto, escaleraContacto, pisoContacto, puertaContacto, codigopostalContacto, poblacionContacto, ProvinciaContacto, PaisContacto, cifContacto, telefono_contacto, email_contacto) VALUES (" & lbid.Text & ", @p0, @p1,@p2, @p3, @p4,@p5,@p6,@p7,@p8,@p9,@p10, " & cbLegalizacion.Checked & ", " & cbSii.Checked & ",  @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, @p20, @p21, @p22, @p23, @p24,  @p25, @p26)", bdComunServer, txtPeriodo111.Text, txtPeriodo115.Text, txtPeriodo130.Text, txtPeriodo131.Text, txtPeriodo190.Text, txtPeriodo180.Text, txtPeriodo303.Text, txtPeriodo309.Text, txtPeriodo390.Text, txtPeriodo347.Text, txtPeriodo349.Text, txtNombreContactoObligaciones.Text, txtApellido1ContactoObligaciones.Text, txtApellido2ContactoObligaciones.Text, txtViaContactoObligaciones.Text, txtDireccionContactoObligaciones.Text, txtNumeroContactoObligaciones.Text, txtEscaleraContactoObligaciones.Text, txtPisoContactoObligaciones.Text, txtPuertaContactoObligaciones.Text, txtCpContactoObligaciones.Text, txtPoblacionContactoObligaciones.Text, txtProvinciaContactoObligaciones.Text, txtPaisContactoObligaciones.Text, txtCifContactoObligaciones.Text, txtTelefonoContactoObligaciones.Text, txtEmailContactoObligaciones.Text)
            ' Called only after the obligations row has been written. The update branch keeps the
            ' same order in both of its paths.
            guardarObligacionesSociedades()


            'guardar locales
            With Me.lvLocal
                ' For a new company, every premises row is inserted, with no check on column 1.
                ' The required-row test at the start guarantees this loop runs at least once.
                Dim _totalLocales As Integer = (.Items.Count - 1)
                For r = 0 To _totalLocales
                    ' Cells map with gaps. Column 1 fills nombrecomercial, columns 3 to 20 fill
                    ' via through idArrendador, and columns 23 and 24 fill coordenadas and
                    ' hpd_codigoestablecimiento. Columns 2, 21 and 22 are not stored, giving 21
                    ' parameters in all.
                    modConexionServer.execSql("INSERT INTO empresa_locales (idempresa, nombrecomercial, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, telefono, telefono2, fax, email, referenciaCatastral, superficie, destino, idArrendador, coordenadas, hpd_codigoestablecimiento) VALUES (" & lbid.Text & ", @p0, @p1, @p2, @p3, @p4,@p5, @p6, @p7, @p8, @p9,@p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, @p20)", bdComunServer, .Items(r).SubItems(1).Text, .Items(r).SubItems(3).Text, .Items(r).SubItems(4).Text, .Items(r).SubItems(5).Text, .Items(r).SubItems(6).Text, .Items(r).SubItems(7).Text, .Items(r).SubItems(8).Text, .Items(r).SubItems(9).Text, .Items(r).SubItems(10).Text, .Items(r).SubItems(11).Text, .Items(r).SubItems(12).Text, .Items(r).SubItems(13).Text, .Items(r).SubItems(14).Text, .Items(r).SubItems(15).Text, .Items(r).SubItems(16).Text, .Items(r).SubItems(17).Text, .Items(r).SubItems(18).Text, .Items(r).SubItems(19).Text, .Items(r).SubItems(20).Text, .Items(r).SubItems(23).Text, .Items(r).SubItems(24).Text)
                Next
            End With

            'guardar indicando el codigo
            With Me.lvRepresentantes
                ' Representatives are inserted with orden set to the list position r. The first
                ' row gets 0, so the stored order follows the list as displayed.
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
                    ' participacion defaults to 0.00 when the cell is blank. Otherwise
                    ' formatoDecimalDb converts the cell to its database form before it binds as
                    ' @p19.
                    If .Items(r).SubItems(20).Text <> "" Then _participacion = formatoDecimalDb(.Items(r).SubItems(20).Text)
                    Dim _sexo As String = .Items(r).SubItems(21).Text
                    Dim _tipo As String = .Items(r).SubItems(22).Text
                    Dim _fechaNacimiento As String = "NULL"
                    ' fechanacimiento is spliced, not bound. It is either the word NULL or a
                    ' CDate-parsed date formatted and quoted.
                    If .Items(r).SubItems(23).Text <> "" Then _fechaNacimiento = "'" & formatoFechaDb(CDate(.Items(r).SubItems(23).Text)) & "'"

                    ' The 22 text values bind in the order of the column list, so cif goes first
                    ' as @p0 even though nombre is read first from the row.
                    modConexionServer.execSql("INSERT INTO empresa_representantes (orden, idempresa, cif, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, provincia, pais, telefono, telefono2, fax, email, cargo, participacion, sexo, tipodocumento, fechanacimiento) VALUES (" & r & ", " & lbid.Text & ",  @p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, @p20, @p21, " & _fechaNacimiento & ") ", bdComunServer, _cif, _nombre, _apellido1, _apellido2, _via, _direccion, _numero, _escalera, _piso, _puerta, _cp, _poblacion, _provincia, _pais, _telefono, _telefono2, _fax, _email, _cargo, _participacion, _sexo, _tipo)
                Next
            End With

            'crear permiso
            If RWUSUARIOACTIVO("id") <> 0 Then
                ' A permission is created only when the active user's id is not 0 and
                ' permisoGeneral does not start with the character 7. It runs after all child rows
                ' exist and uses the new id in lbid.
                If RWUSUARIOACTIVO("permisoGeneral").ToString.Substring(0, 1) <> "7" Then crearPermiso(lbid.Text)
            End If

            'reconsultar la base de datos de la empresa
            bdEmpresaServer = USUARIOSERVIDOR & "_god_emp" & lbid.Text
        Else
            '*******************************************************************
            ' actualizar empresa 
            ' ************************************************************
            Dim rutaLocalUpdate As String = ""
            ' The leading space and trailing comma let the fragment slot in just before
            ' actualizarProductos. When rutaLocal is empty, nothing is added and the stored path
            ' keeps its value.
            If rutaLocal <> "" Then rutaLocalUpdate = " rutaLocal='" & rutaLocal & "',"
            ' Parameters @p0 to @p49 take the same 50 boxes, in the same order, as the insert.
            ' Unlike the insert, idlicencia comes from txtLicencia and is spliced unquoted.
            ' sincronizado is reset to the current time on every save.
            modConexionServer.execSql("UPDATE empresas SET nombrecomercial=@p0, nombre=@p1,  apellido1=@p2, apellido2=@p3, via=@p4, direccion=@p5, numero=@p6, escalera=@p7, piso=@p8, puerta=@p9, codigopostal=@p10, poblacion=@p11, provincia= @p12, pais=@p13, cif=@p14, nss=@p15, telefono=@p16,telefono2=@p17, fax=@p18,  email=@p19, web=@p20, coordenadas=@p21, nombre_contacto =@p22, cargo_contacto=@p23, telefono_contacto=@p24, email_contacto=@p25, iva=@p26, provinciaregistro=@p27, irus=@p28, tomo=@p29, libro=@p30, seccion=@p31, folio=@p32, hoja=@p33, inscripcion=@p34, fecharegistro='" & formatoFechaDb(CDate(txtFechaRegistro.Text)) & "', emailservidor= @p35,  emailservidorImap= @p36,  emailclave= @p37, emailSsl=" & cbCertificadoSsl.Checked & ", reg_industrial=@p38, modProyectos=" & cbProyectos.Checked & ", modingresos=" & cbIngresos.Checked & ", modHospedaje=" & chHospedaje.Checked & ", modIngPresupuestoExt=" & chIngPresupuestoExt.Checked & ", calculoServiciosMateriales=" & chCalculoServiciosMateriales.Checked & ", modIngAlbaranExt=" & chAlbaranExt.Checked & ", modIngFacturaExt=" & chFacturaExt.Checked & ", sincronizarRecibosContabilidad=" & chSincronizarRecibosContabilidad.Checked & ", modExtintores=" & cbExtintores.Checked & ", modAcademia=" & cbAcademia.Checked & ", modvehiculosLogistica=" & chVehiculosLogistica.Checked & ",  modgastos=" & cbGastos.Checked & ", modalmacen=" & cbAlmacen.Checked & ",  modrrhh=" & cbRrhh.Checked & ", sincronizarNominasContabilidad=" & chSincronizarNominasContabilidad.Checked & ",  modcontabilidad=" & chContabilidad.Checked & ", modobligaciones=" & cbObligaciones.Checked & ", modcomuniaciones=" & cbComunicaciones.Checked & ", almServicios=" & chAlmServicios.Checked & ", almMateriales=" & chAlmMatariales.Checked & ", almMaquinaria=" & chAlmMaquinaria.Checked & ", modeloFactura=@p39,  modeloAlbaran=@p40, " & rutaLocalUpdate & " actualizarProductos=" & cbActualizarProductos.Checked & ", inactiva=" & chInactiva.Checked & ", " &
                    "hpd_calculoprecio=@p41, hpd_codigoArrendador=@p42, hpd_usuarioServicio=@p43, hpd_contrasenaServicio=@p44, hpd_diasPrechekin=" & udDiasPrechekin.Value & ", tpvImpresora=@p45, tpvSecuencia=@p46, comprasActualizarTarifa=" & chCompraActualizarTarifa.Checked & ", modContRevisionCuentas=" & cbContabilidadRevisionCuentas.Checked & ", diasTrabajoMes=" & udDiasTrabajoMes.Value & ", jornadaLaboral=" & udJornadaLaboral.Value & ", idlicencia=" & txtLicencia.Text & ", fechaVerifactu=" & fechaVerifactu & ", pass_certificado=@p47, bloquearCotejados=" & chBloquearCotejados.Checked & ", idWhatsapp=@p48, tokenWhatsapp=@p49, contabilizaIa=" & chContabilizaIa.Checked & ", sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbid.Text & "", bdComunServer, txtNombreComercial.Text, txtNombre.Text, txtApellido1.Text, txtApellido2.Text, txtVia.Text, txtDireccion.Text, txtNumero.Text, txtEsc.Text, txtPiso.Text, txtPuerta.Text, txtCp.Text, txtMunicipio.Text, txtProvincia.Text, txtPais.Text, txtCif.Text, txtNss.Text, txtTelefono.Text, txtTelefono2.Text, txtFax.Text, txtEmail.Text, txtWeb.Text, txtCoordenadas.Text, txtNombreContacto.Text, txtCargoContacto.Text, txtTelefonoContacto.Text, txtEmailContacto.Text, txtTipoIva.Text, txtProvinciaRegistro.Text, txtIrusRegistro.Text, txtTomoRegistro.Text, txtLibroRegistro.Text, txtSeccionRegistro.Text, txtFolioRegistro.Text, txtHojaRegistro.Text, txtInscripcionRegistro.Text, txtEmailServidorSmtp.Text, txtEmailServidorImap.Text, txtEmailContraseña.Text, txtRegInsdustrial.Text, txtModeloFactura.Text, txtModelAlbaran.Text, txtCalculoPrecioHpd.Text, txtCodigoArrendador.Text, txthpdUsuarioServicioWeb.Text, txthpdContareñaServicioWeb.Text, txtTpvImpresora.Text, txtSecuenciaTpv.Text, txtPassCertificado.Text, txtIdWhatsapp.Text, txtTokenWhatsapp.Text)

            '*************************************************************************
            ' guardar cuentas bancarias
            '**********************************************************************

            For i = 0 To lvCuentas.Items.Count - 1
                ' Column 0 holds the id of an existing account row. A row with no id but an
                ' account number is inserted exactly as in the new-company branch. A row with
                ' neither is ignored.
                If lvCuentas.Items(i).SubItems(0).Text = "" And lvCuentas.Items(i).SubItems(1).Text <> "" Then
                    modConexionServer.execSql("INSERT INTO cuentasbancarias (idempresa, cuentabanco, sufijo, pordefecto, uid) VALUES (" & lbid.Text & ", @p0, @p1, " & lvCuentas.Items(i).SubItems(4).Text & ", @p2 )", bdComunServer, lvCuentas.Items(i).SubItems(1).Text.Replace(" ", ""), lvCuentas.Items(i).SubItems(2).Text, lvCuentas.Items(i).SubItems(5).Text)
                End If
                ' An existing account whose number was cleared in the list is deleted outright.
                ' Otherwise all its stored fields are overwritten from the row.
                If lvCuentas.Items(i).SubItems(0).Text <> "" Then
                    If lvCuentas.Items(i).SubItems(1).Text <> "" Then
                        modConexionServer.execSql("UPDATE cuentasbancarias SET cuentabanco=@p0, sufijo=@p1, pordefecto=" & lvCuentas.Items(i).SubItems(4).Text & ", uid=@p2 WHERE  id=" & lvCuentas.Items(i).SubItems(0).Text & "", bdComunServer, lvCuentas.Items(i).SubItems(1).Text.Replace(" ", ""), lvCuentas.Items(i).SubItems(2).Text, lvCuentas.Items(i).SubItems(5).Text)
                    Else
                        modConexionServer.execSql("DELETE FROM cuentasbancarias WHERE  id=" & lvCuentas.Items(i).SubItems(0).Text & "", bdComunServer)
                    End If
                End If
            Next

            ' Here the variables are declared inside the loop, so each activity starts from fresh
            ' defaults. There is no Try, so an exception in any activity leaves gravarEmpresa.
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
                    ' baja is set back to NULL for a row whose column 8 is empty, matching the
                    ' default above.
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

                ' A new activity is a row with no id and a non-empty epigrafe. This insert returns
                ' no id, so the next statement looks it up by company and epigrafe. Rows(0) takes
                ' the first match, so two activities sharing an epigrafe resolve to the same id.
                If lvActividades.Items(j).SubItems(0).Text = "" And epigrafe <> "" Then
                    modConexionServer.execSql("INSERT INTO empresa_actividades (idempresa, epigrafe, cnae, tipo, clave, descripcion, serieproforma, seriefactura, iva, regimen, cuentaIngresos, cuentaGastos, principal, alta, baja, serieabonos,   seriepresupuesto, seriealbaran, digitosNumPresupuesto, digitosNumAlbaran, digitosNumProforma, digitosNumFactura, digitosNumAbono, sincronizado) VALUES (" & lbid.Text & ", @p0, @p1, @p2, " & clave & ", @p3, @p4, @p5, @p6, @p7,@p8,@p9, " & principal & ", " & alta & ", " & baja & ", @p10,  @p11, @p12,  " & digitosNumPresupuesto & ", " & digitosNumAlbaran & ", " & digitosNumProforma & ", " & digitosNumFactura & ", " & digitosNumAbono & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdComunServer, epigrafe, cnae, tipo, descripcion, serieproforma, seriefactura, iva, regimen, cuentaIngresos, cuentaGastos, serieabonos, seriepresupuesto, seriealbaran)
                    'obtener el identificadoer
                    id = modConexionServer.consultar("SELECT id FROM empresa_actividades WHERE idempresa=" & lbid.Text & " AND epigrafe=@p0", bdComunServer, epigrafe).Rows(0)(0)
                End If
                ' For an existing activity, the id comes from column 0 and is used for the logo
                ' name. Clearing its epigrafe sets papelera=1 rather than deleting the row, unlike
                ' accounts, premises and representatives.
                If lvActividades.Items(j).SubItems(0).Text <> "" Then
                    id = lvActividades.Items(j).SubItems(0).Text
                    If lvActividades.Items(j).SubItems(1).Text <> "" Then
                        ' Every column is rewritten and sincronizado is refreshed to now. clave,
                        ' principal, the dates and the digit counts are spliced, while the 13 text
                        ' values bind as @p0 to @p12.
                        modConexionServer.execSql("UPDATE empresa_actividades SET epigrafe=@p0, cnae=@p1, tipo=@p2, clave=" & clave & ", descripcion=@p3, serieproforma=@p4, seriefactura=@p5, iva=@p6, regimen=@p7, cuentaIngresos=@p8, cuentaGastos=@p9, principal=" & principal & ", alta=" & alta & ", baja=" & baja & ", sincronizado='" & formatoFechaHoraDb(Date.Now) & "', serieabonos=@p10, seriepresupuesto=@p11, seriealbaran=@p12, digitosNumPresupuesto=" & digitosNumPresupuesto & ", digitosNumAlbaran=" & digitosNumAlbaran & ", digitosNumProforma=" & digitosNumProforma & ", digitosNumFactura=" & digitosNumFactura & ", digitosNumAbono=" & digitosNumAbono & " WHERE  id=" & lvActividades.Items(j).SubItems(0).Text & "", bdComunServer, epigrafe, cnae, tipo, descripcion, serieproforma, seriefactura, iva, regimen, cuentaIngresos, cuentaGastos, serieabonos, seriepresupuesto, seriealbaran)
                    Else
                        'eliminar actividad
                        modConexionServer.execSql("UPDATE empresa_actividades SET papelera=1 WHERE  id=" & lvActividades.Items(j).SubItems(0).Text & "", bdComunServer)
                    End If
                End If

                'subir el logo
                If logo <> "" Then
                    ' The logo is uploaded for any row with a path, using whichever id was
                    ' resolved above for that row.
                    publicarDocumentacion(logo, CInt(lbid.Text), "", "logo_atv" & id)
                End If
            Next

            ' A company may not have an obligations row yet, so the result of this query decides
            ' between UPDATE and INSERT. In both cases guardarObligacionesSociedades runs after
            ' the row is written.
            If modConexionServer.consultar("SELECT * FROM empresa_obligaciones WHERE idempresa=" & lbid.Text & "", bdComunServer).Rows.Count > 0 Then
                modConexionServer.execSql("UPDATE empresa_obligaciones SET mod_111=@p0, mod_115=@p1, mod_130=@p2, mod_131=@p3, mod_190=@p4, mod_180=@p5, mod_303=@p6, mod_309=@p7, mod_390=@p8, mod_347=@p9, mod_349=@p10, legalizacion=" & cbLegalizacion.Checked & ", sii=" & cbSii.Checked & ", nombreContacto=@p11, apellido1Contacto=@p12, apellido2Contacto=@p13, viaContacto=@p14, direccionContacto=@p15, numeroContacto=@p16, escaleraContacto=@p17, pisoContacto=@p18, puertaContacto=@p19, codigopostalContacto=@p20, poblacionContacto=@p21, ProvinciaContacto=@p22, PaisContacto=@p23, cifContacto=@p24,  telefono_contacto=@p25, email_contacto=@p26 WHERE idempresa=" & lbid.Text & " ", bdComunServer, txtPeriodo111.Text, txtPeriodo115.Text, txtPeriodo130.Text, txtPeriodo131.Text, txtPeriodo190.Text, txtPeriodo180.Text, txtPeriodo303.Text, txtPeriodo309.Text, txtPeriodo390.Text, txtPeriodo347.Text, txtPeriodo349.Text, txtNombreContactoObligaciones.Text, txtApellido1ContactoObligaciones.Text, txtApellido2ContactoObligaciones.Text, txtViaContactoObligaciones.Text, txtDireccionContactoObligaciones.Text, txtNumeroContactoObligaciones.Text, txtEscaleraContactoObligaciones.Text, txtPisoContactoObligaciones.Text, txtPuertaContactoObligaciones.Text, txtCpContactoObligaciones.Text, txtPoblacionContactoObligaciones.Text, txtProvinciaContactoObligaciones.Text, txtPaisContactoObligaciones.Text, txtCifContactoObligaciones.Text, txtTelefonoContactoObligaciones.Text, txtEmailContactoObligaciones.Text)
                guardarObligacionesSociedades()
            Else
                modConexionServer.execSql("INSERT INTO empresa_obligaciones (idempresa, mod_111, mod_115, mod_130, mod_131, mod_190, mod_180, mod_303, mod_309, mod_390, mod_347, mod_349, legalizacion, sii,  nombreContacto, apellido1Contacto, apellido2Contacto, viaContacto, direccionContacto, numeroContacto, escaleraContacto, pisoContacto, puertaContacto, codigopostalContacto, poblacionContacto, ProvinciaContacto, PaisContacto, cifContacto,  telefono_contacto, email_contacto) VALUES (" & lbid.Text & ", @p0, @p1,@p2, @p3, @p4,@p5,@p6,@p7,@p8,@p9,@p10, " & cbLegalizacion.Checked & ", " & cbSii.Checked & ",  @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, @p20, @p21, @p22, @p23, @p24,  @p25, @p26)", bdComunServer, txtPeriodo111.Text, txtPeriodo115.Text, txtPeriodo130.Text, txtPeriodo131.Text, txtPeriodo190.Text, txtPeriodo180.Text, txtPeriodo303.Text, txtPeriodo309.Text, txtPeriodo390.Text, txtPeriodo347.Text, txtPeriodo349.Text, txtNombreContactoObligaciones.Text, txtApellido1ContactoObligaciones.Text, txtApellido2ContactoObligaciones.Text, txtViaContactoObligaciones.Text, txtDireccionContactoObligaciones.Text, txtNumeroContactoObligaciones.Text, txtEscaleraContactoObligaciones.Text, txtPisoContactoObligaciones.Text, txtPuertaContactoObligaciones.Text, txtCpContactoObligaciones.Text, txtPoblacionContactoObligaciones.Text, txtProvinciaContactoObligaciones.Text, txtPaisContactoObligaciones.Text, txtCifContactoObligaciones.Text, txtTelefonoContactoObligaciones.Text, txtEmailContactoObligaciones.Text)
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
                    ' Premises follow the same id rule as bank accounts. No id plus a name
                    ' inserts, an id with a cleared name deletes, and any other id updates. The
                    ' cell-to-column mapping matches the new-company insert.
                    If .Items(i).SubItems(0).Text = "" And .Items(i).SubItems(1).Text <> "" Then
                        modConexionServer.execSql("INSERT INTO empresa_locales (idempresa, nombrecomercial, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, telefono, telefono2, fax, email, referenciaCatastral, superficie, destino, idArrendador, coordenadas, hpd_codigoestablecimiento) VALUES (" & lbid.Text & ", @p0, @p1, @p2, @p3, @p4,@p5, @p6, @p7, @p8, @p9,@p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, @p20)", bdComunServer, .Items(i).SubItems(1).Text, .Items(i).SubItems(3).Text, .Items(i).SubItems(4).Text, .Items(i).SubItems(5).Text, .Items(i).SubItems(6).Text, .Items(i).SubItems(7).Text, .Items(i).SubItems(8).Text, .Items(i).SubItems(9).Text, .Items(i).SubItems(10).Text, .Items(i).SubItems(11).Text, .Items(i).SubItems(12).Text, .Items(i).SubItems(13).Text, .Items(i).SubItems(14).Text, .Items(i).SubItems(15).Text, .Items(i).SubItems(16).Text, .Items(i).SubItems(17).Text, .Items(i).SubItems(18).Text, .Items(i).SubItems(19).Text, .Items(i).SubItems(20).Text, .Items(i).SubItems(23).Text, .Items(i).SubItems(24).Text)
                    End If

                    If .Items(i).SubItems(0).Text <> "" Then
                        If .Items(i).SubItems(1).Text <> "" Then
                            ' The update binds the same 21 cells as the insert. The id in column 0
                            ' and the skipped columns 2, 21 and 22 are never written.
                            modConexionServer.execSql("UPDATE empresa_locales SET nombrecomercial=@p0,  via=@p1, direccion=@p2, numero=@p3, escalera=@p4, piso=@p5, puerta= @p6, codigopostal=@p7, poblacion=@p8, Provincia =@p9, Pais=@p10, telefono= @p11, telefono2= @p12, fax= @p13, email=@p14, referenciaCatastral=@p15, superficie=@p16, destino=@p17, idArrendador=@p18, coordenadas=@p19, hpd_codigoestablecimiento=@p20 WHERE  id=" & .Items(i).SubItems(0).Text & "", bdComunServer, .Items(i).SubItems(1).Text, .Items(i).SubItems(3).Text, .Items(i).SubItems(4).Text, .Items(i).SubItems(5).Text, .Items(i).SubItems(6).Text, .Items(i).SubItems(7).Text, .Items(i).SubItems(8).Text, .Items(i).SubItems(9).Text, .Items(i).SubItems(10).Text, .Items(i).SubItems(11).Text, .Items(i).SubItems(12).Text, .Items(i).SubItems(13).Text, .Items(i).SubItems(14).Text, .Items(i).SubItems(15).Text, .Items(i).SubItems(16).Text, .Items(i).SubItems(17).Text, .Items(i).SubItems(18).Text, .Items(i).SubItems(19).Text, .Items(i).SubItems(20).Text, .Items(i).SubItems(23).Text, .Items(i).SubItems(24).Text)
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
                ' Declared once for the loop. participacion is reset to 0.00 on every row, so a
                ' blank cell never keeps the previous representative's share; the other fields are
                ' reassigned each time.
                Dim _participacion As String = "0.00"
                Dim _sexo As String
                Dim _tipo As String

                ' orden is written from the list position i on both insert and update, so
                ' reordering rows in the list renumbers them. Rows being deleted still occupy a
                ' position, which leaves gaps in orden.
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
                        modConexionServer.execSql("INSERT INTO empresa_representantes (orden, idempresa, cif, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, provincia, pais, telefono, telefono2, fax, email, cargo, participacion, sexo, tipodocumento, fechanacimiento) VALUES (" & i & ", " & lbid.Text & ",  @p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, @p20, @p21, " & _fechaNacimiento & ") ", bdComunServer, _cif, _nombre, _apellido1, _apellido2, _via, _direccion, _numero, _escalera, _piso, _puerta, _cp, _poblacion, _provincia, _pais, _telefono, _telefono2, _fax, _email, _cargo, _participacion, _sexo, _tipo)
                    End If
                    If .Items(i).SubItems(0).Text <> "" Then
                        If .Items(i).SubItems(1).Text <> "" Then
                            ' fechaNacimiento is spliced as NULL or a quoted date, so clearing the
                            ' date in the list stores NULL for that representative.
                            modConexionServer.execSql("UPDATE empresa_representantes SET orden=" & i & ", cif=@p0, nombre=@p1, apellido1=@p2, apellido2=@p3,  via=@p4, direccion=@p5, numero=@p6, escalera=@p7, piso=@p8, puerta= @p9, codigopostal=@p10, poblacion=@p11, Provincia =@p12, Pais=@p13, telefono= @p14, telefono2= @p15, fax= @p16, email=@p17, cargo=@p18, participacion=@p19, sexo=@p20, tipodocumento=@p21, fechaNacimiento=" & _fechaNacimiento & " WHERE  id=" & .Items(i).SubItems(0).Text & "", bdComunServer, _cif, _nombre, _apellido1, _apellido2, _via, _direccion, _numero, _escalera, _piso, _puerta, _cp, _poblacion, _provincia, _pais, _telefono, _telefono2, _fax, _email, _cargo, _participacion, _sexo, _tipo)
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

        ' GuardarFirmasPendientes runs for new and existing companies alike, using the final id.
        ' Each name it returns is shown on its own line in a single warning, and the save carries
        ' on.
        If firmasPendientes.Count > 0 Then
            MsgBox("No se ha podido guardar en el servidor la firma de:" & vbCrLf & vbCrLf &
                    String.Join(vbCrLf, firmasPendientes), MsgBoxStyle.Exclamation, "Firma de representantes")
        End If

        '**************************************************
        'Actualizar el certificado electronico
        '**************************************************
        If txtRutaCertificadoElectronico.Text = "" Then
            ' An empty certificate path removes the stored certificate for this company.
            Call eliminarCertificadoElectronico(lbid.Text)
        Else
            ' The marker text >>>CERTIFICADO EXISTENTE<<< leaves the stored certificate as it is.
            If txtRutaCertificadoElectronico.Text = ">>>CERTIFICADO EXISTENTE<<<" Then
                'pasar
            Else
                ' Any other text is treated as a file path and uploaded as this company's
                ' certificate.
                Call subirCertificadoElectronico(lbid.Text, txtRutaCertificadoElectronico.Text)
            End If
        End If

        '***********************
        'SUBIR logos
        '**************************
        If lbRutaCabezeraEmail.Text <> "" Then Call publicarDocumentacion(lbRutaCabezeraEmail.Text, CInt(lbid.Text), "", "cabecera_email")
        ' The email header and footer images are published only when a path was chosen. They go
        ' under the fixed names cabecera_email and pie_email for this company.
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
            ' config_empresa is reached through modConexionApp, which takes a positional ?
            ' placeholder instead of @pN. A row keyed by the company id is created on the first
            ' save, and later saves only update its serie. The value was read from txtSerie before
            ' guardarDatos ran.
            modConexionApp.execSql("INSERT INTO config_empresa (id, serie) VALUES (" & lbid.Text & ", ?) ", serie)
        Else
            modConexionApp.execSql("UPDATE config_empresa SET serie=? WHERE id=" & lbid.Text, serie)
        End If


        '***************************************
        'actualizar versiones de empresas
        '***************************************
        If actualizarBaseDatos Then
            'revisar la base de datos
            Dim drEmpresa As DataRow = modConexionServer.consultar("SELECT * FROM empresas WHERE id=" & lbid.Text & "", bdComunServer).Rows(0)
            ' The version text has its dots turned into commas and is converted to Double using
            ' the current culture. For example, 3.25 becomes 3,25 and reads as 3.25 where the
            ' comma is the decimal separator.
            Dim versionServidor As Double = RWCONTROL("version").ToString.Replace(".", ",")
            ' The freshly read company row and the version go to actualizaBaseEmpresaServer.
            ' bdEmpresaServer was rebuilt from the new id in the insert branch; for an existing
            ' company it keeps the value it already held.
            actualizaBaseEmpresaServer(bdEmpresaServer, versionServidor, drEmpresa, True)
        End If

        ' Disposing closes the form only when every step above has completed. The validation exits
        ' return before reaching this line.
        Me.Dispose()
    End Sub


End Class
