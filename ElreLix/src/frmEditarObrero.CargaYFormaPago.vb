' Loads one worker record into the edit form and keeps the payment-method and bank-account fields
' consistent while the user edits. cargarObrero reads the row whose id is in lbid from the company
' database and fills the text boxes. It splits the stored IBAN into six four-character boxes,
' looks up the bank name in the common database, and fills the specialities list and, when time
' recording is on, the schedule list through cargarJornadasTrabajador. The payment-method and
' instalment handlers show or hide panels and reset dependent fields. The account-box handlers
' move focus forward and recompute the first box from the other five, Enter in most fields calls
' gravarObrero, and several LostFocus handlers normalise dates and amounts.
Imports ElreLix.modFunciones_comunes
Partial Public Class frmEditarObrero
    Inherits Form


    Public Sub cargarObrero()
        ' The user table lives in the common schema whose name starts with USUARIOSERVIDOR, and
        ' the LEFT JOIN keeps workers with no linked user, leaving usuario null for them. Rows(0)
        ' throws when no row matches, so lbid must already hold an existing worker id.
        Dim dr = consultar("SELECT o.*, u.nombre usuario" & vbCrLf &
                           "FROM rrhh_obreros o" & vbCrLf &
                           "LEFT JOIN " & USUARIOSERVIDOR & "_god_comun.usuarios u ON o.idusuario=u.id" & vbTab & vbCrLf &
                           "WHERE o.id= " & lbid.Text & "", bdEmpresaServer).Rows(0)

        ' CStr throws on DBNull, so these columns are expected to be non-null; only the three date
        ' columns below are checked for DBNull first.
        txtNombre.Text = CStr(dr("nombre"))
        txtApellido1.Text = CStr(dr("apellido1"))
        txtApellido2.Text = CStr(dr("apellido2"))
        txtVia.Text = CStr(dr("via"))
        txtDireccion.Text = CStr(dr("direccion"))
        txtNumero.Text = CStr(dr("numero"))
        txtEsc.Text = CStr(dr("escalera"))
        txtPiso.Text = CStr(dr("piso"))
        txtPuerta.Text = CStr(dr("puerta"))
        txtCp.Text = CStr(dr("codigopostal"))
        txtMunicipio.Text = CStr(dr("poblacion"))
        txtProvincia.Text = CStr(dr("provincia"))
        txtPais.Text = CStr(dr("pais"))
        txtCif.Text = CStr(dr("cif"))
        txtNss.Text = CStr(dr("NSS"))
        txtTelefono.Text = CStr(dr("telefono"))
        txtTelefono2.Text = CStr(dr("telefono2"))
        txtFax.Text = CStr(dr("fax"))
        txtEmail.Text = CStr(dr("email"))
        txtFormaPago.Text = CStr(dr("formapago"))
        ' Assigning Value raises txtPlazos_ValueChanged, which shows and prefills the instalment
        ' boxes. If assigning txtFormaPago.Text above selects a list item and raises its
        ' SelectedIndexChanged handler, that handler zeroes txtPlazos and clears the account
        ' boxes. Because numpagos and iban are assigned after it, their stored values survive.
        txtPlazos.Value = CDec(dr("numpagos"))
        lbIdUsuario.Text = CStr(dr("idusuario"))
        If Not IsDBNull(dr("fechanacimiento")) Then
            txtNacimiento.Text = CStr((dr("fechanacimiento")))
        End If

        If Not IsDBNull(dr("fechaContrato")) Then
            txtFechaInicioContrato.Text = CStr((dr("fechaContrato")))
        End If

        If Not IsDBNull(dr("fechaFinContrato")) Then
            txtFechaFinContrato.Text = CStr((dr("fechaFinContrato")))
        End If


        ' An idusuario of 0 means no user is linked, so the checkbox and the user name are set
        ' only for nonzero ids.
        If dr("idusuario") <> 0 Then
            chUsuario.Checked = True
            lbPermisosUsuario.Text = dr("usuario")
        End If
        ' Mid is 1-based and returns a shorter or empty string past the end. A 24-character IBAN
        ' fills the boxes with characters 1–4, 5–8, 9–12, 13–16, 17–20 and 21–24, while a shorter
        ' value leaves the trailing boxes short or empty.
        txtCcc1.Text = Mid(dr("iban"), 1, 4)
        txtCcc2.Text = Mid(dr("iban"), 5, 4)
        txtCcc3.Text = Mid(dr("iban"), 9, 4)
        txtCcc4.Text = Mid(dr("iban"), 13, 4)
        txtCcc5.Text = Mid(dr("iban"), 17, 4)
        txtCcc6.Text = Mid(dr("iban"), 21, 4)
        ' The bank code is the second box, IBAN characters 5–8, with backslashes and quotes
        ' doubled inside the SQL literal. Any failure, including no matching bank (Rows(0)
        ' throws), is swallowed and leaves the bank name unchanged.
        Try
            txtNombreBanco.Text = consultar("SELECT * FROM bancos WHERE codigo='" & Replace(Replace(Trim(txtCcc2.Text), "\", "\\"), "'", "''") & "'", bdComunServer).Rows(0).Item("banco")
        Catch ex As Exception

        End Try


        ' Zero amounts are not written, so those boxes keep their current text instead of showing
        ' a formatted zero.
        If dr("costeMes") <> 0 Then
            txtCosteMensual.Text = FormatNumber(dr("costeMes"))
        End If

        If dr("costeServicio") <> 0 Then
            txtCosteServicio.Text = FormatNumber(dr("costeServicio"))
        End If

        If dr("precioServicio") <> 0 Then
            txtPrecioServicio.Text = FormatNumber(dr("precioServicio"))
        End If

        chRegistroJornada.Checked = dr("registroJornada")
        ' The column is read only when the query returned it, and a null value leaves the checkbox
        ' as it was.
        If dr.Table.Columns.Contains("verNominasApp") Then
            If Not IsDBNull(dr("verNominasApp")) Then
                chVerNominasApp.Checked = dr("verNominasApp")
            End If
        End If
        ' The schedule list is filled only for workers with time recording on.
        If chRegistroJornada.Checked Then
            cargarJornadasTrabajador()
        End If
        txtCoordenadas.Text = dr("coordenadas")


        ' Specialities come from the common schema through the link table and are ordered by
        ' description.
        Dim t = consultar("SELECT " & USUARIOSERVIDOR & "_god_comun.especializades . * " &
                          "FROM rrhh_obreros_especializadades " &
                          "JOIN " & USUARIOSERVIDOR & "_god_comun.especializades ON rrhh_obreros_especializadades.idEspecialidad = " & USUARIOSERVIDOR & "_god_comun.especializades.id " &
                          "WHERE rrhh_obreros_especializadades.idobrero =" & lbid.Text & " ORDER BY " & USUARIOSERVIDOR & "_god_comun.especializades.descripcion", bdEmpresaServer)

        ' Items(i) addresses the item just added only while the list was empty on entry, which is
        ' why btnModificarEspecialidad clears it.
        For i = 0 To t.Rows.Count - 1 Step 1
            With lvEspecialidades
                .Items.Add(t.Rows(i).Item("id"))
                .Items(i).SubItems.Add(t.Rows(i).Item("descripcion"))
            End With
        Next
    End Sub

    ''' <summary>
    ''' Fills lvJornadas from the worker's schedule rows, again indexing Items(i) on the assumption
    ''' that the list starts empty. With no rows it calls cargarDiasNuevaJornada instead.
    ''' </summary>
    Private Sub cargarJornadasTrabajador()
        Dim dt = consultar("SELECT * FROM rrhh_obreros_jornadas WHERE idobrero=" & lbid.Text & "", bdEmpresaServer)
        If dt.Rows.Count > 0 Then
            For i = 0 To dt.Rows.Count - 1 Step 1
                With lvJornadas
                    .Items.Add(dt.Rows(i).Item("dia"))
                    .Items(i).SubItems.Add(dt.Rows(i).Item("jornada1"))
                    .Items(i).SubItems.Add(dt.Rows(i).Item("jornada2"))
                    .Items(i).SubItems.Add(dt.Rows(i).Item("jornada3"))
                    ' For horas = 7.5, the row gets DecimalAHora(7.5) followed by " horas", plus
                    ' FormatNumber(7.5) with two decimals in the current culture. Zero or negative
                    ' hours get an empty text and the literal "0,00", which is written with a
                    ' comma separator whatever the culture.
                    Dim horas As Decimal = dt.Rows(i).Item("horas")
                    If horas > 0 Then
                        .Items(i).SubItems.Add(DecimalAHora(horas) & " horas")
                        .Items(i).SubItems.Add(FormatNumber(horas))
                    Else
                        .Items(i).SubItems.Add("")
                        .Items(i).SubItems.Add("0,00")
                    End If

                End With
            Next
        Else
            cargarDiasNuevaJornada()
        End If
    End Sub

    ''' <summary>
    ''' Both panels are hidden first, and each case shows at most one of them. All four listed
    ''' methods zero txtPlazos and clear the six account boxes, while any other text hides both
    ''' panels and keeps the field values. For TRANSFERENCIA the IBAN panel is moved to the
    ''' instalment panel's Top, so it takes the same slot.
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
            Case "TRANSFERENCIA"
                txtPlazos.Value = 0
                pnIbam.Visible = True
                pnIbam.Top = pnPlazos.Top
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
    ''' All four boxes are hidden and emptied before the Select, so lowering the count removes stale
    ''' boxes. A value from 1 to 4 shows that many boxes prefilled with 30, 60, 90 and 120 in order;
    ''' for example, 3 gives 30, 60 and 90. Any other value leaves all four boxes hidden and empty.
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
    ''' Leaving any of boxes 2–6 recomputes box 1 by passing its current text and the concatenation
    ''' of boxes 2–6 (up to 20 characters) to ibanCcc. Box 2 also refreshes the bank name. The name
    ''' is cleared first, so a failed lookup leaves it empty, unlike in cargarObrero.
    ''' </summary>
    Private Sub txtCcc2_LostFocus(sender As Object, e As EventArgs) Handles txtCcc2.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
        txtNombreBanco.Text = ""
        Try
            txtNombreBanco.Text = consultar("SELECT * FROM bancos WHERE codigo='" & Replace(Replace(Trim(txtCcc2.Text), "\", "\\"), "'", "''") & "'", bdComunServer).Rows(0).Item("banco")
        Catch ex As Exception

        End Try
    End Sub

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
    ''' Each account box moves focus on once its text is exactly 4 characters long: box 1 to box 2
    ''' and so on, and box 6 to btnAceptar. Moving focus off boxes 2–6 also triggers their LostFocus
    ''' recalculation.
    ''' </summary>
    Private Sub txtCcc6_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc6.KeyUp
        If Len(txtCcc6.Text) = 4 Then btnAceptar.Focus()
    End Sub

    Private Sub txtCcc6_LostFocus(sender As Object, e As EventArgs) Handles txtCcc6.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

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
    ''' One handler serves the CIF box and the three date boxes. Enter (Chr(13)) saves through
    ''' gravarObrero, and Handled stops the key from being processed further.
    ''' </summary>
    Private Sub txtCif_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCif.KeyPress, txtNacimiento.KeyPress, txtFechaInicioContrato.KeyPress, txtFechaFinContrato.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarObrero()
            e.Handled = True
        End If
    End Sub

    Private Sub txtNss_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNss.KeyPress
        ' Any character other than a digit, a colon or backspace is replaced with Chr(0), so the
        ' text box inserts nothing for it.
        If InStr(1, "0123456789:" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
        If e.KeyChar = Chr(13) Then
            gravarObrero()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The per-field handlers from here to txtVia repeat the same Enter-saves pattern for one box
    ''' each.
    ''' </summary>
    Private Sub txtNombre_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNombre.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarObrero()
            e.Handled = True
        End If
    End Sub

    Private Sub txtApellido1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtApellido1.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarObrero()
            e.Handled = True
        End If
    End Sub

    Private Sub txtApellido2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtApellido2.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarObrero()
            e.Handled = True
        End If
    End Sub

    Private Sub txtDireccion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDireccion.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarObrero()
            e.Handled = True
        End If
    End Sub

    Private Sub txtNumero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarObrero()
            e.Handled = True
        End If
    End Sub

    Private Sub txtEsc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEsc.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarObrero()
            e.Handled = True
        End If
    End Sub

    Private Sub txtPiso_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPiso.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarObrero()
            e.Handled = True
        End If
    End Sub

    Private Sub txtPuerta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPuerta.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarObrero()
            e.Handled = True
        End If
    End Sub

    Private Sub txtCp_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCp.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarObrero()
            e.Handled = True
        End If
    End Sub

    Private Sub txtMunicipio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMunicipio.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarObrero()
            e.Handled = True
        End If
    End Sub

    Private Sub txtProvincia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtProvincia.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarObrero()
            e.Handled = True
        End If
    End Sub

    Private Sub txtPais_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPais.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarObrero()
            e.Handled = True
        End If
    End Sub

    Private Sub txtTelefono_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTelefono.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarObrero()
            e.Handled = True
        End If
    End Sub

    Private Sub txtTelefono2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTelefono2.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarObrero()
            e.Handled = True
        End If
    End Sub

    Private Sub txtFax_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFax.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarObrero()
            e.Handled = True
        End If
    End Sub

    Private Sub txtEmail_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEmail.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarObrero()
            e.Handled = True
        End If
    End Sub

    Private Sub txtVia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtVia.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarObrero()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The listing form is shown modally and tagged with "editarobrero" in lbDestino. buscarDato
    ''' runs only after that dialog closes.
    ''' </summary>
    Private Sub btnBuscarDato_Click(sender As Object, e As EventArgs) Handles btnBuscarDato.Click
        With frmListadoDatos
            .lbDestino.Text = "editarobrero"
            .ShowDialog()
        End With
        buscarDato()
    End Sub

    ''' <summary>
    ''' The checks run in order: Enter saves, a typed "." is swallowed and replaced by a "," sent
    ''' through SendKeys, and any remaining character outside digits, ".", ",", "-" and backspace
    ''' becomes Chr(0).
    ''' </summary>
    Private Sub txtPrecioServicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPrecioServicio.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarObrero()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub

    ''' <summary>
    ''' The list is emptied before the dialog runs, and the dialog's cargarDatos is called before
    ''' ShowDialog so its data is ready when it appears.
    ''' </summary>
    Private Sub btnModificarEspecialidad_Click(sender As Object, e As EventArgs) Handles btnModificarEspecialidad.Click
        lvEspecialidades.Items.Clear()
        With frmObrero_editarEspecialidad
            .cargarDatos()
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' The specialities tab is always removed and then added back only when
    ''' RWEMPRESA("modAcademia") is True. When it is added back, it becomes the last tab.
    ''' </summary>
    Private Sub frmEditarObrero_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        tbObrero.TabPages.Remove(tpEspecialidades)
        If RWEMPRESA("modAcademia") = True Then
            tbObrero.TabPages.Add(tpEspecialidades)
        End If
    End Sub

    ''' <summary>
    ''' The three date boxes are normalised through formatoCortoFecha, with the current year passed
    ''' as the second argument.
    ''' </summary>
    Private Sub txtNacimiento_LostFocus(sender As Object, e As EventArgs) Handles txtNacimiento.LostFocus
        txtNacimiento.Text = formatoCortoFecha(txtNacimiento.Text, Date.Now.Year)
    End Sub

    Private Sub txtFechaInicioContrato_LostFocus(sender As Object, e As EventArgs) Handles txtFechaInicioContrato.LostFocus
        txtFechaInicioContrato.Text = formatoCortoFecha(txtFechaInicioContrato.Text, Date.Now.Year)
    End Sub

    Private Sub txtFechaFinContrato_LostFocus(sender As Object, e As EventArgs) Handles txtFechaFinContrato.LostFocus
        txtFechaFinContrato.Text = formatoCortoFecha(txtFechaFinContrato.Text, Date.Now.Year)
    End Sub

    ''' <summary>
    ''' Only non-empty text is reformatted. FormatNumber throws on text it cannot convert to a
    ''' number.
    ''' </summary>
    Private Sub txtPrecioServicio_LostFocus(sender As Object, e As EventArgs) Handles txtPrecioServicio.LostFocus
        If txtPrecioServicio.Text <> "" Then txtPrecioServicio.Text = FormatNumber(txtPrecioServicio.Text)
    End Sub

    Private Sub txtCosteServicio_LostFocus(sender As Object, e As EventArgs) Handles txtCosteServicio.LostFocus, txtCosteMensual.LostFocus
        ' Shared by the monthly-cost and service-cost boxes, so the box being edited is taken from
        ' sender.
        Dim tb As TextBox = sender
        If tb.Text <> "" Then tb.Text = FormatNumber(tb.Text)
    End Sub

    Private Sub btnRegistroJornada_Click(sender As Object, e As EventArgs) Handles btnRegistroJornada.Click
        With frmRegistroJornadaObrero
            ' Opens on the previous month's name in the current culture, proper-cased, with that
            ' month's year.
            .txtMes.Text = StrConv(Format(Date.Now.AddMonths(-1), "MMMM"), VbStrConv.ProperCase)
            ' The year uses the same one-month offset as the month name, so running this in
            ' January selects December of the previous year.
            .udEjercicio.Value = Date.Now.AddMonths(-1).Year
            .lbIdObrero.Text = lbid.Text
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' This method has no Handles clause, so it runs only if it is attached to a text box at run
    ''' time. Empty text is left alone, and anything else is passed through formatoCortoHora.
    ''' </summary>
    Private Sub txthoraJornada_LostFocus(sender As Object, e As EventArgs)
        Dim tb As TextBox = sender
        If tb.Text <> "" Then
            tb.Text = formatoCortoHora(tb.Text)
        End If
    End Sub

    ''' <summary>
    ''' This method uses the same digits, colon and backspace filter as the NSS box, and it runs
    ''' only when attached at run time.
    ''' </summary>
    Private Sub txthoraJornada_KeyPress(sender As Object, e As KeyPressEventArgs)
        If InStr(1, "0123456789:" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub

End Class
