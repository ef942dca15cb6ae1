' Builds the Modelo 193 submission file as text: Generar writes the declarant record (type 1)
' followed by one record per perceptor, each ending in CRLF. Every record is a 500-character
' Registro buffer that starts as spaces. Fields are placed at 1-based positions with fixed
' lengths. Text is normalised by TextoAeat, numbers are zero-padded on the left, and amounts are
' written as absolute cents. The type 1 record totals base and retention over the same list used
' for the detail records, so both must receive the same perceptors.
Imports System.Globalization
Imports System.Text

Namespace CapitalMobiliario
''' <summary>
''' Datos del declarante (cuenta el ingreso: el retenedor) del Modelo 193.
''' </summary>
Public Class Declarante193
    Public Ejercicio As Integer
    Public Nif As String = ""
    Public Nombre As String = ""
    Public Telefono As String = ""
    Public PersonaContacto As String = ""
    Public NumeroJustificante As String = ""
    Public Complementaria As Boolean
    Public Sustitutiva As Boolean
    Public JustificanteAnterior As String = ""
    ''' <summary>
    ''' When True, "S" goes into position 235 of type 1 and 208 of type 2, the entity-retention
    ''' total stays at zero, and perceptor fields 79, 80-91 and 95 are not filled.
    ''' </summary>
    Public NaturalezaS As Boolean = True
End Class

''' <summary>
''' Un perceptor (registro tipo 2) del Modelo 193.
''' </summary>
Public Class Perceptor193
    Public Nif As String = ""
    Public NifRepresentante As String = ""
    Public Nombre As String = ""
    Public Provincia As String = ""
    Public Clave As String = "B"             ' A-D
    Public Naturaleza As Integer = 3         ' n.º de renta AEAT
    Public Pago As Integer = 1               ' 1-4 (informativo)
    Public TipoPercepcion As Integer = 1     ' 1 dineraria / 2 en especie / 3 canje
    Public Importe As Decimal                ' íntegro
    Public Reducciones As Decimal
    Public Base As Decimal
    Public Porcentaje As Decimal
    Public Retencion As Decimal
    ''' <summary>
    ''' Written only when Clave is "A"; for any other clave position 331 is zero-filled.
    ''' </summary>
    Public FechaDevengo As Date?             ' obligatoria en clave A (dividendos)
    ''' <summary>
    ''' Written only for claves A, B and D; for other claves the position stays blank.
    ''' </summary>
    Public ClaveMercado As String = "D"      ' D nacional / X extranjero
End Class

