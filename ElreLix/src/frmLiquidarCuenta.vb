''' <summary>
''' Closes out the balances of the subaccounts listed in lvListado against a single counterpart
''' subaccount that the user picks in this form. The counterpart is entered in
''' txtSubCuentaContrapartida, either by typing it or by searching with F4 or the button. Each entry
''' is checked against cont_subcuentas, and the user can create it if it is missing. Its id is kept
''' in lbIdSubCuentaContrapartida, and btnAceptar needs that id before it copies the list rows and
''' hands them to bgwSubcuentas. The worker posts one two-line entry per row that has a balance,
''' updates frmProgreso as it goes, and disposes the form when it finishes.
''' </summary>
Public Class frmLiquidarCuenta

    Private Sub btnBuscarCuentaDestino_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscarCuentaContrapartida.Click
        Dim subCuenta As String = txtSubCuentaContrapartida.Text
        ' Clearing the box first means that if the search dialog closes without leaving a value
        ' there, the check after it does nothing.
        txtSubCuentaContrapartida.Text = ""
        buscarSubCuentaDestino(subCuenta)
    End Sub

    Private Sub buscarSubCuentaDestino(ByVal subCuenta As String)
        Dim f As New frmListadoSubCuentas

        With f
            .lbdestino.Text = "liquidar_subcuenta"
            ' The search is limited to the current calendar year.
            .udEjercicio.Value = Format(Date.Now, "yyyy")
            .txtTipoBusqueda.Text = "contenido"
            .cargarActividades(True)
            .txtActividad.SelectedValue = 0
            .strCuenta = ""
            If subCuenta <> "" Then
                .opCuenta.Checked = True
                ' Only the first three characters are used as the search text, for example
                ' "4300012" searches "430".
                If subCuenta.Length > 3 Then
                    .txtbusca.Text = subCuenta.Substring(0, 3)
                Else
                    .txtbusca.Text = subCuenta
                End If

            End If
            .cargarListado()

            Me.AddOwnedForm(f)
            .StartPosition = FormStartPosition.CenterParent
            .ShowDialog()
        End With

        ' The text box is read again after the dialog closes, and a value found there is looked up
        ' in the same way as one typed by hand.
        If txtSubCuentaContrapartida.Text <> "" Then

            txtSubCuentaContrapartida.Text = formatoCuentaContable(txtSubCuentaContrapartida.Text)
            cargarSubCuentaDestino()
            If txtDescripcionCuentaContrapartida.Text = "" Then
                ' When the lookup finds no row, the description stays empty; this is the signal
                ' that the account does not exist.
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                    With frmEditarSubCuenta
                        .txtSubCuenta.Text = txtSubCuentaContrapartida.Text
                        .ShowDialog()
                    End With
                    cargarSubCuentaDestino()
                End If
            End If
        End If
    End Sub
    Private Sub cargarSubCuentaDestino()
        Dim subCuenta As String = formatoCuentaContable(txtSubCuentaContrapartida.Text)
        ' Backslashes and single quotes are doubled so that the value can sit inside the quoted
        ' SQL literal.
        Dim tabla As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta='" & Replace(Replace(subCuenta, "\", "\\"), "'", "''") & "'", bdEmpresaServer)
        If tabla.Rows.Count > 0 Then
            lbIdSubCuentaContrapartida.Text = tabla.Rows(0)("id")
            txtDescripcionCuentaContrapartida.Text = tabla.Rows(0)("concepto")
            btnAceptar.Focus()
        Else
            ' Both fields are cleared on no match so that btnAceptar and the callers see the
            ' account as not selected.
            lbIdSubCuentaContrapartida.Text = ""
            txtDescripcionCuentaContrapartida.Text = ""
        End If
    End Sub

    Private Sub txtSubCuentaDestino_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSubCuentaContrapartida.KeyPress
        'Validamos que solo se pueda escribir numeros y decimales
        If e.KeyChar = ChrW(Keys.Enter) Then
            If txtSubCuentaContrapartida.Text <> "" Then
                txtSubCuentaContrapartida.Text = formatoCuentaContable(txtSubCuentaContrapartida.Text)
                cargarSubCuentaDestino()
            End If
            e.Handled = True
        End If
        ' Only digits, the dot and backspace get through; Enter is not in this set either, so its
        ' character is also blanked after the lookup.
        If InStr(1, "0123456789." & ChrW(Keys.Back), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtSubCuentaDestino_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSubCuentaContrapartida.KeyDown
        Select Case e.KeyCode
            ' F4 behaves the same as the search button.
            Case Keys.F4
                Dim subCuenta As String = txtSubCuentaContrapartida.Text
                txtSubCuentaContrapartida.Text = ""
                buscarSubCuentaDestino(subCuenta)
        End Select
    End Sub

    Private Sub frmTraspasarACuenta_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Liberamos recursos
        Me.Dispose()
    End Sub

    Private Sub txtSubCuentaContrapartida_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubCuentaContrapartida.LostFocus
        If txtSubCuentaContrapartida.Text <> "" Then
            txtSubCuentaContrapartida.Text = formatoCuentaContable(txtSubCuentaContrapartida.Text)
            cargarSubCuentaDestino()
            If txtDescripcionCuentaContrapartida.Text = "" Then

                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                    With frmEditarSubCuenta
                        .txtSubCuenta.Text = txtSubCuentaContrapartida.Text
                        .ShowDialog()
                    End With
                    cargarSubCuentaDestino()
                Else
                    txtSubCuentaContrapartida.Text = ""
                    txtSubCuentaContrapartida.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If lbIdSubCuentaContrapartida.Text <> "" Then  'Compruebo si la subcuenta esta creada
            ' Returning while the worker runs stops a second click from starting a duplicate run.
            If bgwSubcuentas.IsBusy Then Exit Sub

            'Mostramos el formulario de progreso y me mantengo a la espera de los datos leidos por base de datos
            frmProgreso.Show()
            ' The bar maximum is the total row count, because progress is reported as a row's
            ' position in the list.
            frmProgreso.pbProceso.Maximum = lvListado.Items.Count

            'Llamo al subproceso encargado de traspasar las subcuentas
            Dim filas As New List(Of String())
            ' The rows are copied into plain strings here because the worker thread must not read
            ' the ListView control. item.Text holds the subaccount id and column 3 holds its
            ' balance.
            For Each item As ListViewItem In lvListado.Items
                filas.Add(New String() {item.Text, item.SubItems(3).Text})
            Next
            ' The argument order here (counterpart id, activity, fiscal year, rows) must match how
            ' DoWork unpacks it.
            bgwSubcuentas.RunWorkerAsync(New Object() {lbIdSubCuentaContrapartida.Text, lbIdActividad.Text, lbEjercicio.Text, filas})

        End If

    End Sub

    Private Sub bgwSubcuentas_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwSubcuentas.DoWork
        Dim args As Object() = CType(e.Argument, Object())
        Dim idSubcuentaContrapartida As Integer = CInt(args(0))
        Dim idActividad As Integer = CInt(args(1))
        Dim ejercicio As String = CStr(args(2))
        Dim filas As List(Of String()) = CType(args(3), List(Of String()))

        For i = 0 To filas.Count - 1
            'Obtenemos el saldo de la cuenta marcada
            Dim saldoSubcuenta As String = filas(i)(1)
            ' Rows with an empty balance are skipped without reporting progress. Later rows still
            ' move the bar to their own position.
            If saldoSubcuenta <> "" Then
                Dim idsubcuenta As Integer = CInt(filas(i)(0))
                ' Each entry is dated on the latest entry date found for this subaccount and
                ' activity between ejercicio-01-01 and ejercicio-12-31.
                Dim fechaApunte As String = formatoFechaDb(consultar("SELECT MAX(cont_asientos.fecha) maxFecha FROM cont_apuntes JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id WHERE cont_apuntes.idsubcuenta=" & idsubcuenta & " And cont_asientos.fecha Between '" & ejercicio & "-01-01' And '" & ejercicio & "-12-31' AND cont_asientos.idactividad=" & idActividad & "", bdEmpresaServer).Rows(0)("maxFecha"))

                execSql("INSERT INTO cont_asientos (fecha, origen, idorigen, idactividad, orden, idusuario, registro) VALUES ( '" & fechaApunte & "', '', 0, " & idActividad & ", 1, " & RWUSUARIOACTIVO("id") & ", '" & formatoFechaHoraDb(Date.Now) & "') ", bdEmpresaServer)
                ' The new entry's id is taken as the highest id belonging to the current user,
                ' which assumes it is the row inserted just above.
                Dim idAsiento As Integer = consultar("SELECT Max(cont_asientos.id) AS MaxDeid FROM cont_asientos WHERE idusuario=" & RWUSUARIOACTIVO("id") & "", bdEmpresaServer).Rows(0)("MaxDeid")

                'Creamos el apunte del asiento
                execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta,  concepto, importe) VALUES (" & idAsiento & ", " & idsubcuenta & ",  'LIQUIDACION DE CUENTA CONTABLE', '" & formatoDecimalDb(-saldoSubcuenta) & "') ", bdEmpresaServer)
                'Creamos el apunte de cuenta de destino del asiento
                execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta,  concepto, importe) VALUES (" & idAsiento & ", " & idSubcuentaContrapartida & ",  'LIQUIDACION DE CUENTA CONTABLE', '" & formatoDecimalDb(CDbl(saldoSubcuenta)) & "') ", bdEmpresaServer)
                bgwSubcuentas.ReportProgress(i + 1)
            End If
        Next
    End Sub

    ''' <summary>
    ''' This handler runs on the UI thread, so it can update frmProgreso directly.
    ''' </summary>
    Private Sub bgwTraspaso_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwSubcuentas.ProgressChanged
        'Utilizamos el subproceso para mostrar el avance de la barra de progreso
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    Private Sub bgwTraspaso_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwSubcuentas.RunWorkerCompleted
        'Cerramos el form de progreso y lo liberamos
        frmProgreso.Close()
        ' Any exception thrown inside DoWork arrives here in e.Error and is shown to the user.
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message, MsgBoxStyle.Critical, "Error")
        End If
        ' The form is disposed whether the run succeeded or failed.
        Me.Dispose()
    End Sub

End Class
