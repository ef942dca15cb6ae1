' Turns the open mechanics delivery note into a work invoice and keeps its invoiced state in step.
' The generate handler first saves pending edits and numbers the invoice within its series and
' year. It then inserts the invoice header from the client row and copies each list line into
' invoice lines. It totals those lines back from the database and writes one or several collection
' receipts. Only then does it mark the note invoiced and open the invoice editor. The checkbox
' handlers keep the invoiced flag, its label and the generate button consistent, and the key and
' focus handlers filter kilometre input and reload client data when the tax id changes.
Partial Public Class frmEditarAlbaranMecanica
    Inherits System.Windows.Forms.Form

    Private Sub btnGenerarFactura_Click(sender As Object, e As EventArgs) Handles btnGenerarFactura.Click
        ' Declining the confirmation leaves both databases untouched, since nothing has been
        ' written before this point.
        If MsgBox("Seguro que quiere generar la factura de trabajo a partir de este albaran", vbYesNo + MsgBoxStyle.Information, "Aviso") = vbNo Then Exit Sub
        Dim dr As DataRow
        Dim idfactura As Integer
        Dim dt As DataTable
        Dim base As Double
        Dim iva As Double
        Dim total As Double
        Dim contador As Integer
        ' Saving first gives a new note its id in lbid, which the invoice lines and the status
        ' update below use as the origin id; a locked note is not saved again.
        If chBloqueo.Checked = False Then guardar()

        ' The progress window's counter advances once after each stage below.
        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = 7

        contador = 0
        Dim fecha As Date = Date.Now
        Dim sfecha As String = formatoFechaDb(fecha.ToShortDateString)
        Dim numero As Integer = 1

        ' The invoice series comes from the selected activity's row in the common database, with
        ' underscores removed before it is used for numbering and stored.
        Dim serie As String = consultar("SELECT * FROM empresa_actividades WHERE id=" & txtActividad.SelectedValue & "", bdComunServer).Rows(0).Item("seriefactura")
        serie = serie.Replace("_", "")

        ' The next number is the highest number among invoices with papelera=0 in this series
        ' within the current calendar year, plus one; e.g. a maximum of 41 gives 42, and with no
        ' such invoices it stays at 1.
        dr = consultar("SELECT Max(ing_facturas.numero) AS MaxDenumero FROM ing_facturas WHERE ing_facturas.serie='" & serie & "' AND ing_facturas.fecha Between '" & fecha.Year & "-01-01' And '" & fecha.Year & "-12-31' And ing_facturas.papelera=0", bdEmpresaServer).Rows(0)
        If IsDBNull(dr.Item("MaxDenumero")) = False Then numero = Val(dr.Item("MaxDenumero")) + 1
        contador += 1
        frmProgreso.progreso(contador)

        ' This client row is reused below for the tax id, payment terms, IBAN, town and due-day
        ' columns of the receipts.
        dr = consultar("Select * FROM ing_clientes WHERE id=" & lbidcliente.Text & "", bdEmpresaServer).Rows(0)
        Dim cliente As String = txtNombreComercial.Text
        contador += 1
        frmProgreso.progreso(contador)


        Dim idvehiculo As Integer = txtVehiculo.SelectedValue
        Dim vehiculo As String = txtVehiculo.Text
        Dim kms As String = txtKms.Text

        Dim formapago As String = dr.Item("formapago")
        ' An empty payment method on the client falls back to cash.
        If formapago = "" Then formapago = "EFECTIVO"

        execSql("INSERT INTO ing_facturas" & _
                "(fecha, numero, serie, idcliente, cif, cliente, idVehiculo, kms, obra, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, origen, idactividad, idusuario, sincronizado)" & _
                "VALUES ('" & sfecha & "', '" & numero & "', '" & serie.Replace("'", "''") & "', '" & dr.Item("id").ToString().Replace("'", "''") & "', '" & dr.Item("cif").ToString().Replace("'", "''") & "', '" & cliente.Replace("'", "''") & "', " & idvehiculo & ", '" & kms.Replace("'", "''") & "', '" & vehiculo.Replace("'", "''") & "', '" & formapago.Replace("'", "''") & "', " & dr.Item("numpagos") & ", '" & dr.Item("pago1").ToString().Replace("'", "''") & "', '" & dr.Item("pago2").ToString().Replace("'", "''") & "', '" & dr.Item("pago3").ToString().Replace("'", "''") & "', '" & dr.Item("pago4").ToString().Replace("'", "''") & "', '" & dr.Item("iban").ToString().Replace("'", "''") & "', " & dr.Item("imprimircuentaempresa") & ", 'mecanica', " & txtActividad.SelectedValue & ", " & RWUSUARIOACTIVO.Item("id") & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)
        ' The new invoice's id is taken as the highest id inserted by the active user, so it has
        ' to be read straight after the insert.
        idfactura = consultar("SELECT Max(ing_facturas.id) AS MaxDeid FROM ing_facturas WHERE idusuario=" & RWUSUARIOACTIVO.Item("id") & "", bdEmpresaServer).Rows(0).Item("MaxDeid")
        contador += 1
        frmProgreso.progreso(contador)

        Dim referencia, concepto As String
        Dim cantidad, precio, subtotal, dto, cuotaiva As Decimal
        Dim retencion As Decimal
        Dim importeRetencion As Decimal
        For p = 0 To lvPartidas.Items.Count - 1
            referencia = lvPartidas.Items(p).SubItems(1).Text
            concepto = lvPartidas.Items(p).SubItems(2).Text
            ' Blank cells count as zero; non-blank text is converted to Decimal using the current
            ' culture.
            cantidad = 0 : If lvPartidas.Items(p).SubItems(3).Text <> "" Then cantidad = lvPartidas.Items(p).SubItems(3).Text
            precio = 0 : If lvPartidas.Items(p).SubItems(4).Text <> "" Then precio = lvPartidas.Items(p).SubItems(4).Text
            subtotal = 0 : If lvPartidas.Items(p).SubItems(5).Text <> "" Then subtotal = lvPartidas.Items(p).SubItems(5).Text
            dto = 0 : If lvPartidas.Items(p).SubItems(6).Text <> "" Then dto = lvPartidas.Items(p).SubItems(6).Text
            cuotaiva = 0 : If lvPartidas.Items(p).SubItems(7).Text <> "" Then cuotaiva = lvPartidas.Items(p).SubItems(7).Text
            retencion = 0 : If lvPartidas.Items(p).SubItems(8).Text <> "" Then retencion = lvPartidas.Items(p).SubItems(8).Text
            ' Values are stored by position: sub-item 7 fills the line's total column, sub-item 8
            ' its iva column, and their product over 100 its cuotaiva column, so 200 at 21 gives
            ' 42; retencion and cuotaretencion are written as 0.
            importeRetencion = (cuotaiva * retencion) / 100
            execSql("INSERT INTO ing_facturaspartidas (idfactura, referencia, concepto, detalle, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion, origen, idorigen) VALUES(" & idfactura & ", '" & referencia.Replace("'", "''") & "', '" & concepto.Replace("'", "''") & "', '', '" & formatoDecimalDb(cantidad) & "', '" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(subtotal) & "', '" & formatoDecimalDb(dto) & "', '" & formatoDecimalDb(cuotaiva) & "', '" & formatoDecimalDb(retencion) & "', '" & formatoDecimalDb(importeRetencion) & "', 0, 0, 'ALBARAN', " & lbid.Text & ")", bdEmpresaServer)
        Next

        contador += 1
        frmProgreso.progreso(contador)

        ' Totals are re-read from the stored lines rather than from the list view: base is the sum
        ' of line totals and iva the sum of VAT amounts, so 200 and 42 give a total of 242; with
        ' no lines both stay 0.
        dt = consultar("SELECT idfactura, Sum(total) AS SumaDetotal, Sum(cuotaiva) AS SumaDecuotaiva, Sum(cuotaretencion) AS SumaDecuotaretencion FROM ing_facturaspartidas GROUP BY idfactura HAVING idfactura=" & idfactura & "", bdEmpresaServer)
        If dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0).Item("SumaDetotal")) Then base = dt.Rows(0).Item("SumaDetotal")
        If dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0).Item("SumaDecuotaiva")) Then iva = dt.Rows(0).Item("SumaDecuotaiva")
        total = base + iva
        execSql("UPDATE ing_facturas SET base='" & formatoDecimalDb(base) & "', iva='" & formatoDecimalDb(iva) & "', total='" & formatoDecimalDb(total) & "' WHERE id=" & idfactura & "", bdEmpresaServer)
        contador += 1
        frmProgreso.progreso(contador)

        Dim importe = total
        Dim sConcepto As String = "Pago correspondiente a la factura " & numero & " del " & Format(CDate(sfecha), "dddd, d 'de' MMMM 'de' yyyy")

        Dim numeroRecibo As Integer = 1
        ' With no instalments configured, a single receipt for the full total is written, due on
        ' the invoice date.
        If dr.Item("numpagos") = 0 Then
            Try
                ' Receipt numbers run per calendar year across all receipts; if the lookup fails,
                ' the number stays at 1.
                numeroRecibo = Val(consultar("SELECT Max(numero) AS MaxDenumero FROM ing_recibos WHERE (((fecha) Between '" & Format(CDate(sfecha), "yyyy") & "-01-01' And '" & Format(CDate(sfecha), "yyyy") & "-12-31')) ORDER BY Max(numero)", bdEmpresaServer).Rows(0).Item("MaxDenumero")) + 1
            Catch ex As Exception
            End Try
            sConcepto = "Pago correspondiente a la factura " & numero & " del " & Format(CDate(sfecha), "dddd, d 'de' MMMM 'de' yyyy")

            execSql("INSERT INTO ing_recibos " & _
                    "(idfactura, numero, localidad, importe, fecha, vencimiento, concepto, " & _
                    " formapago, iban, idcliente, situacion)" & _
                    "VALUES(" & idfactura & ", '" & numeroRecibo & "', '" & dr.Item("poblacion").ToString().Replace("'", "''") & "', '" & formatoDecimalDb(total) & "', '" & sfecha & "', '" & sfecha & "', '" & sConcepto.Replace("'", "''") & "', '" & dr.Item("formapago").ToString().Replace("'", "''") & "', '" & dr.Item("iban").ToString().Replace("'", "''") & "', " & dr.Item("id") & ", 'Pte de cobro')", bdEmpresaServer)
        Else
            Dim nuevoimporte As Double = importe
            Dim pago As Double = 0
            Dim vencimiento As String = ""
            ' One receipt is written per instalment, each renumbered from the current yearly
            ' maximum so consecutive inserts get consecutive numbers.
            For x = 1 To dr.Item("numpagos")
                Try
                    numeroRecibo = Val(consultar("SELECT Max(numero) AS MaxDenumero FROM ing_recibos WHERE (((fecha) Between '" & Format(CDate(sfecha), "yyyy") & "-01-1' AND '" & Format(CDate(sfecha), "yyyy") & "-12-31')) ORDER BY Max(numero)", bdEmpresaServer).Rows(0).Item("MaxDenumero")) + 1
                Catch ex As Exception
                End Try
                ' Every instalment but the last takes the share rounded by FormatNumber, and the
                ' last takes what remains, so 100 over 3 gives 33.33, 33.33 and 33.34 and the
                ' receipts add up to the total.
                If x <> dr.Item("numpagos") Then
                    pago = FormatNumber(total / dr.Item("numpagos"))
                    nuevoimporte = nuevoimporte - FormatNumber(total / dr.Item("numpagos"))
                Else
                    pago = FormatNumber(nuevoimporte)
                End If
                ' The due date adds to the invoice date the days held in the client row's column
                ' at position x+19, so the first instalment reads column 20 and the second column
                ' 21.
                vencimiento = formatoFechaDb(DateAdd("d", Val(dr.Item(x + 19)), DateValue(sfecha)))

                ' A single instalment keeps the plain concept, while several are each labelled
                ' with their position, e.g. 2º pago de 3.
                If dr.Item("numpagos") > 1 Then sConcepto = x & "º pago de " & dr.Item("numpagos") & " correspondiente a la factura " & numero & " del " & Format(CDate(sfecha), "dddd, d 'de' MMMM 'de' yyyy")

                execSql("INSERT INTO ing_recibos " & _
                        "(idfactura, numero, localidad, importe, fecha, vencimiento, " & _
                        " concepto, " & _
                        " formapago, iban, idcliente, plazo, situacion)" & _
                        "VALUES(" & idfactura & ", '" & numeroRecibo & "', '" & dr.Item("poblacion").ToString().Replace("'", "''") & "', '" & formatoDecimalDb(pago) & "', '" & sfecha & "', '" & vencimiento & "', '" & sConcepto.Replace("'", "''") & "', '" & dr.Item("formapago").ToString().Replace("'", "''") & "', '" & dr.Item("iban").ToString().Replace("'", "''") & "', " & dr.Item("id") & ", '" & x & "', 'Pte de cobro')", bdEmpresaServer)
            Next
        End If
        contador += 1
        frmProgreso.progreso(contador)

        ' The note is marked invoiced only after the invoice and its receipts exist.
        cambiarFacturado()


        frmProgreso.Close()


        ' The invoice editor opens modally on the new invoice; for activities whose series goes on
        ' the left, the number and series boxes swap horizontal positions.
        With frmEditarFactura
            .Text = "Modificar factura"
            .lbidfactura.Text = idfactura
            .cargarActividades(txtActividad.SelectedValue)
            .lbDestino.Text = "mecanica"
            .lbObra.Text = "Vehiculo:"
            .txtObra.Width = 515
            .cargarSeries()
            If serieIquierda(txtActividad.SelectedValue, "seriefactura") = True Then
                Dim valizqnumero As Integer = .txtNumero.Left
                Dim valizqserie As Integer = .txtSerie.Left
                .txtNumero.Left = valizqserie
                .txtSerie.Left = valizqnumero
            End If
            .cargarfactura("")
            .chBloqueo.Visible = False   'Esto se ha metido aqui porque a veces lo hace visible en el momento de cargarfactura
            .ShowDialog()

        End With

        ' Setting the box in code runs CheckedChanged, which hides the generate button, but does
        ' not raise Click, so the status already written by cambiarFacturado is not written again.
        chFacturado.Checked = True
    End Sub

    ''' <summary>
    ''' Sets the note's status to FACTURADO and stamps sincronizado with the current time; lbid must
    ''' hold a saved note id.
    ''' </summary>
    Private Sub cambiarFacturado()
        execSql("UPDATE ing_albaranes SET estado='FACTURADO', sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbid.Text & "", bdEmpresaServer)
    End Sub

    ''' <summary>
    ''' Keeps the label, colour and generate button in step with the flag: an invoiced note hides
    ''' the button and a pending one shows it.
    ''' </summary>
    Private Sub chFacturado_CheckedChanged(sender As Object, e As EventArgs) Handles chFacturado.CheckedChanged
        If chFacturado.Checked = True Then
            chFacturado.Text = "Faturado"
            chFacturado.ForeColor = Color.PaleGreen
            btnGenerarFactura.Visible = False
        Else
            chFacturado.Text = "Pendiente de facturar"
            chFacturado.ForeColor = Color.Pink
            btnGenerarFactura.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' WinForms toggles Checked before raising Click, so a manual click stores the new state,
    ''' FACTURADO or PTE DE FACTURAR, with a fresh sync stamp.
    ''' </summary>
    Private Sub chFacturado_Click(sender As Object, e As EventArgs) Handles chFacturado.Click
        execSql("UPDATE ing_albaranes SET estado='" & If(chFacturado.Checked, "FACTURADO", "PTE DE FACTURAR") & "', sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbid.Text & "", bdEmpresaServer)
    End Sub

    Private Sub txtKms_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtKms.KeyPress
        ' Only digits and backspace pass, and any other typed character is replaced.
        If InStr(1, "0123456789" & vbBack, e.KeyChar) = 0 Then e.KeyChar = ""
    End Sub

    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        ' Client data is reloaded by tax id only when the typed value is non-empty and differs
        ' from the one shown in lbCif.
        If txtCif.Text <> "" AndAlso txtCif.Text <> lbCif.Text Then cargarDatosCliente("cif")
    End Sub

    Private Sub lbCif_Click(sender As Object, e As EventArgs) Handles lbCif.Click

    End Sub

    Private Sub lbTelefono_Click(sender As Object, e As EventArgs) Handles lbTelefono.Click

    End Sub
End Class
