Option Strict On

Imports System.Runtime.InteropServices

''' <summary>
''' ────────────────────────────────────────────────────────────────
''' MÓDULO DE TEMA VISUAL  (marca ElreLix)
''' ────────────────────────────────────────────────────────────────
''' Aplica transparentemente la paleta corporativa y la cabecera
''' ElreLix (degradado, logo, empresa) a TODAS las
''' ventanas, SIN tocar ni recompilar el código de los formularios
''' existentes.
'''
''' Detecta cada ventana que se muestra con un gancho global
''' (CBT_ACTIVATE) y la tematiza al aparecer, recorriendo su árbol
''' de controles.
'''
''' PARA APAGAR EL TEMA DE UN VISTAZO: pon  ACTIVADO = False.
''' Así no se engancha nada y la aplicación queda idéntica a como
''' está ahora.
''' </summary>
Module modTema

    ''' <summary>Interruptor maestro. True = se aplica el tema.</summary>
    Public Const ACTIVADO As Boolean = True

    ' ── Icono corporativo reutilizable ────────────────────────────
    Private _icono As Icon

    ' ── Gancho global para detectar ventanas nuevas ──────────────
    Private Const WH_CBT As Integer = 5
    Private Const HCBT_ACTIVATE As Integer = 5
    <DllImport("user32.dll", SetLastError:=True)>
    Private Function SetWindowsHookEx(idHook As Integer, lpfn As HookProc,
                                       hMod As IntPtr, dwThreadId As Integer) As IntPtr
    End Function
    <DllImport("user32.dll")>
    Private Function CallNextHookEx(hhk As IntPtr, nCode As Integer,
                                    wParam As IntPtr, lParam As IntPtr) As IntPtr
    End Function
    <DllImport("kernel32.dll")>
    Private Function GetCurrentThreadId() As Integer
    End Function
    Private Delegate Function HookProc(nCode As Integer, wParam As IntPtr,
                                        lParam As IntPtr) As IntPtr
    ''' <summary>
    ''' Kept in a module field because native code holds only a function pointer. A delegate
    ''' reachable only from the unmanaged hook could be collected, and the next hook call would then
    ''' fail.
    ''' </summary>
    Private _procGancho As HookProc
    Private _gancho As IntPtr

    ' ── Paleta institucional ──────────────────────────────────────
    ' Azul profundo, azules claros suaves y acento rosa vivo
    Public ReadOnly AzulOscuro As Color = Color.FromArgb(38, 58, 85) ' cabecera, azul primario
    Public ReadOnly Azul As Color = Color.FromArgb(58, 84, 120)   ' botón principal
    Public ReadOnly AzulClaro As Color = Color.FromArgb(214, 228, 245)
    Public ReadOnly AzulMedio As Color = Color.FromArgb(190, 210, 235)
    Public ReadOnly Acento As Color = Color.FromArgb(194, 30, 140)
    Public ReadOnly Fondo As Color = Color.FromArgb(246, 248, 251)
    Public ReadOnly Borde As Color = Color.FromArgb(205, 213, 224)
    Public ReadOnly LineaTabla As Color = Color.FromArgb(228, 233, 240)
    Public ReadOnly FilaAlterna As Color = Color.FromArgb(244, 247, 251)

    ' Formularios ya tratados (evita doble procesamiento)
    Private ReadOnly _formulariosTratados As New HashSet(Of IntPtr)
    ' Contenedores ya vigilados (evita suscribirse dos veces)
    Private ReadOnly _contenedoresVigilados As New HashSet(Of Control)

    ' ═════════════════════════════════════════════════════════════
    ' VENTANAS SIN CABECERA
    ' Formularios donde la cabecera (icono + título + empresa +
    ' degradado) sería redundante o estorba. Dos caminos para no
    ' poner cabecera a un formulario:
    '   - Añadir un elemento aquí. Se ha de comprobar el nombre del
    '     formulario, no el texto de la ventana.
    '       ej.  VentanasSinCabecera.Add("frmProgreso")
    '   - O poner al formulario Tag = "sinCabecera" en el designer
    '     (sobrevive a las regeneraciones de Visual Studio).
    ' ═════════════════════════════════════════════════════════════
    Public Const PONER_CABECERA As Boolean = True
    ''' <summary>
    ''' Compared with Form.Name ignoring case; the window caption plays no part.
    ''' </summary>
    Public ReadOnly VentanasSinCabecera As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "frmPrincipal", "frmProgreso"   ' shell / progreso
    }

    ' ═════════════════════════════════════════════════════════════
    ' CABECERAS ANTIGUAS
    ' Muchos formularios ya traían su propia franja-título (un Label
    ' de color arriba del formulario). Cuando existe, se oculta y la
    ' cabecera nueva ocupa su sitio.
    ' Pon QUITAR_TITULO_ANTIGUO = False para desactivar esto.
    ' ═════════════════════════════════════════════════════════════
    Public Const QUITAR_TITULO_ANTIGUO As Boolean = True
    ' Alto fijo de la cabecera nueva, uniforme en todas las ventanas.
    Private Const ALTO_CABECERA As Integer = 64

    ''' <summary>Arranca el tema. Llamar una sola vez desde Main.</summary>
    Public Sub Inicializar()
        ' With the switch off, no hook is installed and nothing in the application changes.
        If Not ACTIVADO Then Exit Sub
        Try
            ' Must run before any window is created, which is another reason Inicializar goes
            ' first in Main.
            Application.EnableVisualStyles()
            ' Menús y barras en blanco con filetes azules (CORPORATIVO.md §4.1).
            ToolStripManager.Renderer = New ToolStripProfessionalRenderer(New ColoresMenus) With {.RoundedEdges = False}
            ' The name must match the embedded resource exactly. Without it there is no corporate
            ' icon, and headers have no image.
            Using s = GetType(modTema).Assembly.GetManifestResourceStream("ElreLix.icono.ico")
                If s IsNot Nothing Then _icono = New Icon(s)
            End Using
            _procGancho = AddressOf ProcesarGancho
            ' Zero module handle plus the current thread id install a thread-local hook. Only
            ' windows of the thread that calls Inicializar are seen, so it must run on the UI
            ' thread before the first form is shown.
            _gancho = SetWindowsHookEx(WH_CBT, _procGancho, IntPtr.Zero, GetCurrentThreadId())
        Catch
            ' Si algo falla, la app funciona sin tema (red de seguridad).
        End Try
    End Sub

    ''' <summary>Colores de menús y barras del renderer corporativo
    ''' (blanco con filetes azules, CORPORATIVO.md §4.1).</summary>
    Private Class ColoresMenus
        Inherits ProfessionalColorTable
        ''' <summary>
        ''' Begin and end pairs that return the same colour give flat fills. Toolbars alone fade
        ''' from white to Fondo.
        ''' </summary>
        Public Overrides ReadOnly Property MenuStripGradientBegin() As Color
            Get
                Return Color.White
            End Get
        End Property
        Public Overrides ReadOnly Property MenuStripGradientEnd() As Color
            Get
                Return Color.White
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripGradientBegin() As Color
            Get
                Return Color.White
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripGradientMiddle() As Color
            Get
                Return Color.White
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripGradientEnd() As Color
            Get
                Return Fondo
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripBorder() As Color
            Get
                Return Borde
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripDropDownBackground() As Color
            Get
                Return Color.White
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripContentPanelGradientBegin() As Color
            Get
                Return Fondo
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripContentPanelGradientEnd() As Color
            Get
                Return Fondo
            End Get
        End Property
        Public Overrides ReadOnly Property StatusStripGradientBegin() As Color
            Get
                Return Fondo
            End Get
        End Property
        Public Overrides ReadOnly Property StatusStripGradientEnd() As Color
            Get
                Return Fondo
            End Get
        End Property
        Public Overrides ReadOnly Property ImageMarginGradientBegin() As Color
            Get
                Return Fondo
            End Get
        End Property
        Public Overrides ReadOnly Property ImageMarginGradientMiddle() As Color
            Get
                Return Fondo
            End Get
        End Property
        Public Overrides ReadOnly Property ImageMarginGradientEnd() As Color
            Get
                Return Fondo
            End Get
        End Property
        Public Overrides ReadOnly Property MenuBorder() As Color
            Get
                Return Borde
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemBorder() As Color
            Get
                Return Azul
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemSelected() As Color
            Get
                Return AzulClaro
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemSelectedGradientBegin() As Color
            Get
                Return AzulClaro
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemSelectedGradientEnd() As Color
            Get
                Return AzulClaro
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemPressedGradientBegin() As Color
            Get
                Return AzulMedio
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemPressedGradientMiddle() As Color
            Get
                Return AzulMedio
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemPressedGradientEnd() As Color
            Get
                Return AzulMedio
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonSelectedBorder() As Color
            Get
                Return Azul
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonSelectedHighlight() As Color
            Get
                Return AzulClaro
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonSelectedHighlightBorder() As Color
            Get
                Return Azul
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonSelectedGradientBegin() As Color
            Get
                Return AzulClaro
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonSelectedGradientMiddle() As Color
            Get
                Return AzulClaro
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonSelectedGradientEnd() As Color
            Get
                Return AzulClaro
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonPressedGradientBegin() As Color
            Get
                Return AzulMedio
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonPressedGradientMiddle() As Color
            Get
                Return AzulMedio
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonPressedGradientEnd() As Color
            Get
                Return AzulMedio
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonPressedBorder() As Color
            Get
                Return Azul
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonCheckedGradientBegin() As Color
            Get
                Return AzulMedio
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonCheckedGradientMiddle() As Color
            Get
                Return AzulMedio
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonCheckedGradientEnd() As Color
            Get
                Return AzulMedio
            End Get
        End Property
        Public Overrides ReadOnly Property SeparatorDark() As Color
            Get
                Return Borde
            End Get
        End Property
        Public Overrides ReadOnly Property SeparatorLight() As Color
            Get
                Return Color.White
            End Get
        End Property
        Public Overrides ReadOnly Property GripDark() As Color
            Get
                Return Borde
            End Get
        End Property
        Public Overrides ReadOnly Property GripLight() As Color
            Get
                Return Color.White
            End Get
        End Property
        Public Overrides ReadOnly Property OverflowButtonGradientBegin() As Color
            Get
                Return Fondo
            End Get
        End Property
        Public Overrides ReadOnly Property OverflowButtonGradientMiddle() As Color
            Get
                Return Fondo
            End Get
        End Property
        Public Overrides ReadOnly Property OverflowButtonGradientEnd() As Color
            Get
                Return Borde
            End Get
        End Property
    End Class

    ' ═════════════════════════════════════════════════════════════
    ' DETECCIÓN GLOBAL: engancha CBT y actúa cuando un formulario se
    ' activa por primera vez.
    ' ═════════════════════════════════════════════════════════════
    ''' <summary>
    ''' Función gancho. Su único cometido es enterarse de cuándo se activa un
    ''' formulario, para delegar en AplicarAFormulario todo lo que tenga que ver
    ''' con pintarlo.
    ''' </summary>
    Private Function ProcesarGancho(nCode As Integer, wParam As IntPtr, lParam As IntPtr) As IntPtr
        Dim hwnd As IntPtr = wParam
        If nCode = HCBT_ACTIVATE Then
            Try
                If Not _formulariosTratados.Contains(hwnd) Then
                    ' Control.FromHandle returns Nothing for windows that are not Windows Forms
                    ' controls, such as message boxes and common dialogs, so those are skipped.
                    Dim f = TryCast(Control.FromHandle(hwnd), Form)
                    If f IsNot Nothing Then
                        ' Registered before AplicarAFormulario runs, so an activation raised while
                        ' theming this form finds the handle already present and is not processed
                        ' again.
                        _formulariosTratados.Add(hwnd)
                        ' Window handles are reused after destruction, so the entry is dropped
                        ' then. A form that recreates its handle is seen again as new;
                        ' TieneCabecera stops it getting a second header.
                        AddHandler f.HandleDestroyed, Sub(s, e) _formulariosTratados.Remove(hwnd)
                        AplicarAFormulario(f)
                    End If
                End If
            Catch
                ' Un fallo con un formulario concreto no debe afectar a
                ' los demás ni a la operación de la aplicación.
            End Try
        End If
        ' Called on every path, themed or not, so later hooks in the chain still get the
        ' notification. For HCBT_ACTIVATE a nonzero return would block the activation, so the
        ' chain's result is passed through unchanged.
        Return CallNextHookEx(_gancho, nCode, hwnd, lParam)
    End Function

    ' ═════════════════════════════════════════════════════════════
    ' APLICAR  (al activarse un formulario)
    ' ═════════════════════════════════════════════════════════════
    Public Sub AplicarAFormulario(f As Form)
        f.SuspendLayout()
        Try
            ' The icon is set only on forms that show one. If the resource was missing, forms keep
            ' their own icon.
            If _icono IsNot Nothing AndAlso f.ShowIcon Then f.Icon = _icono
            ' El gris de Windows (SystemColors.Control) se sustituye por
            ' nuestro fondo corporativo. Para los demás colores, nada.
            If f.BackColor = SystemColors.Control Then f.BackColor = Fondo
            AplicarAControles(f)
        Finally
            ' No layout pass here; PonerCabecera does its own, and a full layout follows in its
            ' Finally.
            f.ResumeLayout(False)
        End Try
        ' La cabecera va en su propio Try/Catch: si algo falla, el
        ' formulario ya queda completamente tematizado.
        Try
            PonerCabecera(f)
        Catch
            ' Red de seguridad: el error no se propaga al gancho.
        End Try
    End Sub

    ''' <summary>Tematiza recursivamente los controles de un contenedor, y
    ''' vigila los dinámicos añadidos después (paneles que se crean vacíos).</summary>
    Private Sub AplicarAControles(contenedor As Control)
        For Each c As Control In contenedor.Controls
            AplicarAControl(c)
        Next
        ' Vigilar contenedores dinámicos: si se borran después, se limpian del HashSet
        If Not _contenedoresVigilados.Contains(contenedor) Then
            _contenedoresVigilados.Add(contenedor)
            ' Controls added later are themed too. An added container is walked and watched as
            ' well through AplicarAControl.
            AddHandler contenedor.ControlAdded, Sub(s, e) AplicarAControl(e.Control)
            AddHandler contenedor.Disposed, Sub(s, e) _contenedoresVigilados.Remove(DirectCast(s, Control))
        End If
    End Sub

    Private Sub AplicarAControl(c As Control)
        ' A failure with one control leaves its siblings and the rest of the tree untouched.
        Try
            ' Select Case True takes the first case whose type test matches, so a control gets at
            ' most one style. Only the recursion test below applies on top of it.
            Select Case True
                Case TypeOf c Is Button
                    EstiloBoton(DirectCast(c, Button))
                Case TypeOf c Is DataGridView
                    EstiloTabla(DirectCast(c, DataGridView))
                Case TypeOf c Is TextBox
                    Dim t As TextBox = DirectCast(c, TextBox)
                    If t.BorderStyle = BorderStyle.Fixed3D Then t.BorderStyle = BorderStyle.FixedSingle
                Case TypeOf c Is MaskedTextBox
                    Dim m As MaskedTextBox = DirectCast(c, MaskedTextBox)
                    If m.BorderStyle = BorderStyle.Fixed3D Then m.BorderStyle = BorderStyle.FixedSingle
                Case TypeOf c Is ToolStrip
                    ' Los ToolStrip en modo Professional pasan a usar nuestro
                    ' renderer corporativo.
                    Dim ts As ToolStrip = DirectCast(c, ToolStrip)
                    ' Only strips in Professional mode are changed. Strips in ManagerRenderMode
                    ' already draw with the renderer set in Inicializar, and System mode is left
                    ' alone.
                    If ts.RenderMode = ToolStripRenderMode.Professional Then ts.Renderer = ToolStripManager.Renderer
                Case TypeOf c Is MdiClient
                    ' Zona de trabajo MDI: fondo corporativo en vez del
                    ' AppWorkspace de Windows.
                    c.BackColor = Fondo
                Case TypeOf c Is Panel, TypeOf c Is GroupBox,
                         TypeOf c Is SplitContainer,
                         TypeOf c Is FlowLayoutPanel, TypeOf c Is TableLayoutPanel
                    If c.BackColor = SystemColors.Control Then c.BackColor = Fondo
            End Select
            ' Panel also covers TabPage, FlowLayoutPanel and TableLayoutPanel, and
            ' ContainerControl covers UserControl and SplitContainer. Controls of other types are
            ' not walked into.
            If TypeOf c Is Panel OrElse TypeOf c Is GroupBox OrElse
           TypeOf c Is TabControl OrElse TypeOf c Is ContainerControl OrElse
           TypeOf c Is ToolStripContainer Then
                AplicarAControles(c)
            End If
        Catch
        End Try
    End Sub

    Private Sub EstiloBoton(b As Button)
        ' Reglas de seguridad:
        ' - Si el FlatStyle ya no es Standard, el diseñador sobrecargó
        '   el estilo del botón. Se respeta.
        ' - Si tiene imagen de fondo, el fondo ya tiene los colores de
        '   diseño. Se respeta.
        ' - Si tiene BackColor diferente de Control y UseVisualStyle...=false
        '   (fondo ya asignado por el diseñador), se respeta.
        If b.FlatStyle <> FlatStyle.Standard Then Return
        If b.BackgroundImage IsNot Nothing Then Return
        ' Continues only if the back colour is still the visual-style or system default, not one
        ' the designer chose.
        If Not (b.UseVisualStyleBackColor OrElse b.BackColor = SystemColors.Control) Then Return

        ' Botón de menú: el texto empieza por un número y un punto.
        Dim esBotonDeMenu As Boolean = b.Text.Length > 2 AndAlso Char.IsDigit(b.Text(0)) AndAlso b.Text(1) = "."c

        ' Botón de menú: azul oscuro con letras blancas.
        ' Resto: blanco con letras azul oscuro (si no tenían otro color).
        b.FlatStyle = FlatStyle.Flat
        b.UseVisualStyleBackColor = False
        b.BackColor = If(esBotonDeMenu, AzulOscuro, Color.White)
        If esBotonDeMenu Then
            b.ForeColor = Color.White
        ElseIf b.ForeColor = SystemColors.ControlText Then
            b.ForeColor = AzulOscuro
        End If
        b.FlatAppearance.BorderColor = If(esBotonDeMenu, AzulOscuro, Borde)
        b.FlatAppearance.MouseOverBackColor = If(esBotonDeMenu, Azul, AzulClaro)
        b.FlatAppearance.MouseDownBackColor = If(esBotonDeMenu, AzulOscuro, AzulMedio)
        b.Cursor = Cursors.Hand
    End Sub

    Private Sub EstiloTabla(g As DataGridView)
        ' ── Cabeceras: fondo institucional, letras blancas ─────────
        g.EnableHeadersVisualStyles = False
        With g.ColumnHeadersDefaultCellStyle
            .BackColor = Azul
            .ForeColor = Color.White
            .SelectionBackColor = Azul
            .SelectionForeColor = Color.White
            If .Font Is Nothing Then .Font = New Font("Segoe UI Semibold", 9.0!)
        End With
        If g.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised OrElse
           g.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single Then
            g.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
        End If
        ' Skipped in AutoSize, where the grid works the height out itself. Otherwise headers are
        ' at least 28 px high.
        If g.ColumnHeadersHeightSizeMode <> DataGridViewColumnHeadersHeightSizeMode.AutoSize AndAlso
           g.ColumnHeadersHeight < 28 Then g.ColumnHeadersHeight = 28

        ' ── Cuerpo: solo líneas horizontales de color suave ────────
        If g.CellBorderStyle = DataGridViewCellBorderStyle.Single Then
            g.CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
        End If
        ' El borde 3D se cambia a borde simple
        If g.BorderStyle = BorderStyle.Fixed3D Then g.BorderStyle = BorderStyle.FixedSingle

        ' ── Selector de fila (cabecera de la izquierda) ────────────
        With g.RowHeadersDefaultCellStyle
            .BackColor = Fondo
            .SelectionBackColor = AzulMedio ' coherente con selección de celdas
        End With
        If g.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised Then
            g.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
        End If

        ' ── Fondo y líneas ─────────────────────
        If g.BackgroundColor = SystemColors.AppWorkspace Then g.BackgroundColor = Color.White
        ' (se respeta un GridColor personalizado)
        If g.GridColor = SystemColors.ControlDark Then g.GridColor = LineaTabla

        ' ── Selección de celdas ───────────────────────────────────
        ' Azul muy claro + texto oscuro (resaltado suave).
        If g.DefaultCellStyle.SelectionBackColor = SystemColors.Highlight OrElse
           g.DefaultCellStyle.SelectionBackColor.IsEmpty Then
            g.DefaultCellStyle.SelectionBackColor = AzulClaro
            g.DefaultCellStyle.SelectionForeColor = Color.Black
        End If
        ' A non-empty alternating style takes precedence over column styles. Setting it while some
        ' column has its own BackColor would hide that colour on every other row.
        If g.AlternatingRowsDefaultCellStyle.BackColor.IsEmpty Then
            Dim hayColorPorColumna As Boolean = False
            For Each col As DataGridViewColumn In g.Columns
                If Not col.DefaultCellStyle.BackColor.IsEmpty Then hayColorPorColumna = True : Exit For
            Next
            If Not hayColorPorColumna Then g.AlternatingRowsDefaultCellStyle.BackColor = FilaAlterna
        End If
    End Sub

    ' ═════════════════════════════════════════════════════════════
    ' CABECERA ElreLix
    ' Construye la CabeceraAsesoria y la acopla arriba, DENTRO del
    ' propio formulario, desplazando el contenido hacia abajo y, si la
    ' ventana no está maximizada, haciéndola más alta para que quepa.
    ' ═════════════════════════════════════════════════════════════
    Private Sub PonerCabecera(f As Form)
        ' Sin cabecera: ventanas excluidas, sin borde, contenedores MDI,
        ' ventanas pequeñas o que ya tienen una (evita tener dos cabeceras).
        If VentanasSinCabecera.Contains(f.Name) OrElse
            String.Equals(TryCast(f.Tag, String), "sinCabecera", StringComparison.OrdinalIgnoreCase) OrElse
            f.FormBorderStyle = FormBorderStyle.None OrElse
            f.IsMdiContainer OrElse
            f.ClientSize.Width < 320 OrElse f.ClientSize.Height < 160 OrElse
            TieneCabecera(f) Then Exit Sub

        ' ── Paso 1: controles sin acople y título antiguo, que dicta
        ' cuánto sitio hay que dejar a la cabecera.
        Dim estaMaximizada As Boolean = (f.WindowState = FormWindowState.Maximized)
        Dim acoplados = f.Controls.Cast(Of Control)().
                        Where(Function(c) c.Dock = DockStyle.None).ToList()
        Dim tituloAntiguo = BuscarTituloAntiguo(f)
        ' Alto que ocupaba el título antiguo y posición a partir de la
        ' cual el contenido estaba bajo él.
        Dim totalCabecera As Integer = 0
        Dim anclajeCabecera As Integer = 0
        If tituloAntiguo IsNot Nothing Then
            If tituloAntiguo.Dock = DockStyle.Top Then
                totalCabecera = tituloAntiguo.Height
            Else
                Dim altoAcoplado As Integer = AltoAcopladoArriba(f)
                ' Space the old title took below the strips docked at the top, less 4 px of
                ' margin. Example: a menu bottom of 24 and a title bottom of 60 give 60 - 24 - 4 =
                ' 32. The title is removed from the list so it is not shifted with the content.
                totalCabecera = Math.Max(0, tituloAntiguo.Bottom - Math.Max(altoAcoplado, 0) - 4)
                anclajeCabecera = tituloAntiguo.Top
                acoplados.Remove(tituloAntiguo)
            End If
        End If
        ' Extra height the window gains. With no old title it grows 64. A 32 px old title gives 64
        ' - 32 = 32. A title 64 or taller gives 0, and the window keeps its size.
        Dim ficticio = Math.Max(0, ALTO_CABECERA - totalCabecera)
        Dim bajosReales = acoplados.ToDictionary(Function(t) t, Function(t) t.Anchor)

        f.SuspendLayout()
        Try
            ' 2. Se oculta el título antiguo.
            If tituloAntiguo IsNot Nothing Then tituloAntiguo.Visible = False

            ' 3. Se anclan provisionalmente arriba-izquierda, se amplía la
            ' ventana (si no está maximizada) y se baja el contenido.
            For Each c In acoplados : c.Anchor = AnchorStyles.Top Or AnchorStyles.Left : Next
            If Not estaMaximizada AndAlso ficticio > 0 Then
                ' A nonzero MaximumSize or MinimumSize height would clamp or distort the new
                ' ClientSize, so both limits grow by the same amount first. A zero height means no
                ' limit and is left alone.
                If f.MaximumSize.Height > 0 Then f.MaximumSize = New Size(f.MaximumSize.Width, f.MaximumSize.Height + ficticio)
                If f.MinimumSize.Height > 0 Then f.MinimumSize = New Size(f.MinimumSize.Width, f.MinimumSize.Height + ficticio)
                f.ClientSize = New Size(f.ClientSize.Width, f.ClientSize.Height + ficticio)
                ' la ampliación empuja el borde inferior fuera del área de
                ' trabajo cuando la ventana está cerca del borde de abajo; se
                ' sube a lo justo, sin tocar el borde superior (barra de título).
                Dim areaEnsanche = Screen.FromControl(f).WorkingArea
                ' Only the top is moved, and never above the working area, so the title bar stays
                ' reachable. Example: working area bottom 1040, window bottom 1100 and height 500
                ' give Top = 540.
                If f.Bottom > areaEnsanche.Bottom Then f.Top = Math.Max(areaEnsanche.Top, areaEnsanche.Bottom - f.Height)
            End If
            For Each c In acoplados
                ' Lo que estaba bajo el título antiguo baja solo lo que falta
                ' hasta el alto de la cabecera; el resto, el alto completo.
                Dim baja = If(tituloAntiguo IsNot Nothing AndAlso (tituloAntiguo.Dock = DockStyle.Top OrElse
                   c.Top >= anclajeCabecera), ALTO_CABECERA - totalCabecera, ALTO_CABECERA)
                Dim ancla = bajosReales(c)
                ' A maximized window does not grow. Controls anchored both Top and Bottom move
                ' down and shrink by the same amount, never below 20 px, so their bottom edge
                ' stays put. Bottom-only ones are not moved at all.
                If estaMaximizada AndAlso (ancla And AnchorStyles.Bottom) = AnchorStyles.Bottom Then
                    If (ancla And AnchorStyles.Top) = AnchorStyles.Top Then
                        c.SetBounds(c.Left, c.Top + baja, c.Width, Math.Max(20, c.Height - baja))
                    End If
                ElseIf Not estaMaximizada AndAlso (ancla And AnchorStyles.Bottom) = AnchorStyles.Bottom AndAlso
                   (ancla And AnchorStyles.Top) <> AnchorStyles.Top Then
                    ' Bottom-only anchoring keeps a fixed distance to the bottom edge, so these
                    ' move exactly as much as the window grew.
                    c.Top += ficticio
                Else
                    c.Top += baja
                End If
            Next

            ' 4. Cabecera con el icono de la aplicación, el título de la
            ' ventana y los datos de la empresa.
            Dim cab As New CabeceraAsesoria With {
            .Titulo = TituloVentana(f, tituloAntiguo),
            .Subtitulo = "",
            .MostrarEmpresa = True,
            .Height = ALTO_CABECERA
        }
            If _icono IsNot Nothing Then
                ' The 48 × 48 image is taken from the icon file. The temporary Icon is disposed
                ' once the bitmap is made.
                Using fondo = New Icon(_icono, 48, 48)
                    cab.Imagen = fondo.ToBitmap()
                End Using
            End If
            f.Controls.Add(cab)
            ' With docking, the control furthest back in z-order is placed first. Sending the
            ' header to the back puts it at the very top, above any other Dock=Top control.
            cab.Dock = DockStyle.Top
            cab.SendToBack()

            ' Un MenuStrip con Dock=Top se manda detrás para que quede por
            ' encima de la cabecera y no la tape.
            For Each ms As MenuStrip In f.Controls.OfType(Of MenuStrip)().Where(Function(x) x.Dock = DockStyle.Top).ToList()
                ' Sent even further back, a top-docked MenuStrip is placed before the header and
                ' stays above it.
                ms.SendToBack()
            Next

            ' 5. El título de la cabecera sigue al de la ventana; el título
            ' antiguo permanece oculto. Cada control recupera su Anchor original.
            AddHandler f.TextChanged, Sub(s, e) cab.Titulo = TituloVentana(f, tituloAntiguo)
            If tituloAntiguo IsNot Nothing Then
                AddHandler tituloAntiguo.TextChanged, Sub(s, e) cab.Titulo = TituloVentana(f, tituloAntiguo)
                AddHandler tituloAntiguo.VisibleChanged,
                    Sub(s, e)
                        ' Form code that shows the old title again is undone at once, so it never
                        ' appears next to the header.
                        If tituloAntiguo.Visible Then tituloAntiguo.Visible = False
                    End Sub
            End If
            ' Restored after the moves, so later resizes follow the designer's anchoring again.
            For Each c In acoplados : c.Anchor = bajosReales(c) : Next
        Finally
            ' ResumeLayout(True) plus PerformLayout place the new header and the moved controls
            ' straight away.
            f.ResumeLayout(True) : f.PerformLayout()
        End Try
    End Sub

    ''' <summary>Busca una franja-título antigua: un Label visible, ancho y
    ''' bajo, arriba del formulario, con fondo de color y texto claro.
    ''' Si hay varios devuelve el que esté más arriba.</summary>
    Private Function BuscarTituloAntiguo(f As Form) As Label
        If Not QUITAR_TITULO_ANTIGUO Then Return Nothing
        ' Alto ocupado por lo acoplado arriba
        Dim espacioSuperior As Integer = AltoAcopladoArriba(f)
        ' Only direct children of the form are considered. The label must span at least half the
        ' client width, be at most 40 px high, and start within 60 px below the top strips.
        Dim candidatos = f.Controls.OfType(Of Label)().
                         Where(Function(l) l.Visible AndAlso l.Text.Trim() <> "" AndAlso
                                           (l.Dock = DockStyle.None OrElse l.Dock = DockStyle.Top) AndAlso
                                           l.Height <= 40 AndAlso l.Width >= f.ClientSize.Width \ 2 AndAlso
                                           (l.Dock = DockStyle.Top OrElse l.Top <= espacioSuperior + 60) AndAlso
                                           EsColorDeTitulo(l.BackColor) AndAlso EsClaro(l.ForeColor)).
                         OrderBy(Function(l) l.Top).ToList()
        Return If(candidatos.Count = 0, Nothing, candidatos(0))
    End Function

    ''' <summary>Color opaco, saturado u oscuro, propio de una franja-título
    ''' (no el gris de sistema, el blanco ni el transparente).</summary>
    Private Function EsColorDeTitulo(c As Color) As Boolean
        If c.A < 255 OrElse c = SystemColors.Control OrElse
               c = Color.White OrElse c = Color.Transparent Then Return False
        ' Example: AzulOscuro (38, 58, 85) has brightness (85 + 38) / 2 / 255 ≈ 0.24 and counts. A
        ' mid grey (128, 128, 128) has saturation 0 and brightness 0.5 and does not.
        Return c.GetSaturation() >= 0.35F OrElse c.GetBrightness() <= 0.35F
    End Function

    ''' <summary>Color claro (texto sobre franja oscura).</summary>
    Private Function EsClaro(c As Color) As Boolean
        ' Every channel must be at least 200. White passes; Acento (194, 30, 140) does not.
        Return c.R >= 200 AndAlso c.G >= 200 AndAlso c.B >= 200
    End Function

    ''' <summary>Borde inferior más bajo de los controles visibles acoplados
    ''' arriba que no son Label.</summary>
    Private Function AltoAcopladoArriba(f As Form) As Integer
        Dim total As Integer = 0
        For Each c As Control In f.Controls
            ' Labels are left out so a top-docked old title is not counted as menu space. The
            ' lowest bottom edge is taken, not the sum of heights.
            If c.Visible AndAlso c.Dock = DockStyle.Top AndAlso Not TypeOf c Is Label Then total = Math.Max(total, c.Bottom)
        Next
        Return total
    End Function

    ''' <summary>Indica si el contenedor ya tiene una CabeceraAsesoria en
    ''' cualquier nivel.</summary>
    Private Function TieneCabecera(c As Control) As Boolean
        For Each hijo As Control In c.Controls
            If TypeOf hijo Is CabeceraAsesoria Then Return True
            If hijo.HasChildren AndAlso TieneCabecera(hijo) Then Return True
        Next
        Return False
    End Function

    ''' <summary>Título para la cabecera: el del título antiguo o el de la
    ''' ventana, sin el prefijo de la aplicación; si queda vacío, el nombre
    ''' del formulario.</summary>
    Private Function TituloVentana(f As Form, Optional tituloAntiguo As Label = Nothing) As String
        Dim titulo As String = If(tituloAntiguo Is Nothing, If(f.Text, ""), tituloAntiguo.Text).Trim()
        If titulo = "" Then titulo = If(f.Text, "").Trim()
        ' Example: "ElreLix · Clientes" becomes "Clientes". If nothing is left, the form's Name
        ' is used.
        If titulo.StartsWith("ElreLix · ") Then
            titulo = titulo.Substring("ElreLix · ".Length)
        End If
        Return If(titulo = "", f.Name, titulo)
    End Function

    ''' <summary>Pinta el fondo principal (degradado, dos círculos tenues,
    ''' ondas inferiores y trazo de acento) en <paramref name="g"/>, dentro
    ''' del rectángulo <paramref name="r"/>, con sombra y borde para las
    ''' tarjetas indicadas.</summary>
    Public Sub PintarFondoPrincipal(g As Graphics, r As Rectangle, tarjetas As IEnumerable(Of Control))
        ' LinearGradientBrush rejects an empty rectangle, so a zero-size or minimised area draws
        ' nothing.
        If r.Width <= 0 OrElse r.Height <= 0 Then Exit Sub

        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' Degradado vertical de fondo
        Using pincelFondo = New Drawing2D.LinearGradientBrush(r,
                                Color.FromArgb(224, 233, 245), Color.FromArgb(248, 250, 253), Drawing2D.LinearGradientMode.Vertical)
            g.FillRectangle(pincelFondo, r)
        End Using

        ' Los dos círculos tenues
        Dim r1 As Integer = CInt(r.Width * 0.55)
        Using b1 = New SolidBrush(Color.FromArgb(16, AzulOscuro))
            g.FillEllipse(b1, r.Right - CInt(r1 * 0.62), r.Top - CInt(r1 * 0.45), r1, r1)
        End Using
        Dim r2 As Integer = CInt(r.Width * 0.32)
        Using b2 = New SolidBrush(Color.FromArgb(12, Azul))
            g.FillEllipse(b2, r.Left - CInt(r2 * 0.4), r.Top + CInt(r.Height * 0.18), r2, r2)
        End Using

        Dim altoF = CSng(r.Height)
        Dim anchoF = CSng(r.Width)
        Dim topF = CSng(r.Top)

        ' Ondas semitransparentes en la parte inferior
        Using gpGota = New Drawing2D.GraphicsPath()
            ' First wave: closed along the bottom edge, its curve rises from 80 % of the height on
            ' the left to 70 % on the right.
            gpGota.AddLine(r.Left, topF + altoF * 0.8F, r.Left, topF + altoF)
            gpGota.AddLine(r.Left, topF + altoF, r.Right, topF + altoF)
            gpGota.AddLine(r.Right, topF + altoF, r.Right, topF + altoF * 0.7F)
            gpGota.AddBezier(r.Right, topF + altoF * 0.7F,
                         r.Left + anchoF * 0.7F, topF + altoF * 0.9F,
                         r.Left + anchoF * 0.35F, topF + altoF * 0.66F,
                         r.Left, topF + altoF * 0.8F)

            Using pincelFondo2 = New SolidBrush(Color.FromArgb(22, Azul))
                g.FillPath(pincelFondo2, gpGota)
            End Using
        End Using

        Using gpGota = New Drawing2D.GraphicsPath()
            gpGota.AddLine(r.Left, topF + altoF * 0.9F, r.Left, topF + altoF)
            gpGota.AddLine(r.Left, topF + altoF, r.Right, topF + altoF)
            gpGota.AddLine(r.Right, topF + altoF, r.Right, topF + altoF * 0.84F)
            gpGota.AddBezier(r.Right, topF + altoF * 0.84F,
                         r.Left + anchoF * 0.66F, topF + altoF * 0.98F,
                         r.Left + anchoF * 0.3F, topF + altoF * 0.78F,
                         r.Left, topF + altoF * 0.9F)

            Using pincelFondo3 = New SolidBrush(Color.FromArgb(34, AzulOscuro))
                g.FillPath(pincelFondo3, gpGota)
            End Using
        End Using

        ' ──────────────────────────────────────────────────────────────────
        ' Trazo de acento: curva bezier sutil (alpha 110, grosor 2) sobre el
        ' borde de la segunda onda.
        ' ──────────────────────────────────────────────────────────────────
        Using lapizLinea = New Pen(Color.FromArgb(110, Acento), 2.0!)
            ' Same four points as the second wave's curve, so the accent line runs along that
            ' wave's upper edge.
            g.DrawBezier(lapizLinea,
                         r.Right, topF + altoF * 0.84F,
                         r.Left + anchoF * 0.66F, topF + altoF * 0.98F,
                         r.Left + anchoF * 0.3F, topF + altoF * 0.78F,
                         r.Left, topF + altoF * 0.9F)
        End Using

        ' ── Tarjetas: sombra y borde ────────────────────────────────
        If tarjetas IsNot Nothing Then
            For Each c In tarjetas
                If c Is Nothing OrElse Not c.Visible Then Continue For
                ' Bounds are in the parent's coordinates. Each card must be a child of the surface
                ' this Graphics draws on, or the shadow lands in the wrong place.
                Dim tr = c.Bounds
                For s = 1 To 6
                    ' Six overlapping layers, alpha 8 down to 3, each 1 px wider on every side.
                    ' Alpha builds up near the card, and the shadow sits about 3 px lower and 1 px
                    ' to the right.
                    Using b = New SolidBrush(Color.FromArgb(9 - s, 20, 40, 70))
                        g.FillRectangle(b, New Rectangle(tr.X - s + 2, tr.Y - s + 4,
                                                         tr.Width + 2 * s - 2, tr.Height + 2 * s - 2))
                    End Using
                Next
                Using lp As New Pen(Borde)
                    g.DrawRectangle(lp, tr.X - 1, tr.Y - 1, tr.Width + 1, tr.Height + 1)
                End Using
            Next
        End If
    End Sub

    ''' <summary>Deja transparente un contenedor, fijando antes el color de
    ''' fondo de sus controles de entrada.</summary>
    Public Sub HacerTransparente(contenedor As Control)
        If contenedor Is Nothing Then Exit Sub
        FijarColorHijos(contenedor)
        ' Runs after FijarColorHijos. In the reverse order, the children would already see
        ' Transparent as the parent colour.
        contenedor.BackColor = Color.Transparent
    End Sub

    ''' <summary>Da a un contenedor el color opaco del fondo principal en el
    ''' punto de la ventana donde está su centro, para que se funda con el
    ''' degradado.</summary>
    Public Sub IgualarAlFondoPrincipal(c As Control, ventana As Form)
        If c Is Nothing OrElse ventana Is Nothing OrElse Not c.IsHandleCreated Then Exit Sub
        Dim r = ventana.ClientRectangle
        If r.Width <= 0 OrElse r.Height <= 0 Then Exit Sub
        Try
            ' The centre is taken in the parent's coordinates and carried through screen
            ' coordinates into the window's client area. A control without a Parent throws here,
            ' and the Catch leaves its colour unchanged.
            Dim punto = ventana.PointToClient(c.Parent.PointToScreen(New Point(c.Left + c.Width \ 2, c.Top + c.Height \ 2)))
            If Not r.Contains(punto) Then Exit Sub
            ' The whole background is drawn into a bitmap of the client size just to read one
            ' pixel. With no cards passed, shadows never affect the sampled colour.
            Using bmp As New Bitmap(r.Width, r.Height)
                Using raster = Graphics.FromImage(bmp)
                    PintarFondoPrincipal(raster, r, Nothing)
                End Using
                Dim muestra = bmp.GetPixel(punto.X, punto.Y)
                ' Forced to alpha 255 because controls that do not support a transparent back
                ' colour reject a translucent BackColor.
                c.BackColor = Color.FromArgb(255, muestra)
            End Using
        Catch
        End Try
    End Sub

    ''' <summary>Vuelve a asignar su propio BackColor a los controles de
    ''' entrada del contenedor (recorriendo paneles y grupos).</summary>
    Private Sub FijarColorHijos(padre As Control)
        For Each c As Control In padre.Controls
            If TypeOf c Is TextBoxBase OrElse TypeOf c Is ListView OrElse
               TypeOf c Is UpDownBase OrElse TypeOf c Is ComboBox OrElse
               TypeOf c Is ListBox OrElse
               TypeOf c Is DataGridView OrElse TypeOf c Is TreeView OrElse
               TypeOf c Is DateTimePicker Then
                ' Writing back the value it currently reports makes the colour explicitly set.
                ' Controls that took their colour from the parent then keep the present colour
                ' instead of following the container into Transparent.
                c.BackColor = c.BackColor
            ElseIf TypeOf c Is Panel OrElse TypeOf c Is GroupBox Then
                FijarColorHijos(c)
            End If
        Next
    End Sub


End Module
