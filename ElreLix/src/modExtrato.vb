' Builds an account statement in a new Excel workbook from a ledger DataTable, and separately
' stores concept/type pairs for incidences in the company database. The export writes header rows
' and then the data rows, with a single row counter shared by every block. Each block writes at
' the current row and then moves the counter down. The balance column is written as Excel formulas
' that chain from row to row. The insert routine queries the table first and inserts only when no
' matching pair exists.
Imports Excel = Microsoft.Office.Interop.Excel
Imports MySql.Data.MySqlClient
Module modExtrato
    ''' <summary>
    ''' The table must have the columns fecha, concepto, debe and haber, and every fecha value must
    ''' convert through CDate.
    ''' </summary>
    Friend Sub exportarExcel(ByVal tabla As DataTable, ByVal actividad As String, ByVal cuenta As String, ByVal fechaDesde As String, ByVal fechaHasta As String)

        Dim vApp As Excel.Application = CrearExcel()
        Dim vWorkbook As Excel.Workbook = vApp.Workbooks.Add()
        Dim vWorksheet As Excel.Worksheet = vWorkbook.Worksheets(1)


        ' fila is the next worksheet row to write, so the order of the blocks below sets the sheet
        ' layout.
        Dim fila As Integer = 1

        With vWorksheet.Range(String.Format("A{0}:E{1}", fila, fila))
            .Merge()
            .Value = "Extrato de cuenta"
            .Font.Bold = True
            .Font.Size = 18
            .HorizontalAlignment = Excel.Constants.xlCenter
        End With
        fila += 1

        With vWorksheet
            .Range(String.Format("A{0}", fila)).Value = "Empresa:"
            With .Range(String.Format("B{0}", fila))
                ' Shows the company identifier and name taken from the labels of the main form.
                .Value = frmPrincipal.lbCif.Text & "  " & frmPrincipal.lbNombre.Text
                .Font.Bold = True
            End With
        End With
        fila += 1

        With vWorksheet
            .Range(String.Format("A{0}", fila)).Value = "Actividad: "
            With .Range(String.Format("B{0}", fila))
                .Value = actividad
                .Font.Bold = True
            End With
        End With
        fila += 1

        With vWorksheet
            .Range(String.Format("A{0}", fila)).Value = "Cuenta: "
            With .Range(String.Format("B{0}", fila))
                .Value = cuenta
                .Font.Bold = True
            End With
        End With


        fila += 1

        ' The double increment leaves row 5 empty, so the print date and period go on row 6, the
        ' column headers on row 7 and the data from row 8.
        fila += 1
        With vWorksheet
            With vWorksheet.Range(String.Format("A{0}", fila))
                .Value = Date.Now.ToShortDateString
                .Font.Bold = True
            End With

            With vWorksheet.Range(String.Format("E{0}", fila))
                .HorizontalAlignment = Excel.Constants.xlRight
                .Value = "Entre " & fechaDesde & " y " & fechaHasta
                .Font.Bold = True
            End With

        End With

        fila += 1

        With vWorksheet
            .Range(String.Format("A{0}", fila)).Value = "Fecha"
            .Range(String.Format("A{0}", fila)).ColumnWidth = 12

            .Range(String.Format("B{0}", fila)).Value = "Concepto"
            .Range(String.Format("B{0}", fila)).ColumnWidth = 60

            .Range(String.Format("C{0}", fila)).Value = "Debe"
            .Range(String.Format("C{0}", fila)).ColumnWidth = 13

            .Range(String.Format("D{0}", fila)).Value = "Haber"
            .Range(String.Format("D{0}", fila)).ColumnWidth = 13

            .Range(String.Format("E{0}", fila)).Value = "Saldo"
            .Range(String.Format("E{0}", fila)).ColumnWidth = 13


            With .Range(String.Format("A{0}:E{0}", fila, fila))
                .Font.Bold = True
                .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            End With

            ' Column A gets text format before any data is written, so the short date strings are
            ' kept as typed.
            .Columns("A").NumberFormat = "@"

        End With

        fila += 1

        For i As Integer = 0 To tabla.Rows.Count - 1
            With vWorksheet

                ' Dates are written as short date strings of the current culture, not as Excel
                ' date values.
                .Range(String.Format("A{0}", fila)).Value = CDate(tabla.Rows(i).Item("fecha")).ToShortDateString
                .Range(String.Format("A{0}", fila)).HorizontalAlignment = Excel.Constants.xlLeft

                .Range(String.Format("B{0}", fila)).Value = tabla.Rows(i).Item("concepto")

                .Range(String.Format("C{0}", fila)).Value = tabla.Rows(i).Item("debe")
                .Range(String.Format("C{0}", fila)).NumberFormat = "###0.00"
                .Range(String.Format("D{0}", fila)).Value = tabla.Rows(i).Item("haber")
                .Range(String.Format("D{0}", fila)).NumberFormat = "###0.00"

                Dim debe As Double
                Dim haber As Double

                If Not IsDBNull(tabla.Rows(i).Item("debe")) Then
                    debe = tabla.Rows(i).Item("debe")
                End If

                If Not IsDBNull(tabla.Rows(i).Item("haber")) Then
                    haber = tabla.Rows(i).Item("haber")
                End If


                ' Running balance: the first data row (row 8) holds =C8-D8, and each later row
                ' adds its own debe minus haber to the balance above. For example, debe 100 on row
                ' 8 and haber 30 on row 9 give E8=100 and E9=70.
                If i = 0 Then
                    .Range(String.Format("E{0}", fila)).Value = String.Format("=C{0}-D{0}", fila)
                    .Range(String.Format("E{0}", fila)).NumberFormat = "###0.00"
                Else
                    .Range(String.Format("E{0}", fila)).Value = String.Format("=E{0}+(C{1}-D{1})", fila - 1, fila)
                    .Range(String.Format("E{0}", fila)).NumberFormat = "###0.00"
                End If

            End With

            fila += 1
        Next

        ' The workbook is shown to the user without being saved, and the local references are
        ' dropped.
        vApp.Application.Visible = True
        vWorksheet = Nothing
        vApp = Nothing
    End Sub
    ''' <summary>
    ''' A Nothing argument is treated as an empty string, and both values are escaped before being
    ''' joined into the SQL.
    ''' </summary>
    Friend Sub guardarConceptoIncidencia(ByVal destino As String, ByVal concepto As String)
        Dim destinoSql As String = MySqlHelper.EscapeString(If(destino, ""))
        Dim conceptoSql As String = MySqlHelper.EscapeString(If(concepto, ""))
        ' The pair is inserted only when no row with the same tipo and concepto exists, so calling
        ' this again with the same values adds nothing.
        If modConexionServer.consultar("SELECT * FROM cont_concepto_incidencias WHERE tipo='" & destinoSql & "' AND concepto='" & conceptoSql & "'", modConexionServer.bdEmpresaServer).Rows.Count = 0 Then
            modConexionServer.execSql("INSERT INTO cont_concepto_incidencias (tipo, concepto) VALUES ('" & destinoSql & "', '" & conceptoSql & "')", modConexionServer.bdEmpresaServer)
        End If
    End Sub
End Module
