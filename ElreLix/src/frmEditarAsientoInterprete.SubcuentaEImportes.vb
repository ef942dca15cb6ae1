Partial Public Class frmEditarAsientoInterprete
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set back to True at the start of each calcularPorTotal call and set to False when the total
    ''' or a rate fails to convert to Double; the Enter handler reads it to decide whether gravar
    ''' runs.
    ''' </summary>
    Private calculoPorTotalValido As Boolean = True

    Friend Sub cargarSubcuenta()
        If txtSubcuenta.Text <> "" Then
            ' The code is normalised by formatoCuentaContable before the lookup, so the box ends
            ' up showing the formatted form.
            txtSubcuenta.Text = formatoCuentaContable(txtSubcuenta.Text)
            Dim oSubcuenta = modContabilidad.cargarSubcuenta(txtSubcuenta.Text)
            If Not IsNothing(oSubcuenta) Then

                lbIdSubcuenta.Text = oSubcuenta.Id
                lbIdSujeto.Text = oSubcuenta.Idorigen
                lbConceptoCuenta.Text = oSubcuenta.ConceptoCuenta
                txtConceptoSubcuenta.Text = oSubcuenta.ConceptoSubcuenta
                txtTipoDocumento.Text = oSubcuenta.TipoDocumento

                ' If the CIF lookup finds no row, the CIF is left empty and loading carries on.
                ' Defaults and the OCR table are still loaded.
                Try
                    Select Case txtTipoDocumento.Text
                        Case "Fact. Recibida"
                            ' Only these two document types get a CIF; any other type leaves
                            ' lbCifSujeto holding whatever the previous load put there.
                            lbCifSujeto.Text = consultar("SELECT gast_proveedores.cif FROM cont_subcuentas JOIN gast_proveedores ON cont_subcuentas.idorigen=gast_proveedores.id WHERE cont_subcuentas.id=" & lbIdSubcuenta.Text & "", bdEmpresaServer).Rows(0).Item(0)
                        Case "Fact. Expedida"
                            lbCifSujeto.Text = consultar("SELECT ing_clientes.cif FROM cont_subcuentas JOIN ing_clientes ON cont_subcuentas.idorigen=ing_clientes.id WHERE cont_subcuentas.id=" & lbIdSubcuenta.Text & "", bdEmpresaServer).Rows(0).Item(0)
                    End Select
                Catch ex As Exception
                    lbCifSujeto.Text = ""
                End Try

                gbInterprete.Text = "Subcuenta"

                ' Defaults are filled only when lbId is empty, so an entry that already has an id
                ' keeps its own counterpart, rates and models.
                If lbId.Text = "" Then
                    Dim ntcont = oSubcuenta.Contrapartida
                    Dim ntipooperacion As Integer = oSubcuenta.Idtipooperacion
                    Dim ntipoiva As String = oSubcuenta.Tipoiva

                    ' Without a stored counterpart, one is derived from the document type and the
                    ' code prefix. A received invoice on a "400…" subaccount gets "600", any other
                    ' gets "629", both with operation 10; an issued invoice on "430…" gets "700",
                    ' otherwise "750", both with operation 1.
                    If ntcont = "" Then
                        Select Case txtTipoDocumento.Text
                            Case "Fact. Recibida"
                                If txtSubcuenta.Text.StartsWith("400") Then
                                    ntcont = formatoCuentaContable("600")
                                    ntipooperacion = 10
                                Else
                                    ntcont = formatoCuentaContable("629")
                                    ntipooperacion = 10
                                End If
                            Case "Fact. Expedida"
                                If txtSubcuenta.Text.StartsWith("430") Then
                                    ntcont = formatoCuentaContable("700")
                                    ntipooperacion = 1
                                Else
                                    ntcont = formatoCuentaContable("750")
                                    ntipooperacion = 1
                                End If
                        End Select
                    End If

                    txtSubcuentaContrapartida1.Text = ntcont
                    txtTipoOperacion1.SelectedValue = ntipooperacion

                    ' Falls back to the company's default VAT type when the subaccount has none.
                    If ntipoiva = "" Then ntipoiva = RWEMPRESA("iva")

                    Dim nfechaint As Date
                    ' The date box holds only day and month, so the lbejercicio text is appended
                    ' to build the full date used to pick the rates in force. Without a date, no
                    ' VAT, surcharge or withholding rate is filled.
                    If txtFecha.Text <> "" Then
                        nfechaint = CDate(txtFecha.Text & lbejercicio.Text)
                        txtTipoIva1.Text = ivaValor(ntipoiva, formatoFechaDb(nfechaint))

                        If txtTipoIva1.Text <> "" Then
                            ' The surcharge is filled only for subaccounts flagged Recargo and
                            ' only when a VAT rate was resolved; the box's current text is passed
                            ' as the third argument.
                            If oSubcuenta.Recargo Then
                                txtTipoRe1.Text = recargoValor(CDbl(txtTipoIva1.Text), formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)), txtTipoRe1.Text)
                            End If
                        End If

                        txtTipoRet1.Text = retencionValor(oSubcuenta.Tiporetencion, formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)))
                    End If

                    Dim nmodelos As String = oSubcuenta.Modelos

                    txtModelos1.Text = nmodelos
                End If

                Select Case txtTipoDocumento.Text
                    Case "Fact. Recibida"
                        ' Received invoices load only the OCR rows for the supplier's CIF from the
                        ' common database, with quotes doubled for the SQL literal; issued
                        ' invoices load the whole table from the company database.
                        Me.tbCoordenadas = consultar("SELECT * FROM cont_facturas_ocr WHERE cif='" & lbCifSujeto.Text.Replace("'", "''") & "'", bdComunServer)
                    Case "Fact. Expedida"
                        Me.tbCoordenadas = consultar("SELECT * FROM cont_facturas_ocr", bdEmpresaServer)
                End Select

                txtFecha.Focus()
            Else
                ' Unknown code: the code and its descriptions are cleared and focus returns to the
                ' code box.
                txtSubcuenta.Text = ""
                lbConceptoCuenta.Text = ""
                txtConceptoSubcuenta.Text = ""
                txtTipoDocumento.Text = ""
                txtSubcuenta.Focus()
            End If
        Else
            lbIdSubcuenta.Text = ""
            lbIdSujeto.Text = ""
            txtSubcuenta.Text = ""
            lbConceptoCuenta.Text = ""
            txtConceptoSubcuenta.Text = ""
            ' With no code entered, the date resets to today's day and month in the same "dd/MM"
            ' form the date logic expects.
            txtFecha.Text = Format(Date.Now, "dd/MM")
            txtSubcuenta.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Shared by the total, base and surcharge boxes.
    ''' </summary>
    Private Sub txtImporte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTotal.KeyPress, txtBase1.KeyPress, txtTipoRe1.KeyPress, txtBase2.KeyPress, txtTipoRe4.KeyPress, txtBase3.KeyPress, txtTipoRe3.KeyPress, txtTipoRe2.KeyPress, txtBase4.KeyPress
        ' Any printable key clears the review warning.
        If Not Char.IsControl(e.KeyChar) Then
            lbRevisarDocumento.Text = ""
        End If

        ' Enter recalculates from the total and saves only when calcularPorTotal converted its
        ' inputs; the key is consumed either way.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(13) Then
            calcularPorTotal()
            If calculoPorTotalValido Then gravar(False)
            e.Handled = True
        End If

        ' A typed period is swallowed and a comma sent in its place, so both keys enter the
        ' decimal comma.
        If e.KeyChar = "." Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send(",")
        End If

        ' Any character other than digits, period, comma, minus or backspace is blanked to
        ' ChrW(0).
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ChrW(0)
        End If
    End Sub

    Private Sub txtTotal_LostFocus(sender As Object, e As EventArgs) Handles txtTotal.LostFocus
        calcularPorTotal()
    End Sub

    Private Sub txtBases_LostFocus(sender As Object, e As EventArgs) Handles txtBase1.LostFocus, txtBase2.LostFocus, txtBase3.LostFocus, txtBase4.LostFocus
        Dim txtSender As TextBox
        txtSender = sender

        If txtSender.Text <> "" Then
            ' A non-numeric base shows a message, is cleared and refocused, and the method exits
            ' before the operation type or models are touched.
            If Not IsNumeric(txtSender.Text) Then
                MsgBox("Importe no valido", 0 + 0)
                txtSender.Text = ""
                txtSender.Focus()
                Exit Sub
            Else
                txtSender.Text = FormatNumber(txtSender.Text)
            End If
        End If

        Dim controlname = txtSender.Name
        ' The line's sibling controls are found by swapping the name prefix, e.g. txtBase3 gives
        ' txtTipoIva3 and txtTipoOperacion3; indexing (0) needs these controls to exist.
        Dim tipoivaerror = Me.Controls.Find(controlname.Replace("txtBase", "txtTipoIva"), True)
        Dim tipooperacionerror = Me.Controls.Find(controlname.Replace("txtBase", "txtTipoOperacion"), True)

        ' If the tipoiva is empty, assign the exempt tipo operacion automatically
        If tipoivaerror(0).Text = "" AndAlso tipooperacionerror(0).Text <> "Canarias, Ceuta y Melilla" Then
            Select Case txtTipoDocumento.Text
                Case "Fact. Expedida"
                    tipooperacionerror(0).Text = "Interiores Exentas I.V.A."
                Case "Fact. Recibida"
                    tipooperacionerror(0).Text = "Interiores Exentas de I.V.A."
            End Select
        End If

        ' Runs for every base that passes validation, including an empty one.
        asignarModelos()
    End Sub

    Private Sub txtTipoRes_LostFocus(sender As Object, e As EventArgs) Handles txtTipoRe1.LostFocus, txtTipoRe2.LostFocus, txtTipoRe3.LostFocus, txtTipoRe4.LostFocus
        Dim txtSender As TextBox
        txtSender = sender

        If txtSender.Text <> "" Then
            txtSender.Text = FormatNumber(txtSender.Text)
        End If
    End Sub

    Private Sub txtTipoIvas_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTipoIva1.KeyUp, txtTipoIva2.KeyUp, txtTipoIva3.KeyUp, txtTipoIva4.KeyUp
        Dim combo As ComboBox
        combo = sender

        ' The line number is the name suffix, e.g. txtTipoIva2 gives 2, used to find txtBase2 and
        ' txtCuotaIva2 inside gbCalculo.
        Dim iduno As Integer = combo.Name.Replace("txtTipoIva", "")
        Dim tbase As TextBox = gbCalculo.Controls.Find("txtBase" & iduno, True).FirstOrDefault
        Dim tcuotaiva As TextBox = gbCalculo.Controls.Find("txtCuotaIva" & iduno, True).FirstOrDefault

        ' Delete, 0 or numpad 0 clears the VAT rate, so the quota below becomes empty.
        Select Case e.KeyCode
            Case Keys.Delete
                combo.Text = ""
            Case Keys.D0
                combo.Text = ""
            Case Keys.NumPad0
                combo.Text = ""
        End Select

        Dim dcon As Double
        If tbase.Text <> "" Then dcon = tbase.Text

        Dim dope As Double
        If combo.Text <> "" Then dope = combo.Text

        ' Empty boxes count as 0; quota = base × rate / 100, e.g. 200 × 21 / 100 = 42. A zero
        ' quota is shown as an empty box.
        Dim ncuota = dcon * dope / 100

        If ncuota <> 0 Then
            tcuotaiva.Text = FormatNumber(ncuota)
        Else
            tcuotaiva.Text = ""
        End If

        calcular()
    End Sub

    Private Sub txtTipoRe_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTipoRe1.KeyUp, txtTipoRe2.KeyUp, txtTipoRe3.KeyUp, txtTipoRe4.KeyUp
        Dim txtSender As TextBox
        txtSender = sender

        Dim iduno As Integer = txtSender.Name.Replace("txtTipoRe", "")
        Dim tiva As ComboBox = gbCalculo.Controls.Find("txtTipoIva" & iduno, True).FirstOrDefault
        Dim ttret As ComboBox = gbCalculo.Controls.Find("txtTipoRet" & iduno, True).FirstOrDefault
        Dim ttoperacion As ComboBox = gbCalculo.Controls.Find("txtTipoOperacion" & iduno, True).FirstOrDefault
        Dim tbase As TextBox = gbCalculo.Controls.Find("txtBase" & iduno, True).FirstOrDefault

        ' sKey is "1" only for numpad 1 and empty for every other key; it is passed as
        ' recargoValor's third argument.
        Dim sKey As String = ""
        If e.KeyCode = Keys.NumPad1 Then
            sKey = "1"
        End If

        Select Case e.KeyCode
            Case Keys.Delete
                txtSender.Text = ""
                e.Handled = True
            ' Any digit key replaces the typed text with recargoValor's value for this line's VAT
            ' rate and date; with no VAT rate the box stays empty.
            Case Keys.D0 To Keys.D9, Keys.NumPad0 To Keys.NumPad9
                txtSender.Text = ""
                If tiva.Text <> "" Then txtSender.Text = recargoValor(CDbl(tiva.Text), formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)), sKey)
                e.Handled = True
        End Select

        ' Recalculates the line only while the surcharge box still has focus, passing this line's
        ' operation, base, VAT, surcharge, withholding and index.
        If txtSender.Focused Then calcularLinea(ttoperacion.Text, tbase.Text, tiva.Text, txtSender.Text, ttret.Text, iduno)
    End Sub

    Friend Sub calcularPorTotal()
        calculoPorTotalValido = True
        If txtBase2.Text = "" Then
            Dim ntotal As Double
            Dim ntipoiva, ntipore, ntiporet As Double
            Try
                ' A formatting failure shows a message and refocuses but does not stop; the CDbl
                ' below then fails too and marks the calculation invalid.
                If txtTotal.Text <> "" Then txtTotal.Text = FormatNumber(txtTotal.Text)
            Catch ex As Exception
                MsgBox("Formato numero invalido", vbInformation, "Aviso")
                txtTotal.Focus()
            End Try


            Try
                If txtTotal.Text <> "" Then
                    ntotal = CDbl(txtTotal.Text)
                Else
                    ntotal = 0
                End If
                ' Rates are percentages turned into fractions; an empty rate counts as 0.
                If txtTipoIva1.Text <> "" Then ntipoiva = CDbl(txtTipoIva1.Text) / 100
                If txtTipoRe1.Text <> "" Then ntipore = CDbl(txtTipoRe1.Text) / 100
                If txtTipoRet1.Text <> "" Then ntiporet = CDbl(txtTipoRet1.Text) / 100
            Catch ex As Exception
                calculoPorTotalValido = False
                Exit Sub
            End Try

            Dim nbase, ncuotaiva, ncuotare, ncuotaret As Double

            Select Case txtTipoDocumento.Text
                Case "Fact. Expedida"
                    Select Case txtTipoOperacion1.Text
                        Case "Interiores Sujetas a I.V.A."
                            ' Base = total / (1 + VAT + surcharge − withholding). Example: total
                            ' 1150, VAT 21 %, withholding 15 %: base 1150 / 1.06 = 1084.91, VAT
                            ' 227.83, withholding 162.74, which add back to 1150.00.
                            nbase = ntotal / (1 + (ntipoiva + ntipore) - ntiporet)
                            ncuotaiva = (nbase * ntipoiva)
                            ncuotare = (nbase * ntipore)
                            ncuotaret = (nbase * ntiporet)

                            ' asignarModelos is called only in the two taxable interior branches.
                            asignarModelos()
                        Case "Entregas intracomunitarias"
                            ' Intra-community deliveries take the whole total as the base; VAT is
                            ' computed on it but not assumed to be included, and surcharge and
                            ' withholding are zero.
                            nbase = ntotal
                            ncuotaiva = (nbase * ntipoiva)
                            ncuotare = 0
                            ncuotaret = 0
                        Case Else
                            nbase = ntotal / (1 + (ntipoiva + ntipore) - ntiporet)
                            ncuotaiva = (nbase * ntipoiva)
                            ncuotare = (nbase * ntipore)
                            ncuotaret = (nbase * ntiporet)
                    End Select
                Case "Fact. Recibida"
                    Select Case txtTipoOperacion1.Text
                        Case "Interiores I.V.A. deducible"
                            nbase = ntotal / (1 + (ntipoiva + ntipore) - ntiporet)
                            ncuotaiva = (nbase * ntipoiva)
                            ncuotare = (nbase * ntipore)
                            ncuotaret = (nbase * ntiporet)

                            asignarModelos()
                        Case "I.V.A. no deducible"
                            ' Non-deductible VAT: the whole total is the base, with no VAT or
                            ' surcharge quota, and withholding applies to the total.
                            nbase = ntotal
                            ncuotaiva = 0
                            ncuotare = 0
                            ncuotaret = (nbase * ntiporet)
                        Case "Adquisiciones Intracomunitarias de bienes"
                            ' For intra-community acquisitions of goods and of services alike, the
                            ' total is the base and VAT is computed on top of it.
                            nbase = ntotal
                            ncuotaiva = (nbase * ntipoiva)
                            ncuotare = 0
                            ncuotaret = 0
                        Case "Adquisiciones Intracomunitaria de servicios"
                            nbase = ntotal
                            ncuotaiva = (nbase * ntipoiva)
                            ncuotare = 0
                            ncuotaret = 0
                        Case "Compensaciones Régimen Especial A.G. y P."
                            ' Withholding is removed before VAT, and withholding is charged on the
                            ' grossed-up total rather than the base. Example: total 1000,
                            ' withholding 2 %, VAT 12 %: 1000 / 0.98 = 1020.41, base 911.08, VAT
                            ' 109.33, withholding 20.41.
                            Dim ntotalsinre As Double = ntotal / (1 - ntiporet)
                            nbase = ntotalsinre / (1 + ntipoiva)
                            ncuotaiva = (nbase * ntipoiva)
                            ncuotare = (nbase * ntipore)
                            ncuotaret = (ntotalsinre * ntiporet)
                        Case Else
                            nbase = ntotal / (1 + (ntipoiva + ntipore) - ntiporet)
                            ncuotaiva = (nbase * ntipoiva)
                            ncuotare = (nbase * ntipore)
                            ncuotaret = (nbase * ntiporet)
                    End Select
            End Select

            ' Any other document type leaves every amount at 0; zero results are written as empty
            ' boxes, not "0".
            If nbase <> 0 Then
                txtBase1.Text = FormatNumber(nbase)
            Else
                txtBase1.Text = ""
            End If

            If ncuotaiva <> 0 Then
                txtCuotaIva1.Text = FormatNumber(ncuotaiva)
            Else
                txtCuotaIva1.Text = ""
            End If

            If ncuotare <> 0 Then
                txtCuotaRe1.Text = FormatNumber(ncuotare)
            Else
                txtCuotaRe1.Text = ""
            End If

            If ncuotaret <> 0 Then
                txtCuotaRet1.Text = FormatNumber(ncuotaret)
            Else
                txtCuotaRet1.Text = ""
            End If
        End If
    End Sub

End Class
