' Lets the user replace a rejected document with new files and send them to the company's "buzon"
' area. The form loads a row from cont_rechazoDocumento by the id in lbIdRechazo, fills lvListado
' with files added by drag and drop or a file dialog, and records the chosen document type in
' tipoDocumentacion. btnAceptar publishes each file, turning images into PDF and splitting long
' PDFs or payroll PDFs into single pages. Once the loop finishes, it removes the incident row and
' its server file; btnEliminar removes them without uploading.
Imports System.IO
Imports System.Net.Http
Imports iText.Kernel.Pdf

Public Class frmIncidenciaRechazoDocumento
    ''' <summary>
    ''' Text of the selected type button, such as "Gastos". While it is still Nothing it equals ""
    ''' in VB, so btnAceptar refuses to run until a type is chosen or cargarIncidencia sets one.
    ''' </summary>
    Private tipoDocumentacion As String
    Private Sub lvListado_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvListado.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If

    End Sub
    ''' <summary>
    ''' Column 0 holds a running index and subitem 1 holds the full path, which btnAceptar reads.
    ''' </summary>
    Private Sub lvListado_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvListado.DragDrop
        Dim Fichero() As String
        Dim i As Integer
        Dim c As Integer
        Fichero = e.Data.GetData(DataFormats.FileDrop)
        ' Numbering starts at the current count, so each new row is appended at index i and
        ' Items(i) addresses the row just added.
        i = lvListado.Items.Count
        For c = 0 To Fichero.Count - 1
            lvListado.Items.Add(CStr(i))
            lvListado.Items(i).SubItems.Add(Fichero(c))
            i = i + 1
        Next
    End Sub
    ''' <summary>
    ''' Binds the activity list and preselects the first row whose "principal" column is true. If no
    ''' row qualifies, the control keeps its default selection.
    ''' </summary>
    Friend Sub cargarActividades()
        Dim t As DataTable
        Dim i As Integer
        t = modFunciones_comunes.cargarActividades(False)

        txtActividad.DataSource = t
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        For i = 0 To t.Rows.Count - 1
            If t.Rows(i).Item("principal") Then
                txtActividad.SelectedValue = t.Rows(i).Item("id")
                Exit Sub
            End If
        Next

    End Sub
    ''' <summary>
    ''' Buttons are created only when the user has accounting permission, so without it no type can
    ''' be clicked. Each is placed 129 pixels after the previous one, at x = 3, 132, 261 and 390.
    ''' </summary>
    Friend Sub cargarTiposDocumentacion()
        Dim xPosY As Integer = 3
        Dim boton As Button


        If RWUSUARIOACTIVO!permisoContabilidad <> 0 Then
            boton = New Button
            boton.Size = New Size(120, 25)
            boton.Location = New Point(xPosY, 3)
            boton.BackColor = System.Drawing.SystemColors.Control
            boton.ForeColor = Color.Green
            boton.Text = "Ingresos"
            AddHandler boton.Click, AddressOf clicTipoDocumentacion
            pnTipoDocumentacion.Controls.Add(boton)

            xPosY = xPosY + 129
            boton = New Button
            boton.Size = New Size(120, 25)
            boton.Location = New Point(xPosY, 3)
            boton.BackColor = System.Drawing.SystemColors.Control
            boton.ForeColor = Color.Orange
            boton.Text = "Gastos"
            AddHandler boton.Click, AddressOf clicTipoDocumentacion
            pnTipoDocumentacion.Controls.Add(boton)

            xPosY = xPosY + 129
            boton = New Button
            boton.Size = New Size(120, 25)
            boton.Location = New Point(xPosY, 3)
            boton.BackColor = System.Drawing.SystemColors.Control
            boton.ForeColor = Color.Fuchsia
            boton.Text = "Nominas"
            AddHandler boton.Click, AddressOf clicTipoDocumentacion
            pnTipoDocumentacion.Controls.Add(boton)

            xPosY = xPosY + 129
            boton = New Button
            boton.Size = New Size(120, 25)
            boton.Location = New Point(xPosY, 3)
            boton.BackColor = System.Drawing.SystemColors.Control
            boton.ForeColor = Color.Blue
            boton.Text = "Extrato banco"
            AddHandler boton.Click, AddressOf clicTipoDocumentacion
            pnTipoDocumentacion.Controls.Add(boton)

            xPosY = xPosY + 129
        End If

    End Sub
    ''' <summary>
    ''' Moves the pnSelecControl highlight behind the clicked button. Left = b.Left - 3 gives 0,
    ''' 129, 258 or 387, the same offsets cargarIncidencia uses for the first two buttons.
    ''' </summary>
    Private Sub clicTipoDocumentacion(sender As Object, e As EventArgs)
        Dim b As Button
        Dim c As Control
        b = sender
        c = pnSelecControl
        c.Visible = True
        c.Left = b.Left - 3
        c.SendToBack()


        tipoDocumentacion = b.Text
    End Sub
    ''' <summary>
    ''' Requires lbIdRechazo to hold the incident id first. Val turns non-numeric text into 0, and
    ''' if no row matches, Rows(0) throws.
    ''' </summary>
    Friend Sub cargarIncidencia()
        Dim t As DataTable
        Dim c As Control
        Dim sql As String
        sql = "SELECT * FROM cont_rechazoDocumento WHERE id=" & CLng(Val(lbIdRechazo.Text)) & ""
        t = consultar(sql, bdEmpresaServer)
        With t.Rows(0)
            lbFecha.Text = !fecha
            lbAnotaciones.Text = !motivo
            lbNombreArchivo.Text = !nombreArchivo

            ' Only the two invoice destinations preselect a type, as Ingresos at 0 or Gastos at
            ' 129. Any other value leaves the type for the user to pick.
            Select Case CStr(!destino)
                Case = "rechazo_factexpedida"
                    c = pnSelecControl
                    c.Visible = True
                    c.Left = 0
                    c.SendToBack()
                    tipoDocumentacion = "Ingresos"
                Case = "rechazo_factrecibida"
                    c = pnSelecControl
                    c.Visible = True
                    c.Left = 129
                    c.SendToBack()
                    tipoDocumentacion = "Gastos"
            End Select

        End With

    End Sub
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim i As Integer
        Dim s As String

        If lvListado.Items.Count = 0 Then
            MsgBox("No hay ninguna documentacion cargada", vbInformation, "Aviso")
            Exit Sub
        End If
        If tipoDocumentacion = "" Then
            MsgBox("Seleccione el tipo de documentación, antes de cargarla", vbInformation, "Aviso")
            Exit Sub
        End If
        frmProgreso.Show()

        i = lvListado.Items.Count
        frmProgreso.pbProceso.Maximum = i

        ' "Extrato banco" becomes "Extratobanco", so the type prefix in upload names has no
        ' spaces.
        s = tipoDocumentacion.Replace(" ", "")

        ' Keeps only the digits and other characters of the timestamp, for use inside file names.
        Dim fecha_str As String = formatoFechaHoraDb(Date.Now).Replace("-", "").Replace(":", "").Replace(" ", "")
        For c = 0 To i - 1

            Dim fichero = lvListado.Items(c).SubItems(1).Text

            '-----------------------------------------------------
            Dim Extension As String = System.IO.Path.GetExtension(fichero)
            Extension = Extension.ToLower

            Dim usr As String = frmPrincipal.lbUsuario.Text
            Select Case Extension
                ' The image is replaced by the converted file. Extension is re-read so the upload
                ' name matches the new file.
                Case ".jpg", ".jpeg", ".png"
                    fichero = convertirImagenPdf(fichero)
                    Extension = System.IO.Path.GetExtension(fichero)
                ' CSV files, and any extension not listed, are uploaded whole and unchanged.
                Case ".csv"
                Case ".pdf"
                    Using p As New PdfReader(fichero)
                        Using d As New PdfDocument(p)
                            Dim numPages As Integer = d.GetNumberOfPages()
                            ' Payroll PDFs are always split. Other PDFs are split only above 5
                            ' pages, so a 6-page PDF produces six uploads.
                            If numPages > 5 OrElse tipoDocumentacion = "Nominas" Then
                                ' For "nomina-mes.pdf", fc is "nominames", and the page files are
                                ' expected as "nominames-1.pdf", "nominames-2.pdf" and so on
                                ' beside the original.
                                Dim fc As String = System.IO.Path.GetFileNameWithoutExtension(fichero).Replace("-", "")
                                SepararPaginas(fichero, System.IO.Path.GetDirectoryName(fichero), fc)
                                For np = 1 To numPages
                                    Dim f = System.IO.Path.GetDirectoryName(fichero) & "\" & fc & "-" & np & ".pdf"
                                    ' With type Nominas, user "user1" and activity 7, page 2 is
                                    ' published as "Nominas_user1PC" + fecha_str +
                                    ' "nominames2_7.pdf". Spaces, "#" and "," are removed from the
                                    ' whole name, including the user part.
                                    Dim usr1 = s & "_" & usr & "PC" & fecha_str & fc.Replace("_", "").Replace("-", "")
                                    usr1 = usr1.Replace(" ", "")
                                    usr1 = usr1.Replace("#", "")
                                    usr1 = usr1.Replace(",", "")
                                    usr1 = usr1 & np
                                    usr1 = usr1 & "_" & txtActividad.SelectedValue
                                    usr1 = usr1 & ".pdf"
                                    publicarDocumentacion(f, IDEMPRESAACTIVA, "buzon", usr1)
                                    ' Each temporary page file is deleted right after it is
                                    ' published. The original PDF is left in place.
                                    IO.File.Delete(f)
                                Next
                                ' Skips the whole-file upload below. The Using blocks still
                                ' dispose the reader and document before the next file.
                                Continue For
                            End If
                        End Using
                    End Using
            End Select
            ' For "fac_01-a.pdf", type Gastos and activity 7, this yields "Gastos_user1PC" +
            ' fecha_str + "fac01a_7.pdf". Underscores and dashes are stripped from the file name
            ' first, so the only underscores come from the type and activity separators.
            Dim usr2 = usr & "PC" & fecha_str & System.IO.Path.GetFileName(fichero).Replace("_", "").Replace("-", "")
            usr2 = usr2.Replace(" ", "")
            usr2 = usr2.Replace("#", "")
            usr2 = usr2.Replace(",", "")
            usr2 = System.IO.Path.GetFileNameWithoutExtension(usr2) & "_" & txtActividad.SelectedValue & Extension
            Dim f1 = s & "_" & usr2
            publicarDocumentacion(fichero, IDEMPRESAACTIVA, "buzon", f1)
            frmProgreso.progreso(c)
        Next
        notificarDespacho(tipoDocumentacion & " cargados")
        ' Runs after the loop, so the incident row and its server file are removed only once every
        ' listed file has been processed.
        execSql("DELETE FROM cont_rechazoDocumento WHERE id=" & CLng(Val(lbIdRechazo.Text)) & "", bdEmpresaServer)
        eliminarArchivosServidor("emp_" & IDEMPRESAACTIVA & "/archivo/" & lbNombreArchivo.Text)

        frmProgreso.Close()


        Me.Dispose()
    End Sub
    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        Dim i As Integer
        With ofdBuscar
            .Title = "Seleccionar la documentación a cargar"
            .FileName = ""
            .ShowDialog()
            ' A cancelled dialog leaves FileName empty. With multiple selection, FileNames gives
            ' every chosen path.
            If .FileName = "" Then Exit Sub
            i = lvListado.Items.Count
            Dim direc = System.IO.Path.GetDirectoryName(ofdBuscar.FileName)
            Dim fa As String
            For Each filename As String In ofdBuscar.FileNames
                fa = filename
                lvListado.Items.Add(CStr(i))
                lvListado.Items(i).SubItems.Add(fa)
                i = i + 1
            Next filename

        End With


    End Sub
    Private Sub btnVerDocumento_Click(sender As Object, e As EventArgs) Handles btnVerDocumento.Click
        Dim f As String
        ' Relative path of the rejected file. It is appended to a local base directory or to the
        ' web service address.
        f = "/archivo/emp_" & IDEMPRESAACTIVA & "/archivo/" & lbNombreArchivo.Text

        Select Case True
            Case PERMISO_CONEXION_LOCAL
                Dim di As String = My.Application.Info.DirectoryPath
                ' The application directory is used unless almacenamiento_archivos holds a
                ' non-null, non-empty path. Slashes are then turned into backslashes for the local
                ' file system.
                If Not IsDBNull(RWCONTROL!almacenamiento_archivos) Then

                    If RWCONTROL!almacenamiento_archivos <> "" Then
                        di = RWCONTROL!almacenamiento_archivos
                    End If
                End If
                AbrirConShell((di & f).Replace("/", "\"))
            Case PERMISO_CONEXION_REMOTA
                AbrirConShell(RWCONTROL!webservice & f)

        End Select
    End Sub
    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        'descartar la incidencia
        Select Case MsgBox("Seguro que desea descargar esta incidencia", vbYesNo + vbInformation, "Aviso")
            Case MsgBoxResult.Yes
                execSql("DELETE FROM cont_rechazoDocumento WHERE id=" & CLng(Val(lbIdRechazo.Text)) & "", bdEmpresaServer)
                eliminarArchivosServidor("emp_" & IDEMPRESAACTIVA & "/archivo/" & lbNombreArchivo.Text)
        End Select


        ' The form is disposed whether or not the user confirmed, so answering No also closes it.
        Me.Dispose()
    End Sub


End Class
