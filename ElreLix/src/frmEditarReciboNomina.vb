''' <summary>
''' Edits one payroll receipt and the payments made against it. Loading fetches the receipt joined
''' to its payroll record and worker, fills the company header, and lists the payments. Adding,
''' editing or deleting a payment reloads that list, which recomputes the paid and pending totals
''' and writes the receipt's status and payment date back. lbidRecibo must hold the receipt id
''' before cargarRecibo runs, and lbidPago holds the selected payment, with empty meaning a new one.
''' Changes to the payment method or account are only flagged in actualizarRecibo and are written
''' when the form closes.
''' </summary>
Public Class frmEditarReciboNomina
    ''' <summary>
    ''' Set when the user changes the payment method or unlocks the account boxes; only then does
    ''' closing write formapago and iban back.
    ''' </summary>
    Private actualizarRecibo As Boolean = False
    ''' <summary>
    ''' Doubles backslashes and single quotes so the text can sit inside a quoted SQL literal, e.g.
    ''' O'Neil becomes O''Neil.
    ''' </summary>
    Private Function escaparSql(ByVal texto As String) As String
        Return texto.Replace("\", "\\").Replace("'", "''")
    End Function
    Private Sub frmEditarReciboCompra_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If actualizarRecibo Then
            Dim ccc As String
            ' Joining the six boxes in order rebuilds the 24-character account string that
            ' cargarRecibo split into 4-character pieces.
            ccc = txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text
            execSql("UPDATE rrhh_recibos SET formapago='" & escaparSql(txtFormaPago.Text) & "', iban='" & escaparSql(ccc) & "' WHERE id=" & lbidRecibo.Text & "", bdEmpresaServer)
        End If
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Rows(0) throws unless the receipt id matches a row that also joins to a payroll record and a
    ''' worker. cargarPagos must run after lbTotalRecibo is filled, because it reads the total from
    ''' that label.
    ''' </summary>
    Public Sub cargarRecibo()
        Dim dtRecibo As DataRow
        dtRecibo = consultar("SELECT rrhh_recibos.id, rrhh_obreros.id idObrero, CONCAT(rrhh_obreros.cif, ' ', rrhh_obreros.nombre, ' ', rrhh_obreros.apellido1, ' ', rrhh_obreros.apellido2) obrero, rrhh_recibos.vencimiento, rrhh_recibos.importe, rrhh_recibos.concepto, rrhh_recibos.formapago, rrhh_recibos.iban FROM rrhh_recibos JOIN rrhh_nominas ON rrhh_recibos.idnomina=rrhh_nominas.id JOIN rrhh_obreros ON rrhh_nominas.idobrero=rrhh_obreros.id WHERE rrhh_recibos.id=" & lbidRecibo.Text & "", bdEmpresaServer).Rows(0)
        lbIdObrero.Text = dtRecibo("idObrero")
        lbObrero.Text = dtRecibo("obrero")
        ' Long date with the literal word "de" between day, month and year, using the current
        ' culture's day and month names.
        lbVencimiento.Text = Format(dtRecibo("vencimiento"), "dddd, d 'de' MMMM 'de' yyyy")
        lbTotalRecibo.Text = FormatNumber(dtRecibo("importe"))
        lbConcepto.Text = dtRecibo("concepto")
        txtFormaPago.Text = dtRecibo("formapago")

        ' The account boxes are filled only for TRANSFERENCIA; otherwise pnCuenta keeps its
        ' designer visibility and the boxes stay empty.
        If dtRecibo("formapago") = "TRANSFERENCIA" Then
            pnCuenta.Visible = True
            ' Mid is 1-based, so starts 1, 5, 9, 13, 17 and 21 cover 24 characters; a shorter iban
            ' leaves the trailing boxes short or empty, since Mid returns "" past the end.
            txtCcc1.Text = Mid(dtRecibo("iban"), 1, 4)
            txtCcc2.Text = Mid(dtRecibo("iban"), 5, 4)
            txtCcc3.Text = Mid(dtRecibo("iban"), 9, 4)
            txtCcc4.Text = Mid(dtRecibo("iban"), 13, 4)
            txtCcc5.Text = Mid(dtRecibo("iban"), 17, 4)
            txtCcc6.Text = Mid(dtRecibo("iban"), 21, 4)
        End If

        cargarEmpresa()
        cargarPagos()
    End Sub
    ''' <summary>
    ''' Builds two address lines for the company whose id is in frmPrincipal.lbId, skipping empty
    ''' parts. For example, via "C/", direccion "Mayor", numero "3", piso "2" and puerta "A" give
    ''' "C/ Mayor, 3 - 2A". Any error is swallowed, which can leave the labels partly filled.
    ''' </summary>
    Public Sub cargarEmpresa()
        Dim DtCentro As DataRow
        DtCentro = consultar("SELECT * FROM empresas WHERE id=" & frmPrincipal.lbId.Text & "", bdComunServer).Rows(0)
        Try
            lbCif.Text = DtCentro("cif")
            lbempresa.Text = DtCentro("nombre")
            ' If via is empty, lbdireccion keeps its previous text and later parts are appended to
            ' that.
            If DtCentro("via") <> "" Then
                lbdireccion.Text = DtCentro("via")
            End If
            If DtCentro("direccion") <> "" Then
                lbdireccion.Text = lbdireccion.Text & " " & DtCentro("direccion")
            End If
            If DtCentro("numero") <> "" Then
                lbdireccion.Text = lbdireccion.Text & ", " & DtCentro("numero")
            End If
            If DtCentro("escalera") <> "" Then
                lbdireccion.Text = lbdireccion.Text & " Esc:" & DtCentro("escalera")
            End If
            If DtCentro("piso") <> "" Then
                lbdireccion.Text = lbdireccion.Text & " - " & DtCentro("piso")
            End If
            If DtCentro("puerta") <> "" Then
                lbdireccion.Text = lbdireccion.Text & DtCentro("puerta")
            End If

            If DtCentro("codigopostal") <> "" Then
                lbPoblacion.Text = DtCentro("codigopostal")
            End If
            If DtCentro("poblacion") <> "" Then
                lbPoblacion.Text = lbPoblacion.Text & " " & DtCentro("poblacion")
            End If
            If DtCentro("provincia") <> "" Then
                lbPoblacion.Text = lbPoblacion.Text & " (" & DtCentro("provincia") & ")"
            End If

            ' The country is appended only when it is set and differs from ESPAÑA.
            If DtCentro("pais") <> "" And DtCentro("pais") <> "ESPAÑA" Then
                lbPoblacion.Text = lbPoblacion.Text & " " & DtCentro("pais")
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Called after every add, edit and delete, so the receipt's situacion and fechapago always
    ''' follow the current payments. The rows are ordered by date and then id.
    ''' </summary>
    Public Sub cargarPagos()
        Dim DtPagos As DataTable
        Dim importePagado As Double = 0
        Dim importePendiente As Double = 0
        lvPagos.Items.Clear()
        DtPagos = consultar("SELECT * FROM rrhh_pagos WHERE idrecibo=" & lbidRecibo.Text & " ORDER BY fecha, id", bdEmpresaServer)
        For i As Integer = 0 To DtPagos.Rows.Count - 1
            ' Item index i matches row i only because the list was cleared first.
            lvPagos.Items.Add(DtPagos.Rows(i).Item("id"))
            lvPagos.Items(i).SubItems.Add(DtPagos.Rows(i).Item("fuente"))
            lvPagos.Items(i).SubItems.Add(DtPagos.Rows(i).Item("fecha"))
            lvPagos.Items(i).SubItems.Add(FormatNumber(DtPagos.Rows(i).Item("importe")))
            ' Each running sum goes through FormatNumber, a two-decimal string, and back to
            ' Double, so the total is rounded at every step; the conversion back depends on the
            ' current culture's separators.
            importePagado = FormatNumber(importePagado + CDbl(DtPagos.Rows(i).Item("importe")))
        Next
        'Calcular importe pendiente
        importePendiente = FormatNumber(CDbl(lbTotalRecibo.Text) - importePagado)

        txtTotalPagado.Text = FormatNumber(importePagado)
        txtImportePendiente.Text = FormatNumber(importePendiente)
        ' For example, a total of 1000 with payments of 400 and 599.99 leaves 0.01, which marks
        ' the receipt red as 'Pte de pago' with no date. A pending amount of zero or less,
        ' including an overpayment, marks it green and 'Pagado'.
        If importePendiente > 0 Then
            lbpte.BackColor = Color.Red
            execSql("UPDATE rrhh_recibos SET situacion='Pte de pago', fechapago=null WHERE id=" & lbidRecibo.Text & "", bdEmpresaServer)
        Else
            lbpte.BackColor = Color.Green
            ' Reaching here with no payments means the receipt total itself is zero or negative,
            ' so it is marked paid without a date.
            If DtPagos.Rows.Count = 0 Then
                execSql("UPDATE rrhh_recibos SET situacion='Pagado', fechapago=null WHERE id=" & lbidRecibo.Text & "", bdEmpresaServer)
            Else
                ' The latest payment date for this receipt becomes the receipt's payment date.
                Dim fecha As String = consultar("SELECT idrecibo, Max(fecha) AS MaxDefecha FROM rrhh_pagos GROUP BY idrecibo HAVING rrhh_pagos.idrecibo=" & lbidRecibo.Text & "", bdEmpresaServer).Rows(0)("MaxDefecha")
                execSql("UPDATE rrhh_recibos SET situacion='Pagado', fechapago='" & formatoFechaDb(fecha) & "' WHERE id=" & lbidRecibo.Text & "", bdEmpresaServer)
            End If
        End If
    End Sub
    Private Sub btnModificarCobro_Click(sender As Object, e As EventArgs) Handles btnModificarPago.Click
        modificarPago()
    End Sub
    ''' <summary>
    ''' Needs a payment selected in lbidPago. It switches to the editing layout: the list moves down
    ''' to 56 and shrinks to 239, so its bottom stays at 295 as in the normal 39/256 layout. The
    ''' stored payment is then copied into the editor.
    ''' </summary>
    Public Sub modificarPago()
        If lbidPago.Text <> "" Then
            btnAñadirPago.Visible = False
            btnModificarPago.Visible = False
            btnEliminarPago.Visible = False
            pnEditarPago.Visible = True
            pnEditarPago.Top = 0
            lvPagos.Top = 56
            lvPagos.Height = 239
            Dim dt As DataRow = consultar("SELECT * FROM rrhh_pagos WHERE id=" & lbidPago.Text & "", bdEmpresaServer).Rows(0)
            txtFechaPago.Text = dt("fecha")
            txtImportePago.Text = FormatNumber(dt("importe"))
            txtFuentePago.Text = dt("fuente")
            txtImportePago.Focus()
        Else
            MsgBox("Seleccione un pago para modificar", MsgBoxStyle.Information, "Aviso")
        End If
    End Sub
    Private Sub btnAceptarCobro_Click(sender As Object, e As EventArgs) Handles btnAceptarPago.Click
        gravarPago()
    End Sub
    ''' <summary>
    ''' Both date and amount must be filled in. The list layout is restored, then the payment is
    ''' inserted when lbidPago is empty or updated otherwise, and cargarPagos recomputes the receipt
    ''' status.
    ''' </summary>
    Public Sub gravarPago()
        If txtFechaPago.Text = "" Then
            MsgBox("Debe poner la fecha de pago", MsgBoxStyle.Information, "Aviso")
            txtFechaPago.Focus()
            Exit Sub
        End If
        If txtImportePago.Text = "" Then
            MsgBox("Debe poner el importe pagado", MsgBoxStyle.Information, "Aviso")
            txtImportePago.Focus()
            Exit Sub
        End If

        btnAñadirPago.Visible = True
        btnModificarPago.Visible = True
        btnEliminarPago.Visible = True
        pnEditarPago.Visible = False
        lvPagos.Top = 39
        lvPagos.Height = 256
        If lbidPago.Text = "" Then
            ' CDate parses the text with the current culture, and a non-date throws before the SQL
            ' runs.
            execSql("INSERT INTO rrhh_pagos (idrecibo, fecha, importe, fuente) VALUES(" & lbidRecibo.Text & ", '" & formatoFechaDb(CDate(txtFechaPago.Text)) & "', '" & formatoDecimalDb(txtImportePago.Text) & "', '" & escaparSql(txtFuentePago.Text) & "') ", bdEmpresaServer)
            ' The highest id in the whole table is taken as the new payment's id and kept
            ' selected, so a second accept updates that row instead of inserting again.
            lbidPago.Text = consultar("SELECT Max(rrhh_pagos.id) AS MaxDeid FROM rrhh_pagos", bdEmpresaServer).Rows(0)("MaxDeid")
        Else
            execSql("UPDATE rrhh_pagos SET fecha='" & formatoFechaDb(CDate(txtFechaPago.Text)) & "', importe='" & formatoDecimalDb(txtImportePago.Text) & "', fuente='" & escaparSql(txtFuentePago.Text) & "' WHERE id=" & lbidPago.Text & "", bdEmpresaServer)
        End If
        cargarPagos()

    End Sub

    Private Sub btnCancelarPago_Click(sender As Object, e As EventArgs) Handles btnCancelarPago.Click
        btnAñadirPago.Visible = True
        btnModificarPago.Visible = True
        btnEliminarPago.Visible = True
        pnEditarPago.Visible = False
        lvPagos.Top = 39
        lvPagos.Height = 256
    End Sub
    ''' <summary>
    ''' With nothing selected, SelectedItems(0) throws and the empty Catch leaves lbidPago
    ''' unchanged. A successful click also closes the editor without saving it.
    ''' </summary>
    Private Sub lvPagos_Click(sender As Object, e As EventArgs) Handles lvPagos.Click
        Try
            lbidPago.Text = lvPagos.SelectedItems(0).Text
            btnAñadirPago.Visible = True
            btnModificarPago.Visible = True
            btnEliminarPago.Visible = True
            pnEditarPago.Visible = False
            lvPagos.Top = 39
            lvPagos.Height = 256
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnEliminarPago_Click(sender As Object, e As EventArgs) Handles btnEliminarPago.Click
        If lbidPago.Text <> "" Then
            If MsgBox("¿Seguro que desea eliminar el pago seleccionado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Aviso") = MsgBoxResult.Yes Then
                ' Along with the payment, accounting entries with origin 'Pago nomina' and that
                ' payment id are removed. The selection is then cleared and the list reloaded,
                ' which recomputes the status.
                execSql("DELETE FROM rrhh_pagos WHERE id=" & lbidPago.Text & "", bdEmpresaServer)
                execSql("DELETE FROM cont_asientos WHERE idorigen=" & lbidPago.Text & " And origen='Pago nomina'", bdEmpresaServer)
                limpiarPago()
                cargarPagos()
            End If
        Else
            MsgBox("Seleccione el pago que desea eliminar", MsgBoxStyle.Information, "Aviso")
        End If
    End Sub
    Public Sub limpiarPago()
        lbidPago.Text = ""
        txtFechaPago.Text = ""
        txtImportePago.Text = ""
    End Sub

    ''' <summary>
    ''' Enter saves the payment. A typed '.' is swallowed and a ',' is sent instead, and that ','
    ''' comes back through this handler and is allowed. Any key other than digits, '.', ',', '-' or
    ''' backspace is replaced with the null character.
    ''' </summary>
    Private Sub txtImportePago_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtImportePago.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            gravarPago()
            e.Handled = True
        End If

        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtFechaPago_LostFocus(sender As Object, e As EventArgs) Handles txtFechaPago.LostFocus
        ' Expands the typed date with formatoCortoFecha, passing the current year.
        txtFechaPago.Text = formatoCortoFecha(txtFechaPago.Text, Date.Now.Year)
    End Sub

    Private Sub lvPagos_DoubleClick(sender As Object, e As EventArgs) Handles lvPagos.DoubleClick
        modificarPago()
    End Sub

    ''' <summary>
    ''' Same filter as txtImportePago_KeyPress, without the Enter handling.
    ''' </summary>
    Private Sub txtImporte_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub btmImpListado_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Clearing lbidPago first makes gravarPago insert rather than update. The date defaults to
    ''' today and the amount to the pending amount.
    ''' </summary>
    Private Sub btnAñadirPago_Click(sender As Object, e As EventArgs) Handles btnAñadirPago.Click
        limpiarPago()
        btnAñadirPago.Visible = False
        btnModificarPago.Visible = False
        btnEliminarPago.Visible = False
        pnEditarPago.Visible = True
        pnEditarPago.Top = 0
        lvPagos.Top = 56
        lvPagos.Height = 239
        txtFechaPago.Text = Format(Date.Now, "dd/MM/yyyy")
        ' The text is converted to a number for this comparison with 0.
        If txtImportePendiente.Text <> 0 Then
            txtImportePago.Text = FormatNumber(txtImportePendiente.Text)
            If txtFormaPago.Text <> "EFECTIVO" Then
                Try
                    ' For anything but EFECTIVO, the source defaults to the company's default
                    ' account: the bank name is looked up from characters 5–8 of the account and
                    ' followed by its last 10 characters. If there is no default account or no
                    ' matching bank, the Catch leaves the source unchanged.
                    Dim dtCuentaPorDefecto As DataRow = consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & frmPrincipal.lbId.Text & " AND pordefecto=true", bdComunServer).Rows(0)
                    txtFuentePago.Text = consultar("SELECT * FROM bancos WHERE codigo='" & Mid(dtCuentaPorDefecto("cuentabanco"), 5, 4) & "'", bdComunServer).Rows(0)("banco") & " - " & Microsoft.VisualBasic.Right(dtCuentaPorDefecto("cuentabanco"), 10)
                Catch ex As Exception

                End Try
            End If
        Else
            ' With nothing pending, the proposed amount is the negative of the total paid, e.g.
            ' 1.000,00 becomes -1.000,00.
            txtImportePago.Text = FormatNumber("-" & txtTotalPagado.Text)
        End If
        txtImportePago.Focus()
    End Sub

    Private Sub frmEditarReciboCompra_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cargarFuentesPago()
    End Sub
    ''' <summary>
    ''' Lists CAJA first, then one entry per company account: the bank name from characters 5–8,
    ''' then characters 15–24. For a 24-character account these match the Right(…, 10) used in
    ''' btnAñadirPago_Click.
    ''' </summary>
    Public Sub cargarFuentesPago()
        Dim dtCuentas As DataTable
        txtFuentePago.Items.Clear()
        dtCuentas = consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & frmPrincipal.lbId.Text & "", bdComunServer)
        txtFuentePago.Items.Add("CAJA")
        For i As Integer = 0 To dtCuentas.Rows.Count - 1
            txtFuentePago.Items.Add(consultar("SELECT * FROM bancos WHERE codigo='" & Mid(dtCuentas.Rows(i).Item("cuentabanco"), 5, 4) & "'", bdComunServer).Rows(0)("banco") & " - " & Mid(dtCuentas.Rows(i).Item("cuentabanco"), 15, 10))
        Next
    End Sub

    Private Sub txtFormaPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtFormaPago.SelectedIndexChanged
        ' The Focused check ignores the value set by cargarRecibo, so only a user change reloads
        ' the worker's stored iban and sets the save flag.
        If txtFormaPago.Focused Then
            If txtFormaPago.Text = "TRANSFERENCIA" Then
                pnCuenta.Visible = True
                Dim dt As DataRow = consultar("SELECT iban FROM rrhh_obreros WHERE id=" & lbIdObrero.Text & "", bdEmpresaServer).Rows(0)
                txtCcc1.Text = Mid(dt("iban"), 1, 4)
                txtCcc2.Text = Mid(dt("iban"), 5, 4)
                txtCcc3.Text = Mid(dt("iban"), 9, 4)
                txtCcc4.Text = Mid(dt("iban"), 13, 4)
                txtCcc5.Text = Mid(dt("iban"), 17, 4)
                txtCcc6.Text = Mid(dt("iban"), 21, 4)
            Else
                pnCuenta.Visible = False
            End If
            actualizarRecibo = True
        End If
    End Sub

    ''' <summary>
    ''' Makes the six account boxes editable and hides the button, and marks the receipt so closing
    ''' saves the new account.
    ''' </summary>
    Private Sub btnCambiarCuenta_Click(sender As Object, e As EventArgs) Handles btnCambiarCuenta.Click
        txtCcc1.BorderStyle = BorderStyle.Fixed3D
        txtCcc1.ReadOnly = False
        txtCcc2.BorderStyle = BorderStyle.Fixed3D
        txtCcc2.ReadOnly = False
        txtCcc3.BorderStyle = BorderStyle.Fixed3D
        txtCcc3.ReadOnly = False
        txtCcc4.BorderStyle = BorderStyle.Fixed3D
        txtCcc4.ReadOnly = False
        txtCcc5.BorderStyle = BorderStyle.Fixed3D
        txtCcc5.ReadOnly = False
        txtCcc6.BorderStyle = BorderStyle.Fixed3D
        txtCcc6.ReadOnly = False
        btnCambiarCuenta.Visible = False
        actualizarRecibo = True
    End Sub

    Private Sub txtCcc_LostFocus(sender As Object, e As EventArgs) Handles txtCcc3.LostFocus, txtCcc6.LostFocus, txtCcc5.LostFocus, txtCcc4.LostFocus, txtCcc2.LostFocus
        ' Leaving any of boxes 2–6 recomputes box 1 with ibanCcc from its current text and the
        ' other 20 characters; box 1 itself is not handled here.
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub
    Private Sub txtCcc_TextChanged(sender As Object, e As EventArgs) Handles txtCcc6.TextChanged, txtCcc5.TextChanged, txtCcc4.TextChanged, txtCcc3.TextChanged, txtCcc2.TextChanged, txtCcc1.TextChanged
        Dim txtCcc As TextBox
        txtCcc = sender

        ' A box that reaches its MaxLength moves the focus to the next box; the sixth box has no
        ' next target.
        If txtCcc.Text.Length = txtCcc.MaxLength Then
            Select Case txtCcc.Name
                Case "txtCcc1"
                    txtCcc2.Focus()
                Case "txtCcc2"
                    txtCcc3.Focus()
                Case "txtCcc3"
                    txtCcc4.Focus()
                Case "txtCcc4"
                    txtCcc5.Focus()
                Case "txtCcc5"
                    txtCcc6.Focus()
                Case "txtCcc6"
            End Select
        End If
    End Sub
End Class
