''' <summary>
''' Windows form for preparing a Modelo 036 file for one company. On load it fetches the company's
''' data through modModelo036 and fills the controls with suggested defaults. While the user edits,
''' ActualizarHabilitados enables or disables controls to match the chosen declaration type and
''' checkboxes. Both generate buttons call Generar, which reads the controls into an Opciones036,
''' shows any validation warnings and writes the file. The loaded data is kept in _datos and reused
''' on every generation.
''' </summary>
Public Class frmModelo036

    Private ReadOnly _idEmpresa As Integer
    ''' <summary>
    ''' Stays Nothing if loading fails, and Generar checks for that before doing anything.
    ''' </summary>
    Private _datos As modModelo036.Datos036

    ''' <summary>
    ''' Designer constructor: _idEmpresa stays 0 here.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Friend Sub New(idEmpresa As Integer)
        InitializeComponent()
        _idEmpresa = idEmpresa
    End Sub

    ' ===== Habilitado según lo marcado =====
    Private Sub ActualizarHabilitados(sender As Object, e As EventArgs) Handles cbTipo.SelectedIndexChanged, chkSinIva.CheckedChanged, chkRepresentantes.CheckedChanged
        ' Declaration type code from the combo: "A" for index 0, "M" for index 1 and "B" for index
        ' 2.
        Dim tipo As String = TipoSeleccionado()
        gbModificacion.Enabled = (tipo = "M")
        txtCausaBaja.Enabled = (tipo = "B")
        ' The start combo is usable only for type "A" and only while chkSinIva is unchecked.
        cbInicioIva.Enabled = (tipo = "A") AndAlso Not chkSinIva.Checked
        chkCaja.Enabled = Not chkSinIva.Checked
        cbCausaRepresentacion.Enabled = chkRepresentantes.Checked
        cbTipoRepresentacion.Enabled = chkRepresentantes.Checked
        cbTituloRepresentacion.Enabled = chkRepresentantes.Checked
    End Sub

    Private Sub btnGenerar_Click(sender As Object, e As EventArgs) Handles btnGenerar.Click
        Generar(False)
    End Sub

    Private Sub btnGenerarAbrir_Click(sender As Object, e As EventArgs) Handles btnGenerarAbrir.Click
        Generar(True)
    End Sub

    Private Sub frmModelo036_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' On failure the form closes right away, so none of the defaults below are applied.
            _datos = modModelo036.CargarDatos(_idEmpresa)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modelo 036", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Close()
            Return
        End Try

        Dim o As modModelo036.Opciones036 = modModelo036.OpcionesPorDefecto(_idEmpresa, _datos)

        ' Resumen de la empresa declarada
        Dim fila As DataRow = _datos.Empresa
        ' For a natural person the first name and both surnames are joined with spaces. If both
        ' surnames are empty, "Ana" becomes "Ana  ", and the Trim on the next line removes the
        ' trailing spaces.
        Dim nombre As String = If(_datos.EsPersonaFisica, modModelo036.Texto(fila, "nombre") & " " & modModelo036.Texto(fila, "apellido1") & " " & modModelo036.Texto(fila, "apellido2"), modModelo036.Texto(fila, "nombre"))
        lbEmpresa.Text = _datos.Nif & "  " & nombre.Trim() & "   (" & _datos.Actividades.Rows.Count & " actividades, " & _datos.Locales.Rows.Count & " locales, " & _datos.Representantes.Rows.Count & " representantes)"

        ' Valores por defecto editables
        cbTipo.SelectedIndex = 0
        dtpEfectos.Value = o.FechaEfectos
        dtpFirma.Value = Date.Today
        txtLugar.Text = o.Lugar
        chkAvisos.Checked = o.AvisosEmailMovil
        cbInicioIva.SelectedIndex = 0
        chkSinIva.Checked = o.SinIva
        chkRoi.Checked = o.Roi
        ' Maps "EO" to index 2 and "EDN" to index 1. Any other value gives index 0, which
        ' LeerOpciones reads back as "EDS".
        cbMetodoIrpf.SelectedIndex = If(o.MetodoIrpf = "EO", 2, If(o.MetodoIrpf = "EDN", 1, 0))
        chkPagos.Checked = o.PagosFraccionados
        chkIS.Checked = o.ImpuestoSociedades
        If o.FechaConstitucion.HasValue Then
            dtpConstitucion.Value = o.FechaConstitucion.Value
            dtpConstitucion.Checked = True
        Else
            dtpConstitucion.Checked = False
        End If
        ' Ticked only for an entity that is not a natural person and has at least one
        ' representative.
        chkRepresentantes.Checked = (Not _datos.EsPersonaFisica AndAlso _datos.Representantes.Rows.Count > 0)
        cbCausaRepresentacion.SelectedIndex = If(_datos.EsPersonaFisica, 1, 0)
        ' Index 2 when there are two or more representatives, otherwise index 0.
        cbTipoRepresentacion.SelectedIndex = If(_datos.Representantes.Rows.Count > 1, 2, 0)
        cbTituloRepresentacion.SelectedIndex = 0
        chkSocios.Checked = _datos.SinPersonalidadJuridica
        chk700.Checked = o.RetTrabajo
        chk702.Checked = o.RetArrendamientos

        ' Sólo aplica a personas físicas en IRPF, y a sociedades en el bloque propio
        gbIrpf.Enabled = _datos.EsPersonaFisica
        gbSociedad.Enabled = Not _datos.EsPersonaFisica
        chkSocios.Enabled = _datos.SinPersonalidadJuridica

        ' Called explicitly because an assignment above that leaves a value unchanged raises no
        ' event, and the enabled states must still match the final defaults.
        ActualizarHabilitados(Nothing, EventArgs.Empty)
    End Sub

    ' ===== Construcción y generación =====

    Private Function TipoSeleccionado() As String
        Select Case cbTipo.SelectedIndex
            Case 1
                Return "M"
            Case 2
                Return "B"
            Case Else
                Return "A"
        End Select
    End Function

    Private Function LeerOpciones() As modModelo036.Opciones036
        Dim o As New modModelo036.Opciones036

        ' Declaración
        o.Tipo = TipoSeleccionado()
        o.FechaEfectos = dtpEfectos.Value.Date
        o.FechaFirma = dtpFirma.Value.Date
        o.Lugar = txtLugar.Text.Trim()
        o.CausaBaja = txtCausaBaja.Text.Trim()
        o.AvisosEmailMovil = chkAvisos.Checked
        For Each marca In clbModificacion.CheckedItems
            ' Keeps only the first three characters of each checked item's text.
            o.CasillasModificacion.Add(marca.ToString().Substring(0, 3))
        Next
        ' A type "A" declaration never carries modification boxes, even if some were left checked.
        If o.Tipo = "A" Then o.CasillasModificacion.Clear()

        ' IVA
        o.SinIva = chkSinIva.Checked
        ' Combo index 1 gives "504", and any other index gives "502".
        o.InicioIva = If(cbInicioIva.SelectedIndex = 1, "504", "502")
        ' Forced to False with chkSinIva, because the disabled chkCaja can still hold a checked
        ' state.
        o.CriterioCaja = (chkCaja.Checked AndAlso Not chkSinIva.Checked)
        o.Roi = chkRoi.Checked
        o.Redeme = chkRedeme.Checked

        ' IRPF
        o.MetodoIrpf = If(cbMetodoIrpf.SelectedIndex = 2, "EO", If(cbMetodoIrpf.SelectedIndex = 1, "EDN", "EDS"))
        o.PagosFraccionados = chkPagos.Checked

        ' Sociedad
        o.ImpuestoSociedades = chkIS.Checked
        Dim partes() As String = txtCierre.Text.Split("/"c)
        ' Accepts only "day/month" with the day in 1–31 and the month in 1–12. For example "30/06"
        ' gives CierreDia 30 and CierreMes 6. Text such as "30-06" or "x/6" fails the check (Val
        ' of non-numeric text is 0), so the fields keep their Opciones036 defaults.
        If partes.Length = 2 AndAlso Val(partes(0)) >= 1 AndAlso Val(partes(0)) <= 31 AndAlso Val(partes(1)) >= 1 AndAlso Val(partes(1)) <= 12 Then
            o.CierreDia = CInt(Val(partes(0)))
            o.CierreMes = CInt(Val(partes(1)))
        End If

        ' Retenciones
        o.RetTrabajo = chk700.Checked
        o.RetProfesionales = chk701.Checked
        o.RetArrendamientos = chk702.Checked

        ' Representantes y socios
        o.FechaConstitucion = If(dtpConstitucion.Checked, CType(dtpConstitucion.Value.Date, Date?), Nothing)
        o.FormaJuridica = txtFormaJuridica.Text.Trim()
        o.IncluirRepresentantes = chkRepresentantes.Checked
        o.CausaRepresentacion = If(cbCausaRepresentacion.SelectedIndex = 1, "V", "L")
        ' Stores the first two characters of the selected text.
        o.TipoRepresentacion = cbTipoRepresentacion.Text.Substring(0, 2)
        o.TituloRepresentacion = cbTituloRepresentacion.Text.Substring(0, 2)
        o.IncluirSocios = chkSocios.Checked

        Return o
    End Function

    Private Sub Generar(abrirAeat As Boolean)
        ' Guards against a form whose data failed to load.
        If _datos Is Nothing Then Return

        Try
            Dim opciones As modModelo036.Opciones036 = LeerOpciones()
            ' An empty list means no warnings. Otherwise the user can still choose to go ahead.
            Dim avisos As List(Of String) = modModelo036.Validar(_datos, opciones)
            If avisos.Count > 0 Then
                If MessageBox.Show("Revise antes de generar:" & vbCrLf & vbCrLf & "• " & String.Join(vbCrLf & "• ", avisos) & vbCrLf & vbCrLf & "¿Generar el fichero de todas formas?", "Modelo 036", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then Return
            End If

            Dim rutaFichero As String = modModelo036.GenerarFichero(_datos, opciones)
            Try
                ' Clipboard failures are swallowed so the file path is still reported.
                Clipboard.SetText(rutaFichero)
            Catch
                ' sin portapapeles disponible
            End Try

            ' One path opens the online form and explains how to import the file. The other only
            ' offers to open the folder that contains the file.
            If abrirAeat Then
                AbrirConShell("https://www1.agenciatributaria.gob.es/wlpl/OVCT-CXEW/DialogoRepresentacion?ref=%2Fwlpl%2FBU36-M036%2FMOD036%2Findex.zul")
                MessageBox.Show("Fichero generado:" & vbCrLf & rutaFichero & vbCrLf & vbCrLf & "La ruta está copiada en el portapapeles. En el formulario 036 de la Sede use la opción Importar y elija este fichero; revise las páginas, valide y firme.", "Modelo 036", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf MessageBox.Show("Fichero generado:" & vbCrLf & rutaFichero & vbCrLf & vbCrLf & "¿Abrir la carpeta?", "Modelo 036", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                AbrirConShell(System.IO.Path.GetDirectoryName(rutaFichero))
            End If
        Catch ex As Exception
            ' Catches errors from reading options, validating, writing the file or opening the
            ' shell, and reports them without closing the form.
            MessageBox.Show("No se ha podido generar el modelo 036:" & vbCrLf & ex.Message, "Modelo 036", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
