''' <summary>
''' Lists the rows of hpd_tipos in lvTipos and, for the selected type, the rows of hpd_temporadas
''' with price and three supplements in lvListado. The hidden labels lbIdTipo and lbIdTemporada hold
''' the selected ids and are the state every action reads; an empty string means nothing is
''' selected. Types are added, renamed and deleted in place through pnEditarTipo. Seasons are edited
''' in frmEditarTemporadasPrecios or copied in frmCopiarTemporada, and the season list is reloaded
''' after each. Loading starts in cargarTipos, which selects the first type by name and shows its
''' seasons.
''' </summary>
Public Class frmListaTemporadasPrecios
    Private Sub frmListaTemporadasPrecios_Load(sender As Object, e As EventArgs) Handles Me.Load
        cargarTipos()
    End Sub
    Private Sub cargarTemporadas()

        ' Rows(0) expects lbIdTipo to match an existing type, so an id with no row throws here
        ' before the list is touched.
        lbTipo.Text = consultar("SELECT * FROM hpd_tipos  WHERE id=" & lbIdTipo.Text.ToString, bdEmpresaServer).Rows(0).Item("tipo")
        Dim dtbTemporadas As DataTable = consultar("SELECT * FROM hpd_temporadas WHERE idtipo=" & lbIdTipo.Text & " ORDER BY inicio", bdEmpresaServer)

        ' The list is cleared so that item index i below matches row i when subitems are appended
        ' through Items(i).
        lvListado.Items.Clear()
        ' Clearing the selected season makes modify and delete do nothing until a row is clicked
        ' again.
        lbIdTemporada.Text = ""
        For i As Integer = 0 To dtbTemporadas.Rows.Count - 1
            lvListado.Items.Add(dtbTemporadas.Rows(i).Item("id"))
            ' Only day and month come from the database and the current year is appended, so an
            ' inicio of 15/06 in any stored year shows as 15/06/ plus this year.
            lvListado.Items(i).SubItems.Add(dtbTemporadas.Rows(i).Item("temporada") & "  (" & Format(dtbTemporadas.Rows(i).Item("inicio"), "dd/MM/") & Now.Year & " - " & Format(dtbTemporadas.Rows(i).Item("fin"), "dd/MM/") & Now.Year & ")")

            'añade precio
            If Not IsDBNull(dtbTemporadas.Rows(i).Item("precio")) Then
                ' A null price still gets an empty cell, so the supplement values stay under their
                ' own columns.
                lvListado.Items(i).SubItems.Add(FormatNumber(dtbTemporadas.Rows(i).Item("precio")))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If

            lvListado.Items(i).SubItems.Add(FormatNumber(dtbTemporadas.Rows(i).Item("incrementodesayuno")))
            lvListado.Items(i).SubItems.Add(FormatNumber(dtbTemporadas.Rows(i).Item("incrementomediapension")))
            lvListado.Items(i).SubItems.Add(FormatNumber(dtbTemporadas.Rows(i).Item("incrementopensioncompleta")))
        Next
        lvListado.HideSelection = True
    End Sub
    Private Sub modificarTemporada()
        If lbIdTemporada.Text = "" Then Exit Sub

        ' Both ids are set on the default instance before cargarIvasRetenciones and cargarDatos
        ' run, so the dialog loads this season for this type.
        With frmEditarTemporadasPrecios
            .lbId.Text = lbIdTemporada.Text
            .lbIdTipo.Text = lbIdTipo.Text
            .cargarIvasRetenciones()
            .cargarDatos()
            .ShowDialog()
            cargarTemporadas()
        End With
    End Sub
    Private Sub eliminarTemporada()
        If lbIdTemporada.Text = "" Then Exit Sub

        If MsgBox("¿Seguro que desea eliminar la temporada seleccionada?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Pregunta") = MsgBoxResult.Yes Then
            execSql("DELETE FROM hpd_temporadas WHERE id=" & lbIdTemporada.Text.ToString, bdEmpresaServer)
        End If
        ' The list is reloaded whether or not the deletion was confirmed.
        cargarTemporadas()
    End Sub


    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarTemporada()
    End Sub

    Private Sub btnAñadirTemporada_Click(sender As Object, e As EventArgs) Handles btnAñadirTemporada.Click
        ' Unlike modificarTemporada, lbId is not set here; only the type id is passed.
        With frmEditarTemporadasPrecios
            .lbIdTipo.Text = lbIdTipo.Text
            .cargarIvasRetenciones()
            ' The VAT box is prefilled from the main form's VAT type at today's date unless that
            ' type is EXENTO.
            If frmPrincipal.lbTipoIva.Text <> "EXENTO" Then
                .txtIva.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(Now))
            End If
            .ShowDialog()
        End With
        cargarTemporadas()
    End Sub

    Private Sub btnModificarTemporada_Click(sender As Object, e As EventArgs) Handles btnModificarTemporada.Click
        modificarTemporada()
    End Sub

    Private Sub btnEliminarTemporada_Click(sender As Object, e As EventArgs) Handles btnEliminarTemporada.Click
        eliminarTemporada()
    End Sub

    Private Sub btnCancelarPartida_Click(sender As Object, e As EventArgs) Handles btnCancelarPartida.Click
        ' Top plus Height is 252 here and in the open-panel layout (49 + 203), so the list's
        ' bottom edge stays fixed while the panel shows or hides.
        lvTipos.Top = 41
        lvTipos.Height = 211
        pnEditarTipo.Visible = False
        limpiarTipo()
        cargarTipos()

    End Sub

    Private Sub btnAñadirTipo_Click(sender As Object, e As EventArgs) Handles btnAñadirTipo.Click
        ' Emptying lbIdTipo makes the next gravarTipo insert instead of update.
        limpiarTipo()
        pnEditarTipo.Top = 0
        pnEditarTipo.Visible = True
        lvTipos.Top = 49
        lvTipos.Height = 203
        txtTipo.Focus()
    End Sub

    Private Sub btnModificarTipo_Click(sender As Object, e As EventArgs) Handles btnModificarTipo.Click
        modificarTipo()
    End Sub
    Public Sub modificarTipo()
        If lbIdTipo.Text = "" Then
            MsgBox("Seleccione el tipo que desea modificar", 64, "Aviso")
            Exit Sub
        End If

        ' lbIdTipo is left set, so saving the text box runs the UPDATE branch of gravarTipo.
        Dim drwTipo As DataRow = consultar("SELECT * FROM hpd_tipos WHERE id=" & lbIdTipo.Text & "", bdEmpresaServer).Rows(0)

        txtTipo.Text = drwTipo.Item("tipo")

        pnEditarTipo.Top = 0
        pnEditarTipo.Visible = True
        lvTipos.Top = 49
        lvTipos.Height = 203
        txtTipo.Focus()
    End Sub

    Private Sub btnEliminarTipo_Click(sender As Object, e As EventArgs) Handles btnEliminarTipo.Click
        If lbIdTipo.Text = "" Then
            MsgBox("Seleccione el tipo que desea eliminar", 64, "Aviso")
            Exit Sub
        End If
        If MsgBox("Seguro que desea eliminar tipo seleccionado", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Pregunta") = MsgBoxResult.Yes Then
            execSql("DELETE FROM hpd_tipos WHERE id=" & lbIdTipo.Text.ToString, bdEmpresaServer)
        End If
        ' This runs before cargarTipos, which then points lbIdTipo at the first type by name.
        limpiarTipo()
        cargarTipos()
    End Sub
    Private Sub cargarTipos()
        Dim dtbTipos As DataTable = consultar("SELECT * FROM hpd_tipos ORDER BY tipo", bdEmpresaServer)

        lvTipos.Items.Clear()
        If dtbTipos.Rows.Count > 0 Then
            ' When there are no types, lbIdTipo keeps its previous value and the season list is
            ' not reloaded.
            lbIdTipo.Text = dtbTipos.Rows(0).Item("id")
            cargarTemporadas()
        End If
        For i As Integer = 0 To dtbTipos.Rows.Count - 1
            lvTipos.Items.Add(dtbTipos.Rows(i).Item("id"))
            lvTipos.Items(i).SubItems.Add(dtbTipos.Rows(i).Item("tipo"))
        Next

    End Sub
    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        Try
            ' SelectedItems(0) throws when the click leaves nothing selected; the empty Catch then
            ' keeps the previous season id.
            lbIdTemporada.Text = lvListado.SelectedItems(0).Text
        Catch ex As Exception
        End Try
    End Sub
    Private Sub lvTipos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvTipos.SelectedIndexChanged
        Try
            ' This event also fires when the selection is cleared; SelectedItems(0) then throws
            ' and neither the id nor the seasons change.
            lbIdTipo.Text = lvTipos.SelectedItems(0).Text
            cargarTemporadas()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub btnAceptarPartida_Click(sender As Object, e As EventArgs) Handles btnAceptarPartida.Click
        gravarTipo()
    End Sub

    Public Sub gravarTipo()
        If txtTipo.Text = "" Then
            MsgBox("Ponga el tipo", 64, "Aviso")
            txtTipo.Focus()
            Exit Sub
        End If
        lvTipos.Top = 41
        lvTipos.Height = 211
        pnEditarTipo.Visible = False

        If lbIdTipo.Text = "" Then
            ' Single quotes are doubled so the name stays one SQL string literal.
            execSql("INSERT INTO hpd_tipos (tipo) VALUES ('" & txtTipo.Text.Replace("'", "''") & "')", bdEmpresaServer)
        Else
            execSql("UPDATE hpd_tipos SET tipo='" & txtTipo.Text.Replace("'", "''") & "' WHERE id=" & lbIdTipo.Text.ToString, bdEmpresaServer)
        End If
        ' Clearing the id before cargarTipos lets it reselect the first type by name.
        limpiarTipo()
        cargarTipos()
        btnAñadirTipo.Focus()
    End Sub
    Private Sub limpiarTipo()
        txtTipo.Text = ""
        lbIdTipo.Text = ""
    End Sub

    Private Sub txtTipo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipo.KeyPress
        ' Enter in the name box saves, and Handled keeps the key from reaching the text box.
        If (e.KeyChar = ChrW(Keys.Enter)) Then
            gravarTipo()
            e.Handled = True
        End If
    End Sub

    Private Sub lvTipos_DoubleClick(sender As Object, e As EventArgs) Handles lvTipos.DoubleClick
        modificarTipo()
    End Sub

    Private Sub btnCopiarTemporadas_Click(sender As Object, e As EventArgs) Handles btnCopiarTemporadas.Click
        With frmCopiarTemporada
            ' Only the type id is handed over; seasons are reloaded after the dialog closes.
            .lbIdTipo.Text = lbIdTipo.Text

            .ShowDialog()
            cargarTemporadas()
        End With
    End Sub
End Class
