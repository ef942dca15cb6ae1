' Builds an accounting entry as rows of lvAsiento and writes it to cont_asientos and cont_apuntes.
' Each row's subitems hold, in order, the subaccount id, "(code) description", the concept, the
' debit text and the credit text. Manual lines go through the pnEditarPartida editor and
' agregarApunte, and calcularDescuadre refreshes the debit, credit and imbalance labels after
' every change. A non-empty lbSaldoDescuadre both blocks saving and drives the next suggested
' line. Batch flows (bank or journal spreadsheets, regularization chained into closing, opening
' and depreciation) fill the list and start bwImportacion as a countdown whose completion handler
' saves the entry and calls continuarProceso for the next row or step. The fields proceso and
' filaRegistro, and the label lbControlImportacion (empty to save, "0" to hold, "1" to skip),
' carry that loop's state between calls.
Imports System.ComponentModel
Imports System.ComponentModel.Design.ObjectSelectorEditor
Imports System.Net.Mail
Imports Microsoft.Office.Interop
Imports Renci.SshNet.Common

Public Class frmAsientosApuntes
    ''' <summary>
    ''' Sheet opened by iniciarImportacionExcel. The import routines build cell addresses from it by
    ''' joining a column reference stored in rwImportacion with filaRegistro.
    ''' </summary>
    Dim xlWorkSheet As Excel.Worksheet
    ''' <summary>
    ''' Current sheet row for the spreadsheet imports, or the current index into arrAmortizaciones
    ''' during depreciation. iniciarImportacionExcel and GenerarAmortizaciones set its start value,
    ''' and the import and continuation routines move it forward.
    ''' </summary>
    Dim filaRegistro As Integer
    ''' <summary>
    ''' Configuration row from cont_importar_bancos or cont_importar_diario. It gives the starting
    ''' row ("fila") and the columns read for date, concept, amounts and subaccount.
    ''' </summary>
    Dim rwImportacion As DataRow ' REGISTROS IMPORTACION
    ''' <summary>
    ''' Prefix put in brackets before every imported journal concept. A value containing APERTURA
    ''' also makes newly created subaccounts get the origin "Apertura".
    ''' </summary>
    Dim subConceptoImportacion As String = ""
    ''' <summary>
    ''' Bank subaccount of the running bank import, zero otherwise. continuarProceso receives it to
    ''' choose between reading the next bank row and the next journal rows.
    ''' </summary>
    Dim idSubCuentaBancoImportacion As Integer = 0
    ''' <summary>
    ''' Name of the running batch flow. RunWorkerCompleted stores it as the entry's origen, and
    ''' continuarProceso dispatches on it and resets it. A journal import leaves it empty.
    ''' </summary>
    Private proceso As String = ""
    ''' <summary>
    ''' Year used by regularization, closing and opening. procesoCierre reuses the value left by
    ''' procesoRegularizacion.
    ''' </summary>
    Private ejercicio As Integer
    ''' <summary>
    ''' Depreciation rows to post one by one. Each item's Text becomes the origin id and its
    ''' SubItems(1) supplies the entry date.
    ''' </summary>
    Private arrAmortizaciones As List(Of ListViewItem)
    ''' <summary>
    ''' Number of countdown ticks before an entry is saved automatically. Values above 3 also make
    ''' the completion handler refresh the calling list.
    ''' </summary>
    Private tiempoEsperaImportacion As Integer
    ''' <summary>
    ''' Milliseconds slept per countdown tick, so the total wait is this value times
    ''' tiempoEsperaImportacion; for example 5 ticks of 500 ms is 2.5 seconds.
    ''' </summary>
    Private tiempoDormirImportacion As Integer
    ''' <summary>
    ''' When true, the bank import holds the countdown whenever the counterpart found starts with
    ''' 555.
    ''' </summary>
    Private pausar555 As Boolean

#Region "INICIO DE LA PANTALLA ASIENTOS"

#End Region

#Region "APUNTES"
    ''' <summary>
    ''' Opens the line editor for a new line. A running countdown is paused first so the entry is
    ''' not saved while it is being edited. The list is moved down, shortened and disabled until the
    ''' editor closes.
    ''' </summary>
    Private Sub btnAñadirPartida_Click(sender As Object, e As EventArgs) Handles btnAñadirApunte.Click
        If pnImportacion.Visible = True Then pausarImportacion()
        pnEditarPartida.Top = 0
        pnEditarPartida.Visible = True
        lvAsiento.Top = 52
        lvAsiento.Height = 178
        lvAsiento.Enabled = False
        lbAccionApunte.Text = "nuevo"
        limpiarPartida()

        ' Copiar el concepto y actualizar el descuadre
        If lbSaldoDescuadre.Text <> "" Then
            ' When the entry is unbalanced, the new line copies the concept of the last line and
            ' receives the amount that balances the entry.
            txtConcepto.Text = lvAsiento.Items(lvAsiento.Items.Count - 1).SubItems(3).Text

            Dim sdDebe = 0.0
            Dim sdHaber = 0.0
            Dim SaldoDescuadre = 0.0
            ' The labels are left empty when their total is zero, so an empty label counts as 0
            ' and a filled one is converted from its formatted text.
            If lbSaldoDebe.Text <> "" Then sdDebe = lbSaldoDebe.Text
            If lbSaldoHaber.Text <> "" Then sdHaber = lbSaldoHaber.Text
            ' The balancing amount goes on the side that is short. For example, debit 150,00 and
            ' credit 100,00 give 50, which is proposed as credit. If credits lead by 50 the gap is
            ' -50, and 50 is proposed as debit.
            SaldoDescuadre = sdDebe - sdHaber
            If SaldoDescuadre < 0 Then
                txtDebe.Text = FormatNumber(Math.Abs(SaldoDescuadre))
            Else
                txtHaber.Text = FormatNumber(Math.Abs(SaldoDescuadre))
            End If
        End If

        txtSubcuenta.Focus()
    End Sub

    ''' <summary>
    ''' Also clears the hidden subaccount id, which agregarApunte checks first to detect that no
    ''' account was chosen.
    ''' </summary>
    Private Sub limpiarPartida()
        lbIdSubCuenta.Text = ""
        txtSubcuenta.Text = ""
        txtDescripcionCuenta.Text = ""
        txtConcepto.Text = ""
        txtDebe.Text = ""
        txtHaber.Text = ""
    End Sub

    ''' <summary>
    ''' Closes the editor without changes and restores the list's original position, height and
    ''' enabled state.
    ''' </summary>
    Private Sub btnCancelarPartida_Click(sender As Object, e As EventArgs) Handles btnCancelarPartida.Click
        lvAsiento.Top = 41
        lvAsiento.Height = 189
        lvAsiento.Enabled = True
        pnEditarPartida.Visible = False
        limpiarPartida()
    End Sub

    Private Sub btnAceptarPartida_Click(sender As Object, e As EventArgs) Handles btnAceptarPartida.Click
        agregarApunte()
    End Sub

    ''' <summary>
    ''' Validates the editor and then, according to lbAccionApunte, appends a new line or rewrites
    ''' the selected one. It is reached from the OK button and from Enter in the code, concept,
    ''' description, debit and credit boxes.
    ''' </summary>
    Private Sub agregarApunte()
        If lbIdSubCuenta.Text = "" Then
            MsgBox("Debe poner la cuenta", MsgBoxStyle.Information, "Aviso")
            txtSubcuenta.Focus()
            Exit Sub
        End If

        If txtConcepto.Text = "" Then
            MsgBox("Debe poner la concepto", MsgBoxStyle.Information, "Aviso")
            txtConcepto.Focus()
            Exit Sub
        End If

        ' Only one side needs a value. The TextChanged handlers clear the opposite box, so at most
        ' one of the two holds text.
        If txtDebe.Text = "" And txtHaber.Text = "" Then
            MsgBox("Debe poner el importe", MsgBoxStyle.Information, "Aviso")
            txtDebe.Focus()
            Exit Sub
        End If

        Dim accion As String = lbAccionApunte.Text.ToString
        Select Case accion
            Case "nuevo"
                With lvAsiento
                    ' The subitem order is fixed: 1 id, 2 code and description, 3 concept, 4
                    ' debit, 5 credit. calcularDescuadre, the save routines and modificarApunte
                    ' all read the columns by these indexes.
                    .Items.Add("")
                    .Items(.Items.Count - 1).SubItems.Add(lbIdSubCuenta.Text)
                    .Items(.Items.Count - 1).SubItems.Add("(" & txtSubcuenta.Text & ") " & txtDescripcionCuenta.Text)
                    .Items(.Items.Count - 1).SubItems.Add(txtConcepto.Text)
                    If txtDebe.Text <> "" Then
                        ' The typed text is reformatted as a number, so the list always shows
                        ' amounts in the same display format whatever was typed.
                        .Items(.Items.Count - 1).SubItems.Add(FormatNumber(txtDebe.Text))
                    Else
                        .Items(.Items.Count - 1).SubItems.Add("")
                    End If
                    If txtHaber.Text <> "" Then
                        .Items(.Items.Count - 1).SubItems.Add(FormatNumber(txtHaber.Text))
                    Else
                        .Items(.Items.Count - 1).SubItems.Add("")
                    End If
                End With

                guardarConceptoCuenta(lbIdSubCuenta.Text, txtConcepto.Text)
                ' The totals must be recomputed before the test below, so that lbSaldoDescuadre
                ' reflects the line just added.
                calcularDescuadre()

                ' While the entry is still unbalanced, the editor stays open and asistente's
                ' pipe-separated reply prefills the next line. Its fields 0 to 3 become subaccount
                ' code, concept, debit and credit, and the code is looked up again to fill the id
                ' and description. Once balanced, the editor closes and focus moves to the save
                ' button.
                If lbSaldoDescuadre.Text <> "" Then
                    Dim RETasistente() As String = asistente(lvAsiento).Split("|")
                    txtSubcuenta.Text = RETasistente(0)
                    cargarSubCuenta()
                    txtConcepto.Text = RETasistente(1)
                    txtDebe.Text = RETasistente(2)
                    txtHaber.Text = RETasistente(3)
                    txtSubcuenta.Focus()
                Else
                    lvAsiento.Top = 41
                    lvAsiento.Height = 189
                    lvAsiento.Enabled = True
                    pnEditarPartida.Visible = False
                    limpiarPartida()
                    btnAceptar.Focus()
                End If
                ' Scrolls so the newly appended line is visible.
                lvAsiento.EnsureVisible(lvAsiento.Items.Count - 1)
            ' The line to rewrite is the one selected when modificarApunte opened the editor. The
            ' list stayed disabled while editing, so the selection is unchanged.
            Case "modificar"
                lvAsiento.Top = 41
                lvAsiento.Height = 189
                lvAsiento.Enabled = True
                pnEditarPartida.Visible = False
                lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(1).Text = lbIdSubCuenta.Text
                lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(2).Text = "(" & txtSubcuenta.Text & ") " & txtDescripcionCuenta.Text
                lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(3).Text = txtConcepto.Text
                If txtDebe.Text <> "" Then
                    lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(4).Text = FormatNumber(txtDebe.Text)
                Else
                    lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(4).Text = ""
                End If
                If txtHaber.Text <> "" Then
                    lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(5).Text = FormatNumber(txtHaber.Text)
                Else
                    lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(5).Text = ""
                End If
                guardarConceptoCuenta(lbIdSubCuenta.Text, txtConcepto.Text)
                calcularDescuadre()

                If lbSaldoDescuadre.Text <> "" Then
                    Dim RETasistente() As String = asistente(lvAsiento).Split("|")
                    txtSubcuenta.Text = RETasistente(0)
                    cargarSubCuenta()
                    txtConcepto.Text = RETasistente(1)
                    txtDebe.Text = RETasistente(2)
                    txtHaber.Text = RETasistente(3)
                    txtSubcuenta.Focus()
                Else
                    lvAsiento.Top = 41
                    lvAsiento.Height = 189
                    lvAsiento.Enabled = True
                    pnEditarPartida.Visible = False
                    limpiarPartida()
                    btnAceptar.Focus()
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Sums column 4 as debit and column 5 as credit over every line, converting the formatted text
    ''' back to numbers, and shows each total only when it is non-zero. A positive imbalance means
    ''' debits exceed credits.
    ''' </summary>
    Private Sub calcularDescuadre()
        Dim Ldebe As Double = 0
        Dim Lhaber As Double = 0
        Dim descuadre As Double = 0
        For i = 0 To lvAsiento.Items.Count - 1
            If lvAsiento.Items(i).SubItems(4).Text <> "" Then
                Ldebe += lvAsiento.Items(i).SubItems(4).Text
            End If
            If lvAsiento.Items(i).SubItems(5).Text <> "" Then
                Lhaber += lvAsiento.Items(i).SubItems(5).Text
            End If
        Next

        ' The difference passes through FormatNumber before the zero test, so floating residue
        ' rounds away. For example, debits of 0,1 and 0,2 against a credit of 0,3 leave about
        ' 5.5E-17, which formats to zero and counts as balanced.
        descuadre = FormatNumber(Ldebe - Lhaber)

        If Ldebe <> 0 Then
            lbSaldoDebe.Text = FormatNumber(Ldebe)
        Else
            lbSaldoDebe.Text = ""
        End If

        If Lhaber <> 0 Then
            lbSaldoHaber.Text = FormatNumber(Lhaber)
        Else
            lbSaldoHaber.Text = ""
        End If

        If descuadre <> 0 Then
            lbSaldoDescuadre.Text = FormatNumber(descuadre)
        Else
            lbSaldoDescuadre.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Loads the lines of the entry whose id is in lbidAsiento. Each line's signed importe is split
    ''' into columns: a positive amount goes to debit, and zero or a negative amount goes to credit,
    ''' both shown as absolute values. For example, -80 shows as credit 80,00.
    ''' </summary>
    Friend Sub cargarAsiento()
        Dim dtApuntes As DataTable = consultar("SELECT cont_apuntes.idsubcuenta, cont_subcuentas.subcuenta, CONCAT('(',cont_subcuentas.subcuenta,') ',cont_subcuentas.concepto) conceptoSubcuenta, cont_apuntes.concepto, cont_apuntes.importe, cont_apuntes.idcontejo FROM cont_apuntes JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE idasiento=" & lbidAsiento.Text & " ", bdEmpresaServer)
        For x = 0 To dtApuntes.Rows.Count - 1
            With lvAsiento
                .Items.Add("")
                .Items(.Items.Count - 1).SubItems.Add(dtApuntes.Rows(x)("idsubcuenta"))
                .Items(.Items.Count - 1).SubItems.Add(dtApuntes.Rows(x)("conceptoSubcuenta"))
                .Items(.Items.Count - 1).SubItems.Add(dtApuntes.Rows(x)("concepto"))
                Dim importe As Double = dtApuntes.Rows(x)("importe")
                If importe > 0 Then
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(Math.Abs(importe)))
                    .Items(.Items.Count - 1).SubItems.Add("")
                Else
                    .Items(.Items.Count - 1).SubItems.Add("")
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(Math.Abs(importe)))
                End If

                ' SI EL ASIENTO ESTA COTEJADO CON LA APERTURA BLOQUEAMOS LA POSIBILIDAD DE QUITAR EL COTEJO
                If RWEMPRESA("bloquearCotejados") AndAlso dtApuntes.Rows(x)("idcontejo") <> 0 Then
                    ' A single matched line is enough to hide the checkbox; later lines cannot
                    ' make it visible again.
                    frmEditarAsiento.chBloqueo.Visible = False
                End If
            End With
        Next

        ' Fills the total labels so a loaded entry starts with its imbalance shown.
        calcularDescuadre()
    End Sub

    Private Sub btnModificarPartida_Click(sender As Object, e As EventArgs) Handles btnModificarPartida.Click
        If pnImportacion.Visible = True Then pausarImportacion()
        modificarApunte()
    End Sub

    ''' <summary>
    ''' Opens the editor on the selected line and does nothing when nothing is selected. The code
    ''' and description are read again from cont_subcuentas by the stored id rather than split from
    ''' column 2, so Rows(0) requires that the subaccount still exists.
    ''' </summary>
    Friend Sub modificarApunte()
        If lvAsiento.Items.Count = 0 OrElse lvAsiento.SelectedIndices.Count = 0 Then Exit Sub

        pnEditarPartida.Top = 0
        pnEditarPartida.Visible = True
        lbAccionApunte.Text = "modificar"
        lvAsiento.Top = 52
        lvAsiento.Height = 178
        lvAsiento.Enabled = False

        lbIdSubCuenta.Text = lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(1).Text
        Dim dtSubcuenta As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE id=" & lbIdSubCuenta.Text & "", bdEmpresaServer)
        Dim rwSubcuenta As DataRow = dtSubcuenta.Rows(0)
        txtSubcuenta.Text = rwSubcuenta("subcuenta")
        txtDescripcionCuenta.Text = rwSubcuenta("concepto")

        txtConcepto.Text = lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(3).Text
        ' Only the non-empty side is copied. Setting it clears the opposite box through the
        ' TextChanged handlers.
        If lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(4).Text <> "" Then
            txtDebe.Text = FormatNumber(lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(4).Text)
        End If
        If lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(5).Text <> "" Then
            txtHaber.Text = FormatNumber(lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(5).Text)
        End If
    End Sub

    Private Sub btnEliminarPartida_Click(sender As Object, e As EventArgs) Handles btnEliminarPartida.Click
        eliminarApunte()
    End Sub

    ''' <summary>
    ''' Pauses a running countdown, asks for confirmation and removes the selected line, then
    ''' recomputes the totals so the imbalance label follows the removal.
    ''' </summary>
    Private Sub eliminarApunte()
        If pnImportacion.Visible = True Then pausarImportacion()
        If lvAsiento.SelectedIndices.Count = 0 Then Exit Sub
        If MsgBox("Seguro que desea eliminar el apunte seleccionado", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Pregunta") = MsgBoxResult.Yes Then
            lvAsiento.Items.RemoveAt(lvAsiento.SelectedIndices(0))
            calcularDescuadre()
        End If
    End Sub

    ''' <summary>
    ''' On leaving the code box, the code is normalised and looked up. An empty description
    ''' afterwards means it was not found. The user can then create it in frmEditarSubCuenta, after
    ''' which it is looked up again, or the box is cleared and refocused.
    ''' </summary>
    Private Sub txtCuenta_LostFocus(sender As Object, e As EventArgs) Handles txtSubcuenta.LostFocus
        If txtSubcuenta.Text <> "" Then
            txtSubcuenta.Text = formatoCuentaContable(txtSubcuenta.Text)
            cargarSubCuenta()
            If txtDescripcionCuenta.Text = "" Then
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Aviso") = MsgBoxResult.Yes Then
                    With frmEditarSubCuenta
                        .txtSubCuenta.Text = txtSubcuenta.Text
                        .ShowDialog()
                        cargarSubCuenta()
                    End With
                Else
                    txtSubcuenta.Text = ""
                    txtSubcuenta.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the hidden id and the description from cont_subcuentas by the normalised code, or
    ''' clears both when the code is unknown. Callers test the empty description to detect a missing
    ''' account.
    ''' </summary>
    Private Sub cargarSubCuenta()
        Dim subcuenta As String = formatoCuentaContable(txtSubcuenta.Text)
        Dim dtSubcuenta As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta='" & textoSql(subcuenta) & "'", bdEmpresaServer)
        If dtSubcuenta.Rows.Count > 0 Then
            lbIdSubCuenta.Text = dtSubcuenta.Rows(0)("id")
            txtDescripcionCuenta.Text = dtSubcuenta.Rows(0)("concepto")
        Else
            lbIdSubCuenta.Text = ""
            txtDescripcionCuenta.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Doubles backslashes and single quotes for use inside a quoted SQL literal, and turns Nothing
    ''' into an empty string. For example, O'Neil\A becomes O''Neil\\A.
    ''' </summary>
    Private Function textoSql(valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Enter looks up the typed code and tries to add the line at once. Any other key outside
    ''' digits, dot and backspace is replaced by Chr(0), which the box ignores.
    ''' </summary>
    Private Sub txtCuenta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSubcuenta.KeyPress
        If e.KeyChar = Chr(13) Then
            If txtSubcuenta.Text <> "" Then
                txtSubcuenta.Text = formatoCuentaContable(txtSubcuenta.Text)
                cargarSubCuenta()
                agregarApunte()
            End If
            e.Handled = True
        End If

        If InStr(1, "0123456789." & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Keeps debit and credit exclusive: entering a debit clears the credit box.
    ''' </summary>
    Private Sub txtDebe_TextChanged(sender As Object, e As EventArgs) Handles txtDebe.TextChanged
        If txtDebe.Text <> "" Then
            txtHaber.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The mirror of the debit handler: entering a credit clears the debit box.
    ''' </summary>
    Private Sub txtHaber_TextChanged(sender As Object, e As EventArgs) Handles txtHaber.TextChanged
        If txtHaber.Text <> "" Then
            txtDebe.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Disposes the form when it closes, so each use of this form starts from a fresh instance.
    ''' </summary>
    Private Sub frmEditarApunte_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' A typed dot is swallowed and a comma is sent in its place. The comma then arrives as its own
    ''' key press and passes the filter below, so the dot key writes a comma as the decimal
    ''' separator.
    ''' </summary>
    Private Sub txtDebe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDebe.KeyPress
        If e.KeyChar = Chr(13) Then
            agregarApunte()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then 'si es el caracter es correcto el valor de keychar será diferente de Chr(0)
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Same key handling as the debit box: Enter adds the line, a dot becomes a comma, and only
    ''' digits, comma, minus and backspace are kept.
    ''' </summary>
    Private Sub txtHaber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtHaber.KeyPress
        If e.KeyChar = Chr(13) Then
            agregarApunte()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then 'si es el caracter es correcto el valor de keychar será diferente de Chr(0)
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Saves the entry, refusing an empty or unbalanced list. While the batch panel is shown it
    ''' only resumes the countdown, and the save is left to RunWorkerCompleted.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        If lvAsiento.Items.Count = 0 Then
            Exit Sub
        End If

        If lbSaldoDescuadre.Text <> "" Then
            MsgBox("El asiento no se puede gravar existiento descuadre", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If

        If pnImportacion.Visible = True Then
            continuarImportacion()
            Exit Sub
        End If


        ' The date box holds day and month (dd/MM) and lbejercicio holds "/" plus the year, so
        ' joining them gives a full date.
        Dim fecha As String = formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text))
        Dim orden As Integer = 1 ' ASIENTO NORMAL
        ' The first line's concept sets the ordering value: 0 for "(APERTURA)", 99998 for
        ' REGULARIZACION, 99999 for CIERRE and 1 otherwise. Select Case True takes the first
        ' match, so a concept containing both (APERTURA) and CIERRE gets 0.
        Select Case True
            Case lvAsiento.Items(0).SubItems(3).Text.Contains("(APERTURA)")
                orden = 0
            Case lvAsiento.Items(0).SubItems(3).Text.Contains("REGULARIZACION")
                orden = 99998
            Case lvAsiento.Items(0).SubItems(3).Text.Contains("CIERRE")
                orden = 99999
        End Select


        If lbidAsiento.Text = "" Then ' NUEVO ASIENTO
            ' The new entry's id comes back with its insert, as in the automatic save.
            lbidAsiento.Text = consultar("INSERT INTO cont_asientos (fecha, origen, idorigen, idactividad, orden, idusuario, registro) VALUES ( '" & fecha & "', '', 0, " & frmEditarAsiento.txtActividad.SelectedValue & ", " & orden & ", " & RWUSUARIOACTIVO("id") & ", '" & formatoFechaHoraDb(Date.Now) & "'); SELECT LAST_INSERT_ID() AS MaxDeid", bdEmpresaServer).Rows(0)("MaxDeid")
            ' Each line becomes one cont_apuntes row with a single signed importe, debit positive
            ' and credit negated, which is the reverse of cargarAsiento's split. For example,
            ' credit 80,00 is stored as -80.
            For i = 0 To lvAsiento.Items.Count - 1
                Dim idSubcuenta As Integer = lvAsiento.Items(i).SubItems(1).Text
                Dim cuenta As String = lvAsiento.Items(i).SubItems(2).Text
                ' The concept is escaped inline the same way textoSql does it.
                Dim concepto As String = lvAsiento.Items(i).SubItems(3).Text.Replace("\", "\\").Replace("'", "''")
                Dim importe As String = "0"
                If lvAsiento.Items(i).SubItems(4).Text <> "" Then
                    importe = formatoDecimalDb(lvAsiento.Items(i).SubItems(4).Text)
                End If
                If lvAsiento.Items(i).SubItems(5).Text <> "" Then
                    importe = formatoDecimalDb(-CDbl(lvAsiento.Items(i).SubItems(5).Text))
                End If
                execSql("INSERT INTO cont_apuntes ( idasiento, idsubcuenta,  concepto, importe) VALUES (" & lbidAsiento.Text & ", " & idSubcuenta & ",  '" & concepto & "', '" & importe & "') ", bdEmpresaServer)
                ' Column 2 starts with "(", so the character at index 1 is the first digit of the
                ' code. For example, "(430000) Clientes" yields 4, and for codes starting with 4
                ' the subaccount's revisado flag is set to False.
                If CDbl(cuenta.Substring(1, 1)) = 4 Then execSql("UPDATE cont_subcuentas SET revisado=False WHERE id=" & idSubcuenta & "", bdEmpresaServer)
            Next
            ' An imported remittance or payroll payment is marked as posted here too, as after an edit.
            If idRemesaImportacion <> 0 Then execSql("UPDATE  ing_remesas SET contabilizado=True WHERE id=" & idRemesaImportacion & "", bdEmpresaServer)
            If idPagoNominasImportacion <> 0 Then execSql("UPDATE rrhh_remesas SET contabilizado=True WHERE id=" & idPagoNominasImportacion & "", bdEmpresaServer)
            ' Both import ids are reset so that a later save does not mark the same remittance or
            ' payroll payment again.
            idRemesaImportacion = Nothing
            idPagoNominasImportacion = Nothing
            ' In normal mode the form is emptied for another entry and the calling list is
            ' refreshed. A non-zero lbRecurrenteMensual keeps the lines instead, so the same entry
            ' can be saved again for the next month.
            If lbRecurrenteMensual.Text = 0 Then
                lvAsiento.Items.Clear()
                lvAsiento.Top = 41
                lvAsiento.Height = 189
                lvAsiento.Enabled = True
                pnEditarPartida.Visible = False
                limpiarPartida()
                lbidAsiento.Text = ""
                lbSaldoDebe.Text = ""
                lbSaldoHaber.Text = ""
                enviarDatos()
                txtFecha.Focus()
            Else ' MODO OPERATIVA RECURRENTE
                lbidAsiento.Text = ""
                ' Recurrent mode moves the date to the last day of the following month by taking
                ' the first day of the month two ahead and subtracting one day. For example, a
                ' date in month 3 becomes the last day of month 4. lbidAsiento was cleared, so the
                ' next save inserts a new entry.
                Dim fecha_a As Date = CDate(txtFecha.Text & lbejercicio.Text)
                fecha_a = CDate("01/" & Format(fecha_a.AddMonths(2), "MM/yyyy"))
                fecha_a = fecha_a.AddDays(-1)
                txtFecha.Text = Format(fecha_a, "dd/MM")
                lbejercicio.Text = "/" & fecha_a.Year
                txtFecha.Select()
            End If
            ' Leaving here skips the marking and the Dispose below, so the form stays open after a
            ' new entry is saved.
            Exit Sub
        Else ' EDITAR
            ' Editing rewrites the header, calls quitarCotejos for the entry and only then
            ' replaces its lines: every old cont_apuntes row of the entry is deleted and the list
            ' is inserted again with the same rules as a new entry.
            Dim idasiento As Integer = lbidAsiento.Text
            execSql("UPDATE cont_asientos SET fecha='" & fecha & "', idactividad=" & frmEditarAsiento.txtActividad.SelectedValue & ", orden=" & orden & ", idusuario=" & RWUSUARIOACTIVO("id") & ", registro= '" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & idasiento & "", bdEmpresaServer)
            quitarCotejos(idasiento)
            execSql("DELETE FROM cont_apuntes WHERE idasiento=" & lbidAsiento.Text & "", bdEmpresaServer)
            For i = 0 To lvAsiento.Items.Count - 1
                Dim idSubcuenta As Integer = lvAsiento.Items(i).SubItems(1).Text
                Dim cuenta As String = lvAsiento.Items(i).SubItems(2).Text
                Dim concepto As String = lvAsiento.Items(i).SubItems(3).Text.Replace("\", "\\").Replace("'", "''")
                Dim importe As String = "0"
                If lvAsiento.Items(i).SubItems(4).Text <> "" Then
                    importe = formatoDecimalDb(lvAsiento.Items(i).SubItems(4).Text)
                End If
                If lvAsiento.Items(i).SubItems(5).Text <> "" Then
                    importe = formatoDecimalDb(-CDbl(lvAsiento.Items(i).SubItems(5).Text))
                End If
                execSql("INSERT INTO cont_apuntes ( idasiento, idsubcuenta,  concepto, importe) VALUES (" & lbidAsiento.Text & ", " & idSubcuenta & ",  '" & concepto & "', '" & importe & "') ", bdEmpresaServer)
                If CDbl(cuenta.Substring(1, 1)) = 4 Then execSql("UPDATE cont_subcuentas SET revisado=False WHERE id=" & idSubcuenta & "", bdEmpresaServer)
            Next
        End If

        If idRemesaImportacion <> 0 Then
            execSql("UPDATE  ing_remesas SET contabilizado=True WHERE id=" & idRemesaImportacion & "", bdEmpresaServer)
        End If


        If idPagoNominasImportacion <> 0 Then
            execSql("UPDATE rrhh_remesas SET contabilizado=True WHERE id=" & idPagoNominasImportacion & "", bdEmpresaServer)
        End If

        idRemesaImportacion = Nothing
        idPagoNominasImportacion = Nothing

        ' After an edit the parent editor form is disposed, which ends the session for that entry.
        frmEditarAsiento.Dispose()
    End Sub

    ''' <summary>
    ''' Refreshes whichever list opened the editor, chosen by frmEditarAsiento.lbDestino. An unknown
    ''' destination refreshes nothing. The book destinations cast formularioDestino to the matching
    ''' form type, so that reference must hold a form of that type.
    ''' </summary>
    Private Sub enviarDatos()
        Select Case frmEditarAsiento.lbDestino.Text
            Case "asientos"
                frmListadoAsientos.cargarListado()
            Case "extrato_cuenta"
                frmExtratoCuenta.cargarListado()
            Case "ListadoLibros_Ingresos"
                CType(frmEditarAsiento.formularioDestino, frmLibroIngresos).cargarListado()
            Case "ListadoLibros_Gastos"
                CType(frmEditarAsiento.formularioDestino, frmLibroGastos).cargarListado()
        End Select
    End Sub

    Private Sub txtDescripcionCuenta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDescripcionCuenta.KeyPress
        If e.KeyChar = Chr(13) Then
            agregarApunte()
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Normalises the typed date against the editor's year, and leaves an empty box empty.
    ''' </summary>
    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        If txtFecha.Text <> "" Then
            txtFecha.Text = formatoDDMM(txtFecha.Text, frmEditarAsiento.ejercicio)
        End If
    End Sub

    Private Sub btnBuscarPartida_Click(sender As Object, e As EventArgs) Handles btnBuscarPartida.Click
        Dim subCuenta As String = txtSubcuenta.Text
        txtSubcuenta.Text = ""
        buscarSubCuenta(subCuenta)
    End Sub

    ''' <summary>
    ''' Opens the subaccount list as a dialog owned by this form. When a code was typed, the list is
    ''' filtered by its first three characters, for example "4300001" searches "430". The callers
    ''' clear txtSubcuenta before the call, so afterwards it is non-empty only if something filled
    ''' it while the dialog was open.
    ''' </summary>
    Private Sub buscarSubCuenta(subCuenta As String)
        Dim frLC = New frmListadoSubCuentas
        With frLC
            .lbdestino.Text = "AsientoApunte_subcuenta"
            .udEjercicio.Value = Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy")
            .txtTipoBusqueda.Text = "contenido"
            .cargarActividades(True)
            .txtActividad.SelectedValue = 0
            .strCuenta = ""
            If subCuenta <> "" Then
                .opCuenta.Checked = True
                If subCuenta.Length >= 3 Then
                    .txtbusca.Text = subCuenta.Substring(0, 3)
                Else
                    .txtbusca.Text = subCuenta
                End If
            End If
            .cargarListado()
            AddOwnedForm(frLC)
            .StartPosition = FormStartPosition.CenterParent
            .ShowDialog()
        End With
        ' A chosen code is normalised and looked up. If it is unknown, creating it is offered; if
        ' it is found, focus moves to the concept.
        If txtSubcuenta.Text <> "" Then
            txtSubcuenta.Text = formatoCuentaContable(txtSubcuenta.Text)
            cargarSubCuenta()
            If txtDescripcionCuenta.Text = "" Then
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Aviso") = MsgBoxResult.Yes Then
                    With frmEditarSubCuenta
                        .txtSubCuenta.Text = txtSubcuenta.Text
                        .ShowDialog()
                        cargarSubCuenta()
                    End With
                End If
            Else
                txtConcepto.Focus()
            End If

        End If
    End Sub

    Private Sub txtSubcuenta_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSubcuenta.KeyDown
        Select Case e.KeyCode
            Case 115 'F4 BUSCAR
                Dim subCuenta As String = txtSubcuenta.Text
                txtSubcuenta.Text = ""
                buscarSubCuenta(subCuenta)
        End Select
    End Sub

    ''' <summary>
    ''' When the concept is empty and a subaccount is chosen, loads that subaccount's saved concepts
    ''' in prioridad order into the autocomplete list and prefills the first one.
    ''' </summary>
    Private Sub txtConcepto_GotFocus(sender As Object, e As EventArgs) Handles txtConcepto.GotFocus
        If txtConcepto.Text = "" And lbIdSubCuenta.Text <> "" Then
            txtConcepto.AutoCompleteCustomSource.Clear()
            Dim dtCuentaConceptos As DataTable = consultar("SELECT * FROM cont_subcuentas_conceptos WHERE idsubcuenta = " & lbIdSubCuenta.Text & " ORDER BY prioridad", bdEmpresaServer)
            For Each row In dtCuentaConceptos.Rows
                txtConcepto.AutoCompleteCustomSource.Add(row("concepto"))
            Next
            If dtCuentaConceptos.Rows.Count <> 0 Then
                txtConcepto.Text = dtCuentaConceptos.Rows(0)("concepto")
            End If
        End If
    End Sub

    Private Sub txtConcepto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtConcepto.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                agregarApunte()
        End Select
    End Sub

    ''' <summary>
    ''' Double-clicking a line opens it in the editor, the same as the modify button but without
    ''' pausing a countdown.
    ''' </summary>
    Private Sub lvAsiento_DoubleClick(sender As Object, e As EventArgs) Handles lvAsiento.DoubleClick
        modificarApunte()
    End Sub

#End Region

#Region "EXCEL"
    ''' <summary>
    ''' Entry point for spreadsheet imports. It copies the countdown settings from frmEditarAsiento
    ''' and opens the workbook's first sheet. A non-zero bank subaccount selects that bank's layout
    ''' from cont_importar_bancos; zero selects the first cont_importar_diario row. Either way
    ''' filaRegistro starts at the configured fila, and Rows(0) requires that a configuration row
    ''' exists.
    ''' </summary>
    Friend Sub iniciarImportacionExcel(ByVal rutaImportacion As String, ByVal subConcepto As String, ByVal idSubCuentaBanco As Integer)
        tiempoEsperaImportacion = frmEditarAsiento.tiempoEsperaImportacion
        tiempoDormirImportacion = frmEditarAsiento.tiempoDormirImportacion
        pausar555 = frmEditarAsiento.pausar555
        Dim xlWorkBook As Excel.Workbook
        xlWorkBook = CrearExcel.Workbooks.Open(rutaImportacion)
        xlWorkSheet = xlWorkBook.Worksheets(1)
        idSubCuentaBancoImportacion = idSubCuentaBanco
        btnConfigurarImportacion.Visible = True
        If idSubCuentaBancoImportacion <> 0 Then
            rwImportacion = consultar("SELECT * FROM cont_importar_bancos WHERE idsubcuenta=" & idSubCuentaBancoImportacion & "", bdEmpresaServer).Rows(0)
            filaRegistro = rwImportacion("fila")
            importarBancosExcel()
            Exit Sub
        End If
        subConceptoImportacion = subConcepto
        rwImportacion = consultar("SELECT * FROM cont_importar_diario", bdEmpresaServer).Rows(0)
        filaRegistro = rwImportacion("fila")
        importarAsientosExcel()
    End Sub

    ''' <summary>
    ''' Builds one two-line entry from the current sheet row: the bank subaccount on the side given
    ''' by the amount's sign and the counterpart on the opposite side. It then starts the countdown.
    ''' </summary>
    Private Sub importarBancosExcel()
        With xlWorkSheet
            ' A blank date cell gives a Nothing value whose ToString throws. The Catch treats this
            ' as the end of the data and hides the configuration button.
            Try
                If IsNothing(.Range(rwImportacion("fecha") & filaRegistro).Value.ToString) Then
                    Exit Sub
                End If
            Catch ex As Exception
                btnConfigurarImportacion.Visible = False
                Exit Sub
            End Try

            pbTiempoImportacion.Maximum = tiempoEsperaImportacion

            ' The cell text is converted to a Date, and the box keeps only day and month; the year
            ' stays the one in lbejercicio.
            Dim fecha As Date = .Range(rwImportacion("fecha") & filaRegistro).Value.ToString
            If IsDate(fecha) Then
                txtFecha.Text = Format(fecha, "dd/MM")
            End If

            Dim rwSubcuenta As DataRow = consultar("SELECT * FROM cont_subcuentas WHERE id=" & idSubCuentaBancoImportacion & "", bdEmpresaServer).Rows(0)
            Dim idSubCuenta As Integer = rwSubcuenta("id")
            Dim subcuenta As String = rwSubcuenta("subcuenta")
            Dim concepto As String = rwSubcuenta("concepto")
            Dim debe As Double = 0
            Dim haber As Double = 0
            Dim conceptoDiario As String = .Range(rwImportacion("concepto") & filaRegistro).Value.ToString.Trim
            Dim importe As Double = .Range(rwImportacion("importe") & filaRegistro).Value
            ' A positive amount is booked on the bank's debit, and zero or a negative amount on
            ' its credit. For example, -120,50 gives the bank line credit 120,50 and, further
            ' down, the counterpart debit 120,50.
            If importe > 0 Then
                debe = Math.Abs(importe)
            Else
                haber = Math.Abs(importe)
            End If

            With lvAsiento
                .Items.Add("")
                .Items(.Items.Count - 1).SubItems.Add(idSubCuenta)
                .Items(.Items.Count - 1).SubItems.Add("(" & subcuenta & ") " & concepto)
                .Items(.Items.Count - 1).SubItems.Add(conceptoDiario)
                If debe <> 0 Then
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(debe))
                Else
                    .Items(.Items.Count - 1).SubItems.Add("")
                End If
                If haber <> 0 Then
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(haber))
                Else
                    .Items(.Items.Count - 1).SubItems.Add("")
                End If
            End With

            'BUSCAR CONTRAPARTIDA
            Dim rwSubcuentaContrapartida As DataRow = buscarContrapartidaImportacionBanco(idSubCuenta, conceptoDiario)
            ' A missing counterpart that the user declines to create skips the row, as Saltar does.
            If rwSubcuentaContrapartida Is Nothing Then
                ' The row is skipped by clearing the list and calling again with the next row, so
                ' each declined row in a run adds one nested call.
                lvAsiento.Items.Clear()
                filaRegistro = filaRegistro + 1
                importarBancosExcel()
                Exit Sub
            End If
            idSubCuenta = rwSubcuentaContrapartida("id")
            subcuenta = rwSubcuentaContrapartida("subcuenta")
            concepto = rwSubcuentaContrapartida("concepto")
            debe = 0
            haber = 0
            ' The counterpart takes the opposite side of the bank line, so the two lines always
            ' balance.
            If importe < 0 Then
                debe = Math.Abs(importe)
            Else
                haber = Math.Abs(importe)
            End If

            With lvAsiento
                .Items.Add("")
                .Items(.Items.Count - 1).SubItems.Add(idSubCuenta)
                .Items(.Items.Count - 1).SubItems.Add("(" & subcuenta & ") " & concepto)
                .Items(.Items.Count - 1).SubItems.Add(conceptoDiario)
                If debe <> 0 Then
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(debe))
                Else
                    .Items(.Items.Count - 1).SubItems.Add("")
                End If
                If haber <> 0 Then
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(haber))
                Else
                    .Items(.Items.Count - 1).SubItems.Add("")
                End If
            End With

            ' PAUSAR AUTOMATICAMENTE 555
            If pausar555 = True AndAlso subcuenta.Substring(0, 3) = "555" Then
                ' Setting the hold makes RunWorkerCompleted do nothing when the countdown started
                ' below ends, so the user can replace the 555 account before saving. With a wait
                ' of 3 ticks or fewer the calling list is refreshed here, because the completion
                ' handler refreshes only for longer waits.
                pausarImportacion()
                If tiempoEsperaImportacion <= 3 Then enviarDatos()
            End If

        End With
        ' This value makes continuarProceso move to the next bank row after the entry is saved or
        ' skipped.
        proceso = "bancos"
        pnImportacion.Visible = True
        bwImportacion.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Finds the counterpart of a bank line. The line's concept is tested against each keyword
    ''' stored for that bank, and the first contained keyword in query order wins; with no match the
    ''' code falls back to 555. Contains is case-sensitive, so "luz" does not match "LUZ". The
    ''' result is looked up by code; if it is missing, the user may create it, otherwise Nothing is
    ''' returned.
    ''' </summary>
    Private Function buscarContrapartidaImportacionBanco(ByVal idSubcuentaBanco As Integer, ByVal concepto As String) As DataRow
        Dim subcuenta As String = "555"
        Dim dtBancosConceptos As DataTable = consultar("SELECT cont_importar_bancos_conceptos.concepto, cont_subcuentas.subcuenta FROM cont_importar_bancos_conceptos JOIN cont_subcuentas ON cont_importar_bancos_conceptos.idsubcuenta=cont_subcuentas.id WHERE idsubcuentaBanco=" & idSubcuentaBanco & "", bdEmpresaServer)
        For i = 0 To dtBancosConceptos.Rows.Count - 1
            If concepto.Contains(CStr(dtBancosConceptos.Rows(i)("concepto"))) Then
                subcuenta = dtBancosConceptos.Rows(i)("subcuenta")
                Exit For
            End If
        Next
        subcuenta = formatoCuentaContable(subcuenta)
        Dim dtSubcuenta As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta='" & textoSql(subcuenta) & "'", bdEmpresaServer)
        If dtSubcuenta.Rows.Count > 0 Then
            Return dtSubcuenta.Rows(0)
        Else
            If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Aviso") = MsgBoxResult.Yes Then
                With frmEditarSubCuenta
                    .txtSubCuenta.Text = subcuenta
                    .ShowDialog()
                    ' Rows(0) requires that the user actually saved the subaccount in the dialog.
                    Return consultar("SELECT * FROM cont_subcuentas WHERE subcuenta='" & textoSql(subcuenta) & "'", bdEmpresaServer).Rows(0)
                End With
            Else

                Return Nothing
            End If
        End If
    End Function

    ''' <summary>
    ''' Reads consecutive journal rows into one entry until the running totals balance, then starts
    ''' the countdown. Each call continues at filaRegistro, which ends one past the last row read.
    ''' </summary>
    Private Sub importarAsientosExcel()
        With xlWorkSheet
            ' A blank subaccount cell ends the import and hides the configuration button; any
            ' error while reading also ends it.
            Try
                If IsNothing(.Range(rwImportacion("subcuenta") & filaRegistro).Value) Then
                    btnConfigurarImportacion.Visible = False
                    Exit Sub
                End If
            Catch ex As Exception
                Exit Sub
            End Try
            ' An empty date column in the configuration keeps whatever date is already in the box.
            If rwImportacion("fecha") <> "" Then
                txtFecha.Text = Format(CDate(.Range(rwImportacion("fecha") & filaRegistro).Value), "dd/MM")
            End If
            pbTiempoImportacion.Maximum = tiempoEsperaImportacion
' Loop target. After each row the totals are recomputed, and while they are unbalanced control
' jumps back here for the next row, so one sheet entry is a run of rows that sums to zero. For
' example, rows with debit 100, credit 60 and credit 40 form one entry, and the third row brings
' the gap to zero.
Comenzar:
            Dim subconcepto As String = ""
            Dim concepto As String = ""
            'SI VA ABRIR APUNTE
            If subConceptoImportacion <> "" Then
                ' Only subaccounts created for this row use subconcepto, as their origin.
                If subConceptoImportacion.Contains("APERTURA") Then subconcepto = "Apertura"
                concepto = "(" & subConceptoImportacion & ") "
            End If
            If rwImportacion("concepto") <> "" Then concepto &= .Range(rwImportacion("concepto") & filaRegistro).Value.ToString.Trim
            ' The first three characters of the code locate a parent account by prefix. The first
            ' match supplies idcuenta and a default description for a subaccount that has to be
            ' created.
            Dim subCuenta As String = .Range(rwImportacion("subcuenta") & filaRegistro).Value.ToString.Substring(0, 3)
            Dim idcuenta As Integer = 0
            Dim descripcionCuenta As String
            Dim dtcuentas As DataTable = consultar("SELECT * FROM cont_cuentas WHERE cuenta LIKE '" & textoSql(subCuenta) & "%'", bdEmpresaServer)
            If dtcuentas.Rows.Count > 0 Then
                idcuenta = dtcuentas.Rows(0)("id")
                descripcionCuenta = dtcuentas.Rows(0)("descripcion")
            End If

            'AHORA BUSCAMOS LA SUBCUENTA Y SI NO ESTA QUE LA CREE
            Dim idsubcuenta As Integer = 0
            ' The full code is normalised and looked up. An existing subaccount supplies its own
            ' description, and otherwise one is created under the parent account.
            subCuenta = formatoCuentaContable(.Range(rwImportacion("subcuenta") & filaRegistro).Value.ToString)
            Dim dtSubcuentas As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta = '" & textoSql(subCuenta) & "'", bdEmpresaServer)
            If dtSubcuentas.Rows.Count > 0 Then
                idsubcuenta = dtSubcuentas.Rows(0)("id")
                descripcionCuenta = dtSubcuentas.Rows(0)("concepto")
            Else
                ' The new subaccount is read back by the id of its own insert.
                Dim regSubcuenta As DataRow = consultar("INSERT INTO cont_subcuentas (idcuenta, subcuenta, concepto, origen, idorigen, contrapartida, idtipooperacion, tipoiva, tiporetencion, modelos) VALUES (" & idcuenta & ", '" & textoSql(subCuenta) & "', '" & textoSql(descripcionCuenta) & "', '" & textoSql(subconcepto) & "', 0, '', 0, '', '', ''); SELECT * FROM cont_subcuentas WHERE id=LAST_INSERT_ID()", bdEmpresaServer).Rows(0)
                idsubcuenta = regSubcuenta("id")
                descripcionCuenta = regSubcuenta("concepto")
            End If

            Dim debe As Double = 0
            ' Empty amount cells leave 0.
            If Not IsNothing(.Range(rwImportacion("debe") & filaRegistro).Value) Then debe = .Range(rwImportacion("debe") & filaRegistro).Value

            Dim haber As Double = 0
            If Not IsNothing(.Range(rwImportacion("haber") & filaRegistro).Value) Then haber = .Range(rwImportacion("haber") & filaRegistro).Value
            With lvAsiento
                .Items.Add("")
                .Items(.Items.Count - 1).SubItems.Add(idsubcuenta)
                .Items(.Items.Count - 1).SubItems.Add("(" & subCuenta & ") " & descripcionCuenta)
                .Items(.Items.Count - 1).SubItems.Add(concepto)
                ' A Double compared with Nothing is compared with 0, so a zero amount leaves its
                ' column empty.
                If debe <> Nothing Then
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(debe))
                Else
                    .Items(.Items.Count - 1).SubItems.Add("")
                End If
                If haber <> Nothing Then
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(haber))
                Else
                    .Items(.Items.Count - 1).SubItems.Add("")
                End If
                If .Items.Count <> 0 Then .Items(.Items.Count - 1).EnsureVisible()
            End With
            calcularDescuadre()
            filaRegistro = filaRegistro + 1
            If lbSaldoDescuadre.Text <> "" Then GoTo Comenzar

        End With
        pnImportacion.Visible = True
        bwImportacion.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Builds the year-end regularization entry through asientoRegularizacion and balances it
    ''' against subaccount 129. A negative gap (credits ahead) puts its absolute value on 129's
    ''' debit, a positive gap on its credit; for example, -2.500,00 becomes debit 2.500,00 on 129.
    ''' The countdown runs at 5 ticks of 500 ms.
    ''' </summary>
    Friend Sub procesoRegularizacion(ejerc As Integer)
        tiempoEsperaImportacion = 5
        tiempoDormirImportacion = 500

        txtFecha.Text = "31/12"
        ejercicio = ejerc
        asientoRegularizacion(ejercicio, lvAsiento)
        proceso = "Regularizacion"
        If lvAsiento.Items.Count > 0 Then
            calcularDescuadre()
            Dim cta129 As SubCuenta = buscarSubcuentaNeo("129")
            If lbSaldoDescuadre.Text <> "" Then ' TIENE SALDO DESCUADRE
                With lvAsiento
                    .Items.Add("")
                    .Items(.Items.Count - 1).SubItems.Add(cta129.Id)
                    .Items(.Items.Count - 1).SubItems.Add("(" & cta129.Subcuenta & ") " & cta129.ConceptoSubcuenta)
                    .Items(.Items.Count - 1).SubItems.Add("REGULARIZACION")
                    If lbSaldoDescuadre.Text <> "" Then
                        If lbSaldoDescuadre.Text < 0 Then ' DEBE
                            .Items(.Items.Count - 1).SubItems.Add(FormatNumber(Math.Abs(CDbl(lbSaldoDescuadre.Text))))
                            .Items(.Items.Count - 1).SubItems.Add("")
                        Else
                            .Items(.Items.Count - 1).SubItems.Add("")
                            .Items(.Items.Count - 1).SubItems.Add(FormatNumber(Math.Abs(CDbl(lbSaldoDescuadre.Text))))
                        End If
                    End If
                End With
                If lvAsiento.Items.Count > 0 Then
                    calcularDescuadre()
                End If
            End If

            pbTiempoImportacion.Maximum = tiempoEsperaImportacion
            pnImportacion.Visible = True
        End If
        ' The countdown starts even with no lines. RunWorkerCompleted saves nothing for an empty
        ' list and still goes on to the closing step.
        bwImportacion.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Builds the closing entry for the year left by regularization, with the wait settings already
    ''' in place, and starts the countdown. proceso "Cierre" has no case of its own in
    ''' continuarProceso.
    ''' </summary>
    Friend Sub procesoCierre()
        txtFecha.Text = "31/12"
        asientoCierre(ejercicio, lvAsiento)
        calcularDescuadre()
        proceso = "Cierre"
        pnImportacion.Visible = True
        bwImportacion.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Builds the opening entry for the given year and runs a short countdown of 5 ticks of 50 ms,
    ''' about a quarter of a second. The lines carry a seventh column read when saving to link
    ''' matched lines.
    ''' </summary>
    Friend Sub procesoApertura(ejerc As Integer)
        tiempoEsperaImportacion = 5
        tiempoDormirImportacion = 50
        txtFecha.Text = "01/01"
        ejercicio = ejerc
        asientoApertura(ejercicio, lvAsiento)
        If lvAsiento.Items.Count > 0 Then
            calcularDescuadre()
        End If
        ' Repaints the list so the generated lines show before the countdown begins.
        lvAsiento.Refresh()
        pbTiempoImportacion.Maximum = tiempoEsperaImportacion
        proceso = "Apertura"
        pnImportacion.Visible = True
        bwImportacion.RunWorkerAsync()
    End Sub

#End Region

    ''' <summary>
    ''' Starts posting the given depreciation rows from index 0, waiting 5 ticks of 500 ms before
    ''' each save.
    ''' </summary>
    Friend Sub GenerarAmortizaciones(arrAmort As List(Of ListViewItem))
        tiempoEsperaImportacion = 5
        tiempoDormirImportacion = 500
        arrAmortizaciones = arrAmort
        filaRegistro = 0
        pbTiempoImportacion.Maximum = tiempoEsperaImportacion
        procesoAmortizacion()
    End Sub

    ''' <summary>
    ''' Turns the depreciation item at filaRegistro into an entry. Its SubItems(1) gives the date
    ''' and year, and its Text goes to lbIdOrigen, which is saved as the entry's origin id and is
    ''' the id marked contabilizado after the save. An empty list starts nothing.
    ''' </summary>
    Private Sub procesoAmortizacion()
        If Not arrAmortizaciones.Count = 0 Then
            txtFecha.Text = Format(CDate(arrAmortizaciones(filaRegistro).SubItems(1).Text), "dd/MM")
            lbejercicio.Text = "/" & CDate(arrAmortizaciones(filaRegistro).SubItems(1).Text).Year
            asientoAmortizacion(arrAmortizaciones(filaRegistro), lvAsiento)
            calcularDescuadre()
            proceso = "Amortizacion"
            lbIdOrigen.Text = arrAmortizaciones(filaRegistro).Text
            pnImportacion.Visible = True
            bwImportacion.RunWorkerAsync()
        End If
    End Sub

