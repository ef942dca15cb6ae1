' Opens an Excel workbook chosen by the user and passes its first worksheet to an import sub-form
' embedded in the panel pnImportacion. The document-type selector decides which sub-form fills the
' panel. Choosing a file then opens the workbook and asks that sub-form to fill its column lists.
' A sub-form must be loaded before the file is chosen, or the workbook is opened but no columns
' are filled. Closing the form closes the workbook and disposes the form.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel

Public Class frmImportarExcel
    Private _xlApp As Excel.Application
    ''' <summary>
    ''' The Excel instance is created by CrearExcel on first use and then reused for every later
    ''' file.
    ''' </summary>
    Private ReadOnly Property xlApp As Excel.Application
        Get
            If _xlApp Is Nothing Then
                _xlApp = CrearExcel()
            End If
            Return _xlApp
        End Get
    End Property
    Private xlWorkBook As Excel.Workbook
    Private xlWorkSheet As Excel.Worksheet

    Sub cargarActividades()
        Dim dt As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = dt
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        ' The loop stops at the first row flagged principal, so that activity becomes the selected
        ' one; if no row is flagged, the selection is left to the data binding.
        For i As Integer = 0 To dt.Rows.Count - 1
            If CBool(dt.Rows(i)("principal")) Then txtActividad.SelectedValue = dt.Rows(i)("id") : Exit Sub
        Next
    End Sub

    Private Sub btnBuscarLogo_Click(sender As Object, e As EventArgs) Handles btnBuscarRuta.Click
        With ofdBuscarRuta
            .Title = "Seleccionar logotipo de empresa"
            ' FileName is cleared first, so a cancelled dialog leaves it empty and txtRuta keeps
            ' its earlier path, which is then opened again.
            .FileName = ""
            .ShowDialog()
        End With

        If ofdBuscarRuta.FileName <> "" Then txtRuta.Text = ofdBuscarRuta.FileName

        Dim ubicacion As String = txtRuta.Text
        If ubicacion <> "" Then
            xlWorkBook = xlApp.Workbooks.Open(ubicacion)
            xlWorkSheet = xlWorkBook.Worksheets(1)

            ' Because cargarFormulario clears the panel before adding a sub-form, the panel holds
            ' at most one control and index 0 is that sub-form.
            If pnImportacion.Controls.Count > 0 Then
                Select Case pnImportacion.Controls.Item(0).Name
                    Case "frmImportarLibroFacturas"
                        With CType(pnImportacion.Controls.Item(0), frmImportarLibroFacturas)
                            .xlWorkSheet = xlWorkSheet
                            .rellenarColumnas()
                        End With
                    Case "frmImportarDiario"
                        With CType(pnImportacion.Controls.Item(0), frmImportarDiario)
                            .xlWorkSheet = xlWorkSheet
                            ' The active tab decides which column set is filled: 0 for entries, 1
                            ' for bank and 2 for payroll. Any other index fills nothing.
                            Select Case .tabDiario.SelectedIndex
                                Case 0
                                    .rellenarColumnasAsiento()
                                Case 1
                                    .rellenarColumnasBanco()
                                Case 2
                                    .rellenarColumnasNominas()
                            End Select
                        End With
                End Select
            End If
        End If
    End Sub

    Private Sub txtTipoDocumento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoDocumento.SelectedIndexChanged
        ' The Focused check means only a change made by the user reloads the sub-form, not a
        ' change made in code.
        If txtTipoDocumento.Focused Then
            cargarFormulario(txtTipoDocumento.Text)
        End If
    End Sub
    ''' <summary>
    ''' A document type that matches no case leaves the panel as it is. The invoice types pass their
    ''' text on, while the journal types pass a fixed key.
    ''' </summary>
    Friend Sub cargarFormulario(tipoDocumento As String)
        Select Case tipoDocumento
            Case "Fact. Recibida"
                pnImportacion.Controls.Clear()
                Dim frmImportacionFactura As New frmImportarLibroFacturas()
                ' A Form can only be added to another control's Controls collection once TopLevel
                ' is False.
                frmImportacionFactura.TopLevel = False
                frmImportacionFactura.cargarConfiguracion(tipoDocumento)
                pnImportacion.Controls.Add(frmImportacionFactura)
                frmImportacionFactura.Show()

            Case "Fact. Expedida"
                pnImportacion.Controls.Clear()
                Dim frmImportacionFactura As New frmImportarLibroFacturas()
                frmImportacionFactura.TopLevel = False
                frmImportacionFactura.cargarConfiguracion(tipoDocumento)
                pnImportacion.Controls.Add(frmImportacionFactura)
                frmImportacionFactura.Show()

            Case "Nomina"
                pnImportacion.Controls.Clear()
                Dim frmImportacionDiario As New frmImportarDiario()
                frmImportacionDiario.TopLevel = False
                frmImportacionDiario.cargarConfiguracion("Nomina")
                pnImportacion.Controls.Add(frmImportacionDiario)
                frmImportacionDiario.Show()
            Case "Apunte"
                pnImportacion.Controls.Clear()
                Dim frmImportacionDiario As New frmImportarDiario()
                frmImportacionDiario.TopLevel = False
                frmImportacionDiario.cargarConfiguracion("Apunte")
                pnImportacion.Controls.Add(frmImportacionDiario)
                frmImportacionDiario.Show()
        End Select
    End Sub
    Private Sub frmImportarExcel1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' xlWorkBook is Nothing if no file was ever opened, and any error from Close is ignored so
        ' that the form still closes.
        Try
            xlWorkBook.Close()
        Catch ex As Exception

        End Try
        Me.Dispose()
    End Sub

    Private Sub frmImportarExcel1_Load(sender As Object, e As EventArgs) Handles Me.Load
    End Sub
End Class
