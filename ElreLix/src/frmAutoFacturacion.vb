''' <summary>
''' Lets the user pick an activity and a cut-off date, lists the clients that have pending
''' albaranes, due cuotas or pendientes up to that date, and turns each ticked client into one
''' invoice. cargarListado builds the list from a UNION of one query per ticked source and works out
''' an estimated total per client, while sumarChequeados keeps the label total in step with the
''' ticked rows. btnAceptar then walks the ticked rows in list order. For each client it writes an
''' ing_facturas header and adds lines to ing_facturaspartidas, using the running counter
''' SaltosLinea as their orden. It then stores the totals, creates receipts, and marks the sources
''' as billed or removes them. The date box, activity combo, source check boxes and a timer-driven
''' search box each call cargarListado again, so the list follows the current filters.
''' </summary>
Public Class frmAutoFacturacion
    ''' <summary>
    ''' Activities table that txtActividad is bound to; its id column is the SelectedValue used as
    ''' idactividad in the queries of this form.
    ''' </summary>
    Private tbActividades As DataTable
    ''' <summary>
    ''' Binds the activity combo and then preselects idActividad; ValueMember is set before
    ''' SelectedValue, so the selection matches on the id column.
    ''' </summary>
    Friend Sub cargarActividades(ByVal idActividad As Integer)
        tbActividades = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = tbActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        ' Any SelectedIndexChanged raised by this assignment is ignored by
        ' txtActividad_SelectedIndexChanged unless the combo has focus, so loading the activities
        ' does not by itself reload the list.
        txtActividad.SelectedValue = idActividad
    End Sub
    ''' <summary>
    ''' Rebuilds lvListado from scratch, with one row per client that has billable albaranes, cuotas
    ''' or pendientes on or before txtFecha for the chosen activity, filtered by name. Each row gets
    ''' an estimated total, which btnAceptar later recomputes from the database. The list is cleared
    ''' before the source check boxes are read, so with no source ticked it is left empty.
    ''' </summary>
    Friend Sub cargarListado()

        frmProgreso.Show()
        ' Cut-off date in database format, escaped once here and embedded in the source queries
        ' and the per-client total queries; rows dated on or before it count.
        Dim FechaImputacion As String = textoSql(formatoFechaDb(txtFecha.Text))
        Dim tbFacturacion As DataTable


        lvListado.Items.Clear()

        Dim registros As Integer

        ' chDistinto inverts the name filter by turning LIKE into NOT LIKE in every source query.
        Dim no As String = ""
        If chDistinto.Checked = True Then
            no = " NOT "
        End If
        Dim valorBuscar As String = txtBusca.Text
        ' Builds the LIKE pattern. orden alfabetico matches names starting with the text, and
        ' contenido matches names containing it; for example, the text ga gives ga% or %ga%. Any
        ' other criterion uses the text as typed, so without wildcards it only matches an exact
        ' name.
        Select Case txtCriterio.Text


            Case "orden alfabetico"
                valorBuscar = txtBusca.Text & "%"

            Case "contenido"
                valorBuscar = "%" & txtBusca.Text & "%"
        End Select

        Dim sqlListado As String = ""


        ' Each ticked source adds one SELECT that returns the same five client columns grouped per
        ' client, so the UNION can merge them and reduce a client found in several sources to one
        ' row. For albaranes, an estado of PTE DE FACTURAR, empty or NULL counts as pending, and
        ' rows with papelera other than 0 are left out.
        If chAlbaranes.Checked = True Then


            sqlListado = "SELECT ing_albaranes.idcliente, ing_clientes.cif, ing_clientes.nombre, ing_clientes.apellido1, ing_clientes.apellido2" &
                " FROM ing_clientes JOIN ing_albaranes ON ing_clientes.id = ing_albaranes.idcliente" &
                " WHERE (ing_albaranes.estado='PTE DE FACTURAR' OR ing_albaranes.estado='' OR ing_albaranes.estado IS NULL) " &
                " AND ing_albaranes.fecha<='" & FechaImputacion & "'" &
                " AND ing_clientes.nombre " & no & " LIKE '" & textoSql(valorBuscar) & "' AND ing_albaranes.idactividad=" & txtActividad.SelectedValue &
                " AND ing_albaranes.papelera=0" &
                " GROUP BY ing_albaranes.idcliente, ing_clientes.cif, ing_clientes.nombre, ing_clientes.apellido1, ing_clientes.apellido2 "


        End If
        ' Cuotas count as due when proximo is on or before the cut-off; unlike albaranes, no
        ' estado or papelera filter applies.
        If chCuotas.Checked = True Then
            If sqlListado <> "" Then sqlListado = sqlListado & " UNION "
            sqlListado = sqlListado & "SELECT ing_clientes_cuotas.idcliente, ing_clientes.cif, ing_clientes.nombre, ing_clientes.apellido1, ing_clientes.apellido2" &
                    " FROM ing_clientes INNER JOIN ing_clientes_cuotas ON ing_clientes.id = ing_clientes_cuotas.idcliente" &
                    " WHERE ing_clientes_cuotas.proximo<='" & FechaImputacion & "'" &
                    " AND ing_clientes.nombre " & no & " LIKE '" & textoSql(valorBuscar) & "' AND ing_clientes_cuotas.idactividad=" & txtActividad.SelectedValue & "" &
                    " GROUP BY ing_clientes_cuotas.idcliente, ing_clientes.cif, ing_clientes.nombre, ing_clientes.apellido1, ing_clientes.apellido2 "
        End If
        ' Pendientes are filtered by their own fecha against the cut-off, with the same name and
        ' activity conditions as the other sources.
        If chPendientes.Checked = True Then
            If sqlListado <> "" Then sqlListado = sqlListado & " UNION "
            sqlListado = sqlListado & "SELECT ing_clientes_pendientes.idcliente, ing_clientes.cif, ing_clientes.nombre, ing_clientes.apellido1, ing_clientes.apellido2" &
                    " FROM ing_clientes INNER JOIN ing_clientes_pendientes ON ing_clientes.id = ing_clientes_pendientes.idcliente" &
                    " WHERE ing_clientes_pendientes.fecha<='" & FechaImputacion & "'" &
                    " AND ing_clientes.nombre " & no & " LIKE '" & textoSql(valorBuscar) & "' AND ing_clientes_pendientes.idactividad=" & txtActividad.SelectedValue & "" &
                    " GROUP BY ing_clientes_pendientes.idcliente, ing_clientes.cif, ing_clientes.nombre, ing_clientes.apellido1, ing_clientes.apellido2"
        End If
        ' No source ticked means there is nothing to query: the cleared list stays empty and the
        ' total label is not recomputed.
        If sqlListado = "" Then
            frmProgreso.Close()
            Exit Sub
        End If
        ' The ORDER BY follows the last UNION branch, so it sorts the combined result by full
        ' name; the column names are unqualified because they come from the union.
        sqlListado = sqlListado & " ORDER BY CONCAT(nombre,' ',apellido1,' ',apellido2)"
        tbFacturacion = consultar(sqlListado, bdEmpresaServer)

        registros = tbFacturacion.Rows.Count

        ' One progress step per client row returned.
        frmProgreso.pbProceso.Maximum = registros
        For i As Integer = 0 To registros - 1

            ' The client id becomes the item text (subitem 0), and btnAceptar reads it back from
            ' Items(i).Text to load the client. Subitem 1 then holds cif and name, and subitem 2
            ' the total that sumarChequeados reads.
            lvListado.Items.Add(tbFacturacion.Rows(i).Item("idcliente"))

            ' Setting Checked raises ItemChecked, which calls sumarChequeados before this row has
            ' its total subitem. The resulting exception is swallowed there, and the
            ' sumarChequeados call after the loop gives the real figure.
            lvListado.Items(i).Checked = chTodos.Checked
            lvListado.Items(i).SubItems.Add(tbFacturacion.Rows(i).Item("cif") & "   " & tbFacturacion.Rows(i).Item("nombre") & " " & tbFacturacion.Rows(i).Item("apellido1") & " " & tbFacturacion.Rows(i).Item("apellido2"))

            ' Estimated amount for this client, summed over the ticked sources; it is only
            ' displayed, and btnAceptar recomputes every figure from the database.
            Dim totalLinea As Double = 0

            If chAlbaranes.Checked = True Then

                Dim tbAlbaranes As DataTable

                ' Albaranes contribute their stored total unchanged, under the same pending, date,
                ' activity and papelera filters as the listing query. A client with no matching
                ' rows gives a NULL sum, which the check below skips.
                tbAlbaranes = consultar("SELECT Sum(ing_albaranes.total)SumaDetotal FROM ing_clientes JOIN ing_albaranes ON ing_clientes.id = ing_albaranes.idcliente WHERE (ing_albaranes.estado='PTE DE FACTURAR' OR ing_albaranes.estado='' OR ing_albaranes.estado IS NULL) AND ing_albaranes.idcliente=" & tbFacturacion.Rows(i).Item("idcliente") & " AND ing_albaranes.fecha<='" & FechaImputacion & "' AND ing_albaranes.idactividad=" & txtActividad.SelectedValue & "" &
                " And ing_albaranes.papelera=0" &
                " ORDER BY ing_clientes.nombre ", bdEmpresaServer)
                If tbAlbaranes.Rows.Count > 0 Then
                    If IsDBNull(tbAlbaranes.Rows(0).Item("SumaDetotal")) = False Then
                        totalLinea = totalLinea + tbAlbaranes.Rows(0).Item("SumaDetotal")

                    End If
                End If

            End If


            If chCuotas.Checked = True Then
                Dim tbVerCuotas As DataTable
                ' Each due cuota is counted once for every period from proximo up to the cut-off,
                ' the same walk btnAceptar uses to write one line per period.
                tbVerCuotas = consultar("SELECT ing_clientes_cuotas.idcliente, ing_clientes_cuotas.cantidad, ing_clientes_cuotas.precio, ing_clientes_cuotas.dto, ing_clientes_cuotas.iva, ing_clientes_cuotas.retencion, ing_clientes_cuotas.periodicidad, ing_clientes_cuotas.proximo FROM ing_clientes_cuotas WHERE ing_clientes_cuotas.idcliente=" & tbFacturacion.Rows(i).Item("idcliente") & " And ing_clientes_cuotas.proximo<='" & FechaImputacion & "' AND ing_clientes_cuotas.idactividad=" & txtActividad.SelectedValue & "", bdEmpresaServer)

                For j As Integer = 0 To tbVerCuotas.Rows.Count - 1
                    ' fecha1 is a local period cursor; the cuota's proximo in the database is
                    ' changed only when btnAceptar bills it.
                    Dim fecha1 As String = tbVerCuotas.Rows(j).Item("proximo")
                    Dim retencion As Double = 0

                    ' Only the six periodicidad values below move fecha1 forward; any other
                    ' value counts once.
                    Do While CDate(fecha1) <= CDate(txtFecha.Text)
                        Dim fechaAnterior As String = fecha1
                        Try
                            ' If retencionValor throws, retencion keeps its previous value, which
                            ' is 0 on the first period of each cuota.
                            retencion = retencionValor(tbVerCuotas.Rows(j).Item("retencion"), formatoFechaDb(txtFecha.Text))
                        Catch ex As Exception
                        End Try

                        Dim porc_iva As Double = 0
                        ' ivaValor returns a string, and an empty one leaves the rate at 0.
                        Dim ivaSacado As String = ivaValor(tbVerCuotas.Rows(j).Item("iva"), formatoFechaDb(txtFecha.Text))
                        If ivaSacado <> "" Then porc_iva = ivaSacado

                        ' Adds the discounted base, plus iva and minus retencion on that same
                        ' base. Example: cantidad 2, precio 50 and dto 10 give a base of 90; with
                        ' iva 21 and retencion 15 each period adds 90 + 18.9 − 13.5 = 95.4.
                        totalLinea = totalLinea + tbVerCuotas.Rows(j).Item("cantidad") * tbVerCuotas.Rows(j).Item("precio") * (1 - tbVerCuotas.Rows(j).Item("dto") / 100) + tbVerCuotas.Rows(j).Item("cantidad") * tbVerCuotas.Rows(j).Item("precio") * (1 - tbVerCuotas.Rows(j).Item("dto") / 100) * porc_iva / 100 - tbVerCuotas.Rows(j).Item("cantidad") * tbVerCuotas.Rows(j).Item("precio") * (1 - tbVerCuotas.Rows(j).Item("dto") / 100) * retencion / 100
                        ' Example: a MENSUAL cuota with proximo on day 15, and a cut-off on day 20
                        ' two months later, is counted for day 15 of each of the three months. The
                        ' cursor then passes the cut-off and the loop stops.
                        If tbVerCuotas.Rows(j).Item("periodicidad") = "MENSUAL" Then fecha1 = CDate(fecha1).AddMonths(1)
                        If tbVerCuotas.Rows(j).Item("periodicidad") = "BIMENSUAL" Then fecha1 = CDate(fecha1).AddMonths(2)
                        If tbVerCuotas.Rows(j).Item("periodicidad") = "TRIMESTRAL" Then fecha1 = CDate(fecha1).AddMonths(3)
                        If tbVerCuotas.Rows(j).Item("periodicidad") = "CUATRIMESTRAL" Then fecha1 = CDate(fecha1).AddMonths(4)
                        If tbVerCuotas.Rows(j).Item("periodicidad") = "SEMESTRAL" Then fecha1 = CDate(fecha1).AddMonths(6)
                        If tbVerCuotas.Rows(j).Item("periodicidad") = "ANUAL" Then fecha1 = CDate(fecha1).AddYears(1)
                        ' Any other periodicity counts once, so the loop ends.
                        If fecha1 = fechaAnterior Then Exit Do

                    Loop


                Next

            End If
            If chPendientes.Checked = True Then
                Dim tbMirarPendientes As DataTable
                ' Groups pendientes by iva, retencion and fecha, as well as client and activity,
                ' so each row sums the totals that share one rate pair and one date. The HAVING
                ' clause then keeps only this client, this activity and dates up to the cut-off.
                tbMirarPendientes = consultar("SELECT Sum(ing_clientes_pendientes.total) AS SumaDetotal, ing_clientes_pendientes.iva, ing_clientes_pendientes.retencion FROM ing_clientes_pendientes GROUP BY ing_clientes_pendientes.iva, ing_clientes_pendientes.retencion, ing_clientes_pendientes.fecha, ing_clientes_pendientes.idcliente, ing_clientes_pendientes.idactividad HAVING (((ing_clientes_pendientes.fecha)<='" & FechaImputacion & "') AND ((ing_clientes_pendientes.idcliente)=" & tbFacturacion.Rows(i).Item("idcliente") & ") AND ((ing_clientes_pendientes.idactividad)=" & txtActividad.SelectedValue & "))", bdEmpresaServer)
                For j As Integer = 0 To tbMirarPendientes.Rows.Count - 1
                    Dim porc_iva As Double = 0, porc_retencion As Double = 0
                    Dim ivaPend As String = tbMirarPendientes.Rows(j).Item("iva")
                    Dim fechaPend As String = formatoFechaDb(txtFecha.Text)
                    Dim retencionPend As String = tbMirarPendientes.Rows(j).Item("retencion")
                    ' An empty rate string from ivaValor or retencionValor leaves that rate at 0;
                    ' each helper is called once to test the value and once more to read it.
                    If ivaValor(ivaPend, fechaPend) <> "" Then porc_iva = ivaValor(ivaPend, fechaPend)
                    If retencionValor(retencionPend, fechaPend) <> "" Then porc_retencion = retencionValor(retencionPend, fechaPend)

                    ' Example: a group summing 200 with iva 21 and retencion 15 adds 200 + 42 − 30
                    ' = 212.
                    totalLinea = totalLinea + tbMirarPendientes.Rows(j).Item("SumaDetotal") + tbMirarPendientes.Rows(j).Item("SumaDetotal") * porc_iva / 100 - tbMirarPendientes.Rows(j).Item("SumaDetotal") * porc_retencion / 100
                Next

            End If
            ' Becomes subitem 2, formatted by FormatNumber; sumarChequeados parses it back with
            ' CDbl, so both follow the current culture's number format.
            lvListado.Items(i).SubItems.Add(FormatNumber(totalLinea))

            ' Advances the progress bar to this row's index.
            frmProgreso.progreso(i)
        Next
        ' Recomputes the label once every row has its total, since the ItemChecked calls during
        ' the loop ran too early.
        sumarChequeados()
        frmProgreso.Close()
        btnAceptar.Focus()
    End Sub
    ''' <summary>
    ''' Adds the total column (subitem 2) of each ticked row into lbTotaFacturacion. A row without
    ''' that subitem, or with text CDbl cannot parse, throws; the catch then ends the loop early,
    ''' and the label shows the sum reached so far.
    ''' </summary>
    Sub sumarChequeados()
        Dim suma As Double
        Try
            For i As Integer = 0 To lvListado.Items.Count - 1
                With lvListado
                    If .Items(i).Checked = True Then suma = suma + CDbl(.Items(i).SubItems(2).Text)
                End With
            Next
        Catch ex As Exception
        End Try
        lbTotaFacturacion.Text = FormatNumber(suma)
    End Sub

    ''' <summary>
    ''' Checks the cut-off date when the box loses focus. An empty box takes focus back, and a short
    ''' entry is completed by formatoCortoFecha with the current year. A date that
    ''' comprovarFechaImpuestos rejects is cleared and refocused, so only an accepted date reloads
    ''' the list.
    ''' </summary>
    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        If txtFecha.Text = "" Then txtFecha.Focus() : Exit Sub
        txtFecha.Text = formatoCortoFecha(txtFecha.Text, Date.Now.Year)
        If comprovarFechaImpuestos(formatoFechaDb(txtFecha.Text)) = False Then
            txtFecha.Text = ""
            txtFecha.Focus()
            Exit Sub
        End If
        txtBusca.Focus()
        cargarListado()
    End Sub

    ''' <summary>
    ''' Creates one invoice per ticked row in list order, using the sources ticked at click time,
    ''' and then disposes the form. For each client the steps keep this order: header insert, id
    ''' lookup, lines with rising orden, billing of the sources, totals from the saved lines,
    ''' receipts, and finally printing and emission.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click

        frmProgreso.Show()
        Dim fechaFactura As String = txtFecha.Text
        Dim actividad As Integer = txtActividad.SelectedValue
        Dim i As Integer
        ' Stays 1 if the number lookup throws for the first client; after that, a failed lookup
        ' leaves the previous client's number in place.
        Dim NumFactura As Integer = 1
        Dim idFactura As Integer = 0
        Dim rwCliente As DataRow
        Dim serieFactura As String
        Dim rwEmpresaActividades As DataRow

        ' Reads the activity's settings from the common database. serieFactura is its seriefactura
        ' with underscores removed, and seriealbaran is used later in albaran references. Rows(0)
        ' throws if the activity id has no row.
        rwEmpresaActividades = consultar("SELECT * FROM empresa_actividades WHERE id=" & actividad & "", bdComunServer).Rows(0)
        serieFactura = rwEmpresaActividades("seriefactura")
        serieFactura = serieFactura.Replace("_", "")

        Dim RESH2, RESH3 As DataTable
        Dim registros As Integer = lvListado.Items.Count
        ' SaltosLinea is the orden of the next invoice line, and TotalRecargo is the running
        ' surcharge; both restart for each client once its header is written.
        Dim SaltosLinea As Integer
        Dim TotalRecargo As Double = 0

        ' One progress step per list row, ticked or not.
        frmProgreso.pbProceso.Maximum = registros
        For i = 0 To registros - 1
            If lvListado.Items(i).Checked = True Then
                Try
                    ' Next number in the series for the calendar year of txtFecha, skipping
                    ' invoices whose papelera is set: the highest existing number plus 1.
                    NumFactura = Val(consultar("SELECT Max(ing_facturas.numero) AS MaxDenumero FROM ing_facturas WHERE ing_facturas.serie='" & textoSql(serieFactura) & "' And ing_facturas.fecha Between '" & CDate(txtFecha.Text).Year & "-01-01' And '" & CDate(txtFecha.Text).Year & "-12-31' And ing_facturas.papelera=0 ", bdEmpresaServer).Rows(0).Item("MaxDenumero")) + 1
                Catch ex As Exception
                End Try

                ' The row text is the client id stored by cargarListado. The full client row
                ' supplies the header's payment data, and later the recargo flag, numpagos and the
                ' receipt fields.
                rwCliente = consultar("SELECT * FROM ing_clientes WHERE id=" & lvListado.Items(i).Text & "", bdEmpresaServer).Rows(0)
                'graba cabecera
                execSql("INSERT INTO ing_facturas(fecha,  numero, serie, idcliente, cif, cliente, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, idactividad, sincronizado)" &
            "VALUES ('" & textoSql(formatoFechaDb(fechaFactura)) & "', '" & NumFactura & "', '" & textoSql(serieFactura) & "', '" & rwCliente.Item("id") & "', '" & textoSql(rwCliente.Item("cif")) & "', '" & textoSql((rwCliente.Item("nombre") & " " & rwCliente.Item("apellido1") & " " & rwCliente.Item("apellido2")).ToString.Trim) & "', '" & textoSql(rwCliente.Item("formapago")) & "', " & rwCliente.Item("numpagos") & ", '" & textoSql(rwCliente.Item("pago1")) & "', '" & textoSql(rwCliente.Item("pago2")) & "', '" & textoSql(rwCliente.Item("pago3")) & "', '" & textoSql(rwCliente.Item("pago4")) & "', '" & textoSql(rwCliente.Item("iban")) & "', " & rwCliente.Item("imprimircuentaempresa") & ", " & actividad & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)

                ' Takes the highest id in ing_facturas as the header just inserted; the lines, the
                ' totals update and the receipts below are all tied to this id.
                idFactura = consultar("SELECT Max(ing_facturas.id) AS MaxDeid FROM ing_facturas", bdEmpresaServer).Rows(0)("MaxDeid")
                SaltosLinea = 0
                TotalRecargo = 0
                'ALBARANES
                Dim tbAlbaranes As DataTable
                ' The inner join that supplies nombrecomercial means only albaranes whose
                ' idclientelocal has a row in ing_clientes_locales are billed here; they are taken
                ' oldest first.
                If chAlbaranes.Checked = True Then
                    tbAlbaranes = consultar("SELECT ing_clientes_locales.nombrecomercial, ing_albaranes.* FROM ing_albaranes INNER JOIN ing_clientes_locales ON ing_albaranes.idclientelocal = ing_clientes_locales.id WHERE (ing_albaranes.estado='PTE DE FACTURAR' OR ing_albaranes.estado='' OR ing_albaranes.estado IS NULL)  AND ing_albaranes.idcliente=" & rwCliente.Item("id") & "" &
                  " AND ing_albaranes.fecha<='" & textoSql(formatoFechaDb(fechaFactura)) & "'  AND ing_albaranes.idactividad=" & actividad & "" &
                   " And ing_albaranes.papelera=0" &
                   " ORDER BY ing_albaranes.fecha", bdEmpresaServer)
                    For j As Integer = 0 To tbAlbaranes.Rows.Count - 1


                        ' Lines of the current albaran, copied below under its parent line.
                        RESH2 = consultar("Select * FROM ing_albaranespartidas WHERE idalbaran=" & tbAlbaranes.Rows(j).Item("id") & "", bdEmpresaServer)

                        Dim numAlbaranFac As String = tbAlbaranes.Rows(j).Item("numero")
                        Dim serieAlbaranFac As String = ""
                        If IsDBNull(tbAlbaranes.Rows(j).Item("serie")) = False Then
                            serieAlbaranFac = tbAlbaranes.Rows(j).Item("serie")
                        End If
                        Dim serieAlbaranEmpresa As String = ""
                        If IsDBNull(rwEmpresaActividades("seriealbaran")) = False Then
                            serieAlbaranEmpresa = rwEmpresaActividades("seriealbaran")
                        End If


                        ' Builds the albaran reference for the parent line from the activity's
                        ' albaran series, the albaran number and the albaran's own series; a NULL
                        ' series on either side is passed as an empty string.
                        Dim ordenNumSerie As String = ordenNumeroSerie(serieAlbaranEmpresa, numAlbaranFac, serieAlbaranFac)

                        Dim conceptoPadre As String = ">>> Albaran Nº " & ordenNumSerie & " del " & tbAlbaranes.Rows(j).Item("fecha") & " - " & tbAlbaranes.Rows(j).Item("nombrecomercial")
                        ' Parent line with only orden, idfactura and concepto set; the albaran's
                        ' own lines follow it with the next orden values.
                        execSql("INSERT INTO ing_facturaspartidas(orden, idfactura,  concepto) VALUES (" & SaltosLinea & "," & idFactura & ", '" & textoSql(conceptoPadre) & "')", bdEmpresaServer)

                        SaltosLinea = SaltosLinea + 1

                        For k As Integer = 0 To RESH2.Rows.Count - 1

                            ' Lote text is appended to the concept only when the column is neither
                            ' NULL nor empty.
                            Dim lote As String = ""
                            If IsDBNull(RESH2.Rows(k).Item("lote")) = False Then
                                If RESH2.Rows(k).Item("lote") <> "" Then
                                    lote = "  (F. caducidad/Lote: " & RESH2.Rows(k).Item("lote") & ")"
                                Else
                                    lote = ""
                                End If
                            End If
                            ' Copies the albaran line's figures as stored, including its
                            ' cuotaretencion, without recalculating them.
                            execSql("INSERT INTO ing_facturaspartidas (orden, idfactura, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion)" &
         "VALUES(" & SaltosLinea & ", " & idFactura & ", '" & textoSql(RESH2.Rows(k).Item("referencia")) & "', '" & textoSql(RESH2.Rows(k).Item("concepto") & lote) & "', '" & formatoDecimalDb(RESH2.Rows(k).Item("cantidad")) & "', '" & formatoDecimalDb(RESH2.Rows(k).Item("precio")) & "', '" & formatoDecimalDb(RESH2.Rows(k).Item("subtotal")) & "', '" & formatoDecimalDb(RESH2.Rows(k).Item("dto")) & "', '" & formatoDecimalDb(RESH2.Rows(k).Item("total")) & "', '" & formatoDecimalDb(RESH2.Rows(k).Item("iva")) & "', '" & formatoDecimalDb(RESH2.Rows(k).Item("cuotaiva")) & "', '" & formatoDecimalDb(RESH2.Rows(k).Item("retencion")) & "', '" & formatoDecimalDb(RESH2.Rows(k).Item("cuotaretencion")) & "')", bdEmpresaServer)

                            ' With the client's recargo flag set, the surcharge grows by the line
                            ' total times the rate recargoValor gives for the line's iva at
                            ' txtFecha; without the flag it is held at 0. Example: a total of 100
                            ' at a rate of 5.2 adds 5.2.
                            If rwCliente.Item("recargo") = True Then
                                TotalRecargo = TotalRecargo + RESH2.Rows(k).Item("total") * recargoValor(RESH2.Rows(k).Item("iva"), formatoFechaDb(txtFecha.Text), 0) / 100
                            Else
                                TotalRecargo = 0
                            End If

                            SaltosLinea = SaltosLinea + 1
                        Next
                        'actualizar estado albaran
                        execSql("UPDATE ing_albaranes SET estado='FACTURADO' WHERE id=" & tbAlbaranes.Rows(j).Item("id") & "", bdEmpresaServer)
                    Next

                    ' When cuotas or pendientes follow, a zero-valued blank line separates them
                    ' from the albaranes.
                    If chCuotas.Checked = True Or chPendientes.Checked = True Then
                        'insertar conceptos vacios
                        execSql("INSERT INTO ing_facturaspartidas (orden, idfactura, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion) VALUES(" & SaltosLinea & ", " & idFactura & ", '', '', '0', '0', '0', '0', '0', '0', '0', '0', '0')", bdEmpresaServer)
                    End If

                    ' The orden counter advances one more step whether or not the blank line was
                    ' written.
                    SaltosLinea = SaltosLinea + 1
                End If
                '=====================================================================================================================================
                'CUOTAS
                If chCuotas.Checked = True Then
                    Dim tbVerCuotas As DataTable
                    ' Due cuotas for this client and activity, with proximo on or before the
                    ' invoice date; the id is kept so proximo can be moved on afterwards.
                    tbVerCuotas = consultar("SELECT ing_clientes_cuotas.id, ing_clientes_cuotas.idcliente, ing_clientes_cuotas.referencia, ing_clientes_cuotas.concepto, ing_clientes_cuotas.cantidad, ing_clientes_cuotas.precio, ing_clientes_cuotas.dto, ing_clientes_cuotas.iva, ing_clientes_cuotas.retencion, ing_clientes_cuotas.periodicidad, ing_clientes_cuotas.proximo" &
                  " FROM ing_clientes_cuotas" &
                 " WHERE ing_clientes_cuotas.idcliente=" & rwCliente.Item("id") & " And ing_clientes_cuotas.proximo<='" & textoSql(formatoFechaDb(fechaFactura)) & "' And ing_clientes_cuotas.idactividad=" & actividad & "", bdEmpresaServer)

                    For j As Integer = 0 To tbVerCuotas.Rows.Count - 1
                        Dim fechaCuota As String = tbVerCuotas.Rows(j).Item("proximo")

                        ' One invoice line per period from proximo up to txtFecha, the same walk
                        ' the listing makes, so the number of lines matches the periods counted
                        ' there.
                        Do While CDate(fechaCuota) <= CDate(txtFecha.Text)
                            Dim fechaAnterior As String = fechaCuota
                            Dim conceptoFec As String = ""
                            ' The placeholders are filled with the month and year of this period's
                            ' date, not the invoice date, so a MENSUAL cuota billed for three
                            ' periods gets three differently dated concepts.
                            conceptoFec = conceptoFecha(tbVerCuotas.Rows(j).Item("concepto"), fechaCuota)
                            Dim cantidad As Double = tbVerCuotas.Rows(j).Item("cantidad")
                            Dim precio As Double = tbVerCuotas.Rows(j).Item("precio")
                            Dim subtotal As Double = cantidad * precio
                            Dim dto As Double = tbVerCuotas.Rows(j).Item("dto")
                            ' The discount applies to cantidad × precio. Example: 2 × 50 with dto
                            ' 10 gives a subtotal of 100 and a total of 90.
                            Dim total As Double = subtotal - (subtotal * dto / 100)
                            Dim porc_iva As Double = 0
                            Dim ivaSacado As String = ivaValor(tbVerCuotas.Rows(j).Item("iva"), formatoFechaDb(fechaFactura))
                            If ivaSacado <> "" Then porc_iva = ivaSacado
                            Dim cuotaIva As Double = total * porc_iva / 100
                            Dim porc_retencion As Double = 0
                            ' The retencion rate is looked up only when the column is not an empty
                            ' string. The amount is stored negative, so adding up all
                            ' cuotaretencion values subtracts it.
                            If tbVerCuotas.Rows(j).Item("retencion") <> "" Then porc_retencion = retencionValor(tbVerCuotas.Rows(j).Item("retencion"), formatoFechaDb(fechaFactura))
                            Dim cuotaRetencion As Double = -(total * porc_retencion / 100)

                            execSql("INSERT INTO ing_facturaspartidas(orden, idfactura, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion)" &
        "VALUES(" & SaltosLinea & ", " & idFactura & ", '" & textoSql(tbVerCuotas.Rows(j).Item("referencia")) & "', '" & textoSql(conceptoFec) & "', '" & formatoDecimalDb(cantidad) & "', '" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(subtotal) & "', '" & formatoDecimalDb(dto) & "', '" & formatoDecimalDb(total) & "', '" & formatoDecimalDb(porc_iva) & "', '" & formatoDecimalDb(cuotaIva) & "', '" & formatoDecimalDb(porc_retencion) & "', '" & formatoDecimalDb(cuotaRetencion) & "')", bdEmpresaServer)

                            ' After the last period the cursor holds the first date after
                            ' txtFecha, and that is what gets written back as proximo; a
                            ' periodicity not listed here leaves proximo unchanged.
                            If tbVerCuotas.Rows(j).Item("periodicidad") = "MENSUAL" Then fechaCuota = CDate(fechaCuota).AddMonths(1)
                            If tbVerCuotas.Rows(j).Item("periodicidad") = "BIMENSUAL" Then fechaCuota = CDate(fechaCuota).AddMonths(2)
                            If tbVerCuotas.Rows(j).Item("periodicidad") = "TRIMESTRAL" Then fechaCuota = CDate(fechaCuota).AddMonths(3)
                            If tbVerCuotas.Rows(j).Item("periodicidad") = "CUATRIMESTRAL" Then fechaCuota = CDate(fechaCuota).AddMonths(4)
                            If tbVerCuotas.Rows(j).Item("periodicidad") = "SEMESTRAL" Then fechaCuota = CDate(fechaCuota).AddMonths(6)
                            If tbVerCuotas.Rows(j).Item("periodicidad") = "ANUAL" Then fechaCuota = CDate(fechaCuota).AddYears(1)
                            If rwCliente.Item("recargo") = True Then
                                ' The surcharge is taken on this period's discounted total, at the
                                ' recargoValor rate for the iva percentage applied.
                                TotalRecargo = TotalRecargo + total * recargoValor(porc_iva, formatoFechaDb(txtFecha.Text), 0) / 100
                            Else
                                TotalRecargo = 0
                            End If

                            SaltosLinea = SaltosLinea + 1
                            ' Any other periodicity gives one line, so the loop ends.
                            If fechaCuota = fechaAnterior Then Exit Do
                        Loop

                        'actualizar proximo cuota
                        execSql("UPDATE ing_clientes_cuotas SET proximo='" & formatoFechaDb(fechaCuota) & "' WHERE id=" & tbVerCuotas.Rows(j).Item("id") & "", bdEmpresaServer)

                    Next
                End If
                '=====================================================================================================================================

                If chPendientes.Checked = True Then
                    'insertar pendientes
                    Dim tbPendientes As DataTable
                    ' All pendientes for this client and activity dated on or before the invoice
                    ' date. Each becomes one line with its stored amounts, and the same set is
                    ' deleted after the loop.
                    tbPendientes = consultar("SELECT ing_clientes_pendientes.*, ing_clientes_pendientes.fecha FROM ing_clientes_pendientes WHERE ing_clientes_pendientes.idcliente=" & rwCliente.Item("id") & " And ing_clientes_pendientes.fecha<='" & textoSql(formatoFechaDb(fechaFactura)) & "' AND ing_clientes_pendientes.idactividad=" & actividad & "", bdEmpresaServer)


                    For j As Integer = 0 To tbPendientes.Rows.Count - 1

                        Dim porc_iva As Double = 0, porc_retencion As Double = 0
                        ' Rates are taken at the invoice date; an empty result from either helper
                        ' leaves that rate at 0.
                        If ivaValor(tbPendientes.Rows(j).Item("iva"), formatoFechaDb(fechaFactura)) <> "" Then porc_iva = ivaValor(tbPendientes.Rows(j).Item("iva"), formatoFechaDb(fechaFactura))
                        If retencionValor(tbPendientes.Rows(j).Item("retencion"), formatoFechaDb(fechaFactura)) <> "" Then porc_retencion = retencionValor(tbPendientes.Rows(j).Item("retencion"), formatoFechaDb(fechaFactura))

                        ' Placeholders are filled from the invoice date here, whereas cuotas use
                        ' each period's own date.
                        Dim concepto As String = conceptoFecha(tbPendientes.Rows(j).Item("concepto"), fechaFactura)
                        Dim cantidad As Double = tbPendientes.Rows(j).Item("cantidad")
                        Dim precio As Double = tbPendientes.Rows(j).Item("precio")
                        Dim subtotal As Double = tbPendientes.Rows(j).Item("subtotal")
                        Dim dto As Double = tbPendientes.Rows(j).Item("dto")
                        Dim total As Double = tbPendientes.Rows(j).Item("total")
                        ' iva and retencion are recomputed on the stored total at the invoice
                        ' date's rates; retencion is stored negative, as for cuotas.
                        Dim cuotaIva As Double = tbPendientes.Rows(j).Item("total") * porc_iva / 100
                        Dim cuotaRetencion As Double = -(tbPendientes.Rows(j).Item("total") * porc_retencion / 100)

                        execSql("INSERT INTO ing_facturaspartidas(orden, idfactura, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion)" &
        "VALUES(" & SaltosLinea & ", " & idFactura & ", '" & textoSql(tbPendientes.Rows(j).Item("referencia")) & "', '" & textoSql(concepto) & "', '" & formatoDecimalDb(cantidad) & "', '" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(subtotal) & "', '" & formatoDecimalDb(dto) & "', '" & formatoDecimalDb(total) & "', '" & formatoDecimalDb(porc_iva) & "', '" & formatoDecimalDb(cuotaIva) & "', '" & formatoDecimalDb(porc_retencion) & "', '" & formatoDecimalDb(cuotaRetencion) & "')", bdEmpresaServer)

                        ' The surcharge is taken on the pending item's stored total when the
                        ' client has recargo.
                        If rwCliente.Item("recargo") = True Then
                            TotalRecargo = TotalRecargo + total * recargoValor(porc_iva, formatoFechaDb(txtFecha.Text), 0) / 100
                        Else
                            TotalRecargo = 0
                        End If

                        ' Keeps orden rising across all sources of the invoice.
                        SaltosLinea = SaltosLinea + 1
                    Next
                    'eliminar pendientes
                    execSql("DELETE FROM ing_clientes_pendientes WHERE (((ing_clientes_pendientes.idcliente)=" & rwCliente.Item("id") & ") AND ((ing_clientes_pendientes.fecha)<='" & textoSql(formatoFechaDb(fechaFactura)) & "') AND ((ing_clientes_pendientes.idactividad)=" & actividad & "))", bdEmpresaServer)
                End If

                ' Sums every line of this invoice; the HAVING clause narrows the grouped result to
                ' this idFactura. Example: a total of 90, cuotaiva of 18.9 and cuotaretencion of
                ' −13.5 with no recargo give 95.4.
                RESH3 = consultar("SELECT idfactura, Sum(total) AS SumaDetotal, Sum(cuotaiva) AS SumaDecuotaiva, Sum(cuotaretencion) AS SumaDecuotaretencion" &
                    " FROM ing_facturaspartidas GROUP BY idfactura HAVING idfactura=" & idFactura & "", bdEmpresaServer)
                ' Header amounts come from the saved lines, except recargo, which comes from
                ' TotalRecargo. Because retencion amounts are stored negative, adding all four
                ' gives the amount due.
                execSql("UPDATE ing_facturas SET base='" & formatoDecimalDb(RESH3.Rows(0).Item("SumaDetotal")) & "', iva='" & formatoDecimalDb(RESH3.Rows(0).Item("SumaDecuotaiva")) & "', recargo='" & formatoDecimalDb(TotalRecargo) & "',  retencion='" & formatoDecimalDb(RESH3.Rows(0).Item("SumaDecuotaretencion")) & "', total='" & formatoDecimalDb(RESH3.Rows(0).Item("SumaDetotal") + RESH3.Rows(0).Item("SumaDecuotaiva") + TotalRecargo + RESH3.Rows(0).Item("SumaDecuotaretencion")) & "' WHERE id=" & idFactura & "", bdEmpresaServer)


                ' Same sum as the header total; the receipts below split this amount.
                Dim totalRecibo As Double = RESH3.Rows(0).Item("SumaDetotal") + RESH3.Rows(0).Item("SumaDecuotaiva") + TotalRecargo + RESH3.Rows(0).Item("SumaDecuotaretencion")

                ' Default receipt concept, carrying number and series followed by the invoice date
                ' written out with day and month names.
                Dim conceptoRecibo As String = "Pago correspondiente a la factura " & NumFactura & serieFactura & " del " & Format(CDate(fechaFactura), "dddd, d 'de' MMMM 'de' yyyy")

                Dim nuevoNumRecibo As Integer = 1
                'GRABAR RECIBO

                If rwCliente.Item("numpagos") = 0 Then
                    ' With numpagos 0, one receipt for the whole amount falls due on the invoice
                    ' date. Its number is the highest receipt number in the invoice's calendar
                    ' year plus 1, counted over all receipts rather than per series; it stays 1 if
                    ' the lookup throws.
                    Try
                        nuevoNumRecibo = Val(consultar("SELECT Max(numero) AS MaxDenumero FROM ing_recibos WHERE (((fecha) Between '" & CDate(fechaFactura).Year & "-01-01' And '" & CDate(fechaFactura).Year & "-12-31')) ORDER BY Max(numero)", bdEmpresaServer).Rows(0)("MaxDenumero")) + 1
                    Catch ex As Exception
                    End Try
                    conceptoRecibo = "Pago correspondiente a la factura " & NumFactura & serieFactura & " del " & Format(CDate(fechaFactura), "dddd, d 'de' MMMM 'de' yyyy")
                    execSql("INSERT INTO ing_recibos (idfactura, numero, localidad, importe, fecha, vencimiento, concepto,  formapago, iban, idcliente, situacion, idactividad)" &
"VALUES(" & idFactura & ", '" & nuevoNumRecibo & "', '" & textoSql(rwCliente.Item("poblacion")) & "', '" & formatoDecimalDb(totalRecibo) & "', '" & textoSql(formatoFechaDb(fechaFactura)) & "', '" & textoSql(formatoFechaDb(fechaFactura)) & "', '" & textoSql(conceptoRecibo) & "', '" & textoSql(rwCliente.Item("formapago")) & "', '" & textoSql(rwCliente.Item("iban")) & "', " & rwCliente.Item("id") & ", 'Pte de cobro', " & actividad & ")", bdEmpresaServer)
                Else
                    ' Splits totalRecibo into numpagos receipts. Each one except the last gets the
                    ' amount rounded by FormatNumber, and the last gets what remains, so the parts
                    ' add up to the total. Example: 100 in 3 parts gives 33.33, 33.33 and 33.34
                    ' with two decimals.
                    Dim importeParcial As Double = totalRecibo
                    Dim importeLinea As Double = 0
                    Dim fechaPago As String = ""
                    ' fp is declared As Object, so the comparison with numpagos and the index fp +
                    ' 19 below use late-bound arithmetic.
                    For fp As Object = 1 To rwCliente.Item("numpagos")
                        Try
                            ' Read again before each insert, so consecutive receipts get
                            ' consecutive numbers.
                            nuevoNumRecibo = Val(consultar("SELECT Max(numero) AS MaxDenumero FROM ing_recibos WHERE (((fecha) Between '" & CDate(fechaFactura).Year & "-01-01' And '" & CDate(fechaFactura).Year & "-12-31')) ORDER BY Max(numero)", bdEmpresaServer).Rows(0)("MaxDenumero")) + 1
                        Catch ex As Exception
                        End Try
                        If fp <> rwCliente.Item("numpagos") Then
                            importeLinea = FormatNumber(totalRecibo / rwCliente.Item("numpagos"))
                            importeParcial = importeParcial - FormatNumber(totalRecibo / rwCliente.Item("numpagos"))
                        Else
                            importeLinea = FormatNumber(importeParcial)
                        End If
                        ' The due date is the invoice date plus the day count that Val reads from
                        ' the client column at position fp + 19; text Val cannot read as a number
                        ' gives 0 days.
                        fechaPago = DateAdd("d", Val(rwCliente.Item(fp + 19)), DateValue(fechaFactura))

                        ' For more than one payment the concept names the instalment, for example
                        ' 2º pago de 3, and this wording carries NumFactura without the series;
                        ' with numpagos 1 the default concept stays.
                        If rwCliente.Item("numpagos") > 1 Then
                            conceptoRecibo = fp & "º pago de " & rwCliente.Item("numpagos") & " correspondiente a la factura " & NumFactura & " del " & Format(CDate(fechaFactura), "dddd, d 'de' MMMM 'de' yyyy")
                        End If

                        ' plazo stores the instalment number fp, and vencimiento stores the due
                        ' date worked out above.
                        execSql("INSERT INTO ing_recibos (idfactura, numero, localidad, importe, fecha, vencimiento,  concepto,  formapago, iban, idcliente, plazo, situacion, idactividad)" &
        "VALUES(" & idFactura & ", '" & nuevoNumRecibo & "', '" & textoSql(rwCliente.Item("poblacion")) & "', '" & formatoDecimalDb(importeLinea) & "', '" & textoSql(formatoFechaDb(fechaFactura)) & "', '" & textoSql(formatoFechaDb(fechaPago)) & "', '" & textoSql(conceptoRecibo) & "', '" & textoSql(rwCliente.Item("formapago")) & "', '" & textoSql(rwCliente.Item("iban")) & "', " & rwCliente.Item("id") & ", '" & fp & "', 'Pte de cobro', " & actividad & ")", bdEmpresaServer)
                    Next
                End If

                ' Prints only when the box is ticked, with the number of copies from udCopias.
                If chImprimirFactura.Checked = True Then
                    modIngresos.imprimirFactura(idFactura, udCopias.Value, False, RWEMPRESA)
                End If

                ' Emission runs only when the company row has a fechaVerifactu that is not later
                ' than now; a NULL date skips it.
                If IsDBNull(RWEMPRESA("fechaVerifactu")) = False Then
                    If CDate(RWEMPRESA("fechaVerifactu")) <= Date.Now Then
                        emitirFacturas(idFactura)
                    End If
                End If


            End If
            frmProgreso.progreso(i)
        Next
        frmProgreso.Close()
        ' The form is disposed once the run ends, and the list is not reloaded.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Disposes on close, as btnAceptar does after a run.
    ''' </summary>
    Private Sub frmAutoFacturacion_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Function conceptoFecha(ByVal concepto As String, ByVal fecha As String) As String
        concepto = Replace(concepto, "@M", UCase(Format(CDate(fecha), "MMMM")))
        concepto = Replace(concepto, "@m", UCase(Format(CDate(fecha), "MMMM")))
        concepto = Replace(concepto, "@A", UCase(Format(CDate(fecha), "yyyy")))
        concepto = Replace(concepto, "@a", UCase(Format(CDate(fecha), "yyyy")))
        Return concepto
    End Function

    ''' <summary>
    ''' Escapes a value for use inside a single-quoted SQL literal: backslashes are doubled first,
    ''' then single quotes, so it's becomes it''s. Nothing and DBNull give an empty string.
    ''' </summary>
    Private Function textoSql(ByVal valor As Object) As String
        If valor Is Nothing OrElse IsDBNull(valor) Then Return ""
        Return CStr(valor).Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Each tick or untick recomputes the total label.
    ''' </summary>
    Private Sub lvListado_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles lvListado.ItemChecked
        sumarChequeados()
    End Sub

    ''' <summary>
    ''' Reloads only for a change the user makes while the combo has focus, not for selections set
    ''' in code.
    ''' </summary>
    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        If txtActividad.Focused = False Then Exit Sub
        cargarListado()
    End Sub

    ''' <summary>
    ''' Any source check box change reloads the list, since the sources decide both the UNION and
    ''' the per-client totals.
    ''' </summary>
    Private Sub ch_Click(sender As Object, e As EventArgs) Handles chCuotas.Click, chPendientes.Click, chAlbaranes.Click
        txtBusca.Focus()
        cargarListado()
    End Sub


    ''' <summary>
    ''' Each keystroke restarts the countdown: the label counts timer ticks, and the search runs
    ''' when it reaches 5, so typing triggers a single reload after a pause. Resetting the label to
    ''' 0 raises its TextChanged, which ignores values other than 5.
    ''' </summary>
    Private Sub txtBusca_TextChanged(sender As Object, e As EventArgs) Handles txtBusca.TextChanged
        lbTiempoBusqueda.Text = 0
        tmBusqueda.Start()
    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        ' One tick adds 1 to the label, which drives lbTiempoBusqueda_TextChanged.
        lbTiempoBusqueda.Text = CDbl(lbTiempoBusqueda.Text) + 1
    End Sub

    Private Sub lbTiempoBusqueda_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusqueda.TextChanged
        ' At the fifth tick the timer stops, so the reload happens once until the text changes
        ' again.
        If CDbl(lbTiempoBusqueda.Text) = 5 Then
            tmBusqueda.Stop()
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' As with the activity combo, only a change made while the criterion box has focus reloads the
    ''' list.
    ''' </summary>
    Private Sub txtCriterio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtCriterio.SelectedIndexChanged
        If txtCriterio.Focused = False Then Exit Sub
        cargarListado()
    End Sub

    ''' <summary>
    ''' Reloads only when there is search text to match against.
    ''' </summary>
    Private Sub chDistinto_Click(sender As Object, e As EventArgs) Handles chDistinto.Click
        If txtBusca.Text = "" Then Exit Sub
        cargarListado()
    End Sub

    ''' <summary>
    ''' Ticks or unticks each row to match chTodos; each change raises ItemChecked, so the total
    ''' label is recomputed once per row.
    ''' </summary>
    Private Sub chTodos_Click(sender As Object, e As EventArgs) Handles chTodos.Click
        'todos
        For i As Integer = 0 To lvListado.Items.Count - 1

            lvListado.Items(i).Checked = chTodos.Checked

        Next
    End Sub

    ''' <summary>
    ''' Passes the index of the first selected row to frmAutoFacturacionVista through its fila
    ''' field, then calls cargarFactura and shows that form modally.
    ''' </summary>
    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        Dim fila As Integer
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        fila = lvListado.SelectedIndices(0)
        With frmAutoFacturacionVista
            .fila = fila
            .cargarFactura()
            .ShowDialog()
        End With

    End Sub

    Private Sub frmAutoFacturacion_Load(sender As Object, e As EventArgs) Handles MyBase.Load


    End Sub
End Class
