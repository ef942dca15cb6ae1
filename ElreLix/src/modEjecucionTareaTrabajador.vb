''' <summary>
''' Manages the labour entries of the task-editing form, reading and writing the form's controls
''' directly. An edit panel above the list view opens for a new entry or for the selected row;
''' lbFilaTrabajador holds the row index being edited and is empty for a new row. Accepting
''' validates the fields, writes or updates a row with columns id, name, units, price and total,
''' then recomputes totals. Those totals give the planned days and end date from the largest units
''' value and the workday length on frmEditarEjecucionProyecto.
''' </summary>
Module modEjecucionTareaTrabajador
    ''' <summary>
    ''' The list moves from top 31 with height 237 to top 55 with height 213, so its bottom stays at
    ''' 268 under the panel. It is disabled so the selection cannot change while editing.
    ''' </summary>
    Friend Sub btnAñadirTrabajador_Click()
        With frmEjecucionProyectoEditarTarea
            .pnManoObra.Top = 0
            .pnManoObra.Visible = True
            .lvManoObra.Top = 55
            .lvManoObra.Height = 213
            .lvManoObra.Enabled = False
        End With
    End Sub
    ''' <summary>
    ''' If nothing is selected, modificarTrabajador returns early, but the panel still opens here
    ''' with whatever row index the label already holds.
    ''' </summary>
    Friend Sub btnModificarTrabajador_Click()
        modificarTrabajador()
        With frmEjecucionProyectoEditarTarea
            .pnManoObra.Top = 0
            .pnManoObra.Visible = True
            .lvManoObra.Top = 55
            .lvManoObra.Height = 213
            .lvManoObra.Enabled = False
        End With
    End Sub
    ''' <summary>
    ''' Undoes the panel layout and clears the row index, so the next open adds a new row.
    ''' </summary>
    Friend Sub btnCancelarTrabajdor_Click()
        With frmEjecucionProyectoEditarTarea
            .pnManoObra.Visible = False
            .lvManoObra.Top = 31
            .lvManoObra.Height = 237
            .lvManoObra.Enabled = True
            ' Limpiamos la partida de manoObra
            limpiarPartidaTrabajador()
        End With
    End Sub

    ''' <summary>
    ''' After the modal list closes, focus goes to the units box so units can be typed next.
    ''' </summary>
    Friend Sub btnBuscarTrajador_Click()
        With frmListadoObreros
            .destino.Text = "editarEjecucionProyecto_trabajador"
            .ShowDialog()
        End With
        frmEjecucionProyectoEditarTarea.txtUdsTrabajador.Select()
    End Sub


    ''' <summary>
    ''' Recomputes the line total on every change of units or price.
    ''' </summary>
    Friend Sub txtUdsPrecioTrabajador_TextChanged()
        calcularPartidaTrabajador()
    End Sub
    Friend Sub btnAceptarTrabajdor_Click()
        aceptarTrabajador()
    End Sub
    ''' <summary>
    ''' The checks run in order: worker, units, price. The first empty field shows its message and
    ''' nothing is written.
    ''' </summary>
    Private Sub aceptarTrabajador()
        With frmEjecucionProyectoEditarTarea
            If .lbidTrabajdor.Text = "" Then
                MsgBox("Seleccione el trabajador", vbInformation, "Aviso")
                Exit Sub
            End If
            If .txtUdsTrabajador.Text = "" Then
                MsgBox("Ponga las unidades", vbInformation, "Aviso")
                Exit Sub
            End If
            If .txtPrecioTrabajador.Text = "" Then
                MsgBox("Ponga el precio", vbInformation, "Aviso")
                Exit Sub
            End If
            If .lbFilaTrabajador.Text = "" Then
                ' Añadimos una nueva linea
                Dim Fila As Integer = .lvManoObra.Items.Count
                .lvManoObra.Items.Add(.lbidTrabajdor.Text)
                .lvManoObra.Items(Fila).SubItems.Add(.txtNombreTrabajador.Text)
                ' Values are stored as formatted text, and calcularTotalesTrabajador parses them
                ' back from this text.
                .lvManoObra.Items(Fila).SubItems.Add(FormatNumber(.txtUdsTrabajador.Text))
                .lvManoObra.Items(Fila).SubItems.Add(FormatNumber(.txtPrecioTrabajador.Text))
                .lvManoObra.Items(Fila).SubItems.Add(FormatNumber(.txtTotalTrabajador.Text))
                limpiarPartidaTrabajador()
                .btnBuscarTrajador.Select()
            Else
                ' modificamos una linea
                Dim Fila As Integer = .lbFilaTrabajador.Text
                .lvManoObra.Items(Fila).Text = .lbidTrabajdor.Text
                .lvManoObra.Items(Fila).SubItems(1).Text = .txtNombreTrabajador.Text
                .lvManoObra.Items(Fila).SubItems(2).Text = FormatNumber(.txtUdsTrabajador.Text)
                .lvManoObra.Items(Fila).SubItems(3).Text = FormatNumber(.txtPrecioTrabajador.Text)
                .lvManoObra.Items(Fila).SubItems(4).Text = FormatNumber(.txtTotalTrabajador.Text)
                ' An edit closes the panel. An add leaves it open for the next entry.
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
    ''' Total keeps the largest units value, not their sum, while TotalManoObra sums column 4. With
    ''' units 8 and 12 and a workday of 8, 12 / 8 = 1.5 rounds up to 2 days, and the end date is the
    ''' start date plus 2.
    ''' </summary>
    Private Sub calcularTotalesTrabajador()
        With frmEjecucionProyectoEditarTarea
            ' Calculamos el total de manoObra
            Dim Total As Decimal = 0
            Dim TotalManoObra As Decimal = 0
            For Fila = 0 To .lvManoObra.Items.Count - 1
                Dim UdsObra As Decimal = .lvManoObra.Items(Fila).SubItems(2).Text
                Dim Total_Fila As Decimal = .lvManoObra.Items(Fila).SubItems(4).Text
                If UdsObra > Total Then
                    Total = UdsObra
                End If
                TotalManoObra += Total_Fila
            Next
            Dim DiasPrevisto As Integer = Math.Ceiling(Total / frmEditarEjecucionProyecto.jornadaLaboral)
            ' With an empty list the duration is 0, so the end date equals the start date.
            Dim fechaInicio As Date = .txtFechaIncio.Text
            Dim fechaFin As Date = fechaInicio.AddDays(DiasPrevisto)
            .udDuracion.Value = DiasPrevisto
            .txtFechaFin.Text = fechaFin.ToShortDateString
            .txtTotalCosteMObra.Text = FormatNumber(TotalManoObra)
        End With
    End Sub
    Friend Sub lvManoObra_DoubleClick()
        modificarTrabajador()
    End Sub
    Private Sub modificarTrabajador()
        With frmEjecucionProyectoEditarTarea
            If .lvManoObra.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            ' Only the first selected row is loaded. Its index is kept in the label for
            ' aceptarTrabajador.
            Dim Seleccionado As Integer = .lvManoObra.SelectedIndices(0)
            .lbFilaTrabajador.Text = Seleccionado
            .lbidTrabajdor.Text = .lvManoObra.Items(Seleccionado).Text
            .txtNombreTrabajador.Text = .lvManoObra.Items(Seleccionado).SubItems(1).Text
            .txtUdsTrabajador.Text = .lvManoObra.Items(Seleccionado).SubItems(2).Text
            .txtPrecioTrabajador.Text = .lvManoObra.Items(Seleccionado).SubItems(3).Text
            .txtTotalTrabajador.Text = .lvManoObra.Items(Seleccionado).SubItems(4).Text
            .pnManoObra.Top = 0
            .pnManoObra.Visible = True
            .lvManoObra.Top = 55
            .lvManoObra.Height = 213
            .lvManoObra.Enabled = False
        End With
    End Sub
    ''' <summary>
    ''' Enter accepts the entry. A dot is swallowed and a comma keystroke is sent in its place. Any
    ''' character outside digits, dot, comma, minus and backspace becomes Chr(0), so it is not
    ''' entered.
    ''' </summary>
    Friend Sub txtUdsPrecioTrabajador_KeyPress(e As KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            aceptarTrabajador()
            e.Handled = True
        End If
        If CStr(e.KeyChar) = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & ControlChars.Back, e.KeyChar) = 0 Then
            e.KeyChar = ChrW(0)
        End If
    End Sub
    ''' <summary>
    ''' An empty or unparsable box counts as 0, since TryParse sets 0 on failure. For example, 8 ×
    ''' 12,5 gives a total of 100.
    ''' </summary>
    Private Sub calcularPartidaTrabajador()
        Dim Uds As Double = 0
        If frmEjecucionProyectoEditarTarea.txtUdsTrabajador.Text <> "" Then
            Double.TryParse(frmEjecucionProyectoEditarTarea.txtUdsTrabajador.Text, Uds)
        End If
        Dim Precio As Double = 0
        If frmEjecucionProyectoEditarTarea.txtPrecioTrabajador.Text <> "" Then
            Double.TryParse(frmEjecucionProyectoEditarTarea.txtPrecioTrabajador.Text, Precio)
        End If
        Dim Total As Double = Uds * Precio
        frmEjecucionProyectoEditarTarea.txtTotalTrabajador.Text = FormatNumber(Total)

    End Sub
    Friend Sub btnEliminarTrabajador_Click()
        With frmEjecucionProyectoEditarTarea
            If .lvManoObra.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            ' Only a Yes answer removes the first selected row and recomputes the totals.
            Dim Respuesta As Integer = MsgBox("Seguro que quiere eliminar la partida seleccionada", vbInformation + vbYesNo, "Abiso")
            If Respuesta = vbYes Then
                Dim Seleccionado As Integer = .lvManoObra.SelectedIndices(0)
                .lvManoObra.Items.RemoveAt(Seleccionado)
                .lvManoObra.Refresh()
                calcularTotalesTrabajador()
            End If
        End With
    End Sub
    ''' <summary>
    ''' An empty units box defaults to one workday's length, selected so typing replaces it.
    ''' </summary>
    Friend Sub txtUdsTrabajador_GotFocus()
        With frmEjecucionProyectoEditarTarea
            If .txtUdsTrabajador.Text = "" Then
                .txtUdsTrabajador.Text = FormatNumber(frmEditarEjecucionProyecto.jornadaLaboral)
                .txtUdsTrabajador.SelectAll()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Clearing lbFilaTrabajador is what makes the next accept add a row instead of overwriting
    ''' one.
    ''' </summary>
    Private Sub limpiarPartidaTrabajador()
        With frmEjecucionProyectoEditarTarea
            .lbFilaTrabajador.Text = ""
            .lbidTrabajdor.Text = ""
            .txtNombreTrabajador.Text = ""
            .txtUdsTrabajador.Text = ""
            .txtPrecioTrabajador.Text = ""
            .txtTotalTrabajador.Text = ""

        End With
    End Sub
End Module
