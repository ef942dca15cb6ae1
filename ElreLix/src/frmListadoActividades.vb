''' <summary>
''' Lets the user search the activity headings in the common actividades table and, when opened for
''' editarActividadEmpresa, copies the chosen epigrafe, clave and descripcion into
''' frmEditarActividadEmpresa before closing. Any other lbDestino closes the form without copying
''' anything.
''' </summary>
Public Class frmListadoActividades
    Dim filtrado As DataTable

    Private Sub frmListadoActividades_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cargarListado()
        txtbusca.Select()
    End Sub

    ''' <summary>
    ''' Epígrafes de actividad (tabla común actividades).
    ''' </summary>
    Sub cargarListado()
        ' The search matches text anywhere in the epigrafe and the description joined by a space,
        ' and reloads on every keystroke with no delay.
        filtrado = consultar("SELECT id, epigrafe, clave, descripcion FROM actividades WHERE CONCAT(epigrafe,' ',descripcion) LIKE @p0 ORDER BY epigrafe", bdComunServer, "%" & txtbusca.Text & "%")
        llenarListado(lvListado, filtrado, "epigrafe", "clave", "descripcion")
    End Sub

    Private Sub enviarDatos()
        Dim id As String = idSeleccionado(lvListado)
        If id = "" Then Exit Sub
        ' The id comes from the list built from filtrado, so Select finds its row in the cached
        ' table without another query.
        Dim fila As DataRow = filtrado.Select("id=" & id)(0)
        If lbDestino.Text = "editarActividadEmpresa" Then
            With frmEditarActividadEmpresa
                .txtEpigrafe.Text = fila("epigrafe")
                .txtClave.Value = fila("clave")
                .txtActividad.Text = fila("descripcion").ToString
            End With
        End If
        Me.Dispose()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        enviarDatos()
    End Sub

    Private Sub txtbusca_KeyDown(sender As Object, e As KeyEventArgs) Handles txtbusca.KeyDown
        ' Enter accepts the selected row, the same as a double click.
        If e.KeyCode = Keys.Enter Then enviarDatos()
    End Sub

    Private Sub txtbusca_TextChanged(sender As Object, e As EventArgs) Handles txtbusca.TextChanged
        cargarListado()
    End Sub

    Private Sub frmListadoActividades_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
End Class
