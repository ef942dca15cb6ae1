''' <summary>
''' Lists rooms with their type, capacity and local, and either returns the chosen rooms to the
''' reservation editor or opens one for editing, depending on lbDestino. cargarListado searches by
''' name, while cargarDisponibles shows a table supplied by the caller and adds checkboxes when
''' chTodos is visible. Double click, btnModificar and btnAceptar all go through enviarDatos.
''' </summary>
Public Class frmListaHabitaciones
    ''' <summary>
    ''' Only cargarListado stores its result here; cargarDisponibles shows the caller's table
    ''' without keeping it.
    ''' </summary>
    Dim filtrado As DataTable

    ''' <summary>
    ''' Todas las habitaciones con su tipo y local, filtradas por nombre.
    ''' </summary>
    Public Sub cargarListado()
        ' LEFT JOINs keep rooms that have no type or local, and the locals come from the common
        ' database named by bdComunServer. Capacity text appears only when adultos is nonzero, for
        ' example 2 gives "2 huespedes". "contenido" adds a leading % for a substring match; any
        ' other criterion matches names that start with the text.
        filtrado = consultar("SELECT h.id, h.nombre, t.tipo, IF(h.adultos<>0, CONCAT(h.adultos,' huespedes'), '') capacidad, l.nombrecomercial situacion FROM hpd_habitaciones h LEFT JOIN hpd_tipos t ON h.idtipo=t.id " &
            "LEFT JOIN " & bdComunServer & ".empresa_locales l ON h.idLocal=l.id WHERE h.nombre LIKE @p0 ORDER BY h.nombre", bdEmpresaServer, If(txtCriterioBusqueda.Text = "contenido", "%", "") & txtBuscar.Text & "%")
        llenarListado(lvListado, filtrado, "nombre", "tipo", "capacidad", "situacion")
    End Sub

    ''' <summary>
    ''' Muestra las habitaciones libres que la reserva ha buscado; con chTodos visible se eligen
    ''' varias marcándolas.
    ''' </summary>
    Friend Sub cargarDisponibles(tabla As DataTable)
        lvListado.CheckBoxes = chTodos.Visible
        llenarListado(lvListado, tabla, "nombre", "tipo", "capacidad", "situacion")
    End Sub

    Private Sub enviarDatos()
        Select Case lbDestino.Text
            Case "editarreserva"
                Dim habitaciones As New ArrayList
                ' With checkboxes the checked items are used, otherwise the selected ones. The
                ' cast gives both branches of If the common IEnumerable type.
                For Each item As ListViewItem In If(lvListado.CheckBoxes, CType(lvListado.CheckedItems, IEnumerable), lvListado.SelectedItems)
                    habitaciones.Add(item.Text)
                Next
                ' With nothing chosen the form stays open.
                If habitaciones.Count = 0 Then Exit Sub
                frmEditarReserva.cargarSeleccionHabitaciones(habitaciones, False)
                Me.Dispose()
            Case Else
                Dim id As String = idSeleccionado(lvListado)
                If id = "" Then Exit Sub
                With frmEditarHabitacion
                    .cargarTipos()
                    .cargarLocales()
                    .lbId.Text = id
                    .cargarDatos()
                    .ShowDialog()
                End With
                ' Reloads after the editor closes so edits and renames show.
                cargarListado()
        End Select
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        frmEditarHabitacion.cargarTipos()
        frmEditarHabitacion.cargarLocales()
        frmEditarHabitacion.ShowDialog()
        cargarListado()
    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        Dim id As String = idSeleccionado(lvListado)
        If id = "" Then Exit Sub
        If MsgBox("¿Seguro que desea eliminar la habitación seleccionada?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Pregunta") = MsgBoxResult.Yes Then
            ' The id is passed as a parameter rather than concatenated into the SQL.
            execSql("DELETE FROM hpd_habitaciones WHERE id=@p0", bdEmpresaServer, id)
            cargarListado()
        End If
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick, btnModificar.Click, btnAceptar.Click
        enviarDatos()
    End Sub

    Private Sub chTodos_Click(sender As Object, e As EventArgs) Handles chTodos.Click
        For Each item As ListViewItem In lvListado.Items
            ' Sets every item to the state of chTodos.
            item.Checked = chTodos.Checked
        Next
    End Sub

    Private Sub filtros_Changed(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged, txtCriterioBusqueda.SelectedIndexChanged
        ' Reloads only when the sender has focus, so changes made from code do not replace a list
        ' loaded by cargarDisponibles.
        If CType(sender, Control).Focused Then cargarListado()
    End Sub

    Private Sub frmListaHabitaciones_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
End Class
