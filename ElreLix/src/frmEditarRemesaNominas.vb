' Builds a payroll transfer remittance. It lists transfer receipts that are still pending and due
' by a chosen date, lets the user tick which ones to pay, and totals them. It then writes an ISO
' 20022 pain.001.001.03 XML file and records each payment in the database. verRemesa instead shows
' an already stored remittance read-only. The file name uses characters of the selected account
' text, so cargarCuentas should bind the account list before nuevaRemesa or verRemesa fill the
' list. The cargando flag keeps ItemChecked events from recalculating the total while rows are
' being added.
Imports System.Data.OleDb
Imports System.Text
Imports System.Xml

Public Class frmEditarRemesaNominas

    ''' <summary>
    ''' Starts True so check events raised while the form is set up are ignored; only nuevaRemesa
    ''' sets it back to False, so in view mode the total comes solely from verRemesa's own
    ''' sumaRemesa call.
    ''' </summary>
    Dim cargando As Boolean = True

    Friend Sub cargarCuentas()
        ' Only accounts of the company whose id is shown on the main form; the display text is the
        ' account number, which later code slices with Mid.
        Dim rsCuentas As DataTable = consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & frmPrincipal.lbId.Text, bdComunServer)
        txtCuentas.DataSource = rsCuentas
        txtCuentas.ValueMember = "id"
        txtCuentas.DisplayMember = "cuentabanco"
    End Sub

    Friend Sub nuevaRemesa()
        cargando = True
        ToolStrip1.Enabled = False
        ' CDate throws if the date box holds text that cannot be parsed.
        Dim fecha As String = formatoFechaDb(CDate(txtFecha.Text))
        ' Pending amount is the receipt amount minus the sum of its payments, with COALESCE giving
        ' 0 when the LEFT JOIN finds none: a receipt of 1000 with payments of 300 and 200 shows
        ' 500. One row per receipt, oldest due date first.
        Dim rs As DataTable = consultar("SELECT 
    rrhh_recibos.id,
    rrhh_recibos.vencimiento,
    CONCAT(rrhh_obreros.nombre, ' ', rrhh_obreros.apellido1, ' ', rrhh_obreros.apellido2) AS obrero,
    rrhh_obreros.iban,
    rrhh_recibos.importe - COALESCE(SUM(rrhh_pagos.importe), 0) AS importePendiente
FROM rrhh_recibos
JOIN rrhh_nominas 
    ON rrhh_recibos.idnomina = rrhh_nominas.id
JOIN rrhh_obreros 
    ON rrhh_nominas.idobrero = rrhh_obreros.id
LEFT JOIN rrhh_pagos 
    ON rrhh_recibos.id = rrhh_pagos.idrecibo
WHERE rrhh_recibos.formapago = 'TRANSFERENCIA'
  AND rrhh_recibos.vencimiento <= '" & fecha.Replace("'", "''") & "'
  AND rrhh_recibos.situacion = 'Pte de pago'
GROUP BY 
    rrhh_recibos.id,
    rrhh_recibos.vencimiento,
    rrhh_obreros.nombre,
    rrhh_obreros.apellido1,
    rrhh_obreros.apellido2,
    rrhh_obreros.iban,
    rrhh_recibos.importe
ORDER BY rrhh_recibos.vencimiento", bdEmpresaServer)

        lvListado.Items.Clear()
        ' Column layout is fixed: item text is the receipt id, then due date, worker name, IBAN
        ' and amount at SubItems 1 to 4; sumaRemesa and the file writer read these positions.
        For i As Integer = 0 To rs.Rows.Count - 1 Step 1
            lvListado.Items.Add(rs.Rows(i)("id"))
            lvListado.Items(i).Checked = chTodos.Checked
            lvListado.Items(i).SubItems.Add(rs.Rows(i)("vencimiento"))
            lvListado.Items(i).SubItems.Add(rs.Rows(i)("obrero"))
            lvListado.Items(i).SubItems.Add(rs.Rows(i)("iban"))
            lvListado.Items(i).SubItems.Add(rs.Rows(i)("importePendiente"))
        Next
        sumaRemesa()
        txtRutaFichero.Text = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        ' Default name is "RRHH", then the date text without slashes, "_" and characters 5 to 8 of
        ' the account, the same four characters obtenerNombreBanco uses as the bank code.
        txtNombreFichero.Text = "RRHH" & txtFecha.Text.Replace("/", "") & "_" & Mid(txtCuentas.Text, 5, 4)
        cargando = False
    End Sub

    ''' <summary>
    ''' Normalises the short date, using the current year as the default, and always reloads the
    ''' list, which resets all ticks to the check-all state.
    ''' </summary>
    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        txtFecha.Text = formatoCortoFecha(txtFecha.Text, Date.Now.Year)
        nuevaRemesa()
    End Sub

    ''' <summary>
    ''' Each change raises ItemChecked, so outside loading the total is recalculated once per item.
    ''' </summary>
    Private Sub chTodos_CheckedChanged(sender As Object, e As EventArgs) Handles chTodos.CheckedChanged
        For i As Integer = 0 To lvListado.Items.Count - 1
            lvListado.Items(i).Checked = chTodos.Checked
        Next
    End Sub

    Private Sub lvListado_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles lvListado.ItemChecked
        If cargando Then Exit Sub
        ' Recalculates only for a new remittance, where lbId is empty.
        If lbId.Text = "" Then sumaRemesa()
    End Sub

    ''' <summary>
    ''' Adds the amount column of ticked rows. A row with a red background is forced unticked and
    ''' never counted. Example: ticked rows of 500 and 250.50 give 750.50, formatted by FormatNumber
    ''' in the current culture.
    ''' </summary>
    Sub sumaRemesa()
        Dim totalRemesa As Decimal = 0
        For i As Integer = 0 To lvListado.Items.Count - 1
            Dim totalRecibo As Decimal = CDec(lvListado.Items(i).SubItems(4).Text)
            If lvListado.Items(i).BackColor = System.Drawing.Color.Red Then
                lvListado.Items(i).Checked = False
            Else
                If lvListado.Items(i).Checked Then totalRemesa += totalRecibo
            End If
        Next
        txtTotalRemesa.Text = FormatNumber(totalRemesa)
    End Sub

    ''' <summary>
    ''' The three checks run in this order and stop at the first empty field, so nothing is written
    ''' until path, name and suffix are all filled.
    ''' </summary>
    Private Sub btnAceptarPartida_Click(sender As Object, e As EventArgs) Handles btnAceptarPartida.Click
        If txtRutaFichero.Text = "" Then
            MsgBox("Para generar un fichero de remesa es necesario que ponga la ruta", vbInformation, "Aviso")
            Exit Sub
        End If

        If txtNombreFichero.Text = "" Then
            MsgBox("Para generar un fichero de remesa es necesario que ponga el nombre del fichero", vbInformation, "Aviso")
            Exit Sub
        End If

        If txtSufijo.Text = "" Then
            MsgBox("Para generar un fichero de remesa es necesario que ponga el sufijo", vbInformation, "Aviso")
            Exit Sub
        End If


        Dim ruta As String = txtRutaFichero.Text
        Dim nombreFichero As String = txtNombreFichero.Text
        ' The count of ticked rows and the displayed total become NbOfTxs and CtrlSum. The total
        ' is converted by formatoDecimalDb into the same format used for each transaction amount.
        Dim totalTrans As Integer = lvListado.CheckedItems.Count
        Dim totalRemesa As String = formatoDecimalDb(txtTotalRemesa.Text)
        ' Company name is nombre, apellido1 and apellido2 from rwEmpresa, each trimmed and joined
        ' by single spaces.
        Dim nombreEmpresa As String = rwEmpresa("nombre").ToString.Trim & " " & rwEmpresa("apellido1").ToString.Trim & " " & rwEmpresa("apellido2").ToString.Trim
        Dim sufijo As String = txtSufijo.Text.Trim
        Dim ibanEmpresa As String = txtCuentas.Text
        ' The remittance and execution date is today, not the date in txtFecha; going through the
        ' short date string drops the time.
        Dim fechaRemesa As String = formatoFechaDb(CDate(Date.Now.ToShortDateString))
        ' Payment source label: bank name, " - " and ten characters starting at position 15 of the
        ' account text.
        Dim fuentePago As String = txtNombreBanco.Text & " - " & Mid(txtCuentas.Text, 15, 10)

        generarFicheroRemesaTransferencia(
            rwEmpresa,
            ruta,
            nombreFichero,
            totalTrans,
            totalRemesa,
            nombreEmpresa,
            sufijo,
            ibanEmpresa,
            fechaRemesa,
            fuentePago
        )
        ' The form is disposed after generating, so each remittance needs a new instance.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Read-only view of the remittance whose id is in lbId. It disables the edit panel, hides
    ''' check-all and the id column, and shrinks the form by 32 pixels. Rows(0) throws if the id no
    ''' longer exists.
    ''' </summary>
    Friend Sub verRemesa()
        pn1.Enabled = False
        chTodos.Visible = False
        lvListado.Columns(0).Width = 0
        Me.Height = 655 - 32

        Dim rs As DataTable = consultar("SELECT * FROM rrhh_remesas WHERE id=" & lbId.Text, bdEmpresaServer)
        With rs.Rows(0)
            txtCuentas.Text = .Item("cuenta")
            txtNombreBanco.Text = obtenerNombreBanco(txtCuentas.Text)
            txtFecha.Text = .Item("fecha")
        End With

        ' Amounts shown here are the payments stored for the remittance, not pending balances, and
        ' the IBAN comes from the receipt rather than from the worker.
        Dim rsPagos As DataTable = consultar("SELECT rrhh_recibos.id, rrhh_recibos.vencimiento, " &
                                                 " CONCAT(rrhh_obreros.nombre, ' ', rrhh_obreros.apellido1, ' ', rrhh_obreros.apellido2) AS obrero, " &
                                                 " rrhh_recibos.iban, rrhh_pagos.importe
FROM rrhh_pagos
JOIN rrhh_recibos ON rrhh_pagos.idrecibo=rrhh_recibos.id
JOIN rrhh_nominas ON rrhh_recibos.idnomina=rrhh_nominas.id
JOIN rrhh_obreros ON rrhh_nominas.idobrero=rrhh_obreros.id
WHERE rrhh_pagos.idremesa=" & lbId.Text, bdEmpresaServer)

        lvListado.Items.Clear()
        For i As Integer = 0 To rsPagos.Rows.Count - 1
            lvListado.Items.Add(rsPagos.Rows(i)("id"))
            ' Rows are ticked only if check-all is ticked, and sumaRemesa counts only ticked rows.
            lvListado.Items(i).Checked = chTodos.Checked
            lvListado.Items(i).SubItems.Add(rsPagos.Rows(i)("vencimiento"))
            lvListado.Items(i).SubItems.Add(rsPagos.Rows(i)("obrero"))
            lvListado.Items(i).SubItems.Add(rsPagos.Rows(i)("iban"))
            lvListado.Items(i).SubItems.Add(rsPagos.Rows(i)("importe"))
        Next
        sumaRemesa()
        txtRutaFichero.Text = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        ' Same default file name rule as nuevaRemesa.
        txtNombreFichero.Text = "RRHH" & txtFecha.Text.Replace("/", "") & "_" & Mid(txtCuentas.Text, 5, 4)

    End Sub

    ''' <summary>
    ''' Inserts the remittance row first to get its id, writes the group header, then for each
    ''' ticked row writes one transaction and immediately inserts its payment and marks the receipt
    ''' paid. Database writes happen inside the loop, so rows handled before an error keep their
    ''' payment records.
    ''' </summary>
    Private Sub generarFicheroRemesaTransferencia(
    rwEmpresa As DataRow,
    rutaFichero As String,
    nombrefichero As String,
    totalTransferencias As Integer,
    totalRemesa As String,  'string porque viene de campo de texto y lo quiero tal cual
    nombreEmpresa As String,
    sufijo As String,
    ibanEmpresa As String,
    fechaRemesa As String,
    fuentePago As String
)
        frmProgreso.Show()
        ' CREAMOS LA REMESA EN LA TABLA rrhh_remesas
        Dim idRemesa As Integer = consultar("INSERT INTO rrhh_remesas (fecha, sufijo, cuenta, total, situacion) " &
                "VALUES('" & fechaRemesa.Replace("'", "''") & "', '" & sufijo.Replace("'", "''") & "', '" & ibanEmpresa.Replace("'", "''") & "', '" & totalRemesa.Replace("'", "''") & "', 'Generada'); SELECT LAST_INSERT_ID() AS MaxDeid", bdEmpresaServer).Rows(0).Item("MaxDeid")
        ' Only sets BtchBookg to "true".
        Dim usarNamespace As Boolean = True

        ' Folder, backslash, name and ".xml"; opening the writer on this path overwrites an
        ' existing file.
        Dim rutaCompleta As String = rutaFichero & "\" & nombrefichero & ".xml"

        Dim cifEmpresa As String = rwEmpresa("cif").ToString.Trim
        Dim xmlDoc As New XmlTextWriter(rutaCompleta, System.Text.Encoding.UTF8) With {.Formatting = Formatting.Indented}

        ' The argument True writes standalone="yes" in the XML declaration.
        xmlDoc.WriteStartDocument(True)

        With xmlDoc

            .WriteStartElement("Document")
            ' Default namespace of the pain.001.001.03 customer credit transfer schema.
            .WriteAttributeString("xmlns", "urn:iso:std:iso:20022:tech:xsd:pain.001.001.03")
            .WriteStartElement("CstmrCdtTrfInitn")

            .WriteStartElement("GrpHdr")
            ' MsgId is "PRE", the current date and time as digits, the literal "00001" and the
            ' company CIF.
            .WriteElementString("MsgId", "PRE" & Format(Date.Now, "yyyyMMdd") & Format(Date.Now, "HHmmss") & "00001" & cifEmpresa)
            .WriteElementString("CreDtTm", Format(Date.Now, "yyyy-MM-dd") & "T" & Format(Date.Now, "HH:mm:ss"))
            ' NbOfTxs and CtrlSum are repeated in PmtInf with the same values, so both must agree
            ' with the transactions written below.
            .WriteElementString("NbOfTxs", totalTransferencias.ToString)
            .WriteElementString("CtrlSum", totalRemesa)
            .WriteStartElement("InitgPty")
            .WriteElementString("Nm", nombreEmpresa.Trim)
            .WriteStartElement("Id")
            .WriteStartElement("OrgId")
            .WriteStartElement("Othr")
            .WriteElementString("Id", cifEmpresa)
            .WriteEndElement() 'Cierre de Othr
            .WriteEndElement() 'CIerre de OrgId
            .WriteEndElement() 'Cierre de Id
            .WriteEndElement() 'Cierre de InitgPty
            .WriteEndElement() 'Cierre de Grphdr

            'INICIO INFORMACION TRANSFERENCIAS
            .WriteStartElement("PmtInf")
            ' PmtInfId is the CIF followed by the remittance date with its hyphens removed.
            .WriteElementString("PmtInfId", cifEmpresa & Replace(fechaRemesa, "-", ""))
            .WriteElementString("PmtMtd", "TRF")
            .WriteElementString("BtchBookg", usarNamespace.ToString.ToLower)
            .WriteElementString("NbOfTxs", totalTransferencias.ToString)
            .WriteElementString("CtrlSum", totalRemesa)
            .WriteStartElement("PmtTpInf") 'Inicio de información de Servicio de pago
            .WriteStartElement("SvcLvl") 'Inicio de Código de servicio
            .WriteElementString("Cd", "SEPA")
            .WriteEndElement() 'Cierre de Codigo de servicio
            .WriteEndElement() 'Cierre de inforamion de Servicio de pago
            .WriteElementString("ReqdExctnDt", fechaRemesa)
            .WriteStartElement("Dbtr")
            .WriteElementString("Nm", nombreEmpresa.Trim)
            .WriteStartElement("PstlAdr")
            ' An unknown country name yields an empty Ctry element.
            .WriteElementString("Ctry", codPais(rwEmpresa("pais").ToString))
            ' Two address lines: street parts, then postcode and town.
            .WriteElementString("AdrLine", direccionCompleta(rwEmpresa("via").ToString, rwEmpresa("direccion").ToString, rwEmpresa("numero").ToString, rwEmpresa("escalera").ToString, rwEmpresa("piso").ToString, rwEmpresa("puerta").ToString))
            .WriteElementString("AdrLine", poblacionCompleta(rwEmpresa("codigopostal").ToString, rwEmpresa("poblacion").ToString))
            .WriteEndElement() 'Cierre de PstADr
            .WriteEndElement() 'Cierre de Dbtr
            .WriteStartElement("DbtrAcct")
            .WriteStartElement("Id")
            .WriteElementString("IBAN", ibanEmpresa.Trim)
            .WriteEndElement() 'Cierre Id
            .WriteElementString("Ccy", "EUR")
            .WriteEndElement() 'Cieer de DbtrACct
            .WriteStartElement("DbtrAgt")
            .WriteStartElement("FinInstnId")
            .WriteStartElement("PstlAdr")
            .WriteElementString("Ctry", "ES")
            .WriteEndElement()
            .WriteEndElement()
            .WriteEndElement()
            ' SLEV means charges follow the SEPA service level.
            .WriteElementString("ChrgBr", "SLEV")

            ' RELLENO DE LAS TRANSFERENCIAS
            Dim totaltrans As Integer = lvListado.CheckedItems.Count
            ' The progress bar runs from 0 to the number of ticked rows.
            frmProgreso.pbProceso.Maximum = totaltrans
            For i As Integer = 0 To totaltrans - 1 Step 1
                Dim lvItem As ListViewItem = lvListado.CheckedItems(i)
                ' Implicit conversion of the item text; a non-numeric id throws here.
                Dim idRecibo As Integer = lvItem.Text
                Dim nombreAcreedor As String = lvItem.SubItems(2).Text.Trim
                ' The amount is the displayed pending amount, converted the same way as CtrlSum.
                Dim importeRecibo As String = formatoDecimalDb(lvItem.SubItems(4).Text)
                Dim ibanAcreedor As String = lvItem.SubItems(3).Text.Trim


                .WriteStartElement("CdtTrfTxInf")
                .WriteStartElement("PmtId")
                ' EndToEndId is "NOMINA", the date digits, "-" and the receipt id, so each receipt
                ' is unique within one remittance.
                .WriteElementString("EndToEndId", "NOMINA" & Replace(fechaRemesa, "-", "") & "-" & idRecibo.ToString)
                .WriteEndElement() 'Cierre PmtId
                .WriteStartElement("Amt")
                .WriteStartElement("InstdAmt")
                .WriteAttributeString("Ccy", "EUR")
                .WriteString(importeRecibo)
                .WriteEndElement() 'Cierre de InstAmt
                .WriteEndElement() 'Cierre de AMt
                .WriteStartElement("CdtrAgt")
                .WriteStartElement("FinInstnId")
                .WriteStartElement("PstlAdr")
                .WriteElementString("Ctry", "ES")
                .WriteEndElement() 'Cierre de PstlAdr
                .WriteEndElement() 'Cierre de Fin
                .WriteEndElement() 'Cierre de CdtrAgt
                .WriteStartElement("Cdtr")
                .WriteElementString("Nm", nombreAcreedor)
                .WriteEndElement() 'Cierre de Cdtr
                .WriteStartElement("CdtrAcct")
                .WriteStartElement("Id")
                .WriteElementString("IBAN", ibanAcreedor)
                .WriteEndElement() 'Cierre de Id
                .WriteEndElement() 'Cierre de CdtrAcct
                .WriteStartElement("RmtInf")
                .WriteElementString("Ustrd", "NOMINA " & nombreAcreedor)
                .WriteEndElement() 'Cierre de RmtInf
                .WriteEndElement() 'Cierre de CdtTrfTxInd

                ' REGISTRAMOS LOS PAGOS EN rrhh_pagos Y ACTUALIZAMOS rrhh_recibos
                execSql("INSERT INTO rrhh_pagos (idrecibo, fecha, importe, fuente, idremesa) " &
        "VALUES(" & idRecibo & ", '" & fechaRemesa.Replace("'", "''") & "', '" & importeRecibo.Replace("'", "''") & "', '" & fuentePago.Replace("'", "''") & "', " & idRemesa & ")", bdEmpresaServer)
                execSql("UPDATE rrhh_recibos SET situacion='Pagado', fechapago='" & fechaRemesa.Replace("'", "''") & "', idremesa=" & idRemesa & " WHERE id=" & idRecibo, bdEmpresaServer)



                frmProgreso.progreso(i + 1)
            Next
            ' These three closes end PmtInf, CstmrCdtTrfInitn and Document in that order.
            .WriteEndElement() 'Cierre de CrstmCdTrnsInd
            .WriteEndElement() 'Cierre Pmtinf
            .WriteEndElement() 'Cierre de Pain
            .WriteEndDocument()
            .Close()
        End With
        frmProgreso.Close()
    End Sub

    ''' <summary>
    ''' Builds an identifier from CIF, suffix and check digits. Letters of CIF plus "ES00" become 10
    ''' to 35. The remainder is taken digit by digit by appending each digit to the previous
    ''' remainder: "1234" gives 1, 12, 26, then 264 mod 97 = 70, which equals 1234 mod 97. The check
    ''' value is 98 minus that remainder, and the suffix is not part of the calculation.
    ''' </summary>
    Private Function identificador(cif As String, sufijo As String) As String
        Dim inicio As String
        Dim resto As Double
        Dim devolver As Double
        inicio = cif & "ES00"
        inicio = Replace(inicio, "A", "10")
        inicio = Replace(inicio, "B", "11")
        inicio = Replace(inicio, "C", "12")
        inicio = Replace(inicio, "D", "13")
        inicio = Replace(inicio, "E", "14")
        inicio = Replace(inicio, "F", "15")
        inicio = Replace(inicio, "G", "16")
        inicio = Replace(inicio, "H", "17")
        inicio = Replace(inicio, "I", "18")
        inicio = Replace(inicio, "J", "19")
        inicio = Replace(inicio, "K", "20")
        inicio = Replace(inicio, "L", "21")
        inicio = Replace(inicio, "M", "22")
        inicio = Replace(inicio, "N", "23")
        inicio = Replace(inicio, "O", "24")
        inicio = Replace(inicio, "P", "25")
        inicio = Replace(inicio, "Q", "26")
        inicio = Replace(inicio, "R", "27")
        inicio = Replace(inicio, "S", "28")
        inicio = Replace(inicio, "T", "29")
        inicio = Replace(inicio, "U", "30")
        inicio = Replace(inicio, "V", "31")
        inicio = Replace(inicio, "W", "32")
        inicio = Replace(inicio, "X", "33")
        inicio = Replace(inicio, "Y", "34")
        inicio = Replace(inicio, "Z", "35")
        For i As Integer = 1 To Len(inicio)
            resto = (CStr(resto) & Mid(inicio, i, 1)) Mod 97
        Next
        devolver = 98 - resto
        If Len(devolver) = 1 Then
            devolver = CDbl("0" & CStr(devolver))
        End If
        Return "ES" & devolver & sufijo & cif
    End Function

    ''' <summary>
    ''' Looks the country up by name; returns the ISO 3166 two-letter code of the first match, or an
    ''' empty string when none matches.
    ''' </summary>
    Private Function codPais(pais As String) As String
        Dim codigo As String = ""

        Dim rs As DataTable = consultar("SELECT * FROM codigopaises WHERE Pais='" & pais.Replace("'", "''") & "'", bdComunServer)
        If rs.Rows.Count <> 0 Then
            codigo = rs.Rows(0).Item("iso3166_2")
        End If
        Return codigo
    End Function

    ''' <summary>
    ''' Postcode 12345 and town Villa give "12345 Villa"; if both are empty the result is Nothing.
    ''' </summary>
    Private Function poblacionCompleta(codigopostal As String, poblacion As String) As String
        Dim resultado As String
        If codigopostal <> "" Then resultado = resultado & codigopostal & " "
        If poblacion <> "" Then resultado = resultado & poblacion
        Return resultado
    End Function

    ''' <summary>
    ''' Every non-empty part is followed by a space, so a non-empty result always ends in a space.
    ''' </summary>
    Private Function direccionCompleta(via As String, direccion As String, numero As String, escalera As String, piso As String, puerta As String) As String
        Dim resultado As String
        If via <> "" Then resultado = resultado & via & " "
        If direccion <> "" Then resultado = resultado & direccion & " "
        If numero <> "" Then resultado = resultado & numero & " "
        If escalera <> "" Then resultado = resultado & escalera & " "
        If piso <> "" Then resultado = resultado & piso & " "
        If puerta <> "" Then resultado = resultado & puerta & " "
        Return resultado
    End Function

    Private Sub txtCuentas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtCuentas.SelectedIndexChanged
        ' Only reacts to user changes; setting the data source or the text from code while the
        ' combo is not focused does not change bank name, file name or suffix.
        If txtCuentas.Focused Then
            Dim cuentaBanco As String = CStr(CType(txtCuentas.SelectedItem, DataRowView)("cuentabanco"))
            txtNombreBanco.Text = obtenerNombreBanco(cuentaBanco)
            txtNombreFichero.Text = "RRHH" & txtFecha.Text.Replace("/", "") & "_" & Mid(cuentaBanco, 5, 4)
            Dim rwCuenta As DataRow = consultar("SELECT * FROM cuentasbancarias WHERE id=" & txtCuentas.SelectedValue & "", bdComunServer).Rows(0)
            ' A null suffix leaves whatever suffix was already typed.
            If Not IsDBNull(rwCuenta("sufijo")) Then
                txtSufijo.Text = CStr(rwCuenta("sufijo"))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up the bank by characters 5 to 8 of the account; any failure, including no matching
    ''' row, returns an empty string.
    ''' </summary>
    Private Function obtenerNombreBanco(cuentaBanco As String) As String
        Try
            Return CStr(consultar("SELECT * FROM bancos WHERE codigo='" & Mid(cuentaBanco, 5, 4).Replace("'", "''") & "'", bdComunServer).Rows(0)("banco"))
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Private Sub frmEditarRemesaNominas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged

    End Sub

    Private Sub txtFecha_TextChanged(sender As Object, e As EventArgs) Handles txtFecha.TextChanged

    End Sub
End Class
