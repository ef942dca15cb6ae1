' Imports part prices from every worksheet of an Excel workbook into the alm_productos table. Each
' sheet is scanned downward from row 4. A header row matching "ALBARAN Nº … FECHA dd/mm/yyyy" sets
' the date used for the part rows that follow it. Each part row with a price in column C is
' inserted as a new product, or updates the existing one when the sheet date is newer than its
' stored fechaPrecio. The Excel COM objects are closed and released in the Finally block.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Microsoft.Office.Interop

Module modPiezasDrarinor

    Friend Sub importarPiezas()
        Dim appExcel As New Excel.Application
        Dim excelWb As Excel.Workbook = appExcel.Workbooks.Open("D:\Mis Documentos\CLIENTES\DRARINOR\PIEZAS.xlsx")
        ' Group 1 captures the albarán number and group 2 the dd/MM/yyyy date that becomes fecha.
        Dim patronCabecera As New Regex("ALBARAN Nº (\d+) FECHA (\d{2}/\d{2}/\d{4})")
        ' fecha carries over between rows and sheets, so each part row takes the date of the last
        ' header read before it.
        Dim fecha As String = ""
        Dim wsAlbaran As Excel.Worksheet
        Try
        For Each wsAlbaran In excelWb.Worksheets
            ' Rows 1 to 3 are skipped, and the first empty cell in column A ends that sheet even
            ' if UsedRange goes further.
            For i As Integer = 4 To wsAlbaran.UsedRange.Rows.Count
                With wsAlbaran
                    If IsNothing(.Range("A" & i).Value) Then
                        Exit For
                    End If
                    Dim valor As Match = patronCabecera.Match(.Range("A" & i).Value.ToString)
                    If valor.Success Then
                        fecha = formatoFechaDb(valor.Groups(2).Value)
                    Else
                        ' Order lines are skipped.
                        If .Range("A" & i).Value.ToString.Contains("PEDIDO Nº") Then
                            Continue For
                        End If
                        Dim piezaRef As String
                        If Not IsNothing(.Range("A" & i).Value) Then
                            piezaRef = .Range("A" & i).Value.ToString.Trim
                        End If
                        Dim precio As String
                        ' Rows without a price in column C are ignored.
                        If IsNothing(.Range("C" & i).Value) Then
                            Continue For
                        Else
                            precio = .Range("C" & i).Value.ToString.Trim
                        End If
                        Console.WriteLine(piezaRef + "  " + precio + "  " + fecha)
                        ' Single quotes are doubled so the reference can sit inside the SQL string
                        ' literals below.
                        Dim piezaRefSql As String = If(piezaRef, "").Replace("'", "''")
                        Dim dtPieza As DataTable = consultar("SELECT * FROM alm_productos WHERE concepto='" & piezaRefSql & "'", bdEmpresaServer)
                        If dtPieza.Rows.Count = 0 Then 'nueva
                            execSql("INSERT INTO alm_productos (concepto, tipo, precio, fechaPrecio, tipoiva, conceptoConfirmado, sincronizado) VALUES ('" & piezaRefSql & "',  'Material',  '" & formatoDecimalDb(precio) & "', '" & fecha & "', 'GENERAL', True, '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)
                        Else 'ya existe
                            Dim fechaPrecioActual As Date = dtPieza.Rows(0).Item("fechaPrecio")
                            Dim stringFechaPrecio As Date = DateTime.ParseExact(fecha, "yyyy-MM-dd", CultureInfo.InvariantCulture)
                            Dim fechaPrecioAct As Date = DateTime.ParseExact(fechaPrecioActual, "dd/MM/yyyy", CultureInfo.InvariantCulture)
                            ' Only a strictly later date replaces the price. For example, stored
                            ' 01/03/2023 against a sheet date of 15/02/2023 leaves the row
                            ' unchanged.
                            If stringFechaPrecio > fechaPrecioAct Then
                                execSql("UPDATE alm_productos SET  concepto='" & piezaRefSql & "',  tipo='Material', precio='" & formatoDecimalDb(precio) & "', fechaPrecio='" & fecha & "', tipoiva='GENERAL', conceptoConfirmado=True, sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & dtPieza.Rows(0).Item("id") & "", bdEmpresaServer)
                            End If
                        End If
                    End If
                End With
            Next
        Next
        Finally
        ' The workbook is closed without saving and Excel quits before the COM references are
        ' released, so the Excel process can exit.
        excelWb.Close(False)
        appExcel.Quit()
        Runtime.InteropServices.Marshal.ReleaseComObject(wsAlbaran)
        Runtime.InteropServices.Marshal.ReleaseComObject(excelWb)
        Runtime.InteropServices.Marshal.ReleaseComObject(appExcel)
        GC.Collect()
        GC.WaitForPendingFinalizers()
        End Try
        Console.WriteLine("finalizado")
    End Sub

End Module
