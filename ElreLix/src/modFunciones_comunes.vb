' Shared helpers for the application. They cover Spanish tax-ID and IBAN check digits, dates and
' times typed at the keyboard, postal-code and country lookups, combo and text-box filling from
' tables, AES encryption, and PDF and QR file handling. Database lookups go through consultar
' against bdComunServer or bdEmpresaServer. Several helpers read shared globals such as
' IDLICENCIA, IDEMPRESAACTIVA, RWCONTROL, RWEMPRESA and frmPrincipal.lbId, so those must be set
' before the calls. EncryptString and DecryptString share one key and IV pair. SepararPaginas
' writes numbered page files, and agruparPdf merges files that share a name prefix and then
' deletes the merged sources.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions
Imports iText.Kernel.Pdf
Imports iText.Kernel.Utils
Imports iText.Layout
Imports iText.Layout.Element
Imports Microsoft.Win32
Imports MySql.Data.MySqlClient
Imports QRCoder

Module modFunciones_comunes


    ''' <summary>
    ''' Walks each subkey of the machine-wide Uninstall key and compares its trimmed DisplayName
    ''' with nombre. It returns False as soon as one matches and True only when none does, so True
    ''' means the program is not listed. Subkeys without a DisplayName are skipped.
    ''' </summary>
    Friend Function programas(nombre As String) As Boolean
        Dim regKey As Microsoft.Win32.RegistryKey

        Dim rutaUnsort As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"
        Dim uninstallKey As RegistryKey = Registry.LocalMachine.OpenSubKey(rutaUnsort)
        ' Without the Windows list of installed programs there is no installer to run either.
        If uninstallKey Is Nothing Then Return False

        For Each subKeyName As String In uninstallKey.GetSubKeyNames()

            regKey = uninstallKey.OpenSubKey(subKeyName)

            If IsNothing(regKey.GetValue("DisplayName")) = False Then
                If regKey.GetValue("DisplayName").ToString.Trim = nombre Then
                    Return False

                End If
            End If

        Next
        Return True

    End Function
    ''' <summary>
    ''' Returns the gap between two time texts as Spanish words. If either text is empty it returns
    ''' an empty string.
    ''' </summary>
    Friend Function calcularHoras(horaInicio As String, horafin As String) As String
        Dim inicio As TimeSpan
        Dim final As TimeSpan
        Dim diferencia As TimeSpan


        If horaInicio <> "" AndAlso horafin <> "" Then

            inicio = TimeSpan.Parse(horaInicio)
            final = TimeSpan.Parse(horafin)
            ' Calcular la diferencia
            diferencia = final - inicio

            ' Only the Hours and Minutes components are used, so whole days in the gap are lost.
            ' Minutes are appended only when positive: 08:30 to 17:15 gives "8 horas y 45
            ' minutos", and 10:00 to 08:30 gives "-1 horas".
            Dim horas As Integer = diferencia.Hours
            Dim minutos As Integer = diferencia.Minutes

            Dim b As String = horas & " horas"
            If minutos > 0 Then

                b = b & " y " & minutos & " minutos"
            End If
            Return b
        End If
        Return ""

    End Function
    ''' <summary>
    ''' Calcula el valor entero para el permiso de acceso
    ''' </summary>
    ''' <param name="dataGrigView">Datagrid con los formularios y permisos</param>
    ''' <returns>string nombre de permiso de acceso</returns>
    Friend Function valorPermiso(dataGrigView As DataGridView) As String
        ' Each row adds one digit from 0 to 7, built as a bit sum: cell 2 (new) adds 4, cell 3
        ' (edit) adds 2 and cell 4 (delete) adds 1. The digits are concatenated in row order, so
        ' the grid's row order fixes which digit belongs to which form. A new+edit row followed by
        ' a delete-only row gives "61".
        Dim resultado As String = ""
        For index As Integer = 0 To dataGrigView.Rows.Count - 1
            Dim intPant As Integer = 0
            Dim NUEVO As Boolean = dataGrigView.Rows(index).Cells(2).Value
            Dim EDICION As Boolean = dataGrigView.Rows(index).Cells(3).Value
            Dim eliminar As Boolean = dataGrigView.Rows(index).Cells(4).Value

            If NUEVO = True Then
                intPant += 4
            End If
            If EDICION = True Then
                intPant += 2
            End If
            If eliminar = True Then
                intPant += 1
            End If
            resultado = resultado & intPant
        Next
        ' An empty grid produces no digits, so "0" is returned instead of an empty string.
        If resultado = "" Then
            resultado = "0"
        End If

        Return resultado
    End Function
    Friend Sub instalarCrystalReports()

        ' Hands the runtime installer shipped beside the executable to AbrirConShell.
        AbrirConShell(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CRRuntime.msi"))

    End Sub
    ''' <summary>
    ''' Calcula letra de Cif
    ''' </summary>
    ''' <param name="nif">Nif a calcular</param>
    ''' <returns>String con la letra de control del cif</returns>

    Public Function letraCif(nif As String) As String
        ' A purely numeric nif gets its control letter appended. The number mod 23, plus one,
        ' indexes the letter string: 12345678 leaves remainder 14, picks position 15 and returns
        ' 12345678Z. Any other input is returned only upper-cased.
        Dim strletraCif As String = UCase(nif)
        If IsNumeric(nif) = True Then
            strletraCif = strletraCif & Mid("TRWAGMYFPDXBNJZSQVHLCKE", CDbl(strletraCif) Mod 23 + 1, 1)
        End If
        Return strletraCif
    End Function


    ''' <summary>
    ''' Calcula los digitos de control del iban sobre la cuenta bancaria indicada
    ''' </summary>
    ''' <param name="dcIban"> Digitos de control Iban actual</param>
    ''' <param name="cuenta">Numero de cuenta banvaria de 20 digitos</param>
    ''' <returns>String con cifras de control calculadas</returns>
    Public Function ibanCcc(dcIban As String, cuenta As String) As String
        Dim cifras As String
        Dim suma As String
        ' Only a 20-digit account is processed; any other length returns the current dcIban
        ' unchanged.
        If cuenta.Length = 20 Then
            ' estraemos el numero completo con los digitos de control del sistema
            ' para ello le sumamos la letra  E=14 y S=28 y calculamos el valor en formato electronico alemán
            cuenta &= "142800" ' Se añaden las cifras internacionales de control spagna=142800
            ' Calculamos cifra de control
            For index As Integer = 1 To Len(cuenta)
                ' suma starts as Nothing, so the first pass turns the first digit alone into a
                ' number. Each step appends the next digit to the running remainder and takes mod
                ' 97 again, which keeps the value small instead of dividing 26 digits at once. For
                ' example, remainder 53 followed by digit 7 gives 537 mod 97 = 52.
                suma = CDbl(suma & Mid(cuenta, index, 1)) Mod 97
            Next
            ' Calculo la cifra de control y la formateo agrupando en series de cuatro
            cifras = "ES" & Format(98 - CDbl(suma), "00")
            cifras &= " "
            For index As Integer = 1 To Len(cuenta) - 6 Step 4
                cifras &= " " & Mid(cuenta, index, 4)
            Next
            ' Only the first four characters are returned: "ES" plus the check digits, computed as
            ' 98 minus the final remainder. A remainder of 52 gives ES46.
            Return Mid(cifras, 1, 4)
        Else
            Return dcIban
        End If

    End Function
    Public Function CODIGO_POSTAL(codigoPostal As String, txtMunicipio As TextBox, txtProvincia As TextBox, pais As String, ByVal txtCodMunicipio As TextBox) As String

        ' Takes the first codigospostales row whose codigo equals the escaped postal code and
        ' copies poblacion, provincia and codMunicipio into the three boxes. A null codMunicipio
        ' clears its box, and no match clears all three, so values from an earlier lookup do not
        ' remain.
        Dim cadena As String = "SELECT * FROM codigospostales WHERE codigo='" & MySqlHelper.EscapeString(If(codigoPostal, "")) & "'"
        Dim iDatos As DataTable = consultar(cadena, bdComunServer)

        If iDatos.Rows.Count > 0 Then
            txtMunicipio.Text = iDatos.Rows(0).Item("poblacion")

            txtProvincia.Text = iDatos.Rows(0).Item("provincia")
            If IsDBNull(iDatos.Rows(0).Item("codMunicipio")) = False Then
                txtCodMunicipio.Text = iDatos.Rows(0).Item("codMunicipio")
            Else
                txtCodMunicipio.Text = ""

            End If

        Else

            txtMunicipio.Text = ""
            txtProvincia.Text = ""
            txtCodMunicipio.Text = ""

        End If

    End Function

    Public Function Municipio(ByVal cp As String) As String
        Try
            ' Any failure is swallowed and the function returns Nothing; this includes no matching
            ' row, which makes Rows(0) throw.
            Municipio = consultar("SELECT poblacion FROM codigospostales WHERE codigo='" & MySqlHelper.EscapeString(If(cp, "")) & "'", bdComunServer).Rows(0).Item("poblacion")
        Catch
        End Try
    End Function
    Public Function Provincia(ByVal cp As String) As String
        Try
            ' LIKE with a trailing % matches any code that starts with cp. A partial code such as
            ' 28 therefore returns the province of the first matching row.
            Provincia = consultar("SELECT provincia FROM codigospostales WHERE codigo LIKE '" & MySqlHelper.EscapeString(If(cp, "")) & "%'", bdComunServer).Rows(0).Item("provincia")
        Catch
        End Try
    End Function
    Public Function Pais(ByVal cp As String) As String
        Try
            ' Looks up only the first two characters of cp in codigoprovincias. Errors and no
            ' match give Nothing, as in the two lookups above.
            Pais = consultar("SELECT PAIS FROM  codigoprovincias WHERE codigo='" & MySqlHelper.EscapeString(Left(cp, 2)) & "'", bdComunServer).Rows(0).Item("PAIS")

        Catch ex As Exception

        End Try
    End Function

    Public Function formatoCortoFecha(fecha As String, ejercicio As Integer) As String

        If fecha = "" Then
            Return ""
        Else
            ' Strips every non-digit, so 05/12/24 and 05-12-24 both become 051224. The result is
            ' then padded by length to ddMMyyyy. One or two digits take the current month and
            ' year, three or four take ejercicio as year, and five get the prefix 010. Six are
            ' read as ddMMyy with the century taken from ejercicio, seven get a leading zero and
            ' eight are kept.
            fecha = Regex.Replace(fecha, "[^0-9]", "")
            If IsDate(fecha) = False Then
                Select Case fecha.Length
                    Case 1
                        fecha = "0" & fecha & Format(Date.Now(), "MMyyyy")
                    Case 2

                        fecha = fecha & Format(Date.Now(), "MMyyyy")
                    Case 3
                        ' Three digits are read as a one-digit day plus a two-digit month: 512
                        ' with ejercicio 2024 becomes 05122024.
                        fecha = "0" & Mid(fecha, 1, 1) & Mid(fecha, 2, 2) & ejercicio

                    Case 4
                        fecha = Mid(fecha, 1, 2) & Mid(fecha, 3, 2) & ejercicio

                    Case 5
                        fecha = "010" & fecha
                    Case 6
                        ' Six digits keep day and month and insert the first two digits of
                        ' ejercicio before the year: 051224 with 2024 becomes 0512 + 20 + 24 =
                        ' 05122024.
                        fecha = fecha.Substring(0, 4) & ejercicio.ToString.Substring(0, 2) & fecha.Substring(4, 2)

                    Case 7
                        fecha = "0" & fecha
                End Select

                ' Slashes go after the second and fourth digits; anything beyond eight digits is
                ' cut off by the last Mid.
                fecha = Mid(fecha, 1, 2) & "/" & Mid(fecha, 3, 2) & "/" & Mid(fecha, 5, 4)

            End If

            ' IsDate follows the current culture, so the dd/MM/yyyy text is accepted only where
            ' that culture reads the day first. An impossible date such as 31/02 returns an empty
            ' string.
            If IsDate(fecha) Then

                Return fecha
            Else
                Return ""
            End If

        End If

    End Function
    ''' <summary>
    ''' Ñandú becomes Nandu. FormD splits each accented letter into a base letter plus a combining
    ''' mark, the marks are dropped, and FormC recomposes what is left, so the tilde of ñ is removed
    ''' too.
    ''' </summary>
    Friend Function quitarAcentos(texto As String) As String
        ' Normaliza el texto a la forma D (Descomposición canónica)
        Dim textoNormalizado As String = texto.Normalize(System.Text.NormalizationForm.FormD)
        Dim textoSinAcentos As New StringBuilder()

        ' Recorremos cada carácter del texto normalizado
        For Each caracter As Char In textoNormalizado
            ' Comprobamos la categoría Unicode del carácter
            If CharUnicodeInfo.GetUnicodeCategory(caracter) <> UnicodeCategory.NonSpacingMark Then
                ' Si no es un acento, lo añadimos al StringBuilder
                textoSinAcentos.Append(caracter)
            End If
        Next

        ' Devolvemos el texto sin acentos en la forma original (FormC)
        Return textoSinAcentos.ToString().Normalize(System.Text.NormalizationForm.FormC)
    End Function
    Friend Function nacionalidadCif(cif As String) As String

        ' A cif starting with two capital letters is taken as carrying an ISO 3166 alpha-2 country
        ' prefix and looked up in codigopaises. Any other cif, or a prefix with no row, keeps the
        ' default ESPAÑA.
        Dim codigoPais As New Regex("[A-Z][A-Z]")

        Dim nacionalidad As String = "ESPAÑA"
        If cif <> "" AndAlso codigoPais.IsMatch(cif.Substring(0, 2)) = True Then
            Dim dtNac As DataTable
            dtNac = consultar("SELECT * FROM codigopaises WHERE iso3166_2='" & cif.Substring(0, 2) & "'", bdComunServer)
            If dtNac.Rows.Count > 0 Then
                nacionalidad = dtNac.Rows(0).Item("pais")
            End If

        End If
        Return nacionalidad

    End Function
    Friend Sub cargaPaises(txtpais As ComboBox)
        Dim dt As DataTable

        dt = consultar("SELECT * FROM codigopaises", bdComunServer)
        ' The combo is bound to the whole table and shows its second column, whose Caption
        ' defaults to the column name. The column order in codigopaises therefore decides the
        ' displayed text.
        txtpais.DataSource = dt
        txtpais.DisplayMember = dt.Columns(1).Caption.ToString
    End Sub
    Friend Sub cargarVias(txtVia As ComboBox)

        Dim dt As DataTable
        dt = consultar("Select * FROM vias", bdComunServer)
        ' Same binding as cargaPaises, over the vias table.
        txtVia.DataSource = dt
        txtVia.DisplayMember = dt.Columns(1).Caption.ToString
    End Sub
    ''' <summary>
    ''' Devuelve la fecha con formato dd/MM cogiendo la fecha introducida de teclado
    ''' </summary>
    ''' <param name="ddmm">Fecha de teclado</param>
    ''' <param name="ejercicio"> Ejercicio de las fechas a formatear</param>
    ''' <returns>String con la fecha en formato dd/MM</returns>
    Public Function formatoDDMM(ddmm As String, ejercicio As String) As String

        ' Unlike formatoCortoFecha, only slashes and hyphens are removed. The padding rules are
        ' the same except for six digits, which get the last two digits of ejercicio appended;
        ' seven or more are left as they are.
        If ddmm = "" Then
            Return ""

        Else

            ddmm = ddmm.Replace("/", "").Trim

            ddmm = ddmm.Replace("-", "").Trim
            If IsDate(ddmm) = False Then
                Select Case ddmm.Length
                    Case 1
                        ddmm = "0" & ddmm & Format(Date.Now(), "MMyyyy")
                    Case 2

                        ddmm = ddmm & Format(Date.Now(), "MMyyyy")
                    Case 3
                        ddmm = "0" & Mid(ddmm, 1, 1) & Mid(ddmm, 2, 2) & ejercicio

                    Case 4
                        ddmm = Mid(ddmm, 1, 2) & Mid(ddmm, 3, 2) & ejercicio

                    Case 5
                        ddmm = "010" & ddmm
                    Case 6
                        ddmm = ddmm & ejercicio.ToString.Substring(2, 2)

                End Select

                ddmm = Mid(ddmm, 1, 2) & "/" & Mid(ddmm, 3, 2) & "/" & Mid(ddmm, 5, 4)

            End If

            ' Only dd/MM is returned, yet the year still decides validity. 2902 with ejercicio
            ' 2024 gives 29/02. With 2023 the date is rejected, a message is shown and today's
            ' dd/MM is returned instead.
            If IsDate(ddmm) = True Then
                Return Mid(ddmm, 1, 5)
            Else
                MsgBox("Fecha invalida, ponga una fecha valida", vbInformation, "Aviso")
                Return Format(Date.Now(), "dd/MM")
            End If
        End If
    End Function
    Public Function TipoCif(cif As String) As String
        ' Only the first character decides. Blank input, a leading digit, X, Y, Z and any letter
        ' without its own case all give Persona fisica.
        If String.IsNullOrWhiteSpace(cif) Then
            Return "Persona fisica"
        End If

        ' Convertir a mayúsculas para asegurar que sea coherente
        cif = cif.Trim().ToUpper()

        ' Si empieza con un número, es una persona física
        If Char.IsDigit(cif(0)) Then
            Return "Persona fisica"
        End If

        ' Evaluar el tipo de entidad según la letra inicial del CIF
        Select Case cif(0)
            Case "A"
                Return "Sociedad anónima"
            Case "B"
                Return "Sociedad de responsabilidad limitada"
            Case "C"
                Return "Sociedad colectiva"
            Case "D"
                Return "Sociedad comanditaria"
            Case "E"
                Return "Comunidad de bienes"
            Case "F"
                Return "Sociedad cooperativa"
            Case "G"
                Return "Asociaciones"
            Case "H"
                Return "Comunidad de propietarios"
            Case "J"
                Return "Sociedades civiles"
            Case "N"
                Return "Entidades extranjeras"
            Case "P"
                Return "Corporaciones locales"
            Case "Q"
                Return "Organismos públicos"
            Case "R"
                Return "Congregaciones e instituciones religiosas"
            Case "S"
                Return "Órganos de la Administración del Estado y Comunidades Autónomas"
            Case "U"
                Return "Uniones temporales de empresas"
            Case "V"
                Return "Otros tipos no definidos"
            Case "W"
                Return "Establecimientos permanentes de entidades no residentes"
            Case "X", "Y", "Z"
                Return "Persona fisica"
            Case Else
                Return "Persona fisica"
        End Select
    End Function
    Friend Sub AbrirDireccionEnGoogleMaps(direccion As String)
        ' The address is percent-escaped so spaces, commas and accents survive as one query value
        ' of the Maps search URL.
        Dim direccionUrl As String = System.Uri.EscapeDataString(direccion)
        AbrirConShell("https://www.google.com/maps/search/?api=1&query=" & direccionUrl)
    End Sub

    Function GetTipoDocumento(doc As String) As String

        ' Checks only the shape of the document, never its control letter, and tests the patterns
        ' in order. 8 digits plus a letter is NIF, X/Y/Z plus 7 digits plus a letter is NIE, and
        ' an organisation letter plus 7 digits plus a digit or A–J is CIF. Three letters plus six
        ' digits is PAS, and anything else is OTRO. For example, X1234567L gives NIE.
        Dim d As String = doc.Trim().ToUpper()

        ' NIF (8 números + letra)
        If Regex.IsMatch(d, "^[0-9]{8}[A-Z]$") Then Return "NIF"

        ' NIE (X,Y,Z + 7 números + letra)
        If Regex.IsMatch(d, "^[XYZ][0-9]{7}[A-Z]$") Then Return "NIE"

        ' CIF (letra + 7 números + dígito o letra)
        If Regex.IsMatch(d, "^[ABCDEFGHJKLMNPQRSUVW][0-9]{7}[0-9A-J]$") Then Return "CIF"

        ' Pasaporte genérico (DNI extranjero)
        If Regex.IsMatch(d, "^[A-Z]{3}[0-9]{6}$") Then Return "PAS"

        Return "OTRO"
    End Function
    ''' <summary>
    ''' Convertir numero decimal a hora
    ''' </summary>
    ''' <param name="horasDecimal">horas en decimal</param>
    ''' <returns>cadena hora HH:mm.</returns>
    Function DecimalAHora(horasDecimal As Double) As String
        ' CInt rounds to the nearest minute, then integer division and Mod split it into hours and
        ' minutes. 1.75 hours is 105 minutes; 105 \ 60 = 1 and 105 Mod 60 = 45, giving 01:45.
        Dim totalMinutos As Integer = CInt(horasDecimal * 60)
        Dim horas As Integer = totalMinutos \ 60
        Dim minutos As Integer = totalMinutos Mod 60

        Return $"{horas:00}:{minutos:00}"
    End Function
    ''' <summary>
    ''' Devuelve string con hora en formato HH:mm
    ''' </summary>
    ''' <param name="hora">Hora de teclado</param>
    Public Function formatoCortoHora(hora As String) As String

        ' Pads short input to four digits read as HHmm. 9 becomes 0900. A two-digit value up to 24
        ' is an hour (14 becomes 1400), while one above 24 is read as hour plus tens of minutes
        ' (45 becomes 0450). Three digits get a leading zero plus two trailing zeros (930 becomes
        ' 093000).
        Select Case hora.Length
            Case 1
                hora = "0" & hora & "00"

            Case 2
                If CDbl(hora) > 24 Then
                    hora = "0" & hora & "0"
                Else
                    hora = hora & "00"
                End If
            Case 3
                hora = "0" & hora & "00"

        End Select
        ' Text that DateTime.Parse accepts, such as 14:30, is returned as typed. Otherwise the
        ' first two characters become hours and the next two minutes, so a rejected 0450 becomes
        ' 04:50 and empty input becomes a bare colon.
        Try
            Dim consultar = DateTime.Parse(hora)
        Catch ex As Exception
            hora = Mid(hora, 1, 2) & ":" & Mid(hora, 3, 2)
        End Try
        Return hora


    End Function

    ''' <summary>
    ''' True when each box is empty or holds a number. Otherwise it says so, puts the focus on the
    ''' first box that doesn't, and returns False.
    ''' </summary>
    Friend Function cajasNumericas(ParamArray cajas() As Control) As Boolean
        For Each txt As Control In cajas
            If txt.Text <> "" AndAlso Not IsNumeric(txt.Text) Then
                MsgBox("Valor numérico no válido.")
                txt.Focus()
                Return False
            End If
        Next
        Return True
    End Function

    Friend Function formatoDecimalDb(numero As String) As String
        ' Nothing is replaced by 0, so the function returns "0".
        If IsNothing(numero) = True Then
            numero = 0
        End If
        ' Input must use comma decimals. Thousands dots are deleted first and the comma then
        ' becomes a dot, so 1.234,56 becomes 1234.56, while 12.5 would become 125.
        Return numero.Replace(".", "").Replace(",", ".")


    End Function
    Public Function formatoFechaDb(strFecha As Date) As String
        ' yyyy-MM-dd is the ISO layout that MySQL reads in date literals, whatever the user's
        ' culture.
        Dim fechaDb As String = Format(strFecha, "yyyy-MM-dd")

        Return fechaDb
    End Function
    Friend Function cambiarPrecioSinIva(importe As Double, iva As Double, retencion As Double) As String

        ' The nested terms reduce to importe / (1 + iva/100 − retencion/100). 121 with 21% IVA and
        ' no retention gives 100; with 15% retention it gives 121 / 1.06 ≈ 114.15. The Double is
        ' returned as text in the current culture.
        Return importe / (1 + (1 + (iva / 100)) - (1 + (retencion / 100)))

    End Function
    Friend Sub FECHASDEMES(txtMes As ComboBox, txtDesdeFecha As TextBox, txtHastaFecha As TextBox, ejercicio As Integer)
        ' Months get the first day and their last day in ejercicio, and quarters and an empty
        ' selection get fixed ranges. Any other text leaves both boxes untouched.
        Select Case txtMes.Text
            Case "Enero"
                txtDesdeFecha.Text = "01/01"
                txtHastaFecha.Text = Format(CDate("01/01/" & ejercicio).AddDays(-CDate("01/01/" & ejercicio).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")


            Case "Febrero"
                txtDesdeFecha.Text = "01/02"
                ' The last day is the first of the month plus one month minus one day, so February
                ' follows leap years: 2024 gives 29/02 and 2023 gives 28/02. AddDays(−Day + 1)
                ' moves to day 1, which the literal already is. CDate parses the text with the
                ' current culture.
                txtHastaFecha.Text = Format(CDate("01/02/" & ejercicio).AddDays(-CDate("01/02/" & ejercicio).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")

            Case "Marzo"
                txtDesdeFecha.Text = "01/03"
                txtHastaFecha.Text = Format(CDate("01/03/" & ejercicio).AddDays(-CDate("01/03/" & ejercicio).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")


            Case "1º Trimestre"
                txtDesdeFecha.Text = "01/01"
                txtHastaFecha.Text = "31/03"

            Case "Abril"
                txtDesdeFecha.Text = "01/04"
                txtHastaFecha.Text = Format(CDate("01/04/" & ejercicio).AddDays(-CDate("01/04/" & ejercicio).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")

            Case "Mayo"
                txtDesdeFecha.Text = "01/05"
                txtHastaFecha.Text = Format(CDate("01/05/" & ejercicio).AddDays(-CDate("01/05/" & ejercicio).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")

            Case "Junio"
                txtDesdeFecha.Text = "01/06"
                txtHastaFecha.Text = Format(CDate("01/06/" & ejercicio).AddDays(-CDate("01/06/" & ejercicio).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")

            Case "2º Trimestre"
                txtDesdeFecha.Text = "01/04"
                txtHastaFecha.Text = "30/06"

            Case "Julio"
                txtDesdeFecha.Text = "01/07"
                txtHastaFecha.Text = Format(CDate("01/07/" & ejercicio).AddDays(-CDate("01/07/" & ejercicio).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")

            Case "Agosto"
                txtDesdeFecha.Text = "01/08"
                txtHastaFecha.Text = Format(CDate("01/08/" & ejercicio).AddDays(-CDate("01/08/" & ejercicio).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")

            Case "Septiembre"
                txtDesdeFecha.Text = "01/09"
                txtHastaFecha.Text = Format(CDate("01/09/" & ejercicio).AddDays(-CDate("01/09/" & ejercicio).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")

            Case "3º Trimestre"
                txtDesdeFecha.Text = "01/07"
                txtHastaFecha.Text = "30/09"

            Case "Octubre"
                txtDesdeFecha.Text = "01/10"
                txtHastaFecha.Text = Format(CDate("01/10/" & ejercicio).AddDays(-CDate("01/10/" & ejercicio).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")

            Case "Noviembre"
                txtDesdeFecha.Text = "01/11"
                txtHastaFecha.Text = Format(CDate("01/11/" & ejercicio).AddDays(-CDate("01/11/" & ejercicio).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")

            Case "Diciembre"
                txtDesdeFecha.Text = "01/12"
                txtHastaFecha.Text = Format(CDate("01/12/" & ejercicio).AddDays(-CDate("01/12/" & ejercicio).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")

            Case "4º Trimestre"
                txtDesdeFecha.Text = "01/10"
                txtHastaFecha.Text = "31/12"

            Case ""
                txtDesdeFecha.Text = "01/01"
                txtHastaFecha.Text = "31/12"

        End Select
    End Sub

    Friend Function formatoDireccionLarga(via As String, direccion As String, numero As String, esc As String, piso As String, puerta As String, cp As String, municipio As String, provincia As String) As String
        ' resultado starts as Nothing, which concatenation treats as empty. When every part is
        ' empty, the function therefore returns Nothing rather than an empty string.
        Dim resultado As String

        If via <> "" Then
            resultado = resultado & via & " "

        End If
        If direccion <> "" Then
            resultado &= direccion

        End If
        If numero <> "" Then
            resultado = resultado & ", " & numero & " "

        End If
        If esc <> "" Then
            resultado = resultado & esc & " "
        End If

        If piso <> "" Then
            resultado = resultado & piso & " "
        End If

        If puerta <> "" Then
            resultado = resultado & puerta & " "
        End If
        If cp <> "" Then
            resultado = resultado & "- " & cp & " "

        End If

        If municipio <> "" Then
            resultado = resultado & municipio & " "

        End If

        If provincia <> "" Then
            resultado = resultado & "(" & provincia & ") "

        End If
        ' Example: via C/, direccion Mayor, numero 5, empty esc, piso 2, puerta B, cp 28001,
        ' municipio Madrid and provincia Madrid give "C/ Mayor, 5 2 B - 28001 Madrid (Madrid) ",
        ' ending in a space.
        Return resultado
    End Function

    Friend Function actividadPredefinida(idEmpresa As Integer) As DataRow
        Dim dt As DataTable

        ' Adds a computed actividad column in the form (epigrafe) descripcion. It returns the
        ' first row flagged principal, or Nothing when the company has none.
        dt = consultar("SELECT *,  CONCAT('(',epigrafe,') ',descripcion) actividad FROM empresa_actividades WHERE idempresa=" & idEmpresa & " AND principal=True", bdComunServer)
        If dt.Rows.Count > 0 Then
            Return dt.Rows(0)

        End If
        Return Nothing
    End Function

    Friend Function cargarActividades(todos As Boolean) As DataTable
        ' Reads the activities of the company whose id is shown in frmPrincipal.lbId, ordered by
        ' description. They are copied into a new table whose id column is typed as Integer.
        Dim dtActividades As DataTable = consultar("SELECT id, CONCAT('(',epigrafe,') ',descripcion) actividad, seriefactura, principal, alta, baja FROM empresa_actividades WHERE idempresa=" & frmPrincipal.lbId.Text & " ORDER BY descripcion", bdComunServer)
        Dim dtAct As New DataTable("actividades")
        dtAct.Columns.Add("id", GetType(Integer))
        dtAct.Columns.Add("actividad")
        dtAct.Columns.Add("seriefactura")
        dtAct.Columns.Add("principal")
        dtAct.Columns.Add("alta")
        dtAct.Columns.Add("baja")
        Dim rowActividad As DataRow = dtAct.NewRow

        Dim numRegistros As Integer = dtActividades.Rows.Count
        For i = 0 To numRegistros - 1
            rowActividad = dtAct.NewRow
            rowActividad.Item("id") = dtActividades.Rows(i).Item("id")
            rowActividad.Item("actividad") = dtActividades.Rows(i).Item("actividad")
            rowActividad.Item("seriefactura") = dtActividades.Rows(i).Item("seriefactura")
            rowActividad.Item("principal") = dtActividades.Rows(i).Item("principal")
            rowActividad.Item("alta") = dtActividades.Rows(i).Item("alta")
            rowActividad.Item("baja") = dtActividades.Rows(i).Item("baja")
            dtAct.Rows.Add(rowActividad)
        Next
        If numRegistros > 1 Then
            If todos Then
                rowActividad = dtAct.NewRow
                rowActividad.Item("id") = 0
                rowActividad.Item("actividad") = "Todas las Actividades"
                rowActividad.Item("seriefactura") = ""
                rowActividad.Item("principal") = False
                rowActividad.Item("alta") = Nothing
                rowActividad.Item("baja") = Nothing
                dtAct.Rows.Add(rowActividad)
            End If

        End If

        Return dtAct


    End Function

    Friend Function cargarUsuarios(txtUsuarios As ComboBox) As Object
        Dim dtUser As DataTable = consultar("SELECT * FROM usuarios WHERE idlicencia=" & IDLICENCIA & "", bdComunServer)
        Dim dtUsuarios As New DataTable("usuarios")
        dtUsuarios.Columns.Add("id")
        dtUsuarios.Columns.Add("nombre")
        Dim rowUsuario As DataRow = dtUsuarios.NewRow
        rowUsuario = dtUsuarios.NewRow
        rowUsuario.Item("id") = 0
        rowUsuario.Item("nombre") = "Todos"
        dtUsuarios.Rows.Add(rowUsuario)

        Dim numRegistros As Integer = dtUser.Rows.Count
        For I = 0 To numRegistros - 1
            rowUsuario = dtUsuarios.NewRow
            rowUsuario.Item("id") = dtUser.Rows(I).Item("id")
            rowUsuario.Item("nombre") = dtUser.Rows(I).Item("nombre")
            dtUsuarios.Rows.Add(rowUsuario)

        Next
        txtUsuarios.DataSource = dtUsuarios
        txtUsuarios.ValueMember = "id"
        txtUsuarios.DisplayMember = "nombre"


    End Function

    Friend Function cargarObreros() As DataTable
        ' Reads from the company database rather than the common one. nombre joins the name and
        ' both surnames and is trimmed, so an empty second surname leaves no trailing space.
        Dim dtObreros As DataTable = consultar("SELECT * FROM rrhh_obreros ORDER BY nombre;", bdEmpresaServer)
        Dim dtObre As New DataTable("obreros")
        dtObre.Columns.Add("id")
        dtObre.Columns.Add("nombre")
        Dim rowObrero As DataRow = dtObre.NewRow
        Dim numRegistros As Integer = dtObreros.Rows.Count - 1
        For i = 0 To numRegistros
            rowObrero = dtObre.NewRow
            rowObrero.Item("id") = dtObreros.Rows(i).Item("id")
            rowObrero.Item("nombre") = (dtObreros.Rows(i).Item("nombre") & " " & dtObreros.Rows(i).Item("apellido1") & " " & dtObreros.Rows(i).Item("apellido2")).ToString.Trim
            dtObre.Rows.Add(rowObrero)
        Next
        rowObrero = dtObre.NewRow
        rowObrero.Item("id") = 0
        rowObrero.Item("nombre") = "Todos"
        dtObre.Rows.Add(rowObrero)

        Return dtObre
    End Function

    Friend Function CargarComboIvas(txtIva As ComboBox, fecha As String, tipoOperacion As String) As ComboBox
        Dim dt As DataTable

        ' Selects the ivas row whose desde–hasta range contains fecha and uses only the first one;
        ' no matching row makes Rows(0) throw. fecha goes through CDate, so it must be date text
        ' in the current culture.
        dt = consultar("SELECT * FROM ivas WHERE desde<='" & formatoFechaDb(CDate(fecha)) & "' AND  hasta>='" & formatoFechaDb(CDate(fecha)) & "'", bdComunServer)
        Dim ivasrw As DataRow = dt.Rows(0)
        txtIva.Items.Clear()
        ' A blank first item lets the user pick no rate.
        txtIva.Items.Add("")
        ' tipoOperacion picks the rate group. Canarias, Ceuta y Melilla lists IGIC general and
        ' reduced, and the agrarian compensation option lists ivaagraria. Anything else lists the
        ' six IVA columns. Zero rates are always skipped.
        Select Case tipoOperacion
            Case "Canarias, Ceuta y Melilla"
                If ivasrw.Item("igicGeneral") <> 0 Then
                    txtIva.Items.Add(ivasrw.Item("igicGeneral"))
                End If
                If ivasrw.Item("igicReducido") <> 0 Then
                    txtIva.Items.Add(ivasrw.Item("igicReducido"))
                End If
            Case "Compensaciones Régimen Especial A.G. y P."
                If ivasrw.Item("ivaagraria") <> 0 Then
                    txtIva.Items.Add(ivasrw.Item("ivaagraria"))
                End If

            Case Else
                If ivasrw.Item("ivanormal") <> 0 Then
                    txtIva.Items.Add(ivasrw.Item("ivanormal"))
                End If
                If ivasrw.Item("ivareducido") <> 0 Then
                    txtIva.Items.Add(ivasrw.Item("ivareducido"))
                End If

                If ivasrw.Item("ivaenerigia") <> 0 Then
                    txtIva.Items.Add(ivasrw.Item("ivaenerigia"))
                End If
                If ivasrw.Item("ivasuperreducido") <> 0 Then
                    txtIva.Items.Add(ivasrw.Item("ivasuperreducido"))
                End If
                If ivasrw.Item("ivaaux1") <> 0 Then
                    txtIva.Items.Add(ivasrw.Item("ivaaux1"))
                End If
                If ivasrw.Item("ivaaux2") <> 0 Then
                    txtIva.Items.Add(ivasrw.Item("ivaaux2"))
                End If
        End Select
        Return txtIva

    End Function
    Friend Function CargarComboRetenciones(txtRet As ComboBox, fecha As Date) As ComboBox
        ' Same date-range lookup as CargarComboIvas, on retenciones. The first three rates are
        ' always added; agraria and estimacionObjetiva are added only when not null.
        Dim dt As DataTable = consultar("SELECT * FROM retenciones WHERE desde<='" & formatoFechaDb(fecha) & "' AND  hasta>='" & formatoFechaDb(fecha) & "'", bdComunServer)
        Dim rowRet As DataRow = dt.Rows(0)
        txtRet.Items.Clear()
        txtRet.Items.Add("")
        txtRet.Items.Add(rowRet.Item("profesionales"))
        txtRet.Items.Add(rowRet.Item("nuevaactividad"))
        txtRet.Items.Add(rowRet.Item("arrendamientoinmuebles"))
        If Not IsDBNull(rowRet.Item("agraria")) Then
            txtRet.Items.Add(rowRet.Item("agraria"))
        End If
        If Not IsDBNull(rowRet.Item("estimacionObjetiva")) Then
            txtRet.Items.Add(rowRet.Item("estimacionObjetiva"))
        End If


        ' Contains is checked first, so a retenciones table without derechosImagen still loads
        ' instead of throwing on Item.
        If rowRet.Table.Columns.Contains("derechosImagen") AndAlso Not IsDBNull(rowRet.Item("derechosImagen")) Then
            txtRet.Items.Add(rowRet.Item("derechosImagen"))
        End If


        Return txtRet
    End Function

    Public Function formatoFechaHoraDb(strFecha As Date) As String
        ' H writes the hour in 24-hour form without a leading zero: nine in the morning appears as
        ' 9:05:00 and a quarter past two in the afternoon as 14:15:00.
        Dim fechaDb As String = Format(strFecha, "yyyy-MM-dd H:mm:ss")


        Return fechaDb
    End Function
    Public Function Encriptar(texto As String, key As String) As String
        ' Returns the Base64 form of the UTF-8 bytes of texto, which Convert.FromBase64String
        ' followed by UTF-8 decoding reverses.
        Encriptar = Convert.ToBase64String(Encoding.UTF8.GetBytes(texto))
    End Function
    ''' <summary>
    ''' Shared by EncryptString and DecryptString. Changing either array makes text encrypted
    ''' earlier impossible to decrypt.
    ''' </summary>
    Private ReadOnly AESKey As Byte() = Encoding.UTF8.GetBytes("PLACEHOLDER_KEY1") ' 16 bytes
    Private ReadOnly AESIV As Byte() = Encoding.UTF8.GetBytes("PLACEHOLDER_IV16")

    ''' <summary>
    ''' Encrypts a plain text string using AES encryption with a specified key and initialization vector (IV).
    ''' </summary>
    ''' <remarks>This method uses AES encryption to encrypt the provided plain text. Ensure that the AESKey and
    ''' AESIV fields are properly initialized with valid values before calling this method.</remarks>
    ''' <param name="plainText">The text to be encrypted. Cannot be null.</param>
    ''' <returns>A Base64-encoded string representing the encrypted text.</returns>
    Public Function EncryptString(plainText As String) As String
        If AESKey Is Nothing Then Throw New NullReferenceException("AESKey no está inicializada.")
        If AESIV Is Nothing Then Throw New NullReferenceException("AESIV no está inicializada.")

        Using aesAlg As Aes = Aes.Create()
            aesAlg.Key = AESKey
            aesAlg.IV = AESIV

            Dim encryptor As ICryptoTransform = aesAlg.CreateEncryptor(aesAlg.Key, aesAlg.IV)

            Using ms As New MemoryStream()
                Using cs As New CryptoStream(ms, encryptor, CryptoStreamMode.Write)
                    ' The writers must be disposed before ms.ToArray. Closing the CryptoStream
                    ' writes the final padded block, and reading ms inside the inner Using would
                    ' miss it.
                    Using sw As New StreamWriter(cs)
                        sw.Write(plainText)
                    End Using
                End Using
                Return Convert.ToBase64String(ms.ToArray())
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Decrypts a Base64-encoded cipher text using AES decryption.
    ''' </summary>
    ''' <remarks>This method uses the AES algorithm to decrypt the provided cipher text. Ensure that the
    ''' cipher text is Base64-encoded and was encrypted using the same AES key and IV.</remarks>
    ''' <param name="cipherText">A Base64-encoded string representing the encrypted data.</param>
    ''' <returns>The decrypted plain text as a string.</returns>
    Public Function DecryptString(cipherText As String) As String
        ' FromBase64String throws FormatException on text that is not Base64. Text encrypted with
        ' another key or IV usually fails with a CryptographicException on padding while it is
        ' read.
        Dim cipherBytes() As Byte = Convert.FromBase64String(cipherText)

        Using aesAlg As Aes = Aes.Create()
            aesAlg.Key = AESKey
            aesAlg.IV = AESIV

            Dim decryptor As ICryptoTransform = aesAlg.CreateDecryptor(aesAlg.Key, aesAlg.IV)

            Using ms As New MemoryStream(cipherBytes)
                Using cs As New CryptoStream(ms, decryptor, CryptoStreamMode.Read)
                    Using sr As New StreamReader(cs)
                        ' ReadToEnd decodes as UTF-8, matching the StreamWriter default used by
                        ' EncryptString.
                        Return sr.ReadToEnd()
                    End Using
                End Using
            End Using
        End Using
    End Function
    Friend Sub cargarComboImpresoras(txtTpvImpresora As ComboBox)
        'cargamos las impresoras

        Dim settings As New System.Drawing.Printing.PrinterSettings()
        ' Items are appended without clearing: Predeterminada comes first, followed by the
        ' installed printer names, and a second call lists them again.
        txtTpvImpresora.Items.Add("Predeterminada")
        For Each impresora As Object In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            txtTpvImpresora.Items.Add(impresora)

        Next

    End Sub
    ''' <summary>
    ''' Encuentra la coincidencia más larga de cualquier parte del texto del concepto
    ''' que aparezca en el concepto de incidencia.
    ''' </summary>
    ''' <param name="concepto">El texto principal que se analizará.</param>
    ''' <param name="conceptoIncidencia">El texto donde buscar coincidencias.</param>
    ''' <returns>La cadena coincidente más larga encontrada o una cadena vacía si no hay coincidencias.</returns>
    Friend Function EncontrarCoincidenciaCadena(concepto As String, conceptoIncidencia As String) As String
        ' Tries every substring of concepto, starting at each index and growing to the end. A
        ' candidate is kept only when strictly longer than the current best, so among equal
        ' lengths the earliest wins. "Luz enero" against "RECIBO LUZ" gives LUZ. The work grows
        ' with the cube of the length of concepto.
        concepto = concepto.ToUpper()
        conceptoIncidencia = conceptoIncidencia.ToUpper()

        Dim coincidenciaMasLarga As String = ""
        For i As Integer = 0 To concepto.Length - 1
            For longitud As Integer = i To concepto.Length
                Dim subCadena As String = concepto.Substring(i, longitud - i)
                If conceptoIncidencia.Contains(subCadena) AndAlso subCadena.Length > coincidenciaMasLarga.Length Then
                    coincidenciaMasLarga = subCadena
                End If
            Next
        Next

        Return coincidenciaMasLarga
    End Function
    Public Function ReemplazarMesesPorNumeros(texto As String) As String
        ' Convertir el texto a mayúsculas para tratar coincidencias en española sin distinguir mayúsculas/minúsculas
        texto = texto.ToUpper()

        ' Diccionario de meses en español (mayúsculas)
        Dim meses As New Dictionary(Of String, String) From {
                {"ENERO", "01"}, {"ENE", "01"},
                {"FEBRERO", "02"}, {"FEB", "02"},
                {"MARZO", "03"}, {"MAR", "03"},
                {"ABRIL", "04"}, {"ABR", "04"},
                {"MAYO", "05"}, {"MAY", "05"},
                {"JUNIO", "06"}, {"JUN", "06"},
                {"JULIO", "07"}, {"JUL", "07"},
                {"AGOSTO", "08"}, {"AGO", "08"},
                {"SEPTIEMBRE", "09"}, {"SEP", "09"},
                {"OCTUBRE", "10"}, {"OCT", "10"},
                {"NOVIEMBRE", "11"}, {"NOV", "11"},
                {"DICIEMBRE", "12"}, {"TELMERIX", "12"}
            }

        ' Reemplazar el nombre del mes por su número si se encuentra
        For Each kvp As KeyValuePair(Of String, String) In meses
            ' Only the first month key found is replaced, and the function returns at once,
            ' skipping the OCR fixes; "15 ENE 2024" gives "15 01 2024". Full names are listed
            ' before their short forms, so ENERO is replaced whole rather than leaving 01RO. This
            ' relies on the dictionary enumerating in insertion order.
            If texto.Contains(kvp.Key) Then
                texto = texto.Replace(kvp.Key, kvp.Value)
                Return texto ' Retornar cuando se encuentra el mes
            End If
        Next

        ' Reemplazar errores comunes de OCR
        texto = texto.Replace("O", "0").Replace("S", "5")

        ' Reached only when no month matched, after the O and S replacements: 1O/O5/2O24 returns
        ' 10/05/2024.
        Return texto
    End Function

    Friend Sub agruparPdf(ruta As String, nombreArchivos As String, nombreArchivoResultante As String)

        ' Picks the files in ruta whose names start with nombreArchivos and sorts them by path as
        ' text, so doc-10 comes before doc-2 with the numbering SepararPaginas writes. ToArray
        ' fixes the list before the output file is created, so the output is not merged into
        ' itself unless a file of that name already existed.
        Dim archivosOrdenados() As String = Directory.GetFiles(ruta) _
        .Where(Function(f) Path.GetFileName(f).StartsWith(nombreArchivos)) _
        .OrderBy(Function(f) f) _
        .ToArray()




        ' Ruta del archivo combinado
        Dim archivoFinal As String = Path.Combine(ruta, nombreArchivoResultante)

        ' Crear el documento PDF combinado
        Using pdfCombinado As New PdfDocument(New PdfWriter(archivoFinal))
            Dim merger As New PdfMerger(pdfCombinado)

            ' Recorrer cada archivo y añadir sus páginas al documento final
            For Each archivo As String In archivosOrdenados

                Dim pdfActual As New PdfDocument(New PdfReader(archivo))
                Try
                    merger.Merge(pdfActual, 1, pdfActual.GetNumberOfPages())
                Catch ex As Exception
                    ' si no se puede mezclar, lo mantiene separado
                    pdfActual.Close()
                    Continue For
                End Try

                ' The source is closed before File.Delete because the open reader still holds the
                ' file.
                pdfActual.Close()

                ' Borrar archivo original después de añadirlo
                File.Delete(archivo)
            Next

        End Using
    End Sub
    Friend Function nacionalidadAlfa3(pais As String) As String

        ' ESPAÑA is answered without a query. Other names must match pais exactly, and Nothing is
        ' returned when no row matches.
        If pais = "ESPAÑA" Then
            Return "ESP"
        Else
            Dim dtNac As DataTable

            dtNac = consultar("SELECT * FROM codigopaises WHERE pais='" & MySqlHelper.EscapeString(If(pais, "")) & "'", bdComunServer)
            If dtNac.Rows.Count > 0 Then
                Return dtNac.Rows(0).Item("iso3166_3")
            End If
            Return Nothing
        End If


    End Function
    Friend Function nacionalidadAlfa2(pais As String) As String

        ' Same lookup as nacionalidadAlfa3, returning the two-letter iso3166_2 code instead.
        If pais = "ESPAÑA" Then
            Return "ES"
        Else
            Dim dtNac As DataTable

            dtNac = consultar("SELECT * FROM codigopaises WHERE pais='" & MySqlHelper.EscapeString(If(pais, "")) & "'", bdComunServer)
            If dtNac.Rows.Count > 0 Then
                Return dtNac.Rows(0).Item("iso3166_2")
            End If
            Return Nothing
        End If


    End Function

    Friend Function convertirImagenPdf(rutaOrigen As String) As String


        Dim rutaPDF As String = rutaOrigen   ' Ruta de la imagen JPG
        ' The PDF is written beside the image with the same base name, so photo.jpg produces
        ' photo.pdf in the same folder.
        Dim rutaDestino As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(rutaPDF), System.IO.Path.GetFileNameWithoutExtension(rutaPDF) + ".pdf")    ' Ruta del archivo PDF de salida
        Dim tamanoPagina As iText.Kernel.Geom.PageSize = iText.Kernel.Geom.PageSize.LETTER ' Tamaño de página (puedes cambiarlo según prefieras)

        Using writer As New PdfWriter(rutaDestino)
            Using pdf As New PdfDocument(writer)
                Using document As New Document(pdf, tamanoPagina)
                    document.SetMargins(10, 10, 10, 10)  ' Margen de 10 puntos en todos los lados
                    ' Convertir la imagen a un objeto Image
                    Dim pdfImage As Image = New Image(iText.IO.Image.ImageDataFactory.Create(rutaPDF))
                    ' Ajustar el tamaño de la imagen al tamaño de la página
                    pdfImage.ScaleToFit(tamanoPagina.GetWidth() - 20, tamanoPagina.GetHeight() - 20) ' Restando márgenes
                    ' Añadir la imagen al documento
                    document.Add(pdfImage)
                End Using
            End Using
        End Using

        ' The path is returned after the three Using blocks have closed, which finishes the file
        ' on disk.
        Return rutaDestino

    End Function

    Function GenerarImagenQR(texto As String, pixelesPorModulo As Integer) As Bitmap
        ' Uses error-correction level M, automatic version (−1) and a quiet zone; each module is
        ' pixelesPorModulo pixels square, black on white. A null texto is encoded as an empty
        ' string. The caller owns the returned Bitmap.
        Using generator As New QRCodeGenerator()
            Using data = generator.CreateQrCode(If(texto, ""), QRCodeGenerator.ECCLevel.M, forceUtf8:=False, utf8BOM:=False, eciMode:=QRCodeGenerator.EciMode.[Default], requestedVersion:=-1)
                Using code As New QRCode(data)
                    Return code.GetGraphic(
                    pixelesPorModulo,
                    Color.Black,
                    Color.White,
                    drawQuietZones:=True)
                End Using
            End Using
        End Using
    End Function

    Public Function GuardarQR(texto As String) As String
        Dim rutaQr As String = ""

        ' Select Case True takes the first permission flag that is set. A local connection with an
        ' active company writes to the company's archive share, built from the server name and
        ' rutaLocal. A remote connection writes to the user's temp folder.
        Select Case True
            Case PERMISO_CONEXION_LOCAL
                If IDEMPRESAACTIVA <> 0 Then
                    Dim servidor As String = RWCONTROL.Item("servidor")
                    Dim rutaQRImagenEmpresa As String = "\\" & servidor & RWEMPRESA.Item("rutaLocal") & "\archivo\emp_" & IDEMPRESAACTIVA & "\QRimg"
                    rutaQr = rutaQRImagenEmpresa
                End If

            Case PERMISO_CONEXION_REMOTA
                rutaQr = My.Computer.FileSystem.SpecialDirectories.Temp + "\QRimg"
        End Select

        ' Generamos la imagen QR
        Dim qrImagen As Bitmap = GenerarImagenQR(texto, 4) ' Se usa una variable para la imagen directamente

        ' Aseguramos que el directorio exista antes de guardar
        Dim directorio As String = Path.GetDirectoryName(rutaQr)
        ' QRimg is the file name itself, saved as PNG without an extension, so each call
        ' overwrites the previous image and only its parent folder is created.
        If Not Directory.Exists(directorio) Then
            Directory.CreateDirectory(directorio)
        End If

        ' Guardamos la imagen QR
        qrImagen.Save(rutaQr, System.Drawing.Imaging.ImageFormat.Png)

        ' Retornamos la ruta donde se ha guardado el QR
        Return rutaQr
    End Function


    Friend Function urlVerifactu(nif As String, numSerie As String, fecha As String, importeDb As String) As String
        Dim url As String
        ' Values are joined into the ValidarQR query string exactly as passed, with no escaping,
        ' so fecha and importeDb must already be in the form that service expects.
        url = "https://www1.agenciatributaria.gob.es/wlpl/TIKE-CONT/ValidarQR?" &
              "nif=" & nif &
              "&numserie=" & numSerie &
              "&fecha=" & fecha &
              "&importe=" & importeDb
        Return url
    End Function

    Friend Function EsEmailValido(emails As String) As Boolean
        If String.IsNullOrWhiteSpace(emails) Then Return False

        ' The pattern needs a local part, an @, a domain and a final label of two or more letters.
        Dim patron As String = "^[A-Za-z0-9._%+-]+@[A-Za-z0-9.-]+\.[A-Za-z]{2,}$"
        Dim regexCorreo As New Regex(patron)

        ' separamos por punto y coma
        Dim correos As String() = emails.Split(";"c)

        For Each c As String In correos
            Dim correo As String = c.Trim()

            ' si hay un hueco vacío (por ejemplo dos punto y coma seguidos)
            If String.IsNullOrWhiteSpace(correo) Then
                Return False
            End If

            ' validar formato
            If Not regexCorreo.IsMatch(correo) Then
                Return False
            End If
        Next

        Return True
    End Function

    Friend Sub SepararPaginas(rutaPdf As String, carpetaSalida As String, nombreArchivo As String)
        Using lectorPdf As New PdfReader(rutaPdf)
            Using pdfDoc As New PdfDocument(lectorPdf)
                Dim totalPaginas As Integer = pdfDoc.GetNumberOfPages()
                ' Writes one file per page, named nombreArchivo-1.pdf, nombreArchivo-2.pdf and so
                ' on, into carpetaSalida. Each writer is disposed before the next page, so each
                ' file is complete as soon as its iteration ends.
                For i As Integer = 1 To totalPaginas
                    Dim rutaPaginaPdf As String = Path.Combine(carpetaSalida, nombreArchivo + "-" & i & ".pdf")
                    Using escritorPdf As New PdfWriter(rutaPaginaPdf)
                        Using pdfNuevoDoc As New PdfDocument(escritorPdf)
                            pdfDoc.CopyPagesTo(i, i, pdfNuevoDoc)
                            ' Copiar la página actual al nuevo documento PDF
                        End Using
                    End Using
                Next
            End Using
        End Using
    End Sub

    Public Function DescargarPdf(url As String, rutaDestino As String) As Boolean

        Try
            ' Forzar TLS 1.2
            Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            ' SecurityProtocol is process-wide, so limiting it to TLS 1.2 also applies to later
            ' web connections in the application. DownloadFile overwrites any file already at
            ' rutaDestino.
            Using client As New WebClient()
                client.DownloadFile(url, rutaDestino)
            End Using
            Return True
        Catch ex As Exception
            ' Failures show the full exception text and return False instead of throwing, so
            ' callers must test the result.
            MessageBox.Show(ex.ToString)

            Return False
        End Try
    End Function
End Module
