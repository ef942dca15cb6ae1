' Produces the invoice PDF, lets the user edit the printed specifications, reorders lines from the
' keyboard, creates a credit note from the current invoice, and moves the invoice to the bin.
' lbidfactura holds the current invoice id, and an empty value means the invoice has not been
' saved yet. When chBloqueo is checked, it blocks reordering and the automatic save before the
' PDF. The credit note calls numeroFactura and gravarFactura in sequence and writes its lines
' under the id that lbidfactura holds after that save.
Partial Public Class frmEditarFacturaPiezas
    Inherits System.Windows.Forms.Form

    Private Sub guardarFacturaPdf(titulares As Boolean)
        ' An unlocked invoice that has a total is saved before the PDF is produced.
        If chBloqueo.Checked = False AndAlso txtTotalFactura.Text <> "" Then gravarFactura()
        Dim imprimir As String = "Guardar"
        ' "Guardar" is the default mode. A non-null opcionespdf setting replaces it, and the mode
        ' is passed on to facturaPdf.
        If Not IsDBNull(RWCONTROL("opcionespdf")) Then imprimir = RWCONTROL("opcionespdf")
        Dim nombaux As String = ""
        Dim nombreCliente As String = txtNombreCliente.Text
        Dim numero As String = txtNumero.Text
        Dim serie As String = txtSerie.Text
        Dim seriefactura As String = ""
        Dim dtActividad = consultar("SELECT * FROM empresa_actividades WHERE id=" & txtActividad.SelectedValue & "", bdComunServer)
        ' seriefactura stays empty when the activity row is missing or its column is null.
        If dtActividad.Rows.Count > 0 AndAlso Not IsDBNull(dtActividad.Rows(0)("seriefactura")) Then seriefactura = dtActividad.Rows(0)("seriefactura")
        Dim numSerieDoc As String = ordenNumeroSerie(seriefactura, numero, serie)
        ' Slashes are removed because the number becomes part of a file name, where "/" separates
        ' folders.
        numSerieDoc = numSerieDoc.Replace("/", "")
        If imprimir = "Guardar" Then
            With sfdPdf
                .Filter = ""
                .Title = "Impresion de factura en PDF"
                .FileName = "Factura Num. " & numSerieDoc & " - " & nombreCliente.Trim
                ' Cancelling the save dialog ends the method with no PDF produced.
                If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                If .FileName <> "" Then nombaux = sfdPdf.FileName
            End With
        Else
            ' In any mode other than "Guardar", no dialog is shown and the name has no folder.
            nombaux = "Factura Num. " & numSerieDoc & " - " & nombreCliente.Trim
        End If
        modDrarinor.facturaPdf(CInt(lbidfactura.Text), nombaux & ".pdf", imprimir, titulares)
    End Sub

    Private Sub btnModificarEspecificaciones_Click(sender As System.Object, e As System.EventArgs) Handles btnModificarEspecificaciones.Click
        ' While the box is read-only, the button unlocks it for editing. Otherwise the button
        ' reloads the company's stored text, discards anything typed, and locks the box again.
        If txtEspecificaciones.ReadOnly = True Then
            With txtEspecificaciones
                .BorderStyle = BorderStyle.Fixed3D
                .BackColor = System.Drawing.SystemColors.Window
                .ReadOnly = False
                .Focus()
            End With
            btnModificarEspecificaciones.Image = My.Resources.dialog_cancel_5
        Else
            With txtEspecificaciones
                txtEspecificaciones.Text = consultar("SELECT * FROM empresas WHERE id= " & frmPrincipal.lbId.Text & "", bdComunServer).Rows(0)("escificacionfactura").ToString()
                .BorderStyle = BorderStyle.None
                .BackColor = Me.BackColor
                .ReadOnly = True
                .Focus()
            End With
            btnModificarEspecificaciones.Image = My.Resources.draw_freehand
        End If
    End Sub

    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        ' Lines can be reordered only while the invoice is unlocked and has at least two lines.
        If chBloqueo.Checked = False AndAlso lvListado.Items.Count > 1 Then
            Select Case e.KeyData
                Case Keys.Control Or Keys.Up
                    ' validacion blocks the move at the list edge, and operacion gives the target
                    ' index. For example, Ctrl+Up on index 2 moves the line to index 1.
                    MoverSeleccion(Function(index) index = 0, Function(index) index - 1)
                Case Keys.Control Or Keys.Down
                    MoverSeleccion(Function(index) index = lvListado.Items.Count - 1, Function(index) index + 1)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Only the ListView order changes here, and nothing is written to the database. The same item
    ''' object is removed and reinserted. In a five-item list, moving index 2 down removes it and
    ''' inserts it at 3, so it lands after the line that was at 3.
    ''' </summary>
    Private Sub MoverSeleccion(validacion As Func(Of Integer, Boolean), operacion As Func(Of Integer, Integer))
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        Dim item = lvListado.SelectedItems(0)
        If Not validacion(item.Index) Then
            Dim idNuevoIndex As Integer = operacion(item.Index)
            lvListado.Items.RemoveAt(item.Index)
            lvListado.Items.Insert(idNuevoIndex, item)
            lvListado.Focus()
            lvListado.Items(idNuevoIndex).Selected = True
        End If
    End Sub

    Private Sub btnImportarPartidas_Click(sender As Object, e As EventArgs)
        ' Importing needs a customer first. The delivery-note list then opens modally, filtered to
        ' the current year and to notes still pending invoicing.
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
    Private Sub btnFacturaAbono_Click(sender As System.Object, e As System.EventArgs) Handles btnFacturaAbono.Click
        ' Only a saved invoice can produce a credit note.
        If lbidfactura.Text <> "" Then
            frmProgreso.Show()
            ' The text is built before the fields are overwritten, because it quotes the original
            ' year, number, series and date.
            Dim observacion As String = "Abono correspondiente a la factura nº " & lbejercicio.Text.Replace("/", "") & "/" & txtNumero.Text & txtSerie.Text & " del " & txtFecha.Text & lbejercicio.Text
            chBloqueo.Checked = False
            lbidfactura.Text = ""
            ' The new invoice uses the activity's serieabonos series (or none) and today's date.
            ' numeroFactura then proposes the next number in that series.
            Dim datosActividad As DataRow = consultar("SELECT * FROM empresa_actividades WHERE id=" & txtActividad.SelectedValue & "", bdComunServer).Rows(0)
            If Not IsDBNull(datosActividad("serieabonos")) Then
                txtSerie.Text = datosActividad("serieabonos")
            Else
                txtSerie.Text = ""
            End If
            txtFecha.Text = Format(Date.Now, "dd/MM")
            lbejercicio.Text = "/" & Date.Now.Year
            numeroFactura()
            gravarFactura()
            Dim maximo As Integer = lvListado.Items.Count - 1
            ' The maximum is the last index, which matches the final progreso(i) call.
            frmProgreso.pbProceso.Maximum = maximo
            For i = 0 To maximo
                Dim referencia As String = ""
                Dim concepto As String = lvListado.Items(i).SubItems(1).Text
                Dim cantidad As Double
                Dim precio As Double
                Dim subtotal As Double
                Dim dto As Double
                Dim total As Double
                Dim iva As Double
                Dim irpf As Double
                ' Only the quantity is negated, so subtotal and total come out negative. For
                ' example, quantity 2, price 10 and discount 5 give cantidad -2, subtotal -20 and
                ' total -19. With VAT at 21 the cuotaiva is -3.99, and with withholding at 15 the
                ' cuotaretencion is 2.85. Subtotal and total are recalculated here rather than
                ' read from columns 4 and 6.
                If lvListado.Items(i).SubItems(2).Text <> "" Then cantidad = -lvListado.Items(i).SubItems(2).Text Else cantidad = 0
                If lvListado.Items(i).SubItems(3).Text <> "" Then precio = lvListado.Items(i).SubItems(3).Text Else precio = 0
                If lvListado.Items(i).SubItems(5).Text <> "" Then dto = lvListado.Items(i).SubItems(5).Text Else dto = 0
                If lvListado.Items(i).SubItems(7).Text <> "" Then iva = lvListado.Items(i).SubItems(7).Text Else iva = 0
                If lvListado.Items(i).SubItems(8).Text <> "" Then irpf = lvListado.Items(i).SubItems(8).Text Else irpf = 0
                subtotal = cantidad * precio
                total = subtotal - subtotal * dto / 100
                execSql("INSERT INTO ing_facturaspartidasPiezas (idfactura, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion)" &
                        "VALUES(" & lbidfactura.Text & ", '" & referencia & "', '" & concepto.Replace("'", "''") & "', '" & formatoDecimalDb(cantidad) & "', '" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(subtotal) & "', '" & formatoDecimalDb(dto) & "', '" & formatoDecimalDb(total) & "', '" & formatoDecimalDb(iva) & "', '" & formatoDecimalDb(total * iva / 100) & "', '" & formatoDecimalDb(irpf) & "', '" & formatoDecimalDb(-(total * irpf / 100)) & "')", bdEmpresaServer)
                frmProgreso.progreso(i)
            Next
            ' A blank zero line and then a line carrying the reference text are appended after the
            ' copied lines.
            execSql("INSERT INTO ing_facturaspartidasPiezas (idfactura, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion)" &
                    "VALUES(" & lbidfactura.Text & ", '', '', '0', '0', '0', '0', '0', '0', '0', '0', '0')", bdEmpresaServer)
            execSql("INSERT INTO ing_facturaspartidasPiezas (idfactura, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion)" &
                    "VALUES(" & lbidfactura.Text & ", '', '" & observacion.Replace("'", "''") & "', '0', '0', '0', '0', '0', '0', '0', '0', '0')", bdEmpresaServer)
            frmProgreso.Close()
            ' The invoice is saved again after the list is reloaded with the new lines.
            cargarListaPartidas(0)
            gravarFactura()
        End If
    End Sub

    Private Sub lbMencion_DoubleClick(sender As Object, e As EventArgs) Handles lbMencion.DoubleClick
        ' The exemption dialog opens only when both an exemption id and its text are present.
        If lbIdMencion.Text <> "" And lbMencion.Text <> "" Then
            With frmMotivosExencionIva
                .lbDestino.Text = "factura"
                .cargarDatos()
                .ShowDialog()
            End With
        End If
    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        ' An unsaved invoice touches no table: confirming only disposes the form.
        If lbidfactura.Text = "" Then
            If MsgBox("¿Seguro que deseas eliminar la factura numero " & txtNumero.Text & " de " & txtNombreCliente.Text, vbQuestion + vbYesNo, "Pregunta") = vbYes Then
                Me.Dispose()
            End If
            Exit Sub
        End If
        Dim row = consultar("SELECT * FROM ing_facturasPiezas WHERE id=" & lbidfactura.Text & "", bdEmpresaServer).Rows(0)
        ' The number in the message comes from the stored row, not from the text box.
        If MsgBox("¿Seguro que deseas eliminar la factura numero " & row("numero") & " de " & txtNombreCliente.Text, vbQuestion + vbYesNo, "Pregunta") = vbYes Then

            ' The invoice is only marked as binned and stamped in sincronizado, while its receipts
            ' are deleted outright.
            execSql("UPDATE ing_facturasPiezas SET papelera=True, sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbidfactura.Text & "", bdEmpresaServer)
            execSql("DELETE FROM ing_recibos WHERE idfactura=" & lbidfactura.Text & "", bdEmpresaServer)
            ' origen has the form prefix_id. For example, "hpdEditarReserva_57" clears idfactura
            ' on reservation 57. Any other prefix is ignored.
            If row("origen") <> "" Then
                Dim origen As String() = row("origen").ToString.Split("_")
                Select Case origen(0)
                    Case "hpdEditarReserva" : execSql("UPDATE hpd_reservas SET idfactura=0 WHERE id=" & origen(1) & "", bdEmpresaServer)
                End Select
            End If
            ' Accounting entries are removed under the "Fact. Expedida" type before the form
            ' closes.
            modContabilidad.eliminarAsientos(lbidfactura.Text, "Fact. Expedida")
            Me.Dispose()
        End If
    End Sub

    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged

    End Sub

    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
    End Sub
End Class
