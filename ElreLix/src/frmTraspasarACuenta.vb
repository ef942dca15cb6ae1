''' <summary>
''' Moves the accounting entries listed in lvExtrato to a destination subaccount that the user picks
''' by typing a code or by searching a listing. The code is formatted and looked up in
''' cont_subcuentas, and the user may create it if it is missing; a found row fills the id label and
''' the description. Accepting is only possible once that id label is filled, and it copies the
''' entry ids and target into a background worker. The worker updates each entry and reports its
''' progress to frmProgreso. On success the form is disposed; on error it stays open.
''' </summary>
Public Class frmTraspasarACuenta

    Private Sub btnBuscarCuentaDestino_Click(sender As Object, e As EventArgs) Handles btnBuscarCuentaDestino.Click
        Dim strSubCuenta As String = txtSubCuentaDestino.Text
        txtSubCuentaDestino.Text = ""
        lbIdSubCuentaDestino.Text = ""
        buscarSubCuentaDestino(strSubCuenta)
    End Sub
    ''' <summary>
    ''' The callers clear txtSubCuentaDestino before calling this, so a non-empty value after the
    ''' dialog closes means it was filled while the listing was open.
    ''' </summary>
    Private Sub buscarSubCuentaDestino(subCuenta As String)
        Dim listadoSubCuentas As New frmListadoSubCuentas
        With listadoSubCuentas

            .lbdestino.Text = "traspasar_subcuenta"
            ' Sets the fiscal year field of the listing to the current year, taken as four digits.
            .udEjercicio.Value = Format(Date.Now, "yyyy")
            .txtTipoBusqueda.Text = "contenido"
            .cargarActividades(True)
            .txtActividad.SelectedValue = 0
            .strCuenta = ""

            ' Only the first three digits seed the search, so "4300001" searches for "430". Codes
            ' of three or fewer characters are used whole.
            If subCuenta <> "" Then
                .opCuenta.Checked = True
                If subCuenta.Length > 3 Then
                    .txtbusca.Text = subCuenta.Substring(0, 3)
                Else
                    .txtbusca.Text = subCuenta
                End If
            End If
            .cargarListado()

            Me.AddOwnedForm(listadoSubCuentas)
            .StartPosition = FormStartPosition.CenterParent
            .ShowDialog()
        End With

        ' An empty box means nothing was picked, so no lookup or creation prompt follows.
        If txtSubCuentaDestino.Text <> "" Then
            txtSubCuentaDestino.Text = modContabilidad.formatoCuentaContable(txtSubCuentaDestino.Text)
            cargarSubCuentaDestino()
            If txtDescripcionCuentaDestino.Text = "" Then
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", vbYesNo + vbInformation, "Aviso") = vbYes Then
                    With frmEditarSubCuenta
                        .txtSubCuenta.Text = txtSubCuentaDestino.Text
                        .ShowDialog()
                    End With
                    ' Looks the code up again so that an account created in the edit dialog fills
                    ' the id and description.
                    cargarSubCuentaDestino()
                End If
            End If
        End If
    End Sub
    Private Sub cargarSubCuentaDestino()
        Dim strSubCuenta As String = modContabilidad.formatoCuentaContable(txtSubCuentaDestino.Text)

        'Obtiene la descripción de la cuenta
        Dim tbCuentaContable As DataTable
        Dim strSql As String
        ' Backslashes are escaped and single quotes doubled so that the typed code stays inside
        ' the SQL string literal.
        strSql = "SELECT * FROM cont_subcuentas WHERE subcuenta='" & strSubCuenta.Replace("\", "\\").Replace("'", "''") & "'"
        tbCuentaContable = consultar(strSql, bdEmpresaServer)

        ' Only the first matching row is used. With no match, both fields are cleared, which keeps
        ' Aceptar disabled in effect.
        If tbCuentaContable.Rows.Count > 0 Then
            lbIdSubCuentaDestino.Text = tbCuentaContable.Rows(0)("id")
            txtDescripcionCuentaDestino.Text = tbCuentaContable.Rows(0)("concepto")
            btnAceptar.Focus()
        Else
            lbIdSubCuentaDestino.Text = ""
            txtDescripcionCuentaDestino.Text = ""
        End If
    End Sub
    Private Sub txtSubCuentaDestino_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSubCuentaDestino.KeyPress
        ' Enter formats and looks up the code without the creation prompt that LostFocus shows.
        If e.KeyChar = ChrW(Keys.Enter) Then
            If txtSubCuentaDestino.Text <> "" Then
                txtSubCuentaDestino.Text = modContabilidad.formatoCuentaContable(txtSubCuentaDestino.Text)
                cargarSubCuentaDestino()
            End If
            e.Handled = True
        End If

        'Sólo se permiten números
        If InStr(1, "0123456789." & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtSubCuentaDestino_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSubCuentaDestino.KeyDown
        Select Case e.KeyCode
            ' F4 opens the listing the same way the search button does, seeded with what was
            ' typed.
            Case Keys.F4
                Dim strSubCuenta = txtSubCuentaDestino.Text
                txtSubCuentaDestino.Text = ""
                buscarSubCuentaDestino(strSubCuenta)
        End Select
    End Sub

    Private Sub frmTraspasarACuenta_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub txtSubCuentaDestino_LostFocus(sender As Object, e As EventArgs) Handles txtSubCuentaDestino.LostFocus
        If txtSubCuentaDestino.Text <> "" Then
            txtSubCuentaDestino.Text = modContabilidad.formatoCuentaContable(txtSubCuentaDestino.Text)
            cargarSubCuentaDestino()
            If txtDescripcionCuentaDestino.Text = "" Then
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", vbYesNo + vbInformation, "Aviso") = vbYes Then
                    With frmEditarSubCuenta
                        .txtSubCuenta.Text = txtSubCuentaDestino.Text
                        .ShowDialog()
                    End With
                    cargarSubCuentaDestino()
                Else
                    ' Declining creation clears the code and returns focus, so an unknown account
                    ' cannot stay in the box.
                    txtSubCuentaDestino.Text = ""
                    txtSubCuentaDestino.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' Requires a resolved destination id and refuses to start a second transfer while one is
        ' running.
        If lbIdSubCuentaDestino.Text <> "" AndAlso Not bgwTraspaso.IsBusy Then
            frmProgreso.Show()
            ' The bar's maximum equals the entry count because the worker reports the number of
            ' entries done, not a percentage.
            frmProgreso.pbProceso.Maximum = lvExtrato.Items.Count
            Dim idsApuntes As New List(Of String)
            For Each item As ListViewItem In lvExtrato.Items
                idsApuntes.Add(item.Text)
            Next
            ' Controls are read here on the UI thread, and plain values are passed on, because
            ' DoWork runs on another thread. args holds the id, the entry ids and the code, in
            ' that order.
            bgwTraspaso.RunWorkerAsync(New Object() {lbIdSubCuentaDestino.Text, idsApuntes, txtSubCuentaDestino.Text})
        End If
    End Sub

    Private Sub bgwTraspaso_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwTraspaso.DoWork
        Dim args = CType(e.Argument, Object())
        Dim idSubCuenta = CInt(args(0))
        Dim idsApuntes = CType(args(1), List(Of String))
        For i = 0 To idsApuntes.Count - 1
            Dim idApunte As Integer = CInt(idsApuntes(i))
            ' Each moved entry also has its incidence text emptied and its incidence notes set to
            ' NULL.
            execSql("UPDATE cont_apuntes SET idsubcuenta=" & idSubCuenta & ", incidencia='', notasIncidencia=NULL  WHERE id=" & idApunte & "", bdEmpresaServer)
            bgwTraspaso.ReportProgress(i + 1)
        Next

        Dim strSubCuenta = CStr(args(2))
        ' The prefix check uses the code as it was formatted in the box. For example, "4300001"
        ' matches "430", so the destination is marked as not reviewed.
        If strSubCuenta.StartsWith("430") OrElse strSubCuenta.StartsWith("440") OrElse strSubCuenta.StartsWith("400") OrElse strSubCuenta.StartsWith("410") Then
            'Si se mueve un apunte a una subcuenta 400, 410, 430 ó 440 desmarcamos la casilla de revisado
            'para que aparezcan los cambios en los borradores
            execSql("UPDATE cont_subcuentas SET revisado=False WHERE id=" & idSubCuenta & "", bdEmpresaServer)
        End If
    End Sub

    Private Sub bgwTraspaso_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwTraspaso.ProgressChanged
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    ''' <summary>
    ''' On error the form stays open so the user can retry. Entries updated before the failure keep
    ''' their new account.
    ''' </summary>
    Private Sub bgwTraspaso_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwTraspaso.RunWorkerCompleted
        frmProgreso.Close()
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message, vbCritical, "Error")
            Return
        End If
        Me.Dispose()
    End Sub

    Private Sub txtSubCuentaDestino_TextChanged(sender As Object, e As EventArgs) Handles txtSubCuentaDestino.TextChanged

    End Sub

    Private Sub frmTraspasarACuenta_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
