Imports System.IO
Imports System.Security.Cryptography

Public Class frmlogin
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        aceptar()
    End Sub
    Private Sub frmlogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim dt As DataTable
        Select Case True
            Case PERMISO_CONEXION_LOCAL
                dt = modConexionServer.consultar("SELECT * FROM usuarios", bdComunServer)
            Case PERMISO_CONEXION_REMOTA
                dt = modConexionServer.consultar("SELECT * FROM usuarios WHERE idlicencia=" & IDLICENCIA & "", bdComunServer)
        End Select
        'SI SELECCIONE LA CONEXION REMOTA Y TAMBIEN TENGO UN FICHERO LOCAL APUNTANDO AL SERVIDOR ESTO DARA UN ERROR 
        If dt.Rows.Count = 0 Then
            txtUsuario.Items.Add("SUPERVISOR")
            txtUsuario.Text = "SUPERVISOR"
        Else
            'cargamos los usuarios
            If dt.Rows.Count = 0 Then
                txtUsuario.Items.Add("SUPERVISOR")
                txtUsuario.Text = "SUPERVISOR"
            Else
                With txtUsuario
                    .DataSource = dt
                    .ValueMember = "id"
                    .DisplayMember = "nombre"
                End With
                Dim row As DataRow = modConexionApp.consultar("SELECT * FROM control").Rows(0)
                txtUsuario.SelectedValue = row("idusuario")

                If Not IsDBNull(row("claveusuario")) Then
                    txtClave.Text = row("claveusuario")
                    chRecordarClave.Checked = True
                    btnAceptar.Select()
                End If

            End If
        End If
    End Sub
    Sub aceptar()

        If txtUsuario.Text = "" Then
            MsgBox("Ponga el usuario", vbInformation + vbOKOnly, "Aviso")
            txtUsuario.Focus()
            Return
        End If
        If txtClave.Text = "" Then
            MsgBox("Ponga la clave", vbInformation + vbOKOnly, "Aviso")
            txtClave.Focus()
            Return
        End If

        Dim dt As DataTable
        If txtUsuario.Text = "SUPERVISOR" Then

            If txtClave.Text = "@#6Z" Then
                With frmEditarUsuario
                    Call usuarioProvisional()
                    .cargarModulos(True)
                    .tcPermisos.Visible = True
                    .dgvGeneral.Rows(0).Cells(2).Value = True
                    .dgvGeneral.Rows(0).Cells(2).ReadOnly = True
                    .dgvGeneral.Rows(0).Cells(3).Value = True
                    .dgvGeneral.Rows(0).Cells(3).ReadOnly = True
                    .txtLicencia.Text = IDLICENCIA
                    .ShowDialog()

                    Select Case True
                        Case PERMISO_CONEXION_LOCAL
                            dt = modConexionServer.consultar("SELECT * FROM usuarios", bdComunServer)
                        Case PERMISO_CONEXION_REMOTA
                            dt = modConexionServer.consultar("SELECT * FROM usuarios WHERE idlicencia=" & IDLICENCIA & "", bdComunServer)
                    End Select

                    If dt.Rows.Count > 0 Then
                        execSql("UPDATE control SET idusuario=" & dt.Rows(0).Item("id") & "")
                        frmPrincipal.lbUsuario.Text = dt.Rows(0).Item("nombre")
                        RWUSUARIOACTIVO = dt.Rows(0)
                    Else
                        End
                    End If
                End With
            Else
                MsgBox("La contraseña es invalida, la aplicacion no se iniciará", vbInformation + vbOKOnly, "Aviso")
            End If

        Else
            Dim usuarioSql As String = txtUsuario.Text.Replace("\", "\\").Replace("'", "''")
            Dim claveSql As String = txtClave.Text.Replace("\", "\\").Replace("'", "''")
            dt = modConexionServer.consultar("SELECT * FROM usuarios WHERE nombre='" & usuarioSql & "' AND clave='" & claveSql & "' AND idlicencia=" & IDLICENCIA & "", bdComunServer)

            If dt.Rows.Count > 0 Then
                frmPrincipal.lbUsuario.Text = txtUsuario.Text

                Dim c As String = ""
                If chRecordarClave.Checked Then
                    c = txtClave.Text
                End If

                execSql("UPDATE control SET idusuario=" & txtUsuario.SelectedValue & ", claveusuario='" & c.Replace("'", "''") & "'")

                RWUSUARIOACTIVO = dt.Rows(0)
            Else
                MsgBox("La contraseña es invalida, la aplicacion no se iniciará", vbInformation + vbOKOnly, "Aviso")
            End If
        End If

        Dispose()
    End Sub

    Private Sub txtClave_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtClave.KeyPress
        If e.KeyChar = vbCr Then
            aceptar()
            e.Handled = True
        End If
    End Sub
    Private Sub usuarioProvisional()
        ' creamos un usuario temporal entre otras cosas porque no tenemos la conexion de la licencia todavia
        'si se ha creado el fichero de la licencia entonces lo recuperamos su clave de desencriptado de haberlo hecho mal tendra clave aleatoria y nunca podremos desencriptarlo llevando esto probablemnte a errores de conexión
        Dim File1 As String = My.Application.Info.DirectoryPath & "\" & ficheroLicencia
        Dim sReader1 As StreamReader
        Dim oDesCryptoSvc As DESCryptoServiceProvider = New DESCryptoServiceProvider
        oDesCryptoSvc.Key = System.Text.Encoding.ASCII.GetBytes(claveDesencriptado)
        oDesCryptoSvc.IV = System.Text.Encoding.ASCII.GetBytes(claveDesencriptado)
        Dim oFileStrm1 As FileStream = New FileStream(File1, FileMode.Open, FileAccess.Read)
        Dim oTransf1 As ICryptoTransform = oDesCryptoSvc.CreateDecryptor
        Dim oCryptoStrm1 As CryptoStream = New CryptoStream(oFileStrm1, oTransf1, CryptoStreamMode.Read)

        sReader1 = New StreamReader(oCryptoStrm1)
        '-nombreEmpresa-nombreComercial-numEmpleados-cif-telefono-email
        Call sReader1.ReadLine()
        Call sReader1.ReadLine()
        Call sReader1.ReadLine()
        Call sReader1.ReadLine()
        Call sReader1.ReadLine()
        Call sReader1.ReadLine()
        Dim dt As New DataTable
        dt.Columns.Add("id", GetType(Integer))
        dt.Columns.Add("idempresa", GetType(Integer))
        dt.Columns.Add("nombreEmpresa", GetType(String))
        dt.Columns.Add("cif", GetType(String))
        dt.Columns.Add("permisoGeneral", GetType(String))
        dt.Columns.Add("permisoIngresos", GetType(String))
        dt.Columns.Add("permisoHospedaje", GetType(String))
        dt.Columns.Add("permisoVehiculosLogistica", GetType(String))
        dt.Columns.Add("permisoAlmacen", GetType(String))
        dt.Columns.Add("permisoExtintores", GetType(String))
        dt.Columns.Add("permisoGastos", GetType(String))
        dt.Columns.Add("permisoAcademia", GetType(String))
        dt.Columns.Add("permisoRrhh", GetType(String))
        dt.Columns.Add("permisoContabilidad", GetType(String))
        dt.Columns.Add("permisoSoporteContabilidad", GetType(String))
        dt.Columns.Add("permisoObligaciones", GetType(String))
        dt.Columns.Add("permisoComunicaciones", GetType(String))
        dt.Columns.Add("empresas", GetType(Integer))
        dt.Columns.Add("papelera", GetType(Boolean))
        'extras
        dt.Columns.Add("nombre", GetType(String))
        Dim permisoGeneralP As String = "0"
        Dim permisoIngresosP As String = "0"
        Dim permisoHospedajeP As String = "0"
        Dim permisoVehiculosLogisticaP As String = "0"
        Dim permisoAlmacenP As String = "0"
        Dim permisoExtintoresP As String = "0"
        Dim permisoGastosP As String = "0"
        Dim permisoAcademiaP As String = "0"
        Dim permisoRrhhP As String = "0"
        Dim permisoContabilidadP As String = "0"
        Dim permisoSoporteContabilidadP As String = "0"
        Dim permisoObligacionesP As String = "0"
        Dim permisoComunicacionesP As String = "0"

        Do
            Dim datoMl As String = sReader1.ReadLine
            If datoMl Is Nothing Then Exit Do
            Dim ar() As String = datoMl.Split(">")
            Select Case ar(0)
                Case "GENERAL"
                    permisoGeneralP = ar(1)
                Case "INGRESOS"
                    permisoIngresosP = ar(1)
                Case "SEGURIDAD Y EXTINCION"
                    permisoExtintoresP = ar(1)
                Case "ACADEMIA"
                    permisoAcademiaP = ar(1)
                Case "HOSPEDAJE"
                    permisoHospedajeP = ar(1)
                Case "VEHICULOS LOGISTICA"
                    permisoVehiculosLogisticaP = ar(1)
                Case "GASTOS"
                    permisoGastosP = ar(1)
                Case "ALMACEN"
                    permisoAlmacenP = ar(1)
                Case "RRHH"
                    permisoRrhhP = ar(1)
                Case "CONTABILIDAD"
                    permisoContabilidadP = ar(1)
                Case "OBLIGACIONES FISCALES"
                    permisoObligacionesP = ar(1)
                Case "COMUNICACIONES"
                    permisoComunicacionesP = ar(1)
            End Select

        Loop
        sReader1.Close()
        Dim soportecontabilidadP As String = "0"
        dt.Rows.Add(0, 0, "", "", permisoGeneralP, permisoIngresosP, permisoHospedajeP, permisoVehiculosLogisticaP, permisoAlmacenP, permisoExtintoresP, permisoGastosP, permisoAcademiaP, permisoRrhhP, permisoContabilidadP, soportecontabilidadP, permisoObligacionesP, permisoComunicacionesP, 0, False, frmPrincipal.lbUsuario.Text)

        RWUSUARIOACTIVO = dt.Rows(0)
    End Sub

    Private Sub txtUsuario_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtUsuario.SelectedIndexChanged

    End Sub

End Class
