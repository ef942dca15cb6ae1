''' <summary>
''' Lists extinguisher products from alm_productos (tipo='Extincion', papelera=0) and lets the user
''' search them by name (prefix or contains) or by reference prefix. Typing restarts a counter
''' driven by tmBusqueda, and the list reloads once that counter in lbTiempoBusqueda reaches 5, so
''' fast typing causes one query rather than one per key. lbid holds the working product id:
''' cargarListado sets it to the first result, and clicks or the Delete key replace it with the
''' selection before eliminar, modificar and enviarDatos read it. lbDestino decides whether Enter or
''' a double-click opens the editor or returns the product's reference to the certificate form.
''' Printing and PDF export reuse filtrado, the table from the last load.
''' </summary>
Public Class frmListadoProductosExtincion

    ''' <summary>
    ''' Last query result, shared by the list, printing and PDF export so all three show the same
    ''' rows.
    ''' </summary>
    Dim filtrado As DataTable
    Private Sub btnAñadir_Click(sender As System.Object, e As System.EventArgs) Handles btnAñadir.Click


        ' The IVA options are loaded first, then the default IVA is computed from the main form's
        ' IVA type at today's date; the list is reloaded after the modal dialog closes so a new
        ' product appears.
        With frmEditarProductoExtincion
            .cargarIvasRetenciones()

            .txtIva.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(Date.Now))

            .ShowDialog()
        End With
        cargarListado()

    End Sub

    ''' <summary>
    ''' Doubles backslashes and single quotes so the text can sit inside a quoted SQL literal; for
    ''' example O'Neil becomes O''Neil.
    ''' </summary>
    Private Function textoSql(ByVal texto As String) As String
        Return texto.Replace("\", "\\").Replace("'", "''")
    End Function

    Friend Sub cargarListado()

        ' If the criterion text matches neither case, filtrado keeps its previous rows.
        If opNombre.Checked Then
            Select Case txtCriterioBusqueda.Text
                Case "orden alfabetico"
                    'la busqueda que la realiza busca cualquier comienzo del texto
                    filtrado = consultar("SELECT * FROM alm_productos WHERE concepto LIKE'" & textoSql(txtbusca.Text) & "%' AND tipo='Extincion' AND  papelera=0 ORDER BY concepto", bdEmpresaServer)
                Case "contenido"
                    'la busqueda que la realiza con el % % busca cualquier contenido, dependiendo de donde este
                    filtrado = consultar("SELECT * FROM alm_productos WHERE concepto LIKE'%" & textoSql(txtbusca.Text) & "%' AND tipo='Extincion' AND papelera=0 ORDER BY concepto", bdEmpresaServer)
            End Select

        End If
        If opReferencia.Checked Then
            ' This query has no ORDER BY, so row order is left to the database.
            filtrado = consultar("SELECT * FROM alm_productos WHERE referencia LIKE'" & textoSql(txtbusca.Text) & "%' AND tipo='Extincion' AND papelera=0", bdEmpresaServer)
        End If


        ' The first row is preselected so edit and delete work without a click; an empty id makes
        ' eliminar and modificar do nothing.
        If filtrado.Rows.Count <> 0 Then
            lbid.Text = filtrado.Rows(0)("id")
        Else
            lbid.Text = ""
        End If

        lvListado.Items.Clear()

        For i = 0 To filtrado.Rows.Count - 1
            With filtrado.Rows(i)
                ' The item index matches the row index i because the list was just cleared and
                ' rows are added in order; the columns are id, reference, description and three
                ' prices.
                lvListado.Items.Add(.Item("id"))
                lvListado.Items(i).SubItems.Add(.Item("referencia"))
                ' The description appends each non-null optional field after a space; for example
                ' concepto "Extintor" with kg 6 and the rest null gives "Extintor 6Kg.".
                Dim concepto As String = filtrado.Rows(i).Item("concepto")

                If Not IsDBNull(filtrado.Rows(i).Item("marca")) Then
                    concepto = concepto & " " & filtrado.Rows(i).Item("marca")
                End If

                If Not IsDBNull(filtrado.Rows(i).Item("tipoProducto")) Then
                    concepto = concepto & " " & filtrado.Rows(i).Item("tipoProducto")
                End If

                If Not IsDBNull(filtrado.Rows(i).Item("kg")) Then
                    concepto = concepto & " " & filtrado.Rows(i).Item("kg") & "Kg."
                End If

                If Not IsDBNull(filtrado.Rows(i).Item("agente")) Then
                    concepto = concepto & " " & filtrado.Rows(i).Item("agente")
                End If
                If Not IsDBNull(filtrado.Rows(i).Item("gas")) Then
                    concepto = concepto & " " & filtrado.Rows(i).Item("gas")
                End If
                lvListado.Items(i).SubItems.Add(concepto)


                lvListado.Items(i).SubItems.Add(FormatNumber(filtrado.Rows(i)("preciorevision")))
                lvListado.Items(i).SubItems.Add(FormatNumber(filtrado.Rows(i)("preciorecarga")))
                lvListado.Items(i).SubItems.Add(FormatNumber(filtrado.Rows(i)("precionuevo")))

            End With
        Next i
        lvListado.HideSelection = True

    End Sub

    Private Sub btnEliminar_Click(sender As System.Object, e As System.EventArgs) Handles btnEliminar.Click


        eliminar()
    End Sub
    Sub eliminar()

        If lbid.Text <> "" Then
            Dim answer As MsgBoxResult = MsgBox("¿Seguro que desea eliminar el producto seleccionada?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Pregunta")
            If answer = MsgBoxResult.Yes Then

                ' This is a soft delete. The searches hide rows with papelera=1.
                execSql("UPDATE alm_productos SET papelera=1, sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbid.Text & "", bdEmpresaServer)

            End If

            ' The reload runs whether or not the user confirmed.
            cargarListado()
        End If

    End Sub

    Private Sub btnModificar_Click(sender As System.Object, e As System.EventArgs) Handles btnModificar.Click


        modificar()
    End Sub
    Sub modificar()

        If lbid.Text <> "" Then
            With frmEditarProductoExtincion
                ' The id must be set before cargardatos so the editor loads this product.
                .lbId.Text = lbid.Text

                .cargarIvasRetenciones()

                .cargardatos()
                .ShowDialog()
            End With

            cargarListado()
        End If

    End Sub

    Private Sub txtbusca_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtbusca.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                enviarDatos()
        End Select

    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles txtbusca.TextChanged
        ' Each change resets the counter to 0 and starts the timer; the reload happens when the
        ' tick count reaches 5.
        lbTiempoBusqueda.Text = 0
        tmBusqueda.Start()
    End Sub

    Private Sub opNombre_Click(sender As System.Object, e As System.EventArgs) Handles opNombre.Click
        txtbusca.Focus()

    End Sub

    Private Sub opCif_Click(sender As System.Object, e As System.EventArgs) Handles opReferencia.Click
        txtbusca.Focus()
    End Sub

    Private Sub lvListado_Click(sender As System.Object, e As System.EventArgs) Handles lvListado.Click
        If lvListado.SelectedItems.Count > 0 Then lbid.Text = lvListado.SelectedItems(0).Text


    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As System.EventArgs) Handles lvListado.DoubleClick
        enviarDatos()
    End Sub

    Sub enviarDatos()
        Try
            ' For "editarcetificadooperaciones" the selected product's reference is copied to the
            ' certificate form and this form is disposed; if any step throws, the exception is
            ' caught and nothing further happens.
            Select Case lbDestino.Text
                Case "principal"
                    modificar()
                Case "editarcetificadooperaciones"
                    frmExtintoresEditarCertificadoOperaciones.txtReferenciaPartida.Text = consultar("SELECT * FROM alm_productos WHERE id=" & lbid.Text & "", bdEmpresaServer).Rows(0)("referencia")
                    Me.Dispose()
            End Select
        Catch ee As Exception
        End Try
    End Sub

    Private Sub lvListado_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lvListado.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                ' The id is synced with the selection first, so the highlighted row is the one
                ' deleted.
                If lvListado.SelectedItems.Count > 0 Then lbid.Text = lvListado.SelectedItems(0).Text
                eliminar()
        End Select
    End Sub

    Private Sub btnImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btnImprimir.Click

        listadoProductos(filtrado)

    End Sub

    Private Sub btnPdf_Click(sender As Object, e As EventArgs) Handles btnPdf.Click
        ' Defaults to "Guardar" when the control row has no value; only that mode asks for a file,
        ' cancelling aborts, and other modes pass an empty path.
        Dim opcionespdf As String = "Guardar"
        If Not IsDBNull(RWCONTROL("opcionespdf")) Then
            opcionespdf = RWCONTROL("opcionespdf")
        End If

        Dim direccion As String = ""
        If opcionespdf = "Guardar" Then
            With sfdPdf
                .Filter = "Archivos pdf (*.pdf)|*.pdf"
                .Title = "Seleccionar una archivo"
                .FileName = Me.Text
                If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

                If .FileName <> "" Then
                    direccion = sfdPdf.FileName
                End If

            End With
        End If
        modIngresos.listadoProductosPdf(filtrado, direccion, opcionespdf)
    End Sub

    Private Sub frmListaProductos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    Private Sub txtCriterioBusqueda_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtCriterioBusqueda.SelectedIndexChanged
        txtbusca.Focus()
    End Sub

    Private Sub frmListaProductos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The criterion is set before the first load so the name search runs in prefix mode.
        txtCriterioBusqueda.Text = "orden alfabetico"

        cargarListado()
    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        ' The label text is the counter; each increment raises TextChanged, which checks for 5.
        lbTiempoBusqueda.Text += 1

    End Sub

    Private Sub lbTiempoBusqueda_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusqueda.TextChanged
        ' The timer is stopped before reloading so no further ticks arrive until the next text
        ' change starts it again.
        If lbTiempoBusqueda.Text = 5 Then
            tmBusqueda.Stop()

            cargarListado()
        End If
    End Sub


End Class
