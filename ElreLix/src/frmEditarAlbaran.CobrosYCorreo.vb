' Sends the delivery note as a PDF by email, copies a quote's lines into the note, lets the user
' reorder lines with Ctrl+Up and Ctrl+Down, runs a product lookup after a pause in typing the
' reference, and records payments that set the note's status. The methods share state through form
' labels: lbidAlbaran holds the current note, lbidcliente the customer and lbidCobro the selected
' payment. Adding or modifying a payment opens pnEditarCobro, gravarCobro writes the row, and
' cargarCobros then recalculates the collected and pending amounts and the note's status.
Imports System.IO
Imports Renci.SshNet.Sftp

Imports System.Net.Mail
Imports Newtonsoft.Json.Bson
Imports System.Data.SqlClient
Imports MailKit.Net.Imap
Imports System.ComponentModel.DataAnnotations
Partial Public Class frmEditarAlbaran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When the note is not locked, the note is saved and the list's current order is written to
    ''' the orden column, so an order changed with MoverSeleccion is stored before the PDF is built.
    ''' </summary>
    Private Sub btnEnviarEmail_Click(sender As System.Object, e As System.EventArgs) Handles btnEnviarEmail.Click
        If chBloqueo.Checked = False Then
            If txtTotalAlbaran.Text <> "" Then
                gravarAlbaran()
            End If
            Dim total As Integer
            If lvListado.Items.Count > 0 Then
                frmProgreso.Show()
                total = lvListado.Items.Count
                frmProgreso.pbProceso.Maximum = total
                Dim i As Integer = 0
                Dim n As Integer = 1
                For f As Integer = 0 To total - 1
                    ' Each item's Text holds the line id, and its zero-based position becomes
                    ' orden, so the third row gets orden 2.
                    execSql("UPDATE ing_albaranespartidas SET orden=" & f & " WHERE id=" & lvListado.Items(f).Text, bdEmpresaServer)
                    n += 1
                    i = i + 1
                    frmProgreso.progreso(i)
                Next
                frmProgreso.Close()
            End If
        End If
        If lbidAlbaran.Text <> "" Then
            Dim drEmpresa As DataRow = consultar("SELECT * FROM  empresas WHERE id=" & frmPrincipal.lbId.Text, bdComunServer).Rows(0)
            ' Repeats until the company's address, server and password are all filled in. Each
            ' pass opens the company editor and reads the record again. Answering No leaves the
            ' sub without sending.
            Do While drEmpresa("email") = "" Or drEmpresa("emailservidor") = "" Or drEmpresa("emailclave") = ""
                If MsgBox("La empresa " & drEmpresa("nombre") & " configurado correctamente email, ¿Desea configurarlo ahora?", vbInformation + vbYesNo, "Aviso") <> vbYes Then
                    Exit Sub
                End If
                With frmEditarEmpresa
                    .cargarVias()
                    .cargarPaises()
                    .lbid.Text = CStr(drEmpresa("id"))
                    .cargardatos()
                    .Text = "Modificar Empresa"
                    .ShowDialog()
                End With
                drEmpresa = consultar("SELECT * FROM  empresas WHERE id=" & frmPrincipal.lbId.Text, bdComunServer).Rows(0)
            Loop
            Dim carpetaTmp As String = CarpetaDatos() & "\tmp"

            ' The temporary folder is deleted with its contents and created again, so it holds
            ' only the PDF made here. A failed delete, such as when the folder does not exist yet,
            ' is ignored.
            Try
                ' Elimina el directorio y su contenido
                My.Computer.FileSystem.DeleteDirectory(carpetaTmp, FileIO.DeleteDirectoryOption.DeleteAllContents)
            Catch ex As Exception

            End Try
            ' Vuelve a crear el directorio si no existe
            If Not Directory.Exists(carpetaTmp) Then
                MkDir(carpetaTmp)
            End If

            Dim nombreArchivo As String = ""
            Dim cuerpo As String = 0
            Dim drCliente As DataRow = consultar("SELECT ing_clientes.* FROM ing_albaranes JOIN ing_clientes ON ing_albaranes.idcliente=ing_clientes.id WHERE ing_albaranes.id=" & lbidAlbaran.Text, bdEmpresaServer).Rows(0)
            ' Unlike the company loop, answering No here only leaves the loop. If the email is
            ' still empty, no PDF is made and nothing is sent, and the progress bar simply runs to
            ' 100.
            Do While drCliente("email") = ""
                If MsgBox("El cliente " & drCliente("nombre") & " no tiene el email informado, ¿Desea informarlo ahora?", vbInformation + vbYesNo, "Aviso") <> vbYes Then
                    Exit Do
                End If
                With frmEditarCliente
                    .cargarVias()
                    .cargarPaises()
                    .lbid.Text = drCliente("id")
                    .cargarcliente()
                    .ShowDialog()
                    drCliente = consultar("SELECT ing_clientes.* FROM ing_albaranes JOIN ing_clientes ON ing_albaranes.idcliente=ing_clientes.id WHERE ing_albaranes.id=" & lbidAlbaran.Text, bdEmpresaServer).Rows(0)
                End With
            Loop
            frmProgreso.Show()
            frmProgreso.pbProceso.Maximum = 100

            If drCliente("email") <> "" Then
                ' The leading backslash joins the name onto carpetaTmp, so note number 15 gives
                ' "...\tmp\Alb. 15.pdf".
                nombreArchivo = "\Alb. " & txtNumero.Text & ".pdf"
                frmProgreso.progreso(10)
                Threading.Thread.Sleep(100)
                albaranPdf(lbidAlbaran.Text, carpetaTmp & nombreArchivo, "Guardar")
                frmProgreso.progreso(60)
                Threading.Thread.Sleep(100)
                cuerpo = "Adjunto se le remite el albaran numero " & txtNumero.Text & " de la empresa " & drEmpresa("nombre")
                frmProgreso.progreso(70)
                Threading.Thread.Sleep(100)
                ' Arguments in order: sender address, subject, recipient, body, attachment path,
                ' SMTP server, IMAP server, password and SSL flag, all taken from the company
                ' record except the recipient.
                enviar(drEmpresa("email"), "Albaran numero " & txtNumero.Text & " de " & drEmpresa("nombre"), drCliente("email"), cuerpo, carpetaTmp & nombreArchivo, drEmpresa("emailservidor"), drEmpresa("emailservidorImap"), drEmpresa("emailclave"), drEmpresa("emailSsl"))
                frmProgreso.progreso(98)
                Threading.Thread.Sleep(100)
            End If
            frmProgreso.progreso(100)
            Threading.Thread.Sleep(100)
            frmProgreso.Close()
        End If
    End Sub

    Private Sub btnImportarPresupuesto_Click(sender As System.Object, e As System.EventArgs) Handles btnImportarPresupuesto.Click
        If lbidcliente.Text = "" Then
            MsgBox("Ponga primero los datos del cliente", vbInformation + vbOKOnly, "Aviso")
            txtCif.Focus()
            Exit Sub
        End If
        ' The quote list opens filtered to this note's activity and the current year, and
        ' lbDestino marks this form as the one receiving the choice.
        With frmListadoPresupuestos
            .cargarActividades()
            .txtActividad.SelectedValue = txtActividad.SelectedValue
            .udEjercicio.Value = Date.Now.Year
            .lbDestino.Text = "editarAlbaran"
            .cargarListado()
            .txtBuscar.Select()
            .ShowDialog()
        End With
    End Sub
    ''' <summary>
    ''' Rows(0) needs the quote to exist and not be in the bin. Lines are copied only when the quote
    ''' has any. gravarAlbaran runs first so that lbidAlbaran holds the note id used by the inserts.
    ''' </summary>
    Public Sub ImportarPresupuesto(idpresupuesto As Integer)
        Dim drPresupuesto As DataRow
        Dim dtLineas As DataTable
        drPresupuesto = consultar("SELECT * FROM ing_presupuestos WHERE id=" & idpresupuesto & " AND papelera=false", bdEmpresaServer).Rows(0)
        dtLineas = consultar("SELECT * FROM ing_presupuestospartidas WHERE idpresupuesto=" & idpresupuesto, bdEmpresaServer)
        If dtLineas.Rows.Count <> 0 Then
            gravarAlbaran()
            ' When the quote has a job name, a heading line "##### Obra: name" with every amount
            ' at zero is inserted before the copied lines.
            If IsDBNull(drPresupuesto("obra")) = False Then
                execSql("INSERT INTO ing_albaranespartidas (idalbaran,  concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion)" &
                    "VALUES(" & lbidAlbaran.Text & ", '##### Obra: " & Convert.ToString(drPresupuesto("obra")).Replace("'", "''") & "', '0', '0', '0', '0', '0', '0', '0', '0', '0')", bdEmpresaServer)
            End If
            For i = 0 To dtLineas.Rows.Count - 1
                ' The amounts, including cuotaiva and cuotaretencion, are copied as stored, not
                ' recalculated. No product id or reference is copied.
                execSql("INSERT INTO ing_albaranespartidas (idalbaran,  concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion)" &
                    "VALUES(" & lbidAlbaran.Text & ", '" & Convert.ToString(dtLineas.Rows(i)("concepto")).Replace("'", "''") & "', '" & formatoDecimalDb(dtLineas.Rows(i)("cantidad")) & "', '" & formatoDecimalDb(dtLineas.Rows(i)("precio")) & "', '" & formatoDecimalDb(dtLineas.Rows(i)("subtotal")) & "', '" & formatoDecimalDb(dtLineas.Rows(i)("dto")) & "', '" & formatoDecimalDb(dtLineas.Rows(i)("total")) & "', '" & formatoDecimalDb(dtLineas.Rows(i)("iva")) & "', '" & formatoDecimalDb(dtLineas.Rows(i)("cuotaiva")) & "', '" & formatoDecimalDb(dtLineas.Rows(i)("retencion")) & "', '" & formatoDecimalDb(dtLineas.Rows(i)("cuotaretencion")) & "')", bdEmpresaServer)
            Next
            ' The list is reloaded and the note saved again so the note reflects the new lines.
            cargarListaPartidas()
            gravarAlbaran()
        End If
        btnAñadirPartida.Focus()
    End Sub
    Private Sub lvListado_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lvListado.KeyDown
        ' With fewer than two items there is nothing to move. KeyData must match exactly, so only
        ' Control plus the arrow acts.
        If lvListado.Items.Count <= 1 Then Exit Sub
        Select Case e.KeyData
            Case Keys.Up + Keys.Control
                ' The check returns True at the edge, which blocks the move. For example, the top
                ' item stays where it is on Ctrl+Up.
                MoverSeleccion(Function(index As Integer) index = 0, Function(index) index - 1)
            Case Keys.Down + Keys.Control
                MoverSeleccion(Function(index As Integer) index = lvListado.Items.Count - 1, Function(index) index + 1)
        End Select
    End Sub
    ''' <summary>
    ''' Mueve el item seleccionado a una nueva posicion
    ''' </summary>
    ''' <param name="validacion">Funcion que valida si el elemento seleccionado se puede mover</param>
    ''' <param name="operacion">Funcion de la nueva posicion</param>
    Private Sub MoverSeleccion(validacion As Func(Of Integer, Boolean), operacion As Func(Of Integer, Integer))
        If lvListado.SelectedItems.Count = 0 Then Return
        Dim seleccion = lvListado.SelectedItems(0)
        If Not validacion.Invoke(seleccion.Index) Then
            Dim nuevaPosicion = operacion.Invoke(seleccion.Index)
            ' The same item object is removed and reinserted. Moving c down in [a,b,c,d] removes
            ' index 2, giving [a,b,d], and inserting at 3 gives [a,b,d,c]. The change is only in
            ' the list until the email button writes orden.
            lvListado.Items.RemoveAt(seleccion.Index)
            lvListado.Items.Insert(nuevaPosicion, seleccion)
            lvListado.Focus()
            lvListado.Items(nuevaPosicion).Selected = True
        End If
    End Sub
    Private Sub txtReferenciaPartida_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtReferenciaPartida.KeyPress


        ' Enter moves to the quantity box and does not restart the lookup timer.
        If e.KeyChar = Chr(13) Then
            txtCantidadPartida.Focus()
            e.Handled = True
        Else
            ' Each other key resets the counter to 0 and starts the timer. Each tick adds 1, so
            ' the lookup runs only after three ticks with no keystroke.
            lbTiempoBusquedaProducto.Text = 0 'Reinicia el contador de tiempo de escritura
            tmBusqueda.Start()
        End If
    End Sub
    Private Sub tmBusqueda_Tick(sender As System.Object, e As System.EventArgs) Handles tmBusqueda.Tick
        lbTiempoBusquedaProducto.Text = lbTiempoBusquedaProducto.Text + 1
    End Sub

    Private Sub lbTiempoBusquedaProducto_TextChanged(sender As System.Object, e As System.EventArgs) Handles lbTiempoBusquedaProducto.TextChanged
        ' The label text is compared with the number 3. The timer is stopped before the lookup so
        ' it runs once per pause.
        If lbTiempoBusquedaProducto.Text = 3 Then
            tmBusqueda.Stop()
            productoReferencia(txtReferenciaPartida.Text)
        End If
    End Sub
    Private Sub txtConceptoPartida_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtConceptoPartida.KeyPress
        If e.KeyChar = Chr(13) Then
            ' Enter opens the concept editor, preloaded with the current text.
            With frmConceptoAlbaran
                .txtConcepto.Text = txtConceptoPartida.Text
                .ShowDialog()
            End With
        End If
    End Sub
    ''' <summary>
    ''' CAJA is always the first choice. Each bank account of the company then adds the bank name,
    ''' found by taking characters 5 to 8 of the account as the bank code, followed by characters 15
    ''' to 24 of the account.
    ''' </summary>
    Private Sub cargarFuentesCobro()
        Dim dtCuentas As DataTable
        Dim i As Integer
        txtFuenteCobro.Items.Clear()
        dtCuentas = consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & frmPrincipal.lbId.Text, bdComunServer)
        txtFuenteCobro.Items.Add("CAJA")
        For i = 0 To dtCuentas.Rows.Count - 1
            txtFuenteCobro.Items.Add(consultar("SELECT * FROM bancos WHERE codigo='" & Mid(dtCuentas.Rows(i)("cuentabanco"), 5, 4) & "'", bdComunServer).Rows(0)("banco") & " - " & Mid(dtCuentas.Rows(i)("cuentabanco"), 15, 10))
        Next
    End Sub
    Private Sub btnAñadirCobro_Click(sender As System.Object, e As System.EventArgs) Handles btnAñadirCobro.Click
        limpiarCobro()
        btnAñadirCobro.Visible = False
        btnModificarCobro.Visible = False
        btnEliminarCobro.Visible = False
        pnEditarCobro.Visible = True
        pnEditarCobro.Top = 0
        txtFechaCobro.Text = Format(Date.Now, "dd/MM/yyyy")
        ' The default amount is the pending amount. When nothing is pending, it is the negative of
        ' what has been collected, so 100 collected suggests -100.
        If txtImportePendiente.Text <> 0 Then
            txtImporteCobro.Text = FormatNumber(txtImportePendiente.Text)
        Else
            txtImporteCobro.Text = FormatNumber("-" & txtTotalCobrado.Text)
        End If
        txtImporteCobro.Focus()

    End Sub
    ''' <summary>
    ''' The payment source box is not cleared, so a new payment keeps the last source chosen.
    ''' </summary>
    Private Sub limpiarCobro()
        lbidCobro.Text = ""
        txtFechaCobro.Text = ""
        txtImporteCobro.Text = ""
    End Sub
    Private Sub btnCancelarCobro_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelarCobro.Click
        btnAñadirCobro.Visible = True
        btnModificarCobro.Visible = True
        btnEliminarCobro.Visible = True
        pnEditarCobro.Visible = False
    End Sub
    Private Sub btnModificarCobro_Click(sender As System.Object, e As System.EventArgs) Handles btnModificarCobro.Click
        modificarCobro()
    End Sub
    ''' <summary>
    ''' Needs lbidCobro, which is set by clicking a row in lvCobros. While the panel is open the
    ''' list moves to 56 with height 239, and gravarCobro restores it to 22 and 79.
    ''' </summary>
    Private Sub modificarCobro()
        If lbidCobro.Text <> "" Then
            btnAñadirCobro.Visible = False
            btnModificarCobro.Visible = False
            btnEliminarCobro.Visible = False
            pnEditarCobro.Visible = True
            pnEditarCobro.Top = 0
            lvCobros.Top = 56
            lvCobros.Height = 239
            Dim drCobro As DataRow = consultar("SELECT * FROM ing_albaranescobros WHERE id=" & lbidCobro.Text, bdEmpresaServer).Rows(0)
            txtFechaCobro.Text = drCobro("fecha")
            txtImporteCobro.Text = FormatNumber(drCobro("importe"))
            txtFuenteCobro.Text = drCobro("fuente")
            txtImporteCobro.Focus()
        Else
            MsgBox("Seleccione un cobro para modificar", vbInformation + vbOKOnly, "Aviso")
        End If
    End Sub
    Private Sub btnEliminarCobro_Click(sender As System.Object, e As System.EventArgs) Handles btnEliminarCobro.Click
        If lbidCobro.Text <> "" Then
            If MsgBox("¿Seguro que desea eliminar el cobro seleccionado?", vbQuestion + vbYesNo, "Aviso") <> MsgBoxResult.Yes Then
                Exit Sub
            End If
            ' After the delete, cargarCobros recalculates the totals and the note's status.
            execSql("DELETE FROM ing_albaranescobros WHERE id=" & lbidCobro.Text, bdEmpresaServer)
            limpiarCobro()
            cargarCobros()
        Else
            MsgBox("Seleccione el cobro que desea eliminar", vbInformation + vbOKOnly, "Aviso")
        End If
    End Sub
    ''' <summary>
    ''' The collected total is rounded through FormatNumber after each row, and pending is the note
    ''' total minus that amount. For example, a total of 121 with payments of 50 and 71 leaves 0
    ''' pending, so the note is marked Cobrado with the date of its latest payment.
    ''' </summary>
    Private Sub cargarCobros()
        Dim dtCobros As DataTable
        Dim i As Integer
        Dim total As Double = 0
        Dim pendiente As Double = 0
        lvCobros.Items.Clear()
        dtCobros = consultar("SELECT * FROM ing_albaranescobros WHERE idalbaran=" & lbidAlbaran.Text & " ORDER BY fecha, id", bdEmpresaServer)
        For i = 0 To dtCobros.Rows.Count - 1
            lvCobros.Items.Add(dtCobros.Rows(i)("id"))
            lvCobros.Items(i).SubItems.Add(dtCobros.Rows(i)("fuente"))
            lvCobros.Items(i).SubItems.Add(formatoCortoFecha(dtCobros.Rows(i)("fecha"), Date.Now.Year))
            lvCobros.Items(i).SubItems.Add(FormatNumber(dtCobros.Rows(i)("importe")))
            total = FormatNumber(total + CDbl(dtCobros.Rows(i)("importe")))
        Next
        pendiente = FormatNumber(txtTotalAlbaran.Text - total)
        txtTotalCobrado.Text = FormatNumber(total)
        txtImportePendiente.Text = FormatNumber(pendiente)
        ' Only a positive pending amount marks the note as Pte de cobro and clears fechacobro.
        ' Zero or an overpayment goes to the Cobrado branch.
        If pendiente > 0 Then
            lbpte.BackColor = Color.Red
            execSql("UPDATE ing_albaranes SET situacion='Pte de cobro', fechacobro=null, sincronizado= '" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbidAlbaran.Text, bdEmpresaServer)
        Else
            ' If the note has no payments, the grouped query returns no rows, Rows(0) throws, and
            ' the error is swallowed, leaving the label colour and the stored status unchanged.
            Try
                ' HAVING keeps only this note's group, and MAX(fecha) gives the date of its latest
                ' payment.
                Dim fechaCobro = formatoFechaDb(consultar("SELECT idalbaran, Max(fecha) MaxDefecha FROM ing_albaranescobros GROUP BY idalbaran HAVING ing_albaranescobros.idalbaran=" & lbidAlbaran.Text, bdEmpresaServer).Rows(0)("MaxDefecha"))
                lbpte.BackColor = Color.Green
                execSql("UPDATE ing_albaranes SET situacion='Cobrado', fechacobro='" & fechaCobro & "', actualizado= '" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbidAlbaran.Text, bdEmpresaServer)
            Catch ex As Exception
            End Try

        End If
        btnAceptarCobro.Focus()
    End Sub
    Private Sub btnAceptarCobro_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptarCobro.Click
        gravarCobro()
    End Sub
    ''' <summary>
    ''' Both the date and the amount must be filled in. An empty lbidCobro inserts a new payment and
    ''' otherwise updates the selected one. The panel closes and the buttons return before the
    ''' write.
    ''' </summary>
    Private Sub gravarCobro()
        If txtFechaCobro.Text = "" Then
            MsgBox("Debe poner la fecha de cobro", vbInformation + vbOKOnly, "Aviso")
            txtFechaCobro.Focus()
            Exit Sub
        End If
        If txtImporteCobro.Text = "" Then
            MsgBox("Debe poner el importe cobrado", vbInformation + vbOKOnly, "Aviso")
            txtImporteCobro.Focus()
            Exit Sub
        End If
        btnAñadirCobro.Visible = True
        btnModificarCobro.Visible = True
        btnEliminarCobro.Visible = True
        pnEditarCobro.Visible = False
        lvCobros.Top = 22
        lvCobros.Height = 79
        If lbidCobro.Text = "" Then
            execSql("INSERT INTO ing_albaranescobros (idalbaran, fecha, importe, fuente)" &
                " VALUES(" & lbidAlbaran.Text & ", '" & formatoFechaDb(txtFechaCobro.Text) & "', '" & formatoDecimalDb(txtImporteCobro.Text) & "', '" & txtFuenteCobro.Text.Replace("'", "''") & "') ", bdEmpresaServer)
        Else
            execSql("UPDATE ing_albaranescobros" &
                    " SET fecha='" & formatoFechaDb(txtFechaCobro.Text) & "', importe='" & formatoDecimalDb(txtImporteCobro.Text) & "', fuente='" & txtFuenteCobro.Text.Replace("'", "''") &
                    "' WHERE id=" & lbidCobro.Text, bdEmpresaServer)
        End If
        cargarCobros()
    End Sub
    ''' <summary>
    ''' A click stores the selected payment's id for Modify and Delete, and a double-click opens it
    ''' for editing straight away.
    ''' </summary>
    Private Sub lvCobros_Click(sender As System.Object, e As System.EventArgs) Handles lvCobros.Click
        If lvCobros.SelectedItems.Count > 0 Then lbidCobro.Text = lvCobros.SelectedItems(0).Text
    End Sub
    Private Sub lvCobros_DoubleClick(sender As Object, e As System.EventArgs) Handles lvCobros.DoubleClick
        modificarCobro()
    End Sub
End Class
