' Builds a supplier spreadsheet in Excel through COM from a DataTable of lines that can hold
' several rows per supplier. Rows are grouped by idproveedor into an in-memory table, and each
' group is written as one worksheet row with fixed columns A to AN, with no header row. The
' workbook is saved as PRO in the given directory. The Finally block closes the workbook and Excel
' and releases the COM objects whether or not writing succeeds.
Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop

Partial Module modLibros

    ''' <summary>
    ''' tabla must supply idproveedor as Integer, cuotare as Decimal and the other columns as
    ''' String, because Field(Of T) casts each value to that type.
    ''' </summary>
    Private Sub lineasProveedoresExcelGestorsol(directorio As String, tabla As DataTable)

        Dim app As Microsoft.Office.Interop.Excel.Application = modExcel.CrearExcel
        ' Excel stays hidden because the sheet is filled only through code.
        app.Visible = False

        Dim wb As Microsoft.Office.Interop.Excel.Workbook = app.Workbooks.Add
        ' A new workbook's first sheet receives every row.
        Dim hoja As Microsoft.Office.Interop.Excel.Worksheet = wb.Worksheets(1)
        Try

        ' Crear el nuevo DataTable
        Dim registrosAgregados As New DataTable("RegistrosAgrupados")
        ' Definir las columnas del nuevo DataTable
        registrosAgregados.Columns.Add("idproveedor", GetType(Integer))
        registrosAgregados.Columns.Add("cif", GetType(String))
        registrosAgregados.Columns.Add("proveedor", GetType(String))
        registrosAgregados.Columns.Add("domicilio", GetType(String))
        registrosAgregados.Columns.Add("poblacion", GetType(String))
        registrosAgregados.Columns.Add("cp", GetType(String))
        registrosAgregados.Columns.Add("provincia", GetType(String))
        registrosAgregados.Columns.Add("telefono", GetType(String))
        registrosAgregados.Columns.Add("subcuenta", GetType(String))
        registrosAgregados.Columns.Add("cuotare", GetType(Decimal))


        ' Agrupar los registros en el DataTable agrupado
        Dim consulta = From linea In tabla
                       Group linea By idproveedor = linea.Field(Of Integer)("idproveedor") Into Grupo = Group
                       Select Idproveedor = idproveedor, Cif = Grupo.First().Field(Of String)("cif"), Cliente = Grupo.First().Field(Of String)("proveedor"), Domicilio = Grupo.First().Field(Of String)("domicilio"), Poblacion = Grupo.First().Field(Of String)("poblacion"), Cp = Grupo.First().Field(Of String)("cp"), Provincia = Grupo.First().Field(Of String)("provincia"), Telefono = Grupo.First().Field(Of String)("telefono"), subcuenta = Grupo.First().Field(Of String)("subcuenta"), cuotare = Grupo.First().Field(Of Decimal)("cuotare")
        ' Agregar los registros al nuevo DataTable
        For Each aux In consulta
            ' Each value comes from the first line of its supplier group, so later lines with the
            ' same idproveedor but different data are ignored. For example, three lines for
            ' supplier 7 yield one row.
            Dim nuevoRow As DataRow = registrosAgregados.NewRow()
            nuevoRow("idproveedor") = aux.Idproveedor
            nuevoRow("cif") = aux.Cif
            nuevoRow("proveedor") = aux.Cliente
            nuevoRow("domicilio") = aux.Domicilio
            nuevoRow("poblacion") = aux.Poblacion
            nuevoRow("cp") = aux.Cp
            nuevoRow("provincia") = aux.Provincia
            nuevoRow("telefono") = aux.Telefono
            nuevoRow("subcuenta") = aux.subcuenta
            nuevoRow("cuotare") = aux.cuotare


            registrosAgregados.Rows.Add(nuevoRow)
        Next

        ' Writing starts at sheet row 1, so table row i lands on sheet row i + 1.
        Dim fila As Integer = 1
        For i As Integer = 0 To registrosAgregados.Rows.Count - 1
            With hoja
                ' subcuenta must be numeric text that fits in Int32, or Convert throws and the
                ' Finally cleanup runs without saving. The number is written to both A and B.
                Dim subcuenta As Integer = Convert.ToInt32(CStr(registrosAgregados.Rows(i)("subcuenta")))
                .Range("A" & CStr(fila)).Value = subcuenta
                .Range("B" & CStr(fila)).Value = subcuenta
                ' The first three characters of the account choose column C. For example,
                ' "40000012" gives 0 and "41000003" gives 1. A subcuenta shorter than three
                ' characters makes Substring throw.
                If registrosAgregados.Rows(i)("subcuenta").ToString.Substring(0, 3) = "400" Then
                    .Range("C" & CStr(fila)).Value = 0
                Else
                    .Range("C" & CStr(fila)).Value = 1
                End If
                .Range("D" & CStr(fila)).Value = registrosAgregados.Rows(i)("cif")
                .Range("E" & CStr(fila)).Value = registrosAgregados.Rows(i)("proveedor")
                ' The supplier name fills both E and F.
                .Range("F" & CStr(fila)).Value = registrosAgregados.Rows(i)("proveedor")
                .Range("G" & CStr(fila)).Value = registrosAgregados.Rows(i)("domicilio")
                .Range("H" & CStr(fila)).Value = registrosAgregados.Rows(i)("poblacion")
                .Range("I" & CStr(fila)).Value = registrosAgregados.Rows(i)("cp")
                .Range("J" & CStr(fila)).Value = registrosAgregados.Rows(i)("provincia")
                .Range("K" & CStr(fila)).Value = registrosAgregados.Rows(i)("telefono")
                ' Columns L to T are written as empty strings so later fields keep their column
                ' positions.
                .Range("L" & CStr(fila)).Value = ""
                .Range("M" & CStr(fila)).Value = ""
                .Range("N" & CStr(fila)).Value = ""
                .Range("O" & CStr(fila)).Value = ""
                .Range("P" & CStr(fila)).Value = ""
                .Range("Q" & CStr(fila)).Value = ""
                .Range("R" & CStr(fila)).Value = ""
                .Range("S" & CStr(fila)).Value = ""
                .Range("T" & CStr(fila)).Value = ""

                .Range("U" & CStr(fila)).Value = 0 'tipo de saldo proveedor 
                .Range("V" & CStr(fila)).Value = 0
                .Range("W" & CStr(fila)).Value = ""
                .Range("X" & CStr(fila)).Value = ""
                .Range("Y" & CStr(fila)).Value = 1
                ' Z always receives this fixed date text.
                .Range("Z" & CStr(fila)).Value = "01/01/2000"
                .Range("AA" & CStr(fila)).Value = ""
                .Range("AB" & CStr(fila)).Value = ""
                .Range("AC" & CStr(fila)).Value = ""
                .Range("AD" & CStr(fila)).Value = ""
                .Range("AE" & CStr(fila)).Value = ""
                .Range("AF" & CStr(fila)).Value = ""
                .Range("AG" & CStr(fila)).Value = 0
                .Range("AH" & CStr(fila)).Value = 0
                .Range("AI" & CStr(fila)).Value = 0
                .Range("AJ" & CStr(fila)).Value = ""
                .Range("AK" & CStr(fila)).Value = ""
                .Range("AL" & CStr(fila)).Value = ""
                .Range("AM" & CStr(fila)).Value = ""
                ' Only the first line's cuotare is used here. Zero writes 0 to AN, and any other
                ' value, negative included, writes 1.
                If registrosAgregados.Rows(i)("cuotare") = 0 Then
                    .Range("AN" & CStr(fila)).Value = 0
                Else
                    .Range("AN" & CStr(fila)).Value = 1
                End If

            End With
            fila = fila + 1
        Next

        ' No extension is given, so Excel names the file PRO in directorio and picks the saved
        ' format.
        wb.SaveAs(directorio & "\PRO")
        Finally
        ' False discards unsaved changes without a prompt, which matters when an error occurred
        ' before SaveAs.
        wb.Close(False)

        app.Quit()

        ' The sheet, workbook and application are released innermost first, so the hidden Excel
        ' process is not kept alive by references held here.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(hoja)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(wb)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(app)


        ' Eliminar todas las referencias
        hoja = Nothing
        wb = Nothing
        app = Nothing

        ' Forzar la recolección de basura
        GC.Collect()
        ' Waiting for finalizers after the collection lets any remaining COM wrappers finish
        ' releasing before the method returns.
        GC.WaitForPendingFinalizers()
        End Try
    End Sub


End Module
