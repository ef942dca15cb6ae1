' Edits one mediator record in hpd_mediadores. An empty lbid means a new record, which is inserted
' on accept; otherwise cargarDatos fills the form from the row with that id, and accept updates
' it. For new records, leaving the CIF box normalizes the CIF and looks it up. It first warns
' about duplicates among existing mediators, then copies name and address from the common datos
' table. Both loading paths switch the layout between one name box and name plus two surnames,
' depending on what TipoCif reports. Postal code typing is debounced through tmCodigoPostal, and
' cargarPaises and cargarVias fill the autocomplete lists for country and street type.
Imports System.Text.RegularExpressions

Public Class frmEditarMediador

    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus

        ' Any character outside ASCII letters and digits is removed, so " b-12.345 678" becomes
        ' "b12345678" before letraCif receives it.
        Dim regEx As String = "[^a-zA-Z0-9]"
        Dim inputCif As String = System.Text.RegularExpressions.Regex.Replace(txtCif.Text, regEx, "")
        txtCif.Text = letraCif(inputCif)

        ' The lookup runs on every exit from the box, but buscarDato does nothing once lbid holds
        ' an id.
        buscarDato()

    End Sub

    Private Sub buscarDato()

        ' Only a new mediator, with no id yet, is checked; editing an existing one never reloads
        ' anything from the CIF.
        If lbid.Text = "" Then
            Dim dtMediador As DataTable = consultar("SELECT * FROM hpd_mediadores WHERE cif='" & textoSql(txtCif.Text) & "'", bdEmpresaServer)
            ' A match among this company's mediators asks before going on. Answering yes keeps the
            ' typed CIF but skips the directory copy below, since that copy sits in the Else
            ' branch.
            If dtMediador.Rows.Count <> 0 Then
                Dim Message As String
                Message = "Ya existe un mediador con este mismo CIF, ¿Desea continuar?"
                Dim Style As MsgBoxStyle
                Dim Response As MsgBoxResult
                Style = vbYesNo + vbQuestion
                ' Message to the user
                Response = MsgBox(Message, Style, "CIF duplicado")
                If Response = vbNo Then
                    ' Answering no clears the CIF and puts focus back so another one can be typed.
                    txtCif.Text = ""
                    txtCif.Focus()
                    Return
                End If
            Else
                ' With no matching directory row the form is left untouched. A DBNull column is
                ' copied as empty text; any other error is shown to the user.
                Try
                    Dim drDatos As DataRow
                    Dim tbDatos As DataTable = consultar("SELECT * FROM datos WHERE cif='" & textoSql(txtCif.Text) & "'", bdComunServer)
                    If tbDatos.Rows.Count = 0 Then Exit Try
                    drDatos = tbDatos.Rows(0)

                    Dim nombrecomercial As String = drDatos.Item("nombre").ToString.Trim
                    ' This is a single Replace pass: two spaces become one, but three spaces
                    ' become two.
                    nombrecomercial = nombrecomercial.Replace("  ", " ") ' por si hay algún doble espacio
                    ' Despite its name, nombre carries the first surname and ends up in
                    ' txtApellido1, while nombrecomercial ends up in txtNombre.
                    Dim nombre As String = drDatos("apellido1").ToString
                    Dim apellido2 As String = drDatos("apellido2").ToString

                    ' The guess runs only for a natural person with both surname columns empty;
                    ' otherwise the columns are used as stored.
                    If TipoCif(txtCif.Text) = "Persona fisica" And nombre = "" And apellido2 = "" Then
                        ' Si es persona fisica y no tenemos ni nombre, ni apellido2 hacemos un suposición

                        ' Caso 1:
                        ' espejar envía el formato APELLIDO APELLIDO1, NOMBRE 
                        If nombrecomercial.Contains(",") Then
                            ' Example: "GARCIA LOPEZ, JUAN" gives txtNombre " JUAN" (the space
                            ' after the comma is kept), txtApellido1 "GARCIA" and txtApellido2
                            ' "LOPEZ". With more than one comma, only the text between the first
                            ' two commas becomes the name.
                            Dim ParteNombreApellidos As String() = nombrecomercial.Split(",")
                            nombrecomercial = ParteNombreApellidos(1)
                            Dim Apellidos = ParteNombreApellidos(0).Split(" ")
                            If Apellidos.Length > 0 Then nombre = Apellidos(0)
                            If Apellidos.Length > 1 Then apellido2 = Apellidos(1)
                        Else
                            ' Cualquier otro caso
                            ' sin formato reconocido NOMBRE APELLIDO APELILLO1
                            Dim Nombres As String() = nombrecomercial.Split(" ")
                            ' Example: "JUAN GARCIA LOPEZ" gives JUAN, GARCIA and LOPEZ. Words
                            ' past the third are dropped, and a one-word value leaves both
                            ' surnames empty.
                            If Nombres.Length > 0 Then nombrecomercial = Nombres(0)
                            If Nombres.Length > 1 Then nombre = Nombres(1)
                            If Nombres.Length > 2 Then apellido2 = Nombres(2)
                        End If

                    End If
                    txtNombre.Text = nombrecomercial
                    txtApellido1.Text = nombre
                    txtApellido2.Text = apellido2

                    txtVia.Text = drDatos("via").ToString
                    txtDireccion.Text = drDatos("direccion").ToString
                    txtNumero.Text = drDatos("numero").ToString
                    txtEsc.Text = drDatos("escalera").ToString
                    txtPiso.Text = drDatos("piso").ToString
                    txtPuerta.Text = drDatos("puerta").ToString
                    txtCp.Text = drDatos("codigopostal").ToString
                    txtCodMunicipio.Text = drDatos("codigoMunicipio").ToString
                    txtMunicipio.Text = drDatos("poblacion").ToString
                    txtProvincia.Text = drDatos("provincia").ToString
                    txtPais.Text = drDatos("pais").ToString
                    ' The CIF is replaced by the directory's stored form, so the checks below use
                    ' that value.
                    txtCif.Text = drDatos("cif").ToString
                    txtTelefono.Text = drDatos("telefono").ToString
                    txtTelefono2.Text = drDatos("telefono2").ToString
                    txtFax.Text = drDatos("fax").ToString
                    txtEmail.Text = drDatos("email").ToString

                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try

                ' Layout switching needs a CIF to classify.
                If txtCif.Text = "" Then Return ' salir de rutina para lso cif vacios

                ' Companies and other non-natural persons get one wide "Denominación" box with
                ' both surname boxes hidden. Their country comes from nacionalidadCif, replacing
                ' the directory value set above.
                If TipoCif(txtCif.Text) <> "Persona fisica" Then

                    Label2.Text = "Denominación:"
                    Label29.Visible = False
                    txtApellido1.Visible = False
                    Label28.Visible = False
                    txtApellido2.Visible = False
                    txtNombre.Width = 559
                    txtPais.Text = nacionalidadCif(txtCif.Text)

                Else

                    ' Natural persons get the narrow name box next to both surname boxes, and the
                    ' country is fixed to ESPAÑA.
                    Label2.Text = "Nombre:"
                    Label29.Visible = True
                    txtApellido1.Visible = True
                    Label28.Visible = True
                    txtApellido2.Visible = True
                    txtNombre.Width = 190
                    txtPais.Text = "ESPAÑA"

                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the form from the hpd_mediadores row whose id is in lbid. lbid must already hold a
    ''' numeric id with an existing row, because Rows(0) is read without a count check. Unlike
    ''' buscarDato, it keeps the stored country and leaves txtCodMunicipio untouched.
    ''' </summary>
    Friend Sub cargarDatos()
        Dim drMediador As DataRow = consultar("SELECT * FROM hpd_mediadores WHERE id=" & lbid.Text & "", bdEmpresaServer).Rows(0)
        ' Only the four name columns are checked for DBNull; the address and contact columns are
        ' assigned as they come.
        If Not IsDBNull(drMediador.Item("nombrecomercial")) Then
            txtNombreComercial.Text = drMediador.Item("nombrecomercial")
        End If
        If Not IsDBNull(drMediador.Item("nombre")) Then
            txtNombre.Text = drMediador.Item("nombre")
        End If
        If Not IsDBNull(drMediador.Item("apellido1")) Then
            txtApellido1.Text = drMediador.Item("apellido1")
        End If
        If Not IsDBNull(drMediador.Item("apellido2")) Then
            txtApellido2.Text = drMediador.Item("apellido2")
        End If
        txtVia.Text = drMediador.Item("via")
        txtDireccion.Text = drMediador.Item("direccion")
        txtNumero.Text = drMediador.Item("numero")
        txtEsc.Text = drMediador.Item("escalera")
        txtPiso.Text = drMediador.Item("piso")
        txtPuerta.Text = drMediador.Item("puerta")
        txtCp.Text = drMediador.Item("codigopostal")
        txtMunicipio.Text = drMediador.Item("poblacion")
        txtProvincia.Text = drMediador.Item("provincia")
        txtPais.Text = drMediador.Item("pais")
        txtCif.Text = drMediador.Item("cif")
        txtTelefono.Text = drMediador.Item("telefono")
        txtTelefono2.Text = drMediador.Item("telefono2")
        txtFax.Text = drMediador.Item("fax")
        txtEmail.Text = drMediador.Item("email")

        ' This follows the same layout rule as buscarDato, without changing the country.
        If txtCif.Text = "" Then Return ' salir de rutina para lso cif vacios

        If TipoCif(txtCif.Text) <> "Persona fisica" Then

            Label2.Text = "Denominación:"
            Label29.Visible = False
            txtApellido1.Visible = False
            Label28.Visible = False
            txtApellido2.Visible = False
            txtNombre.Width = 559

        Else

            Label2.Text = "Nombre:"
            Label29.Visible = True
            txtApellido1.Visible = True
            Label28.Visible = True
            txtApellido2.Visible = True
            txtNombre.Width = 190

        End If
    End Sub
    Friend Sub cargarPaises()

        ' Each call appends every row to the autocomplete list again, so calling this twice lists
        ' each country twice.
        Dim paises As DataTable = consultar("SELECT * FROM codigopaises", bdComunServer)
        For Each drPais In paises.Rows
            txtPais.AutoCompleteCustomSource.Add(drPais("pais"))
        Next

    End Sub
    Friend Sub cargarVias()

        ' Street types from the vias table feed txtVia's autocomplete list the same way.
        Dim dtActividades As DataTable = consultar("Select * FROM vias", bdComunServer)
        For Each drActividad In dtActividades.Rows
            txtVia.AutoCompleteCustomSource.Add(drActividad("nombre"))
        Next

    End Sub

    Private Sub txtCp_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCp.KeyUp
        ' Restarting the timer on each key means the lookup waits until typing pauses for the
        ' timer's interval.
        tmCodigoPostal.Stop()
        tmCodigoPostal.Start()
    End Sub

    Private Sub tmCodigoPostal_Tick(sender As Object, e As EventArgs) Handles tmCodigoPostal.Tick

        ' Stopping first makes each pause trigger one lookup rather than a repeating one.
        tmCodigoPostal.Stop()

        ' The municipality, province and municipality-code boxes are passed as controls, while the
        ' postal code and country are passed as text.
        Call modFunciones_comunes.CODIGO_POSTAL(txtCp.Text, txtMunicipio, txtProvincia, txtPais.Text, txtCodMunicipio)

    End Sub

    ''' <summary>
    ''' Doubles single quotes so the text can sit inside a quoted SQL literal; for example, O'Neil
    ''' becomes O''Neil. Nothing becomes an empty string.
    ''' </summary>
    Private Function textoSql(ByVal texto As String) As String
        If texto Is Nothing Then Return ""
        Return texto.Replace("'", "''")
    End Function

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click

        ' The checks run in this order and stop at the first empty field: commercial name, CIF,
        ' then name.
        If txtNombreComercial.Text = "" Then
            MsgBox("Es necesario que ponga el nombre comercial", vbInformation, "Aviso")
            txtNombreComercial.Select()
            Return

        End If

        If txtCif.Text = "" Then
            MsgBox("Es necesario que ponga el C.I.F.", vbInformation, "Aviso")
            txtCif.Focus()
            txtCif.Select()
            Return

        End If
        If txtNombre.Text = "" Then
            MsgBox("Es necesario que ponga el Nombre", vbInformation, "Aviso")
            txtNombre.Focus()
            Return
        End If

        ' An empty lbid inserts a new row; otherwise the row with that id is updated. Only the
        ' name fields are trimmed, and sincronizado gets the current time through
        ' formatoFechaHoraDb.
        If lbid.Text = "" Then

            execSql("INSERT INTO hpd_mediadores (nombrecomercial, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, cif, telefono, telefono2, fax, email, sincronizado)VALUES ('" & textoSql(txtNombreComercial.Text.Trim) & "', '" & textoSql(txtNombre.Text.Trim) & "', '" & textoSql(txtApellido1.Text.Trim) & "',  '" & textoSql(txtApellido2.Text.Trim) & "', '" & textoSql(txtVia.Text) & "', '" & textoSql(txtDireccion.Text) & "', '" & textoSql(txtNumero.Text) & "', '" & textoSql(txtEsc.Text) & "', '" & textoSql(txtPiso.Text) & "', '" & textoSql(txtPuerta.Text) & "', '" & textoSql(txtCp.Text) & "', '" & textoSql(txtMunicipio.Text) & "', '" & textoSql(txtProvincia.Text) & "', '" & textoSql(txtPais.Text) & "', '" & textoSql(txtCif.Text) & "', '" & textoSql(txtTelefono.Text) & "', '" & textoSql(txtTelefono2.Text) & "', '" & textoSql(txtFax.Text) & "','" & textoSql(txtEmail.Text) & "', '" & formatoFechaHoraDb(DateTime.Now) & "')", bdEmpresaServer)
        Else
            execSql("UPDATE hpd_mediadores SET nombrecomercial='" & textoSql(txtNombreComercial.Text.Trim) & "', nombre='" & textoSql(txtNombre.Text.Trim) & "', apellido1='" & textoSql(txtApellido1.Text.Trim) & "', apellido2='" & textoSql(txtApellido2.Text.Trim) & "', via='" & textoSql(txtVia.Text) & "', direccion='" & textoSql(txtDireccion.Text) & "', numero='" & textoSql(txtNumero.Text) & "', escalera='" & textoSql(txtEsc.Text) & "', piso='" & textoSql(txtPiso.Text) & "', puerta='" & textoSql(txtPuerta.Text) & "', codigopostal='" & textoSql(txtCp.Text) & "', poblacion='" & textoSql(txtMunicipio.Text) & "', provincia= '" & textoSql(txtProvincia.Text) & "', pais='" & textoSql(txtPais.Text) & "', cif='" & textoSql(txtCif.Text) & "', telefono='" & textoSql(txtTelefono.Text) & "',telefono2='" & textoSql(txtTelefono2.Text) & "', fax='" & textoSql(txtFax.Text) & "',  email='" & textoSql(txtEmail.Text) & "', sincronizado='" & formatoFechaHoraDb(DateTime.Now) & "'  WHERE id=" & lbid.Text & "", bdEmpresaServer)
        End If
        ' Disposing closes the form once the record is saved.
        Dispose()


    End Sub

    Private Sub txtNombreCompleto_LostFocus(sender As Object, e As EventArgs) Handles txtNombre.LostFocus, txtApellido1.LostFocus, txtApellido2.LostFocus
        ' Only new mediators get the commercial name rebuilt from the three parts. Trim removes
        ' only the outer spaces, so "JUAN", "" and "LOPEZ" give "JUAN  LOPEZ" with two spaces.
        If lbid.Text = "" Then
            txtNombreComercial.Text = (txtNombre.Text & " " & txtApellido1.Text & " " & txtApellido2.Text).Trim
        End If
    End Sub

    Private Sub frmEditarMediador_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing by any route disposes the form as well.
        Dispose()
    End Sub
End Class
