' Lets the user map spreadsheet columns and a starting row to the fields of a journal entry or a
' bank movement, and previews the cell values from the shared xlWorkSheet as the row number or
' column letters are typed. Each cell address joins a column letter to the row number, so column
' "B" and row 5 read cell "B5". The selected tab decides which mapping is loaded from and saved to
' the company database. Bank mappings are stored per subaccount, so a subaccount must be resolved
' into lbIdSubCuentaBanco before its mapping loads. On Accept the mapping is saved first, then the
' import settings go to frmEditarAsiento and frmImportarExcel is disposed.
Imports Microsoft.Office.Interop
Imports MySql.Data.MySqlClient

Public Class frmImportarDiario
    ''' <summary>
    ''' Every preview routine reads from this sheet. Nothing in this class assigns it, so it has to
    ''' be set before a preview runs while frmImportarExcel.txtRuta holds a path.
    ''' </summary>
    Friend xlWorkSheet As Excel.Worksheet


    ''' <summary>
    ''' Refreshes the five journal-entry preview boxes from the row in txtFilaAsientos. It does
    ''' nothing when no file path is set. An empty row clears every preview box on all tabs through
    ''' limpiar. A column box left empty leaves its preview as it was.
    ''' </summary>
    Friend Sub rellenarColumnasAsiento()

        If frmImportarExcel.txtRuta.Text <> "" Then

            'Obtenemos la fila para los asientos
            If txtFilaAsientos.Text = "" Then
                limpiar()
                Exit Sub
            Else
                Dim fila As Integer = CInt(txtFilaAsientos.Text)

                ' This Try swallows any exception with no message. If reading the subaccount or
                ' concept cell fails, the columns after it are not refreshed, and previews filled
                ' before the failure keep their new values.
                Try
                    'Rellenamos las columnas
                    If txtColFechaAsiento.Text <> "" Then
                        ' An empty date cell has Value Nothing, which IsDate reports as not a date.
                        If IsDate(xlWorkSheet.Range(txtColFechaAsiento.Text & fila).Value) Then
                            ' ToShortDateString formats the date in the current culture's short
                            ' pattern.
                            txtFechaAsiento.Text = CDate(xlWorkSheet.Range(txtColFechaAsiento.Text & fila).Value).ToShortDateString
                        Else
                            ' An invalid date only shows a message. The previous date preview
                            ' stays, unlike txtColFecha_KeyUp, which clears it.
                            MsgBox("Fecha no valida", vbInformation, "Aviso")

                        End If
                    End If
                    If txtColSubCuentaAsiento.Text <> "" Then
                        ' An empty cell yields Nothing, and the text box shows it as empty text.
                        txtSubcuentaAsiento.Text = xlWorkSheet.Range(txtColSubCuentaAsiento.Text & fila).Value
                    End If

                    If txtColConceptoAsiento.Text <> "" Then
                        txtConceptoAsiento.Text = xlWorkSheet.Range(txtColConceptoAsiento.Text & fila).Value
                    End If

                    If txtColDebeAsiento.Text <> "" Then
                        ' FormatNumber throws on non-numeric text, so the debit cell has its own
                        ' Try and the later columns are still previewed.
                        Try
                            txtDebeAsiento.Text = FormatNumber(xlWorkSheet.Range(txtColDebeAsiento.Text & fila).Value)
                        Catch exDebe As Exception
                            txtDebeAsiento.Text = ""
                        End Try
                    End If

                    If txtColHaberAsiento.Text <> "" Then
                        ' The credit cell has no Try of its own, so a FormatNumber failure falls
                        ' through to the outer Catch and the old credit preview stays.
                        txtHaberAsiento.Text = FormatNumber(xlWorkSheet.Range(txtColHaberAsiento.Text & fila).Value)
                    End If

                Catch ex As Exception

                End Try

            End If

        End If


    End Sub

    ''' <summary>
    ''' Bank-tab counterpart of rellenarColumnasAsiento. The date read sits outside any Try, so an
    ''' error there reaches the caller. Each remaining column has its own Try, so one unreadable
    ''' cell does not stop the others from refreshing.
    ''' </summary>
    Friend Sub rellenarColumnasBanco()

        If frmImportarExcel.txtRuta.Text <> "" Then

            If txtFilaBanco.Text = "" Then
                limpiar()
                Exit Sub
            Else
                Dim fila As Integer = CInt(txtFilaBanco.Text)

                'Rellenamos las columnas
                If txtColFechaBanco.Text <> "" Then
                    ' An empty date cell is skipped silently and leaves the previous date preview.
                    ' The check has to come first because calling Value.ToString on Nothing would
                    ' throw.
                    If IsNothing(xlWorkSheet.Range(txtColFechaBanco.Text & fila).Value) Then
                    Else
                        If IsDate(xlWorkSheet.Range(txtColFechaBanco.Text & fila).Value.ToString()) Then
                            txtFechaBanco.Text = CDate(xlWorkSheet.Range(txtColFechaBanco.Text & fila).Value).ToShortDateString
                        Else
                            MsgBox("Fecha no valida", vbInformation, "Aviso")
                        End If
                    End If
                End If
                Try
                    If txtColConceptoBanco.Text <> "" Then
                        txtConceptoBanco.Text = xlWorkSheet.Range(txtColConceptoBanco.Text & fila).Value
                    End If

                Catch ex As Exception

                End Try
                Try

                    If txtColImporteBanco.Text <> "" Then
                        ' With its defaults, FormatNumber gives two decimals with digit grouping.
                        ' In an en-US culture, 1234.5 becomes "1,234.50".
                        txtImporteBanco.Text = FormatNumber(xlWorkSheet.Range(txtColImporteBanco.Text & fila).Value)
                    End If
                Catch ex As Exception

                End Try
                Try
                    If txtColReferenciaBanco1.Text <> "" Then
                        txtReferenciaBanco1.Text = xlWorkSheet.Range(txtColReferenciaBanco1.Text & fila).Value
                    End If

                Catch ex As Exception

                End Try
                Try
                    If txtColReferenciaBanco2.Text <> "" Then
                        txtReferenciaBanco2.Text = xlWorkSheet.Range(txtColReferenciaBanco2.Text & fila).Value
                    End If
                Catch ex As Exception

                End Try
            End If
        End If


    End Sub


    ''' <summary>
    ''' Like the other fill routines, it does nothing without a file path and clears all previews
    ''' when the payroll row box is empty.
    ''' </summary>
    Friend Sub rellenarColumnasNominas()

        If frmImportarExcel.txtRuta.Text <> "" Then

            If txtFilaNomina.Text = "" Then
                limpiar()
                Exit Sub
            Else
                Dim fila As Integer = CInt(txtFilaNomina.Text)

                While True

                End While

            End If
        End If


    End Sub


    ''' <summary>
    ''' The selected tab, not the argument, decides what loads. Tab 0 reads the journal mapping. Tab
    ''' 1 reads the mapping stored for the subaccount id in lbIdSubCuentaBanco and refreshes the
    ''' bank previews, or clears every preview when that subaccount has no stored mapping.
    ''' </summary>
    Friend Sub cargarConfiguracion(tipo As String)
        Select Case tabDiario.SelectedIndex
            Case 0
                ' Only the first row is used. guardarConfiguracion keeps a single row by updating
                ' that row whenever one exists.
                Dim tbConfig As DataTable = consultar("SELECT * FROM cont_importar_diario", bdEmpresaServer)
                If tbConfig.Rows.Count > 0 Then
                    txtFilaAsientos.Text = tbConfig.Rows(0).Item("fila")
                    txtColFechaAsiento.Text = tbConfig.Rows(0).Item("fecha")
                    txtColSubCuentaAsiento.Text = tbConfig.Rows(0).Item("subcuenta")
                    txtColConceptoAsiento.Text = tbConfig.Rows(0).Item("concepto")
                    txtColDebeAsiento.Text = tbConfig.Rows(0).Item("debe")
                    txtColHaberAsiento.Text = tbConfig.Rows(0).Item("haber")
                End If

            Case 1
                ' Nothing loads until a subaccount has been resolved by cargarSubCuentaBanco.
                If lbIdSubCuentaBanco.Text <> "" Then
                    Dim tbConfigBanco As DataTable = consultar("SELECT * FROM cont_importar_bancos WHERE idsubcuenta=" & lbIdSubCuentaBanco.Text & "", bdEmpresaServer)
                    If tbConfigBanco.Rows.Count > 0 Then
                        txtFilaBanco.Text = tbConfigBanco.Rows(0).Item("fila")
                        txtColFechaBanco.Text = tbConfigBanco.Rows(0).Item("fecha")
                        txtColConceptoBanco.Text = tbConfigBanco.Rows(0).Item("concepto")
                        txtColImporteBanco.Text = tbConfigBanco.Rows(0).Item("importe")
                        txtColReferenciaBanco1.Text = tbConfigBanco.Rows(0).Item("referencia1")
                        txtColReferenciaBanco2.Text = tbConfigBanco.Rows(0).Item("referencia2")
                        rellenarColumnasBanco()
                    Else
                        limpiar()
                    End If
                End If
            Case 2


        End Select
    End Sub

    ''' <summary>
    ''' Clears the preview boxes of all three tabs. The row and column-letter boxes are not touched,
    ''' so the mapping survives a clear.
    ''' </summary>
    Private Sub limpiar()
        txtFechaAsiento.Text = ""
        txtSubcuentaAsiento.Text = ""
        txtConceptoAsiento.Text = ""
        txtDebeAsiento.Text = ""
        txtHaberAsiento.Text = ""
        txtFechaBanco.Text = ""
        txtConceptoBanco.Text = ""
        txtImporteBanco.Text = ""
        txtReferenciaBanco1.Text = ""
        txtReferenciaBanco2.Text = ""
        txtTrabajadorNomina.Text = ""
        txtMesNomina.Text = ""
        txtLiquidoNomina.Text = ""
        txtIrpfNomina.Text = ""
        txtDevengadoNomina.Text = ""
        txtSsEmpresaNomina.Text = ""
        txtTc1Nomina.Text = ""
        txtPlanMensionesNomina.Text = ""

    End Sub

    Private Sub txtFila_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFilaAsientos.KeyPress
        ' InStr returns 0 when the key is not a digit or backspace, and that key is then replaced
        ' by an empty character, so the row box takes only digits.
        If InStr(1, "0123456789" & vbBack, e.KeyChar, vbBinaryCompare) = 0 Then e.KeyChar = ""
    End Sub

    ''' <summary>
    ''' Saving comes first so that the mapping on screen is stored before iniciarImportacion
    ''' disposes frmImportarExcel.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        guardarConfiguracion()
        iniciarImportacion()

    End Sub

    ''' <summary>
    ''' Requires a file path. It passes the document type and path to frmEditarAsiento, plus one
    ''' tab-specific value: the custom concept on the journal tab, or the bank subaccount id on the
    ''' bank tab.
    ''' </summary>
    Private Sub iniciarImportacion()
        If frmImportarExcel.txtRuta.Text = "" Then
            MsgBox("Debe informar la ruta del archivo de excel", vbInformation, "Aviso")
            Exit Sub
        End If

        frmEditarAsiento.txtTipoDocumento.Text = frmImportarExcel.txtTipoDocumento.Text
        frmEditarAsiento.rutaImportacion = frmImportarExcel.txtRuta.Text

        Select Case tabDiario.SelectedIndex
            Case 0
                ' lbPersonalizado holds "1" after the concept is typed by hand or cbApertura is
                ' checked. For example, a checked cbApertura sends "APERTURA" as the concept. When
                ' the flag is "0", no concept is passed.
                If lbPersonalizado.Text = 1 Then
                    frmEditarAsiento.subConceptoImportacion = txtConceptoAsiento.Text
                End If
            Case 1
                frmEditarAsiento.idSubCuentaBancoImportacion = lbIdSubCuentaBanco.Text
        End Select

        ' Referring again to the default instance after Dispose yields a new form, so its path box
        ' starts empty.
        frmImportarExcel.Dispose()

    End Sub

    ''' <summary>
    ''' Inserts or updates the mapping of the selected tab. The journal mapping keeps one row,
    ''' updated by its id. Bank mappings are looked up by subaccount id, so each subaccount gets its
    ''' own row. All values, including the row number, are sent as quoted text through sqlTexto.
    ''' </summary>
    Private Sub guardarConfiguracion()
        Select Case tabDiario.SelectedIndex
            Case 0
                Dim tbConfig As DataTable = consultar("SELECT * FROM cont_importar_diario", bdEmpresaServer)
                If tbConfig.Rows.Count > 0 Then
                    execSql("UPDATE cont_importar_diario SET fila=" & sqlTexto(txtFilaAsientos.Text) & ", fecha= " & sqlTexto(txtColFechaAsiento.Text) & ", subcuenta=" & sqlTexto(txtColSubCuentaAsiento.Text) & ", concepto=" & sqlTexto(txtColConceptoAsiento.Text) & ", debe=" & sqlTexto(txtColDebeAsiento.Text) & ", haber=" & sqlTexto(txtColHaberAsiento.Text) & " WHERE id=" & tbConfig.Rows(0).Item("id") & "", bdEmpresaServer)
                Else
                    execSql("INSERT INTO cont_importar_diario (fila, fecha, subcuenta, concepto, debe, haber) VALUES (" & sqlTexto(txtFilaAsientos.Text) & ", " & sqlTexto(txtColFechaAsiento.Text) & ", " & sqlTexto(txtColSubCuentaAsiento.Text) & ", " & sqlTexto(txtColConceptoAsiento.Text) & ", " & sqlTexto(txtColDebeAsiento.Text) & ", " & sqlTexto(txtColHaberAsiento.Text) & ")", bdEmpresaServer)
                End If
            Case 1
                Dim tbConfigBanco As DataTable = consultar("SELECT * FROM cont_importar_bancos WHERE idsubcuenta=" & sqlTexto(lbIdSubCuentaBanco.Text), bdEmpresaServer)
                If tbConfigBanco.Rows.Count > 0 Then
                    ' The row is found by its id, so writing idsubcuenta again stores the same
                    ' value it was matched on.
                    execSql("UPDATE cont_importar_bancos SET " & " idsubcuenta=" & sqlTexto(lbIdSubCuentaBanco.Text) & ", " & " fila=" & sqlTexto(txtFilaBanco.Text) & ", fecha= " & sqlTexto(txtColFechaBanco.Text) & ", concepto=" & sqlTexto(txtColConceptoBanco.Text) & ", importe=" & sqlTexto(txtColImporteBanco.Text) & ", referencia1=" & sqlTexto(txtColReferenciaBanco1.Text) & ", referencia2=" & sqlTexto(txtColReferenciaBanco2.Text) & " WHERE id=" & tbConfigBanco.Rows(0).Item("id") & "", bdEmpresaServer)
                Else
                    execSql("INSERT INTO cont_importar_bancos (idsubcuenta, " & " fila, fecha, concepto, importe, referencia1, referencia2) VALUES (" & sqlTexto(lbIdSubCuentaBanco.Text) & ", " & sqlTexto(txtFilaBanco.Text) & ", " & sqlTexto(txtColFechaBanco.Text) & ", " & sqlTexto(txtColConceptoBanco.Text) & ", " & sqlTexto(txtColImporteBanco.Text) & ", " & sqlTexto(txtColReferenciaBanco1.Text) & ", " & sqlTexto(txtColReferenciaBanco2.Text) & ")", bdEmpresaServer)
                End If
            Case 2

        End Select
    End Sub

    ''' <summary>
    ''' Escapes special characters with a backslash and wraps the result in single quotes. For
    ''' example, a'b becomes 'a\'b', and an empty box becomes ''.
    ''' </summary>
    Private Function sqlTexto(valor As String) As String
        Return "'" & MySqlHelper.EscapeString(valor) & "'"
    End Function


    ''' <summary>
    ''' Typing a concept by hand marks it as custom so that iniciarImportacion passes it on.
    ''' Emptying the box clears the mark.
    ''' </summary>
    Private Sub txtConcepto_KeyUp(sender As Object, e As KeyEventArgs) Handles txtConceptoAsiento.KeyUp

        If txtConceptoAsiento.Text <> "" Then
            lbPersonalizado.Text = 1
        Else
            lbPersonalizado.Text = 0
        End If

    End Sub

    ''' <summary>
    ''' Each keystroke in the row box refreshes the journal previews. Emptying the box wipes the
    ''' previews of every tab.
    ''' </summary>
    Private Sub txtFila_KeyUp(sender As Object, e As KeyEventArgs) Handles txtFilaAsientos.KeyUp
        If txtFilaAsientos.Text <> "" Then
            rellenarColumnasAsiento()
        Else
            limpiar()
        End If
    End Sub


    ''' <summary>
    ''' Reads the cell at the typed column and row. For example, "C" and "7" read "C7". An invalid
    ''' date clears the preview here, unlike in rellenarColumnasAsiento.
    ''' </summary>
    Private Sub txtColFecha_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColFechaAsiento.KeyUp
        If txtColFechaAsiento.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFilaAsientos.Text <> "" Then
            If IsDate(xlWorkSheet.Range(txtColFechaAsiento.Text & txtFilaAsientos.Text).Value) Then
                txtFechaAsiento.Text = CDate(xlWorkSheet.Range(txtColFechaAsiento.Text & txtFilaAsientos.Text).Value).ToShortDateString
            Else
                MsgBox("Fecha no valida", vbInformation, "Aviso")
                txtFechaAsiento.Text = ""
            End If
        Else
            txtFechaAsiento.Text = ""
        End If
    End Sub


    Private Sub txtColSubCuenta_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColSubCuentaAsiento.KeyUp
        If txtColSubCuentaAsiento.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFilaAsientos.Text <> "" Then
            txtSubcuentaAsiento.Text = xlWorkSheet.Range(txtColSubCuentaAsiento.Text & txtFilaAsientos.Text).Value
        Else
            txtSubcuentaAsiento.Text = ""
        End If
    End Sub


    Private Sub txtColConcepto_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColConceptoAsiento.KeyUp
        If txtColConceptoAsiento.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFilaAsientos.Text <> "" Then
            ' This overwrites a hand-typed or APERTURA concept with the cell value, but
            ' lbPersonalizado keeps its current value.
            txtConceptoAsiento.Text = xlWorkSheet.Range(txtColConceptoAsiento.Text & txtFilaAsientos.Text).Value
        Else
            txtConceptoAsiento.Text = ""
        End If
    End Sub


    Private Sub txtColDebe_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColDebeAsiento.KeyUp
        If txtColDebeAsiento.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFilaAsientos.Text <> "" Then
            Try
                ' If the cell cannot be formatted, the previous debit preview stays.
                txtDebeAsiento.Text = FormatNumber(xlWorkSheet.Range(txtColDebeAsiento.Text & txtFilaAsientos.Text).Value)
            Catch ex As Exception

            End Try

        Else
            txtDebeAsiento.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' This handler runs on TextChanged rather than KeyUp, so the credit preview also refreshes
    ''' when cargarConfiguracion fills the box in code.
    ''' </summary>
    Private Sub txtColHaber_TextChanged(sender As Object, e As EventArgs) Handles txtColHaberAsiento.TextChanged
        If txtColHaberAsiento.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFilaAsientos.Text <> "" Then
            Try
                txtHaberAsiento.Text = FormatNumber(xlWorkSheet.Range(txtColHaberAsiento.Text & txtFilaAsientos.Text).Value)
            Catch ex As Exception

            End Try
        Else
            txtHaberAsiento.Text = ""
        End If
    End Sub



    ''' <summary>
    ''' Normalises the account with formatoCuentaContable and looks it up. If it is not found, the
    ''' user may create it in frmEditarSubCuenta and the lookup runs again. Declining clears the box
    ''' and returns focus to it.
    ''' </summary>
    Private Sub txtSubCuentaBanco_LostFocus(sender As Object, e As EventArgs) Handles txtSubCuentaBanco.LostFocus
        If txtSubCuentaBanco.Text <> "" Then
            txtSubCuentaBanco.Text = formatoCuentaContable(txtSubCuentaBanco.Text)
            cargarSubCuentaBanco()

            If txtDescripcionCuentaBanco.Text = "" Then
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", vbInformation + vbYesNo, "Aviso") = MsgBoxResult.Yes Then
                    With frmEditarSubCuenta
                        .txtSubCuenta.Text = txtSubCuentaBanco.Text
                        .ShowDialog()

                    End With

                    cargarSubCuentaBanco()
                Else
                    txtSubCuentaBanco.Text = ""
                    txtSubCuentaBanco.Focus()
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' The first matching subaccount supplies the id and description, then its stored mapping is
    ''' loaded. cargarConfiguracion acts on the selected tab, so the bank mapping only loads while
    ''' tab 1 is selected. With no match, the id, description and all previews are cleared.
    ''' </summary>
    Private Sub cargarSubCuentaBanco()

        Dim cuenta As String = formatoCuentaContable(txtSubCuentaBanco.Text)
        Dim tbCuenta As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta=" & sqlTexto(cuenta), bdEmpresaServer)
        If tbCuenta.Rows.Count > 0 Then
            lbIdSubCuentaBanco.Text = tbCuenta.Rows(0).Item("id")
            txtDescripcionCuentaBanco.Text = tbCuenta.Rows(0).Item("concepto")

            cargarConfiguracion("Apunte")

        Else
            lbIdSubCuentaBanco.Text = ""
            txtDescripcionCuentaBanco.Text = ""
            limpiar()
        End If

    End Sub

    Private Sub txtSubCuentaBanco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSubCuentaBanco.KeyPress
        ' Enter runs the lookup at once, and e.Handled stops the key from being processed further.
        If e.KeyChar = Chr(13) Then
            If txtSubCuentaBanco.Text <> "" Then
                txtSubCuentaBanco.Text = formatoCuentaContable(txtSubCuentaBanco.Text)
                cargarSubCuentaBanco()
            End If

            e.Handled = True
        End If

        ' Only digits, the period and backspace pass. Chr(13) is not in this list, so Enter is
        ' replaced too.
        If InStr(1, "0123456789." & vbBack, e.KeyChar, vbBinaryCompare) = 0 Then e.KeyChar = ""


    End Sub

    ''' <summary>
    ''' F4 opens the search with the current text as a hint.
    ''' </summary>
    Private Sub txtSubCuentaBanco_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSubCuentaBanco.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                Dim subCuenta As String = txtSubCuentaBanco.Text
                ' The box is cleared before searching, so if the dialog closes without filling it,
                ' the lookup that follows the search is skipped.
                txtSubCuentaBanco.Text = ""
                buscarSubCuentaBanco(subCuenta)

        End Select

    End Sub

    ''' <summary>
    ''' Opens the subaccount search for the current year, seeded with at most the first three
    ''' characters of the hint. For example, "572.1" searches for "572". Afterwards it repeats the
    ''' lookup and offer-to-create flow of the LostFocus handler, but declining leaves the box as it
    ''' is.
    ''' </summary>
    Private Sub buscarSubCuentaBanco(subCuenta As String)
        Dim frmBusqueda As New frmListadoSubCuentas
        With frmBusqueda
            .lbdestino.Text = "importarDiarionbanco_subcuenta"
            ' Format returns the year as text, which is converted implicitly when assigned to
            ' Value.
            .udEjercicio.Value = Format(Date.Now, "yyyy")
            .txtTipoBusqueda.Text = "contenido"
            .cargarActividades(True)
            .txtActividad.SelectedValue = 0
            .strCuenta = ""
            If subCuenta <> "" Then
                .opCuenta.Checked = True
                If subCuenta.Length > 3 Then
                    .txtbusca.Text = subCuenta.Substring(0, 3)
                Else
                    .txtbusca.Text = subCuenta
                End If

            End If
            .cargarListado()
        End With

        ' Making the search form owned keeps it above this form while it is shown.
        Me.AddOwnedForm(frmBusqueda)
        frmBusqueda.StartPosition = FormStartPosition.CenterParent
        frmBusqueda.ShowDialog()
        frmBusqueda.Dispose()
        frmBusqueda = Nothing

        If txtSubCuentaBanco.Text <> "" Then
            txtSubCuentaBanco.Text = formatoCuentaContable(txtSubCuentaBanco.Text)
            cargarSubCuentaBanco()
            If txtDescripcionCuentaBanco.Text = "" Then
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", vbInformation + vbYesNo, "Aviso") = MsgBoxResult.Yes Then
                    With frmEditarSubCuenta
                        .txtSubCuenta.Text = txtSubCuentaBanco.Text
                        .ShowDialog()

                    End With

                    cargarSubCuentaBanco()

                End If

            End If
        End If


    End Sub


    Private Sub btnBuscarCuentaBanco_Click(sender As Object, e As EventArgs) Handles btnBuscarCuentaBanco.Click
        Dim subCuenta As String = txtSubCuentaBanco.Text
        txtSubCuentaBanco.Text = ""
        buscarSubCuentaBanco(subCuenta)
    End Sub


    ''' <summary>
    ''' Bank-tab counterpart of txtFila_KeyUp.
    ''' </summary>
    Private Sub txtFilaBanco_KeyUp(sender As Object, e As KeyEventArgs) Handles txtFilaBanco.KeyUp
        If txtFilaBanco.Text <> "" Then
            rellenarColumnasBanco()
        Else
            limpiar()
        End If
    End Sub

    ''' <summary>
    ''' An empty date cell is skipped and leaves the previous preview, while an invalid date clears
    ''' it.
    ''' </summary>
    Private Sub txtColFechaBanco_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColFechaBanco.KeyUp
        If txtColFechaBanco.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFilaBanco.Text <> "" Then
            If IsNothing(xlWorkSheet.Range(txtColFechaBanco.Text & txtFilaBanco.Text).Value) Then
            Else
                If IsDate(xlWorkSheet.Range(txtColFechaBanco.Text & txtFilaBanco.Text).Value.ToString()) Then
                    txtFechaBanco.Text = CDate(xlWorkSheet.Range(txtColFechaBanco.Text & txtFilaBanco.Text).Value).ToShortDateString
                Else
                    MsgBox("Fecha no valida", vbInformation, "Aviso")
                    txtFechaBanco.Text = ""
                End If

            End If
        Else
            txtFechaBanco.Text = ""
        End If
    End Sub


    Private Sub txtColConceptoBanco_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColConceptoBanco.KeyUp
        If txtColConceptoBanco.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFilaBanco.Text <> "" Then
            txtConceptoBanco.Text = xlWorkSheet.Range(txtColConceptoBanco.Text & txtFilaBanco.Text).Value
        Else
            txtConceptoBanco.Text = ""
        End If
    End Sub


    Private Sub txtColImporteBanco_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColImporteBanco.KeyUp
        If txtColImporteBanco.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFilaBanco.Text <> "" Then
            ' Unlike rellenarColumnasBanco, this shows the raw cell value without FormatNumber, so
            ' 1234.5 appears as "1234.5".
            txtImporteBanco.Text = xlWorkSheet.Range(txtColImporteBanco.Text & txtFilaBanco.Text).Value
        Else
            txtImporteBanco.Text = ""
        End If
    End Sub


    Private Sub txtColReferenciaBanco1_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColReferenciaBanco1.KeyUp
        If txtColReferenciaBanco1.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFilaBanco.Text <> "" Then
            txtReferenciaBanco1.Text = xlWorkSheet.Range(txtColReferenciaBanco1.Text & txtFilaBanco.Text).Value
        Else
            txtReferenciaBanco1.Text = ""
        End If
    End Sub


    Private Sub txtColReferenciaBanco2_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColReferenciaBanco2.KeyUp
        If txtColReferenciaBanco2.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFilaBanco.Text <> "" Then
            txtReferenciaBanco2.Text = xlWorkSheet.Range(txtColReferenciaBanco2.Text & txtFilaBanco.Text).Value
        Else
            txtReferenciaBanco2.Text = ""
        End If
    End Sub

    Private Sub txtFilaBanco_TextChanged(sender As Object, e As EventArgs) Handles txtFilaBanco.TextChanged

    End Sub

    ''' <summary>
    ''' Checking the box forces the concept to APERTURA and marks it custom. Unchecking it rereads
    ''' the concept cell, or empties the concept when the mapping is incomplete, and removes the
    ''' custom mark.
    ''' </summary>
    Private Sub cbApertura_CheckedChanged(sender As Object, e As EventArgs) Handles cbApertura.CheckedChanged
        If cbApertura.Checked Then
            txtConceptoAsiento.Text = "APERTURA"
            lbPersonalizado.Text = 1
        Else
            If txtColConceptoAsiento.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFilaAsientos.Text <> "" Then
                txtConceptoAsiento.Text = xlWorkSheet.Range(txtColConceptoAsiento.Text & txtFilaAsientos.Text).Value
            Else
                txtConceptoAsiento.Text = ""
            End If
            lbPersonalizado.Text = 0

        End If
    End Sub

    ''' <summary>
    ''' Uses the same digit-and-backspace filter as the journal row box.
    ''' </summary>
    Private Sub txtFilaBanco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFilaBanco.KeyPress
        If InStr(1, "0123456789" & vbBack, e.KeyChar, vbBinaryCompare) = 0 Then e.KeyChar = ""
    End Sub

    ''' <summary>
    ''' These boxes hold column letters, so any key that is not a letter is replaced by an empty
    ''' character.
    ''' </summary>
    Private Sub txtColFechaBanco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtColFechaBanco.KeyPress
        If Char.IsLetter(e.KeyChar) = False Then
            e.KeyChar = ""
        End If
    End Sub


    Private Sub txtColConceptoBanco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtColConceptoBanco.KeyPress
        If Char.IsLetter(e.KeyChar) = False Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtColImporteBanco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtColImporteBanco.KeyPress
        If Char.IsLetter(e.KeyChar) = False Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtColReferenciaBanco1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtColReferenciaBanco1.KeyPress
        If Char.IsLetter(e.KeyChar) = False Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtColReferenciaBanco2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtColReferenciaBanco2.KeyPress
        If Char.IsLetter(e.KeyChar) = False Then
            e.KeyChar = ""
        End If
    End Sub


    Private Sub frmImportarDiario_Load(sender As Object, e As EventArgs) Handles Me.Load


    End Sub

    Private Sub tpAsientos_Click(sender As Object, e As EventArgs) Handles tpAsientos.Click

    End Sub
End Class
