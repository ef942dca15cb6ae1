Imports System.Data.OleDb
Imports MySql.Data.MySqlClient


Partial Public Class frmAsientoImpuestos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read only by txtTotal_KeyPress, right after it calls calcularPorTotal, which always assigns
    ''' it before that read, so the initial True is overwritten first.
    ''' </summary>
    Private calculoPorTotalValido As Boolean = True

    ''' <summary>
    ''' Enter runs the reverse calculation from the total and saves only if that succeeded; with
    ''' pnImportacion visible, Enter does neither.
    ''' </summary>
    Private Sub txtTotal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTotal.KeyPress
        If e.KeyChar = Chr(13) Then
            If pnImportacion.Visible = False Then
                calcularPorTotal()
                If calculoPorTotalValido Then gravar()
            End If
            ' Marked handled whether or not the panel is visible, so Enter never reaches the box
            ' as input.
            e.Handled = True
        End If
        ' A typed point is cancelled and a comma is sent as a new keystroke, so every decimal
        ' reaches the box as a comma; the point itself still passes the filter below, but Handled
        ' already blocks it.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' Anything but digits, point, comma, minus and backspace becomes a null char so nothing is
        ' inserted; the Enter char is not in the list, so it is nulled here too.
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0) ' no dejo pasar
    End Sub

    ''' <summary>
    ''' Same entry rules as the total box, but Enter saves directly with no recalculation; bases 2
    ''' to 4 repeat this handler.
    ''' </summary>
    Private Sub txtBase1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBase1.KeyPress
        If e.KeyChar = Chr(13) Then
            If pnImportacion.Visible = False Then
                gravar()
            End If
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0) ' no dejo pasar
    End Sub

    Private Sub txtBase2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBase2.KeyPress
        If e.KeyChar = Chr(13) Then
            If pnImportacion.Visible = False Then
                gravar()
            End If
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0) ' no dejo pasar
    End Sub

    Private Sub txtBase3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBase3.KeyPress
        If e.KeyChar = Chr(13) Then
            If pnImportacion.Visible = False Then
                gravar()
            End If
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0) ' no dejo pasar
    End Sub

    Private Sub txtBase4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBase4.KeyPress
        If e.KeyChar = Chr(13) Then
            If pnImportacion.Visible = False Then
                gravar()
            End If
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0) ' no dejo pasar
    End Sub

    ''' <summary>
    ''' Unlike the base boxes, Enter is marked handled only when the panel is hidden; the null-char
    ''' filter below drops the Enter char either way.
    ''' </summary>
    Private Sub txtTipoRe1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoRe1.KeyPress
        If e.KeyChar = Chr(13) Then
            If pnImportacion.Visible = False Then
                gravar()
                e.Handled = True
            End If

        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0) ' no dejo pasar
    End Sub

    Private Sub txtTipoRe2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoRe2.KeyPress
        If e.KeyChar = Chr(13) Then
            If pnImportacion.Visible = False Then
                gravar()
                e.Handled = True
            End If

        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0) ' no dejo pasar
    End Sub

    Private Sub txtTipoRe3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoRe3.KeyPress
        If e.KeyChar = Chr(13) Then
            If pnImportacion.Visible = False Then
                gravar()
                e.Handled = True
            End If

        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0) ' no dejo pasar
    End Sub

    Private Sub txtTipoRe4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoRe4.KeyPress
        If e.KeyChar = Chr(13) Then
            If pnImportacion.Visible = False Then
                gravar()
                e.Handled = True
            End If

        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0) ' no dejo pasar
    End Sub

    Private Sub txtTotal_LostFocus(sender As Object, e As EventArgs) Handles txtTotal.LostFocus
        calcularPorTotal()
    End Sub
    ''' <summary>
    ''' Shared by all four base boxes: the sender identifies the line, and its name locates the
    ''' matching rate and operation boxes.
    ''' </summary>
    Private Sub txtBases_LostFocus(sender As Object, e As EventArgs) Handles txtBase1.LostFocus, txtBase2.LostFocus, txtBase3.LostFocus, txtBase4.LostFocus
        Dim txtBase As TextBox
        Dim txtTipoIva() As Control, txtTipoOperacion() As Control
        txtBase = sender
        ' An empty base is accepted as is; a non-numeric one is cleared and refocused, and the
        ' handler returns before the operation type or models are touched.
        If txtBase.Text <> "" Then
            If Not IsNumeric(txtBase.Text) Then
                MsgBox("Importe no valido")
                txtBase.Text = ""
                txtBase.Focus()
                Exit Sub
            Else
                ' Normalises the amount to FormatNumber's regional format, which later CDbl calls
                ' read back.
                txtBase.Text = FormatNumber(txtBase.Text)
            End If
        End If
        Dim bucle As String = txtBase.Name
        ' Controls.Find with True searches nested containers too; e.g. sender txtBase3 gives
        ' txtTipoIva3 and txtTipoOperacion3, and the first match is used.
        txtTipoIva = Me.Controls.Find(bucle.Replace("txtBase", "txtTipoIva"), True)
        txtTipoOperacion = Me.Controls.Find(bucle.Replace("txtBase", "txtTipoOperacion"), True)

        ' A line without a VAT rate is classed as exempt, with the wording chosen by the document
        ' type on frmEditarAsiento; any other document type leaves the operation text unchanged.
        If txtTipoIva(0).Text = "" Then
            Select Case frmEditarAsiento.txtTipoDocumento.Text
                Case "Fact. Expedida"
                    txtTipoOperacion(0).Text = "Interiores Exentas I.V.A."
                Case "Fact. Recibida"
                    txtTipoOperacion(0).Text = "Interiores Exentas de I.V.A."
            End Select
        End If
        ' Models are reassigned on every exit from a base box whose text is valid or empty.
        asignarModelos()

    End Sub
    ''' <summary>
    ''' Reformats a non-empty rate with FormatNumber's default digit count; non-numeric text makes
    ''' FormatNumber throw.
    ''' </summary>
    Private Sub txtTipoIva1_LostFocus(sender As Object, e As EventArgs)
        If txtTipoIva1.Text <> "" Then
            txtTipoIva1.Text = FormatNumber(txtTipoIva1.Text)
        End If
    End Sub

    Private Sub txtTipoIva2_LostFocus(sender As Object, e As EventArgs)
        If txtTipoIva2.Text <> "" Then
            txtTipoIva2.Text = FormatNumber(txtTipoIva2.Text)
        End If
    End Sub

    Private Sub txtTipoIva3_LostFocus(sender As Object, e As EventArgs)
        If txtTipoIva3.Text <> "" Then
            txtTipoIva3.Text = FormatNumber(txtTipoIva3.Text)
        End If
    End Sub

    Private Sub txtTipoIva4_LostFocus(sender As Object, e As EventArgs)
        If txtTipoIva4.Text <> "" Then
            txtTipoIva4.Text = FormatNumber(txtTipoIva4.Text)
        End If
    End Sub

    ''' <summary>
    ''' Same reformatting for the surcharge rate, whose text may have come from recargoValor in the
    ''' KeyUp handler.
    ''' </summary>
    Private Sub txtTipoRe1_LostFocus(sender As Object, e As EventArgs) Handles txtTipoRe1.LostFocus
        If txtTipoRe1.Text <> "" Then
            txtTipoRe1.Text = FormatNumber(txtTipoRe1.Text)
        End If
    End Sub

    Private Sub txtTipoRe2_LostFocus(sender As Object, e As EventArgs) Handles txtTipoRe2.LostFocus
        If txtTipoRe2.Text <> "" Then
            txtTipoRe2.Text = FormatNumber(txtTipoRe2.Text)
        End If
    End Sub

    Private Sub txtTipoRe3_LostFocus(sender As Object, e As EventArgs) Handles txtTipoRe3.LostFocus
        If txtTipoRe3.Text <> "" Then
            txtTipoRe3.Text = FormatNumber(txtTipoRe3.Text)
        End If
    End Sub

    Private Sub txtTipoRe4_LostFocus(sender As Object, e As EventArgs) Handles txtTipoRe4.LostFocus
        If txtTipoRe4.Text <> "" Then
            txtTipoRe4.Text = FormatNumber(txtTipoRe4.Text)
        End If
    End Sub

    'calculo cuotas iva
    Private Sub txtTipoIva1_KeyUp(sender As Object, e As KeyEventArgs)
        ' Empty boxes leave Base or tIva at 0, giving a zero quota that blanks the quota box; e.g.
        ' base 200 at rate 21 gives 200 * 21 / 100 = 42, shown formatted in txtCuotaIva1.
        Dim Base As Double, tIva As Double, CuotaIva As Double


        If txtBase1.Text <> "" Then
            Base = CDbl(txtBase1.Text)
        End If
        If txtTipoIva1.Text <> "" Then
            tIva = CDbl(txtTipoIva1.Text)
        End If

        CuotaIva = Base * tIva / 100

        If CuotaIva <> 0 Then
            txtCuotaIva1.Text = FormatNumber(CuotaIva)
        Else
            txtCuotaIva1.Text = ""
        End If

        ' calcular is called on every key release, after this line's quota box has been written.
        calcular()

    End Sub

    Private Sub txtTipoIva2_KeyUp(sender As Object, e As KeyEventArgs)
        Dim Base As Double, tIva As Double, CuotaIva As Double


        If txtBase2.Text <> "" Then
            Base = CDbl(txtBase2.Text)
        End If
        If txtTipoIva2.Text <> "" Then
            tIva = CDbl(txtTipoIva2.Text)
        End If

        CuotaIva = Base * tIva / 100

        If CuotaIva <> 0 Then
            txtCuotaIva2.Text = FormatNumber(CuotaIva)
        Else
            txtCuotaIva2.Text = ""
        End If

        calcular()

    End Sub

    Private Sub txtTipoIva3_KeyUp(sender As Object, e As KeyEventArgs)
        Dim Base As Double, tIva As Double, CuotaIva As Double


        If txtBase3.Text <> "" Then
            Base = CDbl(txtBase3.Text)
        End If
        If txtTipoIva3.Text <> "" Then
            tIva = CDbl(txtTipoIva3.Text)
        End If

        CuotaIva = Base * tIva / 100

        If CuotaIva <> 0 Then
            txtCuotaIva3.Text = FormatNumber(CuotaIva)
        Else
            txtCuotaIva3.Text = ""
        End If

        calcular()

    End Sub

    Private Sub txtTipoIva4_KeyUp(sender As Object, e As KeyEventArgs)
        Dim Base As Double, tIva As Double, CuotaIva As Double


        If txtBase4.Text <> "" Then
            Base = CDbl(txtBase4.Text)
        End If
        If txtTipoIva4.Text <> "" Then
            tIva = CDbl(txtTipoIva4.Text)
        End If

        CuotaIva = Base * tIva / 100

        If CuotaIva <> 0 Then
            txtCuotaIva4.Text = FormatNumber(CuotaIva)
        Else
            txtCuotaIva4.Text = ""
        End If

        calcular()

    End Sub

    Private Sub txtTipoRe1_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTipoRe1.KeyUp
        Dim a$ = ""

        ' Return saves unless the import panel is visible, Delete clears the surcharge, and a
        ' digit key replaces the box with the rate returned by recargoValor instead of the typed
        ' digits.
        Select Case e.KeyCode
            Case Keys.Return
                If pnImportacion.Visible = False Then
                    gravar()
                End If

                e.Handled = True
            Case Keys.Delete
                txtTipoRe1.Text = ""
                e.Handled = True
            Case Else
                ' Key code 97 is numpad 1; only then is a$ set to "1" for recargoValor, otherwise
                ' it goes empty.
                If e.KeyCode = 97 Then
                    a$ = "1"
                End If

                ' Codes 48 to 57 are the top-row digits and 96 to 105 the numpad digits; the outer
                ' parentheses make the VAT check apply to both ranges, since And binds tighter
                ' than Or. With no VAT rate the typed text is left as it is.
                If (e.KeyCode >= 48 And e.KeyCode <= 57 Or e.KeyCode >= 96 And e.KeyCode <= 105) And txtTipoIva1.Text <> "" Then
                    txtTipoRe1.Text = ""
                    ' The date argument joins the txtFecha and lbejercicio texts before
                    ' formatoFechaDb converts them; the VAT rate text must parse with CDbl.
                    txtTipoRe1.Text = recargoValor(CDbl(txtTipoIva1.Text), formatoFechaDb(txtFecha.Text & lbejercicio.Text), a$)
                    e.Handled = True
                End If

        End Select

        ' The line is recomputed after every key, Return and Delete included, passing the line's
        ' texts and its index 1.
        calcularLinea(txtTipoOperacion1.Text, txtBase1.Text, txtTipoIva1.Text, txtTipoRe1.Text, txtTipoRet1.Text, 1)


    End Sub

    Private Sub txtTipoRe2_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTipoRe2.KeyUp
        Dim a$ = ""

        Select Case e.KeyCode
            Case Keys.Return
                If pnImportacion.Visible = False Then
                    gravar()
                End If

                e.Handled = True
            Case Keys.Delete
                txtTipoRe2.Text = ""
                e.Handled = True
            Case Else
                If e.KeyCode = 97 Then
                    a$ = "1"
                End If

                If (e.KeyCode >= 48 And e.KeyCode <= 57 Or e.KeyCode >= 96 And e.KeyCode <= 105) And txtTipoIva2.Text <> "" Then
                    txtTipoRe2.Text = ""
                    txtTipoRe2.Text = recargoValor(CDbl(txtTipoIva2.Text), formatoFechaDb(txtFecha.Text & lbejercicio.Text), a$)
                    e.Handled = True
                End If

        End Select

        calcularLinea(txtTipoOperacion2.Text, txtBase2.Text, txtTipoIva2.Text, txtTipoRe2.Text, txtTipoRet2.Text, 2)

    End Sub

    Private Sub txtTipoRe3_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTipoRe3.KeyUp
        Dim a$ = ""

        Select Case e.KeyCode
            Case Keys.Return
                If pnImportacion.Visible = False Then
                    gravar()
                End If

                e.Handled = True
            Case Keys.Delete
                txtTipoRe3.Text = ""
                e.Handled = True
            Case Else
                If e.KeyCode = 97 Then
                    a$ = "1"
                End If

                If (e.KeyCode >= 48 And e.KeyCode <= 57 Or e.KeyCode >= 96 And e.KeyCode <= 105) And txtTipoIva3.Text <> "" Then
                    txtTipoRe3.Text = ""
                    txtTipoRe3.Text = recargoValor(CDbl(txtTipoIva3.Text), formatoFechaDb(txtFecha.Text & lbejercicio.Text), a$)
                    e.Handled = True
                End If

        End Select
        calcularLinea(txtTipoOperacion3.Text, txtBase3.Text, txtTipoIva3.Text, txtTipoRe3.Text, txtTipoRet3.Text, 3)

    End Sub

    Private Sub txtTipoRe4_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTipoRe4.KeyUp

        Select Case e.KeyCode
            Case Keys.Return
                If pnImportacion.Visible = False Then
                    gravar()
                End If

                e.Handled = True
            Case Keys.Delete
                txtTipoRe4.Text = ""
                e.Handled = True
            Case Else
                If (e.KeyCode >= 48 And e.KeyCode <= 57 Or e.KeyCode >= 96 And e.KeyCode <= 105) And txtTipoIva4.Text <> "" Then
                    txtTipoRe4.Text = ""
                    txtTipoRe4.Text = recargoValor(CDbl(txtTipoIva4.Text), formatoFechaDb(txtFecha.Text & lbejercicio.Text), 0)
                    e.Handled = True
                End If

        End Select

        calcularLinea(txtTipoOperacion4.Text, txtBase4.Text, txtTipoIva4.Text, txtTipoRe4.Text, txtTipoRet4.Text, 4)


    End Sub

    ''' <summary>
    ''' A withholding keystroke only recomputes the line; nothing is formatted or saved on this
    ''' path.
    ''' </summary>
    Private Sub txtTipoRet1_KeyUp(sender As Object, e As KeyEventArgs)
        calcularLinea(txtTipoOperacion1.Text, txtBase1.Text, txtTipoIva1.Text, txtTipoRe1.Text, txtTipoRet1.Text, 1)
    End Sub

    Private Sub txtTipoRet2_KeyUp(sender As Object, e As KeyEventArgs)
        calcularLinea(txtTipoOperacion2.Text, txtBase2.Text, txtTipoIva2.Text, txtTipoRe2.Text, txtTipoRet2.Text, 2)
    End Sub

    Private Sub txtTipoRet3_KeyUp(sender As Object, e As KeyEventArgs)
        calcularLinea(txtTipoOperacion1.Text, txtBase1.Text, txtTipoIva1.Text, txtTipoRe1.Text, txtTipoRet1.Text, 3)
    End Sub

    Private Sub txtTipoRet4_KeyUp(sender As Object, e As KeyEventArgs)
        calcularLinea(txtTipoOperacion4.Text, txtBase4.Text, txtTipoIva4.Text, txtTipoRe4.Text, txtTipoRet4.Text, 4)
    End Sub


    Private Sub calcularPorTotal()
        Dim Total As Double, base1 As Double, tipoIva1 As Double, cuotaIva1 As Double, tipoRe1 As Double, cuotaRe1 As Double, tipoRet1 As Double, cuotaRet1 As Double
        Dim modelos As Boolean

        ' A bad total only warns and refocuses here; the same text then fails CDbl in the next
        ' block, which stops the calculation.
        Try
            If txtTotal.Text <> "" Then

                txtTotal.Text = FormatNumber(txtTotal.Text)
            End If
        Catch ex As Exception
            MsgBox("Formato numero invalido", vbInformation, "Aviso")
            txtTotal.Focus()
        End Try

        Try
            ' Reset before parsing so an earlier failure does not keep blocking the save; rates
            ' become fractions, e.g. 21 becomes 0.21, and an empty rate stays 0.
            calculoPorTotalValido = True
            If txtTotal.Text <> "" Then Total = CDbl(txtTotal.Text) Else Total = 0
            If txtTipoIva1.Text <> "" Then tipoIva1 = CDbl(txtTipoIva1.Text) / 100
            If txtTipoRe1.Text <> "" Then tipoRe1 = CDbl(txtTipoRe1.Text) / 100
            If txtTipoRet1.Text <> "" Then tipoRet1 = CDbl(txtTipoRet1.Text) / 100

        Catch ex As Exception
            calculoPorTotalValido = False
            Exit Sub
        End Try

        Select Case frmEditarAsiento.txtTipoDocumento.Text
            Case "Fact. Expedida"
                Select Case txtTipoOperacion1.Text
                    Case "Interiores Sujetas a I.V.A."
                        ' The total includes VAT and surcharge and excludes withholding, so Total
                        ' = base * (1 + iva + re - ret); e.g. Total 1060 at 21% VAT, no surcharge
                        ' and 15% withholding gives base 1060 / 1.06 = 1000, VAT 210, withholding
                        ' 150.
                        base1 = Total / (1 + (tipoIva1 + tipoRe1) - tipoRet1)
                        cuotaIva1 = base1 * tipoIva1
                        cuotaRe1 = base1 * tipoRe1
                        cuotaRet1 = base1 * tipoRet1
                        ' Only this case, the deductible domestic case and the Canarias case set
                        ' modelos, so only they trigger asignarModelos at the end.
                        modelos = True

                    Case "Entregas intracomunitarias"
                        ' The total is taken as the base itself; VAT is still computed on it but
                        ' is not part of the total, and no surcharge or withholding applies.
                        base1 = Total
                        cuotaIva1 = base1 * tipoIva1
                        cuotaRe1 = 0
                        cuotaRet1 = 0

                    ' Any other issued operation type uses the same gross-up as the domestic case
                    ' but leaves modelos False.
                    Case Else
                        base1 = Total / (1 + (tipoIva1 + tipoRe1) - tipoRet1)
                        cuotaIva1 = base1 * tipoIva1
                        cuotaRe1 = base1 * tipoRe1
                        cuotaRet1 = base1 * tipoRet1

                End Select
            Case "Fact. Recibida"
                Select Case txtTipoOperacion1.Text
                    Case "Interiores I.V.A. deducible"
                        base1 = Total / (1 + (tipoIva1 + tipoRe1) - tipoRet1)
                        cuotaIva1 = base1 * tipoIva1
                        cuotaRe1 = base1 * tipoRe1
                        cuotaRet1 = base1 * tipoRet1
                        modelos = True

                    Case "I.V.A. no deducible"
                        ' Base equals the total, with no VAT or surcharge quota, while withholding
                        ' still applies to the whole amount.
                        base1 = Total
                        cuotaIva1 = 0
                        cuotaRe1 = 0
                        cuotaRet1 = base1 * tipoRet1

                    Case "Adquisiciones Intracomunitarias de bienes"
                        base1 = Total
                        cuotaIva1 = base1 * tipoIva1
                        cuotaRe1 = 0
                        cuotaRet1 = 0

                    Case "Adquisiciones Intracomunitaria de servicios"
                        base1 = Total
                        cuotaIva1 = base1 * tipoIva1
                        cuotaRe1 = 0
                        cuotaRet1 = 0

                    Case "Compensaciones Régimen Especial A.G. y P."
                        Dim totalOld As Double
                        ' Withholding here comes off base plus VAT rather than the base: the
                        ' pre-withholding amount is recovered first, then VAT is removed. E.g.
                        ' Total 1064 at 12% VAT and 5% withholding: 1064 / 0.95 = 1120, base 1120
                        ' / 1.12 = 1000, VAT 120, withholding 1120 * 0.05 = 56.
                        totalOld = Total / (1 - tipoRet1)
                        base1 = totalOld / (1 + tipoIva1)
                        cuotaIva1 = base1 * tipoIva1
                        cuotaRe1 = base1 * tipoRe1
                        cuotaRet1 = totalOld * tipoRet1

                    Case "Canarias, Ceuta y Melilla"
                        base1 = Total / (1 + (tipoIva1 + tipoRe1) - tipoRet1)
                        cuotaIva1 = base1 * tipoIva1
                        cuotaRe1 = base1 * tipoRe1
                        cuotaRet1 = base1 * tipoRet1
                        modelos = True
                    Case Else
                        base1 = Total / (1 + (tipoIva1 + tipoRe1) - tipoRet1)
                        cuotaIva1 = base1 * tipoIva1
                        cuotaRe1 = base1 * tipoRe1
                        cuotaRet1 = base1 * tipoRet1

                End Select
        End Select


        ' Zero results blank the boxes instead of showing zero; all four boxes are overwritten on
        ' every successful parse, replacing any hand-entered values.
        If base1 <> 0 Then txtBase1.Text = FormatNumber(base1) Else txtBase1.Text = ""
        If cuotaIva1 <> 0 Then txtCuotaIva1.Text = FormatNumber(cuotaIva1) Else txtCuotaIva1.Text = ""
        If cuotaRe1 <> 0 Then txtCuotaRe1.Text = FormatNumber(cuotaRe1) Else txtCuotaRe1.Text = ""
        If cuotaRet1 <> 0 Then txtCuotaRet1.Text = FormatNumber(cuotaRet1) Else txtCuotaRet1.Text = ""
        ' The models are assigned once the base is written, since asignarModelos skips a line
        ' with an empty base.
        If modelos Then asignarModelos()

    End Sub

End Class
