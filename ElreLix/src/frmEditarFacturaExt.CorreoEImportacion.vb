' Handles the invoice form's outgoing actions: emailing the invoice as a PDF, importing delivery
' notes as line items, turning the loaded invoice into a credit note, generating an electronic
' invoice file, and VeriFactu submission and lookup. Several handlers first call gravar when the
' lock checkbox is clear, then act only if lbId holds an invoice id. The email and e-invoice paths
' re-read the company or customer record after opening its editor, so the checks see the values
' the user just saved. btnImportarPresupuesto opens the delivery-note list with lbDestino naming
' this form, and importarAlbaran turns a ListView of checked notes into rows through mostarFila.
Partial Public Class frmEditarFacturaExt
    Inherits System.Windows.Forms.Form

    Private Sub btnEnviarEmail_Click(sender As Object, e As EventArgs) Handles btnEnviarEmail.Click
        ' The lbId check comes after gravar, so it sees whatever id the save leaves on the form.
        If Not chBloqueo.Checked Then
            gravar()
        End If
        If Me.lbId.Text <> "" Then
            Dim empresa = consultar("SELECT * FROM  empresas WHERE id=" & IDEMPRESAACTIVA & "", bdComunServer).Rows(0)

            ' The loop repeats while the sender address, server or password is empty. Each Yes
            ' opens the company editor and then reads the row again. No leaves the method without
            ' sending.
            Do While empresa("email") = "" Or empresa("emailservidor") = "" Or empresa("emailclave") = ""
                If MsgBox("La empresa " & empresa("nombre") & " configurado correctamente email, ¿Desea configurarlo ahora?", vbInformation + vbYesNo, "Aviso") = vbYes Then
                    With frmEditarEmpresa
                        .cargarVias()
                        .cargarPaises()
                        .lbid.Text = empresa("id")
                        .cargardatos()
                        .Text = "Modificar Empresa"
                        .ShowDialog()
                    End With
                    empresa = consultar("SELECT * FROM  empresas WHERE id=" & frmPrincipal.lbId.Text & "", bdComunServer).Rows(0)
                Else
                    Exit Sub
                End If
            Loop
            Dim carpeta As String = CarpetaDatos() & "\tmp"
            ' The tmp folder is emptied and created again, so it holds only this invoice's PDF. A
            ' failing delete, for example when the folder does not exist yet, is ignored.
            Try
                My.Computer.FileSystem.DeleteDirectory(carpeta, FileIO.DeleteDirectoryOption.DeleteAllContents)
            Catch ex As Exception
            End Try

            If Not IO.Directory.Exists(carpeta) Then MkDir(carpeta)
            Dim archivo As String = ""
            Dim comentarios As String = 0
            ' The customer is found through the invoice's idcliente in the database, not through
            ' the form. Rows(0) throws if there is no match.
            Dim cliente = consultar("SELECT ing_clientes.* FROM ing_clientes INNER JOIN ing_facturas ON ing_clientes.id = ing_facturas.idcliente WHERE (((ing_facturas.id)=" & Me.lbId.Text & "))", bdEmpresaServer).Rows(0)
            ' Unlike the company loop, No here only leaves the loop. The progress form still opens
            ' and closes, but nothing is sent, because the email check below fails.
            Do While cliente("email") = ""
                If MsgBox("El cliente " & cliente("nombre") & " no tiene el email informado, ¿Desea informarlo ahora?", vbInformation + vbYesNo, "Aviso") = vbYes Then
                    With frmEditarCliente
                        .cargarVias()
                        .cargarPaises()
                        .lbid.Text = cliente("id")
                        .cargarcliente()
                        .ShowDialog()
                    End With
                    cliente = consultar("SELECT ing_clientes.* FROM ing_clientes INNER JOIN ing_facturas ON ing_clientes.id = ing_facturas.idcliente WHERE (((ing_facturas.id)=" & Me.lbId.Text & "))", bdEmpresaServer).Rows(0)
                Else
                    Exit Do
                End If
            Loop
            frmProgreso.Show()
            frmProgreso.pbProceso.Maximum = 100

            If cliente("email") <> "" Then
                ' archivo starts with a backslash so it can be appended directly to the folder
                ' path.
                archivo = "\Fact. " & Me.txtNumero.Text & ".pdf"
                frmProgreso.progreso(10)
                Threading.Thread.Sleep(100)

                pdfFacturaExt(Me.lbId.Text, carpeta & archivo, "Guardar")
                frmProgreso.progreso(60)
                Threading.Thread.Sleep(100)

                comentarios = "Adjunto se le remite la factura numero " & Me.txtNumero.Text & " de la empresa " & empresa("nombre")
                frmProgreso.progreso(70)
                Threading.Thread.Sleep(100)
                ' The invoice is marked as sent only when enviar returns True. On a failure,
                ' enviado is left unchanged.
                If enviar(empresa("email"), "Factura numero " & Me.txtNumero.Text & " de " & empresa("nombre"), cliente("email"), comentarios, carpeta & archivo, empresa("emailservidor"), empresa("emailservidorImap"), empresa("emailclave"), empresa("emailSsl")) Then
                    execSql("UPDATE ing_facturas SET enviado=True WHERE id=" & Me.lbId.Text & "", bdEmpresaServer)
                End If
                frmProgreso.progreso(98)
                Threading.Thread.Sleep(100)
            End If
            frmProgreso.progreso(100)
            Threading.Thread.Sleep(100)
            frmProgreso.Close()
        End If
    End Sub

    Private Sub btnImportarPresupuesto_Click(sender As Object, e As EventArgs) Handles btnImportarPresupuesto.Click
        If Me.lbidcliente.Text = "" Then
            MsgBox("Ponga primero los datos del cliente", MsgBoxStyle.Information, "Aviso")
            Me.txtCif.Focus()
            Exit Sub
        End If

        With frmListadoAlbaranes
            ' The list opens on the current year, showing only notes not yet invoiced, with the
            ' Accept button visible.
            .udEjercicio.Value = Date.Now.Year
            .txtTipoBusqueda.Text = "contenido"
            .lbDestino.Text = "editarFacturaExt"
            .txtSituacion.Text = "Todos"
            .cargarActividades()
            .cargarSeries()
            .cargarFuentesCobro()
            .txtFormaPago.Text = "Todas"
            .rbPtesFacturar.Checked = True
            .txtBuscar.Select()
            .cargarListado()
            .btnAceptar.Visible = True
            .ShowDialog()
        End With
    End Sub
    ''' <summary>
    ''' For each checked note, this adds a header row, then the note's line items, then a blank
    ''' separator row. The note is marked FACTURADO in the database straight away, before the
    ''' invoice itself is saved.
    ''' </summary>
    Friend Sub importarAlbaran(lvAlbaranes As ListView)
        For i = 0 To lvAlbaranes.Items.Count - 1
            If lvAlbaranes.Items(i).Checked Then
                Dim descripcion As String = ""
                ' The item's Text holds the delivery-note id. Text that is not an integer throws
                ' here.
                Dim webId As Integer = lvAlbaranes.Items(i).Text
                Dim albaran = consultar("SELECT * FROM ing_albaranes WHERE id=" & webId & "", bdEmpresaServer).Rows(0)
                descripcion = ">>>ALBARAN Nº " & albaran("numero") & " del " & albaran("fecha")
                If Not IsDBNull(albaran("obra")) Then
                    ' The worksite is added to the header only when it is neither null nor empty.
                    If albaran("obra") <> "" Then
                        descripcion = descripcion & " Obra: " & albaran("obra")
                    End If
                End If

                Dim referencia As String = ""
                Dim concepto As String = descripcion.Trim
                Dim detalle As String = ""
                ' The header row is passed with every amount at zero and only the text filled in.
                Dim cantidad As Double = 0
                Dim precio As Double = 0
                Dim subtotal As Double = 0
                Dim descuento As Double = 0
                Dim total As Double = 0
                Dim iva As Double = 0
                Dim retencion As Double = 0

                detalle = ""
                mostarFila("", referencia, concepto, detalle, cantidad, precio, subtotal, descuento, total, iva, retencion)

                Dim partidas = consultar("SELECT * FROM ing_albaranespartidas WHERE idalbaran=" & webId & "", bdEmpresaServer)
                For n = 0 To partidas.Rows.Count - 1
                    referencia = partidas.Rows(n)("referencia")
                    concepto = partidas.Rows(n)("concepto")
                    detalle = ""
                    If Not IsDBNull(partidas.Rows(n)("detalle")) Then
                        detalle = partidas.Rows(n)("detalle")
                    End If
                    ' Each null becomes 0 explicitly, because these variables are reused across
                    ' items and notes, and a skipped assignment would carry the previous value
                    ' over.
                    If Not IsDBNull(partidas.Rows(n)("cantidad")) Then
                        cantidad = partidas.Rows(n)("cantidad")
                    Else
                        cantidad = 0
                    End If
                    If Not IsDBNull(partidas.Rows(n)("precio")) Then
                        precio = partidas.Rows(n)("precio")
                    Else
                        precio = 0
                    End If
                    If Not IsDBNull(partidas.Rows(n)("subtotal")) Then
                        subtotal = partidas.Rows(n)("subtotal")
                    Else
                        subtotal = 0
                    End If
                    If Not IsDBNull(partidas.Rows(n)("dto")) Then
                        descuento = partidas.Rows(n)("dto")
                    Else
                        descuento = 0
                    End If
                    If Not IsDBNull(partidas.Rows(n)("total")) Then
                        total = partidas.Rows(n)("total")
                    Else
                        total = 0
                    End If
                    If Not IsDBNull(partidas.Rows(n)("iva")) Then
                        iva = partidas.Rows(n)("iva")
                    Else
                        iva = 0
                    End If
                    If Not IsDBNull(partidas.Rows(n)("retencion")) Then
                        retencion = partidas.Rows(n)("retencion")
                    Else
                        retencion = 0
                    End If
                    mostarFila("", referencia, concepto, detalle, cantidad, precio, subtotal, descuento, total, iva, retencion)
                Next
                mostarFila("", "", "", "", 0, 0, 0, 0, 0, 0, 0)

                ' Marking happens per note, so a failure partway through leaves the earlier notes
                ' already marked.
                execSql("UPDATE ing_albaranes SET estado='FACTURADO' WHERE id=" & webId & "", bdEmpresaServer)

            End If
        Next
    End Sub

    Private Sub txtSerie_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtSerie.SelectedIndexChanged
        ' The number is recalculated only when the user changes the series, which is when the
        ' combo has focus, and only for a new invoice. Series changes made by code while loading
        ' an invoice therefore keep its number.
        If txtSerie.Focused Then
            If lbId.Text = "" Then
                numeroFactura()
            End If
        End If
    End Sub

    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        ' lbejercicio holds "/yyyy", so removing the slash passes just the year.
        txtFecha.Text = formatoDDMM(txtFecha.Text, Me.lbejercicio.Text.Replace("/", ""))
    End Sub

    Private Sub btnFacturaAbono_Click(sender As Object, e As EventArgs) Handles btnFacturaAbono.Click
        If Me.lbId.Text <> "" Then
            frmProgreso.Show()
            ' The reference text is built before the id, series and date change, so it reads
            ' "year/number+series del dd/MM/yyyy" of the original invoice.
            Dim inserccion As String = "Abono correspondiente a la factura nº " + Me.lbejercicio.Text.Replace("/", "") + "/" + Me.txtNumero.Text + Me.txtSerie.Text + " del " + Me.txtFecha.Text + Me.lbejercicio.Text

            ' Clearing the lock and lbId makes the form treat this as a new invoice, the same test
            ' the series handler uses, and numeroFactura below gives it a fresh number with
            ' today's date.
            Me.chBloqueo.Checked = False
            Me.lbId.Text = ""
            Dim actividades = consultar("SELECT * FROM empresa_actividades WHERE id=" & txtActividad.SelectedValue & "", bdComunServer).Rows(0)
            ' Credit notes use the activity's serieabonos. A null value gives an empty series.
            If Not IsDBNull(actividades("serieabonos")) Then
                Me.txtSerie.Text = actividades("serieabonos")
            Else
                Me.txtSerie.Text = ""
            End If
            Me.txtFecha.Text = Format(Date.Now, "dd/MM")
            numeroFactura()

            ' filas is the last index. With no rows it is -1, so the loop is skipped and Math.Max
            ' keeps the bar maximum at 0.
            Dim filas As Integer = Me.lvListado.Items.Count - 1
            frmProgreso.pbProceso.Maximum = Math.Max(filas, 0)
            For i As Integer = 0 To filas

                Dim veces As String = Me.lvListado.Items(i).SubItems(1).Text
                ' Subitems 3, 5 and 7 are negated only when they are not empty. For example, "2"
                ' becomes -2 and is stored back as "-2".
                If Me.lvListado.Items(i).SubItems(3).Text <> "" Then
                    Me.lvListado.Items(i).SubItems(3).Text = -Me.lvListado.Items(i).SubItems(3).Text
                End If
                If Me.lvListado.Items(i).SubItems(5).Text <> "" Then
                    Me.lvListado.Items(i).SubItems(5).Text = -Me.lvListado.Items(i).SubItems(5).Text
                End If
                If Me.lvListado.Items(i).SubItems(7).Text <> "" Then
                    Me.lvListado.Items(i).SubItems(7).Text = -Me.lvListado.Items(i).SubItems(7).Text
                End If
                frmProgreso.progreso(i)
            Next
            ' After the negated items, a blank row and then a row with the reference text are
            ' appended.
            mostarFila("", "", "", "", 0, 0, 0, 0, 0, 0, 0)
            mostarFila("", "", inserccion, "", 0, 0, 0, 0, 0, 0, 0)
            frmProgreso.Close()
        End If
    End Sub

    Private Sub btnFacturae_Click(sender As Object, e As EventArgs) Handles btnFacturae.Click
        If Me.lbId.Text <> "" Then
            If Not Me.chBloqueo.Checked Then
                gravar()
            End If

            ' An e-invoice needs TRANSFERENCIA and a printed company account. If either is
            ' missing, only the message is shown.
            If Me.txtFormaPago.Text <> "TRANSFERENCIA" Or Me.chImprIbam.Checked = False Then
                MsgBox("Para poder generar una factura electronica, la forma de pago ha de ser TRANSFERENCIA y debe incluir el numero de cuenta de la empresa", vbInformation)
            Else
                Dim cliente = consultar("SELECT * FROM ing_clientes WHERE id=" & Me.lbidcliente.Text & "", bdEmpresaServer).Rows(0)
                ' All three FACe codes are required. With Yes, the customer editor opens and the
                ' method ends, so the user must click again. With No, nothing happens.
                If cliente("codigoGestor") = "" Or cliente("codigoTramitadora") = "" Or cliente("codigoContable") = "" Then
                    If MsgBox("Debe informar los datos FACe en el area de cliente, ¿Desea acerlo ahora?", vbInformation + vbYesNo, "Aviso") = vbYes Then
                        With frmEditarCliente
                            .cargarVias()
                            .cargarPaises()
                            .cargarRepresentantes()
                            .lbid.Text = Me.lbidcliente.Text
                            .cargarcliente()
                            .ShowDialog()
                        End With
                        Exit Sub
                    End If
                Else
                    Dim Numero As String = Me.txtNumero.Text
                    Dim seriefactura As String = Me.txtSerie.Text
                    Dim serieActividad As String = ""
                    Dim actividades = consultar("SELECT * FROM empresa_actividades WHERE id=" & Me.txtActividad.SelectedValue & "", bdComunServer)
                    If actividades.Rows.Count > 0 AndAlso Not IsDBNull(actividades.Rows(0)("seriefactura")) Then
                        serieActividad = actividades.Rows(0)("seriefactura")
                    End If
                    ' Slashes are removed from the number and series so the result can be used as
                    ' a file name.
                    Dim nombrefichero = ordenNumeroSerie(serieActividad, Numero, seriefactura).Replace("/", "")
                    Dim rutaRemota = ""

                    sfdPdf.Filter = ""
                    sfdPdf.Title = "Factura-e"
                    sfdPdf.FileName = "Factura_" & nombrefichero

                    ' Cancelling the dialog ends the method without generating anything.
                    If sfdPdf.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                    If sfdPdf.FileName <> "" Then
                        rutaRemota = sfdPdf.FileName
                    End If
                    generarar(Me.lbId.Text, rutaRemota)
                    MsgBox("Fichero generado correctamente, Para poder presentarlo debe firmarlo digitalmente con el programa AutoFirma", vbInformation, "Aviso")
                End If
            End If

        End If
    End Sub

    Private Sub btnVerifactu_Click(sender As Object, e As EventArgs) Handles btnVerifactu.Click
        If Me.lbId.Text <> "" Then
            emitirFacturas(Me.lbId.Text)
        End If
    End Sub

    Private Sub chIgic_Click(sender As Object, e As EventArgs) Handles chIgic.Click
        ' Checking IGIC clears and hides the surcharge and relabels both tax columns. Unchecking
        ' restores the IVA labels and shows the surcharge checkbox again, but leaves it unchecked.
        If chIgic.Checked Then
            chRecargo.Checked = False
            chRecargo.Visible = False
            lvListado.Columns(8).Text = "IGIC"
            lvTotales.Columns(3).Text = "IGIC"
        Else
            chRecargo.Visible = True
            lvListado.Columns(8).Text = "IVA"
            lvTotales.Columns(3).Text = "IVA"
        End If
    End Sub

    Private Sub imgVerifactu_Click(sender As Object, e As EventArgs) Handles imgVerifactu.Click
        ' By default the number goes before the series. If serieIquierda reports true for this
        ' activity's seriefactura, the order is reversed.
        Dim serie As String = txtNumero.Text + txtSerie.Text
        If serieIquierda(txtActividad.SelectedValue, "seriefactura") Then
            serie = txtSerie.Text + txtNumero.Text
        End If
        ' The dd/MM/yyyy date becomes dd-MM-yyyy, and the total is converted to the database
        ' decimal format before the URL is built and opened.
        Dim fecha As String = (txtFecha.Text + lbejercicio.Text).ToString.Replace("/", "-")
        AbrirConShell(urlVerifactu(RWEMPRESA("cif"), serie, fecha, formatoDecimalDb(txtTotal.Text)))


    End Sub

    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged

    End Sub
End Class
