''' <summary>
''' A form for matching a received payment against issued invoices. lvFacturas lists invoice entries
''' that are still open. Clicking a row moves it into lvIncidencia, and a left mouse-up on an
''' lvIncidencia row moves it back into date/number order. Every move recomputes both totals. The
''' remainder against lbImporteOrigen is shown in lbImporte, and when the selection exceeds that
''' amount, the rows that could explain the excess are painted red. The search boxes re-query the
''' database and highlight one matching row at a time through filaBusqueda. btnAceptar rewrites the
''' payment's entry lines from the selection. lbId, lbImporteOrigen, lbFecha, lbConcepto and
''' lbSubcuentaOrigen are read here but never set, so they must hold values beforehand.
''' </summary>
Public Class frmEditarIncidenciaCobroFacturas
    ''' <summary>
    ''' Excess amount that BuscarCombinaciones tries to reach; set by calcularTotalIncidencia just
    ''' before each search.
    ''' </summary>
    Dim sumaObjetivo As Double
    ''' <summary>
    ''' Union of every lvIncidencia row that belongs to at least one subset summing to sumaObjetivo;
    ''' these rows are painted red.
    ''' </summary>
    Dim filasQueSuma As New List(Of ListViewItem)

    ''' <summary>
    ''' Zero-based index into the result set of the current search; reset to 0 whenever a criterion
    ''' changes and incremented by btnBuscarSiguiente.
    ''' </summary>
    Dim filaBusqueda As Integer = 0


    Friend Sub cargarActividades(todos As Boolean)
    End Sub

    'para el cobro de facturas, buscar estas en ingresos de clientes 
    Friend Sub cargarFacturasPendientes()
        Me.lvFacturas.Items.Clear()

        Dim filtro As String = ""

        Dim dtPuntes As DataTable = consultar("SELECT cont_apuntes.id, cont_asientos.fecha, cont_asientos.documento, CONCAT(ing_clientes.cif,'  ',ing_clientes.nombre,' ', ing_clientes.apellido1,' ', ing_clientes.apellido2) sujeto, cont_apuntes.importe FROM cont_asientos LEFT JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento LEFT JOIN ing_clientes ON cont_asientos.idsujeto=ing_clientes.id WHERE cont_asientos.origen='Fact. Expedida' " & filtro & " AND cont_apuntes.linea=0 AND cont_apuntes.idcontejo=0 ORDER BY cont_asientos.fecha ASC, cont_asientos.documento ASC", bdEmpresaServer)

        For i As Integer = 0 To dtPuntes.Rows.Count - 1
            With Me.lvFacturas
                ' Items(i) matches table row i only because the list was cleared above.
                .Items.Add(dtPuntes.Rows(i)("id"))
                .Items(i).SubItems.Add(dtPuntes.Rows(i)("fecha"))
                .Items(i).SubItems.Add(dtPuntes.Rows(i)("documento"))
                If Not IsDBNull(dtPuntes.Rows(i)("sujeto")) Then
                    .Items(i).SubItems.Add(dtPuntes.Rows(i)("sujeto"))
                Else
                    .Items(i).SubItems.Add("")
                End If

                ' The amount is kept as FormatNumber text and parsed back with CDbl by the totals,
                ' so it must stay in the current culture's number format.
                .Items(i).SubItems.Add(FormatNumber(dtPuntes.Rows(i)("importe")))
            End With
        Next
        calcularTotalFacturas()
    End Sub

    Private Sub lvFacturas_Click(sender As Object, e As EventArgs) Handles lvFacturas.Click
        ' The clicked row is copied with the same column layout and then removed, so an invoice
        ' sits in only one of the two lists at a time.
        Dim id As Integer = Me.lvFacturas.SelectedIndices(0)

        Dim idFactura As Integer = CInt(Me.lvFacturas.Items(id).Text)
        Dim fecha As String = Me.lvFacturas.Items(id).SubItems(1).Text
        Dim numero As String = Me.lvFacturas.Items(id).SubItems(2).Text
        Dim cliente As String = Me.lvFacturas.Items(id).SubItems(3).Text
        Dim importe As String = Me.lvFacturas.Items(id).SubItems(4).Text
        With Me.lvIncidencia
            ' Add appends, so the new item will get index Items.Count.
            Dim fila As Integer = .Items.Count
            .Items.Add(idFactura)
            .Items(fila).SubItems.Add(fecha)
            .Items(fila).SubItems.Add(numero)
            .Items(fila).SubItems.Add(cliente)
            .Items(fila).SubItems.Add(importe)
            .Refresh()
            calcularTotalIncidencia()
        End With

        Me.lvFacturas.Items.RemoveAt(id)
        Me.lvFacturas.Refresh()

        calcularTotalFacturas()
    End Sub

    ''' <summary>
    ''' Sums column 4 of the selection and sets lbImporte to origin minus total. Example: origin 100
    ''' with rows 40, 15 and 60 gives a total of 115 and lbImporte −15. The target becomes 15, so
    ''' the 15 row turns red.
    ''' </summary>
    Private Sub calcularTotalIncidencia()
        Dim total As Double = 0
        For i As Integer = 0 To Me.lvIncidencia.Items.Count - 1
            Dim importe As Double = CDbl(Me.lvIncidencia.Items(i).SubItems(4).Text)
            total += importe
        Next
        Me.lbTotalIncidencia.Text = FormatNumber(total)

        ' lbImporteOrigen must contain a number here or CDbl throws.
        Me.lbImporte.Text = FormatNumber(CDbl(Me.lbImporteOrigen.Text) - total)


        If Not Me.lbImporte.Text = "" Then
            Dim totalDiferencia As Double = CDbl(Me.lbImporte.Text)
            ' The subset search runs only when the selection is over the origin; otherwise rows
            ' keep whatever colour the previous search gave them.
            If totalDiferencia < 0 Then
                sumaObjetivo = -totalDiferencia
                ' Results accumulate across all matching subsets, so they are cleared before a new
                ' search.
                filasQueSuma.Clear()

                BuscarCombinaciones(0, 0, New List(Of ListViewItem)())

                For Each fila As ListViewItem In Me.lvIncidencia.Items
                    If Not filasQueSuma.Contains(fila) Then
                        fila.BackColor = Color.White
                    Else
                        fila.BackColor = Color.Red
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tries every include/exclude choice for the rows from indice onward, accepting sums within
    ''' ±0.02 of the target. The worst case is 2^n branches for n rows. Edge case: if the target is
    ''' 0.02 or less, the empty combination matches on the first call and no row is marked.
    ''' </summary>
    Private Sub BuscarCombinaciones(indice As Integer, sumaActual As Double, combinacionActual As List(Of ListViewItem))
        ' The match test comes before the end-of-list test, so a subset completed by the last row
        ' is still recorded. After a match the subset is not extended further.
        If sumaActual >= sumaObjetivo - 0.02 And sumaActual <= sumaObjetivo + 0.02 Then
            ' Si la suma actual coincide con el objetivo, agregar la combinación actual a la lista de combinaciones que suman el objetivo
            For Each fila As ListViewItem In combinacionActual
                If Not filasQueSuma.Contains(fila) Then
                    filasQueSuma.Add(fila)
                End If
            Next
            Return
        ElseIf indice >= Me.lvIncidencia.Items.Count OrElse sumaActual > sumaObjetivo + 0.02 Then
            ' Si llegamos al final de la lista o la suma actual es mayor que el objetivo, terminar la búsqueda
            Return
        End If

        Dim filaActual As ListViewItem = Me.lvIncidencia.Items(indice)
        ' Double.Parse uses the current culture, the same one FormatNumber used to produce the
        ' text.
        Dim valor As Double = Double.Parse(filaActual.SubItems(4).Text)

        ' Probar incluyendo el valor de la fila en la combinación actual
        combinacionActual.Add(filaActual)
        ' combinacionActual is one shared list; removing the row after the include branch restores
        ' it for the exclude branch.
        BuscarCombinaciones(indice + 1, sumaActual + valor, combinacionActual)
        combinacionActual.Remove(filaActual)

        ' Probar sin incluir el valor de la fila en la combinación actual
        BuscarCombinaciones(indice + 1, sumaActual, combinacionActual)
    End Sub

    ''' <summary>
    ''' Totals whatever remains in lvFacturas.
    ''' </summary>
    Private Sub calcularTotalFacturas()
        Dim total As Double = 0
        For i As Integer = 0 To Me.lvFacturas.Items.Count - 1
            Dim importe As Double = CDbl(Me.lvFacturas.Items(i).SubItems(4).Text)
            total += importe
        Next
        Me.lbTotalFacturas.Text = FormatNumber(total)
    End Sub

    Private Sub lvIncidencia_MouseUp(sender As Object, e As MouseEventArgs) Handles lvIncidencia.MouseUp
        ' Right clicks and mouse-ups without a selection are ignored.
        If Me.lvIncidencia.SelectedIndices.Count = 0 Or e.Button = MouseButtons.Right Then Exit Sub
        Dim id As Integer = Me.lvIncidencia.SelectedIndices(0)

        Dim idFactura As Integer = CInt(Me.lvIncidencia.Items(id).Text)
        Dim fecha As String = Me.lvIncidencia.Items(id).SubItems(1).Text
        Dim numero As String = Me.lvIncidencia.Items(id).SubItems(2).Text
        Dim cliente As String = Me.lvIncidencia.Items(id).SubItems(3).Text
        Dim importe As String = Me.lvIncidencia.Items(id).SubItems(4).Text


        ' The row is first appended at filaFin and then moved to its sorted position.
        Dim filaFin As Integer = Me.lvFacturas.Items.Count
        With Me.lvFacturas
            .Items.Add(idFactura)
            .Items(filaFin).SubItems.Add(fecha)
            .Items(filaFin).SubItems.Add(numero)
            .Items(filaFin).SubItems.Add(cliente)
            .Items(filaFin).SubItems.Add(importe)

            ' Encontrar la posición de inserción para mantener el orden
            Dim j As Integer = 0
            ' Stops at the first row with a later date, or with the same date and a greater
            ' document number. Example: existing rows (01/03,F1), (05/03,F3), (07/03,F2); moving
            ' (05/03,F2) stops at index 1. If nothing qualifies, the loop reaches the appended row
            ' itself and j stays at filaFin.
            For i As Integer = 0 To .Items.Count - 1
                j = i
                ' Dates are parsed from subitem text with CDate; document numbers are compared as
                ' text, character by character.
                If (CDate(fecha) = CDate(.Items(j).SubItems(1).Text) AndAlso numero < .Items(j).SubItems(2).Text) OrElse (CDate(fecha) < CDate(.Items(j).SubItems(1).Text)) Then
                    Exit For
                End If
            Next

            Dim nuevaFila As ListViewItem = .Items(filaFin)
            ' After RemoveAt, inserting at j = filaFin simply appends again, so the no-match case
            ' is handled.
            .Items.RemoveAt(nuevaFila.Index)
            .Items.Insert(j, nuevaFila)
            .Focus()
            ' The returned row is selected and the list focused so the user sees where it landed.
            .Items(j).Selected = True

            calcularTotalFacturas()

            ' Eliminar la fila de la incidencia
            Me.lvIncidencia.Items.RemoveAt(id)

            Me.lvIncidencia.Refresh()
            ' The incidence total is recomputed after the row is removed, which also refreshes the
            ' red subset marks.
            calcularTotalIncidencia()
        End With
    End Sub

    ''' <summary>
    ''' Fires whenever calcularTotalIncidencia writes the total. Headers turn green only when the
    ''' allocated total equals the origin exactly and red otherwise.
    ''' </summary>
    Private Sub lbTotalIncidencia_TextChanged(sender As Object, e As EventArgs) Handles lbTotalIncidencia.TextChanged
        If Not Me.lbImporteOrigen.Text = "" Then
            If CDbl(Me.lbImporteOrigen.Text) = CDbl(Me.lbTotalIncidencia.Text) Then
                Me.lbFecha.ForeColor = Color.ForestGreen
                Me.lbConcepto.ForeColor = Color.ForestGreen
                Me.lbImporte.ForeColor = Color.ForestGreen
                Me.lbImporteOrigen.ForeColor = Color.ForestGreen
            Else
                Me.lbFecha.ForeColor = Color.Red
                Me.lbConcepto.ForeColor = Color.Red
                Me.lbImporte.ForeColor = Color.Red
                Me.lbImporteOrigen.ForeColor = Color.Red
            End If
        End If

    End Sub

    Private Sub txtBuscarFecha_LostFocus(sender As Object, e As EventArgs) Handles txtBuscarFecha.LostFocus
        ' The typed date is normalised through formatoCortoFecha with the current year, then the
        ' search restarts at the first result.
        Me.txtBuscarFecha.Text = formatoCortoFecha(Me.txtBuscarFecha.Text, Date.Now.Year)
        Me.filaBusqueda = 0
        buscarFactura()
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscarCliente.TextChanged, txtBuscarNumero.TextChanged, txtBuscarImporte.TextChanged
        Me.filaBusqueda = 0
        buscarFactura()
    End Sub

    ''' <summary>
    ''' Builds optional filters from the four boxes. order collects sort keys in a fixed sequence
    ''' (date, number, customer, amount), so the first filled box dominates the ordering. The result
    ''' at filaBusqueda is then looked up in lvFacturas, scrolled into view and highlighted. Because
    ''' the query still returns invoices already moved to lvIncidencia, such a result leaves every
    ''' row white.
    ''' </summary>
    Friend Sub buscarFactura()
        Dim order As String = ""
        Dim filtroFechaDesde As String = ""
        If Not Me.txtBuscarFecha.Text = "" Then
            ' The date box works as a "from" date, not an exact match.
            filtroFechaDesde = "And cont_asientos.fecha>='" & formatoFechaDb(CDate(Me.txtBuscarFecha.Text)) & "'"
            If order = "" Then
                order = "ORDER BY "
            Else
                order &= ", "
            End If
            order &= "cont_asientos.fecha ASC, cont_asientos.documento ASC"
        End If
        Dim filtroNumero As String = ""
        If Not Me.txtBuscarNumero.Text = "" Then
            ' Backslashes and quotes are doubled so the typed text stays inside the LIKE literal.
            filtroNumero = "AND cont_asientos.documento LIKE '%" & Me.txtBuscarNumero.Text.Replace("\", "\\").Replace("'", "''") & "%'"
            If order = "" Then
                order = "ORDER BY "
            Else
                order &= ", "
            End If
            order &= "cont_asientos.documento ASC, cont_asientos.fecha ASC"
        End If
        Dim filtroCliente As String = ""
        If Not Me.txtBuscarCliente.Text = "" Then
            filtroCliente = "AND CONCAT(ing_clientes.cif,' ',ing_clientes.nombre,' ', ing_clientes.apellido1,' ', ing_clientes.apellido2) LIKE '%" & Me.txtBuscarCliente.Text.Replace("\", "\\").Replace("'", "''") & "%'"
            If order = "" Then
                order = "ORDER BY "
            Else
                order &= ", "
            End If
            order &= "CONCAT(ing_clientes.cif,' ',ing_clientes.nombre,' ', ing_clientes.apellido1,' ', ing_clientes.apellido2) ASC, cont_asientos.fecha ASC, cont_asientos.documento ASC"
        End If

        Dim filtroImporte As String = ""
        Try
            If Not Me.txtBuscarImporte.Text = "" Then
                Dim importeIn As Double = CDbl(Me.txtBuscarImporte.Text)
                ' The amount filter is a lower bound of typed minus 0,02 (parsed in the current
                ' culture). Sorted ascending by amount, the first result is the closest amount at
                ' or above it. Example: 125,50 filters amounts of at least 125,48.
                importeIn -= CDbl("0,02")
                filtroImporte = "And cont_apuntes.importe>='" & formatoDecimalDb(FormatNumber(importeIn)) & "'"
                If order = "" Then
                    order = "ORDER BY "
                Else
                    order &= ", "
                End If
                order &= "cont_apuntes.importe ASC, cont_asientos.fecha ASC, cont_asientos.documento ASC"
            End If
        Catch ex As Exception
            ' Clearing the box fires its TextChanged, which reruns the search without an amount
            ' filter.
            MsgBox("Importe erroneo", MsgBoxStyle.Information, "Aviso")
            Me.txtBuscarImporte.Text = ""
            Exit Sub
        End Try

        Dim filtro As String = ""

        Dim dtPuntes As DataTable = consultar("SELECT cont_apuntes.id, cont_asientos.fecha, cont_asientos.documento, CONCAT(ing_clientes.cif,' ',ing_clientes.nombre,' ', ing_clientes.apellido1,' ', ing_clientes.apellido2) sujeto, cont_apuntes.importe FROM cont_asientos LEFT JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento LEFT JOIN ing_clientes ON cont_asientos.idsujeto=ing_clientes.id WHERE cont_asientos.origen='Fact. Expedida' " & filtro & " AND cont_apuntes.linea=0 AND cont_apuntes.idcontejo=0 " & filtroFechaDesde & " " & filtroNumero & " " & filtroCliente & " " & filtroImporte & " " & order, bdEmpresaServer)

        ' Past the last result nothing changes, so the previous highlight stays.
        If dtPuntes.Rows.Count - 1 < Me.filaBusqueda Then
            Exit Sub
        End If

        ' Earlier highlights are cleared before the new one is painted.
        For j As Integer = 0 To Me.lvFacturas.Items.Count - 1
            Me.lvFacturas.Items(j).BackColor = Color.White
        Next
        For i As Integer = 0 To Me.lvFacturas.Items.Count - 1
            If Me.lvFacturas.Items(i).Text = dtPuntes.Rows(Me.filaBusqueda)("id") Then
                Me.lvFacturas.EnsureVisible(i)
                Me.lvFacturas.Items(i).BackColor = Color.GreenYellow
                Exit Sub
            End If
        Next
    End Sub

    Private Sub frmEditarIncidenciaCobroFacturas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' The form is disposed when closed rather than kept for reuse.
        Me.Dispose()
    End Sub

    Private Sub txtBuscarImporte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBuscarImporte.KeyPress
        ' A typed '.' is swallowed and a ',' is sent instead, so the decimal separator entered is
        ' a comma. Any character other than digits, '.', ',', '-' or backspace is then suppressed.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ChrW(0)
        End If
    End Sub

    Private Sub btnBuscarSiguiente_Click(sender As Object, e As EventArgs) Handles btnBuscarSiguiente.Click
        Dim id As Integer = 0
        If Me.lvFacturas.SelectedItems.Count > 0 Then
            id = Me.lvFacturas.SelectedIndices(0)
        End If

        ' The counter keeps growing past the end; buscarFactura simply ignores out-of-range
        ' values.
        Me.filaBusqueda += 1

        buscarFactura()
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim id As Integer = CInt(Me.lbId.Text)
        ' The payment entry's journal entry (asiento) is located through the entry id in lbId.
        Dim dtApunte As DataTable = consultar("SELECT cont_apuntes.*, cont_subcuentas.subcuenta FROM cont_apuntes JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_apuntes.id =" & id, bdEmpresaServer)
        Dim idAsiento As Integer = dtApunte.Rows(0)("idasiento")

        Dim concepto As String = Me.lbConcepto.Text.Replace("\", "\\").Replace("'", "''")

        ' Only the first three characters of lbSubcuentaOrigen select which lines of the asiento
        ' are replaced; the label needs at least three characters.
        Dim codigoSubcuenta As String = Me.lbSubcuentaOrigen.Text.Substring(0, 3)

        ' Invoices matched by this asiento's lines in that account group are reopened first. This
        ' must happen before the DELETE because it reaches the invoices through those same lines.
        execSql("UPDATE cont_apuntes apunteFactura JOIN cont_apuntes ON cont_apuntes.idcontejo = apunteFactura.id JOIN cont_subcuentas ON cont_apuntes.idsubcuenta = cont_subcuentas.id SET apunteFactura.idcontejo = 0 WHERE cont_apuntes.idasiento = " & idAsiento & " And SUBSTRING(cont_subcuentas.subcuenta, 1, 3) = '" & codigoSubcuenta & "'", bdEmpresaServer)
        execSql("DELETE cont_apuntes FROM cont_apuntes JOIN cont_subcuentas ON cont_apuntes.idsubcuenta = cont_subcuentas.id WHERE cont_apuntes.idasiento = " & idAsiento & " And SUBSTRING(cont_subcuentas.subcuenta, 1, 3) = '" & codigoSubcuenta & "'", bdEmpresaServer)


        For i As Integer = 0 To Me.lvIncidencia.Items.Count - 1
            Dim idFactura As Integer = CInt(Me.lvIncidencia.Items(i).Text)
            Dim dtFactura As DataRow = consultar("SELECT * FROM cont_apuntes WHERE id=" & idFactura, bdEmpresaServer).Rows(0)
            Dim idSubcuenta As Integer = dtFactura("idsubcuenta")
            ' Each new line carries the negated row amount, posted to the invoice's own
            ' subaccount.
            Dim importe As String = formatoDecimalDb(-CDbl(Me.lvIncidencia.Items(i).SubItems(4).Text))

            Dim idcontejo As Integer = 0
            ' The invoice is marked as matched, in both directions, only when the row still shows
            ' the invoice's full amount. A row whose amount was edited gets idcontejo 0, so the
            ' invoice stays open.
            If FormatNumber(dtFactura("importe")) = Me.lvIncidencia.Items(i).SubItems(4).Text Then
                idcontejo = idFactura
                execSql("UPDATE cont_apuntes SET idcontejo=" & idcontejo & " WHERE id=" & idFactura, bdEmpresaServer)
            End If

            execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta,  concepto, importe, idcontejo) VALUES (" & idAsiento & ", " & idSubcuenta & ",  '" & concepto & "', '" & importe & "', " & idcontejo & ") ", bdEmpresaServer)


        Next
        'si quedan importes por justificar, ponerlo en la cuenta desajustes 
        If Not Me.lbImporte.Text = "" Then
            ' The remainder is posted negated to account 555. Example: lbImporte 3,50 produces a
            ' line of −3,50 there; zero produces no line.
            Dim importe As String = formatoDecimalDb(-CDbl(Me.lbImporte.Text))
            If Not CDbl(importe) = 0 Then
                Dim idSubcuenta As Integer = cargarSubcuenta(formatoCuentaContable("555")).Id
                execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta,  concepto, importe, idcontejo) VALUES (" & idAsiento & ", " & idSubcuenta & ",  '" & concepto & "', '" & importe & "', 0) ", bdEmpresaServer)
            End If
        End If

        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Adds the remainder to the selected row so the total meets the origin. Example: origin 100
    ''' with rows 60 and 55 gives a remainder of −15, and editing the 55 row makes it 40. That row
    ''' then no longer counts as a full match in btnAceptar.
    ''' </summary>
    Private Sub btnEditarImporteIncidencia_Click(sender As Object, e As EventArgs) Handles btnEditarImporteIncidencia.Click
        If Me.lvIncidencia.SelectedIndices.Count = 0 Then Exit Sub
        Dim id As Integer = Me.lvIncidencia.SelectedIndices(0)

        Dim importe As Double = CDbl(Me.lvIncidencia.Items(id).SubItems(4).Text)
        importe += CDbl(Me.lbImporte.Text)

        Me.lvIncidencia.Items(id).SubItems(4).Text = FormatNumber(importe)
        calcularTotalIncidencia()
    End Sub

    ''' <summary>
    ''' Opens the incidence dialog for this entry modally with prefilled text, then disposes this
    ''' form once the dialog closes.
    ''' </summary>
    Private Sub btnIncidencia_Click(sender As Object, e As EventArgs) Handles btnIncidencia.Click
        With frmExtratoCuentaIncidencia
            .idApunte = CInt(Me.lbId.Text)
            .lbIncidencias.Text = "1 incidencia seleccionadas a notificar"
            .txtMotivos.Text = "Factura no encontrada, necesito copia de esta factura emitida"
            .lbDestino.Text = "cobro_factura"
            .cargarConceptos()
            .ShowDialog()
        End With

        Me.Dispose()
    End Sub

    ''' <summary>
    ''' The box is prefilled with the pending remainder only when empty, so typed text is kept.
    ''' Setting Text also fires TextChanged, so the search runs twice.
    ''' </summary>
    Private Sub txtBuscarImporte_GotFocus(sender As Object, e As EventArgs) Handles txtBuscarImporte.GotFocus
        If Me.txtBuscarImporte.Text = "" Then
            Me.txtBuscarImporte.Text = Me.lbImporte.Text
            Me.filaBusqueda = 0
            buscarFactura()
            Me.txtBuscarImporte.SelectAll()
        End If
    End Sub

    Private Sub txtBuscarFecha_GotFocus(sender As Object, e As EventArgs) Handles txtBuscarFecha.GotFocus
        If Me.txtBuscarFecha.Text = "" Then
            ' txtBuscarFecha has no TextChanged handler here, so the search is started explicitly.
            Me.txtBuscarFecha.Text = Me.lbFecha.Text
            Me.filaBusqueda = 0
            buscarFactura()
            Me.txtBuscarFecha.SelectAll()
        End If
    End Sub

    Friend Sub cargarCobros(idasiento As Integer)
        ' Reloads invoices already linked to the lines of asiento idasiento through idcontejo;
        ' lines linking to no entry are dropped by the inner join. Each row shows the invoice's
        ' full amount, and Items(i) indexing expects lvIncidencia to be empty beforehand.
        Dim dtPuntes As DataTable = consultar("SELECT cont_apuntes.idcontejo, asientoFactura.fecha, asientoFactura.documento, CONCAT(ing_clientes.cif,' ',ing_clientes.nombre,' ', ing_clientes.apellido1,' ', ing_clientes.apellido2) sujeto, apunteFactura.importe FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_apuntes apunteFactura ON cont_apuntes.idcontejo=apunteFactura.id JOIN cont_asientos asientoFactura ON apunteFactura.idasiento=asientoFactura.id LEFT JOIN ing_clientes ON asientoFactura.idsujeto=ing_clientes.id WHERE cont_asientos.id=" & idasiento & " ORDER BY asientoFactura.fecha ASC, asientoFactura.documento ASC", bdEmpresaServer)
        For i As Integer = 0 To dtPuntes.Rows.Count - 1
            With Me.lvIncidencia
                .Items.Add(dtPuntes.Rows(i)("idcontejo"))
                .Items(i).SubItems.Add(dtPuntes.Rows(i)("fecha"))
                If Not IsDBNull(dtPuntes.Rows(i)("documento")) Then
                    .Items(i).SubItems.Add(dtPuntes.Rows(i)("documento"))
                Else
                    .Items(i).SubItems.Add("")
                End If
                If Not IsDBNull(dtPuntes.Rows(i)("sujeto")) Then
                    .Items(i).SubItems.Add(dtPuntes.Rows(i)("sujeto"))
                Else
                    .Items(i).SubItems.Add("")
                End If

                .Items(i).SubItems.Add(FormatNumber(dtPuntes.Rows(i)("importe")))
            End With
        Next

        calcularTotalIncidencia()
        calcularTotalFacturas()
    End Sub

End Class
