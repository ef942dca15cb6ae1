' Decrypts a chosen license file with DES, using one string as both key and IV, and reads it as
' colon-separated field lines. When its application field matches TituloApp, the date and CIF go
' to public fields, the server and web service settings go to the control table, and the encrypted
' file is copied beside the executable before the form closes. Closing with no path and an empty
' lbDestino ends the application.
Imports System.Security.Cryptography
Imports System.IO

Public Class frmCargarFicheroLicencia

	Public fechaLicencia As String
	Public claveDesencriptado As String = "CLAVE___"
	Public cifAutorizado As String
	Private Sub btnBuscarLogo_Click(sender As System.Object, e As System.EventArgs) Handles btnBuscar.Click
		With ofdBuscar
			.Title = "Seleccionar fichero de licencia"
			.ShowDialog()

			If .FileName <> "" Then
				txtRuta.Text = ofdBuscar.FileName
			End If
		End With
	End Sub

	Private Sub btnAceptar_Click(sender As Object, e As System.EventArgs) Handles btnAceptar.Click

		Dim ficheroClave As String = txtRuta.Text
		Const clave As String = "CLAVE___" ' La clave debe ser la misma que se utiliza para encriptar el archivo
		Dim provedorDES As New DESCryptoServiceProvider

		' Estableciendo la clave y el vector de inicialización
		provedorDES.Key = System.Text.Encoding.ASCII.GetBytes(clave)
		' DES needs an 8-byte key and IV, so the string must yield exactly eight ASCII bytes.
		provedorDES.IV = System.Text.Encoding.ASCII.GetBytes(clave)

		If File.Exists(ficheroClave) Then
			' Cargando desde el archivo
			Dim archivoFS As New FileStream(ficheroClave, FileMode.Open, FileAccess.Read)

			' Desencriptando
			Dim desencriptado As ICryptoTransform = provedorDES.CreateDecryptor()
			Dim csDesencriptado As New CryptoStream(archivoFS, desencriptado, CryptoStreamMode.Read)

			' Leyendo desde el stream desencriptado
			Dim sr As New StreamReader(csDesencriptado)

			Dim aplicacion As String
			' Stays 3306 when the file has no puerto line or leaves it blank.
			Dim puerto As Integer = 3306
			Dim licencia As Integer
			Dim fecha As String
			Dim cif As String
			Dim webservice As String

			Dim linea As String
			Dim fichero As String

			Dim aclave() As String

			Dim campo As String
			Dim valor As String
			Dim servidor As String
			Dim contrasena As String
			Dim usuario As String

			linea = sr.ReadLine()
			Do Until linea Is Nothing
				aclave = linea.Split(":")
				campo = aclave(0)
				Select Case campo
					Case "idlicencia"
						licencia = aclave(1).Trim
					Case "aplicacion"
						aplicacion = aclave(1).Trim
					Case "fecha"
						fecha = aclave(1).Trim
					Case "cif"
						cif = aclave(1).Trim
					Case "conexion"
						valor = aclave(1).Trim
					Case "sevidor"
						servidor = aclave(1).Trim
					Case "usuario"
						usuario = aclave(1).Trim
					Case "contraseña"
						contrasena = aclave(1).Trim
					Case "puerto"
						If aclave(1).Trim = "" Then
							GoTo seguir
						End If
						puerto = aclave(1).Trim
					Case "webservice"

						If aclave(1).Trim <> "" Then
							webservice = aclave(1).Trim + ":" + aclave(2).Trim()

							If webservice = "https://servicio-antiguo.example" Then

								webservice = "https://servicio-nuevo.example"
							End If
						End If

				End Select
seguir:
				linea = sr.ReadLine()
			Loop
			archivoFS.Close()

			' A mismatch leaves the form open, with the database and the public fields untouched.
			If aplicacion <> TituloApp Then
				MsgBox("Fichero no valido", vbInformation, "Aviso")
				Exit Sub
			End If

			fechaLicencia = fecha
			cifAutorizado = cif

			' Single quotes are doubled so the text values stay valid SQL literals. With no WHERE
			' clause, every control row gets these values and a null idempresa.
			execSql("UPDATE control SET idlicencia=" & licencia & ", idempresa=Null, " & _
							" servidor='" & Replace(servidor, "'", "''") & "', usuarioservidor='" & Replace(usuario, "'", "''") & "', contrasenaservidor='" & Replace(contrasena, "'", "''") & "', puertoservidor=" & puerto & ", webservice='" & Replace(webservice, "'", "''") & "'")

			fichero = My.Application.Info.DirectoryPath & "\sendeiro.spl"

			If File.Exists(fichero) Then
				File.Delete(fichero)
			End If

			' The copy keeps the original encrypted bytes, not the decoded text.
			FileCopy(ficheroClave, fichero)

			Me.Close()
		End If


	End Sub

	Private Sub frmCargarFicheroLicencia_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		' Me.Close after a successful load reaches this handler with a path set, so it takes the
		' Dispose branch.
		If txtRuta.Text = "" Then
			If lbDestino.Text = "" Then
				End
			End If
		Else
			Me.Dispose()
		End If

	End Sub

	Private Sub frmCargarFicheroLicencia_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

		' Windows redirects Program Files writes from non-elevated programs into this per-user
		' VirtualStore folder, so an earlier copy may be found here.
		Dim fichero As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "VirtualStore\Program Files (x86)\Valdenor\ElreLix\sendeiro.spl")

		If File.Exists(fichero) Then
			txtRuta.Text = fichero
		End If

	End Sub
End Class
