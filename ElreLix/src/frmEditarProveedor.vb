''' <summary>
''' Edits or creates one supplier row in gast_proveedores: an empty lbid means a new row is
''' inserted, and a filled lbid is the id that is loaded and updated. Typing a CIF runs buscarDato,
''' which switches the layout between a person and an entity, rejects CIFs already used by a
''' supplier, and fills the fields from the shared datos table or, failing that, from
''' ConsultarEmpresaAsync. The payment method decides which panel shows: the instalment days or an
''' IBAN split into six 4-character boxes that are joined on save. Enter in many fields, or the
''' accept button, calls gravarProveedor, which validates, writes, passes the data to guardarDatos
''' and disposes the form.
''' </summary>
Public Class frmEditarProveedor
    ''' <summary>
    ''' Runs only for a non-empty CIF. The text is replaced by letraCif's result before
    ''' buscarDato(False) reads it, so the layout, duplicate check and lookups all use that result.
    ''' </summary>
    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus

        If txtCif.Text <> "" Then
            txtCif.Text = letraCif(txtCif.Text)
            buscarDato(False)
        End If
    End Sub

    ''' <summary>
    ''' Disposing here frees the controls when the user closes the window, the same way
    ''' gravarProveedor ends the form after saving.
    ''' </summary>
    Private Sub frmEditarProveedor_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Appends every "nombre" from the common vias table to txtVia's autocomplete list. Nothing
    ''' clears the list first, so each call adds to what is already there.
    ''' </summary>
    Sub cargarVias()
        Dim dtSql As DataTable
        Dim filaSql As Object

        dtSql = consultar("Select * FROM vias", bdComunServer)

        For Each filaSql In dtSql.Rows
            txtVia.AutoCompleteCustomSource.Add(filaSql("nombre"))
        Next
    End Sub

    ''' <summary>
    ''' Same pattern as cargarVias: appends every "pais" from codigopaises to txtPais's autocomplete
    ''' list.
    ''' </summary>
    Sub cargarPaises()
        Dim dtSql As DataTable
        Dim filaSql As Object

        dtSql = consultar("SELECT * FROM codigopaises", bdComunServer)

        For Each filaSql In dtSql.Rows
            txtPais.AutoCompleteCustomSource.Add(filaSql("pais"))
        Next
    End Sub
    ''' <summary>
    ''' Fires on every change, including values set by code. A non-empty postal code overwrites
    ''' municipality and province with the lookups and forces the country to ESPAÑA. Loaders
    ''' therefore set txtCp before those three fields so that their own values win.
    ''' </summary>
    Private Sub txtCp_TextChanged(sender As Object, e As EventArgs) Handles txtCp.TextChanged
        If txtCp.Text <> "" Then
            txtMunicipio.Text = Municipio(txtCp.Text)
            txtProvincia.Text = Provincia(txtCp.Text)
            txtPais.Text = "ESPAÑA"
        Else
            txtMunicipio.Text = ""
            txtProvincia.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Saving is shared with the Enter handlers, so all paths go through the same checks.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        gravarProveedor()
    End Sub

    ''' <summary>
    ''' The checks run in order and each failure exits before any write: CIF, then name, then the
    ''' IBAN boxes when the method is TRANSFERENCIA. After a write the form is always disposed, so
    ''' callers must read anything they need from it first.
    ''' </summary>
    Sub gravarProveedor()

        'Compruebo que este todo bien
        If txtCif.Text = "" Then
            MsgBox("Es necesario que ponga el C.I.F.", vbInformation, "Aviso")
            txtCif.Focus()
            Exit Sub
        End If

        'Compruebo que este todo bien
        If txtNombre.Text = "" Then
            MsgBox("Es necesario que ponga el Nombre", vbInformation, "Aviso")
            txtNombre.Focus()
            Exit Sub
        End If

        ' Only TRANSFERENCIA requires the IBAN. The check tests that each box is non-empty, not
        ' its length. Other methods clear the boxes in txtFormaPago_SelectedIndexChanged, so their
        ' iban is saved as an empty string.
        If txtFormaPago.Text = "TRANSFERENCIA" Then
            If txtCcc1.Text = "" Or txtCcc2.Text = "" Or txtCcc3.Text = "" Or txtCcc4.Text = "" Or txtCcc5.Text = "" Or txtCcc6.Text = "" Then
                MsgBox("Es necesario que ponga el Iban correctamente cuado la forma de pago es TRANSFERENCIA", vbInformation, "Aviso")
                Exit Sub
            End If
        End If

        ' The same list of columns is written in both branches; only lbid decides between INSERT
        ' and UPDATE.
        If lbid.Text = "" Then
            ' Name parts are trimmed and the other texts are not. The IBAN is the six boxes joined
            ' in order, for example "AAAA" … "FFFF" gives a 24-character string that
            ' cargarProveedor cuts back into 4-character pieces.
            execSql("INSERT INTO gast_proveedores (nombrecomercial, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, cif, telefono, telefono2, fax, email, formapago, numpagos, pago1, pago2, pago3, pago4, iban)VALUES ('" & sqlTexto(txtNombreComercial.Text.Trim) & "','" & sqlTexto(txtNombre.Text.Trim) & "', '" & sqlTexto(txtApellido1.Text.Trim) & "', '" & sqlTexto(txtApellido2.Text.Trim) & "',  '" & sqlTexto(txtVia.Text) & "', '" & sqlTexto(txtDireccion.Text) & "', '" & sqlTexto(txtNumero.Text) & "', '" & sqlTexto(txtEsc.Text) & "', '" & sqlTexto(txtPiso.Text) & "', '" & sqlTexto(txtPuerta.Text) & "', '" & sqlTexto(txtCp.Text) & "', '" & sqlTexto(txtMunicipio.Text) & "', '" & sqlTexto(txtProvincia.Text) & "', '" & sqlTexto(txtPais.Text) & "', '" & sqlTexto(txtCif.Text) & "', '" & sqlTexto(txtTelefono.Text) & "', '" & sqlTexto(txtTelefono2.Text) & "', '" & sqlTexto(txtFax.Text) & "','" & sqlTexto(txtEmail.Text) & "', '" & sqlTexto(txtFormaPago.Text) & "','" & txtPlazos.Value & "', '" & sqlTexto(txtPlazo1.Text) & "', '" & sqlTexto(txtPlazo2.Text) & "', '" & sqlTexto(txtPlazo3.Text) & "', '" & sqlTexto(txtPlazo4.Text) & "',  '" & sqlTexto(txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text) & "')", bdEmpresaServer)
        Else
            execSql("UPDATE gast_proveedores SET nombrecomercial='" & sqlTexto(txtNombreComercial.Text.Trim) & "', nombre='" & sqlTexto(txtNombre.Text.Trim) & "',  apellido1='" & sqlTexto(txtApellido1.Text.Trim) & "', apellido2='" & sqlTexto(txtApellido2.Text.Trim) & "', via='" & sqlTexto(txtVia.Text) & "', direccion='" & sqlTexto(txtDireccion.Text) & "', numero='" & sqlTexto(txtNumero.Text) & "', escalera='" & sqlTexto(txtEsc.Text) & "', piso='" & sqlTexto(txtPiso.Text) & "', puerta='" & sqlTexto(txtPuerta.Text) & "', codigopostal='" & sqlTexto(txtCp.Text) & "', poblacion='" & sqlTexto(txtMunicipio.Text) & "', provincia= '" & sqlTexto(txtProvincia.Text) & "', pais='" & sqlTexto(txtPais.Text) & "', cif='" & sqlTexto(txtCif.Text) & "', telefono='" & sqlTexto(txtTelefono.Text) & "',telefono2='" & sqlTexto(txtTelefono2.Text) & "', fax='" & sqlTexto(txtFax.Text) & "',  email='" & sqlTexto(txtEmail.Text) & "', formapago='" & sqlTexto(txtFormaPago.Text) & "', numpagos='" & txtPlazos.Value & "', pago1='" & sqlTexto(txtPlazo1.Text) & "', pago2='" & sqlTexto(txtPlazo2.Text) & "', pago3='" & sqlTexto(txtPlazo3.Text) & "', pago4='" & sqlTexto(txtPlazo4.Text) & "', iban= '" & sqlTexto(txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text) & "' WHERE id=" & lbid.Text & "", bdEmpresaServer)
        End If

        ' The shared data store gets the same person and address values, with an empty string
        ' between the CIF and the first phone.
        guardarDatos(txtNombre.Text, txtApellido1.Text, txtApellido2.Text, txtVia.Text, txtDireccion.Text, txtNumero.Text, txtEsc.Text, txtPiso.Text, txtPuerta.Text, txtCp.Text, txtMunicipio.Text, txtProvincia.Text, txtPais.Text, txtCif.Text, "", txtTelefono.Text, txtTelefono2.Text, txtFax.Text, txtEmail.Text)
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Loads the row whose id is in lbid; Rows(0) throws if no row matches. Columns assigned
    ''' directly to Text fail on DBNull, while pago1–pago4 go through ToString and iban is tested
    ''' for DBNull.
    ''' </summary>
    Sub cargarProveedor()

        Dim dtSql As DataTable
        Dim filaSql As DataRow

        dtSql = consultar("SELECT * FROM gast_proveedores WHERE id= " & lbid.Text & "", bdEmpresaServer)

        filaSql = dtSql.Rows(0)

        txtNombreComercial.Text = filaSql("nombrecomercial")
        txtNombre.Text = filaSql("nombre")
        txtApellido1.Text = filaSql("apellido1")
        txtApellido2.Text = filaSql("apellido2")
        txtVia.Text = filaSql("via")
        txtDireccion.Text = filaSql("direccion")
        txtNumero.Text = filaSql("numero")
        txtEsc.Text = filaSql("escalera")
        txtPiso.Text = filaSql("piso")
        txtPuerta.Text = filaSql("puerta")
        ' Setting txtCp runs txtCp_TextChanged, and the three lines below then overwrite
        ' municipality, province and country with the stored values.
        txtCp.Text = filaSql("codigopostal")
        txtMunicipio.Text = filaSql("poblacion")
        txtProvincia.Text = filaSql("provincia")
        txtPais.Text = filaSql("pais")
        txtCif.Text = filaSql("cif")
        txtTelefono.Text = filaSql("telefono")
        txtTelefono2.Text = filaSql("telefono2")
        txtFax.Text = filaSql("fax")
        txtEmail.Text = filaSql("email")
        ' If this changes the selection, txtFormaPago_SelectedIndexChanged clears the IBAN boxes
        ' and may reset txtPlazos. That is why numpagos, the pago fields and the IBAN pieces are
        ' set after it.
        txtFormaPago.Text = filaSql("formapago")
        ' txtPlazos_ValueChanged fills the visible day boxes with 30/60/90/120 defaults, and the
        ' stored pago values written next replace them.
        txtPlazos.Value = filaSql("numpagos")
        txtPlazo1.Text = filaSql("pago1").ToString
        txtPlazo2.Text = filaSql("pago2").ToString
        txtPlazo3.Text = filaSql("pago3").ToString
        txtPlazo4.Text = filaSql("pago4").ToString
        ' Mid$ returns a shorter or empty piece when the stored string is short. A 20-character
        ' value leaves txtCcc6 empty.
        If Not IsDBNull(filaSql("iban")) Then
            txtCcc1.Text = Mid$(filaSql("iban"), 1, 4)
            txtCcc2.Text = Mid$(filaSql("iban"), 5, 4)
            txtCcc3.Text = Mid$(filaSql("iban"), 9, 4)
            txtCcc4.Text = Mid$(filaSql("iban"), 13, 4)
            txtCcc5.Text = Mid$(filaSql("iban"), 17, 4)
            txtCcc6.Text = Mid$(filaSql("iban"), 21, 4)
            Dim dtSql2 As DataTable
            Dim filaSql2 As DataRow
            ' The bank name is looked up by the second group. If no bancos row matches, Rows(0)
            ' throws, and the Catch leaves txtNombreBanco as it was.
            Try
                dtSql2 = consultar("SELECT * FROM bancos WHERE codigo='" & sqlTexto(Trim$(txtCcc2.Text)) & "'", bdComunServer)
                filaSql2 = dtSql2.Rows(0)
                txtNombreBanco.Text = filaSql2("banco")
            Catch ex As Exception

            End Try


        End If

        ' Any TipoCif result other than "Persona fisica" is treated as an entity: one wide field
        ' labelled Denominación, with the surname fields hidden.
        If TipoCif(txtCif.Text) <> "Persona fisica" Then
            Me.Label2.Text = "Denominación:"
            Me.Label29.Visible = False
            Me.txtApellido1.Visible = False
            Me.Label28.Visible = False
            Me.txtApellido2.Visible = False
            Me.txtNombre.Width = 360
        Else
            Me.Label2.Text = "Nombre:"
            Me.Label29.Visible = True
            Me.txtApellido1.Visible = True
            Me.Label28.Visible = True
            Me.txtApellido2.Visible = True
            Me.txtNombre.Width = 122
        End If
    End Sub

    ''' <summary>
    ''' Builds the trade name only while it is still empty. Unlike the GotFocus version this is not
    ''' trimmed, so "ANA" with no surnames becomes "ANA" followed by two spaces.
    ''' </summary>
    Private Sub txtApellido2_LostFocus(sender As Object, e As EventArgs) Handles txtApellido2.LostFocus
        If txtNombreComercial.Text = "" Then
            txtNombreComercial.Text = txtNombre.Text & " " & txtApellido1.Text & " " & txtApellido2.Text
        End If
    End Sub

    ''' <summary>
    ''' Both panels are hidden first, then the chosen method shows at most one. Every listed method
    ''' clears the IBAN boxes. All except TRANSFERENCIA reset the instalments to 0. An unlisted text
    ''' leaves both panels hidden and clears nothing.
    ''' </summary>
    Private Sub txtFormaPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtFormaPago.SelectedIndexChanged
        pnPlazos.Visible = False
        pnIbam.Visible = False

        Select Case txtFormaPago.Text
            Case "EFECTIVO"
                txtPlazos.Value = 0
                txtCcc1.Text = ""
                txtCcc2.Text = ""
                txtCcc3.Text = ""
                txtCcc4.Text = ""
                txtCcc5.Text = ""
                txtCcc6.Text = ""
            Case "DOMICILIACION"
                txtPlazos.Value = 0
                pnPlazos.Visible = True
                txtCcc1.Text = ""
                txtCcc2.Text = ""
                txtCcc3.Text = ""
                txtCcc4.Text = ""
                txtCcc5.Text = ""
                txtCcc6.Text = ""
            Case "TRANSFERENCIA"
                pnIbam.Visible = True
                ' The IBAN panel is moved into the instalment panel's slot; the two never show
                ' together.
                pnIbam.Top = pnPlazos.Top
                ' Focus starts at the second box because the LostFocus handlers below rebuild
                ' txtCcc1 from the other five through ibanCcc.
                txtCcc2.Focus()
                txtCcc1.Text = ""
                txtCcc2.Text = ""
                txtCcc3.Text = ""
                txtCcc4.Text = ""
                txtCcc5.Text = ""
                txtCcc6.Text = ""
            Case "PAGARE"
                txtPlazos.Value = 0
                pnPlazos.Visible = True
                txtCcc1.Text = ""
                txtCcc2.Text = ""
                txtCcc3.Text = ""
                txtCcc4.Text = ""
                txtCcc5.Text = ""
                txtCcc6.Text = ""
            Case "CHEQUE"
                txtPlazos.Value = 0
                txtCcc1.Text = ""
                txtCcc2.Text = ""
                txtCcc3.Text = ""
                txtCcc4.Text = ""
                txtCcc5.Text = ""
                txtCcc6.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Every change hides and empties all four day boxes, then shows the first N with 30-day steps.
    ''' For example, 3 gives 30, 60 and 90. A value of 0, or anything outside 1–4, leaves them all
    ''' hidden and empty.
    ''' </summary>
    Private Sub txtPlazos_ValueChanged(sender As Object, e As EventArgs) Handles txtPlazos.ValueChanged
        txtPlazo1.Visible = False
        txtPlazo2.Visible = False
        txtPlazo3.Visible = False
        txtPlazo4.Visible = False

        txtPlazo1.Text = ""
        txtPlazo2.Text = ""
        txtPlazo3.Text = ""
        txtPlazo4.Text = ""

        Select Case txtPlazos.Value
            Case 1
                txtPlazo1.Visible = True
                txtPlazo1.Text = "30"
            Case 2
                txtPlazo1.Visible = True
                txtPlazo1.Text = "30"
                txtPlazo2.Visible = True
                txtPlazo2.Text = "60"
            Case 3
                txtPlazo1.Visible = True
                txtPlazo1.Text = "30"
                txtPlazo2.Visible = True
                txtPlazo2.Text = "60"
                txtPlazo3.Visible = True
                txtPlazo3.Text = "90"
            Case 4
                txtPlazo1.Visible = True
                txtPlazo1.Text = "30"
                txtPlazo2.Visible = True
                txtPlazo2.Text = "60"
                txtPlazo3.Visible = True
                txtPlazo3.Text = "90"
                txtPlazo4.Visible = True
                txtPlazo4.Text = "120"
        End Select
    End Sub

    ''' <summary>
    ''' Recomputes the first group from the rest, then looks up the bank by this group. The name is
    ''' cleared first, so an unknown code leaves it blank.
    ''' </summary>
    Private Sub txtCcc2_LostFocus(sender As Object, e As EventArgs) Handles txtCcc2.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)

        txtNombreBanco.Text = ""
        Dim dtSql2 As DataTable
        Dim filaSql2 As DataRow
        Try
            dtSql2 = consultar("SELECT * FROM bancos WHERE codigo='" & sqlTexto(Trim$(txtCcc2.Text)) & "'", bdComunServer)
            filaSql2 = dtSql2.Rows(0)
            txtNombreBanco.Text = filaSql2("banco")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each group's LostFocus recomputes txtCcc1, so it follows the latest digits in any box.
    ''' </summary>
    Private Sub txtCcc3_LostFocus(sender As Object, e As EventArgs) Handles txtCcc3.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    Private Sub txtCcc4_LostFocus(sender As Object, e As EventArgs) Handles txtCcc4.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    Private Sub txtCcc5_LostFocus(sender As Object, e As EventArgs) Handles txtCcc5.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    ''' <summary>
    ''' The last box hands focus to the accept button once it holds 4 characters, ending the chain
    ''' started in txtCcc1_KeyUp.
    ''' </summary>
    Private Sub txtCcc6_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc6.KeyUp
        If Len(txtCcc6.Text) = 4 Then btnAceptar.Focus()

    End Sub
    Private Sub txtCcc6_LostFocus(sender As Object, e As EventArgs) Handles txtCcc6.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    ''' <summary>
    ''' Auto-advance: 4 characters in a box move focus to the next box.
    ''' </summary>
    Private Sub txtCcc1_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc1.KeyUp
        If Len(txtCcc1.Text) = 4 Then txtCcc2.Focus()
    End Sub

    Private Sub txtCcc2_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc2.KeyUp
        If Len(txtCcc2.Text) = 4 Then txtCcc3.Focus()

    End Sub

    Private Sub txtCcc3_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc3.KeyUp
        If Len(txtCcc3.Text) = 4 Then txtCcc4.Focus()
    End Sub

    Private Sub txtCcc4_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc4.KeyUp
        If Len(txtCcc4.Text) = 4 Then txtCcc5.Focus()
    End Sub

    Private Sub txtCcc5_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc5.KeyUp
        If Len(txtCcc5.Text) = 4 Then txtCcc6.Focus()
    End Sub

    ''' <summary>
    ''' Same default as txtApellido2_LostFocus, but trimmed, so missing surnames leave no trailing
    ''' spaces.
    ''' </summary>
    Private Sub txtNombreComercial_GotFocus(sender As Object, e As EventArgs) Handles txtNombreComercial.GotFocus
        If txtNombreComercial.Text = "" Then
            txtNombreComercial.Text = (txtNombre.Text & " " & txtApellido1.Text & " " & txtApellido2.Text).Trim
        End If

    End Sub

    ''' <summary>
    ''' Enter saves, and the apostrophe key is swallowed in this field. SendKeys.Send("") sends no
    ''' keys.
    ''' </summary>
    Private Sub txtNombreComercial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNombreComercial.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            gravarProveedor()
            ' gravarProveedor may already have disposed the form by the time Handled is set.
            e.Handled = True
        End If

        If e.KeyChar = "'" Then
            e.Handled = True
            SendKeys.Send("")
        End If
    End Sub

    ''' <summary>
    ''' The rest of these KeyPress handlers repeat the Enter-to-save pattern without blocking
    ''' apostrophes; sqlTexto doubles those when writing.
    ''' </summary>
    Private Sub txtCif_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCif.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            gravarProveedor()
            e.Handled = True
        End If
    End Sub

    Private Sub txtNombre_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNombre.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            gravarProveedor()
            e.Handled = True
        End If
        If e.KeyChar = "'" Then
            e.Handled = True
            SendKeys.Send("")
        End If
    End Sub

    Private Sub txtApellido1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtApellido1.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            gravarProveedor()
            e.Handled = True
        End If
    End Sub

    Private Sub txtApellido2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtApellido2.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            gravarProveedor()
            e.Handled = True
        End If
    End Sub

    Private Sub txtDireccion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDireccion.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            gravarProveedor()
            e.Handled = True
        End If
    End Sub

    Private Sub txtNumero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            gravarProveedor()
            e.Handled = True
        End If
    End Sub

    Private Sub txtEsc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEsc.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            gravarProveedor()
            e.Handled = True
        End If
    End Sub

    Private Sub txtPiso_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPiso.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            gravarProveedor()
            e.Handled = True
        End If
    End Sub

    Private Sub txtPuerta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPuerta.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            gravarProveedor()
            e.Handled = True
        End If
    End Sub

    Private Sub txtCp_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCp.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            gravarProveedor()
            e.Handled = True
        End If
    End Sub

    Private Sub txtMunicipio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMunicipio.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            gravarProveedor()
            e.Handled = True
        End If
    End Sub

    Private Sub txtProvincia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtProvincia.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            gravarProveedor()
            e.Handled = True
        End If
    End Sub

    Private Sub txtTelefono_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTelefono.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            gravarProveedor()
            e.Handled = True
        End If
    End Sub

    Private Sub txtTelefono2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTelefono2.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            gravarProveedor()
            e.Handled = True
        End If
    End Sub

    Private Sub txtFax_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFax.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            gravarProveedor()
            e.Handled = True
        End If
    End Sub

    Private Sub txtEmail_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEmail.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            gravarProveedor()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Country and street type react to Enter in KeyDown instead of KeyPress, but they save the
    ''' same way.
    ''' </summary>
    Private Sub txtPais_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPais.KeyDown
        If e.KeyCode = Keys.Enter Then
            gravarProveedor()
            e.Handled = True
        End If
    End Sub

    Private Sub txtVia_KeyDown(sender As Object, e As KeyEventArgs) Handles txtVia.KeyDown
        If e.KeyCode = Keys.Enter Then
            gravarProveedor()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the list modally, tagged with this form as the destination. If lbid holds an id
    ''' afterwards, buscarDato runs with actualizar True, which skips the duplicate-CIF warning and
    ''' refills from datos.
    ''' </summary>
    Private Sub btnBuscarDato_Click(sender As Object, e As EventArgs) Handles btnBuscarDato.Click
        Dim actualizar As Boolean = False
        With frmListadoDatos
            .lbDestino.Text = "editarproveedor"
            .ShowDialog()

            If lbid.Text <> "" Then actualizar = True
            buscarDato(actualizar)
            txtNombreComercial.Focus()
        End With

    End Sub

    ''' <summary>
    ''' A bad format only warns and refocuses; gravarProveedor does not check the email.
    ''' </summary>
    Private Sub txtEmail_LostFocus(sender As Object, e As EventArgs) Handles txtEmail.LostFocus
        ' Solo valida si el campo no está vacío
        If Not String.IsNullOrWhiteSpace(txtEmail.Text) Then
            If Not EsEmailValido(txtEmail.Text) Then
                MsgBox("El email no está bien formado.", vbInformation, "Aviso")
                txtEmail.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' F4 opens the postal code picker modally, tagged with this form as the destination.
    ''' </summary>
    Private Sub txtCp_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCp.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                With frmCodigosPostales
                    .lbDestino.Text = "editarProveedor"
                    .ShowDialog()
                End With
        End Select

    End Sub

    ''' <summary>
    ''' Nothing runs per keystroke; the CIF lookups wait for LostFocus or the search button.
    ''' </summary>
    Private Sub txtCif_TextChanged(sender As Object, e As EventArgs) Handles txtCif.TextChanged

    End Sub

    ''' <summary>
    ''' As an Async Sub it returns to its caller at the first Await, so the API fill can land after
    ''' LostFocus has finished. Order of steps: layout by CIF type, an early exit when editing, the
    ''' duplicate check, the datos table, then the API.
    ''' </summary>
    Private Async Sub buscarDato(ByVal actualizar As Boolean)
        If txtCif.Text <> "" Then
            ' Determinar tipo de CIF antes de hacer la consulta
            If TipoCif(txtCif.Text) <> "Persona fisica" Then
                Me.Label2.Text = "Denominación:"
                Me.Label29.Visible = False
                Me.txtApellido1.Visible = False
                Me.Label28.Visible = False
                Me.txtApellido2.Visible = False
                Me.txtNombre.Width = 360
                txtPais.Text = nacionalidadCif(txtCif.Text)
            Else
                Me.Label2.Text = "Nombre:"
                Me.Label29.Visible = True
                Me.txtApellido1.Visible = True
                Me.Label28.Visible = True
                Me.txtApellido2.Visible = True
                Me.txtNombre.Width = 131
                txtPais.Text = "ESPAÑA"
            End If
        End If

        ' actualizar False with an id present means an existing supplier is being edited, so no
        ' lookup may overwrite its fields.
        If lbid.Text <> "" AndAlso actualizar = False Then
            ' Editar existente, no buscar duplicados
            Exit Sub
        Else
            Dim dtSql As DataTable = consultar("SELECT * FROM gast_proveedores WHERE cif='" & sqlTexto(txtCif.Text) & "'", bdEmpresaServer)
            ' The duplicate check applies only when actualizar is False. The CIF is cleared and
            ' refocused so it cannot be saved as entered.
            If dtSql.Rows.Count > 0 AndAlso actualizar = False Then
                MsgBox("Ya existe un proveedor con este mismo CIF", MsgBoxStyle.Exclamation, "CIF duplicado")
                txtCif.Text = ""
                txtCif.Focus()
                Exit Sub
            End If

            ' The shared datos table is tried before the API. A match fills the fields and exits,
            ' so the API is not called. Surnames are kept when the stored ones are DBNull.
            Dim dtDatos As DataTable = consultar("SELECT * FROM datos WHERE cif='" & sqlTexto(txtCif.Text) & "'", bdComunServer)
            If dtDatos.Rows.Count > 0 Then
                Dim row As DataRow = dtDatos.Rows(0)
                txtNombre.Text = row("nombre").ToString
                If Not IsDBNull(row("apellido1")) Then txtApellido1.Text = row("apellido1").ToString
                If Not IsDBNull(row("apellido2")) Then txtApellido2.Text = row("apellido2").ToString
                txtVia.Text = row("via").ToString
                txtDireccion.Text = row("direccion").ToString
                txtNumero.Text = row("numero").ToString
                txtEsc.Text = row("escalera").ToString
                txtPiso.Text = row("piso").ToString
                txtPuerta.Text = row("puerta").ToString
                txtCp.Text = row("codigopostal").ToString
                txtMunicipio.Text = row("poblacion").ToString
                txtProvincia.Text = row("provincia").ToString
                txtPais.Text = row("pais").ToString
                txtCif.Text = row("cif").ToString
                txtTelefono.Text = row("telefono").ToString
                txtTelefono2.Text = row("telefono2").ToString
                txtFax.Text = row("fax").ToString
                txtEmail.Text = row("email").ToString
                Exit Sub
            End If
        End If

        Try
            Cursor = Cursors.WaitCursor
            ' Await resumes on the UI thread, so the text boxes are set directly. A Nothing result
            ' leaves the fields untouched. Exceptions are caught and the cursor is restored in
            ' Finally.
            Dim datos As EmpresaApiResponse = Await ConsultarEmpresaAsync(txtCif.Text.Trim)
            If datos IsNot Nothing Then
                With datos
                    ' Appending "" turns a Nothing member into an empty string.
                    txtNombre.Text = .nombre & ""
                    txtVia.Text = .via & ""
                    txtDireccion.Text = .direccion & ""
                    txtNumero.Text = .numero & ""
                    txtEsc.Text = .escalera & ""
                    txtPiso.Text = .piso & ""
                    txtPuerta.Text = .puerta & ""
                    txtCp.Text = .codigoPostal & ""
                    txtMunicipio.Text = .municipio & ""
                    txtProvincia.Text = .provincia & ""
                    ' Setting txtCp above can already have set ESPAÑA through txtCp_TextChanged,
                    ' so this only fills a country that is still blank.
                    If String.IsNullOrWhiteSpace(txtPais.Text) Then txtPais.Text = "ESPAÑA"
                    ' Spaces are removed, for example "912 345 678" becomes "912345678".
                    txtTelefono.Text = (.telefono & "").Replace(" ", "")
                    ' The API result carries only one phone, so the second phone, fax and email
                    ' are cleared rather than left from a previous lookup.
                    txtTelefono2.Text = ""
                    txtFax.Text = ""
                    txtEmail.Text = ""
                End With
            End If
        Catch ex As Exception
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Nothing becomes "". Backslashes and apostrophes are doubled for the quoted SQL literals, for
    ''' example D'Arc\x becomes D''Arc\\x.
    ''' </summary>
    Private Function sqlTexto(ByVal valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function
End Class
