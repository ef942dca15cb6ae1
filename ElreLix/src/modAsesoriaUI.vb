''' <summary>
''' Gives the advisory windows a shared look and small building helpers. prepararFormulario sets up
''' a window built in code: it sets the title, size and font, and adds a CabeceraAsesoria header
''' whose icon and subtitle are looked up by title in cabeceras. On Load it pushes that header
''' behind the docked controls and styles buttons, grids and flow panels through aplicarEstilo.
''' estiloAsesoria is the lighter path for designer-built forms, adding only Escape-to-close and
''' grid styling on Load. The remaining functions build buttons, button bars, labels, drop-down
''' lists and worker or contract lookup tables from the company database.
''' </summary>
Friend Module modAsesoriaUI

    ''' <summary>
    ''' These auto-property initializers copy the modTema colours once, when the module is first
    ''' used, so later changes in modTema do not reach these properties.
    ''' </summary>
    Friend ReadOnly Property ColorCabecera As Color = modTema.AzulOscuro
    Friend ReadOnly Property ColorCabecera2 As Color = modTema.Azul
    Friend ReadOnly Property ColorAcento As Color = modTema.Acento
    Friend ReadOnly Property ColorFondo As Color = modTema.Fondo
    Friend ReadOnly Property ColorBorde As Color = modTema.Borde
    Friend ReadOnly Property ColorSeleccion As Color = modTema.AzulClaro
    Friend ReadOnly Property ColorAlterna As Color = modTema.FilaAlterna

    'Icono y subtítulo que acompaña al título de cada ventana de asesoría.
    Private ReadOnly cabeceras As New Dictionary(Of String, (icono As String, subtitulo As String)) From {
        {"Contratos de trabajo", ("contratos", "Contratos, conceptos fijos, pagas extraordinarias y comunicaciones")},
        {"Cálculo de nóminas", ("calcular", "Cálculo mensual, retenciones, recibos de salarios y contabilización")},
        {"Bajas por incapacidad temporal", ("bajas", "Procesos de IT, prestaciones, pago delegado y complementos")},
        {"Conceptos salariales", ("conceptos", "Cómo cotiza y tributa cada concepto de la empresa")},
        {"Convenios colectivos", ("convenios", "Convenios, categorías y tablas salariales por ejercicio")},
        {"Parámetros laborales", ("parametros", "Bases, tipos de cotización, IRPF, SMI y tarifa de AT/EP")},
        {"Finiquitos y despidos", ("finiquitos", "Liquidación, vacaciones, pagas proporcionales e indemnización")},
        {"Avisos y plazos laborales", ("avisos", "Comunicaciones pendientes, vencimientos y plazos legales")},
        {"Resumen de cotización (seguros sociales)", ("seguros", "Cuotas del mes por código de cuenta de cotización")},
        {"Vigilancia de convenios (BOE)", ("boe", "Publicaciones de convenios y tablas salariales en el BOE")},
        {"Resumen anual y certificados de retenciones", ("anual", "Totales del ejercicio y certificados de retenciones del IRPF")}
    }

    ''' <summary>
    ''' Returns Nothing, never an exception, when the embedded resource is missing or cannot be read
    ''' as an image.
    ''' </summary>
    Friend Function IconoAsesoria(ByVal nombre As String) As Image
        Try
            Dim ruta = "ElreLix.asesoria." & nombre & ".png"
            Using flujo = GetType(modAsesoriaUI).Assembly.GetManifestResourceStream(ruta)
                If flujo Is Nothing Then Return Nothing
                Using imagen = Image.FromStream(flujo)
                    ' Image.FromStream needs its stream to stay open for the image's whole life,
                    ' so a detached Bitmap copy is returned before both Using blocks dispose the
                    ' stream and the original.
                    Return New Bitmap(imagen)
                End Using
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Friend Sub prepararFormulario(ByVal f As Form, ByVal titulo As String,
                                  ByVal ancho As Integer, ByVal alto As Integer)

        Dim datosCabecera = ("", "")
        ' If the title has no entry, TryGetValue resets the tuple to its default. VB then treats
        ' the resulting Nothing Item1 as equal to "", so the header gets no icon and no subtitle.
        cabeceras.TryGetValue(titulo, datosCabecera)
        prepararFormulario(f, titulo, ancho, alto,
                           If(datosCabecera.Item1 = "", Nothing, IconoAsesoria(datosCabecera.Item1)),
                           datosCabecera.Item2)

    End Sub

    Friend Sub prepararFormulario(ByVal f As Form, ByVal titulo As String,
                                  ByVal ancho As Integer, ByVal alto As Integer,
                                  ByVal icono As Image, ByVal subtitulo As String)

        f.Text = "ElreLix · " & titulo
        f.Size = New Size(ancho, alto)
        ' The minimum size is capped at 760 by 480. A 1000 by 600 window can shrink to 760 by 480,
        ' while a 600 by 400 window cannot shrink at all.
        f.MinimumSize = New Size(Math.Min(ancho, 760), Math.Min(alto, 480))
        f.StartPosition = FormStartPosition.CenterScreen
        f.MinimizeBox = False
        f.ShowIcon = False
        f.Font = New Font("Segoe UI", 9)
        f.BackColor = ColorFondo

        ' KeyPreview lets the form see Escape before the focused control handles it.
        f.KeyPreview = True
        AddHandler f.KeyDown, Sub(s, e)
                                  If e.KeyCode = Keys.Escape Then f.Close()
                              End Sub

        Dim cabecera As New CabeceraAsesoria With {.Titulo = titulo, .Subtitulo = subtitulo}
        If icono IsNot Nothing Then cabecera.Imagen = icono
        f.Controls.Add(cabecera)

        AddHandler f.Load, Sub()
                               'La cabecera se acopla al hueco superior de las ventanas ya construidas en el diseñador.
                               cabecera.SendToBack()
                               aplicarEstilo(f)
                           End Sub

    End Sub

    Friend Sub estiloAsesoria(ByVal f As Form)

        f.KeyPreview = True
        AddHandler f.KeyDown, Sub(s, e)
                                  If e.KeyCode = Keys.Escape Then f.Close()
                              End Sub

        'Las rejillas que construye el método de carga habitual se estilizan una vez creadas.
        AddHandler f.Load, Sub() estiloRejillas(f)

    End Sub

    ''' <summary>
    ''' Stops descending at any GrillaTabla or DataGridView. A GrillaTabla gets the full
    ''' aplicarEstilo pass, so its own buttons are styled too. Other containers are searched
    ''' recursively for grids.
    ''' </summary>
    Private Sub estiloRejillas(ByVal raiz As Control)
        For Each hijo As Control In raiz.Controls
            If TypeOf hijo Is GrillaTabla Then
                aplicarEstilo(hijo)
            ElseIf TypeOf hijo Is DataGridView Then
                estiloRejilla(DirectCast(hijo, DataGridView))
            ElseIf hijo.HasChildren Then
                estiloRejillas(hijo)
            End If
        Next
    End Sub

    Friend Sub aplicarEstilo(ByVal raiz As Control)
        For Each hijo As Control In raiz.Controls
            ' Every child is still recursed into afterwards, including buttons and grids, so
            ' nested controls at any depth are styled.
            Select Case True
                Case TypeOf hijo Is Button
                    estiloBoton(DirectCast(hijo, Button))
                Case TypeOf hijo Is DataGridView
                    estiloRejilla(DirectCast(hijo, DataGridView))
                Case TypeOf hijo Is FlowLayoutPanel
                    hijo.BackColor = Color.White
            End Select
            If hijo.HasChildren Then aplicarEstilo(hijo)
        Next
    End Sub

    Friend Sub estiloBoton(ByVal b As Button)
        ' A button counts as principal when its text starts with a digit and then a dot. "1.
        ' Guardar" is principal. "10. Guardar" is not, because its second character is '0'.
        Dim principal = b.Text.Length > 2 AndAlso Char.IsDigit(b.Text(0)) AndAlso b.Text(1) = "."c
        b.FlatStyle = FlatStyle.Flat
        b.Cursor = Cursors.Hand
        b.FlatAppearance.BorderColor = If(principal, ColorCabecera, ColorBorde)
        b.FlatAppearance.MouseOverBackColor = If(principal, ColorCabecera2, ColorSeleccion)
        b.FlatAppearance.MouseDownBackColor = If(principal, ColorCabecera, Color.FromArgb(190, 210, 235))
        b.BackColor = If(principal, ColorCabecera, Color.White)
        b.ForeColor = If(principal, Color.White, ColorCabecera)
        b.Font = New Font("Segoe UI", 9, If(principal, FontStyle.Bold, FontStyle.Regular))
        ' This only grows the button, so taller buttons keep their height.
        b.Height = Math.Max(b.Height, 30)
    End Sub

    Friend Sub estiloRejilla(ByVal g As DataGridView)

        g.BorderStyle = BorderStyle.None
        g.BackgroundColor = Color.White
        g.GridColor = Color.FromArgb(228, 233, 240)
        ' Without this, visual styles override the header BackColor and ForeColor set below.
        g.EnableHeadersVisualStyles = False
        g.CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal

        g.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
        ' The header height of 32 only holds when automatic height sizing is disabled.
        g.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        g.ColumnHeadersHeight = 32
        With g.ColumnHeadersDefaultCellStyle
            .BackColor = ColorCabecera2
            .ForeColor = Color.White
            ' Matching SelectionBackColor to BackColor keeps the header colour from changing when
            ' its column is selected.
            .SelectionBackColor = ColorCabecera2
            .Font = New Font("Segoe UI Semibold", 9)
            .Padding = New Padding(4, 0, 4, 0)
        End With

        g.RowHeadersDefaultCellStyle.BackColor = Color.FromArgb(236, 240, 246)
        g.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.None

        ' The row template only affects rows added after this call, so grids must be styled before
        ' they are filled.
        g.RowTemplate.Height = 26
        g.DefaultCellStyle.SelectionBackColor = ColorSeleccion
        g.DefaultCellStyle.SelectionForeColor = Color.Black
        g.DefaultCellStyle.Padding = New Padding(2, 0, 2, 0)

        g.AlternatingRowsDefaultCellStyle.BackColor = ColorAlterna

    End Sub

    Friend Function nuevoBoton(ByVal texto As String, ByVal ancho As Integer, ByVal accion As Action) As Button
        Dim b As New Button With {.Text = texto, .Width = ancho, .Height = 30, .Margin = New Padding(3)}
        AddHandler b.Click, Sub() accion()
        Return b
    End Function

    Friend Function barraBotones(ByVal ParamArray controles() As Control) As FlowLayoutPanel
        ' WrapContents False keeps every control on one row, and later controls are clipped rather
        ' than moved to a second line.
        Dim barra As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 44, .Padding = New Padding(6, 6, 6, 4),
            .WrapContents = False, .BackColor = Color.White}
        barra.Controls.AddRange(controles)
        Return barra
    End Function

    Friend Function etiqueta(ByVal texto As String) As Label
        Return New Label With {.Text = texto, .AutoSize = True, .Margin = New Padding(6, 9, 3, 0)}
    End Function

    Friend Function tablaObreros() As DataTable
        ' IFNULL stops MySQL's CONCAT from returning NULL for the whole name when one part is
        ' missing. A worker with no second surname becomes "nombre apellido1 " with a trailing
        ' space.
        Return modConexionServer.consultar("SELECT id, CONCAT(IFNULL(nombre,''),' ',IFNULL(apellido1,''),' ',IFNULL(apellido2,'')) AS nombreCompleto, cif FROM rrhh_obreros ORDER BY apellido1, apellido2, nombre", modConexionServer.bdEmpresaServer)
    End Function

    Friend Function tablaContratos() As DataTable
        ' The INNER JOIN leaves out contracts whose idobrero matches no worker. Rows are ordered
        ' by first surname, then by the newest registration date first, which is shown as
        ' day/month/year.
        Return modConexionServer.consultar("SELECT k.id, CONCAT(IFNULL(o.nombre,''),' ',IFNULL(o.apellido1,''),' - alta ',DATE_FORMAT(k.fechaAlta,'%d/%m/%Y')) AS texto FROM rrhh_contratos k INNER JOIN rrhh_obreros o ON o.id=k.idobrero ORDER BY o.apellido1, k.fechaAlta DESC", modConexionServer.bdEmpresaServer)
    End Function

    Friend Sub desplegableGrupos(ByVal g As GrillaTabla, ByVal columna As String)
        ' Professional groups are stored as codes 1 to 11, each followed by its label.
        g.Desplegable(columna, 1, "1 Ingenieros y Licenciados", 2, "2 Ingenieros Técnicos", 3, "3 Jefes Adm. y de Taller",
                      4, "4 Ayudantes no Titulados", 5, "5 Oficiales Administrativos", 6, "6 Subalternos",
                      7, "7 Auxiliares Administrativos", 8, "8 Oficiales 1ª y 2ª", 9, "9 Oficiales 3ª y Especialistas",
                      10, "10 Peones", 11, "11 Menores de 18 años")
    End Sub

    Friend Sub desplegableDiscapacidad(ByVal g As GrillaTabla, ByVal columna As String)
        ' Disability is stored as codes 0 to 3, each followed by its label.
        g.Desplegable(columna, 0, "Sin discapacidad", 1, "33 % a 65 %", 2, "33 % a 65 % movilidad reducida", 3, "65 % o más")
    End Sub

    Friend Function nombreMes(ByVal mes As Integer) As String
        ' Year 2000 and day 1 are fixed only to build a valid date. A mes outside 1 to 12 makes
        ' the Date constructor throw. The month name follows the current culture, and ProperCase
        ' capitalises it.
        Return StrConv(New Date(2000, mes, 1).ToString("MMMM"), VbStrConv.ProperCase)
    End Function

End Module
