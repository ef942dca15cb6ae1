' Builds a January–December trial balance for one company and fiscal year in an Excel worksheet
' through Office interop. It writes a title row, a company row and a two-level header. It then
' adds one row per three-digit account with the opening balance, the period debits and credits,
' and the cumulative balance. All figures come from a single aggregate SQL query over the year's
' entries, leaving out regularisation and closing entries. Rows are written top to bottom, with
' the running counter fila giving the next free row.
Imports System.Net.Mail
Imports MailKit.Net.Imap
Imports MailKit.Security
Imports MimeKit

Imports iText.Kernel.Pdf
Imports iText.Layout
Imports iText.Layout.Element
Imports iText.Layout.Properties
Imports iText.Kernel.Font
Imports iText.IO.Font.Constants
Imports iText.Kernel.Colors
Imports iText.Layout.Borders
Imports iText.Kernel.Events
Imports iText.Kernel.Geom
Imports iText.Kernel.Pdf.Canvas

Partial Module modLegalizaciones

    ''' <summary>
    ''' Writes from row 1 onward without clearing the sheet. rwEmpresa must expose the cif, nombre,
    ''' apellido1 and apellido2 columns.
    ''' </summary>
    Private Sub balanceEneroDiciembre(ByVal exHoja As Microsoft.Office.Interop.Excel.Worksheet, ByVal rwEmpresa As DataRow, ByVal ejercicio As Integer)
        Dim fila As Integer = 1
        With exHoja.Range("A" & fila & ":G" & fila)
            .Merge(True)
            .Value = "Balance Enero - diciembre " & ejercicio
            .Font.Bold = True
            .Font.Size = 24
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
        End With

        fila = fila + 1

        With exHoja
            With exHoja.Range("A" & fila)
                .Value = "Empresa:"
                .Font.Bold = True
            End With
            With .Range("B" & fila & ":G" & fila)
                .Merge(True)
                ' Trim removes the trailing spaces left when the surname fields are empty.
                .Value = (rwEmpresa("cif") & " - " & rwEmpresa("nombre") & " " & rwEmpresa("apellido1") & " " & rwEmpresa("apellido2")).ToString().Trim()
            End With
        End With

        fila = fila + 1

        ' Row 3 groups D:E as the period movements (opening entries excluded) and F:G as the
        ' cumulative balance.
        With exHoja.Range("D" & fila & ":E" & fila)
            .Merge(True)
            .Value = "Periodo"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
        End With
        With exHoja.Range("F" & fila & ":G" & fila)
            .Merge(True)
            .Value = "Acumulados"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
        End With

        fila = fila + 1

        With exHoja
            .Range("A" & fila).Value = "Cuenta"
            .Range("A" & fila).ColumnWidth = 12
            .Range("B" & fila).Value = "Descripcion"
            .Range("B" & fila).ColumnWidth = 70
            .Range("C" & fila).Value = "Saldo inicial"
            .Range("C" & fila).ColumnWidth = 13
            .Range("D" & fila).Value = "Debe"
            .Range("D" & fila).ColumnWidth = 13
            .Range("E" & fila).Value = "Haber"
            .Range("E" & fila).ColumnWidth = 13
            .Range("F" & fila).Value = "Debe"
            .Range("F" & fila).ColumnWidth = 13
            .Range("G" & fila).Value = "Haber"
            .Range("G" & fila).ColumnWidth = 13
            .Range("A" & fila & ":G" & fila).Font.Bold = True
            With .Range("A" & fila & ":G" & fila).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom)
                .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlMedium
            End With
        End With

        ' Subaccounts are matched to accounts by their first three characters, so every subaccount
        ' under the same account is summed into one row. Opening entries feed only inicial. debe
        ' sums the remaining positive amounts, and haber sums the remaining negative ones, keeping
        ' them negative. saldo is therefore inicial + debe + haber. The date bounds are built by
        ' concatenation, so for ejercicio 2023 the range is '2023-01-01' to '2023-12-31'. Because
        ' of the inner joins, accounts with no entries in that range produce no row.
        Dim dtCuentas As DataTable = consultar("SELECT cont_cuentas.cuenta, cont_cuentas.descripcion, " &
                                                            "SUM(Case When cont_asientos.origen='Apertura' Then cont_apuntes.importe Else 0 End) inicial, " &
                                                            "SUM(Case When cont_apuntes.importe > 0 And cont_asientos.origen<>'Apertura' Then cont_apuntes.importe Else 0 End) debe, " &
                                                            "SUM(Case When cont_apuntes.importe < 0 And cont_asientos.origen<>'Apertura' Then cont_apuntes.importe Else 0 End) haber, " &
                                                            "Sum(cont_apuntes.importe) saldo " &
                                                        "FROM cont_subcuentas " &
                                                        "JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta " &
                                                        "JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id " &
                                                        "JOIN cont_cuentas ON SUBSTRING(cont_subcuentas.subcuenta,1,3)=cont_cuentas.cuenta " &
                                                        "WHERE cont_asientos.fecha Between '" & ejercicio & "-01-01' And '" & ejercicio & "-12-31' AND cont_asientos.origen<>'Regularizacion' AND cont_asientos.origen<>'Cierre' " &
                                                        "GROUP BY cont_cuentas.cuenta, cont_cuentas.descripcion " &
                                                        "ORDER BY cont_cuentas.cuenta", bdEmpresaServer)

        ' Account rows start at row 5, right below the header.
        fila = fila + 1

        For i = 0 To dtCuentas.Rows.Count - 1
            With exHoja
                .Range("A" & fila).Value = dtCuentas.Rows(i)("cuenta")
                .Range("B" & fila).Value = dtCuentas.Rows(i)("descripcion")
                ' Zero amounts leave the cell blank rather than printing 0.00. These comparisons
                ' operate on Object values from the DataRow.
                If dtCuentas.Rows(i)("inicial") <> 0 Then
                    ' The opening balance is written with its sign. The other amount columns are
                    ' shown as absolute values.
                    .Range("C" & fila).Value = dtCuentas.Rows(i)("inicial")
                    .Range("C" & fila).NumberFormat = "###0.00"
                End If
                If dtCuentas.Rows(i)("debe") <> 0 Then
                    .Range("D" & fila).Value = Math.Abs(dtCuentas.Rows(i)("debe"))
                    .Range("D" & fila).NumberFormat = "###0.00"
                End If
                If dtCuentas.Rows(i)("haber") <> 0 Then
                    ' haber arrives negative from the query, so Math.Abs turns it into a positive
                    ' credit figure.
                    .Range("E" & fila).Value = Math.Abs(dtCuentas.Rows(i)("haber"))
                    .Range("E" & fila).NumberFormat = "###0.00"
                End If
                ' The sign of the balance picks the column. For example, opening 100, debits 50
                ' and credits −80 give saldo 70, shown in F as a debit balance. A saldo of −30 is
                ' shown as 30 in G. A saldo of exactly zero leaves both columns blank.
                If dtCuentas.Rows(i)("saldo") > 0 Then
                    If dtCuentas.Rows(i)("saldo") <> 0 Then
                        .Range("F" & fila).Value = Math.Abs(dtCuentas.Rows(i)("saldo"))
                        .Range("F" & fila).NumberFormat = "###0.00"
                    End If
                Else
                    If dtCuentas.Rows(i)("saldo") <> 0 Then
                        .Range("G" & fila).Value = Math.Abs(dtCuentas.Rows(i)("saldo"))
                        .Range("G" & fila).NumberFormat = "###0.00"
                    End If
                End If
            End With
            ' Each account takes exactly one row, so fila ends one past the last account written.
            fila = fila + 1
        Next
    End Sub

End Module
