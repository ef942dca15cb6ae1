<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmEditarFacturaPiezas
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    '''''''''''''''''''''''''''''''' FACTURAS '''''''''''''''''''''''''''''''
#Region "FACTURAS"

    ''' <summary>
    ''' This table is Friend, so other code in the assembly can reach it. It is not created here and
    ''' holds Nothing until something assigns it.
    ''' </summary>
    Friend tbFacturas As DataTable

#Region "LAYOUT"

#End Region

#End Region

    ''' <summary>
    ''' Every control field above is Nothing until this call returns. Any setup that reads or
    ''' changes the controls must come after InitializeComponent.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Only dispose the container when called from Dispose(), not from the finalizer
            ' (disposing = False), because other managed objects may already be finalized by then.
            ' components stays Nothing when the form has no designer components that need the
            ' container, so the check also covers that case.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This sits in Finally so the base Form still releases its handle and child controls
            ' even if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
