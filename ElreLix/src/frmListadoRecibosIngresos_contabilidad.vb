''' <summary>
''' Shows a Windows Forms list of income receipts (ing_recibos joined with their clients) whose due
''' date falls in a day/month range of the chosen year, filtered by payment method, status, activity
''' and a search text matched on receipt number, CIF or full name. cargarListado is the one refresh
''' path: the filter controls' events call it, most of them only after Load has set activarBusqueda,
''' so the events raised while the form fills its controls do not trigger queries. The query result
''' is kept in filtrado, which feeds the list view, the total, the printed listing and the PDF
''' export. Clicking a row copies its id into lbid, which the modify and delete actions read.
''' </summary>
Public Class frmListadoRecibosIngresos_contabilidad
    ''' <summary>
    ''' Result of the last successful query; it stays unchanged when cargarListado exits early on
    ''' invalid dates, so print and PDF export use whatever was last listed.
    ''' </summary>
    Dim filtrado As DataTable
    ''' <summary>
    ''' False until Load has finished its first load; guards most event handlers from querying
    ''' during initialization.
    ''' </summary>
    Dim activarBusqueda As Boolean = False
 
    Sub cargarListado()
 
        ' Each date is built by joining the day/month text box with the "/year" label, so both
        ' parts must combine into a valid date or nothing is reloaded.
        If Not IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) OrElse Not IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) Then Exit Sub
        Dim total As Double
        ' formatoFechaDb turns the date into the text placed in the BETWEEN clause; the range is
        ' inclusive at both ends.
        Dim fecha1 As String = formatoFechaDb(CDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text))
        Dim fecha2 As String = formatoFechaDb(CDate(txtHastaFecha.Text & lbHastaEjercicio.Text))
        Dim cuenta As String
        Dim formaPago As String
        Dim situacion As String
        Dim filtro As String

        With Me
            If txtFormaPago.Text = "Todas" Then
                formaPago = "%"
            Else
                formaPago = txtFormaPago.Text
            End If
            If txtSituacion.Text = "Todos" Then
                situacion = "%"
            Else
                situacion = txtSituacion.Text
            End If
            ' A SelectedValue of 0 drops the activity condition entirely; any other id appends an
            ' extra AND clause.
            If .txtActividad.SelectedValue = 0 Then
                cuenta = ""
            Else
                cuenta = "AND ((ing_recibos.idactividad)='" & .txtActividad.SelectedValue & "')"
            End If
            ' Backslashes and single quotes are doubled so the typed text stays inside the quoted
            ' LIKE literal.
            Dim buscar As String = .txtBuscar.Text.Replace("\", "\\").Replace("'", "''")
            ' Number search uses the text as typed, so it matches exactly unless the user types
            ' wildcards; an empty box becomes "%" and matches every number.
            If .opNumero.Checked = True Then
                If .txtBuscar.Text <> "" Then
                    filtro = buscar
                Else
                    filtro = "%"
                End If
                ' The three queries differ only in their first WHERE condition; all sort by due
                ' date and then by number.
                filtrado = consultar("SELECT ing_recibos.Id, ing_recibos.vencimiento, ing_recibos.numero, ing_recibos.serie, ing_clientes.cif, CONCAT(ing_clientes.nombre,' ', ing_clientes.apellido1,' ', ing_clientes.apellido2) cliente, ing_recibos.importe, ing_recibos.formapago, ing_recibos.situacion, ing_recibos.fechacobro FROM ing_clientes INNER JOIN ing_recibos ON ing_clientes.id = ing_recibos.idcliente WHERE ing_recibos.numero LIKE'" & filtro & "' AND ((ing_recibos.formapago) LIKE'" & formaPago & "') AND ((ing_recibos.situacion)LIKE'" & situacion & "') AND (((ing_recibos.vencimiento)BETWEEN '" & fecha1 & "' AND '" & fecha2 & "'))" & cuenta & " ORDER BY vencimiento, numero", bdEmpresaServer)

            End If
            If .opCif.Checked = True Then
                ' CIF search is a prefix match; an empty box gives "%" and lists every client.
                filtro = buscar & "%"
                filtrado = consultar("SELECT ing_recibos.Id, ing_recibos.vencimiento, ing_recibos.numero, ing_recibos.serie, ing_clientes.cif, CONCAT(ing_clientes.nombre,' ', ing_clientes.apellido1,' ', ing_clientes.apellido2) cliente, ing_recibos.importe, ing_recibos.formapago, ing_recibos.situacion, ing_recibos.fechacobro FROM ing_clientes INNER JOIN ing_recibos ON ing_clientes.id = ing_recibos.idcliente WHERE ing_clientes.cif LIKE'" & filtro & "' AND ((ing_recibos.formapago) LIKE'" & formaPago & "') AND ((ing_recibos.situacion)LIKE'" & situacion & "') AND (((ing_recibos.vencimiento)BETWEEN '" & fecha1 & "' AND '" & fecha2 & "'))" & cuenta & " ORDER BY vencimiento, numero", bdEmpresaServer)
            End If
            If .opNombre.Checked = True Then
                ' Matches against the same name-and-surnames CONCAT shown in the cliente column;
                ' "orden alfabetico" is a prefix match, while "contenido" matches anywhere, for
                ' example "ana" becomes "%ana%".
                If .txtTipoBusqueda.Text = "orden alfabetico" Then
                    filtro = buscar & "%"
                End If
                If .txtTipoBusqueda.Text = "contenido" Then
                    filtro = "%" & buscar & "%"
                End If
                filtrado = consultar("SELECT ing_recibos.Id, ing_recibos.vencimiento, ing_recibos.numero, ing_recibos.serie, ing_clientes.cif, CONCAT(ing_clientes.nombre,' ', ing_clientes.apellido1,' ', ing_clientes.apellido2) cliente, ing_recibos.importe, ing_recibos.formapago, ing_recibos.situacion, ing_recibos.fechacobro FROM ing_clientes INNER JOIN ing_recibos ON ing_clientes.id = ing_recibos.idcliente WHERE CONCAT(ing_clientes.nombre,' ', ing_clientes.apellido1,' ', ing_clientes.apellido2) LIKE'" & filtro & "' AND ((ing_recibos.formapago) LIKE'" & formaPago & "') AND ((ing_recibos.situacion)LIKE'" & situacion & "') AND (((ing_recibos.vencimiento)BETWEEN '" & fecha1 & "' AND '" & fecha2 & "'))" & cuenta & " ORDER BY vencimiento, numero", bdEmpresaServer)
            End If
            ' Items are added in row order after Clear, so item index n always matches row n of
            ' filtrado.
            .lvListado.Items.Clear()
            total = 0.0
            For n = 0 To filtrado.Rows.Count - 1
                .lvListado.Items.Add(filtrado.Rows(n).Item("id"))
                .lvListado.Items.Item(n).SubItems.Add(filtrado.Rows(n).Item("vencimiento"))
                Dim serie = ""
                ' Serie may be NULL; when present it is appended straight after the number with no
                ' separator, for example 15 and "A" show as "15A".
                If IsDBNull(filtrado.Rows(n).Item("serie")) = False Then serie = filtrado.Rows(n).Item("serie")
                .lvListado.Items.Item(n).SubItems.Add(filtrado.Rows(n).Item("numero") & serie)
                .lvListado.Items.Item(n).SubItems.Add(filtrado.Rows(n).Item("cif") & "  " & filtrado.Rows(n).Item("cliente").ToString.Trim)
                .lvListado.Items.Item(n).SubItems.Add(FormatNumber(filtrado.Rows(n).Item("importe")))
                .lvListado.Items.Item(n).SubItems.Add(filtrado.Rows(n).Item("formapago"))
                .lvListado.Items.Item(n).SubItems.Add(filtrado.Rows(n).Item("situacion").ToString)
                ' The payment-date column is only added when the value is not empty, so unpaid
                ' receipts have one fewer subitem.
                If filtrado.Rows(n).Item("fechacobro").ToString <> "" Then .lvListado.Items.Item(n).SubItems.Add(filtrado.Rows(n).Item("fechacobro"))
                ' The total adds the raw importe values, not the formatted text shown in the
                ' column.
                total = total + filtrado.Rows(n).Item("importe")

                ' Each row's check box copies chTodos at load time; its CheckedChanged handler is
                ' empty, so toggling it only affects rows on the next reload.
                .lvListado.Items.Item(n).Checked = chTodos.Checked

            Next
            .txtTotalImportes.Text = FormatNumber(total)
            ' Make the last item visible.
            If .lvListado.Items.Count > 0 Then
                .lvListado.Items.Item(.lvListado.Items.Count - 1).EnsureVisible()
            End If
        End With
    End Sub

    ''' <summary>
    ''' permisoIngresos is decoded by traducirPermiso into a comma-separated list whose element at
    ''' index 1 controls adding and deleting. Activities are bound before the explicit first load so
    ''' the main activity already filters it.
    ''' </summary>
    Private Sub frmListadoFacturas_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim permisos() As String = traducirPermiso(CStr(RWUSUARIOACTIVO.Item("permisoIngresos")), 5).Split(",")
        btnAñadir.Visible = CBool(permisos(1))
        btnEliminar.Visible = CBool(permisos(1))
        ' When the value changes, its ValueChanged handler fills the year labels; with
        ' activarBusqueda still False it does not query.
        udEjercicio.Value = Format(DateTime.Now, "yyyy")
        cargarActividades()
        cargarListado()
        ' Set only after the first load so later filter changes refresh the list.
        activarBusqueda = True
        txtBuscar.Select()

    End Sub

    ''' <summary>
    ''' Binds the activities combo and preselects the first row flagged principal; if none is
    ''' flagged, the binding's default selection stays. Binding and setting SelectedValue raise
    ''' SelectedIndexChanged, which reloads only once activarBusqueda is True.
    ''' </summary>
    Friend Sub cargarActividades()
        Dim t_actividades As DataTable = modFunciones_comunes.cargarActividades(True)
        txtActividad.DataSource = t_actividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"

        For n = 0 To t_actividades.Rows.Count - 1
            If CBool(t_actividades.Rows(n).Item("principal")) = True Then
                txtActividad.SelectedValue = t_actividades.Rows(n).Item("id")
                Exit For
            End If
        Next

    End Sub

    Private Sub lvListado_Click(sender As Object, e As System.EventArgs) Handles lvListado.Click
        Try
            ' With no selection, SelectedItems(0) throws and the error is ignored, so lbid keeps
            ' the previously selected id.
            Me.lbid.Text = Me.lvListado.SelectedItems(0).Text
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnModificar_Click(sender As System.Object, e As System.EventArgs) Handles btnModificar.Click
        modificarRecibo()

    End Sub
    ''' <summary>
    ''' Loads the selected receipt into the editor before ShowDialog so it opens filled, applies the
    ''' same permission flag to its payment controls, and reloads the list after the modal dialog
    ''' closes so edits appear.
    ''' </summary>
    Sub modificarRecibo()
        If lbid.Text <> "" Then
            With frmEditarRecibo
                .Text = "Modificar Recibo"
                .lbidRecibo.Text = lbid.Text
                .cargarRecibo()
                Dim permisos() As String = traducirPermiso(CStr(RWUSUARIOACTIVO.Item("permisoIngresos")), 5).Split(",")
                .btnAñadirCobro.Visible = CBool(permisos(1))
                .btnModificarCobro.Visible = CBool(permisos(1))
                .btnEliminarCobro.Visible = CBool(permisos(1))
                .lvCobros.Enabled = CBool(permisos(1))
                .ShowDialog()
            End With
            cargarListado()
        Else
            MsgBox("Seleccione el recibo que quiere modificar", MsgBoxStyle.Information, "Aviso")
        End If

    End Sub

    Private Sub btnEliminar_Click(sender As System.Object, e As System.EventArgs) Handles btnEliminar.Click
        eliminar()

    End Sub
    ''' <summary>
    ''' The list is reloaded whether or not the deletion is confirmed.
    ''' </summary>
    Sub eliminar()
        If lbid.Text = "" Then
            MsgBox("Seleccione el recibo que quiere eliminar", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        If MsgBox("¿Seguro que deseas eliminar el recibo seleccionado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Pregunta") = MsgBoxResult.Yes Then
            ' The id is inserted unquoted, as a numeric literal.
            execSql("DELETE FROM ing_recibos WHERE id=" & Me.lbid.Text & "", bdEmpresaServer)
            ' Cleared so a later modify or delete does not point at the removed receipt.
            lbid.Text = ""
        End If
        cargarListado()
    End Sub

    Private Sub txtBuscar_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtBuscar.TextChanged
        ' Reloads on every keystroke, with no activarBusqueda check.
        cargarListado()

    End Sub

    Private Sub opCif_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles opCif.CheckedChanged
        Me.txtBuscar.Focus()

        If activarBusqueda = True Then cargarListado()

    End Sub

    Private Sub txtTipoBusqueda_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtTipoBusqueda.SelectedIndexChanged
        Me.txtBuscar.Focus()
        If activarBusqueda = True Then cargarListado()
    End Sub

    ''' <summary>
    ''' When the typed text is not a valid date it assumes four digits without a slash, so "0503"
    ''' becomes "05/03"; if that still fails it warns and resets to "01/01" without reloading,
    ''' leaving the previous result listed. An empty box does nothing.
    ''' </summary>
    Private Sub txtDesdeFecha_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtDesdeFecha.LostFocus

        If txtDesdeFecha.Text <> "" Then
            If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) Then
                cargarListado()
            Else
                txtDesdeFecha.Text = Mid(txtDesdeFecha.Text, 1, 2) & "/" & Mid(txtDesdeFecha.Text, 3, 2)
                If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) Then
                    cargarListado()
                Else
                    MsgBox("La fecha introducida no es valida", MsgBoxStyle.Information, "Aviso")
                    txtDesdeFecha.Text = "01/01"

                End If
            End If

        End If

    End Sub

    Private Sub txtDesdeFecha_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDesdeFecha.TextChanged
    End Sub

    ''' <summary>
    ''' Same repair as the start date, resetting to "31/12" on failure.
    ''' </summary>
    Private Sub txtHastaFecha_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtHastaFecha.LostFocus
        If txtHastaFecha.Text <> "" Then
            If IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) Then
                cargarListado()
            Else
                txtHastaFecha.Text = Mid(txtHastaFecha.Text, 1, 2) & "/" & Mid(txtHastaFecha.Text, 3, 2)
                If IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) Then
                    cargarListado()
                Else
                    MsgBox("La fecha introducida no es valida", MsgBoxStyle.Information, "Aviso")
                    txtHastaFecha.Text = "31/12"

                End If
            End If

        End If

    End Sub

    Private Sub chTodos_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chTodos.CheckedChanged
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As System.EventArgs) Handles lvListado.DoubleClick
        modificarRecibo()
    End Sub

    Private Sub udEjercicio_ValueChanged(sender As System.Object, e As System.EventArgs) Handles udEjercicio.ValueChanged
        ' The labels hold "/" plus the year so that joining them to the day/month text gives a
        ' full date.
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value
        If activarBusqueda = True Then cargarListado()

    End Sub

    Private Sub txtFormaPago_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtFormaPago.SelectedIndexChanged
        If activarBusqueda = True Then cargarListado()
    End Sub

    Private Sub txtSituacion_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtSituacion.SelectedIndexChanged

        If activarBusqueda = True Then cargarListado()
    End Sub

    Private Sub opNumero_Click(sender As System.Object, e As System.EventArgs) Handles opNumero.Click
        Me.txtBuscar.Focus()
        If activarBusqueda = True Then cargarListado()
    End Sub

    Private Sub opCif_Click(sender As System.Object, e As System.EventArgs) Handles opCif.Click
        Me.txtBuscar.Focus()
        If activarBusqueda = True Then cargarListado()

    End Sub

    Private Sub lvListado_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles lvListado.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                ' The id is taken from the selection here because a keyboard selection may not
                ' have raised Click to fill lbid.
                If lvListado.SelectedItems.Count > 0 Then lbid.Text = lvListado.SelectedItems(0).Text
                Dim permisos() As String = traducirPermiso(CStr(RWUSUARIOACTIVO.Item("permisoIngresos")), 5).Split(",")
                ' Deleting needs the same permission flag that shows the delete button.
                If CBool(permisos(1)) Then eliminar()

        End Select

    End Sub

    Private Sub btmImpListado_Click(sender As System.Object, e As System.EventArgs) Handles btmImpListado.Click
        ' Passes the last query result and the date range as typed text.
        modIngresos.listadoRecibos(filtrado, (txtDesdeFecha.Text & lbDesdeEjercicio.Text), txtHastaFecha.Text & lbHastaEjercicio.Text)
    End Sub

    Private Sub frmListadoRecibos_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
 
    Private Sub btnGuardarPdf_Click(sender As System.Object, e As System.EventArgs) Handles btnGuardarPdf.Click
        Dim opcionesPDF = "Guardar"
        ' A NULL setting falls back to "Guardar".
        If IsDBNull(RWCONTROL.Item("opcionespdf")) = False Then opcionesPDF = RWCONTROL.Item("opcionespdf")
        Dim destino As String = ""
        ' Only "Guardar" asks for a file, suggesting the form's title as its name; cancelling
        ' aborts the export, and other options pass an empty destination.
        If opcionesPDF = "Guardar" Then
            With sfdPdf

                .Filter = " archivos pdf (*.pdf)|*.pdf"
                .Title = "Seleccionar una archivo"
                .FileName = Text
                If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                If .FileName <> "" Then
                    destino = sfdPdf.FileName
                End If
            End With
        End If
        modIngresos.listadoRecibosPdf(filtrado, (txtDesdeFecha.Text & lbDesdeEjercicio.Text), txtHastaFecha.Text & lbHastaEjercicio.Text, destino, opcionesPDF)
    End Sub

    Private Sub txtActividad_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtActividad.SelectedIndexChanged
        If activarBusqueda = True Then cargarListado()
    End Sub

End Class
