' Emails a budget and turns it into a work order, and keeps the budget's accepted flag in step
' with its checkbox. Emailing first saves the budget and stores the on-screen line order. It then
' makes the user fill in any missing company mail settings or client address, reopening the edit
' forms and re-reading the rows each time. Finally it renders the budget to a PDF in a temporary
' folder and sends it while a progress form is shown. Generating a work order saves the budget,
' requires a linked local client, copies each budget line into the work-order form, shows that
' form modally and then marks the budget accepted.
Imports System.IO
Imports System.Threading

Partial Public Class frmEditarPresupuesto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When the budget is locked, saving and reordering are skipped, but the email part below still
    ''' runs if the budget has an id.
    ''' </summary>
    Private Sub btnEnviarEmail_Click(sender As Object, e As EventArgs) Handles btnEnviarEmail.Click
        If chBloqueo.Checked = False Then
            If txtTotalPresupuesto.Text <> "" Then
                ' The budget is saved only when a total is present.
                gravarpresupuesto()
            End If

            'Si tiene lineas
            If lvListado.Items.Count > 0 Then
                frmProgreso.Show()

                ' Each row's Text holds the line id, and its list index is stored as orden, so the
                ' first row gets 0, the second 1, and so on; the order shown on screen becomes the
                ' stored order.
                Dim regs As Integer = lvListado.Items.Count
                frmProgreso.pbProceso.Maximum = regs
                Dim regact As Integer = 0
                Dim orden As Integer = 1
                'Grabar orden
                For i As Integer = 0 To regs - 1
                    'grabar lineas
                    execSql("UPDATE ing_presupuestospartidas SET " &
                            "orden=" & i & " " &
                            "WHERE id=" & Val(lvListado.Items(i).Text), bdEmpresaServer)

                    orden += 1

                    'Progreso
                    regact += 1
                    ' One step per row, so the bar reaches regs, which is its Maximum.
                    frmProgreso.progreso(regact)
                Next

                frmProgreso.Close()
            End If
        End If

        ' Without a saved budget id there is nothing to look up or render, so the whole email path
        ' is skipped.
        If lbid.Text <> "" Then
            ' The company row comes from the main form's id, and Rows(0) expects that row to
            ' exist.
            Dim Emp As DataRow = consultar("SELECT * FROM  empresas WHERE id=" & Val(frmPrincipal.lbId.Text), bdComunServer).Rows(0) 'Empresa

            ' Repeats until email, server and password are all non-empty. Each Yes opens the
            ' company editor modally and re-reads the row, so the check runs on fresh data; No
            ' jumps to salir and nothing is sent.
            While Emp("email") = "" Or Emp("emailservidor") = "" Or Emp("emailclave") = ""
                If MsgBox("La empresa " & Emp("nombre") & " configurado correctamente email, ¿Desea configurarlo ahora?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                    With frmEditarEmpresa
                        .cargarVias()
                        .cargarPaises()

                        .lbid.Text = Emp("id")
                        .cargardatos()

                        .Text = "Modificar Empresa"
                        .ShowDialog()
                    End With
                    Emp = consultar("SELECT * FROM  empresas WHERE id=" & Val(frmPrincipal.lbId.Text), bdComunServer).Rows(0) 'Empresa
                Else
                    GoTo salir
                End If
            End While

            'Carpeta temporal
            Dim carpetaTemporal As String = CarpetaDatos() & "\tmp"
            ' Clears out earlier temporary files; any error, such as the folder not existing yet,
            ' is ignored, and the folder is then recreated.
            Try
                My.Computer.FileSystem.DeleteDirectory(carpetaTemporal, FileIO.DeleteDirectoryOption.DeleteAllContents)
            Catch ex As Exception

            End Try
            If Not Directory.Exists(carpetaTemporal) Then
                MkDir(carpetaTemporal)
            End If

            'Generar pdf
            Dim nombrePdfPresupuesto As String = ""

            'Enviar email
            Dim mensaje As String = 0

            'Consultar si tiene email
            Dim dt As DataRow = consultar("SELECT ing_clientes.* FROM ing_presupuestos " &
         "JOIN ing_clientes_locales ON ing_presupuestos.idclientelocal=ing_clientes_locales.id " &
         "JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id " &
         "WHERE ing_presupuestos.id=" & Val(lbid.Text), bdEmpresaServer).Rows(0)

            ' Same retry loop for the client's address, but No only leaves the loop; the email
            ' check further down then skips the PDF and the sending, while the progress form is
            ' still shown and closed.
            While dt("email") = ""
                If MsgBox("El cliente " & dt("nombre") & " no tiene el email informado, ¿Desea informarlo ahora?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                    With frmEditarCliente
                        .cargarVias()
                        .cargarPaises()
                        .lbid.Text = dt("id")
                        .cargarcliente()
                        .ShowDialog()
                    End With

                    dt = consultar("SELECT ing_clientes.* FROM ing_presupuestos " &
              "JOIN ing_clientes_locales ON ing_presupuestos.idclientelocal=ing_clientes_locales.id " &
              "JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id " &
              "WHERE ing_presupuestos.id=" & Val(lbid.Text), bdEmpresaServer).Rows(0)
                Else
                    Exit While
                End If
            End While

            'Progreso
            frmProgreso.Show()
            ' From here on the bar moves in fixed steps (10, 60, 70, 98, 100) instead of one per
            ' record.
            frmProgreso.pbProceso.Maximum = 100

            If dt("email") <> "" Then
                ' Starts with a backslash because it is appended straight to the folder path; for
                ' example, number 123 gives tmp\presup. 123.pdf.
                nombrePdfPresupuesto = "\presup. " & txtNumero.Text & ".pdf"

                'progreso
                frmProgreso.progreso(10)
                Thread.Sleep(100)

                ' The path written here is the same one attached by enviar below, so both must be
                ' built the same way.
                presupuestoPdf(lbid.Text, carpetaTemporal & nombrePdfPresupuesto, "Guardar")

                'progreso
                frmProgreso.progreso(60)
                Thread.Sleep(100)

                mensaje = "Adjunto se le remite el presupuesto numero " & txtNumero.Text & " de la empresa " & Emp("nombre")

                'progreso
                frmProgreso.progreso(70)
                Thread.Sleep(100)

                ' The sender is the company address and the recipient is the client address; the
                ' SMTP server, IMAP server, password and SSL flag all come from the company row
                ' checked above.
                enviar(Emp("email"), "Presupuesto numero " & txtNumero.Text & " de " & Emp("nombre"), dt("email"), mensaje, carpetaTemporal & nombrePdfPresupuesto, Emp("emailservidor"), Emp("emailservidorImap"), Emp("emailclave"), Emp("emailSsl"))

                'progreso
                frmProgreso.progreso(98)
                Thread.Sleep(100)
            End If

            'progreso
            frmProgreso.progreso(100)
            Thread.Sleep(100)

            frmProgreso.Close()
        End If
' Reached when the user declines to set up the company mail, so no folder is touched and no
' progress form is shown.
salir:
    End Sub
    Private Sub txtNombreCliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtObra.KeyPress, txtNombreCliente.KeyPress
        ' Typing in the client name or the obra field resets the local client id to 0, so
        ' generating a work order treats the client as not chosen until one is picked again.
        lbIdClienteLocal.Text = 0
    End Sub

    Private Sub txtFecha_TextChanged(sender As Object, e As EventArgs) Handles txtFecha.TextChanged

    End Sub

    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        ' The year label is stored with a leading slash, which is removed before the date is
        ' normalised.
        txtFecha.Text = formatoDDMM(txtFecha.Text, lbejercicio.Text.Replace("/", ""))
    End Sub

    Private Sub btnGenerarOrdenTrabajo_Click(sender As Object, e As EventArgs) Handles btnGenerarOrdenTrabajo.Click
        ' Any answer other than No goes ahead.
        If MsgBox("Seguro que quiere generar la orden de trabajo a partir de este presupuesto", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") <> MsgBoxResult.No Then
            If chBloqueo.Checked = False Then
                gravarpresupuesto()
            End If

            If lbIdClienteLocal.Text = 0 Then 'cliente no esta en la relacion y debe existir (no como cliente anon)

                ' If a client was picked, the budget is saved again to store it; the work order
                ' itself is only opened on a later click.
                buscarListaClientes()
                If lbIdClienteLocal.Text <> 0 Then gravarpresupuesto()

            Else
                With frmEditarOrdenTrabajoMecanica
                    .Text = "Nueva orden de trabajo"
                    .cargarActividades(txtActividad.SelectedValue)

                    ' The year is kept with a leading slash so that date plus year forms
                    ' "dd/MM/yyyy" for CDate, which picks the VAT rates valid on that date.
                    .lbejercicio.Text = "/" & Date.Now.Year
                    .txtFecha.Text = Format(Date.Now, "dd/MM")
                    CargarComboIvas(.txtIvaOrden, CDate(.txtFecha.Text & .lbejercicio.Text), "")
                    CargarComboIvas(.txtIvaMaterial, CDate(.txtFecha.Text & .lbejercicio.Text), "")
                    .numeroOrdenTrabajo()

                    ' The budget stores a local-client id, and the work order needs the parent
                    ' client id, so it is looked up here.
                    Dim clienteLocal As DataRow = consultar("SELECT idcliente FROM ing_clientes_locales WHERE id=" & Val(lbIdClienteLocal.Text), bdEmpresaServer).Rows(0)
                    .lbidcliente.Text = clienteLocal("idcliente")
                    .cargarDatosCliente("id")
                    .txtVehiculo.SelectedValue = lbidObra.Text

                    'Paso de articulos y servicios
                    For i As Integer = 0 To lvListado.Items.Count - 1
                        ' Rows with 11 or fewer subitems are skipped because subitem 11 is read
                        ' below; that subitem must hold numeric text for the Integer conversion.
                        If lvListado.Items(i).SubItems.Count > 11 Then

                            ' Columns copied: 1 reference, 2 concept, 3 quantity, 4 price, 5
                            ' subtotal, 6 discount, 7 total, 8 VAT, 10 type, 11 stock id. Column 9
                            ' is not carried over.
                            Dim vreferencia As String = lvListado.Items(i).SubItems(1).Text
                            Dim vconcepto As String = lvListado.Items(i).SubItems(2).Text
                            Dim vcantidad As String = lvListado.Items(i).SubItems(3).Text
                            Dim vprecio As String = lvListado.Items(i).SubItems(4).Text
                            Dim vsubtotal As String = lvListado.Items(i).SubItems(5).Text
                            Dim vdto As String = lvListado.Items(i).SubItems(6).Text
                            Dim vtotal As String = lvListado.Items(i).SubItems(7).Text
                            Dim viva As String = lvListado.Items(i).SubItems(8).Text
                            Dim vtipo As String = lvListado.Items(i).SubItems(10).Text
                            Dim vidStock As Integer = lvListado.Items(i).SubItems(11).Text

                            If vtipo = "Servicio" Then
                                ' New rows start with "0" in their first column, and an empty
                                ' column follows the VAT.
                                With frmEditarOrdenTrabajoMecanica.lvOrdenes.Items.Add("0")
                                    .SubItems.Add(vreferencia)
                                    .SubItems.Add(vconcepto)
                                    .SubItems.Add(vcantidad)
                                    .SubItems.Add(vprecio)
                                    .SubItems.Add(vsubtotal)
                                    .SubItems.Add(vdto)
                                    .SubItems.Add(vtotal)
                                    .SubItems.Add(viva)
                                    .SubItems.Add("")
                                End With
                            ElseIf vtipo = "Material" Then
                                ' Material rows also carry the stock id as their last column.
                                With frmEditarOrdenTrabajoMecanica.lvMateriales.Items.Add("0")
                                    .SubItems.Add(vreferencia)
                                    .SubItems.Add(vconcepto)
                                    .SubItems.Add(vcantidad)
                                    .SubItems.Add(vprecio)
                                    .SubItems.Add(vsubtotal)
                                    .SubItems.Add(vdto)
                                    .SubItems.Add(vtotal)
                                    .SubItems.Add(viva)
                                    .SubItems.Add("")
                                    .SubItems.Add(vidStock.ToString)
                                End With
                            Else
                                ' Any type other than Servicio or Material is added to the
                                ' services list.
                                With frmEditarOrdenTrabajoMecanica.lvOrdenes.Items.Add("0")
                                    .SubItems.Add(vreferencia)
                                    .SubItems.Add(vconcepto)
                                    .SubItems.Add(vcantidad)
                                    .SubItems.Add(vprecio)
                                    .SubItems.Add(vsubtotal)
                                    .SubItems.Add(vdto)
                                    .SubItems.Add(vtotal)
                                    .SubItems.Add(viva)
                                    .SubItems.Add("")
                                End With
                            End If

                        End If

                    Next

                    ' Totals are recalculated from the copied rows before the modal dialog opens.
                    .calcularTotalesOrden()
                    .calcularTotalesMateriales()
                    .ShowDialog()
                End With

                'repecto presupuesto al guardar orden
                chAceptado.Checked = True
                ' Runs once the work-order dialog has closed, however it was closed.
                aceptarPresupuesto()
            End If

        End If
    End Sub

    Private Sub chFacturado_Click(sender As Object, e As EventArgs) Handles chAceptado.Click
        ' Only a user click writes to the database; CheckedChanged just restyles the checkbox,
        ' which is why the work-order path calls aceptarPresupuesto itself after setting Checked.
        aceptarPresupuesto()
    End Sub

    Private Sub aceptarPresupuesto()
        ' The boolean is concatenated in its text form, and sincronizado is stamped with the
        ' current time.
        execSql("UPDATE ing_presupuestos SET " &
                    "aceptado=" & chAceptado.Checked & ", " &
                    "sincronizado='" & formatoFechaHoraDb(Date.Now) & "' " &
                "WHERE id=" & Val(lbid.Text), bdEmpresaServer)
    End Sub

    Private Sub chFacturado_CheckedChanged(sender As Object, e As EventArgs) Handles chAceptado.CheckedChanged
        ' Checked shows green "Aceptado", unchecked shows pink "Pte de aceptar".
        If chAceptado.Checked Then
            chAceptado.Text = "Aceptado"
            chAceptado.ForeColor = Color.PaleGreen
        Else
            chAceptado.Text = "Pte de aceptar"
            chAceptado.ForeColor = Color.Pink
        End If

    End Sub

End Class
