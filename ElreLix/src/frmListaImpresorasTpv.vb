' Lists TPV printers from the impresorasTpv table, sorted by marca. Double-clicking a row copies
' its secuencia into frmEditarEmpresa.txtSecuenciaTpv and closes the form. cargarDatos must run
' first to fill the list.
Imports MySql.Data.MySqlClient

Public Class frmListaImpresorasTpv
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dispose()

    End Sub

    Friend Sub cargarDatos()
        lvListado.Items.Clear()
        Dim dtTemporal As DataTable = consultar("SELECT * FROM impresorasTpv ORDER BY marca", bdComunServer)
        ' Items are added in row order, so item i matches row i.
        For i = 0 To dtTemporal.Rows.Count - 1
            Me.lvListado.Items.Add(dtTemporal.Rows(i)("id"))
            Me.lvListado.Items(i).SubItems.Add(dtTemporal.Rows(i)("marca"))
            Me.lvListado.Items(i).SubItems.Add(dtTemporal.Rows(i)("modelo"))
            Me.lvListado.Items(i).SubItems.Add(dtTemporal.Rows(i)("secuencia"))
        Next

    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        Dim i As Integer = lvListado.SelectedIndices.Item(0)
        ' SubItem 3 is secuencia, after id, marca and modelo.
        frmEditarEmpresa.txtSecuenciaTpv.Text = lvListado.Items.Item(i).SubItems.Item(3).Text

        Me.Dispose()

    End Sub
End Class
