''' <summary>
''' Manages the material lines of a task in the same editing form, using the same open-panel,
''' accept, cancel and delete cycle as the external costs. Rows hold the product id in column 0,
''' then reference, concept, units, price and total in columns 1 to 5. lbFilaMaterial marks the row
''' being edited, and lbIdMaterial carries the product id into column 0. Product data reaches the
''' panel from the warehouse listing opened by the search button, or from a lookup on the typed
''' reference that the form's timer runs once typing pauses. Line totals are recomputed on key up in
''' units or price, and the grand total from column 5 after each accept or delete.
''' </summary>
Module modEjecucionTareaMaterial
    Friend Sub btnAñadirMaterial_Click()
        With frmEjecucionProyectoEditarTarea
            ' No lists are loaded before opening here; the same shift of the list from 31 to 55
            ' makes room for the panel.
            .pnMaterial.Top = 0
            .pnMaterial.Visible = True
            .lvMaterial.Top = 55
            .lvMaterial.Height = 213
            .lvMaterial.Enabled = False
        End With
    End Sub
    Friend Sub btnModificarMaterial_Click()
        modificarMaterial()
    End Sub
    Private Sub modificarMaterial()
        With frmEjecucionProyectoEditarTarea
            ' With no selection nothing is loaded and the panel stays closed.
            If .lvMaterial.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            Dim fila As Integer = .lvMaterial.SelectedIndices(0)
            .lbFilaMaterial.Text = fila
            ' Column 0 holds the product id; copying it into lbIdMaterial keeps it when the row is
            ' rewritten on accept.
            .lbIdMaterial.Text = .lvMaterial.Items(fila).Text
            .txtReferenciaMaterial.Text = .lvMaterial.Items(fila).SubItems(1).Text
            .txtConceptoMaterial.Text = .lvMaterial.Items(fila).SubItems(2).Text
            .txtUdsMaterial.Text = .lvMaterial.Items(fila).SubItems(3).Text
            .txtPrecioMaterial.Text = .lvMaterial.Items(fila).SubItems(4).Text
            .txtTotalMaterial.Text = .lvMaterial.Items(fila).SubItems(5).Text
            .pnMaterial.Top = 0
            .pnMaterial.Visible = True
            .lvMaterial.Top = 55
            .lvMaterial.Height = 213
            .lvMaterial.Enabled = False
        End With
    End Sub
    Friend Sub btnEliminarMaterial_Click()
        With frmEjecucionProyectoEditarTarea
            If .lvMaterial.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            If MsgBox("Seguro que quiere eliminar la partida seleccionada", vbInformation + vbYesNo, "Abiso") = vbYes Then
                ' Only the first selected row is removed, and the grand total is then recomputed
                ' from the remaining rows.
                Dim fila As Integer = .lvMaterial.SelectedIndices(0)
                .lvMaterial.Items.RemoveAt(fila)
                .lvMaterial.Refresh()
                calcularTotalesMateriales()
            End If
        End With
    End Sub
    Private Sub calcularTotalesMateriales()
        Dim total As Decimal = 0
        With frmEjecucionProyectoEditarTarea
            For f = 0 To .lvMaterial.Items.Count - 1
                ' Column 5 holds the formatted line total and is converted back to Decimal; an
                ' empty list leaves the total at 0.
                Dim parcial As Decimal = .lvMaterial.Items(f).SubItems(5).Text
                total += parcial
            Next
            frmEjecucionProyectoEditarTarea.txtTotalCosteMateriales.Text = FormatNumber(total)
        End With
    End Sub
    Friend Sub btnCancelarMaterial_Click()
        With frmEjecucionProyectoEditarTarea
            .pnMaterial.Visible = False
            .lvMaterial.Top = 31
            .lvMaterial.Height = 237
            .lvMaterial.Enabled = True
            ' Clearing also empties the row index and product id, so a later add does not reuse a
            ' stale id.
            limpiarPartidaMaterial()
        End With
    End Sub
    Private Sub limpiarPartidaMaterial()
        With frmEjecucionProyectoEditarTarea
            .lbFilaMaterial.Text = ""
            .lbIdMaterial.Text = ""
            .txtReferenciaMaterial.Text = ""
            .txtConceptoMaterial.Text = ""
            .txtUdsMaterial.Text = ""
            .txtPrecioMaterial.Text = ""
            .txtTotalMaterial.Text = ""
        End With
    End Sub
    Friend Sub btnAceptarMaterial_Click()
        aceptarMaterial()
    End Sub
    Private Sub aceptarMaterial()
        With frmEjecucionProyectoEditarTarea
            ' Concept, units and price are required, but the reference and the id may be empty, in
            ' which case column 0 is stored empty.
            If .txtConceptoMaterial.Text = "" Then
                MsgBox("Ponga el material", vbInformation, "Aviso")
                Exit Sub
            End If
            If .txtUdsMaterial.Text = "" Then
                MsgBox("Ponga las unidades", vbInformation, "Aviso")
                Exit Sub
            End If
            If .txtPrecioMaterial.Text = "" Then
                MsgBox("Ponga el precio", vbInformation, "Aviso")
                Exit Sub
            End If

            ' An empty row index means a new line; otherwise the index names the row to overwrite.
            If .lbFilaMaterial.Text = "" Then

                Dim fila As Integer = .lvMaterial.Items.Count
                ' Column 0 takes lbIdMaterial as it stands, as the search list or the reference lookup set it.
                .lvMaterial.Items.Add(.lbIdMaterial.Text)
                .lvMaterial.Items(fila).SubItems.Add(.txtReferenciaMaterial.Text)
                .lvMaterial.Items(fila).SubItems.Add(.txtConceptoMaterial.Text)
                .lvMaterial.Items(fila).SubItems.Add(FormatNumber(.txtUdsMaterial.Text))
                .lvMaterial.Items(fila).SubItems.Add(FormatNumber(.txtPrecioMaterial.Text))
                .lvMaterial.Items(fila).SubItems.Add(FormatNumber(.txtTotalMaterial.Text))
                limpiarPartidaMaterial()
                ' After adding, the panel stays open and focus goes to the search button for the
                ' next material.
                .btnBucarMaterial.Select()
            Else

                ' Edit path: the index is still valid because the list was disabled while the
                ' panel was open; the panel then closes and the list layout is restored.
                Dim fila As Integer = .lbFilaMaterial.Text
                .lvMaterial.Items(fila).Text = .lbIdMaterial.Text
                .lvMaterial.Items(fila).SubItems(1).Text = .txtReferenciaMaterial.Text
                .lvMaterial.Items(fila).SubItems(2).Text = .txtConceptoMaterial.Text
                .lvMaterial.Items(fila).SubItems(3).Text = FormatNumber(.txtUdsMaterial.Text)
                .lvMaterial.Items(fila).SubItems(4).Text = FormatNumber(.txtPrecioMaterial.Text)
                .lvMaterial.Items(fila).SubItems(5).Text = FormatNumber(.txtTotalMaterial.Text)
                .pnMaterial.Visible = False
                .lvMaterial.Top = 31
                .lvMaterial.Height = 237
                .lvMaterial.Enabled = True
                limpiarPartidaMaterial()
            End If
        End With
        ' Runs after both the add and the edit path.
        calcularTotalesMateriales()
    End Sub
    Friend Sub btnBucarMaterial_Click()
        With frmListadoAlmacen
            .lbDestino.Text = "editarEjecucionProyecto_material"
            .txtEscasos.Text = "Todos"
            cargarComboAlmacenes(.txtAlmacen)
            .cargarGrupos()
            .cargarListado()
            ' ShowDialog blocks until the listing closes; only then does focus move to the units
            ' box.
            .ShowDialog()
            frmEjecucionProyectoEditarTarea.txtUdsMaterial.Select()
        End With
    End Sub
    Friend Sub txtUdsPrecioMaterial_KeyPress(ByVal e As KeyPressEventArgs)
        ' Enter accepts the line straight from the units or price box.
        If e.KeyChar = Chr(13) Then
            aceptarMaterial()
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
    Friend Sub tm_Tick()
        ' The timer is stopped first, so each pause in typing triggers one lookup.
        frmEjecucionProyectoEditarTarea.tm.Stop()
        materialReferencia()
    End Sub
    Private Sub materialReferencia()
        ' Prefix match: backslashes and single quotes are doubled before the text goes into the
        ' LIKE pattern and '%' is appended, so typing 12 also matches 123; with no ORDER BY, the
        ' order of several matches is left to the database.
        Dim consulta As DataTable = consultar("SELECT * FROM alm_productos WHERE referencia LIKE '" &
        Replace(Replace(frmEjecucionProyectoEditarTarea.txtReferenciaMaterial.Text, "\", "\\"), "'", "''") & "%'", bdEmpresaServer)
        If consulta.Rows.Count > 0 Then
            With frmEjecucionProyectoEditarTarea
                ' Only the first match fills id, concept and price; the line total is not
                ' recomputed here, only on the next key up in units or price.
                .lbIdMaterial.Text = consulta.Rows(0).Item("id")
                .txtConceptoMaterial.Text = consulta.Rows(0).Item("concepto")
                .txtPrecioMaterial.Text = FormatNumber(consulta.Rows(0).Item("precio"))
            End With
        Else
            ' Clears the product data and lbIdMaterial but keeps the typed reference and
            ' lbFilaMaterial, so accept still updates the row being edited.
            With frmEjecucionProyectoEditarTarea
                .lbIdMaterial.Text = ""
                .txtConceptoMaterial.Text = ""
                .txtPrecioMaterial.Text = ""
                .txtTotalMaterial.Text = ""
            End With
        End If
    End Sub
    Friend Sub txtReferenciaMaterial_KeyUp()
        With frmEjecucionProyectoEditarTarea
            ' Restarting the timer on every key up defers the lookup until keys stop for one timer
            ' interval.
            .tm.Stop()
            .tm.Start()
        End With
    End Sub
    Friend Sub lvMaterial_DoubleClick()
        ' Double-click opens the selected row for editing in the same way as the modify button.
        modificarMaterial()
    End Sub
    Friend Sub txtUdsPrecioMaterial_KeyUp()
        calcularPartidaMaterial()
    End Sub
    Private Sub calcularPartidaMaterial()
        ' TryParse leaves 0 when parsing fails, so an empty or unreadable field counts as 0: units
        ' 4 with price 3 gives 12.
        Dim unidades As Double = 0, precio As Double = 0, total As Double = 0
        If frmEjecucionProyectoEditarTarea.txtUdsMaterial.Text <> "" Then _
        Double.TryParse(frmEjecucionProyectoEditarTarea.txtUdsMaterial.Text, unidades)
        If frmEjecucionProyectoEditarTarea.txtPrecioMaterial.Text <> "" Then _
        Double.TryParse(frmEjecucionProyectoEditarTarea.txtPrecioMaterial.Text, precio)
        total = unidades * precio
        ' aceptarMaterial later reads this formatted total into column 5.
        frmEjecucionProyectoEditarTarea.txtTotalMaterial.Text = FormatNumber(total)
    End Sub
End Module
