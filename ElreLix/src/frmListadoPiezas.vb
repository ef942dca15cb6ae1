' Shows the non-deleted products in alm_productos in a ListView, filtered by the search box. From
' that list the user can add, edit, soft-delete, import, sort and manually reorder products, or
' pass the chosen product to whichever form lbDestino names. cargarListado rebuilds the list from
' the database and runs again after most of these actions. The selected product id lives in the
' lbid label, which eliminar, modificar and the "editarcliente" branch of enviarDatos all read.
' Reordering with Ctrl+Up/Down sets guardarOrden, and closing the form then writes each row's
' position to the orden column.
Imports System.Runtime.CompilerServices

Public Class frmListadoPiezas
    ''' <summary>
    ''' MoverSeleccion sets this flag; FormClosing reads it to decide whether positions are saved.
    ''' </summary>
    Private guardarOrden As Boolean = False
    Private filtradoServicios As DataTable
    Private filtradoMateriales As DataTable
    Private filtradoExtintores As DataTable
    ''' <summary>
    ''' Raw ORDER BY text. The default sorts by saved manual position, then concept; a column click
    ''' replaces it, and nothing in this class restores the default.
    ''' </summary>
    Dim orden As String = "orden, concepto"

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        With frmEditarPieza
            .cargarIvasRetenciones()
            ' Pre-fills IVA from the type label and today's date before the editor opens.
            .txtIva.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(Date.Now()))
            .ShowDialog()
        End With
        ' ShowDialog blocks, so the reload runs only after the editor closes.
        cargarListado()
    End Sub
    Public Sub cargarListado()
        Dim consultaOrden = ""
        If orden <> "" Then
            consultaOrden = " ORDER BY " & orden
        End If

        ' Backslashes and single quotes are doubled to keep the search text inside the LIKE
        ' literal, so O'Neil is sent as O''Neil. Only rows with papelera=0 are listed.
        filtradoMateriales = consultar(
        "SELECT * FROM alm_productos WHERE concepto  Like'%" & txtbusca.Text.Replace("\", "\\").Replace("'", "''") & "%'  AND papelera=0 " & consultaOrden & "",
        bdEmpresaServer)
        lvMateriales.Items.Clear()
        Dim i As Integer
        i = filtradoMateriales.Rows.Count
        ' The rows are rebuilt, so the old selection no longer applies. Delete and modify do
        ' nothing until a row is clicked again.
        lbid.Text = ""
        If Not i = 0 Then
            frmProgreso.Show()
            frmProgreso.pbProceso.Maximum = i
            ' Each item's text is the id, followed by subitems concepto, unidad, precio and
            ' fechaPrecio. Index j matches the item because the list was cleared first.
            For j As Integer = 0 To filtradoMateriales.Rows.Count - 1
                lvMateriales.Items.Add(filtradoMateriales.Rows(j).Item("id"))
                lvMateriales.Items(j).SubItems.Add(filtradoMateriales.Rows(j).Item("concepto"))
                lvMateriales.Items(j).SubItems.Add(filtradoMateriales.Rows(j).Item("unidad"))
                lvMateriales.Items(j).SubItems.Add(FormatNumber(filtradoMateriales.Rows(j).Item("precio")))
                lvMateriales.Items(j).SubItems.Add(filtradoMateriales.Rows(j).Item("fechaPrecio"))
                ' Rows with an unconfirmed concept or a zero price are highlighted yellow.
                If filtradoMateriales.Rows(j).Item("conceptoConfirmado") = False OrElse CDbl(filtradoMateriales.Rows(j).Item("precio")) = 0 Then
                    lvMateriales.Items(j).BackColor = Color.Yellow
                End If
                frmProgreso.progreso(j)
            Next
            frmProgreso.Close()
        End If
    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        eliminar()
    End Sub

    Public Sub eliminar()
        ' Needs a selected id. The list is reloaded even when the user answers No.
        If Not lbid.Text = "" Then
            If MsgBox("¿Seguro que desea eliminar la partida seleccionada?", MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                         "Pregunta") = vbYes Then
                ' This is a soft delete. The row drops out of the list because cargarListado
                ' filters on papelera=0.
                Call execSql("UPDATE alm_productos SET papelera=1 WHERE id=" & lbid.Text & "", bdEmpresaServer)
            End If
            cargarListado()
        End If
    End Sub


    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        modificar()
    End Sub

    Public Sub modificar()
        If Not lbid.Text = "" Then
            With frmEditarPieza
                .lbId.Text = lbid.Text
                .cargarIvasRetenciones()
                .cargardatos()
                .ShowDialog()
            End With
            cargarListado()
        End If
    End Sub

    Private Sub txtbusca_KeyDown(sender As Object, e As KeyEventArgs) Handles txtbusca.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Pressing Enter with an empty box does nothing. Otherwise it cancels the pending
                ' timed search and reloads at once.
                If Not txtbusca.Text = "" Then
                    lbTiempoBusqueda.Text = 0
                    tmBusqueda.Stop()
                    cargarListado()
                    enviarDatos()
                    txtbusca.SelectAll()
                End If
        End Select
    End Sub

    Sub enviarDatos()
        Dim row As Integer
        If lvMateriales.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        ' row is the index of the first selected item, used by the destinations that read the list
        ' directly.
        row = lvMateriales.SelectedIndices(0)
        ' Each known destination takes its value and then disposes this form. "editarcliente"
        ' looks up referencia by lbid instead of reading the list row.
        Select Case lbDestino.Text
            Case "principal"
                modificar()
            Case "editarcliente"
                frmEditarCliente.txtReferenciaProducto.Text = consultar("SELECT * FROM alm_productos  WHERE id=" & lbid.Text & "", bdEmpresaServer).Rows(0).Item("referencia")
                Me.Dispose()
            Case "editarPartePieza"
                frmEditarParteTrabajoPiezas.lbidpieza.Text = lvMateriales.Items(row).Text
                Me.Dispose()
            Case "editarAlbaranPieza"
                frmEditarAlbaranPiezas.lbidpieza.Text = lvMateriales.Items(row).Text
                Me.Dispose()
            Case "editarFacturaPieza"
                frmEditarFacturaPiezas.txtConceptoPartida.Text = lvMateriales.Items(row).SubItems(1).Text
                Me.Dispose()
        End Select
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        listadoProductosPrint(filtradoMateriales)
    End Sub

    Private Sub btnPdf_Click(sender As Object, e As EventArgs) Handles btnPdf.Click

    End Sub

    ''' <summary>
    ''' Saves manual positions only if a reorder happened, then disposes the form.
    ''' </summary>
    Private Sub frmListaProductos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If guardarOrden Then
            guardarOdenMateriales()
        End If
        Me.Dispose()
    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        ' The label works as a tick counter; its text is coerced to a number and incremented.
        lbTiempoBusqueda.Text = lbTiempoBusqueda.Text + 1
    End Sub

    Private Sub lbTiempoBusqueda_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusqueda.TextChanged
        ' The list reloads on the fourth tick after the last keystroke.
        If lbTiempoBusqueda.Text = 4 Then
            tmBusqueda.Stop()
            cargarListado()
        End If
    End Sub
    Private Sub txtbusca_TextChanged(sender As Object, e As EventArgs) Handles txtbusca.TextChanged
        ' Each keystroke restarts the countdown, so typing quickly triggers only one query.
        lbTiempoBusqueda.Text = 0
        tmBusqueda.Start()
    End Sub

    Private Sub lvMateriales_DoubleClick(sender As Object, e As EventArgs) Handles lvMateriales.DoubleClick
        enviarDatos()
    End Sub

    Private Sub lvMateriales_Click(sender As Object, e As EventArgs) Handles lvMateriales.Click
        If lvMateriales.SelectedItems.Count <> 0 Then
            ' Records the clicked id for eliminar and modificar.
            lbid.Text = lvMateriales.SelectedItems(0).Text
        End If
    End Sub

    Private Sub btnImportarExcel_Click(sender As Object, e As EventArgs) Handles btnImportarExcel.Click
        With frmImportarProductosExcel
            .cargarIvasRetenciones()
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub lvMateriales_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvMateriales.ColumnClick

        ' Column 0 (id) has no case, so clicking it keeps the current orden but still reloads.
        Select Case e.Column
            Case 1
                orden = "concepto"
            Case 2
                orden = "unidad"
            Case 3
                orden = "precio"
            Case 4
                orden = "fechaPrecio DESC"
        End Select
        cargarListado()
    End Sub

    Private Sub lvMateriales_KeyDown(sender As Object, e As KeyEventArgs) Handles lvMateriales.KeyDown
        ' With one item or none, only Delete is handled, since there is nothing to move.
        If lvMateriales.Items.Count <= 1 AndAlso e.KeyData <> Keys.Delete Then
            Exit Sub
        End If
        Select Case e.KeyData
            Case Keys.Delete
                If lvMateriales.SelectedItems.Count > 0 Then lbid.Text = lvMateriales.SelectedItems(0).Text
                eliminar()
            ' KeyData includes modifiers, so only Ctrl+Up and Ctrl+Down match here. Plain arrow
            ' keys keep normal ListView navigation.
            Case Keys.Up Or Keys.Control
                MoverSeleccion(Function(index) index = 0, Function(index) index - 1)
            Case Keys.Down Or Keys.Control
                MoverSeleccion(Function(index) index = lvMateriales.Items.Count - 1, Function(index) index + 1)
        End Select
    End Sub


    ''' <summary>
    ''' validacion reports whether the item is already at the edge, and operacion gives its target
    ''' index. For example, Ctrl+Up on index 3 is not at 0, so the item moves to 2.
    ''' </summary>
    Private Sub MoverSeleccion(validacion As Func(Of Integer, Boolean),
                               operacion As Func(Of Integer, Integer))

        If lvMateriales.SelectedItems.Count = 0 Then
            Return
        End If
        ' The flag is set even when the item is at the edge and does not move.
        guardarOrden = True
        Dim item As ListViewItem = lvMateriales.SelectedItems(0)
        If validacion(item.Index) Then
            Return
        End If

        ' The target is computed before removal. Moving down from 3 removes the item, shifting the
        ' next one to 3, then inserts at 4, after it.
        Dim nuevaPosicion As Integer = operacion(item.Index)
        lvMateriales.Items.RemoveAt(item.Index)
        lvMateriales.Items.Insert(nuevaPosicion, item)
        lvMateriales.Focus()
        lvMateriales.Items(nuevaPosicion).Selected = True
    End Sub

    Private Sub lvMateriales_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvMateriales.SelectedIndexChanged

    End Sub

    Private Sub guardarOdenMateriales()
        If lvMateriales.Items.Count <= 0 Then
            Exit Sub
        End If

        frmProgreso.Show()
        Dim i As Integer
        i = lvMateriales.Items.Count
        frmProgreso.pbProceso.Maximum = i
        Dim j = 0
        Dim con = 1
        ' Writes each row's 1-based position to orden, in list order, and stamps sincronizado with
        ' the current time.
        For t As Integer = 0 To lvMateriales.Items.Count - 1
            Call execSql("UPDATE alm_productos SET orden=" & con & ", sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lvMateriales.Items(t).Text & "", bdEmpresaServer)
            con = con + 1
            j = j + 1
            frmProgreso.progreso(j)
        Next
        frmProgreso.Close()
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        importarPiezas()
    End Sub
End Class
