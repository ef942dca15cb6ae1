' Prepares and sends a guest's online check-in link for one reservation. cargaDatos fills the form
' first: it reads the reservation, builds the link from three encrypted ids, and pre-fills the
' email and WhatsApp fields. The send button sends through each checked channel. It records the
' check-in date only when every chosen channel succeeded. The accept button instead saves edited
' contact details to the reservation and to the selected row of frmEnvioMasivoAutochekin. Both
' buttons end by disposing the form.
Imports System.Data.OleDb
Imports System.Net
Public Class frmEnviarAutochekin

    ''' <summary>
    ''' Needs lbIdReserva.Text set by the caller beforehand, since it becomes the id in the
    ''' reservation query.
    ''' </summary>
    Friend Sub cargaDatos()

        Dim idReserva As String = lbIdReserva.Text
        ' Despite its name, this holds frmPrincipal.lbId, and it is later encrypted as the emp
        ' parameter, not as the reservation.
        Dim idReserva_ As Integer = frmPrincipal.lbId.Text
        ' Rows(0) expects the reservation to exist; an empty result raises an exception here.
        Dim RWReserva As DataRow = consultar("SELECT * FROM hpd_reservas WHERE id=" & idReserva & "", bdEmpresaServer).Rows(0)
        Dim idActividad As Integer = actividadPredefinida(idReserva_)("id")

        lbCliente.Text = RWReserva("cliente")


        ' Each id is encrypted separately and placed in its own query parameter: reservation as
        ' idReserva, the frmPrincipal id as emp, the activity as atv.
        Dim reservaEnc As String = modFunciones_comunes.EncryptString(idReserva)
        Dim empresaEnc As String = modFunciones_comunes.EncryptString(idReserva_)
        Dim actividadEnc As String = modFunciones_comunes.EncryptString(idActividad)


        ' UrlEncode escapes characters in the encrypted text that would otherwise change how the
        ' query string is split.
        Dim url As String = RWCONTROL("webservice") & "/archivo/api_valdenor_neo/modelos/hospedaje/precheking/reserva.php?emp=" & WebUtility.UrlEncode(empresaEnc) & "&atv=" & WebUtility.UrlEncode(actividadEnc) & "&idReserva=" & WebUtility.UrlEncode(reservaEnc)
        txtUrl.Text = url

        Dim email As String = RWReserva("email")
        ' Changing Checked raises chEmail_CheckedChanged, which shows the address box only when an
        ' address was stored.
        chEmail.Checked = (email <> "")
        txtEmail.Text = email

        ' WhatsApp is offered only when the company has an idWhatsapp; otherwise the phone is
        ' never loaded and the box stays unchecked.
        If RWEMPRESA("idWhatsapp") = "" Then
            ChWhatsapp.Enabled = False
        Else

            Dim telefono As String = RWReserva("telefono")
            ChWhatsapp.Checked = (telefono <> "")
            txtWhatsapp.Text = telefono

        End If


    End Sub


    Private Sub btnCopiar_Click(sender As Object, e As EventArgs) Handles btnCopiar.Click
        ' Copies the complete link so it can be passed on by any other means.
        Clipboard.SetText(txtUrl.Text)
    End Sub

    Private Sub chEmail_CheckedChanged(sender As Object, e As EventArgs) Handles chEmail.CheckedChanged

        If chEmail.Checked Then
            txtEmail.Visible = True
        Else
            txtEmail.Visible = False
        End If

    End Sub

    Private Sub ChWhatsapp_CheckedChanged(sender As Object, e As EventArgs) Handles ChWhatsapp.CheckedChanged

        If ChWhatsapp.Checked Then
            txtWhatsapp.Visible = True
        Else
            txtWhatsapp.Visible = False
        End If

    End Sub

    Private Sub btnEnviar_Click(sender As Object, e As EventArgs) Handles btnEnviar.Click


        enviarUrl()


    End Sub

    ''' <summary>
    ''' Runs email first, then WhatsApp. An empty phone field therefore exits after the email has
    ''' already gone, without stamping the date or closing the form.
    ''' </summary>
    Private Sub enviarUrl()

        Dim enviadoEmail As Boolean
        If chEmail.Checked Then

            If txtEmail.Text = "" Then
                MsgBox("Debe poner el email", vbInformation, "Aviso")
                txtEmail.Select()
                Exit Sub
            Else
                enviadoEmail = enviarEmail()

            End If
        Else
            ' An unchecked channel counts as a success so it cannot block the date update.
            enviadoEmail = True
        End If


        Dim enviadoWhatsapp As Boolean
        If ChWhatsapp.Checked Then

            If txtWhatsapp.Text = "" Then
                MsgBox("Debe poner el número de teléfono", vbInformation, "Aviso")
                txtWhatsapp.Select()
                Exit Sub
            Else
                ' enviarWhatsapp returns Nothing when the request failed or was answered with an error.
                enviadoWhatsapp = enviarWhatsapp() IsNot Nothing
            End If
        Else

            enviadoWhatsapp = True
        End If

        ' Both flags must be True; only then is the reservation marked as having had its check-in
        ' link sent.
        If enviadoEmail AndAlso enviadoWhatsapp <> False Then
            ' Converting through ToShortDateString and back drops the time, so a send at 14:30 is
            ' stored as that day at midnight.
            Dim fecha As String = formatoFechaDb(CDate(Date.Now.ToShortDateString))
            execSql("UPDATE hpd_reservas SET fechaPrechekin='" & fecha & "' WHERE id=" & lbIdReserva.Text & "", bdEmpresaServer)
        Else
            ' Each failed channel gets its own message; the form is disposed afterwards either
            ' way.
            If enviadoEmail = False Then
                MsgBox("No se pudo enviar el email", vbInformation, "Aviso")

            End If
            If enviadoWhatsapp = False Then
                MsgBox("No se puede enviar el Whathapp", vbInformation, "Aviso")
            End If

        End If

        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Returns the server's reply body on success and Nothing on any failure, which enviarUrl turns
    ''' into its success flag.
    ''' </summary>
    Private Function enviarWhatsapp() As String

        Dim token As String = RWEMPRESA("tokenWhatsapp")
        Dim idTelefonoWhatsapp As String = RWEMPRESA("idWhatsapp")

        Dim nombreEmpresa As String = RWEMPRESA("nombrecomercial").ToString()
        Dim telefonoEmpresa As String = RWEMPRESA("telefono").ToString()

        ' Spaces are removed and numbers starting with 6 or 7 get a 34 prefix: "612 345 678"
        ' becomes "34612345678". Any other number is sent as typed, so it must already carry its
        ' country code.
        Dim telefonoDestino As String = txtWhatsapp.Text.ToString().Replace(" ", "").Trim()
        If telefonoDestino.StartsWith("6") OrElse telefonoDestino.StartsWith("7") Then
            telefonoDestino = "34" & telefonoDestino
        End If

        Dim urlChekin = txtUrl.Text
        Dim emailEmpresa As String = RWEMPRESA("email")

        Dim apiUrl As String = RWCONTROL("webservice") & "/archivo/api_valdenor_neo/modelos/hospedaje/precheking/enviar_whatsapp_checkin.php"

        Dim postData As String = $"telefonoDestino={Uri.EscapeDataString(telefonoDestino)}&empresa={Uri.EscapeDataString(nombreEmpresa)}&urlChekin={Uri.EscapeDataString(urlChekin)}&telefonoEmpresa={Uri.EscapeDataString(telefonoEmpresa)}&emailEmpresa={Uri.EscapeDataString(emailEmpresa)}&token={token}&idTelefonoWhatsapp={idTelefonoWhatsapp}"

        Dim request As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create(apiUrl)
        request.Method = "POST"
        request.ContentType = "application/x-www-form-urlencoded"

        Dim byteArray() As Byte = System.Text.Encoding.UTF8.GetBytes(postData)
        ' The length is the UTF-8 byte count, not the character count, so accented names such as
        ' "José" are measured correctly.
        request.ContentLength = byteArray.Length

        ' Leer respuesta con manejo de error (500, 400, etc.)
        Dim respuesta As String = ""
        ' An HTTP error status raises WebException; its body is shown as a failure and Nothing is
        ' returned.
        Try
            Using dataStream As IO.Stream = request.GetRequestStream()
                dataStream.Write(byteArray, 0, byteArray.Length)
            End Using

            Using response As System.Net.HttpWebResponse = request.GetResponse()
                Using reader As IO.StreamReader = New IO.StreamReader(response.GetResponseStream())
                    respuesta = reader.ReadToEnd()
                End Using
            End Using
        Catch weex As System.Net.WebException ' Ex: 500 Internal Server Error
            ' With no reply at all (no connection, a timeout) there is no body: the error's own
            ' message is shown instead.
            If weex.Response Is Nothing Then
                MsgBox(weex.Message, vbInformation, "Aviso")
                Return Nothing
            End If
            ' On an HTTP error status the server's body is read from the exception's response so
            ' its message can be shown.
            Using errorReader As IO.StreamReader = New IO.StreamReader(weex.Response.GetResponseStream())
                respuesta = errorReader.ReadToEnd()
            End Using
            MsgBox(weex.Message & " " & respuesta, vbInformation, "Aviso")
            Return Nothing
        End Try

        Return respuesta

    End Function

    ''' <summary>
    ''' No return type is declared, so the result of enviar comes back as Object; enviarUrl stores
    ''' it in a Boolean.
    ''' </summary>
    Private Function enviarEmail()

        Dim urlChekin = txtUrl.Text
        Dim asunto As String = "Completa tu Check-in Online"
        Dim nombreEmpresa As String = RWEMPRESA("nombrecomercial")
        Dim telefonoEmpresa As String = RWEMPRESA("telefono")
        Dim emailHospedaje As String = txtEmail.Text

        Dim emailEmpresa As String = RWEMPRESA("email")
        ' The address is trimmed in both places so stray spaces from the database do not end up in
        ' the mailto link.
        Dim htmlEmpresa As String = "<a href='mailto:" & emailEmpresa.Trim & "'>" & emailEmpresa.Trim & "</a>"

        ' The company name, link and contact details are concatenated straight into the HTML. The
        ' company phone is always shown with a +34 prefix.
        Dim htmlMensaje As String = "
