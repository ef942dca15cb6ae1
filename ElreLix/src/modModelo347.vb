Imports System.IO
Imports System.Text

''' <summary>
''' Fichero del modelo 347 (operaciones con terceros): registro de declarante (tipo 1) y uno por
''' declarado (tipo 2) con sus importes anual y trimestrales, de 500 posiciones, en ISO-8859-1.
''' </summary>
Module modModelo347
    Public Function presentacionTelematica(rwEmpresa As DataRow, ejercicio As String, tbModelo As DataTable, rutaFichero As String) As Boolean
        Try
            Dim nif As String = alfaAeat(rwEmpresa("cif"), 9)
            Dim registros As New StringBuilder
            Dim total As Decimal
            For Each r As DataRow In tbModelo.Rows
                total += CDec(r("total"))
                registros.Append("2347" & ejercicio & nif & alfaAeat(r("cif"), 9) & Space(9) & alfaAeat(nombreAeat(r), 40) & "D" & alfaAeat(r("provincia"), 2) &
                    Space(3) & alfaAeat(r("clave"), 1) & signoAeat(r("total")) & " " & " " & New String("0"c, 15) & " " & New String("0"c, 15) & "0000")
                For Each t In {"1t", "2t", "3t", "4t"}
                    registros.Append(signoAeat(r(t)) & " " & New String("0"c, 15))
                Next
                registros.Append(Space(237))
            Next
            Dim contenido As String = registroDeclaranteAeat("347", ejercicio, rwEmpresa, tbModelo.Rows.Count) & signoAeat(total) & New String("0"c, 9) & " " & New String("0"c, 15) & Space(315) & registros.ToString
            If contenido.Length Mod 500 <> 0 Then Throw New Exception("Longitud de registro incorrecta")
            File.WriteAllText(rutaFichero, contenido, Encoding.GetEncoding("ISO-8859-1"))
            Return True
        Catch ex As Exception
            MessageBox.Show("Error al generar el modelo 347: " & ex.Message, "Modelo 347", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>Signo («N» si es negativo, blanco si no) seguido del importe en 15 posiciones.</summary>
    Private Function signoAeat(valor As Object) As String
        Dim d As Decimal = If(IsDBNull(valor), 0D, CDec(valor))
        Return If(d < 0, "N", " ") & importeAeat(Math.Abs(d), 15)
    End Function
End Module
