''' <summary>
''' Loads one alm_productos row into the form, lets the user edit its references, group, concept,
''' unit, prices, margins, discount, IVA and retention, and writes it back with tipo 'Material'.
''' cargardatos reads the row whose id is in lbId. gravar validates the form, joins the reference
''' list into one ";" string, and runs an UPDATE when lbId holds an id or an INSERT when it is
''' blank. It then hands control to enviarDatos, which acts according to lbDestino. The price,
''' margin and discount boxes share handlers that filter keys, turn "." into ",", reformat on
''' leaving and recompute the totals through calcularPartida. The IVA and retention combos keep
''' lbtipoIva and lbTipoRetencion holding type codes, and those codes, not the percentages shown,
''' are what gravar stores.
''' </summary>
Public Class frmEditarMaterial


    ''' <summary>
    ''' Rows(0) throws when no row has the id in lbId, so lbId must hold an existing id before this
    ''' runs. Zero prices, margins and discount leave their boxes untouched, so they appear blank,
    ''' and gravar reads blank back as 0.
    ''' </summary>
    Public Sub cargardatos()
        Dim tablaProductos As DataTable
        Dim fila As DataRow

        tablaProductos = modConexionServer.consultar("SELECT * FROM alm_productos WHERE id= " & lbId.Text & "", modConexionServer.bdEmpresaServer)
        fila = tablaProductos.Rows(0)

        ' Referencia múltiple
        Dim ref As String() = fila("referencia").ToString().Split(";")
        ' Split returns at least one element, so this block always runs for a non-null value.
        If ref.Length > 0 Then
            Dim referencia As String = ""
            For u As Integer = 0 To ref.Length - 1
                ' Each part is compared only with the previous part kept. "A;A;B" adds A and B,
                ' but "A;B;A" adds A, B and A. An empty first part equals the starting "" and is
                ' skipped.
                If referencia <> ref(u) Then
                    referencia = ref(u)
                    txtReferencia.Items.Add(referencia)
                End If
            Next
            ' The first stored part becomes the visible text, and gravar puts the visible text
            ' first again when it saves.
            txtReferencia.Text = ref(0)
        End If

        If Not IsDBNull(fila("grupo")) Then
            txtGrupo.Text = CStr(fila("grupo"))
        End If

        txtConcepto.Text = CStr(fila("concepto"))
        txtCalculo.Text = CStr(fila("unidad"))
        ' The default formatting here covers a zero price, which the block below leaves alone.
        txtPrecio.Text = FormatNumber(fila("precio"), -1, , , )

        Dim p As Double = fila("precio")
        If p <> 0 Then
            ' The choice depends on the last character of the raw double. 10 gives "10", which
            ' ends in "0", so it keeps the default digits. 12.5 ends in "5", so it gets three
            ' decimals, as in 12,500.
            If p.ToString.Substring(p.ToString.Length - 1) = "0" Then
                txtPrecio.Text = FormatNumber(fila("precio"), -1, , , )
            Else
                txtPrecio.Text = FormatNumber(fila("precio"), 3, , , )
            End If
        End If

        If fila("margen") <> 0 Then txtMargenPrecio.Text = FormatNumber(fila("margen"), -1, , , )

        If fila("precio1") <> 0 Then txtPrecio1.Text = FormatNumber(fila("precio1"), -1, , , )
        If fila("margen1") <> 0 Then txtMargenPrecio1.Text = FormatNumber(fila("margen1"), -1, , , )
        If fila("precio2") <> 0 Then txtPrecio2.Text = FormatNumber(fila("precio2"), -1, , , )
        If fila("margen2") <> 0 Then txtMargenPrecio2.Text = FormatNumber(fila("margen2"), -1, , , )
        If fila("precio3") <> 0 Then txtPrecio3.Text = FormatNumber(fila("precio3"), -1, , , )
        If fila("margen3") <> 0 Then txtMargenPrecio3.Text = FormatNumber(fila("margen3"), -1, , , )
        If fila("precio4") <> 0 Then txtPrecio4.Text = FormatNumber(fila("precio4"), -1, , , )
        If fila("margen4") <> 0 Then txtMargenPrecio4.Text = FormatNumber(fila("margen4"), -1, , , )
        If fila("precio5") <> 0 Then txtPrecio5.Text = FormatNumber(fila("precio5"), -1, , , )
        If fila("margen5") <> 0 Then txtMargenPrecio5.Text = FormatNumber(fila("margen5"), -1, , , )
        If fila("precio6") <> 0 Then txtPrecio6.Text = FormatNumber(fila("precio6"), -1, , , )
        If fila("margen6") <> 0 Then txtMargenPrecio6.Text = FormatNumber(fila("margen6"), -1, , , )

        If fila("dto") <> 0 Then txtDto.Text = FormatNumber(fila("dto"), -1, , , )


        ' txtIva receives whatever modEjecuciones.ivaValor returns for the stored tipoiva and
        ' today's date. calcularPartida and the "+" key both read this text as a percentage.
        txtIva.Text = modEjecuciones.ivaValor(fila("tipoiva"), formatoFechaDb(Date.Now.ToShortDateString))

        ' A null tiporetencion leaves txtRet as it was.
        If Not IsDBNull(fila("tiporetencion")) Then txtRet.Text = modEjecuciones.retencionValor(fila("tiporetencion"), formatoFechaDb(Date.Now))
        txtAviso.Value = fila("avisoEscaso")

        ' The TextChanged handlers already ran while the prices were filled in, but txtIva was
        ' still unset then, so the totals are recomputed here with the IVA included.
        calcularPartida()
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub

    ''' <summary>
    ''' Stops without saving when the reference or the concept is empty. Otherwise it saves and then
    ''' calls enviarDatos, which may clear or dispose the form.
    ''' </summary>
    Public Sub gravar()

        If txtReferencia.Text = "" Then
            MsgBox("Es necesario que ponga la Referencia", vbInformation, "Aviso")
            txtReferencia.Focus()
            Exit Sub
        End If

        If txtConcepto.Text = "" Then
            MsgBox("Es necesario que ponga el Concepto", vbInformation, "Aviso")
            txtConcepto.Focus()
            Exit Sub
        End If

        ' The visible reference goes first, and every list item that differs from it is appended
        ' after ";". With text "B" and items A, B, C the result is "B;A;C".
        Dim Xreferencia As String = txtReferencia.Text

        'Referencias multiples
        If txtReferencia.Items.Count > 0 Then
            For m As Integer = 0 To txtReferencia.Items.Count - 1 Step 1
                If Xreferencia <> txtReferencia.Items(m) Then
                    If Xreferencia <> "" Then Xreferencia &= ";"
                    Xreferencia &= txtReferencia.Items.Item(m)
                End If
            Next
        End If
        'Fin referencias multiples        

        Dim bmargenPrecio, b1precio1, b1margen1, b1precio2, b1margen2, b1precio3, b1margen3, b1precio4, b1margen4, b1precio5, b1margen5, b1precio6, b1margen6, bDto As Double

        ' Blank boxes stay at 0. Filled ones go through CDbl under the current culture.
        If txtMargenPrecio.Text <> "" Then bmargenPrecio = CDbl(txtMargenPrecio.Text)
        If txtPrecio1.Text <> "" Then b1precio1 = CDbl(txtPrecio1.Text)
        If txtMargenPrecio1.Text <> "" Then b1margen1 = CDbl(txtMargenPrecio1.Text)
        If txtPrecio2.Text <> "" Then b1precio2 = CDbl(txtPrecio2.Text)
        If txtMargenPrecio2.Text <> "" Then b1margen2 = CDbl(txtMargenPrecio2.Text)
        If txtPrecio3.Text <> "" Then b1precio3 = CDbl(txtPrecio3.Text)
        If txtMargenPrecio3.Text <> "" Then b1margen3 = CDbl(txtMargenPrecio3.Text)
        If txtPrecio4.Text <> "" Then b1precio4 = CDbl(txtPrecio4.Text)
        If txtMargenPrecio4.Text <> "" Then b1margen4 = CDbl(txtMargenPrecio4.Text)
        If txtPrecio5.Text <> "" Then b1precio5 = CDbl(txtPrecio5.Text)
        If txtMargenPrecio5.Text <> "" Then b1margen5 = CDbl(txtMargenPrecio5.Text)
        If txtPrecio6.Text <> "" Then b1precio6 = CDbl(txtPrecio6.Text)
        If txtMargenPrecio6.Text <> "" Then b1margen6 = CDbl(txtMargenPrecio6.Text)
        If txtDto.Text <> "" Then bDto = CDbl(txtDto.Text)

        ' An IVA type that was never picked is saved as "EXENTO".
        If lbtipoIva.Text = "" Then lbtipoIva.Text = "EXENTO"

        ' A non-empty lbId means the row already exists. Reference, group, concept and unit go in
        ' as @p0 to @p3 after the connection argument. The numbers go through formatoDecimalDb,
        ' and sincronizado is stamped with the current time.
        If lbId.Text <> "" Then
            modConexionServer.execSql("UPDATE alm_productos SET referencia=@p0, grupo= @p1, concepto=@p2,  tipo='Material', unidad=@p3,  precio='" & formatoDecimalDb(txtPrecio.Text) & "', margen='" & formatoDecimalDb(bmargenPrecio) & "', precio1='" & formatoDecimalDb(b1precio1) & "', margen1='" & formatoDecimalDb(b1margen1) & "', precio2='" & formatoDecimalDb(b1precio2) & "', margen2='" & formatoDecimalDb(b1margen2) & "', precio3='" & formatoDecimalDb(b1precio3) & "', margen3='" & formatoDecimalDb(b1margen3) & "', precio4='" & formatoDecimalDb(b1precio4) & "', margen4='" & formatoDecimalDb(b1margen4) & "', precio5='" & formatoDecimalDb(b1precio5) & "', margen5='" & formatoDecimalDb(b1margen5) & "', precio6='" & formatoDecimalDb(b1precio6) & "', margen6='" & formatoDecimalDb(b1margen6) & "', dto='" & formatoDecimalDb(bDto) & "', tipoiva='" & lbtipoIva.Text & "', tiporetencion='" & lbTipoRetencion.Text & "', avisoEscaso='" & txtAviso.Value & "', sincronizado='" & formatoFechaHoraDb(Date.Now) & "'  WHERE id=" & lbId.Text & "", bdEmpresaServer, Xreferencia, txtGrupo.Text, txtConcepto.Text, txtCalculo.Text)
        Else
            ' Price comes from the raw txtPrecio text, as in the UPDATE. lbId is not filled in
            ' afterwards, so enviarDatos still sees a blank id.
            modConexionServer.execSql("INSERT INTO alm_productos (referencia, grupo, concepto, tipo, unidad, precio, margen, precio1, margen1, precio2, margen2, precio3, margen3, precio4, margen4, precio5, margen5, precio6, margen6, dto, tipoiva, tiporetencion, avisoEscaso, sincronizado) VALUES (@p0, @p1, @p2,  'Material', @p3, '" & formatoDecimalDb(txtPrecio.Text) & "', '" & formatoDecimalDb(bmargenPrecio) & "', '" & formatoDecimalDb(b1precio1) & "', '" & formatoDecimalDb(b1margen1) & "', '" & formatoDecimalDb(b1precio2) & "', '" & formatoDecimalDb(b1margen2) & "', '" & formatoDecimalDb(b1precio3) & "', '" & formatoDecimalDb(b1margen3) & "', '" & formatoDecimalDb(b1precio4) & "', '" & formatoDecimalDb(b1margen4) & "', '" & formatoDecimalDb(b1precio5) & "', '" & formatoDecimalDb(b1margen5) & "', '" & formatoDecimalDb(b1precio6) & "', '" & formatoDecimalDb(b1margen6) & "', '" & formatoDecimalDb(bDto) & "', '" & lbtipoIva.Text & "', '" & lbTipoRetencion.Text & "', '" & txtAviso.Value & "', '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer, Xreferencia, txtGrupo.Text, txtConcepto.Text, txtCalculo.Text)
        End If

        enviarDatos()
    End Sub

    ''' <summary>
    ''' Adds each distinct non-null group to the autocomplete source for txtGrupo, sorted by the
    ''' query. Nothing is cleared first.
    ''' </summary>
    Friend Sub cargarGrupos()
        Dim g As DataTable
        g = modConexionServer.consultar("SELECT grupo FROM alm_productos GROUP BY grupo ORDER BY grupo", modConexionServer.bdEmpresaServer)
        For u As Integer = 0 To g.Rows.Count - 1
            If Not IsDBNull(g.Rows(u)("grupo")) Then
                txtGrupo.AutoCompleteCustomSource.Add(CStr(g.Rows(u)("grupo")))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Enter saves the record. "+" replaces the box's value with the result of cambiarPrecioSinIva,
    ''' using the current IVA and retention percentages, with blanks counted as 0.
    ''' </summary>
    Private Sub txtPrecio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPrecio.KeyPress, txtPrecio5.KeyPress, txtPrecio4.KeyPress, txtPrecio6.KeyPress, txtPrecio3.KeyPress, txtPrecio2.KeyPress, txtPrecio1.KeyPress, txtMargenPrecio.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If

        'Sumar IVA al precio pulsando la tecla +
        If e.KeyChar = "+" Then
            Dim sender_txtprecio As TextBox = CType(sender, TextBox)
            e.Handled = True
            Dim xprecio As Double = 0
            If sender_txtprecio.Text <> "" Then xprecio = CDbl(sender_txtprecio.Text)
            Dim xPorIva As Double = 0
            If txtIva.Text <> "" Then xPorIva = CDbl(txtIva.Text)
            Dim xPorRet As Double = 0
            If txtRet.Text <> "" Then xPorRet = CDbl(txtRet.Text)
            Dim PrecioConIva As Double = cambiarPrecioSinIva(xprecio, xPorIva, xPorRet)

            ' The result is formatted to three decimals first. A string such as "12,100", ending
            ' in "0", is reformatted with the default digits, while "12,345" keeps its three.
            Dim PrecioSinIva As String = FormatNumber(PrecioConIva, 3, , , )
            If PrecioSinIva.ToString.Substring(PrecioSinIva.ToString.Length - 1) = "0" Then
                sender_txtprecio.Text = FormatNumber(PrecioSinIva, -1, , , )
            Else
                sender_txtprecio.Text = FormatNumber(PrecioSinIva, 3, , , )
            End If
        End If

        ' The "." is dropped and "," is sent as a new keystroke, which this handler then lets
        ' through.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        ' Any other character is cleared, and so are Enter and "+", which were already dealt with
        ' above.
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' With an empty lbDestino, a new product clears the form and reloads frmListaProductos so
    ''' another can be entered, and an existing one closes the form. "editarfactura" passes the main
    ''' reference back to frmEditarFactura and calls productoReferencia on it before closing.
    ''' </summary>
    Public Sub enviarDatos()
        Select Case lbDestino.Text
            Case ""
                If lbId.Text = "" Then 'Si el campo ID esta vacio silnifica que se ha editado desde presupuesto
                    limpiar()
                    txtReferencia.Focus()
                    frmListaProductos.cargarListado() 'lista
                Else
                    Me.Dispose()
                End If

            Case "editarfactura"
                With frmEditarFactura
                    .txtReferenciaPartida.Text = txtReferencia.Text
                    .productoReferencia()
                    Me.Dispose()
                End With
            Case "editarCompra"
                Me.Dispose()
            Case "editarCompraMecanica"
                Me.Dispose()
        End Select
    End Sub

    ''' <summary>
    ''' Only the id, reference text, concept, unit (reset to "Uds.") and base price are reset.
    ''' Reference items, group, tiers, margins, discount and the tax combos keep their values.
    ''' </summary>
    Public Sub limpiar()
        lbId.Text = ""
        txtReferencia.Text = ""
        txtConcepto.Text = ""
        txtCalculo.Text = "Uds."
        txtPrecio.Text = ""
    End Sub

    ''' <summary>
    ''' Applies only to new products. It looks for a row with the same reference and papelera=0,
    ''' doubling single quotes in the text, and clears the box on a match.
    ''' </summary>
    Private Sub txtReferencia_LostFocus(sender As Object, e As EventArgs)
        If lbId.Text = "" Then
            If modConexionServer.consultar("SELECT * FROM alm_productos WHERE referencia='" & txtReferencia.Text.Replace("'", "''") & "'  AND papelera=0", modConexionServer.bdEmpresaServer).Rows.Count <> 0 Then
                MsgBox("Ya existe un producto con esta misma Referencia", vbExclamation, "Referencia duplicada")
                txtReferencia.Text = ""
                txtReferencia.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Disposes the form on any close, so the next use needs a new instance.
    ''' </summary>
    Private Sub frmEditarProducto_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Places pnMaterial under pnGrupo, fits gbMaterial to it with 5 pixels to spare, adds 50 to
    ''' the form height and puts btnAceptar 20 pixels above the group's bottom.
    ''' </summary>
    Private Sub frmEditarProducto_Load(sender As Object, e As EventArgs) Handles Me.Load
        pnMaterial.Top = pnGrupo.Top + pnGrupo.Height
        pnGrupo.Visible = True
        gbMaterial.Height = pnMaterial.Top + pnMaterial.Height + 5

        Me.Height = gbMaterial.Top + gbMaterial.Height + 50
        btnAceptar.Top = gbMaterial.Top + gbMaterial.Height - 20
    End Sub
    ''' <summary>
    ''' Both combos are filled for today's date, matching the date that the lookups in cargardatos
    ''' and the SelectedIndexChanged handlers use.
    ''' </summary>
    Public Sub cargarIvasRetenciones()
        CargarComboIvas(txtIva, Date.Now, "")
        CargarComboRetenciones(txtRet, Date.Now)
    End Sub

    ''' <summary>
    ''' Keeps lbtipoIva holding the type code for the chosen percentage, and gravar writes that code
    ''' to tipoiva.
    ''' </summary>
    Private Sub txtIva_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtIva.SelectedIndexChanged
        lbtipoIva.Text = modEjecuciones.ivaTipo(txtIva.Text, formatoFechaDb(Date.Now))
    End Sub

    Private Sub txtRet_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtRet.SelectedIndexChanged
        lbTipoRetencion.Text = modEjecuciones.retencionTipo(txtRet.Text, formatoFechaDb(Date.Now))
    End Sub

    ''' <summary>
    ''' Uses the same last-character rule as cargardatos: 7 becomes 7,000 and 10 keeps the default
    ''' digits. CDbl throws if the text is not a number.
    ''' </summary>
    Private Sub txtPrecio_LostFocus(sender As Object, e As EventArgs) Handles txtPrecio.LostFocus, txtDto.LostFocus, txtPrecio6.LostFocus, txtPrecio5.LostFocus, txtMargenPrecio6.LostFocus, txtMargenPrecio5.LostFocus, txtPrecio4.LostFocus, txtMargenPrecio4.LostFocus, txtPrecio3.LostFocus, txtMargenPrecio3.LostFocus, txtPrecio1.LostFocus, txtPrecio2.LostFocus, txtMargenPrecio1.LostFocus, txtMargenPrecio2.LostFocus, txtMargenPrecio.LostFocus
        Dim p As TextBox = CType(sender, TextBox)
        If p.Text <> "" Then
            Dim d As Double = CDbl(p.Text)
            If d.ToString.Substring(d.ToString.Length - 1) = "0" Then
                p.Text = FormatNumber(p.Text, -1, , , )
            Else
                p.Text = FormatNumber(p.Text, 3, , , )
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same Enter, decimal and character handling as the price boxes, but without the "+"
    ''' conversion.
    ''' </summary>
    Private Sub txtPv_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If

        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Allows only digits and backspace, so no decimals or sign, and Enter saves.
    ''' </summary>
    Private Sub txtPromoCondicion_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If

        If InStr(1, "0123456789" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Same rule as txtPromoCondicion_KeyPress: only whole numbers can be typed.
    ''' </summary>
    Private Sub txtPromoGratis_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If

        If InStr(1, "0123456789" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Same filter as the price boxes, with no "+" conversion for the discount.
    ''' </summary>
    Private Sub txtDto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDto.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If

        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Margins and tiers 1 to 6 also trigger this, although calcularPartida uses only price,
    ''' discount and IVA.
    ''' </summary>
    Private Sub txtPrecio_TextChanged(sender As Object, e As EventArgs) Handles txtPrecio.TextChanged, txtMargenPrecio.TextChanged, txtPrecio2.TextChanged, txtPrecio3.TextChanged, txtPrecio4.TextChanged, txtPrecio5.TextChanged, txtPrecio6.TextChanged, txtMargenPrecio2.TextChanged, txtMargenPrecio3.TextChanged, txtMargenPrecio4.TextChanged, txtMargenPrecio5.TextChanged, txtMargenPrecio6.TextChanged, txtPrecio1.TextChanged, txtMargenPrecio1.TextChanged, txtDto.TextChanged
        calcularPartida()
    End Sub

    ''' <summary>
    ''' Works on a quantity of 1. Price 100 with a 10% discount gives a subtotal of 90, plus 21% IVA
    ''' of 18.9, for a total of 108.9. A zero result shows as blank. Price and discount are guarded
    ''' by IsNumeric, but txtIva goes straight to CDbl.
    ''' </summary>
    Public Sub calcularPartida()

        Dim xcantidad As Double = 1
        Dim xprecio As Double
        Dim xdto As Double

        If IsNumeric(txtPrecio.Text) Then xprecio = CDbl(txtPrecio.Text)
        If IsNumeric(txtDto.Text) Then xdto = CDbl(txtDto.Text)

        Dim xbase = xprecio * xcantidad
        Dim xBaseCondto As Double = xbase - ((xbase * xdto) / 100)
        Dim xImporteIva As Double
        If txtIva.Text <> "" Then xImporteIva = CDbl(txtIva.Text)
        Dim xImporteSinIva As Double = xBaseCondto * (xImporteIva / 100)
        Dim xPartidaConIva As Double = xBaseCondto + xImporteSinIva

        If xBaseCondto <> 0 Then
            txtSubTotalPartida.Text = FormatNumber(xBaseCondto, -1, , , )
        Else
            txtSubTotalPartida.Text = ""
        End If
        If xPartidaConIva <> 0 Then
            txtTotalPartida.Text = FormatNumber(xPartidaConIva, -1, , , )
        Else
            txtTotalPartida.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Enter in the group box saves, with no character filtering.
    ''' </summary>
    Private Sub txtGrupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGrupo.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Delete takes the selected reference out of the list that gravar joins with ";".
    ''' </summary>
    Private Sub txtReferencia_KeyDown(sender As Object, e As KeyEventArgs) Handles txtReferencia.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                eliminarReferencia()
        End Select
    End Sub
    ''' <summary>
    ''' The text is cleared as well, so gravar refuses to save until a reference is typed or picked
    ''' again.
    ''' </summary>
    Private Sub eliminarReferencia()
        If txtReferencia.SelectedIndex >= 0 Then
            txtReferencia.Items.RemoveAt(txtReferencia.SelectedIndex)
            txtReferencia.Text = ""
        End If
    End Sub
End Class
