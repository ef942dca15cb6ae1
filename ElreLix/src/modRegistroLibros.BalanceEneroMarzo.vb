' Builds a first-quarter trial balance for one company and year in an Excel worksheet. It writes a
' title, a company line and two header rows, then runs one grouped query and writes one row per
' account with its opening balance, period debit and credit, and closing balance. A single row
' counter, fila, carries the position from block to block, so each block depends on the previous
' one having advanced it.
Imports System.Console
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports Ionic.Zip
Imports MailKit.Net.Smtp
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.FileIO
Imports MimeKit
Imports MySql.Data.MySqlClient
Imports MySqlX.XDevAPI.Relational
Imports Org.BouncyCastle.Asn1.Ocsp
Imports OrangeCalculadora
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports Spire.Pdf
Imports Renci.SshNet
Imports OfficeOpenXml

Partial Module modRegistroLibros
    ''' <summary>
    ''' Writes into exHoja starting at row 1, so any content already in columns A to G of the top
    ''' rows is overwritten. rwEmpresa must contain the cif, nombre, apellido1 and apellido2
    ''' columns.
    ''' </summary>
    Private Sub balanceEneroMarzo(ByVal exHoja As Excel.Worksheet, ByVal rwEmpresa As DataRow, ByVal ejercicio As Integer)

        Dim fila As Integer = 1

        exHoja.Range("A" & fila & ":G" & fila).Merge()
        exHoja.Range("A" & fila & ":G" & fila).Value = "Balance Enero - marzo " & ejercicio
        exHoja.Range("A" & fila & ":G" & fila).Font.Bold = True
        exHoja.Range("A" & fila & ":G" & fila).Font.Size = 24
        exHoja.Range("A" & fila & ":G" & fila).HorizontalAlignment = Excel.Constants.xlCenter

        fila += 1
        With exHoja
            .Range("A" & fila).Value = "Empresa:"
            .Range("A" & fila).Font.Bold = True
            .Range("B" & fila & ":G" & fila).Merge()
            ' Trim removes the trailing spaces left when the surname fields are empty, as they can
            ' be for a company name.
            .Range("B" & fila & ":G" & fila).Value = (rwEmpresa("cif") & " - " & rwEmpresa("nombre") & " " & rwEmpresa("apellido1") & " " & rwEmpresa("apellido2")).ToString.Trim
        End With

        fila += 1
        With exHoja
            ' Periodo spans the D:E debit and credit columns, and Acumulados spans the F:G
            ' closing-balance columns of the next row.
            .Range("D" & fila & ":E" & fila).Merge()
            .Range("D" & fila & ":E" & fila).Value = "Periodo"
            .Range("D" & fila & ":E" & fila).Font.Bold = True
            .Range("D" & fila & ":E" & fila).HorizontalAlignment = Excel.Constants.xlCenter
            .Range("F" & fila & ":G" & fila).Merge()
            .Range("F" & fila & ":G" & fila).Value = "Acumulados"
            .Range("F" & fila & ":G" & fila).Font.Bold = True
            .Range("F" & fila & ":G" & fila).HorizontalAlignment = Excel.Constants.xlCenter
        End With

        fila += 1
        With exHoja
            .Range("A" & fila).Value = "Cuenta"
            ' Widths are set on the header cells but apply to the whole column, including the data
            ' rows below.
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
            With .Range("A" & fila & ":G" & fila)
                .Font.Bold = True
                With .Borders(Excel.XlBordersIndex.xlEdgeBottom)
                    .LineStyle = Excel.XlLineStyle.xlContinuous
                    .Weight = Excel.XlBorderWeight.xlMedium
                End With
            End With
        End With

        ' Subaccounts roll up to accounts through the first three characters of subcuenta, so
        ' 5720001 joins account 572. Apertura entries go only to inicial. Other entries split by
        ' sign: positives go to debe and negatives to haber, which stays negative. saldo sums
        ' every entry, opening included. For ejercicio 2023 the filter is '2023-01-01' to
        ' '2023-03-31'. The inner joins mean only accounts with entries in that range appear.
        Dim tbBalance As DataTable = consultar("SELECT cont_cuentas.cuenta," _
                          & " cont_cuentas.descripcion," _
                          & " SUM(Case When cont_asientos.origen='Apertura' Then cont_apuntes.importe Else 0 End) inicial," _
                          & " SUM(Case When cont_apuntes.importe > 0 And cont_asientos.origen<>'Apertura' Then cont_apuntes.importe Else 0 End) debe," _
                          & " SUM(Case When cont_apuntes.importe < 0 And cont_asientos.origen<>'Apertura' Then cont_apuntes.importe Else 0 End) haber," _
                          & " Sum(cont_apuntes.importe) saldo" _
                          & " FROM cont_subcuentas" _
                          & " JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta" _
                          & " JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id" _
                          & " JOIN cont_cuentas ON SUBSTRING(cont_subcuentas.subcuenta,1,3)=cont_cuentas.cuenta" _
                          & " WHERE cont_asientos.fecha Between '" & ejercicio & "-01-01' And '" & ejercicio & "-03-31'" _
                          & " GROUP BY cont_cuentas.cuenta, cont_cuentas.descripcion" _
                          & " ORDER BY cont_cuentas.cuenta", bdEmpresaServer)
        ' Moves past the column header row to the first data row.
        fila += 1

        For i As Integer = 0 To tbBalance.Rows.Count - 1
            With exHoja
                .Range("A" & fila).Value = tbBalance.Rows(i).Item("cuenta")
                .Range("B" & fila).Value = tbBalance.Rows(i).Item("descripcion")
                ' Zero amounts are left blank rather than written as 0.00.
                If tbBalance.Rows(i).Item("inicial") <> 0 Then
                    .Range("C" & fila).Value = tbBalance.Rows(i).Item("inicial")
                    .Range("C" & fila).NumberFormat = "###0.00"
                End If
                If tbBalance.Rows(i).Item("debe") <> 0 Then
                    ' haber is a sum of negative amounts, so -250 is shown as 250.00.
                    .Range("D" & fila).Value = Math.Abs(tbBalance.Rows(i).Item("debe"))
                    .Range("D" & fila).NumberFormat = "###0.00"
                End If
                If tbBalance.Rows(i).Item("haber") <> 0 Then
                    .Range("E" & fila).Value = Math.Abs(tbBalance.Rows(i).Item("haber"))
                    .Range("E" & fila).NumberFormat = "###0.00"
                End If
                ' A positive saldo is a debit balance and goes to F. A negative one goes to G as
                ' its absolute value, so -120.5 shows as 120.50. A zero saldo leaves both cells
                ' empty.
                If tbBalance.Rows(i).Item("saldo") > 0 Then
                    If tbBalance.Rows(i).Item("saldo") <> 0 Then
                        .Range("F" & fila).Value = Math.Abs(tbBalance.Rows(i).Item("saldo"))
                        .Range("F" & fila).NumberFormat = "###0.00"
                    End If
                ElseIf tbBalance.Rows(i).Item("saldo") <> 0 Then
                    .Range("G" & fila).Value = Math.Abs(tbBalance.Rows(i).Item("saldo"))
                    .Range("G" & fila).NumberFormat = "###0.00"
                End If
            End With
            ' Advances one row per account even when every amount cell was left blank.
            fila += 1
        Next

    End Sub

End Module
