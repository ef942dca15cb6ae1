''' <summary>
''' Adds or edits one ledger account, either in pgc2008 on bdComunServer when lbDestino reads
''' "principal" or in cont_cuentas on bdEmpresaServer otherwise. An empty lbId means insert and
''' anything else means update by that id. cargardatos reads both labels, so they must be set before
''' it runs. Leaving the account or code box copies group and subgroup from existing accounts that
''' share the first two digits. A successful save disposes the form, and the load-time permission
''' decides whether saving is offered at all.
''' </summary>
Public Class frmEditarPlanGeneralContable
    Private Sub txtCuenta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCuenta.KeyPress
        ' InStr returns 0 when the key is neither a digit nor backspace, and those keys are
        ' blocked.
        If InStr(1, "0123456789" & vbBack, e.KeyChar) = 0 Then e.KeyChar = ""
    End Sub

    Private Sub frmEditarCuenta_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing disposes the form, so this instance cannot be shown again.
        Dispose()
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub

    Private Function textoSql(ByVal valor As String) As String
        ' Makes values fit inside single-quoted SQL literals, turning O'Neil into O''Neil and a\b
        ' into a\\b.
        Return Replace(Replace(valor, "\", "\\"), "'", "''")
    End Function

    Private Sub gravar()
        If txtCuenta.Text = "" Then
            MsgBox("Debe poner la cuenta", MsgBoxStyle.Information, "Aviso")
            txtCuenta.Focus()
            Exit Sub
        ElseIf txtDescripcion.Text = "" Then
            MsgBox("Debe poner el concepto", MsgBoxStyle.Information, "Aviso")
            txtDescripcion.Focus()
            Exit Sub
        Else
            ' No id means a new account, which first passes a duplicate check on cuenta. An
            ' existing id means an update of that row.
            If lbId.Text = "" Then
                If lbDestino.Text = "principal" Then
                    ' An exact cuenta match stops the save and leaves the form open with its data.
                    If consultar("SELECT * FROM pgc2008 WHERE cuenta='" & textoSql(txtCuenta.Text) & "'", bdComunServer).Rows.Count > 0 Then
                        MsgBox("Cuenta ya existente", MsgBoxStyle.Information, "Aviso")
                        Exit Sub
                    Else
                        execSql("INSERT INTO pgc2008 (descripcion, subgrupo, grupo, Cuenta, codigo) VALUES ('" & textoSql(txtDescripcion.Text) & "', '" & textoSql(lbSubGrupo.Text) & "', '" & textoSql(gb1.Text) & "', '" & textoSql(txtCuenta.Text) & "', '" & textoSql(txtCodigo.Text) & "')", bdComunServer)

                    End If
                Else
                    If consultar("SELECT * FROM cont_cuentas WHERE cuenta='" & textoSql(txtCuenta.Text) & "'", bdEmpresaServer).Rows.Count > 0 Then
                        MsgBox("Cuenta ya existente", MsgBoxStyle.Information, "Aviso")
                        Exit Sub
                    Else
                        execSql("INSERT INTO cont_cuentas (descripcion, subgrupo, grupo, Cuenta, codigo) VALUES ('" & textoSql(txtDescripcion.Text) & "', '" & textoSql(lbSubGrupo.Text) & "', '" & textoSql(gb1.Text) & "', '" & textoSql(txtCuenta.Text) & "', '" & textoSql(txtCodigo.Text) & "')", bdEmpresaServer)

                    End If
                End If
            Else
                If lbDestino.Text = "principal" Then
                    ' lbId is spliced in unquoted, so it must hold a bare numeric id.
                    execSql("UPDATE pgc2008 SET descripcion='" & textoSql(txtDescripcion.Text) & "', subgrupo='" & textoSql(lbSubGrupo.Text) & "', grupo='" & textoSql(gb1.Text) & "', Cuenta='" & textoSql(txtCuenta.Text) & "', codigo='" & textoSql(txtCodigo.Text) & "' WHERE id=" & lbId.Text & "", bdComunServer)
                Else
                    execSql("UPDATE cont_cuentas SET descripcion='" & textoSql(txtDescripcion.Text) & "', subgrupo='" & textoSql(lbSubGrupo.Text) & "', grupo='" & textoSql(gb1.Text) & "', Cuenta='" & textoSql(txtCuenta.Text) & "', codigo='" & textoSql(txtCodigo.Text) & "' WHERE id=" & lbId.Text & "", bdEmpresaServer)

                End If

            End If
        End If
        ' Reached only after a write. The validation and duplicate branches exit earlier and keep
        ' the form open.
        Dispose()
    End Sub

    ''' <summary>
    ''' Fires for both boxes but reads only txtCuenta.
    ''' </summary>
    Private Sub txtCuenta_LostFocus(sender As Object, e As EventArgs) Handles txtCodigo.LostFocus, txtCuenta.LostFocus
        If txtCuenta.Text <> "" Then
            Dim cc As String
            cc = txtCuenta.Text
            ' Pads with two zeros and keeps the first two characters, so "5" becomes "500" and
            ' then "50", while "4300" gives "43".
            For i As Integer = 1 To 2
                cc = cc & 0
            Next
            cc = cc.Substring(0, 2)
            Dim mydva As DataTable
            If lbDestino.Text = "principal" Then
                mydva = consultar("SELECT grupo, subgrupo FROM pgc2008 WHERE SUBSTRING(cuenta, 1,2)='" & textoSql(cc) & "' GROUP BY SUBSTRING(cuenta, 1,2), grupo, subgrupo", bdComunServer)
            Else
                mydva = consultar("SELECT grupo, subgrupo FROM cont_cuentas WHERE SUBSTRING(cuenta, 1,2)='" & textoSql(cc) & "' GROUP BY SUBSTRING(cuenta, 1,2), grupo, subgrupo", bdEmpresaServer)
            End If
            ' With no matching account, group and subgroup keep their previous values. Otherwise
            ' the first row wins.
            If mydva.Rows.Count > 0 Then
                gb1.Text = mydva.Rows(0).Item("grupo")
                lbSubGrupo.Text = mydva.Rows(0).Item("subgrupo")
            End If
        End If
    End Sub

    Friend Sub cargardatos()
        Dim mydr As DataRow
        If lbDestino.Text = "principal" Then
            ' Rows(0) requires that lbId names an existing row.
            mydr = consultar("SELECT * FROM pgc2008 WHERE id=" & lbId.Text & "", bdComunServer).Rows(0)
        Else
            mydr = consultar("SELECT * FROM cont_cuentas WHERE id=" & lbId.Text & "", bdEmpresaServer).Rows(0)
        End If
        txtCuenta.Text = mydr.Item("cuenta")
        txtDescripcion.Text = mydr.Item("descripcion")
        gb1.Text = mydr.Item("grupo")
        lbSubGrupo.Text = mydr.Item("subgrupo")
        txtCodigo.Text = mydr.Item("codigo")
    End Sub

    Private Sub frmEditarCuenta_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Keeps the button 47 pixels from the right edge and 70 from the bottom.
        btnAceptar.Left = Width - 47
        btnAceptar.Top = Height - 70
    End Sub

    Private Sub frmEditarPlanGeneralContable_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The permission text is split on commas, and element 1, converted to Boolean, controls
        ' both group editing and the save button.
        Dim miPermiso = traducirPermiso(RWUSUARIOACTIVO.Item("permisoContabilidad"), 1).Split(",")

        gb1.Enabled = miPermiso(1)
        btnAceptar.Visible = miPermiso(1)
    End Sub

    Private Sub txtCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodigo.KeyPress
        ' Same digit-and-backspace filter as the account box.
        If InStr(1, "0123456789" & vbBack, e.KeyChar) = 0 Then e.KeyChar = ""
    End Sub
End Class
