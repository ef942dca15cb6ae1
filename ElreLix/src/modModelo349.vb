' Writes the model 349 declaration as a fixed-width text file. One declarant record built from the
' form and RWEMPRESA comes first, then one operator record for each row of lvListado. Each record
' is built by joining fields from CampoTexto, which left-aligns text and pads it with spaces, and
' CampoImporte, which gives amounts in cents padded with zeros. Every record must come to exactly
' 500 characters before it is written. On any exception the error is shown in a message box and
' False is returned.
Imports System.IO
Imports System.Text

Module modModelo349
    Public Function presentacionTelematica(rutaFichero As String, frm As frmMod349) As Boolean
        Try
            Dim fWin1252 As Encoding = Encoding.GetEncoding("ISO-8859-1")
            Dim ejercicio As String = frm.udEjercicio.Value.ToString
            Dim nifEmpresa = RWEMPRESA("cif").ToString.Trim
            ' Passing False truncates any existing file at rutaFichero instead of appending to it.
            Using sw As New StreamWriter(rutaFichero, False, fWin1252)
                Dim r1 As String = registroDeclarante(frm, ejercicio, nifEmpresa)
                ' The check guards the fields that are written without padding, which are the
                ' year, the period and the box counts. A wrong width in any of them would shift
                ' every later column.
                If r1.Length <> 500 Then Throw New Exception("Longitud incorrecta del registro 1: " & r1.Length.ToString)
                sw.Write(r1)
                ' Row order in lvListado becomes record order in the file. An empty list gives a
                ' file that holds only the 500-character declarant record.
                For i As Integer = 0 To frm.lvListado.Items.Count - 1
                    Dim r2 = registroOperador(frm.lvListado.Items(i), ejercicio, nifEmpresa)
                    If r2.Length <> 500 Then Throw New Exception("Longitud incorrecta del registro 2, fila " & (i + 1).ToString & ": " & r2.Length.ToString)
                    sw.Write(r2)
                Next
            End Using
            Return True
        Catch ex As Exception
            ' The file keeps whatever records were written before the failure. The caller only
            ' learns of the failure through the False result.
            MessageBox.Show("Error al generar el modelo 349: " & ex.Message, "Modelo 349", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Private Function registroDeclarante(frm As frmMod349, ejercicio As String, cifEmpresa As String) As String
        Dim r As String = "1" _
                        & "349" _
                        & ejercicio _
                        & CampoTexto(cifEmpresa, 9)
        Dim RazonSocial As String = ""
        ' For individuals the name is written as surnames, then a comma, then the first name, all
        ' in upper case. The inner Trim drops the extra space when apellido2 is empty.
        If TipoCif(cifEmpresa) = "Persona fisica" Then
            Dim apellidos As String = (RWEMPRESA("apellido1").ToString.Trim & " " & RWEMPRESA("apellido2").ToString.Trim).ToString.Trim.ToUpper
            Dim nombre As String = RWEMPRESA("nombre").ToString.Trim.ToUpper
            RazonSocial = apellidos & ", " & nombre
        Else
            RazonSocial = RWEMPRESA("nombre").ToString.Trim.ToUpper
        End If
        r &= CampoTexto(RazonSocial, 40)
        r &= New String(" "c, 1)             ' En blanco
        Dim telefono As String = RWEMPRESA("telefonoOblicaciones").ToString.Trim()
        r &= CampoTexto(telefono, 9)
        Dim ApellidosObligaciones As String = (RWEMPRESA("apellido1Obligaciones").ToString.Trim & " " & RWEMPRESA("apellido2Obligaciones").ToString.Trim).ToString.Trim.ToUpper
        Dim NombreObligaciones As String = RWEMPRESA("nombreObligaciones").ToString.Trim.ToUpper
        r &= CampoTexto(ApellidosObligaciones & ", " & NombreObligaciones, 40)
        r &= New String("0"c, 13)        ' En cero
        r &= New String(" "c, 2)         ' En blanco
        r &= New String("0"c, 13)        ' En cero
        ' The period is written as typed. With a 4-character year, the fixed widths here add up to
        ' 498, so the period must be exactly 2 characters to reach 500.
        r &= frm.txtPeriodo.Text.Trim()                    ' Indicador de periodo
        ' PadLeft only pads and never truncates, so a count longer than 9 digits breaks the 500
        ' length check.
        r &= frm.txtCasilla01.Text.PadLeft(9, "0"c)
        r &= CampoImporte(frm.txtCasilla02.Text, 15)       ' Suma de importes
        r &= frm.txtCasilla03.Text.PadLeft(9, "0"c)
        r &= CampoImporte(frm.txtCasilla04.Text, 15)       ' Suma de importes
        r &= New String(" "c, 1)
        r &= New String(" "c, 204)       ' En blanco
        r &= New String(" "c, 9)
        r &= New String(" "c, 101)       ' en blanco
        Return r
    End Function

    Private Function registroOperador(listViewItem As ListViewItem, ejercicio As String, cifEmpresa As String) As String
        ' The first 17 characters repeat the declarant layout: the type, the model number, the
        ' year and the company tax ID.
        Dim r As String = "2" _
                        & "349" _
                        & ejercicio _
                        & CampoTexto(cifEmpresa, 9) _
                        & New String(" "c, 58)
        Dim paisCIF As String = listViewItem.SubItems(1).Text.Trim
        r &= CampoTexto(paisCIF, 2)
        Dim rVAT As String = listViewItem.SubItems(2).Text.Trim
        r &= CampoTexto(rVAT, 15)
        Dim RazonSocial As String = listViewItem.SubItems(3).Text.Trim
        r &= CampoTexto(RazonSocial, 40)
        Dim claveOperacion As String = listViewItem.SubItems(4).Text.Trim
        ' The key is written without padding. With the other fixed fields the record reaches 499
        ' characters, so the key must be exactly 1 character.
        r &= claveOperacion
        Dim baseImponibleNacional As String = listViewItem.SubItems(5).Text.Trim
        r &= CampoImporte(baseImponibleNacional, 13)
        r &= New String(" "c, 32)
        r &= New String(" "c, 17)
        r &= New String(" "c, 40)
        r &= New String(" "c, 265)
        Return r
    End Function
    ''' <summary>
    ''' For example, "1234,5" in a culture that uses a comma decimal separator becomes 123450 cents.
    ''' Padded to 15, that gives "000000000123450".
    ''' </summary>
    Private Function CampoImporte(valor As Object, longitud As Integer) As String
        Dim cents As Long = ToCents(valor)
        Dim s As String = cents.ToString("0")
        ' Seguridad extra: si por lo que sea el número es más largo que la longitud, coge los últimos dígitos
        If s.Length > longitud Then s = s.Substring(s.Length - longitud, longitud)
        Return s.PadLeft(longitud, "0"c)
    End Function

    ''' <summary>
    ''' The text is parsed with the current culture's number format. Empty, null or unparseable
    ''' input gives 0, and negative values lose their sign. Rounding sends midpoints away from zero,
    ''' so 0.125 becomes 13 cents.
    ''' </summary>
    Private Function ToCents(valor As Object) As Long
        If valor Is Nothing OrElse IsDBNull(valor) Then Return 0L
        Dim s As String = valor.ToString.Trim()
        If s = "" Then Return 0L
        Dim d As Decimal
        If Not Decimal.TryParse(s, d) Then Return 0L
        Return CLng(Math.Round(Math.Abs(d) * 100, 0, MidpointRounding.AwayFromZero)) ' convierte euros a céntimos (*100) y asegura valor positivo
    End Function

    ''' <summary>
    ''' Builds a field prefixed with "N" whose remaining longitudTotal minus 1 characters are the
    ''' absolute amount in cents, padded with zeros.
    ''' </summary>
    Private Function CampoImporteN(valor As Decimal, longitudTotal As Integer) As String
        Dim longitudNumerica As Integer = longitudTotal - 1
        Dim centimos As Long = CLng(Math.Round(Math.Abs(valor) * 100, 0, MidpointRounding.AwayFromZero))
        Return "N" & centimos.ToString("0").PadLeft(longitudNumerica, "0"c)
    End Function
    ''' <summary>
    ''' Truncates on the right and pads with spaces. For example, "ABC" at length 5 gives "ABC  ",
    ''' and null or DBNull gives all spaces.
    ''' </summary>
    Private Function CampoTexto(valor As Object, longitud As Integer) As String
        Dim s As String = ""
        If valor IsNot Nothing AndAlso Not IsDBNull(valor) Then
            s = valor.ToString.Trim()
        End If
        If s.Length > longitud Then
            s = s.Substring(0, longitud)
        End If
        Return s.PadRight(longitud, " "c)
    End Function
End Module
