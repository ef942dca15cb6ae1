Public Class frmPresupuestoEjecucionProyecto
    ''' <summary>
    ''' Binds the activity list to txtActividad, using the "id" column as the value and "actividad"
    ''' as the shown text, then selects the given activity id.
    ''' </summary>
    Friend Sub cargarActividades(actividad As Integer)
        Dim dtActividadesLista As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = dtActividadesLista
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        ' The selected value is set after ValueMember, so the given number is matched against the
        ' "id" column.
        txtActividad.SelectedValue = actividad
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' An empty client id label stops the run and puts the cursor back in the CIF box, so no
        ' execution record is created.
        If lbIdCliente.Text = "" Then
            MsgBox("Debe Seleccionar el cliente", MsgBoxStyle.Information, "Aviso")
            txtCifCliente.Select()
        Else
            My.Forms.frmProgreso.Show()
            My.Forms.frmProgreso.pbProceso.Maximum = 10
            ' The progress form is shown before the worker starts, so the worker's progress
            ' reports have a form to update.
            bgwEjecucion.RunWorkerAsync()
        End If
    End Sub
    Private Sub bgwEjecucion_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwEjecucion.DoWork
        Dim idEjecucion As Integer = convertirEjecucion(bgwEjecucion)
        e.Result = idEjecucion
    End Sub
    Private Sub bgwEjecucion_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwEjecucion.ProgressChanged
        My.Forms.frmProgreso.progreso(e.ProgressPercentage)
    End Sub
    Private Sub bgwEjecucion_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwEjecucion.RunWorkerCompleted
        My.Forms.frmProgreso.Close()
        ' The worker's result is the new execution id, or 0 when the budget has no project.
        Dim idEjecucion As Integer = e.Result
        If idEjecucion = 0 Then
            MsgBox("El presupuesto no tiene proyecto", MsgBoxStyle.Information, "Aviso")
        Else
            ' The editor gets the new id through its lbid label before cargarProyecto is called,
            ' and opens unlocked as a modal dialog.
            With My.Forms.frmEditarEjecucionProyecto
                .cargarActividades(0)
                .lbid.Text = idEjecucion
                .cargarProyecto()
                .chBloqueo.Checked = False
                .ShowDialog()
            End With
        End If
        ' This form is disposed after the editor dialog closes, or after the no-project message is
        ' shown.
        Me.Dispose()
    End Sub

    Private Function convertirEjecucion(bgwEjecucion As System.ComponentModel.BackgroundWorker) As Integer
        ' Only the first project row found for the budget in lbIdPresupuesto is used.
        Dim dtProyecto As DataTable = consultar("SELECT * FROM pyt_proyectos WHERE idPresupuesto=" & lbIdPresupuesto.Text & "", bdEmpresaServer)
        ' With no project for this budget nothing is inserted and the function returns 0, which the
        ' caller treats as no record.
        If dtProyecto.Rows.Count <> 0 Then
            Dim rwProyecto As DataRow = dtProyecto.Rows(0)
            Dim idProyecto As Integer = rwProyecto("id")
            ' Tasks are read by start date, with id breaking ties, so they are copied in that
            ' order.
            Dim dtTareas As DataTable = consultar("SELECT * FROM pyt_proyectos_tareas WHERE idProyecto=" & idProyecto & " ORDER BY inicio ASC, id", bdEmpresaServer)
            Dim fechaHoy As Date = Date.Now
            Dim fechaAnnoActual As Integer = fechaHoy.Year
            bgwEjecucion.ReportProgress(1)
            Dim numero As Integer = 1 'Este es el campo de los numeros seguidos
            ' The running number counts per calendar year and activity and skips rows in the bin.
            ' For example, if the highest number this year for the chosen activity is 7, the new
            ' record gets 8. If there is none, the query returns DBNull and the number stays 1.
            Dim rwMaxNumero As DataRow = consultar("SELECT Max(numero) AS MaxDenumero FROM  pyt_ejecucion_proyectos WHERE fecha Between '" & fechaAnnoActual & "-01-01' And '" & fechaAnnoActual & "-12-31' AND idactividad=" & txtActividad.SelectedValue & " And papelera=false", bdEmpresaServer).Rows(0)
            If Not IsDBNull(rwMaxNumero("MaxDenumero")) Then
                numero = rwMaxNumero("MaxDenumero") + 1
            End If
            Dim inicio As String = formatoFechaDb(rwProyecto("inicio"))
            Dim fin As String = formatoFechaDb(rwProyecto("fin"))
            Dim idCliente As Integer = lbIdCliente.Text
            Dim nombreProyecto As String = rwProyecto("nombre")
            Dim idPresupuesto As Integer = lbIdPresupuesto.Text
            ' The new record's id is the one this insert gave, not the highest id in the table.
            Dim idEjecucion As Integer = consultar("INSERT INTO pyt_ejecucion_proyectos (fecha, numero, inicio, fin, idCliente, nombre, idPresupuesto, idactividad, sincronizado) VALUES ('" & formatoFechaDb(fechaHoy.ToShortDateString) & "', " & numero & ", '" & inicio & "', '" & fin & "', " & idCliente & ", '" & textoSql(nombreProyecto) & "', " & idPresupuesto & ", " & txtActividad.SelectedValue & ", '" & formatoFechaHoraDb(Date.Now) & "'); SELECT LAST_INSERT_ID() AS Maxid", bdEmpresaServer).Rows(0)("Maxid")
            ' Each project task is copied under the new execution id by generarTarea.
            For i As Integer = 0 To dtTareas.Rows.Count - 1
                generarTarea(dtTareas.Rows(i), idEjecucion)
            Next
            Return idEjecucion
        End If

    End Function

    Private Sub generarTarea(rwTarea As DataRow, idEjecucion As Integer)
        Dim nombre As String = rwTarea("nombre")
        Dim descripcion As String = ""
        ' A null description is stored as an empty string.
        If Not IsDBNull(rwTarea("descripcion")) Then
            descripcion = rwTarea("descripcion")
        End If
        Dim inicio As String = formatoFechaDb(rwTarea("inicio"))
        Dim fin As String = formatoFechaDb(rwTarea("fin"))
        Dim duracion As Integer = rwTarea("duracion")
        Dim notas As String = rwTarea("notas")
        execSql("INSERT INTO pyt_ejecucion_proyectos_tareas (idproyectoejecucion, nombre, descripcion, inicio, fin, duracion, notas) VALUES (" & idEjecucion & ", '" & textoSql(nombre) & "', '" & textoSql(descripcion) & "', '" & inicio & "', '" & fin & "', " & duracion & ", '" & textoSql(notas) & "')", bdEmpresaServer)
    End Sub

    Private Function textoSql(valor As String) As String
        ' Backslashes and single quotes are each doubled so the text can sit inside a
        ' single-quoted SQL literal. For example, it's a\b becomes it''s a\\b.
        Return Replace(Replace(valor, "\", "\\"), "'", "''")
    End Function

    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        Call buscarCliente()
    End Sub

    Private Sub buscarCliente()
        With My.Forms.frmListadoClientes
            ' The destination label is set before the modal listing opens, so the client list can
            ' tell which form called it.
            .lbDestino.Text = "PresupuestoEjecucionProyecto"
            .ShowDialog()
        End With
    End Sub

    Private Sub frmPresupuestoEjecucionProyecto_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
