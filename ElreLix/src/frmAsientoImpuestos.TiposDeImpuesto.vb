' Event handlers for a four-line tax entry form, plus the start of an import from an Excel
' workbook. Each line has its own base, IVA rate, withholding rate and operation type controls,
' told apart by a 1–4 suffix, and each edit feeds that line's values and number into
' calcularLinea. The other form's default instance supplies the document type that tipoOperacion,
' buscarDuplicados and the import query depend on. Enter saves through gravar unless pnImportacion
' is visible. The Excel import keeps its worksheet, configuration row and starting row in
' form-level fields rather than locals, so they outlive the call that sets them.
Imports Microsoft.Office.Interop
Partial Public Class frmAsientoImpuestos
    Inherits System.Windows.Forms.Form

    Private Sub txtTipoIva1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoIva1.SelectedIndexChanged
        ' The Focused check makes the handler run only when the user changes this combo, so Text
        ' set from code while another control has focus is ignored. The operation type is
        ' rewritten first because calcularLinea then reads the updated txtTipoOperacion1.Text.
        If txtTipoIva1.Focused = True Then
            txtTipoOperacion1.Text = tipoOperacion(txtTipoOperacion1.Text, txtTipoIva1.Text, frmEditarAsiento.txtTipoDocumento.Text)
            asignarModelos()
            calcularLinea(txtTipoOperacion1.Text, txtBase1.Text, txtTipoIva1.Text, txtTipoRe1.Text, txtTipoRet1.Text, 1)
        End If
    End Sub

    Private Sub txtTipoIva2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoIva2.SelectedIndexChanged
        If txtTipoIva2.Focused = True Then
            txtTipoOperacion2.Text = tipoOperacion(txtTipoOperacion2.Text, txtTipoIva2.Text, frmEditarAsiento.txtTipoDocumento.Text)
            asignarModelos()
            calcularLinea(txtTipoOperacion2.Text, txtBase2.Text, txtTipoIva2.Text, txtTipoRe2.Text, txtTipoRet2.Text, 2)
        End If
    End Sub

    Private Sub txtTipoIva3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoIva3.SelectedIndexChanged
        If txtTipoIva3.Focused = True Then
            txtTipoOperacion3.Text = tipoOperacion(txtTipoOperacion3.Text, txtTipoIva3.Text, frmEditarAsiento.txtTipoDocumento.Text)
            asignarModelos()
            calcularLinea(txtTipoOperacion3.Text, txtBase3.Text, txtTipoIva3.Text, txtTipoRe3.Text, txtTipoRet3.Text, 3)
        End If
    End Sub

    Private Sub txtTipoIva4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoIva4.SelectedIndexChanged
        If txtTipoIva4.Focused = True Then
            txtTipoOperacion4.Text = tipoOperacion(txtTipoOperacion4.Text, txtTipoIva4.Text, frmEditarAsiento.txtTipoDocumento.Text)
            asignarModelos()
            calcularLinea(txtTipoOperacion4.Text, txtBase4.Text, txtTipoIva4.Text, txtTipoRe4.Text, txtTipoRet4.Text, 4)
        End If
    End Sub

    Private Sub txtTipoIvas_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTipoIva1.KeyUp, txtTipoIva2.KeyUp, txtTipoIva3.KeyUp, txtTipoIva4.KeyUp
        Dim cbTipoIva As ComboBox = sender
        ' The line number comes from the control's name, e.g. "txtTipoIva3" becomes "3" and
        ' converts to 3. The same suffix then locates the matching base and quota boxes anywhere
        ' inside gbCalculo.
        Dim linea As Integer = cbTipoIva.Name.Replace("txtTipoIva", "")
        Dim txtBase As TextBox = gbCalculo.Controls.Find("txtBase" & linea, True).FirstOrDefault()
        Dim txtCuotaIva As TextBox = gbCalculo.Controls.Find("txtCuotaIva" & linea, True).FirstOrDefault()
        ' The key has already acted on the text by KeyUp. Delete or either 0 key then empties the
        ' whole rate, not just one character.
        Select Case e.KeyCode
            Case Keys.Delete 'delete
                cbTipoIva.Text = ""
            Case Keys.D0 'pulsa 0
                cbTipoIva.Text = ""
            Case Keys.NumPad0 'pulsa 0
                cbTipoIva.Text = ""
        End Select

        ' An empty base or rate leaves the Double at 0. A non-empty one must be numeric, or the
        ' implicit String-to-Double conversion throws.
        Dim base As Double
        If txtBase.Text <> "" Then
            base = txtBase.Text
        End If
        Dim iva As Double
        If cbTipoIva.Text <> "" Then
            iva = cbTipoIva.Text
        End If

        ' For example, a base of 200 at a rate of 21 gives 200 * 21 / 100 = 42. A Double compared
        ' with Nothing is compared with 0, so a zero quota, e.g. from a cleared rate or base,
        ' leaves the quota box empty instead of showing zero.
        Dim cuotaIva As Double = base * iva / 100
        If cuotaIva <> Nothing Then
            txtCuotaIva.Text = FormatNumber(cuotaIva)
        Else
            txtCuotaIva.Text = ""
        End If

        ' Unlike the SelectedIndexChanged handlers, this path calls calcular directly and does not
        ' go through calcularLinea.
        calcular()
    End Sub

    Private Sub txtTipoRet1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoRet1.SelectedIndexChanged
        If txtTipoRet1.Focused = True Then
            ' The withholding quota is base * rate / 100, e.g. 1000 at 15 gives 150. It is
            ' computed only when both texts are filled, and otherwise cleared.
            If txtBase1.Text <> "" And txtTipoRet1.Text <> "" Then
                txtCuotaRet1.Text = FormatNumber(txtBase1.Text * txtTipoRet1.Text / 100)
            Else
                txtCuotaRet1.Text = ""
            End If
            asignarModelos()
            calcularLinea(txtTipoOperacion1.Text, txtBase1.Text, txtTipoIva1.Text, txtTipoRe1.Text, txtTipoRet1.Text, 1)
        End If
    End Sub

    Private Sub txtTipoRet2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoRet2.SelectedIndexChanged
        If txtTipoRet2.Focused = True Then
            If txtBase2.Text <> "" And txtTipoRet2.Text <> "" Then
                asignarModelos()
                txtCuotaRet2.Text = FormatNumber(txtBase2.Text * txtTipoRet2.Text / 100)
            Else
                txtCuotaRet2.Text = ""
            End If
            asignarModelos()
            calcularLinea(txtTipoOperacion2.Text, txtBase2.Text, txtTipoIva2.Text, txtTipoRe2.Text, txtTipoRet2.Text, 2)
        End If
    End Sub

    Private Sub txtTipoRet3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoRet3.SelectedIndexChanged
        If txtTipoRet3.Focused = True Then
            If txtBase3.Text <> "" And txtTipoRet3.Text <> "" Then
                asignarModelos()
                txtCuotaRet3.Text = FormatNumber(txtBase3.Text * txtTipoRet3.Text / 100)
            Else
                txtCuotaRet3.Text = ""
            End If
            calcularLinea(txtTipoOperacion3.Text, txtBase3.Text, txtTipoIva3.Text, txtTipoRe3.Text, txtTipoRet3.Text, 3)
        End If
    End Sub

    Private Sub txtTipoRet4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoRet4.SelectedIndexChanged
        If txtTipoRet4.Focused = True Then
            If txtBase4.Text <> "" And txtTipoRet4.Text <> "" Then
                asignarModelos()
                txtCuotaRet4.Text = FormatNumber(txtBase4.Text * txtTipoRet4.Text / 100)
                calcular()
            Else
                txtCuotaRet4.Text = ""
                calcular()
            End If
            calcularLinea(txtTipoOperacion4.Text, txtBase4.Text, txtTipoIva4.Text, txtTipoRe4.Text, txtTipoRet4.Text, 4)
        End If
    End Sub

    Private Sub txtTipoIva1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoIva1.KeyPress
        ' Chr(13) is Enter. While the import panel is visible the key is left unhandled. Otherwise
        ' the entry is saved and the key is marked handled so the combo does not process it
        ' further.
        If e.KeyChar = Chr(13) Then
            If pnImportacion.Visible = True Then
            Else
                Call gravar()
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtTipoIva2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoIva2.KeyPress
        If e.KeyChar = Chr(13) Then
            If pnImportacion.Visible = True Then
            Else
                Call gravar()
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtTipoIva3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoIva3.KeyPress
        If e.KeyChar = Chr(13) Then
            If pnImportacion.Visible = True Then
            Else
                Call gravar()
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtTipoIva4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoIva4.KeyPress
        If e.KeyChar = Chr(13) Then
            If pnImportacion.Visible = True Then
            Else
                Call gravar()
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtTipoRet1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoRet1.KeyPress
        If e.KeyChar = Chr(13) Then
            If pnImportacion.Visible = True Then
            Else
                Call gravar()
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtTipoRet2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoRet2.KeyPress
        If e.KeyChar = Chr(13) Then
            If pnImportacion.Visible = True Then
            Else
                Call gravar()
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtTipoRet3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoRet3.KeyPress
        If e.KeyChar = Chr(13) Then
            If pnImportacion.Visible = True Then
            Else
                Call gravar()
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtTipoRet4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoRet4.KeyPress
        If e.KeyChar = Chr(13) Then
            If pnImportacion.Visible = True Then
            Else
                Call gravar()
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtNumero_LostFocus(sender As Object, e As EventArgs) Handles txtNumero.LostFocus
        'Si modificamos en número comprobamos que no exista un registro nuevo en las siguientes lineas
        If IsDate(txtFecha.Text & lbejercicio.Text) = True AndAlso txtNumero.Text <> "" AndAlso lbIdSujeto.Text <> "" AndAlso lbidAsiento.Text = "" Then
            buscarDuplicados(txtFecha.Text & lbejercicio.Text, frmEditarAsiento.txtTipoDocumento.Text, txtNumero.Text, lbIdSujeto.Text)
        End If

    End Sub

    Private Sub txtTipoOperacion1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoOperacion1.SelectedIndexChanged
        If txtTipoOperacion1.Focused = True Then
            cargarImpuestos(Date.Now, txtTipoOperacion1.Text)
            txtTipoIva1.Text = ivaOperacion(txtTipoOperacion1.Text, txtTipoIva1.Text, txtFecha.Text & lbejercicio.Text)
            calcularLinea(txtTipoOperacion1.Text, txtBase1.Text, txtTipoIva1.Text, txtTipoRe1.Text, txtTipoRet1.Text, 1)
            asignarModelos()
        End If
    End Sub

    Private Sub txtTipoOperacion2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoOperacion2.SelectedIndexChanged
        If txtTipoOperacion2.Focused = True Then
            txtTipoIva2.Text = ivaOperacion(txtTipoOperacion2.Text, txtTipoIva2.Text, txtFecha.Text & lbejercicio.Text)
            calcularLinea(txtTipoOperacion2.Text, txtBase2.Text, txtTipoIva2.Text, txtTipoRe2.Text, txtTipoRet2.Text, 2)
            asignarModelos()
        End If
    End Sub

    Private Sub txtTipoOperacion3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoOperacion3.SelectedIndexChanged
        If txtTipoOperacion3.Focused = True Then
            txtTipoIva3.Text = ivaOperacion(txtTipoOperacion3.Text, txtTipoIva3.Text, txtFecha.Text & lbejercicio.Text)
            calcularLinea(txtTipoOperacion3.Text, txtBase3.Text, txtTipoIva3.Text, txtTipoRe3.Text, txtTipoRet3.Text, 3)
            asignarModelos()
        End If
    End Sub

    Private Sub txtTipoOperacion4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoOperacion4.SelectedIndexChanged
        If txtTipoOperacion4.Focused = True Then
            txtTipoIva4.Text = ivaOperacion(txtTipoOperacion4.Text, txtTipoIva4.Text, txtFecha.Text & lbejercicio.Text)
            calcularLinea(txtTipoOperacion4.Text, txtBase4.Text, txtTipoIva4.Text, txtTipoRe4.Text, txtTipoRet4.Text, 4)
            asignarModelos()
        End If
    End Sub

    Private Sub txtNumero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero.KeyPress
        ' Unlike the rate combos, this field swallows Enter even while the import panel is
        ' visible.
        If e.KeyChar = Chr(13) Then
            If pnImportacion.Visible = True Then
            Else
                Call gravar()
            End If
            e.Handled = True
        End If

    End Sub

    Private Sub txtFecha_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFecha.KeyPress
        If e.KeyChar = Chr(13) Then
            If pnImportacion.Visible = True Then
            Else
                Call gravar()
            End If
            e.Handled = True
        End If

        ' A typed dash is dropped and a "/" is sent in its place. The "/" arrives as a new
        ' KeyPress and passes the filter below.
        If e.KeyChar = "-" Then
            e.Handled = True
            SendKeys.Send("/")
        End If
        ' Only digits, "/", "-" and backspace (ChrW(8)) are accepted. Any other character is
        ' overwritten in KeyChar, including Enter, which was already handled above.
        If InStr(1, "0123456789/-" & ChrW(8), e.KeyChar, CompareMethod.Binary) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub btnBuscarContrapartida1_Click(sender As Object, e As EventArgs) Handles btnBuscarContrapartida1.Click
        Call buscarContrapartida(txtSubcuentaContrapartida1, 1)
    End Sub
    Private Sub btnBuscarContrapartida2_Click(sender As Object, e As EventArgs) Handles btnBuscarContrapartida2.Click
        Call buscarContrapartida(txtSubcuentaContrapartida2, 2)
    End Sub
    Private Sub btnBuscarContrapartida3_Click(sender As Object, e As EventArgs) Handles btnBuscarContrapartida3.Click
        Call buscarContrapartida(txtSubcuentaContrapartida3, 3)
    End Sub
    Private Sub btnBuscarContrapartida4_Click(sender As Object, e As EventArgs) Handles btnBuscarContrapartida4.Click
        Call buscarContrapartida(txtSubcuentaContrapartida4, 4)
    End Sub
    Private Sub buscarContrapartida(ByVal txtSubcuentaContrapartida As TextBox, linea As Integer)
        Dim form As New frmListadoSubCuentas
        With form
            .lbdestino.Text = "AsientoImpuestos_subcuentaContrapartida" & linea
            ' The year is taken from today's date, not from the entry. Activities are loaded
            ' before SelectedValue is set to 0, and all filters are set before cargarListado
            ' builds the list.
            .udEjercicio.Value = Format(Date.Now, "yyyy")
            .txtTipoBusqueda.Text = "contenido"
            .cargarActividades(True)
            .txtActividad.SelectedValue = 0
            .strCuenta = ""
            .cargarListado()
            ' Owning the form keeps it above this one while it is open.
            ' ShowDialog blocks until the user closes it.
            AddOwnedForm(form)
            .StartPosition = FormStartPosition.CenterParent
            .ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' once the dialog returns.
            .Dispose()
        End With
    End Sub

    Friend Sub iniciarImportacionExcel(ByVal rutaImportacion As String)
        Dim xlAplication As Excel.Application
        Dim xlWorkBook As Excel.Workbook
        xlAplication = modExcel.CrearExcel()
        xlWorkBook = xlAplication.Workbooks.Open(rutaImportacion)

        'Seleccionamos la hoja
        xlWorkSheet = xlWorkBook.Worksheets(1)

        'recogemos la fila de importación
        Dim tipoDocumento As String = frmEditarAsiento.txtTipoDocumento.Text.Replace("\", "\\").Replace("'", "''")
        ' A configuration row must exist for the document type, since Rows(0) throws on an empty
        ' result. Its "fila" column gives the worksheet row to start from.
        rwImportacion = consultar("SELECT * FROM cont_importar_facturas WHERE tipodocumento='" & tipoDocumento & "'", bdEmpresaServer).Rows(0)
        filaImportacion = rwImportacion("fila")
        ' The progress bar's range is set to tiempoEsperaImportacion before the first row is
        ' imported.
        pbTiempoImportacion.Maximum = tiempoEsperaImportacion
        btnConfigurarImportacion.Visible = True
        importarFilaExcel()
    End Sub

End Class
