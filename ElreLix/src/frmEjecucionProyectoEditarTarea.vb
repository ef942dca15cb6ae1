''' <summary>
''' Edits one task of a project in execution: its name, description, dates, duration and notes, plus
''' three cost lists for labour, external items and materials, each with a total and a grand total.
''' The list editing itself is passed on to modEjecucionTareaTrabajador, modEjecucionTareaMaterial
''' and modEjecucionTareaExternos. This class loads, totals and saves. The label lbid is the shared
''' key: cargarTarea reads the task it names, and gravarTarea inserts when it is empty and updates
''' otherwise. After saving the task row, gravarTarea rewrites every child row from the list views,
''' so the column order of each list view must match what the loader writes and the savers read.
''' </summary>
Public Class frmEjecucionProyectoEditarTarea


    ''' <summary>
    ''' Worker events carry no logic here and are forwarded to modEjecucionTareaTrabajador, which
    ''' works on this form's controls.
    ''' </summary>
    Private Sub btnAñadirTrabajador_Click(sender As Object, e As EventArgs) Handles btnAñadirTrabajador.Click
        modEjecucionTareaTrabajador.btnAñadirTrabajador_Click()
    End Sub

    Private Sub btnModificarTrabajador_Click(sender As Object, e As EventArgs) Handles btnModificarTrabajador.Click
        modEjecucionTareaTrabajador.btnModificarTrabajador_Click()
    End Sub

    Private Sub btnCancelarTrabajdor_Click(sender As Object, e As EventArgs) Handles btnCancelarTrabajdor.Click
        modEjecucionTareaTrabajador.btnCancelarTrabajdor_Click()
    End Sub

    Private Sub btnBuscarTrajador_Click(sender As Object, e As EventArgs) Handles btnBuscarTrajador.Click
        modEjecucionTareaTrabajador.btnBuscarTrajador_Click()
    End Sub

    ''' <summary>
    ''' One handler serves both the units box and the price box, so editing either one triggers the
    ''' same module routine.
    ''' </summary>
    Private Sub txtUdsPrecioTrabajador_TextChanged(sender As Object, e As EventArgs) Handles txtPrecioTrabajador.TextChanged, txtUdsTrabajador.TextChanged
        modEjecucionTareaTrabajador.txtUdsPrecioTrabajador_TextChanged()

    End Sub

    Private Sub btnAceptarTrabajdor_Click(sender As Object, e As EventArgs) Handles btnAceptarTrabajdor.Click
        modEjecucionTareaTrabajador.btnAceptarTrabajdor_Click()
    End Sub


    Private Sub lvManoObra_DoubleClick(sender As Object, e As EventArgs) Handles lvManoObra.DoubleClick
        modEjecucionTareaTrabajador.lvManoObra_DoubleClick()
    End Sub

    ''' <summary>
    ''' The event args are passed on so the module can change or cancel the typed key for both
    ''' boxes.
    ''' </summary>
    Private Sub txtUdsPrecioTrabajador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPrecioTrabajador.KeyPress, txtUdsTrabajador.KeyPress
        modEjecucionTareaTrabajador.txtUdsPrecioTrabajador_KeyPress(e)
    End Sub

    Private Sub btnEliminarTrabajador_Click(sender As Object, e As EventArgs) Handles btnEliminarTrabajador.Click
        modEjecucionTareaTrabajador.btnEliminarTrabajador_Click()
    End Sub

    Private Sub txtUdsTrabajador_GotFocus(sender As Object, e As EventArgs) Handles txtUdsTrabajador.GotFocus
        modEjecucionTareaTrabajador.txtUdsTrabajador_GotFocus()
    End Sub


#Region "MATERIALES"
    ''' <summary>
    ''' Material events are forwarded to modEjecucionTareaMaterial in the same way as the worker
    ''' events.
    ''' </summary>
    Private Sub btnAñadirMaterial_Click(sender As Object, e As EventArgs) Handles btnAñadirMaterial.Click
        modEjecucionTareaMaterial.btnAñadirMaterial_Click()
    End Sub

    Private Sub btnModificarMaterial_Click(sender As Object, e As EventArgs) Handles btnModificarMaterial.Click
        modEjecucionTareaMaterial.btnModificarMaterial_Click()
    End Sub

    Private Sub btnEliminarMaterial_Click(sender As Object, e As EventArgs) Handles btnEliminarMaterial.Click
        modEjecucionTareaMaterial.btnEliminarMaterial_Click()
    End Sub

    Private Sub btnCancelarMaterial_Click(sender As Object, e As EventArgs) Handles btnCancelarMaterial.Click
        modEjecucionTareaMaterial.btnCancelarMaterial_Click()
    End Sub

    Private Sub btnAceptarMaterial_Click(sender As Object, e As EventArgs) Handles btnAceptarMaterial.Click
        modEjecucionTareaMaterial.btnAceptarMaterial_Click()
    End Sub

    Private Sub btnBucarMaterial_Click(sender As Object, e As EventArgs) Handles btnBucarMaterial.Click
        modEjecucionTareaMaterial.btnBucarMaterial_Click()
    End Sub


    Private Sub txtUdsPrecioMaterial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtUdsMaterial.KeyPress, txtPrecioMaterial.KeyPress
        modEjecucionTareaMaterial.txtUdsPrecioMaterial_KeyPress(e)
    End Sub

    ''' <summary>
    ''' The timer tick is handled entirely by the materials module, which decides what the timer is
    ''' used for.
    ''' </summary>
    Private Sub tm_Tick(sender As Object, e As EventArgs) Handles tm.Tick
        modEjecucionTareaMaterial.tm_Tick()
    End Sub

    Private Sub txtReferenciaMaterial_KeyUp(sender As Object, e As KeyEventArgs) Handles txtReferenciaMaterial.KeyUp
        modEjecucionTareaMaterial.txtReferenciaMaterial_KeyUp()
    End Sub

    Private Sub lvMaterial_DoubleClick(sender As Object, e As EventArgs) Handles lvMaterial.DoubleClick
        modEjecucionTareaMaterial.lvMaterial_DoubleClick()
    End Sub

    Private Sub txtUdsPrecioMaterial_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPrecioMaterial.KeyUp, txtUdsMaterial.KeyUp
        modEjecucionTareaMaterial.txtUdsPrecioMaterial_KeyUp()
    End Sub

#End Region

    ''' <summary>
    ''' Filters typing in the four cost boxes to digits, comma, period, minus and backspace
    ''' (Chr(8)).
    ''' </summary>
    Private Sub TxtTotalCosteMaterialesMObra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTotalCosteMObra.KeyPress, txtTotalCosteExternos.KeyPress, txtTotalCosteMateriales.KeyPress, txtTotalCostes.KeyPress
        ' A typed period is swallowed and a comma is sent in its place, so either key produces a
        ' comma as the decimal mark.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        ' InStr returns 0 when the key is not in the allowed set. CChar of an empty string gives
        ' character zero, which the text box does not insert. A period passes this test but was
        ' already marked Handled above.
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = CChar("")
        End If
    End Sub
    ''' <summary>
    ''' Any change to a partial total, whether typed, loaded or cleared, recomputes the grand total
    ''' straight away.
    ''' </summary>
    Private Sub TxtTotalCosteMObraExternoMaterial_TextChanged(sender As Object, e As EventArgs) Handles txtTotalCosteMObra.TextChanged, txtTotalCosteExternos.TextChanged, txtTotalCosteMateriales.TextChanged, txtTotalCosteExternos.TextChanged
        calcularCosteTotal()
    End Sub
    ''' <summary>
    ''' Precondition: lbid must hold an existing task id, because Rows(0) fails when the query finds
    ''' no task. The three list views must also be empty beforehand, since Items(i) assumes the row
    ''' just added sits at index i.
    ''' </summary>
    Friend Sub cargarTarea()
        Dim idTarea As Integer = lbid.Text
        Dim dt As DataRow = consultar("SELECT * FROM pyt_ejecucion_proyectos_tareas WHERE id = " & idTarea & "", bdEmpresaServer).Rows(0)
        ' The worker's display name is built in SQL by joining first name and both surnames with
        ' spaces. Because this is an inner join, labour rows whose worker is missing from
        ' rrhh_obreros are not loaded.
        Dim dtManoObra As DataTable = consultar("SELECT pyt_ejecucion_proyectos_tareas_manoObra.*, CONCAT(rrhh_obreros.nombre,' ', rrhh_obreros.apellido1,' ', rrhh_obreros.apellido2) obrero FROM pyt_ejecucion_proyectos_tareas_manoObra JOIN rrhh_obreros ON pyt_ejecucion_proyectos_tareas_manoObra.idObrero=rrhh_obreros.id WHERE pyt_ejecucion_proyectos_tareas_manoObra.idproyectoejecucionTarea=" & idTarea & "", bdEmpresaServer)
        Dim dtExterno As DataTable = consultar("SELECT * FROM pyt_ejecucion_proyectos_tareas_externos WHERE idproyectoejecucionTarea = " & idTarea & "", bdEmpresaServer)
        Dim dtMateriales As DataTable = consultar("SELECT pyt_ejecucion_proyectos_tareas_Materiales.idMaterial, alm_productos.id idMaterial, alm_productos.referencia, alm_productos.concepto, pyt_ejecucion_proyectos_tareas_Materiales.uds, pyt_ejecucion_proyectos_tareas_Materiales.precio, pyt_ejecucion_proyectos_tareas_Materiales.total FROM pyt_ejecucion_proyectos_tareas_Materiales JOIN alm_productos ON pyt_ejecucion_proyectos_tareas_Materiales.idMaterial=alm_productos.id WHERE idproyectoejecucionTarea=" & idTarea & "", bdEmpresaServer)

        lbIdProyecto.Text = dt("idproyectoejecucion")
        txtNombre.Text = dt("nombre")
        ' Only the description is checked for DBNull before it is assigned.
        If Not IsDBNull(dt("descripcion")) Then
            txtDescripcion.Text = dt("descripcion")
        End If

        txtFechaIncio.Text = dt("inicio")
        txtFechaFin.Text = dt("fin")
        ' The duration is loaded before the dates can be edited, because txtFechaIncio_LostFocus
        ' uses it to derive the end date.
        udDuracion.Value = dt("duracion")
        txtNotas.Text = dt("notas")

        Dim coste As Decimal = 0
        Dim costeExternos As Decimal = 0
        Dim costeMateriales As Decimal = 0
        Dim unicoPrecio As Decimal

        ' Labour columns are idObrero, name, units, price and total. gravarTareasManoObra reads
        ' units, price and total back from SubItems 2 to 4.
        For i = 0 To dtManoObra.Rows.Count - 1
            lvManoObra.Items.Add(dtManoObra.Rows(i)("idObrero"))
            lvManoObra.Items(i).SubItems.Add(dtManoObra.Rows(i)("obrero"))
            lvManoObra.Items(i).SubItems.Add(FormatNumber(dtManoObra.Rows(i)("uds")))
            lvManoObra.Items(i).SubItems.Add(FormatNumber(dtManoObra.Rows(i)("precio")))

            ' The section total adds up the stored total column rather than units times price, so
            ' it matches what was saved.
            unicoPrecio = CDec(dtManoObra.Rows(i)("total"))
            lvManoObra.Items(i).SubItems.Add(FormatNumber(unicoPrecio))

            coste += unicoPrecio
        Next

        'EXTERNOS
        For i = 0 To dtExterno.Rows.Count - 1
            lvExterno.Items.Add(dtExterno.Rows(i)("id"))
            lvExterno.Items(i).SubItems.Add(dtExterno.Rows(i)("tipo"))
            lvExterno.Items(i).SubItems.Add(dtExterno.Rows(i)("referencia"))
            lvExterno.Items(i).SubItems.Add(FormatNumber(dtExterno.Rows(i)("uds")))
            lvExterno.Items(i).SubItems.Add(FormatNumber(dtExterno.Rows(i)("precio")))

            unicoPrecio = CDec(dtExterno.Rows(i)("total"))
            lvExterno.Items(i).SubItems.Add(FormatNumber(unicoPrecio))

            costeExternos += unicoPrecio
        Next

        'MATERIALES
        For i = 0 To dtMateriales.Rows.Count - 1
            lvMaterial.Items.Add(dtMateriales.Rows(i)("idMaterial"))
            lvMaterial.Items(i).SubItems.Add(dtMateriales.Rows(i)("referencia"))
            lvMaterial.Items(i).SubItems.Add(dtMateriales.Rows(i)("concepto"))
            lvMaterial.Items(i).SubItems.Add(FormatNumber(dtMateriales.Rows(i)("uds")))
            lvMaterial.Items(i).SubItems.Add(FormatNumber(dtMateriales.Rows(i)("precio")))

            unicoPrecio = CDec(dtMateriales.Rows(i)("total"))
            lvMaterial.Items(i).SubItems.Add(FormatNumber(unicoPrecio))

            costeMateriales += unicoPrecio
        Next

        ' Each assignment fires TextChanged, which calls calcularCosteTotal. The grand total is
        ' therefore correct after the third assignment, with no separate call needed.
        txtTotalCosteMObra.Text = FormatNumber(coste)
        txtTotalCosteExternos.Text = FormatNumber(costeExternos)
        txtTotalCosteMateriales.Text = FormatNumber(costeMateriales)

    End Sub

    ''' <summary>
    ''' Adds the three partial totals into txtTotalCostes. An empty or unparsable box counts as zero
    ''' because TryParse leaves the Decimal at 0. NumberStyles.Any accepts the group separators that
    ''' FormatNumber writes. For example, in a comma-decimal culture, 1.200,50 plus an empty box
    ''' plus 99,50 gives 1.300,00.
    ''' </summary>
    Private Sub calcularCosteTotal()
        Dim coste1 As Decimal
        If txtTotalCosteMObra.Text <> "" Then
            Decimal.TryParse(txtTotalCosteMObra.Text, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, coste1)
        End If
        Dim coste2 As Decimal
        If txtTotalCosteExternos.Text <> "" Then
            Decimal.TryParse(txtTotalCosteExternos.Text, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, coste2)
        End If
        Dim coste3 As Decimal
        If txtTotalCosteMateriales.Text <> "" Then
            Decimal.TryParse(txtTotalCosteMateriales.Text, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, coste3)
        End If

        Dim costeTotal As Decimal = coste1 + coste2 + coste3

        txtTotalCostes.Text = FormatNumber(costeTotal)

    End Sub

