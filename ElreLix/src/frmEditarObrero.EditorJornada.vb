' Backs the worker editing form. It filters keys in the cost fields, checks email and social
' security number when the user leaves those fields, and opens the user and postal code pickers.
' It also runs a weekly schedule editor. The schedule list holds one row per day, with three time
' ranges, a formatted hours total and a decimal hours total. Double-clicking a row loads it into
' the editor panel, and Enter writes it back and moves on to the next day. Each range box is
' reformatted while typing and on leaving it, and calcularHorasEditor then adds up all three
' ranges.
Partial Public Class frmEditarObrero
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter saves the worker through gravarObrero. A point is swallowed and a comma is sent in its
    ''' place, so decimals are typed with a comma. Any other key outside digits, point, comma, minus
    ''' and backspace is blanked.
    ''' </summary>
    Private Sub txtCosteMensualPrecioServicioCosteServicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCosteServicio.KeyPress, txtCosteMensual.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            gravarObrero()
            e.Handled = True
        End If

        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If InStr(1, "0123456789.,-" + Chr(8), e.KeyChar) = 0 Then e.KeyChar = ""
    End Sub


    Private Sub btnLocalizacion_Click(sender As Object, e As EventArgs) Handles btnLocalizacion.Click
        AbrirDireccionEnGoogleMaps(txtCoordenadas.Text)
    End Sub

    Private Sub txtEmail_LostFocus(sender As Object, e As EventArgs) Handles txtEmail.LostFocus
        If Not String.IsNullOrWhiteSpace(txtEmail.Text) AndAlso Not EsEmailValido(txtEmail.Text) Then
            MsgBox("El email no está bien formado.", vbInformation, "Aviso")
            txtEmail.Focus()
        End If
    End Sub

    Private Sub chUsuario_Click(sender As Object, e As EventArgs) Handles chUsuario.Click
        If chUsuario.Checked = True Then
            ' Only licence 18 lets the user pick from the user list dialog. Any other licence
            ' fills in the active user's id and name directly.
            If IDLICENCIA = 18 Then
                With frmListaUsuarios
                    .lbDestino.Text = "editarObrero"
                    .ShowDialog()
                End With
            Else
                lbIdUsuario.Text = RWUSUARIOACTIVO("id")
                lbPermisosUsuario.Text = RWUSUARIOACTIVO("nombre")
            End If
        Else
            ' Unchecking resets the linked user id to 0.
            lbIdUsuario.Text = 0
        End If
    End Sub

    Private Sub txtCp_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCp.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                With frmCodigosPostales
                    .lbDestino.Text = "editarObrero"
                    .ShowDialog()
                End With
        End Select
    End Sub

    ''' <summary>
    ''' Builds seven day rows, each with five empty subitems. editarJornada and guardarJornada read
    ''' and write subitems 1 to 5 without checks, so these rows must exist first.
    ''' </summary>
    Friend Sub cargarDiasNuevaJornada()
        lvJornadas.Items.Clear()
        Dim dias() As String = {"Lunes", "Martes", "Miercoles", "Jueves", "Viernes", "Sabado", "Domingo"}
        For i As Integer = 0 To dias.Count - 1
            lvJornadas.Items.Add(dias(i))
            lvJornadas.Items(i).SubItems.Add("")
            lvJornadas.Items(i).SubItems.Add("")
            lvJornadas.Items(i).SubItems.Add("")
            lvJornadas.Items(i).SubItems.Add("")
            lvJornadas.Items(i).SubItems.Add("")
        Next
    End Sub


    Private Sub lvJornadas_DoubleClick(sender As Object, e As EventArgs) Handles lvJornadas.DoubleClick
        ' Uses the first selected index, so a row must be selected when the list is
        ' double-clicked.
        Dim fila As Integer = lvJornadas.SelectedIndices.Item(0)
        editarJornada(fila)
    End Sub

    ''' <summary>
    ''' Only non-empty cells overwrite the editor fields. When Enter advances to the next day, that
    ''' day's empty columns therefore keep showing the previous day's values.
    ''' </summary>
    Private Sub editarJornada(fila As Integer)
        'Recuperar la info
        lbdia.Text = lvJornadas.Items(fila).Text
        If lvJornadas.Items(fila).SubItems(1).Text <> "" Then
            txtJornada1.Text = lvJornadas.Items(fila).SubItems(1).Text
        End If
        If lvJornadas.Items(fila).SubItems(2).Text <> "" Then
            txtJornada2.Text = lvJornadas.Items(fila).SubItems(2).Text
        End If
        If lvJornadas.Items(fila).SubItems(3).Text <> "" Then
            txtJornada3.Text = lvJornadas.Items(fila).SubItems(3).Text
        End If
        If lvJornadas.Items(fila).SubItems(4).Text <> "" Then
            lbHoras.Text = lvJornadas.Items(fila).SubItems(4).Text
        End If
        If lvJornadas.Items(fila).SubItems(5).Text <> "" Then
            lbCantidadHoras.Text = lvJornadas.Items(fila).SubItems(5).Text
        End If
        pnEditarJornada.Visible = True
        txtJornada1.Select()
    End Sub

    Private Sub btnAceptarPartida_Click(sender As Object, e As EventArgs) Handles btnAceptarPartida.Click
        guardarJornada()
    End Sub

    Private Sub guardarJornada()
        'Guardar la info
        Dim fila As Integer = lvJornadas.SelectedIndices.Item(0)
        lvJornadas.Items(fila).SubItems(1).Text = txtJornada1.Text
        lvJornadas.Items(fila).SubItems(2).Text = txtJornada2.Text
        lvJornadas.Items(fila).SubItems(3).Text = txtJornada3.Text
        lvJornadas.Items(fila).SubItems(4).Text = lbHoras.Text
        lvJornadas.Items(fila).SubItems(5).Text = lbCantidadHoras.Text
        ' Moves the selection down one row and reopens the editor, so pressing Enter repeatedly
        ' walks from Monday to Sunday. After the last row the panel is hidden and cleared.
        If fila < lvJornadas.Items.Count - 1 Then
            lvJornadas.SelectedItems.Clear()
            fila += 1
            lvJornadas.Items(fila).Selected = True
            editarJornada(fila)
        Else
            pnEditarJornada.Visible = False
            limpiarEditorJornada()
        End If

    End Sub

    Private Sub limpiarEditorJornada()
        lbdia.Text = ""
        txtJornada1.Text = ""
        txtJornada2.Text = ""
        txtJornada3.Text = ""
        lbHoras.Text = ""
        ' The decimal total is reset to zero rather than left empty.
        lbCantidadHoras.Text = "0,00"
    End Sub


    Private Sub txtJornada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtJornada3.KeyPress, txtJornada2.KeyPress, txtJornada1.KeyPress
        Dim origen As TextBox = DirectCast(sender, TextBox)
        ' Escape discards the edit without writing anything to the list.
        If e.KeyChar = ChrW(Keys.Escape) Then
            limpiarEditorJornada()
            pnEditarJornada.Visible = False
            e.Handled = True
            Exit Sub
        End If

        If e.KeyChar = ChrW(Keys.Enter) Then
            guardarJornada()
            e.Handled = True
            Exit Sub
        End If

        ' A second minus, typed when the box already holds a separator, is let through and a Tab
        ' is queued to run after this handler returns. Focus then moves on to the next control.
        If e.KeyChar = "-" AndAlso origen.Text.Contains("-") Then
            BeginInvoke(Sub() SendKeys.Send("{TAB}"))
            e.Handled = False
            Exit Sub
        End If

        ' Only digits, colon and backspace are typed directly. A first minus is suppressed here,
        ' and the KeyUp handler inserts the separator instead.
        If InStr("0123456789:" + Chr(8), e.KeyChar) = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' When minus is released, any minus in the text is removed and the start time is passed
    ''' through formatoCortoHora. " - " is then appended and the caret placed at the end, so typing
    ''' "9" then "-" leaves formatoCortoHora("9") followed by " - ".
    ''' </summary>
    Private Sub txtJornada_KeyUp(sender As Object, e As KeyEventArgs) Handles txtJornada3.KeyUp, txtJornada2.KeyUp, txtJornada1.KeyUp
        Dim origen As TextBox = DirectCast(sender, TextBox)
        If origen.Text <> "" Then
            If e.KeyCode = Keys.OemMinus Or e.KeyCode = Keys.Subtract Then
                Dim text As String = origen.Text.Replace("-", "")
                text = formatoCortoHora(text)
                origen.Text = text & " - "
                origen.SelectionStart = origen.Text.Length
            End If
        End If
    End Sub

    Private Sub txtJornada_Validated(sender As Object, e As EventArgs) Handles txtJornada3.Validated, txtJornada2.Validated, txtJornada1.Validated
        Dim origen As TextBox = DirectCast(sender, TextBox)
        ' An emptied box still recalculates, so its range drops out of the totals.
        If origen.Text = "" Then
            calcularHorasEditor()
            Exit Sub
        End If
        If origen.Text.Contains("-") Then
            ' The start part is kept as typed after trimming. Only the end part is passed through
            ' formatoCortoHora before the text is rebuilt as "start - end".
            Dim text() As String = origen.Text.Split("-")
            Dim hora1 As String = text(0).Trim
            Dim hora2 As String = text(1).Trim
            hora2 = formatoCortoHora(hora2)
            origen.Text = hora1 & " - " & hora2
            calcularHorasEditor()
        Else
            ' Text without a separator is rejected: the box is cleared and focus returns to it.
            MsgBox("El rango de horarios debe estar separado por ""-""", vbInformation, "Aviso")
            origen.Text = ""
            origen.Select()
        End If
    End Sub

    ''' <summary>
    ''' Adds up the non-empty ranges. For example, "08:00 - 13:00" and "15:00 - 18:30" give 5:00
    ''' plus 3:30, which shows "08:30 horas" and 8.50 in the decimal label.
    ''' </summary>
    Private Sub calcularHorasEditor()
        Dim rangos As New List(Of String)

        If txtJornada1.Text <> "" Then rangos.Add(txtJornada1.Text)
        If txtJornada2.Text <> "" Then rangos.Add(txtJornada2.Text)
        If txtJornada3.Text <> "" Then rangos.Add(txtJornada3.Text)

        Dim totalHoras As TimeSpan = TimeSpan.Zero

        For Each rango In rangos
            Dim checkRangos() As String = rango.Split("-"c)
            ' A range with a part that is not a time is left out of the total. An end before
            ' its start makes the total smaller.
            Dim horaInicio As TimeSpan
            Dim horaFin As TimeSpan
            If Not TimeSpan.TryParse(checkRangos(0).Trim(), horaInicio) OrElse Not TimeSpan.TryParse(checkRangos(1).Trim(), horaFin) Then Continue For

            totalHoras += (horaFin - horaInicio)
        Next

        ' A zero total shows an empty formatted label, while the decimal label still shows zero.
        lbHoras.Text = If(totalHoras <> TimeSpan.Zero, totalHoras.ToString("hh\:mm") & " horas", "")
        ' The decimal separator here follows the current culture.
        lbCantidadHoras.Text = totalHoras.TotalHours.ToString("0.00")
    End Sub


    Private Sub txtNss_LostFocus(sender As Object, e As EventArgs) Handles txtNss.LostFocus
        If txtNss.Text <> "" Then
            ' Only the length is checked: a non-empty number must have exactly 12 characters.
            ' Otherwise a warning is shown and focus returns to the field.
            If txtNss.Text.Length <> 12 Then
                MsgBox("El numero de la seguridad social es erroneo", vbInformation, "Aviso")
                txtNss.Select()
            End If
        End If
    End Sub

    Private Sub txtFechaInicioContrato_TextChanged(sender As Object, e As EventArgs) Handles txtFechaInicioContrato.TextChanged

    End Sub

    Private Sub lbIdUsuario_Click(sender As Object, e As EventArgs) Handles lbIdUsuario.Click

    End Sub

    Private Sub pnEditarJornada_Enter(sender As Object, e As EventArgs) Handles pnEditarJornada.Enter

    End Sub

    Private Sub lvJornadas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvJornadas.SelectedIndexChanged

    End Sub

    Private Sub txtJornada1_TextChanged(sender As Object, e As EventArgs) Handles txtJornada1.TextChanged

    End Sub

    Private Sub lbdia_Click(sender As Object, e As EventArgs) Handles lbdia.Click

    End Sub
End Class
