''' <summary>
''' Shows a preview of the invoice that would be produced for one client row of frmAutoFacturacion,
''' chosen by fila. cargarFactura copies the activity, date, option checkboxes and client id from
''' that parent form. cargarPartidas then queries delivery notes, recurring fees and pending items
''' up to that date and lists them through agregarLinea. calcularTotal groups the listed lines by
''' tax rates into lvTotales and puts the grand total in txtTotal, whose change handler writes it
''' back to the parent row. The navigation buttons move fila and reload, and double-clicking a line
''' opens its editor and rebuilds the list.
''' </summary>
Public Class frmAutoFacturacionVista
    ''' <summary>
    ''' Index into frmAutoFacturacion.lvListado of the client being previewed. It must be set before
    ''' cargarFactura, and it is also used to write the check state and the total back to that row.
    ''' </summary>
    Friend fila As Integer
    ''' <summary>
    ''' Filter values copied from the parent form by cargarFactura and read by cargarPartidas and
    ''' the double-click handler. They keep their old values until cargarFactura runs again.
    ''' </summary>
    Dim idActividad As Integer
    Dim idCliente As Integer
    Dim albaranes As Boolean
    Dim cuotas As Boolean
    Dim pendientes As Boolean
    Dim fecha As Date

    ''' <summary>
    ''' Reads every criterion from the parent form's current controls rather than from saved state.
    ''' The client id comes from the row's item text and the name from subitem 1. CDate and CInt
    ''' throw if the date text or the id text cannot be converted.
    ''' </summary>
    Friend Sub cargarFactura()
        idActividad = frmAutoFacturacion.txtActividad.SelectedValue
        albaranes = frmAutoFacturacion.chAlbaranes.Checked
        cuotas = frmAutoFacturacion.chCuotas.Checked
        pendientes = frmAutoFacturacion.chPendientes.Checked
        lbActividad.Text = frmAutoFacturacion.txtActividad.Text
        lbFecha.Text = frmAutoFacturacion.txtFecha.Text
        lbCliente.Text = frmAutoFacturacion.lvListado.Items(fila).SubItems(1).Text
        fecha = CDate(lbFecha.Text)
        idCliente = CInt(frmAutoFacturacion.lvListado.Items(fila).Text)
        ' Setting Checked here raises CheckedChanged, which recolours the box, but not Click, so
        ' loading a row never writes back to the parent.
        chFacturar.Checked = frmAutoFacturacion.lvListado.Items(fila).Checked

        cargarPartidas()
    End Sub

    ''' <summary>
    ''' Rebuilds lvListado from scratch in up to three sections, in this order: delivery notes, fees
    ''' and pending items. It then recalculates the totals. Each line keeps its source id in the
    ''' item text and its origin in subitem 9, so the double-click handler can open the right
    ''' editor.
    ''' </summary>
    Private Sub cargarPartidas()
        Dim dtPartidas As DataTable
        Dim concepto As String
        Dim cantidad As Decimal
        Dim precio As Decimal
        Dim subtotal As Decimal
        Dim dto As Decimal
        Dim total As Decimal
        Dim iva As Decimal
        Dim retencion As Decimal
        Dim serie As String
        Dim numero As String
        Dim numeroalbaran As String
        Dim lote As String

        lvListado.Items.Clear()

        If albaranes = True Then
            ' Selects only notes for this client and activity that are still pending (state PTE DE
            ' FACTURAR, empty or null), not in the bin and dated up to the invoice date, oldest
            ' first.
            Dim dtAlbaranes As DataTable = modConexionServer.consultar("SELECT ing_clientes_locales.nombrecomercial, ing_albaranes.* FROM ing_albaranes INNER JOIN ing_clientes_locales ON ing_albaranes.idclientelocal = ing_clientes_locales.id WHERE (ing_albaranes.estado='PTE DE FACTURAR' OR ing_albaranes.estado='' OR ing_albaranes.estado IS NULL)  AND ing_albaranes.idcliente=" & idCliente & " AND ing_albaranes.fecha<='" & formatoFechaDb(fecha) & "'  AND ing_albaranes.idactividad=" & idActividad & " And ing_albaranes.papelera=0 ORDER BY ing_albaranes.fecha", modConexionServer.bdEmpresaServer)
            For i = 0 To dtAlbaranes.Rows.Count - 1
                ' A blank separator row goes before every note except when the list is still
                ' empty.
                If lvListado.Items.Count > 0 Then
                    agregarLinea(0, "", 0, 0, 0, 0, 0, 0, 0, "")
                End If
                Dim idAlbaran As Integer = CInt(dtAlbaranes.Rows(i)("id"))
                dtPartidas = modConexionServer.consultar("Select * FROM ing_albaranespartidas WHERE idalbaran=" & idAlbaran & "", modConexionServer.bdEmpresaServer)
                numero = dtAlbaranes.Rows(i)("numero")
                serie = dtAlbaranes.Rows(i)("serie")
                numeroalbaran = modIngresos.ordenNumeroSerie("", numero, serie)
                ' Each note gets a header line with zero amounts, which agregarLinea shows blank,
                ' followed by its item lines under the same note id.
                Dim concepto0 As String = ">>> Albaran Nº " & numeroalbaran & " del " & dtAlbaranes.Rows(i)("fecha") & " - " & dtAlbaranes.Rows(i)("nombrecomercial")
                agregarLinea(idAlbaran, concepto0, 0, 0, 0, 0, 0, 0, 0, "Albaran")
                lote = ""
                For t = 0 To dtPartidas.Rows.Count - 1
                    ' A non-empty lot is appended to the concept in brackets. A null or empty lot
                    ' adds nothing.
                    If Not IsDBNull(dtPartidas.Rows(t)("lote")) Then
                        If dtPartidas.Rows(t)("lote") <> "" Then
                            lote = "  (F. caducidad/Lote: " & dtPartidas.Rows(t)("lote") & ")"
                        Else
                            lote = ""
                        End If
                    Else
                        lote = ""
                    End If
                    concepto = dtPartidas.Rows(t)("concepto") & lote
                    ' Note lines take their amounts as stored on the item row, while the fee and
                    ' pending sections compute subtotal and total themselves.
                    cantidad = CDec(dtPartidas.Rows(t)("cantidad"))
                    precio = CDec(dtPartidas.Rows(t)("precio"))
                    subtotal = CDec(dtPartidas.Rows(t)("subtotal"))
                    dto = CDec(dtPartidas.Rows(t)("dto"))
                    total = CDec(dtPartidas.Rows(t)("total"))
                    iva = CDec(dtPartidas.Rows(t)("iva"))
                    Dim valoriva As Decimal = CDec(dtPartidas.Rows(t)("cuotaiva"))
                    retencion = CDec(dtPartidas.Rows(t)("retencion"))
                    Dim valorretencion As Decimal = CDec(dtPartidas.Rows(t)("cuotaretencion"))
                    agregarLinea(idAlbaran, concepto, cantidad, precio, subtotal, dto, total, iva, retencion, "Albaran")
                Next
            Next
        End If

        If cuotas = True Then
            ' One separator goes before the whole fee section, and only if earlier lines exist.
            If lvListado.Items.Count > 0 Then
                agregarLinea(0, "", 0, 0, 0, 0, 0, 0, 0, "")
            End If
            ' Fees for this client and activity whose next due date (proximo) is on or before the
            ' invoice date.
            Dim dtCuotas As DataTable = modConexionServer.consultar("SELECT ing_clientes_cuotas.id, ing_clientes_cuotas.idcliente, ing_clientes_cuotas.referencia, ing_clientes_cuotas.concepto, ing_clientes_cuotas.cantidad, ing_clientes_cuotas.precio, ing_clientes_cuotas.dto, ing_clientes_cuotas.iva, ing_clientes_cuotas.retencion, ing_clientes_cuotas.periodicidad, ing_clientes_cuotas.proximo FROM ing_clientes_cuotas WHERE ing_clientes_cuotas.idcliente=" & idCliente & " And ing_clientes_cuotas.proximo<='" & formatoFechaDb(fecha) & "' And ing_clientes_cuotas.idactividad=" & idActividad & "", modConexionServer.bdEmpresaServer)
            For i = 0 To dtCuotas.Rows.Count - 1
                Dim fecha1 As String = dtCuotas.Rows(i)("proximo")
                ' Emits one line per due period, from proximo up to and including fecha. Example:
                ' a MENSUAL fee due on day 15, three months before fecha, gives four lines. The
                ' loop ends when one of the periodicities below moves fecha1 past fecha, or after
                ' one line when the periodicity is none of them.
                While CDate(fecha1) <= fecha
                    Dim fechaAnterior As String = fecha1
                    Dim idCuota As Integer = CInt(dtCuotas.Rows(i)("id"))
                    ' The placeholders are filled with the period date fecha1, so each period line
                    ' names its own month and year.
                    concepto = conceptoFecha(dtCuotas.Rows(i)("concepto"), CDate(fecha1))
                    cantidad = CDec(dtCuotas.Rows(i)("cantidad"))
                    precio = CDec(dtCuotas.Rows(i)("precio"))
                    ' Example: cantidad 2, precio 50 and dto 10 give subtotal 100 and total 100 -
                    ' 10 = 90.
                    subtotal = cantidad * precio
                    dto = CDec(dtCuotas.Rows(i)("dto"))
                    total = (subtotal - (subtotal * dto / 100))
                    ' The IVA and withholding rates are looked up for the invoice date, not the
                    ' period date. An empty retencion code leaves the rate at 0.
                    iva = modEjecuciones.ivaValor(dtCuotas.Rows(i)("iva"), formatoFechaDb(fecha))
                    retencion = 0
                    If dtCuotas.Rows(i)("retencion") <> "" Then
                        retencion = modEjecuciones.retencionValor(dtCuotas.Rows(i)("retencion"), formatoFechaDb(fecha))
                    End If
                    agregarLinea(idCuota, concepto, cantidad, precio, subtotal, dto, total, iva, retencion, "Cuota")

                    ' Periodicities are matched as exact strings. fecha1 is held as text and
                    ' converted back with CDate on each pass.
                    If dtCuotas.Rows(i)("periodicidad") = "MENSUAL" Then
                        fecha1 = CDate(fecha1).AddMonths(1)
                    End If

                    If dtCuotas.Rows(i)("periodicidad") = "BIMENSUAL" Then
                        fecha1 = CDate(fecha1).AddMonths(2)
                    End If

                    If dtCuotas.Rows(i)("periodicidad") = "TRIMESTRAL" Then
                        fecha1 = CDate(fecha1).AddMonths(3)
                    End If

                    If dtCuotas.Rows(i)("periodicidad") = "CUATRIMESTRAL" Then
                        fecha1 = CDate(fecha1).AddMonths(4)
                    End If

                    If dtCuotas.Rows(i)("periodicidad") = "SEMESTRAL" Then
                        fecha1 = CDate(fecha1).AddMonths(6)
                    End If

                    If dtCuotas.Rows(i)("periodicidad") = "ANUAL" Then
                        fecha1 = CDate(fecha1).AddYears(1)
                    End If

                    If fecha1 = fechaAnterior Then
                        Exit While
                    End If
                End While
            Next
        End If

        If pendientes = True Then
            ' Pending items for this client and activity dated up to the invoice date. No
            ' separator line goes before this section.
            Dim dtPendientes As DataTable = modConexionServer.consultar("SELECT ing_clientes_pendientes.*, ing_clientes_pendientes.fecha FROM ing_clientes_pendientes WHERE ing_clientes_pendientes.idcliente=" & idCliente & " And ing_clientes_pendientes.fecha<='" & formatoFechaDb(fecha) & "' AND ing_clientes_pendientes.idactividad=" & idActividad & "", modConexionServer.bdEmpresaServer)
            For i = 0 To dtPendientes.Rows.Count - 1
                Dim idPendiente As Integer = CInt(dtPendientes.Rows(i)("id"))
                ' The placeholders here take the invoice date, not the item's own date.
                concepto = conceptoFecha(dtPendientes.Rows(i)("concepto"), fecha)
                cantidad = CDec(dtPendientes.Rows(i)("cantidad"))
                precio = CDec(dtPendientes.Rows(i)("precio"))
                ' Same arithmetic as the fees: total is the subtotal less dto percent.
                subtotal = cantidad * precio
                dto = CDec(dtPendientes.Rows(i)("dto"))
                total = (subtotal - (subtotal * dto / 100))
                iva = modEjecuciones.ivaValor(dtPendientes.Rows(i)("iva"), formatoFechaDb(fecha))
                retencion = 0
                If dtPendientes.Rows(i)("retencion") <> "" Then
                    retencion = modEjecuciones.retencionValor(dtPendientes.Rows(i)("retencion"), formatoFechaDb(fecha))
                End If
                agregarLinea(idPendiente, concepto, cantidad, precio, subtotal, dto, total, iva, retencion, "Pendiente")
            Next
        End If
        calcularTotal(fecha)
    End Sub

    ''' <summary>
    ''' Builds one lvTotales row for each distinct combination of IVA rate, surcharge rate and
    ''' withholding rate in lvListado. Columns: 1 base, 2 IVA %, 3 IVA amount, 4 surcharge %, 5
    ''' surcharge amount, 6 withholding %, 7 withholding amount, 8 row total. Header and separator
    ''' lines have blank amounts, read as 0, so they join or create a row with all rates at 0 and
    ''' add nothing to its amounts.
    ''' </summary>
    Private Sub calcularTotal(fecha As Date)
        Dim recargo As Boolean
        Dim subtotal As Double
        Dim total As Double
        recargo = False
        lvTotales.Items.Clear()

        For t = 0 To lvListado.Items.Count - 1
            Dim bidpart As Double
            ' Subitem 6 is the line total, used as the taxable base. Subitem 7 is the IVA rate and
            ' subitem 8 the withholding rate, in the layout set by agregarLinea.
            If Not lvListado.Items(t).SubItems(6).Text = "" Then
                bidpart = CDbl(lvListado.Items(t).SubItems(6).Text)
            Else
                bidpart = 0
            End If
            Dim pivacproducto As Double
            If Not lvListado.Items(t).SubItems(7).Text = "" Then
                pivacproducto = CDbl(lvListado.Items(t).SubItems(7).Text)
            Else
                pivacproducto = 0
            End If
            Dim valoriva As Double
            Dim prvaclinea As Double = 0
            ' With recargo False, prvaclinea stays 0 and the surcharge columns stay blank.
            If recargo = True Then
                prvaclinea = CDbl(modEjecuciones.recargoValor(pivacproducto, formatoFechaDb(fecha), 0))
            End If
            Dim valorrecargo As Double
            If Not lvListado.Items(t).SubItems(8).Text = "" Then
                valorrecargo = CDbl(lvListado.Items(t).SubItems(8).Text)
            Else
                valorrecargo = 0
            End If
            Dim enc As Boolean
            enc = False
            Dim num As Integer
            ' Looks for an existing totals row with the same three rates to add into.
            For t1 = 0 To lvTotales.Items.Count - 1
                Dim basiimponible As Double
                If Not lvTotales.Items(t1).SubItems(1).Text = "" Then
                    basiimponible = CDbl(lvTotales.Items(t1).SubItems(1).Text)
                Else
                    basiimponible = 0
                End If
                Dim bcantidadlinearec As Double
                If Not lvTotales.Items(t1).SubItems(2).Text = "" Then
                    bcantidadlinearec = CDbl(lvTotales.Items(t1).SubItems(2).Text)
                Else
                    bcantidadlinearec = 0
                End If
                Dim bprvaclinea As Double
                If Not lvTotales.Items(t1).SubItems(4).Text = "" Then
                    bprvaclinea = CDbl(lvTotales.Items(t1).SubItems(4).Text)
                Else
                    bprvaclinea = 0
                End If
                Dim bvalorrecargo As Double
                If Not lvTotales.Items(t1).SubItems(6).Text = "" Then
                    bvalorrecargo = CDbl(lvTotales.Items(t1).SubItems(6).Text)
                Else
                    bvalorrecargo = 0
                End If
                'COMO SOLO HAY UNA LINEA DE BASE IMPONIBLE, SI ENCUENTRA EL IVA
                'EN UNA LINEA, ES SEGURO QUE ES LA MISMA LINEA, NO HACE FALTA
                'RECORRER TODAS
                If pivacproducto = bcantidadlinearec And prvaclinea = bprvaclinea And valorrecargo = bvalorrecargo Then
                    ' Amounts are recomputed from the running base rather than summed line by
                    ' line. Example: lines of 90 and 10 at 21% IVA give base 100, IVA 21 and row
                    ' total 121.
                    basiimponible = basiimponible + bidpart
                    valoriva = basiimponible * bcantidadlinearec / 100
                    Dim valorrec = basiimponible * bprvaclinea / 100
                    Dim valorret As Double
                    ' Withholding lowers the total, so it is stored as a negative value: a base of
                    ' 100 at 15% gives -15.
                    valorret = -(basiimponible * bvalorrecargo / 100)
                    If Not basiimponible = 0 Then
                        lvTotales.Items(t1).SubItems(1).Text = FormatNumber(basiimponible, , , ,)
                    Else
                        lvTotales.Items(t1).SubItems(1).Text = ""
                    End If
                    If Not valoriva = 0 Then
                        lvTotales.Items(t1).SubItems(3).Text = FormatNumber(valoriva, , , ,)
                    Else
                        lvTotales.Items(t1).SubItems(3).Text = ""
                    End If
                    If Not valorrec = 0 Then
                        lvTotales.Items(t1).SubItems(5).Text = FormatNumber(valorrec, , , ,)
                    Else
                        lvTotales.Items(t1).SubItems(5).Text = ""
                    End If
                    If Not valorret = 0 Then
                        lvTotales.Items(t1).SubItems(7).Text = FormatNumber(valorret, , , ,)
                    Else
                        lvTotales.Items(t1).SubItems(7).Text = ""
                    End If
                    lvTotales.Items(t1).SubItems(8).Text = FormatNumber(basiimponible + valoriva + valorrec + valorret, , , ,)
                    enc = True
                    Exit For
                End If
            Next

            ' When no row matches, a new one is added. In this branch subtotal holds the IVA
            ' amount, valoriva the surcharge amount and total the withholding amount. Zero values
            ' are shown blank, except the row total in column 8.
            If enc = False Then
                subtotal = bidpart * pivacproducto / 100
                valoriva = bidpart * prvaclinea / 100
                total = -(bidpart * valorrecargo / 100)
                num = lvTotales.Items.Count
                lvTotales.Items.Add("")
                If Not bidpart = 0 Then
                    lvTotales.Items(num).SubItems.Add(FormatNumber(bidpart, , , ,))
                Else
                    lvTotales.Items(num).SubItems.Add("")
                End If
                If Not pivacproducto = 0 Then
                    lvTotales.Items(num).SubItems.Add(FormatNumber(pivacproducto, , , ,))
                Else
                    lvTotales.Items(num).SubItems.Add("")
                End If
                If Not subtotal = 0 Then
                    lvTotales.Items(num).SubItems.Add(FormatNumber(subtotal, , , ,))
                Else
                    lvTotales.Items(num).SubItems.Add("")
                End If
                If Not prvaclinea = 0 Then
                    lvTotales.Items(num).SubItems.Add(FormatNumber(prvaclinea, , , ,))
                Else
                    lvTotales.Items(num).SubItems.Add("")
                End If
                If Not valoriva = 0 Then
                    lvTotales.Items(num).SubItems.Add(FormatNumber(valoriva, , , ,))
                Else
                    lvTotales.Items(num).SubItems.Add("")
                End If
                If Not valorrecargo = 0 Then
                    lvTotales.Items(num).SubItems.Add(FormatNumber(valorrecargo, , , ,))
                Else
                    lvTotales.Items(num).SubItems.Add("")
                End If
                If Not total = 0 Then
                    lvTotales.Items(num).SubItems.Add(FormatNumber(total, , , ,))
                Else
                    lvTotales.Items(num).SubItems.Add("")
                End If
                lvTotales.Items(num).SubItems.Add(FormatNumber(bidpart + subtotal + valoriva + total, , , ,))
            End If
        Next
        ' Column 8 is always filled, even with 0, so each row converts to a number. The grand
        ' total is the sum of the row totals.
        Dim t2 As Double
        For t = 0 To lvTotales.Items.Count - 1
            t2 = t2 + lvTotales.Items(t).SubItems(8).Text
        Next
        ' Setting txtTotal raises TextChanged, which copies the total to the parent row.
        txtTotal.Text = FormatNumber(t2, , , ,)

    End Sub

    Private Function conceptoFecha(concepto As String, fecha As Date) As String

        concepto = Replace(concepto, "@M", UCase(Format(fecha, "MMMM")))
        concepto = Replace(concepto, "@m", UCase(Format(fecha, "MMMM")))
        concepto = Replace(concepto, "@A", UCase(Format(fecha, "yyyy")))
        concepto = Replace(concepto, "@a", UCase(Format(fecha, "yyyy")))
        Return concepto
    End Function

    ''' <summary>
    ''' Appends one row with the id as item text and these subitems 1 to 9: concept, quantity,
    ''' price, subtotal, discount, total, IVA, withholding and origin. Zero amounts become empty
    ''' strings, which calcularTotal reads back as 0.
    ''' </summary>
    Private Sub agregarLinea(id As Integer, concepto As String, cantidad As Decimal, precio As Decimal, subtotal As Decimal, dto As Decimal, total As Decimal, iva As Decimal, retencion As Decimal, origen As String)
        Dim num As Integer
        num = lvListado.Items.Count
        lvListado.Items.Add(id)
        lvListado.Items(num).SubItems.Add(concepto)
        lvListado.Items(num).SubItems.Add(If(cantidad <> 0, FormatNumber(cantidad, , , ,), ""))
        lvListado.Items(num).SubItems.Add(If(precio <> 0, FormatNumber(precio, , , ,), ""))
        lvListado.Items(num).SubItems.Add(If(subtotal <> 0, FormatNumber(subtotal, , , ,), ""))
        lvListado.Items(num).SubItems.Add(If(dto <> 0, FormatNumber(dto, , , ,), ""))
        lvListado.Items(num).SubItems.Add(If(total <> 0, FormatNumber(total, , , ,), ""))
        lvListado.Items(num).SubItems.Add(If(iva <> 0, FormatNumber(iva, , , ,), ""))
        lvListado.Items(num).SubItems.Add(If(retencion <> 0, FormatNumber(retencion, , , ,), ""))
        lvListado.Items(num).SubItems.Add(origen)
    End Sub


    Private Sub frmAutoFacturacionVista_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Disposes the form on close, so the next use of the default instance gets a fresh form.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Handled on Click, which only a user action raises, so the parent row's check mark follows
    ''' the user's choice and not the assignment in cargarFactura.
    ''' </summary>
    Private Sub chFacturar_Click(sender As Object, e As EventArgs) Handles chFacturar.Click
        frmAutoFacturacion.lvListado.Items(fila).Checked = chFacturar.Checked
    End Sub

    Private Sub btnPosterior_Click(sender As Object, e As EventArgs) Handles btnPosterior.Click
        ' Moves forward only while a next row exists in the parent list. Reloading recomputes
        ' everything for that client.
        If frmAutoFacturacion.lvListado.Items.Count > fila + 1 Then
            fila += 1
            cargarFactura()
        End If
    End Sub

    Private Sub btnAnterior_Click(sender As Object, e As EventArgs) Handles btnAnterior.Click
        ' Stops at the first row.
        If fila <> 0 Then
            fila -= 1
            cargarFactura()
        End If
    End Sub

    ''' <summary>
    ''' Green when the client will be invoiced and red otherwise. It also runs when cargarFactura
    ''' changes the value.
    ''' </summary>
    Private Sub chFacturar_CheckedChanged(sender As Object, e As EventArgs) Handles chFacturar.CheckedChanged
        If chFacturar.Checked = True Then
            chFacturar.ForeColor = Color.Green
        Else
            chFacturar.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Opens the editor that matches the line's origin. Separator lines have an empty origin and
    ''' open nothing. After the dialog closes, the list is rebuilt so that edits show in the lines
    ''' and totals.
    ''' </summary>
    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick

        If lvListado.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        Dim indice As Integer = lvListado.SelectedIndices(0)
        Dim id As Integer = CInt(lvListado.Items(indice).Text)
        Dim origen As String = lvListado.Items(indice).SubItems(9).Text

        Select Case origen
            Case "Albaran"
                ' When this returns True, the number and series boxes swap screen positions before
                ' the note is loaded.
                Dim serie As Boolean = modIngresos.serieIquierda(idActividad, "seriealbaran")
                With frmEditarAlbaran
                    .Text = "Modificar Albaran"
                    .lbidAlbaran.Text = id
                    .cargarActividades(idActividad)
                    If serie = True Then
                        Dim postxtnumero = .txtNumero.Left
                        Dim postxtserie = .txtSerie.Left
                        .txtNumero.Left = postxtserie
                        .txtSerie.Left = postxtnumero
                    End If
                    .chBloqueo.Checked = True
                    .cargarAlbaran()
                    .ShowDialog()
                End With
            Case "Cuota"
                ' Fee lines open the client editor with idCliente rather than the fee id, on tab
                ' index 2.
                With frmEditarCliente
                    .cargarVias()
                    .cargarPaises()
                    .cargarRepresentantes()
                    .lbid.Text = idCliente
                    .cargarcliente()
                    .tcCliente.SelectedIndex = 2
                    .ShowDialog()
                End With
            Case "Pendiente"
                With frmEditarPendiente
                    .cargarActividades(idActividad)
                    ' Pending lines pass their own row id to the pending-item editor.
                    .lbidpartida.Text = id
                    .modificar()
                    .ShowDialog()
                End With
        End Select

        cargarPartidas()

    End Sub

    Private Sub txtTotal_TextChanged(sender As Object, e As EventArgs) Handles txtTotal.TextChanged
        ' Keeps subitem 2 of the parent row in step with the preview total.
        frmAutoFacturacion.lvListado.Items(fila).SubItems(2).Text = txtTotal.Text
    End Sub
End Class
