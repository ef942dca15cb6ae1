' Lists payroll PDFs from the company's remote "buzon" folder over SFTP, shows one page at a time
' as an image, and lets the user build a six-line payroll journal entry by clicking regions of
' that image, which modNominaInterprete reads as text. lvInterprete holds one row per pending
' document, and lvAsiento holds the entry lines, whose fixed order (net pay, withholding, gross,
' employer social security, pension plan, TC1) recalcularTc1, the mouse-up routing and
' eliminarApunte all depend on. calcularDescuadre keeps the debit, credit and imbalance labels
' current. gravarAsiento writes only when the imbalance label is empty, then publishes or moves
' the PDF and calls continuarSiguiente to load the next pending document. A horizontal crop is
' kept as a width ratio, stored in cont_nominas_ocr and reapplied to every page loaded.
Imports System.IO
Imports Renci.SshNet
Imports Renci.SshNet.Sftp

''' <summary>
''' Much of the shared state lives in label texts rather than fields: lbFila (current document row),
''' lbPagina (current page), lbId, lbIdSubCuenta, lbIdSujeto and lbSaldoDescuadre are read back by
''' several methods as their inputs.
''' </summary>
Public Class frmEditarNominaInterprete

    ''' <summary>
    ''' Row of empresa_actividades for the activity in txtActividad, refreshed by cargarRwActividad
    ''' whenever the selection is set from code here.
    ''' </summary>
    Friend rwActividad As DataRow
    ''' <summary>
    ''' Employees joined to their 'personal' subaccounts (see cargarSujetos); passed to
    ''' modNominaInterprete.interpretar, and reloaded before each document and after a 465 line is
    ''' accepted.
    ''' </summary>
    Dim tbSujetos As DataTable
    ''' <summary>
    ''' First row of cont_nominas_ocr, holding the stored region per field and the "recortar" ratio;
    ''' stays Nothing until cargarCoordenadas finds a row, and mapearImagenInterprete does nothing
    ''' while it is Nothing.
    ''' </summary>
    Dim rwCoordenadas As DataRow

    ''' <summary>
    ''' Picture box size captured at load, before redimensionar resizes the box.
    ''' </summary>
    Friend PBORIGEN_W, PBORIGEN_H As Decimal
    ''' <summary>
    ''' When non-zero, a click on the image uses this Y instead of the clicked one, so new regions
    ''' keep the same vertical position.
    ''' </summary>
    Friend interpretacionY As Integer = 0
    Friend interpretacionH As Integer = 0
    ''' <summary>
    ''' Last cursor position over the image; pbInterprete_Paint draws the blue crosshair here.
    ''' </summary>
    Dim mouseX As Integer = 0
    Dim mouseY As Integer = 0
    ''' <summary>
    ''' Marker panel that the arrow keys nudge and Delete removes in pbInterprete_KeyDown; ignored
    ''' while Nothing.
    ''' </summary>
    Friend pnMarcadorSeleccionado As Panel
    ''' <summary>
    ''' Switches all three picture box mouse handlers and the paint routine between crop mode and
    ''' interpretation mode.
    ''' </summary>
    Private activarRecorte As Boolean = False
    Private isDragging As Boolean = False
    ''' <summary>
    ''' Cut line X in picture box coordinates, not image pixels; pbInterprete_MouseUp scales it to
    ''' the bitmap.
    ''' </summary>
    Private cropX As Integer = 0
    ''' <summary>
    ''' Working bitmap that is shown and cropped; imagenOriginalCompleta keeps the uncropped page.
    ''' </summary>
    Private originalImage As Bitmap

    Private Sub frmEditarNominaInterprete_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The size is captured before redimensionar so it reflects the designer layout, not the
        ' resized one.
        PBORIGEN_W = pbInterprete.Width
        PBORIGEN_H = pbInterprete.Height
        redimensionar()
    End Sub
    ''' <summary>
    ''' Lays out the panels from the current form size, keeping the image group box at the 462:647
    ''' proportion. Example: a form height 100 above the subtracted constant gives a group box
    ''' height of 647+100=747 and a width of 747/647*462 ≈ 533; the picture box, page bar and
    ''' controls box are then placed relative to it.
    ''' </summary>
    Private Sub redimensionar()

        Dim dWidth = Me.Width - 1479
        Dim dHeight = Me.Height - 704

        Dim ANCHO_REFERENCIA As Double = 462
        Dim ALTO_REFERENCIA As Double = 647

        gbInterprete.Height = ALTO_REFERENCIA + dHeight
        ' The width follows the height so the page keeps its aspect ratio whatever the form's
        ' width is.
        gbInterprete.Width = gbInterprete.Height / ALTO_REFERENCIA * ANCHO_REFERENCIA


        pbInterprete.Width = gbInterprete.Width - 12
        ' The picture box fills the group box below its own top offset, with a small margin.
        pbInterprete.Height = gbInterprete.Height - (pbInterprete.Top + 3)

        pnPaginas.Left = pbInterprete.Left
        pnPaginas.Width = pbInterprete.Width
        ' The page navigation bar sits over the bottom edge of the picture box, and its info panel
        ' is right-aligned inside it.
        pnPaginas.Top = pbInterprete.Top + pbInterprete.Height - pnPaginas.Height

        pnPaginasInfo.Left = pnPaginas.Width - pnPaginasInfo.Width

        ' The controls box sits just right of the image box with the same height, and the crop
        ' button is pinned to its bottom.
        gbControlesInterprete.Left = gbInterprete.Left + gbInterprete.Width + 3
        gbControlesInterprete.Height = gbInterprete.Height
        btnRecortar.Top = gbControlesInterprete.Height - (btnRecortar.Height + 5)

        lvInterprete.Height = gbInterprete.Height - lvInterprete.Top + gbInterprete.Top
        btnAñadirDocumento.Top = lvInterprete.Top + 2
    End Sub
    ''' <summary>
    ''' Binds the activity combo and picks an activity: the given id when non-zero, otherwise the
    ''' first row flagged principal. If none is flagged, the selection is whatever the binding left,
    ''' and that value still goes to cargarRwActividad.
    ''' </summary>
    Friend Sub cargarActividades(idActividad As Integer)

        Dim tbActividades As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = tbActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"

        ' Setting SelectedValue here, before cargarRwActividad, is what makes rwActividad match
        ' the visible choice.
        If idActividad <> 0 Then
            txtActividad.SelectedValue = idActividad
        Else
            For f = 0 To tbActividades.Rows.Count - 1
                If CBool(tbActividades.Rows(f)("principal")) Then
                    txtActividad.SelectedValue = tbActividades.Rows(f)("id")
                    Exit For
                End If
            Next
        End If
        cargarRwActividad(txtActividad.SelectedValue)
    End Sub
    Private Sub cargarRwActividad(idActividad As Integer)
        ' Rows(0) requires the id to exist in empresa_actividades; an empty result raises an
        ' exception here.
        rwActividad = modConexionServer.consultar("SELECT * FROM empresa_actividades WHERE id=" & idActividad & "", bdComunServer).Rows(0)
    End Sub
    ''' <summary>
    ''' Fills lvInterprete from the remote buzon folder. Each accepted file adds a row: the item
    ''' text is empty (read back as lbId), subitem 1 is the last write date, subitem 2 is the file
    ''' name, and subitems 3 and 4 are empty. Rows are addressed by contador_nominas, so the list
    ''' must start empty, or the subitems land on earlier rows. After listing, the first document is
    ''' loaded and the entry is reset.
    ''' </summary>
    Friend Sub cargarBuzon()
        cargarSujetos()

        Dim rwDatosControl As DataRow = modConexionApp.consultar("SELECT * FROM control").Rows(0)
        ' The server name comes from the global RWCONTROL row, while the credentials come from the
        ' local control table read just above.
        Dim servidor As String = RWCONTROL.Item("servidor")
        Dim usuario As String = rwDatosControl("usuarioservidor")
        Dim carpeta As String = "httpdocs/archivo/emp_" & IDEMPRESAACTIVA & "/buzon"
        If usuario = "usuarioweb" Then usuario = "usuarioweb_org"
        Dim contrasena As String = rwDatosControl("contrasenaservidor")

        ' Using disposes the client even when Connect or ListDirectory throws; the Catch only
        ' shows the message, so whatever rows were added before the error remain.
        Using sftp As SftpClient = New SftpClient(servidor, 22, usuario, contrasena)

        Try
            sftp.Connect()

            Dim elementos As IEnumerable(Of SftpFile) = sftp.ListDirectory(carpeta)
            Dim contador_nominas As Integer = 0
            For Each entry As SftpFile In elementos

                ' Directory listings include the "." and ".." entries, which are not files.
                If entry.Name = "." Or entry.Name = ".." Then
                    Continue For
                End If
                ' Only names like "Nominas_<a>_<b>" qualify; Split always returns at least one
                ' element, so archivos(0) is always readable. Example: "Nominas_x_7.pdf" gives
                ' three parts and is listed; "Nominas_x.pdf" gives two and is skipped.
                Dim archivos() As String = entry.Name.Split("_")
                If archivos(0) = "Nominas" AndAlso archivos.Length >= 3 Then
                    lvInterprete.Items.Add("")
                    lvInterprete.Items(contador_nominas).SubItems.Add(entry.LastWriteTime.ToShortDateString)
                    lvInterprete.Items(contador_nominas).SubItems.Add(entry.Name)
                    lvInterprete.Items(contador_nominas).SubItems.Add("")
                    lvInterprete.Items(contador_nominas).SubItems.Add("")
                    contador_nominas = contador_nominas + 1
                End If
            Next
            sftp.Disconnect()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        End Using

        ' Row 0 is loaded directly, without cargarDocumento, so lbId and lbPagina keep their
        ' current values.
        If lvInterprete.Items.Count > 0 Then
            lvInterprete.Items(0).Selected = True
            lbFila.Text = 0
            cargarImagen(lbFila.Text)
            pbInterprete.Controls.Clear()
            limpiar()
        End If
    End Sub
    ''' <summary>
    ''' Loads the stored regions and crop ratio; only the first row of cont_nominas_ocr is used. A
    ''' ratio other than 1 turns the crop button cyan, and gravarAsiento later reads that colour to
    ''' choose between publishing the shown image as a new PDF and moving the original file.
    ''' </summary>
    Private Sub cargarCoordenadas()

        Dim tb As DataTable = modConexionServer.consultar("SELECT * FROM cont_nominas_ocr", bdEmpresaServer)
        If tb.Rows.Count <> 0 Then
            rwCoordenadas = tb.Rows(0)
            lastCropRatio = rwCoordenadas("recortar")

            If lastCropRatio <> 1 Then
                btnRecortar.BackColor = Color.Cyan
            Else
                btnRecortar.BackColor = Color.White

            End If
        End If
    End Sub
    Private Sub cargarSujetos()
        ' The comma join with cont_nominas_ocr pairs every employee row with every OCR row, so
        ' each employee appears once per row in that table.
        tbSujetos = modConexionServer.consultar("SELECT r.id idSujeto, CONCAT(r.nombre,' ',r.apellido1,' ',r.apellido2) AS sujeto, r.cif, r.NSS, s.id AS idSubcuenta, s.subcuenta AS codSubcuenta,  s.concepto as conceptoSubcuenta, o.fecha, o.liquido, o.irpf, o.devengo, o.segSocEmpresa, o.tc1, o.planPensiones, o.comas, o.tipo
FROM rrhh_obreros r INNER JOIN cont_subcuentas s ON r.id = s.idorigen, cont_nominas_ocr o
WHERE s.origen = 'personal'", bdEmpresaServer)
    End Sub
    ''' <summary>
    ''' Ignored while the list is empty; otherwise the selected document is loaded.
    ''' </summary>
    Private Sub lvInterprete_Click(sender As Object, e As EventArgs) Handles lvInterprete.Click

        If lvInterprete.Items.Count > 0 Then
            cargarDocumento()
        End If
    End Sub
    ''' <summary>
    ''' Loads the selected document from its first page after clearing the entry and the markers.
    ''' lbIdDuplicada takes subitem 4, which cargarBuzon leaves empty.
    ''' </summary>
    Private Sub cargarDocumento()
        limpiar()
        pbInterprete.Controls.Clear()

        frmProgreso.progreso(1)
        ' Assumes a selection exists; a click that leaves nothing selected raises an exception
        ' here.
        Dim fila As Integer = lvInterprete.SelectedIndices(0)
        lbId.Text = lvInterprete.Items(fila).Text
        lbIdDuplicada.Text = lvInterprete.Items(fila).SubItems(4).Text
        lbFila.Text = fila
        lbPagina.Text = 1
        cargarImagen(lbFila.Text)
    End Sub

    ''' <summary>
    ''' Uncropped copy of the current page, kept so btnRecortar can restore the full width after a
    ''' crop.
    ''' </summary>
    Dim imagenOriginalCompleta As Bitmap
    ''' <summary>
    ''' Loads page 1 of the document in row fila. It reloads the crop ratio, takes the activity id
    ''' from the file name, renders the page, and applies the stored crop. Out-of-range rows are
    ''' ignored. frmProgreso is shown and closed here, around the rendering.
    ''' </summary>
    Private Sub cargarImagen(fila As Integer)

        If fila < lvInterprete.Items.Count Then
            cargarCoordenadas()
            frmProgreso.Show()
            frmProgreso.pbProceso.Maximum = 4

            lbFila.Text = fila
            Dim documento As String = lvInterprete.Items(fila).SubItems(2).Text

            ' The activity id is the third "_" segment without its extension: "Nominas_x_7.pdf"
            ' gives "7", that is 7. A non-numeric segment fails the Integer conversion and is
            ' silently skipped, keeping the current activity.
            Dim archivos() As String = (documento).Split("_")
            If archivos.Length > 2 Then
                Try
                    Dim idActividad As Integer = Path.GetFileNameWithoutExtension(archivos(2))
                    txtActividad.SelectedValue = idActividad
                    cargarRwActividad(idActividad)
                Catch ex As Exception
                End Try
            End If
            frmProgreso.progreso(2)


            ' The page index is zero-based here: 0 is the first page, while lbPagina counts from
            ' 1.
            Dim nuevaImagen = pdf_imagen("buzon", documento, False, 0, Me.Name)
            imagenOriginalCompleta = New Bitmap(nuevaImagen)

            ' Two copies are made so that AplicarRecorteAutomatico can dispose and replace the
            ' working bitmap while the full page stays in imagenOriginalCompleta.
            originalImage = New Bitmap(imagenOriginalCompleta)
            If lastCropRatio <> 1 Then
                AplicarRecorteAutomatico(originalImage)
            End If

            pbInterprete.Image = originalImage
            pbInterprete.Refresh()
            frmProgreso.Close()
        End If
    End Sub
    ''' <summary>
    ''' Resets the entry for a new document: today's date as "dd/MM" and the six default lines.
    ''' </summary>
    Private Sub limpiar()
        txtFecha.Text = Format(Date.Now, "dd/MM")
        cargarNuevaNomina()
    End Sub
    ''' <summary>
    ''' Builds the six fixed entry lines from parallel arrays that share index i; this order is
    ''' relied on elsewhere by row number. Subitems are: 1 subaccount id, 2 "(code) name", 3 concept
    ''' prefix ending in "/", 4 debit, 5 credit, 6 affected tax models. invertirSigno chooses which
    ''' amount column gets "0,00", so for example SUELDOS Y SALARIOS starts on the debit side.
    ''' </summary>
    Private Sub cargarNuevaNomina()

        Dim cuentas() As String = New String() {"465", "4751", "640", "642", "466", "476"}
        Dim nombres() As String = New String() {"REMUNERACIONES PENDIENTES DE PAGO", "HACIENDA PÚBLICA, ACREEDORA POR RETENCIONES PRACTICADAS", "SUELDOS Y SALARIOS", "SEGURIDAD SOCIAL A CARGO DE LA EMPRESA", "REMUNERACIONES MEDIANTE SISTEMAS DE APORTACIÓN DEFINIDA PENDIENTES DE PAGO", "ORGANISMOS DE LA SEGURIDAD SOCIAL, ACREEDORES"}
        Dim prefijos() As String = New String() {"LIQUIDO/", "IRPF/", "DEVENGADO/", "SEG. SOC. EMPRESA/", "PLAN PENSIONES/", "TC1/"}
        Dim invertirSigno() As String = New String() {"HABER", "HABER", "DEBE", "DEBE", "HABER", "HABER"}
        Dim modelosAfectados() As String = New String() {"", "111,190", "111,190", "", "", ""}

        lvAsiento.Items.Clear()
        For i = 0 To cuentas.Length - 1
            Dim idSubcuenta As Integer = 0
            Dim nombre As String = nombres(i)
            Dim codigoSubcuenta As String = formatoCuentaContable(cuentas(i))
            Dim prefijo As String = prefijos(i)
            Dim modelos As String = modelosAfectados(i)

            ' When the subaccount exists, its id and stored concept replace the default name;
            ' otherwise the id stays 0, which makes btnAñadirApunte edit the line through
            ' añadirApunte instead of modificarApunte.
            Dim rwSubcuenta As DataTable = modConexionServer.consultar("SELECT * FROM cont_subcuentas WHERE subcuenta='" & codigoSubcuenta & "'", bdEmpresaServer)
            If rwSubcuenta.Rows.Count > 0 Then
                idSubcuenta = rwSubcuenta.Rows(0)("id")
                nombre = rwSubcuenta.Rows(0)("concepto")
            End If

            With lvAsiento

                .Items.Add("")
                .Items(.Items.Count - 1).SubItems.Add(idSubcuenta)
                .Items(.Items.Count - 1).SubItems.Add("(" & codigoSubcuenta & ") " & nombre)
                .Items(.Items.Count - 1).SubItems.Add(prefijo)
                Select Case invertirSigno(i)
                    Case "DEBE"
                        .Items(.Items.Count - 1).SubItems.Add("0,00")
                        .Items(.Items.Count - 1).SubItems.Add("")
                    Case "HABER"
                        .Items(.Items.Count - 1).SubItems.Add("")
                        .Items(.Items.Count - 1).SubItems.Add("0,00")
                End Select
                .Items(.Items.Count - 1).SubItems.Add(modelos)
            End With
        Next
        ' Selecting row 0 fires lvAsiento_SelectedIndexChanged, which sets lbPatron to "LIQUIDO"
        ' and shows the stored region for net pay.
        lvAsiento.Items(0).Selected = True
    End Sub
    Private Sub btnInterpretar_Click(sender As Object, e As EventArgs) Handles btnInterpretar.Click
        inciarInterpretacion()
    End Sub

    ''' <summary>
    ''' Starts automatic reading: the entry is reset, lbPatron is set to "Subcuenta" for
    ''' interpretar, and crop mode is switched off. Focusing txtFecha then fires txtFecha_GotFocus,
    ''' which switches the pattern to "Fecha" and shows the date region.
    ''' </summary>
    Private Sub inciarInterpretacion()
        limpiar()
        lbPatron.Text = "Subcuenta"
        modNominaInterprete.interpretar(Me, tbSujetos)
        activarRecorte = False
        txtFecha.Select()
    End Sub
    ''' <summary>
    ''' With lbId empty, which is how cargarBuzon creates every row, the button edits the selected
    ''' line: a line with subaccount id 0 is prefilled through añadirApunte, and any other line goes
    ''' through modificarApunte. With lbId set, a blank new line is opened and prefilled with the
    ''' amount that balances the entry.
    ''' </summary>
    Private Sub btnAñadirApunte_Click(sender As Object, e As EventArgs) Handles btnAñadirApunte.Click
        If lbId.Text = "" Then
            If lvAsiento.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            If lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(1).Text = 0 Then
                añadirApunte("modificar")
            Else
                modificarApunte()
            End If
        Else
            pnEditarPartida.Top = 0
            pnEditarPartida.Visible = True
            lvAsiento.Top = 52
            lvAsiento.Height = 178
            lvAsiento.Enabled = False
            lbAccionApunte.Text = "nuevo"
            limpiarPartida()

            If lbSaldoDescuadre.Text <> "" Then
                txtConcepto.Text = lvAsiento.Items(lvAsiento.Items.Count - 1).SubItems(3).Text
                Dim debe As Double
                Dim haber As Double
                If lbSaldoDebe.Text <> "" Then
                    debe = lbSaldoDebe.Text
                End If
                If lbSaldoHaber.Text <> "" Then
                    haber = lbSaldoHaber.Text
                End If

                ' A negative balance means credits exceed debits, so the difference goes to the
                ' debit side. Example: debit 1000 and credit 1200 give -200, which puts 200 in
                ' txtDebe.
                Dim saldo As Double = debe - haber
                If saldo < 0 Then
                    txtDebe.Text = FormatNumber(Math.Abs(saldo))
                Else
                    txtHaber.Text = FormatNumber(Math.Abs(saldo))
                End If
            End If

            txtSubcuenta.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Opens the line editor and prefills it from the selected line. The account code is read as
    ''' DIGITOSCUENTACONTABLE characters after "(" in "(code) name". Any failure, such as no
    ''' selected line, is swallowed and leaves the fields blank, which is how añadirApunte("nuevo")
    ''' opens an empty line after a deselect.
    ''' </summary>
    Private Sub añadirApunte(accion As String)

        pnEditarPartida.Top = 0
        pnEditarPartida.Visible = True
        lvAsiento.Top = 52
        lvAsiento.Height = 178
        lvAsiento.Enabled = False
        lbAccionApunte.Text = accion
        limpiarPartida()
        Try
            Dim prefijo As String = lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(2).Text
            prefijo = prefijo.Substring(prefijo.IndexOf("(") + 1, DIGITOSCUENTACONTABLE)
            txtSubcuenta.Text = prefijo
            txtConcepto.Text = lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(3).Text
            txtDebe.Text = lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(4).Text
            txtHaber.Text = lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(5).Text
        Catch ex As Exception
        End Try

        txtSubcuenta.Focus()
    End Sub
    Private Sub btnModificarPartida_Click(sender As Object, e As EventArgs) Handles btnModificarPartida.Click
        modificarApunte()
    End Sub
    ''' <summary>
    ''' Opens the editor on the selected line, reloading the code and description from
    ''' cont_subcuentas when the line has a subaccount id. Amounts are passed through FormatNumber,
    ''' so they come back with two decimals.
    ''' </summary>
    Private Sub modificarApunte()

        If lvAsiento.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        pnEditarPartida.Top = 0
        pnEditarPartida.Visible = True
        lbAccionApunte.Text = "modificar"
        lvAsiento.Top = 52
        lvAsiento.Height = 178
        lvAsiento.Enabled = False
        lbIdSubCuenta.Text = lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(1).Text

        If lbIdSubCuenta.Text <> 0 Then
            Dim rwSubcuenta As DataRow = modConexionServer.consultar("SELECT * FROM cont_subcuentas WHERE id=" & lbIdSubCuenta.Text & "", bdEmpresaServer).Rows(0)
            txtSubcuenta.Text = rwSubcuenta("subcuenta")
            txtDescripcionCuenta.Text = rwSubcuenta("concepto")
        End If

        txtConcepto.Text = lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(3).Text

        If lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(4).Text <> "" Then
            txtDebe.Text = FormatNumber(lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(4).Text)
        End If

        If lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(5).Text <> "" Then
            txtHaber.Text = FormatNumber(lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(5).Text)
        End If

        txtSubcuenta.Select()
    End Sub
    ''' <summary>
    ''' Clears every editor field, including lbIdSubCuenta, which agregarApunte requires to be set
    ''' again through cargarSubCuenta.
    ''' </summary>
    Private Sub limpiarPartida()
        lbIdSubCuenta.Text = ""
        txtSubcuenta.Text = ""
        txtDescripcionCuenta.Text = ""
        txtConcepto.Text = ""
        txtDebe.Text = ""
        txtHaber.Text = ""
        txtModelosAfectados.Text = ""
    End Sub
    ''' <summary>
    ''' Restores the list to its full size (top 41, height 189) that the editor shrinks to 52/178.
    ''' </summary>
    Private Sub btnCancelarPartida_Click(sender As Object, e As EventArgs) Handles btnCancelarPartida.Click
        lvAsiento.Top = 41
        lvAsiento.Height = 189
        lvAsiento.Enabled = True
        pnEditarPartida.Visible = False
        limpiarPartida()
    End Sub
    Private Sub btnAceptarPartida_Click(sender As Object, e As EventArgs) Handles btnAceptarPartida.Click
        agregarApunte()
    End Sub
    ''' <summary>
    ''' Accepts the editor into lvAsiento, as a new line or a change to the selected one depending
    ''' on lbAccionApunte. When the entry is still unbalanced afterwards, the editor stays open on
    ''' the next line to fill; otherwise it closes and focus goes to btnAceptar. An account,
    ''' recognised through lbIdSubCuenta, and a concept are required.
    ''' </summary>
    Private Sub agregarApunte()
        If lbIdSubCuenta.Text = "" Then
            MsgBox("Debe poner la cuenta", MsgBoxStyle.Information, "Aviso")
            txtSubcuenta.Focus()
            Exit Sub
        End If
        If txtSubcuenta.Text = "" Then
            MsgBox("Debe poner la cuenta", MsgBoxStyle.Information, "Aviso")
            txtSubcuenta.Focus()
            Exit Sub
        End If
        If txtConcepto.Text = "" Then
            MsgBox("Debe poner la concepto", MsgBoxStyle.Information, "Aviso")
            txtConcepto.Focus()
            Exit Sub
        End If

        Dim debe As Double
        Dim haber As Double
        If txtDebe.Text <> "" Then
            debe = txtDebe.Text
        End If
        If txtHaber.Text <> "" Then
            haber = txtHaber.Text
        End If

        'Asignar automáticamente el saldo al debe o el haber
        If debe = 0 And haber = 0 Then
            Dim saldo As Double
            If lbSaldoDescuadre.Text <> "" Then
                saldo = lbSaldoDescuadre.Text
            End If
            ' With both amounts empty, the current imbalance is proposed: lbSaldoDescuadre holds
            ' debits minus credits, so -200 fills 200 in txtDebe and +200 fills 200 in txtHaber.
            If saldo < 0 Then
                txtDebe.Text = FormatNumber(Math.Abs(saldo))
            Else
                txtHaber.Text = FormatNumber(Math.Abs(saldo))
            End If
        End If


        ' Concepts look like "PREFIX/ name"; the part after the first "/" is the employee name,
        ' which is copied into the other concepts when a 465 line changes.
        Dim partes() As String = txtConcepto.Text.ToString.Split("/")
        Dim nomPersonal As String = ""
        If partes.Length > 1 Then
            nomPersonal = partes(1)
        End If
        ' Reloads the employee list after a 465 line, so a subaccount just created through
        ' frmEditarSubCuenta is included.
        If txtSubcuenta.Text.StartsWith("465") Then
            tbSujetos = modConexionServer.consultar("SELECT r.id idSujeto, CONCAT(r.nombre,' ',r.apellido1,' ',r.apellido2) AS sujeto, r.cif, r.NSS, s.id AS idSubcuenta, s.subcuenta AS codSubcuenta,  s.concepto as conceptoSubcuenta, o.fecha, o.liquido, o.irpf, o.devengo, o.segSocEmpresa, o.tc1, o.planPensiones, o.comas, o.tipo
FROM rrhh_obreros r INNER JOIN cont_subcuentas s ON r.id = s.idorigen, cont_nominas_ocr o
WHERE s.origen = 'personal'", bdEmpresaServer)

        End If

        Select Case lbAccionApunte.Text.ToString()
            Case "nuevo"
                With lvAsiento
                    .Items.Add("")
                    .Items(.Items.Count - 1).SubItems.Add(lbIdSubCuenta.Text)
                    .Items(.Items.Count - 1).SubItems.Add("(" & txtSubcuenta.Text & ") " & txtDescripcionCuenta.Text)

                    .Items(.Items.Count - 1).SubItems.Add(txtConcepto.Text)
                    If txtDebe.Text <> "" Then
                        .Items(.Items.Count - 1).SubItems.Add(FormatNumber(txtDebe.Text))
                    Else
                        .Items(.Items.Count - 1).SubItems.Add("")
                    End If

                    If txtHaber.Text <> "" Then
                        .Items(.Items.Count - 1).SubItems.Add(FormatNumber(txtHaber.Text))
                    Else
                        .Items(.Items.Count - 1).SubItems.Add("")
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(txtModelosAfectados.Text)
                End With
                ' After appending, asistente returns the next suggested line as
                ' "subaccount|concept|debit|credit", which is loaded into the editor while the
                ' entry stays unbalanced.
                calcularDescuadre()

                If lbSaldoDescuadre.Text <> "" Then
                    Dim datos() As String = asistente(lvAsiento).Split("|")
                    txtSubcuenta.Text = datos(0)
                    cargarSubCuenta()
                    txtConcepto.Text = datos(1)
                    txtDebe.Text = datos(2)
                    txtHaber.Text = datos(3)
                    txtSubcuenta.Focus()
                Else
                    lvAsiento.Top = 41
                    lvAsiento.Height = 189
                    lvAsiento.Enabled = True
                    pnEditarPartida.Visible = False
                    limpiarPartida()

                    btnAceptar.Focus()
                End If

            Case "modificar"

                ' Editing the last line: if the entry is still unbalanced, the line is deselected
                ' and añadirApunte("nuevo") opens a blank line, because with nothing selected its
                ' prefill fails.
                Dim fila As Integer = lvAsiento.SelectedIndices(0)
                If fila = lvAsiento.Items.Count - 1 Then
                    lvAsiento.Top = 41
                    lvAsiento.Height = 189
                    lvAsiento.Enabled = True
                    pnEditarPartida.Visible = False

                    lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(1).Text = lbIdSubCuenta.Text
                    lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(2).Text = "(" & txtSubcuenta.Text & ") " & txtDescripcionCuenta.Text
                    lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(3).Text = txtConcepto.Text

                    If txtDebe.Text <> "" Then
                        lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(4).Text = FormatNumber(txtDebe.Text)
                    Else
                        lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(4).Text = ""
                    End If

                    If txtHaber.Text <> "" Then
                        lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(5).Text = FormatNumber(txtHaber.Text)
                    Else
                        lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(5).Text = ""
                    End If

                    lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(6).Text = txtModelosAfectados.Text


                    recalcularTc1()
                    calcularDescuadre()

                    If lbSaldoDescuadre.Text <> "" Then
                        lvAsiento.Items(fila).Selected = False
                        limpiarPartida()
                        añadirApunte("nuevo")

                    Else
                        lvAsiento.Top = 41
                        lvAsiento.Height = 189
                        lvAsiento.Enabled = True
                        pnEditarPartida.Visible = False
                        limpiarPartida()
                        btnAceptar.Focus()
                    End If
                Else

                    ' Editing any earlier line: the changes are written back, TC1 and the balance
                    ' are recomputed, and if the entry is still unbalanced the editor moves to the
                    ' next line, so the user walks down the entry.
                    lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(1).Text = lbIdSubCuenta.Text
                    lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(2).Text = "(" & txtSubcuenta.Text & ") " & txtDescripcionCuenta.Text
                    lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(3).Text = txtConcepto.Text

                    If txtDebe.Text <> "" Then
                        lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(4).Text = FormatNumber(txtDebe.Text)
                    Else
                        lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(4).Text = ""
                    End If

                    If txtHaber.Text <> "" Then
                        lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(5).Text = FormatNumber(txtHaber.Text)
                    Else
                        lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(5).Text = ""
                    End If

                    lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(6).Text = txtModelosAfectados.Text

                    recalcularTc1()
                    calcularDescuadre()

                    ' A 465 line carries the employee name, so changing it rewrites the name part
                    ' of every concept that has a "/".
                    If txtSubcuenta.Text.Substring(0, 3) = "465" Then
                        actualizarConceptos(nomPersonal)
                    End If

                    If lbSaldoDescuadre.Text <> "" Then
                        lvAsiento.Items(fila).Selected = False
                        limpiarPartida()
                        ' fila is not the last index on this branch, so fila + 1 always exists.
                        lvAsiento.Items(fila + 1).Selected = True
                        añadirApunte("modificar")

                    Else
                        lvAsiento.Top = 41
                        lvAsiento.Height = 189
                        lvAsiento.Enabled = True
                        pnEditarPartida.Visible = False
                        limpiarPartida()
                        btnAceptar.Focus()

                    End If
                End If
        End Select
        recalcularTc1()
    End Sub

    ''' <summary>
    ''' Derives the TC1 line (row 5, credit) so the fixed lines balance: TC1 = (gross + employer SS)
    ''' - (net + withholding + pension plan). Example: 2000 + 600 - (1500 + 300 + 0) = 800, making
    ''' debits 2600 and credits 1500 + 300 + 800 = 2600. Empty cells count as 0, and at least six
    ''' lines must exist. It runs after every accepted or interpreted value, so the TC1 credit
    ''' always ends up with the computed amount.
    ''' </summary>
    Private Sub recalcularTc1()
        Dim liquido, irpf, devengo, segSocEmpresa, planPensiones, tc1 As Decimal

        If lvAsiento.Items(0).SubItems(5).Text <> "" Then
            liquido = lvAsiento.Items(0).SubItems(5).Text
        End If
        If lvAsiento.Items(1).SubItems(5).Text <> "" Then
            irpf = lvAsiento.Items(1).SubItems(5).Text
        End If
        If lvAsiento.Items(2).SubItems(4).Text <> "" Then
            devengo = lvAsiento.Items(2).SubItems(4).Text
        End If
        If lvAsiento.Items(3).SubItems(4).Text <> "" Then
            segSocEmpresa = lvAsiento.Items(3).SubItems(4).Text
        End If
        If lvAsiento.Items(4).SubItems(5).Text <> "" Then
            planPensiones = lvAsiento.Items(4).SubItems(5).Text
        End If

        tc1 = (devengo + segSocEmpresa) - (liquido + irpf + planPensiones)

        lvAsiento.Items(5).SubItems(5).Text = FormatNumber(tc1)
    End Sub
    ''' <summary>
    ''' Totals the debit and credit columns into the labels; a zero total shows as an empty label.
    ''' The balance is taken from the two-decimal formatted totals so that floating point residue
    ''' cannot leave a false imbalance: 0.1 + 0.2 sums to 0.30000000000000004 but formats to 0,30.
    ''' An empty lbSaldoDescuadre is the "balanced" signal read by agregarApunte and gravarAsiento.
    ''' </summary>
    Friend Sub calcularDescuadre()
        Dim debe As Double = 0
        Dim haber As Double = 0
        Dim saldo As Double = 0

        For i = 0 To lvAsiento.Items.Count - 1
            If lvAsiento.Items(i).SubItems(4).Text <> "" Then
                debe = debe + lvAsiento.Items(i).SubItems(4).Text
            End If
            If lvAsiento.Items(i).SubItems(5).Text <> "" Then
                haber = haber + lvAsiento.Items(i).SubItems(5).Text
            End If
        Next
        saldo = CDbl(FormatNumber(debe)) - CDbl(FormatNumber(haber))
        If debe <> 0 Then
            lbSaldoDebe.Text = FormatNumber(debe)
        Else
            lbSaldoDebe.Text = ""
        End If
        If haber <> 0 Then
            lbSaldoHaber.Text = FormatNumber(haber)
        Else
            lbSaldoHaber.Text = ""
        End If

        If saldo <> 0 Then
            lbSaldoDescuadre.Text = FormatNumber(saldo)
        Else
            lbSaldoDescuadre.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Replaces the text after "/" in every concept: "IRPF/ old" becomes "IRPF/ new". Segments
    ''' after a second "/" are dropped, and an empty name changes nothing.
    ''' </summary>
    Private Sub actualizarConceptos(personal As String)
        If personal <> "" Then
            For i = 0 To lvAsiento.Items.Count - 1
                If lvAsiento.Items(i).SubItems(3).Text.Contains("/") Then
                    Dim parteNomina() As String = lvAsiento.Items(i).SubItems(3).Text.Split("/")
                    lvAsiento.Items(i).SubItems(3).Text = parteNomina(0) & "/" & personal
                End If
            Next
        End If
    End Sub
    Private Sub btnEliminarPartida_Click(sender As Object, e As EventArgs) Handles btnEliminarPartida.Click
        eliminarApunte()
    End Sub
    Private Sub eliminarApunte()
        ' The first six lines are the fixed payroll lines, which recalcularTc1 and the mouse-up
        ' routing address by index, so only added lines can be deleted.
        If lvAsiento.SelectedItems.Count = 0 OrElse lvAsiento.SelectedIndices(0) < 6 Then Exit Sub
        If MsgBox("Seguro que desea eliminar el apunte seleccionado", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Pregunta") = MsgBoxResult.Yes Then
            lvAsiento.Items.RemoveAt(lvAsiento.SelectedIndices(0))
        End If
    End Sub
    ''' <summary>
    ''' On leaving the account field, the code is formatted and looked up. An unknown code offers to
    ''' create it in frmEditarSubCuenta and is looked up again afterwards; refusing clears the field
    ''' and returns focus to it.
    ''' </summary>
    Private Sub txtCuenta_LostFocus(sender As Object, e As EventArgs) Handles txtSubcuenta.LostFocus

        If txtSubcuenta.Text <> "" Then
            txtSubcuenta.Text = formatoCuentaContable(txtSubcuenta.Text)
            cargarSubCuenta()
            If txtDescripcionCuenta.Text = "" Then
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Aviso") = MsgBoxResult.Yes Then
                    With frmEditarSubCuenta
                        .txtSubCuenta.Text = txtSubcuenta.Text
                        .ShowDialog()
                    End With
                    cargarSubCuenta()
                Else
                    txtSubcuenta.Text = ""
                    txtSubcuenta.Focus()
                    Exit Sub
                End If
            End If
            ' Focus moves to whichever amount field holds text; the TextChanged handlers keep at
            ' most one of the two filled.
            If txtDebe.Text <> "" Then txtDebe.Focus()
            If txtHaber.Text <> "" Then txtHaber.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Looks up the typed account, with the employee joined through idorigen, and fills the editor.
    ''' A non-zero idorigen sets lbIdSujeto, which gravarAsiento stores as the subject of the entry.
    ''' A concept such as "LIQUIDO/" with nothing after the slash gets the employee name appended:
    ''' "LIQUIDO/ Name Surname1 Surname2". An unknown code clears the id, the description and the
    ''' models, which agregarApunte then rejects.
    ''' </summary>
    Private Sub cargarSubCuenta()
        Dim codigoSubcuenta As String = formatoCuentaContable(txtSubcuenta.Text)
        Dim tb As DataTable = modConexionServer.consultar("SELECT * FROM cont_subcuentas LEFT JOIN rrhh_obreros ON cont_subcuentas.idorigen=rrhh_obreros.id WHERE cont_subcuentas.subcuenta='" & codigoSubcuenta.Replace("\", "\\").Replace("'", "''") & "'", bdEmpresaServer)
        If tb.Rows.Count > 0 Then
            lbIdSubCuenta.Text = tb.Rows(0)("id")
            If tb.Rows(0)("idorigen") <> 0 Then lbIdSujeto.Text = tb.Rows(0)("idorigen")
            txtDescripcionCuenta.Text = tb.Rows(0)("concepto")

            Dim parteNomina() As String = txtConcepto.Text.ToString.Trim.Split("/")
            If parteNomina.Length > 1 Then


                If parteNomina(1) = "" Then
                    Dim nombrePersonal As String = parteNomina(0) & "/"
                    If Not IsDBNull(tb.Rows(0)("nombre")) Then nombrePersonal = nombrePersonal & " " & tb.Rows(0)("nombre")
                    If Not IsDBNull(tb.Rows(0)("apellido1")) Then nombrePersonal = nombrePersonal & " " & tb.Rows(0)("apellido1")
                    If Not IsDBNull(tb.Rows(0)("apellido2")) Then nombrePersonal = nombrePersonal & " " & tb.Rows(0)("apellido2")
                    txtConcepto.Text = nombrePersonal
                End If
            End If

            ' Accounts starting 6400 or 4751 affect tax models 111 and 190, the same as the
            ' defaults in cargarNuevaNomina; the code needs at least four characters.
            Select Case codigoSubcuenta.Substring(0, 4)
                Case "6400"
                    txtModelosAfectados.Text = "111,190"
                Case "4751"
                    txtModelosAfectados.Text = "111,190"
                Case Else
                    txtModelosAfectados.Text = ""

            End Select

        Else
            lbIdSubCuenta.Text = ""
            txtDescripcionCuenta.Text = ""
            txtModelosAfectados.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Typing a debit clears the credit, so a line never carries both amounts.
    ''' </summary>
    Private Sub txtDebe_TextChanged(sender As Object, e As EventArgs) Handles txtDebe.TextChanged
        If txtDebe.Text <> "" Then
            txtHaber.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Also wired to txtModelosAfectados, so typing there runs the same check and clears the debit
    ''' whenever the credit has text.
    ''' </summary>
    Private Sub txtHaber_TextChanged(sender As Object, e As EventArgs) Handles txtHaber.TextChanged, txtModelosAfectados.TextChanged
        If txtHaber.Text <> "" Then
            txtDebe.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Enter formats the code, looks it up and tries to accept the line in one step. Only digits,
    ''' "." and Backspace are kept; any other character is blanked.
    ''' </summary>
    Private Sub txtCuenta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSubcuenta.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            If txtSubcuenta.Text <> "" Then

                txtSubcuenta.Text = formatoCuentaContable(txtSubcuenta.Text)
                cargarSubCuenta()
                agregarApunte()
            End If
            e.Handled = True
        End If

        If InStr(1, "0123456789." & Chr(Keys.Back), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub frmEditarApunte_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        cerrar()
    End Sub
    ''' <summary>
    ''' On close, the "Nominas cargados" notification is removed only when every document row has an
    ''' empty file name, that is, when all documents were saved, attached or deleted. Dispose
    ''' follows because the instance is not reused.
    ''' </summary>
    Private Sub cerrar()
        Dim borrarNotificacion As Boolean = True
        For i = 0 To lvInterprete.Items.Count - 1
            If lvInterprete.Items(i).SubItems(2).Text <> "" Then
                borrarNotificacion = False
                Exit For
            End If
        Next
        If borrarNotificacion Then eliminarNotificacionDespacho("Nominas cargados")
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Enter accepts the line. "." is swallowed and a "," is sent instead, so amounts use the
    ''' decimal comma that the Double conversions elsewhere read. Other characters are limited to
    ''' digits, separators, minus and Backspace.
    ''' </summary>
    Private Sub txtDebe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDebe.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            agregarApunte()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If InStr(1, "0123456789.,-" & Chr(Keys.Back), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Same rules as the debit field, also applied to txtModelosAfectados, where "111,190" can be
    ''' typed.
    ''' </summary>
    Private Sub txtHaber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtHaber.KeyPress, txtModelosAfectados.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            agregarApunte()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If InStr(1, "0123456789.,-" & Chr(Keys.Back), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub btnBuscarPartida_Click(sender As Object, e As EventArgs) Handles btnBuscarPartida.Click
        buscarSubCuenta()
    End Sub
    ''' <summary>
    ''' Opens the subaccount list centred on the editor, filtered by the first three digits of the
    ''' typed code when more than three were typed. The field is cleared first, so a non-empty value
    ''' after the dialog means an account was picked; that value is then formatted, looked up and,
    ''' when unknown, offered for creation.
    ''' </summary>
    Private Sub buscarSubCuenta()
        Dim cuenta As String = ""

        If txtSubcuenta.Text.Length > 3 Then
            cuenta = txtSubcuenta.Text.Substring(0, 3)
        End If
        txtSubcuenta.Text = ""
        Dim p1 As Point = pnEditor.PointToScreen(New Point(0, 0))
        Dim nf As New frmListadoSubCuentas
        With nf
            .Left = p1.X + (pnEditor.Width / 2) - (.Width / 2)
            .Top = Me.Height / 2 - .Height / 2


            .lbdestino.Text = "InterpreteNomina_subcuenta"
            ' txtFecha holds "dd/MM" and lbejercicio adds "/" plus the year, so together they form
            ' a full date, from which only the year is taken for the list.
            .udEjercicio.Value = Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy")
            .txtTipoBusqueda.Text = "contenido"
            .cargarActividades(True)
            .txtActividad.SelectedValue = 0
            .strCuenta = cuenta
            .cargarListado()

            Me.AddOwnedForm(nf)
            .ShowDialog()
        End With
        If txtSubcuenta.Text <> "" Then
            txtSubcuenta.Text = formatoCuentaContable(txtSubcuenta.Text)
            cargarSubCuenta()
            If txtDescripcionCuenta.Text = "" Then
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Aviso") = MsgBoxResult.Yes Then
                    With frmEditarSubCuenta
                        .txtSubCuenta.Text = txtSubcuenta.Text
                        .ShowDialog()
                    End With
                    cargarSubCuenta()
                End If
            Else
                txtConcepto.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' F4 opens the search; after a pick, focus goes to whichever amount field already has text.
    ''' </summary>
    Private Sub txtSubcuenta_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSubcuenta.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarSubCuenta()
                If txtSubcuenta.Text <> "" Then
                    If txtDebe.Text <> "" Then txtDebe.Focus()
                    If txtHaber.Text <> "" Then txtHaber.Focus()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' When the concept is empty and an account is known, the account's stored concepts load as
    ''' autocomplete entries ordered by prioridad, and the first one becomes the default text.
    ''' </summary>
    Private Sub txtConcepto_GotFocus(sender As Object, e As EventArgs) Handles txtConcepto.GotFocus
        If txtConcepto.Text = "" And lbIdSubCuenta.Text <> "" Then
            txtConcepto.AutoCompleteCustomSource.Clear()

            Dim tb As DataTable = modConexionServer.consultar("SELECT * FROM cont_subcuentas_conceptos WHERE idsubcuenta = " & lbIdSubCuenta.Text & " ORDER BY prioridad", bdEmpresaServer)
            For Each row In tb.Rows
                txtConcepto.AutoCompleteCustomSource.Add(row("concepto"))
            Next
            If tb.Rows.Count <> 0 Then
                txtConcepto.Text = tb.Rows(0)("concepto")

            End If
        End If
    End Sub
    Private Sub txtConcepto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtConcepto.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                agregarApunte()
        End Select
    End Sub
    Private Sub lvAsiento_DoubleClick(sender As Object, e As EventArgs) Handles lvAsiento.DoubleClick
        modificarApunte()
    End Sub
    Private Sub lvAsiento_KeyDown(sender As Object, e As KeyEventArgs) Handles lvAsiento.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                eliminarApunte()
        End Select
    End Sub
    ''' <summary>
    ''' In crop mode a left press starts dragging the cut line; otherwise the click is passed to
    ''' NuevaInterpretacion, with Y locked to interpretacionY when that is set.
    ''' </summary>
    Private Sub pbInterprete_MouseDown(sender As Object, e As MouseEventArgs) Handles pbInterprete.MouseDown
        If activarRecorte Then
            If e.Button = MouseButtons.Left Then
                isDragging = True
                cropX = e.X
            End If
        Else
            Dim x As Integer = e.X
            Dim y As Integer = e.Y
            If interpretacionY <> 0 Then
                y = interpretacionY
            End If
            modNominaInterprete.NuevaInterpretacion(Me, x, y)
        End If
    End Sub
    ''' <summary>
    ''' In crop mode a drag moves the cut line. Otherwise the crosshair follows the cursor, and a
    ''' left-button drag reports the size through tamañoReferencia.
    ''' </summary>
    Private Sub pbInterprete_MouseMove(sender As Object, e As MouseEventArgs) Handles pbInterprete.MouseMove
        If activarRecorte Then
            If isDragging Then
                cropX = e.X
                Me.pbInterprete.Invalidate()
            End If
        Else
            mouseX = e.X
            mouseY = e.Y
            pbInterprete.Invalidate()

            If e.Button = MouseButtons.Left Then
                modNominaInterprete.tamañoReferencia(mouseX, mouseY)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Crop mode: ends the drag and crops the working image at the cut line. Interpretation mode:
    ''' reads the marked region as text and stores it in the line that lbPatron names.
    ''' </summary>
    Private Sub pbInterprete_MouseUp(sender As Object, e As MouseEventArgs) Handles pbInterprete.MouseUp
        If activarRecorte Then

            If isDragging Then
                isDragging = False

                If originalImage IsNot Nothing Then
                    With originalImage

                        ' The cut X is scaled from box to bitmap pixels: an image 1240 wide in a
                        ' box 500 wide gives a scale of 2.48, so cropX 300 becomes 744. The result
                        ' is clamped to 10 .. width-10.
                        Dim scaleX As Double = CDbl(.Width) / CDbl(pbInterprete.Width)
                        Dim newCropWidth As Integer = CInt(cropX * scaleX)

                        If newCropWidth < 10 Then newCropWidth = 10
                        If newCropWidth > originalImage.Width - 10 Then newCropWidth = originalImage.Width - 10

                        Dim cropRect As New Rectangle(0, 0, newCropWidth, originalImage.Height)

                        Dim croppedBmp As New Bitmap(cropRect.Width, cropRect.Height)
                        Using g As Graphics = Graphics.FromImage(croppedBmp)
                            g.DrawImage(originalImage, 0, 0, cropRect, GraphicsUnit.Pixel)
                        End Using

                        ' The crop is stretched to the box size, so the new working bitmap has the
                        ' box's pixel size, not the page's.
                        Dim resizedBmp As New Bitmap(pbInterprete.Width, pbInterprete.Height)
                        Using g As Graphics = Graphics.FromImage(resizedBmp)
                            g.DrawImage(croppedBmp, 0, 0, pbInterprete.Width, pbInterprete.Height)
                        End Using

                        ' The ratio must be taken before originalImage is replaced by the resized
                        ' bitmap; 744/1240 gives 0.6, which AplicarRecorteAutomatico applies to
                        ' later pages and gravarAsiento saves once guardarRecorte is set.
                        lastCropRatio = CDbl(newCropWidth) / CDbl(originalImage.Width)

                        pbInterprete.Image = resizedBmp
                        originalImage = resizedBmp
                        guardarRecorte = True
                        btnRecortar.BackColor = Color.Cyan
                        pbInterprete.Refresh()
                    End With
                End If
            End If
        Else

            Dim textoInterpretado As String = modNominaInterprete.interpretarFagmentos(Me)
            lbInterprete.Refresh()

            ' Selections are cleared first so that selecting the next line below always fires
            ' SelectedIndexChanged, which moves lbPatron to the next field and shows its stored
            ' region. Each value thus chains the user through the entry.
            lvAsiento.SelectedItems.Clear()
            Select Case lbPatron.Text

                Case "Fecha"
                    ' The read text is normalised to a day/month using the year digits of
                    ' lbejercicio without its "/".
                    txtFecha.Text = formatoDDMM(textoInterpretado, lbejercicio.Text.ToString.Replace("/", ""))
                    guardarInterpretado(Me, "fecha")
                    lvAsiento.Items(0).Selected = True

                Case "LIQUIDO"
                    lvAsiento.Items(0).SubItems(5).Text = textoInterpretado
                    guardarInterpretado(Me, "liquido")
                    lvAsiento.Items(1).Selected = True

                Case "IRPF"
                    lvAsiento.Items(1).SubItems(5).Text = textoInterpretado
                    guardarInterpretado(Me, "irpf")
                    lvAsiento.Items(2).Selected = True

                Case "DEVENGADO"
                    lvAsiento.Items(2).SubItems(4).Text = textoInterpretado
                    guardarInterpretado(Me, "devengo")
                    lvAsiento.Items(3).Selected = True
                Case "SEG. SOC. EMPRESA"
                    lvAsiento.Items(3).SubItems(4).Text = textoInterpretado
                    guardarInterpretado(Me, "segSocEmpresa")
                    lvAsiento.Items(4).Selected = True


                Case "PLAN PENSIONES"
                    lvAsiento.Items(4).SubItems(5).Text = textoInterpretado
                    guardarInterpretado(Me, "planPensiones")
                    lvAsiento.Items(5).Selected = True

                Case "TC1"
                    lvAsiento.Items(5).SubItems(5).Text = textoInterpretado
                    guardarInterpretado(Me, "tc1")
                    btnAceptar.Select()
            End Select

            ' Runs after every routed value, so a value read for TC1 is replaced by the computed
            ' amount.
            recalcularTc1()
            calcularDescuadre()
            lbInterprete.Text = ""
            pbInterprete.Controls.Clear()
            pbInterprete.Refresh()
            lvAsiento.Select()
        End If

    End Sub
    ''' <summary>
    ''' Draws the image stretched to the whole box. In crop mode it adds a red cut line, at the drag
    ''' position or at currentCutX when that is 0 or more, with a gradient shadow from transparent
    ''' to alpha 150 over the part that will be removed. Otherwise it draws the blue crosshair at
    ''' the cursor.
    ''' </summary>
    Private Sub pbInterprete_Paint(sender As Object, e As PaintEventArgs) Handles pbInterprete.Paint
        Dim picWidth As Integer = pbInterprete.Width
        Dim picHeight As Integer = pbInterprete.Height

        If Me.pbInterprete.Image IsNot Nothing Then
            e.Graphics.DrawImage(Me.pbInterprete.Image, New Rectangle(0, 0, picWidth, picHeight))
        End If

        If activarRecorte AndAlso originalImage IsNot Nothing Then
            If isDragging Or currentCutX > -1 Then
                Dim x As Integer = If(isDragging, cropX, currentCutX)

                Using redPen As New Pen(Color.Red, 2)
                    e.Graphics.DrawLine(redPen, x, 0, x, picHeight)
                End Using

                Dim shadowRect As New Rectangle(x, 0, picWidth - x, picHeight)
                Using shadowBrush As New System.Drawing.Drawing2D.LinearGradientBrush(shadowRect,
                    Color.FromArgb(0, Color.Black),
                    Color.FromArgb(150, Color.Black),
                    System.Drawing.Drawing2D.LinearGradientMode.Horizontal)
                    e.Graphics.FillRectangle(shadowBrush, shadowRect)
                End Using
            End If
        Else

            Using bluePen As New Pen(Color.Blue)
                e.Graphics.DrawLine(bluePen, 0, mouseY, picWidth, mouseY)
                e.Graphics.DrawLine(bluePen, mouseX, 0, mouseX, picHeight)
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Crops a newly loaded page to lastCropRatio of its width, keeping its left part. Ratios
    ''' outside (0, 1] leave the image as it is. Example: width 1240 and ratio 0.6 give 744 pixels,
    ''' clamped to at least 10. The bitmap passed in is disposed and the caller's variable is
    ''' replaced ByRef, so callers must pass a copy they own, which is why cargarImagen passes
    ''' originalImage, not imagenOriginalCompleta.
    ''' </summary>
    Public Sub AplicarRecorteAutomatico(ByRef nuevaImagen As Bitmap)

        If nuevaImagen IsNot Nothing Then
            If lastCropRatio > 0 AndAlso lastCropRatio <= 1 Then
                Dim automaticCropWidth As Integer = CInt(nuevaImagen.Width * lastCropRatio)
                If automaticCropWidth < 10 Then automaticCropWidth = 10
                If automaticCropWidth > nuevaImagen.Width Then automaticCropWidth = nuevaImagen.Width

                Dim automaticCropRect As New Rectangle(0, 0, automaticCropWidth, nuevaImagen.Height)
                Dim automaticCropped As New Bitmap(automaticCropRect.Width, automaticCropRect.Height)
                Using g As Graphics = Graphics.FromImage(automaticCropped)
                    g.DrawImage(nuevaImagen, 0, 0, automaticCropRect, GraphicsUnit.Pixel)
                End Using

                nuevaImagen.Dispose()
                nuevaImagen = automaticCropped
            End If
        End If
    End Sub
    ''' <summary>
    ''' -1 means no cut line is painted unless a drag is in progress.
    ''' </summary>
    Private currentCutX As Integer = -1
    ''' <summary>
    ''' 1 means no crop; any other value turns the crop button cyan and crops each loaded page.
    ''' </summary>
    Private lastCropRatio As Double = 1.0
    ''' <summary>
    ''' Set by a manual crop so gravarAsiento saves the new ratio once, then reset.
    ''' </summary>
    Private guardarRecorte As Boolean = False

    ''' <summary>
    ''' With an image loaded, focusing the date highlights it and sets lbPatron to "Fecha", from the
    ''' control name without "txt", so the next marked region is routed to the date, and its stored
    ''' region is shown.
    ''' </summary>
    Private Sub txtFecha_GotFocus(sender As Object, e As EventArgs) Handles txtFecha.GotFocus
        pbInterprete.Controls.Clear()
        lbInterprete.Text = ""
        If Not IsNothing(pbInterprete.Image) Then
            txtFecha.SelectAll()
            txtFecha.BackColor = Color.Aqua
            lbPatron.Text = txtFecha.Name.Replace("txt", "")
            mapearImagenInterprete(lbPatron.Text)
        End If
    End Sub

    ''' <summary>
    ''' Normalises the typed date using frmEditarAsiento.ejercicio and removes the region markers
    ''' and the highlight.
    ''' </summary>
    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        If txtFecha.Text <> "" Then
            txtFecha.Text = formatoDDMM(txtFecha.Text, frmEditarAsiento.ejercicio)
        End If
        pbInterprete.Controls.Clear()
        lbInterprete.Text = ""
        Dim BCOSISTEMA As System.Drawing.Color = System.Drawing.SystemColors.Window
        txtFecha.BackColor = BCOSISTEMA
    End Sub
    ''' <summary>
    ''' Shows the stored region for a field. The display pattern is mapped to its cont_nominas_ocr
    ''' column name; patterns not mapped are passed unchanged. Any lookup error is swallowed,
    ''' leaving lbInterprete empty.
    ''' </summary>
    Private Sub mapearImagenInterprete(campo As String)
        If campo <> "" Then
            If Not IsNothing(rwCoordenadas) Then

                Dim imagen As String = ""
                Select Case campo
                    Case "Fecha"
                        campo = "fecha"
                    Case "LIQUIDO"
                        campo = "liquido"
                    Case "IRPF"
                        campo = "irpf"
                    Case "DEVENGADO"
                        campo = "devengo"
                    Case "SEG. SOC. EMPRESA"
                        campo = "segSocEmpresa"
                    Case "PLAN PENSIONES"
                        campo = "planPensiones"
                End Select
                pbInterprete.Controls.Clear()
                pbInterprete.Refresh()
                Try
                    If Not IsDBNull(rwCoordenadas(campo)) Then
                        imagen = modNominaInterprete.mapearImagenInterprete(CStr(rwCoordenadas(campo)), "", 0, False, Me)
                    End If
                Catch ex As Exception
                End Try
                lbInterprete.Text = imagen
            End If
        End If
    End Sub
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click

        gravarAsiento()
    End Sub
    ''' <summary>
    ''' Saves the entry and its document. It requires a balanced entry, a date and at least one
    ''' amount. It checks for an existing payroll entry, inserts the header and then one line per
    ''' non-zero line, with credits stored as negative amounts. The PDF is then published or moved,
    ''' the crop ratio is saved if changed, and the document row is cleared before
    ''' continuarSiguiente loads the next one.
    ''' </summary>
    Private Sub gravarAsiento()

        If lbSaldoDescuadre.Text <> "" Then
            MsgBox("El asiento no se puede gravar existiento descuadre", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If

        If txtFecha.Text = "" Then
            MsgBox("Es necesario que ponga la fecha del asiento", MsgBoxStyle.Information, "Aviso")
            txtFecha.Select()
            Exit Sub
        End If

        If lbSaldoDebe.Text = "" And lbSaldoHaber.Text = "" Then
            Exit Sub
        End If
        Dim fila As Integer = lbFila.Text
        ' The date is built like in buscarSubCuenta: "dd/MM" plus lbejercicio's "/year".
        Dim fecha As String = formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text))


        Dim idsujeto As Integer = 0
        If lbIdSujeto.Text <> "" Then idsujeto = lbIdSujeto.Text


        ' True means go on and insert; False means the check already ended this document
        ' (cancelled or attached), so the next one is loaded without inserting.
        Dim duplicada As Boolean = comprobarDuplicidadNomina(idsujeto, fecha, fila)

        If Not duplicada Then
            continuarSiguiente(fila)
            Exit Sub
        End If

        'GRABAR ASIENTO EN LA BASE DE DATOS
        modConexionServer.execSql("INSERT INTO cont_asientos (fecha, origen, idorigen, idsujeto, idactividad, pdf, orden, idusuario, registro) VALUES ( '" & fecha & "', 'Nomina', 0, " & idsujeto & ", " & txtActividad.SelectedValue & ", True, 1, " & RWUSUARIOACTIVO("id") & ", '" & formatoFechaHoraDb(System.DateTime.Now) & "') ", bdEmpresaServer)

        ' The new header id is read as the highest id for the current user, so it relies on that
        ' user's latest insert being the one above.
        Dim idAsiento As Integer = modConexionServer.consultar("SELECT Max(cont_asientos.id) AS MaxDeid FROM cont_asientos WHERE idusuario=" & RWUSUARIOACTIVO("id") & "", bdEmpresaServer).Rows(0)("MaxDeid")

        For i = 0 To lvAsiento.Items.Count - 1
            Dim debe As Double = 0
            Dim haber As Double = 0
            If lvAsiento.Items(i).SubItems(4).Text <> "" Then
                debe = lvAsiento.Items(i).SubItems(4).Text
            End If

            If lvAsiento.Items(i).SubItems(5).Text <> "" Then
                haber = lvAsiento.Items(i).SubItems(5).Text
            End If
            ' Lines with no amount, such as fixed lines left at 0,00, are not stored.
            If debe = 0 And haber = 0 Then Continue For

            Dim idSubcuenta As Integer = lvAsiento.Items(i).SubItems(1).Text
            Dim cuenta As String = lvAsiento.Items(i).SubItems(2).Text
            Dim concepto As String = lvAsiento.Items(i).SubItems(3).Text
            Dim importe As String = "0"

            If lvAsiento.Items(i).SubItems(4).Text <> "" Then
                importe = formatoDecimalDb(lvAsiento.Items(i).SubItems(4).Text)
            End If
            ' A credit overwrites the debit: the stored amount is positive for debit and negative
            ' for credit, for example a credit of 1500 is stored as -1500.
            If lvAsiento.Items(i).SubItems(5).Text <> "" Then
                importe = formatoDecimalDb(-CDbl(lvAsiento.Items(i).SubItems(5).Text))
            End If
            Dim modelos As String = lvAsiento.Items(i).SubItems(6).Text


            modConexionServer.execSql("INSERT INTO cont_apuntes ( idasiento, idsubcuenta,  concepto, importe, modelos) VALUES (" & idAsiento & ", " & idSubcuenta & ",  '" & concepto.Replace("\", "\\").Replace("'", "''") & "', '" & importe & "', '" & modelos & "') ", bdEmpresaServer)

            ' cuenta is "(code) name", so character 1 is the first digit of the code; accounts of
            ' group 4 get revisado cleared.
            If cuenta.Substring(1, 1) = 4 Then
                'DESMARCAMOS COMO CALCULADO EL SALDO DEL CLIENTE
                modConexionServer.execSql("UPDATE cont_subcuentas SET revisado=False WHERE id=" & idSubcuenta & "", bdEmpresaServer)
            End If
        Next


        ' A cyan crop button means the shown image is to be kept, so it is turned into a new PDF
        ' and the buzon file is deleted. Otherwise the original file is moved into the year's
        ' nominas folder as nomina_<id>.pdf.
        If btnRecortar.BackColor = Color.Cyan Then
            If Not IsNothing(pbInterprete.Image) Then
                Dim rutaDestino As String = "/" & lbejercicio.Text.Remove(0, 1) & "/nominas"
                Dim pdf As String = imagen_pdf(pbInterprete.Image)
                Dim nombrePdf As String = "nomina_" & idAsiento & ".pdf"
                publicarDocumentacion(pdf, IDEMPRESAACTIVA, rutaDestino, nombrePdf)
                eliminarArchivosServidor("emp_" & IDEMPRESAACTIVA & "/buzon/" & lvInterprete.Items(fila).SubItems(2).Text)
            End If
        Else
            Dim rutaDestino As String = "/emp_" & IDEMPRESAACTIVA & "/" & lbejercicio.Text.Remove(0, 1) & "/nominas"
            Dim rutaOrigen As String = "emp_" & IDEMPRESAACTIVA & "/buzon/" & lvInterprete.Items(fila).SubItems(2).Text
            Dim nombrePdf As String = "nomina_" & idAsiento & ".pdf"
            renombraArchivosServidor(rutaOrigen, rutaDestino, nombrePdf)
        End If


        lvAsiento.Top = 41
        lvAsiento.Height = 189
        lvAsiento.Enabled = True
        pnEditarPartida.Visible = False
        limpiarPartida()

        If guardarRecorte Then
            modConexionServer.execSql("UPDATE cont_nominas_ocr SET recortar='" & formatoDecimalDb(lastCropRatio) & "'", bdEmpresaServer)
            guardarRecorte = False
        End If
        ' Clearing the file name marks the row as done; continuarSiguiente, cerrar and
        ' eliminarDocumentoInterprete skip rows with an empty subitem 2.
        For Each it As ListViewItem In lvInterprete.SelectedItems
            it.Selected = False
            Exit For
        Next
        With lvInterprete.Items(fila)
            .SubItems(1).Text = ""
            .SubItems(2).Text = ""
            .SubItems(3).Text = ""
        End With

        continuarSiguiente(fila)

    End Sub
    ''' <summary>
    ''' Moves to the first row after fila that still has a file name. It reloads the employees,
    ''' loads page 1, and starts automatic reading when chAuto is checked. With no rows left, the
    ''' entry is reset and the shown image is disposed.
    ''' </summary>
    Private Sub continuarSiguiente(fila As Integer)
        fila = fila + 1
        Do While fila < lvInterprete.Items.Count AndAlso lvInterprete.Items(fila).SubItems(2).Text = ""
            fila = fila + 1
        Loop
        If fila < lvInterprete.Items.Count Then
            cargarSujetos()
            lbFila.Text = fila
            lbPagina.Text = 1
            lvInterprete.Items(fila).Selected = True

            cargarImagen(fila)
            If chAuto.Checked Then
                inciarInterpretacion()
            End If
        Else
            limpiar()
            pbInterprete.Controls.Clear()
            If Not IsNothing(pbInterprete.Image) Then
                pbInterprete.Image.Dispose()
                pbInterprete.Image = Nothing
            End If
        End If

    End Sub
    ''' <summary>
    ''' Looks for a payroll entry with the same subject and date that has a LIQUIDO line. With none,
    ''' it returns True (insert). Otherwise frmNominaAvisoDuplicidad chooses: "sobrescribir" deletes
    ''' the old header and inserts; "grabar" inserts anyway; "cancelar" skips; "anexar" attaches the
    ''' current PDF to the existing entry, sets its pdf flag, clears the row and skips. Any other
    ''' answer matches no case and skips.
    ''' </summary>
    Private Function comprobarDuplicidadNomina(idsujeto As Integer, fecha As String, fila As Integer)

        'ASIENTOS
        Dim duplicada As Boolean = False

        Dim sql As String = "SELECT cont_asientos.* 
FROM cont_asientos
JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento
WHERE cont_asientos.origen='Nomina' AND cont_asientos.idsujeto=" & idsujeto & " AND cont_asientos.fecha='" & fecha & "' AND cont_apuntes.concepto LIKE 'LIQUIDO%'"
        Dim tbAsiento As DataTable = modConexionServer.consultar(sql, bdEmpresaServer)

        If tbAsiento.Rows.Count = 0 Then
            duplicada = True
        Else
            Dim idAsiento As Integer = tbAsiento.Rows(0)("id")
            Dim accion As String = "cancelar"

            With frmNominaAvisoDuplicidad
                .ShowDialog()
                accion = .accion
            End With
            Select Case accion
                Case "sobrescribir"
                    modConexionServer.execSql("DELETE FROM cont_asientos WHERE id=" & tbAsiento.Rows(0)("id") & "", bdEmpresaServer)
                    duplicada = True
                Case "cancelar"
                    duplicada = False
                Case "grabar"
                    duplicada = True
                Case "anexar"
                    ' Attaching uses the same publish-or-move rule as gravarAsiento, named after
                    ' the existing entry's id.
                    If btnRecortar.BackColor = Color.Cyan Then
                        If Not IsNothing(pbInterprete.Image) Then
                            Dim rutaDestino As String = "/" & lbejercicio.Text.Remove(0, 1) & "/nominas"
                            Dim pdf As String = imagen_pdf(pbInterprete.Image)
                            Dim nombrePdf As String = "nomina_" & idAsiento & ".pdf"
                            publicarDocumentacion(pdf, IDEMPRESAACTIVA, rutaDestino, nombrePdf)
                            eliminarArchivosServidor("emp_" & IDEMPRESAACTIVA & "/buzon/" & lvInterprete.Items(fila).SubItems(2).Text)
                        End If
                    Else
                        Dim rutaDestino As String = "/emp_" & IDEMPRESAACTIVA & "/" & lbejercicio.Text.Remove(0, 1) & "/nominas"
                        Dim rutaOrigen As String = "emp_" & IDEMPRESAACTIVA & "/buzon/" & lvInterprete.Items(fila).SubItems(2).Text
                        Dim nombrePdf As String = "nomina_" & idAsiento & ".pdf"
                        renombraArchivosServidor(rutaOrigen, rutaDestino, nombrePdf)
                    End If
                    modConexionServer.execSql("UPDATE cont_asientos SET pdf = 1 WHERE id = " & idAsiento, bdEmpresaServer)
                    For Each it As ListViewItem In lvInterprete.SelectedItems
                        it.Selected = False
                        Exit For
                    Next
                    With lvInterprete.Items(fila)
                        .SubItems(1).Text = ""
                        .SubItems(2).Text = ""
                        .SubItems(3).Text = ""
                    End With
                    duplicada = False
            End Select
        End If
        Return duplicada
    End Function
    ''' <summary>
    ''' With a crop active, the full page is restored, the ratio is reset to 1 and crop mode is
    ''' switched on with a white button. Without a crop, the button toggles crop mode and turns cyan
    ''' while it is on.
    ''' </summary>
    Private Sub btnRecortar_Click(sender As Object, e As EventArgs) Handles btnRecortar.Click
        If lastCropRatio <> 1 Then
            originalImage = New Bitmap(imagenOriginalCompleta)
            pbInterprete.Image = originalImage
            lastCropRatio = 1
            btnRecortar.BackColor = Color.White
            activarRecorte = True
        Else

            activarRecorte = Not activarRecorte

            If activarRecorte Then
                btnRecortar.BackColor = Color.Cyan
            Else
                btnRecortar.BackColor = Color.White

            End If
        End If
        pbInterprete.Refresh()
    End Sub
    ''' <summary>
    ''' Makes the button colour follow activarRecorte: cyan on, white off.
    ''' </summary>
    Private Sub cambiarEstadoRecorte()
        If Me.activarRecorte = True Then
            btnRecortar.BackColor = Color.Cyan
        Else
            btnRecortar.BackColor = Color.White

        End If

    End Sub
    ''' <summary>
    ''' Arrow keys nudge the selected marker by one pixel. Delete removes it and sets the current
    ''' field's column to NULL in every cont_nominas_ocr row, so the stored region is forgotten.
    ''' After either, the region is read again into lbInterprete; other keys exit first.
    ''' </summary>
    Private Sub pbInterprete_KeyDown(sender As Object, e As KeyEventArgs) Handles pbInterprete.KeyDown
        If IsNothing(pnMarcadorSeleccionado) Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Down
                pnMarcadorSeleccionado.Top += 1
            Case Keys.Up
                pnMarcadorSeleccionado.Top -= 1
            Case Keys.Left
                pnMarcadorSeleccionado.Left -= 1
            Case Keys.Right
                pnMarcadorSeleccionado.Left += 1
            Case Keys.Delete

                pbInterprete.Controls.Remove(pnMarcadorSeleccionado)
                Dim campo As String = lbPatron.Text
                Select Case campo
                    Case "Fecha"
                        campo = "fecha"
                    Case "LIQUIDO"
                        campo = "liquido"
                    Case "IRPF"
                        campo = "irpf"
                    Case "DEVENGADO"
                        campo = "devengo"
                    Case "SEG. SOC. EMPRESA"
                        campo = "segSocEmpresa"
                    Case "TC1"
                        campo = "tc1"
                    Case "PLAN PENSIONES"
                        campo = "planPensiones"
                End Select
                modConexionServer.execSql("UPDATE cont_nominas_ocr SET " & campo & "=NULL", bdEmpresaServer)
                pnMarcadorSeleccionado.Dispose()
            Case Else
                Exit Sub
        End Select

        Dim imagen As String = modNominaInterprete.interpretarFagmentos(Me)
        lbInterprete.Text = imagen
    End Sub

    Private Sub btnEliminarDocumento_Click(sender As Object, e As EventArgs) Handles btnEliminarDocumento.Click
        eliminarDocumentoInterprete()
    End Sub

    ''' <summary>
    ''' After confirmation, deletes the remote file, clears the row and the entry, then selects and
    ''' loads the next row that still has a file. Unlike continuarSiguiente, it does not reload
    ''' employees or start automatic reading.
    ''' </summary>
    Private Sub eliminarDocumentoInterprete()
        If lvInterprete.SelectedItems.Count = 0 Then Exit Sub

        If MsgBox("Seguro que desea eliminar este documento", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Aviso") = MsgBoxResult.Yes Then

            Dim fila As Integer = lvInterprete.SelectedIndices(0)

            eliminarArchivosServidor("emp_" & IDEMPRESAACTIVA & "/buzon/" & lvInterprete.Items(fila).SubItems(2).Text)

            'ACTUALIZAMOS LA INTERFAZ
            With lvInterprete.Items(fila)
                .SubItems(1).Text = ""
                .SubItems(2).Text = ""
                .SubItems(3).Text = ""
            End With
            limpiar()
            pbInterprete.Controls.Clear()
            pbInterprete.Image = Nothing

            'SELECIONAMOS SIGUIENTE
            For Each it As ListViewItem In lvInterprete.SelectedItems
                it.Selected = False
                Exit For
            Next

            fila = fila + 1
            With lvInterprete
                For i = fila To .Items.Count - 1
                    If .Items(i).SubItems(2).Text <> "" Then
                        .Items(i).Selected = True
                        cargarImagen(i)
                        Exit For
                    End If
                Next
            End With
        End If
    End Sub
    ''' <summary>
    ''' Opens the selected file from local storage or through the web service. Select Case True
    ''' takes the first permission flag that is true. For local access the folder is the configured
    ''' one, or the application folder when that is empty, with "/" turned into "\".
    ''' </summary>
    Private Sub btnDescargarDocumento_Click(sender As Object, e As EventArgs) Handles btnDescargarDocumento.Click
        If lvInterprete.SelectedItems.Count = 0 Then Exit Sub
        Dim fila As Integer = lvInterprete.SelectedIndices(0)
        Dim pRemoto As String = "/archivo/emp_" & IDEMPRESAACTIVA & "/buzon/" & lvInterprete.Items(fila).SubItems(2).Text

        Select Case True
            Case PERMISO_CONEXION_LOCAL
                Dim almacenamientoDestino As String = My.Application.Info.DirectoryPath
                If Not IsDBNull(RWCONTROL.Item("almacenamiento_archivos")) Then
                    If RWCONTROL.Item("almacenamiento_archivos") <> "" Then almacenamientoDestino = RWCONTROL.Item("almacenamiento_archivos")
                End If
                AbrirConShell((almacenamientoDestino & pRemoto).Replace("/", "\"))
            Case PERMISO_CONEXION_REMOTA
                AbrirConShell(RWCONTROL.Item("webservice") & pRemoto)
        End Select
    End Sub
    ''' <summary>
    ''' The pattern is the concept's text before "/", so "LIQUIDO/ name" gives "LIQUIDO"; it routes
    ''' the next marked region in pbInterprete_MouseUp and shows the stored region.
    ''' </summary>
    Private Sub lvAsiento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvAsiento.SelectedIndexChanged

        If lvAsiento.SelectedItems.Count = 0 Then Exit Sub
        Dim fila As Integer = lvAsiento.SelectedIndices(0)
        Dim campo() As String = lvAsiento.Items(fila).SubItems(3).Text.ToString.Split("/")
        lbPatron.Text = campo(0)
        mapearImagenInterprete(lbPatron.Text)
    End Sub
    ''' <summary>
    ''' Enter on the entry list saves it, with the same checks as the Aceptar button.
    ''' </summary>
    Private Sub lvAsiento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lvAsiento.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            gravarAsiento()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the next page of the current document when lbId is empty. pdf_imagen takes a
    ''' zero-based page, so page 2 is index 1. The stored crop is reapplied like in cargarImagen.
    ''' </summary>
    Private Sub btnMaginaMas_Click(sender As Object, e As EventArgs) Handles btnMaginaMas.Click
        Dim pagina As Integer = lbPagina.Text
        pagina = pagina + 1
        If pagina <> Val(lbPagina.Text) Then
            If lbId.Text = "" Then

                Dim fila As Integer = lbFila.Text
                Dim documento As String = lvInterprete.Items(fila).SubItems(2).Text
                Dim nuevaImagen = pdf_imagen("buzon", documento, False, pagina - 1, Me.Name)
                imagenOriginalCompleta = New Bitmap(nuevaImagen)
                originalImage = New Bitmap(imagenOriginalCompleta)
                If lastCropRatio <> 1 Then
                    AplicarRecorteAutomatico(originalImage)
                End If

                pbInterprete.Image = originalImage
                pbInterprete.Refresh()
                lbPagina.Text = pagina
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the previous page, stopping at page 1; otherwise it works like btnMaginaMas_Click.
    ''' </summary>
    Private Sub btnPaginaMenos_Click(sender As Object, e As EventArgs) Handles btnPaginaMenos.Click
        If lbPagina.Text = 1 Then Exit Sub
        Dim pagina As Integer = lbPagina.Text
        pagina = pagina - 1
        If pagina <> Val(lbPagina.Text) Then
            If lbId.Text = "" Then

                Dim fila As Integer = lbFila.Text
                Dim documento As String = lvInterprete.Items(fila).SubItems(2).Text
                Dim nuevaImagen = pdf_imagen("buzon", documento, False, pagina - 1, Me.Name)
                imagenOriginalCompleta = New Bitmap(nuevaImagen)
                originalImage = New Bitmap(imagenOriginalCompleta)
                If lastCropRatio <> 1 Then
                    AplicarRecorteAutomatico(originalImage)
                End If

                pbInterprete.Image = originalImage
                pbInterprete.Refresh()
                lbPagina.Text = pagina
            End If
        End If
    End Sub

    Private Sub lvInterprete_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvInterprete.SelectedIndexChanged

    End Sub
End Class
