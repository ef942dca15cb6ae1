''' <summary>
''' Lists the clients whose delivery notes in state 'PREPARADO FACTURAR' are dated on or before the
''' entered date for the chosen activity, then generates one parts invoice per ticked client.
''' cargarActividades fills the activity combo. A valid date or a change of activity calls
''' cargarListado, and every check change updates the running total through sumarChequeados.
''' btnAceptar passes the date, the activity and the ticked client ids to bgwFacturar. On that
''' worker, DoWork writes each invoice header, copies the delivery-note lines, marks those notes as
''' invoiced and stores the totals. When the worker finishes, the progress window closes and the
''' form is disposed.
''' </summary>
Public Class frmAutoFacturacionPiezas
    Dim tbActividades As DataTable
    ''' <summary>
    ''' Binds the combo to the shared activity table, with column id as value and actividad as text.
    ''' SelectedValue is set last because it only resolves once DataSource and ValueMember are in
    ''' place.
    ''' </summary>
    Friend Sub cargarActividades(ByVal idActividad As Integer)
        tbActividades = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = tbActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        txtActividad.SelectedValue = idActividad
    End Sub

    ''' <summary>
    ''' Builds one row per client, summing that client's pending delivery notes that are not in the
    ''' bin. The item text holds the client id, which btnAceptar reads back. Subitem 1 holds CIF and
    ''' name, and subitem 2 holds the formatted total that sumarChequeados parses.
    ''' </summary>
    Friend Sub cargarListado()
        ' Converts the displayed date into the form used inside the SQL text.
        Dim fecha As String = formatoFechaDb(txtFecha.Text)

        lvListado.Items.Clear()
        Dim tbCliente As DataTable = consultar("SELECT ing_albaranesPiezas.idcliente, ing_clientes.cif, CONCAT(ing_clientes.nombre,' ', ing_clientes.apellido1,' ', ing_clientes.apellido2) cliente, sum(ing_albaranesPiezas.total) totalFactura FROM ing_albaranesPiezas JOIN ing_clientes ON ing_albaranesPiezas.idcliente=ing_clientes.id WHERE ing_albaranesPiezas.estado='PREPARADO FACTURAR' AND ing_albaranesPiezas.fecha<='" & fecha & "' AND ing_albaranesPiezas.idactividad=" & Val(txtActividad.SelectedValue) & " AND ing_albaranesPiezas.papelera=0 GROUP BY ing_albaranesPiezas.idcliente", bdEmpresaServer)

        'Cargamos por defecto todos los clientes con el check
        For i As Integer = 0 To tbCliente.Rows.Count - 1 Step +1
            lvListado.Items.Add(tbCliente.Rows(i).Item("idcliente"))
            ' Each checked state set here raises ItemChecked, which recalculates the total.
            lvListado.Items(i).Checked = chTodos.Checked
            lvListado.Items(i).SubItems.Add(tbCliente.Rows(i).Item("cif") & "   " & tbCliente.Rows(i).Item("cliente"))
            lvListado.Items(i).SubItems.Add(FormatNumber(tbCliente.Rows(i).Item("totalFactura")))
        Next
        ' Runs once after filling so the label also updates when no row was checked, for example
        ' an empty list shows 0.
        sumarChequeados()

        btnAceptar.Select()
    End Sub

    ''' <summary>
    ''' Adds the text of subitem 2 for checked rows, converting it implicitly to Double. If a
    ''' conversion throws, the loop stops and the label shows the sum accumulated up to that row.
    ''' </summary>
    Sub sumarChequeados()
        Dim total As Double
        Try
            For i As Integer = 0 To lvListado.Items.Count - 1
                With lvListado
                    If .Items.Item(i).Checked = True Then
                        total += .Items.Item(i).SubItems(2).Text
                    End If
                End With
            Next
        Catch ex As Exception
        End Try
        lbTotaFacturacion.Text = FormatNumber(total)
    End Sub

    ''' <summary>
    ''' An empty date keeps the focus in the box. Otherwise the short input is expanded using the
    ''' current year and checked with comprovarFechaImpuestos. A rejected date is cleared and
    ''' refocused, and an accepted one reloads the list.
    ''' </summary>
    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        If txtFecha.Text = "" Then
            txtFecha.Focus()
            Exit Sub
        End If
        Dim fechaFactura As Date
        txtFecha.Text = formatoCortoFecha(txtFecha.Text, Date.Now.Year)
        fechaFactura = formatoFechaDb(txtFecha.Text)
        If comprovarFechaImpuestos(fechaFactura) = False Then
            txtFecha.Text = ""
            txtFecha.Focus()
        Else
            cargarListado()
        End If

    End Sub

    Private Sub frmAutoFacturacion_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub
    Private Function conceptoFecha(ByVal concepto As String, ByVal fecha As String) As String
        concepto = Replace(concepto, "@M", UCase(Format(CDate(fecha), "MMMM")))
        concepto = Replace(concepto, "@m", UCase(Format(CDate(fecha), "MMMM")))
        concepto = Replace(concepto, "@A", UCase(Format(CDate(fecha), "yyyy")))
        concepto = Replace(concepto, "@a", UCase(Format(CDate(fecha), "yyyy")))
        Return concepto
    End Function

    'Escapa un valor de texto para incluirlo entre comillas en una sentencia SQL
    Private Function textoSql(ByVal valor As Object) As String
        If valor Is Nothing OrElse IsDBNull(valor) Then
            Return ""
        End If
        Return CStr(valor).Replace("\", "\\").Replace("'", "''")
    End Function

    Private Sub lvListado_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles lvListado.ItemChecked
        sumarChequeados()
    End Sub

    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        ' Only reloads while the combo has focus, so the selection changes caused by binding in
        ' cargarActividades do not trigger a query.
        If txtActividad.Focused = True Then
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' Setting each item raises ItemChecked, so the total follows the new state of every row.
    ''' </summary>
    Private Sub chTodos_Click(sender As Object, e As EventArgs) Handles chTodos.Click
        For i As Integer = 0 To lvListado.Items.Count - 1
            lvListado.Items(i).Checked = chTodos.Checked
        Next
    End Sub

    ''' <summary>
    ''' The IsBusy check stops a second run while invoicing is in progress. The array has one slot
    ''' per list position, and unchecked positions stay Nothing so DoWork skips them. The progress
    ''' maximum equals the item count because DoWork reports one step per position.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        If bgwFacturar.IsBusy Then Exit Sub
        Dim clientesMarcados(lvListado.Items.Count - 1) As String
        For i As Integer = 0 To lvListado.Items.Count - 1
            If lvListado.Items(i).Checked = True Then clientesMarcados(i) = lvListado.Items(i).Text
        Next
        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = lvListado.Items.Count
        bgwFacturar.RunWorkerAsync(New Object() {txtFecha.Text, txtActividad.SelectedValue, clientesMarcados})
    End Sub

    ''' <summary>
    ''' Unpacks the arguments in the order btnAceptar packed them: date text, activity id, then
    ''' client ids. The date text is converted implicitly to Date.
    ''' </summary>
    Private Sub bgwFacturar_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwFacturar.DoWork
        Dim argumentos As Object() = e.Argument
        Dim clientesMarcados As String() = argumentos(2)
        Dim fechaFactura As Date = argumentos(0)

        Dim idactividad As Integer = argumentos(1)
        Dim maxdeNumero As Integer = 1
        Dim tbCamposCliente As DataRow
        Dim idfactura As Integer = 0

        ' The activity row from the common database supplies the invoice series, with underscores
        ' removed, and the default delivery-note series.
        Dim rwActividad As DataRow = consultar("SELECT * FROM empresa_actividades WHERE id=" & idactividad & "", bdComunServer).Rows(0)
        Dim serieFactura As String = rwActividad.Item("seriefactura")
        serieFactura = serieFactura.Replace("_", "")

        For i As Integer = 0 To clientesMarcados.Length - 1 Step +1
            If clientesMarcados(i) IsNot Nothing Then
                ' The next number is the highest number in the same year, series and activity,
                ' excluding the bin, plus one, so a maximum of 41 gives 42. When no invoice exists
                ' yet, maxdeNumero keeps its current value, which starts at 1.
                Dim rwMaxdeNumero As DataRow = consultar("SELECT MAX(numero) MaxDenumero FROM ing_facturasPiezas WHERE " & " fecha BETWEEN '" & fechaFactura.Year & "-01-01' and '" & fechaFactura.Year & "-12-31' AND serie='" & textoSql(serieFactura) & "'  AND ing_facturasPiezas.idactividad=" & idactividad & " AND papelera=0", bdEmpresaServer).Rows(0)
                If IsDBNull(rwMaxdeNumero.Item("MaxDenumero")) = False Then
                    maxdeNumero = rwMaxdeNumero.Item("MaxDenumero") + 1
                End If
                Dim cliente As Integer = (clientesMarcados(i))
                tbCamposCliente = consultar("SELECT * FROM ing_clientes WHERE id=" & cliente & "", bdEmpresaServer).Rows(0)
                execSql("INSERT INTO ing_facturasPiezas (fecha, numero, serie, idcliente, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, idactividad, idusuario, sincronizado) " & "VALUES ('" & formatoFechaDb(fechaFactura) & "', '" & maxdeNumero & "', '" & textoSql(serieFactura) & "', '" & tbCamposCliente.Item("id") & "',  '" & textoSql(tbCamposCliente.Item("formapago")) & "',  " & tbCamposCliente.Item("numpagos") & ", '" & textoSql(tbCamposCliente.Item("pago1")) & "', '" & textoSql(tbCamposCliente.Item("pago2")) & "', '" & textoSql(tbCamposCliente.Item("pago3")) & "', '" & textoSql(tbCamposCliente.Item("pago4")) & "', '" & textoSql(tbCamposCliente.Item("iban")) & "', " & tbCamposCliente.Item("imprimircuentaempresa") & ",  " & idactividad & ",  " & RWUSUARIOACTIVO.Item("id") & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)

                ' Reads the new invoice id back as the highest id for the active user. The line
                ' inserts and the total update below depend on this id.
                idfactura = consultar("SELECT Max(id) AS MaxDeid FROM ing_facturasPiezas WHERE idusuario=" & RWUSUARIOACTIVO.Item("id") & "", bdEmpresaServer).Rows(0).Item("MaxDeid")
                Dim contConcepto As Integer = 0

                ' Ordering by date and then number makes the invoice lines follow the delivery
                ' notes in that order.
                Dim tbAlbaran As DataTable = consultar("SELECT * FROM ing_albaranesPiezas WHERE ing_albaranesPiezas.idcliente=" & cliente & " And ing_albaranesPiezas.fecha<='" & formatoFechaDb(fechaFactura) & "' And ing_albaranesPiezas.idactividad=" & idactividad & " And ing_albaranesPiezas.estado='PREPARADO FACTURAR' AND ing_albaranesPiezas.papelera=0 ORDER BY ing_albaranesPiezas.fecha, ing_albaranesPiezas.numero", bdEmpresaServer)
                For ii As Integer = 0 To tbAlbaran.Rows.Count - 1 Step +1
                    Dim tbPartidaAlbaran As DataTable = consultar("SELECT ing_albaranespartidasPiezas.*, alm_productos.concepto FROM ing_albaranespartidasPiezas JOIN alm_productos ON ing_albaranespartidasPiezas.idproducto=alm_productos.id WHERE idalbaran=" & tbAlbaran.Rows(ii).Item("id") & "", bdEmpresaServer)
                    Dim numero As String = tbAlbaran.Rows(ii).Item("numero")
                    Dim serie As String = ""
                    If IsDBNull(tbAlbaran.Rows(ii).Item("serie")) = False Then
                        serie = tbAlbaran.Rows(ii).Item("serie")
                    End If
                    Dim serieAlbaranPredeterminada As String = ""
                    If IsDBNull(rwActividad.Item("seriealbaran")) = False Then
                        serieAlbaranPredeterminada = rwActividad.Item("seriealbaran")
                    End If
                    ' ordenNumeroSerie builds the note reference from the default series, the note
                    ' number and the note's own series.
                    Dim serieAlbaran As String = ordenNumeroSerie(serieAlbaranPredeterminada, numero, serie)
                    Dim strNumPedido As String = ""
                    If tbAlbaran.Rows(ii).Item("numPedido") <> "" Then
                        strNumPedido = "Pedido Nº " & tbAlbaran.Rows(ii).Item("numPedido")
                    End If
                    Dim conceptoAlbaran As String = ">>> Albaran Nº " & serieAlbaran & " del " & tbAlbaran.Rows(ii).Item("fecha") & " - " & strNumPedido

                    execSql("INSERT INTO ing_facturaspartidasPiezas(orden, idfactura,  concepto) VALUES (" & contConcepto & "," & idfactura & ", '" & textoSql(conceptoAlbaran) & "')", bdEmpresaServer)
                    contConcepto += 1
                    For io As Integer = 0 To tbPartidaAlbaran.Rows.Count - 1 Step +1
                        Dim concepto As String = tbPartidaAlbaran.Rows(io).Item("concepto")
                        Dim cantidad As Double = tbPartidaAlbaran.Rows(io).Item("cantidad")
                        Dim precio As Double = tbPartidaAlbaran.Rows(io).Item("precio")
                        Dim subtotal As Double = tbPartidaAlbaran.Rows(io).Item("subtotal")
                        Dim dto As Double = tbPartidaAlbaran.Rows(io).Item("dto")
                        Dim total As Double = tbPartidaAlbaran.Rows(io).Item("total")
                        Dim iva As Double = tbPartidaAlbaran.Rows(io).Item("iva")
                        Dim cuotaiva As Double = tbPartidaAlbaran.Rows(io).Item("cuotaiva")

                        execSql("INSERT INTO ing_facturaspartidasPiezas (orden, idfactura, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva)" & "VALUES(" & contConcepto & ", " & idfactura & ", '" & textoSql(concepto) & "', '" & formatoDecimalDb(cantidad) & "', '" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(subtotal) & "', '" & formatoDecimalDb(dto) & "', '" & formatoDecimalDb(total) & "', '" & formatoDecimalDb(iva) & "', '" & formatoDecimalDb(cuotaiva) & "')", bdEmpresaServer)
                        contConcepto += 1
                    Next
                    ' Marking the note FACTURADO after its lines are copied removes it from the
                    ' cargarListado query, so it is not invoiced again.
                    execSql("UPDATE ing_albaranesPiezas SET estado='FACTURADO' WHERE id=" & tbAlbaran.Rows(ii).Item("id") & "", bdEmpresaServer)
                Next
                contConcepto += 1
            End If
            'Calculos Base, Impuestos y Total
            Dim tbSuma As DataTable = consultar("SELECT idfactura, Sum(total) AS SumaDetotal, Sum(cuotaiva) AS SumaDecuotaiva FROM ing_facturaspartidasPiezas GROUP BY idfactura HAVING idfactura=" & idfactura & "", bdEmpresaServer)
            If tbSuma.Rows.Count > 0 Then
                Dim cbBase As Double = tbSuma.Rows(0).Item("SumaDetotal")
                Dim cbImpuestos As Double = tbSuma.Rows(0).Item("SumaDecuotaiva")
                Dim cbTotal As Double = cbBase + cbImpuestos
                execSql("UPDATE ing_facturasPiezas SET base='" & formatoDecimalDb(cbBase) & "', iva='" & formatoDecimalDb(cbImpuestos) & "', total='" & formatoDecimalDb(cbTotal) & "' WHERE id=" & idfactura & "", bdEmpresaServer)
            End If
            ' The position i is sent to frmProgreso.progreso and measured against the maximum set
            ' in btnAceptar.
            bgwFacturar.ReportProgress(i)
        Next
    End Sub

    Private Sub bgwFacturar_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwFacturar.ProgressChanged
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    ''' <summary>
    ''' Closes the progress window and shows the message of any exception thrown in DoWork. The form
    ''' is then disposed whether or not an error occurred.
    ''' </summary>
    Private Sub bgwFacturar_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwFacturar.RunWorkerCompleted
        frmProgreso.Close()
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message, MsgBoxStyle.Exclamation)
        End If
        Me.Dispose()
    End Sub

    Private Sub frmAutoFacturacionPiezas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
