' Writes a January–September trial balance for one company and fiscal year into a given Excel
' worksheet. It fills a title row, a company row, a group header row and a column header row
' first, then one data row per three-digit account starting at row 5. The account figures come
' from a single aggregated query run through consultar against bdEmpresaServer. The row counter
' fila is the only state carried through the steps, and each block advances it before writing.
Imports Microsoft.Office.Interop
Imports MySql.Data.MySqlClient

Partial Module modRegistroLibros

#Region "Declaraciones"

#End Region

#Region "Funciones"

    ''' <summary>
    ''' exHoja must already exist, and rwEmpresa must expose the columns cif, nombre, apellido1 and
    ''' apellido2.
    ''' </summary>
    Private Sub balanceEneroSeptiembre(exHoja As Excel.Worksheet, rwEmpresa As DataRow, ejercicio As Integer)
        Dim fila As Integer
        fila = 1
        With exHoja.Range("A" & fila & ":" & "G" & fila)
            ' Merge(True) merges each row of the range separately, so this one-row range becomes a
            ' single title cell spanning A1:G1.
            .Merge(True)
            .Value = "Balance Enero - septiembre " & ejercicio
            .Font.Bold = True
            .Font.Size = 24
            .HorizontalAlignment = Excel.Constants.xlCenter
        End With

        fila = fila + 1
        With exHoja
            With .Range("A" & fila)
                .Value = "Empresa:"
                .Font.Bold = True
            End With
            With .Range("B" & fila & ":" & "G" & fila)
                .Merge(True)
                ' The trailing Trim removes the spaces left at the end when the surname fields are
                ' empty.
                .Value = (rwEmpresa("cif") & " - " & rwEmpresa("nombre") & " " & rwEmpresa("apellido1") & " " & rwEmpresa("apellido2")).ToString.Trim
            End With
        End With

        fila = fila + 1
        ' The "Periodo" header spans the Debe/Haber movement columns D:E, and "Acumulados" spans
        ' the F:G balance columns written further down.
        With exHoja.Range("D" & fila & ":" & "E" & fila)
            .Merge(True)
            .Value = "Periodo"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
        End With
        With exHoja.Range("F" & fila & ":" & "G" & fila)
            .Merge(True)
            .Value = "Acumulados"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
        End With

        fila = fila + 1
        With exHoja
            With .Range("A" & fila)
                .Value = "Cuenta"
                .ColumnWidth = 12
            End With
            With .Range("B" & fila)
                .Value = "Descripcion"
                .ColumnWidth = 70
            End With
            With .Range("C" & fila)
                .Value = "Saldo inicial"
                .ColumnWidth = 13
            End With
            With .Range("D" & fila)
                .Value = "Debe"
                .ColumnWidth = 13
            End With
            With .Range("E" & fila)
                .Value = "Haber"
                .ColumnWidth = 13
            End With
            With .Range("F" & fila)
                .Value = "Debe"
                .ColumnWidth = 13
            End With
            With .Range("G" & fila)
                .Value = "Haber"
                .ColumnWidth = 13
            End With
            With .Range("A" & fila & ":G" & fila)
                .Font.Bold = True
                With .Borders(Excel.XlBordersIndex.xlEdgeBottom)
                    .LineStyle = Excel.XlLineStyle.xlContinuous
                    .Weight = Excel.XlBorderWeight.xlMedium
                End With
            End With
        End With

        ' Each subaccount is grouped under the account that matches its first three characters, so
        ' "5720001" rolls up into "572". The inicial column sums entries whose origin is
        ' 'Apertura'. The debe column sums positive amounts and haber sums negative amounts, both
        ' from non-opening entries. The saldo column sums everything, so saldo = inicial + debe +
        ' haber. The date bounds are inclusive, from 1 January to 30 September of ejercicio.
        Dim dtCuentas As DataTable = consultar("SELECT cont_cuentas.cuenta, cont_cuentas.descripcion, SUM(Case When cont_asientos.origen='Apertura' Then cont_apuntes.importe Else 0 End) inicial, SUM(Case When cont_apuntes.importe > 0 And cont_asientos.origen<>'Apertura' Then cont_apuntes.importe Else 0 End) debe, SUM(Case When cont_apuntes.importe < 0 And cont_asientos.origen<>'Apertura' Then cont_apuntes.importe Else 0 End) haber, Sum(cont_apuntes.importe) saldo " &
                                               "FROM cont_subcuentas JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id JOIN cont_cuentas ON SUBSTRING(cont_subcuentas.subcuenta,1,3)=cont_cuentas.cuenta " &
                                               "WHERE cont_asientos.fecha Between '" & ejercicio & "-01-01' And '" & ejercicio & "-09-30' " &
                                               "GROUP BY cont_cuentas.cuenta, cont_cuentas.descripcion " &
                                               "ORDER BY cont_cuentas.cuenta",
                                               bdEmpresaServer
                                              )
        ' Data rows start at row 5, directly below the column headers written at row 4.
        fila = fila + 1
        For i = 0 To dtCuentas.Rows.Count - 1
            With exHoja
                With .Range("A" & fila)
                    .Value = dtCuentas.Rows(i)("cuenta")
                End With
                With .Range("B" & fila)
                    .Value = dtCuentas.Rows(i)("descripcion")
                End With
                ' Zero amounts leave their cell blank instead of showing 0.00. The opening balance
                ' is written with its sign, so a credit opening of -100 shows as -100.00.
                If dtCuentas.Rows(i)("inicial") <> 0 Then
                    With .Range("C" & fila)
                        .Value = dtCuentas.Rows(i)("inicial")
                        .NumberFormat = "###0.00"
                    End With
                End If
                If dtCuentas.Rows(i)("debe") <> 0 Then
                    With .Range("D" & fila)
                        .Value = Math.Abs(dtCuentas.Rows(i)("debe"))
                        .NumberFormat = "###0.00"
                    End With
                End If
                If dtCuentas.Rows(i)("haber") <> 0 Then
                    With .Range("E" & fila)
                        ' Credit totals arrive negative from the query, and Abs turns them into
                        ' positive figures under Haber.
                        .Value = Math.Abs(dtCuentas.Rows(i)("haber"))
                        .NumberFormat = "###0.00"
                    End With
                End If
                ' A positive balance goes to the Debe column F and a negative one to the Haber
                ' column G as its absolute value. For example, a saldo of -250.5 shows 250.50 in
                ' G. A zero balance writes neither column.
                If dtCuentas.Rows(i)("saldo") > 0 Then
                    If dtCuentas.Rows(i)("saldo") <> 0 Then
                        With .Range("F" & fila)
                            .Value = Math.Abs(dtCuentas.Rows(i)("saldo"))
                            .NumberFormat = "###0.00"
                        End With
                    End If
                Else
                    If dtCuentas.Rows(i)("saldo") <> 0 Then
                        With .Range("G" & fila)
                            .Value = Math.Abs(dtCuentas.Rows(i)("saldo"))
                            .NumberFormat = "###0.00"
                        End With
                    End If
                End If
            End With
            ' The row advances once per account, so consecutive accounts land on consecutive rows
            ' with no gaps.
            fila = fila + 1
        Next
    End Sub

#End Region

End Module
