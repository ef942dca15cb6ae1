''' <summary>
''' Lists the entry lines posted to subaccounts whose code starts with 2 inside a date range,
''' leaving out entries whose origen is 'Apertura'. For each line it shows the base, the iva, re and
''' ret amounts and a line total, and fills running totals. cargarListado does the refresh. It reads
''' the shared range held on frmListadoLibros (filtradoFechaDesde, filtradoFechaHasta, filtradoMes)
''' and its activity combo, and the date, month, mode and search handlers all end by calling it.
''' lbid carries the chosen entry id to the double-click editor and to the Delete key. Deletion
''' depends on permisoEscritura and on whether frmListadoLibros.btnEliminar is visible, which is
''' decided when a row is selected.
''' </summary>
Public Class frmLibroBienesInversion
    ''' <summary>
    ''' Rows of the last query, in the same order as lvListado, and the table that
    ''' btmImpListado_Click prints.
    ''' </summary>
    Dim filtrado As DataTable
    ''' <summary>
    ''' Stays False until the mouse moves over GroupBox1, so opNumero and txtTipoBusqueda changes
    ''' raised before that do not reload the list.
    ''' </summary>
    Dim activarBusqueda As Boolean = False
    ''' <summary>
    ''' Set by the opener. It decides whether chBloqueo is shown in the entry editor, whether the
    ''' delete button may be shown, and whether the Delete key acts.
    ''' </summary>
    Friend permisoEscritura As Boolean = False
    Public Sub cargarListado()
        ' An empty From or To box stands for the first or last day of the exercise, and the
        ' exercise label text is appended to the day/month text. The query itself reads the range
        ' stored on frmListadoLibros.
        formatoFechaDb(If(txtDesdeFecha.Text = "", "01/01", txtDesdeFecha.Text) & lbDesdeEjercicio.Text)
        formatoFechaDb(If(txtHastaFecha.Text = "", "31/12", txtHastaFecha.Text) & lbHastaEjercicio.Text)
        Dim filtroActividad As String
        ' An activity value of 0 means all activities, so no condition is added.
        If frmListadoLibros.txtActividad.SelectedValue = 0 Then filtroActividad = "" Else filtroActividad = " AND cont_asientos.idactividad='" & frmListadoLibros.txtActividad.SelectedValue & "'"
        Dim filtroBusqueda As String
        ' Number mode matches documento with LIKE on the text as typed, so text without wildcards
        ' must match exactly, and an empty box becomes "%" to match any document; rows with a null
        ' documento do not satisfy LIKE and are not listed.
        If opNumero.Checked Then
            If txtBuscar.Text <> "" Then
                filtroBusqueda = txtBuscar.Text
            Else
                filtroBusqueda = "%"
            End If
            ' Backslashes and quotes are doubled before the text goes into the literal. Ordering
            ' by iva descending puts the highest rate first within each document.
            filtrado = consultar("SELECT cont_asientos.id, cont_asientos.fecha, cont_asientos.documento, cont_apuntes.concepto descripcion, cont_apuntes.importe, cont_apuntes.iva, cont_apuntes.re, cont_apuntes.ret, cont_apuntes.modelos, cont_subcuentas.concepto FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '" & frmListadoLibros.filtradoFechaDesde & "' AND '" & frmListadoLibros.filtradoFechaHasta & "' AND (cont_subcuentas.subcuenta LIKE '2%') " & filtroActividad & " AND cont_asientos.origen<>'Apertura' And cont_asientos.documento Like '" & Replace(Replace(filtroBusqueda, "\", "\\"), "'", "''") & "' ORDER BY cont_asientos.fecha ASC, cont_asientos.documento ASC, cont_apuntes.iva DESC", bdEmpresaServer)
        End If
        ' Name mode matches the line concept: "orden alfabetico" matches names that start with the
        ' text, "contenido" matches names that contain it anywhere.
        If opNombre.Checked Then
            If txtTipoBusqueda.Text = "orden alfabetico" Then filtroBusqueda = txtBuscar.Text & "%"
            If txtTipoBusqueda.Text = "contenido" Then filtroBusqueda = "%" & txtBuscar.Text & "%"

            ' Same query as number mode, except that the LIKE applies to cont_apuntes.concepto,
            ' which is listed as descripcion.
            filtrado = consultar("SELECT cont_asientos.id, cont_asientos.fecha, cont_asientos.documento, cont_apuntes.concepto descripcion, cont_apuntes.importe, cont_apuntes.iva, cont_apuntes.re, cont_apuntes.ret, cont_apuntes.modelos, cont_subcuentas.concepto FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '" & frmListadoLibros.filtradoFechaDesde & "' AND '" & frmListadoLibros.filtradoFechaHasta & "' AND (cont_subcuentas.subcuenta LIKE '2%') " & filtroActividad & " AND cont_asientos.origen<>'Apertura' And cont_apuntes.concepto Like '" & Replace(Replace(filtroBusqueda, "\", "\\"), "'", "''") & "' ORDER BY cont_asientos.fecha ASC, cont_asientos.documento ASC, cont_apuntes.iva DESC", bdEmpresaServer)
        End If
        ' Items are added in row order, so item index fila always matches row fila of filtrado.
        lvListado.Items.Clear()
        Dim total_base As Double
        Dim total_iva As Double
        Dim total_re As Double
        Dim total_ret As Double
        ' With no rows the list stays empty and every total box shows zero formatted.
        If filtrado.Rows.Count > 0 Then
            For fila = 0 To filtrado.Rows.Count - 1
                ' Each item gets the same cells in header order: id, date, document, subaccount
                ' concept, description, base, iva %, iva, re %, re, ret %, ret, total, modelos.
                ' Nulls and zeros add "" so later columns never shift.
                lvListado.Items.Add(filtrado.Rows(fila).Item("id"))
                lvListado.Items(fila).SubItems.Add(filtrado.Rows(fila).Item("fecha"))
                If IsDBNull(filtrado.Rows(fila).Item("documento")) = False Then lvListado.Items(fila).SubItems.Add(filtrado.Rows(fila).Item("documento")) Else lvListado.Items(fila).SubItems.Add("")

                lvListado.Items(fila).SubItems.Add(filtrado.Rows(fila).Item("concepto"))
                lvListado.Items(fila).SubItems.Add(filtrado.Rows(fila).Item("descripcion"))
                Dim base As Double = filtrado.Rows(fila).Item("importe")
                Dim porctIva As Double = filtrado.Rows(fila).Item("iva")
                ' Worked case: base 1000 with iva 21, re 5.2 and ret 15 gives 210, 52 and -150, so
                ' the total is 1000 + 210 + 52 - 150 = 1112.
                Dim Iva As Double = base * (porctIva / 100)
                Dim porcentRE As Double = filtrado.Rows(fila).Item("re")
                Dim RE As Double = base * (porcentRE / 100)
                Dim porcentRet As Double = filtrado.Rows(fila).Item("ret")
                ' The retention is negated here, so it subtracts both in Total and in total_ret.
                Dim Retencion As Double = base * (porcentRet / 100) * -1
                Dim Total As Double = base + Iva + RE + Retencion
                ' A zero amount or rate shows as a blank cell rather than a formatted zero.
                If base <> 0 Then lvListado.Items(fila).SubItems.Add(FormatNumber(base)) Else lvListado.Items(fila).SubItems.Add("")
                If porctIva <> 0 Then lvListado.Items(fila).SubItems.Add(FormatNumber(porctIva)) Else lvListado.Items(fila).SubItems.Add("")
                If Iva <> 0 Then
                    lvListado.Items(fila).SubItems.Add(FormatNumber(Iva))
                Else
                    lvListado.Items(fila).SubItems.Add("")
                End If
                If porcentRE <> 0 Then lvListado.Items(fila).SubItems.Add(FormatNumber(porcentRE)) Else lvListado.Items(fila).SubItems.Add("")
                If RE <> 0 Then lvListado.Items(fila).SubItems.Add(FormatNumber(RE)) Else lvListado.Items(fila).SubItems.Add("")
                If porcentRet <> 0 Then lvListado.Items(fila).SubItems.Add(FormatNumber(porcentRet)) Else lvListado.Items(fila).SubItems.Add("")
                If Retencion <> 0 Then lvListado.Items(fila).SubItems.Add(FormatNumber(Retencion)) Else lvListado.Items(fila).SubItems.Add("")
                If Total <> 0 Then lvListado.Items(fila).SubItems.Add(FormatNumber(Total)) Else lvListado.Items(fila).SubItems.Add("")
                If IsDBNull(filtrado.Rows(fila).Item("modelos")) = False Then lvListado.Items(fila).SubItems.Add(filtrado.Rows(fila).Item("modelos")) Else lvListado.Items(fila).SubItems.Add("")
                ' Totals add the unformatted doubles, not the display strings, so rounding in
                ' FormatNumber does not build up.
                total_base += base
                total_iva += Iva
                total_re += RE
                total_ret += Retencion
            Next

            ' Scrolls to the last row, which is the latest date because of the ascending order.
            lvListado.Items(lvListado.Items.Count - 1).EnsureVisible()
        End If
        txtTotalBases.Text = FormatNumber(total_base)
        txtTotalIvas.Text = FormatNumber(total_iva)
        txtTotalRecargos.Text = FormatNumber(total_re)
        txtTotalretenciones.Text = FormatNumber(total_ret)
        ' The grand total is the sum of the four column totals, which equals the sum of the
        ' per-line totals.
        txtTotalTotales.Text = FormatNumber(total_base + total_iva + total_re + total_ret)
    End Sub
    ''' <summary>
    ''' Copies the clicked row's id into lbid. With no selection, SelectedItems(0) throws, the catch
    ''' swallows it, and lbid keeps its previous value.
    ''' </summary>
    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        Try
            lbid.Text = lvListado.SelectedItems(0).Text

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Reloads only after activarBusqueda is set, then puts the caret back in the search box.
    ''' </summary>
    Private Sub opNumero_CheckedChanged(sender As Object, e As EventArgs) Handles opNumero.CheckedChanged
        If activarBusqueda = True Then
            cargarListado()
            txtBuscar.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Debounce: each keystroke resets the tick counter to 0 and starts tmBusqueda, and the list
    ''' reloads once the counter reaches 3.
    ''' </summary>
    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        lbTiempoBusqueda.Text = 0
        tmBusqueda.Start()
    End Sub
    Private Sub opCif_CheckedChanged(sender As Object, e As EventArgs)
        If activarBusqueda = True Then
            cargarListado()
            txtBuscar.Focus()
        End If
    End Sub
    Private Sub txtTipoBusqueda_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoBusqueda.SelectedIndexChanged
        If activarBusqueda = True Then
            cargarListado()
            txtBuscar.Focus()
        End If
    End Sub
    ''' <summary>
    ''' On leaving the From box, formatoDDMM normalises the text for frmEditarAsiento.ejercicio and
    ''' the full database date is stored on frmListadoLibros. The month is cleared because a typed
    ''' range is no longer a month. An empty box leaves the stored date as it was but still reloads.
    ''' </summary>
    Private Sub txtDesdeFecha_LostFocus(sender As Object, e As EventArgs) Handles txtDesdeFecha.LostFocus
        If txtDesdeFecha.Text <> "" Then
            txtDesdeFecha.Text = formatoDDMM(txtDesdeFecha.Text, frmEditarAsiento.ejercicio)
            frmListadoLibros.filtradoFechaDesde = formatoFechaDb(txtDesdeFecha.Text & lbDesdeEjercicio.Text)
            frmListadoLibros.filtradoMes = ""
            txtMes.Text = frmListadoLibros.filtradoMes
        End If
        cargarListado()
    End Sub
    ''' <summary>
    ''' Mirror of the From handler for the To date and filtradoFechaHasta.
    ''' </summary>
    Private Sub txtHastaFecha_LostFocus(sender As Object, e As EventArgs) Handles txtHastaFecha.LostFocus
        If txtHastaFecha.Text <> "" Then
            txtHastaFecha.Text = formatoDDMM(txtHastaFecha.Text, frmEditarAsiento.ejercicio)
            frmListadoLibros.filtradoFechaHasta = formatoFechaDb(txtHastaFecha.Text & lbHastaEjercicio.Text)
            frmListadoLibros.filtradoMes = ""
            txtMes.Text = frmListadoLibros.filtradoMes
        End If
        cargarListado()
    End Sub
    Private Sub btmImpListado_Click(sender As Object, e As EventArgs)
        ' Prints the rows already loaded, with the box texts plus the exercise labels as the
        ' printed range.
        listadoFacturas(filtrado, Nothing, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text)
    End Sub
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs)
    End Sub
    ''' <summary>
    ''' Acts only while txtMes has focus, so a change made from code, such as clearing it after a
    ''' typed date, does not overwrite the range.
    ''' </summary>
    Private Sub txtMes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtMes.SelectedIndexChanged
        If txtMes.Focused Then
            ' FECHASDEMES fills both boxes from the chosen month and frmListadoLibros.udEjercicio.
            ' They are then stored as database dates, and the month name is kept so seleccionarMes
            ' can rebuild them.
            FECHASDEMES(txtMes, txtDesdeFecha, txtHastaFecha, frmListadoLibros.udEjercicio.Value)
            frmListadoLibros.filtradoFechaDesde = formatoFechaDb(txtDesdeFecha.Text & lbDesdeEjercicio.Text)
            frmListadoLibros.filtradoFechaHasta = formatoFechaDb(txtHastaFecha.Text & lbHastaEjercicio.Text)
            frmListadoLibros.filtradoMes = txtMes.Text
            cargarListado()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the date boxes from the state shared on frmListadoLibros. With no month, the stored
    ''' dates are shown as short dates with the exercise label text removed; with a month, they are
    ''' recalculated from txtMes.
    ''' </summary>
    Friend Sub seleccionarMes()
        If frmListadoLibros.filtradoMes = "" Then
            txtDesdeFecha.Text = CDate(frmListadoLibros.filtradoFechaDesde).ToShortDateString.Replace(lbDesdeEjercicio.Text, "")
            txtHastaFecha.Text = CDate(frmListadoLibros.filtradoFechaHasta).ToShortDateString.Replace(lbDesdeEjercicio.Text, "")
        Else
            FECHASDEMES(txtMes, txtDesdeFecha, txtHastaFecha, frmListadoLibros.udEjercicio.Value)
        End If
    End Sub
    Private Sub frmListadoFacturas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Disposing drops this instance, so lbid and filtrado are not kept for the next opening.
        Me.Dispose()
    End Sub

    Private Sub GroupBox1_MouseMove(sender As Object, e As MouseEventArgs) Handles GroupBox1.MouseMove
        activarBusqueda = True
    End Sub

    Private Sub lbTiempoBusqueda_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusqueda.TextChanged
        ' Stopping the timer before reloading gives one reload per pause in typing; the label text
        ' is compared as a number.
        If lbTiempoBusqueda.Text = 3 Then
            tmBusqueda.Stop()
            cargarListado()
        End If
    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        ' Adding 1 converts the label text to a number and writes it back, which raises
        ' TextChanged and the check against 3.
        lbTiempoBusqueda.Text += 1
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarAsiento()
    End Sub
    ''' <summary>
    ''' Opens the entry in lbid modally with chBloqueo checked, and shows chBloqueo only with write
    ''' permission. The list is reloaded when the dialog closes, whether or not anything was saved.
    ''' </summary>
    Private Sub modificarAsiento()
        If lbid.Text <> "" Then
            With frmEditarAsiento
                .Text = "Modificar Asiento"
                .chBloqueo.Visible = permisoEscritura
                .cargarActividades(0)
                .cargarAsiento(CInt(lbid.Text), 0, False)
                .chBloqueo.Checked = True
                .ShowDialog()
                cargarListado()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Selecting a row sets lbid. When the company setting bloquearCotejados is on, the delete
    ''' button on frmListadoLibros is hidden if any line of the entry has a nonzero idcontejo, and
    ''' otherwise follows permisoEscritura. With the setting off, the button is left as it was.
    ''' </summary>
    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged
        If lvListado.SelectedItems.Count <> 0 Then
            Dim diario As Integer = lvListado.SelectedItems(0).Text
            lbid.Text = lvListado.SelectedItems(0).Text
            If RWEMPRESA("bloquearCotejados") <> False Then
                Dim tablaApuntes As DataTable = consultar("SELECT * FROM cont_apuntes WHERE idasiento = " & diario & " AND idcontejo<>0", bdEmpresaServer)
                If tablaApuntes.Rows.Count > 0 Then
                    frmListadoLibros.btnEliminar.Visible = False
                Else
                    frmListadoLibros.btnEliminar.Visible = permisoEscritura
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Delete needs write permission, a visible delete button, an id in lbid and a Yes answer.
    ''' </summary>
    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                If permisoEscritura = True Then
                    If frmListadoLibros.btnEliminar.Visible = True Then
                        If lbid.Text = "" Then Exit Sub
                        Dim resp As Integer = MsgBox("¿Seguro que deseas eliminar el asiento seleccionado?", vbQuestion + vbYesNo, "Pregunta")
                        If resp = vbNo Then Exit Sub
                        Dim apunteDelete As DataTable = consultar("SELECT * FROM cont_apuntes  WHERE idasiento=" & lbid.Text & "", bdEmpresaServer)
                        ' Before the entry is deleted, each nonzero idcontejo on its lines is
                        ' reset to 0 on every line that carries it, so lines of other entries that
                        ' share the value lose it too.
                        For i = 0 To apunteDelete.Rows.Count - 1
                            Dim idcontejo As Integer = apunteDelete.Rows(i).Item("idcontejo")
                            If idcontejo <> 0 Then
                                execSql("UPDATE cont_apuntes SET idcontejo=0 WHERE idcontejo=" & idcontejo & " ", bdEmpresaServer)
                            End If
                        Next
                        execSql("DELETE FROM cont_asientos WHERE id=" & lbid.Text & "", bdEmpresaServer)
                        ' Clearing lbid stops a later edit or delete from targeting the removed
                        ' id.
                        lbid.Text = ""
                        cargarListado()
                    End If
                End If
        End Select
    End Sub
End Class
