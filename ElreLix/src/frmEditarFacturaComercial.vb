''' <summary>
''' Edits one sales agent's invoice: the header, the agent's details, the line items, the totals
''' grouped by tax rate and the payment due dates, and saves them to rrhh_Comercialesfacturas and
''' rrhh_Comercialesfacturaspartidas. Line items live only in lvPartidas until saving. calcularTotal
''' rebuilds lvTotales from those rows and then calls cargarVencimientos to split the invoice total
''' into instalments. The hidden labels lbidComercial and lbidfactura carry the shared state: an
''' empty lbidfactura means a new invoice, and lbidComercial must be filled before lines can be
''' added or anything is saved. An existing invoice is opened by setting lbidfactura and calling
''' cargarDatos; gravarFactura runs on close and before PDF export or printing unless chBloqueo is
''' checked.
''' </summary>
Public Class frmEditarFacturaComercial

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal; for example
    ''' O'Neil becomes O''Neil.
    ''' </summary>
    Private Function textoSql(valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Proposes the next invoice number for the current agent and serie as the highest stored
    ''' number plus one, so stored numbers 1 to 7 give 8. It needs lbidComercial and txtSerie to be
    ''' filled first, which cargarComercial does before calling it.
    ''' </summary>
    Friend Sub numeroFactura()
        Dim sqlNum As String = "SELECT MAX(numero) ultimoNumero FROM rrhh_Comercialesfacturas WHERE idComercial=" & lbidComercial.Text _
                                & " AND serie='" & textoSql(txtSerie.Text) & "'"
        Dim dtNum As DataTable = consultar(sqlNum, bdEmpresaServer)
        Dim ultimoNumero As Integer = 1
        ' MAX over no matching rows still returns one row holding NULL, so Rows(0) always exists
        ' and a first invoice for that agent and serie keeps the default 1.
        If Not IsDBNull(dtNum.Rows(0)("ultimoNumero")) Then
            ultimoNumero = dtNum.Rows(0)("ultimoNumero") + 1
        End If
        txtNumero.Text = ultimoNumero

    End Sub

    Private Sub btnBuscarComercial_Click(sender As Object, e As EventArgs) Handles btnBuscarComercial.Click
        buscarComercial()
    End Sub
    ''' <summary>
    ''' The list form is shown modally with destino set to "editarFactura", and once it closes the
    ''' agent is reloaded from whatever CIF is then in txtCifComercial; if that box is empty,
    ''' cargarComercial does nothing.
    ''' </summary>
    Private Sub buscarComercial()
        With frmListadoComerciales
            .destino.Text = "editarFactura"
            .ShowDialog()
            cargarComercial()
        End With
    End Sub
    ''' <summary>
    ''' Leaving the CIF box re-runs the lookup, so typing a CIF by hand loads the agent the same way
    ''' the search dialog does.
    ''' </summary>
    Private Sub txtCifComercial_LostFocus(sender As Object, e As EventArgs) Handles txtCifComercial.LostFocus
        cargarComercial()
    End Sub
    ''' <summary>
    ''' Fills the agent id, the name and two printable address lines from the agent whose CIF
    ''' matches, and copies the agent's payment data when the agent has a payment method. An empty
    ''' CIF does nothing. An unknown CIF offers to create the agent and then retries the lookup.
    ''' </summary>
    Private Sub cargarComercial()
        Dim sql As String
        If txtCifComercial.Text <> "" Then
            ' The CIF is normalised through letraCif before the query, so both the lookup and the
            ' displayed value use the form it returns.
            txtCifComercial.Text = letraCif(txtCifComercial.Text)
            sql = "SELECT * FROM rrhh_comerciales WHERE cif='" & textoSql(txtCifComercial.Text) & "'"
            Dim dt As DataTable = consultar(sql, bdEmpresaServer)
            If dt.Rows.Count > 0 Then
                lbidComercial.Text = dt.Rows(0)("id")
                txtCifComercial.Text = dt.Rows(0)("cif")
                txtNombreComercial.Text = dt.Rows(0)("nombre") & " " & dt.Rows(0)("apellido1") & " " & dt.Rows(0)("apellido2")
                lbComerical.Text = txtNombreComercial.Text
                ' Both address labels are reset first so that nothing from a previously loaded
                ' agent survives; each part below is appended only when it is not empty.
                lbdireccion.Text = ""
                lbPoblacion.Text = ""
                ' Trace: via "C/", direccion "Mayor", numero "5", escalera empty, piso "2" and
                ' puerta "B" build "C/ Mayor, 5 - 2B".
                If dt.Rows(0)("via") <> "" Then
                    lbdireccion.Text = dt.Rows(0)("via")
                End If
                If dt.Rows(0)("direccion") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & " " & dt.Rows(0)("direccion")
                End If
                If dt.Rows(0)("numero") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & ", " & dt.Rows(0)("numero")
                End If
                If dt.Rows(0)("escalera") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & " Esc:" & dt.Rows(0)("escalera")
                End If
                If dt.Rows(0)("piso") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & " - " & dt.Rows(0)("piso")
                End If
                If dt.Rows(0)("puerta") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & dt.Rows(0)("puerta")
                End If
                ' The second line is postal code, town, province in brackets and then country, for
                ' example "28001 Madrid (Madrid)".
                If dt.Rows(0)("codigopostal") <> "" Then
                    lbPoblacion.Text = dt.Rows(0)("codigopostal")
                End If
                If dt.Rows(0)("poblacion") <> "" Then
                    lbPoblacion.Text = lbPoblacion.Text & " " & dt.Rows(0)("poblacion")
                End If
                If dt.Rows(0)("provincia") <> "" Then
                    lbPoblacion.Text = lbPoblacion.Text & " (" & dt.Rows(0)("provincia") & ")"
                End If
                ' The country is appended only when it is set and differs from ESPAÑA, so domestic
                ' agents show no country.
                If dt.Rows(0)("pais") <> "" And dt.Rows(0)("pais") <> "ESPAÑA" Then
                    lbPoblacion.Text = lbPoblacion.Text & " " & dt.Rows(0)("pais")
                End If
                lbCif.Text = txtCifComercial.Text

                ' The payment fields are overwritten only when the agent has a payment method;
                ' otherwise the form keeps whatever it already shows.
                If dt.Rows(0)("formapago") <> "" Then
                    txtFormaPago.Text = dt.Rows(0)("formapago")
                    txtPlazos.Value = dt.Rows(0)("numpagos")
                    txtPlazo1.Text = dt.Rows(0)("pago1")
                    txtPlazo2.Text = dt.Rows(0)("pago2")
                    txtPlazo3.Text = dt.Rows(0)("pago3")
                    txtPlazo4.Text = dt.Rows(0)("pago4")
                    ' The stored IBAN is cut into six 4-character blocks, so a 24-character IBAN
                    ' fills all six boxes. Mid returns an empty string when the start is past the
                    ' end, so a shorter value leaves the later boxes blank.
                    txtCcc1.Text = Mid(dt.Rows(0)("iban"), 1, 4)
                    txtCcc2.Text = Mid(dt.Rows(0)("iban"), 5, 4)
                    txtCcc3.Text = Mid(dt.Rows(0)("iban"), 9, 4)
                    txtCcc4.Text = Mid(dt.Rows(0)("iban"), 13, 4)
                    txtCcc5.Text = Mid(dt.Rows(0)("iban"), 17, 4)
                    txtCcc6.Text = Mid(dt.Rows(0)("iban"), 21, 4)
                End If
                ' The serie must be set before numeroFactura, because the number depends on it. The
                ' agent's serie and a number are assigned only when no saved invoice is loaded.
                If lbidfactura.Text = "" Then
                    txtSerie.Text = dt.Rows(0)("serie")
                    numeroFactura()
                End If
            Else
                Dim cad As String
                ' MsgBox returns the button pressed, which is compared with vbYes below.
                cad = MsgBox("Comercial no encontrado, ¿Desea crearlo?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso")
                If cad = vbYes Then
                    'Comercial no existe, se crea en la ficha del comercial
                    With frmEditarComercial
                        .cargarVias()
                        .cargarPaises()
                        .txtFormaPago.Text = "EFECTIVO"
                        .txtPais.Text = "ESPAÑA"
                        .txtCif.Text = txtCifComercial.Text
                        .ShowDialog()
                        cargarComercial()
                    End With
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads the saved invoice whose id is in lbidfactura, joined to the agents table to get its
    ''' CIF. cargarComercial runs between the header and the payment fields: it fills the agent's
    ''' data and may copy the agent's default payment terms, and the invoice's own stored terms then
    ''' overwrite them. Because lbidfactura is not empty, the stored serie and number are kept. The
    ''' lines are then loaded and the totals rebuilt.
    ''' </summary>
    Friend Sub cargarDatos()
        Dim dr As DataRow = consultar("SELECT rrhh_Comercialesfacturas.* , rrhh_comerciales.cif FROM rrhh_Comercialesfacturas JOIN rrhh_comerciales ON rrhh_Comercialesfacturas.idComercial=rrhh_comerciales.id WHERE rrhh_Comercialesfacturas.id =" & lbidfactura.Text & "", bdEmpresaServer).Rows(0)
        ' The date is split into day/month in txtFecha and "/year" in lbejercicio. Everywhere else
        ' the full date is rebuilt by joining the two texts, so lbejercicio must keep its leading
        ' slash.
        txtFecha.Text = Format(CDate(dr("fecha")), "dd/MM")
        lbejercicio.Text = "/" & Format(CDate(dr("fecha")), "yyyy")
        txtNumero.Text = dr("numero")
        txtSerie.Text = dr("serie")
        txtCifComercial.Text = dr("cif")
        cargarComercial()
        txtFormaPago.Text = dr("formapago")
        ' numpagos can be NULL; 0 then stands for a single payment on the invoice date, as
        ' cargarVencimientos handles it.
        txtPlazos.Value = 0
        If Not IsDBNull(dr("numpagos")) Then
            txtPlazos.Value = dr("numpagos")
        End If

        txtPlazo1.Text = dr("pago1")
        txtPlazo2.Text = dr("pago2")
        txtPlazo3.Text = dr("pago3")
        txtPlazo4.Text = dr("pago4")
        txtCcc1.Text = Mid(dr("iban"), 1, 4)
        txtCcc2.Text = Mid(dr("iban"), 5, 4)
        txtCcc3.Text = Mid(dr("iban"), 9, 4)
        txtCcc4.Text = Mid(dr("iban"), 13, 4)
        txtCcc5.Text = Mid(dr("iban"), 17, 4)
        txtCcc6.Text = Mid(dr("iban"), 21, 4)

        Dim dt As DataTable = consultar("SELECT * FROM rrhh_Comercialesfacturaspartidas WHERE idfactura =" & lbidfactura.Text & "", bdEmpresaServer)
        ' Each stored line becomes a row with a blank first column and subitems 1 to 8 holding
        ' concepto, cantidad, precio, subtotal, dto, total, IVA percent and retention percent.
        ' calcularTotal, modificarPartida and gravarFactura all read these positions.
        For i As Integer = 0 To dt.Rows.Count - 1
            With lvPartidas
                ' Rows are addressed as Items(i), so the indexes match only when lvPartidas is
                ' empty before this loop.
                .Items.Add("")
                .Items(i).SubItems.Add(dt.Rows(i)("concepto"))
                Dim cantidad As String = ""
                ' A zero value is shown as a blank cell, and the readers of these cells turn
                ' blanks back into 0. A digit count of -1 in FormatNumber uses the regional
                ' default number of decimals.
                If dt.Rows(i)("cantidad") <> 0 Then cantidad = FormatNumber(dt.Rows(i)("cantidad"), -1)
                .Items(i).SubItems.Add(cantidad)
                Dim precio As String = ""
                If dt.Rows(i)("precio") <> 0 Then precio = FormatNumber(dt.Rows(i)("precio"), -1)
                .Items(i).SubItems.Add(precio)
                Dim subtotal As String = ""
                If dt.Rows(i)("subtotal") <> 0 Then subtotal = FormatNumber(dt.Rows(i)("subtotal"), -1)
                .Items(i).SubItems.Add(subtotal)
                Dim dto As String = ""
                If dt.Rows(i)("dto") <> 0 Then dto = FormatNumber(dt.Rows(i)("dto"), -1)
                .Items(i).SubItems.Add(dto)
                Dim totalp As String = ""
                If dt.Rows(i)("total") <> 0 Then totalp = FormatNumber(dt.Rows(i)("total"), -1)
                .Items(i).SubItems.Add(totalp)
                Dim ivap As String = ""
                If dt.Rows(i)("iva") <> 0 Then ivap = FormatNumber(dt.Rows(i)("iva"), -1)
                .Items(i).SubItems.Add(ivap)
                Dim retp As String = ""
                If dt.Rows(i)("retencion") <> 0 Then retp = FormatNumber(dt.Rows(i)("retencion"), -1)
                .Items(i).SubItems.Add(retp)
            End With
        Next


        calcularTotal()

    End Sub
    ''' <summary>
    ''' A line cannot be added before an agent is loaded. The edit panel is then placed at the top,
    ''' and the list is moved down, shortened and disabled until the line is accepted or cancelled.
    ''' </summary>
    Private Sub btnAñadirPartida_Click(sender As Object, e As EventArgs) Handles btnAñadirPartida.Click
        If lbidComercial.Text = "" Then
            MsgBox("Ponga primero los datos del comercial", MsgBoxStyle.Information, "Aviso")
            txtCifComercial.Focus()
            Exit Sub
        End If


        pnEditarPartida.Top = 0
        pnEditarPartida.Visible = True
        limpiarPartida()
        lvPartidas.Top = 61
        lvPartidas.Height = 209
        lvPartidas.Enabled = False
        cargarIvasRetenciones()
        ' The combos are loaded for the invoice date before the default IVA is set. The IVA box
        ' then gets the value ivaValor returns for GENERAL at that date.
        txtIvaPartida.Text = ivaValor("GENERAL", formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)))
        txtConceptoPartida.Select()

    End Sub
    ''' <summary>
    ''' Fills the IVA and retention combos for the invoice date built from txtFecha and lbejercicio.
    ''' When chIgic is checked, the agrupacion text is passed so the IVA list is built for that
    ''' grouping.
    ''' </summary>
    Private Sub cargarIvasRetenciones()
        Dim agrupacion As String = ""
        If chIgic.Checked Then
            agrupacion = "Canarias, Ceuta y Melilla"
        End If
        Dim fecha As String = txtFecha.Text & lbejercicio.Text
        CargarComboIvas(txtIvaPartida, fecha, agrupacion)
        CargarComboRetenciones(txtRetPartida, CDate(fecha))
    End Sub
    ''' <summary>
    ''' Clearing lbFilaPartida makes the next accept an insert rather than an update. The IVA and
    ''' retention boxes are not cleared, so their values carry over to the next new line.
    ''' </summary>
    Private Sub limpiarPartida()
        lbFilaPartida.Text = ""
        txtConceptoPartida.Text = ""
        txtCantidadPartida.Text = ""
        txtPrecioPartida.Text = ""
        txtSubTotalPartida.Text = ""
        txtDtoPartida.Text = ""
        txtTotalPartida.Text = ""
    End Sub
    Private Sub btnAceptarPartida_Click(sender As Object, e As EventArgs) Handles btnAceptarPartida.Click
        gravarPartida()
    End Sub
    ''' <summary>
    ''' With lbFilaPartida empty, a new row is appended in the column order that cargarDatos uses
    ''' and the panel stays open for the next line. Otherwise, the row whose index is in
    ''' lbFilaPartida is overwritten and the panel closes. In both cases the totals and due dates
    ''' are recomputed.
    ''' </summary>
    Private Sub gravarPartida()
        If lbFilaPartida.Text = "" Then 'Es nueva
            Dim fila As Integer = lvPartidas.Items.Count
            With lvPartidas
                .Items.Add("")
                .Items(fila).SubItems.Add(txtConceptoPartida.Text)
                .Items(fila).SubItems.Add(txtCantidadPartida.Text)
                .Items(fila).SubItems.Add(txtPrecioPartida.Text)
                .Items(fila).SubItems.Add(txtSubTotalPartida.Text)
                .Items(fila).SubItems.Add(txtDtoPartida.Text)
                .Items(fila).SubItems.Add(txtTotalPartida.Text)
                .Items(fila).SubItems.Add(txtIvaPartida.Text)
                .Items(fila).SubItems.Add(txtRetPartida.Text)
                limpiarPartida()
                txtConceptoPartida.Select()
            End With
        Else 'Es modificacion
            ' lbFilaPartida holds the list index that modificarPartida stored when it opened the
            ' row.
            Dim fila As Integer = lbFilaPartida.Text
            With lvPartidas
                .Items(fila).SubItems(1).Text = txtConceptoPartida.Text
                .Items(fila).SubItems(2).Text = txtCantidadPartida.Text
                .Items(fila).SubItems(3).Text = txtPrecioPartida.Text
                .Items(fila).SubItems(4).Text = txtSubTotalPartida.Text
                .Items(fila).SubItems(5).Text = txtDtoPartida.Text
                .Items(fila).SubItems(6).Text = txtTotalPartida.Text
                .Items(fila).SubItems(7).Text = txtIvaPartida.Text
                .Items(fila).SubItems(8).Text = txtRetPartida.Text
            End With
            ' These are the same list position and size that cancelling restores.
            lvPartidas.Top = 41
            lvPartidas.Height = 229
            lvPartidas.Enabled = True
            pnEditarPartida.Visible = False
        End If
        calcularTotal()


    End Sub
    ''' <summary>
    ''' Rebuilds lvTotales from scratch, with one row per distinct pair of IVA percent and retention
    ''' percent. The row columns are 1 base, 2 IVA percent, 3 IVA amount, 4 retention percent, 5
    ''' retention amount (negative) and 6 total. Example: two lines of 100 and 50, both at 21 and
    ''' 15, give base 150, IVA 31,5, retention -22,5 and total 159. The invoice total is then the
    ''' sum of column 6, and the due dates are recomputed from it.
    ''' </summary>
    Private Sub calcularTotal()
        lvTotales.Items.Clear()
        For i As Integer = 0 To lvPartidas.Items.Count - 1
            Dim totalp As Double
            ' Blank cells count as 0, matching how zeros are displayed.
            If lvPartidas.Items(i).SubItems(6).Text <> "" Then
                totalp = CDbl(lvPartidas.Items(i).SubItems(6).Text)
            Else
                totalp = 0
            End If
            Dim ivap As Double
            If lvPartidas.Items(i).SubItems(7).Text <> "" Then
                ivap = CDbl(lvPartidas.Items(i).SubItems(7).Text)
            Else
                ivap = 0
            End If
            Dim retp As Double
            If lvPartidas.Items(i).SubItems(8).Text <> "" Then
                retp = CDbl(lvPartidas.Items(i).SubItems(8).Text)
            Else
                retp = 0
            End If

            ' The line is looked up among the existing group rows by comparing its percentages
            ' with each row's percentages parsed from the displayed text. Lines with no IVA and no
            ' retention therefore share one group.
            Dim yatiene As Boolean = False
            For a As Integer = 0 To lvTotales.Items.Count - 1
                Dim base As Double
                If lvTotales.Items(a).SubItems(1).Text <> "" Then
                    base = CDbl(lvTotales.Items(a).SubItems(1).Text)
                Else
                    base = 0
                End If
                Dim porIva As Double
                If lvTotales.Items(a).SubItems(2).Text <> "" Then
                    porIva = CDbl(lvTotales.Items(a).SubItems(2).Text)
                Else
                    porIva = 0
                End If
                Dim iva As Double
                Dim porRet As Double
                If lvTotales.Items(a).SubItems(4).Text <> "" Then
                    porRet = CDbl(lvTotales.Items(a).SubItems(4).Text)
                Else
                    porRet = 0
                End If
                Dim ret As Double
                If ivap = porIva And retp = porRet Then 'Aqui comparamos los porcentages, a la base total le sumo la base de la partida
                    ' The base is read back from its formatted text, so sums build on the
                    ' displayed rounded values. IVA and retention are recalculated from the whole
                    ' group base rather than added up line by line.
                    base = base + totalp 'y si ya hay un total con el mismo porcentage de iva y retencion, calculo el iva y la retencion
                    iva = base * porIva / 100
                    ret = -(base * porRet / 100)
                    ' As in the line list, a zero amount is shown as blank, and a blank is parsed
                    ' back as 0 on the next pass.
                    If base <> 0 Then
                        lvTotales.Items(a).SubItems(1).Text = FormatNumber(base, -1) 'y los muestro en la linea del total
                    Else
                        lvTotales.Items(a).SubItems(1).Text = ""
                    End If
                    If iva <> 0 Then
                        lvTotales.Items(a).SubItems(3).Text = FormatNumber(iva, -1)
                    Else
                        lvTotales.Items(a).SubItems(3).Text = ""
                    End If
                    If ret <> 0 Then
                        lvTotales.Items(a).SubItems(5).Text = FormatNumber(ret, -1)
                    Else
                        lvTotales.Items(a).SubItems(5).Text = ""
                    End If

                    lvTotales.Items(a).SubItems(6).Text = FormatNumber(base + iva + ret, -1)
                    yatiene = True
                    Exit For
                End If
            Next
            ' No group matched, so a new row is started with this line's total as its base. Its
            ' IVA and retention come from the line total and its own percentages.
            If yatiene = False Then
                Dim iva As Double = totalp * ivap / 100
                Dim ret As Double = -totalp * retp / 100
                Dim x As Integer = lvTotales.Items.Count
                lvTotales.Items.Add("")
                If totalp <> 0 Then
                    lvTotales.Items(x).SubItems.Add(FormatNumber(totalp, -1))
                Else
                    lvTotales.Items(x).SubItems.Add("")
                End If
                If ivap <> 0 Then
                    lvTotales.Items(x).SubItems.Add(FormatNumber(ivap, -1))
                Else
                    lvTotales.Items(x).SubItems.Add("")
                End If
                If iva <> 0 Then
                    lvTotales.Items(x).SubItems.Add(FormatNumber(iva, -1))
                Else
                    lvTotales.Items(x).SubItems.Add("")
                End If
                If retp <> 0 Then
                    lvTotales.Items(x).SubItems.Add(FormatNumber(retp, -1))
                Else
                    lvTotales.Items(x).SubItems.Add("")
                End If
                If ret <> 0 Then
                    lvTotales.Items(x).SubItems.Add(FormatNumber(ret, -1))
                Else
                    lvTotales.Items(x).SubItems.Add("")
                End If
                ' The total column is filled even when it is 0, which lets the sum below parse
                ' every row without a blank check.
                lvTotales.Items(x).SubItems.Add(FormatNumber(totalp + iva + ret, -1))
            End If
        Next
        Dim totalf As Double = 0
        For i As Integer = 0 To lvTotales.Items.Count - 1
            totalf = totalf + CDbl(lvTotales.Items(i).SubItems(6).Text)
        Next
        txtTotalFactura.Text = FormatNumber(totalf, -1)


        cargarVencimientos()
    End Sub
    ''' <summary>
    ''' Rebuilds the due-date list from txtTotalFactura. With 0 instalments there is a single row on
    ''' the invoice date for the whole total. Otherwise each instalment falls on the invoice date
    ''' plus the days in its txtPlazo box. Every instalment but the last gets the total divided by
    ''' the count, and the last gets what remains. With two default decimals, 100 in three
    ''' instalments gives 33,33, 33,33 and 33,34.
    ''' </summary>
    Private Sub cargarVencimientos()
        lvVencimientos.Items.Clear()
        ' An empty total leaves the list empty.
        If txtTotalFactura.Text <> "" Then
            Dim totalf As Double = CDbl(txtTotalFactura.Text)
            If txtPlazos.Value = 0 Then
                lvVencimientos.Items.Add(0)
                ' The single-payment row is numbered 0, while instalment rows are numbered from 1.
                lvVencimientos.Items(0).SubItems.Add(DateValue(txtFecha.Text & lbejercicio.Text))
                lvVencimientos.Items(0).SubItems.Add(FormatNumber(txtTotalFactura.Text, -1))
                Exit Sub
            End If
            For i As Decimal = 1 To txtPlazos.Value
                If i <> txtPlazos.Value Then
                    lvVencimientos.Items.Add(lvVencimientos.Items.Count + 1)
                    If i = 1 Then
                        lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo1.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                    End If
                    If i = 2 Then
                        lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo2.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                    End If
                    If i = 3 Then
                        lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo3.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                    End If
                    If i = 4 Then
                        lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo4.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                    End If
                    lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(FormatNumber(CDbl(txtTotalFactura.Text) / CDbl(txtPlazos.Value), -1))
                    ' The rounded amount is parsed back before it is subtracted, so the remainder
                    ' paid in the last instalment absorbs the rounding and the instalments add up
                    ' to the invoice total.
                    totalf = totalf - CDbl(FormatNumber(CDbl(txtTotalFactura.Text) / CDbl(txtPlazos.Value), -1))
                Else 'ultimo pago
                    lvVencimientos.Items.Add(lvVencimientos.Items.Count + 1)
                    If i = 1 Then
                        lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo1.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                    End If
                    If i = 2 Then
                        lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo2.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                    End If
                    If i = 3 Then
                        lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo3.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                    End If
                    If i = 4 Then
                        lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo4.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                    End If
                    ' totalf now holds the invoice total less all the earlier rounded instalments.
                    lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(FormatNumber(totalf, -1))
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Enter saves the line being edited. A typed dot is swallowed and a comma is sent instead, so
    ''' the comma is the decimal separator these fields receive. Any character other than digits,
    ''' dot, comma, minus and backspace is replaced with Chr(0), which blocks it; this includes
    ''' Enter, after the save.
    ''' </summary>
    Private Sub txtPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidadPartida.KeyPress, txtPrecioPartida.KeyPress, txtDtoPartida.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarPartida()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub

    ''' <summary>
    ''' The line subtotal and total are recalculated after every key release in quantity, price or
    ''' discount.
    ''' </summary>
    Private Sub txtCantidadPartida_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPrecioPartida.KeyUp, txtCantidadPartida.KeyUp, txtDtoPartida.KeyUp
        calcularPartida()
    End Sub

    ''' <summary>
    ''' Fields that are not numeric count as 0. The subtotal is quantity times price, and the total
    ''' takes the discount percent off the subtotal. Example: 3 × 12,50 with 10 discount gives
    ''' subtotal 37,5 and total 33,75. Zero results are shown blank, the same as in the list.
    ''' </summary>
    Private Sub calcularPartida()
        Dim cant As Decimal
        If IsNumeric(txtCantidadPartida.Text) Then cant = txtCantidadPartida.Text
        Dim precio As Decimal
        If IsNumeric(txtPrecioPartida.Text) Then precio = txtPrecioPartida.Text
        Dim subtotal As Decimal = cant * precio
        Dim dto As Decimal
        If IsNumeric(txtDtoPartida.Text) Then dto = txtDtoPartida.Text
        Dim total As Decimal = subtotal - (subtotal * dto / 100)

        If subtotal <> 0 Then
            txtSubTotalPartida.Text = FormatNumber(subtotal, -1)
        Else
            txtSubTotalPartida.Text = ""
        End If
        If total <> 0 Then
            txtTotalPartida.Text = FormatNumber(total, -1)
        Else
            txtTotalPartida.Text = ""
        End If
    End Sub
    Private Sub btnModificarPartida_Click(sender As Object, e As EventArgs) Handles btnModificarPartida.Click
        modificarPartida()
    End Sub
    ''' <summary>
    ''' Does nothing while the invoice is locked or no row is selected. Otherwise it copies the
    ''' first selected row into the edit panel and stores its index in lbFilaPartida, so that
    ''' gravarPartida updates that row instead of adding one.
    ''' </summary>
    Private Sub modificarPartida()
        If chBloqueo.Checked = True Then Exit Sub  'Bloqueado, no se modifica
        If lvPartidas.SelectedItems.Count = 0 Then Exit Sub 'No hay linea para modificar
        ' The combos are reloaded before the row's IVA and retention are put into their text.
        cargarIvasRetenciones()
        Dim fila As Integer = lvPartidas.SelectedIndices.Item(0)
        With lvPartidas
            lbFilaPartida.Text = fila
            txtConceptoPartida.Text = .Items(fila).SubItems(1).Text
            txtCantidadPartida.Text = .Items(fila).SubItems(2).Text
            txtPrecioPartida.Text = .Items(fila).SubItems(3).Text
            txtDtoPartida.Text = .Items(fila).SubItems(5).Text
            txtIvaPartida.Text = .Items(fila).SubItems(7).Text
            txtRetPartida.Text = .Items(fila).SubItems(8).Text
        End With
        ' The subtotal and total are recomputed from quantity, price and discount instead of being
        ' copied from the row.
        calcularPartida()
        pnEditarPartida.Top = 0
        pnEditarPartida.Visible = True
        lvPartidas.Top = 61
        lvPartidas.Height = 209
        lvPartidas.Enabled = False
        txtConceptoPartida.Select()
    End Sub
    ''' <summary>
    ''' Restores the list layout and discards the panel contents without touching the row, and
    ''' without recalculating because nothing changed.
    ''' </summary>
    Private Sub btnCancelarPartida_Click(sender As Object, e As EventArgs) Handles btnCancelarPartida.Click
        lvPartidas.Top = 41
        lvPartidas.Height = 229
        lvPartidas.Enabled = True
        pnEditarPartida.Visible = False
        limpiarPartida()
    End Sub

    Private Sub btnEliminarPartida_Click(sender As Object, e As EventArgs) Handles btnEliminarPartida.Click
        eliminarPartida()
    End Sub
    ''' <summary>
    ''' Removes the first selected row after confirmation and refreshes the totals. The database
    ''' keeps the line until gravarFactura rewrites all lines.
    ''' </summary>
    Private Sub eliminarPartida()
        If lvPartidas.SelectedIndices.Count = 0 Then Exit Sub
        Dim cad As String
        cad = MsgBox("¿Esta seguro que quiere borrar la partida seleccionada?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso")
        If cad = vbYes Then
            Dim fila As Integer = lvPartidas.SelectedIndices.Item(0)
            lvPartidas.Items.RemoveAt(fila)
            lvPartidas.Refresh()
            calcularTotal()
        End If
    End Sub

    ''' <summary>
    ''' Passes the payment controls to seleccionarFormaPago, which receives the plazos and IBAN
    ''' panels together with the instalment and IBAN boxes.
    ''' </summary>
    Private Sub txtFormaPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtFormaPago.SelectedIndexChanged
        seleccionarFormaPago(txtFormaPago, pnPlazos, pnIbam, Nothing, 47, txtPlazos, txtCcc1, txtCcc2, txtCcc3, txtCcc4, txtCcc5, txtCcc6)
    End Sub

    ''' <summary>
    ''' Checking the box disables the header groups and the line buttons and greys the list, and
    ''' modificarPartida, closing and printing then skip saving. Unchecking re-enables everything
    ''' and hides the box, so an unlocked invoice cannot be locked again from this form.
    ''' </summary>
    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        If chBloqueo.Checked = True Then
            gb1.Enabled = False
            gb2.Enabled = False
            btnAñadirPartida.Enabled = False
            btnModificarPartida.Enabled = False
            btnEliminarPartida.Enabled = False
            lvPartidas.BackColor = SystemColors.Control
        Else
            gb1.Enabled = True
            gb2.Enabled = True
            btnAñadirPartida.Enabled = True
            btnModificarPartida.Enabled = True
            btnEliminarPartida.Enabled = True
            lvPartidas.BackColor = SystemColors.Window
            chBloqueo.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Saves the invoice unless it is locked, then disposes the form.
    ''' </summary>
    Private Sub frmEditarFacturaComercial_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If chBloqueo.Checked = False Then
            gravarFactura()
        End If
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Nothing is saved without an agent or at least one line. Header amounts are summed from the
    ''' lvTotales columns; retention amounts are negative there, so the stored retencion is negative
    ''' and total equals base plus IVA plus retention. A new invoice is inserted and its id read
    ''' back, while an existing one is updated. All stored lines are then deleted and inserted again
    ''' in the current list order.
    ''' </summary>
    Private Sub gravarFactura()
        If lbidComercial.Text = "" Then Exit Sub
        If lvPartidas.Items.Count = 0 Then Exit Sub
        Dim fecha As String = formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text))
        Dim baseTotal, ivaTotal, retTotal, totalFactura As Decimal
        With lvTotales
            For i As Integer = 0 To .Items.Count - 1
                ' Blank cells in the totals are skipped, which is the same as adding 0.
                If .Items(i).SubItems(1).Text <> "" Then baseTotal = CDbl(baseTotal) + CDbl(.Items(i).SubItems(1).Text)
                If .Items(i).SubItems(3).Text <> "" Then ivaTotal = CDbl(ivaTotal) + CDbl(.Items(i).SubItems(3).Text)
                If .Items(i).SubItems(5).Text <> "" Then retTotal = CDbl(retTotal) + CDbl(.Items(i).SubItems(5).Text)
            Next
        End With
        If txtTotalFactura.Text <> "" Then totalFactura = txtTotalFactura.Text
        Dim iban As String = txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text
        Dim sql As String
        If lbidfactura.Text = "" Then
            sql = "INSERT INTO rrhh_Comercialesfacturas (fecha, numero, serie, idComercial, base, iva, retencion, total, formapago, numpagos, pago1, pago2, pago3, pago4, iban) " _
                & "VALUES ('" & fecha & "', '" & textoSql(txtNumero.Text) & "', '" & textoSql(txtSerie.Text) & "', " & lbidComercial.Text & ", '" _
                & formatoDecimalDb(baseTotal) & "', '" & formatoDecimalDb(ivaTotal) & "', '" _
                & formatoDecimalDb(retTotal) & "', '" & formatoDecimalDb(totalFactura) & "', '" & textoSql(txtFormaPago.Text) & "', '" _
                & txtPlazos.Value & "', '" & textoSql(txtPlazo1.Text) & "', '" & textoSql(txtPlazo2.Text) & "', '" _
                & textoSql(txtPlazo3.Text) & "', '" & textoSql(txtPlazo4.Text) & "', '" & textoSql(iban) & "')"
            execSql(sql, bdEmpresaServer)
            ' The new id is read back as the highest id matching agent, serie and number. Storing
            ' it in lbidfactura makes the line inserts below reference it and turns later saves
            ' into updates.
            lbidfactura.Text = consultar("SELECT MAX(id) FROM rrhh_Comercialesfacturas WHERE idComercial=@p0 AND serie=@p1 AND numero=@p2", bdEmpresaServer, lbidComercial.Text, txtSerie.Text, txtNumero.Text).Rows(0)(0)
        Else
            sql = "UPDATE rrhh_Comercialesfacturas SET  fecha='" & fecha & "', numero='" & textoSql(txtNumero.Text) & "', serie='" & textoSql(txtSerie.Text) _
                & "', idComercial=" & lbidComercial.Text & ", base='" & formatoDecimalDb(baseTotal) & "', iva='" & formatoDecimalDb(ivaTotal) _
                & "', retencion='" & formatoDecimalDb(retTotal) & "', total='" & formatoDecimalDb(totalFactura) _
                & "', formapago='" & textoSql(txtFormaPago.Text) & "', numpagos='" & txtPlazos.Value & "', pago1='" & textoSql(txtPlazo1.Text) _
                & "', pago2='" & textoSql(txtPlazo2.Text) & "', pago3='" & textoSql(txtPlazo3.Text) & "', pago4='" & textoSql(txtPlazo4.Text) _
                & "', iban='" & textoSql(iban) & "' WHERE id=" & lbidfactura.Text & ""
            execSql(sql, bdEmpresaServer)
        End If
        ' The lines are rewritten, not merged, so edits, deletions and reordering in the list all
        ' reach the database; orden takes each row's position.
        sql = "DELETE FROM rrhh_Comercialesfacturaspartidas WHERE idfactura=" & lbidfactura.Text & ""
        execSql(sql, bdEmpresaServer)
        For i As Integer = 0 To lvPartidas.Items.Count - 1
            Dim concepto As String = lvPartidas.Items(i).SubItems(1).Text
            Dim cantidad As Decimal = 0
            If lvPartidas.Items(i).SubItems(2).Text <> "" Then cantidad = CDec(lvPartidas.Items(i).SubItems(2).Text)
            Dim precio As Decimal = 0
            If lvPartidas.Items(i).SubItems(3).Text <> "" Then precio = CDec(lvPartidas.Items(i).SubItems(3).Text)
            Dim subtotal As Decimal = 0
            If lvPartidas.Items(i).SubItems(4).Text <> "" Then subtotal = CDec(lvPartidas.Items(i).SubItems(4).Text)
            Dim dto As Decimal = 0
            If lvPartidas.Items(i).SubItems(5).Text <> "" Then dto = CDec(lvPartidas.Items(i).SubItems(5).Text)
            Dim total As Decimal = 0
            If lvPartidas.Items(i).SubItems(6).Text <> "" Then total = CDec(lvPartidas.Items(i).SubItems(6).Text)
            Dim porIva As Decimal = 0
            If lvPartidas.Items(i).SubItems(7).Text <> "" Then porIva = CDec(lvPartidas.Items(i).SubItems(7).Text)
            ' Each line's IVA and retention amounts come from its own total, and retention is
            ' stored positive here. Example: total 100 at 21 and 15 gives cuotaiva 21 and
            ' cuotaretencion 15.
            Dim iva As Decimal = total * porIva / 100
            Dim porRet As Decimal = 0
            If lvPartidas.Items(i).SubItems(8).Text <> "" Then porRet = CDec(lvPartidas.Items(i).SubItems(8).Text)
            Dim retencion As Decimal = total * porRet / 100
            sql = "INSERT INTO rrhh_Comercialesfacturaspartidas (orden, idfactura, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion) " _
                & "VALUES (" & i & ", " & lbidfactura.Text & ", '" & textoSql(concepto) & "', '" & formatoDecimalDb(cantidad) & "', '" _
                & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(subtotal) & "', '" & formatoDecimalDb(dto) _
                & "', '" & formatoDecimalDb(total) & "', '" & formatoDecimalDb(porIva) & "', '" & formatoDecimalDb(iva) _
                & "', '" & formatoDecimalDb(porRet) & "', '" & formatoDecimalDb(retencion) & "')"
            execSql(sql, bdEmpresaServer)
        Next
    End Sub

    Private Sub lvPartidas_DoubleClick(sender As Object, e As EventArgs) Handles lvPartidas.DoubleClick
        modificarPartida()
    End Sub

    ''' <summary>
    ''' The instalment day boxes are adjusted first, then the due dates are rebuilt with the new
    ''' count.
    ''' </summary>
    Private Sub txtPlazos_ValueChanged(sender As Object, e As EventArgs) Handles txtPlazos.ValueChanged
        cambiarNumeroPlazos(txtPlazos, txtPlazo1, txtPlazo2, txtPlazo3, txtPlazo4)
        cargarVencimientos()
    End Sub

    ''' <summary>
    ''' The typed date is normalised with the year passed without its leading slash.
    ''' </summary>
    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        txtFecha.Text = formatoDDMM(txtFecha.Text, lbejercicio.Text.Replace("/", ""))
    End Sub

    ''' <summary>
    ''' Saving first gives a new invoice its id in lbidfactura. The suggested file name combines
    ''' number, serie and agent name.
    ''' </summary>
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        If chBloqueo.Checked = False Then
            gravarFactura()
        End If
        Dim numFactura As String = txtNumero.Text & txtSerie.Text
        With sfdPdf
            .Filter = ""
            .Title = "Impresion de factura en PDF"
            .FileName = "Factura Num. " & numFactura & " - " & txtNombreComercial.Text & ".pdf"
            If .ShowDialog() = DialogResult.OK AndAlso .FileName <> "" Then
                Call modComerciales.facturaPdf(CInt(lbidfactura.Text), .FileName)
            End If
        End With
    End Sub

    ''' <summary>
    ''' As with the PDF export, saving first ensures the printed invoice matches what the form
    ''' shows.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        If chBloqueo.Checked = False Then
            gravarFactura()
        End If
        modComerciales.imprimirFactura(CInt(lbidfactura.Text))
    End Sub
End Class
