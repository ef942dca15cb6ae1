' Builds the point-of-sale product picker and prints till tickets. cargarGrupos fills a panel with
' one tile per product group. Clicking a tile runs clicpnGrupo, which clears the panel, adds a
' back bar through btnVolverGrupos and lays out product tiles through cargarProducto; clicking a
' product hands its reference to frmEditarTpv.addProducto. The module field lbTituloAlmacen is set
' only by cargarGrupos and is read by the click handlers, so cargarGrupos must run before any tile
' is clicked. The three ticket routines load invoice or delivery-note rows, build header text from
' a company row, bind everything to a report object and print it on the configured printer, while
' abrirPortamonedas sends a configured character sequence twice to that same printer.
Imports System.Drawing.Printing

Module modTpv
    ''' <summary>
    ''' Title label handed in by cargarGrupos. clicpnGrupo writes the chosen group name into it, and
    ''' the back handlers pass it back to cargarGrupos, so it stays Nothing until cargarGrupos has
    ''' run once.
    ''' </summary>
    Dim lbTituloAlmacen As Label
    ''' <summary>
    ''' A PrinterSettings created without choosing a printer reports the system default printer in
    ''' PrinterName; every print path uses it when the company's tpvImpresora setting is
    ''' "Predeterminada".
    ''' </summary>
    Dim impresorapredeterminada As New PrinterSettings
    ''' <summary>
    ''' Target tile width in pixels. It only fixes how many columns fit; the real tile width is then
    ''' stretched so the columns fill the panel.
    ''' </summary>
    Dim anchoBotones As Integer = 150
    ''' <summary>
    ''' Resets the title to "Almacen", empties the panel and lays out one tile per product group,
    ''' left to right, wrapping to a new row each time the column count is used up. The label is
    ''' stored so the group and back handlers can reach it later.
    ''' </summary>
    Friend Sub cargarGrupos(ByVal pnProductos As Panel, ByVal lbAlmacen As Label)
        lbTituloAlmacen = lbAlmacen
        lbTituloAlmacen.Text = "Almacen"
        vaciarPanel(pnProductos)

        Dim separacionUnion As Integer = 3
        Dim ancho As Integer = anchoBotones

        ' "/" is floating division and the Integer assignment rounds. With a panel 500 wide:
        ' 500/150 = 3.33 gives 3 columns, then (500-20)/3 = 160, minus the 3-pixel gap gives tiles
        ' 157 wide. A panel under 75 pixels wide rounds to 0 columns, and the next division then
        ' gives a value that cannot be converted to Integer.
        Dim columnasMostradas As Integer = pnProductos.Width / ancho
        ancho = (pnProductos.Width - 20) / columnasMostradas
        ancho -= separacionUnion
        Dim x As Double = 3 'posincion del panel del grupo
        Dim y As Double = 3
        Dim alto As Double = 68

        Dim tbGrupos As DataTable

        ' With the warehouse module on, each group also gets its total stock and an escaso flag
        ' that is true when at least one of its products has stock below its avisoEscaso level.
        ' Because of the inner join, products without an inventory row do not count toward any
        ' group. Without the module only the distinct non-deleted group names are read.
        If RWEMPRESA("modalmacen") Then
            tbGrupos = consultar("SELECT alm_productos.grupo, SUM(alm_inventario.compras - alm_inventario.ventas) AS stock, CASE WHEN SUM(CASE WHEN (alm_inventario.compras - alm_inventario.ventas) < alm_productos.avisoEscaso THEN 1 ELSE 0 END) > 0 THEN TRUE ELSE FALSE END AS escaso FROM alm_inventario JOIN alm_productos ON alm_inventario.idproducto = alm_productos.id WHERE alm_productos.papelera=0 GROUP BY alm_productos.grupo", bdEmpresaServer)
        Else
            tbGrupos = consultar("SELECT alm_productos.grupo FROM alm_productos WHERE alm_productos.papelera=0 GROUP BY alm_productos.grupo", bdEmpresaServer)
        End If

        ' Counts the free slots left in the current row. When it reaches 0, y moves down by one
        ' tile plus the gap and x returns to 3. Otherwise x moves right by ancho+3, so in the
        ' 500-wide example the tiles sit at x = 3, 163 and 323.
        Dim colaux As Integer = columnasMostradas

        For g As Integer = 0 To tbGrupos.Rows.Count - 1
            colaux -= 1
            cargarGrupo(g, x, y, ancho, alto, tbGrupos.Rows(g), pnProductos)
            If colaux = 0 Then
                y += alto + separacionUnion
                x = separacionUnion
                colaux = columnasMostradas
            Else
                x += ancho + separacionUnion
            End If

        Next
    End Sub

    ''' <summary>
    ''' Adds a full-width bar 40 pixels high at the top of the panel. Its icon and its label both
    ''' reload the group view, using the title label saved by cargarGrupos. clicpnGrupo starts the
    ''' product grid at y = 46, just under this bar (3 + 40 + 3).
    ''' </summary>
    Friend Sub btnVolverGrupos(ByVal pnProductos As Panel)

        Dim x As Double = 3 'posincion del panel del grupo
        Dim y As Double = 3
        Dim alto As Double = 40
        ' The bar is 24 pixels narrower than the panel, slightly narrower than the 20-pixel margin
        ' plus gaps that the tile grid leaves.
        Dim ancho As Integer = pnProductos.Width - 24

        Dim pic As New PictureBox()
        pic.Image = My.Resources.edit_undo_8
        pic.Location = New System.Drawing.Point(26, 8)
        pic.Size = New System.Drawing.Size(25, 25)
        pic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        AddHandler pic.Click, Sub(sender, e) cargarGrupos(pnProductos, lbTituloAlmacen)

        Dim lbTitulo As New Label()
        lbTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbTitulo.Location = New System.Drawing.Point(0, 0)
        lbTitulo.Size = New System.Drawing.Size(ancho, alto)
        lbTitulo.Text = "Grupos"
        lbTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        AddHandler lbTitulo.Click, Sub(sender, e) cargarGrupos(pnProductos, lbTituloAlmacen)

        Dim pnGrupos As New Panel
        With pnGrupos
            .BackColor = System.Drawing.SystemColors.Control
            .Controls.Add(pic)
            .Controls.Add(lbTitulo)
            .Location = New System.Drawing.Point(x, y)
            .Name = "pbGrupos"
            .Size = New System.Drawing.Size(ancho, alto)
            .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        End With
        pnProductos.Controls.Add(pnGrupos)
    End Sub
    ''' <summary>
    ''' Builds one group tile at (x, y). A DBNull group becomes an empty name, which clicpnGrupo
    ''' then turns into the filter for products with no group. The label and the warning icon both
    ''' call clicpnGrupo with the name captured here.
    ''' </summary>
    Friend Sub cargarGrupo(ByVal g As Integer, ByVal x As Double, ByVal y As Double, ByVal ancho As Integer, ByVal alto As Double, ByVal rwGrupo As DataRow, ByVal pnProductos As Panel)

        Dim grupo As String = ""

        ' Only a non-null group value is copied; otherwise the tile keeps the empty string as its
        ' text, Name and Tag.
        If Not IsDBNull(rwGrupo("grupo")) Then
            grupo = rwGrupo("grupo")
        End If

        Dim lbGrupo As New Label()
        lbGrupo.Location = New System.Drawing.Point(0, 0)
        lbGrupo.Name = grupo
        lbGrupo.Size = New System.Drawing.Size(ancho, alto)
        lbGrupo.Text = grupo
        lbGrupo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        lbGrupo.Tag = grupo
        lbGrupo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        AddHandler lbGrupo.Click, Sub(sender, e) clicpnGrupo(sender, e, pnProductos, grupo)

        Dim pic As New PictureBox()
        pic.Image = My.Resources.emblem_important_3
        ' Places the icon 27 pixels in from the right edge of the tile, whatever width the grid
        ' computed.
        pic.Location = New System.Drawing.Point(ancho - 27, 5)
        pic.Size = New System.Drawing.Size(23, 25)
        pic.Tag = grupo
        AddHandler pic.Click, Sub(sender, e) clicpnGrupo(sender, e, pnProductos, grupo)

        Dim pnGrupo As New Panel
        With pnGrupo
            .BackColor = System.Drawing.SystemColors.Control
            ' The escaso column exists only in the warehouse query, so the module check must come
            ' first. Reading it when the module is off would fail because the row has no such
            ' column.
            If RWEMPRESA("modalmacen") Then
                If rwGrupo("escaso") Then
                    .Controls.Add(pic)
                End If
            End If
            ' The icon was added before the label. Controls added earlier sit higher in the
            ' z-order, so the icon is drawn on top of the full-size label instead of being hidden
            ' by it.
            .Controls.Add(lbGrupo)
            .Location = New System.Drawing.Point(x, y)
            .Size = New System.Drawing.Size(ancho, alto)
            pnProductos.Controls.Add(pnGrupo)
        End With
    End Sub

    ''' <summary>
    ''' Shows the products of one group: it sets the title to the group name, clears the panel, adds
    ''' the back bar and lays out product tiles with the same grid as cargarGrupos, starting below
    ''' the bar. The name comes from the closure in cargarGrupo.
    ''' </summary>
    Private Sub clicpnGrupo(ByVal sender As Object, ByVal e As EventArgs, ByVal pnProductos As Panel, ByVal nombre As String)
        Dim grupo = CType(sender, Control).Tag

        lbTituloAlmacen.Text = nombre
        vaciarPanel(pnProductos)
        btnVolverGrupos(pnProductos)
        Dim separacionUnion As Integer = 3
        Dim ancho As Integer = anchoBotones

        Dim columnasMostradas As Integer = pnProductos.Width / ancho
        ancho = (pnProductos.Width - 20) / columnasMostradas
        ancho -= separacionUnion
        Dim x As Double = 3 'posincion del panel del grupo
        Dim y As Double = 46 'posincion del panel del grupo
        Dim alto As Double = 68

        ' An empty name selects products whose group is null or empty, matching cargarGrupo's
        ' treatment of DBNull. Any other name is embedded as a quoted literal with backslashes and
        ' single quotes doubled, so a group called O'Neil becomes 'O''Neil'.
        Dim filtrogrupo As String = " And (grupo Is null Or grupo='')"
        If nombre <> "" Then
            filtrogrupo = " AND alm_productos.grupo='" & nombre.Replace("\", "\\").Replace("'", "''") & "'"
        End If

        Dim tbProductos As DataTable
        ' Only Material and Maquina products that are not in the papelera are listed, sorted by
        ' orden. The warehouse variant also returns stock and avisoEscaso for cargarProducto; its
        ' inner join leaves out products with no inventory row.
        If RWEMPRESA("modalmacen") Then
            tbProductos = consultar("SELECT alm_productos.referencia, alm_productos.grupo, alm_productos.concepto, (alm_inventario.compras-alm_inventario.ventas) stock, alm_productos.avisoEscaso FROM alm_inventario JOIN alm_productos ON alm_inventario.idproducto=alm_productos.id WHERE (alm_productos.tipo='Material' OR alm_productos.tipo='Maquina') " & filtrogrupo & " AND alm_productos.papelera=0 ORDER BY alm_productos.orden", bdEmpresaServer)
        Else
            tbProductos = consultar("SELECT alm_productos.referencia, alm_productos.grupo, alm_productos.concepto FROM alm_productos WHERE (alm_productos.tipo='Material' OR alm_productos.tipo='Maquina') " & filtrogrupo & " AND alm_productos.papelera=0 ORDER BY alm_productos.orden", bdEmpresaServer)

        End If

        ' Same row-wrapping walk as in cargarGrupos. Because y starts at 46, the first row sits
        ' below the back bar.
        Dim colaux As Integer = columnasMostradas
        For g As Integer = 0 To tbProductos.Rows.Count - 1
            colaux -= 1
            cargarProducto(g, x, y, ancho, alto, pnProductos, tbProductos.Rows(g))
            If colaux = 0 Then
                y += alto + separacionUnion
                x = separacionUnion
                colaux = columnasMostradas
            Else
                x += ancho + separacionUnion
            End If
        Next
    End Sub


    ''' <summary>
    ''' Builds one product tile: a centred name label that adds the product by reference when
    ''' clicked, and a small stock figure in the top-left corner. concepto and referencia are
    ''' converted to String directly, so both must be non-null.
    ''' </summary>
    Private Sub cargarProducto(ByVal g As Integer, ByVal x As Double, ByVal y As Double, ByVal ancho As Integer, ByVal alto As Double, ByVal pnProductos As Panel, ByVal rwProducto As DataRow)
        Dim producto As String = ""
        producto = rwProducto("concepto")
        Dim referencia As String = rwProducto("referencia")

        Dim stock As Integer = 0

        Dim avisoEscaso As Integer = 0

        ' Without the warehouse module, stock and avisoEscaso both stay 0. The comparison below is
        ' then false, the colour stays green and the stock label gets no text.
        If RWEMPRESA("modalmacen") Then
            stock = rwProducto("stock")
            avisoEscaso = rwProducto("avisoEscaso")
        End If
        Dim colortxt As Color = Color.Green
        ' Red when stock is strictly below the warning level: stock 2 with avisoEscaso 5 is red,
        ' while stock 5 with avisoEscaso 5 stays green.
        If stock < avisoEscaso Then
            colortxt = Color.Red
        End If


        Dim lbProducto As New Label()
        lbProducto.Location = New System.Drawing.Point(0, 0)
        lbProducto.Name = producto
        lbProducto.Size = New System.Drawing.Size(ancho, alto)
        lbProducto.Text = producto
        lbProducto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        lbProducto.Tag = producto
        ' The lambda captures this product's referencia, so each tile adds its own product through
        ' the default instance of frmEditarTpv.
        AddHandler lbProducto.Click, Sub(sender, e) frmEditarTpv.addProducto(referencia)

        Dim lbStock As New Label()
        With lbStock
            .AutoSize = True
            .BackColor = System.Drawing.Color.Transparent
            .Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = colortxt
            .Location = New System.Drawing.Point(3, 3)
            .Size = New System.Drawing.Size(67, 14)
            If RWEMPRESA("modalmacen") Then
                ' The Integer stock is converted implicitly to text; a negative stock shows with
                ' its minus sign.
                .Text = stock
            End If
            .TextAlign = System.Drawing.ContentAlignment.TopRight
        End With

        Dim pnProducto As New Panel
        With pnProducto
            .BackColor = System.Drawing.SystemColors.Control
            ' The stock label is added before the name label, so it sits on top in the tile corner
            ' rather than under the full-size name label.
            .Controls.Add(lbStock)
            .Controls.Add(lbProducto)
            .Location = New System.Drawing.Point(x, y)
            .Size = New System.Drawing.Size(ancho, alto)
            .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        End With
        pnProductos.Controls.Add(pnProducto)
    End Sub

    ''' <summary>
    ''' Prints an invoice ticket. It reads the invoice joined to its activity in the shared comun
    ''' schema, its line items and its totals per VAT rate, builds a tax table and company header
    ''' strings, then prints on the TPV printer. Rows(0) requires the invoice id to exist.
    ''' </summary>
    Friend Sub imprimirTiketFactura(idfactura As Integer, rwEmpresa As DataRow)
        ' The logo printed on the ticket belongs to the company's predefined activity, not to the
        ' invoice's own idactividad.
        Dim actividad As Integer = actividadPredefinida(rwEmpresa("id"))("id")
        Dim rwFactura As DataRow = consultar("SELECT ing_facturas.*, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.digitosNumFactura, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.seriefactura FROM ing_facturas JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades ON ing_facturas.idactividad=" & USUARIOSERVIDOR & "_god_comun.empresa_actividades.id WHERE ing_facturas.id=" & idfactura & "", bdEmpresaServer).Rows(0)
        Dim tbPartidas As DataTable = consultar("SELECT * FROM ing_facturaspartidas WHERE idfactura=" & rwFactura("id") & "", bdEmpresaServer)
        ' Line totals are summed per VAT rate, so each distinct rate becomes one row of the tax
        ' breakdown.
        Dim tbTotales As DataTable = consultar("SELECT SUM(total) base, ing_facturaspartidas.iva FROM ing_facturaspartidas WHERE idfactura=" & idfactura & " GROUP BY iva", bdEmpresaServer)

        'creo el datable donde se calcula el iva
        Dim tbIvas As New DataTable("totales")
        ' The columns are untyped and receive already formatted text. Zero amounts are stored as
        ' "" so they print blank on the ticket instead of as 0.
        tbIvas.Columns.Add("base")
        tbIvas.Columns.Add("tipoiva")
        tbIvas.Columns.Add("cuotaiva")
        tbIvas.Columns.Add("tipore")
        tbIvas.Columns.Add("cuotare")

        Dim rwIvas As DataRow = tbIvas.NewRow()
        Dim EmpNombrecomercial, EmpNombre, EmpDireccion, EmpPoblacion, EmpContacto, EmpCif, FacNumero, FacFechaHora As String
        Dim TotalPagar As Double

        For l As Integer = 0 To tbTotales.Rows.Count - 1
            Dim therow As DataRow = tbTotales.Rows(l)

            Dim base As Double = therow("base")
            Dim iva As Double = therow("iva")
            ' Worked case: a base of 100 at 21 % gives a cuotaiva of 21. With the invoice's
            ' recargo flag set and recargoValor returning 5.2 for that rate and date, cuotare is
            ' 5.2; with the flag unset, recargo stays 0 and both recargo columns print blank.
            Dim cuotaiva As Double = (base * iva) / 100

            Dim recargo As Double
            If rwFactura("recargo") Then
                recargo = modEjecuciones.recargoValor(iva, formatoFechaDb(rwFactura("fecha")), 0)
            End If
            Dim cuotare As Double = (base * recargo) / 100

            ' A fresh row is made on every pass, so each VAT rate ends up as its own row in
            ' tbIvas.
            rwIvas = tbIvas.NewRow
            If base <> 0 Then
                rwIvas("base") = FormatNumber(base)
            Else
                rwIvas("base") = ""
            End If
            If iva <> 0 Then
                rwIvas("tipoiva") = FormatNumber(iva)
            Else
                rwIvas("tipoiva") = ""
            End If
            If cuotaiva <> 0 Then
                rwIvas("cuotaiva") = FormatNumber(cuotaiva)
            Else
                rwIvas("cuotaiva") = ""
            End If
            If recargo <> 0 Then
                rwIvas("tipore") = FormatNumber(recargo)
            Else
                rwIvas("tipore") = ""
            End If

            If cuotare <> 0 Then
                rwIvas("cuotare") = FormatNumber(cuotare)
            Else
                rwIvas("cuotare") = ""
            End If

            tbIvas.Rows.Add(rwIvas)
        Next

        EmpNombrecomercial = rwEmpresa("nombrecomercial")
        ' The Trim removes the spaces left at either end when one or both surnames are empty.
        EmpNombre = (rwEmpresa("nombre") & " " & rwEmpresa("apellido1") & " " & rwEmpresa("apellido2")).ToString.Trim

        ' Each non-empty address part is appended followed by one space, so missing parts leave no
        ' double gaps, though the result keeps one trailing space.
        EmpDireccion = ""
        If rwEmpresa("via") <> "" Then
            EmpDireccion &= rwEmpresa("via") & " "
        End If
        If rwEmpresa("direccion") <> "" Then
            EmpDireccion &= rwEmpresa("direccion") & " "
        End If
        If rwEmpresa("numero") <> "" Then
            EmpDireccion &= rwEmpresa("numero") & " "
        End If
        If rwEmpresa("escalera") <> "" Then
            EmpDireccion &= rwEmpresa("escalera") & " "
        End If
        If rwEmpresa("piso") <> "" Then
            EmpDireccion &= rwEmpresa("piso") & " "
        End If
        If rwEmpresa("puerta") <> "" Then
            EmpDireccion &= rwEmpresa("puerta") & " "
        End If

        EmpPoblacion = ""
        If rwEmpresa("codigopostal") <> "" Then
            EmpPoblacion &= rwEmpresa("codigopostal") & " "
        End If
        If rwEmpresa("poblacion") <> "" Then
            EmpPoblacion &= rwEmpresa("poblacion") & " "
        End If

        If rwEmpresa("provincia") <> "" Then
            ' The province is wrapped in parentheses after the postcode and town, giving text like
            ' "CP Town (Province) ".
            EmpPoblacion &= "(" & rwEmpresa("provincia") & ") "
        End If

        EmpContacto = ""

        If rwEmpresa("telefono") <> "" Then
            EmpContacto &= "Tlf.: " & rwEmpresa("telefono") & " "
        End If
        If rwEmpresa("email") <> "" Then
            EmpContacto &= "Email: " & rwEmpresa("email") & " "
        End If

        EmpCif = rwEmpresa("cif")
        FacNumero = rwFactura("numero")
        FacFechaHora = rwFactura("fecha")

        TotalPagar = rwFactura("total")
        Dim ruta As String = CarpetaDatos() & "\qrcode.jpg"

        Dim codigoQr As Bitmap = Nothing
        Try
            codigoQr.Save(ruta)
        Catch ex As Exception

        End Try


        ' The report is held as Object, so every call below is resolved at run time. Parameter
        ' names must match those defined in the report, and Subreports(0) must be the part that
        ' shows the tax table.
        Dim report As Object = New rptTiketFactura80Barras
        report.SetDataSource(tbPartidas)

        report.Subreports(0).SetDataSource(tbIvas)

        report.SetParameterValue("img", obtenerLogo(actividad))
        report.SetParameterValue("prmNombreComercial", EmpNombrecomercial)
        report.SetParameterValue("prmNombre", EmpNombre)
        report.SetParameterValue("prmDireccion", EmpDireccion)
        report.SetParameterValue("prmPoblacion", EmpPoblacion)
        report.SetParameterValue("prmContacto", EmpContacto)
        report.SetParameterValue("prmCif", EmpCif)
        report.SetParameterValue("prmNumero", FacNumero)
        report.SetParameterValue("prmFechaHora", FacFechaHora)
        report.SetParameterValue("codigoQr", ruta)
        report.SetParameterValue("prmTotalPagar", FormatNumber(TotalPagar))
        ' Cash handed over, change, user and footer have no value on this ticket, so they are
        ' passed as empty strings.
        report.SetParameterValue("prmEntregado", "")
        report.SetParameterValue("prmCambio", "")
        report.SetParameterValue("rptUsuario", "")

        report.SetParameterValue("rptPie", "")
        ' "Predeterminada" selects the system default printer from the module-level settings; any
        ' other value is used directly as a printer name.
        If rwEmpresa("tpvImpresora") = "Predeterminada" Then
            report.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        Else
            report.PrintOptions.PrinterName = rwEmpresa("tpvImpresora")
        End If
        report.PrintToPrinter(1, False, 0, 0)
    End Sub

    ''' <summary>
    ''' Prints a delivery-note ticket. It works like the invoice ticket but also loads the customer
    ''' row and prints the customer's name, address and tax id. Both Rows(0) lookups require the
    ''' delivery note and its customer to exist.
    ''' </summary>
    Friend Sub imprimirTiketAlbaran(idAlbaran As String, rwEmpresa As DataRow)
        Dim actividad As Integer = actividadPredefinida(rwEmpresa("id"))("id")
        Dim rwAlbaran = consultar("SELECT ing_albaranes.*, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.digitosNumAlbaran, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.seriealbaran FROM ing_albaranes JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades ON ing_albaranes.idactividad=" & USUARIOSERVIDOR & "_god_comun.empresa_actividades.id WHERE ing_albaranes.id=" & idAlbaran & "", bdEmpresaServer).Rows(0)
        Dim tbPartidas As DataTable = consultar("SELECT * FROM ing_albaranespartidas WHERE idalbaran=" & rwAlbaran("id") & "", bdEmpresaServer)
        Dim rwCliente As DataRow = consultar("SELECT * FROM ing_clientes WHERE id=" & rwAlbaran("idcliente") & "", bdEmpresaServer).Rows(0)

        Dim tbTotales As DataTable
        Dim ClienteNombre, Clientedireccion, ClientePoblacion, AlbNumero, AlbFechaHora As String
        Dim ClienteCif As Object
        Dim TotalPagar As Double

        ' Same per-VAT-rate totals as the invoice ticket, read from the delivery-note lines
        ' instead.
        tbTotales = consultar("SELECT SUM(total) base, ing_albaranespartidas.iva FROM ing_albaranespartidas WHERE idalbaran=" & idAlbaran & " GROUP BY iva", bdEmpresaServer)

        'creo el datable donde se calcula el iva
        Dim tbIvas As New DataTable("totales")
        tbIvas.Columns.Add("base")
        tbIvas.Columns.Add("tipoiva")
        tbIvas.Columns.Add("cuotaiva")
        tbIvas.Columns.Add("tipore")
        tbIvas.Columns.Add("cuotare")

        Dim rwIvas As DataRow = tbIvas.NewRow()

        For l As Integer = 0 To tbTotales.Rows.Count - 1
            Dim therow As DataRow = tbTotales.Rows(l)

            Dim base As Double = therow("base")
            Dim iva As Double = therow("iva")
            Dim cuotaiva As Double = (base * iva) / 100

            Dim recargo As Double
            ' The recargo flag comes from the delivery note itself. When it is unset, recargo
            ' stays 0 and both recargo columns print blank.
            If rwAlbaran("recargo") Then
                recargo = modEjecuciones.recargoValor(iva, formatoFechaDb(rwAlbaran("fecha")), 0)
            End If
            Dim cuotare As Double = (base * recargo) / 100

            rwIvas = tbIvas.NewRow
            If base <> 0 Then
                rwIvas("base") = FormatNumber(base)
            Else
                rwIvas("base") = ""
            End If
            If iva <> 0 Then
                rwIvas("tipoiva") = FormatNumber(iva)
            Else
                rwIvas("tipoiva") = ""
            End If
            If cuotaiva <> 0 Then
                rwIvas("cuotaiva") = FormatNumber(cuotaiva)
            Else
                rwIvas("cuotaiva") = ""
            End If
            If recargo <> 0 Then
                rwIvas("tipore") = FormatNumber(recargo)
            Else
                rwIvas("tipore") = ""
            End If

            If cuotare <> 0 Then
                rwIvas("cuotare") = FormatNumber(cuotare)
            Else
                rwIvas("cuotare") = ""
            End If

            tbIvas.Rows.Add(rwIvas)
        Next

        Dim EmpNombrecomercial, EmpNombre, EmpDireccion, EmpPoblacion, EmpContacto, EmpCif As String
        EmpNombrecomercial = rwEmpresa("nombrecomercial")
        EmpNombre = (rwEmpresa("nombre") & " " & rwEmpresa("apellido1") & " " & rwEmpresa("apellido2")).ToString.Trim

        EmpDireccion = ""
        If rwEmpresa("via") <> "" Then
            EmpDireccion &= rwEmpresa("via") & " "
        End If
        If rwEmpresa("direccion") <> "" Then
            EmpDireccion &= rwEmpresa("direccion") & " "
        End If
        If rwEmpresa("numero") <> "" Then
            EmpDireccion &= rwEmpresa("numero") & " "
        End If
        If rwEmpresa("escalera") <> "" Then
            EmpDireccion &= rwEmpresa("escalera") & " "
        End If
        If rwEmpresa("piso") <> "" Then
            EmpDireccion &= rwEmpresa("piso") & " "
        End If
        If rwEmpresa("puerta") <> "" Then
            EmpDireccion &= rwEmpresa("puerta") & " "
        End If

        EmpPoblacion = ""
        If rwEmpresa("codigopostal") <> "" Then
            EmpPoblacion &= rwEmpresa("codigopostal") & " "
        End If
        If rwEmpresa("poblacion") <> "" Then
            EmpPoblacion &= rwEmpresa("poblacion") & " "
        End If

        If rwEmpresa("provincia") <> "" Then
            EmpPoblacion &= "(" & rwEmpresa("provincia") & ") "
        End If

        EmpContacto = ""

        If rwEmpresa("telefono") <> "" Then
            EmpContacto &= "Tlf.: " & rwEmpresa("telefono") & " "
        End If
        If rwEmpresa("email") <> "" Then
            EmpContacto &= "Email: " & rwEmpresa("email") & " "
        End If

        EmpCif = rwEmpresa("cif")
        AlbNumero = rwAlbaran("numero")
        AlbFechaHora = rwAlbaran("fecha")
        Dim AlbHora As String = rwAlbaran("hora")

        ' Not trimmed, unlike the company name, so missing surnames leave trailing spaces.
        ClienteNombre = rwCliente("nombre") & " " & rwCliente("apellido1") & " " & rwCliente("apellido2")


        ' The customer address uses its own separators: via "C/", direccion "Mayor", numero "3",
        ' escalera "B", piso "2" and puerta "A" give "C/ Mayor, 3 Esc:B - 2A".
        Clientedireccion = ""
        If rwCliente("via") <> "" Then
            Clientedireccion = rwCliente("via")
        End If
        If rwCliente("direccion") <> "" Then
            Clientedireccion &= " " & rwCliente("direccion")
        End If
        If rwCliente("numero") <> "" Then
            Clientedireccion &= ", " & rwCliente("numero")
        End If
        If rwCliente("escalera") <> "" Then
            Clientedireccion &= " Esc:" & rwCliente("escalera")
        End If
        If rwCliente("piso") <> "" Then
            Clientedireccion &= " - " & rwCliente("piso")
        End If
        If rwCliente("puerta") <> "" Then
            Clientedireccion &= rwCliente("puerta")
        End If

        ' Gives "postcode town (province)", with no trailing space, unlike the company line.
        ClientePoblacion = ""
        If rwCliente("codigopostal") <> "" Then
            ClientePoblacion = rwCliente("codigopostal")
        End If
        If rwCliente("poblacion") <> "" Then
            ClientePoblacion &= " " & rwCliente("poblacion")
        End If
        If rwCliente("provincia") <> "" Then
            ClientePoblacion &= " (" & rwCliente("provincia") & ")"
        End If
        ClienteCif = rwCliente("cif")
        TotalPagar = rwAlbaran("total")

        Dim ruta As String = CarpetaDatos() & "\qrcode.jpg"

        Dim codigoQr As Bitmap = Nothing
        If codigoQr IsNot Nothing Then
            codigoQr.Save(ruta)
        End If

        Dim report As Object = New rptTiketAlbaran80Barras
        report.SetDataSource(tbPartidas)

        report.Subreports(0).SetDataSource(tbIvas)

        report.SetParameterValue("img", obtenerLogo(actividad))
        report.SetParameterValue("prmNombreComercial", EmpNombrecomercial)
        report.SetParameterValue("prmNombre", EmpNombre)
        report.SetParameterValue("prmDireccion", EmpDireccion)
        report.SetParameterValue("prmPoblacion", EmpPoblacion)
        report.SetParameterValue("prmContacto", EmpContacto)
        report.SetParameterValue("prmCif", EmpCif)
        report.SetParameterValue("prmNumero", AlbNumero)
        ' Date and time are joined with four spaces into a single field.
        report.SetParameterValue("prmFechaHora", AlbFechaHora & "    " & AlbHora)
        report.SetParameterValue("codigoQr", ruta)
        report.SetParameterValue("prmCliente", ClienteNombre)
        report.SetParameterValue("prmClienteDireccion", Clientedireccion)
        report.SetParameterValue("prmClientePoblacion", ClientePoblacion)
        report.SetParameterValue("prmClienteCif", ClienteCif)
        report.SetParameterValue("prmTotalPagar", FormatNumber(TotalPagar))
        report.SetParameterValue("prmEntregado", "")
        report.SetParameterValue("prmCambio", "")
        report.SetParameterValue("rptUsuario", "")

        report.SetParameterValue("rptPie", "")
        If rwEmpresa("tpvImpresora") = "Predeterminada" Then
            report.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        Else
            report.PrintOptions.PrinterName = rwEmpresa("tpvImpresora")
        End If
        report.PrintToPrinter(1, False, 0, 0)
    End Sub


    ''' <summary>
    ''' Prints a gift ticket for a delivery note. The company comes from the global RWEMPRESA and
    ''' the lines come from the caller's tbPartidas rather than the database. No tax breakdown or
    ''' totals are sent, and the footer names the active user.
    ''' </summary>
    Friend Sub imprimirTiketRegalo(idAlbaran As Integer, tbPartidas As DataTable)
        Dim actividad As Integer = actividadPredefinida(RWEMPRESA("id"))("id")
        Dim rwAlbaran = consultar("SELECT ing_albaranes.*, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.digitosNumAlbaran, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.seriealbaran FROM ing_albaranes JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades ON ing_albaranes.idactividad=" & USUARIOSERVIDOR & "_god_comun.empresa_actividades.id WHERE ing_albaranes.id=" & idAlbaran & "", bdEmpresaServer).Rows(0)

        Dim EmpNombrecomercial, EmpNombre, EmpDireccion, EmpPoblacion, EmpContacto, EmpCif As String
        EmpNombrecomercial = RWEMPRESA("nombrecomercial")
        EmpNombre = (RWEMPRESA("nombre") & " " & RWEMPRESA("apellido1") & " " & RWEMPRESA("apellido2")).ToString.Trim

        EmpDireccion = ""
        If RWEMPRESA("via") <> "" Then
            EmpDireccion &= RWEMPRESA("via") & " "
        End If
        If RWEMPRESA("direccion") <> "" Then
            EmpDireccion &= RWEMPRESA("direccion") & " "
        End If
        If RWEMPRESA("numero") <> "" Then
            EmpDireccion &= RWEMPRESA("numero") & " "
        End If
        If RWEMPRESA("escalera") <> "" Then
            EmpDireccion &= RWEMPRESA("escalera") & " "
        End If
        If RWEMPRESA("piso") <> "" Then
            EmpDireccion &= RWEMPRESA("piso") & " "
        End If
        If RWEMPRESA("puerta") <> "" Then
            EmpDireccion &= RWEMPRESA("puerta") & " "
        End If

        EmpPoblacion = ""
        If RWEMPRESA("codigopostal") <> "" Then
            EmpPoblacion &= RWEMPRESA("codigopostal") & " "
        End If
        If RWEMPRESA("poblacion") <> "" Then
            EmpPoblacion &= RWEMPRESA("poblacion") & " "
        End If

        If RWEMPRESA("provincia") <> "" Then
            EmpPoblacion &= "(" & RWEMPRESA("provincia") & ") "
        End If

        EmpContacto = ""

        If RWEMPRESA("telefono") <> "" Then
            EmpContacto &= "Tlf.: " & RWEMPRESA("telefono") & " "
        End If
        If RWEMPRESA("email") <> "" Then
            EmpContacto &= "Email: " & RWEMPRESA("email") & " "
        End If

        EmpCif = RWEMPRESA("cif")
        Dim AlbNumero As String = rwAlbaran("numero")
        Dim AlbFechaHora As String = rwAlbaran("fecha")
        Dim AlbHora As String = ""
        ' A null hora prints as nothing after the date.
        If Not IsDBNull(rwAlbaran("hora")) Then
            AlbHora = rwAlbaran("hora")
        End If

        Dim ruta As String = CarpetaDatos() & "\qrcode"

        Dim codigoQr As Bitmap = Nothing
        If codigoQr IsNot Nothing Then
            codigoQr.Save(ruta)
        End If

        Dim report As Object = New rptTiketRegalo80Barras
        report.SetDataSource(tbPartidas)

        report.SetParameterValue("img", obtenerLogo(actividad))
        report.SetParameterValue("prmNombreComercial", EmpNombrecomercial)
        report.SetParameterValue("prmNombre", EmpNombre)
        report.SetParameterValue("prmDireccion", EmpDireccion)
        report.SetParameterValue("prmPoblacion", EmpPoblacion)
        report.SetParameterValue("prmContacto", EmpContacto)
        report.SetParameterValue("prmCif", EmpCif)
        report.SetParameterValue("prmNumero", AlbNumero)
        report.SetParameterValue("prmFechaHora", AlbFechaHora & "    " & AlbHora)
        report.SetParameterValue("codigoQr", ruta)

        ' The active user's nombre is printed after the fixed "Le atendio" text.
        report.SetParameterValue("rptUsuario", "Le atendio " & RWUSUARIOACTIVO("nombre"))

        report.SetParameterValue("rptPie", "")
        If RWEMPRESA("tpvImpresora") = "Predeterminada" Then
            report.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        Else
            report.PrintOptions.PrinterName = RWEMPRESA("tpvImpresora")
        End If
        report.PrintToPrinter(1, False, 0, 0)
    End Sub

    ''' <summary>
    ''' Does nothing when the company's tpvSecuencia setting is empty. Otherwise each
    ''' comma-separated number becomes one character, so "65,66" gives "AB", and the string is sent
    ''' to the ticket printer twice through clsAbrirCajon.
    ''' </summary>
    Friend Sub abrirPortamonedas()
        If Not (RWEMPRESA("tpvSecuencia") = "") Then
            Dim secuencia As String = RWEMPRESA("tpvSecuencia")
            Dim impresoraSecuencia As String = impresorapredeterminada.PrinterName
            ' Uses the same printer choice as the tickets: the system default for
            ' "Predeterminada", otherwise the configured name.
            If RWEMPRESA("tpvImpresora") <> "Predeterminada" Then
                impresoraSecuencia = RWEMPRESA("tpvImpresora")
            End If
            Dim PrintDialogObj As New PrintDialog
            Dim cadena As String
            Dim vSecuencia() As String = secuencia.Split(",")
            For Each valor In vSecuencia
                ' cadena starts as Nothing, which string concatenation treats as empty. Each piece
                ' must convert to a number, so a non-numeric or blank entry, such as one left by a
                ' trailing comma, makes Chr throw.
                cadena += Chr(valor)
            Next

            PrintDialogObj.PrinterSettings = New PrinterSettings()
            For veces As Integer = 1 To 2
                clsAbrirCajon.SendStringToPrinter(impresoraSecuencia, cadena)
            Next
        End If
    End Sub


End Module
