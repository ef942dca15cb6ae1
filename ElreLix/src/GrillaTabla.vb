' Shows one server table in an editable grid with a toolbar for saving, deleting and reloading,
' and writes the user's edits back as SQL statements. Cargar builds a SELECT from ValoresFijos and
' FiltroExtra, binds the resulting DataTable, and then prepararColumnas swaps lookup columns for
' combo boxes and applies the titles, widths and hiding. Guardar walks the added, modified and
' deleted rows, sends one INSERT, UPDATE or DELETE per row keyed on the "id" column, and then
' reloads. Tabla, the lookups and the column settings must be set before Cargar, because they only
' take effect while columns are prepared. SqlValor turns every value into its SQL literal.
Imports System.ComponentModel

''' <summary>
''' Rejilla editable y genérica sobre una tabla del servidor.
''' </summary>
Public Class GrillaTabla
    Inherits UserControl

    ''' <summary>
    ''' Public so that callers can style the grid or handle its events directly.
    ''' </summary>
    Public ReadOnly Rejilla As New DataGridView
    Private ReadOnly barra As New FlowLayoutPanel
    Private ReadOnly lbTitulo As New Label
    Private ReadOnly btnGuardar As New Button, btnEliminar As New Button, btnRecargar As New Button

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Tabla As String = ""
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property BaseDatos As String = ""
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Orden As String = "id"
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FiltroExtra As String = ""

    ''' <summary>Columnas que se filtran siempre y se ocultan.</summary>
    Public ReadOnly Property ValoresFijos As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>Columnas que se ocultan al mostrar.</summary>
    Public ReadOnly Property ColumnasOcultas As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"id", "papelera", "sincronizado"}
    ''' <summary>
    ''' Header texts keyed by column name and applied in prepararColumnas.
    ''' </summary>
    Public ReadOnly Property Titulos As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' Column widths in pixels, keyed by column name.
    ''' </summary>
    Public ReadOnly Property Anchos As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>Columnas que se muestran como desplegable de valor y texto.</summary>
    Private ReadOnly lookups As New Dictionary(Of String, List(Of KeyValuePair(Of Object, String)))(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' Carries the current DataRow, or Nothing when the new-row placeholder or no row is selected.
    ''' </summary>
    Public Event FilaCambiada(ByVal fila As DataRow)
    Public Event Guardado()

    ''' <summary>
    ''' cargando silences FilaCambiada while rebinding; columnasPreparadas makes column preparation
    ''' run once per load.
    ''' </summary>
    Private tbDatos As DataTable
    Private cargando As Boolean, columnasPreparadas As Boolean

    Public Sub New()
        Dock = DockStyle.Fill
        barra.Dock = DockStyle.Top
        barra.Height = 34
        barra.Padding = New Padding(2)
        lbTitulo.AutoSize = True
        lbTitulo.Font = New Font(Font.FontFamily, 10, FontStyle.Bold)
        lbTitulo.Margin = New Padding(3, 8, 20, 0)
        lbTitulo.ForeColor = Color.FromArgb(38, 58, 85)
        For Each b In {btnGuardar, btnEliminar, btnRecargar}
            b.Height = 26
            b.Width = 95
        Next
        btnGuardar.Text = "Guardar"
        btnEliminar.Text = "Eliminar fila"
        btnRecargar.Text = "Recargar"
        AddHandler btnGuardar.Click, Sub() Guardar()
        AddHandler btnEliminar.Click, Sub() EliminarActual()
        AddHandler btnRecargar.Click, Sub() Cargar()
        barra.Controls.AddRange(New Control() {lbTitulo, btnGuardar, btnEliminar, btnRecargar})
        With Rejilla
            .Dock = DockStyle.Fill
            .AllowUserToAddRows = True
            .AllowUserToDeleteRows = True
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .RowHeadersWidth = 24
            .AutoGenerateColumns = True
            .BackgroundColor = SystemColors.Window
            .EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
        End With
        ' Swallows binding errors, such as a cell value missing from a combo list, instead of
        ' letting the grid throw.
        AddHandler Rejilla.DataError, Sub(s, e) e.ThrowException = False
        AddHandler Rejilla.CurrentCellChanged, AddressOf rejillaFilaCambiada
        AddHandler Rejilla.DataBindingComplete, Sub()
                                                    ' Covers the case where columns are generated after
                                                    ' Cargar's own check; the flag stops later binding
                                                    ' completions from preparing the columns again.
                                                    If Not columnasPreparadas AndAlso tbDatos IsNot Nothing AndAlso Rejilla.Columns.Count > 0 Then prepararColumnas()
                                                End Sub
        Controls.Add(Rejilla)
        ' Added last, the bar docks to the top first and the fill-docked grid takes the remaining
        ' space.
        Controls.Add(barra)
    End Sub

    ''' <summary>Título que aparece sobre la rejilla.</summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Titulo As String
        Get
            Return lbTitulo.Text
        End Get
        Set(ByVal value As String)
            lbTitulo.Text = value
        End Set
    End Property

    ''' <summary>Despliegue de valor y texto para una columna numérica.
    ''' Ej: Desplegable("activo", 0, "No", 1, "Sí"). Se aplica al preparar las columnas.</summary>
    Public Sub Desplegable(ByVal columna As String, ByVal ParamArray pares() As Object)
        Dim l As New List(Of KeyValuePair(Of Object, String))
        ' Reads the pairs two at a time, and a trailing unpaired element is ignored. For
        ' ("activo", 0, "No", 1, "Sí"), i takes 0 and 2, giving 0→"No" and 1→"Sí".
        For i = 0 To pares.Length - 2 Step 2
            l.Add(New KeyValuePair(Of Object, String)(pares(i), CStr(pares(i + 1))))
        Next
        ' Replaces any earlier list for the same column, with names compared case-insensitively.
        lookups(columna) = l
    End Sub

    ''' <summary>Despliegue usando los datos de una tabla.</summary>
    Public Sub Desplegable(ByVal columna As String, ByVal tabla As DataTable, ByVal campoValor As String, ByVal campoTexto As String, Optional ByVal textoVacio As String = Nothing)
        Dim l As New List(Of KeyValuePair(Of Object, String))
        ' The empty choice always uses the value 0.
        If textoVacio IsNot Nothing Then l.Add(New KeyValuePair(Of Object, String)(0, textoVacio))
        For Each r As DataRow In tabla.Rows
            ' Keys stay as raw objects; prepararColumnas converts them to the column's type.
            l.Add(New KeyValuePair(Of Object, String)(r(campoValor), r(campoTexto).ToString))
        Next
        lookups(columna) = l
    End Sub

    Public Sub Cargar()
        ' With no table set, nothing is queried and the grid keeps its current data.
        If Tabla = "" Then Exit Sub
        cargando = True
        Try
            Dim where As String = ""
            ' Each fixed value becomes an equality condition. {"empresa": 3} plus FiltroExtra
            ' "x>1" gives " WHERE empresa=3 AND (x>1)".
            For Each par In ValoresFijos
                where &= If(where = "", " WHERE ", " AND ") & par.Key & "=" & SqlValor(par.Value)
            Next
            If FiltroExtra <> "" Then where &= If(where = "", " WHERE ", " AND ") & "(" & FiltroExtra & ")"
            tbDatos = consultar("SELECT * FROM " & Tabla & where & " ORDER BY " & Orden, BaseDatos)
            ' Columns are made writable and nullable so that the grid can edit any cell and new
            ' rows may leave cells empty.
            For Each col As DataColumn In tbDatos.Columns
                col.ReadOnly = False
                col.AllowDBNull = True
            Next
            ' The handler is attached to each freshly loaded table and fills the fixed values into
            ' new rows.
            AddHandler tbDatos.TableNewRow, AddressOf nuevaFila
            ' Marks the loaded rows Unchanged so that GetChanges later reports only the user's
            ' edits.
            tbDatos.AcceptChanges()
            columnasPreparadas = False
            ' Unbinding and clearing first removes the generated and combo columns from the
            ' previous load.
            Rejilla.DataSource = Nothing
            Rejilla.Columns.Clear()
            Rejilla.DataSource = tbDatos
            If Rejilla.Columns.Count > 0 Then prepararColumnas()
        Finally
            ' Reset even if the query throws, so FilaCambiada is not left silenced.
            cargando = False
        End Try
        ' Raised after loading so that listeners see the row selected in the new data.
        rejillaFilaCambiada(Nothing, EventArgs.Empty)
    End Sub

    Private Sub prepararColumnas()
        columnasPreparadas = True
        ' Columnas de lista: se sustituye el texto por un desplegable.
        For Each par In lookups
            ' Lookups for columns the table lacks are skipped.
            If Not tbDatos.Columns.Contains(par.Key) Then Continue For
            Dim tipo As Type = tbDatos.Columns(par.Key).DataType
            Dim tabla As New DataTable
            tabla.Columns.Add("valor", tipo)
            tabla.Columns.Add("texto", GetType(String))
            For Each it In par.Value
                Try
                    ' Keys are converted to the column's own type so that ValueMember matches the
                    ' cell values; an Integer 1 becomes Int64 for a long column. Keys that cannot
                    ' be converted are dropped.
                    tabla.Rows.Add(Convert.ChangeType(it.Key, tipo, Globalization.CultureInfo.InvariantCulture), it.Value)
                Catch ex As Exception

                End Try
            Next
            Dim col = Rejilla.Columns(par.Key)
            ' Skips a column that is already a combo box, so it is not replaced twice.
            If col Is Nothing OrElse TypeOf col Is DataGridViewComboBoxColumn Then Continue For
            ' Keeps the position so that the combo column takes the original column's place.
            Dim idx As Integer = col.Index
            Rejilla.Columns.Remove(col)
            Dim nueva As New DataGridViewComboBoxColumn
            nueva.Name = par.Key
            nueva.DataPropertyName = par.Key
            nueva.DataSource = tabla
            nueva.ValueMember = "valor"
            nueva.DisplayMember = "texto"
            nueva.FlatStyle = FlatStyle.Flat
            nueva.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
            nueva.Width = 160
            Rejilla.Columns.Insert(idx, nueva)
        Next
        ' Títulos, anchos y alineación; se ocultan las columnas internas o fijas.
        For Each col As DataGridViewColumn In Rejilla.Columns
            ' Bound columns are matched by their data field; otherwise the column name is used.
            Dim nombre As String = If(col.DataPropertyName <> "", col.DataPropertyName, col.Name)
            ' Fixed-value columns hold the same value in every row, so they are hidden along with
            ' the internal ones.
            If ColumnasOcultas.Contains(nombre) OrElse ValoresFijos.ContainsKey(nombre) Then col.Visible = False
            If Titulos.ContainsKey(nombre) Then col.HeaderText = Titulos(nombre)
            If Anchos.ContainsKey(nombre) Then col.Width = Anchos(nombre)
            ' Decimal and Double columns are right-aligned and shown with two decimals.
            If col.ValueType Is GetType(Decimal) OrElse col.ValueType Is GetType(Double) Then
                col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                col.DefaultCellStyle.Format = "N2"
            End If
        Next
    End Sub

    Private Sub nuevaFila(ByVal sender As Object, ByVal e As DataTableNewRowEventArgs)
        For Each par In ValoresFijos
            ' Only keys that exist as columns are filled in.
            If e.Row.Table.Columns.Contains(par.Key) Then e.Row(par.Key) = par.Value
        Next
    End Sub

    Private Sub rejillaFilaCambiada(ByVal sender As Object, ByVal e As EventArgs)
        If Not cargando Then RaiseEvent FilaCambiada(FilaActual)
    End Sub

    Public ReadOnly Property FilaActual As DataRow
        Get
            ' The new-row placeholder has no DataRow behind it.
            If Rejilla.CurrentRow Is Nothing OrElse Rejilla.CurrentRow.IsNewRow Then Return Nothing
            Dim vista = TryCast(Rejilla.CurrentRow.DataBoundItem, DataRowView)
            Return If(vista Is Nothing, Nothing, vista.Row)
        End Get
    End Property

    Public ReadOnly Property IdActual As Integer
        Get
            Dim fila = FilaActual
            ' Gives 0 when there is no row, a detached row, or a null id, as in an unsaved added
            ' row.
            If fila Is Nothing OrElse fila.RowState = DataRowState.Detached OrElse IsDBNull(fila("id")) Then Return 0
            Return CInt(fila("id"))
        End Get
    End Property

    Public ReadOnly Property Datos As DataTable
        Get
            Return tbDatos
        End Get
    End Property

    Public Function HayCambios() As Boolean
        If tbDatos Is Nothing Then Return False
        ' Commits the cell being edited and then the current row edit, so that changes still in
        ' progress count.
        Rejilla.EndEdit()
        BindingContext(tbDatos).EndCurrentEdit()
        Return tbDatos.GetChanges() IsNot Nothing
    End Function

    Private Sub EliminarActual()
        Dim fila = FilaActual
        If fila Is Nothing Then Exit Sub
        ' Deletion is saved straight away through Guardar, not kept as a pending change.
        If MsgBox("¿Eliminar la fila seleccionada?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Aviso") = MsgBoxResult.Yes Then
            fila.Delete()
            Guardar()
        End If
    End Sub

    Public Function Guardar() As Boolean
        If tbDatos Is Nothing Then Return True
        Rejilla.EndEdit()
        BindingContext(tbDatos).EndCurrentEdit()
        Dim nuevos As DataTable = tbDatos.GetChanges()
        ' With no changes, it reports success without any server call.
        If nuevos Is Nothing Then Return True
        Try
            ' The row-state filter returns the added, modified and deleted rows in a single pass.
            For Each nuevo As DataRow In tbDatos.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent Or DataViewRowState.Deleted)
                Select Case nuevo.RowState
                    Case DataRowState.Deleted
                        ' A deleted row's current values cannot be read, so the id comes from its
                        ' Original version.
                        execSql("DELETE FROM " & Tabla & " WHERE id=" & CInt(nuevo("id", DataRowVersion.Original)), BaseDatos)
                    Case DataRowState.Added
                        Dim cols As New List(Of String), vals As New List(Of String)
                        For Each col As DataColumn In tbDatos.Columns
                            ' The id column is never written on insert, and null cells are left
                            ' out of the column list.
                            If col.ColumnName.Equals("id", StringComparison.OrdinalIgnoreCase) Then Continue For
                            If IsDBNull(nuevo(col.ColumnName)) Then Continue For
                            cols.Add(col.ColumnName)
                            vals.Add(SqlValor(nuevo(col.ColumnName)))
                        Next
                        ' When every non-id cell is null, no INSERT is sent, but the row is still
                        ' accepted below.
                        If cols.Count > 0 Then execSql("INSERT INTO " & Tabla & " (" & String.Join(", ", cols) & ") VALUES (" & String.Join(", ", vals) & ")", BaseDatos)
                    Case DataRowState.Modified
                        Dim sets As New List(Of String)
                        For Each col As DataColumn In tbDatos.Columns
                            If col.ColumnName.Equals("id", StringComparison.OrdinalIgnoreCase) Then Continue For
                            ' Every non-id column is written, whether or not it changed.
                            sets.Add(col.ColumnName & "=" & SqlValor(nuevo(col.ColumnName)))
                        Next
                        execSql("UPDATE " & Tabla & " SET " & String.Join(", ", sets) & " WHERE id=" & CInt(nuevo("id")), BaseDatos)
                End Select
                ' Accepting each row as soon as it is sent means that, after a failure, a retry
                ' sends only the rows not yet processed.
                nuevo.AcceptChanges()
            Next
        Catch ex As Exception
            ' The first failing statement stops the loop; the table is not reloaded and the unsent
            ' rows keep their state.
            MsgBox("No se han podido guardar los cambios: " & ex.Message, MsgBoxStyle.Exclamation, "Aviso")
            Return False
        End Try
        ' Re-reads the table so that inserted rows come back as loaded rows with their stored
        ' values.
        Cargar()
        RaiseEvent Guardado()
        Return True
    End Function

    ''' <summary>Convierte un valor .NET en su expresión SQL.</summary>
    Public Shared Function SqlValor(ByVal v As Object) As String
        ' Nothing and DBNull both map to the SQL keyword NULL.
        If v Is Nothing OrElse IsDBNull(v) Then Return "NULL"
        Select Case True
            Case TypeOf v Is Boolean : Return If(CBool(v), "1", "0")
            Case TypeOf v Is Date
                Dim f As Date = CDate(v)
                ' Values at midnight are written as date only; otherwise time to the second is
                ' included, always in year-month-day order.
                Return "'" & If(f.TimeOfDay = TimeSpan.Zero, f.ToString("yyyy-MM-dd"), f.ToString("yyyy-MM-dd HH:mm:ss")) & "'"
            Case TypeOf v Is Decimal OrElse TypeOf v Is Double OrElse TypeOf v Is Single
                ' Uses the invariant culture so that the decimal separator is a dot: 1234.5
                ' becomes '1234.5', quoted.
                Return "'" & Convert.ToString(v, Globalization.CultureInfo.InvariantCulture) & "'"
            Case TypeOf v Is Integer, TypeOf v Is Long, TypeOf v Is Short, TypeOf v Is UInteger, TypeOf v Is ULong, TypeOf v Is UShort, TypeOf v Is Byte, TypeOf v Is SByte
                ' Integral types go unquoted, in invariant format.
                Return Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
            Case Else
                ' Any other value uses its ToString with backslashes and single quotes doubled:
                ' it's becomes 'it''s'.
                Return "'" & v.ToString.Replace("\", "\\").Replace("'", "''") & "'"
        End Select
    End Function

End Class
