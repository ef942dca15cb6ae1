' Edits a user account and its per-company module permissions, reading from and writing to the
' shared server database through modConexionServer. cargarModulos has to run before cargar or
' gravar: it creates tbPermisos with the column layout both of them rely on, and it shows only the
' permission tabs enabled in a DES-encrypted licence file beside the executable. cargar fills the
' form from the usuarios row whose id is in lbId and lists the companies the user holds
' permissions for. gravar validates the input, writes the user row, then replaces that user's
' usuariosPermisos rows with the kept rows of tbPermisos. lbId holds the id as text; when it is
' empty the record is new, and after the insert it holds the new id so the permission rows can
' point at it.
Imports System.Security.Cryptography
Imports System.IO

Partial Public Class frmEditarUsuario
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The checks run in order and stop at the first failure, which moves focus to that box, so
    ''' nothing is written unless all of them pass.
    ''' </summary>
    Public Sub gravar()
        If txtNombre.Text = "" Then
            MsgBox("Es necesario que ponga el Nombre", MsgBoxStyle.Information, "Aviso")
            txtNombre.Focus()
        ElseIf txtClave1.Text = "" Then
            MsgBox("Es necesario que ponga el Clave", MsgBoxStyle.Information, "Aviso")
            txtClave1.Focus()
        ElseIf txtClave2.Text = "" Then
            MsgBox("Es necesario que repita la Clave", MsgBoxStyle.Information, "Aviso")
            txtClave2.Focus()
        ElseIf txtClave1.Text <> txtClave2.Text Then
            MsgBox("La clave que puso no esta bien repetida", MsgBoxStyle.Information, "Aviso")
            txtClave2.Focus()
        Else
            ' When txtLicencia is empty, nothing is saved, no message appears and the form stays
            ' open.
            If txtLicencia.Text <> "" Then
                ' email holds a ready SQL fragment: the unquoted keyword Null when the box is
                ' empty, otherwise the text in single quotes with each quote doubled, so O'Neil
                ' becomes 'O''Neil'.
                Dim email As String = "Null"
                If txtEmail.Text <> "" Then
                    email = "'" & Replace(txtEmail.Text, "'", "''") & "'"
                End If
                If lbId.Text = "" Then
                    modConexionServer.execSql("INSERT INTO usuarios (idlicencia, nombre, clave, email, idusuario, sincronizado) VALUES (" & txtLicencia.Text & ", '" & Replace(txtNombre.Text, "'", "''") & "','" & Replace(txtClave1.Text, "'", "''") & "', " & email & ", " & modLicencia.RWUSUARIOACTIVO.Item("id") & ", '" & modFunciones_comunes.formatoFechaHoraDb(Date.Now) & "')", modConexionServer.bdComunServer)
                    ' The new id is read back as the highest id among rows whose idusuario is the
                    ' active user. It is stored in lbId so that the permission delete and inserts
                    ' below use it.
                    lbId.Text = modConexionServer.consultar("SELECT Max(id) AS MaxDeid FROM usuarios WHERE idusuario=" & modLicencia.RWUSUARIOACTIVO.Item("id") & "", modConexionServer.bdComunServer).Rows(0).Item("MaxDeid")
                Else
                    ' idusuario and sincronizado are overwritten on every update, so they record
                    ' the last user who saved and when.
                    modConexionServer.execSql("UPDATE usuarios SET idlicencia=" & txtLicencia.Text & ", nombre='" & Replace(txtNombre.Text, "'", "''") & "', clave='" & Replace(txtClave1.Text, "'", "''") & "', email=" & email & ", idusuario=" & modLicencia.RWUSUARIOACTIVO.Item("id") & ", sincronizado='" & modFunciones_comunes.formatoFechaHoraDb(Date.Now) & "'  WHERE id=" & lbId.Text & "", modConexionServer.bdComunServer)
                End If
                ' Permissions are replaced as a whole: every existing row for this user is
                ' deleted, then one row is inserted for each tbPermisos row whose papelera is
                ' False, so rows marked papelera are dropped.
                modConexionServer.execSql("DELETE FROM usuariosPermisos WHERE idusuario=" & lbId.Text & "", modConexionServer.bdComunServer)
                For i = 0 To tbPermisos.Rows.Count - 1
                    If CBool(tbPermisos.Rows.Item(i).Item("papelera")) = False Then
                        Dim idEmpresa As Integer = tbPermisos.Rows.Item(i).Item("idempresa")
                        Dim permisoGeneral As String = tbPermisos.Rows.Item(i).Item("permisoGeneral")
                        Dim permisoIngresos As String = tbPermisos.Rows.Item(i).Item("permisoIngresos")
                        Dim permisoHospedaje As String = tbPermisos.Rows.Item(i).Item("permisoHospedaje")
                        Dim permisoVehiculosLogistica As String = tbPermisos.Rows.Item(i).Item("permisoVehiculosLogistica")
                        Dim permisoGastos As String = tbPermisos.Rows.Item(i).Item("permisoGastos")
                        Dim permisoRrhh As String = tbPermisos.Rows.Item(i).Item("permisoRrhh")
                        Dim permisoContabilidad As String = tbPermisos.Rows.Item(i).Item("permisoContabilidad")
                        Dim permisoObligaciones As String = tbPermisos.Rows.Item(i).Item("permisoObligaciones")
                        Dim permisoComunicaciones As String = tbPermisos.Rows.Item(i).Item("permisoComunicaciones")
                        Dim permisoAlmacen As String = tbPermisos.Rows.Item(i).Item("permisoAlmacen")
                        Dim permisoExtintores As String = tbPermisos.Rows.Item(i).Item("permisoExtintores")
                        Dim permisoAcademia As String = tbPermisos.Rows.Item(i).Item("permisoAcademia")
                        Dim permisoSoporteContabilidad As String = tbPermisos.Rows.Item(i).Item("permisoSoporteContabilidad")
                        ' The INSERT lists its columns in a different order from the reads above,
                        ' so a new module column has to be matched by name in both places.
                        modConexionServer.execSql("INSERT INTO usuariosPermisos (idusuario, idempresa, permisoGeneral, permisoIngresos, permisoHospedaje, permisoVehiculosLogistica, permisoAlmacen, permisoExtintores, permisoGastos, permisoAcademia, permisoRrhh, permisoContabilidad, permisoSoporteContabilidad, permisoObligaciones, permisoComunicaciones) VALUES (" & lbId.Text & ", " & idEmpresa & ", '" & permisoGeneral & "', '" & permisoIngresos & "', '" & permisoHospedaje & "', '" & permisoVehiculosLogistica & "', '" & permisoAlmacen & "', '" & permisoExtintores & "', '" & permisoGastos & "', '" & permisoAcademia & "', '" & permisoRrhh & "', '" & permisoContabilidad & "', '" & permisoSoporteContabilidad & "','" & permisoObligaciones & "', '" & permisoComunicaciones & "')", modConexionServer.bdComunServer)
                    End If
                Next
                ' The form is disposed only after every write has run; a failed check leaves it
                ' open for correction.
                Me.Dispose()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds tbPermisos from nothing, which discards any rows it already held. The column names
    ''' must match the ones gravar reads and the usuariosPermisos columns. nuevo is passed unchanged
    ''' to each modLogin loader.
    ''' </summary>
    Friend Sub cargarModulos(nuevo As Boolean)
        tbPermisos = New DataTable
        tbPermisos.Columns.Add("idempresa", GetType(Integer))
        tbPermisos.Columns.Add("nombreEmpresa", GetType(String))
        tbPermisos.Columns.Add("cif", GetType(String))
        tbPermisos.Columns.Add("permisoGeneral", GetType(String))
        tbPermisos.Columns.Add("permisoIngresos", GetType(String))
        tbPermisos.Columns.Add("permisoHospedaje", GetType(String))
        tbPermisos.Columns.Add("permisoVehiculosLogistica", GetType(String))
        tbPermisos.Columns.Add("permisoAlmacen", GetType(String))
        tbPermisos.Columns.Add("permisoExtintores", GetType(String))
        tbPermisos.Columns.Add("permisoGastos", GetType(String))
        tbPermisos.Columns.Add("permisoAcademia", GetType(String))
        tbPermisos.Columns.Add("permisoRrhh", GetType(String))
        tbPermisos.Columns.Add("permisoContabilidad", GetType(String))
        tbPermisos.Columns.Add("permisoSoporteContabilidad", GetType(String))
        tbPermisos.Columns.Add("permisoObligaciones", GetType(String))
        tbPermisos.Columns.Add("permisoComunicaciones", GetType(String))
        tbPermisos.Columns.Add("papelera", GetType(Boolean))
        ' Every optional tab is removed first and added back only for modules the licence enables,
        ' so the tab order follows the order of the entries in the file. The general tab is never
        ' removed, and Rrhh is always added last.
        tcPermisos.TabPages.Remove(tpIngresos)
        tcPermisos.TabPages.Remove(tpHospedaje)
        tcPermisos.TabPages.Remove(tpExtintores)
        tcPermisos.TabPages.Remove(tpAcademia)
        tcPermisos.TabPages.Remove(tpVehiculosLogistica)
        tcPermisos.TabPages.Remove(tpGastos)
        tcPermisos.TabPages.Remove(tpAlmacen)
        tcPermisos.TabPages.Remove(tpRrhh)
        tcPermisos.TabPages.Remove(tpContabilidad)
        tcPermisos.TabPages.Remove(tpObligaciones)
        tcPermisos.TabPages.Remove(tpComunicaciones)

        Dim rutaFile As String = My.Application.Info.DirectoryPath & "\" & modLicencia.ficheroLicencia
        Dim rs As DESCryptoServiceProvider = New DESCryptoServiceProvider
        ' Key and IV are both the ASCII bytes of modLicencia.claveDesencriptado. DES needs exactly
        ' 8 bytes, so a string of any other length makes this assignment throw.
        rs.Key = System.Text.Encoding.ASCII.GetBytes(modLicencia.claveDesencriptado)
        rs.IV = System.Text.Encoding.ASCII.GetBytes(modLicencia.claveDesencriptado)
        Dim fs As FileStream = New FileStream(rutaFile, FileMode.Open, FileAccess.Read)
        Dim rd As ICryptoTransform = rs.CreateDecryptor()
        Dim cs As CryptoStream = New CryptoStream(fs, rd, CryptoStreamMode.Read)
        Dim sr As StreamReader = New StreamReader(cs)
        ' The first six decrypted lines are read and ignored; module entries begin at the seventh
        ' line.
        sr.ReadLine()
        sr.ReadLine()
        sr.ReadLine()
        sr.ReadLine()
        sr.ReadLine()
        sr.ReadLine()
        Dim gen As Boolean = False
        ' Each remaining line is split on '>' into a name and a value; a line whose name matches
        ' no case is skipped.
        Dim linea = sr.ReadLine()
        Do While linea IsNot Nothing
            Dim permisos() As String = linea.Split(">")
            Select Case permisos(0)
                Case "GENERAL"
                    ' The whole value must convert to a number; zero or less leaves the module
                    ' hidden.
                    If CDbl(permisos(1)) > 0 Then
                        ' gen records whether the part before the first comma is greater than 4:
                        ' "5" gives True and "4" gives False. It later chooses the Rrhh value.
                        gen = CDbl(permisos(1).Split(",")(0)) > 4

                        ' GENERAL has no tab to add; its grid is filled where it already is.
                        modLogin.cargarGeneral(dgvGeneral, permisos(1), nuevo)
                    End If
                Case "INGRESOS"
                    If CDbl(permisos(1)) > 0 Then
                        tcPermisos.TabPages.Add(tpIngresos)
                        modLogin.cargarModuloIngresos(dgvIngresos, permisos(1), nuevo)
                    End If
                Case "SEGURIDAD Y EXTINCION"
                    If CDbl(permisos(1)) > 0 Then
                        tcPermisos.TabPages.Add(tpExtintores)
                        modLogin.cargarModuloExtintores(dgvExtintores, permisos(1), nuevo)
                    End If
                Case "ACADEMIA"
                    If CDbl(permisos(1)) > 0 Then
                        tcPermisos.TabPages.Add(tpAcademia)
                        modLogin.cargarModuloAcademia(dgvAcademia, permisos(1), nuevo)
                    End If
                Case "HOSPEDAJE"
                    If CDbl(permisos(1)) > 0 Then
                        tcPermisos.TabPages.Add(tpHospedaje)
                        modLogin.cargarModuloHospedaje(dgvHospedaje, permisos(1), nuevo)
                    End If
                Case "VEHICULOS LOGISTICA"
                    If CDbl(permisos(1)) > 0 Then
                        tcPermisos.TabPages.Add(tpVehiculosLogistica)
                        modLogin.cargarModuloVehiculosLogistica(dgvVehiculosLogistica, permisos(1), nuevo)
                    End If
                Case "GASTOS"
                    If CDbl(permisos(1)) > 0 Then
                        tcPermisos.TabPages.Add(tpGastos)
                        modLogin.cargarModuloGastos(dgvGastos, permisos(1), nuevo)
                    End If
                Case "ALMACEN"
                    If CDbl(permisos(1)) > 0 Then
                        tcPermisos.TabPages.Add(tpAlmacen)
                        modLogin.cargarModuloAlmacen(dgvAlmacen, permisos(1), nuevo)
                    End If
                Case "CONTABILIDAD"
                    If CDbl(permisos(1)) > 0 Then
                        tcPermisos.TabPages.Add(tpContabilidad)
                        modLogin.cargarModuloContabilidad(dgvContabilidad, permisos(1), nuevo)
                    End If
                Case "OBLIGACIONES FISCALES"
                    If CDbl(permisos(1)) > 0 Then
                        tcPermisos.TabPages.Add(tpObligaciones)
                        modLogin.cargarModuloObligaciones(dgvObligaciones, permisos(1), nuevo)
                    End If
                Case "COMUNICACIONES"
                    If CDbl(permisos(1)) > 0 Then
                        tcPermisos.TabPages.Add(tpComunicaciones)
                        modLogin.cargarModuloComunicaciones(dgvComunicaciones, permisos(1), nuevo)
                    End If
            End Select
            linea = sr.ReadLine()
        Loop
        ' Closing the reader also closes the CryptoStream and the file stream beneath it.
        sr.Close()
        ' The Rrhh module is never read from the licence: it gets the fixed value "4004", or
        ' "6006" when the GENERAL value was above 4.
        Dim f As String = "4004"
        If gen Then
            f = "6006"
        End If
        tcPermisos.TabPages.Add(tpRrhh)
        modLogin.cargarModuloRrhh(dgvRrhh, f, nuevo)

    End Sub
    ''' <summary>
    ''' lbId must hold the id of an existing row, because Rows(0) throws when the query returns
    ''' nothing. cargarModulos must have run already, because the first company's permissions are
    ''' read from tbPermisos.
    ''' </summary>
    Public Sub cargar()
        Dim dr As DataRow = modConexionServer.consultar("SELECT * FROM usuarios WHERE id= " & lbId.Text & "", modConexionServer.bdComunServer).Rows(0)
        txtNombre.Text = dr.Item("nombre")
        ' Both password boxes receive the stored value, so gravar's match check passes unless the
        ' user changes one of them.
        txtClave1.Text = dr.Item("clave")
        txtClave2.Text = dr.Item("clave")
        If Not IsDBNull(dr.Item("email")) Then
            txtEmail.Text = dr.Item("email")
        End If
        txtLicencia.Text = dr.Item("idlicencia")
        ' When the record being edited is not the active user, the name, password and email boxes
        ' are locked; the licence and permissions stay editable.
        If lbId.Text <> modLicencia.RWUSUARIOACTIVO.Item("id") Then
            txtNombre.Enabled = False
            txtClave1.Enabled = False
            txtClave2.Enabled = False
            txtEmail.Enabled = False
        End If
        Dim permisosEmpresas As DataTable
        ' When permisoUsuarios(2) is set, every company the edited user has permissions for is
        ' listed. Otherwise only companies the active user also has a usuariosPermisos row for are
        ' listed.
        If permisoUsuarios(2) Then
            permisosEmpresas = modConexionServer.consultar("SELECT e.id AS idEmpresa, CONCAT(e.nombre, ' ', e.apellido1, ' ', e.apellido2) AS nombreEmpresa, e.cif, up.* FROM empresas e JOIN usuariosPermisos up ON e.id = up.idempresa WHERE up.idusuario =" & lbId.Text & "", modConexionServer.bdComunServer)
        Else
            permisosEmpresas = modConexionServer.consultar("SELECT e.id AS idEmpresa, CONCAT(e.nombre, ' ', e.apellido1, ' ', e.apellido2) AS nombreEmpresa, e.cif, up.* FROM empresas e JOIN usuariosPermisos up ON e.id = up.idempresa WHERE up.idusuario =" & lbId.Text & " And e.id IN ( SELECT idempresa FROM usuariosPermisos WHERE idusuario =" & modLicencia.RWUSUARIOACTIVO.Item("id") & " )", modConexionServer.bdComunServer)

        End If
        ' Each joined row goes to añadirEmpresa, and cargarEmpresas runs once after all of them
        ' have been added.
        For i = 0 To permisosEmpresas.Rows.Count - 1
            añadirEmpresa(permisosEmpresas.Rows.Item(i))
        Next
        cargarEmpresas()
        ' When at least one company is listed, the first is selected: lbFila is set to 0 and row 0
        ' of tbPermisos is shown, which pairs the first list item with the first table row.
        If lvEmpresas.Items.Count > 0 Then
            lbFila.Text = 0
            cargarPermisos(tbPermisos.Rows.Item(0))
            lvEmpresas.Items.Item(0).Selected = True
        End If
    End Sub
    ''' <summary>
    ''' Enter (character 13) saves, and Handled stops the keystroke from being processed any
    ''' further.
    ''' </summary>
    Private Sub txtClave1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtClave1.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This one handler serves both the name and the email boxes.
    ''' </summary>
    Private Sub txtNombre_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNombre.KeyPress, txtEmail.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
    End Sub
    Private Sub txtClave2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtClave2.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Disposing here frees the form's resources both when the user closes the window and when
    ''' gravar disposes it after a save.
    ''' </summary>
    Private Sub frmEditarUsuario_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
End Class
