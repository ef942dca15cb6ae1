' Writes a first-quarter trial balance for one company and fiscal year into an Excel worksheet.
' The header rows are laid out first, with the title, the company and the column headings. Then
' one query sums the entries from January to March per three-digit account, and one sheet row is
' written for each account returned.
Imports Microsoft.Office.Interop

Partial Module modLegalizaciones
    ''' <summary>
    ''' rwEmpresa must carry the columns cif, nombre, apellido1 and apellido2. ejercicio is the
    ''' four-digit year that builds the date range.
    ''' </summary>
    Private Sub balanceEneroMarzo(exHoja As Excel.Worksheet, rwEmpresa As DataRow, ejercicio As Integer)
        Dim nFila As Integer = 1
        With exHoja.Range("A" & nFila & ":G" & nFila)
            .Merge(True)
            .Value = "Balance Enero - marzo " & ejercicio
            .Font.Bold = True
            .Font.Size = 24
            .HorizontalAlignment = Excel.Constants.xlCenter
        End With
        nFila += 1
        With exHoja
            .Range("A" & nFila).Value = "Empresa:"
            .Range("A" & nFila).Font.Bold = True
            With .Range("B" & nFila & ":G" & nFila)
                .Merge(True)
                ' Trim only removes the outer spaces left when the last surname is empty. A
                ' missing first surname still leaves a double space inside the text.
                .Value = (rwEmpresa("cif") & " - " & rwEmpresa("nombre") & " " & rwEmpresa("apellido1") & " " & rwEmpresa("apellido2")).ToString.Trim
            End With
            nFila += 1
            ' Row 3 groups the headings. D–E hold the movements of the period, and F–G hold the
            ' accumulated balance split by sign.
            With .Range("D" & nFila & ":E" & nFila)
                .Merge(True)
                .Value = "Periodo"
                .Font.Bold = True
                .HorizontalAlignment = Excel.Constants.xlCenter
            End With
            With .Range("F" & nFila & ":G" & nFila)
                .Merge(True)
                .Value = "Acumulados"
                .Font.Bold = True
                .HorizontalAlignment = Excel.Constants.xlCenter
            End With
            nFila += 1
            With .Range("A" & nFila)
                .Value = "Cuenta"
                .ColumnWidth = 12
            End With
            With .Range("B" & nFila)
                .Value = "Descripcion"
                .ColumnWidth = 70
            End With
            With .Range("C" & nFila)
                .Value = "Saldo inicial"
                .ColumnWidth = 13
            End With
            With .Range("D" & nFila)
                .Value = "Debe"
                .ColumnWidth = 13
            End With
            With .Range("E" & nFila)
                .Value = "Haber"
                .ColumnWidth = 13
            End With
            With .Range("F" & nFila)
                .Value = "Debe"
                .ColumnWidth = 13
            End With
            With .Range("G" & nFila)
                .Value = "Haber"
                .ColumnWidth = 13
            End With
            .Range("A" & nFila & ":G" & nFila).Font.Bold = True
            ' The medium bottom border closes off header row 4 from the data rows.
            With .Range("A" & nFila & ":G" & nFila).Borders(Excel.XlBordersIndex.xlEdgeBottom)
                .LineStyle = Excel.XlLineStyle.xlContinuous
                .Weight = Excel.XlBorderWeight.xlMedium

            End With
        End With

        'Volcamos los apuntes existentes en el ejercicio
        Dim consulta As String = "SELECT cont_cuentas.cuenta, cont_cuentas.descripcion, " &
            "SUM(Case When cont_asientos.origen='Apertura' Then cont_apuntes.importe Else 0 End) inicial, " &
            "SUM(Case When cont_apuntes.importe > 0 And cont_asientos.origen<>'Apertura' Then cont_apuntes.importe Else 0 End) debe, " &
            "SUM(Case When cont_apuntes.importe < 0 And cont_asientos.origen<>'Apertura' Then cont_apuntes.importe Else 0 End) haber, " &
            "Sum(cont_apuntes.importe) saldo " &
            "FROM cont_subcuentas JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta " &
            "JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id " &
            "JOIN cont_cuentas ON SUBSTRING(cont_subcuentas.subcuenta,1,3)=cont_cuentas.cuenta " &
            "WHERE cont_asientos.fecha Between '" & ejercicio & "-01-01' And '" & ejercicio & "-03-31' " &
            "GROUP BY cont_cuentas.cuenta, cont_cuentas.descripcion ORDER BY cont_cuentas.cuenta"

        ' Subaccounts roll up to the account that matches their first three characters. Opening
        ' entries (origen 'Apertura') only count toward inicial. Other positive amounts go to debe
        ' and negative ones to haber. saldo sums every entry, opening entries included, dated from
        ' 1 January to 31 March of ejercicio.
        Dim dtCuentas As DataTable = consultar(consulta, bdEmpresaServer)
        ' Data starts at row 5, just under the headings on row 4.
        nFila += 1
        For i As Integer = 0 To dtCuentas.Rows.Count - 1
            With exHoja
                .Range("A" & nFila).Value = dtCuentas.Rows(i)("cuenta")
                .Range("B" & nFila).Value = dtCuentas.Rows(i)("descripcion")
                ' Zero amounts leave the cell blank. The opening balance keeps its sign.
                If dtCuentas.Rows(i)("inicial") <> 0 Then
                    .Range("C" & nFila).Value = dtCuentas.Rows(i)("inicial")
                    .Range("C" & nFila).NumberFormat = "###0.00"
                End If
                If dtCuentas.Rows(i)("debe") <> 0 Then
                    ' haber sums negative amounts, so it and debe are shown as absolute values.
                    .Range("D" & nFila).Value = Math.Abs(dtCuentas.Rows(i)("debe"))
                    .Range("D" & nFila).NumberFormat = "###0.00"
                End If
                If dtCuentas.Rows(i)("haber") <> 0 Then
                    .Range("E" & nFila).Value = Math.Abs(dtCuentas.Rows(i)("haber"))
                    .Range("E" & nFila).NumberFormat = "###0.00"
                End If
                ' A positive saldo goes to the Debe column F and a negative one to the Haber
                ' column G. A zero saldo leaves both blank. For example, opening 100, debe 50 and
                ' haber -30 give saldo 120 in F. Opening -100 with the same movements gives -80,
                ' shown as 80 in G.
                If dtCuentas.Rows(i)("saldo") > 0 Then
                    If dtCuentas.Rows(i)("saldo") <> 0 Then
                        .Range("F" & nFila).Value = Math.Abs(dtCuentas.Rows(i)("saldo"))
                        .Range("F" & nFila).NumberFormat = "###0.00"
                    End If
                ElseIf dtCuentas.Rows(i)("saldo") <> 0 Then
                    .Range("G" & nFila).Value = Math.Abs(dtCuentas.Rows(i)("saldo"))
                    .Range("G" & nFila).NumberFormat = "###0.00"
                End If
            End With
            ' One sheet row is used per account, so the rows stay in the query's account order.
            nFila += 1
        Next i
    End Sub
End Module
