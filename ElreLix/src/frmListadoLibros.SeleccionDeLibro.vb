' Lets the user pick which book to show by passing its label and the year in udEjercicio to
' cargarLibro, always with False. The buttons each load a fixed book. Changing txtActividad
' reloads whichever book is already in PnLibro.
Partial Public Class frmListadoLibros
    Inherits System.Windows.Forms.Form

    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        ' Only reacts while txtActividad has focus, so selection changes made while it lacks
        ' focus, such as from code, trigger no reload.
        If txtActividad.Focused Then
            ' An empty panel means no book is shown yet, so there is nothing to reload.
            If PnLibro.Controls.Count > 0 Then
                ' The name of the first control in PnLibro picks the label to reload. For example,
                ' "frmLibroNominas" reloads "Nominas".
                Select Case PnLibro.Controls(0).Name.ToString
                    Case "frmLibroFacturasEmitidas"
                        cargarLibro("Fact. Expedida", udEjercicio.Value, False)
                    Case "frmLibroFacturasRecibidas"
                        cargarLibro("Fact. Recibida", udEjercicio.Value, False)
                    Case "frmLibroNominas"
                        cargarLibro("Nominas", udEjercicio.Value, False)
                    Case "frmLibroIngresos"
                        cargarLibro("Ingresos", udEjercicio.Value, False)
                    Case "frmLibroGastos"
                        cargarLibro("Gastos", udEjercicio.Value, False)
                    Case "frmLibroBienesInversion"
                        cargarLibro("Bienes Inversion", udEjercicio.Value, False)
                    Case Else
                        ' An unrecognised control name leaves the panel as it is.
                        Return
                End Select
            End If
        End If
    End Sub


    Private Sub btnFacturasEmitidas_Click(sender As Object, e As EventArgs) Handles btnFacturasEmitidas.Click
        ' Each button label must match the label used for the same book in the Select Case above,
        ' or a change of activity would reload a different book.
        Call cargarLibro("Fact. Expedida", udEjercicio.Value, False)
    End Sub

    Private Sub btnFacturasRecibidas_Click(sender As Object, e As EventArgs) Handles btnFacturasRecibidas.Click
        Call cargarLibro("Fact. Recibida", udEjercicio.Value, False)

    End Sub

    Private Sub btnNominas_Click(sender As Object, e As EventArgs) Handles btnNominas.Click
        Call cargarLibro("Nominas", udEjercicio.Value, False)
    End Sub

    Private Sub btnFacturasBienesInversion_Click(sender As Object, e As EventArgs) Handles btnFacturasBienesInversion.Click
        Call cargarLibro("Bienes Inversion", udEjercicio.Value, False)
    End Sub

    Private Sub btnIngresos_Click(sender As Object, e As EventArgs) Handles btnIngresos.Click
        Call cargarLibro("Ingresos", udEjercicio.Value, False)
    End Sub

    Private Sub btnGastos_Click(sender As Object, e As EventArgs) Handles btnGastos.Click
        Call cargarLibro("Gastos", udEjercicio.Value, False)
    End Sub


End Class
