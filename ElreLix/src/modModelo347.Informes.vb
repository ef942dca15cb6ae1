' Produces the printed and PDF versions of form 347 with Crystal Reports. documento347 fills the
' summary report with the rows and with the company header shown on frmPrincipal; imprimir and pdf
' then send that report to the default printer or to a file. cartaComprobacion instead builds a
' single-row table for each listed counterpart and exports one letter per counterpart through
' exportarPdf, which also closes each report.
Imports ElreLix.InformesCrystal

Partial Module modModelo347
    ''' <summary>
    ''' Informe del modelo 347 con los declarados de tabla (las filas que carga frmMod347).
    ''' </summary>
    Private Function documento347(tabla As DataTable, ejercicio As String) As rptModelo347
        Dim informe As New rptModelo347
        informe.SetDataSource(tabla)
        informe.SetParameterValue("img", obtenerLogo(0))
        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        informe.SetParameterValue("prmEjercicio", ejercicio)
        Return informe
    End Function

    Friend Sub imprimir(tabla As DataTable, ejercicio As String)
        Dim informe = documento347(tabla, ejercicio)
        ' A new PrinterSettings holds the system default printer, so the report is always printed
        ' there.
        informe.PrintOptions.PrinterName = New Printing.PrinterSettings().PrinterName
        ' Prints one copy, not collated. A start page and end page of 0 print every page.
        informe.PrintToPrinter(1, False, 0, 0)
        informe.Close()
    End Sub

    Friend Sub pdf(tabla As DataTable, ejercicio As String, ruta As String)
        Dim informe = documento347(tabla, ejercicio)
        exportarPdf(informe, ruta)
    End Sub

    ''' <summary>
    ''' Una carta de comprobación en PDF por declarado de la lista (NIF, nombre, clave e importes por
    ''' trimestre), para que confirme las operaciones del ejercicio: carpeta\Carta 347 NIF.pdf.
    ''' </summary>
    Friend Sub cartaComprobacion(lvListado As ListView, ejercicio As String, carpeta As String)
        For Each item As ListViewItem In lvListado.Items
            Dim tabla As New DataTable("carta")
            For Each c In {"cif", "sujeto", "provincia", "clave", "1t", "2t", "3t", "4t", "total"}
                tabla.Columns.Add(c)
            Next
            ' Subitems 1 to 9 fill the nine columns by position, skipping subitem 0, which is the
            ' item text. The list has to keep this column order.
            tabla.Rows.Add(Enumerable.Range(1, tabla.Columns.Count).Select(Function(i) CObj(item.SubItems(i).Text)).ToArray())
            Dim informe As New rptCarta347
            informe.SetDataSource(tabla)
            informe.SetParameterValue("img", obtenerLogo(0))
            informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
            informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
            informe.SetParameterValue("prmEjercicio", ejercicio)
            ' Subitem 1 is the cif column, so each letter file is named after the counterpart's
            ' NIF.
            exportarPdf(informe, IO.Path.Combine(carpeta, "Carta 347 " & item.SubItems(1).Text & ".pdf"))
        Next
    End Sub

    Private Sub exportarPdf(informe As ReportDocument, ruta As String)
        With informe.ExportOptions
            .DestinationOptions = New DiskFileDestinationOptions With {.DiskFileName = ruta}
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
        End With
        informe.Export()
        informe.Close()
    End Sub
End Module
