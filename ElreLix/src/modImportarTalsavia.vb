' Copies sales invoices, given as rows of a DataTable, together with their lines read from a Jet
' database file, into the ing_ tables reached through consultar and execSql on bdEmpresaServer.
' sincronizar opens the file connection once and hands it to guardarFactura for every row,
' reporting progress after each. guardarFactura matches the invoice by number and calls
' guardarCliente to insert or refresh the customer by NIF. It then inserts or updates the invoice,
' rebuilds its lines, recomputes its totals and writes one receipt. Text placed inside quoted SQL
' literals goes through textoSql first.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Module modImportarTalsavia
    ''' <summary>
    ''' Takes the worker only to report progress. The single OleDb connection is opened here, shared
    ''' by every guardarFactura call for the whole batch and closed after the last row.
    ''' </summary>
    Friend Sub sincronizar(tbFacturas As DataTable, ruta As String, idActividad As Integer, bgwSincronizar As System.ComponentModel.BackgroundWorker)
        Dim cn As New OleDbConnection

        If cn.State = ConnectionState.Open Then cn.Close()
        ' The Jet 4.0 provider reads .mdb files, and ruta is the path of that file.
        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ruta & ""
        cn.Open()

        For x As Integer = 0 To tbFacturas.Rows.Count - 1
            guardarFactura(tbFacturas.Rows(x), idActividad, cn)
            ' Passes the zero-based row index as the progress value, not a percentage, so with 250
            ' rows the handler sees 0 to 249. The worker must have WorkerReportsProgress enabled
            ' or this call throws.
            bgwSincronizar.ReportProgress(x)
        Next
        cn.Close()
    End Sub


    Private Sub guardarFactura(rwFactura As DataRow, idActividad As Integer, conexion As OleDbConnection)

        ' fecha is the date already formatted for SQL by formatoFechaDb. The same string is reused
        ' for the duplicate check and for the receipt date and due date, and it is converted back
        ' to Date for the receipt text.
        Dim fecha As String = formatoFechaDb(CType(rwFactura("Fecha"), Date))
        Dim Numero As String = rwFactura("Numero")
        Dim Serie As String = ""
        Dim idCliente As Integer = 0 'buscar o insertar y actualizar
        ' Dots, dashes and outer spaces are stripped so the NIF matches the form guardarCliente
        ' stores, e.g. "B-12.345.678" becomes "B12345678".
        Dim cif As String = rwFactura("NIF")
        cif = cif.Replace(".", "").Replace("-", "").Trim
        Dim clienteF As String = "" 'razon social
        Dim poblacion As String = ""
        ' obra joins Matricula, Marca and Modelo with single spaces.
        Dim obra As String = rwFactura("Matricula") & " " & rwFactura("Marca") & " " & rwFactura("Modelo")

        ' The invoice and the receipt built from these locals always carry EFECTIVO, no
        ' instalments and an empty IBAN. The DOMICILIACION choice made from the bank field only
        ' reaches the customer record.
        Dim formapago As String = "EFECTIVO"
        Dim numpagos As Integer = 0
        Dim pago1 As String = ""
        Dim pago2 As String = ""
        Dim pago3 As String = ""
        Dim pago4 As String = ""
        Dim Iban As String = ""
        Dim imprimircuentaempresa As Integer = 0
        Dim idusuarioa As Integer = RWUSUARIOACTIVO("id")
        Dim contabilizado As Integer = 0
        ' total starts as the row's importe in database decimal form. It is used for the 0.01
        ' comparison below and is replaced by the sum of the lines once those are rebuilt.
        Dim total As String = formatoDecimalDb(FormatNumber(rwFactura("importe")))
        Dim sincronizado As String = formatoFechaHoraDb(Date.Now)

        Dim idFacturaGuardada As Integer = 0

        ' usarBd2 becomes True only when the invoice was inserted or updated, and only then are
        ' its lines and receipt read from the Jet file and rewritten.
        Dim usarBd2 As Boolean = False

        'vamos a buscar si ya existe el numero de factura en BD
        'si existe y tiene el mismo cif y fecha comprobamos si es la misma, por total y cliente
        'ponerlo así ya que no se pueden tener dos facturas con el mismo número, cif y misma fecha
        'esto nos sirve por si se ha dado de alta en la actividad sin estar registrada desde el móvil
        'o si se quería dar de alta duplicando factura y poniendo nueva fecha
        Dim tbFacturaDuplicada As DataTable = consultar("SELECT * FROM ing_facturas WHERE numero='" & textoSql(Numero) & "'", bdEmpresaServer)
        ' No invoice with this number exists yet, so the customer is saved first so that its id,
        ' cleaned NIF, name and town can go into the new row.
        If tbFacturaDuplicada.Rows.Count = 0 Then
            'insert
            Dim arCliente() As String = guardarCliente(rwFactura).Split(";")
            ' guardarCliente returns id;cif;name;town, split into four parts in that order.
            idCliente = CInt(arCliente(0))
            cif = arCliente(1)
            clienteF = arCliente(2)
            poblacion = arCliente(3)
            execSql("INSERT INTO ing_facturas(fecha, numero, serie, idcliente, cif, cliente, obra, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, contabilizado, idactividad, idusuario, sincronizado)VALUES ('" & fecha & "', '" & textoSql(Numero) & "', '" & textoSql(Serie) & "', '" & idCliente & "', '" & textoSql(cif) & "', '" & textoSql(clienteF) & "', '" & textoSql(obra) & "', '" & formapago & "', '" & numpagos & "', '" & pago1 & "', '" & pago2 & "', '" & pago3 & "', '" & pago4 & "', '" & textoSql(Iban) & "', '" & imprimircuentaempresa & "', '" & contabilizado & "',  '" & idActividad & "', '" & idusuarioa & "', '" & sincronizado & "')", bdEmpresaServer)
            ' The new invoice's id is read back as the highest id among this user's invoices. That
            ' holds as long as no other insert for the same idusuario lands between the two
            ' statements.
            idFacturaGuardada = CInt(consultar("SELECT Max(ing_facturas.id) AS MaxDeid FROM ing_facturas WHERE idusuario=" & idusuarioa & "" & "", bdEmpresaServer).Rows(0).Item("MaxDeid"))
            usarBd2 = True
        Else
            ' If several invoices share this number, only the first row returned is considered.
            idFacturaGuardada = CInt(tbFacturaDuplicada.Rows(0)("id"))
            ' The invoice counts as unchanged when the row with that id has the same date and NIF
            ' and a total within 0.01 either way, e.g. a stored 108.90 against an imported 108.9;
            ' then nothing else is written for it. Any difference refreshes the customer and
            ' overwrites the invoice.
            If consultar("SELECT * FROM ing_facturas WHERE id =" & idFacturaGuardada & " And fecha='" & fecha & "' AND cif='" & textoSql(cif) & "' AND total BETWEEN '" & total & "' - 0.01 AND '" & total & "' + 0.01", bdEmpresaServer).Rows.Count = 0 Then
                'hay que actualizar
                Dim arCliente() As String = guardarCliente(rwFactura).Split(";")
                idCliente = CInt(arCliente(0))
                cif = arCliente(1)
                clienteF = arCliente(2)
                poblacion = arCliente(3)
                ' Overwrites every column set on insert, including idusuario and sincronizado,
                ' while keeping the existing id.
                execSql("UPDATE ing_facturas SET  fecha='" & fecha & "', numero='" & textoSql(Numero) & "', serie='" & textoSql(Serie) & "', idcliente=" & idCliente & ", cif='" & textoSql(cif) & "', cliente='" & textoSql(clienteF) & "', obra='" & textoSql(obra) & "', formapago='" & formapago & "', numpagos=" & numpagos & ", pago1='" & pago1 & "', pago2='" & pago2 & "', pago3='" & pago3 & "', pago4='" & pago4 & "', iban='" & textoSql(Iban) & "', imprimircuentaempresa='" & imprimircuentaempresa & "', contabilizado=" & contabilizado & ",  idactividad=" & idActividad & ", idusuario=" & idusuarioa & ", sincronizado='" & sincronizado & "' WHERE id=" & idFacturaGuardada & "", bdEmpresaServer)
                usarBd2 = True
            End If
        End If

        If usarBd2 Then
            Dim da As New OleDbDataAdapter
            Dim dsPartidasImp As New DataSet
            ' Lines are read from the Jet table by invoice number with Numero placed without
            ' quotes, so it is matched as a number there, while it is quoted for the ing_ tables.
            da = New OleDbDataAdapter("SELECT [Lineas Facturas de Venta].* FROM [Lineas Facturas de Venta] WHERE ((([Lineas Facturas de Venta].Numero)=" & Numero & "))", conexion)
            da.Fill(dsPartidasImp)
            Dim tbPartidas As DataTable = dsPartidasImp.Tables(0)

            'borrarPartidas
            execSql("DELETE FROM ing_facturaspartidas WHERE idfactura=" & idFacturaGuardada & "", bdEmpresaServer)
            For x As Integer = 0 To tbPartidas.Rows.Count - 1
                Dim codigo As String = tbPartidas.Rows(x)("Articulo")
                Dim Nombre As String = tbPartidas.Rows(x)("Descripcion")
                Dim cantidad As Double = tbPartidas.Rows(x)("Cantidad")
                Dim precio As Double = tbPartidas.Rows(x)("Precio")
                Dim subt As Double = (cantidad * precio)
                Dim dto As Double = tbPartidas.Rows(x)("Descuento")
                ' Worked example: 2 units at 50 with a 10% discount give subt 100 and total2 90;
                ' with IVA 21 the inserted cuotaiva is 18.9.
                Dim total2 As Double = subt - ((subt * dto) / 100)
                Dim iva As Double = tbPartidas.Rows(x)("IVA")
                ' recargo is fixed at 0, so the stored retencion and cuotaretencion always come
                ' out as zero.
                Dim recargo As Double = 0.0

                ' orden is the zero-based position of the line in the Jet query result.
                execSql("INSERT INTO ing_facturaspartidas (idfactura, orden, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion)VALUES(" & idFacturaGuardada & ", " & x & ", '" & textoSql(codigo) & "', '" & textoSql(Nombre) & "', '" & formatoDecimalDb(cantidad) & "', '" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(subt) & "', '" & formatoDecimalDb(dto) & "', '" & formatoDecimalDb(total2) & "', '" & formatoDecimalDb(iva) & "', '" & formatoDecimalDb(total2 * iva / 100) & "', '" & formatoDecimalDb(recargo) & "', '" & formatoDecimalDb(-(total2 * recargo / 100)) & "')", bdEmpresaServer)
            Next
            'aquí hay que sumar los totales de partidas y actualizar la factura
            Dim tbSumas As DataTable = consultar("SELECT idfactura, Sum(total) AS SumaDetotal, Sum(cuotaiva) AS SumaDecuotaiva, Sum(cuotaretencion) AS SumaDecuotaretencion FROM ing_facturaspartidas GROUP BY idfactura HAVING idfactura=" & idFacturaGuardada & "", bdEmpresaServer)
            ' Sums are grouped per invoice and limited by HAVING to this id. With no lines in the
            ' file the query returns no row, so the invoice totals are left as they were and the
            ' receipt keeps the importe-based total.
            If tbSumas.Rows.Count > 0 Then
                Dim base As Double = tbSumas.Rows(0)("SumaDetotal")
                Dim iva As Double = tbSumas.Rows(0)("SumaDecuotaiva")
                Dim recargo As Double = 0.0
                Dim retencion As Double = tbSumas.Rows(0)("SumaDecuotaretencion")
                ' Continuing the example, base 90 plus iva 18.9 plus zero recargo and retencion
                ' gives 108.9. That value is written to the invoice and reused as the receipt
                ' amount.
                total = formatoDecimalDb(base + iva + recargo + retencion)
                execSql("UPDATE ing_facturas SET base='" & formatoDecimalDb(base) & "', iva='" & formatoDecimalDb(iva) & "', recargo='" & formatoDecimalDb(recargo) & "', retencion='" & formatoDecimalDb(retencion) & "', total='" & total & "' WHERE id=" & idFacturaGuardada & "", bdEmpresaServer)
            End If
            ' A receipt is inserted if none exists for this invoice; otherwise every receipt with
            ' this idfactura is updated.
            Dim tbRecibos As DataTable = consultar("SELECT * FROM ing_recibos WHERE idfactura=" & idFacturaGuardada & "", bdEmpresaServer)
            ' The long date uses the current culture's day and month names, after turning the SQL
            ' date string back into a Date.
            Dim concepto As String = "Pago correspondiente a la factura " & Numero & " del " & Format(CType(fecha, Date), "dddd, d 'de' MMMM 'de' yyyy")
            If tbRecibos.Rows.Count = 0 Then
                ' New receipts start as 'Pte de cobro', are due on the invoice date and have an
                ' empty serie.
                execSql("INSERT INTO ing_recibos (idfactura, numero, localidad, importe, fecha, serie, vencimiento, concepto,  formapago, iban, idcliente, situacion, idactividad, sincronizado)VALUES(" & idFacturaGuardada & ", '" & textoSql(Numero) & "', '" & textoSql(poblacion) & "', '" & total & "', '" & fecha & "', '', '" & fecha & "', '" & textoSql(concepto) & "', '" & formapago & "', '" & textoSql(Iban) & "', " & idCliente & ", 'Pte de cobro', " & idActividad & ", '" & sincronizado & "')", bdEmpresaServer)
            Else
                ' The update leaves situacion untouched, so a receipt already in another state
                ' keeps it.
                execSql("UPDATE ing_recibos " & vbNewLine &
                        "SET numero='" & textoSql(Numero) & "', localidad='" & textoSql(poblacion) & "', importe='" & total & "', fecha='" & fecha & "', vencimiento='" & fecha & "', concepto='" & textoSql(concepto) & "',  formapago='" & formapago & "', iban='" & textoSql(Iban) & "', idcliente=" & idCliente & ", idactividad=" & idActividad & ", sincronizado='" & sincronizado & "'" & vbNewLine &
                        "WHERE idfactura=" & idFacturaGuardada & "", bdEmpresaServer)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Inserts or updates the customer matched by cleaned NIF and returns "id;cif;name;town" for
    ''' guardarFactura to split, where the name is the Razon Social column.
    ''' </summary>
    Private Function guardarCliente(rwFactura As DataRow) As String

        Dim id As Integer = 0

        Dim Nombre As String = rwFactura("Razon Social")
        ' Razon Social goes to nombrecomercial and Titular goes to nombre, while apellido1 and
        ' apellido2 are both written empty.
        Dim apellido1 As String = rwFactura("Titular")
        Dim apellido2 As String = ""
        Dim via As String = ""
        Dim direccion As String = rwFactura("Domicilio")
        Dim numero As String = ""
        Dim escalera As String = ""
        Dim piso As String = ""
        Dim puerta As String = ""
        Dim codigopostal As String = rwFactura("Codigo Postal")
        ' The string is compared with a number here, so a postal code that reads as zero is stored
        ' as empty.
        If codigopostal = 0.0 Then codigopostal = ""
        Dim poblacion As String = rwFactura("Poblacion")
        Dim provincia As String = rwFactura("Provincia")
        Dim pais As String = rwFactura("Pais")
        Dim cif As String = rwFactura("NIF")
        cif = cif.Replace(".", "").Replace("-", "").Trim
        Dim sexo As String = ""
        Dim telefono As String = rwFactura("Telefono 1")
        Dim telefono2 As String = rwFactura("Telefono 2")
        Dim fax As String = ""
        Dim email As String = rwFactura("E-Mail")
        Dim codigoGestor As String = ""
        Dim nombreGestor As String = ""
        Dim codigoTramitadora As String = ""
        Dim nombreTramitadora As String = ""
        Dim codigoContable As String = ""
        Dim nombreContable As String = ""
        Dim nombreAdministrador As String = ""
        Dim telefonoAdministrador As String = ""
        Dim emailAdministrador As String = ""
        Dim recargo As Integer = 0
        Dim formapago As String = "EFECTIVO"
        Dim numpagos As Integer = 0
        Dim pago1 As String = ""
        Dim pago2 As String = ""
        Dim pago3 As String = ""
        Dim pago4 As String = ""
        Dim iban As String = rwFactura("Banco")
        ' A non-empty Banco value switches the customer's payment form to DOMICILIACION; otherwise
        ' it stays EFECTIVO.
        If iban <> "" Then formapago = "DOMICILIACION"
        Dim imprimircuentaempresa As Integer = 0
        Dim ruta As String = ""
        Dim agruparpartidas As Integer = 0
        Dim facturaEmail As Integer = 0
        Dim tarifa As Integer = 0
        Dim sincronizado As String = formatoFechaHoraDb(Date.Now)

        ' Only the first customer returned for this NIF is updated; any others with the same NIF
        ' are not touched.
        Dim tbCli As DataTable = consultar("SELECT * FROM ing_clientes WHERE cif='" & textoSql(cif) & "'", bdEmpresaServer)
        If tbCli.Rows.Count = 0 Then
            'insert
            execSql("INSERT INTO ing_clientes (nombrecomercial, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, cif, sexo, telefono, telefono2, fax, email, codigoGestor, nombreGestor, codigoTramitadora, nombreTramitadora, codigoContable, nombreContable, nombreAdministrador, telefonoAdministrador, emailAdministrador,  recargo, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, ruta, agruparpartidas, facturaEmail, tarifa, sincronizado)VALUES ('" & textoSql(Nombre) & "', '" & textoSql(apellido1) & "', '" & apellido2 & "', '" & apellido2 & "', '" & via & "', '" & textoSql(direccion) & "', '" & numero & "', '" & escalera & "', '" & piso & "', '" & puerta & "', '" & textoSql(codigopostal) & "', '" & textoSql(poblacion) & "', '" & textoSql(provincia) & "', '" & textoSql(pais) & "', '" & textoSql(cif) & "', '" & sexo & "', '" & textoSql(telefono) & "', '" & textoSql(telefono2) & "', '" & fax & "', '" & textoSql(email) & "', '" & codigoGestor & "', '" & nombreGestor & "', '" & codigoTramitadora & "', '" & nombreTramitadora & "', '" & codigoContable & "', '" & nombreContable & "', '" & nombreAdministrador & "', '" & telefonoAdministrador & "', '" & emailAdministrador & "', " & recargo & ", '" & formapago & "', " & numpagos & ", '" & pago1 & "', '" & pago2 & "', '" & pago3 & "', '" & pago4 & "', '" & textoSql(iban) & "', " & imprimircuentaempresa & ", '" & ruta & "', " & agruparpartidas & ", " & facturaEmail & ", " & tarifa & ", '" & sincronizado & "')", bdEmpresaServer)
            ' The new id is the highest id in the whole table, read right after the insert. It is
            ' also the key for the matching ing_clientes_locales row.
            id = CInt(consultar("SELECT Max(ing_clientes.id) AS MaxDeid FROM ing_clientes", bdEmpresaServer).Rows(0).Item("MaxDeid"))
            ' Each new customer gets one ing_clientes_locales row that copies its name, address
            ' and contact fields.
            execSql("INSERT INTO ing_clientes_locales (idcliente, nombrecomercial, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, telefono, telefono2, fax, email) VALUES (" & id & ", '" & textoSql(Nombre) & "', '" & via & "', '" & textoSql(direccion) & "', '" & numero & "', '" & escalera & "','" & piso & "', '" & puerta & "', '" & textoSql(codigopostal) & "', '" & textoSql(poblacion) & "', '" & textoSql(provincia) & "','" & textoSql(pais) & "', '" & textoSql(telefono) & "', '" & textoSql(telefono2) & "', '" & fax & "', '" & textoSql(email) & "')", bdEmpresaServer)
        Else
            'update
            id = CInt(tbCli.Rows(0)("id"))
            ' The update overwrites every customer field, so fields changed elsewhere for this NIF
            ' are reset to the imported or empty values.
            execSql("UPDATE ing_clientes SET nombrecomercial='" & textoSql(Nombre) & "', nombre='" & textoSql(apellido1) & "', apellido1='" & apellido2 & "', apellido2='" & apellido2 & "', via='" & via & "', direccion='" & textoSql(direccion) & "', numero='" & numero & "', escalera='" & escalera & "', piso='" & piso & "', puerta='" & puerta & "', codigopostal='" & textoSql(codigopostal) & "', poblacion='" & textoSql(poblacion) & "', Provincia='" & textoSql(provincia) & "', Pais='" & textoSql(pais) & "', cif='" & textoSql(cif) & "', sexo='" & sexo & "', telefono='" & textoSql(telefono) & "', telefono2='" & textoSql(telefono2) & "', fax='" & fax & "', email='" & textoSql(email) & "', codigoGestor='" & codigoGestor & "', nombreGestor='" & nombreGestor & "', codigoTramitadora='" & codigoTramitadora & "', nombreTramitadora='" & nombreTramitadora & "', codigoContable='" & codigoContable & "', nombreContable='" & nombreContable & "', nombreAdministrador='" & nombreAdministrador & "', telefonoAdministrador='" & telefonoAdministrador & "', emailAdministrador='" & emailAdministrador & "', recargo=" & recargo & ", formapago='" & formapago & "', numpagos=" & numpagos & ", pago1='" & pago1 & "', pago2='" & pago2 & "', pago3='" & pago3 & "', pago4='" & pago4 & "', iban='" & textoSql(iban) & "', imprimircuentaempresa=" & imprimircuentaempresa & ", ruta='" & ruta & "', agruparpartidas=" & agruparpartidas & ", facturaEmail=" & facturaEmail & ", tarifa=" & tarifa & ", sincronizado='" & sincronizado & "' WHERE id=" & id & "", bdEmpresaServer)
        End If

        ' Fields are joined with ';', so the name and town must not contain one for
        ' guardarFactura's split to line up.
        Return id & ";" & cif & ";" & Nombre & ";" & poblacion

    End Function

    ''' <summary>
    ''' Escapes quotes and backslashes with MySqlHelper so text can sit inside single-quoted
    ''' literals, and turns Nothing into an empty string.
    ''' </summary>
    Private Function textoSql(valor As String) As String
        If valor Is Nothing Then Return ""
        Return MySqlHelper.EscapeString(valor)
    End Function
End Module
