' Lists reservations whose arrival falls within the company's pre-check-in window and that have no
' pre-check-in date, no check-in, no link and are not binned, and sends each one a pre-check-in
' link by WhatsApp and/or email. cargaDatos builds one encrypted link per reservation and stores
' it in the fifth column of lvListado. btnEnviar_Click reads the checked rows back from that
' column and the phone and email columns, calls enviarWhatsapp and enviarEmail, and stamps
' fechaPrechekin where something was delivered. enviarWhatsapp reports success through the
' whatsappEnviado field, so the caller reads that field right after each call.
Imports System.Net
Imports System.Text
Public Class frmEnvioMasivoAutochekin
    ''' <summary>
    ''' Written only by enviarWhatsapp: reset to False at its start and set True only after the
    ''' request is written and its response is read without an exception.
    ''' </summary>
    Private whatsappEnviado As Boolean

    ''' <summary>
    ''' Rebuilds the list. The encrypted company and activity IDs form a shared base URL, and each
    ''' row appends its own encrypted reservation ID. The column order (id, cliente, email,
    ''' telefono, link) is what the SubItems indices 2, 3 and 4 used elsewhere depend on.
    ''' </summary>
    Friend Sub cargaDatos()
        Dim _idEmpresa As Integer = CInt(frmPrincipal.lbId.Text) ' Obtener el ID de la empresa
        Dim empresaEncriptado = modFunciones_comunes.EncryptString(CStr(_idEmpresa)) 'Obtenemos la empresa encriptado
        Dim actividad = actividadPredefinida(_idEmpresa) 'Obtenemos la actividad de la empresa
        Dim idActividad = CInt(actividad("id"))
        Dim idActividadEncriptada = modFunciones_comunes.EncryptString(CStr(idActividad))

        ' Example: with hpd_diasPrechekin = 3 and today the 10th, fechaMaxPrecheckin is the 13th,
        ' so reservations arriving on or before the 13th qualify; there is no lower bound, so past
        ' arrivals still match.
        Dim limite As Integer = CInt(RWEMPRESA("hpd_diasPrechekin")) 'cogemos el max de dias para realizar el checkin
        Dim fechaMaxPrecheckin As String = formatoFechaDb(Date.Now.AddDays(limite))
        ' The two checkin literals match the unset default whether the column holds a date or a
        ' date with time.
        Dim lista As DataTable = consultar("SELECT hpd_reservas.id, hpd_reservas.cliente, hpd_reservas.email, hpd_reservas.telefono
FROM hpd_reservas WHERE hpd_reservas.entrada <='" & fechaMaxPrecheckin & "' AND hpd_reservas.fechaPrechekin IS Null AND (hpd_reservas.checkin = '0001-01-01' OR hpd_reservas.checkin = '0001-01-01 00:00:00') AND hpd_reservas.idVinculo=0 AND hpd_reservas.papelera = 0", bdEmpresaServer)
        Dim URIWS As String = RWCONTROL("webservice") & "/archivo/api_valdenor_neo/modelos/hospedaje/precheking/reserva.php?emp=" & WebUtility.UrlEncode(empresaEncriptado) & "&atv=" & WebUtility.UrlEncode(idActividadEncriptada)

        ' Clearing first keeps the loop index i equal to the item index, which Items(i) relies on.
        lvListado.Items.Clear()
        For i = 0 To lista.Rows.Count - 1
            Dim idReserva = modFunciones_comunes.EncryptString(CStr(lista.Rows(i).Item("id")))
            Dim urlActivacion = URIWS & "&idReserva=" & WebUtility.UrlEncode(idReserva)


            lvListado.Items.Add(lista.Rows(i).Item("id"))
            ' New rows start checked, so sending without changes covers every listed reservation.
            lvListado.Items(i).Checked = True
            lvListado.Items(i).SubItems.Add(lista.Rows(i).Item("cliente"))
            lvListado.Items(i).SubItems.Add(lista.Rows(i).Item("email"))
            lvListado.Items(i).SubItems.Add(lista.Rows(i).Item("telefono"))
            lvListado.Items(i).SubItems.Add(urlActivacion)
        Next

    End Sub
    ''' <summary>
    ''' Opens the single-reservation form in a view mode: its send button is hidden and its accept
    ''' button is aligned to the right edge of lbTitular. lbIdReserva is set before that form's
    ''' cargaDatos so it loads this reservation, and the list is reloaded once the modal dialog
    ''' closes.
    ''' </summary>
    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        If lvListado.SelectedItems.Count = 0 Then Return

        Dim idReserva = CInt(lvListado.SelectedItems(0).Text) 'cogemos el id de la reserva

        With frmEnviarAutochekin
            .btnEnviar.Visible = False
            .btnAceptar.Left = .lbTitular.Left + .lbTitular.Width - .btnAceptar.Width
            .btnAceptar.Visible = True
            .lbIdReserva.Text = CStr(idReserva)
            .cargaDatos()
            .ShowDialog()
        End With

        cargaDatos()
    End Sub

    Private Sub btnEnviar_Click(sender As Object, e As EventArgs) Handles btnEnviar.Click
        ' The maximum is the total row count and progreso(i) is called for every row, checked or
        ' not, so the bar advances once per row.
        frmProgreso.Show()
        Dim numItems As Integer = lvListado.Items.Count 'obtenemos el numero de reservas
        frmProgreso.pbProceso.Maximum = numItems

        For i = 0 To numItems - 1 'recorremos las reservas
            If lvListado.Items(i).Checked Then
                Dim idReserva = CInt(lvListado.Items(i).Text) 'cogemos el id de la reserva
                Dim telefono = lvListado.Items(i).SubItems(3).Text
                Dim email = lvListado.Items(i).SubItems(2).Text
                Dim urlActivacion = lvListado.Items(i).SubItems(4).Text

                ' Starts False and is set when the WhatsApp request is accepted or the email is
                ' sent, so a row with nothing delivered is not marked.
                Dim enviado As Boolean = False
                If telefono <> "" Then
                    enviarWhatsapp(telefono, urlActivacion) 'enviamos el whatsapp
                    enviado = whatsappEnviado
                End If
                ' enviarEmail is evaluated before OrElse, so the email goes out even when WhatsApp
                ' already succeeded. Example: WhatsApp fails, email succeeds, so enviado ends True
                ' and the row is stamped.
                If email <> "" Then enviado = enviarEmail(email, urlActivacion) OrElse enviado 'enviamos el email

                If enviado Then
                    'Actualizamos la fecha de prechekin
                    Dim timeNow = formatoFechaDb(CDate(Date.Now.ToShortDateString()))
                    ' Once fechaPrechekin is set, the reservation no longer matches the cargaDatos
                    ' query.
                    execSql("UPDATE hpd_reservas SET fechaPrechekin='" & timeNow & "' WHERE id=" & idReserva, bdEmpresaServer)
                End If
            End If

            frmProgreso.progreso(i)
        Next

        frmProgreso.Close()
        ' The form is disposed when the batch ends instead of reloading the list.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the response body, or the error body on a WebException that has one, or "". Failures
    ''' while writing the request also return "".
    ''' </summary>
    Private Function enviarWhatsapp(telefono As String, url As String) As String
        ' Reset first so that any failure path leaves False for the caller.
        whatsappEnviado = False
        Dim tokenWhatsapp As String = CStr(RWEMPRESA("tokenWhatsapp"))
        Dim idWhatsapp As String = CStr(RWEMPRESA("idWhatsapp"))

        Dim empresa As String = RWEMPRESA.Item("nombrecomercial").ToString()
        Dim telefonoEmpresa As String = RWEMPRESA.Item("telefono").ToString()
        ' Spaces are removed. Numbers starting with 6 or 7 get the 34 country prefix, e.g. "612
        ' 345 678" becomes "34612345678". Anything else, such as a number already starting with
        ' 34, passes unchanged.
        Dim telefonoDestino As String = telefono.Replace(" ", "").Trim()
        If telefonoDestino.StartsWith("6") OrElse telefonoDestino.StartsWith("7") Then
            telefonoDestino = "34" & telefonoDestino
        End If
        Dim urlChekin As String = url
        Dim emailEmpresa As String = CStr(RWEMPRESA("email"))

        Dim uriws As String = RWCONTROL("webservice") & "/archivo/api_valdenor_neo/modelos/hospedaje/precheking/enviar_whatsapp_checkin.php"

        ' The text fields are escaped with Uri.EscapeDataString, while the token and phone ID are
        ' inserted as they are.
        Dim postData As String = String.Format(
            "telefonoDestino={0}&empresa={1}&urlChekin={2}&telefonoEmpresa={3}&emailEmpresa={4}&token={5}&idTelefonoWhatsapp={6}",
            Uri.EscapeDataString(telefonoDestino),
            Uri.EscapeDataString(empresa),
            Uri.EscapeDataString(urlChekin),
            Uri.EscapeDataString(telefonoEmpresa),
            Uri.EscapeDataString(emailEmpresa),
            tokenWhatsapp,
            idWhatsapp
        )

        Dim request As HttpWebRequest = DirectCast(WebRequest.Create(uriws), HttpWebRequest)
        request.Method = "POST"
        request.ContentType = "application/x-www-form-urlencoded"

        Dim byteArray As Byte() = Encoding.UTF8.GetBytes(postData)
        ' ContentLength must be the UTF-8 byte count of the body, not its character count.
        request.ContentLength = byteArray.Length

        Dim responseText As String = ""
        Try
            Using dataStream As System.IO.Stream = request.GetRequestStream()
                dataStream.Write(byteArray, 0, byteArray.Length)
            End Using

            'Aquí leemos la respuesta o el error
            Using response As HttpWebResponse = DirectCast(request.GetResponse(), HttpWebResponse)
                Using reader As New System.IO.StreamReader(response.GetResponseStream())
                    responseText = reader.ReadToEnd()
                End Using
            End Using
            ' Reached only when both the write and the read finish; an HTTP error status makes
            ' GetResponse throw a WebException, which skips this line.
            whatsappEnviado = True
        Catch ex As System.IO.IOException
        Catch ex As WebException
            ' Si hay error 400, aquí debe aparecer el JSON explicativo.
            If ex.Response IsNot Nothing Then
                Using errorReader As New System.IO.StreamReader(ex.Response.GetResponseStream())
                    responseText = errorReader.ReadToEnd()
                End Using
            End If
        End Try
        Return responseText
    End Function

    ''' <summary>
    ''' Builds an HTML message containing the company name, a button linking to url, a mailto link
    ''' to the company address and its phone with a +34 prefix. It returns the Boolean from enviar
    ''' as the delivery result.
    ''' </summary>
    Private Function enviarEmail(email As String, url As String) As Boolean
        Dim asunto As String = "Completa tu Check-in Online"
        Dim nombreComercial As String = RWEMPRESA.Item("nombrecomercial")
        Dim telefono As String = RWEMPRESA.Item("telefono")
        Dim para As String = email
        Dim email2 As String = RWEMPRESA.Item("email")
        ' The company email is trimmed for the mailto link, but the untrimmed value is what gets
        ' passed to enviar as the sender.
        Dim acontacto As String = "<a href='mailto:" & email2.Trim & "'>" & email2.Trim & "</a>"
        Dim mensaje As String = "
