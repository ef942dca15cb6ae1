''' <summary>
''' Lists the notifications whose proximo date equals fecha, showing each one's id and the client's
''' nombrecomercial, and shows the selected notification's id and concepto in labels. A caller sets
''' fecha and then calls cargarNotificaciones, which fills tbNotificaciones; list items and table
''' rows share the same index, so the selection handler reads the matching row. Editing rereads the
''' notification by the id in lbId, fills frmEditarNotificacionCliente, shows it modally, and then
''' rebuilds the list.
''' </summary>
Public Class frmListaNotificaciones
    Dim tbNotificaciones As DataTable
    Friend fecha As Date
    Friend Sub cargarNotificaciones()

        lbFecha.Text = fecha.ToLongDateString()

        ' The date goes into the SQL text through formatoFechaDb, and only rows whose proximo
        ' exactly equals it are returned.
        tbNotificaciones = consultar("SELECT ing_clientes_noficicaciones.*, ing_clientes.nombrecomercial FROM ing_clientes_noficicaciones JOIN ing_clientes ON ing_clientes_noficicaciones.idcliente=ing_clientes.id WHERE ing_clientes_noficicaciones.proximo='" & formatoFechaDb(fecha) & "'", bdEmpresaServer)

        lvClientes.Items.Clear()
        ' When no rows come back, the labels stay empty, and an empty lbId makes
        ' modificarNotificacion do nothing.
        limpiar()

        If tbNotificaciones.Rows.Count > 0 Then

            For i As Integer = 0 To tbNotificaciones.Rows.Count - 1
                With tbNotificaciones.Rows(i)
                    ' The items were cleared first, so item i always matches table row i, which
                    ' cargarNotificacion relies on.
                    lvClientes.Items.Add(.Item("id"))
                    lvClientes.Items(i).SubItems.Add(.Item("nombrecomercial"))

                End With
            Next

            ' The first notification is shown straight away once the list is filled.
            lvClientes.Items(0).Selected = True
            cargarNotificacion(0)

        End If

    End Sub
    Private Sub limpiar()
        lbId.Text = ""
        lbMensaje.Text = ""
    End Sub
    Private Sub cargarNotificacion(fila As Integer)
        With tbNotificaciones
            lbId.Text = .Rows(fila).Item("id")
            lbMensaje.Text = .Rows(fila).Item("concepto")
        End With
    End Sub
    Private Sub lvClientes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvClientes.SelectedIndexChanged
        ' The event also fires when the selection is cleared, and this guard skips that case.
        If lvClientes.SelectedItems.Count <> 0 Then
            cargarNotificacion(lvClientes.SelectedIndices(0))
        End If
    End Sub

    Private Sub frmListaNotificaciones_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub btnEditarNotificacion_Click(sender As Object, e As EventArgs) Handles btnEditarNotificacion.Click
        modificarNotificacion()
    End Sub
    Public Sub modificarNotificacion()

        If lbId.Text <> "" Then
            Dim notificacion As DataRow = consultar("SELECT * FROM ing_clientes_noficicaciones WHERE id=" & lbId.Text & "", bdEmpresaServer).Rows(0)

            With frmEditarNotificacionCliente
                .lbId_fila.Text = notificacion.Item("id")
                .lbIdCliente.Text = notificacion.Item("idcliente")
                .txtConcepto.Text = notificacion.Item("concepto")

                Dim recurrencia As String = notificacion.Item("recurencia")
                ' The recurrence panel and its fields are filled only when recurencia is
                ' non-empty.
                If recurrencia <> "" Then
                    .pnConcurrencia.Visible = True
                    .txtPeriodicidad.Text = recurrencia
                    .txtProximo.Text = notificacion.Item("proximo")
                    If Not IsDBNull(notificacion.Item("finvigencia")) Then .txtFinVigencia.Text = notificacion.Item("finvigencia")
                End If

                .chWhatsapp.Checked = notificacion.Item("whatsapp")
                .udAntelacionWhatsapp.Value = notificacion.Item("antelacionWhatsapp")
                .chEmail.Checked = notificacion.Item("email")
                .udAntelacionEmail.Value = notificacion.Item("antelacionEmail")

                .ShowDialog()
            End With
            ' The list is reloaded after the dialog closes, so it reflects any edit.
            cargarNotificaciones()

        End If

    End Sub

    Private Sub frmListaNotificaciones_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
