' Writes a January–June balance to an Excel worksheet: a title row, a company row, a grouped
' header row, column headers and then one row per three-digit account. The account rows come from
' one query that totals every entry dated in the first half of the given year. Each entry is
' sorted by its origin and sign: opening entries go to the initial balance, and other positive or
' negative amounts go to debit or credit. A running row counter places each block below the last,
' so data starts on row 5.
Imports QRCoder
Imports System.Web
Imports Renci.SshNet
Imports Spire.Pdf
Imports System.Drawing
Imports itext.kernel.pdf.action
Imports Microsoft.Office.Interop

Partial Module modRegistroLibros

    ''' <summary>
    ''' Writes from row 1 downward and overwrites whatever is there; rwEmpresa must expose cif,
    ''' nombre, apellido1 and apellido2.
    ''' </summary>
    Private Sub balanceEneroJunio(exHoja As Excel.Worksheet, rwEmpresa As DataRow, ejercicio As Integer)
        '--- Cabecera
        Dim intFila As Integer = 1

        ' The merge spans A:G, the full width of the seven-column table below.
        Dim OblRange = exHoja.Range("A" & intFila & ":G" & intFila)
        OblRange.Merge(True)
        OblRange.Value = "Balance Enero - junio " & ejercicio
        OblRange.Font.Bold = True
        OblRange.Font.Size = 24
        OblRange.HorizontalAlignment = Excel.Constants.xlCenter

        intFila += 1

        With exHoja
            With .Range("A" & intFila)
                .Value = "Empresa:"
                .Font.Bold = True
            End With
            With .Range("B" & intFila & ":G" & intFila)
                .Merge(True)
                ' Trim only strips the ends, so missing surnames leave no trailing spaces.
                .Value = (rwEmpresa.Item("cif") & " - " & rwEmpresa.Item("nombre") & " " & rwEmpresa.Item("apellido1") & " " & rwEmpresa.Item("apellido2")).ToString.Trim
            End With

            intFila += 1

            ' D:E are grouped as the movements of the period and F:G as the accumulated balance;
            ' columns A to C get no group label.
            With .Range("D" & intFila & ":E" & intFila)
                .Merge(True)
                .Value = "Periodo"
                .Font.Bold = True
                .HorizontalAlignment = Excel.Constants.xlCenter
            End With
            With .Range("F" & intFila & ":G" & intFila)
                .Merge(True)
                .Value = "Acumulados"
                .Font.Bold = True
                .HorizontalAlignment = Excel.Constants.xlCenter
            End With

            intFila += 1

            .Range("A" & intFila).Value = "Cuenta"
            .Range("A" & intFila).ColumnWidth = 12
            .Range("B" & intFila).Value = "Descripcion"
            .Range("B" & intFila).ColumnWidth = 70
            .Range("C" & intFila).Value = "Saldo inicial"
            .Range("C" & intFila).ColumnWidth = 13
            .Range("D" & intFila).Value = "Debe"
            .Range("D" & intFila).ColumnWidth = 13
            .Range("E" & intFila).Value = "Haber"
            .Range("E" & intFila).ColumnWidth = 13
            .Range("F" & intFila).Value = "Debe"
            .Range("F" & intFila).ColumnWidth = 13
            .Range("G" & intFila).Value = "Haber"
            .Range("G" & intFila).ColumnWidth = 13
            .Range("A" & intFila & ":G" & intFila).Font.Bold = True
            With .Range("A" & intFila & ":G" & intFila).Borders(Excel.XlBordersIndex.xlEdgeBottom)
                .LineStyle = Excel.XlLineStyle.xlContinuous
                .Weight = Excel.XlBorderWeight.xlMedium
            End With

            ' Each subcuenta rolls up to the account matching its first three characters. Between
            ' is inclusive, covering 1 January to 30 June. Because of the inner joins, only
            ' accounts with at least one entry in that range produce a row.
            Dim tabla As DataTable = consultar("SELECT cont_cuentas.cuenta, cont_cuentas.descripcion, SUM(Case When cont_asientos.origen='Apertura' Then cont_apuntes.importe Else 0 End) inicial, SUM(Case When cont_apuntes.importe > 0 And cont_asientos.origen<>'Apertura' Then cont_apuntes.importe Else 0 End) debe, SUM(Case When cont_apuntes.importe < 0 And cont_asientos.origen<>'Apertura' Then cont_apuntes.importe Else 0 End) haber, Sum(cont_apuntes.importe) saldo FROM cont_subcuentas JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id JOIN cont_cuentas ON SUBSTRING(cont_subcuentas.subcuenta,1,3)=cont_cuentas.cuenta WHERE cont_asientos.fecha Between '" & ejercicio & "-01-01' And '" & ejercicio & "-06-30' GROUP BY cont_cuentas.cuenta, cont_cuentas.descripcion ORDER BY cont_cuentas.cuenta", bdEmpresaServer)
            ' Data rows start immediately below the header row, which is row 5.
            intFila += 1

            For intC As Integer = 0 To tabla.Rows.Count - 1
                .Range("A" & intFila).Value = tabla.Rows(intC).Item("cuenta")
                .Range("B" & intFila).Value = tabla.Rows(intC).Item("descripcion")
                ' A zero total leaves the cell blank rather than showing 0.00.
                If tabla.Rows(intC).Item("inicial") <> 0 Then
                    .Range("C" & intFila).Value = tabla.Rows(intC).Item("inicial")
                    .Range("C" & intFila).NumberFormat = "###0.00"
                End If
                If tabla.Rows(intC).Item("debe") <> 0 Then
                    .Range("D" & intFila).Value = Math.Abs(tabla.Rows(intC).Item("debe"))
                    .Range("D" & intFila).NumberFormat = "###0.00"
                End If
                If tabla.Rows(intC).Item("haber") <> 0 Then
                    ' Credits are stored as negative amounts, so Abs shows them as positive
                    ' figures.
                    .Range("E" & intFila).Value = Math.Abs(tabla.Rows(intC).Item("haber"))
                    .Range("E" & intFila).NumberFormat = "###0.00"
                End If
                ' The net balance includes opening entries. For example, entries of 100 (opening),
                ' 50 and -30 give inicial 100, debe 50, haber 30 and a saldo of 120. A positive
                ' saldo is shown in F, a negative one in G, and a zero saldo in neither column.
                If tabla.Rows(intC).Item("saldo") > 0 Then
                    If tabla.Rows(intC).Item("saldo") <> 0 Then
                        .Range("F" & intFila).Value = Math.Abs(tabla.Rows(intC).Item("saldo"))
                        .Range("F" & intFila).NumberFormat = "###0.00"
                    End If
                ElseIf tabla.Rows(intC).Item("saldo") <> 0 Then
                    .Range("G" & intFila).Value = Math.Abs(tabla.Rows(intC).Item("saldo"))
                    .Range("G" & intFila).NumberFormat = "###0.00"
                End If

                intFila += 1
            Next

        End With
    End Sub

End Module