#Region "EXTERNOS"

    Private Sub btnAñadirExterno_Click(sender As Object, e As EventArgs) Handles btnAñadirExterno.Click
        modEjecucionTareaExternos.btnAñadirExterno_Click()
    End Sub

    Private Sub btnModificarExterno_Click(sender As Object, e As EventArgs) Handles btnModificarExterno.Click
        modEjecucionTareaExternos.btnModificarExterno_Click()
    End Sub

    Private Sub lvExterno_DoubleClick(sender As Object, e As EventArgs) Handles lvExterno.DoubleClick
        modEjecucionTareaExternos.lvExterno_DoubleClick()
    End Sub

    Private Sub btnEliminarExterno_Click(sender As Object, e As EventArgs) Handles btnEliminarExterno.Click
        modEjecucionTareaExternos.btnEliminarExterno_Click()
    End Sub

    Private Sub btnCancelarExterno_Click(sender As Object, e As EventArgs) Handles btnCancelarExterno.Click
        modEjecucionTareaExternos.btnCancelarExterno_Click()
    End Sub

    Private Sub btnAceptarExterno_Click(sender As Object, e As EventArgs) Handles btnAceptarExterno.Click
        modEjecucionTareaExternos.btnAceptarExterno_Click()
    End Sub

    Private Sub txtUdPrecioExterno_KeyUp(sender As Object, e As KeyEventArgs) Handles txtUdExterno.KeyUp, txtPrecioExterno.KeyUp
        modEjecucionTareaExternos.txtUdPrecioExterno_KeyUp()
    End Sub

    Private Sub txtUdExterno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtUdExterno.KeyPress, txtPrecioExterno.KeyPress
        modEjecucionTareaExternos.txtUdExterno_KeyPress(e)
    End Sub

