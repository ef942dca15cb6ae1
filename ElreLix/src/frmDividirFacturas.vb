' Splits the lines of one stored invoice across new invoices so that each invoice's total with
' taxes stays within an entered amount, except when a single line already exceeds it.
' cargarFactura must run first: it fills rwFactura, tbPartidas and idActividad, which the
' background worker later reads. btnAceptar_Click hands the form's values to bgwGenerar, whose
' DoWork creates invoices through generarFactura, copies each line into the current one and writes
' the totals when an invoice is closed. Progress goes to frmProgreso, and the form disposes itself
' when the worker ends.
Imports System.ComponentModel
Imports MySql.Data.MySqlClient

Public Class frmDividirFacturas
    ''' <summary>
    ''' Source invoice row whose payment, account, site and exemption fields are copied into every
    ''' new invoice.
    ''' </summary>
    Dim rwFactura As DataRow
    ''' <summary>
    ''' Lines of the source invoice in random order. Their sequence decides which lines end up
    ''' sharing an invoice.
    ''' </summary>
    Dim tbPartidas As DataTable
    Dim idActividad As Integer

    ''' <summary>
    ''' Lists the distinct series of invoices not in the recycle bin, with underscores stripped, so
    ''' a stored series "A_" shows as "A".
    ''' </summary>
    Sub cargarSeries()
        Dim tbSeries As DataTable = consultar("Select serie FROM ing_facturas WHERE papelera=0 GROUP BY serie ORDER BY serie", bdEmpresaServer)
        txtSerie.Items.Clear()
        For x As Integer = 0 To tbSeries.Rows.Count - 1
            txtSerie.Items.Add(tbSeries.Rows(x).Item("serie").ToString.Replace("_", ""))
        Next
    End Sub

    Private Sub txtImporte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtImporte.KeyPress
        ' Enter moves to Aceptar instead of inserting a character.
        If e.KeyChar = Chr(13) Then
            btnAceptar.Focus()
            e.Handled = True
        End If
        ' A typed dot is swallowed and replaced by a comma, so the decimal separator always
        ' reaches the box as a comma.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' Anything other than digits, separators, minus or backspace is dropped.
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Friend Sub cargarFactura()
        ' lbid must hold the id of an existing invoice. With no match there is no row and Rows(0)
        ' throws.
        rwFactura = consultar("SELECT * FROM ing_facturas WHERE id=" & lbid.Text & "", bdEmpresaServer).Rows(0)
        lbidcliente.Text = rwFactura("idcliente")
        txtCif.Text = rwFactura("cif")
        txtNombreCliente.Text = rwFactura("cliente")
        idActividad = rwFactura("idactividad")

        ' RAND() shuffles the lines, so repeating the split can group them differently.
        tbPartidas = consultar("SELECT * FROM ing_facturaspartidas WHERE idfactura=" & lbid.Text & " ORDER BY RAND()", bdEmpresaServer)
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        frmProgreso.Show()
        ' ReportProgress sends the index x, so the bar's last value is count-1.
        Dim total As Integer = tbPartidas.Rows.Count
        frmProgreso.pbProceso.Maximum = total
        ' The worker gets the form's values here, on the form's thread.
        bgwGenerar.RunWorkerAsync(New Object() {txtImporte.Text, txtFecha.Text & lbejercicio.Text, txtSerie.Text, lbidcliente.Text, txtCif.Text, txtNombreCliente.Text})
    End Sub

    Private Sub bgwGenerar_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwGenerar.DoWork
        Dim argumentos As Object() = e.Argument
        Dim idFactura As Integer = generarFactura(argumentos)
        Dim totalBase As Double = 0, totalSubtotal As Double = 0, TotalCuotaIva As Double = 0, TotalCuotaRet As Double = 0
        ' The limit is converted from the entered text inside the worker.
        Dim importeLimite As Double = argumentos(0)

        For x As Integer = 0 To tbPartidas.Rows.Count - 1
            Dim referencia As String = tbPartidas.Rows(x)("referencia")
            Dim concepto As String = tbPartidas.Rows(x)("concepto")
            Dim detalle As String = ""
            If Not IsDBNull(tbPartidas.Rows(x)("detalle")) Then detalle = tbPartidas.Rows(x)("detalle")
            Dim cantidad As Double = tbPartidas.Rows(x)("cantidad")
            Dim precio As Double = tbPartidas.Rows(x)("precio")
            Dim subtotal As Double = tbPartidas.Rows(x)("subtotal")
            Dim dto As Double = tbPartidas.Rows(x)("dto")
            Dim total As Double = tbPartidas.Rows(x)("total")
            Dim iva As Double = tbPartidas.Rows(x)("iva")
            ' Example: total 100, iva 21, retencion 15 gives cuotaIva 21, cuotaRetencion -15 and a
            ' taxed line amount of 106.
            Dim cuotaIva As Double = total * iva / 100
            Dim retencion As Double = tbPartidas.Rows(x)("retencion")
            Dim cuotaRetencion As Double = -(total * retencion) / 100

            Dim totalCuotaConImpuestos As Double = total + cuotaIva + cuotaRetencion
            ' An invoice is closed only when it already holds a line and the next one would push
            ' it past the limit. With a limit of 200, a first line of 106 stays open, and a second
            ' 106 (212) closes it and starts a new invoice. A lone line over the limit still gets
            ' its own invoice. totalBase holds the taxed sum written to total, and totalSubtotal
            ' holds the untaxed sum written to base.
            If totalBase > 0 And totalBase + totalCuotaConImpuestos > importeLimite Then
                'Añadimos a la que había
                execSql("UPDATE ing_facturas SET " &
                        "base='" & formatoDecimalDb(totalSubtotal) & "', " &
                        "iva ='" & formatoDecimalDb(TotalCuotaIva) & "', " &
                        "retencion ='" & formatoDecimalDb(TotalCuotaRet) & "', " &
                        "total ='" & formatoDecimalDb(totalBase) & "', " &
                        " sincronizado='" & formatoFechaHoraDb(Date.Now) & "' " &
                        "WHERE id=" & idFactura & "", bdEmpresaServer)
                'Nueva factura y añadimos aquí la partida
                idFactura = generarFactura(argumentos)
                ' The running sums restart because they must cover only the new invoice.
                totalBase = 0
                totalSubtotal = 0
                TotalCuotaIva = 0
                TotalCuotaRet = 0
            End If

            ' orden takes the shuffled index over all lines, so it does not restart at zero in
            ' each new invoice.
            execSql("INSERT INTO ing_facturaspartidas (orden, idfactura, referencia, " &
                    "concepto, detalle, cantidad, precio, " &
                    "subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion) " &
                    "VALUES (" & x & ", " & idFactura & ", '" & textoSql(referencia) & "', " &
                    "'" & textoSql(concepto) & "', '" & textoSql(detalle) & "', '" & formatoDecimalDb(cantidad) & "', '" & formatoDecimalDb(precio) & "', " &
                    "'" & formatoDecimalDb(subtotal) & "', '" & formatoDecimalDb(dto) & "', '" & formatoDecimalDb(total) & "', '" & formatoDecimalDb(iva) & "', '" & formatoDecimalDb(cuotaIva) & "', '" & formatoDecimalDb(retencion) & "', '" & formatoDecimalDb(cuotaRetencion) & "')", bdEmpresaServer)

            ' The sums are added after the insert, so the check for the next line already includes
            ' this one.
            totalSubtotal += total
            TotalCuotaIva += cuotaIva
            TotalCuotaRet += cuotaRetencion
            totalBase += totalCuotaConImpuestos

            ' The last line closes whichever invoice is open. With no lines the loop never runs,
            ' and the invoice created first keeps no lines and no totals.
            If x = (tbPartidas.Rows.Count - 1) Then 'Última partida
                execSql("UPDATE ing_facturas SET " &
                        "base='" & formatoDecimalDb(totalSubtotal) & "', " &
                        "iva ='" & formatoDecimalDb(TotalCuotaIva) & "', " &
                        "retencion ='" & formatoDecimalDb(TotalCuotaRet) & "', " &
                        "total ='" & formatoDecimalDb(totalBase) & "', " &
                        " sincronizado='" & formatoFechaHoraDb(Date.Now) & "' " &
                        "WHERE id=" & idFactura & "", bdEmpresaServer)
            End If

            bgwGenerar.ReportProgress(x)
        Next
    End Sub

    ''' <summary>
    ''' Inserts one invoice header and returns its new id. The number is the year's highest number
    ''' for the same activity and series among non-deleted invoices plus one (max 41 gives 42), or 1
    ''' when none exist. Client data comes from the form arguments, and the remaining header fields
    ''' come from rwFactura.
    ''' </summary>
    Private Function generarFactura(argumentos As Object()) As Integer
        ' txtFecha (day and month) plus lbejercicio (the year part), as taken on the form's thread.
        Dim fecha As String = argumentos(1)
        Dim numero As Integer = 1
        Dim serie As String = argumentos(2)

        Dim rwMaxSerie As DataRow = consultar("SELECT Max(numero) AS MaxDenumero FROM ing_facturas  WHERE fecha Between '" & Format(CDate(fecha), "yyyy") & "-01-1' AND '" & Format(CDate(fecha), "yyyy") & "-12-31' And idactividad=" & idActividad & " And serie='" & textoSql(serie) & "' AND papelera=0", bdEmpresaServer).Rows(0)
        If Not IsDBNull(rwMaxSerie("MaxDenumero")) Then
            numero = CInt(Val(rwMaxSerie("MaxDenumero")) + 1)
        End If

        Dim idCliente As Integer = argumentos(3)
        Dim cif As String = argumentos(4)
        Dim nombreCliente As String = argumentos(5)

        Dim formaPago As String = rwFactura("formapago")
        Dim numPagos As Integer = rwFactura("numpagos")
        Dim pago1 As String = rwFactura("pago1")
        Dim pago2 As String = rwFactura("pago2")
        Dim pago3 As String = rwFactura("pago3")
        Dim pago4 As String = rwFactura("pago4")
        Dim iban As String = rwFactura("iban")
        Dim imprimirCuentaEmpresa As Boolean = rwFactura("imprimircuentaempresa")
        Dim obra As String = ""
        If Not IsDBNull(rwFactura("obra")) Then obra = rwFactura("obra")
        Dim idExencionIva As Integer = rwFactura("idExencionIva")
        Dim idUsu As Integer = RWUSUARIOACTIVO("id")
        ' The new id is read back on the same connection as the insert.
        Return CInt(consultar("INSERT INTO ing_facturas(fecha, numero, serie, " &
                "idcliente, cif, cliente,  " &
                "obra, formapago, numpagos, " &
                "pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, " &
                " idactividad, idusuario, sincronizado)" &
                "VALUES ('" & formatoFechaDb(CDate(fecha)) & "', '" & numero & "', '" & textoSql(serie) & "', " &
                "'" & idCliente & "', '" & textoSql(cif) & "', '" & textoSql(nombreCliente) & "', '" & textoSql(obra) & "', '" & textoSql(formaPago) & "', " & numPagos & ", " &
                "'" & textoSql(pago1) & "', '" & textoSql(pago2) & "', '" & textoSql(pago3) & "', '" & textoSql(pago4) & "', '" & textoSql(iban) & "', " & imprimirCuentaEmpresa & ", " &
                " " & idActividad & ", " &
                " " & idUsu & ", '" & formatoFechaHoraDb(Date.Now) & "'); SELECT LAST_INSERT_ID() AS Maxid", bdEmpresaServer).Rows(0)("Maxid"))
    End Function

    ''' <summary>
    ''' Nothing becomes an empty string. Other values are escaped by MySqlHelper.EscapeString so
    ''' they can sit inside quoted SQL literals.
    ''' </summary>
    Private Function textoSql(valor As String) As String
        If valor Is Nothing Then Return ""
        Return MySqlHelper.EscapeString(valor)
    End Function

    Private Sub bgwGenerar_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgwGenerar.ProgressChanged
        ' ProgressPercentage here carries the line index passed to ReportProgress, not a
        ' percentage.
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    Private Sub bgwGenerar_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwGenerar.RunWorkerCompleted
        ' Runs once the worker ends, whether or not DoWork threw, closing the progress window and
        ' releasing this form.
        frmProgreso.Close()
        Me.Dispose()
    End Sub

    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        ' The date box is rewritten through formatoDDMM with the current year as soon as it loses
        ' focus.
        txtFecha.Text = formatoDDMM(txtFecha.Text, Date.Now.Year)
    End Sub
End Class
