''' <summary>
''' Edits one project-execution record: a header (date, number, client, name and activity) in
''' pyt_ejecucion_proyectos, its tasks in pyt_ejecucion_proyectos_tareas and its indirect costs in
''' pyt_ejecucion_proyectos_GastosIndirectos. lbid holds the record id and is the key every query
''' uses; while it is empty the record is not yet stored, and gravar fills it on the first insert.
''' Loading runs cargarProyecto, then cargarPartidasProyecto, then cargarTotales, then
''' calcularCosteTotal. Adding a task and invoicing save the header first, so the child dialog
''' receives a valid id. Checking chBloqueo disables editing here and in the child dialogs, and it
''' skips the save on closing.
''' </summary>
Public Class frmEditarEjecucionProyecto
    ''' <summary>
    ''' Starts at 8 and is replaced on Load by the company setting of the same name.
    ''' </summary>
    Friend jornadaLaboral As Decimal = 8
    ''' <summary>
    ''' Binds the combo to the shared activity table, which shows "actividad" and keeps "id". It
    ''' then preselects the given id, which works only once the binding exists.
    ''' </summary>
    Friend Sub cargarActividades(ByVal actividad As Integer)
        Dim dtActividades As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = dtActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        txtActividad.SelectedValue = actividad
    End Sub
    ''' <summary>
    ''' Proposes the next number within the year shown in lbejercicio. The highest non-deleted
    ''' number dated in that year is taken plus one, so a maximum of 41 gives 42. With no rows MAX
    ''' is NULL and numbering starts at 1.
    ''' </summary>
    Friend Sub numeroProyecto()
        Dim numeroIni = 1

        ' lbejercicio holds "/yyyy", so removing the slash leaves the year as an integer.
        Dim año = CInt(lbejercicio.Text.Replace("/", ""))
        Dim rw = consultar("SELECT MAX(numero) FROM pyt_ejecucion_proyectos WHERE fecha BETWEEN '" & año & "-01-01' AND '" & año & "-12-31' AND papelera=False", bdEmpresaServer).Rows(0)
        If Not IsDBNull(rw(0)) Then
            numeroIni = rw(0) + 1
        End If
        txtNumero.Text = numeroIni
    End Sub

    Private Sub btnAñadirPartida_Click(sender As Object, e As EventArgs) Handles btnAñadirPartida.Click
        ' Tasks belong to a stored header, so a client is required before gravar can insert it and
        ' set lbid.
        If lbIdCliente.Text = "" Then
            MsgBox("Debe seleccionar el cliente antes de añadir tareas", vbInformation, "Aviso")
            Exit Sub
        End If
        gravar()
        With frmEjecucionProyectoEditarTarea
            .lbIdProyecto.Text = lbid.Text
            ' txtFecha holds "dd/MM" and lbejercicio "/yyyy", so joining them gives a full date.
            Dim fecha = CDate(txtFecha.Text & lbejercicio.Text)
            ' Subitem 3 is the task end date. The proposed start moves to the day after the latest
            ' end among tasks that end on or after the header date, otherwise it stays on the
            ' header date.
            For i = 0 To lvListado.Items.Count - 1
                Dim fechaNew = CDate(lvListado.Items(i).SubItems.Item(3).Text)
                If fecha <= fechaNew Then
                    fecha = fechaNew.AddDays(1)
                End If
            Next
            .txtFechaIncio.Text = fecha.ToShortDateString
            ' A new task starts as a one-day span, matching the duration of 1.
            .txtFechaFin.Text = fecha.AddDays(1).ToShortDateString
            .udDuracion.Value = 1
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Saves nothing without a client. It inserts when lbid is empty and otherwise updates the row
    ''' whose id is lbid.
    ''' </summary>
    Private Sub gravar()
        If lbIdCliente.Text = "" Then Exit Sub
        Dim fecha As String = formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text))
        Dim numero As Integer = txtNumero.Text
        ' When the start or end boxes are empty, both fall back to the header date.
        Dim inicio As String = fecha
        If txtFechaInicio.Text <> "" Then inicio = formatoFechaDb(CDate(txtFechaInicio.Text))
        Dim fin As String = fecha
        If txtFechaFin.Text <> "" Then fin = formatoFechaHoraDb(CDate(txtFechaFin.Text))
        ' Single quotes are doubled so the name fits inside the SQL string literal.
        Dim nombre As String = txtNombre.Text.Replace("'", "''")
        Dim actividad As Integer = txtActividad.SelectedValue

        ' The sincronizado column receives the current timestamp on every save.
        Dim fechaAhora = formatoFechaHoraDb(Date.Now)
        If lbid.Text = "" Then
            execSql("INSERT INTO pyt_ejecucion_proyectos (fecha, numero, inicio, fin, idCliente, nombre,  idactividad, sincronizado) VALUES ('" & fecha & "', " & numero & ", '" & inicio & "', '" & fin & "', " & lbIdCliente.Text & ", '" & nombre & "', " & actividad & ",  '" & fechaAhora & "')", bdEmpresaServer)
            ' The new row's id is read as the table's highest id and kept in lbid, so later saves
            ' update instead of inserting again.
            lbid.Text = consultar("SELECT MAX(id) FROM pyt_ejecucion_proyectos", bdEmpresaServer).Rows(0)(0)
        Else
            execSql("UPDATE pyt_ejecucion_proyectos SET fecha='" & fecha & "', numero=" & numero & ", inicio='" & inicio & "', fin='" & fin & "', idCliente=" & lbIdCliente.Text & ", nombre='" & nombre & "', idactividad=" & actividad & ",  sincronizado='" & fechaAhora & "' WHERE id=" & lbid.Text & "", bdEmpresaServer)
        End If
    End Sub

    ''' <summary>
    ''' Reads the header together with its client and the summed indirect costs. Because the client
    ''' join is an inner join, a record whose client row is absent returns no rows and Rows(0)
    ''' throws.
    ''' </summary>
    Friend Sub cargarProyecto()
        Dim rw = consultar("SELECT pyt_ejecucion_proyectos.*, SUM(pyt_ejecucion_proyectos_GastosIndirectos.coste) gastosIndirectos, ing_clientes.id idcliente, ing_clientes.nombrecomercial nombreCliente, ing_clientes.cif cifCliente FROM pyt_ejecucion_proyectos LEFT JOIN pyt_ejecucion_proyectos_GastosIndirectos ON pyt_ejecucion_proyectos.id=pyt_ejecucion_proyectos_GastosIndirectos.idproyectoejecucion JOIN ing_clientes ON pyt_ejecucion_proyectos.idCliente=ing_clientes.id WHERE pyt_ejecucion_proyectos.id=" & lbid.Text & "", bdEmpresaServer).Rows(0)

        txtActividad.SelectedValue = rw("idactividad")
        ' The date is split into the "dd/MM" box and the "/yyyy" label, the same shape that gravar
        ' and numeroProyecto join back together.
        txtFecha.Text = Format(CDate(rw("fecha")), "dd/MM")
        lbejercicio.Text = "/" & Format(CDate(rw("fecha")), "yyyy")
        txtNumero.Text = rw("numero")
        If Not IsDBNull(rw("inicio")) Then
            txtFechaInicio.Text = rw("inicio")
        End If
        If Not IsDBNull(rw("fin")) Then
            txtFechaFin.Text = rw("fin")
        End If
        txtNombre.Text = rw("nombre")


        lbIdCliente.Text = rw("idcliente")
        txtCifCliente.Text = rw("cifCliente")
        txtNombreCliente.Text = rw("nombreCliente")
        ' With no indirect-cost rows the SUM is NULL and the box keeps its current text.
        If Not IsDBNull(rw("gastosIndirectos")) Then
            txtTotalCosteIndirecto.Text = FormatNumber(rw("gastosIndirectos"))
        End If
        ' Any nonzero idFactura shows as invoiced.
        chFacturado.Checked = If(rw("idFactura") <> 0, True, False)
        cargarPartidasProyecto()
    End Sub
    ''' <summary>
    ''' Rebuilds the task list ordered by start. The columns are id, nombre, inicio, fin, duracion,
    ''' formatted costeTotal and notas, and other methods read the id from column 0 and fin from
    ''' column 3.
    ''' </summary>
    Friend Sub cargarPartidasProyecto()

        If lbid.Text <> "" Then
            Dim dt As DataTable = consultar("SELECT * FROM pyt_ejecucion_proyectos_tareas WHERE idproyectoejecucion = " & lbid.Text & " ORDER BY inicio", bdEmpresaServer)
            lvListado.Items.Clear()
            For i = 0 To dt.Rows.Count - 1
                With dt.Rows(i)
                    ' The list was just cleared, so the new item's index equals the row index i.
                    lvListado.Items.Add(.Item("id"))
                    lvListado.Items(i).SubItems.Add(.Item("nombre"))
                    lvListado.Items(i).SubItems.Add(.Item("inicio"))
                    lvListado.Items(i).SubItems.Add(.Item("fin"))
                    lvListado.Items(i).SubItems.Add(.Item("duracion"))
                    lvListado.Items(i).SubItems.Add(FormatNumber(dt.Rows(i).Item("costeTotal")))
                    lvListado.Items(i).SubItems.Add(.Item("notas"))
                End With
            Next

            cargarTotales()
        End If
    End Sub
    Private Sub cargarTotales()
        If lbid.Text <> "" Then
            ' Aggregates over all of the project's tasks. With no tasks MIN is NULL, so only the
            ' grand total is recomputed and the date and cost boxes keep their earlier values.
            Dim rw As DataRow = consultar("SELECT MIN(inicio) fechaInicio, MAX(fin) fechaFin, SUM(costeManoObra) manoObra, SUM(costeExternos) externos, SUM(costeMateriales) materiales FROM pyt_ejecucion_proyectos_tareas WHERE idproyectoejecucion=" & lbid.Text & "", bdEmpresaServer).Rows(0)
            If IsDBNull(rw("fechaInicio")) Then
                calcularCosteTotal()
                Exit Sub
            End If
            Dim fechaInicio As Date = rw("fechaInicio")
            Dim fechaFin As Date = rw("fechaFin")
            ' Whole days from the earliest start to the latest end, so a start on the 1st and an
            ' end on the 11th give 10.
            Dim diasTotales As Integer = (fechaFin - fechaInicio).Days
            Dim costeIndirecto As Decimal
            If txtTotalCosteIndirecto.Text <> "" Then costeIndirecto = txtTotalCosteIndirecto.Text
            Dim costeManoObra As Decimal = rw("manoObra")
            Dim costeExternos As Decimal = rw("externos")
            Dim costeMateriales As Decimal = rw("materiales")

            txtFechaInicio.Text = fechaInicio.ToShortDateString
            txtFechaFin.Text = fechaFin.ToShortDateString
            ' Setting the value from code does not restart the timer, because udDias_ValueChanged
            ' reacts only while the control has focus.
            udDias.Value = diasTotales
            txtTotalCosteManoObra.Text = FormatNumber(costeManoObra)
            txtTotalCosteExternos.Text = FormatNumber(costeExternos)
            txtTotalCosteMateriales.Text = FormatNumber(costeMateriales)

            calcularCosteTotal()
        End If
    End Sub
    ''' <summary>
    ''' Adds the four cost boxes into the grand total.
    ''' </summary>
    Private Sub calcularCosteTotal()
        Dim costeIndirecto As Decimal
        ' An empty box, or one not yet holding a number, counts as 0.
        If IsNumeric(txtTotalCosteIndirecto.Text) Then costeIndirecto = txtTotalCosteIndirecto.Text
        Dim costeManoObra As Decimal
        ' These boxes are filled by FormatNumber, so only emptiness is checked before converting.
        If txtTotalCosteManoObra.Text <> "" Then costeManoObra = txtTotalCosteManoObra.Text
        Dim costeExternos As Decimal
        If txtTotalCosteExternos.Text <> "" Then costeExternos = txtTotalCosteExternos.Text
        Dim costeMateriales As Decimal
        If txtTotalCosteMateriales.Text <> "" Then costeMateriales = txtTotalCosteMateriales.Text
        Dim total = costeIndirecto + costeManoObra + costeExternos + costeMateriales
        txtTotalCosteTotal.Text = FormatNumber(total)


    End Sub

    Private Sub btnModificarPartida_Click(sender As Object, e As EventArgs) Handles btnModificarPartida.Click
        modificarPartida()
    End Sub
    ''' <summary>
    ''' Opens the task editor on the selected task, using the id from column 0. When chBloqueo is
    ''' checked, every editing control there is disabled and its accept button hidden, so the dialog
    ''' only shows the task. After the dialog closes, the list and totals are reloaded to reflect
    ''' any edits.
    ''' </summary>
    Private Sub modificarPartida()
        If lvListado.SelectedItems.Count <> 0 Then
            Dim id = lvListado.SelectedIndices(0)
            With frmEjecucionProyectoEditarTarea
                .lbid.Text = lvListado.Items(id).Text
                .cargarTarea()

                If chBloqueo.Checked Then
                    .txtNombre.Enabled = False
                    .txtDescripcion.Enabled = False
                    .txtFechaIncio.Enabled = False
                    .txtFechaFin.Enabled = False
                    .udDuracion.Enabled = False
                    .btnAñadirTrabajador.Enabled = False
                    .btnModificarTrabajador.Enabled = False
                    .btnEliminarTrabajador.Enabled = False
                    .lvManoObra.Enabled = False
                    .btnAñadirExterno.Enabled = False
                    .btnModificarExterno.Enabled = False
                    .btnEliminarExterno.Enabled = False
                    .lvExterno.Enabled = False
                    .btnAñadirMaterial.Enabled = False
                    .btnModificarMaterial.Enabled = False
                    .btnEliminarMaterial.Enabled = False
                    .lvMaterial.Enabled = False
                    .txtNotas.Enabled = False
                    .txtTotalCosteMObra.Enabled = False
                    .txtTotalCosteExternos.Enabled = False
                    .txtTotalCosteMateriales.Enabled = False
                    .txtTotalCostes.Enabled = False

                    .btnAceptar.Visible = False
                End If

                .ShowDialog()
            End With
            cargarPartidasProyecto()
        End If
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarPartida()
    End Sub

    ''' <summary>
    ''' Refreshes the grand total on each keystroke while the indirect cost is typed.
    ''' </summary>
    Private Sub txtTotalCosteIndirecto_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTotalCosteIndirecto.KeyUp
        calcularCosteTotal()
    End Sub

    ''' <summary>
    ''' The indirect-cost dialog receives the project id and the current day count, and the same
    ''' lock rules apply to it as to the task editor.
    ''' </summary>
    Private Sub btnBuscarGastoIndirecto_Click(sender As Object, e As EventArgs) Handles btnBuscarGastoIndirecto.Click
        With frmEjecucionGastosIndirectos
            .lbIdProyecto.Text = lbid.Text
            .udDias.Value = udDias.Value
            .cargarDatos()

            If chBloqueo.Checked Then
                .udDias.Enabled = False
                .btnAñadir.Enabled = False
                .btnModificar.Enabled = False
                .btnEliminar.Enabled = False
                .btnGenerarGastos.Enabled = False
                .lvGastos.Enabled = False
                .btnAceptar.Visible = False
            End If

            .ShowDialog()
        End With
        ' Only the grand total is recomputed after the dialog closes.
        calcularCosteTotal()
    End Sub

    ''' <summary>
    ''' Unless locked, closing saves the header and calls inventario. Disposing makes the next use
    ''' of the default form instance start empty.
    ''' </summary>
    Private Sub frmEditarProyecto_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not chBloqueo.Checked Then
            gravar()
            inventario("proyecto")
        End If
        Me.Dispose()
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click

    End Sub

    ''' <summary>
    ''' Only changes made by the user restart the timer. Restarting on each change means a run of
    ''' quick clicks yields one recalculation after the last one.
    ''' </summary>
    Private Sub udDias_ValueChanged(sender As Object, e As EventArgs) Handles udDias.ValueChanged
        If udDias.Focused Then
            tmBusqueda.Stop()
            tmBusqueda.Start()
        End If
    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        ' The timer stops itself, so it fires once per burst of changes.
        tmBusqueda.Stop()
        calcularFechaFin()
        recalcularGatosIndirectos()
    End Sub

    ''' <summary>
    ''' Recomputes each prorated indirect cost from the current day count, then reloads the summed
    ''' total.
    ''' </summary>
    Private Sub recalcularGatosIndirectos()
        If lbid.Text <> "" Then
            Dim dt As DataTable = consultar("SELECT * FROM pyt_ejecucion_proyectos_GastosIndirectos WHERE idproyectoejecucion =" & lbid.Text & " And prorrateo=True", bdEmpresaServer)

            Dim dias As Decimal = udDias.Value

            For i = 0 To dt.Rows.Count - 1
                Dim id As Integer = dt.Rows(i).Item("id")
                Dim total As Decimal = dt.Rows(i).Item("total")
                Dim afeccion As Decimal = dt.Rows(i).Item("afeccion")

                ' Daily cost is the total times the afeccion percentage, spread over 30 days. For
                ' example, total 600 at 50 gives 600 × 50 / 100 / 30 = 10 a day, and 12 days then
                ' cost 120.
                Dim mensualidad = total * afeccion / 100 / 30

                Dim costeTotal = mensualidad * dias

                execSql("UPDATE pyt_ejecucion_proyectos_GastosIndirectos SET coste='" & formatoDecimalDb(costeTotal) & "' WHERE id=" & id & "", bdEmpresaServer)
            Next

            ' The re-sum covers all of the project's indirect costs, prorated or not. With none,
            ' the NULL sum clears the box.
            Dim rw As DataRow = consultar("SELECT SUM(coste) totalCoste FROM pyt_ejecucion_proyectos_GastosIndirectos WHERE idproyectoejecucion =" & lbid.Text & "", bdEmpresaServer).Rows(0)

            txtTotalCosteIndirecto.Text = If(IsDBNull(rw("totalCoste")), "", FormatNumber(rw("totalCoste")))

            calcularCosteTotal()
        End If
    End Sub
    ''' <summary>
    ''' The end date is the start plus udDias days, so a start plus 10 days gives an end 10 days
    ''' later. It does nothing while there is no start date.
    ''' </summary>
    Friend Sub calcularFechaFin()
        If txtFechaInicio.Text = "" Then Exit Sub
        Dim fechaInicio As Date = txtFechaInicio.Text

        Dim fechaFin As Date = fechaInicio.AddDays(udDias.Value)

        txtFechaFin.Text = fechaFin.ToShortDateString
    End Sub
    ''' <summary>
    ''' Turns header editing off or on. The checkbox itself is shown only while it is checked.
    ''' </summary>
    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        If chBloqueo.Checked Then
            txtActividad.Enabled = False
            txtNumero.Enabled = False
            txtFecha.Enabled = False
            txtNombre.Enabled = False
            btnAñadirPartida.Enabled = False
            btnEliminarPartida.Enabled = False
            udDias.Enabled = False
            txtTotalCosteIndirecto.Enabled = False
            gbCliente.Enabled = False
            lvListado.BackColor = SystemColors.Control
            chBloqueo.Visible = True
        Else
            txtActividad.Enabled = True
            txtNumero.Enabled = True
            txtFecha.Enabled = True
            txtNombre.Enabled = True
            btnAñadirPartida.Enabled = True
            btnEliminarPartida.Enabled = True
            udDias.Enabled = True
            txtTotalCosteIndirecto.Enabled = True
            gbCliente.Enabled = True
            lvListado.BackColor = SystemColors.Window
            chBloqueo.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Runs only on a user click and writes idFactura straight away. Unchecking asks for
    ''' confirmation, and answering No restores the check.
    ''' </summary>
    Private Sub chFacturado_Click(sender As Object, e As EventArgs) Handles chFacturado.Click

        If chFacturado.Checked Then
            execSql("UPDATE pyt_ejecucion_proyectos SET idFactura=9999999 WHERE id=" & lbid.Text & "", bdEmpresaServer)
        Else
            If MsgBox("¿Seguro que quieres quitar la asignacion a la factura?", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "Aviso") = vbYes Then
                execSql("UPDATE pyt_ejecucion_proyectos SET idFactura=0 WHERE id=" & lbid.Text & "", bdEmpresaServer)
            Else
                ' Setting Checked from code raises CheckedChanged but not Click, so this does not
                ' write to the database again.
                chFacturado.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Text and colour follow the state, including when cargarProyecto sets it.
    ''' </summary>
    Private Sub chFacturado_CheckedChanged(sender As Object, e As EventArgs) Handles chFacturado.CheckedChanged

        If chFacturado.Checked Then
            chFacturado.ForeColor = Color.Lime
            chFacturado.Text = "Facturado"
        Else
            chFacturado.ForeColor = Color.White
            chFacturado.Text = "Pte de facturar"
        End If
    End Sub

    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        buscarCliente()
    End Sub
    ''' <summary>
    ''' Opens the client list as a modal dialog, with lbDestino naming this form as the destination.
    ''' </summary>
    Private Sub buscarCliente()
        With frmListadoClientes
            .lbDestino.Text = "editarEjecucionProyecto"
            .ShowDialog()
        End With
    End Sub
    Private Sub frmEditarEjecucionProyecto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Reads the working-day length from the company row when the form opens.
        jornadaLaboral = RWEMPRESA("jornadaLaboral")
    End Sub

    ''' <summary>
    ''' Saves first so the invoice dialog receives a stored id, together with the client, the name
    ''' and the activity.
    ''' </summary>
    Private Sub btnFacturar_Click(sender As Object, e As EventArgs) Handles btnFacturar.Click
        gravar()
        With frmEjecucionProyectoFactura
            .cargarActividades(txtActividad.SelectedValue)
            .lbIdEjecucion.Text = lbid.Text
            .lbidcliente.Text = lbIdCliente.Text
            .txtObra.Text = txtNombre.Text
            .cargarCliente(True)
            .ShowDialog()
        End With

    End Sub
    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged

    End Sub
End Class
