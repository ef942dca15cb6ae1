''' <summary>
''' Turns the speed and pause choices into import timing and pushes them onto frmEditarAsiento when
''' Aceptar is clicked, then disposes itself.
''' </summary>
Public Class frmConfiguracionImportacion


    Dim tiempoEsperaImportacion As Integer
    Dim tiempoDormirImportacion As Integer
    Dim pausar555 As Boolean
    Private Sub frmConfiguracionImportacion_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' Wait is ten minus the speed, and sleep is 500 below ten, else 20. For example, a speed
        ' of 7 gives a wait of 3 and a sleep of 500, and a speed of 10 gives 0 and 20.
        tiempoEsperaImportacion = Convert.ToInt32(10 - udVelocidadImportacion.Value)
        If udVelocidadImportacion.Value < 10 Then
            tiempoDormirImportacion = 500
        Else
            tiempoDormirImportacion = 20
        End If
        frmEditarAsiento.tiempoEsperaImportacion = tiempoEsperaImportacion
        frmEditarAsiento.tiempoDormirImportacion = tiempoDormirImportacion
        ' The checkbox value is passed straight through with no transformation.
        frmEditarAsiento.pausar555 = chPausar555.Checked
        Me.Dispose()
    End Sub

    Private Sub frmConfiguracionImportacion_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
End Class
