Imports System.Security.Cryptography.X509Certificates
Public Class frmCertificadosElectronicos
    ''' <summary>
    ''' The current user's personal store, opened read-only at the start of each cargarDatos call
    ''' and closed at its end.
    ''' </summary>
    Dim store As New X509Store(StoreName.My, StoreLocation.CurrentUser)
    Friend Sub cargarDatos()
        lvListado.Items.Clear()
        store.Open(OpenFlags.ReadOnly)
        Dim j As Integer = 0
        ' Counts every certificate in the store, listed or not, so a row's first column is the
        ' certificate's position in the store.
        Dim idCert As Integer = 0
        For i = 0 To store.Certificates.Count - 1
            If store.Certificates(i).Subject.Contains("C=ES") Then

                Dim root() As String = store.Certificates(i).Subject.Split(", ")
                For Each line In root 'Dividimos las lineas en caracter coma
                    ' Each part is trimmed before comparing, so spaces left by the split don't
                    ' matter; reaching a blank or one of these parts first means the certificate
                    ' gets no row.
                    If line.Trim = "" _
                        Or line.Trim = "O=FNMT" _
                        Or line.Trim = "CN=AC FNMT Usuarios" _
                        Or line.Trim = "O=FNMT-RCM" _
                        Or line.Trim = "CN=AC Representación" Then
                        Exit For
                    ElseIf line.Trim.Substring(0, 2) = "O=" Then
                        lvListado.Items.Add(idCert)
                        lvListado.Items(j).SubItems.Add(line.Trim.Replace("O=", ""))
                        lvListado.Items(j).SubItems.Add(store.Certificates(i).NotAfter)
                        ' Keeps the certificate on the row so the double-click handler can read it
                        ' back.
                        lvListado.Items(j).Tag = store.Certificates(i)
                        Exit For
                    ElseIf line.Trim.Substring(0, 3) = "CN=" Then
                        lvListado.Items.Add(idCert)
                        lvListado.Items(j).SubItems.Add(line.Trim.Replace("CN=", ""))
                        lvListado.Items(j).SubItems.Add(store.Certificates(i).NotAfter)
                        lvListado.Items(j).Tag = store.Certificates(i)
                        Exit For
                    End If
                Next
                ' Keeps j equal to the index the next added row will get.
                j = lvListado.Items.Count
            End If
            idCert += 1
        Next
        store.Close()
    End Sub
    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lvListado.SelectedIndexChanged

    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        ' Only the first selected row is used.
        If lvListado.SelectedIndices.Count > 0 Then
            Dim index As Integer = lvListado.SelectedIndices(0)
            Dim selectedCert As X509Certificate2 = CType(lvListado.Items(index).Tag, X509Certificate2)
            Console.WriteLine("Cert ID (Thumbprint): " & selectedCert.Thumbprint)
        End If
    End Sub

End Class
