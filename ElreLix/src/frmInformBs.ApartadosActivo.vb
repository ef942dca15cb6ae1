' Fills the list view lvListadoActivo with the asset side of a balance sheet, one function per
' section. Each section passes a comma-separated string of account codes and a date range to
' sqlSituacion and reads back a table with cuenta, descripcion and total columns. It then appends
' a heading row with an empty amount, adds one italic row per account, and writes the accumulated
' sum into the heading. Every function returns its sum so a caller can add sections into grand
' totals. Rows are always appended at the end, so the order of calls fixes the order of sections
' in the list.
Partial Public Class frmInformBs
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Section V of non-current assets. The heading must be added before the loop and patched
    ''' afterwards, because the section sum is only known once every account row has been read.
    ''' </summary>
    Private Function inversionesFinanciarasLp(fechadesde As String, fechahasta As String) As Double
        ' The codes go to sqlSituacion as one string with no spaces, the same format every section
        ' here uses.
        Dim grupo As String = "2405,2415,2425,2495,250,251,252,253,254,255,257,258,259,26,2945,2955,297,298"
        Dim tablaCuenta As DataTable = sqlSituacion(grupo, fechadesde, fechahasta)
        Dim suma As Double
        With lvListadoActivo
            ' An empty result adds nothing, not even the heading. The section then vanishes from
            ' the list and the function returns 0.
            If tablaCuenta.Rows.Count <> 0 Then
                ' The item text is the new row's 1-based position, because Count is read before
                ' the add. For example, with 4 rows already present, the heading shows 5.
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("V. Inversiones finacieras a largo plazo.")
                ' Subitem 1 holds the label and subitem 2 the amount. The empty string creates the
                ' amount column now so it can be overwritten once the sum exists.
                .Items(.Items.Count - 1).SubItems.Add("")
                ' x keeps the heading's index while account rows are appended beneath it. In the
                ' example above x is 4, and the account rows land at 5, 6 and so on.
                Dim x As Integer = .Items.Count - 1
                For i = 0 To tablaCuenta.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    ' Each account shows as "(code) description", indented four spaces under a
                    ' top-level heading.
                    .Items(.Items.Count - 1).SubItems.Add("    (" & tablaCuenta.Rows(i).Item("cuenta") & ") " & tablaCuenta.Rows(i).Item("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(tablaCuenta.Rows(i).Item("total")))
                    ' The total is converted implicitly to Double and summed with its sign. Totals
                    ' of 100 and -30 give a heading of 70.
                    suma += tablaCuenta.Rows(i).Item("total")
                Next
                ' The heading is located by the saved index x rather than by Count, since Count
                ' now points past the last account row.
                .Items.Item(x).SubItems.Item(2).Text = FormatNumber(suma)
            End If
        End With
        ' When nothing matched, the sum is 0, which lets callers add the result without checking
        ' whether the section was shown.
        Return suma
    End Function
    ''' <summary>
    ''' Section VI follows the same pattern as section V, here for the single code "474". With one
    ''' matching row, the heading amount equals that row's amount.
    ''' </summary>
    Private Function activosImpuestoDiferido(fechadesde As String, fechahasta As String) As Double
        Dim grupo As String = "474"
        Dim tablaCuenta As DataTable = sqlSituacion(grupo, fechadesde, fechahasta)
        Dim suma As Double
        With lvListadoActivo
            If tablaCuenta.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("VI. Activos por Impuesto diferido.")
                .Items(.Items.Count - 1).SubItems.Add("")
                Dim x As Integer = .Items.Count - 1
                For i = 0 To tablaCuenta.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("    (" & tablaCuenta.Rows(i).Item("cuenta") & ") " & tablaCuenta.Rows(i).Item("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(tablaCuenta.Rows(i).Item("total")))
                    suma += tablaCuenta.Rows(i).Item("total")
                Next
                ' The heading is patched only inside the non-empty branch, so an absent section
                ' never leaves a stray zero row.
                .Items.Item(x).SubItems.Item(2).Text = FormatNumber(suma)
            End If
        End With
        Return suma
    End Function
    Private Function actNoCorrientesMantVenta(fechadesde As String, fechahasta As String) As Double
        Dim grupo As String = "580,581,582,583,584,599"
        Dim tablaCuenta As DataTable = sqlSituacion(grupo, fechadesde, fechahasta)
        Dim suma As Double
        With lvListadoActivo
            If tablaCuenta.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("I. Activos no corrientes mantenidos para la venta.")
                .Items(.Items.Count - 1).SubItems.Add("")
                Dim x As Integer = .Items.Count - 1
                For i = 0 To tablaCuenta.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("    (" & tablaCuenta.Rows(i).Item("cuenta") & ") " & tablaCuenta.Rows(i).Item("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(tablaCuenta.Rows(i).Item("total")))
                    suma += tablaCuenta.Rows(i).Item("total")
                Next
                .Items.Item(x).SubItems.Item(2).Text = FormatNumber(suma)
            End If
        End With
        Return suma
    End Function
    ''' <summary>
    ''' Section II lists every returned row for its nine codes, including rows whose total is zero.
    ''' </summary>
    Private Function existencias(fechadesde As String, fechahasta As String) As Double
        Dim grupo As String = "30,31,32,33,34,35,36,39,407"
        Dim tablaCuenta As DataTable = sqlSituacion(grupo, fechadesde, fechahasta)
        Dim suma As Double
        With lvListadoActivo
            If tablaCuenta.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("II. Existencias.")
                .Items(.Items.Count - 1).SubItems.Add("")
                Dim x As Integer = .Items.Count - 1
                For i = 0 To tablaCuenta.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("    (" & tablaCuenta.Rows(i).Item("cuenta") & ") " & tablaCuenta.Rows(i).Item("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(tablaCuenta.Rows(i).Item("total")))
                    suma += tablaCuenta.Rows(i).Item("total")
                Next
                ' The heading amount goes through FormatNumber, so its look follows the same
                ' number formatting as the account rows.
                .Items.Item(x).SubItems.Item(2).Text = FormatNumber(suma)
            End If
        End With
        Return suma
    End Function
    ''' <summary>
    ''' Section III differs from the others. Its heading is added unconditionally, before any query,
    ''' so it appears even when all three subsections return nothing, and then shows 0.
    ''' </summary>
    Private Function deudoresYOtras(fechadesde As String, fechahasta As String) As Double
        Dim x As Integer
        With lvListadoActivo
            .Items.Add(.Items.Count + 1)
            .Items(.Items.Count - 1).Font = _negrita
            .Items(.Items.Count - 1).SubItems.Add("III. Deudores comerciales y otras cuentas a cobrar.")
            .Items(.Items.Count - 1).SubItems.Add("")
            ' x is captured before the subsections run, because each of them appends its own rows
            ' below this heading.
            x = .Items.Count - 1
        End With
        ' The three calls run in this order, which is also the order in which subsections 1, 2 and
        ' 3 appear in the list.
        Dim suma1 As Double = clientesServicios(fechadesde, fechahasta)
        Dim suma2 As Double = Accionistas(fechadesde, fechahasta)
        Dim suma3 As Double = otrosDeudores(fechadesde, fechahasta)
        ' The heading shows the sum of the subsection totals. For example, 1200 from customers, 0
        ' from shareholders and 300 from other debtors write 1500 here.
        Dim suma As Double = suma1 + suma2 + suma3
        lvListadoActivo.Items.Item(x).SubItems.Item(2).Text = FormatNumber(suma)
        Return suma
    End Function
    ''' <summary>
    ''' Subsection 1 of III uses the normal font instead of bold, and indents account rows eight
    ''' spaces so they nest under the section heading. Its return value feeds the total in
    ''' deudoresYOtras.
    ''' </summary>
    Private Function clientesServicios(fechadesde As String, fechahasta As String) As Double
        Dim grupo As String = "430,431,432,433,434,435,436,437,490,493"
        Dim tablaCuenta As DataTable = sqlSituacion(grupo, fechadesde, fechahasta)
        Dim suma As Double
        With lvListadoActivo
            If tablaCuenta.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _normal
                .Items(.Items.Count - 1).SubItems.Add("    1. Clientes por ventas y prestaciones de servicios.")
                .Items(.Items.Count - 1).SubItems.Add("")
                Dim x As Integer = .Items.Count - 1
                For i = 0 To tablaCuenta.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & tablaCuenta.Rows(i).Item("cuenta") & ") " & tablaCuenta.Rows(i).Item("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(tablaCuenta.Rows(i).Item("total")))
                    suma += tablaCuenta.Rows(i).Item("total")
                Next
                ' This writes the subsection's own amount. The section III total is written
                ' separately by deudoresYOtras after all three subsections have returned.
                .Items.Item(x).SubItems.Item(2).Text = FormatNumber(suma)
            End If
        End With
        Return suma
    End Function
    ''' <summary>
    ''' Subsection 2 of III queries the single code "5580". With no rows it adds nothing and
    ''' contributes 0 to the section total.
    ''' </summary>
    Private Function Accionistas(fechadesde As String, fechahasta As String) As Double
        Dim grupo As String = "5580"
        Dim tablaCuenta As DataTable = sqlSituacion(grupo, fechadesde, fechahasta)
        Dim suma As Double
        With lvListadoActivo
            If tablaCuenta.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _normal
                .Items(.Items.Count - 1).SubItems.Add("    2. Accionistas (socios) por desembolsos exigidos.")
                .Items(.Items.Count - 1).SubItems.Add("")
                Dim x As Integer = .Items.Count - 1
                For i = 0 To tablaCuenta.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & tablaCuenta.Rows(i).Item("cuenta") & ") " & tablaCuenta.Rows(i).Item("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(tablaCuenta.Rows(i).Item("total")))
                    suma += tablaCuenta.Rows(i).Item("total")
                Next
                .Items.Item(x).SubItems.Item(2).Text = FormatNumber(suma)
            End If
        End With
        Return suma
    End Function
    ''' <summary>
    ''' Subsection 3 of III follows the same layout as subsections 1 and 2. A code listed in grupo
    ''' that has no row in the result simply adds no line.
    ''' </summary>
    Private Function otrosDeudores(fechadesde As String, fechahasta As String) As Double
        Dim grupo As String = "44,460,470,471,472,473,5531,5533,544"
        Dim tablaCuenta As DataTable = sqlSituacion(grupo, fechadesde, fechahasta)
        Dim suma As Double
        With lvListadoActivo
            If tablaCuenta.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _normal
                .Items(.Items.Count - 1).SubItems.Add("    3. Otros deudores.")
                .Items(.Items.Count - 1).SubItems.Add("")
                Dim x As Integer = .Items.Count - 1
                For i = 0 To tablaCuenta.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & tablaCuenta.Rows(i).Item("cuenta") & ") " & tablaCuenta.Rows(i).Item("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(tablaCuenta.Rows(i).Item("total")))
                    suma += tablaCuenta.Rows(i).Item("total")
                Next
                .Items.Item(x).SubItems.Item(2).Text = FormatNumber(suma)
            End If
        End With
        Return suma
    End Function
    ''' <summary>
    ''' Section IV is the only section here that filters rows. Its heading is added whenever the
    ''' query returns rows, even if the filter then skips them all.
    ''' </summary>
    Private Function inversionesGrupo(fechadesde As String, fechahasta As String) As Double
        Dim grupo As String = "5303,5304,5313,5314,5323,5324,5333,5334,5343,5344,5353,5354,5393,5394,5523,5524,593,5943,5944,5953,5954"
        Dim tablaCuenta As DataTable = sqlSituacion(grupo, fechadesde, fechahasta)
        Dim suma As Double
        With lvListadoActivo
            If tablaCuenta.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("IV. Inversiones en empresas del grupo y asociadas a corto plazo.")
                .Items(.Items.Count - 1).SubItems.Add("")
                Dim x As Integer = .Items.Count - 1
                For i = 0 To tablaCuenta.Rows.Count - 1
                    ' Only accounts with a non-zero total are listed and counted, except a credit
                    ' 5523 or 5524, which the liabilities section IV lists instead. If no row
                    ' qualifies, the heading is still shown, with 0.
                    If tablaCuenta.Rows(i).Item("total") > 0 OrElse (tablaCuenta.Rows(i).Item("total") < 0 AndAlso tablaCuenta.Rows(i).Item("cuenta") <> "5523" AndAlso tablaCuenta.Rows(i).Item("cuenta") <> "5524") Then
                        ' For example, rows 5303 with 200, 5523 with -50 and 5954 with 0 list only
                        ' 5303, and both the heading and the return value are 200. Zero totals are
                        ' skipped here, while the other sections list them.
                        .Items.Add(.Items.Count + 1)
                        .Items(.Items.Count - 1).Font = _cursiva
                        .Items(.Items.Count - 1).SubItems.Add("    (" & tablaCuenta.Rows(i).Item("cuenta") & ") " & tablaCuenta.Rows(i).Item("descripcion"))
                        .Items(.Items.Count - 1).SubItems.Add(FormatNumber(tablaCuenta.Rows(i).Item("total")))
                        suma += tablaCuenta.Rows(i).Item("total")
                    End If
                Next
                ' suma holds only the rows that passed the filter, so the heading always matches
                ' the rows listed under it.
                .Items.Item(x).SubItems.Item(2).Text = FormatNumber(suma)
            End If
        End With
        Return suma
    End Function
    ''' <summary>
    ''' Section V of current assets lists every returned row for its codes with no filtering, so
    ''' negative totals lower the section sum.
    ''' </summary>
    Private Function inversionesFinancierasCp(fechadesde As String, fechahasta As String) As Double
        Dim grupo As String = "5305,5315,5325,5335,5345,5355,5395,540,541,542,543,545,546,547,548,549,5590,5593,565,566,5945,5955,597,598"
        Dim tablaCuenta As DataTable = sqlSituacion(grupo, fechadesde, fechahasta)
        Dim suma As Double
        With lvListadoActivo
            If tablaCuenta.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("V. Inversiones financieras a corto plazo.")
                .Items(.Items.Count - 1).SubItems.Add("")
                Dim x As Integer = .Items.Count - 1
                For i = 0 To tablaCuenta.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("    (" & tablaCuenta.Rows(i).Item("cuenta") & ") " & tablaCuenta.Rows(i).Item("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(tablaCuenta.Rows(i).Item("total")))
                    suma += tablaCuenta.Rows(i).Item("total")
                Next
                .Items.Item(x).SubItems.Item(2).Text = FormatNumber(suma)
            End If
        End With
        Return suma
    End Function
    ''' <summary>
    ''' Section VI covers the two codes "480" and "567". With totals 50 and 25, the heading shows 75
    ''' and 75 is returned.
    ''' </summary>
    Private Function periodificacionesCp(fechadesde As String, fechahasta As String) As Double
        Dim grupo As String = "480,567"
        Dim tablaCuenta As DataTable = sqlSituacion(grupo, fechadesde, fechahasta)
        Dim suma As Double
        With lvListadoActivo
            If tablaCuenta.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("VI. Periodificaciones a corto plazo.")
                .Items(.Items.Count - 1).SubItems.Add("")
                Dim x As Integer = .Items.Count - 1
                For i = 0 To tablaCuenta.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("    (" & tablaCuenta.Rows(i).Item("cuenta") & ") " & tablaCuenta.Rows(i).Item("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(tablaCuenta.Rows(i).Item("total")))
                    suma += tablaCuenta.Rows(i).Item("total")
                Next
                .Items.Item(x).SubItems.Item(2).Text = FormatNumber(suma)
            End If
        End With
        Return suma
    End Function
    ''' <summary>
    ''' Section VII queries the single code "57". Like the other sections, it appends at the end of
    ''' the list, so it shows wherever the caller's order of calls places it.
    ''' </summary>
    Private Function efectivoYOtros(fechadesde As String, fechahasta As String) As Double
        Dim grupo As String = "57"
        Dim tablaCuenta As DataTable = sqlSituacion(grupo, fechadesde, fechahasta)
        Dim suma As Double
        With lvListadoActivo
            If tablaCuenta.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("VII. Efectivo y otros líquidos equivalentes.")
                .Items(.Items.Count - 1).SubItems.Add("")
                Dim x As Integer = .Items.Count - 1
                For i = 0 To tablaCuenta.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("    (" & tablaCuenta.Rows(i).Item("cuenta") & ") " & tablaCuenta.Rows(i).Item("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(tablaCuenta.Rows(i).Item("total")))
                    suma += tablaCuenta.Rows(i).Item("total")
                Next
                .Items.Item(x).SubItems.Item(2).Text = FormatNumber(suma)
            End If
        End With
        ' A returned 0 cannot tell an empty result apart from rows that cancel out, such as 40 and
        ' -40. In the first case no rows are shown, in the second the heading shows 0.
        Return suma
    End Function
End Class
