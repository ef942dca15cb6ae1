''' <summary>
''' Shows income-book entries (journal lines on subaccounts starting with 7, excluding opening
''' entries) for a date range and an optional activity, with per-line tax amounts and running
''' totals. cargarListado is the single loader: it reads the shared date range and activity selector
''' from frmListadoLibros, queries the company database, fills lvListado and writes the total boxes.
''' The date fields, month selector and search controls write the new range back into
''' frmListadoLibros and then call cargarListado. Search typing is debounced through tmBusqueda and
''' lbTiempoBusqueda. Double-click opens the entry in frmEditarAsiento, and the Delete key removes
''' it after freeing its matched lines.
''' </summary>
Public Class frmLibroIngresos
    Dim filtrado As DataTable
    Private activarBusqueda As Boolean = False
    Friend permisoEscritura As Boolean = False

    Public Sub cargarListado()
        ' An empty field falls back to 01/01 (or 31/12 on the next line) before the year label is
        ' appended, so CDate throws if the combined text is not a valid date.
        formatoFechaDb(CDate(If(txtDesdeFecha.Text = "", "01/01", txtDesdeFecha.Text) & lbDesdeEjercicio.Text))
        formatoFechaDb(CDate(If(txtHastaFecha.Text = "", "31/12", txtHastaFecha.Text) & lbHastaEjercicio.Text))

        Dim filtroActividad As String
        ' An activity value of 0 means no activity filter; any other value restricts entries to
        ' that activity.
        If frmListadoLibros.txtActividad.SelectedValue = 0 Then
            filtroActividad = ""
        Else
            filtroActividad = " AND cont_asientos.idactividad='" & frmListadoLibros.txtActividad.SelectedValue & "'"
        End If
        Dim busqueda As String
        ' In number mode the text is used as the LIKE pattern as typed, with no wildcards added;
        ' an empty box becomes "%" so every line matches.
        If opNumero.Checked = True Then
            If txtBuscar.Text <> "" Then
                busqueda = txtBuscar.Text
            Else
                busqueda = "%"
            End If
            ' The range comes from frmListadoLibros.filtradoFechaDesde/Hasta, not from the text
            ' boxes. Backslashes are doubled and single quotes doubled before the pattern is
            ' embedded. Lines of one document stay together, and the highest VAT rate comes first.
            filtrado = consultar("SELECT cont_asientos.id, cont_asientos.fecha, cont_asientos.documento, cont_apuntes.concepto descripcion, cont_apuntes.importe, cont_apuntes.iva, cont_apuntes.re, cont_apuntes.ret, cont_apuntes.modelos, cont_subcuentas.concepto FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '" & frmListadoLibros.filtradoFechaDesde & "' AND '" & frmListadoLibros.filtradoFechaHasta & "' AND cont_subcuentas.subcuenta LIKE '7%' " & filtroActividad & " AND cont_asientos.origen<>'Apertura' And cont_apuntes.concepto Like '" & Replace(Replace(busqueda, "\", "\\"), "'", "''") & "' ORDER BY cont_asientos.fecha ASC, cont_asientos.documento ASC, cont_apuntes.iva DESC", bdEmpresaServer)
        End If

        ' "orden alfabetico" builds a prefix match and "contenido" a substring match; for the text
        ' "ven" these give "ven%" and "%ven%".
        If opConcepto.Checked = True Then
            If txtTipoBusqueda.Text = "orden alfabetico" Then
                busqueda = txtBuscar.Text & "%"
            End If
            If txtTipoBusqueda.Text = "contenido" Then
                busqueda = "%" & txtBuscar.Text & "%"
            End If
            filtrado = consultar("SELECT cont_asientos.id, cont_asientos.fecha, cont_asientos.documento, cont_apuntes.concepto descripcion, cont_apuntes.importe, cont_apuntes.iva, cont_apuntes.re, cont_apuntes.ret, cont_apuntes.modelos, cont_subcuentas.concepto FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '" & frmListadoLibros.filtradoFechaDesde & "' AND '" & frmListadoLibros.filtradoFechaHasta & "' AND cont_subcuentas.subcuenta LIKE '7%'  " & filtroActividad & " AND cont_asientos.origen<>'Apertura' And cont_apuntes.concepto Like '" & Replace(Replace(busqueda, "\", "\\"), "'", "''") & "' ORDER BY cont_asientos.fecha ASC, cont_asientos.documento ASC, cont_apuntes.iva DESC", bdEmpresaServer)
        End If

        ' Clearing first keeps list index i equal to row index i, which the Items(i) calls below
        ' rely on.
        lvListado.Items.Clear()
        Dim importe, porcIva, iva, porcRe, recargo, porcRet, retencion, total As Double
        Dim totBases, totIvas, totRecargos, totRetenciones As Double
        If filtrado.Rows.Count > 0 Then
            For i = 0 To filtrado.Rows.Count - 1
                lvListado.Items.Add(filtrado.Rows(i)("id"))
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i)("fecha"))
                If Not IsDBNull(filtrado.Rows(i)("documento")) Then
                    lvListado.Items(i).SubItems.Add(filtrado.Rows(i)("documento"))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If

                lvListado.Items(i).SubItems.Add(filtrado.Rows(i)("concepto"))
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i)("descripcion"))

                ' Stored amounts are negated for display. Example: a stored amount of -100 with
                ' iva 21, re 5.2 and ret 15 gives base 100, VAT 21, surcharge 5.2, withholding -15
                ' and total 111.2.
                importe = -filtrado.Rows(i)("importe")
                porcIva = filtrado.Rows(i)("iva")
                iva = importe * (porcIva / 100)
                porcRe = filtrado.Rows(i)("re")
                recargo = importe * (porcRe / 100)
                porcRet = filtrado.Rows(i)("ret")
                ' The withholding is negated so it reduces the total, while VAT and surcharge add
                ' to it.
                retencion = -(importe * (porcRet / 100))
                total = importe + iva + recargo + retencion
                ' Each zero amount or rate is shown as a blank cell rather than 0.00, so every row
                ' still adds the same number of subitems and the columns stay aligned.
                If importe <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(importe))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
                If porcIva <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(porcIva))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
                If iva <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(iva))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
                If porcRe <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(porcRe))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
                If recargo <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(recargo))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
                If porcRet <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(porcRet))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
                If retencion <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(retencion))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
                If total <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(total))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If

                If Not IsDBNull(filtrado.Rows(i)("modelos")) Then
                    lvListado.Items(i).SubItems.Add(filtrado.Rows(i)("modelos"))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
                ' Totals use the displayed (negated) values, so the grand total below equals the
                ' sum of the row totals.
                totBases += importe
                totIvas += iva
                totRecargos += recargo
                totRetenciones += retencion
            Next
            txtTotalBases.Text = FormatNumber(totBases)
            txtTotalIvas.Text = FormatNumber(totIvas)
            txtTotalRecargos.Text = FormatNumber(totRecargos)
            txtTotalretenciones.Text = FormatNumber(totRetenciones)
            txtTotalTotales.Text = FormatNumber(totBases + totIvas + totRecargos + totRetenciones)

            ' Scrolls to the last row, which with ascending date order is the most recent entry.
            lvListado.Items(lvListado.Items.Count - 1).EnsureVisible()
            lbRegistros.Text = CStr(filtrado.Rows.Count) & " registros"
        Else
            ' With no rows, the totals are reset so values from a previous search are not left
            ' showing.
            txtTotalBases.Text = FormatNumber(0)
            txtTotalIvas.Text = FormatNumber(0)
            txtTotalRecargos.Text = FormatNumber(0)
            txtTotalretenciones.Text = FormatNumber(0)
            txtTotalTotales.Text = FormatNumber(0)
            lbRegistros.Text = "0 registros"
        End If
    End Sub

    ''' <summary>
    ''' SelectedItems(0) throws when the click selects nothing; the empty Catch leaves lbid
    ''' unchanged in that case.
    ''' </summary>
    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        Try
            lbid.Text = lvListado.SelectedItems(0).Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub opNumero_CheckedChanged(sender As Object, e As EventArgs) Handles opNumero.CheckedChanged
        ' activarBusqueda becomes True only after the mouse moves over GroupBox1, so option
        ' changes made before the user interacts do not reload the list.
        If activarBusqueda Then
            cargarListado()
            txtBuscar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Each keystroke resets the counter to 0 and restarts the timer; the reload happens only after
    ''' three ticks with no further typing.
    ''' </summary>
    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        lbTiempoBusqueda.Text = 0
        tmBusqueda.Start()
    End Sub

    Private Sub opCif_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If activarBusqueda Then
            cargarListado()
            txtBuscar.Focus()
        End If
    End Sub

    Private Sub txtTipoBusqueda_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTipoBusqueda.SelectedIndexChanged
        If activarBusqueda Then
            cargarListado()
            txtBuscar.Focus()
        End If
    End Sub

    Private Sub txtDesdeFecha_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesdeFecha.LostFocus
        ' Typed dates are normalised to day/month for the current exercise, then the full date is
        ' stored in the shared range. The month selection is cleared because the range no longer
        ' matches a whole month. The list reloads even when the field is empty.
        If txtDesdeFecha.Text <> "" Then
            txtDesdeFecha.Text = formatoDDMM(txtDesdeFecha.Text, frmEditarAsiento.ejercicio)
            frmListadoLibros.filtradoFechaDesde = formatoFechaDb(CDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text))
            frmListadoLibros.filtradoMes = ""
            txtMes.Text = frmListadoLibros.filtradoMes
        End If
        cargarListado()
    End Sub

    ''' <summary>
    ''' Same steps as the from-date field, applied to the end of the range.
    ''' </summary>
    Private Sub txtHastaFecha_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHastaFecha.LostFocus
        If txtHastaFecha.Text <> "" Then
            txtHastaFecha.Text = formatoDDMM(txtHastaFecha.Text, frmEditarAsiento.ejercicio)
            frmListadoLibros.filtradoFechaHasta = formatoFechaDb(CDate(txtHastaFecha.Text & lbHastaEjercicio.Text))
            frmListadoLibros.filtradoMes = ""
            txtMes.Text = frmListadoLibros.filtradoMes
        End If
        cargarListado()
    End Sub

    Private Sub btnGuardarPdf_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub txtMes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMes.SelectedIndexChanged
        ' The Focused check limits this to changes the user makes in the month box. Programmatic
        ' assignments, such as clearing txtMes in the LostFocus handlers, do not recalculate the
        ' range.
        If txtMes.Focused Then
            ' FECHASDEMES fills both date boxes for the chosen month and exercise. Their text plus
            ' the year labels then becomes the shared range.
            FECHASDEMES(txtMes, txtDesdeFecha, txtHastaFecha, CInt(frmListadoLibros.udEjercicio.Value))
            frmListadoLibros.filtradoFechaDesde = formatoFechaDb(CDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text))
            frmListadoLibros.filtradoFechaHasta = formatoFechaDb(CDate(txtHastaFecha.Text & lbHastaEjercicio.Text))
            frmListadoLibros.filtradoMes = txtMes.Text
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' Restores the date fields from the shared state. With no month stored, it shows the saved
    ''' dates with the year text removed; otherwise it recomputes them from the month box.
    ''' </summary>
    Friend Sub seleccionarMes()
        If frmListadoLibros.filtradoMes = "" Then
            txtDesdeFecha.Text = CDate(frmListadoLibros.filtradoFechaDesde).ToShortDateString.Replace(lbDesdeEjercicio.Text, "")
            txtHastaFecha.Text = CDate(frmListadoLibros.filtradoFechaHasta).ToShortDateString.Replace(lbDesdeEjercicio.Text, "")
        Else
            FECHASDEMES(txtMes, txtDesdeFecha, txtHastaFecha, CInt(frmListadoLibros.udEjercicio.Value))
        End If

    End Sub

    ''' <summary>
    ''' Disposing on close means the next use of the form creates a fresh instance instead of
    ''' reusing this one.
    ''' </summary>
    Private Sub frmListadoFacturas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dispose()
    End Sub

    Private Sub GroupBox1_MouseMove(sender As Object, e As MouseEventArgs) Handles GroupBox1.MouseMove
        activarBusqueda = True
    End Sub

    Private Sub lbTiempoBusqueda_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusqueda.TextChanged
        ' At three ticks the timer stops first, so no extra ticks build up while the list reloads.
        If CDbl(lbTiempoBusqueda.Text) = 3 Then
            tmBusqueda.Stop()
            cargarListado()
        End If
    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        lbTiempoBusqueda.Text = CDbl(lbTiempoBusqueda.Text) + 1
    End Sub

    ''' <summary>
    ''' The editor opens modally with the lock box checked. The lock box is visible only with write
    ''' permission. After it closes, the list reloads to show any changes.
    ''' </summary>
    Private Sub modificarAsiento()
        If lbid.Text <> "" Then
            With frmEditarAsiento
                .Text = "Modificar Asiento"
                .chBloqueo.Visible = permisoEscritura
                .ejercicio = CInt(frmListadoLibros.udEjercicio.Value)
                .cargarActividades(0)
                .cargarAsiento(lbid.Text, 0, False)
                .chBloqueo.Checked = True
                .ShowDialog()
            End With
            cargarListado()
        End If
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarAsiento()
    End Sub

    ''' <summary>
    ''' Deletion requires write permission, a visible delete button and a selected row. The button's
    ''' visibility is set in SelectedIndexChanged from the entry's match status.
    ''' </summary>
    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Delete
                If permisoEscritura Then
                    If frmListadoLibros.btnEliminar.Visible Then
                        If lvListado.SelectedItems.Count <> 0 Then
                            Dim miItem As Integer = lvListado.SelectedIndices.Item(0)
                            If MsgBox("¿Seguro que deseas eliminar el asiento seleccionado?", MsgBoxStyle.Question + vbYesNo, "Pregunta") = vbYes Then
                                Dim tablaApuntes As DataTable = consultar("SELECT * FROM cont_apuntes  WHERE idasiento=" & lvListado.Items(miItem).Text & "", bdEmpresaServer)
                                ' For every line of the entry that is matched, all lines sharing
                                ' that match id are reset to 0, so the counterpart lines are
                                ' unmatched before the entry is deleted.
                                For l = 0 To tablaApuntes.Rows.Count - 1
                                    Dim idContejo As Integer = tablaApuntes.Rows(l)("idcontejo")
                                    If idContejo <> 0 Then
                                        execSql("UPDATE cont_apuntes SET idcontejo=0 WHERE idcontejo=" & idContejo & " ", bdEmpresaServer)
                                    End If
                                Next
                                execSql("DELETE FROM cont_asientos WHERE id=" & lvListado.Items(miItem).Text & "", bdEmpresaServer)
                                cargarListado() 'Recargamos el listado
                                ' After the reload, the row that followed the deleted one now has
                                ' the same index, so it is selected; deleting the last row leaves
                                ' nothing selected.
                                If miItem < lvListado.Items.Count Then 'Si el elemento eliminado esta en medio de la lista, seleccionamos el siguiente.
                                    lvListado.EnsureVisible(miItem)
                                    lvListado.Items(miItem).Selected = True
                                End If
                            End If
                        End If
                    End If
                End If
        End Select
    End Sub

    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged
        If lvListado.SelectedItems.Count <> 0 Then
            ' Runs only when the company option bloquearCotejados is not False. Then an entry with
            ' any matched line hides the delete button; otherwise the button follows write
            ' permission. When the option is False, the button's visibility is left unchanged.
            If Not RWEMPRESA("bloquearCotejados") = False Then
                Dim miId As Integer = CInt(lvListado.SelectedItems(0).Text)
                Dim tablaApuntes As DataTable = consultar("SELECT * FROM cont_apuntes WHERE idasiento = " & miId & " AND idcontejo<>0", bdEmpresaServer)
                If tablaApuntes.Rows.Count > 0 Then
                    frmListadoLibros.btnEliminar.Visible = False
                Else
                    frmListadoLibros.btnEliminar.Visible = permisoEscritura
                End If
            End If
        End If
    End Sub

    Private Sub frmLibroIngresos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
