''' <summary>
''' Shows a receipt for one ledger line, whose id sits in lbid, and keeps its list of payments in
''' lvCobros until the form closes. cargarRecibo fills the receipt from that line and then calls
''' cargarCliente and cargarCobros. cargarCobros lists the entries already matched to the line
''' through idcontejo, and calcularCobrado totals them against the receipt amount. Adding, editing
''' and deleting payments change only the list rows and set contabilizarCobros; the ledger is
''' written once, by contabilizar, when the form closes. Each list row carries the ledger line id in
''' Text (blank for new payments) and source, date and amount in sub-items 1 to 3.
''' </summary>
Public Class frmSoporteIngresosRecibo
    ''' <summary>
    ''' Set by saving or deleting a payment; while False, closing the form writes nothing to the
    ''' ledger.
    ''' </summary>
    Dim contabilizarCobros As Boolean = False

    Private Sub frmEditarRecibo_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If contabilizarCobros = True Then
            contabilizar()
        End If

        ' Dispose runs after contabilizar, so the controls it reads still hold their values.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Turns the list into ledger writes: each saved row blanked by a delete is removed, each row
    ''' without an id gets a new two-line entry, and each other saved row is rewritten with its
    ''' current date and amount.
    ''' </summary>
    Private Sub contabilizar()
        Dim Conciliado As Integer = 0
        ' The receipt line is matched to itself only when nothing is pending; otherwise its
        ' idcontejo is reset to 0. For example, 100 due with 60 collected leaves it at 0.
        If txtImportePendiente.Text = 0 Then
            Conciliado = lbid.Text
        End If
        ' Every new or changed payment posts its counterpart to the 570 subaccount. Rows(0) needs
        ' that subaccount to exist, and gravarCobro offers to create it before a new row is added.
        Dim IdCuenta3430 As Integer = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta='" + formatoCuentaContable("570") + "'", bdEmpresaServer).Rows(0).Item("id")

        execSql("UPDATE cont_apuntes SET idcontejo=" + Conciliado.ToString + " WHERE id=" & lbid.Text & "", bdEmpresaServer)


        For i As Integer = 0 To lvCobros.Items.Count - 1
            ' A saved row whose date is blank was emptied by btnEliminarCobro_Click, so its ledger
            ' entry is deleted here instead of being updated.
            If lvCobros.Items(i).Text <> "" And lvCobros.Items(i).SubItems(2).Text = "" Then
                Dim idAsientoBorrado As Integer = consultar("SELECT idasiento FROM cont_apuntes WHERE id=" & lvCobros.Items(i).Text & "", bdEmpresaServer).Rows(0).Item("idasiento")
                execSql("DELETE FROM cont_apuntes WHERE idasiento=" + idAsientoBorrado.ToString, bdEmpresaServer)
                execSql("DELETE FROM cont_asientos WHERE id=" + idAsientoBorrado.ToString, bdEmpresaServer)
                Continue For
            End If
            Dim idActividad As Integer = lbIdActividad.Text
            Dim fecha As String = formatoFechaDb(lvCobros.Items(i).SubItems(2).Text)
            Dim IdCuentaBanco As Integer = lbIdSubcuenta.Text
            ' Single quotes are doubled so the concept stays inside its SQL string literal.
            Dim concepto As String = ("COBRO N/FACTURA " + txtNumero.Text.Trim + " " + lbCliente.Text).Replace("'", "''")
            Dim importe As Double = lvCobros.Items(i).SubItems(3).Text

            If lvCobros.Items(i).Text = "" Then
                execSql("INSERT INTO cont_asientos (fecha, origen, idorigen, idactividad, orden, idusuario, registro) VALUES ( '" + fecha + "', '', 0, " + idActividad.ToString + ", 1, " & RWUSUARIOACTIVO("id") & ", '" & formatoFechaHoraDb(Date.Now) & "') ", bdEmpresaServer)
                ' The new entry's id is read back as the highest id among the active user's
                ' entries. This relies on no other entry for this user being inserted in between.
                Dim idAsiento As Integer = consultar("SELECT Max(cont_asientos.id) AS MaxDeid FROM cont_asientos WHERE idusuario=" & RWUSUARIOACTIVO("id") & "", bdEmpresaServer).Rows(0).Item("MaxDeid")
                ' The receipt's own subaccount gets the negated amount tagged with lbid, which is
                ' what cargarCobros later finds. The 570 line gets the positive amount. For 50
                ' collected this gives -50 and +50, so the entry balances.
                execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta,  concepto, importe, idcontejo) VALUES (" + idAsiento.ToString + ", " + IdCuentaBanco.ToString + ",  '" + concepto + "', '" + formatoDecimalDb(-importe) + "', " + lbid.Text + ") ", bdEmpresaServer)
                execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta,  concepto, importe, idcontejo) VALUES (" + idAsiento.ToString + ", " + IdCuenta3430.ToString + ",  '" + concepto + "', '" + formatoDecimalDb(importe) + "', 0) ", bdEmpresaServer)
            Else
                ' For a saved row, Text is the id of the negative line, so the entry is found
                ' through that line and both of its lines are rewritten.
                Dim idAsientoCobro As Integer = consultar("SELECT idasiento FROM cont_apuntes WHERE id=" & lvCobros.Items(i).Text & "", bdEmpresaServer).Rows(0).Item("idasiento")
                execSql("UPDATE cont_asientos SET fecha='" + fecha + "' WHERE id=" + idAsientoCobro.ToString, bdEmpresaServer)
                execSql("UPDATE cont_apuntes SET  importe='" + formatoDecimalDb(-importe) + "', idcontejo=" + lbid.Text + " WHERE id=" & lvCobros.Items(i).Text & "", bdEmpresaServer)
                ' The 570 line is found by entry and subaccount rather than by id, because the
                ' list keeps only the other line's id.
                execSql("UPDATE cont_apuntes SET importe='" + formatoDecimalDb(importe) + "' WHERE idasiento=" + idAsientoCobro.ToString + " AND idsubcuenta=" + IdCuenta3430.ToString, bdEmpresaServer)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Proposes the next receipt number as the highest stored number plus one. With no receipts,
    ''' Max gives NULL, the addition throws and the catch leaves 1. With a highest number of 41, the
    ''' box shows 42.
    ''' </summary>
    Sub numeroRecibo()
        Dim tabla As DataTable = consultar("SELECT Max(numero) AS MáxDenumero FROM ing_recibos", bdEmpresaServer)
        Dim numero As Integer = 1
        Try
            numero = tabla.Rows(0).Item("MáxDenumero") + 1
        Catch ex As Exception

        End Try

        txtNumero.Text = numero
    End Sub
    ''' <summary>
    ''' Loads the receipt from the entry line whose id is in lbid and whose linea is 0; Rows(0)
    ''' fails if no such line exists. Issue and due dates both start from the entry date. The
    ''' subaccount and activity kept in the hidden labels are reused by contabilizar for every new
    ''' payment. cargarCliente runs after txtCif is set, and cargarCobros after txtImporte, because
    ''' calcularCobrado subtracts from it.
    ''' </summary>
    Sub cargarRecibo()
        Dim registros As DataRow = consultar("SELECT cont_apuntes.id, cont_apuntes.idsubcuenta, cont_asientos.fecha, cont_asientos.documento, ing_clientes.cif, CONCAT(ing_clientes.nombre,' ', ing_clientes.apellido1,' ', ing_clientes.apellido2) sujeto, ing_clientes.poblacion, cont_apuntes.importe, cont_apuntes.idcontejo, cont_asientos.idactividad FROM cont_asientos LEFT JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento LEFT JOIN ing_clientes ON cont_asientos.idsujeto=ing_clientes.id WHERE cont_apuntes.id=" & lbid.Text & " And cont_apuntes.linea=0", bdEmpresaServer).Rows(0)
        txtNumero.Text = registros.Item("documento")
        If Not IsDBNull(registros.Item("poblacion")) Then
            txtLocalidad.Text = registros.Item("poblacion")
        End If
        txtImporte.Text = FormatNumber(registros.Item("importe"))
        txtFechaEspedicion.Text = Format(registros.Item("fecha"), "dddd, d 'de' MMMM 'de' yyyy")
        txtVencimiento.Text = Format(registros.Item("fecha"), "dddd, d 'de' MMMM 'de' yyyy")
        txtConcepto.Text = "Pago correspondiente a la factura " & registros.Item("documento") & " del " & CDate(registros.Item("fecha")).ToLongDateString
        If Not IsDBNull(registros.Item("cif")) Then
            txtCif.Text = registros.Item("cif")
        End If
        lbIdActividad.Text = registros.Item("idactividad")
        lbIdSubcuenta.Text = registros.Item("idsubcuenta")
        cargarCliente()
        cargarCobros()
    End Sub
    ''' <summary>
    ''' Lists the payments already matched to the receipt: lines whose idcontejo equals lbid, in
    ''' entries that do not come from an issued invoice and that hold a subaccount starting with 5,
    ''' oldest first.
    ''' </summary>
    Sub cargarCobros()

        Dim tabla As DataTable
        ' With lbid at 0 nothing is queried, the list stays empty and all of txtImporte shows as
        ' pending.
        If lbid.Text <> 0 Then
            Dim requestIdConciliado As Integer = lbid.Text
            tabla = consultar("SELECT contrapartidas.id, cont_asientos.fecha, cont_subcuentas.concepto, contrapartidas.importe, cont_subcuentas.subcuenta FROM cont_apuntes JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id JOIN cont_apuntes contrapartidas ON contrapartidas.idasiento=cont_asientos.id JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE contrapartidas.idcontejo=" & requestIdConciliado & " And cont_asientos.origen<>'Fact. Expedida' And cont_subcuentas.subcuenta Like '5%' ORDER BY cont_asientos.fecha", bdEmpresaServer)
        End If
        lvCobros.Items.Clear()

        If Not IsNothing(tabla) Then
            For f = 0 To tabla.Rows.Count - 1
                lvCobros.Items.Add(tabla.Rows(f).Item("id"))
                lvCobros.Items(f).SubItems.Add(tabla.Rows(f).Item("concepto"))
                lvCobros.Items(f).SubItems.Add(tabla.Rows(f).Item("fecha"))
                ' Stored lines are negative, so the sign is flipped and a collected 50 shows as
                ' 50.
                lvCobros.Items(f).SubItems.Add(FormatNumber(-tabla.Rows(f).Item("importe")))
            Next
        End If
        calcularCobrado()
        btnAceptarCobro.Focus()
    End Sub
    ''' <summary>
    ''' Sums the amount column, skipping rows blanked by a delete, and shows the total collected and
    ''' what remains. For example, a receipt of 100 with rows of 40 and 25 gives 65 collected and 35
    ''' pending in red. At 0 or below, the marker turns green.
    ''' </summary>
    Private Sub calcularCobrado()

        Dim totalImporteCobrado As Double = 0
        For i As Integer = 0 To lvCobros.Items.Count - 1
            If lvCobros.Items(i).SubItems(3).Text <> "" Then
                totalImporteCobrado = totalImporteCobrado + lvCobros.Items(i).SubItems(3).Text
            End If
        Next
        ' Passing through FormatNumber rounds the pending amount to the displayed decimals before
        ' it is compared with 0.
        Dim totalImportePendiente As Double = FormatNumber(txtImporte.Text - totalImporteCobrado)
        txtTotalCobrado.Text = FormatNumber(totalImporteCobrado)
        txtImportePendiente.Text = FormatNumber(totalImportePendiente)
        If totalImportePendiente > 0 Then
            lbpte.BackColor = Color.Red
        Else
            lbpte.BackColor = Color.Green
        End If

    End Sub

    ''' <summary>
    ''' Looks the customer up by CIF and builds two display lines, the address and then postcode,
    ''' town and province, adding each part only when it is not blank. The country is appended
    ''' unless it is ESPAÑA. The first match is used, and the locality is filled from the customer
    ''' only if the receipt left it empty. With no match the user may open the customer editor;
    ''' nothing is reloaded afterwards.
    ''' </summary>
    Sub cargarCliente()
        Dim tabla As DataTable = consultar("SELECT * FROM ing_clientes WHERE cif='" & txtCif.Text.Replace("'", "''") & "'", bdEmpresaServer)
        ' A non-zero row count converts to True.
        If tabla.Rows.Count Then
            lbCliente.Text = tabla.Rows(0).Item("nombre") & " " & tabla.Rows(0).Item("apellido1") & " " & tabla.Rows(0).Item("apellido2")
            lbdireccion.Text = ""
            lbPoblacion.Text = ""
            If tabla.Rows(0).Item("via") <> "" Then
                lbdireccion.Text = tabla.Rows(0).Item("via")
            End If
            If tabla.Rows(0).Item("direccion") <> "" Then
                lbdireccion.Text = lbdireccion.Text & " " & tabla.Rows(0).Item("direccion")
            End If
            If tabla.Rows(0).Item("numero") <> "" Then
                lbdireccion.Text = lbdireccion.Text & ", " & tabla.Rows(0).Item("numero")
            End If
            If tabla.Rows(0).Item("escalera") <> "" Then
                lbdireccion.Text = lbdireccion.Text & " Esc:" & tabla.Rows(0).Item("escalera")
            End If
            If tabla.Rows(0).Item("piso") <> "" Then
                lbdireccion.Text = lbdireccion.Text & " - " & tabla.Rows(0).Item("piso")
            End If
            If tabla.Rows(0).Item("puerta") <> "" Then
                lbdireccion.Text = lbdireccion.Text & tabla.Rows(0).Item("puerta")
            End If
            If tabla.Rows(0).Item("codigopostal") <> "" Then
                lbPoblacion.Text = tabla.Rows(0).Item("codigopostal")
            End If
            If tabla.Rows(0).Item("poblacion") <> "" Then
                lbPoblacion.Text = lbPoblacion.Text & " " & tabla.Rows(0).Item("poblacion")
            End If
            If tabla.Rows(0).Item("provincia") <> "" Then
                lbPoblacion.Text = lbPoblacion.Text & " (" & tabla.Rows(0).Item("provincia") & ")"
            End If
            If tabla.Rows(0).Item("pais") <> "" And tabla.Rows(0).Item("pais") <> "ESPAÑA" Then
                lbPoblacion.Text = lbPoblacion.Text & " " & tabla.Rows(0).Item("pais")
            End If

            If txtLocalidad.Text = "" Then
                txtLocalidad.Text = tabla.Rows(0).Item("poblacion")
            End If
        Else
            If MsgBox("Cliente no encontrado, ¿Desea crearlo?", vbInformation + vbYesNo) = vbYes Then
                frmEditarCliente.ShowDialog()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Normalises the typed CIF through letraCif before looking the customer up; an empty box is
    ''' left as it is.
    ''' </summary>
    Private Sub txtCif_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCif.LostFocus
        If txtCif.Text <> "" Then
            txtCif.Text = letraCif(txtCif.Text)
            cargarCliente()
        End If
    End Sub


    ''' <summary>
    ''' Opens the edit panel for a new payment. limpiarCobro clears lbFila so that gravarCobro adds
    ''' a row rather than editing one, and the list is shifted down to make room for the panel.
    ''' </summary>
    Private Sub btnAñadirCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAñadirCobro.Click
        limpiarCobro()
        btnAñadirCobro.Visible = False
        btnModificarCobro.Visible = False
        btnEliminarCobro.Visible = False
        pnEditarCobro.Visible = True
        pnEditarCobro.Top = 0
        lvCobros.Top = 56
        lvCobros.Height = 239

        txtFechaCobro.Text = Format(Date.Now, "dd/MM/yyyy")
        txtFuenteCobro.Text = "CAJA, EUROS"

        ' Proposes the pending amount. When nothing is pending, it proposes the negative of the
        ' total, for example -100 after 100 collected, which undoes the collection.
        If txtImportePendiente.Text <> 0 Then
            txtImporteCobro.Text = FormatNumber(txtImportePendiente.Text)
        Else
            txtImporteCobro.Text = FormatNumber("-" & txtTotalCobrado.Text)
        End If

        txtImporteCobro.Focus()
    End Sub

    Private Sub btnModificarCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificarCobro.Click
        modificarCobro()
    End Sub

    ''' <summary>
    ''' Opens the selected row in the edit panel, but only when its source reads CAJA, EUROS; other
    ''' rows are ignored. The row index goes into lbFila, which tells gravarCobro to update that row
    ''' instead of adding one.
    ''' </summary>
    Sub modificarCobro()
        If lvCobros.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        Dim fila As Integer = lvCobros.SelectedIndices(0)
        Dim Ffuente As String = lvCobros.Items(fila).SubItems(1).Text
        Dim fecha As String = lvCobros.Items(fila).SubItems(2).Text

        If Ffuente = "CAJA, EUROS" Then
            Dim importe As Double = lvCobros.Items(fila).SubItems(3).Text
            btnAñadirCobro.Visible = False
            btnModificarCobro.Visible = False
            btnEliminarCobro.Visible = False
            pnEditarCobro.Visible = True
            pnEditarCobro.Top = 0
            lvCobros.Top = 56
            lvCobros.Height = 239

            lbFila.Text = fila
            txtFechaCobro.Text = fecha
            txtImporteCobro.Text = importe
            txtFuenteCobro.Text = Ffuente

            txtImporteCobro.Focus()
        End If

    End Sub

    Private Sub btnAceptarCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptarCobro.Click
        gravarCobro()
    End Sub

    ''' <summary>
    ''' Validates the panel and writes it into the list only; the database is left to contabilizar.
    ''' </summary>
    Sub gravarCobro()
        If txtFechaCobro.Text = "" Then
            MsgBox("Debe poner la fecha de cobro", vbInformation, "Aviso")
            txtFechaCobro.Focus()
            Exit Sub
        End If

        If txtImporteCobro.Text = "" Then
            MsgBox("Debe poner el importe cobrado", vbInformation, "Aviso")
            txtImporteCobro.Focus()
            Exit Sub
        End If

        If lbFila.Text = "" Then
            Dim subcuenta As String = formatoCuentaContable("570")
            ' Before a new payment is added, the 570 subaccount must exist. If the user agrees to
            ' create it, gravarCobro calls itself to retry. Either way this call stops, so
            ' declining the prompt adds nothing.
            If consultar("SELECT * FROM cont_subcuentas WHERE subcuenta='" & subcuenta & "'", bdEmpresaServer).Rows.Count = 0 Then
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", vbInformation + vbYesNo, "Aviso") = vbYes Then
                    With frmEditarSubCuenta
                        .txtSubCuenta.Text = "570"
                        .ShowDialog()
                    End With
                    gravarCobro()
                End If
                Exit Sub
            End If
            Dim fila = lvCobros.Items.Count
            ' A blank Text marks the row as unsaved, so contabilizar inserts a new entry for it.
            lvCobros.Items.Add("")
            lvCobros.Items(fila).SubItems.Add(txtFuenteCobro.Text)
            lvCobros.Items(fila).SubItems.Add(txtFechaCobro.Text)
            lvCobros.Items(fila).SubItems.Add(FormatNumber(txtImporteCobro.Text))
        Else
            With lvCobros
                Dim fila As Integer = lbFila.Text
                .Items(fila).SubItems.Item(1).Text = txtFuenteCobro.Text
                .Items(fila).SubItems.Item(2).Text = txtFechaCobro.Text
                .Items(fila).SubItems.Item(3).Text = FormatNumber(txtImporteCobro.Text)
            End With
        End If

        ' Set once the row is in the list, so the ledger is written on close.
        contabilizarCobros = True

        btnAñadirCobro.Visible = True
            btnModificarCobro.Visible = True
            btnEliminarCobro.Visible = True
            pnEditarCobro.Visible = False
            lvCobros.Top = 39
            lvCobros.Height = 256

            ' The totals are recomputed so that the pending amount contabilizar checks is current.
            calcularCobrado()
        btnAñadirCobro.Focus()
    End Sub

    ''' <summary>
    ''' Closes the panel without touching the list or contabilizarCobros.
    ''' </summary>
    Private Sub btnCancelarCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelarCobro.Click
        btnAñadirCobro.Visible = True
        btnModificarCobro.Visible = True
        btnEliminarCobro.Visible = True
        pnEditarCobro.Visible = False
        lvCobros.Top = 39
        lvCobros.Height = 256
    End Sub

    ''' <summary>
    ''' Only CAJA, EUROS rows can be deleted. An unsaved row is dropped from the list outright. A
    ''' saved row keeps its id but loses its source, date and amount, which is the mark contabilizar
    ''' uses to delete its entry on close.
    ''' </summary>
    Private Sub btnEliminarCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminarCobro.Click
        If lvCobros.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        Dim fila As Integer = lvCobros.SelectedIndices(0)
        Dim Ffuente As String = lvCobros.Items(fila).SubItems(1).Text

        If Ffuente = "CAJA, EUROS" Then
            If MsgBox("¿Seguro que desea eliminar el cobro seleccionado?", vbQuestion + vbYesNo, "Aviso") = vbYes Then
                contabilizarCobros = True

                If lvCobros.Items(fila).Text = "" Then
                    lvCobros.Items.RemoveAt(fila)
                    lvCobros.Refresh()
                Else
                    With lvCobros
                        .Items(fila).SubItems.Item(1).Text = ""
                        .Items(fila).SubItems.Item(2).Text = ""
                        .Items(fila).SubItems.Item(3).Text = ""
                        limpiarCobro()
                    End With
                End If
            End If
            calcularCobrado()
            btnAñadirCobro.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Empties the panel fields and lbFila; the empty lbFila is what makes the next save an
    ''' addition.
    ''' </summary>
    Sub limpiarCobro()
        txtFechaCobro.Text = ""
        txtImporteCobro.Text = ""
        lbFila.Text = ""
    End Sub

    ''' <summary>
    ''' Enter saves the payment being edited. A period is replaced with a comma, the decimal separator the
    ''' amounts are shown with. Other characters outside digits, separators, minus and backspace are
    ''' blanked.
    ''' </summary>
    Private Sub txtImporteCobro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtImporte.KeyPress
        ' Enter saves only while the payment panel is open.
        If e.KeyChar = Chr(13) And pnEditarCobro.Visible Then
            gravarCobro()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            ' SendKeys types the comma as a new keystroke, which raises a second KeyPress that
            ' passes the filter below.
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub lvCobros_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvCobros.DoubleClick
        modificarCobro()
    End Sub

    ''' <summary>
    ''' Uses the same filter as the handler above, but for the payment amount box, where Enter
    ''' always saves.
    ''' </summary>
    Private Sub txtImporte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtImporteCobro.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarCobro()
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


    ''' <summary>
    ''' Shows the date in short form while it is being edited; CDate must be able to read the long
    ''' form back.
    ''' </summary>
    Private Sub txtFechaEspedicion_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFechaEspedicion.GotFocus
        With txtFechaEspedicion
            If .Text <> "" Then
                .Text = Format(CDate(.Text), "dd/MM/yyyy")
            End If
        End With
    End Sub
    ''' <summary>
    ''' On leaving, formatoCortoFecha completes the typed date using the current year, and the
    ''' result is shown in the long Spanish form. If the result is empty, the box stays empty.
    ''' </summary>
    Private Sub txtFechaEspedicion_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFechaEspedicion.LostFocus
        With txtFechaEspedicion
            .Text = formatoCortoFecha(txtFechaEspedicion.Text, Date.Now.Year)
            If .Text <> "" Then
                .Text = Format(CDate(.Text), "dddd, d 'de' MMMM 'de' yyyy")
            End If
        End With

    End Sub
    Private Sub txtFechaEspedicion_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFechaEspedicion.TextChanged

    End Sub
    ''' <summary>
    ''' Follows the same short-form round trip as the issue date.
    ''' </summary>
    Private Sub txtVencimiento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVencimiento.GotFocus
        With txtVencimiento
            If .Text <> "" Then
                .Text = Format(CDate(.Text), "dd/MM/yyyy")
            End If
        End With
    End Sub
    ''' <summary>
    ''' Completes the due date with the current year and shows it in the long form, as for the issue
    ''' date.
    ''' </summary>
    Private Sub txtVencimiento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVencimiento.LostFocus
        With txtVencimiento
            .Text = formatoCortoFecha(txtVencimiento.Text, Date.Now.Year)
            If .Text <> "" Then
                .Text = Format(CDate(.Text), "dddd, d 'de' MMMM 'de' yyyy")
            End If
        End With
    End Sub

    Private Sub btmImpListado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btmImprimir.Click

    End Sub

    Private Sub btnGuardarPdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardarPdf.Click


    End Sub

    ''' <summary>
    ''' In the payment date, a minus becomes a slash in the same way the amount boxes turn a period
    ''' into a comma; only digits, slash and backspace pass the filter.
    ''' </summary>
    Private Sub txtFechaCobro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFechaCobro.KeyPress
        If e.KeyChar = "-" Then
            e.Handled = True
            SendKeys.Send("/")
        End If
        If InStr(1, "0123456789/" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub
    ''' <summary>
    ''' Completes the date with the current year, so the list, and later contabilizar, use the
    ''' completed form.
    ''' </summary>
    Private Sub txtFechaCobro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFechaCobro.LostFocus
        txtFechaCobro.Text = formatoCortoFecha(txtFechaCobro.Text, Date.Now.Year)
    End Sub

    Private Sub frmSoporteIngresosRecibo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
