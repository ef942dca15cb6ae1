' Builds the quarterly form 115 file from the values typed into frmModelo115 and writes it as a
' single ISO-8859-1 string with no line breaks. presentacionTelematica works out the payment type,
' then joins the opening tag, the AUX block, page 01 and the closing tag, padding every field with
' alfaAeat and importeAeat from modModelo180.
Imports System.IO
Imports System.Text

''' <summary>
''' Fichero del modelo 115 (retenciones de arrendamientos, trimestral) con las casillas de
''' frmModelo115: apertura, bloque AUX, página 01 y cierre, en ISO-8859-1.
''' </summary>
Module modModelo115
    Public Function presentacionTelematica(rutaFichero As String, frm As frmModelo115) As Boolean
        Try
            Dim ejercicio As String = frm.txtEjercicio.Text.Trim, periodo As String = frm.txtPeriodo.Text.Trim
            ' The added comma makes nombre(1) always exist: "APELLIDOS,NOMBRE" splits in two,
            ' while a name with no comma gives the whole text and "".
            Dim nombre() As String = (frm.txtNombreEmpresa.Text & ",").Split(","c)
            Dim tipo As String = If(importeAeat(frm.txtCasilla05.Text, 17).TrimStart("0"c) = "" OrElse frm.txtCasilla05.Text.Trim.StartsWith("-"), "N", If(frm.rbAdeudo.Checked, "U", "I"))
            Dim justificante As String = frm.txtJustificante.Text.Trim
            Dim contenido As String = "<T1150" & ejercicio & periodo & "0000>" &
                "<AUX>" & Space(70) & "0001" & Space(4) & Space(9) & Space(213) & "</AUX>" &
                "<T11501000> " & tipo & alfaAeat(frm.txtCifEmpresa.Text, 9) & alfaAeat(nombre(0), 60) & alfaAeat(nombre(1), 20) & ejercicio & periodo &
                frm.txtCasilla01.Text.Trim.PadLeft(15, "0"c) & importeAeat(frm.txtCasilla02.Text, 17) & importeAeat(frm.txtCasilla03.Text, 17) &
                importeAeat(frm.txtCasilla04.Text, 17) & importeAeat(frm.txtCasilla05.Text, 17) & If(justificante = "", " ", "X") & alfaAeat(justificante, 13) &
                alfaAeat(If(tipo = "U", frm.txtIban.Text.Replace(" ", ""), ""), 34) & Space(389) & Space(13) & "</T11501000>" &
                "</T1150" & ejercicio & periodo & "0000>"
            File.WriteAllText(rutaFichero, contenido, Encoding.GetEncoding("ISO-8859-1"))
            Return True
        Catch ex As Exception
            ' Any exception raised before WriteAllText, such as a box CDec cannot read, leaves no
            ' file, shows the message and returns False.
            MessageBox.Show("Error al generar el modelo 115: " & ex.Message, "Modelo 115", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Module
