''' <summary>
''' Lists one fiscal year's maintenance contracts from the company server database, filtered by a
''' day/month range inside that year, by activity, and by client name or trade name. cargarListado
''' builds the query and fills the shared filtrado table, which is both shown in lvListado and
''' printed by btmImpListado. Almost every filter control reloads the list through it. Adding and
''' modifying open frmEditarContratoMantenimiento as a modal dialog and reload afterwards. lbid
''' holds the contract the buttons act on; it is set to the first row after each load or to the row
''' the user clicks. Deleting only sets the papelera flag.
''' </summary>
Public Class frmListadoContratosMantenimiento
    Private Sub btnAñadir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAñadir.Click
        With frmEditarContratoMantenimiento
            .Text = "Nuevo contrato de mantenimiento"
            .cargarActividades(txtActividad.SelectedValue)
            .lbejercicio.Text = "/" & udEjercicio.Value
            ' Picks the default day/month for the new contract: an earlier year gives 31/12, the
            ' current year gives today and a later year gives 01/01. The comparison works because
            ' VB implicitly converts the formatted year string.
            If Convert.ToDouble(udEjercicio.Value) < Format(Date.Now, "yyyy") Then
                .txtFecha.Text = "31/12"
            End If
            If Convert.ToDouble(udEjercicio.Value) = Format(Date.Now, "yyyy") Then
                .txtFecha.Text = Format(Date.Now, "dd/MM")
            End If
            If Convert.ToDouble(udEjercicio.Value) > Format(Date.Now, "yyyy") Then
                .txtFecha.Text = "01/01"
            End If
            ' Selects the first entry in both period combos so the dialog never opens with no
            ' period chosen.
            .txtPeriodoDuracion.SelectedIndex = 0
            .txtPeriodoProrroga.SelectedIndex = 0
            .ShowDialog()
        End With

        ' Runs after the modal dialog closes, so a newly saved contract shows up.
        cargarListado()
    End Sub
    Public Sub cargarListado()
        Dim str As String
        Dim filtro_actividad As String
        ' The full date is the dd/MM text plus the "/year" label, for example "15/03" & "/" &
        ' year. CDate throws if the combination is not a valid date, so the LostFocus handlers
        ' normalise the text first.
        Dim desde_fecha As String = modFunciones_comunes.formatoFechaDb(CDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text))
        Dim hasta_fecha As String = modFunciones_comunes.formatoFechaDb(CDate(txtHastaFecha.Text & lbHastaEjercicio.Text))
        ' Doubles backslashes and single quotes so the typed text stays inside the quoted LIKE
        ' literal.
        Dim busqueda As String = Replace(Replace(txtBuscar.Text, "\", "\\"), "'", "''")
        ' An activity value of 0 adds no activity condition, so contracts of every activity are
        ' listed.
        If txtActividad.SelectedValue = 0 Then
            filtro_actividad = ""
        Else
            filtro_actividad = "AND extintor_contratomantenimiento.idactividad=" & txtActividad.SelectedValue & ""
        End If
        ' "orden alfabetico" matches names starting with the text, and "contenido" matches names
        ' containing it anywhere.
        If txtTipoBusqueda.Text = "orden alfabetico" Then
            str = busqueda & "%"
        End If
        If txtTipoBusqueda.Text = "contenido" Then
            str = "%" & busqueda & "%"
        End If
        ' The two options choose which column the LIKE applies to. If neither is checked, filtrado
        ' keeps the previous result and the list is rebuilt from it.
        If opNombre.Checked = True Then
            filtrado = modConexionServer.consultar("SELECT extintor_contratomantenimiento.id, extintor_contratomantenimiento.fecha, ing_clientes.cif, ing_clientes.nombre, ing_clientes_locales.nombrecomercial FROM extintor_contratomantenimiento JOIN ing_clientes ON extintor_contratomantenimiento.idcliente=ing_clientes.id JOIN ing_clientes_locales ON extintor_contratomantenimiento.idclientelocal=ing_clientes_locales.id WHERE extintor_contratomantenimiento.fecha BETWEEN '" & desde_fecha & "' AND '" & hasta_fecha & "' AND ing_clientes.nombre LIKE '" & str & "' " & filtro_actividad & " AND extintor_contratomantenimiento.papelera=0  ORDER BY extintor_contratomantenimiento.fecha ", bdEmpresaServer)
        End If
        If opNombreComercial.Checked = True Then
            filtrado = modConexionServer.consultar("SELECT extintor_contratomantenimiento.id, extintor_contratomantenimiento.fecha, ing_clientes.cif, ing_clientes.nombre, ing_clientes_locales.nombrecomercial FROM extintor_contratomantenimiento JOIN ing_clientes ON extintor_contratomantenimiento.idcliente=ing_clientes.id JOIN ing_clientes_locales ON extintor_contratomantenimiento.idclientelocal=ing_clientes_locales.id WHERE extintor_contratomantenimiento.fecha BETWEEN '" & desde_fecha & "' AND '" & hasta_fecha & "' AND ing_clientes.nombrecomercial LIKE '" & str & "' " & filtro_actividad & "  AND extintor_contratomantenimiento.papelera=0  ORDER BY extintor_contratomantenimiento.fecha ", bdEmpresaServer)
        End If

        lvListado.Items.Clear()

        ' Preselects the first row's id so Modificar works without clicking a row. With no rows,
        ' lbid keeps its old value.
        If filtrado.Rows.Count <> 0 Then
            lbid.Text = filtrado.Rows(0).Item("id")
        End If

        ' Item index i matches row index i only because the list was just cleared.
        For i = 0 To filtrado.Rows.Count - 1

            lvListado.Items.Add(filtrado.Rows(i).Item("id"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("fecha"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("cif") & " " & filtrado.Rows(i).Item("nombre"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("nombrecomercial"))

        Next
        lvListado.HideSelection = True

    End Sub

    Private Sub frmListadopresupuestos_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Setting the year fires udEjercicio_ValueChanged, which fills the year labels that
        ' cargarListado needs. It does not reload here because the control is not focused. The
        ' order of these steps matters.
        udEjercicio.Value = Format(Date.Now, "yyyy")
        txtTipoBusqueda.Text = "orden alfabetico"
        cargarActividades()
        cargarListado()
        txtBuscar.Select()
    End Sub
    ''' <summary>
    ''' Binds the activity combo and selects the first row flagged principal. If none is flagged,
    ''' the binding's default selection stays.
    ''' </summary>
    Friend Sub cargarActividades()
        Dim rst As DataTable
        rst = modFunciones_comunes.cargarActividades(True)
        txtActividad.DataSource = rst
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        For i = 0 To rst.Rows.Count - 1
            If rst.Rows(i).Item("principal") Then
                txtActividad.SelectedValue = rst.Rows(i).Item("id")
                Exit Sub
            End If
        Next
    End Sub
    'evento click en listado de lvlistado
    Private Sub lvListado_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lvListado.Click
        ' Clicking empty space leaves no selected item, so SelectedItems(0) throws. The exception
        ' is swallowed and lbid keeps its previous value.
        Try
            Me.lbid.Text = lvListado.SelectedItems(0).Text
        Catch ex As Exception

        End Try

    End Sub
    Private Sub btnModificar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnModificar.Click
        modificarContrato()
    End Sub
    Public Sub modificarContrato()
        ' lbid is cleared after a deletion, so the user has to pick a contract again.
        If lbid.Text <> "" Then
            With frmEditarContratoMantenimiento
                .cargarActividades(txtActividad.SelectedValue)
                .Text = "Modificar Contrato de Mantenimiento"
                .lbid.Text = lbid.Text
                .cargarContrato()
                ' Opens the loaded contract with chBloqueo checked.
                .chBloqueo.Checked = True
                .ShowDialog()
            End With
            cargarListado()
        Else
            MsgBox("Seleccione la presupuesto que quiere modificar", vbInformation, "Aviso")
        End If
    End Sub


    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtBuscar.TextChanged
        cargarListado()
    End Sub

    Private Sub txtTipoBusqueda_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtTipoBusqueda.SelectedIndexChanged
        ' Reloads only on user changes, not when the value is set from code.
        If txtTipoBusqueda.Focused Then
            cargarListado()
            txtBuscar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' A valid date reloads at once. Otherwise the text is read as four digits, so "1503" becomes
    ''' "15/03". If it is still invalid, or the box is empty, the text resets to 01/01 without
    ''' reloading.
    ''' </summary>
    Private Sub txtDesdeFecha_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtDesdeFecha.LostFocus
        If txtDesdeFecha.Text <> "" Then
            If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) = True Then
                cargarListado()
            Else
                'completo la fecha nueva
                txtDesdeFecha.Text = Mid(txtDesdeFecha.Text, 1, 2) & "/" & Mid(txtDesdeFecha.Text, 3, 2)
                If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) = True Then
                    cargarListado()
                Else
                    MsgBox("La fecha introducida no es valida", vbInformation, "Aviso")
                    txtDesdeFecha.Text = "01/01"
                End If
            End If
        Else
            txtDesdeFecha.Text = "01/01"
        End If
    End Sub

    ''' <summary>
    ''' Same normalisation as the start date, but the fallback is 31/12.
    ''' </summary>
    Private Sub txtHastaFecha_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtHastaFecha.LostFocus
        If txtHastaFecha.Text <> "" Then
            If IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) = True Then
                cargarListado()
            Else
                'completo la fecha nueva
                txtHastaFecha.Text = Mid(txtHastaFecha.Text, 1, 2) & "/" & Mid(txtHastaFecha.Text, 3, 2)
                If IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) = True Then
                    cargarListado()
                Else
                    MsgBox("La fecha introducida no es valida", vbInformation, "Aviso")
                    txtHastaFecha.Text = "31/12"
                End If
            End If
        Else
            txtHastaFecha.Text = "31/12"
        End If
    End Sub

    Private Sub lvListado_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lvListado.DoubleClick
        enviarDatos()
    End Sub
    ''' <summary>
    ''' Double-click and Enter run this. An empty lbDestino opens the contract for editing,
    ''' "editarFactura" disposes the form, and any other value does nothing.
    ''' </summary>
    Private Sub enviarDatos()
        Select Case lbDestino.Text
            Case ""
                modificarContrato()
                Exit Sub
            Case "editarFactura"
            Case Else
                Exit Sub
        End Select
        Me.Dispose()
    End Sub

    Private Sub udEjercicio_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles udEjercicio.ValueChanged
        ' The labels update even when the list is not reloaded, so later date parsing always uses
        ' the displayed year.
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value
        If udEjercicio.Focused Then
            cargarListado()
        End If
    End Sub
    Private Sub lvListado_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lvListado.SelectedIndexChanged

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub btmImpListado_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btmImpListado.Click
        ' Prints exactly the rows from the last cargarListado, with the range rebuilt as full
        ' dates.
        modIngresos.listadopresupuestos(filtrado, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text)
    End Sub
    ''' <summary>
    ''' Written only by cargarListado and read when the list is filled and when printing.
    ''' </summary>
    Private filtrado As DataTable
    Private Sub lvListado_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lvListado.KeyDown
        Select Case e.KeyCode
            Case Keys.Insert
            Case Keys.Delete
        End Select
    End Sub

    Private Sub btnGuardarPdf_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGuardarPdf.Click
    End Sub

    Private Sub txtBuscar_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtBuscar.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter in the search box acts like a double-click on the list. Handled stops the
                ' key from going any further.
                enviarDatos()
                e.Handled = True
        End Select
    End Sub

    Private Sub opNombre_Click(ByVal sender As Object, ByVal e As EventArgs) Handles opNombre.Click
        cargarListado()
    End Sub

    Private Sub opNombreComercial_Click(ByVal sender As Object, ByVal e As EventArgs) Handles opNombreComercial.Click
        cargarListado()
    End Sub

    Private Sub btnEliminar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEliminar.Click
        eliminarContrato()
    End Sub
    ''' <summary>
    ''' Soft delete: the row stays in the table but gets papelera set and sincronizado stamped with
    ''' the current date and time, and papelera=0 in cargarListado hides it.
    ''' </summary>
    Public Sub eliminarContrato()
        If lvListado.SelectedItems.Count = 0 Then
            MsgBox("Seleccione el contrato que quiere eliminar", vbInformation, "Aviso")
            Exit Sub
        End If
        If MsgBox("¿Seguro que deseas eliminar el contrato seleccionado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Pregunta") = MsgBoxResult.Yes Then
            ' The id comes from the selected list item, not from lbid.
            execSql("UPDATE extintor_contratomantenimiento SET papelera=True, sincronizado='" & modFunciones_comunes.formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lvListado.SelectedItems(0).Text & "", bdEmpresaServer)
            lbid.Text = ""
        End If
        ' Reloads even when the user answers No.
        cargarListado()
    End Sub

    Private Sub txtActividad_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtActividad.SelectedIndexChanged
        ' Reloads only when the user changes the activity, not during binding in
        ' cargarActividades.
        If txtActividad.Focused Then
            cargarListado()
        End If
    End Sub
End Class
