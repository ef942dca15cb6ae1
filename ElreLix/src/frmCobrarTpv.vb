' Point-of-sale payment screen for the albarán whose id is in lbIdAlbaran. Denomination buttons
' and typed input build up the tendered amount, and each change recalculates the pending or
' change-due difference against txtTotal. The card button fills the tendered amount with the total
' and labels the source with the company's default bank account. The collect buttons write an
' ing_albaranescobros row, open the cash drawer for CAJA payments and start bgwFacturar, which
' turns the albarán into an invoice with lines, totals, a receipt and its payments, prints it, and
' on completion clears the TPV editor and disposes this form. The Load handler must run before any
' collect button, because it fills rwEmpresa and fecha, which the worker reads.
Imports ElreLix.modTpv

Public Class frmCobrarTpv
    ''' <summary>
    ''' First row of the local control table, read once when the form loads.
    ''' </summary>
    Dim rwControl As DataRow
    ''' <summary>
    ''' Company row copied from modComunes.RWEMPRESA on load; the worker uses its id to find the
    ''' default activity and passes it to every print call.
    ''' </summary>
    Dim rwEmpresa As DataRow
    ''' <summary>
    ''' Short date string captured at load time; the worker uses it for the invoice-numbering year
    ''' and for invoice and receipt dates, while the collect buttons use their own local fecha taken
    ''' at click time.
    ''' </summary>
    Dim fecha As String

    ''' <summary>
    ''' A blue pnTarjeta means card mode, so the card-filled amount is discarded and counting
    ''' restarts from zero. FormatNumber gives two decimals, carcularDevolucion switches back to
    ''' CAJA, and lbTiempo goes back to 0 to restart the tm counter. Example: "4,98" becomes "4,99".
    ''' </summary>
    Private Sub Btn1c_Click(sender As Object, e As EventArgs) Handles Btn1c.Click
        If pnTarjeta.BackColor = Color.Blue Then
            txtCobro.Text = ""
        End If
        Dim importe As Double
        If txtCobro.Text <> "" Then importe = CDbl(txtCobro.Text)
        ' CDbl uses the current culture, so "0,01" parses as 0.01 only where the comma is the
        ' decimal separator.
        txtCobro.Text = FormatNumber(importe + CDbl("0,01"))
        carcularDevolucion()
        lbTiempo.Text = 0
    End Sub

    Private Sub btn2c_Click(sender As Object, e As EventArgs) Handles btn2c.Click
        If pnTarjeta.BackColor = Color.Blue Then
            txtCobro.Text = ""
        End If
        Dim importe As Double
        If txtCobro.Text <> "" Then importe = CDbl(txtCobro.Text)
        txtCobro.Text = FormatNumber(importe + CDbl("0,02"))
        carcularDevolucion()
        lbTiempo.Text = 0
    End Sub

    Private Sub btn5c_Click(sender As Object, e As EventArgs) Handles btn5c.Click
        If pnTarjeta.BackColor = Color.Blue Then
            txtCobro.Text = ""
        End If
        Dim importe As Double
        If txtCobro.Text <> "" Then importe = CDbl(txtCobro.Text)
        txtCobro.Text = FormatNumber(importe + CDbl("0,05"))
        carcularDevolucion()
        lbTiempo.Text = 0
    End Sub

    Private Sub btn10c_Click(sender As Object, e As EventArgs) Handles btn10c.Click
        If pnTarjeta.BackColor = Color.Blue Then
            txtCobro.Text = ""
        End If
        Dim importe As Double
        If txtCobro.Text <> "" Then importe = CDbl(txtCobro.Text)
        txtCobro.Text = FormatNumber(importe + CDbl("0,10"))
        carcularDevolucion()
        lbTiempo.Text = 0
    End Sub

    Private Sub btn20c_Click(sender As Object, e As EventArgs) Handles btn20c.Click
        If pnTarjeta.BackColor = Color.Blue Then
            txtCobro.Text = ""
        End If
        Dim importe As Double
        If txtCobro.Text <> "" Then importe = CDbl(txtCobro.Text)
        txtCobro.Text = FormatNumber(importe + CDbl("0,20"))
        carcularDevolucion()
        lbTiempo.Text = 0
    End Sub

    Private Sub btn50c_Click(sender As Object, e As EventArgs) Handles btn50c.Click
        If pnTarjeta.BackColor = Color.Blue Then
            txtCobro.Text = ""
        End If
        Dim importe As Double
        If txtCobro.Text <> "" Then importe = CDbl(txtCobro.Text)
        txtCobro.Text = FormatNumber(importe + CDbl("0,50"))
        carcularDevolucion()
        lbTiempo.Text = 0
    End Sub

    Private Sub btn1e_Click(sender As Object, e As EventArgs) Handles btn1e.Click
        If pnTarjeta.BackColor = Color.Blue Then
            txtCobro.Text = ""
        End If
        Dim importe As Double
        If txtCobro.Text <> "" Then importe = CDbl(txtCobro.Text)
        txtCobro.Text = FormatNumber(importe + CDbl("1,00"))
        carcularDevolucion()
        lbTiempo.Text = 0
    End Sub

    ''' <summary>
    ''' Works the same way as Btn1c_Click, adding 2,00 to the tendered amount.
    ''' </summary>
    Private Sub btn2e_Click(sender As Object, e As EventArgs) Handles btn2e.Click
        If pnTarjeta.BackColor = Color.Blue Then
            txtCobro.Text = ""
        End If
        Dim importe As Double
        If txtCobro.Text <> "" Then importe = CDbl(txtCobro.Text)
        txtCobro.Text = FormatNumber(importe + CDbl("2,00"))
        carcularDevolucion()
        lbTiempo.Text = 0
    End Sub

    Private Sub btn5e_Click(sender As Object, e As EventArgs) Handles btn5e.Click
        If pnTarjeta.BackColor = Color.Blue Then
            txtCobro.Text = ""
        End If
        Dim importe As Double
        If txtCobro.Text <> "" Then importe = CDbl(txtCobro.Text)
        txtCobro.Text = FormatNumber(importe + CDbl("5,00"))
        carcularDevolucion()
        lbTiempo.Text = 0
    End Sub

    Private Sub btn10e_Click(sender As Object, e As EventArgs) Handles btn10e.Click
        If pnTarjeta.BackColor = Color.Blue Then
            txtCobro.Text = ""
        End If
        Dim importe As Double
        If txtCobro.Text <> "" Then importe = CDbl(txtCobro.Text)
        txtCobro.Text = FormatNumber(importe + CDbl("10,00"))
        carcularDevolucion()
        lbTiempo.Text = 0
    End Sub

    Private Sub btn20e_Click(sender As Object, e As EventArgs) Handles btn20e.Click
        If pnTarjeta.BackColor = Color.Blue Then
            txtCobro.Text = ""
        End If
        Dim importe As Double
        If txtCobro.Text <> "" Then importe = CDbl(txtCobro.Text)
        txtCobro.Text = FormatNumber(importe + CDbl("20,00"))
        carcularDevolucion()
        lbTiempo.Text = 0
    End Sub

    Private Sub btn50e_Click(sender As Object, e As EventArgs) Handles btn50e.Click
        If pnTarjeta.BackColor = Color.Blue Then
            txtCobro.Text = ""
        End If
        Dim importe As Double
        If txtCobro.Text <> "" Then importe = CDbl(txtCobro.Text)
        txtCobro.Text = FormatNumber(importe + CDbl("50,00"))
        carcularDevolucion()
        lbTiempo.Text = 0
    End Sub

    Private Sub btn100e_Click(sender As Object, e As EventArgs) Handles btn100e.Click
        If pnTarjeta.BackColor = Color.Blue Then
            txtCobro.Text = ""
        End If
        Dim importe As Double
        If txtCobro.Text <> "" Then importe = CDbl(txtCobro.Text)
        txtCobro.Text = FormatNumber(importe + CDbl("100,00"))
        carcularDevolucion()
        lbTiempo.Text = 0
    End Sub

    Private Sub btn200e_Click(sender As Object, e As EventArgs) Handles btn200e.Click
        If pnTarjeta.BackColor = Color.Blue Then
            txtCobro.Text = ""
        End If
        Dim importe As Double
        If txtCobro.Text <> "" Then importe = CDbl(txtCobro.Text)
        txtCobro.Text = FormatNumber(importe + CDbl("200,00"))
        carcularDevolucion()
        lbTiempo.Text = 0
    End Sub

    ''' <summary>
    ''' In card mode the amount is reset first, so if txtCobro held a card total of 37,50, pressing
    ''' this button gives 500,00, not 537,50.
    ''' </summary>
    Private Sub btn500e_Click(sender As Object, e As EventArgs) Handles btn500e.Click
        If pnTarjeta.BackColor = Color.Blue Then
            txtCobro.Text = ""
        End If
        Dim importe As Double
        If txtCobro.Text <> "" Then importe = CDbl(txtCobro.Text)
        txtCobro.Text = FormatNumber(importe + CDbl("500,00"))
        carcularDevolucion()
        lbTiempo.Text = 0
    End Sub

    ''' <summary>
    ''' Empty fields count as 0. When the total exceeds the tendered amount the shortfall is shown
    ''' in red as "Pte de cobro"; otherwise the change is shown in green as "Devolución". Equal
    ''' amounts give a green 0,00. Example: total 12,30 and tendered 20 give Devolución 7,70.
    ''' </summary>
    Sub carcularDevolucion()
        Dim paraCobro As Double
        If txtTotal.Text <> "" Then paraCobro = CDbl(txtTotal.Text)
        Dim cobrar As Double
        If txtCobro.Text <> "" Then cobrar = CDbl(txtCobro.Text)
        Dim diferencia As Double
        If paraCobro > cobrar Then
            lbDevolucion.ForeColor = Color.Red
            txtDevolucion.ForeColor = Color.Red
            lbDevolucion.Text = "Pte de cobro"
            diferencia = paraCobro - cobrar
        Else
            lbDevolucion.ForeColor = Color.Green
            txtDevolucion.ForeColor = Color.Green
            lbDevolucion.Text = "Devolución"
            diferencia = cobrar - paraCobro
        End If
        txtDevolucion.Text = FormatNumber(diferencia)
        ' Any recalculation leaves card mode, because the blue colour is the flag the denomination
        ' buttons test.
        pnTarjeta.BackColor = Color.White
        lbFormaCobro.Text = "CAJA"
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs)
        aceptar()
    End Sub

    Private Sub aceptar()

    End Sub

    ''' <summary>
    ''' Counts ticks in lbTiempo only while change is being shown; the denomination buttons and
    ''' btnTicketRegalo reset the count to 0.
    ''' </summary>
    Private Sub tm_Tick(sender As Object, e As EventArgs) Handles tm.Tick
        If lbDevolucion.Text = "Devolución" Then
            lbTiempo.Text = CDbl(lbTiempo.Text) + 1
            System.Console.WriteLine(lbTiempo.Text)
        End If
    End Sub

    ''' <summary>
    ''' Writes an ing_facturascobros row for the id in lbIdAlbaran, recording the tendered amount,
    ''' the change and the payment source.
    ''' </summary>
    Private Sub gravarCobro()
        Dim fecha As String = formatoFechaDb(Date.Now.ToShortDateString)
        ' Assigning 0 to a String stores "0", so empty fields are written as '0'.
        Dim entregado As String = 0
        If txtCobro.Text <> "" Then
            entregado = formatoDecimalDb(txtCobro.Text)
        End If
        Dim devuelto As String = 0
        ' The invoice is flagged cobrado only when change is due, that is when the tendered amount
        ' covered the total.
        If txtDevolucion.Text <> "" And lbDevolucion.Text = "Devolución" Then
            devuelto = formatoDecimalDb(txtDevolucion.Text)
            execSql("UPDATE ing_facturas SET cobrado=True WHERE id=" & lbIdAlbaran.Text & "", bdEmpresaServer)
        End If
        execSql("INSERT INTO ing_facturascobros (idfactura, fecha, entregado, devuelto, fuente, idusuario, modificacion) VALUES (" & lbIdAlbaran.Text & ", '" & fecha & "', '" & entregado & "', '" & devuelto & "', '" & lbFormaCobro.Text & "', " & lbIdPersonal.Text & ", '" & formatoFechaHoraDb(Date.Now()) & "')", bdEmpresaServer)
    End Sub

    ''' <summary>
    ''' Looks up the company's default bank account. Any failure, such as no default account, no
    ''' matching bank or a query error, falls back to EFECTIVO and leaves the panel colour
    ''' unchanged.
    ''' </summary>
    Private Sub btnTarjeta_Click(sender As Object, e As EventArgs) Handles btnTarjeta.Click

        Try
            Dim rwCuentasBancarias As DataRow = modConexionServer.consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & frmPrincipal.lbId.Text & " AND pordefecto=true", bdComunServer).Rows(0)
            ' For a 24-character account string, Mid takes characters 5 to 8 as the bancos codigo
            ' and Right takes characters 15 to 24 for the label.
            lbFormaCobro.Text = modConexionServer.consultar("SELECT * FROM bancos WHERE codigo='" & Mid(CStr(rwCuentasBancarias("cuentabanco")), 5, 4) & "'", bdComunServer).Rows(0)("banco") & " - " & Microsoft.VisualBasic.Right(CStr(rwCuentasBancarias("cuentabanco")), 10)
            pnTarjeta.BackColor = Color.Blue
        Catch ex As Exception
            lbFormaCobro.Text = "EFECTIVO"
        End Try
        ' Card payment tenders exactly the total. No recalculation runs here, so lbDevolucion
        ' keeps its previous text and colour.
        txtCobro.Text = txtTotal.Text
        txtDevolucion.Text = ""
    End Sub

    ''' <summary>
    ''' Only restarts the tick counter from 0; nothing is printed here.
    ''' </summary>
    Private Sub btnTicketRegalo_Click(sender As Object, e As EventArgs) Handles btnTicketRegalo.Click

        lbTiempo.Text = 0
        tm.Stop()
        tm.Start()


    End Sub

    ''' <summary>
    ''' Enter calls aceptar. A typed '.' is swallowed and replaced by a comma sent through SendKeys,
    ''' so decimals always use a comma.
    ''' </summary>
    Private Sub txtCobro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCobro.KeyPress

        If e.KeyChar = Chr(13) Then
            'Botón Enter
            aceptar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            'Cambiamos la coma por el punto
            SendKeys.Send(",")
        End If
        ' InStr returns 0 when the key is not a digit, '.', ',', '-' or backspace; Chr(0) then
        ' discards the key. Enter is also blanked, but it has already been handled above.
        If InStr(1, "0123456789.,-" & Chr(8), CStr(e.KeyChar)) = 0 Then e.KeyChar = Chr(0)
    End Sub

    ''' <summary>
    ''' Recalculates after every key release, including arrow keys, which also switches the source
    ''' back to CAJA.
    ''' </summary>
    Private Sub txtCobro_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCobro.KeyUp
        carcularDevolucion()
    End Sub

    ''' <summary>
    ''' The control table must contain at least one row, or Rows(0) throws and the form cannot load.
    ''' </summary>
    Private Sub frmCobrar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        rwControl = modConexionApp.consultar("SELECT * FROM control").Rows(0)
        fecha = Date.Now.ToShortDateString
        rwEmpresa = modComunes.RWEMPRESA
        tm.Start()
    End Sub

    ''' <summary>
    ''' FormatNumber rounds each field to two decimals before CDbl. Change is subtracted only when
    ''' shown in green, so a card payment, whose txtDevolucion is empty, records the full amount.
    ''' </summary>
    Private Sub btnCobrar_Click(sender As Object, e As EventArgs) Handles btnCobrar.Click
        Dim fecha As String = Date.Now.ToShortDateString
        'almacenarlo (llamaar a existe y si no crear)
        Dim paraCobrar As Double
        If txtTotal.Text <> "" Then
            paraCobrar = CDbl(FormatNumber(txtTotal.Text))
        End If
        Dim cobrado As Double
        If txtCobro.Text <> "" Then
            cobrado = CDbl(FormatNumber(txtCobro.Text))
        End If
        Dim devolucion As Double
        If txtDevolucion.Text <> "" AndAlso lbDevolucion.ForeColor = Color.Green Then
            devolucion = CDbl(FormatNumber(txtDevolucion.Text))
        End If
        If cobrado > 0 Then
            ' Stores what was actually kept. Example: total 12,30, tendered 20,00 and change 7,70
            ' store 12,30.
            Dim pagado As Double = cobrado - devolucion
            execSql("INSERT INTO ing_albaranescobros (idalbaran, fecha, importe, fuente) VALUES(" & lbIdAlbaran.Text & ", '" & formatoFechaDb(fecha) & "', '" & formatoDecimalDb(pagado) & "', '" & lbFormaCobro.Text & "') ", bdEmpresaServer)
            ' A partial payment adds its ing_albaranescobros row but leaves the albarán situation
            ' unchanged.
            If paraCobrar <= cobrado Then
                execSql("UPDATE ing_albaranes SET situacion='Cobrado', fechacobro='" & formatoFechaDb(fecha) & "' WHERE id=" & lbIdAlbaran.Text & "", bdEmpresaServer)
            End If
        End If
        ' The cash drawer opens only for a nonzero amount paid in cash (CAJA). A card or EFECTIVO
        ' label skips it.
        If cobrado <> 0 And lbFormaCobro.Text = "CAJA" Then
            abrirPortamonedas()
        End If
        ' Printing "simplificada" makes the worker print only the albarán ticket when
        ' btnFacturarCobrar is visible, and a ticket invoice otherwise.
        facturar("simplificada")
    End Sub

    ''' <summary>
    ''' No payment row is written here. The worker copies whatever ing_albaranescobros rows already
    ''' exist into the receipt.
    ''' </summary>
    Private Sub btnFacturarCobrar_Click(sender As Object, e As EventArgs) Handles btnFacturarCobrar.Click
        facturar("factura")
        Dim cobrado As Double
        If txtCobro.Text <> "" Then
            cobrado = CDbl(FormatNumber(txtCobro.Text))
        End If
        ' RunWorkerAsync returns at once, so the drawer opens while the invoice is still being
        ' built.
        If cobrado <> 0 And lbFormaCobro.Text = "CAJA" Then
            abrirPortamonedas()
        End If

    End Sub

    ''' <summary>
    ''' The worker reports step counts 1 through 11 against this maximum of 12. RunWorkerAsync
    ''' throws InvalidOperationException if the worker is still busy from an earlier call.
    ''' </summary>
    Private Sub facturar(impresion As String)
        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = 12

        bgwFacturar.RunWorkerAsync(impresion)
    End Sub

    Private Sub bgwFacturar_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwFacturar.DoWork
        Dim impresion As String = e.Argument.ToString
        'cargar datos conexion
        Dim i As Integer = 0
        ' Early exit: the albarán ticket is printed and no ing_facturas row is created.
        If impresion = "simplificada" And btnFacturarCobrar.Visible = True Then
            imprimirTiketAlbaran(lbIdAlbaran.Text, rwEmpresa)
            Exit Sub
        End If
        ' The invoice number is one above the highest number among non-deleted (papelera=0)
        ' invoices of the same series in fecha's year, or 1 when there are none. Example: highest
        ' 41 gives 42.
        Dim numFactura As Integer = 1
        Dim maxId As Integer
        Dim rwActividadTrabajo As DataRow = actividadPredefinida(rwEmpresa("id"))
        i += 1
        bgwFacturar.ReportProgress(i)
        Dim serieAsignada As String = rwActividadTrabajo("seriefactura")
        ' Underscores are stripped from the series before it is used both for numbering and for
        ' the new row.
        serieAsignada = serieAsignada.Replace("_", "")
        Dim idAlbaran As Integer = CInt(lbIdAlbaran.Text)
        Dim rwAlbaran As DataRow = modConexionServer.consultar("SELECT * FROM ing_albaranes WHERE id=" & idAlbaran & "", bdEmpresaServer).Rows(0)
        'Albaranes que se facturan
        'Buscamos el numero de factura
        'comprobar numero que no existe
        i += 1
        bgwFacturar.ReportProgress(i)
        Dim rwMaxNum As DataRow = modConexionServer.consultar("SELECT Max(ing_facturas.numero) AS MaxDenumero FROM ing_facturas WHERE ing_facturas.serie='" & serieAsignada & "' AND ing_facturas.fecha Between '" & CDate(fecha).Year & "-01-01' And '" & CDate(fecha).Year & "-12-31' And ing_facturas.papelera=0", bdEmpresaServer).Rows(0)
        If Not IsDBNull(rwMaxNum("MaxDenumero")) Then
            numFactura = Val(rwMaxNum("MaxDenumero")) + 1
        End If
        i += 1
        bgwFacturar.ReportProgress(i)
        Dim rwCliente As DataRow = modConexionServer.consultar("Select * FROM ing_clientes WHERE id=" & (rwAlbaran("idcliente")) & "", bdEmpresaServer).Rows(0)
        ' Trim removes only outer spaces. An empty apellido1 still leaves a double space between
        ' the name and apellido2.
        Dim nombreCliente As String = (rwCliente("nombre") & " " & rwCliente("apellido1") & " " & rwCliente("apellido2")).ToString.Trim
        i += 1
        bgwFacturar.ReportProgress(i)
        ' The header is created with zero totals, payment form EFECTIVO and numpagos 0. Totals are
        ' filled in by the UPDATE after the lines are summed.
        execSql("INSERT INTO ing_facturas(fecha, numero, serie, idcliente, cif, cliente, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, idactividad, idusuario, sincronizado)VALUES ('" & formatoFechaDb(fecha) & "', '" & numFactura & "', '" & serieAsignada & "', '" & rwCliente("id") & "', '" & rwCliente("cif") & "', '" & nombreCliente.Replace("'", "''") & "', 'EFECTIVO', 0, '', '', '', '', '', False, " & rwActividadTrabajo("id") & ", " & rwUsuarioActivo("id") & ", '" & formatoFechaHoraDb(DateTime.Now) & "')", bdEmpresaServer)
        ' The new invoice id is taken as the highest id for the active user, which holds only if
        ' that user inserts no other invoice in between.
        maxId = modConexionServer.consultar("SELECT Max(ing_facturas.id) AS MaxDeid FROM ing_facturas WHERE idusuario=" & rwUsuarioActivo("id") & "", bdEmpresaServer).Rows(0)("MaxDeid")
        i += 1
        bgwFacturar.ReportProgress(i)
        Dim recargoTotal As Double = 0
        'Añadir partidas
        Dim rwPartidas As DataTable = modConexionServer.consultar("Select * FROM ing_albaranespartidas WHERE idalbaran=" & rwAlbaran("id") & "", bdEmpresaServer)
        i += 1
        bgwFacturar.ReportProgress(i)
        ' Each albarán line is copied to ing_facturaspartidas with origen 'ALBARAN'. A non-empty
        ' lote is appended to the concept in brackets.
        For r = 0 To rwPartidas.Rows.Count - 1
            Dim strLote As String = ""
            If Not IsDBNull(rwPartidas.Rows(r)("lote")) Then
                If rwPartidas.Rows(r)("lote") <> "" Then
                    strLote = "  (F. caducidad/Lote: " & rwPartidas.Rows(r)("lote") & ")"
                End If
            End If

            execSql("INSERT INTO ing_facturaspartidas (idfactura, referencia, concepto, detalle, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion, origen, idorigen) VALUES(" & maxId & ", '" & rwPartidas.Rows(r)("referencia") & "', '" & (rwPartidas.Rows(r)("concepto") & strLote).ToString.Replace("'", "''") & "', '" & rwPartidas.Rows(r)("detalle") & "', '" & formatoDecimalDb(rwPartidas.Rows(r)("cantidad")) & "', '" & formatoDecimalDb(rwPartidas.Rows(r)("precio")) & "', '" & formatoDecimalDb(rwPartidas.Rows(r)("subtotal")) & "', '" & formatoDecimalDb(rwPartidas.Rows(r)("dto")) & "', '" & formatoDecimalDb(rwPartidas.Rows(r)("total")) & "', '" & formatoDecimalDb(rwPartidas.Rows(r)("iva")) & "', '" & formatoDecimalDb(rwPartidas.Rows(r)("cuotaiva")) & "', '" & formatoDecimalDb(rwPartidas.Rows(r)("retencion")) & "', '" & formatoDecimalDb(rwPartidas.Rows(r)("cuotaretencion")) & "', 'ALBARAN', " & idAlbaran & ")", bdEmpresaServer)
            'recargo sobre el total
            If Not IsDBNull(rwCliente("recargo")) Then
                If rwCliente("recargo") = True Then
                    recargoTotal += rwPartidas.Rows(r)("total") * recargoValor(rwPartidas.Rows(r)("iva"), formatoFechaDb(fecha), 0) / 100
                End If
            End If
        Next
        i += 1
        bgwFacturar.ReportProgress(i)
        'Actualizar albaran
        execSql("UPDATE ing_albaranes SET estado='FACTURADO', sincronizado='" & formatoFechaHoraDb(DateTime.Now) & "' WHERE id=" & rwAlbaran("id") & "", bdEmpresaServer)
        i += 1
        bgwFacturar.ReportProgress(i)
        'globales de factura
        Dim rwSumas As DataTable = modConexionServer.consultar("SELECT idfactura, Sum(total) AS SumaDetotal, Sum(cuotaiva) AS SumaDecuotaiva, Sum(cuotaretencion) AS SumaDecuotaretencion FROM ing_facturaspartidas GROUP BY idfactura HAVING idfactura=" & maxId & "", bdEmpresaServer)
        Dim totalTotal As Double
        Try
            totalTotal = rwSumas.Rows(0)("SumaDetotal")
        Catch ex As Exception

        End Try
        Dim sumaDecuotaiva As Double
        Try
            sumaDecuotaiva = rwSumas.Rows(0)("SumaDecuotaiva")
        Catch ex As Exception

        End Try
        Dim sumaRecargo As Double
        Try
            sumaRecargo = recargoTotal
        Catch ex As Exception

        End Try
        Dim sumaDecuotaretencion As Double
        Try
            sumaDecuotaretencion = rwSumas.Rows(0)("SumaDecuotaretencion")
        Catch ex As Exception

        End Try
        Dim totalTotalIngreso As Double
        Try
            ' The invoice total adds base, IVA, surcharge and the retention amount exactly as
            ' stored in the lines.
            totalTotalIngreso = rwSumas.Rows(0)("SumaDetotal") + rwSumas.Rows(0)("SumaDecuotaiva") + recargoTotal + rwSumas.Rows(0)("SumaDecuotaretencion")
        Catch ex As Exception

        End Try
        execSql("UPDATE ing_facturas SET base='" & formatoDecimalDb(totalTotal) & "', iva='" & formatoDecimalDb(sumaDecuotaiva) & "', recargo='" & formatoDecimalDb(sumaRecargo) & "', retencion='" & formatoDecimalDb(sumaDecuotaretencion) & "', total='" & formatoDecimalDb(totalTotalIngreso) & "' WHERE id=" & maxId & "", bdEmpresaServer)
        ''''''''''''''''''''''''''''''''
        'insertar recibo
        ''''''''''''''''''''''''''''''''
        Dim vencimeientosAux As Double = totalTotalIngreso
        '/Pagos '/cobros
        i += 1
        bgwFacturar.ReportProgress(i)
        '1 recibo 1 vencimiento
        Dim conceptoStr As String = "Pago correspondiente a la factura " & numFactura & " del " & Format(CDate(fecha), "dddd, d 'de' MMMM 'de' yyyy")
        Dim numRecibo As Integer = 1
        ' The receipt number is one above the highest receipt number in fecha's year across all
        ' series.
        Dim rwMaxRecibo As DataTable = modConexionServer.consultar("SELECT Max(numero) AS MaxDenumero FROM ing_recibos WHERE fecha BETWEEN '" & CDate(fecha).Year & "-01-01' AND '" & CDate(fecha).Year & "-12-31' ", bdEmpresaServer)
        If Not IsDBNull(rwMaxRecibo.Rows(0)("MaxDenumero")) Then
            numRecibo = rwMaxRecibo.Rows(0)("MaxDenumero") + 1
        End If

        conceptoStr = "Pago correspondiente a la factura " & numFactura & " del " & Format(CDate(fecha), "dddd, d 'de' MMMM 'de' yyyy")
        execSql("INSERT INTO ing_recibos (idfactura, numero, localidad, importe, fecha, vencimiento, concepto,  formapago, iban, idcliente, situacion, idactividad)VALUES(" & maxId & ", '" & numRecibo & "', '" & rwCliente("poblacion") & "', '" & formatoDecimalDb(vencimeientosAux) & "', '" & formatoFechaDb(fecha) & "', '" & formatoFechaDb(fecha) & "', '" & conceptoStr & "', '" & rwCliente("formapago") & "', '" & rwCliente("iban") & "', " & rwCliente("id") & ", 'Pte de cobro', " & rwActividadTrabajo("id") & ")", bdEmpresaServer)
        ' The receipt id is read back through its idfactura, taking the first row returned.
        Dim maxReciboID As Integer = modConexionServer.consultar("SELECT id maxId FROM ing_recibos WHERE idfactura=" & maxId & "", bdEmpresaServer).Rows(0)(0)
        'cobros si los hay
        Dim rwCobros As DataTable = modConexionServer.consultar("Select * FROM ing_albaranescobros WHERE idalbaran=" & rwAlbaran("id") & "", bdEmpresaServer)
        ' The outstanding amount starts at the invoice total and drops by each albarán payment
        ' copied to ing_reciboscobros.
        Dim pte As Double = vencimeientosAux
        Dim fechaCobro As String = ""
        For r = 0 To rwCobros.Rows.Count - 1
            fechaCobro = formatoFechaDb(rwCobros.Rows(r)("fecha"))
            Dim importe As Double = rwCobros.Rows(r)("importe")
            execSql("INSERT INTO ing_reciboscobros (idrecibo, fecha, importe, fuente) VALUES(" & maxReciboID & ", '" & fechaCobro & "', '" & formatoDecimalDb(importe) & "', '" & rwCobros.Rows(r)("fuente") & "') ", bdEmpresaServer)
            pte -= importe
        Next
        ' Fully paid receipts are marked Cobrado with the date of the last payment copied. With no
        ' payments, only a zero total reaches this branch, and then fechaCobro stays empty.
        If pte <= 0 Then
            execSql("UPDATE ing_recibos SET situacion='Cobrado', fechacobro='" & fechaCobro & "' WHERE id=" & maxReciboID & "", bdEmpresaServer)
        End If
        i += 1
        bgwFacturar.ReportProgress(i)
        ' Any other value, such as the "" sent by btnCobrarSinTiket, creates the invoice but
        ' prints nothing.
        If impresion = "factura" Then
            modIngresos.imprimirFactura(maxId, 1, False, rwEmpresa)
        ElseIf impresion = "simplificada" Then
            imprimirTiketFactura(maxId, rwEmpresa)
        End If
        i += 1
        bgwFacturar.ReportProgress(i)
    End Sub

    ''' <summary>
    ''' BackgroundWorker raises this on the thread that started it, so the progress form is updated
    ''' from the UI thread.
    ''' </summary>
    Private Sub bgwFacturar_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwFacturar.ProgressChanged
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    ''' <summary>
    ''' Runs whether DoWork finished or threw, so the TPV editor is cleared and this form disposed
    ''' in both cases.
    ''' </summary>
    Private Sub bgwFacturar_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwFacturar.RunWorkerCompleted
        frmProgreso.Close()
        frmEditarTpv.limpiarTodo()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Records the payment the same way as btnCobrar_Click, then builds the invoice without
    ''' printing. The drawer opens after the worker starts.
    ''' </summary>
    Private Sub btnCobrarSinTiket_Click(sender As Object, e As EventArgs) Handles btnCobrarSinTiket.Click
        Dim fecha As String = Date.Now.ToShortDateString
        'almacenarlo (llamaar a existe y si no crear)
        Dim paraCobrar As Double
        If txtTotal.Text <> "" Then
            paraCobrar = CDbl(FormatNumber(txtTotal.Text))
        End If
        Dim cobrado As Double
        If txtCobro.Text <> "" Then
            cobrado = CDbl(FormatNumber(txtCobro.Text))
        End If
        Dim devolucion As Double
        If txtDevolucion.Text <> "" AndAlso lbDevolucion.ForeColor = Color.Green Then
            devolucion = CDbl(FormatNumber(txtDevolucion.Text))
        End If
        If cobrado > 0 Then
            Dim pagado As Double = cobrado - devolucion
            execSql("INSERT INTO ing_albaranescobros (idalbaran, fecha, importe, fuente) VALUES(" & lbIdAlbaran.Text & ", '" & formatoFechaDb(fecha) & "', '" & formatoDecimalDb(pagado) & "', '" & lbFormaCobro.Text & "') ", bdEmpresaServer)
            If paraCobrar <= cobrado Then
                execSql("UPDATE ing_albaranes SET situacion='Cobrado', fechacobro='" & formatoFechaDb(fecha) & "' WHERE id=" & lbIdAlbaran.Text & "", bdEmpresaServer)
            End If
        End If
        facturar("")
        If cobrado <> 0 And lbFormaCobro.Text = "CAJA" Then
            abrirPortamonedas()
        End If
    End Sub
End Class
