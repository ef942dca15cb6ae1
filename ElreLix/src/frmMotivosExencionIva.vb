''' <summary>
''' Shows the VAT exemption reasons from the exencionesIva table in lvListado and returns the chosen
''' one to an invoice or proforma editing form. cargarDatos fills the list. Clicking a row copies
''' its id to lbid and its mention to txtMencion. Pressing Enter, double-clicking or pressing
''' Aceptar calls enviarDatos, which writes both values into the form named by lbDestino.Text and
''' then disposes this form.
''' </summary>
Public Class frmMotivosExencionIva

    Private Sub frmMotivosExencionIva_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub
    Friend Sub cargarDatos()

        Dim consulta As String
        consulta = "SELECT * FROM exencionesIva ORDER BY id"
        Dim datos As DataTable = consultar(consulta, bdComunServer)

        ' Row i is read back as item i, so the list must be empty before this call.
        For i = 0 To datos.Rows.Count - 1
            With datos.Rows(i)
                lvListado.Items.Add(.Item("id"))
                lvListado.Items(i).SubItems.Add(.Item("nombre"))
                lvListado.Items(i).SubItems.Add(.Item("descripcion"))
                lvListado.Items(i).SubItems.Add(.Item("mencion"))
            End With
        Next
    End Sub
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMencion.KeyPress
        ' Editing the mention by hand sets the id to 0, so the text is no longer tied to a listed
        ' reason.
        lbid.Text = 0
    End Sub

    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        If lvListado.SelectedIndices.Count = 0 Then Exit Sub
        Dim indice As Integer = lvListado.SelectedIndices(0)
        lbid.Text = lvListado.Items(indice).Text
        ' SubItems(3) is the mencion column, after the id, nombre and descripcion.
        txtMencion.Text = lvListado.Items(indice).SubItems(3).Text
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        'llamada a función que envia los datos al formulario que corresponda
        enviarDatos()
    End Sub
    Private Sub enviarDatos()
        ' Any other lbDestino value sends nothing, but the form is still disposed.
        Select Case lbDestino.Text
            Case "factura"
                frmEditarFactura.lbMencion.Text = txtMencion.Text
                frmEditarFactura.lbIdMencion.Text = lbid.Text
            Case "facturaExt"
                frmEditarFacturaExt.lbMencion.Text = txtMencion.Text
                frmEditarFacturaExt.lbIdMencion.Text = lbid.Text
            Case "proformaExt"
                frmEditarProformaExt.lbMencion.Text = txtMencion.Text
                frmEditarProformaExt.lbIdMencion.Text = lbid.Text
        End Select
        Me.Dispose()
    End Sub
    Private Sub frmMotivosExencionIva_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        enviarDatos()
    End Sub

    Private Sub lvListado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lvListado.KeyPress
        ' Chr(13) is Enter. Handled stops the key from being processed further.
        If e.KeyChar = Chr(13) Then
            enviarDatos()
            e.Handled = True
        End If
    End Sub
End Class
