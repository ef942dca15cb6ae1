' Collects files in a list view, through drag-and-drop or a file dialog, and publishes each one to
' the active company's "buzon" under a generated name. The user must first pick a category.
' Clicking one of the buttons built at load stores that category in tipoDocumentacion, and the add
' handlers and the accept handler both read it. Column 2 of each row holds "x" when a PDF may be
' split into single pages. On accept, images are converted to PDF, split pages are uploaded one by
' one, and everything else is uploaded whole. An optional email then goes out with the original
' paths, followed by a notification.
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.IO.Path
Imports System.Text
Imports iText.Kernel.Pdf
Imports iText.Layout
Imports iText.Layout.Element
Imports OfficeOpenXml
Public Class frmSubirDocumento
    ''' <summary>
    ''' Holds the text of the last clicked category button, for example "Nominas" or "Extrato
    ''' banco". It stays Nothing until a click, and VB's = treats that as equal to "", which the
    ''' accept handler relies on.
    ''' </summary>
    Private tipoDocumentacion As String

    ''' <summary>
    ''' Offers a copy effect only for file drops, so any other dragged data never raises DragDrop.
    ''' </summary>
    Private Sub lvListado_DragEnter(sender As Object, e As DragEventArgs) Handles lvListado.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Appends one row per accepted file: the row text is the running index, subitem 1 the full
    ''' path, and subitem 2 "x", so splitting is on by default.
    ''' </summary>
    Private Sub lvListado_DragDrop(sender As Object, e As DragEventArgs) Handles lvListado.DragDrop
        Dim Files() As String
        Files = e.Data.GetData(DataFormats.FileDrop)
        Dim indice As Integer = lvListado.Items.Count
        For i As Integer = 0 To Files.Count - 1
            ' Before any category is chosen, every file is accepted. A rejected file is skipped
            ' without using up an index.
            If tipoDocumentacion = "Extrato banco" AndAlso GetExtension(Files(i)) <> ".xlsx" Then
                MsgBox("Solo se acepta extenciones .xlsx cuando se trata de extrato bancario, abra el archivo y guardelo en 'Guardar como -> Tipo: Libro de Excel (*.slsx)'", vbInformation, "Aviso")
                Continue For
            End If
            lvListado.Items.Add(indice)
            lvListado.Items(indice).SubItems.Add(Files(i))

            lvListado.Items(indice).SubItems.Add("x")

            indice += 1
        Next

    End Sub

    ''' <summary>
    ''' Uploads every listed row in order, then optionally emails the original paths and notifies
    ''' that the category was loaded, then disposes the form.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        If tipoDocumentacion = "" Then
            MsgBox("Seleccione el tipo de documentación, antes de cargarla", vbInformation, "Aviso")
            Return
        End If
        If chEnviarCorreoElectronico.Checked Then
            If MsgBox("¿Esta seguro que quiere enviar la documentación por correo electronico?", vbInformation + vbYesNo, "Aviso") = vbNo Then
                Return
            End If

        End If

        frmProgreso.Show()
        Dim cantidad As Integer = lvListado.Items.Count
        frmProgreso.pbProceso.Maximum = cantidad
        Dim num As Integer

        ' The category without spaces becomes the prefix of every uploaded name, for example
        ' "Extrato banco" becomes "Extratobanco".
        Dim rutabuzon As String = tipoDocumentacion.Replace(" ", "")

        Dim listaDocumentos As String = ""

        ' Computed once, so all files in one batch share the same timestamp fragment in their
        ' names.
        Dim fechaHora = formatoFechaHoraDb(Date.Now).Replace("-", "").Replace(":", "").Replace(" ", "")

        For num = 0 To cantidad - 1
            Dim ruta As String = lvListado.Items(num).SubItems(1).Text
            Dim descomponer As Boolean = False

            If lvListado.Items(num).SubItems(2).Text = "x" Then
                descomponer = True
            End If

            ' Collects the paths as listed, joined by ";" such as "a.pdf;b.png". An image
            ' therefore appears here under its original path, not its converted PDF.
            If listaDocumentos <> "" Then
                listaDocumentos &= ";"
            End If
            listaDocumentos &= ruta

            Dim extension As String = Path.GetExtension(ruta)
            extension = extension.ToLower()
            Dim nombreUsuario As String = frmPrincipal.lbUsuario.Text
            Select Case extension
                ' Conversion replaces ruta and extension, so the upload and its name use the
                ' converted file.
                Case ".jpg", ".jpeg", ".png"
                    ruta = convertirImagenPdf(ruta)
                    extension = Path.GetExtension(ruta)

                ' CSV files fall through to the whole-file upload unchanged.
                Case ".csv"
                Case ".pdf"
                    ' The PDF is opened here only to read its page count. Leaving the Using closes
                    ' it before the file is published.
                    Using reader As New iText.Kernel.Pdf.PdfReader(ruta), pdfDoc As New iText.Kernel.Pdf.PdfDocument(reader)
                        Dim numPaginas As Integer = pdfDoc.GetNumberOfPages()
                        If descomponer Then
                            ' Splitting needs the "x" mark plus either more than five pages or the
                            ' Nominas category. A marked 3-page PDF is uploaded whole under Gastos
                            ' but split into three files under Nominas.
                            If numPaginas > 5 OrElse tipoDocumentacion = "Nominas" Then


                                Dim nombreSinExtencion As String = Path.GetFileNameWithoutExtension(ruta).Replace("-", "")

                                ' The loop below expects the page files as "<name>-<page>.pdf" in
                                ' the source folder.
                                SepararPaginas(ruta, Path.GetDirectoryName(ruta), nombreSinExtencion)

                                For i As Integer = 1 To numPaginas
                                    Dim ficheroDocumento As String = Path.GetDirectoryName(ruta) & "\" & nombreSinExtencion & "-" & i & ".pdf"
                                    ' Example: category Nominas, user u1, timestamp F, file "nom
                                    ' 01.pdf" on page 2 with activity 3 gives
                                    ' "Nominas_u1PCFnom012_3.pdf".
                                    Dim nombrePdf As String = rutabuzon & "_" & nombreUsuario & "PC" & fechaHora & nombreSinExtencion.Replace("_", "").Replace("-", "")
                                    nombrePdf = nombrePdf.Replace(" ", "")
                                    nombrePdf = nombrePdf.Replace("#", "")
                                    nombrePdf = nombrePdf.Replace(",", "") & i

                                    nombrePdf &= "_" & txtActividad.SelectedValue
                                    nombrePdf &= ".pdf"
                                    ' Each page file is deleted right after it is published, so
                                    ' only the source PDF stays on disk.
                                    publicarDocumentacion(ficheroDocumento, IDEMPRESAACTIVA, "buzon", nombrePdf)

                                    System.IO.File.Delete(ficheroDocumento)

                                Next

                                ' Skips the whole-file upload below for a PDF that was split.
                                Continue For

                            End If
                        End If

                    End Using
            End Select


            ' Example: "Factura_1.PDF" under Gastos, user u1, timestamp F and activity 3 becomes
            ' "Gastos_u1PCFFactura1_3.pdf". The extension is taken from the lowercased variable,
            ' not from the cleaned name.
            Dim nombrePdf1 As String = nombreUsuario & "PC" & fechaHora & Path.GetFileName(ruta).Replace("_", "").Replace("-", "")
            nombrePdf1 = nombrePdf1.Replace(" ", "")
            nombrePdf1 = nombrePdf1.Replace("#", "")
            nombrePdf1 = nombrePdf1.Replace(",", "")
            ' Accents are stripped after the separator characters are removed.
            nombrePdf1 = LimpiarTexto(nombrePdf1)
            nombrePdf1 = Path.GetFileNameWithoutExtension(nombrePdf1) & "_" & txtActividad.SelectedValue & extension


            Dim nombrePdfBuzon As String = rutabuzon & "_" & nombrePdf1
            publicarDocumentacion(ruta, IDEMPRESAACTIVA, "buzon", nombrePdfBuzon)

            frmProgreso.progreso(num)
        Next

        ' Runs only after every file has been uploaded, with the semicolon-joined original paths.
        If chEnviarCorreoElectronico.Checked Then
            enviarEmail(listaDocumentos)
        End If

        notificarDespacho(tipoDocumentacion & " cargados")

        frmProgreso.Close()
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Decomposes to FormD so accented letters split into a base letter plus nonspacing marks. It
    ''' drops those marks and recomposes to FormC, so "é" becomes "e". ñ and Ñ are mapped first to
    ''' plain n and N.
    ''' </summary>
    Private Function LimpiarTexto(texto As String) As String
        texto = texto.Replace("ñ", "n").Replace("Ñ", "N")
        Dim normalized = texto.Normalize(NormalizationForm.FormD)
        Dim builder As New System.Text.StringBuilder()

        For Each c In normalized
            ' Filtrar caracteres que no sean diacríticos
            If CharUnicodeInfo.GetUnicodeCategory(c) <> UnicodeCategory.NonSpacingMark Then
                builder.Append(c)
            End If
        Next

        Return builder.ToString().Normalize(NormalizationForm.FormC)
    End Function


    ''' <summary>
    ''' Sends a fixed payroll message, naming the active company's trade name, to the address typed
    ''' in the form. The sender account and server settings come from the empresas row with id 74 in
    ''' the common database, and Rows(0) throws if that row is absent.
    ''' </summary>
    Private Sub enviarEmail(rutaDocumentos As String)
        Dim asunto As String = "Envío de nóminas - " & RWEMPRESA("nombrecomercial")
        Dim cuerpoMensaje As String = "<p>Estimado cliente,</p>" &
                              "<p>Le remitimos las nóminas correspondientes a su empresa <b>" & RWEMPRESA("nombrecomercial") & "</b>.</p>" &
                              "<p>Adjuntamos los documentos para su revisión.</p>" &
                              "<p>Si tiene cualquier duda o necesita alguna aclaración, no dude en contactar con nosotros.</p>" &
                               "<br>" &
                              "<p>Un saludo,<br>" &
                              "Departamento laboral</p>"
        Dim destinatario As String = txtCorreoElectronico.Text


        Dim rowProveedor As DataRow = consultar("SELECT * FROM empresas WHERE id=" & 74, bdComunServer).Rows(0)

        enviar(rowProveedor("email"), asunto, destinatario, cuerpoMensaje, rutaDocumentos,
                rowProveedor("emailservidor"), rowProveedor("emailservidorImap"), rowProveedor("emailclave"), rowProveedor("emailSsl"))


    End Sub

    ''' <summary>
    ''' Writes a .xlsx beside the CSV with the same base name, overwriting any existing one, and
    ''' returns its path. An empty CSV throws.
    ''' </summary>
    Private Function ConvertirCsvXlsx(rutaCSV As String) As String
        Dim rutaXLSX As String = Path.Combine(Path.GetDirectoryName(rutaCSV), Path.GetFileNameWithoutExtension(rutaCSV) & ".xlsx")

        ' Leer y escribir con lectura de archivo CSV completo
        Dim lineas = System.IO.File.ReadAllLines(rutaCSV)
        If lineas.Length = 0 Then
            Throw New Exception("El archivo CSV está vacío.")
        End If

        ' Detectar separador automáticamente
        Dim primeraLinea = lineas(0)
        ' The separator is ";" if the first line contains one, otherwise ",". This choice applies
        ' to every line.
        Dim separador = If(primeraLinea.Contains(";"c), ";"c, ","c)

        Using package As New ExcelPackage()
            Dim hoja = package.Workbook.Worksheets.Add("Datos")

            For fila = 0 To lineas.Length - 1
                Dim columnas = lineas(fila).Split(separador)
                For col = 0 To columnas.Length - 1
                    ' Every cell is stored as trimmed text, so numbers in the CSV are not
                    ' converted.
                    hoja.Cells(fila + 1, col + 1).Value = columnas(col).Trim()
                Next
            Next

            ' Detectar rango de columnas (primera línea)
            Dim totalCols = lineas(0).Split(separador).Length
            ' The table's width comes from the first line's column count. For "a;b;c" on 10 lines
            ' the range is A1:C10, and cells written beyond column C fall outside the table.
            Dim rango As ExcelRange = hoja.Cells(1, 1, lineas.Length, totalCols)

            ' Crear tabla
            Dim tabla = hoja.Tables.Add(rango, "TablaCSV")
            tabla.TableStyle = OfficeOpenXml.Table.TableStyles.Medium9

            package.SaveAs(New FileInfo(rutaXLSX))
        End Using
        Return rutaXLSX
    End Function

    ''' <summary>
    ''' Disposes on close, so the form must be created again before it is shown once more.
    ''' </summary>
    Private Sub frmSubirDocumento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' 454 is the list height used when the email group is hidden.
    ''' </summary>
    Private Sub frmSubirDocumento_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        lvListado.Height = 454
        cargarTiposDocumentacion()
    End Sub

    ''' <summary>
    ''' Binds the activity combo, whose selected id becomes the "_&lt;id&gt;" suffix of every
    ''' uploaded name. It preselects the first row flagged principal and leaves the default choice
    ''' if none is flagged.
    ''' </summary>
    Friend Sub cargarActividades()
        Dim tablaActividades As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = tablaActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        For x As Integer = 0 To tablaActividades.Rows.Count - 1
            If tablaActividades.Rows(x).Item("principal") Then
                txtActividad.SelectedValue = tablaActividades.Rows(x).Item("id")
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds the category buttons, each 120 px wide and placed 129 px apart. Without the
    ''' accounting permission no button exists, so tipoDocumentacion stays empty and accept always
    ''' refuses. Each button's text is the exact category string compared elsewhere.
    ''' </summary>
    Private Sub cargarTiposDocumentacion()
        Dim d As Integer = 3

        If RWUSUARIOACTIVO("permisoContabilidad") <> 0 Then
            Dim ingresos As New Button
            ingresos.Size = New Size(120, 25)
            ingresos.Location = New Point(d, 3)
            ingresos.BackColor = SystemColors.Control
            ingresos.ForeColor = Color.Green
            ingresos.Text = "Ingresos"
            AddHandler ingresos.Click, AddressOf clicTipoDocumentacion
            pnTipoDocumentacion.Controls.Add(ingresos)
            d += 129

            Dim gastos As New Button
            gastos.Size = New Size(120, 25)
            gastos.Location = New Point(d, 3)
            gastos.BackColor = SystemColors.Control
            gastos.ForeColor = Color.Orange
            gastos.Text = "Gastos"
            AddHandler gastos.Click, AddressOf clicTipoDocumentacion
            pnTipoDocumentacion.Controls.Add(gastos)
            d += 129


            Dim nominas As New Button
            nominas.Size = New Size(120, 25)
            nominas.Location = New Point(d, 3)
            nominas.BackColor = SystemColors.Control
            nominas.ForeColor = Color.Fuchsia
            nominas.Text = "Nominas"
            AddHandler nominas.Click, AddressOf clicTipoDocumentacion
            pnTipoDocumentacion.Controls.Add(nominas)
            d += 129


            Dim extractoBanco As New Button
            extractoBanco.Size = New Size(120, 25)
            extractoBanco.Location = New Point(d, 3)
            extractoBanco.BackColor = SystemColors.Control
            extractoBanco.ForeColor = Color.Blue
            extractoBanco.Text = "Extrato banco"
            AddHandler extractoBanco.Click, AddressOf clicTipoDocumentacion
            pnTipoDocumentacion.Controls.Add(extractoBanco)
            d += 129

        End If


    End Sub

    ''' <summary>
    ''' Moves the highlight panel behind the clicked button, 3 px to its left, and stores the
    ''' button's text as the current category.
    ''' </summary>
    Private Sub clicTipoDocumentacion(sender As Object, e As EventArgs)
        Dim boton As Button = sender
        With pnSelecControl
            .Visible = True
            .Left = boton.Left - 3
            .SendToBack()
        End With

        tipoDocumentacion = boton.Text

        ' The email option appears only for licence 18 with Nominas. It is then on by default,
        ' prefilled with the company's email, and the list shrinks to 413 to make room. Any other
        ' choice hides the option and clears it.
        If IDLICENCIA = 18 AndAlso boton.Text = "Nominas" Then
            lvListado.Height = 413
            gbCorreoElectronico.Visible = True
            chEnviarCorreoElectronico.Visible = True

            chEnviarCorreoElectronico.Checked = True
            txtCorreoElectronico.Text = RWEMPRESA("email")
        Else
            lvListado.Height = 454
            gbCorreoElectronico.Visible = False
            chEnviarCorreoElectronico.Visible = False

            chEnviarCorreoElectronico.Checked = False
            txtCorreoElectronico.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Delete removes only the first selected row. The remaining rows keep their original index
    ''' text.
    ''' </summary>
    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        If lvListado.SelectedItems.Count = 0 Then
            Return
        End If
        Select Case e.KeyCode
            Case Keys.Delete
                Dim index As Integer = lvListado.SelectedIndices(0)
                lvListado.Items.RemoveAt(index)


        End Select
    End Sub

    ''' <summary>
    ''' Uses the returned FileNames for multiple selection. An empty FileName after the dialog is
    ''' treated as cancel, since the dialog result is not checked.
    ''' </summary>
    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        With ofdBuscar
            .Title = "Seleccionar la documentación a cargar"
            .FileName = ""
            .ShowDialog()
            If .FileName = "" Then
                Return
            End If
        End With

        Dim i As Integer = lvListado.Items.Count
        Dim rutaOrigen As String = GetDirectoryName(ofdBuscar.FileName)


        Dim ficheros() As String = ofdBuscar.FileNames
        For Each fichero In ficheros
            ' The comparison is case-sensitive, so ".XLSX" is rejected. Files added by
            ' drag-and-drop get the same check.
            If tipoDocumentacion = "Extrato banco" AndAlso GetExtension(fichero) <> ".xlsx" Then
                MsgBox("Solo se acepta extenciones .xlsx cuando se trata de extrato bancario, abra el archivo y guardelo en 'Guardar como -> Tipo: Libro de Excel (*.slsx)'", vbInformation, "Aviso")
            Else
                lvListado.Items.Add(i)
                lvListado.Items(i).SubItems.Add(fichero)
                lvListado.Items(i).SubItems.Add("x")
                i += 1
            End If

        Next

    End Sub

    ''' <summary>
    ''' The address box is visible only while sending is checked.
    ''' </summary>
    Private Sub chEnviarCorreoElectronico_CheckedChanged(sender As Object, e As EventArgs) Handles chEnviarCorreoElectronico.CheckedChanged
        If chEnviarCorreoElectronico.Checked Then
            txtCorreoElectronico.Visible = True
        Else
            txtCorreoElectronico.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Marks the first selected row for splitting.
    ''' </summary>
    Private Sub DescomponerFicheroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DescomponerFicheroToolStripMenuItem.Click
        If lvListado.SelectedItems.Count = 0 Then
            Return
        End If
        Dim index As Integer = lvListado.SelectedIndices(0)
        lvListado.Items.Item(index).SubItems.Item(2).Text = "x"
    End Sub
    ''' <summary>
    ''' Clears the split mark of the first selected row, so that file is always uploaded whole.
    ''' </summary>
    Private Sub NoDescomponerFicheroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NoDescomponerFicheroToolStripMenuItem.Click
        If lvListado.SelectedItems.Count = 0 Then
            Return
        End If
        Dim index As Integer = lvListado.SelectedIndices(0)
        lvListado.Items.Item(index).SubItems.Item(2).Text = ""
    End Sub


    ''' <summary>
    ''' Clicking the split column's header toggles every row, based on the first row's mark. If the
    ''' first row is unmarked, all rows become "x"; otherwise all are cleared.
    ''' </summary>
    Private Sub lvListado_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvListado.ColumnClick
        If e.Column = 2 AndAlso lvListado.Items.Count <> 0 Then
            Dim valor = lvListado.Items.Item(0).SubItems.Item(2).Text

            If valor = "" Then
                valor = "x"
            Else
                valor = ""
            End If

            For x As Integer = 0 To lvListado.Items.Count - 1
                lvListado.Items.Item(x).SubItems.Item(2).Text = valor
            Next
        End If
    End Sub
End Class
