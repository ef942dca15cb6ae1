''' <summary>
''' Edits one business activity of a company and writes it back as a row of
''' frmEditarEmpresa.lvActividades, so the data leaves this form only through that list. gravar
''' checks the required fields and handles the principal flag. It then either appends a row or
''' overwrites the selected one, depending on lbAccion, and disposes the form. Activity lookup opens
''' frmListadoActividades modally, and the logo picker keeps pbLogo and lbRutaLogo in step. Loading
''' enables gb1 from the permisos array, so the caller must fill that array before the form is
''' shown.
''' </summary>
Public Class frmEditarActividadEmpresa
    ''' <summary>
    ''' Load reads element 1 through CBool, so the array needs at least two entries and element 1
    ''' must convert to Boolean, such as "True" or "0".
    ''' </summary>
    Friend permisos() As String 'control de permisos de usuario para esta ventana


    Private Sub btnAceptarPartida_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptarPartida.Click
        gravar()
    End Sub
    ''' <summary>
    ''' The sub-item order written here must match in both branches: column 0 is empty, and columns
    ''' 1 to 23 hold the fields, with column 6 holding the principal flag.
    ''' </summary>
    Sub gravar()
        If txtEpigrafe.Text = "" Then
            MsgBox("Ponga el epigrafe", MsgBoxStyle.Information, "Aviso")
            txtEpigrafe.Focus()
            Exit Sub
        End If
        If txtFechaAlta.Text = "" Then
            MsgBox("Ponga la fecha de alta", MsgBoxStyle.Information, "Aviso")
            txtFechaAlta.Focus()
            Exit Sub
        End If
        ' The first activity of a company is always made principal, whatever the checkbox showed.
        If frmEditarEmpresa.lvActividades.Items.Count = 0 Then
            chActividadPrincipal.Checked = True
        End If

        ' Column 6 is cleared on every row before saving, so at most the row written below keeps a
        ' principal mark.
        If chActividadPrincipal.Checked = True Then
            With frmEditarEmpresa
                For a As Integer = 0 To .lvActividades.Items.Count - 1
                    .lvActividades.Items(a).SubItems(6).Text = "false"
                Next
            End With
        End If

        ' lbAccion is set by whoever opens the form; any value other than "nueva" or "modificar"
        ' writes nothing, but the form is still disposed.
        Dim accion As String = lbAccion.Text
        Select Case accion
            Case "nueva"
                With frmEditarEmpresa.lvActividades
                    ' The count taken before adding is the new row's index; with 3 rows, the new
                    ' row is item 3.
                    Dim numItems% = .Items.Count
                    .Items.Add("")
                    .Items(numItems).SubItems.Add(txtEpigrafe.Text)
                    .Items(numItems).SubItems.Add(txtClave.Value)
                    .Items(numItems).SubItems.Add(txtActividad.Text)
                    .Items(numItems).SubItems.Add(txtSerieFact.Text)
                    .Items(numItems).SubItems.Add(txtTipoIva.Text)
                    ' A Boolean becomes "True" or "False" here, unlike the lowercase "false"
                    ' written by the clearing loop.
                    .Items(numItems).SubItems.Add(chActividadPrincipal.Checked)
                    .Items(numItems).SubItems.Add(txtFechaAlta.Text)
                    .Items(numItems).SubItems.Add(txtFechaBaja.Text)
                    .Items(numItems).SubItems.Add(lbRutaLogo.Text)
                    .Items(numItems).SubItems.Add(txtRegimen.Text)
                    .Items(numItems).SubItems.Add(txtCuentaIngresos.Text)
                    .Items(numItems).SubItems.Add(txtCuentaGastos.Text)
                    .Items(numItems).SubItems.Add(txtCnae.Text)

                    .Items(numItems).SubItems.Add(txtSerieAbonos.Text)
                    .Items(numItems).SubItems.Add(txtSeriePresupuesto.Text)
                    .Items(numItems).SubItems.Add(txtSerieAlbaran.Text)
                    .Items(numItems).SubItems.Add(udDigitosPresupuesto.Value)
                    .Items(numItems).SubItems.Add(udDigitosAlbaran.Value)
                    .Items(numItems).SubItems.Add(udDigitosFactura.Value)
                    .Items(numItems).SubItems.Add(udDigitosAbono.Value)

                    .Items(numItems).SubItems.Add(txtSerieProforma.Text)
                    .Items(numItems).SubItems.Add(udDigitosProforma.Value)
                    .Items(numItems).SubItems.Add(txtTipo.Text)
                End With
            Case "modificar"
                With frmEditarEmpresa.lvActividades
                    ' Only the first selected row is updated, so a row must be selected in the
                    ' company list when the action is "modificar".
                    .Items(.SelectedIndices(0)).SubItems(1).Text = txtEpigrafe.Text
                    .Items(.SelectedIndices(0)).SubItems(2).Text = txtClave.Value
                    .Items(.SelectedIndices(0)).SubItems(3).Text = txtActividad.Text
                    .Items(.SelectedIndices(0)).SubItems(4).Text = txtSerieFact.Text
                    .Items(.SelectedIndices(0)).SubItems(5).Text = txtTipoIva.Text
                    .Items(.SelectedIndices(0)).SubItems(6).Text = chActividadPrincipal.Checked
                    .Items(.SelectedIndices(0)).SubItems(7).Text = txtFechaAlta.Text
                    .Items(.SelectedIndices(0)).SubItems(8).Text = txtFechaBaja.Text
                    .Items(.SelectedIndices(0)).SubItems(9).Text = lbRutaLogo.Text
                    .Items(.SelectedIndices(0)).SubItems(10).Text = txtRegimen.Text
                    .Items(.SelectedIndices(0)).SubItems(11).Text = txtCuentaIngresos.Text
                    .Items(.SelectedIndices(0)).SubItems(12).Text = txtCuentaGastos.Text
                    .Items(.SelectedIndices(0)).SubItems(13).Text = txtCnae.Text

                    .Items(.SelectedIndices(0)).SubItems(14).Text = txtSerieAbonos.Text
                    .Items(.SelectedIndices(0)).SubItems(15).Text = txtSeriePresupuesto.Text
                    .Items(.SelectedIndices(0)).SubItems(16).Text = txtSerieAlbaran.Text
                    .Items(.SelectedIndices(0)).SubItems(17).Text = udDigitosPresupuesto.Value
                    .Items(.SelectedIndices(0)).SubItems(18).Text = udDigitosAlbaran.Value
                    .Items(.SelectedIndices(0)).SubItems(19).Text = udDigitosFactura.Value
                    .Items(.SelectedIndices(0)).SubItems(20).Text = udDigitosAbono.Value

                    .Items(.SelectedIndices(0)).SubItems(21).Text = txtSerieProforma.Text
                    .Items(.SelectedIndices(0)).SubItems(22).Text = udDigitosProforma.Value
                    .Items(.SelectedIndices(0)).SubItems(23).Text = txtTipo.Text
                End With
        End Select
        ' Disposing closes the form right after saving; nothing is returned to the caller except
        ' the list change.
        Me.Dispose()
    End Sub


    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        buscarActividad()
    End Sub

    Private Sub txtEpigrafe_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEpigrafe.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarActividad()
        End Select
    End Sub

    ''' <summary>
    ''' ShowDialog blocks until the listing closes; lbDestino is set first so the listing knows this
    ''' form is the one that opened it.
    ''' </summary>
    Sub buscarActividad()
        With frmListadoActividades
            .lbDestino.Text = "editarActividadEmpresa"
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Leaving the field passes its text and the current year to formatoCortoFecha; an empty field
    ''' stays empty.
    ''' </summary>
    Private Sub txtFechaAlta_LostFocus(sender As Object, e As EventArgs) Handles txtFechaAlta.LostFocus
        If txtFechaAlta.Text <> "" Then
            txtFechaAlta.Text = formatoCortoFecha(txtFechaAlta.Text, Date.Now.Year)
        End If
    End Sub

    Private Sub txtFechaBaja_LostFocus(sender As Object, e As EventArgs) Handles txtFechaBaja.LostFocus
        If txtFechaBaja.Text <> "" Then
            txtFechaBaja.Text = formatoCortoFecha(txtFechaBaja.Text, Date.Now.Year)
        End If
    End Sub

    Private Sub frmEditarActividadEmpresa_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub btnBuscarLogo_Click(sender As Object, e As EventArgs) Handles btnBuscarLogo.Click
        With ofdBuscarLogo
            ' The filter offers BMP, JPG and PNG as separate choices, with BMP shown first.
            .Filter = "Imagen BMP (*.bmp)|*.bmp|Imagen JPG (*.jpg)|*.jpg|Imagen PNG (*.png)|*.png"
            .Title = "Seleccionar logotipo de empresa"
            If .ShowDialog() = DialogResult.OK AndAlso .FileName <> "" Then
                Try
                    ' The path goes to lbRutaLogo only once the image loads. Image.FromFile keeps
                    ' the file locked while the image is in use, so the previous one is disposed.
                    Dim nuevaImagen As Image = Image.FromFile(.FileName)
                    Dim imagenAnterior As Image = pbLogo.Image
                    pbLogo.Image = nuevaImagen
                    If imagenAnterior IsNot Nothing Then imagenAnterior.Dispose()
                    lbRutaLogo.Text = .FileName
                Catch ex As Exception
                    ' On failure the previous image and path are kept unchanged.
                    MsgBox("La imagen seleccionada no es válida.", MsgBoxStyle.Information, "Aviso")
                End Try
            End If
        End With
    End Sub

    Private Sub pbLogo_DoubleClick(sender As Object, e As EventArgs) Handles pbLogo.DoubleClick
        ' Clearing first means the clipboard ends up empty when neither connection flag is set.
        Clipboard.Clear()
        ' Select Case True runs the first case whose flag is True, so the local connection wins
        ' when both flags are set.
        Select Case True
            Case PERMISO_CONEXION_LOCAL
                ' Reads the active company's record from the common server to get its rutaLocal.
                Dim empresa As DataRow = consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA, bdComunServer).Rows(0)
                Dim servidor$ = RWCONTROL("servidor")

                ' Builds a network path from the server name, rutaLocal and the company id; for id
                ' 5 it ends in "\archivo\emp_5\logo_atvX".
                Clipboard.SetText("\\" & servidor & empresa("rutaLocal") & "\archivo\emp_" & IDEMPRESAACTIVA & "\logo_atvX")
            Case PERMISO_CONEXION_REMOTA
                ' The remote form joins the webservice setting with fixed "emp_X" and "logo_atvX"
                ' segments and does not use the company id.
                Clipboard.SetText(RWCONTROL("webservice") & "/archivo/" & "emp_X/logo_atvX")
        End Select
    End Sub

    Private Sub frmEditarActividadEmpresa_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' gb1 is enabled only when permisos(1) converts to True.
        gb1.Enabled = CBool(permisos(1))
    End Sub
End Class
