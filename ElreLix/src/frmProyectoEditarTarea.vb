' Edits one project task: it loads the task row and its labour, external and material child rows
' from the company database, shows each child set in its own list view, and saves everything back
' when Accept is pressed. Most control events are handed to modTareaTrabajador, modTareaMaterial
' or modTareaExternos, which act on this form's controls. The labels lbid (task id; empty means a
' new task) and lbIdProyecto hold the state that loading and saving share. Saving writes the task
' row first and then replaces every child row from the list views. The list column order in
' cargarTarea must therefore match the sub-item indexes the save methods read.
Imports ElreLix.modFunciones_comunes

Public Class frmProyectoEditarTarea
    Private Sub btnAñadirTrabajador_Click(sender As Object, e As EventArgs) Handles btnAñadirTrabajador.Click
        modTareaTrabajador.btnAñadirTrabajador_Click()
    End Sub

    Private Sub btnModificarTrabajador_Click(sender As Object, e As EventArgs) Handles btnModificarTrabajador.Click
        modTareaTrabajador.btnModificarTrabajador_Click()

    End Sub

    Private Sub btnCancelarTrabajdor_Click(sender As Object, e As EventArgs) Handles btnCancelarTrabajdor.Click
        modTareaTrabajador.btnCancelarTrabajdor_Click()

    End Sub

    Private Sub btnBuscarTrajador_Click(sender As Object, e As EventArgs) Handles btnBuscarTrajador.Click
        modTareaTrabajador.btnBuscarTrajador_Click()

    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired only to the units box; the price box's TextChanged
    ''' goes to txtPrecioTrabajador_TextChanged further down.
    ''' </summary>
    Private Sub txtUdsPrecioTrabajador_TextChanged(sender As Object, e As EventArgs) Handles txtUdsTrabajador.TextChanged
        modTareaTrabajador.txtUdsPrecioTrabajador_TextChanged()

    End Sub

    Private Sub btnAceptarTrabajdor_Click(sender As Object, e As EventArgs) Handles btnAceptarTrabajdor.Click
        modTareaTrabajador.btnAceptarTrabajdor_Click()

    End Sub

    Private Sub lvManoObra_DoubleClick(sender As Object, e As EventArgs) Handles lvManoObra.DoubleClick
        modTareaTrabajador.lvManoObra_DoubleClick()
    End Sub

    ''' <summary>
    ''' One handler serves both the units and the price box, and passes e on so the module can
    ''' change KeyChar or Handled for either box.
    ''' </summary>
    Private Sub txtUdsPrecioTrabajador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtUdsTrabajador.KeyPress, txtPrecioTrabajador.KeyPress
        modTareaTrabajador.txtUdsPrecioTrabajador_KeyPress(e)
    End Sub

    Private Sub btnEliminarTrabajador_Click(sender As Object, e As EventArgs) Handles btnEliminarTrabajador.Click
        modTareaTrabajador.btnEliminarTrabajador_Click()
    End Sub

    Private Sub txtUdsTrabajador_GotFocus(sender As Object, e As EventArgs) Handles txtUdsTrabajador.GotFocus
        modTareaTrabajador.txtUdsTrabajador_GotFocus()

    End Sub

    Private Sub btnAñadirMaterial_Click(sender As Object, e As EventArgs) Handles btnAñadirMaterial.Click
        modTareaMaterial.btnAñadirMaterial_Click()

    End Sub

    Private Sub btnModificarMaterial_Click(sender As Object, e As EventArgs) Handles btnModificarMaterial.Click
        modTareaMaterial.btnModificarMaterial_Click()

    End Sub

    Private Sub btnEliminarMaterial_Click(sender As Object, e As EventArgs) Handles btnEliminarMaterial.Click
        modTareaMaterial.btnEliminarMaterial_Click()

    End Sub

    Private Sub btnCancelarMaterial_Click(sender As Object, e As EventArgs) Handles btnCancelarMaterial.Click
        modTareaMaterial.btnCancelarMaterial_Click()

    End Sub

    Private Sub btnAceptarMaterial_Click(sender As Object, e As EventArgs) Handles btnAceptarMaterial.Click
        modTareaMaterial.btnAceptarMaterial_Click()

    End Sub

    Private Sub btnBucarMaterial_Click(sender As Object, e As EventArgs) Handles btnBucarMaterial.Click
        modTareaMaterial.btnBucarMaterial_Click()

    End Sub


    Private Sub txtUdsPrecioMaterial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtUdsMaterial.KeyPress, txtPrecioMaterial.KeyPress
        modTareaMaterial.txtUdsPrecioMaterial_KeyPress(e)
    End Sub

    ''' <summary>
    ''' The timer's Tick is handled only by the material module.
    ''' </summary>
    Private Sub tm_Tick(sender As Object, e As EventArgs) Handles tm.Tick
        modTareaMaterial.tm_Tick()
    End Sub

    Private Sub txtReferenciaMaterial_KeyUp(sender As Object, e As KeyEventArgs) Handles txtReferenciaMaterial.KeyUp
        modTareaMaterial.txtReferenciaMaterial_KeyUp()
    End Sub

    Private Sub lvMaterial_DoubleClick(sender As Object, e As EventArgs) Handles lvMaterial.DoubleClick
        modTareaMaterial.lvMaterial_DoubleClick()

    End Sub

    Private Sub txtUdsPrecioMaterial_KeyUp(sender As Object, e As KeyEventArgs) Handles txtUdsMaterial.KeyUp, txtPrecioMaterial.KeyUp
        modTareaMaterial.txtUdsPrecioMaterial_KeyUp()

    End Sub

    ''' <summary>
    ''' A typed "." is swallowed and a "," is sent to the focused box instead. That comma comes back
    ''' through this handler and is allowed by the filter below.
    ''' </summary>
    Private Sub TxtTotalCosteMaterialesMObra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTotalCosteMObra.KeyPress, txtTotalCosteMateriales.KeyPress, txtTotalCostes.KeyPress, txtTotalCosteExternos.KeyPress
        Select Case e.KeyChar
            Case "."
                e.Handled = True
                SendKeys.Send(",")
        End Select

        ' InStr returns 0 when the key is not in the allowed set of digits, ".", ",", "-" and
        ' backspace (Chr(8)). Such a key is replaced by Chr(0), so nothing is inserted. For
        ' example, "a" gives 0 and is dropped, while "5" gives 6 and is kept. A "." still passes
        ' this check, but Handled was already set for it above.
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Any change to a subtotal box recomputes the grand total. txtTotalCostes is not in this list,
    ''' so writing the total does not trigger this handler again.
    ''' </summary>
    Private Sub TxtTotalCosteMObraExternoMaterial_TextChanged(sender As Object, e As EventArgs) Handles txtTotalCosteMObra.TextChanged, txtTotalCosteExternos.TextChanged, txtTotalCosteMateriales.TextChanged, txtTotalCosteExternos.TextChanged
        calcularCosteTotal()
    End Sub

    ''' <summary>
    ''' Fills the form from the database for the task whose id is in lbid. lbid must hold an
    ''' integer, and Rows(0) throws if no task has that id. The list views are appended to, not
    ''' cleared, so they must be empty when this runs.
    ''' </summary>
    Friend Sub cargarTarea()
        Dim idTarea As Integer = lbid.Text
        Dim registro As DataRow = consultar("SELECT * FROM pyt_proyectos_tareas WHERE id = " & idTarea & "", bdEmpresaServer).Rows(0)
        ' The inner join to rrhh_obreros adds an "obrero" column with the full name built from
        ' three parts. Labour rows whose worker has no match in rrhh_obreros are not returned.
        Dim tablaManoObra As DataTable = consultar("SELECT pyt_proyectos_tareas_manoObra.*, CONCAT(rrhh_obreros.nombre,' ', rrhh_obreros.apellido1,' ', rrhh_obreros.apellido2) obrero FROM pyt_proyectos_tareas_manoObra JOIN rrhh_obreros ON pyt_proyectos_tareas_manoObra.idObrero=rrhh_obreros.id WHERE pyt_proyectos_tareas_manoObra.idProyectoTarea=" & idTarea & "", bdEmpresaServer)
        Dim tablaExternos As DataTable = consultar("SELECT * FROM pyt_proyectos_tareas_externos WHERE idProyectoTarea = " & idTarea & "", bdEmpresaServer)
        Dim tablaMaterial As DataTable = consultar("SELECT * FROM pyt_proyectos_tareas_Materiales WHERE idProyectoTarea =" & idTarea & "", bdEmpresaServer)

        ' lbIdProyecto is where gravarTarea later reads the project id from.
        lbIdProyecto.Text = registro!idProyecto
        txtNombre.Text = registro!nombre
        If Not IsDBNull(registro!descripcion) Then
            txtDescripcion.Text = registro!descripcion
        End If
        txtFechaIncio.Text = registro!inicio
        txtFechaFin.Text = registro!fin
        ' Setting Value raises udDuracion_ValueChanged, but that handler only acts when the
        ' control has focus, so the loaded end date is not rewritten.
        udDuracion.Value = registro!duracion
        txtNotas.Text = registro!notas

        ' Cargamos la mano de obra;
        Dim costeManoObra As Decimal = 0
        ' Labour columns are: Text = idObrero, then sub-items 1 name, 2 uds, 3 precio, 4 total.
        ' gravarTareasManoObra reads these same indexes. Items(i) addresses the item just added
        ' only because the list started empty.
        For i = 0 To tablaManoObra.Rows.Count - 1
            lvManoObra.Items.Add(tablaManoObra.Rows.Item(i).Item("idObrero"))

            lvManoObra.Items(i).SubItems.Add(tablaManoObra.Rows.Item(i).Item("obrero"))

            lvManoObra.Items(i).SubItems.Add(FormatNumber(tablaManoObra.Rows.Item(i).Item("uds")))
            lvManoObra.Items(i).SubItems.Add(FormatNumber(tablaManoObra.Rows.Item(i).Item("precio")))
            ' The line total comes from the stored column and is not recomputed as uds × precio.
            ' The stored values are also what the subtotal sums.
            Dim total As Decimal = tablaManoObra.Rows.Item(i).Item("total")
            lvManoObra.Items(i).SubItems.Add(FormatNumber(total))
            costeManoObra += total
        Next
        ' Cargamos los externos
        Dim costeExternos As Decimal = 0
        ' External columns are: Text = row id, then 1 referencia, 2 uds, 3 precio, 4 total,
        ' matching the indexes in gravarTareasExternos. The row id is not read back when saving.
        For i = 0 To tablaExternos.Rows.Count - 1
            lvExterno.Items.Add(tablaExternos.Rows.Item(i).Item("id"))
            lvExterno.Items(i).SubItems.Add(tablaExternos.Rows.Item(i).Item("referencia"))

            lvExterno.Items(i).SubItems.Add(FormatNumber(tablaExternos.Rows.Item(i).Item("uds")))
            lvExterno.Items(i).SubItems.Add(FormatNumber(tablaExternos.Rows.Item(i).Item("precio")))
            Dim total As Decimal = tablaExternos.Rows.Item(i).Item("total")
            lvExterno.Items(i).SubItems.Add(FormatNumber(total))
            costeExternos += total
        Next
        ' Cargamos los materiales
        Dim costeMateriales As Decimal = 0
        ' Material columns are: Text = row id, then 1 referencia, 2 concepto, 3 uds, 4 precio, 5
        ' total, matching gravarTareasMateriales.
        For i = 0 To tablaMaterial.Rows.Count - 1
            lvMaterial.Items.Add(tablaMaterial.Rows.Item(i).Item("id"))
            lvMaterial.Items(i).SubItems.Add(tablaMaterial.Rows.Item(i).Item("referencia"))

            lvMaterial.Items(i).SubItems.Add(tablaMaterial.Rows.Item(i).Item("concepto"))
            lvMaterial.Items(i).SubItems.Add(FormatNumber(tablaMaterial.Rows.Item(i).Item("uds")))
            lvMaterial.Items(i).SubItems.Add(FormatNumber(tablaMaterial.Rows.Item(i).Item("precio")))
            Dim total As Decimal = tablaMaterial.Rows.Item(i).Item("total")
            lvMaterial.Items(i).SubItems.Add(FormatNumber(total))
            costeMateriales += total
        Next
        ' Each assignment fires the subtotal TextChanged handler, so txtTotalCostes is filled as a
        ' side effect of these three lines.
        txtTotalCosteMObra.Text = FormatNumber(costeManoObra)
        txtTotalCosteExternos.Text = FormatNumber(costeExternos)
        txtTotalCosteMateriales.Text = FormatNumber(costeMateriales)
    End Sub
    ''' <summary>
    ''' Adds the three subtotal boxes into txtTotalCostes. A box that is empty or not numeric counts
    ''' as 0, so "100", "" and "50" give 150. The text is converted to Decimal with the current
    ''' culture.
    ''' </summary>
    Private Sub calcularCosteTotal()
        Dim mObra As Decimal
        If IsNumeric(txtTotalCosteMObra.Text) Then mObra = txtTotalCosteMObra.Text
        Dim externo As Decimal
        If IsNumeric(txtTotalCosteExternos.Text) Then externo = txtTotalCosteExternos.Text
        Dim materiales As Decimal
        If IsNumeric(txtTotalCosteMateriales.Text) Then materiales = txtTotalCosteMateriales.Text
        Dim total As Decimal = mObra + externo + materiales
        txtTotalCostes.Text = FormatNumber(total)

    End Sub
    Private Sub btnAñadirExterno_Click(sender As Object, e As EventArgs) Handles btnAñadirExterno.Click
        modTareaExternos.btnAñadirExterno_Click()

    End Sub

    Private Sub btnModificarExterno_Click(sender As Object, e As EventArgs) Handles btnModificarExterno.Click
        modTareaExternos.btnModificarExterno_Click()

    End Sub

    Private Sub btnEliminarExterno_Click(sender As Object, e As EventArgs) Handles btnEliminarExterno.Click
        modTareaExternos.btnEliminarExterno_Click()
    End Sub

    Private Sub btnCancelarExterno_Click(sender As Object, e As EventArgs) Handles btnCancelarExterno.Click
        modTareaExternos.btnCancelarExterno_Click()

    End Sub

    Private Sub btnAceptarExterno_Click(sender As Object, e As EventArgs) Handles btnAceptarExterno.Click

        modTareaExternos.btnAceptarExterno_Click()
    End Sub

    Private Sub txtUdPrecioExterno_KeyUp(sender As Object, e As KeyEventArgs) Handles txtUdExterno.KeyUp, txtPrecioExterno.KeyUp
        modTareaExternos.txtUdPrecioExterno_KeyUp()


    End Sub

    Private Sub txtUdExterno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtUdExterno.KeyPress, txtPrecioExterno.KeyPress
        modTareaExternos.txtUdExterno_KeyPress(e)

    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        gravarTarea()
    End Sub
    ''' <summary>
    ''' Escapes text for use inside a single-quoted SQL literal. Backslashes are doubled first, then
    ''' single quotes, so it's a\b becomes it''s a\\b.
    ''' </summary>
    Private Function textoSql(texto As String) As String
        Return Replace(Replace(texto, "\", "\\"), "'", "''")
    End Function
    ''' <summary>
    ''' Saves the task. It inserts when lbid is empty and updates otherwise; in both cases all three
    ''' child tables are rewritten afterwards.
    ''' </summary>
    Private Sub gravarTarea()
        ' The name is the only field checked before saving.
        If txtNombre.Text = "" Then
            MsgBox("Debe poner el nombre de la tarea", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        ' lbIdProyecto must hold an integer here, either from cargarTarea or set before the form
        ' is used for a new task.
        Dim idProyecto As Integer = lbIdProyecto.Text
        Dim nombre As String = textoSql(txtNombre.Text)
        Dim descripcion As String = textoSql(txtDescripcion.Text)
        Dim inicio As String = formatoFechaDb(txtFechaIncio.Text)
        Dim fin As String = formatoFechaDb(txtFechaFin.Text)
        Dim duracion As Integer = udDuracion.Value
        ' The subtotal boxes hold FormatNumber text, so formatoDecimalDb converts them to the
        ' database form. They are then quoted in the statement.
        Dim costeManoObra As String = formatoDecimalDb(txtTotalCosteMObra.Text)
        Dim costeExternos As String = formatoDecimalDb(txtTotalCosteExternos.Text)
        Dim costeMateriales As String = formatoDecimalDb(txtTotalCosteMateriales.Text)
        Dim costeTotal As String = formatoDecimalDb(txtTotalCostes.Text)
        Dim notas As String = textoSql(txtNotas.Text)
        If lbid.Text = "" Then

            ' The insert and SELECT LAST_INSERT_ID() run in one call. The new id is written into
            ' lbid before the child saves run, because each of them reads the task id from lbid.
            lbid.Text = consultar("INSERT INTO pyt_proyectos_tareas (idProyecto, nombre, descripcion, inicio, fin, duracion, costeManoObra, costeExternos, costeMateriales, costeTotal, notas) VALUES (" & idProyecto & ", '" & nombre & "',  '" & descripcion & "', '" & inicio & "', '" & fin & "', " & duracion & ", '" & costeManoObra & "', '" & costeExternos & "', '" & costeMateriales & "', '" & costeTotal & "', '" & notas & "'); SELECT LAST_INSERT_ID()", bdEmpresaServer).Rows(0)(0)
            gravarTareasManoObra()
            gravarTareasExternos()
            gravarTareasMateriales()
            ' After an insert, the parent form's list is refreshed and the form is reset for
            ' another task instead of closing. limpiar does not clear lbIdProyecto, so the next
            ' task goes to the same project.
            frmEditarProyecto.cargarPartidasProyecto()
            limpiar()
            txtNombre.Select()
        Else

            execSql("UPDATE pyt_proyectos_tareas SET idProyecto=" & idProyecto & ", nombre='" & nombre & "', descripcion='" & descripcion & "', inicio='" & inicio & "', fin='" & fin & "', duracion=" & duracion & ", costeManoObra='" & costeManoObra & "', costeExternos='" & costeExternos & "', costeMateriales='" & costeMateriales & "', costeTotal='" & costeTotal & "', notas='" & notas & "' WHERE id=" & lbid.Text & " ", bdEmpresaServer)
            gravarTareasManoObra()
            gravarTareasExternos()
            gravarTareasMateriales()

            ' An update closes the form once the child rows are written.
            Me.Dispose()
        End If


    End Sub
    ''' <summary>
    ''' Returns the form to new-task state. Clearing lbid makes the next Accept insert rather than
    ''' update. The dates, duration, notes and lbIdProyecto are left as they are.
    ''' </summary>
    Private Sub limpiar()

        lbid.Text = ""
        txtNombre.Text = ""
        txtDescripcion.Text = ""
        ' Mano de obra
        lvManoObra.Items.Clear()
        ' Each of the three tabs gets the same reset: the row edit panel is hidden, the list is
        ' put back at Top 31 with Height 237 and enabled, and the row label and edit boxes are
        ' emptied.
        pnManoObra.Visible = False
        lvManoObra.Top = 31
        lvManoObra.Height = 237
        lvManoObra.Enabled = True


        lbFilaTrabajador.Text = ""

        lbidTrabajdor.Text = ""
        txtNombreTrabajador.Text = ""
        txtUdsTrabajador.Text = ""
        txtPrecioTrabajador.Text = ""
        txtTotalTrabajador.Text = ""
        ' Clearing a subtotal fires calcularCosteTotal. The grand total is cleared explicitly at
        ' the end anyway.
        txtTotalCosteMObra.Text = ""
        ' Externos
        lvExterno.Items.Clear()
        pnExterno.Visible = False
        lvExterno.Top = 31
        lvExterno.Height = 237
        lvExterno.Enabled = True

        lbFilaExterno.Text = ""
        txtReferenciaExterno.Text = ""

        txtUdExterno.Text = ""
        txtPrecioExterno.Text = ""
        txtTotalExterno.Text = ""

        txtTotalCosteExternos.Text = ""


        ' Materiales
        lvMaterial.Items.Clear()
        txtTotalCosteMateriales.Text = ""

        pnMaterial.Visible = False
        lvMaterial.Top = 31
        lvMaterial.Height = 237
        lvMaterial.Enabled = True
        lbFilaMaterial.Text = ""
        txtReferenciaMaterial.Text = ""
        txtConceptoMaterial.Text = ""
        txtUdsMaterial.Text = ""
        txtPrecioMaterial.Text = ""
        txtTotalMaterial.Text = ""

        txtTotalCostes.Text = ""

        ' The labour tab is selected so the next task starts there.
        TabControl1.SelectedTab = tpManoObra

    End Sub
    ''' <summary>
    ''' Replaces the task's material rows: all existing rows for lbid are deleted, then one row is
    ''' inserted per list item. An empty list leaves the task with no materials.
    ''' </summary>
    Private Sub gravarTareasMateriales()
        Dim idTarea As Integer = lbid.Text
        execSql("DELETE FROM pyt_proyectos_tareas_Materiales WHERE idProyectoTarea=" & idTarea & "", bdEmpresaServer)
        For i = 0 To lvMaterial.Items.Count - 1
            Dim referencia As String = textoSql(lvMaterial.Items.Item(i).SubItems(1).Text)
            Dim concepto As String = textoSql(lvMaterial.Items.Item(i).SubItems(2).Text)
            ' List cells hold FormatNumber display text, which formatoDecimalDb turns back into
            ' the database decimal form.
            Dim unidades As String = formatoDecimalDb(lvMaterial.Items.Item(i).SubItems(3).Text)
            Dim precio As String = formatoDecimalDb(lvMaterial.Items.Item(i).SubItems(4).Text)
            Dim total As String = formatoDecimalDb(lvMaterial.Items.Item(i).SubItems(5).Text)

            execSql("INSERT INTO pyt_proyectos_tareas_Materiales (idProyectoTarea, referencia, concepto, uds, precio, total) VALUES (" & idTarea & ", '" & referencia & "', '" & concepto & "', '" & unidades & "', '" & precio & "', '" & total & "')", bdEmpresaServer)
        Next

    End Sub
    ''' <summary>
    ''' Same delete-then-insert replacement as for materials, using the external list's four data
    ''' columns.
    ''' </summary>
    Private Sub gravarTareasExternos()
        Dim idTarea As Integer = lbid.Text
        execSql("DELETE FROM pyt_proyectos_tareas_externos WHERE idProyectoTarea=" & idTarea & "", bdEmpresaServer)
        For i = 0 To lvExterno.Items.Count - 1
            Dim referencia As String = textoSql(lvExterno.Items.Item(i).SubItems(1).Text)
            Dim unidades As String = formatoDecimalDb(lvExterno.Items.Item(i).SubItems(2).Text)
            Dim precio As String = formatoDecimalDb(lvExterno.Items.Item(i).SubItems(3).Text)
            Dim total As String = formatoDecimalDb(lvExterno.Items.Item(i).SubItems(4).Text)
            execSql("INSERT INTO pyt_proyectos_tareas_externos (idProyectoTarea, referencia, uds, precio, total) VALUES (" & idTarea & ", '" & referencia & "', '" & unidades & "', '" & precio & "', '" & total & "')", bdEmpresaServer)
        Next

    End Sub
    ''' <summary>
    ''' Same delete-then-insert replacement for labour. The worker's display name (sub-item 1) is
    ''' not stored, since loading rebuilds it from the join.
    ''' </summary>
    Private Sub gravarTareasManoObra()
        Dim idTarea As Integer = lbid.Text
        execSql("DELETE FROM pyt_proyectos_tareas_manoObra WHERE idProyectoTarea=" & idTarea & "", bdEmpresaServer)
        For i = 0 To lvManoObra.Items.Count - 1
            ' The item Text must be an integer worker id, or this conversion throws.
            Dim idObrero As Integer = lvManoObra.Items.Item(i).Text
            Dim unidades As String = formatoDecimalDb(lvManoObra.Items.Item(i).SubItems(2).Text)
            Dim precio As String = formatoDecimalDb(lvManoObra.Items.Item(i).SubItems(3).Text)
            Dim total As String = formatoDecimalDb(lvManoObra.Items.Item(i).SubItems(4).Text)
            execSql("INSERT INTO pyt_proyectos_tareas_manoObra (idProyectoTarea, idObrero, uds, precio, total) VALUES (" & idTarea & ", " & idObrero & ", '" & unidades & "', '" & precio & "', '" & total & "')", bdEmpresaServer)
        Next

    End Sub

    ''' <summary>
    ''' Closing disposes the form whether or not anything was saved.
    ''' </summary>
    Private Sub frmProyectoEditarTarea_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' The date boxes' lost-focus checks are handled by the externals module.
    ''' </summary>
    Private Sub txtFechaIncio_LostFocus(sender As Object, e As EventArgs) Handles txtFechaIncio.LostFocus
        modTareaExternos.txtFechaIncio_LostFocus()
    End Sub

    Private Sub txtFechaFin_LostFocus(sender As Object, e As EventArgs) Handles txtFechaFin.LostFocus
        modTareaExternos.txtFechaFin_LostFocus()

    End Sub

    Private Sub lvExterno_DoubleClick(sender As Object, e As EventArgs) Handles lvExterno.DoubleClick
        modTareaExternos.lvExterno_DoubleClick()

    End Sub

    ''' <summary>
    ''' The price box has its own TextChanged handler, separate from the units box handler above.
    ''' </summary>
    Private Sub txtPrecioTrabajador_TextChanged(sender As Object, e As EventArgs) Handles txtPrecioTrabajador.TextChanged
        modTareaTrabajador.txtPrecioTrabajador_TextChanged()

    End Sub

    ''' <summary>
    ''' Only a change the user makes while the control has focus recomputes the end date. Changes
    ''' made in code, such as in cargarTarea, leave txtFechaFin alone.
    ''' </summary>
    Private Sub udDuracion_ValueChanged(sender As Object, e As EventArgs) Handles udDuracion.ValueChanged
        If udDuracion.Focused AndAlso IsDate(txtFechaIncio.Text) Then
            ' IsDate guards this conversion. The end date is the start date plus the duration in
            ' days, so a duration of 5 gives the date five days after the start.
            Dim FIni As Date = txtFechaIncio.Text
            Dim FFin As Date = FIni.AddDays(udDuracion.Value)
            txtFechaFin.Text = FFin.ToShortDateString
        End If

    End Sub
End Class
