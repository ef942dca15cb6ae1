' Imports a bank statement spreadsheet as journal entries. The file comes either from disk or from
' the company's remote mailbox: SFTP lists the mailbox, and HTTP downloads the file to a temp
' path. Excel automation then reads it row by row into lvAsiento, and saved associations for the
' bank subcuenta suggest each row's counterpart. Rows left on a 555 subcuenta are painted red; the
' user fixes them in pnEditarPartida, and a saved text association is applied to the other red
' rows. Accepting posts one balanced two-line asiento per row in a background worker, moves a
' downloaded file out of the mailbox and disposes the form.
Imports System.Data.OleDb
Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports Renci.SshNet
Imports Renci.SshNet.Sftp
Imports _Excel = Microsoft.Office.Interop.Excel
''' <summary>
''' The bank subcuenta (lbIdSubCuentaBanco) must be loaded before importing, because it keys both
''' the saved column layout and the concept associations used for every row.
''' </summary>
Public Class frmEditarExtratoBancoInterprete
    ''' <summary>
    ''' Row of empresa_actividades for the selected activity; it is reloaded by cargarActividades
    ''' and by user changes of txtActividad.
    ''' </summary>
    Friend rwActividad As DataRow
    ''' <summary>
    ''' Mailbox file names whose part before the first underscore equals the statement prefix;
    ''' cargarBuzon loads only the first one.
    ''' </summary>
    Private lstRutas As New ArrayList
    ''' <summary>
    ''' Holds a full file path, not a directory: the temp folder plus god_extrato plus the source
    ''' extension, so each new statement with the same extension reuses that name. Excel and the
    ''' shell open this path.
    ''' </summary>
    Private directorioTemporal As String
    ''' <summary>
    ''' Concept rows of every subcuenta, ordered by prioridad from highest to lowest, loaded when a
    ''' remote statement is fetched.
    ''' </summary>
    Private tbsubcuentas_conceptos As DataTable
    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        ' Only changes made by the user are handled here; cargarActividades sets SelectedValue
        ' itself and loads the row at its end.
        If txtActividad.Focused Then
            Dim idActividad As Integer = txtActividad.SelectedValue
            cargarRwActividad(idActividad)
        End If
    End Sub
    Private Sub cargarRwActividad(idActividad As Integer)
        ' Rows(0) throws if no activity has this id.
        rwActividad = modConexionServer.consultar("SELECT * FROM empresa_actividades WHERE id=" & idActividad & "", modConexionServer.bdComunServer).Rows(0)
    End Sub
    Friend Sub cargarActividades(idActividad As Integer)
        Dim tb As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = tb
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        ' A non-zero id is selected directly; with zero, the first row flagged principal is
        ' chosen, and if none is flagged the binding's default selection stays.
        If idActividad <> 0 Then
            txtActividad.SelectedValue = idActividad
        Else
            For i = 0 To tb.Rows.Count - 1
                If tb.Rows(i).Item("principal") Then
                    txtActividad.SelectedValue = tb.Rows(i).Item("id")
                    Exit For
                End If
            Next
        End If
        ' Loads the row for whatever ended up selected, since the SelectedIndexChanged handler
        ' ignores changes made while the combo lacks focus.
        cargarRwActividad(txtActividad.SelectedValue)
    End Sub
    Friend Sub cargarBuzon()
        ' Select Case True takes the first permission that is True: local means a manual file
        ' picker, remote means reading the mailbox; with neither, nothing changes.
        Select Case True
            Case modLicencia.PERMISO_CONEXION_LOCAL
                btnAbrirExtracto.Visible = False
                btnBuscarExtrato.Visible = True
                btnBuscarExtrato.Left = btnAbrirExtracto.Left
            Case modLicencia.PERMISO_CONEXION_REMOTA
                ' Licence id 13 gets the manual picker even under remote permission and never
                ' touches the mailbox.
                If modLicencia.IDLICENCIA = 13 Then
                    btnAbrirExtracto.Visible = False
                    btnBuscarExtrato.Visible = True
                    btnBuscarExtrato.Left = btnAbrirExtracto.Left
                    Exit Sub
                End If

                ' Server, user and password for SFTP come from the first row of the control table.
                Dim rw As DataRow = modConexionApp.consultar("SELECT * FROM control").Rows(0)
                Dim servidor As String = rw.Item("servidor")
                Dim usuarioServidor As String = rw.Item("usuarioservidor")
                ' Path relative to the SFTP login; cargarRuta rebuilds the same emp_<id>/buzon
                ' layout under the web service URL for the download.
                Dim directorioBuzon As String = "httpdocs/archivo/emp_" & modComunes.IDEMPRESAACTIVA & "/buzon"
                ' When the stored user is usuario_a, the connection is made as usuario_b instead.
                If usuarioServidor = "usuario_a" Then
                    usuarioServidor = "usuario_b"
                End If
                Dim contraseniaServidor As String = rw.Item("contrasenaservidor")
                Dim prefijoArchivo As String = "Extratobanco"
                ' Using disposes the client even if connecting or listing throws; the exception
                ' still propagates to the caller.
                Using sftp As New SftpClient(servidor, 22, usuarioServidor, contraseniaServidor)
                sftp.Connect()
                Dim i As Integer = 0
                For Each file As SftpFile In sftp.ListDirectory(directorioBuzon)
                    ' ListDirectory also returns the . and .. entries, which are skipped.
                    If Not file.Name = "." And Not file.Name = ".." Then
                        ' Only the part before the first underscore is compared: a name like
                        ' Extratobanco_3_x.xlsx yields Extratobanco and is kept.
                        If (file.Name.Split("_")(0) = prefijoArchivo) Then
                            lstRutas.Add(file.Name)
                            i = i + 1
                        End If
                    End If
                Next
                sftp.Disconnect()
                End Using
                ' When no file matched, lstRutas(0) throws and nothing is downloaded.
                lbRuta.Text = lstRutas(0)
                cargarRuta()
        End Select
    End Sub

    ''' <summary>
    ''' URL the current statement was downloaded from. Only cargarRuta sets it; btnBuscarExtrato
    ''' uses a local variable of the same name, so for disk files it stays Nothing and the server
    ''' move or delete is skipped.
    ''' </summary>
    Dim rutaOrigen As String
    Private Sub cargarRuta()
        Dim nombreDocumento As String = lbRuta.Text
        Dim extension As String = Path.GetExtension(nombreDocumento)
        ' Keeps the original extension so Excel and the shell recognise the file type.
        directorioTemporal = My.Computer.FileSystem.SpecialDirectories.Temp & "\god_extrato" & extension
        Dim webClient As New WebClient()
        rutaOrigen = RWCONTROL("webservice") & "/archivo/emp_" & modComunes.IDEMPRESAACTIVA & "/buzon/" & nombreDocumento
        Try
            webClient.DownloadFile(rutaOrigen, directorioTemporal)
        Catch ex As Exception
            ' A failed download removes any file at the temp path and only warns; the import later
            ' fails to open the missing file and reports it through its own Catch.
            If File.Exists(directorioTemporal) Then File.Delete(directorioTemporal)
            MsgBox("No se pudo descargar el extracto: " & ex.Message, MsgBoxStyle.Critical, "Aviso")
        End Try

        webClient.Dispose()
        tbsubcuentas_conceptos = modConexionServer.consultar("SELECT * FROM cont_subcuentas_conceptos ORDER BY prioridad DESC", bdEmpresaServer)
    End Sub
    Private Sub txtSubCuentaBanco_LostFocus(sender As Object, e As EventArgs) Handles txtSubCuentaBanco.LostFocus
        ' Normalises the typed account with formatoCuentaContable and looks it up. An unknown
        ' account can be created in frmEditarSubCuenta and is then reloaded; declining clears the
        ' box and keeps focus there.
        If Not txtSubCuentaBanco.Text = "" Then
            txtSubCuentaBanco.Text = formatoCuentaContable(txtSubCuentaBanco.Text)
            cargarSubCuentaBanco()
            If txtDescripcionCuentaBanco.Text = "" Then
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = vbYes Then
                    With frmEditarSubCuenta
                        .txtSubCuenta.Text = txtSubCuentaBanco.Text
                        .ShowDialog()
                    End With
                    cargarSubCuentaBanco()
                Else
                    txtSubCuentaBanco.Text = ""
                    txtSubCuentaBanco.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub cargarSubCuentaBanco()
        ' Formats again, so callers may pass unformatted text.
        Dim subCuenta = formatoCuentaContable(txtSubCuentaBanco.Text)
        Dim tb As DataTable = modConexionServer.consultar("SELECT * FROM cont_subcuentas WHERE subcuenta='" & textoSql(subCuenta) & "'", modConexionServer.bdEmpresaServer)
        If tb.Rows.Count > 0 Then
            ' A match fills the id and name and loads the saved column layout; no match clears
            ' them and empties the grid.
            lbIdSubCuentaBanco.Text = tb.Rows(0).Item("id")
            txtDescripcionCuentaBanco.Text = tb.Rows(0).Item("concepto")
            cargarConfiguracion()
        Else
            lbIdSubCuentaBanco.Text = ""
            txtDescripcionCuentaBanco.Text = ""
            limpiar()
        End If
    End Sub
    Private Sub txtSubCuentaBanco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSubCuentaBanco.KeyPress
        ' Enter (13) formats and looks up without waiting for focus loss; Handled stops the key's
        ' default handling.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(13) Then

            If Not txtSubCuentaBanco.Text = "" Then
                txtSubCuentaBanco.Text = formatoCuentaContable(txtSubCuentaBanco.Text)
                cargarSubCuentaBanco()
            End If
            e.Handled = True
        End If
        ' Lets through only digits, the dot and backspace; any other key, including the Enter
        ' handled above, is blanked so nothing is inserted.
        If InStr(1, "0123456789.", e.KeyChar) = 0 AndAlso e.KeyChar <> Microsoft.VisualBasic.ChrW(Keys.Back) Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtSubCuentaBanco_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSubCuentaBanco.KeyDown
        Select Case e.KeyCode
            ' F4 clears the box and opens the search list, using the old text as a filter hint.
            Case Keys.F4
                Dim subcuentaBuscada As String = txtSubCuentaBanco.Text
                txtSubCuentaBanco.Text = ""
                buscarSubCuentaBanco(subcuentaBuscada)
        End Select
    End Sub

    ''' <summary>
    ''' Opens frmListadoSubCuentas modally. txtSubCuentaBanco is cleared by every caller beforehand,
    ''' so a non-empty value after the dialog means an account was filled in while it was open.
    ''' </summary>
    Private Sub buscarSubCuentaBanco(subCuenta As String)
        Dim frmSubC As New frmListadoSubCuentas
        With frmSubC
            .lbdestino.Text = "extratobanco_subcuenta"
            ' The list opens on the current year's exercise.
            .udEjercicio.Value = CInt(Format(Date.Now, "yyyy"))
            .txtTipoBusqueda.Text = "contenido"
            .cargarActividades(True)
            .txtActividad.SelectedValue = 0
            .strCuenta = ""
            If Not subCuenta = "" Then
                .opCuenta.Checked = True
                ' Only the first three characters are used as the search text, e.g. 5720001
                ' becomes 572.
                If subCuenta.Length >= 3 Then
                    .txtbusca.Text = subCuenta.Substring(0, 3)
                Else
                    .txtbusca.Text = subCuenta
                End If
            End If
            .cargarListado()

            ' Owned, so the list stays above this form and is centred on it.
            Me.AddOwnedForm(frmSubC)
            .StartPosition = FormStartPosition.CenterParent
            .ShowDialog()
        End With

        If Not txtSubCuentaBanco.Text = "" Then
            txtSubCuentaBanco.Text = formatoCuentaContable(txtSubCuentaBanco.Text)
            cargarSubCuentaBanco()

            ' Unlike the LostFocus path, declining creation here leaves the typed account in the
            ' box.
            If txtDescripcionCuentaBanco.Text = "" Then
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = vbYes Then
                    With frmEditarSubCuenta
                        .txtSubCuenta.Text = txtSubCuentaBanco.Text
                        .ShowDialog()
                    End With
                    cargarSubCuentaBanco()
                End If
            End If

        End If
    End Sub
    Private Sub btnBuscarCuentaBanco_Click(sender As Object, e As EventArgs) Handles btnBuscarCuentaBanco.Click
        Dim subcuentaBuscada As String = txtSubCuentaBanco.Text
        txtSubCuentaBanco.Text = ""
        buscarSubCuentaBanco(subcuentaBuscada)
    End Sub
    Friend Sub cargarConfiguracion()
        If Not lbIdSubCuentaBanco.Text = "" Then
            ' Uses the first saved layout row for this bank subcuenta: the starting row number
            ' plus column letters for date, concept and amount.
            Dim tb As DataTable = modConexionServer.consultar("SELECT * FROM cont_importar_bancos WHERE idsubcuenta=" & lbIdSubCuentaBanco.Text & "", modConexionServer.bdEmpresaServer)
            If tb.Rows.Count > 0 Then
                txtFilaBanco.Text = tb.Rows(0).Item("fila")

                txtColFechaBanco.Text = tb.Rows(0).Item("fecha")
                txtColConceptoBanco.Text = tb.Rows(0).Item("concepto")
                txtColImporteBanco.Text = tb.Rows(0).Item("importe")

            Else
                ' With no saved layout only the grid is cleared; the layout boxes keep their
                ' previous values.
                limpiar()
            End If
        End If
    End Sub

    Private Sub guardarConfiguracion()
        ' Update-or-insert keyed on idsubcuenta: an existing row is updated by its id, otherwise a
        ' new one is inserted.
        Dim tb As DataTable = modConexionServer.consultar("SELECT * FROM cont_importar_bancos WHERE idsubcuenta=" & lbIdSubCuentaBanco.Text & " ", modConexionServer.bdEmpresaServer)
        If tb.Rows.Count > 0 Then
            ' Val reads the leading number of fila, so 5a is stored as 5 and non-numeric text as
            ' 0.
            modConexionServer.execSql("UPDATE cont_importar_bancos SET " & _
                                    " idsubcuenta=" & lbIdSubCuentaBanco.Text & "," & _
                                    " fila=" & CInt(Val(txtFilaBanco.Text)) & "," & _
                                    " fecha= '" & textoSql(txtColFechaBanco.Text) & "'," & _
                                    " concepto='" & textoSql(txtColConceptoBanco.Text) & "'," & _
                                    " importe='" & textoSql(txtColImporteBanco.Text) & "'" & _
                                    " WHERE id=" & tb.Rows(0).Item("id") & "", modConexionServer.bdEmpresaServer)
        Else
            modConexionServer.execSql("INSERT INTO cont_importar_bancos (idsubcuenta, " & _
                                    " fila, fecha, concepto, importe) " & _
                                    "VALUES (" & lbIdSubCuentaBanco.Text & ", " & _
                                        CInt(Val(txtFilaBanco.Text)) & ", " & _
                                        "'" & textoSql(txtColFechaBanco.Text) & "', " & _
                                        "'" & textoSql(txtColConceptoBanco.Text) & "', " & _
                                        "'" & textoSql(txtColImporteBanco.Text) & "'" & _
                                        ")", modConexionServer.bdEmpresaServer)
        End If

    End Sub
    Private Sub limpiar()
        lvAsiento.Items.Clear()
    End Sub

    Private Function textoSql(valor As String) As String
        ' Nothing is returned unchanged; otherwise single quotes are doubled so the text can sit
        ' inside a SQL literal, e.g. l'agence becomes l''agence.
        If valor Is Nothing Then
            Return valor
        End If
        Return valor.Replace("'", "''")
    End Function

    Private Function buscarContrapartidaImportacionBanco(ByVal idSubcuentaBanco As Integer, ByVal concepto As String) As DataRow
        ' 555 is the fallback counterpart used when no association matches.
        Dim subcuenta As String = "555"
        concepto = concepto.ToUpper
        ' Loads every association saved for this bank subcuenta; there is no ORDER BY, so when
        ' several match, the first row the database returns decides.
        Dim tb As DataTable = modConexionServer.consultar("SELECT cont_importar_bancos_conceptos.concepto, cont_subcuentas.subcuenta FROM cont_importar_bancos_conceptos JOIN cont_subcuentas ON cont_importar_bancos_conceptos.idsubcuenta=cont_subcuentas.id WHERE idsubcuentaBanco=" & idSubcuentaBanco & "", modConexionServer.bdEmpresaServer)
        For i = 0 To tb.Rows.Count - 1
            Dim strConcepto = tb.Rows(i).Item("concepto").ToString.ToUpper
            ' Match is a case-insensitive substring test: the association LUZ matches the concept
            ' RECIBO LUZ ABRIL.
            If concepto.Contains(strConcepto) Then
                subcuenta = tb.Rows(i).Item("subcuenta")
                Exit For
            End If
        Next
        ' Normalised like typed accounts so it compares equal to cont_subcuentas.subcuenta.
        subcuenta = formatoCuentaContable(subcuenta)
        Dim tb1 As DataTable = modConexionServer.consultar("SELECT * FROM cont_subcuentas WHERE subcuenta='" & textoSql(subcuenta) & "'", modConexionServer.bdEmpresaServer)
        If tb1.Rows.Count > 0 Then
            Return tb1.Rows(0)
        Else
            ' This prompt can appear once per statement row in the middle of an import.
            If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = vbYes Then
                With frmEditarSubCuenta
                    .txtSubCuenta.Text = subcuenta
                    .ShowDialog()
                End With

                ' If the creation dialog closes without saving the account, Rows(0) throws, and
                ' the import's Catch stops the load.
                Return modConexionServer.consultar("SELECT * FROM cont_subcuentas WHERE subcuenta='" & textoSql(subcuenta) & "'", modConexionServer.bdEmpresaServer).Rows(0)
            Else
                ' Nothing tells the caller to skip this statement row.
                Return Nothing
            End If

        End If
    End Function
    Private Sub frmEditarExtratoBancoInterprete_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Every close, including the user's, goes through cerrar, which may clear the mailbox
        ' notification and disposes the form.
        cerrar()
    End Sub
    Private Sub txtCuenta_LostFocus(sender As Object, e As EventArgs) Handles txtSubcuenta.LostFocus
        ' Same flow as the bank account box, for the counterpart subcuenta of the row being
        ' edited; it does not load a layout.
        If Not txtSubcuenta.Text = "" Then
            txtSubcuenta.Text = formatoCuentaContable(txtSubcuenta.Text)

            cargarSubCuenta()
            If txtDescripcionCuenta.Text = "" Then
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = vbYes Then
                    With frmEditarSubCuenta
                        .txtSubCuenta.Text = txtSubcuenta.Text
                        .ShowDialog()
                    End With
                    cargarSubCuenta()
                Else
                    txtSubcuenta.Text = ""
                    txtSubcuenta.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills lbIdSubCuenta and the description, which gravar later copies into the row; on no match
    ''' both are cleared.
    ''' </summary>
    Private Sub cargarSubCuenta()
        Dim subCuenta = formatoCuentaContable(txtSubcuenta.Text)
        Dim tb As DataTable = modConexionServer.consultar("SELECT * FROM cont_subcuentas WHERE subcuenta='" & textoSql(subCuenta) & "'", modConexionServer.bdEmpresaServer)
        If tb.Rows.Count > 0 Then
            lbIdSubCuenta.Text = tb.Rows(0).Item("id")
            txtDescripcionCuenta.Text = tb.Rows(0).Item("concepto")
        Else
            lbIdSubCuenta.Text = ""
            txtDescripcionCuenta.Text = ""
        End If
    End Sub


    Private Sub txtCuenta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSubcuenta.KeyPress
        ' Enter looks the account up at once; the filter below keeps the box to digits, dots and
        ' backspace.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(13) Then

            If Not txtSubcuenta.Text = "" Then
                txtSubcuenta.Text = formatoCuentaContable(txtSubcuenta.Text)
                cargarSubCuenta()

            End If
            e.Handled = True
        End If
        If InStr(1, "0123456789.", e.KeyChar) = 0 AndAlso e.KeyChar <> Microsoft.VisualBasic.ChrW(Keys.Back) Then
            e.KeyChar = ""
        End If
    End Sub
    Private Sub txtDebe_TextChanged(sender As Object, e As EventArgs) Handles txtDebe.TextChanged
        ' Debe and haber are mutually exclusive: typing into one empties the other. Clearing a box
        ' to empty does not touch the other box.
        If Not txtDebe.Text = "" Then
            txtHaber.Text = ""
        End If
    End Sub
    Private Sub txtHaber_TextChanged(sender As Object, e As EventArgs) Handles txtHaber.TextChanged
        If Not txtHaber.Text = "" Then
            txtDebe.Text = ""
        End If
    End Sub
    Private Sub txtDebe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDebe.KeyPress
        ' A typed dot is swallowed and replaced by a comma through SendKeys, so keypad decimals
        ' arrive as the comma decimal separator.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' Allows digits, separators, minus and backspace; anything else is blanked.
        If InStr(1, "0123456789.,-" & Microsoft.VisualBasic.ChrW(Keys.Back), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtHaber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtHaber.KeyPress
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Microsoft.VisualBasic.ChrW(Keys.Back), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub
    ''' <summary>
    ''' Loads the selected row into the edit panel and disables the list until the edit is accepted
    ''' or cancelled. Row layout: subitem 0 empty, 1 date, 2 subcuenta id, 3 "(account) name", 4
    ''' concept, 5 debe, 6 haber.
    ''' </summary>
    Friend Sub modificarApunte()

        If lvAsiento.SelectedItems.Count <> 0 Then
            pnEditarPartida.Top = 0
            pnEditarPartida.Visible = True
            lvAsiento.Enabled = False
            Dim fila As Integer = lvAsiento.SelectedIndices(0)
            txtFecha.Text = lvAsiento.Items(fila).SubItems(1).Text
            ' Subitem 2 text is converted implicitly to Integer; Rows(0) throws if that id no
            ' longer exists.
            Dim idSc As Integer = lvAsiento.Items(fila).SubItems(2).Text
            Dim rw As DataRow = modConexionServer.consultar("SELECT * FROM cont_subcuentas WHERE id=" & idSc & "", modConexionServer.bdEmpresaServer).Rows(0)
            lbIdSubCuenta.Text = idSc
            txtSubcuenta.Text = rw("subcuenta")
            txtDescripcionCuenta.Text = rw("concepto")
            txtConcepto.Text = lvAsiento.Items(fila).SubItems(4).Text
            If lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(5).Text <> "" Then
                ' FormatNumber reformats the stored amount in the current culture.
                txtDebe.Text = FormatNumber(lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(5).Text)
            End If
            If lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(6).Text <> "" Then
                txtHaber.Text = FormatNumber(lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(6).Text)
            End If

        End If

    End Sub


    Private Sub lvAsiento_DoubleClick(sender As Object, e As EventArgs) Handles lvAsiento.DoubleClick
        modificarApunte()
    End Sub

    Private Sub btnModificarPartida_Click(sender As Object, e As EventArgs) Handles btnModificarPartida.Click
        modificarApunte()
    End Sub

    ''' <summary>
    ''' Cancelling restores the list without writing anything back to the row.
    ''' </summary>
    Private Sub btnCancelarPartida_Click(sender As Object, e As EventArgs) Handles btnCancelarPartida.Click
        lvAsiento.Enabled = True
        pnEditarPartida.Visible = False
        limpiarPartida()
    End Sub
    Private Sub limpiarPartida()
        txtFecha.Text = ""
        lbIdSubCuenta.Text = ""
        txtSubcuenta.Text = ""
        txtDescripcionCuenta.Text = ""
        txtConcepto.Text = ""
        txtDebe.Text = ""
        txtHaber.Text = ""
        ' Also drops a pending association, so it is not applied on the next accept.
        lbasociacion.Text = ""
    End Sub

    Private Sub btnAceptarPartida_Click(sender As Object, e As EventArgs) Handles btnAceptarPartida.Click
        gravar()
    End Sub

    ''' <summary>
    ''' Writes the panel back into the selected row. The list is disabled while the panel is open,
    ''' so the selection taken by modificarApunte is still in place.
    ''' </summary>
    Private Sub gravar()
        If Not txtSubcuenta.Text = "" Then
            ' SelectedIndices(0) throws when no row is selected.
            Dim fila As Integer = lvAsiento.SelectedIndices(0)
            lvAsiento.Items(fila).SubItems(1).Text = txtFecha.Text
            lvAsiento.Items(fila).SubItems(2).Text = lbIdSubCuenta.Text
            lvAsiento.Items(fila).SubItems(3).Text = "(" & txtSubcuenta.Text & ") " & txtDescripcionCuenta.Text
            lvAsiento.Items(fila).SubItems(4).Text = txtConcepto.Text
            lvAsiento.Items(fila).SubItems(5).Text = txtDebe.Text
            lvAsiento.Items(fila).SubItems(6).Text = txtHaber.Text

            ' Row colour follows the account: a 555 account keeps the row red (unidentified), any
            ' other turns it white. The account needs at least three characters.
            If txtSubcuenta.Text.Substring(0, 3) = "555" Then
                lvAsiento.Items(fila).BackColor = Color.Red
                lvAsiento.Items(fila).ForeColor = Color.White
            Else
                lvAsiento.Items(fila).BackColor = Color.White
                lvAsiento.Items(fila).ForeColor = Color.Black
            End If

            pnEditarPartida.Visible = False
            ' lbasociacion is filled by seleccionarCoincidencias or by the manual selection
            ' handlers.
            If Not lbasociacion.Text = "" Then
                With frmProgreso
                    .Show()
                    .pbProceso.Maximum = lvAsiento.Items.Count
                End With

                lvAsiento.Visible = False
                ' DoWork hands its loop to the UI thread through Invoke, so the loop only runs
                ' after gravar returns. The association insert below therefore happens first, and
                ' clearing the panel waits for RunWorkerCompleted, because the loop reads those
                ' fields.
                bgwIncentificarPartidas.RunWorkerAsync()

                ' The pair of bank subcuenta and text is inserted only if not already saved, so
                ' repeated accepts add no duplicates; the new association points at lbIdSubCuenta.
                Dim tb = modConexionServer.consultar("SELECT * FROM cont_importar_bancos_conceptos WHERE idsubcuentaBanco=" & lbIdSubCuentaBanco.Text & " And concepto='" & textoSql(lbasociacion.Text) & "'", modConexionServer.bdEmpresaServer)
                If tb.Rows.Count = 0 Then
                    modConexionServer.execSql("INSERT INTO cont_importar_bancos_conceptos (idsubcuentaBanco, concepto, idsubcuenta) VALUES (" & lbIdSubCuentaBanco.Text & ", '" & textoSql(lbasociacion.Text) & "', " & lbIdSubCuenta.Text & ")", modConexionServer.bdEmpresaServer)
                End If
            Else
                limpiarPartida()
            End If


            lvAsiento.Enabled = True
            ' Counts right away; when a sweep was started, RunWorkerCompleted counts again after
            ' it has changed rows.
            calcularIdentificados()
            lvAsiento.Focus()
        End If

    End Sub


    Private Sub bgwIncentificarPartidas_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwIncentificarPartidas.DoWork
        ' The whole loop runs on the UI thread because it reads and writes ListView items and text
        ' boxes; the worker thread only waits for it.
        Me.Invoke(New MethodInvoker(Sub()
        Dim conceptoAsociado As String = lbasociacion.Text

        For i = 0 To lvAsiento.Items.Count - 1
            ' Only red rows whose concept contains the association text (case-sensitive) receive
            ' the subcuenta just chosen and turn white.
            If lvAsiento.Items(i).BackColor = Color.Red AndAlso lvAsiento.Items(i).SubItems(4).Text.Contains(conceptoAsociado) Then
                lvAsiento.Items(i).SubItems(2).Text = lbIdSubCuenta.Text
                lvAsiento.Items(i).SubItems(3).Text = "(" & txtSubcuenta.Text & ") " & txtDescripcionCuenta.Text
                lvAsiento.Items(i).BackColor = Color.White
                lvAsiento.Items(i).ForeColor = Color.Black
            End If
            ' The row index is passed in the percentage slot; the progress bar's maximum was set
            ' to the row count.
            bgwIncentificarPartidas.ReportProgress(i)
        Next
                                    End Sub))
    End Sub


    Private Sub bgwIncentificarPartidas_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwIncentificarPartidas.ProgressChanged
        ' ProgressPercentage carries a row counter here, not a percentage.
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    Private Sub bgwIncentificarPartidas_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwIncentificarPartidas.RunWorkerCompleted
        ' Panel fields are cleared only now, because the sweep read them.
        limpiarPartida()
        lvAsiento.Visible = True
        calcularIdentificados()
        frmProgreso.Close()
    End Sub

    Private Sub btnBuscarPartida_Click(sender As Object, e As EventArgs) Handles btnBuscarPartida.Click
        Dim subcuentaBuscada As String = txtSubcuenta.Text
        txtSubcuenta.Text = ""
        buscarSubCuenta(subcuentaBuscada)
    End Sub

    ''' <summary>
    ''' Same flow as buscarSubCuentaBanco, but the exercise year comes from the row's date, and
    ''' CDate throws if txtFecha does not hold a date. A found account triggers
    ''' seleccionarCoincidencias.
    ''' </summary>
    Private Sub buscarSubCuenta(subCuenta As String)
        Dim frmSubC As New frmListadoSubCuentas
        With frmSubC
            .lbdestino.Text = "extratobanco_subcuenta_partida"
            .udEjercicio.Value = CInt(Format(CDate(txtFecha.Text), "yyyy"))
            .txtTipoBusqueda.Text = "contenido"
            .cargarActividades(True)
            .txtActividad.SelectedValue = 0
            .strCuenta = ""
            If Not subCuenta = "" Then
                .opCuenta.Checked = True
                If subCuenta.Length >= 3 Then
                    .txtbusca.Text = subCuenta.Substring(0, 3)
                Else
                    .txtbusca.Text = subCuenta
                End If
            End If
            .cargarListado()

            Me.AddOwnedForm(frmSubC)
            .StartPosition = FormStartPosition.CenterParent
            .ShowDialog()
        End With
        If Not txtSubcuenta.Text = "" Then
            txtSubcuenta.Text = formatoCuentaContable(txtSubcuenta.Text)
            cargarSubCuenta()
            If txtDescripcionCuenta.Text = "" Then
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = vbYes Then
                    With frmEditarSubCuenta
                        .txtSubCuenta.Text = txtSubcuenta.Text
                        .ShowDialog()
                    End With
                    cargarSubCuenta()
                End If
            Else
                seleccionarCoincidencias()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Suggests an association by finding words shared between the account name and the concept.
    ''' Accounts starting with 572 or 555 are excluded.
    ''' </summary>
    Private Sub seleccionarCoincidencias()
        If txtSubcuenta.Text <> "" Then
            If Not txtSubcuenta.Text.Substring(0, 3) = "572" AndAlso Not txtSubcuenta.Text.Substring(0, 3) = "555" Then
                Dim cuenta As String = txtDescripcionCuenta.Text.ToUpper()
                Dim concepto As String = txtConcepto.Text.ToUpper()
                Dim stopWords = {" "c, ","c, "."c, ";"c, "-"c, "/"c}
                ' Both texts are uppercased and split on space, comma, dot, semicolon, hyphen and
                ' slash.
                Dim arrayCuenta = cuenta.Split(stopWords, StringSplitOptions.RemoveEmptyEntries)
                Dim arrayConcepto = concepto.Split(stopWords, StringSplitOptions.RemoveEmptyEntries)
                ' Intersect keeps the account name's word order and drops duplicates.
                Dim palabrasComunes = arrayCuenta.Intersect(arrayConcepto)
                Dim cadenaComun As String = String.Join(" ", palabrasComunes)

                ' Verifica si la cadena común tiene al menos 2 palabras
                Dim numPalabrasComun As Integer = cadenaComun.Split({" "c}, StringSplitOptions.RemoveEmptyEntries).Length
                ' With fewer than two shared words nothing is suggested; focus just moves to the
                ' concept.
                If numPalabrasComun < 2 Then
                    Me.txtConcepto.Focus()
                    Exit Sub
                End If

                ' Resaltar la cadena común si tiene al menos 2 palabras
                Dim startIndex As Integer = concepto.IndexOf(cadenaComun)
                ' The joined words must appear contiguously in the concept. Account TELEFONO MOVIL
                ' EMPRESA and concept CARGO TELEFONO MOVIL 123 share TELEFONO MOVIL at index 6,
                ' which is selected. Shared words separated by other words give -1, and nothing is
                ' selected.
                If startIndex <> -1 AndAlso Not String.IsNullOrEmpty(cadenaComun) Then
                    txtConcepto.Select(startIndex, cadenaComun.Length)
                    Me.txtConcepto.Focus()
                    ' The selected text becomes the pending association that gravar saves and
                    ' applies.
                    lbasociacion.Text = txtConcepto.SelectedText
                End If

            End If
        End If
    End Sub

    Private Sub txtSubcuenta_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSubcuenta.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                ' F4 clears the box and opens the list, using the old text as a filter hint.
                Dim subcuentaBuscada As String = txtSubcuenta.Text
                txtSubcuenta.Text = ""
                buscarSubCuenta(subcuentaBuscada)
        End Select
    End Sub
    Private Sub txtConcepto_GotFocus(sender As Object, e As EventArgs) Handles txtConcepto.GotFocus
        ' Runs only when the concept is empty and an account is loaded. It loads that account's
        ' saved concepts in ascending prioridad into autocomplete and prefills the first.
        If txtConcepto.Text = "" And Not lbIdSubCuenta.Text = "" Then
            txtConcepto.AutoCompleteCustomSource.Clear()
            Dim tb As DataTable = modConexionServer.consultar("SELECT * FROM cont_subcuentas_conceptos WHERE idsubcuenta = " & lbIdSubCuenta.Text & " ORDER BY prioridad", modConexionServer.bdEmpresaServer)
            For Each rw In tb.Rows
                txtConcepto.AutoCompleteCustomSource.Add(rw("concepto"))
            Next
            If tb.Rows.Count <> 0 Then
                txtConcepto.Text = tb.Rows(0).Item("concepto")
            End If
        End If
    End Sub
    Private Sub txtConcepto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtConcepto.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter in the concept accepts the row, the same as btnAceptarPartida.
                gravar()
        End Select
    End Sub

    Private Sub AsociarSeleccionASubcuentaSeleccionadaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AsociarSeleccionASubcuentaSeleccionadaToolStripMenuItem.Click
        AsociarSeleccionASubcuentaSeleccionada()
    End Sub
    ''' <summary>
    ''' Manual association: the current selection in the concept becomes lbasociacion, with the same
    ''' 572/555 exclusion. An empty selection sets it to empty, which gravar treats as no
    ''' association.
    ''' </summary>
    Private Sub AsociarSeleccionASubcuentaSeleccionada()

        If txtSubcuenta.Text <> "" Then
            If Not txtSubcuenta.Text.Substring(0, 3) = "572" AndAlso Not txtSubcuenta.Text.Substring(0, 3) = "555" Then

                lbasociacion.Text = txtConcepto.SelectedText

            End If
        End If
    End Sub

    ' Convierte letra(s) de Excel (A, B, ..., Z, AA, AB, ...) a número de columna (1-based)
    Private Function ColLetterToNumber(ByVal col As String) As Integer
        ' Base-26 with letters worth 1 to 26: AB gives 1*26+2 = 28. An empty string gives 0.
        Dim result As Integer = 0
        For i As Integer = 0 To col.Length - 1
            Dim c As Char = UCase(col(i))
            result = result * 26 + (Asc(c) - Asc("A"c) + 1)
        Next
        Return result
    End Function

    ''' <summary>
    ''' Nothing happens until all four layout boxes and the bank subcuenta are filled.
    ''' </summary>
    Private Sub btnCargarExtrato_Click(sender As Object, e As EventArgs) Handles btnCargarExtrato.Click
        ' Comprobaciones básicas antes de procesar
        If txtFilaBanco.Text = "" OrElse txtColFechaBanco.Text = "" OrElse txtColConceptoBanco.Text = "" OrElse txtColImporteBanco.Text = "" Then Return
        If lbIdSubCuentaBanco.Text = "" Then Return

        ' Saves the layout first, so it persists even if the import then fails.
        frmProgreso.Show()

        ' Guardar configuración antes de empezar
        guardarConfiguracion()

        ' Desactivar controles de UI mientras carga
        btnCargarExtrato.Enabled = False
        ' Disabling these and hiding accept and modify stops edits and posting while rows are
        ' still being added.
        pn1.Enabled = False
        gb1.Enabled = False
        gb2.Enabled = False
        btnModificarPartida.Visible = False
        btnAceptar.Visible = False

        ' Variables para limpieza en Finally
        Dim xlApp As _Excel.Application = Nothing
        Dim xlWorkbook As _Excel.Workbook = Nothing
        Dim xlSheet As _Excel.Worksheet = Nothing

        ' Evitar repintados mientras añadimos filas
        lvAsiento.BeginUpdate()

        ' The file is read with Excel automation. A failure at any point ends the import, keeps
        ' the rows already added and still releases Excel in Finally.
        Try
            ' Crear y configurar la instancia de Excel
            xlApp = CrearExcel()
            ' No screen updates, alerts or window, so the hidden instance cannot stop on a prompt.
            xlApp.ScreenUpdating = False
            xlApp.DisplayAlerts = False
            xlApp.Visible = False

            ' Abrir workbook (readonly = True)
            xlWorkbook = xlApp.Workbooks.Open(directorioTemporal, ReadOnly:=True)
            ' Only the first worksheet is read.
            xlSheet = DirectCast(xlWorkbook.Worksheets(1), _Excel.Worksheet)

            ' Leer configuración (filas / columnas) guardadas
            Dim fila As Integer = CInt(txtFilaBanco.Text)
            Dim strColFecha As String = txtColFechaBanco.Text.Trim()
            Dim strColConcepto As String = txtColConceptoBanco.Text.Trim()
            Dim strColImporte As String = txtColImporteBanco.Text.Trim()

            ' Column letters become 1-based indexes, e.g. C gives 3. A non-numeric start row makes
            ' the CInt above throw into the Catch.
            Dim colFecha As Integer = ColLetterToNumber(strColFecha)
            Dim colConcepto As Integer = ColLetterToNumber(strColConcepto)
            Dim colImporte As Integer = ColLetterToNumber(strColImporte)

            ' Calcular última fila con datos en la columna de fecha
            Dim lastRow As Integer = CType(xlSheet.Cells(xlSheet.Rows.Count, colFecha), _Excel.Range).End(_Excel.XlDirection.xlUp).Row
            ' The last row is found by going up from the sheet's bottom cell in the date column.
            ' An empty column is clamped to the start row, so the loop runs once. Start 5 with
            ' data to row 40 gives 36 rows.
            If lastRow < fila Then lastRow = fila

            Dim totalFilas As Integer = lastRow - fila + 1
            Dim idSubcuentaBanco As String = lbIdSubCuentaBanco.Text

            ' Preparar ProgressBar con el total real
            frmProgreso.pbProceso.Maximum = totalFilas

            ' Contador local para report de progreso
            Dim contadorProgreso As Integer = 0

            ' Recorrer filas y leer directamente desde Excel
            For r As Integer = fila To lastRow
                ' Counts every row visited, including skipped ones, so the bar reaches its
                ' maximum.
                contadorProgreso += 1
                ' Leer fecha (puede ser numérica OADate o cadena)
                Dim valorFecha As Object = CType(xlSheet.Cells(r, colFecha), _Excel.Range).Value2
                ' The first empty date cell ends the import, even if rows below it hold data.
                If valorFecha Is Nothing Then
                    Exit For
                End If

                Dim strFecha As String = ""
                Try
                    ' Value2 returns real dates as OLE Automation serial Doubles; text is parsed
                    ' by CDate in the current culture. Text that is not a date, such as a totals
                    ' line, ends the import.
                    If TypeOf valorFecha Is Double Then
                        strFecha = DateTime.FromOADate(CDbl(valorFecha)).ToShortDateString()
                    Else
                        strFecha = CDate(valorFecha.ToString()).ToShortDateString()
                    End If
                Catch
                    Exit For
                End Try

                ' Leer concepto
                Dim strConcepto As String = ""
                Dim valorConcepto As Object = CType(xlSheet.Cells(r, colConcepto), _Excel.Range).Value2
                If valorConcepto IsNot Nothing Then
                    strConcepto = valorConcepto.ToString()
                End If
                ' Apostrophes are removed and whitespace runs collapsed; this cleaned text is
                ' matched, shown and later posted.
                strConcepto = strConcepto.Trim().Replace("'", "")
                strConcepto = System.Text.RegularExpressions.Regex.Replace(strConcepto, "\s+", " ")

                ' Buscar contrapartida
                Dim rw As DataRow = buscarContrapartidaImportacionBanco(CInt(idSubcuentaBanco), strConcepto)
                ' Runs the association lookup for this row, which can show a creation dialog.
                If rw Is Nothing Then
                    ' no se ha encontrado o no se creó la cuenta; avanzar progreso y continuar
                    frmProgreso.progreso(contadorProgreso)
                    ' A skipped row adds no list item but still advances progress.
                    Continue For
                End If

                Dim idSubcuenta As Integer = CInt(rw("id"))
                Dim strSubCuenta As String = rw("subcuenta").ToString()
                Dim strNombreCuenta As String = rw("concepto").ToString()

                ' Leer importe (puede venir con miles/puntos y comas)
                Dim strImporte As String = ""
                ' The amount is read only for rows that got a counterpart.
                Dim valorImporte As Object = CType(xlSheet.Cells(r, colImporte), _Excel.Range).Value2
                If valorImporte IsNot Nothing Then
                    strImporte = valorImporte.ToString()
                End If

                ' Normalizar y convertir importe a double (decimal interno)
                Dim haberDouble As Double = 0
                Dim debeDouble As Double = 0
                Dim valorNumericoString As String = System.Text.RegularExpressions.Regex.Replace(strImporte, "[^0-9.,-]", "")
                valorNumericoString = valorNumericoString.Replace(".", "").Replace(",", ".")
                Dim importeParsed As Double
                If Double.TryParse(valorNumericoString, System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.InvariantCulture, importeParsed) Then
                    ' Positive amounts go to debe; zero or negative go to haber as absolute
                    ' values. Zero or unparseable text leaves both columns empty.
                    If importeParsed > 0 Then
                        debeDouble = Math.Abs(importeParsed)
                    Else
                        haberDouble = Math.Abs(importeParsed)
                    End If
                End If

                With lvAsiento
                    ' Subitems are added in the fixed order (date, id, "(account) name", concept,
                    ' debe, haber) that every other method indexes by.
                    .Items.Add("")
                    Dim idx As Integer = .Items.Count - 1
                    .Items(idx).SubItems.Add(strFecha)
                    .Items(idx).SubItems.Add(idSubcuenta.ToString())
                    .Items(idx).SubItems.Add("(" & strSubCuenta & ") " & strNombreCuenta)
                    .Items(idx).SubItems.Add(strConcepto)
                    .Items(idx).SubItems.Add(If(debeDouble <> 0, FormatNumber(debeDouble), ""))
                    .Items(idx).SubItems.Add(If(haberDouble <> 0, FormatNumber(haberDouble), ""))
                    ' Marcar si parece ambigua (empieza por 555)
                    If strSubCuenta.Length >= 3 AndAlso strSubCuenta.Substring(0, 3) = "555" Then
                        ' Red marks the row as unidentified, the state that the association sweep
                        ' and calcularIdentificados look for.
                        .Items(idx).BackColor = Color.Red
                        .Items(idx).ForeColor = Color.White
                    End If
                    ' Scrolls to each new row as it is added.
                    .Items(idx).EnsureVisible()
                End With

                ' Progreso por cada fila importada
                frmProgreso.progreso(contadorProgreso)
            Next

        Catch ex As Exception
            ' Only the message is shown; rows already imported stay in the list.
            MessageBox.Show("Error al cargar el Excel: " & ex.Message, "Importación", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Cerrar y liberar COM
            If xlWorkbook IsNot Nothing Then
                Try
                    ' Closes without saving; errors on close are ignored so that release still
                    ' runs.
                    xlWorkbook.Close(False)
                Catch
                End Try
                Marshal.FinalReleaseComObject(xlWorkbook)
                xlWorkbook = Nothing
            End If
            If xlSheet IsNot Nothing Then
                Marshal.FinalReleaseComObject(xlSheet)
                xlSheet = Nothing
            End If
            If xlApp IsNot Nothing Then
                Try
                    xlApp.Quit()
                Catch
                End Try
                Marshal.FinalReleaseComObject(xlApp)
                xlApp = Nothing
            End If

            ' Forzar recolección (ayuda al liberar RCW)
            GC.Collect()
            ' Collecting twice with finalizers in between releases the remaining Excel references,
            ' so the hidden Excel process can exit.
            GC.WaitForPendingFinalizers()
            GC.Collect()
            GC.WaitForPendingFinalizers()

            ' EndUpdate pairs with BeginUpdate on every path, including failure.
            lvAsiento.EndUpdate()

            ' Reactivar UI
            btnCargarExtrato.Enabled = True
            pn1.Enabled = True
            gb1.Enabled = True
            gb2.Enabled = True
            btnModificarPartida.Visible = True
            btnAceptar.Visible = True
        End Try

        ' Calcular identificados y cerrar progreso
        calcularIdentificados()
        ' The count runs after Finally, so it reflects partial imports too.
        frmProgreso.Close()
    End Sub




    Private Sub calcularIdentificados()
        ' A row counts as identified unless characters 1 to 3 of its "(account) name" text, right
        ' after the parenthesis, are 555. "(5550000) X" is unidentified. Zero rows show 0 of 0 in
        ' green.
        Dim conteoTotal As Integer = lvAsiento.Items.Count
        Dim conteoIdentificados As Integer = 0

        For i = 0 To lvAsiento.Items.Count - 1
            If lvAsiento.Items(i).SubItems(3).Text.Substring(1, 3) <> "555" Then
                conteoIdentificados = conteoIdentificados + 1
            End If
        Next
        lbSituacion.Text = conteoIdentificados & " movimientos idendificados de " & conteoTotal & "."
        If conteoTotal = conteoIdentificados Then
            lbSituacion.ForeColor = Color.ForestGreen
        Else
            lbSituacion.ForeColor = Color.IndianRed
        End If
    End Sub
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' An empty list posts nothing.
        If lvAsiento.Items.Count = 0 Then
            Exit Sub
        End If
        With frmProgreso
            .Show()
            .pbProceso.Maximum = lvAsiento.Items.Count
            ' The form is disabled during posting, and the bank id and activity are passed as
            ' arguments to the worker.
            Me.Enabled = False
            bgwGuardar.RunWorkerAsync(New Object() {lbIdSubCuentaBanco.Text, txtActividad.SelectedValue})
        End With
    End Sub
    Private Sub bgwGuardar_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwGuardar.DoWork
        ' Argument 0 is the bank subcuenta id text, argument 1 the selected activity id.
        Dim valores As Object() = DirectCast(e.Argument, Object())
        Dim idSubCuentaBanco As Integer = valores(0)
        Dim ordenLinea As Integer = 1
        ' One asiento per row, with a bank line and a counterpart line of opposite sign, so each
        ' asiento sums to zero. Debe 100,00 gives bank +100 and counterpart -100.
        For i = 0 To lvAsiento.Items.Count - 1
            Dim strFecha As String = formatoFechaDb(CDate(lvAsiento.Items(i).SubItems(1).Text))

            modConexionServer.execSql("INSERT INTO cont_asientos (fecha, origen, idorigen, idactividad, orden, idusuario, registro) VALUES ( '" & strFecha & "', '', 0, " & valores(1) & ", " & ordenLinea & ", " & RWUSUARIOACTIVO("id") & ", '" & formatoFechaHoraDb(Date.Now) & "') ", modConexionServer.bdEmpresaServer)
            ' The new asiento's id is taken as the highest id owned by the current user, assuming
            ' that user inserts no other asiento in between.
            Dim tbAsiento As DataTable = modConexionServer.consultar("SELECT Max(cont_asientos.id) AS MaxDeid FROM cont_asientos WHERE idusuario=" & RWUSUARIOACTIVO("id") & "", modConexionServer.bdEmpresaServer)
            Dim idAsiento As Integer = tbAsiento.Rows(0).Item("MaxDeid")
            Dim concepto As String = lvAsiento.Items(i).SubItems(4).Text


            Dim importe As Double = 0
            If Not lvAsiento.Items(i).SubItems(5).Text = "" Then
                ' Formatted text is converted implicitly using the current culture. A haber value
                ' replaces any debe value and is negated.
                importe = lvAsiento.Items(i).SubItems(5).Text
            End If
            If Not lvAsiento.Items(i).SubItems(6).Text = "" Then
                importe = -lvAsiento.Items(i).SubItems(6).Text
            End If

            modConexionServer.execSql("INSERT INTO cont_apuntes ( idasiento, idsubcuenta,  concepto, importe) VALUES (" & idAsiento & ", " & idSubCuentaBanco & ",  '" & textoSql(concepto) & "', '" & formatoDecimalDb(importe) & "') ", modConexionServer.bdEmpresaServer)

            Dim idSubcuentaPartida As Integer = lvAsiento.Items(i).SubItems(2).Text
            modConexionServer.execSql("INSERT INTO cont_apuntes ( idasiento, idsubcuenta,  concepto, importe) VALUES (" & idAsiento & ", " & idSubcuentaPartida & ",  '" & textoSql(concepto) & "', '" & formatoDecimalDb(-importe) & "') ", modConexionServer.bdEmpresaServer)

            ' The digits inside the parentheses of subitem 3 are the account number: "(4300001)
            ' Name" gives 4300001.
            Dim patronCuenta As String = "\((\d+)\)"
            Dim strCuenta As String = System.Text.RegularExpressions.Regex.Match(lvAsiento.Items(i).SubItems(3).Text, patronCuenta).Groups(1).Value

            ' Counterparts in the 430, 440, 400, 410 and 555 groups are flagged revisado=False.
            If strCuenta.StartsWith("430") OrElse strCuenta.StartsWith("440") OrElse strCuenta.StartsWith("400") OrElse strCuenta.StartsWith("410") OrElse strCuenta.StartsWith("555") Then
                modConexionServer.execSql("UPDATE cont_subcuentas SET revisado=False WHERE id=" & idSubcuentaPartida & "", modConexionServer.bdEmpresaServer)
            End If
            bgwGuardar.ReportProgress(i)
        Next
    End Sub

    Private Sub bgwGuardar_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwGuardar.ProgressChanged
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    Private Sub bgwGuardar_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwGuardar.RunWorkerCompleted
        ' On error the form is re-enabled and stays open, and the file is not moved.
        If e.Error IsNot Nothing Then
            frmProgreso.Close()
            Me.Enabled = True
            MsgBox("Error al contabilizar el extracto: " & e.Error.Message, MsgBoxStyle.Critical, "Aviso")
            Exit Sub
        End If
        If Not IsNothing(rutaOrigen) Then
            If PERMISO_CONEXION_REMOTA Then
                ' Turns the download URL into a server path. For example
                ' "<webservice>/archivo/emp_7/buzon/f.xlsx" gives the path "emp_7/buzon/f.xlsx",
                ' the file name "f.xlsx" and the target "/emp_7/archivo".
                Dim rutaDestino As String = rutaOrigen.Replace(RWCONTROL("webservice") & "/archivo/", "")
                Dim nombreArchivo As String = rutaDestino.Replace("emp_" & IDEMPRESAACTIVA & "/buzon/", "")
                Dim directorioDestino As String = "/emp_" & IDEMPRESAACTIVA & "/archivo"
                Call renombraArchivosServidor(rutaDestino, directorioDestino, nombreArchivo)
            End If
        End If
        frmProgreso.Close()
        cerrar()
    End Sub

    Private Sub cerrar()
        ' The mailbox content arrives as one string of names separated by slashes. The
        ' notification is removed only when no name starts with extratobancos before an
        ' underscore.
        Dim ultimaInstanciaUnica As Boolean = True
        Dim nombreArchivosBuzon As String = contenidoBuzon()
        If Not IsNothing(nombreArchivosBuzon) Then
            For Each elemento As String In nombreArchivosBuzon.Split("/")
                If elemento.Split("_")(0) = "extratobancos" Then
                    ultimaInstanciaUnica = False
                    Exit For
                End If
            Next
        End If
        If ultimaInstanciaUnica Then
            eliminarNotificacionDespacho("Extrato banco cargados")
        End If
        ' Disposes the form after any posting, deletion or close.
        Me.Dispose()
    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        ' Asks for confirmation. Only a file downloaded from the mailbox is deleted on the server;
        ' a file picked from disk just closes the form.
        If Not lbRuta.Text = "" Then
            If MsgBox("Seguro que desea eliminar este documento", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = vbYes Then
                If Not IsNothing(rutaOrigen) Then
                Dim rutaDestino As String = rutaOrigen.Replace(RWCONTROL("webservice") & "/archivo/", "")
                Dim nombreArchivo As String = rutaDestino.Replace("emp_" & IDEMPRESAACTIVA & "/buzon/", "")
                Call eliminarArchivosServidor("emp_" & IDEMPRESAACTIVA & "/buzon/" & nombreArchivo)
                End If
                cerrar()
            End If
        End If
    End Sub

    Private Sub btnAbrirExtracto_Click(sender As Object, e As EventArgs) Handles btnAbrirExtracto.Click
        ' Opens the local temp copy with the program the shell associates with it.
        AbrirConShell(directorioTemporal)
    End Sub

    Private Sub btnVerExtrato_Click(sender As Object, e As EventArgs) Handles btnVerExtrato.Click
        If Not txtSubCuentaBanco.Text = "" Then
            ' Only bank-type accounts (57 or 52 prefix) open the account statement for the current
            ' year and activity.
            If txtSubCuentaBanco.Text.Substring(0, 2) = "57" OrElse txtSubCuentaBanco.Text.Substring(0, 2) = "52" Then
                Dim idSubcuentaBanco As Integer = lbIdSubCuentaBanco.Text
                With frmExtratoCuenta
                    .udEjercicio.Value = Date.Now.Year
                    .lbIdCuenta.Text = idSubcuentaBanco
                    .cargarActividades(True)
                    .txtActividad.SelectedValue = txtActividad.SelectedValue

                    .cbCotejo.Text = "Todos"
                    .cargarListado()
                    .ShowDialog()
                End With
            End If
        End If
    End Sub

    Private Sub frmEditarExtratoBancoInterprete_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub btnBuscarExtrato_Click(sender As Object, e As EventArgs) Handles btnBuscarExtrato.Click
        With ofdBuscar
            .Title = "Seleccionar la documentación a cargar"
            .FileName = ""
            .ShowDialog()
        End With
        If Not ofdBuscar.FileName = "" Then
            ' The warning does not stop the copy; a non-xlsx file still goes on to the temp path.
            If Not Path.GetExtension(ofdBuscar.FileName) = ".xlsx" Then
                MsgBox("Solo se acepta extenciones .xlsx cuando se trata de extrato bancario, abra el archivo y guardelo en 'Guardar como -> Tipo: Libro de Excel (*.slsx)'", MsgBoxStyle.Information, "Aviso")
            End If

            Dim directorioOrigen = My.Application.Info.DirectoryPath
            Dim directorioAlmacenamientoArchivos As String
            If Not IsDBNull(RWCONTROL("almacenamiento_archivos")) Then
                If RWCONTROL("almacenamiento_archivos") <> "" Then
                    directorioAlmacenamientoArchivos = RWCONTROL("almacenamiento_archivos")
                End If
            End If

            ' This local variable shadows the form field, so the field stays Nothing for files
            ' picked from disk.
            Dim rutaOrigen As String = ofdBuscar.FileName
            Dim nombreDocumento As String = Path.GetFileName(rutaOrigen)
            Dim extension As String = Path.GetExtension(rutaOrigen)
            ' Same temp name as for downloads, so the import and Abrir use this copy.
            directorioTemporal = My.Computer.FileSystem.SpecialDirectories.Temp & "\god_extrato" & extension
            FileCopy(rutaOrigen, directorioTemporal)

            lbRuta.Text = nombreDocumento
            ' Once a file is loaded, the picker button is replaced by the open button.
            btnAbrirExtracto.Visible = True
            btnBuscarExtrato.Visible = False
        End If
    End Sub

    Private Sub txtConcepto_MouseUp(sender As Object, e As MouseEventArgs) Handles txtConcepto.MouseUp
        ' A right-button release stores the selected concept text as the association, like the
        ' context menu item.
        If e.Button = MouseButtons.Right Then
            AsociarSeleccionASubcuentaSeleccionada()
        End If
    End Sub
End Class
