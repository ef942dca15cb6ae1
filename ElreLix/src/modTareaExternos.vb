''' <summary>
''' Manages the external-cost lines of a task on frmProyectoEditarTarea, where an entry panel opens
''' over lvExterno to add or edit one line and accepting writes its fields back into the list view.
''' lbFilaExterno carries the mode between calls. When it is empty, accept appends a row. Otherwise
''' it holds the index of the row being edited, which modificarExterno sets and
''' limpiarPartidaExterno clears. A completed accept or a confirmed delete re-sums the totals column
''' into txtTotalCosteExternos, and accept can also lengthen the task duration and move its end
''' date, which the lost-focus handlers keep in step with the start date.
''' </summary>
Module modTareaExternos
    ''' <summary>
    ''' Opens the panel without setting lbFilaExterno, so accept appends a row. The list shrinks
    ''' (Top 55, Height 213) to make room and is disabled so no other row can be picked while the
    ''' panel is open.
    ''' </summary>
    Friend Sub btnAñadirExterno_Click()
        cargarGastoExternos()
        With frmProyectoEditarTarea
            .pnExterno.Top = 0
            .pnExterno.Visible = True
            .lvExterno.Top = 55
            .lvExterno.Height = 213
            .lvExterno.Enabled = False
        End With
    End Sub

    Private Sub cargarGastoExternos()
        ' GROUP BY gives each reference already used in external lines once, sorted, as
        ' autocomplete suggestions; the list is reloaded on every add.
        Dim dt As DataTable = consultar("SELECT referencia FROM pyt_proyectos_tareas_externos GROUP BY referencia ORDER BY referencia", bdEmpresaServer)

        Dim listaAutoCompletarContacto As New AutoCompleteStringCollection()
        For i = 0 To dt.Rows.Count - 1
            listaAutoCompletarContacto.Add(dt.Rows(i)("referencia"))
        Next
        frmProyectoEditarTarea.txtReferenciaExterno.AutoCompleteCustomSource = listaAutoCompletarContacto
    End Sub


    Friend Sub btnModificarExterno_Click()
        modificarExterno()
    End Sub

    ''' <summary>
    ''' Shared by the modify button and double-click. It copies the first selected row into the
    ''' fields by column (1 reference, 2 units, 3 price, 4 total) and stores its index in
    ''' lbFilaExterno, which switches accept to edit mode.
    ''' </summary>
    Private Sub modificarExterno()
        With frmProyectoEditarTarea
            If .lvExterno.SelectedItems.Count = 0 Then Exit Sub

            Dim fila As Integer = .lvExterno.SelectedIndices.Item(0)

            .lbFilaExterno.Text = fila
            .txtReferenciaExterno.Text = .lvExterno.Items(fila).SubItems(1).Text
            .txtUdExterno.Text = .lvExterno.Items(fila).SubItems(2).Text
            .txtPrecioExterno.Text = .lvExterno.Items(fila).SubItems(3).Text
            .txtTotalExterno.Text = .lvExterno.Items(fila).SubItems(4).Text

            .pnExterno.Top = 0
            .pnExterno.Visible = True
            .lvExterno.Top = 55
            .lvExterno.Height = 213
            .lvExterno.Enabled = False
        End With
    End Sub


    Friend Sub btnEliminarExterno_Click()
        With frmProyectoEditarTarea
            If .lvExterno.SelectedItems.Count = 0 Then Exit Sub

            ' The row goes only after confirmation, and the totals are then rebuilt from the
            ' remaining rows rather than adjusted.
            If MsgBox("Seguro que quiere eliminar la partida seleccionada", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Abiso") = MsgBoxResult.Yes Then
                Dim fila As Integer = .lvExterno.SelectedIndices.Item(0)
                .lvExterno.Items.RemoveAt(fila)
                .lvExterno.Refresh()

                calcularTotalesExterno()

            End If
        End With
    End Sub

    ''' <summary>
    ''' Restores the list layout (Top 31, Height 237) and clears lbFilaExterno with the other
    ''' fields, so the next accept defaults to add mode.
    ''' </summary>
    Friend Sub btnCancelarExterno_Click()
        With frmProyectoEditarTarea
            .pnExterno.Visible = False
            .lvExterno.Top = 31
            .lvExterno.Height = 237
            .lvExterno.Enabled = True

            limpiarPartidaExterno()
        End With
    End Sub
    Private Sub limpiarPartidaExterno()
        With frmProyectoEditarTarea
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
    ''' <summary>
    ''' Reference, units and price must be non-empty. The total is not checked because
    ''' calcularPartidaExterno fills it on key up.
    ''' </summary>
    Private Sub aceptarExterno()
        With frmProyectoEditarTarea
            If .txtReferenciaExterno.Text = "" Then
                MsgBox("Ponga la referencia del externo", MsgBoxStyle.Information, "Aviso")
                Exit Sub
            End If
            If .txtUdExterno.Text = "" Then
                MsgBox("Ponga las unidades", MsgBoxStyle.Information, "Aviso")
                Exit Sub
            End If
            If .txtPrecioExterno.Text = "" Then
                MsgBox("Ponga el precio", MsgBoxStyle.Information, "Aviso")
                Exit Sub
            End If
            ' Units become a Decimal, so fractional input is kept as entered and non-numeric
            ' text throws. The same value drives the duration check below.
            Dim udExterno As Decimal = .txtUdExterno.Text
            If .lbFilaExterno.Text = "" Then
                Dim fila As Integer
                ' The new row's index is the count before adding; with 3 rows it becomes index 3.
                fila = .lvExterno.Items.Count

                ' Column 0 holds the 0 placeholder, and the subitems follow in the column order
                ' that modificarExterno and calcularTotalesExterno read back.
                .lvExterno.Items.Add(0)
                .lvExterno.Items(fila).SubItems.Add(.txtReferenciaExterno.Text)
                .lvExterno.Items(fila).SubItems.Add(FormatNumber(udExterno))
                .lvExterno.Items(fila).SubItems.Add(FormatNumber(.txtPrecioExterno.Text))
                .lvExterno.Items(fila).SubItems.Add(FormatNumber(.txtTotalExterno.Text))

                ' In add mode the panel stays open with cleared fields so several lines can be
                ' entered in a row.
                limpiarPartidaExterno()
                .btnBuscarTrajador.Select()
            Else
                ' In edit mode the row index is read back from the label text, and the panel is
                ' closed and the list restored.
                Dim fila As Integer = .lbFilaExterno.Text
                .lvExterno.Items(fila).SubItems(1).Text = .txtReferenciaExterno.Text
                .lvExterno.Items(fila).SubItems(2).Text = FormatNumber(udExterno)
                .lvExterno.Items(fila).SubItems(3).Text = FormatNumber(.txtPrecioExterno.Text)
                .lvExterno.Items(fila).SubItems(4).Text = FormatNumber(.txtTotalExterno.Text)
                .pnExterno.Visible = False
                .lvExterno.Top = 31
                .lvExterno.Height = 237

                limpiarPartidaExterno()
                .lvExterno.Enabled = True
            End If

            ' The units are divided by frmEditarProyecto.jornadaLaboral and rounded up; 20 units
            ' with a jornadaLaboral of 8 give 2.5, then 3.
            Dim horasExtra As Decimal = Math.Ceiling((udExterno / frmEditarProyecto.jornadaLaboral))

            ' Duration only grows. A result of 3 over a duration of 2 sets it to 3 and moves the
            ' end date, while a smaller result leaves both unchanged.
            If horasExtra > .udDuracion.Value Then
                .udDuracion.Value = horasExtra
                calcularFechaFin(horasExtra)
            End If
        End With

        calcularTotalesExterno()
    End Sub
    ''' <summary>
    ''' Converts each formatted total in column 4 back to Decimal and adds it up. An empty list
    ''' gives 0.
    ''' </summary>
    Private Sub calcularTotalesExterno()
        With frmProyectoEditarTarea
            Dim sumaTotales As Decimal = 0
            For i = 0 To .lvExterno.Items.Count - 1
                Dim precioLista As Decimal = .lvExterno.Items(i).SubItems(4).Text
                sumaTotales = sumaTotales + precioLista
            Next
            frmProyectoEditarTarea.txtTotalCosteExternos.Text = FormatNumber(sumaTotales)
        End With
    End Sub

    Friend Sub txtUdPrecioExterno_KeyUp()
        calcularPartidaExterno()
    End Sub
    ''' <summary>
    ''' TryParse leaves 0 for text that does not parse, so partial input shows a total of 0 instead
    ''' of throwing; 4 units at 12 show 48.
    ''' </summary>
    Private Sub calcularPartidaExterno()
        Dim ud As Double = 0
        If frmProyectoEditarTarea.txtUdExterno.Text <> "" Then
            Double.TryParse(frmProyectoEditarTarea.txtUdExterno.Text, ud)
        End If
        Dim precio As Double = 0
        If frmProyectoEditarTarea.txtPrecioExterno.Text <> "" Then
            Double.TryParse(frmProyectoEditarTarea.txtPrecioExterno.Text, precio)
        End If
        Dim total As Double = ud * precio
        frmProyectoEditarTarea.txtTotalExterno.Text = FormatNumber(total)
    End Sub

    ''' <summary>
    ''' Enter accepts the line straight from the units box.
    ''' </summary>
    Friend Sub txtUdExterno_KeyPress(e As KeyPressEventArgs)
        If e.KeyChar = ChrW(13) Then
            aceptarExterno()
            e.Handled = True
        End If
        ' A typed period is swallowed and a comma is sent in its place.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' Filters out characters other than digits, period, comma, minus and backspace (Chr 8).
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Friend Sub lvExterno_DoubleClick()
        modificarExterno()
    End Sub

    ''' <summary>
    ''' Both date boxes must parse as dates or the conversion throws.
    ''' </summary>
    Private Sub calcularDias()
        With frmProyectoEditarTarea
            Dim fechaInicio As Date = .txtFechaIncio.Text
            Dim fechaFin As Date = .txtFechaFin.Text
            ' Days from start to end, the count calcularFechaFin adds back. For example, a start on
            ' the 1st and an end on the 3rd give 2 days.
            Dim dias As Integer = DateDiff(DateInterval.Day, fechaInicio, fechaFin)
            .udDuracion.Value = dias
        End With
    End Sub

    ''' <summary>
    ''' Passes the typed end date and the current year through formatoCortoFecha, then derives the
    ''' duration from the result.
    ''' </summary>
    Friend Sub txtFechaFin_LostFocus()
        With frmProyectoEditarTarea
            .txtFechaFin.Text = formatoCortoFecha(.txtFechaFin.Text, Date.Now.Year)
            calcularDias()
        End With
    End Sub

    ''' <summary>
    ''' Acts as the inverse of calcularDias: the end date is the start date plus udDias days.
    ''' </summary>
    Private Sub calcularFechaFin(udDias As Integer)
        With frmProyectoEditarTarea
            .txtFechaFin.Text = CDate(.txtFechaIncio.Text).AddDays(udDias)
        End With
    End Sub
    ''' <summary>
    ''' A new start date keeps the duration fixed and shifts the end date instead.
    ''' </summary>
    Friend Sub txtFechaIncio_LostFocus()
        With frmProyectoEditarTarea
            .txtFechaIncio.Text = formatoCortoFecha(.txtFechaIncio.Text, Date.Now.Year)
            calcularFechaFin(.udDuracion.Value)
        End With

    End Sub

End Module
