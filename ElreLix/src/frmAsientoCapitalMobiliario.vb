''' <summary>
''' Asiento de rendimientos del capital mobiliario dentro de frmEditarAsiento: muestra las
''' liquidaciones del ejercicio (frmRendimientosCapital), con la del asiento seleccionada; guardar
''' una liquidación genera o rehace su asiento.
''' </summary>
Public Class frmAsientoCapitalMobiliario
    Friend idLiquidacion As Integer = 0

    Friend Sub cargarNuevoCapital()
        idLiquidacion = 0
        cargarAsiento()
    End Sub

    Friend Sub cargarAsiento()
        RcmAsegurarTablas()
        pnRendimientos.Controls.Clear()
        Dim frm As New frmRendimientosCapital With {.TopLevel = False, .FormBorderStyle = FormBorderStyle.None, .Dock = DockStyle.Fill,
            .Ejercicio = CInt(lbejercicio.Text.Replace("/", "")), .IdInicial = idLiquidacion}
        pnRendimientos.Controls.Add(frm)
        frm.Show()
    End Sub

End Class
