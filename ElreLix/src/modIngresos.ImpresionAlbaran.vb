' Prints or exports to PDF the report that documentoAlbaran builds for an idAlbaran. Both routines
' get the report first, then use it inside Try. Their Finally block closes the report and deletes
' the firmaCliente file in the data folder, so the cleanup runs whether the output succeeds or
' throws.
Imports ElreLix.InformesCrystal

Module modIngresos

    Friend Sub imprimirAlbaran(idAlbaran As Integer, copias As Integer)
        Dim informe = documentoAlbaran(idAlbaran)
        Try
        ' The default printer comes from impresorapredeterminada. A page range of 0, 0 prints
        ' every page, uncollated.
        informe.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        informe.PrintToPrinter(copias, False, 0, 0)
        Finally
        informe.Close()
        Dim rutaFirmaCliente As String = modProcesos.CarpetaDatos() & "\firmaCliente"
        If IO.File.Exists(rutaFirmaCliente) Then IO.File.Delete(rutaFirmaCliente)
        End Try
    End Sub

    Friend Sub albaranPdf(idAlbaran As Integer, ByVal ruta As String, accion As String)

        Dim opcionesDeDisco As New DiskFileDestinationOptions
        Dim opcionesFormato As New PdfRtfWordFormatOptions
        Dim informe = documentoAlbaran(idAlbaran)
        Try
        ' Any accion other than "Guardar" or "Abrir" produces no output and goes straight to the
        ' Finally cleanup.
        Select Case accion
            Case "Guardar"
                opcionesDeDisco.DiskFileName = ruta
                With informe.ExportOptions
                    .DestinationOptions = opcionesDeDisco
                    .ExportFormatType = ExportFormatType.PortableDocFormat
                    .ExportDestinationType = ExportDestinationType.DiskFile
                End With
                informe.Export()
            Case "Abrir"
                ' "Abrir" always exports into the Temp folder and keeps only the file name of
                ' ruta. For example, C:\docs\a.pdf becomes Temp\a.pdf, and an empty ruta becomes
                ' Temp\informe.pdf.
                If ruta = "" Then
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\informe.pdf"
                Else
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & IO.Path.GetFileName(ruta)
                End If
                Try
                    opcionesDeDisco.DiskFileName = ruta
                    With informe.ExportOptions
                        .DestinationOptions = opcionesDeDisco
                        .ExportFormatType = ExportFormatType.PortableDocFormat
                        .ExportDestinationType = ExportDestinationType.DiskFile
                    End With
                    informe.Export()
                Catch ex As Exception
                    MsgBox("Cierre el documento anteriormente abierto, para poder abrir este", vbInformation, "Aviso")
                    Return
                End Try
                Using proceso As New System.Diagnostics.Process()
                With proceso
                    .StartInfo.CreateNoWindow = False
                    .StartInfo.FileName = ruta
                    ' Shell execution opens the PDF in whatever application is associated with it.
                    .StartInfo.UseShellExecute = True
                    .Start()
                End With
                End Using
        End Select
        Finally
        informe.Close()
        Dim rutaFirmaCliente As String = modProcesos.CarpetaDatos() & "\firmaCliente"
        If IO.File.Exists(rutaFirmaCliente) Then IO.File.Delete(rutaFirmaCliente)
        End Try

    End Sub

End Module
