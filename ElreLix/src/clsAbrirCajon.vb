''' <summary>
''' Envía una cadena en bruto (códigos de control) a una impresora, sin pasar por el controlador:
''' así se abre el cajón portamonedas conectado a la impresora de tickets. La entrega a CUPS con
''' "lp -o raw".
''' </summary>
Public Class clsAbrirCajon

    Public Shared Function SendStringToPrinter(impresora As String, cadena As String) As Boolean
        ' Cada carácter es un byte (Chr 0-255), tal como los compone abrirPortamonedas.
        Dim datos() As Byte = Text.Encoding.GetEncoding(28591).GetBytes(If(cadena, ""))
        Dim lp As New ProcessStartInfo("lp", "-o raw" & If(String.IsNullOrEmpty(impresora), "", " -d """ & impresora & """")) With {.UseShellExecute = False, .RedirectStandardInput = True}
        Using p = Process.Start(lp)
            p.StandardInput.BaseStream.Write(datos, 0, datos.Length)
            p.StandardInput.Close()
            p.WaitForExit()
            Return p.ExitCode = 0
        End Using
    End Function
End Class
