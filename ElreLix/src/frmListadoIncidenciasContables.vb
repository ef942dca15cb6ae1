''' <summary>
''' Shows accounting incidents in a list view, combining flagged entries from cont_apuntes with
''' document rejections from cont_rechazoDocumento into one query. cargarListado rebuilds the list
''' from the shared fields orden, incidenciasResueltas and the search box. Every other action
''' reloads through cargarListado: column clicks, edits, removals and the debounced search timer.
''' Edits go to a different dialog depending on the code in sub-item 6 and on a yellow background,
''' which marks a resolved entry. Printing and PDF export rebuild a table from the visible list,
''' while Excel export uses the raw query table.
''' </summary>
Public Class frmListadoIncidenciasContables
    Dim permisoEscrituraContabilidad() As String
    Dim tbIncidencias As DataTable
    Dim orden As String = ""
    Dim incidenciasResueltas As Boolean


    Friend Sub cargarListado(resueltas As Boolean)
        ' The flag is stored so that reloads triggered by sorting, editing, removing or searching
        ' keep the same resolved/unresolved mode.
        incidenciasResueltas = resueltas
        Dim strOrden As String = " ORDER BY fecha"
        ' Any other value of orden, including the initial empty string, keeps the default date
        ' ordering; every other ordering uses fecha as its tiebreaker.
        Select Case orden
            Case "fecha"
                strOrden = " ORDER BY fecha"
            Case "cuenta"
                strOrden = " ORDER BY cuenta, fecha"
            Case "concepto"
                strOrden = " ORDER BY concepto, fecha"
            Case "importe"
                strOrden = " ORDER BY importe, fecha"
            Case "notas"
                strOrden = " ORDER BY notasIncidencia, fecha"
        End Select


        ' When false, no condition is added, so both resolved and unresolved entries appear. The
        ' condition only applies to the cont_apuntes branch of the UNION, so rejection rows are
        ' always listed.
        Dim filtroResueltas As String = ""
        If incidenciasResueltas Then
            filtroResueltas = " AND solucionIncidencia IS NOT Null"
        End If



        Dim filtroLike As String = ""
        If txtBuscar.Text <> "" Then
            ' The filter is applied to the outer derived table, so it searches both branches.
            ' Backslashes and single quotes are doubled so the typed text stays inside the quoted
            ' LIKE literal.
            filtroLike = "WHERE CONCAT(datos.cuenta, ' ', datos.concepto) LIKE '%" + txtBuscar.Text.Replace("\", "\\").Replace("'", "''") + "%' "
        End If

        lvListado.Items.Clear()

        ' The result is kept in the field tbIncidencias so that btnExportarExcel can export
        ' exactly what was last loaded.
        tbIncidencias = consultar("SELECT *
            FROM (
                SELECT 
                    cont_apuntes.id,
                    cont_asientos.fecha,
                    CONCAT('(', cont_subcuentas.subcuenta, ') ', cont_subcuentas.concepto) AS cuenta,
                    cont_apuntes.concepto,
                    cont_apuntes.importe,
                    cont_apuntes.notasIncidencia,
                    cont_apuntes.incidencia,
                    cont_apuntes.solucionIncidencia
                FROM cont_apuntes
                JOIN cont_asientos 
                    ON cont_apuntes.idasiento = cont_asientos.id
                JOIN cont_subcuentas 
                    ON cont_apuntes.idsubcuenta = cont_subcuentas.id
                WHERE cont_apuntes.incidencia <> ''  " + filtroResueltas +
            "

                UNION ALL

                SELECT 
                    cont_rechazoDocumento.id,
                    cont_rechazoDocumento.fecha,
                    'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX' AS cuenta,
                    'Rechazo de documentos' AS concepto,
                    0 AS importe,
                    cont_rechazoDocumento.motivo AS notasIncidencia,
                    cont_rechazoDocumento.destino AS incidencia,
                    NULL AS solucionIncidencia
                FROM cont_rechazoDocumento
            ) AS datos
            " + filtroLike +
            "
            " + strOrden + "", bdEmpresaServer)

        ' Because the list was cleared first, Items(i) is the item just added for row i. For the
        ' four handled codes the columns end up as: text id, then 1 fecha, 2 cuenta, 3 concepto, 4
        ' importe, 5 notes or solution, 6 incidence code.
        For i = 0 To tbIncidencias.Rows.Count - 1

            With lvListado
                .Items.Add(tbIncidencias.Rows(i)("id"))
                .Items(i).SubItems.Add(tbIncidencias.Rows(i)("fecha"))
                .Items(i).SubItems.Add(tbIncidencias.Rows(i)("cuenta"))

                Dim incidencia As String = tbIncidencias.Rows(i)("incidencia")

                Select Case incidencia
                    Case "cobro_factura"
                        'pendiente de aplicar
                        .Items(i).ForeColor = Color.ForestGreen
                        .Items(i).SubItems.Add(tbIncidencias.Rows(i)("concepto"))
                        ' Collections are shown with the sign reversed, so a stored importe of 50
                        ' appears as -50.
                        .Items(i).SubItems.Add(-tbIncidencias.Rows(i)("importe"))
                    Case "pago_factura"
                        'ok para vto o iva
                        .Items(i).ForeColor = Color.Red
                        .Items(i).SubItems.Add(tbIncidencias.Rows(i)("concepto"))
                        .Items(i).SubItems.Add(tbIncidencias.Rows(i)("importe"))
                    Case "rechazo_factrecibida"
                        'rechazo factura recibida
                        .Items(i).SubItems.Add(tbIncidencias.Rows(i)("concepto") & " (factura recibida)")
                        .Items(i).ForeColor = Color.Blue
                        ' Rejections get an empty amount. The print and PDF exports test for ""
                        ' and leave importe as DBNull instead of converting text to a Decimal.
                        .Items(i).SubItems.Add("")
                    Case "rechazo_factexpedida"
                        'rechazo factura expedida
                        .Items(i).SubItems.Add(tbIncidencias.Rows(i)("concepto") & " (factura emitida)")
                        .Items(i).ForeColor = Color.Blue
                        .Items(i).SubItems.Add("")
                End Select

                If IsDBNull(tbIncidencias.Rows(i)("solucionIncidencia")) Then
                    ' A null note becomes "" via ToString. Only the text before the first "|" in
                    ' the last "#" segment is shown; for example "a|x#b|y" displays "b".
                    Dim notasIncidencia() As String = tbIncidencias.Rows(i)("notasIncidencia").ToString.Split("#")
                    Dim partidos() As String = notasIncidencia(notasIncidencia.Length - 1).Split("|")

                    .Items(i).SubItems.Add(partidos(0))
                Else
                    'mostrar solucion
                    Dim solucionIncidencia As String = tbIncidencias.Rows(i)("solucionIncidencia")
                    ' The solution is stored as "files$text|...". For example,
                    ' "a.pdf,b.pdf$Pagado|x" displays "Pagado (2) archivos.", and an empty file
                    ' part shows only "Pagado".
                    Dim incidenciaSeparadaArchivos() As String = solucionIncidencia.Split("$")
                    solucionIncidencia = incidenciaSeparadaArchivos(1).Split("|")(0)

                    If incidenciaSeparadaArchivos(0) <> "" Then
                        Dim archivos() As String = incidenciaSeparadaArchivos(0).Split(",")
                        solucionIncidencia = solucionIncidencia + " (" & archivos.Length & ") archivos."
                    End If

                    ' Yellow is the marker that editarIncidencia and FormClosing read to recognise
                    ' resolved entries.
                    .Items(i).BackColor = Color.Yellow
                    .Items(i).SubItems.Add(solucionIncidencia)

                End If

                .Items(i).SubItems.Add(incidencia)

            End With


        Next

    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        editarIncidencia()
    End Sub

    Private Sub editarIncidencia()
        ' Uses only the first selected item.
        If lvListado.Items.Count = 0 OrElse lvListado.SelectedIndices.Count = 0 Then
            Exit Sub
        End If

        Dim indice As Integer = lvListado.SelectedIndices(0)
        ' Sub-item 6 holds the raw incidence code added at the end of cargarListado.
        Dim incidencia As String = lvListado.Items(indice).SubItems(6).Text
        If incidencia = "rechazo_factrecibida" OrElse incidencia = "rechazo_factexpedida" Then
            'editar incidencia de rechazo 
            Dim frm As frmIncidenciaRechazoDocumento = frmIncidenciaRechazoDocumento
            frm.cargarActividades()
            frm.cargarTiposDocumentacion()
            frm.lbIdRechazo.Text = lvListado.Items(indice).Text
            frm.cargarIncidencia()
            frm.ShowDialog()
        Else
            'editar incidencia con o sin solucion
            If lvListado.Items(indice).BackColor = Color.Yellow Then
                'editar solucion
                Dim frm As frmEditarIncidenciaResuelta = frmEditarIncidenciaResuelta
                frm.lbIdApunte.Text = lvListado.Items(indice).Text
                frm.cargarIncidencia()
                frm.ShowDialog()
            Else
                'editar resolucion
                Dim frm As frmEditarIncidenciaResolucion = frmEditarIncidenciaResolucion
                frm.lbIdApunte.Text = lvListado.Items(indice).Text
                frm.cargarIncidencia()
                frm.ShowDialog()
            End If

        End If
        ' After the dialog closes, the list is reloaded. The same index is reselected only if it
        ' still exists, because an edit can remove rows.
        cargarListado(incidenciasResueltas)

        If indice < lvListado.Items.Count Then
            lvListado.EnsureVisible(indice)
            lvListado.Items(indice).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Columns 0 (id) and 6 (code) leave orden unchanged but still reload. Ordering is always
    ''' ascending.
    ''' </summary>
    Private Sub lvListado_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvListado.ColumnClick
        Select Case e.Column
            Case 1
                orden = "fecha"
            Case 2
                orden = "cuenta"
            Case 3
                orden = "concepto"
            Case 4
                orden = "importe"
            Case 5
                orden = "notas"
        End Select
        cargarListado(incidenciasResueltas)

    End Sub

    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The printed table is built from the displayed texts, so it contains negated collection
    ''' amounts and the formatted solution text in notas rather than the raw query values.
    ''' </summary>
    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImpListado.Click
        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = lvListado.Items.Count

        'Obtener datos de la tabla seleccionada
        Dim tbIncidencias As New DataTable("incidencias")
        Dim column As DataColumn = New DataColumn("fecha")
        column.DataType = Type.GetType("System.String") 'varchar
        tbIncidencias.Columns.Add(column)
        column = New DataColumn("cuenta")
        column.DataType = Type.GetType("System.String")
        tbIncidencias.Columns.Add(column)
        column = New DataColumn("concepto")
        column.DataType = Type.GetType("System.String") 'varchar
        tbIncidencias.Columns.Add(column)
        column = New DataColumn("importe")
        column.DataType = Type.GetType("System.Decimal")
        tbIncidencias.Columns.Add(column)
        column = New DataColumn("notas")
        column.DataType = Type.GetType("System.String") 'varchar
        tbIncidencias.Columns.Add(column)
        Dim row As DataRow = tbIncidencias.NewRow
        Dim i As Integer

        With lvListado
            For i = 0 To .Items.Count - 1
                row = tbIncidencias.NewRow
                row("fecha") = .Items(i).SubItems(1).Text
                row("cuenta") = .Items(i).SubItems(2).Text
                row("concepto") = .Items(i).SubItems(3).Text

                If .Items(i).SubItems(4).Text <> "" Then
                    ' The text is assigned to a Decimal column, which the DataTable converts on
                    ' assignment.
                    row("importe") = .Items(i).SubItems(4).Text
                End If

                row("notas") = .Items(i).SubItems(5).Text
                tbIncidencias.Rows.Add(row)

                ' Advances the progress bar whose maximum was set to the item count.
                frmProgreso.progreso(i)

            Next
        End With

        modIncidencias.imprimir(tbIncidencias)

        frmProgreso.Close()
    End Sub

    ''' <summary>
    ''' Uses the same row-building loop as printing, but only after a target file has been chosen.
    ''' </summary>
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        'Exportar a pdf
        Dim documento As String = ""
        With sfdPdf
            .Filter = "Archivos pdf (*.pdf)|*.pdf"
            .Title = "Seleccionar una archivo"
            .FileName = "Incidencias contables"
        End With

        If sfdPdf.ShowDialog() <> DialogResult.OK Then
            Exit Sub
        End If

        documento = sfdPdf.FileName
        If documento = "" Then
            Exit Sub
        End If

        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = lvListado.Items.Count


        'Obtener datos de la tabla seleccionada
        Dim tbIncidencias As New DataTable("incidencias")
        Dim column As DataColumn = New DataColumn("fecha")
        column.DataType = Type.GetType("System.String") 'varchar
        tbIncidencias.Columns.Add(column)
        column = New DataColumn("cuenta")
        column.DataType = Type.GetType("System.String")
        tbIncidencias.Columns.Add(column)
        column = New DataColumn("concepto")
        column.DataType = Type.GetType("System.String") 'varchar
        tbIncidencias.Columns.Add(column)
        column = New DataColumn("importe")
        column.DataType = Type.GetType("System.Decimal")
        tbIncidencias.Columns.Add(column)
        column = New DataColumn("notas")
        column.DataType = Type.GetType("System.String") 'varchar
        tbIncidencias.Columns.Add(column)
        Dim row As DataRow = tbIncidencias.NewRow
        Dim i As Integer

        With lvListado
            For i = 0 To .Items.Count - 1
                row = tbIncidencias.NewRow
                row("fecha") = .Items(i).SubItems(1).Text
                row("cuenta") = .Items(i).SubItems(2).Text
                row("concepto") = .Items(i).SubItems(3).Text

                If .Items(i).SubItems(4).Text <> "" Then
                    row("importe") = .Items(i).SubItems(4).Text
                End If

                row("notas") = .Items(i).SubItems(5).Text
                tbIncidencias.Rows.Add(row)

                frmProgreso.progreso(i)

            Next
        End With

        modIncidencias.pdf(tbIncidencias, documento)

        frmProgreso.Close()

    End Sub

    Private Sub frmListadoIncidenciasContables_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Reads the active user's accounting permission through traducirPermiso and splits it into
        ' comma-separated values.
        permisoEscrituraContabilidad = traducirPermiso(RWUSUARIOACTIVO("permisoContabilidad").ToString, 1).Split(",")

        ' The remove-incidence menu entry is shown only when IDLICENCIA equals 18.
        If IDLICENCIA = 18 Then
            QuitarIncidenciaToolStripMenuItem.Visible = True
        End If
    End Sub

    Private Sub btnExportarExcel_Click(sender As Object, e As EventArgs) Handles btnExportarExcel.Click
        modIncidencias.exportarExcel(tbIncidencias)
    End Sub

    Private Sub frmListadoIncidenciasContables_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim borrarNotificacion As Boolean = True
        With lvListado
            For i = 0 To .Items.Count - 1
                ' A single resolved (yellow) row is enough to keep the notification.
                If .Items(i).BackColor = Color.Yellow Then
                    borrarNotificacion = False
                    Exit For
                End If
            Next
        End With

        If borrarNotificacion Then
            eliminarNotificacionDespacho("Incidencias resueltas")
        End If

        ' Disposing the form means the next use of the default instance gets a fresh form.
        Me.Dispose()
    End Sub

    Private Sub VerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerToolStripMenuItem.Click
        editarIncidencia()
    End Sub

    Private Sub QuitarIncidenciaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuitarIncidenciaToolStripMenuItem.Click
        If lvListado.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        If MsgBox("¿Seguro que quieres quitar las incidencias seleccionadas?", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "Aviso") = MsgBoxResult.No Then
            Exit Sub
        End If

        ' Rejections are deleted outright. Entries in cont_apuntes only have their incidencia
        ' cleared, which drops them from the listing because the query requires incidencia <> ''.
        For Each item As ListViewItem In lvListado.SelectedItems
            ' The item text holds the id and is converted implicitly to Integer.
            Dim idApunte As Integer = item.Text
            Dim incidencia As String = item.SubItems(6).Text
            If incidencia = "rechazo_factexpedida" OrElse incidencia = "rechazo_factrecibida" Then
                execSql("DELETE FROM cont_rechazoDocumento WHERE id=" & idApunte, bdEmpresaServer)
            Else
                execSql("UPDATE cont_apuntes SET incidencia='' WHERE id=" & idApunte, bdEmpresaServer)
            End If
        Next

        cargarListado(incidenciasResueltas)



    End Sub

    Private Sub btnSolicitarFacturas_Click(sender As Object, e As EventArgs) Handles btnSolicitarFacturas.Click
        Dim frm As frmSolicitarFacturasEmail = frmSolicitarFacturasEmail
        frm.cargarDatos()
        frm.ShowDialog()
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        ' Restarting the timer on each keystroke delays the reload until typing pauses for one
        ' tmBuscar interval.
        tmBuscar.Stop()
        tmBuscar.Start()

    End Sub

    Private Sub tmBuscar_Tick(sender As Object, e As EventArgs) Handles tmBuscar.Tick
        ' Stopping the timer first means each pause triggers exactly one reload.
        tmBuscar.Stop()
        cargarListado(incidenciasResueltas)
    End Sub
End Class
