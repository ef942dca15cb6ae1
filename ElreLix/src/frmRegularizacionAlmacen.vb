''' <summary>
''' Builds a list of stock adjustment lines in a ListView and, when the form closes, saves them to
''' the database as one purchase header plus one product row per line. An edit panel is shown over
''' the list, where a reference is looked up by pressing Enter or through the product picker. The
''' lookup fills the product id, description and current stock (purchases minus sales). The counted
''' quantity minus that stock gives the adjustment. Accepting appends a new row, or overwrites the
''' row whose index is in lbFila. On closing, rows are inserted in list order and then
''' inventario("Compra") runs.
''' </summary>
Public Class frmRegularizacionAlmacen
  Private Sub btnAñadir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAñadir.Click
    pnEditarPartida.Top = 0
    pnEditarPartida.Visible = True
    limpiarPartida()
    ' The list moves from 41 down to 61 and shrinks from 492 to 472, so its bottom edge stays at
    ' 533 while the panel covers the top; it is disabled so the selection cannot change during
    ' editing.
    lvListado.Top = 61
    lvListado.Height = 472
    lvListado.Enabled = False
    txtReferencia.Select()
  End Sub

  ''' <summary>
  ''' lbIdProducto doubles as the "product chosen" flag checked by modificar and gravar; txtStock is
  ''' left as is.
  ''' </summary>
  Sub limpiarPartida()
    lbIdProducto.Text = ""
    txtReferencia.Text = ""
    txtConcepto.Text = ""
    txtCantidad.Text = ""
    txtRegularizacion.Text = ""
  End Sub

  Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
    modificar()
  End Sub

  Public Sub modificar()
    ' Editing needs a product already loaded into the panel fields.
    If lbIdProducto.Text = "" Then
      MsgBox("Seleccione el producto a regularizar", MsgBoxStyle.Information, "Aviso")
      Exit Sub
    End If
    pnEditarPartida.Top = 0
    pnEditarPartida.Visible = True
    lvListado.Top = 61
    lvListado.Height = 472
    lvListado.Enabled = False
    txtReferencia.Select()
  End Sub


  Private Sub txtFecha_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFecha.LostFocus
    txtFecha.Text = formatoCortoFecha(txtFecha.Text, Date.Now.Year)
  End Sub

  Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
    ' Restores the list to 41/492, the same 533 bottom edge used in btnAñadir_Click.
    lvListado.Top = 41
    lvListado.Height = 492
    lvListado.Enabled = True
    pnEditarPartida.Visible = False
  End Sub

  Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
    gravar()
  End Sub

  Public Sub gravar()
    ' Returns without a message when no product is loaded or the quantity cannot be parsed.
    If lbIdProducto.Text = "" OrElse Not IsNumeric(txtCantidad.Text) Then Exit Sub
    ' An empty lbFila means a new row; otherwise it holds the index of the row to overwrite.
    If lbFila.Text = "" Then
      With lvListado
        ' Column order is id, reference, concept, quantity, stock, adjustment; guardar reads the
        ' id from Text and the adjustment from SubItems(5).
        .Items.Add(lbIdProducto.Text)
        .Items(.Items.Count - 1).SubItems.Add(txtReferencia.Text)
        .Items(.Items.Count - 1).SubItems.Add(txtConcepto.Text)
        .Items(.Items.Count - 1).SubItems.Add(FormatNumber(txtCantidad.Text))
        .Items(.Items.Count - 1).SubItems.Add(FormatNumber(txtStock.Text))
        .Items(.Items.Count - 1).SubItems.Add(FormatNumber(txtRegularizacion.Text))
      End With
      txtReferencia.Select()
    Else
      Dim fila As Integer = CInt(lbFila.Text)
      With lvListado
        .Items(fila).Text = lbIdProducto.Text
        .Items(fila).SubItems(1).Text = txtReferencia.Text
        .Items(fila).SubItems(2).Text = txtConcepto.Text
        .Items(fila).SubItems(3).Text = FormatNumber(txtCantidad.Text)
        .Items(fila).SubItems(4).Text = FormatNumber(txtStock.Text)
        .Items(fila).SubItems(5).Text = FormatNumber(txtRegularizacion.Text)
      End With
      ' Only an overwrite closes the panel; a new row keeps it open for the next entry.
      lvListado.Top = 41
      lvListado.Height = 492
      lvListado.Enabled = True
      pnEditarPartida.Visible = False
    End If
    limpiarPartida()
    txtReferencia.Select()
  End Sub

  Private Sub txtReferencia_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtReferencia.KeyPress
    If e.KeyChar = ChrW(13) Then
      e.Handled = True
      productoReferencia(txtReferencia.Text, True)
      Me.Refresh()
      ' Repaints and pauses 300 ms so the looked-up values show before input continues.
      System.Threading.Thread.Sleep(300)
    End If
  End Sub

  Friend Sub productoReferencia(referencia As String, foco As Boolean)
    If referencia <> "" Then
      ' Matches the reference anywhere in the text and uses only the first row returned; the LEFT
      ' JOIN gives a null stock for a product with no inventory row.
      Dim dt As DataTable = consultar("SELECT alm_productos.id, alm_productos.referencia, alm_productos.concepto, (alm_inventario.compras-alm_inventario.ventas) stock FROM alm_productos LEFT JOIN alm_inventario ON alm_productos.id=alm_inventario.idproducto WHERE alm_productos.referencia Like'%" & referencia.Replace("'", "''") & "%' AND alm_productos.papelera=0", bdEmpresaServer)
      If dt.Rows.Count > 0 Then
        lbIdProducto.Text = dt.Rows(0).Item("id")
        txtConcepto.Text = dt.Rows(0).Item("concepto")
        If Not IsDBNull(dt.Rows(0).Item("stock")) Then
          txtStock.Text = FormatNumber(dt.Rows(0).Item("stock"))
        Else
          txtStock.Text = FormatNumber(0)
        End If
        If foco Then
          txtCantidad.Select()
        End If
      Else
        lbIdProducto.Text = ""
        txtConcepto.Text = ""
        txtStock.Text = FormatNumber(0)
      End If
    End If
  End Sub

  Private Sub txtReferencia_TextChanged(sender As Object, e As EventArgs) Handles txtReferencia.TextChanged

  End Sub

  Private Sub txtCantidad_TextChanged(sender As Object, e As EventArgs) Handles txtCantidad.TextChanged
    calcularRegularizacion()
  End Sub

  ''' <summary>
  ''' Example: quantity 10 and stock 12 give -2. A non-numeric quantity counts as 0, and this runs
  ''' only when the quantity changes.
  ''' </summary>
  Private Sub calcularRegularizacion()
    Dim cantidad As Double
    If IsNumeric(txtCantidad.Text) Then
      cantidad = CDbl(txtCantidad.Text)
    End If
    Dim stock As Double
    If txtStock.Text <> "" Then
      stock = CDbl(txtStock.Text)
    End If
    txtRegularizacion.Text = FormatNumber(cantidad - stock)
  End Sub

  Private Sub txtCantidad_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCantidad.KeyPress
    If e.KeyChar = ChrW(13) Then
      gravar()
      e.Handled = True
    End If
    ' A typed period is swallowed and a comma is sent in its place, so the comma is the decimal
    ' separator entered.
    If e.KeyChar = "." Then
      e.Handled = True
      SendKeys.Send(",")
    End If
    ' Any key other than digits, period, comma, minus and backspace is cancelled, including Enter
    ' after gravar has run.
    If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
      e.KeyChar = Chr(0)
    End If
  End Sub

  Private Sub frmRegularizacionAlmacen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
    ' Every close path saves the list before the form is disposed.
    guardar()
    Me.Dispose()
  End Sub

  Private Sub guardar()
    ' An empty list writes nothing.
    If lvListado.Items.Count <> 0 Then
      frmProgreso.Show()
      Dim fecha As String = formatoFechaDb(txtFecha.Text)
      Dim numero As String = 0
      Dim tercero As Integer = 0
      Dim subcuentaGasto As Integer = actividadPredefinida(RWEMPRESA("id"))(0)
      Dim sql As String = "INSERT INTO gast_compras (idtipocompra, fecha, numero, serie, idproveedor,  sincronizado) VALUES " &
      "(0, '" & fecha & "', '" & numero & "', '', " & tercero & ", '" & formatoFechaHoraDb(Date.Now) & "')"
      execSql(sql, bdEmpresaServer)
      ' The new purchase's id is taken as the highest id in gast_compras.
      Dim dCompra As DataTable = consultar("SELECT Max(id) AS Maxid FROM gast_compras", bdEmpresaServer)
      Dim idCompra As Integer = dCompra.Rows(0).Item("Maxid")
      For i As Integer = 0 To lvListado.Items.Count - 1
        Dim idProducto As Integer = lvListado.Items(i).Text
        Dim regularizacion, cantidad As Double
        ' An empty adjustment cell is saved as 0.
        If lvListado.Items(i).SubItems(5).Text <> "" Then regularizacion = lvListado.Items(i).SubItems(5).Text Else regularizacion = 0
        sql = "INSERT INTO gast_compras_productos (orden, idcompra, idproducto, cantidad) VALUES " &
                    "(" & i & ", " & idCompra & ", " & idProducto & ",  '" & formatoDecimalDb(regularizacion) & "')"
        execSql(sql, bdEmpresaServer)
        frmProgreso.progreso(i)
      Next
      ' Runs once, after all product rows are inserted.
      inventario("Compra")
      frmProgreso.Close()
    End If
  End Sub

  Private Sub btnBuscarPartida_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscarPartida.Click
    buscarPartida()
  End Sub

  Private Sub buscarPartida()
    With frmListaProductos
      ' The target marker and the comma-separated tab list, built from the company's materials and
      ' machinery flags, configure the picker before it opens modally.
      .lbDestino.Text = "regularizacionAlmacen"
      Dim tabActivos As String = ""
      If RWEMPRESA("almMateriales") Then tabActivos = tabActivos & "tpMateriales"
      If RWEMPRESA("almMaquinaria") Then
        If tabActivos <> "" Then tabActivos = tabActivos & ","
        tabActivos = tabActivos & "tpMaquinaria"
      End If
      .tabActivos(tabActivos)
      .cargarGrupos()
      .cargarListado()
      .ShowDialog()
      ' Re-runs the lookup on whatever txtReferencia holds once the dialog closes.
      productoReferencia(txtReferencia.Text, True)
    End With
  End Sub

  Private Sub txtReferencia_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtReferencia.KeyDown
    Select Case e.KeyCode
      ' F4 in the reference box opens the same picker as the search button.
      Case Keys.F4
        buscarPartida()
    End Select
  End Sub

  Private Sub frmRegularizacionAlmacen_Load(sender As Object, e As EventArgs) Handles MyBase.Load

  End Sub
End Class
