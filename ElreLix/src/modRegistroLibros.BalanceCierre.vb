' Builds a closing-balance sheet in Excel for one company and one year. Rows are written from the
' top down, with i holding the current sheet row: first a title, then the company line, then a row
' grouping Periodo and Acumulados, then the column headers. Below the headers it writes one row
' per three-digit account, taken from a grouped SQL query over the year's entries. Opening entries
' go to the initial balance, other entries split into period debit and credit, and the net total
' decides whether the accumulated figure appears as debit or credit.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel

Partial Module modRegistroLibros
    ''' <summary>
    ''' The caller supplies the worksheet, a company row with cif, nombre, apellido1 and apellido2
    ''' columns, and the year used both in the title and in the date filter.
    ''' </summary>
    Private Sub balanceCierre(ByVal exHoja As Excel.Worksheet, ByVal rwEmpresa As DataRow, ByVal ejercicio As Integer)
        Dim i = 1
        Dim exCelda As Excel.Range
        '*****************************************************************************************
        'Rellenar filas iniciales
        exCelda = exHoja.Range("A" & i & ":G" & i)
        ' Merge(True) merges each row of the range separately, so the single row A:G becomes one
        ' title cell.
        exCelda.Merge(True)
        exCelda.Value = "Balance cierre " & ejercicio
        exCelda.Font.Bold = True
        exCelda.Font.Size = 24
        exCelda.HorizontalAlignment = Excel.Constants.xlCenter
        '*****************************************************************************************
        '*****************************************************************************************
        'Rellenar filas de empresa
        i += 1
        With exHoja.Range("A" & i)
            .Value = "Empresa:"
            .Font.Bold = True
        End With
        With exHoja.Range("B" & i & ":G" & i)
            .Merge(True)
            ' Empty surname fields leave trailing spaces after the concatenation, and Trim removes
            ' them.
            .Value = (rwEmpresa("cif") & " - " & rwEmpresa("nombre") & " " & rwEmpresa("apellido1") & " " & rwEmpresa("apellido2")).ToString.Trim
        End With
        '*****************************************************************************************
        '*****************************************************************************************
        'Rellenar filas del periodo
        i += 1
        ' Row 3 groups D:E under Periodo and F:G under Acumulados, matching the Debe/Haber pairs
        ' written in those columns on row 4.
        With exHoja.Range("D" & i & ":E" & i)
            .Merge(True)
            .Value = "Periodo"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
        End With
        'Rellenar fila Acumulados
        With exHoja.Range("F" & i & ":G" & i)
            .Merge(True)
            .Value = "Acumulados"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
        End With
        '*****************************************************************************************
        '******************************************************************************************
        'Capturar rango de libro
        i += 1
        With exHoja
            'Primera columna
            .Range("A" & i).Value = "Cuenta"
            .Range("A" & i).ColumnWidth = 12
            'columna 2 Descripcion
            .Range("B" & i).Value = "Descripcion"
            .Range("B" & i).ColumnWidth = 70
            'Columna 3 Saldo inicial
            .Range("C" & i).Value = "Saldo inicial"
            .Range("C" & i).ColumnWidth = 13
            'Columna 4 Debe
            .Range("D" & i).Value = "Debe"
            .Range("D" & i).ColumnWidth = 13
            'Columna 5 Haber
            .Range("E" & i).Value = "Haber"
            .Range("E" & i).ColumnWidth = 13
            'Columna 6
            .Range("F" & i).Value = "Debe"
            .Range("F" & i).ColumnWidth = 13
            'Columna7
            .Range("G" & i).Value = "Haber"
            .Range("G" & i).ColumnWidth = 13
            'Cambiar estilo de primera fila
            .Range("A" & i & ":G" & i).Font.Bold = True
            With .Range("A" & i & ":G" & i).Borders(XlBordersIndex.xlEdgeBottom)
                .LineStyle = XlLineStyle.xlContinuous
                .Weight = XlBorderWeight.xlMedium
            End With
        End With
        Dim rwApuntes As System.Data.DataTable
        ' Each subcuenta joins its account through its first three characters, so all subaccounts
        ' of an account add into one row. Only entries dated within the year and whose origin is
        ' not Cierre count. Apertura amounts go to inicial, other positive amounts to debe and
        ' other negative amounts to haber, while saldo sums every amount, opening ones included.
        ' Rows come sorted by account.
        rwApuntes = consultar("SELECT cont_cuentas.cuenta, cont_cuentas.descripcion, SUM(Case When cont_asientos.origen='Apertura' Then cont_apuntes.importe Else 0 End) inicial, SUM(Case When cont_apuntes.importe > 0 And cont_asientos.origen<>'Apertura' Then cont_apuntes.importe Else 0 End) debe, SUM(Case When cont_apuntes.importe < 0 And cont_asientos.origen<>'Apertura' Then cont_apuntes.importe Else 0 End) haber, Sum(cont_apuntes.importe) saldo " &
            "FROM cont_subcuentas JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta " &
            "JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id " &
            "JOIN cont_cuentas ON SUBSTRING(cont_subcuentas.subcuenta,1,3)=cont_cuentas.cuenta " &
            "WHERE cont_asientos.fecha Between '" & ejercicio & "-01-01' And '" & ejercicio & "-12-31' AND cont_asientos.origen<>'Cierre' " &
            "GROUP BY cont_cuentas.cuenta, cont_cuentas.descripcion ORDER BY cont_cuentas.cuenta", bdEmpresaServer)
        ' Data starts on row 5, directly below the headers.
        i += 1
        With exHoja
            For n = 0 To rwApuntes.Rows.Count - 1
                'Primera columna
                .Range("A" & i).Value = rwApuntes.Rows(n).Item("cuenta")
                'columna 2
                .Range("B" & i).Value = rwApuntes.Rows(n).Item("descripcion")
                ' A zero amount leaves the cell blank instead of printing 0.00.
                If rwApuntes.Rows(n).Item("inicial") <> 0 Then
                    .Range("C" & i).Value = rwApuntes.Rows(n).Item("inicial")
                    ' This format shows two decimals with no thousands separator.
                    .Range("C" & i).NumberFormat = "###0.00"
                End If
                'Columna 4 debe
                If rwApuntes.Rows(n).Item("debe") <> 0 Then
                    .Range("D" & i).Value = Math.Abs(rwApuntes.Rows(n).Item("debe"))
                    .Range("D" & i).NumberFormat = "###0.00"
                End If
                'Columna 5 haber
                If rwApuntes.Rows(n).Item("haber") <> 0 Then
                    ' Haber sums are negative, so Abs shows them as positive credit figures.
                    .Range("E" & i).Value = Math.Abs(rwApuntes.Rows(n).Item("haber"))
                    .Range("E" & i).NumberFormat = "###0.00"
                End If
                'Columna debe acumulado
                If rwApuntes.Rows(n).Item("saldo") > 0 Then
                    If rwApuntes.Rows(n).Item("saldo") <> 0 Then
                        ' A positive net saldo is shown as accumulated debit in column F.
                        .Range("F" & i).Value = Math.Abs(rwApuntes.Rows(n).Item("saldo"))
                        .Range("F" & i).NumberFormat = "###0.00"
                    End If
                ElseIf rwApuntes.Rows(n).Item("saldo") <> 0 Then
                    ' A negative saldo goes to column G as its absolute value. For example,
                    ' inicial 100, debe 50 and haber -200 give a saldo of -50: D shows 50, E shows
                    ' 200 and G shows 50.
                    .Range("G" & i).Value = Math.Abs(rwApuntes.Rows(n).Item("saldo"))
                    .Range("G" & i).NumberFormat = "###0.00"
                End If
                ' Moves to the next sheet row for the next account.
                i += 1
            Next
        End With
    End Sub

End Module
