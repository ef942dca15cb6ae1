' Manages client data in three ways: it saves a product's price and discount for a client, exports
' a client table to a new Excel sheet, and imports clients from a workbook into the client and
' premises tables. All database work goes through consultar and execSql on bdEmpresaServer, using
' SQL text built by concatenation. Decimals and timestamps are formatted by formatoDecimalDb and
' formatoFechaHoraDb, and text values are quote-escaped by textoSql. Excel instances come from
' CrearExcel. The export leaves Excel open and visible for the user, while the import closes the
' workbook and quits Excel.
Imports System.ComponentModel
Imports Microsoft.Office.Interop

Module modClientes

    ''' <summary>
    ''' Inserts or updates the row for one client and product pair. It first looks the pair up,
    ''' inserts a new row when none is found, and otherwise updates the existing row. Either way,
    ''' sincronizado is set to the current timestamp.
    ''' </summary>
    Friend Sub guardarProducto(idcliente As Integer, idproducto As Integer, precio As Double, dto As Double)


        Dim dtFiltrado = consultar("SELECT * FROM ing_clientes_productos WHERE idcliente=" & idcliente & " and idproducto='" & idproducto & "'", bdEmpresaServer)

        If dtFiltrado.Rows.Count = 0 Then
            execSql("INSERT INTO ing_clientes_productos (idcliente, idproducto, precio, dto, sincronizado) VALUES (" & idcliente & ", " & idproducto & ", '" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(dto) & "', '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)
        Else
            ' Only the first matching row is updated, addressed by its id, so if several rows
            ' match the pair, the others keep their old values.
            execSql("UPDATE ing_clientes_productos SET idproducto= " & idproducto & ", precio='" & formatoDecimalDb(precio) & "', dto='" & formatoDecimalDb(dto) & "', sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & dtFiltrado.Rows(0).Item("id") & " ", bdEmpresaServer)
        End If

    End Sub


    ''' <summary>
    ''' Builds a sheet with the title in row 1, headers in row 3 and data from row 4 onward, one row
    ''' per DataTable row. The worker must allow progress reports, because ReportProgress throws
    ''' otherwise. For 3 rows, the data lands in sheet rows 4 to 6 and the reported progress values
    ''' are 0, 1 and 2.
    ''' </summary>
    Friend Sub exportarExcel(bgwExportacion As BackgroundWorker, filtrado As DataTable)

        Dim xls As Excel.Application = CrearExcel()
        Dim libro As Excel.Workbook = xls.Workbooks.Add()
        Dim hoja As Excel.Worksheet = CType(libro.Worksheets(1), Excel.Worksheet)

        Dim i As Integer = 1

        ' The range covers a single row, so Merge(True) turns A1:N1 into one centred title cell.
        With hoja.Range("A" & CStr(i) & ":N" & CStr(i))
            .Merge(True)
            .Value = "Listado de clientes"
            .Font.Bold = True
            .Font.Size = 18
            .HorizontalAlignment = Excel.Constants.xlCenter
        End With

        ' Moving i from 1 to 3 leaves row 2 blank between the title and the headers.
        i = i + 2

        With hoja
            .Range("A" & CStr(i)).Value = "CIF"
            .Range("A" & CStr(i)).ColumnWidth = 10
            .Range("B" & CStr(i)).Value = "Nombre cliente"
            .Range("B" & CStr(i)).ColumnWidth = 40
            .Range("C" & CStr(i)).Value = "Nombre comercial"
            .Range("C" & CStr(i)).ColumnWidth = 40
            .Range("D" & CStr(i)).Value = "Via"
            .Range("D" & CStr(i)).ColumnWidth = 8

            .Range("E" & CStr(i)).Value = "Dirección"
            .Range("E" & CStr(i)).ColumnWidth = 30

            .Range("F" & CStr(i)).Value = "Numero"
            .Range("F" & CStr(i)).ColumnWidth = 8

            .Range("G" & CStr(i)).Value = "Escalera"
            .Range("G" & CStr(i)).ColumnWidth = 8

            .Range("H" & CStr(i)).Value = "Piso"
            .Range("H" & CStr(i)).ColumnWidth = 8

            .Range("I" & CStr(i)).Value = "Puerta"
            .Range("I" & CStr(i)).ColumnWidth = 8

            .Range("J" & CStr(i)).Value = "Codigo postal"
            .Range("J" & CStr(i)).ColumnWidth = 8

            .Range("K" & CStr(i)).Value = "Poblacion"
            .Range("K" & CStr(i)).ColumnWidth = 30

            .Range("L" & CStr(i)).Value = "Provincia"
            .Range("L" & CStr(i)).ColumnWidth = 30

            .Range("M" & CStr(i)).Value = "Pais"
            .Range("M" & CStr(i)).ColumnWidth = 30

            .Range("N" & CStr(i)).Value = "Telefono"
            .Range("N" & CStr(i)).ColumnWidth = 13

            ' Bolds the header row and draws a medium border around A:N.
            .Range("A" & CStr(i) & ":N" & CStr(i)).Font.Bold = True
            .Range("A" & CStr(i) & ":N" & CStr(i)).BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        i = i + 1

        ' filtrado must hold every column named below, because DataRow.Item throws for an unknown
        ' column name. An empty table produces a sheet with only the title and headers.
        For f = 0 To filtrado.Rows.Count - 1
            With hoja
                .Range("A" & CStr(i)).Value = filtrado.Rows(f).Item("cif")
                ' Only the name is trimmed; every other field is written exactly as it comes from
                ' the table.
                .Range("B" & CStr(i)).Value = filtrado.Rows(f).Item("nombre").ToString.Trim
                .Range("B" & CStr(i)).HorizontalAlignment = Excel.Constants.xlLeft
                .Range("C" & CStr(i)).Value = filtrado.Rows(f).Item("nombrecomercial")
                .Range("C" & CStr(i)).HorizontalAlignment = Excel.Constants.xlLeft
                .Range("D" & CStr(i)).Value = filtrado.Rows(f).Item("via")
                .Range("D" & CStr(i)).HorizontalAlignment = Excel.Constants.xlLeft

                .Range("E" & CStr(i)).Value = filtrado.Rows(f).Item("direccion")
                .Range("E" & CStr(i)).HorizontalAlignment = Excel.Constants.xlLeft

                .Range("F" & CStr(i)).Value = filtrado.Rows(f).Item("numero")
                .Range("F" & CStr(i)).HorizontalAlignment = Excel.Constants.xlLeft

                .Range("G" & CStr(i)).Value = filtrado.Rows(f).Item("escalera")
                .Range("G" & CStr(i)).HorizontalAlignment = Excel.Constants.xlLeft

                .Range("H" & CStr(i)).Value = filtrado.Rows(f).Item("piso")
                .Range("H" & CStr(i)).HorizontalAlignment = Excel.Constants.xlLeft

                .Range("I" & CStr(i)).Value = filtrado.Rows(f).Item("puerta")
                .Range("I" & CStr(i)).HorizontalAlignment = Excel.Constants.xlLeft

                .Range("J" & CStr(i)).Value = filtrado.Rows(f).Item("codigopostal")
                .Range("J" & CStr(i)).HorizontalAlignment = Excel.Constants.xlLeft

                .Range("K" & CStr(i)).Value = filtrado.Rows(f).Item("poblacion")
                .Range("K" & CStr(i)).HorizontalAlignment = Excel.Constants.xlLeft

                .Range("L" & CStr(i)).Value = filtrado.Rows(f).Item("provincia")
                .Range("L" & CStr(i)).HorizontalAlignment = Excel.Constants.xlLeft

                .Range("M" & CStr(i)).Value = filtrado.Rows(f).Item("pais")
                .Range("M" & CStr(i)).HorizontalAlignment = Excel.Constants.xlLeft

                .Range("N" & CStr(i)).Value = filtrado.Rows(f).Item("telefono")
                .Range("N" & CStr(i)).HorizontalAlignment = Excel.Constants.xlLeft

            End With

            i = i + 1

            ' The value reported is the zero-based row index, not a percentage.
            bgwExportacion.ReportProgress(f)
        Next
        ' The workbook is shown to the user instead of being saved or closed.
        xls.Application.Visible = True
        hoja = Nothing
        xls = Nothing

    End Sub

    Friend Function importarExcel(ruta As String) As Boolean
        Dim i As Integer = 3

        Dim xls As Excel.Application = CrearExcel()
        Dim libro As Excel.Workbook = Nothing
        Try
        'Abre un workbook para trabajar con el excel
        libro = xls.Workbooks.Open(ruta)
        'crea un worksheet para movernos a través de las filas
        Dim hoja As Excel.Worksheet = CType(libro.Worksheets(1), Excel.Worksheet)
        With hoja

            ' Convert.ToString turns an empty cell into "", so the first blank H cell ends the
            ' import and any rows below it are never read.
            While Convert.ToString(.Range("H" & CStr(i)).Value) <> ""

                Dim nombrecomercial, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, provincia, pais, cif, telefono, telefono2, fax, email, idempresa As String


                ' Each cell follows the same pattern: a null check, then ToString, upper case,
                ' trim and quote doubling. Column B fills both the trade name and the name.
                If Not IsNothing(.Range("B" & CStr(i)).Value()) Then : nombrecomercial = textoSql(.Range("B" & CStr(i)).Value.ToString.ToUpper.Trim) : Else : nombrecomercial = "" : End If

                If Not IsNothing(.Range("B" & CStr(i)).Value()) Then : nombre = textoSql(.Range("B" & CStr(i)).Value.ToString.ToUpper.Trim) : Else : nombre = "" : End If

                apellido1 = ""
                apellido2 = ""
                via = ""

                If Not IsNothing(.Range("D" & CStr(i)).Value()) Then : direccion = textoSql(.Range("D" & CStr(i)).Value.ToString.ToUpper.Trim) : Else : direccion = "" : End If
                numero = ""
                escalera = ""
                piso = ""
                puerta = ""

                If Not IsNothing(.Range("E" & CStr(i)).Value()) Then : codigopostal = textoSql(.Range("E" & CStr(i)).Value.ToString.ToUpper.Trim) : Else : codigopostal = "" : End If

                If Not IsNothing(.Range("F" & CStr(i)).Value()) Then : poblacion = textoSql(.Range("F" & CStr(i)).Value.ToString.ToUpper.Trim) : Else : poblacion = "" : End If
                If Not IsNothing(.Range("G" & CStr(i)).Value()) Then : provincia = textoSql(.Range("G" & CStr(i)).Value.ToString.ToUpper.Trim) : Else : provincia = "" : End If

                ' Every imported client gets the same fixed country.
                pais = "ESPAÑA"

                If Not IsNothing(.Range("H" & CStr(i)).Value()) Then : cif = textoSql(.Range("H" & CStr(i)).Value.ToString.ToUpper.Trim) : Else : cif = "" : End If

                ' The cleaning runs after upper-casing, so only the upper-case "CIF:" prefix
                ' matters. For example, "cif:b-12.345678" becomes "CIF:B-12.345678" and ends up as
                ' "B12345678".
                cif = cif.Replace("-", "")
                cif = cif.Replace("CIF:", "")
                cif = cif.Replace(".", "")

                If Not IsNothing(.Range("I" & CStr(i)).Value()) Then : telefono = textoSql(.Range("I" & CStr(i)).Value.ToString.ToUpper.Trim) : Else : telefono = "" : End If

                telefono2 = ""
                fax = ""
                email = ""
                idempresa = 0

                ' A CIF that is empty after cleaning, such as a cell holding only "--", skips the
                ' row without inserting anything. The loop still continues because the raw H cell
                ' was not empty.
                If cif = "" Then
                    i = i + 1
                    Continue While
                End If

                ' The new client's id is read back on the same connection as its insert, so the
                ' premises row links to this client even if another insert lands meanwhile.
                Dim max As Integer = consultar("INSERT INTO ing_clientes (nombrecomercial, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, cif, telefono, telefono2, fax, email, nombreAdministrador, telefonoAdministrador, emailAdministrador,  recargo, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, ruta, agruparpartidas, sincronizado)VALUES ('" & nombrecomercial & "', '" & nombre & "', '" & apellido1 & "',  '" & apellido2 & "', '" & via & "', '" & direccion & "', '" & numero & "', '" & escalera & "', '" & piso & "', '" & puerta & "', '" & codigopostal & "', '" & poblacion & "', '" & provincia & "', '" & pais & "', '" & cif & "', '" & telefono & "', '" & telefono2 & "', '" & fax & "','" & email & "', '', '', '', FALSE, 'EFECTIVO', 0, '', '', '', '', '', FALSE, '', 0, '" & formatoFechaHoraDb(Date.Now) & "'); SELECT LAST_INSERT_ID() AS MaxDeid", bdEmpresaServer).Rows(0).Item("MaxDeid")

                ' The premises row repeats the client's trade name, address and contact fields and
                ' links to the client through max.
                execSql("INSERT INTO ing_clientes_locales (idcliente, nombrecomercial, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, telefono, telefono2, fax, email) VALUES (" & max & ", '" & nombrecomercial & "', '" & via & "', '" & direccion & "', '" & numero & "', '" & escalera & "','" & piso & "', '" & puerta & "', '" & codigopostal & "', '" & poblacion & "','" & provincia & "', '" & pais & "', '" & telefono & "', '" & telefono2 & "', '" & fax & "', '" & email & "')", bdEmpresaServer)

                i = i + 1
            End While
        End With

        Finally
            ' The workbook is closed and the Excel application instance is quit, also on errors.
            If libro IsNot Nothing Then libro.Close()
            xls.Quit()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Doubles single quotes so the text can sit inside a quoted SQL literal; for example, O'NEIL
    ''' becomes O''NEIL. The importer only passes ToString results of cells already checked for
    ''' null.
    ''' </summary>
    Private Function textoSql(valor As String) As String
        Return valor.Replace("'", "''")
    End Function

End Module
