' Lets the user settle one pending payment entry (id in lbId, amount in lbImporteOrigen) against
' received-invoice entries still open in cont_apuntes. cargarFacturasPendientes fills lvFacturas.
' Clicking a row moves it to lvIncidencia, and a left mouse-up moves it back in date and document
' order. After each move both totals and the remaining amount are recomputed. The two lists share
' one column layout (id, date, document, supplier or concept, positive amount, subaccount id),
' which the total and move routines read by position. Accept appears only when the chosen invoices
' add up exactly to the payment; it then replaces the pending entry with one line per invoice and
' may store a concept-to-subaccount rule for the bank.
Imports System
Imports System.Data
Imports MySql.Data
Imports MySql.Data.Types
Imports MySql.Data.MySqlClient

Public Class frmEditarIncidenciaPagoFacturas
    ''' <summary>
    ''' Index into the current search result set that buscarFactura highlights; any filter change
    ''' resets it to 0 and btnBuscarSiguiente advances it.
    ''' </summary>
    Dim filaBusqueda As Integer = 0

    'Actividades
    Friend Sub cargarActividades(ByVal todos As Boolean)
        Dim dtDatosActividades As DataTable = modFunciones_comunes.cargarActividades(todos)

        txtActividad.DataSource = dtDatosActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"

        ' Preselects the first activity flagged principal; if none is flagged, the combo keeps the
        ' selection the binding gave it.
        For fila = 0 To dtDatosActividades.Rows.Count - 1
            If dtDatosActividades.Rows(fila)("principal") Then
                txtActividad.SelectedValue = dtDatosActividades.Rows(fila)("id")
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Lists entries from received invoices with linea=0 that are not yet matched (idcontejo=0),
    ''' oldest first, then by document. Stored amounts are negated for display, so a stored -120
    ''' shows as 120, and the list total is refreshed at the end.
    ''' </summary>
    Friend Sub cargarFacturasPendientes()
        lvFacturas.Items.Clear()

        Dim consulta As String = "SELECT cont_apuntes.id, cont_asientos.fecha, cont_asientos.documento, CONCAT(gast_proveedores.cif,' ',gast_proveedores.nombre,' ', gast_proveedores.apellido1,' ', gast_proveedores.apellido2) sujeto, cont_apuntes.importe, cont_subcuentas.concepto, cont_apuntes.idsubcuenta FROM cont_asientos LEFT JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento LEFT JOIN gast_proveedores ON cont_asientos.idsujeto=gast_proveedores.id JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.origen='Fact. Recibida' AND cont_apuntes.linea=0 AND cont_apuntes.idcontejo=0 ORDER BY cont_asientos.fecha ASC, cont_asientos.documento ASC"
        Dim dtFacturas As DataTable = consultar(consulta, bdEmpresaServer)

        For fila = 0 To dtFacturas.Rows.Count - 1
            With lvFacturas
                .Items.Add(dtFacturas.Rows(fila)("id"))
                .Items(fila).SubItems.Add(dtFacturas.Rows(fila)("fecha"))
                .Items(fila).SubItems.Add(dtFacturas.Rows(fila)("documento"))

                ' When there is no supplier, or any concatenated supplier field is NULL, MySQL's
                ' CONCAT yields NULL, so the subaccount concept is shown instead.
                If Not IsDBNull(dtFacturas.Rows(fila)("sujeto")) Then
                    .Items(fila).SubItems.Add(dtFacturas.Rows(fila)("sujeto"))
                Else
                    .Items(fila).SubItems.Add(dtFacturas.Rows(fila)("concepto"))
                End If
                .Items(fila).SubItems.Add(FormatNumber(-dtFacturas.Rows(fila)("importe")))
                .Items(fila).SubItems.Add(dtFacturas.Rows(fila)("idsubcuenta"))
            End With
        Next

        calcularTotalFacturas()
    End Sub

    ''' <summary>
    ''' Moves the clicked invoice unchanged to the end of the incident list and removes it from
    ''' lvFacturas. Both totals are then recomputed, so lbImporte and the balance colouring follow.
    ''' It reads the first selected index, so it relies on the click having selected a row.
    ''' </summary>
    Private Sub lvFacturas_Click(sender As Object, e As EventArgs) Handles lvFacturas.Click
        Dim indice As Integer = lvFacturas.SelectedIndices(0)
        Dim id As Integer = lvFacturas.Items(indice).Text
        Dim fecha As String = lvFacturas.Items(indice).SubItems(1).Text
        Dim documento As String = lvFacturas.Items(indice).SubItems(2).Text
        Dim sujeto As String = lvFacturas.Items(indice).SubItems(3).Text
        Dim importe As String = lvFacturas.Items(indice).SubItems(4).Text
        Dim idSubcuenta As String = lvFacturas.Items(indice).SubItems(5).Text

        ' The new row's index equals the old count, which lets SubItems be added by index right
        ' after Items.Add.
        Dim indArticulos As Integer = lvIncidencia.Items.Count
        With lvIncidencia
            .Items.Add(id)
            .Items(indArticulos).SubItems.Add(fecha)
            .Items(indArticulos).SubItems.Add(documento)
            .Items(indArticulos).SubItems.Add(sujeto)
            .Items(indArticulos).SubItems.Add(importe)
            .Items(indArticulos).SubItems.Add(idSubcuenta)
            .Refresh()
        End With

        calcularTotalIncidencia()

        lvFacturas.Items.RemoveAt(indice)
        lvFacturas.Refresh()

        calcularTotalFacturas()
    End Sub

    ''' <summary>
    ''' Sums column 4 of the incident rows and shows what is still to allocate. With a payment of
    ''' 500 and invoices of 200 and 250, the total is 450 and lbImporte shows 50. Setting
    ''' lbTotalIncidencia fires its TextChanged handler, which decides whether Accept is shown.
    ''' </summary>
    Private Sub calcularTotalIncidencia()
        Dim total As Double = 0

        For fila = 0 To lvIncidencia.Items.Count - 1
            Dim importe As Double = lvIncidencia.Items(fila).SubItems(4).Text
            total = total + importe
        Next

        lbTotalIncidencia.Text = FormatNumber(total)
        lbImporte.Text = FormatNumber((lbImporteOrigen.Text - total))
    End Sub

    ''' <summary>
    ''' Same sum over lvFacturas, used only for display.
    ''' </summary>
    Private Sub calcularTotalFacturas()
        Dim total As Double = 0

        For fila = 0 To lvFacturas.Items.Count - 1
            Dim importe As Double = lvFacturas.Items(fila).SubItems(4).Text
            total = total + importe
        Next

        lbTotalFacturas.Text = FormatNumber(total)
    End Sub

    Private Sub lvIncidencia_MouseUp(sender As Object, e As MouseEventArgs) Handles lvIncidencia.MouseUp
        If lvIncidencia.SelectedIndices.Count = 0 Then Exit Sub

        ' Any button but the right one, over a selected row, sends that row back to lvFacturas;
        ' right-clicks change nothing here.
        If Not e.Button = MouseButtons.Right Then
            Dim indice As Integer = lvIncidencia.SelectedIndices(0)
            Dim id As Integer = lvIncidencia.Items(indice).Text
            Dim fecha As String = lvIncidencia.Items(indice).SubItems(1).Text
            Dim numero As String = lvIncidencia.Items(indice).SubItems(2).Text
            Dim cliente As String = lvIncidencia.Items(indice).SubItems(3).Text
            Dim importe As String = lvIncidencia.Items(indice).SubItems(4).Text
            Dim idSubcuenta As String = lvIncidencia.Items(indice).SubItems(5).Text

            ' The row is first appended, then moved to its sorted slot below.
            Dim indSeleccion As Integer = lvFacturas.Items.Count
            With lvFacturas
                .Items.Add(id)
                .Items(indSeleccion).SubItems.Add(fecha)
                .Items(indSeleccion).SubItems.Add(numero)
                .Items(indSeleccion).SubItems.Add(cliente)
                .Items(indSeleccion).SubItems.Add(importe)
                .Items(indSeleccion).SubItems.Add(idSubcuenta)
            End With

            'ordena insertando por fecha y numero la factura eliminada
            Dim fila As Integer = 0
            ' Finds the first row dated later than the returned invoice, or on the same date with
            ' a document text that sorts after it as a string. The appended row never matches
            ' itself, so if no earlier row matches, fila stays on it and the row remains last.
            ' Example: with rows dated 01/03 and 05/03, returning one dated 03/03 stops at index 1
            ' and lands between them.
            For i = 0 To lvFacturas.Items.Count - 1
                fila = i
                If (CDate(fecha) = CDate(lvFacturas.Items(fila).SubItems(1).Text) AndAlso numero < lvFacturas.Items(fila).SubItems(2).Text) OrElse CDate(fecha) < CDate(lvFacturas.Items(fila).SubItems(1).Text) Then
                    Exit For
                End If
            Next

            ' The appended row is always last and fila never points past it, so removing it before
            ' inserting keeps the target index valid.
            Dim fila2 As ListViewItem = lvFacturas.Items(indSeleccion)
            lvFacturas.Items.RemoveAt(fila2.Index)
            lvFacturas.Items.Insert(fila, fila2)
            lvFacturas.Focus()
            lvFacturas.Items(fila).Selected = True

            calcularTotalFacturas()

            ' indice still points at the right row because lvIncidencia has not changed since it
            ' was read.
            lvIncidencia.Items.RemoveAt(indice)
            lvIncidencia.Refresh()

            calcularTotalIncidencia()
        End If
    End Sub

    ''' <summary>
    ''' Compares the two parsed amounts exactly. Accept is shown and the labels turn green only when
    ''' the invoices add up to the payment; any difference, even one cent, hides it. Nothing happens
    ''' while lbImporteOrigen is empty.
    ''' </summary>
    Private Sub lbTotalIncidencia_TextChanged(sender As Object, e As EventArgs) Handles lbTotalIncidencia.TextChanged
        If lbImporteOrigen.Text <> "" Then
            'cambia color dependiendo si esta descuadrado o no
            If CDbl(lbImporteOrigen.Text) = CDbl(lbTotalIncidencia.Text) Then
                lbFecha.ForeColor = Color.ForestGreen
                lbConcepto.ForeColor = Color.ForestGreen
                lbImporte.ForeColor = Color.ForestGreen
                lbImporteOrigen.ForeColor = Color.ForestGreen
                btnAceptar.Visible = True
            Else
                lbFecha.ForeColor = Color.Red
                lbConcepto.ForeColor = Color.Red
                lbImporte.ForeColor = Color.Red
                lbImporteOrigen.ForeColor = Color.Red
                btnAceptar.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Normalises the typed date through formatoCortoFecha with the current year, then restarts the
    ''' search from its first hit.
    ''' </summary>
    Private Sub txtBuscarFecha_LostFocus(sender As Object, e As EventArgs) Handles txtBuscarFecha.LostFocus
        txtBuscarFecha.Text = formatoCortoFecha(txtBuscarFecha.Text(), Date.Now.Year)

        filaBusqueda = 0
        buscarFactura()
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscarProveedor.TextChanged,
        txtBuscarNumero.TextChanged, txtBuscarImporte.TextChanged

        ' A change to the supplier, number or amount filter restarts the search at the first hit.
        filaBusqueda = 0
        buscarFactura()
    End Sub

    ''' <summary>
    ''' Prefills the amount filter with the amount still unallocated, so the search looks for
    ''' invoices that could close the gap.
    ''' </summary>
    Private Sub txtBuscarImporte_GotFocus(sender As Object, e As EventArgs) Handles txtBuscarImporte.GotFocus
        If txtBuscarImporte.Text = "" Then
            txtBuscarImporte.Text = lbImporte.Text
        End If
    End Sub

    ''' <summary>
    ''' Runs the open-invoice query with the filters that are filled in, then highlights the result
    ''' at position filaBusqueda in lvFacturas and scrolls to it. Sort keys are appended in the
    ''' fixed order date, number, supplier, amount, so the earliest filled filter decides the main
    ''' sort.
    ''' </summary>
    Private Sub buscarFactura()
        Dim orderBy As String = ""

        Dim strFecha As String = ""
        If Not txtBuscarFecha.Text = "" Then
            strFecha = "And cont_asientos.fecha>='" + formatoFechaDb(CDate(txtBuscarFecha.Text)) + "'"
            If orderBy = "" Then orderBy = "ORDER BY " Else orderBy = orderBy + ", "
            orderBy = orderBy + "cont_asientos.fecha ASC, cont_asientos.documento ASC"
        End If

        Dim strNumero As String = ""
        If Not txtBuscarNumero.Text = "" Then
            strNumero = "AND cont_asientos.documento LIKE '%" + MySqlHelper.EscapeString(txtBuscarNumero.Text) + "%'"
            If orderBy = "" Then orderBy = "ORDER BY " Else orderBy = orderBy + ", "
            orderBy = orderBy + "cont_asientos.documento ASC, cont_asientos.fecha ASC"
        End If

        Dim strProveedor As String = ""
        If Not txtBuscarProveedor.Text = "" Then
            strProveedor = "AND CONCAT(gast_proveedores.cif,' ',gast_proveedores.nombre,' ', gast_proveedores.apellido1,' ', gast_proveedores.apellido2) LIKE '%" + MySqlHelper.EscapeString(txtBuscarProveedor.Text) + "%'"
            If orderBy = "" Then orderBy = "ORDER BY " Else orderBy = orderBy + ", "
            orderBy = orderBy + "CONCAT(gast_proveedores.cif,' ',gast_proveedores.nombre,' ', gast_proveedores.apellido1,' ', gast_proveedores.apellido2) ASC, cont_asientos.fecha ASC, cont_asientos.documento ASC"
        End If

        Dim strImporte As String = ""
        If Not txtBuscarImporte.Text = "" Then
            Try
                ' The typed value is lowered by 0,02 and negated, because stored amounts are
                ' negative. Typing 100,00 gives importe <= -99,98, which matches invoices of 99,98
                ' and above in absolute value, and the DESC sort puts those nearest the target
                ' first. Text-to-number conversions use the current culture, matching the comma
                ' the KeyPress handler inserts.
                Dim importe As Double = txtBuscarImporte.Text
                importe = importe - "0,02"
                strImporte = "And cont_apuntes.importe<='" + formatoDecimalDb(FormatNumber(-importe)) + "'"
                If orderBy = "" Then orderBy = "ORDER BY " Else orderBy = orderBy + ", "
                orderBy = orderBy + "cont_apuntes.importe DESC, cont_asientos.fecha ASC, cont_asientos.documento ASC"
            Catch ex As Exception
                MsgBox("Importe no valido", MsgBoxStyle.Information, "Aviso")
                txtBuscarImporte.Text = ""
                txtBuscarImporte.Select()
                Exit Sub
            End Try
        End If

        Dim strActividad As String = ""
        ' An activity value of 0 applies no activity filter.
        If txtActividad.SelectedValue <> 0 Then
            strActividad = "AND cont_asientos.idactividad=" & txtActividad.SelectedValue & ""
        End If

        Dim consulta As String = "SELECT cont_apuntes.id, cont_asientos.fecha, cont_asientos.documento, CONCAT(gast_proveedores.cif,'  ',gast_proveedores.nombre,' ', gast_proveedores.apellido1,' ', gast_proveedores.apellido2) sujeto, cont_apuntes.importe FROM cont_asientos LEFT JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento LEFT JOIN gast_proveedores ON cont_asientos.idsujeto=gast_proveedores.id WHERE cont_asientos.origen='Fact. Recibida' " + strActividad + " AND cont_apuntes.linea=0 AND cont_apuntes.idcontejo=0 " + strFecha + " " + strNumero + " " + strProveedor + " " + strImporte + " " + orderBy + ""
        Dim dtDatosFacturas As DataTable = consultar(consulta, bdEmpresaServer)

        ' If filaBusqueda is past the last result, it returns before touching any highlight.
        If dtDatosFacturas.Rows.Count - 1 < filaBusqueda Then Exit Sub

        ' Clears the previous highlight before marking the new one. Results already moved to
        ' lvIncidencia are not in lvFacturas, so for them nothing ends up highlighted.
        For fila = 0 To lvFacturas.Items.Count - 1
            lvFacturas.Items(fila).BackColor = Color.White
        Next

        For fila = 0 To lvFacturas.Items.Count - 1
            If lvFacturas.Items(fila).Text() = dtDatosFacturas.Rows(filaBusqueda)("id") Then
                lvFacturas.EnsureVisible(fila)
                lvFacturas.Items(fila).BackColor = Color.GreenYellow
                Exit Sub
            End If
        Next

    End Sub

    Private Sub frmEditarIncidenciaPagoFacturas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Disposing on close discards the list contents and filters along with the form.
        Me.Dispose()
    End Sub

    Private Sub txtBuscarImporte_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtBuscarImporte.KeyPress
        ' A typed '.' is swallowed and replaced by a comma sent as a keystroke, so the field
        ' always uses a comma decimal separator.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        ' Any key other than digits, '.', ',', '-' and backspace is discarded.
        If InStr(1, "0123456789.,-" & vbBack, e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub btnBuscarSiguiente_Click(sender As Object, e As EventArgs) Handles btnBuscarSiguiente.Click
        If lvFacturas.SelectedItems.Count > 0 Then
            Dim indice As Integer = lvFacturas.SelectedIndices(0)
        End If

        ' Moves to the next hit. Past the last one, buscarFactura changes nothing and the previous
        ' highlight stays.
        filaBusqueda = filaBusqueda + 1
        buscarFactura()
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        'Elimina apunte pendiente
        Dim idApunte As Integer = lbId.Text
        ' The asiento id is read before the DELETE below, because the pending entry is gone
        ' afterwards. Each incident row then becomes a new line in that same asiento, with the
        ' pending concept and the row's displayed amount.
        Dim idAsientoIncidencia As Integer = consultar("SELECT * FROM cont_apuntes WHERE id = " & idApunte & "", bdEmpresaServer).Rows(0)("idasiento")
        Dim conceptoPeque As String = lbConcepto.Text

        execSql("DELETE FROM cont_apuntes WHERE id = " & idApunte & "", bdEmpresaServer)

        For fila = 0 To lvIncidencia.Items.Count - 1
            'Inserta lineas incidencia
            Dim idApunteIncidencia As Integer = CType(lvIncidencia.Items(fila).Text, Integer)
            Dim apunteIncidencia As DataRow = consultar("SELECT * FROM cont_apuntes WHERE id=" & idApunteIncidencia & "", bdEmpresaServer).Rows(0)
            Dim idSubcuenta As Integer = apunteIncidencia("idsubcuenta")
            Dim importeLinea As String = formatoDecimalDb(lvIncidencia.Items(fila).SubItems(4).Text)
            Dim idContejo As Integer = 0

            ' A row whose amount was not edited (stored amount equals minus the displayed one,
            ' e.g. -120 against 120) counts as fully paid. Both the new line and the invoice entry
            ' get idcontejo set to the invoice entry's id, which drops it from later pending
            ' lists. An edited, partial amount leaves idcontejo at 0, so the invoice still appears
            ' as pending.
            If FormatNumber(apunteIncidencia("importe")) = -lvIncidencia.Items(fila).SubItems(4).Text Then
                idContejo = idApunteIncidencia

                'marca apunte factura como aplicada
                execSql("UPDATE cont_apuntes SET idcontejo=" & idContejo & " WHERE id=" & idApunteIncidencia & "", bdEmpresaServer)
            End If

            execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta,  concepto, importe, idcontejo) VALUES (" & idAsientoIncidencia & ", " & idSubcuenta & ",  '" & MySqlHelper.EscapeString(conceptoPeque) & "', '" & importeLinea & "', " & idContejo & ") ", bdEmpresaServer)
        Next

        ' If every incident row shares the first row's subaccount, the uppercased concept is
        ' passed through EncontrarCoincidenciaCadena against each supplier text in turn. A mix of
        ' subaccounts empties it, so no rule is stored.
        conceptoPeque = conceptoPeque.ToUpper

        Dim idCuentaProveedor As Integer = lvIncidencia.Items(0).SubItems(5).Text
        For fila = 0 To lvIncidencia.Items.Count - 1
            If idCuentaProveedor = lvIncidencia.Items(fila).SubItems(5).Text Then
                Dim cuentaProveedor As String = lvIncidencia.Items(fila).SubItems(3).Text.ToUpper
                conceptoPeque = EncontrarCoincidenciaCadena(conceptoPeque, cuentaProveedor)
            Else
                conceptoPeque = ""
                Exit For
            End If
        Next

        ' A rule linking this bank subaccount and concept to the supplier subaccount is stored
        ' only when a treasury subaccount is known, the remaining concept is longer than 10
        ' characters and that bank/concept pair is not already recorded.
        If lbIdSubcuentaTesoreria.Text <> "" Then
            If conceptoPeque.Length > 10 Then
                Dim dtLinea As DataTable = consultar("SELECT * FROM cont_importar_bancos_conceptos WHERE idsubcuentaBanco=" & lbIdSubcuentaTesoreria.Text & " And concepto='" & MySqlHelper.EscapeString(conceptoPeque) & "'", bdEmpresaServer)
                If dtLinea.Rows.Count = 0 Then
                    execSql("INSERT INTO cont_importar_bancos_conceptos (idsubcuentaBanco, concepto, idsubcuenta) VALUES (" & lbIdSubcuentaTesoreria.Text & ", '" & MySqlHelper.EscapeString(conceptoPeque) & "', " & idCuentaProveedor & ")", bdEmpresaServer)
                End If
            End If
        End If

        Me.Dispose()
    End Sub

    Private Sub btnEditarImporteIncidencia_Click(sender As Object, e As EventArgs) Handles btnEditarImporteIncidencia.Click
        ' Opens the line editor for the selected incident row and passes its index in lbFila. The
        ' amount is prefilled with the row amount plus the remaining balance, so keeping it
        ' balances the payment: a row of 250 with 50 unallocated starts at 300, and with -30
        ' remaining it starts at 220.
        If lvIncidencia.SelectedIndices.Count = 0 Then Exit Sub
        Dim indArticulo As Integer = lvIncidencia.SelectedIndices(0)
        With frmEditarIncidenciaPagoFactura
            .lbFila.Text = indArticulo
            .txtFecha.Text = lvIncidencia.Items(indArticulo).SubItems(1).Text
            .txtNumero.Text = lvIncidencia.Items(indArticulo).SubItems(2).Text
            .txtProveedor.Text = lvIncidencia.Items(indArticulo).SubItems(3).Text
            Dim importeDevuelto As Double = lvIncidencia.Items(indArticulo).SubItems(4).Text
            .txtImporte.Text = importeDevuelto + lbImporte.Text
            .ShowDialog()

            ' Recomputed after the modal dialog closes, so any change made to the list while it
            ' was open is counted.
            calcularTotalIncidencia()
        End With
    End Sub

    ''' <summary>
    ''' Sends the pending entry to the incident-notification dialog with a preset reason and
    ''' destination, then disposes this form once that dialog closes, whatever its outcome.
    ''' </summary>
    Private Sub btnIncidencia_Click(sender As Object, e As EventArgs) Handles btnIncidencia.Click
        With frmExtratoCuentaIncidencia
            .idApunte = lbId.Text
            .lbIncidencias.Text = "1 incidencia seleccionadas a notificar"
            .txtMotivos.Text = "Factura no encontrada, solicitar duplicado de factura recibida"
            .lbDestino.Text = "pago_factura"
            .cargarConceptos()
            .ShowDialog()

            Me.Dispose()
        End With
    End Sub

End Class
