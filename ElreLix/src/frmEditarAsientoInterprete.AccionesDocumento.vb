' Handles the user actions of the invoice-interpreter form. These include paging the PDF preview,
' nudging or deleting OCR markers, the timed subaccount search, opening the supplier, customer and
' accounting-entry editors, and uploading, opening, linking or splitting mailbox documents. Most
' handlers branch on txtTipoDocumento: "Fact. Recibida" maps to suppliers, gastos folders and OCR
' rows in bdComunServer filtered by CIF, and "Fact. Expedida" maps to customers, ingresos folders
' and bdEmpresaServer. The selected lvInterprete row is shared state: subitem 2 holds the mailbox
' file name and subitem 4 the registered entry id. Labels carry the page, row, invoice id and year
' between handlers.
Option Explicit On
Imports System.IO
Imports System.ComponentModel
Imports System.Threading
Imports MySql.Data.MySqlClient
Imports System.Drawing

Partial Public Class frmEditarAsientoInterprete
    Inherits Form

    ''' <summary>
    ''' Advances the preview one page. lbPagina counts from 1 and the renderer receives npagina - 1,
    ''' so going from page 1 to page 2 requests index 1. Unfiled documents (lbId empty) are read
    ''' from the mailbox by the file name in the current row. Filed ones are read from the year
    ''' folder as factura_&lt;id&gt;.pdf.
    ''' </summary>
    Private Sub btnMaginaMas_Click(sender As Object, e As EventArgs) Handles btnMaginaMas.Click

        ' The label text is converted implicitly to Integer, so a non-numeric page label throws
        ' here.
        Dim npagina As Integer = lbPagina.Text
        npagina += 1
        If npagina <> Val(lbPagina.Text) Then
            If lbId.Text = "" Then
                ' lbFila holds the row index of the document currently shown, which is not
                ' necessarily the selected one.
                Dim npaginaDoc As Integer = lbFila.Text
                Dim nombreDoc As String = lvInterprete.Items(npaginaDoc).SubItems(2).Text

                Dim imagenPdf As Image = modComunes.pdf_imagen("buzon", nombreDoc, True, npagina - 1, Me.Name)
                If Not IsNothing(imagenPdf) Then
                    pbInterprete.Image.Dispose()
                    pbInterprete.Image = imagenPdf
                    Me.Refresh()
                Else
                    ' A null image, for example past the last page, leaves both the picture and
                    ' the page label unchanged, so the counter never goes beyond a renderable
                    ' page.
                    Exit Sub
                End If
            Else
                ' lbejercicio holds "/" followed by the year (see
                ' EjercicioActualToolStripMenuItem_Click). Removing the slash gives the numeric
                ' folder name that prefixes "/ingresos" or "/gastos".
                Dim ejerdoc As Integer = lbejercicio.Text.Replace("/", "")
                Dim nombreDoc As String = "factura_" & lbId.Text & ".pdf"
                Dim imagenPdf As Image = modComunes.pdf_imagen(ejerdoc & If(txtTipoDocumento.Text = "Fact. Expedida", "/ingresos", "/gastos"), nombreDoc, True, npagina - 1, Me.Name)
                If Not IsNothing(pbInterprete.Image) Then pbInterprete.Image.Dispose()
                pbInterprete.Image = imagenPdf
                lbPagina.Text = npagina
                Me.Refresh()
            End If
            lbPagina.Text = npagina
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the next-page handler. On page 1 nothing happens, so the zero-based index passed
    ''' to the renderer never goes below 0.
    ''' </summary>
    Private Sub btnPaginaMenos_Click(sender As Object, e As EventArgs) Handles btnPaginaMenos.Click
        ' String-to-number comparison: "1" counts as equal to 1.
        If lbPagina.Text <> 1 Then
            Dim npagina As Integer = lbPagina.Text
            npagina -= 1
            If npagina <> Val(lbPagina.Text) Then

                If lbId.Text = "" Then
                    Dim npaginaDoc As Integer = lbFila.Text
                    Dim nombreDoc As String = lvInterprete.Items(npaginaDoc).SubItems(2).Text

                    Dim imagenPdf As Image = modComunes.pdf_imagen("buzon", nombreDoc, True, npagina - 1, Me.Name)
                    ' When the mailbox render fails the old image stays, but the label still moves
                    ' down one page below.
                    If Not IsNothing(imagenPdf) Then
                        pbInterprete.Image.Dispose()
                        pbInterprete.Image = imagenPdf
                        Me.Refresh()
                    End If
                Else
                    Dim ejerdoc As Integer = lbejercicio.Text.Replace("/", "")
                    Dim nombreDoc As String = "factura_" & lbId.Text & ".pdf"
                    Dim imagenPdf As Image = modComunes.pdf_imagen(ejerdoc & If(txtTipoDocumento.Text = "Fact. Expedida", "/ingresos", "/gastos"), nombreDoc, True, npagina - 1, Me.Name)
                    If Not IsNothing(pbInterprete.Image) Then pbInterprete.Image.Dispose()
                    pbInterprete.Image = imagenPdf
                End If


                lbPagina.Text = npagina
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keyboard editing of the selected OCR marker: arrow keys move it one pixel, and Delete
    ''' removes it and clears its stored field. Any other key exits before reinterpretation, so only
    ''' moves and deletions trigger a new interpretation and save.
    ''' </summary>
    Private Sub pbInterprete_KeyDown(sender As Object, e As KeyEventArgs) Handles pbInterprete.KeyDown
        If Not IsNothing(pnMarcadorSeleccionado) Then
            Select Case e.KeyCode
                Case Is = Keys.Down
                    pnMarcadorSeleccionado.Top += 1
                Case Is = Keys.Up
                    pnMarcadorSeleccionado.Top -= 1
                Case Is = Keys.Right
                    pnMarcadorSeleccionado.Left += 1
                Case Is = Keys.Left
                    pnMarcadorSeleccionado.Left -= 1
                Case Is = Keys.Delete

                    pbInterprete.Controls.Remove(pnMarcadorSeleccionado)

                    If lbIdSubcuenta.Text <> "" Then
                        ' The OCR column is taken from the group box caption, lowercased and with
                        ' "tipo" removed; a caption "TipoFecha" would give the column "fecha". The
                        ' caption must therefore match a column of cont_facturas_ocr.
                        Dim campo As String = gbInterprete.Text.ToLower
                        campo = campo.Replace("tipo", "")

                        Select Case txtTipoDocumento.Text
                            Case Is = "Fact. Recibida"
                                ' Received-invoice templates are stored per supplier, so only the
                                ' row for the current subject's CIF is cleared.
                                execSql("UPDATE cont_facturas_ocr SET " & campo & "=NULL WHERE cif='" & MySqlHelper.EscapeString(lbCifSujeto.Text) & "'", bdComunServer)
                            Case Is = "Fact. Expedida"
                                execSql("UPDATE cont_facturas_ocr SET " & campo & "=NULL", bdEmpresaServer)
                        End Select

                    End If
                    ' Disposed only after removal from pbInterprete.Controls so the picture box no
                    ' longer references it.
                    pnMarcadorSeleccionado.Dispose()
                Case Else
                    Exit Sub
            End Select

            '////////////////////////////////////////////////////////////////////////
            '//Interpretamos tras mover el marcador
            '////////////////////////////////////////////////////////////////////////
            Dim interpretacion As String = modAsientosInterprete1.interpretarFagmentos()
            ' The recomputed text is shown and then persisted through guardarInterpretacionOcr, so
            ' the stored interpretation follows every marker change.
            lbInterprete.Text = interpretacion
            guardarInterpretacionOcr(interpretacion, Me)
        End If
    End Sub

    ''' <summary>
    ''' Delayed search: tmBusquedaConceptoSubcuenta adds 1 to this label on each tick, and the query
    ''' runs when the count reaches 3. Stopping the timer first keeps later ticks from firing the
    ''' query again. The first matching row fills both the suggestion label and txtSubcuenta; no
    ''' match or no result table clears both.
    ''' </summary>
    Private Sub lbTiempoBusqueda_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusqueda.TextChanged
        If lbTiempoBusqueda.Text = 3 Then
            tmBusquedaConceptoSubcuenta.Stop()
            Dim concepto As String = txtConceptoSubcuenta.Text

            Dim rw As DataTable
            Select Case txtTipoDocumento.Text
                Case Is = "Fact. Recibida"
                    ' Matches anywhere in "CIF concept", so typing either part of a supplier's tax
                    ' id or subaccount name finds it. The value is escaped before being embedded
                    ' in the LIKE pattern.
                    rw = consultar("SELECT cont_subcuentas.subcuenta, CONCAT(gast_proveedores.cif, ' ', cont_subcuentas.concepto) sujeto FROM cont_subcuentas JOIN gast_proveedores ON cont_subcuentas.idorigen=gast_proveedores.id WHERE origen='proveedor' And CONCAT(gast_proveedores.cif, ' ', cont_subcuentas.concepto) LIKE '%" & MySqlHelper.EscapeString(concepto) & "%'", bdEmpresaServer)
                Case Is = "Fact. Expedida"
                    rw = consultar("SELECT cont_subcuentas.subcuenta, CONCAT(ing_clientes.cif, ' ', cont_subcuentas.concepto) sujeto FROM cont_subcuentas JOIN ing_clientes ON cont_subcuentas.idorigen=ing_clientes.id WHERE origen='cliente' And CONCAT(ing_clientes.cif, ' ', cont_subcuentas.concepto) LIKE '%" & MySqlHelper.EscapeString(concepto) & "%'", bdEmpresaServer)
            End Select

            ' The query has already run at this point, but an empty concept always hides the
            ' suggestion regardless of its result.
            If txtConceptoSubcuenta.Text = "" Then
                lbsujerenciaSubcuenta.Text = ""
                lbsujerenciaSubcuenta.Visible = False
            Else
                ' rw stays Nothing when the document type is neither of the two cases, which is
                ' treated the same as no match.
                If Not IsNothing(rw) Then
                    If rw.Rows.Count > 0 Then
                        With lbsujerenciaSubcuenta
                            .Text = rw.Rows(0).Item("sujeto")
                            .Visible = True
                        End With
                        txtSubcuenta.Text = rw.Rows(0).Item("subcuenta")
                    Else
                        With lbsujerenciaSubcuenta
                            .Text = ""
                            .Visible = False
                        End With
                        txtSubcuenta.Text = ""
                    End If
                Else
                    With lbsujerenciaSubcuenta
                        .Text = ""
                        .Visible = False
                    End With
                    txtSubcuenta.Text = ""
                End If
            End If
        End If
    End Sub

    Private Sub tmBusquedaConceptoSubcuenta_Tick(sender As Object, e As EventArgs) Handles tmBusquedaConceptoSubcuenta.Tick
        ' Text plus 1 is numeric addition here, so "2" becomes 3; each tick moves the delayed
        ' search one step closer to running.
        lbTiempoBusqueda.Text += 1
    End Sub

    ''' <summary>
    ''' Opens the supplier or customer editor modally for lbIdSujeto. Lookup lists (streets,
    ''' countries and, for customers, representatives) are loaded before the record so its values
    ''' can be selected in them. After the dialog closes the subaccount is reloaded to pick up
    ''' edits.
    ''' </summary>
    Private Sub btnEditarSujeto_Click(sender As Object, e As EventArgs) Handles btnEditarSujeto.Click

        If lbIdSujeto.Text <> "" Then
            Select Case txtTipoDocumento.Text
                Case Is = "Fact. Recibida"
                    With frmEditarProveedor
                        .cargarVias()
                        .cargarPaises()

                        .lbid.Text = lbIdSujeto.Text
                        .cargarProveedor()
                        .ShowDialog()
                    End With
                Case Is = "Fact. Expedida"
                    With frmEditarCliente
                        .cargarVias()
                        .cargarPaises()
                        .cargarRepresentantes()

                        .lbid.Text = lbIdSujeto.Text
                        .cargarcliente()
                        .ShowDialog()
                    End With
            End Select


            cargarSubcuenta()
        End If
    End Sub

    ''' <summary>
    ''' lbRevisarDocumento "1" means the document is already filed, so its factura_&lt;id&gt;.pdf is
    ''' opened through the web service URL. Otherwise the mailbox file of the selected row is opened
    ''' from local storage or the web service.
    ''' </summary>
    Private Sub btnDescargarDocumento_Click(sender As Object, e As EventArgs) Handles btnDescargarDocumento.Click
        If lbRevisarDocumento.Text = "1" Then
            ' Remove(0, 1) drops the leading "/" of lbejercicio; a label without that slash would
            ' lose the first digit of the year.
            Dim ejercicio As Integer = lbejercicio.Text.Remove(0, 1)
            Dim idgasto As Integer = lbId.Text
            Dim rutaDoc As String = ""


            Select Case txtTipoDocumento.Text
                Case Is = "Fact. Recibida"
                    rutaDoc = "/archivo/emp_" & IDEMPRESAACTIVA & "/" & ejercicio & "/gastos/factura_" & idgasto & ".pdf"
                Case Is = "Fact. Expedida"
                    rutaDoc = "/archivo/emp_" & IDEMPRESAACTIVA & "/" & ejercicio & "/ingresos/factura_" & idgasto & ".pdf"
            End Select
            AbrirConShell(RWCONTROL("webservice") & rutaDoc)

        Else
            Dim fila As Integer = lvInterprete.SelectedIndices(0)
            Dim NombreDoc As String = "/archivo/emp_" & IDEMPRESAACTIVA & "/buzon/" & lvInterprete.Items(fila).SubItems(2).Text

            ' Select Case compares True against each permission flag and takes the first one that
            ' is True, so a local connection takes precedence when both flags are set; with
            ' neither set, nothing opens.
            Dim descargarDesdeServidor As Boolean = True
            Select Case descargarDesdeServidor
                Case Is = PERMISO_CONEXION_LOCAL
                    Dim ruta As String = My.Application.Info.DirectoryPath
                    ' The configured storage folder replaces the application folder only when it
                    ' is neither DBNull nor empty.
                    If Not IsDBNull(RWCONTROL("almacenamiento_archivos")) Then
                        If RWCONTROL("almacenamiento_archivos") <> "" Then
                            ruta = RWCONTROL("almacenamiento_archivos")
                        End If
                    End If
                    ' The URL-style path is turned into a Windows path by swapping slashes.
                    AbrirConShell((ruta & NombreDoc).Replace("/", "\"))
                Case Is = PERMISO_CONEXION_REMOTA
                    Dim archivo As String = (RWCONTROL("webservice") & NombreDoc)
                    AbrirConShell(archivo)
            End Select
        End If
    End Sub

    Private Sub VerAsientoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerAsientoToolStripMenuItem.Click
        If lvInterprete.SelectedItems.Count <> 0 Then
            Dim fila As Integer = lvInterprete.SelectedIndices(0)
            abrirAsientoRegistrado(fila)
        End If
    End Sub

    ''' <summary>
    ''' Subitem 4 holds the id of the accounting entry already registered for this row; rows without
    ''' one are ignored. The entry editor opens modally, locked with its lock box checked when the
    ''' user has write permission, otherwise read-only. Adding and deleting are hidden in both
    ''' cases.
    ''' </summary>
    Friend Sub abrirAsientoRegistrado(fila As Integer)
        If lvInterprete.Items(fila).SubItems(4).Text <> "" Then
            'SI ESTA REGISTRADO ABRIMOS EL FORMULARIO PARA REVISARLO, MODIFICARLO O ELIMINARLO
            Dim idasiento As Integer = lvInterprete.Items(fila).SubItems(4).Text
            With frmEditarAsiento
                .Text = "Modificar Asiento"
                .cargarActividades(0)

                .cargarAsiento(idasiento, 0, False)

                ' Marks which screen opened the entry editor.
                .lbDestino.Text = "AsientoInterprete"
                If permisoEscrituraContabilidad(1) Then
                    .chBloqueo.Checked = True
                    .chBloqueo.Visible = True
                    .btnAñadir.Visible = False
                    .btnEliminar.Visible = False
                Else
                    .btnAñadir.Visible = False
                    .btnEliminar.Visible = False
                    .chBloqueo.Visible = False
                    .gb1.Enabled = False
                    .PnAsiento.Enabled = False
                End If
                .ShowDialog()
            End With
            ' After the dialog, processing moves to the next row unless a duplicate invoice was
            ' flagged or this was the last row.
            If lbIdDuplicada.Text = "" AndAlso fila < lvInterprete.Items.Count - 1 Then
                siguienteDocumento()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Moves the selection one row down, resets the preview to page 1, loads its image and either
    ''' auto-interprets it (chAuto) or clears the number and focuses the subaccount box. Without a
    ''' selection, SelectedIndices(0) throws and the method exits early. finalizar is checked
    ''' whether or not a next row existed, and closes the form when it returns True.
    ''' </summary>
    Private Sub siguienteDocumento()
        Dim ifila As Integer = 0
        Try
            ifila = lvInterprete.SelectedIndices(0)
        Catch ex As Exception
            Exit Sub
        End Try
        ' Only the first selected item is deselected; the loop exits after one pass.
        For Each registro As ListViewItem In lvInterprete.SelectedItems
            registro.Selected = False
            Exit For
        Next

        ifila += 1

        If ifila < lvInterprete.Items.Count Then
            lbFila.Text = ifila
            lbPagina.Text = 1
            lvInterprete.SelectedItems.Clear()
            lvInterprete.Items(ifila).Selected = True

            cargarImagen(ifila)
            If chAuto.Checked Then
                iniciarInterprete()
            Else
                txtNumero.Text = ""
                txtSubcuenta.Select()
            End If
        End If

        If finalizar() Then
            cerrar()
        End If
    End Sub

    ''' <summary>
    ''' Linking moves the mailbox file before advancing, so siguienteDocumento starts from the row
    ''' just cleared.
    ''' </summary>
    Private Sub VincularDocumentoAlAsientoYaRegistradoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VincularDocumentoAlAsientoYaRegistradoToolStripMenuItem.Click
        If lvInterprete.SelectedItems.Count <> 0 Then
            VincularDocumentoAlAsientoYaRegistrado()
            siguienteDocumento()
        End If
    End Sub

    ''' <summary>
    ''' Files the selected mailbox document under an already registered entry. The entry's date
    ''' gives the year folder, the file is moved and renamed to factura_&lt;entry id&gt;.pdf in
    ''' gastos or ingresos, and the entry is flagged pdf=True. Subitems 1 to 4 of the row are then
    ''' blanked so it no longer counts as a pending document.
    ''' </summary>
    Friend Sub VincularDocumentoAlAsientoYaRegistrado()
        Dim fila As Integer = lvInterprete.SelectedIndices(0)
        If lvInterprete.Items(fila).SubItems(4).Text <> "" Then
            Dim idcontable As Integer = lvInterprete.Items(lvInterprete.SelectedIndices(0)).SubItems(4).Text
            ' The year comes from the entry date, not from lbejercicio, so the file lands in the
            ' folder of the year the entry was posted.
            Dim fechaAsiento As Date = consultar("SELECT * FROM cont_asientos WHERE cont_asientos.id=" & idcontable, bdEmpresaServer).Rows(0)("fecha")
            Dim ejercicio As Integer = fechaAsiento.Year

            Dim cuenta As String = ""
            Dim rutaArchivoOrigen As String = "emp_" & IDEMPRESAACTIVA & "/buzon/" & lvInterprete.Items(fila).SubItems(2).Text
            Select Case txtTipoDocumento.Text
                Case Is = "Fact. Recibida"
                    cuenta = "/emp_" & IDEMPRESAACTIVA & "/" & ejercicio & "/gastos"
                Case Is = "Fact. Expedida"
                    cuenta = "/emp_" & IDEMPRESAACTIVA & "/" & ejercicio & "/ingresos"
            End Select
            Dim rutaArchivoDestino As String = "factura_" & idcontable & ".pdf"

            renombraArchivosServidor(rutaArchivoOrigen, cuenta, rutaArchivoDestino)

            execSql("UPDATE cont_asientos SET pdf=True WHERE id=" & idcontable, bdEmpresaServer)

            With lvInterprete.Items(fila)
                .SubItems(1).Text = ""
                .SubItems(2).Text = ""
                .SubItems(3).Text = ""
                .SubItems(4).Text = ""
            End With

            limpiar(True)
        End If
    End Sub

    ''' <summary>
    ''' Shared "clear" menu item: it empties the TextBox on which the context menu was opened and
    ''' ignores any other kind of control.
    ''' </summary>
    Private Sub BorrarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsmBorrar.Click
        Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim contextMenu As ContextMenuStrip = CType(menuItem.Owner, ContextMenuStrip)
        If contextMenu IsNot Nothing AndAlso contextMenu.SourceControl IsNot Nothing Then
            Dim sourceControl As Control = contextMenu.SourceControl
            If TypeOf sourceControl Is TextBox Then
                Dim textBox As TextBox = CType(sourceControl, TextBox)
                textBox.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Offers exactly one action: "347" when the models box is empty, otherwise the clear item.
    ''' </summary>
    Private Sub cmsModelosAfectados_Opening(sender As Object, e As CancelEventArgs) Handles cmsModelosAfectados.Opening
        If txtModelosTotal.Text = "" Then
            tsm347.Visible = True
            tsmBorrar.Visible = False
        Else
            tsmBorrar.Visible = True
            tsm347.Visible = False
        End If
    End Sub

    Private Sub tsm347_Click(sender As Object, e As EventArgs) Handles tsm347.Click
        txtModelosTotal.Text = "347"
    End Sub

    ''' <summary>
    ''' Uploads the chosen files to the company mailbox. Each name is the timestamp prefix, the
    ''' original name stripped of "_", "-", spaces and "#", then "_" plus the selected activity,
    ''' behind a Gastos_ or Ingresos_ tag. For example "Factura 12_A-B#.pdf" with activity 5 becomes
    ''' "Gastos_&lt;prefix&gt;Factura12AB_5.pdf". Stripping the original's underscores keeps them
    ''' from mixing with the separators added here.
    ''' </summary>
    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadirDocumento.Click
        'Buscamos documentacion a cargar
        With ofdBuscar
            .Title = "Seleccionar la documentación a cargar"
            .FileName = ""
            .ShowDialog()

            ' The dialog result is not checked; an empty FileName is what signals that nothing was
            ' chosen.
            If .FileName <> "" Then
                Dim direccion As String = "Gastos"
                If txtTipoDocumento.Text = "Fact. Expedida" Then
                    direccion = "Ingresos"
                End If

                ' Timestamp with "-", ":" and spaces removed, shared by every file of this batch.
                Dim prefix As String = formatoFechaHoraDb(DateTime.Now).Replace("-", "").Replace(":", "").Replace(" ", "")
                'Mientras haya documentacion pendiente de enviar
                frmProgreso.Show()
                Dim totalDocumentos As Integer = ofdBuscar.FileNames.Length
                With frmProgreso
                    .pbProceso.Maximum = totalDocumentos
                End With

                For i = 0 To totalDocumentos - 1
                    Dim archivo As String = ofdBuscar.FileNames(i)
                    Dim nombreArchivoOrigen As String = prefix & Path.GetFileName(archivo).Replace("_", "").Replace("-", "")
                    nombreArchivoOrigen = nombreArchivoOrigen.Replace(" ", "")
                    nombreArchivoOrigen = nombreArchivoOrigen.Replace("#", "")

                    Dim pdfBase As String = Path.GetFileNameWithoutExtension(nombreArchivoOrigen)
                    Dim pdfExtension As String = Path.GetExtension(nombreArchivoOrigen)
                    nombreArchivoOrigen = pdfBase & "_" & txtActividad.SelectedValue & pdfExtension

                    Dim rutaDestino As String = direccion.Replace(" ", "") & "_" & nombreArchivoOrigen
                    ' The first failed upload closes the progress window and stops the batch;
                    ' files already sent stay in the mailbox and the list is not reloaded.
                    If publicarDocumentacion(archivo, IDEMPRESAACTIVA, "buzon", rutaDestino) = False Then
                        frmProgreso.Close()
                        Exit Sub
                    End If
                    frmProgreso.progreso(i)
                Next
                ' Pauses one second before reloading the mailbox list and notifying.
                Threading.Thread.Sleep(1000)

                cargarBuzon()
                notificarDespacho(direccion & " cargados")
                With frmProgreso
                    .progreso(totalDocumentos)
                    .Close()
                End With
            End If
        End With
    End Sub

    Private Sub btnEliminarDocumento_Click(sender As Object, e As EventArgs) Handles btnEliminarDocumento.Click
        eliminarDocumentoInterprete()
    End Sub

    ''' <summary>
    ''' Clears the stored reference marker (for the current supplier CIF when received) and reloads
    ''' and reinterprets the selected document. It differs from btnCentrarDocumento_Click only in
    ''' leaving omitirAlineacion unset.
    ''' </summary>
    Private Sub CentrarEInterpretarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CentrarEInterpretarToolStripMenuItem.Click
        If lvInterprete.Items.Count > 0 Then
            Select Case txtTipoDocumento.Text
                Case Is = "Fact. Recibida"
                    execSql("UPDATE cont_facturas_ocr SET referencia=Null WHERE cif='" & MySqlHelper.EscapeString(lbCifSujeto.Text) & "'", bdComunServer)
                Case Is = "Fact. Expedida"
                    execSql("UPDATE cont_facturas_ocr SET referencia=Null", bdEmpresaServer)
            End Select

            If lvInterprete.Items.Count <> 0 Then
                ' Throws when the list has items but none is selected.
                Dim ifila As Integer = lvInterprete.SelectedIndices(0)
                cargarDocumento(ifila)
                cargarSujetos()
                iniciarInterprete()
            End If
        End If
    End Sub

    Private Sub cmsInterpretar_Opening(sender As Object, e As CancelEventArgs) Handles cmsInterpretar.Opening
        ' The interpret menu only opens once a subaccount has been identified.
        If lbIdSubcuenta.Text = "" Then e.Cancel = True
    End Sub

    Private Sub btnCentrarDocumento_Click(sender As Object, e As EventArgs) Handles btnCentrarDocumento.Click
        If lvInterprete.Items.Count > 0 Then
            Select Case txtTipoDocumento.Text
                Case Is = "Fact. Recibida"
                    execSql("UPDATE cont_facturas_ocr SET referencia=Null WHERE cif='" & MySqlHelper.EscapeString(lbCifSujeto.Text) & "'", bdComunServer)
                Case Is = "Fact. Expedida"
                    execSql("UPDATE cont_facturas_ocr SET referencia=Null", bdEmpresaServer)
            End Select

            If lvInterprete.Items.Count <> 0 Then
                Dim ifila As Integer = lvInterprete.SelectedIndices(0)
                cargarDocumento(ifila)
                cargarSujetos()
                ' Set before iniciarInterprete so this run skips alignment, unlike the menu
                ' variant.
                omitirAlineacion = True
                iniciarInterprete()
            End If
        End If
    End Sub

    ''' <summary>
    ''' For received invoices outside the "RECARGO DE EQUIVALENCIA" regime, leaving VAT type box N
    ''' moves focus to base box N+1. The number is read from the control name: "txtTipoIva1" leaves
    ''' "1", and 1 + 1 selects txtBase2.
    ''' </summary>
    Private Sub txtTipoIva_LostFocus(sender As Object, e As EventArgs) Handles txtTipoIva3.LostFocus, txtTipoIva2.LostFocus, txtTipoIva1.LostFocus
        Dim cmbOrigen As ComboBox = sender

        Select Case txtTipoDocumento.Text
            Case Is = "Fact. Recibida"
                If rwActividad("regimen") <> "RECARGO DE EQUIVALENCIA" Then
                    Dim nBase As Integer = cmbOrigen.Name.Replace("txtTipoIva", "") + 1
                    ' Find(..., False) searches only direct children of gbCalculo, so txtBase2 and
                    ' txtBase3 must sit directly in it.
                    gbCalculo.Controls.Find("txtBase" & nBase, False)(0).Select()
                End If
            Case Is = "Fact. Expedida"


        End Select
    End Sub

    ''' <summary>
    ''' After confirmation, resolves the selected mailbox PDF to a local path or web service URL,
    ''' empties the descomposicionPdf folder and downloads the PDF into it with DescargarPdf.
    ''' </summary>
    Private Sub btnDescomponerPdf_Click(sender As Object, e As EventArgs) Handles btnDescomponerPdf.Click
        If MsgBox("¿Descomponer PDF?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Aviso") = MsgBoxResult.Yes Then
            Dim fila As Integer = lvInterprete.SelectedIndices(0)
            Dim NombreDoc As String = "/archivo/emp_" & IDEMPRESAACTIVA & "/buzon/" & lvInterprete.Items(fila).SubItems(2).Text
            Dim ruta As String = My.Application.Info.DirectoryPath

            Select Case (True)
                Case Is = PERMISO_CONEXION_LOCAL
                    If Not IsDBNull(RWCONTROL("almacenamiento_archivos")) Then
                        If RWCONTROL("almacenamiento_archivos") <> "" Then
                            ruta = RWCONTROL("almacenamiento_archivos")
                        End If
                    End If
                    NombreDoc = (ruta & NombreDoc).Replace("/", "\")
                Case Is = PERMISO_CONEXION_REMOTA
                    NombreDoc = (RWCONTROL("webservice") & NombreDoc)
            End Select

            ' Combina la ruta con la carpeta
            Dim rutaPdf As String = ruta & "/descomposicionPdf"

            ' Crear la carpeta 'descomposicionPdf' si no existe
            If Not Directory.Exists(rutaPdf) Then
                Directory.CreateDirectory(rutaPdf)
            End If

            ' Vaciar todos los archivos en la carpeta 'descomposicionPdf'
            Dim archivos As String() = Directory.GetFiles(rutaPdf)
            ' Existing files are deleted first so the folder holds only this document's output.
            For Each archivo As String In archivos
                File.Delete(archivo)
            Next

            DescargarPdf(NombreDoc, rutaPdf)
        End If

    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        eliminarDocumentoInterprete()
    End Sub

    ''' <summary>
    ''' Opens the stored AI interpretation of the selected mailbox file, which shares its name with
    ''' a .json extension; "doc.pdf" becomes "doc.json" under the same buzon path.
    ''' </summary>
    Private Sub btnInterpretacionIa_Click(sender As Object, e As EventArgs) Handles btnInterpretacionIa.Click
        Dim fila As Integer = lvInterprete.SelectedIndices(0)
        Dim NombreDoc As String = "/archivo/emp_" & IDEMPRESAACTIVA & "/buzon/" & lvInterprete.Items(fila).SubItems(2).Text

        NombreDoc = Path.ChangeExtension(NombreDoc, ".json")

        AbrirConShell(RWCONTROL("webservice") & NombreDoc)
    End Sub

    Private Sub EjercicioActualToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EjercicioActualToolStripMenuItem.Click
        ' Stored with a leading "/", the format the paging and download handlers strip or remove.
        lbejercicio.Text = "/" & Date.Now.Year
    End Sub

    Private Sub lbejercicio_Click(sender As Object, e As EventArgs) Handles lbejercicio.Click
    End Sub

    Private Sub lbRevisarDocumento_Click(sender As Object, e As EventArgs) Handles lbRevisarDocumento.Click
    End Sub

    Private Sub lvInterprete_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvInterprete.SelectedIndexChanged

    End Sub
End Class
