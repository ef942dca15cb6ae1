' Edits the line items of an invoice. An inline panel collects reference, concept, quantity,
' price, discount, VAT and withholding, and the keystroke handlers filter input and recompute
' amounts as the user types. gravarPartida writes the line to ing_facturaspartidas, then
' cargarListaPartidas reloads the lines into lvListado and groups them by VAT and withholding rate
' into lvTotales. It also writes the summed amounts back onto the ing_facturas header. Every query
' is keyed on lbidfactura, and lbidpartida decides between insert and update, so limpiarPartida
' must follow a save to return the editor to insert mode.
Imports System.Drawing.Printing
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Text.RegularExpressions

Partial Public Class frmEditarFactura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the line in the editor panel, reloads the list and totals, and clears the panel; the
    ''' Enter key in the amount boxes calls it.
    ''' </summary>
    Public Sub gravarPartida()
        ' A line with a concept but no VAT rate and no exemption mention first opens the
        ' exemption-reasons dialog modally, so the save waits until it is closed.
        If txtIvaPartida.Text = "" And lbMencion.Text = "" And txtConceptoPartida.Text <> "" Then
            With frmMotivosExencionIva
                .lbDestino.Text = "factura"
                .cargarDatos()
                .ShowDialog()
            End With
        End If

        ' gravarFactura runs here before the line is written and again at the end, after the list
        ' and header totals have been reloaded.
        gravarFactura()

        Dim referencia As String, concepto As String, cantidad As Double, precio As Double, subtotal As Double
        Dim dto As Double, total As Double, iva As Double, ret As Double
        referencia = txtReferenciaPartida.Text
        concepto = txtConceptoPartida.Text
        cantidad = 0
        Try
            ' A quantity that cannot be parsed ends the save with nothing written, and the editor
            ' stays open.
            If txtCantidadPartida.Text <> "" Then cantidad = CDbl(txtCantidadPartida.Text)
        Catch ex As Exception
            MsgBox("La cantidad no es válida.")
            txtCantidadPartida.Focus()
            Exit Sub
        End Try

        ' Restores the list to its full size and hides the editor panel; this runs only once the
        ' quantity has parsed.
        lvListado.Top = 41
        lvListado.Height = 229
        lvListado.Enabled = True
        pnEditarPartida.Visible = False
        precio = 0
        If txtPrecioPartida.Text <> "" Then precio = CDbl(txtPrecioPartida.Text)
        subtotal = 0
        If txtSubTotalPartida.Text <> "" Then subtotal = CDbl(txtSubTotalPartida.Text)
        dto = 0
        If txtDtoPartida.Text <> "" Then dto = CDbl(txtDtoPartida.Text)
        total = 0
        If txtTotalPartida.Text <> "" Then total = CDbl(txtTotalPartida.Text)
        iva = 0
        If txtIvaPartida.Text <> "" Then iva = CDbl(txtIvaPartida.Text)
        ret = 0
        If txtRetPartida.Text <> "" Then ret = CDbl(txtRetPartida.Text)


        ' An empty lbidpartida marks a new line; limpiarPartida sets it empty after every save.
        If lbidpartida.Text = "" Then
            ' The new line's order is the number of lines already listed, so with three lines
            ' shown it gets 3 and sorts last under the default ordering.
            Dim orden As Integer = lvListado.Items.Count
            ' Single quotes in text are doubled for the SQL literal. The VAT amount is
            ' total*iva/100 and the withholding amount is negated, so a total of 200 at 21% VAT
            ' and 15% withholding stores 42 and -30.
            execSql("INSERT INTO ing_facturaspartidas (idfactura, orden, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion)" &
                "VALUES(" & lbidfactura.Text & ", " & orden & ", '" & referencia.Replace("'", "''") & "', '" &
                concepto.Replace("'", "''") & "', '" & formatoDecimalDb(cantidad) & "', '" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(subtotal) & "', '" & formatoDecimalDb(dto) & "', '" & formatoDecimalDb(total) & "', '" & formatoDecimalDb(iva) & "', '" & formatoDecimalDb(total * iva / 100) & "', '" & formatoDecimalDb(ret) & "', '" & formatoDecimalDb(-total * ret / 100) & "')", bdEmpresaServer)

            ' New lines are also passed to modAlmacen.guardarProducto with the price, VAT type
            ' label, withholding type and the date made from txtFecha plus lbejercicio.
            modAlmacen.guardarProducto(referencia, concepto, "", formatoDecimalDb(precio), lbtipoIvaPartida.Text, lbTipoRetencionPartida.Text, txtFecha.Text & lbejercicio.Text, "Material", "Uds.")
            ' Passing the old count as the row selects the newly added last line after the reload.
            cargarListaPartidas(lvListado.Items.Count)
        Else
            ' Updates the existing line by id with the same derived VAT and withholding amounts as
            ' the insert.
            execSql("UPDATE ing_facturaspartidas SET referencia='" & referencia.Replace("'", "''") & "', concepto='" & concepto.Replace("'", "''") & "', cantidad='" & formatoDecimalDb(cantidad) & "', precio='" & formatoDecimalDb(precio) & "', subtotal='" & formatoDecimalDb(subtotal) & "', dto='" & formatoDecimalDb(dto) & "', total='" & formatoDecimalDb(total) & "', iva='" & formatoDecimalDb(iva) & "', cuotaiva='" & formatoDecimalDb(total * iva / 100) & "', retencion='" & formatoDecimalDb(ret) & "', cuotaretencion='" & formatoDecimalDb(-total * ret / 100) & "' WHERE id=" & lbidpartida.Text, bdEmpresaServer)
            ' Reselects the row being edited; SelectedIndices(0) requires a selected row in
            ' lvListado.
            cargarListaPartidas(lvListado.SelectedIndices(0))
        End If
        ' Clearing here puts the editor back into insert mode for the next line.
        limpiarPartida()
        gravarFactura()
        btnAñadirPartida.Focus()
    End Sub

    ''' <summary>
    ''' Rebuilds lvListado from the stored lines, selects row fila, fills lvTotales per rate group,
    ''' sets the invoice total and rewrites the header amounts.
    ''' </summary>
    Public Sub cargarListaPartidas(fila As Integer)
        Dim dtPresupuestoGasto As DataTable
        ' The form-level orden field chooses the sort: "alfabetico" sorts by concept, and any
        ' other value sorts by the stored order.
        Select Case orden
            Case "alfabetico"
                dtPresupuestoGasto = consultar("SELECT * FROM ing_facturaspartidas WHERE idfactura=" & lbidfactura.Text & " ORDER BY concepto", bdEmpresaServer)
            Case Else
                dtPresupuestoGasto = consultar("SELECT * FROM ing_facturaspartidas WHERE idfactura=" & lbidfactura.Text & " ORDER BY orden", bdEmpresaServer)
        End Select

        Dim i As Integer
        lvListado.Items.Clear()
        For i = 0 To dtPresupuestoGasto.Rows.Count - 1
            ' The first column holds the line id; the other values follow as subitems.
            lvListado.Items.Add(dtPresupuestoGasto.Rows(i)("id"))
            Dim concepto As String = dtPresupuestoGasto.Rows(i)("concepto")

            ' The length check keeps Substring(0, 11) from throwing on short concepts. A concept
            ' of exactly ">>> Albaran" with nothing after it does not match. Once
            ' impresionTitulares is set, this check is skipped on later rows and reloads.
            If concepto.Length > 11 And impresionTitulares = False Then
                If concepto.Substring(0, 11) = ">>> Albaran" Then
                    btnImprimir.Visible = False
                    btnImprimirTitulares.Visible = True
                    btnGuardarPdf.Visible = False
                    btnGuardarPdfTitulares.Visible = True
                    impresionTitulares = True
                End If
            End If

            lvListado.Items(i).SubItems.Add(concepto)
            ' Zero amounts are shown as blank cells rather than 0,00 in every column.
            If dtPresupuestoGasto.Rows(i)("cantidad") <> 0 Then
                lvListado.Items(i).SubItems.Add(FormatNumber(dtPresupuestoGasto.Rows(i)("cantidad")))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If
            If dtPresupuestoGasto.Rows(i)("precio") <> 0 Then
                lvListado.Items(i).SubItems.Add(FormatNumber(dtPresupuestoGasto.Rows(i)("precio")))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If
            If dtPresupuestoGasto.Rows(i)("subtotal") <> 0 Then
                lvListado.Items(i).SubItems.Add(FormatNumber(dtPresupuestoGasto.Rows(i)("subtotal")))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If
            If dtPresupuestoGasto.Rows(i)("dto") <> 0 Then
                lvListado.Items(i).SubItems.Add(FormatNumber(dtPresupuestoGasto.Rows(i)("dto")))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If
            If dtPresupuestoGasto.Rows(i)("total") <> 0 Then
                lvListado.Items(i).SubItems.Add(FormatNumber(dtPresupuestoGasto.Rows(i)("total")))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If
            If dtPresupuestoGasto.Rows(i)("iva") <> 0 Then
                lvListado.Items(i).SubItems.Add(FormatNumber(dtPresupuestoGasto.Rows(i)("iva")))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If
            If dtPresupuestoGasto.Rows(i)("retencion") <> 0 Then
                ' The withholding rate is added as stored, without FormatNumber.
                lvListado.Items(i).SubItems.Add(dtPresupuestoGasto.Rows(i)("retencion"))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If
        Next
        ' Row 0 is never scrolled to or selected. An index past the end throws, and the empty
        ' Catch ignores it.
        If fila > 0 Then
            Try
                lvListado.Items(fila).EnsureVisible()
                lvListado.Items(fila).Selected = True
            Catch ex As Exception
            End Try
        End If

        Dim dtTotales As DataTable
        ' One row per VAT rate and withholding rate pair for this invoice, with the highest VAT
        ' rate first.
        dtTotales = consultar("SELECT Sum(total) AS SumaDetotal, iva, Sum(cuotaiva) AS SumaDecuotaiva, retencion, Sum(cuotaretencion) AS SumaDecuotaretencion, idfactura FROM ing_facturaspartidas  GROUP BY iva, retencion, idfactura HAVING idfactura=" & lbidfactura.Text & " ORDER BY iva DESC", bdEmpresaServer)
        Dim base As Double, iva As Double, cuotaiva As Double, recargo As Double, cuotarecargo As Double, ret As Double, cuotaret As Double
        Dim totalFactura As Double, totalRecargo As Double
        lvTotales.Items.Clear()


        'mostrar todos los recargos sin sumarlos
        For i = 0 To dtTotales.Rows.Count - 1
            ' Passing through FormatNumber rounds the base to the displayed decimals before it is
            ' converted back to Double.
            If dtTotales.Rows(i)("SumaDetotal") <> 0 Then
                base = FormatNumber(dtTotales.Rows(i)("SumaDetotal"))
            Else
                base = 0
            End If
            If dtTotales.Rows(i)("iva") <> 0 Then
                iva = CDbl(dtTotales.Rows(i)("iva"))
            Else
                iva = 0
            End If

            ' The VAT amount is recomputed from the rounded group base instead of using the stored
            ' SumaDecuotaiva, so a base of 100 at 21 gives 21.
            cuotaiva = base * iva / 100

            ' When chRecargo is unchecked, neither recargo nor cuotarecargo is ever assigned, so
            ' both stay at their initial zero.
            If chRecargo.Checked = True Then
                If iva <> 0 Then
                    ' The surcharge rate comes from recargoValor for this VAT rate at the invoice
                    ' date built from txtFecha and lbejercicio.
                    recargo = CDbl(recargoValor(iva, formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)), 0))
                Else
                    recargo = 0
                End If
            End If

            If chRecargo.Checked Then cuotarecargo = FormatNumber(base * recargo / 100)

            If dtTotales.Rows(i)("retencion") <> 0 Then
                ret = dtTotales.Rows(i)("retencion")
            Else
                ret = 0
            End If
            If dtTotales.Rows(i)("SumaDecuotaretencion") <> 0 Then
                cuotaret = FormatNumber(dtTotales.Rows(i)("SumaDecuotaretencion"))
            Else
                cuotaret = 0
            End If

            ' Each totals row is labelled with its group index.
            lvTotales.Items.Add(i)
            If base <> 0 Then
                lvTotales.Items(i).SubItems.Add(FormatNumber(base))
            Else
                lvTotales.Items(i).SubItems.Add("")
            End If
            If iva <> 0 Then
                lvTotales.Items(i).SubItems.Add(iva)
            Else
                lvTotales.Items(i).SubItems.Add("")
            End If
            If cuotaiva <> 0 Then
                lvTotales.Items(i).SubItems.Add(FormatNumber(cuotaiva))
            Else
                lvTotales.Items(i).SubItems.Add("")
            End If
            If recargo <> 0 Then
                lvTotales.Items(i).SubItems.Add(FormatNumber(recargo))
            Else
                lvTotales.Items(i).SubItems.Add("")
            End If
            If cuotarecargo <> 0 Then
                lvTotales.Items(i).SubItems.Add(FormatNumber(cuotarecargo))
            Else
                lvTotales.Items(i).SubItems.Add("")
            End If
            If ret <> 0 Then
                lvTotales.Items(i).SubItems.Add(ret)
            Else
                lvTotales.Items(i).SubItems.Add("")
            End If
            If cuotaret <> 0 Then
                lvTotales.Items(i).SubItems.Add(FormatNumber(cuotaret))
            Else
                lvTotales.Items(i).SubItems.Add("")
            End If
            ' The withholding amount is stored negative, so it subtracts: base 200, VAT 42, no
            ' surcharge and withholding -30 give 212.
            If base + cuotaiva + cuotarecargo + cuotaret <> 0 Then
                lvTotales.Items(i).SubItems.Add(FormatNumber(base + cuotaiva + cuotarecargo + cuotaret))
            Else
                lvTotales.Items(i).SubItems.Add("")
            End If
            totalRecargo += cuotarecargo
            totalFactura += base + cuotaiva + cuotarecargo + cuotaret
        Next

        ' The invoice total is the sum of the group rows, surcharge included.
        txtTotalFactura.Text = FormatNumber(totalFactura)
        ' cargarVencimientos runs after txtTotalFactura holds the new total.
        cargarVencimientos()

        ' The header sums come from the stored line amounts, not the per-group recomputation
        ' above; only the surcharge comes from the loop.
        Dim dt As DataTable = consultar("SELECT idfactura, Sum(total) AS SumaDetotal, Sum(cuotaiva) AS SumaDecuotaiva, Sum(cuotaretencion) AS SumaDecuotaretencion FROM ing_facturaspartidas GROUP BY idfactura HAVING idfactura=" & lbidfactura.Text, bdEmpresaServer)
        If dt.Rows.Count = 0 Then
            ' With no lines the grouped query returns no row, so the header amounts are zeroed
            ' here.
            execSql("UPDATE ing_facturas SET base='" & formatoDecimalDb(0) & "', iva='" & formatoDecimalDb(0) & "', recargo='" & formatoDecimalDb(0) & "', retencion='" & formatoDecimalDb(0) & "', total='" & formatoDecimalDb(0) & "' WHERE id=" & lbidfactura.Text, bdEmpresaServer)
        End If
        Try
            ' Header total = base + VAT + surcharge + withholding. Stored sums of 200, 42 and -30
            ' with a surcharge of 0 write 212.
            execSql("UPDATE ing_facturas SET base='" & formatoDecimalDb(dt.Rows(0)("SumaDetotal")) & "', iva='" & formatoDecimalDb(dt.Rows(0)("SumaDecuotaiva")) & "', recargo='" & formatoDecimalDb(totalRecargo) & "', retencion='" & formatoDecimalDb(dt.Rows(0)("SumaDecuotaretencion")) & "', total='" & formatoDecimalDb(dt.Rows(0)("SumaDetotal") + dt.Rows(0)("SumaDecuotaiva") + totalRecargo + dt.Rows(0)("SumaDecuotaretencion")) & "' WHERE id=" & lbidfactura.Text, bdEmpresaServer)
        Catch ex As Exception
            ' With no lines the query returns no row and Rows(0) throws; the header was already
            ' set to zero above.
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Empties every editor box and lbidpartida; lbtipoIvaPartida keeps its value.
    ''' </summary>
    Public Sub limpiarPartida()
        lbidpartida.Text = ""
        txtReferenciaPartida.Text = ""
        txtConceptoPartida.Text = ""
        txtCantidadPartida.Text = ""
        txtPrecioPartida.Text = ""
        txtSubTotalPartida.Text = ""
        txtDtoPartida.Text = ""
        txtTotalPartida.Text = ""
        txtIvaPartida.Text = ""
        txtRetPartida.Text = ""
        lbTipoRetencionPartida.Text = ""
    End Sub

    Private Sub txtIvaPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtIvaPartida.KeyPress
        ' Enter saves the line straight from the VAT box.
        If e.KeyChar = ChrW(Keys.Enter) Then gravarPartida()
        ' A typed point is swallowed and a comma is sent in its place, so decimals always reach
        ' the box with a comma.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' Any other character outside digits, point, comma, minus and backspace is cleared, so it
        ' never reaches the box.
        If InStr("0123456789.,-" & ChrW(Keys.Back), e.KeyChar) = 0 Then e.KeyChar = ""
    End Sub

    Private Sub txtIvaPartida_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIvaPartida.SelectedIndexChanged
        ' Choosing a VAT rate looks up its type label for the invoice date. gravarPartida later
        ' passes that label to guardarProducto.
        lbtipoIvaPartida.Text = ivaTipo(txtIvaPartida.Text, formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)))
    End Sub

    Private Sub txtReferenciaPartida_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Enter moves on to the quantity when a concept is present; otherwise it saves straight
        ' away.
        If e.KeyChar = ChrW(Keys.Enter) Then
            If txtConceptoPartida.Text <> "" Then
                txtCantidadPartida.Focus()
            Else
                gravarPartida()
            End If
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filtering as the VAT box: Enter saves, a point becomes a comma, and other non-numeric
    ''' keys are dropped.
    ''' </summary>
    Private Sub txtCantidadPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidadPartida.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            gravarPartida()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr("0123456789.,-" & ChrW(Keys.Back), e.KeyChar) = 0 Then e.KeyChar = ""
    End Sub

    Private Sub txtCantidadPartida_TextChanged(sender As Object, e As EventArgs) Handles txtCantidadPartida.TextChanged
        ' Each quantity change refreshes the subtotal and total boxes.
        calcularPartida()
    End Sub

    ''' <summary>
    ''' Derives the subtotal and the discounted total from quantity, price and discount percent.
    ''' Empty boxes count as zero.
    ''' </summary>
    Public Sub calcularPartida()
        Dim cantidad As Double, precio As Double, total As Double, dto As Double
        Try
            If txtCantidadPartida.Text <> "" Then cantidad = CDbl(txtCantidadPartida.Text)
            If txtPrecioPartida.Text <> "" Then precio = CDbl(txtPrecioPartida.Text)
            If txtDtoPartida.Text <> "" Then dto = CDbl(txtDtoPartida.Text)
        Catch ex As Exception
            ' A quantity, price or discount that cannot be parsed leaves both amount boxes as they were.
            Exit Sub
        End Try
        ' Example: a quantity of 4 at 25 gives 100, and a discount of 10 then gives 90.
        total = cantidad * precio
        Dim importeConDto As Double = total - total * dto / 100

        ' A zero result blanks the box, which gravarPartida then reads back as zero.
        If total <> 0 Then
            txtSubTotalPartida.Text = FormatNumber(total)
        Else
            txtSubTotalPartida.Text = ""
        End If
        If importeConDto <> 0 Then
            txtTotalPartida.Text = FormatNumber(importeConDto)
        Else
            txtTotalPartida.Text = ""
        End If
    End Sub

    Private Sub txtPrecioPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPrecioPartida.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            gravarPartida()
            e.Handled = True
        End If
        ' A plus key replaces the price with cambiarPrecioSinIva applied to the current price, VAT
        ' rate and withholding rate. The plus itself is never typed.
        If e.KeyChar = "+" Then
            e.Handled = True
            Dim precio As Double = 0
            If txtPrecioPartida.Text <> "" Then
                precio = CDbl(txtPrecioPartida.Text)
            End If
            Dim iva As Double = 0
            If txtIvaPartida.Text <> "" Then
                iva = CDbl(txtIvaPartida.Text)
            End If
            Dim ret As Double = 0
            If txtRetPartida.Text <> "" Then
                ret = CDbl(txtRetPartida.Text)
            End If
            ' Setting the text raises TextChanged, which recalculates the subtotal and total from
            ' the new price.
            txtPrecioPartida.Text = FormatNumber(cambiarPrecioSinIva(precio, iva, ret))
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr("0123456789.,-" & ChrW(Keys.Back), e.KeyChar) = 0 Then e.KeyChar = ""
    End Sub


    Private Sub txtPrecioPartida_TextChanged(sender As Object, e As EventArgs) Handles txtPrecioPartida.TextChanged
        ' Each price change refreshes the subtotal and total boxes.
        calcularPartida()
    End Sub

    Private Sub txtDtoPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDtoPartida.KeyPress
        ' Enter saves, a point becomes a comma, and other non-numeric keys are dropped.
        If e.KeyChar = ChrW(Keys.Enter) Then
            gravarPartida()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr("0123456789.,-" & ChrW(Keys.Back), e.KeyChar) = 0 Then e.KeyChar = ""
    End Sub

    Private Sub txtDtoPartida_TextChanged(sender As Object, e As EventArgs) Handles txtDtoPartida.TextChanged
        ' Each discount change refreshes the discounted total.
        calcularPartida()
    End Sub


End Class
