' Fills the rptPiezasFabricadas Crystal report from a DataTable and either prints it or exports it
' as a PDF. Both routines set the same three parameters: a logo path from obtenerLogo(0), plus the
' company name and tax id read from labels on frmPrincipal when the call is made. Printing goes to
' the printer held in the module-level PrinterSettings. Export writes to disk and can then open
' the file in the system's PDF viewer.
Imports ElreLix.InformesCrystal
Imports System.Drawing.Printing
Imports System.IO

Module modInformesPiezas

    ''' <summary>
    ''' A new PrinterSettings starts on the default printer, which imprimirPiezasFabricadas prints
    ''' to.
    ''' </summary>
    Private impresorapredeterminada As New PrinterSettings()
    ''' <summary>
    ''' Sends the report, filled from tabla, to the default printer and closes it once the print job
    ''' has been handed off.
    ''' </summary>
    Friend Sub imprimirPiezasFabricadas(tabla As DataTable)
        Dim objrpt As New rptPiezasFabricadas

        objrpt.SetDataSource(tabla)

        Dim logo As String = obtenerLogo(0)

        objrpt.SetParameterValue("img", logo)
        objrpt.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        objrpt.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        objrpt.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        ' One copy, not collated; start and end page 0 mean all pages are printed.
        objrpt.PrintToPrinter(1, False, 0, 0)
        objrpt.Close()
    End Sub

    ''' <summary>
    ''' For "Guardar", ruta is the exact output path; for "Abrir", only its file name is used.
    ''' </summary>
    Friend Sub pdfPiezasFabricadas(tabla As DataTable, ruta As String, accion As String)

        Dim objrptOpcionesDisco As New DiskFileDestinationOptions()
        Dim objrptOpcionesFormato As New PdfRtfWordFormatOptions()

        Dim objrpt As New rptPiezasFabricadas

        objrpt.SetDataSource(tabla)
        Dim logo As String = obtenerLogo(0)

        objrpt.SetParameterValue("img", logo)
        objrpt.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        objrpt.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)

        ' Only "Guardar" and "Abrir" export; any other value just closes the report.
        Select Case accion
            Case "Guardar"
                ' Export errors here are not caught, so they reach the caller and the report is
                ' left open.
                objrptOpcionesDisco.DiskFileName = ruta
                With objrpt.ExportOptions
                    .DestinationOptions = objrptOpcionesDisco
                    .ExportFormatType = ExportFormatType.PortableDocFormat
                    .ExportDestinationType = ExportDestinationType.DiskFile
                End With
                objrpt.Export()

            Case "Abrir"
                ' Always writes into the temp folder, keeping only the file name, e.g.
                ' "C:\docs\x.pdf" becomes Temp\x.pdf; empty gives informe.pdf.
                If ruta = "" Then
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\informe.pdf"
                Else
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & Path.GetFileName(ruta)
                End If

                Try
                    objrptOpcionesDisco.DiskFileName = ruta
                    With objrpt.ExportOptions
                        .DestinationOptions = objrptOpcionesDisco
                        .ExportFormatType = ExportFormatType.PortableDocFormat
                        .ExportDestinationType = ExportDestinationType.DiskFile
                    End With
                    objrpt.Export()
                Catch ex As Exception
                    MsgBox("No se pudo generar el informe." & vbCrLf & ex.Message, MsgBoxStyle.Information, "Aviso")
                    objrpt.Close()
                    ' The report is closed here because the sub returns early, skipping both the
                    ' viewer launch and the final Close.
                    Exit Sub
                End Try

                ' UseShellExecute lets Windows open the PDF with its associated viewer.
                Dim objProceso = New System.Diagnostics.Process()
                With objProceso
                    .StartInfo.FileName = ruta
                    .StartInfo.CreateNoWindow = False
                    .StartInfo.UseShellExecute = True
                    .Start()
                End With
        End Select

        ' Runs for "Guardar", for a successful "Abrir" and for unmatched values.
        objrpt.Close()

    End Sub

End Module
