' Handles the labour lines of a mechanical work order in a Windows Forms form. cargarDatos reads
' the order header, its labour lines and its materials from the database into controls and two
' list views. modificarOrden copies the selected lvOrdenes row into the editor fields and stores
' its index in lbFilaOrden, and gravarOrden then either appends a new row (lbFilaOrden empty) or
' overwrites that row. Every load, add, edit and delete ends with calcularTotalesOrden, which
' rebuilds the per-VAT-rate summary in lvTotalesOrden from scratch. All these methods share the
' lvOrdenes column order: 1 referencia, 2 concepto, 3 cantidad, 4 precio, 5 subtotal, 6 dto, 7
' total, 8 iva, 9 tipoIva.
Partial Public Class frmEditarOrdenTrabajoMecanica
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Saves the editor fields as a labour line. Only concepto is required. Numeric fields are
    ''' stored as FormatNumber text, or as empty text when the field is blank, so non-numeric text
    ''' in them makes FormatNumber raise an error.
    ''' </summary>
    Private Sub gravarOrden()
        If txtConceptoOrden.Text = "" Then
            MsgBox("Debe poner el concepto de la orden", vbInformation, "Aviso")
            txtConceptoOrden.Select()
            Exit Sub
        End If
        Dim referencia As String = txtReferenciaOrden.Text
        Dim concepto As String = txtConceptoOrden.Text
        Dim cantidad As String = ""
        If txtCantidadOrden.Text <> "" Then
            cantidad = FormatNumber(txtCantidadOrden.Text)
        End If
        Dim precio As String = ""
        If txtPrecioOrden.Text <> "" Then
            precio = FormatNumber(txtPrecioOrden.Text)
        End If
        Dim subtotal As String = If(txtSubtotalOrden.Text <> "", FormatNumber(txtSubtotalOrden.Text), "")
        Dim dto As String = If(txtDtoOrden.Text <> "", FormatNumber(txtDtoOrden.Text), "")
        Dim total As String = ""
        Dim iva As String = ""
        ' The VAT rate is kept only when the line has a total. A line without a total therefore
        ' stores an empty rate, which calcularTotalesOrden counts as 0.
        If txtTotalOrden.Text <> "" Then
            total = FormatNumber(txtTotalOrden.Text)
            iva = txtIvaOrden.Text
        End If
        Dim tipoIva As String = lbtipoIvaOrden.Text
        Dim i As Integer
        ' An empty lbFilaOrden means a new line. modificarOrden fills it with the index of the row
        ' being edited.
        If lbFilaOrden.Text = "" Then
            i = lvOrdenes.Items.Count
            With lvOrdenes
                ' New rows get 0 as item text, while rows loaded in cargarDatos carry the database
                ' id there. i was read before Add, so it is the new row's index. Sub-items must be
                ' added in this order because other methods read them by position.
                .Items.Add(0)
                .Items(i).SubItems.Add(referencia)
                .Items(i).SubItems.Add(concepto)
                .Items(i).SubItems.Add(cantidad)
                .Items(i).SubItems.Add(precio)
                .Items(i).SubItems.Add(subtotal)
                .Items(i).SubItems.Add(dto)
                .Items(i).SubItems.Add(total)
                .Items(i).SubItems.Add(iva)
                .Items(i).SubItems.Add(tipoIva)
            End With
            limpiarOrden()
            txtReferenciaOrden.Select()

        Else
            ' Overwrites the row whose index modificarOrden stored. The tipoIva column takes
            ' whatever lbtipoIvaOrden shows now, because modificarOrden does not load it into the
            ' editor.
            i = CInt(lbFilaOrden.Text)
            With lvOrdenes
                .Items(i).SubItems(1).Text = referencia
                .Items(i).SubItems(2).Text = concepto
                .Items(i).SubItems(3).Text = cantidad
                .Items(i).SubItems(4).Text = precio
                .Items(i).SubItems(5).Text = subtotal
                .Items(i).SubItems(6).Text = dto
                .Items(i).SubItems(7).Text = total
                .Items(i).SubItems(8).Text = iva
                .Items(i).SubItems(9).Text = tipoIva
            End With
            cancelarorden()
        End If
        calcularTotalesOrden()
    End Sub
#Region "CargarDatos"
    ''' <summary>
    ''' Loads the order whose id is in lbid. Rows(0) assumes the query returns at least one row.
    ''' lbid.Text is concatenated straight into each SQL string.
    ''' </summary>
    Friend Sub cargarDatos()
        'ordenestrabajo
        Dim dt As DataTable = consultar("SELECT * FROM ing_ordenestrabajo WHERE id =" & lbid.Text, bdEmpresaServer)
        Dim dr = dt.Rows(0)
        'carga datos
        txtActividad.SelectedValue = dr("idactividad")
        txtNumero.Text = dr("numero")
        ' The date is split: day/month goes into txtFecha and the year, prefixed with a slash,
        ' into lbejercicio.
        txtFecha.Text = Format(dr("fecha"), "dd/MM")
        lbejercicio.Text = "/" & Format(dr("fecha"), "yyyy")
        lbidcliente.Text = dr("idcliente")
        ' Runs only after lbidcliente has been filled from the row.
        cargarDatosCliente("id")
        txtVehiculo.SelectedValue = dr("idVehiculo")
        txtKilometros.Text = dr("kilometros")
        chCompletado.Checked = dr("completado")
        'ordenestrabajoOrden
        Dim dtOrden As DataTable = consultar("SELECT * FROM ing_ordenestrabajoOrden WHERE idOrdenTrabajo = " & lbid.Text, bdEmpresaServer)
        ' Rows are addressed as Items(fila), which only lines up if lvOrdenes is empty before
        ' loading.
        For fila = 0 To dtOrden.Rows.Count - 1
            Dim drOrden = dtOrden.Rows(fila)
            With lvOrdenes
                .Items.Add(drOrden("id"))
                .Items(fila).SubItems.Add(drOrden("referencia"))
                .Items(fila).SubItems.Add(drOrden("concepto"))
                .Items(fila).SubItems.Add(drOrden("cantidad"))
                .Items(fila).SubItems.Add(drOrden("precio"))
                .Items(fila).SubItems.Add(drOrden("subtotal"))
                .Items(fila).SubItems.Add(drOrden("dto"))
                .Items(fila).SubItems.Add(drOrden("total"))
                .Items(fila).SubItems.Add(drOrden("iva"))
                .Items(fila).SubItems.Add(drOrden("tipoiva"))
            End With
        Next
        calcularTotalesOrden()

        ' Materials use the same column layout as labour lines, plus idProducto as an extra last
        ' column.
        Dim dtMateriales As DataTable = consultar("SELECT * FROM ing_ordenestrabajoMateriales WHERE idOrdenTrabajo = " & lbid.Text, bdEmpresaServer)
        For fila = 0 To dtMateriales.Rows.Count - 1
            Dim drMateriales = dtMateriales.Rows(fila)
            With lvMateriales
                .Items.Add(drMateriales("id"))
                .Items(fila).SubItems.Add(drMateriales("referencia"))
                .Items(fila).SubItems.Add(drMateriales("concepto"))
                .Items(fila).SubItems.Add(drMateriales("cantidad"))
                .Items(fila).SubItems.Add(drMateriales("precio"))
                .Items(fila).SubItems.Add(drMateriales("subtotal"))
                .Items(fila).SubItems.Add(drMateriales("dto"))
                .Items(fila).SubItems.Add(drMateriales("total"))
                .Items(fila).SubItems.Add(drMateriales("iva"))
                .Items(fila).SubItems.Add(drMateriales("tipoiva"))
                .Items(fila).SubItems.Add(drMateriales("idProducto"))
            End With
        Next
        calcularTotalesMateriales()
    End Sub
#End Region


#Region "Orden de trabajo"
    ''' <summary>
    ''' Groups lines by VAT rate. Summary columns are 1 base, 2 rate, 3 VAT amount and 4 base plus
    ''' VAT. For example, a line with total 100 at 21 creates the row 100,00 / 21,00 / 21,00 /
    ''' 121,00. A second line with total 50 at 21 updates that row to base 150, VAT 31,5 and total
    ''' 181,5.
    ''' </summary>
    Friend Sub calcularTotalesOrden()
        lvTotalesOrden.Items.Clear()

        Dim TotalOrdenes As Double
        For i = 0 To lvOrdenes.Items.Count - 1
            Dim subtotalOrdenes As Double
            ' Column 7 is the discounted total, so the taxable base already includes the discount.
            If lvOrdenes.Items(i).SubItems(7).Text <> "" Then
                subtotalOrdenes = CDbl(lvOrdenes.Items(i).SubItems(7).Text)
            Else
                subtotalOrdenes = 0
            End If

            Dim ivaOrdenes As Double
            If lvOrdenes.Items(i).SubItems(8).Text <> "" Then
                ivaOrdenes = CDbl(lvOrdenes.Items(i).SubItems(8).Text)
            Else
                ivaOrdenes = 0
            End If

            Dim iva As Double
            Dim aux1 As Boolean = False

            ' Linear search for a summary row with the same rate. aux1 records whether one was
            ' found.
            For x = 0 To lvTotalesOrden.Items.Count - 1
                Dim cuotaLVTotales As Double
                If lvTotalesOrden.Items(x).SubItems(1).Text <> "" Then
                    cuotaLVTotales = CDbl(lvTotalesOrden.Items(x).SubItems(1).Text)
                Else
                    cuotaLVTotales = 0
                End If

                Dim ivaLVTotales As Double
                If lvTotalesOrden.Items(x).SubItems(2).Text <> "" Then
                    ivaLVTotales = CDbl(lvTotalesOrden.Items(x).SubItems(2).Text)
                Else
                    ivaLVTotales = 0
                End If

                If ivaOrdenes = ivaLVTotales Then
                    cuotaLVTotales = cuotaLVTotales + subtotalOrdenes
                    ' VAT is recomputed on the accumulated base rather than added line by line.
                    iva = cuotaLVTotales * ivaLVTotales / 100
                    ' Zero amounts are shown as empty text instead of 0,00.
                    If cuotaLVTotales <> 0 Then
                        lvTotalesOrden.Items(x).SubItems(1).Text = FormatNumber(cuotaLVTotales)
                    Else
                        lvTotalesOrden.Items(x).SubItems(1).Text = ""
                    End If
                    If iva <> 0 Then
                        lvTotalesOrden.Items(x).SubItems(3).Text = FormatNumber(iva)
                    Else
                        lvTotalesOrden.Items(x).SubItems(3).Text = ""
                    End If
                    lvTotalesOrden.Items(x).SubItems(4).Text = FormatNumber(cuotaLVTotales + iva)
                    aux1 = True
                    Exit For
                End If
            Next

            ' No row has this rate yet, so a new one is appended. Its item text is empty and the
            ' values go into sub-items 1 to 4.
            If Not aux1 Then
                Dim j As Integer
                iva = subtotalOrdenes * ivaOrdenes / 100
                j = lvTotalesOrden.Items.Count
                lvTotalesOrden.Items.Add("")
                If subtotalOrdenes <> 0 Then
                    lvTotalesOrden.Items(j).SubItems.Add(FormatNumber(subtotalOrdenes))
                Else
                    lvTotalesOrden.Items(j).SubItems.Add("")
                End If
                If ivaOrdenes <> 0 Then
                    lvTotalesOrden.Items(j).SubItems.Add(FormatNumber(ivaOrdenes))
                Else
                    lvTotalesOrden.Items(j).SubItems.Add("")
                End If
                If iva <> 0 Then
                    lvTotalesOrden.Items(j).SubItems.Add(FormatNumber(iva))
                Else
                    lvTotalesOrden.Items(j).SubItems.Add("")
                End If
                lvTotalesOrden.Items(j).SubItems.Add(FormatNumber(subtotalOrdenes + iva))
            End If
        Next

        'sumar los importes de la lista de IVAS para mostrar el total de la tarea
        For fila = 0 To lvTotalesOrden.Items.Count - 1
            ' Column 4 is always written through FormatNumber, so CDbl never receives empty text
            ' here.
            TotalOrdenes = TotalOrdenes + CDbl(lvTotalesOrden.Items(fila).SubItems(4).Text)
        Next
        'mostrar datos el importe total de la tarea
        txtTotalOrdenes.Text = FormatNumber(TotalOrdenes)

    End Sub

    Private Sub btnModificarOrden_Click(sender As Object, e As EventArgs) Handles btnModificarOrden.Click
        modificarOrden()
    End Sub

    ''' <summary>
    ''' Only the first selected row is edited. Exits quietly when nothing is selected.
    ''' </summary>
    Private Sub modificarOrden()
        'modificar orden
        If lvOrdenes.SelectedItems.Count = 0 Then Exit Sub
        Dim fila As Integer = lvOrdenes.SelectedIndices(0)
        lbFilaOrden.Text = CStr(fila)
        txtReferenciaOrden.Text = lvOrdenes.Items(fila).SubItems(1).Text
        txtConceptoOrden.Text = lvOrdenes.Items(fila).SubItems(2).Text
        txtCantidadOrden.Text = lvOrdenes.Items(fila).SubItems(3).Text
        txtPrecioOrden.Text = lvOrdenes.Items(fila).SubItems(4).Text
        txtSubtotalOrden.Text = lvOrdenes.Items(fila).SubItems(5).Text
        txtDtoOrden.Text = lvOrdenes.Items(fila).SubItems(6).Text
        txtTotalOrden.Text = lvOrdenes.Items(fila).SubItems(7).Text
        txtIvaOrden.Text = lvOrdenes.Items(fila).SubItems(8).Text

        mostrarEditorOrden()
    End Sub

    ''' <summary>
    ''' Disabling lvOrdenes while the panel is open keeps the selection from changing under the
    ''' index stored in lbFilaOrden.
    ''' </summary>
    Private Sub mostrarEditorOrden()
        pnEditarOrden.Top = 0
        pnEditarOrden.Visible = True

        lvOrdenes.Enabled = False
    End Sub

    Private Sub btnEliminarOrden_Click(sender As Object, e As EventArgs) Handles btnEliminarOrden.Click
        eliminarOrden()
    End Sub

    ''' <summary>
    ''' Removing a row shifts the indices of the rows after it. Totals are recalculated even when
    ''' the user answers No.
    ''' </summary>
    Private Sub eliminarOrden()
        If lvOrdenes.SelectedItems.Count = 0 Then Exit Sub
        If MsgBox("¿Esta seguro que quiere borrar la orden seleccionada?", vbInformation + vbYesNo, "Aviso") = MsgBoxResult.Yes Then
            Dim fila As Integer = lvOrdenes.SelectedIndices(0)
            lvOrdenes.Items.RemoveAt(fila)
            lvOrdenes.Refresh()
        End If
        calcularTotalesOrden()
    End Sub


    ''' <summary>
    ''' Enter saves the line. A typed period is swallowed and a comma is sent instead, so the
    ''' decimal separator entered is always a comma. Any other character outside digits, period,
    ''' comma, minus and backspace is blanked.
    ''' </summary>
    Private Sub txtCantidadPrecioOrden_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidadOrden.KeyPress, txtPrecioOrden.KeyPress, txtDtoOrden.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            gravarOrden()
            e.Handled = True
        End If
        If CStr(e.KeyChar) = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & ChrW(Keys.Back), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Free-text fields only react to Enter, which saves the line.
    ''' </summary>
    Private Sub txtReferenciaConceptoOrden_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtConceptoOrden.KeyPress, txtReferenciaOrden.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            gravarOrden()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Each change to quantity, price or discount refreshes the subtotal and total fields straight
    ''' away.
    ''' </summary>
    Private Sub txtCantidadPrecioOrden_TextChanged(sender As Object, e As EventArgs) Handles txtCantidadOrden.TextChanged, txtPrecioOrden.TextChanged, txtDtoOrden.TextChanged
        calcularOrden()
    End Sub

    ''' <summary>
    ''' Non-numeric or empty input counts as 0, and the discount is a percentage. With cantidad 2,
    ''' precio 15 and dto 10, importe is 30 and total is 27. Results are written unformatted, and
    ''' gravarOrden formats them when it saves. Zero results leave the fields empty.
    ''' </summary>
    Private Sub calcularOrden()
        Dim cantidad As Double
        If IsNumeric(txtCantidadOrden.Text) Then cantidad = CDbl(txtCantidadOrden.Text) Else cantidad = 0
        Dim precio As Double
        If IsNumeric(txtPrecioOrden.Text) Then precio = CDbl(txtPrecioOrden.Text) Else precio = 0

        Dim importe As Double = cantidad * precio
        Dim dto As Double = 0
        If IsNumeric(txtDtoOrden.Text) Then dto = CDbl(txtDtoOrden.Text)
        Dim total As Double = importe - (importe * dto / 100)
        If importe <> 0 Then txtSubtotalOrden.Text = importe Else txtSubtotalOrden.Text = ""
        If total <> 0 Then txtTotalOrden.Text = total Else txtTotalOrden.Text = ""
    End Sub

#End Region

    ''' <summary>
    ''' Double-click editing is ignored while chBloqueo is checked.
    ''' </summary>
    Private Sub lvOrdenes_DoubleClick(sender As Object, e As EventArgs) Handles lvOrdenes.DoubleClick
        If chBloqueo.Checked Then Exit Sub
        modificarOrden()
    End Sub


End Class
