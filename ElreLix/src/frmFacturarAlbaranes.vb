''' <summary>
''' Turns the checked rows of lvAlbaranes, whose Text holds an ing_albaranes id, into invoices
''' (ing_facturas) or proformas (ing_proformas). For each albaran it copies the lines into the
''' document's line table, stores the summed totals on the header and marks the albaran FACTURADO or
''' PROFORMA. btnAceptar picks one of four BackgroundWorkers from txtDocumento and from whether
''' lbidcliente holds a client. With no client, each albaran gets its own document for its own
''' client; otherwise all of them go into one document for that client. Only invoices also get
''' ing_recibos rows. Each worker reports the row index to frmProgreso, and its completion handler
''' closes that form and disposes this one.
''' </summary>
Public Class frmFacturarAlbaranes
    ''' <summary>
    ''' Nothing in this form adds items to the list. Each item's Text is converted to an Integer
    ''' albaran id, and only Checked items are processed. Items.Count, checked or not, sets the
    ''' progress bar maximum.
    ''' </summary>
    Friend lvAlbaranes As New ListView
    ''' <summary>
    ''' Id of the empresa_actividades row read from bdComunServer. It supplies the document series
    ''' and the albaran series, and it is stored in the idactividad column of every header created
    ''' here.
    ''' </summary>
    Friend idActividad As Integer

    ''' <summary>
    ''' Makes a value fit inside a single-quoted SQL literal by doubling each apostrophe, so O'Neil
    ''' becomes O''Neil. Convert.ToString turns Nothing or DBNull into an empty string, so null
    ''' columns are written as ''.
    ''' </summary>
    Private Shared Function textoSql(ByVal valor As Object) As String
        Return Convert.ToString(valor).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Loading the client when the CIF box loses focus resolves a typed CIF before btnAceptar is
    ''' pressed. This matters because btnAceptar decides between per-albaran and grouped runs only
    ''' from lbidcliente.
    ''' </summary>
    Private Sub txtCif_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCif.LostFocus
        cargarCliente()

    End Sub

    ''' <summary>
    ''' Looks up ing_clientes by the CIF in txtCif and shows the match in lbidcliente and
    ''' txtNombreCliente. With an empty box or no match nothing is cleared. A client found earlier
    ''' therefore stays selected, and btnAceptar will still run grouped for it.
    ''' </summary>
    Public Sub cargarCliente()
        If txtCif.Text <> "" Then
            ' The value returned by letraCif is written back to the box before the query, so the
            ' lookup and the user see the same CIF.
            txtCif.Text = letraCif(txtCif.Text)
            Dim dtCliente As DataTable
            ' The apostrophe doubling done inline here is the same rule textoSql applies.
            dtCliente = consultar("SELECT * FROM ing_clientes WHERE cif='" & txtCif.Text.Replace("'", "''") & "'", bdEmpresaServer)
            ' When several clients share the CIF, only the first row returned is used. When none
            ' match, both labels keep what they held before.
            If dtCliente.Rows.Count <> 0 Then
                lbidcliente.Text = dtCliente.Rows(0).Item("id")
                ' Unlike in the workers, this name is not trimmed, so empty surname columns leave
                ' trailing spaces in the box.
                txtNombreCliente.Text = dtCliente.Rows(0).Item("nombre") & " " & dtCliente.Rows(0).Item("apellido1") & " " & dtCliente.Rows(0).Item("apellido2")
            End If
            ' Focus moves to btnAceptar after every lookup of a non-empty CIF, whether or not a
            ' client was found.
            btnAceptar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' F4 in the CIF box opens the same client picker as btnCambiarEmpresa; other keys are ignored
    ''' here.
    ''' </summary>
    Private Sub txtCif_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCif.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarListaClientes()
        End Select
    End Sub

    ''' <summary>
    ''' Shows the client list modally, tagging it with a destination string through lbDestino. Once
    ''' the list closes, the client is reloaded from whatever txtCif then holds. Both the F4 key and
    ''' btnCambiarEmpresa end here.
    ''' </summary>
    Public Sub buscarListaClientes()
        With frmListadoClientes
            .lbDestino.Text = "facturarAlbaranes"
            .ShowDialog()
        End With
        ' cargarCliente runs only after ShowDialog returns, so it sees the box as the list form
        ' left it. If the box is empty it does nothing and the previous selection stands.
        cargarCliente()
    End Sub

    Private Sub frmFacturarAlbaranes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub


    ''' <summary>
    ''' Disposing on close releases the form. The four completion handlers also dispose it directly
    ''' once a run ends.
    ''' </summary>
    Private Sub frmFacturarAlbaranes_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub btnCambiarEmpresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCambiarEmpresa.Click
        buscarListaClientes()
    End Sub

    ''' <summary>
    ''' Entry point for every run. The guard stops a second start while any of the four workers is
    ''' busy. txtDocumento chooses invoice or proforma; any text other than Factura or Proforma does
    ''' nothing.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' Or evaluates all four IsBusy values, and a True from any one of them exits without
        ' starting work.
        If bwfacturarAlbaranes.IsBusy Or bwFacturarAgrupado.IsBusy Or bwProformaAlbaranes.IsBusy Or bwProformaAgrupado.IsBusy Then Exit Sub
        'Facturar albaranes
        Select Case txtDocumento.Text
            Case "Factura"

                ' An empty lbidcliente selects the per-albaran worker, but only after a Yes/No
                ' confirmation. A filled one starts the grouped worker at once, with no prompt.
                If lbidcliente.Text = "" Then
                    Dim ans As Integer = MsgBox("Al no seleccionar ningun cliente, se genera una factura por cada albarán a su correspondiente cliente ¿Desea continuar?",
                                MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso")
                    ' Answering No returns without showing the progress form or starting any
                    ' worker.
                    If ans = MsgBoxResult.Yes Then
                        Call frmProgreso.Show()
                        ' The maximum equals the total item count, checked or not, because every
                        ' worker reports the loop index i for each row. A list of 5 rows reports 0
                        ' to 4.
                        frmProgreso.pbProceso.Maximum = lvAlbaranes.Items.Count
                        ' RunWorkerAsync returns at once and DoWork runs on a pool thread. Any
                        ' exception it throws reaches RunWorkerCompleted as e.Error instead of
                        ' this handler.
                        bwfacturarAlbaranes.RunWorkerAsync()
                    End If
                Else
                    Call frmProgreso.Show()
                    frmProgreso.pbProceso.Maximum = lvAlbaranes.Items.Count
                    ' Grouped invoice: one header for the client in lbidcliente, holding lines
                    ' from every checked albaran.
                    bwFacturarAgrupado.RunWorkerAsync()
                End If

            Case "Proforma"
                ' Same choice as for invoices, but the proforma workers write ing_proformas and
                ' create no receipts.
                If lbidcliente.Text = "" Then
                    Dim ans As Integer = MsgBox("Al no seleccionar ningun cliente, se genera una proforma por cada albarán a su correspondiente cliente ¿Desea continuar?",
                                MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso")
                    If ans = MsgBoxResult.Yes Then
                        Call frmProgreso.Show()
                        frmProgreso.pbProceso.Maximum = lvAlbaranes.Items.Count
                        bwProformaAlbaranes.RunWorkerAsync()
                    End If
                Else
                    Call frmProgreso.Show()
                    frmProgreso.pbProceso.Maximum = lvAlbaranes.Items.Count
                    ' Grouped proforma for the client in lbidcliente, with the same line handling
                    ' as the grouped invoice.
                    bwProformaAgrupado.RunWorkerAsync()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Per-albaran invoicing. For each checked row it numbers and inserts an ing_facturas header
    ''' for the albaran's own client, copies the lines, marks the albaran FACTURADO and stores the
    ''' summed totals. It then writes the receipts and optionally prints. Every step for one albaran
    ''' finishes before the next row starts.
    ''' </summary>
    Private Sub bwfacturarAlbaranes_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwfacturarAlbaranes.DoWork
        ' The date is formatted for the database once. txtFecha.Text itself is parsed again with
        ' CDate for the numbering year and for the surcharge rate date.
        Dim fecha As String = formatoFechaDb(txtFecha.Text)
        Dim idFactura As Integer
        ' Declared outside the loop, so if the MAX query returns null the number from the previous
        ' invoice stays. Only on the first checked row does it fall back to 1.
        Dim numFactura As Integer = 1
        Dim rwAlbaran, rwCliente, rwFactura, rwActividad As DataRow
        Dim nombreCliente As String
        Dim descrFactura As String = ""

        ' Rows(0) throws when the activity id has no row. The exception ends the run before any
        ' insert and appears as e.Error in the completion handler.
        rwActividad = consultar("SELECT * FROM empresa_actividades WHERE id=" & idActividad & "", bdComunServer).Rows(0)
        Dim seriefactura As String = rwActividad("seriefactura")
        ' Underscores are stripped before use, so a stored series such as A_1 becomes A1 in both
        ' the numbering filter and the serie column.
        seriefactura = seriefactura.Replace("_", "")

        '** Facturar albaranes **

        'Facturar albaranes marcados
        Dim totalRecargo As Double
        ' Set from the client row inside the loop without a reset. When that conversion fails, the
        ' value from the previous albaran's client stays in force, or 0 for the first.
        Dim agrupar As Integer
        Dim dtAlbaranPartidas As DataTable
        Dim totalFactura, sumaBase, sumaCuotaIva, sumaCuotaRecargo, sumaCuotaRetencion, totalLote As Double
        ' Every row is visited so the progress index advances, but only checked rows produce a
        ' document.
        For i = 0 To lvAlbaranes.Items.Count - 1
            If lvAlbaranes.Items(i).Checked = True Then
                ' The item Text is converted implicitly, so a non-numeric text throws and stops
                ' the whole run.
                Dim idAlbaran As Integer = lvAlbaranes.Items(i).Text
                ' The surcharge accumulates per invoice, so it starts again from 0 for each
                ' albaran.
                totalRecargo = 0

                'obtener datos factura
                rwAlbaran = consultar("SELECT * FROM ing_albaranes WHERE id=" & idAlbaran & "", bdEmpresaServer).Rows(0)

                'Obtener numenacion documento
                rwFactura = consultar("SELECT Max(ing_facturas.numero) AS MaxDenumero FROM ing_facturas WHERE ing_facturas.serie='" & textoSql(seriefactura) & "' AND ing_facturas.fecha Between '" & CDate(txtFecha.Text).Year & "-01-01' And '" & CDate(txtFecha.Text).Year & "-12-31' And ing_facturas.papelera=0", bdEmpresaServer).Rows(0)
                ' The next number is the highest non-binned number in the same series and calendar
                ' year, plus one. A maximum of 41 for that year gives 42.
                If IsDBNull(rwFactura("MaxDenumero")) = False Then numFactura = CInt(Val(rwFactura("MaxDenumero")) + 1)

                'Crear factura
                rwCliente = consultar("Select * FROM ing_clientes WHERE id=" & rwAlbaran("idcliente") & "", bdEmpresaServer).Rows(0)
                ' The three name parts are joined with spaces and then trimmed. A client with
                ' first name Ana and empty surnames gives Ana, not Ana followed by two spaces.
                nombreCliente = rwCliente("nombre") & " " & rwCliente("apellido1") & " " & rwCliente("apellido2")
                nombreCliente = nombreCliente.ToString.Trim
                ' The header copies the client's CIF, payment fields and IBAN as they are now, so
                ' later edits to the client leave this invoice unchanged. Amount columns are not
                ' set here; they are written once the lines exist.
                execSql("INSERT INTO ing_facturas(fecha, numero, serie, " & _
                        "idcliente, cif, cliente, formapago, " & _
                        "numpagos, pago1, pago2, " & _
                        "pago3, pago4, iban, imprimircuentaempresa, idactividad, idusuario, sincronizado)" & _
                        "VALUES ('" & fecha & "', '" & numFactura & "', " & _
                        "'" & textoSql(seriefactura) & "', '" & rwCliente("id") & "', '" & textoSql(rwCliente("cif")) & "', " & _
                        "'" & textoSql(nombreCliente) & "', " & _
                        "'" & textoSql(rwCliente("formapago")) & "', " & rwCliente("numpagos") & ", " & _
                        "'" & textoSql(rwCliente("pago1")) & "', '" & textoSql(rwCliente("pago2")) & "', '" & textoSql(rwCliente("pago3")) & "', " & _
                        "'" & textoSql(rwCliente("pago4")) & "', " & _
                        "'" & textoSql(rwCliente("iban")) & "', " & rwCliente("imprimircuentaempresa") & ", " & idActividad & ", " & RWUSUARIOACTIVO("id") & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)

                ' Read right after the insert, the largest id among the active user's invoices is
                ' taken as the new header. Every line, total update and receipt below is keyed by
                ' it.
                idFactura = consultar("SELECT Max(ing_facturas.id) AS MaxDeid FROM ing_facturas WHERE idusuario=" & RWUSUARIOACTIVO("id") & "", bdEmpresaServer).Rows(0).Item("MaxDeid")


                'Obtener albaranpartidas
                dtAlbaranPartidas = consultar("Select * FROM ing_albaranespartidas WHERE idalbaran=" & rwAlbaran("id") & "", bdEmpresaServer)

                'Agrupar partidas de albaranes
                Try
                    ' When agruparpartidas is DBNull or cannot be converted, CInt throws and the
                    ' empty Catch leaves agrupar unchanged. A nonzero value only suppresses the
                    ' heading line below; this worker still copies lines one for one.
                    agrupar = CInt(rwCliente("agruparpartidas"))
                Catch ex As Exception

                End Try

                'Crear encabecedado albaran
                If agrupar = 0 Then
                    ' The heading text is built from the albaran number, its own serie letter and
                    ' the activity's albaran series. Each null is taken as an empty string before
                    ' ordenNumeroSerie combines them.
                    Dim numAlbaran As String = rwAlbaran("numero")
                    Dim letraAlbaran As String = ""
                    If IsDBNull(rwAlbaran("serie")) = False Then
                        letraAlbaran = rwAlbaran("serie")
                    End If
                    Dim serieAlbaran As String = ""
                    If IsDBNull(rwActividad("seriealbaran")) = False Then
                        serieAlbaran = rwActividad("seriealbaran")
                    End If
                    Dim nfAlbaran As String = ordenNumeroSerie(serieAlbaran, numAlbaran, letraAlbaran)
                    ' The heading reads '>>> Albaran Nº', then the combined number, the albaran
                    ' date in its default string form and the client's trade name.
                    descrFactura = ">>> Albaran Nº " & nfAlbaran & " del " & rwAlbaran("fecha") & " - " & rwCliente("nombrecomercial")
                    ' Only idfactura, concepto, origen and idorigen are written for the heading
                    ' row. origen ALBARAN with idorigen ties it to the source albaran, just like
                    ' the copied lines.
                    execSql("INSERT INTO ing_facturaspartidas(idfactura, concepto, origen, idorigen) " & _
                            "VALUES (" & idFactura & ", " & _
                            "'" & textoSql(descrFactura) & "', 'ALBARAN', " & idAlbaran & ")", bdEmpresaServer)
                End If

                'Insertar partidas en la factura
                For x = 0 To dtAlbaranPartidas.Rows.Count - 1
                    ' A non-empty lote is appended to the concept, so Tornillo with lote L5
                    ' becomes 'Tornillo  (F. caducidad/Lote: L5)'. A null or empty lote leaves the
                    ' concept as it is.
                    Dim dtoLote As String = ""
                    If IsDBNull(dtAlbaranPartidas.Rows(x).Item("lote")) = False Then
                        If dtAlbaranPartidas.Rows(x).Item("lote") <> "" Then
                            If dtAlbaranPartidas.Rows(x).Item("lote") <> "" Then
                                dtoLote = "  (F. caducidad/Lote: " & dtAlbaranPartidas.Rows(x).Item("lote") & ")"
                            End If
                        End If
                    End If
                    ' Every amount is copied from the albaran line as stored, with no
                    ' recalculation, so the invoice sums equal the albaran line sums.
                    execSql("INSERT INTO ing_facturaspartidas (idfactura, referencia, " & _
                            "concepto, detalle, cantidad, " & _
                            "precio, subtotal, dto, " & _
                            "total, iva, cuotaiva, " & _
                            "retencion, cuotaretencion, origen, idorigen) " & _
                            "VALUES(" & idFactura & ", '" & _
                            textoSql(dtAlbaranPartidas.Rows(x).Item("referencia")) & "', '" & _
                            textoSql(dtAlbaranPartidas.Rows(x).Item("concepto") & dtoLote) & "', '" & _
                            textoSql(dtAlbaranPartidas.Rows(x).Item("detalle")) & "', '" & _
                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("cantidad")) & "', '" & _
                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("precio")) & "', '" & _
                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("subtotal")) & "', '" & _
                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("dto")) & "', '" & _
                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("total")) & "', '" & _
                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("iva")) & "', '" & _
                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("cuotaiva")) & "', '" & _
                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("retencion")) & "', '" & _
                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("cuotaretencion")) & "', 'ALBARAN', " & _
                            idAlbaran & ")", bdEmpresaServer)
                    'Realizar Calculo de recargo
                    If rwCliente("recargo") = True Then
                        ' The surcharge is the line total times the rate recargoValor gives for
                        ' that VAT percentage and the document date, divided by 100. A total of
                        ' 100 with a rate of 4 adds 4.
                        totalRecargo += (dtAlbaranPartidas.Rows(x).Item("total") * recargoValor(dtAlbaranPartidas.Rows(x).Item("iva"), formatoFechaDb(CDate(txtFecha.Text)), 0) / 100)
                    Else
                        ' For a client without surcharge, the accumulator is held at 0 on every
                        ' line.
                        totalRecargo = 0
                    End If
                Next

                'Marcar albaran como facturado
                execSql("UPDATE ing_albaranes SET estado='FACTURADO', sincronizado='" & formatoFechaHoraDb(Date.Now) & "' " & _
                        "WHERE id=" & rwAlbaran("id") & "", bdEmpresaServer)

                '*** Actualizar totales ***
                Dim dtTotales As DataTable = consultar("SELECT idfactura, Sum(total) AS SumaDetotal, Sum(cuotaiva) AS SumaDecuotaiva, Sum(cuotaretencion) AS SumaDecuotaretencion FROM ing_facturaspartidas GROUP BY idfactura HAVING idfactura=" & idFactura & "", bdEmpresaServer)
                ' Reset for each invoice because these sums are declared outside the loop.
                ' Otherwise the previous invoice's figures would carry into any Try below that
                ' fails.
                sumaBase = 0
                sumaCuotaIva = 0
                sumaCuotaRecargo = 0
                sumaCuotaRetencion = 0
                totalFactura = 0
                'Total base
                Try
                    ' If the totals query returns no row, each Try skips its assignment and the
                    ' variable keeps the 0 it was given for this note.
                    sumaBase = dtTotales.Rows(0)("SumaDetotal")
                Catch ex As Exception
                End Try
                'Total iva
                Try
                    sumaCuotaIva = dtTotales.Rows(0)("SumaDecuotaiva")
                Catch ex As Exception
                End Try
                'Total recargo
                Try
                    sumaCuotaRecargo = totalRecargo
                Catch ex As Exception
                End Try
                'Total retencion
                Try
                    sumaCuotaRetencion = dtTotales.Rows(0)("SumaDecuotaretencion")
                Catch ex As Exception
                End Try
                'Total factura
                Try
                    ' The grand total adds base, VAT, surcharge and the retention sum, each with
                    ' its stored sign: base 200, VAT 42, surcharge 0 and retention -30 give 212.
                    ' If any sum is DBNull the addition throws, and the empty Catch leaves the
                    ' total at 0 while the separate fields keep their values.
                    totalFactura = dtTotales.Rows(0)("SumaDetotal") + dtTotales.Rows(0)("SumaDecuotaiva") + totalRecargo + dtTotales.Rows(0)("SumaDecuotaretencion")
                Catch ex As Exception
                End Try
                ' Header amounts are written only after all lines exist, because they are read
                ' back from ing_facturaspartidas rather than summed in memory; the surcharge is
                ' the exception.
                execSql("UPDATE ing_facturas SET base='" & formatoDecimalDb(sumaBase) & "', " & _
                        "iva='" & formatoDecimalDb(sumaCuotaIva) & "', " & _
                        "recargo='" & formatoDecimalDb(sumaCuotaRecargo) & "', " & _
                        "retencion='" & formatoDecimalDb(sumaCuotaRetencion) & "', " & _
                        "total='" & formatoDecimalDb(totalFactura) & "' WHERE id=" & idFactura & "", bdEmpresaServer)

                'Crear recibo

                totalLote = totalFactura

                ' Format's long date pattern writes out weekday and month names, which follow the
                ' current culture.
                Dim concepto As String = "Pago correspondiente a la factura " & numFactura & " del " & Format(CDate(fecha), "dddd, d 'de' MMMM 'de' yyyy")
                Dim numRecibo As Integer = 1
                Dim dtRecibo As DataTable
                ' With numpagos 0 the whole total becomes one receipt due on the invoice date.
                ' Otherwise it is split into numpagos receipts below.
                If rwCliente("numpagos") = 0 Then
                    Try
                        dtRecibo = consultar("SELECT Max(numero) AS MaxDenumero " &
                                    "FROM ing_recibos WHERE (((fecha) Between '" & Format(CDate(fecha), "yyyy") & "-01-01' And " & _
                                    "'" & Format(CDate(fecha), "yyyy") & "-12-31')) ORDER BY Max(numero)", bdEmpresaServer)
                        ' Receipt numbers run per calendar year of the invoice date, across all
                        ' receipts: a maximum of 17 gives 18. If the query or the conversion
                        ' throws, the Catch leaves numRecibo at 1.
                        numRecibo = Val(dtRecibo.Rows(0).Item("MaxDenumero")) + 1
                    Catch ex As Exception
                    End Try
                    concepto = "Pago correspondiente a la factura " & numFactura & " del " & Format(CDate(fecha), "dddd, d 'de' MMMM 'de' yyyy")
                    ' The single receipt carries the client's town, payment method and IBAN, with
                    ' the full total as importe. The invoice date serves as both issue and due
                    ' date, and situacion is 'Pte de cobro'.
                    execSql("INSERT INTO ing_recibos (idfactura, numero, localidad, importe, " & _
                            "fecha, vencimiento, concepto,  formapago, iban, " & _
                            "idcliente, situacion)" & _
                            "VALUES(" & idFactura & ", '" & numRecibo & "', " & _
                            "'" & textoSql(rwCliente("poblacion")) & "', " & _
                            "'" & formatoDecimalDb(totalLote) & "', '" & fecha & "', '" & fecha & "', '" & concepto & "', " & _
                            "'" & textoSql(rwCliente("formapago")) & "', " & _
                            "'" & textoSql(rwCliente("iban")) & "', " & rwCliente("id") & ", " & _
                            "'Pte de cobro')", bdEmpresaServer)
                Else
                    ' importe starts at the full total and loses one rounded share per payment, so
                    ' the last receipt absorbs any rounding difference.
                    Dim importe = totalLote
                    Dim impuesto As Double = 0
                    Dim vencimiento As String = ""
                    ' numpagos is read as an Object and converted for the loop bound. x numbers
                    ' the payments from 1 and is stored in plazo.
                    For x = 1 To rwCliente("numpagos")
                        Try
                            dtRecibo = consultar("SELECT Max(numero) AS MaxDenumero " &
                                    "FROM ing_recibos WHERE (((fecha) Between '" & Format(CDate(fecha), "yyyy") & "-01-1'" & _
                                    " AND '" & Format(CDate(fecha), "yyyy") & "-12-31'))" & _
                                    " ORDER BY Max(numero)", bdEmpresaServer)
                            ' Queried again on each pass because the previous pass has just
                            ' inserted a receipt, so consecutive payments get consecutive numbers.
                            numRecibo = Val(dtRecibo.Rows(0).Item("MaxDenumero")) + 1
                        Catch ex As Exception
                        End Try
                        ' Take a two-decimal culture, a total of 100 and 3 payments. Payments 1
                        ' and 2 each get FormatNumber of 33.333..., which is 33.33, and importe
                        ' drops to 33.34. Payment 3 gets that remainder, so the receipts add back
                        ' to 100.
                        If x <> rwCliente("numpagos") Then
                            ' FormatNumber returns a string rounded to the culture's default
                            ' decimals, which is converted back to Double on assignment.
                            impuesto = FormatNumber(totalFactura / rwCliente("numpagos"))
                            importe = importe - FormatNumber((totalFactura / rwCliente("numpagos")))
                        Else
                            impuesto = FormatNumber(importe)
                        End If
                        ' The due date adds to the invoice date a number of days taken from the
                        ' client row at zero-based column index x + 19. Payment 1 reads index 20
                        ' and payment 2 reads index 21, so the column order of ing_clientes
                        ' matters here.
                        vencimiento = formatoFechaDb(DateAdd("d", Val(rwCliente.Item(x + 19)), DateValue(fecha)))
                        If rwCliente("numpagos") > 1 Then
                            ' Only with more than one payment is the concept rewritten as 'xº pago
                            ' de n'. A single payment keeps the plain concept set before the loop.
                            concepto = x & "º pago de " & rwCliente("numpagos") & " correspondiente a la factura " & numFactura & " del " & Format(CDate(fecha), "dddd, d 'de' MMMM 'de' yyyy")
                        End If

                        ' Unlike the single-receipt insert, this one also stores plazo and a
                        ' separate due date for each payment.
                        execSql("INSERT INTO ing_recibos (idfactura, numero, localidad, importe, " & _
                                "fecha, vencimiento,  concepto,  formapago, iban, " & _
                                "idcliente, plazo, situacion)" & _
                                "VALUES(" & idFactura & ", '" & numRecibo & "', " & _
                                "'" & textoSql(rwCliente("poblacion")) & "', " & _
                                "'" & formatoDecimalDb(impuesto) & "', '" & fecha & "', '" & vencimiento & "', '" & concepto & "', " & _
                                "'" & textoSql(rwCliente("formapago")) & "', " & _
                                "'" & textoSql(rwCliente("iban")) & "', " & rwCliente("id") & ", '" & x & "', " & _
                                "'Pte de cobro')", bdEmpresaServer)
                    Next x
                End If

                'Imprimir facturacion
                If chImprimirFactura.Checked = True Then
                    ' Printing happens inside the loop, once per invoice and right after its
                    ' receipts, using the copy count from udCopias.
                    Call modIngresos.imprimirFactura(idFactura, udCopias.Value, False, RWEMPRESA)
                End If
            End If
            ' Reported for every row, checked or not, so the last value sent is Count - 1.
            bwfacturarAlbaranes.ReportProgress(i)
        Next
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. ProgressPercentage carries the row index rather than a percentage and
    ''' is passed on unchanged.
    ''' </summary>
    Private Sub bwfacturarAlbaranes_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwfacturarAlbaranes.ProgressChanged
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork ends. The progress form closes first, then either the
    ''' error message or the notification is shown, and the form is disposed in both cases.
    ''' </summary>
    Private Sub bwfacturarAlbaranes_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwfacturarAlbaranes.RunWorkerCompleted
        frmProgreso.Close()
        If e.Error IsNot Nothing Then MsgBox(e.Error.Message, MsgBoxStyle.Exclamation)
        'Notificar
        If e.Error Is Nothing Then Call notificarDespacho("Facturas emitidas")
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Grouped invoicing. One ing_facturas header is created and numbered once for the client in
    ''' lbidcliente. The lines of every checked albaran are then added to it according to that
    ''' client's agruparpartidas. Totals and receipts are computed once for the whole invoice, and
    ''' nothing is printed by this worker.
    ''' </summary>
    Private Sub bwFacturarAgrupado_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwFacturarAgrupado.DoWork
        '*** Factura agrupada of ***
        Dim fecha As String = formatoFechaDb(txtFecha.Text)
        Dim numFactura As Integer = 1
        Dim rwCliente, rwAlbaran, rwFactura, rwActividad As DataRow
        Dim nombreCliente As String
        Dim descrFactura As String = ""

        rwActividad = consultar("SELECT * FROM empresa_actividades WHERE id=" & idActividad & "", bdComunServer).Rows(0)
        Dim seriefactura As String = rwActividad("seriefactura")
        seriefactura = seriefactura.Replace("_", "")


        'Obtener numenacion documento
        rwFactura = consultar("SELECT Max(ing_facturas.numero) AS MaxDenumero FROM ing_facturas WHERE ing_facturas.serie='" & textoSql(seriefactura) & "' AND ing_facturas.fecha Between '" & CDate(txtFecha.Text).Year & "-01-01' And '" & CDate(txtFecha.Text).Year & "-12-31' AND ing_facturas.papelera=0", bdEmpresaServer).Rows(0)
        ' Numbered once for the single invoice. With no earlier invoice in the series and year it
        ' stays 1.
        If IsDBNull(rwFactura("MaxDenumero")) = False Then numFactura = CInt(Val(rwFactura("MaxDenumero")) + 1)

        'Crear factura
        rwCliente = consultar("Select * FROM ing_clientes WHERE id=" & lbidcliente.Text & "", bdEmpresaServer).Rows(0)
        nombreCliente = rwCliente("nombre") & " " & rwCliente("apellido1") & " " & rwCliente("apellido2")
        nombreCliente = nombreCliente.ToString.Trim
        ' The header belongs to the selected client, whose payment terms also drive the receipts
        ' at the end.
        execSql("INSERT INTO ing_facturas(fecha, numero, serie, " &
                " idcliente, cif, cliente, formapago, " &
                "numpagos, pago1, pago2, " &
                "pago3, pago4, iban, imprimircuentaempresa, idactividad, idusuario, sincronizado)" &
                "VALUES ('" & fecha & "', " &
                " '" & numFactura & "', '" & textoSql(seriefactura) & "', '" & rwCliente("id") & "', '" & textoSql(rwCliente("cif")) & "', " &
                "'" & textoSql(nombreCliente) & "', " &
                "'" & textoSql(rwCliente("formapago")) & "', " & rwCliente("numpagos") & ", " &
                "'" & textoSql(rwCliente("pago1")) & "', '" & textoSql(rwCliente("pago2")) & "', '" & textoSql(rwCliente("pago3")) & "', " &
                "'" & textoSql(rwCliente("pago4")) & "', " &
                "'" & textoSql(rwCliente("iban")) & "', " & rwCliente("imprimircuentaempresa") & ", " & idActividad & ", " & RWUSUARIOACTIVO("id") & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)

        ' Here the id is the highest id owned by the active user, so this read must follow its own
        ' insert directly.
        Dim idFactura As Integer = consultar("SELECT Max(ing_facturas.id) AS MaxDeid FROM ing_facturas WHERE idusuario=" & RWUSUARIOACTIVO("id") & "", bdEmpresaServer).Rows(0).Item("MaxDeid")

        '** Facturar albaranes agrupados**
        'Facturar albaranes marcados
        Dim totalRecargo As Double
        ' Here a DBNull agruparpartidas is checked explicitly and counts as 0. The value chooses
        ' between keeping albaranes apart under heading lines (0) and merging equal lines (1). Any
        ' other value matches no Case: no lines are copied and no albaran is marked, but totals
        ' and receipts are still written.
        Dim agrupar As Integer = 0
        If IsDBNull(rwCliente("agruparpartidas")) = False Then
            agrupar = CInt(rwCliente("agruparpartidas"))
        End If
        Select Case agrupar
            Case 0
                'NO agrupar albaranes
                For i = 0 To lvAlbaranes.Items.Count - 1
                    If lvAlbaranes.Items(i).Checked = True Then
                        Dim idAlbaran As Integer = lvAlbaranes.Items(i).Text
                        ' The albaran row supplies the number, series and client used for the
                        ' heading.
                        rwAlbaran = consultar("SELECT * FROM ing_albaranes WHERE id=" & idAlbaran & "", bdEmpresaServer).Rows(0)
                        'Obtener albaranpartidas
                        Dim dtAlbaranPartidas As DataTable = consultar("SELECT * FROM ing_albaranespartidas WHERE idalbaran=" & rwAlbaran("id") & "", bdEmpresaServer)
                        Dim numAlbaran As String = rwAlbaran("numero")
                        Dim letraAlbaran As String = ""
                        If IsDBNull(rwAlbaran("serie")) = False Then
                            letraAlbaran = rwAlbaran("serie")
                        End If
                        Dim serieAlbaran As String = ""
                        If IsDBNull(rwActividad("seriealbaran")) = False Then
                            serieAlbaran = rwActividad("seriealbaran")
                        End If
                        Dim nfAlbaran As String = ordenNumeroSerie(serieAlbaran, numAlbaran, letraAlbaran)
                        ' The heading names the trade name of the client on the albaran, which may
                        ' differ from the invoice client.
                        Dim rwClienteAlbaran As DataRow = consultar("Select * FROM ing_clientes WHERE id=" & rwAlbaran("idcliente") & "", bdEmpresaServer).Rows(0)

                        'Crear encabecedado albaran
                        descrFactura = ">>> Albaran Nº " & nfAlbaran & " del " & rwAlbaran("fecha") & " - " & rwClienteAlbaran("nombrecomercial")
                        ' The heading line for each albaran is written before its lines and
                        ' carries no amounts.
                        execSql("INSERT INTO ing_facturaspartidas(idfactura,  " &
                                "concepto, origen, idorigen) " &
                                "VALUES (" & idFactura & ", " & "" &
                                "'" & textoSql(descrFactura) & "', 'ALBARAN', " & idAlbaran & ")", bdEmpresaServer)
                        'Insertar partidas en la factura
                        For x = 0 To dtAlbaranPartidas.Rows.Count - 1
                            ' This copy writes neither detalle nor the lote suffix, unlike the
                            ' per-albaran worker. Amounts are copied as stored.
                            execSql("INSERT INTO ing_facturaspartidas ( " &
                                     "idfactura, referencia, concepto, " &
                                     "cantidad, precio, subtotal, dto, " &
                                     "total, iva, cuotaiva, retencion, cuotaretencion, " &
                                     "origen, idorigen)" &
                                     "VALUES(" & idFactura & ", '" &
                                     textoSql(dtAlbaranPartidas.Rows(x).Item("referencia")) & "', '" &
                                     textoSql(dtAlbaranPartidas.Rows(x).Item("concepto")) & "', '" &
                                     formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("cantidad")) & "', '" &
                                     formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("precio")) & "', '" &
                                     formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("subtotal")) & "', '" &
                                     formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("dto")) & "', '" &
                                     formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("total")) & "', '" &
                                     formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("iva")) & "', '" &
                                     formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("cuotaiva")) & "', '" &
                                     formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("retencion")) & "', '" &
                                     formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("cuotaretencion")) & "', " &
                                     "'ALBARAN', " & idAlbaran & ")", bdEmpresaServer)

                            'Realizar Calculo de recargo
                            If rwCliente("recargo") = True Then
                                ' rwCliente is the invoice client here, so its recargo flag
                                ' applies to lines from every albaran.
                                totalRecargo += (dtAlbaranPartidas.Rows(x).Item("total") * recargoValor(dtAlbaranPartidas.Rows(x).Item("iva"), formatoFechaDb(CDate(txtFecha.Text)), 0) / 100)
                            Else
                                totalRecargo = 0
                            End If
                        Next

                        'Marcar albaran como facturado
                        execSql("UPDATE ing_albaranes SET estado='FACTURADO', sincronizado='" & formatoFechaHoraDb(Date.Now) & "' " &
                                "WHERE id=" & rwAlbaran("id") & "", bdEmpresaServer)
                    End If
                    ' Progress is reported per row after that albaran's lines and status are
                    ' written.
                    bwFacturarAgrupado.ReportProgress(i)
                Next
            Case 1
                'Agrupar albaranes
                For i = 0 To lvAlbaranes.Items.Count - 1
                    If lvAlbaranes.Items(i).Checked = True Then
                        Dim dtoLote As String = ""
                        Dim idAlbaran As Integer = lvAlbaranes.Items(i).Text
                        ' This branch reads the lines straight from the item id without loading
                        ' the albaran row, since no heading is written.
                        Dim dtAlbaranPartidas As DataTable = consultar("Select * FROM ing_albaranespartidas WHERE idalbaran=" & idAlbaran & "", bdEmpresaServer)
                        For x = 0 To dtAlbaranPartidas.Rows.Count - 1
                            'Saltar lineas de "### Pedido"
                            If dtAlbaranPartidas.Rows(x).Item("concepto").ToString.Contains("### Pedido") Then
                                ' Lines whose concept contains '### Pedido' are left out of the
                                ' invoice, and only progress is reported. The same index may
                                ' therefore be reported several times for one albaran.
                                bwFacturarAgrupado.ReportProgress(i)
                            Else
                                dtoLote = ""
                                ' The lote suffix becomes part of the concept and so of the match
                                ' key below. The same product with two different lotes stays on
                                ' two lines.
                                If IsDBNull(dtAlbaranPartidas.Rows(x).Item("lote")) = False Then
                                    If dtAlbaranPartidas.Rows(x).Item("lote") <> "" Then
                                        'fechacaducidad
                                        dtoLote = "  (F. caducidad/Lote: " & dtAlbaranPartidas.Rows(x).Item("lote") & ")"
                                    Else
                                        dtoLote = ""
                                    End If
                                End If
                                ' An existing line of this invoice matches when referencia,
                                ' concept with lote, precio and dto are all equal; cantidad, VAT
                                ' and retention are not part of the key. Origin is not checked
                                ' either, so equal lines from different albaranes merge.
                                Dim dtRepetidos As DataTable = consultar("SELECT id, cantidad FROM ing_facturaspartidas WHERE idfactura=" & idFactura & " And referencia='" & textoSql(dtAlbaranPartidas.Rows(x).Item("referencia")) & "'" &
                                                                                   " And concepto='" & textoSql(dtAlbaranPartidas.Rows(x).Item("concepto") & dtoLote) & "'" &
                                                                                   " And precio=" & formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("precio")) & "" &
                                                                                   " And dto=" & formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("dto")) & "", bdEmpresaServer)
                                ' With no match, the line is inserted, and the line's total is
                                ' written into subtotal as well as total.
                                If dtRepetidos.Rows.Count = 0 Then
                                    execSql("INSERT INTO ing_facturaspartidas ( " &
                                            "idfactura, referencia, concepto, " &
                                            "cantidad, precio, subtotal, dto, " &
                                            "total, iva, cuotaiva, retencion, cuotaretencion, " &
                                            "origen, idorigen)" &
                                            "VALUES(" & idFactura & ", '" &
                                            textoSql(dtAlbaranPartidas.Rows(x).Item("referencia")) & "', '" &
                                            textoSql(dtAlbaranPartidas.Rows(x).Item("concepto") & dtoLote) & "', '" &
                                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("cantidad")) & "', '" &
                                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("precio")) & "', '" &
                                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("total")) & "', '" &
                                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("dto")) & "', '" & '(porque las filas ya vinen desglosadas en total)
                                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("total")) & "', '" &
                                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("iva")) & "', '" &
                                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("cuotaiva")) & "', '" &
                                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("retencion")) & "', '" &
                                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("cuotaretencion")) & "', " &
                                            "'ALBARAN', " & idAlbaran & ")", bdEmpresaServer)
                                Else
                                    ' On a match, quantities add and the amounts are recalculated
                                    ' from the incoming line's price, discount and rates. An
                                    ' existing 2 plus a new 3 at precio 10, dto 10, VAT 21 and
                                    ' retention 15 gives cantidad 5, subtotal 50, total 45,
                                    ' cuotaiva 9.45 and cuotaretencion -6.75.
                                    Dim cantidad As Double = dtRepetidos.Rows(0).Item("cantidad") + dtAlbaranPartidas.Rows(x).Item("cantidad")
                                    Dim precio As Double = dtAlbaranPartidas.Rows(x).Item("precio")
                                    Dim subtotal As Double = cantidad * precio
                                    Dim dto As Double = dtAlbaranPartidas.Rows(x).Item("dto")
                                    Dim total As Double = subtotal - (subtotal * dto / 100)

                                    Dim iva As Double = dtAlbaranPartidas.Rows(x).Item("iva")
                                    Dim cuotaiva As Double = total * iva / 100
                                    Dim retencion As Double = dtAlbaranPartidas.Rows(x).Item("retencion")
                                    ' Retention is stored as a negative amount, which the grand
                                    ' total later adds.
                                    Dim cuotaretencion As Double = -(total * retencion / 100)


                                    ' The update overwrites idorigen with the current albaran, so
                                    ' a merged line points only at the last albaran that fed it.
                                    execSql("UPDATE ing_facturaspartidas SET " &
                                         "cantidad='" & formatoDecimalDb(cantidad) & "', " &
                                         "precio='" & formatoDecimalDb(precio) & "', " &
                                         "subtotal='" & formatoDecimalDb(subtotal) & "', " &
                                         "dto='" & formatoDecimalDb(dto) & "', " &
                                         "total='" & formatoDecimalDb(total) & "', " &
                                         "iva='" & formatoDecimalDb(iva) & "', " &
                                         "cuotaiva='" & formatoDecimalDb(cuotaiva) & "', " &
                                         "retencion='" & formatoDecimalDb(retencion) & "', " &
                                         "cuotaretencion='" & formatoDecimalDb(cuotaretencion) & "', " &
                                         "origen='ALBARAN', " &
                                         "idorigen=" & idAlbaran & " " &
                                         "WHERE id=" & dtRepetidos.Rows(0).Item("id") & "", bdEmpresaServer)
                                End If
                                'Realizar Calculo de recargo
                                If rwCliente("recargo") = True Then
                                    ' The surcharge is added per incoming line from that line's
                                    ' own total and VAT rate, not from the merged line's figures.
                                    totalRecargo += (dtAlbaranPartidas.Rows(x).Item("total") * recargoValor(dtAlbaranPartidas.Rows(x).Item("iva"), formatoFechaDb(CDate(txtFecha.Text)), 0) / 100)
                                Else
                                    totalRecargo = 0
                                End If
                            End If
                        Next

                        ' Ordendar partidas alfabeticamente
                        Dim dtFacturas As DataTable = consultar("SELECT * FROM ing_facturaspartidas WHERE idfactura =" & idFactura & " ORDER BY ing_facturaspartidas.concepto ASC", bdEmpresaServer)
                        ' After each albaran, every line of the invoice is renumbered in orden
                        ' from 0 by ascending concept. The final order is therefore alphabetical
                        ' over all merged albaranes.
                        For x = 0 To dtFacturas.Rows.Count - 1
                            execSql("UPDATE ing_facturaspartidas SET orden=" & x & " WHERE id=" & dtFacturas.Rows(x)("id") & "", bdEmpresaServer)
                        Next

                        'Marcar albaran como facturado
                        execSql("UPDATE ing_albaranes SET estado='FACTURADO', sincronizado='" & formatoFechaHoraDb(Date.Now) & "' " &
                                "WHERE id=" & lvAlbaranes.Items(i).Text & "", bdEmpresaServer)
                    End If
                    bwFacturarAgrupado.ReportProgress(i)
                Next
        End Select

        '*** Actualizar totales ***
        Dim dtTotales As DataTable = consultar("SELECT idfactura, Sum(total) AS SumaDetotal, Sum(cuotaiva) AS SumaDecuotaiva, Sum(cuotaretencion) AS SumaDecuotaretencion FROM ing_facturaspartidas GROUP BY idfactura HAVING idfactura=" & idFactura & "", bdEmpresaServer)
        ' Declared here, so each sum starts at 0 and keeps 0 if its Try fails.
        Dim totalFactura, sumaBase, sumaCuotaIva, sumaCuotaRecargo, sumaCuotaRetencion As Double
        'Total base
        Try
            sumaBase = dtTotales.Rows(0)("SumaDetotal")
        Catch ex As Exception
        End Try
        'Total iva
        Try
            sumaCuotaIva = dtTotales.Rows(0)("SumaDecuotaiva")
        Catch ex As Exception
        End Try
        'Total recargo
        Try
            sumaCuotaRecargo = totalRecargo
        Catch ex As Exception
        End Try
        'Total retencion
        Try
            sumaCuotaRetencion = dtTotales.Rows(0)("SumaDecuotaretencion")
        Catch ex As Exception
        End Try
        'Total factura
        Try
            ' Same grand total formula as the per-albaran worker, taken over all lines of the
            ' single invoice.
            totalFactura = dtTotales.Rows(0)("SumaDetotal") + dtTotales.Rows(0)("SumaDecuotaiva") + totalRecargo + dtTotales.Rows(0)("SumaDecuotaretencion")
        Catch ex As Exception
        End Try

        execSql("UPDATE ing_facturas SET base='" & formatoDecimalDb(sumaBase) & "', " &
            "iva='" & formatoDecimalDb(sumaCuotaIva) & "', " &
            "recargo='" & formatoDecimalDb(sumaCuotaRecargo) & "', " &
            "retencion='" & formatoDecimalDb(sumaCuotaRetencion) & "', " &
            "total='" & formatoDecimalDb(totalFactura) & "' WHERE id=" & idFactura & "", bdEmpresaServer)

        ' totalLote is the amount that is split into receipts.
        Dim totalLote As Double = totalFactura
        Dim concepto As String = "Pago correspondiente a la factura " & numFactura & " del " & Format(CDate(fecha), "dddd, d 'de' MMMM 'de' yyyy")
        Dim numRecibo As Integer = 1
        Dim dtRecibo As DataTable
        ' The receipt rules match the per-albaran worker: one receipt when numpagos is 0,
        ' otherwise numpagos receipts with the remainder on the last.
        If rwCliente("numpagos") = 0 Then
            Try
                dtRecibo = consultar("SELECT Max(numero) AS MaxDenumero " &
                                "FROM ing_recibos WHERE (((fecha) Between '" & Format(CDate(fecha), "yyyy") & "-01-1'" & _
                                " AND '" & Format(CDate(fecha), "yyyy") & "-12-31'))" & _
                                " ORDER BY Max(numero)", bdEmpresaServer)
                numRecibo = Val(dtRecibo.Rows(0).Item("MaxDenumero")) + 1
            Catch ex As Exception

            End Try
            concepto = "Pago correspondiente a la factura " & numFactura & " del " & Format(CDate(fecha), "dddd, d 'de' MMMM 'de' yyyy")
            execSql("INSERT INTO ing_recibos (idfactura, numero, localidad, importe, " & _
                    "fecha, vencimiento, concepto,  formapago, iban, " & _
                    "idcliente, situacion) VALUES(" & idFactura & ", " & _
                    "'" & numRecibo & "', '" & textoSql(rwCliente("poblacion")) & "', " & _
                    "'" & formatoDecimalDb(totalLote) & "', '" & fecha & "', '" & fecha & "', '" & concepto & "', " & _
                    "'" & textoSql(rwCliente("formapago")) & "', " & _
                    "'" & textoSql(rwCliente("iban")) & "', " & rwCliente("id") & ", " & _
                    "'Pte de cobro')", bdEmpresaServer)
        Else
            Dim importe = totalLote
            Dim impuesto As Double = 0
            Dim vencimiento As String = ""
            For x = 1 To rwCliente("numpagos")
                Try
                    dtRecibo = consultar("SELECT Max(numero) AS MaxDenumero " &
                                "FROM ing_recibos WHERE (((fecha) Between '" & Format(CDate(fecha), "yyyy") & "-01-1'" & _
                                " AND '" & Format(CDate(fecha), "yyyy") & "-12-31'))" & _
                                " ORDER BY Max(numero)", bdEmpresaServer)
                    ' Queried again per payment so that each new receipt takes the next free
                    ' number for the year.
                    numRecibo = Val(dtRecibo.Rows(0).Item("MaxDenumero")) + 1
                Catch ex As Exception
                End Try
                If x <> rwCliente("numpagos") Then
                    impuesto = FormatNumber(totalFactura / rwCliente("numpagos"))
                    ' Each share is subtracted after rounding, which leaves the last payment to
                    ' carry the rounding difference.
                    importe = importe - FormatNumber((totalFactura / rwCliente("numpagos")))
                Else
                    impuesto = FormatNumber(importe)
                End If
                ' Due dates again come from the client row at zero-based column index x + 19.
                vencimiento = formatoFechaDb(DateAdd("d", Val(rwCliente.Item(x + 19)), DateValue(fecha)))
                If rwCliente("numpagos") > 1 Then
                    concepto = x & "º pago de " & rwCliente("numpagos") & " correspondiente a la factura " & numFactura & " del " & Format(CDate(fecha), "dddd, d 'de' MMMM 'de' yyyy")
                End If

                execSql("INSERT INTO ing_recibos (idfactura, numero, localidad, importe, " & _
                        "fecha, vencimiento,  concepto,  formapago, iban, " & _
                        "idcliente, plazo, situacion)" & _
                        "VALUES(" & idFactura & ", " & _
                        "'" & numRecibo & "', '" & textoSql(rwCliente("poblacion")) & "', " & _
                        "'" & formatoDecimalDb(impuesto) & "', '" & fecha & "', '" & vencimiento & "', '" & concepto & "', " & _
                        "'" & textoSql(rwCliente("formapago")) & "', " & _
                        "'" & textoSql(rwCliente("iban")) & "', " & rwCliente("id") & ", '" & x & "', " & _
                        "'Pte de cobro')", bdEmpresaServer)
            Next x

        End If

        '*** Facturar *Agrupado* Fin
    End Sub

    ''' <summary>
    ''' Passes the row index through to the progress form, as the other workers do.
    ''' </summary>
    Private Sub bwFacturarAgrupado_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwFacturarAgrupado.ProgressChanged
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    ''' <summary>
    ''' Same completion flow as the per-albaran invoicing worker, including the notification on
    ''' success.
    ''' </summary>
    Private Sub bwFacturarAgrupado_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwFacturarAgrupado.RunWorkerCompleted
        frmProgreso.Close()
        If e.Error IsNot Nothing Then MsgBox(e.Error.Message, MsgBoxStyle.Exclamation)
        'Notificar
        If e.Error Is Nothing Then Call notificarDespacho("Facturas emitidas")
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' The date box is normalised on leaving it, with the current year passed to formatoCortoFecha.
    ''' The workers later parse this text with CDate, so a value CDate cannot read fails the run.
    ''' </summary>
    Private Sub txtFecha_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFecha.LostFocus
        txtFecha.Text = formatoCortoFecha(txtFecha.Text, Date.Now.Year)
    End Sub

    ''' <summary>
    ''' Per-albaran proformas. This follows the same sequence as invoicing but writes ing_proformas
    ''' and ing_proformapartidas and marks albaranes PROFORMA. It creates no receipts and prints
    ''' with imprimirProforma.
    ''' </summary>
    Private Sub bwProformaAlbaranes_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwProformaAlbaranes.DoWork
        'Proforma albaranes
        Dim fecha As String = formatoFechaDb(txtFecha.Text)
        Dim idProforma As Integer
        Dim numProforma As Integer = 1
        Dim rwAlbaran, rwCliente, rwProforma, rwActividad As DataRow
        Dim nombreCliente As String
        Dim descrProforma As String = ""

        rwActividad = consultar("SELECT * FROM empresa_actividades WHERE id=" & idActividad & "", bdComunServer).Rows(0)
        ' Proformas use the activity's invoice series but are numbered against ing_proformas, so
        ' invoices and proformas keep separate counters.
        Dim seriefactura As String = rwActividad("seriefactura")
        seriefactura = seriefactura.Replace("_", "")

        '** proforma albaranes **

        'proforma albaranes marcados
        Dim totalRecargo As Double
        Dim agrupar As Integer
        Dim dtAlbaranPartidas As DataTable
        Dim totalProforma, sumaBase, sumaCuotaIva, sumaCuotaRecargo, sumaCuotaRetencion As Double
        For i = 0 To lvAlbaranes.Items.Count - 1
            If lvAlbaranes.Items(i).Checked = True Then
                Dim idAlbaran As Integer = lvAlbaranes.Items(i).Text
                totalRecargo = 0

                'obtener datos proforma
                rwAlbaran = consultar("SELECT * FROM ing_albaranes WHERE id=" & idAlbaran & "", bdEmpresaServer).Rows(0)

                'Obtener numenacion documento
                rwProforma = consultar("SELECT Max(ing_proformas.numero) AS MaxDenumero FROM ing_proformas WHERE ing_proformas.serie='" & textoSql(seriefactura) & "' AND ing_proformas.fecha Between '" & CDate(txtFecha.Text).Year & "-01-01' And '" & CDate(txtFecha.Text).Year & "-12-31' And ing_proformas.papelera=0", bdEmpresaServer).Rows(0)
                ' Highest non-binned proforma number in the series and calendar year, plus one.
                ' With no earlier proforma, the value from the previous row (1 at first) stays.
                If IsDBNull(rwProforma("MaxDenumero")) = False Then numProforma = CInt(Val(rwProforma("MaxDenumero")) + 1)

                'Crear proforma
                rwCliente = consultar("Select * FROM ing_clientes WHERE id=" & rwAlbaran("idcliente") & "", bdEmpresaServer).Rows(0)
                nombreCliente = rwCliente("nombre") & " " & rwCliente("apellido1") & " " & rwCliente("apellido2")
                nombreCliente = nombreCliente.ToString.Trim
                ' The header copies the client's identification and payment fields, including
                ' numpagos, even though no receipts are created for proformas.
                execSql("INSERT INTO ing_proformas(fecha, numero, serie, " & _
                        "idcliente, cif, cliente, formapago, " & _
                        "numpagos, pago1, pago2, " & _
                        "pago3, pago4, iban, imprimircuentaempresa, idactividad, idusuario, sincronizado)" & _
                        "VALUES ('" & fecha & "', '" & numProforma & "', " & _
                        "'" & textoSql(seriefactura) & "', '" & rwCliente("id") & "', '" & textoSql(rwCliente("cif")) & "', " & _
                        "'" & textoSql(nombreCliente) & "', " & _
                        "'" & textoSql(rwCliente("formapago")) & "', " & rwCliente("numpagos") & ", " & _
                        "'" & textoSql(rwCliente("pago1")) & "', '" & textoSql(rwCliente("pago2")) & "', '" & textoSql(rwCliente("pago3")) & "', " & _
                        "'" & textoSql(rwCliente("pago4")) & "', " & _
                        "'" & textoSql(rwCliente("iban")) & "', " & rwCliente("imprimircuentaempresa") & ", " & idActividad & ", " & RWUSUARIOACTIVO("id") & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)

                ' The largest proforma id for the active user, read right after the insert, keys
                ' every line and the totals update below.
                idProforma = consultar("SELECT Max(ing_proformas.id) AS MaxDeid FROM ing_proformas WHERE idusuario=" & RWUSUARIOACTIVO("id") & "", bdEmpresaServer).Rows(0).Item("MaxDeid")


                'Obtener albaranpartidas
                dtAlbaranPartidas = consultar("Select * FROM ing_albaranespartidas WHERE idalbaran=" & rwAlbaran("id") & "", bdEmpresaServer)

                'Agrupar partidas de albaranes
                Try
                    ' A failed conversion keeps the previous client's value, as in the invoicing
                    ' worker; a nonzero value only drops the heading line.
                    agrupar = CInt(rwCliente("agruparpartidas"))
                Catch ex As Exception

                End Try


                'crear encabecedado albaran
                If agrupar = 0 Then
                    ' The heading text uses the same number and series combination as invoices,
                    ' with nulls taken as empty strings.
                    Dim numAlbaran As String = rwAlbaran("numero")
                    Dim letraAlbaran As String = ""
                    If IsDBNull(rwAlbaran("serie")) = False Then
                        letraAlbaran = rwAlbaran("serie")
                    End If
                    Dim serieAlbaran As String = ""
                    If IsDBNull(rwActividad("seriealbaran")) = False Then
                        serieAlbaran = rwActividad("seriealbaran")
                    End If
                    Dim nfAlbaran As String = ordenNumeroSerie(serieAlbaran, numAlbaran, letraAlbaran)
                    descrProforma = ">>> Albaran Nº " & nfAlbaran & " del " & rwAlbaran("fecha") & " - " & rwCliente("nombrecomercial")
                    ' The heading row writes only the concept and origin, before the copied lines.
                    execSql("INSERT INTO ing_proformapartidas(idproforma, concepto, origen, idorigen) " & _
                        "VALUES (" & idProforma & ", " & _
                        "'" & textoSql(descrProforma) & "', 'ALBARAN', " & idAlbaran & ")", bdEmpresaServer)
                End If

                'Insertar partidas en la proforma
                For x = 0 To dtAlbaranPartidas.Rows.Count - 1
                    Dim dtoLote As String = ""
                    If IsDBNull(dtAlbaranPartidas.Rows(x).Item("lote")) = False Then
                        If dtAlbaranPartidas.Rows(x).Item("lote") <> "" Then
                            If dtAlbaranPartidas.Rows(x).Item("lote") <> "" Then
                                dtoLote = "  (F. caducidad/Lote: " & dtAlbaranPartidas.Rows(x).Item("lote") & ")"
                            End If
                        End If
                    End If
                    ' Lines are copied one for one with detalle and the lote suffix, and amounts
                    ' are taken as stored.
                    execSql("INSERT INTO ing_proformapartidas (idproforma, referencia, " & _
                            "concepto, detalle, cantidad, " & _
                            "precio, subtotal, dto, " & _
                            "total, iva, cuotaiva, " & _
                            "retencion, cuotaretencion, origen, idorigen) " & _
                            "VALUES(" & idProforma & ", '" & _
                            textoSql(dtAlbaranPartidas.Rows(x).Item("referencia")) & "', '" & _
                            textoSql(dtAlbaranPartidas.Rows(x).Item("concepto") & dtoLote) & "', '" & _
                            textoSql(dtAlbaranPartidas.Rows(x).Item("detalle")) & "', '" & _
                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("cantidad")) & "', '" & _
                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("precio")) & "', '" & _
                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("subtotal")) & "', '" & _
                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("dto")) & "', '" & _
                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("total")) & "', '" & _
                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("iva")) & "', '" & _
                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("cuotaiva")) & "', '" & _
                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("retencion")) & "', '" & _
                             formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("cuotaretencion")) & "', 'ALBARAN', " & _
                            idAlbaran & ")", bdEmpresaServer)
                    'Realizar Calculo de recargo
                    If rwCliente("recargo") = True Then
                        ' The surcharge is computed per line from recargoValor exactly as for
                        ' invoices.
                        totalRecargo += (dtAlbaranPartidas.Rows(x).Item("total") * recargoValor(dtAlbaranPartidas.Rows(x).Item("iva"), formatoFechaDb(CDate(txtFecha.Text)), 0) / 100)
                    Else
                        totalRecargo = 0
                    End If
                Next

                'Marcar albaran como proformado
                execSql("UPDATE ing_albaranes SET estado='PROFORMA', sincronizado='" & formatoFechaHoraDb(Date.Now) & "' " & _
                        "WHERE id=" & rwAlbaran("id") & "", bdEmpresaServer)

                '*** Actualizar totales ***
                Dim dtTotales As DataTable = consultar("SELECT idproforma, Sum(total) AS SumaDetotal, Sum(cuotaiva) AS SumaDecuotaiva, Sum(cuotaretencion) AS SumaDecuotaretencion FROM ing_proformapartidas GROUP BY idproforma HAVING idproforma=" & idProforma & "", bdEmpresaServer)
                ' Reset for each proforma so a failed Try below cannot carry the previous
                ' proforma's figures.
                sumaBase = 0
                sumaCuotaIva = 0
                sumaCuotaRecargo = 0
                sumaCuotaRetencion = 0
                totalProforma = 0
                'Total base
                Try
                    sumaBase = dtTotales.Rows(0)("SumaDetotal")
                Catch ex As Exception
                End Try
                'Total iva
                Try
                    sumaCuotaIva = dtTotales.Rows(0)("SumaDecuotaiva")
                Catch ex As Exception
                End Try
                'Total recargo
                Try
                    sumaCuotaRecargo = totalRecargo
                Catch ex As Exception
                End Try
                'Total retencion
                Try
                    sumaCuotaRetencion = dtTotales.Rows(0)("SumaDecuotaretencion")
                Catch ex As Exception
                End Try
                'Total proforma
                Try
                    ' The grand total adds base, VAT, surcharge and the stored retention. A DBNull
                    ' sum makes the addition throw and leaves the total at 0.
                    totalProforma = dtTotales.Rows(0)("SumaDetotal") + dtTotales.Rows(0)("SumaDecuotaiva") + totalRecargo + dtTotales.Rows(0)("SumaDecuotaretencion")
                Catch ex As Exception
                End Try
                ' Totals are written after the lines and the albaran status, and this is the last
                ' write for the proforma except printing.
                execSql("UPDATE ing_proformas SET base='" & formatoDecimalDb(sumaBase) & "', " & _
                        "iva='" & formatoDecimalDb(sumaCuotaIva) & "', " & _
                        "recargo='" & formatoDecimalDb(sumaCuotaRecargo) & "', " & _
                        "retencion='" & formatoDecimalDb(sumaCuotaRetencion) & "', " & _
                        "total='" & formatoDecimalDb(totalProforma) & "' WHERE id=" & idProforma & "", bdEmpresaServer)


                'Imprimir facturacion
                If chImprimirFactura.Checked = True Then
                    ' Printing uses imprimirProforma with the copy count, once per proforma inside
                    ' the loop.
                    Call imprimirProforma(idProforma, udCopias.Value)
                End If
            End If
            ' Reported for every row so the bar advances through unchecked rows too.
            bwProformaAlbaranes.ReportProgress(i)
        Next

    End Sub

    Private Sub bwProformaAlbaranes_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwProformaAlbaranes.ProgressChanged
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    ''' <summary>
    ''' No notification follows a proforma run. The progress form is closed and this form disposed,
    ''' as for invoices.
    ''' </summary>
    Private Sub bwProformaAlbaranes_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwProformaAlbaranes.RunWorkerCompleted
        frmProgreso.Close()
        If e.Error IsNot Nothing Then MsgBox(e.Error.Message, MsgBoxStyle.Exclamation)
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Grouped proforma. One ing_proformas header for the client in lbidcliente receives the lines
    ''' of every checked albaran, merged or kept apart by agruparpartidas. Totals are written once
    ''' at the end, and there are no receipts and no printing.
    ''' </summary>
    Private Sub bwProformaAgrupado_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwProformaAgrupado.DoWork
        '*** proforma agrupada of ***
        Dim fecha As String = formatoFechaDb(txtFecha.Text)
        Dim numProforma As Integer = 1
        Dim rwCliente, rwAlbaran, rwProforma, rwActividad As DataRow
        Dim nombreCliente As String
        Dim descrProforma As String = ""

        rwActividad = consultar("SELECT * FROM empresa_actividades WHERE id=" & idActividad & "", bdComunServer).Rows(0)
        Dim seriefactura As String = rwActividad("seriefactura")
        seriefactura = seriefactura.Replace("_", "")


        'Obtener numenacion documento
        rwProforma = consultar("SELECT Max(ing_proformas.numero) AS MaxDenumero FROM ing_proformas WHERE ing_proformas.serie='" & textoSql(seriefactura) & "' AND ing_proformas.fecha Between '" & CDate(txtFecha.Text).Year & "-01-01' And '" & CDate(txtFecha.Text).Year & "-12-31' AND ing_proformas.papelera=0", bdEmpresaServer).Rows(0)
        If IsDBNull(rwProforma("MaxDenumero")) = False Then
            ' Numbered once for the single proforma, staying 1 when no earlier proforma exists in
            ' the series and year.
            numProforma = CInt(Val(rwProforma("MaxDenumero")) + 1)
        End If


        'Crear proforma
        rwCliente = consultar("Select * FROM ing_clientes WHERE id=" & lbidcliente.Text & "", bdEmpresaServer).Rows(0)
        nombreCliente = rwCliente("nombre") & " " & rwCliente("apellido1") & " " & rwCliente("apellido2")
        nombreCliente = nombreCliente.ToString.Trim
        ' Header for the selected client; its recargo flag governs the surcharge for lines from
        ' all albaranes.
        execSql("INSERT INTO ing_proformas(fecha, numero, serie, " & _
                " idcliente, cif, cliente, formapago, " & _
                "numpagos, pago1, pago2, " & _
                "pago3, pago4, iban, imprimircuentaempresa, idactividad, idusuario, sincronizado)" & _
                "VALUES ('" & fecha & "', " & _
                " '" & numProforma & "', '" & textoSql(seriefactura) & "', '" & rwCliente("id") & "', '" & textoSql(rwCliente("cif")) & "', " & _
                "'" & textoSql(nombreCliente) & "', " & _
                "'" & textoSql(rwCliente("formapago")) & "', " & rwCliente("numpagos") & ", " & _
                "'" & textoSql(rwCliente("pago1")) & "', '" & textoSql(rwCliente("pago2")) & "', '" & textoSql(rwCliente("pago3")) & "', " & _
                "'" & textoSql(rwCliente("pago4")) & "', " & _
                "'" & textoSql(rwCliente("iban")) & "', " & rwCliente("imprimircuentaempresa") & ", " & idActividad & ", " & RWUSUARIOACTIVO("id") & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)

        ' The largest proforma id for the active user, read directly after the insert, identifies
        ' the new header.
        Dim idProforma As Integer = consultar("SELECT Max(ing_proformas.id) AS MaxDeid FROM ing_proformas WHERE idusuario=" & RWUSUARIOACTIVO("id") & "", bdEmpresaServer).Rows(0).Item("MaxDeid")


        '** proformar albaranes agrupados**
        'proformar albaranes marcados
        Dim totalRecargo As Double
        ' A DBNull agruparpartidas counts as 0. Values other than 0 or 1 match no Case, leaving
        ' the proforma with no lines but still with a totals update.
        Dim agrupar As Integer = 0
        If IsDBNull(rwCliente("agruparpartidas")) = False Then
            agrupar = CInt(rwCliente("agruparpartidas"))
        End If
        Select Case agrupar
            Case 0
                'NO agrupar albaranes
                For i = 0 To lvAlbaranes.Items.Count - 1
                    If lvAlbaranes.Items(i).Checked = True Then
                        Dim idAlbaran As Integer = lvAlbaranes.Items(i).Text
                        ' The albaran row gives the number, series and client used in the heading.
                        rwAlbaran = consultar("SELECT * FROM ing_albaranes WHERE id=" & idAlbaran & "", bdEmpresaServer).Rows(0)
                        'Obtener albaranpartidas
                        Dim dtAlbaranPartidas As DataTable = consultar("SELECT * FROM ing_albaranespartidas WHERE idalbaran=" & rwAlbaran("id") & "", bdEmpresaServer)
                        Dim numAlbaran As String = rwAlbaran("numero")
                        Dim letraAlbaran As String = ""
                        If IsDBNull(rwAlbaran("serie")) = False Then
                            letraAlbaran = rwAlbaran("serie")
                        End If
                        Dim serieAlbaran As String = ""
                        If IsDBNull(rwActividad("seriealbaran")) = False Then
                            serieAlbaran = rwActividad("seriealbaran")
                        End If
                        Dim nfAlbaran As String = ordenNumeroSerie(serieAlbaran, numAlbaran, letraAlbaran)
                        Dim rwClienteAlbaran As DataRow = consultar("Select * FROM ing_clientes WHERE id=" & rwAlbaran("idcliente") & "", bdEmpresaServer).Rows(0)

                        'Crear encabecedado albaran
                        descrProforma = ">>> Albaran Nº " & nfAlbaran & " del " & rwAlbaran("fecha") & " - " & rwClienteAlbaran("nombrecomercial")
                        ' Heading row for the albaran, naming the trade name of the albaran's own
                        ' client.
                        execSql("INSERT INTO ing_proformapartidas(idproforma,  " & _
                                "concepto, origen, idorigen) " & _
                                "VALUES (" & idProforma & ", " & _
                                "'" & textoSql(descrProforma) & "', 'ALBARAN', " & idAlbaran & ")", bdEmpresaServer)
                        'Insertar partidas en la proforma
                        For x = 0 To dtAlbaranPartidas.Rows.Count - 1
                            ' Unlike the grouped invoice, this copy includes detalle. Amounts are
                            ' still copied as stored, and no lote suffix is added.
                            execSql("INSERT INTO ing_proformapartidas (" & _
                                     "idproforma, referencia, concepto,  " & _
                                     "detalle, cantidad, precio, subtotal, dto, " & _
                                     "total, iva, cuotaiva, retencion, cuotaretencion, " & _
                                     "origen, idorigen)" & _
                                     "VALUES(" & idProforma & ", '" & _
                                     textoSql(dtAlbaranPartidas.Rows(x).Item("referencia")) & "', '" & _
                                     textoSql(dtAlbaranPartidas.Rows(x).Item("concepto")) & "', '" & _
                                     textoSql(dtAlbaranPartidas.Rows(x).Item("detalle")) & "', '" & _
                                     formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("cantidad")) & "', '" & _
                                     formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("precio")) & "', '" & _
                                     formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("subtotal")) & "', '" & _
                                     formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("dto")) & "', '" & _
                                     formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("total")) & "', '" & _
                                     formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("iva")) & "', '" & _
                                     formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("cuotaiva")) & "', '" & _
                                     formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("retencion")) & "', '" & _
                                     formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("cuotaretencion")) & "', " & _
                                     "'ALBARAN', " & idAlbaran & ")", bdEmpresaServer)

                            'Realizar Calculo de recargo
                            If rwCliente("recargo") = True Then
                                ' rwCliente is the proforma client, so its recargo flag applies to
                                ' lines from every albaran.
                                totalRecargo += (dtAlbaranPartidas.Rows(x).Item("total") * recargoValor(dtAlbaranPartidas.Rows(x).Item("iva"), formatoFechaDb(CDate(txtFecha.Text)), 0) / 100)
                            Else
                                totalRecargo = 0
                            End If
                        Next

                        'Marcar albaran como proformado
                        execSql("UPDATE ing_albaranes SET estado='PROFORMA', sincronizado='" & formatoFechaHoraDb(Date.Now) & "' " & _
                                "WHERE id=" & rwAlbaran("id") & "", bdEmpresaServer)
                    End If
                    ' One progress report per row, after the albaran is marked.
                    bwProformaAgrupado.ReportProgress(i)
                Next
            Case 1
                'Agrupar albaranes
                For i = 0 To lvAlbaranes.Items.Count - 1
                    If lvAlbaranes.Items(i).Checked = True Then
                        Dim dtoLote As String = ""
                        Dim idAlbaran As Integer = lvAlbaranes.Items(i).Text
                        Dim dtAlbaranPartidas As DataTable = consultar("Select * FROM ing_albaranespartidas WHERE idalbaran=" & idAlbaran & "", bdEmpresaServer)
                        For x = 0 To dtAlbaranPartidas.Rows.Count - 1
                            'Saltar lineas de "Pedido"
                            If dtAlbaranPartidas.Rows(x).Item("concepto").ToString.Contains("### Pedido") Then
                                ' '### Pedido' lines are skipped and only progress is reported.
                                bwProformaAgrupado.ReportProgress(i)
                            Else
                                dtoLote = ""
                                If IsDBNull(dtAlbaranPartidas.Rows(x).Item("lote")) = False Then
                                    If dtAlbaranPartidas.Rows(x).Item("lote") <> "" Then
                                        'fechacaducidad
                                        dtoLote = "  (F. caducidad/Lote: " & dtAlbaranPartidas.Rows(x).Item("lote") & ")"
                                    Else
                                        dtoLote = ""
                                    End If
                                End If
                                ' The match key here also includes detalle, so lines with the same
                                ' product and price but different detail text stay separate.
                                Dim dtRepetidos As DataTable = consultar("SELECT id, cantidad FROM ing_proformapartidas WHERE idproforma=" & idProforma & " And referencia='" & textoSql(dtAlbaranPartidas.Rows(x).Item("referencia")) & "'" & _
                                                                                   " And concepto='" & textoSql(dtAlbaranPartidas.Rows(x).Item("concepto") & dtoLote) & "'" & _
                                                                                   " And detalle='" & textoSql(dtAlbaranPartidas.Rows(x).Item("detalle")) & "'" & _
                                                                                   " And precio=" & formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("precio")) & "" & _
                                                                                   " And dto=" & formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("dto")) & "", bdEmpresaServer)
                                If dtRepetidos.Rows.Count = 0 Then
                                    ' With no match, the line is inserted, and its total also goes
                                    ' into subtotal.
                                    execSql("INSERT INTO ing_proformapartidas (idproforma, referencia, concept" & _
                                            "o, detalle, cantidad, precio, subtotal, dto, total, iva, cuotaiva" & _
                                            ", retencion, cuotaretencion, origen, idorigen)" & _
                                            "VALUES(" & idProforma & ", '" & _
                                            textoSql(dtAlbaranPartidas.Rows(x).Item("referencia")) & "', '" & _
                                            textoSql(dtAlbaranPartidas.Rows(x).Item("concepto") & dtoLote) & "', '" & _
                                            textoSql(dtAlbaranPartidas.Rows(x).Item("detalle")) & "', '" & _
                                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("cantidad")) & "', '" & _
                                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("precio")) & "', '" & _
                                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("total")) & "', '" & _
                                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("dto")) & "', '" & _
                                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("total")) & "', '" & _
                                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("iva")) & "', '" & _
                                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("cuotaiva")) & "', '" & _
                                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("retencion")) & "', '" & _
                                            formatoDecimalDb(dtAlbaranPartidas.Rows(x).Item("cuotaretencion")) & "', " & _
                                            "'ALBARAN', " & idAlbaran & ")", bdEmpresaServer)
                                Else
                                    ' On a match, quantities add and amounts are recalculated.
                                    ' Existing 2 plus new 3 at precio 10 and dto 10 gives subtotal
                                    ' 50 and total 45; with VAT 21 and retention 15 that is
                                    ' cuotaiva 9.45 and cuotaretencion -6.75.
                                    Dim cantidad As Double = dtRepetidos.Rows(0).Item("cantidad") + dtAlbaranPartidas.Rows(x).Item("cantidad")
                                    Dim precio As Double = dtAlbaranPartidas.Rows(x).Item("precio")
                                    Dim subtotal As Double = cantidad * precio
                                    Dim dto As Double = dtAlbaranPartidas.Rows(x).Item("dto")
                                    Dim total As Double = subtotal - (subtotal * dto / 100)

                                    Dim iva As Double = dtAlbaranPartidas.Rows(x).Item("iva")
                                    Dim cuotaiva As Double = total * iva / 100
                                    Dim retencion As Double = dtAlbaranPartidas.Rows(x).Item("retencion")
                                    Dim cuotaretencion As Double = -(total * retencion / 100)


                                    ' idorigen is overwritten with the current albaran, so a
                                    ' merged line points at the last contributing albaran.
                                    execSql("UPDATE ing_proformapartidas SET " & _
                                         "cantidad='" & formatoDecimalDb(cantidad) & "', " & _
                                         "precio='" & formatoDecimalDb(precio) & "', " & _
                                         "subtotal='" & formatoDecimalDb(subtotal) & "', " & _
                                         "dto='" & formatoDecimalDb(dto) & "', " & _
                                         "total='" & formatoDecimalDb(total) & "', " & _
                                         "iva='" & formatoDecimalDb(iva) & "', " & _
                                         "cuotaiva='" & formatoDecimalDb(cuotaiva) & "', " & _
                                         "retencion='" & formatoDecimalDb(retencion) & "', " & _
                                         "cuotaretencion='" & formatoDecimalDb(cuotaretencion) & "', " & _
                                         "origen='ALBARAN', " & _
                                         "idorigen=" & idAlbaran & " " & _
                                         "WHERE id=" & dtRepetidos.Rows(0).Item("id") & "", bdEmpresaServer)
                                End If
                                'Realizar Calculo de recargo
                                If rwCliente("recargo") = True Then
                                    ' The surcharge uses the incoming line's own total and VAT
                                    ' rate, not the merged line.
                                    totalRecargo += (dtAlbaranPartidas.Rows(x).Item("total") * recargoValor(dtAlbaranPartidas.Rows(x).Item("iva"), formatoFechaDb(CDate(txtFecha.Text)), 0) / 100)
                                Else
                                    totalRecargo = 0
                                End If
                            End If
                        Next

                        ' Ordendar partidas alfabeticamente
                        Dim dtFacturas As DataTable = consultar("SELECT * FROM ing_proformapartidas WHERE idproforma =" & idProforma & " ORDER BY ing_proformapartidas.concepto ASC", bdEmpresaServer)
                        ' Every line of the proforma is renumbered in orden from 0 by ascending
                        ' concept after each albaran.
                        For x = 0 To dtFacturas.Rows.Count - 1
                            execSql("UPDATE ing_proformapartidas SET orden=" & x & " WHERE id=" & dtFacturas.Rows(x)("id") & "", bdEmpresaServer)
                        Next

                        'Marcar albaran como proformado
                        execSql("UPDATE ing_albaranes SET estado='PROFORMA', sincronizado='" & formatoFechaHoraDb(Date.Now) & "' " & _
                                "WHERE id=" & lvAlbaranes.Items(i).Text & "", bdEmpresaServer)
                    End If
                    ' Reported for every row, checked or not.
                    bwProformaAgrupado.ReportProgress(i)
                Next
        End Select

        '*** Actualizar totales ***
        Dim dtTotales As DataTable = consultar("SELECT idproforma, Sum(total) AS SumaDetotal, Sum(cuotaiva) AS SumaDecuotaiva, Sum(cuotaretencion) AS SumaDecuotaretencion FROM ing_proformapartidas GROUP BY idproforma HAVING idproforma=" & idProforma & "", bdEmpresaServer)
        ' Declared here, so each sum stays 0 if its Try fails.
        Dim totalProforma, sumaBase, sumaCuotaIva, sumaCuotaRecargo, sumaCuotaRetencion As Double
        'Total base
        Try
            sumaBase = dtTotales.Rows(0)("SumaDetotal")
        Catch ex As Exception
        End Try
        'Total iva
        Try
            sumaCuotaIva = dtTotales.Rows(0)("SumaDecuotaiva")
        Catch ex As Exception
        End Try
        'Total recargo
        Try
            sumaCuotaRecargo = totalRecargo
        Catch ex As Exception
        End Try
        'Total retencion
        Try
            sumaCuotaRetencion = dtTotales.Rows(0)("SumaDecuotaretencion")
        Catch ex As Exception
        End Try
        'Total proforma
        Try
            ' Same grand total formula, over all lines of the single proforma.
            totalProforma = dtTotales.Rows(0)("SumaDetotal") + dtTotales.Rows(0)("SumaDecuotaiva") + totalRecargo + dtTotales.Rows(0)("SumaDecuotaretencion")
        Catch ex As Exception
        End Try
        ' Writing the header totals is the last step of the run; no receipts follow for proformas.
        execSql("UPDATE ing_proformas SET base='" & formatoDecimalDb(sumaBase) & "', " & _
                "iva='" & formatoDecimalDb(sumaCuotaIva) & "', " & _
                "recargo='" & formatoDecimalDb(sumaCuotaRecargo) & "', " & _
                "retencion='" & formatoDecimalDb(sumaCuotaRetencion) & "', " & _
                "total='" & formatoDecimalDb(totalProforma) & "' WHERE id=" & idProforma & "", bdEmpresaServer)
        '*** proformar *Agrupado* Fin
    End Sub

    Private Sub bwProformaAgrupado_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwProformaAgrupado.ProgressChanged
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    ''' <summary>
    ''' The progress form is closed and this form disposed. An error shows a message and there is no
    ''' notification either way.
    ''' </summary>
    Private Sub bwProformaAgrupado_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwProformaAgrupado.RunWorkerCompleted
        frmProgreso.Close()
        If e.Error IsNot Nothing Then MsgBox(e.Error.Message, MsgBoxStyle.Exclamation)
        Me.Dispose()
    End Sub
End Class
