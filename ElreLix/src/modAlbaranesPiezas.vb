Module modAlbaranesPiezas
    ''' <summary>
    ''' Created once when the module loads, so both listing routines share it; a new PrinterSettings
    ''' starts out naming the system's default printer.
    ''' </summary>
    Dim impresorapredeterminada As New Printing.PrinterSettings()
    ''' <summary>
    ''' Reads idactividad from the first row, so an empty table throws before anything is printed;
    ''' fechaDesde must also be readable by CDate.
    ''' </summary>
    Friend Sub listadoAlbaranesPiezas(ByVal tabla As DataTable, ByVal fechaDesde As String, ByVal fechaHasta As String)
        Dim informe As New rptListadoAlbaranesPiezas()
        informe.SetDataSource(tabla)

        informe.SetParameterValue("img", obtenerLogo(tabla(0)("idactividad")))
        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        informe.SetParameterValue("prmFechaDesde", fechaDesde)
        informe.SetParameterValue("prmFechaHasta", fechaHasta)
        ' The fiscal year shown is only the year of fechaDesde, as a four-digit string; fechaHasta
        ' is not consulted.
        informe.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))

        informe.PrintOptions.PrinterName = impresorapredeterminada.PrinterName

        ' One copy, uncollated; passing 0 for both start and end page prints every page.
        informe.PrintToPrinter(1, False, 0, 0)
        ' Releases the report once the job has been handed to the printer.
        informe.Close()

    End Sub

    ''' <summary>
    ''' Builds the same report as listadoAlbaranesPiezas but exports it to PDF; "Guardar" writes to
    ''' ruta, "Abrir" writes to the temp folder and opens it, and any other accion only closes the
    ''' report.
    ''' </summary>
    Friend Sub listadoAlbaranesPdfPiezas(ByVal tabla As DataTable, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal ruta As String, ByVal accion As String)
        Dim opciondestino As New InformesCrystal.DiskFileDestinationOptions()
        'Formato PDF y fichero destino.
        Dim formatoPDF As New InformesCrystal.PdfRtfWordFormatOptions()
        Dim informe As New rptListadoAlbaranesPiezas()
        informe.SetDataSource(tabla)

        informe.SetParameterValue("img", obtenerLogo(tabla(0)("idactividad")))
        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        informe.SetParameterValue("prmFechaDesde", fechaDesde)
        informe.SetParameterValue("prmFechaHasta", fechaHasta)
        informe.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))
        Select Case accion
            Case "Guardar"
                opciondestino.DiskFileName = ruta
                With informe.ExportOptions
                    .DestinationOptions = opciondestino
                    .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
                    .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile
                End With
                ' Errors from this export are not caught here, so they reach the caller and the
                ' Close at the end is skipped.
                informe.Export()
            Case "Abrir"
                ' Only the file name of ruta is kept, e.g. a ruta of C:\x\a.pdf becomes
                ' Temp\a.pdf.
                If (ruta = "") Then
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\informe.pdf"
                Else
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & System.IO.Path.GetFileName(ruta)
                End If
                Try
                    opciondestino.DiskFileName = ruta
                    With informe.ExportOptions
                        .DestinationOptions = opciondestino
                        .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
                        .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile
                    End With
                    informe.Export()
                Catch ex As Exception
                    ' The export fails if a PDF with the same name is still open. Execution then
                    ' stops without opening the path.
                    MsgBox("Cierre el documento anteriormente abierto, para poder abrir este" & vbCrLf & ex.Message, vbInformation, "Aviso")
                    ' Closed here because Exit Sub skips the Close after the Select.
                    informe.Close()
                    Exit Sub
                End Try

                Dim miproceso As New Process()
                miproceso.StartInfo.CreateNoWindow = False
                miproceso.StartInfo.FileName = ruta
                ' Shell execution lets the system open the PDF in whatever program is associated
                ' with it.
                miproceso.StartInfo.UseShellExecute = True
                miproceso.Start()
        End Select
        informe.Close()
    End Sub

End Module

''' <summary>
''' Loads its layout from the rptListadoAlbaranesPiezas.rpt file name passed to the base
''' constructor.
''' </summary>
Public Class rptListadoAlbaranesPiezas
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptListadoAlbaranesPiezas.rpt")
    End Sub
End Class

''' <summary>
''' The attribute keeps this member-less component out of the designer toolbox.
''' </summary>
<System.ComponentModel.ToolboxItem(False)>
Public Class CachedrptListadoAlbaranesPiezas
    Inherits System.ComponentModel.Component
End Class
