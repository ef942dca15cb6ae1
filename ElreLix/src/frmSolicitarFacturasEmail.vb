' Lists suppliers that have payments flagged as pago_factura, lets the user choose payments for
' each one, and emails each chosen supplier a request for duplicate invoices. cargarDatos loads
' one row per supplier, and its pagos column packs each payment as a ' | '-separated line. The
' supplier ListView is filled row by row from that DataTable, so a list index and a row index are
' used interchangeably. Selecting a supplier unpacks its lines into lvPagos, and every check
' change there packs them back into the DataTable, so choices survive switching suppliers.
' btnSolicitar builds the requests from that text, and a BackgroundWorker sends them and flags
' each sent payment in cont_apuntes.
Imports System.ComponentModel
Imports System.Net

Public Class frmSolicitarFacturasEmail

    ''' <summary>
    ''' One pending email per supplier: the recipient, the already HTML-encoded table rows for its
    ''' checked payments, and the cont_apuntes ids to flag once the send succeeds.
    ''' </summary>
    Private Class SolicitudFactura
        Public Property Proveedor As String
        Public Property Email As String
        Public Property Pagos As String
        Public Property IdsApuntes As List(Of Integer)
    End Class

    ''' <summary>
    ''' Holds one row per supplier, in the same order as lvProveedores. The pagos column is
    ''' rewritten in memory as the user checks payments, and nothing is written back to the database
    ''' until a send succeeds.
    ''' </summary>
    Private tbsolicitudes As DataTable
    Private solicitudesEnviar As New List(Of SolicitudFactura)
    ''' <summary>
    ''' Written by the worker thread and read only in RunWorkerCompleted, once the loop has
    ''' finished.
    ''' </summary>
    Private enviadosCorrectos As Integer
    Private enviadosError As Integer

    Friend Sub cargarDatos()
        ' Each packed line is "check | date | concept | amount | solicitadaEmail | id". The first
        ' field is the negation of solicitadaEmail, so payments not yet requested start checked.
        ' The session length limit is raised so that long payment lists are not cut short by
        ' GROUP_CONCAT. Lines are ordered by entry date.
        tbsolicitudes = consultar("SET SESSION group_concat_max_len = 16777216; SELECT 
                    gast_proveedores.id,
                    gast_proveedores.nombrecomercial,
                    gast_proveedores.email,
                    GROUP_CONCAT(
                        CONCAT(
			                !cont_apuntes.solicitadaEmail,
			                ' | ',
                            DATE_FORMAT(cont_asientos.fecha, '%d/%m/%Y'),
                            ' | ',
                            cont_apuntes.concepto,
                            ' | ',
                            cont_apuntes.importe,
                            ' | ',
                            cont_apuntes.solicitadaEmail,
                            ' | ',
                            cont_apuntes.id  
                        )
                        ORDER BY cont_asientos.fecha
                        SEPARATOR '\n'
                    ) AS pagos
                FROM cont_apuntes
                JOIN cont_asientos 
                    ON cont_apuntes.idasiento = cont_asientos.id
                JOIN cont_subcuentas 
                    ON cont_apuntes.idsubcuenta = cont_subcuentas.id
                JOIN gast_proveedores 
                    ON cont_subcuentas.idorigen = gast_proveedores.id
                WHERE 
                    cont_apuntes.incidencia = 'pago_factura'
                    AND cont_subcuentas.origen = 'proveedor'
                GROUP BY 
                    gast_proveedores.id,
                    gast_proveedores.nombrecomercial,
                    gast_proveedores.email", bdEmpresaServer)

        ' Sub-item order is fixed here: 0 is the id, 1 the trade name, 2 the email and 3 the
        ' packed payments. Other handlers read the email from index 2.
        For f = 0 To tbsolicitudes.Rows.Count - 1
            lvProveedores.Items.Add(tbsolicitudes.Rows(f)("id"))
            lvProveedores.Items(f).SubItems.Add(tbsolicitudes.Rows(f)("nombrecomercial"))

            Dim email As String = tbsolicitudes.Rows(f)("email")
            lvProveedores.Items(f).SubItems.Add(email)

            Dim pagos As String = tbsolicitudes.Rows(f)("pagos")
            lvProveedores.Items(f).SubItems.Add(pagos)

            ' Marcar checkbox si tiene email
            If email <> "" Then
                lvProveedores.Items(f).Checked = True
            End If

            ' Contar el total de pagos y los solicitados
            Dim pagosArray As String() = pagos.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim totalPagos As Integer = 0
            Dim totalSolicitados As Integer = 0

            For Each pago As String In pagosArray
                Dim partes As String() = pago.Split(New String() {" | "}, StringSplitOptions.None)
                ' Fields are counted from the end because the concept may itself contain " | ". A
                ' line whose concept is "A | B" splits into seven parts, but the id, flag and
                ' amount stay at the last three positions.
                If partes.Length >= 6 Then
                    totalPagos += 1
                    ' The next-to-last field is solicitadaEmail. Lines with fewer than six fields are not
                    ' counted.
                    If partes(partes.Length - 2).Trim() = "1" Then  ' El campo solicitadaEmail
                        totalSolicitados += 1
                    End If
                End If
            Next

            ' Cambiar el color de la fila según los pagos solicitados
            If totalPagos > 0 Then
                ' A supplier whose payments have all been requested is shown green and unchecked,
                ' so the default send skips it. Rows with no parsable payments keep their default
                ' colour.
                If totalSolicitados = totalPagos Then
                    ' Pagos solicitados = total de pagos
                    lvProveedores.Items(f).BackColor = Color.LightGreen
                    lvProveedores.Items(f).Checked = False
                ElseIf totalSolicitados > 0 Then
                    ' Pagos parcialmente solicitados
                    lvProveedores.Items(f).BackColor = Color.Yellow
                Else
                    ' Pagos no solicitados
                    lvProveedores.Items(f).BackColor = Color.White
                End If
            End If
        Next
    End Sub

    Private Sub chTodos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles chTodosProveedores.Click
        Dim f As Integer
        For f = 0 To lvProveedores.Items.Count - 1
            ' Suppliers without an email are left out, so "select all" never checks a row that
            ' could not be sent.
            If lvProveedores.Items(f).SubItems(2).Text <> "" Then
                lvProveedores.Items(f).Checked = chTodosProveedores.Checked
            End If
        Next
    End Sub

    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvProveedores.SelectedIndexChanged
        If lvProveedores.SelectedItems.Count = 0 Then Exit Sub

        Dim fila As Integer = lvProveedores.SelectedIndices(0)
        cagarPagos(fila)
    End Sub

    ''' <summary>
    ''' Rebuilds lvPagos from the row's current pagos text, which may already hold the user's
    ''' earlier choices written by actualizarPagos. It also resets the select-all box so that it
    ''' matches a freshly loaded list.
    ''' </summary>
    Private Sub cagarPagos(ByVal fila As Integer)
        lbProveedor.Text = lvProveedores.Items(fila).SubItems(1).Text
        chTodosPagos.Checked = False
        ' Limpiar el ListView de pagos
        lvPagos.Items.Clear()

        ' Obtener los datos del proveedor seleccionado
        If fila >= 0 AndAlso fila < tbsolicitudes.Rows.Count AndAlso Not IsDBNull(tbsolicitudes.Rows(fila)("pagos")) Then
            Dim pagos As String = tbsolicitudes.Rows(fila)("pagos").ToString()
            If Not String.IsNullOrWhiteSpace(pagos) Then
                ' Dividir los pagos por saltos de línea y sus campos por " | "
                Dim pagosArray As String() = pagos.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                For Each pago As String In pagosArray
                    Dim partes As String() = pago.Split(New String() {" | "}, StringSplitOptions.None)
                    ' Columns are: an empty text cell for the checkbox, date, concept (parts 2
                    ' through Length-4 joined back), amount, "x" if already requested, and the
                    ' cont_apuntes id. For "1 | d | A | B | 9.90 | 0 | 42", Length is 7, so the
                    ' concept is parts 2 and 3 ("A | B"), the amount is "9.90", the flag is "0"
                    ' and the id is 42.
                    If partes.Length >= 5 Then
                        Dim item As New ListViewItem("")
                        item.SubItems.Add(partes(1).Trim())
                        item.SubItems.Add(String.Join(" | ", partes, 2, partes.Length - 5).Trim())
                        item.SubItems.Add(partes(partes.Length - 3).Trim())

                        Dim sol As String = If(partes(partes.Length - 2).Trim() = "1", "x", "")
                        item.SubItems.Add(sol)
                        item.SubItems.Add(partes(partes.Length - 1).Trim())


                        ' Usar el primer valor del split para determinar el check
                        item.Checked = (partes(0).Trim() = "1")
                        lvPagos.Items.Add(item)
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub lvListado_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles lvProveedores.ItemChecked
        ' Any attempt to check a supplier with a blank email is undone here, whether it comes from
        ' a click, chTodos or the double-click editor.
        If e.Item.Checked AndAlso String.IsNullOrWhiteSpace(e.Item.SubItems(2).Text.Trim()) Then
            e.Item.Checked = False
        End If
    End Sub


    ''' <summary>
    ''' Each check change writes the whole payment list back for the selected supplier. The packed
    ''' text in tbsolicitudes is therefore always what btnSolicitar reads.
    ''' </summary>
    Private Sub lvPagos_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles lvPagos.ItemChecked
        If lvProveedores.SelectedIndices.Count = 0 Then Exit Sub

        Dim fila As Integer = lvProveedores.SelectedIndices(0)
        actualizarPagos(fila)
    End Sub

    ''' <summary>
    ''' Packs lvPagos back into the same six-field line format that cargarDatos produced. The check
    ''' state goes first as "1" or "0" (held in the variable named idapunte), and the "x" column
    ''' becomes "1" or "0" again, so obtenerPagosSeleccionados and cagarPagos can parse it.
    ''' </summary>
    Private Sub actualizarPagos(ByVal fila As Integer)
        ' Asegurarse de que el índice es válido
        If fila >= 0 AndAlso fila < tbsolicitudes.Rows.Count Then
            ' Crear una lista para almacenar los pagos actualizados
            Dim pagosActualizados As New List(Of String)

            ' Recorrer las filas del ListView de pagos
            For Each item As ListViewItem In lvPagos.Items
                ' Obtener el estado del check
                Dim idapunte As String = If(item.Checked, "1", "0")

                ' Obtener los datos de las columnas visibles
                Dim fecha As String = item.SubItems(1).Text.Trim()
                Dim concepto As String = item.SubItems(2).Text.Trim()
                Dim importe As String = item.SubItems(3).Text.Trim()
                Dim solicitada As String = If(item.SubItems(4).Text.Trim() = "x", "1", "0")
                Dim idapunteColumna As String = item.SubItems(5).Text.Trim()

                ' Formatear el string para la columna pagos
                Dim pagoFormateado As String = idapunte & " | " & fecha & " | " & concepto & " | " & importe & " | " & solicitada & " | " & idapunteColumna

                pagosActualizados.Add(pagoFormateado)
            Next

            ' Unir todos los pagos actualizados en un solo string con saltos de línea
            tbsolicitudes.Rows(fila)("pagos") = String.Join(vbLf, pagosActualizados)
        End If
    End Sub


    Private Sub lvProveedores_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvProveedores.DoubleClick
        If lvProveedores.SelectedItems.Count = 0 Then Exit Sub
        Dim fila As Integer = lvProveedores.SelectedIndices(0)
        Dim id As Integer = lvProveedores.Items(fila).Text

        ' After the supplier editor closes, the email is read again from gast_proveedores. A newly
        ' entered address then makes the supplier sendable and checks it straight away.
        With frmEditarProveedor
            .cargarVias()
            .cargarPaises()
            .lbid.Text = id
            .cargarProveedor()

            ' Element 1 of the comma-separated permission string is converted to Boolean. It both
            ' enables the editing groups and shows the accept button, so without it the dialog is
            ' read-only.
            Dim permiso() = traducirPermiso(RWUSUARIOACTIVO("permisoGastos"), 0).Split(",")
            .gb1.Enabled = permiso(1)
            .gb2.Enabled = permiso(1)
            .gb3.Enabled = permiso(1)
            .btnAceptar.Visible = permiso(1)

            .ShowDialog()

            Dim email As String = consultar("SELECT email FROM gast_proveedores WHERE id=" & id, bdEmpresaServer).Rows(0)(0)
            lvProveedores.Items(fila).SubItems(2).Text = email
            If email <> "" Then
                lvProveedores.Items(fila).Checked = True
            End If
        End With
    End Sub

    Private Sub frmSolicitarFacturasEmail_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub btnSolicitar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSolicitar.Click
        If bgwSolicitar.IsBusy Then Exit Sub
        If MsgBox("¿Enviar solicitudes de facturas por email?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.No Then Exit Sub

        ' For license 18 the sender account comes from a fixed empresas row in
        ' enviarSolicitudFactura, so the current company's email setup is only checked for other
        ' licenses.
        If IDLICENCIA <> 18 Then
            If Not comprobarConfiguracionEmail() Then
                Exit Sub
            End If
        End If

        solicitudesEnviar.Clear()
        ' Index f addresses both the ListView item and the DataTable row, which relies on
        ' cargarDatos adding them in the same order. A supplier is queued only if it is checked,
        ' has an email and has at least one checked payment.
        For f = 0 To lvProveedores.Items.Count - 1
            Dim item As ListViewItem = lvProveedores.Items(f)
            If item.Checked Then
                Dim email As String = item.SubItems(2).Text.Trim()
                If Not String.IsNullOrWhiteSpace(email) Then
                    Dim pagosProveedor As String = tbsolicitudes.Rows(f)("pagos").ToString()
                    ' Building the HTML does not touch the database. solicitadaEmail=1 is set for
                    ' the checked payments only after their email has been sent successfully.
                    Dim idsApuntes As New List(Of Integer)
                    ' idsApuntes is filled as a side effect, with one id per HTML row returned.
                    Dim pagosSeleccionados As String = obtenerPagosSeleccionados(pagosProveedor, idsApuntes)
                    If Not String.IsNullOrWhiteSpace(pagosSeleccionados) Then
                        Dim solicitud As New SolicitudFactura With {
                            .Proveedor = item.SubItems(1).Text.Trim(),
                            .Email = email,
                            .Pagos = pagosSeleccionados,
                            .IdsApuntes = idsApuntes
                        }
                        solicitudesEnviar.Add(solicitud)
                    End If
                End If
            End If
        Next

        If solicitudesEnviar.Count = 0 Then
            MsgBox("No hay solicitudes seleccionadas para enviar.", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If

        ' The progress bar counts requests, not percent. Its maximum is the number of queued
        ' suppliers, and each step advances it by one.
        frmProgreso.pbProceso.Minimum = 0
        frmProgreso.pbProceso.Maximum = solicitudesEnviar.Count
        frmProgreso.pbProceso.Value = 0
        frmProgreso.Show()

        bgwSolicitar.WorkerReportsProgress = True
        bgwSolicitar.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and reads solicitudesEnviar, which the UI thread filled before
    ''' RunWorkerAsync. Payments are flagged only when enviarSolicitudFactura returns True. Any
    ''' exception, including one thrown while flagging after a successful send, is counted as an
    ''' error, and the loop moves on.
    ''' </summary>
    Private Sub bgwSolicitar_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwSolicitar.DoWork
        Dim total As Integer = solicitudesEnviar.Count
        enviadosCorrectos = 0
        enviadosError = 0
        For i = 0 To total - 1
            Dim solicitud As SolicitudFactura = solicitudesEnviar(i)
            Try
                If enviarSolicitudFactura(solicitud) Then
                    marcarPagosSolicitados(solicitud.IdsApuntes)
                    enviadosCorrectos += 1
                Else
                    enviadosError += 1
                End If
            Catch ex As Exception
                enviadosError += 1
            End Try

            ' The percentage is reported but not used. UserState carries the count done: with 3
            ' requests, after the second one the percentage is CInt(2/3*100)=67 and the state is
            ' 2.
            bgwSolicitar.ReportProgress(CInt(((i + 1) / total) * 100), i + 1)
        Next
    End Sub

    Private Sub bgwSolicitar_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwSolicitar.ProgressChanged
        Dim pos As Integer = CInt(e.UserState)

        ' Clamps the value so that setting it can never go past the bar's maximum.
        If pos <= frmProgreso.pbProceso.Maximum Then
            frmProgreso.pbProceso.Value = pos
        End If
    End Sub

    Private Sub bgwSolicitar_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwSolicitar.RunWorkerCompleted
        frmProgreso.Close()

        ' e.Error is set only by an exception that escapes DoWork's per-request Try, for example
        ' one raised by ReportProgress.
        If e.Error IsNot Nothing Then
            MsgBox("Se produjo un error durante el proceso:" & vbCrLf & e.Error.Message, MsgBoxStyle.Critical, "Error")
        Else
            MsgBox("Proceso finalizado." & vbCrLf & vbCrLf &
                   "Enviados correctamente: " & enviadosCorrectos & vbCrLf &
                   "Errores: " & enviadosError, MsgBoxStyle.Information, "Solicitud de facturas")
            ' The form is closed only after a normal finish. After an error it stays open and
            ' keeps the user's selection.
            Me.Dispose()
        End If
    End Sub


    ' Función para obtener los pagos seleccionados en formato HTML
    Private Function obtenerPagosSeleccionados(ByVal pagos As String, ByVal idsApuntes As List(Of Integer)) As String
        If String.IsNullOrWhiteSpace(pagos) Then Return ""
        Dim sb As New System.Text.StringBuilder()
        Dim pagosArray As String() = pagos.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        For Each pago As String In pagosArray
            Dim partes As String() = pago.Split(New String() {" | "}, StringSplitOptions.None)
            If partes.Length >= 4 AndAlso (partes(0).Trim() = "1" OrElse partes(0).Trim().ToLower() = "true") Then
                Dim fecha As String = partes(1).Trim()
                Dim concepto As String = String.Join(" | ", partes, 2, partes.Length - 5).Trim()
                Dim importe As String = partes(partes.Length - 3).Trim()
                idsApuntes.Add(CInt(partes(partes.Length - 1).Trim()))

                ' Date, concept and amount are HTML-encoded here, because the result is pasted
                ' into the email body without further encoding.
                sb.AppendLine("<tr>" &
                          "<td nowrap=""nowrap"">" & WebUtility.HtmlEncode(fecha) & "</td>" &
                          "<td width=""40"">&nbsp;</td>" &
                          "<td>" & WebUtility.HtmlEncode(concepto) & "</td>" &
                          "<td width=""40"">&nbsp;</td>" &
                          "<td nowrap=""nowrap"" align=""right"">" & WebUtility.HtmlEncode(importe) & " €</td>" &
                      "</tr>")
            End If
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Runs one UPDATE per payment. The ids went through CInt, so only digits reach the SQL text.
    ''' </summary>
    Private Sub marcarPagosSolicitados(ByVal idsApuntes As List(Of Integer))
        For Each idapunte As Integer In idsApuntes
            execSql("UPDATE cont_apuntes SET solicitadaEmail=1 WHERE id=" & idapunte, bdEmpresaServer)
        Next
    End Sub

    ''' <summary>
    ''' For license 18, the sender account and a signature (name plus phone when present) come from
    ''' a fixed row in empresas in the common database. Otherwise RWEMPRESA is used and the
    ''' signature is empty. The subject and the NIF always name the current company.
    ''' </summary>
    Private Function enviarSolicitudFactura(ByVal solicitud As SolicitudFactura) As Boolean
        Dim nombreEmpresa As String = (RWEMPRESA("nombre").ToString() & " " & RWEMPRESA("apellido1").ToString() & " " & RWEMPRESA("apellido2").ToString()).Trim()
        Dim cifEmpresa As String = RWEMPRESA("cif").ToString().Trim()

        Dim rwDatosEmpresa As DataRow = RWEMPRESA
        Dim firma As String = ""

        If IDLICENCIA = 18 Then
            rwDatosEmpresa = consultar("SELECT * FROM empresas WHERE id=74", bdComunServer).Rows(0)
            firma = (rwDatosEmpresa("nombre") & " " & rwDatosEmpresa("apellido1") & " " & rwDatosEmpresa("apellido2")).ToString.Trim & " (Asesoria de empresas)"

            If rwDatosEmpresa("telefono") <> "" Then
                firma &= ",  Telefono: " & rwDatosEmpresa("telefono")
            End If
        End If

        Dim asunto As String = "Solicitud de duplicado de facturas - " & nombreEmpresa

        ' solicitud.Pagos is inserted as-is, because obtenerPagosSeleccionados already encoded its
        ' cell text.
        Dim cuerpo As String = "<html>" &
                           "<body style=""font-family:Arial,Helvetica,sans-serif; font-size:14px; color:#222;"">" &
                           "<p>Buenos días,</p>" &
                           "<p>Nos ponemos en contacto con ustedes en nombre de <strong>" & WebUtility.HtmlEncode(nombreEmpresa) &
                           "</strong>, con NIF <strong>" & WebUtility.HtmlEncode(cifEmpresa) & "</strong>.</p>" &
                           "<p>Estamos realizando una revisión de su documentación contable y no disponemos de las facturas correspondientes a los siguientes pagos:</p>" &
                           "<table border=""0"" cellpadding=""4"" cellspacing=""0""><thead><tr><th align=""left"">Fecha</th><th width=""30"">&nbsp;</th><th align=""left"">Concepto</th><th width=""30"">&nbsp;</th><th align=""right"">Importe</th></tr></thead><tbody>" &
                           solicitud.Pagos &
                           "</tbody></table>" &
                           "<p>Les agradeceríamos que nos remitieran un duplicado de dichas facturas respondiendo a este mismo correo.</p>" &
                           "<p>Muchas gracias por su colaboración.</p>" &
                           firma &
                           "<p>Un saludo.</p>" &
                           "</body></html>"

        Return enviarEmail(solicitud.Email, asunto, cuerpo, rwDatosEmpresa)
    End Function

    ''' <summary>
    ''' The sender address, SMTP server, IMAP server, password and SSL flag are all read from the
    ''' given company row, with the recipient passed separately. Any exception becomes False, so a
    ''' failed send is counted rather than stopping the batch.
    ''' </summary>
    Private Function enviarEmail(ByVal email As String, ByVal asunto As String, ByVal cuerpo As String, ByVal rwDatosEmpresa As DataRow) As Boolean
        Try
            Return modEmail.enviar(rwDatosEmpresa("email").ToString(), asunto, email, cuerpo, "", rwDatosEmpresa("emailservidor").ToString(), rwDatosEmpresa("emailservidorImap").ToString(), rwDatosEmpresa("emailclave").ToString(), rwDatosEmpresa("emailSsl"))
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Keeps asking until the email, SMTP server and password are all filled in. After each edit
    ''' the row is reloaded from empresas, so the loop checks the saved values. It returns False
    ''' only if the user declines to configure.
    ''' </summary>
    Private Function comprobarConfiguracionEmail() As Boolean
        Dim rwDatosEmpresa As DataRow = RWEMPRESA
        While String.IsNullOrWhiteSpace(rwDatosEmpresa("email").ToString()) OrElse String.IsNullOrWhiteSpace(rwDatosEmpresa("emailservidor").ToString()) OrElse String.IsNullOrWhiteSpace(rwDatosEmpresa("emailclave").ToString())
            If MsgBox("La empresa " & rwDatosEmpresa("nombre").ToString() & " no tiene configurado correctamente el email." & vbCrLf & vbCrLf & "¿Desea configurarlo ahora?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Aviso") = MsgBoxResult.No Then
                Return False
            End If
            With frmEditarEmpresa
                .cargarVias()
                .cargarPaises()
                .lbid.Text = rwDatosEmpresa("id").ToString()
                .cargardatos()
                .Text = "Modificar Empresa"
                .ShowDialog()
            End With
            rwDatosEmpresa = consultar("SELECT * FROM empresas WHERE id=" & rwDatosEmpresa("id").ToString(), bdComunServer).Rows(0)
        End While
        Return True
    End Function


    Private Sub chTodosPagos_CheckedChanged(sender As Object, e As EventArgs) Handles chTodosPagos.CheckedChanged

    End Sub

    ''' <summary>
    ''' Each assignment raises lvPagos_ItemChecked, so the packed text in tbsolicitudes is rewritten
    ''' once for every payment changed.
    ''' </summary>
    Private Sub chTodosPagos_Click(sender As Object, e As EventArgs) Handles chTodosPagos.Click
        ' Marcar o desmarcar todos los items del ListView lvPagos según el estado del CheckBox
        For i = 0 To lvPagos.Items.Count - 1
            lvPagos.Items(i).Checked = chTodosPagos.Checked
        Next

    End Sub

    Private Sub frmSolicitarFacturasEmail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub


End Class
