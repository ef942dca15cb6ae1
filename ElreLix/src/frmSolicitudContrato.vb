''' <summary>
''' Shows the contract requests returned by solicitudesEmpresa in a grid, reshaped into a display
''' table, with buttons to file Alta, Baja or Modificación requests, view one in detail and cancel
''' one. Form load, refresh, a new-request dialog closed with OK, a cancellation attempt and outside
''' calls to consultarSolicitudes all end in cargarMias, which rebuilds the whole table. The hidden
''' id column links the selected row to leer and anularPorCliente. The Estado texts must match the
''' cases in grid_CellFormatting for the colours to apply.
''' </summary>
Public Class frmSolicitudContrato

    Public Sub New()
        InitializeComponent()
        estiloAsesoria(Me)
    End Sub

    ''' <summary>
    ''' Friend entry point that lets other forms force a reload of the list.
    ''' </summary>
    Friend Sub consultarSolicitudes()
        cargarMias()
    End Sub

    Private Sub frmSolicitudContrato_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        cargarMias()
    End Sub

    Private Sub btnAlta_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAlta.Click
        nuevaSolicitud("Alta")
    End Sub
    Private Sub btnBaja_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBaja.Click
        nuevaSolicitud("Baja")
    End Sub
    Private Sub btnModificacion_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnModificacion.Click
        nuevaSolicitud("Modificación")
    End Sub

    ''' <summary>
    ''' The list is reloaded only when the dialog returns OK. The Using block disposes the dialog on
    ''' any result.
    ''' </summary>
    Private Sub nuevaSolicitud(ByVal tipo As String)
        Using f As New frmNuevaSolicitudContrato(tipo)
            If f.ShowDialog(Me) = DialogResult.OK Then
                cargarMias()
            End If
        End Using
    End Sub

    Private Sub btnActualizar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnActualizar.Click
        cargarMias()
    End Sub

    ''' <summary>
    ''' If loading fails, the message is shown and the grid keeps whatever it displayed before.
    ''' </summary>
    Private Sub cargarMias()
        Dim t As DataTable
        Try
            t = solicitudesEmpresa()
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, "Aviso")
            Exit Sub
        End Try

        Dim vista As New DataTable()
        vista.Columns.Add("id", GetType(Integer))
        vista.Columns.Add("Fecha", GetType(String))
        vista.Columns.Add("Tipo", GetType(String))
        vista.Columns.Add("Trabajador", GetType(String))
        vista.Columns.Add("Detalle", GetType(String))
        vista.Columns.Add("Efectos", GetType(String))
        vista.Columns.Add("Estado", GetType(String))
        vista.Columns.Add("Respuesta de la asesoría", GetType(String))
        For Each fila As DataRow In t.Rows
            ' Each source row becomes display strings. Line breaks written as CRLF in respuesta
            ' become spaces so the answer fits one grid line, but a bare LF is left as is.
            vista.Rows.Add(fila("id"),
                CDate(fila("fechaSolicitud")).ToString("dd/MM/yyyy HH:mm"),
                TipoDe(fila),
                fila("trabajador"),
                DescripcionCorta(fila),
                FechaPrincipal(fila),
                TextoEstado(CInt(fila("estado"))),
                fila("respuesta").ToString().Replace(vbCrLf, " "))
        Next
        ' These names must match the columns added above. A column missing from this lookup fails
        ' at run time.
        grid.DataSource = vista
        grid.Columns("id").Visible = False
        grid.Columns("Fecha").FillWeight = 60
        grid.Columns("Tipo").FillWeight = 55
        grid.Columns("Trabajador").FillWeight = 110
        grid.Columns("Detalle").FillWeight = 120
        grid.Columns("Efectos").FillWeight = 50
        grid.Columns("Estado").FillWeight = 50
        grid.Columns("Respuesta de la asesoría").FillWeight = 150
        ' Errors here are swallowed, so a failure after loading never hides the list that is
        ' already shown.
        Try
            marcarVistasPorCliente()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub grid_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles grid.CellFormatting
        ' A header row has index -1, so it is skipped along with every column except Estado.
        If e.RowIndex < 0 OrElse grid.Columns(e.ColumnIndex).Name <> "Estado" Then Exit Sub
        Select Case CStr(e.Value)
            Case "Pendiente"
                e.CellStyle.ForeColor = Color.DarkOrange
            Case "En curso"
                e.CellStyle.ForeColor = Color.RoyalBlue
            Case "Realizada"
                e.CellStyle.ForeColor = Color.SeaGreen
            Case "Rechazada"
                e.CellStyle.ForeColor = Color.Firebrick
            Case Else
                e.CellStyle.ForeColor = Color.Gray
        End Select
        e.CellStyle.Font = New Font("Segoe UI Semibold", 9.0F)
    End Sub
    Private ReadOnly Property IdSeleccionada() As Integer
        Get
            ' Returns 0 when no row is selected. Callers treat 0 as nothing to act on.
            If grid.CurrentRow Is Nothing Then Return 0
            Return CInt(grid.CurrentRow.Cells("id").Value)
        End Get
    End Property

    Private Sub grid_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grid.CellDoubleClick
        ' Double-clicks on the header row are ignored.
        If e.RowIndex >= 0 Then verDetalle()
    End Sub
    Private Sub btnVerSolicitud_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnVerSolicitud.Click
        verDetalle()
    End Sub
    Private Sub verDetalle()
        If IdSeleccionada = 0 Then Exit Sub
        Using f As New frmSolicitudContratoDetalle(leer(IdSeleccionada))
            f.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btnAnular_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAnular.Click
        If IdSeleccionada = 0 Then Exit Sub
        If MsgBox("¿Anular la solicitud seleccionada?", vbQuestion + vbYesNo, "Solicitud de contrato") <> MsgBoxResult.Yes Then Exit Sub
        ' When anularPorCliente returns False, the explanation is shown. The list is reloaded
        ' either way so the grid matches the stored state.
        If anularPorCliente(IdSeleccionada) = False Then
            MsgBox("Solo se pueden anular las solicitudes pendientes. Si la asesoría ya la está tramitando, contacte con ella.", vbInformation, "Aviso")
        End If
        cargarMias()
    End Sub

End Class
