' Fills the proforma editing form from the database and keeps its two list views, the lines list
' and the due-dates list, in step with the form's controls. cargarproforma reads the header row
' and its lines by the id in lbId. It splits the date into a day/month text box and a "/yyyy"
' label, and every other method here joins the two back into a full date. Each line goes through
' mostarFila, which either appends or overwrites a row and then calls calcularTotal.
' cargarVencimientos rebuilds the due dates from txtTotal, txtPlazos and the day-offset boxes, and
' the add-line button opens the line editor seeded from the same date.
Partial Public Class frmEditarProformaExt

    ''' <summary>
    ''' Rebuilds the payment schedule from scratch, so nothing is left over from a previous run;
    ''' with an empty total the list stays empty. Each due date is the invoice date plus the day
    ''' offset typed in that installment's box (txtPlazo1 to txtPlazo4).
    ''' </summary>
    Public Sub cargarVencimientos()
        Dim totalFactura As Double

        lvVencimientos.Items.Clear()

        If txtTotal.Text <> "" Then
            totalFactura = CDbl(txtTotal.Text)

            ' Zero installments means a single payment, numbered 0, of the whole total on the
            ' invoice date itself with no offset.
            If txtPlazos.Value = 0 Then

                lvVencimientos.Items.Add(0)
                lvVencimientos.Items(0).SubItems.Add(DateValue(txtFecha.Text & lbejercicio.Text))
                lvVencimientos.Items(0).SubItems.Add(FormatNumber(txtTotal.Text))

            Else
                Dim numpago As Decimal = txtPlazos.Value
                ' Every installment but the last gets total / plazos. The running balance is
                ' reduced by that amount after FormatNumber rounds it, so the last installment
                ' absorbs any rounding difference.
                For i As Decimal = 1 To numpago Step 1
                    If i <> txtPlazos.Value Then
                        lvVencimientos.Items.Add(lvVencimientos.Items.Count + 1)
                        If i = 1 Then 'primer plazo
                            lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo1.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                        End If
                        If i = 2 Then
                            lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo2.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                        End If
                        If i = 3 Then
                            lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo3.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                        End If
                        If i = 4 Then
                            lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo4.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                        End If
                        lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(FormatNumber(CDbl(txtTotal.Text) / Convert.ToDouble(txtPlazos.Value)))
                        ' Subtracting the rounded text value rather than the exact quotient keeps
                        ' the listed amounts adding up to the total. For example, 100 over 3
                        ' plazos with two decimals gives two rows of 33.33 and leaves totalFactura
                        ' at 33.34.
                        totalFactura = totalFactura - CDbl(FormatNumber(CDbl(txtTotal.Text) / Convert.ToDouble(txtPlazos.Value)))
                    Else
                        lvVencimientos.Items.Add(lvVencimientos.Items.Count + 1)
                        If i = 1 Then 'primer plazo
                            lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo1.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                        End If
                        If i = 2 Then
                            lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo2.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                        End If
                        If i = 3 Then
                            lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo3.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                        End If
                        If i = 4 Then
                            lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo4.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                        End If
                        ' The last installment takes whatever is left in totalFactura; with a
                        ' single plazo the loop never subtracts, so this is the full total.
                        lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(FormatNumber(totalFactura))
                    End If
                Next

            End If
        End If
    End Sub

    Friend Sub cargarproforma()

        ' Rows(0) assumes the id exists, so a missing proforma raises an error here. Val then CLng
        ' turn the label text into a whole number before it is concatenated into the query.
        Dim dtTable As DataRow = consultar("SELECT * FROM ing_proformas WHERE Id=" & CLng(Val(lbId.Text)) & "", bdEmpresaServer).Rows(0)

        'datos de cabecera
        txtActividad.SelectedValue = dtTable.Item("idactividad")
        ' The date is split in two: day/month goes in the editable box and "/yyyy" in the label.
        ' cargarVencimientos and the add-line button concatenate them to rebuild the date.
        txtFecha.Text = Format(CDate(dtTable.Item("fecha")), "dd/MM")
        lbejercicio.Text = "/" & Format(CDate(dtTable.Item("fecha")), "yyyy")
        txtNumero.Text = dtTable.Item("numero")
        ' Any error reading or assigning serie, such as a null value, is ignored, and the box
        ' keeps its previous text.
        Try
            txtSerie.Text = dtTable.Item("serie")
        Catch ex As Exception

        End Try

        txtCif.Text = dtTable.Item("cIf")
        cargarCliente()
        txtFormaPago.Text = dtTable.Item("formapago")
        txtPlazos.Value = dtTable.Item("numpagos")
        txtPlazo1.Text = dtTable.Item("pago1")
        txtPlazo2.Text = dtTable.Item("pago2")
        txtPlazo3.Text = dtTable.Item("pago3")
        txtPlazo4.Text = dtTable.Item("pago4")
        ' The stored iban is cut with 1-based Mid into six 4-character chunks, characters 1-4 into
        ' txtCcc1 up to characters 21-24 into txtCcc6; a shorter string leaves the later boxes
        ' empty.
        txtCcc1.Text = Mid(dtTable.Item("iban"), 1, 4)
        txtCcc2.Text = Mid(dtTable.Item("iban"), 5, 4)
        txtCcc3.Text = Mid(dtTable.Item("iban"), 9, 4)
        txtCcc4.Text = Mid(dtTable.Item("iban"), 13, 4)
        txtCcc5.Text = Mid(dtTable.Item("iban"), 17, 4)
        txtCcc6.Text = Mid(dtTable.Item("iban"), 21, 4)
        chImprIbam.Checked = dtTable.Item("imprimircuentaempresa")
        If Not IsDBNull(dtTable.Item("obra")) Then
            txtObra.Text = dtTable.Item("obra")
        End If

        lbIdMencion.Text = dtTable.Item("idExencionIva")

        If Not IsDBNull(dtTable.Item("exencionIva")) Then
            lbMencion.Text = dtTable.Item("exencionIva")
        End If

        'DATOS DE ITEMS DE LA PROFORMA
        Dim dtablePartidas As DataTable = consultar("SELECT * FROM ing_proformapartidas WHERE idproforma=" & CLng(Val(lbId.Text)) & " ORDER BY orden, id", bdEmpresaServer)
        Dim referencia As String
        Dim concepto As String
        Dim detalle As String
        Dim cantidad As Double
        Dim precio As Double
        Dim subtotal As Double
        Dim dto As Double
        Dim total As Double
        Dim iva As Double
        Dim ret As Double
        ' Lines come back ordered by orden, with ties broken by id. The list is cleared first, so
        ' only this proforma's lines are shown.
        lvListado.Items.Clear()
        For i As Integer = 0 To dtablePartidas.Rows.Count - 1
            ' Every value is reset on each pass, so a null column shows as empty text or 0 instead
            ' of carrying over the previous row's value.
            referencia = "" : concepto = "" : detalle = "" : cantidad = 0 : precio = 0 : subtotal = 0 : dto = 0 : total = 0 : iva = 0 : ret = 0
            If Not IsDBNull(dtablePartidas.Rows(i).Item("referencia")) Then
                referencia = dtablePartidas.Rows(i).Item("referencia")
            End If
            concepto = dtablePartidas.Rows(i).Item("concepto")
            If Not IsDBNull(dtablePartidas.Rows(i).Item("detalle")) Then
                detalle = dtablePartidas.Rows(i).Item("detalle")
            End If
            If Not IsDBNull(dtablePartidas.Rows(i).Item("cantidad")) Then
                cantidad = dtablePartidas.Rows(i).Item("cantidad")
            End If
            If Not IsDBNull(dtablePartidas.Rows(i).Item("precio")) Then
                precio = dtablePartidas.Rows(i).Item("precio")
            End If
            If Not IsDBNull(dtablePartidas.Rows(i).Item("subtotal")) Then
                subtotal = dtablePartidas.Rows(i).Item("subtotal")
            End If
            If Not IsDBNull(dtablePartidas.Rows(i).Item("dto")) Then
                dto = dtablePartidas.Rows(i).Item("dto")
            End If
            If Not IsDBNull(dtablePartidas.Rows(i).Item("total")) Then
                total = dtablePartidas.Rows(i).Item("total")
            End If
            If Not IsDBNull(dtablePartidas.Rows(i).Item("iva")) Then
                iva = dtablePartidas.Rows(i).Item("iva")
            End If
            If Not IsDBNull(dtablePartidas.Rows(i).Item("retencion")) Then
                ret = dtablePartidas.Rows(i).Item("retencion")
            End If

            ' An empty first argument makes mostarFila append a new row rather than overwrite one.
            mostarFila("", referencia, concepto, detalle, cantidad, precio, subtotal, dto, total, iva, ret)
        Next
        ' With no lines the index is -1, and the resulting error is swallowed.
        Try
            lvListado.Items(lvListado.Items.Count - 1).EnsureVisible()
        Catch ex As Exception

        End Try
    End Sub


    Private Sub btnAñadirPartida_Click(sender As Object, e As EventArgs) Handles btnAñadirPartida.Click
        ' Adding a line requires a client first; an empty lbidcliente is taken to mean no client
        ' has been loaded.
        If lbidcliente.Text = "" Then
            MsgBox("Ponga primero los datos del cliente", vbInformation, "Aviso")
            txtCif.Focus()
        Else
            ' The line editor is set up before ShowDialog: first its date, then its IVA and
            ' retention lists, then default rates looked up for that date ("GENERAL" for IVA, an
            ' empty key for retention). The date passes through ToShortDateString and back through
            ' CDate, keeping only the day, before formatoFechaDb.
            With frmEditarPartidasproformaExt
                .lbFecha.Text = txtFecha.Text & lbejercicio.Text
                .cargarIvasRetenciones()
                .txtIva.Text = ivaValor("GENERAL", formatoFechaDb(CDate(CDate(txtFecha.Text & lbejercicio.Text).ToShortDateString)))
                .txtRet.Text = retencionValor("", formatoFechaDb(CDate(CDate(txtFecha.Text & lbejercicio.Text).ToShortDateString)))
                .ShowDialog()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Writes one line into lvListado: an empty strFila appends a row, otherwise strFila is parsed
    ''' as the zero-based index of the row to overwrite. Column positions are fixed, 0 referencia, 1
    ''' concepto, 2 detalle and 3 cantidad through 9 retencion, so the append order must match the
    ''' update indices.
    ''' </summary>
    Friend Sub mostarFila(strFila As String, referencia As String, concepto As String, detalle As String, cantidad As Double, precio As Double, subtotal As Double, dto As Double, total As Double, iva As Double, ret As Double)
        Dim i As Integer
        If strFila = "" Then
            i = lvListado.Items.Count
            lvListado.Items.Add(referencia)
            lvListado.Items(i).SubItems.Add(concepto)
            lvListado.Items(i).SubItems.Add(detalle)

            ' Nothing for a Double is 0, so every zero-valued number is displayed as an empty cell
            ' rather than 0.00.
            If cantidad <> Nothing Then
                lvListado.Items(i).SubItems.Add(FormatNumber(cantidad))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If

            If precio <> Nothing Then
                lvListado.Items(i).SubItems.Add(FormatNumber(precio))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If

            If subtotal <> Nothing Then
                lvListado.Items(i).SubItems.Add(FormatNumber(subtotal))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If

            If dto <> Nothing Then
                lvListado.Items(i).SubItems.Add(FormatNumber(dto))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If

            If total <> Nothing Then
                lvListado.Items(i).SubItems.Add(FormatNumber(total))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If

            If iva <> Nothing Then
                lvListado.Items(i).SubItems.Add(FormatNumber(iva))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If

            If ret <> Nothing Then
                lvListado.Items(i).SubItems.Add(FormatNumber(ret))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If

        Else
            ' CInt raises an error on non-numeric text, and so does an index past the end of the
            ' list.
            i = CInt(strFila)

            lvListado.Items(i).Text = referencia
            lvListado.Items(i).SubItems(1).Text = concepto
            lvListado.Items(i).SubItems(2).Text = detalle

            If cantidad <> Nothing Then
                lvListado.Items(i).SubItems(3).Text = FormatNumber(cantidad)
            Else
                lvListado.Items(i).SubItems(3).Text = ""
            End If

            If precio <> Nothing Then
                lvListado.Items(i).SubItems(4).Text = FormatNumber(precio)
            Else
                lvListado.Items(i).SubItems(4).Text = ""
            End If

            If subtotal <> Nothing Then
                lvListado.Items(i).SubItems(5).Text = FormatNumber(subtotal)
            Else
                lvListado.Items(i).SubItems(5).Text = ""
            End If

            If dto <> Nothing Then
                lvListado.Items(i).SubItems(6).Text = FormatNumber(dto)
            Else
                lvListado.Items(i).SubItems(6).Text = ""
            End If

            If total <> Nothing Then
                lvListado.Items(i).SubItems(7).Text = FormatNumber(total)
            Else
                lvListado.Items(i).SubItems(7).Text = ""
            End If
            If iva <> Nothing Then
                lvListado.Items(i).SubItems(8).Text = FormatNumber(iva)
            Else
                lvListado.Items(i).SubItems(8).Text = ""
            End If

            If ret <> Nothing Then
                lvListado.Items(i).SubItems(9).Text = FormatNumber(ret)
            Else
                lvListado.Items(i).SubItems(9).Text = ""
            End If

        End If

        ' Totals are recalculated after every row, including each row appended during
        ' cargarproforma.
        calcularTotal()

    End Sub

End Class
