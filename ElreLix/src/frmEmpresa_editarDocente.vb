''' <summary>
''' Fills and edits a person's identification, address and contact fields, using the shared database
''' on bdComunServer. The street-type and country combos are loaded from the vias and codigopaises
''' tables. When the CIF field loses focus, the CIF is normalised and checked against the
''' representatives of the company in lbIdEmpresa. If it is not a duplicate, matching data from the
''' datos table fills the form. Typing a postal code fills the town and province. Accepting reads
''' every field and builds a comma list from lvDocentes, then disposes the form.
''' </summary>
Public Class frmEmpresa_editarDocente

    ''' <summary>
    ''' Calls cargarDatos on frmObrero_editarEspecialidad before showing it modally, so its data is
    ''' loaded first.
    ''' </summary>
    Private Sub btnModificarDocente_Click(sender As Object, e As EventArgs) Handles btnModificarDocente.Click
        frmObrero_editarEspecialidad.cargarDatos()
        frmObrero_editarEspecialidad.ShowDialog()

    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub

    ''' <summary>
    ''' Reads every field into locals and builds the specialties string, then disposes the form,
    ''' which closes it and releases its controls.
    ''' </summary>
    Sub gravar()

        Dim xCif As String = txtCif.Text
        Dim xNombre As String = txtNombre.Text
        Dim xApellido1 As String = txtApellido1.Text
        Dim xApellido2 As String = txtApellido2.Text
        Dim xVia As String = txtVia.Text
        Dim xDireccion As String = txtDireccion.Text
        Dim xNumero As String = txtNumero.Text
        Dim xEsc As String = txtEsc.Text
        Dim xPiso As String = txtPiso.Text
        Dim xPuerta As String = txtPuerta.Text
        Dim xCP As String = txtCp.Text
        Dim xPoblacion As String = txtMunicipio.Text
        Dim xProvincia As String = txtProvincia.Text
        Dim xPais As String = txtpais.Text
        Dim xTelefono As String = txtTelefono.Text
        Dim xTelefono2 As String = txtTelefono2.Text
        Dim xFax As String = txtFax.Text
        Dim xEmail As String = txtEmail.Text

        Dim sEspecialidades As String = ""
        ' Joins the second column of each lvDocentes row with commas and no spaces. Rows holding
        ' "A" and "B" give "A,B", and with no rows the result stays "".
        For x As Integer = 0 To lvDocentes.Items.Count - 1
            If sEspecialidades <> "" Then sEspecialidades = sEspecialidades & ","
            sEspecialidades = sEspecialidades & lvDocentes.Items(x).SubItems(1).Text
        Next

        Me.Dispose()
    End Sub


    Sub cargarVias()

        ' The combo shows the vias rows. Its display member is the caption of column 1, taken from
        ' the result of a second query.
        txtVia.DataSource = (consultar("Select * FROM vias", bdComunServer))
        txtVia.DisplayMember = consultar("Select * FROM vias", bdComunServer).Columns(1).Caption.ToString


    End Sub

    Sub cargarPaises()

        txtpais.DataSource = (consultar("SELECT * FROM codigopaises", bdComunServer))
        txtpais.DisplayMember = consultar("SELECT * FROM codigopaises", bdComunServer).Columns(1).Caption.ToString

    End Sub

    ''' <summary>
    ''' Each text change refills the town and province from the postal code, and clearing the code
    ''' clears both.
    ''' </summary>
    Private Sub txtCp_TextChanged(sender As Object, e As EventArgs) Handles txtCp.TextChanged
        If txtCp.Text <> "" Then
            txtMunicipio.Text = Municipio(txtCp.Text)
            txtProvincia.Text = Provincia(txtCp.Text)
        Else
            txtMunicipio.Text = ""
            txtProvincia.Text = ""
        End If

    End Sub

    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        txtCif.Text = letraCif(txtCif.Text)

        ' The CIF lookup runs only while lbid shows no text.
        If lbid.Text = "" Then
            buscarDato()
        End If

    End Sub
    Sub buscarDato()

        ' The duplicate check applies only when lbIdEmpresa has text, and Val turns non-numeric
        ' text into 0. Single quotes in the CIF are doubled so the SQL literal stays intact.
        If lbIdEmpresa.Text <> "" Then
            Dim dt3 As DataTable = consultar("SELECT * FROM empresa_representantes WHERE idempresa=" & Val(lbIdEmpresa.Text) & " AND cif='" & txtCif.Text.Replace("'", "''") & "'", bdComunServer)


            If dt3.Rows.Count <> 0 Then
                ' On a duplicate, the CIF is cleared, focus returns to it, and the datos lookup is
                ' skipped.
                MsgBox("Ya existe un representante con este mismo CIF", MsgBoxStyle.Exclamation, "CIF duplicado")
                txtCif.Text = ""
                txtCif.Focus()
                Exit Sub
            End If
        End If


        Dim dt2 As DataTable = consultar("SELECT * FROM datos WHERE cif='" & txtCif.Text.Replace("'", "''") & "'", bdComunServer)


        ' Only the first matching row is used.
        If dt2.Rows.Count > 0 Then
            txtCif.Text = dt2.Rows(0)("cif").ToString()
            txtNombre.Text = dt2.Rows(0)("nombre").ToString()
            txtApellido1.Text = dt2.Rows(0)("apellido1").ToString()
            txtApellido2.Text = dt2.Rows(0)("apellido2").ToString()
            txtVia.Text = dt2.Rows(0)("via").ToString()
            txtDireccion.Text = dt2.Rows(0)("direccion").ToString()
            txtNumero.Text = dt2.Rows(0)("numero").ToString()
            txtEsc.Text = dt2.Rows(0)("escalera").ToString()
            txtPiso.Text = dt2.Rows(0)("piso").ToString()
            txtPuerta.Text = dt2.Rows(0)("puerta").ToString()
            ' Setting the postal code fires txtCp_TextChanged, which fills the town and province.
            ' The next two lines then replace those values with the stored ones.
            txtCp.Text = dt2.Rows(0)("codigopostal").ToString()
            txtMunicipio.Text = dt2.Rows(0)("poblacion").ToString()
            txtProvincia.Text = dt2.Rows(0)("provincia").ToString()
            txtpais.Text = dt2.Rows(0)("pais").ToString()
            txtCif.Text = dt2.Rows(0)("cif").ToString()
            txtTelefono.Text = dt2.Rows(0)("telefono").ToString()
            txtTelefono2.Text = dt2.Rows(0)("telefono2").ToString()
            txtFax.Text = dt2.Rows(0)("fax").ToString()
            txtEmail.Text = dt2.Rows(0)("email").ToString()

        End If
    End Sub
End Class
