' Lists purchase records, each joined with its supplier, for one year, a day/month range, an
' activity and a search mode, and shows them with a running grand total. cargarListado builds the
' query, keeps the result in filtrado for printing and PDF export, and refills lvListado. Clicking
' a row stores its id in lbid, which the modify and delete paths read. Add and modify open one of
' two editor forms, chosen by lbDestino, and reload the list once the dialog closes. Typing in the
' search box is debounced through tmBusqueda and the lbTiempoBusqueda counter.
Imports System.Data.OleDb
Imports Renci.SshNet

Public Class frmListadoCompras
    ''' <summary>
    ''' Last query result; the print and PDF buttons read it rather than the list view, and it keeps
    ''' its previous contents if a reload fails or no search option is checked.
    ''' </summary>
    Dim filtrado As DataTable
    ''' <summary>
    ''' Set from outside this form; when True, cargarListado adds a condition that keeps only rows
    ''' with revisar=True.
    ''' </summary>
    Friend revision As Boolean
    ''' <summary>
    ''' Filled on load from the active user's permisoContabilidad entry, split on commas.
    ''' </summary>
    Dim permisoContabilidad() As String
    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click


        ' The text of lbDestino picks the editor: the mecanica form for "mecanica", the products
        ' form for anything else.
        If lbDestino.Text = "mecanica" Then
            With frmEditarCompraMecanica
                .Text = "Nueva Compra"

                ' The editor shows the year as a "/yyyy" suffix next to its day/month date field.
                .lbejercicio.Text = "/" & udEjercicio.Value

                ' The default day/month depends on the year: a past year gets 31/12, the current
                ' year gets today, and a future year gets 01/01. The Decimal year is compared with
                ' the formatted year string through implicit conversion.
                If udEjercicio.Value < Format(Date.Now, "yyyy") Then .txtFecha.Text = "31/12"
                If udEjercicio.Value = Format(Date.Now, "yyyy") Then .txtFecha.Text = Format(Date.Now, "dd/MM")
                If udEjercicio.Value > Format(Date.Now, "yyyy") Then .txtFecha.Text = "01/01"

                ' Passes the activity currently selected in this list to the editor.
                .cargarActividades(txtActividad.SelectedValue)

                .ShowDialog()
            End With

        Else
            With frmEditarCompraProductos
                .Text = "Nueva Compra"

                .lbejercicio.Text = "/" & udEjercicio.Value

                If udEjercicio.Value < Format(Date.Now, "yyyy") Then .txtFecha.Text = "31/12"
                If udEjercicio.Value = Format(Date.Now, "yyyy") Then .txtFecha.Text = Format(Date.Now, "dd/MM")
                If udEjercicio.Value > Format(Date.Now, "yyyy") Then .txtFecha.Text = "01/01"

                .cargarActividades(txtActividad.SelectedValue)

                ' Only the products editor shows tcInterprete and calls cargarBuzon before
                ' opening.
                .tcInterprete.Visible = True
                .cargarBuzon()

                .ShowDialog()
            End With
        End If

        ' ShowDialog blocks, so this reload runs only after the editor is closed.
        cargarListado()

    End Sub

    ''' <summary>
    ''' Doubles backslashes and single quotes so the value stays inside a quoted SQL literal. For
    ''' example, O'Hara\ becomes O''Hara\\. The LIKE wildcards % and _ are left alone, so a user can
    ''' still type them.
    ''' </summary>
    Private Function escaparTexto(valor As String) As String
        Return Replace(Replace(valor, "\", "\\"), "'", "''")
    End Function

    Sub cargarListado()
        Dim soloRevision As String = ""

        ' Adds a condition on the revisar flag when revision is set.
        If revision Then soloRevision = "AND gast_compras.revisar=True"


        ' Any exception in the query or the fill is caught and discarded, so the list keeps
        ' whatever rows were added before the failure.
        Try
            Dim desdeFecha As String
            Dim hastaFecha As String
            Dim actividad As String


            ' The totals are reset first because only txtTotalTotales is accumulated below; the
            ' other total boxes stay at zero.
            txtTotalBases.Text = "0,00"
            txtTotalIvas.Text = "0,00"
            txtTotalRecargos.Text = "0,00"
            txtTotalretenciones.Text = "0,00"
            txtTotalTotales.Text = "0,00"

            ' A full date is built from the day/month text plus the "/yyyy" label, then passed to
            ' formatoFechaDb.
            desdeFecha = formatoFechaDb(txtDesdeFecha.Text & lbDesdeEjercicio.Text)
            hastaFecha = formatoFechaDb(txtHastaFecha.Text & lbHastaEjercicio.Text)

            ' A selected activity of 0 drops the activity condition entirely.
            If txtActividad.SelectedValue = 0 Then
                actividad = ""
            Else
                actividad = " AND gast_compras.idactividad='" & txtActividad.SelectedValue & "'"
            End If

            Dim texto As String

            ' A number search adds no wildcard, so a typed number must match exactly; an empty box
            ' becomes "%" and matches every number.
            If opNumero.Checked Then
                If txtBuscar.Text <> "" Then
                    texto = txtBuscar.Text
                Else
                    texto = "%"
                End If

                filtrado = consultar("SELECT gast_compras.*, CONCAT(gast_proveedores.cif,' ',gast_proveedores.nombrecomercial) proveedor" &
                                     " FROM gast_compras JOIN gast_proveedores ON gast_compras.idproveedor=gast_proveedores.id" &
                                     " WHERE gast_compras.fecha BETWEEN '" & desdeFecha & "'" &
                                     " And '" & hastaFecha & "' " &
                                     actividad & " And gast_compras.numero LIKE '" & escaparTexto(texto) & "' " & soloRevision &
                                     " AND gast_compras.papelera=0" &
                                     " ORDER BY gast_compras.fecha, gast_compras.numero", bdEmpresaServer)

            End If

            If opCif.Checked Then
                ' A CIF search is a prefix match, and an empty box matches all suppliers.
                texto = txtBuscar.Text & "%"
                filtrado = consultar("SELECT gast_compras.*, CONCAT(gast_proveedores.cif,' ',gast_proveedores.nombrecomercial) proveedor" &
                                     " FROM gast_compras JOIN gast_proveedores ON gast_compras.idproveedor=gast_proveedores.id" &
                                     " WHERE gast_compras.fecha BETWEEN '" & desdeFecha & "' And '" & hastaFecha & "' " & actividad &
                                     " And gast_proveedores.cif LIKE '" & escaparTexto(texto) & "' " & soloRevision &
                                     " AND gast_compras.papelera=0" &
                                     " ORDER BY gast_compras.fecha, gast_compras.numero", bdEmpresaServer)
            End If

            If opNombre.Checked Then

                ' "orden alfabetico" matches names that start with the text, and "contenido"
                ' matches names that contain it anywhere.
                If txtTipoBusqueda.Text = "orden alfabetico" Then
                    texto = txtBuscar.Text & "%"
                End If

                If txtTipoBusqueda.Text = "contenido" Then
                    texto = "%" & txtBuscar.Text & "%"
                End If

                filtrado = consultar("SELECT gast_compras.*, CONCAT(gast_proveedores.cif,' ',gast_proveedores.nombrecomercial) proveedor" &
                                     " FROM gast_compras JOIN gast_proveedores ON gast_compras.idproveedor=gast_proveedores.id" &
                                     " WHERE gast_compras.fecha BETWEEN '" & desdeFecha & "' And '" & hastaFecha & "' " & actividad &
                                     " And gast_proveedores.nombrecomercial LIKE '" & escaparTexto(texto) & "' " & soloRevision &
                                     " AND gast_compras.papelera=0" &
                                     " ORDER BY gast_compras.fecha, gast_compras.numero", bdEmpresaServer)
            End If

            ' The list is cleared first so that Items(n) lines up with filtrado.Rows(n) for each
            ' row added below.
            lvListado.Items.Clear()

            For n = 0 To filtrado.Rows.Count - 1
                With filtrado.Rows(n)
                    lvListado.Items.Add(.Item("id"))
                    ' Each row's check box follows the chTodos check box at load time.
                    lvListado.Items(n).Checked = chTodos.Checked
                    lvListado.Items(n).SubItems.Add(.Item("fecha"))
                    lvListado.Items(n).SubItems.Add(.Item("numero"))
                    lvListado.Items(n).SubItems.Add(.Item("proveedor"))

                    ' A zero total shows as a blank cell and is not added to the sum.
                    If filtrado.Rows(n)("total") <> 0 Then
                        lvListado.Items(n).SubItems.Add(FormatNumber(filtrado.Rows(n)("total")))
                        ' The sum is kept as text: the previous formatted value is parsed with
                        ' CDbl and the row total is added. For example, "0,00" plus 121.5 becomes
                        ' "121,50". This relies on FormatNumber and CDbl using the same culture.
                        txtTotalTotales.Text = FormatNumber(CDbl(txtTotalTotales.Text) + filtrado.Rows(n)("total"))
                    Else
                        lvListado.Items(n).SubItems.Add("")
                    End If

                    ' The PDF column gets an "x" when the row's PDF field is true, and revisar
                    ' rows are painted yellow.
                    If filtrado.Rows(n)("PDF") Then lvListado.Items(n).SubItems.Add("x") Else lvListado.Items(n).SubItems.Add("")
                    If filtrado.Rows(n)("revisar") Then lvListado.Items(n).BackColor = Color.Yellow

                End With
            Next

        Catch ex As Exception

        End Try


    End Sub

    Private Sub frmListado_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Each permission is split on commas, and only element 1 of the gastos and almacen lists
        ' is read here.
        Dim permisoGastos() As String = traducirPermiso(RWUSUARIOACTIVO("permisoGastos"), 1).Split(",")
        Dim permisoAlmacen() As String = traducirPermiso(RWUSUARIOACTIVO("permisoAlmacen"), 0).Split(",")
        permisoContabilidad = traducirPermiso(RWUSUARIOACTIVO("permisoContabilidad"), 1).Split(",")

        ' The add and delete buttons are made visible only when either element converts to True;
        ' otherwise they keep their designer visibility.
        If CBool(permisoGastos(1)) Or CBool(permisoAlmacen(1)) Then
            btnAñadir.Visible = True
            btnEliminar.Visible = True
        End If

        ' Activities are bound before the first load because cargarListado reads
        ' txtActividad.SelectedValue. Binding and selecting an activity also raise
        ' SelectedIndexChanged, which itself calls cargarListado.
        cargarActividades()
        cargarListado()
        txtBuscar.Select()

    End Sub


    ''' <summary>
    ''' Binds the activity list and selects the first row whose principal field is true. If no row
    ''' is principal, the combo keeps the selection it gets from binding.
    ''' </summary>
    Friend Sub cargarActividades()

        Dim actividades = modFunciones_comunes.cargarActividades(True)

        txtActividad.DataSource = actividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"

        For n = 0 To actividades.Rows.Count - 1
            If actividades.Rows(n)("principal") Then
                txtActividad.SelectedValue = actividades.Rows(n)("id")
                Exit For
            End If

        Next

    End Sub

    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click

        ' Stores the item text, which is the purchase id, in lbid for modificarCompra and
        ' eliminarCompra.
        If lvListado.Items.Count > 0 Then lbid.Text = lvListado.SelectedItems(0).Text

    End Sub

    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click

        modificarCompra()

    End Sub

    ''' <summary>
    ''' lbId is set and chBloqueo is checked before cargarCompra is called, and the dialog opens
    ''' only after that call. An empty lbid shows a notice instead.
    ''' </summary>
    Sub modificarCompra()

        If lbid.Text <> "" Then

            If lbDestino.Text = "mecanica" Then
                With frmEditarCompraMecanica
                    .Text = "Editar compra"
                    .lbTitulo.Text = "Modificar compra"
                    .cargarActividades(txtActividad.SelectedValue)
                    .lbId.Text = lbid.Text
                    .chBloqueo.Checked = True
                    .cargarCompra()
                    .ShowDialog()
                End With

            Else
                With frmEditarCompraProductos
                    .Text = "Editar compra"
                    .lbTitulo.Text = "Modificar compra"
                    .cargarActividades(txtActividad.SelectedValue)
                    .lbId.Text = lbid.Text
                    .chBloqueo.Checked = True
                    .tcInterprete.Visible = True
                    ' The products editor opens with its delete-document button disabled when
                    ' editing.
                    .btnEliminarDocumento.Enabled = False
                    .cargarCompra()
                    .ShowDialog()
                End With

            End If

            cargarListado()
        Else
            MsgBox("Seleccione la compra que quiere modificar", vbInformation, "Aviso")
        End If

    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click

        eliminarCompra()

    End Sub

    ''' <summary>
    ''' The delete is soft: papelera is set to True and sincronizado is stamped with the current
    ''' time. lbid is then cleared so the next action needs a new selection, and
    ''' inventario("Compra") runs afterwards.
    ''' </summary>
    Sub eliminarCompra()

        If lbid.Text <> "" Then

            If MsgBox("¿Seguro que deseas eliminar la compra seleccionada?", vbQuestion + vbYesNo, "Pregunta") = vbYes Then
                execSql("UPDATE gast_compras SET papelera=True, sincronizado='" & formatoFechaHoraDb(DateTime.Now) & "' WHERE id=" & lbid.Text & "", bdEmpresaServer)

                lbid.Text = ""

                inventario("Compra")
            End If

            ' The list reloads even when the user answers No.
            cargarListado()
        End If

    End Sub

    Private Sub opNumero_Click(sender As Object, e As EventArgs) Handles opNumero.Click
        txtBuscar.Focus()
        cargarListado()
    End Sub


    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        ' Each keystroke resets the counter to 0 and restarts the timer, so the search waits for
        ' five quiet ticks. Setting 0 raises TextChanged on the label, but 0 is not 5, so nothing
        ' reloads.
        lbTiempoBusqueda.Text = 0
        tmBusqueda.Start()
    End Sub


    ''' <summary>
    ''' Wired to Click despite its name, like opNumero.
    ''' </summary>
    Private Sub opCif_CheckedChanged(sender As Object, e As EventArgs) Handles opCif.Click
        txtBuscar.Focus()
        cargarListado()
    End Sub

    Private Sub txtTipoBusqueda_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoBusqueda.SelectedIndexChanged
        ' The reload runs only while the combo has focus, so changes made in code do not query.
        If txtTipoBusqueda.Focused Then
            txtBuscar.Focus()
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' An invalid entry is retried with a slash after its first two characters, so "0503" becomes
    ''' "05/03". If it is still invalid, a message is shown and the box is reset to 01/01 without
    ''' reloading. An empty box does nothing.
    ''' </summary>
    Private Sub txtDesdeFecha_LostFocus(sender As Object, e As EventArgs) Handles txtDesdeFecha.LostFocus
        If txtDesdeFecha.Text <> "" Then
            If Not IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) Then
                txtDesdeFecha.Text = Mid(txtDesdeFecha.Text, 1, 2) & "/" & Mid(txtDesdeFecha.Text, 3, 2)
                If Not IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) Then
                    MsgBox("La fecha introducida no es valida", vbInformation, "Aviso")
                    txtDesdeFecha.Text = "01/01"
                Else
                    cargarListado()
                End If
            Else
                cargarListado()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the start date, but an invalid entry falls back to 31/12.
    ''' </summary>
    Private Sub txtHastaFecha_LostFocus(sender As Object, e As EventArgs) Handles txtHastaFecha.LostFocus
        If txtHastaFecha.Text <> "" Then
            If Not IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) Then
                txtHastaFecha.Text = Mid(txtHastaFecha.Text, 1, 2) & "/" & Mid(txtHastaFecha.Text, 3, 2)
                If Not IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) Then
                    MsgBox("La fecha introducida no es valida", vbInformation, "Aviso")
                    txtHastaFecha.Text = "31/12"
                Else
                    cargarListado()
                End If
            Else
                cargarListado()
            End If
        End If
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarCompra()
    End Sub


    ''' <summary>
    ''' Both range labels follow the year, and the list reloads only when the user changed the
    ''' value.
    ''' </summary>
    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value
        If udEjercicio.Focused Then cargarListado()

    End Sub

    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImpListado.Click
        ' Prints filtrado, the last loaded result, with range strings built like the query dates.
        listadoComprasPrint(filtrado, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text)
    End Sub

    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                eliminarCompra()
        End Select
    End Sub

    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click

        Dim informe As String = ""

        With sfdPdf
            .Filter = " archivos pdf (*.pdf)|*.pdf"
            .Title = "Seleccionar una archivo"
            ' The suggested file name is the form's caption. Cancelling exits without exporting,
            ' and informe stays empty if no name was given.
            .FileName = Me.Text

            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

            If .FileName <> "" Then informe = sfdPdf.FileName

        End With

        listadoComprasPdf(filtrado, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text, informe)

    End Sub


    Private Sub lbTiempoBusqueda_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusqueda.TextChanged
        ' The timer stops when the counter reaches 5 ticks and triggers one reload;
        ' tmBusqueda_Tick below advances the counter.
        If lbTiempoBusqueda.Text = 5 Then
            tmBusqueda.Stop()
            cargarListado()
        End If
    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        lbTiempoBusqueda.Text = lbTiempoBusqueda.Text + 1
    End Sub


    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        cargarListado()
    End Sub

    Private Sub frmListadoCompras_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Disposes the form while it is closing.
        Me.Dispose()
    End Sub
End Class