<html>
                                     <body style='font-family: Arial, sans-serif; background-color: #f8f9fa; color: #333; padding: 20px;'>
                                         <div style='max-width: 600px; margin: auto; background: white; border-radius: 10px; padding: 30px; box-shadow: 0 0 10px rgba(0,0,0,0.1);'>
                                             <h2 style='color: #0d6efd;'>Bienvenido a " & nombreComercial & "</h2>
                                             <p>Estimado cliente,</p>
                                             <p>Para facilitar su llegada, hemos habilitado un sistema de <strong>check-in online</strong>. Por favor, acceda al siguiente enlace y complete sus datos antes de su llegada:</p>
                                             <p style='text-align: center; margin: 30px 0;'>
                                                 <a href='" & url & "' style='display: inline-block; background-color: #0d6efd; color: white; padding: 12px 20px; border-radius: 5px; text-decoration: none; font-weight: bold;'>
          Completar Check-in
        </a>
                                             </p>
                                             <p>Este proceso es rápido, sencillo y nos ayuda a ofrecerle una mejor experiencia.</p>
                                             <hr style='margin: 30px 0;'>
                                                 <p style='font-size: 14px; color: #6c757d;'>Si tiene alguna duda o necesita asistencia, puede contactarnos en " & acontacto & " o al <strong>+34" & telefono & "</strong>.</p>
                                                 <p style='font-size: 14px; color: #6c757d;'>Gracias por confiar en nosotros.<br><strong>" & nombreComercial & "</strong></p>
    </div>
                                     </body>
                                 </html>"

        ' The sender is the company email, and the server, IMAP server, password and SSL flag all
        ' come from the company record.
        Return enviar(email2, asunto, para, mensaje, "", RWEMPRESA.Item("emailservidor"), RWEMPRESA.Item("emailservidorImap"), RWEMPRESA.Item("emailclave"), CBool(RWEMPRESA.Item("emailSsl")))
    End Function

    ''' <summary>
    ''' Copies the chTodos state to every current row; rows added later by cargaDatos still start
    ''' checked.
    ''' </summary>
    Private Sub chTodos_Click(sender As Object, e As EventArgs) Handles chTodos.Click
        For i = 0 To lvListado.Items.Count - 1
            lvListado.Items(i).Checked = chTodos.Checked
        Next
    End Sub

    ''' <summary>
    ''' Stamps today's date on each selected reservation without sending anything, then reloads so
    ''' those rows leave the list.
    ''' </summary>
    Private Sub MarcarComoYaEnviadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MarcarComoYaEnviadosToolStripMenuItem.Click
        If lvListado.SelectedItems.Count = 0 Then Return

        ' Uses the same midnight-date conversion as the send path, so manual and sent marks store
        ' identical values.
        Dim timeNow As String = formatoFechaDb(CDate(Date.Now.ToShortDateString()))
        For Each item As ListViewItem In lvListado.SelectedItems
            Dim idReserva As Integer = CInt(item.Text)
            execSql("UPDATE hpd_reservas SET fechaPrechekin='" & timeNow & "' WHERE id=" & idReserva, bdEmpresaServer)
        Next
        cargaDatos()
    End Sub

    Private Sub CopiarEnlaceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopiarEnlaceToolStripMenuItem.Click
        If lvListado.SelectedItems.Count = 0 Then Return

        ' Only the first selected row's link column is copied.
        Clipboard.SetText(lvListado.SelectedItems(0).SubItems(4).Text)
    End Sub

    Private Sub frmEnvioMasivoAutochekin_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
