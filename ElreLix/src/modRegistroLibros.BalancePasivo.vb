' Writes the equity-and-liabilities side of a balance sheet into a worksheet, with the year
' ejercicio in column H and the year before in column I. Each account group is fetched with
' sqlSituacion and gets a bold heading plus one row per account, and the heading receives a SUM of
' those rows. Heading rows are kept in Integer holders that stay 0 when a group is empty. Later
' blocks chain the non-zero holders into "=H..+H.." formulas, rolling sub-items into sections,
' sections into A, B and C, and those into the total. Each parent formula is written only after
' all its children, and filaExcel only grows.
Imports System.ComponentModel
Imports excel = Microsoft.Office.Interop.Excel


Partial Module modRegistroLibros
#Region "Legalizacion"
    ''' <summary>
    ''' Writes from row 1 downwards, overwriting whatever is already there, and touches only columns
    ''' A to I. rwEmpresa must carry cif, nombre, apellido1 and apellido2 columns. bgwLegalizacion
    ''' must have WorkerReportsProgress set, because BackgroundWorker.ReportProgress throws
    ''' InvalidOperationException otherwise. The amount tests below compare and negate DataRow items
    ''' typed as Object, which compiles only with Option Strict Off. The method returns nothing; its
    ''' whole result is the cells and formulas it leaves on exHoja.
    ''' </summary>
    Private Sub balanceSituacionPasivo(exHoja As excel.Worksheet, rwEmpresa As DataRow, ejercicio As Integer, bgwLegalizacion As BackgroundWorker)
        ' filaExcel always holds the last row written. Every block increments it before writing,
        ' so nothing is ever written over an earlier row.
        Dim filaExcel As Integer = 1

        ' Merge(True) merges each row of the range separately. The range is one row, so the title
        ' becomes one merged cell from A to G.
        Dim rango As excel.Range = exHoja.Range("A" & filaExcel & ":G" & filaExcel)
        rango.Merge(True)
        rango.Value = "Balance situacion"
        rango.Font.Bold = True
        rango.Font.Size = 24
        rango.HorizontalAlignment = excel.Constants.xlCenter
        filaExcel += 1

        rango = exHoja.Range("A" & filaExcel)
        rango.Value = "Empresa:"
        rango.Font.Bold = True
        rango = exHoja.Range("B" & filaExcel & ":G" & filaExcel)
        rango.Merge(True)
        ' Trim removes the spaces left at the end when the last surname field is an empty string.
        rango.Value = (rwEmpresa.Item("cif") & " - " & rwEmpresa.Item("nombre") & " " & rwEmpresa.Item("apellido1") & " " & rwEmpresa.Item("apellido2")).ToString().Trim
        filaExcel += 1

        rango = exHoja.Range("A" & filaExcel & ":G" & filaExcel)
        rango.Merge(True)
        rango.Value = "PASIVO"
        rango.Font.Bold = True
        rango = exHoja.Range("H" & filaExcel)
        ' Merge(True) on a one-cell range leaves the cell as it is, so H3 stays a plain cell
        ' holding the year, and the same holds for I3 below.
        rango.Merge(True)
        ' ejercicio goes in as an Integer, so Excel stores a number rather than text and shows it
        ' without decimals.
        rango.Value = ejercicio
        rango.Font.Bold = True
        rango = exHoja.Range("I" & filaExcel)
        rango.Merge(True)
        ' The second header is one less than ejercicio and matches the ejer_0 amounts written in
        ' column I.
        rango.Value = (ejercicio - 1)
        rango.Font.Bold = True
        ' The medium bottom border spans A to I, so it also underlines the two year headers.
        With exHoja.Range("A" & filaExcel & ":I" & filaExcel).Borders(excel.XlBordersIndex.xlEdgeBottom)
            .LineStyle = excel.XlLineStyle.xlContinuous
            .Weight = excel.XlBorderWeight.xlMedium
        End With
        ' After this increment filaExcel is 4, the row of the A heading. From here on, each
        ' heading and each detail row takes the next row in turn, and no row is ever skipped or
        ' reused.
        filaExcel += 1

        rango = exHoja.Range("A" & filaExcel & ":G" & filaExcel)
        rango.Merge(True)
        rango.Value = "A) PATRIMONIO NETO"
        rango.Font.Bold = True
        ' fleA is row 4. Its formula is filled in only at the end of section A, after A-1, A-2 and
        ' A-3 have all been placed, because only then are their rows known.
        Dim fleA As Integer = filaExcel
        filaExcel += 1
        rango = exHoja.Range("A" & filaExcel & ":G" & filaExcel)
        rango.Merge(True)
        rango.Value = "A-1. Fondos propios"
        rango.Font.Bold = True
        ' fleA_1 is row 5 and is set unconditionally. The A formula therefore always has A-1 as a
        ' term, even when every A-1 query comes back empty and the A-1 row holds only a formula
        ' over blank cells.
        Dim fleA_1 As Integer = filaExcel
        filaExcel += 1
        rango = exHoja.Range("A" & filaExcel & ":G" & filaExcel)
        rango.Merge(True)
        ' The leading spaces in the labels show the hierarchy on the sheet. Sections such as this
        ' one get eight spaces, numbered sub-items thirteen, and account rows are indented
        ' further.
        rango.Value = "        I. Capital"
        rango.Font.Bold = True
        ' fleAI is fixed here, before sub-items 1 and 2 exist. The Capital formula is filled in
        ' later, once both sub-item rows are known.
        Dim fleAI As Integer = filaExcel


        ' All of these holders start at 0 and are set only when their heading is written. The
        ' subtotal blocks rely on that 0 to leave out headings whose query returned nothing.
        Dim fleA_1I_1, fleA_1I_2, fleII, fleIII, fleIV, fleV, fleVI, fleVII, fleVIII, fleIX, fleA_2, fleA_3 As Integer
        ' fleB, fleB_II, fleC, fleC_III and fleC_V are not declared here. Each is declared later,
        ' at the unconditional heading that sets it, so each is already non-zero when a subtotal
        ' reads it.
        Dim fleB_I, fleB_II_1, fleB_II_2, fleB_II_3, fleB_III, fleB_IV, fleB_V, fleC_I, fleC_II, fleC_III_1, fleC_III_2, fleC_III_3, fleC_IV, fleC_V_1, fleC_V_2, fleC_V_3, fleC_VI As Integer
        ' Each sqlSituacion call receives the account codes as one comma-separated string, plus
        ' the year. Every row it returns goes under the one heading that follows. A code listed in
        ' two calls would be shown and counted under both headings, so the lists must stay
        ' disjoint.
        Dim dtbPasivo As DataTable = sqlSituacion("100,101,102", ejercicio)
        ' A non-zero row count converts to True. An empty result writes neither a heading nor any
        ' details, and the matching row holder stays 0.
        If dtbPasivo.Rows.Count Then
            With exHoja
                ' The first sub-item heading takes the row after the Capital line. Nothing else
                ' has been written in A-1 yet, so this is row 7.
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "             1. Capital excriturado."
                rango.Font.Bold = True
                ' The heading row is stored before any detail row is written, so this block's SUM
                ' and the later Capital subtotal can both point at it. If every returned row
                ' failed the null check, the holder would still be 7. The Capital formula would
                ' then reference a blank cell, which adds 0.
                fleA_1I_1 = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                ' Rows are written in the order sqlSituacion returns them. This loop does no
                ' sorting, grouping or merging of repeated codes of its own, so two returned rows
                ' with the same cuenta would become two sheet rows.
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    ' A row is listed when either year has a value. An account with data in only
                    ' one year still gets its label and a place in the sum range.
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        ' filaExcel moves only inside the null check. A row with DBNull in both
                        ' years therefore takes no sheet row and no place in either sum, and the
                        ' next passing row uses the row it would have taken.
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            ' A returned row with cuenta 100 gets the label "(100) " followed by
                            ' its description, with sixteen leading spaces so it sits deeper than
                            ' the thirteen-space sub-item heading. Like every text row, the label
                            ' is merged across A:G.
                            rango.Value = "                (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            ' A zero amount leaves the cell blank instead of writing 0. The
                            ' account row and its label are still written, and SUM ignores the
                            ' blank cell.
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                ' The stored value is negated before it is written, so a stored
                                ' -1500 shows as 1500 in column H and a stored 250 as -250. The
                                ' IsDBNull test comes first, and AndAlso stops there, so the
                                ' comparison with 0 never runs on a DBNull.
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                ' "###0.00" shows two decimals with no thousands separator, so
                                ' 1234.5 appears as 1234.50 and 0.5 as 0.50.
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        ' The separator goes before every term except the first. Three detail rows
                        ' give "H8:H9:H10", which SUM reads as H8:H10.
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        ' Detail rows are always contiguous, because filaExcel only moves for rows
                        ' that pass the null check. The chained reference "H8:H9:H10" is therefore
                        ' read by Excel's range operator as the single block H8:H10. Any extra row
                        ' placed between a heading and its last detail row would be pulled into
                        ' that sum.
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                ' The SUM goes on the heading row itself, because that is the cell the parent
                ' subtotals reference. If no row passed the null check, the heading keeps its
                ' label but gets no formula.
                If cadRang <> "" Then .Range("H" & fleA_1I_1).Value = "=SUM(" & cadRang & ")"
                ' cadRang and cadRang_2 gain one term each for every written row, so the two SUMs
                ' cover the same rows. A single detail row on 8 gives "=SUM(H8)" and "=SUM(I8)".
                ' The heading cells get no NumberFormat, so their totals show in Excel's General
                ' format, for example 1234.5 rather than 1234.50.
                If cadRang_2 <> "" Then .Range("I" & fleA_1I_1).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        ' This progress value is fixed per block. It advances even when the query returned no rows
        ' and nothing was written.
        bgwLegalizacion.ReportProgress(38)
        ' Sub-item 2 under "I. Capital". Its heading row is kept in fleA_1I_2 for the Capital
        ' subtotal.
        dtbPasivo = sqlSituacion("1030,1040", ejercicio)
        ' Sub-item 2 repeats the pattern of sub-item 1. If sub-item 1 took row 7 with details on 8
        ' and 9, this heading lands on row 10. If sub-item 1 was skipped, filaExcel is still 6 and
        ' this heading takes row 7 instead.
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "             2. (Capital no exigido.)"
                rango.Font.Bold = True
                ' fleA_1I_2 is assigned only here, inside the If. That is how the Capital subtotal
                ' below tells whether this sub-item exists: it stays 0 when the query returned no
                ' rows.
                fleA_1I_2 = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "                (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleA_1I_2).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleA_1I_2).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        ' Each ReportProgress call raises the worker's ProgressChanged event with the given
        ' percentage. The values in this method climb one step at a time from 38 to 73 as the
        ' blocks and subtotals complete.
        bgwLegalizacion.ReportProgress(39)
        ' This subtotal has to run after both sub-item queries, because their heading rows are
        ' only known once those blocks have finished. The formula lands on the "I. Capital" row
        ' that was written before them.
        With exHoja
            ' Both strings start as a bare "=". Each present term adds "+" only when something is
            ' already there. Rows 7 and 10 therefore give "=H7+H10", and a lone row 10 gives
            ' "=H10".
            Dim H As String = "=", I As String = "="
            ' The row holders are Integers, so Nothing here means 0. A heading that was never
            ' written keeps 0 and is left out of the parent formula. Excel has no row 0, so 0
            ' cannot be mistaken for a real row.
            If fleA_1I_1 <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleA_1I_1
                I &= "I" & fleA_1I_1
            End If
            ' "Capital no exigido" is added like every other term. Any reduction it makes has to
            ' come from the sign of its own amounts after the flip.
            If fleA_1I_2 <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleA_1I_2
                I &= "I" & fleA_1I_2
            End If
            ' When neither sub-item exists, H is still "=" and nothing is written, so the Capital
            ' row shows only its label. The A-1 formula still adds this row, and Excel reads the
            ' blank cell as 0 in a + formula.
            If H <> "=" Then .Range("H" & fleAI).Value = H
            If I <> "=" Then .Range("I" & fleAI).Value = I
        End With
        ' Section II of A-1. fleII joins the A-1 formula only if this query returns rows.
        dtbPasivo = sqlSituacion("110", ejercicio)
        ' Section II starts on the row after the last one written so far. That is either the
        ' Capital line itself or the last detail row of its sub-items, so Capital's SUM ranges end
        ' before this heading.
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "        II. Prima de emisión."
                rango.Font.Bold = True
                ' fleII stays 0 unless this heading is written, and the A-1 subtotal then leaves
                ' it out instead of pointing at an unrelated row.
                fleII = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            ' Account rows directly under a section use thirteen spaces, the same
                            ' depth as the numbered sub-item headings under Capital, so they read
                            ' one level below the section label.
                            rango.Value = "             (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleII).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleII).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(40)
        ' Section III of A-1. It is written only when the query returns rows, and then it feeds
        ' A-1 through fleIII.
        dtbPasivo = sqlSituacion("112,113,114,115,119", ejercicio)
        ' Reserves pass five account codes in a single call. All returned rows land under the one
        ' III heading, in the order returned, and add into one SUM. There are no separate
        ' subtotals per code.
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "        III. Reservas."
                rango.Font.Bold = True
                fleIII = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "             (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleIII).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleIII).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(41)
        dtbPasivo = sqlSituacion("108,109", ejercicio)
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "        IV. (Acciones y participaciones en patrimonio propias.)"
                rango.Font.Bold = True
                fleIV = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "             (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleIV).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleIV).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(42)
        ' Section V feeds A-1 through fleV. Its two codes are passed together, so accounts from
        ' both appear mixed under this one heading in whatever order the query returns.
        dtbPasivo = sqlSituacion("120,121", ejercicio)
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "        V. Resultados de ejercicios anteriores"
                rango.Font.Bold = True
                fleV = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "             (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleV).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleV).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(43)
        ' Section VI takes a single code but still follows the full pattern: a heading, one row
        ' per returned account with a non-null year, and a SUM over them on the heading.
        dtbPasivo = sqlSituacion("118", ejercicio)
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "        VI. Otras aportaciones de socios"
                rango.Font.Bold = True
                fleVI = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "             (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleVI).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleVI).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(44)
        ' Section VII of A-1. Its heading row is kept in fleVII for the A-1 formula.
        dtbPasivo = sqlSituacion("129", ejercicio)
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "        VII. Resultado del ejercicio"
                rango.Font.Bold = True
                fleVII = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "             (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleVII).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleVII).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(45)
        ' Section VIII uses code 557. Which section a row lands in depends only on the call its
        ' code is listed in, so this code's rows count toward A-1 like the others.
        dtbPasivo = sqlSituacion("557", ejercicio)
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "        VIII. (Dividendo a cuenta)"
                rango.Font.Bold = True
                fleVIII = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "             (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleVIII).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleVIII).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(46)
        ' Section IX is the last A-1 section. Its heading row must be assigned before the A-1
        ' subtotal just below reads fleIX, or it would be left out of A-1.
        dtbPasivo = sqlSituacion("111", ejercicio)
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "        IX. Otros instrumentos de patrimonio neto."
                rango.Font.Bold = True
                fleIX = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "             (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleIX).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleIX).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(47)
        ' The A-1 subtotal runs after all nine sections, so every holder it reads is final. With
        ' Capital on row 6, III on 12 and VII on 20, and the rest empty, H becomes "=H6+H12+H20"
        ' and is written on row 5.
        With exHoja
            Dim H As String = "=", I As String = "="
            ' fleAI was set unconditionally, so this term is always present, and H never stays a
            ' bare "=" in this block.
            If fleAI <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleAI
                I &= "I" & fleAI
            End If
            If fleII <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleII
                I &= "I" & fleII
            End If
            If fleIII <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleIII
                I &= "I" & fleIII
            End If
            If fleIV <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleIV
                I &= "I" & fleIV
            End If
            If fleV <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleV
                I &= "I" & fleV
            End If
            If fleVI <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleVI
                I &= "I" & fleVI
            End If
            If fleVII <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleVII
                I &= "I" & fleVII
            End If
            If fleVIII <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleVIII
                I &= "I" & fleVIII
            End If
            If fleIX <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleIX
                I &= "I" & fleIX
            End If
            ' This formula is written before A-2 and A-3 exist, so A-1 never includes them. They
            ' join only at the A level.
            If Not IsNothing(H) Then .Range("H" & fleA_1).Value = H
            If Not IsNothing(I) Then .Range("I" & fleA_1).Value = I
        End With
        bgwLegalizacion.ReportProgress(48)
        ' A-2 sits directly under A, not under A-1. Its row feeds only the A formula below.
        dtbPasivo = sqlSituacion("133,1340,137", ejercicio)
        ' A-2 is placed after the last A-1 row. Its label is indented like a section, but in the
        ' formulas it is a direct term of A, beside A-1 rather than inside it.
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "        A-2. Ajustes por cambios de valor"
                rango.Font.Bold = True
                fleA_2 = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "             (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleA_2).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleA_2).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(49)
        ' A-3 also feeds only the A formula below.
        dtbPasivo = sqlSituacion("130,131,132", ejercicio)
        ' A-3 follows A-2's last detail row, or the last A-1 row when A-2 was empty. Its holder
        ' fleA_3 joins only the A formula.
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "        A-3. Subvenciones, donaciones y legados recibidos."
                rango.Font.Bold = True
                fleA_3 = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "             (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleA_3).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleA_3).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(50)
        ' A is A-1 plus whichever of A-2 and A-3 were written. fleA_1 is always set, so A-1 is
        ' always a term.
        With exHoja
            ' With A-1 on row 5, A-2 on row 25 and A-3 empty, the A row gets "=H5+H25". The
            ' sections inside A-1 are not added here. They reach A only through the A-1 row, so
            ' none is counted twice.
            Dim H As String = "=", I As String = "="
            If fleA_1 <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleA_1
                I &= "I" & fleA_1
            End If
            If fleA_2 <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleA_2
                I &= "I" & fleA_2
            End If
            If fleA_3 <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleA_3
                I &= "I" & fleA_3
            End If
            ' fleA is row 4, fixed at the start, so this formula always sits above every row it
            ' adds, and no row added after this point falls under A.
            If Not IsNothing(H) Then .Range("H" & fleA).Value = H
            If Not IsNothing(I) Then .Range("I" & fleA).Value = I
        End With
        bgwLegalizacion.ReportProgress(51)
        ' The B heading is written even when none of its sections return rows, so fleB always
        ' exists for the final total.
        filaExcel += 1
        ' B begins on the first row after everything in A. None of B's rows can fall inside a SUM
        ' range or subtotal already written for A, because those reference only rows that already
        ' exist.
        rango = exHoja.Range("A" & filaExcel & ":G" & filaExcel)
        rango.Merge(True)
        rango.Value = "B) PASIVO NO CORRIENTE"
        rango.Font.Bold = True
        ' fleB is set unconditionally, so the grand total always adds the B row. If all of B's
        ' sections are empty, the B row still gets a formula, because fleB_II is always a term.
        Dim fleB As Integer = filaExcel
        ' This list holds a single two-digit code. It is passed to sqlSituacion unchanged, just
        ' like the longer three- and four-digit lists used elsewhere.
        dtbPasivo = sqlSituacion("14", ejercicio)
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "        I. Provisiones a largo plazo."
                rango.Font.Bold = True
                fleB_I = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "             (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleB_I).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleB_I).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(52)
        ' The B II heading is written unconditionally, before its three sub-items. Its value comes
        ' from the subtotal block after them.
        filaExcel += 1
        rango = exHoja.Range("A" & filaExcel & ":G" & filaExcel)
        rango.Merge(True)
        rango.Value = "        II. Deudas a largo plazo."
        rango.Font.Bold = True
        ' Because fleB_II is never 0, the B formula always adds this row. If all three sub-items
        ' are empty, the row stays blank and adds 0.
        Dim fleB_II As Integer = filaExcel
        ' Sub-item 1 of B II. Its row feeds the B II formula, not the B formula.
        dtbPasivo = sqlSituacion("1605,170", ejercicio)
        ' Sub-item 1 of B II follows its heading directly. If the B II heading is on row 28, this
        ' heading is on row 29 and its accounts start on row 30.
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "             1. Deudas con entidades de crédito."
                rango.Font.Bold = True
                fleB_II_1 = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "             (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleB_II_1).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleB_II_1).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(53)
        ' Sub-item 2 of B II follows the last detail of sub-item 1, or the B II heading itself
        ' when sub-item 1 was empty. fleB_II_2 is set only when rows came back.
        dtbPasivo = sqlSituacion("1625,174", ejercicio)
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "             2. Acreedores por arrendamiento financiero."
                rango.Font.Bold = True
                fleB_II_2 = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "             (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleB_II_2).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleB_II_2).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(54)
        ' Sub-item 3 gathers thirteen codes in one call. Every account returned goes under this
        ' one heading and into one SUM, in the order sqlSituacion returns them.
        dtbPasivo = sqlSituacion("1615,1635,171,172,173,175,176,177,178,179,180,185,189", ejercicio)
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "             3. Otras deudas a largo plazo."
                rango.Font.Bold = True
                fleB_II_3 = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "             (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleB_II_3).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleB_II_3).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(55)
        ' B II adds sub-items 1 to 3 only. Each one enters the formula only when its query
        ' returned rows.
        With exHoja
            ' B II is built only from its three sub-item holders. Sections III to V come later in
            ' the sheet but are not listed here, so they reach B directly, not through B II.
            Dim H As String = "=", I As String = "="
            If fleB_II_1 <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleB_II_1
                I &= "I" & fleB_II_1
            End If
            If fleB_II_2 <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleB_II_2
                I &= "I" & fleB_II_2
            End If
            If fleB_II_3 <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleB_II_3
                I &= "I" & fleB_II_3
            End If
            ' If none of the sub-items exist, H stays "=" and nothing is written, so the B II row
            ' is left blank and the B formula reads it as 0.
            If H <> "=" Then .Range("H" & fleB_II).Value = H
            If I <> "=" Then .Range("I" & fleB_II).Value = I
        End With
        bgwLegalizacion.ReportProgress(56)
        ' Section III feeds the B formula directly, like I, IV and V.
        dtbPasivo = sqlSituacion("1603,1604,1613,1614,1623,1624,1633,1634", ejercicio)
        ' Section III is written after the B II subtotal. Its rows sit below the B II sub-items
        ' and outside every SUM range built for them, so it is counted once, through B.
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "        III. Deudas con empresas del grupo y asociadas a largo plazo."
                rango.Font.Bold = True
                fleB_III = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "             (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleB_III).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleB_III).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(57)
        ' Sections IV and V of B each take one code and follow the same pattern. Each reaches the
        ' B formula only through its own heading row, and each stays out of it when its query is
        ' empty.
        dtbPasivo = sqlSituacion("479", ejercicio)
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "        IV. Pasivos por impuesto diferido."
                rango.Font.Bold = True
                fleB_IV = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "             (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleB_IV).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleB_IV).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(58)
        dtbPasivo = sqlSituacion("181", ejercicio)
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "        V. Periodificaciones a largo plazo."
                rango.Font.Bold = True
                fleB_V = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "             (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleB_V).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleB_V).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(59)
        With exHoja
            Dim H As String = "=", I As String = "="
            If fleB_I <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleB_I
                I &= "I" & fleB_I
            End If
            If fleB_II <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleB_II
                I &= "I" & fleB_II
            End If
            If fleB_III <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleB_III
                I &= "I" & fleB_III
            End If
            If fleB_IV <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleB_IV
                I &= "I" & fleB_IV
            End If
            If fleB_V <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleB_V
                I &= "I" & fleB_V
            End If
            ' The formula goes on fleB, the heading written before any B section, so it sits above
            ' all the rows it adds.
            If Not IsNothing(H) Then .Range("H" & fleB).Value = H
            If Not IsNothing(I) Then .Range("I" & fleB).Value = I
        End With
        ' Section C starts only after the B formula has been fixed. Rows added from here on never
        ' fall inside B's terms.
        bgwLegalizacion.ReportProgress(60)
        filaExcel += 1
        rango = exHoja.Range("A" & filaExcel & ":G" & filaExcel)
        rango.Merge(True)
        rango.Value = "C) PASIVO CORRIENTE"
        rango.Font.Bold = True
        ' fleC is set unconditionally, like fleA and fleB, so the grand total can add all three
        ' rows without any of them being 0.
        Dim fleC As Integer = filaExcel
        dtbPasivo = sqlSituacion("585,586,587,588,589", ejercicio)
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "        I. Pasivos vinculados con activos no corrientes mantenidos para la venta."
                rango.Font.Bold = True
                fleC_I = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "             (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleC_I).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleC_I).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(61)
        ' C II combines two codes under one heading and feeds the C formula through fleC_II, which
        ' stays 0 when nothing comes back.
        dtbPasivo = sqlSituacion("499,529", ejercicio)
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "        II. Provisiones a corto plazo."
                rango.Font.Bold = True
                fleC_II = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "             (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleC_II).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleC_II).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(62)
        ' C III is written unconditionally, like B II. Its formula is filled in after its three
        ' sub-items.
        filaExcel += 1
        ' The C III heading always takes a row, even when its three sub-items all return nothing.
        ' In that case the C formula adds its blank cell as 0.
        rango = exHoja.Range("A" & filaExcel & ":G" & filaExcel)
        rango.Merge(True)
        rango.Value = "        III. Deudas a corto plazo."
        rango.Font.Bold = True
        Dim fleC_III As Integer = filaExcel
        ' Sub-item 1 of C III. Its row feeds the C III formula, not the C formula.
        dtbPasivo = sqlSituacion("5105,520,527", ejercicio)
        ' Sub-item 1 of C III follows the C III line directly, because nothing is written between
        ' the two.
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "                1. Deudas con entidades de crédito."
                fleC_III_1 = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "             (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleC_III_1).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleC_III_1).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(63)
        ' Sub-item 2 of C III takes the row right under the C III heading when sub-item 1 was
        ' empty. Otherwise it follows sub-item 1's last detail row.
        dtbPasivo = sqlSituacion("5125,524", ejercicio)
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "                2. Acreedores por arrendamiento financiero."
                rango.Font.Bold = True
                fleC_III_2 = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "             (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleC_III_2).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleC_III_2).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(64)
        ' Every account returned for this long list is placed under "3. Otras deudas a corto
        ' plazo". An account moves to another heading only by moving its code to that heading's
        ' list.
        dtbPasivo = sqlSituacion("1034,1044,190,192,194,500,501,505,506,509,5115,5135,5145,521,522,523,525,526,528,551,5520,5521,5522,5525,5530,5532,555,5565,5566,5595,5598,560,561,569", ejercicio)
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "                3. Otras deudas a corto plazo."
                rango.Font.Bold = True
                ' fleC_III_3 records the heading even if no account passes the null check. The C
                ' III formula then points at a heading with no formula, which counts as 0.
                fleC_III_3 = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "             (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleC_III_3).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleC_III_3).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(65)
        ' C III adds whichever of its three sub-items were written.
        With exHoja
            ' C III adds only its three sub-items. C IV, written next, is a separate term of C and
            ' is not part of this formula.
            Dim H As String = "=", I As String = "="
            If fleC_III_1 <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleC_III_1
                I &= "I" & fleC_III_1
            End If
            If fleC_III_2 <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleC_III_2
                I &= "I" & fleC_III_2
            End If
            If fleC_III_3 <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleC_III_3
                I &= "I" & fleC_III_3
            End If
            If H <> "=" Then .Range("H" & fleC_III).Value = H
            If I <> "=" Then .Range("I" & fleC_III).Value = I
        End With
        bgwLegalizacion.ReportProgress(66)
        ' Section IV feeds the C formula directly. Its amounts follow the below-zero rule in the
        ' loop, not the non-zero rule used elsewhere.
        dtbPasivo = sqlSituacion("5103,5104,5113,5114,5123,5124,5133,5134,5143,5144,5523,5524,5563,5564", ejercicio)
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "        IV. Deudas con empresas del grupo a corto plazo."
                rango.Font.Bold = True
                ' fleC_IV stays 0 when the query is empty, and the C subtotal then leaves it out.
                fleC_IV = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "             (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            ' This block writes only amounts below zero. A stored -200 shows as
                            ' 200. A stored 200 or 0 leaves the cell blank, so it adds nothing to
                            ' the heading's sum, although the account label is still listed.
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") < 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") < 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                ' Rows whose amounts were zero or positive are still inside the range. A block
                ' where every stored amount is zero or positive therefore shows a SUM of 0 on its
                ' heading, while all its account labels are still listed.
                If cadRang <> "" Then .Range("H" & fleC_IV).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleC_IV).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(67)
        ' The C V heading is written unconditionally, and its formula sums the sub-items below it.
        filaExcel += 1
        ' The C V heading always takes a row and sits after C IV's last detail row. The C formula
        ' always adds it, and it stays blank when both sub-items are empty.
        rango = exHoja.Range("A" & filaExcel & ":G" & filaExcel)
        rango.Merge(True)
        rango.Value = "        V. Acreedores comerciales y otras cuentas a pagar."
        rango.Font.Bold = True
        Dim fleC_V As Integer = filaExcel
        ' Sub-item 1 of C V. Its row feeds the C V formula.
        dtbPasivo = sqlSituacion("400,401,403,404,405,406", ejercicio)
        ' Sub-item 1 of C V passes six codes. Its account rows use sixteen spaces, the same depth
        ' as the Capital sub-items, one level deeper than the section-level account rows.
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "             1. Proveedores."
                rango.Font.Bold = True
                fleC_V_1 = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "                (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleC_V_1).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleC_V_1).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(68)
        ' Sub-item 2 of C V. Its row also feeds the C V formula.
        dtbPasivo = sqlSituacion("41,438,465,466,475,476,477", ejercicio)
        ' Sub-item 2 of C V mixes one two-digit code with several three-digit codes, all passed in
        ' the same string and listed under the same heading.
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "             2. Otros acreedores."
                rango.Font.Bold = True
                fleC_V_2 = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            rango.Value = "                (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleC_V_2).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleC_V_2).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(69)
        ' C V adds its written sub-items. A holder still at 0 is skipped.
        With exHoja
            ' This subtotal has the same shape as the other sub-item subtotals. With sub-items on
            ' rows 52 and 60, the C V row gets "=H52+H60".
            Dim H As String = "=", I As String = "="
            If fleC_V_1 <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleC_V_1
                I &= "I" & fleC_V_1
            End If
            If fleC_V_2 <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleC_V_2
                I &= "I" & fleC_V_2
            End If
            If fleC_V_3 <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleC_V_3
                I &= "I" & fleC_V_3
            End If
            If H <> "=" Then .Range("H" & fleC_V).Value = H
            If I <> "=" Then .Range("I" & fleC_V).Value = I
        End With
        bgwLegalizacion.ReportProgress(70)
        ' Section VI of C. It is written after the C V formula has been set, so it feeds only the
        ' C formula.
        dtbPasivo = sqlSituacion("485,568", ejercicio)
        If dtbPasivo.Rows.Count Then
            With exHoja
                filaExcel += 1
                rango = .Range("A" & filaExcel & ":G" & filaExcel)
                rango.Merge(True)
                rango.Value = "        VI. Periodificaciones a corto plazo."
                rango.Font.Bold = True
                fleC_VI = filaExcel
                Dim cadRang As String = "", cadRang_2 As String = ""
                For fila As Integer = 0 To dtbPasivo.Rows.Count - 1
                    If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) OrElse Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) Then
                        filaExcel += 1
                        With exHoja
                            rango = .Range("A" & filaExcel & ":G" & filaExcel)
                            rango.Merge(True)
                            ' Account rows here use six spaces, fewer than the eight on the VI
                            ' heading, so on the sheet they start to the left of their own heading
                            ' label.
                            rango.Value = "      (" & dtbPasivo.Rows(fila).Item("cuenta") & ") " & dtbPasivo.Rows(fila).Item("descripcion")
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_1")) AndAlso dtbPasivo.Rows(fila).Item("ejer_1") <> 0 Then
                                .Range("H" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_1")
                                .Range("H" & filaExcel).NumberFormat = "###0.00"
                            End If
                            If Not IsDBNull(dtbPasivo.Rows(fila).Item("ejer_0")) AndAlso dtbPasivo.Rows(fila).Item("ejer_0") <> 0 Then
                                .Range("I" & filaExcel).Value = -dtbPasivo.Rows(fila).Item("ejer_0")
                                .Range("I" & filaExcel).NumberFormat = "###0.00"
                            End If
                        End With
                        If cadRang <> "" Then cadRang &= ":"
                        If cadRang_2 <> "" Then cadRang_2 &= ":"
                        cadRang &= "H" & filaExcel
                        cadRang_2 &= "I" & filaExcel
                    End If
                Next
                If cadRang <> "" Then .Range("H" & fleC_VI).Value = "=SUM(" & cadRang & ")"
                If cadRang_2 <> "" Then .Range("I" & fleC_VI).Value = "=SUM(" & cadRang_2 & ")"
            End With
        End If
        bgwLegalizacion.ReportProgress(71)
        With exHoja
            Dim H As String = "=", I As String = "="
            If fleC_I <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleC_I
                I &= "I" & fleC_I
            End If
            If fleC_II <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleC_II
                I &= "I" & fleC_II
            End If
            If fleC_III <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleC_III
                I &= "I" & fleC_III
            End If
            If fleC_IV <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleC_IV
                I &= "I" & fleC_IV
            End If
            If fleC_V <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleC_V
                I &= "I" & fleC_V
            End If
            If fleC_VI <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleC_VI
                I &= "I" & fleC_VI
            End If
            ' The formula is written on fleC, the row set before any C section, so every term it
            ' adds lies below it.
            If Not IsNothing(H) Then .Range("H" & fleC).Value = H
            If Not IsNothing(I) Then .Range("I" & fleC).Value = I
        End With
        bgwLegalizacion.ReportProgress(72)
        ' The grand total comes last and adds A, B and C. All three holders were set
        ' unconditionally, so each is always a term. With A, B and C on rows 4, 30 and 45, H here
        ' becomes "=H4+H30+H45".
        filaExcel += 1
        ' The total takes the first free row after C's last line. It is the only row in the block
        ' given a top border.
        With exHoja
            rango = .Range("A" & filaExcel & ":G" & filaExcel)
            rango.Merge(True)
            rango.Value = "TOTAL PATRIMONIO NETO Y PASIVO"
            rango.Font.Bold = True
            With .Range("A" & filaExcel & ":I" & filaExcel).Borders(excel.XlBordersIndex.xlEdgeTop)
                .LineStyle = excel.XlLineStyle.xlContinuous
                .Weight = excel.XlBorderWeight.xlMedium
            End With
            Dim H As String = "=", I As String = "="
            If fleA <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleA
                I &= "I" & fleA
            End If
            If fleB <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleB
                I &= "I" & fleB
            End If
            If fleC <> Nothing Then
                If H <> "=" Then H &= "+"
                If I <> "=" Then I &= "+"
                H &= "H" & fleC
                I &= "I" & fleC
            End If
            ' The total reads only the A, B and C rows. Each section reaches it through exactly
            ' one parent chain, so no heading's amount enters the total twice.
            If Not IsNothing(H) Then .Range("H" & filaExcel).Value = H
            If Not IsNothing(I) Then .Range("I" & filaExcel).Value = I
        End With
        ' 73 is the last value reported here. Nothing is written or reported after the total row.
        bgwLegalizacion.ReportProgress(73)
    End Sub

#End Region


End Module
