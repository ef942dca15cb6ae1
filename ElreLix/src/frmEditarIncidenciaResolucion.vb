''' <summary>
''' Shows one accounting entry flagged with an incidence, lists its note thread, and lets the user
''' attach files and record a resolution. cargarIncidencia must run after lbIdApunte holds the entry
''' id, because it fills lbIncidencia and lbIdActividad, which btnAceptar_Click later reads to name
''' the files. Files gathered through the dialog or by drag-and-drop go into lvListado, with a
''' sequence number in column 0 and the path in column 1. On accept, each file is published to the
''' "buzon" mailbox, and the names plus the solution text and user are written to solucionIncidencia
''' before dispatch is notified.
''' </summary>
Public Class frmEditarIncidenciaResolucion


    Friend Sub cargarIncidencia()
        dgvNota.Rows.Clear()

        ' The entry is looked up by the number in lbIdApunte (Val gives 0 for non-numeric text),
        ' and the first returned row is used, so at least one must exist.
        Dim registro As DataRow = consultar("SELECT cont_apuntes.id, cont_asientos.fecha, CONCAT('(',cont_subcuentas.subcuenta,') ',cont_subcuentas.concepto) cuenta, cont_apuntes.concepto, cont_apuntes.importe, cont_apuntes.notasIncidencia, cont_apuntes.incidencia, cont_apuntes.solucionIncidencia, cont_asientos.idactividad FROM cont_apuntes JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_apuntes.id=" & Val(lbIdApunte.Text) & "", bdEmpresaServer).Rows(0)

        lbFecha.Text = registro("fecha")
        lbCuenta.Text = registro("cuenta")
        lbConcepto.Text = registro("concepto")

        Dim tipoIncidencia As String = registro("incidencia")
        lbIncidencia.Text = tipoIncidencia

        ' Only these two kinds are handled; any other value leaves lbImporte and the label colours
        ' unchanged. For collections the stored amount is negated, so -150 shows as 150.
        Select Case tipoIncidencia
            Case "cobro_factura"
                lbCuenta.ForeColor = Color.ForestGreen
                lbConcepto.ForeColor = Color.ForestGreen
                lbImporte.ForeColor = Color.ForestGreen
                lbImporte.Text = FormatNumber(-registro("importe"))
            Case "pago_factura"
                lbCuenta.ForeColor = Color.Red
                lbConcepto.ForeColor = Color.Red
                lbImporte.ForeColor = Color.Red
                lbImporte.Text = FormatNumber(registro("importe"))
        End Select

        lbIdActividad.Text = registro("idactividad")

        'recupero las notas y las cargamos
        Dim notas As String = registro("notasIncidencia").ToString
        ' Notes are separated by "#", and each note is "text|user". An empty notes field still
        ' splits into one element and gives one blank row.
        Dim arrayNota() As String = notas.Split("#")
        For j As Integer = 0 To arrayNota.Length - 1
            With dgvNota
                ' indexFila always equals j here because the grid was cleared at the start, which
                ' is why the cells below can be addressed with j.
                Dim indexFila As Integer = .Rows.Count
                .Rows.Add()

                'separo la nota por barra vertical |
                Dim arrayInfoNota() As String = arrayNota(j).Split("|")

                'cargo la columna nota
                'si es la respuesta de una nota la pongo con sangría
                If arrayInfoNota(0).Trim.StartsWith("Re:") Then
                    ' Replies, meaning notes starting with "Re:", are shown in blue and indented
                    ' by two spaces.
                    .Rows(indexFila).DefaultCellStyle.ForeColor = Color.Blue
                    .Rows(j).Cells(0).Value = "  " & arrayInfoNota(0)
                Else
                    .Rows(j).Cells(0).Value = arrayInfoNota(0)
                End If

                'cargo la columna del usuario
                If arrayInfoNota.Length > 1 Then
                    ' The user column is filled only when the note had a "|" part.
                    .Rows(j).Cells(1).Value = arrayInfoNota(1)
                End If
            End With
        Next
        ' The last row, the final note, is bolded and scrolled into view; the split always yields
        ' at least one row, so the index is never negative.
        dgvNota.Rows(dgvNota.Rows.Count - 1).Cells(0).Style.Font = New System.Drawing.Font(dgvNota.Font, Drawing.FontStyle.Bold)
        dgvNota.FirstDisplayedScrollingRowIndex = dgvNota.RowCount - 1


    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        With ofdBuscar
            .Title = "Seleccionar la documentación a cargar"
            .FileName = ""
            .ShowDialog()

            ' FileName was cleared before the dialog opened, so an empty value here means nothing
            ' was chosen.
            If .FileName <> "" Then
                Dim indice As Integer = lvListado.Items.Count

                Dim carpeta As String = System.IO.Path.GetDirectoryName(ofdBuscar.FileName)

                For Each archivo As String In ofdBuscar.FileNames
                    ' Numbering continues from the current item count, so new files are appended
                    ' after those already listed.
                    lvListado.Items.Add(indice)
                    lvListado.Items.Item(indice).SubItems.Add(archivo)
                    indice = indice + 1
                Next
            End If
        End With
    End Sub

    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown 'para borrar los elem. del listview
        If lvListado.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Select Case e.KeyCode
            Case Keys.Delete
                ' Only the first selected item is removed per Delete press.
                Dim indice As Integer = lvListado.SelectedIndices(0)
                lvListado.Items.RemoveAt(indice)
        End Select
    End Sub

    Private Sub lvListado_DragEnter(sender As Object, e As DragEventArgs) Handles lvListado.DragEnter

        ' The copy effect is set only for file drops; without it the drop is refused and DragDrop
        ' does not fire.
        If e.Data.GetDataPresent(DataFormats.FileDrop) = True Then
            e.Effect = DragDropEffects.Copy  'engancho el cursor como si fuese a copiar el archivo
        End If
    End Sub

    Private Sub lvListado_DragDrop(sender As Object, e As DragEventArgs) Handles lvListado.DragDrop
        Dim tempPath As String() = e.Data.GetData(DataFormats.FileDrop) 'obtengo un array con los archivos arrastrados

        Dim indice As Integer = lvListado.Items.Count  'indice para numerar los items del listview por su primera columna

        For i As Integer = 0 To tempPath.Count - 1
            lvListado.Items.Add(indice)
            lvListado.Items.Item(indice).SubItems.Add(tempPath(i))  'en esta línea cargo el listview con la ruta
            indice = indice + 1
        Next

    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click

        'publico en el buzón de despacho el archivo
        frmProgreso.Show()
        Dim totalElementos As Integer = lvListado.Items.Count  'contador de archivos

        frmProgreso.pbProceso.Maximum = totalElementos

        Dim listaArchivos As String = ""
        Dim tipoIncidencia As String = ""
        Select Case lbIncidencia.Text
            Case "cobro_factura"
                tipoIncidencia = "IncidenciaIng"
            Case "pago_factura"
                tipoIncidencia = "IncidenciaGst"
        End Select

        ' One timestamp code, with separators removed from formatoFechaHoraDb, is shared by every
        ' file published in this acceptance.
        Dim codigo As String = formatoFechaHoraDb(Date.Now).Replace("-", "").Replace(":", "").Replace(" ", "").Replace(",", "")

        For i As Integer = 0 To totalElementos - 1  'recorro el listview para publicar los archivos para su procesado
            Dim pathOrigen As String = lvListado.Items(i).SubItems(1).Text  'el path Origen es la columna 2
            Dim extension As String = System.IO.Path.GetExtension(pathOrigen)
            extension = extension.ToLower
            Dim nombreArchivo As String

            'si es jpg o png lo convierto a pdf
            If extension = ".jpg" OrElse extension = ".png" Then

                ' Images are replaced by a PDF, and the extension is read again from the returned
                ' path.
                pathOrigen = convertirImagenPdf(pathOrigen)
                extension = System.IO.Path.GetExtension(pathOrigen)

            End If

            ' Example: user "ana", code "K", file "my_doc-1 a.PDF", activity 7 and a collection
            ' give "IncidenciaIng_anaPCKmydoc1a_7.pdf" once the steps below run. Underscores are
            ' stripped so the only ones left are the separators added here.
            nombreArchivo = frmPrincipal.lbUsuario.Text & "PC" & codigo & System.IO.Path.GetFileName(pathOrigen).Replace("_", "").Replace("-", "")
            nombreArchivo = nombreArchivo.Replace(" ", "")
            nombreArchivo = nombreArchivo.Replace("#", "")
            nombreArchivo = nombreArchivo.Replace(",", "")


            nombreArchivo = System.IO.Path.GetFileNameWithoutExtension(nombreArchivo) & "_" & lbIdActividad.Text & extension
            'antepongo el tipo de incidencia al nombre del archivo
            Dim pathCorrecto As String = tipoIncidencia.Replace(" ", "") & "_" & nombreArchivo

            ' The first failed publish closes the progress form and leaves without updating the
            ' database; files already published stay in the mailbox.
            If publicarDocumentacion(pathOrigen, IDEMPRESAACTIVA, "buzon", pathCorrecto) = False Then
                frmProgreso.Close()
                Exit Sub
            Else
                If listaArchivos <> "" Then listaArchivos &= ","
                listaArchivos &= pathCorrecto
            End If
            frmProgreso.progreso(i)

        Next
        ' The stored value has the form "file1,file2$solution|user"; with no files it starts
        ' directly with "$".
        listaArchivos &= "$" 'concateno el caracter especial y después la solución
        listaArchivos &= txtSolucion.Text
        listaArchivos &= "|" & RWUSUARIOACTIVO.Item("nombre")

        ' Backslashes and single quotes are doubled so the text stays inside the SQL string
        ' literal.
        execSql("UPDATE cont_apuntes SET solucionIncidencia='" & listaArchivos.Replace("\", "\\").Replace("'", "''") & "' WHERE id=" & Val(lbIdApunte.Text) & "", bdEmpresaServer)

        notificarDespacho("Incidencias resueltas")

        frmProgreso.Close()
        Me.Dispose()

    End Sub

    Private Sub frmEditarIncidenciaResolucion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dgvNota.ClearSelection()
        dgvNota.CurrentCell = Nothing
    End Sub

    Private Sub frmEditarIncidenciaResolucion_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' The form is disposed on closing so that a later use builds a fresh instance.
        Me.Dispose()
    End Sub
End Class
