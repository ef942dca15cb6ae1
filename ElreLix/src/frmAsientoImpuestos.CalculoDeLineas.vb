' Works out the tax quotas and the total for a form with up to four tax lines, and keeps each
' line's counterpart subaccount in step. Typing a base calls calcularLinea. It parses that row's
' rates, picks formulas from the document type on frmEditarAsiento and the row's operation type,
' and writes the quotas back into the row's text boxes. calcular then reads all four rows back
' from those boxes and sums them through sumarLInea into txtTotal. The text boxes are the only
' state these methods share, so a row's quotas must be written before the total is recomputed.
' Each subaccount code box looks up its account once the code reaches DIGITOSCUENTACONTABLE
' characters, and offers to create the account when none is found.
Partial Public Class frmAsientoImpuestos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recomputes the IVA, Re and Ret quotas of one row (linea 1 to 4) from the text inputs passed
    ''' in. An empty input counts as zero. Any other linea value still computes and refreshes the
    ''' total but writes no row.
    ''' </summary>
    Private Sub calcularLinea(txtTipoOperacion As String, txtBase As String, txtTipoIva As String, txtTipoRe As String, txtTipoRet As String, linea As Integer)
        Dim txtBaseWork As Double
        Dim txtTipoIvaWork As Double
        Dim txtTipoReWork As Double
        Dim txtTipoRetWork As Double

        Dim txtCuotaIvaWork As Double
        Dim txtCuotaReWork As Double
        Dim txtCuotaRetWork As Double
        ' The base is parsed on its own first, so a base that CDbl rejects leaves the method with
        ' no message and nothing changed, unlike the rates below.
        Try
            If txtBase <> "" Then txtBaseWork = CDbl(txtBase)
        Catch ex As Exception
            Exit Sub
        End Try
        If txtBase <> "" Then txtBaseWork = CDbl(txtBase)
        ' All three rates share one Try. A rate that fails to parse shows its message and the
        ' method leaves, so no quota or the total is touched.
        Try
            If txtTipoIva <> "" Then txtTipoIvaWork = CDbl(txtTipoIva)
            If txtTipoRe <> "" Then txtTipoReWork = CDbl(txtTipoRe)
            If txtTipoRet <> "" Then txtTipoRetWork = CDbl(txtTipoRet)
        Catch ex As Exception
            MsgBox(ex.Message, vbOKOnly + vbCritical, "Aviso")
            Exit Sub
        End Try

        ' The formulas depend on the document type held on frmEditarAsiento. Any document type
        ' other than the two handled here leaves all three quotas at zero, so the row's quota
        ' boxes get cleared.
        Select Case frmEditarAsiento.txtTipoDocumento.Text
            ' For an issued invoice each quota is base times rate over 100 whatever the operation
            ' type. For example, base 200 at rate 21 gives an IVA quota of 42.
            Case "Fact. Expedida"
                Select Case txtTipoOperacion
                    Case "Interiores Sujetas a I.V.A."
                End Select
                'Cuando el tipoFactura es Expedida
                txtCuotaIvaWork = (txtBaseWork * txtTipoIvaWork / 100)
                txtCuotaReWork = (txtBaseWork * txtTipoReWork / 100)
                txtCuotaRetWork = (txtBaseWork * txtTipoRetWork / 100)

            Case "Fact. Recibida"
                ' For a received invoice the operation type decides which quotas are computed and
                ' which are forced to zero.
                Select Case txtTipoOperacion
                    Case "Interiores I.V.A. deducible"
                        'Cuando el tipoFactura es Recibida
                        txtCuotaIvaWork = (txtBaseWork * txtTipoIvaWork / 100)
                        txtCuotaReWork = (txtBaseWork * txtTipoReWork / 100)
                        txtCuotaRetWork = txtBaseWork * txtTipoRetWork / 100
                    ' IVA and Re quotas are zero here even if rates were typed; only the retention
                    ' is computed from the base.
                    Case "I.V.A. no deducible"
                        txtCuotaIvaWork = 0
                        txtCuotaReWork = 0
                        txtCuotaRetWork = (txtBaseWork * txtTipoRetWork / 100)
                    ' This case and the next two keep only the IVA quota. Re and Ret stay zero
                    ' whatever rates the row holds.
                    Case "Adquisiciones Intracomunitarias de bienes"
                        'Invertir
                        txtCuotaIvaWork = (txtBaseWork * (CDbl(txtTipoIvaWork)) / 100)
                        txtCuotaReWork = 0
                        txtCuotaRetWork = 0
                    Case "Deducible por Inv. Sujeto Pasivo"
                        'Invertir
                        txtCuotaIvaWork = (txtBaseWork * txtTipoIvaWork / 100)
                        txtCuotaReWork = 0
                        txtCuotaRetWork = 0
                    Case "Adquisiciones Intracomunitaria de servicios"
                        'Invertir
                        txtCuotaIvaWork = (txtBaseWork * txtTipoIvaWork / 100)
                        txtCuotaReWork = 0
                        txtCuotaRetWork = 0
                    ' The retention is taken on the base plus the IVA quota, so the IVA quota must
                    ' be computed first. For example, base 1000 at IVA rate 12 gives 120, and Ret
                    ' rate 2 then gives (1000 + 120) × 2 / 100 = 22.40.
                    Case "Compensaciones Régimen Especial A.G. y P."
                        ' Invertir
                        txtCuotaIvaWork = (txtBaseWork * txtTipoIvaWork / 100)
                        txtCuotaReWork = 0
                        txtCuotaRetWork = ((txtBaseWork + txtCuotaIvaWork) * txtTipoRetWork / 100)
                    ' IVA and Ret are computed from the base, and Re is always zero.
                    Case "Canarias, Ceuta y Melilla"
                        txtCuotaIvaWork = (txtBaseWork * txtTipoIvaWork / 100)
                        txtCuotaReWork = 0
                        txtCuotaRetWork = (txtBaseWork * txtTipoRetWork / 100)

                    ' Any other operation type, including an empty one, applies all three rates to
                    ' the base.
                    Case Else
                        txtCuotaIvaWork = (txtBaseWork * txtTipoIvaWork / 100)
                        txtCuotaReWork = (txtBaseWork * txtTipoReWork / 100)
                        txtCuotaRetWork = (txtBaseWork * txtTipoRetWork / 100)
                End Select
            Case Else
        End Select
        ' Writes the quotas into the matching row. A zero quota shows as an empty box rather than
        ' 0, and calcular reads an empty box back as zero. FormatNumber uses the regional number
        ' format, and CDbl in calcular parses the text back with the same culture.
        Select Case linea
            Case 1


                If txtCuotaIvaWork <> 0 Then
                    txtCuotaIva1.Text = FormatNumber(txtCuotaIvaWork)
                Else
                    txtCuotaIva1.Text = ""
                End If
                If txtCuotaReWork <> 0 Then
                    txtCuotaRe1.Text = FormatNumber(txtCuotaReWork)
                Else
                    txtCuotaRe1.Text = ""
                End If
                If txtCuotaRetWork <> 0 Then
                    txtCuotaRet1.Text = FormatNumber(txtCuotaRetWork)
                Else
                    txtCuotaRet1.Text = ""
                End If
            Case 2


                If txtCuotaIvaWork <> 0 Then
                    txtCuotaIva2.Text = FormatNumber(txtCuotaIvaWork)
                Else
                    txtCuotaIva2.Text = ""
                End If
                If txtCuotaReWork <> 0 Then
                    txtCuotaRe2.Text = FormatNumber(txtCuotaReWork)
                Else
                    txtCuotaRe2.Text = ""
                End If
                If txtCuotaRetWork <> 0 Then
                    txtCuotaRet2.Text = FormatNumber(txtCuotaRetWork)
                Else
                    txtCuotaRet2.Text = ""
                End If
            Case 3


                If txtCuotaIvaWork <> 0 Then
                    txtCuotaIva3.Text = FormatNumber(txtCuotaIvaWork)
                Else
                    txtCuotaIva3.Text = ""
                End If
                If txtCuotaReWork <> 0 Then
                    txtCuotaRe3.Text = FormatNumber(txtCuotaReWork)
                Else
                    txtCuotaRe3.Text = ""
                End If
                If txtCuotaRetWork <> 0 Then
                    txtCuotaRet3.Text = FormatNumber(txtCuotaRetWork)
                Else
                    txtCuotaRet3.Text = ""
                End If
            Case 4


                If txtCuotaIvaWork <> 0 Then
                    txtCuotaIva4.Text = FormatNumber(txtCuotaIvaWork)
                Else
                    txtCuotaIva4.Text = ""
                End If
                If txtCuotaReWork <> 0 Then
                    txtCuotaRe4.Text = FormatNumber(txtCuotaReWork)
                Else
                    txtCuotaRe4.Text = ""
                End If
                If txtCuotaRetWork <> 0 Then
                    txtCuotaRet4.Text = FormatNumber(txtCuotaRetWork)
                Else
                    txtCuotaRet4.Text = ""
                End If

        End Select

        ' Must run after the row boxes are written, because calcular reads the quotas from the
        ' text boxes, not from the values computed here. The total therefore adds the figures as
        ' they are displayed.
        txtTotal.Text = calcular()


    End Sub
    ''' <summary>
    ''' Builds the total of all four rows from what the boxes show at the moment. Each empty base or
    ''' quota box counts as zero, and every other box goes through CDbl, which throws on unparsable
    ''' text because there is no Try here. Returns the formatted sum, or an empty string when the
    ''' sum is zero.
    ''' </summary>
    Public Function calcular()

        Dim baseWork1 As Double
        Dim baseWork1IVA As Double

        If txtBase1.Text <> "" Then baseWork1 = CDbl(txtBase1.Text)

        Dim baseWork2 As Double
        Dim baseWork2IVA As Double
        If txtBase2.Text <> "" Then baseWork2 = CDbl(txtBase2.Text)

        Dim baseWork3 As Double
        Dim baseWork3IVA As Double
        If txtBase3.Text <> "" Then baseWork3 = CDbl(txtBase3.Text)
        Dim baseWork4 As Double
        If txtBase4.Text <> "" Then baseWork4 = CDbl(txtBase4.Text)


        If txtCuotaIva1.Text <> "" Then baseWork1IVA = CDbl(txtCuotaIva1.Text)

        If txtCuotaIva2.Text <> "" Then baseWork2IVA = CDbl(txtCuotaIva2.Text)

        If txtCuotaIva3.Text <> "" Then baseWork3IVA = CDbl(txtCuotaIva3.Text)

        Dim baseWork4IVA As Double
        If txtCuotaIva4.Text <> "" Then baseWork4IVA = CDbl(txtCuotaIva4.Text)

        Dim cuotaRe1 As Double
        If txtCuotaRe1.Text <> "" Then cuotaRe1 = CDbl(txtCuotaRe1.Text)

        Dim cuotaRe2 As Double
        If txtCuotaRe2.Text <> "" Then cuotaRe2 = CDbl(txtCuotaRe2.Text)

        Dim cuotaRe3 As Double
        If txtCuotaRe3.Text <> "" Then cuotaRe3 = CDbl(txtCuotaRe3.Text)

        Dim cuotaRe4 As Double
        If txtCuotaRe4.Text <> "" Then cuotaRe4 = CDbl(txtCuotaRe4.Text)

        Dim cuotaRet1 As Double
        If txtCuotaRet1.Text <> "" Then cuotaRet1 = CDbl(txtCuotaRet1.Text)

        Dim cuotaRet2 As Double
        If txtCuotaRet2.Text <> "" Then cuotaRet2 = CDbl(txtCuotaRet2.Text)

        Dim cuotaRet3 As Double
        If txtCuotaRet3.Text <> "" Then cuotaRet3 = CDbl(txtCuotaRet3.Text)

        Dim cuotaRet4 As Double
        If txtCuotaRet4.Text <> "" Then cuotaRet4 = CDbl(txtCuotaRet4.Text)

        Dim total1 As Double
        Dim total2 As Double
        Dim total3 As Double

        ' Each row is summed under its own operation type, which decides whether its IVA and Re
        ' quotas are added.
        total1 = sumarLInea(baseWork1, baseWork1IVA, cuotaRe1, cuotaRet1, txtTipoOperacion1.Text)
        total2 = sumarLInea(baseWork2, baseWork2IVA, cuotaRe2, cuotaRet2, txtTipoOperacion2.Text)
        total3 = sumarLInea(baseWork3, baseWork3IVA, cuotaRe3, cuotaRet3, txtTipoOperacion3.Text)
        Dim total4 As Double
        total4 = sumarLInea(baseWork4, baseWork4IVA, cuotaRe4, cuotaRet4, txtTipoOperacion4.Text)

        Dim Total As String = ""
        ' The formatted string is compared with 0 through numeric conversion, so a sum that
        ' formats as zero also gives an empty total. For example, with a two-decimal format 0.001
        ' formats as 0.00 and the result is empty.
        Dim baseondictotal = FormatNumber((total1 + total2 + total3 + total4))
        If baseondictotal <> 0 Then Total = FormatNumber((total1 + total2 + total3 + total4))

        Return Total
    End Function
    ''' <summary>
    ''' Gives one row's total: the base, plus the IVA and Re quotas only for the four operation
    ''' types listed, minus the retention in every case. For example, base 100, IVA quota 21, Re
    ''' quota 5.2 and Ret quota 15 give 111.2 under "Interiores Sujetas a I.V.A." but 85 under any
    ''' other type.
    ''' </summary>
    Private Function sumarLInea(base As Double, cuotaiva As Double, cuotare As Double, cuotaret As Double, tipoOperacion As String) As Double
        Dim total As Double = 0

        total = base

        Select Case tipoOperacion
            Case "Interiores Sujetas a I.V.A."
                total = total + cuotaiva
                total = total + cuotare
                total = total - cuotaret
            Case "Interiores I.V.A. deducible"
                total = total + cuotaiva
                total = total + cuotare
                total = total - cuotaret
            Case "Compensaciones Régimen Especial A.G. y P."
                total = total + cuotaiva
                total = total + cuotare
                total = total - cuotaret

            Case "Canarias, Ceuta y Melilla"
                total = total + cuotaiva
                total = total + cuotare
                total = total - cuotaret
            ' Any other type, including an empty one and the received-invoice types not listed,
            ' leaves IVA and Re out of the total even when calcularLinea has filled their boxes.
            Case Else
                total = total - cuotaret
        End Select
        Return total

    End Function
    ''' <summary>
    ''' Resolves the typed subaccount code once its length equals DIGITOSCUENTACONTABLE, filling the
    ''' id label and the concept. Any other length clears both, so a partial code never keeps the id
    ''' of an earlier account.
    ''' </summary>
    Private Sub txtCuentaContrapartida1_TextChanged(sender As Object, e As EventArgs) Handles txtSubcuentaContrapartida1.TextChanged
        If txtSubcuentaContrapartida1.Text.Length = modContabilidad.DIGITOSCUENTACONTABLE Then


            Dim SC As SubCuenta = modContabilidad.cargarSubcuenta(txtSubcuentaContrapartida1.Text)
            If Not IsNothing(SC) Then
                lbIdSubcuentaContrapartida1.Text = SC.Id
                txtConceptoCuentaContrapartida1.Text = SC.ConceptoSubcuenta
            Else
                ' When the account is not found, the user can create it in frmEditarSubCuenta,
                ' opened modally with the code filled in, and the code is then looked up again. If
                ' the user declines or the lookup still fails, the id label and concept keep
                ' whatever they held before.
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then

                    With frmEditarSubCuenta
                        .txtSubCuenta.Text = txtSubcuentaContrapartida1.Text
                        .ShowDialog()
                    End With

                    SC = modContabilidad.cargarSubcuenta(txtSubcuentaContrapartida1.Text)
                    If Not IsNothing(SC) Then
                        lbIdSubcuentaContrapartida1.Text = SC.Id
                        txtConceptoCuentaContrapartida1.Text = SC.ConceptoSubcuenta
                    End If
                End If


            End If
        Else
            lbIdSubcuentaContrapartida1.Text = ""
            txtConceptoCuentaContrapartida1.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Same lookup as row 1. The second Nothing check sits outside the Yes branch, which behaves
    ''' the same because SC is still Nothing when the user answers No.
    ''' </summary>
    Private Sub txtCuentaContrapartida2_TextChanged(sender As Object, e As EventArgs) Handles txtSubcuentaContrapartida2.TextChanged

        If txtSubcuentaContrapartida2.Text.Length = modContabilidad.DIGITOSCUENTACONTABLE Then


            Dim SC As SubCuenta = modContabilidad.cargarSubcuenta(txtSubcuentaContrapartida2.Text)
            If Not IsNothing(SC) Then
                lbIdSubcuentaContrapartida2.Text = SC.Id
                txtConceptoCuentaContrapartida2.Text = SC.ConceptoSubcuenta
            Else
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then

                    With frmEditarSubCuenta
                        .txtSubCuenta.Text = txtSubcuentaContrapartida2.Text
                        .ShowDialog()
                    End With

                    SC = modContabilidad.cargarSubcuenta(txtSubcuentaContrapartida2.Text)
                End If

                If Not IsNothing(SC) Then
                    lbIdSubcuentaContrapartida2.Text = SC.Id
                    txtConceptoCuentaContrapartida2.Text = SC.ConceptoSubcuenta
                End If

            End If
        Else
            lbIdSubcuentaContrapartida2.Text = ""
            txtConceptoCuentaContrapartida2.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Same lookup and creation offer for row 3, with the second check outside the Yes branch as in
    ''' row 2.
    ''' </summary>
    Private Sub txtCuentaContrapartida3_TextChanged(sender As Object, e As EventArgs) Handles txtSubcuentaContrapartida3.TextChanged
        If txtSubcuentaContrapartida3.Text.Length = modContabilidad.DIGITOSCUENTACONTABLE Then


            Dim SC As SubCuenta = modContabilidad.cargarSubcuenta(txtSubcuentaContrapartida3.Text)
            If Not IsNothing(SC) Then
                lbIdSubcuentaContrapartida3.Text = SC.Id
                txtConceptoCuentaContrapartida3.Text = SC.ConceptoSubcuenta
            Else
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then

                    With frmEditarSubCuenta
                        .txtSubCuenta.Text = txtSubcuentaContrapartida3.Text
                        .ShowDialog()
                    End With

                    SC = modContabilidad.cargarSubcuenta(txtSubcuentaContrapartida3.Text)
                End If

                If Not IsNothing(SC) Then
                    lbIdSubcuentaContrapartida3.Text = SC.Id
                    txtConceptoCuentaContrapartida3.Text = SC.ConceptoSubcuenta
                End If


            End If
        Else
            lbIdSubcuentaContrapartida3.Text = ""
            txtConceptoCuentaContrapartida3.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same lookup and creation offer for row 4.
    ''' </summary>
    Private Sub txtCuentaContrapartida4_TextChanged(sender As Object, e As EventArgs) Handles txtSubcuentaContrapartida4.TextChanged
        If txtSubcuentaContrapartida4.Text.Length = modContabilidad.DIGITOSCUENTACONTABLE Then


            Dim SC As SubCuenta = modContabilidad.cargarSubcuenta(txtSubcuentaContrapartida4.Text)
            If Not IsNothing(SC) Then
                lbIdSubcuentaContrapartida4.Text = SC.Id
                txtConceptoCuentaContrapartida4.Text = SC.ConceptoSubcuenta
            Else
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then

                    With frmEditarSubCuenta
                        .txtSubCuenta.Text = txtSubcuentaContrapartida4.Text
                        .ShowDialog()
                    End With

                    SC = modContabilidad.cargarSubcuenta(txtSubcuentaContrapartida4.Text)
                End If

                If Not IsNothing(SC) Then
                    lbIdSubcuentaContrapartida4.Text = SC.Id
                    txtConceptoCuentaContrapartida4.Text = SC.ConceptoSubcuenta
                End If


            End If
        Else
            lbIdSubcuentaContrapartida4.Text = ""
            txtConceptoCuentaContrapartida4.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' An emptied base wipes the row and reruns calcularLinea with the empty base, which zeroes the
    ''' row's quotas and refreshes the total.
    ''' </summary>
    Private Sub txtBase1_TextChanged(sender As Object, e As EventArgs) Handles txtBase1.TextChanged
        If txtBase1.Text = "" Then
            limpiarLineas(1)
            calcularLinea(txtTipoOperacion1.Text, txtBase1.Text, txtTipoIva1.Text, txtTipoRe1.Text, txtTipoRet1.Text, 1)
        Else
            ' Runs only while the row has no counterpart yet. Assigning the counterpart raises its
            ' TextChanged handler, which looks the account up. The IVA rate comes from
            ' ivaOperacion, using a date built by joining the txtFecha and lbejercicio texts, and
            ' CDate throws if the joined text is not a date.
            If txtSubcuentaContrapartida1.Text = "" Then
                txtSubcuentaContrapartida1.Text = cargarContrapartida(txtSubcuenta.Text, frmEditarAsiento.rwActividad)
                txtTipoIva1.Text = ivaOperacion(txtTipoOperacion1.Text, txtTipoIva1.Text, CDate(txtFecha.Text + lbejercicio.Text))
            End If
            ' Recalculates only while the user is typing in the base box, so a base set from code
            ' does not recompute. Row 1 still fills its counterpart and IVA rate when the box is
            ' not focused.
            If txtBase1.Focused Then
                calcularLinea(txtTipoOperacion1.Text, txtBase1.Text, txtTipoIva1.Text, txtTipoRe1.Text, txtTipoRet1.Text, 1)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Unlike row 1, rows 2 to 4 do everything, counterpart filling included, only while their base
    ''' box has focus. Each first overwrites its own operation type with row 1's.
    ''' </summary>
    Private Sub txtBase2_TextChanged(sender As Object, e As EventArgs) Handles txtBase2.TextChanged

        If txtBase2.Text = "" Then
            limpiarLineas(2)
            calcularLinea(txtTipoOperacion2.Text, txtBase2.Text, txtTipoIva2.Text, txtTipoRe2.Text, txtTipoRet2.Text, 2)
        Else
            If txtBase2.Focused Then
                ' Copied before ivaOperacion and calcularLinea because both read this row's
                ' operation type.
                txtTipoOperacion2.Text = txtTipoOperacion1.Text
                If txtSubcuentaContrapartida2.Text = "" Then
                    txtSubcuentaContrapartida2.Text = cargarContrapartida(txtSubcuenta.Text, frmEditarAsiento.rwActividad)
                    txtTipoIva2.Text = ivaOperacion(txtTipoOperacion2.Text, txtTipoIva2.Text, CDate(txtFecha.Text + lbejercicio.Text))
                End If

                calcularLinea(txtTipoOperacion2.Text, txtBase2.Text, txtTipoIva2.Text, txtTipoRe2.Text, txtTipoRet2.Text, 2)
            End If
        End If
    End Sub

    Private Sub txtBase3_TextChanged(sender As Object, e As EventArgs) Handles txtBase3.TextChanged

        If txtBase3.Text = "" Then
            limpiarLineas(3)
            calcularLinea(txtTipoOperacion3.Text, txtBase3.Text, txtTipoIva3.Text, txtTipoRe3.Text, txtTipoRet3.Text, 3)
        Else
            If txtBase3.Focused Then
                txtTipoOperacion3.Text = txtTipoOperacion1.Text
                If txtSubcuentaContrapartida3.Text = "" Then
                    txtSubcuentaContrapartida3.Text = cargarContrapartida(txtSubcuenta.Text, frmEditarAsiento.rwActividad)
                    txtTipoIva3.Text = ivaOperacion(txtTipoOperacion3.Text, txtTipoIva3.Text, CDate(txtFecha.Text + lbejercicio.Text))
                End If

                calcularLinea(txtTipoOperacion3.Text, txtBase3.Text, txtTipoIva3.Text, txtTipoRe3.Text, txtTipoRet3.Text, 3)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same handling as rows 2 and 3, taking its operation type from row 1.
    ''' </summary>
    Private Sub txtBase4_TextChanged(sender As Object, e As EventArgs) Handles txtBase4.TextChanged

        If txtBase4.Text = "" Then
            limpiarLineas(4)
            calcularLinea(txtTipoOperacion4.Text, txtBase4.Text, txtTipoIva4.Text, txtTipoRe4.Text, txtTipoRet4.Text, 4)

        Else

            If txtBase4.Focused Then
                txtTipoOperacion4.Text = txtTipoOperacion1.Text
                If txtSubcuentaContrapartida4.Text = "" Then
                    txtSubcuentaContrapartida4.Text = cargarContrapartida(txtSubcuenta.Text, frmEditarAsiento.rwActividad)
                    txtTipoIva4.Text = ivaOperacion(txtTipoOperacion4.Text, txtTipoIva4.Text, CDate(txtFecha.Text + lbejercicio.Text))
                End If

                calcularLinea(txtTipoOperacion4.Text, txtBase4.Text, txtTipoIva4.Text, txtTipoRe4.Text, txtTipoRet4.Text, 4)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Clears every field of one row except its base, which the callers have already emptied.
    ''' Clearing the subaccount box raises its TextChanged handler, which resets the id label and
    ''' concept because the code is no longer full length. Any linea outside 1 to 4 does nothing.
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
    ''' On losing focus, each row's subaccount box is passed to permitirContrapartida together with
    ''' the current document type from frmEditarAsiento.
    ''' </summary>
    Private Sub txtCuentaContrapartida1_LostFocus(sender As Object, e As EventArgs) Handles txtSubcuentaContrapartida1.LostFocus
        permitirContrapartida(frmEditarAsiento.txtTipoDocumento.Text, txtSubcuentaContrapartida1)
    End Sub

    Private Sub txtCuentaContrapartida2_LostFocus(sender As Object, e As EventArgs) Handles txtSubcuentaContrapartida2.LostFocus
        permitirContrapartida(frmEditarAsiento.txtTipoDocumento.Text, txtSubcuentaContrapartida2)
    End Sub

    Private Sub txtCuentaContrapartida3_LostFocus(sender As Object, e As EventArgs) Handles txtSubcuentaContrapartida3.LostFocus
        permitirContrapartida(frmEditarAsiento.txtTipoDocumento.Text, txtSubcuentaContrapartida3)
    End Sub

    Private Sub txtCuentaContrapartida4_LostFocus(sender As Object, e As EventArgs) Handles txtSubcuentaContrapartida4.LostFocus
        permitirContrapartida(frmEditarAsiento.txtTipoDocumento.Text, txtSubcuentaContrapartida4)
    End Sub
End Class
