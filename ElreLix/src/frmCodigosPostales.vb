' A postal-code picker form that loads distinct code, town and province rows into a DataTable and
' shows them in a virtual-mode list view. Searching reloads the table after typing pauses.
' Double-clicking a row writes its code into the txtCp box of the form named by lbDestino, then
' disposes this form.
Imports MySql.Data.MySqlClient

Public Class frmCodigosPostales

    Dim tbCodigosPostales As DataTable

    Private Sub frmCodigosPostales_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' In virtual mode the list holds no items, so each visible row is built on demand by the
        ' RetrieveVirtualItem handler.
        lvListado.VirtualMode = True
        AddHandler lvListado.RetrieveVirtualItem, AddressOf lvListado_RetrieveVirtualItem

        cargarDatos()


    End Sub

    Private Sub cargarDatos()

        Dim consulta As String = ""
        ' An empty box adds no WHERE clause, so every row is listed; otherwise escaped text
        ' matches anywhere in the joined "codigo poblacion provincia" string.
        If txtbusca.Text <> "" Then
            consulta = "WHERE CONCAT(codigo,' ',poblacion,' ',provincia) LIKE '%" & MySqlHelper.EscapeString(txtbusca.Text) & "%'"
        End If

        tbCodigosPostales = consultar("SELECT id, codigo, poblacion, provincia FROM codigospostales " & consulta & "
GROUP BY codigo, poblacion, provincia ORDER BY codigo, poblacion", bdComunServer)
        ' The size comes from the row count, which keeps requested indexes within the table.
        lvListado.VirtualListSize = tbCodigosPostales.Rows.Count
        lvListado.Invalidate()
    End Sub

    Private Sub lvListado_RetrieveVirtualItem(sender As Object, e As RetrieveVirtualItemEventArgs)
        Dim fila As DataRow = tbCodigosPostales.Rows(e.ItemIndex)
        Dim item As New ListViewItem(fila("id").ToString())
        item.SubItems.Add(fila("codigo").ToString())
        item.SubItems.Add(fila("poblacion").ToString())
        item.SubItems.Add(fila("provincia").ToString())

        e.Item = item
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        enviarDatos()
    End Sub

    Private Sub enviarDatos()

        If lvListado.SelectedIndices.Count = 0 Then Return

        Dim fila As Integer = lvListado.SelectedIndices(0)
        ' The variable id holds the codigo column.
        Dim id As String = tbCodigosPostales.Rows(fila)("codigo").ToString()
        Select Case lbDestino.Text
            Case "editarProveedor"
                frmEditarProveedor.txtCp.Text = id
            Case "editarCliente"
                frmEditarCliente.txtCp.Text = id
            Case "editarObrero"
                frmEditarObrero.txtCp.Text = id

        End Select

        Me.Dispose()

    End Sub


    Private Sub txtbusca_TextChanged(sender As Object, e As EventArgs) Handles txtbusca.TextChanged
        ' Restarting the timer on each keystroke delays the query until typing pauses.
        tmBusqueda.Stop()
        tmBusqueda.Start()
    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        ' Stopping the timer here makes it fire once per pause.
        tmBusqueda.Stop()
        cargarDatos()
    End Sub
End Class
