' Works out, for up to four lines of an accounting entry, the IVA, RE and retention quotas from
' each line's base and rates, writes them into that line's quota boxes and then recomputes the
' entry total from all four lines. A change to a base box drives calcularLinea, which picks a
' formula from the document type and the line's operation type and then calls calcular; calcular
' reads every base and quota box back and adds each line up through sumarLInea. The contra-account
' boxes look up their subaccount once the text reaches DIGITOSCUENTACONTABLE characters, and offer
' to create a missing one through a modal dialog. When they lose focus, they are reformatted and
' checked against the document type. Controls are tied to line numbers 1 to 4 only by the numeric
' suffix of their names, so the handlers depend on that naming pattern.
Imports ElreLix.modContabilidad
Imports ElreLix.modGeneral

Partial Public Class frmEditarAsientoInterprete
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ocurre cuando se ha cambiado algún dato de una linea contable
    ''' </summary>
    ''' <param name="txtTipoOperacion">Tipo de la línea</param>
    ''' <param name="txtBase">Base imponible</param>
    ''' <param name="txtTipoIva">Porcentage de IVA</param>
    ''' <param name="txtTipoRe">Porcentage de Recargo Equivalencia</param>
    ''' <param name="txtTipoRet">Porcentage de retención</param>
    ''' <param name="linea">Linea manipulada</param>
    Friend Sub calcularLinea(txtTipoOperacion As String, txtBase As String, txtTipoIva As String, txtTipoRe As String, txtTipoRet As String, linea As Integer)
        '        Simbolos 
        ''' Base imponible
        Dim base As Double
        ''' Porcentage aplicable al IVA 
        Dim iva As Double
        ''' Porcentage aplicable al RE
        Dim re As Double
        ''' Porcentage aplicable al RET
        Dim ret As Double
        ''' Cuota de IVA
        Dim cuotaIva As Double
        ''' Cuota de RE
        Dim cuotaRe As Double
        ''' Cuota de RET
        Dim cuotaRet As Double

        ' A base that cannot be converted makes the method return silently, with no message. The
        ' quota boxes and the total then keep their previous values.
        Try
            If txtBase <> "" Then
                base = txtBase
            End If
        Catch ex As Exception
            Return
        End Try

        If txtBase <> "" Then
            base = txtBase
        End If
        ' The rates are converted in the order IVA, RE, retention. A rate that fails to convert
        ' shows its message and the method returns, so no quota box or the total is touched.
        Try
            If txtTipoIva <> "" Then
                iva = txtTipoIva
            End If
            If txtTipoRe <> "" Then
                re = txtTipoRe
            End If
            If txtTipoRet <> "" Then
                ret = txtTipoRet
            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbOKOnly + vbCritical, "Aviso")
            Return
        End Try

        ' A document type other than the two handled leaves all three quotas at 0, so the line's
        ' quota boxes are emptied further down.
        Select Case txtTipoDocumento.Text
            Case "Fact. Expedida"

                ' For an issued invoice, every branch applies the same rule: each quota is base ×
                ' rate / 100. For example, base 200 with IVA 21 gives a quota of 42.
                Select Case txtTipoOperacion
                    Case "Interiores Sujetas a I.V.A."

                        cuotaIva = base * iva / 100
                        cuotaRe = base * re / 100
                        cuotaRet = base * ret / 100

                    Case "Canarias, Ceuta y Melilla"
                        cuotaIva = base * iva / 100
                        cuotaRe = base * re / 100
                        cuotaRet = base * ret / 100
                    Case Else
                        cuotaIva = base * iva / 100
                        cuotaRe = base * re / 100
                        cuotaRet = base * ret / 100
                End Select


            Case "Fact. Recibida"
                Select Case txtTipoOperacion
                    Case "Interiores I.V.A. deducible"
                        cuotaIva = base * iva / 100
                        cuotaRe = base * re / 100
                        cuotaRet = base * ret / 100
                    ' IVA and RE quotas are forced to zero whatever rates were typed; only the
                    ' retention is taken from the base.
                    Case "I.V.A. no deducible"
                        cuotaIva = 0
                        cuotaRe = 0
                        cuotaRet = base * ret / 100
                    ' In this branch and the next two, only the IVA quota is computed, and RE and
                    ' retention are forced to zero even when rates are present.
                    Case "Adquisiciones Intracomunitarias de bienes"
                        cuotaIva = base * iva / 100
                        cuotaRe = 0
                        cuotaRet = 0
                    Case "Deducible por Inv. Sujeto Pasivo"
                        cuotaIva = base * iva / 100
                        cuotaRe = 0
                        cuotaRet = 0
                    Case "Adquisiciones Intracomunitaria de servicios"
                        cuotaIva = base * iva / 100
                        cuotaRe = 0
                        cuotaRet = 0
                    Case "Compensaciones Régimen Especial A.G. y P."
                        cuotaIva = base * iva / 100
                        cuotaRe = 0
                        ' Here the retention is applied to base plus IVA quota, so cuotaIva must
                        ' be assigned first. Example: base 1000, IVA 12 and retention 2 give
                        ' cuotaIva 120 and cuotaRet 1120 × 2 / 100 = 22.40.
                        cuotaRet = (base + cuotaIva) * ret / 100
                    Case "Canarias, Ceuta y Melilla"
                        cuotaIva = base * iva / 100
                        cuotaRe = base * re / 100
                        cuotaRet = base * ret / 100
                    Case Else
                        cuotaIva = base * iva / 100
                        cuotaRe = base * re / 100
                        cuotaRet = base * ret / 100
                End Select

        End Select

        ' A zero quota is written as an empty box rather than a formatted zero. calcular reads an
        ' empty box as 0, so both forms give the same total. Non-zero values use FormatNumber's
        ' regional defaults.
        Select Case linea
            Case 1
                If cuotaIva <> 0 Then
                    txtCuotaIva1.Text = FormatNumber(cuotaIva)
                Else
                    txtCuotaIva1.Text = ""
                End If
                If cuotaRe <> 0 Then
                    txtCuotaRe1.Text = FormatNumber(cuotaRe)
                Else
                    txtCuotaRe1.Text = ""
                End If
                If cuotaRet <> 0 Then
                    txtCuotaRet1.Text = FormatNumber(cuotaRet)
                Else
                    txtCuotaRet1.Text = ""
                End If

            Case 2
                If cuotaIva <> 0 Then
                    txtCuotaIva2.Text = FormatNumber(cuotaIva)
                Else
                    txtCuotaIva2.Text = ""
                End If
                If cuotaRe <> 0 Then
                    txtCuotaRe2.Text = FormatNumber(cuotaRe)
                Else
                    txtCuotaRe2.Text = ""
                End If
                If cuotaRet <> 0 Then
                    txtCuotaRet2.Text = FormatNumber(cuotaRet)
                Else
                    txtCuotaRet2.Text = ""
                End If
            Case 3
                If cuotaIva <> 0 Then
                    txtCuotaIva3.Text = FormatNumber(cuotaIva)
                Else
                    txtCuotaIva3.Text = ""
                End If
                If cuotaRe <> 0 Then
                    txtCuotaRe3.Text = FormatNumber(cuotaRe)
                Else
                    txtCuotaRe3.Text = ""
                End If
                If cuotaRet <> 0 Then
                    txtCuotaRet3.Text = FormatNumber(cuotaRet)
                Else
                    txtCuotaRet3.Text = ""
                End If
            Case 4
                If cuotaIva <> 0 Then
                    txtCuotaIva4.Text = FormatNumber(cuotaIva)
                Else
                    txtCuotaIva4.Text = ""
                End If
                If cuotaRe <> 0 Then
                    txtCuotaRe4.Text = FormatNumber(cuotaRe)
                Else
                    txtCuotaRe4.Text = ""
                End If
                If cuotaRet <> 0 Then
                    txtCuotaRet4.Text = FormatNumber(cuotaRet)
                Else
                    txtCuotaRet4.Text = ""
                End If
        End Select

        ' The total is rebuilt from all four lines' boxes, not only the line just edited. calcular
        ' returns Nothing on a conversion error, which empties this box.
        txtTotal.Text = calcular()

    End Sub

    ''' <summary>
    ''' Has no declared return type, so it returns Object: the formatted sum of the four lines, an
    ''' empty string when that sum formats to zero, or Nothing after a conversion error. It reads
    ''' quotas back from the text boxes, not from calcularLinea's variables, so quotas typed by hand
    ''' are included.
    ''' </summary>
    Function calcular()
        '        Simbolos 
        ''' Base imponible
        Dim base1 As Double
        Dim base2 As Double
        Dim base3 As Double
        Dim base4 As Double
        ''' Cuota de IVA
        Dim cuotaIva1 As Double
        Dim cuotaIva2 As Double
        Dim cuotaIva3 As Double
        Dim cuotaIva4 As Double
        ''' Cuota de RE
        Dim cuotaRe1 As Double
        Dim cuotaRe2 As Double
        Dim cuotaRe3 As Double
        Dim cuotaRe4 As Double
        ''' Cuota de RET
        Dim cuotaRet1 As Double
        Dim cuotaRet2 As Double
        Dim cuotaRet3 As Double
        Dim cuotaRet4 As Double
        Dim l1 As Double, l2 As Double, l3 As Double, l4 As Double

        ' The boxes are read in this order. The first one that fails to convert shows its message,
        ' and Nothing is returned: the total box is emptied and gravar does not save.
        Try

            If txtBase1.Text <> "" Then
                base1 = txtBase1.Text
            End If
            If txtBase2.Text <> "" Then
                base2 = txtBase2.Text
            End If
            If txtBase3.Text <> "" Then
                base3 = txtBase3.Text
            End If
            If txtBase4.Text <> "" Then
                base4 = txtBase4.Text
            End If

            If txtCuotaIva1.Text <> "" Then
                cuotaIva1 = txtCuotaIva1.Text
            End If
            If txtCuotaIva2.Text <> "" Then
                cuotaIva2 = txtCuotaIva2.Text
            End If
            If txtCuotaIva3.Text <> "" Then
                cuotaIva3 = txtCuotaIva3.Text
            End If
            If txtCuotaIva4.Text <> "" Then
                cuotaIva4 = txtCuotaIva4.Text
            End If

            If txtCuotaRe1.Text <> "" Then
                cuotaRe1 = txtCuotaRe1.Text
            End If
            If txtCuotaRe2.Text <> "" Then
                cuotaRe2 = txtCuotaRe2.Text
            End If
            If txtCuotaRe3.Text <> "" Then
                cuotaRe3 = txtCuotaRe3.Text
            End If
            If txtCuotaRe4.Text <> "" Then
                cuotaRe4 = txtCuotaRe4.Text
            End If

            If txtCuotaRet1.Text <> "" Then
                cuotaRet1 = txtCuotaRet1.Text
            End If
            If txtCuotaRet2.Text <> "" Then
                cuotaRet2 = txtCuotaRet2.Text
            End If
            If txtCuotaRet3.Text <> "" Then
                cuotaRet3 = txtCuotaRet3.Text
            End If
            If txtCuotaRet4.Text <> "" Then
                cuotaRet4 = txtCuotaRet4.Text
            End If
        Catch ex As Exception
            Dim miError As Exception = ex
            MsgBox(miError.Message, vbOKOnly + vbCritical, "Aviso")
            Return Nothing
        End Try

        ' Each line is summed under its own operation type. A line whose combo is empty falls into
        ' sumarLInea's default branch.
        l1 = sumarLInea(base1, cuotaIva1, cuotaRe1, cuotaRet1, txtTipoOperacion1.Text)
        l2 = sumarLInea(base2, cuotaIva2, cuotaRe2, cuotaRet2, txtTipoOperacion2.Text)
        l3 = sumarLInea(base3, cuotaIva3, cuotaRe3, cuotaRet3, txtTipoOperacion3.Text)
        l4 = sumarLInea(base4, cuotaIva4, cuotaRe4, cuotaRet4, txtTipoOperacion4.Text)
        calcular = ""


        ' The formatted string is compared with the number 0 through implicit conversion. A sum
        ' that rounds to zero at display precision, such as 0.004, therefore also yields an empty
        ' total.
        If FormatNumber(l1 + l2 + l3 + l4) <> 0 Then
            calcular = FormatNumber(l1 + l2 + l3 + l4)
        End If

    End Function

    ''' <summary>
    ''' The base is always included and the retention always subtracted. IVA and RE are added only
    ''' for the four operation types listed; any other type, including an empty one, gives base
    ''' minus retention. Example: "Interiores Sujetas a I.V.A." with base 1000, IVA 210, RE 52 and
    ''' retention 150 gives 1112, while "Adquisiciones Intracomunitarias de bienes" with base 1000
    ''' and IVA 210 gives 1000.
    ''' </summary>
    Private Function sumarLInea(base As Double, cuotaiva As Double, cuotare As Double, cuotaret As Double, tipoOperacion As String) As Double

        sumarLInea = 0

        sumarLInea = base
        Select Case tipoOperacion
            Case "Interiores Sujetas a I.V.A."
                sumarLInea = sumarLInea + cuotaiva
                sumarLInea = sumarLInea + cuotare
                sumarLInea = sumarLInea - cuotaret
            Case "Interiores I.V.A. deducible"
                sumarLInea = sumarLInea + cuotaiva
                sumarLInea = sumarLInea + cuotare
                sumarLInea = sumarLInea - cuotaret
            Case "Compensaciones Régimen Especial A.G. y P."
                sumarLInea = sumarLInea + cuotaiva
                sumarLInea = sumarLInea + cuotare
                sumarLInea = sumarLInea - cuotaret
            Case "Canarias, Ceuta y Melilla"
                sumarLInea = sumarLInea + cuotaiva
                sumarLInea = sumarLInea + cuotare
                sumarLInea = sumarLInea - cuotaret
            Case Else
                sumarLInea = sumarLInea - cuotaret
        End Select
    End Function

    ''' <summary>
    ''' Looks the subaccount up only when the text length equals DIGITOSCUENTACONTABLE; any other
    ''' length clears the id label and the concept. If the lookup finds nothing, the user may create
    ''' the subaccount, and the lookup is repeated after the dialog closes. If it still finds
    ''' nothing, the id and concept keep whatever they held before.
    ''' </summary>
    Private Sub txtCuentaContrapartida1_TextChanged(sender As Object, e As EventArgs) Handles txtSubcuentaContrapartida1.TextChanged
        If txtSubcuentaContrapartida1.Text.Length = DIGITOSCUENTACONTABLE Then

            Dim subCuentaCargada As SubCuenta = modContabilidad.cargarSubcuenta(txtSubcuentaContrapartida1.Text)
            If Not IsNothing(subCuentaCargada) Then
                lbIdSubcuentaContrapartida1.Text = subCuentaCargada.Id
                txtConceptoCuentaContrapartida1.Text = subCuentaCargada.ConceptoSubcuenta

            Else
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", vbYesNo + vbInformation, "Aviso") = vbYes Then
                    ' Uses Visual Basic's default instance of frmEditarSubCuenta, prefilled with
                    ' the typed code. ShowDialog blocks until the dialog closes, so the reload
                    ' below sees anything it saved.
                    Dim frmCuenta As frmEditarSubCuenta = frmEditarSubCuenta
                    frmCuenta.txtSubCuenta.Text = txtSubcuentaContrapartida1.Text
                    frmCuenta.ShowDialog()
                    subCuentaCargada = modContabilidad.cargarSubcuenta(txtSubcuentaContrapartida1.Text)
                    If Not IsNothing(subCuentaCargada) Then
                        lbIdSubcuentaContrapartida1.Text = subCuentaCargada.Id
                        txtConceptoCuentaContrapartida1.Text = subCuentaCargada.ConceptoSubcuenta
                    End If
                End If
            End If
        Else
            lbIdSubcuentaContrapartida1.Text = ""
            txtConceptoCuentaContrapartida1.Text = ""
        End If
    End Sub

    Private Sub txtCuentaContrapartida2_TextChanged(sender As Object, e As EventArgs) Handles txtSubcuentaContrapartida2.TextChanged
        If txtSubcuentaContrapartida2.Text.Length = DIGITOSCUENTACONTABLE Then

            Dim subCuentaCargada As SubCuenta = modContabilidad.cargarSubcuenta(txtSubcuentaContrapartida2.Text)
            If Not IsNothing(subCuentaCargada) Then
                lbIdSubcuentaContrapartida2.Text = subCuentaCargada.Id
                txtConceptoCuentaContrapartida2.Text = subCuentaCargada.ConceptoSubcuenta
            Else
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", vbYesNo + vbInformation, "Aviso") = vbYes Then
                    Dim frmCuenta As frmEditarSubCuenta = frmEditarSubCuenta
                    frmCuenta.txtSubCuenta.Text = txtSubcuentaContrapartida2.Text
                    frmCuenta.ShowDialog()
                    subCuentaCargada = modContabilidad.cargarSubcuenta(txtSubcuentaContrapartida2.Text)
                End If
            End If
            ' This check runs after both paths, so a subaccount found on the first lookup is
            ' written here a second time with the same values.
            If Not IsNothing(subCuentaCargada) Then
                lbIdSubcuentaContrapartida2.Text = subCuentaCargada.Id
                txtConceptoCuentaContrapartida2.Text = subCuentaCargada.ConceptoSubcuenta

            End If
        Else
            lbIdSubcuentaContrapartida2.Text = ""
            txtConceptoCuentaContrapartida2.Text = ""
        End If
    End Sub

    Private Sub txtCuentaContrapartida3_TextChanged(sender As Object, e As EventArgs) Handles txtSubcuentaContrapartida3.TextChanged
        If txtSubcuentaContrapartida3.Text.Length = DIGITOSCUENTACONTABLE Then

            Dim subCuentaCargada As SubCuenta = modContabilidad.cargarSubcuenta(txtSubcuentaContrapartida3.Text)
            If Not IsNothing(subCuentaCargada) Then
                lbIdSubcuentaContrapartida3.Text = subCuentaCargada.Id
                txtConceptoCuentaContrapartida3.Text = subCuentaCargada.ConceptoSubcuenta
            Else
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", vbYesNo + vbInformation, "Aviso") = vbYes Then
                    Dim frmCuenta As frmEditarSubCuenta = frmEditarSubCuenta
                    frmCuenta.txtSubCuenta.Text = txtSubcuentaContrapartida3.Text
                    frmCuenta.ShowDialog()
                    subCuentaCargada = modContabilidad.cargarSubcuenta(txtSubcuentaContrapartida3.Text)
                End If

                ' Same outcome as the other contra-account handlers. It only sits inside the Else
                ' because the successful first lookup has already filled the fields.
                If Not IsNothing(subCuentaCargada) Then
                    lbIdSubcuentaContrapartida3.Text = subCuentaCargada.Id
                    txtConceptoCuentaContrapartida3.Text = subCuentaCargada.ConceptoSubcuenta
                End If

            End If
        Else
            lbIdSubcuentaContrapartida3.Text = ""
            txtConceptoCuentaContrapartida3.Text = ""
        End If

    End Sub

    Private Sub txtCuentaContrapartida4_TextChanged(sender As Object, e As EventArgs) Handles txtSubcuentaContrapartida4.TextChanged
        If txtSubcuentaContrapartida4.Text.Length = DIGITOSCUENTACONTABLE Then

            Dim subCuentaCargada As SubCuenta = modContabilidad.cargarSubcuenta(txtSubcuentaContrapartida4.Text)
            If Not IsNothing(subCuentaCargada) Then
                lbIdSubcuentaContrapartida4.Text = subCuentaCargada.Id
                txtConceptoCuentaContrapartida4.Text = subCuentaCargada.ConceptoSubcuenta
            Else
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", vbYesNo + vbInformation, "Aviso") = vbYes Then
                    Dim frmCuenta As frmEditarSubCuenta = frmEditarSubCuenta
                    frmCuenta.txtSubCuenta.Text = txtSubcuentaContrapartida4.Text
                    frmCuenta.ShowDialog()
                    subCuentaCargada = modContabilidad.cargarSubcuenta(txtSubcuentaContrapartida4.Text)
                End If

                ' Fills the id and concept only when the subaccount exists after the optional
                ' creation dialog; otherwise the previous values stay.
                If Not IsNothing(subCuentaCargada) Then
                    lbIdSubcuentaContrapartida4.Text = subCuentaCargada.Id
                    txtConceptoCuentaContrapartida4.Text = subCuentaCargada.ConceptoSubcuenta
                End If

            End If

        Else
            lbIdSubcuentaContrapartida4.Text = ""
            txtConceptoCuentaContrapartida4.Text = ""
        End If


    End Sub


    ''' <summary>
    ''' The line number comes from the numeric suffix of the sender's name, and the matching
    ''' controls are found by name within gbCalculo, including nested containers. The casts assume
    ''' each name resolves to a control of the declared type.
    ''' </summary>
    Private Sub txtBase_TextChanged(sender As Object, e As EventArgs) Handles txtBase1.TextChanged, txtBase2.TextChanged, txtBase3.TextChanged, txtBase4.TextChanged
        Dim obj As TextBox = CType(sender, TextBox)
        Dim linea As Integer = obj.Name.Replace("txtBase", "")
        Dim cmbTipoOperacion As ComboBox = gbCalculo.Controls.Find("txtTipoOperacion" & linea, True).FirstOrDefault()
        Dim cmbTipoIva As ComboBox = gbCalculo.Controls.Find("txtTipoIva" & linea, True).FirstOrDefault()
        Dim txtTipoRe As TextBox = gbCalculo.Controls.Find("txtTipoRe" & linea, True).FirstOrDefault()
        Dim cmbTipoRet As ComboBox = gbCalculo.Controls.Find("txtTipoRet" & linea, True).FirstOrDefault()
        Dim lbSubcuentaContrapartida As TextBox = gbCalculo.Controls.Find("txtSubcuentaContrapartida" & linea, True).FirstOrDefault()



        ' Emptying a base clears the whole line, including its contra account, which fires that
        ' box's TextChanged handler. calcularLinea is then called with the now empty texts, so all
        ' quotas are 0, the quota boxes are blanked and the total is recomputed. This path runs
        ' whether or not the box has focus.
        If obj.Text = "" Then
            limpiarLineas(linea)
            calcularLinea(cmbTipoOperacion.Text, obj.Text, cmbTipoIva.Text, txtTipoRe.Text, cmbTipoRet.Text, linea)
            Return
        End If
        ' The first base typed on a line with no contra account fills it from cargarContrapartida,
        ' which fires its lookup handler. The IVA rate is then set through ivaOperacion, using a
        ' date built by joining the text of txtFecha and lbejercicio, so that text must form a
        ' valid date.
        If lbSubcuentaContrapartida.Text = "" Then
            lbSubcuentaContrapartida.Text = cargarContrapartida(txtSubcuenta.Text, rwActividad)
            cmbTipoIva.Text = ivaOperacion(cmbTipoOperacion.Text, cmbTipoIva.Text, CDate(txtFecha.Text + lbejercicio.Text))
        End If
        ' The calculation runs only while the base box has focus. Text set by code elsewhere
        ' therefore changes no quotas or total here, except in the empty case above.
        If obj.Focused Then

            calcularLinea(cmbTipoOperacion.Text, obj.Text, cmbTipoIva.Text, txtTipoRe.Text, cmbTipoRet.Text, linea)
        End If

    End Sub

    ''' <summary>
    ''' A linea outside 1 to 4 clears nothing. Each Text assignment can fire that control's own
    ''' change handlers.
    ''' </summary>
    Private Sub limpiarLineas(linea As Integer)
        Select Case linea
            Case 1
                txtSubcuentaContrapartida1.Text = ""
                txtTipoOperacion1.Text = ""
                txtTipoIva1.Text = ""
                txtCuotaIva1.Text = ""
                txtTipoRe1.Text = ""
                txtCuotaRe1.Text = ""
                txtTipoRet1.Text = ""
                txtCuotaRet1.Text = ""
                txtModelos1.Text = ""

            Case 2
                txtSubcuentaContrapartida2.Text = ""
                txtTipoOperacion2.Text = ""
                txtTipoIva2.Text = ""
                txtCuotaIva2.Text = ""
                txtTipoRe2.Text = ""
                txtCuotaRe2.Text = ""
                txtTipoRet2.Text = ""
                txtCuotaRet2.Text = ""
                txtModelos2.Text = ""
            Case 3
                txtSubcuentaContrapartida3.Text = ""
                txtTipoOperacion3.Text = ""
                txtTipoIva3.Text = ""
                txtCuotaIva3.Text = ""
                txtTipoRe3.Text = ""
                txtCuotaRe3.Text = ""
                txtTipoRet3.Text = ""
                txtCuotaRet3.Text = ""
                txtModelos3.Text = ""
            Case 4
                txtSubcuentaContrapartida4.Text = ""
                txtTipoOperacion4.Text = ""
                txtTipoIva4.Text = ""
                txtCuotaIva4.Text = ""
                txtTipoRe4.Text = ""
                txtCuotaRe4.Text = ""
                txtTipoRet4.Text = ""
                txtCuotaRet4.Text = ""
                txtModelos4.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Runs the contra-account check when the user leaves any of the four contra-account boxes.
    ''' </summary>
    Private Sub txtSubcuentaContrapartida_LostFocus(sender As Object, e As EventArgs) Handles txtSubcuentaContrapartida4.LostFocus, txtSubcuentaContrapartida3.LostFocus, txtSubcuentaContrapartida2.LostFocus, txtSubcuentaContrapartida1.LostFocus
        Dim obj As TextBox = CType(sender, TextBox)
        Dim linea As Integer = obj.Name.Replace("txtSubcuentaContrapartida", "")
        permitirContrapartida(txtTipoDocumento.Text, obj)
    End Sub

    ''' <summary>
    ''' An empty box is skipped entirely, so asignarModelos does not run for it. Reformatting the
    ''' text fires the box's TextChanged lookup.
    ''' </summary>
    Private Sub permitirContrapartida(tipoDocumento As String, txtSubcuentaContrapartida As TextBox)
        If txtSubcuentaContrapartida.Text = "" Then
            Return
        End If
        txtSubcuentaContrapartida.Text = formatoCuentaContable(txtSubcuentaContrapartida.Text)
        Select Case tipoDocumento
            Case "Fact. Expedida"
                ' Accounts starting with 6 are rejected for issued invoices, and accounts starting
                ' with 7 for received invoices. A rejection only shows a message and returns
                ' focus; the text is kept.
                If txtSubcuentaContrapartida.Text.Substring(0, 1) = "6" Then
                    MsgBox("Cuenta no permitida para este tipo de documento", vbOKOnly + vbInformation, "Aviso")
                    txtSubcuentaContrapartida.Focus()
                End If
            Case "Fact. Recibida"
                If txtSubcuentaContrapartida.Text.Substring(0, 1) = "7" Then
                    MsgBox("Cuenta no permitida para este tipo de documento", vbOKOnly + vbInformation, "Aviso")
                    txtSubcuentaContrapartida.Focus()
                End If
        End Select
        ' Runs after the check whether or not the account was rejected, and for any document type.
        asignarModelos()
    End Sub


End Class