<html>
                                     <body style='font-family: Arial, sans-serif; background-color: #f8f9fa; color: #333; padding: 20px;'>
                                         <div style='max-width: 600px; margin: auto; background: white; border-radius: 10px; padding: 30px; box-shadow: 0 0 10px rgba(0,0,0,0.1);'>
                                             <h2 style='color: #0d6efd;'>Bienvenido a " & nombreEmpresa & "</h2>
                                             <p>Estimado cliente,</p>
                                             <p>Para facilitar su llegada, hemos habilitado un sistema de <strong>check-in online</strong>. Por favor, acceda al siguiente enlace y complete sus datos antes de su llegada:</p>
                                             <p style='text-align: center; margin: 30px 0;'>
                                                 <a href='" & urlChekin & "' style='display: inline-block; background-color: #0d6efd; color: white; padding: 12px 20px; border-radius: 5px; text-decoration: none; font-weight: bold;'>
          Completar Check-in
        </a>
                                             </p>
                                             <p>Este proceso es rápido, sencillo y nos ayuda a ofrecerle una mejor experiencia.</p>
                                             <hr style='margin: 30px 0;'>
                                                 <p style='font-size: 14px; color: #6c757d;'>Si tiene alguna duda o necesita asistencia, puede contactarnos en " & htmlEmpresa & " o al <strong>+34" & telefonoEmpresa & "</strong>.</p>
                                                 <p style='font-size: 14px; color: #6c757d;'>Gracias por confiar en nosotros.<br><strong>" & nombreEmpresa & "</strong></p>
    </div>
                                     </body>
                                 </html>"

        ' The company address is the sender and the typed address the recipient. The server, IMAP
        ' server, password and SSL settings all come from the company row.
        Return enviar(emailEmpresa, asunto, emailHospedaje, htmlMensaje, "", RWEMPRESA("emailservidor"), RWEMPRESA("emailservidorImap"), RWEMPRESA("emailclave"), RWEMPRESA("emailSsl"))

    End Function


    ''' <summary>
    ''' Disposing on close means the form must be created again before cargaDatos is called for
    ''' another reservation.
    ''' </summary>
    Private Sub frmEnviarAutochekin_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' quiere decir que el cliente ha modificado el datos del email o teléfono

        Dim telefono As String
        ' An unchecked channel leaves its variable as Nothing, yet both columns are rewritten
        ' whenever either box is checked.
        If ChWhatsapp.Checked Then
            telefono = txtWhatsapp.Text
        End If
        Dim email As String
        If chEmail.Checked Then
            email = txtEmail.Text
        End If


        If ChWhatsapp.Checked OrElse chEmail.Checked Then
            ' Doubling single quotes keeps a value such as O'Neil inside the SQL literal as
            ' O''Neil.
            execSql("UPDATE hpd_reservas SET telefono='" & Replace(telefono, "'", "''") & "', email='" & Replace(email, "'", "''") & "' WHERE id=" & lbIdReserva.Text & "", bdEmpresaServer)

            With frmEnvioMasivoAutochekin
                ' Needs a selected row in frmEnvioMasivoAutochekin; sub-items 2 and 3 hold that
                ' row's email and phone.
                .lvListado.SelectedItems(0).SubItems(2).Text = email
                .lvListado.SelectedItems(0).SubItems(3).Text = telefono
            End With

        End If


        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Nothing happens on load; the caller fills the form through cargaDatos.
    ''' </summary>
    Private Sub frmEnviarAutochekin_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
