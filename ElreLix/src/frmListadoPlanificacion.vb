''' <summary>
''' Shows every worker's route for each planned day and opens frmEditarPlanificacion for the
''' double-clicked row. The list is reloaded after the dialog closes.
''' </summary>
Public Class frmListadoPlanificacion
    Dim filtrado As DataTable

    Private Sub frmListadoPlanificacion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cargarListado()
    End Sub

    ''' <summary>
    ''' Rutas asignadas a cada trabajador por día de la semana.
    ''' </summary>
    Friend Sub cargarListado()
        ' LEFT JOIN keeps planned days that have no route, with an empty ruta. Ordering by
        ' trabajador and then p.id keeps each worker's days together.
        filtrado = consultar("SELECT p.id, TRIM(CONCAT(o.nombre,' ',o.apellido1,' ',o.apellido2)) trabajador, p.dia, r.nombre ruta FROM log_planificacion p JOIN rrhh_obreros o ON p.idobrero=o.id LEFT JOIN log_rutas r ON p.idRuta=r.id ORDER BY trabajador, p.id", bdEmpresaServer)
        llenarListado(lvListado, filtrado, "trabajador", "dia", "ruta")
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        Dim id As String = idSeleccionado(lvListado)
        If id = "" Then Exit Sub
        With frmEditarPlanificacion
            .lbId.Text = id
            .cargarDatos()
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub frmListadoPlanificacion_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
End Class
