''' <summary>
''' Imports a route's stop list from an Excel workbook opened through modExcel.CrearExcel. It first
''' deletes every existing stop of the route from log_rutasparadas. It then reads column B of the
''' first worksheet from row 5 downward, stopping at the first empty cell. Each value is matched
''' against ing_clientes.cif to find a local client id, and the first match is inserted as a stop.
''' Order numbers start at 0 and advance only on a match, so unmatched rows leave no gaps. Finally
''' the workbook and the progress form are closed.
''' </summary>
Module modLogistica

    Dim impresorapredeterminada As New System.Drawing.Printing.PrinterSettings

    Friend Sub imprimirRuta(ByVal nombre As String, ByVal tabla As DataTable)

    End Sub

    Friend Sub pdfRuta(ByVal nombre As String, ByVal tabla As DataTable, ByVal ruta As String)

    End Sub


    Friend Sub importarRuta(ByVal idruta As Integer, ByVal ruta As String, ByVal lvListado As ListView)
        Dim objWorkbook As Microsoft.Office.Interop.Excel.Workbook
        Dim objWorksheet As Microsoft.Office.Interop.Excel.Worksheet

        objWorkbook = modExcel.CrearExcel.Workbooks.Open(ruta)

        objWorksheet = objWorkbook.Worksheets(1)

        ' Borramos el total
        modConexionServer.execSql("DELETE FROM log_rutasparadas WHERE idruta=" & idruta, modConexionServer.bdEmpresaServer)

        Dim filta As Integer = 5
        Dim i As Integer = 0
        With objWorksheet
            Dim cif As String = .Range("B" & filta).Value
            While cif <> ""
                Dim tablaClientes As DataTable = modConexionServer.consultar("SELECT ing_clientes_locales.id FROM ing_clientes_locales JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id WHERE ing_clientes.cif='" & cif.Replace("'", "''") & "'", modConexionServer.bdEmpresaServer)

                If tablaClientes.Rows.Count > 0 Then
                    modConexionServer.execSql("INSERT INTO log_rutasparadas (idruta, idclientelocal, orden) VALUES (" & idruta & ", " & tablaClientes.Rows(0).Item("id") & ", " & i & ")", modConexionServer.bdEmpresaServer)

                    i = i + 1
                End If

                filta = filta + 1
                cif = .Range("B" & filta).Value
            End While
        End With

        objWorkbook.Close()

        ElreLix.frmProgreso.Close()
    End Sub
End Module
