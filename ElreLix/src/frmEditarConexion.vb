''' <summary>
''' A settings form that reads the single row of the control table into text boxes for server, port,
''' user, password and web service, and writes edits back with one UPDATE. The row read on load is
''' kept in rwControl so conexionQr can build a QR image from it, and the two radio buttons pick
''' which string is encoded. The connection panel shows only after the restriction password matches,
''' and the QR image can be saved as a JPEG from a context menu.
''' </summary>
Public Class frmEditarConexion

    ''' <summary>
    ''' Row 0 of control as read on Load; conexionQr reads from it, so the QR shows stored values,
    ''' not unsaved text box edits.
    ''' </summary>
    Dim rwControl As DataRow

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' Checks run in the order server, port, user; the first empty box gets focus and the save
        ' stops. Password and web service may be left empty.
        If txtServidor.Text = "" Then
            MsgBox("Debe poner el servidor", MsgBoxStyle.Information, "Aviso")
            txtServidor.Focus()
            Return
        End If

        If txtPuerto.Text = "" Then
            MsgBox("Debe poner el puerto", MsgBoxStyle.Information, "Aviso")
            txtPuerto.Focus()
            Return
        End If

        If txtUsuario.Text = "" Then
            MsgBox("Debe poner el usuario", MsgBoxStyle.Information, "Aviso")
            txtUsuario.Focus()
            Return
        End If

        ' Single quotes are doubled so they survive inside the SQL literals. Port goes through
        ' Val, so "3306abc" becomes 3306 and text with no leading digits becomes 0. The UPDATE has
        ' no WHERE, so it writes every row of control.
        execSql("UPDATE control SET servidor='" & txtServidor.Text.Replace("'", "''") & "', usuarioservidor='" & txtUsuario.Text.Replace("'", "''") & "', contrasenaservidor='" & txtContraseña.Text.Replace("'", "''") & "', puertoservidor=" & Val(txtPuerto.Text) & ", webservice='" & txtWebService.Text.Replace("'", "''") & "'")

        ' Disposing closes the form once the update has run.
        Me.Dispose()
    End Sub

    Private Sub frmEditarConexion_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim dtDatos As DataTable

        dtDatos = consultar("SELECT * FROM control")
        ' With an empty control table nothing is filled and no QR is drawn.
        If dtDatos.Rows.Count > 0 Then
            rwControl = dtDatos.Rows(0)

            ' The QR is drawn from rwControl before the boxes are filled, so it does not depend on
            ' them.
            conexionQr()
            Try
                ' Each column is copied only when not DBNull, so a null column leaves its box as
                ' designed.
                If IsDBNull(dtDatos.Rows(0)("servidor")) = False Then
                    txtServidor.Text = dtDatos.Rows(0)("servidor")
                End If
                If IsDBNull(dtDatos.Rows(0)("usuarioservidor")) = False Then
                    txtUsuario.Text = dtDatos.Rows(0)("usuarioservidor")
                End If
                If IsDBNull(dtDatos.Rows(0)("contrasenaservidor")) = False Then
                    txtContraseña.Text = dtDatos.Rows(0)("contrasenaservidor")
                End If
                If IsDBNull(dtDatos.Rows(0)("puertoservidor")) = False Then
                    txtPuerto.Text = dtDatos.Rows(0)("puertoservidor")
                End If
                If IsDBNull(dtDatos.Rows(0)("webservice")) = False Then
                    txtWebService.Text = dtDatos.Rows(0)("webservice")
                End If

            Catch ex As Exception
                ' Any exception while filling the boxes calls actualizaBaseApp with a connection
                ' string to base_app in the application folder.
                actualizaBaseApp("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Application.Info.DirectoryPath & "\base_app;Jet OLEDB:Database Password=<DB_PASSWORD>")
            End Try

        End If

    End Sub

    Private Sub conexionQr()
        Dim strConexionQr As String
        ' Select Case True runs the first case whose radio button is checked. Example: server
        ' "srv", port 5432, user "u", password "p", licence 7, service "ws" gives "srv 5432 u p 7
        ' ws" when synchronised and "ws$7" when connected.
        Select Case True
            Case rbSincronizada.Checked = True
                Dim servidor As String = rwControl("servidor")
                Dim puerto As Integer = rwControl("puertoservidor")
                Dim usuario As String = rwControl("usuarioservidor")
                Dim contraseña As String = rwControl("contrasenaservidor")
                Dim idlicencia As Integer = rwControl("idlicencia")
                Dim webService As String = rwControl("webservice")
                strConexionQr = servidor & " " & puerto & " " & usuario & " " & contraseña & " " & idlicencia & " " & webService
            Case rbConectada.Checked = True
                If IsDBNull(rwControl("webservice")) = False Then
                    Dim webService As String = rwControl("webservice")
                    Dim idlicencia As Integer = rwControl("idlicencia")
                    strConexionQr = webService & "$" & idlicencia
                End If
        End Select
        pbConexionQr.Image = GenerarImagenQR(strConexionQr, 4)
    End Sub

    Friend Sub cargarDatos()
        Dim dtDatos As DataTable

        ' This local shadows the field, so reloading here leaves the row used for the QR
        ' unchanged.
        Dim rwControl As DataRow

        dtDatos = consultar("SELECT * FROM control")

        rwControl = dtDatos.Rows(0)

        ' Needs at least one row and non-null server, port, user and password; only webservice is
        ' checked for DBNull.
        txtServidor.Text = rwControl("servidor")
        txtPuerto.Text = rwControl("puertoservidor")
        txtUsuario.Text = rwControl("usuarioservidor")
        txtContraseña.Text = rwControl("contrasenaservidor")
        If IsDBNull(rwControl("webservice")) = False Then
            txtWebService.Text = rwControl("webservice")
        End If

    End Sub

    Private Sub btnAcceder_Click(sender As Object, e As EventArgs) Handles btnAcceder.Click
        ' A match swaps the restriction panel for the connection panel; any other text does
        ' nothing.
        If txtContraseñaRestringida.Text = "<ACCESS_PASSWORD>" Then
            pnConexion.Visible = True
            pnRestriccion.Visible = False
        End If
    End Sub

    Private Sub cmsGuardarImagen_Click(sender As Object, e As EventArgs) Handles cmsGuardarImagen.Click
        Dim strUrlFile As String = ""
        With sfdQr
            .Filter = "Archivos imagen (*.jpf)|*.jpg"
            .Title = "Guardar Imagen"
            .FileName = "conexionQr"
            ' A path is kept only when the dialog returns OK with a non-empty name; the image is
            ' saved as JPEG whatever extension is typed.
            If .ShowDialog() = DialogResult.OK AndAlso .FileName <> "" Then
                strUrlFile = sfdQr.FileName
            End If
        End With
        If strUrlFile <> "" Then
            pbConexionQr.Image.Save(strUrlFile, System.Drawing.Imaging.ImageFormat.Jpeg)
        End If
    End Sub

    ''' <summary>
    ''' Each radio click rebuilds the QR from the stored row for the newly chosen mode.
    ''' </summary>
    Private Sub rbSincronizada_Click(sender As Object, e As EventArgs) Handles rbSincronizada.Click
        conexionQr()
    End Sub

    Private Sub rbConectada_Click(sender As Object, e As EventArgs) Handles rbConectada.Click
        conexionQr()
    End Sub

End Class
