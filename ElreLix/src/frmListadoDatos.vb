' Lists rows of the datos table that match a search box, and lets the user add, edit, delete,
' print or export them to PDF, or pick one to pass its cif to another form. cargarListado fills
' the shared DataTable filtrado and the list view, and seeds lbid with the first row's id. Clicks
' then overwrite lbid, and eliminar, modificar and enviarDatos all act on whatever id lbid holds.
' lbDestino decides whether picking a row opens the editor or fills another form's cif field.
Imports Spire.Pdf
Imports Spire.Pdf.Graphics
Imports MySql.Data

Public Class frmListadoDatos
    ''' <summary>
    ''' Holds the result of the last search; printing and PDF export output these rows as last
    ''' filtered, without querying again.
    ''' </summary>
    Dim filtrado As DataTable

    Private Sub btnAñadir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAñadir.Click
        frmEditarDato.ShowDialog()
        ' Reloads after the dialog closes so a newly added row appears.
        cargarListado()
    End Sub

    Private Sub frmListadoEmpresas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cargarListado()
    End Sub

    Sub cargarListado()
        ' Matches the escaped search text anywhere in cif plus full name. MySQL CONCAT yields NULL
        ' when any part is NULL, so such rows get a NULL Dato; the filter uses CONCAT_WS, which skips NULL parts.
        filtrado = consultar("SELECT *, CONCAT(nombre,' ',apellido1,' ',apellido2) Dato FROM datos WHERE CONCAT_WS(' ', cif, nombre, apellido1, apellido2) LIKE '%" & MySqlClient.MySqlHelper.EscapeString(txtbusca.Text) & "%' ORDER BY CONCAT(nombre,' ',apellido1,' ',apellido2)", bdComunServer)
        If filtrado.Rows.Count <> 0 Then
            ' Preselects the first result so Delete, Enter and Modificar act on it without a
            ' click. With no rows, lbid is cleared.
            lbid.Text = filtrado.Rows(0)("id")
        Else
            lbid.Text = ""
        End If
        ' Items are added in row order, so index i addresses the item just added; its columns are
        ' id, full name (blank when Dato is NULL) and cif.
        lvListado.Items.Clear()
        For i = 0 To filtrado.Rows.Count - 1
            lvListado.Items.Add(filtrado.Rows(i)("id"))
            If Not IsDBNull(filtrado.Rows(i)("Dato")) Then
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i)("Dato"))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If
            lvListado.Items(i).SubItems.Add(filtrado.Rows(i)("cif"))
        Next
        lvListado.HideSelection = True
    End Sub

    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
            eliminar()
    End Sub

    Sub eliminar()
        If lbid.Text <> "" Then
            ' The name in the prompt is looked up again by id rather than read from the list view.
            If MsgBox("¿Seguro que desea eliminar el dato " & consultar("SELECT * FROM datos WHERE id=" & lbid.Text & "", bdComunServer).Rows(0)("nombre") & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Pregunta") = MsgBoxResult.Yes Then
                execSql("DELETE FROM datos WHERE id=" & lbid.Text & "", bdComunServer)
            End If
            ' Runs whether or not the user confirmed, so the list is refreshed and lbid reset to
            ' the first row either way.
            cargarListado()
        End If
    End Sub

    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
            modificar()
    End Sub

    Sub modificar()
        If lbid.Text <> "" Then
            ' The id must be set on the editor before cargardatos, which loads the record for that
            ' id.
            frmEditarDato.lbId.Text = lbid.Text
            frmEditarDato.cargardatos()
            frmEditarDato.ShowDialog()
            cargarListado()
        End If
    End Sub

    Private Sub txtbusca_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtbusca.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                enviarDatos()
        End Select
    End Sub

    Private Sub lvListado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvListado.Click
        Try
            ' Throws when the click leaves no item selected; the exception is swallowed and lbid
            ' keeps its previous id.
            lbid.Text = lvListado.SelectedItems(0).Text
        Catch ex As Exception
        End Try
    End Sub


    Private Sub lvListado_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lvListado.DoubleClick
        enviarDatos()
    End Sub

    Sub enviarDatos()
        ' With no result selected, Enter and double-click do nothing.
        If lbid.Text = "" Then Exit Sub
        ' An empty destination means the list was opened on its own, so the row is edited. Each
        ' named destination gets the row's cif in its txtCif, and this form is disposed. Any other
        ' value does nothing.
        Select Case lbDestino.Text
            Case ""
                modificar()
            Case "editarCliente"
                frmEditarCliente.txtCif.Text = consultar("SELECT * FROM datos WHERE id=" & lbid.Text & "", bdComunServer).Rows(0)("cif")
                Me.Dispose()
            Case "editarClienteRepresentante"
                frmEditarClienteRepresentante.txtCif.Text = consultar("SELECT * FROM datos WHERE id=" & lbid.Text & "", bdComunServer).Rows(0)("cif")
                Me.Dispose()
            Case "editarproveedor"
                frmEditarProveedor.txtCif.Text = consultar("SELECT * FROM datos WHERE id=" & lbid.Text & "", bdComunServer).Rows(0)("cif")
                Me.Dispose()
            Case "editarobrero"
                frmEditarObrero.txtCif.Text = consultar("SELECT * FROM datos WHERE id=" & lbid.Text & "", bdComunServer).Rows(0)("cif")
                Me.Dispose()
        End Select
    End Sub

    Private Sub lvListado_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvListado.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                eliminar()
        End Select
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        listadoDatos(filtrado, "Listado de datos")
    End Sub

    Private Sub btnPdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPdf.Click
        Dim sNombreArchivo As String = ""

        With sfdPdf
            .Filter = " archivos pdf (*.pdf)|*.pdf"
            .Title = "Seleccionar una archivo"
            .FileName = Me.Text
            ' Cancelling the dialog exits without exporting.
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

            If .FileName <> "" Then
                sNombreArchivo = sfdPdf.FileName
            End If
        End With

        ' sNombreArchivo stays empty if the dialog returned OK with no file name.
        listadoDatosPdf(filtrado, sNombreArchivo)
    End Sub

    Private Sub frmListadoDatos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Disposes the form on every close instead of keeping the instance.
        Me.Dispose()
    End Sub

    Private Sub txtbusca_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtbusca.TextChanged
        ' Stopping then starting restarts the interval, so each keystroke delays the search until
        ' typing pauses.
        tmBuscar.Stop()
        tmBuscar.Start()
    End Sub

    Private Sub tmBuscar_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmBuscar.Tick
        ' Stops first so one pause triggers exactly one reload.
        tmBuscar.Stop()
        cargarListado()
    End Sub

    Private Sub BtnImportarExcel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnImportarExcel.Click
        frmImportarDatos.ShowDialog()
        ' Reloads so imported rows show up.
        cargarListado()
    End Sub
End Class
