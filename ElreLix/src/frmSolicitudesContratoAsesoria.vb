Imports System.ComponentModel

''' <summary>
''' Bandeja de las solicitudes de contrato que envían los clientes.
''' La asesoría las carga, ve cuáles siguen pendientes y las atiende.
''' </summary>
Public Class frmSolicitudesContratoAsesoria

    ''' <summary>
    ''' Solicitud que hay que tramitar en el programa al cerrar el formulario.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Friend Property SolicitudATramitar As Integer = 0

    ''' <summary>Empresa cliente de la solicitud que hay que tramitar.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Friend Property EmpresaATramitar As Integer = 0

    ''' <summary>Para no recargarla varias veces en el arranque.</summary>
    Private iniciado As Boolean = False

    ''' <summary>Fuente de las filas pendientes, compartida por todas las celdas.</summary>
    Private ReadOnly fuentePendiente As New Font("Segoe UI Semibold", 9)

    Public Sub New()
        InitializeComponent()
        estiloAsesoria(Me)
        ' Por defecto lo más útil: pendientes y en curso
        cbFiltro.SelectedIndex = 0
    End Sub

    Private Sub frmSolicitudesContratoAsesoria_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        fuentePendiente.Dispose()
    End Sub

    Private Sub frmSolicitudesContratoAsesoria_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        iniciado = True
        cargar()
    End Sub

    ''' <summary>
    ''' The constructor sets SelectedIndex to 0 before the form loads, which raises this event.
    ''' iniciado stays False until Load, so that first change does not load the list a second time.
    ''' </summary>
    Private Sub cbFiltro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbFiltro.SelectedIndexChanged
        If iniciado Then cargar()
    End Sub

    Private Sub btnActualizar_Click(sender As Object, e As EventArgs) Handles btnActualizar.Click
        cargar()
    End Sub

    ''' <summary>
    ''' Vuelve a cargar la rejilla conservando la selección.
    ''' </summary>
    Private Sub cargar()
        ' Read before DataSource is replaced, because the new table resets the current row and the
        ' previous id would be lost.
        Dim recordar As Integer = IdSeleccionada
        Dim origen As DataTable
        Try
            ' Index 0 is "Pendientes y en curso", so True asks only for open requests and "Todas"
            ' asks for all.
            origen = solicitudesAsesoria(cbFiltro.SelectedIndex = 0)
        Catch ex As Exception
            ' On error the grid keeps the rows it already showed.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Aviso")
            Exit Sub
        End Try

        ' Traducimos los códigos a texto legible para la asesoría
        ' y contamos los documentos adjuntos
        Dim tabla As New DataTable
        tabla.Columns.Add("id", GetType(Integer))
        tabla.Columns.Add("idempresa", GetType(Integer))
        tabla.Columns.Add("Recibida", GetType(String))
        tabla.Columns.Add("Empresa", GetType(String))
        tabla.Columns.Add("Tipo", GetType(String))
        tabla.Columns.Add("Trabajador", GetType(String))
        tabla.Columns.Add("Detalle", GetType(String))
        tabla.Columns.Add("Efectos", GetType(String))
        tabla.Columns.Add("Docs.", GetType(Integer))
        tabla.Columns.Add("Estado", GetType(String))

        For Each fila As DataRow In origen.Rows
            tabla.Rows.Add(fila("id"), fila("idempresa"),
                CDate(fila("fechaSolicitud")).ToString("dd/MM/yyyy HH:mm"),
                fila("empresa"), TipoDe(fila), fila("trabajador"),
                DescripcionCorta(fila), FechaPrincipal(fila),
                listaDocumentos(fila).Length, TextoEstado(CInt(fila("estado"))))
        Next

        ' These column names are the keys used by IdSeleccionada, the reselection loop and
        ' grid_CellFormatting, so renaming one breaks them.
        grid.DataSource = tabla
        grid.Columns("id").Visible = False
        grid.Columns("idempresa").Visible = False
        grid.Columns("Recibida").FillWeight = 60
        grid.Columns("Empresa").FillWeight = 120
        grid.Columns("Tipo").FillWeight = 55
        grid.Columns("Trabajador").FillWeight = 110
        grid.Columns("Detalle").FillWeight = 130
        grid.Columns("Efectos").FillWeight = 50
        grid.Columns("Docs.").FillWeight = 30
        grid.Columns("Estado").FillWeight = 50

        For Each fila As DataGridViewRow In grid.Rows
            If CInt(fila.Cells("id").Value) = recordar Then
                fila.Selected = True
                grid.CurrentCell = fila.Cells("Recibida")
                Exit For
            End If
        Next
    End Sub

    ''' <summary>Id de la solicitud marcada en la rejilla (0 si no hay).</summary>
    Private ReadOnly Property IdSeleccionada As Integer
        Get
            ' Before the first load the grid has no "id" column, so this returns 0 instead of
            ' failing.
            If grid.CurrentRow Is Nothing OrElse grid.CurrentRow.Index < 0 OrElse
                    grid.Columns("id") Is Nothing Then Return 0
            Return CInt(grid.CurrentRow.Cells("id").Value)
        End Get
    End Property

    ''' <summary>
    ''' Abre la ficha de la solicitud seleccionada para atenderla. Si se pide
    ''' tramitarla en el programa, cerramos la bandeja devolviendo la solicitud
    ''' y su empresa; si no, al volver recarga la bandeja para reflejar el
    ''' nuevo estado de la solicitud.
    ''' </summary>
    Private Sub abrir() Handles btnAbrir.Click
        If IdSeleccionada = 0 Then Exit Sub
        Using ficha As New frmFichaSolicitudContrato(IdSeleccionada)
            ficha.ShowDialog(Me)
            ' When the request is to be handled in the program, the form closes with OK and the
            ' caller reads SolicitudATramitar and EmpresaATramitar. The reload below is skipped.
            If ficha.TramitarEnPrograma Then
                SolicitudATramitar = ficha.IdSolicitud
                EmpresaATramitar = ficha.IdEmpresa
                DialogResult = DialogResult.OK
                Close()
                Exit Sub
            End If
        End Using
        cargar()
    End Sub

    Private Sub grid_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles grid.CellDoubleClick
        ' RowIndex is -1 on the header row, which must not open anything.
        If e.RowIndex >= 0 Then abrir()
    End Sub

    ''' <summary>
    ''' Las que siguen pendientes van en negrita, para que a simple vista se
    ''' vea qué falta.
    ''' </summary>
    Private Sub grid_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles grid.CellFormatting
        If e.RowIndex < 0 Then Exit Sub
        ' These texts must match what TextoEstado returns, or the state gets grey and no bold.
        ' Every cell of a pending row gets the bolder font, not just Estado.
        Dim estado As String = CStr(grid.Rows(e.RowIndex).Cells("Estado").Value)
        If estado = "Pendiente" Then
            e.CellStyle.Font = fuentePendiente
        End If
        If grid.Columns(e.ColumnIndex).Name = "Estado" Then
            Select Case estado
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
        End If
    End Sub
End Class
