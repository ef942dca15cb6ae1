' Edits a worker record. When the CIF box loses focus on a new record, the CIF is checked for
' duplicates in rrhh_obreros and contact fields are prefilled from the common datos table. Saving
' validates the CIF and name, then inserts or updates rrhh_obreros. It then replaces the worker's
' specialty and schedule rows, pushes the contact data to the common database through
' guardarDatos, and disposes the form. lbid.Text is the shared state: empty means a new worker,
' and a save fills it with the row id that every later write keys on. All SQL is built as text,
' with textoSql escaping the string literals.
Partial Public Class frmEditarObrero
    Inherits System.Windows.Forms.Form

    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        ' The CIF goes through letraCif first, so both queries in buscarDato search for the value
        ' letraCif returns rather than what was typed.
        txtCif.Text = letraCif(txtCif.Text)

        buscarDato()
    End Sub

    ''' <summary>
    ''' Runs only while lbid is empty, that is for a worker not yet saved; an existing record never
    ''' triggers the duplicate check or the prefill.
    ''' </summary>
    Public Sub buscarDato()

        If lbid.Text = "" Then

            Dim dt As DataTable = consultar("SELECT * FROM rrhh_obreros WHERE cif='" & textoSql(txtCif.Text) & "'", bdEmpresaServer)

            'Compruebo si hay alguna ficha de proveedor con ese CIF

            If dt.Rows.Count <> 0 Then
                MsgBox("Ya existe un proveedor con este mismo CIF", MsgBoxStyle.Exclamation, "CIF duplicado")
                ' Clearing the CIF and returning focus makes the user enter another one; leaving
                ' the box again runs the whole check once more.
                txtCif.Text = ""
                txtCif.Focus()

                Exit Sub
            End If

            ' With no matching row in datos nothing is copied. A NULL column is copied as empty
            ' text; any other error is shown to the user.
            Try

                ' datos lives in the common database, not the company one, and only its first
                ' matching row is used.
                Dim dtDatos As DataTable = consultar("SELECT * FROM datos WHERE cif='" & textoSql(txtCif.Text) & "'", bdComunServer)
                If dtDatos.Rows.Count = 0 Then Exit Try

                ' Only the name fields are trimmed; address, phone and the other values are copied
                ' exactly as stored.
                txtNombre.Text = dtDatos.Rows(0).Item("nombre").ToString.Trim

                txtApellido1.Text = dtDatos.Rows(0).Item("apellido1").ToString.Trim

                txtApellido2.Text = dtDatos.Rows(0).Item("apellido2").ToString.Trim

                txtVia.Text = dtDatos.Rows(0).Item("via").ToString

                txtDireccion.Text = dtDatos.Rows(0).Item("direccion").ToString

                txtNumero.Text = dtDatos.Rows(0).Item("numero").ToString

                txtEsc.Text = dtDatos.Rows(0).Item("escalera").ToString

                txtPiso.Text = dtDatos.Rows(0).Item("piso").ToString

                txtPuerta.Text = dtDatos.Rows(0).Item("puerta").ToString

                ' Setting txtCp fires txtCp_TextChanged, which fills municipality and province
                ' from the postcode lookups. The two lines below then overwrite them with the
                ' stored poblacion and provincia.
                txtCp.Text = dtDatos.Rows(0).Item("codigopostal").ToString

                txtMunicipio.Text = dtDatos.Rows(0).Item("poblacion").ToString

                txtProvincia.Text = dtDatos.Rows(0).Item("provincia").ToString

                txtPais.Text = dtDatos.Rows(0).Item("pais").ToString

                ' Assigning Text does not raise LostFocus, so replacing the CIF here does not
                ' start another search.
                txtCif.Text = dtDatos.Rows(0).Item("cif").ToString

                txtNss.Text = dtDatos.Rows(0).Item("NSS").ToString

                txtTelefono.Text = dtDatos.Rows(0).Item("telefono").ToString

                txtTelefono2.Text = dtDatos.Rows(0).Item("telefono2").ToString

                txtFax.Text = dtDatos.Rows(0).Item("fax").ToString

                txtEmail.Text = dtDatos.Rows(0).Item("email").ToString

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try


        End If
    End Sub

    Private Sub frmEditarProveedor_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Disposing while the form closes releases its controls as soon as the user shuts it.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Each call appends every vias name to the autocomplete list, and nothing clears the list
    ''' first.
    ''' </summary>
    Public Sub cargarVias()

        Dim dt As DataTable = consultar("Select * FROM vias", bdComunServer)

        For Each row In dt.Rows

            txtVia.AutoCompleteCustomSource.Add(row.Item("nombre"))

        Next
    End Sub

    ''' <summary>
    ''' As with cargarVias, each call appends the country names again without clearing the list.
    ''' </summary>
    Public Sub cargarPaises()

        Dim dt As DataTable = consultar("SELECT * FROM codigopaises", bdComunServer)

        For Each row In dt.Rows

            txtPais.AutoCompleteCustomSource.Add(row.Item("pais"))

        Next

    End Sub

    ''' <summary>
    ''' The lookups run on every text change, so each typed digit of a postcode queries Municipio
    ''' and Provincia again. Emptying the box clears both fields.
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

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        gravarObrero()
    End Sub

    ''' <summary>
    ''' Validation comes before any database write, so a missing CIF or name leaves the database
    ''' untouched.
    ''' </summary>
    Public Sub gravarObrero()

        'Comprovación de datos antes de grabar

        If txtCif.Text = "" Then
            MsgBox("Es necesario que ponga el C.I.F.", MsgBoxStyle.Information, "Aviso")
            txtCif.Focus()
            Exit Sub
        End If

        If txtNombre.Text = "" Then
            MsgBox("Es necesario que ponga el Nombre", MsgBoxStyle.Information, "Aviso")
            txtNombre.Focus()
            Exit Sub
        End If

        Dim costeServicio As Double = 0
        If txtCosteServicio.Text <> "" Then
            ' CDbl throws on text that is not numeric, and nothing here catches it, so the save
            ' stops before any SQL runs.
            costeServicio = CDbl(txtCosteServicio.Text)
        End If
        Dim precioServicio As Double = 0
        If txtPrecioServicio.Text <> "" Then
            precioServicio = CDbl(txtPrecioServicio.Text)
        End If
        ' costeMes is kept already formatted by formatoDecimalDb. The two service amounts stay
        ' Double and are formatted only when the SQL is built.
        Dim costeMes = formatoDecimalDb(0)
        If txtCosteMensual.Text <> "" Then
            costeMes = formatoDecimalDb(txtCosteMensual.Text)
        End If
        Dim usuario As Integer = CInt(lbIdUsuario.Text)

        ' Each date holds either the bare word Null or a quoted formatted date, so it is
        ' concatenated without extra quotes. An empty birth date gives fechanacimiento=Null.
        Dim fechaNacimiento As String = "Null"
        If txtNacimiento.Text <> "" Then
            fechaNacimiento = "'" & formatoFechaDb(txtNacimiento.Text) & "'"
        End If

        Dim fechaContrato As String = "Null"
        If txtFechaInicioContrato.Text <> "" Then
            fechaContrato = "'" & formatoFechaDb(txtFechaInicioContrato.Text) & "'"
        End If

        Dim fechaFinContrato As String = "Null"
        If txtFechaFinContrato.Text <> "" Then
            fechaFinContrato = "'" & formatoFechaDb(txtFechaFinContrato.Text) & "'"
        End If

        'INSERT
        If lbid.Text = "" Then
            ' The IBAN is the six account boxes joined in order. The check boxes are concatenated
            ' as Boolean text, and sincronizado is stamped with the current time.
            execSql("INSERT INTO rrhh_obreros (idusuario, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, cif, NSS, telefono, telefono2, fax, email, formapago, numpagos, pago1, pago2, pago3, pago4, iban, costeMes, costeServicio, precioServicio, fechanacimiento, fechaContrato, fechaFinContrato, registroJornada, verNominasApp, coordenadas, sincronizado)VALUES (" & usuario & ", '" & textoSql(txtNombre.Text) & "', '" & textoSql(txtApellido1.Text) & "', '" & textoSql(txtApellido2.Text) & "', '" & textoSql(txtVia.Text) & "', '" & textoSql(txtDireccion.Text) & "', '" & textoSql(txtNumero.Text) & "', '" & textoSql(txtEsc.Text) & "', '" & textoSql(txtPiso.Text) & "', '" & textoSql(txtPuerta.Text) & "', '" & textoSql(txtCp.Text) & "', '" & textoSql(txtMunicipio.Text) & "', '" & textoSql(txtProvincia.Text) & "', '" & textoSql(txtPais.Text) & "', '" & textoSql(txtCif.Text) & "', '" & textoSql(txtNss.Text) & "', '" & textoSql(txtTelefono.Text) & "', '" & textoSql(txtTelefono2.Text) & "', '" & textoSql(txtFax.Text) & "','" & textoSql(txtEmail.Text) & "', '" & textoSql(txtFormaPago.Text) & "','" & txtPlazos.Value & "', '" & textoSql(txtPlazo1.Text) & "', '" & textoSql(txtPlazo2.Text) & "', '" & textoSql(txtPlazo3.Text) & "', '" & textoSql(txtPlazo4.Text) & "',  '" & textoSql(txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text) & "', '" & costeMes & "', '" & formatoDecimalDb(costeServicio) & "', '" & formatoDecimalDb(precioServicio) & "', " & fechaNacimiento & ", " & fechaContrato & ", " & fechaFinContrato & ", " & chRegistroJornada.Checked & ", " & chVerNominasApp.Checked & ", '" & textoSql(txtCoordenadas.Text) & "', '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)
            ' The highest id among rows with this CIF is taken as the new worker's id. lbid must be
            ' filled here, because the specialty and schedule writes below key their rows on it.
            lbid.Text = consultar("SELECT Max(id) AS MaxDeid FROM rrhh_obreros WHERE cif='" & textoSql(txtCif.Text) & "'", bdEmpresaServer).Rows(0).Item(0)

            'UPDATE
        Else
            ' Keyed on lbid, which is never passed through textoSql, so it must already be a
            ' numeric id.
            execSql("UPDATE rrhh_obreros SET idusuario=" & usuario & ", nombre='" & textoSql(txtNombre.Text) & "', apellido1='" & textoSql(txtApellido1.Text) & "', apellido2='" & textoSql(txtApellido2.Text) & "', via='" & textoSql(txtVia.Text) & "', direccion='" & textoSql(txtDireccion.Text) & "', numero='" & textoSql(txtNumero.Text) & "', escalera='" & textoSql(txtEsc.Text) & "', piso='" & textoSql(txtPiso.Text) & "', puerta='" & textoSql(txtPuerta.Text) & "', codigopostal='" & textoSql(txtCp.Text) & "', poblacion='" & textoSql(txtMunicipio.Text) & "', provincia= '" & textoSql(txtProvincia.Text) & "', pais='" & textoSql(txtPais.Text) & "', cif='" & textoSql(txtCif.Text) & "', NSS='" & textoSql(txtNss.Text) & "', telefono='" & textoSql(txtTelefono.Text) & "',telefono2='" & textoSql(txtTelefono2.Text) & "', fax='" & textoSql(txtFax.Text) & "',  email='" & textoSql(txtEmail.Text) & "', formapago='" & textoSql(txtFormaPago.Text) & "', numpagos='" & txtPlazos.Value & "', pago1='" & textoSql(txtPlazo1.Text) & "', pago2='" & textoSql(txtPlazo2.Text) & "', pago3='" & textoSql(txtPlazo3.Text) & "', pago4='" & textoSql(txtPlazo4.Text) & "', iban='" & textoSql(txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text) & "', costeMes='" & costeMes & "', costeServicio='" & formatoDecimalDb(costeServicio) & "',  precioServicio='" & formatoDecimalDb(precioServicio) & "', fechanacimiento=" & fechaNacimiento & ", fechaContrato=" & fechaContrato & ", fechaFinContrato=" & fechaFinContrato & ", registroJornada=" & chRegistroJornada.Checked & ", verNominasApp=" & chVerNominasApp.Checked & ", coordenadas='" & textoSql(txtCoordenadas.Text) & "', sincronizado='" & formatoFechaHoraDb(Date.Now) & "'  WHERE id=" & lbid.Text & "", bdEmpresaServer)
        End If

        'grabamos las especialidades
        execSql("DELETE FROM rrhh_obreros_especializadades WHERE idobrero=" & lbid.Text & "", bdEmpresaServer)

        ' Specialties are replaced wholesale: the delete above clears the worker's rows, then each
        ' list item's Text is inserted unquoted as idEspecialidad. An empty list leaves the worker
        ' with no specialties.
        For i As Integer = 0 To lvEspecialidades.Items.Count - 1
            execSql("INSERT INTO rrhh_obreros_especializadades (idobrero, idEspecialidad) VALUES (" & lbid.Text & ", " & lvEspecialidades.Items(i).Text & ")", bdEmpresaServer)
        Next

        ' Must run after the insert or update, because it reads the id from lbid.
        gravarJornada()

        ' ampliamos los datos en la BD común a otras BBDD
        guardarDatos(txtNombre.Text, txtApellido1.Text, txtApellido2.Text, txtVia.Text, txtDireccion.Text, txtNumero.Text, txtEsc.Text, txtPiso.Text, txtPuerta.Text, txtCp.Text, txtMunicipio.Text, txtProvincia.Text, txtPais.Text, txtCif.Text, "", txtTelefono.Text, txtTelefono2.Text, txtFax.Text, txtEmail.Text)

        ' The form is disposed only after all writes and guardarDatos have run.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Schedules follow the same delete-then-reinsert pattern as specialties, with one row per item
    ''' in lvJornadas.
    ''' </summary>
    Private Sub gravarJornada()
        ' The implicit String-to-Integer conversion requires lbid to hold a number, which
        ' gravarObrero guarantees before calling.
        Dim idObrero As Integer = lbid.Text

        execSql("DELETE FROM rrhh_obreros_jornadas WHERE idobrero=" & idObrero & "", bdEmpresaServer)

        For i As Integer = 0 To lvJornadas.Items.Count - 1
            Dim dia As String = lvJornadas.Items(i).Text
            Dim jornada1 As String = lvJornadas.Items(i).SubItems(1).Text
            Dim jornada2 As String = lvJornadas.Items(i).SubItems(2).Text
            Dim jornada3 As String = lvJornadas.Items(i).SubItems(3).Text
            ' Nothing leaves a Decimal at 0, so a blank hours cell is stored as
            ' formatoDecimalDb(0) rather than NULL. Column 4 is not read, but every item needs at
            ' least six subitems or the index at 5 throws.
            Dim horas As Decimal
            horas = Nothing
            If lvJornadas.Items(i).SubItems(5).Text <> "" Then
                horas = CDec(lvJornadas.Items(i).SubItems(5).Text)
            End If

            execSql("INSERT INTO rrhh_obreros_jornadas (idobrero, dia, jornada1, jornada2, jornada3, horas)
VALUES (" & idObrero & ", '" & textoSql(dia) & "', '" & textoSql(jornada1) & "', '" & textoSql(jornada2) & "', '" & textoSql(jornada3) & "', '" & formatoDecimalDb(horas) & "')", bdEmpresaServer)
        Next
    End Sub

    ''' <summary>
    ''' Backslashes are doubled and single quotes doubled for use inside a quoted SQL literal:
    ''' O'Brien\x becomes O''Brien\\x. Nothing becomes an empty string.
    ''' </summary>
    Private Function textoSql(valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function
End Class
