' Lists issued-invoice entries ("Fact. Expedida") for a date range in a ListView, one row per
' taxable-base line, with VAT, surcharge and withholding worked out per row and summed into footer
' totals. The date range, month and activity filter are shared fields on frmListadoLibros, and
' cargarListado reads them on every reload. The typed search is delayed by a timer, column clicks
' change the ORDER BY, and most actions reload the list afterwards. Other actions edit or delete
' entries, change their activity, settle them by cash, open a stored or generated PDF, or download
' several PDFs and merge them with iText.
Imports System.ComponentModel
Imports System.IO
Imports iText.Kernel.Pdf
Imports iText.Kernel.Utils

Public Class frmLibroFacturasEmitidas

    ''' <summary>
    ''' Result of the last cargarListado query; it is replaced on every reload. The selection
    ''' handler uses its own local table with the same name.
    ''' </summary>
    Friend filtrado As DataTable
    ''' <summary>
    ''' Stays False until the mouse passes over GroupBox1, so the option-change handlers cannot
    ''' start a query while the form is still being set up.
    ''' </summary>
    Dim activarBusqueda As Boolean = False
    ''' <summary>
    ''' Write permission; it controls the yellow review highlight, Delete, the delete button's
    ''' visibility, the lock checkbox and the context-menu actions.
    ''' </summary>
    Friend permisoEscritura As Boolean = False
    ''' <summary>
    ''' Appended last to the query and replaced by column clicks; sorting by document and then IVA
    ''' descending keeps the lines of one invoice together, highest rate first.
    ''' </summary>
    Dim orden As String = " ORDER BY a.fecha ASC, a.documento ASC, ap.iva DESC"
    ''' <summary>
    ''' Rebuilds the list from scratch; the subitem positions it writes are read elsewhere by index:
    ''' 16 PDF mark, 17 cotejo id, 24 idorigen, 28 SII error.
    ''' </summary>
    Public Sub cargarListado()
        Dim filtroActividad As String = ""
        ' A selected value of 0 means no activity filter.
        If Not frmListadoLibros.txtActividad.SelectedValue = 0 Then
            filtroActividad = " AND a.idactividad='" & frmListadoLibros.txtActividad.SelectedValue & "'"
        End If

        Dim filtroBusqueda As String = ""
        If Not txtBuscar.Text = "" Then
            ' One LIKE matches document number, CIF and full name together; backslashes and quotes
            ' are doubled so typed text stays inside the literal.
            filtroBusqueda = "AND   CONCAT(a.documento, ' ', c.cif,' ', c.nombre, ' ', c.apellido1, ' ', c.apellido2) LIKE '%" & txtBuscar.Text.Replace("\", "\\").Replace("'", "''") & "%'"
        End If

        ' Only apuntes with basecalculo = true are joined, so an invoice with two VAT rates gives
        ' two rows sharing one id. The inner join on s drops entries that have no such apunte. The
        ' fiscal operation type comes from the shared database named with the USUARIOSERVIDOR
        ' prefix.
        Dim consulta As String = "SELECT   a.id,  a.fecha,  a.documento,  c.cif,  CONCAT(c.nombre, ' ', c.apellido1, ' ', c.apellido2) AS sujeto,  ap.importe,  ap.iva,  ap.re,  ap.ret,  ap.modelos,  s.concepto,  a.PDF,  a.idactividad,  ap.idcontejo,  ofiscal.tipo,  c.codigopostal,  c.via,  c.direccion,  c.numero AS numeroDomicilio,  c.escalera,  c.piso,  c.puerta,  c.poblacion,  c.provincia,  c.telefono,  a.idorigen,  a.idsujeto,  sc.subcuenta AS sucentaCliente, a.cvs_sii, a.error_sii, s.subcuenta cuentaBi, a.revisar FROM cont_asientos a LEFT JOIN cont_apuntes ap ON a.id = ap.idasiento AND ap.basecalculo = true LEFT JOIN ing_clientes c ON a.idsujeto = c.id JOIN cont_subcuentas s ON ap.idsubcuenta = s.id LEFT JOIN " & USUARIOSERVIDOR & "_god_comun.operaciones_fiscales ofiscal ON ap.idtipooperacion = ofiscal.id LEFT JOIN cont_subcuentas sc ON sc.origen LIKE 'cliente' AND sc.idorigen = a.idsujeto WHERE a.fecha BETWEEN '" & frmListadoLibros.filtradoFechaDesde & "' AND '" & frmListadoLibros.filtradoFechaHasta & "' AND a.origen = 'Fact. Expedida' " & " " & filtroActividad & " " & filtroBusqueda & " " & orden

        filtrado = consultar(consulta, bdEmpresaServer)

        ' Items are added in row order, so item i always matches filtrado row i below.
        lvListado.Items.Clear()

        ' Running sums for the footer, added to at the end of each row.
        Dim totalBase As Double
        Dim totalIva As Double
        Dim totalRE As Double
        Dim totalRet As Double

        If filtrado.Rows.Count > 0 Then

            For i = 0 To filtrado.Rows.Count - 1
                lvListado.Items.Add(filtrado.Rows(i).Item("id"))
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("fecha"))
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("documento"))
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("concepto"))

                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("cif") & "  " & filtrado.Rows(i).Item("sujeto"))
                ' Stored importe is negated for display. Example: importe -100, iva 21, re 5.2,
                ' ret 15 gives base 100, iva 21, re 5.2, ret -15 and total 111.2.
                Dim base As Double = -filtrado.Rows(i).Item("importe")
                Dim porciva As Double = filtrado.Rows(i).Item("iva")
                Dim iva As Double = base * (porciva / 100)
                Dim porcre As Double = filtrado.Rows(i).Item("re")
                Dim re As Double = base * (porcre / 100)
                Dim porcret As Double = filtrado.Rows(i).Item("ret")
                ' Withholding is negative because it reduces the amount invoiced.
                Dim ret As Double = -(base * (porcret / 100))
                Dim total As Double = base + iva + re + ret
                ' For operation type "EI" the row total is only the base, but the footer sums
                ' below still add this row's iva, re and ret.
                If Not IsDBNull(filtrado.Rows(i).Item("tipo")) Then
                    If filtrado.Rows(i).Item("tipo") = "EI" Then
                        total = base
                    End If
                End If

                ' Zero amounts show as blank, yet a subitem is still added so later column
                ' positions do not shift.
                If base <> 0 Then lvListado.Items(i).SubItems.Add(FormatNumber(base)) Else lvListado.Items(i).SubItems.Add("")
                If porciva <> 0 Then lvListado.Items(i).SubItems.Add(FormatNumber(porciva)) Else lvListado.Items(i).SubItems.Add("")
                If iva <> 0 Then lvListado.Items(i).SubItems.Add(FormatNumber(iva)) Else lvListado.Items(i).SubItems.Add("")
                If porcre <> 0 Then lvListado.Items(i).SubItems.Add(FormatNumber(porcre)) Else lvListado.Items(i).SubItems.Add("")
                If re <> 0 Then lvListado.Items(i).SubItems.Add(FormatNumber(re)) Else lvListado.Items(i).SubItems.Add("")
                If porcret <> 0 Then lvListado.Items(i).SubItems.Add(FormatNumber(porcret)) Else lvListado.Items(i).SubItems.Add("")
                If ret <> 0 Then lvListado.Items(i).SubItems.Add(FormatNumber(ret)) Else lvListado.Items(i).SubItems.Add("")
                If total <> 0 Then lvListado.Items(i).SubItems.Add(FormatNumber(total)) Else lvListado.Items(i).SubItems.Add("")

                If IsDBNull(filtrado.Rows(i).Item("modelos")) = False Then
                    lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("modelos"))
                Else : lvListado.Items(i).SubItems.Add("")
                End If

                If IsDBNull(filtrado.Rows(i).Item("cif")) = False Then
                    lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("cif"))
                Else : lvListado.Items(i).SubItems.Add("")
                End If

                If IsDBNull(filtrado.Rows(i).Item("sujeto")) = False Then
                    lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("sujeto"))
                Else : lvListado.Items(i).SubItems.Add("")
                End If

                ' The PDF flag becomes an "x" in subitem 16, which VerDocumento checks before
                ' opening the stored file.
                If filtrado.Rows(i).Item("PDF") Then
                    lvListado.Items(i).SubItems.Add("x")
                Else : lvListado.Items(i).SubItems.Add("")
                End If

                ' A non-zero cotejo id marks the line as matched; subitem 17 keeps it for
                ' SaldarPor570Caja, which acts only on zero.
                Dim idcotejo As Integer = filtrado.Rows(i).Item("idcontejo")
                lvListado.Items(i).SubItems.Add(idcotejo)
                If Not idcotejo = 0 Then
                    lvListado.Items(i).ForeColor = Color.DarkGreen
                End If

                If Not idcotejo = 0 Then
                    lvListado.Items(i).ForeColor = Color.DarkGreen
                End If

                ' Yellow review marking appears only for users with write permission; the SII
                ' colours set later replace it.
                If permisoEscritura AndAlso filtrado.Rows(i).Item("revisar") Then
                    lvListado.Items(i).BackColor = Color.Yellow
                End If

                Dim tipo As String = ""
                If IsDBNull(filtrado.Rows(i).Item("tipo")) = False Then
                    tipo = filtrado.Rows(i).Item("tipo")
                End If
                lvListado.Items(i).SubItems.Add(tipo)

                Dim cp As String = ""
                If IsDBNull(filtrado.Rows(i).Item("codigopostal")) = False Then
                    cp = filtrado.Rows(i).Item("codigopostal")
                End If
                lvListado.Items(i).SubItems.Add(cp)

                ' The address is built only when direccion is not null, and each non-empty part
                ' adds a trailing space: via "C/", direccion "Mayor", numero "5" gives "C/ Mayor 5
                ' ".
                Dim domicilio As String = ""
                If IsDBNull(filtrado.Rows(i).Item("direccion")) = False Then
                    If filtrado.Rows(i).Item("via") <> "" Then domicilio &= filtrado.Rows(i).Item("via") & " "
                    If filtrado.Rows(i).Item("direccion") <> "" Then domicilio &= filtrado.Rows(i).Item("direccion") & " "
                    If filtrado.Rows(i).Item("numeroDomicilio") <> "" Then domicilio &= filtrado.Rows(i).Item("numeroDomicilio") & " "
                    If filtrado.Rows(i).Item("escalera") <> "" Then domicilio &= filtrado.Rows(i).Item("escalera") & " "
                    If filtrado.Rows(i).Item("piso") <> "" Then domicilio &= filtrado.Rows(i).Item("piso") & " "
                    If filtrado.Rows(i).Item("puerta") <> "" Then domicilio &= filtrado.Rows(i).Item("puerta") & " "
                End If
                lvListado.Items(i).SubItems.Add(domicilio)

                Dim ciudad As String = ""
                If IsDBNull(filtrado.Rows(i).Item("poblacion")) = False Then
                    ciudad = filtrado.Rows(i).Item("poblacion")
                End If
                lvListado.Items(i).SubItems.Add(ciudad)

                Dim provincia As String = ""
                If IsDBNull(filtrado.Rows(i).Item("provincia")) = False Then
                    provincia = filtrado.Rows(i).Item("provincia")
                End If
                lvListado.Items(i).SubItems.Add(provincia)

                Dim telefono As String = ""
                If IsDBNull(filtrado.Rows(i).Item("telefono")) = False Then
                    telefono = filtrado.Rows(i).Item("telefono")
                End If
                lvListado.Items(i).SubItems.Add(telefono)

                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("idorigen"))
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("idsujeto"))

                If IsDBNull(filtrado.Rows(i).Item("sucentaCliente")) = False Then
                    lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("sucentaCliente"))

                Else : lvListado.Items(i).SubItems.Add("")
                End If
                ' A non-empty SII code marks the row as sent and turns it cyan, overriding the
                ' review yellow.
                Dim sii As String = ""
                If Not IsDBNull(filtrado.Rows(i).Item("cvs_sii")) AndAlso filtrado.Rows(i).Item("cvs_sii") <> "" Then
                    sii = "x"
                    lvListado.Items(i).BackColor = Color.LightCyan
                End If
                lvListado.Items(i).SubItems.Add(sii)

                Dim errorSii As String = ""
                ' An SII error is shown, in misty rose, only when the row has no SII code; subitem
                ' 28 feeds the hover label.
                If Not IsDBNull(filtrado.Rows(i).Item("error_sii")) AndAlso sii = "" Then
                    errorSii = filtrado.Rows(i).Item("error_sii")
                    lvListado.Items(i).BackColor = Color.MistyRose
                End If
                lvListado.Items(i).SubItems.Add(errorSii)

                ' Last column, subaccount of the base.
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("cuentaBi"))

                totalBase += base
                totalIva += iva
                totalRE += re
                totalRet += ret
            Next

            ' The footer grand total is the sum of the four column totals, not of the per-row
            ' totals.
            txtTotalBases.Text = FormatNumber(totalBase)
            txtTotalIvas.Text = FormatNumber(totalIva)
            txtTotalRecargos.Text = FormatNumber(totalRE)
            txtTotalretenciones.Text = FormatNumber(totalRet)
            txtTotalTotales.Text = FormatNumber(totalBase + totalIva + totalRE + totalRet)

            ' Scrolls to the last row of the current order.
            lvListado.Items(lvListado.Items.Count - 1).EnsureVisible()
            lbRegistros.Text = filtrado.Rows.Count & " registros"
        Else
            ' An empty result zeroes every footer box.
            txtTotalBases.Text = FormatNumber(0)
            txtTotalIvas.Text = FormatNumber(0)
            txtTotalRecargos.Text = FormatNumber(0)
            txtTotalretenciones.Text = FormatNumber(0)
            txtTotalTotales.Text = FormatNumber(0)
            lbRegistros.Text = filtrado.Rows.Count & " registros"
        End If
    End Sub

    ''' <summary>
    ''' Reloads only once activarBusqueda is set; this handler has no Handles clause, so it runs
    ''' only if wired elsewhere.
    ''' </summary>
    Private Sub opNumero_CheckedChanged(sender As Object, e As EventArgs)
        If activarBusqueda Then
            cargarListado()
            txtBuscar.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Restarts the delay on each keystroke: the counter goes back to 0 and the timer ticks it
    ''' upward until lbTiempoBusqueda_TextChanged runs the search at 3.
    ''' </summary>
    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged

        lbTiempoBusqueda.Text = 0
        tmBusqueda.Start()

    End Sub

    ''' <summary>
    ''' Same guarded reload as opNumero_CheckedChanged.
    ''' </summary>
    Private Sub opCif_CheckedChanged(sender As Object, e As EventArgs)

        If activarBusqueda Then
            cargarListado()
            txtBuscar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same guarded reload as the option handlers.
    ''' </summary>
    Private Sub txtTipoBusqueda_SelectedIndexChanged(sender As Object, e As EventArgs)
        If activarBusqueda Then
            cargarListado()
            txtBuscar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The typed day and month are normalised against the exercise, the year in lbDesdeEjercicio is
    ''' appended before CDate, and the database-format date goes to the shared filter. The month
    ''' selection is cleared because the range is now custom. The reload runs even when the box is
    ''' empty, using the date stored before.
    ''' </summary>
    Private Sub txtDesdeFecha_LostFocus(sender As Object, e As EventArgs) Handles txtDesdeFecha.LostFocus
        If Not txtDesdeFecha.Text = "" Then
            txtDesdeFecha.Text = formatoDDMM(txtDesdeFecha.Text, frmEditarAsiento.ejercicio)
            frmListadoLibros.filtradoFechaDesde = formatoFechaDb(CDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text))

            frmListadoLibros.filtradoMes = ""
            txtMes.Text = frmListadoLibros.filtradoMes
        End If
        cargarListado()
    End Sub

    ''' <summary>
    ''' Mirror of the start-date handler for the end of the range, using lbHastaEjercicio.
    ''' </summary>
    Private Sub txtHastaFecha_LostFocus(sender As Object, e As EventArgs) Handles txtHastaFecha.LostFocus
        If Not txtHastaFecha.Text = "" Then
            txtHastaFecha.Text = formatoDDMM(txtHastaFecha.Text, frmEditarAsiento.ejercicio)
            frmListadoLibros.filtradoFechaHasta = formatoFechaDb(CDate(txtHastaFecha.Text & lbHastaEjercicio.Text))
            frmListadoLibros.filtradoMes = ""
            txtMes.Text = frmListadoLibros.filtradoMes
        End If
        cargarListado()
    End Sub

    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs)

    End Sub


    ''' <summary>
    ''' The Focused check limits the reload to user choices; changes made in code, such as the date
    ''' handlers clearing txtMes, do not recompute the range.
    ''' </summary>
    Private Sub txtMes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtMes.SelectedIndexChanged
        If txtMes.Focused Then
            ' FECHASDEMES fills both date boxes for the chosen month, and they are then converted
            ' exactly as in the LostFocus handlers.
            FECHASDEMES(txtMes, txtDesdeFecha, txtHastaFecha, frmListadoLibros.udEjercicio.Value)
            frmListadoLibros.filtradoFechaDesde = formatoFechaDb(CDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text))
            frmListadoLibros.filtradoFechaHasta = formatoFechaDb(CDate(txtHastaFecha.Text & lbHastaEjercicio.Text))
            frmListadoLibros.filtradoMes = txtMes.Text
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' Copies the shared filter into the date boxes without reloading. With no month, the stored
    ''' dates are shown with the year text of lbDesdeEjercicio removed from both, leaving day and
    ''' month.
    ''' </summary>
    Friend Sub seleccionarMes()
        If frmListadoLibros.filtradoMes = "" Then
            txtDesdeFecha.Text = CDate(frmListadoLibros.filtradoFechaDesde).ToShortDateString.Replace(lbDesdeEjercicio.Text, "")

            txtHastaFecha.Text = CDate(frmListadoLibros.filtradoFechaHasta).ToShortDateString.Replace(lbDesdeEjercicio.Text, "")
        Else
            FECHASDEMES(txtMes, txtDesdeFecha, txtHastaFecha, frmListadoLibros.udEjercicio.Value)
        End If
    End Sub

    ''' <summary>
    ''' Disposing on close makes the next reference to the default form instance create a fresh one.
    ''' </summary>
    Private Sub frmListadoFacturas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dispose()
    End Sub

    ''' <summary>
    ''' The first mouse movement over the group box enables the option-change reloads.
    ''' </summary>
    Private Sub GroupBox1_MouseMove(sender As Object, e As MouseEventArgs) Handles GroupBox1.MouseMove
        activarBusqueda = True
    End Sub

    ''' <summary>
    ''' Fires when the tick counter reaches 3: the timer stops and the search runs once.
    ''' </summary>
    Private Sub lbTiempoBusqueda_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusqueda.TextChanged
        If lbTiempoBusqueda.Text = 3 Then
            tmBusqueda.Stop()
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' Counts ticks in the label text; the label's TextChanged decides when to search.
    ''' </summary>
    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        lbTiempoBusqueda.Text = lbTiempoBusqueda.Text + 1
    End Sub


    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarAsiento()
    End Sub

    ''' <summary>
    ''' Opens the selected entry, by the id in the item text, in the modal editor with the lock
    ''' checkbox checked and visible only to writers. Afterwards it reloads and reselects the same
    ''' position if that index still exists, since the list may have shrunk.
    ''' </summary>
    Private Sub modificarAsiento()
        If lvListado.SelectedItems.Count = 0 Then Exit Sub

        Dim current As Integer = lvListado.SelectedIndices(0)
        With frmEditarAsiento
            .Text = "Modificar Asiento"
            .chBloqueo.Visible = permisoEscritura
            .chBloqueo.Checked = True

            .cargarActividades(0)
            .cargarAsiento(lvListado.Items(current).Text, 0, False)
            .ShowDialog()

            cargarListado()
            If current < lvListado.Items.Count Then
                lvListado.EnsureVisible(current)
                lvListado.Items(current).Selected = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Columns 0 to 4 set a new order and reload; any other column exits without touching the list.
    ''' </summary>
    Private Sub lvListado_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvListado.ColumnClick

        Select Case e.Column
            Case 0
                orden = " ORDER BY a.id ASC"
            Case 1
                orden = " ORDER BY a.fecha ASC, a.documento ASC, ap.iva DESC"
            Case 2
                orden = " ORDER BY a.documento ASC, ap.iva DESC"
            Case 3
                orden = " ORDER BY s.concepto ASC, ap.iva DESC"
            Case 4
                orden = " ORDER BY CONCAT(c.nombre,' ', c.apellido1,' ', c.apellido2) ASC, ap.iva DESC"


            Case Else
                Exit Sub
        End Select

        cargarListado()
    End Sub

    ''' <summary>
    ''' Applies only when the company setting bloquearCotejados is on: the delete button is hidden
    ''' if any apunte of the selected entry is matched, otherwise its visibility follows write
    ''' permission. With the setting off, visibility is left as it was.
    ''' </summary>
    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        If RWEMPRESA("bloquearCotejados") = False Then Exit Sub

        Dim idAsiento As Integer = lvListado.SelectedItems(0).Text
        Dim filtrado As DataTable = Nothing
        filtrado = consultar("SELECT * FROM cont_apuntes WHERE idasiento = " & idAsiento & " AND idcontejo<>0", bdEmpresaServer)
        If filtrado.Rows.Count > 0 Then
            frmListadoLibros.btnEliminar.Visible = False
        Else
            frmListadoLibros.btnEliminar.Visible = permisoEscritura
        End If
    End Sub

    ''' <summary>
    ''' Delete needs write permission and a visible delete button, so the selection check above can
    ''' block it.
    ''' </summary>
    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        If lvListado.SelectedItems.Count = 0 Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Delete
                If Not permisoEscritura Then Exit Sub
                If Not frmListadoLibros.btnEliminar.Visible Then Exit Sub


                If MsgBox("¿Seguro que deseas eliminar los asientos seleccionados?", MsgBoxStyle.YesNo + vbQuestion, "Pregunta") = MsgBoxResult.Yes Then

                    frmProgreso.Show()
                    frmProgreso.pbProceso.Maximum = lvListado.SelectedItems.Count
                    ' Keeps the first selected index to reselect after the reload.
                    Dim current As Integer = lvListado.SelectedIndices(0) ' como se elimina mas de uno obtenemos el primero

                    Dim proceso As Integer = 0
                    ' Entries are processed one by one. If blocking is on and a matched apunte is
                    ' found, the whole loop stops, and entries deleted before it remain deleted.
                    For Each it As ListViewItem In lvListado.SelectedItems
                        Dim idAsiento As Integer = it.Text
                        Dim dtAsiento As DataTable = consultar("SELECT * FROM cont_apuntes  WHERE idasiento=" & idAsiento & "", bdEmpresaServer)
                        For i = 0 To dtAsiento.Rows.Count - 1
                            ' quitar el cotejo de los apuntes que vayan a eliminar
                            Dim idcotejo As Integer = dtAsiento.Rows(i).Item("idcontejo")
                            If RWEMPRESA("bloquearCotejados") AndAlso idcotejo <> 0 Then
                                MsgBox("No se puede eliminar ya que hay apuntes cotejados", MsgBoxStyle.Information, "Aviso")
                                cargarListado()
                                frmProgreso.Close()
                                Exit Sub
                            ElseIf idcotejo <> 0 Then
                                ' Clears the cotejo id on every apunte sharing it, so the
                                ' counterpart is unmatched as well.
                                execSql("UPDATE cont_apuntes SET idcontejo=0 WHERE idcontejo=" & idcotejo & " ", bdEmpresaServer)
                            End If
                        Next


                        execSql("DELETE FROM cont_asientos WHERE id=" & idAsiento & "", bdEmpresaServer)

                        proceso += 1
                        frmProgreso.progreso(proceso)
                    Next

                    cargarListado()

                    frmProgreso.Close()

                    If current < lvListado.Items.Count Then
                        lvListado.EnsureVisible(current)
                        lvListado.Items(current).Selected = True
                    End If

                End If

        End Select
    End Sub

    ''' <summary>
    ''' Gives the dialog this ListView so it can read the selection, then reloads once the dialog
    ''' closes.
    ''' </summary>
    Private Sub CambiarDeActividadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CambiarDeActividadToolStripMenuItem.Click
        With frmCambiarActividadEmpresa
            .cargarActividades()
            .lv = lvListado
            .ShowDialog()
            cargarListado()
        End With
    End Sub

    ''' <summary>
    ''' Both actions follow write permission, except that licence ids 18 and 73 always see the
    ''' activity change.
    ''' </summary>
    Private Sub cmsListado_Opening(sender As Object, e As CancelEventArgs) Handles cmsListado.Opening
        CambiarDeActividadToolStripMenuItem.Visible = permisoEscritura
        SaldarPor570CajaToolStripMenuItem.Visible = permisoEscritura
        If IDLICENCIA = 18 Or IDLICENCIA = 73 Then CambiarDeActividadToolStripMenuItem.Visible = True
    End Sub

    ''' <summary>
    ''' Acts only on unmatched rows (subitem 17 equal to 0). It reads the entry's linea 0 apunte and
    ''' expects one to exist. The row turns green without a reload.
    ''' </summary>
    Private Sub SaldarPor570CajaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaldarPor570CajaToolStripMenuItem.Click
        If lvListado.SelectedIndices.Count = 0 Then Exit Sub

        Dim current As Integer = lvListado.SelectedIndices(0)
        If lvListado.Items(current).SubItems(17).Text <> 0 Then Exit Sub

        Dim idAsiento As Integer = lvListado.Items(current).Text

        Dim filtrado As DataRow = consultar("SELECT cont_apuntes.id, cont_asientos.fecha, cont_asientos.idactividad, cont_apuntes.idsubcuenta idSubcuenta, cont_apuntes.concepto, cont_apuntes.importe FROM cont_apuntes JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id WHERE idasiento = " & idAsiento & " AND linea=0", bdEmpresaServer).Rows(0)
        Dim idApunte As Integer = filtrado.Item("id")
        Dim fecha As String = filtrado.Item("fecha")
        Dim idactividad As Integer = filtrado.Item("idactividad")
        Dim idSubcuenta As Integer = filtrado.Item("idSubcuenta")
        Dim concepto As String = filtrado.Item("concepto")
        Dim importe As String = filtrado.Item("importe")
        saldarPorCaja(fecha, idactividad, idSubcuenta, concepto, importe, idApunte)
        lvListado.Items(current).ForeColor = Color.DarkGreen
    End Sub

    ''' <summary>
    ''' With the PDF mark set, the path uses the year of the row date and the entry id: entry 120 in
    ''' company 7 gives /archivo/emp_7/&lt;year&gt;/ingresos/factura_120.pdf.
    ''' </summary>
    Private Sub VerDocumentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerDocumentoToolStripMenuItem.Click
        If lvListado.SelectedIndices.Count = 0 Then Exit Sub

        Dim current As Integer = lvListado.SelectedIndices(0)
        If lvListado.Items(current).SubItems(16).Text = "x" Then
            Dim año As Integer
            Dim fecha As Date = lvListado.Items(current).SubItems(1).Text
            año = fecha.Year
            Dim asiento As Integer = lvListado.Items(current).Text
            Dim ubicacion As String = "/archivo/emp_" & IDEMPRESAACTIVA & "/" & año & "/ingresos/factura_" & asiento & ".pdf"

            Dim salto As Boolean = True
            ' salto is True, so the first branch runs when the local connection flag is True and
            ' the second when the remote flag is True.
            If salto = PERMISO_CONEXION_LOCAL Then

                Dim rutaPorDefecto As String = My.Application.Info.DirectoryPath
                If RWCONTROL.Item("almacenamiento_archivos") IsNot DBNull.Value _
                    AndAlso RWCONTROL.Item("almacenamiento_archivos") <> "" Then
                    rutaPorDefecto = RWCONTROL.Item("almacenamiento_archivos") 'la carpeta puede ser diferente de la pequeña
                End If
                ' The path is joined to the configured storage folder, or to the application
                ' folder when none is set, and slashes are turned into backslashes for the local
                ' path.
                Dim urlArchivo As String = (rutaPorDefecto & ubicacion).Replace("/", "\")

                Try
                    AbrirConShell(urlArchivo)
                Catch ex As Exception
                    MsgBox(ex.Message, vbInformation, "Aviso")
                End Try

            ElseIf salto = PERMISO_CONEXION_REMOTA Then
                AbrirConShell(RWCONTROL.Item("webservice") & ubicacion)
            End If
        Else
            ' With no stored PDF, the document is generated from the idorigen in subitem 24 when
            ' it is non-zero, using the external generator if the company flag modIngFacturaExt is
            ' set.
            If lvListado.Items(current).SubItems(24).Text <> 0 Then
                Dim idCliente As Integer = lvListado.Items(current).SubItems(24).Text

                Dim descarga As String = "fact_emitida"

                Dim dtComun As DataRow = consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA & "", bdComunServer).Rows(0)
                If dtComun.Item("modIngFacturaExt") Then
                    pdfFacturaExt(idCliente, descarga & ".pdf", "Abrir")
                Else
                    modIngresos.facturaPdf(idCliente, descarga & ".pdf", "Abrir", True, dtComun)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the hint label 10 pixels to the right of the pointer and shows the row's SII error
    ''' from subitem 28, hiding the label when the error is empty.
    ''' </summary>
    Private Sub lvListado_MouseMove(sender As Object, e As MouseEventArgs) Handles lvListado.MouseMove
        Dim x As Integer = lvListado.Left + e.X + 10
        Dim y As Integer = lvListado.Top + e.Y
        lbMensajeLv.Location = New Point(x, y)

        Dim hitT As ListViewHitTestInfo = lvListado.HitTest(e.Location)
        ' Check if the mouse is over an item.
        If hitT.Item Is Nothing Then
            lbMensajeLv.Text = ""
            Exit Sub
        End If

        Dim index As Integer = hitT.Item.Index
        Dim mensaje As String = lvListado.Items(index).SubItems(28).Text

        If mensaje <> "" Then
            lbMensajeLv.Visible = True
            lbMensajeLv.Text = mensaje
        Else
            lbMensajeLv.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Downloads the PDF of each selected entry from the web service into the chosen folder and
    ''' merges them into facturas_emitidas.pdf. The year comes from the exercise selector, not from
    ''' each row's date, and failed downloads are left out of the merge.
    ''' </summary>
    Private Sub DescargarDocumentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DescargarDocumentosToolStripMenuItem.Click
        If lvListado.SelectedItems.Count = 0 Then Exit Sub

        Using folderDialog As New FolderBrowserDialog()
            folderDialog.SelectedPath = Application.StartupPath
            If folderDialog.ShowDialog() = DialogResult.OK Then

                Dim carpetaGlobal As String = folderDialog.SelectedPath
                Dim año As Integer = frmListadoLibros.udEjercicio.Value

                Dim listaPdfs As New List(Of String)()

                For Each item As ListViewItem In lvListado.SelectedItems
                    Dim idAsiento As Integer = item.Text


                    ' ------------ Ventas -------
                    Dim ubicacion As String = "/archivo/emp_" & IDEMPRESAACTIVA & "/" & año & "/ingresos/factura_" & idAsiento & ".pdf"

                    ' --- Crear la URL completa para la descarga web ---
                    Dim webserviceUrl As String = RWCONTROL.Item("webservice") & ubicacion

                    Dim rutaArchivo As String = DescargarPdf(webserviceUrl, carpetaGlobal)

                    If Not String.IsNullOrEmpty(rutaArchivo) Then listaPdfs.Add(rutaArchivo)

                Next


                If listaPdfs.Count > 0 Then
                    Dim archivoFinal As String = Path.Combine(carpetaGlobal, "facturas_emitidas.pdf")
                    AgruparPdfs(listaPdfs, archivoFinal)
                End If

            End If
        End Using
    End Sub

    ''' <summary>
    ''' The file name is the last segment of the URL path, so an existing file with that name is
    ''' overwritten. On any error it shows the message and returns Nothing, which the caller skips.
    ''' </summary>
    Private Function DescargarPdf(url As String, carpetaDestino As String) As String
        Try
            Dim nombreArchivo As String = Path.GetFileName(New Uri(url).AbsolutePath)
            Dim rutaCompleta As String = Path.Combine(carpetaDestino, nombreArchivo)

            If Not Directory.Exists(carpetaDestino) Then Directory.CreateDirectory(carpetaDestino)

            Using client As New Net.WebClient()
                client.DownloadFile(url, rutaCompleta)
            End Using

            Return rutaCompleta

        Catch ex As Exception
            MessageBox.Show("Error al descargar:" & vbCrLf & url & vbCrLf & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Pages are appended in list order. Files that do not exist, are not .pdf, or are the output
    ''' itself are skipped, and each merged source is deleted afterwards. A failure on one file is
    ''' reported and the loop continues with the next.
    ''' </summary>
    Private Sub AgruparPdfs(archivosPdf As List(Of String), archivoResultante As String)
        Using pdfDocResultante As New PdfDocument(New PdfWriter(archivoResultante))
            Dim merger As New PdfMerger(pdfDocResultante)

            For Each archivo In archivosPdf
                Try
                    If File.Exists(archivo) AndAlso Path.GetExtension(archivo).Equals(".pdf", StringComparison.OrdinalIgnoreCase) AndAlso Not archivo.Equals(archivoResultante, StringComparison.OrdinalIgnoreCase) Then
                        Using pdfDocTemp As New PdfDocument(New PdfReader(archivo))
                            merger.Merge(pdfDocTemp, 1, pdfDocTemp.GetNumberOfPages())
                        End Using
                        ' Borramos el original solo si no es el resultante
                        File.Delete(archivo)
                    End If
                Catch ex As Exception
                    MessageBox.Show("No se pudo agrupar:" & vbCrLf & archivo & vbCrLf & ex.Message)
                End Try
            Next
        End Using
    End Sub
    Private Sub lbRegistros_Click(sender As Object, e As EventArgs) Handles lbRegistros.Click

    End Sub

    Private Sub frmLibroFacturasEmitidas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
