' Finds, downloads and launches application updates kept in a directory on an SFTP server, with
' the connection settings held in module fields. BuscarNuevaActualizacion picks the
' highest-versioned file for a given base name that is newer than the running version;
' descargarActualizacion streams that file to a fixed temp MSI path; ejecutarActualizacion runs
' msiexec on that same path and ends the program. They are meant to be called in that order,
' linked by the returned file name and the shared RutaActualizacion path.
Imports System.ComponentModel
Imports System.IO
Imports Renci.SshNet
Imports Renci.SshNet.Sftp


Module modActualizaciones
    Private servidor As String = "203.0.113.10"
    Private puerto As Integer = 22
    Private usuario As String = "usuario_repositorio"
    Private contraseña As String = "CONTRASEÑA_SFTP"
    Private DIRECTORIOACTUALIZACIONES As String = "httpdocs/actualizaciones"


    ''' <summary>
    ''' Returns the file name of the newest matching update, or "" when none is newer. The version
    ''' is the text after the last underscore: with fichero "ElreLix", current "Version: 1.5" and
    ''' files ElreLix_1.4, ElreLix_2.0, ElreLix_1.8, the result is ElreLix_2.0. AndAlso stops at the
    ''' name check, so only matching names are converted with CDbl; a non-numeric suffix on a
    ''' matching name throws, shows the message and keeps the best match found so far.
    ''' </summary>
    Public Function BuscarNuevaActualizacion(versionActual As String, fichero As String) As String
        Dim nombrearchivo As String = ""
        Dim versionMayor As Double = 0
        Using Sftp As New SftpClient(servidor, puerto, usuario, contraseña)

        Try
            Sftp.Connect()

            For Each archivo As SftpFile In Sftp.ListDirectory(DIRECTORIOACTUALIZACIONES)
                Dim idioma As String() = archivo.Name.Split("_")
                If archivo.Name.Replace("_" & idioma(idioma.Length - 1), "") = fichero AndAlso CDbl(versionActual.Replace("Version: ", "")) < CDbl(idioma(idioma.Length - 1)) AndAlso (nombrearchivo = "" OrElse CDbl(idioma(idioma.Length - 1)) > versionMayor) Then
                    nombrearchivo = archivo.Name
                    versionMayor = CDbl(idioma(idioma.Length - 1))
                End If
            Next
            Sftp.Disconnect()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        End Using
        Return nombrearchivo
    End Function

    ' Ruta local donde se guarda la actualización descargada
    Private ReadOnly Property RutaActualizacion As String
        Get
            ' Shared by the download and the installer launch, so both always refer to the same
            ' file.
            Return Path.Combine(Path.GetTempPath(), "actualizacion_ElreLix.msi")
        End Get
    End Property


    Public Sub descargarActualizacion(archivoActualizacion As String)
        ' Descarga robusta para SFTP grandes (evita RAM alta y archivos corruptos)
        Dim rutaDestino As String = RutaActualizacion
        ' The download goes to a ".part" file that is renamed only after the size check, so the
        ' MSI path never holds a partial download.
        Dim rutaTemporal As String = rutaDestino & ".part"

        Try
            ' Borrar restos de descargas anteriores
            If File.Exists(rutaDestino) Then File.Delete(rutaDestino)
            If File.Exists(rutaTemporal) Then File.Delete(rutaTemporal)

            Using Sftp As New SftpClient(servidor, puerto, usuario, contraseña)
                Sftp.Connect()
                Dim rutaFicheroServidor As String = DIRECTORIOACTUALIZACIONES & "/" & archivoActualizacion
                Dim tamañoServidor As Long = Sftp.GetAttributes(rutaFicheroServidor).Size

                ' Descarga por streaming al disco (sin cargar el fichero completo en RAM)
                Using flujoLocal As New FileStream(rutaTemporal, FileMode.Create, FileAccess.Write, FileShare.None)
                    Sftp.DownloadFile(rutaFicheroServidor, flujoLocal)
                    flujoLocal.Flush(True)
                End Using

                Sftp.Disconnect()

                ' Verificar integridad comparando tamaños antes de publicar el fichero
                Dim tamañoLocal As Long = New FileInfo(rutaTemporal).Length
                ' A server size of 0 skips the comparison.
                If tamañoServidor > 0 AndAlso tamañoLocal <> tamañoServidor Then
                    File.Delete(rutaTemporal)
                    Throw New IOException("La descarga de la actualización está incompleta (" & tamañoLocal & " de " & tamañoServidor & " bytes). Vuelva a intentarlo.")
                End If
            End Using

            ' File.Move fails if the target exists, which is why it was deleted first.
            File.Move(rutaTemporal, rutaDestino)
        Catch ex As Exception
            ' Errors are only shown to the user; the caller cannot tell whether the download
            ' succeeded.
            MsgBox(ex.Message)
        End Try


    End Sub




    ''' <summary>
    ''' Completion handler for an asynchronous download: hides the progress bar and moves the notice
    ''' into its place.
    ''' </summary>
    Sub FileDownloadComplete(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        With frmPrincipal
            .pbDescarga.Visible = False
            .lbNotificaDescargaActualizacion.Left = .pbDescarga.Left
            .lbNotificaDescargaActualizacion.Text = "La descargar ha finalizado, ya puede ejecutar la actualización"
        End With
    End Sub

    ''' <summary>
    ''' Fails with a message when the download is missing or empty; otherwise starts the installer
    ''' and ends the process at once with End, which skips the normal form closing events.
    ''' </summary>
    Public Sub ejecutarActualizacion()
        Dim rutaInstalador As String = RutaActualizacion

        'Mostrar error si el archivo de actualización no existe en el directorio
        If (Not System.IO.File.Exists(rutaInstalador) OrElse (New System.IO.FileInfo(rutaInstalador)).Length = 0) Then
            MsgBox("No se encuentra la actualización descargada. Vuelva a descargarla.")
            Exit Sub
        End If

        'Ejecutar actualización
        AbrirConShell("msiexec.exe", "/i """ & rutaInstalador & """")

        'Cerrar ElreLix para permitir la actualización
        End
    End Sub
End Module
