' Builds the fixed-width tagged text for model 390 from the tables and text boxes of a
' frmModelo390 form, and writes it to one ISO-8859-1 file in a single Write.
' presentacionTelematica clears the module-level totals and then calls one builder per page. Each
' builder returns a tagged record made of 17-digit cent amounts, blanks and zero fillers. The
' builders share running totals through private module fields: pagina2 accumulates accrued bases
' and cuotas, pagina2bis reads those cuotas, pagina3 accumulates deductible ones, pagina4 combines
' both into restultadoOperaciones, and pagina6 derives the settlement result from it. Because of
' this, the builders must run in the order pagina2, pagina2bis, pagina3, pagina4, pagina6, which
' is not the order in which the pages are written.
Imports System.IO
Imports System.Text

Module modMod390

    ''' <summary>
    ''' Running totals shared by the page builders. They persist for the life of the module, so
    ''' ResetEstado390 must clear them before each presentation or a second run would add onto the
    ''' first. The Devengado pair is filled by pagina2 and the Deducible pair by pagina3.
    ''' </summary>
    Private BaseImponibleOperacionesDevengado As Decimal
    Private cuotasOperacionesDevengado As Decimal
    Private BaseImponibleOperacionesDeducible As Decimal
    Private cuotasOperacionesDeducible As Decimal
    ''' <summary>
    ''' Set by pagina4 as the rounded sum of the accrued and deductible cuotas, and read by pagina6.
    ''' Until pagina4 runs it holds the zero left by ResetEstado390.
    ''' </summary>
    Private restultadoOperaciones As Decimal

    ''' <summary>
    ''' resultadoLiquidacion is derived in pagina6 as restultadoOperaciones minus casilla97.
    ''' totalVolumenOperaciones is summed in pagina6 from five operation tables; both are used only
    ''' within that page.
    ''' </summary>
    Private resultadoLiquidacion As Decimal
    Private totalVolumenOperaciones As Decimal

    ''' <summary>
    ''' Zeroes every shared total. presentacionTelematica calls this first, because every builder
    ''' adds to these fields with += or -= rather than assigning them.
    ''' </summary>
    Private Sub ResetEstado390()
        BaseImponibleOperacionesDevengado = 0
        cuotasOperacionesDevengado = 0
        BaseImponibleOperacionesDeducible = 0
        cuotasOperacionesDeducible = 0
        restultadoOperaciones = 0
        resultadoLiquidacion = 0
        totalVolumenOperaciones = 0
    End Sub


    ''' <summary>
    ''' Converts an amount to whole cents for the fixed-width fields. Math.Abs drops the sign before
    ''' scaling, and halves round away from zero: -12.345 becomes 1234.5 and then 1235. Nothing and
    ''' DBNull yield 0, and a value that CDec cannot convert raises an exception.
    ''' </summary>
    Private Function ToCents(valor As Object) As Long
        If valor Is Nothing OrElse IsDBNull(valor) Then Return 0
        Return CLng(Math.Round(Math.Abs(CDec(valor)) * 100D, 0, MidpointRounding.AwayFromZero))
    End Function

    ''' <summary>
    ''' Formats an amount as an unsigned cent count, zero-padded on the left to exactly longitud
    ''' characters. With 17, the amount 1234.5 gives 123450 cents and so 00000000000123450. A cent
    ''' count longer than the field keeps only its rightmost digits. Because ToCents drops the sign,
    ''' a negative amount prints the same as a positive one.
    ''' </summary>
    Private Function CampoImporte(valor As Object, longitud As Integer) As String
        Dim c As Long = ToCents(valor)
        Dim s As String = c.ToString("0")
        If s.Length > longitud Then s = s.Substring(s.Length - longitud, longitud)
        Return s.PadLeft(longitud, "0"c)
    End Function

    ' Campo negativo con prefijo 'N' + parte numérica sin signo (longitud total)
    Private Function CampoImporteN(valor As Decimal, longitudTotal As Integer) As String
        ' One character of the width goes to the leading N, so with 17 the digits take 16
        ' positions. Unlike CampoImporte, nothing is cut, so more than 16 digits make the field
        ' longer. The N is written whatever the sign: -25.5 and 25.5 both give N0000000000002550.
        Dim numCaracteres As Integer = longitudTotal - 1
        Dim c As Long = CLng(Math.Round(Math.Abs(valor) * 100D, 0, MidpointRounding.AwayFromZero))
        Dim s As String = c.ToString("0")
        Return "N" & s.PadLeft(numCaracteres, "0"c)
    End Function


    ''' <summary>
    ''' Rounds to two decimals with halves away from zero, so 2.345 becomes 2.35 and -2.345 becomes
    ''' -2.35. Every per-rate cuota goes through this before it is added to a total, so totals are
    ''' sums of already-rounded cuotas.
    ''' </summary>
    Private Function Round2(x As Decimal) As Decimal
        Return Math.Round(x, 2, MidpointRounding.AwayFromZero)
    End Function

    ''' <summary>
    ''' Entry point: builds every page and writes them to rutaFichero, replacing any existing file,
    ''' since append is False. periodicidad is used only by pagina1. The function returns True
    ''' whenever it completes, and an exception from any builder or from the write propagates. The
    ''' writer is created before the pages are built, so a builder that throws leaves an empty file.
    ''' </summary>
    Friend Function presentacionTelematica(rutaFichero As String, frmModelo As frmModelo390, periodicidad As String) As Boolean
        ' Must come first, because every builder below only adds to the shared totals.
        ResetEstado390()
        ' ISO-8859-1 stores each character, including accented letters and Ñ, in one byte, so
        ' character counts in the layout equal byte counts in the file.
        Dim iso As Encoding = Encoding.GetEncoding("ISO-8859-1")
        Using sw As New StreamWriter(rutaFichero, False, iso)
            ' This call order matters: pagina2 must precede pagina2bis and pagina4, pagina3 must
            ' precede pagina4, and pagina4 must precede pagina6. Trim does not change any page,
            ' since each starts with '<' and ends with '>'. An empty result from pagina2 or
            ' pagina2bis stays empty and so leaves that page out of the file.
            Dim _pagina0 As String = pagina0(frmModelo).Trim
            Dim _pagina1 As String = pagina1(frmModelo, periodicidad).Trim
            Dim _pagina2 As String = pagina2(frmModelo).Trim
            Dim _pagina2bis As String = pagina2bis(frmModelo).Trim
            ' The closing tag is built here but written last, after all other pages.
            Dim _pagina0pos15 As String = pagina0pos15(frmModelo).Trim
            Dim _pagina3 As String = pagina3(frmModelo).Trim
            Dim _pagina4 As String = pagina4(frmModelo).Trim
            Dim _pagina6 As String = pagina6(frmModelo).Trim
            Dim _pagina7 As String = pagina7(frmModelo).Trim

            ' All pages go out in one Write, with no separators or line breaks. The order of this
            ' concatenation is the file layout, and pagina0pos15 closes the record that pagina0
            ' opened.
            sw.Write(_pagina0 + _pagina1 + _pagina2 + _pagina2bis + _pagina3 + _pagina4 + _pagina6 + _pagina7 + _pagina0pos15)

        End Using
        Return True
    End Function

    ''' <summary>
    ''' Builds page 7. It writes one blank and the base from tbAdquisicionesinterioresexentas in the
    ''' first amount field; every other position is a fixed zero or blank filler. The base is not
    ''' negated here, but CampoImporte prints the absolute value either way. This page reads no
    ''' shared totals and sets none.
    ''' </summary>
    Private Function pagina7(frmModelo As frmModelo390) As String
        Dim cadenaPresentacion As String = "<T39007000>"

        cadenaPresentacion += " "

        Dim tb = frmModelo.tbAdquisicionesinterioresexentas
        ' The AndAlso test avoids indexing an empty table and converting a DBNull. Only the first
        ' row is used.
        If tb.Rows.Count > 0 AndAlso Not IsDBNull(tb.Rows(0).Item("base")) Then
            ' The Object cell is converted to Decimal implicitly, so a non-numeric value raises an
            ' exception here.
            Dim Basetotal As Decimal = tb.Rows(0).Item("base")
            cadenaPresentacion += CampoImporte(Basetotal, 17)
        Else
            cadenaPresentacion += New String("0", 17)
        End If

        ' Ten more zero amount fields follow the base before the first blank group.
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        ' From here, five identical 83-character groups follow. Each holds 40 blanks, 3 blanks,
        ' two zero amounts, one blank and a five-digit zero field, all left empty by this code.
        cadenaPresentacion += New String(" ", 40)
        cadenaPresentacion += New String(" ", 3)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += " "
        cadenaPresentacion += New String("0", 5)
        cadenaPresentacion += New String(" ", 40)
        cadenaPresentacion += New String(" ", 3)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += " "
        cadenaPresentacion += New String("0", 5)
        cadenaPresentacion += New String(" ", 40)
        cadenaPresentacion += New String(" ", 3)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += " "
        cadenaPresentacion += New String("0", 5)
        cadenaPresentacion += New String(" ", 40)
        cadenaPresentacion += New String(" ", 3)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += " "
        cadenaPresentacion += New String("0", 5)
        cadenaPresentacion += New String(" ", 40)
        cadenaPresentacion += New String(" ", 3)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += " "
        cadenaPresentacion += New String("0", 5)
        ' 150 trailing blanks sit inside the closing tag, as on the other amount pages, so the
        ' Trim in presentacionTelematica cannot remove them.
        cadenaPresentacion += New String(" ", 150)
        cadenaPresentacion += "</T39007000>"

        Return cadenaPresentacion
    End Function

    ''' <summary>
    ''' Builds page 6 from the operations result, the prior-year compensation, quarterly results,
    ''' casillas 72 and 73 and the operation volume tables. It needs restultadoOperaciones from
    ''' pagina4. It also computes resultadoLiquidacion and totalVolumenOperaciones while writing.
    ''' </summary>
    Private Function pagina6(frmModelo As frmModelo390) As String
        ' Starts from the operations result. casilla97 is subtracted from this copy, so casilla 70
        ' and casilla 98 can show different amounts.
        resultadoLiquidacion = restultadoOperaciones

        Dim cadenaPresentacion As String = "<T39006000>"
        cadenaPresentacion += " "
        cadenaPresentacion += New String("0", 17)

        Dim tb As DataTable

        '--- Casilla 70	17	0	Suma resultados 
        If restultadoOperaciones > 0 Then
            ' Only a strictly positive result uses the unsigned form. Zero falls to the Else
            ' branch and gets the N prefix: 0 gives N0000000000000000, and -126.4 gives
            ' N0000000000012640.
            cadenaPresentacion += CampoImporte(restultadoOperaciones, 17)
        Else
            cadenaPresentacion += CampoImporteN(restultadoOperaciones, 17)
        End If
        cadenaPresentacion += New String("0", 17)

        '--- Casilla 97	17	0 | Blanco	Compensación Base negativa de años anteriores Importe 
        tb = frmModelo.tbCompemsacionAnoAnterior

        ' Only the first row is read. casilla97 must hold a value, because CDec on DBNull raises
        ' InvalidCastException. Example: a result of 500 with casilla97 of 200 leaves
        ' resultadoLiquidacion at 300.
        If tb.Rows.Count > 0 Then
            Dim basecompemsar As Decimal = CDec(tb.Rows(0).Item("casilla97"))
            resultadoLiquidacion -= basecompemsar
            cadenaPresentacion += CampoImporte(basecompemsar, 17)
        Else
            cadenaPresentacion += New String("0", 17)
        End If


        '--- Casilla 98	17	0	-	Resultado de la liquidación
        If resultadoLiquidacion > 0 Then
            ' Same sign rule as casilla 70, applied after the compensation. 300 gives
            ' 00000000000030000, while 100 compensated by 250 gives -150 and so N0000000000015000.
            cadenaPresentacion += CampoImporte(resultadoLiquidacion, 17)
        Else
            cadenaPresentacion += CampoImporteN(resultadoLiquidacion, 17)
        End If


        '--- Casilla 500	5
        cadenaPresentacion += New String("0", 5)
        '--- Casilla 110	5
        cadenaPresentacion += New String("0", 5)
        '--- Casilla 501	5
        cadenaPresentacion += New String("0", 5)
        '--- Casilla 502	5
        cadenaPresentacion += New String("0", 5)
        '--- Casilla 503	5
        cadenaPresentacion += New String("0", 5)
        ' Six zero amount fields precede the total of quarterly results.
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)

        tb = frmModelo.tbTotalResultadosIngresarTrimestres
        ' Reads resultados from the first row and prints it unsigned. An empty table or a DBNull
        ' cell writes zeros instead.
        If tb.Rows.Count > 0 AndAlso Not IsDBNull(tb.Rows(0).Item("resultados")) Then
            Dim totalResultados As Decimal = CDec(tb.Rows(0).Item("resultados"))
            cadenaPresentacion += CampoImporte(totalResultados, 17)
        Else
            cadenaPresentacion += New String("0", 17)
        End If

        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)

        '--- Casilla 72	17	0	-	Trimestre pendientes
        '--- Casilla 73	17	0	-	Trimestres anteriores
        tb = frmModelo.tbCompemsarDevolverUltimoPeriodo
        ' Casillas 72 and 73 exclude each other: Select Case True takes the first Case that holds,
        ' so if both are nonzero only casilla72 is written and 73 goes out as zeros. Example: 72 =
        ' 0 and 73 = 150 gives a zero field followed by 00000000000015000. casilla72 is always
        ' converted and casilla73 only when 72 is zero; either conversion raises on DBNull.
        If tb.Rows.Count > 0 Then
            Select Case True
                Case CDec(tb.Rows(0).Item("casilla72")) <> 0
                    Dim CasillaCompensacion As Decimal = CDec(tb.Rows(0).Item("casilla72"))
                    cadenaPresentacion += CampoImporte(CasillaCompensacion, 17)
                    cadenaPresentacion += New String("0", 17)
                Case CDec(tb.Rows(0).Item("casilla73")) <> 0
                    cadenaPresentacion += New String("0", 17)
                    Dim CasillaDevolucion As Decimal = CDec(tb.Rows(0).Item("casilla73"))
                    cadenaPresentacion += CampoImporte(CasillaDevolucion, 17)
                Case Else
                    cadenaPresentacion += New String("0", 17)
                    cadenaPresentacion += New String("0", 17)
            End Select
        Else
            ' With no row, both fields are zeros.
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If


        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)


        '--- Casilla 96	17	0	regimen general
        tb = frmModelo.tbTotalOperacionesRegimenGeneral

        ' Each volume table contributes the base of its first row with the sign flipped, both to
        ' its own field and to totalVolumenOperaciones. An empty table or a DBNull base
        ' contributes nothing and writes zeros.
        If tb.Rows.Count > 0 AndAlso Not IsDBNull(tb.Rows(0).Item("base")) Then
            Dim Basetotal As Decimal = -CDec(tb.Rows(0).Item("base"))
            ' The total is accumulated with signs, so a table whose stored base has the opposite
            ' sign to the others lowers the total, even though its own field prints as a positive
            ' amount.
            totalVolumenOperaciones += Basetotal
            cadenaPresentacion += CampoImporte(Basetotal, 17)
        Else
            cadenaPresentacion += New String("0", 17)
        End If

        ' A zero field separates this base from the next table's base.
        cadenaPresentacion += New String("0", 17)

        tb = frmModelo.tbEntregasIntracomunitariasExentas
        If tb.Rows.Count > 0 AndAlso Not IsDBNull(tb.Rows(0).Item("base")) Then
            Dim Basetotal As Decimal = -CDec(tb.Rows(0).Item("base"))
            totalVolumenOperaciones += Basetotal
            cadenaPresentacion += CampoImporte(Basetotal, 17)
        Else
            cadenaPresentacion += New String("0", 17)
        End If


        ' Same flip-and-accumulate pattern, here for the exports table.
        tb = frmModelo.tbExportacionesyotrasoperacionesexentasconderechoadeducción

        If tb.Rows.Count > 0 AndAlso Not IsDBNull(tb.Rows(0).Item("base")) Then
            Dim Basetotal As Decimal = -CDec(tb.Rows(0).Item("base"))
            totalVolumenOperaciones += Basetotal
            cadenaPresentacion += CampoImporte(Basetotal, 17)
        Else
            cadenaPresentacion += New String("0", 17)
        End If


        tb = frmModelo.tbOperacionesexentassinderechoadeduccion
        If tb.Rows.Count > 0 AndAlso Not IsDBNull(tb.Rows(0).Item("base")) Then
            Dim Basetotal As Decimal = -CDec(tb.Rows(0).Item("base"))
            totalVolumenOperaciones += Basetotal
            cadenaPresentacion += CampoImporte(Basetotal, 17)
        Else
            cadenaPresentacion += New String("0", 17)
        End If

        cadenaPresentacion += New String("0", 17)

        ' Last of the five tables that feed the volume total.
        tb = frmModelo.tbOperacionesnosujetasporreglasdelocalizacionoconinversiondelsujetopasivo
        If tb.Rows.Count > 0 AndAlso Not IsDBNull(tb.Rows(0).Item("base")) Then
            Dim Basetotal As Decimal = -CDec(tb.Rows(0).Item("base"))
            totalVolumenOperaciones += Basetotal
            cadenaPresentacion += CampoImporte(Basetotal, 17)
        Else
            cadenaPresentacion += New String("0", 17)
        End If

        ' Ten zero fields precede the volume total.
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)

        ' Written as the absolute value of the signed sum. Example: stored bases of -10000 and
        ' -2000 become 10000 and 2000, so the field reads 00000000001200000.
        cadenaPresentacion += CampoImporte(totalVolumenOperaciones, 17)

        cadenaPresentacion += New String(" ", 150)
        cadenaPresentacion += "</T39006000>"
        Return cadenaPresentacion
    End Function

    ''' <summary>
    ''' Builds page 4: 38 zero amount fields, then the deductible cuota total from pagina3, then the
    ''' operations result. It must run after pagina2 and pagina3, because it sets
    ''' restultadoOperaciones from their totals for pagina6.
    ''' </summary>
    Private Function pagina4(frmModelo As frmModelo390) As String
        Dim cadenaPresentacion As String = "<T39004000>"

        cadenaPresentacion += " "
        ' Nineteen passes of two fields each give 38 zero fields of 17 characters.
        For i = 1 To 19
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        Next


        ' Printed as an absolute value, so the sign that the sum below depends on does not show in
        ' this field.
        cadenaPresentacion += CampoImporte(cuotasOperacionesDeducible, 17)

        ' The two totals are added, not subtracted. Every block in pagina2 and pagina3 negates its
        ' stored base before deriving the cuota, so whether deductible cuotas lower the result
        ' depends on the sign each table stores. Example: accrued 210.00 and deductible -84.00
        ' give 126.00; accrued 50.00 and deductible -80.00 give -30.00.
        restultadoOperaciones = Round2(cuotasOperacionesDevengado + cuotasOperacionesDeducible)

        ' Same rule as on page 6: only a positive result is written unsigned. -30.00 becomes
        ' N0000000000003000, and zero also takes the N form.
        If restultadoOperaciones > 0 Then
            cadenaPresentacion += CampoImporte(restultadoOperaciones, 17)
        Else
            cadenaPresentacion += CampoImporteN(restultadoOperaciones, 17)
        End If


        cadenaPresentacion += New String(" ", 150)
        cadenaPresentacion += "</T39004000>"
        Return cadenaPresentacion
    End Function

    ''' <summary>
    ''' Builds page 3 from four tables of supported tax, each broken down by rates 2, 4, 5, 7.5, 10
    ''' and 21, except that the third block stops at 10. For each rate it writes a base and cuota
    ''' pair, or two zero fields, and each table closes with a subtotal pair. The first three
    ''' subtotals are added to the deductible totals and the fourth is subtracted, which leaves
    ''' cuotasOperacionesDeducible ready for pagina4.
    ''' </summary>
    Private Function pagina3(frmModelo As frmModelo390) As String
        ' Per-table accumulators. They are locals, so they start at zero on every call.
        Dim bienesCorrientesBaseImponibleCompras, bienesCorrientesBaseImponibleCuotas As Decimal
        bienesCorrientesBaseImponibleCompras = 0
        bienesCorrientesBaseImponibleCuotas = 0

        Dim bienesInversionBaseImponibleCompras, bienesInversionBaseImponibleCuotas As Decimal
        bienesInversionBaseImponibleCompras = 0
        bienesInversionBaseImponibleCuotas = 0

        Dim bienesCorrientesIntracomunitariasBaseImponibleCompras, bienesCorrientesIntracomunitariasBaseImponibleCuotas As Decimal
        bienesCorrientesIntracomunitariasBaseImponibleCompras = 0
        bienesCorrientesIntracomunitariasBaseImponibleCuotas = 0

        Dim ImportaciBaseImponibleCompras, ImportaciBaseImponibleCuotas As Decimal
        ImportaciBaseImponibleCompras = 0
        ImportaciBaseImponibleCuotas = 0


        Dim cadenaPresentacion As String = "<T39003000>"

        cadenaPresentacion += " "

        Dim tbIvaSoportado As DataTable = frmModelo.tbIvaSoportado


        ' DataTable.Select compares the iva column with the numeric literal by value. Only row 0
        ' of the matches is read, so further rows with the same rate reach neither the file nor
        ' the totals.
        Dim drBienesCorrientesIva2() As DataRow = tbIvaSoportado.Select("iva = 2")
        If drBienesCorrientesIva2.Length > 0 Then

            ' The stored base is negated, and GetDecimal turns DBNull into 0. Example: a stored
            ' base of -1000 at iva 21 gives a base of 1000 and a cuota of Round2(1000 * 21 / 100)
            ' = 210.00.
            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drBienesCorrientesIva2(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drBienesCorrientesIva2(0), "iva")
            ' The cuota is computed from the base and the row's own iva value rather than read
            ' from a cuota column, and it is rounded before it joins the subtotal.
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            bienesCorrientesBaseImponibleCompras += bienesCorrientesBaseImponible
            bienesCorrientesBaseImponibleCuotas += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)

        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        Dim drBienesCorrientesIva4() As DataRow = tbIvaSoportado.Select("iva = 4")
        If drBienesCorrientesIva4.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drBienesCorrientesIva4(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drBienesCorrientesIva4(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            bienesCorrientesBaseImponibleCompras += bienesCorrientesBaseImponible
            bienesCorrientesBaseImponibleCuotas += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)

        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        Dim drBienesCorrientesIva5() As DataRow = tbIvaSoportado.Select("iva = 5")
        If drBienesCorrientesIva5.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drBienesCorrientesIva5(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drBienesCorrientesIva5(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            bienesCorrientesBaseImponibleCompras += bienesCorrientesBaseImponible
            bienesCorrientesBaseImponibleCuotas += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)

        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        ' The filter parses 7.5 with a period as the decimal separator, whatever the current
        ' culture. Example: a base of 333.33 gives 333.33 * 7.5 / 100 = 24.99975, which rounds to
        ' 25.00.
        Dim drBienesCorrientesIva75() As DataRow = tbIvaSoportado.Select("iva = 7.5")
        If drBienesCorrientesIva75.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drBienesCorrientesIva75(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drBienesCorrientesIva75(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            bienesCorrientesBaseImponibleCompras += bienesCorrientesBaseImponible
            bienesCorrientesBaseImponibleCuotas += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)

        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        Dim drBienesCorrientesIva10() As DataRow = tbIvaSoportado.Select("iva = 10")
        If drBienesCorrientesIva10.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drBienesCorrientesIva10(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drBienesCorrientesIva10(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            bienesCorrientesBaseImponibleCompras += bienesCorrientesBaseImponible
            bienesCorrientesBaseImponibleCuotas += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)

        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)

        End If

        Dim drBienesCorrientesIva21() As DataRow = tbIvaSoportado.Select("iva = 21")
        If drBienesCorrientesIva21.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drBienesCorrientesIva21(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drBienesCorrientesIva21(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            bienesCorrientesBaseImponibleCompras += bienesCorrientesBaseImponible
            bienesCorrientesBaseImponibleCuotas += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)

        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If


        ' The current-goods subtotal is added to the deductible totals before its pair is written.
        BaseImponibleOperacionesDeducible += bienesCorrientesBaseImponibleCompras
        cuotasOperacionesDeducible += bienesCorrientesBaseImponibleCuotas

        ' The subtotal pair follows the six rate pairs. It prints absolute values, while the
        ' accumulators keep the sign.
        cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponibleCompras, 17)
        cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponibleCuotas, 17)


        ' Fourteen zero fields (i from 20 to 33) lie between this block and the next one.
        For i = 20 To 33
            cadenaPresentacion += New String("0", 17)
        Next

        ' BIENES DE INVERSION 
        Dim tbBienesInversion As DataTable = frmModelo.tbIvaSoportadoBienesInversion

        ' Same per-rate pattern for tbIvaSoportadoBienesInversion. The per-rate locals reuse the
        ' same names, but the sums go into the bienesInversion accumulators.
        Dim drBienesInversionIva2() As DataRow = tbBienesInversion.Select("iva = 2")
        If drBienesInversionIva2.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drBienesInversionIva2(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drBienesInversionIva2(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            bienesInversionBaseImponibleCompras += bienesCorrientesBaseImponible
            bienesInversionBaseImponibleCuotas += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        Dim drBienesInversionIva4() As DataRow = tbBienesInversion.Select("iva = 4")
        If drBienesInversionIva4.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drBienesInversionIva4(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drBienesInversionIva4(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            bienesInversionBaseImponibleCompras += bienesCorrientesBaseImponible
            bienesInversionBaseImponibleCuotas += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        Dim drBienesInversionIva5() As DataRow = tbBienesInversion.Select("iva = 5")
        If drBienesInversionIva5.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drBienesInversionIva5(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drBienesInversionIva5(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            bienesInversionBaseImponibleCompras += bienesCorrientesBaseImponible
            bienesInversionBaseImponibleCuotas += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        Dim drBienesInversionIva75() As DataRow = tbBienesInversion.Select("iva = 7.5")
        If drBienesInversionIva75.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drBienesInversionIva75(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drBienesInversionIva75(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            bienesInversionBaseImponibleCompras += bienesCorrientesBaseImponible
            bienesInversionBaseImponibleCuotas += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If


        Dim drBienesInversionIva10() As DataRow = tbBienesInversion.Select("iva = 10")
        If drBienesInversionIva10.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drBienesInversionIva10(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drBienesInversionIva10(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            bienesInversionBaseImponibleCompras += bienesCorrientesBaseImponible
            bienesInversionBaseImponibleCuotas += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        Dim drBienesInversionIva21() As DataRow = tbBienesInversion.Select("iva = 21")
        If drBienesInversionIva21.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drBienesInversionIva21(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drBienesInversionIva21(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            bienesInversionBaseImponibleCompras += bienesCorrientesBaseImponible
            bienesInversionBaseImponibleCuotas += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If


        ' The investment subtotal is added to the deductible totals.
        BaseImponibleOperacionesDeducible += bienesInversionBaseImponibleCompras
        cuotasOperacionesDeducible += bienesInversionBaseImponibleCuotas

        cadenaPresentacion += CampoImporte(bienesInversionBaseImponibleCompras, 17)
        cadenaPresentacion += CampoImporte(bienesInversionBaseImponibleCuotas, 17)


        'Adquisiciones intracomunitarias de bienes
        Dim tbAdquisicionesIntracomunitariasBienesCorrientes As DataTable = frmModelo.tbAdquisicionesIntracomunitariasBienesInversion

        ' This block reads tbAdquisicionesIntracomunitariasBienesInversion and sums it into the
        ' Intracomunitarias locals. It covers the five rates from 2 to 10, followed by two zero
        ' fields, before its subtotal pair.
        Dim drbienesCorrientesIntracomunitariasIva2() As DataRow = tbAdquisicionesIntracomunitariasBienesCorrientes.Select("iva = 2")
        If drbienesCorrientesIntracomunitariasIva2.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drbienesCorrientesIntracomunitariasIva2(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drbienesCorrientesIntracomunitariasIva2(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            bienesCorrientesIntracomunitariasBaseImponibleCompras += bienesCorrientesBaseImponible
            bienesCorrientesIntracomunitariasBaseImponibleCuotas += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)

        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        Dim drbienesCorrientesIntracomunitariasIva4() As DataRow = tbAdquisicionesIntracomunitariasBienesCorrientes.Select("iva = 4")
        If drbienesCorrientesIntracomunitariasIva4.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drbienesCorrientesIntracomunitariasIva4(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drbienesCorrientesIntracomunitariasIva4(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            bienesCorrientesIntracomunitariasBaseImponibleCompras += bienesCorrientesBaseImponible
            bienesCorrientesIntracomunitariasBaseImponibleCuotas += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)

        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        Dim drbienesCorrientesIntracomunitariasIva5() As DataRow = tbAdquisicionesIntracomunitariasBienesCorrientes.Select("iva = 5")
        If drbienesCorrientesIntracomunitariasIva5.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drbienesCorrientesIntracomunitariasIva5(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drbienesCorrientesIntracomunitariasIva5(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            bienesCorrientesIntracomunitariasBaseImponibleCompras += bienesCorrientesBaseImponible
            bienesCorrientesIntracomunitariasBaseImponibleCuotas += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)

        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        Dim drbienesCorrientesIntracomunitariasIva75() As DataRow = tbAdquisicionesIntracomunitariasBienesCorrientes.Select("iva = 7.5")
        If drbienesCorrientesIntracomunitariasIva75.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drbienesCorrientesIntracomunitariasIva75(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drbienesCorrientesIntracomunitariasIva75(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            bienesCorrientesIntracomunitariasBaseImponibleCompras += bienesCorrientesBaseImponible
            bienesCorrientesIntracomunitariasBaseImponibleCuotas += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)

        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        Dim drbienesCorrientesIntracomunitariasIva10() As DataRow = tbAdquisicionesIntracomunitariasBienesCorrientes.Select("iva = 10")
        If drbienesCorrientesIntracomunitariasIva10.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drbienesCorrientesIntracomunitariasIva10(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drbienesCorrientesIntracomunitariasIva10(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            bienesCorrientesIntracomunitariasBaseImponibleCompras += bienesCorrientesBaseImponible
            bienesCorrientesIntracomunitariasBaseImponibleCuotas += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)

        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        ' Two zero fields end this block's rate run, before its subtotal pair.
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)

        ' Added to the deductible totals, like the two blocks above.
        BaseImponibleOperacionesDeducible += bienesCorrientesIntracomunitariasBaseImponibleCompras
        cuotasOperacionesDeducible += bienesCorrientesIntracomunitariasBaseImponibleCuotas

        cadenaPresentacion += CampoImporte(bienesCorrientesIntracomunitariasBaseImponibleCompras, 17)
        cadenaPresentacion += CampoImporte(bienesCorrientesIntracomunitariasBaseImponibleCuotas, 17)

        ' Twenty-eight zero fields (62 to 89) precede the last block.
        For i = 62 To 89
            cadenaPresentacion += New String("0", 17)
        Next


        ' The last block reads tbAdquisicionesIntracomunitariasBienes, the same table pagina2 uses
        ' for its intra-community accrued block, and totals it in the Importaci accumulators.
        Dim tbImportaciones As DataTable = frmModelo.tbAdquisicionesIntracomunitariasBienes

        Dim drImportacionesIva2() As DataRow = tbImportaciones.Select("iva = 2")
        If drImportacionesIva2.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drImportacionesIva2(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drImportacionesIva2(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            ImportaciBaseImponibleCompras += bienesCorrientesBaseImponible
            ImportaciBaseImponibleCuotas += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        Dim drImportacionesIva4() As DataRow = tbImportaciones.Select("iva = 4")
        If drImportacionesIva4.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drImportacionesIva4(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drImportacionesIva4(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            ImportaciBaseImponibleCompras += bienesCorrientesBaseImponible
            ImportaciBaseImponibleCuotas += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If


        Dim drImportacionesIva5() As DataRow = tbImportaciones.Select("iva = 5")
        If drImportacionesIva5.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drImportacionesIva5(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drImportacionesIva5(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            ImportaciBaseImponibleCompras += bienesCorrientesBaseImponible
            ImportaciBaseImponibleCuotas += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        Dim drImportacionesIva75() As DataRow = tbImportaciones.Select("iva = 7.5")
        If drImportacionesIva75.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drImportacionesIva75(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drImportacionesIva75(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            ImportaciBaseImponibleCompras += bienesCorrientesBaseImponible
            ImportaciBaseImponibleCuotas += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If


        Dim drImportacionesIva10() As DataRow = tbImportaciones.Select("iva = 10")
        If drImportacionesIva10.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drImportacionesIva10(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drImportacionesIva10(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            ImportaciBaseImponibleCompras += bienesCorrientesBaseImponible
            ImportaciBaseImponibleCuotas += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        Dim drImportacionesIva21() As DataRow = tbImportaciones.Select("iva = 21")
        If drImportacionesIva21.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drImportacionesIva21(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drImportacionesIva21(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            ImportaciBaseImponibleCompras += bienesCorrientesBaseImponible
            ImportaciBaseImponibleCuotas += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If


        ' Unlike the three blocks above, this subtotal is subtracted from the deductible totals.
        ' Example: a current-goods cuota total of -210 and an Importaci cuota total of -21 leave
        ' cuotasOperacionesDeducible at -189.
        BaseImponibleOperacionesDeducible -= ImportaciBaseImponibleCompras
        cuotasOperacionesDeducible -= ImportaciBaseImponibleCuotas


        ' Printed unsigned, so the subtraction above does not show in the field.
        cadenaPresentacion += CampoImporte(ImportaciBaseImponibleCompras, 17)
        cadenaPresentacion += CampoImporte(ImportaciBaseImponibleCuotas, 17)


        cadenaPresentacion += New String(" ", 150)
        cadenaPresentacion += "</T39003000>"
        Return cadenaPresentacion
    End Function

    ''' <summary>
    ''' Builds page 2 bis: twenty zero fields followed by the accrued cuota total left by pagina2,
    ''' so it must run after pagina2. The page comes back empty, and is left out of the file, when
    ''' that total is exactly zero.
    ''' </summary>
    Private Function pagina2bis(frmModelo As frmModelo390) As String
        Dim cabecera As Boolean = False
        Dim cadenaPresentacion As String = "<T39002B00>"

        cadenaPresentacion += " "

        cadenaPresentacion += New String("0", 17) ' Casilla 109	17	 	Blanco	Sin tratamiento
        cadenaPresentacion += New String("0", 17) ' Casilla 110	17	 	Blanco	Sin tratamiento
        cadenaPresentacion += New String("0", 17) ' Casilla 111	17	 	Blanco	Sin tratamiento
        cadenaPresentacion += New String("0", 17) ' Casilla 112	17	 	Blanco	Sin tratamiento
        cadenaPresentacion += New String("0", 17) ' Casilla 113	17	 	Blanco	Sin tratamiento
        cadenaPresentacion += New String("0", 17) ' Casilla 114	17	 	Blanco	Sin tratamiento
        cadenaPresentacion += New String("0", 17) ' Casilla 115	17	 	Blanco	Sin tratamiento
        cadenaPresentacion += New String("0", 17) ' Casilla 116	17	 	Blanco	Sin tratamiento
        cadenaPresentacion += New String("0", 17) ' Casilla 117	17	 	Blanco	Sin tratamiento
        cadenaPresentacion += New String("0", 17) ' Casilla 118	17	 	Blanco	Sin tratamiento
        cadenaPresentacion += New String("0", 17) ' Casilla 119	17	 	Blanco	Sin tratamiento
        cadenaPresentacion += New String("0", 17) ' Casilla 120	17	 	Blanco	Sin tratamiento
        cadenaPresentacion += New String("0", 17) ' Casilla 121	17	 	Blanco	Sin tratamiento
        cadenaPresentacion += New String("0", 17) ' Casilla 122	17	 	Blanco	Sin tratamiento
        cadenaPresentacion += New String("0", 17) ' Casilla 123	17	 	Blanco	Sin tratamiento
        cadenaPresentacion += New String("0", 17) ' Casilla 124	17	 	Blanco	Sin tratamiento
        cadenaPresentacion += New String("0", 17) ' Casilla 125	17	 	Blanco	Sin tratamiento
        cadenaPresentacion += New String("0", 17) ' Casilla 126	17	 	Blanco	Sin tratamiento
        cadenaPresentacion += New String("0", 17) ' Casilla 127	17	 	Blanco	Sin tratamiento
        cadenaPresentacion += New String("0", 17) ' Casilla 128	17	 	Blanco	Sin tratamiento


        ' cabecera is set only by this test. A total that nets to zero, for example 210 accrued
        ' less a 210 modification, also drops the page.
        If cuotasOperacionesDevengado <> 0 Then
            cabecera = True
        End If
        ' Absolute value, so a negative accrued total prints the same as a positive one.
        cadenaPresentacion += CampoImporte((cuotasOperacionesDevengado), 17)

        cadenaPresentacion += New String(" ", 150) 'Blanco
        cadenaPresentacion += "</T39002B00>"
        If cabecera = False Then
            cadenaPresentacion = ""
        End If
        Return cadenaPresentacion
    End Function


    ''' <summary>
    ''' Reads a column as Decimal, returning 0 for a Nothing row or a DBNull cell. dr(col) raises
    ''' for an unknown column, and Convert.ToDecimal raises for a non-numeric value.
    ''' </summary>
    Private Function GetDecimal(dr As DataRow, col As String) As Decimal
        If dr Is Nothing OrElse IsDBNull(dr(col)) Then Return 0D
        Return Convert.ToDecimal(dr(col))
    End Function

    ''' <summary>
    ''' Builds page 2, the accrued side, from five tables. tbIvaRepercutido and the intra-community
    ''' goods and services tables are each broken down by rates 0, 2, 4, 5, 7.5, 10 and 21.
    ''' Operations with the recipient as taxpayer go into one summed pair, and base modifications
    ''' into one pair with the N prefix. Every amount also feeds the shared accrued totals, which
    ''' close the page and are read later by pagina2bis and pagina4. If none of the five tables has
    ''' rows, the page is returned empty.
    ''' </summary>
    Private Function pagina2(frmModelo As frmModelo390) As String
        Dim cabecera As Boolean = False
        Dim cadenaPresentacion As String = "<T39002000>"

        cadenaPresentacion += " "


        Dim tbIvaRepercutido As DataTable = frmModelo.tbIvaRepercutido
        ' cabecera becomes True as soon as any source table has rows. A table whose rows all carry
        ' rates outside the listed ones still causes the page to be written, with zero fields.
        If tbIvaRepercutido.Rows.Count > 0 Then
            cabecera = True
        End If
        ' Rate 0 contributes only a base: its cuota field is always zeros and the cuota total is
        ' untouched.
        Dim drBienesCorrientesIva0() As DataRow = tbIvaRepercutido.Select("iva = 0")
        If drBienesCorrientesIva0.Length > 0 Then
            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drBienesCorrientesIva0(0), "base")
            BaseImponibleOperacionesDevengado += bienesCorrientesBaseImponible
            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += New String("0", 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        Dim drBienesCorrientesIva2() As DataRow = tbIvaRepercutido.Select("iva = 2")
        If drBienesCorrientesIva2.Length > 0 Then

            ' The stored base is negated and the cuota is derived from it at the row's rate.
            ' Example: a stored base of -200 at iva 2 gives 200 and 4.00.
            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drBienesCorrientesIva2(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drBienesCorrientesIva2(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            BaseImponibleOperacionesDevengado += bienesCorrientesBaseImponible
            cuotasOperacionesDevengado += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        Dim drBienesCorrientesIva4() As DataRow = tbIvaRepercutido.Select("iva = 4")
        If drBienesCorrientesIva4.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drBienesCorrientesIva4(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drBienesCorrientesIva4(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            BaseImponibleOperacionesDevengado += bienesCorrientesBaseImponible
            cuotasOperacionesDevengado += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        Dim drBienesCorrientesIva5() As DataRow = tbIvaRepercutido.Select("iva = 5")
        If drBienesCorrientesIva5.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drBienesCorrientesIva5(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drBienesCorrientesIva5(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            BaseImponibleOperacionesDevengado += bienesCorrientesBaseImponible
            cuotasOperacionesDevengado += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        Dim drBienesCorrientesIva75() As DataRow = tbIvaRepercutido.Select("iva = 7.5")
        If drBienesCorrientesIva75.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drBienesCorrientesIva75(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drBienesCorrientesIva75(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            BaseImponibleOperacionesDevengado += bienesCorrientesBaseImponible
            cuotasOperacionesDevengado += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        Dim drBienesCorrientesIva10() As DataRow = tbIvaRepercutido.Select("iva = 10")
        If drBienesCorrientesIva10.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drBienesCorrientesIva10(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drBienesCorrientesIva10(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            BaseImponibleOperacionesDevengado += bienesCorrientesBaseImponible
            cuotasOperacionesDevengado += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        Dim drBienesCorrientesIva21() As DataRow = tbIvaRepercutido.Select("iva = 21")
        If drBienesCorrientesIva21.Length > 0 Then

            Dim bienesCorrientesBaseImponible As Decimal = -GetDecimal(drBienesCorrientesIva21(0), "base")
            Dim bienesCorrientesIva As Decimal = GetDecimal(drBienesCorrientesIva21(0), "iva")
            Dim bienesCorrientesCuotas As Decimal = Round2((bienesCorrientesBaseImponible * bienesCorrientesIva) / 100D)
            BaseImponibleOperacionesDevengado += bienesCorrientesBaseImponible
            cuotasOperacionesDevengado += bienesCorrientesCuotas

            cadenaPresentacion += CampoImporte(bienesCorrientesBaseImponible, 17)
            cadenaPresentacion += CampoImporte(bienesCorrientesCuotas, 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        ' Forty-four zero fields (20 to 63) separate the domestic rates from the intra-community
        ' goods block.
        For i = 20 To 63
            cadenaPresentacion += New String("0", 17)
        Next

        Dim tbIntraComunitaribeninrent As DataTable = frmModelo.tbAdquisicionesIntracomunitariasBienes
        ' This table also feeds the last block of pagina3, where its totals are subtracted on the
        ' deductible side.
        If tbIntraComunitaribeninrent.Rows.Count > 0 Then
            cabecera = True
        End If

        ' Same rate-0 rule as above: base only, zero cuota field.
        Dim drIntraBienesInversionIva0() As DataRow = tbIntraComunitaribeninrent.Select("iva = 0")
        If drIntraBienesInversionIva0.Length > 0 Then
            Dim cInversionBaseImponible As Decimal = -GetDecimal(drIntraBienesInversionIva0(0), "base")
            BaseImponibleOperacionesDevengado += cInversionBaseImponible
            cadenaPresentacion += CampoImporte(cInversionBaseImponible, 17)
            cadenaPresentacion += New String("0", 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If


        Dim drIntraBienesInversionIva2() As DataRow = tbIntraComunitaribeninrent.Select("iva = 2")
        If drIntraBienesInversionIva2.Length > 0 Then

            Dim cInversionBaseImponible As Decimal = -GetDecimal(drIntraBienesInversionIva2(0), "base")
            Dim cInversionIva As Decimal = GetDecimal(drIntraBienesInversionIva2(0), "iva")
            Dim cInversionCuotas As Decimal = Round2((cInversionBaseImponible * cInversionIva) / 100D)
            BaseImponibleOperacionesDevengado += cInversionBaseImponible
            cuotasOperacionesDevengado += cInversionCuotas

            cadenaPresentacion += CampoImporte(cInversionBaseImponible, 17)
            cadenaPresentacion += CampoImporte(cInversionCuotas, 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If


        Dim drIntraBienesInversionIva4() As DataRow = tbIntraComunitaribeninrent.Select("iva = 4")
        If drIntraBienesInversionIva4.Length > 0 Then

            Dim cInversionBaseImponible As Decimal = -GetDecimal(drIntraBienesInversionIva4(0), "base")
            Dim cInversionIva As Decimal = GetDecimal(drIntraBienesInversionIva4(0), "iva")
            Dim cInversionCuotas As Decimal = Round2((cInversionBaseImponible * cInversionIva) / 100D)
            BaseImponibleOperacionesDevengado += cInversionBaseImponible
            cuotasOperacionesDevengado += cInversionCuotas

            cadenaPresentacion += CampoImporte(cInversionBaseImponible, 17)
            cadenaPresentacion += CampoImporte(cInversionCuotas, 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        Dim drIntraBienesInversionIva5() As DataRow = tbIntraComunitaribeninrent.Select("iva = 5")
        If drIntraBienesInversionIva5.Length > 0 Then

            Dim cInversionBaseImponible As Decimal = -GetDecimal(drIntraBienesInversionIva5(0), "base")
            Dim cInversionIva As Decimal = GetDecimal(drIntraBienesInversionIva5(0), "iva")
            Dim cInversionCuotas As Decimal = Round2((cInversionBaseImponible * cInversionIva) / 100D)
            BaseImponibleOperacionesDevengado += cInversionBaseImponible
            cuotasOperacionesDevengado += cInversionCuotas

            cadenaPresentacion += CampoImporte(cInversionBaseImponible, 17)
            cadenaPresentacion += CampoImporte(cInversionCuotas, 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If


        Dim drIntraBienesInversionIva75() As DataRow = tbIntraComunitaribeninrent.Select("iva = 7.5")
        If drIntraBienesInversionIva75.Length > 0 Then

            Dim cInversionBaseImponible As Decimal = -GetDecimal(drIntraBienesInversionIva75(0), "base")
            Dim cInversionIva As Decimal = GetDecimal(drIntraBienesInversionIva75(0), "iva")
            Dim cInversionCuotas As Decimal = Round2((cInversionBaseImponible * cInversionIva) / 100D)
            BaseImponibleOperacionesDevengado += cInversionBaseImponible
            cuotasOperacionesDevengado += cInversionCuotas

            cadenaPresentacion += CampoImporte(cInversionBaseImponible, 17)
            cadenaPresentacion += CampoImporte(cInversionCuotas, 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If


        Dim drIntraBienesInversionIva10() As DataRow = tbIntraComunitaribeninrent.Select("iva = 10")
        If drIntraBienesInversionIva10.Length > 0 Then

            Dim cInversionBaseImponible As Decimal = -GetDecimal(drIntraBienesInversionIva10(0), "base")
            Dim cInversionIva As Decimal = GetDecimal(drIntraBienesInversionIva10(0), "iva")
            Dim cInversionCuotas As Decimal = Round2((cInversionBaseImponible * cInversionIva) / 100D)
            BaseImponibleOperacionesDevengado += cInversionBaseImponible
            cuotasOperacionesDevengado += cInversionCuotas

            cadenaPresentacion += CampoImporte(cInversionBaseImponible, 17)
            cadenaPresentacion += CampoImporte(cInversionCuotas, 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If


        Dim drIntraBienesInversionIva21() As DataRow = tbIntraComunitaribeninrent.Select("iva = 21")
        If drIntraBienesInversionIva21.Length > 0 Then

            Dim cInversionBaseImponible As Decimal = -GetDecimal(drIntraBienesInversionIva21(0), "base")
            Dim cInversionIva As Decimal = GetDecimal(drIntraBienesInversionIva21(0), "iva")
            Dim cInversionCuotas As Decimal = Round2((cInversionBaseImponible * cInversionIva) / 100D)
            BaseImponibleOperacionesDevengado += cInversionBaseImponible
            cuotasOperacionesDevengado += cInversionCuotas

            cadenaPresentacion += CampoImporte(cInversionBaseImponible, 17)
            cadenaPresentacion += CampoImporte(cInversionCuotas, 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        'Servicios
        '--------------------------------------------------------
        Dim tbIntraServicios As DataTable = frmModelo.tbAdquisicionesIntracomunitariasServicios
        ' Services table. Its rates are handled in a loop below, which produces the same fields
        ' and totals as the unrolled blocks above.
        If tbIntraServicios.Rows.Count > 0 Then
            cabecera = True
        End If

        Dim drServiciosIva0() As DataRow = tbIntraServicios.Select("iva = 0")
        If drServiciosIva0.Length > 0 Then
            Dim servicioBaseImponible As Decimal = -GetDecimal(drServiciosIva0(0), "base")
            BaseImponibleOperacionesDevengado += servicioBaseImponible
            cadenaPresentacion += CampoImporte(servicioBaseImponible, 17)
            cadenaPresentacion += New String("0", 17)
        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)
        End If

        ' The same six rates, in the same field order as the unrolled blocks.
        Dim ivasIntra() As Decimal = {2D, 4D, 5D, 7.5D, 10D, 21D}
        For Each ivaPct In ivasIntra
            ' InvariantCulture renders 7.5 with a period. Under a culture such as es-ES, a plain
            ' ToString would give 7,5, which the filter syntax does not read as 7.5.
            Dim drIva() As DataRow = tbIntraServicios.Select("iva = " & ivaPct.ToString(Globalization.CultureInfo.InvariantCulture))
            If drIva.Length > 0 Then
                Dim baseImp As Decimal = -GetDecimal(drIva(0), "base")
                Dim ivaPorc As Decimal = GetDecimal(drIva(0), "iva")
                Dim cuotas As Decimal = Round2((baseImp * ivaPorc) / 100D)
                BaseImponibleOperacionesDevengado += baseImp
                cuotasOperacionesDevengado += cuotas
                cadenaPresentacion += CampoImporte(baseImp, 17)
                cadenaPresentacion += CampoImporte(cuotas, 17)
            Else
                cadenaPresentacion += New String("0", 17)
                cadenaPresentacion += New String("0", 17)
            End If
        Next
        '--------------------------------------------------------
        'Destinatario como sujeto pasivo 
        Dim tbOtraOperacionIverSujetoPasivo As DataTable = frmModelo.tbOtrasOperacionIverSujetoPasivo
        ' This table feeds one summed pair instead of per-rate pairs.
        If tbOtraOperacionIverSujetoPasivo.Rows.Count > 0 Then
            cabecera = True
        End If
        If tbOtraOperacionIverSujetoPasivo.Rows.Count > 0 Then
            Dim servicioBaseImponible As Decimal = 0D
            Dim servicioCuotas As Decimal = 0D

            ' Each row's base is rebuilt, unrounded, from its absolute cuota and rate as cuota *
            ' 100 / iva. A row with iva 0 adds its cuota but no base. Example: a cuota of -210 at
            ' iva 21 counts as 210 with a base of 1000, and a cuota of 10 at iva 0 adds 10 to the
            ' cuotas only.
            For f As Integer = 0 To tbOtraOperacionIverSujetoPasivo.Rows.Count - 1

                Dim servicioIva As Decimal = GetDecimal(tbOtraOperacionIverSujetoPasivo.Rows(f), "iva")
                Dim servicioCuota As Decimal = Math.Abs(GetDecimal(tbOtraOperacionIverSujetoPasivo.Rows(f), "cuotaIva"))
                Dim servicioBase As Decimal = If(servicioIva = 0D, 0D, (servicioCuota * 100D) / servicioIva)

                servicioBaseImponible += servicioBase
                servicioCuotas += servicioCuota
            Next

            ' With non-negative rates both sums are non-negative, so they raise the accrued
            ' totals.
            BaseImponibleOperacionesDevengado += servicioBaseImponible
            cuotasOperacionesDevengado += servicioCuotas

            cadenaPresentacion += CampoImporte(servicioBaseImponible, 17)
            cadenaPresentacion += CampoImporte(servicioCuotas, 17)


        Else
            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)

        End If


        '--------------------------------------------------------
        Dim tbModificacionBases As DataTable = frmModelo.tbModificacionBases
        If tbModificacionBases.Rows.Count > 0 Then
            cabecera = True
        End If

        If tbModificacionBases.Rows.Count > 0 Then

            Dim modificacionesBaseImponible As Decimal = 0D
            Dim modificacionesCuotas As Decimal = 0D

            ' Each modification contributes its stored base as is, not negated as in the blocks
            ' above, and a per-row cuota Round2(base * iva / 100). Example: a base of 100 at iva
            ' 21 gives 21.00, and a base of -100 gives -21.00.
            For f As Integer = 0 To tbModificacionBases.Rows.Count - 1

                Dim modificacionBase As Decimal = GetDecimal(tbModificacionBases.Rows(f), "base")
                Dim modificacionIva As Decimal = GetDecimal(tbModificacionBases.Rows(f), "iva")

                Dim modificacionCuota As Decimal = Round2(modificacionBase * (modificacionIva / 100D))

                modificacionesBaseImponible += modificacionBase
                modificacionesCuotas += modificacionCuota
            Next

            ' The modification sums are subtracted from the accrued totals: accrued cuotas of 210
            ' with one modification of 21 become 189.
            BaseImponibleOperacionesDevengado -= modificacionesBaseImponible
            cuotasOperacionesDevengado -= modificacionesCuotas

            ' Both fields always take the N prefix and the absolute value, whatever the sign of
            ' the sums. 100 and 21 print as N0000000000010000 and N0000000000002100.
            cadenaPresentacion += CampoImporteN(modificacionesBaseImponible, 17)
            cadenaPresentacion += CampoImporteN(modificacionesCuotas, 17)
        Else

            cadenaPresentacion += New String("0", 17)
            cadenaPresentacion += New String("0", 17)

        End If

        ' Four zero fields precede the page totals.
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)
        cadenaPresentacion += New String("0", 17)

        ' The page totals print as absolute values. The signed values stay in the shared fields
        ' for pagina2bis and pagina4.
        cadenaPresentacion += CampoImporte((BaseImponibleOperacionesDevengado), 17)
        cadenaPresentacion += CampoImporte((cuotasOperacionesDevengado), 17)

        cadenaPresentacion += New String(" ", 150)
        cadenaPresentacion += "</T39002000>"
        ' When no source table had rows, every accumulator touched here is still zero, so dropping
        ' the page loses no amount.
        If cabecera = False Then
            cadenaPresentacion = ""
        End If
        Return cadenaPresentacion
    End Function


    ''' <summary>
    ''' Builds page 1, the identification page. It holds the tax id and name from
    ''' modComunes.RWEMPRESA, the year, period marks and fixed flags, then the activities, then
    ''' three legal representative slots, padded to fixed positions. Those positions are string
    ''' lengths that include the 11-character opening tag. PadRight never shortens a string, so
    ''' over-long content shifts everything after it.
    ''' </summary>
    Private Function pagina1(frmModelo As frmModelo390, periodicidad As String) As String
        Dim cadenaPresentacion As String = "<T39001000>"
        cadenaPresentacion += " " ' blancos
        cadenaPresentacion += " "

        ' The id is written as stored, without padding or cutting; the position arithmetic below
        ' works out when it is 9 characters long.
        Dim cif = modComunes.RWEMPRESA("cif").ToString()
        cadenaPresentacion += cif
        ' razon social
        If TipoCif(cif) = "Persona fisica" Then
            ' When TipoCif reports Persona fisica, the two surnames are joined by a space,
            ' trimmed, upper-cased, and cut or padded to 60; the first name follows, cut or padded
            ' to 20.
            Dim apellidos As String = (RWEMPRESA("apellido1").ToString.Trim + " " + RWEMPRESA("apellido2").ToString.Trim).ToString.Trim.ToUpper
            apellidos = If(apellidos.Length >= 60, apellidos.Substring(0, 60), apellidos.PadRight(60))
            cadenaPresentacion += apellidos
            Dim nombre As String = RWEMPRESA("nombre").ToString.Trim.ToUpper
            nombre = If(nombre.Length >= 20, nombre.Substring(0, 20), nombre.PadRight(20))
            cadenaPresentacion += nombre
        Else
            ' Otherwise, commas and periods are removed before sizing, so ALFA, S.L. becomes ALFA
            ' SL padded to 60. The 20-character first-name slot is then left blank.
            Dim nombre As String = RWEMPRESA("nombre").ToString.Trim.ToUpper
            nombre = nombre.Replace(",", "").Replace(".", "")
            nombre = If(nombre.Length >= 60, nombre.Substring(0, 60), nombre.PadRight(60))
            cadenaPresentacion += nombre
            cadenaPresentacion += New String(" ", 20)
        End If

        ''ejercicio	
        cadenaPresentacion += frmModelo.txtEjercicio.Text
        '' blancos
        cadenaPresentacion += New String(" ", 2)
        ''periodo
        cadenaPresentacion += If(periodicidad = "Trimestral", "0", "1")
        ' Period mark: 0 for Trimestral, 1 for any other periodicidad. A fixed 0 follows it.
        cadenaPresentacion += "0"

        ''Blancos
        cadenaPresentacion += New String(" ", 7)

        ' Three fixed zero marks, written regardless of the form's data.
        cadenaPresentacion += "0"
        cadenaPresentacion += "0"
        cadenaPresentacion += "0"

        ' blancos
        cadenaPresentacion += New String(" ", 9)


        ' Presentación modelo 420 telemática	Marcar X	2	-	Blanco
        cadenaPresentacion += "2"
        ' Desgloce por porcentaje	Marcar X	2	-	Blanco
        cadenaPresentacion += "2"
        ' Desglose de bases en recargo de equivalencia	Marcar X	2	-	Blanco
        cadenaPresentacion += "2"
        ' Marca	Marcar X	1	-	Blanco
        cadenaPresentacion += "0"
        ' Sin movimento de operaciones	Marcar X	1	0	-
        cadenaPresentacion += "0"
        ' Blancos	Blancos	13	-	Blanco
        cadenaPresentacion += New String(" ", 13)

        'Actividades Económicas	Actividades Económicas	800	-	-

        Dim tb = frmModelo.tbActividades

        ' Each activity takes 47 characters: the description cut or padded to 40, a 3-character
        ' type, and the epigrafe with periods removed, padded to 4. With a 9-character id and a
        ' 4-digit year the header reaches 147, so six activities end exactly at position 429.
        For i As Integer = 0 To tb.Rows.Count - 1

            Dim _descripcionActividad As String = tb.Rows(i)("descripcion").ToString.Trim.ToUpper
            _descripcionActividad = If(_descripcionActividad.Length >= 40, _descripcionActividad.Substring(0, 40), _descripcionActividad.PadRight(40))
            'Epígrafe del IAE	Rellenar a la izquierda con ceros	40	-	-
            cadenaPresentacion += _descripcionActividad
            'Clave de tipo de actividad	Alfanumérica exacta (consulte tablas)	3	AUv2: A03	-
            Dim _tipo As String = "A03"
            ' A blank tipo falls back to A03. A tipo longer than 3 characters is written whole and
            ' shifts the later fields.
            If tb.Rows(i)("tipo") <> "" Then
                _tipo = tb.Rows(i)("tipo")
            End If
            cadenaPresentacion += _tipo
            'Dato del epígrafe del IAE	Rellenar a la izquierda con ceros	4	-	-
            Dim _epigrafe As String = tb.Rows(i)("epigrafe").ToString.Trim.ToUpper
            _epigrafe = _epigrafe.Replace(".", "")
            ' The epigrafe is padded to 4 but not cut, so a longer value also shifts what follows.
            cadenaPresentacion += _epigrafe.PadRight(4)
        Next


        ' relleno de blancos hasta posición 429
        cadenaPresentacion = cadenaPresentacion.PadRight(429)

        ' página principal	Página principal	1	0	-
        cadenaPresentacion += "1"

        ' relleno de blancos hasta posición 644
        cadenaPresentacion = cadenaPresentacion.PadRight(644)

        ' representantes legales
        Dim tbr = frmModelo.tbRepresentantes
        ' Three representative slots are always written (t = 0, 1, 2). Rows beyond the third are
        ' ignored, and missing ones become blank slots with the same zero field. Each slot is 80 +
        ' 9 + 8 + 12 = 109 characters, so starting at 644 the three end at 971, before padding to
        ' 1175.
        Dim t As Integer = 0
        Do
            If tbr.Rows.Count > t Then
                ' Nombre y apellidos del representante legal
                Dim nombreCompleto As String = (tbr.Rows(t)("nombre").ToString + " " + tbr.Rows(t)("apellido1").ToString + " " + tbr.Rows(t)("apellido2").ToString).Trim.ToUpper
                ' The name is joined as nombre, apellido1, apellido2, trimmed, upper-cased, and
                ' cut or padded to 80.
                nombreCompleto = If(nombreCompleto.Length >= 80, nombreCompleto.Substring(0, 80), nombreCompleto.PadRight(80))
                cadenaPresentacion += nombreCompleto
                ' DNI o NIF del representante legal
                Dim dni As String = tbr.Rows(t).Item("cif").ToString()
                ' The id is padded to 9 but not cut, so a longer one shifts the rest of the slot.
                cadenaPresentacion += dni.PadRight(9)
                'Blancos
                cadenaPresentacion += New String("0", 8)
                cadenaPresentacion += New String(" ", 12)
            Else
                cadenaPresentacion += New String(" ", 80)
                cadenaPresentacion += New String(" ", 9)
                cadenaPresentacion += New String("0", 8)
                cadenaPresentacion += New String(" ", 12)
            End If

            t += 1
        Loop While t <= 2

        ' relleno de blancos hasta posición hasta la 1175
        cadenaPresentacion = cadenaPresentacion.PadRight(1175)

        ' The closing tag follows position 1175.
        cadenaPresentacion += "</T39001000>"

        Return cadenaPresentacion
    End Function
    ''' <summary>
    ''' Returns the closing tag for the outer record that pagina0 opens; presentacionTelematica
    ''' writes it last. It trims the year text while pagina0 does not, so the two tags match only
    ''' when txtEjercicio has no surrounding spaces.
    ''' </summary>
    Private Function pagina0pos15(frmModelo As frmModelo390) As String
        Dim cadenaPresentacion As String
        Dim ejercicio As String = frmModelo.txtEjercicio.Text.Trim
        cadenaPresentacion = "</T3900" + ejercicio + "0A0000>"
        Return cadenaPresentacion
    End Function
    ''' <summary>
    ''' Opens the outer record tagged with the year, then appends the AUX block: 70 blanks, a
    ''' 4-character version, 4 blanks, a fixed 9-character NIF and 213 blanks, 300 characters in all
    ''' between the AUX tags.
    ''' </summary>
    Private Function pagina0(frmModelo As frmModelo390) As String

        ' The year text goes in untrimmed between fixed parts, forming <T3900 + year + 0A0000>.
        Dim cadenaPresentacion As String = "<T3900"
        cadenaPresentacion += frmModelo.txtEjercicio.Text

        cadenaPresentacion += "0A"
        cadenaPresentacion += "0000>"
        ' =========================
        ' Bloque <AUX>…</AUX>
        ' =========================
        cadenaPresentacion += "<AUX>"

        ' espacios en blanco iniciales
        For i As Integer = 0 To 69
            ' Runs 70 times (i from 0 to 69).
            cadenaPresentacion += " "
        Next

        ' Número de versión (4 caracteres rellenados con ceros)
        Dim versionTxt As String = Trim(frmPrincipal.lbVersion.Text.Replace("Version:", ""))
        ' Left-pads the version with zeros up to 4 characters but never shortens it. Label text
        ' Version: 12 becomes 0012, while a version of 5 or more characters shifts the rest of the
        ' block.
        Do While versionTxt.Length < 4
            versionTxt = "0" & versionTxt
        Loop
        cadenaPresentacion += versionTxt

        ' blancos antes del NIF
        For i As Integer = 0 To 3
            cadenaPresentacion += " "
        Next

        ' NIF de la sede central del representante legal (9 caracteres)
        cadenaPresentacion += "B00000000"

        ' blancos hasta posición 310 aproximadamente
        For i As Integer = 0 To 212
            ' Runs 213 times (i from 0 to 212), completing the 300-character AUX content.
            cadenaPresentacion += " "
        Next

        cadenaPresentacion += "</AUX>"

        Return cadenaPresentacion
    End Function

End Module
