Imports System.IO
Imports System.Text

''' <summary>
''' Fichero del modelo 180 (arrendamientos de inmuebles urbanos): un registro de declarante (tipo 1)
''' y uno por perceptor (tipo 2), de 250 posiciones cada uno, seguidos y en ISO-8859-1.
''' </summary>
Module modModelo180
    Public Function presentacionTelematica(rwEmpresa As DataRow, ejercicio As String, tbRetenciones As DataTable, rutaFichero As String) As Boolean
        Try
            Dim nif As String = alfaAeat(rwEmpresa("cif"), 9)
            Dim registros As New StringBuilder
            Dim base, retenciones As Decimal
            For Each r As DataRow In tbRetenciones.Rows
                Dim b As Decimal = CDec(r("base")), pct As Decimal = CDec(r("ret"))
                Dim ret As Decimal = Math.Round(b * pct / 100, 2, MidpointRounding.AwayFromZero)
                base += b
                retenciones += ret
                registros.Append("2180" & ejercicio & nif & alfaAeat(r("cif"), 9) & Space(9) & alfaAeat(nombreAeat(r), 40) &
                    alfaAeat(r("codProvincia"), 2) & alfaAeat(r("modalidad"), 1) & importeAeat(b, 15) & importeAeat(pct, 4) & importeAeat(ret, 15) &
                    "0000" & "1" & alfaAeat(campoAeat(r, "referenciaCatastral"), 20) & alfaAeat(campoAeat(r, "via"), 5) & alfaAeat(campoAeat(r, "direccion"), 50) &
                    alfaAeat(campoAeat(r, "numero"), 5) & alfaAeat(campoAeat(r, "poblacion"), 30) & alfaAeat(campoAeat(r, "codigopostal"), 5) & Space(18))
            Next
            Dim contenido As String = registroDeclaranteAeat("180", ejercicio, rwEmpresa, tbRetenciones.Rows.Count) & importeAeat(base, 15) & importeAeat(retenciones, 15) & Space(76) & registros.ToString
            If contenido.Length Mod 250 <> 0 Then Throw New Exception("Longitud de registro incorrecta")
            File.WriteAllText(rutaFichero, contenido, Encoding.GetEncoding("ISO-8859-1"))
            Return True
        Catch ex As Exception
            MessageBox.Show("Error al generar el modelo 180: " & ex.Message, "Modelo 180", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Posiciones 1 a 144 del registro de declarante de los modelos informativos: tipo, modelo,
    ''' ejercicio, NIF, denominación, soporte, teléfono y contacto, justificante y nº de perceptores.
    ''' </summary>
    Friend Function registroDeclaranteAeat(modelo As String, ejercicio As String, rwEmpresa As DataRow, perceptores As Integer) As String
        Return "1" & modelo & ejercicio & alfaAeat(rwEmpresa("cif"), 9) & alfaAeat(nombreAeat(rwEmpresa), 40) & "T" &
            alfaAeat(campoAeat(rwEmpresa, "telefonoContactoObligaciones"), 9) &
            alfaAeat(campoAeat(rwEmpresa, "apellido1ContactoObligaciones") & " " & campoAeat(rwEmpresa, "apellido2ContactoObligaciones") & " " & campoAeat(rwEmpresa, "nombreContactoObligaciones"), 40) &
            modelo & New String("0"c, 10) & Space(2) & New String("0"c, 13) & perceptores.ToString.PadLeft(9, "0"c)
    End Function

    ''' <summary>
    ''' Marca como presentado (o desmarca) un modelo anual informativo, guardando sus casillas como
    ''' las demás declaraciones presentadas; si falla, la casilla de presentado vuelve atrás.
    ''' </summary>
    Friend Sub presentadoAnual(modelo As String, chk As CheckBox, ejercicio As Integer, ParamArray casillas() As TextBox)
        Try
            If chk.Checked Then
                Dim d As New DeclaracionModelo With {.Modelo = modelo, .Ejercicio = ejercicio, .Periodo = "0A"}
                For Each c As TextBox In casillas
                    d.Asignar(c.Name.Substring(10), If(c.Text.Trim = "", 0D, CDec(c.Text)))
                Next
                GuardarPresentada(d)
            Else
                EliminarPresentada(modelo, ejercicio, "0A")
            End If
        Catch ex As Exception
            MsgBox("No se ha podido guardar el modelo " & modelo & ":" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Modelo " & modelo)
            chk.Checked = Not chk.Checked
        End Try
    End Sub

    Friend Function campoAeat(r As DataRow, campo As String) As String
        If Not r.Table.Columns.Contains(campo) OrElse IsDBNull(r(campo)) Then Return ""
        Return r(campo).ToString.Trim
    End Function

    ''' <summary>«APELLIDO1 APELLIDO2 NOMBRE»; una sociedad, solo su nombre.</summary>
    Friend Function nombreAeat(r As DataRow) As String
        Return Trim(campoAeat(r, "apellido1") & " " & campoAeat(r, "apellido2") & " " & campoAeat(r, "nombre")).Replace("  ", " ")
    End Function

    Friend Function alfaAeat(valor As Object, longitud As Integer) As String
        Dim s As String = If(valor Is Nothing OrElse IsDBNull(valor), "", valor.ToString.Trim.ToUpper)
        Return Strings.Left(s, longitud).PadRight(longitud)
    End Function

    ''' <summary>Importe en céntimos, con ceros a la izquierda; si es negativo empieza por «N».</summary>
    Friend Function importeAeat(valor As Object, longitud As Integer) As String
        Dim d As Decimal = If(valor Is Nothing OrElse IsDBNull(valor) OrElse valor.ToString.Trim = "", 0D, CDec(valor))
        Dim s As String = CLng(Math.Round(Math.Abs(d) * 100, MidpointRounding.AwayFromZero)).ToString.PadLeft(longitud, "0"c)
        Return If(d < 0, "N" & s.Substring(s.Length - longitud + 1), s.Substring(s.Length - longitud))
    End Function
End Module
