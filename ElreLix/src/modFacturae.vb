' Writes one invoice as a Facturae-style XML file, reading the invoice, its client and its lines
' from the company database. The public routine runs every query first: invoice row, client row,
' VAT and withholding grouped by rate, recomputed totals, and ordered lines. It then streams the
' whole document in one forward pass with an XmlTextWriter, in this order: file header, seller and
' buyer parties, invoice header, tax summaries, totals, lines and payment. The private helpers
' read the shared company row RWEMPRESA, or a client row, to build names, addresses, the default
' IBAN and the F/J person code. Each WriteStartElement has a matching WriteEndElement, so moving
' or dropping one changes the nesting of everything after it.
Imports System.Xml

Module modFacturae

    ''' <summary>
    ''' Writes the file as nombrefichero plus ".xsig". All data is read before the file is opened,
    ''' so an id with no invoice or no client row fails at Rows(0) and no file is created.
    ''' </summary>
    Friend Sub generarar(ByVal idFactura As Integer, ByVal nombrefichero As String)
        Dim rwFactura As DataRow = consultar("SELECT * FROM ing_facturas WHERE id=" & idFactura & "", bdEmpresaServer).Rows(0)
        Dim rwCliente As DataRow = consultar("SELECT * FROM ing_clientes WHERE id=" & rwFactura("idcliente") & "", bdEmpresaServer).Rows(0)
        ' Groups the lines by VAT rate and leaves out rate 0, sorted by rate. Example: lines of
        ' 100 and 50 at 21 and 200 at 10 give two rows. The first is base 200 with cuotaiva 20,
        ' and the second is base 150 with cuotaiva 31.5. The tax is worked out on each group's
        ' summed base.
        Dim dtIva As DataTable = consultar("SELECT SUM(total) base, iva, ((SUM(total)*iva)/100) cuotaiva FROM ing_facturaspartidas WHERE idfactura = " & idFactura & " GROUP BY iva HAVING iva<>0 ORDER BY iva", bdEmpresaServer)
        ' Same grouping as the VAT query but by withholding rate, again without rate 0, so lines
        ' with no retention don't appear in TaxesWithheld.
        Dim dtRetencion As DataTable = consultar("SELECT SUM(total) base, retencion, ((SUM(total)*retencion)/100) cuotaRetencion FROM ing_facturaspartidas WHERE idfactura = " & idFactura & " GROUP BY retencion HAVING retencion<>0 ORDER BY retencion", bdEmpresaServer)
        ' Recomputes the invoice totals from the lines, working out each line's tax before
        ' summing. With the lines above plus 15% withholding on the 200 line, this gives
        ' TotalBases 350, totalCuotaIva 51.5, totalCuotaRetencion 30 and Total 350 + 51.5 - 30 =
        ' 371.5.
        Dim rwTotal As DataRow = consultar("SELECT SUM(total) TotalBases, SUM((total*iva)/100) totalCuotaIva, SUM((total*retencion)/100) totalCuotaRetencion, SUM(total) + SUM((total*iva)/100) - SUM((total*retencion)/100) AS Total FROM ing_facturaspartidas WHERE idfactura = " & idFactura & "", bdEmpresaServer).Rows(0)
        ' Sorts by orden, so the InvoiceLine elements come out in the order the lines are kept in
        ' the invoice.
        Dim dtPartidas = consultar("SELECT * FROM ing_facturaspartidas WHERE idfactura = " & idFactura & " ORDER BY orden", bdEmpresaServer)

        Dim xmlWriter As XmlTextWriter = New XmlTextWriter(nombrefichero & ".xsig", Text.Encoding.UTF8)
        Try
        xmlWriter.Formatting = Formatting.Indented
        ' The True argument writes standalone="yes" in the XML declaration.
        xmlWriter.WriteStartDocument(True)

        ' Sets the progress bar on frmProgreso, the form that is closed once the file has been
        ' written.
        frmProgreso.pbProceso.Value = 10

        With xmlWriter

            'FacturaE
            .WriteStartElement("fe:Facturae")
            .WriteAttributeString("xmlns:ds", "http://www.w3.org/2000/09/xmldsig#")
            .WriteAttributeString("xmlns:fe", "http://www.facturae.es/Facturae/2014/v3.2.1/Facturae")

            'FileHeader
            .WriteStartElement("FileHeader")
            .WriteElementString("SchemaVersion", "3.2.1")
            .WriteElementString("Modality", "I")
            .WriteElementString("InvoiceIssuerType", "EM")
            .WriteStartElement("Batch")
            ' Joins the client's cif, the invoice number and the series with no separator. For
            ' example, cif "X1", number 45 and series "A" give "X145A".
            .WriteElementString("BatchIdentifier", rwCliente("cif") & rwFactura("NUMERO") & rwFactura("serie"))
            .WriteElementString("InvoicesCount", 1)
            .WriteStartElement("TotalInvoicesAmount")
            ' The three batch amounts all use the total stored on ing_facturas, while
            ' InvoiceTotals further down uses the totals recomputed from the lines. FormatNumber
            ' with -1 takes the regional default number of decimals before formatoDecimalDb is
            ' applied.
            .WriteElementString("TotalAmount", formatoDecimalDb(FormatNumber(rwFactura("total"), -1)))
            .WriteEndElement() 'Cierre TotalInvoicesAmount
            .WriteStartElement("TotalOutstandingAmount")
            .WriteElementString("TotalAmount", formatoDecimalDb(FormatNumber(rwFactura("total"), -1)))
            .WriteEndElement() 'Cierre TotalOutstandingAmount
            .WriteStartElement("TotalExecutableAmount")
            .WriteElementString("TotalAmount", formatoDecimalDb(FormatNumber(rwFactura("total"), -1)))
            .WriteEndElement() 'Cierre TotalExecutableAmount
            .WriteElementString("InvoiceCurrencyCode", "EUR")
            .WriteEndElement() 'Cierre Batch
            .WriteEndElement() 'Cierre FileHeader

            'Parties
            .WriteStartElement("Parties")
            'Seller
            .WriteStartElement("SellerParty")
            .WriteStartElement("TaxIdentification")
            ' The seller's type, worked out from the company cif, chooses between the Individual
            ' and LegalEntity branches below.
            Dim typeP = PersonTypeCode(RWEMPRESA("cif"))
            .WriteElementString("PersonTypeCode", typeP) '- "F" = Physical (individual) - "J" = Legal entity
            .WriteElementString("ResidenceTypeCode", "R") ' R si es español, U si es en la union europea, E si es extrangero
            .WriteElementString("TaxIdentificationNumber", RWEMPRESA("cif"))
            .WriteEndElement()
            ' "F" writes the person's name and surnames, and any other code writes the company
            ' name and register data. Both branches write the same address and optional phone
            ' blocks.
            If typeP = "F" Then
                .WriteStartElement("Individual")
                .WriteElementString("Name", RWEMPRESA("nombre"))
                .WriteElementString("FirstSurname", RWEMPRESA("apellido1"))
                ' SecondSurname and ContactDetails are only written when the value is not empty,
                ' so an empty field never leaves an empty element.
                If RWEMPRESA("apellido2") <> "" Then .WriteElementString("SecondSurname", RWEMPRESA("apellido2"))
                .WriteStartElement("AddressInSpain")
                .WriteElementString("Address", direccionEmpresa())
                .WriteElementString("PostCode", RWEMPRESA("codigopostal"))
                .WriteElementString("Town", RWEMPRESA("poblacion"))
                .WriteElementString("Province", RWEMPRESA("provincia"))
                .WriteElementString("CountryCode", "ESP")
                .WriteEndElement() 'cierre address
                If RWEMPRESA("telefono") <> "" Then
                    .WriteStartElement("ContactDetails")
                    .WriteElementString("Telephone", RWEMPRESA("telefono"))
                    .WriteEndElement() 'cierre ContactDetails
                End If
                .WriteEndElement()
            Else
                .WriteStartElement("LegalEntity")
                ' CorporateName and TradeName both get the same joined name.
                .WriteElementString("CorporateName", nomreCompletoEmpresa())
                .WriteElementString("TradeName", nomreCompletoEmpresa())
                .WriteStartElement("RegistrationData")
                ' Each register field is written only when it has a value, so RegistrationData can
                ' be left as an empty element if none are filled in.
                If RWEMPRESA("provinciaregistro") <> "" Then .WriteElementString("RegisterOfCompaniesLocation", RWEMPRESA("provinciaregistro")) '-   Lugar Registro Mercantil (Provincia)   
                If RWEMPRESA("hoja") <> "" Then .WriteElementString("Sheet", RWEMPRESA("hoja")) 'Número de hoja en el Registro Mercantil
                If RWEMPRESA("folio") <> "" Then .WriteElementString("Folio", RWEMPRESA("folio")) 'Número de folio en el Registro Mercantil
                If RWEMPRESA("seccion") <> "" Then .WriteElementString("Section", RWEMPRESA("seccion")) 'Número de sección en el Registro Mercantil
                If RWEMPRESA("tomo") <> "" Then .WriteElementString("Volume", RWEMPRESA("tomo")) 'Número de tomo en el Registro Mercantil
                .WriteEndElement() 'Cerrar RegistrationData
                .WriteStartElement("AddressInSpain")
                .WriteElementString("Address", direccionEmpresa())
                .WriteElementString("PostCode", RWEMPRESA("codigopostal"))
                .WriteElementString("Town", RWEMPRESA("poblacion"))
                .WriteElementString("Province", RWEMPRESA("provincia"))
                .WriteElementString("CountryCode", "ESP")
                .WriteEndElement() 'cierre address
                If RWEMPRESA("telefono") <> "" Then
                    .WriteStartElement("ContactDetails")
                    .WriteElementString("Telephone", RWEMPRESA("telefono"))
                    .WriteEndElement() 'cierre ContactDetails
                End If
                .WriteEndElement()
            End If
            .WriteEndElement() 'cierre SellerParty
            'Buyer
            .WriteStartElement("BuyerParty")
            .WriteStartElement("TaxIdentification")
            ' The buyer's person type comes from the client cif, but whatever code this gives, the
            ' party is written below with a LegalEntity block.
            .WriteElementString("PersonTypeCode", PersonTypeCode(rwCliente("cif"))) '- "F" = Physical (individual) - "J" = Legal entity
            .WriteElementString("ResidenceTypeCode", "R") ' R si es español, U si es en la union europea, E si es extrangero
            .WriteElementString("TaxIdentificationNumber", rwCliente("cif"))
            .WriteEndElement() 'cierre taxIdentification
            'Administrative centres
            .WriteStartElement("AdministrativeCentres")
            'Centro Gestor
            .WriteStartElement("AdministrativeCentre")
            ' ToString.Trim removes the whitespace around the centre code. Going through ToString
            ' means a null column gives text here instead of a DBNull value.
            .WriteElementString("CentreCode", rwCliente("codigoGestor").ToString.Trim)
            .WriteElementString("RoleTypeCode", "02")  '01 Contable; 02 gestor; 03 tramitadora
            .WriteElementString("Name", rwCliente("nombreGestor"))
            .WriteStartElement("AddressInSpain")
            .WriteElementString("Address", direccionCliente(rwCliente))
            .WriteElementString("PostCode", rwCliente("codigopostal"))
            .WriteElementString("Town", rwCliente("poblacion"))
            .WriteElementString("Province", rwCliente("provincia"))
            .WriteElementString("CountryCode", "ESP")
            .WriteEndElement() 'cierre address
            .WriteEndElement() 'cierre AdministrativeCentre

            'centro tramitadora
            .WriteStartElement("AdministrativeCentre")
            .WriteElementString("CentreCode", rwCliente("codigoTramitadora").ToString.Trim)
            .WriteElementString("RoleTypeCode", "03")  '01 Contable; 02 gestor; 03 tramitadora
            .WriteElementString("Name", rwCliente("nombreTramitadora"))
            .WriteStartElement("AddressInSpain")
            .WriteElementString("Address", direccionCliente(rwCliente))
            .WriteElementString("PostCode", rwCliente("codigopostal"))
            .WriteElementString("Town", rwCliente("poblacion"))
            .WriteElementString("Province", rwCliente("provincia"))
            .WriteElementString("CountryCode", "ESP")
            .WriteEndElement() 'cierre address
            .WriteEndElement() 'cierre AdministrativeCentre

            'centro contable
            .WriteStartElement("AdministrativeCentre")
            .WriteElementString("CentreCode", rwCliente("codigoContable").ToString.Trim)
            .WriteElementString("RoleTypeCode", "01")  '01 Contable; 02 gestor; 03 tramitadora
            .WriteElementString("Name", rwCliente("nombreContable"))
            .WriteStartElement("AddressInSpain")
            .WriteElementString("Address", direccionCliente(rwCliente))
            .WriteElementString("PostCode", rwCliente("codigopostal"))
            .WriteElementString("Town", rwCliente("poblacion"))
            .WriteElementString("Province", rwCliente("provincia"))
            .WriteElementString("CountryCode", "ESP")
            .WriteEndElement() 'cierre address
            .WriteEndElement() 'cierre AdministrativeCentre

            .WriteEndElement() 'cierre AdministrativeCentres

            ' The buyer's legal name is the client's name and surnames joined together.
            .WriteStartElement("LegalEntity")
            .WriteElementString("CorporateName", nombreCompletoCliente(rwCliente))
            .WriteStartElement("AddressInSpain")
            .WriteElementString("Address", direccionCliente(rwCliente))
            .WriteElementString("PostCode", rwCliente("codigopostal"))
            .WriteElementString("Town", rwCliente("poblacion"))
            .WriteElementString("Province", rwCliente("provincia"))
            .WriteElementString("CountryCode", "ESP")
            .WriteEndElement() 'cierre address
            .WriteEndElement() 'cierre legalEntity

            .WriteEndElement() 'cierre BuyerParty

            .WriteEndElement() 'Cierre Parties

            'Invoices
            .WriteStartElement("Invoices")
            .WriteStartElement("Invoice")
            '-----InvoiceHeader-----
            .WriteStartElement("InvoiceHeader")
            .WriteElementString("InvoiceNumber", rwFactura("numero")) 'numero de factura (nunca superior a los 20 carateres indicar solo el numero de factura)    
            ' InvoiceSeriesCode is only written when the invoice has a series, while InvoiceNumber
            ' is always written.
            If rwFactura("serie") <> "" Then .WriteElementString("InvoiceSeriesCode", rwFactura("serie")) 'Serie de encuadre de la factura (Agrupación con Numaración correlactiva) 
            .WriteElementString("InvoiceDocumentType", "FC") '- "FA" = Autoliquidación - "FC" = Original / Completa - "FR" = Rectificativa - "FS" = Subsanación / Aclaración
            .WriteElementString("InvoiceClass", "OO") '-  OO – Normal - OR – Rectificativa
            .WriteEndElement() 'cierre Invoice Header
            '-----InvoiceIssueData-----
            .WriteStartElement("InvoiceIssueData")
            ' The issue date comes from the invoice date through formatoFechaDb. The same value is
            ' used as the payment due date further down.
            .WriteElementString("IssueDate", formatoFechaDb(rwFactura("fecha")))
            .WriteElementString("InvoiceCurrencyCode", "EUR")
            .WriteElementString("TaxCurrencyCode", "EUR")
            .WriteElementString("LanguageName", "es")
            .WriteEndElement() 'cierre InvoiceIssueData
            '-----TaxesOutputs-----
            If dtIva.Rows.Count > 0 Then
                .WriteStartElement("TaxesOutputs")
                For ii = 0 To dtIva.Rows.Count - 1
                    .WriteStartElement("Tax")
                    .WriteElementString("TaxTypeCode", "01")
                    .WriteElementString("TaxRate", formatoDecimalDb(FormatNumber(dtIva.Rows(ii)("iva"), -1)))
                    .WriteStartElement("TaxableBase")
                    .WriteElementString("TotalAmount", formatoDecimalDb(FormatNumber(dtIva.Rows(ii)("base"), -1)))
                    .WriteEndElement() 'cierreTaxableBase
                    .WriteStartElement("TaxAmount")
                    .WriteElementString("TotalAmount", formatoDecimalDb(FormatNumber(dtIva.Rows(ii)("cuotaiva"), -1)))
                    .WriteEndElement() 'cierre TaxAmount
                    .WriteEndElement() 'cierre tax
                Next
                .WriteEndElement() 'cierre TaxesOutputs
            End If
            '-----TaxesWithheld-----
            If dtRetencion.Rows.Count > 0 Then
                .WriteStartElement("TaxesWithheld")
                For ii = 0 To dtRetencion.Rows.Count - 1
                    .WriteStartElement("Tax")
                    .WriteElementString("TaxTypeCode", "04")
                    .WriteElementString("TaxRate", formatoDecimalDb(FormatNumber(dtRetencion.Rows(ii)("retencion"), -1)))
                    .WriteStartElement("TaxableBase")
                    .WriteElementString("TotalAmount", formatoDecimalDb(FormatNumber(dtRetencion.Rows(ii)("base"), -1)))
                    .WriteEndElement() 'cierre TaxableBase
                    .WriteStartElement("TaxAmount")
                    .WriteElementString("TotalAmount", formatoDecimalDb(FormatNumber(dtRetencion.Rows(ii)("cuotaRetencion"), -1)))
                    .WriteEndElement() 'cierre TaxAmount
                    .WriteEndElement() 'cierre tax
                Next
                .WriteEndElement() 'cierre TaxesWithheld
            End If
            '-----InvoiceTotals-----
            .WriteStartElement("InvoiceTotals")
            ' The gross amount and the amount before taxes both use the summed line totals,
            ' because general discounts and surcharges are always written as 0.0.
            .WriteElementString("TotalGrossAmount", formatoDecimalDb(FormatNumber(rwTotal("TotalBases"), -1)))
            .WriteElementString("TotalGeneralDiscounts", "0.0")
            .WriteElementString("TotalGeneralSurcharges", "0.0")
            .WriteElementString("TotalGrossAmountBeforeTaxes", formatoDecimalDb(FormatNumber(rwTotal("TotalBases"), -1)))
            .WriteElementString("TotalTaxOutputs", formatoDecimalDb(FormatNumber(rwTotal("totalCuotaIva"), -1)))
            .WriteElementString("TotalTaxesWithheld", formatoDecimalDb(FormatNumber(rwTotal("totalCuotaRetencion"), -1)))
            ' InvoiceTotal, TotalOutstandingAmount and TotalExecutableAmount all get the same
            ' recomputed Total, so the whole amount is treated as still owed.
            .WriteElementString("InvoiceTotal", formatoDecimalDb(FormatNumber(rwTotal("Total"), -1)))
            .WriteElementString("TotalOutstandingAmount", formatoDecimalDb(FormatNumber(rwTotal("Total"), -1)))
            .WriteElementString("TotalExecutableAmount", formatoDecimalDb(FormatNumber(rwTotal("Total"), -1)))
            .WriteEndElement() 'cierre InvoiceTotals
            '-----Items-----
            .WriteStartElement("Items")
            For j = 0 To dtPartidas.Rows.Count - 1
                .WriteStartElement("InvoiceLine")
                ' Joins concept and detail with a space and trims the result, so an empty detail
                ' leaves no trailing space. For example, "Servicio" and "" give "Servicio".
                Dim concepto As String = (dtPartidas.Rows(j)("concepto") & " " & dtPartidas.Rows(j)("detalle")).Trim
                ' Removes every '>' character from the description before it is written.
                concepto = concepto.Replace(">", "")
                .WriteElementString("ItemDescription", concepto)
                ' Quantity, unit price, cost and gross amount are passed to formatoDecimalDb
                ' directly, without the FormatNumber step used for the tax amounts.
                .WriteElementString("Quantity", formatoDecimalDb(dtPartidas.Rows(j)("cantidad")))
                .WriteElementString("UnitOfMeasure", "01")
                .WriteElementString("UnitPriceWithoutTax", formatoDecimalDb(dtPartidas.Rows(j)("precio")))
                .WriteElementString("TotalCost", formatoDecimalDb(dtPartidas.Rows(j)("subtotal")))
                .WriteElementString("GrossAmount", formatoDecimalDb(dtPartidas.Rows(j)("total")))
                ' A line only gets a withheld-tax block when its retencion is not 0. The amount is
                ' read from the line's own cuotaRetencion column and the base from its total.
                If dtPartidas.Rows(j)("retencion") <> 0 Then
                    .WriteStartElement("TaxesWithheld")
                    .WriteStartElement("Tax")
                    .WriteElementString("TaxTypeCode", "04")
                    .WriteElementString("TaxRate", formatoDecimalDb(FormatNumber(dtPartidas.Rows(j)("retencion"), -1)))
                    .WriteStartElement("TaxableBase")
                    .WriteElementString("TotalAmount", formatoDecimalDb(FormatNumber(dtPartidas.Rows(j)("total"), -1)))
                    .WriteEndElement() 'cierre TaxableBase
                    .WriteStartElement("TaxAmount")
                    .WriteElementString("TotalAmount", formatoDecimalDb(FormatNumber(dtPartidas.Rows(j)("cuotaRetencion"), -1)))
                    .WriteEndElement() 'cierre TaxAmount
                    .WriteEndElement() 'cierre tax
                    .WriteEndElement()
                End If
                '-----TaxesOutputs-----
                .WriteStartElement("TaxesOutputs")
                .WriteStartElement("Tax")
                .WriteElementString("TaxTypeCode", "01")
                .WriteElementString("TaxRate", formatoDecimalDb(FormatNumber(dtPartidas.Rows(j)("iva"), -1)))
                .WriteStartElement("TaxableBase")
                .WriteElementString("TotalAmount", formatoDecimalDb(FormatNumber(dtPartidas.Rows(j)("total"), -1)))
                .WriteEndElement() 'cierreTaxableBase
                .WriteStartElement("TaxAmount")
                .WriteElementString("TotalAmount", formatoDecimalDb(FormatNumber(dtPartidas.Rows(j)("cuotaiva"), -1)))
                .WriteEndElement() 'cierre TaxAmount
                .WriteEndElement() 'cierre tax
                .WriteEndElement()
                .WriteEndElement() 'cierre InvoiceLine
            Next
            .WriteEndElement() 'cierre Items
            '-----PaymentDetails-----
            .WriteStartElement("PaymentDetails")
            .WriteStartElement("Installment")
            ' The single instalment falls due on the issue date, is paid by transfer (code 04) and
            ' is for the recomputed Total.
            .WriteElementString("InstallmentDueDate", formatoFechaDb(rwFactura("fecha")))
            .WriteElementString("InstallmentAmount", formatoDecimalDb(FormatNumber(rwTotal("Total"), -1)))
            .WriteElementString("PaymentMeans", "04") '02 Cheque nominativo 03 Cheque cruzado 04 Transferencia 14 Confirmación de créditos documentarios 15 Efectivo
            .WriteStartElement("AccountToBeCredited")
            ' The IBAN is the company's default bank account, not anything stored on the client.
            .WriteElementString("IBAN", IbanEmpresa())
            .WriteStartElement("BranchInSpainAddress")
            ' The branch address is filled in from the client's town, postcode and province, with
            ' the town also used in the Address field.
            .WriteElementString("Address", rwCliente("poblacion"))
            .WriteElementString("PostCode", rwCliente("codigopostal"))
            .WriteElementString("Town", rwCliente("poblacion"))
            .WriteElementString("Province", rwCliente("provincia"))
            .WriteElementString("CountryCode", "ESP")
            .WriteEndElement() 'cierre dirección
            .WriteEndElement() 'cierre AccountToBeCredited
            .WriteEndElement() 'cierre Installment
            .WriteEndElement() 'cierre PaymentDetails
            .WriteEndElement() 'cierre Invoice
            .WriteEndElement() 'cierre Invoices
            .WriteEndElement() 'cierre Facturae
            .WriteEndDocument()
            .Close()
        End With
        Finally
            xmlWriter.Close()
        End Try
        ' This line is only reached after the writer has closed without an exception.
        frmProgreso.Close()
    End Sub

    ''' <summary>
    ''' Reads the company's account marked pordefecto from the common database. With several such
    ''' accounts the first row returned is used, and with none Rows(0) raises an exception.
    ''' </summary>
    Private Function IbanEmpresa() As String
        Return consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & RWEMPRESA("id") & " And pordefecto=true", bdComunServer).Rows(0)("cuentabanco")
    End Function

    ''' <summary>
    ''' Joins name and both surnames with single spaces and trims only the ends. For example, "Ana",
    ''' "" and "Ruiz" give "Ana  Ruiz" with two spaces, and "Ana", "" and "" give "Ana".
    ''' </summary>
    Private Function nombreCompletoCliente(ByVal rwCliente As DataRow) As String
        Return (rwCliente("nombre") & " " & rwCliente("apellido1") & " " & rwCliente("apellido2")).ToString.Trim
    End Function

    ''' <summary>
    ''' Each address part is added only when it is not empty. For example, "C/", "Mayor", "5", "B",
    ''' "2" and "A" give "C/ Mayor, 5 Esc:B - 2A". With an empty via the result starts with a space,
    ''' because the street is added after one.
    ''' </summary>
    Private Function direccionCliente(ByVal rwCliente As DataRow) As String
        Dim dir As String = ""
        If rwCliente("via") <> "" Then dir = rwCliente("via")
        If rwCliente("direccion") <> "" Then dir &= " " & rwCliente("direccion")
        If rwCliente("numero") <> "" Then dir &= ", " & rwCliente("numero")
        If rwCliente("escalera") <> "" Then dir &= " Esc:" & rwCliente("escalera")
        If rwCliente("piso") <> "" Then dir &= " - " & rwCliente("piso")
        ' The door is added with no separator, straight after the floor.
        If rwCliente("puerta") <> "" Then dir &= "" & rwCliente("puerta")
        Return dir
    End Function

    ''' <summary>
    ''' Builds the company address like the client version, but writes the stair and floor after a
    ''' plain space. For example, "C/", "Mayor", "5", "B", "2" and "A" give "C/ Mayor, 5 B 2A".
    ''' </summary>
    Private Function direccionEmpresa() As String
        Dim dir As String = ""
        If RWEMPRESA("via") <> "" Then dir &= RWEMPRESA("via")
        ' Trimming after adding the street name means an empty via does not leave a leading space.
        If RWEMPRESA("direccion") <> "" Then dir = (dir & " " & RWEMPRESA("direccion")).ToString.Trim
        If RWEMPRESA("numero") <> "" Then dir &= ", " & RWEMPRESA("numero")
        If RWEMPRESA("escalera") <> "" Then dir &= " " & RWEMPRESA("escalera")
        If RWEMPRESA("piso") <> "" Then dir &= " " & RWEMPRESA("piso")
        If RWEMPRESA("puerta") <> "" Then dir &= "" & RWEMPRESA("puerta")
        Return dir
    End Function

    ''' <summary>
    ''' Joins the company name and surnames with single spaces and trims the ends. The seller's
    ''' LegalEntity branch uses this for both of its names.
    ''' </summary>
    Private Function nomreCompletoEmpresa() As String
        Return (RWEMPRESA("nombre") & " " & RWEMPRESA("apellido1") & " " & RWEMPRESA("apellido2")).ToString.Trim
    End Function

    ''' <summary>
    ''' Returns "F" only when TipoCif gives exactly "Persona fisica". Every other result, including
    ''' a cif it doesn't recognise, gives "J".
    ''' </summary>
    Private Function PersonTypeCode(ByVal cif As String) As String
        If TipoCif(cif) = "Persona fisica" Then
            Return "F"
        Else
            Return "J"
        End If
    End Function

End Module
