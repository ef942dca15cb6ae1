' Keeps the amounts of an expense form in step with what the user types. Each of four lines has a
' base and three rates (IVA, Re and Ret), and each rate gives one amount: base times rate divided
' by 100. A key release in a base box recomputes all three amounts of its line, while a key
' release in a rate box recomputes only the amount that rate feeds; every one of these handlers
' then calls calcular. When a base or rate box loses focus, its text is reformatted with
' FormatNumber's default settings. Text that cannot be converted leaves the affected amount box
' empty instead of raising an error.
Partial Public Class frmEditarGasto
    Inherits System.Windows.Forms.Form


    Private Sub txtBase2_LostFocus(sender As Object, e As EventArgs) Handles txtBase2.LostFocus
        Try

            ' With every optional argument omitted, FormatNumber uses the regional defaults, so
            ' under two-decimal settings with a dot group separator 1234,5 becomes 1.234,50. If
            ' the text is empty or not numeric, the conversion throws, the empty Catch swallows
            ' it, and the box keeps whatever was typed.
            Me.txtBase2.Text = FormatNumber(txtBase2.Text,,,,)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtBase3_LostFocus(sender As Object, e As EventArgs) Handles txtBase3.LostFocus
        Try

            ' This works the same way as base 2: a failed conversion leaves the text unchanged.
            Me.txtBase3.Text = FormatNumber(txtBase3.Text,,,,)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtBase4_LostFocus(sender As Object, e As EventArgs) Handles txtBase4.LostFocus
        Try

            Me.txtBase4.Text = FormatNumber(txtBase4.Text,,,,)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtTipoIva1_LostFocus(sender As Object, e As EventArgs) Handles txtTipoIva1.LostFocus
        Try

            ' Rates are formatted the same way as bases, so under two-decimal regional settings a
            ' rate of 21 is shown as 21,00.
            Me.txtTipoIva1.Text = FormatNumber(txtTipoIva1.Text,,,,)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtTipoIva2_LostFocus(sender As Object, e As EventArgs) Handles txtTipoIva2.LostFocus
        Try

            Me.txtTipoIva2.Text = FormatNumber(txtTipoIva2.Text,,,,)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtTipoIva3_LostFocus(sender As Object, e As EventArgs) Handles txtTipoIva3.LostFocus
        Try

            Me.txtTipoIva3.Text = FormatNumber(txtTipoIva3.Text,,,,)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtTipoIva4_LostFocus(sender As Object, e As EventArgs) Handles txtTipoIva4.LostFocus
        Try

            Me.txtTipoIva4.Text = FormatNumber(txtTipoIva4.Text,,,,)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtTipoRe1_LostFocus(sender As Object, e As EventArgs) Handles txtTipoRe1.LostFocus
        Try

            ' Re rate boxes are reformatted in the same way as the IVA ones.
            Me.txtTipoRe1.Text = FormatNumber(txtTipoRe1.Text,,,,)

        Catch ex As Exception

        End Try
    End Sub
    Private Sub txtTipoRe2_LostFocus(sender As Object, e As EventArgs) Handles txtTipoRe2.LostFocus
        Try

            Me.txtTipoRe2.Text = FormatNumber(txtTipoRe2.Text,,,,)

        Catch ex As Exception

        End Try
    End Sub
    Private Sub txtTipoRe3_LostFocus(sender As Object, e As EventArgs) Handles txtTipoRe3.LostFocus
        Try

            Me.txtTipoRe3.Text = FormatNumber(txtTipoRe3.Text,,,,)

        Catch ex As Exception

        End Try
    End Sub
    Private Sub txtTipoRe4_LostFocus(sender As Object, e As EventArgs) Handles txtTipoRe4.LostFocus
        Try

            Me.txtTipoRe4.Text = FormatNumber(txtTipoRe4.Text,,,,)

        Catch ex As Exception

        End Try
    End Sub
    Private Sub txtTipoRet1_LostFocus(sender As Object, e As EventArgs) Handles txtTipoRet1.LostFocus
        Try

            ' Withholding rates stay positive in their boxes; the sign is applied only when the
            ' amount is computed.
            Me.txtTipoRet1.Text = FormatNumber(txtTipoRet1.Text,,,,)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtTipoRet2_LostFocus(sender As Object, e As EventArgs) Handles txtTipoRet2.LostFocus
        Try

            Me.txtTipoRet2.Text = FormatNumber(txtTipoRet2.Text,,,,)

        Catch ex As Exception

        End Try
    End Sub
    Private Sub txtTipoRet3_LostFocus(sender As Object, e As EventArgs) Handles txtTipoRet3.LostFocus
        Try

            Me.txtTipoRet3.Text = FormatNumber(txtTipoRet3.Text,,,,)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtTipoRet4_LostFocus(sender As Object, e As EventArgs) Handles txtTipoRet4.LostFocus
        Try

            Me.txtTipoRet4.Text = FormatNumber(txtTipoRet4.Text,,,,)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Recomputes all three amounts of base 1, because each of them depends on the base. With base
    ''' 200,00, IVA 21, Re 5,2 and Ret 15, the amounts are 42,00, 10,40 and -30,00.
    ''' </summary>
    Private Sub txtBase1_KeyUp(sender As Object, e As KeyEventArgs) Handles txtBase1.KeyUp
        Try
            ' CDbl parses with the current culture. An empty or non-numeric base or rate throws
            ' InvalidCastException, which lands in the Catch below.
            Me.txtCuotaIva1.Text = FormatNumber(CDbl(txtBase1.Text) * CDbl(txtTipoIva1.Text) / 100,,,,)
        Catch ex As Exception
            ' The box is cleared rather than left with its old value, so no stale amount is shown
            ' for a base that no longer parses.
            Me.txtCuotaIva1.Text = ""
        End Try
        ' Each amount has its own Try, so a blank Re rate clears only txtCuotaRe1 while the IVA
        ' and withholding amounts are still computed.
        Try
            Me.txtCuotaRe1.Text = FormatNumber(CDbl(txtBase1.Text) * CDbl(txtTipoRe1.Text) / 100,,,,)
        Catch ex As Exception
            Me.txtCuotaRe1.Text = ""
        End Try
        Try
            ' The base is negated before the multiply, so the withholding is shown below zero.
            Me.txtCuotaRet1.Text = FormatNumber((-CDbl(txtBase1.Text) * CDbl(txtTipoRet1.Text) / 100),,,,)
        Catch ex As Exception
            Me.txtCuotaRet1.Text = ""
        End Try
        ' calcular runs last, after all three amounts of the line have been rewritten, and it runs
        ' even when some of them were cleared.
        calcular()
    End Sub

    Private Sub txtBase2_KeyUp(sender As Object, e As KeyEventArgs) Handles txtBase2.KeyUp
        Try
            Me.txtCuotaIva2.Text = FormatNumber(CDbl(txtBase2.Text) * CDbl(txtTipoIva2.Text) / 100,,,,)
        Catch ex As Exception
            Me.txtCuotaIva2.Text = ""
        End Try
        Try
            Me.txtCuotaRe2.Text = FormatNumber(CDbl(txtBase2.Text) * CDbl(txtTipoRe2.Text) / 100,,,,)
        Catch ex As Exception
            Me.txtCuotaRe2.Text = ""
        End Try
        Try
            ' With base 1000 and Ret 19, the result is -1000 * 19 / 100 = -190, shown as -190,00.
            ' A negative base therefore gives a positive withholding.
            Me.txtCuotaRet2.Text = FormatNumber((-CDbl(txtBase2.Text) * CDbl(txtTipoRet2.Text) / 100),,,,)
        Catch ex As Exception
            Me.txtCuotaRet2.Text = ""
        End Try
        calcular()
    End Sub

    Private Sub txtBase3_KeyUp(sender As Object, e As KeyEventArgs) Handles txtBase3.KeyUp
        Try
            Me.txtCuotaIva3.Text = FormatNumber(CDbl(txtBase3.Text) * CDbl(txtTipoIva3.Text) / 100,,,,)
        Catch ex As Exception
            Me.txtCuotaIva3.Text = ""
        End Try
        Try
            Me.txtCuotaRe3.Text = FormatNumber(CDbl(txtBase3.Text) * CDbl(txtTipoRe3.Text) / 100,,,,)
        Catch ex As Exception
            Me.txtCuotaRe3.Text = ""
        End Try
        Try
            Me.txtCuotaRet3.Text = FormatNumber((-CDbl(txtBase3.Text) * CDbl(txtTipoRet3.Text) / 100),,,,)
        Catch ex As Exception
            Me.txtCuotaRet3.Text = ""
        End Try
        calcular()
    End Sub

    Private Sub txtBase4_KeyUp(sender As Object, e As KeyEventArgs) Handles txtBase4.KeyUp
        Try
            Me.txtCuotaIva4.Text = FormatNumber(CDbl(txtBase4.Text) * CDbl(txtTipoIva4.Text) / 100,,,,)
        Catch ex As Exception
            Me.txtCuotaIva4.Text = ""
        End Try
        Try
            Me.txtCuotaRe4.Text = FormatNumber(CDbl(txtBase4.Text) * CDbl(txtTipoRe4.Text) / 100,,,,)
        Catch ex As Exception
            Me.txtCuotaRe4.Text = ""
        End Try
        Try
            Me.txtCuotaRet4.Text = FormatNumber((-CDbl(txtBase4.Text) * CDbl(txtTipoRet4.Text) / 100),,,,)
        Catch ex As Exception
            Me.txtCuotaRet4.Text = ""
        End Try
        calcular()
    End Sub

    Private Sub txtTipoIva1_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTipoIva1.KeyUp
        Try
            ' A rate change touches only the amount that rate feeds; the Re and withholding
            ' amounts of the line are left as they were.
            Me.txtCuotaIva1.Text = FormatNumber(CDbl(txtBase1.Text) * CDbl(txtTipoIva1.Text) / 100,,,,)
        Catch ex As Exception
            Me.txtCuotaIva1.Text = ""
        End Try

        ' calcular is still called even when the IVA amount has just been cleared.
        calcular()
    End Sub

    Private Sub txtTipoIva2_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTipoIva2.KeyUp
        Try
            Me.txtCuotaIva2.Text = FormatNumber(CDbl(txtBase2.Text) * CDbl(txtTipoIva2.Text) / 100,,,,)
        Catch ex As Exception
            Me.txtCuotaIva2.Text = ""
        End Try
        calcular()
    End Sub

    Private Sub txtTipoIva3_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTipoIva3.KeyUp
        Try
            Me.txtCuotaIva3.Text = FormatNumber(CDbl(txtBase3.Text) * CDbl(txtTipoIva3.Text) / 100,,,,)
        Catch ex As Exception
            Me.txtCuotaIva3.Text = ""
        End Try
        calcular()
    End Sub

    Private Sub txtTipoIva4_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTipoIva4.KeyUp
        Try
            Me.txtCuotaIva4.Text = FormatNumber(CDbl(txtBase4.Text) * CDbl(txtTipoIva4.Text) / 100,,,,)
        Catch ex As Exception
            Me.txtCuotaIva4.Text = ""
        End Try
        calcular()
    End Sub

    Private Sub txtTipoRe1_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTipoRe1.KeyUp
        Try
            ' Base 50 with an Re rate of 1,4 gives 50 * 1,4 / 100 = 0,70.
            Me.txtCuotaRe1.Text = FormatNumber(CDbl(txtBase1.Text) * CDbl(txtTipoRe1.Text) / 100,,,,)
        Catch ex As Exception
            Me.txtCuotaRe1.Text = ""
        End Try
        calcular()
    End Sub
    Private Sub txtTipoRe2_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTipoRe2.KeyUp
        Try
            Me.txtCuotaRe2.Text = FormatNumber(CDbl(txtBase2.Text) * CDbl(txtTipoRe2.Text) / 100,,,,)
        Catch ex As Exception
            Me.txtCuotaRe2.Text = ""
        End Try
        calcular()
    End Sub
    Private Sub txtTipoRe3_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTipoRe3.KeyUp
        Try
            Me.txtCuotaRe3.Text = FormatNumber(CDbl(txtBase3.Text) * CDbl(txtTipoRe3.Text) / 100,,,,)
        Catch ex As Exception
            Me.txtCuotaRe3.Text = ""
        End Try
        calcular()
    End Sub
    Private Sub txtTipoRe4_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTipoRe4.KeyUp
        Try
            Me.txtCuotaRe4.Text = FormatNumber(CDbl(txtBase4.Text) * CDbl(txtTipoRe4.Text) / 100,,,,)
        Catch ex As Exception
            Me.txtCuotaRe4.Text = ""
        End Try
        calcular()
    End Sub
    Private Sub txtTipoRet1_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTipoRet1.KeyUp
        Try
            ' This uses the same negated formula as the base handler, so editing either the base
            ' or the rate yields the same withholding value.
            Me.txtCuotaRet1.Text = FormatNumber((-CDbl(txtBase1.Text) * CDbl(txtTipoRet1.Text) / 100),,,,)
        Catch ex As Exception
            Me.txtCuotaRet1.Text = ""
        End Try
        calcular()
    End Sub

    Private Sub txtTipoRet2_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTipoRet2.KeyUp
        Try
            Me.txtCuotaRet2.Text = FormatNumber((-CDbl(txtBase2.Text) * CDbl(txtTipoRet2.Text) / 100),,,,)
        Catch ex As Exception
            Me.txtCuotaRet2.Text = ""
        End Try
        calcular()
    End Sub
    Private Sub txtTipoRet3_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTipoRet3.KeyUp
        Try
            Me.txtCuotaRet3.Text = FormatNumber((-CDbl(txtBase3.Text) * CDbl(txtTipoRet3.Text) / 100),,,,)
        Catch ex As Exception
            Me.txtCuotaRet3.Text = ""
        End Try
        calcular()
    End Sub
    Private Sub txtTipoRet4_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTipoRet4.KeyUp
        Try
            ' KeyUp fires on every key release, including arrow and Tab keys, so the amount is
            ' recomputed even when the text did not change.
            Me.txtCuotaRet4.Text = FormatNumber((-CDbl(txtBase4.Text) * CDbl(txtTipoRet4.Text) / 100),,,,)
        Catch ex As Exception
            Me.txtCuotaRet4.Text = ""
        End Try
        calcular()
    End Sub


End Class
