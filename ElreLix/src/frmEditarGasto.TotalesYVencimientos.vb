' Handles the totals and payment schedule of the expense edit form. Typing a total works backwards
' to the first band's base and VAT quota, then rebuilds the due-date list. calcular goes the other
' way and adds up the four bands into the total. Every date is built by appending the lbejercicio
' text to the day and month in txtFecha, which limpiar resets to today's dd/MM. The due-date list,
' lvVencimientos, is rebuilt from scratch each time from txtTotal, txtPlazos and the txtPlazo day
' offsets.
Partial Public Class frmEditarGasto
    Inherits System.Windows.Forms.Form

    Private Sub txtTotal_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTotal.KeyUp
        Try
            ' The rate is filled in only when its box is empty and the main form's type isn't
            ' EXENTO, so a rate already typed is kept.
            If txtTipoIva1.Text = "" AndAlso frmPrincipal.lbTipoIva.Text <> "EXENTO" Then
                txtTipoIva1.Text = FormatNumber(ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(CDate(txtFecha.Text & Me.lbejercicio.Text))), -1)
            End If

            ' Splits a VAT-inclusive total: with total 121 and rate 21, base = 121 / 1.21 = 100
            ' and quota = 100 * 21 / 100 = 21.
            txtBase1.Text = FormatNumber(txtTotal.Text / (CDbl(txtTipoIva1.Text) / 100 + 1), -1)
            txtCuotaIva1.Text = FormatNumber(txtBase1.Text * txtTipoIva1.Text / 100, -1)
        Catch ex As Exception
            ' Any failure, such as an empty or non-numeric total or an empty rate in the exempt
            ' case, blanks both results instead of leaving stale figures.
            txtBase1.Text = ""
            txtCuotaIva1.Text = ""
        End Try

        ' Runs even after a failed calculation, so the schedule always follows the current total
        ' text.
        cargarVencimientos()
    End Sub

    Sub calcular()
        Dim baseImponible1, base1, base2, base3, base4 As Double
        Dim cuotaIva1, cuotaIva2, cuotaIva3, cuotaIva4 As Double
        Dim cuotaRe1, cuotaRe2, cuotaRe3, cuotaRe4 As Double
        Dim cuotaRet1, cuotaRet2, cuotaRet3, cuotaRet4 As Double

        Dim baseImponible2 As Double

        ' Each box is parsed on its own. An empty or unparsable box leaves its variable at 0, so a
        ' missing band simply adds nothing.
        Try
            base1 = CDbl(txtBase1.Text)
        Catch ex As Exception

        End Try
        Try
            cuotaIva1 = CDbl(txtCuotaIva1.Text)
        Catch ex As Exception

        End Try
        Try
            cuotaRe1 = CDbl(txtCuotaRe1.Text)
        Catch ex As Exception

        End Try
        Try
            cuotaRet1 = CDbl(txtCuotaRet1.Text)
        Catch ex As Exception

        End Try
        Try
            base2 = CDbl(txtBase2.Text)
        Catch ex As Exception

        End Try
        Try
            cuotaIva2 = CDbl(txtCuotaIva2.Text)
        Catch ex As Exception

        End Try
        Try
            cuotaRe2 = CDbl(txtCuotaRe2.Text)
        Catch ex As Exception

        End Try
        Try
            cuotaRet2 = CDbl(txtCuotaRet2.Text)
        Catch ex As Exception

        End Try
        Try
            base3 = CDbl(txtBase3.Text)
        Catch ex As Exception

        End Try
        Try
            cuotaIva3 = CDbl(txtCuotaIva3.Text)
        Catch ex As Exception

        End Try
        Try
            cuotaRe3 = CDbl(txtCuotaRe3.Text)
        Catch ex As Exception

        End Try
        Try
            cuotaRet3 = CDbl(txtCuotaRet3.Text)
        Catch ex As Exception

        End Try
        Try
            base4 = CDbl(txtBase4.Text)
        Catch ex As Exception

        End Try
        Try
            cuotaIva4 = CDbl(txtCuotaIva4.Text)
        Catch ex As Exception

        End Try
        Try
            cuotaRe4 = CDbl(txtCuotaRe4.Text)
        Catch ex As Exception

        End Try
        Try
            cuotaRet4 = CDbl(txtCuotaRet4.Text)
        Catch ex As Exception

        End Try


        ' Each band's gross is its base plus the VAT, RE and retention quotas as stored, for
        ' example 100 + 21 + 5.2 + 0 = 126.2.
        baseImponible1 = base1 + cuotaIva1 + cuotaRe1 + cuotaRet1
        baseImponible2 = base2 + cuotaIva2 + cuotaRe2 + cuotaRet2
        Dim baseImponible3 = base3 + cuotaIva3 + cuotaRe3 + cuotaRet3
        Dim baseImponible4 = base4 + cuotaIva4 + cuotaRe4 + cuotaRet4


        ' A zero sum leaves txtTotal untouched, so emptying every band does not wipe a total typed
        ' by hand.
        If FormatNumber(baseImponible1 + baseImponible2 + baseImponible3 + baseImponible4, -1) <> 0 Then
            txtTotal.Text = FormatNumber(baseImponible1 + baseImponible2 + baseImponible3 + baseImponible4, -1)
        End If

    End Sub

    Sub cargarVencimientos()
        'Cargamos los vencimientos.
        lvVencimientos.Items.Clear()
        ' An empty total leaves the list empty. An exception further down keeps whatever rows were
        ' already added and shows no error.
        If txtTotal.Text <> "" Then
            Try
                Dim importe As Double = txtTotal.Text

                ' With no instalments there is a single row, dated on the invoice date itself,
                ' carrying the full total.
                If txtPlazos.Value = 0 Then
                    'Vencimiento único
                    lvVencimientos.Items.Add(0)
                    lvVencimientos.Items(0).SubItems.Add(DateValue((txtFecha.Text) & Me.lbejercicio.Text))
                    lvVencimientos.Items(0).SubItems.Add(FormatNumber(txtTotal.Text, -1).ToString)

                Else
                    Dim plazos As Decimal = txtPlazos.Value
                    'Aunque sean varios, los aplicamos al total.
                    For ii As Decimal = 1 To plazos
                        ' Every row except the last gets the rounded share total / plazos, and
                        ' that share is subtracted from importe. The last row then takes the
                        ' remainder, so the rows add up to the total: 100 in 3 gives 33.33, 33.33
                        ' and 33.34.
                        If Not ii = txtPlazos.Value Then
                            lvVencimientos.Items.Add(lvVencimientos.Items.Count + 1)

                            If ii = 1 Then
                                ' The due date is the invoice date plus the day count in the
                                ' txtPlazo box matching the row position, and Val turns
                                ' non-numeric text into 0 days.
                                lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo1.Text), DateValue((txtFecha.Text) & Me.lbejercicio.Text)))
                            End If
                            If ii = 2 Then
                                lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo2.Text), DateValue((txtFecha.Text) & Me.lbejercicio.Text)))
                            End If
                            If ii = 3 Then
                                lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo3.Text), DateValue((txtFecha.Text) & Me.lbejercicio.Text)))
                            End If
                            If ii = 4 Then
                                lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo4.Text), DateValue((txtFecha.Text) & Me.lbejercicio.Text)))
                            End If


                            lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(FormatNumber(txtTotal.Text / txtPlazos.Value, -1))
                            importe -= FormatNumber(txtTotal.Text / txtPlazos.Value, -1)

                        Else
                            lvVencimientos.Items.Add(lvVencimientos.Items.Count + 1)
                            If ii = 1 Then
                                lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo1.Text), DateValue((txtFecha.Text) & Me.lbejercicio.Text)))
                            End If
                            If ii = 2 Then
                                lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo2.Text), DateValue((txtFecha.Text) & Me.lbejercicio.Text)))
                            End If
                            If ii = 3 Then
                                lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo3.Text), DateValue((txtFecha.Text) & Me.lbejercicio.Text)))
                            End If
                            If ii = 4 Then
                                lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo4.Text), DateValue((txtFecha.Text) & Me.lbejercicio.Text)))
                            End If
                            ' The last row shows what is left after the earlier shares, which
                            ' absorbs the rounding.
                            lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(FormatNumber(importe, -1))
                        End If

                    Next

                End If
            Catch ex As Exception

            End Try

        End If

    End Sub

    Private Sub frmEditarCompra_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Disposes the form as it closes.
        Me.Dispose()
    End Sub

    Private Sub btnCambiarEmpresa_Click(sender As Object, e As EventArgs) Handles btnCambiarEmpresa.Click
        buscarListaProveedores()
    End Sub
    Sub limpiar()
        ' Only the day and month are kept here, because the year is appended from lbejercicio
        ' whenever a date is built.
        txtFecha.Text = Format(DateTime.Now, "dd/MM")
        txtNumero.Text = ""
        txtTotal.Text = ""

        txtBase1.Text = ""
        txtTipoIva1.Text = ""
        txtCuotaIva1.Text = ""
        txtTipoRe1.Text = ""
        txtCuotaRe1.Text = ""
        txtTipoRet1.Text = ""
        txtCuotaRet1.Text = ""

        txtBase2.Text = ""
        txtTipoIva2.Text = ""
        txtCuotaIva2.Text = ""
        txtTipoRe2.Text = ""
        txtCuotaRe2.Text = ""
        txtTipoRet2.Text = ""
        txtCuotaRet2.Text = ""

        txtBase3.Text = ""
        txtTipoIva3.Text = ""
        txtCuotaIva3.Text = ""
        txtTipoRe3.Text = ""
        txtCuotaRe3.Text = ""
        txtTipoRet3.Text = ""
        txtCuotaRet3.Text = ""

        txtBase4.Text = ""
        txtTipoIva4.Text = ""
        txtCuotaIva4.Text = ""
        txtTipoRe4.Text = ""
        txtCuotaRe4.Text = ""
        txtTipoRet4.Text = ""
        txtCuotaRet4.Text = ""

        ' The schedule is cleared directly, since nothing in this method triggers
        ' cargarVencimientos.
        lvVencimientos.Items.Clear()
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub

End Class
