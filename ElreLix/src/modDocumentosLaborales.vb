' Builds Spanish payroll and employment PDFs with iText: a salary receipt for one or more
' payslips, a final settlement receipt, a contribution summary table and a yearly withholding
' certificate. Every public generator first calls fuentes to load the shared fonts that P and C
' depend on, then opens a writer, PdfDocument and Document inside nested Using blocks. The page
' content is a sequence of tables made by NuevaTabla and filled cell by cell through C. Data comes
' from DataRows returned by consultar, read through Txt and N2 so that missing or zero values
' print as blank text.
Imports System.Data
Imports iText.Kernel.Pdf
Imports iText.Layout
Imports iText.Layout.Element
Imports iText.Layout.Properties
Imports iText.Layout.Borders
Imports iText.Kernel.Colors
Imports iText.Kernel.Font
Imports iText.IO.Font.Constants
Imports iText.Kernel.Geom

Module modDocumentosLaborales

#Region "Utilidades PDF"

    ''' <summary>
    ''' Shared by every paragraph P creates; they stay Nothing until fuentes runs, so each generator
    ''' must call fuentes before building any content.
    ''' </summary>
    Private fNormal As PdfFont
    Private fNegrita As PdfFont
    ''' <summary>
    ''' Gray fill for headers and totals, and a thin gray border shared by all bordered cells.
    ''' </summary>
    Private ReadOnly gris As Color = New DeviceRgb(225, 225, 225)
    Private ReadOnly borde As Border = New SolidBorder(New DeviceRgb(140, 140, 140), 0.5F)

    ''' <summary>
    ''' Creates Helvetica and Helvetica-Bold with Windows-1252 encoding so Spanish accented
    ''' characters and the euro sign render. Fonts are rebuilt on every call, so each new document
    ''' gets its own font objects.
    ''' </summary>
    Private Sub fuentes()
        fNormal = PdfFontFactory.CreateFont(StandardFonts.HELVETICA, "Windows-1252")
        fNegrita = PdfFontFactory.CreateFont(StandardFonts.HELVETICA_BOLD, "Windows-1252")
    End Sub

    ''' <summary>
    ''' Builds a paragraph with zero margins and 1.1 line spacing; a Nothing text becomes an empty
    ''' paragraph instead of failing.
    ''' </summary>
    Private Function P(ByVal texto As String, Optional ByVal tam As Single = 8,
            Optional ByVal negrita As Boolean = False,
            Optional ByVal alineacion As TextAlignment = TextAlignment.LEFT) As Paragraph
        Return New Paragraph(If(texto, "")).SetFont(If(negrita, fNegrita, fNormal)) _
            .SetFontSize(tam).SetTextAlignment(alineacion).SetMargin(0) _
            .SetMultipliedLeading(1.1F)
    End Function

    ''' <summary>
    ''' Wraps text in a cell spanning one row and colspan columns with 2.5pt padding. Callers must
    ''' keep the colspans in each row equal to the table's column count, or the cells shift into the
    ''' next row.
    ''' </summary>
    Private Function C(ByVal texto As String, Optional ByVal negrita As Boolean = False,
            Optional ByVal alineacion As TextAlignment = TextAlignment.LEFT,
            Optional ByVal fondo As Color = Nothing, Optional ByVal colspan As Integer = 1,
            Optional ByVal conBorde As Boolean = True, Optional ByVal tam As Single = 8) As Cell
        Dim celda As New Cell(1, colspan)
        celda.Add(P(texto, tam, negrita, alineacion)).SetPadding(2.5F)
        If conBorde Then celda.SetBorder(borde) Else celda.SetBorder(Border.NO_BORDER)
        If fondo IsNot Nothing Then celda.SetBackgroundColor(fondo)
        Return celda
    End Function

    ''' <summary>
    ''' Turns the arguments into relative column widths stretched to the full page width; for
    ''' example (70, 30) gives a 70%/30% split. Each table adds 6pt of space below itself.
    ''' </summary>
    Private Function NuevaTabla(ByVal ParamArray anchos() As Single) As Table
        Return New Table(UnitValue.CreatePercentArray(anchos)).UseAllAvailableWidth() _
            .SetMarginBottom(6)
    End Function

    ''' <summary>
    ''' Formats a money or rate value with two decimals and the current culture's separators.
    ''' Nothing, DBNull and exact zero all return an empty string, so zero lines show a blank cell.
    ''' A non-numeric value throws in CDec.
    ''' </summary>
    Private Function N2(ByVal v As Object) As String
        If v Is Nothing OrElse IsDBNull(v) Then Return ""
        Dim d As Decimal = CDec(v)
        Return If(d = 0, "", d.ToString("N2"))
    End Function

    ' Valor de texto de una columna de una fila
    Private Function Txt(ByVal r As DataRow, ByVal campo As String) As String
        ' Returns "" when the row is Nothing, lacks the column or holds DBNull; otherwise the
        ' trimmed text. Callers can therefore test for an absent field by comparing with "".
        If r Is Nothing OrElse Not r.Table.Columns.Contains(campo) OrElse IsDBNull(r(campo)) Then Return ""
        Return r(campo).ToString().Trim()
    End Function

    ''' <summary>
    ''' Joins street fields into one line and the locality fields into another, with " · " between
    ''' them. The floor and door are added only when the floor is present, and the door is appended
    ''' without a space.
    ''' </summary>
    Private Function Direccion(ByVal r As DataRow) As String
        Dim d As String = (Txt(r, "via") & " " & Txt(r, "direccion") & " " & Txt(r, "numero")).Trim()
        If Txt(r, "piso") <> "" Then d &= " " & Txt(r, "piso") & Txt(r, "puerta")
        Dim loc As String = (Txt(r, "codigopostal") & " " & Txt(r, "poblacion")).Trim()
        If Txt(r, "provincia") <> "" Then loc &= " (" & Txt(r, "provincia") & ")"
        ' Strips spaces and middle dots from both ends, so a row with only locality data loses the
        ' leading " · ", and a fully empty row returns "".
        Return (d & " · " & loc).Trim(" "c, "·"c)
    End Function

    ''' <summary>
    ''' Reads the active company's row from the common database; an empty result makes Rows(0)
    ''' throw.
    ''' </summary>
    Friend Function DatosEmpresa() As DataRow
        Return consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA, bdComunServer).Rows(0)
    End Function

    ''' <summary>
    ''' Uses the personal name fields when any of them is filled; only when all three are empty does
    ''' it fall back to the trade name.
    ''' </summary>
    Friend Function NombreEmpresa(ByVal e As DataRow) As String
        Dim nom As String = (Txt(e, "nombre") & " " & Txt(e, "apellido1") & " " & Txt(e, "apellido2")).Trim()
        Return If(nom <> "", nom, Txt(e, "nombrecomercial"))
    End Function

    ''' <summary>
    ''' Opens the file with the shell's associated application. If that fails, it only tells the
    ''' user where the PDF was saved.
    ''' </summary>
    Friend Sub AbrirPdf(ByVal ruta As String)
        Try
            Process.Start(New ProcessStartInfo(ruta) With {.UseShellExecute = True})
        Catch ex As Exception
            MsgBox("PDF generado en " & ruta, MsgBoxStyle.Information, "Aviso")
        End Try
    End Sub

    ''' <summary>
    ''' Shows a save dialog restricted to PDF, proposing nombre and asking before overwriting. It
    ''' returns Nothing on cancel, so callers must check for it before generating.
    ''' </summary>
    Friend Function PedirRuta(ByVal nombre As String) As String
        Using f As New SaveFileDialog
            f.Filter = "PDF (*.pdf)|*.pdf"
            f.FileName = nombre
            f.OverwritePrompt = True
            If f.ShowDialog() <> DialogResult.OK Then Return Nothing
            Return f.FileName
        End Using
    End Function

#End Region

#Region "RECIBO INDIVIDUAL JUSTIFICATIVO DEL PAGO DE SALARIOS"
    ''' <summary>
    ''' Writes one receipt per payslip id into a single PDF at ruta, all sharing the company row and
    ''' the set of salary concept codes. The file is complete only after the Using blocks close.
    ''' </summary>
    Friend Sub ReciboSalariosPdf(ByVal idsNomina As IEnumerable(Of Integer), ByVal ruta As String)
        fuentes()
        Dim empresa As DataRow = DatosEmpresa()
        ' Conceptos que cotizan a la seguridad social (salariales a efectos de nómina y SS).
        ' El bloque 1 del devengo del recibo incluye las percepciones salariales.
        Dim salariales As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"PEX", "PPP", "060"}
        ' Adds every concept flagged cotizaCC to the three fixed codes. The set ignores case, so a
        ' code differing only in case is not added twice.
        For Each c As DataRow In consultar("SELECT codigo, cotizaCC FROM rrhh_conceptos", bdEmpresaServer).Rows
            If CBool(c("cotizaCC")) Then salariales.Add(c("codigo").ToString())
        Next
        ' Disposing Document closes PdfDocument and the writer in turn, which finishes the file.
        ' An exception inside the loop leaves no usable PDF.
        Using w As New PdfWriter(ruta)
            Using pdf As New PdfDocument(w)
                Using doc As New Document(pdf, PageSize.A4)
                    doc.SetMargins(28, 32, 28, 32)
                    Dim primero As Boolean = True
                    For Each id As Integer In idsNomina
                        ' A page break comes before every receipt except the first, so the file
                        ' does not start with a blank page.
                        If Not primero Then doc.Add(New AreaBreak(AreaBreakType.NEXT_PAGE))
                        primero = False
                        reciboNomina(doc, id, empresa, salariales)
                    Next
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Lays out one payslip from its header row (n), the worker (o), the optional contract (ct) and
    ''' its lines. Each line is placed in a block by its origen value: 1 is split between salary and
    ''' non-salary items, 2 and 3 are non-salary items, 4 are worker contributions, 5 is income tax,
    ''' 6 are other deductions, and 7 are company contributions. Lines with any other origen are not
    ''' printed.
    ''' </summary>
    Private Sub reciboNomina(ByVal doc As Document, ByVal idNomina As Integer, ByVal empresa As DataRow, ByVal salariales As HashSet(Of String))
        Dim n As DataRow = consultar("SELECT * FROM rrhh_nominas WHERE id=" & idNomina, bdEmpresaServer).Rows(0)
        Dim o As DataRow = consultar("SELECT * FROM rrhh_obreros WHERE id=" & n("idobrero"), bdEmpresaServer).Rows(0)
        Dim ct As DataRow = Nothing
        ' The contract is optional. Blank, zero or unmatched ids leave ct as Nothing, and every
        ' later use of ct checks for Nothing and prints an empty value.
        If Txt(n, "idcontrato") <> "" AndAlso CInt(n("idcontrato")) > 0 Then
            Dim dt = consultar("SELECT * FROM rrhh_contratos WHERE id=" & n("idcontrato"), bdEmpresaServer)
            If dt.Rows.Count > 0 Then ct = dt.Rows(0)
        End If
        Dim categoria As String = ""
        If ct IsNot Nothing AndAlso Txt(ct, "idcategoria") <> "" AndAlso CInt(ct("idcategoria")) > 0 Then
            ' A failed category lookup is swallowed and leaves the category blank, so the receipt
            ' is still produced.
            Try
                Dim cat As DataTable = consultar("SELECT categoria FROM rrhh_convenio_categorias WHERE id=" & ct("idcategoria"), bdComunServer)
                If cat.Rows.Count > 0 Then categoria = cat.Rows(0)(0).ToString()
            Catch ex As Exception
            End Try
        End If
        ' Ordered by orden, so each block below lists its lines in that order. Each block re-scans
        ' the whole table.
        Dim l As DataTable = consultar("SELECT * FROM rrhh_nominas_lineas WHERE idnomina=" & idNomina & " ORDER BY orden", bdEmpresaServer)

        ' Uses periodoAnio and periodoMes when they are positive and otherwise takes the year or
        ' month from the payslip date.
        Dim anio As Integer = If(Txt(n, "periodoAnio") <> "" AndAlso CInt(n("periodoAnio")) > 0, CInt(n("periodoAnio")), CDate(n("fecha")).Year)
        Dim mes As Integer = If(Txt(n, "periodoMes") <> "" AndAlso CInt(n("periodoMes")) > 0, CInt(n("periodoMes")), CDate(n("fecha")).Month)
        Dim fe As New Date(anio, mes, 1)
        ' Last day of the month: for month 2 of a leap year, fe is day 1, adding a month gives day
        ' 1 of month 3, and subtracting a day gives day 29.
        Dim ff As Date = fe.AddMonths(1).AddDays(-1)

        doc.Add(P("RECIBO INDIVIDUAL JUSTIFICATIVO DEL PAGO DE SALARIOS", 11, True, TextAlignment.CENTER).SetMarginBottom(8))

        ' Empresa / Trabajador/a
        Dim t As Table = NuevaTabla(50, 50)
        t.AddCell(C("EMPRESA", True, , gris, 1, True, 8))
        t.AddCell(C("TRABAJADOR/A", True, , gris, 1, True, 8))
        ' The contract's CCC is used when present; otherwise the company's NSS field fills that
        ' slot.
        t.AddCell(C(NombreEmpresa(empresa) & vbLf & Direccion(empresa) & vbLf &
            "CIF: " & Txt(empresa, "cif") & vbLf &
            "C.C.C.: " & If(ct IsNot Nothing AndAlso Txt(ct, "ccc") <> "", Txt(ct, "ccc"), Txt(empresa, "NSS")),
            , , , 1, True, 8))
        t.AddCell(C((Txt(o, "nombre") & " " & Txt(o, "apellido1") & " " & Txt(o, "apellido2")).Trim() & vbLf &
            "NIF: " & Txt(o, "cif") & "      Nº afiliación S.S.: " & Txt(o, "NSS") & vbLf &
            "Categoría: " & categoria & vbLf &
            "Grupo de cotización: " & If(ct IsNot Nothing, Txt(ct, "grupoCotizacion"), "") & "      Antigüedad: " &
            If(ct IsNot Nothing AndAlso Txt(ct, "fechaAlta") <> "", CDate(ct("fechaAlta")).ToString("dd/MM/yyyy"), ""),
            , , , 1, True, 8))
        doc.Add(t)

        ' Periodo de liquidación / total días
        t = NuevaTabla(34, 33, 33)
        t.AddCell(C("Periodo de liquidación: del " & fe.ToString("dd/MM/yyyy") & " al " & ff.ToString("dd/MM/yyyy"),
            True, , , 1, True, 8))
        ' Days on sick leave are shown in brackets only when diasIT is positive.
        t.AddCell(C("Total días: " & Txt(n, "diasCotizados") &
            If(Txt(n, "diasIT") <> "" AndAlso CInt(n("diasIT")) > 0, " (" & n("diasIT").ToString() & " de IT)", ""),
            , , , 1, True, 8))
        t.AddCell(C("Tipo de contrato: " & If(ct IsNot Nothing, Txt(ct, "claveContrato"), ""), , , , 1, True, 8))
        doc.Add(t)

        ' I. DEVENGOS
        t = NuevaTabla(70, 30)
        t.AddCell(C("I. DEVENGOS", True, , gris, 1, True, 8))
        t.AddCell(C("IMPORTE", True, TextAlignment.RIGHT, gris, 1, True, 8))
        t.AddCell(C("1. Percepciones salariales", True, , , 2, True, 8))
        ' Origen 1 lines count as salary only when their code is in the salariales set built by
        ' ReciboSalariosPdf.
        For Each r As DataRow In l.Rows
            If CInt(r("origen")) = 1 AndAlso salariales.Contains(r("codigo").ToString()) Then
                t.AddCell(C("    " & r("descripcion").ToString(), , , , 1, True, 8))
                t.AddCell(C(N2(r("importe")), , TextAlignment.RIGHT, , 1, True, 8))
            End If
        Next
        t.AddCell(C("2. Percepciones no salariales", True, , , 2, True, 8))
        ' Every origen 1 line left out of the previous loop, plus all origen 2 and 3 lines, lands
        ' here, so no origen 1 to 3 line appears in both blocks.
        For Each r As DataRow In l.Rows
            Dim origen As Integer = CInt(r("origen"))
            If (origen = 1 AndAlso Not salariales.Contains(r("codigo").ToString())) OrElse origen = 2 OrElse origen = 3 Then
                t.AddCell(C("    " & r("descripcion").ToString(), , , , 1, True, 8))
                t.AddCell(C(N2(r("importe")), , TextAlignment.RIGHT, , 1, True, 8))
            End If
        Next
        t.AddCell(C("A. TOTAL DEVENGADO", True, , gris, 1, True, 8))
        t.AddCell(C(N2(n("totalDevengado")), True, TextAlignment.RIGHT, gris, 1, True, 8))
        doc.Add(t)

        ' II. DEDUCCIONES
        t = NuevaTabla(52, 16, 12, 20)
        t.AddCell(C("II. DEDUCCIONES", True, , gris, 1, True, 8))
        t.AddCell(C("BASE", True, TextAlignment.RIGHT, gris, 1, True, 8))
        t.AddCell(C("TIPO %", True, TextAlignment.RIGHT, gris, 1, True, 8))
        t.AddCell(C("IMPORTE", True, TextAlignment.RIGHT, gris, 1, True, 8))
        t.AddCell(C("1. Aportación del trabajador a las cotizaciones de la Seguridad Social y conceptos de recaudación conjunta", True, , , 4, True, 8))
        ' Four-column rows: description, base, rate and amount. Zero base or rate prints blank
        ' through N2.
        For Each r As DataRow In l.Rows
            If CInt(r("origen")) = 4 Then
                t.AddCell(C("    " & r("descripcion").ToString(), , , , 1, True, 8))
                t.AddCell(C(N2(r("base")), , TextAlignment.RIGHT, , 1, True, 8))
                t.AddCell(C(N2(r("tipo")), , TextAlignment.RIGHT, , 1, True, 8))
                t.AddCell(C(N2(r("importe")), , TextAlignment.RIGHT, , 1, True, 8))
            End If
        Next
        ' An origen 5 line always gets the fixed income-tax heading in place of its description.
        ' Origen 6 lines span three columns so that the row still fills all four columns.
        For Each r As DataRow In l.Rows
            Select Case CInt(r("origen"))
                Case 5
                    t.AddCell(C("2. Impuesto sobre la Renta de las Personas Físicas", True, , , 1, True, 8))
                    t.AddCell(C(N2(r("base")), , TextAlignment.RIGHT, , 1, True, 8))
                    t.AddCell(C(N2(r("tipo")), , TextAlignment.RIGHT, , 1, True, 8))
                    t.AddCell(C(N2(r("importe")), , TextAlignment.RIGHT, , 1, True, 8))
                Case 6
                    t.AddCell(C("    " & r("descripcion").ToString(), , , , 3, True, 8))
                    t.AddCell(C(N2(r("importe")), , TextAlignment.RIGHT, , 1, True, 8))
            End Select
        Next
        ' The deduction total is not summed from the lines. It is the gross minus the net, for
        ' example 1500 − 1200 = 300, so it matches the stored totals even if some lines are
        ' unprinted.
        Dim totalDeducir As Decimal = CDec(n("totalDevengado")) - CDec(n("liquidoPercibir"))
        t.AddCell(C("B. TOTAL A DEDUCIR", True, , gris, 3, True, 8))
        t.AddCell(C(N2(totalDeducir), True, TextAlignment.RIGHT, gris, 1, True, 8))
        doc.Add(t)

        t = NuevaTabla(80, 20)
        t.AddCell(C("LÍQUIDO TOTAL A PERCIBIR (A − B)", True, , gris, 1, True, 10))
        t.AddCell(C(N2(n("liquidoPercibir")), True, TextAlignment.RIGHT, gris, 1, True, 10))
        doc.Add(t)

        t = NuevaTabla(50, 50)
        ' Signed at the worker's town on the last day of the period, with the month name in the
        ' current culture.
        t.AddCell(C(Txt(o, "poblacion") & ", " & ff.ToString("dd 'de' MMMM 'de' yyyy") & vbLf &
                    vbLf & "Firma y sello de la empresa", , , , 1, False, 8))
        t.AddCell(C("RECIBÍ" & vbLf & vbLf & vbLf, , , , 1, False, 8))
        doc.Add(t)

        ' Every row in this table must fill four columns. The header spans all four.
        t = NuevaTabla(52, 16, 12, 20)
        t.AddCell(C("DETERMINACIÓN DE LAS BASES DE COTIZACIÓN A LA SEGURIDAD SOCIAL Y CONCEPTOS DE RECAUDACIÓN CONJUNTA Y DE LA BASE SUJETA A RETENCIÓN DEL IRPF Y APORTACIÓN DE LA EMPRESA",
            True, , gris, 4, True, 8))
        t.AddCell(C("Base de cotización por contingencias comunes", True, , , 1, True, 8))
        t.AddCell(C(N2(n("baseCC")), , TextAlignment.RIGHT, , 1, True, 8))
        t.AddCell(C("TIPO %", True, TextAlignment.RIGHT, , 1, True, 8))
        t.AddCell(C("APORTACIÓN EMPRESA", True, TextAlignment.RIGHT, , 1, True, 8))
        For Each r As DataRow In l.Rows
            If CInt(r("origen")) = 7 Then
                t.AddCell(C("    " & r("descripcion").ToString(), , , , 1, True, 8))
                t.AddCell(C(N2(r("base")), , TextAlignment.RIGHT, , 1, True, 8))
                t.AddCell(C(N2(r("tipo")), , TextAlignment.RIGHT, , 1, True, 8))
                t.AddCell(C(N2(r("importe")), , TextAlignment.RIGHT, , 1, True, 8))
            End If
        Next
        t.AddCell(C("Base de contingencias profesionales y conceptos de recaudación conjunta", True, , , 1, True, 8))
        t.AddCell(C(N2(n("baseCP")), , TextAlignment.RIGHT, , 1, True, 8))
        ' Two empty cells pad the professional-contingency row to four columns.
        t.AddCell(C("", , , , 1, True, 8))
        t.AddCell(C("", , , , 1, True, 8))
        ' The overtime base row appears only when that field exists and is positive, and it is
        ' padded the same way.
        If Txt(n, "baseHorasExtra") <> "" AndAlso CDec(n("baseHorasExtra")) > 0 Then
            t.AddCell(C("Base cotización adicional horas extraordinarias", True, , , 1, True, 8))
            t.AddCell(C(N2(n("baseHorasExtra")), , TextAlignment.RIGHT, , 1, True, 8))
            t.AddCell(C("", , , , 1, True, 8))
            t.AddCell(C("", , , , 1, True, 8))
        End If
        t.AddCell(C("Base sujeta a retención del IRPF", True, , , 1, True, 8))
        t.AddCell(C(N2(n("baseIRPF")), , TextAlignment.RIGHT, , 1, True, 8))
        t.AddCell(C("Total aportación empresa", True, TextAlignment.RIGHT, , 1, True, 8))
        t.AddCell(C(N2(n("cuotaEmpresa")), True, TextAlignment.RIGHT, , 1, True, 8))
        doc.Add(t)
    End Sub
