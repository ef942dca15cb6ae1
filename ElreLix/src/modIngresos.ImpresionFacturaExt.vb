' Builds the external invoice report through documentoFacturaExt, then either prints it or exports
' it as a PDF. For a PDF it either saves the file to the given path or writes a copy to the temp
' folder and opens it with the system's viewer. Each routine closes the report when it is done
' with it.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Partial Module modIngresos


    Friend Sub imprimirFacturaExt(ByVal idFactura As Integer, ByVal copias As Integer)
        Dim crxp = documentoFacturaExt(idFactura)
        crxp.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        ' Prints the given number of copies, uncollated; a page range of 0 to 0 prints every page.
        crxp.PrintToPrinter(copias, False, 0, 0)
        crxp.Close()
    End Sub
    Friend Sub pdfFacturaExt(ByVal idfactura As Integer, ByVal ruta As String, ByVal accion As String)
        Dim DiskOpts As New InformesCrystal.DiskFileDestinationOptions()
        Dim formatOpts As New InformesCrystal.PdfRtfWordFormatOptions()
        Dim rpt = documentoFacturaExt(idfactura)
        ' Any value of accion other than "Guardar" or "Abrir" exports nothing; the report is only
        ' closed at the end.
        Select Case accion
            Case "Guardar"
                Dim CrExportOptions
                DiskOpts.DiskFileName = ruta
                CrExportOptions = rpt.ExportOptions
                With CrExportOptions
                    .DestinationOptions = DiskOpts
                    .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
                    .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile
                End With
                rpt.Export()
            Case "Abrir"
                ' "Abrir" always writes into the temp folder and keeps only the file name of ruta,
                ' so "C:\docs\f1.pdf" becomes Temp\f1.pdf; an empty ruta becomes Temp\informe.pdf.
                If ruta = "" Then
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\informe.pdf"
                Else
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & System.IO.Path.GetFileName(ruta)
                End If
                Try
                    Dim CrExportOptions
                    DiskOpts.DiskFileName = ruta
                    CrExportOptions = rpt.ExportOptions
                    With CrExportOptions
                        .DestinationOptions = DiskOpts
                        .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
                        .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile
                    End With
                    rpt.Export()
                Catch ex As Exception
                    MsgBox("Cierre el documento anteriormente abierto, para poder abrir este", MsgBoxStyle.Information, "Aviso")
                    rpt.Close()
                    Exit Sub
                End Try
                ' This only runs after a successful export, so the file at that path is the new one.
                Dim myprocess As New System.Diagnostics.Process()
                With myprocess.StartInfo
                    .CreateNoWindow = False
                    .FileName = ruta
                    ' Shell execution opens the PDF with whatever program the system associates
                    ' with that file type.
                    .UseShellExecute = True
                End With
                rpt.Close()
                myprocess.Start()
                Exit Sub
        End Select
        rpt.Close()
    End Sub


End Module
