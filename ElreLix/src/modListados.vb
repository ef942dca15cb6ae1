''' <summary>
''' Partes comunes de los listados: el combo de actividades y el volcado de filas al ListView.
''' </summary>
Module modListados
    ''' <summary>
    ''' Carga las actividades de la empresa en el combo y deja elegida la principal.
    ''' </summary>
    Friend Sub cargarComboActividades(combo As ComboBox, todas As Boolean)
        Dim actividades As DataTable = modFunciones_comunes.cargarActividades(todas)
        combo.DataSource = actividades
        combo.ValueMember = "id"
        combo.DisplayMember = "actividad"
        For Each fila As DataRow In actividades.Rows
            If fila("principal") = True Then
                combo.SelectedValue = fila("id")
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Una fila por registro: el texto es el id y cada columna pedida es un subelemento; los
    ''' importes salen con FormatNumber, las fechas cortas y los nulos vacíos.
    ''' </summary>
    Friend Sub llenarListado(lv As ListView, tabla As DataTable, ParamArray columnas() As String)
        lv.Items.Clear()
        For Each fila As DataRow In tabla.Rows
            Dim item As ListViewItem = lv.Items.Add(fila("id").ToString)
            For Each columna In columnas
                Dim valor As Object = fila(columna)
                If IsDBNull(valor) Then
                    item.SubItems.Add("")
                ElseIf TypeOf valor Is Date Then
                    item.SubItems.Add(CDate(valor).ToShortDateString)
                ElseIf TypeOf valor Is Decimal OrElse TypeOf valor Is Double Then
                    item.SubItems.Add(FormatNumber(valor))
                Else
                    item.SubItems.Add(valor.ToString)
                End If
            Next
        Next
        If lv.Items.Count > 0 Then lv.Items(0).Selected = True
    End Sub

    ''' <summary>
    ''' Id de la fila elegida en el listado, o "" si no hay ninguna.
    ''' </summary>
    Friend Function idSeleccionado(lv As ListView) As String
        If lv.SelectedItems.Count = 0 Then Return ""
        Return lv.SelectedItems(0).Text
    End Function
End Module
