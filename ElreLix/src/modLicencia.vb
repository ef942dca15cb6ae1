' Loads licence settings from a DES-encrypted key:value text file beside the executable and turns
' them into module-wide permission flags, a licence id and a trial message. validarLicencia clears
' the three permission flags and asks for a file through a dialog when none exists. It then calls
' interpretarFichero, which fills IDLICENCIA, fechaLicencia and the flags. For demonstration
' licences it counts the trial days left; once they run out, it asks for a new file and validates
' again.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Module modLicencia
    Public ficheroLicencia As String = "sendeiro.spl"
    Public claveDesencriptado As String = "XXXXXXXX"
    Public fechaCaducidad As Date
    Private diasPrueva As Integer = 30
    Public comunicacion As String = ""
    Public conexionAntigua As Boolean

    Public fechaLicencia As String
    Public IDLICENCIA As Integer
    Public RWUSUARIOACTIVO As DataRow
    Public PERMISO_CONEXION_LOCAL As Boolean
    Public PERMISO_CONEXION_REMOTA As Boolean
    Public PERMISO_CONEXION_DEMOSTRACION As Boolean

    Friend Sub validarLicencia()
        Dim directorioLicencia As String = My.Application.Info.DirectoryPath & "\" & ficheroLicencia

        ' interpretarFichero sets only the connection flag it finds, so clearing all three first
        ' stops a repeated validation from keeping earlier permissions.
        PERMISO_CONEXION_LOCAL = False
        PERMISO_CONEXION_REMOTA = False
        PERMISO_CONEXION_DEMOSTRACION = False

        If File.Exists(directorioLicencia) Then
            interpretarFichero(directorioLicencia)

        Else
            frmCargarFicheroLicencia.ShowDialog()
            interpretarFichero(directorioLicencia)
        End If
        comunicacion = ""

        If PERMISO_CONEXION_DEMOSTRACION Then
            ' Days left is the trial end (licence date plus 30 days) minus today, so a licence
            ' dated ten days ago gives 20, and one dated 35 days ago gives -5.
            Dim dias As Integer = CInt(DateDiff(DateInterval.Day, Date.Now, CDate(fechaLicencia).AddDays(diasPrueva)))
            If dias < 0 Then
                MsgBox("El periodo de demostración ha finalizado", MsgBoxStyle.Information, "Aviso")
                frmCargarFicheroLicencia.ShowDialog()
                ' Runs the whole check again on the newly loaded file.
                validarLicencia()

            End If


            comunicacion = comunicacion & "Versión en periodo de prueva, quedan " & dias & " para su finalización"

        End If

    End Sub

    Function interpretarFichero(directorioLicencia As String) As String
        Dim password As String = "XXXXXXXX"

        ' Key and IV both come from the same ASCII bytes, so the password must be exactly eight
        ' ASCII characters to fit a DES key.
        Dim DES As New DESCryptoServiceProvider()
        DES.Key = ASCIIEncoding.ASCII.GetBytes(password)
        DES.IV = ASCIIEncoding.ASCII.GetBytes(password)

        If Not File.Exists(directorioLicencia) Then
            End
        End If

        Dim fs As New FileStream(directorioLicencia, FileMode.Open, FileAccess.Read)
        Dim descrypt As ICryptoTransform = DES.CreateDecryptor()
        Dim cs As CryptoStream = New CryptoStream(fs, descrypt, CryptoStreamMode.Read)
        Dim tr As TextReader = New StreamReader(cs)
        Dim tipoConexion As String = Nothing
        Dim CIF As String = Nothing
        Dim directorioBd As String = Nothing


        Dim lineaFichero As String = tr.ReadLine
        Do While lineaFichero IsNot Nothing
            ' Only the text before the first colon picks the case and only the next segment is
            ' read, so a value that contains a colon is cut at it.
            Dim lineaFicheroSplit = lineaFichero.Split(":")

            Select Case lineaFicheroSplit(0)
                Case "idlicencia"
                    IDLICENCIA = CInt(lineaFicheroSplit(1).Trim)
                Case "aplicacion"
                    ' A file issued for another application stops parsing and returns an empty
                    ' string, keeping whatever values were read before this line.
                    If lineaFicheroSplit(1).Trim <> TituloApp Then
                        fs.Close()
                        directorioBd = ""
                        Return directorioBd
                    End If
                Case "fecha"
                    fechaLicencia = lineaFicheroSplit(1).Trim
                Case "cif"
                    CIF = lineaFicheroSplit(1).Trim
                Case "conexion"
                    tipoConexion = lineaFicheroSplit(1).Trim
                Case "demostracion"
                    PERMISO_CONEXION_DEMOSTRACION = CBool(lineaFicheroSplit(1).Trim)
            End Select

            lineaFichero = tr.ReadLine
        Loop

        fs.Close()

        ' Older licences go to migrar instead of setting connection flags, and both dates are
        ' parsed with the current culture.
        If CDate(fechaLicencia) < CDate("20/11/2021") Then
            fs.Close()
            migrar(directorioLicencia)
        Else

            Select Case tipoConexion
                Case "LOCAL"
                    PERMISO_CONEXION_LOCAL = True
                Case "REMOTA"
                    PERMISO_CONEXION_REMOTA = True

            End Select

            ' The result is the CIF, or Nothing when the file had no cif line.
            directorioBd = CIF

        End If
        Return directorioBd
    End Function

End Module
