' Builds an opening-balance sheet in an Excel worksheet: a title row, a company row and a column
' header, then one row per three-digit account group for the given year. The local row counter
' fila moves down the sheet as each block is written, so the blocks must be written in this order.
Imports Microsoft.Office.Interop.Excel

Partial Module modLegalizaciones


    Private Sub balanceApertura(exHoja As Microsoft.Office.Interop.Excel.Worksheet, rwEmpresa As DataRow, ejercicio As Integer)
        Dim fila As Integer = 1
        ' Row 1 holds the title, merged across columns A to D.
        With exHoja.Range("A" & CStr(fila) & ":D" & CStr(fila))
            .Merge(True)
            .Value = "Balance apertura"
            .Font.Bold = True
            .Font.Bold = True
            .Font.Size = 24
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
        End With
        fila += 1
        With exHoja
            .Range("A" & CStr(fila)).Value = "Empresa:"
            .Range("A" & CStr(fila)).Font.Bold = True
            With .Range("B" & CStr(fila) & ":D" & CStr(fila))
                .Merge(True)
                ' Trim only removes spaces at the ends, so an empty second surname leaves no
                ' trailing space.
                .Value = (rwEmpresa.Item("cif") & " - " & rwEmpresa.Item("nombre") & " " & rwEmpresa.Item("apellido1") & " " & rwEmpresa.Item("apellido2")).ToString.Trim
            End With
        End With
        fila += 1
        With exHoja
            .Range("A" & CStr(fila)).Value = "Cuenta"
            ' The widths set on the header cells apply to the whole column, so the data rows below
            ' use them too.
            .Range("A" & CStr(fila)).ColumnWidth = 12
            .Range("B" & CStr(fila)).Value = "Descripcion"
            .Range("B" & CStr(fila)).ColumnWidth = 70
            .Range("C" & CStr(fila)).Value = "Debe"
            .Range("C" & CStr(fila)).ColumnWidth = 13
            .Range("D" & CStr(fila)).Value = "Haber"
            .Range("D" & CStr(fila)).ColumnWidth = 13
            .Range("A" & CStr(fila) & ":D" & CStr(fila)).Font.Bold = True
            With .Range("A" & CStr(fila) & ":D" & CStr(fila)).Borders(XlBordersIndex.xlEdgeBottom)
                .LineStyle = XlLineStyle.xlContinuous
                .Weight = XlBorderWeight.xlMedium
            End With
        End With
        ' Sums importe over entries whose origin is 'Apertura' and whose date falls from 1 January
        ' to 31 December of ejercicio, grouped and ordered by the first three characters of the
        ' account.
        Dim dtBalanceApertura As System.Data.DataTable = consultar("SELECT SUBSTRING(cont_cuentas.cuenta,1,3) cuenta, MAX(cont_cuentas.descripcion) descripcion, SUM(cont_apuntes.importe) sumaImporte FROM cont_apuntes JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id JOIN cont_cuentas ON SUBSTRING(cont_subcuentas.subcuenta,1,3)=cont_cuentas.cuenta WHERE cont_asientos.origen='Apertura' AND cont_asientos.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31' GROUP BY SUBSTRING(cont_cuentas.cuenta,1,3) ORDER BY SUBSTRING(cont_cuentas.cuenta,1,3)", bdEmpresaServer)
        ' Data starts at row 4, below the title, company and header rows.
        fila += 1
        For i As Integer = 0 To dtBalanceApertura.Rows.Count - 1
            With exHoja
                .Range("A" & CStr(fila)).Value = dtBalanceApertura.Rows(i).Item("cuenta")
                .Range("B" & CStr(fila)).Value = dtBalanceApertura.Rows(i).Item("descripcion")
                ' A positive sum goes to Debe and a zero or negative sum goes to Haber as its
                ' absolute value, so -150.5 shows as 150.50 under Haber and the Debe cell is left
                ' empty.
                If dtBalanceApertura.Rows(i).Item("sumaImporte") > 0 Then
                    .Range("C" & CStr(fila)).Value = Math.Abs(dtBalanceApertura.Rows(i).Item("sumaImporte"))
                    .Range("C" & CStr(fila)).NumberFormat = "###0.00"
                    .Range("D" & CStr(fila)).Value = ""
                Else
                    .Range("C" & CStr(fila)).Value = ""
                    .Range("D" & CStr(fila)).Value = Math.Abs(dtBalanceApertura.Rows(i).Item("sumaImporte"))
                    .Range("D" & CStr(fila)).NumberFormat = "###0.00"
                End If
            End With
            fila += 1
        Next
    End Sub

End Module
