' Shows the lines of a parts invoice and keeps the header totals in step with them, and handles
' entry of a single line and saving of the header. cargarListaPartidas reads the lines for the id
' in lbidfactura and fills lvListado. It then builds one totals row per IVA and retention pair,
' refreshes the due dates and writes base, IVA, retention and total back to the header. Editing
' quantity, price or discount recomputes the line on screen, and Enter in a numeric line field
' calls gravarPartida. gravarFactura creates the header when lbidfactura is empty and stores the
' new id there.
Imports MailKit.Net.Smtp
Imports MimeKit
Imports System.Text.RegularExpressions
Imports System.Drawing.Drawing2D


Partial Public Class frmEditarFacturaPiezas
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds both list views from the database and rewrites the header totals; fila is the list
    ''' index to reselect afterwards. Lines come ordered by orden, which
    ''' frmEditarFactura_FormClosing renumbers from the on-screen order.
    ''' </summary>
    Public Sub cargarListaPartidas(ByVal fila As Integer)

        Dim ds As DataTable = consultar("SELECT * FROM ing_facturaspartidasPiezas WHERE idfactura=" & lbidfactura.Text & " ORDER BY orden", bdEmpresaServer)

        lvListado.Items.Clear()

        Dim totaIva, totalDto, totalRecargo, Total, totaRetencion, TotaTotal, sumaRecargo, iva, retencion As Double
        Dim dsTotales As DataTable


        ' The list is cleared first, so item n always matches table row n. Zero amounts are shown
        ' as blank cells rather than 0,00, and the retention rate is added as stored, without
        ' FormatNumber.
        For n As Integer = 0 To ds.Rows.Count - 1
            ' añadimos la data
            Dim Value As String
            lvListado.Items.Add(ds.Rows(n).Item("id"))

            Value = ds.Rows(n).Item("concepto")
            lvListado.Items(n).SubItems.Add(Value)

            If ds.Rows(n).Item("cantidad") <> 0 Then
                lvListado.Items(n).SubItems.Add(FormatNumber(ds.Rows(n).Item("cantidad")))
            Else
                lvListado.Items(n).SubItems.Add("")
            End If

            If ds.Rows(n).Item("precio") <> 0 Then
                lvListado.Items(n).SubItems.Add(FormatNumber(ds.Rows(n).Item("precio")))
            Else
                lvListado.Items(n).SubItems.Add("")
            End If

            If ds.Rows(n).Item("subtotal") <> 0 Then
                lvListado.Items(n).SubItems.Add(FormatNumber(ds.Rows(n).Item("subtotal")))
            Else
                lvListado.Items(n).SubItems.Add("")
            End If

            If ds.Rows(n).Item("dto") <> 0 Then
                lvListado.Items(n).SubItems.Add(FormatNumber(ds.Rows(n).Item("dto")))
            Else
                lvListado.Items(n).SubItems.Add("")
            End If

            If ds.Rows(n).Item("total") <> 0 Then
                lvListado.Items(n).SubItems.Add(FormatNumber(ds.Rows(n).Item("total")))
            Else
                lvListado.Items(n).SubItems.Add("")
            End If

            If ds.Rows(n).Item("iva") <> 0 Then
                lvListado.Items(n).SubItems.Add(FormatNumber(ds.Rows(n).Item("iva")))
            Else
                lvListado.Items(n).SubItems.Add("")
            End If

            'retencion
            If ds.Rows(n).Item("retencion") <> 0 Then
                lvListado.Items(n).SubItems.Add(ds.Rows(n).Item("retencion"))
            Else
                lvListado.Items(n).SubItems.Add("")
            End If

        Next

        'seleccionar ultima fila
        If fila > 0 Then
            ' Index 0 is never reselected because of the fila > 0 test. The Try absorbs an index
            ' past the end, which happens after the last line is deleted, and then nothing is
            ' selected.
            Try
                lvListado.Items(fila).EnsureVisible()
                lvListado.Items(fila).Selected = True
            Catch ex As Exception

            End Try
        End If
        ' añadimos el fila de totales
        dsTotales = consultar("SELECT Sum(total) AS SumaDetotal, iva, Sum(cuotaiva) AS SumaDecuotaiva, retencion, Sum(cuotaretencion) AS SumaDecuotaretencion, idfactura FROM ing_facturaspartidasPiezas  GROUP BY iva, retencion, idfactura HAVING idfactura=" & lbidfactura.Text & " ORDER BY iva DESC", bdEmpresaServer)

        ' The query groups this invoice's lines by IVA rate and retention rate, giving one totals
        ' row per pair with the highest IVA first. For example, lines with bases 100 and 50 at 21%
        ' and one with base 30 at 10% give two rows: 21 with base 150, then 10 with base 30.
        lvTotales.Items.Clear()

        For n As Integer = 0 To dsTotales.Rows.Count - 1

            If dsTotales.Rows(n).Item("SumaDetotal") <> 0 Then
                Total = FormatNumber(dsTotales.Rows(n).Item("SumaDetotal"))
            Else
                Total = 0
            End If

            If dsTotales.Rows(n).Item("iva") <> 0 Then
                iva = (dsTotales.Rows(n).Item("iva"))
            Else
                iva = 0
            End If

            If dsTotales.Rows(n).Item("SumaDecuotaiva") <> 0 Then
                totaIva = FormatNumber(dsTotales.Rows(n).Item("SumaDecuotaiva"))
            Else
                totaIva = 0
            End If

            If dsTotales.Rows(n).Item("retencion") <> 0 Then
                retencion = (dsTotales.Rows(n).Item("retencion"))
            Else
                retencion = 0
            End If

            If dsTotales.Rows(n).Item("SumaDecuotaretencion") <> 0 Then
                totaRetencion = FormatNumber(dsTotales.Rows(n).Item("SumaDecuotaretencion"))
            Else
                totaRetencion = 0
            End If


            ' The row text is its position n. The subitems are then added in the order base, IVA
            ' rate, IVA amount, discount, surcharge, retention rate, retention amount and row
            ' total, with zeros left blank.
            lvTotales.Items.Add(n)

            If Total <> 0 Then
                lvTotales.Items(n).SubItems.Add(FormatNumber(Total))
            Else
                lvTotales.Items(n).SubItems.Add("")
            End If

            If iva <> 0 Then
                lvTotales.Items(n).SubItems.Add(iva)
            Else
                lvTotales.Items(n).SubItems.Add("")
            End If

            If totaIva <> 0 Then
                lvTotales.Items(n).SubItems.Add(FormatNumber(totaIva))
            Else
                lvTotales.Items(n).SubItems.Add("")
            End If

            If totalDto <> 0 Then
                lvTotales.Items(n).SubItems.Add(FormatNumber(totalDto))
            Else
                lvTotales.Items(n).SubItems.Add("")
            End If

            If totalRecargo <> 0 Then
                lvTotales.Items(n).SubItems.Add(FormatNumber(totalRecargo))
            Else
                lvTotales.Items(n).SubItems.Add("")
            End If

            If retencion <> 0 Then
                lvTotales.Items(n).SubItems.Add(retencion)
            Else
                lvTotales.Items(n).SubItems.Add("")
            End If


            If totaRetencion <> 0 Then
                lvTotales.Items(n).SubItems.Add(FormatNumber(totaRetencion))
            Else
                lvTotales.Items(n).SubItems.Add("")
            End If


            ' The row total is base plus IVA amount plus surcharge plus retention amount, with the
            ' retention amount used as stored. With base 150, IVA amount 31,50 and retention
            ' amount 0, the row shows 181,50. The same figure is added to TotaTotal, which ends up
            ' in txtTotalFactura.
            If Total + totaIva + totalRecargo + totaRetencion <> 0 Then
                lvTotales.Items(n).SubItems.Add(FormatNumber(Total + totaIva + totalRecargo + totaRetencion))
            Else
                lvTotales.Items(n).SubItems.Add("")
            End If

            sumaRecargo += totalRecargo
            TotaTotal += Total + totaIva + totalRecargo + totaRetencion
        Next


        txtTotalFactura.Text = FormatNumber(TotaTotal)


        ' cargamos vencimientos
        cargarVencimientos()

        ' ACTUALIZAMOS CAMPOS DE BASE, IVA, RECARGO, RETENCION, TOTAL FACRURA

        Dim dsSumas As DataTable = consultar("SELECT idfactura, Sum(total) AS SumaDetotal, Sum(cuotaiva) AS SumaDecuotaiva, Sum(cuotaretencion) AS SumaDecuotaretencion FROM ing_facturaspartidasPiezas GROUP BY idfactura HAVING idfactura=" & lbidfactura.Text & "", bdEmpresaServer)
        ' With no lines the grouped query returns no row, so the header is zeroed here. The UPDATE
        ' that follows then fails on Rows(0), and the Catch leaves those zeros in place.
        If dsSumas.Rows.Count = 0 Then
            execSql("UPDATE ing_facturasPiezas SET base='" & formatoDecimalDb(0) & "', iva='" & formatoDecimalDb(0) & "', recargo='" & formatoDecimalDb(0) & "', retencion='" & formatoDecimalDb(0) & "', total='" & formatoDecimalDb(0) & "' WHERE id=" & lbidfactura.Text & "", bdEmpresaServer)
        End If

        Try
            ' Otherwise the header takes the summed base, IVA and retention amounts straight from
            ' the lines and the surcharge from sumaRecargo. Its total is their sum, the same
            ' figure shown for the totals list.
            execSql("UPDATE ing_facturasPiezas SET base='" & (formatoDecimalDb(dsSumas.Rows(0)("SumaDetotal"))) & "', iva='" & formatoDecimalDb(dsSumas.Rows(0)("SumaDecuotaiva")) & "', recargo='" & formatoDecimalDb(sumaRecargo) & "', retencion='" & formatoDecimalDb(dsSumas.Rows(0)("SumaDecuotaretencion")) & "', total='" & formatoDecimalDb(dsSumas.Rows(0)("SumaDetotal") + dsSumas.Rows(0)("SumaDecuotaiva") + sumaRecargo + dsSumas.Rows(0)("SumaDecuotaretencion")) & "' WHERE id=" & lbidfactura.Text & "", bdEmpresaServer)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Clears every line-entry field, the retention type label and the selected line id held in
    ''' lbidpieza.
    ''' </summary>
    Public Sub limpiarPartida()
        lbidpieza.Text = ""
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

    ''' <summary>
    ''' Enter saves the line. A typed period is swallowed and a comma is sent in its place, so
    ''' decimals are always entered with a comma; the sent comma arrives as a new key press and
    ''' passes the filter. Any other key outside digits, separators, minus and backspace is blanked.
    ''' </summary>
    Private Sub txtIvaPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtIvaPartida.KeyPress
        If e.KeyChar = Chr(13) Then gravarPartida()
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = ""
    End Sub

    ''' <summary>
    ''' Refreshes the IVA type label for the chosen rate. It is looked up with the invoice date,
    ''' rebuilt from the day and month in txtFecha and the slash and year in lbejercicio.
    ''' </summary>
    Private Sub txtIvaPartida_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtIvaPartida.SelectedIndexChanged
        lbtipoIvaPartida.Text = ivaTipo(txtIvaPartida.Text, formatoFechaDb(txtFecha.Text & lbejercicio.Text))
    End Sub

    ''' <summary>
    ''' Has no Handles clause. On Enter it moves to quantity when a concept has been typed, saves
    ''' the line when the concept is empty, and marks the key handled.
    ''' </summary>
    Private Sub txtReferenciaPartida_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            If txtConceptoPartida.Text <> "" Then
                txtCantidadPartida.Focus()
            Else
                gravarPartida()
            End If

            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same key rules as the IVA field, except that Enter is also marked handled after saving.
    ''' </summary>
    Private Sub txtCantidadPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidadPartida.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarPartida()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = ""
    End Sub

    ''' <summary>
    ''' Each edit of quantity, price or discount recomputes the line on screen.
    ''' </summary>
    Private Sub txtCantidadPartida_TextChanged(sender As Object, e As EventArgs) Handles txtCantidadPartida.TextChanged
        calcularPartida()
    End Sub

    ''' <summary>
    ''' Derives subtotal and total for the line being edited from the quantity, price and discount
    ''' percentage boxes, with empty boxes counting as zero.
    ''' </summary>
    Public Sub calcularPartida()
        Dim cantidad, precio As Double
        Dim subTotal, Total, dto As Double

        Try
            If txtCantidadPartida.Text <> "" Then cantidad = CDbl(txtCantidadPartida.Text)
            If txtPrecioPartida.Text <> "" Then precio = CDbl(txtPrecioPartida.Text)
            If txtDtoPartida.Text <> "" Then dto = CDbl(txtDtoPartida.Text)
        Catch ex As Exception
            ' If any box does not parse, such as a lone minus sign while typing, the previous
            ' subtotal and total are left untouched.
            Exit Sub
        End Try

        subTotal = cantidad * precio

        ' The discount is a percentage of the subtotal: quantity 3 at price 10 with discount 15
        ' gives subtotal 30 and total 30 - 4,5 = 25,5.
        Total = subTotal - (subTotal * dto) / 100

        ' A zero result clears the box instead of showing 0,00.
        If subTotal <> 0 Then
            txtSubTotalPartida.Text = FormatNumber(subTotal)
        Else
            txtSubTotalPartida.Text = ""
        End If

        If Total <> 0 Then
            txtTotalPartida.Text = FormatNumber(Total)
        Else
            txtTotalPartida.Text = ""
        End If

    End Sub

    Private Sub txtPrecioPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPrecioPartida.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarPartida()
            e.Handled = True
        End If

        ' The plus key is swallowed and the price is replaced by what cambiarPrecioSinIva returns
        ' for the current price, IVA and retention. The new text fires TextChanged, so the line
        ' totals follow.
        If e.KeyChar = "+" Then
            e.Handled = True
            Dim precio As Double = 0
            If txtPrecioPartida.Text <> "" Then precio = CDbl(txtPrecioPartida.Text)

            Dim iva As Double = 0
            If txtIvaPartida.Text <> "" Then iva = CDbl(txtIvaPartida.Text)

            Dim retencion As Double = 0
            If txtRetPartida.Text <> "" Then retencion = CDbl(txtRetPartida.Text)

            txtPrecioPartida.Text = FormatNumber(cambiarPrecioSinIva(precio, iva, retencion))

        End If

        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = ""
    End Sub

    Private Sub txtPrecioPartida_TextChanged(sender As Object, e As EventArgs) Handles txtPrecioPartida.TextChanged
        calcularPartida()
    End Sub

    Private Sub txtDtoPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDtoPartida.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarPartida()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = ""
    End Sub

    Private Sub txtDtoPartida_TextChanged(sender As Object, e As EventArgs) Handles txtDtoPartida.TextChanged
        calcularPartida()
    End Sub

    Public Sub gravarFactura()

        If lbidfactura.Text = "" Then

            execSql("INSERT INTO ing_facturasPiezas(fecha, numero, serie, idcliente, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, contabilizado, idExencionIva, exencionIva, idactividad, idusuario, sincronizado)" & "VALUES ('" & formatoFechaDb(txtFecha.Text & lbejercicio.Text) & "', " & "@p0, " & "@p1, " & "'" & lbidcliente.Text & "', " & "@p2, " & txtPlazos.Value & ", " & "@p3, " & "@p4, " & "@p5, " & "@p6, " & "@p7, " & chImprIbam.Checked & ", " & "0, " & lbIdMencion.Text & ", " & "@p8, " & txtActividad.SelectedValue & ", " & RWUSUARIOACTIVO("id") & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer, txtNumero.Text, txtSerie.Text, txtFormaPago.Text, txtPlazo1.Text, txtPlazo2.Text, txtPlazo3.Text, txtPlazo4.Text, txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text, lbMencion.Text)

            ' The new id is read back as the highest id created by the active user. It is stored
            ' in lbidfactura, so later saves take the UPDATE branch and the line queries can
            ' filter on it.
            lbidfactura.Text = consultar("SELECT Max(ing_facturasPiezas.id) AS MaxDeid FROM ing_facturasPiezas WHERE idusuario=" & RWUSUARIOACTIVO("id") & "", bdEmpresaServer).Rows(0).Item("MaxDeid")

        Else

            execSql("UPDATE ing_facturasPiezas SET fecha='" & formatoFechaDb(txtFecha.Text & lbejercicio.Text) & "', numero= @p0, serie= @p1, idcliente='" & lbidcliente.Text & "', formapago=@p2, numpagos=" & txtPlazos.Value & ", pago1= @p3, pago2= @p4, pago3= @p5, pago4= @p6, iban= @p7,  imprimircuentaempresa=" & chImprIbam.Checked & ", contabilizado=0, idExencionIva=" & lbIdMencion.Text & ", exencionIva=@p8, idactividad=" & txtActividad.SelectedValue & ",  sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbidfactura.Text & "", bdEmpresaServer, txtNumero.Text, txtSerie.Text, txtFormaPago.Text, txtPlazo1.Text, txtPlazo2.Text, txtPlazo3.Text, txtPlazo4.Text, txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text, lbMencion.Text)

        End If

        ' The specification text is saved on the company record in the common database, not on the
        ' invoice, so it carries over to every invoice of that company. frmEditarFactura_Load
        ' reads it back.
        execSql("UPDATE empresas SET escificacionfactura=@p0 WHERE id=" & frmPrincipal.lbId.Text & "", bdComunServer, txtEspecificaciones.Text)

        notificarDespacho("Facturas emitidas")

    End Sub

End Class
