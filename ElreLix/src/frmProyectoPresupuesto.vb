' Turns a project into a new budget, with one budget line per project task, on a background
' worker. The accept button checks the client name, shows the progress form and starts the worker.
' The worker calls convertirPresupuesto, which reports steps 1 to 6 to the progress form as it
' inserts the budget header, its lines and its totals, and returns the new budget id. When the
' worker completes, that id opens the budget editor, and the project is then linked to the budget
' and marked as budgeted before this form disposes itself.
Imports System.ComponentModel

Public Class frmProyectoPresupuesto
    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        If txtNombreCliente.Text = "" Then
            MsgBox("Ponga en nombre el cliente", MsgBoxStyle.Information, "Aviso")
            txtNombreCliente.Select()
            Exit Sub
        End If
        frmProgreso.Show()
        ' Six matches the six ReportProgress steps raised inside convertirPresupuesto.
        frmProgreso.pbProceso.Maximum = 6
        bgwPresupuesto.RunWorkerAsync()


    End Sub

    Private Function convertirPresupuesto(bgwPresupuesto As ComponentModel.BackgroundWorker, margenBeneficio As Decimal) As Integer
        Dim idProyecto As Integer = lbIdProyecto.Text
        Dim rwProyecto As DataRow = consultar("SELECT * FROM pyt_proyectos WHERE id=" & idProyecto & "", bdEmpresaServer).Rows(0)
        ' Tasks are ordered by start date, then id, and that order becomes each budget line's
        ' orden value.
        Dim dtHitos As DataTable = consultar("SELECT * FROM pyt_proyectos_tareas WHERE idProyecto=" & idProyecto & " ORDER BY inicio ASC, id", bdEmpresaServer)
        Dim rwGastosIndirectos As DataRow = consultar("SELECT SUM(coste) GastosIndirectos FROM pyt_proyectos_GastosIndirectos WHERE idProyecto=" & idProyecto & "", bdEmpresaServer).Rows(0)

        Dim fechaHoy As Date = Date.Now
        Dim ejercicio As Integer = fechaHoy.Year
        Dim serie As String = ""
        ' If the selected activity has no row or a null series, serie stays empty, so the budget
        ' is numbered within the empty series.
        Dim dtActividad As DataTable = consultar("SELECT * FROM empresa_actividades WHERE id=" & txtActividad.SelectedValue & "", bdComunServer)
        If dtActividad.Rows.Count > 0 Then
            If Not IsDBNull(dtActividad.Rows(0).Item("seriepresupuesto")) Then
                serie = dtActividad.Rows(0).Item("seriepresupuesto")
            End If
        End If
        ' Underscores are removed from the series before it is used both to find the last number
        ' and to store the new budget.
        Dim serieSinGuiones As String = serie.Replace("_", "")


        bgwPresupuesto.ReportProgress(1)
        '------------------------------------------------------------------------------------------------------------------------------------
        'calculamos el último numero presupuesto        
        Dim numpresupuesto As Integer = 1
        ' The next number is counted per calendar year of today's date, activity and series,
        ' ignoring budgets in the recycle bin.
        Dim rwPresupuestos As DataRow = consultar("SELECT Max(numero) AS MaxDenumero FROM  ing_presupuestos WHERE ing_presupuestos.fecha " &
                                             "Between '" & ejercicio & "-01-01' And '" & ejercicio & "-12-31' AND idactividad=" & txtActividad.SelectedValue & " AND serie='" & serieSinGuiones & "' And ing_presupuestos.papelera=false", bdEmpresaServer).Rows(0)


        ' A null maximum means no budget exists yet for that year, activity and series, so
        ' numbering starts at 1; a maximum of 14 gives 15.
        If IsDBNull(rwPresupuestos("MaxDenumero")) = False Then numpresupuesto = rwPresupuestos("MaxDenumero") + 1
        Dim idCliente As Integer = lbIdClienteLocal.Text
        Dim cliente As String = txtNombreCliente.Text

        bgwPresupuesto.ReportProgress(2)
        '------------------------------------------------------------------------------------------------------------------------------------
        'Creamos el registro
        Dim Obra As String = rwProyecto("Nombre")
        ' The insert and LAST_INSERT_ID run in one command, so the returned row carries the new
        ' header id used by every line and update below. Single quotes in the client and project
        ' names are doubled so they stay inside the SQL literals.
        Dim maxIdPresupuesto As Integer = consultar("INSERT INTO ing_presupuestos(fecha, numero, serie, idclientelocal, cliente, obra, formapago, numpagos, pago1, pago2, pago3, pago4, idactividad, sincronizado)VALUES ('" & formatoFechaDb(fechaHoy.ToShortDateString) & "', " & numpresupuesto & ", '" & serieSinGuiones & "',  " & idCliente & ", '" & cliente.Replace("'", "''") & "', '" & Obra.Replace("'", "''") & "', '" & "EFECTIVO" & "', 0, '', '', '', '', " & txtActividad.SelectedValue & ", '" & formatoFechaHoraDb(Date.Now) & "'); SELECT LAST_INSERT_ID() AS Maxid", bdEmpresaServer).Rows(0)("Maxid")

        'añadimos las bases imponibles
        Dim IVAGENERAL As Decimal = ivaValor("GENERAL", formatoFechaDb(fechaHoy.ToShortDateString))

        'proceso de gastos indirectos
        Dim gastosIndirectos As Decimal = 0
        ' Indirect costs are shared out equally across tasks, and only when there are tasks, which
        ' avoids dividing by zero. A null sum, when the project has no indirect costs, leaves the
        ' share at 0.
        If IsDBNull(rwGastosIndirectos("GastosIndirectos")) = False AndAlso dtHitos.Rows.Count > 0 Then
            gastosIndirectos = rwGastosIndirectos("GastosIndirectos") / dtHitos.Rows.Count
        End If

        bgwPresupuesto.ReportProgress(3)
        '------------------------------------------------------------------------------------------------------------------------------------
        'Creamos las bases imponibles
        For index As Integer = 0 To dtHitos.Rows.Count - 1
            Dim referencia As String = ""
            Dim concepto As String = dtHitos.Rows(index)("nombre")
            Dim detalleTarea As String = detalle(dtHitos.Rows(index))
            Dim cantidad As Decimal = 1
            ' Worked example: indirect costs of 300 over 3 tasks add 100 to each task, so a
            ' costeTotal of 500 gives 600. A 10 margin then gives 660, and a rate of 21 gives a
            ' cuotaiva of 138.6.
            Dim precio As Decimal = dtHitos.Rows(index)("costeTotal") + gastosIndirectos
            precio += (precio * margenBeneficio / 100)
            Dim subtotal As Decimal = cantidad * precio
            Dim dto As Decimal = 0
            Dim total As Decimal = subtotal
            Dim iva As Decimal = IVAGENERAL
            Dim cuotaiva As Decimal = total * iva / 100
            Dim retencion As Decimal = 0
            Dim cuotaretencion As Decimal = 0
            Dim calculos As String = ""
            execSql("INSERT INTO ing_presupuestospartidas (orden, idpresupuesto, referencia, concepto, detalle, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion, calculos) VALUES (" & index & ", " & maxIdPresupuesto & ", '" & referencia & "', '" & concepto.Replace("'", "''") & "', '" & detalleTarea.Replace("'", "''") & "', '" & formatoDecimalDb(cantidad) & "', '" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(subtotal) & "', '" & formatoDecimalDb(dto) & "', '" & formatoDecimalDb(total) & "', '" & formatoDecimalDb(iva) & "', '" & formatoDecimalDb(cuotaiva) & "', '" & formatoDecimalDb(retencion) & "', '" & formatoDecimalDb(cuotaretencion) & "', '" & calculos & "')", bdEmpresaServer)
        Next

        bgwPresupuesto.ReportProgress(4)
        '------------------------------------------------------------------------------------------------------------------------------------
        'Añadimos  caducidad o duracion
        If chDuracion.Checked = True OrElse chCaducidad.Checked = True OrElse txtOtras.Text <> "" Then
            ' The extra lines use the task count as orden, so they sort after the task lines,
            ' which use 0 to count-1. The blank separator line and the specifications line both
            ' get this same orden value.
            Dim index As Integer = dtHitos.Rows.Count
            execSql("INSERT INTO ing_presupuestospartidas (orden, idpresupuesto, referencia, concepto, detalle) VALUES (" & index & ", " & maxIdPresupuesto & ", '', '', '')", bdEmpresaServer)

            Dim spec As String = ""
            If chDuracion.Checked = True Then
                Dim fechaInicio As Date = rwProyecto("inicio")
                Dim fechaFin As Date = rwProyecto("fin")
                ' Whole days between the project's start and end dates; 1 March to 31 March gives
                ' 30.
                Dim duracion As Integer = (fechaFin - fechaInicio).Days
                spec &= "> Plazo estimado de ejecución de " & duracion & " dias desde la fecha de aceptación"
            End If
            If chCaducidad.Checked = True Then
                If spec <> "" Then spec &= Environment.NewLine
                Dim periodo As String = txtPeriodoDuracion.Text
                ' A value of 1 switches the unit to its singular form, so the text reads "1 Mes"
                ' rather than "1 Meses".
                If udDuracion.Value = 1 Then
                    Select Case txtPeriodoDuracion.Text
                        Case "Meses"
                            periodo = "Mes"
                        Case "Dias"
                            periodo = "Dia"
                    End Select


                End If
                spec &= "> Plazo caducidad del presente es de " & udDuracion.Value & " " & periodo & " desde la fecha"
            End If
            ' When txtOtras is empty, Split still returns one empty element, so spec ends with a
            ' bare "> " line.
            If spec <> "" Then spec &= Environment.NewLine
            Dim Lineas As String() = txtOtras.Text.Split({Environment.NewLine}, StringSplitOptions.None)
            Dim otras As String = String.Join(Environment.NewLine, Lineas.Select(Function(line) "> " & line))
            spec &= otras

            execSql("INSERT INTO ing_presupuestospartidas (orden, idpresupuesto, referencia, concepto, detalle) VALUES (" & index & ", " & maxIdPresupuesto & ", '', 'Otras especificaciones', '" & spec.Replace("'", "''") & "')", bdEmpresaServer)
        End If

        bgwPresupuesto.ReportProgress(5)
        '------------------------------------------------------------------------------------------------------------------------------------
        'actualizamos las sumas
        Dim rwSumas As DataRow = consultar("SELECT SUM(total) sumaBases, SUM(cuotaiva) sumaIvas, (SUM(total)+SUM(cuotaiva)) sumasTotal FROM ing_presupuestospartidas WHERE idpresupuesto=" & maxIdPresupuesto & "", bdEmpresaServer).Rows(0)
        '--update de totales
        execSql("UPDATE ing_presupuestos SET " &
                " base='" & formatoDecimalDb(rwSumas("sumaBases") & "") & "'" &
                ", iva='" & IVAGENERAL & "'" &
                ", total='" & formatoDecimalDb(rwSumas("sumasTotal") & "") & "'" &
                " WHERE id=" & maxIdPresupuesto & "", bdEmpresaServer)

        bgwPresupuesto.ReportProgress(6)

        Return maxIdPresupuesto
    End Function


    ''' <summary>
    ''' Returns the task's description, or an empty string when it is null, so the later quote
    ''' doubling never receives DBNull.
    ''' </summary>
    Private Function detalle(rwTarea As DataRow) As String
        Dim resultado As String = ""
        If IsDBNull(rwTarea("descripcion")) = False Then resultado = rwTarea("descripcion")

        Return resultado
    End Function

    ''' <summary>
    ''' Binds the activity combo to the shared activity list and preselects the given activity id.
    ''' </summary>
    Friend Sub cargarActividades(actividad As Integer)
        Dim dtActividades As DataTable = modFunciones_comunes.cargarActividades(False)

        txtActividad.DataSource = dtActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        txtActividad.SelectedValue = actividad
    End Sub

    Private Sub chCaducidad_CheckedChanged(sender As Object, e As EventArgs) Handles chCaducidad.CheckedChanged
        If chCaducidad.Checked = True Then
            udDuracion.Visible = True
            txtPeriodoDuracion.Visible = True
            ' Ticking the box resets the expiry period to 2 months each time.
            udDuracion.Value = 2
            txtPeriodoDuracion.Text = "Meses"
        Else
            udDuracion.Visible = False
            txtPeriodoDuracion.Visible = False

        End If
    End Sub

    Private Sub bgwPresupuesto_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwPresupuesto.DoWork
        Dim margenBeneficio As Decimal = 0
        ' An empty margin means 0; any other text is converted implicitly to Decimal.
        If txtMargenBeneficio.Text <> "" Then margenBeneficio = txtMargenBeneficio.Text
        ' The worker itself is passed in so the function can report its own progress steps.
        Dim id As Integer = convertirPresupuesto(Me.bgwPresupuesto, margenBeneficio)
        e.Result = id
    End Sub

    Private Sub bgwPresupuesto_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgwPresupuesto.ProgressChanged
        ' Progress events are raised on the thread that started the worker, so the progress form
        ' can be updated here.
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    Private Sub bgwPresupuesto_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwPresupuesto.RunWorkerCompleted
        frmProgreso.Close()
        ' e.Result carries the budget id that DoWork stored.
        Dim idPresupuesto As Integer = e.Result

        'modificamos el presupuesto

        '-----------------------------------------------------------------------------------------------------
        Dim presupuestoSerieDerecha As Boolean = serieIquierda(txtActividad.SelectedValue, "seriepresupuesto")

        ' A company setting chooses between the extended and the standard budget editor; both
        ' branches prepare the editor in the same way.
        If RWEMPRESA("modIngPresupuestoExt") = True Then
            Dim form As frmEditarPresupuestoEx = frmEditarPresupuestoEx
            form.Text = "Modificar presupuesto"
            form.cargarActividades(txtActividad.SelectedValue)
            form.lbid.Text = idPresupuesto

            If presupuestoSerieDerecha = True Then
                Dim temp = form.txtNumero.Left
                Dim temp2 = form.txtSerie.Left
                form.txtNumero.Left = temp2
                form.txtSerie.Left = temp
            End If

            ' lbid must be set before cargarpresupuesto, which loads the budget just created.
            form.cargarpresupuesto()
            form.chBloqueo.Checked = True
            'permisos
            Dim arrPermisos As String() = traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 1).Split(",")
            form.chBloqueo.Visible = arrPermisos(1)
            form.btnModificarEspecificaciones.Visible = arrPermisos(1)


            ' The editor is modal, so the project update below runs only after the user closes it.
            form.ShowDialog()
            form = Nothing

        Else
            Dim form As frmEditarPresupuesto = frmEditarPresupuesto
            form.Text = "Modificar presupuesto"
            form.cargarActividades(txtActividad.SelectedValue)
            form.lbid.Text = idPresupuesto

            If presupuestoSerieDerecha = True Then
                Dim temp = form.txtNumero.Left
                Dim temp2 = form.txtSerie.Left
                form.txtNumero.Left = temp2
                form.txtSerie.Left = temp
            End If

            form.cargarpresupuesto()
            form.chBloqueo.Checked = True

            'permisos
            Dim arrPermisos As String() = traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 1).Split(",")
            form.chBloqueo.Visible = arrPermisos(1)
            form.btnModificarEspecificaciones.Visible = arrPermisos(1)

            form.ShowDialog()
            form = Nothing

        End If


        'Marcamos idpresupuesto en el proyecto
        execSql("UPDATE pyt_proyectos SET idPresupuesto=" & idPresupuesto & " WHERE id=" & lbIdProyecto.Text & "", bdEmpresaServer)


        ' Marks the budgeted box on the open project editor form before this form disposes itself.
        frmEditarProyecto.chPresupuestado.Checked = True
        Me.Dispose()

    End Sub

    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        buscarCliente()
    End Sub

    ''' <summary>
    ''' After the client list closes, a non-zero lbIdClienteLocal is taken as a chosen local client,
    ''' and its name is loaded.
    ''' </summary>
    Private Sub buscarCliente()
        With frmListadoClientes
            .lbDestino.Text = "editarProyectoPresupuestoEx"
            .ShowDialog()
            If lbIdClienteLocal.Text <> 0 Then
                cargarClienteLocal()
            End If
        End With
    End Sub

    Private Sub cargarClienteLocal()
        Dim sql As String = "SELECT ing_clientes.nombre, ing_clientes_locales.nombrecomercial FROM " &
                                         "ing_clientes_locales JOIN " &
                                         "ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id " &
                                         "WHERE ing_clientes_locales.id=" & lbIdClienteLocal.Text & ""

        ' Rows(0) assumes the local client id exists and has a matching parent client.
        Dim rw As DataRow = consultar(sql, bdEmpresaServer).Rows(0)

        Dim nombre = rw("nombre")
        ' A different trade name is appended in brackets, so a client named A with trade name B
        ' shows as "A (B)".
        If rw("nombrecomercial") <> nombre Then
            nombre &= " (" & rw("nombrecomercial") & ")"
        End If
        txtNombreCliente.Text = nombre
    End Sub

    Private Sub txtMargenBeneficio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMargenBeneficio.KeyPress
        'Si pulsamos punto, teclearemos en su lugar coma
        If e.KeyChar = "." Then
            ' The period keystroke is swallowed and a comma is sent instead, so decimals are typed
            ' with a comma.
            e.Handled = True
            Call SendKeys.Send(",")
        End If

        ' Any character outside digits, separators, minus and backspace is blanked out.
        If InStr(1, "0123456789.,-" & vbBack, e.KeyChar) = 0 Then e.KeyChar = ""


    End Sub
End Class
