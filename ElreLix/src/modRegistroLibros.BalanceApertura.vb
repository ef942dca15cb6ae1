' Builds an opening balance sheet in an Excel worksheet for one company and year. A running row
' counter places a title, a company line and a column header, then one data row per
' three-character account. The data comes from entries whose asiento origin is 'Apertura' and
' whose date falls in the given year, summed per account. The sign of each sum picks the Debe or
' Haber column.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel

Partial Module modRegistroLibros

    ''' <summary>
    ''' rwEmpresa must expose cif, nombre, apellido1 and apellido2 columns; ejercicio is the
    ''' calendar year used in the date filter.
    ''' </summary>
    Private Sub balanceApertura(ByVal exHoja As Microsoft.Office.Interop.Excel.Worksheet, ByVal rwEmpresa As DataRow, ByVal ejercicio As Integer)
        ' The layout comes out as title in row 1, company in row 2, headers in row 3 and account
        ' data from row 4.
        Dim fila As Integer = 1

        With exHoja.Range("A" & fila & ":D" & fila)
            .Merge(True)
            .Value = "Balance apertura"
            .Font.Bold = True
            .Font.Bold = True
            .Font.Size = 24
            .HorizontalAlignment = Constants.xlCenter
        End With

        fila += 1
        With exHoja
            .Range("A" & fila).Value = "Empresa:"
            .Range("A" & fila).Font.Bold = True
            With .Range("B" & fila & ":D" & fila)
                .Merge(True)
                ' Trim drops trailing spaces left when the apellido fields are empty.
                .Value = (rwEmpresa("cif") & " - " & rwEmpresa("nombre") & " " & rwEmpresa("apellido1") & " " & rwEmpresa("apellido2")).ToString.Trim
            End With
        End With

        fila += 1
        With exHoja
            .Range("A" & fila).Value = "Cuenta"
            .Range("A" & fila).ColumnWidth = 12

            .Range("B" & fila).Value = "Descripcion"
            .Range("B" & fila).ColumnWidth = 70

            .Range("C" & fila).Value = "Debe"
            .Range("C" & fila).ColumnWidth = 13

            .Range("D" & fila).Value = "Haber"
            .Range("D" & fila).ColumnWidth = 13

            With .Range("A" & fila & ":D" & fila)
                .Font.Bold = True
                With .Borders(Excel.XlBordersIndex.xlEdgeBottom)
                    .LineStyle = Excel.XlLineStyle.xlContinuous
                    .Weight = Excel.XlBorderWeight.xlMedium
                End With
            End With
        End With


        ' Subcuentas are joined to accounts by their first three characters. The query groups by
        ' that prefix, and MAX picks one description per group.
        Dim dtSubcuentas As DataTable = consultar("SELECT SUBSTRING(cont_cuentas.cuenta,1,3) cuenta, MAX(cont_cuentas.descripcion) descripcion, SUM(cont_apuntes.importe) sumaImporte FROM cont_apuntes JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id JOIN cont_cuentas ON SUBSTRING(cont_subcuentas.subcuenta,1,3)=cont_cuentas.cuenta WHERE cont_asientos.origen='Apertura' AND cont_asientos.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31' GROUP BY SUBSTRING(cont_cuentas.cuenta,1,3) ORDER BY SUBSTRING(cont_cuentas.cuenta,1,3)", bdEmpresaServer)

        fila += 1
        ' An empty result leaves only the three heading rows.
        For i As Integer = 0 To dtSubcuentas.Rows.Count - 1
            With exHoja
                .Range("A" & fila).Value = dtSubcuentas.Rows(i).Item("cuenta")
                .Range("B" & fila).Value = dtSubcuentas.Rows(i).Item("descripcion")
                ' A sum of 150.5 goes to Debe as 150.50, and -80 goes to Haber as 80.00. A sum of
                ' exactly zero takes the Else branch and shows 0.00 under Haber.
                If dtSubcuentas.Rows(i).Item("sumaImporte") > 0 Then
                    .Range("C" & fila).Value = Math.Abs(dtSubcuentas.Rows(i).Item("sumaImporte"))
                    .Range("C" & fila).NumberFormat = "###0.00"
                    .Range("D" & fila).Value = ""
                Else
                    .Range("C" & fila).Value = ""
                    .Range("D" & fila).Value = Math.Abs(dtSubcuentas.Rows(i).Item("sumaImporte"))
                    .Range("D" & fila).NumberFormat = "###0.00"
                End If
            End With
            fila += 1
        Next
    End Sub

End Module
