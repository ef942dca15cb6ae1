' Turns a stored budget into a delivery note, an invoice or a proforma, then opens the new
' document in its editor. Each generar routine loads the budget together with its local client,
' its client and its activity's series. If no local client is set, it shows the client list, saves
' the picked id from the shared idclientelocal field onto the budget, and calls itself again.
' Otherwise it numbers the new document within its series and year, inserts the header, reads back
' the new id, and copies every budget line under that id. The abrir routines choose the standard
' or the Ext editor from a company flag, load the record and show it modally.
Imports MySql.Data.MySqlClient

Module modPresupuesto
    ''' <summary>
    ''' Shared by the three generar routines and the client list dialog. It holds the budget's local
    ''' client id. After frmListadoClientes closes, a nonzero value is taken as the client picked
    ''' there. Being module-level, it keeps its value between calls.
    ''' </summary>
    Friend idclientelocal As Integer
    ''' <summary>
    ''' Copies budget idPresupuesto into a new ing_albaranes row plus ing_albaranespartidas rows,
    ''' then opens the note. The budget must exist and its idactividad must match an activity row.
    ''' The activity join is an inner JOIN, so otherwise there is no Rows(0) to read.
    ''' </summary>
    Friend Sub generarAlbaran(ByVal idPresupuesto As Integer)
        ' A zero id is treated as "no budget" and nothing is done.
        If idPresupuesto = 0 Then Exit Sub

        ' The activity table sits in the USUARIOSERVIDOR_god_comun schema and is joined across
        ' databases over the company connection. The client tables are LEFT JOINed, so a budget
        ' without a local client still returns a row, with idClienteCliente, nombrecomercial and
        ' cif as DBNull.
        Dim pres As DataRow = consultar("SELECT ing_presupuestos.*, ing_clientes_locales.idcliente idClienteCliente, ing_clientes_locales.nombrecomercial, ing_clientes.cif, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.seriealbaran " &
                                        "FROM ing_presupuestos JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades ON ing_presupuestos.idactividad= " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.id " &
                                        "LEFT JOIN ing_clientes_locales ON ing_presupuestos.idclientelocal=ing_clientes_locales.id " &
                                        "LEFT JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id " &
                                        "WHERE ing_presupuestos.id=" & idPresupuesto & "", bdEmpresaServer).Rows(0)
        ' Zero here means the budget has no local client yet.
        idclientelocal = pres("idclientelocal")
        If idclientelocal = 0 Then
            With frmListadoClientes
                ' lbDestino tells the shared client list which caller opened it. ShowDialog blocks
                ' until the list is closed.
                .lbDestino.Text = "presupuesto_GenerarDocumento"
                .ShowDialog()
                ' An Integer used as a condition is True for any nonzero value. This branch
                ' therefore runs only when a client was picked; if the list is closed with the
                ' field still 0, nothing is created.
                If idclientelocal Then
                    ' The client is saved on the budget before recursing. The second call reloads
                    ' a row whose idclientelocal is now nonzero, so it goes straight to the Else
                    ' branch.
                    execSql("UPDATE ing_presupuestos SET idclientelocal =" & idclientelocal & " WHERE ing_presupuestos.id =" & idPresupuesto & "", bdEmpresaServer)
                    generarAlbaran(idPresupuesto)
                End If
            End With
        Else
            ' Only obra and detalle are checked for DBNull in this routine. idClienteCliente, cif,
            ' nombrecomercial and the amounts are converted directly to their variable types.
            Dim idCliente As Integer = pres("idClienteCliente")
            ' fecha is today's date passed through formatoFechaDb. ano limits the numbering query
            ' to the current calendar year.
            Dim fecha As String = formatoFechaDb(Date.Now.ToShortDateString)
            Dim ano As Integer = Date.Now.Year
            ' Underscores are removed from the configured series; for example, a seriealbaran of
            ' A_ becomes A. The stripped value is used both to filter the numbering and as the
            ' stored serie.
            Dim serie As String = pres("seriealbaran").ToString.Replace("_", "")
            Dim numero As Integer = 1
            ' The next number is one past the highest numero among this series' notes dated in the
            ' current year with papelera=0. Example: if series A holds 1 to 7 this year, maxNumero
            ' is 8. If there are none, MAX gives NULL and numero stays 1, so numbering restarts
            ' each year.
            Dim datosserie As DataTable = consultar("SELECT MAX(numero)+1 maxNumero FROM ing_albaranes WHERE fecha BETWEEN '" & ano & "-01-1' AND '" & ano & "-12-31' AND serie='" & escaparSql(serie) & "'  AND papelera=0", bdEmpresaServer)
            If datosserie.Rows.Count > 0 Then
                ' An aggregate query returns one row even with no matches, so the IsDBNull test is
                ' what detects an empty series.
                If Not IsDBNull(datosserie.Rows(0)("maxNumero")) Then numero = datosserie.Rows(0)("maxNumero")
            End If
            Dim cif As String = pres("cif")
            Dim cliente As String = pres("nombrecomercial")
            Dim obra As String = ""
            ' A NULL obra on the budget is stored as an empty string.
            If Not IsDBNull(pres("obra")) Then obra = pres("obra")
            ' Header amounts are copied as stored on the budget, not recalculated from its lines.
            Dim base As String = formatoDecimalDb(pres("base"))
            Dim iva As String = formatoDecimalDb(pres("iva"))
            Dim recargo As String = formatoDecimalDb(pres("recargo"))
            Dim retencion As String = formatoDecimalDb(pres("retencion"))
            Dim total As String = formatoDecimalDb(pres("total"))
            Dim observaciones As String = ""
            ' Every new delivery note starts with estado PTE DE FACTURAR, situacion Pte de cobro
            ' and empty observaciones.
            Dim estado As String = "PTE DE FACTURAR"

            Dim situacion As String = "Pte de cobro"
            Dim idActividad As Integer = pres("idactividad")
            ' sincronizado is stamped with the current date and time.
            Dim sincronizado As String = formatoFechaHoraDb(Date.Now)
            ' Text taken from the budget or client goes through escaparSql before being placed
            ' inside single quotes. Ids are concatenated bare, and the formatted amounts and fixed
            ' strings are quoted as they are.
            Dim sql As String = "INSERT INTO ing_albaranes (fecha, numero, serie, idcliente, idclientelocal, cif, cliente, obra, base, iva, recargo, retencion, total, observaciones, estado, situacion, idactividad, sincronizado) VALUES ( '" & fecha & "', " & numero & ", '" & escaparSql(serie) & "', " & idCliente & ", " & idclientelocal & ", '" & escaparSql(cif) & "', '" & escaparSql(cliente) & "', '" & escaparSql(obra) & "', '" & base & "', '" & iva & "', '" & recargo & "', '" & retencion & "', '" & total & "', '" & observaciones & "', '" & estado & "', '" & situacion & "', " & idActividad & ", '" & sincronizado & "')"
            ' The new delivery note's id is the one this same connection has just inserted.
            Dim idalbaran As Integer = consultar(sql & "; SELECT LAST_INSERT_ID() AS Maxid", bdEmpresaServer).Rows(0)("Maxid")
            ' orden follows the order in which these rows come back, starting at 0.
            Dim partidas As DataTable = consultar("SELECT * FROM ing_presupuestospartidas WHERE idpresupuesto=" & idPresupuesto & "", bdEmpresaServer)
            For ii As Integer = 0 To partidas.Rows.Count - 1
                ' Example: the third row read gets orden 2.
                Dim orden As Integer = ii
                ' Delivery note lines are not linked to a product: idproducto is 0, caducidad is
                ' NULL and lote is empty.
                Dim idProducto As Integer = 0
                Dim referencia As String = partidas.Rows(ii)("referencia")
                Dim concepto As String = partidas.Rows(ii)("concepto")
                Dim detalle As String = ""
                ' A NULL detalle becomes an empty string; referencia and concepto are converted
                ' directly.
                If Not IsDBNull(partidas.Rows(ii)("detalle")) Then detalle = partidas.Rows(ii)("detalle")
                ' Line amounts are copied from the budget line through formatoDecimalDb, the same
                ' as the header.
                Dim cantidad As String = formatoDecimalDb(partidas.Rows(ii)("cantidad"))
                Dim precio As String = formatoDecimalDb(partidas.Rows(ii)("precio"))
                Dim subtotal As String = formatoDecimalDb(partidas.Rows(ii)("subtotal"))
                Dim dto As String = formatoDecimalDb(partidas.Rows(ii)("dto"))
                Dim total2 As String = formatoDecimalDb(partidas.Rows(ii)("total"))
                Dim iva2 As String = formatoDecimalDb(partidas.Rows(ii)("iva"))
                Dim cuotaiva As String = formatoDecimalDb(partidas.Rows(ii)("cuotaiva"))
                Dim retencion2 As String = formatoDecimalDb(partidas.Rows(ii)("retencion"))
                Dim cuotaretencion As String = formatoDecimalDb(partidas.Rows(ii)("cuotaretencion"))
                ' idalbaran ties every copied line to the header inserted above.
                Dim sql2 As String = "INSERT INTO ing_albaranespartidas (orden, idalbaran, idproducto, referencia, concepto, detalle, caducidad, lote, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion) VALUES (" & orden & ", " & idalbaran & ", " & idProducto & ", '" & escaparSql(referencia) & "', '" & escaparSql(concepto) & "', '" & escaparSql(detalle) & "', NULL, '', '" & cantidad & "', '" & precio & "', '" & subtotal & "', '" & dto & "', '" & total2 & "', '" & iva2 & "', '" & cuotaiva & "', '" & retencion2 & "', '" & cuotaretencion & "')"
                ' Each line is a separate statement, and this routine opens no transaction around
                ' them. An error partway leaves the header and any earlier lines already written.
                execSql(sql2, bdEmpresaServer)
            Next
            ' Opens the new note for its activity; this call returns only after the modal editor
            ' closes.
            abrirAlbaran(idActividad, idalbaran)
        End If
    End Sub
    ''' <summary>
    ''' Opens delivery note idAlbaran in one of two editors, chosen by the active company's
    ''' modIngAlbaranExt flag. Both editors are prepared the same way: id, activities, optional swap
    ''' of the number and series boxes, load, uncheck chBloqueo, show modally.
    ''' </summary>
    Private Sub abrirAlbaran(ByVal idactividad As Integer, ByVal idAlbaran As Integer)

        ' The company row is read from the common database by IDEMPRESAACTIVA, and Rows(0)
        ' requires that row to exist.
        Dim empresa As DataRow = consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA & "", bdComunServer).Rows(0)
        ' Left/right placement is decided from the activity's seriealbaran setting. The serie
        ' read below is not used later in this routine.
        Dim numeroIzquierda As Boolean = serieIquierda(idactividad, "seriealbaran")

        Dim datosActividad As DataTable = consultar("SELECT * FROM empresa_actividades WHERE id=" & idactividad & "", bdComunServer)
        Dim serie As String = ""
        If datosActividad.Rows.Count > 0 Then serie = datosActividad.Rows(0)("seriepresupuesto")

        ' The flag is used directly as a condition: true selects frmEditarAlbaranExt, anything
        ' else frmEditarAlbaran.
        If empresa("modIngAlbaranExt") Then
            With frmEditarAlbaranExt
                .Text = "Modificar Albaran"
                ' The id and the activity list are set on the form before cargarAlbaran is called.
                .lbId.Text = idAlbaran
                .cargarActividades(idactividad)
                ' Swapping the two Left values trades the boxes' horizontal positions. For
                ' example, number at 10 and series at 80 become 80 and 10, so the number ends up
                ' on the left side where the series was.
                If numeroIzquierda Then
                    Dim sw As Integer = .txtNumero.Left
                    Dim sw2 As Integer = .txtSerie.Left
                    .txtNumero.Left = sw2
                    .txtSerie.Left = sw
                End If
                .cargarAlbaran()
                ' chBloqueo is cleared just before showing, so the note opens with that box
                ' unchecked.
                .chBloqueo.Checked = False
                .ShowDialog()
            End With
        Else
            ' Same sequence for the standard editor, which receives the id through lbidAlbaran
            ' instead of lbId.
            With frmEditarAlbaran
                .Text = "Modificar Albaran"
                .lbidAlbaran.Text = idAlbaran
                .cargarActividades(idactividad)


                If numeroIzquierda Then
                    Dim sw As Integer = .txtNumero.Left
                    Dim sw2 As Integer = .txtSerie.Left
                    .txtNumero.Left = sw2
                    .txtSerie.Left = sw
                End If

                .cargarAlbaran()
                .chBloqueo.Checked = False
                .ShowDialog()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Same flow as generarAlbaran, but targets ing_facturas and ing_facturaspartidas and uses the
    ''' activity's seriefactura. The invoice also takes the client's payment terms and the active
    ''' user's id, and the new id is found by a separate query instead of LAST_INSERT_ID.
    ''' </summary>
    Friend Sub generarFactura(ByVal idPresupuesto As Integer)
        If idPresupuesto = 0 Then Exit Sub

        ' Besides seriefactura, this query pulls the client's payment method, number of payments,
        ' four pago fields, IBAN and imprimircuentaempresa flag from ing_clientes. They are
        ' aliased with a Cliente suffix.
        Dim pres As DataRow = consultar("SELECT ing_presupuestos.*, ing_clientes_locales.idcliente idClienteCliente, ing_clientes_locales.nombrecomercial, ing_clientes.cif, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.seriefactura, ing_clientes.formapago formapagoCliente, ing_clientes.numpagos numpagosCliente, ing_clientes.pago1 pago1Cliente, ing_clientes.pago2 pago2Cliente, ing_clientes.pago3 pago3Cliente, ing_clientes.pago4 pago4Cliente, ing_clientes.iban ibanCliente, ing_clientes.imprimircuentaempresa imprimircuentaempresaCliente " &
                                        "FROM ing_presupuestos JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades ON ing_presupuestos.idactividad= " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.id " &
                                        "LEFT JOIN ing_clientes_locales ON ing_presupuestos.idclientelocal=ing_clientes_locales.id " &
                                        "LEFT JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id " &
                                        "WHERE ing_presupuestos.id=" & idPresupuesto & "", bdEmpresaServer).Rows(0)
        idclientelocal = pres("idclientelocal")
        ' Same client-selection step as for delivery notes; after saving the pick, the method
        ' calls itself and takes the Else branch.
        If idclientelocal = 0 Then
            With frmListadoClientes
                .lbDestino.Text = "presupuesto_GenerarDocumento"
                .ShowDialog()
                If idclientelocal Then
                    execSql("UPDATE ing_presupuestos SET idclientelocal =" & idclientelocal & " WHERE ing_presupuestos.id =" & idPresupuesto & "", bdEmpresaServer)
                    generarFactura(idPresupuesto)
                End If
            End With
        Else
            Dim idCliente As Integer = pres("idClienteCliente")
            Dim fecha As String = formatoFechaDb(Date.Now.ToShortDateString)
            Dim ano As Integer = Date.Now.Year
            ' Underscores are stripped from seriefactura, as for delivery notes.
            Dim serie As String = pres("seriefactura").ToString.Replace("_", "")
            Dim numero As Integer = 1
            ' Invoice numbers follow the same rule over ing_facturas: highest numero plus one for
            ' this series in the current year with papelera=0, or 1 if there is none.
            Dim datosserie As DataTable = consultar("SELECT MAX(numero)+1 maxNumero FROM ing_facturas WHERE fecha BETWEEN '" & ano & "-01-1' AND '" & ano & "-12-31' AND serie='" & escaparSql(serie) & "' AND papelera=0", bdEmpresaServer)
            If datosserie.Rows.Count > 0 Then
                If Not IsDBNull(datosserie.Rows(0)("maxNumero")) Then numero = datosserie.Rows(0)("maxNumero")
            End If
            Dim cif As String = pres("cif")
            Dim cliente As String = pres("nombrecomercial")
            Dim obra As String = ""
            If Not IsDBNull(pres("obra")) Then obra = pres("obra")
            Dim base As String = formatoDecimalDb(pres("base"))
            Dim iva As String = formatoDecimalDb(pres("iva"))
            Dim recargo As String = formatoDecimalDb(pres("recargo"))
            Dim retencion As String = formatoDecimalDb(pres("retencion"))
            Dim total As String = formatoDecimalDb(pres("total"))
            ' Payment terms come from the client record, not from the budget. They are converted
            ' directly, so each must be non-NULL in ing_clientes.
            Dim formapago As String = pres("formapagoCliente")
            Dim numpagos As Integer = pres("numpagosCliente")
            Dim pago1 As String = pres("pago1Cliente")
            Dim pago2 As String = pres("pago2Cliente")
            Dim pago3 As String = pres("pago3Cliente")
            Dim pago4 As String = pres("pago4Cliente")
            Dim iban As String = pres("ibanCliente")
            Dim imprimircuentaempresa As Boolean = pres("imprimircuentaempresaCliente")
            ' A new invoice starts with no VAT exemption (id 0, empty text), empty observaciones,
            ' and contabilizado, declarada and papelera at 0.
            Dim idExencionIva As Integer = 0
            Dim exencionIva As String = ""
            Dim observaciones As String = ""
            Dim idActividad As Integer = pres("idactividad")
            Dim contabilizado As Integer = 0
            Dim declarada As Integer = 0
            ' The active user's id is stored on the invoice and reused below to locate it.
            Dim idUsuario As Integer = RWUSUARIOACTIVO("id")
            Dim papelera As Integer = 0
            Dim sincronizado As String = formatoFechaHoraDb(Date.Now)
            ' imprimircuentaempresa is a Boolean concatenated without quotes, so it is written as
            ' True or False, which MySQL reads as boolean literals. contabilizado and declarada go
            ' in as quoted numbers.
            Dim sql As String = "INSERT INTO ing_facturas (fecha, numero, serie, idcliente, cif, cliente, obra, base, iva, recargo, retencion, total, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, idExencionIva, exencionIva, observaciones, idactividad, contabilizado, declarada, idusuario, papelera, sincronizado) VALUES ('" & fecha & "', " & numero & ", '" & escaparSql(serie) & "', " & idCliente & ", '" & escaparSql(cif) & "', '" & escaparSql(cliente) & "', '" & escaparSql(obra) & "', '" & base & "', '" & iva & "', '" & recargo & "', '" & retencion & "', '" & total & "', '" & escaparSql(formapago) & "', " & numpagos & ", '" & escaparSql(pago1) & "', '" & escaparSql(pago2) & "', '" & escaparSql(pago3) & "', '" & escaparSql(pago4) & "', '" & escaparSql(iban) & "', " & imprimircuentaempresa & ", " & idExencionIva & ", '" & exencionIva & "', '" & observaciones & "', " & idActividad & ", '" & contabilizado & "', '" & declarada & "', " & idUsuario & ", " & papelera & ", '" & sincronizado & "')"
            execSql(sql, bdEmpresaServer)
            ' The invoice id is taken as the highest ing_facturas id among the active user's rows,
            ' read after the insert.
            Dim idFactura As Integer = consultar("SELECT Max(ing_facturas.id) AS Maxid FROM ing_facturas WHERE idusuario=" & idUsuario & "", bdEmpresaServer).Rows(0)("Maxid")
            Dim partidas As DataTable = consultar("SELECT * FROM ing_presupuestospartidas WHERE idpresupuesto=" & idPresupuesto & "", bdEmpresaServer)
            For ii As Integer = 0 To partidas.Rows.Count - 1
                Dim orden As Integer = ii
                Dim referencia As String = partidas.Rows(ii)("referencia")
                Dim concepto As String = partidas.Rows(ii)("concepto")
                Dim detalle As String = ""
                If Not IsDBNull(partidas.Rows(ii)("detalle")) Then detalle = partidas.Rows(ii)("detalle")
                Dim cantidad As String = formatoDecimalDb(partidas.Rows(ii)("cantidad"))
                Dim precio As String = formatoDecimalDb(partidas.Rows(ii)("precio"))
                Dim subtotal As String = formatoDecimalDb(partidas.Rows(ii)("subtotal"))
                Dim dto As String = formatoDecimalDb(partidas.Rows(ii)("dto"))
                Dim total2 As String = formatoDecimalDb(partidas.Rows(ii)("total"))
                Dim iva2 As String = formatoDecimalDb(partidas.Rows(ii)("iva"))
                Dim cuotaiva As String = formatoDecimalDb(partidas.Rows(ii)("cuotaiva"))
                Dim retencion2 As String = formatoDecimalDb(partidas.Rows(ii)("retencion"))
                Dim cuotaretencion As String = formatoDecimalDb(partidas.Rows(ii)("cuotaretencion"))
                ' Each copied line records where it came from: origen presupuesto and idorigen set
                ' to the budget id.
                Dim origen As String = "presupuesto"
                Dim idOrigen As Integer = idPresupuesto
                ' Unlike delivery note lines, invoice lines have no idproducto, caducidad or lote
                ' columns here.
                Dim sql2 As String = "INSERT INTO ing_facturaspartidas (orden, idFactura, referencia, concepto, detalle, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion, origen, idorigen) VALUES (" & orden & ", " & idFactura & ", '" & escaparSql(referencia) & "', '" & escaparSql(concepto) & "', '" & escaparSql(detalle) & "', '" & cantidad & "', '" & precio & "', '" & subtotal & "', '" & dto & "', '" & total2 & "', '" & iva2 & "', '" & cuotaiva & "', '" & retencion2 & "', '" & cuotaretencion & "', '" & origen & "', " & idOrigen & ")"
                execSql(sql2, bdEmpresaServer)
            Next
            ' Opens the new invoice and returns when its modal editor closes.
            abrirFactura(idActividad, idFactura)
        End If
    End Sub
    ''' <summary>
    ''' Mirrors generarFactura column for column, but writes to ing_proformas and
    ''' ing_proformapartidas and uses the activity's serieproforma.
    ''' </summary>
    Friend Sub generarProforma(ByVal idPresupuesto As Integer)
        If idPresupuesto = 0 Then Exit Sub

        Dim pres As DataRow = consultar("SELECT ing_presupuestos.*, ing_clientes_locales.idcliente idClienteCliente, ing_clientes_locales.nombrecomercial, ing_clientes.cif, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.serieproforma, ing_clientes.formapago formapagoCliente, ing_clientes.numpagos numpagosCliente, ing_clientes.pago1 pago1Cliente, ing_clientes.pago2 pago2Cliente, ing_clientes.pago3 pago3Cliente, ing_clientes.pago4 pago4Cliente, ing_clientes.iban ibanCliente, ing_clientes.imprimircuentaempresa imprimircuentaempresaCliente " &
                                        "FROM ing_presupuestos JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades ON ing_presupuestos.idactividad= " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.id " &
                                        "LEFT JOIN ing_clientes_locales ON ing_presupuestos.idclientelocal=ing_clientes_locales.id " &
                                        "LEFT JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id " &
                                        "WHERE ing_presupuestos.id=" & idPresupuesto & "", bdEmpresaServer).Rows(0)
        idclientelocal = pres("idclientelocal")
        If idclientelocal = 0 Then
            With frmListadoClientes
                .lbDestino.Text = "presupuesto_GenerarDocumento"
                .ShowDialog()
                ' A nonzero pick from the client list is saved on the budget, and the routine
                ' restarts with it.
                If idclientelocal Then
                    execSql("UPDATE ing_presupuestos SET idclientelocal =" & idclientelocal & " WHERE ing_presupuestos.id =" & idPresupuesto & "", bdEmpresaServer)
                    generarProforma(idPresupuesto)
                End If
            End With
        Else
            Dim idCliente As Integer = pres("idClienteCliente")
            Dim fecha As String = formatoFechaDb(Date.Now.ToShortDateString)
            Dim ano As Integer = Date.Now.Year
            Dim serie As String = pres("serieproforma").ToString.Replace("_", "")
            Dim numero As Integer = 1
            ' Proforma numbering runs over ing_proformas: highest numero plus one for this series
            ' in the current year with papelera=0, or 1 if there is none.
            Dim datosserie As DataTable = consultar("SELECT MAX(numero)+1 maxNumero FROM ing_proformas WHERE fecha BETWEEN '" & ano & "-01-1' AND '" & ano & "-12-31' AND serie='" & escaparSql(serie) & "' AND papelera=0", bdEmpresaServer)
            If datosserie.Rows.Count > 0 Then
                If Not IsDBNull(datosserie.Rows(0)("maxNumero")) Then numero = datosserie.Rows(0)("maxNumero")
            End If
            Dim cif As String = pres("cif")
            Dim cliente As String = pres("nombrecomercial")
            Dim obra As String = ""
            If Not IsDBNull(pres("obra")) Then obra = pres("obra")
            Dim base As String = formatoDecimalDb(pres("base"))
            Dim iva As String = formatoDecimalDb(pres("iva"))
            Dim recargo As String = formatoDecimalDb(pres("recargo"))
            Dim retencion As String = formatoDecimalDb(pres("retencion"))
            Dim total As String = formatoDecimalDb(pres("total"))
            Dim formapago As String = pres("formapagoCliente")
            Dim numpagos As Integer = pres("numpagosCliente")
            Dim pago1 As String = pres("pago1Cliente")
            Dim pago2 As String = pres("pago2Cliente")
            Dim pago3 As String = pres("pago3Cliente")
            Dim pago4 As String = pres("pago4Cliente")
            Dim iban As String = pres("ibanCliente")
            Dim imprimircuentaempresa As Boolean = pres("imprimircuentaempresaCliente")
            Dim idExencionIva As Integer = 0
            Dim exencionIva As String = ""
            Dim observaciones As String = ""
            Dim idActividad As Integer = pres("idactividad")
            Dim contabilizado As Integer = 0
            Dim declarada As Integer = 0
            Dim idUsuario As Integer = RWUSUARIOACTIVO("id")
            Dim papelera As Integer = 0
            Dim sincronizado As String = formatoFechaHoraDb(Date.Now)
            Dim sql As String = "INSERT INTO ing_proformas (fecha, numero, serie, idcliente, cif, cliente, obra, base, iva, recargo, retencion, total, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, idExencionIva, exencionIva, observaciones, idactividad, contabilizado, declarada, idusuario, papelera, sincronizado) VALUES ('" & fecha & "', " & numero & ", '" & escaparSql(serie) & "', " & idCliente & ", '" & escaparSql(cif) & "', '" & escaparSql(cliente) & "', '" & escaparSql(obra) & "', '" & base & "', '" & iva & "', '" & recargo & "', '" & retencion & "', '" & total & "', '" & escaparSql(formapago) & "', " & numpagos & ", '" & escaparSql(pago1) & "', '" & escaparSql(pago2) & "', '" & escaparSql(pago3) & "', '" & escaparSql(pago4) & "', '" & escaparSql(iban) & "', " & imprimircuentaempresa & ", " & idExencionIva & ", '" & exencionIva & "', '" & observaciones & "', " & idActividad & ", '" & contabilizado & "', '" & declarada & "', " & idUsuario & ", " & papelera & ", '" & sincronizado & "')"
            execSql(sql, bdEmpresaServer)
            ' The proforma id is the highest ing_proformas id among the active user's rows after
            ' the insert.
            Dim idProforma As Integer = consultar("SELECT Max(ing_proformas.id) AS Maxid FROM ing_proformas WHERE idusuario=" & idUsuario & "", bdEmpresaServer).Rows(0)("Maxid")
            Dim partidas As DataTable = consultar("SELECT * FROM ing_presupuestospartidas WHERE idpresupuesto=" & idPresupuesto & "", bdEmpresaServer)
            For ii As Integer = 0 To partidas.Rows.Count - 1
                Dim orden As Integer = ii
                Dim referencia As String = partidas.Rows(ii)("referencia")
                Dim concepto As String = partidas.Rows(ii)("concepto")
                Dim detalle As String = ""
                If Not IsDBNull(partidas.Rows(ii)("detalle")) Then detalle = partidas.Rows(ii)("detalle")
                Dim cantidad As String = formatoDecimalDb(partidas.Rows(ii)("cantidad"))
                Dim precio As String = formatoDecimalDb(partidas.Rows(ii)("precio"))
                Dim subtotal As String = formatoDecimalDb(partidas.Rows(ii)("subtotal"))
                Dim dto As String = formatoDecimalDb(partidas.Rows(ii)("dto"))
                Dim total2 As String = formatoDecimalDb(partidas.Rows(ii)("total"))
                Dim iva2 As String = formatoDecimalDb(partidas.Rows(ii)("iva"))
                Dim cuotaiva As String = formatoDecimalDb(partidas.Rows(ii)("cuotaiva"))
                Dim retencion2 As String = formatoDecimalDb(partidas.Rows(ii)("retencion"))
                Dim cuotaretencion As String = formatoDecimalDb(partidas.Rows(ii)("cuotaretencion"))
                Dim origen As String = "presupuesto"
                Dim idOrigen As Integer = idPresupuesto
                ' Lines link to the header through idproforma and carry the same origen and
                ' idorigen as invoice lines.
                Dim sql2 As String = "INSERT INTO ing_proformapartidas (orden, idproforma, referencia, concepto, detalle, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion, origen, idorigen) VALUES (" & orden & ", " & idProforma & ", '" & escaparSql(referencia) & "', '" & escaparSql(concepto) & "', '" & escaparSql(detalle) & "', '" & cantidad & "', '" & precio & "', '" & subtotal & "', '" & dto & "', '" & total2 & "', '" & iva2 & "', '" & cuotaiva & "', '" & retencion2 & "', '" & cuotaretencion & "', '" & origen & "', " & idOrigen & ")"
                execSql(sql2, bdEmpresaServer)
            Next
            ' Opens the new proforma in its editor, modally.
            abrirproforma(idActividad, idProforma)
        End If
    End Sub

    ''' <summary>
    ''' Opens invoice idFactura in frmEditarFacturaExt or frmEditarFactura, chosen by the company's
    ''' modIngFacturaExt flag. Unlike delivery notes, cargarSeries is called after cargarActividades
    ''' in both editors.
    ''' </summary>
    Private Sub abrirFactura(ByVal idactividad As Integer, ByVal idFactura As Integer)

        Dim empresa As DataRow = consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA & "", bdComunServer).Rows(0)
        Dim numeroIzquierda As Boolean = serieIquierda(idactividad, "seriefactura")

        Dim datosActividad As DataTable = consultar("SELECT * FROM empresa_actividades WHERE id=" & idactividad & "", bdComunServer)
        Dim serie As String = ""
        ' serie is read from the activity's seriefactura when the activity row exists, and is
        ' otherwise left empty.
        If datosActividad.Rows.Count > 0 Then serie = datosActividad.Rows(0)("seriefactura")

        ' A true flag selects the Ext editor, which takes the id in lbId; the standard editor
        ' takes it in lbidfactura.
        If empresa("modIngFacturaExt") Then
            With frmEditarFacturaExt
                .Text = "Modificar factura"
                .lbId.Text = idFactura
                .cargarActividades(idactividad)
                .cargarSeries()
                ' Number and series boxes swap horizontal positions when the seriefactura setting
                ' calls for it, exactly as for delivery notes.
                If numeroIzquierda Then
                    Dim sw As Integer = .txtNumero.Left
                    Dim sw2 As Integer = .txtSerie.Left
                    .txtNumero.Left = sw2
                    .txtSerie.Left = sw
                End If
                .cargarfactura()
                .chBloqueo.Checked = False
                .ShowDialog()
            End With
        Else
            With frmEditarFactura
                .Text = "Modificar factura"
                .lbidfactura.Text = idFactura
                .cargarActividades(idactividad)
                .cargarSeries()


                If numeroIzquierda Then
                    Dim sw As Integer = .txtNumero.Left
                    Dim sw2 As Integer = .txtSerie.Left
                    .txtNumero.Left = sw2
                    .txtSerie.Left = sw
                End If

                ' The standard editor's loader receives the argument alfabetico; the Ext editor's
                ' loader takes none.
                .cargarfactura("alfabetico")
                .chBloqueo.Checked = False
                .ShowDialog()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Opens proforma idProforma in frmEditarProformaExt or frmEditarProforma according to the
    ''' company's modIngFacturaExt flag. Both editors follow the same id, activities, series,
    ''' optional box swap, load, uncheck, modal-show sequence.
    ''' </summary>
    Private Sub abrirproforma(ByVal idactividad As Integer, ByVal idProforma As Integer)

        Dim empresa As DataRow = consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA & "", bdComunServer).Rows(0)
        Dim numeroIzquierda As Boolean = serieIquierda(idactividad, "serieproforma")

        Dim datosActividad As DataTable = consultar("SELECT * FROM empresa_actividades WHERE id=" & idactividad & "", bdComunServer)
        Dim serie As String = ""
        ' serie comes from serieproforma when the activity row exists.
        If datosActividad.Rows.Count > 0 Then serie = datosActividad.Rows(0)("serieproforma")

        If empresa("modIngFacturaExt") Then
            With frmEditarProformaExt
                .Text = "Modificar proforma"
                .lbId.Text = idProforma
                .cargarActividades(idactividad)
                .cargarSeries()
                ' The box swap is decided from the activity's serieproforma setting.
                If numeroIzquierda Then
                    Dim sw As Integer = .txtNumero.Left
                    Dim sw2 As Integer = .txtSerie.Left
                    .txtNumero.Left = sw2
                    .txtSerie.Left = sw
                End If
                .cargarproforma()
                .chBloqueo.Checked = False
                .ShowDialog()
            End With
        Else
            With frmEditarProforma
                .Text = "Modificar proforma"
                .lbidProforma.Text = idProforma
                .cargarActividades(idactividad)
                .cargarSeries()


                If numeroIzquierda Then
                    Dim sw As Integer = .txtNumero.Left
                    Dim sw2 As Integer = .txtSerie.Left
                    .txtNumero.Left = sw2
                    .txtSerie.Left = sw
                End If

                ' As with invoices, only the standard editor's loader is given alfabetico.
                .cargarProforma("alfabetico")
                .chBloqueo.Checked = False
                .ShowDialog()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Prepares text for use inside a single-quoted MySQL literal. It adds no surrounding quotes
    ''' itself; every caller writes them.
    ''' </summary>
    Private Function escaparSql(ByVal valor As String) As String
        ' Nothing becomes an empty string, so a missing value is stored as ''.
        If valor Is Nothing Then Return ""
        ' MySqlHelper.EscapeString escapes quote and backslash characters so they cannot end the
        ' literal early.
        Return MySqlHelper.EscapeString(valor)
    End Function

End Module
