' Builds the equity block of the liabilities list view for a date range and returns its total.
' fondosPropios adds a bold heading row, then calls the nine section functions in order. Each
' section runs sqlSituacion for its account list and, when rows come back, appends a bold section
' heading followed by one italic row per account, flipping the sign of every balance before it is
' shown and summed. Every heading is appended with a blank or zero amount and filled in once its
' children are summed; this relies on every call only appending to lvListadoPasivo, so remembered
' indexes stay valid. Section totals roll up through capital and fondosPropios, and the grand
' total is returned to the caller.
Partial Public Class frmInformBs
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the sum of the nine section totals, where a section with no matching accounts adds
    ''' no rows and contributes 0. The first column gets Count + 1, so on an empty list the heading
    ''' is numbered 1.
    ''' </summary>
    Private Function fondosPropios(fechadesde As String, fechahasta As String) As Double

        Dim TotalFondosPropios As Double
        Dim total1, total2, total3, total4, total5, total6, total7, total8, total9 As Double
        Dim i As Integer

        With lvListadoPasivo
            ' The heading is added before any section so it sits above them all; its amount column
            ' is left empty here and written only after every section has returned.
            .Items.Add(.Items.Count + 1)
            .Items(.Items.Count - 1).Font = _negrita
            .Items(.Items.Count - 1).SubItems.Add("A-1. Fondos propios")
            .Items(.Items.Count - 1).SubItems.Add("")
            ' Index of the heading, captured now because the section calls append rows after it;
            ' writing the amount later works only while nothing is inserted or removed before this
            ' position.
            i = .Items.Count - 1
        End With

        total1 = capital(fechadesde, fechahasta)
        total2 = primaEmision(fechadesde, fechahasta)
        total3 = reservas(fechadesde, fechahasta)
        total4 = accionesParticipaciones(fechadesde, fechahasta)
        total5 = resultadosAnteriores(fechadesde, fechahasta)
        total6 = aportacionesSocios(fechadesde, fechahasta)
        total7 = resultadoEjercicio(fechadesde, fechahasta)
        total8 = dividendoCuenta(fechadesde, fechahasta)
        total9 = instrumentosPatrimonio(fechadesde, fechahasta)

        ' Example: capital 3000, reserves 500, current result 1200 and all others 0 give 4700,
        ' which is written into the heading row and returned.
        TotalFondosPropios = total1 + total2 + total3 + total4 + total5 _
            + total6 + total7 + total8 + total9

        ' SubItems(2) is the amount column: the item text is column 0, the label column 1, the
        ' amount column 2.
        lvListadoPasivo.Items(i).SubItems(2).Text = FormatNumber(TotalFondosPropios)

        Return TotalFondosPropios
    End Function

    ''' <summary>
    ''' Unlike the other sections, its heading is always added, showing 0 until the two subsections
    ''' are summed, so Capital appears even when neither account group has balances.
    ''' </summary>
    Private Function capital(fechadesde As String, fechahasta As String) As Double

        Dim totalCapital, total1, total2 As Double
        Dim i As Integer

        With lvListadoPasivo
            .Items.Add(.Items.Count + 1)
            .Items(.Items.Count - 1).Font = _negrita
            .Items(.Items.Count - 1).SubItems.Add("    I. Capital")
            .Items(.Items.Count - 1).SubItems.Add(FormatNumber(0))
            i = .Items.Count - 1
        End With

        ' Both subsections append beneath the Capital heading; each returns 0 and adds nothing
        ' when its query finds no rows.
        total1 = capitalEscriturado(fechadesde, fechahasta)
        total2 = capitalnoExigido(fechadesde, fechahasta)

        totalCapital = total1 + total2
        lvListadoPasivo.Items(i).SubItems(2).Text = FormatNumber(totalCapital)

        Return totalCapital
    End Function


    ''' <summary>
    ''' Lists accounts 100, 101 and 102 as returned by sqlSituacion for the date range, one italic
    ''' row each under a bold heading, and returns the sum of their sign-flipped totals.
    ''' </summary>
    Private Function capitalEscriturado(fechadesde As String, fechahasta As String) As Double

        Dim cuayudas As String
        Dim dtCapitalEscriturado As DataTable
        Dim total1 As Double
        Dim i As Integer

        ' Comma-separated list passed as it stands to sqlSituacion; the loop then reads the
        ' result's cuenta, descripcion and total columns by name.
        cuayudas = "100,101,102"

        dtCapitalEscriturado = sqlSituacion(cuayudas, fechadesde, fechahasta)

        With lvListadoPasivo
            ' With no rows, no heading is added and total1 stays 0, so this subsection is absent
            ' from the list while the Capital heading still shows.
            If dtCapitalEscriturado.Rows.Count <> 0 Then

                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("        1. Capital excriturado.")
                .Items(.Items.Count - 1).SubItems.Add("")
                i = .Items.Count - 1

                For j As Integer = 0 To dtCapitalEscriturado.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    ' Each detail line reads "(cuenta) descripcion", indented one level deeper
                    ' than its heading.
                    .Items(.Items.Count - 1).SubItems.Add("            (" & dtCapitalEscriturado.Rows(j)("cuenta") & ") " & dtCapitalEscriturado.Rows(j)("descripcion"))
                    ' The balance is negated both for display and for the sum: a stored total of
                    ' -5000 shows as 5000 and adds 5000 to total1.
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-dtCapitalEscriturado.Rows(j)("total")))
                    total1 += -dtCapitalEscriturado.Rows(j)("total")
                Next
                ' i points at this subsection's heading, added before the account rows, so the sum
                ' lands above its detail lines.
                .Items(i).SubItems(2).Text = FormatNumber(total1)
            End If
        End With

        Return total1
    End Function

    ''' <summary>
    ''' Same pattern for accounts 1030 and 1040; because of the sign flip, a stored total of 2000
    ''' shows as -2000 and lowers the Capital sum by 2000.
    ''' </summary>
    Private Function capitalnoExigido(fechadesde As String, fechahasta As String) As Double

        Dim cuayudas As String
        Dim dtcapitalNoExigido As DataTable
        Dim total2 As Double
        Dim i As Integer

        cuayudas = "1030,1040"

        dtcapitalNoExigido = sqlSituacion(cuayudas, fechadesde, fechahasta)

        With lvListadoPasivo
            If dtcapitalNoExigido.Rows.Count <> 0 Then

                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("        2. (Capital no exigido.)")
                .Items(.Items.Count - 1).SubItems.Add("")
                i = .Items.Count - 1

                For j As Integer = 0 To dtcapitalNoExigido.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("            (" & dtcapitalNoExigido.Rows(j)("cuenta") & ") " & dtcapitalNoExigido.Rows(j)("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-dtcapitalNoExigido.Rows(j)("total")))
                    total2 += -dtcapitalNoExigido.Rows(j)("total")
                Next
                .Items(i).SubItems(2).Text = FormatNumber(total2)
            End If
        End With

        Return total2
    End Function

    ''' <summary>
    ''' Section II for account 110, indented one level less than the Capital subsections; returns 0
    ''' and adds nothing when the query finds no rows.
    ''' </summary>
    Private Function primaEmision(fechadesde As String, fechahasta As String) As Double

        Dim cuayudas As String
        Dim dtPrima As DataTable
        Dim total As Double
        Dim i As Integer

        cuayudas = "110"

        dtPrima = sqlSituacion(cuayudas, fechadesde, fechahasta)

        With lvListadoPasivo
            If dtPrima.Rows.Count <> 0 Then

                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("    II. Prima de emisión.")
                .Items(.Items.Count - 1).SubItems.Add("")
                i = .Items.Count - 1

                For j As Integer = 0 To dtPrima.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & dtPrima.Rows(j)("cuenta") & ") " & dtPrima.Rows(j)("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-dtPrima.Rows(j)("total")))
                    total += -dtPrima.Rows(j)("total")
                Next
                .Items(i).SubItems(2).Text = FormatNumber(total)
            End If
        End With

        Return total
    End Function


    ''' <summary>
    ''' Section III over accounts 112, 113, 114, 115 and 119; two returned rows with totals -800 and
    ''' 300 show as 800 and -300 and sum to 500.
    ''' </summary>
    Private Function reservas(fechadesde As String, fechahasta As String) As Double

        Dim cuayudas As String
        Dim dtReservas As DataTable
        Dim total As Double
        Dim i As Integer

        cuayudas = "112,113,114,115,119"

        dtReservas = sqlSituacion(cuayudas, fechadesde, fechahasta)

        With lvListadoPasivo
            If dtReservas.Rows.Count <> 0 Then

                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("    III. Reservas.")
                .Items(.Items.Count - 1).SubItems.Add("")
                i = .Items.Count - 1

                For j As Integer = 0 To dtReservas.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & dtReservas.Rows(j)("cuenta") & ") " & dtReservas.Rows(j)("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-dtReservas.Rows(j)("total")))
                    total = total + -dtReservas.Rows(j)("total")
                Next
                .Items(i).SubItems(2).Text = FormatNumber(total)
            End If
        End With

        Return total
    End Function

    ''' <summary>
    ''' Section IV for accounts 108 and 109, built the same way; the heading text carries
    ''' parentheses, but the amount keeps whatever sign the negation yields.
    ''' </summary>
    Private Function accionesParticipaciones(fechadesde As String, fechahasta As String) As Double

        Dim cuayudas As String
        Dim dtParticipaciones As DataTable
        Dim total As Double
        Dim i As Integer

        cuayudas = "108,109"

        dtParticipaciones = sqlSituacion(cuayudas, fechadesde, fechahasta)

        With lvListadoPasivo
            If dtParticipaciones.Rows.Count <> 0 Then

                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("    IV. (Acciones y participaciones en patrimonio propias.)")
                .Items(.Items.Count - 1).SubItems.Add("")
                i = .Items.Count - 1

                For j As Integer = 0 To dtParticipaciones.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & dtParticipaciones.Rows(j)("cuenta") & ") " & dtParticipaciones.Rows(j)("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-dtParticipaciones.Rows(j)("total")))
                    total = total + -dtParticipaciones.Rows(j)("total")
                Next
                .Items(i).SubItems(2).Text = FormatNumber(total)
            End If
        End With

        Return total
    End Function

    ''' <summary>
    ''' Section V for accounts 120 and 121, appended after section IV and before section VI because
    ''' of the call order in fondosPropios.
    ''' </summary>
    Private Function resultadosAnteriores(fechadesde As String, fechahasta As String) As Double

        Dim cuayudas As String
        Dim dtResultadosAnteriores As DataTable
        Dim total As Double
        Dim i As Integer

        cuayudas = "120,121"

        dtResultadosAnteriores = sqlSituacion(cuayudas, fechadesde, fechahasta)

        With lvListadoPasivo
            If dtResultadosAnteriores.Rows.Count <> 0 Then

                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("    V. Resultados de ejercicios anteriores")
                .Items(.Items.Count - 1).SubItems.Add("")
                i = .Items.Count - 1

                For j As Integer = 0 To dtResultadosAnteriores.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & dtResultadosAnteriores.Rows(j)("cuenta") & ") " & dtResultadosAnteriores.Rows(j)("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-dtResultadosAnteriores.Rows(j)("total")))
                    total = total + -dtResultadosAnteriores.Rows(j)("total")
                Next
                .Items(i).SubItems(2).Text = FormatNumber(total)
            End If
        End With

        Return total
    End Function


    ''' <summary>
    ''' Section VI for account 118; a single stored total of -250 shows as 250 and is returned as
    ''' 250.
    ''' </summary>
    Private Function aportacionesSocios(fechadesde As String, fechahasta As String) As Double

        Dim cuayudas As String
        Dim dtAportacionSocios As DataTable
        Dim total As Double
        Dim i As Integer

        cuayudas = "118"

        dtAportacionSocios = sqlSituacion(cuayudas, fechadesde, fechahasta)

        With lvListadoPasivo
            If dtAportacionSocios.Rows.Count <> 0 Then

                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("    VI. Otras aportaciones de socios")
                .Items(.Items.Count - 1).SubItems.Add("")
                i = .Items.Count - 1

                For j As Integer = 0 To dtAportacionSocios.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & dtAportacionSocios.Rows(j)("cuenta") & ") " & dtAportacionSocios.Rows(j)("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-dtAportacionSocios.Rows(j)("total")))
                    total = total + -dtAportacionSocios.Rows(j)("total")
                Next
                .Items(i).SubItems(2).Text = FormatNumber(total)
            End If
        End With

        Return total
    End Function


    ''' <summary>
    ''' Section VII starts from account 129 for the date range and folds in the balance that
    ''' SaldoPrefijos returns for prefixes 6 and 7 before anything is displayed. The section can
    ''' therefore appear even when account 129 itself has no rows.
    ''' </summary>
    Private Function resultadoEjercicio(fechadesde As String, fechahasta As String) As Double

        Dim dtResultadoEjercicio As DataTable
        Dim r_resultadoEjercicio As DataRow
        Dim total As Double
        Dim i As Integer

        dtResultadoEjercicio = sqlSituacion("129", fechadesde, fechahasta)

        ' Solo calculamos con Prefijo si hay movimientos en esas cuentas
        Dim saldoPrefijo As Decimal = SaldoPrefijos({"6", "7"})

        ' A zero balance leaves the table untouched; otherwise, when the query came back empty, a
        ' row for 129 with total 0 is added first so the balance has a row to land in.
        If saldoPrefijo <> 0D Then
            If dtResultadoEjercicio.Rows.Count = 0 Then
                ' NewRow takes the schema of the table sqlSituacion returned, so the cuenta,
                ' descripcion and total columns assigned below must exist in it.
                r_resultadoEjercicio = dtResultadoEjercicio.NewRow()
                r_resultadoEjercicio("cuenta") = "129"
                r_resultadoEjercicio("descripcion") = "RESULTADO DEL EJERCICIO"
                r_resultadoEjercicio("total") = 0D
                dtResultadoEjercicio.Rows.Add(r_resultadoEjercicio)
            End If
            ' Only the first row is adjusted, even when several came back. Example: a stored -300
            ' plus a prefix balance of -1200 gives -1500, shown as 1500; with no stored row, -1200
            ' shows as 1200.
            dtResultadoEjercicio.Rows(0)("total") = CDec(dtResultadoEjercicio.Rows(0)("total")) + saldoPrefijo
        End If

        With lvListadoPasivo
            ' Rows exist here if the query returned any or a row was added above; when both are
            ' absent the section is skipped and 0 is returned.
            If dtResultadoEjercicio.Rows.Count <> 0 Then

                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("    VII. Resultado del ejercicio")
                .Items(.Items.Count - 1).SubItems.Add("")
                i = .Items.Count - 1

                For j As Integer = 0 To dtResultadoEjercicio.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & dtResultadoEjercicio.Rows(j)("cuenta") & ") " & dtResultadoEjercicio.Rows(j)("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-dtResultadoEjercicio.Rows(j)("total")))
                    total = total + -dtResultadoEjercicio.Rows(j)("total")
                Next
                .Items(i).SubItems(2).Text = FormatNumber(total)
            End If
        End With

        Return total
    End Function


    ''' <summary>
    ''' Section VIII for account 557, the only list here outside the 1xx accounts; it uses the same
    ''' sign flip as the other sections.
    ''' </summary>
    Private Function dividendoCuenta(fechadesde As String, fechahasta As String) As Double

        Dim cuayudas As String
        Dim dtDividendoCuenta As DataTable
        Dim total As Double
        Dim i As Integer

        cuayudas = "557"

        dtDividendoCuenta = sqlSituacion(cuayudas, fechadesde, fechahasta)

        With lvListadoPasivo
            If dtDividendoCuenta.Rows.Count <> 0 Then

                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("    VIII. (Dividendo a cuenta)")
                .Items(.Items.Count - 1).SubItems.Add("")
                i = .Items.Count - 1

                For j As Integer = 0 To dtDividendoCuenta.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & dtDividendoCuenta.Rows(j)("cuenta") & ") " & dtDividendoCuenta.Rows(j)("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-dtDividendoCuenta.Rows(j)("total")))
                    total = total + -dtDividendoCuenta.Rows(j)("total")
                Next
                .Items(i).SubItems(2).Text = FormatNumber(total)
            End If
        End With

        Return total
    End Function

    ''' <summary>
    ''' Section IX for account 111; it is the last call in fondosPropios, so its rows are the last
    ''' ones appended under the equity heading.
    ''' </summary>
    Private Function instrumentosPatrimonio(fechadesde As String, fechahasta As String) As Double

        Dim cuayudas As String
        Dim dtinstrumentosPatrimonio As DataTable
        Dim total As Double
        Dim i As Integer

        cuayudas = "111"

        dtinstrumentosPatrimonio = sqlSituacion(cuayudas, fechadesde, fechahasta)

        With lvListadoPasivo
            If dtinstrumentosPatrimonio.Rows.Count <> 0 Then

                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("    IX. Otros instrumentos de patrimonio neto.")
                .Items(.Items.Count - 1).SubItems.Add("")
                i = .Items.Count - 1

                For j As Integer = 0 To dtinstrumentosPatrimonio.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & dtinstrumentosPatrimonio.Rows(j)("cuenta") & ") " & dtinstrumentosPatrimonio.Rows(j)("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-dtinstrumentosPatrimonio.Rows(j)("total")))
                    total = total + -dtinstrumentosPatrimonio.Rows(j)("total")
                Next
                .Items(i).SubItems(2).Text = FormatNumber(total)
            End If
        End With

        Return total
    End Function


End Class
