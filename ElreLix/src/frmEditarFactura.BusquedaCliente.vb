' Loads a customer into the invoice being edited from the txtCif box. F4 there opens a modal
' customer list, and leaving the box reloads the customer through cargarCliente.
Imports System.Data.OleDb
Imports System.IO.Compression
Imports System.Net.Mail
Imports ElreLix.frmFacturaCliente
Imports ElreLix.frmPresupuestoCliente
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.pdf.draw
Imports iTextSharp.text.pdf.PdfContentByte
Imports MySql.Data.MySqlClient
Imports Renci.SshNet.Messages
Imports Salvar.Win32
Imports Spire.Pdf
Imports Spire.Pdf.AutoNumber
Imports Spire.Pdf.Fields
Imports Spire.Pdf.Grid
Imports Spire.Pdf.Printing
Imports Spire.Pdf.Widget
Imports Spire.Pdf.Xfa
Imports MailKit
Imports MailKit.Security
Imports MimeKit
Partial Public Class frmEditarFactura
    Inherits System.Windows.Forms.Form

    Private Sub txtCif_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCif.KeyDown

        Select Case e.KeyCode
            Case Keys.F4
                buscarListaClientes() 'Buscar cliente
        End Select

    End Sub
    ''' <summary>
    ''' Opens frmListadoClientesMecanica only when lbDestino.Text is exactly "mecanica", otherwise
    ''' frmListadoClientes. It tags the list with "editarFactura" before ShowDialog. Because the
    ''' dialog is modal, cargarCliente(True) runs only after it closes.
    ''' </summary>
    Public Sub buscarListaClientes()
        If lbDestino.Text = "mecanica" Then
            With frmListadoClientesMecanica
                .lbDestino.Text = "editarFactura"
                .ShowDialog()
            End With
        Else
            With frmListadoClientes
                .lbDestino.Text = "editarFactura"
                .ShowDialog()
            End With
        End If
        cargarCliente(True)

    End Sub

    ''' <summary>
    ''' Leaving txtCif reloads the customer with False, unlike the True passed after the F4 list.
    ''' </summary>
    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        cargarCliente(False)
    End Sub
End Class
