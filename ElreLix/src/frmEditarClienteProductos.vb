' Edits the products linked to a customer in a ListView, then copies the whole list back to
' frmEditarCliente's lvProductos when the form closes. Add and Modify show an edit panel and
' disable the list, with lbAccionProducto holding "nueva" or "modificar" so that gravarProducto
' knows whether to append a row or overwrite the selected one. Typing a reference looks it up in
' ing_productos to fill the id, concept, price and discount. Every row keeps empty item text and
' five sub-items in a fixed order: id, reference, concept, price, discount.
Imports Microsoft.VisualBasic.FileIO
Imports Newtonsoft.Json
Imports System.Data.OleDb
Imports MySql.Data
Imports Renci.SshNet

Public Class frmEditarClienteProductos
#Region "Products client"
    ''' <summary>
    ''' Only the first selected row is read. Disabling the list at the end keeps that selection
    ''' fixed, because gravarProducto reads SelectedIndices(0) again to know which row to overwrite.
    ''' </summary>
    Private Sub modificarProducto()
        If lvProductos.SelectedIndices.Count = 0 Then
            MsgBox("Debe seleccionar un producto", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        lbAccionProducto.Text = "modificar"
        pnEditarproducto.Visible = True
        ' Top = 0 puts the panel at the top edge of its container.
        pnEditarproducto.Top = 0
        Dim lv As ListView = lvProductos
        lbIdProducto.Text = lv.Items(lv.SelectedIndices.Item(0)).SubItems(1).Text
        txtReferenciaProducto.Text = lv.Items(lv.SelectedIndices.Item(0)).SubItems(2).Text
        txtConceptoProducto.Text = lv.Items(lv.SelectedIndices.Item(0)).SubItems(3).Text
        txtPrecioProducto.Text = lv.Items(lv.SelectedIndices.Item(0)).SubItems(4).Text
        txtDtoProducto.Text = lv.Items(lv.SelectedIndices.Item(0)).SubItems(5).Text
        lv = Nothing
        lvProductos.Enabled = False
    End Sub
    ''' <summary>
    ''' The fields are not cleared here. They are empty only because cancelarProducto clears them
    ''' after every save or cancel.
    ''' </summary>
    Private Sub btnAñadirProducto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAñadirProducto.Click
        lbAccionProducto.Text = "nueva"
        pnEditarproducto.Visible = True
        pnEditarproducto.Top = 0
        lvProductos.Enabled = False
        txtReferenciaProducto.Focus()
    End Sub

    Private Sub btnModificarProducto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificarProducto.Click
        modificarProducto()
    End Sub

    Private Sub btnEliminarProducto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminarProducto.Click
        If lvProductos.SelectedIndices.Count = 0 Then
            MsgBox("Debe seleccionar un producto", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        If MsgBox("Seguro que quieres eliminar el producto seleccionado", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
            With lvProductos
                ' The row is not removed. Its five columns are blanked, so an empty row stays in
                ' the list and is still copied to frmEditarCliente on close.
                Dim n As Integer = .SelectedIndices(0)
                .Items(n).SubItems(1).Text = ""
                .Items(n).SubItems(2).Text = ""
                .Items(n).SubItems(3).Text = ""
                .Items(n).SubItems(4).Text = ""
                .Items(n).SubItems(5).Text = ""
            End With
        End If
    End Sub

    ''' <summary>
    ''' Enter saves the panel. "+" treats the typed price as the price without tax and replaces it
    ''' with the result of cambiarPrecioSinIva, using the rate ivaValor gives for the product's
    ''' tipoiva on today's date.
    ''' </summary>
    Private Sub txtPrecioProducto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrecioProducto.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            gravarProducto()
            e.Handled = True
        End If
        'Sacimos +
        Try
            ' CLng throws when lbIdProducto is empty, and the query row lookup throws when there
            ' is no match. Either exception is swallowed and the price is left unchanged.
            If e.KeyChar = "+" Then
                Dim valorIva As Double = ivaValor(consultar("SELECT * FROM ing_productos WHERE id=" & CLng(lbIdProducto.Text) & "", bdEmpresaServer).Rows(0)("tipoiva"), formatoFechaDb(Date.Now))
                Dim precioSinIva As Double = 0
                If Not txtPrecioProducto.Text = "" Then
                    ' The text is converted to Double implicitly, so non-numeric text throws and
                    ' lands in the empty Catch.
                    precioSinIva = txtPrecioProducto.Text
                End If
                Dim precioiva As Double = 0
                txtPrecioProducto.Text = FormatNumber(cambiarPrecioSinIva(precioSinIva, valorIva, precioiva))
                txtDtoProducto.Focus()
                e.Handled = True
            End If
        Catch ex As Exception
        End Try
        ' A typed "." is discarded and a comma is sent instead. The comma arrives as a new
        ' keypress that passes the filter below, so the decimal separator entered is always a
        ' comma.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' InStr returns 0 when the key is not a digit, ".", ",", "-" or backspace (ChrW(8)), and
        ' Chr(0) then drops it. For example, "a" gives 0 and is dropped, while "5" gives 6 and is
        ' kept. "+" is also dropped here after its handling above.
        If InStr(1, "0123456789.,-" & Microsoft.VisualBasic.ChrW(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' This is the same Enter, "." and allowed-character handling as the price box, without the "+"
    ''' tax conversion.
    ''' </summary>
    Private Sub txtDtoProducto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDtoProducto.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            gravarProducto()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Microsoft.VisualBasic.ChrW(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub btnCancelarProducto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelarProducto.Click
        cancelarProducto()
    End Sub
    ''' <summary>
    ''' Restores the list, hides the panel and clears the mode and the fields. It runs after every
    ''' save as well as on cancel.
    ''' </summary>
    Private Sub cancelarProducto()
        lvProductos.Enabled = True
        pnEditarproducto.Visible = False
        lbAccionProducto.Text = ""
        limpiarproducto()
    End Sub
    Private Sub limpiarproducto()
        lbIdProducto.Text = ""
        txtReferenciaProducto.Text = ""
        txtConceptoProducto.Text = ""
        txtPrecioProducto.Text = ""
        txtDtoProducto.Text = ""
    End Sub
    Private Sub btnAceptarProducto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptarProducto.Click
        gravarProducto()
    End Sub
    Private Sub gravarProducto()
        ' An id is present only after productoReferencia found a match or modificarProducto copied
        ' one. Otherwise the message shows and the panel stays open.
        If lbIdProducto.Text = "" Then
            MsgBox("Debe seleccionar un producto", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        Else
            ' If the mode is neither value, nothing is written, but the panel still closes at the
            ' end.
            Select Case lbAccionProducto.Text
                Case "nueva"
                    With lvProductos
                        ' A row with empty item text is added, and its sub-items are appended in
                        ' column order so that they land at indices 1 to 5.
                        .Items.Add("")
                        .Items(.Items.Count - 1).SubItems.Add(lbIdProducto.Text)
                        .Items(.Items.Count - 1).SubItems.Add(txtReferenciaProducto.Text)
                        .Items(.Items.Count - 1).SubItems.Add(txtConceptoProducto.Text)
                        Try
                            ' FormatNumber throws on non-numeric text such as an empty box, so an
                            ' empty column is stored instead.
                            .Items(.Items.Count - 1).SubItems.Add(FormatNumber(txtPrecioProducto.Text))
                        Catch ex As Exception
                            .Items(.Items.Count - 1).SubItems.Add("")
                        End Try
                        Try
                            .Items(.Items.Count - 1).SubItems.Add(FormatNumber(txtDtoProducto.Text))
                        Catch ex As Exception
                            .Items(.Items.Count - 1).SubItems.Add("")
                        End Try
                    End With

                Case "modificar"
                    With lvProductos

                        ' This is the same row modificarProducto loaded, since the list stayed
                        ' disabled while the panel was open.
                        Dim indiceSeleccionado As Integer = .SelectedIndices(0)
                        .Items(indiceSeleccionado).SubItems(1).Text = lbIdProducto.Text
                        .Items(indiceSeleccionado).SubItems(2).Text = txtReferenciaProducto.Text
                        .Items(indiceSeleccionado).SubItems(3).Text = txtConceptoProducto.Text
                        Try
                            .Items(indiceSeleccionado).SubItems(4).Text = FormatNumber(txtPrecioProducto.Text)
                        Catch ex As Exception
                            .Items(indiceSeleccionado).SubItems(4).Text = ""
                        End Try
                        Try
                            .Items(indiceSeleccionado).SubItems(5).Text = FormatNumber(txtDtoProducto.Text)
                        Catch ex As Exception
                            .Items(indiceSeleccionado).SubItems(5).Text = ""
                        End Try
                    End With
            End Select
        End If
        cancelarProducto()
    End Sub

    Private Sub txtReferenciaProducto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReferenciaProducto.TextChanged
        productoReferencia()
    End Sub
    ''' <summary>
    ''' Runs on every change to the reference text. Backslashes and single quotes are doubled so the
    ''' text stays inside the SQL string literal. When no row matches, Rows(0) throws and the Catch
    ''' clears the id, which makes gravarProducto refuse to save.
    ''' </summary>
    Friend Sub productoReferencia()
        Dim RwProductoLinea As DataRow
        Try
            RwProductoLinea = consultar("SELECT * FROM ing_productos WHERE referencia='" & txtReferenciaProducto.Text.Replace("\", "\\").Replace("'", "''") & "'", bdEmpresaServer).Rows(0)
            lbIdProducto.Text = RwProductoLinea.Item("id")
            txtConceptoProducto.Text = RwProductoLinea.Item("concepto")
            txtPrecioProducto.Text = FormatNumber(RwProductoLinea.Item("precio"))
            ' The discount is only written when it is non-zero. Otherwise the discount box keeps
            ' whatever it already held.
            If RwProductoLinea.Item("dto") <> 0 Then
                txtDtoProducto.Text = RwProductoLinea.Item("dto")
            End If
        Catch ex As Exception
            lbIdProducto.Text = ""
            txtConceptoProducto.Text = ""
            txtPrecioProducto.Text = ""
            txtDtoProducto.Text = ""
        End Try
    End Sub
    ''' <summary>
    ''' Builds a comma-separated list of tab names from the company flags in RWEMPRESA. For example,
    ''' with services and machinery enabled the list is "tpServicios,tpMaquinaria". The product list
    ''' is then opened modally, tagged with this form as the destination.
    ''' </summary>
    Private Sub btnBuscarProducto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscarProducto.Click
        With frmListaProductos
            .lbDestino.Text = "editarclienteproducto"
            Dim tabs As String = ""
            If RWEMPRESA("almServicios") Then tabs = tabs & "tpServicios"
            If RWEMPRESA("almMateriales") Then
                If Not tabs = "" Then tabs = tabs & ","
                tabs = tabs & "tpMateriales"
            End If
            If RWEMPRESA("almMaquinaria") Then
                If Not tabs = "" Then tabs = tabs & ","
                tabs = tabs & "tpMaquinaria"
            End If
            .tabActivos(tabs)
            .cargarListado()
            .ShowDialog()
        End With
    End Sub
    ''' <summary>
    ''' F4 in the reference box does the same as the search button.
    ''' </summary>
    Private Sub txtReferenciaProducto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtReferenciaProducto.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                With frmListaProductos
                    .lbDestino.Text = "editarclienteproducto"
                    Dim tabs As String = ""
                    If RWEMPRESA("almServicios") Then tabs = tabs & "tpServicios"
                    If RWEMPRESA("almMateriales") Then
                        If Not tabs = "" Then tabs = tabs & ","
                        tabs = tabs & "tpMateriales"
                    End If
                    If RWEMPRESA("almMaquinaria") Then
                        If Not tabs = "" Then tabs = tabs & ","
                        tabs = tabs & "tpMaquinaria"
                    End If
                    .tabActivos(tabs)
                    .cargarListado()
                    .ShowDialog()
                End With
        End Select
    End Sub
    ''' <summary>
    ''' Double-clicking a row is the same as pressing Modify.
    ''' </summary>
    Private Sub lvProductos_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvProductos.DoubleClick
        modificarProducto()
    End Sub
    Private Sub frmEditarClienteProductos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Pasamos a formulario cliente
        With frmEditarCliente
            Dim lv As ListView = .lvProductos
            ' The target list is cleared first so that index n0 in both lists points at the same
            ' row while copying. An empty source leaves the target empty.
            lv.Items.Clear()
            For n0 As Integer = 0 To lvProductos.Items.Count - 1
                With lv
                    .Items.Add(lvProductos.Items(n0).Text)
                    .Items(n0).SubItems.Add(lvProductos.Items(n0).SubItems(1).Text)
                    .Items(n0).SubItems.Add(lvProductos.Items(n0).SubItems(2).Text)
                    .Items(n0).SubItems.Add(lvProductos.Items(n0).SubItems(3).Text)
                    .Items(n0).SubItems.Add(lvProductos.Items(n0).SubItems(4).Text)
                    .Items(n0).SubItems.Add(lvProductos.Items(n0).SubItems(5).Text)
                End With
            Next
            lv = Nothing
        End With
        ' The form is disposed only after its rows have been copied out, since the copy reads
        ' lvProductos.
        Me.Dispose()
    End Sub

#End Region

End Class
