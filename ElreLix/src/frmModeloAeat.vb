' Shows an AEAT tax declaration as an editable grid of boxes (casillas) for the active company,
' period and current fiscal year. cargarDatos either loads an already filed declaration or
' computes a new one from the accounting. It then builds the grid from the definition that
' modModelosAeat returns for Modelo, and paints the values, the result, the payment method and the
' warnings. A user edit flows through CellEndEdit into the DeclaracionModelo, and Recalcular then
' reapplies the formulas and repaints everything. The _cargando flag silences edit and combo
' events while code fills the controls, and write permission plus the filed checkbox decide what
' stays editable.
Imports System.ComponentModel
Imports System.Text.RegularExpressions

Public Class frmModeloAeat

    ''' <summary>
    ''' Grid column indexes of the value cells. ConstruirRejilla adds seven cells per row: concept,
    ''' then for each of base, tipo and cuota a bracketed box code followed by its value cell.
    ''' </summary>
    Private Const COL_BASE As Integer = 2
    Private Const COL_TIPO As Integer = 4
    Private Const COL_CUOTA As Integer = 6

    ''' <summary>
    ''' Declaration on screen. It is Nothing until cargarDatos succeeds, so handlers that can run
    ''' earlier check for it first.
    ''' </summary>
    Private _d As DeclaracionModelo
    ''' <summary>
    ''' Overwritten in the Load handler from the active user's permission, and any failure while
    ''' reading that permission leaves it False.
    ''' </summary>
    Private _permisoEscritura As Boolean = True
    Private _ibanEmpresa As String = ""
    Private _nombreFichero As String = ""
    Private _apellidosFichero As String = ""
    Private _nombrePilaFichero As String = ""
    ''' <summary>
    ''' True while code fills the controls, so CellEndEdit and cbForma_SelectedIndexChanged ignore
    ''' changes that the user did not make.
    ''' </summary>
    Private _cargando As Boolean = False
    ''' <summary>
    ''' Bold font created once in ConstruirRejilla and shared by header and total rows, then
    ''' released in the Disposed handler.
    ''' </summary>
    Private _negrita As Font

    Private ReadOnly _colorApartado As Color = Color.FromArgb(225, 233, 245)
    Private ReadOnly _colorTotal As Color = Color.FromArgb(245, 245, 245)
    Private ReadOnly _colorManual As Color = Color.FromArgb(255, 248, 200)
    ''' <summary>
    ''' The Spanish culture both formats and parses amounts, so the comma is the decimal separator
    ''' and the dot groups thousands.
    ''' </summary>
    Private ReadOnly _es As System.Globalization.CultureInfo = System.Globalization.CultureInfo.GetCultureInfo("es-ES")

    ''' <summary>
    ''' Labels for the payment method codes. A code returned by FormasDePago that has no entry here
    ''' is shown as the bare code.
    ''' </summary>
    Private Shared ReadOnly TextosForma As New Dictionary(Of String, String) From {
        {"I", "Ingreso (I)"},
        {"U", "Domiciliación del ingreso (U)"},
        {"G", "Ingreso en cuenta corriente tributaria (G)"},
        {"C", "A compensar (C)"},
        {"D", "Devolución (D)"},
        {"B", "Resultado a deducir (B)"},
        {"N", "Negativa / sin actividad (N)"}
    }

    ''' <summary>
    ''' Combo item that keeps the code while the list shows Texto through ToString.
    ''' </summary>
    Private Class OpcionForma
        Public Codigo As String
        Public Texto As String
        Public Overrides Function ToString() As String
            Return Texto
        End Function
    End Class

    Protected Overridable ReadOnly Property Modelo As String
        Get
            Return "303"
        End Get
    End Property

    ''' <summary>
    ''' Returning Nothing turns off all filed-state handling: EstaPresentado stays False and
    ''' presentado() exits at once.
    ''' </summary>
    Protected Overridable Function ChkPresentado() As CheckBox
        Return Nothing
    End Function

    Protected Overridable Function EjercicioActual() As Integer
        Return Date.Today.Year
    End Function

    ''' <summary>
    ''' Looked up again on every access, always for the current Modelo.
    ''' </summary>
    Private ReadOnly Property Def As DefinicionModelo
        Get
            Return modModelosAeat.Definicion(Modelo)
        End Get
    End Property

    Private ReadOnly Property Titulo As String
        Get
            Return "Modelo " & Modelo
        End Get
    End Property

    ''' <summary>
    ''' Copies the combo and the IBAN into _d before returning it, so callers such as
    ''' GenerarFicheroAeat get the payment choice now on screen.
    ''' </summary>
    Friend ReadOnly Property Declaracion As DeclaracionModelo
        Get
            GuardarFormaDePago()
            Return _d
        End Get
    End Property

    Friend ReadOnly Property NombreFichero As String
        Get
            Return _nombreFichero
        End Get
    End Property

    Private ReadOnly Property EstaPresentado As Boolean
        Get
            Dim chk = ChkPresentado()
            Return chk IsNot Nothing AndAlso chk.Checked
        End Get
    End Property

    Private Function EnDiseno() As Boolean
        Return Me.DesignMode OrElse LicenseManager.UsageMode = LicenseUsageMode.Designtime
    End Function

    Private Sub frmModeloAeat_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Skips database access and permission lookups when the form is opened in the designer.
        If EnDiseno() Then Return

        Me.Dock = DockStyle.Fill
        BotonCopiarIcono(btnCopiarIban, txtIban)

        Try
            ' The permission text is translated and split on commas, and the second element is
            ' read as the write flag. A missing column, a list that is too short or non-boolean
            ' text throws and leaves the form read-only.
            Dim permisos As String() = traducirPermiso(CStr(RWUSUARIOACTIVO("permisoObligaciones")), Def.IndicePermiso).Split(",")
            _permisoEscritura = CBool(permisos(1))
        Catch
            _permisoEscritura = False
        End Try
        Dim chk = ChkPresentado()
        ' Read-only users never see the filed checkbox, so they cannot file or unfile.
        If chk IsNot Nothing Then chk.Visible = _permisoEscritura
        AplicarBloqueo()
    End Sub

    Friend Sub cargarDatos(periodo As String)
        _cargando = True
        Try
            Dim ejercicio As Integer = EjercicioActual()
            txtEjercicio.Text = ejercicio.ToString()
            txtPeriodo.Text = periodo

            CargarEmpresa()

            ' A filed declaration takes precedence and ticks the checkbox. Otherwise the values
            ' come from the accounting and the box is cleared.
            Dim presentado As DeclaracionModelo = CargarPresentada(Modelo, ejercicio, periodo)
            Dim chk = ChkPresentado()
            If presentado IsNot Nothing Then
                _d = presentado
                If chk IsNot Nothing Then chk.Checked = True
            Else
                _d = CalcularDesdeContabilidad(Modelo, ejercicio, periodo)
                If chk IsNot Nothing Then chk.Checked = False
            End If

            ' Recomputed on every load. It is True only if the definition allows Redeme, the
            ' period ends in "M" and the company is SII: "01M" for an SII company gives True,
            ' while "1T" gives False.
            _d.Redeme = Def.Redeme AndAlso periodo.EndsWith("M") AndAlso EmpresaConSii()
            lbForma.Text = If(_d.Redeme, "Forma de pago  (empresa en REDEME)", "Forma de pago")

            ' A new REDEME declaration with a negative result defaults to refund instead of
            ' compensation, and the formulas run again with the new type.
            If _d.Redeme AndAlso _d.IdModelo = 0 AndAlso _d.Resultado < 0 AndAlso _d.TipoDeclaracion = "C" Then
                _d.TipoDeclaracion = "D"
                AplicarFormulas(_d)
            End If

            ' The IBAN is completed before painting, and the columns are set before the rows are
            ' built. MostrarValores needs the rows with their Tag in place.
            CompletarIban()
            ConfigurarColumnas()
            ConstruirRejilla()
            MostrarValores()
            MostrarResultado()
            MostrarAvisos()
            AplicarBloqueo()
        Catch ex As Exception
            MsgBox("No se ha podido cargar el " & Titulo.ToLower() & ":" & vbCrLf & ex.Message,
                   MsgBoxStyle.Exclamation, Titulo)
        Finally
            _cargando = False
        End Try
    End Sub

    ''' <summary>
    ''' The company's flag in empresa_obligaciones wins when the row exists and is not null. No row,
    ''' a null, or a query or conversion error falls back to modSiiAutomatico.EmpresaConSii.
    ''' </summary>
    Private Function EmpresaConSii() As Boolean
        Try
            Dim datos As DataTable = consultar("SELECT sii FROM empresa_obligaciones WHERE idempresa=" & IDEMPRESAACTIVA, bdComunServer)
            If datos.Rows.Count > 0 AndAlso Not IsDBNull(datos.Rows(0)("sii")) Then
                Return CBool(datos.Rows(0)("sii"))
            End If
        Catch
        End Try
        Return modSiiAutomatico.EmpresaConSii(RWEMPRESA)
    End Function

    Private Sub CargarEmpresa()
        ' Accounts are ordered with the default first and then by id. The first one that is still
        ' non-empty after LimpiarIban becomes the fallback IBAN; if none qualifies, the fallback
        ' stays "".
        Dim ibans As DataTable = consultar("SELECT cuentabanco FROM cuentasbancarias WHERE idempresa=" & IDEMPRESAACTIVA & " ORDER BY pordefecto DESC, id", bdComunServer)
        _ibanEmpresa = ""
        For Each registro As DataRow In ibans.Rows
            Dim candidato As String = LimpiarIban(registro("cuentabanco").ToString())
            If candidato <> "" Then
                _ibanEmpresa = candidato
                Exit For
            End If
        Next

        txtCifEmpresa.Text = RWEMPRESA("cif").ToString()
        ' With apellido1 "A", apellido2 "B" and nombre "N", the display is "A B, N", the file name
        ' "A B N", the surnames field "A B" and the first name "N". With no surnames the whole
        ' name goes into the surnames field and the first name stays empty.
        Dim apellidos As String = (RWEMPRESA("apellido1").ToString().Trim() & " " & RWEMPRESA("apellido2").ToString().Trim()).Trim()
        Dim nombre As String = RWEMPRESA("nombre").ToString().Trim()
        txtNombreEmpresa.Text = If(apellidos <> "", apellidos & ", " & nombre, nombre)
        _nombreFichero = If(apellidos <> "", apellidos & " " & nombre, nombre)
        _apellidosFichero = If(apellidos <> "", apellidos, nombre)
        _nombrePilaFichero = If(apellidos <> "", nombre, "")
    End Sub

    Private Sub ConfigurarColumnas()
        ' The definition may give no captions at all, and any missing or empty key falls back to
        ' the default text.
        Dim textos As Dictionary(Of String, String) = If(Def.Columnas, New Dictionary(Of String, String))
        Dim Txt = Function(clave As String, defecto As String) As String
                      Dim texto As String = Nothing
                      If Not textos.TryGetValue(clave, texto) OrElse String.IsNullOrEmpty(texto) Then Return defecto
                      Return texto
                  End Function
        colConcepto.HeaderText = Txt.Invoke("concepto", "Concepto")
        colBase.HeaderText = Txt.Invoke("base", "Base imponible")
        colTipo.HeaderText = Txt.Invoke("tipo", "Tipo %")
        colCuota.HeaderText = Txt.Invoke("cuota", "Cuota / Importe")
        colNumTipo.Visible = Not Def.TipoSoloLectura
        colTipo.Width = If(Def.TipoSoloLectura, 60, 130)
        colTipo.ReadOnly = False

        lbTituloResultado.Text = "Resultado [" & Def.CasillaResultado & "]"
        Me.Text = Titulo
    End Sub

    Private Sub ConstruirRejilla()
        ' The grid is rebuilt on every load. Section header rows get no Tag, which is how the
        ' other methods tell them apart from box rows.
        dgvCasillas.Rows.Clear()
        If _negrita Is Nothing Then _negrita = New Font(dgvCasillas.Font, FontStyle.Bold)
        For Each apartado As ApartadoModelo In Def.Apartados
            Dim i As Integer = dgvCasillas.Rows.Add(apartado.Titulo, "", "", "", "", "", "")
            With dgvCasillas.Rows(i)
                .ReadOnly = True
                .DefaultCellStyle.BackColor = _colorApartado
                .DefaultCellStyle.SelectionBackColor = _colorApartado
                .DefaultCellStyle.SelectionForeColor = Color.Black
                .DefaultCellStyle.Font = _negrita
            End With
            For Each fila As FilaModelo In apartado.Filas
                ' Reference cells show the box codes in brackets, and value cells stay blank until
                ' MostrarValores fills them. The tipo reference is left out when tipo is
                ' read-only.
                Dim i2 As Integer = dgvCasillas.Rows.Add(fila.Texto,
                                                         If(fila.Base Is Nothing, "", "[" & fila.Base & "]"),
                                                         "",
                                                         If(fila.Tipo Is Nothing OrElse Def.TipoSoloLectura, "", "[" & fila.Tipo & "]"),
                                                         "",
                                                         If(fila.Cuota Is Nothing, "", "[" & fila.Cuota & "]"),
                                                         "")
                With dgvCasillas.Rows(i2)
                    ' The Tag links each grid row to its FilaModelo, and every edit and repaint
                    ' relies on it.
                    .Tag = fila
                    If fila.Total OrElse fila.Destacar Then
                        .DefaultCellStyle.BackColor = _colorTotal
                        .DefaultCellStyle.Font = _negrita
                    End If
                    If fila.Destacar Then .DefaultCellStyle.ForeColor = Color.FromArgb(45, 85, 140)
                    If fila.Base Is Nothing Then .Cells(COL_BASE).Style.BackColor = Color.FromArgb(250, 250, 250)
                End With
            Next
        Next
    End Sub

    ''' <summary>
    ''' Maps a grid column to the row's box code. Nothing means "not a value cell" (a header row,
    ''' another column or an empty code). The code is normalised so lookups in _d and Manuales use
    ''' one form.
    ''' </summary>
    Private Function CasillaDeCelda(fila As FilaModelo, columna As Integer) As String
        If fila Is Nothing Then Return Nothing
        Dim casilla As String = Nothing
        Select Case columna
            Case COL_BASE : casilla = fila.Base
            Case COL_TIPO : casilla = fila.Tipo
            Case COL_CUOTA : casilla = fila.Cuota
        End Select
        If String.IsNullOrEmpty(casilla) Then Return Nothing
        Return NormalizarCasilla(casilla)
    End Function

    ''' <summary>
    ''' The checks run in order: no permission or a filed declaration locks everything, then cells
    ''' without a box are locked, then tipo when it is read-only. A formula row is editable only if
    ''' marked Editable, and a plain input box always is.
    ''' </summary>
    Private Function CeldaEditable(fila As FilaModelo, columna As Integer) As Boolean
        If Not _permisoEscritura OrElse EstaPresentado Then Return False
        If CasillaDeCelda(fila, columna) Is Nothing Then Return False
        If columna = COL_TIPO AndAlso Def.TipoSoloLectura Then Return False
        If Not String.IsNullOrEmpty(fila.Formula) Then Return fila.Editable
        Return True
    End Function

    ''' <summary>
    ''' Integer boxes are shown and rounded with no decimals.
    ''' </summary>
    Private Function Entera(casilla As String) As Boolean
        Return Def.CasillasEnteras.Contains(casilla)
    End Function

    Private Sub MostrarValores()
        For Each fila As DataGridViewRow In dgvCasillas.Rows
            Dim datosFila As FilaModelo = TryCast(fila.Tag, FilaModelo)
            If datosFila Is Nothing Then Continue For
            For Each columna As Integer In {COL_BASE, COL_TIPO, COL_CUOTA}
                Dim casilla As String = CasillaDeCelda(datosFila, columna)
                If casilla Is Nothing Then Continue For
                Dim valor As Decimal = _d.Valor(casilla)
                Dim seMuestra As Boolean = datosFila.Total OrElse datosFila.Destacar
                ' A zero shows as blank except on total and highlighted rows. 1234.5 shows as
                ' "1.234,50" in a decimal box.
                fila.Cells(columna).Value = If(valor = 0 AndAlso Not seMuestra, "", valor.ToString(If(Entera(casilla), "#,##0", "#,##0.00"), _es))
                ' ReadOnly is reset on every repaint, so AplicarBloqueo can lock or unlock the
                ' grid just by calling MostrarValores.
                fila.Cells(columna).ReadOnly = Not CeldaEditable(datosFila, columna)
                Dim manual As Boolean = _d.Manuales.Contains(casilla)
                ' The manual highlight overrides the others. Read-only cells keep the grid default
                ' colour and editable ones turn white.
                fila.Cells(columna).Style.BackColor = If(manual, _colorManual, If(fila.Cells(columna).ReadOnly, Color.Empty, Color.White))
                fila.Cells(columna).ToolTipText = If(manual, "Importe cambiado a mano. Pulse ""Recalcular desde contabilidad"" para volver al calculado.", If(Not String.IsNullOrEmpty(datosFila.Formula), "Fórmula: " & datosFila.Formula, ""))
            Next
        Next
    End Sub

    Private Sub dgvCasillas_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgvCasillas.CellBeginEdit
        Dim datosFila As FilaModelo = TryCast(dgvCasillas.Rows(e.RowIndex).Tag, FilaModelo)
        ' A second guard besides ReadOnly. A header row gives a Nothing FilaModelo, CasillaDeCelda
        ' returns Nothing and the edit is cancelled.
        If Not CeldaEditable(datosFila, e.ColumnIndex) Then e.Cancel = True
    End Sub

    Private Sub dgvCasillas_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvCasillas.EditingControlShowing
        Dim caja As TextBox = TryCast(e.Control, TextBox)
        If caja Is Nothing Then Return
        ' The grid reuses its editing TextBox across cells, so the handler is removed before it is
        ' added; this keeps it attached only once.
        RemoveHandler caja.KeyPress, AddressOf CeldaImporte_KeyPress
        AddHandler caja.KeyPress, AddressOf CeldaImporte_KeyPress
    End Sub

    Private Sub CeldaImporte_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' A typed dot becomes the Spanish decimal comma. Digits, comma, minus and control keys
        ' such as backspace pass, and every other key is swallowed.
        If e.KeyChar = "."c Then e.KeyChar = ","c
        If Not Char.IsDigit(e.KeyChar) AndAlso e.KeyChar <> ","c AndAlso e.KeyChar <> "-"c AndAlso Not Char.IsControl(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub dgvCasillas_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvCasillas.CellEndEdit
        If _cargando Then Return
        Dim fila As DataGridViewRow = dgvCasillas.Rows(e.RowIndex)
        Dim datosFila As FilaModelo = TryCast(fila.Tag, FilaModelo)
        Dim casilla As String = CasillaDeCelda(datosFila, e.ColumnIndex)
        If casilla Is Nothing Then Return

        ' Dots are stripped as thousands separators before parsing: "1.234,5" becomes "1234,5",
        ' which parses to 1234.5. Unparsable text counts as 0, and in an integer box 2.5 rounds
        ' away from zero to 3.
        Dim texto As String = If(fila.Cells(e.ColumnIndex).Value, "").ToString().Replace(".", "").Trim()
        Dim valor As Decimal = 0
        If texto <> "" AndAlso Not Decimal.TryParse(texto, Globalization.NumberStyles.Number, _es, valor) Then valor = 0
        valor = Math.Round(valor, If(Entera(casilla), 0, 2), MidpointRounding.AwayFromZero)
        ' The declaration changes only on a real change. A calculated box changed by hand is
        ' recorded in Manuales, which drives its highlight and the warning before a recalculation.
        If valor <> _d.Valor(casilla) Then
            _d.Asignar(casilla, valor)
            If datosFila.Calculada Then _d.Manuales.Add(casilla)

            ' When tipo is read-only and the row has a cuota, editing the base derives the cuota.
            ' The rate is the tipo box, or the origin's only rate if that box is 0. A base of
            ' 33.33 at 21 gives 6.9993, which rounds to 7.00.
            If Def.TipoSoloLectura AndAlso e.ColumnIndex = COL_BASE AndAlso Not String.IsNullOrEmpty(datosFila.Cuota) Then
                Dim tipo As Decimal = If(String.IsNullOrEmpty(datosFila.Tipo), 0D, _d.Valor(datosFila.Tipo))
                If tipo = 0 AndAlso datosFila.Origen IsNot Nothing AndAlso datosFila.Origen.Tipos IsNot Nothing AndAlso datosFila.Origen.Tipos.Count = 1 Then
                    tipo = datosFila.Origen.Tipos(0)
                End If
                If tipo <> 0 Then
                    If Not String.IsNullOrEmpty(datosFila.Tipo) Then _d.Asignar(datosFila.Tipo, tipo)
                    _d.Asignar(datosFila.Cuota, Math.Round((valor * tipo) / 100D, 2, MidpointRounding.AwayFromZero))
                    If datosFila.Calculada Then _d.Manuales.Add(NormalizarCasilla(datosFila.Cuota))
                End If
            End If
        End If

        ' Runs even when the value did not change, so the cell is formatted again, for example
        ' from "1000" to "1.000,00".
        Recalcular()
    End Sub

    Private Sub Recalcular()
        ' The payment choice is saved first so the formulas and CompletarIban see the current
        ' type.
        GuardarFormaDePago()
        AplicarFormulas(_d)
        CompletarIban()
        MostrarValores()
        MostrarResultado()
        MostrarAvisos()
    End Sub

    Private Sub btnRecalcular_Click(sender As Object, e As EventArgs) Handles btnRecalcular.Click
        ' A full reload from the accounting. It is refused while the declaration is filed, and it
        ' asks before throwing away manual amounts.
        If EstaPresentado Then
            MsgBox("El modelo está marcado como presentado. Desmárquelo para volver a calcularlo.", MsgBoxStyle.Information, Titulo)
            Return
        End If
        If _d IsNot Nothing AndAlso _d.Manuales.Count > 0 Then
            Dim opcion As MsgBoxResult = MsgBox("Se perderán los importes cambiados a mano. ¿Continuar?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Titulo)
            If opcion = MsgBoxResult.No Then Return
        End If
        cargarDatos(txtPeriodo.Text)
    End Sub

    Private Sub MostrarResultado()
        Dim resultado As Decimal = _d.Resultado
        Dim importe As String = Math.Abs(resultado).ToString("#,##0.00", _es) & " €"
        ' The sign picks the label. Positive means pay, zero means no activity, and negative uses
        ' the declaration type, with "A compensar" for C and any other type. The amount is always
        ' shown without its sign.
        Select Case True
            Case resultado > 0
                lbResultado.Text = "A ingresar: " & importe
                lbResultado.ForeColor = Color.DarkRed
            Case resultado < 0
                Dim etiqueta As String = If(_d.TipoDeclaracion = "D", "A devolver: ",
                                         If(_d.TipoDeclaracion = "B", "A deducir: ",
                                         If(_d.TipoDeclaracion = "N", "Negativa: ", "A compensar: ")))
                lbResultado.Text = etiqueta & importe
                lbResultado.ForeColor = Color.DarkGreen
            Case Else
                lbResultado.Text = "Resultado cero / sin actividad"
                lbResultado.ForeColor = Color.DimGray
        End Select

        Dim opciones As New List(Of OpcionForma)
        ' The list is rebuilt on each repaint from FormasDePago(_d). If the current type is not
        ' offered the first option is shown, but _d keeps its type until GuardarFormaDePago runs,
        ' because _cargando silences the combo handler.
        For Each codigo As String In FormasDePago(_d)
            Dim texto As String = Nothing
            If Not TextosForma.TryGetValue(codigo, texto) Then texto = codigo
            opciones.Add(New OpcionForma With {.Codigo = codigo, .Texto = texto})
        Next
        ' The flag is saved and restored because this runs both during cargarDatos and from
        ' Recalcular.
        Dim recargando As Boolean = _cargando
        _cargando = True
        cbForma.Items.Clear()
        For Each opcion As OpcionForma In opciones
            cbForma.Items.Add(opcion)
        Next
        Dim seleccionada As OpcionForma = opciones.FirstOrDefault(Function(o) o.Codigo = _d.TipoDeclaracion)
        cbForma.SelectedItem = If(seleccionada, opciones(0))
        ' The IBAN is shown in groups of four, so "ABCD12345678" becomes "ABCD 1234 5678". The
        ' lookahead stops a space after the last group, and LimpiarIban strips the spaces when the
        ' text is read back.
        txtIban.Text = Regex.Replace(_d.Iban, ".{4}(?!$)", "$0 ")
        ActualizarIban()
        _cargando = recargando
    End Sub

    Private Sub cbForma_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbForma.SelectedIndexChanged
        If _cargando OrElse _d Is Nothing Then Return
        ' The new choice is stored before CompletarIban so the company IBAN fills in as soon as U
        ' or D is picked.
        GuardarFormaDePago()
        CompletarIban()
        Recalcular()
    End Sub

    Private Sub CompletarIban()
        If _d Is Nothing Then Return
        ' Only direct debit and refund need an account. An empty IBAN takes the company default,
        ' and a typed one is kept.
        If _d.TipoDeclaracion = "U" OrElse _d.TipoDeclaracion = "D" Then
            If _d.Iban = "" Then _d.Iban = _ibanEmpresa
        End If
    End Sub

    ''' <summary>
    ''' Keeps only letters and digits, in upper case. "es12 3456-7" gives "ES1234567", and Nothing
    ''' gives "".
    ''' </summary>
    Private Function LimpiarIban(texto As String) As String
        Return New String(If(texto, "").ToUpperInvariant().Where(Function(c) Char.IsLetterOrDigit(c)).ToArray())
    End Function

    Private Sub ActualizarIban()
        Dim activo As Boolean = (_d.TipoDeclaracion = "U" OrElse _d.TipoDeclaracion = "D")
        ' The IBAN is typed only for U or D, and only with write permission on an unfiled
        ' declaration. The label follows the payment method alone.
        txtIban.Enabled = activo AndAlso _permisoEscritura AndAlso Not EstaPresentado
        lbIban.Enabled = activo
    End Sub

    Private Sub txtIban_Leave(sender As Object, e As EventArgs) Handles txtIban.Leave
        GuardarFormaDePago()
    End Sub

    ''' <summary>
    ''' Everything that saves, recalculates or exports _d calls this first, because the combo and
    ''' the IBAN box are not bound to the declaration.
    ''' </summary>
    Private Sub GuardarFormaDePago()
        If _d Is Nothing Then Return
        Dim opcion As OpcionForma = TryCast(cbForma.SelectedItem, OpcionForma)
        If opcion IsNot Nothing Then _d.TipoDeclaracion = opcion.Codigo
        _d.Iban = LimpiarIban(txtIban.Text)
    End Sub

    Private Sub MostrarAvisos()
        ' The label joins warnings with two spaces, and the tooltip puts one per line.
        lbAvisos.Text = String.Join("  ", _d.Avisos)
        ToolTipAvisos(String.Join(vbCrLf, _d.Avisos))
    End Sub

    ''' <summary>
    ''' Created on first use and reused, so each repaint only replaces its text.
    ''' </summary>
    Private _tip As ToolTip

    Private Sub ToolTipAvisos(texto As String)
        If _tip Is Nothing Then
            _tip = New ToolTip()
        End If
        _tip.SetToolTip(lbAvisos, texto)
    End Sub

    Private Sub AplicarBloqueo()
        ' The combo locks when the declaration is filed, but the recalculate button depends only
        ' on permission, so btnRecalcular_Click refuses by itself when filed.
        Dim editar As Boolean = _permisoEscritura AndAlso Not EstaPresentado
        cbForma.Enabled = editar
        btnRecalcular.Enabled = _permisoEscritura
        If _d IsNot Nothing Then
            MostrarValores()
            ActualizarIban()
        End If
    End Sub

    ''' <summary>
    ''' Ticking saves the declaration and unticks if saving fails. Unticking asks first; on yes it
    ''' deletes the saved copy and sets IdModelo to 0 so the declaration counts as new again, and on
    ''' no it ticks again.
    ''' </summary>
    Friend Sub presentado()
        If _d Is Nothing Then Return
        Dim chk = ChkPresentado()
        If chk Is Nothing Then Return
        If chk.Checked Then
            GuardarFormaDePago()
            Try
                GuardarPresentada(_d)
            Catch ex As Exception
                MsgBox("No se ha podido guardar el " & Titulo.ToLower() & ":" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, Titulo)
                chk.Checked = False
            End Try
        Else
            Dim opcion As MsgBoxResult = MsgBox("Al desmarcar esta casilla se desbloquea el periodo" & If(Def.Asiento, " y se elimina el asiento generado", "") & ". ¿Continuar?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Pregunta")
            If opcion = MsgBoxResult.Yes Then
                EliminarPresentada(Modelo, _d.Ejercicio, _d.Periodo)
                _d.IdModelo = 0
            Else
                chk.Checked = True
            End If
        End If
        AplicarBloqueo()
    End Sub

    ''' <summary>
    ''' Goes through Declaracion so the on-screen payment choice is saved. Validation errors are
    ''' listed and stop generation, and the file is written with the 28591 code page encoding.
    ''' Returns True only once the file is written.
    ''' </summary>
    Friend Function GenerarFicheroAeat(rutaFichero As String) As Boolean
        Dim datos As DeclaracionModelo = Me.Declaracion
        If datos Is Nothing Then Return False
        Dim errores As List(Of String) = modModelosAeat.Validar(datos)
        If errores.Count > 0 Then
            MsgBox("No se puede generar el fichero del " & Titulo.ToLower() & ":" & vbCrLf & vbCrLf & String.Join(vbCrLf, errores),
                   MsgBoxStyle.Exclamation, Titulo)
            Return False
        End If
        Try
            Dim contenido As String = modModelosAeat.GenerarFichero(datos, txtCifEmpresa.Text, _nombreFichero, _apellidosFichero, _nombrePilaFichero)
            IO.File.WriteAllText(rutaFichero, contenido, System.Text.Encoding.GetEncoding(28591))
            Return True
        Catch ex As Exception
            MsgBox("No se ha podido generar el fichero del " & Titulo.ToLower() & ":" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, Titulo)
            Return False
        End Try
    End Function

    Private Async Sub btnCopiarIban_Click(sender As Object, e As EventArgs) Handles btnCopiarIban.Click
        ' The check uses the cleaned IBAN, so a box holding only spaces counts as empty. The
        ' formatted text is what is passed on to be copied.
        If LimpiarIban(txtIban.Text) = "" Then
            MsgBox("No hay número de cuenta para copiar.", MsgBoxStyle.Information, Titulo)
            Return
        End If
        Await modProcesos.CopiarIban(txtIban.Text, btnCopiarIban)
    End Sub

    Private Sub frmModeloAeat_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Disposing on close fires the Disposed handler, which frees the shared bold font.
        Me.Dispose()
    End Sub

    Private Sub frmModeloAeat_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        If _negrita IsNot Nothing Then
            _negrita.Dispose()
            _negrita = Nothing
        End If
    End Sub

End Class
