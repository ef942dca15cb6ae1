''' <summary>
''' Lists work reports (partes de trabajo) for one fiscal year, filtered by date range, worker,
''' series, activity and a search by report number or client name. Most filter changes funnel into
''' cargarListado, which rebuilds one SQL query, stores the rows in filtrado, fills the list view
''' and totals the service hours. The print and PDF exports reuse filtrado, so they output exactly
''' what is on screen. lbid carries the selected report id into the edit form and the delete, and
''' activarBusqueda or a Focused check stops handlers from querying while the form is being set up.
''' </summary>
Public Class frmListadoPartesTrabajo

    ''' <summary>
    ''' Holds the rows from the last cargarListado call; the print and PDF buttons pass this table
    ''' on instead of querying again.
    ''' </summary>
    Dim filtrado As DataTable
    Dim activarBusqueda As Boolean 'Para que no busque durante la carga del formulario


    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click

        ' Sets up the shared edit form before showing it modally. Its date box holds only
        ' day/month, and the year is shown separately as "/" plus the selected fiscal year.
        With frmEditarParteTrabajo
            .Text = "Nuevo Parte de trabajo"
            .lbejercicio.Text = "/" & udEjercicio.Value

            ' The default day depends on how the chosen year compares with the current one: a past
            ' year gets 31/12, the current year gets today's day/month, and a future year gets
            ' 01/01. Format returns the year as a string, which VB converts for the comparison.
            If udEjercicio.Value < Format(Date.Now, "yyyy") Then
                .txtFecha.Text = "31/12"
            End If
            If udEjercicio.Value = Format(Date.Now, "yyyy") Then
                .txtFecha.Text = Format(Date.Now, "dd/MM")
            End If

            If udEjercicio.Value > Format(Date.Now, "yyyy") Then
                .txtFecha.Text = "01/01"
            End If

            .cargarActividades(txtActividad.SelectedValue)
            .numeroparte()
            .ShowDialog()
        End With


        ' ShowDialog blocks until the edit form closes, so this reload picks up the report just
        ' saved.
        Me.cargarListado()


    End Sub

    ''' <summary>
    ''' Builds and runs the listing query from every filter control, then refills lvListado and the
    ''' hours total. The date boxes hold "dd/MM" and the labels hold "/yyyy", so together they form
    ''' a full date for formatoFechaDb.
    ''' </summary>
    Sub cargarListado()
        Dim desde, hasta As String
        Dim nombre As String
        Dim filtroObrero As String
        Dim filtroSerie As String
        Dim filtroActividad As String


        desde = formatoFechaDb(txtDesdeFecha.Text & lbDesdeEjercicio.Text)
        hasta = formatoFechaDb(txtHastaFecha.Text & lbHastaEjercicio.Text)
        filtroObrero = ""
        ' A SelectedValue of 0 means no worker filter. Each filter fragment starts with AND, so
        ' unused filters drop out as empty strings.
        If txtObreros.SelectedValue <> 0 Then
            filtroObrero = " AND ing_partestrabajo.idobrero=" & txtObreros.SelectedValue & " "
        End If
        If txtSerie.Text = "Todas" Then
            filtroSerie = ""
        Else
            filtroSerie = "AND serie='" & textoSql(txtSerie.Text) & "'"
        End If

        If txtActividad.SelectedValue = 0 Then
            filtroActividad = ""
        Else
            filtroActividad = "AND idactividad=" & txtActividad.SelectedValue & ""
        End If

        ' Number search: an empty box becomes "%", which matches every report number in the range.
        If opNumero.Checked = True Then
            If txtBuscar.Text <> "" Then
                nombre = txtBuscar.Text
            Else
                nombre = "%"
            End If
            ' Before quoting, backslashes are doubled and then single quotes are doubled, so the
            ' search text cannot close the LIKE literal. papelera=0 keeps out rows marked as in
            ' the bin.
            filtrado = consultar("SELECT ing_partestrabajo.* , (ing_clientes_locales.nombrecomercial) cliente, CONCAT(rrhh_obreros.nombre,' ',rrhh_obreros.apellido1,' ',rrhh_obreros.apellido2) obrero FROM ing_partestrabajo JOIN ing_clientes_locales ON ing_partestrabajo.idclientelocal=ing_clientes_locales.id JOIN rrhh_obreros ON ing_partestrabajo.idobrero=rrhh_obreros.id WHERE ing_partestrabajo.fecha BETWEEN '" & desde & "' AND '" & hasta & "' And ing_partestrabajo.numero Like '" & Replace(Replace(nombre, "\", "\\"), "'", "''") & "' " & filtroObrero & " " & filtroSerie & " " & filtroActividad & " AND ing_partestrabajo.papelera=0 ORDER BY ing_partestrabajo.fecha, ing_partestrabajo.numero", bdEmpresaServer)
        End If

        ' Name search matches the client's trade name. "orden alfabetico" gives a prefix match
        ' ("ab%") and "contenido" gives a substring match ("%ab%").
        If opNombre.Checked = True Then
            If txtTipoBusqueda.Text = "orden alfabetico" Then
                nombre = txtBuscar.Text & "%"
            End If
            If txtTipoBusqueda.Text = "contenido" Then
                nombre = "%" & txtBuscar.Text & "%"
            End If
            filtrado = consultar("SELECT ing_partestrabajo.* , (ing_clientes_locales.nombrecomercial) cliente, CONCAT(rrhh_obreros.nombre,' ',rrhh_obreros.apellido1,' ',rrhh_obreros.apellido2) obrero FROM ing_partestrabajo JOIN ing_clientes_locales ON ing_partestrabajo.idclientelocal=ing_clientes_locales.id JOIN rrhh_obreros ON ing_partestrabajo.idobrero=rrhh_obreros.id WHERE ing_partestrabajo.fecha BETWEEN '" & desde & "' AND '" & hasta & "' And ing_clientes_locales.nombrecomercial Like '" & Replace(Replace(nombre, "\", "\\"), "'", "''") & "'" & filtroObrero & " " & filtroSerie & " " & filtroActividad & " AND ing_partestrabajo.papelera=0 ORDER BY ing_partestrabajo.fecha, ing_partestrabajo.numero", bdEmpresaServer)
        End If

        lvListado.Items.Clear()

        Dim totalHoras As Double = 0

        ' When there are results, the first row's id is preselected so Modificar has a target
        ' without a click. With no rows, lbid keeps its previous value.
        If filtrado.Rows.Count <> 0 Then
            lbid.Text = filtrado.Rows(0).Item("id")
        End If
        ' Items are added in row order after Clear, so Items(i) is the item for row i when the
        ' subitems are appended.
        For i As Integer = 0 To filtrado.Rows.Count - 1
            lvListado.Items.Add(filtrado.Rows(i).Item("id"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("fecha"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("numero") & filtrado.Rows(i).Item("serie"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("obrero"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("cliente"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("horasservicio") & " horas")

            ' For example, rows with 7.5 and 8 hours give 15.5, which FormatNumber shows using the
            ' regional settings.
            totalHoras += filtrado.Rows(i).Item("horasservicio")
        Next

        lvListado.HideSelection = True

        lbTotalHoras.Text = FormatNumber(totalHoras) & " horas"

    End Sub


    ''' <summary>
    ''' Setting udEjercicio here fires ValueChanged, which fills the year labels but does not query,
    ''' because activarBusqueda is still False.
    ''' </summary>
    Private Sub frmListadopresupuestos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim permiso() As String
        ' Element 1 of the translated permission list is converted with CBool, so it must be text
        ' that converts to Boolean. It controls both add and delete.
        permiso = traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 2).Split(",")
        btnAñadir.Visible = CBool(permiso(1))
        btnEliminar.Visible = CBool(permiso(1))


        udEjercicio.Value = Format(Date.Now, "yyyy")

        txtTipoBusqueda.Text = "orden alfabetico"


        ' Workers are loaded first because cargarListado reads txtObreros.SelectedValue. Only
        ' after the first listing is activarBusqueda turned on.
        Call cargarObreros()
        Call cargarListado()
        activarBusqueda = True 'ya en el final de la carga de formulario se indica que al buscar si puede.
        txtBuscar.Select()
    End Sub

    Private Sub cargarObreros()

        Dim obreros As DataTable

        obreros = modFunciones_comunes.cargarObreros

        txtObreros.DataSource = obreros
        txtObreros.ValueMember = "id"
        txtObreros.DisplayMember = "nombre"

        txtObreros.Text = "Todos"


    End Sub

    ''' <summary>
    ''' Clicking empty space leaves SelectedItems empty and the index throws. The empty Catch keeps
    ''' the previous lbid.
    ''' </summary>
    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        Try
            lbid.Text = lvListado.SelectedItems(0).Text
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        Call modificarParteTrabajo()
    End Sub

    ''' <summary>
    ''' Opens the edit form for the id in lbid. The lock box starts checked, and the same permission
    ''' element controls whether it and the form's add/delete buttons show.
    ''' </summary>
    Sub modificarParteTrabajo()
        Dim permiso() As String
        If lbid.Text <> "" Then

            With frmEditarParteTrabajo
                .Text = "Modificar Parte de trabajo"
                .lbid.Text = lbid.Text
                .cargarActividades(txtActividad.SelectedValue)
                .cargarParte()
                .chBloqueo.Checked = True
                permiso = traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 2).Split(",")
                .chBloqueo.Visible = CBool(permiso(1))
                .btnAñadir.Visible = CBool(permiso(1))
                .btnEliminar.Visible = CBool(permiso(1))
                .ShowDialog()
            End With
            ' Reloads after the modal dialog closes, so any edits show in the list.
            Call cargarListado()
        Else
            MsgBox("Seleccione la presupuesto que quiere modificar", 64, "Aviso")
        End If

    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        Call eliminarpresupuesto()
    End Sub

    ''' <summary>
    ''' Uses the list selection rather than lbid, so a report must be highlighted. MsgBox style 36
    ''' is Yes/No with a question icon, and a result of 6 is Yes.
    ''' </summary>
    Sub eliminarpresupuesto()

        If lvListado.SelectedItems.Count = 0 Then
            MsgBox("Seleccione el Parte de trabajo que quiere eliminar", 64, "Aviso")
            Exit Sub
        End If
        lbid.Text = lvListado.SelectedItems(0).Text
        If MsgBox("¿Seguro que deseas eliminar el Parte de trabajo seleccionado?", 36, "Pregunta") = 6 Then
            execSql("DELETE FROM ing_partestrabajo WHERE id=" & lbid.Text & "", bdEmpresaServer)
            lbid.Text = ""
        End If
        ' The list reloads whether or not the deletion was confirmed.
        Me.cargarListado()

    End Sub

    Private Sub opNumero_CheckedChanged(sender As Object, e As EventArgs) Handles opNumero.CheckedChanged
        ' A radio button change during loading would otherwise query before the worker combo is
        ' filled.
        If activarBusqueda = True Then 'si el formulario ya cargo al 100% puede buscar.
            Call cargarListado()
        End If
        txtBuscar.Focus()
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        If activarBusqueda = True Then 'si el formulario ya cargo al 100% puede buscar.
            Call cargarListado()
        End If
    End Sub

    Private Sub txtTipoBusqueda_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoBusqueda.SelectedIndexChanged
        ' Setting the combo's text in Load fires this event while the combo is unfocused, so only
        ' a change made by the user reloads.
        If txtTipoBusqueda.Focused = True Then 'Sólo cuando este enfocado el combo (humanamente modificado)
            txtBuscar.Focus()
            Call cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' formatoDDMM normalises the typed text using the fiscal year before the range is used. Losing
    ''' focus always reloads.
    ''' </summary>
    Private Sub txtDesdeFecha_LostFocus(sender As Object, e As EventArgs) Handles txtDesdeFecha.LostFocus
        txtDesdeFecha.Text = formatoDDMM(txtDesdeFecha.Text, udEjercicio.Value)
        Call cargarListado()
    End Sub

    Private Sub txtHastaFecha_LostFocus(sender As Object, e As EventArgs) Handles txtHastaFecha.LostFocus
        txtHastaFecha.Text = formatoDDMM(txtHastaFecha.Text, udEjercicio.Value)
        Call cargarListado()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        Call enviarDatos()
    End Sub

    ''' <summary>
    ''' The action depends on lbDestino: empty opens the editor, and "editarFactura" disposes this
    ''' form. Any other value does nothing.
    ''' </summary>
    Private Sub enviarDatos()

        Select Case lbDestino.Text
            Case "" 'si el formulario lo llama el menú
                Call modificarParteTrabajo()
            Case "editarFactura"
                Me.Dispose()
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' The labels supply the "/yyyy" part that cargarListado, cargarSeries and fechasMes append to
    ''' the day/month boxes.
    ''' </summary>
    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value

        If activarBusqueda = True Then 'si el formulario ya cargo al 100% puede buscar.
            Call cargarListado()
        End If

    End Sub

    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImpListado.Click

        ' Prints the rows already in filtrado, with the dates as shown, so the output matches the
        ' current filters.
        modIngresos.listadopartestrabajo(filtrado, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text)

    End Sub

    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                Call eliminarpresupuesto()
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' The PDF mode comes from the control row and defaults to "Guardar" when the column is null.
    ''' Only that mode asks for a path, and cancelling the dialog stops the export.
    ''' </summary>
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        Dim opcionespdf As String
        opcionespdf = "Guardar"
        If Not IsDBNull(RWCONTROL("opcionespdf")) Then
            opcionespdf = CStr(RWCONTROL("opcionespdf"))
        End If
        Dim rutaSave As String
        rutaSave = ""
        If opcionespdf = "Guardar" Then
            With sfdPdf
                .Filter = "" 'Establecemos el filtro.
                .Title = "Listado de partes de trabajo" 'Le damos un titulo.
                .FileName = Me.Text 'Ponemos un nombre por defecto.
                If .ShowDialog() <> DialogResult.OK Then Exit Sub 'Mostramos el formulario.
                If .FileName <> "" Then
                    rutaSave = sfdPdf.FileName
                End If
            End With
        End If

        ' ".pdf" is appended to the chosen name. In any other mode rutaSave stays empty, so only
        ' ".pdf" is passed.
        modIngresos.listadopartestrabajoPdf(filtrado, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text, rutaSave & ".pdf", opcionespdf)


    End Sub

    ''' <summary>
    ''' Enter in the search box does the same as a double click on the list, acting on the
    ''' preselected or clicked id.
    ''' </summary>
    Private Sub txtBuscar_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBuscar.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Call enviarDatos()
                e.Handled = True  'Codigo para que el programa no siga buscando el siguiente control
            Case Else

        End Select
    End Sub

    Private Sub GroupBox1_MouseMove(sender As Object, e As MouseEventArgs) Handles GroupBox1.MouseMove

    End Sub

    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs)
        Dim facturaId, Anyo As Integer, fila As DataRow, filas As DataTable

        If lbid.Text = "" Then
            MsgBox("Seleccione el prespuesto a duplicar", 64, "Aviso")
            Exit Sub
        End If
        If MsgBox("¿Quieres duplicar el presupuesto seleccionado?", 68, "Aviso") = 6 Then
            'copiar la presupuesto manteniendo año, mes, cliente, obra, etc.
            fila = consultar("SELECT * FROM  ing_presupuestos  WHERE Id=" & lbid.Text & "", bdEmpresaServer).Rows(0)
            Anyo = 1
            Try
                Anyo = consultar("SELECT MAX(numero)+1 maxNumero FROM ing_presupuestos WHERE fecha BETWEEN '" & Date.Now.Year & "-01-01' AND '" & Date.Now.Year & "-12-31' ", bdEmpresaServer).Rows(0)("maxNumero")
            Catch ex As Exception

            End Try
            execSql("INSERT INTO ing_presupuestos(fecha, numero, serie, idcliente, cliente, obra, formapago, numpagos, pago1, pago2, pago3, pago4, iban, base, iva, retencion, total, idactividad)" &
            "VALUES ('" & formatoFechaDb(Date.Now.ToShortDateString) & "', '" & Anyo & "', '" & textoSql(fila("serie")) & "',  " & fila("idcliente") & ", '" & textoSql(fila("cliente")) & "', '" & textoSql(fila("obra")) & "', '" & textoSql(fila("formapago")) & "', " & fila("numpagos") & ", '" & textoSql(fila("pago1")) & "', '" & textoSql(fila("pago2")) & "', '" & textoSql(fila("pago3")) & "', '" & textoSql(fila("pago4")) & "', '" & textoSql(fila("iban")) & "',  '" & formatoDecimalDb(fila("base")) & "', '" & formatoDecimalDb(fila("iva")) & "', '" & formatoDecimalDb(fila("retencion")) & "', '" & formatoDecimalDb(fila("total")) & "', " & fila("idactividad") & ")", bdEmpresaServer)

            'Después se necesita saber el id de la presupuesto insertada
            facturaId = consultar("SELECT Max(ing_presupuestos.id) AS MaxDeid FROM ing_presupuestos", bdEmpresaServer).Rows(0)("MaxDeid")

            filas = consultar("SELECT * FROM ing_presupuestospartidas WHERE idpresupuesto=" & lbid.Text & " ORDER BY id", bdEmpresaServer)
            For i As Integer = 0 To filas.Rows.Count - 1
                execSql("INSERT INTO ing_presupuestospartidas (idpresupuesto, orden,  referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion)" &
"VALUES(" & facturaId & ", " & filas.Rows(i).Item("orden") & ", '" & textoSql(filas.Rows(i).Item("referencia")) & "', '" & textoSql(filas.Rows(i).Item("concepto")) & "', '" & formatoDecimalDb(filas.Rows(i).Item("cantidad")) & "', '" & formatoDecimalDb(filas.Rows(i).Item("precio")) & "', '" & formatoDecimalDb(filas.Rows(i).Item("subtotal")) & "', '" & formatoDecimalDb(filas.Rows(i).Item("dto")) & "', '" & formatoDecimalDb(filas.Rows(i).Item("total")) & "', '" & formatoDecimalDb(filas.Rows(i).Item("iva")) & "', '" & formatoDecimalDb(filas.Rows(i).Item("cuotaiva")) & "', '" & formatoDecimalDb(filas.Rows(i).Item("retencion")) & "', '" & formatoDecimalDb(filas.Rows(i).Item("cuotaretencion")) & "')", bdEmpresaServer)


            Next

            Me.cargarListado()


        End If
    End Sub

    ''' <summary>
    ''' Turns Nothing or DBNull into an empty string, and otherwise doubles backslashes and single
    ''' quotes so the value can sit inside a quoted SQL literal.
    ''' </summary>
    Private Function textoSql(valor As Object) As String
        If valor Is Nothing OrElse IsDBNull(valor) Then
            Return ""
        End If
        Return Replace(Replace(CStr(valor), "\", "\\"), "'", "''")
    End Function

    Private Sub txtObreros_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtObreros.SelectedIndexChanged
        ' Binding the DataSource in cargarObreros fires this event while the combo is unfocused,
        ' so the focus check stops a reload during setup.
        If txtObreros.Focused = True Then 'Sólo cuando este enfocado el combo (humanamente modificado)
            txtBuscar.Focus()
            Call cargarListado()
        End If
    End Sub

    Private Sub txtDesdeFecha_TextChanged(sender As Object, e As EventArgs) Handles txtDesdeFecha.TextChanged

    End Sub

    ''' <summary>
    ''' Fills the day/month boxes from the month name in txtMes. An empty name means the whole year.
    ''' Other text leaves the boxes unchanged.
    ''' </summary>
    Friend Sub fechasMes()

        Select Case Me.txtMes.Text
            Case ""
                Me.txtDesdeFecha.Text = "01/01"
                Me.txtHastaFecha.Text = "31/12"
            Case "Enero"
                Me.txtDesdeFecha.Text = "01/01"
                ' Starting from day 1, AddDays(-Day+1) stays on day 1, AddMonths(1) moves to the
                ' next month's first day, and AddDays(-1) steps back to this month's last day. For
                ' February that gives 29/02 in a leap year and 28/02 otherwise. CDate relies on
                ' the current culture reading the day first.
                Me.txtHastaFecha.Text = CDate("01/01" & lbDesdeEjercicio.Text).AddDays(-CDate("01/01" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1).ToString("dd/MM")
            Case "Febrero"
                Me.txtDesdeFecha.Text = "01/02"
                Me.txtHastaFecha.Text = CDate("01/02" & lbDesdeEjercicio.Text).AddDays(-CDate("01/02" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1).ToString("dd/MM")
            Case "Marzo"
                Me.txtDesdeFecha.Text = "01/03"
                Me.txtHastaFecha.Text = CDate("01/03" & lbDesdeEjercicio.Text).AddDays(-CDate("01/03" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1).ToString("dd/MM")
            Case "Abril"
                Me.txtDesdeFecha.Text = "01/04"
                Me.txtHastaFecha.Text = CDate("01/04" & lbDesdeEjercicio.Text).AddDays(-CDate("01/04" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1).ToString("dd/MM")
            Case "Mayo"
                Me.txtDesdeFecha.Text = "01/05"
                Me.txtHastaFecha.Text = CDate("01/05" & lbDesdeEjercicio.Text).AddDays(-CDate("01/05" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1).ToString("dd/MM")
            Case "Junio"
                Me.txtDesdeFecha.Text = "01/06"
                Me.txtHastaFecha.Text = CDate("01/06" & lbDesdeEjercicio.Text).AddDays(-CDate("01/06" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1).ToString("dd/MM")
            Case "Julio"
                Me.txtDesdeFecha.Text = "01/07"
                Me.txtHastaFecha.Text = CDate("01/07" & lbDesdeEjercicio.Text).AddDays(-CDate("01/07" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1).ToString("dd/MM")
            Case "Agosto"
                Me.txtDesdeFecha.Text = "01/08"
                Me.txtHastaFecha.Text = CDate("01/08" & lbDesdeEjercicio.Text).AddDays(-CDate("01/08" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1).ToString("dd/MM")
            Case "Septiembre"
                Me.txtDesdeFecha.Text = "01/09"
                Me.txtHastaFecha.Text = CDate("01/09" & lbDesdeEjercicio.Text).AddDays(-CDate("01/09" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1).ToString("dd/MM")
            Case "Octubre"
                Me.txtDesdeFecha.Text = "01/10"
                Me.txtHastaFecha.Text = CDate("01/10" & lbDesdeEjercicio.Text).AddDays(-CDate("01/10" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1).ToString("dd/MM")
            Case "Noviembre"
                Me.txtDesdeFecha.Text = "01/11"
                Me.txtHastaFecha.Text = CDate("01/11" & lbDesdeEjercicio.Text).AddDays(-CDate("01/11" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1).ToString("dd/MM")
            Case "Diciembre"
                Me.txtDesdeFecha.Text = "01/12"
                Me.txtHastaFecha.Text = CDate("01/12" & lbDesdeEjercicio.Text).AddDays(-CDate("01/12" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1).ToString("dd/MM")
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Binds the activity combo and selects the first row flagged principal. If no row is flagged,
    ''' the combo keeps its default selection.
    ''' </summary>
    Friend Sub cargarActividades()
        Dim actividades As DataTable

        actividades = modFunciones_comunes.cargarActividades(True)

        txtActividad.DataSource = actividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"

        For i As Integer = 0 To actividades.Rows.Count - 1
            If CBool(actividades.Rows(i)("principal")) Then
                txtActividad.SelectedValue = actividades.Rows(i)("id")
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the series combo from the distinct series found within the current date range, with
    ''' "Todas" first. It reads the date boxes, so it must run after they are set.
    ''' </summary>
    Sub cargarSeries()
        Dim desde, hasta As String
        Dim series As DataTable

        desde = formatoFechaDb(txtDesdeFecha.Text & lbDesdeEjercicio.Text)
        hasta = formatoFechaDb(txtHastaFecha.Text & lbHastaEjercicio.Text)

        series = consultar("SELECT ing_partestrabajo.serie FROM ing_partestrabajo WHERE (((ing_partestrabajo.fecha) Between '" & desde & "' And '" & hasta & "')) GROUP BY ing_partestrabajo.serie ORDER BY ing_partestrabajo.serie", bdEmpresaServer)
        txtSerie.Items.Clear()
        txtSerie.Text = ""
        txtSerie.Items.Add("Todas")
        For i As Integer = 0 To series.Rows.Count - 1
            txtSerie.Items.Add(series.Rows(i)("serie"))
        Next
        ' Resetting to "Todas" makes cargarListado skip the series filter. The combo is unfocused
        ' here, so its change handler does not reload.
        txtSerie.Text = "Todas"

    End Sub

    Private Sub txtMes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtMes.SelectedIndexChanged
        ' The order matters: fechasMes sets the range, cargarSeries lists series for that range,
        ' and cargarListado then queries with both.
        If txtMes.Focused = True Then
            fechasMes()
            cargarSeries()
            Me.cargarListado()

        End If
    End Sub

    Private Sub txtSerie_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtSerie.SelectedIndexChanged
        ' Only a selection made by the user reloads. The programmatic Clear and Text changes in
        ' cargarSeries happen while the combo is unfocused.
        If txtSerie.Focused = True Then
            Me.cargarListado()

        End If
    End Sub

    Private Sub txtActividad_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        ' Only a change made by the user reloads, so binding and preselection in cargarActividades
        ' do not trigger a query.
        If txtActividad.Focused = True Then
            Me.cargarListado()
        End If
    End Sub
End Class
