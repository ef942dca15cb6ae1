''' <summary>
''' Point-of-sale screen that builds a delivery note in lvNota from scanned or typed codes, groups
''' its lines by VAT and surcharge rate in lvTotales, and saves header and lines to ing_albaranes
''' and ing_albaranespartidas. Codes go through addProducto, and changes to lines, client or
''' surcharge end in calcularTotal, which rebuilds lvTotales and txtTotal from lvNota. lbid is the
''' shared state: empty means the next save inserts a new note, otherwise that note is updated. The
''' client and tariff come from clienteEfectivo or cargarCliente, and a tariff change reprices
''' existing lines through recalcularTarifas.
''' </summary>
Public Class frmEditarTpv

    ''' <summary>
    ''' Sets the working date in lbFecha, which later drives VAT lookups and the saved date, starts
    ''' the clock that fills lbHora, proposes the next number, loads the default cash client and
    ''' puts focus in the code box so scanner input lands there.
    ''' </summary>
    Private Sub frmEditarTpv_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lbFecha.Text = DateTime.Now.ToShortDateString
        tmReloj.Start()

        numeroFactura()

        clienteEfectivo()
        txtLecturaCodigo.Select()

    End Sub

    ''' <summary>
    ''' Lays panels out right to left: pnDatos is pinned 20 pixels from the right edge, pnCuenta
    ''' sits just left of it, and pnProductos takes the remaining width from x = 0. Heights follow
    ''' the form minus fixed margins. cargarGrupos is rerun on every resize with the resized panel.
    ''' </summary>
    Private Sub frmEditarTpv_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        pnDatos.Left = Me.Width - pnDatos.Width - 20
        pnCuenta.Left = pnDatos.Left - pnCuenta.Width
        pnProductos.Left = 0
        pnProductos.Width = pnCuenta.Left
        lbAlmacen.Width = pnProductos.Width
        btnBuscarProducto.Left = lbAlmacen.Width - btnBuscarProducto.Width - 5
        pnProductos.Height = Me.Height - lbAlmacen.Height - 50
        pnCuenta.Height = Me.Height - 50
        lvNota.Height = pnCuenta.Height

        cargarGrupos(pnProductos, lbAlmacen)
    End Sub

    ''' <summary>
    ''' Returns the form to a new, empty sale. Clearing lbid is what makes the next gravarAlbaran
    ''' insert a new note instead of updating the previous one. lvTotales and txtTotal are cleared
    ''' directly because calcularTotal is not called here.
    ''' </summary>
    Public Sub limpiarTodo()
        lbid.Text = ""

        lbidcliente.Text = ""
        lbIdclientelocal.Text = ""
        lbCliente.Text = ""
        chRecargo.Checked = False


        cargarGrupos(pnProductos, lbAlmacen)

        LbClienteLocal.Text = ""
        lbCliente.Text = ""
        lbdireccion.Text = ""
        lbPoblacion.Text = ""
        lbCif.Text = ""
        chRecargo.Checked = False

        lvNota.Items.Clear()

        lvTotales.Items.Clear()
        txtTotal.Text = ""

        ' Asks the database again so the proposed number reflects notes saved since the form
        ' loaded.
        numeroFactura()


        clienteEfectivo()
        txtLecturaCodigo.Select()

    End Sub

    ''' <summary>
    ''' Proposes the next note number for the current calendar year: the highest numero among this
    ''' year's notes not in the trash, plus one. For example, a maximum of 41 gives 42; with no
    ''' notes this year MAX returns NULL and the number stays 1. The value is only displayed here
    ''' and gravarAlbaran stores it as shown.
    ''' </summary>
    Private Sub numeroFactura()
        Dim numero As Integer = 1
        Dim rwNumero As DataRow = consultar("SELECT MAX(numero) ultimoNumero FROM ing_albaranes WHERE fecha BETWEEN '" & DateTime.Now.Year & "-01-01' AND '" & DateTime.Now.Year & "-12-31'  AND ing_albaranes.papelera=0", bdEmpresaServer).Rows(0)
        If Not IsDBNull(rwNumero("ultimoNumero")) Then
            numero = rwNumero("ultimoNumero") + 1
        End If
        lbNumero.Text = numero
    End Sub

    ''' <summary>
    ''' Selects the local client whose nombrecomercial is 'CLIENTES' as the sale's client, keeping
    ''' its CIF but clearing the personal name and address. Rows(0) throws if no such client exists.
    ''' The tariff is forced back to 0, which prices from the plain "precio" column, and existing
    ''' lines are repriced only when the label held a different tariff.
    ''' </summary>
    Friend Sub clienteEfectivo()
        Dim rwLocales = consultar("SELECT ing_clientes_locales.*, ing_clientes.cif FROM ing_clientes_locales JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id WHERE ing_clientes_locales.nombrecomercial = 'CLIENTES'", bdEmpresaServer).Rows(0)
        lbidcliente.Text = rwLocales("idcliente")
        lbIdclientelocal.Text = rwLocales("id")
        LbClienteLocal.Text = rwLocales("nombrecomercial")
        lbCliente.Text = ""

        lbdireccion.Text = ""
        lbPoblacion.Text = ""
        lbCif.Text = rwLocales("cif")

        Dim tarifaCliente As Integer = 0
        If lbTarifaCliente.Text <> tarifaCliente Then
            lbTarifaCliente.Text = tarifaCliente
            recalcularTarifas(tarifaCliente)
        End If
        lbTarifaCliente.Text = tarifaCliente

    End Sub

    Private Sub btnAñadirPartida_Click(sender As Object, e As EventArgs) Handles btnAñadirPartida.Click
        addProducto(txtLecturaCodigo.Text)
    End Sub

    ''' <summary>
    ''' Handles Enter in the code box. Text containing "Albaran%" or "Regalo%" is treated as a saved
    ''' note: the sale is cleared, the prefix removed and the rest converted to an Integer id, so
    ''' "Albaran%57" opens note 57 in frmVentaTpvVista. A remainder that is not numeric makes that
    ''' conversion throw. Any other text is looked up as a product reference.
    ''' </summary>
    Private Sub txtLecturaCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLecturaCodigo.KeyPress

        If e.KeyChar = Chr(13) Then

            ' Select Case True runs the first Case whose condition is true, so text containing
            ' both markers is handled by the "Albaran%" branch.
            Select Case True

                Case txtLecturaCodigo.Text.Contains("Albaran%")

                    limpiarTodo()

                    Dim id As Integer = txtLecturaCodigo.Text.ToString.Replace("Albaran%", "")
                    With frmVentaTpvVista
                        .lbId.Text = id
                        .cargarDatos()
                        .ShowDialog()

                    End With
                    txtLecturaCodigo.Text = ""

                ' Opens the same view form as the branch above; only the removed prefix differs.
                Case txtLecturaCodigo.Text.Contains("Regalo%")

                    limpiarTodo()

                    Dim id As Integer = txtLecturaCodigo.Text.ToString.Replace("Regalo%", "")
                    With frmVentaTpvVista
                        .lbId.Text = id
                        .cargarDatos()
                        .ShowDialog()

                    End With
                    txtLecturaCodigo.Text = ""
                Case Else
                    addProducto(txtLecturaCodigo.Text)
            End Select


            ' Marks the Enter key as handled so the character is not processed further by the text
            ' box.
            e.Handled = True


        End If

    End Sub

    ''' <summary>
    ''' Adds one unit of the product matched by referencia. Empty input does nothing, and no match
    ''' shows a message and leaves the code box as typed. Products whose peso field is true are not
    ''' added here but opened in frmEditarProductoTpv with quantity 1. Other products either raise
    ''' the quantity of an existing line with the same product id or add a new line.
    ''' </summary>
    Friend Sub addProducto(referencia As String)
        If referencia <> "" Then

            ' Partial match on the reference. When several products match, a row whose reference
            ' equals the code is used, otherwise the first row returned.
            Dim dtProducto = consultar("SELECT * FROM alm_productos WHERE referencia LIKE '%" & referencia.Replace("'", "''") & "%' AND papelera=0", bdEmpresaServer)
            If dtProducto.Rows.Count > 0 Then

                Dim rwProducto As DataRow = dtProducto.Rows(0)
                For Each rwCandidato As DataRow In dtProducto.Rows
                    If rwCandidato("referencia").ToString = referencia Then
                        rwProducto = rwCandidato
                        Exit For
                    End If
                Next

                ' The peso field is evaluated as a Boolean.
                If rwProducto("peso") Then
                    With frmEditarProductoTpv
                        .txtReferencia.Text = rwProducto("referencia")
                        .txtConcepto.Text = rwProducto("concepto")
                        .txtCantidad.Text = 1
                        .txtPrecio.Text = rwProducto("precio")
                        If rwProducto("dto") <> 0 Then
                            .txtDto.Text = rwProducto("dto")
                        End If

                        ' CargarComboIvas is called for the sale date before ivaValor resolves the
                        ' product's VAT type to a rate for that same date.
                        CargarComboIvas(.txtIva, CDate(lbFecha.Text), "")
                        .txtIva.Text = ivaValor(rwProducto("tipoiva"), formatoFechaDb(lbFecha.Text))

                        .calcularTotal()
                        .ShowDialog()

                    End With

                Else

                    Dim cantidad As Double
                    Dim precio As Double
                    Dim subtotal As Double
                    Dim dto As Double
                    Dim total As Double
                    Dim iva As Double

                    ' Lines are matched by the product id held in the item text, not by reference,
                    ' so two codes resolving to the same product share one line.
                    For i As Integer = 0 To lvNota.Items.Count - 1 Step 1
                        If lvNota.Items(i).Text = rwProducto("id") Then
                            With lvNota
                                ' The increment recomputes from the line's own price, discount and
                                ' VAT columns rather than from the product row, so a price already
                                ' on the line is kept. Example: quantity 2 becomes 3, price 1.500
                                ' gives subtotal 4.5, a 10% discount gives 4.05, and 21% VAT gives
                                ' a quota of 0.8505 and a total of 4.9005. Empty cells leave their
                                ' value at 0.
                                cantidad = .Items(i).SubItems(1).Text
                                cantidad += 1

                                If lvNota.Items(i).SubItems(4).Text <> "" Then
                                    precio = lvNota.Items(i).SubItems(4).Text
                                End If

                                subtotal = cantidad * precio

                                If lvNota.Items(i).SubItems(6).Text <> "" Then
                                    dto = lvNota.Items(i).SubItems(6).Text
                                End If

                                total = subtotal - (subtotal * (dto / 100))

                                If lvNota.Items(i).SubItems(8).Text <> "" Then
                                    iva = lvNota.Items(i).SubItems(8).Text
                                End If

                                Dim cuotaIva As Double = total * (iva / 100)
                                Dim totalTotal As Double = total + cuotaIva


                                .Items(i).SubItems(1).Text = cantidad
                                If subtotal <> 0 Then .Items(i).SubItems(5).Text = FormatNumber(subtotal, 3) Else .Items(i).SubItems(5).Text = ""
                                If total <> 0 Then .Items(i).SubItems(7).Text = FormatNumber(total, 3) Else .Items(i).SubItems(7).Text = ""
                                If cuotaIva <> 0 Then .Items(i).SubItems(9).Text = FormatNumber(cuotaIva, -1) Else .Items(i).SubItems(9).Text = ""
                                If totalTotal <> 0 Then .Items(i).SubItems(10).Text = FormatNumber(totalTotal, -1) Else .Items(i).SubItems(10).Text = ""

                            End With
                            ' This path returns early, so the calcularTotal and clearing at the
                            ' end of the method are reached only by the other two paths.
                            calcularTotal()
                            txtLecturaCodigo.Text = ""
                            Exit Sub
                        End If

                    Next
                    With lvNota

                        ' New line: the price comes from column "precio" for tariff 0, or "precio"
                        ' followed by the tariff number otherwise, so tariff 2 reads precio2. The
                        ' product's discount and the VAT rate for its type on the sale date
                        ' complete the line.
                        Dim nCantidad As Double = 1
                        Dim nPrecio As Double = rwProducto("precio")

                        If lbTarifaCliente.Text <> 0 Then nPrecio = rwProducto("precio" & lbTarifaCliente.Text)

                        Dim nSubtotal As Double = nCantidad * nPrecio

                        Dim nDto As Double = rwProducto("dto")

                        Dim nTotal As Double = nSubtotal - ((nSubtotal * nDto) / 100)

                        Dim nIva As Double = ivaValor(rwProducto("tipoiva"), formatoFechaDb(lbFecha.Text))

                        Dim cuotaIva As Double = (nTotal * nIva) / 100
                        Dim totalTotal As Double = nTotal + cuotaIva

                        ' The column order built here is the one every other method reads: item
                        ' text is the product id, then 1 quantity, 2 reference, 3 concept, 4
                        ' price, 5 subtotal, 6 discount %, 7 total after discount, 8 VAT %, 9 VAT
                        ' quota, 10 total with VAT.
                        .Items.Add(rwProducto("id"))

                        .Items(.Items.Count - 1).SubItems.Add(nCantidad)
                        .Items(.Items.Count - 1).SubItems.Add(rwProducto("referencia"))
                        .Items(.Items.Count - 1).SubItems.Add(rwProducto("concepto"))
                        .Items(.Items.Count - 1).SubItems.Add(FormatNumber(nPrecio, 3))
                        .Items(.Items.Count - 1).SubItems.Add(FormatNumber(nSubtotal, 3))
                        ' A zero discount is stored as an empty cell; every reader treats an empty
                        ' cell as 0.
                        If nDto <> 0 Then
                            .Items(.Items.Count - 1).SubItems.Add(FormatNumber(nDto, -1))
                        Else
                            .Items(.Items.Count - 1).SubItems.Add("")
                        End If
                        .Items(.Items.Count - 1).SubItems.Add(FormatNumber(nTotal, 3))

                        ' The VAT columns use FormatNumber's default digits from the regional
                        ' settings rather than three decimals.
                        .Items(.Items.Count - 1).SubItems.Add(FormatNumber(nIva))
                        .Items(.Items.Count - 1).SubItems.Add(FormatNumber(cuotaIva))
                        .Items(.Items.Count - 1).SubItems.Add(FormatNumber(totalTotal))
                    End With
                End If

                ' Reached after the peso dialog closes and after a new line is added.
                calcularTotal()
                txtLecturaCodigo.Text = ""
            Else
                ' Reached when no product matches the typed reference.
                MsgBox("Crear producto")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Refreshes the clock label; its text is the hora value gravarAlbaran saves.
    ''' </summary>
    Private Sub tmReloj_Tick(sender As Object, e As EventArgs) Handles tmReloj.Tick
        lbHora.Text = Now.ToShortTimeString
    End Sub

    ''' <summary>
    ''' Rebuilds lvTotales from scratch and sums txtTotal. Each note line's after-discount total is
    ''' added to the first totals row with the same VAT %, surcharge % and discount %, or starts a
    ''' new row. The discount used here is fixed at 0 and the totals discount column is written
    ''' empty, so rows group by VAT and surcharge rate. lvTotales columns: 1 base, 2 VAT %, 3 VAT
    ''' quota, 4 surcharge %, 5 surcharge quota, 6 discount %, 7 discount quota, 8 row total.
    ''' </summary>
    Friend Sub calcularTotal()
        lvNota.Refresh()
        Dim nRecargoEfectivo As Boolean = chRecargo.Checked
        Dim totalTotal As Double
        lvTotales.Items.Clear()

        For f As Integer = 0 To lvNota.Items.Count - 1 Step 1

            Dim total1 As Double
            If lvNota.Items(f).SubItems(7).Text <> "" Then total1 = lvNota.Items(f).SubItems(7).Text Else total1 = 0
            Dim iva1 As Double
            If lvNota.Items(f).SubItems(8).Text <> "" Then iva1 = lvNota.Items(f).SubItems(8).Text Else iva1 = 0
            Dim cuotaIva1 As Double
            Dim reqEquiv1 As Double

            ' The surcharge rate is looked up from the line's VAT rate for the sale date only
            ' while chRecargo is checked; otherwise it is 0 and the surcharge cells stay empty.
            If nRecargoEfectivo Then reqEquiv1 = recargoValor(iva1, formatoFechaDb(lbFecha.Text), 0) Else reqEquiv1 = 0
            Dim cuotaRecargo1 As Double
            Dim dto1 As Double = 0
            Dim cuotaDto1 As Double

            Dim haSido As Boolean = False
            Dim fila As Integer

            For c As Integer = 0 To lvTotales.Items.Count - 1 Step 1

                Dim base2 As Double
                If lvTotales.Items(c).SubItems(1).Text <> "" Then base2 = lvTotales.Items(c).SubItems(1).Text Else base2 = 0
                Dim iva2 As Double
                If lvTotales.Items(c).SubItems(2).Text <> "" Then iva2 = lvTotales.Items(c).SubItems(2).Text Else iva2 = 0
                Dim cuotaIva2 As Double
                Dim reqEquiv2 As Double
                If lvTotales.Items(c).SubItems(4).Text <> "" Then reqEquiv2 = lvTotales.Items(c).SubItems(4).Text Else reqEquiv2 = 0
                Dim cuotaRecargo2 As Double
                Dim dto2 As Double
                If lvTotales.Items(c).SubItems(6).Text <> "" Then dto2 = lvTotales.Items(c).SubItems(6).Text Else dto2 = 0

                ' Example: lines with totals 10 and 5, both at 21% without surcharge, end in one
                ' row with base 15, VAT quota 3.15 and total 18.15. Quotas are recomputed on the
                ' accumulated base, not added line by line.
                If iva1 = iva2 And reqEquiv1 = reqEquiv2 And dto1 = dto2 Then

                    base2 += total1
                    cuotaIva2 = base2 * iva2 / 100
                    cuotaRecargo2 = base2 * reqEquiv2 / 100
                    Dim cuotaDto2 As Double = -(base2 * dto2 / 100)

                    ' The base's decimals depend on the last character of its plain string form: a
                    ' value ending in 0 such as 20 uses the regional default digits, while one
                    ' such as 15 or 12.5 is shown with three decimals.
                    If base2 <> 0 Then
                        Dim sBase As String = base2
                        If sBase.ToString.Substring(sBase.ToString.Length - 1) = "0" Then
                            lvTotales.Items(c).SubItems(1).Text = FormatNumber(sBase, -1)
                        Else
                            lvTotales.Items(c).SubItems(1).Text = FormatNumber(sBase, 3)
                        End If
                    Else : lvTotales.Items(c).SubItems(1).Text = ""
                    End If

                    If cuotaIva2 <> 0 Then lvTotales.Items(c).SubItems(3).Text = FormatNumber(cuotaIva2, -1) Else lvTotales.Items(c).SubItems(3).Text = ""
                    If cuotaRecargo2 <> 0 Then lvTotales.Items(c).SubItems(5).Text = FormatNumber(cuotaRecargo2, -1) Else lvTotales.Items(c).SubItems(5).Text = ""
                    If cuotaDto2 <> 0 Then lvTotales.Items(c).SubItems(7).Text = FormatNumber(cuotaDto2, -1) Else lvTotales.Items(c).SubItems(7).Text = ""
                    lvTotales.Items(c).SubItems(8).Text = FormatNumber(base2 + cuotaIva2 + cuotaRecargo2 + cuotaDto2, 3)

                    haSido = True
                    Exit For
                End If

            Next

            ' No row matched, so a new row is appended at index fila, the current count. Cells are
            ' added in column order and left empty when the value is 0; the row's own text is ""
            ' because data starts at column 1.
            If Not haSido Then

                cuotaIva1 = total1 * iva1 / 100
                cuotaRecargo1 = total1 * reqEquiv1 / 100
                cuotaDto1 = -total1 * dto1 / 100
                fila = lvTotales.Items.Count
                lvTotales.Items.Add("")

                If total1 <> 0 Then lvTotales.Items(fila).SubItems.Add(FormatNumber(total1, -1)) Else lvTotales.Items(fila).SubItems.Add("")
                If iva1 <> 0 Then lvTotales.Items(fila).SubItems.Add(FormatNumber(iva1, -1)) Else lvTotales.Items(fila).SubItems.Add("")
                If cuotaIva1 <> 0 Then lvTotales.Items(fila).SubItems.Add(FormatNumber(cuotaIva1, -1)) Else lvTotales.Items(fila).SubItems.Add("")
                If reqEquiv1 <> 0 Then lvTotales.Items(fila).SubItems.Add(FormatNumber(reqEquiv1, -1)) Else lvTotales.Items(fila).SubItems.Add("")
                If cuotaRecargo1 <> 0 Then lvTotales.Items(fila).SubItems.Add(FormatNumber(cuotaRecargo1, -1)) Else lvTotales.Items(fila).SubItems.Add("")
                If dto1 <> 0 Then lvTotales.Items(fila).SubItems.Add(FormatNumber(dto1, -1)) Else lvTotales.Items(fila).SubItems.Add("")
                If cuotaDto1 <> 0 Then lvTotales.Items(fila).SubItems.Add(FormatNumber(cuotaDto1, -1)) Else lvTotales.Items(fila).SubItems.Add("")
                lvTotales.Items(fila).SubItems.Add(FormatNumber(total1 + cuotaIva1 + cuotaRecargo1 + cuotaDto1, -1))
            End If
        Next

        ' txtTotal is the sum of column 8 over all rows; it is the total gravarAlbaran saves and
        ' btnCobrar_Click charges.
        For c As Integer = 0 To lvTotales.Items.Count - 1 Step 1
            totalTotal += lvTotales.Items(c).SubItems(8).Text
        Next

        txtTotal.Text = FormatNumber(totalTotal, -1)
    End Sub

    ''' <summary>
    ''' Opens the selected line in frmEditarProductoTpv, with lbFila carrying the row index. A click
    ''' with no selection just returns focus to the code box. Totals are rebuilt from whatever
    ''' lvNota holds once the dialog closes.
    ''' </summary>
    Private Sub lvNota_Click(sender As Object, e As EventArgs) Handles lvNota.Click

        If lvNota.SelectedItems.Count = 0 Then
            txtLecturaCodigo.Focus()
            Exit Sub
        End If

        Dim fila As Integer = lvNota.SelectedIndices(0)

        With frmEditarProductoTpv
            .lbFila.Text = fila

            CargarComboIvas(.txtIva, CDate(lbFecha.Text), "")

            .txtReferencia.Text = lvNota.Items(fila).SubItems(2).Text
            .txtConcepto.Text = lvNota.Items(fila).SubItems(3).Text
            .txtCantidad.Text = lvNota.Items(fila).SubItems(1).Text

            ' Same last-character rule as the totals base: "1.500" ends in 0 and is reformatted
            ' with the regional default digits, while "1.255" keeps three decimals. An empty price
            ' stays empty.
            Dim precio As String = lvNota.Items(fila).SubItems(4).Text
            If precio = "" Then
                .txtPrecio.Text = ""
            ElseIf precio.ToString.Substring(precio.ToString.Length - 1) = "0" Then
                .txtPrecio.Text = FormatNumber(precio, -1)
            Else
                .txtPrecio.Text = FormatNumber(precio, 3)
            End If


            .txtDto.Text = lvNota.Items(fila).SubItems(6).Text

            .txtIva.Text = lvNota.Items(fila).SubItems(8).Text

            .calcularTotal()
            .ShowDialog()
        End With

        calcularTotal()
        txtLecturaCodigo.Focus()

    End Sub

    ''' <summary>
    ''' Changing the surcharge option changes the rates calcularTotal uses, so totals are rebuilt.
    ''' This also fires when cargarCliente sets the checkbox to a different value.
    ''' </summary>
    Private Sub chRecargo_CheckedChanged(sender As Object, e As EventArgs) Handles chRecargo.CheckedChanged
        calcularTotal()
        txtLecturaCodigo.Select()
    End Sub

    ''' <summary>
    ''' Removes the line at index fila, which must be a valid lvNota index, then rebuilds totals and
    ''' returns focus to the code box.
    ''' </summary>
    Friend Sub borrarLinea(fila As Integer)
        lvNota.Items.RemoveAt(fila)
        lvNota.Refresh()

        calcularTotal()
        txtLecturaCodigo.Select()
    End Sub

    ''' <summary>
    ''' With at least one line, the note is saved first so lbid holds the id passed to frmCobrarTpv.
    ''' The amount passed is the form total minus importeCobrado, which is 0 here. The
    ''' invoice-and-collect button is made visible for any CIF other than the literal "0T"; this
    ''' handler never hides it.
    ''' </summary>
    Private Sub btnCobrar_Click(sender As Object, e As EventArgs) Handles btnCobrar.Click

        If lvNota.Items.Count <> 0 Then

            gravarAlbaran()

            With frmCobrarTpv

                Dim importeCobrado As Double

                Dim total As Double
                If txtTotal.Text <> "" Then total = txtTotal.Text
                If lbCif.Text <> "0T" Then .btnFacturarCobrar.Visible = True
                .lbIdAlbaran.Text = lbid.Text
                .txtTotal.Text = FormatNumber(total - importeCobrado, -1)
                .carcularDevolucion()

                .ShowDialog()
            End With

            txtLecturaCodigo.Select()
        End If

    End Sub

    ''' <summary>
    ''' Saves the current sale. Header amounts come from lvTotales: base, VAT and surcharge are sums
    ''' of columns 1, 3 and 5, and the total is txtTotal. Status is fixed to pending invoicing and
    ''' pending collection, and series, site and withholding are saved empty or 0. An empty lbid
    ''' inserts a new header; otherwise that id is updated. All lines are then deleted and
    ''' reinserted from lvNota, so the stored lines match the screen after each save.
    ''' </summary>
    Private Sub gravarAlbaran()
        Dim idEmpresaActiva As Integer = RWEMPRESA("id")

        If lvNota.Items.Count <> 0 Then

            Dim nFecha As String = formatoFechaDb(lbFecha.Text)
            Dim nNumero As String = lbNumero.Text
            Dim nHora As String = lbHora.Text

            Dim nSerie As String = ""

            Dim idCliente As Integer = 0
            If lbidcliente.Text <> "" Then idCliente = lbidcliente.Text
            Dim cif As String = lbCif.Text
            Dim nombreComercial As String = LbClienteLocal.Text
            Dim obra As String = ""
            Dim idActividad As Integer = actividadPredefinida(idEmpresaActiva)("id")
            Dim idClienteLocal As Integer = 0
            If lbIdclientelocal.Text <> "" Then idClienteLocal = lbIdclientelocal.Text


            Dim nEstado As String = "PTE DE FACTURAR"
            Dim nSituacion As String = "Pte de cobro"


            Dim base As Double
            Dim iva As Double
            Dim recargo As Double
            Dim retencion As Double
            Dim total As Double

            For f As Integer = 0 To lvTotales.Items.Count - 1 Step 1
                If lvTotales.Items(f).SubItems(1).Text <> "" Then base += lvTotales.Items(f).SubItems(1).Text
                If lvTotales.Items(f).SubItems(3).Text <> "" Then iva += lvTotales.Items(f).SubItems(3).Text
                If lvTotales.Items(f).SubItems(5).Text <> "" Then recargo += lvTotales.Items(f).SubItems(5).Text
            Next

            If txtTotal.Text <> "" Then total = txtTotal.Text

            If lbid.Text = "" Then

                execSql("INSERT INTO ing_albaranes (fecha, hora, numero, serie, idcliente, idclientelocal, cif, cliente, obra, base, iva, recargo, retencion, total, observaciones, estado, situacion, idactividad, idusuario, sincronizado) " &
                    "VALUES ('" & nFecha & "', '" & nHora & "', '" & nNumero & "', '" & nSerie & "', " & idCliente & "," & idClienteLocal & ", '" & cif.Replace("'", "''") & "', '" & nombreComercial.Replace("'", "''") & "', '" & obra & "', '" & formatoDecimalDb(base) & "', '" & formatoDecimalDb(iva) & "', '" & formatoDecimalDb(recargo) & "', '" & formatoDecimalDb(retencion) & "', '" & formatoDecimalDb(total) & "', '', '" & nEstado & "', '" & nSituacion & "', " & idActividad & ", " & RWUSUARIOACTIVO("id") & ",  '" & formatoFechaHoraDb(DateTime.Now) & "')", bdEmpresaServer)
                ' After an insert, the new id is taken as the highest note id for the active user
                ' and kept in lbid, so later saves update this note instead of inserting again.
                lbid.Text = consultar("SELECT Max(ing_albaranes.id) AS Maxid FROM ing_albaranes WHERE idusuario=" & RWUSUARIOACTIVO("id") & "", bdEmpresaServer).Rows(0)("Maxid")

            Else
                execSql("UPDATE ing_albaranes SET fecha='" & nFecha & "', hora='" & nHora & "', numero='" & nNumero & "', serie='" & nSerie & "', idcliente=" & idCliente & ", idclienteLocal=" & idClienteLocal & ", cif='" & cif.Replace("'", "''") & "', Cliente='" & nombreComercial.Replace("'", "''") & "', obra='" & obra & "', base='" & formatoDecimalDb(base) & "', iva='" & formatoDecimalDb(iva) & "', recargo='" & formatoDecimalDb(recargo) & "', retencion='" & formatoDecimalDb(retencion) & "', total='" & formatoDecimalDb(total) & "', observaciones='', estado='" & nEstado & "', situacion='" & nSituacion & "', idActividad=" & idActividad & ", idusuario=" & RWUSUARIOACTIVO("id") & ", sincronizado='" & formatoFechaHoraDb(DateTime.Now) & "' WHERE id=" & lbid.Text & "", bdEmpresaServer)
            End If

            ' Deleting by idalbaran before reinserting means removed or reordered screen lines
            ' leave no stale rows; orden is the line's screen position i.
            execSql("DELETE FROM ing_albaranespartidas WHERE idalbaran=" & lbid.Text & " ", bdEmpresaServer)

            For i As Integer = 0 To lvNota.Items.Count - 1 Step 1
                Dim idProducto As Integer = lvNota.Items(i).Text
                Dim referencia As String = lvNota.Items(i).SubItems(2).Text
                Dim concepto As String = lvNota.Items(i).SubItems(3).Text
                Dim detalle As String = ""
                Dim cantidad As Double : If lvNota.Items(i).SubItems(1).Text <> "" Then cantidad = lvNota.Items(i).SubItems(1).Text Else cantidad = 0
                Dim precio As Double : If lvNota.Items(i).SubItems(4).Text <> "" Then precio = lvNota.Items(i).SubItems(4).Text Else precio = 0
                Dim subtotal As Double : If lvNota.Items(i).SubItems(5).Text <> "" Then subtotal = lvNota.Items(i).SubItems(5).Text Else subtotal = 0
                Dim dto As Double : If lvNota.Items(i).SubItems(6).Text <> "" Then dto = lvNota.Items(i).SubItems(6).Text Else dto = 0
                Dim nTotal As Double : If lvNota.Items(i).SubItems(7).Text <> "" Then nTotal = lvNota.Items(i).SubItems(7).Text Else nTotal = 0
                Dim nIva As Double : If lvNota.Items(i).SubItems(8).Text <> "" Then nIva = lvNota.Items(i).SubItems(8).Text Else nIva = 0
                Dim nCuotaIva As Double : If lvNota.Items(i).SubItems(9).Text <> "" Then nCuotaIva = lvNota.Items(i).SubItems(9).Text Else nCuotaIva = 0


                ' The subtotal is recomputed as quantity times price and the VAT quota as total
                ' times rate, so the stored figures come from those columns rather than from the
                ' formatted subtotal and quota cells. Example: 3 at 1.5 with total 4.05 and 21%
                ' gives subtotal 4.5 and quota 0.8505.
                subtotal = cantidad * precio
                If lvNota.Items(i).SubItems(6).Text <> "" Then dto = lvNota.Items(i).SubItems(6).Text Else dto = 0
                If lvNota.Items(i).SubItems(7).Text <> "" Then nTotal = lvNota.Items(i).SubItems(7).Text Else nTotal = 0
                If lvNota.Items(i).SubItems(8).Text <> "" Then nIva = lvNota.Items(i).SubItems(8).Text Else nIva = 0
                nCuotaIva = nTotal * nIva / 100


                execSql("INSERT INTO ing_albaranespartidas (orden, idalbaran, idproducto, referencia, concepto, detalle, cantidad, precio, subtotal, dto, total, iva, cuotaiva) VALUES (" & i & ", " & lbid.Text & ", " & idProducto & ", '" & referencia.Replace("'", "''") & "', '" & concepto.Replace("'", "''") & "', '" & detalle & "', '" & formatoDecimalDb(cantidad) & "', '" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(subtotal) & "', '" & formatoDecimalDb(dto) & "', '" & formatoDecimalDb(nTotal) & "', '" & formatoDecimalDb(nIva) & "', '" & formatoDecimalDb(nCuotaIva) & "')", bdEmpresaServer)
            Next

            ' Called once, after every line has been written, with "Venta".
            Call inventario("Venta")
        End If
    End Sub
    ''' <summary>
    ''' Loads a local client and its parent client by local id and shows name, address, CIF,
    ''' surcharge and tariff. If no row matches, nothing on the form changes. Setting chRecargo can
    ''' trigger a totals rebuild, and a different tariff reprices every existing line.
    ''' </summary>
    Friend Sub cargarCliente(idLocal As Integer)
        Dim dtCliente = consultar("SELECT ing_clientes_locales.id idLocal, ing_clientes_locales.nombrecomercial nombreLocal, ing_clientes.* FROM ing_clientes_locales JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id WHERE ing_clientes_locales.id=" & idLocal & "", bdEmpresaServer)

        If dtCliente.Rows.Count > 0 Then
            Dim rwCliente As DataRow = dtCliente.Rows(0)
            lbIdclientelocal.Text = rwCliente("idLocal")
            lbidcliente.Text = rwCliente("id")
            LbClienteLocal.Text = rwCliente("nombreLocal")
            lbCliente.Text = rwCliente("nombre") & " " & rwCliente("apellido1") & " " & rwCliente("apellido2")

            lbdireccion.Text = ""
            lbPoblacion.Text = ""
            ' The address is built from optional parts, each added only when not empty: via "C/",
            ' direccion "Mayor", numero "5", piso "2" and puerta "B" give "C/ Mayor, 5 - 2B".
            ' Postcode, town and "(province)" form the second line, and the country is appended
            ' unless it is "ESPAÑA".
            If rwCliente("via") <> "" Then lbdireccion.Text = rwCliente("via")
            If rwCliente("direccion") <> "" Then lbdireccion.Text = lbdireccion.Text & " " & rwCliente("direccion")
            If rwCliente("numero") <> "" Then lbdireccion.Text = lbdireccion.Text & ", " & rwCliente("numero")
            If rwCliente("escalera") <> "" Then lbdireccion.Text = lbdireccion.Text & " Esc:" & rwCliente("escalera")
            If rwCliente("piso") <> "" Then lbdireccion.Text = lbdireccion.Text & " - " & rwCliente("piso")
            If rwCliente("puerta") <> "" Then lbdireccion.Text = lbdireccion.Text & rwCliente("puerta")
            If rwCliente("codigopostal") <> "" Then lbPoblacion.Text = rwCliente("codigopostal")
            If rwCliente("poblacion") <> "" Then lbPoblacion.Text = lbPoblacion.Text & " " & rwCliente("poblacion")
            If rwCliente("provincia") <> "" Then lbPoblacion.Text = lbPoblacion.Text & " (" & rwCliente("provincia") & ")"
            If rwCliente("pais") <> "" And rwCliente("pais") <> "ESPAÑA" Then lbPoblacion.Text = lbPoblacion.Text & " " & rwCliente("pais")

            lbCif.Text = rwCliente("cif")

            chRecargo.Checked = rwCliente("recargo")

            Dim tarifaCliente As Integer = rwCliente("tarifa")
            If lbTarifaCliente.Text <> tarifaCliente Then
                lbTarifaCliente.Text = tarifaCliente
                recalcularTarifas(tarifaCliente)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Reprices every line at the given tariff: 0 reads "precio", and any other n reads "precio"
    ''' followed by n. Quantity, discount % and VAT % are kept from the line and the other amounts
    ''' are recomputed; for example, 2 units at 3 with 10% off and 21% VAT give subtotal 6, total
    ''' 5.4, quota 1.134 and 6.534. A line whose product id has no row makes Rows(0) throw.
    ''' </summary>
    Private Sub recalcularTarifas(idTarifa As Integer)

        'Recorre las lineas de la nota repasando si hay alguno de los productos que estén en la tarifa.
        Dim idProducto As Integer

        For i As Integer = 0 To lvNota.Items.Count - 1 Step 1

            idProducto = lvNota.Items(i).Text

            Dim rwProducto As DataRow = consultar("SELECT * FROM alm_productos WHERE id=" & idProducto & "", bdEmpresaServer).Rows(0)

            With lvNota
                Dim cantidad As Double = lvNota.Items(i).SubItems(1).Text
                Dim precio As Double
                If idTarifa = 0 Then
                    precio = rwProducto("precio")
                Else
                    precio = rwProducto("precio" & idTarifa)
                End If

                Dim subtotal As Double = cantidad * precio

                Dim dto As Double = 0
                If lvNota.Items(i).SubItems(6).Text <> "" Then dto = lvNota.Items(i).SubItems(6).Text

                Dim total As Double = subtotal - (subtotal * (dto / 100))

                Dim iva As Double = 0
                If lvNota.Items(i).SubItems(8).Text <> "" Then iva = lvNota.Items(i).SubItems(8).Text

                Dim cuotaIva As Double = total * (iva / 100)
                Dim totalTotal As Double = total + cuotaIva


                .Items(i).SubItems(1).Text = cantidad
                ' Unlike addProducto, these amounts use the regional default digits, and a zero
                ' price leaves the cell empty.
                If precio <> 0 Then .Items(i).SubItems(4).Text = FormatNumber(precio, -1) Else .Items(i).SubItems(4).Text = ""
                If subtotal <> 0 Then .Items(i).SubItems(5).Text = FormatNumber(subtotal, -1) Else .Items(i).SubItems(5).Text = ""
                If total <> 0 Then .Items(i).SubItems(7).Text = FormatNumber(total, -1) Else .Items(i).SubItems(7).Text = ""
                If cuotaIva <> 0 Then .Items(i).SubItems(9).Text = FormatNumber(cuotaIva, -1) Else .Items(i).SubItems(9).Text = ""
                If totalTotal <> 0 Then .Items(i).SubItems(10).Text = FormatNumber(totalTotal, -1) Else .Items(i).SubItems(10).Text = ""

                'Cuando acabe el bucle recalcula el total
            End With
        Next
        calcularTotal()
        txtLecturaCodigo.Text = ""

    End Sub

    ''' <summary>
    ''' Opens the client list with lbDestino set to "editarTpv", the same value btnAlbaranes_Click
    ''' gives the note list.
    ''' </summary>
    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        With frmListadoClientes
            .lbDestino.Text = "editarTpv"
            .ShowDialog()
        End With
        txtLecturaCodigo.Select()
    End Sub

    Private Sub lvTotales_Click(sender As Object, e As EventArgs) Handles lvTotales.Click
        txtLecturaCodigo.Select()
    End Sub

    Private Sub frmEditarTpv_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Clicking empty space in lvNota hands focus back to the code box. BeginInvoke posts the focus
    ''' change so it runs after the ListView's own handling of the mouse event.
    ''' </summary>
    Private Sub lvNota_MouseDown(sender As Object, e As MouseEventArgs) Handles lvNota.MouseDown
        Dim hit = lvNota.HitTest(e.X, e.Y)
        If hit.Item Is Nothing Then
            BeginInvoke(New MethodInvoker(Sub()

                                              txtLecturaCodigo.Focus()
                                              Return
                                          End Sub))
        End If
    End Sub

    ''' <summary>
    ''' Loads a saved note into the form: client, date, time, number and lines. lbid is set first so
    ''' the next save updates this note. cargarCliente runs before the lines are added, so a tariff
    ''' change reprices only lines already on screen, and loaded lines keep their stored prices.
    ''' lvNota is not cleared here, so loaded lines are appended to whatever it holds; limpiarTodo
    ''' empties it.
    ''' </summary>
    Friend Sub cargarAlbaran(idAlbaran As Integer)
        Dim rwAlbaran As DataRow = consultar("SELECT * FROM ing_albaranes WHERE id=" & idAlbaran & "", bdEmpresaServer).Rows(0)
        Dim dtPartidas As DataTable = consultar("SELECT * FROM ing_albaranespartidas WHERE idalbaran=" & idAlbaran & "", bdEmpresaServer)

        lbid.Text = idAlbaran
        cargarCliente(rwAlbaran("idclientelocal"))
        lbFecha.Text = rwAlbaran("fecha")
        If Not IsDBNull(rwAlbaran("hora")) Then lbHora.Text = rwAlbaran("hora")
        lbNumero.Text = rwAlbaran("numero")

        For i As Integer = 0 To dtPartidas.Rows.Count - 1 Step 1
            With lvNota
                ' Amounts are recomputed from the stored quantity, price, discount and VAT rather
                ' than taken from the stored subtotal or quota. The columns follow the layout
                ' built in addProducto.
                Dim nCantidad As Double = dtPartidas.Rows(i)("cantidad")
                Dim nPrecio As Double = dtPartidas.Rows(i)("precio")
                Dim nSubtotal As Double = nCantidad * nPrecio
                Dim nDto As Double = dtPartidas.Rows(i)("dto")
                Dim nTotal As Double = nSubtotal - nSubtotal * nDto / 100
                Dim nIva As Double = dtPartidas.Rows(i)("iva")
                Dim nCuotaIva As Double = nTotal * nIva / 100
                Dim nTotalTotal As Double = nTotal + nCuotaIva

                .Items.Add(dtPartidas.Rows(i)("idproducto"))

                .Items(.Items.Count - 1).SubItems.Add(nCantidad)
                .Items(.Items.Count - 1).SubItems.Add(dtPartidas.Rows(i)("referencia"))
                .Items(.Items.Count - 1).SubItems.Add(dtPartidas.Rows(i)("concepto"))
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(nPrecio, -1))
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(nSubtotal, -1))
                If nDto <> 0 Then
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(nDto, -1))
                Else
                    .Items(.Items.Count - 1).SubItems.Add("")
                End If
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(nTotal, -1))
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(nIva, -1))
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(nCuotaIva, -1))
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(nTotalTotal, -1))

            End With
        Next

        calcularTotal()


    End Sub

    ''' <summary>
    ''' limpiarTodo runs whether or not the deletion is confirmed, so the screen is reset either
    ''' way.
    ''' </summary>
    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        eliminarAlbaran()
        limpiarTodo()
    End Sub

    ''' <summary>
    ''' Moves the loaded note to the trash by setting papelera and refreshing sincronizado, keeping
    ''' the row. The update runs only for a saved note (lbid not empty) and only after the user
    ''' answers Yes. numeroFactura ignores trashed notes.
    ''' </summary>
    Sub eliminarAlbaran()
        If lbid.Text <> "" Then
            If MsgBox("¿Seguro que deseas eliminar el albaran seleccionado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Pregunta") = MsgBoxResult.Yes Then
                execSql("UPDATE ing_albaranes SET papelera=True, sincronizado='" & formatoFechaHoraDb(DateTime.Now) & "' WHERE id=" & lbid.Text & "", bdEmpresaServer)
                lbid.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the note list set to the current year, pending-invoice notes, all situations and all
    ''' payment methods. The listing is loaded before the dialog is shown.
    ''' </summary>
    Private Sub btnAlbaranes_Click(sender As Object, e As EventArgs) Handles btnAlbaranes.Click
        With frmListadoAlbaranes
            .udEjercicio.Value = Now.Year
            .txtTipoBusqueda.Text = "contenido"
            .lbDestino.Text = "editarTpv"
            .txtSituacion.Text = "Todos"
            .cargarActividades()
            .cargarSeries()
            .cargarFuentesCobro()
            .txtFormaPago.Text = "Todas"

            .rbPtesFacturar.Checked = True


            .txtBuscar.Select()
            .cargarListado()

            .btnAceptar.Visible = True

            .ShowDialog()
        End With

    End Sub

    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        limpiarTodo()
    End Sub

    Private Sub btnAbrirCajon_Click(sender As Object, e As EventArgs) Handles btnAbrirCajon.Click
        abrirPortamonedas()
    End Sub

    Private Sub txtLecturaCodigo_TextChanged(sender As Object, e As EventArgs) Handles txtLecturaCodigo.TextChanged
    End Sub

    Private Sub pnProductos_Paint(sender As Object, e As PaintEventArgs) Handles pnProductos.Paint

    End Sub

    Private Sub lvNota_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvNota.SelectedIndexChanged

    End Sub

    Private Sub btnBuscarProducto_Click(sender As Object, e As EventArgs) Handles btnBuscarProducto.Click

    End Sub
End Class