#Region "IMPORTACIONES"
    ''' <summary>
    ''' Reports ticks 1 to tiempoEsperaImportacion, checks for cancellation on each one and then
    ''' sleeps tiempoDormirImportacion ms. A wait of 0 completes at once.
    ''' </summary>
    Private Sub bwImportacion_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwImportacion.DoWork
        If tiempoEsperaImportacion <> 0 Then
            For x = 1 To tiempoEsperaImportacion
                bwImportacion.ReportProgress(x)
                If bwImportacion.CancellationPending Then
                    e.Cancel = True
                    Exit Sub
                End If
                System.Threading.Thread.Sleep(tiempoDormirImportacion)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Moves the progress bar. Errors from setting it, such as a value outside the bar's range, are
    ''' ignored.
    ''' </summary>
    Private Sub bwImportacion_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwImportacion.ProgressChanged
        Try
            pbTiempoImportacion.Value = e.ProgressPercentage
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs when the countdown ends or is cancelled, and acts on lbControlImportacion. Empty saves
    ''' the entry and advances. "1" discards the lines and advances. Any other value, such as the
    ''' "0" set by pause or stop, leaves the lines and the flow as they are.
    ''' </summary>
    Private Sub bwImportacion_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwImportacion.RunWorkerCompleted
        Select Case lbControlImportacion.Text
            Case ""
                If lvAsiento.Items.Count > 0 Then
                    ' Same date and ordering rules as a manual save, so automatic and manual
                    ' entries get the same ordering value.
                    Dim fecha As String = formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text))
                    Dim orden As Integer = 1 ' ASIENTO NORMAL
                    Select Case True
                        Case lvAsiento.Items(0).SubItems(3).Text.Contains("(APERTURA)")
                            orden = 0
                        Case lvAsiento.Items(0).SubItems(3).Text.Contains("REGULARIZACION")
                            orden = 99998
                        Case lvAsiento.Items(0).SubItems(3).Text.Contains("CIERRE")
                            orden = 99999
                    End Select

                    ' The new entry's id comes back with its insert.
                    lbidAsiento.Text = consultar("INSERT INTO cont_asientos (fecha, origen, idorigen, idactividad, orden, idusuario, registro) VALUES ( '" & fecha & "', '" & proceso & "', " & lbIdOrigen.Text & ", " & frmEditarAsiento.txtActividad.SelectedValue & ", " & orden & ", " & RWUSUARIOACTIVO("id") & ", '" & formatoFechaHoraDb(Date.Now) & "'); SELECT LAST_INSERT_ID() AS MaxDeid", bdEmpresaServer).Rows(0)("MaxDeid")
                    ' Each line is inserted with the same signed importe as a manual save.
                    For i = 0 To lvAsiento.Items.Count - 1
                        Dim idSubcuenta As Integer = lvAsiento.Items(i).SubItems(1).Text
                        Dim concepto As String = lvAsiento.Items(i).SubItems(3).Text
                        ' Quotes are removed outright here, so textoSql below only has backslashes
                        ' left to double.
                        concepto = concepto.Replace("'", "")
                        Dim importe As String = "0"
                        If lvAsiento.Items(i).SubItems(4).Text <> "" Then importe = formatoDecimalDb(lvAsiento.Items(i).SubItems(4).Text)
                        If lvAsiento.Items(i).SubItems(5).Text <> "" Then importe = formatoDecimalDb(-CDbl(lvAsiento.Items(i).SubItems(5).Text))
                        execSql("INSERT INTO cont_apuntes ( idasiento, idsubcuenta,  concepto, importe) VALUES (" & lbidAsiento.Text & ", " & idSubcuenta & ",  '" & textoSql(concepto) & "', '" & importe & "') ", bdEmpresaServer)
                        ' The highest id of the entry's lines is taken as the id of the line just
                        ' inserted.
                        Dim idcotejo As Integer = consultar("SELECT MAX(id) maxId FROM cont_apuntes WHERE idasiento=" & lbidAsiento.Text & "", bdEmpresaServer).Rows(0)(0)
                        ' For an opening entry, column 6 must hold another cont_apuntes id. Both
                        ' that row and the new line get idcontejo set to the new line's id, which
                        ' links the pair.
                        If lvAsiento.Items(0).SubItems(3).Text.Contains("(APERTURA)") Then
                            Dim idcotejo2 As Integer = lvAsiento.Items(i).SubItems(6).Text
                            execSql("UPDATE cont_apuntes SET idcontejo=" & idcotejo & " WHERE id= " & idcotejo & "", bdEmpresaServer)
                            execSql("UPDATE cont_apuntes SET idcontejo=" & idcotejo & " WHERE id= " & idcotejo2 & "", bdEmpresaServer)
                        End If
                    Next
                    ' The update targets lbIdOrigen, which procesoAmortizacion sets to the
                    ' depreciation row being posted.
                    execSql("UPDATE cont_inmobilizadoamortizacion SET contabilizado=True WHERE id=" & lbIdOrigen.Text & "", bdEmpresaServer)
                End If
                ' The origin id is reset so the next entry does not reuse it.
                lbIdOrigen.Text = 0
                lvAsiento.Items.Clear()
                lbidAsiento.Text = ""
                lbSaldoDebe.Text = ""
                lbSaldoHaber.Text = ""

                ' The calling list is refreshed only when the wait is over 3 ticks.
                If tiempoEsperaImportacion > 3 Then enviarDatos()
                pnImportacion.Visible = False
                continuarProceso(idSubCuentaBancoImportacion)
            ' Skip: the lines are dropped unsaved and the flag is cleared before going on, so the
            ' next entry saves normally.
            Case "1"
                lvAsiento.Items.Clear()
                lbControlImportacion.Text = ""
                continuarProceso(idSubCuentaBancoImportacion)
        End Select
    End Sub

    ''' <summary>
    ''' Chooses what follows a saved or skipped entry from proceso. The bank import moves one row
    ''' down, while the journal import already advanced filaRegistro itself. Opening stops.
    ''' Depreciation goes on while items remain. Regularization chains into closing. Any other
    ''' value, including the empty proceso of a journal import, reads the next journal rows.
    ''' </summary>
    Private Sub continuarProceso(idSubCuentaBancoImportacion As Integer)
        Select Case proceso
            Case "bancos"
                proceso = ""
                If idSubCuentaBancoImportacion <> 0 Then
                    filaRegistro = filaRegistro + 1
                    importarBancosExcel()
                Else
                    importarAsientosExcel()
                End If
            Case "Apertura"
                proceso = ""
                Exit Sub
            Case "Amortizacion"
                filaRegistro += 1
                proceso = ""
                If arrAmortizaciones.Count > filaRegistro Then
                    procesoAmortizacion()
                End If
                Exit Sub
            Case "Regularizacion"
                proceso = ""
                procesoCierre()
            ' Reached by the journal import, whose proceso stays empty, and by any other value not
            ' listed above.
            Case Else
                importarAsientosExcel()
        End Select
    End Sub

    Private Sub btnPausarImportacion_Click(sender As Object, e As EventArgs) Handles btnPausarImportacion.Click
        pausarImportacion()
    End Sub

    ''' <summary>
    ''' Sets the hold ("0") and asks the worker to stop. RunWorkerCompleted then does nothing, so
    ''' the lines stay for the user to change before Aceptar or Continuar resumes.
    ''' </summary>
    Private Sub pausarImportacion()
        lbControlImportacion.Text = 0
        bwImportacion.CancelAsync()
        btnContinuarImportacion.Enabled = True
    End Sub

    Private Sub btnContinuarImportacion_Click(sender As Object, e As EventArgs) Handles btnContinuarImportacion.Click
        continuarImportacion()
    End Sub

    ''' <summary>
    ''' Clears the hold and restarts the countdown. RunWorkerAsync throws while the worker is still
    ''' busy; in that case the Catch returns early and the continue button stays enabled.
    ''' </summary>
    Private Sub continuarImportacion()
        lbControlImportacion.Text = ""
        Try
            bwImportacion.RunWorkerAsync()
        Catch ex As Exception
            Exit Sub
        End Try
        btnContinuarImportacion.Enabled = False
    End Sub

    ''' <summary>
    ''' Stops without saving: holds the run, hides the panel and closes the sheet's workbook without
    ''' saving it. The Catch ignores the error raised when no sheet is open.
    ''' </summary>
    Private Sub btnPararImportacion_Click(sender As Object, e As EventArgs) Handles btnPararImportacion.Click
        lbControlImportacion.Text = 0
        bwImportacion.CancelAsync()
        btnContinuarImportacion.Enabled = False
        pnImportacion.Visible = False
        Try
            CObj(xlWorkSheet).Parent.Close(False)
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' "1" makes RunWorkerCompleted discard the current lines and go on with the next row or step.
    ''' </summary>
    Private Sub btnSaltarImportacion_Click(sender As Object, e As EventArgs) Handles btnSaltarImportacion.Click
        lbControlImportacion.Text = 1
        bwImportacion.CancelAsync()
        btnContinuarImportacion.Enabled = False
    End Sub

