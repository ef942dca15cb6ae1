' Records a single balancing accounting entry that moves an amount from the account held in
' lbIdCuenta to a counterpart subaccount the user picks. The subaccount is typed or found through
' a search list. cargarCuenta then resolves it to an id and description, and offers to create it
' when it is not found. Accepting writes the entry header to cont_asientos and two opposite-signed
' lines to cont_apuntes, then disposes the form. lbIdSubCuentaContrapartida acts as the shared
' flag: it stays empty until a lookup succeeds.
Imports ElreLix.modConexionServer
Imports ElreLix.modFunciones_comunes
Imports ElreLix.modContabilidad
Imports ElreLix.modComunes
Public Class frmLiquidarSaldoContable

    Private Sub txtSubCuenta_TextChanged(sender As Object, e As EventArgs) Handles txtSubCuenta.TextChanged


    End Sub

    ''' <summary>
    ''' An empty description after the lookup means no match. Declining creation clears the field
    ''' and returns focus, so an unknown code is not left in place.
    ''' </summary>
    Private Sub txtSubCuenta_LostFocus(sender As Object, e As EventArgs) Handles txtSubCuenta.LostFocus
        If txtSubCuenta.Text <> "" Then
            txtSubCuenta.Text = formatoCuentaContable(txtSubCuenta.Text)
            cargarCuenta()

            'Si no existe esa subcuenta la creamos
            If txtDescripcionCuenta.Text = "" Then
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                    With frmEditarSubCuenta
                        .txtSubCuenta.Text = txtSubCuenta.Text
                        .ShowDialog()
                        ' Looking the account up again after the edit dialog closes fills the id
                        ' label if the account was created. If it was not, the label stays empty
                        ' and aceptar records nothing.
                        cargarCuenta()
                    End With
                Else
                    txtSubCuenta.Text = ""
                    txtSubCuenta.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Callers detect a missing account by the empty description and id label this leaves behind.
    ''' Quotes in the code are doubled before it goes into the SQL text.
    ''' </summary>
    Friend Sub cargarCuenta()


        Dim strSQL As String
        Dim dtLista As DataTable

        Dim sCuenta As String

        sCuenta = formatoCuentaContable(txtSubCuenta.Text)

        strSQL = "SELECT * FROM cont_subcuentas WHERE subcuenta='" & sCuenta.Replace("'", "''") & "'"

        dtLista = consultar(strSQL, bdEmpresaServer)

        ' Only the first matching row is used.
        If dtLista.Rows.Count > 0 Then

            lbIdSubCuentaContrapartida.Text = dtLista.Rows(0)("id")
            txtDescripcionCuenta.Text = dtLista.Rows(0)("concepto")
            btnAceptar.Focus()

        Else

            lbIdSubCuentaContrapartida.Text = ""
            txtDescripcionCuenta.Text = ""

        End If

    End Sub

    Private Sub frmLiquidarSaldoContable_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click


        Call aceptar()

    End Sub

    Private Sub aceptar()
        ' With no amount or no counterpart account nothing is recorded and the dialog stays open.
        If txtImporte.Text <> "" AndAlso lbIdSubCuentaContrapartida.Text <> "" Then

            Dim cuentaPri As Integer
            Dim cuentaSec As Integer
            Dim idActividad As Integer
            Dim fechaDb As String
            Dim concepto As String
            Dim importe As Double
            Dim idasiento As Integer

            ' The label texts are converted implicitly to Integer, so these labels must hold
            ' numeric text.
            cuentaPri = lbIdCuenta.Text
            cuentaSec = lbIdSubCuentaContrapartida.Text
            idActividad = lbIdActividad.Text
            ' An activity of zero falls back to the active company's predefined activity.
            If idActividad = 0 Then
                idActividad = actividadPredefinida(IDEMPRESAACTIVA)("id")
            End If
            ' The day and month from txtFecha are followed directly by the fiscal-year label, and
            ' together they must form text CDate can parse.
            fechaDb = formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text))
            concepto = txtConcepto.Text.Replace("'", "''")
            importe = CDbl(txtImporte.Text)

            ' The entry's own id comes back with its insert, and both lines below are attached to it.
            idasiento = consultar("INSERT INTO cont_asientos (fecha, origen, idorigen, idactividad, registro) VALUES ( '" & fechaDb & "', '', 0, " & idActividad & ", '" & formatoFechaHoraDb(Date.Now) & "'); SELECT LAST_INSERT_ID() AS MaxDeid", bdEmpresaServer).Rows(0)("MaxDeid")
            ' Both lines carry the same amount with opposite signs, so the entry balances. For
            ' example, an amount of 150 gives -150 on the primary account and 150 on the
            ' counterpart. Only this first line sets idcontejo.
            execSql("INSERT INTO cont_apuntes ( idasiento, idsubcuenta,  concepto, importe, idcontejo) VALUES (" & idasiento & ", " & cuentaPri & ",  '" & concepto & "', '" & formatoDecimalDb(-importe) & "', 0) ", bdEmpresaServer)
            execSql("INSERT INTO cont_apuntes ( idasiento, idsubcuenta,  concepto, importe) VALUES (" & idasiento & ", " & cuentaSec & ",  '" & concepto & "', '" & formatoDecimalDb(importe) & "') ", bdEmpresaServer)

            Me.Dispose()

        End If
    End Sub

    ''' <summary>
    ''' Closing the form by any route also disposes it.
    ''' </summary>
    Private Sub frmLiquidarSaldoContable_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    Private Sub btnBuscarCuentaDestino_Click(sender As Object, e As EventArgs) Handles btnBuscarCuentaDestino.Click
        Dim strNumCuenta As String

        strNumCuenta = txtSubCuenta.Text
        ' Clearing the field first means the code after the search only runs if the field was
        ' filled again while the search was open.
        txtSubCuenta.Text = ""
        buscarSubCuentaDestino(strNumCuenta)

    End Sub


    'Abre un formulario para buscar subcuentas contables y devuelve la subcuenta seleccionada
    Private Sub buscarSubCuentaDestino(subCuenta As String)

        Dim frmDestino = New frmListadoSubCuentas

        With frmDestino
            .lbdestino.Text = "liquidarSaldoContable"
            ' The search uses the current calendar year, not lbejercicio.
            .udEjercicio.Value = Format(Date.Now, "yyyy")
            .txtTipoBusqueda.Text = "contenido"
            .cargarActividades(True)
            .txtActividad.SelectedValue = 0
            .strCuenta = ""
            If subCuenta <> "" Then
                .opCuenta.Checked = True
                ' Only a three-character prefix is searched, so "4300001" searches "430".
                If subCuenta.Length > 3 Then
                    .txtbusca.Text = subCuenta.Substring(0, 3)
                Else
                    .txtbusca.Text = subCuenta
                End If

            End If


            .cargarListado()

            Me.AddOwnedForm(frmDestino)
            .StartPosition = FormStartPosition.CenterParent
            .ShowDialog()
        End With

        'Si no existe esa subcuenta la creamos
        If txtSubCuenta.Text <> "" Then
            txtSubCuenta.Text = formatoCuentaContable(txtSubCuenta.Text)
            cargarCuenta()

            'Si no existe esa subcuenta la creamos
            If txtDescripcionCuenta.Text = "" Then
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                    With frmEditarSubCuenta
                        .txtSubCuenta.Text = txtSubCuenta.Text
                        .ShowDialog()
                        cargarCuenta()
                    End With
                End If
            End If
        End If

    End Sub

    Private Sub txtFecha_TextChanged(sender As Object, e As EventArgs) Handles txtFecha.TextChanged

    End Sub

    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus

        ' Slashes are removed from the fiscal-year label before it is passed with the typed day
        ' and month.
        txtFecha.Text = formatoDDMM(txtFecha.Text, lbejercicio.Text.Replace("/", ""))


    End Sub

    Private Sub txtImporte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtImporte.KeyPress

        ' A typed period is swallowed and a comma is sent in its place, so the decimal separator
        ' entered is always a comma.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        ' Any key other than a digit, period, comma, minus or backspace becomes the null
        ' character, which cancels the keystroke.
        If InStr(1, "0123456789.,-" & vbBack, e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If

    End Sub

    Private Sub txtImporte_LostFocus(sender As Object, e As EventArgs) Handles txtImporte.LostFocus

        If txtImporte.Text <> "" Then
            ' The amount is reformatted on leaving the field, and aceptar parses it back with
            ' CDbl.
            txtImporte.Text = FormatNumber(txtImporte.Text)
        End If

    End Sub

End Class
