' Prints or exports as PDF a parts listing, built with the rptListadoPartesPiezas Crystal report.
' Both routines fill the report the same way: the DataTable as data source, logo 0, the company
' name and identifier taken from two labels on frmPrincipal, the date range, and the year of the
' start date. After printing or exporting, each routine closes the report.
Imports ElreLix.InformesCrystal

Module modPartesPiezas
    ''' <summary>
    ''' Created once when the module is first used. Its PrinterName is the default printer that
    ''' printing is sent to.
    ''' </summary>
    Private impresorapredeterminada As New Printing.PrinterSettings
    Friend Sub listadopartestrabajo(tabla As DataTable, fechaDesde As String, fechaHasta As String)
        Dim Informe As New rptListadoPartesPiezas

        Informe.SetDataSource(tabla)
        Informe.SetParameterValue("img", modComunes.obtenerLogo(0))
        Informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        Informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)

        Informe.SetParameterValue("prmFechaDesde", fechaDesde)
        Informe.SetParameterValue("prmFechaHasta", fechaHasta)

        ' The year comes from the start date only. For example, "15/03/2024" gives "2024". CDate
        ' parses with the current culture and throws on text that is not a date.
        Informe.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))

        Informe.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        ' Prints one copy, not collated. A page range of 0 to 0 means all pages.
        Informe.PrintToPrinter(1, False, 0, 0)
        Informe.Close()
    End Sub

    Friend Sub listadopartestrabajoPdf(tabla As DataTable, fechaDesde As String, fechaHasta As String, ruta As String, accion As String)
        Dim DestinoDisco As New DiskFileDestinationOptions
        Dim OpcionesPdfRtfWordExcel As New PdfRtfWordFormatOptions
        Dim Informe As New rptListadoPartesPiezas

        Informe.SetDataSource(tabla)
        Informe.SetParameterValue("img", modComunes.obtenerLogo(0))
        Informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        Informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)

        Informe.SetParameterValue("prmFechaDesde", fechaDesde)
        Informe.SetParameterValue("prmFechaHasta", fechaHasta)

        Informe.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))

        ' The comparison is case-sensitive. Any other action value exports nothing and just closes
        ' the report.
        Select Case accion
            Case "Guardar"
                DestinoDisco.DiskFileName = ruta
                With Informe.ExportOptions
                    .DestinationOptions = DestinoDisco
                    .ExportFormatType = ExportFormatType.PortableDocFormat
                    .ExportDestinationType = ExportDestinationType.DiskFile
                End With

                Informe.Export()
            Case "Abrir"
                ' Opening always writes into the temp folder, keeping only the file name. For
                ' example, "C:\docs\x.pdf" becomes Temp\x.pdf.
                If ruta = "" Then
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp + "\informe.pdf"
                Else
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp + "\" + IO.Path.GetFileName(ruta)
                End If

                Try
                    DestinoDisco.DiskFileName = ruta
                    With Informe.ExportOptions
                        .DestinationOptions = DestinoDisco
                        .ExportFormatType = ExportFormatType.PortableDocFormat
                        .ExportDestinationType = ExportDestinationType.DiskFile
                    End With

                    Informe.Export()
                Catch ex As Exception
                    ' An export failure is reported as a previously opened file blocking the
                    ' write. The report is closed and the routine exits before launching anything.
                    MsgBox("Cierre el documento anteriormente abierto, para poder abrir este", vbInformation + vbOKOnly, "Aviso")
                    Informe.Close()
                    Exit Sub
                End Try

                Dim documento As New Process()
                documento.StartInfo.FileName = ruta
                documento.StartInfo.CreateNoWindow = False
                ' Shell execution lets the system open the PDF in its associated application.
                documento.StartInfo.UseShellExecute = True

                documento.Start()
        End Select

        Informe.Close()
    End Sub
End Module
