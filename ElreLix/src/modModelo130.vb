' Builds the form 130 file from frmMod130 with the same layout as form 115: opening tag, AUX
' block, page 01 and closing tag, written in ISO-8859-1. The page is built in a StringBuilder so
' that the nineteen boxes can be appended in a loop.
Imports System.IO
Imports System.Text

''' <summary>
''' Fichero del modelo 130 (pago fraccionado IRPF, estimación directa) con las casillas 01 a 19 de
''' frmMod130: apertura, bloque AUX, página 01 y cierre, en ISO-8859-1.
''' </summary>
Module modModelo130
    Public Function presentacionTelematica(rutaFichero As String, frm As frmMod130) As Boolean
        Try
            Dim ejercicio As String = frm.txtEjercicio.Text.Trim, periodo As String = frm.txtPeriodo.Text.Trim
            Dim tipo As String = If(frm.txtNegativa.Text.Trim <> "", "N", If(frm.txtFormaPago.Text = "DOMICILIACIÓN", "U", "I"))
            Dim pagina As New StringBuilder("<T13001000> " & tipo & alfaAeat(frm.txtCifEmpresa.Text, 9) & alfaAeat(frm.txtApellidos.Text.Replace("  ", " "), 60) & alfaAeat(frm.txtNombre.Text, 20) & ejercicio & periodo)
            For n As Integer = 1 To 19
                ' Boxes are found by name, txtCasilla01 to txtCasilla19 in that order, searching
                ' nested controls as well. If a box is missing, Find returns an empty array and
                ' (0) throws, which the Catch reports.
                pagina.Append(importeAeat(frm.Controls.Find("txtCasilla" & n.ToString("00"), True)(0).Text, 17))
            Next
            pagina.Append(" " & Space(13) & alfaAeat(If(tipo = "U", frm.txtIban.Text.Replace(" ", ""), ""), 34) & Space(96) & Space(13) & "</T13001000>")
            Dim contenido As String = "<T1300" & ejercicio & periodo & "0000>" & "<AUX>" & Space(70) & "0001" & Space(4) & Space(9) & Space(213) & "</AUX>" &
                pagina.ToString & "</T1300" & ejercicio & periodo & "0000>"
            File.WriteAllText(rutaFichero, contenido, Encoding.GetEncoding("ISO-8859-1"))
            Return True
        Catch ex As Exception
            MessageBox.Show("Error al generar el modelo 130: " & ex.Message, "Modelo 130", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Module
