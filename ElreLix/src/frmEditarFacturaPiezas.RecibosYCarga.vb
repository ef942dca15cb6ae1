' Covers the rest of the invoice form's life: loading a stored invoice into the controls, saving
' and renumbering lines on close, deleting lines, locking editing, printing, building payment
' receipts and importing delivery notes as lines. cargarfactura fills the header fields, then
' calls cargarListaPartidas, the IVA and retention loader, cargarVencimientos and bloquear in that
' order. Several paths call gravarFactura first, so the header and lbidfactura exist before lines
' or printing use them. The IBAN lives in six four-character boxes that are joined when saved and
' split again when loaded.
Imports ElreLix.modComunes
Imports ElreLix.modConexionServer


Partial Public Class frmEditarFacturaPiezas
    Inherits System.Windows.Forms.Form

#Region "METODOS"

    ''' <summary>
    ''' Replaces the receipts of this invoice. Existing ones are deleted first, so calling it twice
    ''' never leaves duplicates, and new ones are only written when the invoice has an id and a
    ''' non-zero total.
    ''' </summary>
    Public Sub generarRecibos()

        execSql("DELETE FROM ing_recibos WHERE idfactura=" & lbidfactura.Text & "", bdEmpresaServer)

        If lbidfactura.Text <> "" And txtTotalFactura.Text <> 0 Then
            Dim cliente = consultar("SELECT * FROM ing_clientes WHERE id=" & lbidcliente.Text & "", bdEmpresaServer).Rows(0)
            Dim serieFactura = txtSerie.Text
            Dim fechaFactura = formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text))
            Dim formaPago = txtFormaPago.Text
            Dim ccc = (txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)

            ' Base concept for a single payment, with the invoice date written out with its day
            ' name and month name.
            Dim concepto = "Pago correspondiente a la factura " & txtNumero.Text & serieFactura & " del " & Format(CDate(fechaFactura), "dddd, d 'de' MMMM 'de' yyyy")
            ' With terms, one receipt is written per due-date row in lvVencimientos: column 1
            ' gives the due date, column 2 the amount, and plazo records the term index i. With
            ' several terms the concept names the term, for example "2º pago de 3 ..."; with
            ' exactly one it keeps the base text.
            If txtPlazos.Value > 0 Then
                For i As Integer = 1 To lvVencimientos.Items.Count
                    If txtPlazos.Value > 1 Then
                        concepto = i & "º pago de " & txtPlazos.Value & " correspondiente a la factura " & txtNumero.Text & serieFactura & " del " & Format(CDate(fechaFactura), "dddd, d 'de' MMMM 'de' yyyy")
                    End If

                    ' Placeholders @p0 to @p4 take the client town, series, concept, payment
                    ' method and IBAN in order. Each receipt starts in the state 'Pte de cobro'.
                    execSql("INSERT INTO ing_recibos (idfactura, numero, localidad, importe, fecha, serie, vencimiento, " &
                                                    " concepto, " &
                                                    " formapago, iban, idcliente, plazo, situacion, idactividad, sincronizado)" &
                                    "VALUES(" & lbidfactura.Text & ", '" & numeroRecibo() & "', @p0, '" & formatoDecimalDb(lvVencimientos.Items(i - 1).SubItems(2).Text) & "', '" & fechaFactura & "', @p1, '" & formatoFechaDb(CDate(lvVencimientos.Items(i - 1).SubItems(1).Text)) & "', @p2, @p3, @p4, " & lbidcliente.Text & ", '" & i & "', 'Pte de cobro', " & txtActividad.SelectedValue & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer, cliente("poblacion").ToString(), txtSerie.Text, concepto, formaPago, ccc)
                Next
            Else
                ' Without terms there is a single receipt for the whole invoice total, due on the
                ' invoice date and with no plazo value.
                concepto = "Pago correspondiente a la factura " & txtNumero.Text & serieFactura & " del " & Format(CDate(fechaFactura), "dddd, d 'de' MMMM 'de' yyyy")
                execSql("INSERT INTO ing_recibos (idfactura, numero, localidad, importe, fecha, serie, vencimiento, concepto, " &
                                                  " formapago, iban, idcliente, situacion, idactividad, sincronizado)" &
                                  "VALUES(" & lbidfactura.Text & ", '" & numeroRecibo() & "', @p0, '" & formatoDecimalDb(txtTotalFactura.Text) & "', '" & fechaFactura & "', @p1, '" & formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)) & "', @p2, @p3, @p4, " & lbidcliente.Text & ", 'Pte de cobro', " & txtActividad.SelectedValue & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer, cliente("poblacion").ToString(), txtSerie.Text, concepto, formaPago, ccc)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Next receipt number is one more than the highest number across the whole receipts table, not
    ''' per invoice, so a highest of 41 gives 42. When the table is empty the maximum is null, the
    ''' addition throws and the Catch leaves 1. generarRecibos queries it again for every insert.
    ''' </summary>
    Private Function numeroRecibo() As Integer
        Dim tabla As DataTable = consultar("SELECT Max(numero) MaxDenumero FROM ing_recibos", bdEmpresaServer)

        Dim num As Integer = 1

        Try
            num = tabla.Rows(0)("MaxDenumero") + 1
        Catch ex As Exception
        End Try

        Return num
    End Function

    ''' <summary>
    ''' When the form is unlocked and has a total, the header is saved and each line's orden is
    ''' rewritten as 1, 2, 3 ... following its position in lvListado, whose item text is the line
    ''' id. cargarListaPartidas sorts by that orden next time. The form is disposed whether or not
    ''' anything was saved.
    ''' </summary>
    Private Sub frmEditarFactura_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If chBloqueo.Checked = False Then
            If txtTotalFactura.Text <> "" Then
                gravarFactura()
                If lvListado.Items.Count > 0 Then
                    frmProgreso.Show()
                    Dim TMax As Integer = lvListado.Items.Count

                    'Hacemos que la Barra de Progreso vaya hasta el máximo 
                    frmProgreso.pbProceso.Maximum = TMax

                    'Creamos un contador para saber el nº de registro que estamos 
                    'Tratando en Cada Momento 
                    Dim Cont As Integer = 0
                    Dim nOrden As Integer = 1

                    'Leemos Toda la Lista 
                    For x As Integer = 0 To TMax - 1
                        execSql("UPDATE ing_facturaspartidasPiezas SET orden=" & nOrden & " WHERE id=" & lvListado.Items(x).Text & "", bdEmpresaServer)
                        nOrden = nOrden + 1
                        'Llamamos al Método de Progreso   
                        Cont = Cont + 1
                        frmProgreso.progreso(Cont)
                    Next
                    frmProgreso.Close()
                End If
            End If
        End If

        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Remembers the clicked line's id; deletion acts on lbidpieza rather than on the list
    ''' selection.
    ''' </summary>
    Private Sub lvListado_Click(sender As Object, e As System.EventArgs) Handles lvListado.Click
        If lvListado.SelectedItems.Count > 0 Then lbidpieza.Text = lvListado.SelectedItems(0).Text
    End Sub

    Private Sub btnEliminarPartida_Click(sender As System.Object, e As System.EventArgs) Handles btnEliminarPartida.Click

        Dim fila As Integer = 0

        If lbidpieza.Text = "" Then
            MsgBox("Seleccione la partida que desea eliminar", MsgBoxStyle.Information, "Aviso")
        Else
            ' Style 36 shows Yes and No buttons with a question icon, and 6 is the Yes answer. The
            ' list position is taken before the delete, so the reload reselects the same position,
            ' which then holds the following line. If the user declines, fila stays 0 and the list
            ' is still reloaded.
            If MsgBox("Seguro que desea eliminar la partida seleccionada", 36, "Pregunta") = 6 Then
                fila = lvListado.SelectedIndices(0)

                execSql("DELETE FROM ing_facturaspartidasPiezas WHERE id=" & lbidpieza.Text & "", bdEmpresaServer)
            End If

            cargarListaPartidas(fila)
            lbidpieza.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Loads the invoice whose id is in lbidfactura into the header controls, so the row must
    ''' exist, since Rows(0) is read without a check. The date is split: txtFecha gets day and month
    ''' and lbejercicio gets a slash and the year, and the rest of the form rebuilds the full date
    ''' by joining the two.
    ''' </summary>
    Public Sub cargarfactura()
        Dim rs As DataTable
        Dim factura As DataRow

        rs = consultar("SELECT * FROM ing_facturasPiezas WHERE Id=" & lbidfactura.Text & "", bdEmpresaServer)

        factura = rs.Rows(0)

        txtActividad.SelectedValue = factura("idactividad")
        txtFecha.Text = Format(CDate(factura("fecha")), "dd/MM")
        lbejercicio.Text = "/" & Format(CDate(factura("fecha")), "yyyy")
        lbidcliente.Text = factura("idcliente")
        ' cargarCliente runs right after the client id is set, before the remaining fields are
        ' filled.
        cargarCliente(True)
        txtNumero.Text = factura("numero")

        If Not (IsDBNull(factura("serie"))) Then
            txtSerie.Text = factura("serie")
        End If

        txtFormaPago.Text = factura("formapago")

        txtPlazos.Value = factura("numpagos")
        txtPlazo1.Text = factura("pago1")
        txtPlazo2.Text = factura("pago2")
        txtPlazo3.Text = factura("pago3")
        txtPlazo4.Text = factura("pago4")

        ' The stored IBAN is split into six blocks of four characters at positions 1, 5, 9, 13, 17
        ' and 21, the reverse of the join in gravarFactura. A shorter value leaves the trailing
        ' boxes short or empty.
        txtCcc1.Text = Mid(factura("iban"), 1, 4)
        txtCcc2.Text = Mid(factura("iban"), 5, 4)
        txtCcc3.Text = Mid(factura("iban"), 9, 4)
        txtCcc4.Text = Mid(factura("iban"), 13, 4)
        txtCcc5.Text = Mid(factura("iban"), 17, 4)
        txtCcc6.Text = Mid(factura("iban"), 21, 4)
        chImprIbam.Checked = factura("imprimircuentaempresa")
        lbIdMencion.Text = factura("idExencionIva")

        If Not IsDBNull(factura("exencionIva")) Then lbMencion.Text = factura("exencionIva")

        ' Lines, tax tables and due dates are reloaded before bloquear applies the lock state. The
        ' lock checkbox is then shown whatever that state is.
        cargarListaPartidas(lvListado.Items.Count - 1)
        cargarIvasRetenciones()
        cargarVencimientos()
        bloquear()
        chBloqueo.Visible = True
    End Sub

    ''' <summary>
    ''' Leaving any of blocks two to six recomputes the first block with ibanCcc from its current
    ''' text and the twenty characters of the other blocks.
    ''' </summary>
    Private Sub txtCcc2_LostFocus(sender As Object, e As System.EventArgs) Handles txtCcc2.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    Private Sub txtCcc3_LostFocus(sender As Object, e As System.EventArgs) Handles txtCcc3.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    Private Sub txtCcc4_LostFocus(sender As Object, e As System.EventArgs) Handles txtCcc4.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    Private Sub txtCcc5_LostFocus(sender As Object, e As System.EventArgs) Handles txtCcc5.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    Private Sub txtCcc6_LostFocus(sender As Object, e As System.EventArgs) Handles txtCcc6.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    ''' <summary>
    ''' Shows the company's stored invoice specifications, read from the common database, before the
    ''' series list is loaded.
    ''' </summary>
    Private Sub frmEditarFactura_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Dim datosEmpresa = consultar("Select * FROM empresas WHERE id= " & frmPrincipal.lbId.Text & "", bdComunServer)

        If Not IsDBNull(datosEmpresa.Rows(0)("escificacionfactura")) Then
            txtEspecificaciones.Text = datosEmpresa.Rows(0)("escificacionfactura")
        End If

        cargarSeries()

    End Sub

    ''' <summary>
    ''' Binds the activity combo to the activity table, using id as the value and the activity name
    ''' as the display, then selects the given id.
    ''' </summary>
    Friend Sub cargarActividades(ByVal actividad As Integer)
        Dim tblActividades As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = tblActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        txtActividad.SelectedValue = actividad
    End Sub

    ''' <summary>
    ''' Renumbers only when the user changes the series. Changes made by code while the combo lacks
    ''' focus, such as cargarfactura setting txtSerie, do not call numeroFactura.
    ''' </summary>
    Private Sub txtSerie_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtSerie.SelectedIndexChanged
        If txtSerie.Focused Then
            numeroFactura()
        End If
    End Sub

    Private Sub chBloqueo_Click(sender As System.Object, e As System.EventArgs) Handles chBloqueo.Click
        bloquear()
    End Sub

    ''' <summary>
    ''' When checked, gb1, gb2, gb4 and the add, modify and delete line buttons are disabled.
    ''' Unchecking enables them and also hides the checkbox, so it cannot lock the form again until
    ''' cargarfactura shows it.
    ''' </summary>
    Private Sub bloquear()

        Select Case chBloqueo.Checked
            Case True
                gb1.Enabled = False
                gb2.Enabled = False
                btnAñadirPartida.Enabled = False
                btnModificarPartida.Enabled = False
                btnEliminarPartida.Enabled = False
                gb4.Enabled = False
                chBloqueo.Visible = True
            Case Else
                gb1.Enabled = True
                gb2.Enabled = True
                btnAñadirPartida.Enabled = True
                btnModificarPartida.Enabled = True
                btnEliminarPartida.Enabled = True
                gb4.Enabled = True
                chBloqueo.Visible = False
        End Select

    End Sub

    Private Sub lvListado_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lvListado.DoubleClick
        modificarPartida()
    End Sub

    ''' <summary>
    ''' Same key rules as the other line fields, except that rejected keys are replaced with Chr(0).
    ''' </summary>
    Private Sub txtRetPartida_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtRetPartida.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarPartida()
            e.Handled = True
        End If

        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If

    End Sub

    Private Sub txtTotalPartida_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtTotalPartida.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarPartida()
            e.Handled = True
        End If
    End Sub

    Private Sub txtSubTotalPartida_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtSubTotalPartida.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarPartida()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Each IBAN block moves focus to the next once it holds four characters, and the sixth moves
    ''' on to the add-line button.
    ''' </summary>
    Private Sub txtCcc1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCcc1.KeyUp
        If Len(txtCcc1.Text) = 4 Then
            txtCcc2.Focus()
        End If
    End Sub

    Private Sub txtCcc2_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCcc2.KeyUp
        If Len(txtCcc2.Text) = 4 Then
            txtCcc3.Focus()
        End If
    End Sub

    Private Sub txtCcc3_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCcc3.KeyUp
        If Len(txtCcc3.Text) = 4 Then
            txtCcc4.Focus()
        End If
    End Sub

    Private Sub txtCcc4_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCcc4.KeyUp
        If Len(txtCcc4.Text) = 4 Then
            txtCcc5.Focus()
        End If
    End Sub

    Private Sub txtCcc5_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCcc5.KeyUp
        If Len(txtCcc5.Text) = 4 Then
            txtCcc6.Focus()
        End If
    End Sub

    Private Sub txtCcc6_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCcc6.KeyUp
        If Len(txtCcc6.Text) = 4 Then
            btnAñadirPartida.Focus()
        End If
    End Sub

    Private Sub lbtipoIvaPartida_Click(sender As System.Object, e As System.EventArgs) Handles lbtipoIvaPartida.Click
    End Sub

    ''' <summary>
    ''' Normalises the typed day and month against the year in lbejercicio, without its slash. When
    ''' the active user has the obligations permission and the company has that module, a date
    ''' refused by comprovarFechaImpuestos is cleared and focus returns to the box. In that case the
    ''' IVA, retention and due-date lists are not reloaded.
    ''' </summary>
    Private Sub txtFecha_LostFocus(sender As Object, e As System.EventArgs) Handles txtFecha.LostFocus
        txtFecha.Text = formatoDDMM(txtFecha.Text, lbejercicio.Text.Replace("/", ""))

        Dim fecha = formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text))

        ' Si Licencia contrata el modulo Obligaciones de empresa comprovamos que no se seleccione una fecha de pago de un servicio ya pagado.
        If RWUSUARIOACTIVO("permisoObligaciones") <> 0 Then
            If RWEMPRESA("modobligaciones") Then
                If comprovarFechaImpuestos(CDate(fecha)) = False Then
                    txtFecha.Text = ""
                    txtFecha.Focus()
                    Exit Sub
                End If
            End If
        End If

        cargarIvasRetenciones()
        cargarVencimientos()
    End Sub

    Private Sub btmImpListado_Click(sender As System.Object, e As System.EventArgs) Handles btnImprimir.Click
        impresionFactura(False)
    End Sub

    ''' <summary>
    ''' An unlocked invoice with a total is saved first, so the printout reflects the form; a locked
    ''' one is printed as stored.
    ''' </summary>
    Private Sub impresionFactura(titulares As Boolean)
        If chBloqueo.Checked = False Then
            If txtTotalFactura.Text <> "" Then
                gravarFactura()
            End If
        End If
        modDrarinor.imprimirFactura(lbidfactura.Text, 1, titulares)
    End Sub

    Private Sub txtRetPartida_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtRetPartida.SelectedIndexChanged
        lbTipoRetencionPartida.Text = retencionTipo(txtRetPartida.Text, formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)))
    End Sub

    ''' <summary>
    ''' Every key release in a payment term box recomputes the due dates.
    ''' </summary>
    Private Sub txtPlazo1_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPlazo1.KeyUp
        cargarVencimientos()
    End Sub
    Private Sub txtPlazo2_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPlazo2.KeyUp
        cargarVencimientos()
    End Sub

    Private Sub txtPlazo3_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPlazo3.KeyUp
        cargarVencimientos()
    End Sub

    Private Sub txtPlazo4_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPlazo4.KeyUp
        cargarVencimientos()
    End Sub

    ''' <summary>
    ''' Appends a delivery note to this invoice, saving the header first if the invoice has no id
    ''' yet. A heading line naming the note number, its date and the obra, when there is one, is
    ''' inserted with only the concept. Each note line is then copied, with amounts passed through
    ''' formatoDecimalDb and quotes doubled in text fields. Finally the list is reloaded and the
    ''' note is marked FACTURADO.
    ''' </summary>
    Public Sub importarAlbaran(ByVal idalbaran As Integer)
        If lbidfactura.Text = "" Then gravarFactura()

        Dim albaran As DataRow = consultar("SELECT * FROM ing_albaranes WHERE id=" & idalbaran & "", bdEmpresaServer).Rows(0)

        'PARTIDA CABECERA
        Dim concepto = ">>>ALBARAN Nº " & albaran("numero") & " del " & albaran("fecha")
        If Not IsDBNull(albaran("obra")) AndAlso albaran("obra") <> "" Then
            concepto = concepto & " Obra: " & albaran("obra")
        End If

        execSql("INSERT INTO ing_facturaspartidasPiezas(idfactura,  concepto) VALUES (" & lbidfactura.Text & ", '" & CStr(concepto).Replace("'", "''") & "')", bdEmpresaServer)

        ' PARTIDAS
        Dim partidas As DataTable = consultar("SELECT * FROM ing_albaranespartidas WHERE idalbaran=" & idalbaran & "", bdEmpresaServer)

        If partidas.Rows.Count <> 0 Then

            For x As Integer = 0 To partidas.Rows.Count - 1
                Dim referencia As String = ""
                If Not IsDBNull(partidas.Rows(x)("referencia")) Then referencia = partidas.Rows(x)("referencia")
                Dim concepto1 As String = partidas.Rows(x)("concepto")
                Dim cantidad As String = partidas.Rows(x)("cantidad")
                Dim precio = formatoDecimalDb(partidas.Rows(x)("precio"))
                Dim subtotal = formatoDecimalDb(partidas.Rows(x)("subtotal"))
                Dim dto = formatoDecimalDb(partidas.Rows(x)("dto"))
                Dim total = formatoDecimalDb(partidas.Rows(x)("total"))
                Dim iva = formatoDecimalDb(partidas.Rows(x)("iva"))
                Dim cuotaiva = formatoDecimalDb(partidas.Rows(x)("cuotaiva"))
                Dim retencion1 = formatoDecimalDb(partidas.Rows(x)("retencion"))
                Dim cuotaretencion = formatoDecimalDb(partidas.Rows(x)("cuotaretencion"))

                ' orden is the note's row index x, starting at 0. The quantity is copied as its
                ' text rather than through formatoDecimalDb.
                execSql("INSERT INTO ing_facturaspartidasPiezas (orden, idfactura, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion) VALUES (" &
                                x & ", " &
                                lbidfactura.Text & ", '" &
                                referencia.Replace("'", "''") & "', '" &
                                concepto1.Replace("'", "''") & "', '" &
                                cantidad & "', '" &
                                precio & "', '" &
                                subtotal & "', '" &
                                dto & "', '" &
                                total & "', '" &
                                iva & "', '" &
                                cuotaiva & "', '" &
                                retencion1 & "', '" &
                                cuotaretencion & "')", bdEmpresaServer)
            Next

        End If

        cargarListaPartidas(lvListado.Items.Count - 1)
        execSql("UPDATE ing_albaranes SET estado='FACTURADO' WHERE id=" & idalbaran & "", bdEmpresaServer)

    End Sub

#End Region

    ''' <summary>
    ''' Saves the invoice as PDF by calling guardarFacturaPdf with False.
    ''' </summary>
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        guardarFacturaPdf(False)
    End Sub

End Class
