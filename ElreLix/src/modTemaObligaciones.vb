''' <summary>
''' Restyles an already built form into the themed look. AplicarTemaModelo runs at most once per
''' form, using Tag "tema" as the marker. It shifts undocked controls down by ALTO_CABECERA,
''' enlarges the client area by the same amount and inserts a header panel taken from a temporary
''' form built by prepararFormulario. It also adds a draft button to the first ToolStrip and then
''' restyles each top-level control through estiloSuperior. PuedeModificar decides whether the
''' subtitle gets a read-only notice.
''' </summary>
Module modTemaObligaciones

    Private Const ALTO_CABECERA As Integer = 64

    ' ==================== PERMISOS (escritura en este módulo) ====================

    Friend Function PuedeModificar(indicePermiso As Integer) As Boolean
        Try
            ' The translated permission is split on commas and only the second field is read.
            ' Fewer than two fields means allowed, and any exception means denied.
            Dim dPer() As String = traducirPermiso(CType(RWUSUARIOACTIVO("permisoObligaciones"), String), indicePermiso).Split(","c)
            If dPer.Length < 2 Then Return True
            Dim b As Boolean
            ' "True"/"False" in any letter case are parsed directly. Otherwise only "1" grants, so
            ' "x,1" gives True and "x,0" gives False.
            If Boolean.TryParse(dPer(1).Trim, b) Then Return b ' En algunos módulos el permiso es True/False
            Return dPer(1).Trim = "1"
        Catch
            Return False
        End Try
    End Function

    ' ==================== CABECERA MODELO ====================

    Friend Sub AplicarTemaModelo(f As Form, titulo As String, icono As Image, subtitulo As String, Optional indicePermiso As Integer = -1)
        ' Any other Tag value is overwritten here, and later calls on the same form do nothing.
        If f.Tag Is Nothing OrElse f.Tag.ToString <> "tema" Then
            f.Tag = "tema"
            If indicePermiso >= 0 AndAlso Not PuedeModificar(indicePermiso) Then
                subtitulo &= "  ·  Solo consulta (sin permiso de modificación)"
            End If
            f.SuspendLayout()
            For Each c As Control In f.Controls
                ' Docked controls are left to the layout engine. An undocked control at Top 10
                ' moves to 74.
                If c.Dock = DockStyle.None Then c.Top += ALTO_CABECERA
            Next
            ' The height grows by the same 64 pixels so the shifted controls keep their bottom
            ' margin.
            f.ClientSize = New Size(f.ClientSize.Width, f.ClientSize.Height + ALTO_CABECERA)
            f.Text = "ElreLix · " & titulo
            f.Font = New Font("Segoe UI", f.Font.Size)
            Dim cabecera As Panel = CabeceraModelo(titulo, subtitulo, icono)
            f.Controls.Add(cabecera)
            ' Sent to the back of the z-order, so if the panel is docked WinForms lays it out
            ' before the other docked controls.
            cabecera.SendToBack()
            ' Only the first top-level ToolStrip gets the button. The lambda defers finding the
            ' draft origin until the click.
            Dim tsSup As ToolStrip = f.Controls.OfType(Of ToolStrip)().FirstOrDefault()
            If tsSup IsNot Nothing Then
                ' Referencia al contenedor cuando se pulse el elemento
                modBorradorModelos.AgregarBoton(tsSup, Function() OrigenBorrador(f))
            End If
            For Each c As Control In f.Controls
                ' Only direct children are visited, including the new header. Nested controls are
                ' untouched here.
                estiloSuperior(c)
            Next
            f.ResumeLayout(True)
        End If
    End Sub

    ' ==================== ORIGEN DEL BORRADOR ====================
    '
    ' Nombre de contenedor estándar del modelo original. Si el formulario lo
    ' tiene, pasa a ser el origen del borrador; si no, es un modelo "ajeno"
    ' (la copia del manual) y se usa el TabControl1.
    '
    Private Function OrigenBorrador(f As Form) As Control
        ' The recursive search accepts pnModelo only if it has children. Otherwise it falls back
        ' to TabControl1, and then to pn itself, which may be Nothing or empty.
        Dim pn As Control = f.Controls.Find("pnModelo", True).FirstOrDefault
        If pn IsNot Nothing AndAlso pn.Controls.Count > 0 Then
            Return pn
        End If
        Dim tc As Control = f.Controls.Find("TabControl1", True).FirstOrDefault
        If tc IsNot Nothing Then Return tc
        Return pn
    End Function

    Private Function CabeceraModelo(titulo As String, subtitulo As String, icono As Image) As Panel
        ' A throwaway form is built only to borrow its header panel. First() throws if
        ' prepararFormulario adds no Panel.
        Dim base As New Form
        prepararFormulario(base, titulo, 400, 300, icono, subtitulo)
        Dim pnlCab As Panel = base.Controls.OfType(Of Panel)().First()
        ' The panel is removed before Dispose so it is not disposed along with the form.
        base.Controls.Remove(pnlCab)
        base.Dispose()
        pnlCab.Height = ALTO_CABECERA
        Return pnlCab
    End Function

    ' ==================== TRATADO DE BOTONES ====================
    '   - Tira de herramientas principal
    '   - Botones de aplicación de períodos
    '   - Otras etiquetas

    Private Sub estiloSuperior(c As Control)
        ' Branches are exclusive. A thin panel named pnPeriodo… gets the period styling, not the
        ' accent colour.
        If TypeOf c Is ToolStrip Then
            With CType(c, ToolStrip)
                .BackColor = Color.White
                .Font = New Font("Segoe UI", 9)
                .GripStyle = ToolStripGripStyle.Hidden
                .Padding = New Padding(6, 2, 6, 2)
                .RenderMode = ToolStripRenderMode.System

                For Each t As ToolStripItem In .Items
                    If TypeOf t Is ToolStripButton OrElse TypeOf t Is ToolStripDropDownButton OrElse
                       TypeOf t Is ToolStripSplitButton Then
                        ' The display style is switched only when the item has both an image and
                        ' text.
                        If t.Image IsNot Nothing AndAlso t.Text <> "" Then
                            t.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                        End If
                        t.ForeColor = ColorCabecera
                        t.Padding = New Padding(4, 0, 4, 0)
                    End If
                Next
            End With
        ElseIf TypeOf c Is Panel AndAlso c.Name.StartsWith("pnPeriodo") Then
            c.BackColor = Color.White
            For Each b As Button In c.Controls.OfType(Of Button)()
                With b
                    .FlatStyle = FlatStyle.Flat
                    .FlatAppearance.BorderColor = ColorBorde
                    .FlatAppearance.MouseOverBackColor = ColorSeleccion
                    .BackColor = Color.White
                    .ForeColor = ColorCabecera
                    .Font = New Font("Segoe UI", 9, FontStyle.Bold)
                    .Cursor = Cursors.Hand
                End With
            Next
            For Each p As Panel In c.Controls.OfType(Of Panel)()
                If p.Name = "pnSelecControl" Then
                    p.BackColor = ColorAcento
                End If
            Next
        ElseIf TypeOf c Is Panel AndAlso c.Height <= 3 Then
            ' Panels 3 pixels high or less are treated as accent lines.
            c.BackColor = ColorAcento
        ElseIf TypeOf c Is Label OrElse TypeOf c Is CheckBox Then
            ' The size becomes 9 and only bold is kept, so italic or underline is dropped.
            c.Font = New Font("Segoe UI", 9, If(c.Font.Bold, FontStyle.Bold, FontStyle.Regular))
            c.ForeColor = ColorCabecera
        ElseIf TypeOf c Is NumericUpDown Then
            c.Font = New Font("Segoe UI", 10, FontStyle.Bold)
            c.ForeColor = ColorCabecera
        ElseIf TypeOf c Is Button Then
            estiloBoton(CType(c, Button))
        End If
    End Sub


End Module
