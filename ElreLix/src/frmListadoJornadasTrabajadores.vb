Public Class frmListadoJornadasTrabajadores
    Dim filtrado As DataTable

    Friend Sub cargarListado()
        filtrado = consultar("SELECT j.id, j.fecha, TRIM(CONCAT(o.nombre,' ',o.apellido1,' ',o.apellido2)) trabajador, j.horaInicio, j.horaFin FROM rrhh_jornadas j JOIN rrhh_obreros o ON j.idobrero=o.id " &
            "WHERE YEAR(j.fecha)=@p0 AND CONCAT(o.nombre,' ',o.apellido1,' ',o.apellido2) LIKE @p1 ORDER BY j.fecha DESC, trabajador", bdEmpresaServer, CInt(udEjercicio.Value), "%" & txtBuscar.Text & "%")
        llenarListado(lvListado, filtrado, "fecha", "trabajador", "horaInicio", "horaFin")
    End Sub

    Private Sub modificar()
        Dim id As String = idSeleccionado(lvListado)
        If id = "" Then Exit Sub
        With frmEditarJornadaTrabajadores
            .lbId.Text = id
            .cargarDatos()
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        frmEditarJornadaTrabajadores.ShowDialog()
        cargarListado()
    End Sub

    ''' <summary>
    ''' El calendario del año de cada trabajador: días laborables, libres, vacaciones y ausencias.
    ''' </summary>
    Private Sub btnCalendario_Click(sender As Object, e As EventArgs) Handles btnCalendario.Click
        With frmJornadaTrabajadores
            .udEjercicio.Value = udEjercicio.Value
            .cargarTrabajadores()
            .ShowDialog()
        End With
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick, btnModificar.Click
        modificar()
    End Sub

    Private Sub filtros_Changed(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged, txtBuscar.TextChanged
        If CType(sender, Control).Focused Then cargarListado()
    End Sub

    Private Sub frmListadoJornadasTrabajadores_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub
End Class
