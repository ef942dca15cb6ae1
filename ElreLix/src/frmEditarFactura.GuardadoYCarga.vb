' Saves the invoice being edited to ing_facturas, rebuilds its receipts in ing_recibos, and loads
' a stored invoice back into the form. gravarFactura inserts or updates depending on whether
' lbidfactura holds an id. After an insert it writes the new id back into lbidfactura, and
' generarRecibos, the closing handler and the line-ordering loop all depend on that id. On close,
' an unlocked invoice with a total is saved, its receipts rebuilt and its line order written, in
' that order. The remaining handlers split the six-part account number across boxes, lock or
' unlock edit groups, and route Enter in the line boxes to gravarPartida.
Partial Public Class frmEditarFactura
    Inherits Form

    ''' <summary>
    ''' An empty lbidfactura marks a new invoice, so a row is inserted. Otherwise the row with that
    ''' id is updated. The date is rebuilt from txtFecha's "dd/MM" plus lbejercicio's "/yyyy", the
    ''' same split that cargarfactura produces.
    ''' </summary>
    Public Sub gravarFactura()
        If lbidfactura.Text = "" Then
            ' The thirteen free-text values bind to @p0 through @p12 in the order they follow
            ' bdEmpresaServer, so the placeholders and that list must stay aligned. The IBAN is
            ' the six account boxes joined. sincronizado receives the current timestamp.
            execSql("INSERT INTO ing_facturas(fecha, numero, serie, idcliente, cif, cliente, idVehiculo, kms, obra, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, contabilizado, idExencionIva, exencionIva, origen, idactividad, idusuario, sincronizado)" &
                "VALUES ('" & formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)) & "', @p0, @p1, '" & lbidcliente.Text & "', @p2, @p3, " & lbIdVehiculo.Text & ", @p4, @p5, @p6, " & txtPlazos.Value & ", @p7, @p8, @p9, @p10, @p11, " & chImprIbam.Checked & ", 0, " & lbIdMencion.Text & ", @p12, '" & lbDestino.Text & "', " & CType(txtActividad, ListControl).SelectedValue & ", " & RWUSUARIOACTIVO("id") & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer, txtNumero.Text, txtSerie.Text, txtCif.Text, txtNombreCliente.Text, txtKms.Text, txtObra.Text, txtFormaPago.Text, txtPlazo1.Text, txtPlazo2.Text, txtPlazo3.Text, txtPlazo4.Text, txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text, lbMencion.Text)

            ' The new id is read back as the highest id owned by the active user. Storing it makes
            ' later saves take the update branch and gives generarRecibos an invoice to link
            ' receipts to.
            lbidfactura.Text = consultar("SELECT Max(ing_facturas.id) AS MaxDeid FROM ing_facturas WHERE idusuario=" & RWUSUARIOACTIVO("id") & "", bdEmpresaServer).Rows(0).Item("MaxDeid")
        Else
            ' Writes the same columns as the insert except idusuario. Like the insert, it sets
            ' contabilizado back to 0 on every save.
            execSql("UPDATE ing_facturas SET fecha='" & formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)) & "', numero= @p0, serie= @p1, idcliente='" & lbidcliente.Text & "', cif= @p2, cliente= @p3, idVehiculo=" & lbIdVehiculo.Text & ", kms=@p4, obra=@p5, formapago=@p6, numpagos=" & txtPlazos.Value & ", pago1= @p7, pago2= @p8, pago3= @p9, pago4= @p10, iban= @p11,  imprimircuentaempresa=" & chImprIbam.Checked & ", contabilizado=0, idExencionIva=" & lbIdMencion.Text & ", exencionIva=@p12, origen='" & lbDestino.Text & "', idactividad=" & CType(txtActividad, ListControl).SelectedValue & ",  sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbidfactura.Text & "", bdEmpresaServer, txtNumero.Text, txtSerie.Text, txtCif.Text, txtNombreCliente.Text, txtKms.Text, txtObra.Text, txtFormaPago.Text, txtPlazo1.Text, txtPlazo2.Text, txtPlazo3.Text, txtPlazo4.Text, txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text, lbMencion.Text)
        End If

        ' The specifications text is stored on the company record in the common database, not on
        ' the invoice, so every form loaded for that company shows the same text.
        execSql("UPDATE empresas SET escificacionfactura=@p0 WHERE id=" & frmPrincipal.lbId.Text & "", bdComunServer, txtEspecificaciones.Text)
        notificarDespacho("Facturas emitidas")
    End Sub

    ''' <summary>
    ''' Existing receipts for the invoice are deleted first, so repeated calls replace rather than
    ''' duplicate them. New receipts are written only when an id exists and the total is not 0. With
    ''' txtPlazos above 0, one receipt is written per row of lvVencimientos. Otherwise a single
    ''' receipt covers the whole total.
    ''' </summary>
    Sub generarRecibos()
        execSql("DELETE FROM ing_recibos WHERE idfactura=" & lbidfactura.Text & "", bdEmpresaServer)
        If Not lbidfactura.Text = "" And Not txtTotalFactura.Text = 0 Then
            ' The client must exist, since Rows(0) is read directly. Its poblacion becomes each
            ' receipt's localidad.
            Dim RWCLIENTES As DataRow = consultar("SELECT * FROM ing_clientes WHERE id=" & lbidcliente.Text & "", bdEmpresaServer).Rows(0)

            Dim serie As String = txtSerie.Text
            Dim fecha As String = formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text))
            Dim formapago As String = txtFormaPago.Text
            Dim busIban As String = txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text
            ' The format yields the weekday, the day, the month name and the year, in the current
            ' culture's names.
            Dim concepto As String = "Pago correspondiente a la factura " & txtNumero.Text & serie & " del " & Format(CDate(fecha), "dddd, d 'de' MMMM 'de' yyyy")

            If txtPlazos.Value > 0 Then

                ' The number of receipts follows the rows in the due-date list. txtPlazos only
                ' selects this branch and the wording of the concept.
                Dim plazo As Integer = lvVencimientos.Items.Count
                For i As Integer = 1 To plazo

                    If txtPlazos.Value > 1 Then
                        ' With several plans each concept names its position. For example, with 3
                        ' plans the second receipt reads "2º pago de 3 correspondiente a la
                        ' factura ...".
                        concepto = i & "º pago de " & txtPlazos.Value & " correspondiente a la factura " & txtNumero.Text & serie & " del " & Format(CDate(fecha), "dddd, d 'de' MMMM 'de' yyyy")
                    End If

                    ' Each row supplies the due date from SubItems(1) and the amount from
                    ' SubItems(2). numeroRecibo runs once per insert, so each receipt sees the
                    ' previous one already stored. plazo stores i, counting from 1. @p0 to @p4 are
                    ' localidad, serie, concepto, formapago and iban.
                    execSql("INSERT INTO ing_recibos (idfactura, numero, localidad, importe, fecha, serie, vencimiento," &
                            "  concepto,  formapago, iban, idcliente, plazo, situacion, idactividad, sincronizado)" &
                            "VALUES(" & lbidfactura.Text & ", '" & numeroRecibo() & "', @p0, '" & formatoDecimalDb(lvVencimientos.Items(i - 1).SubItems(2).Text) & "', '" & fecha & "', @p1, '" & formatoFechaDb(CDate(lvVencimientos.Items(i - 1).SubItems(1).Text)) & "', @p2, @p3, @p4, " & lbidcliente.Text & ", '" & i & "', 'Pte de cobro', " & CType(txtActividad, ListControl).SelectedValue & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer, RWCLIENTES("poblacion").ToString, txtSerie.Text, concepto, formapago, busIban)
                Next
            Else
                concepto = "Pago correspondiente a la factura " & txtNumero.Text & serie & " del " & Format(CDate(fecha), "dddd, d 'de' MMMM 'de' yyyy")
                ' The single receipt has no plazo column, and its vencimiento is the invoice date
                ' itself.
                execSql("INSERT INTO ing_recibos (idfactura, numero, localidad, importe, fecha, serie, vencimiento, concepto,  formapago, iban, idcliente, situacion, idactividad, sincronizado)" &
                        "VALUES(" & lbidfactura.Text & ", '" & numeroRecibo() & "', @p0, '" & formatoDecimalDb(txtTotalFactura.Text) & "', '" & fecha & "', @p1, '" & formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)) & "', @p2, @p3, @p4, " & lbidcliente.Text & ", 'Pte de cobro', " & CType(txtActividad, ListControl).SelectedValue & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer, RWCLIENTES("poblacion").ToString, txtSerie.Text, concepto, formapago, busIban)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the highest receipt number in the whole of ing_recibos plus one, whatever the
    ''' invoice or series. On an empty table MAX gives DBNull, the addition throws, and the catch
    ''' keeps the default of 1.
    ''' </summary>
    Private Function numeroRecibo() As Integer
        Dim RWNUMERORECIBO As DataTable = consultar("SELECT Max(numero) MaxDenumero FROM ing_recibos", bdEmpresaServer)
        Dim ultimo As Integer = 1

        Try
            ultimo = RWNUMERORECIBO.Rows(0).Item("MaxDenumero") + 1
        Catch ex As Exception

        End Try

        Return ultimo
    End Function

    ''' <summary>
    ''' Saving, receipts and reordering run only when the invoice is unlocked and the total is not
    ''' empty. The form is disposed in every case.
    ''' </summary>
    Private Sub frmEditarFactura_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If chBloqueo.Checked = False AndAlso Not txtTotalFactura.Text = "" Then
            gravarFactura()
            generarRecibos()

            If lvListado.Items.Count > 0 Then
                frmProgreso.Show()
                Dim total As Integer = lvListado.Items.Count
                frmProgreso.pbProceso.Maximum = total
                Dim cont As Integer = 0
                ' VALORACION DE PRIORIDADES
                Dim valoracion As Integer = 1
                ' Each line's orden is rewritten from its current list position, starting at 1,
                ' which persists the Ctrl+Up/Down moves. For example, lines listed with ids 8, 5
                ' and 9 get orden 1, 2 and 3. Each item's Text holds the line id.
                For i As Integer = 0 To total - 1
                    execSql("UPDATE ing_facturaspartidas SET orden=" & valoracion & " WHERE id=" & lvListado.Items(i).Text & "", bdEmpresaServer)

                    valoracion += 1
                    cont += 1
                    frmProgreso.progreso(cont)
                Next

                ' Emission is attempted only when fechaVerifactu is set and is not in the future.
                ' It sits inside the lines block, so an invoice with no lines is never emitted
                ' here.
                If Not IsDBNull(RWEMPRESA("fechaVerifactu")) Then
                    If CDate(RWEMPRESA("fechaVerifactu")) <= Date.Now Then
                        emitirFacturas(CInt(lbidfactura.Text))
                    End If
                End If

                frmProgreso.Close()
            End If
        End If
        Me.Dispose()
    End Sub

    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        ' lbidpartida holds the id of the clicked line, which the delete button reads.
        If lvListado.SelectedItems.Count > 0 Then lbidpartida.Text = lvListado.SelectedItems(0).Text
    End Sub

    ''' <summary>
    ''' The selected index is captured before the delete so the reload can receive it. If the user
    ''' declines, index stays 0, the list still reloads, and the selected id is cleared.
    ''' </summary>
    Private Sub btnEliminarPartida_Click(sender As Object, e As EventArgs) Handles btnEliminarPartida.Click
        Dim index As Integer = 0
        If lbidpartida.Text = "" Then
            MsgBox("Seleccione la partida que desea eliminar", vbInformation, "Aviso")
        Else
            If MsgBox("Seguro que desea eliminar la partida seleccionada", vbYesNo + vbQuestion, "Pregunta") = vbYes Then
                index = lvListado.SelectedIndices(0)

                execSql("DELETE FROM ing_facturaspartidas WHERE id=" & lbidpartida.Text & "", bdEmpresaServer)
            End If

            cargarListaPartidas(index)
            lbidpartida.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' lbidfactura must already hold an existing invoice id, since Rows(0) is read directly. The
    ''' fields are filled from the stored row, and then the lines, the rates and the due dates are
    ''' loaded, in that order.
    ''' </summary>
    Public Sub cargarfactura(ordenPartidas As String)
        orden = ordenPartidas

        Dim RWFACTURA As DataRow = consultar("SELECT * FROM ing_facturas WHERE Id=" & lbidfactura.Text & "", bdEmpresaServer).Rows(0)

        CType(txtActividad, ListControl).SelectedValue = RWFACTURA("idactividad")
        ' Splits the date the way gravarFactura joins it: txtFecha gets "dd/MM" and lbejercicio
        ' gets "/yyyy".
        txtFecha.Text = Format(CDate(RWFACTURA("fecha")), "dd/MM")
        lbejercicio.Text = "/" & Format(CDate(RWFACTURA("fecha")), "yyyy")
        lbidcliente.Text = RWFACTURA("idcliente")
        txtNumero.Text = RWFACTURA("numero")
        ' A null serie makes the assignment throw, and the catch leaves the box as it was.
        Try
            txtSerie.Text = RWFACTURA("serie")
        Catch ex As Exception

        End Try
        txtCif.Text = RWFACTURA("cIf")
        cargarCliente(True)

        If Not IsDBNull(RWFACTURA("obra")) Then
            txtObra.Text = RWFACTURA("obra")
        End If

        txtFormaPago.Text = RWFACTURA("formapago")


        txtPlazos.Value = RWFACTURA("numpagos")
        txtPlazo1.Text = RWFACTURA("pago1")
        txtPlazo2.Text = RWFACTURA("pago2")
        txtPlazo3.Text = RWFACTURA("pago3")
        txtPlazo4.Text = RWFACTURA("pago4")

        ' The IBAN is cut into six 4-character pieces at positions 1, 5, 9, 13, 17 and 21,
        ' matching the six boxes joined on save. Characters past the 24th are not shown.
        txtCcc1.Text = Mid(RWFACTURA("iban"), 1, 4)
        txtCcc2.Text = Mid(RWFACTURA("iban"), 5, 4)
        txtCcc3.Text = Mid(RWFACTURA("iban"), 9, 4)
        txtCcc4.Text = Mid(RWFACTURA("iban"), 13, 4)
        txtCcc5.Text = Mid(RWFACTURA("iban"), 17, 4)
        txtCcc6.Text = Mid(RWFACTURA("iban"), 21, 4)

        chImprIbam.Checked = RWFACTURA("imprimircuentaempresa")

        lbIdMencion.Text = RWFACTURA("idExencionIva")
        If Not IsDBNull(RWFACTURA("exencionIva")) Then
            lbMencion.Text = RWFACTURA("exencionIva")
        End If

        lbIdVehiculo.Text = RWFACTURA("idVehiculo")
        txtKms.Text = RWFACTURA("kms")

        'VALIDAR PARA VERIFACTUR
        Dim estadoVerifactu As String = CStr(If(Not IsDBNull(RWFACTURA("estadoVerifactu")), RWFACTURA("estadoVerifactu"), ""))
        ' Only the states "Correcto" and "AceptadoConErrores" count as sent, and a null state
        ' counts as not sent. This flag later limits what unlocking re-enables.
        enviadoVerifactu = estadoVerifactu = "Correcto" OrElse estadoVerifactu = "AceptadoConErrores"

        If enviadoVerifactu = True Then
            imgVerifactu.Visible = True
        Else
            imgVerifactu.Visible = False
        End If

        cargarListaPartidas(lvListado.Items.Count - 1)
        cargarIvasRetenciones()
        cargarVencimientos()
    End Sub

    ''' <summary>
    ''' Leaving any of boxes 2 to 6 recomputes box 1 from its own text and the other five joined.
    ''' </summary>
    Private Sub txtCcc2_LostFocus(sender As Object, e As EventArgs) Handles txtCcc2.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    Private Sub txtCcc3_LostFocus(sender As Object, e As EventArgs) Handles txtCcc3.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    Private Sub txtCcc4_LostFocus(sender As Object, e As EventArgs) Handles txtCcc4.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    Private Sub txtCcc5_LostFocus(sender As Object, e As EventArgs) Handles txtCcc5.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    Private Sub txtCcc6_LostFocus(sender As Object, e As EventArgs) Handles txtCcc6.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    Private Sub frmEditarFactura_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' This local RWEMPRESA is a table that hides the form-wide RWEMPRESA row within this
        ' handler.
        Dim RWEMPRESA As DataTable = consultar("Select * FROM empresas WHERE id= " & frmPrincipal.lbId.Text, bdComunServer)

        If Not IsDBNull(RWEMPRESA.Rows(0).Item("escificacionfactura")) Then
            txtEspecificaciones.Text = RWEMPRESA.Rows(0).Item("escificacionfactura")
        End If
        cargarSeries()
    End Sub

    ''' <summary>
    ''' ValueMember is set before SelectedValue, so the activity is selected by its id.
    ''' </summary>
    Friend Sub cargarActividades(actividad As Integer)
        Dim RWACTIVIDAD As DataTable = modFunciones_comunes.cargarActividades(False)

        txtActividad.DataSource = RWACTIVIDAD
        CType(txtActividad, ListControl).ValueMember = "id"
        CType(txtActividad, ListControl).DisplayMember = "actividad"
        CType(txtActividad, ListControl).SelectedValue = actividad

    End Sub

    ''' <summary>
    ''' The Focused check limits renumbering to user changes of the series. When code sets txtSerie,
    ''' as cargarfactura does, the stored number is kept.
    ''' </summary>
    Private Sub txtSerie_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtSerie.SelectedIndexChanged
        If txtSerie.Focused Then
            numeroFactura()
        End If
    End Sub

    ''' <summary>
    ''' Checking the box disables all edit groups and line buttons. Unchecking an invoice already
    ''' sent to Verifactu re-enables only gb2, with client, tax and obra controls off, and leaves
    ''' the box visible. Otherwise everything is re-enabled and the box is hidden, so the lock
    ''' cannot be set again from this form.
    ''' </summary>
    Private Sub chBloqueoFactura_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        Select Case chBloqueo.Checked
            Case True
                gb1.Enabled = False
                gb2.Enabled = False
                btnAñadirPartida.Enabled = False
                btnModificarPartida.Enabled = False
                btnEliminarPartida.Enabled = False
                btnImportarPartidas.Enabled = False
                gb4.Enabled = False
                lvListado.BackColor = SystemColors.Control

            Case False
                If enviadoVerifactu Then
                    gb2.Enabled = True
                    txtCif.Enabled = False
                    btnBuscarCliente.Enabled = False
                    chIgic.Enabled = False
                    chRecargo.Enabled = False
                    txtObra.Enabled = False
                Else
                    gb1.Enabled = True
                    gb2.Enabled = True
                    btnAñadirPartida.Enabled = True
                    btnModificarPartida.Enabled = True
                    btnEliminarPartida.Enabled = True
                    btnImportarPartidas.Enabled = True
                    gb4.Enabled = True
                    lvListado.BackColor = SystemColors.Window

                    chBloqueo.Visible = False
                End If
        End Select
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarPartida()
    End Sub

    ''' <summary>
    ''' Enter saves the line. A typed "." is swallowed and "," is sent in its place. Any character
    ''' outside digits, ".", ",", "-" and backspace has its KeyChar overwritten.
    ''' </summary>
    Private Sub txtRetPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRetPartida.KeyPress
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

    Private Sub txtTotalPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTotalPartida.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarPartida()
            e.Handled = True
        End If
    End Sub

    Private Sub txtSubTotalPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSubTotalPartida.KeyPress
        If e.KeyChar = Chr(13) Then ' Comprueba la tecla pulsada.
            gravarPartida()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Each account box passes focus on once it holds 4 characters. The sixth box passes it to
    ''' btnAñadirPartida.
    ''' </summary>
    Private Sub txtCcc1_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc1.KeyUp
        If Len(txtCcc1.Text) = 4 Then
            txtCcc2.Focus()
        End If
    End Sub

    Private Sub txtCcc2_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc2.KeyUp
        If Len(txtCcc2.Text) = 4 Then
            txtCcc3.Focus()
        End If
    End Sub

    Private Sub txtCcc3_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc3.KeyUp
        If Len(txtCcc3.Text) = 4 Then
            txtCcc4.Focus()
        End If
    End Sub

    Private Sub txtCcc4_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc4.KeyUp
        If Len(txtCcc4.Text) = 4 Then
            txtCcc5.Focus()
        End If
    End Sub

    Private Sub txtCcc5_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc5.KeyUp
        If Len(txtCcc5.Text) = 4 Then
            txtCcc6.Focus()
        End If
    End Sub

    Private Sub txtCcc6_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc6.KeyUp
        If Len(txtCcc6.Text) = 4 Then
            btnAñadirPartida.Focus()
        End If
    End Sub

    Private Sub lbtipoIvaPartida_Click(sender As Object, e As EventArgs) Handles lbtipoIvaPartida.Click
    End Sub

End Class
