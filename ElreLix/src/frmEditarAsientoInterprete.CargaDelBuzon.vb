' Fills the list of pending documents (the "buzón") for the current document type, either from a
' local folder or over SFTP. For remote files it also reads the same-named JSON beside each file
' to show the incidences it records. It can instead list accounting entries flagged for review,
' and it loads the customers or suppliers table that interpretation matches against. The rest
' handles the interpreter buttons, a one-off automatic pass over the list, and the blue crosshair
' that follows the mouse over the image. txtTipoDocumento drives every branch: "Fact. Expedida"
' selects income/customers and "Fact. Recibida" selects expenses/suppliers.
Imports System.IO
Imports System.Text
Imports MySql.Data.MySqlClient
Imports Newtonsoft.Json.Linq
Imports Renci.SshNet
Imports Renci.SshNet.Sftp

Partial Public Class frmEditarAsientoInterprete
    Inherits System.Windows.Forms.Form

#Region "Automatico"
    ''' <summary>
    ''' Reloads tbSujetos first, then takes the first true branch of Select Case True. Local storage
    ''' wins when both permissions are set, and nothing is listed when neither is. Either way, the
    ''' first row is then selected and loaded.
    ''' </summary>
    Friend Sub cargarBuzon()
        cargarSujetos()
        Select Case True
            Case PERMISO_CONEXION_LOCAL
                Dim dir As String = My.Application.Info.DirectoryPath
                ' A non-null, non-empty "almacenamiento_archivos" replaces the application folder
                ' as the storage root.
                If Not IsDBNull(RWCONTROL("almacenamiento_archivos")) AndAlso RWCONTROL("almacenamiento_archivos") <> "" Then
                    dir = RWCONTROL("almacenamiento_archivos")
                End If
                ' For example, root "D:\datos" and company 5 give "D:\datos\archivo\emp_5\buzon".
                ' CreateDirectory does nothing if the folder already exists, so GetFiles below
                ' never fails for a missing folder.
                Dim directorio As String = dir & "\archivo\emp_" & IDEMPRESAACTIVA & "\buzon"
                Directory.CreateDirectory(directorio)
                Dim repositorio As String = "Gastos"
                If txtTipoDocumento.Text = "Fact. Expedida" Then
                    repositorio = "Ingresos"
                End If
                ' Clearing first keeps Items(contador) pointing at the row just added.
                lvInterprete.Items.Clear()
                Dim archivos() As String = Directory.GetFiles(directorio)
                Dim contador As Integer = 0
                For Each archivo As String In archivos
                    Dim infoArchivo As New FileInfo(archivo)
                    ' Only the text before the first underscore counts, and the match is
                    ' case-sensitive. "Gastos_0001.pdf" matches "Gastos", but a name with no
                    ' underscore is compared whole. Any extension is accepted here.
                    If infoArchivo.Name.Split("_")(0) = repositorio Then
                        lvInterprete.Items.Add("")
                        ' Columns: blank text, file date, file name, incidence, blank, mark,
                        ' blank.
                        lvInterprete.Items(contador).SubItems.Add(infoArchivo.LastWriteTime.ToShortDateString)
                        lvInterprete.Items(contador).SubItems.Add(infoArchivo.Name)
                        lvInterprete.Items(contador).SubItems.Add("")
                        lvInterprete.Items(contador).SubItems.Add("")
                        lvInterprete.Items(contador).SubItems.Add("")
                        contador += 1
                    End If
                Next
            Case PERMISO_CONEXION_REMOTA
                frmProgreso.Show()
                Dim directorio As String
                ' Rows(0) throws if the application's control table is empty. The host comes from
                ' the company control row, and the user and password come from this one.
                Dim rwControlApp As DataRow = modConexionApp.consultar("SELECT * FROM control").Rows(0)
                Dim host As String = RWCONTROL("servidor")
                Dim puerto As Integer = 22
                Dim user As String = rwControlApp("usuarioservidor")
                ' The path has no leading slash, so the server resolves it against the login's
                ' starting directory. For company 5 it is "httpdocs/archivo/emp_5/buzon".
                directorio = "httpdocs/archivo/emp_" & IDEMPRESAACTIVA & "/buzon"
                If user = "asesoria" Then user = "asesoria_org"
                Dim pass As String = rwControlApp("contrasenaservidor")
                Dim repositorio As String = "Gastos"
                If txtTipoDocumento.Text = "Fact. Expedida" Then
                    repositorio = "Ingresos"
                End If
                Dim sftp As Renci.SshNet.SftpClient
                sftp = New Renci.SshNet.SftpClient(host, puerto, user, pass)
                Try
                    sftp.Connect()
                    ' Unlike the local branch, only PDF and common image extensions pass. Also,
                    ' "Gastos"/"Ingresos" may appear anywhere in the name, in any case, so
                    ' "2024_ingresos.PNG" counts as income.
                    Dim files = sftp.ListDirectory(directorio).Where(Function(f)
                                                                         Return Not f.IsDirectory AndAlso (f.Name.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) OrElse
                         f.Name.EndsWith(".jpg", StringComparison.OrdinalIgnoreCase) OrElse
                         f.Name.EndsWith(".jpeg", StringComparison.OrdinalIgnoreCase) OrElse
                         f.Name.EndsWith(".png", StringComparison.OrdinalIgnoreCase) OrElse
                         f.Name.EndsWith(".tiff", StringComparison.OrdinalIgnoreCase) OrElse
                         f.Name.EndsWith(".bmp", StringComparison.OrdinalIgnoreCase)) AndAlso
                         f.Name.IndexOf(repositorio, StringComparison.OrdinalIgnoreCase) >= 0
                                                                     End Function).ToList()
                    ' The bar runs from 0 to the number of filtered files and advances by one per
                    ' file, so it ends full.
                    frmProgreso.pbProceso.Minimum = 0
                    frmProgreso.pbProceso.Maximum = files.Count
                    frmProgreso.pbProceso.Value = 0
                    Dim contadorItem = 0
                    Dim contadorPBaux = 0
                    For Each archivo In files
                        Dim motivoExclusion As String = ""

                        ' Busco la misma ruta con la extensión .json
                        Dim nombreBase As String = Path.GetFileNameWithoutExtension(archivo.Name)
                        Dim nombreJson As String = nombreBase & ".json"
                        Dim rutaJson As String = directorio.TrimEnd("/"c) & "/" & nombreJson

                        ' Without a sidecar JSON the incidence stays empty and the row gets no
                        ' mark.
                        If sftp.Exists(rutaJson) Then
                            motivoExclusion = indicenciasJson(sftp, directorio, archivo)
                        End If
                        ' Si pasó todos los filtros, añadimos al ListView
                        Dim item = lvInterprete.Items.Add("")
                        item.SubItems.Add(archivo.LastWriteTime.ToShortDateString())
                        item.SubItems.Add(archivo.Name)
                        item.SubItems.Add(motivoExclusion)
                        item.SubItems.Add("")
                        ' "x" goes in the same column that cargarRevision marks for entries under
                        ' review.
                        item.SubItems.Add(If(motivoExclusion <> "", "x", ""))
                        item.SubItems.Add("")
                        contadorItem += 1
                        contadorPBaux += 1
                        frmProgreso.pbProceso.Value = contadorPBaux
                        frmProgreso.progreso(contadorPBaux)
                        ' Lets the progress form repaint and the window respond while each file is
                        ' processed.
                        Application.DoEvents()
                    Next
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
                Finally
                    ' Runs on success and failure alike, so the session is closed and the progress
                    ' form never stays open.
                    If sftp IsNot Nothing AndAlso sftp.IsConnected Then
                        sftp.Disconnect()
                    End If
                    frmProgreso.Close()
                End Try
        End Select
        ' lbFila keeps the current row as text, and other methods read it back as an integer.
        If lvInterprete.Items.Count > 0 Then
            lvInterprete.SelectedItems.Clear()
            lvInterprete.Items(0).Selected = True
            lbFila.Text = 0
            cargarImagen(lbFila.Text)
            pbInterprete.Controls.Clear()
            txtSubcuenta.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Downloads the JSON beside the file into memory and gathers its incidences into one line. It
    ''' returns "" when there is no JSON or nothing is recorded. For example, motivo "Duplicada" and
    ''' errores ["Sin CIF","Total no cuadra"] give "Duplicada / Sin CIF / Total no cuadra".
    ''' </summary>
    Private Function indicenciasJson(sftp As SftpClient, directorio As String, archivo As SftpFile) As String
        Dim motivoExclusion As String = ""

        ' Busco la misma ruta con la extensión .json
        Dim nombreBase As String = Path.GetFileNameWithoutExtension(archivo.Name)
        Dim nombreJson As String = nombreBase & ".json"
        Dim rutaJson As String = directorio.TrimEnd("/"c) & "/" & nombreJson

        If sftp.Exists(rutaJson) Then
            Using ms As New MemoryStream()
                sftp.DownloadFile(rutaJson, ms)
                ms.Position = 0
                ' The bytes are decoded as UTF-8 regardless of what the server wrote.
                Dim jsonText As String = Encoding.UTF8.GetString(ms.ToArray())

                ' Throws on malformed JSON or a root that is not an object. The error reaches
                ' cargarBuzon's Catch and ends that listing.
                Dim jsonObj = JObject.Parse(jsonText)

                ' Inicializamos una lista para guardar todas las incidencias
                Dim listaIncidencias As New List(Of String)

                ' 1) motivo_procesamiento (string principal)
                Dim motivo = jsonObj("motivo_procesamiento")?.ToString()
                If Not String.IsNullOrWhiteSpace(motivo) Then
                    listaIncidencias.Add(motivo)
                End If

                ' 2) También comprobamos si hay un array más largo en ["validacion"]["errores"]
                Dim erroresToken = jsonObj("validacion")?("errores")
                If erroresToken IsNot Nothing AndAlso erroresToken.Type = JTokenType.Array Then
                    For Each e In erroresToken
                        ' Each array element is added as its own text, and blank or
                        ' whitespace-only entries are dropped.
                        If Not String.IsNullOrWhiteSpace(e.ToString()) Then
                            listaIncidencias.Add(e.ToString())
                        End If
                    Next
                End If

                ' 3) Unimos todas las incidencias con " / " como separador
                motivoExclusion = String.Join(" / ", listaIncidencias)

            End Using
        End If
        Return motivoExclusion
    End Function
    ''' <summary>
    ''' Fills the form-level tbSujetos that interpretarFactura receives. Any other document type
    ''' leaves the previous table in place. Both queries drop rows whose CIF equals the active
    ''' company's own, escaped before it is embedded in the literal. Rows are sorted by subaccount
    ''' frequency, most used first.
    ''' </summary>
    Private Sub cargarSujetos()
        Select Case txtTipoDocumento.Text
            Case "Fact. Expedida"
                ' Customers with a 430 or 440 subaccount. The LEFT JOIN ... ON 1=1 pairs every
                ' customer row with every OCR row. When the OCR table is empty, each customer
                ' still appears once, with null OCR columns.
                tbSujetos = modConexionServer.consultar("SELECT ing_clientes.nombrecomercial, CONCAT(ing_clientes.nombre, ' ', ing_clientes.apellido1, ' ', ing_clientes.apellido2) AS sujeto, " &
            "ing_clientes.cif, ing_clientes.telefono, ing_clientes.telefono2, ing_clientes.fax, ing_clientes.email, " &
            "cont_subcuentas.subcuenta AS codSubcuenta, ocr.* FROM ing_clientes JOIN cont_subcuentas ON " &
            "ing_clientes.id = cont_subcuentas.idorigen LEFT JOIN (SELECT * FROM cont_facturas_ocr) AS ocr ON 1=1 WHERE " &
            "ing_clientes.cif <> '" & MySqlHelper.EscapeString(RWEMPRESA("cif").ToString()) & "' AND ( SUBSTRING(cont_subcuentas.subcuenta, 1, 3) = '430' OR " &
            "SUBSTRING(cont_subcuentas.subcuenta, 1, 3) = '440')" &
            " ORDER BY cont_subcuentas.frecuencia DESC", bdEmpresaServer)
            Case "Fact. Recibida"
                ' Suppliers with a 400 or 410 subaccount, joined by CIF to the OCR table in the
                ' "<USUARIOSERVIDOR>_god_comun" schema. They are tagged with the constant column
                ' tipo = 'gasto'.
                tbSujetos = modConexionServer.consultar("SELECT gast_proveedores.nombrecomercial, CONCAT(gast_proveedores.nombre,' ',gast_proveedores.apellido1,' ', gast_proveedores.apellido2) AS sujeto, " &
            " gast_proveedores.cif, gast_proveedores.telefono, gast_proveedores.telefono2, gast_proveedores.fax, gast_proveedores.email," &
            " cont_subcuentas.subcuenta AS codSubcuenta, cont_facturas_ocr.id, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.referencia," &
            " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.fecha, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.numero," &
            " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.base1, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.base2," &
            " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.base3, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.base4," &
            " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.iva1, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.iva2," &
            " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.iva3, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.iva4," &
            " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.re1, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.re2," &
            " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.re3, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.re4," &
            " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.ret1, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.ret2," &
            " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.ret3, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.ret4," &
            " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.total, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.comas," &
            " 'gasto' tipo " &
            "FROM gast_proveedores JOIN cont_subcuentas ON gast_proveedores.id=cont_subcuentas.idorigen LEFT JOIN " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr ON " &
            "gast_proveedores.cif=" & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.cif " &
            "WHERE gast_proveedores.cif<>'" & MySqlHelper.EscapeString(RWEMPRESA("cif").ToString()) & "' AND " &
            "(SUBSTRING(cont_subcuentas.subcuenta, 1, 3)='400' OR SUBSTRING(cont_subcuentas.subcuenta, 1, 3)='410')" &
            " ORDER BY cont_subcuentas.frecuencia DESC", bdEmpresaServer)
        End Select
    End Sub
    ''' <summary>
    ''' Lists entries whose revisar flag is set for the current type, one row per entry via GROUP
    ''' BY, ordered by date then document number. lbRevisarDocumento is set to 1 and btnInterpretar
    ''' is disabled while the list is in review mode.
    ''' </summary>
    Friend Sub cargarRevision()
        lbRevisarDocumento.Text = 1
        btnInterpretar.Enabled = False
        Select Case txtTipoDocumento.Text
            Case "Fact. Recibida"
                ' Only entries with a basecalculo line are included. documento reads "Numero:
                ' <documento> de <name>", using the supplier's full name.
                Dim tbInterprete As DataTable = modConexionServer.consultar("SELECT cont_asientos.id, cont_asientos.fecha, CONCAT('Numero: ',cont_asientos.documento,' de ',gast_proveedores.nombre,' ', gast_proveedores.apellido1,' ', gast_proveedores.apellido2) documento, 'Revisar documento' incidencia " &
                                                  "FROM cont_asientos " &
                                                  "JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento " &
                                                  "LEFT JOIN gast_proveedores ON cont_asientos.idsujeto=gast_proveedores.id " &
                                                  "JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id " &
                                                  "WHERE cont_asientos.origen='Fact. Recibida' And cont_apuntes.basecalculo=true And cont_asientos.revisar=TRUE " &
                                                  "GROUP BY cont_asientos.id " &
                                                  "ORDER BY cont_asientos.fecha ASC, cont_asientos.documento ASC", bdEmpresaServer)
                ' Items(i) is the row just added only if lvInterprete was empty before the loop.
                ' Each row gets the same columns as the mailbox, with "x" in the mark column and a
                ' yellow background.
                For i As Integer = 0 To tbInterprete.Rows.Count - 1
                    lvInterprete.Items.Add(tbInterprete.Rows(i).Item("id"))
                    lvInterprete.Items(i).SubItems.Add(tbInterprete.Rows(i).Item("fecha"))
                    lvInterprete.Items(i).SubItems.Add(tbInterprete.Rows(i).Item("documento"))
                    lvInterprete.Items(i).SubItems.Add(tbInterprete.Rows(i).Item("incidencia"))
                    lvInterprete.Items(i).SubItems.Add("")
                    lvInterprete.Items(i).SubItems.Add("x")
                    lvInterprete.Items(i).BackColor = Color.Yellow
                Next
                If lvInterprete.Items.Count > 0 Then
                    lvInterprete.SelectedItems.Clear()
                    lvInterprete.Items(0).Selected = True
                    ' Opens the first entry once any rows exist.
                    cargarDocumento(0)
                End If
            Case "Fact. Expedida"
                ' Same query as for received invoices, but the name comes from the customer.
                Dim tbInterprete As DataTable = modConexionServer.consultar("SELECT cont_asientos.id, cont_asientos.fecha, CONCAT('Numero: ',cont_asientos.documento,' de ',ing_clientes.nombre,' ', ing_clientes.apellido1,' ', ing_clientes.apellido2) documento, 'Revisar documento' incidencia 
FROM cont_asientos 
JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento 
LEFT JOIN ing_clientes ON cont_asientos.idsujeto=ing_clientes.id 
JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id 
WHERE cont_asientos.origen='Fact. Expedida' And cont_apuntes.basecalculo=true And cont_asientos.revisar=TRUE 
GROUP BY cont_asientos.id
ORDER BY cont_asientos.fecha ASC, cont_asientos.documento ASC", bdEmpresaServer)
                For i As Integer = 0 To tbInterprete.Rows.Count - 1
                    lvInterprete.Items.Add(tbInterprete.Rows(i).Item("id"))
                    lvInterprete.Items(i).SubItems.Add(tbInterprete.Rows(i).Item("fecha"))
                    lvInterprete.Items(i).SubItems.Add(tbInterprete.Rows(i).Item("documento"))
                    lvInterprete.Items(i).SubItems.Add(tbInterprete.Rows(i).Item("incidencia"))
                    lvInterprete.Items(i).SubItems.Add("")
                    lvInterprete.Items(i).SubItems.Add("x")
                    lvInterprete.Items(i).BackColor = Color.Yellow
                Next
                If lvInterprete.Items.Count > 0 Then
                    lvInterprete.SelectedItems.Clear()
                    lvInterprete.Items(0).Selected = True
                    cargarDocumento(0)
                End If
        End Select
    End Sub
#End Region

#Region "Interprete"

    Private Sub btnGravar_Click(sender As Object, e As EventArgs) Handles btnGravar.Click
        ' The interpreter pass below passes True instead.
        gravar(False)
    End Sub
    Private Sub btnInterpretar_Click(sender As Object, e As EventArgs) Handles btnInterpretar.Click
        iniciarInterprete()

    End Sub
    ''' <summary>
    ''' The control panel is disabled while interpretarFactura runs and re-enabled afterwards. If
    ''' lbIdSubcuenta holds a value after the call, editing moves to the "Fecha" step. Otherwise the
    ''' subaccount search opens.
    ''' </summary>
    Private Sub iniciarInterprete()
        txtSubcuenta.Select()
        pnControlesInterprete.Enabled = False
        limpiar(False)
        Const SIN_BUSCAR_SUBCUENTA As Boolean = False
        Const INTERPRETE_AUTOMATICO As Boolean = False
        interpretarFactura(Me, tbSujetos, SIN_BUSCAR_SUBCUENTA, INTERPRETE_AUTOMATICO, PBORIGEN_W, PBORIGEN_H)

        pnControlesInterprete.Enabled = True

        If lbIdSubcuenta.Text <> "" Then
            gbInterprete.Text = "Fecha"
            mapearImagenInterprete(gbInterprete.Text)
            txtSubcuenta.SelectAll()
        Else
            buscarSubCuenta("AsientoInterprete_subcuenta")

        End If
    End Sub
    ''' <summary>
    ''' Redraws the current image 10 pixels right and down on a white canvas of the same size. The
    ''' original's right and bottom 10-pixel edges are cut off. An image must already be loaded, or
    ''' bmp is Nothing and Width throws.
    ''' </summary>
    Private Sub btnInterpretarAutomatico_Click(sender As Object, e As EventArgs) Handles btnInterpretarAutomatico.Click
        Dim bmp As Bitmap = CType(pbInterprete.Image, Bitmap)
        Dim offsetX As Double = 10
        Dim offsetY As Double = 10
        ' Crear un nuevo bitmap con las dimensiones sin zoom
        Dim newBmp As New Bitmap(bmp.Width, bmp.Height)
        Using g As Graphics = Graphics.FromImage(newBmp)
            g.Clear(Color.White)
            g.DrawImage(bmp, New Rectangle(CInt(offsetX), CInt(offsetY),
                                            bmp.Width, bmp.Height))
        End Using
        ' Mostrar el bitmap resultante sin zoom
        pbInterprete.Image = newBmp
        ' The old bitmap is disposed only after the picture box holds the new one.
        bmp.Dispose()
        pbInterprete.Refresh()
    End Sub
    ''' <summary>
    ''' Walks from the row in lbFila to the end and skips rows with an empty name column. Each later
    ''' row is cleared, selected and loaded, and row 0 is interpreted as already shown. Each
    ''' interpretation runs with SIN_BUSCAR_SUBCUENTA set to True and is saved only when
    ''' interpretarFactura returns True.
    ''' </summary>
    Private Sub interpreteAutomatico()
        btnInterpretarAutomatico.UseWaitCursor = False
        ' Non-numeric text in lbFila makes this conversion throw.
        Dim fila As Integer = lbFila.Text
        For i = fila To lvInterprete.Items.Count - 1
            If lvInterprete.Items(i).SubItems(2).Text <> "" Then
                If i > 0 Then
                    limpiar(True)
                    For Each item As ListViewItem In lvInterprete.SelectedItems
                        item.Selected = False
                        Exit For
                    Next
                    If i < lvInterprete.Items.Count Then
                        lbFila.Text = i
                        lvInterprete.SelectedItems.Clear()
                        lvInterprete.Items(i).Selected = True
                        cargarImagen(i)
                    End If
                    pbInterprete.Refresh()
                End If
                Const SIN_BUSCAR_SUBCUENTA As Boolean = True
                Const INTERPRETE_AUTOMATICO As Boolean = False
                Dim facturaInterpretada As Boolean = interpretarFactura(Me, tbSujetos, SIN_BUSCAR_SUBCUENTA, INTERPRETE_AUTOMATICO, PBORIGEN_W, PBORIGEN_H)
                pnEditor.Refresh()
                If facturaInterpretada Then gravar(True)
            End If
        Next
    End Sub

    Private Sub txtTipoDocumento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoDocumento.SelectedIndexChanged
        ' Only user changes, with the combo focused, reload anything, so setting the type from
        ' code does not trigger a reload. Order: operation types, today's taxes, clear, then the
        ' mailbox.
        If txtTipoDocumento.Focused Then
            cargarTipos_operacion()
            cargarImpuestos(Date.Now, "")
            limpiar(True)
            cargarBuzon()
        End If
    End Sub

    Private Sub pbInterprete_MouseDown(sender As Object, e As MouseEventArgs) Handles pbInterprete.MouseDown
        Dim mouseX = e.X
        Dim mouseY = e.Y
        ' When interpretacionY is not at its default, the click keeps that Y and only X follows
        ' the mouse.
        If interpretacionY <> Nothing Then mouseY = interpretacionY
        modAsientosInterprete1.NuevaInterpretacion(Me, mouseX, mouseY)
    End Sub
    Private Sub pbInterprete_MouseMove(sender As Object, e As MouseEventArgs) Handles pbInterprete.MouseMove
        ' These are the form-level fields read by the Paint handler, not the locals in MouseDown.
        mouseX = e.X
        mouseY = e.Y
        pbInterprete.Invalidate()
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Dragging with the left button passes the live position to tamañoReferencia.
            modAsientosInterprete1.tamañoReferencia(mouseX, mouseY)
        End If
    End Sub

    Private Sub pbInterprete_MouseEnter(sender As Object, e As EventArgs) Handles pbInterprete.MouseEnter

    End Sub
    Private Sub pbInterprete_MouseLeave(sender As Object, e As EventArgs) Handles pbInterprete.MouseLeave

    End Sub
    Private Sub pbInterprete_Paint(sender As Object, e As PaintEventArgs) Handles pbInterprete.Paint
        Dim g As Graphics = e.Graphics
        ' The crosshair spans the whole picture box through the last mouse position. Invalidate in
        ' MouseMove makes it follow the cursor.
        g.DrawLine(Pens.Blue, 0, mouseY, pbInterprete.Width, mouseY)
        g.DrawLine(Pens.Blue, mouseX, 0, mouseX, pbInterprete.Height)
    End Sub
#End Region

End Class
