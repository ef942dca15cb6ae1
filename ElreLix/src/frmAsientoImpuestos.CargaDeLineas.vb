Imports ElreLix.modFunciones_comunes
Imports ElreLix.modConstantes
Imports ElreLix.modContabilidad
Partial Public Class frmAsientoImpuestos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles one amount per call: linea 0 is the header account and total, 1 to 4 are the tax
    ''' lines, and any other value changes nothing. Because several calls can target the same line,
    ''' the "only if empty" checks decide which amount wins. idinmobilizado is written to a label's
    ''' Text through implicit conversion to String.
    ''' </summary>
    Private Sub cargarLinea(ByVal subcuenta As String, ByVal idtipooperacion As Integer, ByVal importe As Double, ByVal iva As Double, ByVal re As Double, ByVal ret As Double, ByVal modelos As String, ByVal linea As Integer, idinmobilizado As Integer)
        Select Case linea
            Case 0
                ' The sign test reads the document type still on frmEditarAsiento from before,
                ' since cargarSubcuenta on the next lines may replace it. For example, a total of
                ' 1210 on a received invoice is shown as -1210.
                If frmEditarAsiento.txtTipoDocumento.Text = "Fact. Recibida" Then importe = -importe
                txtSubcuenta.Text = subcuenta
                cargarSubcuenta()
                txtTotal.Text = FormatNumber(importe)
                txtModelosTotal.Text = modelos
            Case 1
                ' The cases are tested in order and only the first match runs. A subaccount
                ' starting with 6, 7 or 2 never reaches the tax prefixes, and the last case
                ' catches any other account only while the base is still empty. The prefix tests
                ' need a subaccount of at least three characters.
                Select Case True
                    Case subcuenta.Substring(0, 1) = "6" Or subcuenta.Substring(0, 1) = "7" Or subcuenta.Substring(0, 1) = "2"
                        ' Only the first base subaccount fills the line. Later base amounts for
                        ' the same line are ignored.
                        If txtBase1.Text = "" Then
                            ' Base amounts are negated on issued invoices, so 1000 is shown as
                            ' -1000, while on received invoices they keep their sign.
                            If frmEditarAsiento.txtTipoDocumento.Text = "Fact. Expedida" Then importe = -importe
                            txtSubcuentaContrapartida1.Text = subcuenta
                            txtBase1.Text = FormatNumber(importe)
                            txtTipoOperacion1.SelectedValue = idtipooperacion
                            cargarImpuestos(txtFecha.Text, txtTipoOperacion1.Text)
                            ' Model 347 is dropped from base lines. For example, "303,347" becomes
                            ' "303" and a bare "347" becomes empty.
                            modelos = modelos.Replace(",347", "")
                            If modelos = "347" Then modelos = ""
                            txtModelos1.Text = modelos
                            lbIdBienInversion1.Text = idinmobilizado
                        End If
                    ' VAT and surcharge quotas follow the same sign rule as the base, negated on
                    ' issued invoices, so a quota keeps the sign of its base.
                    Case subcuenta.Substring(0, 3) = "477" Or subcuenta.Substring(0, 3) = "472"
                        If frmEditarAsiento.txtTipoDocumento.Text = "Fact. Expedida" Then importe = -importe
                        ' A nonzero re marks the amount as a surcharge quota rather than VAT. The
                        ' VAT quota is written only once, while each surcharge amount replaces the
                        ' previous one.
                        If re = 0 Then
                            ' The first VAT quota for the line wins, and its rate comes from iva
                            ' together with it.
                            If txtCuotaIva1.Text = "" Then
                                txtTipoIva1.Text = FormatNumber(iva)
                                txtCuotaIva1.Text = FormatNumber(importe)
                            End If
                        Else
                            txtTipoRe1.Text = FormatNumber(re)
                            txtCuotaRe1.Text = FormatNumber(importe)
                        End If
                    Case subcuenta.Substring(0, 3) = "473" Or subcuenta.Substring(0, 3) = "475"
                        ' The withholding is written only once per line. A second 473/475 amount
                        ' for the same line is ignored.
                        If txtCuotaRet1.Text = "" Then
                            ' Withholding uses the opposite rule from base and VAT and is negated
                            ' on received invoices. For example, 150 becomes -150 on a received
                            ' invoice and stays 150 on an issued one.
                            If frmEditarAsiento.txtTipoDocumento.Text = "Fact. Recibida" Then importe = -importe
                            txtTipoRet1.Text = FormatNumber(ret)
                            txtCuotaRet1.Text = FormatNumber(importe)
                        End If
                    ' This fallback fills the base like the 6/7/2 branch but does not call
                    ' cargarImpuestos, so the rate lists are left as they are.
                    Case txtBase1.Text = ""
                        If frmEditarAsiento.txtTipoDocumento.Text = "Fact. Expedida" Then importe = -importe
                        txtSubcuentaContrapartida1.Text = subcuenta
                        txtBase1.Text = FormatNumber(importe)
                        txtTipoOperacion1.SelectedValue = idtipooperacion
                        modelos = modelos.Replace(",347", "")
                        If modelos = "347" Then modelos = ""
                        txtModelos1.Text = modelos
                        lbIdBienInversion1.Text = idinmobilizado
                End Select
            Case 2
                Select Case True
                    Case subcuenta.Substring(0, 1) = "6" Or subcuenta.Substring(0, 1) = "7" Or subcuenta.Substring(0, 1) = "2"
                        If txtBase2.Text = "" Then
                            If frmEditarAsiento.txtTipoDocumento.Text = "Fact. Expedida" Then importe = -importe
                            txtSubcuentaContrapartida2.Text = subcuenta
                            txtBase2.Text = FormatNumber(importe)
                            txtTipoOperacion2.SelectedValue = idtipooperacion
                            modelos = modelos.Replace(",347", "")
                            If modelos = "347" Then modelos = ""
                            txtModelos2.Text = modelos
                            lbIdBienInversion2.Text = idinmobilizado
                        End If
                    Case subcuenta.Substring(0, 3) = "477" Or subcuenta.Substring(0, 3) = "472"
                        If frmEditarAsiento.txtTipoDocumento.Text = "Fact. Expedida" Then importe = -importe
                        If re = 0 Then
                            If txtCuotaIva2.Text = "" Then
                                txtTipoIva2.Text = FormatNumber(iva)
                                txtCuotaIva2.Text = FormatNumber(importe)
                            End If
                        Else
                            txtTipoRe2.Text = FormatNumber(re)
                            txtCuotaRe2.Text = FormatNumber(importe)
                        End If
                    Case subcuenta.Substring(0, 3) = "473" Or subcuenta.Substring(0, 3) = "475"
                        If txtCuotaRet2.Text = "" Then
                            If frmEditarAsiento.txtTipoDocumento.Text = "Fact. Recibida" Then importe = -importe
                            txtTipoRet2.Text = FormatNumber(ret)
                            txtCuotaRet2.Text = FormatNumber(importe)
                        End If
                    Case txtBase2.Text = ""
                        If frmEditarAsiento.txtTipoDocumento.Text = "Fact. Expedida" Then importe = -importe
                        txtSubcuentaContrapartida2.Text = subcuenta
                        txtBase2.Text = FormatNumber(importe)
                        txtTipoOperacion2.SelectedValue = idtipooperacion
                        modelos = modelos.Replace(",347", "")
                        If modelos = "347" Then modelos = ""
                        txtModelos2.Text = modelos
                        lbIdBienInversion2.Text = idinmobilizado
                End Select
            Case 3
                Select Case True
                    Case subcuenta.Substring(0, 1) = "6" Or subcuenta.Substring(0, 1) = "7" Or subcuenta.Substring(0, 1) = "2"
                        If txtBase3.Text = "" Then
                            If frmEditarAsiento.txtTipoDocumento.Text = "Fact. Expedida" Then importe = -importe
                            txtSubcuentaContrapartida3.Text = subcuenta
                            txtBase3.Text = FormatNumber(importe)
                            txtTipoOperacion3.SelectedValue = idtipooperacion
                            modelos = modelos.Replace(",347", "")
                            If modelos = "347" Then modelos = ""
                            txtModelos3.Text = modelos
                            lbIdBienInversion3.Text = idinmobilizado
                        End If
                    Case subcuenta.Substring(0, 3) = "477" Or subcuenta.Substring(0, 3) = "472"
                        If frmEditarAsiento.txtTipoDocumento.Text = "Fact. Expedida" Then importe = -importe
                        If re = 0 Then
                            If txtCuotaIva3.Text = "" Then
                                txtTipoIva3.Text = FormatNumber(iva)
                                txtCuotaIva3.Text = FormatNumber(importe)
                            End If
                        Else
                            txtTipoRe3.Text = FormatNumber(re)
                            txtCuotaRe3.Text = FormatNumber(importe)
                        End If
                    Case subcuenta.Substring(0, 3) = "473" Or subcuenta.Substring(0, 3) = "475"
                        If txtCuotaRet3.Text = "" Then
                            If frmEditarAsiento.txtTipoDocumento.Text = "Fact. Recibida" Then importe = -importe
                            txtTipoRet3.Text = FormatNumber(ret)
                            txtCuotaRet3.Text = FormatNumber(importe)
                        End If
                    Case txtBase3.Text = ""
                        If frmEditarAsiento.txtTipoDocumento.Text = "Fact. Expedida" Then importe = -importe
                        txtSubcuentaContrapartida3.Text = subcuenta
                        txtBase3.Text = FormatNumber(importe)
                        txtTipoOperacion3.SelectedValue = idtipooperacion
                        modelos = modelos.Replace(",347", "")
                        If modelos = "347" Then modelos = ""
                        txtModelos3.Text = modelos
                        lbIdBienInversion3.Text = idinmobilizado
                End Select
            Case 4
                Select Case True
                    Case subcuenta.Substring(0, 1) = "6" Or subcuenta.Substring(0, 1) = "7" Or subcuenta.Substring(0, 1) = "2"
                        If txtBase4.Text = "" Then
                            If frmEditarAsiento.txtTipoDocumento.Text = "Fact. Expedida" Then importe = -importe
                            txtSubcuentaContrapartida4.Text = subcuenta
                            txtBase4.Text = FormatNumber(importe)
                            txtTipoOperacion4.SelectedValue = idtipooperacion
                            modelos = modelos.Replace(",347", "")
                            If modelos = "347" Then modelos = ""
                            txtModelos4.Text = modelos
                            lbIdBienInversion4.Text = idinmobilizado
                        End If
                    Case subcuenta.Substring(0, 3) = "477" Or subcuenta.Substring(0, 3) = "472"
                        If frmEditarAsiento.txtTipoDocumento.Text = "Fact. Expedida" Then importe = -importe
                        If re = 0 Then
                            If txtCuotaIva4.Text = "" Then
                                txtTipoIva4.Text = FormatNumber(iva)
                                txtCuotaIva4.Text = FormatNumber(importe)
                            End If
                        Else
                            txtTipoRe4.Text = FormatNumber(re)
                            txtCuotaRe4.Text = FormatNumber(importe)
                        End If
                    Case subcuenta.Substring(0, 3) = "473" Or subcuenta.Substring(0, 3) = "475"
                        If txtCuotaRet4.Text = "" Then
                            If frmEditarAsiento.txtTipoDocumento.Text = "Fact. Recibida" Then importe = -importe
                            txtTipoRet4.Text = FormatNumber(ret)
                            txtCuotaRet4.Text = FormatNumber(importe)
                        End If
                    Case txtBase4.Text = ""
                        If frmEditarAsiento.txtTipoDocumento.Text = "Fact. Expedida" Then importe = -importe
                        txtSubcuentaContrapartida4.Text = subcuenta
                        txtBase4.Text = FormatNumber(importe)
                        txtTipoOperacion4.SelectedValue = idtipooperacion
                        modelos = modelos.Replace(",347", "")
                        If modelos = "347" Then modelos = ""
                        txtModelos4.Text = modelos
                        lbIdBienInversion4.Text = idinmobilizado

                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Fills all four operation combos for the current document type.
    ''' </summary>
    Friend Sub cargarTipos_operacion()
        ' Each combo's list depends on the document type text, so this should run after
        ' cargarSubcuenta has set it. The same list is built four times, once per line.
        operacionesFiscales(txtTipoOperacion1, frmEditarAsiento.txtTipoDocumento.Text, True)
        operacionesFiscales(txtTipoOperacion2, frmEditarAsiento.txtTipoDocumento.Text, True)
        operacionesFiscales(txtTipoOperacion3, frmEditarAsiento.txtTipoDocumento.Text, True)
        operacionesFiscales(txtTipoOperacion4, frmEditarAsiento.txtTipoDocumento.Text, True)
    End Sub
    Friend Sub cargarImpuestos(fecha As Date, tipoOperacion As String)
        ' All four lists are cleared first so that repeated calls do not duplicate entries.
        txtTipoIva1.Items.Clear()
        txtTipoIva2.Items.Clear()
        txtTipoIva3.Items.Clear()
        txtTipoIva4.Items.Clear()
        ' The returned combo is assigned back to the field, and the VAT list is filtered by the
        ' operation type text.
        txtTipoIva1 = CargarComboIvas(txtTipoIva1, fecha.ToShortDateString, tipoOperacion)
        For Each tipoiva As String In txtTipoIva1.Items
            txtTipoIva2.Items.Add(tipoiva)
            txtTipoIva3.Items.Add(tipoiva)
            txtTipoIva4.Items.Add(tipoiva)
        Next
        txtTipoRet1.Items.Clear()
        txtTipoRet2.Items.Clear()
        txtTipoRet3.Items.Clear()
        txtTipoRet4.Items.Clear()
        ' Withholding rates depend only on the date, not on the operation type.
        txtTipoRet1 = CargarComboRetenciones(txtTipoRet1, fecha.ToShortDateString)
        For Each tiporet As String In txtTipoRet1.Items
            txtTipoRet2.Items.Add(tiporet)
            txtTipoRet3.Items.Add(tiporet)
            txtTipoRet4.Items.Add(tiporet)
        Next
    End Sub

    ''' <summary>
    ''' During an import, when pnImportacion is visible, cargarLinea drives the lookup instead. An
    ''' empty field is skipped so that leaving it blank does not run the reset branch, which would
    ''' also overwrite the date.
    ''' </summary>
    Private Sub txtCuenta_LostFocus(sender As Object, e As EventArgs) Handles txtSubcuenta.LostFocus
        If pnImportacion.Visible = False Then
            If txtSubcuenta.Text <> "" Then cargarSubcuenta()
        End If
    End Sub
    Friend Sub cargarSubcuenta()
        If txtSubcuenta.Text <> "" Then
            ' The account is normalised before the lookup so that the lookup and the field use the
            ' same form.
            txtSubcuenta.Text = formatoCuentaContable(txtSubcuenta.Text)
            ' A Nothing result is treated as an account that does not exist.
            Dim subcuenta = modContabilidad.cargarSubcuenta(txtSubcuenta.Text)
            If Not IsNothing(subcuenta) Then
                lbIdSubcuenta.Text = subcuenta.Id
                lbIdSujeto.Text = subcuenta.Idorigen
                lbConceptoCuenta.Text = subcuenta.ConceptoCuenta
                txtConceptoSubcuenta.Text = subcuenta.ConceptoSubcuenta
                ' This document type drives the sign choices in cargarLinea and the operation list
                ' in cargarTipos_operacion.
                frmEditarAsiento.txtTipoDocumento.Text = subcuenta.TipoDocumento
                If lbidAsiento.Text = "" Then
                    txtSubcuentaContrapartida1.Text = subcuenta.Contrapartida
                    txtTipoOperacion1.SelectedValue = subcuenta.Idtipooperacion
                    If txtFecha.Text <> "" Then
                        ' Rates are looked up by date, built from the dd/MM text plus the year in
                        ' lbejercicio. Without a date the rates stay as they are.
                        txtTipoIva1.Text = ivaValor(subcuenta.Tipoiva, formatoFechaDb(txtFecha.Text & lbejercicio.Text))
                        If subcuenta.Recargo = True Then
                            ' The surcharge is derived from the VAT rate just set, so it must come
                            ' after it.
                            txtTipoRe1.Text = recargoValor(txtTipoIva1.Text, formatoFechaDb(txtFecha.Text & lbejercicio.Text), 0)
                        End If
                        ' The withholding rate is looked up by the same composed date as the VAT
                        ' rate.
                        txtTipoRet1.Text = retencionValor(subcuenta.Tiporetencion, formatoFechaDb(txtFecha.Text & lbejercicio.Text))
                    End If
                    ' The models are set even without a date, unlike the three rates above.
                    txtModelos1.Text = subcuenta.Modelos
                End If
                ' After a successful lookup, focus moves on to the date, whose text the rate
                ' lookups depend on.
                txtFecha.Focus()
            Else
                ' For an unknown account the document type is cleared as well, so later
                ' cargarLinea calls match neither "Fact. Recibida" nor "Fact. Expedida" and keep
                ' every amount's sign. lbIdSubcuenta and lbIdSujeto are left as they were.
                txtSubcuenta.Text = ""
                lbConceptoCuenta.Text = ""
                txtConceptoSubcuenta.Text = ""
                frmEditarAsiento.txtTipoDocumento.Text = ""
                txtSubcuenta.Focus()
            End If
        Else
            ' The empty case clears both ids as well as the texts, so no earlier account stays
            ' linked to the header.
            lbIdSubcuenta.Text = ""
            lbIdSujeto.Text = ""
            txtSubcuenta.Text = ""
            lbConceptoCuenta.Text = ""
            txtConceptoSubcuenta.Text = ""
            ' Matches the dd/MM format that other code combines with lbejercicio to form a full
            ' date.
            txtFecha.Text = Format(Date.Now, "dd/MM")
            txtSubcuenta.Focus()
        End If
    End Sub

End Class
