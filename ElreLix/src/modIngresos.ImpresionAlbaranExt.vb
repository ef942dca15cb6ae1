' Both routines build the delivery note report with documentoAlbaranExt and then either send it to
' the default printer or export it as PDF. The PDF export either saves to the given path or writes
' a temporary copy and opens it with the system's associated program. Each routine closes the
' report in a Finally block and deletes the firmaCliente file from the data folder, so that
' cleanup runs even when printing or exporting fails.
Imports ElreLix.InformesCrystal
Imports ElreLix.modAlbaranes
Imports ElreLix.modCobrosPagos
Imports ElreLix.modProcesos
Imports System.IO
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.CloseButton
Imports ElreLix.modGeneral

Partial Module modIngresos
#Region "CITA PREVIA"
    Friend Sub albaranExt(idAlbaran As Integer, copias As Integer)
        Dim rDoc = documentoAlbaranExt(idAlbaran)

        rDoc.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        Try
            ' Start and end page of 0 print every page; False sends copies uncollated.
            rDoc.PrintToPrinter(copias, False, 0, 0)
        Finally
            rDoc.Close()

            Dim ruta = carpetaDatos() & "\firmaCliente"
            If File.Exists(ruta) Then File.Delete(ruta)
        End Try

    End Sub
    ''' <summary>
    ''' Only "Guardar" and "Abrir" do anything; any other accion just closes the report and deletes
    ''' the file.
    ''' </summary>
    Friend Sub albaranExPdf(idAlbaran As Integer, ruta As String, accion As String)
        Dim opd As New DiskFileDestinationOptions
        Dim dtf As New PdfRtfWordFormatOptions
        Dim rDoc = documentoAlbaranExt(idAlbaran)

        Try
            Select Case accion
                Case "Guardar"
                    opd.DiskFileName = ruta
                    With rDoc.ExportOptions
                        .DestinationOptions = opd
                        .ExportFormatType = ExportFormatType.PortableDocFormat
                        .ExportDestinationType = ExportDestinationType.DiskFile
                    End With
                    rDoc.Export()
                Case "Abrir"
                    ' Only the file name of ruta is kept, so "C:\x\a.pdf" becomes Temp\a.pdf,
                    ' while an empty ruta becomes Temp\informe.pdf.
                    If ruta = "" Then
                        ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & "informe.pdf"
                    Else
                        ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & Path.GetFileName(ruta)
                    End If
                    Try
                        opd.DiskFileName = ruta
                        With rDoc.ExportOptions
                            .DestinationOptions = opd
                            .ExportFormatType = ExportFormatType.PortableDocFormat
                            .ExportDestinationType = ExportDestinationType.DiskFile
                        End With
                        rDoc.Export()
                    Catch ex As Exception
                        MsgBox("Cierre el documento anteriormente abierto, para poder abrir este", vbInformation, "Aviso")
                        Exit Sub
                    End Try
                    Dim targetTabla As New ProcessStartInfo(ruta)
                    ' Shell execute lets Windows open the PDF with its associated program.
                    targetTabla.UseShellExecute = True
                    targetTabla.CreateNoWindow = False
                    Dim p As New Process
                    p.StartInfo = targetTabla
                    p.Start()
            End Select
        Finally
            rDoc.Close()

            Dim rutah = carpetaDatos() & "\firmaCliente"
            If File.Exists(rutah) Then File.Delete(rutah)
        End Try

    End Sub

#End Region

End Module
