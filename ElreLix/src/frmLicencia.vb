''' <summary>
''' Checks a typed serial against the server's licencias table, stores the matching licence id
''' locally in the control table, and then closes the form.
''' </summary>
Public Class frmLicencia
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        If txtSerial.Text = "" Then
            MsgBox("Es necesario el serial para iniciar la aplicación", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If

        ' Backslashes and single quotes are doubled so the serial stays inside the SQL string
        ' literal.
        Dim dtServer = consultar("SELECT * FROM licencias WHERE serial='" & txtSerial.Text.Replace("\", "\\").Replace("'", "''") & "' ", bdComunServer)
        If dtServer.Rows.Count = 0 Then
            MsgBox("El serial es invalido, la aplicacion no se iniciará", MsgBoxStyle.Information, "Aviso")
            End
        Else

            IDLICENCIA = CInt(dtServer.Rows(0)("id"))
            execSql("UPDATE control SET idlicencia=" & IDLICENCIA & "")

        End If
        Me.Dispose()
    End Sub
End Class