#End Region

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        gravarTarea()
    End Sub

    ''' <summary>
    ''' Escapes the value with MySqlHelper.EscapeString. Every caller places the result inside
    ''' single quotes in the SQL text.
    ''' </summary>
    Private Function textoSql(ByVal valor As String) As String
        Return Global.MySql.Data.MySqlClient.MySqlHelper.EscapeString(valor)
    End Function

    ''' <summary>
    ''' Saves the header row first, then replaces the three child tables. The child savers read
    ''' lbid, so for a new task lbid must receive the generated id before they run.
    ''' </summary>
    Private Sub gravarTarea()
        ' Only the name is required. The dates go through CDate and will raise an error if either
        ' box cannot be read as a date.
        If txtNombre.Text = "" Then
            MsgBox("Debe poner el nombre de la tarea", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If

        Dim idProyecto As Integer = lbIdProyecto.Text
        Dim nombre As String = textoSql(txtNombre.Text)
        Dim descripcion As String = textoSql(txtDescripcion.Text)
        Dim fechaInicio As String = formatoFechaDb(CDate(txtFechaIncio.Text))
        Dim fechaFin As String = formatoFechaDb(CDate(txtFechaFin.Text))
        Dim duracion As Integer = udDuracion.Value
        ' The cost text is passed through formatoDecimalDb before escaping, so the stored value
        ' comes from that helper rather than from the displayed format.
        Dim costeMobra As String = textoSql(formatoDecimalDb(txtTotalCosteMObra.Text))
        Dim costeExterno As String = textoSql(formatoDecimalDb(txtTotalCosteExternos.Text))
        Dim costeMateriales As String = textoSql(formatoDecimalDb(txtTotalCosteMateriales.Text))
        Dim costeTotal As String = textoSql(formatoDecimalDb(txtTotalCostes.Text))
        Dim notas As String = textoSql(txtNotas.Text)

        ' An empty lbid means the task has not been saved yet.
        If lbid.Text = "" Then
            ' The INSERT and SELECT LAST_INSERT_ID() are sent as a single batch, and the id it
            ' returns is written into lbid so the child savers link their rows to this new task.
            lbid.Text = consultar("INSERT INTO pyt_ejecucion_proyectos_tareas (idproyectoejecucion, nombre, descripcion, inicio, fin, duracion, costeManoObra, costeExternos, costeMateriales, costeTotal, notas) VALUES (" & idProyecto & ", '" & nombre & "', '" & descripcion & "', '" & fechaInicio & "',  '" & fechaFin & "', " & duracion & ", '" & costeMobra & "', '" & costeExterno & "', '" & costeMateriales & "', '" & costeTotal & "', '" & notas & "'); SELECT LAST_INSERT_ID()", bdEmpresaServer).Rows(0)(0)
            gravarTareasManoObra()
            gravarTareasExternos()
            gravarTareasMateriales()
            ' After an insert, the form stays open and is cleared for the next task. The parent
            ' form's list is then reloaded so the new task appears in it.
            limpiar()
            frmEditarEjecucionProyecto.cargarPartidasProyecto()
            txtNombre.Select()
        Else
            execSql("UPDATE pyt_ejecucion_proyectos_tareas SET idproyectoejecucion=" & idProyecto & ", nombre='" & nombre & "', descripcion='" & descripcion & "', inicio='" & fechaInicio & "', fin='" & fechaFin & "', duracion=" & duracion & ", costeManoObra='" & costeMobra & "', costeExternos='" & costeExterno & "', costeMateriales='" & costeMateriales & "', costeTotal='" & costeTotal & "', notas='" & notas & "' WHERE id=" & lbid.Text & " ", bdEmpresaServer)
            gravarTareasManoObra()
            gravarTareasExternos()
            gravarTareasMateriales()
            ' After an update, the form is closed by disposing it.
            Me.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Resets the form for a new task. Clearing lbid makes the next save an insert.
    ''' </summary>
    Private Sub limpiar()
        lbid.Text = ""
        txtNombre.Text = ""
        txtDescripcion.Text = ""

        lvManoObra.Items.Clear()
        pnManoObra.Visible = False
        ' Each list view is given back the same position and height (Top 31, Height 237) and
        ' re-enabled, with its editing panel hidden.
        lvManoObra.Top = 31
        lvManoObra.Height = 237
        lvManoObra.Enabled = True
        lbFilaTrabajador.Text = ""
        lbidTrabajdor.Text = ""
        txtNombreTrabajador.Text = ""
        txtUdsTrabajador.Text = ""
        txtPrecioTrabajador.Text = ""
        txtTotalTrabajador.Text = ""

        ' Clearing a partial total fires calcularCosteTotal, which sets the grand total to 0,00.
        ' It is cleared again at the end so it shows empty.
        txtTotalCosteMObra.Text = ""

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
        ' The labour tab is selected again so the next task starts on the first list.
        TabControl1.SelectedTab = tpManoObra
    End Sub
    ''' <summary>
    ''' Replace-all save: every material row of the task is deleted, then one row is inserted for
    ''' each list item. An empty list therefore leaves the task with no materials.
    ''' </summary>
    Private Sub gravarTareasMateriales()
        Dim idTarea As Integer = lbid.Text

        execSql("DELETE FROM pyt_ejecucion_proyectos_tareas_Materiales WHERE idproyectoejecucionTarea=" & idTarea & "", bdEmpresaServer)

        For i = 0 To lvMaterial.Items.Count - 1
            ' The item text is the material id placed in column 0 by cargarTarea or by the
            ' materials module. Converting it to Integer fails if it is not numeric.
            Dim idMaterial As Integer = lvMaterial.Items(i).Text
            Dim uds As String = textoSql(formatoDecimalDb(lvMaterial.Items(i).SubItems(3).Text))
            Dim precio As String = textoSql(formatoDecimalDb(lvMaterial.Items(i).SubItems(4).Text))
            Dim total As String = textoSql(formatoDecimalDb(lvMaterial.Items(i).SubItems(5).Text))
            execSql("INSERT INTO pyt_ejecucion_proyectos_tareas_Materiales (idproyectoejecucionTarea, idMaterial, uds, precio, total) VALUES (" & idTarea & ", " & idMaterial & ", '" & uds & "', '" & precio & "', '" & total & "')", bdEmpresaServer)
        Next
    End Sub

    ''' <summary>
    ''' Same delete-then-insert pattern as for materials, keyed on lbid. External rows are stored by
    ''' type and reference, with no item id.
    ''' </summary>
    Private Sub gravarTareasExternos()
        Dim idTarea As Integer = lbid.Text

        execSql("DELETE FROM pyt_ejecucion_proyectos_tareas_externos WHERE idproyectoejecucionTarea=" & idTarea & "", bdEmpresaServer)

        For i = 0 To lvExterno.Items.Count - 1
            Dim tipo As String = textoSql(lvExterno.Items(i).SubItems(1).Text)
            Dim referencia As String = textoSql(lvExterno.Items(i).SubItems(2).Text)
            Dim uds As String = textoSql(formatoDecimalDb(lvExterno.Items(i).SubItems(3).Text))
            Dim precio As String = textoSql(formatoDecimalDb(lvExterno.Items(i).SubItems(4).Text))
            Dim total As String = textoSql(formatoDecimalDb(lvExterno.Items(i).SubItems(5).Text))
            execSql("INSERT INTO pyt_ejecucion_proyectos_tareas_externos (idproyectoejecucionTarea, tipo, referencia, uds, precio, total) VALUES (" & idTarea & ", '" & tipo & "',  '" & referencia & "', '" & uds & "', '" & precio & "', '" & total & "')", bdEmpresaServer)
        Next
    End Sub

    ''' <summary>
    ''' Same delete-then-insert pattern for labour. The worker id comes from the item text and must
    ''' be an integer.
    ''' </summary>
    Private Sub gravarTareasManoObra()
        Dim idTarea As Integer = lbid.Text

        execSql("DELETE FROM pyt_ejecucion_proyectos_tareas_manoObra WHERE idproyectoejecucionTarea=" & idTarea & "", bdEmpresaServer)

        For i = 0 To lvManoObra.Items.Count - 1
            Dim idTrabajador As Integer = lvManoObra.Items(i).Text
            Dim uds As String = textoSql(formatoDecimalDb(lvManoObra.Items(i).SubItems(2).Text))
            Dim precio As String = textoSql(formatoDecimalDb(lvManoObra.Items(i).SubItems(3).Text))
            Dim total As String = textoSql(formatoDecimalDb(lvManoObra.Items(i).SubItems(4).Text))
            execSql("INSERT INTO pyt_ejecucion_proyectos_tareas_manoObra (idproyectoejecucionTarea, idObrero, uds, precio, total) VALUES (" & idTarea & ", " & idTrabajador & ", '" & uds & "', '" & precio & "', '" & total & "')", bdEmpresaServer)
        Next
    End Sub
    ''' <summary>
    ''' The form is disposed on every close.
    ''' </summary>
    Private Sub frmProyectoEditarTarea_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' When focus leaves the start date box, the typed text is normalised by formatoCortoFecha
    ''' using the current year. The end date is then set to start plus the duration in days, so day
    ''' 10 with a duration of 5 gives day 15.
    ''' </summary>
    Private Sub txtFechaIncio_LostFocus(sender As Object, e As EventArgs) Handles txtFechaIncio.LostFocus
        txtFechaIncio.Text = formatoCortoFecha(txtFechaIncio.Text, Date.Now.Year)
        txtFechaFin.Text = CDate(txtFechaIncio.Text).AddDays(udDuracion.Value)
    End Sub

    Private Sub frmEjecucionProyectoEditarTarea_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
