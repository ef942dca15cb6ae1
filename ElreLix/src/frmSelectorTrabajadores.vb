''' <summary>
''' Loads the workers from the company database into a checkable list view and, on accept, writes
''' the checked full names, joined by semicolons, into the txtObreros box of frmPiezasFabricadas
''' before disposing itself. The form's Load event calls cargarListado, and btnAceptar_Click reads
''' the list it filled.
''' </summary>
Public Class frmSelectorTrabajadores
    Private Sub frmSelectorTrabajadores_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cargarListado()
    End Sub

    Sub cargarListado()
        Dim dt As DataTable

        dt = consultar("SELECT CONCAT(nombre,' ', apellido1, ' ',apellido2) obrero FROM rrhh_obreros ORDER BY nombre", bdEmpresaServer)

        lvListado.Items.Clear()

        For i As Integer = 0 To dt.Rows.Count - 1
            ' Each row gets a placeholder first column, so the name sits in SubItems(1), which
            ' btnAceptar_Click reads.
            lvListado.Items.Add(0)
            lvListado.Items(i).SubItems.Add(dt.Rows(i).Item("obrero"))
        Next
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim nombres As String = ""

        For i As Integer = 0 To lvListado.Items.Count - 1
            If lvListado.Items(i).Checked = True Then
                If nombres <> "" Then
                    nombres &= ";"
                End If
                nombres &= lvListado.Items(i).SubItems(1).Text
            End If
        Next

        Dim frm = frmPiezasFabricadas

        frm.txtObreros.Text = nombres

        Me.Dispose()
    End Sub

    Private Sub frmSelectorTrabajadores_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

End Class
