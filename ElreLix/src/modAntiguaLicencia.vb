' Carries an old encrypted licence into the current scheme: migrar first applies the permissions
' in the licence file already on disk, then replaces that file with a newer one from an SFTP
' server and copies its licence id into the server database. Both readers decrypt the file with
' DES, using the same ASCII bytes of claveDesencriptado as key and IV, and read fixed lines in
' order: aplicacion, fecha, cif, then either idlicencia or a run of permiso lines. Results go to
' shared globals (IDLICENCIA, fechaLicencia, the PERMISO_CONEXION flags) and to every row of
' usuarios in bdComunServer.
Imports System.IO
Imports System.Reflection
Imports System.Security
Imports System.Security.Cryptography
Imports Renci.SshNet
Imports Renci.SshNet.Sftp
Imports System.Data
Module modAntiguaLicencia

    ''' <summary>
    ''' Order matters: the permissions come from the licence that is on disk now, before
    ''' descargarLicenciaNueva deletes and overwrites that same path.
    ''' </summary>
    Friend Sub migrar(ByVal directorioLicencia As String)
        actualizarPermisos(directorioLicencia)
        descargarLicenciaNueva(directorioLicencia)
    End Sub
    Private Sub descargarLicenciaNueva(ByVal directorioLicencia As String)
        Dim Dir_Ftp As String = "203.0.113.10"
        Dim Port As Integer = 22
        Dim Usuario_Ftp As String = "licencia"
        Dim Password_Ftp As String = "<SFTP_PASSWORD>"
        Dim path_servidor As String = "/var/www/vhosts/licencias.example/httpdocs/licencias/"

        Dim client As New SftpClient(Dir_Ftp, Port, Usuario_Ftp, Password_Ftp)
        ' Nothing is downloaded unless the empresas table holds at least one row.
        Dim dtEmpresa As DataTable = modConexionServer.consultar("SELECT * FROM empresas", bdComunServer)
        If dtEmpresa.Rows.Count <> 0 Then
            Try
                client.Connect()
                For Each fichero As SftpFile In client.ListDirectory(path_servidor)
                    ' Remote names are read as "<app>_<cif>.<ext>"; for "X_123.ssp" parte(0) is
                    ' "X" and parte(1) is "123.ssp". A name with no "_" has no parte(1), so the
                    ' exception ends the whole loop and only its message is shown.
                    Dim parte As String() = fichero.Name.Split("_")
                    If parte(0) = TituloApp Then
                        ' The cif is parte(1) with ".ssp" and ".xml" removed; the file is taken
                        ' only when that cif exists in empresas.
                        Dim dtEmpresaParaLicencia As DataTable = modConexionServer.consultar("SELECT * FROM empresas WHERE cif='" & parte(1).Replace(".ssp", "").Replace(".xml", "").Trim.Replace("\", "\\").Replace("'", "''") & "'", bdComunServer)
                        If dtEmpresaParaLicencia.Rows.Count <> 0 Then
                            ' Every match writes to the same local path, so with several matches
                            ' the last one listed is what remains on disk.
                            If File.Exists(directorioLicencia) = True Then
                                File.Delete(directorioLicencia)
                            End If
                            Dim fs As New FileStream(directorioLicencia, FileMode.Create)
                            client.DownloadFile(path_servidor & parte(0) & "_" & parte(1), fs)
                            fs.Close()
                            ' The id is read right after each download, so IDLICENCIA and usuarios
                            ' end up holding the id of the last file taken.
                            actualizarLicencia(directorioLicencia)
                        End If
                    End If
                Next
                client.Disconnect()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Skips the first three lines and takes the fourth as "idlicencia:&lt;n&gt;". Any failure,
    ''' including a missing fourth line, closes the file and is ignored, leaving IDLICENCIA
    ''' unchanged.
    ''' </summary>
    Private Sub actualizarLicencia(ByVal directorioLicencia As String)
        Dim dessProv As New DESCryptoServiceProvider
        ' DES needs 8-byte keys and IVs, so claveDesencriptado must encode to exactly 8 ASCII
        ' bytes or this assignment throws.
        dessProv.Key = System.Text.Encoding.ASCII.GetBytes(claveDesencriptado)
        dessProv.IV = System.Text.Encoding.ASCII.GetBytes(claveDesencriptado)

        If System.IO.File.Exists(directorioLicencia) = True Then


            Dim fs As New FileStream(directorioLicencia, FileMode.Open, FileAccess.Read)
            Dim encr As ICryptoTransform = dessProv.CreateDecryptor()
            Dim encStream As New CryptoStream(fs, encr, CryptoStreamMode.Read)

            Try
                'LEEMOS EL FICHERO)
                Dim strReader As New StreamReader(encStream)
                strReader.ReadLine()
                strReader.ReadLine()
                strReader.ReadLine()
                IDLICENCIA = strReader.ReadLine.Replace("idlicencia:", "").Trim
                ' The statement has no WHERE clause, so the id goes to every user row.
                modConexionServer.execSql("UPDATE usuarios SET idlicencia=" & IDLICENCIA & "", bdComunServer)
                fs.Close()
            Catch ex As Exception
                fs.Close()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' No existence check is made here; a missing file throws at the FileStream, before the Try,
    ''' out to the caller of migrar.
    ''' </summary>
    Private Sub actualizarPermisos(ByVal directorioLicencia As String)
        Dim dessProv As New DESCryptoServiceProvider
        dessProv.Key = System.Text.Encoding.ASCII.GetBytes(claveDesencriptado)
        dessProv.IV = System.Text.Encoding.ASCII.GetBytes(claveDesencriptado)

        Dim fs As New FileStream(directorioLicencia, FileMode.Open, FileAccess.Read)
        Dim encr As ICryptoTransform = dessProv.CreateDecryptor()
        Dim encStream As New CryptoStream(fs, encr, CryptoStreamMode.Read)

        Try
            'LEEMOS EL FICHERO)
            Dim strReader As New StreamReader(encStream)
            Dim aplicacionLicencia As String = strReader.ReadLine.Replace("aplicacion:", "").Trim
            ' A licence for another application ends the method with no changes written.
            If aplicacionLicencia <> TituloApp Then
                Exit Sub
            End If
            'LEEMOS FECHA
            fechaLicencia = strReader.ReadLine.Replace("fecha:", "").Trim
            'LEEMOS CIF
            strReader.ReadLine.Replace("cif:", "").Trim
            Dim permisoPrimeraLinea As String = strReader.ReadLine
            ' A fourth line starting with "permiso:" marks a permission-style licence, and
            ' IDLICENCIA is set to 0.
            If permisoPrimeraLinea.Substring(0, 8) = "permiso:" Then
                IDLICENCIA = 0
            End If
            Dim conexion As String = permisoPrimeraLinea.Replace("conexion:", "").Trim
            Dim permisoGeneralLicencia As String = "0"
            Dim permisoIngresosLicencia As String = "0"
            Dim permisoGastosLicencia As String = "0"
            Dim permisoRrhhLicencia As String = "0"
            Dim permisoContabilidadLicencia As String = "0"
            Dim permisoObligacionesLicencia As String = "0"

            ' The loop starts from the fourth line itself, so that line is also read as a
            ' permission, and it runs until ReadLine returns Nothing at the end of the file.
            While Not permisoPrimeraLinea Is Nothing

                ' Keeps the code in front of the separator: "permiso:CT->x" gives "CT". Codes the
                ' Select does not list are skipped.
                Dim permiso As String = permisoPrimeraLinea.Replace("permiso:", "").Trim.Split("->")(0)
                Select Case permiso

                    ' The three connection codes only ever set their flags to True; nothing here
                    ' sets them back to False.
                    Case "CN_LC"
                        PERMISO_CONEXION_LOCAL = True
                    Case "CN_RMT"
                        PERMISO_CONEXION_REMOTA = True
                    Case "CN_DM"
                        PERMISO_CONEXION_DEMOSTRACION = True
                    Case "CN"
                        permisoGeneralLicencia = "77777"
                    Case "IG"
                        permisoIngresosLicencia = "77777777"
                    Case "GT"
                        permisoGastosLicencia = "777"
                    Case "RH"
                        permisoRrhhLicencia = "777"
                    Case "CT"
                        permisoContabilidadLicencia = "7777777"
                    Case "OB"
                        permisoObligacionesLicencia = "777777777"

                End Select
                permisoPrimeraLinea = strReader.ReadLine
            End While
            strReader.Close()
            ' Areas whose code was not found stay at "0"; all six columns are written to every row
            ' of usuarios.
            modConexionServer.execSql("UPDATE usuarios SET permisoGeneral='" & permisoGeneralLicencia & "'," & _
                    " permisoIngresos='" & permisoIngresosLicencia & "'," & _
                    " permisoGastos='" & permisoGastosLicencia & "'," & _
                    " permisoRrhh='" & permisoRrhhLicencia & "'," & _
                    " permisoContabilidad='" & permisoContabilidadLicencia & "'," & _
                    " permisoObligaciones='" & permisoObligacionesLicencia & "'", bdComunServer)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Module
