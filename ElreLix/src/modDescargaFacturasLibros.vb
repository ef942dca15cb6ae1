' Exports the invoices behind an income or expense ledger listing as PDF files. Each invoice is
' either generated again by the app's own invoice printing routines or copied from the scanned
' archive, local or over HTTP. descargarFacturasLibro drives everything: it reduces the listing to
' one invoice per journal entry, asks for a root folder, and creates a new folder for the period.
' It then saves each PDF, merges the saved ones into a single file, and writes a text list of the
' invoices that could not be saved. The helpers below build unique, valid file and folder names.
' The report classes at the end bind report types to their .rpt file names.
Imports System.IO
Imports System.Net.Http
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports ElreLix.InformesCrystal
Imports iText.Kernel.Pdf
Imports iText.Kernel.Utils

Module modDescargaFacturasLibros

#Region "Deoscarga de facturas de un libro"

    Private Const CLAVE_REGISTRO As String = "DescargaFacturasLibros"

    ''' <summary>
    ''' Backing field for the Cliente property, created on first use and then kept for every later
    ''' download.
    ''' </summary>
    Private _cliente As HttpClient

    '#####################################################################################################################################
    ' Descarga las facturas (documentos PDF) correspondientes a un libro (libro de ingresos o libro de gastos).
    '#####################################################################################################################################
    Friend Sub descargarFacturasLibro(tabla As DataTable, emitidas As Boolean, fechaDesde As String, fechaHasta As String)

        ' emitidas selects the income book (issued invoices) and also the archive subfolder used
        ' further down.
        Dim titulo = If(emitidas, "Facturas emitidas", "Facturas recibidas")

        Dim facturas = facturasDistintas(tabla)
        ' Stops before showing any dialog when the listing holds no entry with a usable id.
        If facturas.Count = 0 Then
            MsgBox("No hay facturas en el listado para descargar.", vbInformation, "Aviso")
            Exit Sub
        End If

        Dim carpetaRaiz As String
        Using dlg As New FolderBrowserDialog
            dlg.Description = "Carpeta donde guardar las " & titulo.ToLower() & " (" & facturas.Count & ")"
            Dim carpetaPrevia = GetSetting("ElreLix", "Libros", CLAVE_REGISTRO, "")
            ' Falls back to My Documents when no folder was saved yet or the saved one no longer
            ' exists.
            dlg.SelectedPath = If(carpetaPrevia <> "" AndAlso Directory.Exists(carpetaPrevia), carpetaPrevia, Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments))
            If dlg.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
            carpetaRaiz = dlg.SelectedPath
            ' Stored under the app's registry settings only after the user confirms, so a
            ' cancelled dialog keeps the previous choice.
            SaveSetting("ElreLix", "Libros", CLAVE_REGISTRO, carpetaRaiz)
        End Using

        Dim periodo As String = textoFecha(fechaDesde) & " a " & textoFecha(fechaHasta)
        ' carpetaUnica adds " (2)", " (3)"… when the folder exists, so repeating an export for the
        ' same period never mixes with or overwrites earlier files.
        Dim carpetaDestino As String = carpetaUnica(Path.Combine(carpetaRaiz, limpiarNombre(titulo & " " & periodo)))
        Directory.CreateDirectory(carpetaDestino)

        ' Solo para los ingresos: si la empresa genera el PDF de las facturas desde el programa, se usa ese mismo
        ' procedimiento para que coincidan con las que reciben los clientes aunque haya habido cambios posteriores.
        Dim empresaFach As DataRow = Nothing
        Dim facturasGeneradasPorPrograma As Boolean = False
        If emitidas Then
            ' Rows(0) expects the active company row to exist; any failure here happens before the
            ' progress form is shown.
            empresaFach = consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA, bdComunServer).Rows(0)
            ' A NULL flag counts as False, so those companies use modIngresos.facturaPdf.
            facturasGeneradasPorPrograma = (Not IsDBNull(empresaFach.Item("modIngFacturaExt")) AndAlso CBool(empresaFach.Item("modIngFacturaExt")))
        End If

        Dim generadas As Integer = 0
        Dim descargadas As Integer = 0
        Dim rutasPdf As New List(Of String)
        Dim sinDocumento As New List(Of String)

        Dim frm As New frmProgreso
        frm.Text = "Descargando " & titulo.ToLower()
        ' The loop moves the bar to at most facturas.Count, one step below this maximum.
        frm.pbProceso.Maximum = facturas.Count + 1
        frm.Show()

        Dim cursorPrevio = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        Try
            For i As Integer = 0 To facturas.Count - 1

                Dim f = facturas(i)
                frm.Label1.Text = (i + 1) & " de " & facturas.Count & ":  " & f.Documento
                frm.progreso(i + 1)
                ' The loop runs on the UI thread, so DoEvents lets the progress form repaint
                ' between invoices.
                Application.DoEvents()

                ' The ISO date at the front makes files sort by date in the folder; archivoUnico
                ' keeps two invoices with the same date, number and party from overwriting each
                ' other.
                Dim rutaDestino As String = archivoUnico(Path.Combine(carpetaDestino, limpiarNombre(f.Fecha.ToString("yyyy-MM-dd") & " " & f.Documento & " " & f.Sujeto) & ".pdf"))

                Dim motivoSinDocumento As String = ""
                ' Only issued invoices that point to a source invoice (IdOrigen <> 0) are
                ' regenerated; issued entries without one, and all received invoices, go through
                ' the archive under "ingresos" or "gastos".
                If emitidas AndAlso f.IdOrigen <> 0 Then

                    ' Factura emitida (de cliente): se genera el PDF con el mismo procedimiento con el que se imprime en la aplicación.
                    Try
                        If facturasGeneradasPorPrograma Then
                            pdfFacturaExt(f.IdOrigen, rutaDestino, "Guardar")
                        Else
                            modIngresos.facturaPdf(f.IdOrigen, rutaDestino, "Guardar", True, empresaFach)
                        End If
                        ' Success is judged by the file being on disk, since the two generating
                        ' calls report nothing back here.
                        If File.Exists(rutaDestino) Then
                            generadas += 1
                        Else
                            motivoSinDocumento = "no se pudo generar"
                        End If
                    Catch ex As Exception
                        motivoSinDocumento = "no se pudo generar (" & ex.Message & ")"
                    End Try

                Else

                    ' Factura recibida (o asiento sin factura asociada): se descarga el documento escaneado.
                    motivoSinDocumento = descargarDocumento(f, If(emitidas, "ingresos", "gastos"), rutaDestino)
                    If motivoSinDocumento = "" Then
                        descargadas += 1
                    End If

                End If

                ' An empty reason means the PDF was saved; rutasPdf keeps listing order, which
                ' becomes the page order of the merged file.
                If motivoSinDocumento = "" Then
                    rutasPdf.Add(rutaDestino)
                Else
                    ' Tab-separated line: date, number, tax id and party, entry id, reason.
                    sinDocumento.Add(f.Fecha.ToString("dd/MM/yyyy") & vbTab & f.Documento & vbTab & f.Cif & " " & f.Sujeto & vbTab & "Asiento " & f.IdAsiento & vbTab & motivoSinDocumento)
                End If

            Next

            ' Todas las facturas juntas en un único PDF (en el orden del listado).
            frm.Label1.Text = "Uniendo las facturas en un solo PDF..."
            Application.DoEvents()
            Dim rutaJunto As String = ""
            If rutasPdf.Count > 0 Then
                ' The merged file is written after the loop, so it is never part of rutasPdf; the
                ' leading "_" sets it apart from the per-invoice files.
                rutaJunto = Path.Combine(carpetaDestino, limpiarNombre("_" & titulo & " " & periodo & " (todas)") & ".pdf")
                If Not unirPdfs(rutasPdf, rutaJunto) Then
                    ' Cleared so the summary does not announce a merged file that failed.
                    rutaJunto = ""
                End If
            End If

            ' Fichero con las facturas del listado que no tienen documento PDF.
            If sinDocumento.Count > 0 Then
                Dim lineas As New List(Of String) From {titulo & " sin documento - " & periodo, ""}
                lineas.AddRange(sinDocumento)
                ' Written only when something is missing, so the summary only points to this file
                ' when it exists.
                File.WriteAllLines(Path.Combine(carpetaDestino, "_Facturas sin documento.txt"), lineas, System.Text.Encoding.UTF8)
            End If

            frm.Close()
            Cursor.Current = cursorPrevio

            Dim resumen As New StringBuilder
            ' Example: 10 entries, 7 saved, 3 missing gives "7 de 10" and the exclamation icon.
            resumen.AppendLine(rutasPdf.Count & " de " & facturas.Count & " facturas guardadas.")
            If emitidas Then
                resumen.AppendLine("   · Generadas por el programa: " & generadas)
            End If
            resumen.AppendLine("   · Documentos descargados: " & descargadas)
            If rutaJunto <> "" Then
                resumen.AppendLine().AppendLine("También están todas juntas en un solo PDF.")
            End If
            If sinDocumento.Count > 0 Then
                resumen.AppendLine().AppendLine(sinDocumento.Count & " facturas no tienen documento. Tiene la lista en ""_Facturas sin documento.txt"".")
            End If
            MsgBox(resumen.ToString(), If(sinDocumento.Count > 0, vbExclamation Or vbOKOnly, vbInformation Or vbOKOnly), titulo)

            ' Opens the destination folder so the user sees the result straight away.
            AbrirConShell(carpetaDestino)

        Catch ex As Exception
            ' On any unexpected error the files already saved stay in the folder; only the cursor
            ' and progress form are restored.
            Cursor.Current = cursorPrevio
            If Not frm.IsDisposed Then frm.Close()
            MsgBox("No se han podido descargar las facturas: " & ex.Message, vbExclamation, "Aviso")
        End Try

    End Sub

    '#####################################################################################################################################
    ' Obtiene las facturas distintas (una por asiento) del listado de apuntes del libro.
    '#####################################################################################################################################
    Private Function facturasDistintas(tabla As DataTable) As List(Of FacturaLibro)

        ' Returns an empty list for a null table, which the caller treats as nothing to download.
        facturasDistintas = New List(Of FacturaLibro)
        If tabla Is Nothing Then
            Exit Function
        End If

        Dim vistas As New HashSet(Of Integer)
        ' idorigen is optional: listings without that column give IdOrigen 0, which sends every
        ' invoice to the archive download.
        Dim cols = tabla.Columns.Contains("idorigen")

        For Each l As DataRow In tabla.Rows

            Dim idAsiento = CInt(l.Item("id"))
            ' HashSet.Add returns False for an id already seen, so only the first row of each
            ' entry is kept; its date, number and party are used.
            If Not vistas.Add(idAsiento) Then
                Continue For
            End If

            facturasDistintas.Add(New FacturaLibro With {
            .IdAsiento = idAsiento,
            .Fecha = CDate(l.Item("fecha")),
            .Documento = texto(l, "documento"),
            .Sujeto = texto(l, "sujeto"),
            .Cif = texto(l, "cif"),
            .IdOrigen = If(cols AndAlso Not IsDBNull(l.Item("idorigen")), CInt(l.Item("idorigen")), 0)
        })

        Next

    End Function

    '#####################################################################################################################################
    ' Descarga el documento PDF de una factura o asiento. Devuelve "" si se ha descargado bien o el motivo por el que no.
    '#####################################################################################################################################
    Private Function descargarDocumento(ByVal f As FacturaLibro, carpetaTipo As String, destino As String) As String

        ' Archive layout: company id, then the year of the invoice date, then the book folder,
        ' then the file named after the entry id, e.g. entry 345 dated in 2023 gives
        ' "/archivo/emp_<id>/2023/gastos/factura_345.pdf".
        Dim rutaOrigen As String = "/archivo/emp_" & IDEMPRESAACTIVA & "/" & f.Fecha.Year & "/" & carpetaTipo & "/factura_" & f.IdAsiento & ".pdf"

        Try

            ' With local access the archive is read from disk, otherwise from the web service
            ' named in RWCONTROL.
            If PERMISO_CONEXION_LOCAL Then

                Dim carpetaAlmacenamiento = My.Application.Info.DirectoryPath
                ' An empty or NULL storage setting keeps the application folder as the archive
                ' root.
                If Not IsDBNull(RWCONTROL.Item("almacenamiento_archivos")) AndAlso RWCONTROL.Item("almacenamiento_archivos").ToString() <> "" Then
                    carpetaAlmacenamiento = RWCONTROL.Item("almacenamiento_archivos").ToString()
                End If

                ' The web-style path is turned into a Windows path by switching "/" to "\".
                Dim rutaLocal As String = (carpetaAlmacenamiento & rutaOrigen).Replace("/", "\")
                If Not File.Exists(rutaLocal) Then
                    Return "sin documento"
                End If
                File.Copy(rutaLocal, destino, True)

            Else

                ' Blocks until the download ends; Cliente's 60-second timeout bounds each wait.
                Dim contenido = Cliente.GetByteArrayAsync(RWCONTROL.Item("webservice").ToString & rutaOrigen).GetAwaiter().GetResult()
                ' Anything shorter than 5 bytes or not starting with the "%PDF-" header is treated
                ' as a missing document and not written.
                If contenido Is Nothing OrElse contenido.Length < 5 OrElse Encoding.ASCII.GetString(contenido, 0, 5) <> "%PDF-" Then
                    Return "sin documento"
                End If
                File.WriteAllBytes(destino, contenido)

            End If

            Return ""

        Catch ex As HttpRequestException

            ' GetByteArrayAsync throws HttpRequestException for failed requests and non-success
            ' status codes, so a file absent on the server is reported as "sin documento" and not
            ' as an error.
            Return "sin documento"

        Catch ex As Exception

            ' Other failures, such as a timeout or a disk error, return the message so it appears
            ' in the missing list.
            Return "error al descargar (" & ex.Message & ")"

        End Try

    End Function

    ''' <summary>
    ''' Created lazily and reused by every call to avoid one connection setup per invoice.
    ''' </summary>
    Private ReadOnly Property Cliente As HttpClient
        Get
            If _cliente Is Nothing Then
                _cliente = New HttpClient With {
            .Timeout = TimeSpan.FromSeconds(60)
        }
            End If
            Return _cliente
        End Get
    End Property

    '#####################################################################################################################################
    ' Une varios ficheros PDF en uno nuevo, siguiendo el orden de la lista (páginas de hoja normal).
    '#####################################################################################################################################
    Private Function unirPdfs(archivos As List(Of String), resultado As String) As Boolean

        Try
            ' Disposing the output document at the end of the Using block finishes and closes the
            ' merged file.
            Using escritorPdf As New PdfDocument(New PdfWriter(resultado))
                Dim merger As New PdfMerger(escritorPdf)
                For Each ruta In archivos
                    Try
                        Using lectorPdf As New PdfDocument(New PdfReader(ruta))
                            ' Appends every page, from 1 to the page count, of each source in list
                            ' order.
                            merger.Merge(lectorPdf, 1, lectorPdf.GetNumberOfPages())
                        End Using
                    Catch
                        ' Se omite el documento que no se pueda abrir.
                    End Try
                Next
            End Using
            ' True even when some sources were skipped; only a failure of the output file itself
            ' gives False.
            Return True
        Catch
            Try
                ' Removes a partial output; a failed delete is ignored so the function still
                ' returns False.
                If File.Exists(resultado) Then File.Delete(resultado)
            Catch
            End Try
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Missing columns and NULLs both give "", so optional listing columns never throw.
    ''' </summary>
    Private Function texto(ByVal r As DataRow, columna As String) As String
        If r.Table.Columns.Contains(columna) AndAlso Not IsDBNull(r.Item(columna)) Then
            Return r.Item(columna).ToString.Trim
        End If
        Return ""
    End Function

    Private Function textoFecha(f As String) As String
        Dim d As Date
        ' Parsed with the current culture; text that does not parse is used unchanged in the
        ' folder name.
        If Date.TryParse(f, d) Then
            Return d.ToString("dd-MM-yyyy")
        End If
        Return f
    End Function

    Private Function limpiarNombre(nombre As String) As String
        For Each c In Path.GetInvalidFileNameChars()
            ' Each character invalid in a file name becomes "-", e.g. "F:12  Pérez." turns into
            ' "F-12  Pérez." before the next step.
            nombre = nombre.Replace(c, "-"c)
        Next
        ' Collapses runs of whitespace and drops trailing dots, so the example above ends as "F-12
        ' Pérez".
        nombre = Regex.Replace(nombre, "\s+", " ").Trim().TrimEnd("."c)
        ' Capped at 120 characters to leave room for the folder path and any " (n)" suffix.
        If nombre.Length > 120 Then nombre = nombre.Substring(0, 120).Trim()
        ' A name emptied by cleaning falls back to "factura".
        Return If(nombre <> "", nombre, "factura")
    End Function

    Private Function archivoUnico(ruta As String) As String
        If Not File.Exists(ruta) Then Return ruta
        Dim carpeta As String = Path.GetDirectoryName(ruta)
        Dim nombre As String = Path.GetFileNameWithoutExtension(ruta)
        Dim i As Integer = 2
        ' Counts up from 2: if "x.pdf" and "x (2).pdf" exist, the result is "x (3).pdf".
        While File.Exists(Path.Combine(carpeta, nombre & " (" & i & ").pdf"))
            i += 1
        End While
        Return Path.Combine(carpeta, nombre & " (" & i & ").pdf")
    End Function

    Private Function carpetaUnica(ruta As String) As String
        If Not Directory.Exists(ruta) Then Return ruta
        Dim i As Integer = 2
        ' Same numbering as archivoUnico, appended to the whole folder path.
        While Directory.Exists(ruta & " (" & i & ")")
            i += 1
        End While
        Return ruta & " (" & i & ")"
    End Function

    ''' <summary>
    ''' One invoice per journal entry, built by facturasDistintas; IdOrigen 0 means no source
    ''' invoice.
    ''' </summary>
    Private Class FacturaLibro
        Public IdAsiento As Integer
        Public Fecha As Date
        Public Documento As String
        Public Sujeto As String
        Public Cif As String
        Public IdOrigen As Integer
    End Class

#End Region

End Module


''' <summary>
''' Report type for the general journal; the constructor passes its .rpt file name to the base
''' class.
''' </summary>
Public Class rptLibroDiario
    Inherits ReportDocument

    Public Sub New()
        MyBase.New("rptLibroDiario.rpt")
    End Sub

End Class

''' <summary>
''' Empty component marked ToolboxItem(False) so it does not show in the designer toolbox.
''' </summary>
<System.ComponentModel.ToolboxItem(False)>
Public Class CachedrptLibroDiario
    Inherits System.ComponentModel.Component
End Class


''' <summary>
''' Same pattern as rptLibroDiario, for the capital goods book.
''' </summary>
Public Class rptLibroBienesInversion
    Inherits ReportDocument

    Public Sub New()
        MyBase.New("rptLibroBienesInversion.rpt")
    End Sub

End Class

<System.ComponentModel.ToolboxItem(False)>
Public Class CachedrptLibroBienesInversion
    Inherits System.ComponentModel.Component
End Class


''' <summary>
''' Same pattern, for the expense book.
''' </summary>
Public Class rptLibroGastos
    Inherits ReportDocument

    Public Sub New()
        MyBase.New("rptLibroGastos.rpt")
    End Sub

End Class

<System.ComponentModel.ToolboxItem(False)>
Public Class CachedrptLibroGastos
    Inherits System.ComponentModel.Component
End Class


''' <summary>
''' Same pattern, for the income book.
''' </summary>
Public Class rptLibroIngresos
    Inherits ReportDocument

    Public Sub New()
        MyBase.New("rptLibroIngresos.rpt")
    End Sub

End Class

<System.ComponentModel.ToolboxItem(False)>
Public Class CachedrptLibroIngresos
    Inherits System.ComponentModel.Component
End Class


''' <summary>
''' Same pattern, for the received invoices book; the type and file names are used as they stand.
''' </summary>
Public Class rptLibroFacturaRebidas
    Inherits ReportDocument

    Public Sub New()
        MyBase.New("rptLibroFacturaRebidas.rpt")
    End Sub

End Class

<System.ComponentModel.ToolboxItem(False)>
Public Class CachedrptLibroFacturaRebidas
    Inherits System.ComponentModel.Component
End Class


''' <summary>
''' Same pattern, for the issued invoices book.
''' </summary>
Public Class rptLibroFacturaEmitidas
    Inherits ReportDocument

    Public Sub New()
        MyBase.New("rptLibroFacturaEmitidas.rpt")
    End Sub

End Class

''' <summary>
''' Like the other Cached classes, an empty component hidden from the toolbox.
''' </summary>
<System.ComponentModel.ToolboxItem(False)>
Public Class CachedrptLibroFacturaEmitidas
    Inherits System.ComponentModel.Component
End Class
