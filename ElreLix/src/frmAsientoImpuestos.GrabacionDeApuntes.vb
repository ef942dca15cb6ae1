' Posts the lines of a tax entry into cont_apuntes and handles subaccount lookup and tax models on
' the entry form. gravarLinea turns one form line into a base row plus optional VAT, reversed VAT,
' surcharge and retention rows, setting each amount's sign by document type and line number. It
' finds tax subaccounts by code prefix, offering to create a missing one through
' frmEditarSubCuenta. Subaccounts come from a modal listing (button or F4) or from a delayed
' search as the user types a concept. The search counts timer ticks in lbTiempoBusqueda. All of it
' reads shared state from frmEditarAsiento: the document type, the fiscal year and the activity
' row.
Imports ElreLix.modFunciones_comunes
Imports ElreLix.modEjecuciones

Partial Public Class frmAsientoImpuestos
    Inherits Form

    Private Sub gravarLinea(tipoDocumento As String, idasiento As Integer, idsubcuenta As Integer, subcuenta As String, concepto As String, importe As String, idtipooperacion As Integer, baseCalculo As Boolean, iva As String, cuotaiva As String, re As String, cuotaRe As String, ret As String, cuotaRet As String, modelos As String, linea As Integer, tipoOperacion As String, idBienInversion As Integer)
        Dim idCuentaIva As Integer = 0
        Dim idCuentaRet As Integer = 0
        ' The untouched copies feed the retry after a retention subaccount is created. By then
        ' cuotaRet, and for issued invoices also cuotaiva and cuotaRe, may already be negated, and
        ' retrying with those values would flip them a second time.
        Dim cuotaivaOriginal As String = cuotaiva
        Dim cuotaReOriginal As String = cuotaRe
        Dim cuotaRetOriginal As String = cuotaRet
        Select Case tipoDocumento
            Case "Fact. Recibida"
                ' Received invoice: the line-0 total is stored negative. On other lines the base,
                ' VAT quota and surcharge keep their sign, and the retention quota is negated.
                If linea = 0 Then
                    If importe <> "" Then
                        importe = -importe
                    Else
                        importe = 0
                    End If
                Else
                    If iva = "" Then
                        iva = 0
                    End If
                    If cuotaiva <> "" Then
                        ' The VAT quota row goes to the first subaccount whose code starts with
                        ' 472.
                        Dim tablaSub As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta LIKE '472%'", bdEmpresaServer)
                        If tablaSub.Rows.Count > 0 Then
                            cuotaiva = cuotaiva
                            idCuentaIva = tablaSub.Rows(0)("id")
                        Else
                            ' After the creation dialog closes, the method re-enters itself with
                            ' the same arguments, which repeats the lookup and asks again if the
                            ' account still doesn't exist. Declining leaves without writing any
                            ' row for this line.
                            If MsgBox("Cuenta no encontrada, ¿Desea crearla?", vbYesNo + vbInformation, "Aviso") = vbYes Then
                                With frmEditarSubCuenta
                                    .txtSubCuenta.Text = formatoCuentaContable("472")
                                    .ShowDialog()
                                End With
                                gravarLinea(tipoDocumento, idasiento, idsubcuenta, subcuenta, concepto, importe, idtipooperacion, baseCalculo, iva, cuotaiva, re, cuotaRe, ret, cuotaRet, modelos, linea, tipoOperacion, idBienInversion)
                                Exit Sub
                            Else
                                Exit Sub
                            End If
                        End If
                    Else
                        cuotaiva = 0
                    End If
                    If re = "" Then
                        re = 0
                    End If
                    If cuotaRe <> "" Then
                        cuotaRe = cuotaRe
                    Else
                        cuotaRe = 0
                    End If
                    If ret = "" Then
                        ret = 0
                    End If
                    If cuotaRet <> "" Then
                        cuotaRet = -cuotaRet
                        ' The retention quota goes to the first subaccount starting with 4751. It
                        ' has already been negated at this point, which is why the retry below
                        ' passes the saved originals.
                        Dim tablaSub As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta LIKE '4751%'", bdEmpresaServer)
                        If tablaSub.Rows.Count > 0 Then
                            idCuentaRet = tablaSub.Rows(0)("id")
                        Else
                            If MsgBox("Cuenta no encontrada, ¿Desea crearla?", vbYesNo + vbInformation, "Aviso") = vbYes Then
                                With frmEditarSubCuenta
                                    .txtSubCuenta.Text = formatoCuentaContable("4751")
                                    .ShowDialog()
                                End With
                                gravarLinea(tipoDocumento, idasiento, idsubcuenta, subcuenta, concepto, importe, idtipooperacion, baseCalculo, iva, cuotaivaOriginal, re, cuotaReOriginal, ret, cuotaRetOriginal, modelos, linea, tipoOperacion, idBienInversion)
                                Exit Sub
                            End If
                        End If
                    Else
                        cuotaRet = 0
                    End If
                    If importe <> "" Then
                        importe = importe
                    Else
                        importe = 0
                    End If
                End If
            Case "Fact. Expedida"
                If linea = 0 Then
                    If importe <> "" Then
                        importe = importe
                    Else
                        importe = 0
                    End If
                Else
                    If iva = "" Then
                        iva = 0
                    End If
                    If cuotaiva <> "" Then
                        ' The VAT quota goes to the first subaccount starting with 477. It is
                        ' negated only once that account exists, so the retry below still receives
                        ' the unsigned quota.
                        Dim tablaSub As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta LIKE '477%'", bdEmpresaServer)
                        If tablaSub.Rows.Count > 0 Then
                            cuotaiva = -cuotaiva
                            idCuentaIva = tablaSub.Rows(0)("id")
                        Else
                            If MsgBox("Cuenta no encontrada, ¿Desea crearla?", vbYesNo + vbInformation, "Aviso") = vbYes Then
                                With frmEditarSubCuenta
                                    .txtSubCuenta.Text = formatoCuentaContable("477")
                                    .ShowDialog()
                                End With
                                gravarLinea(tipoDocumento, idasiento, idsubcuenta, subcuenta, concepto, importe, idtipooperacion, baseCalculo, iva, cuotaiva, re, cuotaRe, ret, cuotaRet, modelos, linea, tipoOperacion, idBienInversion)
                                Exit Sub
                            Else
                                Exit Sub
                            End If
                        End If
                    Else
                        cuotaiva = 0
                    End If
                    If re = "" Then
                        re = 0
                    End If
                    If cuotaRe <> "" Then
                        cuotaRe = -cuotaRe
                    Else
                        cuotaRe = 0
                    End If
                    If ret = "" Then
                        ret = 0
                    End If
                    If cuotaRet <> "" Then
                        cuotaRet = cuotaRet
                        ' The retention quota goes to the first subaccount starting with 473.
                        Dim tablaSub As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta LIKE '473%'", bdEmpresaServer)
                        If tablaSub.Rows.Count > 0 Then
                            idCuentaRet = tablaSub.Rows(0)("id")
                        Else
                            If MsgBox("Cuenta no encontrada, ¿Desea crearla?", vbYesNo + vbInformation, "Aviso") = vbYes Then
                                With frmEditarSubCuenta
                                    .txtSubCuenta.Text = formatoCuentaContable("473")
                                    .ShowDialog()
                                End With
                                gravarLinea(tipoDocumento, idasiento, idsubcuenta, subcuenta, concepto, importe, idtipooperacion, baseCalculo, iva, cuotaivaOriginal, re, cuotaReOriginal, ret, cuotaRetOriginal, modelos, linea, tipoOperacion, idBienInversion)
                                Exit Sub
                            End If
                        End If
                    Else
                        cuotaRet = 0
                    End If
                    If importe <> "" Then
                        importe = -importe
                    Else
                        importe = 0
                    End If
                End If
        End Select
        ' Backslashes and single quotes are escaped once here, and every insert below reuses the
        ' result.
        Dim conceptoSql As String = Replace(Replace(concepto, "\", "\\"), "'", "''")
        ' The base row is the only one that stores baseCalculo, idinmobilizado and the caller's
        ' modelos unchanged. The tax rows below leave those columns out.
        execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, idtipooperacion, basecalculo, iva, re, ret, modelos, linea, idinmobilizado) VALUES (" & idasiento & ", " & idsubcuenta & ", '" & conceptoSql & "', '" & formatoDecimalDb(importe) & "', '" & idtipooperacion & "', " & baseCalculo & ", '" & formatoDecimalDb(iva) & "', '" & formatoDecimalDb(re) & "', '" & formatoDecimalDb(ret) & "', '" & modelos & "', " & linea & ", " & idBienInversion & ") ", bdEmpresaServer)
        Dim idCuentaRe As Integer = idCuentaIva
        ' cuotaiva holds numeric text here, so this compares numerically and any zero quota skips
        ' the VAT rows. The surcharge and retention checks below instead compare the text with
        ' "0".
        If cuotaiva <> 0 Then
            ' The VAT row carries the VAT rate, zero surcharge and retention, and the fixed model
            ' list "303,390".
            execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, idtipooperacion, iva, re, ret, modelos, linea) VALUES (" & idasiento & ", " & idCuentaIva & ", '" & conceptoSql & "', '" & formatoDecimalDb(cuotaiva) & "', '" & idtipooperacion & "', '" & formatoDecimalDb(iva) & "', '" & "0" & "', '" & "0" & "', '" & "303,390" & "', " & linea & ") ", bdEmpresaServer)
            ' For these four exact operation names, the quota is posted again with the opposite
            ' sign on the opposite-side subaccount, so the pair nets to zero. Example: a received
            ' intra-community purchase with quota 21 writes +21 on the 472 subaccount and -21 on
            ' the 477 subaccount.
            If tipoOperacion = "Entregas intracomunitarias" Or tipoOperacion = "Adquisiciones Intracomunitarias de bienes" Or tipoOperacion = "Adquisiciones Intracomunitaria de servicios" Or tipoOperacion = "Deducible por Inv. Sujeto Pasivo" Then
                cuotaiva = -cuotaiva
                Select Case tipoDocumento
                    Case "Fact. Recibida"
                        Dim tablaSub As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta LIKE '477%'", bdEmpresaServer)
                        If tablaSub.Rows.Count > 0 Then
                            idCuentaIva = tablaSub.Rows(0)("id")
                        Else
                            If MsgBox("Cuenta no encontrada, ¿Desea crearla?", vbYesNo + vbInformation, "Aviso") = vbYes Then
                                With frmEditarSubCuenta
                                    .txtSubCuenta.Text = formatoCuentaContable("477")
                                    .ShowDialog()
                                    ' This branch re-queries after the dialog instead of
                                    ' re-entering the method, because the base and VAT rows are
                                    ' already written and a retry would insert them again.
                                    Dim tablaCreada As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta LIKE '477%'", bdEmpresaServer)
                                    If tablaCreada.Rows.Count > 0 Then
                                        idCuentaIva = tablaCreada.Rows(0)("id")
                                    End If
                                End With
                            End If
                        End If
                    Case "Fact. Expedida"
                        Dim tablaSub As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta LIKE '472%'", bdEmpresaServer)
                        If tablaSub.Rows.Count > 0 Then
                            idCuentaIva = tablaSub.Rows(0)("id")
                        Else
                            If MsgBox("Cuenta no encontrada, ¿Desea crearla?", vbYesNo + vbInformation, "Aviso") = vbYes Then
                                With frmEditarSubCuenta
                                    .txtSubCuenta.Text = formatoCuentaContable("472")
                                    .ShowDialog()
                                    Dim tablaCreada As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta LIKE '472%'", bdEmpresaServer)
                                    If tablaCreada.Rows.Count > 0 Then
                                        idCuentaIva = tablaCreada.Rows(0)("id")
                                    End If
                                End With
                            End If
                        End If
                End Select
                execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, idtipooperacion, iva, re, ret, modelos, linea) VALUES (" & idasiento & ", " & idCuentaIva & ", '" & conceptoSql & "', '" & formatoDecimalDb(cuotaiva) & "', '" & idtipooperacion & "', '" & formatoDecimalDb(iva) & "', '" & "0" & "', '" & "0" & "', '" & "303,390" & "', " & linea & ") ", bdEmpresaServer)
            End If
        End If
        ' Textual comparison: only the exact "0" that blanks were turned into skips the row.
        If cuotaRe <> "0" Then
            ' The surcharge is posted on the VAT subaccount found before any reversal, with VAT 0 and the
            ' surcharge rate.
            execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, idtipooperacion, iva, re, ret, modelos, linea) VALUES (" & idasiento & ", " & idCuentaRe & ", '" & conceptoSql & "', '" & formatoDecimalDb(cuotaRe) & "', '" & idtipooperacion & "', '" & "0" & "', '" & formatoDecimalDb(re) & "', '" & "0" & "', '" & "303,390" & "', " & linea & ") ", bdEmpresaServer)
        End If
        If cuotaRet <> "0" Then
            ' The retention row drops 303 and 390 from the model list and keeps the rest in their
            ' order. For example, "111,303,390" becomes "111". Only exact items match, so an item
            ' with spaces is kept.
            Dim arrayModelos As String() = modelos.Split(",")
            modelos = ""
            For i = 0 To arrayModelos.Length - 1
                Select Case arrayModelos(i) <> "303" And arrayModelos(i) <> "390"
                    Case True
                        If modelos <> "" Then
                            modelos = modelos & ","
                        End If
                        modelos = modelos & arrayModelos(i)
                End Select
            Next
            ' The retention row stores zero VAT and surcharge rates and the retention rate.
            execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, idtipooperacion, iva, re, ret, modelos, linea) VALUES (" & idasiento & ", " & idCuentaRet & ", '" & conceptoSql & "', '" & formatoDecimalDb(cuotaRet) & "', '" & idtipooperacion & "', '" & "0" & "', '" & "0" & "',  '" & formatoDecimalDb(ret) & "', '" & modelos & "', " & linea & ") ", bdEmpresaServer)
        End If
    End Sub

    Private Sub btnBuscarSubcuenta_Click(sender As Object, e As EventArgs) Handles btnBuscarSubcuenta.Click
        buscarSubCuenta("AsientoImpuestos_subcuenta")
    End Sub
    ''' <summary>
    ''' Opens the subaccount listing as a modal dialog owned by this form, filtered by account
    ''' groups chosen from the entry's document type. Any other document type leaves the filter
    ''' empty. Nothing opens while the date is empty, because the year is derived from it.
    ''' </summary>
    Private Sub buscarSubCuenta(destino As String)
        'Busca una subcuenta en el plan contable.
        Dim filtroCuenta As String = ""
        Dim listadoSubCuentas As frmListadoSubCuentas
        Select Case frmEditarAsiento.txtTipoDocumento.Text
            Case "Fact. Recibida"
                filtroCuenta = "173,523,400,410"
            Case "Fact. Expedida"
                filtroCuenta = "430,440"
        End Select

        If txtFecha.Text <> "" Then
            listadoSubCuentas = New frmListadoSubCuentas
            With listadoSubCuentas
                .lbdestino.Text = "AsientoImpuestos_subcuenta"
                ' The year comes from CDate applied to the typed date joined with lbEjercicio's
                ' text, formatted as "yyyy". A combination CDate cannot parse throws here.
                .udEjercicio.Value = Format(CDate(txtFecha.Text & lbEjercicio.Text), "yyyy")
                .txtTipoBusqueda.Text = "contenido"
                .cargarActividades(True)
                .txtActividad.SelectedValue = 0
                .strCuenta = filtroCuenta
                .cargarListado()
                AddOwnedForm(listadoSubCuentas)
                .StartPosition = FormStartPosition.CenterParent
                .ShowDialog()
            End With
            ' Runs once the modal listing closes, whether or not a row was picked.
            cargarSubcuenta()
        End If
    End Sub
    ''' <summary>
    ''' Key code 115 is F4.
    ''' </summary>
    Private Sub txtSubcuenta_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSubcuenta.KeyDown

        Select Case e.KeyCode
            Case 115

                buscarSubCuenta("editarApuntesImpuestos_subcuenta")
        End Select
    End Sub

    ''' <summary>
    ''' Runs on every change of the tick counter, but the search starts only when the counter
    ''' reaches 3, meaning three timer ticks passed without a keystroke. Stopping the timer first
    ''' makes the search run once per pause.
    ''' </summary>
    Private Sub lbTiempoBusqueda_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusqueda.TextChanged
        If lbTiempoBusqueda.Text = 3 Then
            tmBusquedaConceptoSubcuenta.Stop()
            Dim nombreSubcuenta As String = txtConceptoSubcuenta.Text
            Dim tablaSubCuentas As DataTable

            Select Case frmEditarAsiento.txtTipoDocumento.Text
                Case "Fact. Recibida"
                    ' Matches the typed text anywhere in "CIF concept" for supplier subaccounts.
                    ' Clients are searched the same way for issued invoices. Only the first row
                    ' returned is used.
                    tablaSubCuentas = consultar("SELECT cont_subcuentas.subcuenta, CONCAT(gast_proveedores.cif, ' ', cont_subcuentas.concepto) sujeto " &
                                            "FROM cont_subcuentas JOIN gast_proveedores ON cont_subcuentas.idorigen=gast_proveedores.id " &
                                            "WHERE origen='proveedor' And CONCAT(gast_proveedores.cif, ' ', cont_subcuentas.concepto) LIKE '%" & Replace(Replace(nombreSubcuenta, "\", "\\"), "'", "''") & "%'", bdEmpresaServer)
                Case "Fact. Expedida"
                    tablaSubCuentas = consultar("SELECT cont_subcuentas.subcuenta, CONCAT(ing_clientes.cif, ' ', cont_subcuentas.concepto) sujeto " &
                                            "FROM cont_subcuentas JOIN ing_clientes ON cont_subcuentas.idorigen=ing_clientes.id " &
                                            "WHERE origen='cliente' And CONCAT(ing_clientes.cif, ' ', cont_subcuentas.concepto) LIKE '%" & Replace(Replace(nombreSubcuenta, "\", "\\"), "'", "''") & "%'", bdEmpresaServer)

            End Select
            ' An emptied concept box hides the suggestion and leaves txtSubcuenta as it was.
            If txtConceptoSubcuenta.Text = "" Then
                lbsujerenciaSubcuenta.Text = ""
                lbsujerenciaSubcuenta.Visible = False
            Else
                ' For any other document type no query runs and the table stays Nothing, which is
                ' handled like no match and clears txtSubcuenta.
                If Not IsNothing(tablaSubCuentas) Then
                    If tablaSubCuentas.Rows.Count > 0 Then
                        With lbsujerenciaSubcuenta
                            .Text = tablaSubCuentas.Rows(0)("sujeto")
                            .Visible = True
                        End With
                        txtSubcuenta.Text = tablaSubCuentas.Rows(0)("subcuenta")
                    Else
                        With lbsujerenciaSubcuenta
                            .Text = ""
                            .Visible = False
                        End With
                        txtSubcuenta.Text = ""
                    End If
                Else
                    With lbsujerenciaSubcuenta
                        .Text = ""
                        .Visible = False
                    End With
                    txtSubcuenta.Text = ""
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The label doubles as the counter: its text is converted to a number, incremented and written
    ''' back.
    ''' </summary>
    Private Sub tmBusquedaConceptoSubcuenta_Tick(sender As Object, e As EventArgs) Handles tmBusquedaConceptoSubcuenta.Tick
        lbTiempoBusqueda.Text += 1
    End Sub

    ''' <summary>
    ''' Enter moves to the date and F4 opens the listing. Any other key restarts the count from 0,
    ''' so the delayed search waits for a pause in typing.
    ''' </summary>
    Private Sub txtConceptoSubcuenta_KeyDown(sender As Object, e As KeyEventArgs) Handles txtConceptoSubcuenta.KeyDown
        Select Case e.KeyCode
            Case 13
                txtFecha.Focus()
            Case 115
                buscarSubCuenta("editarApuntesImpuestos_subcuenta")
            Case Else
                lbTiempoBusqueda.Text = 0
                tmBusquedaConceptoSubcuenta.Start()
        End Select
    End Sub

    ''' <summary>
    ''' Leaving the box with text loads the subaccount and hides the suggestion. Focus moves to the
    ''' date only when a subaccount code was filled in.
    ''' </summary>
    Private Sub txtConceptoSubcuenta_LostFocus(sender As Object, e As EventArgs) Handles txtConceptoSubcuenta.LostFocus
        If txtConceptoSubcuenta.Text <> "" Then
            cargarSubcuenta()
            lbsujerenciaSubcuenta.Text = ""
            lbsujerenciaSubcuenta.Visible = False
            If txtSubcuenta.Text <> "" Then
                txtFecha.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A non-empty date is rewritten by formatoDDMM using the entry's fiscal year. An empty date is
    ''' left alone.
    ''' </summary>
    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        If txtFecha.Text <> "" Then
            txtFecha.Text = formatoDDMM(txtFecha.Text, frmEditarAsiento.ejercicio)
        End If
    End Sub

    Private Sub asignarModelos()
        ' The regime is read from the activity row on each call, so the caller must have loaded
        ' frmEditarAsiento.rwActividad first.
        Dim regimen As String = frmEditarAsiento.rwActividad("regimen")
        If txtSubcuenta.Text <> "" Then
            txtModelosTotal.Text = modelosAfectados("", txtSubcuenta.Text, ivaTipo(txtTipoIva1.Text, formatoFechaDb(txtFecha.Text & lbEjercicio.Text)), retencionTipo(txtTipoRet1.Text, formatoFechaDb(txtFecha.Text & lbEjercicio.Text)), regimen)
        End If
        If txtSubcuentaContrapartida1.Text <> "" And txtBase1.Text <> "" Then
            txtModelos1.Text = modelosAfectados(txtTipoOperacion1.Text, txtSubcuentaContrapartida1.Text, ivaTipo(txtTipoIva1.Text, formatoFechaDb(txtFecha.Text & lbEjercicio.Text)), retencionTipo(txtTipoRet1.Text, formatoFechaDb(txtFecha.Text & lbEjercicio.Text)), regimen)
        End If
        If txtSubcuentaContrapartida2.Text <> "" And txtBase2.Text <> "" Then
            txtModelos2.Text = modelosAfectados(txtTipoOperacion2.Text, txtSubcuentaContrapartida2.Text, ivaTipo(txtTipoIva2.Text, formatoFechaDb(txtFecha.Text & lbEjercicio.Text)), retencionTipo(txtTipoRet2.Text, formatoFechaDb(txtFecha.Text & lbEjercicio.Text)), regimen)
        End If
        If txtSubcuentaContrapartida3.Text <> "" And txtBase3.Text <> "" Then
            txtModelos3.Text = modelosAfectados(txtTipoOperacion3.Text, txtSubcuentaContrapartida3.Text, ivaTipo(txtTipoIva3.Text, formatoFechaDb(txtFecha.Text & lbEjercicio.Text)), retencionTipo(txtTipoRet3.Text, formatoFechaDb(txtFecha.Text & lbEjercicio.Text)), regimen)
        End If
        If txtSubcuentaContrapartida4.Text <> "" And txtBase4.Text <> "" Then
            txtModelos4.Text = modelosAfectados(txtTipoOperacion4.Text, txtSubcuentaContrapartida4.Text, ivaTipo(txtTipoIva4.Text, formatoFechaDb(txtFecha.Text & lbEjercicio.Text)), retencionTipo(txtTipoRet4.Text, formatoFechaDb(txtFecha.Text & lbEjercicio.Text)), regimen)
        End If
    End Sub

End Class
