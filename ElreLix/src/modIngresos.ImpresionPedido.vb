' Prints or exports an order report obtained from documentoPedido, closing it in a Finally so it
' is released even when printing or export throws. pdfPedido either saves a PDF to the given path
' or writes one to the temp folder and opens it.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO
Imports MySql.Data.MySqlClient
Imports ElreLix.InformesCrystal

Partial Module modIngresos

    'Imprime el documento del pedido pasado como parámetro.
    Friend Sub imprimirPedido(idpedido As Integer, copias As Integer)
        Dim documento = documentoPedido(idpedido)
        ' The target printer is taken from impresorapredeterminada, overriding whatever printer
        ' the report carries.
        documento.PrintOptions.PrinterName = impresorapredeterminada.PrinterName

        Try
            ' Collation is off, and the page range 0 to 0 prints every page.
            documento.PrintToPrinter(copias, False, 0, 0)
        Finally
            documento.Close()
        End Try
    End Sub

    'PDF:Hace un pdf del pedido pasado como parámetro.
    Friend Sub pdfPedido(idpedido As Integer, ruta As String, accion As String)
        Dim diskOptions As New DiskFileDestinationOptions
        Dim pdfoptions As New PdfRtfWordFormatOptions

        Dim documento = documentoPedido(idpedido)

        Try
        ' An accion other than these two exports nothing, and the report is still closed.
        Select Case accion
            Case "Guardar"
                diskOptions.DiskFileName = ruta

                With documento.ExportOptions
                    .DestinationOptions = diskOptions
                    .ExportFormatType = ExportFormatType.PortableDocFormat
                    .ExportDestinationType = ExportDestinationType.DiskFile
                End With

                documento.Export()
            Case "Abrir"
                ' Only the file name is kept, so "C:\docs\p.pdf" becomes Temp\p.pdf, while an
                ' empty ruta always reuses Temp\informe.pdf.
                If ruta = "" Then
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\informe.pdf"
                Else
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & System.IO.Path.GetFileName(ruta)
                End If

                Try
                    diskOptions.DiskFileName = ruta

                    With documento.ExportOptions
                        .DestinationOptions = diskOptions
                        .ExportFormatType = ExportFormatType.PortableDocFormat
                        .ExportDestinationType = ExportDestinationType.DiskFile
                    End With

                    documento.Export()

                Catch ex As Exception
                    ' A failed export, usually because the viewer still holds the same file, shows
                    ' this notice, closes the report and opens nothing.
                    MsgBox("Cierre el documento anteriormente abierto, para poder abrir este", vbInformation + vbOKOnly, "Aviso")
                    Exit Sub
                End Try


                ' With shell execute, the PDF opens in the viewer associated with its extension.
                Dim proceso As New Process()
                proceso.StartInfo.CreateNoWindow = False
                proceso.StartInfo.FileName = ruta
                proceso.StartInfo.UseShellExecute = True
                proceso.Start()
                proceso.Dispose()
        End Select

        Finally
            ' This also runs after the Exit Sub inside the Catch.
            documento.Close()
        End Try
    End Sub

End Module