#End Region

    ''' <summary>
    ''' Clicking the list during a countdown holds it, so the shown entry is not saved while the
    ''' user inspects it.
    ''' </summary>
    Private Sub lvAsiento_Click(sender As Object, e As EventArgs) Handles lvAsiento.Click
        If pnImportacion.Visible = True Then pausarImportacion()
    End Sub

    Private Sub txtFecha_Click(sender As Object, e As EventArgs) Handles txtFecha.Click
        If pnImportacion.Visible = True Then pausarImportacion()
    End Sub

    Private Sub AsociarSeleccionASubcuentaSeleccionadaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AsociarSeleccionASubcuentaSeleccionadaToolStripMenuItem.Click
        If txtSubcuenta.Text <> "" AndAlso txtSubcuenta.Text.Substring(0, 3) <> "572" AndAlso txtSubcuenta.Text.Substring(0, 3) <> "555" Then
            Dim idCuentaBanco As Integer = lvAsiento.Items(0).SubItems(1).Text
            Dim importacionConcepto As String = txtConcepto.SelectedText.Replace("\", "\\").Replace("'", "''")
            Dim idSubCuenta As Integer = lbIdSubCuenta.Text
            Dim existeConcepto As Boolean = False
            ' The row count converts to Boolean, so any existing row counts as True.
            existeConcepto = consultar("SELECT * FROM cont_importar_bancos_conceptos WHERE idsubcuentaBanco=" & idCuentaBanco & " AND concepto='" & importacionConcepto & "'", bdEmpresaServer).Rows.Count
            If Not existeConcepto Then
                execSql("INSERT INTO cont_importar_bancos_conceptos (idsubcuentaBanco, concepto, idsubcuenta) VALUES (" & idCuentaBanco & ", '" & importacionConcepto & "', " & idSubCuenta & ")", bdEmpresaServer)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Holds the countdown while the settings dialog is open, reloads wait, sleep and 555 settings
    ''' from frmEditarAsiento, resizes the bar and resumes.
    ''' </summary>
    Private Sub btnConfigurarImportacion_Click(sender As Object, e As EventArgs) Handles btnConfigurarImportacion.Click
        pausarImportacion()
        frmConfiguracionImportacion.ShowDialog()
        tiempoEsperaImportacion = frmEditarAsiento.tiempoEsperaImportacion
        tiempoDormirImportacion = frmEditarAsiento.tiempoDormirImportacion
        pausar555 = frmEditarAsiento.pausar555
        pbTiempoImportacion.Maximum = tiempoEsperaImportacion
        continuarImportacion()
    End Sub

    Private Sub ImportarFicheroXMLDomiciliaciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportarFicheroXMLDomiciliaciónToolStripMenuItem.Click
        Dim rutaFichero As String = ""
        With ofdBuscarRuta
            .Title = "Seleccionar fichero xml"
            .FileName = ""
            .ShowDialog()
        End With
        ' FileName is reset before the dialog, so it stays empty when the user cancels and nothing
        ' is imported.
        If ofdBuscarRuta.FileName <> "" Then rutaFichero = ofdBuscarRuta.FileName
        If rutaFichero <> "" Then
            importarXmlRemesa(lvAsiento, rutaFichero)
            calcularDescuadre()
        End If
    End Sub

    Private Sub ImportarFicheroTxtDomiciliaciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportarFicheroTxtDomiciliaciónToolStripMenuItem.Click
        Dim rutaFichero As String = ""
        With ofdBuscarRuta
            .Title = "Seleccionar fichero TXT"
            .FileName = ""
            .ShowDialog()
        End With
        If ofdBuscarRuta.FileName <> "" Then rutaFichero = ofdBuscarRuta.FileName

        If rutaFichero <> "" Then
            importartXTRemesa(lvAsiento, rutaFichero)
            calcularDescuadre()
        End If
    End Sub

    Private Sub ImportarFicheroXSLXDomiciliaciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportarFicheroXSLXDomiciliaciónToolStripMenuItem.Click
        Dim rutaFichero As String = ""

        With ofdBuscarRuta
            .Title = "Seleccionar fichero xlsx"
            .FileName = ""
            .ShowDialog()
        End With
        If ofdBuscarRuta.FileName <> "" Then rutaFichero = ofdBuscarRuta.FileName

        If rutaFichero <> "" Then
            importarXlsxRemesa(lvAsiento, rutaFichero)
            calcularDescuadre()
        End If
    End Sub

    Private Sub ImportarDomiciliaciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportarDomiciliaciónToolStripMenuItem.Click
        importarRemesa(lvAsiento)

    End Sub

    ''' <summary>
    ''' The Delete key removes the selected line through the same confirmation as the delete button.
    ''' </summary>
    Private Sub lvAsiento_KeyDown(sender As Object, e As KeyEventArgs) Handles lvAsiento.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                eliminarApunte()
        End Select
    End Sub

    Private Sub ImportarPagoNominasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportarPagoNominasToolStripMenuItem.Click
        importarPagoNominas(lvAsiento)
    End Sub
End Class
