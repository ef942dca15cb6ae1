''' <summary>
''' Each button stores one keyword in accion ("anexar", "sobrescribir", "grabar" or "cancelar") and
''' disposes the form. The caller reads accion afterwards; closing without a button leaves it
''' Nothing.
''' </summary>
Public Class frmNominaAvisoDuplicidad
    Friend accion As String
    Private Sub btnAnexaFichero_Click(sender As Object, e As EventArgs) Handles btnAnexaFichero.Click
        accion = "anexar"
        Me.Dispose()
    End Sub

    Private Sub btnSobrescribir_Click(sender As Object, e As EventArgs) Handles btnSobrescribir.Click
        accion = "sobrescribir"
        Me.Dispose()
    End Sub

    Private Sub btnGravar_Click(sender As Object, e As EventArgs) Handles btnGravar.Click
        accion = "grabar"
        Me.Dispose()
    End Sub

    Private Sub BtnCancelar_Click(sender As Object, e As EventArgs) Handles BtnCancelar.Click
        accion = "cancelar"
        Me.Dispose()
    End Sub
End Class
