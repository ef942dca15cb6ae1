' Handles the proforma's PDF export, the import of delivery-note lines and the conversion into an
' invoice for the frmEditarProformaExt form. The record id in lbId, the activity chosen in
' txtActividad and the rows of lvListado are the state these handlers share. The PDF export and
' the invoice conversion both call gravar first unless chBloqueo is checked, then build their
' output from the current form. Imported delivery notes go through mostarFila and are then flagged
' in ing_albaranes. The conversion fills frmEditarFacturaExt, shows it modally and then closes
' this form.
Partial Public Class frmEditarProformaExt
    Inherits System.Windows.Forms.Form

    Private Sub btnGuardarPdf_Click(sender As System.Object, e As System.EventArgs) Handles btnGuardarPdf.Click
        ' With chBloqueo checked, gravar is skipped and the export goes ahead anyway.
        If chBloqueo.Checked = False Then gravar()


        Dim moda As String = "Guardar"
        ' A null opcionespdf keeps the "Guardar" mode. Any other stored value skips the save
        ' dialog and passes that value through to pdfProformaExt.
        If IsDBNull(RWCONTROL("opcionespdf")) = False Then moda = RWCONTROL("opcionespdf")

        Dim numero As String = txtNumero.Text
        Dim serie As String = txtSerie.Text

        Dim serieOrden As String = ""
        ' serieOrden stays empty when the activity has no row or its serieproforma is null.
        Dim dtEmpres As DataTable = consultar("SELECT * FROM empresa_actividades WHERE id=" & CInt(txtActividad.SelectedValue) & "", bdComunServer)
        If dtEmpres.Rows.Count > 0 Then
            If IsDBNull(dtEmpres.Rows(0).Item("serieproforma")) = False Then
                serieOrden = dtEmpres.Rows(0).Item("serieproforma")
            End If
        End If

        Dim numDoc As String = ordenNumeroSerie(serieOrden, numero, serie)
        ' Slashes are removed because "/" is not allowed in a Windows file name.
        numDoc = numDoc.Replace("/", "")

        Dim nomfich As String = ""
        If moda = "Guardar" Then
            With sfdPdf
                .Filter = ""
                .Title = "Impresion de proforma en PDF"
                .FileName = "proforma Num. " & numDoc & " - " & txtNombreCliente.Text
                If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                ' A trailing ".pdf" is stripped in any letter case, because ".pdf" is appended
                ' again before export. For example, "Cliente.PDF" becomes "Cliente" and then
                ' "Cliente.pdf". If the name comes back empty, nomfich stays "" and the export
                ' receives just ".pdf".
                If .FileName <> "" Then nomfich = If(.FileName.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase), .FileName.Substring(0, .FileName.Length - 4), .FileName)
            End With
        Else
            ' Outside "Guardar" mode, the name has no folder part and is built only from the
            ' document number and the client name.
            nomfich = "proforma Num. " & numDoc & " - " & txtNombreCliente.Text
        End If


        ' CInt throws if lbId.Text is empty or not numeric, so this relies on the proforma having
        ' an id.
        pdfProformaExt(CInt(lbId.Text), nomfich & ".pdf", moda)

    End Sub

    Private Sub btnEnviarEmail_Click(sender As System.Object, e As System.EventArgs) Handles btnEnviarEmail.Click

    End Sub

    ''' <summary>
    ''' For each checked item in lvAlbaranes, the item's Text is read as an ing_albaranes id. The
    ''' method adds a header line, then one line per item of that delivery note, then a blank
    ''' separator line. Items that are not checked are left alone. Rows(0) throws if the id has no
    ''' row.
    ''' </summary>
    Friend Sub importarAlbaran(lvAlbaranes As ListView)
        For x As Integer = 0 To lvAlbaranes.Items.Count - 1
            If lvAlbaranes.Items(x).Checked Then
                Dim idalb As Integer = CInt(lvAlbaranes.Items(x).Text)
                Dim dtAlbaran As DataRow = consultar("SELECT * FROM ing_albaranes WHERE id=" & idalb & "", bdEmpresaServer).Rows(0)
                ' The header concept combines the delivery note's number and date, plus " Obra:
                ' ..." when obra is neither null nor empty.
                Dim txtOrden As String = ">>>ALBARAN Nº " & dtAlbaran.Item("numero") & " del " & dtAlbaran.Item("fecha")
                If IsDBNull(dtAlbaran.Item("obra")) = False AndAlso dtAlbaran.Item("obra") <> "" Then
                    txtOrden &= " Obra: " & dtAlbaran.Item("obra")
                End If

                'linea del albaran
                Dim tblCantidad As Double
                Dim tblPrecio As Double
                Dim tblSubTotal As Double
                Dim tblDto As Double
                Dim tblTotal As Double
                Dim tblIva As Double
                Dim tblRet As Double

                Dim tblRefe As String = ""
                Dim tblConce As String = txtOrden.Trim
                Dim tblDeta As String = ""
                tblDeta = ""
                tblCantidad = 0
                tblPrecio = 0
                tblSubTotal = 0
                tblDto = 0
                tblTotal = 0
                tblIva = 0
                tblRet = 0
                ' The header is added as a line with only a concept and all amounts zero.
                mostarFila("", tblRefe, tblConce, tblDeta, tblCantidad, tblPrecio, tblSubTotal, tblDto, tblTotal, tblIva, tblRet)

                Dim dtSelAlbPar As DataTable = consultar("SELECT * FROM ing_albaranespartidas WHERE idalbaran=" & idalb & "", bdEmpresaServer)
                For y As Integer = 0 To dtSelAlbPar.Rows.Count - 1

                    'agregar el concepto del albaran
                    tblRefe = dtSelAlbPar.Rows(y).Item("referencia")
                    tblConce = dtSelAlbPar.Rows(y).Item("concepto")
                    tblDeta = ""
                    ' Null detalle, cantidad, precio, subtotal, dto, total, iva and retencion
                    ' become "" or 0. referencia and concepto are read without a null check.
                    If IsDBNull(dtSelAlbPar.Rows(y).Item("detalle")) = False Then tblDeta = dtSelAlbPar.Rows(y).Item("detalle")
                    If IsDBNull(dtSelAlbPar.Rows(y).Item("cantidad")) = False Then
                        tblCantidad = dtSelAlbPar.Rows(y).Item("cantidad")
                    Else
                        tblCantidad = 0
                    End If
                    If IsDBNull(dtSelAlbPar.Rows(y).Item("precio")) = False Then
                        tblPrecio = dtSelAlbPar.Rows(y).Item("precio")
                    Else
                        tblPrecio = 0
                    End If
                    If IsDBNull(dtSelAlbPar.Rows(y).Item("subtotal")) = False Then
                        tblSubTotal = dtSelAlbPar.Rows(y).Item("subtotal")
                    Else
                        tblSubTotal = 0
                    End If
                    If IsDBNull(dtSelAlbPar.Rows(y).Item("dto")) = False Then
                        tblDto = dtSelAlbPar.Rows(y).Item("dto")
                    Else
                        tblDto = 0
                    End If
                    If IsDBNull(dtSelAlbPar.Rows(y).Item("total")) = False Then
                        tblTotal = dtSelAlbPar.Rows(y).Item("total")
                    Else
                        tblTotal = 0
                    End If
                    If IsDBNull(dtSelAlbPar.Rows(y).Item("iva")) = False Then
                        tblIva = dtSelAlbPar.Rows(y).Item("iva")
                    Else
                        tblIva = 0
                    End If
                    If IsDBNull(dtSelAlbPar.Rows(y).Item("retencion")) = False Then
                        tblRet = dtSelAlbPar.Rows(y).Item("retencion")
                    Else
                        tblRet = 0
                    End If
                    'agregamos la fila correspondiente
                    mostarFila("", tblRefe, tblConce, tblDeta, tblCantidad, tblPrecio, tblSubTotal, tblDto, tblTotal, tblIva, tblRet)

                Next
                'linea vasia despues del albaran
                mostarFila("", "", "", "", 0, 0, 0, 0, 0, 0, 0)

                ' The delivery note is flagged 'proformaDO' only after all of its lines have been
                ' added to this form.
                execSql("UPDATE ing_albaranes SET estado='proformaDO' WHERE id=" & idalb & "", bdEmpresaServer)

            End If
        Next

    End Sub

    Private Sub txtSerie_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtSerie.SelectedIndexChanged
        ' Focused is checked so that only a change made by the user triggers renumbering, not a
        ' selection set from code. An empty lbId means the proforma has not been stored yet, so
        ' its number can still change.
        If txtSerie.Focused Then
            If lbId.Text = "" Then
                numeroproforma()
            End If
        End If
    End Sub

    Private Sub txtFecha_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtFecha.LostFocus
        ' The year passed to formatoDDMM is the fiscal-year label without slashes.
        txtFecha.Text = formatoDDMM(txtFecha.Text, lbejercicio.Text.Replace("/", ""))
    End Sub

    Private Sub btnConvertirFactura_Click(sender As System.Object, e As System.EventArgs) Handles btnConvertirFactura.Click
        ' gravar runs before the activity check, so the proforma is still saved when the
        ' conversion stops for a missing activity.
        If chBloqueo.Checked = False Then gravar()
        If txtActividad.SelectedValue = 0 Then
            MsgBox("Situese en una actividad", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If

        ' serieIquierda decides from the activity's seriefactura setting whether the series box
        ' goes to the left of the number box.
        Dim serieIzq As Boolean = serieIquierda(txtActividad.SelectedValue, "seriefactura")

        Dim serieFactu As String = ""
        Dim dtEmpres As DataTable = consultar("SELECT * FROM empresa_actividades WHERE id=" & CInt(txtActividad.SelectedValue) & "", bdComunServer)
        If dtEmpres.Rows.Count > 0 Then
            If IsDBNull(dtEmpres.Rows(0).Item("seriefactura")) = False Then
                serieFactu = dtEmpres.Rows(0).Item("seriefactura")
            End If
        End If

        With frmEditarFacturaExt
            .Text = "Nueva factura"
            Dim ejer As Integer = lbejercicio.Text.Replace("/", "").Trim
            .lbejercicio.Text = lbejercicio.Text
            ' The default invoice date depends on the fiscal year compared with the current year.
            ' A past year gets 31/12, the current year gets today's dd/MM, and a future year gets
            ' 01/01.
            If ejer < Format(Date.Now, "yyyy") Then .txtFecha.Text = "31/12"
            If ejer = Format(Date.Now, "yyyy") Then .txtFecha.Text = Format(Date.Now, "dd/MM")
            If ejer > Format(Date.Now, "yyyy") Then .txtFecha.Text = "01/01"
            .cargarActividades(txtActividad.SelectedValue)
            .cargarSeries()
            ' Underscores are removed from the activity's invoice series before it is placed in
            ' the invoice's series box.
            .txtSerie.Text = serieFactu.Replace("_", "")

            ' The Left positions of the number and series boxes are swapped, which places the
            ' series box first.
            If serieIzq = True Then
                Dim serieleft As Integer = .txtNumero.Left
                Dim numeroleft As Integer = .txtSerie.Left
                .txtNumero.Left = numeroleft
                .txtSerie.Left = serieleft
            End If


            ' numeroFactura is called after the activity and series are set, so numbering uses
            ' those values.
            .numeroFactura()

            .txtCif.Text = txtCif.Text
            ' cargarCliente runs after the CIF is copied, so the client data is loaded for that
            ' CIF.
            .cargarCliente()

            .txtFormaPago.Text = txtFormaPago.Text
            .txtPlazos.Value = txtPlazos.Value
            .txtPlazo1.Text = txtPlazo1.Text
            .txtPlazo2.Text = txtPlazo2.Text
            .txtPlazo3.Text = txtPlazo3.Text
            .txtPlazo4.Text = txtPlazo4.Text
            .txtCcc1.Text = txtCcc1.Text
            .txtCcc2.Text = txtCcc2.Text
            .txtCcc3.Text = txtCcc3.Text
            .txtCcc4.Text = txtCcc4.Text
            .txtCcc5.Text = txtCcc5.Text
            .txtCcc6.Text = txtCcc6.Text
            .chImprIbam.Checked = chImprIbam.Checked
            .txtObra.Text = txtObra.Text
            .lbIdMencion.Text = lbIdMencion.Text
            .lbMencion.Text = lbMencion.Text


            ' Each proforma row is copied into the invoice in order. Subitems 1 and 2 are concept
            ' and detail, and subitems 3 to 9 are amounts. An empty amount cell becomes 0. Other
            ' text is converted implicitly to Double, which throws if the text is not numeric.
            For i As Integer = 0 To lvListado.Items.Count - 1
                Dim tblRefe As String = lvListado.Items(i).Text
                Dim tblConce As String = lvListado.Items(i).SubItems(1).Text
                Dim tblDeta As String = lvListado.Items(i).SubItems(2).Text

                Dim tblCantidad As Double
                If lvListado.Items(i).SubItems(3).Text <> "" Then
                    tblCantidad = lvListado.Items(i).SubItems(3).Text
                Else
                    tblCantidad = 0
                End If
                Dim tblPrecio As Double
                If lvListado.Items(i).SubItems(4).Text <> "" Then
                    tblPrecio = lvListado.Items(i).SubItems(4).Text
                Else
                    tblPrecio = 0
                End If
                Dim tblSubTotal As Double
                If lvListado.Items(i).SubItems(5).Text <> "" Then
                    tblSubTotal = lvListado.Items(i).SubItems(5).Text
                Else
                    tblSubTotal = 0
                End If
                Dim tblDto As Double
                If lvListado.Items(i).SubItems(6).Text <> "" Then
                    tblDto = lvListado.Items(i).SubItems(6).Text
                Else
                    tblDto = 0
                End If
                Dim tblTotal As Double
                If lvListado.Items(i).SubItems(7).Text <> "" Then
                    tblTotal = lvListado.Items(i).SubItems(7).Text
                Else
                    tblTotal = 0
                End If
                Dim tblIva As Double
                If lvListado.Items(i).SubItems(8).Text <> "" Then
                    tblIva = lvListado.Items(i).SubItems(8).Text
                Else
                    tblIva = 0
                End If
                Dim tblRet As Double
                If lvListado.Items(i).SubItems(9).Text <> "" Then
                    tblRet = lvListado.Items(i).SubItems(9).Text
                Else
                    tblRet = 0
                End If
                .mostarFila("", tblRefe, tblConce, tblDeta, tblCantidad, tblPrecio, tblSubTotal, tblDto, tblTotal, tblIva, tblRet)

            Next

            ' The dialog is modal, so the update below runs only after the invoice form closes.
            .ShowDialog()

            ' The proforma is marked facturado only once the invoice dialog has saved the invoice
            ' (the dialog's lbId then holds its id); Val turns an empty proforma lbId into 0.
            If .lbId.Text <> "" Then execSql("UPDATE ing_proformas SET facturado=True WHERE id=" & Val(lbId.Text) & "", bdEmpresaServer)

            ' This form is disposed whether or not the invoice was saved.
            Me.Dispose()
        End With
    End Sub
End Class
