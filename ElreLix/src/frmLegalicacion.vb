' Generates a fiscal year's legal books as PDF, as Excel workbooks or through modD2, depending on
' the checked radio button. Accept shows frmProgreso, sets its bar maximum and starts
' bgwLegalizacion. The worker calls the routine for that format, passing itself so progress can be
' reported. For PDF, the Excel generators write into a temporary folder, and each workbook there
' is then rendered through Excel interop into iText tables. On load, a permission field decides
' whether the inputs can be used at all.
Imports System.ComponentModel
Imports iText.IO.Font.Constants
Imports iText.Kernel.Font
Imports iText.Kernel.Geom
Imports iText.Kernel.Pdf
Imports iText.Layout
Imports iText.Layout.Borders
Imports iText.Layout.Element
Imports iText.Layout.Properties
Imports Excel = Microsoft.Office.Interop.Excel

Public Class frmLegalicacion
    Private Sub btnBuscarRuta_Click(sender As Object, e As EventArgs) Handles btnBuscarRuta.Click
        Dim fbRuta As New FolderBrowserDialog
        fbRuta.SelectedPath = Application.StartupPath
        ' ShowDialog returns a DialogResult, and OK has the value 1, so only OK copies the path
        ' into the text box; Cancel (2) leaves the previous path.
        Select Case 1
            Case fbRuta.ShowDialog
                txtRutaFichero.Text = fbRuta.SelectedPath
            Case Else
                Exit Sub
        End Select
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click

        If txtRutaFichero.Text = "" Then
            MsgBox("Ponga la ruta del fichero a generar", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        ' RunWorkerAsync throws InvalidOperationException while the worker is still running, so a
        ' second click during generation is ignored.
        If bgwLegalizacion.IsBusy Then Exit Sub
        frmProgreso.Show()
        ' If no radio button is checked, the maximum keeps its previous value and the worker does
        ' nothing.
        Select Case True
            Case rbPdf.Checked
                frmProgreso.pbProceso.Maximum = 22
            Case rbExcel.Checked
                frmProgreso.pbProceso.Maximum = 22
            Case rbD2.Checked
                frmProgreso.pbProceso.Maximum = 3
        End Select

        bgwLegalizacion.RunWorkerAsync()
    End Sub

    Private Sub bgwLegalizacion_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwLegalizacion.DoWork
        Select Case True
            Case rbPdf.Checked
                generarLibrosPdf(bgwLegalizacion)
            Case rbExcel.Checked
                generarLibrosExcel(bgwLegalizacion)
            Case rbD2.Checked
                generarD2(bgwLegalizacion)
        End Select
    End Sub

    Private Sub generarD2(bgwLegalizacion As BackgroundWorker)
        ' The meeting date is passed as text, in the form the LostFocus handler gave it.
        modD2.gererarD2(CInt(udEjercicio.Value), txtRutaFichero.Text, bgwLegalizacion, txtFechaJunta.Text, cbDiario.Checked, cbMemoria.Checked)
    End Sub
    Private Sub bgwLegalizacion_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwLegalizacion.ProgressChanged
        ' The BackgroundWorker raises ProgressChanged on the thread that started it, so the
        ' progress form can be updated directly here.
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    Private Sub bgwLegalizacion_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwLegalizacion.RunWorkerCompleted
        ' The progress form closes whether the work succeeded or failed. An exception thrown in
        ' DoWork arrives in e.Error and is shown rather than raised.
        frmProgreso.Close()
        If e.Error IsNot Nothing Then MsgBox(e.Error.Message, MsgBoxStyle.Critical, "Error")
    End Sub
#Region "Generar Libros Excel"
    Private Sub generarLibrosExcel(bgwLegalizacion As BackgroundWorker)


        If cbDiario.Checked Then
            modLegalizaciones.generarDiarioExcel1(CInt(udEjercicio.Value), txtRutaFichero.Text, bgwLegalizacion)
        End If
        ' The inventory workbook is built once, covering whichever of the four statements are
        ' ticked.
        If cbBalanceSumasySaldos.Checked Or cbBalanceSituacion.Checked Or cbPerdidasyGanancias.Checked Or cpEcpn.Checked Then
            modLegalizaciones.generarInventario1(cbBalanceSumasySaldos.Checked, cbBalanceSituacion.Checked, cbPerdidasyGanancias.Checked, cpEcpn.Checked, txtRutaFichero.Text, CInt(udEjercicio.Value), bgwLegalizacion)
        End If


    End Sub
#End Region
#Region "Generar Libros PDF"
    ''' <summary>
    ''' The same books that generarLibrosExcel builds, written first to a temporary folder and then
    ''' to PDF under the Excel names (DIARIO_2024.pdf, INVENT_CUENTAS_2024.pdf), one sheet after
    ''' another.
    ''' </summary>
    Private Sub generarLibrosPdf(bgwLegalizacion As BackgroundWorker)
        ' A random folder name keeps the generated workbooks apart from other temp files. This
        ' means GetFiles below lists only what the generators wrote.
        Dim temporal As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(temporal)

        If cbDiario.Checked Then
            modLegalizaciones.generarDiarioExcel1(CInt(udEjercicio.Value), temporal, bgwLegalizacion)
        End If
        If cbBalanceSumasySaldos.Checked Or cbBalanceSituacion.Checked Or cbPerdidasyGanancias.Checked Or cpEcpn.Checked Then
            modLegalizaciones.generarInventario1(cbBalanceSumasySaldos.Checked, cbBalanceSituacion.Checked, cbPerdidasyGanancias.Checked, cpEcpn.Checked, temporal, CInt(udEjercicio.Value), bgwLegalizacion)
        End If

        For Each libro As String In IO.Directory.GetFiles(temporal)
            ' Each PDF takes its workbook's base name, with the extension replaced by .pdf, inside
            ' the chosen folder.
            libroPdf(libro, txtRutaFichero.Text & "/" & IO.Path.GetFileNameWithoutExtension(libro) & ".pdf")
        Next
        ' Deleting recursively removes the intermediate workbooks once every PDF has been written.
        IO.Directory.Delete(temporal, True)
    End Sub

    ''' <summary>
    ''' Each sheet of the workbook starts a page with its name as title and its used cells, as the
    ''' sheet shows them, in a table.
    ''' </summary>
    Private Sub libroPdf(rutaLibro As String, rutaPdf As String)
        ' Turning off DisplayAlerts stops Excel from raising prompts that would block the
        ' background thread.
        Dim app As New Excel.Application With {
                .DisplayAlerts = False
            }
        Dim wb As Excel.Workbook = app.Workbooks.Open(rutaLibro)
        ' Windows-1252 encoding lets the standard Helvetica fonts draw accented Spanish
        ' characters.
        Dim fNormal As PdfFont = PdfFontFactory.CreateFont(StandardFonts.HELVETICA, "Windows-1252")
        Dim fNegrita As PdfFont = PdfFontFactory.CreateFont(StandardFonts.HELVETICA_BOLD, "Windows-1252")

        Using w As New PdfWriter(rutaPdf)
            Using pdf As New PdfDocument(w)
                Using doc As New Document(pdf, PageSize.A4.Rotate())
                    doc.SetMargins(28, 28, 28, 28)
                    Dim primera As Boolean = True
                    For Each hoja As Excel.Worksheet In wb.Worksheets
                        ' Every sheet except the first starts on a new landscape page.
                        If Not primera Then doc.Add(New AreaBreak(AreaBreakType.NEXT_PAGE))
                        primera = False
                        doc.Add(New Paragraph(hoja.Name).SetFont(fNegrita).SetFontSize(12).SetMarginBottom(6))

                        Dim rango As Excel.Range = hoja.UsedRange
                        ' There is one column per used column, all with weight 1. For example, a
                        ' five-column range gives five 1s, and each column gets 20% of the page
                        ' width.
                        Dim anchos(rango.Columns.Count - 1) As Single
                        For c As Integer = 0 To anchos.Length - 1
                            anchos(c) = 1
                        Next
                        Dim tabla As Table = New Table(UnitValue.CreatePercentArray(anchos)).UseAllAvailableWidth()
                        ' Cells(f, c) is relative to the UsedRange's top-left corner, so a sheet
                        ' whose data starts at B3 still maps B3 to the first table cell.
                        For f As Integer = 1 To rango.Rows.Count
                            For c As Integer = 1 To anchos.Length
                                Dim texto As String = CStr(rango.Cells(f, c).Text)
                                tabla.AddCell(New Cell(1, 1).Add(New Paragraph(texto).SetFont(fNormal).SetFontSize(7)).SetPadding(1).SetBorder(Border.NO_BORDER))
                            Next
                        Next
                        doc.Add(tabla)
                    Next
                End Using
            End Using
        End Using

        ' Closing without saving discards any changes, and Quit ends the Excel instance this
        ' method started.
        wb.Close(False)
        app.Quit()
    End Sub
#End Region

    Private Sub frmLegalicacion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The permission value is decoded and split on commas. Its second field, converted
        ' implicitly to Boolean, enables every input and shows or hides the accept button.
        Dim seguridad() As String = traducirPermiso(RWUSUARIOACTIVO.Item("permisoObligaciones"), 8).Split(",")

        txtRutaFichero.Enabled = seguridad(1)
        udEjercicio.Enabled = seguridad(1)
        btnBuscarRuta.Enabled = seguridad(1)
        gb1.Enabled = seguridad(1)
        gb2.Enabled = seguridad(1)
        btnAceptar.Visible = seguridad(1)

        ' The meeting date defaults to today in the short date format.
        txtFechaJunta.Text = Date.Now.ToShortDateString
    End Sub

    Private Sub txtFechaJunta_LostFocus(sender As Object, e As EventArgs) Handles txtFechaJunta.LostFocus
        ' When focus leaves the field, its text is replaced by formatoCortoFecha's result, with
        ' the current year passed as the second argument.
        txtFechaJunta.Text = formatoCortoFecha(txtFechaJunta.Text, DateTime.Now.Year)
    End Sub
End Class
