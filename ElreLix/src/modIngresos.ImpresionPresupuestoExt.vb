' Builds the external quote report through documentoPresupuestoExt, then either sends it to the
' default printer or exports it as a PDF. Each routine gets a fresh report object per call and
' closes it before returning. The report is held in an Object variable, so its members are
' resolved at run time.
Imports ElreLix.accesoAccess
Imports ElreLix.mdlVariablesGlobales
Imports ElreLix.modProductos
Imports ElreLix.SMS
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports Renci.SshNet
Imports System.Data.OleDb
Imports System.IO
Imports System.Net.Mail
Imports MailKit.Net.Smtp
Imports MimeKit
Imports System.Drawing.Printing
Imports ElreLix.InformesCrystal

Partial Module modIngresos



    ''' <summary>
    ''' Prints the requested number of copies on the printer held in impresorapredeterminada,
    ''' uncollated, with start and end page both 0 so that every page is printed.
    ''' </summary>
    Friend Sub presupuestoExt(ByVal idPresupuesto As Integer, ByVal copias As Integer)
        Dim informe As Object
        informe = documentoPresupuestoExt(idPresupuesto)

        informe.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        informe.PrintToPrinter(copias, False, 0, 0)
        informe.Close()
    End Sub
    ''' <summary>
    ''' accion picks the path: Guardar writes the PDF to ruta exactly as given, and Abrir writes it
    ''' to the temp folder and opens it. Any other value exports nothing and only closes the report.
    ''' </summary>
    Friend Sub presupuestoExPdf(ByVal idPresupuesto As Integer, ByVal ruta As String, ByVal accion As String)


        Dim file As New DiskFileDestinationOptions
        Dim formato As New PdfRtfWordFormatOptions
        Dim informe As Object
        informe = documentoPresupuestoExt(idPresupuesto)
        Select Case accion
            Case "Guardar"
                file.DiskFileName = ruta
                With informe.ExportOptions
                    .DestinationOptions = file
                    .ExportFormatType = ExportFormatType.PortableDocFormat
                    .ExportDestinationType = ExportDestinationType.DiskFile
                End With
                informe.Export()
            Case "Abrir"
                ' Only the file name of ruta is kept, so C:\Docs\p.pdf becomes p.pdf in the temp
                ' folder. An empty ruta falls back to informe.pdf.
                If ruta = "" Then
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\informe.pdf"
                Else
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & Path.GetFileName(ruta)
                End If
                Try
                    'DESTINO DISCO
                    file.DiskFileName = ruta
                    With informe.ExportOptions
                        .DestinationOptions = file
                        .ExportFormatType = ExportFormatType.PortableDocFormat
                        .ExportDestinationType = ExportDestinationType.DiskFile
                    End With
                    informe.Export()
                Catch ex As Exception
                    MsgBox("Cierre el documento anteriormente abierto, para poder abrir este", MsgBoxStyle.Information, "Aviso")
                    informe.Close()
                    Exit Sub
                End Try
                ' With UseShellExecute, the system opens the PDF in whatever program is associated
                ' with that file type.
                Dim p As Process
                p = New Process()
                p.StartInfo.FileName = ruta
                p.StartInfo.UseShellExecute = True
                p.StartInfo.CreateNoWindow = False
                p.Start()
        End Select
        informe.Close()
    End Sub
End Module
