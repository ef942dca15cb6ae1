' Builds the fixed-asset reports: a list of assets and a single asset's depreciation schedule,
' each either printed or exported to a PDF file, plus a version of the schedule written into a new
' Excel worksheet. Each report method creates a fresh report object, binds the caller's DataTable,
' fills the logo and the company name and tax id taken from the main form's labels, then either
' prints to the printer held in the module field or exports to the given path, and closes the
' report. The Excel method writes a header block and then one row per table row. The report
' classes at the end tie each report type to its .rpt file name.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports ElreLix.InformesCrystal

''' <summary>
''' Created once with the module, and a new PrinterSettings starts out naming the system default
''' printer, so both print methods send to the printer that was the default when the module was
''' first used.
''' </summary>
Module modInmovilizado : Dim impresorapredeterminada As New PrinterSettings

    ''' <summary>
    ''' The table is bound as the data source first, and then the three header parameters are set
    ''' before anything is printed.
    ''' </summary>
    Friend Sub listadoInmovilizado(tabla As DataTable)
        Dim informe As New rptListadoInmovilizado
        informe.SetDataSource(tabla)

        informe.SetParameterValue("img", modComunes.obtenerLogo(0)) ' le paso el logo de la empresa
        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)  ' le paso el nombre de la empresa
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)  ' le paso el Cif de la empresa

        informe.PrintOptions.PrinterName = impresorapredeterminada.PrinterName ' le digo que impresora uso
        ' Prints one uncollated copy, and start and end page 0 ask for every page.
        informe.PrintToPrinter(1, False, 0, 0)
        ' The report object is closed as soon as the job is sent and is never reused, so each call
        ' builds a new one.
        informe.Close()
    End Sub
    ''' <summary>
    ''' Uses the same report, data and header parameters as listadoInmovilizado, but writes a PDF to
    ''' ruta instead of printing.
    ''' </summary>
    Friend Sub listadoInmovilizadoPdf(tabla As DataTable, ruta As String)
        Dim [Of] As New DiskFileDestinationOptions
        Dim df As New PdfRtfWordFormatOptions
        Dim informe As New rptListadoInmovilizado
        informe.SetDataSource(tabla)
        informe.SetParameterValue("img", modComunes.obtenerLogo(0)) ' le paso el logo de la empresa
        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)  ' le paso el nombre de la empresa
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)  ' le paso el Cif de la empresa

        ' The destination object only holds the file name and takes effect once it is assigned to
        ' the report's export options below.
        [Of].DiskFileName = ruta
        With informe.ExportOptions
            .DestinationOptions = [Of]
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
        End With
        ' Export relies on all three options set in the With block, so they must be assigned
        ' before this call.
        informe.Export()
        informe.Close()
    End Sub

    ''' <summary>
    ''' Prints one asset's schedule, with tabla giving the detail rows and nine named parameters
    ''' (three for the company, six for the asset) filling the header. The parameter names must
    ''' match those defined in the .rpt file.
    ''' </summary>
    Friend Sub imPrimirInmobilizado(Subcuenta As String, descripcion As String, naturaleza As String, fechaInicio As Date, valorAmortizable As Double, porcentaje As Double, tabla As DataTable)
        Dim informe As New rptInmobilizado
        informe.SetDataSource(tabla)

        informe.SetParameterValue("img", modComunes.obtenerLogo(0)) ' le paso el logo de la empresa
        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)  ' le paso el nombre de la empresa
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)  ' le paso el Cif de la empresa
        informe.SetParameterValue("prmSubcuenta", Subcuenta)  ' le paso el nombre de la subcuenta inm   
        informe.SetParameterValue("prmDescripcion", descripcion)  ' le paso la descripcion del inmovilizado   
        informe.SetParameterValue("prmNaturaleza", naturaleza)
        informe.SetParameterValue("prmFechaInicio", fechaInicio)  ' le paso la fecha de inicio del inmovilizado
        informe.SetParameterValue("prmValorAmortizable", valorAmortizable)  ' le paso el valor amortizable del inmovilizado
        informe.SetParameterValue("prmPorcentaje", porcentaje)  ' le paso el porcentaje de amortizacion del inmovilizado
        informe.PrintOptions.PrinterName = impresorapredeterminada.PrinterName ' le digo que impresora uso
        informe.PrintToPrinter(1, False, 0, 0)
        informe.Close()
    End Sub
    ''' <summary>
    ''' The PDF counterpart of imPrimirInmobilizado, with the same nine parameters, exported to
    ''' ruta. Changes to the parameter list must be made in both methods.
    ''' </summary>
    Friend Sub pdfInmobilizado(Subcuenta As String, descripcion As String, naturaleza As String, fechaInicio As Date, valorAmortizable As Double, porcentaje As Double, tabla As DataTable, ruta As String)
        Dim [Of] As New DiskFileDestinationOptions
        Dim df As New PdfRtfWordFormatOptions
        Dim informe As New rptInmobilizado
        informe.SetDataSource(tabla)
        informe.SetParameterValue("img", modComunes.obtenerLogo(0)) ' le paso el logo de la empresa
        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)  ' le paso el nombre de la empresa
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)  ' le paso el Cif de la empresa
        informe.SetParameterValue("prmSubcuenta", Subcuenta)  ' le paso el nombre de la subcuenta inm
        informe.SetParameterValue("prmDescripcion", descripcion)  ' le paso la descripcion del inmovilizado
        informe.SetParameterValue("prmNaturaleza", naturaleza)
        informe.SetParameterValue("prmFechaInicio", fechaInicio)  ' le paso la fecha de inicio del inmovilizado
        informe.SetParameterValue("prmValorAmortizable", valorAmortizable)  ' le paso el valor amortizable del inmovilizado
        informe.SetParameterValue("prmPorcentaje", porcentaje)  ' le paso el porcentaje de amortizacion del inmovilizado
        [Of].DiskFileName = ruta
        With informe.ExportOptions
            .DestinationOptions = [Of]
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
        End With
        informe.Export()
        informe.Close()
    End Sub
    ''' <summary>
    ''' Unlike the report methods, fechaInicio arrives here as a String, so it is written into the
    ''' cell exactly as given.
    ''' </summary>
    Friend Sub exportarExcelCuadro(tabla As DataTable, subcuenta As String, descripcion As String, naturaleza As String, fechaInicio As String, valor As Double, porcentaje As Double)
        Dim objetoExcel As Microsoft.Office.Interop.Excel.Application = CrearExcel()
        Dim objetohoja As Microsoft.Office.Interop.Excel.Worksheet
        ' Writes to the first worksheet of a new workbook in the Excel instance returned by
        ' CrearExcel.
        objetohoja = objetoExcel.Workbooks.Add.Worksheets(1)
        ' Row cursor, traced as follows: title in row 1, company in row 2, subcuenta in row 4,
        ' description and nature in row 5, date, value and percentage in row 6, column headings in
        ' row 8, and data from row 9.
        Dim fila As Integer = 1
        With objetohoja
            With .Range($"A{fila}:E{fila}")
                .Merge()
                .Value = "Inmobilizado"
                .Font.Bold = True
                .Font.Size = 18
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            End With
            fila += 1
            With .Range($"A{fila}")
                .Value = frmPrincipal.lbCif.Text & "  " & frmPrincipal.lbNombre.Text
                .Font.Bold = True
            End With
            fila += 2
            .Range($"A{fila}").Value = "Subcuenta:"
            With .Range($"B{fila}")
                .Value = subcuenta
                .Font.Bold = True
            End With
            fila += 1
            .Range($"A{fila}").Value = "Descripcion:"
            With .Range($"B{fila}")
                .Value = descripcion
                .Font.Bold = True
            End With
            With .Range($"C{fila}")
                .Value = "Naturaleza:"
                ' ColumnWidth applies to the whole column C, and the heading row later sets C to
                ' 15, so the column ends up 15 wide.
                .ColumnWidth = 20
            End With
            With .Range($"D{fila}")
                .Value = naturaleza
                .Font.Bold = True
            End With
            fila += 1
            .Range($"A{fila}").Value = "fecha inicio:"
            With .Range($"B{fila}")
                .Value = fechaInicio
                .Font.Bold = True
            End With

            .Range($"C{fila}").Value = "Valor amortizable:"
            With .Range($"D{fila}")
                .Value = valor
                .Font.Bold = True
            End With
            .Range($"E{fila}").Value = "Porcentaje:"
            With .Range($"F{fila}")
                ' FormatNumber with -1 uses the regional default number of decimals and returns
                ' text, so F6 holds a string (12.5 shows with the locale's decimal separator)
                ' while D6 holds a number.
                .Value = FormatNumber(porcentaje, -1)
                .Font.Bold = True
            End With
            fila += 2
            With .Range($"B{fila}")
                .Value = "Fecha"
                .Font.Bold = True
                .ColumnWidth = 15
                .BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            End With
            With .Range($"C{fila}")
                .Value = "Coeficiente"
                .ColumnWidth = 15
                .Font.Bold = True
                .BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            End With
            With .Range($"D{fila}")
                .Value = "Amortización"
                .ColumnWidth = 15
                .Font.Bold = True
                .BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            End With
            With .Range($"E{fila}")
                .Value = "Pendiente"
                .ColumnWidth = 15
                .Font.Bold = True
                .BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            End With
            fila += 1

            ' Every row must have the columns ano, coeficiente, amortizacion and pendiente. An
            ' empty table leaves only the headings, and three rows fill sheet rows 9 to 11.
            For i As Integer = 0 To tabla.Rows.Count - 1
                With objetohoja
                    .Range($"B{fila}").Value = tabla.Rows(i)("ano")
                    .Range($"C{fila}").Value = tabla.Rows(i)("coeficiente")
                    ' Two fixed decimals and no thousands separator, for example 1234.5 shows as
                    ' 1234.50.
                    .Range($"C{fila}").NumberFormat = "###0.00"
                    .Range($"D{fila}").Value = tabla.Rows(i)("amortizacion")
                    .Range($"D{fila}").NumberFormat = "###0.00"
                    .Range($"E{fila}").Value = tabla.Rows(i)("pendiente")
                    .Range($"E{fila}").NumberFormat = "###0.00"
                End With
                fila += 1
            Next i
        End With

        ' Excel is shown and left open with an unsaved workbook for the user. Setting the
        ' variables to Nothing only drops this method's references.
        objetoExcel.Application.Visible = True
        objetohoja = Nothing
        objetoExcel = Nothing
    End Sub
End Module

''' <summary>
''' Passes its .rpt file name to the base constructor, and it is used by imPrimirInmobilizado and
''' pdfInmobilizado.
''' </summary>
Public Class rptInmobilizado
    Inherits ReportDocument

    Public Sub New()
        MyBase.New("rptInmobilizado.rpt")
    End Sub
End Class

''' <summary>
''' An empty component hidden from the designer toolbox, which nothing in this module refers to.
''' </summary>
<ToolboxItem(False)> _
Public Class CachedrptInmobilizado
    Inherits Component

End Class

''' <summary>
''' Binds rptListadoInmovilizado.rpt and is used by listadoInmovilizado and listadoInmovilizadoPdf.
''' </summary>
Public Class rptListadoInmovilizado
    Inherits ReportDocument

    Public Sub New()
        MyBase.New("rptListadoInmovilizado.rpt")
    End Sub
End Class

''' <summary>
''' Also an empty toolbox-hidden component, which this module does not use.
''' </summary>
<ToolboxItem(False)> _
Public Class CachedrptListadoInmovilizado
    Inherits Component

End Class
