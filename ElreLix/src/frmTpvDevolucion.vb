''' <summary>
''' Lets the user choose which lines of a stored delivery note are returned, then sends them to
''' frmEditarTpv as negative lines. Lines are read from ing_albaranespartidas for the id in
''' lbIdAlbaran and shown in lvNota (kept) or lvDevolucion (returned), both with the same eleven
''' columns: id, quantity, reference, concept, price, subtotal, discount, total after discount, VAT
''' rate, VAT amount and total with VAT. Clicking a line moves one unit to the other list, merging
''' it into a matching line and recalculating the totals on both sides. The two "all" buttons reload
''' every line from the database into one list, and btnDevolver copies lvDevolucion into
''' frmEditarTpv.lvNota with negated amounts, asks that form to recompute its total and disposes
''' this one.
''' </summary>
Public Class frmTpvDevolucion

    ''' <summary>
    ''' Fills lvNota with every line of the delivery note and derives each amount from quantity,
    ''' price, discount and VAT rate. For quantity 2, price 10, discount 10 and VAT 21 this gives
    ''' subtotal 20, 18 after discount, VAT 3.78 and total 21.78. lvNota is not cleared first, so
    ''' each call appends all the rows again.
    ''' </summary>
    Friend Sub cargarDatos()
        ' Val reads only the leading numeric part of the label text and CLng makes it a whole
        ' number, so text with no leading digits queries idalbaran 0.
        Dim dt As DataTable = consultar("SELECT * FROM ing_albaranespartidas WHERE idalbaran=" & CLng(Val(lbIdAlbaran.Text)), bdEmpresaServer)
        For numlinea As Integer = 0 To dt.Rows.Count - 1

            With lvNota
                Dim cant As Double = dt.Rows(numlinea)("cantidad")
                Dim precio As Double = dt.Rows(numlinea)("precio")
                Dim subtotal As Double = cant * precio
                Dim dto As Double = dt.Rows(numlinea)("dto")
                Dim ttSdto As Double = subtotal - ((subtotal * dto) / 100)
                Dim tipoIva As Double = dt.Rows(numlinea)("iva")
                Dim cuotaIva As Double = (ttSdto * tipoIva) / 100
                Dim ttConIva As Double = ttSdto + cuotaIva

                .Items.Add(dt.Rows(numlinea)("idproducto"))
                ' The quantity is added without FormatNumber, so a whole quantity stays plain text
                ' such as "2" that Integer.Parse in MoverItem can read.
                .Items(.Items.Count - 1).SubItems.Add(cant) 'cant
                .Items(.Items.Count - 1).SubItems.Add(dt.Rows(numlinea)("referencia"))
                .Items(.Items.Count - 1).SubItems.Add(dt.Rows(numlinea)("concepto"))
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(precio)) 'precio
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(subtotal)) 'subtotal
                ' A zero discount is shown as an empty cell; RecalcularTotales and
                ' EncontrarItemIgual rely on that blank text, reading it as 0 and matching it
                ' literally.
                If dto <> 0 Then
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(dto)) 'dto
                Else
                    .Items(.Items.Count - 1).SubItems.Add("") 'dto
                End If
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(ttSdto)) 'ttSdto
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(tipoIva)) 'iva
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(cuotaIva)) 'ivaCuota
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(ttConIva)) 'ttConIva
            End With
        Next

    End Sub


    ''' <summary>
    ''' Turns every line in lvDevolucion into a return line on frmEditarTpv; units still in lvNota
    ''' are not sent.
    ''' </summary>
    Private Sub btnDevolver_Click(sender As Object, e As EventArgs) Handles btnDevolver.Click
        ' With nothing to return the form stays open and frmEditarTpv is left untouched.
        If lvDevolucion.Items.Count = 0 Then Exit Sub

        For i As Integer = 0 To lvDevolucion.Items.Count - 1
            Dim ii As Integer = i

            Dim idProducto As Integer = lvDevolucion.Items(ii).Text
            ' The unary minus converts the cell text to a number and negates it; quantity,
            ' subtotal, discounted total and total with VAT are the only columns negated.
            Dim cant As Integer = -lvDevolucion.Items(ii).SubItems(1).Text
            Dim ref = lvDevolucion.Items(ii).SubItems(2).Text
            Dim concepto = lvDevolucion.Items(ii).SubItems(3).Text
            ' Price, discount, VAT rate and VAT amount are copied as displayed, without a sign
            ' change.
            Dim precio = lvDevolucion.Items(ii).SubItems(4).Text
            ' The negated subtotal is stored back as a string without FormatNumber, so it can show
            ' a different number of decimals than the other columns.
            Dim subtotal As String = -lvDevolucion.Items(ii).SubItems(5).Text
            Dim dto = lvDevolucion.Items(ii).SubItems(6).Text
            Dim total As String = -lvDevolucion.Items(ii).SubItems(7).Text
            Dim tipoIva = lvDevolucion.Items(ii).SubItems(8).Text
            Dim cuotaIva = lvDevolucion.Items(ii).SubItems(9).Text
            Dim ttConIva As String = -lvDevolucion.Items(ii).SubItems(10).Text

            ' Columns are added in the same order as this form's lists, so frmEditarTpv.lvNota
            ' gets the same eleven-column layout.
            With frmEditarTpv.lvNota
                .Items.Add(idProducto)
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(cant))
                .Items(.Items.Count - 1).SubItems.Add(ref)
                .Items(.Items.Count - 1).SubItems.Add(concepto)
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(precio))
                .Items(.Items.Count - 1).SubItems.Add(subtotal)
                .Items(.Items.Count - 1).SubItems.Add(dto)
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(total))
                .Items(.Items.Count - 1).SubItems.Add(tipoIva)
                .Items(.Items.Count - 1).SubItems.Add(cuotaIva)
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(ttConIva))
            End With
        Next

        ' The total is recomputed only after every returned line has been added, so it includes
        ' all of them.
        frmEditarTpv.calcularTotal()
        ' The form is disposed once its lines are copied, so it cannot be used to send the same
        ' return twice.
        Me.Dispose()
    End Sub


    ''' <summary>
    ''' Clears both lists and reloads every line from the database into lvDevolucion, discarding any
    ''' unit-by-unit moves made before.
    ''' </summary>
    Private Sub btnTodoTiket_Click(sender As Object, e As EventArgs) Handles btnTodoTiket.Click
        lvNota.Items.Clear()
        lvDevolucion.Items.Clear()
        Dim dt As DataTable = consultar("SELECT * FROM ing_albaranespartidas WHERE idalbaran=" & CLng(Val(lbIdAlbaran.Text)), bdEmpresaServer)
        For numlinea As Integer = 0 To dt.Rows.Count - 1

            With lvDevolucion
                Dim cant As Double = dt.Rows(numlinea)("cantidad")
                Dim precio As Double = dt.Rows(numlinea)("precio")
                Dim subtotal As Double = cant * precio
                Dim dto As Double = dt.Rows(numlinea)("dto")
                Dim ttSdto As Double = subtotal - ((subtotal * dto) / 100)
                Dim tipoIva As Double = dt.Rows(numlinea)("iva")
                Dim cuotaIva As Double = (ttSdto * tipoIva) / 100
                Dim ttConIva As Double = ttSdto + cuotaIva

                .Items.Add(dt.Rows(numlinea)("idproducto"))
                .Items(.Items.Count - 1).SubItems.Add(cant) 'cant
                .Items(.Items.Count - 1).SubItems.Add(dt.Rows(numlinea)("referencia"))
                .Items(.Items.Count - 1).SubItems.Add(dt.Rows(numlinea)("concepto"))
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(precio)) 'precio
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(subtotal)) 'subtotal
                If dto <> 0 Then
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(dto)) 'dto
                Else
                    .Items(.Items.Count - 1).SubItems.Add("") 'dto
                End If
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(ttSdto)) 'ttSdto
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(tipoIva)) 'iva
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(cuotaIva)) 'ivaCuota
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(ttConIva)) 'ttConIva
            End With
        Next

    End Sub

    ''' <summary>
    ''' Mirror of btnTodoTiket_Click: clears both lists and reloads every line into lvNota, undoing
    ''' all moves to lvDevolucion.
    ''' </summary>
    Private Sub btnTodoDevolucion_Click(sender As Object, e As EventArgs) Handles btnTodoDevolucion.Click
        lvNota.Items.Clear()
        lvDevolucion.Items.Clear()
        Dim dt As DataTable = consultar("SELECT * FROM ing_albaranespartidas WHERE idalbaran=" & CLng(Val(lbIdAlbaran.Text)), bdEmpresaServer)
        For numlinea As Integer = 0 To dt.Rows.Count - 1

            With lvNota
                Dim cant As Double = dt.Rows(numlinea)("cantidad")
                Dim precio As Double = dt.Rows(numlinea)("precio")
                Dim subtotal As Double = cant * precio
                Dim dto As Double = dt.Rows(numlinea)("dto")
                Dim ttSdto As Double = subtotal - ((subtotal * dto) / 100)
                Dim tipoIva As Double = dt.Rows(numlinea)("iva")
                Dim cuotaIva As Double = (ttSdto * tipoIva) / 100
                Dim ttConIva As Double = ttSdto + cuotaIva

                .Items.Add(dt.Rows(numlinea)("idproducto"))
                .Items(.Items.Count - 1).SubItems.Add(cant) 'cant
                .Items(.Items.Count - 1).SubItems.Add(dt.Rows(numlinea)("referencia"))
                .Items(.Items.Count - 1).SubItems.Add(dt.Rows(numlinea)("concepto"))
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(precio)) 'precio
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(subtotal)) 'subtotal
                If dto <> 0 Then
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(dto)) 'dto
                Else
                    .Items(.Items.Count - 1).SubItems.Add("") 'dto
                End If
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(ttSdto)) 'ttSdto
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(tipoIva)) 'iva
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(cuotaIva)) 'ivaCuota
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(ttConIva)) 'ttConIva
            End With
        Next

    End Sub

    Private Sub lvNota_Click(sender As Object, e As EventArgs) Handles lvNota.Click
        MoverItem(lvNota, lvDevolucion)
    End Sub

    Private Sub lvDevolucion_Click(sender As Object, e As EventArgs) Handles lvDevolucion.Click
        MoverItem(lvDevolucion, lvNota)
    End Sub

    ''' <summary>
    ''' Moves one unit of the first selected line from one list to the other, so repeated clicks
    ''' move a line unit by unit. Integer.Parse needs a whole-number quantity text; a fractional
    ''' quantity throws.
    ''' </summary>
    Private Sub MoverItem(ByVal fromListView As ListView, ByVal toListView As ListView)
        If fromListView.SelectedItems.Count > 0 Then
            ' Only the first selected item is moved per click, even if several are selected.
            Dim fromItem As ListViewItem = fromListView.SelectedItems(0)

            'si el item de origen tiene mas de 1 en la cantidad, restar una unidad porque se pasa al item de destino
            Dim cantOrigen As Integer = Integer.Parse(fromItem.SubItems(1).Text)
            If cantOrigen > 1 Then 'si la cantidad del item origen es mayor que 1, restar una unidad porque se pasa al item de destino
                'decrementar cantidad listviewOrigen
                fromItem.SubItems(1).Text = (cantOrigen - 1).ToString
                'recalcularTotales
                RecalcularTotales(fromItem)
            Else
                'si la cantidad es 1, el item completo se pasa al listview de destino
                fromListView.Items.Remove(fromItem)
            End If

            'comprobar si el item origen ya existe en el listview de destino
            Dim toItem As ListViewItem = EncontrarItemIgual(toListView, fromItem)

            ' Lines are matched by product id, price, discount and VAT rate, so the unit joins the
            ' first destination line with those same values.
            If toItem IsNot Nothing Then
                ' Si el item existe, incrementar la cantidad en el ListView de destino en 1
                Dim cantidad As Integer = Integer.Parse(toItem.SubItems(1).Text)
                toItem.SubItems(1).Text = (cantidad + 1).ToString ' Asumiendo que la cantidad está en la segunda columna
                'recalcularTotales
                RecalcularTotales(toItem)
            Else
                ' Si el item no existe, copiar el item del ListView origen al ListView destino con la cantidad en 1
                Dim newItem As ListViewItem = CType(fromItem.Clone(), ListViewItem)
                ' The clone keeps fromItem's texts even when fromItem was just removed from its
                ' list, so a single-unit line moves with all its columns.
                newItem.SubItems(1).Text = "1" 'igualar cantidad a 1
                'recalcularTotales
                RecalcularTotales(newItem)
                ' Totals are rewritten before the row is added, so it appears already recalculated
                ' for quantity 1.
                toListView.Items.Add(newItem)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Returns the first item with the same id, price, discount and VAT rate texts, or Nothing
    ''' when there is none.
    ''' </summary>
    Private Function EncontrarItemIgual(ByVal toListView As ListView, ByVal fromItem As ListViewItem) As ListViewItem
        For Each item As ListViewItem In toListView.Items
            ' Comparison is on displayed text, so values formatted differently never match, and
            ' reference and concept are not compared.
            If item.SubItems(0).Text = fromItem.SubItems(0).Text AndAlso item.SubItems(4).Text = fromItem.SubItems(4).Text AndAlso item.SubItems(6).Text = fromItem.SubItems(6).Text AndAlso item.SubItems(8).Text = fromItem.SubItems(8).Text Then
                Return item
            End If
        Next
        Return Nothing
    End Function


    ''' <summary>
    ''' Rewrites the derived columns 5, 7, 9 and 10 from quantity, price, discount and VAT rate in
    ''' columns 1, 4, 6 and 8; id, reference and concept are left as they are.
    ''' </summary>
    Private Sub RecalcularTotales(ByVal item As ListViewItem)
        'esta sub sirve para recalcular los totales al pasar una partida al listview de devolucion o recuperarlo al tiket
        '(cant)
        Dim cant As Double = Double.Parse(item.SubItems(1).Text)
        '(precio)
        Dim precio As Double = Double.Parse(item.SubItems(4).Text)
        '(dto)
        Dim dtoPercentStr = item.SubItems(6).Text
        Dim dtoPercent As Double = 0
        ' A blank discount, as written for a zero discount when lines are loaded, counts as 0
        ' instead of failing Double.Parse.
        If dtoPercentStr <> "" Then dtoPercent = Double.Parse(item.SubItems(6).Text)
        '(iva)
        Dim TipoIva As Double = Double.Parse(item.SubItems(8).Text)

        'calculos
        Dim subtotal As Double = cant * precio
        Dim ttSdto As Double = subtotal - subtotal * (dtoPercent / 100)
        ' For quantity 1, price 10, no discount and VAT 21: subtotal 10, after discount 10, total
        ' with VAT 12.10.
        Dim ttConIva As Double = ttSdto + ttSdto * (TipoIva / 100)

        item.SubItems(5).Text = FormatNumber(subtotal)
        item.SubItems(7).Text = FormatNumber(ttSdto)
        ' The VAT amount is the difference between the two totals, 2.10 in the example above, so
        ' the shown amount and totals always agree.
        item.SubItems(9).Text = FormatNumber(ttConIva - ttSdto)
        item.SubItems(10).Text = FormatNumber(ttConIva)

    End Sub

    'Evento al cerrar formulario
    Private Sub frmTpvDevolucion_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing the form disposes it, so the next time it is opened it starts from a fresh
        ' instance.
        Me.Dispose()
    End Sub

End Class
