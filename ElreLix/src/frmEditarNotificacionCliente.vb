''' <summary>
''' A form that edits one client notification and saves it when the user accepts: a message, an
''' optional periodicity with first and end dates, and WhatsApp and email flags, each with a lead
''' value. Where the notification goes depends on lbDestino. For "editarCliente" it becomes a row in
''' frmEditarCliente's lvNotificaciones list. In any other case it is inserted into or updated in
''' ing_clientes_noficicaciones through execSql. An empty lbId_fila means a new notification;
''' otherwise it holds the list row index or the table id to overwrite, so the caller must set these
''' labels before showing the form.
''' </summary>
Public Class frmEditarNotificacionCliente
    Private Sub txtPeriodicidad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtPeriodicidad.SelectedIndexChanged
        ' Only changes the user makes while the combo has focus touch the dates, so filling the
        ' combo from code keeps the dates already loaded.
        If txtPeriodicidad.Focused = True Then
            ' An empty periodicity hides the recurrence panel and clears both dates. Picking a
            ' periodicity shows the panel, sets the first date to today's short date and clears
            ' the end date.
            If txtPeriodicidad.Text = "" Then
                pnConcurrencia.Visible = False
                txtProximo.Text = ""
                txtFinVigencia.Text = ""
            Else
                pnConcurrencia.Visible = True

                txtProximo.Text = Date.Now.ToShortDateString
                txtFinVigencia.Text = ""
            End If
        End If
    End Sub

    Private Sub btnAceptarPartida_Click(sender As Object, e As EventArgs) Handles btnAceptarPartida.Click
        gravar()
    End Sub

    ''' <summary>
    ''' Validates the input, then saves it to the list or the database and disposes the form. Each
    ''' failed check shows a message and returns early, so the form stays open for correction.
    ''' </summary>
    Private Sub gravar()
        If txtConcepto.Text = "" Then
            MsgBox("Ponga el mensaje de la notificación", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If

        ' Only a recurring notification needs a first date; a notification without a periodicity
        ' may have none.
        If txtPeriodicidad.Text <> "" Then
            If txtProximo.Text = "" Then
                MsgBox("Debe poner la fecha  de la primera notificación", MsgBoxStyle.Information, "Aviso")
                Exit Sub
            End If
        End If


        Select Case lbDestino.Text
            Case "editarCliente"
                ''estoy insertando
                If lbId_fila.Text = "" Then
                    'este caso uso otra variable para en un futuro no ahcer conflictos
                    With frmEditarCliente
                        ' The new row's index is the count taken before adding. For example, with
                        ' 3 rows the new one lands at index 3. Column 0 stays empty, and subitems
                        ' 1 to 8 are appended in the order that the edit branch addresses by
                        ' index.
                        Dim fila As Integer = .lvNotificaciones.Items.Count
                        .lvNotificaciones.Items.Add("")

                        .lvNotificaciones.Items(fila).SubItems.Add(txtConcepto.Text)
                        .lvNotificaciones.Items(fila).SubItems.Add(txtPeriodicidad.Text)
                        .lvNotificaciones.Items(fila).SubItems.Add(txtProximo.Text)
                        .lvNotificaciones.Items(fila).SubItems.Add(txtFinVigencia.Text)

                        If chWhatsapp.Checked Then
                            .lvNotificaciones.Items(fila).SubItems.Add("x")
                        Else
                            .lvNotificaciones.Items(fila).SubItems.Add("")
                        End If
                        .lvNotificaciones.Items(fila).SubItems.Add(udAntelacionWhatsapp.Value)

                        If chEmail.Checked Then
                            .lvNotificaciones.Items(fila).SubItems.Add("x")
                        Else
                            .lvNotificaciones.Items(fila).SubItems.Add("")
                        End If
                        .lvNotificaciones.Items(fila).SubItems.Add(udAntelacionEmail.Value)
                    End With
                Else
                    ' In this branch lbId_fila holds a list row index, not a database id.
                    Dim filaTmp As Integer = CInt(lbId_fila.Text)
                    'estoy editando
                    'este caso uso otra variable para en un futuro no ahcer conflictos
                    With frmEditarCliente
                        ' The subitem indexes 1 to 8 must stay in step with the append order used
                        ' for new rows above.
                        .lvNotificaciones.Items(filaTmp).SubItems.Item(1).Text = txtConcepto.Text
                        .lvNotificaciones.Items(filaTmp).SubItems.Item(2).Text = txtPeriodicidad.Text
                        .lvNotificaciones.Items(filaTmp).SubItems.Item(3).Text = txtProximo.Text
                        .lvNotificaciones.Items(filaTmp).SubItems.Item(4).Text = txtFinVigencia.Text

                        If chWhatsapp.Checked Then
                            .lvNotificaciones.Items(filaTmp).SubItems.Item(5).Text = "x"
                        Else
                            .lvNotificaciones.Items(filaTmp).SubItems.Item(5).Text = ""
                        End If
                        .lvNotificaciones.Items(filaTmp).SubItems.Item(6).Text = udAntelacionWhatsapp.Value

                        If chEmail.Checked Then
                            .lvNotificaciones.Items(filaTmp).SubItems.Item(7).Text = "x"
                        Else
                            .lvNotificaciones.Items(filaTmp).SubItems.Item(7).Text = ""
                        End If
                        .lvNotificaciones.Items(filaTmp).SubItems.Item(8).Text = udAntelacionEmail.Value
                    End With
                End If

            Case Else
                ''este caso es para editar un cliente existente
                Dim idCliente As Integer = CInt(lbIdCliente.Text)
                ' The text is escaped because it is placed inside quoted SQL literals.
                Dim concepto As String = MySql.Data.MySqlClient.MySqlHelper.EscapeString(txtConcepto.Text)
                Dim recurencia As String = MySql.Data.MySqlClient.MySqlHelper.EscapeString(txtPeriodicidad.Text)

                ' An empty date becomes an unquoted SQL NULL. A filled date is converted by
                ' formatoFechaDb, escaped and quoted.
                Dim proximo As String = "NULL"
                If txtProximo.Text <> "" Then proximo = "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(formatoFechaDb(txtProximo.Text)) & "'"

                Dim finVigencia As String = "NULL"
                If txtFinVigencia.Text <> "" Then finVigencia = "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(formatoFechaDb(txtFinVigencia.Text)) & "'"

                Dim whatsapp As Boolean = chWhatsapp.Checked
                Dim antelacionWhatsapp As Integer = CInt(udAntelacionWhatsapp.Value)
                ' Each notified flag is the inverse of its channel: it is False when the channel
                ' is enabled and True when it is off.
                Dim noficicadoWhatsapp As Boolean = True
                If whatsapp Then noficicadoWhatsapp = False
                Dim email As Boolean = chEmail.Checked
                Dim antelacionEmail As Integer = CInt(udAntelacionEmail.Value)
                Dim noficicadoEmail As Boolean = True
                If email Then noficicadoEmail = False

                If lbId_fila.Text = "" Then
                    ' The Boolean values are concatenated as the text True or False, which MySQL
                    ' reads as its TRUE and FALSE keywords.
                    execSql("INSERT INTO ing_clientes_noficicaciones (idcliente, concepto, recurencia, proximo, finvigencia," _
                            & " whatsapp, antelacionWhatsapp, noficicadoWhatsapp," _
                            & " email, antelacionEmail, noficicadoEmail) VALUES (" _
                            & idCliente & ", '" & concepto & "', '" & recurencia & "', " & proximo & ", " & finVigencia & "," _
                            & whatsapp & ", " & antelacionWhatsapp & ", " & noficicadoWhatsapp & "," _
                            & email & ", " & antelacionEmail & ", " & noficicadoEmail & ")", bdEmpresaServer)
                Else
                    ' Here lbId_fila holds the table id, and CInt throws if it is not numeric.
                    execSql("UPDATE ing_clientes_noficicaciones SET " _
                                & "idcliente=" & idCliente & ", " _
                                & "concepto='" & concepto & "', " _
                                & "recurencia='" & recurencia & "', " _
                                & "proximo=" & proximo & ", " _
                                & "finvigencia=" & finVigencia & ", " _
                                & "whatsapp=" & whatsapp & ", " _
                                & "antelacionWhatsapp=" & antelacionWhatsapp & ", " _
                                & "noficicadoWhatsapp=" & noficicadoWhatsapp & ", " _
                                & "email=" & email & ", " _
                                & "antelacionEmail=" & antelacionEmail & ", " _
                                & "noficicadoEmail=" & noficicadoEmail _
                                & " WHERE id=" & CInt(lbId_fila.Text) _
                            , bdEmpresaServer)
                End If
        End Select
        ' The form is disposed only after a successful save to the list or the database.
        Me.Dispose()
    End Sub

    Private Sub txtProximo_LostFocus(sender As Object, e As EventArgs) Handles txtProximo.LostFocus
        ' On leaving the field, the typed text is normalised by formatoCortoFecha, with the
        ' current year passed as the default year.
        txtProximo.Text = formatoCortoFecha(txtProximo.Text, Date.Now.Year)
    End Sub

    Private Sub txtFinVigencia_TextChanged(sender As Object, e As EventArgs) Handles txtFinVigencia.TextChanged
        ' Unlike txtProximo, this field is reformatted on every text change rather than when it
        ' loses focus.
        txtFinVigencia.Text = formatoCortoFecha(txtFinVigencia.Text, Date.Now.Year)
    End Sub

    Private Sub frmEditarNotificacionCliente_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing the form in any way disposes it, just as a successful save does.
        Me.Dispose()
    End Sub


    Private Sub udAntelacionWhatsapp_ValueChanged(sender As Object, e As EventArgs) Handles udAntelacionWhatsapp.ValueChanged
        ' Changing the WhatsApp lead value by hand turns the WhatsApp channel on. Changes made
        ' from code while the control lacks focus leave the checkbox alone.
        If udAntelacionWhatsapp.Focused Then
            chWhatsapp.Checked = True
        End If
    End Sub

    Private Sub udAntelacionEmail_ValueChanged(sender As Object, e As EventArgs) Handles udAntelacionEmail.ValueChanged
        ' Changing the email lead value by hand turns the email channel on in the same way.
        If udAntelacionEmail.Focused Then
            chEmail.Checked = True
        End If
    End Sub
End Class
