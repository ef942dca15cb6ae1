' Prints or exports a budget report that documentoPresupuesto builds from a budget id. Each path
' takes its own report object, uses it once and closes it, so the calls need no shared state.
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports System.IO
Imports OpenQA.Selenium
Imports OpenQA.Selenium.Chrome
Imports Newtonsoft.Json
Imports QRCoder
Imports MailKit.Net.Smtp
Imports MimeKit
Imports System.Data.OleDb
Imports System.Security.Cryptography
Partial Module modIngresos

#Region "Presupuestos"
    Friend Sub presupuesto(idPresupuesto As Integer, copias As Integer)
        Dim rptDocumento = documentoPresupuesto(idPresupuesto)
        ' Sends the job to the printer named by impresorapredeterminada instead of the one stored
        ' in the report.
        rptDocumento.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        ' Uncollated copies; page range 0 to 0 lets Crystal Reports print every page.
        rptDocumento.PrintToPrinter(copias, False, 0, 0)
        rptDocumento.Close()
    End Sub

    Friend Sub presupuestoPdf(idPresupuesto As Integer, ruta As String, accion As String)
        Dim Dfdo As New InformesCrystal.DiskFileDestinationOptions()
        'Informe destino a PDF
        Dim Rtfwfo As New InformesCrystal.PdfRtfWordFormatOptions()
        Dim rptDocumento = documentoPresupuesto(idPresupuesto)
        ' Any accion other than "Guardar" or "Abrir" exports nothing and only closes the report.
        Select Case accion
            Case "Guardar"
                Dfdo.DiskFileName = ruta
                With rptDocumento.ExportOptions
                    .DestinationOptions = Dfdo
                    .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
                    .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile
                End With
                rptDocumento.Export()
            Case "Abrir"
                ' Opening always writes into the temp folder, keeping only the file name:
                ' "C:\x\P12.pdf" becomes Temp\P12.pdf, and an empty ruta becomes Temp\informe.pdf.
                If ruta = "" Then
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp + "\informe.pdf"
                Else
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp + "\" + System.IO.Path.GetFileName(ruta)
                End If
                Try
                    Dfdo.DiskFileName = ruta
                    With rptDocumento.ExportOptions
                        .DestinationOptions = Dfdo
                        .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
                        .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile
                    End With
                    rptDocumento.Export()
                Catch ex As Exception
                    MsgBox(ex.Message, vbApplicationModal)
                    MsgBox("Cierre el documento anteriormente abierto, para poder abrir este", vbInformation, "Aviso")
                    rptDocumento.Close()
                    Exit Sub
                End Try
                Dim p As New Process()
                p.StartInfo.CreateNoWindow = False
                ' Shell execution opens the PDF with whatever viewer Windows associates with it.
                p.StartInfo.UseShellExecute = True

                p.StartInfo.FileName = ruta
                p.Start()
        End Select
        rptDocumento.Close()
    End Sub

#End Region

End Module