#End Region

#Region "RECIBO DE SALDO Y FINIQUITO"
    ''' <param name="idNomina">Nómina calculada de la baja. Si existe se incluye el líquido de esa nómina.</param>
    Friend Sub FiniquitoPdf(ByVal ruta As String, ByVal idObrero As Integer, ByVal fechaAlta As Date,
            ByVal fechaBaja As Date, ByVal causa As String, ByVal r As Nominas.ResultadoFiniquito, ByVal idNomina As Integer)
        ' Produces a one-page settlement receipt from a precomputed ResultadoFiniquito. The worker
        ' is read by id, and the company comes from the active company.
        fuentes()
        Dim empresa As DataRow = DatosEmpresa()
        Dim o As DataRow = consultar("SELECT * FROM rrhh_obreros WHERE id=" & idObrero, bdEmpresaServer).Rows(0)
        Dim nombre As String = (Txt(o, "nombre") & " " & Txt(o, "apellido1") & " " & Txt(o, "apellido2")).Trim()
        Dim liqNomina As Decimal = 0
        ' The net pay of the leaving payslip is fetched only for a positive id; the id must exist,
        ' or Rows(0) throws.
        If idNomina > 0 Then
            liqNomina = CDec(consultar("SELECT liquidoPercibir FROM rrhh_nominas WHERE id=" & idNomina, bdEmpresaServer).Rows(0)(0))
        End If

        Using w As New PdfWriter(ruta)
            Using pdf As New PdfDocument(w)
                Using doc As New Document(pdf, PageSize.A4)
                    doc.SetMargins(50, 55, 50, 55)

                    doc.Add(P("RECIBO DE SALDO Y FINIQUITO", 13, True, TextAlignment.CENTER).SetMarginBottom(18))
                    doc.Add(P("D./D.ª " & nombre & ", con NIF " & Txt(o, "cif") & ", ha prestado servicios para la empresa " &
                        NombreEmpresa(empresa) & ", con CIF " & Txt(empresa, "cif") & ", " &
                        "desde el " & fechaAlta.ToString("dd/MM/yyyy") & " hasta el " & fechaBaja.ToString("dd/MM/yyyy") &
                        ", fecha en que se extingue la relación laboral por: " & causa & ".",
                        10).SetMarginBottom(10))
                    doc.Add(P("En este acto recibe las cantidades siguientes:", 10).SetMarginBottom(6))

                    Dim t As Table = NuevaTabla(75, 25)
                    t.AddCell(C("CONCEPTO", True, , gris, 1, True, 9))
                    t.AddCell(C("IMPORTE", True, TextAlignment.RIGHT, gris, 1, True, 9))
                    ' Each concept row (holidays, each extra-pay share, severance) is printed only
                    ' when its amount is positive. The gross total row is always printed.
                    If r.ImporteVacaciones > 0 Then
                        t.AddCell(C("Vacaciones devengadas y no disfrutadas (" & r.DiasVacacionesPendientes.ToString("N2") & " días)",
                            , , , 1, True, 9))
                        t.AddCell(C(N2(r.ImporteVacaciones), , TextAlignment.RIGHT, , 1, True, 9))
                    End If
                    For Each parte In r.PartesPagas
                        If parte.Item2 > 0 Then
                            t.AddCell(C("Parte proporcional " & parte.Item1, , , , 1, True, 9))
                            t.AddCell(C(N2(parte.Item2), , TextAlignment.RIGHT, , 1, True, 9))
                        End If
                    Next
                    If r.Indemnizacion > 0 Then
                        t.AddCell(C("Indemnización (" & r.DiasIndemnizacion.ToString("N2") & " días de salario)",
                            , , , 1, True, 9))
                        t.AddCell(C(N2(r.Indemnizacion), , TextAlignment.RIGHT, , 1, True, 9))
                    End If
                    t.AddCell(C("TOTAL BRUTO DEL FINIQUITO", True, , gris, 1, True, 9))
                    t.AddCell(C(N2(r.Total), True, TextAlignment.RIGHT, gris, 1, True, 9))
                    ' The last payslip's net is shown after the gross total as a separate row and
                    ' is not added into it.
                    If liqNomina > 0 Then
                        t.AddCell(C("Líquido de la última nómina (salario del mes + finiquito, una vez deducidas cotizaciones y retención)",
                            True, , , 1, True, 9))
                        t.AddCell(C(N2(liqNomina), True, TextAlignment.RIGHT, , 1, True, 9))
                    End If
                    doc.Add(t)

                    doc.Add(P("Con el percibo de estas cantidades se declara saldada y finiquitada la relación laboral, " &
                        "sin perjuicio de los derechos que la ley reconoce a la persona trabajadora.",
                        10).SetMarginTop(10).SetMarginBottom(10))
                    doc.Add(P("De acuerdo con el artículo 49.2 del Estatuto de los Trabajadores, la persona trabajadora " &
                        "puede solicitar la presencia de un representante legal de los trabajadores en el momento " &
                        "de la firma del recibo del finiquito.", 9))
                    doc.Add(P("[   ] Solicita la presencia de representante          [   ] No lo solicita",
                        9).SetMarginTop(4).SetMarginBottom(24))

                    t = NuevaTabla(50, 50)
                    ' Unlike the salary receipt, the settlement is dated with today's date and the
                    ' company's town.
                    t.AddCell(C(Txt(empresa, "poblacion") & ", a " & Date.Today.ToString("dd 'de' MMMM 'de' yyyy") & vbLf &
                        vbLf & vbLf & "La empresa", , , , 1, False, 10))
                    t.AddCell(C(vbLf & vbLf & vbLf & "La persona trabajadora", , , , 1, False, 10))
                    doc.Add(t)

                    ' Calculation notes are appended at 7pt after the signatures, only when there
                    ' are any.
                    If r.Detalle.Count > 0 Then
                        doc.Add(P("Detalle del cálculo", 8, True).SetMarginTop(20))
                        For Each d In r.Detalle
                            doc.Add(P(d, 7))
                        Next
                    End If
                End Using
            End Using
        End Using
    End Sub
#End Region

#Region "Resumen para las cotizaciones a la Seguridad Social al menos semestral"
    ''' <summary>Vuelca a PDF la tabla resumen.
    ''' Las filas cuyo primer valor empieza por TOTAL se pintan como totales.</summary>
    Friend Sub ResumenCotizacionPdf(ByVal ruta As String, ByVal titulo As String, ByVal tabla As DataTable)
        ' Dumps any DataTable onto landscape A4, one PDF column per DataTable column, with
        ' captions as headers.
        fuentes()
        Using w As New PdfWriter(ruta)
            Using pdf As New PdfDocument(w)
                Using doc As New Document(pdf, PageSize.A4.Rotate())
                    doc.SetMargins(28, 28, 28, 28)
                    doc.Add(P(titulo, 11, True).SetMarginBottom(8))
                    ' The first column weighs 3 and the rest 1 each. With five columns the first
                    ' takes 3/7 of the width and each other 1/7.
                    Dim anchos(tabla.Columns.Count - 1) As Single
                    For i As Integer = 0 To anchos.Length - 1
                        anchos(i) = If(i = 0, 3, 1)
                    Next
                    Dim t As Table = NuevaTabla(anchos)
                    For Each col As DataColumn In tabla.Columns
                        ' Header cells repeat on each page when the table spans several. Decimal
                        ' columns are right-aligned to match their values.
                        t.AddHeaderCell(C(col.Caption, True,
                            If(col.DataType Is GetType(Decimal), TextAlignment.RIGHT, TextAlignment.LEFT),
                            gris, 1, True, 8))
                    Next
                    For Each r As DataRow In tabla.Rows
                        ' The test is case-sensitive. A matching row is drawn bold on gray in
                        ' every column, and its decimal zeros still print blank through N2.
                        Dim total As Boolean = r(0).ToString().StartsWith("TOTAL")
                        For Each col As DataColumn In tabla.Columns
                            If col.DataType Is GetType(Decimal) Then
                                t.AddCell(C(N2(r(col)), total, TextAlignment.RIGHT, If(total, gris, Nothing), 1, True, 8))
                            Else
                                t.AddCell(C(r(col).ToString(), total, TextAlignment.LEFT, If(total, gris, Nothing), 1, True, 8))
                            End If
                        Next
                    Next
                    doc.Add(t)
                End Using
            End Using
        End Using
    End Sub
#End Region

#Region "CERTIFICADO DE RETENCIONES E INGRESOS"
    ''' <summary>
    ''' Aggregates the worker's calculated payslips for the year into one row. COUNT and IFNULL
    ''' always return exactly one row, with zeros when there are no payslips. The two subqueries
    ''' apply the same worker, year and calculated filters, and sum the line amounts with codes ESP
    ''' and 050 into especie and exentas.
    ''' </summary>
    Friend Function TotalesAnuales(ByVal idObrero As Integer, ByVal ejercicio As Integer) As DataRow
        Return consultar("SELECT COUNT(*) AS nominas, " &
            "IFNULL(SUM(n.baseIRPF),0) AS dinerario, " &
            "IFNULL(SUM(n.tributacionIrpf),0) AS retenciones, " &
            "IFNULL(SUM(n.cuotaTrabajador),0) AS ss, " &
            "IFNULL(SUM(n.totalDevengado),0) AS devengado, " &
            "IFNULL((SELECT SUM(l.importe) FROM rrhh_nominas_lineas l INNER JOIN rrhh_nominas x ON x.id=l.idnomina " &
            "WHERE x.idobrero=" & idObrero & " AND x.periodoAnio=" & ejercicio & " AND x.calculada=1 AND l.codigo='ESP'),0) AS especie, " &
            "IFNULL((SELECT SUM(l.importe) FROM rrhh_nominas_lineas l INNER JOIN rrhh_nominas x ON x.id=l.idnomina " &
            "WHERE x.idobrero=" & idObrero & " AND x.periodoAnio=" & ejercicio & " AND x.calculada=1 AND l.codigo='050'),0) AS exentas " &
            "FROM rrhh_nominas n WHERE n.idobrero=" & idObrero & " AND n.periodoAnio=" & ejercicio &
            " AND n.calculada=1", bdEmpresaServer).Rows(0)
    End Function

    ''' <summary>
    ''' Writes one withholding certificate per worker id into a single PDF, each on its own page.
    ''' All of them use the same payer data and year.
    ''' </summary>
    Friend Sub CertificadoRetencionesPdf(ByVal ruta As String, ByVal ejercicio As Integer, ByVal idsObrero As IEnumerable(Of Integer))
        fuentes()
        Dim empresa As DataRow = DatosEmpresa()
        Using w As New PdfWriter(ruta)
            Using pdf As New PdfDocument(w)
                Using doc As New Document(pdf, PageSize.A4)
                    doc.SetMargins(50, 55, 50, 55)
                    Dim primero As Boolean = True
                    ' Same page-break pattern as the salary receipts: a break before each
                    ' certificate except the first.
                    For Each id As Integer In idsObrero
                        If Not primero Then doc.Add(New AreaBreak(AreaBreakType.NEXT_PAGE))
                        primero = False
                        Dim o As DataRow = consultar("SELECT * FROM rrhh_obreros WHERE id=" & id, bdEmpresaServer).Rows(0)
                        Dim tot As DataRow = TotalesAnuales(id, ejercicio)
                        Dim especie As Decimal = CDec(tot("especie"))
                        ' The baseIRPF sum includes the ESP lines, so they are subtracted to leave
                        ' the cash part. For example, 20000 − 1200 gives 18800 cash and 1200 in
                        ' kind.
                        Dim dineraria As Decimal = CDec(tot("dinerario")) - especie

                        doc.Add(P("CERTIFICADO DE RETENCIONES E INGRESOS A CUENTA DEL IMPUESTO SOBRE LA RENTA DE LAS PERSONAS FÍSICAS",
                            11, True, TextAlignment.CENTER))
                        doc.Add(P("Rendimientos del trabajo · Ejercicio " & ejercicio, 10, , TextAlignment.CENTER).SetMarginBottom(16))

                        Dim t As Table = NuevaTabla(30, 70)
                        t.AddCell(C("PAGADOR", True, , gris, 2, True, 9))
                        t.AddCell(C("Nombre o razón social", , , , 1, True, 9))
                        t.AddCell(C(NombreEmpresa(empresa), , , , 1, True, 9))
                        t.AddCell(C("NIF", , , , 1, True, 9))
                        t.AddCell(C(Txt(empresa, "cif"), , , , 1, True, 9))
                        t.AddCell(C("Domicilio", , , , 1, True, 9))
                        t.AddCell(C(Direccion(empresa), , , , 1, True, 9))
                        t.AddCell(C("PERCEPTOR", True, , gris, 2, True, 9))
                        t.AddCell(C("Apellidos y nombre", , , , 1, True, 9))
                        ' Surname-first format. When both surnames are empty, trimming spaces and
                        ' commas from the ends leaves only the given name.
                        t.AddCell(C((Txt(o, "apellido1") & " " & Txt(o, "apellido2") & ", " & Txt(o, "nombre")).Trim(" "c, ","c), , , , 1, True, 9))
                        t.AddCell(C("NIF", , , , 1, True, 9))
                        t.AddCell(C(Txt(o, "cif"), , , , 1, True, 9))
                        t.AddCell(C("Domicilio", , , , 1, True, 9))
                        t.AddCell(C(Direccion(o), , , , 1, True, 9))
                        doc.Add(t)

                        t = NuevaTabla(70, 30)
                        t.AddCell(C("RENDIMIENTOS DEL TRABAJO (clave A)", True, , gris, 1, True, 9))
                        t.AddCell(C("IMPORTE (€)", True, TextAlignment.RIGHT, gris, 1, True, 9))
                        t.AddCell(C("Retribuciones dinerarias íntegras", , , , 1, True, 9))
                        ' These amounts use ToString("N2") directly instead of N2, so zero prints
                        ' as a formatted zero, not a blank.
                        t.AddCell(C(dineraria.ToString("N2"), , TextAlignment.RIGHT, , 1, True, 9))
                        t.AddCell(C("Retenciones practicadas", , , , 1, True, 9))
                        t.AddCell(C(CDec(tot("retenciones")).ToString("N2"), , TextAlignment.RIGHT, , 1, True, 9))
                        t.AddCell(C("Retribuciones en especie (valoración)", , , , 1, True, 9))
                        t.AddCell(C(especie.ToString("N2"), , TextAlignment.RIGHT, , 1, True, 9))
                        t.AddCell(C("Ingresos a cuenta efectuados", , , , 1, True, 9))
                        t.AddCell(C("0,00", , TextAlignment.RIGHT, , 1, True, 9))
                        t.AddCell(C("Gastos deducibles: cotizaciones a la Seguridad Social a cargo del trabajador",
                            , , , 1, True, 9))
                        t.AddCell(C(CDec(tot("ss")).ToString("N2"), , TextAlignment.RIGHT, , 1, True, 9))
                        ' The exempt income row is added only when the summed 050 lines are
                        ' positive.
                        If CDec(tot("exentas")) > 0 Then
                            t.AddCell(C("Rentas exentas: indemnización por despido o cese (art. 7.e LIRPF)",
                                , , , 1, True, 9))
                            t.AddCell(C(CDec(tot("exentas")).ToString("N2"), , TextAlignment.RIGHT, , 1, True, 9))
                        End If
                        doc.Add(t)

                        doc.Add(P("Certificado expedido a efectos del artículo 108.3 del Reglamento del Impuesto " &
                            "sobre la Renta de las Personas Físicas. Los importes proceden de las nóminas del ejercicio.",
                            9).SetMarginTop(10).SetMarginBottom(30))

                        t = NuevaTabla(50, 50)
                        t.AddCell(C(Txt(empresa, "poblacion") & ", a " & Date.Today.ToString("dd 'de' MMMM 'de' yyyy") &
                            vbLf & vbLf & vbLf & "Firma y sello del pagador", , , , 1, False, 10))
                        t.AddCell(C("", , , , 1, False, 8))
                        doc.Add(t)
                    Next
                End Using
            End Using
        End Using
    End Sub
#End Region

End Module
