''' <summary>
''' Edits one route (a `log_rutas` row) and its ordered stops (`log_rutasparadas` rows, each linked
''' to a client location in `ing_clientes_locales`), with `lvListado` as the on-screen working list.
''' Stops are added or changed through the `pnEditarPartida` panel: `lbidparada` holds the selected
''' stop id, where empty means a new stop, and `lbIdLocal` holds the chosen location. `gravarRuta`
''' runs before any stop is written, so a new route gets its id in `lbId` first. Ctrl+Up/Down
''' reorder only the list, and the `orden` column is rewritten from list position when the form
''' closes. Printing, PDF export and Excel import work from the list or the route id.
''' </summary>
Public Class frmEditarRuta
    ''' <summary>
    ''' Result of the last `cargarListaParadas` query; each list item i was built from row i, and
    ''' the list was cleared just before.
    ''' </summary>
    Dim tbParadas As DataTable

    ''' <summary>
    ''' Emptying `lbidparada` also makes the next accept in `gravarParada` an insert rather than an
    ''' update.
    ''' </summary>
    Private Sub limpiarPartida()
        lbidparada.Text = ""
        lbIdLocal.Text = ""
        txtLocalCliente.Text = ""
        txttDireccionLocal.Text = ""
    End Sub

    Private Sub btnModificarPartida_Click(sender As Object, e As EventArgs) Handles btnModificarPartida.Click
        modificarPartida()
    End Sub

    Private Sub modificarPartida()
        ' A stop must be selected first, by clicking the list. The joined query then finds the
        ' stop's location, and `Rows(0)` expects that stop to exist.
        If lbidparada.Text = "" Then
            MsgBox("Seleccione la parada que desea modificar", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If

        Dim dr As DataRow = consultar("SELECT ing_clientes_locales.* FROM log_rutasparadas JOIN ing_clientes_locales ON log_rutasparadas.idclientelocal=ing_clientes_locales.id WHERE log_rutasparadas.id=" & lbidparada.Text & "", bdEmpresaServer).Rows(0)

        lbIdLocal.Text = dr("id")
        txtLocalCliente.Text = dr("nombrecomercial")

        ' Builds the address from whichever parts are non-empty, in the same format as
        ' `cargarListaParadas` and `cargarParada`. For example, via "C/", direccion "Mayor",
        ' numero "5", piso "2", puerta "B" and poblacion "Lugo" give "C/ Mayor, 5 - 2B - Lugo".
        ' The door is appended straight after the floor.
        Dim direccion = ""
        If dr("via") <> "" Then
            direccion = dr("via")
        End If

        If dr("direccion") <> "" Then
            direccion = direccion & " " & dr("direccion")
        End If

        If dr("numero") <> "" Then
            direccion = direccion & ", " & dr("numero")
        End If

        If dr("escalera") <> "" Then
            direccion = direccion & " Esc:" & dr("escalera")
        End If

        If dr("piso") <> "" Then
            direccion = direccion & " - " & dr("piso")
        End If

        If dr("puerta") <> "" Then
            direccion = direccion & dr("puerta")
        End If

        If dr("poblacion") <> "" Then
            direccion = direccion & " - " & dr("poblacion")
        End If

        txttDireccionLocal.Text = direccion

        ' Opens the edit panel over the top and moves the list down 15 pixels and disables it, so
        ' the selection cannot change while editing. Cancelling, or accepting an edit, restores
        ' 41/323.
        pnEditarPartida.Top = 0
        pnEditarPartida.Visible = True

        lvListado.Top = 56
        lvListado.Height = 308
        lvListado.Enabled = False

        btnBuscarParada.Focus()
    End Sub

    Private Sub btnEliminarPartida_Click(sender As Object, e As EventArgs) Handles btnEliminarPartida.Click
        If lbidparada.Text = "" Then
            MsgBox("Seleccione la parada que desea eliminar", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If

        ' The row is deleted only on Yes, but the list is reloaded and the fields cleared either
        ' way.
        If MsgBox("Seguro que desea eliminar la partida seleccionada", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Pregunta") = MsgBoxResult.Yes Then
            execSql("DELETE FROM log_rutasparadas WHERE id=" & lbidparada.Text & "", bdEmpresaServer)
        End If
        cargarListaParadas()
        limpiarPartida()
    End Sub

    Private Sub cargarListaParadas()
        ' Reloads the stops of route `lbId` sorted by stored `orden`. The list columns become id,
        ' trade name, address and orden.
        tbParadas = consultar("SELECT log_rutasparadas.id, " &
                              "ing_clientes_locales.id idlocal, " &
                              "ing_clientes_locales.nombrecomercial, " &
                              "ing_clientes_locales.via, " &
                              "ing_clientes_locales.direccion, " &
                              "ing_clientes_locales.numero, " &
                              "ing_clientes_locales.escalera, " &
                              "ing_clientes_locales.piso, " &
                              "ing_clientes_locales.puerta, " &
                              "ing_clientes_locales.codigopostal, " &
                              "ing_clientes_locales.poblacion, " &
                              "log_rutasparadas.orden " &
                              "FROM log_rutasparadas, " &
                              "ing_clientes_locales " &
                              "WHERE log_rutasparadas.idclientelocal=ing_clientes_locales.id And log_rutasparadas.idruta=" & lbId.Text &
                              " ORDER BY log_rutasparadas.orden ", bdEmpresaServer)
        lvListado.Items.Clear()
        For i = 0 To tbParadas.Rows.Count - 1
            Dim direccion = ""
            If tbParadas.Rows(i)("via") <> "" Then
                direccion = tbParadas.Rows(i)("via")
            End If

            If tbParadas.Rows(i)("direccion") <> "" Then
                direccion = direccion & " " & tbParadas.Rows(i)("direccion")
            End If

            If tbParadas.Rows(i)("numero") <> "" Then
                direccion = direccion & ", " & tbParadas.Rows(i)("numero")
            End If

            If tbParadas.Rows(i)("escalera") <> "" Then
                direccion = direccion & " Esc:" & tbParadas.Rows(i)("escalera")
            End If

            If tbParadas.Rows(i)("piso") <> "" Then
                direccion = direccion & " - " & tbParadas.Rows(i)("piso")
            End If

            If tbParadas.Rows(i)("puerta") <> "" Then
                direccion = direccion & tbParadas.Rows(i)("puerta")
            End If

            If tbParadas.Rows(i)("poblacion") <> "" Then
                direccion = direccion & " - " & tbParadas.Rows(i)("poblacion")
            End If

            ' The first column text is the stop id, which `lvListado_Click` and
            ' `frmEditarRuta_FormClosing` read back as `Items(i).Text`.
            lvListado.Items.Add(tbParadas.Rows(i)("id"))
            lvListado.Items(i).SubItems.Add(tbParadas.Rows(i)("nombrecomercial"))
            lvListado.Items(i).SubItems.Add(direccion)
            lvListado.Items(i).SubItems.Add(tbParadas.Rows(i)("orden"))
        Next

        ' Scrolls to the last stop. With an empty list the index is -1, and the exception is
        ' swallowed.
        Try
            lvListado.Items(lvListado.Items.Count - 1).EnsureVisible()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnCancelarPartida_Click(sender As Object, e As EventArgs) Handles btnCancelarPartida.Click
        lvListado.Top = 41
        lvListado.Height = 323
        lvListado.Enabled = True
        pnEditarPartida.Visible = False

        limpiarPartida()
    End Sub

    Private Sub btnAñadirPartida_Click_1(sender As Object, e As EventArgs) Handles btnAñadirPartida.Click
        ' A name is required because accepting a stop calls `gravarRuta`, which stores the name.
        If txtNombreRuta.Text = "" Then
            MsgBox("Ponga primero el nombre de la ruta", MsgBoxStyle.Information, "Aviso")
            txtNombreRuta.Focus()
            Exit Sub
        End If

        pnEditarPartida.Top = 0
        pnEditarPartida.Visible = True
        limpiarPartida()

        lvListado.Top = 56
        lvListado.Height = 308
        lvListado.Enabled = False

        btnBuscarParada.Focus()
    End Sub

    Private Sub btnAceptarPartida_Click(sender As Object, e As EventArgs) Handles btnAceptarPartida.Click
        gravarParada()
    End Sub

    Private Sub gravarParada()
        ' A location must have been picked through `btnBuscarParada` before anything is saved.
        If lbIdLocal.Text = "" Then
            MsgBox("Debe poner la parada", MsgBoxStyle.Information, "Aviso")
            btnBuscarParada.Focus()
            Exit Sub
        End If

        ' Saves the route first, so a new route already has its id in `lbId` when the stop insert
        ' below uses it.
        gravarRuta()

        If lbidparada.Text = "" Then
            ' New stops go last. Stops with orden 1..3 give MAX+1 = 4, while a route with no stops
            ' returns NULL, so orden stays 1. The panel stays open for adding further stops.
            Dim orden As Integer = 1

            Dim dr As DataRow = consultar("SELECT (MAX(orden)+1) orden FROM log_rutasparadas WHERE idruta=" & lbId.Text & "", bdEmpresaServer).Rows(0)

            If Not IsDBNull(dr("orden")) Then
                orden = dr("orden")
            End If

            execSql("INSERT INTO log_rutasparadas (idruta, idclientelocal, orden) VALUES (" & lbId.Text & ", " & lbIdLocal.Text & ", " & orden & ")", bdEmpresaServer)
            btnBuscarParada.Focus()
        Else
            ' The edit branch closes the panel and changes only the location, so the stop keeps
            ' its `orden`.
            lvListado.Top = 41
            lvListado.Height = 323
            lvListado.Enabled = True
            pnEditarPartida.Visible = False

            execSql("UPDATE log_rutasparadas SET idclientelocal=" & lbIdLocal.Text & " WHERE id=" & lbidparada.Text & "", bdEmpresaServer)
        End If

        cargarListaParadas()
        limpiarPartida()
    End Sub

    Friend Sub cargarDatos()
        ' The caller must set `lbId` before calling; `Rows(0)` expects the route to exist.
        Dim dr As DataRow = consultar("SELECT * FROM log_rutas WHERE id=" & lbId.Text & "", bdEmpresaServer).Rows(0)

        txtNombreRuta.Text = dr("nombre")

        cargarListaParadas()
    End Sub

    Private Sub gravarRuta()
        ' With no id yet the route is inserted, and the highest `Id` in `log_rutas` is then taken
        ' as its new id. Single quotes are doubled for the SQL literal. Both branches stamp
        ' `sincronizado` with the current time.
        If lbId.Text = "" Then
            execSql("INSERT INTO log_rutas(nombre, sincronizado) VALUES ('" & txtNombreRuta.Text.Replace("'", "''") & "', '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)
            lbId.Text = consultar("SELECT Max(log_rutas.Id) AS MaxDeId FROM log_rutas", bdEmpresaServer).Rows(0)("MaxDeId")
        Else
            execSql("UPDATE log_rutas SET nombre='" & txtNombreRuta.Text.Replace("'", "''") & "', sincronizado='" & formatoFechaHoraDb(Date.Now) & "'  WHERE id=" & lbId.Text & "", bdEmpresaServer)
        End If
    End Sub

    Private Sub btnBuscarParada_Click(sender As Object, e As EventArgs) Handles btnBuscarParada.Click
        ' The lookup opens modally, tagged with `lbDestino` "editarRuta". A non-empty `lbIdLocal`
        ' after it closes is taken as the chosen location.
        With frmListaParadas
            .lbDestino.Text = "editarRuta"
            .ShowDialog()
        End With

        If lbIdLocal.Text <> "" Then
            cargarParada()
            btnAceptarPartida.Focus()
        End If
    End Sub

    Private Sub cargarParada()
        ' Same address format as `modificarPartida`, but looked up by location id instead of stop
        ' id.
        Dim dr As DataRow = consultar("SELECT * FROM ing_clientes_locales WHERE id=" & lbIdLocal.Text & "", bdEmpresaServer).Rows(0)

        lbIdLocal.Text = dr("id")
        txtLocalCliente.Text = dr("nombrecomercial")

        Dim direccion = ""
        If dr("via") <> "" Then
            direccion = dr("via")
        End If

        If dr("direccion") <> "" Then
            direccion = direccion & " " & dr("direccion")
        End If

        If dr("numero") <> "" Then
            direccion = direccion & ", " & dr("numero")
        End If

        If dr("escalera") <> "" Then
            direccion = direccion & " Esc:" & dr("escalera")
        End If

        If dr("piso") <> "" Then
            direccion = direccion & " - " & dr("piso")
        End If

        If dr("puerta") <> "" Then
            direccion = direccion & dr("puerta")
        End If

        If dr("poblacion") <> "" Then
            direccion = direccion & " - " & dr("poblacion")
        End If

        txttDireccionLocal.Text = direccion
    End Sub

    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        ' Stores the clicked stop's id. Selecting with the keyboard alone does not update
        ' `lbidparada`.
        If lvListado.SelectedItems.Count > 0 Then lbidparada.Text = lvListado.SelectedItems(0).Text
    End Sub

    Private Sub frmEditarRuta_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the route, then rewrites `orden` as 1..n following the current list order, so
        ' Ctrl+Up/Down moves reach the database only here. With an empty list nothing is saved.
        If lvListado.Items.Count > 0 Then
            frmProgreso.Show()
            gravarRuta()
            Dim nitems As Integer = lvListado.Items.Count
            frmProgreso.pbProceso.Maximum = nitems
            Dim cproceso As Integer = 0
            Dim orden As Integer = 1

            For i = 0 To nitems - 1
                execSql("UPDATE log_rutasparadas SET orden=" & orden & " WHERE id=" & lvListado.Items(i).Text & "", bdEmpresaServer)
                orden = orden + 1
                cproceso = cproceso + 1
                frmProgreso.progreso(cproceso)
            Next
            frmProgreso.Close()
        End If

        ' The form is disposed on every close, so the next opening works on a fresh instance.
        Me.Dispose()
    End Sub

    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarPartida()
    End Sub

    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        ' Reordering needs at least two stops. `KeyData` must equal the arrow plus Control
        ' exactly, so other modifiers are ignored.
        If lvListado.Items.Count > 1 Then

            Select Case e.KeyData

                Case Keys.Up + Keys.Control
                    ' Moving up is blocked at index 0, and moving down at the last index.
                    MoverSeleccion(Function(index As Integer) index = 0, Function(index As Integer) index - 1)
                Case Keys.Down + Keys.Control
                    MoverSeleccion(Function(index As Integer) index = lvListado.Items.Count - 1, Function(index As Integer) index + 1)

            End Select

        End If
    End Sub

    ''' <summary>
    ''' validacion returns True at the boundary. The same item object is removed and reinserted, so
    ''' an item at index 2 moved up lands at 1. With no selected item nothing moves.
    ''' </summary>
    Private Sub MoverSeleccion(validacion As Func(Of Integer, Boolean), operacion As Func(Of Integer, Integer))
        If lvListado.SelectedItems.Count = 0 Then Return
        Dim elementoSeleccionado As ListViewItem = lvListado.SelectedItems(0)
        If Not validacion(elementoSeleccionado.Index) Then
            ' The target index is computed before removal. Because the move is one step and the
            ' boundary case is excluded, it stays within range after `RemoveAt`.
            Dim nuevoIndiceSeleccionado As Integer = operacion(elementoSeleccionado.Index)
            lvListado.Items.RemoveAt(elementoSeleccionado.Index)
            lvListado.Items.Insert(nuevoIndiceSeleccionado, elementoSeleccionado)
            lvListado.Focus()
            lvListado.Items(nuevoIndiceSeleccionado).Selected = True
        End If
    End Sub

    Private Sub frmEditarRuta_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub btmImprimir_Click(sender As Object, e As EventArgs) Handles btmImprimir.Click
        Dim tbSolicitud As New DataTable("ruta")
        ' Rows follow list order. The orden column copies each item's text from the last reload,
        ' so it does not reflect unsaved moves.
        tbSolicitud.Columns.Add("cliente")
        tbSolicitud.Columns.Add("direccion")
        tbSolicitud.Columns.Add("orden")

        Dim row As DataRow = tbSolicitud.NewRow
        For i = 0 To lvListado.Items.Count - 1
            row = tbSolicitud.NewRow
            row("cliente") = lvListado.Items(i).SubItems(1).Text
            row("direccion") = lvListado.Items(i).SubItems(2).Text
            row("orden") = lvListado.Items(i).SubItems(3).Text

            tbSolicitud.Rows.Add(row)
        Next

        imprimirRuta(txtNombreRuta.Text, tbSolicitud)

    End Sub

    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        Dim archivo = ""
        With sfdPdf
            .Filter = "Archivos pdf (*.pdf)|*.pdf"
            .Title = "Seleccionar una archivo"
            ' The suggested file name is the form title plus the route name. A cancelled dialog
            ' exports nothing.
            .FileName = Me.Text & " " & txtNombreRuta.Text
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            If .FileName <> "" Then
                archivo = sfdPdf.FileName
            End If
        End With

        ' Builds the same table as printing, from list subitems 1 to 3 in list order.
        Dim tbSolicitud As New DataTable("ruta")
        tbSolicitud.Columns.Add("cliente")
        tbSolicitud.Columns.Add("direccion")
        tbSolicitud.Columns.Add("orden")

        Dim row As DataRow = tbSolicitud.NewRow
        For i = 0 To lvListado.Items.Count - 1
            row = tbSolicitud.NewRow
            row("cliente") = lvListado.Items(i).SubItems(1).Text
            row("direccion") = lvListado.Items(i).SubItems(2).Text
            row("orden") = lvListado.Items(i).SubItems(3).Text

            tbSolicitud.Rows.Add(row)
        Next

        pdfRuta(txtNombreRuta.Text, tbSolicitud, archivo)
    End Sub

    Private Sub btnImportarRuta_Click(sender As Object, e As EventArgs) Handles btnImportarRuta.Click
        Dim archivo = ""
        With ofdRuta
            .Filter = "Archivo de excel (*.xlsx)|*.xlsx"
            .Title = "Selecionar el archivo de excel para extraer datos"
            ' The route is saved first so `importarRuta` has an id. The list is emptied before
            ' `importarRuta` receives the id, the file and the list.
            If .ShowDialog() = DialogResult.OK AndAlso .FileName <> "" Then
                archivo = ofdRuta.FileName

                gravarRuta()
                lvListado.Items.Clear()

                importarRuta(lbId.Text, archivo, lvListado)
            End If
        End With

        ' Reloads from the database even when the dialog was cancelled, replacing whatever
        ' `importarRuta` put in the list.
        cargarListaParadas()
    End Sub
End Class
