' Saves the invoice being edited on this form to the company database, rewrites its line items and
' payment receipts, and drives printing and PDF export. gravar reads the header fields and the
' rate totals from lvTotales, then inserts or updates the invoice row. It then deletes and
' reinserts every line from lvListado, and finally calls generarRecibos. lbId.Text carries the
' invoice id between these steps, so it must hold an id before lines and receipts are written.
' generarRecibos numbers each receipt with numeroRecibo, and the print and PDF buttons save first
' unless chBloqueo is checked.
Partial Public Class frmEditarFacturaExt
    Inherits System.Windows.Forms.Form

    Private Sub gravar()

        ' An empty line list saves nothing: no invoice row, lines, receipts or specification text
        ' are written.
        If lvListado.Items.Count = 0 Then

        Else

            Dim actividad As Integer = txtActividad.SelectedValue
            ' The date text and the fiscal-year label are joined before parsing, the same way
            ' calcularTotal and generarRecibos build the invoice date.
            Dim fecha As String = formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text))
            Dim numero As String = txtNumero.Text
            Dim serie As String = txtSerie.Text

            Dim idcliente As Integer = CInt(lbidcliente.Text)
            Dim cif As String = txtCif.Text
            Dim cliente As String = txtNombreCliente.Text
            Dim obra As String = txtObra.Text


            Dim formapago As String = txtFormaPago.Text
            Dim numpagos As Integer = txtPlazos.Value
            Dim pago1 As String = txtPlazo1.Text
            Dim pago2 As String = txtPlazo2.Text
            Dim pago3 As String = txtPlazo3.Text
            Dim pago4 As String = txtPlazo4.Text
            ' The account number is the six boxes joined in order with no separators.
            Dim Iban As String = txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text
            Dim imprIban As Boolean = chImprIbam.Checked

            Dim base As Double
            Dim iva As Double
            Dim recargo As Double
            Dim rentencion As Double
            Dim total As Double

            Dim exentoIva As Boolean = chIgic.Checked

            ' Base, IVA, surcharge and withholding are summed from amount columns 1, 3, 5 and 7 of
            ' lvTotales, and a blank cell counts as zero. Withholding amounts are negative there,
            ' so rentencion ends up zero or negative; rows with bases 150 and 100 give a base of
            ' 250.
            For i = 0 To lvTotales.Items.Count - 1

                If lvTotales.Items(i).SubItems(1).Text <> "" Then
                    base = base + CDbl(lvTotales.Items(i).SubItems(1).Text)
                End If
                If lvTotales.Items(i).SubItems(3).Text <> "" Then
                    iva = iva + CDbl(lvTotales.Items(i).SubItems(3).Text)
                End If
                If lvTotales.Items(i).SubItems(5).Text <> "" Then
                    recargo = recargo + CDbl(lvTotales.Items(i).SubItems(5).Text)
                End If
                If lvTotales.Items(i).SubItems(7).Text <> "" Then
                    rentencion = rentencion + CDbl(lvTotales.Items(i).SubItems(7).Text)
                End If

            Next
            ' The invoice total comes from txtTotal, which calcularTotal fills, not from the sums
            ' above.
            If txtTotal.Text <> "" Then
                total = CDbl(txtTotal.Text)
            End If

            ' An empty lbId means a new invoice. After the insert, the largest id in the table is
            ' stored in lbId, so the lines, the receipts and any later save use that id.
            If lbId.Text = "" Then

                ' Booleans are concatenated straight into the SQL text. contabilizado starts at 0,
                ' ejec is 1 and sincronizado is stamped with the current time.
                execSql("INSERT INTO ing_facturas(fecha, numero, serie, idcliente, cif, cliente,  obra, base, iva, recargo, retencion, total, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, contabilizado, idExencionIva, exencionIva, idactividad, ejec, igic, sincronizado)VALUES ('" & fecha & "', @p0, @p1, '" & idcliente & "', @p2, @p3, @p4,'" & formatoDecimalDb(base) & "', '" & formatoDecimalDb(iva) & "', '" & formatoDecimalDb(recargo) & "', '" & formatoDecimalDb(rentencion) & "', '" & formatoDecimalDb(total) & "', @p5, " & numpagos & ", @p6, @p7, @p8, @p9, @p10, " & imprIban & ", 0, " & lbIdMencion.Text & ", @p11, " & actividad & ", 1, " & exentoIva & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer, numero, serie, cif, cliente, obra, formapago, pago1, pago2, pago3, pago4, Iban, lbMencion.Text)
                lbId.Text = consultar("Select Max(id) As Maxid FROM ing_facturas", bdEmpresaServer).Rows(0).Item("Maxid")
            Else
                ' Every update also resets contabilizado to 0 and restamps sincronizado.
                execSql("UPDATE ing_facturas Set fecha='" & fecha & "', numero= @p0, serie= @p1, idcliente='" & idcliente & "', cif= @p2, cliente= @p3,  obra=@p4, base='" & formatoDecimalDb(base) & "', iva ='" & formatoDecimalDb(iva) & "', recargo ='" & formatoDecimalDb(recargo) & "', retencion ='" & formatoDecimalDb(rentencion) & "', total ='" & formatoDecimalDb(total) & "', formapago=@p5, numpagos=" & numpagos & ", pago1= @p6, pago2= @p7, pago3= @p8, pago4= @p9, iban= @p10,  imprimircuentaempresa=" & imprIban & ", contabilizado=0, idExencionIva=" & lbIdMencion.Text & ", exencionIva=@p11, idactividad=" & actividad & ", igic=" & exentoIva & ",  sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbId.Text & "", bdEmpresaServer, numero, serie, cif, cliente, obra, formapago, pago1, pago2, pago3, pago4, Iban, lbMencion.Text)
            End If

            ' Lines are replaced, not merged: all stored lines of the invoice are deleted, then
            ' reinserted in list order with orden set to the row index.
            execSql("DELETE FROM ing_facturaspartidas WHERE idfactura=" & lbId.Text & " ", bdEmpresaServer)
            For i = 0 To lvListado.Items.Count - 1

                Dim referencia As String = lvListado.Items(i).Text
                Dim concepto As String = lvListado.Items(i).SubItems(1).Text
                Dim detalle As String = lvListado.Items(i).SubItems(2).Text
                ' Each numeric column reads a blank cell as 0, matching mostarFila, which shows
                ' zeros as blank.
                Dim cantidad As Double
                If lvListado.Items(i).SubItems(3).Text <> "" Then
                    cantidad = CDbl(lvListado.Items(i).SubItems(3).Text)
                Else
                    cantidad = 0
                End If
                Dim precio As Double
                If lvListado.Items(i).SubItems(4).Text <> "" Then
                    precio = CDbl(lvListado.Items(i).SubItems(4).Text)
                Else
                    precio = 0
                End If
                Dim subtotal As Double
                If lvListado.Items(i).SubItems(5).Text <> "" Then
                    subtotal = CDbl(lvListado.Items(i).SubItems(5).Text)
                Else
                    subtotal = 0
                End If
                Dim dto As Double
                If lvListado.Items(i).SubItems(6).Text <> "" Then
                    dto = CDbl(lvListado.Items(i).SubItems(6).Text)
                Else
                    dto = 0
                End If
                Dim neto As Double
                If lvListado.Items(i).SubItems(7).Text <> "" Then
                    neto = CDbl(lvListado.Items(i).SubItems(7).Text)
                Else
                    neto = 0
                End If
                Dim ivap As Double
                If lvListado.Items(i).SubItems(8).Text <> "" Then
                    ivap = CDbl(lvListado.Items(i).SubItems(8).Text)
                Else
                    ivap = 0
                End If

                ' The IVA amount is computed from the net total and rate: a net of 200 at 21 gives
                ' 42.
                Dim cuotaiva As Double = (neto * ivap) / 100

                Dim rentenciop As Double
                If lvListado.Items(i).SubItems(9).Text <> "" Then
                    rentenciop = CDbl(lvListado.Items(i).SubItems(9).Text)
                Else
                    rentenciop = 0
                End If

                ' The withholding amount is stored negative: a net of 200 at 15 gives -30, the
                ' same sign lvTotales uses.
                Dim cuotaretencion As Double = -(neto * rentenciop) / 100

                execSql("INSERT INTO ing_facturaspartidas (orden, idfactura, referencia, concepto, detalle, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion) VALUES (" & i & ", " & lbId.Text & ", @p0, @p1, @p2, '" & formatoDecimalDb(cantidad) & "', '" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(subtotal) & "', '" & formatoDecimalDb(dto) & "', '" & formatoDecimalDb(neto) & "', '" & formatoDecimalDb(ivap) & "', '" & formatoDecimalDb(cuotaiva) & "', '" & formatoDecimalDb(rentenciop) & "', '" & formatoDecimalDb(cuotaretencion) & "')", bdEmpresaServer, referencia, concepto, detalle)

                ' Each line is also passed to modAlmacen.guardarProducto as a "Servicio" measured
                ' in "Uds.".
                modAlmacen.guardarProducto(referencia, concepto, detalle, formatoDecimalDb(precio), ivap, rentenciop, CDate(txtFecha.Text & lbejercicio.Text), "Servicio", "Uds.")


            Next

            ' Receipts are regenerated only after lbId holds the invoice id.
            generarRecibos()

            ' emitirFacturas runs only when the company's fechaVerifactu is set and not later than
            ' now.
            If Not IsDBNull(RWEMPRESA("fechaVerifactu")) Then
                If CDate(RWEMPRESA("fechaVerifactu")) <= Date.Now Then
                    emitirFacturas(CInt(lbId.Text))
                End If
            End If

            ' The specification text is saved to the active company record on every save, not to
            ' the invoice.
            execSql("UPDATE empresas SET escificacionfactura=@p0 WHERE  id=" & IDEMPRESAACTIVA & "", bdComunServer, txtEspecificaciones.Text)

            notificarDespacho("Facturas emitidas")

        End If

    End Sub

    Public Sub generarRecibos()

        ' Existing receipts of the invoice are deleted first, so repeated saves do not duplicate
        ' them.
        execSql("DELETE FROM ing_recibos WHERE idfactura=" & lbId.Text & "", bdEmpresaServer)

        ' And evaluates both sides, so txtTotal must hold a number. A zero total leaves the
        ' invoice with no receipts.
        If lbId.Text <> "" And CDbl(txtTotal.Text) <> 0 Then

            ' The client row must exist because Rows(0) is read; its poblacion becomes the receipt
            ' locality.
            Dim RWCLIENTE As DataRow = consultar("SELECT * FROM ing_clientes WHERE id=" & lbidcliente.Text & "", bdEmpresaServer).Rows(0)

            Dim sufijo As String = txtSerie.Text
            Dim fecha As String = formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text))

            Dim formapago As String = txtFormaPago.Text
            Dim iban As String = txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text

            ' The date is written out as a long date in the current culture.
            Dim concepto As String = "Pago correspondiente a la factura " & txtNumero.Text & sufijo & " del " & Format(CDate(fecha), "dddd, d 'de' MMMM 'de' yyyy")

            ' With one or more instalments, each row of lvVencimientos becomes a receipt. Column 1
            ' is the due date, column 2 is the amount, and plazo stores the 1-based index.
            If txtPlazos.Value > 0 Then

                For i = 1 To lvVencimientos.Items.Count

                    ' With several instalments the concept names its position, e.g. "2º pago de
                    ' 3"; a single instalment keeps the plain concept.
                    If txtPlazos.Value > 1 Then
                        concepto = i & "º pago de " & txtPlazos.Value & " correspondiente a la factura " & txtNumero.Text & sufijo & " del " & Format(CDate(fecha), "dddd, d 'de' MMMM 'de' yyyy")
                    End If

                    execSql("INSERT INTO ing_recibos (idfactura, numero, localidad, importe, fecha, vencimiento, " & " concepto, " & " formapago, iban, idcliente, plazo, situacion, idactividad)VALUES(" & lbId.Text & ", '" & numeroRecibo() & "', @p0, '" & formatoDecimalDb(lvVencimientos.Items(i - 1).SubItems(2).Text) & "', '" & fecha & "', '" & formatoFechaDb(CDate(lvVencimientos.Items(i - 1).SubItems(1).Text)) & "', @p1, @p2, @p3, " & lbidcliente.Text & ", '" & i & "', 'Pte de cobro', " & txtActividad.SelectedValue & ")", bdEmpresaServer, RWCLIENTE.Item("poblacion").ToString, concepto, formapago, iban)

                Next

            Else

                ' With no instalments, one receipt covers the whole total, is due on the invoice
                ' date and leaves plazo unset.
                concepto = "Pago correspondiente a la factura " & txtNumero.Text & sufijo & " del " & Format(CDate(fecha), "dddd, d 'de' MMMM 'de' yyyy")

                execSql("INSERT INTO ing_recibos (idfactura, numero, localidad, importe, fecha, vencimiento, concepto, " & " formapago, iban, idcliente, situacion, idactividad)VALUES(" & lbId.Text & ", '" & numeroRecibo() & "', @p0, '" & formatoDecimalDb(txtTotal.Text) & "', '" & fecha & "', '" & formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)) & "', @p1, @p2, @p3, " & lbidcliente.Text & ", 'Pte de cobro', " & txtActividad.SelectedValue & ")", bdEmpresaServer, RWCLIENTE.Item("poblacion").ToString, concepto, formapago, iban)
            End If

        End If

    End Sub

    ''' <summary>
    ''' The next receipt number is the largest numero across all receipts plus 1, or 1 when the
    ''' table is empty. It is called per insert, so receipts get consecutive numbers: after 41 come
    ''' 42 and 43.
    ''' </summary>
    Private Function numeroRecibo() As Integer

        Dim resultado As Integer = 1

        Dim dt As DataTable = consultar("SELECT Max(numero) MaxDenumero FROM ing_recibos", bdEmpresaServer)
        If IsDBNull(dt.Rows(0).Item("MaxDenumero")) = False Then
            resultado = (dt.Rows(0).Item("MaxDenumero") + 1)
        End If

        Return resultado

    End Function

    Private Sub frmEditarFacturaExt_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' A missing company record or a null value leaves the specification box unchanged.
        Dim rwEmpresa As DataTable = consultar("SELECT * FROM empresas WHERE id= " & IDEMPRESAACTIVA & "", bdComunServer)

        If rwEmpresa.Rows.Count > 0 Then

            If IsDBNull(rwEmpresa.Rows(0).Item("escificacionfactura")) = False Then

                txtEspecificaciones.Text = rwEmpresa.Rows(0).Item("escificacionfactura")

            End If
        End If

    End Sub

    Private Sub btmImprimir_Click(sender As Object, e As EventArgs) Handles btmImprimir.Click

        ' A locked invoice prints without saving. Either way lbId must hold a number for CInt.
        If Not chBloqueo.Checked Then
            gravar()
        End If

        imprimirFacturaExt(CInt(lbId.Text), 1)

    End Sub

    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click

        If Not chBloqueo.Checked Then
            gravar()
        End If

        Dim numero As String
        Dim serie As String

        numero = txtNumero.Text
        serie = txtSerie.Text

        Dim seriad As String = ""
        ' The activity's seriefactura defaults to empty when the record or value is missing.
        Dim rw As DataTable = consultar("SELECT * FROM empresa_actividades WHERE id=" & txtActividad.SelectedValue & "", bdComunServer)
        If rw.Rows.Count > 0 Then
            If Not IsDBNull(rw.Rows(0).Item("seriefactura")) Then
                seriad = rw.Rows(0).Item("seriefactura")
            End If
        End If


        ' ordenNumeroSerie combines the prefix, number and series, and slashes are removed so the
        ' result fits in a file name.
        Dim numeroserie As String = ordenNumeroSerie(seriad, numero, serie)
        numeroserie = numeroserie.Replace("/", "")

        Dim opcionespdf As String = "Guardar"

        ' opcionespdf defaults to "Guardar", which asks the user for a path. Any other value uses
        ' a bare name built from the number and client.
        If Not IsDBNull(RWCONTROL("opcionespdf")) Then
            opcionespdf = RWCONTROL("opcionespdf")
        End If

        Dim path As String = ""

        If opcionespdf = "Guardar" Then

            With sfdPdf
                .Filter = ""
                .Title = "Impresion de factura en PDF"
                .FileName = "Factura Num. " & numeroserie & " - " & txtNombreCliente.Text
                ' Cancelling the dialog ends without producing a PDF.
                If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

                If .FileName <> "" Then
                    path = sfdPdf.FileName
                End If
            End With

        Else
            path = "Factura Num. " & numeroserie & " - " & txtNombreCliente.Text
        End If

        ' ".pdf" is appended in both cases, and the option is passed on to pdfFacturaExt.
        pdfFacturaExt(CInt(lbId.Text), path & ".pdf", opcionespdf)

    End Sub

End Class
