''' <summary>
''' Builds SEPA direct-debit remittance files as ISO 20022 pain.008.001.02 XML, with one public
''' routine for the CORE scheme and one for B2B. Each routine writes a group header and a single
''' payment-information block for the creditor taken from the empresa row, then one transaction
''' block per row of adeudos, advancing the shared progress form after each stage. Helper functions
''' supply the creditor's address lines, look up the country code and BIC in database tables through
''' consultar, and compute the creditor identifier with mod-97 check digits. If writing fails, the
''' partial file is closed and deleted, the progress form is closed and the exception is rethrown.
''' </summary>
Module modEsquemas
    ''' <summary>
    ''' Writes a CORE-scheme remittance to rutaFichero\nombrefichero.xml. fecha must be convertible
    ''' by CDate. empresa needs the name, address, pais and cif columns. Each adeudos row needs
    ''' numeroRecibo, importe, cif, fecha, nombre, iban and concepto.
    ''' </summary>
    Friend Sub basico(ByVal fecha As String, ByVal rutaFichero As String, ByVal nombrefichero As String, ByVal sufijo As String, ByVal iban As String, ByVal empresa As DataRow, ByVal adeudos As DataTable, ByVal sumaRemesa As Double, ByVal secuencia As String)
        Dim documentoXml As System.Xml.XmlTextWriter
        Dim nodoXML As String
        Dim contador, progress As Integer

        frmProgreso.Show()
        ' progress first sizes the bar to the row count plus 10. It is then reused as a 10 ms
        ' pause between steps. The increments 4 + 4 + one per row + 2 add up to exactly that
        ' maximum, so 3 rows give a maximum of 13 reached at the end.
        progress = adeudos.Rows.Count + 10
        frmProgreso.pbProceso.Maximum = progress
        contador = 0
        progress = 10

        documentoXml = New System.Xml.XmlTextWriter(rutaFichero & "\" & nombrefichero & ".xml", Text.Encoding.UTF8)
        Try
        documentoXml.Formatting = System.Xml.Formatting.Indented
        ' Passing True writes standalone="yes" in the XML declaration.
        documentoXml.WriteStartDocument(True)
        frmProgreso.pbProceso.Value = 10
        Threading.Thread.Sleep(100)
        With documentoXml
            .WriteStartElement("Document")
            ' Writing xmlns as an attribute on the root makes it the default namespace, so every
            ' unprefixed child element belongs to pain.008.001.02.
            .WriteAttributeString("xmlns", "urn:iso:std:iso:20022:tech:xsd:pain.008.001.02")
            .WriteStartElement("CstmrDrctDbtInitn")

            .WriteStartElement("GrpHdr")
            ' The message id is "PRE", an 8-digit date, a 6-digit time, the fixed "00001" and the
            ' creditor's cif concatenated.
            .WriteElementString("MsgId", "PRE" & Format(Date.Now, "yyyyMMdd") & Format(Date.Now, "HHmmss") & "00001" & empresa("cif"))
            .WriteElementString("CreDtTm", Format(Date.Now, "yyyy-MM-dd") & "T" & Format(Date.Now, "HH:mm:ss"))
            .WriteElementString("NbOfTxs", adeudos.Rows.Count)
            ' FormatNumber uses the current culture with two decimals and grouping. The
            ' replacements expect dot grouping and a comma decimal, so 1234.5 shows as "1.234,50"
            ' and becomes "1234.50".
            .WriteElementString("CtrlSum", FormatNumber(sumaRemesa).Replace(".", "").Replace(",", "."))
            .WriteStartElement("InitgPty")
            ' Each name part is trimmed before joining, so inner padding from fixed-width columns
            ' does not reach the output.
            .WriteElementString("Nm", empresa("nombre").ToString.Trim & " " & empresa("apellido1").ToString.Trim & " " & empresa("apellido2").ToString.Trim)
            .WriteStartElement("Id")
            .WriteStartElement("OrgId")
            .WriteStartElement("Othr")
            .WriteElementString("Id", identificador(empresa("cif"), sufijo))
            .WriteStartElement("SchmeNm")
            .WriteElementString("Prtry", "SEPA")
            .WriteEndElement()
            .WriteEndElement()
            .WriteEndElement()
            .WriteEndElement()
            .WriteEndElement()
            ' These six closes end SchmeNm, Othr, OrgId, Id, InitgPty and GrpHdr in that order.
            .WriteEndElement()

            contador = contador + 4
            frmProgreso.progreso(contador)
            Threading.Thread.Sleep(progress)

            .WriteStartElement("PmtInf")
            ' The payment block id is the cif followed by today's date in yyyy-MM-dd form.
            .WriteElementString("PmtInfId", empresa("cif") & Format(Date.Now, "yyyy-MM-dd"))
            .WriteElementString("PmtMtd", "DD")
            .WriteElementString("NbOfTxs", adeudos.Rows.Count)
            .WriteElementString("CtrlSum", FormatNumber(sumaRemesa).Replace(".", "").Replace(",", "."))
            .WriteStartElement("PmtTpInf")
            .WriteStartElement("SvcLvl")
            .WriteElementString("Cd", "SEPA")
            .WriteEndElement()
            .WriteStartElement("LclInstrm")
            .WriteElementString("Cd", "CORE")
            .WriteEndElement()
            ' The sequence type is written as RCUR for every file.
            .WriteElementString("SeqTp", "RCUR")
            .WriteEndElement()
            ' The requested collection date is the one given in fecha.
            .WriteElementString("ReqdColltnDt", Format(CDate(fecha), "yyyy-MM-dd"))
            .WriteStartElement("Cdtr")
            ' Here only the joined string is trimmed, so padding inside each part stays.
            .WriteElementString("Nm", (empresa("nombre") & " " & empresa("apellido1") & " " & empresa("apellido2")).ToString.Trim)
            .WriteStartElement("PstlAdr")
            ' codPais returns an empty string when the country is not in the table, which gives an
            ' empty Ctry element.
            .WriteElementString("Ctry", codPais(empresa("pais")))
            ' direccionCompleta leaves a trailing space after its last non-empty part.
            .WriteElementString("AdrLine", direccionCompleta(empresa("via"), empresa("direccion"), empresa("numero"), empresa("escalera"), empresa("piso"), empresa("puerta")))
            .WriteElementString("AdrLine", poblacionCompleta(empresa("codigopostal"), empresa("poblacion")))
            .WriteEndElement()
            .WriteEndElement()
            .WriteStartElement("CdtrAcct")
            .WriteStartElement("Id")
            .WriteElementString("IBAN", iban)
            .WriteEndElement()
            .WriteEndElement()
            .WriteStartElement("CdtrAgt")
            .WriteStartElement("FinInstnId")
            ' bic writes a BIC child only when the bank lookup finds a row. Otherwise FinInstnId
            ' is left empty.
            bic(documentoXml, iban)
            .WriteEndElement()
            .WriteEndElement()
            .WriteElementString("ChrgBr", "SLEV")
            .WriteStartElement("CdtrSchmeId")
            .WriteStartElement("Id")
            .WriteStartElement("PrvtId")
            .WriteStartElement("Othr")
            .WriteElementString("Id", identificador(empresa("cif"), sufijo))
            .WriteStartElement("SchmeNm")
            .WriteElementString("Prtry", "SEPA")
            .WriteEndElement()
            .WriteEndElement()
            .WriteEndElement()
            .WriteEndElement()
            ' Closes SchmeNm, Othr, PrvtId, Id and CdtrSchmeId. PmtInf stays open so the
            ' transactions below nest inside it until it is closed after the loop.
            .WriteEndElement()

            contador = contador + 4
            frmProgreso.progreso(contador)
            Threading.Thread.Sleep(progress)

            ' Each row of adeudos becomes one DrctDbtTxInf block. With zero rows the payment block
            ' is written with no transactions and NbOfTxs set to 0.
            For i = 0 To adeudos.Rows.Count - 1
                .WriteStartElement("DrctDbtTxInf")
                .WriteStartElement("PmtId")
                .WriteElementString("EndToEndId", "Recibo " & adeudos.Rows(i).Item("numeroRecibo"))
                .WriteEndElement()

                .WriteStartElement("InstdAmt")
                .WriteAttributeString("Ccy", "EUR")
                ' The amount goes through the same culture-dependent conversion as CtrlSum, fixed
                ' to two decimals.
                .WriteString(FormatNumber(CDbl(adeudos.Rows(i).Item("importe")), 2).Replace(".", "").Replace(",", "."))
                .WriteEndElement()

                .WriteStartElement("DrctDbtTx")
                .WriteStartElement("MndtRltdInf")
                ' The mandate id is the debtor's cif column, and the signature date is that row's
                ' fecha.
                .WriteElementString("MndtId", adeudos.Rows(i).Item("cif"))
                .WriteElementString("DtOfSgntr", Format(CType(adeudos.Rows(i).Item("fecha"), Date), "yyyy-MM-dd"))
                .WriteEndElement()
                .WriteEndElement()

                .WriteStartElement("DbtrAgt")
                .WriteStartElement("FinInstnId")
                ' The debtor agent is written as an empty FinInstnId in this variant.
                .WriteEndElement()
                .WriteEndElement()

                .WriteStartElement("Dbtr")
                .WriteElementString("Nm", adeudos.Rows(i).Item("nombre"))
                .WriteEndElement()

                .WriteStartElement("DbtrAcct")
                .WriteStartElement("Id")
                .WriteElementString("IBAN", adeudos.Rows(i).Item("iban"))
                .WriteEndElement()
                .WriteEndElement()

                .WriteStartElement("RmtInf")
                .WriteElementString("Ustrd", adeudos.Rows(i).Item("concepto"))
                .WriteEndElement()

                .WriteEndElement()

                contador = contador + 1
                frmProgreso.progreso(contador)
                Threading.Thread.Sleep(progress)
            Next i

            ' This closes PmtInf. WriteEndDocument then closes the still-open CstmrDrctDbtInitn
            ' and Document elements.
            .WriteEndElement()
            .WriteEndDocument()
            .Close()
        End With
        Catch
            ' Closing first releases the file handle so the delete can succeed. Throw then
            ' rethrows the original exception to the caller.
            documentoXml.Close()
            IO.File.Delete(rutaFichero & "\" & nombrefichero & ".xml")
            frmProgreso.Close()
            Throw
        End Try
        ' The final +2 brings contador to the bar's maximum of row count plus 10.
        contador = contador + 2
        frmProgreso.progreso(contador)
        Threading.Thread.Sleep(progress)
        frmProgreso.Close()
    End Sub

    ''' <summary>
    ''' Produces the same document as basico, with these differences: the local instrument is B2B,
    ''' both agents carry the fixed BIC NOTPROVIDED instead of a database lookup, and name parts are
    ''' joined without trimming.
    ''' </summary>
    Friend Sub b2b(ByVal fecha As String, ByVal rutaFichero As String, ByVal nombrefichero As String, ByVal sufijo As String, ByVal iban As String, ByVal empresa As DataRow, ByVal adeudos As DataTable, ByVal sumaRemesa As Double, ByVal secuencia As String)
        Dim documentoXml As System.Xml.XmlTextWriter
        Dim nodoXML As String
        Dim contador, progress As Integer

        frmProgreso.Show()
        progress = adeudos.Rows.Count + 10
        frmProgreso.pbProceso.Maximum = progress
        progress = 10
        contador = 0

        documentoXml = New System.Xml.XmlTextWriter(rutaFichero & "\" & nombrefichero & ".xml", Text.Encoding.UTF8)
        Try
        documentoXml.Formatting = System.Xml.Formatting.Indented
        documentoXml.WriteStartDocument(True)
        frmProgreso.pbProceso.Value = 10
        Threading.Thread.Sleep(100)
        With documentoXml
            .WriteStartElement("Document")
            .WriteAttributeString("xmlns", "urn:iso:std:iso:20022:tech:xsd:pain.008.001.02")
            .WriteStartElement("CstmrDrctDbtInitn")

            .WriteStartElement("GrpHdr")
            .WriteElementString("MsgId", "PRE" & Format(Date.Now, "yyyyMMdd") & Format(Date.Now, "HHmmss") & "00001" & empresa("cif"))
            .WriteElementString("CreDtTm", Format(Date.Now, "yyyy-MM-dd") & "T" & Format(Date.Now, "HH:mm:ss"))
            .WriteElementString("NbOfTxs", adeudos.Rows.Count)
            .WriteElementString("CtrlSum", FormatNumber(sumaRemesa).Replace(".", "").Replace(",", "."))
            .WriteStartElement("InitgPty")
            ' Unlike basico, name parts are not trimmed, so any padding in the columns appears in
            ' Nm.
            .WriteElementString("Nm", (empresa("nombre") & " " & empresa("apellido1") & " " & empresa("apellido2")))
            .WriteStartElement("Id")
            .WriteStartElement("OrgId")
            .WriteStartElement("Othr")
            .WriteElementString("Id", identificador(empresa("cif"), sufijo))
            .WriteStartElement("SchmeNm")
            .WriteElementString("Prtry", "SEPA")
            .WriteEndElement()
            .WriteEndElement()
            .WriteEndElement()
            .WriteEndElement()
            .WriteEndElement()
            .WriteEndElement()

            contador = contador + 4
            frmProgreso.progreso(contador)
            Threading.Thread.Sleep(progress)

            .WriteStartElement("PmtInf")
            .WriteElementString("PmtInfId", empresa("cif") & Format(Date.Now, "yyyy-MM-dd"))
            .WriteElementString("PmtMtd", "DD")
            .WriteElementString("NbOfTxs", adeudos.Rows.Count)
            .WriteElementString("CtrlSum", FormatNumber(sumaRemesa).Replace(".", "").Replace(",", "."))
            .WriteStartElement("PmtTpInf")
            .WriteStartElement("SvcLvl")
            .WriteElementString("Cd", "SEPA")
            .WriteEndElement()
            .WriteStartElement("LclInstrm")
            ' This code is what marks the file for the business-to-business scheme.
            .WriteElementString("Cd", "B2B")
            .WriteEndElement()
            .WriteElementString("SeqTp", "RCUR")
            .WriteEndElement()
            .WriteElementString("ReqdColltnDt", Format(CDate(fecha), "yyyy-MM-dd"))
            .WriteStartElement("Cdtr")
            .WriteElementString("Nm", (empresa("nombre") & " " & empresa("apellido1") & " " & empresa("apellido2")))
            .WriteStartElement("PstlAdr")
            .WriteElementString("Ctry", codPais(empresa("pais")))
            .WriteElementString("AdrLine", direccionCompleta(empresa("via"), empresa("direccion"), empresa("numero"), empresa("escalera"), empresa("piso"), empresa("puerta")))
            .WriteElementString("AdrLine", poblacionCompleta(empresa("codigopostal"), empresa("poblacion")))
            .WriteEndElement()
            .WriteEndElement()
            .WriteStartElement("CdtrAcct")
            .WriteStartElement("Id")
            .WriteElementString("IBAN", iban)
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("CdtrAgt")
            .WriteStartElement("FinInstnId")
            ' The creditor agent always gets NOTPROVIDED here, so no bank lookup is made.
            .WriteElementString("BIC", "NOTPROVIDED")
            .WriteEndElement()
            .WriteEndElement()

            .WriteElementString("ChrgBr", "SLEV")
            .WriteStartElement("CdtrSchmeId")
            .WriteStartElement("Id")
            .WriteStartElement("PrvtId")
            .WriteStartElement("Othr")
            .WriteElementString("Id", identificador(empresa("cif"), sufijo))
            .WriteStartElement("SchmeNm")
            .WriteElementString("Prtry", "SEPA")
            .WriteEndElement()
            .WriteEndElement()
            .WriteEndElement()
            .WriteEndElement()
            .WriteEndElement()

            contador = contador + 4
            frmProgreso.progreso(contador)
            Threading.Thread.Sleep(progress)

            For i = 0 To adeudos.Rows.Count - 1
                .WriteStartElement("DrctDbtTxInf")
                .WriteStartElement("PmtId")
                .WriteElementString("EndToEndId", "Recibo " & adeudos.Rows(i).Item("numeroRecibo"))
                .WriteEndElement()

                .WriteStartElement("InstdAmt")
                .WriteAttributeString("Ccy", "EUR")
                .WriteString(FormatNumber(CDbl(adeudos.Rows(i).Item("importe")), 2).Replace(".", "").Replace(",", "."))
                .WriteEndElement()

                .WriteStartElement("DrctDbtTx")
                .WriteStartElement("MndtRltdInf")
                .WriteElementString("MndtId", adeudos.Rows(i).Item("cif"))
                .WriteElementString("DtOfSgntr", Format(CType(adeudos.Rows(i).Item("fecha"), Date), "yyyy-MM-dd"))
                .WriteEndElement()
                .WriteEndElement()

                .WriteStartElement("DbtrAgt")
                .WriteStartElement("FinInstnId")
                ' The debtor agent also gets NOTPROVIDED, where basico leaves this element empty.
                .WriteElementString("BIC", "NOTPROVIDED")
                .WriteEndElement()
                .WriteEndElement()

                .WriteStartElement("Dbtr")
                .WriteElementString("Nm", adeudos.Rows(i).Item("nombre"))
                .WriteEndElement()

                .WriteStartElement("DbtrAcct")
                .WriteStartElement("Id")
                .WriteElementString("IBAN", adeudos.Rows(i).Item("iban"))
                .WriteEndElement()
                .WriteEndElement()

                .WriteStartElement("RmtInf")
                .WriteElementString("Ustrd", adeudos.Rows(i).Item("concepto"))
                .WriteEndElement()

                .WriteEndElement()

                contador = contador + 1
                frmProgreso.progreso(contador)
                Threading.Thread.Sleep(progress)
            Next i

            .WriteEndElement()
            .WriteEndDocument()
            .Close()
        End With
        Catch
            documentoXml.Close()
            IO.File.Delete(rutaFichero & "\" & nombrefichero & ".xml")
            frmProgreso.Close()
            Throw
        End Try
        contador = contador + 2
        frmProgreso.progreso(contador)
        Threading.Thread.Sleep(progress)
        frmProgreso.Close()
    End Sub

    ''' <summary>
    ''' Takes IBAN characters 5 to 8, the bank code in a Spanish IBAN, and looks it up in the bancos
    ''' table. It writes the BIC of the first match. iban must have at least 8 characters or
    ''' Substring throws. Quotes are doubled so the code cannot break the SQL literal.
    ''' </summary>
    Private Sub bic(documentoXml As System.Xml.XmlTextWriter, iban As String)
        Dim table = consultar("SELECT * FROM bancos WHERE codigo LIKE '" & Replace(iban.Substring(4, 4), "'", "''") & "'", bdComunServer)

        If table.Rows.Count > 0 Then
            documentoXml.WriteElementString("BIC", table.Rows(0)("bic").ToString.Trim)
        End If
    End Sub

    ''' <summary>
    ''' Joins postal code and town with a space. "28001" and an empty town yield "28001 " with a
    ''' trailing space. If both parts are empty, resultado is never assigned and is returned unset.
    ''' </summary>
    Private Function poblacionCompleta(ByVal codigopostal As String, ByVal poblacion As String) As String
        Dim resultado As String

        If codigopostal <> "" Then
            resultado = resultado & codigopostal & " "
        End If

        If poblacion <> "" Then
            resultado = resultado & poblacion
        End If

        Return resultado
    End Function

    ''' <summary>
    ''' Appends each non-empty part followed by one space. Via "V", direccion "D", numero "5", an
    ''' empty escalera, piso "2" and puerta "A" give "V D 5 2 A ".
    ''' </summary>
    Private Function direccionCompleta(ByVal via As String, ByVal direccion As String, ByVal numero As String, escalera As String, piso As String, puerta As String) As String
        Dim resultado As String

        If via <> "" Then
            resultado = resultado & via & " "
        End If

        If direccion <> "" Then
            resultado = resultado & direccion & " "
        End If

        If numero <> "" Then
            resultado = resultado & numero & " "
        End If

        If escalera <> "" Then
            resultado = resultado & escalera & " "
        End If

        If piso <> "" Then
            resultado = resultado & piso & " "
        End If

        If puerta <> "" Then
            resultado = resultado & puerta & " "
        End If

        Return resultado
    End Function

    ''' <summary>
    ''' Matches the country name exactly in codigopaises and returns the iso3166_2 value of the
    ''' first row, or "" when there is no match.
    ''' </summary>
    Private Function codPais(ByVal pais As String) As String
        Dim codigo As String
        Dim tb_codPais As DataTable

        codigo = ""
        tb_codPais = consultar("SELECT * FROM codigopaises WHERE Pais='" & Replace(pais, "'", "''") & "'", bdComunServer)
        If tb_codPais.Rows.Count <> 0 Then
            codigo = tb_codPais.Rows(0).Item("iso3166_2")
        End If
        Return codigo
    End Function

    ''' <summary>
    ''' Returns "ES", two check digits, sufijo and the cif. Only cif and "ES00" enter the check
    ''' calculation; sufijo does not.
    ''' </summary>
    Private Function identificador(ByVal cif As String, ByVal sufijo As String) As String
        Dim numero, calculo As Double
        Dim dato As String
        Dim digitos As String
        Dim letra As String
        Dim i As Integer

        'Tratamiento del identificador del acreedor
        numero = 0
        calculo = 0
        ' The country code and placeholder digits go after the national id, so the mod-97
        ' remainder is taken over id + country + 00.
        dato = cif & "ES00"

        '-- ASIGNANDO VALOR A CADA LETRA
        dato = Replace(dato, "A", "10")
        dato = Replace(dato, "B", "11")
        dato = Replace(dato, "C", "12")
        dato = Replace(dato, "D", "13")
        dato = Replace(dato, "E", "14")
        dato = Replace(dato, "F", "15")
        dato = Replace(dato, "G", "16")
        dato = Replace(dato, "H", "17")
        dato = Replace(dato, "I", "18")
        dato = Replace(dato, "J", "19")
        dato = Replace(dato, "K", "20")
        dato = Replace(dato, "L", "21")
        dato = Replace(dato, "M", "22")
        dato = Replace(dato, "N", "23")
        dato = Replace(dato, "O", "24")
        dato = Replace(dato, "P", "25")
        dato = Replace(dato, "Q", "26")
        dato = Replace(dato, "R", "27")
        dato = Replace(dato, "S", "28")
        dato = Replace(dato, "T", "29")
        dato = Replace(dato, "U", "30")
        dato = Replace(dato, "V", "31")
        dato = Replace(dato, "W", "32")
        dato = Replace(dato, "X", "33")
        dato = Replace(dato, "Y", "34")
        dato = Replace(dato, "Z", "35")

        '-- CALCULO DEL DIGITO DE CONTROL
        For i = 1 To Len(dato)
            ' Concatenating the running remainder with the next digit and reducing mod 97 gives
            ' the remainder of the whole digit string without a huge number. For cif "1", dato is
            ' "1142800", and the remainders run 1, 11, 17, 75, 79, 14, 43.
            calculo = (calculo & Mid(dato, i, 1)) Mod 97
        Next i
        ' 98 minus the remainder gives the check value from 2 to 98. For the "1" example, 98 - 43
        ' = 55, so the result is "ES55" & sufijo & "1".
        numero = 98 - calculo
        digitos = CStr(numero)
        ' A remainder of 90 gives 8, which is padded to "08" so the check part is always two
        ' characters.
        If Len(digitos) = 1 Then digitos = "0" & digitos

        'Identificador completo
        Return "ES" & digitos & sufijo & cif
    End Function

End Module
