''' <summary>
''' Manages the labour rows of the task-editing form frmProyectoEditarTarea: a list view lvManoObra
''' with id, name, units, price and total columns, and an edit panel pnManoObra that opens above the
''' list. Adding or editing a row opens the panel and locks the list. aceptarTrabajador then appends
''' a new row or overwrites an existing one, depending on the hidden label lbFilaTrabajador: empty
''' means insert, and a number is the index of the row being edited. After an accept or a delete,
''' calcularTotalesTrabajador recomputes the labour cost, the duration and the end date from every
''' row.
''' </summary>
Module modTareaTrabajador


    Friend Sub btnModificarTrabajador_Click()
        modificarTrabajador()
    End Sub

    Private Sub modificarTrabajador()
        With frmProyectoEditarTarea
            If .lvManoObra.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            ' Only the first selected row is used. Its index is stored as text in lbFilaTrabajador
            ' so that aceptarTrabajador overwrites that row instead of appending a new one.
            Dim fila As Integer = .lvManoObra.SelectedIndices(0)
            .lbFilaTrabajador.Text = fila
            .lbidTrabajdor.Text = .lvManoObra.Items(fila).Text
            .txtNombreTrabajador.Text = .lvManoObra.Items(fila).SubItems(1).Text
            .txtUdsTrabajador.Text = .lvManoObra.Items(fila).SubItems(2).Text
            .txtPrecioTrabajador.Text = .lvManoObra.Items(fila).SubItems(3).Text
            .txtTotalTrabajador.Text = .lvManoObra.Items(fila).SubItems(4).Text
            ' Opening the panel moves the list from 31 down to 55 and shrinks it from 237 to 213,
            ' so its bottom edge stays at 268. Disabling the list stops a different row from being
            ' picked while one is being edited.
            .pnManoObra.Top = 0
            .pnManoObra.Visible = True
            .lvManoObra.Top = 55
            .lvManoObra.Height = 213
            .lvManoObra.Enabled = False
        End With
    End Sub


    Friend Sub txtUdsPrecioTrabajador_TextChanged()
        calcularPartidaTrabajador()
    End Sub

    Friend Sub txtPrecioTrabajador_TextChanged()
        calcularPartidaTrabajador()
    End Sub

    ''' <summary>
    ''' Empty or unparsable text counts as 0, because TryParse sets its output to 0 when parsing
    ''' fails. For example, 8 units at a price of 15 gives 120, which is formatted by FormatNumber.
    ''' </summary>
    Private Sub calcularPartidaTrabajador()
        Dim uds As Double = 0
        If frmProyectoEditarTarea.txtUdsTrabajador.Text <> "" Then
            Double.TryParse(frmProyectoEditarTarea.txtUdsTrabajador.Text, uds)
        End If
        Dim precio As Double = 0
        If frmProyectoEditarTarea.txtPrecioTrabajador.Text <> "" Then
            Double.TryParse(frmProyectoEditarTarea.txtPrecioTrabajador.Text, precio)
        End If
        Dim total As Double = uds * precio
        frmProyectoEditarTarea.txtTotalTrabajador.Text = FormatNumber(total)
    End Sub

    Friend Sub lvManoObra_DoubleClick()
        modificarTrabajador()
    End Sub

    Friend Sub btnEliminarTrabajador_Click()
        With frmProyectoEditarTarea
            If .lvManoObra.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            If MsgBox("Seguro que quiere eliminar la partida seleccionada", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Abiso") = MsgBoxResult.Yes Then
                ' The row index is read only after the user confirms. Totals are recomputed
                ' afterwards so the removed row no longer counts.
                Dim fila As Integer = .lvManoObra.SelectedIndices(0)
                .lvManoObra.Items.RemoveAt(fila)
                .lvManoObra.Refresh()
                calcularTotalesTrabajador()
            End If
        End With
    End Sub

    Friend Sub txtUdsTrabajador_GotFocus()
        With frmProyectoEditarTarea
            ' An empty units box is given the project's working-day length as a default. The text
            ' is selected so that typing replaces it.
            If .txtUdsTrabajador.Text = "" Then
                .txtUdsTrabajador.Text = FormatNumber(frmEditarProyecto.jornadaLaboral)
                .txtUdsTrabajador.SelectAll()
            End If
        End With
    End Sub

    Friend Sub txtUdsPrecioTrabajador_KeyPress(e As KeyPressEventArgs)
        ' Enter accepts the entry, the same as the accept button.
        If e.KeyChar = ChrW(Keys.Enter) Then
            aceptarTrabajador()
            e.Handled = True
        End If
        ' A typed dot is dropped and a comma is sent in its place.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' Any other character outside the digits, dot, comma, minus and backspace is turned into
        ' Chr(0), which drops it.
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    Friend Sub btnAceptarTrabajdor_Click()
        aceptarTrabajador()
    End Sub

    Private Sub aceptarTrabajador()
        With frmProyectoEditarTarea
            ' Only the id, units and price are checked for content. The total comes from
            ' calcularPartidaTrabajador.
            If .lbidTrabajdor.Text = "" Then
                MsgBox("Seleccione el trabajador", MsgBoxStyle.Information, "Aviso")
                Exit Sub
            End If
            If .txtUdsTrabajador.Text = "" Then
                MsgBox("Ponga las unidades", MsgBoxStyle.Information, "Aviso")
                Exit Sub
            End If
            If .txtPrecioTrabajador.Text = "" Then
                MsgBox("Ponga el precio", MsgBoxStyle.Information, "Aviso")
                Exit Sub
            End If

            If .lbFilaTrabajador.Text = "" Then
                ' The new row goes in at the current count, which then becomes its index. The
                ' panel stays open, and focus moves to the search button for the next worker.
                Dim filaInsertar As Integer = .lvManoObra.Items.Count
                .lvManoObra.Items.Add(.lbidTrabajdor.Text)
                .lvManoObra.Items(filaInsertar).SubItems.Add(.txtNombreTrabajador.Text) 'nombre
                .lvManoObra.Items(filaInsertar).SubItems.Add(FormatNumber(.txtUdsTrabajador.Text)) 'uds
                .lvManoObra.Items(filaInsertar).SubItems.Add(FormatNumber(.txtPrecioTrabajador.Text)) 'precio
                .lvManoObra.Items(filaInsertar).SubItems.Add(FormatNumber(.txtTotalTrabajador.Text)) 'total
                limpiarPartidaTrabajador()
                .btnBuscarTrajador.Select()
            Else
                ' The label text converts implicitly to the row index stored by
                ' modificarTrabajador. Once the row is updated, the panel is closed and the list
                ' layout is restored.
                Dim fila As Integer = .lbFilaTrabajador.Text
                .lvManoObra.Items(fila).Text = .lbidTrabajdor.Text
                .lvManoObra.Items(fila).SubItems(1).Text = .txtNombreTrabajador.Text
                .lvManoObra.Items(fila).SubItems(2).Text = FormatNumber(.txtUdsTrabajador.Text)
                .lvManoObra.Items(fila).SubItems(3).Text = FormatNumber(.txtPrecioTrabajador.Text)
                .lvManoObra.Items(fila).SubItems(4).Text = FormatNumber(.txtTotalTrabajador.Text)
                .pnManoObra.Visible = False
                .lvManoObra.Top = 31
                .lvManoObra.Height = 237
                .lvManoObra.Enabled = True
                limpiarPartidaTrabajador()
            End If

        End With
        calcularTotalesTrabajador()
    End Sub

    ''' <summary>
    ''' The costs in column 4 are summed, and the largest units value in column 2 sets the duration
    ''' in whole days. For example, rows with 20 and 12 units and a working day of 8 give
    ''' Ceiling(20/8) = 3, so the end date is the start date plus 3 days. With an empty list the
    ''' duration is 0 and the end date equals the start date.
    ''' </summary>
    Private Sub calcularTotalesTrabajador()
        With frmProyectoEditarTarea
            Dim costePersonal As Decimal = 0
            Dim maxRendimiento As Decimal = 0
            For i = 0 To .lvManoObra.Items.Count - 1
                Dim rendimiento As Decimal = .lvManoObra.Items(i).SubItems(2).Text
                Dim precio As Decimal = .lvManoObra.Items(i).SubItems(4).Text
                If rendimiento > maxRendimiento Then
                    maxRendimiento = rendimiento
                End If
                costePersonal += precio
            Next
            Dim duracion As Integer = Math.Ceiling(maxRendimiento / frmEditarProyecto.jornadaLaboral)
            Dim fechaIncio As Date = .txtFechaIncio.Text
            Dim fechaFin As Date = fechaIncio.AddDays(duracion)

            .udDuracion.Value = duracion
            .txtFechaFin.Text = fechaFin.ToShortDateString
            .txtTotalCosteMObra.Text = FormatNumber(costePersonal)
        End With
    End Sub

    Friend Sub btnBuscarTrajador_Click()
        With frmListadoObreros
            ' destino is set before the listing form opens modally. Once the dialog closes, focus
            ' moves to the units box.
            .destino.Text = "editarProyecto_trabajador"
            .ShowDialog()
            frmProyectoEditarTarea.txtUdsTrabajador.Select()
        End With
    End Sub

    ''' <summary>
    ''' Clearing the fields also empties the row index, so the next accept inserts a new row. Totals
    ''' are not recomputed because no row has changed.
    ''' </summary>
    Friend Sub btnCancelarTrabajdor_Click()
        With frmProyectoEditarTarea
            .pnManoObra.Visible = False
            .lvManoObra.Top = 31
            .lvManoObra.Height = 237
            .lvManoObra.Enabled = True
        End With
        limpiarPartidaTrabajador()
    End Sub

    ''' <summary>
    ''' This is the same layout change as editing, but no row is loaded. lbFilaTrabajador keeps its
    ''' current value, which is empty after limpiarPartidaTrabajador has run.
    ''' </summary>
    Friend Sub btnAñadirTrabajador_Click()
        With frmProyectoEditarTarea
            .pnManoObra.Top = 0
            .pnManoObra.Visible = True
            .lvManoObra.Top = 55
            .lvManoObra.Height = 213
            .lvManoObra.Enabled = False
        End With
    End Sub

    Private Sub limpiarPartidaTrabajador()
        With frmProyectoEditarTarea
            ' Emptying the row label switches aceptarTrabajador back to insert mode.
            .lbFilaTrabajador.Text = ""
            .lbidTrabajdor.Text = ""
            .txtNombreTrabajador.Text = ""
            .txtUdsTrabajador.Text = ""
            .txtPrecioTrabajador.Text = ""
            .txtTotalTrabajador.Text = ""
        End With
    End Sub

End Module
