''' <summary>
''' Lists a local's reservations that still need a traveller report or lodging reservation sent
''' (Alta) or cancelled (Anulación), and sends the checked ones from a BackgroundWorker. The texts
''' of lbComunicacion and lbOperacion choose the query in cargarDatos and the branch in the worker.
''' btnEnviar_Click copies the rows to the worker, which reports progress to frmProgreso. When the
''' worker finishes, any batch id after a '#' in its result is written onto the checked rows. The
''' form then opens frmListadoPartesViajeros and disposes itself.
''' </summary>
Public Class frmEditarParteMinisterio
    Private Sub btnEnviar_Click(sender As Object, e As EventArgs) Handles btnEnviar.Click

        ' Stops a second click from starting the worker while a send is still running.
        If bgwMinisterio.IsBusy Then Return

        frmProgreso.Show()
        Dim total As Integer = lvListado.Items.Count
        ' The maximum is the number of all rows, while the Anulación branch reports one step for
        ' each checked row only.
        frmProgreso.pbProceso.Maximum = total
        ' The worker must not touch the controls: it gets their values, and a copy of the rows with
        ' their check marks, read here on the UI thread.
        Dim listado As New ListView
        For Each item As ListViewItem In lvListado.Items
            listado.Items.Add(item.Clone())
        Next
        ' DoWork reads this array by position: 0 is the communication type, 1 the operation, 2 the
        ' selected local id, 3 the copied list. The order here must match those indexes.
        bgwMinisterio.RunWorkerAsync({lbComunicacion.Text, lbOperacion.Text, txtLocal.SelectedValue, listado})

    End Sub

    ''' <summary>
    ''' Every branch aliases the same column names (id, fecha, numero, titularContrato, entrada,
    ''' salida, personas, habitaciones, idcliente and both lote fields), so the fill loop below
    ''' reads all four queries the same way.
    ''' </summary>
    Friend Sub cargarDatos()
        Dim dt As DataTable

        Select Case lbOperacion.Text
            Case "Alta"

                Select Case lbComunicacion.Text
                    Case "Parte de viajeros"
                        ' Checked-in reservations (checkin is not 0001-01-01) with no traveller
                        ' batch yet, in rooms of the chosen local and not in the bin. The inner
                        ' join with hpd_huespedes leaves out reservations with no guests. For a
                        ' main reservation with 2 linked ones, habitaciones is 2 + 1 = 3.
                        dt = consultar("SELECT hpd_reservas.id, hpd_reservas.fecha, hpd_reservas.numero, hpd_reservas.cliente AS titularContrato, hpd_reservas.entrada, hpd_reservas.salida, COUNT(hpd_huespedes.id) AS personas, (SELECT COUNT(*) FROM hpd_reservas v WHERE v.idVinculo = hpd_reservas.id) + 1 AS habitaciones, hpd_reservas.idcliente, hpd_reservas.loteComunicacionReserva, hpd_reservas.loteComunicacionParteViajeros
                    FROM hpd_reservas JOIN hpd_huespedes ON hpd_reservas.id = hpd_huespedes.idreserva JOIN hpd_habitaciones ON hpd_reservas.idhabitacion=hpd_habitaciones.id 
                    WHERE hpd_reservas.loteComunicacionParteViajeros='' AND hpd_reservas.checkin<>'0001-01-01' AND hpd_habitaciones.idLocal=" & txtLocal.SelectedValue & " AND hpd_reservas.papelera=0
                    GROUP BY hpd_reservas.id", bdEmpresaServer)
                    Case "Reserva de hospedaje"
                        ' Only main reservations (idVinculo=0) with no reservation batch yet. Here
                        ' personas is the adult count, not a count of guest records.
                        dt = consultar("SELECT hpd_reservas.id id, hpd_reservas.fecha, hpd_reservas.numero, hpd_reservas.cliente AS titularContrato, hpd_reservas.entrada, hpd_reservas.salida, hpd_reservas.adultos AS personas, (SELECT COUNT(*) FROM hpd_reservas v WHERE v.idVinculo = hpd_reservas.id) + 1 AS habitaciones, hpd_reservas.idcliente, hpd_reservas.loteComunicacionReserva, hpd_reservas.loteComunicacionParteViajeros
                    FROM hpd_reservas JOIN hpd_habitaciones ON hpd_reservas.idhabitacion=hpd_habitaciones.id
                    WHERE hpd_reservas.loteComunicacionReserva = '' AND hpd_reservas.idVinculo=0 AND hpd_habitaciones.idLocal=" & txtLocal.SelectedValue & " AND hpd_reservas.papelera = 0", bdEmpresaServer)
                End Select

            Case "Anulación"

                Select Case lbComunicacion.Text
                    Case "Parte de viajeros"
                        ' Reservations already sent as traveller reports, checked in, moved to the
                        ' bin and not yet cancelled, grouped by booking number. personas sums
                        ' adults and habitaciones counts the grouped rows. No local filter applies
                        ' here.
                        dt = consultar("SELECT id, fecha, numero, cliente titularContrato, entrada, salida, SUM(adultos) personas, COUNT(id) habitaciones, idcliente, loteComunicacionReserva, loteComunicacionParteViajeros FROM hpd_reservas WHERE loteComunicacionParteViajeros<>'' AND hpd_reservas.checkin<>'0001-01-01' AND hpd_reservas.papelera=True AND hpd_reservas.loteParteViajerosAnulado=0 GROUP BY numero", bdEmpresaServer)
                    Case "Reserva de hospedaje"
                        ' Reservations already sent as lodging reservations, never checked in, in
                        ' the bin and not yet cancelled.
                        dt = consultar("SELECT hpd_reservas.id, hpd_reservas.fecha, hpd_reservas.numero, hpd_reservas.cliente AS titularContrato, hpd_reservas.entrada, hpd_reservas.salida, hpd_reservas.adultos AS personas, (SELECT COUNT(*) FROM hpd_reservas v WHERE v.idVinculo = hpd_reservas.id) + 1 AS habitaciones, hpd_reservas.idcliente, hpd_reservas.loteComunicacionReserva, hpd_reservas.loteComunicacionParteViajeros
                            FROM hpd_reservas WHERE hpd_reservas.loteComunicacionReserva <> '' AND hpd_reservas.checkin = '0001-01-01' AND hpd_reservas.papelera =1 AND hpd_reservas.loteReservaAnulado = 0", bdEmpresaServer)
                End Select
        End Select

        lvListado.Items.Clear()
        ' The list is cleared just before this loop, so item i always corresponds to row i.
        For i = 0 To dt.Rows.Count - 1

            Dim conNum As Integer = CInt(dt.Rows(i)("personas"))

            lvListado.Items.Add(dt.Rows(i)("id"))
            ' Rows with zero people are never auto-checked, the same rule cbTodos_CheckedChanged
            ' applies.
            If conNum > 0 Then
                lvListado.Items(i).Checked = Me.cbTodos.Checked
            End If
            lvListado.Items(i).SubItems.Add(dt.Rows(i)("fecha"))
            lvListado.Items(i).SubItems.Add(dt.Rows(i)("numero"))
            lvListado.Items(i).SubItems.Add(dt.Rows(i)("titularContrato"))
            lvListado.Items(i).SubItems.Add(dt.Rows(i)("entrada"))
            lvListado.Items(i).SubItems.Add(dt.Rows(i)("salida"))
            ' Column order after the id: 1 fecha, 2 numero, 3 titular, 4 entrada, 5 salida, 6
            ' personas, 7 habitaciones, 8 idcliente, 9 lote. Other methods read columns 6 and 9 by
            ' index.
            lvListado.Items(i).SubItems.Add(conNum)
            lvListado.Items(i).SubItems.Add(dt.Rows(i)("habitaciones"))
            lvListado.Items(i).SubItems.Add(dt.Rows(i)("idcliente"))

            ' The batch id is only needed to cancel, so for Alta column 9 stays empty. DoWork
            ' passes column 9 to comunicarAnulacion.
            Dim lote As String = ""
            If lbOperacion.Text = "Anulación" Then
                Select Case lbComunicacion.Text
                    Case "Parte de viajeros"
                        lote = dt.Rows(i)("loteComunicacionParteViajeros")
                    Case "Reserva de hospedaje"
                        lote = dt.Rows(i)("loteComunicacionReserva")
                End Select
            End If

            lvListado.Items(i).SubItems.Add(lote)

        Next
    End Sub

    Private Sub frmEditarParteMinisterio_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Disposing the default instance makes the next use of this form create a fresh one.
        Me.Dispose()
    End Sub

    Private Sub cbTodos_CheckedChanged(sender As Object, e As EventArgs) Handles cbTodos.CheckedChanged
        For x = 0 To lvListado.Items.Count - 1
            ' Column 6 (personas) is converted from text to a number for this comparison. A row
            ' showing 0 is unchecked whatever cbTodos says.
            If lvListado.Items(x).SubItems(6).Text > 0 Then
                lvListado.Items(x).Checked = Me.cbTodos.Checked
            Else
                lvListado.Items(x).Checked = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Marks rows as already reported without sending them. Alta writes 'USUARIO' into the batch
    ''' field, which the Alta queries require to be empty. Anulación sets the cancelled flag, which
    ''' the Anulación queries require to be 0. Either way the reload drops the rows.
    ''' </summary>
    Private Sub MarcarComoYaInformadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MarcarComoYaInformadoToolStripMenuItem.Click

        If lvListado.SelectedItems.Count <> 0 Then

            For Each registro As ListViewItem In lvListado.SelectedItems
                Dim idReserva As Integer = CInt(registro.Text)
                Select Case lbComunicacion.Text
                    Case "Parte de viajeros"
                        Select Case lbOperacion.Text
                            Case "Alta"
                                execSql("UPDATE hpd_reservas SET loteComunicacionParteViajeros='USUARIO' WHERE id=" & idReserva & " ", bdEmpresaServer)
                            Case "Anulación"
                                execSql("UPDATE hpd_reservas SET loteParteViajerosAnulado=1 WHERE id=" & idReserva & "", bdEmpresaServer)
                        End Select
                    Case "Reserva de hospedaje"

                        Select Case lbOperacion.Text
                            Case "Alta"
                                execSql("UPDATE hpd_reservas SET loteComunicacionReserva='USUARIO' WHERE id=" & idReserva & " ", bdEmpresaServer)
                            Case "Anulación"
                                execSql("UPDATE hpd_reservas SET loteReservaAnulado=1 WHERE id=" & idReserva & "", bdEmpresaServer)
                        End Select

                End Select
            Next


            cargarDatos()
        End If
    End Sub

    ''' <summary>
    ''' Runs off the UI thread, so it works only from e.Argument and the copied list, not from the
    ''' form's controls.
    ''' </summary>
    Private Sub bgwMinisterio_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwMinisterio.DoWork

        Dim res As String = ""
        Dim tipoComunicacion As String = Nothing
        Dim comunicacion As String = e.Argument(0), operacion As String = e.Argument(1), listado As ListView = e.Argument(3)

        Select Case comunicacion
            Case "Parte de viajeros"
                tipoComunicacion = "PV"
            Case "Reserva de hospedaje"
                tipoComunicacion = "RH"

        End Select

        Select Case operacion
            Case "Alta"
                Dim codigoEstablecimiento As String = ""
                ' Rows(0) assumes the local id exists in empresa_locales. A NULL establishment
                ' code is passed on as an empty string.
                Dim rwLocal As DataRow = consultar("SELECT * FROM empresa_locales WHERE id=" & e.Argument(2) & "", bdComunServer).Rows(0)
                If Not IsDBNull(rwLocal("hpd_codigoestablecimiento")) Then
                    codigoEstablecimiento = rwLocal("hpd_codigoestablecimiento")
                End If
                ' The worker is passed in so comunicarAltas can report progress. Its returned
                ' string is what RunWorkerCompleted splits on '#'.
                res = comunicarAltas(listado, tipoComunicacion, codigoEstablecimiento, bgwMinisterio)
            Case "Anulación"
                ' cont counts checked rows only. With 3 rows checked out of 10, progress is
                ' reported as 1, 2 and 3.
                Dim cont As Integer = 1
                For Each reserva As ListViewItem In listado.Items
                    If reserva.Checked Then
                        Dim idReserva As Integer = reserva.Text
                        Dim respuesta As String = comunicarAnulacion(reserva.SubItems(9).Text)
                        ' Success is recognised only by the ✅ prefix, and only then is the
                        ' cancelled flag set. Every response, successful or not, is added to the
                        ' summary.
                        If respuesta.StartsWith("✅") Then
                            Select Case comunicacion
                                Case "Parte de viajeros"
                                    execSql("UPDATE hpd_reservas SET loteParteViajerosAnulado=1 WHERE id=" & idReserva & "", bdEmpresaServer)
                                Case "Reserva de hospedaje"
                                    execSql("UPDATE hpd_reservas SET loteReservaAnulado=1 WHERE id=" & idReserva & "", bdEmpresaServer)
                            End Select
                        End If
                        res += respuesta & Environment.NewLine
                        bgwMinisterio.ReportProgress(cont)
                        cont += 1
                    End If
                Next
        End Select

        e.Result = res

    End Sub

    ''' <summary>
    ''' ProgressPercentage carries a row count here, not a percentage, and is measured against
    ''' pbProceso.Maximum.
    ''' </summary>
    Private Sub bgwMinisterio_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwMinisterio.ProgressChanged
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    Private Sub bgwMinisterio_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwMinisterio.RunWorkerCompleted

        ' On a worker exception the progress window closes and the method returns early, so this
        ' form stays open.
        If e.Error IsNot Nothing Then
            frmProgreso.Close()
            MsgBox(e.Error.Message, MsgBoxStyle.Critical, "Aviso")
            Return
        End If

        Dim respuesta As String = e.Result
        frmProgreso.Close()

        ' For a result such as "Enviado#L1", "Enviado" is shown and "L1" is stored as the batch
        ' id. A result without '#' is shown whole.
        If respuesta.Contains("#") Then
            Dim partes() As String = respuesta.Split(New String() {"#"}, StringSplitOptions.None)
            Dim resultado As String = partes(0)
            Dim idLote As String = partes(1)
            Dim tipoComunicacion As String = Nothing
            Select Case lbComunicacion.Text
                Case "Parte de viajeros"
                    tipoComunicacion = "PV"
                Case "Reserva de hospedaje"
                    tipoComunicacion = "RH"
            End Select

            ' Obtener los IDs seleccionados del ListView
            For Each registro As ListViewItem In lvListado.Items
                Dim idReserva As Integer
                ' Uses the check marks as they are on lvListado now, on the UI thread, not the
                ' copy the worker received.
                If registro.Checked AndAlso Integer.TryParse(registro.Text, idReserva) Then
                    Dim campo As String = If(tipoComunicacion = "RH", "loteComunicacionReserva", "loteComunicacionParteViajeros")
                    ' The batch id is placed inside a quoted SQL literal, so backslashes are
                    ' doubled and single quotes are doubled first.
                    execSql($"UPDATE hpd_reservas SET {campo}='{idLote.Replace("\", "\\").Replace("'", "''")}' WHERE id={idReserva}", bdEmpresaServer)
                End If
            Next
            respuesta = resultado
        End If

        MsgBox(respuesta, MsgBoxStyle.Information, "Aviso")

        ' Opens the batch listing modally for the main form's fiscal year. This form is disposed
        ' only after that dialog closes.
        With frmListadoPartesViajeros
            .udEjercicio.Value = frmPrincipal.udEjercicio.Value
            .txtTipoComunicacion.Text = Me.lbComunicacion.Text
            .cargarListado()
            .ShowDialog()
        End With

        Me.Dispose()

    End Sub

    Private Sub txtTipoComunicacion_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Reloads only when the label has focus, so changes made from code do not start a query.
        If lbComunicacion.Focused Then
            cargarDatos()
        End If

    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        abrirReserva()
    End Sub

    ''' <summary>
    ''' Opens the first selected reservation in frmEditarReserva. It sets the destination and id and
    ''' loads the lists before calling cargarDatos and ShowDialog.
    ''' </summary>
    Private Sub abrirReserva()
        If lvListado.SelectedItems.Count <> 0 Then

            Dim idReserva As Integer = CInt(lvListado.SelectedItems(0).Text)

            With frmEditarReserva
                .cargarTipos()

                .lbDestino.Text = "parteMinistario"

                .cargarActividades()
                .chBloqueo.Visible = True
                .chBloqueo.Checked = True
                .cargarMediadores()
                .lbid.Text = idReserva
                .btnFacturar.Visible = True
                .cargarDatos()
                .ShowDialog()
            End With

            ' Reloads after the dialog closes, because edits to the reservation can change which
            ' rows qualify.
            cargarDatos()
        End If
    End Sub

    ''' <summary>
    ''' Lists the current company's locals. The value member "id" is what cargarDatos and the worker
    ''' use as txtLocal.SelectedValue.
    ''' </summary>
    Friend Sub cargarLocales()
        Dim dtLocales As DataTable = consultar("SELECT * FROM empresa_locales WHERE idEmpresa=" & RWEMPRESA("id") & "", bdComunServer)
        txtLocal.DataSource = dtLocales
        txtLocal.ValueMember = "id"
        txtLocal.DisplayMember = "nombrecomercial"
    End Sub

    Private Sub frmEditarParteMinisterio_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub txtLocal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtLocal.SelectedIndexChanged
        ' The Focused check skips the index changes raised while binding the DataSource. Only a
        ' user's choice reloads the list.
        If txtLocal.Focused Then
            cargarDatos()
        End If
    End Sub

End Class
