' Handles two parts of the company edit form: picking or removing the electronic certificate file
' with its password check, and filling the company fields from the CIF when that box loses focus.
' Both certificate paths run the check through comprovarCertificadoElectroncio, which shows any
' non-empty message from modComunes.comprobarCertificadoElectronico as an error. For the CIF, the
' text is first rewritten by letraCif. When lbid is empty, the handler then checks for a duplicate
' in empresas for the current licence and looks the CIF up in datos. If no row is found and
' TipoCif does not report a natural person, it queries ConsultarEmpresaAsync.
Imports System.IO.Compression
Imports MySql.Data.MySqlClient

Partial Public Class frmEditarEmpresa
    Inherits System.Windows.Forms.Form

    Private Sub btnBuscaCertificadoElectronico_Click(sender As Object, e As EventArgs) Handles btnBuscaCertificadoElectronico.Click
        ' The marker text means a stored certificate exists, so in that state the button removes
        ' it instead of opening the file dialog.
        If Me.txtRutaCertificadoElectronico.Text = ">>>CERTIFICADO EXISTENTE<<<" Then
            Dim resp As MsgBoxResult = MsgBox("¿Seguro que quiere eliminar el certificado electronico de la empresa?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Aviso")
            If resp = MsgBoxResult.Yes Then
                Me.txtRutaCertificadoElectronico.Text = ""
                ' Resetting the colours and the search icon puts the button back in browse mode
                ' for the next click.
                Me.txtRutaCertificadoElectronico.BackColor = SystemColors.Control
                Me.txtRutaCertificadoElectronico.ForeColor = SystemColors.WindowText
                Me.btnBuscaCertificadoElectronico.Image = My.Resources.edit_find_51
                Me.txtPassCertificado.Text = ""
                ' The password box is re-enabled so a password can be typed for the next
                ' certificate.
                Me.txtPassCertificado.Enabled = True
                ' Si esta la verificacion al salir de txtPassCertificado, no llama a la funcion porque no esta escrita ninguna contraseña. 
                ' Por eso debe estar aqui. Si hay contraseña debe verificarla 
                If Me.txtPassCertificado.Text <> "" Then
                    comprovarCertificadoElectroncio()
                End If
            End If
        Else
            ' The path box is set only when FileName is non-empty; otherwise its current text
            ' stays.
            With ofdCertificadoElectronico
                .ShowDialog()
                If .FileName <> "" Then Me.txtRutaCertificadoElectronico.Text = ofdCertificadoElectronico.FileName
            End With
        End If
    End Sub
    ''' <summary>
    ''' Used by both the removal path and the password LostFocus handler; an empty string from the
    ''' check means success and nothing is shown.
    ''' </summary>
    Private Sub comprovarCertificadoElectroncio()
        ' Certificado electrinico
        Dim msg As String = modComunes.comprobarCertificadoElectronico(Me.txtRutaCertificadoElectronico.Text, Me.txtPassCertificado.Text)
        If msg <> "" Then
            MessageBox.Show(msg, "Certificado electrónico", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    ''' <summary>
    ''' Skipped for an empty password, so tabbing through the form raises no certificate error.
    ''' </summary>
    Private Sub txtPassCertificado_LostFocus(sender As Object, e As EventArgs) Handles txtPassCertificado.LostFocus
        If Me.txtPassCertificado.Text <> "" Then
            comprovarCertificadoElectroncio()
        End If
    End Sub

    Private Sub txtCif_TextChanged(sender As Object, e As EventArgs) Handles txtCif.TextChanged

    End Sub

    Private Async Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        If Me.txtCif.Text = "" Then Exit Sub
        ' The box is overwritten before any lookup, so every later query and TipoCif call uses
        ' this rewritten value.
        Me.txtCif.Text = letraCif(Me.txtCif.Text)
        ' Tipo de empresa: Fisica o juridica
        Call tipoEntidad()


        datosRegistro()
        If Me.lbid.Text <> "" Then Exit Sub 'Si es alta es igual

        'comprobar si existe otra empresa con el mismo CIF para esta misma licencia
        Dim dtiCif As DataTable = consultar("SELECT * FROM empresas WHERE idlicencia=" & modLicencia.IDLICENCIA & " AND cif='" & MySqlHelper.EscapeString(Me.txtCif.Text) & "'", modConexionServer.bdComunServer)
        If dtiCif.Rows.Count <> 0 Then
            MsgBox("Ya existe una empresa con este mismo CIF", 48, "CIF duplicado")
            Me.txtCif.Text = ""
            Me.txtCif.Focus()
            Exit Sub
        End If

        '-----------------CARGAR LOS DATOS DEL CIF EN LOS CAMPOS DE LA EMPRESA-------------------
        Dim sql As String = "SELECT * FROM datos WHERE cif='" & MySqlHelper.EscapeString(Me.txtCif.Text) & "'"
        Dim dt As DataTable = consultar(sql, modConexionServer.bdComunServer)
        ' Only the first matching row is used, and a match ends the handler, so the API is never
        ' queried for CIFs found here.
        If dt.Rows.Count > 0 Then
            Dim dr As DataRow = dt.Rows(0)

            Dim nombre As String = dr("nombre").ToString.Trim
            nombre = nombre.Replace("  ", " ")
            Dim apellido1 As String = dr("apellido1").ToString
            Dim apellido2 As String = dr("apellido2").ToString

            'Si es persona fisica y los apellidos estan vacios
            If TipoCif(Me.txtCif.Text) = "Persona fisica" AndAlso
               apellido1 = "" AndAlso apellido2 = "" Then
                'Se lo que hay es ["APELLI1 APELLI2","NOMBRE"]
                'O Bien           ["NOMBRE","PPELLI1","APELLI2"]
                If nombre.Contains(",") Then
                    'Si hay una coma: ["APELLIDO1 APELLIDO2","NOMBRE"]
                    Dim tbpatidos As String() = nombre.Split(","c)
                    'Mustra solo el nombre
                    If tbpatidos.Length > 1 Then nombre = tbpatidos(1).Trim
                    'Saco los apellidos
                    Dim tbApellidos As String() = tbpatidos(0).Trim.Split(" "c)
                    ' Worked case with a comma: "GARCIA LOPEZ, JUAN" gives nombre "JUAN",
                    ' apellido1 "GARCIA" and apellido2 "LOPEZ".
                    If tbApellidos.Length > 0 Then apellido1 = tbApellidos(0)
                    If tbApellidos.Length > 1 Then apellido2 = tbApellidos(1)
                Else
                    'Si no hay coma ["NOMBRE","PPELLI1","APELLI2"]
                    'Saco los apellidos
                    Dim tblpartido As String() = nombre.Split(" "c)
                    'Mustra solo el nombre
                    If tblpartido.Length > 0 Then nombre = tblpartido(0)
                    ' Worked case without a comma: "JUAN GARCIA LOPEZ" gives "JUAN", "GARCIA" and
                    ' "LOPEZ"; a fourth word would be dropped.
                    If tblpartido.Length > 1 Then apellido1 = tblpartido(1)
                    If tblpartido.Length > 2 Then apellido2 = tblpartido(2)
                End If
            End If

            Me.txtNombre.Text = nombre
            Me.txtApellido1.Text = apellido1
            Me.txtApellido2.Text = apellido2
            ' Trim removes the trailing spaces left by empty surnames, so "ACME" with two empty
            ' surnames gives "ACME".
            Me.txtNombreComercial.Text = (nombre & " " & apellido1 & " " & apellido2).Trim

            Me.txtVia.Text = dr("via").ToString
            Me.txtDireccion.Text = dr("direccion").ToString
            Me.txtNumero.Text = dr("numero").ToString
            Me.txtEsc.Text = dr("escalera").ToString
            Me.txtPiso.Text = dr("piso").ToString
            Me.txtPuerta.Text = dr("puerta").ToString
            Me.txtCp.Text = dr("codigopostal").ToString

            Me.txtMunicipio.Text = dr("poblacion").ToString
            Me.txtProvincia.Text = dr("provincia").ToString
            Me.txtPais.Text = dr("pais").ToString

            ' The CIF is taken back from the row, so the box shows the stored form instead of the
            ' rewritten one.
            Me.txtCif.Text = dr("cif").ToString
            Me.txtNss.Text = dr("nss").ToString
            Me.txtTelefono.Text = dr("telefono").ToString
            Me.txtTelefono2.Text = dr("telefono2").ToString
            Me.txtFax.Text = dr("fax").ToString
            Me.txtEmail.Text = dr("email").ToString
            Exit Sub
        End If

        ' Natural persons stop here; only other entity types reach the API query.
        If TipoCif(Me.txtCif.Text) = "Persona fisica" Then Exit Sub

        ' Buscar datos del encargado de empresa mediante consulta a api
        Try
            ' The wait cursor is set before the await and restored in Finally whether the call
            ' returns data, returns Nothing or throws.
            Cursor = Cursors.WaitCursor
            Dim response As EmpresaApiResponse = Await ConsultarEmpresaAsync(txtCif.Text.Trim)
            If response IsNot Nothing Then
                ' Each missing API value becomes an empty string. Surnames, second phone, fax and
                ' email are cleared and the country is fixed, so values from a previous lookup do
                ' not stay in those boxes.
                txtNombre.Text = If(response.nombre, "")
                txtApellido1.Text = ""
                txtApellido2.Text = ""
                txtNombreComercial.Text = If(response.nombre, "")
                txtVia.Text = If(response.via, "")
                txtDireccion.Text = If(response.direccion, "")
                txtNumero.Text = If(response.numero, "")
                txtEsc.Text = If(response.escalera, "")
                txtPiso.Text = If(response.piso, "")
                txtPuerta.Text = If(response.puerta, "")
                txtCp.Text = If(response.codigoPostal, "")
                txtMunicipio.Text = If(response.municipio, "")
                txtProvincia.Text = If(response.provincia, "")
                txtPais.Text = "ESPAÑA"
                txtTelefono.Text = If(response.telefono, "")
                txtTelefono2.Text = ""
                txtFax.Text = ""
                txtEmail.Text = ""
            End If
        Catch ex As Exception
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

End Class
