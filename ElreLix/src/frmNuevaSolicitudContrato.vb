Imports System.IO

''' <summary>
''' Formulario para que el asesorado pida un alta, una baja o una
''' modificación de contrato a su asesoría. Indica las condiciones del contrato
''' y adjunta los documentos de identidad del trabajador; la solicitud se
''' envía a la asesoría para que la revise.
''' </summary>
Public Class frmNuevaSolicitudContrato

    ''' <summary>Tipos de documento que se admiten como adjuntos.</summary>
    Private Shared ReadOnly extensiones As String() = {".pdf", ".jpg", ".jpeg", ".png",
        ".heic", ".tif", ".tiff", ".bmp", ".gif", ".doc", ".docx"}

    ''' <summary>Qué quiere pedir: «Alta», «Baja» o «Modificación».</summary>
    Private ReadOnly tipo As String

    Public Sub New(Optional ByVal tipoSolicitud As String = "Alta")
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Aplica el estilo común de la asesoría
        modAsesoriaUI.estiloAsesoria(Me)

        tipo = tipoSolicitud
        cbTipo.Items.AddRange(TiposContrato)
        ' Setting the index here runs cbTipo_SelectedIndexChanged, which sets chFin and the cause
        ' row for the first type.
        cbTipo.SelectedIndex = 0
        cbJornada.SelectedIndex = 0
        cbSalario.SelectedIndex = 0
        cbCausaBaja.SelectedIndex = 0
        cbTipoModificacion.SelectedIndex = 0
        dtInicio.Value = Date.Today
        ' This end date is only used if chFin is checked.
        dtFin.Value = Date.Today.AddMonths(6)
        dtBaja.Value = Date.Today
        dtEfectoModif.Value = Date.Today

        ' Muestra solo la sección que corresponde a este tipo de trámite y
        ' adapta los textos del formulario.
        tlpCondiciones.Visible = tipo = "Alta"
        tlpBaja.Visible = tipo = "Baja"
        tlpModificacion.Visible = tipo = "Modificación"
        Select Case tipo
            Case "Baja"
                cabecera.Titulo = "Baja de trabajador"
                cabecera.Subtitulo = "Indique el trabajador, la fecha y la causa de la baja"
                lbTituloCondiciones.Text = "Datos de la baja"
                lbTituloDocumentos.Text = "Documentos (opcional)"
                lbAyudaDocumentos.Text = "Si la tiene, adjunte la carta de baja voluntaria o la comunicación de despido. Arrastre aquí los archivos o pulse ""Añadir documentos""."
            Case "Modificación"
                cabecera.Titulo = "Modificación de contrato"
                cabecera.Subtitulo = "Indique el trabajador, desde cuándo y qué cambia en su contrato"
                lbTituloCondiciones.Text = "Modificación del contrato"
                lbTituloDocumentos.Text = "Documentos (opcional)"
                lbAyudaDocumentos.Text = "Si hay algún documento (acuerdo firmado, solicitud del trabajador...), adjúntelo. Arrastre aquí los archivos o pulse ""Añadir documentos""."
            Case Else
                cabecera.Titulo = "Alta de contrato"
        End Select
        Text = $"ElreLix · {cabecera.Titulo}"

        ' Selector de trabajador del programa para el resto de trámites (el
        ' alta es de personal nuevo y siempre se escribe a mano).
        Dim conTrabajador As Boolean = Not tipo = "Alta"
        lbObrero.Visible = conTrabajador
        cbObrero.Visible = conTrabajador
        If conTrabajador Then cargarObreros()
    End Sub

    ''' <summary>
    ''' Carga los trabajadores del programa en el selector. Si algo falla el
    ''' selector se oculta y el formulario sigue permitiendo escribir el
    ''' nombre a mano.
    ''' </summary>
    Private Sub cargarObreros()
        Try
            Dim dt As DataTable = tablaObreros()
            ' Permite reescribir el nombre con el CIF añadido
            Dim columna As DataColumn = dt.Columns("nombreCompleto")
            ' The column must be writable and have no length limit, or the loop below, which
            ' appends the CIF to every name, would fail.
            columna.ReadOnly = False
            columna.MaxLength = -1
            Dim fila As DataRow = dt.NewRow()
            ' An id of 0 marks the «Otro» row. ObreroElegido treats it as "no worker chosen", so
            ' no real worker may have id 0.
            fila("id") = 0
            fila("nombreCompleto") = "— Otro (escribir el nombre) —"
            fila("cif") = ""
            dt.Rows.InsertAt(fila, 0)
            For Each f As DataRow In dt.Rows
                ' The «Otro» row has an empty cif, so it keeps its text without a suffix.
                f("nombreCompleto") = f("nombreCompleto").ToString().Trim() & If(f("cif").ToString().Trim() = "", "", "  (" & f("cif").ToString().Trim() & ")")
            Next
            cbObrero.DisplayMember = "nombreCompleto"
            cbObrero.ValueMember = "id"
            cbObrero.DataSource = dt
            cbObrero.SelectedIndex = 0
        Catch ex As Exception
            ' Any failure while loading hides the selector. txtTrabajador stays editable, so the
            ' name can still be typed.
            lbObrero.Visible = False
            cbObrero.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Trabajador elegido en el selector, o Nothing si se quiere escribir a mano.
    ''' </summary>
    Private ReadOnly Property ObreroElegido As DataRowView
        Get
            Dim f As DataRowView = TryCast(cbObrero.SelectedItem, DataRowView)
            ' This returns Nothing both when nothing is selected and when «Otro» is selected.
            If f Is Nothing OrElse CInt(f("id")) = 0 Then Return Nothing
            Return f
        End Get
    End Property

    ''' <summary>Elegir un trabajador rellena el nombre tal y como está en la
    ''' ficha del programa (sin el CIF) y lo deja de solo lectura; «Otro»
    ''' libera el cuadro para escribirlo a mano.</summary>
    Private Sub cbObrero_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cbObrero.SelectionChangeCommitted
        Dim f As DataRowView = ObreroElegido
        If f Is Nothing Then
            txtTrabajador.ReadOnly = False
            txtTrabajador.Clear()
            txtTrabajador.Focus()
            Return
        End If
        Dim nombre As String = f("nombreCompleto").ToString()
        ' The selector shows "name  (cif)", so the text is cut at the last double space plus
        ' parenthesis to keep only the name: "Nombre Apellido  (B1)" gives "Nombre Apellido". When
        ' there is no suffix, corte is -1 and the whole name is kept.
        Dim corte As Integer = nombre.LastIndexOf("  (")
        txtTrabajador.Text = If(corte > 0, nombre.Substring(0, corte), nombre)
        txtTrabajador.ReadOnly = True
    End Sub

    ''' <summary>La fecha de fin solo se escribe si se marca.</summary>
    Private Sub chFin_CheckedChanged(sender As Object, e As EventArgs) Handles chFin.CheckedChanged
        dtFin.Enabled = chFin.Checked
    End Sub

    ''' <summary>Las horas a la semana importan si la jornada es parcial:
    ''' se desbloquean al elegirla y, si pasan a completa, vuelven a 40.</summary>
    Private Sub cbJornada_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbJornada.SelectedIndexChanged
        udHoras.Enabled = (cbJornada.SelectedIndex = 1)
        ' 40 is also udHoras.Maximum. A part-time value must be above 0 and below 40, or the send
        ' is rejected.
        If cbJornada.SelectedIndex = 0 Then udHoras.Value = 40
    End Sub

    ''' <summary>
    ''' Adapta el panel de condiciones al tipo de contrato pedido: marca la
    ''' fecha de fin en los temporales y muestra la causa (o la persona
    ''' sustituida) solo cuando hace falta; si no, la borra.
    ''' </summary>
    Private Sub cbTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTipo.SelectedIndexChanged
        ' This relies on the order of TiposContrato. Indices 2 to 5 get an end date, and only 2
        ' and 3 need a cause. btnEnviar checks the same indices 2 and 3.
        chFin.Checked = (cbTipo.SelectedIndex >= 2 AndAlso cbTipo.SelectedIndex <= 5)
        Select Case cbTipo.SelectedIndex
            Case 2
                lbCausa.Text = "Causa del contrato temporal *"
            Case 3
                lbCausa.Text = "Persona a la que sustituye y motivo *"
        End Select
        Dim porCausa As Boolean = (cbTipo.SelectedIndex = 2 OrElse cbTipo.SelectedIndex = 3)
        lbCausa.Visible = porCausa
        txtCausa.Visible = porCausa
        ' The cause is cleared because it is always sent as CausaTemporalidad. Without this, text
        ' typed for a temporary type would be sent with a permanent one.
        If Not porCausa Then txtCausa.Clear()
    End Sub

    ''' <summary>Acepta arrastrar archivos al cuadro de documentos.</summary>
    Private Sub lvDocumentos_DragEnter(sender As Object, e As DragEventArgs) Handles lvDocumentos.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy
    End Sub

    ''' <summary>Añade al cuadro los archivos arrastrados.</summary>
    Private Sub lvDocumentos_DragDrop(sender As Object, e As DragEventArgs) Handles lvDocumentos.DragDrop
        ' GetData can return Nothing, and añadir ignores that case.
        añadir(CType(e.Data.GetData(DataFormats.FileDrop), String()))
    End Sub

    ''' <summary>Quita el documento marcado del cuadro (la tecla Suprimir
    ''' también cuenta).</summary>
    Private Sub lvDocumentos_KeyDown(sender As Object, e As KeyEventArgs) Handles lvDocumentos.KeyDown
        If e.KeyCode = Keys.Delete Then quitarDocumento()
    End Sub

    ''' <summary>Ventana de selección de los documentos que se quieran adjuntar.</summary>
    Private Sub btnAnadirDocumentos_Click(sender As Object, e As EventArgs) Handles btnAnadirDocumentos.Click
        Using d As New OpenFileDialog() With {
                .Multiselect = True,
                .Title = "Documentos para la asesoría",
                .Filter = "Documentos e imágenes|*.pdf;*.jpg;*.jpeg;*.png;*.heic;*.tif;*.tiff;*.bmp;*.gif;*.doc;*.docx|Todos los archivos|*.*"}
            If d.ShowDialog(Me) = DialogResult.OK Then añadir(d.FileNames)
        End Using
    End Sub

    Private Sub btnQuitarDocumento_Click(sender As Object, e As EventArgs) Handles btnQuitarDocumento.Click
        quitarDocumento()
    End Sub

    ''' <summary>Incorpora los archivos elegidos; descarta lo que no sean
    ''' documentos, quita duplicados y avisa de qué no se ha admitido.</summary>
    Private Sub añadir(rutas As String())
        If rutas Is Nothing Then Return
        Dim descartados As New List(Of String)
        For Each ra In rutas
            ' Paths that are not existing files, such as dropped folders, are skipped without a
            ' warning.
            If Not File.Exists(ra) Then Continue For
            ' A file with no extension gets "", which is not in the list, so it is reported as
            ' rejected.
            If Not extensiones.Contains(Path.GetExtension(ra).ToLowerInvariant()) Then
                descartados.Add(Path.GetFileName(ra))
            ElseIf Not lvDocumentos.Items.Cast(Of ListViewItem)().Any(Function(i) CStr(i.Tag) = ra) Then
                Dim item As New ListViewItem(Path.GetFileName(ra)) With {.Tag = ra}
                item.SubItems.Add(Path.GetDirectoryName(ra))
                ' The size is divided as a floating-point number and rounded for display: 3000
                ' bytes shows as "3 KB".
                item.SubItems.Add((New FileInfo(ra).Length / 1024).ToString("N0") & " KB")
                lvDocumentos.Items.Add(item)
            End If
        Next
        If descartados.Count > 0 Then
            MsgBox("Solo se admiten PDF, fotos o documentos de Word. No se han añadido:" & vbCrLf & String.Join(vbCrLf, descartados), MsgBoxStyle.Information, "Aviso")
        End If
    End Sub

    Private Sub quitarDocumento()
        ' The selection is copied first, because removing items changes SelectedItems while it is
        ' being iterated.
        For Each item As ListViewItem In lvDocumentos.SelectedItems.Cast(Of ListViewItem)().ToList()
            lvDocumentos.Items.Remove(item)
        Next
    End Sub

    ''' <summary>
    ''' Valida el formulario (qué se valida depende del tipo de trámite),
    ''' confirma con un resumen y envía la solicitud, con un cursor de espera
    ''' mientras se envía.
    ''' </summary>
    Private Sub btnEnviar_Click(sender As Object, e As EventArgs) Handles btnEnviar.Click
        Dim pendientes As New List(Of String)
        If txtTrabajador.Text.Trim() = "" Then pendientes.Add("el nombre del trabajador")
        Select Case tipo
            Case "Baja"
                ' La fecha y la causa siempre tienen un valor elegido
            Case "Modificación"
                If txtDescripcionModif.Text.Trim() = "" Then pendientes.Add("la descripción del cambio")
            Case Else
                If txtPuesto.Text.Trim() = "" Then pendientes.Add("el puesto o categoría")
                If cbTipo.SelectedIndex >= 2 AndAlso cbTipo.SelectedIndex <= 3 AndAlso txtCausa.Text.Trim() = "" Then pendientes.Add("la causa del contrato temporal o la persona a la que sustituye")
                If cbJornada.SelectedIndex = 1 AndAlso (udHoras.Value <= 0 OrElse udHoras.Value >= 40) Then pendientes.Add("las horas a la semana de la jornada parcial")
                ' Identity documents are required only for an «Alta». For a «Baja» or a
                ' «Modificación» they are optional.
                If lvDocumentos.Items.Count = 0 Then pendientes.Add("el documento de identidad del trabajador")
                ' Only the date parts are compared, so an end date equal to the start date is
                ' accepted.
                If chFin.Checked AndAlso dtFin.Value.Date < dtInicio.Value.Date Then pendientes.Add("una fecha de fin posterior a la de inicio")
        End Select
        If pendientes.Count > 0 Then
            MsgBox("Falta indicar:" & vbCrLf & "- " & String.Join(vbCrLf & "- ", pendientes), MsgBoxStyle.Exclamation, cabecera.Titulo)
            Exit Sub
        End If

        Dim quePide As String
        Select Case tipo
            Case "Baja"
                quePide = "la baja de " & txtTrabajador.Text.Trim() & " (" & cbCausaBaja.Text & ", " & dtBaja.Value.ToString("dd/MM/yyyy") & ")"
            Case "Modificación"
                quePide = "la modificación del contrato de " & txtTrabajador.Text.Trim() & " (" & cbTipoModificacion.Text & ", desde el " & dtEfectoModif.Value.ToString("dd/MM/yyyy") & ")"
            Case Else
                quePide = "el contrato de " & txtTrabajador.Text.Trim() & " (" & cbTipo.Text & ", desde el " & dtInicio.Value.ToString("dd/MM/yyyy") & ")"
        End Select
        Dim con As String = If(lvDocumentos.Items.Count = 0, "", " con " & CStr(lvDocumentos.Items.Count) & If(lvDocumentos.Items.Count = 1, " documento", " documentos"))
        If MsgBox("¿Enviar a la asesoría la solicitud de " & quePide & con & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, cabecera.Titulo) <> MsgBoxResult.Yes Then Exit Sub

        ' Las condiciones del contrato que se envían con la solicitud
        Dim datos As New CondicionesContrato() With {.TipoSolicitud = tipo, .Trabajador = txtTrabajador.Text.Trim()}
        Dim obrero As DataRowView = ObreroElegido
        If obrero IsNot Nothing Then
            datos.IdObrero = CInt(obrero("id"))
            ' These are only set when a worker is picked from the program. A name typed by hand
            ' leaves IdObrero and NifTrabajador unset.
            datos.NifTrabajador = obrero("cif").ToString().Trim()
        End If
        Select Case tipo
            Case "Baja"
                datos.FechaEfecto = dtBaja.Value.Date
                datos.Motivo = cbCausaBaja.Text
                datos.DiasVacaciones = udVacacionesPendientes.Value
            Case "Modificación"
                datos.FechaEfecto = dtEfectoModif.Value.Date
                datos.Motivo = cbTipoModificacion.Text
                datos.Detalle = txtDescripcionModif.Text.Trim()
            Case Else
                datos.TipoContrato = cbTipo.Text
                datos.CausaTemporalidad = txtCausa.Text.Trim()
                datos.JornadaCompleta = (cbJornada.SelectedIndex = 0)
                datos.HorasSemanales = udHoras.Value
                datos.Horario = txtHorario.Text.Trim()
                datos.FechaInicio = dtInicio.Value.Date
                ' Without chFin checked, no end date is sent, even if dtFin holds a value.
                datos.FechaFin = If(chFin.Checked, CType(dtFin.Value.Date, Date?), Nothing)
                datos.Puesto = txtPuesto.Text.Trim()
                datos.CentroTrabajo = txtCentro.Text.Trim()
                ' A salary of 0 means "per the collective agreement", as the label says.
                datos.SalarioBruto = udSalario.Value
                datos.SalarioAnual = (cbSalario.SelectedIndex = 0)
                ' udPagas only allows whole values from 12 to 16, so the conversion cannot fail.
                datos.NumeroPagas = Convert.ToInt32(udPagas.Value)
                datos.PeriodoPrueba = txtPrueba.Text.Trim()
        End Select

        Dim rutas As List(Of String) = lvDocumentos.Items.Cast(Of ListViewItem)().Select(Function(i) CStr(i.Tag)).ToList()
        Me.Cursor = Cursors.WaitCursor
        ' enviarSolicitud returns "" on success. An exception is turned into a message and
        ' reported the same way.
        Dim error_ As String
        Try
            error_ = enviarSolicitud(datos, rutas, txtObservaciones.Text.Trim())
        Catch ex As Exception
            error_ = ex.Message
        Finally
            ' The cursor is restored in Finally so that an exception does not leave it stuck on
            ' wait.
            Me.Cursor = Cursors.Default
        End Try
        If error_ <> "" Then
            MsgBox("No se ha podido enviar la solicitud." & vbCrLf & error_, MsgBoxStyle.Exclamation, "Aviso")
            ' On failure the form stays open with its data, so the request can be sent again.
            Exit Sub
        End If
        MsgBox("Solicitud enviada. En el listado podrá seguir su estado y la respuesta de la asesoría.", MsgBoxStyle.Information, cabecera.Titulo)
        ' OK tells the caller that the request was sent. Cancelar only closes the form.
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Close()
    End Sub
End Class
