' Manages the material lines of a task on frmProyectoEditarTarea using the same panel-over-list
' pattern as the external lines. An empty lbFilaMaterial makes accept append a row, and otherwise
' it names the row being edited. Typing a reference restarts the timer tm, and when it fires the
' product is looked up in alm_productos to fill the concept and price. btnBucarMaterial opens
' frmListadoAlmacen as a modal dialog instead. Accepts and confirmed deletes re-sum the totals
' column into txtTotalCosteMateriales, and unlike external lines, materials never change the task
' duration.
Imports MySql.Data.MySqlClient

Module modTareaMaterial
    ''' <summary>
    ''' Opens the panel in add mode. Unlike the external lines, no autocomplete list is loaded here.
    ''' </summary>
    Friend Sub btnAñadirMaterial_Click()
        With frmProyectoEditarTarea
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

    ''' <summary>
    ''' Column map: 1 reference, 2 concept, 3 units, 4 price, 5 total. The stored index in
    ''' lbFilaMaterial puts accept into edit mode.
    ''' </summary>
    Private Sub modificarMaterial()
        With frmProyectoEditarTarea
            If .lvMaterial.SelectedItems.Count = 0 Then Exit Sub

            Dim fila As Integer = .lvMaterial.SelectedIndices.Item(0)

            .lbFilaMaterial.Text = fila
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
        With frmProyectoEditarTarea
            If .lvMaterial.SelectedItems.Count = 0 Then Exit Sub

            ' Removes the row only on Yes, then rebuilds the totals from the remaining rows.
            If MsgBox("Seguro que quiere eliminar la partida seleccionada", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Abiso") = MsgBoxResult.Yes Then
                Dim fila As Integer = .lvMaterial.SelectedIndices.Item(0)
                .lvMaterial.Items.RemoveAt(fila)
                .lvMaterial.Refresh()

                calcularTotalesMateriales()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Clearing lbFilaMaterial here makes the next accept add a row.
    ''' </summary>
    Friend Sub btnCancelarMaterial_Click()
        With frmProyectoEditarTarea
            .pnMaterial.Visible = False
            .lvMaterial.Top = 31
            .lvMaterial.Height = 237
            .lvMaterial.Enabled = True

            limpiarPartidaMaterial()
        End With
    End Sub
    Private Sub limpiarPartidaMaterial()
        With frmProyectoEditarTarea
            .lbFilaMaterial.Text = ""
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
    ''' <summary>
    ''' Concept is required but the reference is not, so a line can be saved without a reference.
    ''' </summary>
    Private Sub aceptarMaterial()
        With frmProyectoEditarTarea
            If .txtConceptoMaterial.Text = "" Then
                MsgBox("Ponga el material", MsgBoxStyle.Information, "Aviso")
                Exit Sub
            End If
            If .txtUdsMaterial.Text = "" Then
                MsgBox("Ponga las unidades", MsgBoxStyle.Information, "Aviso")
                Exit Sub
            End If
            If .txtPrecioMaterial.Text = "" Then
                MsgBox("Ponga el precio", MsgBoxStyle.Information, "Aviso")
                Exit Sub
            End If
            If .lbFilaMaterial.Text = "" Then
                Dim fila As Integer
                ' The index is taken before adding; with 2 rows the new row is index 2.
                fila = .lvMaterial.Items.Count

                .lvMaterial.Items.Add(0)
                .lvMaterial.Items(fila).SubItems.Add(.txtReferenciaMaterial.Text)
                .lvMaterial.Items(fila).SubItems.Add(.txtConceptoMaterial.Text)
                .lvMaterial.Items(fila).SubItems.Add(FormatNumber(.txtUdsMaterial.Text))
                .lvMaterial.Items(fila).SubItems.Add(FormatNumber(.txtPrecioMaterial.Text))
                .lvMaterial.Items(fila).SubItems.Add(FormatNumber(.txtTotalMaterial.Text))

                ' The panel stays open for the next line, and focus moves to the search button.
                limpiarPartidaMaterial()
                .btnBucarMaterial.Select()
            Else
                ' In edit mode the subitems are overwritten in place, and the panel closes and the
                ' list is restored.
                Dim fila As Integer = .lbFilaMaterial.Text
                .lvMaterial.Items(fila).SubItems(1).Text = .txtReferenciaMaterial.Text
                .lvMaterial.Items(fila).SubItems(2).Text = .txtConceptoMaterial.Text
                .lvMaterial.Items(fila).SubItems(3).Text = FormatNumber(.txtUdsMaterial.Text)
                .lvMaterial.Items(fila).SubItems(4).Text = FormatNumber(.txtPrecioMaterial.Text)
                .lvMaterial.Items(fila).SubItems(5).Text = FormatNumber(.txtTotalMaterial.Text)
                .pnMaterial.Visible = False
                .lvMaterial.Top = 31
                .lvMaterial.Height = 237

                limpiarPartidaMaterial()
                .lvMaterial.Enabled = True
            End If
        End With
        ' Runs after both the add and edit paths but not after a validation message, since those
        ' exit earlier.
        calcularTotalesMateriales()
    End Sub

    Friend Sub txtUdsPrecioMaterial_KeyUp()
        calcularPartidaMaterial()
    End Sub
    Friend Sub lvMaterial_DoubleClick()
        modificarMaterial()
    End Sub

    ''' <summary>
    ''' Stops the timer first so one pause in typing triggers one lookup.
    ''' </summary>
    Friend Sub tm_Tick()
        frmProyectoEditarTarea.tm.Stop()
        materialReferencia()
    End Sub

    Private Sub materialReferencia()
        ' The lookup is an exact match on the escaped reference text, and only the first matching
        ' row is used.
        Dim dt As DataTable = consultar("SELECT * FROM alm_productos WHERE referencia ='" & MySqlHelper.EscapeString(frmProyectoEditarTarea.txtReferenciaMaterial.Text) & "'", bdEmpresaServer)
        If dt.Rows.Count > 0 Then
            With frmProyectoEditarTarea
                .txtConceptoMaterial.Text = dt.Rows(0)("concepto")
                .txtPrecioMaterial.Text = FormatNumber(dt.Rows(0)("precio"))
            End With
        Else
            ' When nothing matches, the product data is cleared but the reference being typed
            ' and lbFilaMaterial stay, so accept still updates the row being edited.
            With frmProyectoEditarTarea
                .txtConceptoMaterial.Text = ""
                .txtPrecioMaterial.Text = ""
                .txtTotalMaterial.Text = ""
            End With
        End If
    End Sub
    ''' <summary>
    ''' Each key press restarts tm, so the lookup waits until typing pauses for the timer's
    ''' interval.
    ''' </summary>
    Friend Sub txtReferenciaMaterial_KeyUp()
        With frmProyectoEditarTarea
            .tm.Stop()
            .tm.Start()
        End With
    End Sub

    ''' <summary>
    ''' Works the same as the external version: text that does not parse counts as 0, so 3 units at
    ''' 5 show 15.
    ''' </summary>
    Private Sub calcularPartidaMaterial()
        Dim ud As Double = 0
        If frmProyectoEditarTarea.txtUdsMaterial.Text <> "" Then
            Double.TryParse(frmProyectoEditarTarea.txtUdsMaterial.Text, ud)
        End If
        Dim precio As Double = 0
        If frmProyectoEditarTarea.txtPrecioMaterial.Text <> "" Then
            Double.TryParse(frmProyectoEditarTarea.txtPrecioMaterial.Text, precio)
        End If
        Dim total As Double = ud * precio

        frmProyectoEditarTarea.txtTotalMaterial.Text = FormatNumber(total)
    End Sub

    ''' <summary>
    ''' Enter accepts the line, a period is replaced by a comma, and other characters outside the
    ''' allowed set are filtered.
    ''' </summary>
    Friend Sub txtUdsPrecioMaterial_KeyPress(e As KeyPressEventArgs)
        If e.KeyChar = ChrW(13) Then
            aceptarMaterial()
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

    Friend Sub btnBucarMaterial_Click()
        With frmListadoAlmacen
            .lbDestino.Text = "editarProyecto_material"
            .txtEscasos.Text = "Todos"
            cargarComboAlmacenes(.txtAlmacen)
            .cargarGrupos()
            .cargarListado()
            .ShowDialog()
        End With

        frmProyectoEditarTarea.txtUdsMaterial.Select()
    End Sub

    ''' <summary>
    ''' Sums column 5 converted back to Decimal. An empty list shows 0.
    ''' </summary>
    Private Sub calcularTotalesMateriales()
        With frmProyectoEditarTarea
            Dim sumaTotales As Decimal = 0
            For i = 0 To .lvMaterial.Items.Count - 1
                Dim precioLista As Decimal = .lvMaterial.Items(i).SubItems(5).Text
                sumaTotales = sumaTotales + precioLista
            Next
            frmProyectoEditarTarea.txtTotalCosteMateriales.Text = FormatNumber(sumaTotales)
        End With
    End Sub

End Module
