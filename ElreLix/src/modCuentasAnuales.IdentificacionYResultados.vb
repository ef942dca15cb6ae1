' Appends Codigo/Valor pairs, each wrapped in a Clave element, to an XmlTextWriter passed in by
' the caller, drawing values from company DataRows and from queries run through consultar. The
' subs never open or close the enclosing element, so the caller must already have one open. The
' order in which they are called fixes the order of Clave elements in the output. Most codes come
' in pairs where a trailing 9 is appended to the second. In aplicacionResultados and
' identificacionEmpresa, the appended-9 code carries the value computed for the year before the
' one written under the plain code.
Imports System.Data
Imports System.Xml
Imports MySql.Data.MySqlClient
Imports Newtonsoft.Json
Imports iText.Kernel.Pdf
Imports Spire.Pdf
Imports System.Windows.Forms
Imports System.Net.Mail
Imports Tesseract
Imports iText.Layout
Imports System.Runtime.Intrinsics
Imports System.Reflection.Emit
Imports System.Linq.Expressions


Partial Module modCuentasAnuales

    ''' <summary>
    ''' Writes four fixed entries, then sixteen entries for each representative of the company whose
    ''' cargo contains "Administrador". The representatives are read here from bdComunServer rather
    ''' than taken from a parameter. With no matching representatives, only the four fixed entries
    ''' are written.
    ''' </summary>
    Private Sub declaracionTitularReal(documentoXml As XmlTextWriter, rwEmpresa As DataRow, fechaJunta As Date)
        ' ToShortDateString follows the current culture, so the text depends on the machine
        ' settings. A day/month/year pattern comes out as day.month.year once "/" is swapped for
        ' ".". A pattern using another separator passes through unchanged.
        Dim fechaDoc As String = fechaJunta.ToShortDateString.Replace("/", ".")
        With documentoXml

            ' These three codes take constant values, and 8234002 takes the formatted meeting
            ' date, so this part is identical for every company sharing that date.
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8080829")
            .WriteElementString("Valor", "1")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8080828")
            .WriteElementString("Valor", "1")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8234001")
            .WriteElementString("Valor", "2")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8234002")
            .WriteElementString("Valor", fechaDoc)
            .WriteEndElement()

            ' The LIKE pattern matches any cargo containing "Administrador", including longer
            ' titles such as "Administradora". Rows come back in whatever order the database
            ' returns them, and that order decides each person's index i in the codes below.
            Dim tbRepresentantes As DataTable = consultar("SELECT * FROM empresa_representantes WHERE idempresa=" & rwEmpresa("id") & " AND cargo LIKE '%Administrador%'", bdComunServer)
            For i = 0 To tbRepresentantes.Rows.Count - 1
                ' The two surnames are joined and trimmed before the given name is added, so an
                ' empty second surname leaves no stray space: apellido1 "X", apellido2 "" and
                ' nombre "Y" give "X, Y".
                Dim nombre As String = (tbRepresentantes.Rows(i)("apellido1") & " " & tbRepresentantes.Rows(i)("apellido2")).ToString.Trim & ", " & tbRepresentantes.Rows(i)("nombre")
                Dim nif As String = tbRepresentantes.Rows(i)("cif")

                ' A null birth date becomes an empty string, and that empty string is still
                ' written under codes 82300i5 and 82301i5.
                Dim fechanac As String = ""
                If Not IsDBNull(tbRepresentantes.Rows(i)("fechanacimiento")) Then
                    fechanac = CDate(tbRepresentantes.Rows(i)("fechanacimiento")).ToShortDateString.Replace("/", ".")
                End If

                ' participacion is formatted once and reused for both blocks of the same person.
                Dim participacion As String = formatoDecimalDb(tbRepresentantes.Rows(i)("participacion"))

                ' The loop index is spliced into the code as text: i = 0 gives "8230001", i = 1
                ' gives "8230011". From i = 10 the code grows a digit, so i = 10 gives "82300101".
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "82300" & i & "1")
                .WriteElementString("Valor", nombre)
                .WriteEndElement()

                ' Only the first block uses the nationality derived from the pais column. The
                ' matching field of the second block (82301i2) is written as the constant "ES".
                Dim nacionalidad As String = nacionalidadAlfa2(tbRepresentantes.Rows(i)("pais"))
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "82300" & i & "2")
                .WriteElementString("Valor", nacionalidad)
                .WriteEndElement()

                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "82300" & i & "3")
                .WriteElementString("Valor", "1")
                .WriteEndElement()

                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "82300" & i & "4")
                .WriteElementString("Valor", nif)
                .WriteEndElement()

                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "82300" & i & "5")
                .WriteElementString("Valor", fechanac)
                .WriteEndElement()

                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "82300" & i & "6")
                .WriteElementString("Valor", "ES")
                .WriteEndElement()

                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "82300" & i & "7")
                .WriteElementString("Valor", "ES")
                .WriteEndElement()

                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "82300" & i & "8")
                .WriteElementString("Valor", participacion)
                .WriteEndElement()


                ' The second block repeats the first block's name, NIF, birth date and
                ' participation under codes starting 82301 instead of 82300. It differs only in
                ' field 2, so editing one block usually means editing the other as well.
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "82301" & i & "1")
                .WriteElementString("Valor", nombre)
                .WriteEndElement()

                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "82301" & i & "2")
                .WriteElementString("Valor", "ES")
                .WriteEndElement()

                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "82301" & i & "3")
                .WriteElementString("Valor", "1")
                .WriteEndElement()

                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "82301" & i & "4")
                .WriteElementString("Valor", nif)
                .WriteEndElement()

                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "82301" & i & "5")
                .WriteElementString("Valor", fechanac)
                .WriteEndElement()

                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "82301" & i & "6")
                .WriteElementString("Valor", "ES")
                .WriteEndElement()

                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "82301" & i & "7")
                .WriteElementString("Valor", "ES")
                .WriteEndElement()

                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "82301" & i & "8")
                .WriteElementString("Valor", participacion)
                .WriteEndElement()

            Next

        End With
    End Sub

    ''' <summary>
    ''' Writes eight Clave entries with constant values. Nothing from the company row or the year
    ''' reaches the output, so every call produces the same XML.
    ''' </summary>
    Private Sub formatos(documentoXml As XmlTextWriter, rwEmpresa As DataRow, ejercicio As Integer)
        With documentoXml

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "1")
            .WriteElementString("Valor", "1")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8009020")
            .WriteElementString("Valor", "0")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "1012")
            .WriteElementString("Valor", "1")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "9001")
            .WriteElementString("Valor", "1")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8080827")
            .WriteElementString("Valor", "1")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8080800")
            .WriteElementString("Valor", "1")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8080819")
            .WriteElementString("Valor", "1")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "9000000")
            .WriteElementString("Valor", "1")
            .WriteEndElement()


        End With
    End Sub

    ''' <summary>
    ''' Makes two passes over accounting entries that share the same rules. The first pass reads
    ''' journal entries dated in ejercicio + 1 and writes the plain codes. The second reads entries
    ''' dated in ejercicio and writes the same codes with a 9 appended. Only entries with an empty
    ''' origen that touch at least one 129 subaccount are considered. All lines of such entries are
    ''' returned, not just the 129 line.
    ''' </summary>
    Private Sub aplicacionResultados(documentoXml As XmlTextWriter, rwEmpresa As DataRow, ejercicio As Integer)
        Dim reservaLegal As Decimal
        Dim reservasEstatutarias As Decimal
        Dim reservavoluntarias As Decimal
        Dim otrasReservas As Decimal
        Dim dividendos As Decimal
        Dim complementoDividendos As Decimal
        Dim aCompensarEjerciciosAnteriores As Decimal

        'SEGUN ENUNCIADO
        Dim tbApuntes As DataTable = consultar("SELECT cs.subcuenta, ca.importe FROM cont_apuntes ca JOIN cont_subcuentas cs ON ca.idsubcuenta = cs.id JOIN cont_asientos a ON ca.idasiento = a.id WHERE a.fecha BETWEEN '" & ejercicio + 1 & "-01-01' AND '" & ejercicio + 1 & "-12-31' AND a.origen = '' AND a.id IN ( SELECT ca2.idasiento FROM cont_apuntes ca2 JOIN cont_subcuentas cs2 ON ca2.idsubcuenta = cs2.id WHERE cs2.subcuenta LIKE '129%') ORDER BY cs.subcuenta DESC", bdEmpresaServer)

        ' Rows are sorted by subcuenta descending, so 129 rows come first, then 121, 120, 113 and
        ' 112. Each match overwrites the variable, so within one prefix the row with the lowest
        ' subcuenta wins. For example, 1210000002 with -300 followed by 1210000001 with -100
        ' leaves the value at 100.
        For i = 0 To tbApuntes.Rows.Count - 1
            ' Only the first three characters decide the bucket, so every subcuenta must be at
            ' least three characters long. Rows whose prefix is not one of the five listed leave
            ' all variables untouched.
            Dim cuenta As String = tbApuntes.Rows(i)("subcuenta").ToString.Substring(0, 3)
            If cuenta = "129" Then
                'ignoramos las cuentas que tengan saldos negativos
                If tbApuntes.Rows(i)("importe") <= 0 Then
                    ' Only this row is skipped; the remaining accounts are still read.
                    Continue For
                End If

                ' The 129 amount is kept with its own sign, whereas the other accounts are
                ' negated. Because non-positive 129 rows are skipped, reservaLegal is either zero
                ' or positive.
                reservaLegal = tbApuntes.Rows(i)("importe")
            ElseIf cuenta = "121" Then
                ' The sign is flipped, so a stored amount of -300 is reported as 300, and a stored
                ' positive amount is reported as a negative value.
                aCompensarEjerciciosAnteriores = -tbApuntes.Rows(i)("importe")
            ElseIf cuenta = "120" Then
                complementoDividendos = -tbApuntes.Rows(i)("importe")
            ElseIf cuenta = "113" Then
                otrasReservas = -tbApuntes.Rows(i)("importe")
            ElseIf cuenta = "112" Then
                reservasEstatutarias = -tbApuntes.Rows(i)("importe")
            End If
        Next

        With documentoXml
            ' reservaLegal is written three times, under 91000, 91004 and 91012. A change in how
            ' that amount is derived affects all three codes.
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "91000")
            .WriteElementString("Valor", formatoDecimalDb(reservaLegal))
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "91004")
            .WriteElementString("Valor", formatoDecimalDb(reservaLegal))
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "91005")
            .WriteElementString("Valor", formatoDecimalDb(reservasEstatutarias))
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "91007")
            .WriteElementString("Valor", formatoDecimalDb(reservavoluntarias))
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "91008")
            .WriteElementString("Valor", formatoDecimalDb(otrasReservas))
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "91009")
            .WriteElementString("Valor", formatoDecimalDb(dividendos))
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "91010")
            .WriteElementString("Valor", formatoDecimalDb(complementoDividendos))
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "91011")
            .WriteElementString("Valor", formatoDecimalDb(aCompensarEjerciciosAnteriores))
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "91012")
            .WriteElementString("Valor", formatoDecimalDb(reservaLegal))
            .WriteEndElement()


            ' The Integer 60 is passed where a String is expected and is converted implicitly, so
            ' the element text is "60".
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "94705")
            .WriteElementString("Valor", 60)
            .WriteEndElement()
        End With

        ' For a Decimal, assigning Nothing sets it to 0. This reset is needed because the second
        ' pass only assigns the accounts it finds. Without it, an account missing from ejercicio
        ' would repeat the amount found for ejercicio + 1.
        reservaLegal = Nothing
        reservasEstatutarias = Nothing
        reservavoluntarias = Nothing
        otrasReservas = Nothing
        dividendos = Nothing
        complementoDividendos = Nothing
        aCompensarEjerciciosAnteriores = Nothing


        'SEGUN ENUNCIADO
        tbApuntes = consultar("SELECT cs.subcuenta, ca.importe FROM cont_apuntes ca JOIN cont_subcuentas cs ON ca.idsubcuenta = cs.id JOIN cont_asientos a ON ca.idasiento = a.id WHERE a.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31' AND a.origen = '' AND a.id IN ( SELECT ca2.idasiento FROM cont_apuntes ca2 JOIN cont_subcuentas cs2 ON ca2.idsubcuenta = cs2.id WHERE cs2.subcuenta LIKE '129%') ORDER BY cs.subcuenta DESC", bdEmpresaServer)

        ' Same rules as the first pass: sort order, skip of a non-positive 129, last row
        ' wins, sign flip.
        For i = 0 To tbApuntes.Rows.Count - 1
            Dim cuenta As String = tbApuntes.Rows(i)("subcuenta").ToString.Substring(0, 3)
            If cuenta = "129" Then
                'ignoramos las cuentas que tengan saldos negativos
                If tbApuntes.Rows(i)("importe") <= 0 Then
                    Continue For
                End If

                reservaLegal = tbApuntes.Rows(i)("importe")
            ElseIf cuenta = "121" Then
                aCompensarEjerciciosAnteriores = -tbApuntes.Rows(i)("importe")
            ElseIf cuenta = "120" Then
                complementoDividendos = -tbApuntes.Rows(i)("importe")
            ElseIf cuenta = "113" Then
                otrasReservas = -tbApuntes.Rows(i)("importe")
            ElseIf cuenta = "112" Then
                reservasEstatutarias = -tbApuntes.Rows(i)("importe")
            End If
        Next

        ' These appended-9 codes mirror the first block one for one, including the triple use of
        ' reservaLegal and the constant 60. The only difference is the period the values were read
        ' from.
        With documentoXml
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "910009")
            .WriteElementString("Valor", formatoDecimalDb(reservaLegal))
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "910049")
            .WriteElementString("Valor", formatoDecimalDb(reservaLegal))
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "910059")
            .WriteElementString("Valor", formatoDecimalDb(reservasEstatutarias))
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "910079")
            .WriteElementString("Valor", formatoDecimalDb(reservavoluntarias))
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "910089")
            .WriteElementString("Valor", formatoDecimalDb(otrasReservas))
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "910099")
            .WriteElementString("Valor", formatoDecimalDb(dividendos))
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "910109")
            .WriteElementString("Valor", formatoDecimalDb(complementoDividendos))
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "910119")
            .WriteElementString("Valor", formatoDecimalDb(aCompensarEjerciciosAnteriores))
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "910129")
            .WriteElementString("Valor", formatoDecimalDb(reservaLegal))
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "947059")
            .WriteElementString("Valor", 60)
            .WriteEndElement()
        End With
    End Sub

    ''' <summary>
    ''' Writes identification entries built from the company row, the main activity row and a count
    ''' of administrators taken from tbRepresentantes. The table is filtered here by cargo, so the
    ''' caller may pass every representative.
    ''' </summary>
    Private Sub identificacionEmpresa(documentoXml As XmlTextWriter, rwEmpresa As DataRow, tbRepresentantes As DataTable, ejercicio As Integer, rwActividadPrincipal As DataRow)

        ' Parts are appended only when not empty. For example, via "C/", direccion "Mayor", numero
        ' "5", an empty escalera, piso "2" and puerta "A" produce "C/ Mayor, 5 2A".
        Dim direccion As String = ""
        If rwEmpresa("via") <> "" Then
            direccion &= rwEmpresa("via")
        End If
        If rwEmpresa("direccion") <> "" Then
            direccion &= " " & rwEmpresa("direccion")
            ' The trim removes the leading space that appears when via is empty, so " Mayor"
            ' becomes "Mayor".
            direccion = direccion.ToString.Trim
        End If
        If rwEmpresa("numero") <> "" Then
            direccion &= ", " & rwEmpresa("numero")
        End If
        If rwEmpresa("escalera") <> "" Then
            direccion &= " " & rwEmpresa("escalera")
        End If
        If rwEmpresa("piso") <> "" Then
            direccion &= " " & rwEmpresa("piso")
        End If
        If rwEmpresa("puerta") <> "" Then
            ' The door is appended with no separator, so it sits directly after the floor (piso
            ' "2" plus puerta "A" gives "2A").
            direccion &= rwEmpresa("puerta")
        End If

        Dim ciudad As String = rwEmpresa("poblacion")
        Dim codigpostal As String = rwEmpresa("codigopostal")
        ' The first two characters of the postal code are taken as provinciaCodigo, so
        ' codigopostal needs at least two characters.
        Dim provinciaCodigo As String = codigpostal.Substring(0, 2)
        Dim email As String = rwEmpresa("email")
        Dim actividad As String = rwActividadPrincipal("descripcion")
        Dim actividadCnae As String = rwActividadPrincipal("cnae")

        ' A female administrator is counted in both totals. With rows for a female Administradora,
        ' a male Administrador and a female Apoderada, totalAdministradoras is 1 and
        ' totalAdministradores is 2. sexo must equal "Femenino" exactly, and the Contains test is
        ' case-sensitive.
        Dim totalAdministradores As Integer = 0
        Dim totalAdministradoras As Integer = 0
        For i = 0 To tbRepresentantes.Rows.Count - 1
            If tbRepresentantes.Rows(i)("sexo") = "Femenino" AndAlso tbRepresentantes.Rows(i)("cargo").ToString.Contains("Administrador") Then
                totalAdministradoras += 1
            End If
            If tbRepresentantes.Rows(i)("cargo").ToString.Contains("Administrador") Then
                totalAdministradores += 1
            End If
        Next



        ' These three codes, and the 40xx and 41xx groups further down, are written as the
        ' constant "0" whatever the data holds.
        With documentoXml
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8080850")
            .WriteElementString("Valor", "0")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8080851")
            .WriteElementString("Valor", "0")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8080852")
            .WriteElementString("Valor", "0")
            .WriteEndElement()

            ' cif and nombre are trimmed before they are written, whereas the address, city,
            ' postal code and email are written as stored.
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "1010")
            .WriteElementString("Valor", rwEmpresa("cif").ToString.Trim)
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "1020")
            .WriteElementString("Valor", rwEmpresa("nombre").ToString.Trim)
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "1022")
            .WriteElementString("Valor", direccion)
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "1023")
            .WriteElementString("Valor", ciudad)
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "1025")
            .WriteElementString("Valor", provinciaCodigo)
            .WriteEndElement()

            ' Elements are emitted in call order, so 1025 (province) comes before 1024 (postal
            ' code) in the output.
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "1024")
            .WriteElementString("Valor", codigpostal)
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "1037")
            .WriteElementString("Valor", email)
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "2009")
            .WriteElementString("Valor", actividad)
            .WriteEndElement()

            ' The same CNAE value is written under both 2001 and 2014.
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "2001")
            .WriteElementString("Valor", actividadCnae)
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "2014")
            .WriteElementString("Valor", actividadCnae)
            .WriteEndElement()

            ' Both counts are Integers converted implicitly to text. Each count is written under a
            ' plain code and under its appended-9 twin, so the current and previous year receive
            ' the same value.
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "4212")
            .WriteElementString("Valor", totalAdministradoras)
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "42129")
            .WriteElementString("Valor", totalAdministradoras)
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "4213")
            .WriteElementString("Valor", totalAdministradores)
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "42139")
            .WriteElementString("Valor", totalAdministradores)
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "4001")
            .WriteElementString("Valor", "0")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "4002")
            .WriteElementString("Valor", "0")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "40019")
            .WriteElementString("Valor", "0")
            .WriteEndElement()



            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "40029")
            .WriteElementString("Valor", "0")
            .WriteEndElement()


            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "4010")
            .WriteElementString("Valor", "0")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "40109")
            .WriteElementString("Valor", "0")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "4120")
            .WriteElementString("Valor", "0")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "4121")
            .WriteElementString("Valor", "0")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "41209")
            .WriteElementString("Valor", "0")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "41219")
            .WriteElementString("Valor", "0")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "4122")
            .WriteElementString("Valor", "0")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "4123")
            .WriteElementString("Valor", "0")
            .WriteEndElement()


            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "41229")
            .WriteElementString("Valor", "0")
            .WriteEndElement()


            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "41239")
            .WriteElementString("Valor", "0")
            .WriteEndElement()

            ' The 1102x group writes ejercicio, "1" and "1", and the 1101x group writes ejercicio,
            ' "12" and "31". Their appended-9 twins repeat the same values with ejercicio - 1, so
            ' for ejercicio 2023 the plain codes hold 2023 and the appended-9 codes hold 2022.
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "11021")
            .WriteElementString("Valor", ejercicio)
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "11022")
            .WriteElementString("Valor", "1")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "11023")
            .WriteElementString("Valor", "1")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "110219")
            .WriteElementString("Valor", ejercicio - 1)
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "110229")
            .WriteElementString("Valor", "1")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "110239")
            .WriteElementString("Valor", "1")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "11011")
            .WriteElementString("Valor", ejercicio)
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "11012")
            .WriteElementString("Valor", "12")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "11013")
            .WriteElementString("Valor", "31")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "110119")
            .WriteElementString("Valor", ejercicio - 1)
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "110129")
            .WriteElementString("Valor", "12")
            .WriteEndElement()

            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "110139")
            .WriteElementString("Valor", "31")
            .WriteEndElement()

            ' The last entry is a constant "0". After it, control returns to the caller with the
            ' enclosing element still open.
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "1902")
            .WriteElementString("Valor", "0")
            .WriteEndElement()

        End With

    End Sub
End Module
