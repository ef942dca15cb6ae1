''' <summary>
''' Edits one weekly schedule row in log_planificacion that assigns a worker to a route on a day of
''' the week. Worker and route are chosen in modal list forms; when the dialog closes, a non-empty
''' id label here triggers loading the name, or the route. An empty lbId means a new row; otherwise
''' lbId must be set and cargarDatos called before showing, to fill the fields. Saving inserts and
''' keeps the form open for the next day, or updates and closes.
''' </summary>
Public Class frmEditarPlanificacion

    Private Sub btnBuscarParada_Click(sender As Object, e As EventArgs) Handles btnBuscarUsuario.Click
        ' The destino text marks this form as the requester, and the name and day list reload only
        ' if a worker id is set afterwards.
        With frmListadoObreros
            .destino.Text = "editarPlanificacion"
            .ShowDialog()
            If lbIdUsuario.Text <> "" Then
                cargarUsuario()
                cargarDias()
            End If
        End With
    End Sub

    ''' <summary>
    ''' When editing, all seven days are offered. When creating for a chosen worker, days that
    ''' already hold a non-deleted row (papelera=0) for that worker are skipped, so this form adds
    ''' at most one active row per worker and day. With no worker, all days show.
    ''' </summary>
    Friend Sub cargarDias()
        Dim dia() As String = New String() {"Lunes", "Martes", "Miercoles", "Jueves", "Viernes", "Sabado", "Domingo"}

        cbDia.Items.Clear()

        For Each d As String In dia

            If lbId.Text <> "" Then
                cbDia.Items.Add(d)
            Else

                If lbIdUsuario.Text <> "" Then
                    If consultar("SELECT * FROM log_planificacion WHERE idobrero=" & lbIdUsuario.Text & " AND dia='" & d & "' AND papelera=0", bdEmpresaServer).Rows.Count = 0 Then
                        cbDia.Items.Add(d)
                    End If
                Else
                    cbDia.Items.Add(d)
                End If

            End If
        Next

    End Sub

    Private Sub cargarUsuario()

        txtUsuario.Text = nombreObrero(lbIdUsuario.Text)

    End Sub

    Private Function nombreObrero(ByVal idObrero As String) As String

        ' An id of "" or "0", or one with no matching row, yields an empty name. CONCAT_WS skips
        ' null name parts.
        If idObrero = "" OrElse idObrero = "0" Then
            Return ""
        End If

        Dim dt As DataTable

        dt = consultar("SELECT TRIM(CONCAT_WS(' ', nombre, apellido1, apellido2)) AS nombreCompleto FROM rrhh_obreros WHERE id=" & idObrero & "", bdEmpresaServer)

        If dt.Rows.Count = 0 Then
            Return ""
        Else
            Return dt.Rows(0)("nombreCompleto").ToString()
        End If

    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        With frmListadoRutas
            .lbDestino.Text = "editarPlanificacion"
            .ShowDialog()

            If lbIdRuta.Text <> "" Then
                cargarRuta()
            End If
        End With

    End Sub

    Private Sub cargarRuta()

        Dim dtRuta As DataTable = consultar("SELECT * FROM log_rutas WHERE id=" & lbIdRuta.Text & "", bdEmpresaServer)

        ' Rows(0) throws if the route id matches no row.
        Dim drRuta As DataRow = dtRuta.Rows(0)

        txtRuta.Text = drRuta.Item("nombre")

    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click

        If lbIdUsuario.Text = "" OrElse lbIdUsuario.Text = "0" Then
            MsgBox("Seleccione el trabajador.", vbInformation, "Aviso")
            Exit Sub
        End If

        If cbDia.Text = "" OrElse lbIdRuta.Text = "" Then
            MsgBox("Seleccione el día y la ruta.", vbInformation, "Aviso")
            Exit Sub
        End If

        ' Both branches stamp sincronizado with the current time.
        If lbId.Text = "" Then
            'Insertar
            execSql("INSERT INTO log_planificacion (idobrero, dia, idRuta, sincronizado) " _
                & "VALUES (" & lbIdUsuario.Text & ", '" & cbDia.Text & "', " & lbIdRuta.Text & ", '" & formatoFechaHoraDb(Date.Now) & "') ", bdEmpresaServer)

            ' Rebuilding the days drops the one just used, and the route is cleared, so another
            ' day can be added for the same worker.
            cargarDias()
            txtRuta.Text = ""
            lbIdRuta.Text = ""
            frmListadoPlanificacion.cargarListado()
        Else
            'Modificar            
            execSql("UPDATE log_planificacion SET idobrero=" & lbIdUsuario.Text _
                    & ", dia= " & "'" & cbDia.Text & "'" _
                    & ", idRuta=" & lbIdRuta.Text _
                    & ", sincronizado= " & "'" & formatoFechaHoraDb(Date.Now) & "'" _
                    & " WHERE id=" & lbId.Text & "", bdEmpresaServer)
            Me.Dispose()
        End If

    End Sub

    Friend Sub cargarDatos()

        Dim dtPlani As DataTable = consultar("SELECT * FROM log_planificacion WHERE id=" & lbId.Text & "", bdEmpresaServer)

        Dim drPlani As DataRow = dtPlani.Rows(0)

        ' A null worker becomes "0", which shows no name and blocks saving until a worker is
        ' picked.
        lbIdUsuario.Text = If(IsDBNull(drPlani.Item("idobrero")), "0", drPlani.Item("idobrero").ToString())
        txtUsuario.Text = nombreObrero(lbIdUsuario.Text)
        cbDia.Text = drPlani.Item("dia")
        lbIdRuta.Text = drPlani.Item("idRuta")
        txtRuta.Text = consultar("SELECT * FROM log_rutas WHERE id=" & lbIdRuta.Text & "", bdEmpresaServer).Rows(0).Item("nombre")

    End Sub

    Private Sub frmEditarPlanificacion_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Disposing the default instance makes the next reference create a fresh form.
        Me.Dispose()
    End Sub
End Class
