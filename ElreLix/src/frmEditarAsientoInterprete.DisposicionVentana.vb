' Lays out the entry-interpreter form and fills its activity selector and entry lines. On load it
' records the picture box's designer size, preloads the OCR engines and runs Redimensionar, which
' runs again when the form is shown and, deferred, whenever a CabeceraAsesoria control is added.
' Redimensionar moves the side buttons into a one-column strip at the right edge and snapshots the
' editor and list layouts once. It then scales them horizontally by a factor clamped to 0.8–1.0
' and fits the document picture, at its original aspect ratio, into the remaining group box. The
' data methods load the activity list and the selected activity row, and pass each journal line of
' the current entry to cargarLinea.
Imports System.Text.Json
Imports Newtonsoft.Json
Imports OpenQA.Selenium.BiDi.Modules.Session
Imports Renci.SshNet.Messages

Partial Public Class frmEditarAsientoInterprete
    Inherits System.Windows.Forms.Form

    Private Sub frmEditarAsientoInterprete_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        permisoEscrituraContabilidad = modLogin.traducirPermiso(RWUSUARIOACTIVO("permisoContabilidad"), 1).Split(",")

        ' The designer size is captured before any resizing because Redimensionar takes its aspect
        ' ratio from PBORIGEN_W and PBORIGEN_H, so these must be set before its first call.
        PBORIGEN_W = pbInterprete.Width
        PBORIGEN_H = pbInterprete.Height

        modMotorOcr.PrecargarMotores()

        Redimensionar()
    End Sub

    Private Sub ColocarBotonesLaterales()
        ' Redimensionar calls this on every resize, so after the first run it returns at once and
        ' the buttons are never moved again.
        If _botonesLaterales IsNot Nothing Then Exit Sub

        ' 1. Lista de botones
        Dim botones = New Control() _
        {
            btnInterpretar,
            btnInterpretarAutomatico,
            btnInterpretacionIa,
            btnCentrarDocumento,
            btnDescomponerPdf,
            btnDescargarDocumento,
            btnEliminarDocumento,
            btnGravar
        }

        ' 2. Prepara el panel
        gbInterprete.Controls.Remove(pnControlesInterprete)     ' lo sacamos del groupbox
        ' The panel is moved to the form itself so it can be placed against the form's right edge,
        ' independent of gbInterprete.
        Me.Controls.Add(pnControlesInterprete)     ' lo añadimos al formulario
        pnControlesInterprete.BringToFront()                    ' para que vaya delante

        ' 3. Flow-layout con wrap = False para que quede en una sola columna
        _botonesLaterales = New FlowLayoutPanel() With {
        .Dock = DockStyle.Fill,          ' ocupa todo el panel
        .FlowDirection = FlowDirection.TopDown,
        .WrapContents = False,
        .Padding = New Padding(0),
        .Margin = New Padding(0),
        .BackColor = Color.Transparent          ' hereda color del panel padre
    }

        ' 4. Pasamos los botones uno a uno
        For Each ctl As Control In botones
            ' Each button is moved into the flow panel in array order, which becomes their
            ' top-to-bottom order in the column.
            pnControlesInterprete.Controls.Remove(ctl)
            ctl.Margin = New Padding(3, 3, 3, 3)   ' espacio vertical uniforme
            _botonesLaterales.Controls.Add(ctl)
        Next

        ' 5. FlowLayoutPanel a pnControlesInterprete
        pnControlesInterprete.Controls.Add(_botonesLaterales)


        ' The strip is fixed at 36 px wide, and Redimensionar uses this width to place it.
        pnControlesInterprete.Width = 36
    End Sub

    ''' <summary>
    ''' The order matters: the button strip must exist to give its width, and the snapshot must be
    ''' taken before any scaling so it holds designer values.
    ''' </summary>
    Private Sub Redimensionar()
        ColocarBotonesLaterales()           ' se organizan los botones

        GuardarDisposicionOriginal()

        ' conseguimos altura y anchura del formulario (cliente)
        Dim altoForm = Me.ClientSize.Height
        Dim anchoForm = Me.ClientSize.Width

        ' ---------- 1. Columna de botones laterales ----------------------------------
        pnControlesInterprete.Top = 2
        pnControlesInterprete.Height = Math.Max(36, altoForm - 4)
        ' The strip sits 1 px from the right edge; with a client width of 1600 its Left is 1600 -
        ' 36 - 1 = 1563.
        pnControlesInterprete.Left = anchoForm - pnControlesInterprete.Width - 1

        ' ---------- 2. Calculamos el ancho deseado para pbInterprete -----------------

        gbInterprete.Top = 0
        gbInterprete.Height = Math.Max(200, altoForm - 4)

        pbInterprete.Top = 16
        ' For example, a client height of 800 gives a group box height of 796 and a picture height
        ' of 796 - 16 - 4 = 776; with an original 400x500 picture the desired width is CInt(776 *
        ' 400 / 500) = 621.
        Dim pbAlturaDeseada = gbInterprete.Height - pbInterprete.Top - 4   ' resto disponible

        '    Anchura deseada según la altura y la proporción original
        Dim pbAnchuraDeseada = CInt(pbAlturaDeseada * PBORIGEN_W / PBORIGEN_H)

        ' Espacio disponible hasta la columna de botones
        Dim espacioHasta = (pnControlesInterprete.Left - 2)

        ' ---------- 3. Ancho real de pbInterprete ---------------------------------
        '    Consideramos el mínimo del editor (1151) y el margen
        Dim factorEditor = (espacioHasta - (pbAnchuraDeseada + 12) - 4 - pnEditor.Left) / 1151.0

        ' The result is the space left for the editor, after reserving the picture plus margins,
        ' relative to 1151 px. With espacioHasta 1561 and pnEditor.Left 4, (1561 - 633 - 4 - 4) /
        ' 1151 ≈ 0.799, clamped to 0.8.
        factorEditor = Math.Max(0.8, Math.Min(1.0, factorEditor))  ' entre 80% y 100%
        AplicarFactorHorizontal(factorEditor)

        gbInterprete.Left = pnEditor.Left + pnEditor.Width + 4
        ' The 150 px minimum holds even when that pushes the group box under the button strip.
        gbInterprete.Width = Math.Max(150, espacioHasta - gbInterprete.Left)


        ' If the group box is too narrow, the picture shrinks and its height is recomputed from
        ' the width to keep the ratio.
        Dim pbWidth = Math.Min(pbAnchuraDeseada, gbInterprete.Width - 12)
        Dim pbHeightCalc = CInt(pbWidth * PBORIGEN_H / PBORIGEN_W)

        ' The picture is centred within 6 px side margins, and Math.Max stops a negative offset
        ' when it fills the width.
        pbInterprete.Left = 6 + Math.Max(0, (gbInterprete.Width - 12 - pbWidth) \ 2)
        pbInterprete.Width = pbWidth
        pbInterprete.Height = pbHeightCalc
        pbInterprete.BringToFront()
        pnPaginas.BringToFront()
        lbFila.BringToFront()

        lbInterprete.Width = gbInterprete.Width - (lbInterprete.Left + 6)

        ' The page panel is kept pinned to the picture's bottom-right corner.
        pnPaginas.Left = pbInterprete.Left + pbInterprete.Width - pnPaginas.Width
        pnPaginas.Top = pbInterprete.Top + pbInterprete.Height - pnPaginas.Height

        lvInterprete.Height = Math.Max(60, altoForm - lvInterprete.Top - 4)
        btnAñadirDocumento.Top = lvInterprete.Top + 2
        btnEliminar.Top = lvInterprete.Top + 2

        For Each ctl As CabeceraAsesoria In Me.Controls.OfType(Of CabeceraAsesoria)()
            ctl.Dock = DockStyle.None          ' quita el Dock=Fill/Top/…
            ctl.Anchor = AnchorStyles.Left Or AnchorStyles.Top
            ' Each header is undocked and stretched from the left edge to 2 px short of the group
            ' box, keeping its own height.
            ctl.SetBounds(0, 0, gbInterprete.Left - 2, ctl.Height)
        Next
    End Sub

    ''' <summary>Guarda los valores iniciales UNA sola vez.</summary>
    Private Sub GuardarDisposicionOriginal()
        ' The snapshot is taken only once, so every resize scales from designer values instead of
        ' compounding earlier factors.
        If _original IsNot Nothing Then Exit Sub                 ' ya se guardó

        _original = New Dictionary(Of Control, Rectangle)
        _columnasOriginales = New Dictionary(Of ColumnHeader, Integer)

        Dim GuardarColumnas As Action(Of Control)
        ' The lambda is declared before it is assigned so it can call itself, recording the bounds
        ' of every descendant and the width of each ListView column.
        GuardarColumnas = Sub(ctrl)
                              If TypeOf ctrl Is ListView Then
                                  For Each col As ColumnHeader In DirectCast(ctrl, ListView).Columns
                                      _columnasOriginales(col) = col.Width
                                  Next
                              End If

                              _original(ctrl) = ctrl.Bounds

                              For Each ch As Control In ctrl.Controls
                                  GuardarColumnas(ch)
                              Next
                          End Sub

        GuardarColumnas(pnEditor)
        GuardarColumnas(lvInterprete)

        ' These buttons are recorded so AplicarFactorHorizontal can re-anchor them to the list's
        ' right edge.
        _original(btnAñadirDocumento) = btnAñadirDocumento.Bounds
        _original(btnEliminar) = btnEliminar.Bounds
    End Sub

    Private Sub AplicarFactorHorizontal(ByVal f As Double)

        ' --- 1. Escalado de los controles normales -------------------------
        For Each par In _original
            Dim ctrl = par.Key : Dim r = par.Value

            ' The editor and list keep their Left, and only their width scales.
            If ctrl Is pnEditor OrElse ctrl Is lvInterprete Then
                ' ancho escalado solamente
                ctrl.Width = CInt(r.Width * f)

            ElseIf ctrl Is btnAñadirDocumento OrElse ctrl Is btnEliminar Then
                Dim r0 = _original(lvInterprete)
                ' This keeps the button's original distance from the list's right edge. A button
                ' at 870 with the list originally ending at 900 sits 30 px in, so if the list now
                ' ends at 720 the button goes to 690.
                ctrl.Left = lvInterprete.Left + lvInterprete.Width - (r0.Right - r.Left)

            Else
                ' movimiento lineal, ancho escalado (para no comprimir los controles)
                If TypeOf ctrl Is Label AndAlso DirectCast(ctrl, Label).AutoSize Then
                    ' Auto-sized labels are only moved, because their text sets their width.
                    ctrl.Left = CInt(r.Left * f)
                Else
                    ctrl.Left = CInt(r.Left * f)
                    ctrl.Width = Math.Max(8, CInt(r.Width * f))
                End If
            End If
        Next

        ' --- 2. Escalado horizontal de las columnas del ListView -------------
        For Each kv In _columnasOriginales
            ' Zero and negative widths, such as the ListView auto-size values -1 and -2, are kept
            ' as they are, and other columns scale to at least 10 px.
            kv.Key.Width = If(kv.Value <= 0, kv.Value, Math.Max(10, CInt(kv.Value * f)))
        Next
    End Sub

    Private Sub frmEditarAsientoInterprete_ControlAdded(sender As Object, e As ControlEventArgs) Handles Me.ControlAdded
        ' Solo nos interesa reaccionar si se ha metido la cabecera
        If TypeOf e.Control Is CabeceraAsesoria AndAlso Me.IsHandleCreated Then
            ' BeginInvoke needs a window handle, and it runs the resize after the add has
            ' completed. Before the handle exists, the Shown handler does the layout.
            Me.BeginInvoke(New Action(AddressOf Redimensionar))   ' lo hacemos “post” para asegurarnos
        End If
    End Sub

    Private Sub frmEditarAsientoInterprete_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Aquí ya existe el Handle y puedes mandar mensajes a Win32 si lo deseas
        Redimensionar()
    End Sub

    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        ' Only user-driven changes reload the row; programmatic selection in cargarActividades
        ' loads it itself.
        If txtActividad.Focused Then
            Dim idActividad As Integer = CInt(txtActividad.SelectedValue)
            cargarRwActividad(idActividad)
        End If
    End Sub

    Private Sub cargarRwActividad(idActividad As Integer)
        ' Rows(0) throws if no activity has this id.
        rwActividad = consultar("SELECT * FROM empresa_actividades WHERE id=" & idActividad, bdComunServer).Rows(0)
    End Sub

    Friend Sub cargarActividades(idActividad As Integer)
        Dim dt = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = dt
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        ' Any non-zero id is selected directly; zero selects the first row flagged principal, and
        ' if none is flagged the selection is left as the binding set it.
        If idActividad Then
            txtActividad.SelectedValue = idActividad
        Else
            For i = 0 To dt.Rows.Count - 1
                If dt.Rows(i).Item("principal") Then
                    txtActividad.SelectedValue = dt.Rows(i).Item("id")
                    Exit For
                End If
            Next
        End If
        ' The activity row is loaded for whatever ends up selected.
        cargarRwActividad(CInt(txtActividad.SelectedValue))
    End Sub

    Friend Sub cargarAsiento()
        ' The entry id is read from the label text through Val, so non-numeric text gives 0 and no
        ' rows.
        Dim consulta As String = "SELECT cont_asientos.fecha, cont_asientos.documento, cont_subcuentas.subcuenta, cont_apuntes.* FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.id=" & CLng(Val(lbId.Text))
        Dim dtApunte As DataTable = consultar(consulta & " ORDER by cont_apuntes.linea, cont_apuntes.id", bdEmpresaServer)
        Dim lon As Integer = dtApunte.Rows.Count
        If lon > 0 Then
            ' The date (as day/month) and document number come from the first row, since every row
            ' belongs to the same entry.
            txtFecha.Text = Format(CDate(dtApunte.Rows(0).Item("fecha")), "dd/MM")
            If Not IsDBNull(dtApunte.Rows(0).Item("documento")) Then txtNumero.Text = dtApunte.Rows(0).Item("documento")
            For i = 0 To lon - 1
                ' Lines are passed in the query's order, by linea and then id.
                cargarLinea(dtApunte.Rows(i).Item("subcuenta"),
                              dtApunte.Rows(i).Item("idtipooperacion"),
                              dtApunte.Rows(i).Item("importe"),
                              dtApunte.Rows(i).Item("iva"),
                              dtApunte.Rows(i).Item("re"),
                              dtApunte.Rows(i).Item("ret"),
                              dtApunte.Rows(i).Item("modelos"),
                              dtApunte.Rows(i).Item("linea"),
                              dtApunte.Rows(i).Item("idinmobilizado")
                            )
            Next
        End If
    End Sub

End Class
