''' <summary>
''' Lists the non-deleted rows of rrhh_comerciales whose cif and full name contain the search text,
''' showing id, full name and cif. Pressing Enter in the search box or double-clicking the list
''' calls enviarDatos. It takes the selected row, or the first row when none is selected. When
''' destino reads "editarComercial", it copies that row's id and name into frmEditarComercial, then
''' disposes this form.
''' </summary>
Public Class frmListadoPatrocinadores
    Dim filtrado As DataTable
    Dim busquedaActiva As Boolean = False

    Private Sub frmListadoEmpresas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cargarListado()
    End Sub

    Public Sub cargarListado()
        ' Backslashes and quotes in the search text are doubled before going into the LIKE
        ' pattern. An empty box matches every non-deleted row.
        filtrado = consultar("SELECT * FROM rrhh_comerciales WHERE CONCAT(cif,' ', nombre,' ', apellido1,' ', apellido2) LIKE '%" & txtbusca.Text.Replace("\", "\\").Replace("'", "''") & "%' AND papelera=False", bdEmpresaServer)
        ' With no matches, lbId keeps its previous text.
        If filtrado.Rows.Count <> 0 Then lbId.Text = filtrado.Rows(0).Item("id")
        Dim i As Integer
        lvListado.Items.Clear()
        For i = 0 To filtrado.Rows.Count - 1
            lvListado.Items.Add(filtrado.Rows(i).Item("id"))
            ' enviarDatos reads the name from subitem 1, so this column order matters.
            lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("nombre") & " " & filtrado.Rows(i).Item("apellido1") & " " & filtrado.Rows(i).Item("apellido2"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("cif"))
        Next
        lvListado.HideSelection = True
    End Sub

    Private Sub txtbusca_KeyDown(sender As Object, e As KeyEventArgs) Handles txtbusca.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                enviarDatos()
        End Select
    End Sub

    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        If lvListado.SelectedItems.Count <> 0 Then lbId.Text = lvListado.SelectedItems(0).Text
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        enviarDatos()
    End Sub

    Public Sub enviarDatos()
        Dim a As Integer = 0
        ' With nothing selected, a stays 0 and the first listed row is sent.
        If lvListado.SelectedItems.Count > 0 Then a = lvListado.SelectedIndices(0)
        If lvListado.Items.Count = 0 Then
            Me.Dispose()
            Exit Sub
        End If

        Dim destinoF = destino.Text
        ' Any other destino value closes the form without writing anything.
        Select Case destinoF
            Case "editarComercial"

                With frmEditarComercial
                    .lbIdPatrocinador.Text = lvListado.Items(a).Text
                    .lbNombrePatrocinador.Text = lvListado.Items(a).SubItems.Item(1).Text
                End With
        End Select
        Me.Dispose()
    End Sub

    Private Sub frmListadoProveedores_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
End Class
