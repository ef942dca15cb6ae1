' Lists the routes not marked as binned, with their stop counts, filtered by a typed search text,
' and lets the user add, edit, delete or duplicate a route. cargarListado is the single refresh
' point: every search keystroke and every return from the route editor reloads from the database
' and resets lbid to the first row. lbid holds the chosen route id shared by eliminar, modificar,
' enviarDatos and duplication, and clicking a row updates it. When lbDestino is
' "editarPlanificacion" the form acts as a picker, passing the id to frmEditarPlanificacion and
' disposing itself.
Imports MySql.Data


Public Class frmListadoRutas
    Dim filtrado As DataTable

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        frmEditarRuta.ShowDialog()
        cargarListado()

    End Sub
    Private Sub frmListadoEmpresas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Substring matching is the default criterion.
        txtCriterioBusqueda.Text = "contenido"

        cargarListado()


    End Sub
    Sub cargarListado()
        Try
            ' "orden alfabetico" matches names starting with the text ('x%') and "contenido"
            ' matches it anywhere ('%x%'). For example "nor" finds "Norte 1" under both but "Ruta
            ' norte" only under contenido. Any other criterion text matches no Case, so filtrado
            ' keeps its previous result.
            Select Case txtCriterioBusqueda.Text
                Case "orden alfabetico"
                    ' The LEFT JOIN plus COUNT on the stop table's idruta lets routes without
                    ' stops still appear, with a count of 0. Backslashes and single quotes are
                    ' doubled so the search text stays inside the string literal.
                    filtrado = consultar("SELECT log_rutas.id, log_rutas.nombre, COUNT(log_rutasparadas.idruta) cant_rutas" _
                                                                                        & " FROM log_rutas LEFT JOIN log_rutasparadas ON log_rutas.id=log_rutasparadas.idruta WHERE nombre LIKE '" & txtbusca.Text.Replace("\", "\\").Replace("'", "''") & "%' AND log_rutas.papelera=0" _
                                                                               & " GROUP BY log_rutas.id, log_rutas.nombre ORDER BY " _
                                                                               & "nombre", bdEmpresaServer)
                Case "contenido"
                    filtrado = consultar("SELECT log_rutas.id, log_rutas.nombre, COUNT(log_rutasparadas.idruta) cant_rutas" _
                                                                                        & " FROM log_rutas LEFT JOIN log_rutasparadas ON log_rutas.id=log_rutasparadas.idruta WHERE nombre LIKE '%" & txtbusca.Text.Replace("\", "\\").Replace("'", "''") & "%' AND log_rutas.papelera=0" _
                                                                               & " GROUP BY log_rutas.id, log_rutas.nombre ORDER BY " _
                                                                               & "nombre", bdEmpresaServer)
            End Select


            ' Preselects the first row's id so delete and edit work without a click. An empty
            ' result clears lbid, so those actions do nothing.
            If filtrado.Rows.Count <> 0 Then lbid.Text = filtrado.Rows(0).Item("id") Else lbid.Text = ""
            lvListado.Items.Clear()

            ' Item i lines up with row i because the list was just cleared.
            For i = 0 To filtrado.Rows.Count - 1
                lvListado.Items.Add(filtrado.Rows(i).Item("id"))
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("nombre"))
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("cant_rutas"))

            Next
            lvListado.HideSelection = True

        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, "Aviso")
        End Try
    End Sub
    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        eliminar()

    End Sub
    Sub eliminar()
        ' Only the log_rutas row is deleted. The list is reloaded even when the user answers No.
        If lbid.Text <> "" Then
            If MsgBox("¿Seguro que desea eliminar la ruta seleccionada?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                execSql("DELETE FROM log_rutas WHERE id=" & lbid.Text & "", bdEmpresaServer)
            End If
            cargarListado()
        End If

    End Sub
    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        modificar()

    End Sub
    Private Sub txtbusca_KeyDown(sender As Object, e As KeyEventArgs) Handles txtbusca.KeyDown
        Select Case e.KeyCode

            ' Enter (key code 13) behaves like a double-click on the list.
            Case 13
                enviarDatos()

        End Select
    End Sub
    ''' <summary>
    ''' The list is requeried on every keystroke.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles txtbusca.TextChanged
        cargarListado()

    End Sub


    Private Sub opNombre_Click(sender As Object, e As EventArgs) Handles opNombre.Click
        txtbusca.Focus()

    End Sub
    Private Sub opCif_Click(sender As Object, e As EventArgs)
        txtbusca.Focus()

    End Sub

    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        If lvListado.SelectedItems.Count > 0 Then lbid.Text = lvListado.SelectedItems(0).Text

    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        enviarDatos()

    End Sub
    Sub enviarDatos()
        Select Case lbDestino.Text

            Case "editarPlanificacion"


                frmEditarPlanificacion.lbIdRuta.Text = lbid.Text
                ' The chosen id is written to the planning form before this picker disposes
                ' itself.
                Me.Dispose()
            Case ""
                ' With no destination set, choosing a route opens it for editing.
                modificar()

        End Select

    End Sub
    Sub modificar()
        If lbid.Text <> "" Then
            With frmEditarRuta
                ' lbId must be set before cargarDatos so the editor loads that route. ShowDialog
                ' blocks until the editor closes, and only then is the list refreshed.
                .lbId.Text = lbid.Text
                .cargarDatos()
                .ShowDialog()
            End With
            cargarListado()
        End If
    End Sub
    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown

    End Sub
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click

    End Sub
    Private Sub btnPdf_Click(sender As Object, e As EventArgs) Handles btnPdf.Click

    End Sub
    Private Sub frmListadoClientes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()

    End Sub

    Private Sub txtCriterioBusqueda_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtCriterioBusqueda.SelectedIndexChanged
        txtbusca.Focus()
    End Sub

    Private Sub btnDuplicarRuta_Click(sender As Object, e As EventArgs) Handles btnDuplicarRuta.Click
        Dim dRutas As DataRow
        Dim dtParadas As DataTable
        Dim id As Integer
        If lbid.Text = "" Then
            MsgBox("Seleccione la ruta a duplicar", vbInformation, "Aviso")
            Exit Sub
        End If
        If MsgBox("¿Quieres duplicar la ruta seleccionada?", MsgBoxStyle.YesNo + vbInformation, "Aviso") = vbYes Then
            frmProgreso.Show()
            ' Duplication reads the original row, inserts a copy named with a "_copia" suffix,
            ' then copies each stop in orden order under the new id. For example, "Norte" with 3
            ' stops becomes "Norte_copia", and the progress bar gets maximum 3 and values 1, 2 and
            ' 3.
            dRutas = consultar("SELECT * FROM log_rutas WHERE id=" & lbid.Text & "", bdEmpresaServer).Rows(0)

            execSql("INSERT INTO log_rutas(nombre, actualizado) VALUES ('" & dRutas("nombre").ToString().Replace("\", "\\").Replace("'", "''") & "_copia', '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)

            ' The new route's id is taken as the highest id in log_rutas, read right after the
            ' insert.
            id = consultar("SELECT Max(log_rutas.Id) AS MaxDeId FROM log_rutas", bdEmpresaServer).Rows(0)("MaxDeId")
            dtParadas = consultar("SELECT * FROM log_rutasparadas WHERE log_rutasparadas.idruta=" & dRutas("id") & "" _
                                                  & " ORDER BY log_rutasparadas.orden ", bdEmpresaServer)
            frmProgreso.pbProceso.Maximum = dtParadas.Rows.Count
            For i = 0 To dtParadas.Rows.Count - 1


                ' Each copied stop keeps its client and orden but gets the new route id and the
                ' current timestamp.
                execSql("INSERT INTO log_rutasparadas (idruta, idclientelocal, orden, actualizado) VALUES (" & id & ", " & dtParadas.Rows(i)("idclientelocal") & ",  " & dtParadas.Rows(i)("orden") & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)
                frmProgreso.progreso(i + 1)
            Next

            frmProgreso.Close()
            cargarListado()
        End If
    End Sub

    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged

    End Sub
End Class
