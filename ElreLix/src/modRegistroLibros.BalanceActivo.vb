Imports Microsoft.Office.Interop 'Hay que agregar la referencia 'Microsoft Excel 14.0 Object Library' desde 'Proyecto--> Referencias...' y en Agregar Referencia-->Pestaña COM

Partial Module modRegistroLibros

#Region "Funciones privadas"

#Region "Actividad 1"

    ''' <summary>
    ''' Writes the asset side of the balance sheet starting at row 1 of exHoja, leaving numFilas on
    ''' the TOTAL ACTIVO row. Every subtotal is an Excel formula pointing at rows written earlier in
    ''' this sub, so rows must keep being appended strictly downwards.
    ''' </summary>
    Private Sub balanceSituacionActivo(ByVal exHoja As Excel.Worksheet, ByVal rwEmpresa As DataRow, ByVal ejercicio As Integer, ByVal bgwLegalizacion As System.ComponentModel.BackgroundWorker)

        ' numFilas is the last row written so far. Each block adds 1 before it writes, so no row
        ' is ever written twice.
        Dim numFilas As Integer = 1

        Dim exRang As Excel.Range = exHoja.Range("A" & numFilas & ":G" & numFilas)

        exRang.Merge(True)
        exRang.Value = "Balance situacion"
        exRang.Font.Bold = True
        exRang.Font.Size = 24
        exRang.HorizontalAlignment = Excel.Constants.xlCenter

        numFilas = numFilas + 1

        With exHoja.Range("A" & numFilas)
            .Value = "Empresa:"
            .Font.Bold = True
        End With

        exRang = exHoja.Range("B" & numFilas & ":G" & numFilas)

        exRang.Merge(True)
        ' Trim drops the trailing spaces the joins leave when apellido1 or apellido2 is empty, as
        ' for a company with only a name.
        exRang.Value = CStr(rwEmpresa.Item("cif") & " - " & rwEmpresa.Item("nombre") & " " & rwEmpresa.Item("apellido1") & " " & rwEmpresa.Item("apellido2")).Trim

        numFilas = numFilas + 1

        exRang = exHoja.Range("A" & numFilas & ":G" & numFilas)

        exRang.Merge(True)
        exRang.Value = "ACTIVO"
        exRang.Font.Bold = True

        exRang = exHoja.Range("H" & numFilas)

        exRang.Merge(True)
        exRang.Value = ejercicio
        exRang.Font.Bold = True

        exRang = exHoja.Range("I" & numFilas)

        exRang.Merge(True)
        exRang.Value = ejercicio - 1
        exRang.Font.Bold = True

        'Le agrego la raya horizontal que separa las celdas
        With exHoja.Range("A" & numFilas & ":I" & numFilas).Borders(Excel.XlBordersIndex.xlEdgeBottom)
            ' This bottom border under row 3 is the only separator between the header and the
            ' data. The matching top border is on the TOTAL ACTIVO row.
            .LineStyle = Excel.XlLineStyle.xlContinuous  'Constantes de Excel
            .Weight = Excel.XlBorderWeight.xlMedium
        End With

#Region "A)ACTIVO NO CORRIENTE"

        ' Rows 1 to 3 are fixed, so the A heading always lands on row 4.
        numFilas = numFilas + 1

        exRang = exHoja.Range("A" & numFilas & ":G" & numFilas)

        exRang.Merge(True)
        exRang.Value = "A) ACTIVO NO CORRIENTE"
        exRang.Font.Bold = True

        ' filaA keeps the heading row, because the A total is written into that row only after all
        ' six subsections below it are known.
        Dim filaA As Integer = numFilas

        ' Each fila variable holds the heading row of a subsection, or 0 if that subsection was
        ' not written. VB sets locals to 0 on every call, and 0 can never be a real row here, so
        ' the totals use 0 to mean "absent".
        Dim filaI As Integer
        Dim filaII As Integer
        Dim filaIII As Integer
        Dim filaIV As Integer
        Dim filaV As Integer
        Dim filaVI As Integer
        Dim dtDatos As DataTable

        Dim filaB As Integer
        Dim filaBI As Integer
        Dim filaBII As Integer
        Dim filaBIII As Integer
        Dim filaB1 As Integer
        Dim filaB2 As Integer
        Dim filaB3 As Integer
        Dim filaBIV As Integer
        Dim filaBV As Integer
        Dim filaBVI As Integer
        Dim filaBVII As Integer

        Dim Formula As String
        Dim FormulaAux As String

        ' Formula2 and Formula2Aux build the "+" sums of subsection headings for a section total,
        ' one for H and one for I.
        Dim Formula2 As String
        Dim Formula2Aux As String

#Region "I. Inmovilizado intangible"
        '200 - "Investigación" (menos la cuenta 2090):
        '201 - "Desarrollo" (menos las cuentas 2091 y 2092):
        '202 - "Propiedad industrial" (menos la cuenta 2980):
        '203 - "Propiedad Intelectual" (menos la cuenta 2983):
        '206 - "Aplicaciones informáticas" (menos las cuentas 2906 y 2807):
        '209 - "Anticipos para inmovilizado inmaterial":

        '280 - "Amortización Acumulada del Inmovilizado Intangible":

        '290 - "Deterioro de valor del inmovilizado intangible"

        dtDatos = sqlSituacion("20,280,290", ejercicio)

        ' Rows.Count is used as a Boolean, so any non-zero count writes the heading. If the query
        ' returns no rows, filaI stays 0 and the A total leaves this subsection out.
        If dtDatos.Rows.Count Then 'Si existe el dato, lo escribimos

            'BS-1
            Dim exHoja2 As Excel.Worksheet = exHoja
            ' The heading row is taken before the detail rows, so the subtotal ends up above the
            ' accounts it adds up.
            numFilas = numFilas + 1
            exRang = exHoja.Range("A" & numFilas & ":G" & numFilas)

            exRang.Merge(True)
            exRang.Value = "    I. Inmovilizado intangible."
            exRang.Font.Bold = True

            ' filaI is needed after the loop, when the subtotal formula is written back into this
            ' heading row.
            filaI = numFilas
            Formula = ""
            FormulaAux = ""

            ' A row is skipped only when both ejer_0 and ejer_1 are DBNull. A skipped row does not
            ' use a sheet row, so the detail rows of a subsection always sit in consecutive rows.
            For fila = 0 To dtDatos.Rows.Count - 1

                With dtDatos.Rows(fila)

                    If Not IsDBNull(.Item("ejer_0")) OrElse Not IsDBNull(.Item("ejer_1")) Then

                        numFilas = numFilas + 1

                        With exHoja.Range("A" & numFilas & ":G" & numFilas)
                            .Merge(True)
                            ' Inside this With, "." refers to the Excel range. That is why the
                            ' DataRow fields are read through dtDatos.Rows(fila) in full.
                            .Value = "         (" & dtDatos.Rows(fila).Item("cuenta") & ") " & dtDatos.Rows(fila).Item("descripcion")

                            ' A zero amount leaves the cell blank rather than showing 0.00. SUM
                            ' treats a blank cell as zero, so the subtotal does not change.
                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_1")) AndAlso dtDatos.Rows(fila).Item("ejer_1") <> 0 Then
                                exHoja.Range("H" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_1")
                                ' Two decimals and no thousands separator. A negative amount is
                                ' shown with a leading minus.
                                exHoja.Range("H" & numFilas).NumberFormat = "###0.00"
                            End If

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_0")) AndAlso dtDatos.Rows(fila).Item("ejer_0") <> 0 Then

                                exHoja.Range("I" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_0")
                                exHoja.Range("I" & numFilas).NumberFormat = "###0.00"
                            End If
                        End With

                        ' Cell references are joined with ":", Excel's range operator. A chain of
                        ' them covers the whole block from the first to the last cell. This relies
                        ' on the detail rows being consecutive.
                        If Formula <> "" Then
                            Formula = Formula & ":"
                        End If

                        If FormulaAux <> "" Then
                            FormulaAux = FormulaAux & ":"
                        End If

                        ' Worked example: with detail rows 6, 7 and 8, Formula becomes "H6:H7:H8"
                        ' and FormulaAux "I6:I7:I8". Excel reads these as H6 through H8 and I6
                        ' through I8.
                        Formula = Formula & "H" & numFilas
                        FormulaAux = FormulaAux & "I" & numFilas
                    End If
                End With
            Next

            'Formula...
            If Formula <> "" Then
                ' Assigning a string that starts with "=" to Value makes Excel store it as a
                ' formula. Here that is "=SUM(H6:H7:H8)" in the heading row.
                exHoja2.Range("H" & filaI).Value = "=SUM(" & Formula & ")"
            End If

            If FormulaAux <> "" Then
                exHoja2.Range("I" & filaI).Value = "=SUM(" & FormulaAux & ")"
            End If
        End If

        ' Progress values are fixed per subsection and are reported even when nothing was written,
        ' so progress advances the same way for every company.
        bgwLegalizacion.ReportProgress(20)
#End Region

#Region "II. Inmovilizado material"

        '210 - "Terrenos y bienes naturales"
        '211 - "Construcciones"
        '212 - "Instalaciones técnicas"
        '213 - "Maquinaria"
        '214 - "Utillaje"
        '215 - "Otras instalaciones"
        '216 - "Mobiliario"
        '217 - "Equipos para procesos de información"
        '218 - "Elementos de transporte"
        '219 - "Otro Inmovilizado material"

        '29100 - "Deterioro de valor de terrenos y bienes naturales"
        '29110 - "Deterioro de valor de construcciones"
        '29120 - "Deterioro de valor de instalaciones técnicas"
        '29130 - "Deterioro de valor de maquinaria"
        '29140 - "Deterioro de valor de utillaje"
        '29150 - "Deterioro de valor de otras instalari"
        '29160 - "Deterioro de valor de mobiliario"
        '29170 - "Deterioro de valor de equipos proceso"
        '29180 - "Deterioro de valor de elementos de transporte"
        '29190 - "Deterioro de valor de otro inmovilizado material"

        '281 - "Amortización Acumulada Inmovilizado Material"

        dtDatos = sqlSituacion("21,281,291,23", ejercicio)

        ' The query string also passes 23, which the account list above does not mention. The
        ' query string, not the comments, decides which accounts appear.
        If dtDatos.Rows.Count Then 'Si existe el dato, lo escribimos

            ' Same pattern as subsection I: heading row, consecutive detail rows, then SUM
            ' formulas written back into the heading row.
            Dim exHoja2 As Excel.Worksheet = exHoja
            numFilas = numFilas + 1

            With exHoja.Range("A" & numFilas & ":G" & numFilas)
                .Merge(True)
                .Value = "    II. Inmovilizado material."
                .Font.Bold = True
            End With

            filaII = numFilas
            Formula = ""
            FormulaAux = ""

            For fila = 0 To dtDatos.Rows.Count - 1

                With dtDatos.Rows(fila)

                    If Not IsDBNull(.Item("ejer_0")) OrElse Not IsDBNull(.Item("ejer_1")) Then

                        numFilas = numFilas + 1

                        With exHoja.Range("A" & numFilas & ":G" & numFilas)
                            .Merge(True)
                            .Value = "         (" & dtDatos.Rows(fila).Item("cuenta") & ") " & dtDatos.Rows(fila).Item("descripcion")

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_1")) AndAlso dtDatos.Rows(fila).Item("ejer_1") <> 0 Then

                                exHoja.Range("H" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_1")
                                exHoja.Range("H" & numFilas).NumberFormat = "###0.00"
                            End If

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_0")) AndAlso dtDatos.Rows(fila).Item("ejer_0") <> 0 Then

                                exHoja.Range("I" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_0")
                                exHoja.Range("I" & numFilas).NumberFormat = "###0.00"
                            End If
                        End With

                        If Formula <> "" Then
                            Formula = Formula & ":"
                        End If

                        If FormulaAux <> "" Then
                            FormulaAux = FormulaAux & ":"
                        End If

                        Formula = Formula & "H" & numFilas
                        FormulaAux = FormulaAux & "I" & numFilas
                    End If
                End With
            Next

            'Formula...
            If Formula <> "" Then
                exHoja2.Range("H" & filaII).Value = "=SUM(" & Formula & ")"
            End If

            If FormulaAux <> "" Then
                exHoja2.Range("I" & filaII).Value = "=SUM(" & FormulaAux & ")"
            End If
        End If

        bgwLegalizacion.ReportProgress(21)
#End Region

#Region "III. Inversiones inmobiliarias"

        '22 - "Inversio ns en terrenos y bienes naturales"
        '282 - "Amortización Acumulada de las Inversiones inmobiliarias"
        '292 - "Deterioro de las Inversiones inmobiliarias"
        dtDatos = sqlSituacion("22,282,292", ejercicio)

        ' Same pattern as subsection I, using filaIII.
        If dtDatos.Rows.Count Then 'Si existe el dato, lo escribimos

            Dim exHoja2 As Excel.Worksheet = exHoja
            numFilas = numFilas + 1

            With exHoja.Range("A" & numFilas & ":G" & numFilas)
                .Merge(True)
                .Value = "    III. Inversiones inmobiliarias."
                .Font.Bold = True
            End With

            filaIII = numFilas
            Formula = ""
            FormulaAux = ""

            For fila = 0 To dtDatos.Rows.Count - 1

                With dtDatos.Rows(fila)

                    If Not IsDBNull(.Item("ejer_0")) OrElse Not IsDBNull(.Item("ejer_1")) Then

                        numFilas = numFilas + 1

                        With exHoja.Range("A" & numFilas & ":G" & numFilas)
                            .Merge(True)
                            .Value = "         (" & dtDatos.Rows(fila).Item("cuenta") & ") " & dtDatos.Rows(fila).Item("descripcion")

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_1")) AndAlso dtDatos.Rows(fila).Item("ejer_1") <> 0 Then

                                exHoja.Range("H" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_1")
                                exHoja.Range("H" & numFilas).NumberFormat = "###0.00"
                            End If

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_0")) AndAlso dtDatos.Rows(fila).Item("ejer_0") <> 0 Then

                                exHoja.Range("I" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_0")
                                exHoja.Range("I" & numFilas).NumberFormat = "###0.00"
                            End If
                        End With

                        If Formula <> "" Then
                            Formula = Formula & ":"
                        End If

                        If FormulaAux <> "" Then
                            FormulaAux = FormulaAux & ":"
                        End If

                        Formula = Formula & "H" & numFilas
                        FormulaAux = FormulaAux & "I" & numFilas
                    End If
                End With
            Next

            'Formula...
            If Formula <> "" Then
                exHoja2.Range("H" & filaIII).Value = "=SUM(" & Formula & ")"
            End If

            If FormulaAux <> "" Then
                exHoja2.Range("I" & filaIII).Value = "=SUM(" & FormulaAux & ")"
            End If
        End If

        bgwLegalizacion.ReportProgress(22)
#End Region

#Region "IV. Inversiones en empresas del grupo y asociadas a largo plazo"

        '2400 - "Participaciones en el patrimonio neto de empresas del grupo a largo plazo – Instrumentos de patrimonio"
        '2401 - "Créditos a empresas del grupo a largo plazo"
        '2402 - "Valores representativos de deuda de empresas del grupo a largo plazo"
        '2403 - "Participaciones en el patrimonio neto de empresas asociadas a largo plazo – Instrumentos de patrimonio"
        '2404 - "Créditos a empresas asociadas a largo plazo"
        '2413 - "Valores representativos de deuda de empresas asociadas a largo plazo"
        '2414 - "Participaciones en el patrimonio neto de otras empresas vinculadas a largo plazo – Instrumentos de patrimonio"
        '2423 - "Participaciones en el patrimonio neto de empresas del grupo a largo plazo – Instrumentos de patrimonio"
        '2424 - "Créditos a empresas del grupo a largo plazo"
        '2493 - "Valores representativos de deuda de empresas del grupo a largo plazo"
        '2494 - "Deterioro de valor de valores representativos de deuda de empresas del grupo y asociadas a largo plazo"
        '293 - "Provisión por deterioro de valor de participaciones en empresas del grupo a largo plazo"
        '2943 - "Provisión por deterioro de créditos a empresas del grupo a largo plazo"
        '2944 - "Provisión por deterioro de valores representativos de deuda de empresas del grupo a largo plazo"
        '2953 - "Provisión por deterioro de créditos a empresas asociadas a largo plazo"
        '2954 - "Provisión por deterioro de valores representativos de deuda de empresas asociadas a largo plazo"
        dtDatos = sqlSituacion("2400,2401,2402,2403,2404,2413,2414,2423,2424,2493,2494,293," & _
                               "2943,2944,2953,2954", ejercicio)

        ' The account list is one comma-separated string passed to sqlSituacion. This subsection
        ' mixes codes of three and four digits.
        If dtDatos.Rows.Count Then 'Si existe el dato, lo escribimos

            Dim exHoja2 As Excel.Worksheet = exHoja
            numFilas = numFilas + 1

            With exHoja.Range("A" & numFilas & ":G" & numFilas)
                .Merge(True)
                .Value = "    IV. Inversiones en empresas del grupo y asociadas a largo plazo."
                .Font.Bold = True
            End With

            filaIV = numFilas
            Formula = ""
            FormulaAux = ""

            For fila = 0 To dtDatos.Rows.Count - 1

                With dtDatos.Rows(fila)

                    If Not IsDBNull(.Item("ejer_0")) OrElse Not IsDBNull(.Item("ejer_1")) Then

                        numFilas = numFilas + 1

                        With exHoja.Range("A" & numFilas & ":G" & numFilas)
                            .Merge(True)
                            .Value = "         (" & dtDatos.Rows(fila).Item("cuenta") & ") " & dtDatos.Rows(fila).Item("descripcion")

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_1")) AndAlso dtDatos.Rows(fila).Item("ejer_1") <> 0 Then
                                exHoja.Range("H" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_1")
                                exHoja.Range("H" & numFilas).NumberFormat = "###0.00"
                            End If

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_0")) AndAlso dtDatos.Rows(fila).Item("ejer_0") <> 0 Then
                                exHoja.Range("I" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_0")
                                exHoja.Range("I" & numFilas).NumberFormat = "###0.00"
                            End If
                        End With

                        If Formula <> "" Then
                            Formula = Formula & ":"
                        End If

                        If FormulaAux <> "" Then
                            FormulaAux = FormulaAux & ":"
                        End If

                        Formula = Formula & "H" & numFilas
                        FormulaAux = FormulaAux & "I" & numFilas
                    End If
                End With
            Next

            'Formula...
            If Formula <> "" Then
                exHoja2.Range("H" & filaIV).Value = "=SUM(" & Formula & ")"
            End If

            If FormulaAux <> "" Then
                exHoja2.Range("I" & filaIV).Value = "=SUM(" & FormulaAux & ")"
            End If
        End If

        bgwLegalizacion.ReportProgress(23)
#End Region

#Region "V. Inversiones financieras a largo plazo"
        '2405 - "Participaciones en el patrimonio neto de empresas asociadas a largo plazo – Instrumentos de patrimonio"
        '2415 - "Participaciones en el patrimonio neto de otras empresas vinculadas a largo plazo – Instrumentos de patrimonio"
        '2425 - "Participaciones en el patrimonio neto de empresas asociadas a largo plazo – Instrumentos de patrimonio"
        '2495 - "Deterioro de valor de valores representativos de deuda de empresas asociadas a largo plazo"
        '250 - "Inversiones financieras a largo plazo en instrumentos de patrimonio"

        '251 - "Valores representativos de deuda a largo plazo"
        '252 - "Créditos a largo plazo"

        '253 - "Créditos a empresas a largo plazo"
        '254 - "Créditos a largo plazo por enajenación de inmovilizado"
        '255 - "Valores representativos de deuda a largo plazo de entidades del grupo, multigrupo y asociadas"
        '258 - "Imposiciones a largo plazo"
        '259 - "Desembolsos pendientes sobre acciones o participaciones a largo plazo"
        '26 - "Inversio ns financieras a largo plazo en instrumentos de patrimonio"
        '297 - "Provisión por deterioro de valor de otras inversiones financieras a largo plazo"
        '298 - "Provisión por deterioro de valor de inversiones financieras a largo plazo"
        '2945 - "Provisión por deterioro de valores representativos de deuda de empresas asociadas a largo plazo"
        '2955 - "Provisión por deterioro de valores representativos de deuda de empresas asociadas a largo plazo"
        dtDatos = sqlSituacion("2405,2415,2425,2495,250,251,252,253,254,255,257,258,259,26," & _
                               "2945,2955,297,298", ejercicio)

        ' The query string also passes 257, which the account list above does not mention.
        If dtDatos.Rows.Count Then 'Si existe el dato, lo escribimos

            Dim exHoja2 As Excel.Worksheet = exHoja
            numFilas = numFilas + 1

            With exHoja.Range("A" & numFilas & ":G" & numFilas)
                .Merge(True)
                .Value = "    V. Inversiones financieras a largo plazo."
                .Font.Bold = True
            End With

            filaV = numFilas
            Formula = ""
            FormulaAux = ""

            For fila = 0 To dtDatos.Rows.Count - 1

                With dtDatos.Rows(fila)

                    If Not IsDBNull(.Item("ejer_0")) OrElse Not IsDBNull(.Item("ejer_1")) Then

                        numFilas = numFilas + 1

                        With exHoja.Range("A" & numFilas & ":G" & numFilas)
                            .Merge(True)
                            .Value = "         (" & dtDatos.Rows(fila).Item("cuenta") & ") " & dtDatos.Rows(fila).Item("descripcion")

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_1")) AndAlso dtDatos.Rows(fila).Item("ejer_1") <> 0 Then
                                exHoja.Range("H" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_1")
                                exHoja.Range("H" & numFilas).NumberFormat = "###0.00"
                            End If

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_0")) AndAlso dtDatos.Rows(fila).Item("ejer_0") <> 0 Then
                                exHoja.Range("I" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_0")
                                exHoja.Range("I" & numFilas).NumberFormat = "###0.00"
                            End If
                        End With

                        If Formula <> "" Then
                            Formula = Formula & ":"
                        End If

                        If FormulaAux <> "" Then
                            FormulaAux = FormulaAux & ":"
                        End If

                        Formula = Formula & "H" & numFilas
                        FormulaAux = FormulaAux & "I" & numFilas
                    End If
                End With
            Next

            'Formula...
            If Formula <> "" Then
                exHoja2.Range("H" & filaV).Value = "=SUM(" & Formula & ")"
            End If

            If FormulaAux <> "" Then
                exHoja2.Range("I" & filaV).Value = "=SUM(" & FormulaAux & ")"
            End If
        End If

        bgwLegalizacion.ReportProgress(24)
#End Region

#Region "VI. Activos por Impuesto diferido"

        '474 - "Activos por impuesto diferido"
        dtDatos = sqlSituacion("474", ejercicio)

        ' A single account. A single detail row still gives a valid formula, for example
        ' "=SUM(H20)".
        If dtDatos.Rows.Count Then 'Si existe el dato, lo escribimos

            Dim exHoja2 As Excel.Worksheet = exHoja
            numFilas = numFilas + 1

            With exHoja.Range("A" & numFilas & ":G" & numFilas)
                .Merge(True)
                .Value = "    VI. Activos por Impuesto diferido."
                .Font.Bold = True
            End With

            filaVI = numFilas
            Formula = ""
            FormulaAux = ""

            For fila = 0 To dtDatos.Rows.Count - 1

                With dtDatos.Rows(fila)

                    If Not IsDBNull(.Item("ejer_0")) OrElse Not IsDBNull(.Item("ejer_1")) Then

                        numFilas = numFilas + 1

                        With exHoja.Range("A" & numFilas & ":G" & numFilas)
                            .Merge(True)
                            .Value = "         (" & dtDatos.Rows(fila).Item("cuenta") & ") " & dtDatos.Rows(fila).Item("descripcion")

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_1")) AndAlso dtDatos.Rows(fila).Item("ejer_1") <> 0 Then
                                exHoja.Range("H" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_1")
                                exHoja.Range("H" & numFilas).NumberFormat = "###0.00"
                            End If

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_0")) AndAlso dtDatos.Rows(fila).Item("ejer_0") <> 0 Then
                                exHoja.Range("I" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_0")
                                exHoja.Range("I" & numFilas).NumberFormat = "###0.00"
                            End If
                        End With

                        If Formula <> "" Then
                            Formula = Formula & ":"
                        End If

                        If FormulaAux <> "" Then
                            FormulaAux = FormulaAux & ":"
                        End If

                        Formula = Formula & "H" & numFilas
                        FormulaAux = FormulaAux & "I" & numFilas
                    End If
                End With
            Next

            'Formula...
            If Formula <> "" Then
                exHoja2.Range("H" & filaVI).Value = "=SUM(" & Formula & ")"
            End If

            If FormulaAux <> "" Then
                exHoja2.Range("I" & filaVI).Value = "=SUM(" & FormulaAux & ")"
            End If
        End If

        bgwLegalizacion.ReportProgress(25)
#End Region


        ' exHoja2Aux is only another reference to the same sheet. Setting it to Nothing later does
        ' not release exHoja.
        Dim exHoja2Aux As Excel.Worksheet = exHoja

        ' The strings start as "=", and a "+" is added only once something follows that "=". This
        ' prevents a leading "+" in the formula.
        Formula2 = "="
        Formula2Aux = "="

        If filaI <> 0 Then
            If Formula2 <> "=" Then Formula2 = Formula2 & "+"
            If Formula2Aux <> "=" Then Formula2Aux = Formula2Aux & "+"

            Formula2 = Formula2 & "H" & filaI
            Formula2Aux = Formula2Aux & "I" & filaI
        End If

        If filaII <> 0 Then
            If Formula2 <> "=" Then Formula2 = Formula2 & "+"
            If Formula2Aux <> "=" Then Formula2Aux = Formula2Aux & "+"

            Formula2 = Formula2 & "H" & filaII
            Formula2Aux = Formula2Aux & "I" & filaII
        End If

        If filaIII <> 0 Then
            If Formula2 <> "=" Then Formula2 = Formula2 & "+"
            If Formula2Aux <> "=" Then Formula2Aux = Formula2Aux & "+"

            Formula2 = Formula2 & "H" & filaIII
            Formula2Aux = Formula2Aux & "I" & filaIII
        End If

        If filaIV <> 0 Then
            If Formula2 <> "=" Then Formula2 = Formula2 & "+"
            If Formula2Aux <> "=" Then Formula2Aux = Formula2Aux & "+"

            Formula2 = Formula2 & "H" & filaIV
            Formula2Aux = Formula2Aux & "I" & filaIV
        End If

        If filaV <> 0 Then
            If Formula2 <> "=" Then Formula2 = Formula2 & "+"
            If Formula2Aux <> "=" Then Formula2Aux = Formula2Aux & "+"

            Formula2 = Formula2 & "H" & filaV
            Formula2Aux = Formula2Aux & "I" & filaV
        End If

        If filaVI <> 0 Then
            If Formula2 <> "=" Then Formula2 = Formula2 & "+"
            If Formula2Aux <> "=" Then Formula2Aux = Formula2Aux & "+"

            Formula2 = Formula2 & "H" & filaVI
            Formula2Aux = Formula2Aux & "I" & filaVI
        End If

        ' The A total goes into row 4, above every subsection it adds up. It works only because
        ' the subsection subtotals are formulas in their heading rows.
        If Formula2 <> "=" Then exHoja2Aux.Range("H" & filaA).Value = Formula2
        If Formula2Aux <> "=" Then exHoja2Aux.Range("I" & filaA).Value = Formula2Aux

        ' Only the alias is cleared. exHoja stays in use for section B.
        exHoja2Aux = Nothing

#End Region

#Region "B)ACTIVO CORRIENTE"

        ' Section B starts on the next free row after the last row of section A. That row depends
        ' on how many accounts section A wrote.
        numFilas = numFilas + 1
        exRang = exHoja.Range("A" & numFilas & ":G" & numFilas)

        exRang.Merge(True)
        exRang.Value = "B) ACTIVO CORRIENTE"
        exRang.Font.Bold = True

        ' filaB is always set, so the TOTAL ACTIVO formula always includes section B.
        filaB = numFilas

#Region "I. Activos no corrientes mantenidos para la venta"
        '580 - "Activo no corrientes mantenidos para venta"
        '581 - "Inversiones inmobiliarias"
        '582 - "Inmovilizado material"
        '583 - "Otros activos no corrientes"
        '584 - "Participaciones en empresas del grupo y asociadas"
        '599 - "Deterioro de valor de activos no corrientes mantenidos para la venta"

        dtDatos = sqlSituacion("580,581,582,583,584,599", ejercicio)

        ' Same pattern as the subsections of section A, using filaBI.
        If dtDatos.Rows.Count Then 'Si existe el dato, lo escribimos

            Dim exHoja2 As Excel.Worksheet = exHoja
            numFilas = numFilas + 1

            With exHoja.Range("A" & numFilas & ":G" & numFilas)
                .Merge(True)
                .Value = "    I. Activos no corrientes mantenidos para la venta."
                .Font.Bold = True
            End With

            filaBI = numFilas
            Formula = ""
            FormulaAux = ""

            For fila = 0 To dtDatos.Rows.Count - 1

                With dtDatos.Rows(fila)

                    If Not IsDBNull(.Item("ejer_0")) OrElse Not IsDBNull(.Item("ejer_1")) Then

                        numFilas = numFilas + 1

                        With exHoja.Range("A" & numFilas & ":G" & numFilas)
                            .Merge(True)
                            .Value = "         (" & dtDatos.Rows(fila).Item("cuenta") & ") " & dtDatos.Rows(fila).Item("descripcion")

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_1")) AndAlso dtDatos.Rows(fila).Item("ejer_1") <> 0 Then
                                exHoja.Range("H" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_1")
                                exHoja.Range("H" & numFilas).NumberFormat = "###0.00"
                            End If

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_0")) AndAlso dtDatos.Rows(fila).Item("ejer_0") <> 0 Then
                                exHoja.Range("I" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_0")
                                exHoja.Range("I" & numFilas).NumberFormat = "###0.00"
                            End If
                        End With

                        If Formula <> "" Then
                            Formula = Formula & ":"
                        End If

                        If FormulaAux <> "" Then
                            FormulaAux = FormulaAux & ":"
                        End If

                        Formula = Formula & "H" & numFilas
                        FormulaAux = FormulaAux & "I" & numFilas
                    End If
                End With
            Next

            'Formula...
            If Formula <> "" Then
                exHoja2.Range("H" & filaBI).Value = "=SUM(" & Formula & ")"
            End If

            If FormulaAux <> "" Then
                exHoja2.Range("I" & filaBI).Value = "=SUM(" & FormulaAux & ")"
            End If
        End If

        bgwLegalizacion.ReportProgress(26)
#End Region

#Region "II. Existencias"

        '30  - "Comerciales"
        '31  - "Materias primas"
        '32  - "Otros aprovisionamientos"
        '33  - "Productos en curso"
        '34  - "Productos semiterminados"
        '35  - "Productos terminados"
        '36  - "Subproductos,residuos y materiales recuperados"
        '39  - "Deterioro de valor de las existencias"
        '407 - "Anticipos a proveedores"
        dtDatos = sqlSituacion("30,31,32,33,34,35,36,39,407", ejercicio)

        ' This subsection also takes 407, a group 4 account, into Existencias.
        If dtDatos.Rows.Count Then 'Si existe el dato, lo escribimos

            Dim exHoja2 As Excel.Worksheet = exHoja
            numFilas = numFilas + 1

            With exHoja.Range("A" & numFilas & ":G" & numFilas)
                .Merge(True)
                .Value = "    II. Existencias."
                .Font.Bold = True
            End With

            filaBII = numFilas
            Formula = ""
            FormulaAux = ""

            For fila = 0 To dtDatos.Rows.Count - 1

                With dtDatos.Rows(fila)

                    If Not IsDBNull(.Item("ejer_0")) OrElse Not IsDBNull(.Item("ejer_1")) Then

                        numFilas = numFilas + 1

                        With exHoja.Range("A" & numFilas & ":G" & numFilas)
                            .Merge(True)
                            .Value = "         (" & dtDatos.Rows(fila).Item("cuenta") & ") " & dtDatos.Rows(fila).Item("descripcion")

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_1")) AndAlso dtDatos.Rows(fila).Item("ejer_1") <> 0 Then

                                exHoja.Range("H" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_1")
                                exHoja.Range("H" & numFilas).NumberFormat = "###0.00"
                            End If

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_0")) AndAlso dtDatos.Rows(fila).Item("ejer_0") <> 0 Then

                                exHoja.Range("I" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_0")
                                exHoja.Range("I" & numFilas).NumberFormat = "###0.00"
                            End If
                        End With

                        If Formula <> "" Then
                            Formula = Formula & ":"
                        End If

                        If FormulaAux <> "" Then
                            FormulaAux = FormulaAux & ":"
                        End If

                        Formula = Formula & "H" & numFilas
                        FormulaAux = FormulaAux & "I" & numFilas
                    End If
                End With
            Next

            'Formula...
            If Formula <> "" Then
                exHoja2.Range("H" & filaBII).Value = "=SUM(" & Formula & ")"
            End If

            If FormulaAux <> "" Then
                exHoja2.Range("I" & filaBII).Value = "=SUM(" & FormulaAux & ")"
            End If
        End If

        bgwLegalizacion.ReportProgress(27)
#End Region

#Region "III. Deudores comerciales y otras cuentas a cobrar"

        ' Subsection III is written with no query check, so its heading always appears and
        ' filaBIII is never 0. The B total always refers to it, even when items 1 to 3 are all
        ' absent.
        numFilas = numFilas + 1

        With exHoja.Range("A" & numFilas & ":G" & numFilas)
            .Merge(True)
            .Value = "    III. Deudores comerciales y otras cuentas a cobrar."
            .Font.Bold = True
        End With

        ' filaBIII is the row that later receives the "+" formula of items 1, 2 and 3.
        filaBIII = numFilas

#Region "1. Clientes por ventas y prestaciones de servicios"

        '430 - "Clientes"
        '431 - "Clientes eff. descontados"
        '432 - "Clientes, empresas del grupo y asociadas"
        '433 - "Clientes de dudoso cobro"
        '434 - "Clientes, insolvencias provisionales"
        '435 - "Deudores, empresas grupo y asoc"
        '436 - "Deudores de dudoso cobro"
        '437 - "Envases y embalajes a devolver"
        '490 - "Deterioro de valor de créditos p Operaciones comportamiento"
        '493 - "Deterioro de valor de créditos p. Operaciones comercial"
        dtDatos = sqlSituacion("430,431,432,433,434,435,436,437,490,493", ejercicio)

        ' Items 1 to 3 are subheadings below III. They are not bold, which sets them apart from
        ' the numbered subsections.
        If dtDatos.Rows.Count Then 'Si existe el dato, lo escribimos

            Dim exHoja2 As Excel.Worksheet = exHoja
            numFilas = numFilas + 1

            With exHoja.Range("A" & numFilas & ":G" & numFilas)
                .Merge(True)
                .Value = "      1. Clientes por ventas y prestaciones de servicios."
            End With

            ' filaB1 is 0 unless this query returns rows. Only rows that are not 0 are added into
            ' the III total.
            filaB1 = numFilas
            Formula = ""
            FormulaAux = ""

            For fila = 0 To dtDatos.Rows.Count - 1

                With dtDatos.Rows(fila)

                    If Not IsDBNull(.Item("ejer_0")) OrElse Not IsDBNull(.Item("ejer_1")) Then

                        numFilas = numFilas + 1

                        With exHoja.Range("A" & numFilas & ":G" & numFilas)
                            .Merge(True)
                            .Value = "         (" & dtDatos.Rows(fila).Item("cuenta") & ") " & dtDatos.Rows(fila).Item("descripcion")

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_1")) AndAlso dtDatos.Rows(fila).Item("ejer_1") <> 0 Then

                                exHoja.Range("H" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_1")
                                exHoja.Range("H" & numFilas).NumberFormat = "###0.00"
                            End If

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_0")) AndAlso dtDatos.Rows(fila).Item("ejer_0") <> 0 Then

                                exHoja.Range("I" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_0")
                                exHoja.Range("I" & numFilas).NumberFormat = "###0.00"
                            End If
                        End With

                        If Formula <> "" Then
                            Formula = Formula & ":"
                        End If

                        If FormulaAux <> "" Then
                            FormulaAux = FormulaAux & ":"
                        End If

                        Formula = Formula & "H" & numFilas
                        FormulaAux = FormulaAux & "I" & numFilas
                    End If
                End With
            Next

            'Formula...
            If Formula <> "" Then
                exHoja2.Range("H" & filaB1).Value = "=SUM(" & Formula & ")"
            End If

            If FormulaAux <> "" Then
                exHoja2.Range("I" & filaB1).Value = "=SUM(" & FormulaAux & ")"
            End If
        End If

        bgwLegalizacion.ReportProgress(28)
#End Region

#Region "2.  Accionistas (socios) por desembolsos exigidos"
        '5580 - "Accionis tas (socios) por desembolsos exigidos"
        dtDatos = sqlSituacion("5580", ejercicio)

        ' Same pattern for item 2, with its single account 5580.
        If dtDatos.Rows.Count Then 'Si existe el dato, lo escribimos

            Dim exHoja2 As Excel.Worksheet = exHoja
            numFilas = numFilas + 1

            With exHoja.Range("A" & numFilas & ":G" & numFilas)
                .Merge(True)
                .Value = "      2. Accionistas (socios) por desembolsos exigidos."
            End With

            filaB2 = numFilas
            Formula = ""
            FormulaAux = ""

            For fila = 0 To dtDatos.Rows.Count - 1

                With dtDatos.Rows(fila)

                    If Not IsDBNull(.Item("ejer_0")) OrElse Not IsDBNull(.Item("ejer_1")) Then

                        numFilas = numFilas + 1

                        With exHoja.Range("A" & numFilas & ":G" & numFilas)
                            .Merge(True)
                            .Value = "         (" & dtDatos.Rows(fila).Item("cuenta") & ") " & dtDatos.Rows(fila).Item("descripcion")

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_1")) AndAlso dtDatos.Rows(fila).Item("ejer_1") <> 0 Then
                                exHoja.Range("H" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_1")
                                exHoja.Range("H" & numFilas).NumberFormat = "###0.00"
                            End If

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_0")) AndAlso dtDatos.Rows(fila).Item("ejer_0") <> 0 Then
                                exHoja.Range("I" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_0")
                                exHoja.Range("I" & numFilas).NumberFormat = "###0.00"
                            End If
                        End With

                        If Formula <> "" Then
                            Formula = Formula & ":"
                        End If

                        If FormulaAux <> "" Then
                            FormulaAux = FormulaAux & ":"
                        End If

                        Formula = Formula & "H" & numFilas
                        FormulaAux = FormulaAux & "I" & numFilas
                    End If
                End With
            Next

            'Formula...
            If Formula <> "" Then
                exHoja2.Range("H" & filaB2).Value = "=SUM(" & Formula & ")"
            End If

            If FormulaAux <> "" Then
                exHoja2.Range("I" & filaB2).Value = "=SUM(" & FormulaAux & ")"
            End If
        End If

        bgwLegalizacion.ReportProgress(29)
#End Region

#Region "3. Otros deudores"

        '44 - "Deudores varios"
        '460 - "Anticipos de remuneraciones"
        '470 - "Hacienda Pública, deudora por diversos conceptos"
        '471 - "Organism os Seguridad Social, deudores"
        '472 - "Hacienda Pública, IVA soportado"
        '473 - "Hacienda Pública, retenciones y pagos a cuenta"
        '5531 - "Dividendo activo a cobrar"
        '5533 - "Intereses a corto plazo de valores representativos de deuda"
        '544 - "Créditos a corto plazoo por enajenación de inmovilizado"
        dtDatos = sqlSituacion("44,460,470,471,472,473,5531,5533,544", ejercicio)

        ' Same pattern for item 3. The accounts 5531, 5533 and 544 from group 5 are counted here
        ' as other debtors.
        If dtDatos.Rows.Count Then 'Si existe el dato, lo escribimos

            Dim exHoja2 As Excel.Worksheet = exHoja
            numFilas = numFilas + 1

            With exHoja.Range("A" & numFilas & ":G" & numFilas)
                .Merge(True)
                .Value = "      3. Otros deudores."
            End With

            filaB3 = numFilas
            Formula = ""
            FormulaAux = ""

            For fila = 0 To dtDatos.Rows.Count - 1

                With dtDatos.Rows(fila)

                    If Not IsDBNull(.Item("ejer_0")) OrElse Not IsDBNull(.Item("ejer_1")) Then

                        numFilas = numFilas + 1

                        With exHoja.Range("A" & numFilas & ":G" & numFilas)
                            .Merge(True)
                            .Value = "         (" & dtDatos.Rows(fila).Item("cuenta") & ") " & dtDatos.Rows(fila).Item("descripcion")

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_1")) AndAlso dtDatos.Rows(fila).Item("ejer_1") <> 0 Then
                                exHoja.Range("H" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_1")
                                exHoja.Range("H" & numFilas).NumberFormat = "###0.00"
                            End If

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_0")) AndAlso dtDatos.Rows(fila).Item("ejer_0") <> 0 Then
                                exHoja.Range("I" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_0")
                                exHoja.Range("I" & numFilas).NumberFormat = "###0.00"
                            End If
                        End With

                        If Formula <> "" Then
                            Formula = Formula & ":"
                        End If

                        If FormulaAux <> "" Then
                            FormulaAux = FormulaAux & ":"
                        End If

                        Formula = Formula & "H" & numFilas
                        FormulaAux = FormulaAux & "I" & numFilas
                    End If
                End With
            Next

            'Formula...
            If Formula <> "" Then
                exHoja2.Range("H" & filaB3).Value = "=SUM(" & Formula & ")"
            End If

            If FormulaAux <> "" Then
                exHoja2.Range("I" & filaB3).Value = "=SUM(" & FormulaAux & ")"
            End If
        End If

        bgwLegalizacion.ReportProgress(30)
#End Region

        ' The III total adds the item headings with "+", not with a SUM range. The item blocks
        ' have their own detail rows between them, so a range would count those rows twice.
        exHoja2Aux = exHoja

        Formula2 = "="
        Formula2Aux = "="

        If filaB1 <> 0 Then
            If Formula2 <> "=" Then Formula2 = Formula2 & "+"
            If Formula2Aux <> "=" Then Formula2Aux = Formula2Aux & "+"

            Formula2 = Formula2 & "H" & filaB1
            Formula2Aux = Formula2Aux & "I" & filaB1
        End If

        If filaB2 <> 0 Then
            If Formula2 <> "=" Then Formula2 = Formula2 & "+"
            If Formula2Aux <> "=" Then Formula2Aux = Formula2Aux & "+"

            Formula2 = Formula2 & "H" & filaB2
            Formula2Aux = Formula2Aux & "I" & filaB2
        End If

        If filaB3 <> 0 Then
            If Formula2 <> "=" Then Formula2 = Formula2 & "+"
            If Formula2Aux <> "=" Then Formula2Aux = Formula2Aux & "+"

            Formula2 = Formula2 & "H" & filaB3
            Formula2Aux = Formula2Aux & "I" & filaB3
        End If

        ' Worked example: with items 1 at row 20 and 3 at row 27, the III row gets "=H20+H27" and
        ' "=I20+I27".
        If Formula2 <> "=" Then exHoja2Aux.Range("H" & filaBIII).Value = Formula2
        If Formula2Aux <> "=" Then exHoja2Aux.Range("I" & filaBIII).Value = Formula2Aux

        exHoja2Aux = Nothing
#End Region

#Region "IV.Inversiones en empresas del grupo y asociadas a corto plazo"

        '5303 - "Participaciones en el patrimonio neto de empresas del grupo a corto plazo – Instrumentos de patrimonio"
        '5304 - "Créditos a empresas del grupo a corto plazo"
        '5313 - "Valores representativos de deuda de empresas del grupo a corto plazo"
        '5314 - "Participaciones en el patrimonio neto de empresas asociadas a corto plazo – Instrumentos de patrimonio"
        '5323 - "Créditos a empresas asociadas a corto plazo"
        '5324 - "Valores representativos de deuda de empresas asociadas a corto plazo"
        '5333 - "Participaciones en el patrimonio neto de otras empresas vinculadas a corto plazo – Instrumentos de patrimonio"
        '5334 - "Créditos a otras empresas vinculadas a corto plazo"
        '5343 - "Valores representativos de deuda de otras empresas vinculadas a corto plazo"
        '5344 - " Créditos a empresas a corto plazo"
        '5353 - "Valores representativos de deuda de empresas del grupo a corto plazo"
        '5354 - "Valores representativos de deuda de empresas asociadas a corto plazo"
        '5393 - "Valores representativos de deuda de otras empresas vinculadas a corto plazo"
        '5394 - "Deterioro de valor de inversiones en el patrimonio neto"
        '5523 - "Intereses a corto plazo de créditos a empresas asociadas"
        '5524 - "Intereses a corto plazo de créditos a otras empresas vinculadas"
        '593 - "Provisión por deterioro de valor de participaciones en empresas del grupo a corto plazo"
        '5943 - "Provisión por deterioro de créditos a empresas del grupo a corto plazo"
        '5944 - "Provisión por deterioro de valores representativos de deuda de empresas del grupo a corto plazo"
        '5953 - "Provisión por deterioro de créditos a empresas asociadas a corto plazo"
        '5954 - "Provisión por deterioro de valores representativos de deuda de empresas asociadas a corto plazo"

        dtDatos = sqlSituacion("5303,5304,5313,5314,5323,5324,5333,5334,5343,5344,5353,5354,5393,5394,5523,5524," & _
                               "593,5943,5944,5953,5954", ejercicio)

        ' Same pattern as the other subsections, using filaBIV.
        If dtDatos.Rows.Count Then 'Si existe el dato, lo escribimos

            Dim exHoja2 As Excel.Worksheet = exHoja
            numFilas = numFilas + 1

            With exHoja.Range("A" & numFilas & ":G" & numFilas)
                .Merge(True)
                .Value = "    IV. Inversiones en empresas del grupo y asociadas a corto plazo."
                .Font.Bold = True
            End With

            filaBIV = numFilas
            Formula = ""
            FormulaAux = ""

            For fila = 0 To dtDatos.Rows.Count - 1

                With dtDatos.Rows(fila)

                    If Not IsDBNull(.Item("ejer_0")) OrElse Not IsDBNull(.Item("ejer_1")) Then

                        numFilas = numFilas + 1

                        With exHoja.Range("A" & numFilas & ":G" & numFilas)
                            .Merge(True)
                            .Value = "         (" & dtDatos.Rows(fila).Item("cuenta") & ") " & dtDatos.Rows(fila).Item("descripcion")

                            ' As in every other subsection, zero amounts leave the cell blank,
                            ' but the row still falls inside the SUM range and so adds nothing.
                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_1")) AndAlso dtDatos.Rows(fila).Item("ejer_1") <> 0 Then
                                exHoja.Range("H" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_1")
                                exHoja.Range("H" & numFilas).NumberFormat = "###0.00"
                            End If

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_0")) AndAlso dtDatos.Rows(fila).Item("ejer_0") <> 0 Then
                                exHoja.Range("I" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_0")
                                exHoja.Range("I" & numFilas).NumberFormat = "###0.00"
                            End If
                        End With

                        If Formula <> "" Then
                            Formula = Formula & ":"
                        End If

                        If FormulaAux <> "" Then
                            FormulaAux = FormulaAux & ":"
                        End If

                        Formula = Formula & "H" & numFilas
                        FormulaAux = FormulaAux & "I" & numFilas
                    End If
                End With
            Next

            'Formula...
            If Formula <> "" Then
                exHoja2.Range("H" & filaBIV).Value = "=SUM(" & Formula & ")"
            End If

            If FormulaAux <> "" Then
                exHoja2.Range("I" & filaBIV).Value = "=SUM(" & FormulaAux & ")"
            End If
        End If

        bgwLegalizacion.ReportProgress(32)
#End Region

#Region "V. INVERSIONES FINANCIERAS A CORTO PLAZO"

        '5305 - "Inversio ns financieras a corto plazo en instrumentos de patrimonio"
        '5315 - "Valores representativos de deuda a corto plazo"
        '5325 - "Créditos a corto plazo"
        '5335 - "Imposiciones a corto plazo"
        '5345 - "Créditos a corto plazoo por enajenación de inmovilizado"
        '5355 - "Valores representativos de deuda empresas grupo y asociadas a corto plazo"
        '5395 - "Provisión por deterioro de valor de valores representativos de deuda de empresas vinculadas a corto plazo"
        '540 - "Inversiones financieras a corto plazo en instrumentos de patrimonio"
        '541 - "Valores representativos de deuda a corto plazo"
        '542 - "Créditos a corto plazo"

        '543 - "Créditos a corto plazoo por enajenación de inmovilizado"
        '545 - "Imposiciones a corto plazo"
        '547 - "Imposiciones a corto plazo"
        '548 - "Imposiciones a corto plazo"
        '549 - "Desembolsos pendientes sobre acciones o participaciones a corto plazo"
        '5590 - "Derivados financieros a corto plazo"
        '5593 - "Derivados financieros a corto plazo"
        '565 - "Fianzas a corto plazo"
        '566 - "Derepósitos a corto plazo"
        '5945 - "Derepósitos a corto plazo"
        '5955 - "Provisión por deterioro de créditos a otras empresas vinculadas a corto plazo"
        '597 - "Provisión por deterioro de otras inversiones financieras a corto plazo"
        '598 - "Provisión por deterioro de inversiones financieras a corto plazo"

        dtDatos = sqlSituacion("5305,5315,5325,5335,5345,5355,5395,540,541,542,543,545,546,547,548,549,5590,5593," & _
                               "565,566,5945,5955,597,598", ejercicio)

        ' The query string also passes 546, which the account list above does not mention.
        If dtDatos.Rows.Count Then 'Si existe el dato, lo escribimos

            Dim exHoja2 As Excel.Worksheet = exHoja
            numFilas = numFilas + 1

            With exHoja.Range("A" & numFilas & ":G" & numFilas)
                .Merge(True)
                .Value = "    V. Inversiones financieras a corto plazo."
                .Font.Bold = True
            End With

            filaBV = numFilas
            Formula = ""
            FormulaAux = ""

            For fila = 0 To dtDatos.Rows.Count - 1

                With dtDatos.Rows(fila)

                    If Not IsDBNull(.Item("ejer_0")) OrElse Not IsDBNull(.Item("ejer_1")) Then

                        numFilas = numFilas + 1

                        With exHoja.Range("A" & numFilas & ":G" & numFilas)
                            .Merge(True)
                            .Value = "         (" & dtDatos.Rows(fila).Item("cuenta") & ") " & dtDatos.Rows(fila).Item("descripcion")

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_1")) AndAlso dtDatos.Rows(fila).Item("ejer_1") <> 0 Then
                                exHoja.Range("H" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_1")
                                exHoja.Range("H" & numFilas).NumberFormat = "###0.00"
                            End If

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_0")) AndAlso dtDatos.Rows(fila).Item("ejer_0") <> 0 Then
                                exHoja.Range("I" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_0")
                                exHoja.Range("I" & numFilas).NumberFormat = "###0.00"
                            End If
                        End With

                        If Formula <> "" Then
                            Formula = Formula & ":"
                        End If

                        If FormulaAux <> "" Then
                            FormulaAux = FormulaAux & ":"
                        End If

                        Formula = Formula & "H" & numFilas
                        FormulaAux = FormulaAux & "I" & numFilas
                    End If
                End With
            Next

            'Formula...
            If Formula <> "" Then
                exHoja2.Range("H" & filaBV).Value = "=SUM(" & Formula & ")"
            End If

            If FormulaAux <> "" Then
                exHoja2.Range("I" & filaBV).Value = "=SUM(" & FormulaAux & ")"
            End If
        End If

        bgwLegalizacion.ReportProgress(33)
#End Region

#Region "VI. Periodificaciones a corto plazo"

        '480 - "Gastos anticipados"
        '567 - "Intereses pagados por anticipado"
        dtDatos = sqlSituacion("480,567", ejercicio)


        ' Same pattern, using filaBVI.
        If dtDatos.Rows.Count Then 'Si existe el dato, lo escribimos

            Dim exHoja2 As Excel.Worksheet = exHoja
            numFilas = numFilas + 1

            With exHoja.Range("A" & numFilas & ":G" & numFilas)
                .Merge(True)
                .Value = "    VI. Periodificaciones a corto plazo."
                .Font.Bold = True
            End With

            filaBVI = numFilas
            Formula = ""
            FormulaAux = ""

            For fila = 0 To dtDatos.Rows.Count - 1

                With dtDatos.Rows(fila)

                    If Not IsDBNull(.Item("ejer_0")) OrElse Not IsDBNull(.Item("ejer_1")) Then

                        numFilas = numFilas + 1

                        With exHoja.Range("A" & numFilas & ":G" & numFilas)
                            .Merge(True)
                            .Value = "         (" & dtDatos.Rows(fila).Item("cuenta") & ") " & dtDatos.Rows(fila).Item("descripcion")

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_1")) AndAlso dtDatos.Rows(fila).Item("ejer_1") <> 0 Then
                                exHoja.Range("H" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_1")
                                exHoja.Range("H" & numFilas).NumberFormat = "###0.00"
                            End If

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_0")) AndAlso dtDatos.Rows(fila).Item("ejer_0") <> 0 Then
                                exHoja.Range("I" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_0")
                                exHoja.Range("I" & numFilas).NumberFormat = "###0.00"
                            End If
                        End With

                        If Formula <> "" Then
                            Formula = Formula & ":"
                        End If

                        If FormulaAux <> "" Then
                            FormulaAux = FormulaAux & ":"
                        End If

                        Formula = Formula & "H" & numFilas
                        FormulaAux = FormulaAux & "I" & numFilas
                    End If
                End With
            Next

            'Formula...
            If Formula <> "" Then
                exHoja2.Range("H" & filaBVI).Value = "=SUM(" & Formula & ")"
            End If

            If FormulaAux <> "" Then
                exHoja2.Range("I" & filaBVI).Value = "=SUM(" & FormulaAux & ")"
            End If
        End If

        bgwLegalizacion.ReportProgress(34)
#End Region

#Region "VII. Efectivo y otros líquidos equivalentes"

        '57 - "Tesorería"
        dtDatos = sqlSituacion("57", ejercicio)

        ' A single group 57 goes to the cash subsection.
        If dtDatos.Rows.Count Then 'Si existe el dato, lo escribimos

            Dim exHoja2 As Excel.Worksheet = exHoja
            numFilas = numFilas + 1

            With exHoja.Range("A" & numFilas & ":G" & numFilas)
                .Merge(True)
                .Value = "    VII. Efectivo y otros líquidos equivalentes."
                .Font.Bold = True
            End With

            filaBVII = numFilas
            Formula = ""
            FormulaAux = ""

            For fila = 0 To dtDatos.Rows.Count - 1

                With dtDatos.Rows(fila)

                    If Not IsDBNull(.Item("ejer_0")) OrElse Not IsDBNull(.Item("ejer_1")) Then

                        numFilas = numFilas + 1

                        With exHoja.Range("A" & numFilas & ":G" & numFilas)
                            .Merge(True)
                            .Value = "         (" & dtDatos.Rows(fila).Item("cuenta") & ") " & dtDatos.Rows(fila).Item("descripcion")

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_1")) AndAlso dtDatos.Rows(fila).Item("ejer_1") <> 0 Then
                                exHoja.Range("H" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_1")
                                exHoja.Range("H" & numFilas).NumberFormat = "###0.00"
                            End If

                            If Not IsDBNull(dtDatos.Rows(fila).Item("ejer_0")) AndAlso dtDatos.Rows(fila).Item("ejer_0") <> 0 Then
                                exHoja.Range("I" & numFilas).Value = dtDatos.Rows(fila).Item("ejer_0")
                                exHoja.Range("I" & numFilas).NumberFormat = "###0.00"
                            End If
                        End With

                        If Formula <> "" Then
                            Formula = Formula & ":"
                        End If

                        If FormulaAux <> "" Then
                            FormulaAux = FormulaAux & ":"
                        End If

                        Formula = Formula & "H" & numFilas
                        FormulaAux = FormulaAux & "I" & numFilas
                    End If
                End With
            Next

            'Formula...
            If Formula <> "" Then
                exHoja2.Range("H" & filaBVII).Value = "=SUM(" & Formula & ")"
            End If

            If FormulaAux <> "" Then
                exHoja2.Range("I" & filaBVII).Value = "=SUM(" & FormulaAux & ")"
            End If

        End If

        bgwLegalizacion.ReportProgress(35)
#End Region

        ' The B total adds the seven subsection headings. III is always present, so Formula2
        ' always holds at least one reference.
        exHoja2Aux = exHoja

        Formula2 = "="
        Formula2Aux = "="

        ' The subsections are added in sheet order, but the result would be the same in any order.
        ' Only the fila values decide which cells are referenced.
        If filaBI <> 0 Then
            If Formula2 <> "=" Then Formula2 = Formula2 & "+"
            If Formula2Aux <> "=" Then Formula2Aux = Formula2Aux & "+"

            Formula2 = Formula2 & "H" & filaBI
            Formula2Aux = Formula2Aux & "I" & filaBI
        End If

        If filaBII <> 0 Then
            If Formula2 <> "=" Then Formula2 = Formula2 & "+"
            If Formula2Aux <> "=" Then Formula2Aux = Formula2Aux & "+"

            Formula2 = Formula2 & "H" & filaBII
            Formula2Aux = Formula2Aux & "I" & filaBII
        End If

        If filaBIII <> 0 Then
            If Formula2 <> "=" Then Formula2 = Formula2 & "+"
            If Formula2Aux <> "=" Then Formula2Aux = Formula2Aux & "+"

            Formula2 = Formula2 & "H" & filaBIII
            Formula2Aux = Formula2Aux & "I" & filaBIII
        End If

        If filaBIV <> 0 Then
            If Formula2 <> "=" Then Formula2 = Formula2 & "+"
            If Formula2Aux <> "=" Then Formula2Aux = Formula2Aux & "+"

            Formula2 = Formula2 & "H" & filaBIV
            Formula2Aux = Formula2Aux & "I" & filaBIV
        End If

        If filaBV <> 0 Then
            If Formula2 <> "=" Then Formula2 = Formula2 & "+"
            If Formula2Aux <> "=" Then Formula2Aux = Formula2Aux & "+"

            Formula2 = Formula2 & "H" & filaBV
            Formula2Aux = Formula2Aux & "I" & filaBV
        End If

        If filaBVI <> 0 Then
            If Formula2 <> "=" Then Formula2 = Formula2 & "+"
            If Formula2Aux <> "=" Then Formula2Aux = Formula2Aux & "+"

            Formula2 = Formula2 & "H" & filaBVI
            Formula2Aux = Formula2Aux & "I" & filaBVI
        End If

        If filaBVII <> 0 Then
            If Formula2 <> "=" Then Formula2 = Formula2 & "+"
            If Formula2Aux <> "=" Then Formula2Aux = Formula2Aux & "+"

            Formula2 = Formula2 & "H" & filaBVII
            Formula2Aux = Formula2Aux & "I" & filaBVII
        End If

        ' The B total goes into the B heading row, above all of its subsections, as the A total
        ' did for section A.
        If Not IsNothing(Formula2) Then exHoja2Aux.Range("H" & filaB).Value = Formula2
        If Not IsNothing(Formula2Aux) Then exHoja2Aux.Range("I" & filaB).Value = Formula2Aux

        exHoja2Aux = Nothing

        bgwLegalizacion.ReportProgress(36)
#End Region

        ' The total row comes after the last row of section B, so it sits below everything it
        ' adds.
        numFilas = numFilas + 1

        With exHoja.Range("A" & numFilas & ":G" & numFilas)
            .Merge(True)
            .Value = "TOTAL ACTIVO"
            .Font.Bold = True
        End With

        'Le agrego la raya horizontal que separa las celdas
        With exHoja.Range("A" & numFilas & ":I" & numFilas).Borders(Excel.XlBordersIndex.xlEdgeTop)
            ' This top border separates the grand total from the last detail row above it.
            .LineStyle = Excel.XlLineStyle.xlContinuous  'Constantes de Excel
            .Weight = Excel.XlBorderWeight.xlMedium
        End With

        exHoja2Aux = exHoja

        Formula2 = "="
        Formula2Aux = "="

        ' filaA is always 4 and filaB is always set, so both tests pass. Worked example: with B at
        ' row 30, the total is "=H4+H30" in H and "=I4+I30" in I.
        If filaA <> 0 Then
            If Formula2 <> "=" Then Formula2 = Formula2 & "+"
            If Formula2Aux <> "=" Then Formula2Aux = Formula2Aux & "+"

            Formula2 = Formula2 & "H" & filaA
            Formula2Aux = Formula2Aux & "I" & filaA
        End If

        If filaB <> 0 Then
            If Formula2 <> "=" Then Formula2 = Formula2 & "+"
            If Formula2Aux <> "=" Then Formula2Aux = Formula2Aux & "+"

            Formula2 = Formula2 & "H" & filaB
            Formula2Aux = Formula2Aux & "I" & filaB
        End If

        ' Only the A and B headings are added here. Adding the subsection rows as well would count
        ' every amount twice.
        If Not IsNothing(Formula2) Then exHoja2Aux.Range("H" & numFilas).Value = Formula2
        If Not IsNothing(Formula2Aux) Then exHoja2Aux.Range("I" & numFilas).Value = Formula2Aux

        exHoja2Aux = Nothing

        ' 37 is the last progress value reported by this sub. It starts at 20 with the first
        ' subsection.
        bgwLegalizacion.ReportProgress(37)
    End Sub

#End Region

#End Region

End Module
