' Lists the files in a company's remote "archivo" or "buzon" folder over SFTP and lets the user
' open, download or delete the selected entries. cargarBuzon fills lvInterprete with a blank first
' column, then the date, then the name. Every other action reads the name back from subitem 2 and
' builds a path from IDEMPRESAACTIVA and the folder picked in txtOrigen. Opening and downloading
' use the HTTP base stored in RWCONTROL("webservice"), and deletion goes through
' eliminarArchivosServidor. Changing txtOrigen reloads the list, and so does finishing a deletion.
Imports System.IO
Imports System.Net
Imports System.Threading

Public Class frmArchivo
    Dim wc As System.Net.WebClient
    ''' <summary>
    ''' Takes the host from RWCONTROL and the user and password from the first row of the control
    ''' table, so an empty table throws before anything connects; the folder is "archivo" unless
    ''' txtOrigen reads exactly "Buzón".
    ''' </summary>
    Friend Sub cargarBuzon()
        Dim filaControl As DataRow = consultar("SELECT * FROM control").Rows(0)
        Dim servidor As String = RWCONTROL.Item("servidor")
        Dim usuario As String = filaControl.Item("usuarioservidor")
        Dim carpetaServidor As String = "httpdocs/archivo/emp_" & IDEMPRESAACTIVA & "/archivo"
        If txtOrigen.Text = "Buzón" Then
            carpetaServidor = "httpdocs/archivo/emp_" & IDEMPRESAACTIVA & "/buzon"
        End If
        If usuario = "usuario_ejemplo" Then
            usuario = "usuario_ejemplo_principal"
        End If
        Dim password As String = filaControl.Item("contrasenaservidor")

        ' The list is cleared before connecting, so a failed connection leaves it empty instead of
        ' showing the previous folder.
        lvInterprete.Items.Clear()
        Using conn As New Renci.SshNet.SftpClient(servidor, 22, usuario, password)

        Try
            conn.Connect()
            ' i tracks the index of the next added item, because the skipped "." and ".." entries
            ' are not added; a listing of ".", "..", "a.pdf" puts a.pdf at index 0.
            Dim i As Int32 = 0
            For Each archivoRemoto In conn.ListDirectory(carpetaServidor)
                If archivoRemoto.Name = "." Or archivoRemoto.Name = ".." Then
                Else
                    ' The empty text leaves column 0 blank, so the date lands in subitem 1 and the
                    ' name in subitem 2, which the open, download and delete code read.
                    lvInterprete.Items.Add("")

                    lvInterprete.Items.Item(i).SubItems.Add(archivoRemoto.LastWriteTime.ToShortDateString)
                    lvInterprete.Items.Item(i).SubItems.Add(archivoRemoto.Name)
                    i = i + 1
                End If

            Next
            conn.Disconnect()
        Catch ex As Exception
            ' Any connect or listing error is only shown in a message box, and items added before
            ' the failure stay in the list.
            MsgBox(ex.Message)
        End Try
        End Using
    End Sub
    Private Sub lvInterprete_DoubleClick(sender As Object, e As EventArgs) Handles lvInterprete.DoubleClick
        If lvInterprete.SelectedItems.Count = 0 Then Exit Sub
        Dim tp As String = "archivo"
        If txtOrigen.Text = "Buzón" Then tp = "buzon"
        Dim index As Int32 = lvInterprete.SelectedIndices.Item(0)

        ' Only the first selected item is opened, as the web service base followed by
        ' /archivo/emp_<id>/<archivo or buzon>/<name>.
        Dim dir As String = "/archivo/emp_" & IDEMPRESAACTIVA & "/" & tp & "/" & lvInterprete.Items.Item(index).SubItems.Item(2).Text

        AbrirConShell(RWCONTROL.Item("webservice") & dir)
        Exit Sub


    End Sub

    Private Sub txtOrigen_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtOrigen.SelectedIndexChanged
        cargarBuzon()
    End Sub
    ''' <summary>
    ''' Returns basePath if no file exists there; otherwise it tries " (1)", " (2)" and so on before
    ''' the extension, so with informe.pdf and informe (1).pdf present it returns informe (2).pdf.
    ''' </summary>
    Private Function GetUniquePath(basePath As String) As String
        If Not File.Exists(basePath) Then Return basePath
        Dim dir = Path.GetDirectoryName(basePath)
        Dim nm = Path.GetFileNameWithoutExtension(basePath)
        Dim ex = Path.GetExtension(basePath)
        Dim i As Integer = 1
        Dim candidate As String
        Do
            candidate = Path.Combine(dir, $"{nm} ({i}){ex}")
            i += 1
        Loop While File.Exists(candidate)
        Return candidate
    End Function

    Private Sub lvInterprete_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvInterprete.SelectedIndexChanged

    End Sub

    Private Async Sub DescargarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DescargarToolStripMenuItem.Click
        If lvInterprete.SelectedItems.Count = 0 Then Exit Sub
        Dim destinoCarpeta As String = Nothing
        Using dlg As New FolderBrowserDialog()
            Dim startFolder = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "Downloads")
            If Not IO.Directory.Exists(startFolder) Then startFolder = Application.StartupPath
            dlg.SelectedPath = startFolder
            dlg.Description = "Elige la carpeta donde guardar los archivos"
            ' Cancelling the folder dialog stops before any download starts.
            If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
            destinoCarpeta = dlg.SelectedPath
        End Using
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

        ' The selection is copied into a list so that later selection changes during the awaits
        ' don't alter the loop.
        Dim items = lvInterprete.SelectedItems.Cast(Of ListViewItem).ToList()
        Dim total = items.Count
        Dim okCount = 0
        Dim actual = 0
        Dim tp As String = "archivo"
        If txtOrigen.Text = "Buzón" Then tp = "buzon"

        For Each item In items
            actual += 1
            Dim nombre As String = item.SubItems(2).Text
            Dim url As String = $"{RWCONTROL.Item("webservice")}/archivo/emp_{IDEMPRESAACTIVA}/{tp}/{nombre}"
            Dim destinoRuta As String = Path.Combine(destinoCarpeta, nombre)
            Directory.CreateDirectory(Path.GetDirectoryName(destinoRuta))
            destinoRuta = GetUniquePath(destinoRuta)

            ' Each file gets its own WebClient and is awaited before the next one begins, so
            ' downloads run one at a time.
            Using wc As New Net.WebClient()
                wc.Headers(Net.HttpRequestHeader.UserAgent) = "VBNet-Downloader/1.0"
                AddHandler wc.DownloadProgressChanged,
                    Sub(s, ev)
                        ' The title update is posted with BeginInvoke so it runs on the UI thread,
                        ' and it shows the position, such as [2/5], with the percentage.
                        BeginInvoke(Sub()
                                        Me.Text = $"Descargando [{actual}/{total}] {nombre}... {ev.ProgressPercentage}%"
                                    End Sub)
                    End Sub

                Try
                    Await wc.DownloadFileTaskAsync(New Uri(url), destinoRuta)
                    okCount += 1
                Catch ex As Exception
                    ' A failed file shows its own error and the loop goes on; okCount counts only
                    ' successes, so the summary can read 3 of 5.
                    BeginInvoke(Sub()
                                    MessageBox.Show($"Error al descargar {nombre}:{Environment.NewLine}{ex.Message}",
                                                    "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Sub)
                End Try
            End Using
        Next

        BeginInvoke(Sub()
                        Me.Text = "Descarga finalizada"
                        MessageBox.Show($"Se descargaron {okCount} de {total} archivo(s) en:{Environment.NewLine}{destinoCarpeta}",
                                        "Descarga", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Sub)


    End Sub

    ''' <summary>
    ''' The Delete key runs the same deletion path as the context menu.
    ''' </summary>
    Private Async Sub lvInterprete_KeyDown(sender As Object, e As KeyEventArgs) Handles lvInterprete.KeyDown
        If lvInterprete.SelectedItems.Count = 0 Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Delete
                e.Handled = True
                Await eliminarSeleccionados()
        End Select
    End Sub

    Private Async Sub EliminarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EliminarToolStripMenuItem.Click
        Await eliminarSeleccionados()
    End Sub

    Private Async Function eliminarSeleccionados() As Task
        If lvInterprete.SelectedItems.Count = 0 Then Exit Function

        Dim items = lvInterprete.SelectedItems.Cast(Of ListViewItem).ToList()
        Dim total = items.Count
        ' Deletion goes ahead only when the answer is Yes.
        If MsgBox($"¿Seguro que desea eliminar {total} documento(s)?", vbQuestion Or vbYesNo, "Aviso") <> MsgBoxResult.Yes Then Exit Function

        Dim ok = 0, fail = 0, proc = 0
        ' The origin and the names are read here on the UI thread, so the background loop never
        ' reads controls; note that in that loop any origin other than "Archivo" selects the buzon
        ' folder.
        Dim origen As String = txtOrigen.Text
        Dim nombres = items.ToDictionary(Function(x) x, Function(x) x.SubItems(2).Text)

        ' Files are deleted one after another on a thread-pool thread, with counters raised
        ' through Interlocked and UI changes posted with BeginInvoke.
        Await Task.Run(Sub()
                           For Each it In items
                               Dim nombre = nombres(it)
                               Interlocked.Increment(proc)

                               Dim dir = If(origen = "Archivo", $"emp_{IDEMPRESAACTIVA}/archivo/{nombre}",
                                           $"emp_{IDEMPRESAACTIVA}/buzon/{nombre}")

                               Me.BeginInvoke(Sub() Me.Text = $"Eliminando [{proc}/{total}] {nombre}...")

                               Try
                                   eliminarArchivosServidor(dir)

                                   Interlocked.Increment(ok)
                                   ' An item leaves the list only when its deletion succeeds;
                                   ' items that fail stay in the list and raise fail.
                                   Me.BeginInvoke(Sub() lvInterprete.Items.Remove(it))
                               Catch
                                   Interlocked.Increment(fail)
                               End Try
                           Next
                       End Sub)

        ' After the await, execution is back on the UI thread, so the title is set directly, and
        ' cargarBuzon then reloads the folder from the server.
        Me.Text = "Eliminación finalizada"

        cargarBuzon()

        ' The failure count is added to the message only when it is above zero.
        MessageBox.Show($"Se eliminaron {ok} de {total} documento(s).{If(fail > 0, $"{Environment.NewLine}Fallidos: {fail}.", "")}", "Eliminación", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Function

End Class
