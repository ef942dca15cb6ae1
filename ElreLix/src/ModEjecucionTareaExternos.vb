''' <summary>
''' Manages the external-cost lines of a task in the project execution editing form: a panel of
''' input fields opens above the lvExterno list to add or edit a line, and accepting writes that
''' line back into the list. Each row holds 0 in column 0, then type, reference, units, price and
''' total in columns 1 to 5. lbFilaExterno holds the index of the row being edited as text, or is
''' empty when adding. While the panel is open the list is disabled and shortened, so the stored
''' index cannot drift before accept or cancel restores it. Adds, edits and deletes recompute the
''' grand total from column 5, and accepting may lengthen the task's duration and end date.
''' </summary>
Module modEjecucionTareaExternos
    Friend Sub btnAñadirExterno_Click()
        ' Refills the type combo and the reference autocomplete from values already stored in the
        ' external-cost table before the panel opens.
        cargarTiposGasto()
        With frmEjecucionProyectoEditarTarea
            ' The panel goes to the top and the list moves down from 31 to 55 and shrinks from 237
            ' to 213, making room for the panel; cancel and an edited accept restore these
            ' numbers.
            .pnExterno.Top = 0
            .pnExterno.Visible = True
            .lvExterno.Top = 55
            .lvExterno.Height = 213
            .lvExterno.Enabled = False
        End With
    End Sub
    Private Sub cargarTiposGasto()
        ' GROUP BY returns each stored type once, and clearing the combo first keeps repeated
        ' openings from adding duplicates.
        Dim consulta As DataTable = consultar("SELECT tipo FROM pyt_ejecucion_proyectos_tareas_externos GROUP BY tipo", bdEmpresaServer)
        frmEjecucionProyectoEditarTarea.txtTipoExterno.Items.Clear()
        For f = 0 To consulta.Rows.Count - 1
            frmEjecucionProyectoEditarTarea.txtTipoExterno.Items.Add(consulta.Rows(f).Item("tipo"))
        Next
        ' Set after the items are loaded, so this default shows even if no stored row has it; when
        ' editing, modificarExterno overwrites it with the row's own type.
        frmEjecucionProyectoEditarTarea.txtTipoExterno.Text = "OTRAS EMPRESAS"

        ' Distinct stored references become the autocomplete source; a new collection replaces the
        ' old one on each call.
        Dim consultaReferencia As DataTable = consultar("SELECT referencia FROM pyt_ejecucion_proyectos_tareas_externos GROUP BY referencia", bdEmpresaServer)
        Dim fuenteReferncia As New AutoCompleteStringCollection
        For f = 0 To consultaReferencia.Rows.Count - 1
            fuenteReferncia.Add(consultaReferencia.Rows(f).Item("referencia"))
        Next
        frmEjecucionProyectoEditarTarea.txtReferenciaExterno.AutoCompleteCustomSource = fuenteReferncia
    End Sub
    Friend Sub btnModificarExterno_Click()
        modificarExterno()
    End Sub
    Private Sub modificarExterno()
        ' Loads the combos first, since the row values copied below must override the default
        ' type.
        cargarTiposGasto()
        With frmEjecucionProyectoEditarTarea
            ' With no selection nothing is loaded and the panel stays closed.
            If .lvExterno.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            Dim fila As Integer = .lvExterno.SelectedIndices(0)
            ' A non-empty row index here is what makes aceptarExterno update this row instead of
            ' adding a new one.
            .lbFilaExterno.Text = fila
            .txtTipoExterno.Text = .lvExterno.Items(fila).SubItems(1).Text
            .txtReferenciaExterno.Text = .lvExterno.Items(fila).SubItems(2).Text
            .txtUdExterno.Text = .lvExterno.Items(fila).SubItems(3).Text
            .txtPrecioExterno.Text = .lvExterno.Items(fila).SubItems(4).Text
            .txtTotalExterno.Text = .lvExterno.Items(fila).SubItems(5).Text
            .pnExterno.Top = 0
            .pnExterno.Visible = True
            .lvExterno.Top = 55
            .lvExterno.Height = 213
            .lvExterno.Enabled = False
        End With
    End Sub
    Friend Sub btnEliminarExterno_Click()
        With frmEjecucionProyectoEditarTarea
            If .lvExterno.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            If MsgBox("Seguro que quiere eliminar la partida seleccionada", vbInformation + vbYesNo, "Abiso") = vbYes Then
                ' Only the first selected row is removed.
                Dim fila As Integer = .lvExterno.SelectedIndices(0)
                .lvExterno.Items.RemoveAt(fila)
                .lvExterno.Refresh()
                ' The grand total is recomputed from the rows that remain.
                calcularTotalesExterno()
            End If
        End With
    End Sub
    Private Sub calcularTotalesExterno()
        Dim total As Decimal = 0
        With frmEjecucionProyectoEditarTarea
            For f = 0 To .lvExterno.Items.Count - 1
                ' Column 5 holds the formatted line total and is converted back to Decimal by
                ' implicit conversion; an empty list leaves the total at 0.
                Dim parcial As Decimal = .lvExterno.Items(f).SubItems(5).Text
                total += parcial
            Next
            frmEjecucionProyectoEditarTarea.txtTotalCosteExternos.Text = FormatNumber(total)
        End With
    End Sub
    Friend Sub btnCancelarExterno_Click()
        With frmEjecucionProyectoEditarTarea
            .pnExterno.Visible = False
            .lvExterno.Top = 31
            .lvExterno.Height = 237
            .lvExterno.Enabled = True
            ' Clearing also empties the stored row index, so the next accept adds rather than
            ' updates.
            limpiarPartidaExterno()
        End With
    End Sub
    Private Sub limpiarPartidaExterno()
        With frmEjecucionProyectoEditarTarea
            ' The type combo is not cleared, so the last chosen type stays for the next line.
            .lbFilaExterno.Text = ""
            .txtReferenciaExterno.Text = ""
            .txtUdExterno.Text = ""
            .txtPrecioExterno.Text = ""
            .txtTotalExterno.Text = ""
        End With
    End Sub
    Friend Sub btnAceptarExterno_Click()
        aceptarExterno()
    End Sub
    Private Sub aceptarExterno()
        With frmEjecucionProyectoEditarTarea
            ' Reference, units and price must be non-empty; the total is not recomputed here but
            ' taken from txtTotalExterno as the key-up calculation left it.
            If .txtReferenciaExterno.Text = "" Then
                MsgBox("Ponga la referencia del externo", vbInformation, "Aviso")
                Exit Sub
            End If
            If .txtUdExterno.Text = "" Then
                MsgBox("Ponga las unidades", vbInformation, "Aviso")
                Exit Sub
            End If
            If .txtPrecioExterno.Text = "" Then
                MsgBox("Ponga el precio", vbInformation, "Aviso")
                Exit Sub
            End If

            ' Units become a Decimal, so a fractional entry is kept as entered when
            ' it is shown and used for days.
            Dim unidad As Decimal = .txtUdExterno.Text
            If .lbFilaExterno.Text = "" Then

                ' The new row's index equals the count taken before Add; column 0 gets 0 and the
                ' five subitems follow in column order.
                Dim fila As Integer = .lvExterno.Items.Count
                .lvExterno.Items.Add(0)
                .lvExterno.Items(fila).SubItems.Add(.txtTipoExterno.Text)
                .lvExterno.Items(fila).SubItems.Add(.txtReferenciaExterno.Text)
                .lvExterno.Items(fila).SubItems.Add(FormatNumber(unidad))
                .lvExterno.Items(fila).SubItems.Add(FormatNumber(.txtPrecioExterno.Text))
                .lvExterno.Items(fila).SubItems.Add(FormatNumber(.txtTotalExterno.Text))
                ' After adding, the panel stays open with cleared inputs and focus on the type,
                ' ready for another line.
                limpiarPartidaExterno()
                .txtTipoExterno.Select()
            Else

                ' Edit path: the saved index still addresses the same row because the list was
                ' disabled while the panel was open; the panel then closes and the list layout is
                ' restored.
                Dim fila As Integer = .lbFilaExterno.Text
                .lvExterno.Items(fila).SubItems(1).Text = .txtTipoExterno.Text
                .lvExterno.Items(fila).SubItems(2).Text = .txtReferenciaExterno.Text
                .lvExterno.Items(fila).SubItems(3).Text = FormatNumber(unidad)
                .lvExterno.Items(fila).SubItems(4).Text = FormatNumber(.txtPrecioExterno.Text)
                .lvExterno.Items(fila).SubItems(5).Text = FormatNumber(.txtTotalExterno.Text)
                .pnExterno.Visible = False
                .lvExterno.Top = 31
                .lvExterno.Height = 237
                .lvExterno.Enabled = True
                limpiarPartidaExterno()
            End If

            ' Units divided by the working-day length from frmEditarEjecucionProyecto, rounded up:
            ' 20 units with a jornadaLaboral of 8 gives 2.5, so 3 days.
            Dim udDias As Decimal = Math.Ceiling(unidad / frmEditarEjecucionProyecto.jornadaLaboral)
            ' The duration only grows: 3 days against a current 2 raises it to 3 and moves the end
            ' date, while a smaller or equal value changes nothing.
            If udDias > .udDuracion.Value Then
                .udDuracion.Value = udDias
                calcularFechaFin(udDias)
            End If
        End With
        ' Runs after both the add and the edit path.
        calcularTotalesExterno()
    End Sub
    Friend Sub txtUdPrecioExterno_KeyUp()
        calcularPartidaExterno()
    End Sub
    Private Sub calcularPartidaExterno()
        ' TryParse leaves 0 when parsing fails, so an empty or unreadable field counts as 0: units
        ' 4 with price 3 gives 12, while units 4 with an empty price gives 0.
        Dim unidades As Double = 0, precio As Double = 0, total As Double = 0
        If frmEjecucionProyectoEditarTarea.txtUdExterno.Text <> "" Then _
        Double.TryParse(frmEjecucionProyectoEditarTarea.txtUdExterno.Text, unidades)
        If frmEjecucionProyectoEditarTarea.txtPrecioExterno.Text <> "" Then _
        Double.TryParse(frmEjecucionProyectoEditarTarea.txtPrecioExterno.Text, precio)
        total = unidades * precio
        frmEjecucionProyectoEditarTarea.txtTotalExterno.Text = FormatNumber(total)
    End Sub
    Friend Sub txtUdExterno_KeyPress(ByVal e As KeyPressEventArgs)
        ' Enter accepts the line straight from the input box.
        If e.KeyChar = Chr(13) Then
            aceptarExterno()
            e.Handled = True
        End If
        ' A typed '.' is swallowed and a ',' is sent in its place as a new keystroke.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' Any key other than digits, '.', ',', '-' and backspace is blanked.
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub
    Private Sub calcularFechaFin(ByVal udDias As Integer)
        With frmEjecucionProyectoEditarTarea
            ' End date is the start date text parsed by CDate plus the day count, so a start on
            ' the 1st plus 3 days gives the 4th.
            .txtFechaFin.Text = CDate(.txtFechaIncio.Text).AddDays(udDias)
        End With
    End Sub
    Friend Sub lvExterno_DoubleClick()
        ' Double-click opens the selected row for editing in the same way as the modify button.
        modificarExterno()
    End Sub
End Module
