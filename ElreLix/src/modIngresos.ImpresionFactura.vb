' Builds an invoice report through DocumentoFactura and then either prints it or exports it as a
' PDF. imprimirFactura sends the requested number of copies to the default printer. facturaPdf
' either saves the PDF at the given path or writes it to the temp folder and opens it. Both close
' the report once they finish.
Imports System.Data.Common
Imports System.IO
Imports ElreLix.mdlFunciones
Partial Module modIngresos

    Sub imprimirFactura(ByVal idFactura As Integer, ByVal copias As Integer, ByVal titulosAlbaran As Boolean,
                       ByVal rwEmpresa As DataRow)
        Dim report = DocumentoFactura(idFactura, titulosAlbaran, rwEmpresa)
        report.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        report.PrintToPrinter(copias, False, 0, 0)
        report.Close()
    End Sub

    Sub facturaPdf(ByVal idfactura As Integer, ByVal ruta As String, ByVal accion As String, ByVal titulosAlbaran As Boolean,
                   ByVal rwEmpresa As DataRow)
        Dim DiscoFichero As New InformesCrystal.DiskFileDestinationOptions
        Dim ExportOpts As New InformesCrystal.PdfRtfWordFormatOptions

        Dim report = DocumentoFactura(idfactura, titulosAlbaran, rwEmpresa)

        ' Only "Guardar" and "Abrir" export anything; any other action just closes the report.
        Select Case accion
            Case "Guardar"
                DiscoFichero.DiskFileName = ruta
                With report.ExportOptions
                    .DestinationOptions = DiscoFichero
                    .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
                    .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile
                End With
                report.Export()
            Case "Abrir"
                If ruta = "" Then
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\informe.pdf"
                Else
                    ' Only the file name of ruta is kept, so "C:\Facturas\F12.pdf" becomes
                    ' Temp\F12.pdf, and an empty ruta gives Temp\informe.pdf.
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & Path.GetFileName(ruta)
                End If
                Try
                    DiscoFichero.DiskFileName = ruta
                    With report.ExportOptions
                        .DestinationOptions = DiscoFichero
                        .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
                        .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile
                    End With
                    report.Export()
                Catch ex As Exception
                    ' Any export error is reported as a previously opened copy getting in the way,
                    ' because the same temp file name is reused. The report is closed here because
                    ' Exit Sub skips the Close at the end.
                    MsgBox("Cierre el documento anteriormente abierto, para poder abrir este", MsgBoxStyle.Information,
                           "Aviso")
                    report.Close()
                    Exit Sub
                End Try
                ' This runs only after a successful export, so the file at ruta is the new one.
                Dim pr As New Process
                pr.StartInfo.CreateNoWindow = False
                pr.StartInfo.FileName = ruta
                ' Shell execution opens the PDF with whatever program is associated with its file
                ' type; disposing the Process afterwards does not close that program.
                pr.StartInfo.UseShellExecute = True
                pr.Start()
                pr.Dispose()
        End Select
        report.Close()
    End Sub
End Module
