' Sends an HTML email over SMTP on port 587 and, when an IMAP server is given, stores a copy of
' the same message in the account's sent folder. Recipients and attachment paths arrive as
' semicolon-separated strings. The attachment paths that exist are collected once and reused, so
' the IMAP copy carries the same files. Failures are shown in message boxes: an SMTP failure
' returns False, while an IMAP failure after sending still returns True.
Imports System
Imports System.Net
Imports System.Net.Mail
Imports MailKit
Imports MailKit.Net.Imap
Imports MailKit.Security
Imports MimeKit

Module modEmail
    Friend Function enviar(ByVal emailOrigen As String, ByVal asunto As String, ByVal emailDestinatario As String, ByVal textoMensaje As String, ByVal rutaAdjunto As String, ByVal servidorSmtp As String, ByVal servidorImap As String, ByVal contraseña As String, ByVal ssl As Boolean) As Boolean
        Dim mail As New MailMessage()
        Dim smtpServer As New SmtpClient()
        Try
            smtpServer.Credentials = New Net.NetworkCredential(emailOrigen, contraseña)
            smtpServer.Host = servidorSmtp
            smtpServer.Port = 587
            smtpServer.EnableSsl = ssl
            Dim destinatarios = emailDestinatario.Split({";"}, StringSplitOptions.None)
            For Each d In destinatarios
                mail.To.Add(d.Trim())
            Next
            mail.From = New MailAddress(emailOrigen, "", System.Text.Encoding.UTF8)
            mail.Subject = asunto
            mail.SubjectEncoding = System.Text.Encoding.UTF8
            mail.Body = textoMensaje
            mail.BodyEncoding = System.Text.Encoding.UTF8
            mail.Priority = MailPriority.Normal
            mail.IsBodyHtml = True
            Dim listaAdjuntos As New List(Of String)()
            If Not String.IsNullOrWhiteSpace(rutaAdjunto) Then
                Dim archivos = rutaAdjunto.Split({";"c}, StringSplitOptions.None)
                For Each archivo In archivos
                    Dim ruta As String = archivo.Trim()
                    ' Blank or missing paths are skipped without notice. For example, "a.pdf;
                    ' ;b.pdf" with b.pdf absent attaches only a.pdf.
                    If ruta <> "" AndAlso System.IO.File.Exists(ruta) Then
                        mail.Attachments.Add(New Attachment(ruta))
                        ' Only paths that were actually attached are recorded, so the IMAP copy
                        ' matches what SMTP sent.
                        listaAdjuntos.Add(ruta)
                    End If
                Next
            End If
            smtpServer.Send(mail)

            ' In Visual Basic, Nothing compares equal to "", so a null server also skips saving
            ' the copy.
            If servidorImap <> "" Then
                Try
                    Using client As New ImapClient()
                        client.ServerCertificateValidationCallback = Function(s, c, h, e) e = System.Net.Security.SslPolicyErrors.None
                        Try
                            ' Implicit TLS on 993 is tried first. Any connect failure falls back
                            ' to STARTTLS on 143.
                            client.Connect(servidorImap, 993, SecureSocketOptions.Auto)
                        Catch ex As Exception
                            client.Connect(servidorImap, 143, SecureSocketOptions.StartTls)
                        End Try
                        client.Authenticate(emailOrigen, contraseña)
                        ' The copy is rebuilt with MimeKit from the same subject, recipients, HTML
                        ' body and attachment list, not from the sent MailMessage.
                        Dim message As New MimeMessage()
                        message.From.Add(New MailboxAddress("", emailOrigen))
                        For Each d In destinatarios
                            message.To.Add(New MailboxAddress("", d.Trim()))
                        Next
                        message.Subject = asunto
                        Dim cuerpo As New BodyBuilder With {
                            .HtmlBody = textoMensaje
                        }
                        For Each ruta In listaAdjuntos
                            cuerpo.Attachments.Add(ruta)
                        Next
                        message.Body = cuerpo.ToMessageBody()
                        Dim sentFolder As IMailFolder = Nothing
                        Try
                            ' If asking for the special Sent folder throws, the first top-level
                            ' folder of the first personal namespace whose name contains "sent" or
                            ' "enviados", in any case, is used.
                            sentFolder = client.GetFolder(SpecialFolder.Sent)
                        Catch ex As Exception
                            Dim folders = client.GetFolder(client.PersonalNamespaces(0)).GetSubfolders(False)
                            For Each f In folders
                                If f.Name.ToLower().Contains("sent") OrElse f.Name.ToLower().Contains("enviados") Then
                                    sentFolder = f
                                    Exit For
                                End If
                            Next
                        End Try
                        If sentFolder IsNot Nothing Then
                            sentFolder.Open(FolderAccess.ReadWrite)
                            ' The copy is flagged Seen, so it does not show as unread.
                            sentFolder.Append(message, MessageFlags.Seen)
                            sentFolder.Close()
                        Else
                            MsgBox("No se encontró la carpeta de enviados en IMAP.")
                        End If
                        client.Disconnect(True)
                    End Using
                Catch ex As Exception
                    ' This catch covers only the IMAP step, so the function still returns True
                    ' after a successful send.
                    MsgBox("Correo enviado, pero no se pudo guardar en Enviados: " & ex.Message)
                End Try
            End If

            Return True
        Catch ex As Exception
            MsgBox("Error al enviar correo: " & ex.Message)
            Return False
        Finally
            ' This runs on success and failure alike, releasing the file handles opened by each
            ' Attachment.
            For Each att In mail.Attachments
                att.Dispose()
            Next
            mail.Dispose()
            smtpServer.Dispose()
        End Try
    End Function
End Module
