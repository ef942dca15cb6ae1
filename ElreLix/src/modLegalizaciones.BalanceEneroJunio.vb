' Builds a January-to-June balance report for one company and fiscal year on a given Excel
' worksheet. Four header rows come first: a merged title, the company identification, the
' "Periodo"/"Acumulados" group captions over columns D–G, and the bold column captions with a
' medium bottom border. A grouped query over journal lines then yields one row per account,
' written from row 5 downwards. The row counter Y is the only state passed between steps, so each
' block must advance it before the next one writes.
Imports System.Web
Imports Excel = Microsoft.Office.Interop.Excel

Partial Module modLegalizaciones
    ''' <summary>
    ''' ejercicio is the year used in the title and in the query's date range; rwEmpresa must expose
    ''' cif, nombre, apellido1 and apellido2 columns.
    ''' </summary>
    Private Sub balanceEneroJunio(exHoja As Excel.Worksheet, rwEmpresa As DataRow, ejercicio As Integer)
        Dim Y As Integer = 1

        'Creamos la cabecera del informe
        With exHoja.Range("A" & Y & ":G" & Y)
            .Merge(True)
            .Value = "Balance Enero - junio " & ejercicio
            .Font.Bold = True
            .Font.Size = 24
            .HorizontalAlignment = Excel.Constants.xlCenter
        End With
        Y += 1

        'Añadimos la razón social
        With exHoja
            With .Range("A" & Y)
                .Value = "Empresa:"
                .Font.Bold = True
            End With

            With .Range("B" & Y & ":G" & Y)
                .Merge(True)
                ' Trim only strips outer spaces, so missing trailing surnames leave no blanks at
                ' the end, but an empty apellido1 still leaves a double space inside the text.
                .Value = (rwEmpresa.Item("cif") & " - " & rwEmpresa.Item("nombre") & " " & rwEmpresa.Item("apellido1") & " " & rwEmpresa.Item("apellido2")).ToString.Trim
            End With
        End With
        Y += 1

        'Agregamos los tituos que definen las columnas
        With exHoja.Range("D" & Y & ":E" & Y)
            .Merge(True)
            .Value = "Periodo"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
        End With
        With exHoja.Range("F" & Y & ":G" & Y)
            .Merge(True)
            .Value = "Acumulados"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
        End With
        ' After this increment Y is 4, the column caption row. Y is not advanced after the
        ' captions, so the increment before the data loop puts the first account on row 5.
        Y += 1

        'Establecemos los encabezados de las columnas y el ancho de estas
        With exHoja
            With .Range("A" & Y)
                .Value = "Cuenta"
                .ColumnWidth = 12
            End With
            With .Range("B" & Y)
                .Value = "Descripcion"
                .ColumnWidth = 70
            End With
            With .Range("C" & Y)
                .Value = "Saldo inicial"
                .ColumnWidth = 13
            End With
            With .Range("D" & Y)
                .Value = "Debe"
                .ColumnWidth = 13
            End With
            With .Range("E" & Y)
                .Value = "Haber"
                .ColumnWidth = 13
            End With
            With .Range("F" & Y)
                .Value = "Debe"
                .ColumnWidth = 13
            End With
            With .Range("G" & Y)
                .Value = "Haber"
                .ColumnWidth = 13
            End With
            With .Range("A" & Y & ":G" & Y)
                .Font.Bold = True
                With .Borders(Excel.XlBordersIndex.xlEdgeBottom)
                    .LineStyle = Excel.XlLineStyle.xlContinuous
                    .Weight = Excel.XlBorderWeight.xlMedium
                End With
            End With
        End With

        'Realizamos la consulta para obtener los datos
        Dim tbConsulta As DataTable = modConexionServer.consultar("SELECT cont_cuentas.cuenta, cont_cuentas.descripcion, " &
                                                                  "SUM(Case When cont_asientos.origen='Apertura' Then cont_apuntes.importe Else 0 End) inicial, " &
                                                                  "SUM(Case When cont_apuntes.importe > 0 And cont_asientos.origen<>'Apertura' Then cont_apuntes.importe Else 0 End) debe, " &
                                                                  "SUM(Case When cont_apuntes.importe < 0 And cont_asientos.origen<>'Apertura' Then cont_apuntes.importe Else 0 End) haber, " &
                                                                  "Sum(cont_apuntes.importe) saldo " &
                                                                  "FROM cont_subcuentas JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id JOIN cont_cuentas ON SUBSTRING(cont_subcuentas.subcuenta,1,3)=cont_cuentas.cuenta " &
                                                                  "WHERE " &
                                                                  "cont_asientos.fecha Between '" & ejercicio & "-01-01' And '" & ejercicio & "-06-30' GROUP BY cont_cuentas.cuenta, cont_cuentas.descripcion ORDER BY cont_cuentas.cuenta", bdEmpresaServer)

        Y += 1
        For X As Integer = 0 To tbConsulta.Rows.Count - 1
            With exHoja
                With .Range("A" & Y)
                    .Value = tbConsulta.Rows(X)("cuenta")
                End With
                With .Range("B" & Y)
                    .Value = tbConsulta.Rows(X)("descripcion")
                End With
                ' A zero total leaves the cell blank instead of showing 0.00. The opening balance
                ' keeps its sign, while debe and haber are written as absolute values.
                If tbConsulta.Rows(X)("inicial") <> 0 Then
                    With .Range("C" & Y)
                        .Value = tbConsulta.Rows(X)("inicial")
                        .NumberFormat = "###0.00"
                    End With
                End If
                If tbConsulta.Rows(X)("debe") <> 0 Then
                    With .Range("D" & Y)
                        .Value = Math.Abs(tbConsulta.Rows(X)("debe"))
                        .NumberFormat = "###0.00"
                    End With
                End If
                If tbConsulta.Rows(X)("haber") <> 0 Then
                    With .Range("E" & Y)
                        .Value = Math.Abs(tbConsulta.Rows(X)("haber"))
                        .NumberFormat = "###0.00"
                    End With
                End If
                ' The accumulated balance appears on one side only. For example, inicial 100, debe
                ' 50 and haber -30 give a saldo of 120, shown in column F. If saldo were -20,
                ' column G would show 20. A zero saldo leaves both cells empty.
                If tbConsulta.Rows(X)("saldo") > 0 Then
                    If tbConsulta.Rows(X)("saldo") <> 0 Then
                        With .Range("F" & Y)
                            .Value = Math.Abs(tbConsulta.Rows(X)("saldo"))
                            .NumberFormat = "###0.00"
                        End With
                    End If
                Else
                    If tbConsulta.Rows(X)("saldo") <> 0 Then
                        With .Range("G" & Y)
                            .Value = Math.Abs(tbConsulta.Rows(X)("saldo"))
                            .NumberFormat = "###0.00"
                        End With
                    End If
                End If
            End With
            Y += 1
        Next
    End Sub

End Module
