' When the postal-code timer fires, it runs CODIGO_POSTAL only for NIF, NIE or CIF documents, then
' always calls añadirPrimerReparto; Aceptar calls gravarCliente.
Partial Public Class frmEditarCliente
    Inherits System.Windows.Forms.Form

    Private Sub tmCodigoPostal_Tick(sender As Object, e As EventArgs) Handles tmCodigoPostal.Tick
        ' Stopping first means each timer start gives one lookup, not one per interval.
        tmCodigoPostal.Stop()
        If txtTipoDocumento.Text = "NIF" OrElse txtTipoDocumento.Text = "NIE" OrElse txtTipoDocumento.Text = "CIF" Then
            CODIGO_POSTAL(txtCp.Text, txtMunicipio, txtProvincia, txtPais.Text, txtCodMunicipio)
        End If
        añadirPrimerReparto()
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        gravarCliente()
    End Sub

End Class
