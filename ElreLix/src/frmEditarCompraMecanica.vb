''' <summary>
''' Edits one purchase, stored with type 600 and cash payment: a supplier found by tax id, a dd/MM
''' date within the year held in lbejercicio as "/yyyy", a number, an activity, and product lines,
''' kept in gast_compras and gast_compras_productos. The lines exist only as text in lvListado until
''' the form closes, and each number is formatted with FormatNumber while a zero is shown as an
''' empty cell, so every reader turns a blank back into 0. In this class, rows are added or
''' overwritten only through mostarFila, and both it and eliminarProducto finish with calcularTotal,
''' which rebuilds the tax breakdown in lvTotales and the grand total in txtTotal. cargarCompra
''' fills the form from lbId, and on closing gravar writes the header from lvTotales and replaces
''' every stored line with the list's rows in their current order, unless chBloqueo is checked or
''' the list is empty.
''' </summary>
Public Class frmEditarCompraMecanica

    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Binds the activity combo to the table from modFunciones_comunes.cargarActividades, with "id"
    ''' as the stored value and "actividad" as the shown text, then selects the given id. gravar
    ''' later reads this selection as the purchase's idactividad.
    ''' </summary>
    Friend Sub cargarActividades(idActividad As Integer)
        Dim dtACtividades As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = dtACtividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"

        txtActividad.SelectedValue = idActividad

        ' An id of 0 means no activity was given, so the first row whose "principal" column is
        ' true is selected instead. If no row is marked, the selection stays as it was after
        ' assigning 0.
        If idActividad = 0 Then
            For fila = 0 To dtACtividades.Rows.Count - 1
                If dtACtividades.Rows(fila)("principal") Then
                    txtActividad.SelectedValue = dtACtividades.Rows(fila)("id")
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' F4 in the tax id box opens the supplier list, the same path as the search button.
    ''' </summary>
    Private Sub txtCif_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCif.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarListaProveedor()
        End Select
    End Sub

    ''' <summary>
    ''' The text goes through letraCif before the lookup, so the query in cargarProveedor runs with
    ''' the adjusted value.
    ''' </summary>
    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        txtCif.Text = letraCif(txtCif.Text)
        cargarProveedor()
    End Sub
    ''' <summary>
    ''' The destination tag is set before the modal list opens, and cargarProveedor runs after it
    ''' closes, using whatever text txtCif then holds.
    ''' </summary>
    Sub buscarListaProveedor()
        With frmListadoProveedores
            .destino.Text = "editar_compra_mecanica"
            .ShowDialog()

            cargarProveedor()
        End With
    End Sub
    ''' <summary>
    ''' Looks up the supplier by exact tax id. On a hit it stores the id in lbIdProveedor, which
    ''' btnAñadirProducto and gravar both depend on, and builds the name from three columns. On a
    ''' miss it offers to create the supplier. Empty text does nothing, so an earlier lbIdProveedor
    ''' value is kept.
    ''' </summary>
    Friend Sub cargarProveedor()
        If txtCif.Text <> "" Then
            ' Single quotes are doubled so a tax id containing a quote stays inside the SQL string
            ' literal.
            Dim dtProveedor As DataTable = consultar("SELECT * FROM gast_proveedores WHERE cif='" & txtCif.Text.Replace("'", "''") & "'", bdEmpresaServer)
            If dtProveedor.Rows.Count <> 0 Then
                lbIdProveedor.Text = dtProveedor.Rows(0)("id")
                ' The three name parts are joined with spaces and trimmed, so missing surname
                ' parts leave no stray spaces at the ends.
                txtNombre.Text = (dtProveedor.Rows(0)("nombre") & " " & dtProveedor.Rows(0)("apellido1") & " " & dtProveedor.Rows(0)("apellido2")).ToString.Trim


                ' Focus moves on to the date once a supplier is found.
                txtFecha.Select()
            Else
                ' The creation dialog is prefilled with this tax id and default payment and
                ' country, and after it closes the method calls itself again. If the supplier
                ' still does not exist, the same question is asked again, until a supplier is
                ' found or the user says No.
                If MsgBox("Proveedor no encontrado, ¿Desea crearlo?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                    With frmEditarProveedor
                        .cargarVias()
                        .cargarPaises()
                        .txtFormaPago.Text = "EFECTIVO"
                        .txtPais.Text = "ESPAÑA"

                        .txtCif.Text = txtCif.Text
                        .ShowDialog()
                        cargarProveedor()
                    End With
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' formatoDDMM receives the year digits from lbejercicio without its slash, so the typed date
    ''' is normalised to dd/MM within that year.
    ''' </summary>
    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        txtFecha.Text = formatoDDMM(txtFecha.Text, lbejercicio.Text.Replace("/", ""))
    End Sub

    Private Sub btnBuscarProveedor_Click(sender As Object, e As EventArgs) Handles btnBuscarProveedor.Click
        buscarListaProveedor()
    End Sub

    ''' <summary>
    ''' A supplier must be loaded first, because the product dialog receives lbIdProveedor and
    ''' gravar converts it with CInt.
    ''' </summary>
    Private Sub btnAñadirProducto_Click(sender As Object, e As EventArgs) Handles btnAñadirProducto.Click
        If lbIdProveedor.Text = "" Then
            MsgBox("Ponga primero los datos del Proveedor", MsgBoxStyle.Information, "Aviso")
            txtCif.Focus()
            Exit Sub
        End If

        With frmEditarCompraMecanicaProducto
            .lbIdProveedor.Text = lbIdProveedor.Text
            ' The full date is the normalised dd/MM followed by lbejercicio, which gives the
            ' dd/MM/yyyy form that CDate parses on the next line.
            .lbFecha.Text = formatoDDMM(txtFecha.Text, lbejercicio.Text.Replace("/", "")) & lbejercicio.Text

            .cargarIvas()
            ' The default IVA for a new line is the "GENERAL" rate in force on the purchase date.
            ' That date is built by appending lbejercicio to txtFecha, parsed, cut to its short
            ' form and parsed again before going to formatoFechaDb.
            .txtIva.Text = ivaValor("GENERAL", formatoFechaDb(CDate(CDate(txtFecha.Text & lbejercicio.Text).ToShortDateString)))

            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Writes one product line into lvListado. Its columns are: item text the product id, then 1
    ''' reference, 2 concept, 3 quantity, 4 price, 5 subtotal, 6 discount %, 7 net total, 8 IVA %.
    ''' An empty strFila adds the line, or merges it into an existing row; otherwise strFila is the
    ''' index of the row to overwrite.
    ''' </summary>
    Friend Sub mostarFila(strFila As String, referencia As String, concepto As String, cantidad As Double, precio As Double, subtotal As Double, dto As Double, total As Double, iva As Double, idproducto As Integer)
        If strFila = "" Then
            ' Merging: an existing row absorbs the new quantity when its trimmed reference equals
            ' the given reference, and its price and discount cells, once formatted, match the
            ' given price and discount. Comparing formatted strings makes values that differ only
            ' past the shown decimals count as equal.
            For i = 0 To lvListado.Items.Count - 1
                Dim referenciaLv As String = lvListado.Items(i).SubItems(1).Text

                Dim cantidadlv As Double = 0
                ' Column 4 holds the row's price, so this variable is what gets compared with the
                ' given price below.
                If lvListado.Items(i).SubItems(4).Text <> "" Then _
                    cantidadlv = lvListado.Items(i).SubItems(4).Text

                Dim dtolv As Double = 0
                If lvListado.Items(i).SubItems(6).Text <> "" Then _
                    dtolv = lvListado.Items(i).SubItems(6).Text

                If referenciaLv.Trim = referencia And
                        FormatNumber(cantidadlv,,,,) = FormatNumber(precio,,,,) And
                        FormatNumber(dtolv,,,,) = FormatNumber(dto,,,,) Then

                    Dim cantidadNueva As Double = 0
                    If lvListado.Items(i).SubItems(3).Text <> "" Then
                        cantidadNueva = lvListado.Items(i).SubItems(3).Text
                    End If
                    ' For example, a row with quantity 2, price 10 and discount 5 that receives 3
                    ' more units becomes quantity 5, subtotal 5 × 10 = 50 and total 50 − 50 × 5 /
                    ' 100 = 47.5. In a merge, the subtotal, total and IVA arguments are not used,
                    ' and column 8 keeps the row's existing IVA.
                    Dim cantidadTotal As Double = cantidadNueva + cantidad

                    Dim precioCalculo As Double = precio
                    Dim subTotalCalculo As Double = cantidadTotal * precioCalculo
                    Dim totalCalculo As Double = subTotalCalculo - (subTotalCalculo * dtolv / 100)



                    If cantidadTotal <> 0 Then
                        lvListado.Items(i).SubItems(3).Text = FormatNumber(cantidadTotal,,,,)
                    Else
                        lvListado.Items(i).SubItems(3).Text = ""
                    End If
                    If precioCalculo <> 0 Then
                        lvListado.Items(i).SubItems(4).Text = FormatNumber(precioCalculo,,,,)
                    Else
                        lvListado.Items(i).SubItems(4).Text = ""
                    End If
                    If subTotalCalculo <> 0 Then
                        lvListado.Items(i).SubItems(5).Text = FormatNumber(subTotalCalculo,,,,)
                    Else
                        lvListado.Items(i).SubItems(5).Text = ""
                    End If
                    If dtolv <> 0 Then
                        lvListado.Items(i).SubItems(6).Text = FormatNumber(dtolv,,,,)
                    Else
                        lvListado.Items(i).SubItems(6).Text = ""
                    End If
                    If totalCalculo <> 0 Then
                        lvListado.Items(i).SubItems(7).Text = FormatNumber(totalCalculo,,,,)
                    Else
                        lvListado.Items(i).SubItems(7).Text = ""
                    End If
                    ' The merged row is final at this point, so totals are recalculated and the
                    ' method returns early, skipping the append and the second calcularTotal call
                    ' at the end.
                    calcularTotal()
                    gb1.Refresh()
                    Exit Sub
                End If
            Next
            ' No row matched, so a new item is appended. Its index equals the count taken before
            ' Add, and the subitems must be added in column order 1 to 8, because every other
            ' method reads them by position.
            Dim indice As Integer = lvListado.Items.Count
            lvListado.Items.Add(idproducto)
            lvListado.Items(indice).SubItems.Add(referencia)
            lvListado.Items(indice).SubItems.Add(concepto)
            If cantidad <> 0 Then
                lvListado.Items(indice).SubItems.Add(FormatNumber(cantidad,,,,))
            Else
                lvListado.Items(indice).SubItems.Add("")
            End If
            If precio <> 0 Then
                lvListado.Items(indice).SubItems.Add(FormatNumber(precio,,,,))
            Else
                lvListado.Items(indice).SubItems.Add("")
            End If
            If subtotal <> 0 Then
                lvListado.Items(indice).SubItems.Add(FormatNumber(subtotal,,,,))
            Else
                lvListado.Items(indice).SubItems.Add("")
            End If
            If dto <> 0 Then
                lvListado.Items(indice).SubItems.Add(FormatNumber(dto,,,,))
            Else
                lvListado.Items(indice).SubItems.Add("")
            End If
            If total <> 0 Then
                lvListado.Items(indice).SubItems.Add(FormatNumber(total,,,,))
            Else
                lvListado.Items(indice).SubItems.Add("")
            End If
            If iva <> 0 Then
                lvListado.Items(indice).SubItems.Add(FormatNumber(iva,,,,))
            Else
                lvListado.Items(indice).SubItems.Add("")
            End If


            ' Scrolls to the new last row; any exception is swallowed, so a scroll failure never
            ' stops the line from being added.
            Try
                lvListado.Items(lvListado.Items.Count - 1).EnsureVisible()
            Catch ex As Exception
            End Try
        Else
            ' Overwrite mode replaces every column of the given row with the arguments. A strFila
            ' that is not a number, or an index outside the list, throws here.
            Dim fila As Integer = CInt(strFila)

            lvListado.Items(fila).Text = idproducto
            lvListado.Items(fila).SubItems(1).Text = referencia
            lvListado.Items(fila).SubItems(2).Text = concepto
            If cantidad <> 0 Then
                lvListado.Items(fila).SubItems(3).Text = FormatNumber(cantidad,,,,)
            Else
                lvListado.Items(fila).SubItems(3).Text = ""
            End If
            If precio <> 0 Then
                lvListado.Items(fila).SubItems(4).Text = FormatNumber(precio,,,,)
            Else
                lvListado.Items(fila).SubItems(4).Text = ""
            End If
            If subtotal <> 0 Then
                lvListado.Items(fila).SubItems(5).Text = FormatNumber(subtotal,,,,)
            Else
                lvListado.Items(fila).SubItems(5).Text = ""
            End If
            If dto <> 0 Then
                lvListado.Items(fila).SubItems(6).Text = FormatNumber(dto,,,,)
            Else
                lvListado.Items(fila).SubItems(6).Text = ""
            End If
            If total <> 0 Then
                lvListado.Items(fila).SubItems(7).Text = FormatNumber(total,,,,)
            Else
                lvListado.Items(fila).SubItems(7).Text = ""
            End If
            If iva <> 0 Then
                lvListado.Items(fila).SubItems(8).Text = FormatNumber(iva,,,,)
            Else
                lvListado.Items(fila).SubItems(8).Text = ""
            End If
        End If

        calcularTotal()
    End Sub

    ''' <summary>
    ''' Loads the purchase whose id is in lbId. If no such row exists, Rows(0) throws. The
    ''' supplier's tax id comes from the join, so cargarProveedor can fill the supplier fields.
    ''' </summary>
    Friend Sub cargarCompra()
        Dim dtCompra As DataRow = consultar("SELECT gast_compras.*, gast_proveedores.cif FROM gast_compras JOIN gast_proveedores ON gast_compras.idproveedor=gast_proveedores.id WHERE gast_compras.id=" & lbId.Text & "", bdEmpresaServer).Rows(0)
        ' The stored date is split into the dd/MM text and the "/yyyy" year label, the same pair
        ' that txtFecha_LostFocus, btnAñadirProducto and gravar put back together.
        Dim ejercicio As Integer = CDate(dtCompra("fecha")).Year
        txtFecha.Text = Format(CDate(dtCompra("fecha")), "dd/MM")
        lbejercicio.Text = "/" & ejercicio

        txtNumero.Text = dtCompra("numero")

        txtCif.Text = dtCompra("cif")
        cargarProveedor()

        ' Lines are read in insertion order, which matches the order gravar writes them in, so the
        ' order on screen survives a save and reload.
        Dim dtCompraProducto As DataTable = consultar("SELECT gast_compras_productos.*, alm_productos.referencia, alm_productos.concepto FROM gast_compras_productos JOIN alm_productos ON gast_compras_productos.idproducto=alm_productos.id WHERE gast_compras_productos.idcompra=" & lbId.Text & " ORDER BY gast_compras_productos.id", bdEmpresaServer)

        ' The list is cleared before refilling, so calling this twice does not duplicate lines.
        lvListado.Items.Clear()
        For fila = 0 To dtCompraProducto.Rows.Count - 1
            Dim idproducto As Integer = dtCompraProducto.Rows(fila)("idproducto")
            Dim referencia As String = dtCompraProducto.Rows(fila)("referencia")
            Dim concepto As String = dtCompraProducto.Rows(fila)("concepto")

            Dim cantidad As Double
            If Not IsDBNull(dtCompraProducto.Rows(fila)("cantidad")) Then _
                cantidad = dtCompraProducto.Rows(fila)("cantidad")
            Dim precio As Double
            If Not IsDBNull(dtCompraProducto.Rows(fila)("precio")) Then _
                precio = dtCompraProducto.Rows(fila)("precio")

            Dim subtotal As Double
            If Not IsDBNull(dtCompraProducto.Rows(fila)("subtotal")) Then _
                subtotal = dtCompraProducto.Rows(fila)("subtotal")

            Dim dto As Double
            If Not IsDBNull(dtCompraProducto.Rows(fila)("dto")) Then _
                dto = dtCompraProducto.Rows(fila)("dto")

            Dim total As Double
            If Not IsDBNull(dtCompraProducto.Rows(fila)("total")) Then _
                total = dtCompraProducto.Rows(fila)("total")

            Dim iva As Double
            If Not IsDBNull(dtCompraProducto.Rows(fila)("iva")) Then _
                iva = dtCompraProducto.Rows(fila)("iva")

            ' Each stored line goes through the append path of mostarFila. Stored lines that share
            ' reference, price and discount are therefore merged into one row on screen.
            mostarFila("", referencia, concepto, cantidad, precio, subtotal, dto, total, iva, idproducto)
        Next

        Try
            lvListado.Items(lvListado.Items.Count - 1).EnsureVisible()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds lvTotales from the rows of lvListado, one total row per distinct combination of IVA
    ''' %, surcharge % and withholding %. Its columns are: 1 base, 2 IVA %, 3 IVA amount, 4
    ''' surcharge %, 5 surcharge amount, 6 withholding %, 7 withholding amount (negative), 8 row
    ''' total.
    ''' </summary>
    Friend Sub calcularTotal()
        ' recargo is fixed to False and the withholding percent to 0 below, so in this code each
        ' group is keyed only by IVA %, with the surcharge and withholding amounts at 0.
        Dim recargo As Boolean = False

        lvTotales.Items.Clear()
        Dim baseImponibleFactura As Double = 0
        Dim ivaPorcientoFactura As Double = 0
        Dim ivaFactura As Double = 0
        Dim recargoPorcientoFactura As Double = 0
        Dim recargoFactura As Double = 0
        Dim retencionPorcientoFactura As Double = 0
        Dim retencionFactura As Double = 0

        ' The base of each line is its net total in column 7.
        For fila = 0 To lvListado.Items.Count - 1
            Dim baseImponible As Double
            If lvListado.Items(fila).SubItems(7).Text <> "" Then
                baseImponible = lvListado.Items(fila).SubItems(7).Text
            Else
                baseImponible = 0
            End If
            Dim ivaPorcentaje As Double
            If lvListado.Items(fila).SubItems(8).Text <> "" Then
                ivaPorcentaje = lvListado.Items(fila).SubItems(8).Text
            Else
                ivaPorcentaje = 0
            End If
            Dim recargoPorcentaje As Double
            If recargo Then
                recargoPorcentaje = recargoValor(ivaPorcentaje, formatoFechaDb(CDate(txtFecha.Text)), 0)
            Else
                recargoPorcentaje = 0
            End If

            Dim retencionPorcentaje As Double = 0

            Dim existePorcentaje As Boolean = False
            ' Looks for an existing total row with the same percentages. When one is found, the
            ' accumulated base is recomputed and the tax amounts are calculated again from the
            ' whole base, not added line by line.
            For filaSuma = 0 To lvTotales.Items.Count - 1
                Dim baseImponibleLvTotales As Double
                If lvTotales.Items(filaSuma).SubItems(1).Text <> "" Then
                    baseImponibleLvTotales = lvTotales.Items(filaSuma).SubItems(1).Text
                Else
                    baseImponibleLvTotales = 0
                End If
                Dim ivaPorcentajeLvTotales As Double
                If lvTotales.Items(filaSuma).SubItems(2).Text <> "" Then
                    ivaPorcentajeLvTotales = lvTotales.Items(filaSuma).SubItems(2).Text
                Else
                    ivaPorcentajeLvTotales = 0
                End If
                Dim recargoPorcentajeLvTotales As Double
                If lvTotales.Items(filaSuma).SubItems(4).Text <> "" Then
                    recargoPorcentajeLvTotales = lvTotales.Items(filaSuma).SubItems(4).Text
                Else
                    recargoPorcentajeLvTotales = 0
                End If
                Dim retencionPorcentajeLvTotales As Double
                If lvTotales.Items(filaSuma).SubItems(6).Text <> "" Then
                    retencionPorcentajeLvTotales = lvTotales.Items(filaSuma).SubItems(6).Text
                Else
                    retencionPorcentajeLvTotales = 0
                End If

                If ivaPorcentaje = ivaPorcentajeLvTotales And
                   recargoPorcentaje = recargoPorcentajeLvTotales And
                   retencionPorcentaje = retencionPorcentajeLvTotales Then

                    ' For example, lines of 100 and 50 at 21 % first create a row with base 100,
                    ' IVA 21 and total 121, and the second line changes it to base 150, IVA 31.5
                    ' and total 181.5.
                    baseImponibleLvTotales = baseImponibleLvTotales + baseImponible

                    Dim IvaLvTotales As Double = baseImponibleLvTotales * ivaPorcentajeLvTotales / 100
                    Dim recargoCuotaLvTotales As Double = baseImponibleLvTotales * recargoPorcentajeLvTotales / 100
                    Dim retencionCuotaLvTotales As Double = -baseImponibleLvTotales * retencionPorcentajeLvTotales / 100


                    If baseImponibleLvTotales <> 0 Then
                        lvTotales.Items(filaSuma).SubItems(1).Text = FormatNumber(baseImponibleLvTotales,,,,)
                    Else
                        lvTotales.Items(filaSuma).SubItems(1).Text = ""
                    End If
                    If IvaLvTotales <> 0 Then
                        lvTotales.Items(filaSuma).SubItems(3).Text = FormatNumber(IvaLvTotales,,,,)
                    Else
                        lvTotales.Items(filaSuma).SubItems(3).Text = ""
                    End If
                    If recargoCuotaLvTotales <> 0 Then
                        lvTotales.Items(filaSuma).SubItems(5).Text = FormatNumber(recargoCuotaLvTotales,,,,)
                    Else
                        lvTotales.Items(filaSuma).SubItems(5).Text = ""
                    End If
                    If retencionCuotaLvTotales <> 0 Then
                        lvTotales.Items(filaSuma).SubItems(7).Text = FormatNumber(retencionCuotaLvTotales,,,,)
                    Else
                        lvTotales.Items(filaSuma).SubItems(7).Text = ""
                    End If
                    ' The row total is always written, even when it is 0, so column 8 is never
                    ' blank; the grand total below converts it to a number directly, with no blank
                    ' check.
                    lvTotales.Items(filaSuma).SubItems(8).Text = FormatNumber(baseImponibleLvTotales + IvaLvTotales + recargoCuotaLvTotales + retencionCuotaLvTotales,,,,)

                    existePorcentaje = True
                    Exit For
                End If
            Next

            ' The first line with a new combination starts a new total row. The item text is
            ' empty, and the cells are added in column order 1 to 8.
            If Not existePorcentaje Then
                baseImponibleFactura = baseImponible
                ivaPorcientoFactura = ivaPorcentaje
                ivaFactura = baseImponible * ivaPorcentaje / 100
                recargoPorcientoFactura = recargoPorcentaje
                recargoFactura = baseImponible * recargoPorcentaje / 100
                retencionPorcientoFactura = retencionPorcentaje
                retencionFactura = -baseImponible * retencionPorcentaje / 100

                Dim indice As Integer = lvTotales.Items.Count
                lvTotales.Items.Add("")
                If baseImponibleFactura <> 0 Then
                    lvTotales.Items(indice).SubItems.Add(FormatNumber(baseImponibleFactura,,,,))
                Else
                    lvTotales.Items(indice).SubItems.Add("")
                End If
                If ivaPorcientoFactura <> 0 Then
                    lvTotales.Items(indice).SubItems.Add(FormatNumber(ivaPorcientoFactura,,,,))
                Else
                    lvTotales.Items(indice).SubItems.Add("")
                End If
                If ivaFactura <> 0 Then
                    lvTotales.Items(indice).SubItems.Add(FormatNumber(ivaFactura,,,,))
                Else
                    lvTotales.Items(indice).SubItems.Add("")
                End If
                If recargoPorcientoFactura <> 0 Then
                    lvTotales.Items(indice).SubItems.Add(FormatNumber(recargoPorcientoFactura,,,,))
                Else
                    lvTotales.Items(indice).SubItems.Add("")
                End If
                If recargoFactura <> 0 Then
                    lvTotales.Items(indice).SubItems.Add(FormatNumber(recargoFactura,,,,))
                Else
                    lvTotales.Items(indice).SubItems.Add("")
                End If
                If retencionPorcientoFactura <> 0 Then
                    lvTotales.Items(indice).SubItems.Add(FormatNumber(retencionPorcientoFactura,,,,))
                Else
                    lvTotales.Items(indice).SubItems.Add("")
                End If
                If retencionFactura <> 0 Then
                    lvTotales.Items(indice).SubItems.Add(FormatNumber(retencionFactura,,,,))
                Else
                    lvTotales.Items(indice).SubItems.Add("")
                End If

                lvTotales.Items(indice).SubItems.Add(FormatNumber(baseImponibleFactura + ivaFactura + recargoFactura + retencionFactura,,,,))
            End If
        Next

        ' The grand total is the sum of column 8 over all total rows. Each text is converted
        ' implicitly, so it depends on the regional format that FormatNumber produced.
        Dim totalFactura As Double
        For fila = 0 To lvTotales.Items.Count - 1
            totalFactura = totalFactura + lvTotales.Items(fila).SubItems(8).Text
        Next
        txtTotal.Text = FormatNumber(totalFactura,,,,)
    End Sub

    Private Sub btnModificarProducto_Click(sender As Object, e As EventArgs) Handles btnModificarProducto.Click
        modificarProducto()
    End Sub
    ''' <summary>
    ''' Does nothing while chBloqueo is checked or nothing is selected. Otherwise it loads the first
    ''' selected row into the product dialog, with lbFila holding that row's index, which is the
    ''' form of strFila that makes mostarFila overwrite a row instead of appending one.
    ''' </summary>
    Private Sub modificarProducto()
        If Not chBloqueo.Checked Then
            If lvListado.SelectedIndices.Count <> 0 Then
                With frmEditarCompraMecanicaProducto
                    .lbIdProveedor.Text = lbIdProveedor.Text
                    ' Here the date is txtFecha as typed plus the year, without the formatoDDMM
                    ' step that btnAñadirProducto applies.
                    .lbFecha.Text = txtFecha.Text & lbejercicio.Text

                    .cargarIvas()

                    Dim fila As Integer = lvListado.SelectedIndices(0)
                    .lbFila.Text = fila
                    .lbIdProducto.Text = lvListado.Items(fila).Text
                    Dim referencia As String = lvListado.Items(fila).SubItems(1).Text
                    ' Only the text before the first ";" is sent to the dialog as the reference.
                    If referencia.Contains(";") Then
                        referencia = referencia.Split(";")(0)
                    End If
                    .txtReferencia.Text = referencia
                    .txtConcepto.Text = lvListado.Items(fila).SubItems(2).Text
                    .txtCantidad.Text = lvListado.Items(fila).SubItems(3).Text
                    .txtPrecio.Text = lvListado.Items(fila).SubItems(4).Text
                    .txtDto.Text = lvListado.Items(fila).SubItems(6).Text
                    .txtIva.Text = lvListado.Items(fila).SubItems(8).Text

                    ' The dialog's own values are computed from the loaded fields before it is
                    ' shown.
                    .calcularProducto()
                    .ShowDialog()
                End With
            End If
        End If
    End Sub

    Private Sub frmEditarCompraMecanica_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Saves on close only when there are lines and the form is not locked. The form is disposed in
    ''' every case, so it is created fresh the next time it is opened.
    ''' </summary>
    Private Sub frmEditarCompraMecanica_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If lvListado.Items.Count > 0 AndAlso Not chBloqueo.Checked Then
            gravar()
        End If
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Saves the purchase. Header amounts are the sums of the lvTotales columns, and the total is
    ''' txtTotal. The header is inserted or updated, then the stored lines are deleted and every
    ''' list row is inserted again, with the supplier product data, the optional sale price update
    ''' and the inventory call run per row.
    ''' </summary>
    Private Sub gravar()
        If lvListado.Items.Count <> 0 Then
            frmProgreso.Show()

            ' The date is parsed from dd/MM plus "/yyyy", the same composition used when adding a
            ' product.
            Dim Fecha As String = formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text))
            Dim numero As String = txtNumero.Text.Replace("'", "''")
            Dim idProveedor As Integer = CInt(lbIdProveedor.Text)
            Dim idActividad As Integer = txtActividad.SelectedValue

            Dim base As Double
            Dim iva As Double
            Dim recargo As Double
            Dim retencion As Double
            Dim total As Double
            For fila = 0 To lvTotales.Items.Count - 1
                If lvTotales.Items(fila).SubItems(1).Text <> "" Then _
                    base = base + CDbl(lvTotales.Items(fila).SubItems(1).Text)
                If lvTotales.Items(fila).SubItems(3).Text <> "" Then _
                    iva = iva + CDbl(lvTotales.Items(fila).SubItems(3).Text)
                If lvTotales.Items(fila).SubItems(5).Text <> "" Then _
                    recargo = recargo + CDbl(lvTotales.Items(fila).SubItems(5).Text)
                If lvTotales.Items(fila).SubItems(7).Text <> "" Then _
                    retencion = retencion + CDbl(lvTotales.Items(fila).SubItems(7).Text)
            Next
            If txtTotal.Text <> "" Then _
                total = CDbl(txtTotal.Text)

            ' An empty lbId means a new purchase. After the insert, the highest id in gast_compras
            ' is taken as its id and kept in lbId, which the line statements below use.
            If lbId.Text = "" Then
                '#######################################################################
                'INSERTAR FACTURA ALBARAN##############################################
                '#######################################################################

                execSql("INSERT INTO gast_compras (idtipocompra, fecha, numero, serie, idproveedor, base, iva, recargo, retencion,  total, formapago, numpagos, idactividad, revisar, pdf, sincronizado) VALUES (600, '" & Fecha & "', '" & numero & "', '', " & idProveedor & ", '" & formatoDecimalDb(base) & "','" & formatoDecimalDb(iva) & "','" & formatoDecimalDb(recargo) & "','" & formatoDecimalDb(retencion) & "','" & formatoDecimalDb(total) & "', 'EFECTIVO', 0,  " & idActividad & ", 0, 0, '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)
                lbId.Text = consultar("SELECT Max(gast_compras.id) AS Maxid FROM gast_compras", bdEmpresaServer).Rows(0)("Maxid")
            Else
                '#######################################################################
                'actualizar FACTURA ALBARAN############################################
                '#######################################################################

                execSql("UPDATE gast_compras SET idtipocompra=600, fecha='" & Fecha & "', numero='" & numero & "', serie='', idproveedor=" & idProveedor & ",  base='" & formatoDecimalDb(base) & "', iva='" & formatoDecimalDb(iva) & "', recargo='" & formatoDecimalDb(recargo) & "', retencion='" & formatoDecimalDb(retencion) & "', total='" & formatoDecimalDb(total) & "', formapago='EFECTIVO', numpagos=0, idActividad=" & idActividad & ", sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbId.Text & "", bdEmpresaServer)
            End If

            ' All stored lines are removed first, so the database ends up holding exactly the rows
            ' now in the list, including deletions and new order.
            execSql("DELETE FROM gast_compras_productos WHERE idcompra=" & lbId.Text & " ", bdEmpresaServer)
            ' This is the last index, not the count, so the progress bar maximum equals the final
            ' value passed to progreso.
            Dim cantRegistros As Integer = lvListado.Items.Count - 1
            frmProgreso.pbProceso.Maximum = cantRegistros

            ' The company setting read once here decides, for every row, whether
            ' actualizarPreciosVenta runs with the purchase price.
            Dim actualizarTarifa As Boolean = RWEMPRESA("comprasActualizarTarifa")
            For fila = 0 To cantRegistros
                Dim idProducto As Integer = lvListado.Items(fila).Text

                Dim cantidad As Double
                If lvListado.Items(fila).SubItems(3).Text <> "" Then
                    cantidad = CDbl(lvListado.Items(fila).SubItems(3).Text)
                Else
                    cantidad = 0
                End If
                Dim precio As Double
                If lvListado.Items(fila).SubItems(4).Text <> "" Then
                    precio = CDbl(lvListado.Items(fila).SubItems(4).Text)
                Else
                    precio = 0
                End If

                Dim subtotal As Double
                If lvListado.Items(fila).SubItems(5).Text <> "" Then
                    subtotal = CDbl(lvListado.Items(fila).SubItems(5).Text)
                Else
                    subtotal = 0
                End If

                Dim dto As Double
                If lvListado.Items(fila).SubItems(6).Text <> "" Then
                    dto = CDbl(lvListado.Items(fila).SubItems(6).Text)
                Else
                    dto = 0
                End If

                Dim total_ As Double
                If lvListado.Items(fila).SubItems(7).Text <> "" Then
                    total_ = CDbl(lvListado.Items(fila).SubItems(7).Text)
                Else
                    total_ = 0
                End If

                Dim iva_ As Double
                If lvListado.Items(fila).SubItems(8).Text <> "" Then
                    iva_ = CDbl(lvListado.Items(fila).SubItems(8).Text)
                Else
                    iva_ = 0
                End If

                ' The IVA amount is per line, on the net total: for example, a total of 47.5 at 21
                ' % gives 47.5 × 21 / 100 = 9.975.
                Dim cuotaiva As Double = total_ * iva_ / 100

                ' orden receives the row index, so the position set with Ctrl+Up and Ctrl+Down is
                ' stored.
                execSql("INSERT INTO gast_compras_productos (orden, idcompra, idproducto, cantidad, precio, subtotal, dto, total, iva, cuotaiva) VALUES (" & fila & ", " & lbId.Text & ", " & idProducto & ", '" & formatoDecimalDb(cantidad) & "', '" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(subtotal) & "', '" & formatoDecimalDb(dto) & "', '" & formatoDecimalDb(total_) & "', '" & formatoDecimalDb(iva_) & "', '" & formatoDecimalDb(cuotaiva) & "')", bdEmpresaServer)
                modProveedores.guardarProducto(idProveedor, idProducto, precio, dto)
                If actualizarTarifa Then _
                    actualizarPreciosVenta(idProducto, precio)

                ' inventario is called once per saved line with the same "Compra" argument.
                inventario("Compra")

                frmProgreso.progreso(fila)
            Next
            frmProgreso.Close()
        End If
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarProducto()
    End Sub

    ''' <summary>
    ''' Checking locks the activity and the editing and totals panels and keeps the box visible.
    ''' Unchecking unlocks them and hides the box, so it cannot be checked again from this form.
    ''' modificarProducto and FormClosing also read the checked state to block editing and saving.
    ''' </summary>
    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        Dim activado As Boolean = True

        Select Case chBloqueo.Checked
            Case activado
                txtActividad.Enabled = False
                gb2.Enabled = False
                pnControlesFactura.Enabled = False
                pnTotales.Enabled = False
                chBloqueo.Visible = True
            Case Else
                txtActividad.Enabled = True
                gb2.Enabled = True
                pnControlesFactura.Enabled = True
                pnTotales.Enabled = True
                chBloqueo.Visible = False
        End Select
    End Sub

    Private Sub btnEliminarProducto_Click(sender As Object, e As EventArgs) Handles btnEliminarProducto.Click
        eliminarProducto()
    End Sub

    ''' <summary>
    ''' Removes only the first selected row, after confirmation, and rebuilds the totals. Nothing is
    ''' deleted from the database until gravar runs.
    ''' </summary>
    Private Sub eliminarProducto()
        If lvListado.SelectedIndices.Count <> 0 Then
            If MsgBox("¿Esta seguro que quiere borrar la Producto seleccionado?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                Dim fila As Integer = lvListado.SelectedIndices(0)
                lvListado.Items.RemoveAt(fila)
                lvListado.Refresh()

                calcularTotal()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Intercambia la fila actual según Arriba, Abajo, Supr del teclado
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' 27-05-2021: Creación
    ''' </remarks>
    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        ' Keys are handled only when the list has at least two rows, so with a single row the
        ' Delete key does nothing here, while the delete button still works.
        If lvListado.Items.Count > 1 Then
            ' KeyData includes the modifiers, so Up or Down must be pressed with Control alone for
            ' the combination to match.
            Select Case e.KeyData
                Case Keys.Delete
                    eliminarProducto()
                Case Keys.Control + Keys.Up 'CTRL + flecha arriba
                    ' The first lambda blocks the move at the top row, and the second gives the
                    ' target index one above.
                    MoverSeleccion(Function(index) index = 0, Function(index) index - 1)
                Case Keys.Control + Keys.Down  'CTRL + flecha abajo
                    ' The boundary is checked against the current count, so the last row cannot
                    ' move down.
                    MoverSeleccion(Function(index) index = lvListado.Items.Count - 1, Function(index) index + 1)
            End Select

        End If
    End Sub
    ''' <summary>
    ''' Mueve un elemento del control ListView arriba o abajo
    ''' </summary>
    ''' <param name="validacion"></param>
    ''' <param name="operacion"></param>
    ''' <remarks>
    ''' 27-05-2021: Creación
    ''' </remarks>
    Private Sub MoverSeleccion(validacion As Func(Of Integer, Boolean), operacion As Func(Of Integer, Integer))
        ' Only the first selected item is moved.
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        Dim seleccion As ListViewItem = lvListado.SelectedItems(0)

        ' validacion returns True at the boundary, in which case nothing changes. Otherwise the
        ' same item object is removed and inserted at the new index, then focus and selection are
        ' restored on it. Totals do not depend on order, so calcularTotal is not called.
        If Not validacion.Invoke(seleccion.Index) Then
            Dim nuevaPosicion As Integer = operacion.Invoke(seleccion.Index)
            Me.lvListado.Items.RemoveAt(seleccion.Index)
            Me.lvListado.Items.Insert(nuevaPosicion, seleccion)
            Me.lvListado.Focus()
            lvListado.Items(nuevaPosicion).Selected = True
        End If
    End Sub
End Class
