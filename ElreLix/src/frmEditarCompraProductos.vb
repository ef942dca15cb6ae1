' Handles a purchase invoice made of product lines. Supplier documents are uploaded to the
' company's server-side "buzon" folder, listed in lvBuzon and rendered page by page into
' pbInterprete, where modInterpreteCompraNeo can read supplier data from the image. The user fills
' in supplier, date, number and lines. Lines live in lvListado at fixed column positions: 0
' reference, 1 concept, 2 expiry, 3 lot, 4 quantity, 5 price, 6 subtotal, 7 discount, 8 total, 9
' VAT rate, 10 product id, 11 coordinates, 12 unit conversion. Adding and editing go through
' mostarFila, which ends in calcularTotal to rebuild the per-rate summary in lvTotales and
' txtTotal. gravar writes the header from lvTotales and the lines from lvListado, and closing the
' form saves unless chBloqueo is checked; an existing purchase must have its id in lbId before
' cargarCompra runs.
Imports System.IO
Imports System.Threading
Imports Newtonsoft.Json.Linq

Public Class frmEditarCompraProductos
    Dim rwActividad As DataRow
    ''' <summary>
    ''' True only while cargarCompra replays stored lines through mostarFila, so lines already saved
    ''' as separate rows are not merged with one another.
    ''' </summary>
    Dim cargandoCompra As Boolean
    ''' <summary>
    ''' Width of pbInterprete captured in Load before the form is maximized and redimensionar
    ''' resizes the box. It is passed to modInterpreteCompraNeo as the reference size for image
    ''' coordinates.
    ''' </summary>
    Friend PBORIGEN_W As Double
    Friend PBORIGEN_H As Double

    ''' <summary>
    ''' Accepts only file drops and marks them as a copy. Any other data keeps the default effect of
    ''' None, so DragDrop is not raised for it.
    ''' </summary>
    Private Sub lvInterprete_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles lvBuzon.DragEnter
        If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub
    ''' <summary>
    ''' Uploads every dropped file to the company's "buzon" folder under a new name, then rebuilds
    ''' the mailbox list. The name is the batch timestamp, then the original file name with "_",
    ''' "-", " " and "#" removed, then "_" and the selected activity id before the extension, all
    ''' prefixed with "Compras_". For example, with timestamp T and activity 3, "My bill_01.pdf"
    ''' becomes "Compras_TMybill01_3.pdf". Because underscores are stripped from the original name,
    ''' the text before the first "_" is "Compras", which is the filter cargarBuzon uses.
    ''' </summary>
    Private Sub lvInterprete_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles lvBuzon.DragDrop
        Dim archivos As String() 'arreglo de contiene la informacion
        Dim nombre As String, extension As String
        Dim idAjeno As Integer, resultado As Boolean
        Dim nombreDestino As String, origen As String
        Dim titulo As String

        archivos = e.Data.GetData(DataFormats.FileDrop) ' para arrastrar y soltar
        idAjeno = lvBuzon.Items.Count
        titulo = "Compras"
        frmProgreso.Show()
        Dim nArchivos As Integer = archivos.Count
        frmProgreso.pbProceso.Maximum = nArchivos

        ' A single timestamp is taken for the whole batch, with date and time separators removed,
        ' so all files dropped together share the same prefix.
        Dim prefijo As String = formatoFechaHoraDb(Date.Now).Replace("-", "").Replace(":", "").Replace(" ", "")
        For i As Integer = 0 To nArchivos - 1
            origen = archivos(i)
            nombreDestino = prefijo & Path.GetFileName(origen).Replace("_", "").Replace("-", "")
            nombreDestino = nombreDestino.Replace(" ", "")
            nombreDestino = nombreDestino.Replace("#", "")

            nombre = Path.GetFileNameWithoutExtension(nombreDestino)
            extension = Path.GetExtension(nombreDestino)
            nombreDestino = nombre & "_" & txtActividad.SelectedValue & extension

            nombreDestino = titulo.Replace(" ", "") & "_" & nombreDestino

            Dim carpetaDestino As String = "buzon"
            ' On the first upload failure the progress window closes and the method returns
            ' without reloading the list. Files uploaded earlier in the loop stay on the server.
            resultado = publicarDocumentacion(origen, IDEMPRESAACTIVA, carpetaDestino, nombreDestino)
            If resultado = False Then
                frmProgreso.Close()
                Exit Sub
            End If
            frmProgreso.progreso(i)
        Next
        Thread.Sleep(1000)
        ' The list is cleared first because cargarBuzon only appends items and never removes them.
        lvBuzon.Items.Clear()
        cargarBuzon()

        ''confeccion de notificaciones
        notificarDespacho(titulo & " cargados")

        frmProgreso.progreso(nArchivos)
        frmProgreso.Close()
    End Sub
    ''' <summary>
    ''' Binds the activity combo to the activity table, using "id" as the value and "actividad" as
    ''' the text. With idActividad 0, the first row flagged "principal" is selected; if no row
    ''' carries the flag, the selection is whatever assigning 0 produced.
    ''' </summary>
    Friend Sub cargarActividades(idActividad As Integer)
        Dim tb As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = tb
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        txtActividad.SelectedValue = idActividad

        If idActividad = 0 Then
            For j As Integer = 0 To tb.Rows.Count - 1
                If tb.Rows(j).Item("principal") Then
                    txtActividad.SelectedValue = tb.Rows(j).Item("id")
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Supplier table loaded by cargarBuzon and handed to the interpreter in interpretarCompra.
    ''' cargarBuzon must have run before interpreting, or the interpreter receives Nothing.
    ''' </summary>
    Dim tbSujetos As DataTable
    ''' <summary>
    ''' Friend so code outside the form can set it. mapearImagenInterprete does nothing while it is
    ''' Nothing or lacks the requested field.
    ''' </summary>
    Friend rwSujetoEncontrado As DataRow
    Private Sub btnBuscarProveedor_Click(sender As System.Object, e As System.EventArgs) Handles btnBuscarProveedor.Click
        buscarListaProveedor()
    End Sub
    ''' <summary>
    ''' Appends one row per mailbox entry whose name starts with "Compras" before the first
    ''' underscore. Each row's text is its running index and its subitems are date, file name and
    ''' two empty cells. The row index stored in lbFila is later used to find the file name in
    ''' column 2, so rows must stay in this order.
    ''' </summary>
    Friend Sub cargarBuzon()
        tbSujetos = modInterpreteCompraNeo.cargarSujetos()
        Dim jA As JArray = listaBuzon()
        Dim id As Integer = 0
        For Each jO As Object In jA
            ' Entries from other sources in the same mailbox are skipped because their first name
            ' segment differs.
            If jO("nombre").ToString.Split("_")(0) = "Compras" Then
                lvBuzon.Items.Add(id)
                lvBuzon.Items(id).SubItems.Add(CDate(jO("fecha")).ToShortDateString)
                lvBuzon.Items(id).SubItems.Add(jO("nombre"))

                lvBuzon.Items(id).SubItems.Add("")
                lvBuzon.Items(id).SubItems.Add("")

                id = id + 1
            End If
        Next

        ' When the list is not empty, the first document is selected and rendered, and any
        ' controls the interpreter left on the picture box are cleared.
        If lvBuzon.Items.Count > 0 Then
            lvBuzon.Items(0).Selected = True
            ' lbFila keeps the current mailbox row as text. cargarImagen, gravar and the page
            ' buttons parse it back to an integer.
            lbFila.Text = 0
            cargarImagen(lbFila.Text)
            pbInterprete.Controls.Clear()
            txtCif.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Renders page 1 (page index 0) of the mailbox file in row fila. If that row does not exist,
    ''' the method returns silently and the previous image and page number stay as they were.
    ''' </summary>
    Private Sub cargarImagen(fila As Integer)
        Dim nombre As String = ""
        Try
            nombre = lvBuzon.Items(fila).SubItems(2).Text
        Catch ex As Exception
            Exit Sub
        End Try
        pbInterprete.Image = pdf_imagen("buzon", nombre, True, 0, Me.Name)

        lbPagina.Text = 1
        Refresh()
    End Sub

    ''' <summary>
    ''' Shows the next page. lbPagina displays page numbers from 1, while pdf_imagen takes an index
    ''' from 0, hence pag - 1. With lbId empty the page comes from the mailbox file in row lbFila;
    ''' otherwise it comes from the stored invoice "factura_&lt;id&gt;.pdf" in the
    ''' "&lt;year&gt;/compras" folder, where the year is lbejercicio without its leading slash.
    ''' </summary>
    Private Sub btnMaginaMas_Click(sender As Object, e As EventArgs) Handles btnMaginaMas.Click
        Dim pag As Integer = lbPagina.Text
        pag = pag + 1
        If pag = Val(lbPagina.Text) Then Exit Sub
        Dim bm As Image
        If lbId.Text = "" Then
            Dim fila As Integer = lbFila.Text
            Dim nombre As String
            nombre = lvBuzon.Items(fila).SubItems(2).Text
            bm = pdf_imagen("buzon", nombre, True, (pag - 1), Me.Name)
        Else
            bm = pdf_imagen(CInt(lbejercicio.Text.Replace("/", "")) & "/compras", "factura_" & lbId.Text & ".pdf", True, pag - 1, Me.Name)
        End If
        ' If no image comes back, for example past the last page, the current image and the page
        ' number are kept.
        If IsNothing(bm) Then Exit Sub
        ' The old image is disposed only after a replacement exists, which releases the resources
        ' of the bitmap it held.
        Me.pbInterprete.Image.Dispose()
        lbPagina.Text = pag

        Me.pbInterprete.Image = bm
        Refresh()
    End Sub

    ''' <summary>
    ''' Shows the previous page using the same source choice as the next-page button. On page 1 it
    ''' returns at once, so the page index never goes below 0.
    ''' </summary>
    Private Sub btnPaginaMenos_Click(sender As Object, e As EventArgs) Handles btnPaginaMenos.Click
        If lbPagina.Text = 1 Then Exit Sub
        Dim pag As Integer = CInt(lbPagina.Text)
        pag = pag - 1
        If pag = Val(lbPagina.Text) Then Exit Sub

        Dim bm As Image
        If lbId.Text = "" Then
            Dim fila As Integer = lbFila.Text
            Dim nombre As String
            nombre = lvBuzon.Items(fila).SubItems(2).Text
            bm = pdf_imagen("buzon", nombre, False, pag - 1, Me.Name)
        Else
            bm = pdf_imagen(CInt(lbejercicio.Text.Replace("/", "")) & "/compras", "factura_" & lbId.Text & ".pdf", False, pag - 1, Me.Name)
        End If
        If IsNothing(bm) Then Exit Sub
        Me.pbInterprete.Image.Dispose()
        lbPagina.Text = pag

        Me.pbInterprete.Image = bm
        Refresh()
    End Sub

    ''' <summary>
    ''' Opens the supplier list modally, with destino identifying this form as the caller.
    ''' Afterwards cargarProveedor resolves whatever CIF is in txtCif, and if a document is
    ''' displayed the interpreter runs again with the new supplier.
    ''' </summary>
    Public Sub buscarListaProveedor()
        With frmListadoProveedores
            .destino.Text = "editar_compra_producto"
            .ShowDialog()
        End With
        cargarProveedor()
        If Not IsNothing(pbInterprete.Image) Then
            interpretarCompra()
        End If

    End Sub


    ''' <summary>
    ''' Looks up the supplier whose cif matches txtCif. Single quotes are doubled so a quote in the
    ''' CIF stays inside the SQL string literal. On a match it fills lbIdProveedor and the name,
    ''' moves focus to the date and sets lbFoco to "Proveedor". An empty CIF changes nothing, so
    ''' lbIdProveedor keeps its previous value.
    ''' </summary>
    Friend Sub cargarProveedor()
        Dim tb As DataTable
        If txtCif.Text <> "" Then
            tb = consultar("SELECT * FROM gast_proveedores WHERE cif='" & txtCif.Text.Replace("'", "''") & "'", bdEmpresaServer)
            If tb.Rows.Count <> 0 Then
                lbIdProveedor.Text = tb.Rows(0).Item("id")
                ' Name and both surnames are joined with spaces and trimmed, so a missing surname
                ' leaves no trailing blank.
                txtNombre.Text = (tb.Rows(0).Item("nombre") & " " & tb.Rows(0).Item("apellido1") & " " & tb.Rows(0).Item("apellido2")).ToString.Trim
                txtFecha.Select()
                lbFoco.Text = "Proveedor"
            Else
                ' When no supplier is found, the user can create one: the supplier editor opens
                ' prefilled with this CIF, cash payment and Spain. The method then calls itself to
                ' look the CIF up again, so it keeps asking until the supplier exists or the user
                ' answers No.
                If MsgBox("Proveedor no encontrado, ¿Desea crearlo?", vbYesNo + vbInformation, "Aviso") = vbYes Then
                    With frmEditarProveedor
                        .cargarVias()
                        .cargarPaises()
                        .txtFormaPago.Text = "EFECTIVO"
                        .txtPais.Text = "ESPAÑA"
                        .txtCif.Text = txtCif.Text
                        .ShowDialog()
                    End With
                    cargarProveedor()
                End If
            End If
        End If
    End Sub
    Private Sub txtCif_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCif.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarListaProveedor()

        End Select
    End Sub
    ''' <summary>
    ''' Leaving the CIF box normalizes the text through letraCif and immediately looks the supplier
    ''' up.
    ''' </summary>
    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        txtCif.Text = letraCif(txtCif.Text)
        cargarProveedor()
    End Sub

    ''' <summary>
    ''' A supplier is required first, because the line editor receives lbIdProveedor. The editor
    ''' also gets the full date, formed from the normalized day/month plus lbejercicio, and the
    ''' "GENERAL" VAT rate in force on that date. After the dialog closes, focus moves to the save
    ''' button if any line exists.
    ''' </summary>
    Private Sub btnAñadirProducto_Click(sender As System.Object, e As System.EventArgs) Handles btnAñadirProducto.Click
        If lbIdProveedor.Text = "" Then
            MsgBox("Ponga primero los datos del Proveedor", vbInformation, "Aviso")
            txtCif.Focus()
            Exit Sub
        End If
        With frmEditarPartidaCompraProducto
            .lbIdProveedor.Text = lbIdProveedor.Text
            .lbFecha.Text = formatoDDMM(txtFecha.Text, lbejercicio.Text.Replace("/", "")) & lbejercicio.Text
            .cargarIvas()
            .txtIva.Text = ivaValor("GENERAL", formatoFechaDb(CDate(CDate(txtFecha.Text & lbejercicio.Text).ToShortDateString)))
            .ShowDialog()
            If lvListado.Items.Count > 0 Then btnGravar.Select()
        End With
    End Sub


    ''' <summary>
    ''' Adds a line when strFila is empty, or overwrites row CInt(strFila) otherwise. Zero amounts
    ''' are shown as empty cells, and every reader of these columns treats an empty cell as 0. The
    ''' method ends by recalculating the totals.
    ''' </summary>
    Friend Sub mostarFila(strFila As String, referencia As String, concepto As String, caducidad As String, lote As String,
                        cantidad As Double, precio As Double, subtotal As Double, dto As Double, total As Double, iva As Double, idproducto As Integer,
                        yh As String, colorAviso As Color, udsConversion As Double)


        If strFila = "" Then
            'verificar que no exista una producto similar
            For i As Integer = 0 To lvListado.Items.Count - 1
                Dim refP As String = lvListado.Items(i).Text
                Dim precioP As Double = 0
                If lvListado.Items(i).SubItems(5).Text <> "" Then precioP = lvListado.Items(i).SubItems(5).Text
                Dim dtoP As Double = 0
                If lvListado.Items(i).SubItems(7).Text <> "" Then dtoP = lvListado.Items(i).SubItems(7).Text

                ' A new line with the same reference, price and discount is merged into the
                ' existing one. Price and discount are compared after FormatNumber, so values
                ' equal at display precision count as equal. Example: 2 units at 1,50 with 10%
                ' plus 3 more give 5 units, subtotal 7,50, total 6,75. Lines loaded by cargarCompra
                ' are not merged.
                If Not cargandoCompra And refP.Trim = referencia And FormatNumber(precioP) = FormatNumber(precio) And
                    FormatNumber(dtoP) = FormatNumber(dto) Then

                    ' On a merge, the subtotal and total passed in are not used. Both are
                    ' recomputed from the summed quantity, the new price and the existing
                    ' discount, and the existing row keeps its product id, VAT rate, coordinates,
                    ' color and conversion.
                    Dim cantidadP As Double = 0
                    If lvListado.Items(i).SubItems(4).Text <> "" Then cantidadP = CDbl(lvListado.Items(i).SubItems(4).Text)
                    Dim udsF As Double = cantidadP + cantidad
                    Dim precioF As Double = precio
                    Dim subtotalF As Double = udsF * precioF
                    Dim totalF As Double = subtotalF - (subtotalF * dtoP / 100)

                    If udsF <> 0 Then
                        lvListado.Items(i).SubItems(4).Text = FormatNumber(udsF)
                    Else
                        lvListado.Items(i).SubItems(4).Text = ""
                    End If
                    If precioF <> 0 Then
                        lvListado.Items(i).SubItems(5).Text = FormatNumber(precioF)
                    Else
                        lvListado.Items(i).SubItems(5).Text = ""
                    End If
                    If subtotalF <> 0 Then
                        lvListado.Items(i).SubItems(6).Text = FormatNumber(subtotalF)
                    Else
                        lvListado.Items(i).SubItems(6).Text = ""
                    End If
                    If dtoP <> 0 Then
                        lvListado.Items(i).SubItems(7).Text = FormatNumber(dtoP)
                    Else
                        lvListado.Items(i).SubItems(7).Text = ""
                    End If
                    If totalF <> 0 Then
                        lvListado.Items(i).SubItems(8).Text = FormatNumber(totalF)
                    Else
                        lvListado.Items(i).SubItems(8).Text = ""
                    End If


                    ' The merge path exits early, past the final calcularTotal, so it has to
                    ' recalculate here itself.
                    calcularTotal()
                    gb1.Refresh()
                    Exit Sub
                End If
            Next

            ' Subitems are added in exact column order. Any change in this order shifts the
            ' indexes that calcularTotal, gravar and modificarProducto read.
            Dim idItem As Integer = lvListado.Items.Count
            lvListado.Items.Add(referencia)
            lvListado.Items(idItem).SubItems.Add(concepto)
            lvListado.Items(idItem).SubItems.Add(caducidad)
            lvListado.Items(idItem).SubItems.Add(lote)
            If cantidad <> 0 Then
                lvListado.Items(idItem).SubItems.Add(FormatNumber(cantidad))
            Else
                lvListado.Items(idItem).SubItems.Add("")
            End If
            If precio <> 0 Then
                lvListado.Items(idItem).SubItems.Add(FormatNumber(precio))
            Else
                lvListado.Items(idItem).SubItems.Add("")
            End If

            If subtotal <> 0 Then
                lvListado.Items(idItem).SubItems.Add(FormatNumber(subtotal))
            Else
                lvListado.Items(idItem).SubItems.Add("")
            End If
            If dto <> 0 Then
                lvListado.Items(idItem).SubItems.Add(FormatNumber(dto))
            Else
                lvListado.Items(idItem).SubItems.Add("")
            End If

            If total <> 0 Then
                lvListado.Items(idItem).SubItems.Add(FormatNumber(total))
            Else
                lvListado.Items(idItem).SubItems.Add("")
            End If
            If iva <> 0 Then
                lvListado.Items(idItem).SubItems.Add(FormatNumber(iva))
            Else
                lvListado.Items(idItem).SubItems.Add("")
            End If
            lvListado.Items(idItem).SubItems.Add(idproducto)
            lvListado.Items(idItem).SubItems.Add(yh)
            ' The unit conversion is kept with three decimals, unlike the other amounts, which use
            ' the default FormatNumber precision.
            lvListado.Items(idItem).SubItems.Add(FormatNumber(udsConversion, 3))
            If Not IsNothing(colorAviso) Then lvListado.Items(idItem).BackColor = colorAviso
            Try
                lvListado.Items(lvListado.Items.Count - 1).EnsureVisible()
            Catch ex As Exception
            End Try

        Else
            ' Edit path: columns 0 to 10 and 12 are overwritten from the arguments. Column 11
            ' (coordinates) is never overwritten, and the yh argument is replaced by the value
            ' already stored in the row.
            Dim f As Integer = CInt(strFila)
            lvListado.Items(f).Text = referencia
            lvListado.Items(f).SubItems(1).Text = concepto
            lvListado.Items(f).SubItems(2).Text = caducidad
            lvListado.Items(f).SubItems(3).Text = lote
            If cantidad <> 0 Then
                lvListado.Items(f).SubItems(4).Text = FormatNumber(cantidad)
            Else
                lvListado.Items(f).SubItems(4).Text = ""
            End If
            If precio <> 0 Then
                lvListado.Items(f).SubItems(5).Text = FormatNumber(precio)
            Else
                lvListado.Items(f).SubItems(5).Text = ""
            End If
            If subtotal <> 0 Then
                lvListado.Items(f).SubItems(6).Text = FormatNumber(subtotal)
            Else
                lvListado.Items(f).SubItems(6).Text = ""
            End If
            If dto <> 0 Then
                lvListado.Items(f).SubItems(7).Text = FormatNumber(dto)
            Else
                lvListado.Items(f).SubItems(7).Text = ""
            End If
            If total <> 0 Then
                lvListado.Items(f).SubItems(8).Text = FormatNumber(total)
            Else
                lvListado.Items(f).SubItems(8).Text = ""
            End If
            If iva <> 0 Then
                lvListado.Items(f).SubItems(9).Text = FormatNumber(iva)
            Else
                lvListado.Items(f).SubItems(9).Text = ""
            End If

            lvListado.Items(f).SubItems(10).Text = idproducto
            lvListado.Items(f).SubItems(12).Text = FormatNumber(udsConversion, 3)
            If Not IsNothing(colorAviso) Then lvListado.Items(f).BackColor = colorAviso
            yh = lvListado.Items(f).SubItems(11).Text
            'anyadido yh para que repita si borramos imagen
            If yh <> "" And lbInterprete.Text <> "" Then
                ' When the row has coordinates and lbInterprete holds text, that text is stored as
                ' this supplier's reference for the product, together with the unit conversion,
                ' and the interpreter overlays are removed.
                guardarReferenciaPartida(lbIdProveedor.Text, idproducto, lbInterprete.Text, udsConversion)
                pbInterprete.Controls.Clear()
                pbInterprete.Refresh()
            End If

        End If
        calcularTotal()
        gb1.Refresh()

    End Sub


    ''' <summary>
    ''' Precondition: lbId holds the id of an existing purchase, because Rows(0) is read without
    ''' checking. The header sets txtFecha to dd/MM and lbejercicio to "/" plus the year, and fills
    ''' number and CIF; cargarProveedor then fills the supplier. The stored lines are then replayed
    ''' through mostarFila.
    ''' </summary>
    Friend Sub cargarCompra()

        Dim tb As DataTable = consultar("SELECT gast_compras.*, gast_proveedores.cif FROM gast_compras JOIN gast_proveedores ON gast_compras.idproveedor=gast_proveedores.id WHERE gast_compras.id=" & lbId.Text & "", bdEmpresaServer)
        Dim rw As DataRow = tb.Rows(0)
        Dim ejercicio As Integer = CDate(rw!fecha).Year
        txtFecha.Text = Format(CDate(rw!fecha), "dd/MM")
        lbejercicio.Text = "/" & CStr(ejercicio)
        txtNumero.Text = rw!numero
        txtCif.Text = rw!cif


        cargarProveedor()

        ' Lines are read ordered by their own id, so they come back in the order gravar inserted
        ' them.
        Dim tbP As DataTable = consultar("SELECT gast_compras_productos.*, alm_productos.referencia, alm_productos.concepto FROM gast_compras_productos JOIN alm_productos ON gast_compras_productos.idproducto=alm_productos.id WHERE gast_compras_productos.idcompra=" & lbId.Text & " ORDER BY gast_compras_productos.id", bdEmpresaServer)
        lvListado.Items.Clear()

        Dim idproducto As Integer, referencia As String, concepto As String, caducidad As String, lote As String
        Dim cantidad As Double, precio As Double, subtotal As Double, dto As Double, total As Double, iva As Double
        ' Merging is switched off while loading, so two stored lines with the same reference,
        ' price and discount stay separate. The flag is reset after the loop.
        cargandoCompra = True
        For i As Integer = 0 To tbP.Rows.Count - 1
            Dim rwP As DataRow = tbP.Rows(i)
            cantidad = 0 : precio = 0 : subtotal = 0 : dto = 0 : total = 0 : iva = 0
            idproducto = rwP!idproducto
            referencia = rwP!referencia
            concepto = rwP!concepto
            caducidad = ""
            If Not IsDBNull(rwP.Item("caducidad")) Then caducidad = rwP.Item("caducidad")
            lote = rwP.Item("lote")

            If Not IsDBNull(rwP.Item("cantidad")) Then cantidad = rwP.Item("cantidad")
            If Not IsDBNull(rwP.Item("precio")) Then precio = rwP.Item("precio")
            If Not IsDBNull(rwP.Item("subtotal")) Then subtotal = rwP.Item("subtotal")
            If Not IsDBNull(rwP.Item("dto")) Then dto = rwP.Item("dto")
            If Not IsDBNull(rwP.Item("total")) Then total = rwP.Item("total")
            If Not IsDBNull(rwP.Item("iva")) Then iva = rwP.Item("iva")

            Dim yh As String = ""
            If Not IsDBNull(rwP.Item("coordenadas")) Then yh = rwP.Item("coordenadas")
            Dim udsConversion As Double = rwP.Item("uds_conversion")

            ' An empty Color stands for a line not flagged for review, and orange stands for a
            ' flagged one. gravar turns orange back into the "revisar" value, so the flag survives
            ' each save.
            Dim colorAviso As New Color
            If rwP.Item("revisar") Then
                colorAviso = Color.Orange
            End If

            mostarFila("", referencia, concepto, caducidad, lote, cantidad, precio, subtotal, dto, total, iva, idproducto, yh, colorAviso, udsConversion)


        Next
        cargandoCompra = False
        Try
            lvListado.Items(lvListado.Items.Count - 1).EnsureVisible()
        Catch ex As Exception
        End Try

        ' Once the lines are loaded, the document view switches to the stored invoice PDF of that
        ' year.
        cargarDocumento(ejercicio)
    End Sub

    ''' <summary>
    ''' For a saved purchase, the tpDocumentos tab page is removed and page 1 of
    ''' "factura_&lt;id&gt;.pdf" in the "&lt;year&gt;/compras" folder is shown.
    ''' </summary>
    Private Sub cargarDocumento(ejercicio As Integer)

        tcInterprete.TabPages.Remove(tpDocumentos)
        pbInterprete.Image = pdf_imagen(CStr(ejercicio) & "/compras", "factura_" & lbId.Text & ".pdf", False, 0, Me.Name)
        lbPagina.Text = 1
        Refresh()
    End Sub
    ''' <summary>
    ''' Rebuilds lvTotales from scratch. It has one row per combination of VAT, surcharge and
    ''' retention rates, with columns 1 base, 2 VAT %, 3 VAT amount, 4 surcharge %, 5 surcharge
    ''' amount, 6 retention %, 7 retention amount (negative) and 8 row total. Since aplicaRecargo is
    ''' set to False and pRet to 0, rows are grouped by VAT rate alone. Example: line totals 100 and
    ''' 50 at 21 and 30 at 10 give a row with base 150, VAT 31,50 and total 181,50, a row with base
    ''' 30, VAT 3 and total 33, and txtTotal 214,50.
    ''' </summary>
    Friend Sub calcularTotal()
        Dim aplicaRecargo As Boolean = False
        lvTotales.Items.Clear()
        Dim q As Double = 0, qIva As Double = 0, qRec As Double = 0
        Dim pIva As Double = 0, pRec As Double = 0, pRet As Double = 0

        ' Each line's base is its total after discount (column 8), and its rate is column 9; empty
        ' cells count as 0.
        For i As Integer = 0 To lvListado.Items.Count - 1
            If lvListado.Items(i).SubItems(8).Text <> "" Then
                q = lvListado.Items(i).SubItems(8).Text
            Else
                q = 0
            End If
            If lvListado.Items(i).SubItems(9).Text <> "" Then
                pIva = lvListado.Items(i).SubItems(9).Text
            Else
                pIva = 0
            End If
            If aplicaRecargo Then
                pRec = recargoValor(pIva, formatoFechaDb(CDate(txtFecha.Text)), 0)
            Else
                pRec = 0
            End If


            pRet = 0
            Dim existe As Boolean = False
            For j As Integer = 0 To lvTotales.Items.Count - 1
                Dim Qx As Double, pIvax As Double, pRecx As Double, pRetx As Double
                If lvTotales.Items(j).SubItems(1).Text <> "" Then
                    Qx = CDbl(lvTotales.Items(j).SubItems(1).Text)
                Else
                    Qx = 0
                End If
                If lvTotales.Items(j).SubItems(2).Text <> "" Then
                    pIvax = CDbl(lvTotales.Items(j).SubItems(2).Text)
                Else
                    pIvax = 0
                End If


                If lvTotales.Items(j).SubItems(4).Text <> "" Then
                    pRecx = CDbl(lvTotales.Items(j).SubItems(4).Text)
                Else
                    pRecx = 0
                End If

                If lvTotales.Items(j).SubItems(6).Text <> "" Then
                    pRetx = CDbl(lvTotales.Items(j).SubItems(6).Text)
                Else
                    pRetx = 0
                End If

                ' When the rates match an existing row, the line is added to that row's base, and
                ' tax and total are recomputed from the new base rather than summed per line.
                If pIva = pIvax And pRec = pRecx And pRet = pRetx Then
                    Qx = Qx + q
                    qIva = Qx * pIvax / 100
                    qRec = Qx * pRecx / 100
                    Dim qRet As Double = -(Qx * pRetx / 100)
                    If Qx <> 0 Then
                        lvTotales.Items(j).SubItems(1).Text = FormatNumber(Qx)
                    Else
                        lvTotales.Items(j).SubItems(1).Text = ""
                    End If

                    If qIva <> 0 Then
                        lvTotales.Items(j).SubItems(3).Text = FormatNumber(qIva)
                    Else
                        lvTotales.Items(j).SubItems(3).Text = ""
                    End If

                    If qRec <> 0 Then
                        lvTotales.Items(j).SubItems(5).Text = FormatNumber(qRec)
                    Else
                        lvTotales.Items(j).SubItems(5).Text = ""
                    End If

                    If qRet <> 0 Then
                        lvTotales.Items(j).SubItems(7).Text = FormatNumber(qRet)
                    Else
                        lvTotales.Items(j).SubItems(7).Text = ""
                    End If

                    ' Column 8 is filled even when the total is zero, because the final sum
                    ' converts it with CDbl, which would fail on an empty cell.
                    lvTotales.Items(j).SubItems(8).Text = FormatNumber(Qx + qIva + qRec + qRet)

                    existe = True
                    Exit For
                End If
            Next

            If Not existe Then
                qIva = q * pIva / 100
                qRec = q * pRec / 100
                Dim qRet As Double = -q * pRet / 100
                Dim reg As Integer = lvTotales.Items.Count
                lvTotales.Items.Add("")
                If q <> 0 Then
                    lvTotales.Items(reg).SubItems.Add(FormatNumber(q))
                Else
                    lvTotales.Items(reg).SubItems.Add("")
                End If
                If pIva <> 0 Then
                    lvTotales.Items(reg).SubItems.Add(FormatNumber(pIva))
                Else
                    lvTotales.Items(reg).SubItems.Add("")
                End If

                If qIva <> 0 Then
                    lvTotales.Items(reg).SubItems.Add(FormatNumber(qIva))
                Else
                    lvTotales.Items(reg).SubItems.Add("")
                End If

                If pRec <> 0 Then
                    lvTotales.Items(reg).SubItems.Add(FormatNumber(pRec))
                Else
                    lvTotales.Items(reg).SubItems.Add("")
                End If

                If qRec <> 0 Then
                    lvTotales.Items(reg).SubItems.Add(FormatNumber(qRec))
                Else
                    lvTotales.Items(reg).SubItems.Add("")
                End If

                If pRet <> 0 Then
                    lvTotales.Items(reg).SubItems.Add(FormatNumber(pRet))
                Else
                    lvTotales.Items(reg).SubItems.Add("")
                End If

                If qRet <> 0 Then
                    lvTotales.Items(reg).SubItems.Add(FormatNumber(qRet))
                Else
                    lvTotales.Items(reg).SubItems.Add("")
                End If

                ' As above, the total cell of a new row is never left empty, so the final sum can
                ' read it.
                lvTotales.Items(reg).SubItems.Add(FormatNumber(q + qIva + qRec + qRet))


            End If
        Next

        ' The invoice total is the sum of the row totals, so each row's own rounding carries into
        ' it.
        Dim total As Double
        For i As Integer = 0 To lvTotales.Items.Count - 1
            total += CDbl(lvTotales.Items(i).SubItems(8).Text)
        Next
        txtTotal.Text = FormatNumber(total)

    End Sub
    Private Sub btnModificarProducto_Click(sender As System.Object, e As System.EventArgs) Handles btnModificarProducto.Click
        modificarProducto()
    End Sub
    ''' <summary>
    ''' Does nothing while the purchase is locked or no line is selected. Otherwise it opens the
    ''' line editor loaded from the first selected row, with lbFila carrying the row index. A
    ''' reference containing ";" is cut at the first one, so "ABC;X1" is shown as "ABC".
    ''' calcularProducto runs before the dialog is shown.
    ''' </summary>
    Private Sub modificarProducto()
        'si el proveedor no ha sido bloqueado
        If Not chBloqueo.Checked Then
            If lvListado.SelectedIndices.Count <> 0 Then
                With frmEditarPartidaCompraProducto
                    .lbIdProveedor.Text = lbIdProveedor.Text
                    .lbFecha.Text = txtFecha.Text & lbejercicio.Text
                    .cargarIvas()

                    Dim fila As Integer = lvListado.SelectedIndices(0)
                    .lbFila.Text = fila
                    .lbConversionUds.Text = lvListado.Items(fila).SubItems(12).Text
                    .lbIdProducto.Text = lvListado.Items(fila).SubItems(10).Text
                    Dim ref As String = lvListado.Items(fila).Text
                    If ref.Contains(";") Then ref = ref.Split(";")(0)
                    .txtReferencia.Text = ref
                    .txtConcepto.Text = lvListado.Items(fila).SubItems(1).Text
                    .txtCaducidad.Text = lvListado.Items(fila).SubItems(2).Text
                    .txtLote.Text = lvListado.Items(fila).SubItems(3).Text
                    .txtCantidad.Text = lvListado.Items(fila).SubItems(4).Text
                    .txtPrecio.Text = lvListado.Items(fila).SubItems(5).Text
                    .txtDto.Text = lvListado.Items(fila).SubItems(7).Text
                    .txtIva.Text = lvListado.Items(fila).SubItems(9).Text

                    .calcularProducto(Nothing)
                    .ShowDialog()
                End With
            End If

        End If

    End Sub
    Private Sub btnEliminarProducto_Click(sender As System.Object, e As System.EventArgs) Handles btnEliminarProducto.Click
        eliminarProducto()
    End Sub
    ''' <summary>
    ''' Removes the first selected line after confirmation and recalculates the totals. The database
    ''' is untouched until gravar deletes and rewrites all lines.
    ''' </summary>
    Private Sub eliminarProducto()
        If lvListado.SelectedIndices.Count <> 0 Then
            If MsgBox("¿Esta seguro que quiere borrar la Producto seleccionada?", vbYesNo + vbInformation, "Aviso") = vbYes Then
                Dim fila As Integer = lvListado.SelectedIndices(0)
                lvListado.Items.RemoveAt(fila)
                lvListado.Refresh()
                calcularTotal()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Needs at least two lines, so with a single line neither Delete nor the move keys do anything
    ''' here. KeyData includes modifiers, so only Ctrl+Up and Ctrl+Down move a line, and plain
    ''' arrows keep their normal navigation.
    ''' </summary>
    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        If lvListado.Items.Count = 0 OrElse lvListado.Items.Count = 1 Then Exit Sub

        Select Case e.KeyData
            Case Keys.Delete
                eliminarProducto()

            Case Keys.Up Or Keys.Control
                MoverSeleccion(Function(index As Int32) index = 0, Function(index As Int32) index - 1)
            Case Keys.Down Or Keys.Control
                MoverSeleccion(Function(index As Int32) index = lvListado.Items.Count - 1, Function(index As Int32) index + 1)
        End Select
    End Sub

    ''' <summary>
    ''' validacion tells whether the selected row is already at the boundary, and operacion gives
    ''' its target index. The same ListViewItem object is removed and inserted again, so its cells
    ''' and color move with it. Example: Ctrl+Up on row 2 removes it and inserts it at 1. Row order
    ''' matters because gravar saves each row's index as "orden".
    ''' </summary>
    Private Sub MoverSeleccion(ByVal validacion As Func(Of Int32, Boolean), operacion As Func(Of Int32, Int32))
        'variables necesarias para las operaciones
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        Dim item As ListViewItem = lvListado.SelectedItems(0)

        'Si no me encuentro en el primer elemento en el caso de subir, o en el último elto en caso de bajar
        If validacion(item.Index) Then Exit Sub

        Dim index As Int32 = operacion(item.Index)

        'defino el nuevo indice y se produce el intercambio
        lvListado.Items.RemoveAt(item.Index)
        lvListado.Items.Insert(index, item)

        'dejo el componente con foco
        lvListado.Focus()

        'recupero elemento, elemento que se ha movido arriba o abajo
        lvListado.Items(index).Selected = True
    End Sub

    Private Sub lvListado_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lvListado.DoubleClick
        modificarProducto()
    End Sub

    Private Sub btmImprimir_Click(sender As System.Object, e As System.EventArgs)
    End Sub
    Private Sub btnGuardarPdf_Click(sender As System.Object, e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Saves only when there is at least one line. Header amounts are the sums of lvTotales columns
    ''' 1, 3, 5 and 7, the total comes from txtTotal, and pdf is true while a document image is
    ''' shown. An empty lbId inserts a new purchase and reads back its id; otherwise the existing
    ''' row is updated. The lines are then replaced completely.
    ''' </summary>
    Private Sub gravar(revisar As Boolean)
        If lvListado.Items.Count <> 0 Then

            frmProgreso.Show()
            ' txtFecha holds only day and month, so lbejercicio ("/" plus the year) is appended to
            ' form the full date.
            Dim fecha As String = formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text))
            Dim numero As String = txtNumero.Text.Replace("'", "''")
            Dim idProveedor As Integer = lbIdProveedor.Text
            Dim idActividad As Integer = txtActividad.SelectedValue

            'anyadido 10-05-2013
            Dim baseImp As Double
            Dim iva As Double
            Dim recargo As Double
            Dim retencion As Double
            Dim total As Double

            For i As Integer = 0 To lvTotales.Items.Count - 1
                If lvTotales.Items(i).SubItems(1).Text <> "" Then baseImp += CDbl(lvTotales.Items(i).SubItems(1).Text)
                If lvTotales.Items(i).SubItems(3).Text <> "" Then iva += CDbl(lvTotales.Items(i).SubItems(3).Text)
                If lvTotales.Items(i).SubItems(5).Text <> "" Then recargo += CDbl(lvTotales.Items(i).SubItems(5).Text)
                If lvTotales.Items(i).SubItems(7).Text <> "" Then retencion += CDbl(lvTotales.Items(i).SubItems(7).Text)
            Next

            If txtTotal.Text <> "" Then total = CDbl(txtTotal.Text)
            Dim pdf As Boolean = False
            If pbInterprete.Image IsNot Nothing Then pdf = True
            ' An empty lbId means the purchase is not yet stored, so this path inserts it. Once
            ' the new id is in lbId, later saves from the same form take the UPDATE path.
            If lbId.Text = "" Then
                execSql("INSERT INTO gast_compras (idtipocompra, fecha, numero, serie, idproveedor, base, iva, recargo, retencion,  total, formapago, numpagos, idactividad, revisar, pdf, sincronizado) VALUES (600, '" & fecha & "', '" & numero & "', '', " & idProveedor & ", '" & formatoDecimalDb(baseImp) & "','" & formatoDecimalDb(iva) & "','" & formatoDecimalDb(recargo) & "','" & formatoDecimalDb(retencion) & "','" & formatoDecimalDb(total) & "', 'EFECTIVO', 0,  " & idActividad & ", " & revisar & ", " & pdf & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)
                lbId.Text = consultar("SELECT Max(gast_compras.id) AS Maxid FROM gast_compras", bdEmpresaServer).Rows(0).Item("Maxid")

                ''paso uso del buzon a pdf compra
                If lbFila.Text <> "" Then
                    Dim fila As Integer = lbFila.Text
                    Dim rutaOrg As String = "emp_" & IDEMPRESAACTIVA & "/buzon/" & lvBuzon.Items(fila).SubItems(2).Text
                    Dim rutaDst As String = "/emp_" & IDEMPRESAACTIVA & "/" & lbejercicio.Text.Remove(0, 1) & "/compras"
                    Dim nombreDest As String = "factura_" & lbId.Text & ".pdf"
                    renombraArchivosServidor(rutaOrg, rutaDst, nombreDest)
                    ' The row's date and name are blanked, not removed, so the mailbox row indexes
                    ' held in lbFila stay valid and the row no longer names a file that has moved.
                    With lvBuzon.Items(fila)
                        .SubItems(1).Text = ""
                        .SubItems(2).Text = ""
                    End With
                End If
            Else
                execSql("UPDATE gast_compras SET idtipocompra=600, fecha='" & fecha & "', numero='" & numero & "', serie='', idproveedor=" & idProveedor & ",  base='" & formatoDecimalDb(baseImp) & "', iva='" & formatoDecimalDb(iva) & "', recargo='" & formatoDecimalDb(recargo) & "', retencion='" & formatoDecimalDb(retencion) & "', total='" & formatoDecimalDb(total) & "', formapago='EFECTIVO', numpagos=0, idActividad=" & idActividad & ", revisar=" & revisar & ", pdf=" & pdf & ", sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbId.Text & "", bdEmpresaServer)
            End If

            'eliminar antiguas partidas
            execSql("DELETE FROM gast_compras_productos WHERE idcompra=" & lbId.Text & " ", bdEmpresaServer)
            ' The last row index serves both as the inclusive loop bound and as the progress
            ' maximum.
            Dim rowCount As Integer = lvListado.Items.Count - 1
            frmProgreso.pbProceso.Maximum = rowCount

            ' Company setting that decides whether each line's purchase price is also passed to
            ' actualizarPreciosVenta.
            Dim actualizarTarifa As Boolean = RWEMPRESA("comprasActualizarTarifa")

            For i As Integer = 0 To rowCount
                Dim idproducto As Integer = lvListado.Items(i).SubItems(10).Text

                Dim fechaCadu As String = "NULL"
                ' An empty expiry is written as SQL NULL; otherwise the date is quoted in database
                ' format.
                If lvListado.Items(i).SubItems(2).Text <> "" Then fechaCadu = "'" & formatoFechaDb(CDate(lvListado.Items(i).SubItems(2).Text)) & "'"
                Dim lote As String = lvListado.Items(i).SubItems(3).Text.Replace("'", "''")

                Dim cantidad As Double
                If lvListado.Items(i).SubItems(4).Text <> "" Then cantidad = lvListado.Items(i).SubItems(4).Text Else cantidad = 0
                Dim precio As Double
                If lvListado.Items(i).SubItems(5).Text <> "" Then precio = lvListado.Items(i).SubItems(5).Text Else precio = 0
                Dim subtotal As Double
                If lvListado.Items(i).SubItems(6).Text <> "" Then subtotal = lvListado.Items(i).SubItems(6).Text Else subtotal = 0
                Dim dto As Double
                If lvListado.Items(i).SubItems(7).Text <> "" Then dto = lvListado.Items(i).SubItems(7).Text Else dto = 0
                Dim total_prod As Double
                If lvListado.Items(i).SubItems(8).Text <> "" Then total_prod = lvListado.Items(i).SubItems(8).Text Else total_prod = 0
                Dim iva_prod As Double
                If lvListado.Items(i).SubItems(9).Text <> "" Then iva_prod = lvListado.Items(i).SubItems(9).Text Else iva_prod = 0
                ' The VAT amount is taken on the line total after discount; for example, a total
                ' of 6,75 at 21 gives 1,4175.
                Dim cuotaiva As Double = total_prod * iva_prod / 100

                Dim yh = "NULL"
                If lvListado.Items(i).SubItems(11).Text <> "" Then yh = "'" & lvListado.Items(i).SubItems(11).Text.Replace("'", "''") & "'"

                Dim udsConversion As Double = lvListado.Items(i).SubItems(12).Text
                ' The review flag is stored as true exactly when the row is orange, which is the
                ' color cargarCompra gives to flagged lines.
                Dim revisarprod As Boolean = lvListado.Items(i).BackColor = Color.Orange

                execSql("INSERT INTO gast_compras_productos (orden, idcompra, idproducto, caducidad, lote,  cantidad, precio, subtotal, dto, total, iva, cuotaiva, coordenadas, uds_conversion, revisar) VALUES (" & i & ", " & lbId.Text & ", " & idproducto & ", " & fechaCadu & ", '" & lote & "', '" & formatoDecimalDb(cantidad) & "', '" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(subtotal) & "', '" & formatoDecimalDb(dto) & "', '" & formatoDecimalDb(total_prod) & "', '" & formatoDecimalDb(iva_prod) & "', '" & formatoDecimalDb(cuotaiva) & "', " & yh & ", '" & formatoDecimalDb(udsConversion) & "', " & revisarprod & ")", bdEmpresaServer)


                ' Every saved line also records, for this supplier and product, the last price and
                ' discount.
                modProveedores.guardarProducto(idProveedor, idproducto, precio, dto)

                If actualizarTarifa Then actualizarPreciosVenta(idproducto, precio)

                frmProgreso.progreso(i)
            Next

            frmProgreso.Close()
        End If
    End Sub

    ''' <summary>
    ''' Closing the form saves without the review flag and runs inventario("Compra") unless the
    ''' purchase is locked. gravar does nothing when there are no lines.
    ''' </summary>
    Private Sub frmEditarcompra_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        'bloqueo
        If chBloqueo.Checked = False Then
            gravar(False)

            inventario("Compra")
        End If
        Dispose()
    End Sub
    ''' <summary>
    ''' Leaving the date box normalizes it to day/month, using the year taken from lbejercicio.
    ''' </summary>
    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        txtFecha.Text = formatoDDMM(txtFecha.Text, lbejercicio.Text.Replace("/", ""))
    End Sub

    ''' <summary>
    ''' Checking the box disables the editing controls, the interpret and save buttons and the
    ''' document view. The checkbox is visible only while checked, so once unchecked it is hidden.
    ''' </summary>
    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        Select Case chBloqueo.Checked
            Case True
                txtActividad.Enabled = False
                gb2.Enabled = False
                pnControlesFactura.Enabled = False
                pnTotales.Enabled = False

                btnInterpretar.Enabled = False
                btnGravar.Enabled = False
                pbInterprete.Enabled = False
                chBloqueo.Visible = True
            Case Else 'False
                txtActividad.Enabled = True
                gb2.Enabled = True
                pnControlesFactura.Enabled = True
                pnTotales.Enabled = True

                btnInterpretar.Enabled = True
                btnGravar.Enabled = True
                pbInterprete.Enabled = True
                chBloqueo.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Appends one mailbox row per file in the chosen folder, with the next row index as text, the
    ''' creation date and the path text in column 2.
    ''' </summary>
    Private Sub btnBuscarPartida_Click(sender As Object, e As EventArgs)
        Dim dlg As New FolderBrowserDialog
        dlg.SelectedPath = Application.StartupPath
        If dlg.ShowDialog = DialogResult.OK Then
            Dim ruta As String = dlg.SelectedPath
            Dim infoDir As DirectoryInfo = New DirectoryInfo(ruta)
            Dim fichInfo() As FileInfo = infoDir.GetFiles
            For Each f As FileInfo In fichInfo
                Dim n As Integer = lvBuzon.Items.Count
                lvBuzon.Items.Add(n)
                lvBuzon.Items(n).SubItems.Add(f.CreationTime.ToShortDateString)
                lvBuzon.Items(n).SubItems.Add(ruta & f.Name)
            Next
        End If
    End Sub


    ''' <summary>
    ''' The original picture box size is captured before maximizing, because redimensionar changes
    ''' it and the interpreter needs the size the coordinates were measured against.
    ''' </summary>
    Private Sub frmEditarCompraProductos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PBORIGEN_W = Me.pbInterprete.Width
        PBORIGEN_H = Me.pbInterprete.Height


        Me.WindowState = FormWindowState.Maximized
        redimensionar()
    End Sub

    ''' <summary>
    ''' Lays the form out from the current window size. The document tab control's height follows
    ''' the window height and its width follows its height by a fixed factor, so it stays anchored
    ''' to the right edge. pbInterprete keeps a fixed width-to-height ratio; for example, a height
    ''' of 600 gives a width of 452. The invoice group boxes take the width left of the tab control,
    ''' and the totals panel sits at the bottom right of gb1.
    ''' </summary>
    Friend Sub redimensionar()
        Dim w As Integer, h As Integer

        w = Me.Width - 1437
        h = Me.Height - 682

        tcInterprete.Height = 638 + h
        tcInterprete.Width = 0.8213166144200627 * tcInterprete.Height - 30

        tcInterprete.Left = Me.Width - (tcInterprete.Width + 20)


        lvBuzon.Width = tcInterprete.Width - 20
        ' The file-name column takes whatever width columns 1 and 3 leave free.
        lvBuzon.Columns(2).Width = lvBuzon.Width - (lvBuzon.Columns(1).Width + lvBuzon.Columns(3).Width + 25)
        lvBuzon.Height = tcInterprete.Height - 35

        pbInterprete.Height = tcInterprete.Height - 35
        pbInterprete.Width = pbInterprete.Height * 0.7533333333333333
        pnControlesInterprete.Height = pbInterprete.Height + 5
        btnGravar.Top = pnControlesInterprete.Height - (btnGravar.Height + 5)

        lbTitulo.Width = tcInterprete.Left - 10

        txtActividad.Width = lbTitulo.Width - txtActividad.Left

        gb0.Width = lbTitulo.Width
        gb0.Height = tcInterprete.Height - gb0.Top
        gb2.Width = gb0.Width - 12

        pnNumero.Left = gb2.Width - (pnNumero.Width + 10)
        pnFecha.Left = pnNumero.Left - (pnFecha.Width + 10)
        txtNombre.Width = pnFecha.Left - (txtNombre.Left + 10)

        gb1.Width = gb2.Width
        gb1.Height = gb0.Height - (gb1.Top + 5)
        pnControlesFactura.Left = gb1.Width - (pnControlesFactura.Width + 10)

        lvListado.Width = gb1.Width - 10

        pnTotales.Top = gb1.Height - (pnTotales.Height + 10)
        pnTotales.Left = gb1.Width - (pnTotales.Width + 10)
        lvListado.Height = pnTotales.Top - lvListado.Top

        chBloqueo.Top = gb0.Height + chBloqueo.Height

        pnPaginas.Left = pbInterprete.Width - 10
        pnPaginas.Top = pbInterprete.Height - 15


    End Sub
    Private Sub btnInterpretar_Click(sender As Object, e As EventArgs) Handles btnInterpretar.Click
        interpretarCompra()
    End Sub
    ''' <summary>
    ''' Needs a selected mailbox row. The interpreter receives the supplier table, the original
    ''' picture box size, the picture box itself and the row index.
    ''' </summary>
    Private Sub interpretarCompra()
        If lvBuzon.SelectedItems.Count = 0 Then Exit Sub
        Dim fila As Integer = lvBuzon.SelectedIndices(0)
        modInterpreteCompraNeo.interpretar(tbSujetos, PBORIGEN_H, PBORIGEN_W, pbInterprete, fila)
    End Sub
    ''' <summary>
    ''' Opens the selected mailbox document: its row goes into lbFila, page 1 is rendered, overlays
    ''' and fields are cleared with limpiar(False), the interpreter runs, and the view switches to
    ''' tab index 1. The progress bar counts these four steps.
    ''' </summary>
    Private Sub lvInterprete_DoubleClick(sender As Object, e As EventArgs) Handles lvBuzon.DoubleClick
        If lvBuzon.SelectedItems.Count = 0 Then Exit Sub
        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = 4


        lbFila.Text = lvBuzon.SelectedIndices(0)
        frmProgreso.progreso(1)
        cargarImagen(lbFila.Text)
        frmProgreso.progreso(2)
        pbInterprete.Controls.Clear()
        limpiar(False)
        frmProgreso.progreso(3)
        interpretarCompra()
        frmProgreso.progreso(4)
        Me.tcInterprete.SelectTab(1)
        frmProgreso.Close()

        txtCif.Select()
    End Sub
    ''' <summary>
    ''' A purchase needs at least one line before it is saved. After saving, the form is disposed if
    ''' no mailbox row is selected or if the current row is the last one. Otherwise it moves to the
    ''' next mailbox row and loads it in the same steps as a double click.
    ''' </summary>
    Private Sub btnGravar_Click(sender As Object, e As EventArgs) Handles btnGravar.Click
        If lvListado.Items.Count = 0 Then
            MsgBox("Debe poner al menos alguna partida", vbInformation, "Aviso")
            Exit Sub
        End If
        gravar(False)
        If lvBuzon.SelectedItems.Count = 0 Then
            Dispose()
            Exit Sub
        End If

        If lbFila.Text <> "" Then
            Dim fila As Integer = CInt(lbFila.Text)
            fila = fila + 1
            If fila >= lvBuzon.Items.Count Then
                Dispose()
                Exit Sub
            End If

            lbFila.Text = fila
            lvBuzon.Items(fila).Selected = True

            frmProgreso.Show()
            frmProgreso.pbProceso.Maximum = 4

            frmProgreso.progreso(1)
            cargarImagen(lbFila.Text)
            frmProgreso.progreso(2)
            pbInterprete.Controls.Clear()
            limpiar(False)
            frmProgreso.progreso(3)
            interpretarCompra()
            frmProgreso.progreso(4)
            Me.tcInterprete.SelectTab(1)
            frmProgreso.Close()

            txtCif.Select()
        End If
    End Sub
    Private Sub lvInterprete_KeyDown(sender As Object, e As KeyEventArgs) Handles lvBuzon.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                eliminarDocumentoInterprete()
        End Select
    End Sub
    ''' <summary>
    ''' Row index of the last mailbox document deleted, or -1 when the last attempt deleted nothing.
    ''' btnEliminarDocumento_Click reads it after calling eliminarDocumentoInterprete.
    ''' </summary>
    Dim filaEliminada As Integer = -1
    ''' <summary>
    ''' After confirmation, deletes the selected document from the server's "buzon" folder and
    ''' blanks its date and name. The row itself is kept so later row indexes do not shift. The view
    ''' is then cleared and, if there is a next row, that row is selected and rendered.
    ''' </summary>
    Private Sub eliminarDocumentoInterprete()
        filaEliminada = -1
        If lvBuzon.SelectedItems.Count = 0 Then Exit Sub
        If MsgBox("Seguro que desea eliminar este documento", vbYesNo + vbInformation, "Aviso") = vbYes Then
            Dim fila As Integer = lvBuzon.SelectedIndices(0)
            filaEliminada = fila
            eliminarArchivosServidor("emp_" & IDEMPRESAACTIVA & "/buzon/" & lvBuzon.Items(fila).SubItems(2).Text)
            With lvBuzon.Items(fila)
                .SubItems(1).Text = ""
                .SubItems(2).Text = ""
            End With

            pbInterprete.Controls.Clear()
            pbInterprete.Image = Nothing
            ' Only the first selected item is deselected, which is enough for a single-selection
            ' list.
            For Each item As ListViewItem In lvBuzon.SelectedItems
                item.Selected = False
                Exit For
            Next
            Dim f As Integer = fila + 1
            If f < lvBuzon.Items.Count Then
                lbFila.Text = f
                lvBuzon.Items(f).Selected = True
                cargarImagen(f)
            End If

            txtCif.Focus()
        End If
    End Sub

    ''' <summary>
    ''' For the selected line, deletes the rows of gast_facturas_partidas for this supplier and
    ''' product. It then clears the line's reference and concept and resets its product id to 0 and
    ''' its conversion to 1, leaving amounts and totals as they were.
    ''' </summary>
    Private Sub EliminarTodasLasReferenciasToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles EliminarTodasLasReferenciasToolStripMenuItem.Click
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        Dim fila As Integer = lvListado.SelectedIndices(0)
        Dim referencia As String = lvListado.Items(fila).Text

        If referencia <> "" Then

            Dim idproducto As Integer = lvListado.Items(fila).SubItems(10).Text

            execSql("DELETE FROM gast_facturas_partidas WHERE idproveedor=" & lbIdProveedor.Text & " AND " & " idproducto=" & idproducto & "", bdEmpresaServer)
            lvListado.Items(fila).Text = ""
            lvListado.Items(fila).SubItems(1).Text = ""
            lvListado.Items(fila).SubItems(10).Text = 0
            lvListado.Items(fila).SubItems(12).Text = FormatNumber(1)

        End If

    End Sub


    Private Sub lvBuzon_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvBuzon.SelectedIndexChanged
    End Sub

    Private Sub txtFecha_TextChanged(sender As Object, e As EventArgs) Handles txtFecha.TextChanged
    End Sub
    ''' <summary>
    ''' Shared by the CIF, date and number boxes. It first removes overlays, clears lbInterprete and
    ''' resets all three colors. With a document shown, the focused box is highlighted and lbFoco
    ''' gets its name without "txt" (txtFecha gives "Fecha"). For date and number, the supplier's
    ''' stored zone for that field is then marked on the image.
    ''' </summary>
    Private Sub txtFechaNumero_GotFocus(sender As Object, e As EventArgs) Handles txtCif.GotFocus, txtFecha.GotFocus, txtNumero.GotFocus
        Dim tx As TextBox = sender

        pbInterprete.Controls.Clear()
        lbInterprete.Text = ""
        Dim bco As Color = SystemColors.Window
        txtCif.BackColor = bco
        txtFecha.BackColor = bco
        txtNumero.BackColor = bco


        If IsNothing(pbInterprete.Image) Then Exit Sub

        tx.SelectAll()
        tx.BackColor = Color.Aqua
        lbFoco.Text = tx.Name.Replace("txt", "")

        If tx.Name <> "txtCif" Then
            mapearImagenInterprete(lbFoco.Text)
        End If

    End Sub

    ''' <summary>
    ''' Marca en el documento la zona guardada del proveedor para el campo (Fecha o Numero) y deja en
    ''' lbInterprete el texto leído. Sin proveedor interpretado o sin zona guardada no hace nada.
    ''' </summary>
    Private Sub mapearImagenInterprete(campo As String)
        If rwSujetoEncontrado Is Nothing OrElse Not rwSujetoEncontrado.Table.Columns.Contains(campo) OrElse IsDBNull(rwSujetoEncontrado(campo)) Then Exit Sub
        ' The stored value for the field goes to the interpreter as the zone. The returned text is
        ' kept in lbInterprete, which mostarFila reads when a line with coordinates is edited.
        lbInterprete.Text = modInterpreteCompraNeo.mapearImagen(rwSujetoEncontrado(campo), "", 0, False, PBORIGEN_H, PBORIGEN_W)
    End Sub

    ''' <summary>
    ''' Guarda la referencia con la que el proveedor nombra el producto en su documento, con su
    ''' conversión de unidades.
    ''' </summary>
    Private Sub guardarReferenciaPartida(idProveedor As Integer, idProducto As Integer, referencia As String, udsConversion As Double)
        ' First checks whether this supplier and product already have a row, then inserts or
        ' updates. Through this method the pair keeps a single row. Values go in as the positional
        ' parameters @p0 to @p3.
        If modConexionServer.consultar("SELECT id FROM gast_proveedores_productos WHERE idproveedor=@p0 AND idproducto=@p1", bdEmpresaServer, idProveedor, idProducto).Rows.Count = 0 Then
            modConexionServer.execSql("INSERT INTO gast_proveedores_productos (idproveedor, idproducto, referencia, uds_conversion) VALUES (@p0, @p1, @p2, @p3)", bdEmpresaServer, idProveedor, idProducto, referencia, udsConversion)
        Else
            modConexionServer.execSql("UPDATE gast_proveedores_productos SET referencia=@p2, uds_conversion=@p3 WHERE idproveedor=@p0 AND idproducto=@p1", bdEmpresaServer, idProveedor, idProducto, referencia, udsConversion)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected document, then, if something was deleted and a row follows, selects
    ''' that row and loads it the same way as a double click, interpreting it again. After the last
    ''' row it stops with the view cleared.
    ''' </summary>
    Private Sub btnEliminarDocumento_Click(sender As Object, e As EventArgs) Handles btnEliminarDocumento.Click
        eliminarDocumentoInterprete()
        If filaEliminada < 0 Then Exit Sub

        If lbFila.Text <> "" Then
            Dim fila As Integer = filaEliminada
            fila = fila + 1
            If fila >= lvBuzon.Items.Count Then
                Exit Sub
            End If

            lbFila.Text = fila
            lvBuzon.Items(fila).Selected = True

            frmProgreso.Show()
            frmProgreso.pbProceso.Maximum = 4

            lbFila.Text = lvBuzon.SelectedIndices(0)
            frmProgreso.progreso(1)
            cargarImagen(lbFila.Text)
            frmProgreso.progreso(2)
            pbInterprete.Controls.Clear()
            limpiar(False)
            frmProgreso.progreso(3)
            interpretarCompra()
            frmProgreso.progreso(4)
            Me.tcInterprete.SelectTab(1)
            frmProgreso.Close()

            txtCif.Select()
        End If
    End Sub

    Private Sub lbTitulo_Click(sender As Object, e As EventArgs) Handles lbTitulo.Click

    End Sub

    Private Sub txtCif_TextChanged(sender As Object, e As EventArgs) Handles txtCif.TextChanged

    End Sub

    Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged

    End Sub


End Class
