''' <summary>
''' Lists the company's tasks, only pending ones unless chRealizadas is checked, filtered by
''' description, and opens frmEditarTarea to edit or create one. Both filter events reload without
''' checking focus, and the list is reloaded after each dialog.
''' </summary>
Public Class frmListadoTareas
    Dim filtrado As DataTable

    Private Sub frmListadoTareas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cargarListado()
    End Sub

    ''' <summary>
    ''' Tareas de la empresa abierta (base de la empresa); chRealizadas muestra también las ya hechas.
    ''' </summary>
    Private Sub cargarListado()
        ' @p0 is the checkbox value; when it is true the OR matches every row, so completed tasks
        ' are included.
        filtrado = consultar("SELECT id, fecha, descripcion, origen, IF(realizada, 'Sí', '') realizada FROM tareas WHERE (realizada=False OR @p0) AND descripcion LIKE @p1 ORDER BY fecha",
                             bdEmpresaServer, chRealizadas.Checked, "%" & txtBuscar.Text & "%")
        llenarListado(lvListado, filtrado, "fecha", "descripcion", "origen", "realizada")
    End Sub

    Private Sub modificar()
        Dim id As String = idSeleccionado(lvListado)
        If id = "" Then Exit Sub
        With frmEditarTarea
            .Text = "Modificar tarea"
            ' The completed checkbox is shown only when editing an existing task; new tasks hide
            ' it.
            .chRealizada.Visible = True
            .lbOrigen.Text = "empresa"
            .cargarTareaEmpresa(id)
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        With frmEditarTarea
            .Text = "Nueva tarea"
            .chRealizada.Visible = False
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick, btnModificar.Click
        modificar()
    End Sub

    Private Sub filtros_Changed(sender As Object, e As EventArgs) Handles chRealizadas.CheckedChanged, txtBuscar.TextChanged
        cargarListado()
    End Sub

    Private Sub frmListadoTareas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
End Class
