' Imports customers from the first worksheet of an Excel workbook into the company database, one
' customer per spreadsheet row. importarExcel opens the workbook through modExcel.CrearExcel and
' walks down the rows from row 3 while column H holds text. It reduces each cell to trimmed upper
' case. For every row whose cleaned CIF is not empty, it inserts a master record into
' ing_clientes, then a matching record into ing_clientes_locales keyed by the new id. textoSql
' escapes the text values placed inside the SQL literals, and the workbook is closed in a Finally
' block whether or not an insert fails.
Imports Microsoft.Office.Interop

Module modDatos

    ''' <summary>
    ''' Reads only columns B, D, E, F, G, H and I. Every other customer field is written as an empty
    ''' string, the country as ESPAÑA, and the payment fields as fixed defaults. Returns True once
    ''' the loop ends without an exception.
    ''' </summary>
    Friend Function importarExcel(ruta As String) As Object

        Dim libroTrabajo As Excel.Workbook
        Dim Hoja_trabajo As Excel.Worksheet
        Dim iRow As Integer

        ' The workbook is opened before the Try, so a failure to open throws straight to the
        ' caller and the Finally never runs with an unassigned workbook.
        libroTrabajo = modExcel.CrearExcel.Workbooks.Open(ruta)
        Try
        Hoja_trabajo = libroTrabajo.Worksheets(1)

        ' Rows 1 and 2 are never read; data is taken from row 3 onward.
        iRow = 3
        ' Column H, the CIF, drives the loop. The first row whose H cell is Nothing or an empty
        ' string ends the import, so a gap in that column stops processing even if later rows hold
        ' data.
        Do While Not IsNothing(Hoja_trabajo.Range("H" & iRow).Value) AndAlso Not Hoja_trabajo.Range("H" & iRow).Value.ToString() = ""
            Dim nombre As String
            Dim nombreComercial As String
            Dim apellido1 As String
            Dim apellido2 As String
            Dim via As String
            Dim direccion As String
            Dim numero As String
            Dim escalera As String
            Dim piso As String
            Dim puerta As String
            Dim codigoPostal As String
            Dim poblacion As String
            Dim provincia As String
            Dim pais As String
            Dim cif As String
            Dim telefono As String
            Dim telefono2 As String
            Dim fax As String
            Dim email As String

            ' Both the commercial name and the name come from column B, so the two always hold the
            ' same value.
            If Not IsNothing(Hoja_trabajo.Range("B" & iRow).Value) Then
                nombreComercial = Hoja_trabajo.Range("B" & iRow).Value.ToString().ToUpper().Trim()
            Else
                nombreComercial = ""
            End If
            If Not IsNothing(Hoja_trabajo.Range("B" & iRow).Value) Then
                nombre = Hoja_trabajo.Range("B" & iRow).Value.ToString().ToUpper().Trim()
            Else
                nombre = ""
            End If
            apellido1 = ""
            apellido2 = ""
            via = ""
            If Not IsNothing(Hoja_trabajo.Range("D" & iRow).Value) Then
                direccion = Hoja_trabajo.Range("D" & iRow).Value.ToString().ToUpper().Trim()
            Else
                direccion = ""
            End If
            numero = ""
            escalera = ""
            piso = ""
            puerta = ""
            If Not IsNothing(Hoja_trabajo.Range("E" & iRow).Value) Then
                codigoPostal = Hoja_trabajo.Range("E" & iRow).Value.ToString().ToUpper().Trim()
            Else
                codigoPostal = ""
            End If
            If Not IsNothing(Hoja_trabajo.Range("F" & iRow).Value) Then
                poblacion = Hoja_trabajo.Range("F" & iRow).Value.ToString().ToUpper().Trim()
            Else
                poblacion = ""
            End If
            If Not IsNothing(Hoja_trabajo.Range("G" & iRow).Value) Then
                provincia = Hoja_trabajo.Range("G" & iRow).Value.ToString().ToUpper().Trim()
            Else
                provincia = ""
            End If
            pais = "ESPAÑA"
            If Not IsNothing(Hoja_trabajo.Range("H" & iRow).Value) Then
                cif = Hoja_trabajo.Range("H" & iRow).Value.ToString().ToUpper().Trim()
            Else
                cif = ""
            End If
            ' Strips dashes, the CIF: prefix and dots. For example, "b-12.345.678" becomes
            ' "B-12.345.678" after ToUpper and then "B12345678" here.
            cif = cif.Replace("-", "")
            cif = cif.Replace("CIF:", "")
            cif = cif.Replace(".", "")
            If Not IsNothing(Hoja_trabajo.Range("I" & iRow).Value) Then
                telefono = Hoja_trabajo.Range("I" & iRow).Value.ToString().ToUpper().Trim()
            Else
                telefono = ""
            End If

            telefono2 = ""
            fax = ""
            email = ""

            ' A row whose CIF becomes empty only after cleanup, such as an H cell containing just
            ' "-", is skipped without any insert. An empty H cell, by contrast, ends the loop.
            If cif = "" Then
                iRow = iRow + 1
            Else
                ' Insertamos en la tabla maestra ing_clientes
                Dim idProveedor As Integer = consultar("INSERT INTO ing_clientes (nombrecomercial, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, cif, telefono, telefono2, fax, email, nombreAdministrador, telefonoAdministrador, emailAdministrador,  recargo, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, ruta, agruparpartidas, sincronizado)VALUES (" & "'" & textoSql(nombreComercial) & "', '" & textoSql(nombre) & "', '" & apellido1 & "',  '" & apellido2 & "', '" & via & "', " & "'" & textoSql(direccion) & "', '" & numero & "', '" & escalera & "', '" & piso & "', '" & puerta & "', " & "'" & textoSql(codigoPostal) & "', '" & textoSql(poblacion) & "', '" & textoSql(provincia) & "', '" & pais & "', '" & textoSql(cif) & "', " & "'" & textoSql(telefono) & "', '" & telefono2 & "', '" & fax & "','" & email & "', '', '', '', FALSE, 'EFECTIVO', 0, '', '', '', '', '', FALSE, '', 0, '" & formatoFechaHoraDb(Date.Now()) & "'); SELECT LAST_INSERT_ID() AS MaxDeid", bdEmpresaServer).Rows(0)("MaxDeid")
                ' idProveedor is the LAST_INSERT_ID returned by the preceding batch, which links
                ' this local record to the master row just inserted. The two inserts run as
                ' separate statements, so a failure here leaves the master row in place.
                execSql("INSERT INTO ing_clientes_locales (idcliente, nombrecomercial, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, telefono, telefono2, fax, email) VALUES (" & idProveedor & ", '" & textoSql(nombreComercial) & "', '" & via & "', '" & textoSql(direccion) & "', '" & numero & "', '" & escalera & "','" & piso & "', '" & puerta & "', '" & textoSql(codigoPostal) & "', '" & textoSql(poblacion) & "', '" & textoSql(provincia) & "','" & pais & "', '" & textoSql(telefono) & "', '" & telefono2 & "', '" & fax & "', '" & email & "')", bdEmpresaServer)

                iRow = iRow + 1
            End If
        Loop

        Finally
        ' Runs even when an insert throws, so the workbook is not left open. The exception still
        ' propagates after Close.
        Hoja_trabajo = Nothing
        libroTrabajo.Close()
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal; for example,
    ''' L'ALBA becomes L''ALBA.
    ''' </summary>
    Private Function textoSql(valor As String) As String
        Return valor.Replace("'", "''")
    End Function

End Module
