' Lists expense postings (subaccount codes starting with 6) within a date range and optional
' activity, leaving out entries whose origin is 'Apertura'. cargarListado builds the SQL from the
' search mode, the search text, the activity and the current sort order, then fills the list view
' row by row and computes each row's VAT, surcharge, withholding and total from the base and its
' percentages. The date boxes, month selector, debounced search box, column clicks, entry editor
' and Delete key all end by calling cargarListado. The date range lives on frmListadoLibros: the
' handlers here write filtradoFechaDesde, filtradoFechaHasta and filtradoMes, and the query reads
' them back.
Imports System.Windows.Forms.ListView

Public Class frmLibroGastos
    ''' <summary>
    ''' Result of the last query. cargarListado replaces it and the rows are read back by index.
    ''' </summary>
    Dim filtrado As DataTable
    ''' <summary>
    ''' Stays False until the mouse moves over GroupBox1, so option and search-type changes made
    ''' while the form is being set up do not start queries.
    ''' </summary>
    Dim activarBusqueda As Boolean = False
    ''' <summary>
    ''' Set from outside the form. It decides whether the editor shows its lock checkbox, whether
    ''' Delete works, and whether btnEliminar may be shown.
    ''' </summary>
    Friend permisoEscritura As Boolean = False
    ''' <summary>
    ''' Appended as-is to the end of both queries. Column clicks replace it, and the new order lasts
    ''' until the form is disposed.
    ''' </summary>
    Dim sqlOrden As String = "ORDER BY cont_asientos.fecha ASC, cont_asientos.documento ASC, cont_apuntes.iva DESC"
    Public Sub cargarListado()
        ' CDate runs on the day/month text joined to the year label, so text that cannot form a
        ' date throws here, before any query runs. Blank boxes are tried as 01/01 and 31/12.
        formatoFechaDb(CDate(If(txtDesdeFecha.Text = "", "01/01", txtDesdeFecha.Text) & lbDesdeEjercicio.Text))
        formatoFechaDb(CDate(If(txtHastaFecha.Text = "", "31/12", txtHastaFecha.Text) & lbHastaEjercicio.Text))
        Dim actividadFiltro As String
        ' An activity value of 0 means no activity filter. Any other value adds an equality
        ' condition on idactividad.
        If frmListadoLibros.txtActividad.SelectedValue = 0 Then
            actividadFiltro = ""
        Else
            actividadFiltro = " AND cont_asientos.idactividad='" & frmListadoLibros.txtActividad.SelectedValue & "'"
        End If
        Dim filtroTexto As String
        ' Number mode matches on the entry's document field. An empty search box becomes '%',
        ' which matches every document that is not NULL.
        If opNumero.Checked Then

            If txtBuscar.Text <> "" Then
                ' Backslashes and single quotes are doubled so the text stays inside the SQL
                ' literal. A % or _ typed by the user still acts as a LIKE wildcard.
                filtroTexto = txtBuscar.Text.Replace("\", "\\").Replace("'", "''")
            Else
                filtroTexto = "%"
            End If
            ' The joins give one row per posting, so an entry with several expense postings
            ' appears several times with the same id.
            filtrado = consultar("SELECT cont_asientos.id, cont_asientos.fecha, cont_asientos.documento, cont_apuntes.concepto descripcion, cont_apuntes.importe, cont_apuntes.iva, cont_apuntes.re, cont_apuntes.ret, cont_apuntes.modelos, cont_subcuentas.concepto FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '" & frmListadoLibros.filtradoFechaDesde & "' AND '" & frmListadoLibros.filtradoFechaHasta & "' AND cont_subcuentas.subcuenta LIKE '6%' " & actividadFiltro & " AND cont_asientos.origen<>'Apertura' And cont_asientos.documento Like '" & filtroTexto & "' " & sqlOrden, bdEmpresaServer)
        End If
        ' Name mode matches on the posting concept. If neither option is checked, no query runs
        ' and filtrado keeps its previous contents.
        If opNombre.Checked Then
            ' "orden alfabetico" is a prefix match and "contenido" a substring match; for "luz"
            ' the patterns are 'luz%' and '%luz%'. With any other type, filtroTexto stays Nothing,
            ' concatenates as an empty pattern, and only empty concepts match.
            If txtTipoBusqueda.Text = "orden alfabetico" Then
                filtroTexto = txtBuscar.Text.Replace("\", "\\").Replace("'", "''") & "%"
            End If
            If txtTipoBusqueda.Text = "contenido" Then
                filtroTexto = "%" & txtBuscar.Text.Replace("\", "\\").Replace("'", "''") & "%"
            End If
            filtrado = consultar("SELECT cont_asientos.id, cont_asientos.fecha, cont_asientos.documento, cont_apuntes.concepto descripcion, cont_apuntes.importe, cont_apuntes.iva, cont_apuntes.re, cont_apuntes.ret, cont_apuntes.modelos, cont_subcuentas.concepto FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '" & frmListadoLibros.filtradoFechaDesde & "' AND '" & frmListadoLibros.filtradoFechaHasta & "' AND cont_subcuentas.subcuenta LIKE '6%' " & actividadFiltro & " AND cont_asientos.origen<>'Apertura' And cont_apuntes.concepto Like '" & filtroTexto & "' " & sqlOrden, bdEmpresaServer)
        End If
        ' Items are added in row order, so item i always corresponds to filtrado row i.
        lvListado.Items.Clear()
        Dim totalBases As Double
        Dim totalIvas As Double
        Dim totalRecargos As Double
        Dim totalRetenciones As Double
        Dim importe As Double
        Dim iva As Double
        Dim ivan As Double
        Dim re As Double
        Dim ren As Double
        Dim ret As Double
        Dim retn As Double
        Dim total As Double
        If filtrado.Rows.Count > 0 Then
            For i = 0 To filtrado.Rows.Count - 1
                ' Column order: id, date, document, subaccount name, description, base, VAT %, VAT
                ' amount, surcharge %, surcharge amount, withholding %, withholding amount, total,
                ' models.
                lvListado.Items.Add(filtrado.Rows(i)("id"))
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i)("fecha"))
                If Not IsDBNull(filtrado.Rows(i)("documento")) Then
                    lvListado.Items(i).SubItems.Add(filtrado.Rows(i)("documento"))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i)("concepto"))
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i)("descripcion"))
                importe = filtrado.Rows(i)("importe")
                iva = filtrado.Rows(i)("iva")
                ' Amounts come from base times percentage. With base 100, VAT 21, surcharge 5.2
                ' and withholding 15, the results are 21, 5.2 and -15, and the total is 111.2.
                ivan = importe * (iva / 100)
                re = filtrado.Rows(i)("re")
                ren = importe * (re / 100)
                ret = filtrado.Rows(i)("ret")
                ' The withholding is negated so that it subtracts in the row total and in the
                ' grand total.
                retn = -(importe * (ret / 100))
                total = importe + ivan + ren + retn
                ' Zero values show as blank cells but are still added to the totals.
                If importe <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(importe))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
                If iva <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(iva))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
                If ivan <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(ivan))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
                If re <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(re))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
                If ren <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(ren))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
                If ret <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(ret))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
                If retn <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(retn))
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

                ' The footer sums the computed amounts, so the grand total equals the sum of the
                ' row totals.
                totalBases += importe
                totalIvas += ivan
                totalRecargos += ren
                totalRetenciones += retn
            Next
            txtTotalBases.Text = FormatNumber(totalBases)
            txtTotalIvas.Text = FormatNumber(totalIvas)
            txtTotalRecargos.Text = FormatNumber(totalRecargos)
            txtTotalretenciones.Text = FormatNumber(totalRetenciones)
            txtTotalTotales.Text = FormatNumber(totalBases + totalIvas + totalRecargos + totalRetenciones)
            ' Scrolls to the last row so the latest postings are in view.
            lvListado.Items(lvListado.Items.Count - 1).EnsureVisible()
            lbRegistros.Text = filtrado.Rows.Count & " registros"
        Else
            ' When nothing matches, the footer shows zeros.
            txtTotalBases.Text = FormatNumber(0)
            txtTotalIvas.Text = FormatNumber(0)
            txtTotalRecargos.Text = FormatNumber(0)
            txtTotalretenciones.Text = FormatNumber(0)
            txtTotalTotales.Text = FormatNumber(0)
            lbRegistros.Text = filtrado.Rows.Count & " registros"
        End If
    End Sub

    ''' <summary>
    ''' lbid holds the id of the clicked entry, and modificarAsiento reads it. Only mouse clicks
    ''' update it.
    ''' </summary>
    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        If lvListado.SelectedItems.Count > 0 Then
            lbid.Text = lvListado.SelectedItems(0).Text
        Else
            lbid.Text = ""
        End If
    End Sub

    Private Sub opNumero_CheckedChanged(sender As Object, e As EventArgs) Handles opNumero.CheckedChanged
        If activarBusqueda Then
            cargarListado()
            txtBuscar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Debounced search: each keystroke resets the counter label to 0 and starts the timer. Each
    ''' tick adds one, and the list reloads once the count reaches 3 without further typing.
    ''' </summary>
    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        lbTiempoBusqueda.Text = 0
        tmBusqueda.Start()
    End Sub

    Private Sub opCif_CheckedChanged(sender As Object, e As EventArgs)
        If activarBusqueda Then
            cargarListado()
            txtBuscar.Focus()
        End If
    End Sub

    Private Sub txtTipoBusqueda_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoBusqueda.SelectedIndexChanged
        If activarBusqueda Then
            cargarListado()
            txtBuscar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Normalises the typed day/month, stores the database date on frmListadoLibros and clears the
    ''' month, since a hand-typed range no longer matches a month. The reload runs even when the box
    ''' is empty; the stored range then keeps its previous start.
    ''' </summary>
    Private Sub txtDesdeFecha_LostFocus(sender As Object, e As EventArgs) Handles txtDesdeFecha.LostFocus
        If txtDesdeFecha.Text <> "" Then
            txtDesdeFecha.Text = formatoDDMM(txtDesdeFecha.Text, frmEditarAsiento.ejercicio)
            frmListadoLibros.filtradoFechaDesde = formatoFechaDb(CDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text))
            frmListadoLibros.filtradoMes = ""
            txtMes.Text = frmListadoLibros.filtradoMes
        End If
        cargarListado()
    End Sub


    Private Sub txtHastaFecha_LostFocus(sender As Object, e As EventArgs) Handles txtHastaFecha.LostFocus
        If txtHastaFecha.Text <> "" Then
            txtHastaFecha.Text = formatoDDMM(txtHastaFecha.Text, frmEditarAsiento.ejercicio)
            frmListadoLibros.filtradoFechaHasta = formatoFechaDb(CDate(txtHastaFecha.Text & lbHastaEjercicio.Text))
            frmListadoLibros.filtradoMes = ""
            txtMes.Text = frmListadoLibros.filtradoMes
        End If
        cargarListado()
    End Sub

    Private Sub txtMes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtMes.SelectedIndexChanged
        ' The Focused check ignores changes made in code, such as clearing txtMes above or filling
        ' it from outside, so only a user choice recomputes the range.
        If txtMes.Focused Then

            ' FECHASDEMES fills both date boxes for the chosen month and year, and they are then
            ' converted into the shared range.
            FECHASDEMES(txtMes, txtDesdeFecha, txtHastaFecha, frmListadoLibros.udEjercicio.Value)

            frmListadoLibros.filtradoFechaDesde = formatoFechaDb(CDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text))
            frmListadoLibros.filtradoFechaHasta = formatoFechaDb(CDate(txtHastaFecha.Text & lbHastaEjercicio.Text))
            frmListadoLibros.filtradoMes = txtMes.Text
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the date boxes from the shared state. Without a month, the stored dates are shown
    ''' with the year text removed; with one, the boxes are recomputed from the month selector.
    ''' </summary>
    Friend Sub seleccionarMes()
        If frmListadoLibros.filtradoMes = "" Then
            txtDesdeFecha.Text = CDate(frmListadoLibros.filtradoFechaDesde).ToShortDateString.Replace(lbDesdeEjercicio.Text, "")
            txtHastaFecha.Text = CDate(frmListadoLibros.filtradoFechaHasta).ToShortDateString.Replace(lbHastaEjercicio.Text, "")
        Else
            FECHASDEMES(txtMes, txtDesdeFecha, txtHastaFecha, frmListadoLibros.udEjercicio.Value)
        End If
    End Sub

    Private Sub frmListadoFacturas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Disposing on close means the next use of the form starts from its initial field values,
        ' including sqlOrden and activarBusqueda.
        Me.Dispose()
    End Sub

    Private Sub GroupBox1_MouseMove(sender As Object, e As MouseEventArgs) Handles GroupBox1.MouseMove
        activarBusqueda = True
    End Sub

    Private Sub lbTiempoBusqueda_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusqueda.TextChanged
        ' The label text is compared to 3 by implicit conversion. Stopping the timer first
        ' prevents repeated reloads while the count stays at 3.
        If lbTiempoBusqueda.Text = 3 Then
            tmBusqueda.Stop()
            cargarListado()
        End If
    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        lbTiempoBusqueda.Text = lbTiempoBusqueda.Text + 1
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarAsiento()
    End Sub
    ''' <summary>
    ''' Does nothing when no entry was clicked. The editor opens modally with the lock checked, and
    ''' the list reloads afterwards to show any edits.
    ''' </summary>
    Private Sub modificarAsiento()
        If lbid.Text <> "" Then
            With frmEditarAsiento
                .Text = "Modificar Asiento"
                .chBloqueo.Visible = permisoEscritura
                .cargarActividades(0)
                .cargarAsiento(lbid.Text, 0, False)
                .chBloqueo.Checked = True
                .ShowDialog()
            End With
            cargarListado()
        End If
    End Sub
    ''' <summary>
    ''' Columns 1 and 2 restore the default order. Columns above 4 keep the current order but still
    ''' reload.
    ''' </summary>
    Private Sub lvListado_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvListado.ColumnClick
        Select Case e.Column
            Case 0
                sqlOrden = "ORDER BY cont_asientos.id ASC"
            Case 1
                sqlOrden = "ORDER BY cont_asientos.fecha ASC, cont_asientos.documento ASC, cont_apuntes.iva DESC"
            Case 2
                sqlOrden = "ORDER BY cont_asientos.fecha ASC, cont_asientos.documento ASC, cont_apuntes.iva DESC"
            Case 3
                sqlOrden = "ORDER BY cont_subcuentas.concepto ASC, cont_asientos.fecha ASC, cont_asientos.documento ASC, cont_apuntes.iva DESC"
            Case 4
                sqlOrden = "ORDER BY cont_apuntes.concepto ASC, cont_asientos.fecha ASC, cont_asientos.documento ASC, cont_apuntes.iva DESC"

        End Select
        cargarListado()
    End Sub
    ''' <summary>
    ''' Delete requires write permission, a visible delete button on frmListadoLibros and a selected
    ''' row. The button can be hidden by the check in SelectedIndexChanged.
    ''' </summary>
    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                If permisoEscritura AndAlso frmListadoLibros.btnEliminar.Visible AndAlso lvListado.SelectedItems.Count <> 0 Then
                    Dim activo As Integer = lvListado.SelectedIndices(0)
                    If MsgBox("¿Seguro que deseas eliminar el asiento seleccionado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Pregunta") = MsgBoxResult.Yes Then
                        ' Before the entry is deleted, each cross-match id found on its postings
                        ' is reset to 0 on every posting that shares it, which also releases the
                        ' matched counterparts.
                        Dim tablaApuntes As DataTable = consultar("SELECT * FROM cont_apuntes  WHERE idasiento=" & lvListado.Items(activo).Text & "", bdEmpresaServer)
                        For i = 0 To tablaApuntes.Rows.Count - 1
                            Dim idcontejo As Integer = tablaApuntes.Rows(i)("idcontejo")
                            If idcontejo <> 0 Then
                                execSql("UPDATE cont_apuntes SET idcontejo=0 WHERE idcontejo=" & idcontejo & " ", bdEmpresaServer)
                            End If
                        Next
                        execSql("DELETE FROM cont_asientos WHERE id=" & lvListado.Items(activo).Text & "", bdEmpresaServer)
                        cargarListado()
                        ' After the reload, the row at the old index is selected, which is
                        ' normally the one that followed the deleted entry, if any.
                        If activo < lvListado.Items.Count Then
                            lvListado.EnsureVisible(activo)
                            lvListado.Items(activo).Selected = True
                        End If
                    End If
                End If
        End Select
    End Sub

    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged
        If lvListado.SelectedItems.Count <> 0 Then
            ' With the company's bloquearCotejados option on, entries with any matched posting
            ' hide btnEliminar. Otherwise the button's visibility follows write permission. With
            ' the option off, the button is left as it is.
            If RWEMPRESA("bloquearCotejados") <> False Then
                Dim idAsiento As Integer = lvListado.SelectedItems(0).Text
                Dim tablaApuntes As DataTable = consultar("SELECT * FROM cont_apuntes WHERE idasiento = " & idAsiento & " AND idcontejo<>0", bdEmpresaServer)

                If tablaApuntes.Rows.Count > 0 Then
                    frmListadoLibros.btnEliminar.Visible = False
                Else
                    frmListadoLibros.btnEliminar.Visible = permisoEscritura
                End If
            End If
        End If


    End Sub

    Private Sub frmLibroGastos_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
