' Fills the txtIva and txtRet combos from the date in lbFecha, and reruns calcularPartida each
' time the txtCantidad text changes.
Imports System.Data.OleDb

Partial Public Class frmEditarPartidasPresupuestoEx
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' lbFecha.Text must parse as a date, or CDate throws when the retentions are loaded.
    ''' </summary>
    Friend Sub cargarIvasRetenciones()
        ' Cargar los ivas
        modFunciones_comunes.CargarComboIvas(txtIva, lbFecha.Text, "")

        ' Cargar las retenciones
        modFunciones_comunes.CargarComboRetenciones(txtRet, CDate(lbFecha.Text))
    End Sub

    Private Sub txtCantidad_TextChanged(sender As Object, e As EventArgs) Handles txtCantidad.TextChanged
        calcularPartida()
    End Sub

End Class
