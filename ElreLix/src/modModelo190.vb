' Builds the annual form 190 file from tbRetenciones. Each row that has an amount becomes a
' 500-position perceptor record. The declarant record, with the count and the totals, is placed in
' front of them. Field padding and the declarant prefix come from alfaAeat, importeAeat and
' registroDeclaranteAeat in modModelo180.
Imports System.IO
Imports System.Text

''' <summary>
''' Fichero del modelo 190 (retenciones del trabajo y de actividades económicas): registro de
''' declarante (tipo 1) y uno por perceptor (tipo 2), de 500 posiciones, con las mismas reglas que
''' la lista de frmMod190.
''' </summary>
Module modModelo190
    Public Function presentacionTelematica(rwEmpresa As DataRow, ejercicio As String, tbRetenciones As DataTable, rutaFichero As String) As Boolean
        Try
            Dim nif As String = alfaAeat(rwEmpresa("cif"), 9)
            Dim registros As New StringBuilder
            Dim n As Integer, percepciones, retenciones As Decimal
            For Each r As DataRow In tbRetenciones.Rows
                Dim base As Decimal = CDec(r("base")), especie As Decimal = CDec(r("especie"))
                ' Rows with neither a base nor a payment in kind are left out of the file, the
                ' count n and both totals.
                If base <= 0 AndAlso especie <= 0 Then Continue For
                Dim clave As String = r("clave").ToString, subclave As String = r("subclave").ToString
                Select Case CInt(r("idtipooperacion"))
                    Case 10 : clave = "G"
                    ' For operation type 17 the base grows by its iva percentage. Example: base
                    ' 1000 with iva 21 becomes 1210.
                    Case 17 : clave = "H" : base += base * CDec(r("iva")) / 100
                End Select
                ' A non-empty subclave is replaced by "03" when the withholding percentage is
                ' below 15.
                If subclave <> "" AndAlso CDec(r("ret")) < 15 Then subclave = "03"
                ' Signs are dropped, so withholdings and payments on account always add to the
                ' totals as positive amounts.
                Dim retencion As Decimal = Math.Abs(CDec(r("retencion"))), ingresoCuenta As Decimal = Math.Abs(CDec(r("ingresocuenta")))
                n += 1
                percepciones += base + especie
                retenciones += retencion + ingresoCuenta
                registros.Append("2190" & ejercicio & nif & alfaAeat(r("cif"), 9) & Space(9) & alfaAeat(nombreAeat(r), 40) & alfaAeat(r("provincia"), 2) &
                    alfaAeat(clave, 1) & alfaAeat(subclave, 2) & " " & importeAeat(base, 15) & importeAeat(retencion, 15) & " " & importeAeat(especie, 15) &
                    importeAeat(ingresoCuenta, 15) & importeAeat(Math.Abs(CDec(r("repercutido"))), 15) & "0000" & "0" &
                    If(IsDBNull(r("fechanacimiento")), "0000", CDate(r("fechanacimiento")).Year.ToString) & Space(334))
            Next
            Dim contenido As String = registroDeclaranteAeat("190", ejercicio, rwEmpresa, n) & " " & importeAeat(percepciones, 15) & importeAeat(retenciones, 15) & Space(325) & registros.ToString
            ' Every record has to be 500 positions long. Any other total length throws before the
            ' file is written.
            If contenido.Length Mod 500 <> 0 Then Throw New Exception("Longitud de registro incorrecta")
            File.WriteAllText(rutaFichero, contenido, Encoding.GetEncoding("ISO-8859-1"))
            Return True
        Catch ex As Exception
            MessageBox.Show("Error al generar el modelo 190: " & ex.Message, "Modelo 190", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Module
