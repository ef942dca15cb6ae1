' The form edits an invoice: it validates the invoice date, prints it, exports it to PDF, emails
' it, fills line items from products or from delivery notes, and reorders line items. Printing,
' PDF export and email share one first step: unless chBloqueo is ticked and as long as a total
' exists, gravarFactura and generarRecibos run, so the output routines read the stored invoice by
' the id in lbidfactura. The invoice date is the day/month in txtFecha joined to the year in
' lbejercicio, and that date is passed to the VAT and withholding lookups. Company settings come
' from RWEMPRESA, user permissions from RWUSUARIOACTIVO and the PDF destination from RWCONTROL.
Partial Public Class frmEditarFactura
    Inherits System.Windows.Forms.Form

    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus


        ' formatoDDMM receives the fiscal year with its slashes stripped, and the database date is
        ' then built by appending the raw lbejercicio text to the normalised day/month.
        txtFecha.Text = formatoDDMM(txtFecha.Text, lbejercicio.Text.Replace("/", ""))
        Dim fecha As String = formatoFechaDb(txtFecha.Text + lbejercicio.Text)
        ' The tax-deadline check runs only when the user has a non-zero permisoObligaciones and
        ' the company has modobligaciones set. A rejected date is cleared and focused, and the
        ' exit skips the reloads below.
        If RWUSUARIOACTIVO("permisoObligaciones") <> 0 Then
            If RWEMPRESA("modobligaciones") = True Then
                If comprovarFechaImpuestos(fecha) = False Then
                    txtFecha.Text = ""
                    txtFecha.Focus()
                    Exit Sub
                End If
            End If
        End If


        ' VAT/withholding and due dates depend on the date, so they are recomputed only after a
        ' date has been accepted.
        cargarIvasRetenciones()
        cargarVencimientos()

    End Sub

    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        impresionFactura(False)
    End Sub
    Private Sub btnImprimirTitulares_ButtonClick(sender As Object, e As EventArgs) Handles btnImprimirTitulares.ButtonClick
        impresionFactura(False)
    End Sub
    Private Sub ImprimirSoloTitularesDeAlbaranToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImprimirSoloTitularesDeAlbaranToolStripMenuItem.Click
        impresionFactura(True)
    End Sub
    ''' <summary>
    ''' When chBloqueo is ticked, or the total is empty, nothing is saved and whatever is already
    ''' stored under lbidfactura is printed. The titulares flag is passed through to imprimirFactura
    ''' unchanged.
    ''' </summary>
    Private Sub impresionFactura(titulares As Boolean)

        If chBloqueo.Checked = False Then
            If Not txtTotalFactura.Text = "" Then
                gravarFactura()
                generarRecibos()
            End If
        End If
        modIngresos.imprimirFactura(lbidfactura.Text, 1, titulares, RWEMPRESA)
    End Sub
    Private Sub txtRetPartida_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtRetPartida.SelectedIndexChanged
        ' The withholding type label depends on both the selected withholding and the invoice
        ' date, so a rate that differs by date shows the value in force on that date.
        lbTipoRetencionPartida.Text = retencionTipo(txtRetPartida.Text, formatoFechaDb(txtFecha.Text + lbejercicio.Text))
    End Sub

    Private Sub txtPlazo1_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPlazo1.KeyUp
        ' Each key released in any of the four term boxes recalculates the due dates at once, so
        ' partial values are also evaluated.
        cargarVencimientos()
    End Sub

    Private Sub txtPlazo2_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPlazo2.KeyUp
        cargarVencimientos()
    End Sub

    Private Sub txtPlazo3_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPlazo3.KeyUp
        cargarVencimientos()
    End Sub

    Private Sub txtPlazo4_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPlazo4.KeyUp
        cargarVencimientos()

    End Sub

    ''' <summary>
    ''' A header line with only a concept is inserted first, then one invoice line for each
    ''' delivery-note line. Finally the list is reloaded and the note is marked FACTURADO, so it is
    ''' flagged only after its lines were written.
    ''' </summary>
    Public Sub importarAlbaran(idalbaran As Integer)
        ' An invoice with no id yet is saved first, so the inserts below have an idfactura to
        ' reference.
        If lbidfactura.Text = "" Then
            gravarFactura()
        End If
        ' Rows(0) is read unguarded, so an id with no matching delivery note raises an exception
        ' before anything is inserted.
        Dim rwa As DataRow = consultar("SELECT * FROM ing_albaranes WHERE id=" & idalbaran, bdEmpresaServer).Rows(0)
        Dim conceptoPartida As String
        ' For example, note number 15 with obra "Nave" gives ">>>ALBARAN Nº 15 del <fecha> Obra:
        ' Nave". A null or empty obra leaves the " Obra:" part off.
        conceptoPartida = ">>>ALBARAN Nº " & rwa("numero") & " del " & rwa("fecha")
        If IsDBNull(rwa("obra")) = False Then
            If Not rwa("obra") = "" Then
                conceptoPartida &= " Obra: " & rwa("obra")
            End If
        End If
        conceptoPartida = conceptoPartida
        execSql("INSERT INTO ing_facturaspartidas(idfactura,  concepto) VALUES (" & lbidfactura.Text & ", '" & conceptoPartida.Replace("'", "''") & "')", bdEmpresaServer)

        Dim dtpAlbaranes As DataTable = consultar("SELECT * FROM ing_albaranespartidas WHERE idalbaran=" & idalbaran, bdEmpresaServer)

        ' A note without lines still leaves the header line in the invoice.
        If dtpAlbaranes.Rows.Count = 0 Then


        Else
            For i = 0 To dtpAlbaranes.Rows.Count - 1
                Dim referencia As String = ""
                ' A null reference becomes an empty string, so the insert always gets a quoted
                ' value.
                If IsDBNull(dtpAlbaranes.Rows(i)("referencia")) = False Then


                    referencia = dtpAlbaranes.Rows(i)("referencia")
                End If
                Dim concepto As String = dtpAlbaranes.Rows(i)("concepto")


                ' Amounts go through formatoDecimalDb and are written as quoted strings. Quotes
                ' are doubled like every other text value here.
                Dim cantidad As String = formatoDecimalDb(dtpAlbaranes.Rows(i)("cantidad"))
                Dim precio As String = formatoDecimalDb(dtpAlbaranes.Rows(i)("precio"))
                Dim subtotal As String = formatoDecimalDb(dtpAlbaranes.Rows(i)("subtotal"))
                Dim dto As String = formatoDecimalDb(dtpAlbaranes.Rows(i)("dto"))
                Dim total As String = formatoDecimalDb(dtpAlbaranes.Rows(i)("total"))
                Dim iva As String = formatoDecimalDb(dtpAlbaranes.Rows(i)("iva"))
                Dim cuotaiva As String = formatoDecimalDb(dtpAlbaranes.Rows(i)("cuotaiva"))
                Dim ret As String = formatoDecimalDb(dtpAlbaranes.Rows(i)("retencion"))
                Dim cuotaret As String = formatoDecimalDb(dtpAlbaranes.Rows(i)("cuotaretencion"))

                ' orden is the zero-based position within this note, so every import numbers its
                ' lines from 0 regardless of lines already on the invoice.
                execSql("INSERT INTO ing_facturaspartidas (orden, idfactura, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion) VALUES (" & i & ", " & lbidfactura.Text &
                        ", '" & referencia.Replace("'", "''") &
                        "', '" & concepto.Replace("'", "''") &
                        "', '" & cantidad.Replace("'", "''") &
                        "', '" & precio.Replace("'", "''") &
                         "', '" & subtotal.Replace("'", "''") &
                         "', '" & dto.Replace("'", "''") &
                        "', '" & total.Replace("'", "''") &
                         "', '" & iva.Replace("'", "''") &
                         "', '" & cuotaiva.Replace("'", "''") &
                         "', '" & ret.Replace("'", "''") &
                        "', '" & cuotaret.Replace("'", "''") &
                         "')", bdEmpresaServer)
            Next

        End If
        ' The index passed is the last index of the list as it stood before the new lines were
        ' loaded.
        cargarListaPartidas(lvListado.Items.Count - 1)

        execSql("UPDATE ing_albaranes SET estado='FACTURADO' WHERE id=" & idalbaran, bdEmpresaServer)
    End Sub

    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        guardarFacturaPdf(False)
    End Sub
    Private Sub btnGuardarPdfTitulares_ButtonClick(sender As Object, e As EventArgs) Handles btnGuardarPdfTitulares.ButtonClick
        guardarFacturaPdf(False)
    End Sub
    Private Sub GuardarPDFSoloTitularesDeAlbaranesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GuardarPDFSoloTitularesDeAlbaranesToolStripMenuItem.Click
        guardarFacturaPdf(True)
    End Sub
    ''' <summary>
    ''' The PDF name is "Factura Num. &lt;number&gt; - &lt;client&gt;" with ".pdf" added at the end.
    ''' With destination "Guardar" the user picks the path in a dialog. Any other opcionespdf value
    ''' passes just the bare name to facturaPdf together with that destination.
    ''' </summary>
    Private Sub guardarFacturaPdf(titulares As Boolean)
        If chBloqueo.Checked = False Then
            If Not txtTotalFactura.Text = "" Then
                gravarFactura()
                generarRecibos()
            End If
        End If
        Dim destino As String = "Guardar"
        ' A null opcionespdf keeps the default "Guardar".
        If Not IsDBNull(RWCONTROL("opcionespdf")) Then
            destino = RWCONTROL("opcionespdf")
        End If

        Dim archivo As String = ""

        Dim cliente As String = txtNombreCliente.Text

        Dim numero As String = txtNumero.Text
        Dim serie As String = txtSerie.Text

        Dim serieempresa As String = ""
        ' The series comes from the selected activity. If no row is found or seriefactura is null,
        ' serieempresa stays empty for ordenNumeroSerie.
        Dim dta As DataTable = consultar("SELECT * FROM empresa_actividades WHERE id=" & txtActividad.SelectedValue & "", bdComunServer)
        If dta.Rows.Count > 0 Then
            If Not IsDBNull(dta.Rows(0)("seriefactura")) Then
                serieempresa = dta.Rows(0)("seriefactura")
            End If
        End If

        Dim numerorden As String = ordenNumeroSerie(serieempresa, numero, serie)
        ' Slashes are removed because "/" cannot appear in a Windows file name. For example,
        ' "A/12" becomes "A12".
        numerorden = numerorden.Replace("/", "")
        If destino = "Guardar" Then

            With sfdPdf
                .Filter = ""
                .Title = "Impresion de factura en PDF"
                .FileName = "Factura Num. " & numerorden & " - " & cliente.Trim
                ' Cancelling the dialog ends here, after the invoice was already saved, without
                ' producing a PDF.
                If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                If Not .FileName = "" Then
                    archivo = sfdPdf.FileName

                End If
            End With
        Else
            archivo = "Factura Num. " & numerorden & " - " & cliente.Trim
        End If

        ' ".pdf" is appended here to whichever name was chosen, whether it came from the dialog or
        ' was built above.
        modIngresos.facturaPdf(lbidfactura.Text, archivo & ".pdf", destino, titulares, RWEMPRESA)

    End Sub


    ''' <summary>
    ''' F4 opens the product picker modally with a comma-separated list of the tabs enabled for the
    ''' company. For example, services and machinery give "tpServicios,tpMaquinaria". Unlike
    ''' btnBuscarPartida, it does not call cargarGrupos.
    ''' </summary>
    Private Sub txtReferenciaPartida_KeyDown(sender As Object, e As KeyEventArgs) Handles txtReferenciaPartida.KeyDown
        Select Case e.KeyCode

            Case Keys.F4

                With frmListaProductos
                    .lbDestino.Text = "editarfactura"
                    Dim tipoSeleccion As String = ""
                    If RWEMPRESA("almServicios") = True Then
                        tipoSeleccion &= "tpServicios"
                    End If
                    If RWEMPRESA("almMateriales") = True Then
                        If Not tipoSeleccion = "" Then
                            tipoSeleccion &= ","
                        End If
                        tipoSeleccion &= "tpMateriales"

                    End If
                    If RWEMPRESA("almMaquinaria") = True Then
                        If Not tipoSeleccion = "" Then
                            tipoSeleccion &= ","
                        End If
                        tipoSeleccion &= "tpMaquinaria"
                    End If
                    .tabActivos(tipoSeleccion)
                    .cargarListado()
                    .ShowDialog()
                    ' After the picker closes, a filled concept means a product was placed in the
                    ' line, so focus jumps to the quantity.
                    If Not txtConceptoPartida.Text = "" Then
                        txtCantidadPartida.Focus()
                    Else
                        txtConceptoPartida.Focus()
                    End If

                End With

        End Select

    End Sub
    ''' <summary>
    ''' The lookup is an exact match on the reference. With no match, concept, price and discount
    ''' are cleared, but the VAT and withholding boxes keep their previous values.
    ''' </summary>
    Sub productoReferencia()
        Dim dt As DataTable = consultar("SELECT * FROM alm_productos WHERE referencia='" & txtReferenciaPartida.Text.Replace("'", "''") & "'", bdEmpresaServer)
        If dt.Rows.Count = 0 Then
            txtConceptoPartida.Text = ""
            txtPrecioPartida.Text = ""
            txtDtoPartida.Text = ""

        Else
            txtConceptoPartida.Text = dt.Rows(0)("concepto")
            ' FormatNumber with -1 decimal places uses the regional default number of decimals.
            txtPrecioPartida.Text = FormatNumber(PrecioVenta(dt.Rows(0)), -1)
            ' A product discount of 0 leaves the discount empty.
            txtDtoPartida.Text = ""
            ' A stored discount of 0 is shown as empty rather than "0".
            If Not dt.Rows(0)("dto") = 0 Then
                txtDtoPartida.Text = dt.Rows(0)("dto")

            End If
            ' VAT and withholding are resolved from the product's types at the invoice date, so
            ' the date should be set before the reference.
            txtIvaPartida.Text = ivaValor(dt.Rows(0)("tipoiva"), formatoFechaDb(txtFecha.Text + lbejercicio.Text))
            txtRetPartida.Text = retencionValor(dt.Rows(0)("tiporetencion"), formatoFechaDb(txtFecha.Text + lbejercicio.Text))
        End If
    End Sub
    Private Sub txtReferenciaPartida_TextChanged(sender As Object, e As EventArgs) Handles txtReferenciaPartida.TextChanged
        ' The lookup runs on every keystroke, so the line fields stay cleared until the typed text
        ' exactly matches a reference.
        productoReferencia()
    End Sub

    Private Sub txtReferenciaPartida_LostFocus(sender As Object, e As EventArgs) Handles txtReferenciaPartida.LostFocus
        If Not txtConceptoPartida.Text = "" Then
            txtCantidadPartida.Focus()
        Else
            txtConceptoPartida.Focus()
        End If
    End Sub

    Private Sub btnBuscarPartida_Click(sender As Object, e As EventArgs) Handles btnBuscarPartida.Click
        With frmListaProductos
            .lbDestino.Text = "editarfactura"
            Dim tipoSeleccion As String = ""
            If RWEMPRESA("almServicios") = True Then
                tipoSeleccion &= "tpServicios"
            End If
            If RWEMPRESA("almMateriales") = True Then
                If Not tipoSeleccion = "" Then
                    tipoSeleccion &= ","
                End If
                tipoSeleccion &= "tpMateriales"
                .cargarGrupos()

            End If
            If RWEMPRESA("almMaquinaria") = True Then
                If Not tipoSeleccion = "" Then
                    tipoSeleccion &= ","
                End If
                tipoSeleccion &= "tpMaquinaria"
            End If
            .tabActivos(tipoSeleccion)
            .cargarListado()
            .ShowDialog()
        End With
        If Not txtConceptoPartida.Text = "" Then
            txtCantidadPartida.Focus()
        Else
            txtConceptoPartida.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The handler runs for both chRecargo and chIgic, but only chRecargo's state is written to the
    ''' client record. The Boolean is concatenated into the SQL as True or False. Lines are reloaded
    ''' only when the totals list already has rows.
    ''' </summary>
    Private Sub chRecargo_Click(sender As Object, e As EventArgs) Handles chRecargo.Click, chIgic.Click
        execSql("UPDATE ing_clientes SET recargo=" & chRecargo.Checked & "  WHERE id=" & lbidcliente.Text, bdEmpresaServer)
        If lvTotales.Items.Count = 0 Then
            Exit Sub
        End If
        cargarListaPartidas(lvListado.Items.Count - 1)

    End Sub

    ''' <summary>
    ''' The button toggles the specifications box between editing and read-only. Leaving edit mode
    ''' reloads escificacionfactura for the company in frmPrincipal.lbId, discarding anything typed.
    ''' The button image shows which mode is active.
    ''' </summary>
    Private Sub btnModificarEspecificaciones_Click(sender As Object, e As EventArgs) Handles btnModificarEspecificaciones.Click
        If txtEspecificaciones.ReadOnly = True Then
            With txtEspecificaciones
                .BorderStyle = BorderStyle.Fixed3D
                .BackColor = SystemColors.Window
                .ReadOnly = False
                .Focus()
                btnModificarEspecificaciones.Image = My.Resources.Resources.dialog_cancel_5
            End With

        Else
            With txtEspecificaciones
                txtEspecificaciones.Text = consultar("SELECT * FROM empresas WHERE id= " & frmPrincipal.lbId.Text & "", bdComunServer).Rows(0)("escificacionfactura")
                .BorderStyle = BorderStyle.None
                ' BackColor here is the form's own background colour, so the read-only box blends
                ' into the form.
                .BackColor = BackColor
                .ReadOnly = True
                .Focus()
                btnModificarEspecificaciones.Image = My.Resources.Resources.draw_freehand
            End With
        End If
    End Sub


    ''' <summary>
    ''' The invoice is saved first, then the company's mail settings and the client's address are
    ''' checked in loops. Next the PDF is generated into the tmp data folder and sent. Only a
    ''' successful send sets enviado on the invoice.
    ''' </summary>
    Private Sub btnEnviarEmail_Click(sender As Object, e As EventArgs) Handles btnEnviarEmail.Click
        If chBloqueo.Checked = False Then
            If Not txtTotalFactura.Text = "" Then
                gravarFactura()
                generarRecibos()
            End If
        End If
        If Not lbidfactura.Text = "" Then
            Dim dtEMpresa As DataRow = consultar("SELECT * FROM  empresas WHERE id=" & frmPrincipal.lbId.Text & "", bdComunServer).Rows(0)
            ' The loop repeats until email, server and password are all non-empty, re-reading the
            ' company row after each edit dialog. Answering No cancels the whole send.
            Do While dtEMpresa("email") = "" Or dtEMpresa("emailservidor") = "" Or dtEMpresa("emailclave") = ""
                If MsgBox("La empresa " & dtEMpresa("nombre") & " configurado correctamente email, ¿Desea configurarlo ahora?", vbInformation + vbYesNo, "Aviso") = vbYes Then
                    With frmEditarEmpresa
                        .cargarVias()
                        .cargarPaises()
                        .lbid.Text = dtEMpresa("id")
                        .cargardatos()
                        .Text = "Modificar Empresa"
                        .ShowDialog()
                    End With

                    dtEMpresa = consultar("SELECT * FROM  empresas WHERE id=" & frmPrincipal.lbId.Text & "", bdComunServer).Rows(0)
                Else
                    Exit Sub
                End If
            Loop
            Dim carpeta As String = CarpetaDatos() & "\tmp"
            Try
                ' The temp folder is deleted with its contents, ignoring any error such as the
                ' folder not existing, and is then recreated. This way only the current attachment
                ' is left in it.
                My.Computer.FileSystem.DeleteDirectory(carpeta, FileIO.DeleteDirectoryOption.DeleteAllContents)
            Catch ex As Exception

            End Try
            If IO.Directory.Exists(carpeta) = False Then
                MkDir(carpeta)
            End If
            Dim archivo As String = ""
            Dim cuerpoemail As String = ""
            Dim asunto As String = ""
            Dim rwcliente As DataRow = consultar("SELECT ing_clientes.* FROM ing_clientes INNER JOIN ing_facturas ON ing_clientes.id = ing_facturas.idcliente WHERE (((ing_facturas.id)=" & lbidfactura.Text & "))", bdEmpresaServer).Rows(0)
            ' Answering No only leaves this loop. The progress form still opens, but the check
            ' below skips generating and sending when the email is still empty.
            Do While rwcliente("email") = ""
                If MsgBox("El cliente " & rwcliente("nombre") & " no tiene el email informado, ¿Desea informarlo ahora?", vbInformation + vbYesNo, "Aviso") = vbYes Then
                    With frmEditarCliente
                        .cargarVias()
                        .cargarPaises()
                        .lbid.Text = rwcliente("id")
                        .cargarcliente()
                        .ShowDialog()

                    End With

                    rwcliente = consultar("SELECT ing_clientes.* FROM ing_clientes INNER JOIN ing_facturas ON ing_clientes.id = ing_facturas.idcliente WHERE (((ing_facturas.id)=" & lbidfactura.Text & "))", bdEmpresaServer).Rows(0)
                Else
                    Exit Do
                End If

            Loop
            frmProgreso.Show()
            frmProgreso.pbProceso.Maximum = 100
            If Not rwcliente("email") = "" Then

                ' The leading backslash joins the name to carpeta, giving <datos>\tmp\Fact.
                ' <number>.pdf.
                archivo = "\Fact. " & txtNumero.Text & ".pdf"


                frmProgreso.progreso(10)
                Threading.Thread.Sleep(100)
                modIngresos.facturaPdf(lbidfactura.Text, carpeta & archivo, "Guardar", False, RWEMPRESA)

                frmProgreso.progreso(60)

                Threading.Thread.Sleep(100)
                asunto = "Factura numero " & txtNumero.Text & " de " & dtEMpresa("nombre") & " para el cliente " & rwcliente("nombrecomercial")
                cuerpoemail = "Adjunto se le remite la factura numero " & txtNumero.Text & " de la empresa " & dtEMpresa("nombre")
                frmProgreso.progreso(70)
                Threading.Thread.Sleep(100)
                ' enviar receives the company address, server, IMAP server, password and SSL flag.
                ' A False result leaves enviado unchanged and shows no message here.
                If enviar(dtEMpresa("email"), asunto, rwcliente("email"), cuerpoemail, carpeta & archivo, dtEMpresa("emailservidor"), dtEMpresa("emailservidorImap"), dtEMpresa("emailclave"), dtEMpresa("emailSsl")) = True Then
                    execSql("UPDATE ing_facturas SET enviado=True WHERE id=" & lbidfactura.Text, bdEmpresaServer)
                End If
                frmProgreso.progreso(98)
                Threading.Thread.Sleep(100)

            End If
            frmProgreso.progreso(100)
            Threading.Thread.Sleep(100)
            frmProgreso.Close()

        End If
    End Sub


    ''' <summary>
    ''' Ctrl+Up and Ctrl+Down move the selected line. This is ignored when the invoice is locked or
    ''' has fewer than two lines.
    ''' </summary>
    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        If chBloqueo.Checked = True Then Exit Sub
        If Not lvListado.Items.Count > 1 Then Exit Sub
        Select Case e.KeyData
            Case Keys.Control Or Keys.Up
                MoverSeleccion(Function(index As Integer) index = 0, Function(index As Integer) index - 1)
            Case Keys.Control Or Keys.Down
                MoverSeleccion(Function(index As Integer) index = lvListado.Items.Count - 1, Function(index As Integer) index + 1)
        End Select
    End Sub
    ''' <summary>
    ''' validacion stops the move at the edge of the list and operacion gives the target index. The
    ''' item is removed before it is reinserted, so moving index 3 down removes it and inserts it at
    ''' 4, placing it after its former neighbour. Only the list view order changes in this method.
    ''' </summary>
    Private Sub MoverSeleccion(validacion As Func(Of Integer, Boolean), operacion As Func(Of Integer, Integer))
        If lvListado.SelectedItems.Count = 0 Then Return
        Dim itemSeleccionado = lvListado.SelectedItems(0)

        If validacion(itemSeleccionado.Index) Then Return

        Dim nuevoIndex = operacion(itemSeleccionado.Index)

        lvListado.Items.RemoveAt(itemSeleccionado.Index)
        lvListado.Items.Insert(nuevoIndex, itemSeleccionado)
        lvListado.Focus()
        lvListado.Items(nuevoIndex).Selected = True
    End Sub

    Private Sub txtCif_TextChanged(sender As Object, e As EventArgs) Handles txtCif.TextChanged

    End Sub

    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' A client must be chosen first. The delivery-note list then opens for the current calendar
    ''' year with pending-to-invoice selected, destination "editarFactura" and its accept button
    ''' shown.
    ''' </summary>
    Private Sub btnImportarPartidas_Click(sender As Object, e As EventArgs) Handles btnImportarPartidas.Click
        If lbidcliente.Text = "" Then
            MsgBox("Ponga primero los datos del cliente", vbInformation, "Aviso")
            txtCif.Focus()
            Exit Sub
        End If
        With frmListadoAlbaranes
            .udEjercicio.Value = Date.Now.Year
            .txtTipoBusqueda.Text = "contenido"
            .lbDestino.Text = "editarFactura"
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
End Class
