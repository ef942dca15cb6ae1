''' <summary>
''' A purchase-receipt form that shows one receipt from gast_recibos with its supplier, due date,
''' amount and payment method, the company's header data, and the payments made against it, and lets
''' the user add, change or delete those payments. Every query reads the receipt id from lbidRecibo,
''' so it must be set before cargarRecibo runs. cargarRecibo fills the labels and then calls
''' cargarEmpresa and cargarPagos. cargarPagos totals the payments and writes the receipt's status
''' back. lbidPago holds the selected payment: empty means the next save inserts, otherwise it
''' updates. Each save then starts pagoFacturaGastos on a separate thread.
''' </summary>
Public Class frmEditarReciboCompra
    Private Sub frmEditarReciboCompra_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Disposing on close releases the form's controls, so a closed instance cannot be shown
        ' again.
        Call Me.Dispose()
    End Sub
#Region "Pagos"
    ''' <summary>
    ''' Payments are loaded last because cargarPagos subtracts them from lbTotalRecibo, which this
    ''' method fills first. Rows(0) throws when no receipt matches lbidRecibo.
    ''' </summary>
    Public Sub cargarRecibo()
        Dim rwRecibo As DataRow
        Dim strSql As String

        strSql = "SELECT gast_recibos.Id, CONCAT(gast_proveedores.cif, ' ', gast_proveedores.nombre, '  ', gast_proveedores.apellido1, ' ', gast_proveedores.apellido2) proveedor, gast_recibos.vencimiento, gast_recibos.importe, gast_recibos.concepto, gast_gastos.formapago FROM (gast_proveedores INNER JOIN gast_gastos ON gast_proveedores.id = gast_gastos.idproveedor) INNER JOIN gast_recibos ON gast_gastos.Id = gast_recibos.idgasto WHERE gast_recibos.Id=" & Me.lbidRecibo.Text & ""
        rwRecibo = consultar(strSql, bdEmpresaServer).Rows(0)

        Me.lbProveedor.Text = rwRecibo("proveedor")
        ' The weekday and month names come from the current culture's long date names.
        Me.lbVencimiento.Text = Format(rwRecibo("vencimiento"), "dddd, d 'de' MMMM 'de' yyyy")
        ' FormatNumber gives two decimals with grouping. cargarPagos later converts this text back
        ' to a number.
        Me.lbTotalRecibo.Text = FormatNumber(rwRecibo("importe"))
        Me.lbConcepto.Text = rwRecibo("concepto")
        Me.lbFormaPago.Text = rwRecibo("formapago")
        Call cargarEmpresa()
        Call cargarPagos()
    End Sub
    Public Sub cargarEmpresa()
        Dim rwEmpresa As DataRow

        ' Rows(0) is read outside the Try, so a company id with no row raises an error to the
        ' caller.
        rwEmpresa = consultar("SELECT * FROM empresas WHERE id=" & frmPrincipal.lbId.Text & "", bdComunServer).Rows(0)

        ' Any error while filling the labels, such as a missing column, is swallowed. Labels not
        ' yet reached keep their previous text.
        Try
            Me.lbCif.Text = rwEmpresa("cif")
            Me.lbempresa.Text = rwEmpresa("nombre") & " " & rwEmpresa("apellido1") & " " & rwEmpresa("apellido2")
            ' Appending "" turns DBNull into an empty string, so null and blank fields are both
            ' skipped. If via is blank, the label keeps its current text and the later parts are
            ' appended to it.
            If rwEmpresa!via & "" <> "" Then Me.lbdireccion.Text = rwEmpresa!via
            'dir. completa
            If rwEmpresa("direccion") & "" <> "" Then Me.lbdireccion.Text = Me.lbdireccion.Text & " " & rwEmpresa("direccion")
            ' Example: via "C/", direccion "Mayor", numero "5", escalera "A", piso "2", puerta "B"
            ' gives "C/ Mayor, 5 Esc:A - 2B".
            If rwEmpresa("numero") & "" <> "" Then Me.lbdireccion.Text = Me.lbdireccion.Text & ", " & rwEmpresa("numero")
            If rwEmpresa("escalera") & "" <> "" Then Me.lbdireccion.Text = Me.lbdireccion.Text & " Esc:" & rwEmpresa("escalera")
            If rwEmpresa("piso") & "" <> "" Then Me.lbdireccion.Text = Me.lbdireccion.Text & " - " & rwEmpresa("piso")
            If rwEmpresa("puerta") & "" <> "" Then Me.lbdireccion.Text = Me.lbdireccion.Text & rwEmpresa("puerta")

            'poblacion
            If rwEmpresa("codigopostal") & "" <> "" Then Me.lbPoblacion.Text = rwEmpresa("codigopostal")
            If rwEmpresa("poblacion") & "" <> "" Then Me.lbPoblacion.Text = Me.lbPoblacion.Text & " " & rwEmpresa("poblacion")
            ' Example: "46001 Valencia (Valencia)". The country is added only when it is present
            ' and differs from "ESPAÑA".
            If rwEmpresa("provincia") & "" <> "" Then Me.lbPoblacion.Text = Me.lbPoblacion.Text & " (" & rwEmpresa("provincia") & ")"
            If rwEmpresa("pais") & "" <> "" And rwEmpresa("pais") & "" <> "ESPAÑA" Then Me.lbPoblacion.Text = Me.lbPoblacion.Text & " " & rwEmpresa("pais")
        Catch ex As Exception
        End Try
    End Sub
    Public Sub cargarPagos()
        Dim importeCobrado As Double = 0
        Dim importePendiente As Double = 0
        Dim strSql As String
        Dim regCobros As DataTable
        Dim maxFechaPago As String

        ' The list must be emptied first because rows are filled through Items.Item(i), which
        ' assumes item i is the one just added.
        Me.lvPagos.Items.Clear()

        ' Ordering by fecha and then id keeps payments in date order, with same-day payments in
        ' insertion order.
        strSql = "SELECT * FROM gast_pagos WHERE idrecibo=" & lbidRecibo.Text & " ORDER BY fecha, id"
        regCobros = consultar(strSql, bdEmpresaServer)
        For i = 0 To regCobros.Rows.Count - 1
            Me.lvPagos.Items.Add(regCobros.Rows(i)!id)
            Me.lvPagos.Items.Item(i).SubItems.Add(regCobros.Rows(i)!fuente)
            Me.lvPagos.Items.Item(i).SubItems.Add(regCobros.Rows(i)!fecha)
            Me.lvPagos.Items.Item(i).SubItems.Add(FormatNumber(regCobros.Rows(i)("importe")))
            ' Each partial sum is passed through FormatNumber and converted back to Double, so it
            ' is rounded to two decimals at every step.
            importeCobrado = FormatNumber(importeCobrado + CDbl(regCobros.Rows(i)("importe")))
        Next i


        ' The label text is converted implicitly. Example: a total of 1.210,00 with payments of
        ' 1.000,00 and 210,00 gives 0, which counts as paid. With only the 1.000,00 payment it
        ' gives 210,00, so the label turns red and the status is 'Pte de pago'.
        importePendiente = FormatNumber(Me.lbTotalRecibo.Text - importeCobrado)


        Me.txtTotalPagado.Text = FormatNumber(importeCobrado)
        Me.txtImportePendiente.Text = FormatNumber(importePendiente)

        ' A pending amount of zero or below, including an overpayment, takes the paid branch.
        If importePendiente > 0 Then
            Me.lbpte.BackColor = Color.Red
            execSql("UPDATE gast_recibos SET situacion='Pte de pago', fechapago=null WHERE id=" & lbidRecibo.Text & "", bdEmpresaServer)
        Else
            Me.lbpte.BackColor = Color.Green
            Try
                ' The latest payment date becomes the receipt's fechapago. The query returns no
                ' rows when the receipt has no payments, for example when a zero-amount receipt is
                ' opened.
                Dim tbFechaPago As DataTable = consultar("SELECT idrecibo, Max(fecha) AS MaxDefecha FROM gast_pagos GROUP BY idrecibo HAVING gast_pagos.idrecibo=" & lbidRecibo.Text & "", bdEmpresaServer)
                If tbFechaPago.Rows.Count = 0 Then
                    execSql("UPDATE gast_recibos SET situacion='Pagado', fechapago=null WHERE id=" & Me.lbidRecibo.Text & "", bdEmpresaServer)
                Else
                    maxFechaPago = tbFechaPago.Rows(0)("MaxDefecha")
                    execSql("UPDATE gast_recibos SET situacion='Pagado', fechapago='" & formatoFechaDb(maxFechaPago) & "' WHERE id=" & Me.lbidRecibo.Text & "", bdEmpresaServer)
                End If
            Catch ex As Exception
                ' By this point the list, totals and colour are already updated; only the status
                ' write is reported as failed.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Aviso")
            End Try

        End If
    End Sub
    Private Sub btnModificarCobro_Click(sender As Object, e As EventArgs) Handles btnModificarPago.Click
        Call modificarPago()
    End Sub
    ''' <summary>
    ''' Needs lbidPago set by a list click. The edit panel opens at the top and the list moves down
    ''' to 56 and shrinks to 239, the same layout btnAñadirPago_Click uses.
    ''' </summary>
    Public Sub modificarPago()
        Dim regPago As DataRow

        If Me.lbidPago.Text <> "" Then
            Me.btnAñadirPago.Visible = False
            Me.btnModificarPago.Visible = False
            Me.btnEliminarPago.Visible = False
            Me.pnEditarPago.Visible = True
            Me.pnEditarPago.Top = 0
            Me.lvPagos.Top = 41 + 15
            Me.lvPagos.Height = 239

            ' Rows(0) throws if the payment no longer exists.
            regPago = consultar("SELECT * FROM gast_pagos WHERE id=" & Me.lbidPago.Text & "", bdEmpresaServer).Rows(0)
            Me.txtFechaPago.Text = regPago("fecha")
            Me.txtImportePago.Text = FormatNumber(regPago("importe"))
            Me.txtFuentePago.Text = regPago("fuente")
            Me.txtImportePago.Focus()
        Else
            MsgBox("Seleccione un pago para modificar", MsgBoxStyle.Information, "Aviso")
        End If
    End Sub
    Private Sub btnAceptarCobro_Click(sender As Object, e As EventArgs) Handles btnAceptarPago.Click
        Call gravarPago()
    End Sub
    ''' <summary>
    ''' Both the date and the amount must be non-empty before anything is written. An empty lbidPago
    ''' selects an insert, otherwise the existing payment is updated.
    ''' </summary>
    Public Sub gravarPago()
        If Me.txtFechaPago.Text = "" Then
            MsgBox("Debe poner la fecha de pago", MsgBoxStyle.Information, "Aviso")
            Me.txtFechaPago.Focus()
            Exit Sub
        End If

        If Me.txtImportePago.Text = "" Then
            MsgBox("Debe poner el importe pagado", MsgBoxStyle.Information, "Aviso")
            Me.txtImportePago.Focus()
            Exit Sub
        End If

        Me.btnAñadirPago.Visible = True
        Me.btnModificarPago.Visible = True
        Me.btnEliminarPago.Visible = True
        Me.pnEditarPago.Visible = False
        Me.lvPagos.Top = 39
        Me.lvPagos.Height = 256

        If Me.lbidPago.Text = "" Then
            ' The date and the amount are converted to database format by formatoFechaDb and
            ' formatoDecimalDb, then quoted through textoSql. The receipt id goes in unquoted.
            execSql("INSERT INTO gast_pagos (idrecibo, fecha, importe, fuente) VALUES(" & Me.lbidRecibo.Text & ", '" & textoSql(formatoFechaDb(Me.txtFechaPago.Text)) & "', '" & textoSql(formatoDecimalDb(Me.txtImportePago.Text)) & "', '" & textoSql(Me.txtFuentePago.Text) & "') ", bdEmpresaServer)
            ' The new id is read as the highest id in gast_pagos and kept in lbidPago, so the
            ' accounting thread and later edits use it.
            Me.lbidPago.Text = consultar("SELECT Max(gast_pagos.id) AS MaxDeid FROM gast_pagos", bdEmpresaServer).Rows(0)("MaxDeid")
        Else
            execSql("UPDATE gast_pagos SET fecha='" & textoSql(formatoFechaDb(Me.txtFechaPago.Text)) & "', importe='" & textoSql(formatoDecimalDb(Me.txtImportePago.Text)) & "', fuente='" & textoSql(Me.txtFuentePago.Text) & "' WHERE id=" & Me.lbidPago.Text & "", bdEmpresaServer)
        End If


        ' The list and the receipt status are refreshed before the accounting work starts. That
        ' work runs on its own thread, which receives the payment id as its argument, so the form
        ' does not wait for it.
        Me.cargarPagos()
        Dim thrContabilidad As New Threading.Thread(AddressOf pagoFacturaGastos)
        thrContabilidad.Start(Me.lbidPago.Text)
    End Sub
    ''' <summary>
    ''' Backslashes are doubled and single quotes are doubled; Nothing becomes "". Example:
    ''' l'Hospitalet becomes l''Hospitalet.
    ''' </summary>
    Private Function textoSql(ByVal valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function
    ''' <summary>
    ''' Restores the list layout without clearing the fields or lbidPago.
    ''' </summary>
    Private Sub btnCancelarPago_Click(sender As Object, e As EventArgs) Handles btnCancelarPago.Click
        Me.btnAñadirPago.Visible = True
        Me.btnModificarPago.Visible = True
        Me.btnEliminarPago.Visible = True
        Me.pnEditarPago.Visible = False
        Me.lvPagos.Top = 39
        Me.lvPagos.Height = 256
    End Sub
    Private Sub lvPagos_Click(sender As Object, e As EventArgs) Handles lvPagos.Click
        Try
            ' SelectedItems(0) throws when the click selects nothing, and the Try ignores that
            ' case.
            Me.lbidPago.Text = Me.lvPagos.SelectedItems(0).Text
            Me.btnAñadirPago.Visible = True
            Me.btnModificarPago.Visible = True
            Me.btnEliminarPago.Visible = True
            Me.pnEditarPago.Visible = False
            Me.lvPagos.Top = 39
            Me.lvPagos.Height = 256
        Catch ex As Exception
        End Try
    End Sub
    Private Sub btnEliminarPago_Click(sender As Object, e As EventArgs) Handles btnEliminarPago.Click
        If Me.lbidPago.Text <> "" Then
            If MsgBox("¿Seguro que desea eliminar el pago seleccionado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                ' The payment's accounting entries, those with origen 'Pago recibo' and the same
                ' idorigen, are deleted with it.
                execSql("DELETE FROM gast_pagos WHERE id=" & Me.lbidPago.Text & "", bdEmpresaServer)
                'contabilidad
                execSql("DELETE FROM cont_asientos WHERE idorigen=" & Me.lbidPago.Text & " And origen='Pago recibo'", bdEmpresaServer)

                Call Me.limpiarPago()
                ' Reloading also recalculates and stores the receipt's status.
                Call Me.cargarPagos()
            End If
        Else
            MsgBox("Seleccione el pago que desea eliminar", MsgBoxStyle.Information, "Aviso")
        End If
    End Sub
    Public Sub limpiarPago()
        ' Emptying lbidPago makes the next save an insert. The payment source is left as it was.
        Me.lbidPago.Text = ""
        Me.txtFechaPago.Text = ""
        Me.txtImportePago.Text = ""
    End Sub
    Private Sub txtImportePago_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtImportePago.KeyPress
        ' Enter saves the payment.
        If e.KeyChar = ChrW(13) Then
            Call Me.gravarPago()
            e.Handled = True
        End If
        ' A typed '.' is cancelled and a ',' is sent instead, which re-enters this handler as an
        ' allowed key.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' Any other character, Enter included, is replaced by Chr(0). Allowed characters are
        ' digits, '.', ',', '-' and backspace.
        If InStr(1, "0123456789.,-" & vbBack, e.KeyChar, 0) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub txtFechaPago_LostFocus(sender As Object, e As EventArgs) Handles txtFechaPago.LostFocus
        ' The typed text is rewritten by formatoCortoFecha, with the current year passed in.
        Me.txtFechaPago.Text = formatoCortoFecha(Me.txtFechaPago.Text, Date.Now.Year)
    End Sub
    Private Sub lvPagos_DoubleClick(sender As Object, e As EventArgs) Handles lvPagos.DoubleClick
        Call Me.modificarPago()
    End Sub
    ''' <summary>
    ''' Same key filter as txtImportePago_KeyPress, but without the Enter-to-save handling.
    ''' </summary>
    Private Sub txtImporte_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & vbBack, e.KeyChar, 0) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub btnAñadirPago_Click(sender As Object, e As EventArgs) Handles btnAñadirPago.Click
        Call Me.limpiarPago()
        Me.btnAñadirPago.Visible = False
        Me.btnModificarPago.Visible = False
        Me.btnEliminarPago.Visible = False
        Me.pnEditarPago.Visible = True
        Me.pnEditarPago.Top = 0
        Me.lvPagos.Top = 56
        Me.lvPagos.Height = 239

        ' A new payment defaults to today's date.
        Me.txtFechaPago.Text = Format(Date.Now, "dd/MM/yyyy")

        'Si la forma de pago no es efectivo buscamos la cuenta bancaria por defecto de la empresa
        If Me.txtImportePendiente.Text <> 0 Then
            Me.txtImportePago.Text = FormatNumber(Me.txtImportePendiente.Text)
            If Me.lbFormaPago.Text <> "EFECTIVO" Then
                Try
                    Dim regCC As DataRow
                    Dim cuentaBanco As String
                    regCC = consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & frmPrincipal.lbId.Text & " AND pordefecto=true", bdComunServer).Rows(0)
                    ' Characters 5 to 8 of the account are used as the codigo looked up in bancos.
                    ' The source shows the bank name and the account's last 10 characters. If no
                    ' default account or bank is found, the Try leaves the source as it was.
                    cuentaBanco = Mid(regCC!cuentabanco, 5, 4)
                    Me.txtFuentePago.Text = consultar("SELECT * FROM bancos WHERE codigo='" & cuentaBanco & "'", bdComunServer).Rows(0)("banco") & " - " & Strings.Right(regCC!cuentabanco, 10)
                Catch ex As Exception
                End Try
            End If
        Else
            ' With nothing pending, the proposal is the negated total paid. Example: 100,00
            ' becomes -100,00, and -50,00 becomes 50,00.
            If Me.txtTotalPagado.Text >= 0 Then
                Me.txtImportePago.Text = FormatNumber("-" & Me.txtTotalPagado.Text)
            Else
                Me.txtImportePago.Text = FormatNumber(Me.txtTotalPagado.Text.Replace("-", ""))
            End If

        End If
        Me.txtImportePago.Focus()
    End Sub
    Private Sub frmEditarReciboCompra_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The payment-source list is filled once, when the form loads.
        Call Me.cargarFuentesPago()
    End Sub
    ''' <summary>
    ''' CAJA is listed first, then one entry per company account: the bank name found from
    ''' characters 5 to 8, plus characters 15 to 24 of the account. Each account runs its own bancos
    ''' query. An unknown code makes Rows(0) throw here, since this method has no Try.
    ''' </summary>
    Public Sub cargarFuentesPago()
        Dim regCCB As DataTable

        Me.txtFuentePago.Items.Clear()
        regCCB = consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & frmPrincipal.lbId.Text & "", bdComunServer)
        Me.txtFuentePago.Items.Add("CAJA")
        For i = 0 To regCCB.Rows.Count - 1
            Me.txtFuentePago.Items.Add(consultar("SELECT * FROM bancos WHERE codigo='" & Mid(regCCB.Rows(i)("cuentabanco"), 5, 4) & "'", bdComunServer).Rows(0)("banco") & " - " & Mid(regCCB.Rows(i)("cuentabanco"), 15, 10))
        Next
    End Sub
#End Region

    Private Sub txtFechaPago_TextChanged(sender As Object, e As EventArgs) Handles txtFechaPago.TextChanged

    End Sub
End Class
