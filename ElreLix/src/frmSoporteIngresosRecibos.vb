''' <summary>
''' Lists the receipts of issued invoices (entries with origen 'Fact. Expedida') for one fiscal year
''' and a day/month range, filtered by activity, collection status and a search text. The user can
''' open, print or export them. cargarListado is the one routine that rebuilds the view: it builds
''' the SQL from the controls, keeps the result in filtrado, fills lvListado and totals the amounts.
''' Most filter controls call it on change, several only while they have focus, so values set from
''' code during loading do not launch extra queries. Printing and PDF export reuse filtrado, so they
''' output what the last load returned.
''' </summary>
Public Class frmSoporteIngresosRecibos

    ''' <summary>
    ''' Result of the last query, shared by the list, the print button and the PDF export. If
    ''' neither search option is checked, it keeps the previous table.
    ''' </summary>
    Private filtrado As DataTable
    Public Sub cargarListado()
        Dim acumuladoImportes As Double = 0
        'fecha inicio ejercicio
        Dim fd As String = formatoFechaDb(txtDesdeFecha.Text & lbDesdeEjercicio.Text)
        'fecha fin ejercicio
        Dim fh As String = formatoFechaDb(txtHastaFecha.Text & lbHastaEjercicio.Text)
        'actividad.
        Dim filtroActividad As String = ""
        ' A selected value of 0 adds no activity condition, so every activity is listed. Any other
        ' id restricts entries to that activity.
        If txtActividad.SelectedValue = 0 Then
            filtroActividad = ""
        Else
            filtroActividad = "AND cont_asientos.idactividad=" & txtActividad.SelectedValue & ""
        End If
        ' Backslashes and single quotes are doubled so typed text stays inside the quoted LIKE
        ' pattern. An empty box yields '%%', which matches any non-null value.
        Dim filtrobuscar As String = txtBuscar.Text.Replace("\", "\\").Replace("'", "''")
        Dim filtroSituacion As String = ""
        ' Any text other than the two known states leaves the filter empty and lists both paid and
        ' pending receipts.
        Select Case txtSituacion.Text
            Case "Pte de cobro"
                ' An idcontejo of 0 means the apunte is not yet matched. The same rule colours the
                ' rows below.
                filtroSituacion = "AND cont_apuntes.idcontejo=0"
            Case "Cobrado"
                filtroSituacion = "AND cont_apuntes.idcontejo<>0"
        End Select

        If opNumero.Checked Then
            ' Only the apunte with linea 0 of each entry is read. This query matches the search
            ' text against the document number.
            filtrado = modConexionServer.consultar("SELECT cont_apuntes.id, cont_asientos.fecha, cont_asientos.documento, ing_clientes.nombrecomercial cliente, cont_apuntes.importe, cont_apuntes.idcontejo FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento LEFT JOIN ing_clientes ON cont_asientos.idsujeto=ing_clientes.id WHERE cont_asientos.origen='Fact. Expedida' AND cont_asientos.fecha BETWEEN '" & fd & "' AND '" & fh & "' And cont_apuntes.linea=0 " & filtroActividad & " And cont_asientos.documento Like '%" & filtrobuscar & "%' " & filtroSituacion & " ORDER BY cont_asientos.fecha, cont_asientos.documento", modConexionServer.bdEmpresaServer)
        End If
        If opNombre.Checked Then
            ' Matches against the client name instead. Entries with no client get a null name from
            ' the LEFT JOIN and never satisfy the LIKE.
            filtrado = modConexionServer.consultar("SELECT cont_apuntes.id, cont_asientos.fecha, cont_asientos.documento, ing_clientes.nombrecomercial cliente, cont_apuntes.importe, cont_apuntes.idcontejo FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento LEFT JOIN ing_clientes ON cont_asientos.idsujeto=ing_clientes.id WHERE cont_asientos.origen='Fact. Expedida' AND cont_asientos.fecha BETWEEN '" & fd & "' AND '" & fh & "' And cont_apuntes.linea=0 " & filtroActividad & " And ing_clientes.nombrecomercial Like '%" & filtrobuscar & "%' " & filtroSituacion & " ORDER BY cont_asientos.fecha, cont_asientos.documento", modConexionServer.bdEmpresaServer)
        End If


        ' After the list is cleared, Items(i) is always the row added in the same pass, which the
        ' SubItems calls rely on.
        lvListado.Items.Clear()
        For i = 0 To filtrado.Rows.Count - 1
            lvListado.Items.Add(filtrado.Rows(i)("id"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows(i)("fecha"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows(i)("documento"))

            ' The LEFT JOIN leaves cliente null when no client matches, so a blank cell is shown
            ' instead.
            If Not IsDBNull(filtrado.Rows(i)("cliente")) Then
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i)("cliente"))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If

            Dim importe As Double = filtrado.Rows(i)("importe")
            lvListado.Items(i).SubItems.Add(FormatNumber(importe))

            ' A nonzero idcontejo marks the receipt as paid (green). A zero marks it as pending
            ' (red).
            If CInt(filtrado.Rows(i)("idcontejo")) <> 0 Then
                lvListado.Items(i).ForeColor = Color.ForestGreen
                lvListado.Items(i).SubItems.Add("COBRADO")
            Else
                lvListado.Items(i).ForeColor = Color.Red
                lvListado.Items(i).SubItems.Add("PTE COBRO")
            End If


            acumuladoImportes += importe
            acumuladoImportes = acumuladoImportes

        Next
        txtTotalImportes.Text = FormatNumber(acumuladoImportes)

        ' Scrolls to the last row, the latest by date and document given the ORDER BY.
        If lvListado.Items.Count > 0 Then lvListado.Items(lvListado.Items.Count - 1).EnsureVisible()
    End Sub
    ''' <summary>
    ''' Setting udEjercicio fires ValueChanged, which fills the year labels but does not reload
    ''' because the control has no focus. Activities are loaded before the single explicit
    ''' cargarListado so the first query already uses the main activity.
    ''' </summary>
    Private Sub frmListadoFacturas_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim permisos As String() = traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 5).Split(",")

        udEjercicio.Value = Format(Date.Now, "yyyy")
        cargarActividades()
        cargarListado()

        txtBuscar.Select()
    End Sub

    Friend Sub cargarActividades()
        Dim actividades As DataTable = modFunciones_comunes.cargarActividades(True)

        txtActividad.DataSource = actividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"

        ' Picks the first row flagged principal as the default activity. The SelectedIndexChanged
        ' this raises does not reload because the combo is not focused.
        For i = 0 To actividades.Rows.Count - 1
            If actividades.Rows(i)("principal") Then
                txtActividad.SelectedValue = actividades.Rows(i)("id")
                Exit For
            End If
        Next
    End Sub
    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
    End Sub
    'doble p=click.
    Sub modificarRecibo()
        ' Does nothing without a selection. Only the first selected row is opened.
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        Dim fila As Integer = lvListado.SelectedIndices(0)
        With frmSoporteIngresosRecibo
            ' The receipt form reads the apunte id from its label in cargarRecibo, so it must be
            ' set before that call.
            .lbid.Text = lvListado.Items(fila).Text
            .cargarRecibo()
            .ShowDialog()
            ' The modal dialog returns after editing, the list is reloaded, and the old position
            ' is reselected only if that index still exists. A changed filter result can make the
            ' list shorter.
            cargarListado()
            If fila < lvListado.Items.Count Then
                lvListado.EnsureVisible(fila)
                lvListado.Items(fila).Selected = True
            End If

        End With
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        cargarListado()
    End Sub

    Private Sub opCif_Click(sender As Object, e As EventArgs)
        cargarListado()
        txtBuscar.Focus()
    End Sub

    Private Sub txtDesdeFecha_LostFocus(sender As Object, e As EventArgs) Handles txtDesdeFecha.LostFocus
        ' An empty box is left as is and does not reload.
        If txtDesdeFecha.Text = "" Then Exit Sub
        If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) = True Then
            cargarListado()
        Else
            ' Treats four typed digits as day and month, so "0103" becomes "01/03" before being
            ' validated again with the year appended.
            txtDesdeFecha.Text = Mid(txtDesdeFecha.Text, 1, 2) & "/" & Mid(txtDesdeFecha.Text, 3, 2)
            If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) = True Then
                cargarListado()
            Else
                MsgBox("La fecha introducida no es valida", MsgBoxStyle.Information, "Aviso")
                ' An invalid date resets the box to the start of the year without reloading.
                txtDesdeFecha.Text = "01/01"
                Exit Sub
            End If
        End If

    End Sub

    Private Sub txtHastaFecha_LostFocus(sender As Object, e As EventArgs) Handles txtHastaFecha.LostFocus
        If txtHastaFecha.Text = "" Then Exit Sub
        If IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) = True Then
            cargarListado()
        Else
            txtHastaFecha.Text = Mid(txtHastaFecha.Text, 1, 2) & "/" & Mid(txtHastaFecha.Text, 3, 2)
            If IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) = True Then
                cargarListado()
            Else
                MsgBox("La fecha introducida no es valida", MsgBoxStyle.Information, "Aviso")
                ' An invalid end date resets the box to the last day of the year, also without
                ' reloading.
                txtHastaFecha.Text = "31/12"
                Exit Sub
            End If
        End If

    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarRecibo()
    End Sub

    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value
        ' Labels always follow the year, but the list reloads only when the user changes it, not
        ' when Load sets it.
        If udEjercicio.Focused Then cargarListado()
    End Sub

    Private Sub txtSituacion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtSituacion.SelectedIndexChanged
        If txtSituacion.Focused Then cargarListado()
    End Sub
    'opNumero
    Private Sub opNumero_Click(sender As Object, e As EventArgs) Handles opNumero.Click
        cargarListado()
        txtBuscar.Focus()
    End Sub
    'imprimir listado palnt.
    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImpListado.Click
        ' Passes the last loaded table and the full date strings, so the printout matches the
        ' on-screen filter.
        modIngresos.listadoRecibos(filtrado, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text)
    End Sub

    Private Sub frmListadoRecibos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dispose()
    End Sub
    'Imprimir en pdf el listado
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        Dim opcionespdf As String = "Guardar"
        ' The PDF option defaults to "Guardar" when the control row holds null.
        If Not IsDBNull(RWCONTROL("opcionespdf")) Then opcionespdf = RWCONTROL("opcionespdf")
        Dim Nombrearchivo As String = ""
        If opcionespdf = "Guardar" Then
            With sfdPdf
                .Filter = " archivos pdf (*.pdf)|*.pdf"
                .Title = "Seleccionar una archivo"
                .FileName = Me.Text
                ' Only the "Guardar" option asks for a file, and cancelling the dialog aborts the
                ' export. With any other option, Nombrearchivo stays empty when passed on.
                If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                If .FileName <> "" Then
                    Nombrearchivo = sfdPdf.FileName
                End If

            End With
        End If
        modIngresos.listadoRecibosPdf(filtrado, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text, Nombrearchivo, opcionespdf)
    End Sub

    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        If txtActividad.Focused Then cargarListado()
    End Sub

    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged

    End Sub
End Class
