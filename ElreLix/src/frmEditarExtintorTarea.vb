' A Windows Forms editor for one row of extintor_tareas. cargarTarea reads the row whose id is
' held in lbid, and cargarCliente resolves the customer by CIF and binds that customer's premises
' list. gravarTarea inserts the row when lbid is empty and writes the new id back into lbid;
' otherwise it updates the row. It runs before each linked document form opens and before
' printing, so those steps have a saved task id to link to. Six group-box handlers open one child
' form per linked table, and cargarTareasRealizadas then shows or hides that table's marker
' picture.
Imports MySql.Data.MySqlClient
Public Class frmEditarExtintorTarea

    ''' <summary>
    ''' Proposes the next task number as the highest numero in the same calendar year and series,
    ''' plus one; if the highest is 7, the field shows 8. The year comes from txtFecha ("dd/MM")
    ''' joined to lbejercicio ("/yyyy"). With no matching rows, MAX is NULL, its ToString is empty,
    ''' Val gives 0 and the result is 1. Any error leaves txtNumero as it was.
    ''' </summary>
    Friend Sub numeroTarea()
        Try
            txtNumero.Text = Val(modConexionServer.consultar("SELECT MAX(numero) maxNumero FROM extintor_tareas WHERE fecha BETWEEN '" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-01-01' AND '" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-12-31' AND serie='" & MySqlHelper.EscapeString(txtSerie.Text) & "' ", modConexionServer.bdEmpresaServer).Rows(0).Item("maxNumero").ToString()) + 1
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Keys.F4 has the value 115, so both case values match the same key and open the customer
    ''' list.
    ''' </summary>
    Private Sub txtCif_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.F4, 115
                Call buscarListaClientes()
        End Select
    End Sub
    ''' <summary>
    ''' DataSource and ValueMember are set before SelectedValue, because the passed activity id can
    ''' only select a row once the list is bound and "id" is known as the value column.
    ''' </summary>
    Friend Sub cargarActividades(ByVal actividad As Integer)
        Dim tbl As System.Data.DataTable
        tbl = modFunciones_comunes.cargarActividades(False)
        Me.txtActividad.DataSource = tbl
        Me.txtActividad.ValueMember = "id"
        Me.txtActividad.DisplayMember = "actividad"
        Me.txtActividad.SelectedValue = actividad
    End Sub
    ''' <summary>
    ''' Shows the customer list modally with lbDestino set on it. Because ShowDialog blocks,
    ''' cargarCliente runs only after that list closes, and it reloads from whatever txtCif then
    ''' holds.
    ''' </summary>
    Public Sub buscarListaClientes()
        With frmListadoClientes
            .lbDestino.Text = "editarExtintorTarea"
            .ShowDialog()
        End With
        cargarCliente()
    End Sub
    Private Sub txtCif_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Call cargarCliente()
    End Sub
    ''' <summary>
    ''' An empty CIF returns at once and leaves the previous customer labels and premises list
    ''' untouched. A found customer sets lbidcliente, which gravarTarea and every document handler
    ''' check before doing anything.
    ''' </summary>
    Public Sub cargarCliente()

        If txtCif.Text = "" Then Exit Sub

        ' Only the first matching row is used, so if several customers share a CIF, the one the
        ' server returns first wins.
        Dim tblCliente As System.Data.DataTable = modConexionServer.consultar("SELECT * FROM ing_clientes WHERE cif='" & MySqlHelper.EscapeString(txtCif.Text) & "'", modConexionServer.bdEmpresaServer)
        If tblCliente.Rows.Count <> 0 Then
            lbidcliente.Text = tblCliente.Rows(0).Item("id")
            ' The premises of this customer feed txtNombreComercial with their id as value, and
            ' that id is what gravarTarea saves as idclientelocal.
            Dim tblCentros As System.Data.DataTable = modConexionServer.consultar("SELECT * FROM ing_clientes_locales WHERE idcliente=" & tblCliente.Rows(0).Item("id") & "", modConexionServer.bdEmpresaServer)
            txtNombreComercial.DataSource = tblCentros
            txtNombreComercial.ValueMember = "id"
            txtNombreComercial.DisplayMember = "nombrecomercial"
            lbCliente.Text = tblCliente.Rows(0).Item("nombre")

            ' Both labels are cleared before being rebuilt so a previous customer's parts don't
            ' linger. With via V, direccion D, numero N, escalera E, piso P and puerta Q, the
            ' result is "V D, N Esc:E - PQ". Each empty part is skipped together with its
            ' separator.
            lbdireccion.Text = ""
            lbPoblacion.Text = ""
            If tblCliente.Rows(0).Item("via") <> "" Then lbdireccion.Text = tblCliente.Rows(0).Item("via")
            If tblCliente.Rows(0).Item("direccion") <> "" Then lbdireccion.Text = lbdireccion.Text & " " & tblCliente.Rows(0).Item("direccion")
            If tblCliente.Rows(0).Item("numero") <> "" Then lbdireccion.Text = lbdireccion.Text & ", " & tblCliente.Rows(0).Item("numero")
            If tblCliente.Rows(0).Item("escalera") <> "" Then lbdireccion.Text = lbdireccion.Text & " Esc:" & tblCliente.Rows(0).Item("escalera")
            If tblCliente.Rows(0).Item("piso") <> "" Then lbdireccion.Text = lbdireccion.Text & " - " & tblCliente.Rows(0).Item("piso")
            If tblCliente.Rows(0).Item("puerta") <> "" Then lbdireccion.Text = lbdireccion.Text & tblCliente.Rows(0).Item("puerta")

            ' Gives "postcode town (province)", and the country is appended only when it is
            ' neither empty nor ESPAÑA.
            If tblCliente.Rows(0).Item("codigopostal") <> "" Then lbPoblacion.Text = tblCliente.Rows(0).Item("codigopostal")
            If tblCliente.Rows(0).Item("poblacion") <> "" Then lbPoblacion.Text = lbPoblacion.Text & " " & tblCliente.Rows(0).Item("poblacion")
            If tblCliente.Rows(0).Item("provincia") <> "" Then lbPoblacion.Text = lbPoblacion.Text & " (" & tblCliente.Rows(0).Item("provincia") & ")"
            If tblCliente.Rows(0).Item("pais") <> "" And tblCliente.Rows(0).Item("pais") <> "ESPAÑA" Then lbPoblacion.Text = lbPoblacion.Text & " " & tblCliente.Rows(0).Item("pais")
            lbCif.Text = tblCliente.Rows(0).Item("cif")
        Else
            ' After the new-customer form closes, cargarCliente calls itself again. If the CIF is
            ' still not found, the question repeats until the customer exists or the user answers
            ' No.
            If MsgBox("Cliente no encontrado, ¿Desea crearlo?", MsgBoxStyle.Information + vbYesNo, "Aviso") = vbYes Then
                With frmEditarCliente
                    .cargarVias()
                    .cargarPaises()
                    .txtCif.Text = txtCif.Text
                    .ShowDialog()
                    Call cargarCliente()
                End With
            End If
        End If
    End Sub
    ''' <summary>
    ''' Precondition: lbid holds the id of an existing task. Rows(0) fails if the join returns
    ''' nothing, including when the task's premises or customer row is missing.
    ''' </summary>
    Public Sub cargarTarea()

        Dim tbl As System.Data.DataRow = modConexionServer.consultar("SELECT extintor_tareas.*, ing_clientes.cif FROM extintor_tareas JOIN ing_clientes_locales ON extintor_tareas.idclientelocal= ing_clientes_locales.id JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id WHERE extintor_tareas.id=" & lbid.Text & " ", modConexionServer.bdEmpresaServer).Rows(0)
        ' The date is split across two controls: txtFecha keeps "dd/MM" and lbejercicio keeps
        ' "/yyyy". numeroTarea and gravarTarea rebuild the full date by concatenating them in that
        ' order.
        txtFecha.Text = Format(CDate(tbl.Item("fecha")), "dd/MM")
        lbejercicio.Text = "/" & Format(CDate(tbl.Item("fecha")), "yyyy")
        txtNumero.Text = tbl.Item("numero")
        txtSerie.Text = tbl.Item("serie")
        txtCif.Text = tbl.Item("cif")
        ' The customer is loaded before its premises are selected, because SelectedValue needs the
        ' premises list bound first. Any failure in that selection is ignored and leaves the
        ' default item selected.
        Call cargarCliente()
        Try
            Me.txtNombreComercial.SelectedValue = tbl.Item("idclientelocal")
        Catch ex As Exception

        End Try
        ' An empty key refreshes all six document markers at once.
        Call cargarTareasRealizadas("")
        If Not IsDBNull(tbl.Item("notas")) Then txtNotas.Text = tbl.Item("notas")

    End Sub
    ''' <summary>
    ''' Without a resolved customer nothing is saved, and lbid stays as it was. Both branches stamp
    ''' sincronizado with the current local time.
    ''' </summary>
    Public Sub gravarTarea()
        If lbidcliente.Text = "" Then Exit Sub
        ' An empty lbid means the task has never been stored, so this save inserts it.
        If lbid.Text = "" Then
            Me.lbid.Text = modConexionServer.consultar("INSERT INTO extintor_tareas(fecha, numero, serie, idclientelocal, notas, idactividad, sincronizado)" &
                "VALUES ('" & modFunciones_comunes.formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)) & "', '" & MySqlHelper.EscapeString(txtNumero.Text) & "', '" & MySqlHelper.EscapeString(txtSerie.Text) &
                "',  " & Me.txtNombreComercial.SelectedValue & ", " &
                "'" & MySqlHelper.EscapeString(txtNotas.Text) & "', " & txtActividad.SelectedValue & ", '" & modFunciones_comunes.formatoFechaHoraDb(Date.Now) & "'); SELECT LAST_INSERT_ID() AS maxid", modConexionServer.bdEmpresaServer).Rows(0).Item("maxid")
            ' The new id is the one this same connection has just inserted, kept in lbid, so
            ' later saves update this row and the linked documents can refer to it through
            ' idTarea.
        Else
            ' Every editable field is written back, so the row always mirrors the form after a
            ' save.
            modConexionServer.execSql("UPDATE extintor_tareas SET fecha='" & modFunciones_comunes.formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)) & "', numero= '" & MySqlHelper.EscapeString(txtNumero.Text) & "', serie='" & MySqlHelper.EscapeString(txtSerie.Text) & "', idclientelocal= " & Me.txtNombreComercial.SelectedValue &
            ", notas='" & MySqlHelper.EscapeString(txtNotas.Text) & "', idactividad=" & txtActividad.SelectedValue & ", sincronizado='" & modFunciones_comunes.formatoFechaHoraDb(Date.Now) & "' WHERE id=" & Me.lbid.Text & "", modConexionServer.bdEmpresaServer)
        End If
    End Sub
    ''' <summary>
    ''' Closing saves unless the form is locked. If the form is reached through its default
    ''' instance, disposing it makes the next use start with a fresh form, not the old values.
    ''' </summary>
    Private Sub frmEditarFactura_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If chBloqueo.Checked = False Then
            Call gravarTarea()
        End If
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' comprobacion is True, so the first case matches when the box is checked. Checking locks both
    ''' group boxes and the notes. Unchecking unlocks them and hides the box, so the form cannot be
    ''' locked again until chBloqueo.Visible is set back to True.
    ''' </summary>
    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged

        Dim comprobacion As Boolean = True

        Select Case chBloqueo.Checked
            Case comprobacion
                GroupBox1.Enabled = False
                GroupBox2.Enabled = False
                txtNotas.Enabled = False
            Case Else
                GroupBox1.Enabled = True
                GroupBox2.Enabled = True
                txtNotas.Enabled = True
                chBloqueo.Visible = False
        End Select

    End Sub
    ''' <summary>
    ''' The year held in lbejercicio, without its slash, is passed to formatoCortoFecha with the
    ''' typed text. Any occurrence of "/yyyy" is then removed from the result, so the year lives
    ''' only in lbejercicio.
    ''' </summary>
    Private Sub txtFecha_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFecha.LostFocus
        If txtFecha.Text = "" Then Exit Sub
        txtFecha.Text = modFunciones_comunes.formatoCortoFecha(txtFecha.Text, CInt(lbejercicio.Text.Replace("/", ""))).Replace(lbejercicio.Text, "")
    End Sub

    ''' <summary>
    ''' Saves first unless locked, so a new task has an id before its linked documents are looked
    ''' up. The linked documents are printed in a fixed order: work report, operations certificate,
    ''' then the extinguisher, B.I.E.S., signage and alarm inspections. For each table, only the
    ''' first row linked by idTarea is printed.
    ''' </summary>
    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImprimir.Click

        If chBloqueo.Checked = False Then
            Call gravarTarea()
        End If

        ' Maximum is 5, and the counter reaches 5 after the signage step; the alarm step has no
        ' increment of its own.
        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = 5
        Dim i As Integer = 0

        Dim existeParte As System.Data.DataTable = modConexionServer.consultar("SELECT * FROM extintor_partestrabajo WHERE idTarea = " & lbid.Text & "", modConexionServer.bdEmpresaServer)
        ' Tables without a linked row are skipped, but the counter still moves on so the bar
        ' advances once per step.
        If existeParte.Rows.Count > 0 Then : modIngresos.imprimirParteTrabajo(existeParte.Rows(0).Item("id"), 1) : End If
        i = i + 1
        frmProgreso.progreso(i)

        Dim existeCertificado As System.Data.DataTable = modConexionServer.consultar("SELECT * FROM extintor_certificadoOperaciones WHERE idTarea = " & lbid.Text & "", modConexionServer.bdEmpresaServer)
        If existeCertificado.Rows.Count > 0 Then : modCertificadoOperaciones.imprimirInforme(existeCertificado.Rows(0).Item("id")) : End If
        i = i + 1
        frmProgreso.progreso(i)


        Dim existeIInspeccionExtintor As System.Data.DataTable = modConexionServer.consultar("SELECT * FROM extintor_inspeccionextintores WHERE idTarea = " & lbid.Text & "", modConexionServer.bdEmpresaServer)
        If existeIInspeccionExtintor.Rows.Count > 0 Then : modInspeccionExtintores.imprimirInforme(existeIInspeccionExtintor.Rows(0).Item("id")) : End If
        i = i + 1
        frmProgreso.progreso(i)


        Dim existeInsBies As System.Data.DataTable = modConexionServer.consultar("SELECT * FROM extintor_inspeccionbies WHERE idTarea = " & lbid.Text & "", modConexionServer.bdEmpresaServer)
        If existeInsBies.Rows.Count > 0 Then : modInspeccionBies.imprimirInforme(existeInsBies.Rows(0).Item("id")) : End If
        i = i + 1
        frmProgreso.progreso(i)


        Dim existeIInsSeña As System.Data.DataTable = modConexionServer.consultar("SELECT * FROM extintor_inspeccionsenalizacion WHERE idTarea = " & lbid.Text & "", modConexionServer.bdEmpresaServer)
        If existeIInsSeña.Rows.Count > 0 Then : modInspeccionSeñalizacion.imprimirInforme(existeIInsSeña.Rows(0).Item("id")) : End If
        i = i + 1
        frmProgreso.progreso(i)


        Dim existeInsAlar As System.Data.DataTable = modConexionServer.consultar("SELECT * FROM extintor_inspeccionalarmas WHERE idTarea = " & lbid.Text & "", modConexionServer.bdEmpresaServer)
        If existeInsAlar.Rows.Count > 0 Then : modInspeccionAlarmas.imprimirInforme(existeInsAlar.Rows(0).Item("id")) : End If

        frmProgreso.Close()

    End Sub

    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click

    End Sub

    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        Call buscarListaClientes()
    End Sub

    ''' <summary>
    ''' The task is saved before the child opens, because a new task needs an id in lbid for the
    ''' work report to reference through lbIdTarea. An existing report is opened by its id and shown
    ''' locked. A new one inherits the date, year, task id, activity, customer and premises, and
    ''' numeroparte runs after the date and year are copied.
    ''' </summary>
    Private Sub gbParteTrabajo_Click(sender As Object, e As EventArgs) Handles gbParteTrabajo.Click

        If Me.lbidcliente.Text = "" Then Exit Sub
        Call gravarTarea()
        Dim existeParte = modConexionServer.consultar("SELECT * FROM extintor_partestrabajo WHERE idTarea = " + lbid.Text + "", modConexionServer.bdEmpresaServer)
        If existeParte.Rows.Count > 0 Then
            With frmExtintoresEditarParteTrabajo
                .Text = "Modificar Parte de trabajo"
                .cargarActividades(Me.txtActividad.SelectedValue)
                .lbid.Text = existeParte.Rows(0).Item("id")
                .cargarParte()
                .chBloqueo.Checked = True
                .chBloqueo.Visible = True
                .ShowDialog()
            End With
        Else
            With frmExtintoresEditarParteTrabajo
                .Text = "Nuevo Parte de trabajo"
                .cargarActividades(Me.txtActividad.SelectedValue)
                .lbejercicio.Text = lbejercicio.Text
                .txtFecha.Text = txtFecha.Text
                .lbIdTarea.Text = lbid.Text
                .numeroparte()
                .txtCif.Text = txtCif.Text
                .cargarCliente()
                ' The child's cargarCliente must run before this line so its premises list is
                ' bound and the same premises id can be selected.
                .txtNombreComercial.SelectedValue = txtNombreComercial.SelectedValue
                .ShowDialog()
            End With
        End If
        ' ShowDialog blocks, so this refresh runs after the child closes and reflects whether a
        ' report now exists.
        Call cargarTareasRealizadas("trabajo")
    End Sub

    ''' <summary>
    ''' Same pattern as the work report, for extintor_certificadoOperaciones. In new mode,
    ''' numeroCertificadoOperaciones runs after the date and year have been copied into the child.
    ''' </summary>
    Private Sub gbCertificadoOperaciones_Click(sender As Object, e As EventArgs) Handles gbCertificadoOperaciones.Click

        If Me.lbidcliente.Text = "" Then Exit Sub
        Call gravarTarea()
        Dim existecertificado = modConexionServer.consultar("SELECT * FROM extintor_certificadoOperaciones WHERE idTarea = " + lbid.Text + "", modConexionServer.bdEmpresaServer)
        If existecertificado.Rows.Count > 0 Then
            With frmExtintoresEditarCertificadoOperaciones
                .Text = "Modificar registro de acción"
                .cargarActividades(Me.txtActividad.SelectedValue)
                .lbid.Text = existecertificado.Rows(0).Item("id")
                .cargarCertificado()
                .chBloqueo.Checked = True
                .chBloqueo.Visible = True
                .ShowDialog()
            End With
        Else
            With frmExtintoresEditarCertificadoOperaciones
                .Text = "Nuevo Parte de trabajo"
                .cargarActividades(Me.txtActividad.SelectedValue)
                .lbejercicio.Text = lbejercicio.Text
                .txtFecha.Text = txtFecha.Text
                .lbIdTarea.Text = lbid.Text
                .numeroCertificadoOperaciones()
                .txtCif.Text = txtCif.Text
                .cargarCliente()
                .txtNombreComercial.SelectedValue = txtNombreComercial.SelectedValue
                .ShowDialog()
            End With
        End If
        Call cargarTareasRealizadas("operaciones")
    End Sub

    ''' <summary>
    ''' An existing inspection is opened with both its own id and the task id, then locked. A new
    ''' one gets no number here. After cargarConfiguracion, its four date fields are set to today's
    ''' short date, and the customer and premises are copied from this form.
    ''' </summary>
    Private Sub gbInspeccionExtintores_Click(sender As Object, e As EventArgs) Handles gbInspeccionExtintores.Click

        If Me.lbidcliente.Text = "" Then Exit Sub
        Call gravarTarea()
        Dim existeInspecc = modConexionServer.consultar("SELECT * FROM extintor_inspeccionextintores WHERE idTarea = " + lbid.Text + "", modConexionServer.bdEmpresaServer)
        If existeInspecc.Rows.Count > 0 Then
            With frmEditarInspeccionExtintores
                .Text = "Modificar Inspeccion Extintores"
                .cargarActividades(Me.txtActividad.SelectedValue)
                .lbid.Text = existeInspecc.Rows(0).Item("id")
                .lbIdTarea.Text = lbid.Text
                ' cargarDatos runs after lbid and lbIdTarea are set, since those are the values it
                ' needs to find the record.
                Call .cargarDatos()
                .chBloqueo.Checked = True
                .chBloqueo.Visible = True
                .ShowDialog()
            End With
        Else
            With frmEditarInspeccionExtintores
                .cargarActividades(Me.txtActividad.SelectedValue)
                .cargarConfiguracion()
                .lbIdTarea.Text = lbid.Text
                .txtFechaPuestaMarcha.Text = Date.Now.ToShortDateString
                .txtFechaRevision.Text = Date.Now.ToShortDateString
                .txtFechaRevisonAnual.Text = Date.Now.ToShortDateString
                .txtFechaRevisonTrimestral.Text = Date.Now.ToShortDateString
                .txtCif.Text = txtCif.Text
                Call .cargarCliente()
                .txtNombreComercial.SelectedValue = txtNombreComercial.SelectedValue
                .ShowDialog()
            End With
        End If
        ' Only the extinguisher marker is re-queried, because the other five tables were not
        ' touched by this dialog.
        Call cargarTareasRealizadas("extintores")

    End Sub

    ''' <summary>
    ''' Same flow as the extinguisher inspection, against extintor_inspeccionbies and
    ''' frmEditarInspeccionBies.
    ''' </summary>
    Private Sub gbInspeccionBies_Click(sender As Object, e As EventArgs) Handles gbInspeccionBies.Click
        If Me.lbidcliente.Text = "" Then Exit Sub
        Call gravarTarea()
        Dim existeInspecc = modConexionServer.consultar("SELECT * FROM extintor_inspeccionbies WHERE idTarea = " + lbid.Text + "", modConexionServer.bdEmpresaServer)
        If existeInspecc.Rows.Count > 0 Then
            With frmEditarInspeccionBies
                .Text = "Modificar Inspeccion B.I.E.S."
                .cargarActividades(Me.txtActividad.SelectedValue)
                .lbid.Text = existeInspecc.Rows(0).Item("id")
                .lbIdTarea.Text = lbid.Text
                Call .cargarDatos()
                .chBloqueo.Checked = True
                .chBloqueo.Visible = True
                .ShowDialog()
            End With
        Else
            With frmEditarInspeccionBies
                .cargarActividades(Me.txtActividad.SelectedValue)
                .cargarConfiguracion()
                .lbIdTarea.Text = lbid.Text
                .txtFechaPuestaMarcha.Text = Date.Now.ToShortDateString
                .txtFechaRevision.Text = Date.Now.ToShortDateString
                .txtFechaRevisonAnual.Text = Date.Now.ToShortDateString
                .txtFechaRevisonTrimestral.Text = Date.Now.ToShortDateString
                .txtCif.Text = txtCif.Text
                Call .cargarCliente()
                .txtNombreComercial.SelectedValue = txtNombreComercial.SelectedValue
                .ShowDialog()
            End With
        End If
        Call cargarTareasRealizadas("bies")
    End Sub
    ''' <summary>
    ''' Same flow again, against extintor_inspeccionsenalizacion. The refresh key "señalizacion"
    ''' must match the case label in cargarTareasRealizadas exactly.
    ''' </summary>
    Private Sub gbInspeccionSeñalizacion_Click(sender As Object, e As EventArgs) Handles gbInspeccionSeñalizacion.Click
        If Me.lbidcliente.Text = "" Then Exit Sub
        Call gravarTarea()
        Dim existeInspecc = modConexionServer.consultar("SELECT * FROM extintor_inspeccionsenalizacion WHERE idTarea = " + lbid.Text + "", modConexionServer.bdEmpresaServer)
        If existeInspecc.Rows.Count > 0 Then
            With frmEditarInspeccionSeñalizacion
                .Text = "Modificar Inspeccion de Señalización"
                .cargarActividades(Me.txtActividad.SelectedValue)
                .lbid.Text = existeInspecc.Rows(0).Item("id")
                .lbIdTarea.Text = lbid.Text
                Call .cargarDatos()
                .chBloqueo.Checked = True
                .chBloqueo.Visible = True
                .ShowDialog()
            End With
        Else
            With frmEditarInspeccionSeñalizacion
                .cargarActividades(Me.txtActividad.SelectedValue)
                .cargarConfiguracion()
                .lbIdTarea.Text = lbid.Text
                .txtFechaPuestaMarcha.Text = Date.Now.ToShortDateString
                .txtFechaRevision.Text = Date.Now.ToShortDateString
                .txtFechaRevisonAnual.Text = Date.Now.ToShortDateString
                .txtFechaRevisonTrimestral.Text = Date.Now.ToShortDateString
                .txtCif.Text = txtCif.Text
                Call .cargarCliente()
                .txtNombreComercial.SelectedValue = txtNombreComercial.SelectedValue
                .ShowDialog()
            End With
        End If
        Call cargarTareasRealizadas("señalizacion")
    End Sub
    ''' <summary>
    ''' Same flow for extintor_inspeccionalarmas. Afterwards only the alarm marker is refreshed.
    ''' </summary>
    Private Sub gbInspeccionAlarmas_Click(sender As Object, e As EventArgs) Handles gbInspeccionAlarmas.Click
        If Me.lbidcliente.Text = "" Then Exit Sub
        Call gravarTarea()
        Dim existeInspecc = modConexionServer.consultar("SELECT * FROM extintor_inspeccionalarmas WHERE idTarea = " + lbid.Text + "", modConexionServer.bdEmpresaServer)
        If existeInspecc.Rows.Count > 0 Then
            With frmEditarInspeccionAlarmas
                .Text = "Modificar Inspeccion de Alarmas"
                .cargarActividades(Me.txtActividad.SelectedValue)
                .lbid.Text = existeInspecc.Rows(0).Item("id")
                .lbIdTarea.Text = lbid.Text
                Call .cargarDatos()
                .chBloqueo.Checked = True
                .chBloqueo.Visible = True
                .ShowDialog()
            End With
        Else
            With frmEditarInspeccionAlarmas
                .cargarActividades(Me.txtActividad.SelectedValue)
                .cargarConfiguracion()
                .lbIdTarea.Text = lbid.Text
                .txtFechaPuestaMarcha.Text = Date.Now.ToShortDateString
                .txtFechaRevision.Text = Date.Now.ToShortDateString
                .txtFechaRevisonAnual.Text = Date.Now.ToShortDateString
                .txtFechaRevisonTrimestral.Text = Date.Now.ToShortDateString
                .txtCif.Text = txtCif.Text
                Call .cargarCliente()
                .txtNombreComercial.SelectedValue = txtNombreComercial.SelectedValue
                .ShowDialog()
            End With
        End If
        Call cargarTareasRealizadas("alarmas")
    End Sub
    ''' <summary>
    ''' Each key maps to one linked table and its marker picture, which is visible when at least one
    ''' row has this task's idTarea. The empty key checks all six tables. Any other key matches no
    ''' case and changes nothing.
    ''' </summary>
    Private Sub cargarTareasRealizadas(tarea As String)

        Select Case tarea
            Case "trabajo" : If modConexionServer.consultar("SELECT * FROM extintor_partestrabajo WHERE idTarea = " + lbid.Text + "", modConexionServer.bdEmpresaServer).Rows.Count > 0 Then pbParteTrabajo.Visible = True Else pbParteTrabajo.Visible = False
            Case "operaciones" : If modConexionServer.consultar("SELECT * FROM extintor_certificadoOperaciones WHERE idTarea = " + lbid.Text + "", modConexionServer.bdEmpresaServer).Rows.Count > 0 Then pbCertificadoOperaciones.Visible = True Else pbCertificadoOperaciones.Visible = False
            Case "extintores" : If modConexionServer.consultar("SELECT * FROM extintor_inspeccionextintores WHERE idTarea = " + lbid.Text + "", modConexionServer.bdEmpresaServer).Rows.Count > 0 Then pbInspeccionExtintores.Visible = True Else pbInspeccionExtintores.Visible = False
            Case "bies" : If modConexionServer.consultar("SELECT * FROM extintor_inspeccionbies WHERE idTarea = " + lbid.Text + "", modConexionServer.bdEmpresaServer).Rows.Count > 0 Then pbInspeccionBies.Visible = True Else pbInspeccionBies.Visible = False
            Case "alarmas" : If modConexionServer.consultar("SELECT * FROM extintor_inspeccionalarmas WHERE idTarea = " + lbid.Text + "", modConexionServer.bdEmpresaServer).Rows.Count > 0 Then pbInspeccionAlarmas.Visible = True Else pbInspeccionAlarmas.Visible = False
            Case "señalizacion" : If modConexionServer.consultar("SELECT * FROM extintor_inspeccionsenalizacion WHERE idTarea = " + lbid.Text + "", modConexionServer.bdEmpresaServer).Rows.Count > 0 Then pbInspeccionSeñalizacion.Visible = True Else pbInspeccionSeñalizacion.Visible = False
            Case ""
                If modConexionServer.consultar("SELECT * FROM extintor_partestrabajo WHERE idTarea = " + lbid.Text + "", modConexionServer.bdEmpresaServer).Rows.Count > 0 Then pbParteTrabajo.Visible = True Else pbParteTrabajo.Visible = False
                If modConexionServer.consultar("SELECT * FROM extintor_certificadoOperaciones WHERE idTarea = " + lbid.Text + "", modConexionServer.bdEmpresaServer).Rows.Count > 0 Then pbCertificadoOperaciones.Visible = True Else pbCertificadoOperaciones.Visible = False
                If modConexionServer.consultar("SELECT * FROM extintor_inspeccionextintores WHERE idTarea = " + lbid.Text + "", modConexionServer.bdEmpresaServer).Rows.Count > 0 Then pbInspeccionExtintores.Visible = True Else pbInspeccionExtintores.Visible = False
                If modConexionServer.consultar("SELECT * FROM extintor_inspeccionbies WHERE idTarea = " + lbid.Text + "", modConexionServer.bdEmpresaServer).Rows.Count > 0 Then pbInspeccionBies.Visible = True Else pbInspeccionBies.Visible = False
                If modConexionServer.consultar("SELECT * FROM extintor_inspeccionsenalizacion WHERE idTarea = " + lbid.Text + "", modConexionServer.bdEmpresaServer).Rows.Count > 0 Then pbInspeccionSeñalizacion.Visible = True Else pbInspeccionSeñalizacion.Visible = False
                If modConexionServer.consultar("SELECT * FROM extintor_inspeccionalarmas WHERE idTarea = " + lbid.Text + "", modConexionServer.bdEmpresaServer).Rows.Count > 0 Then pbInspeccionAlarmas.Visible = True Else pbInspeccionAlarmas.Visible = False
        End Select

    End Sub

    Private Sub gbInspeccionExtintores_Enter(sender As Object, e As EventArgs) Handles gbInspeccionExtintores.Enter

    End Sub

    Private Sub gbInspeccionSeñalizacion_Enter(sender As Object, e As EventArgs) Handles gbInspeccionSeñalizacion.Enter

    End Sub

    Private Sub gbInspeccionBies_Enter(sender As Object, e As EventArgs) Handles gbInspeccionBies.Enter

    End Sub

    ''' <summary>
    ''' Loading does nothing, so the form shows only what was set on it before it was shown, for
    ''' example through cargarActividades and cargarTarea.
    ''' </summary>
    Private Sub frmEditarExtintorTarea_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub gbParteTrabajo_Enter(sender As Object, e As EventArgs) Handles gbParteTrabajo.Enter

    End Sub
End Class
