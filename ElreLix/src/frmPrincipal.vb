' Holds the main window's designer-backed controls and the state for a request bell: a 30-second
' timer, a busy flag, the last announced request, a tray icon and window flashing. The Verifactu
' menu item opens a modal declaration form with the version that the window displays.
Imports System.Data.Common
Imports System.IO
Imports System.Net.Mail
Imports System.Security.Cryptography

Imports MySql.Data.MySqlClient

Imports Renci.SshNet

Imports ElreLix.clases
Imports ElreLix.DeclaracionResponsableVerifactu

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SolicitudDeCertificadoDeEstarElCorrienteConAEATToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CertificadosTributariosIAEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CertificadosTributariosContratistasYSubcontratistasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SolicitudDeCertificadosEInformesDeEstarAlCorrienteEnLasObligacionesDeLaSeguridadSocialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegistroDeApoderamientosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnComprobarImpuestos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPdfNotificaciones As System.Windows.Forms.Button
    Friend WithEvents sfdPdf As System.Windows.Forms.SaveFileDialog

    Dim fecha As String
    Dim campanaSolicitudes As BotonCampana
    ''' <summary>
    ''' The interval is in milliseconds, so once enabled this timer ticks every 30 seconds.
    ''' </summary>
    Private WithEvents tmSolicitudesContrato As New Timer With {.Interval = 30000}
    Private consultandoCampana As Boolean = False
    Private ultimaSolicitudAvisada As Integer = -1
    Private avisoWindows As NotifyIcon
    ''' <summary>
    ''' Win32 call that flashes the window caption or taskbar button, as set in the FLASHWINFO
    ''' structure passed by reference.
    ''' </summary>
    Private Declare Function FlashWindowEx Lib "user32" (ByRef pwfi As FLASHWINFO) As Boolean

    Private Sub DeclaraciónResposableVerifactuToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeclaraciónResposableVerifactuToolStripMenuItem.Click
        ' A label text of "Version: 1.2.3" becomes "1.2.3": the case-sensitive Replace drops the
        ' prefix and Trim removes the space left behind. Using disposes the dialog, because a form
        ' shown with ShowDialog is not disposed when it closes.
        Using declaracion As New frmDeclaracionResponsable(lbVersion.Text.Replace("Version:", "").Trim())
            declaracion.ShowDialog()
        End Using
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally ensures the base form still disposes even if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
