Partial Public Class frmEditarAsientoInterprete
    Inherits System.Windows.Forms.Form

    Private Sub guardarPartidasAsiento()
        Dim conceptoAsiento As String = ""
        conceptoAsiento = txtTipoDocumento.Text & " nº " & txtNumero.Text & " " & txtConceptoSubcuenta.Text
        ' These are the models of the main subaccount. They are recorded on the total row and also
        ' merged into each base line's models below.
        Dim modelosSubcuenta As String = txtModelosTotal.Text
        If txtTotal.Text <> "" Then
            gravarLinea(txtTipoDocumento.Text, lbId.Text, lbIdSubcuenta.Text, txtSubcuenta.Text, conceptoAsiento, txtTotal.Text, 0, False, 0, 0, 0, 0, 0, 0, modelosSubcuenta, 0, "", 0)
        End If
        ' This runs even when the total is empty, so every save marks the main subaccount as not
        ' reviewed.
        execSql("UPDATE cont_subcuentas SET revisado=False WHERE id=" & lbIdSubcuenta.Text & "", bdEmpresaServer)

        If txtBase1.Text <> "" Then
            Dim modelosS1 As String = txtModelos1.Text
            ' Appends the main subaccount's models unless that text already occurs inside the
            ' line's list, which is a substring check. "303" plus "347" gives "303,347", and an
            ' empty main list leaves the line's list as it is.
            If modelosS1.Contains(modelosSubcuenta) = False AndAlso modelosSubcuenta <> "" Then
                If modelosS1 <> "" Then modelosS1 &= ","
                modelosS1 &= modelosSubcuenta
            End If
            ' Each base line passes its counterpart subaccount, the operation type id from
            ' SelectedValue and its display text, the rates and quotas as raw text, its line
            ' number and its investment asset id. baseCalculo True marks the row as a tax base.
            gravarLinea(txtTipoDocumento.Text, lbId.Text, lbIdSubcuentaContrapartida1.Text, txtSubcuentaContrapartida1.Text, conceptoAsiento, txtBase1.Text, txtTipoOperacion1.SelectedValue, True, txtTipoIva1.Text, txtCuotaIva1.Text, txtTipoRe1.Text, txtCuotaRe1.Text, txtTipoRet1.Text, txtCuotaRet1.Text, modelosS1, 1, txtTipoOperacion1.Text, lbIdBienInversion1.Text)
        End If
        If txtBase2.Text <> "" Then
            Dim modelos As String = txtModelos2.Text
            If modelos.Contains(modelosSubcuenta) = False AndAlso modelosSubcuenta <> "" Then
                If modelos <> "" Then modelos &= ","
                modelos &= modelosSubcuenta
            End If
            gravarLinea(txtTipoDocumento.Text, lbId.Text, lbIdSubcuentaContrapartida2.Text, txtSubcuentaContrapartida2.Text, conceptoAsiento, txtBase2.Text, txtTipoOperacion2.SelectedValue, True, txtTipoIva2.Text, txtCuotaIva2.Text, txtTipoRe2.Text, txtCuotaRe2.Text, txtTipoRet2.Text, txtCuotaRet2.Text, modelos, 2, txtTipoOperacion2.Text, lbIdBienInversion2.Text)
        End If

        If txtBase3.Text <> "" Then
            Dim modelos As String = txtModelos3.Text
            If modelos.Contains(modelosSubcuenta) = False AndAlso modelosSubcuenta <> "" Then
                If modelos <> "" Then modelos &= ","
                modelos &= modelosSubcuenta
            End If
            gravarLinea(txtTipoDocumento.Text, lbId.Text, lbIdSubcuentaContrapartida3.Text, txtSubcuentaContrapartida3.Text, conceptoAsiento, txtBase3.Text, txtTipoOperacion3.SelectedValue, True, txtTipoIva3.Text, txtCuotaIva3.Text, txtTipoRe3.Text, txtCuotaRe3.Text, txtTipoRet3.Text, txtCuotaRet3.Text, modelos, 3, txtTipoOperacion3.Text, lbIdBienInversion3.Text)
        End If

        If txtBase4.Text <> "" Then
            Dim modelos As String = txtModelos4.Text
            If modelos.Contains(modelosSubcuenta) = False AndAlso modelosSubcuenta <> "" Then
                If modelos <> "" Then modelos &= ","
                modelos &= modelosSubcuenta
            End If
            gravarLinea(txtTipoDocumento.Text, lbId.Text, lbIdSubcuentaContrapartida4.Text, txtSubcuentaContrapartida4.Text, conceptoAsiento, txtBase4.Text, txtTipoOperacion4.SelectedValue, True, txtTipoIva4.Text, txtCuotaIva4.Text, txtTipoRe4.Text, txtCuotaRe4.Text, txtTipoRet4.Text, txtCuotaRet4.Text, modelos, 4, txtTipoOperacion4.Text, lbIdBienInversion4.Text)
        End If
    End Sub

    Private Sub gravarLinea(tipoDocumento As String, idasiento As Integer, idsubcuenta As Integer, subcuenta As String, concepto As String, importe As String, idtipooperacion As Integer, baseCalculo As Boolean, ByVal iva As String, ByVal cuotaiva As String, ByVal re As String, ByVal cuotaRe As String, ByVal ret As String, ByVal cuotaRet As String, ByVal modelos As String, linea As Integer, tipoOperacion As String, idBienInversion As Integer)
        'Buscamos la contrapartida de Iva, Re y Retención
        Dim idConIva As Integer = 0
        ' Ids of the tax counterpart subaccounts. They stay 0 when no quota is given, or when the
        ' lookup finds nothing and the user declines to create the account.
        Dim idConRet As Integer = 0
        ' Untransformed quotas are kept so that a retry after creating a missing account can pass
        ' values that have not been negated yet.
        Dim cuotaivaOrig As String = cuotaiva, cuotaReOrig As String = cuotaRe, cuotaRetOrig As String = cuotaRet
        Select Case tipoDocumento
            Case "Fact. Recibida"
                ' On a received invoice the total row is negated, so "121" becomes -121, and an
                ' empty total becomes 0.
                If linea = 0 Then
                    If importe <> "" Then
                        importe = -CDbl(importe)
                    Else
                        importe = 0
                    End If
                Else

                    ' Empty rates become 0 so that formatoDecimalDb always receives a number.
                    If iva = "" Then iva = 0
                    If cuotaiva <> "" Then
                        ' Takes the first subaccount whose code starts with 472. With several
                        ' matches, the row order returned by the database decides which one is
                        ' used.
                        Dim tablaí As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta LIKE '472%'", bdEmpresaServer)
                        If tablaí.Rows.Count > 0 Then
                            cuotaiva = cuotaiva
                            idConIva = tablaí.Rows(0).Item("id")
                        Else
                            ' When no such subaccount exists, the user may create it in
                            ' frmEditarSubCuenta, prefilled with the formatted 472 code. The whole
                            ' method is then called again with the same arguments and this call
                            ' ends before inserting anything, so no row is written twice. The
                            ' prompt repeats until a matching account exists or the user answers
                            ' No. On No, posting continues with idConIva still 0.
                            If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = vbYes Then
                                With frmEditarSubCuenta
                                    .txtSubCuenta.Text = formatoCuentaContable("472")
                                    .ShowDialog()
                                End With
                                gravarLinea(tipoDocumento, idasiento, idsubcuenta, subcuenta, concepto, importe, idtipooperacion, baseCalculo, iva, cuotaiva, re, cuotaRe, ret, cuotaRet, modelos, linea, tipoOperacion, idBienInversion)
                                Exit Sub
                            End If
                        End If
                    Else
                        ' A missing VAT quota becomes 0, which later skips the VAT row.
                        cuotaiva = 0
                    End If

                    If re = "" Then re = 0
                    ' Received-invoice surcharge keeps its positive sign. No account is looked up
                    ' here because the surcharge row reuses the VAT account.
                    If cuotaRe <> "" Then
                        cuotaRe = cuotaRe
                    Else
                        cuotaRe = 0
                    End If


                    If ret = "" Then ret = 0
                    If cuotaRet <> "" Then
                        ' The withholding is negated before the account lookup, so the retry
                        ' call below passes the value as it was received.
                        cuotaRet = -CDbl(cuotaRet)
                        ' The withholding goes to the first subaccount starting with 4751, with
                        ' the same create-and-retry prompt as the VAT account.
                        Dim tablaí As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta LIKE '4751%'", bdEmpresaServer)
                        If tablaí.Rows.Count > 0 Then
                            idConRet = tablaí.Rows(0).Item("id")
                        Else
                            If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = vbYes Then
                                With frmEditarSubCuenta
                                    .txtSubCuenta.Text = formatoCuentaContable("4751")
                                    .ShowDialog()
                                End With
                                gravarLinea(tipoDocumento, idasiento, idsubcuenta, subcuenta, concepto, importe, idtipooperacion, baseCalculo, iva, cuotaiva, re, cuotaRe, ret, cuotaRetOrig, modelos, linea, tipoOperacion, idBienInversion)
                                Exit Sub
                            End If
                        End If
                    Else
                        cuotaRet = 0
                    End If

                    ' Base amounts of a received invoice stay positive, opposite to the negated
                    ' total.
                    If importe <> "" Then
                        importe = importe
                    Else
                        importe = 0
                    End If
                End If

            Case "Fact. Expedida"
                ' On an issued invoice the signs are reversed: the total stays positive while
                ' bases, VAT and surcharge are negated. For example, base 100 and VAT 21 become
                ' -100 and -21 against a total of 121.
                If linea = 0 Then
                    If importe <> "" Then
                        importe = importe
                    Else
                        importe = 0
                    End If
                Else

                    If iva = "" Then iva = 0
                    If cuotaiva <> "" Then
                        ' Output VAT goes to the first 477 subaccount. The quota is negated only
                        ' after the account is found, so the retry below still passes the raw
                        ' text.
                        Dim tablaí As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta LIKE '477%'", bdEmpresaServer)
                        If tablaí.Rows.Count > 0 Then
                            cuotaiva = -CDbl(cuotaiva)
                            idConIva = tablaí.Rows(0).Item("id")
                        Else
                            If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = vbYes Then
                                With frmEditarSubCuenta
                                    .txtSubCuenta.Text = formatoCuentaContable("477")
                                    .ShowDialog()
                                End With
                                gravarLinea(tipoDocumento, idasiento, idsubcuenta, subcuenta, concepto, importe, idtipooperacion, baseCalculo, iva, cuotaiva, re, cuotaRe, ret, cuotaRet, modelos, linea, tipoOperacion, idBienInversion)
                                Exit Sub
                            End If
                        End If
                    Else
                        cuotaiva = 0
                    End If

                    If re = "" Then re = 0
                    If cuotaRe <> "" Then
                        cuotaRe = -CDbl(cuotaRe)
                    Else
                        cuotaRe = 0
                    End If


                    If ret = "" Then ret = 0
                    ' Issued-invoice withholding keeps its positive sign and goes to the first 473
                    ' subaccount.
                    If cuotaRet <> "" Then
                        cuotaRet = cuotaRet
                        Dim tablaí As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta LIKE '473%'", bdEmpresaServer)
                        If tablaí.Rows.Count > 0 Then
                            idConRet = tablaí.Rows(0).Item("id")
                        Else
                            If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = vbYes Then
                                With frmEditarSubCuenta
                                    .txtSubCuenta.Text = formatoCuentaContable("473")
                                    .ShowDialog()
                                End With
                                ' By this point the VAT and surcharge quotas may already be
                                ' negated, so the retry passes the saved originals to avoid
                                ' negating them twice.
                                gravarLinea(tipoDocumento, idasiento, idsubcuenta, subcuenta, concepto, importe, idtipooperacion, baseCalculo, iva, cuotaivaOrig, re, cuotaReOrig, ret, cuotaRet, modelos, linea, tipoOperacion, idBienInversion)
                                Exit Sub
                            End If
                        End If
                    Else
                        cuotaRet = 0
                    End If

                    If importe <> "" Then
                        importe = -CDbl(importe)
                    Else
                        importe = 0
                    End If
                End If
        End Select
        ' The surcharge row shares the VAT account found above. It is copied here, before the
        ' reverse VAT lookup below can change idConIva.
        Dim idConRe As Integer = idConIva
        ' Single quotes are doubled because the concept and models are concatenated into SQL
        ' string literals.
        Dim conceptoDb As String = Replace(concepto, "'", "''")
        Dim modelosDb As String = Replace(modelos, "'", "''")
        ' The main row carries the amount, tax rates, models, line number and investment asset id;
        ' the quotas are not stored on it. baseCalculo is concatenated as its True or False text.
        execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, idtipooperacion, basecalculo, iva, re, ret, modelos, linea, idinmobilizado) VALUES (" & idasiento & ", " & idsubcuenta & ", '" & conceptoDb & "', '" & formatoDecimalDb(importe) & "', '" & idtipooperacion & "', " & baseCalculo & ", '" & formatoDecimalDb(iva) & "', '" & formatoDecimalDb(re) & "', '" & formatoDecimalDb(ret) & "', '" & modelosDb & "', " & linea & ", " & idBienInversion & ") ", bdEmpresaServer)

        ' The VAT row always carries the models 303,390 and zero surcharge and withholding rates,
        ' whatever models the line had.
        If cuotaiva <> 0 Then
            execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, idtipooperacion, iva, re, ret, modelos, linea) VALUES (" & idasiento & ", " & idConIva & ", '" & conceptoDb & "', '" & formatoDecimalDb(cuotaiva) & "', '" & idtipooperacion & "', '" & formatoDecimalDb(iva) & "', '0', '0', '303,390', " & linea & ") ", bdEmpresaServer)
            ' For these operation texts, a second VAT row of opposite sign is posted to the other
            ' VAT account: 477 for a received invoice and 472 for an issued one. A quota of 21 on
            ' a purchase therefore gives +21 on 472 and -21 on 477.
            If tipoOperacion = "Entregas intracomunitarias" Or tipoOperacion = "Adquisiciones Intracomunitarias de bienes" Or tipoOperacion = "Adquisiciones Intracomunitaria de servicios" Or tipoOperacion = "Deducible por Inv. Sujeto Pasivo" Then
                cuotaiva = -CDbl(cuotaiva)
                Select Case tipoDocumento
                    Case "Fact. Recibida"
                        Dim tablaí As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta LIKE '477%'", bdEmpresaServer)
                        If tablaí.Rows.Count > 0 Then
                            idConIva = tablaí.Rows(0).Item("id")
                        Else
                            ' Here a newly created account is looked up once more instead of
                            ' calling the method again. The main row and the first VAT row are
                            ' already inserted, and a restart would insert them a second time. If
                            ' the account is still missing, idConIva keeps the id of the first VAT
                            ' account.
                            If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = vbYes Then
                                With frmEditarSubCuenta
                                    .txtSubCuenta.Text = formatoCuentaContable("477")
                                    .ShowDialog()
                                End With
                                tablaí = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta LIKE '477%'", bdEmpresaServer)
                                If tablaí.Rows.Count > 0 Then idConIva = tablaí.Rows(0).Item("id")
                            End If
                        End If

                    Case "Fact. Expedida"
                        Dim tablaí As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta LIKE '472%'", bdEmpresaServer)
                        If tablaí.Rows.Count > 0 Then
                            idConIva = tablaí.Rows(0).Item("id")
                        Else
                            If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = vbYes Then
                                With frmEditarSubCuenta
                                    .txtSubCuenta.Text = formatoCuentaContable("472")
                                    .ShowDialog()
                                End With
                                tablaí = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta LIKE '472%'", bdEmpresaServer)
                                If tablaí.Rows.Count > 0 Then idConIva = tablaí.Rows(0).Item("id")
                            End If
                        End If
                End Select
                ' Same fields as the first VAT row; only the account and the sign differ.
                execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, idtipooperacion, iva, re, ret, modelos, linea) VALUES (" & idasiento & ", " & idConIva & ", '" & conceptoDb & "', '" & formatoDecimalDb(cuotaiva) & "', '" & idtipooperacion & "', '" & formatoDecimalDb(iva) & "', '0', '0', '303,390', " & linea & ") ", bdEmpresaServer)
            End If
        End If
        ' The surcharge row uses idConRe, the VAT account found by document type, and has the same 303,390
        ' tagging. The comparison is against the text "0", which the empty case sets.
        If cuotaRe <> "0" Then execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, idtipooperacion, iva, re, ret, modelos, linea) VALUES (" & idasiento & ", " & idConRe & ", '" & conceptoDb & "', '" & formatoDecimalDb(cuotaRe) & "', '" & idtipooperacion & "', '0', '" & formatoDecimalDb(re) & "', '0', '303,390', " & linea & ") ", bdEmpresaServer)
        ' The withholding row is posted with the line's models minus the exact entries 303 and
        ' 390, keeping the rest in order, so "303,111,390" becomes "111".
        If cuotaRet <> "0" Then
            Dim modelosVector() As String = modelos.Split(",")
            modelos = ""
            For i As Integer = 0 To modelosVector.Length - 1
                ' Select Case True runs the first matching case, and the empty 303 and 390 cases
                ' drop those entries.
                Select Case True
                    Case modelosVector(i) = "303"
                    Case modelosVector(i) = "390"
                    Case Else
                        If modelos <> "" Then modelos &= ","
                        modelos &= modelosVector(i)
                End Select
            Next
            ' The VAT and surcharge rates are 0 here, and only the withholding rate is stored on
            ' this row.
            execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, idtipooperacion, iva, re, ret, modelos, linea) VALUES (" & idasiento & ", " & idConRet & ", '" & conceptoDb & "', '" & formatoDecimalDb(cuotaRet) & "', '" & idtipooperacion & "', '0', '0',  '" & formatoDecimalDb(ret) & "', '" & Replace(modelos, "'", "''") & "', " & linea & ") ", bdEmpresaServer)
        End If
    End Sub

    ''' <summary>
    ''' Starts the subaccount search with the fixed key AsientoInterprete_subcuenta.
    ''' </summary>
    Private Sub btnBuscarSubcuenta_Click(sender As Object, e As EventArgs) Handles btnBuscarSubcuenta.Click
        buscarSubCuenta("AsientoInterprete_subcuenta")
    End Sub
End Class