''' <summary>
''' Generación del fichero de presentación del Modelo 193 (registros de
''' longitud 500): un declarante (tipo 1) y N perceptores (tipo 2).
''' </summary>
Public Module Fichero193
    Public Const LONGITUD As Integer = 500

    Public Function Generar(ByVal d As Declarante193,
                            ByVal perceptores As IList(Of Perceptor193)) As String
        Dim sb As New StringBuilder()
        ' Detail records follow in list order, and i + 1 becomes the 7-digit order number at
        ' position 315.
        sb.Append(RegistroDeclarante(d, perceptores)).Append(vbCrLf)
        For i As Integer = 0 To perceptores.Count - 1
            sb.Append(RegistroPerceptor(d, perceptores(i), i + 1)).Append(vbCrLf)
        Next
        Return sb.ToString()
    End Function

    Public Function RegistroDeclarante(ByVal d As Declarante193,
                                       ByVal perceptores As IList(Of Perceptor193)) As String
        Dim r As New Registro()
        Dim baseTotal As Decimal = 0
        Dim retTotal As Decimal = 0
        Dim retEntidades As Decimal = 0
        For Each p In perceptores
            ' Absolute values are summed, so a negative base adds its magnitude; this matches
            ' Importe, which also drops the sign.
            baseTotal += Math.Abs(p.Base)
            retTotal += Math.Abs(p.Retencion)
            ' AndAlso binds tighter than OrElse, so this reads as clave C, or clave A/B/D with
            ' Pago 1 or 3, and applies only when NaturalezaS is False.
            If Not d.NaturalezaS AndAlso
                ((p.Clave = "C") OrElse (p.Clave = "A" OrElse p.Clave = "B" OrElse p.Clave = "D") AndAlso
                 (p.Pago = 1 OrElse p.Pago = 3)) Then
                retEntidades += Math.Abs(p.Retencion)
            End If
        Next

        r.Num(1, 1, "1")
        r.Num(2, 3, "193")
        r.Num(5, 4, d.Ejercicio.ToString())
        r.Nif(9, d.Nif)
        r.Texto(18, 40, d.Nombre)
        r.Texto(58, 1, "T")
        ' Only digits are kept, and Num keeps the rightmost nine: "+34 912 345 678" becomes
        ' "34912345678" and then "912345678".
        r.Num(59, 9, SoloDigitos(d.Telefono))
        r.Texto(68, 40, d.PersonaContacto)
        r.Num(108, 13, SoloDigitos(d.NumeroJustificante))
        r.Texto(121, 1, If(d.Complementaria, "C", ""))
        r.Texto(122, 1, If(d.Sustitutiva, "S", ""))
        ' The previous justificante is written only for complementaria or sustitutiva returns;
        ' otherwise the field is thirteen zeros.
        r.Num(123, 13, If(d.Complementaria OrElse d.Sustitutiva, SoloDigitos(d.JustificanteAnterior), ""))
        r.Num(136, 9, perceptores.Count.ToString())
        ' The field holds cents: a total of 1234.565 rounds away from zero to 123457 and is padded
        ' to 15 digits.
        r.Importe(145, 15, baseTotal)
        r.Importe(160, 15, retTotal)
        r.Importe(175, 15, retEntidades)
        r.Num(220, 15, "")
        r.Texto(235, 1, If(d.NaturalezaS, "S", ""))
        Return r.ToString()
    End Function

    Public Function RegistroPerceptor(ByVal d As Declarante193,
                                      ByVal p As Perceptor193,
                                      ByVal orden As Integer) As String
        Dim r As New Registro()
        ' Claves A, B and D carry payment and market fields; any other clave leaves them empty.
        Dim liquidacion As Boolean = (p.Clave = "A" OrElse p.Clave = "B" OrElse p.Clave = "D")

        r.Num(1, 1, "2")
        r.Num(2, 3, "193")
        r.Num(5, 4, d.Ejercicio.ToString())
        r.Nif(9, d.Nif)
        r.Nif(18, p.Nif)
        ' A blank representative leaves positions 27-35 as spaces, not zeros.
        If p.NifRepresentante.Trim() <> "" Then r.Nif(27, p.NifRepresentante)
        r.Texto(36, 40, p.Nombre)
        r.Num(77, 2, SoloDigitos(p.Provincia))

        If liquidacion AndAlso Not d.NaturalezaS Then
            r.Num(79, 1, "1")
            ' Text goes through TextoAeat rather than Nif, so separators become single spaces
            ' instead of being removed.
            r.Texto(80, 12, d.Nif)
            r.Num(95, 1, p.Pago.ToString())
        Else
            r.Num(79, 1, "")
            r.Num(95, 1, "")
        End If
        r.Texto(92, 1, p.Clave)
        ' Two digits: 3 becomes "03".
        r.Num(93, 2, p.Naturaleza.ToString())
        r.Num(118, 4, "")
        r.Num(122, 1, p.TipoPercepcion.ToString())
        r.Importe(123, 13, p.Importe)
        r.Importe(139, 13, p.Reducciones)
        r.Importe(152, 13, p.Base)
        ' The percentage is written in hundredths: 19 becomes 1900, and 19.005 rounds to 1901. Num
        ' keeps only the rightmost four digits.
        r.Num(165, 4, Math.Round(Math.Abs(p.Porcentaje) * 100D, 0, MidpointRounding.AwayFromZero).ToString("0", CultureInfo.InvariantCulture))
        r.Importe(169, 13, p.Retencion)
        r.Num(182, 11, "")
        r.Texto(208, 1, If(d.NaturalezaS, "S", ""))
        r.Num(209, 8, "")
        r.Num(217, 8, "")
        r.Num(225, 12, "")
        r.Num(237, 12, "")
        r.Num(249, 65, "")
        r.Num(314, 1, "0")
        r.Num(315, 7, orden.ToString())
        If p.Clave = "A" AndAlso p.FechaDevengo.HasValue Then
            r.Num(331, 8, p.FechaDevengo.Value.ToString("ddMMyyyy", CultureInfo.InvariantCulture))
        Else
            r.Num(331, 8, "")
        End If
        r.Texto(339, 1, If(liquidacion, p.ClaveMercado, ""))
        Return r.ToString()
    End Function

    ''' <summary>
    ''' A null input gives an empty string, which Num then turns into zeros.
    ''' </summary>
    Friend Function SoloDigitos(ByVal texto As String) As String
        Dim sb As New StringBuilder()
        For Each c In If(texto, "")
            If Char.IsDigit(c) Then sb.Append(c)
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Uppercases the text and keeps Ñ and Ç. Other characters are reduced to their base letter or
    ''' digit, and anything else becomes a space. Runs of spaces collapse to one and the ends are
    ''' trimmed.
    ''' </summary>
    Friend Function TextoAeat(ByVal texto As String) As String
        Dim sb As New StringBuilder()
        For Each c In (If(texto, "")).ToUpperInvariant()
            If c = "Ñ"c OrElse c = "Ç"c Then
                sb.Append(c)
            Else
                ' FormD splits an accented letter into base plus combining mark, and index 0 keeps
                ' the base, so "É" becomes "E".
                Dim b As Char = c.ToString().Normalize(NormalizationForm.FormD)(0)
                sb.Append(If(Char.IsLetterOrDigit(b), b, " "c))
            End If
        Next
        Dim r As String = sb.ToString()
        ' One Replace pass turns four spaces into two, so it repeats until no pair remains.
        While r.Contains("  ")
            r = r.Replace("  ", " ")
        End While
        Return r.Trim()
    End Function

    Private Class Registro
        Private ReadOnly _c As Char()

        Public Sub New()
            ' Positions no setter touches remain spaces.
            _c = New String(" "c, LONGITUD).ToCharArray()
        End Sub

        Private Sub Poner(ByVal pos As Integer, ByVal lon As Integer, ByVal valor As String)
            ' Texto, Num and Nif always pass exactly lon characters. CopyTo still throws if pos -
            ' 1 + lon exceeds LONGITUD.
            If valor.Length <> lon Then Throw New InvalidOperationException("Longitud incorrecta en la posición " & pos)
            valor.CopyTo(0, _c, pos - 1, lon)
        End Sub

        Public Sub Texto(ByVal pos As Integer, ByVal lon As Integer, ByVal valor As String)
            Dim t As String = TextoAeat(valor)
            ' Left-justified: longer text is cut on the right, shorter text is padded with spaces.
            Poner(pos, lon, If(t.Length > lon, t.Substring(0, lon), t.PadRight(lon)))
        End Sub

        Public Sub Num(ByVal pos As Integer, ByVal lon As Integer, ByVal valor As String)
            Dim d As String = If(valor, "")
            ' Right-justified: "12345" in four positions becomes "2345", and "7" becomes "0007".
            Poner(pos, lon, If(d.Length > lon, d.Substring(d.Length - lon), d.PadLeft(lon, "0"c)))
        End Sub

        Public Sub Nif(ByVal pos As Integer, ByVal valor As String)
            ' Hyphens, spaces and dots are removed before alignment: "1234567-z" becomes
            ' "01234567Z".
            Dim n As String = If(valor, "").Replace("-", "").Replace(" ", "").Replace(".", "").ToUpperInvariant()
            Poner(pos, 9, If(n.Length > 9, n.Substring(n.Length - 9), n.PadLeft(9, "0"c)))
        End Sub

        Public Sub Importe(ByVal pos As Integer, ByVal lon As Integer, ByVal valor As Decimal)
            ' The sign is dropped and the value is rounded to whole cents away from zero: -12.345
            ' becomes 1235.
            Dim c As Long = CLng(Math.Round(Math.Abs(valor) * 100D, 0, MidpointRounding.AwayFromZero))
            Num(pos, lon, c.ToString(CultureInfo.InvariantCulture))
        End Sub

        Public Overrides Function ToString() As String
            Return New String(_c)
        End Function
    End Class
End Module
End Namespace
