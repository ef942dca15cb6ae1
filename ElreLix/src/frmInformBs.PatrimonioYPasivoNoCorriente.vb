' Builds the equity and non-current liability sections of a balance sheet as rows in
' lvListadoPasivo and returns each section's total. Each leaf function passes a comma-separated
' list of account codes and the date range to sqlSituacion. It reads the columns cuenta,
' descripcion and total from the returned table and appends a bold heading followed by one italic
' row per account. Each amount is negated before it is shown or summed, and the heading's amount
' cell is filled in last. deudasLp writes its own heading, then calls three leaf functions whose
' blocks land beneath it. Because every function appends to the end of the list, the order of
' calls fixes the order on screen.
Imports Microsoft.VisualBasic.Logging
Imports Spire.Pdf

Partial Public Class frmInformBs
    Inherits System.Windows.Forms.Form

#Region "Balance de situación"

    '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    '
    'A) PATRIMONIO NETO
    '

    'Ajustes por cambios de valor
    Private Function cambiosValor(ByVal fechadesde As String, ByVal fechahasta As String) As Double

        ' The codes travel to sqlSituacion as one comma-separated string, and how each code
        ' selects accounts is decided there. Adding or removing an account from this section means
        ' editing this string only.
        Dim cadenaCtas As String = "133,1340,137"

        Dim dtPC As DataTable = sqlSituacion(cadenaCtas, fechadesde, fechahasta)

        ' Assigning to the function name starts the running total, so the function returns 0 when
        ' the query yields no rows.
        cambiosValor = 0

        With lvListadoPasivo

            ' A section with no rows adds nothing to the list, not even its heading, and leaves
            ' the total at 0.
            If dtPC.Rows.Count <> 0 Then
                ' The first column holds a 1-based row number, converted to text. With 4 rows
                ' already present, the new item shows "5" and sits at index 4, which is why Count
                ' - 1 then addresses it.
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("A-2. Ajustes por cambios de valor")
                ' An empty amount cell is reserved here so the heading has three columns. The
                ' section sum is written into it once the loop below has finished.
                .Items(.Items.Count - 1).SubItems.Add("")

                ' The heading's index is saved now because Items.Count grows with every detail
                ' row, so Count - 1 would no longer point to the heading after the loop.
                Dim fila = .Items.Count - 1

                For cont = 0 To dtPC.Rows.Count - 1

                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    ' The leading spaces indent the detail under its heading, and the label reads
                    ' "(code) description" as returned by the query.
                    .Items(.Items.Count - 1).SubItems.Add("    (" & dtPC.Rows(cont)("cuenta") & ") " & dtPC.Rows(cont)("descripcion"))
                    ' A NumDigitsAfterDecimal of -1 makes FormatNumber use the default number of
                    ' decimals from the system's regional settings.
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-dtPC.Rows(cont)("total"), -1))

                    ' The displayed value and the running sum use the same negation, so the
                    ' heading always equals the sum of the rows shown. For example, totals of
                    ' -1200 and 300 display as 1,200 and -300, and the heading shows 900.
                    cambiosValor += -dtPC.Rows(cont)("total")

                Next

                ' Sub-item 2 is the amount column, after the row number (0) and the label (1).
                .Items(fila).SubItems.Item(2).Text = FormatNumber(cambiosValor, -1)
            End If

        End With

        Return cambiosValor
    End Function

    'Subvenciones, donaciones y legados recibidos.
    Private Function subvenciones(ByVal fechadesde As String, ByVal fechahasta As String) As Double

        ' Same construction as cambiosValor, only with a different set of accounts and heading.
        Dim cadenaCtas As String = "130,131,132"

        Dim dtPC As DataTable = sqlSituacion(cadenaCtas, fechadesde, fechahasta)

        subvenciones = 0

        With lvListadoPasivo

            ' If no account in the list has data, the section is left off the list and adds 0 to
            ' whatever total the caller computes.
            If dtPC.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("A-3. Subvenciones, donaciones y legados recibidos.")
                .Items(.Items.Count - 1).SubItems.Add("")

                Dim fila = .Items.Count - 1

                For cont = 0 To dtPC.Rows.Count - 1

                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("    (" & dtPC.Rows(cont)("cuenta") & ") " & dtPC.Rows(cont)("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-dtPC.Rows(cont)("total"), -1))

                    subvenciones += -dtPC.Rows(cont)("total")

                Next

                ' The heading is written after all detail rows, so it reflects exactly the rows
                ' added in the loop above.
                .Items(fila).SubItems.Item(2).Text = FormatNumber(subvenciones, -1)
            End If


        End With

        Return subvenciones
    End Function

    ''' <summary>
    ''' Libro_2, Título_4, Capítulo_1, sección_3, subsección_1_2
    ''' 
    ''' B-1. Provisiones a largo plazo.
    ''' </summary>
    Private Function provisionesLp(ByVal fechadesde As String, ByVal fechahasta As String) As Double

        ' A single code is passed here. What range of accounts it covers depends on how
        ' sqlSituacion matches codes.
        Dim cadenaCtas As String = "14"

        Dim dtPC As DataTable = sqlSituacion(cadenaCtas, fechadesde, fechahasta)

        provisionesLp = 0

        With lvListadoPasivo

            ' The heading is numbered "I." with no indentation, so it ranks at the same level as
            ' "II. Deudas a largo plazo." written by deudasLp.
            If dtPC.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("I. Provisiones a largo plazo.")
                .Items(.Items.Count - 1).SubItems.Add("")

                Dim fila = .Items.Count - 1

                For cont = 0 To dtPC.Rows.Count - 1

                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("    (" & dtPC.Rows(cont)("cuenta") & ") " & dtPC.Rows(cont)("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-dtPC.Rows(cont)("total"), -1))

                    provisionesLp += -dtPC.Rows(cont)("total")

                Next

                .Items(fila).SubItems.Item(2).Text = FormatNumber(provisionesLp, -1)
            End If

        End With

        Return provisionesLp
    End Function

    ''' <summary>
    ''' Groups three sub-sections under one heading and returns their combined total. Unlike the
    ''' leaf functions, it always writes its heading, even when none of the sub-sections has rows.
    ''' </summary>
    Private Function deudasLp(ByVal fechadesde As String, ByVal fechahasta As String) As Double

        Dim fila As Integer

        'Título
        With lvListadoPasivo
            ' The heading is appended before the sub-sections run, so their rows appear beneath it
            ' in the list.
            .Items.Add(.Items.Count + 1)
            .Items(.Items.Count - 1).Font = _negrita
            .Items(.Items.Count - 1).SubItems.Add("II. Deudas a largo plazo.")
            .Items(.Items.Count - 1).SubItems.Add("")
            ' The heading's index is kept so that its amount can be filled in after the three
            ' calls below have appended their rows.
            fila = .Items.Count - 1
        End With

        ' The order of these three calls is the order in which their blocks appear under the
        ' heading: 1, 2, 3. Each call adds its own rows and returns 0 if it added none.
        Dim deudasEmpresasCredito = deudasEntidadesCreditoLp(fechadesde, fechahasta)
        Dim acreedoresArrFinan = acreedoreArradFinancieroLp(fechadesde, fechahasta)
        Dim otrasDeudas = otrasDeudasLp(fechadesde, fechahasta)

        ' For example, totals of 5,000, 0 and 750 give 5,750. If all three sub-sections are empty,
        ' the heading stays in the list with a formatted zero.
        deudasLp = deudasEmpresasCredito + acreedoresArrFinan + otrasDeudas

        'Introducción de la suma de los 3 sumandos
        lvListadoPasivo.Items(fila).SubItems.Item(2).Text = FormatNumber(deudasLp, -1)

        Return deudasLp

    End Function

    ''' <summary>
    ''' Libro_2, Título_4, Capítulo_1, sección_3, subsección_1_2
    ''' 
    ''' B-2-1. Deudas a largo plazo con entidades de crédito.
    ''' </summary>
    Private Function deudasEntidadesCreditoLp(ByVal fechadesde As String, ByVal fechahasta As String) As Double

        ' This leaf function indents its heading and detail rows one level deeper than the
        ' top-level sections, because it sits under the heading written by deudasLp.
        Dim cadenaCtas As String = "1605,170"

        Dim dtPC As DataTable = sqlSituacion(cadenaCtas, fechadesde, fechahasta)

        deudasEntidadesCreditoLp = 0

        With lvListadoPasivo

            If dtPC.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                ' The number "1." matches the first position in the call order inside deudasLp.
                ' Calling the sub-sections in another order would make the numbers run out of
                ' sequence.
                .Items(.Items.Count - 1).SubItems.Add("    1. Deudas con entidades de crédito.")
                .Items(.Items.Count - 1).SubItems.Add("")

                Dim fila = .Items.Count - 1

                For cont = 0 To dtPC.Rows.Count - 1

                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & dtPC.Rows(cont)("cuenta") & ") " & dtPC.Rows(cont)("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-dtPC.Rows(cont)("total"), -1))

                    deudasEntidadesCreditoLp += -dtPC.Rows(cont)("total")

                Next

                .Items(fila).SubItems.Item(2).Text = FormatNumber(deudasEntidadesCreditoLp, -1)
            End If


        End With

        Return deudasEntidadesCreditoLp
    End Function

    ''' <summary>
    ''' Libro_2, Título_4, Capítulo_1, sección_3, subsección_1_2
    ''' 
    ''' B-2-2. Acreedores por arrendamiento financiero a largo plazo.
    ''' </summary>
    Private Function acreedoreArradFinancieroLp(ByVal fechadesde As String, ByVal fechahasta As String) As Double

        Dim cadenaCtas As String = "1625,174"

        ' Here the sum is kept in a local variable rather than in the function name. The value
        ' returned is the same.
        Dim deudasAcreedoresArradFinLp As Double
        Dim dtPC As DataTable = sqlSituacion(cadenaCtas, fechadesde, fechahasta)

        deudasAcreedoresArradFinLp = 0

        With lvListadoPasivo

            If dtPC.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                ' Numbered "2.", so it must stay the second call in deudasLp.
                .Items(.Items.Count - 1).SubItems.Add("    2. Acreedores por arrendamiento financiero.")
                .Items(.Items.Count - 1).SubItems.Add("")

                Dim fila = .Items.Count - 1

                For cont = 0 To dtPC.Rows.Count - 1

                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & dtPC.Rows(cont)("cuenta") & ") " & dtPC.Rows(cont)("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-dtPC.Rows(cont)("total"), -1))

                    deudasAcreedoresArradFinLp += -dtPC.Rows(cont)("total")

                Next

                .Items(fila).SubItems.Item(2).Text = FormatNumber(deudasAcreedoresArradFinLp, -1)
            End If


        End With

        Return deudasAcreedoresArradFinLp
    End Function

    ''' <summary>
    ''' Libro_2, Título_4, Capítulo_1, sección_3, subsección_1_2
    ''' 
    ''' B-2-3. Otras deudas a largo plazo.
    ''' </summary>
    Private Function otrasDeudasLp(ByVal fechadesde As String, ByVal fechahasta As String) As Double

        ' The catch-all list for the remaining long-term debt accounts. An account added here and
        ' also to one of the two lists above would be counted twice in deudasLp's total.
        Dim cadenaCtas As String = "1615,1635,171,172,173,175,176,177,178,179,180,185,189"

        Dim dtPC As DataTable = sqlSituacion(cadenaCtas, fechadesde, fechahasta)

        otrasDeudasLp = 0

        With lvListadoPasivo

            If dtPC.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                ' Numbered "3.", so it must stay the last of the three calls in deudasLp.
                .Items(.Items.Count - 1).SubItems.Add("    3. Otras deudas a largo plazo.")
                .Items(.Items.Count - 1).SubItems.Add("")

                Dim fila = .Items.Count - 1

                For cont = 0 To dtPC.Rows.Count - 1

                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & dtPC.Rows(cont)("cuenta") & ") " & dtPC.Rows(cont)("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-dtPC.Rows(cont)("total"), -1))

                    otrasDeudasLp += -dtPC.Rows(cont)("total")

                Next

                .Items(fila).SubItems.Item(2).Text = FormatNumber(otrasDeudasLp, -1)
            End If


        End With

        Return otrasDeudasLp
    End Function

    ''' <summary>
    ''' Libro_2, Título_4, Capítulo_1, sección_3, subsección_3
    ''' 
    ''' B-3. Deudas con empresas del grupo y asociadas a largo plazo.
    ''' </summary>
    Private Function deudasEmpresasGrupoLp(ByVal fechadesde As String, ByVal fechahasta As String) As Double

        ' These four-digit codes differ from the ones in the three sub-sections of deudasLp, so
        ' the same account is not counted both here and there.
        Dim cadenaCtas As String = "1603,1604,1613,1614,1623,1624,1633,1634"

        Dim dtPC As DataTable = sqlSituacion(cadenaCtas, fechadesde, fechahasta)

        deudasEmpresasGrupoLp = 0

        With lvListadoPasivo

            If dtPC.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                ' This is a top-level heading, "III.", while its detail rows use the deeper
                ' eight-space indent of the sub-sections.
                .Items(.Items.Count - 1).SubItems.Add("III. Deudas con empresas del grupo y asociadas a largo plazo.")
                .Items(.Items.Count - 1).SubItems.Add("")

                Dim fila = .Items.Count - 1

                For cont = 0 To dtPC.Rows.Count - 1

                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & dtPC.Rows(cont)("cuenta") & ") " & dtPC.Rows(cont)("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-dtPC.Rows(cont)("total"), -1))

                    deudasEmpresasGrupoLp += -dtPC.Rows(cont)("total")

                Next

                .Items(fila).SubItems.Item(2).Text = FormatNumber(deudasEmpresasGrupoLp, -1)
            End If

        End With

        Return deudasEmpresasGrupoLp
    End Function

    ''' <summary>
    ''' Libro_2, Título_4, Capítulo_1, sección_3
    ''' 
    ''' B-4. Pasivos a largo plazo por impuesto diferido.
    ''' </summary>
    Private Function impuestoDiferido(ByVal fechadesde As String, ByVal fechahasta As String) As Double

        ' Only one code is listed. The same negation applies, so a negative total in the data
        ' appears as a positive liability.
        Dim cadenaCtas As String = "479"

        Dim dtPC As DataTable = sqlSituacion(cadenaCtas, fechadesde, fechahasta)

        impuestoDiferido = 0

        With lvListadoPasivo

            If dtPC.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                ' Numbered "IV.", so the caller must run this after deudasEmpresasGrupoLp for the
                ' Roman numerals to stay in order.
                .Items(.Items.Count - 1).SubItems.Add("IV. Pasivos por impuesto diferido.")
                .Items(.Items.Count - 1).SubItems.Add("")

                Dim fila = .Items.Count - 1

                For cont = 0 To dtPC.Rows.Count - 1

                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & dtPC.Rows(cont)("cuenta") & ") " & dtPC.Rows(cont)("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-dtPC.Rows(cont)("total"), -1))

                    impuestoDiferido += -dtPC.Rows(cont)("total")

                Next

                .Items(fila).SubItems.Item(2).Text = FormatNumber(impuestoDiferido, -1)
            End If

        End With

        Return impuestoDiferido
    End Function

    ''' <summary>
    ''' Libro_2, Título_4, Capítulo_1, sección_3
    ''' 
    ''' B-5. Periodificaciones a largo plazo.
    ''' </summary>
    Private Function periodificacionesLp(ByVal fechadesde As String, ByVal fechahasta As String) As Double

        ' Uses a single code, with the same heading, detail and sum construction as the sections
        ' above.
        Dim cadenaCtas As String = "181"

        Dim dtPC As DataTable = sqlSituacion(cadenaCtas, fechadesde, fechahasta)

        periodificacionesLp = 0

        With lvListadoPasivo

            If dtPC.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                ' Numbered "V.", the last of the numbered sections written by this part of the
                ' class.
                .Items(.Items.Count - 1).SubItems.Add("V. Periodificaciones a largo plazo.")
                .Items(.Items.Count - 1).SubItems.Add("")

                Dim fila = .Items.Count - 1

                For cont = 0 To dtPC.Rows.Count - 1

                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & dtPC.Rows(cont)("cuenta") & ") " & dtPC.Rows(cont)("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-dtPC.Rows(cont)("total"), -1))

                    periodificacionesLp += -dtPC.Rows(cont)("total")

                Next

                .Items(fila).SubItems.Item(2).Text = FormatNumber(periodificacionesLp, -1)
            End If

        End With

        Return periodificacionesLp
    End Function

    ''' <summary>
    ''' Libro_2, Título_3, Capítulo_2, sección_4
    ''' 
    ''' D-1. Pasivos vinculados con activos no corrientes mantenidos para la venta.
    ''' </summary>
    Private Function pasivosVinculados(ByVal fechadesde As String, ByVal fechahasta As String) As Double

        ' These codes form a separate group, so the block starts again at "I." under its own part
        ' of the sheet.
        Dim cadenaCtas As String = "585,586,587,588,589"

        Dim dtPC As DataTable = sqlSituacion(cadenaCtas, fechadesde, fechahasta)

        pasivosVinculados = 0

        With lvListadoPasivo

            If dtPC.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                ' Numbered "I." at the start of its group. Where the block lands depends on when
                ' the caller invokes this function relative to the other sections.
                .Items(.Items.Count - 1).SubItems.Add("I. Pasivos vinculados con activos no corrientes mantenidos para la venta.")
                .Items(.Items.Count - 1).SubItems.Add("")

                Dim fila = .Items.Count - 1

                For cont = 0 To dtPC.Rows.Count - 1

                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & dtPC.Rows(cont)("cuenta") & ") " & dtPC.Rows(cont)("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-dtPC.Rows(cont)("total"), -1))

                    pasivosVinculados += -dtPC.Rows(cont)("total")

                Next

                .Items(fila).SubItems.Item(2).Text = FormatNumber(pasivosVinculados, -1)
            End If

        End With

        Return pasivosVinculados
    End Function

    ''' <summary>
    ''' Libro_2, Título_4, Capítulo_1, sección_3, subsección_1_3
    ''' 
    ''' C-1. Provisiones a corto plazo.
    ''' </summary>
    Private Function provisionesCp(ByVal fechadesde As String, ByVal fechahasta As String) As Double

        ' Two codes are passed here, and the block is labelled as short-term provisions.
        Dim cadenaCtas As String = "499,529"

        ' Inside provisionesCp, the name provisionesLp refers to this local variable and not to
        ' the function of that name above. It holds the short-term total that is returned.
        Dim provisionesLp As Double
        Dim dtPC As DataTable = sqlSituacion(cadenaCtas, fechadesde, fechahasta)

        provisionesLp = 0

        With lvListadoPasivo

            If dtPC.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                ' Numbered "II.", so the caller must invoke this right after the section that
                ' writes "I." in the same group for the numbering to read correctly.
                .Items(.Items.Count - 1).SubItems.Add("II. Provisiones a corto plazo.")
                .Items(.Items.Count - 1).SubItems.Add("")

                Dim fila = .Items.Count - 1

                For cont = 0 To dtPC.Rows.Count - 1

                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & dtPC.Rows(cont)("cuenta") & ") " & dtPC.Rows(cont)("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-dtPC.Rows(cont)("total"), -1))

                    provisionesLp += -dtPC.Rows(cont)("total")

                Next

                ' As in every section, the heading is back-filled from the local sum. Changing the
                ' sign rule above would change both the detail rows and this total.
                .Items(fila).SubItems.Item(2).Text = FormatNumber(provisionesLp, -1)
            End If

        End With

        Return provisionesLp
    End Function

#End Region

End Class
