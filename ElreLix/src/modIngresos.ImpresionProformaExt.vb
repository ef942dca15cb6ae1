' Builds the external proforma report with documentoProformaExt, then either prints it or exports
' it as a PDF. Printing sends the given number of copies to the default printer. The PDF path
' either saves the file to the given path or writes it to the temp folder and opens it with the
' shell. The report document is closed on every exit.
Imports ElreLix.InformesCrystal
Imports System.IO
Imports System.Drawing.Printing

Partial Module modIngresos


    Friend Sub imprimirproformaExt(idProforma As Integer, copias As Integer)
        Dim documento = documentoProformaExt(idProforma)
        documento.PrintOptions.PrinterName = impresorapredeterminada.PrinterName

        ' Start and end page 0 print all pages, uncollated.
        documento.PrintToPrinter(copias, False, 0, 0)
        documento.Close()
    End Sub


    Friend Sub pdfProformaExt(idProforma As Integer, ruta As String, accion As String)
        Dim dfdDF As New DiskFileDestinationOptions 'generamos el archivo
        Dim pdfRTFWordOpt As New PdfRtfWordFormatOptions

        Dim documento = documentoProformaExt(idProforma)

        ' The match is case-sensitive, so any other value exports nothing and only closes the
        ' document.
        Select Case accion
            Case "Guardar"
                dfdDF.DiskFileName = ruta
                With documento.ExportOptions
                    .DestinationOptions = dfdDF


                    .ExportFormatType = ExportFormatType.PortableDocFormat
                    .ExportDestinationType = ExportDestinationType.DiskFile
                End With
                documento.Export()

            Case "Abrir"
                ' Only the file name of ruta is kept, so "C:\docs\p.pdf" becomes Temp\p.pdf, and
                ' an empty ruta becomes Temp\informe.pdf.
                If ruta = "" Then
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\informe.pdf"
                Else
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & Path.GetFileName(ruta)
                End If

                Try
                    dfdDF.DiskFileName = ruta
                    With documento.ExportOptions
                        .DestinationOptions = dfdDF

                        .ExportFormatType = ExportFormatType.PortableDocFormat
                        .ExportDestinationType = ExportDestinationType.DiskFile
                    End With
                    documento.Export()
                Catch ex As Exception 'Por si el documento esta abierto, que no genere una aplicacion de errores
                    MsgBox("Cierre el documento anteriormente abierto, para poder abrir este", vbInformation + vbOKOnly, "Aviso")
                    documento.Close()
                    Exit Sub
                End Try

                ' The process is reached only after a successful export.
                Dim proceso As New Process 'Declaramos el proceso

                With proceso.StartInfo 'Configuramos los parametros del proceso
                    .CreateNoWindow = False 'No crear ventana de proceso

                    .FileName = ruta 'El nombre del archivo

                    ' The shell opens the PDF with its associated viewer.
                    .UseShellExecute = True
                End With

                proceso.Start() 'Inicia el proceso
                ' This releases only the Process object, so the viewer keeps running.
                proceso.Dispose()
        End Select
        ' Closing here covers "Guardar", "Abrir" and unmatched actions; the failed-export branch
        ' closes before leaving.
        documento.Close()
    End Sub


End Module
