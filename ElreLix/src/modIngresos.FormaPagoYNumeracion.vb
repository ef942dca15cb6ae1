' Builds a receipts listing report from a DataTable and exports it to PDF, either saving it to a
' given path or writing it to the temp folder and opening it with the shell. It also provides
' string helpers that zero-pad a number and put a number and its series in order, the latter
' driven by whether the configured series ends in an underscore. Two form helpers drive the
' payment UI: seleccionarFormaPago shows the panels each payment option needs and sets the
' installment count to zero. cambiarNumeroPlazos turns a count of 1 to 4 into visible term boxes.
' The remaining classes are thin ReportDocument subclasses that load a named .rpt file, each
' paired with a plain Component class.
Imports System.ComponentModel
Imports System
Imports System.IO
Imports System.Net.Mime.MediaTypeNames
Imports System.Drawing.Printing
Imports MailKit.Net.Smtp
Imports MimeKit

Imports MySql.Data.MySqlClient
Imports ElreLix.InformesCrystal
Imports ElreLix.Crystal
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports QRCoder
Imports ElreLix.modInterfaceReporting

Imports Spire.Pdf
Imports System.Runtime.CompilerServices

Partial Module modIngresos
    '/**************LISTADO 2013*************/
    Public Sub listadoRecibosPdf(ByVal tabla As Data.DataTable, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal ruta As String, ByVal accion As String)
        ' The disk destination and format options are filled in per branch below. formatOpts is
        ' never assigned to the report.
        Dim reportDefinido As New DiskFileDestinationOptions()
        Dim formatOpts As New PdfRtfWordFormatOptions

        Dim rpt As New rptListadoRecibos
        rpt.SetDataSource(tabla)

        ' The logo is chosen from the first row's idactividad, so an empty table throws here
        ' before anything is exported.
        rpt.SetParameterValue("img", obtenerLogo(CInt(tabla.Rows(0)("idactividad"))))
        rpt.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        rpt.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        rpt.SetParameterValue("prmFechaDesde", fechaDesde)
        rpt.SetParameterValue("prmFechaHasta", fechaHasta)
        ' The fiscal year comes from the start date, parsed with the current culture. For example,
        ' "15/03/2013" gives "2013".
        rpt.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))

        ' Any accion other than "Guardar" or "Abrir" exports nothing and only closes the report.
        Select Case accion
            Case "Guardar"
                ' Guardar writes to ruta exactly as given, overwriting any file already there.
                reportDefinido.DiskFileName = ruta
                With rpt.ExportOptions
                    .DestinationOptions = reportDefinido
                    .ExportFormatType = ExportFormatType.PortableDocFormat
                    .ExportDestinationType = ExportDestinationType.DiskFile
                    rpt.Export()
                End With

            Case "Abrir"
                Dim pr As Process
                ' Abrir always writes into the user's temp folder. An empty ruta becomes
                ' Temp\informe.pdf.
                If ruta = "" Then
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\informe.pdf"
                Else


                    ' Only the file name of ruta is kept. For example, "C:\Informes\recibos.pdf"
                    ' becomes Temp\recibos.pdf, so two listings with the same name share one temp
                    ' file.
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & System.IO.Path.GetFileName(ruta)
                End If

                Try
                    reportDefinido.DiskFileName = ruta
                    With rpt.ExportOptions
                        .DestinationOptions = reportDefinido
                        .ExportFormatType = ExportFormatType.PortableDocFormat
                        .ExportDestinationType = ExportDestinationType.DiskFile
                        rpt.Export()
                    End With


                Catch e As Exception
                    ' The export fails when a viewer still holds this same file open. The report is
                    ' then closed and nothing is opened.
                    MsgBox("Cierre el documento anteriormente abierto, para poder abrir este", vbInformation, "Aviso")
                    rpt.Close()
                    Exit Sub
                End Try

                ' UseShellExecute lets the operating system open the PDF with its associated
                ' viewer instead of running it as a program.
                pr = New Process()
                pr.StartInfo.CreateNoWindow = False
                pr.StartInfo.FileName = ruta
                pr.StartInfo.UseShellExecute = True
                pr.Start()
        End Select


        ' Closing releases the report's resources on both the save path and the open path. The
        ' Catch branch closes and exits on its own.
        rpt.Close()
    End Sub

    '###############################################################
    '                FUNCIONES SIN TRANSACCIONES SQL
    Friend Function formatoNumeroDigitos(ByVal numero As String, ByVal digitos As Integer)
        ' Adds zeros on the left until the length reaches digitos. For example, ("42", 5) gives
        ' "00042". Strings that are already long enough, and a digitos of zero or less, come back
        ' unchanged. No return type is declared, so callers receive an Object.
        While numero.Length < digitos
            numero = "0" + numero
        End While

        Return numero
    End Function

    ''' <summary>
    ''' By default the number comes before the series. If the predefined series ends in "_", the
    ''' series goes first. For example, ("A_", "00042", "A_") gives "A_00042", while ("", "00042",
    ''' "B") gives "00042B".
    ''' </summary>
    Friend Function ordenNumeroSerie(ByVal seriePerdefinida As String, ByVal numero As String, ByVal serie As String) As String
        Dim numeroSerie As String = numero & serie

        ' AndAlso checks for an empty string first, so Substring is never called on a zero-length
        ' series.
        If (seriePerdefinida <> "") AndAlso (seriePerdefinida.Substring(seriePerdefinida.Length - 1, 1) = "_") Then
            numeroSerie = serie & numero
        End If
        Return numeroSerie
    End Function

    ''' <summary>
    ''' Returns True only when the activity row exists, the column named by campoBaseDatos is not
    ''' null, and its value ends in "_". In that case the series is meant to precede the number,
    ''' matching the rule in ordenNumeroSerie.
    ''' </summary>
    Friend Function serieIquierda(ByVal idActividad As Integer, campoBaseDatos As String) As Boolean
        Dim serieAnterior As Boolean = False
        Dim serie As String = ""
        Dim dt As DataTable
        ' The column is read by name from SELECT *, so a campoBaseDatos that is not a column of
        ' empresa_actividades throws when the row is indexed.
        dt = consultar("SELECT * FROM empresa_actividades WHERE id=" & idActividad & "", bdComunServer)
        If dt.Rows.Count > 0 Then
            If Not IsDBNull(dt.Rows(0)(campoBaseDatos)) Then
                serie = CStr(dt.Rows(0)(campoBaseDatos))

                If (serie.Length > 0) Then
                    If serie.Substring(serie.Length - 1, 1) = "_" Then
                        serieAnterior = True
                    End If

                End If
            End If
        End If

        Return serieAnterior
    End Function

    '=================================================================

    '=================================================================
    '*********************FORMA DE PAGO E IBAN
    Friend Sub seleccionarFormaPago(ByVal txtFormaPago As ComboBox, ByVal pnPlazos As Panel, ByVal pnIbam As Panel, ByVal chImprIbam As CheckBox, ByVal chImprIbamTop As Integer, ByVal txtPlazos As NumericUpDown, ByVal txtCcc1 As TextBox, ByVal txtCcc2 As TextBox, ByVal txtCcc3 As TextBox, ByVal txtCcc4 As TextBox, ByVal txtCcc5 As TextBox, ByVal txtCcc6 As TextBox)
        ' Everything is hidden and the checkbox unchecked first, so each option below only turns
        ' on what it needs. chImprIbam may be Nothing, which is why it is checked before use.
        pnPlazos.Visible = False
        pnIbam.Visible = False
        If Not IsNothing(chImprIbam) Then
            chImprIbam.Visible = False
            chImprIbam.Checked = False

        End If

        ' The match is exact and case-sensitive. Text that matches no option leaves all panels
        ' hidden, and the installment count and account fields unchanged.
        Select Case txtFormaPago.Text
            Case "EFECTIVO"
                txtPlazos.Value = 0
                txtCcc1.Text = ""
                txtCcc2.Text = ""
                txtCcc3.Text = ""
                txtCcc4.Text = ""
                txtCcc5.Text = ""
                txtCcc6.Text = ""
            ' DOMICILIACION and GIRO BANCARIO are the only options that show the IBAN panel and
            ' keep the six account fields. Every other handled option clears them.
            Case "DOMICILIACION"
                txtPlazos.Value = 0
                pnPlazos.Visible = True
                pnIbam.Visible = True
            Case "TRANSFERENCIA"
                txtPlazos.Value = 0
                If Not IsNothing(chImprIbam) Then
                    chImprIbam.Visible = True
                    ' The checkbox is moved to the caller-supplied position, because the IBAN
                    ' panel stays hidden for transfers.
                    chImprIbam.Top = chImprIbamTop

                End If
                pnPlazos.Visible = True
                txtCcc1.Text = ""
                txtCcc2.Text = ""
                txtCcc3.Text = ""
                txtCcc4.Text = ""
                txtCcc5.Text = ""
                txtCcc6.Text = ""
            Case "PAGARE"
                txtPlazos.Value = 0
                pnPlazos.Visible = True
                txtCcc1.Text = ""
                txtCcc2.Text = ""
                txtCcc3.Text = ""
                txtCcc4.Text = ""
                txtCcc5.Text = ""
                txtCcc6.Text = ""
            Case "CHEQUE"
                txtPlazos.Value = 0
                txtCcc1.Text = ""
                txtCcc2.Text = ""
                txtCcc3.Text = ""
                txtCcc4.Text = ""
                txtCcc5.Text = ""
                txtCcc6.Text = ""
            Case "GIRO BANCARIO"
                txtPlazos.Value = 0
                pnPlazos.Visible = True
                pnIbam.Visible = True
                ' The focus goes to the second account box when the bank-draft option is chosen.
                txtCcc2.Focus()
            Case "TARJETA BCO"
                txtPlazos.Value = 0
                txtCcc1.Text = ""
                txtCcc2.Text = ""
                txtCcc3.Text = ""
                txtCcc4.Text = ""
                txtCcc5.Text = ""
                txtCcc6.Text = ""

            Case "CONFIRMING"
                txtPlazos.Value = 0
                pnPlazos.Visible = True
                txtCcc1.Text = ""
                txtCcc2.Text = ""
                txtCcc3.Text = ""
                txtCcc4.Text = ""
                txtCcc5.Text = ""
                txtCcc6.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Hides and clears all four term boxes, then shows as many as the count asks for, in 30-day
    ''' steps. For example, 3 gives 30, 60 and 90. A count of 0, or one above 4, leaves all four
    ''' hidden and empty.
    ''' </summary>
    Friend Sub cambiarNumeroPlazos(ByVal txtPlazos As NumericUpDown, ByVal txtPlazo1 As TextBox, txtPlazo2 As TextBox, txtPlazo3 As TextBox, txtPlazo4 As TextBox)
        txtPlazo1.Visible = False
        txtPlazo2.Visible = False
        txtPlazo3.Visible = False
        txtPlazo4.Visible = False
        txtPlazo1.Text = ""
        txtPlazo2.Text = ""
        txtPlazo3.Text = ""
        txtPlazo4.Text = ""

        Select Case txtPlazos.Value
            Case 1
                txtPlazo1.Visible = True
                txtPlazo1.Text = "30"
            Case 2
                txtPlazo1.Visible = True
                txtPlazo1.Text = "30"
                txtPlazo2.Visible = True
                txtPlazo2.Text = "60"

            Case 3
                txtPlazo1.Visible = True
                txtPlazo1.Text = "30"
                txtPlazo2.Visible = True
                txtPlazo2.Text = "60"
                txtPlazo3.Visible = True
                txtPlazo3.Text = "90"
            Case 4
                txtPlazo1.Visible = True
                txtPlazo1.Text = "30"
                txtPlazo2.Visible = True
                txtPlazo2.Text = "60"
                txtPlazo3.Visible = True
                txtPlazo3.Text = "90"
                txtPlazo4.Visible = True
                txtPlazo4.Text = "120"
        End Select

    End Sub


End Module
''' <summary>
''' Each report class passes its .rpt file name to the ReportDocument constructor, so creating one
''' with New loads that layout, as rptListadoRecibos is used above.
''' </summary>
Public Class rptPedido
    Inherits ReportDocument
    Public Sub New()
        MyBase.New("rptPedido.rpt")
    End Sub
End Class
''' <summary>
''' ToolboxItem(False) keeps the component out of the designer toolbox. The class only calls the
''' base constructor and holds no report of its own.
''' </summary>
<ToolboxItem(False)>
Public Class CachedrptPedido
    Inherits Component
    Public Sub New()
        MyBase.New()
    End Sub
End Class
Public Class rptPresupuesto2_rod
    Inherits ReportDocument
    Public Sub New()
        MyBase.New("rptPresupuesto2_rod.rpt")
    End Sub
End Class
<ToolboxItem(False)>
Public Class CachedrptPresupuesto2_rod
    Inherits Component
    Public Sub New()
        MyBase.New()
    End Sub
End Class
Public Class rptPresupuestoExt3
    Inherits ReportDocument
    Public Sub New()
        MyBase.New("rptPresupuestoExt3.rpt")
    End Sub
End Class
<ToolboxItem(False)>
Public Class CachedrptPresupuestoExt3
    Inherits Component
    Public Sub New()
        MyBase.New()
    End Sub
End Class
Public Class rptPresupuestoExt3valdenor
    Inherits ReportDocument
    Public Sub New()
        MyBase.New("rptPresupuestoExt3valdenor.rpt")
    End Sub
End Class
<ToolboxItem(False)>
Public Class CachedrptPresupuestoExt3valdenor
    Inherits Component
    Public Sub New()
        MyBase.New()
    End Sub
End Class
Public Class rptPresupuestoExt3Rojo
    Inherits ReportDocument
    Public Sub New()
        MyBase.New("rptPresupuestoExt3Rojo.rpt")
    End Sub
End Class
<ToolboxItem(False)>
Public Class CachedrptPresupuestoExt3Rojo
    Inherits Component
    Public Sub New()
        MyBase.New()
    End Sub
End Class

''' <summary>
''' Follows the same pairing as the classes above: a ReportDocument bound to rptFacturaExt3Rojo.rpt
''' plus a hidden Component.
''' </summary>
Public Class rptFacturaExt3Rojo
    Inherits ReportDocument
    Public Sub New()
        MyBase.New("rptFacturaExt3Rojo.rpt")
    End Sub
End Class
<ToolboxItem(False)>
Public Class CachedrptFacturaExt3Rojo
    Inherits Component
    Public Sub New()
        MyBase.New()
    End Sub
End Class
''' <summary>
''' The last pair loads rptProforma2_rod.rpt in the same way and adds no parameters or data of its
''' own.
''' </summary>
Public Class rptProforma2_rod
    Inherits ReportDocument
    Public Sub New()
        MyBase.New("rptProforma2_rod.rpt")
    End Sub
End Class
<ToolboxItem(False)>
Public Class CachedrptProforma2_rod
    Inherits Component
    Public Sub New()
        MyBase.New()
    End Sub
End Class
