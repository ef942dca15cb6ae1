Imports Spire.Pdf.Exporting.XPS.Schema
Imports Spire.Pdf.General.Find

''' <summary>
''' Edits one row of the datos table. An empty lbId means accepting inserts a new row. Otherwise
''' cargardatos loads the row with that id, and accepting updates it.
''' </summary>
Public Class frmEditarDato
    ''' <summary>
    ''' On leaving the CIF box, the value is first normalised through letraCif. For a new record, a
    ''' CIF already present in datos is rejected and the box is cleared. When editing, the duplicate
    ''' check is skipped, so the record's own stored CIF never raises the warning.
    ''' </summary>
    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        txtCif.Text = letraCif(txtCif.Text)
        If lbId.Text = "" Then
            If consultar("SELECT * FROM datos WHERE cif='" & textoSql(txtCif.Text) & "'", bdComunServer).Rows.Count <> 0 Then
                MsgBox("Ya existe un dato con este mismo CIF", MsgBoxStyle.Exclamation, "CIF duplicado")


                ' Clearing and refocusing keeps the user in the CIF box, and the layout is not
                ' reconfigured on this branch.
                txtCif.Text = ""
                txtCif.Focus()
            Else
                configurarTipoPersona()

            End If
        Else
            configurarTipoPersona()
        End If
    End Sub
    ''' <summary>
    ''' Switches between a single denomination box and name plus two surnames, depending on what
    ''' TipoCif returns. An empty CIF leaves the layout and the country untouched. Any non-empty CIF
    ''' overwrites txtPais, replacing whatever the postal-code lookup put there.
    ''' </summary>
    Private Sub configurarTipoPersona()
        If txtCif.Text <> "" Then
            If TipoCif(txtCif.Text) <> "Persona fisica" Then
                Label2.Text = "Denominación:"
                Label29.Visible = False 'Apellidos
                txtApellido1.Visible = False
                Label28.Visible = False
                txtApellido2.Visible = False
                ' Width 360 lets the name box take the room freed by the hidden surname fields,
                ' and 122 restores the narrow layout.
                txtNombre.Width = 360 'Nombre
                txtPais.Text = nacionalidadCif(txtCif.Text) 'Nacionalidadd
            Else
                Label2.Text = "Nombre:"
                Label29.Visible = True 'Apellidos
                txtApellido1.Visible = True
                Label28.Visible = True
                txtApellido2.Visible = True
                txtNombre.Width = 122 'Nombre
                txtPais.Text = "ESPAÑA" 'Nacionalidad
            End If
        End If

    End Sub
    Private Sub frmEditarEmpresa_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub frmEditarEmpresa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cargarVias()
    End Sub

    ''' <summary>
    ''' Binds the street-type combo to the vias table and displays its second column, whose caption
    ''' is read from a second run of the same query.
    ''' </summary>
    Sub cargarVias()
        txtVia.DataSource = consultar("SELECT * FROM vias", bdComunServer)
        txtVia.DisplayMember = consultar("SELECT * FROM vias", bdComunServer).Columns(1).Caption.ToString
    End Sub

    ''' <summary>
    ''' Every change to the postal code refreshes municipality, province and country through the
    ''' lookup helpers. It fires on each keystroke and also when cargardatos assigns txtCp.
    ''' </summary>
    Private Sub txtCp_TextChanged(sender As Object, e As EventArgs) Handles txtCp.TextChanged
        txtMunicipio.Text = Municipio(txtCp.Text)
        txtProvincia.Text = Provincia(txtCp.Text)
        txtPais.Text = Pais(txtCp.Text)
    End Sub

    ''' <summary>
    ''' CIF and name are mandatory, and each missing field stops the save with a message. The update
    ''' or insert then runs with every text value passed through textoSql. The form is disposed
    ''' afterwards.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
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
        If lbId.Text <> "" Then
            execSql("UPDATE datos SET nombre='" & textoSql(txtNombre.Text) & "', apellido1='" & textoSql(txtApellido1.Text) & "',  apellido2='" & textoSql(txtApellido2.Text) & "', via='" & textoSql(txtVia.Text) & "', direccion='" & textoSql(txtDireccion.Text) & "', numero='" & textoSql(txtNumero.Text) & "', escalera='" & textoSql(txtEsc.Text) & "', piso='" & textoSql(txtPiso.Text) & "', puerta='" & textoSql(txtPuerta.Text) & "', codigopostal='" & textoSql(txtCp.Text) & "', poblacion='" & textoSql(txtMunicipio.Text) & "', provincia= '" & textoSql(txtProvincia.Text) & "', pais='" & textoSql(txtPais.Text) & "', cif='" & textoSql(txtCif.Text) & "', telefono='" & textoSql(txtTelefono.Text) & "',telefono2='" & textoSql(txtTelefono2.Text) & "', fax='" & textoSql(txtFax.Text) & "',  email='" & textoSql(txtEmail.Text) & "' WHERE id=" & lbId.Text & "", bdComunServer)
        Else
            execSql("INSERT INTO datos (nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, provincia, pais, cif, telefono, telefono2, fax,  email)VALUES (" & _
                    "'" & textoSql(txtNombre.Text) & "', " & _
                    "'" & textoSql(txtApellido1.Text) & "', " & _
                    "'" & textoSql(txtApellido2.Text) & "', " & _
                    "'" & textoSql(txtVia.Text) & "', " & _
                    "'" & textoSql(txtDireccion.Text) & "', " & _
                    "'" & textoSql(txtNumero.Text) & "', " & _
                    "'" & textoSql(txtEsc.Text) & "', " & _
                    "'" & textoSql(txtPiso.Text) & "', " & _
                    "'" & textoSql(txtPuerta.Text) & "', " & _
                    "'" & textoSql(txtCp.Text) & "', " & _
                    "'" & textoSql(txtMunicipio.Text) & "', " & _
                    "'" & textoSql(txtProvincia.Text) & "', " & _
                    "'" & textoSql(txtPais.Text) & "', " & _
                    "'" & textoSql(txtCif.Text) & "', " & _
                    "'" & textoSql(txtTelefono.Text) & "', " & _
                    "'" & textoSql(txtTelefono2.Text) & "', " & _
                    "'" & textoSql(txtFax.Text) & "'," & _
                    "'" & textoSql(txtEmail.Text) & "')", bdComunServer)
        End If
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Reads Rows(0) directly, so lbId must be set beforehand and must match an existing row, or
    ''' the access fails.
    ''' </summary>
    Public Sub cargardatos()
        With consultar("SELECT * FROM datos WHERE id= " & lbId.Text & "", bdComunServer).Rows(0)
            txtNombre.Text = .Item("nombre")
            txtApellido1.Text = .Item("apellido1")
            txtApellido2.Text = .Item("apellido2")
            txtVia.Text = .Item("via")
            txtDireccion.Text = .Item("direccion")
            txtNumero.Text = .Item("numero")
            txtEsc.Text = .Item("escalera")
            txtPiso.Text = .Item("piso")
            txtPuerta.Text = .Item("puerta")
            ' The postal code is assigned before poblacion, provincia and pais, so the stored
            ' values overwrite what txtCp_TextChanged just filled in.
            txtCp.Text = .Item("codigopostal")
            txtMunicipio.Text = .Item("poblacion")
            txtProvincia.Text = .Item("provincia")
            txtPais.Text = .Item("pais")
            txtCif.Text = .Item("cif")
            txtTelefono.Text = .Item("telefono")
            txtTelefono2.Text = .Item("telefono2")
            txtFax.Text = .Item("fax")
            txtEmail.Text = .Item("email")

        End With
        ' Setting txtCif.Text from code does not raise LostFocus, so the layout has to be
        ' configured here explicitly.
        configurarTipoPersona()
    End Sub
    ''' <summary>
    ''' Prepares text for a single-quoted SQL literal by doubling backslashes and single quotes. For
    ''' example, O'Neil becomes O''Neil and a\b becomes a\\b.
    ''' </summary>
    Private Function textoSql(ByVal texto As String) As String
        Return texto.Replace("\", "\\").Replace("'", "''")
    End Function
End Class
