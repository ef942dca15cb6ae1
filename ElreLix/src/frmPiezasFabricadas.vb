' Lists, for one calendar year, each part line that workers produced on work orders, joined to the
' albaran lines that reference it, and shows time spent and a profit figure per row. cargarListado
' builds the query from the year selector, the semicolon-separated worker list and the search box,
' stores the result in filtrado and fills the list view. The event handlers re-run it after the
' worker selector dialog closes, when the year changes, or when a debounce timer fires. Printing
' and PDF export both rebuild a DataTable from the list view, so they output exactly the rows
' currently shown.
Imports MySql.Data.MySqlClient

Public Class frmPiezasFabricadas

    ''' <summary>
    ''' Result of the last query; each call to cargarListado replaces it.
    ''' </summary>
    Dim filtrado As DataTable

    Friend Sub cargarListado()
        Dim ejercicio As Integer
        ejercicio = Convert.ToInt32(udEjercicio.Value)

        Dim condEmpleados As String = ""
        If txtObreros.Text <> "" Then
            ' Each name must equal the worker's full name joined with single spaces, and the names
            ' are joined with OR so a row matches any listed worker; backslashes and quotes are
            ' doubled before embedding.
            Dim misEmpleados() As String = txtObreros.Text.Split(";")
            For i = 0 To misEmpleados.Length - 1
                If condEmpleados <> "" Then condEmpleados &= " OR "
                condEmpleados &= "CONCAT(rrhh_obreros.nombre,' ', rrhh_obreros.apellido1,' ', rrhh_obreros.apellido2) = '" & misEmpleados(i).Replace("\", "\\").Replace("'", "''") & "'"
            Next
            ' The parentheses keep the OR terms from escaping the AND with the date range.
            condEmpleados = "  AND (" & condEmpleados & ")"
        End If

        Dim condPieza As String = ""
        If txtBuscar.Text <> "" Then
            condPieza = " AND alm_productos.concepto LIKE '%" & txtBuscar.Text.Replace("\", "\\").Replace("'", "''") & "%'"
        End If

        ' The inner join with the albaran lines drops part lines that no albaran line references,
        ' and grouping by part line and price sums albaran quantities per price, so one part line
        ' sold at two prices yields two rows.
        filtrado = consultar("SELECT ing_partestrabajopiezas.id, ing_partestrabajo.fecha, CONCAT(rrhh_obreros.nombre,' ', rrhh_obreros.apellido1,' ', rrhh_obreros.apellido2) obrero, alm_productos.concepto pieza, " &
            "ing_partestrabajopiezas.cantidad cantidadParte, ing_partestrabajopiezas.horaFin, ing_partestrabajopiezas.horaInicio, TIMEDIFF(ing_partestrabajopiezas.horaFin, ing_partestrabajopiezas.horaInicio) AS tiempo, " &
            "rrhh_obreros.costeServicio, SUM(ing_albaranespartidasPiezas.cantidad) cantidadAlbaran, ing_albaranespartidasPiezas.precio " &
            "FROM ing_partestrabajopiezas JOIN ing_partestrabajo ON ing_partestrabajopiezas.idParte=ing_partestrabajo.id " &
            "JOIN rrhh_obreros ON ing_partestrabajo.idobrero=rrhh_obreros.id " &
            "JOIN alm_productos ON ing_partestrabajopiezas.idPieza=alm_productos.id " &
            "JOIN ing_albaranespartidasPiezas ON ing_partestrabajopiezas.id=ing_albaranespartidasPiezas.idPartidaParte " &
            "WHERE ing_partestrabajo.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31'" & condEmpleados & " " & condPieza & " GROUP BY ing_partestrabajopiezas.id, ing_albaranespartidasPiezas.precio", bdEmpresaServer)
        ' Clearing first keeps list item index i equal to row index i in the loop below.
        lvListado.Items.Clear()

        ' Subitems are added in a fixed order (date, worker, part, quantity, time, profit) that
        ' tablaImpresion reads back by position.
        For i = 0 To filtrado.Rows.Count - 1
            lvListado.Items.Add(filtrado.Rows(i)("id"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows(i)("fecha"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows(i)("obrero"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows(i)("pieza"))

            Dim cantidadPartTrabajo As Double = filtrado.Rows(i)("cantidadParte")
            lvListado.Items(i).SubItems.Add(FormatNumber(cantidadPartTrabajo))

            Dim cantidadAlbaranCompras As Double = filtrado.Rows(i)("cantidadAlbaran")

            Dim tiempoSpan As TimeSpan
            ' The TIMEDIFF value arrives as text; an empty subitem is still added when it does not
            ' parse, so the profit stays at position 6.
            If TimeSpan.TryParse(filtrado.Rows(i)("tiempo").ToString(), tiempoSpan) Then
                lvListado.Items(i).SubItems.Add(tiempoSpan.ToString("hh\:mm"))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If

            Dim beneficio As Double = 0
            If cantidadAlbaranCompras <> 0 Then
                ' Time per part times the albaran quantity times the hourly cost; e.g. 08:00–10:00
                ' is 2 hours, 40 parts made, 20 on the albaran, cost 30: 2 / 40 * 20 * 30 = 30,
                ' and at price 5 the profit is 20 * 5 - 30 = 70.
                Dim costeRectificacion As Double = (CDbl(calcularHoras(filtrado.Rows(i)("horaInicio"), filtrado.Rows(i)("horaFin"))) / cantidadPartTrabajo * cantidadAlbaranCompras * filtrado.Rows(i)("costeServicio"))      'Coste de rectificaciones
                beneficio = CDbl(cantidadAlbaranCompras * filtrado.Rows(i)("precio")) - costeRectificacion
            End If

            ' The profit subitem exists only when nonzero, so such rows have six subitems; zero or
            ' negative results are shown in red.
            If beneficio <> 0 Then
                lvListado.Items(i).SubItems.Add(FormatNumber(beneficio))
            End If
            If beneficio <= 0 Then
                lvListado.Items(i).ForeColor = Color.Red
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the end minus the start in hours, rounded through FormatNumber's default decimals; a
    ''' negative value results when the end is earlier, and 0 when either value fails to parse.
    ''' </summary>
    Private Function calcularHoras(strHoraInicio As String, strHoraFin As String)
        'Comprobamos que las dos fechas son válidas
        Dim horas As Double = 0
        Try
            Dim fechaInicio As TimeSpan = TimeSpan.Parse(strHoraInicio)
            Dim fechaFin As TimeSpan = TimeSpan.Parse(strHoraFin)
            Dim diferencia As TimeSpan = fechaFin.Subtract(fechaInicio)
            Dim horasDiferencia As Decimal = diferencia.TotalHours
            horas = FormatNumber(horasDiferencia)
        Catch ex As Exception

        End Try

        Return horas
    End Function

    Private Sub frmPiezasFabricadas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub btnModificarEspecificaciones_Click(sender As Object, e As EventArgs) Handles btnModificarEspecificaciones.Click
        ' Reloads after the dialog closes, whatever its result.
        frmSelectorTrabajadores.ShowDialog()
        cargarListado()
    End Sub

    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        ' Only changes made while the control has focus reload, so values set from code do not
        ' trigger a query.
        If udEjercicio.Focused Then cargarListado()
    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        tmBusqueda.Stop()
        cargarListado()
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        ' Restarting on every keystroke delays the query until typing pauses for the timer
        ' interval; the Tick handler stops the timer so it fires once.
        tmBusqueda.Stop()
        tmBusqueda.Start()
    End Sub

    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImpListado.Click
        Dim registros As New DataTable("registros")
        tablaImpresion(registros)
        imprimirPiezasFabricadas(registros)
    End Sub

    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click

        'Opciones al generar el PDF. Se puede  [Guardar], Ver [Ver], Guardar y Ver [GuardarVer]
        Dim opcionesPdf As String = "Guardar"
        ' A stored setting overrides the default mode; a null value keeps Guardar.
        If Not IsDBNull(RWCONTROL("opcionespdf")) Then
            opcionesPdf = RWCONTROL("opcionespdf")
        End If

        Dim strArchivo As String = ""
        ' Only the Guardar mode asks for a path; in the other modes strArchivo stays empty and the
        ' name passed is just ".pdf". Cancelling the dialog aborts the export.
        If opcionesPdf = "Guardar" Then
            With sfdPdf
                .Filter = ""
                .Title = "Listado de partes de trabajo"
                .FileName = Me.Text
                If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                If .FileName <> "" Then strArchivo = sfdPdf.FileName
            End With
        End If

        Dim registros As New DataTable("registros")
        tablaImpresion(registros)
        pdfPiezasFabricadas(registros, strArchivo & ".pdf", opcionesPdf)
    End Sub

    ''' <summary>
    ''' Defines the report columns, then copies each list item by subitem position; rendimiento
    ''' stays null for rows without a profit subitem.
    ''' </summary>
    Private Sub tablaImpresion(tabla As DataTable)
        Dim id As New DataColumn("id")
        id.DataType = System.Type.GetType("System.Int32")
        tabla.Columns.Add(id)
        Dim fecha As New DataColumn("fecha")
        fecha.DataType = System.Type.GetType("System.String")
        tabla.Columns.Add(fecha)
        Dim obrero As New DataColumn("obrero")
        obrero.DataType = System.Type.GetType("System.String")
        tabla.Columns.Add(obrero)
        Dim pieza As New DataColumn("pieza")
        pieza.DataType = System.Type.GetType("System.String")
        tabla.Columns.Add(pieza)
        Dim cantidad As New DataColumn("cantidad")
        cantidad.DataType = System.Type.GetType("System.Decimal")
        tabla.Columns.Add(cantidad)
        Dim tiempo As New DataColumn("tiempo")
        tiempo.DataType = System.Type.GetType("System.String")
        tabla.Columns.Add(tiempo)
        Dim rendimiento As New DataColumn("rendimiento")
        rendimiento.DataType = System.Type.GetType("System.Decimal")
        tabla.Columns.Add(rendimiento)

        Dim fila As DataRow = tabla.NewRow
        For i = 0 To lvListado.Items.Count - 1
            fila = tabla.NewRow
            fila("id") = lvListado.Items(i).Text
            fila("fecha") = lvListado.Items(i).SubItems(1).Text
            fila("obrero") = lvListado.Items(i).SubItems(2).Text
            fila("pieza") = lvListado.Items(i).SubItems(3).Text
            fila("cantidad") = lvListado.Items(i).SubItems(4).Text
            fila("tiempo") = lvListado.Items(i).SubItems(5).Text
            If lvListado.Items(i).SubItems.Count > 6 Then fila("rendimiento") = lvListado.Items(i).SubItems(6).Text
            tabla.Rows.Add(fila)
        Next
    End Sub

    Private Sub frmPiezasFabricadas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dispose()
    End Sub
End Class
