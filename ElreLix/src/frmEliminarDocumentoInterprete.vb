''' <summary>
''' Lets the user discard or reject the document in the row lisItem, which the caller must set
''' before Accept is pressed. cargarMotivos offers earlier reasons for the destination shown in
''' lbDestino as autocomplete suggestions. On Accept, an empty reason simply deletes the PDF and its
''' .json from the company's buzon folder. A reason instead logs a rejection row, moves the PDF to
''' the archivo folder, deletes the .json and saves the reason. Either way,
''' frmEditarAsientoInterprete's row is blanked and the next row that still holds a document is
''' selected and loaded.
''' </summary>
Public Class frmEliminarDocumentoInterprete
    Public lisItem As ListViewItem
    Friend Sub cargarMotivos()
        ' Only concepts whose tipo matches the destination label are offered as suggestions.
        Dim mTabla As DataTable = consultar("SELECT * FROM cont_concepto_incidencias " & _
                                            " WHERE tipo LIKE '" & textoSql(lbDestino.Text) & "'" & _
                                            " ORDER BY concepto", bdEmpresaServer)
        Dim myCollection As New AutoCompleteStringCollection()
        Dim j As Integer
        For j = 0 To mTabla.Rows.Count - 1
            myCollection.Add(mTabla.Rows(j).Item("concepto"))
        Next
        txtMotivo.AutoCompleteCustomSource = myCollection

    End Sub

    Private Function textoSql(valor As String) As String
        ' Doubles backslashes and single quotes so the value can sit inside a quoted SQL literal,
        ' e.g. d'alta becomes d''alta.
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        Dim destino As String
        destino = lbDestino.Text
        Dim motivo As String, fecha As String
        motivo = txtMotivo.Text

        Dim posList As Integer
        fecha = formatoFechaDb(Now.ToShortDateString)
        Dim ficheroCompleto As String
        Dim nombreArchivotmp As String
        Dim rutaDestinoServidor As String

        ' Without a reason nothing is recorded; with one, deletion becomes an archived rejection.
        If motivo = "" Then
            eliminarArchivosServidor("emp_" & IDEMPRESAACTIVA & "/buzon/" & lisItem.SubItems(2).Text)
            eliminarArchivosServidor(("emp_" & IDEMPRESAACTIVA & "/buzon/" & lisItem.SubItems(2).Text).Replace(".pdf", ".json"))
        Else


            ficheroCompleto = "emp_" & IDEMPRESAACTIVA & "/buzon/" & lisItem.SubItems(2).Text
            ' Strips the folder prefix, leaving only the file name stored in the rejection row and
            ' reused as the archived name.
            nombreArchivotmp = ficheroCompleto.Replace("emp_" & IDEMPRESAACTIVA & "/buzon/", "")
            rutaDestinoServidor = "/emp_" & IDEMPRESAACTIVA & "/archivo"

            execSql("INSERT INTO cont_rechazoDocumento (fecha, destino, motivo, nombreArchivo)
                    VALUES ('" & textoSql(fecha) & "', '" & textoSql(destino) & "', '" & textoSql(motivo) & "', '" & textoSql(nombreArchivotmp) & "')", bdEmpresaServer)
            renombraArchivosServidor(ficheroCompleto, rutaDestinoServidor, nombreArchivotmp)
            ' Every ".pdf" in the path is swapped, so buzon/a.pdf yields buzon/a.json as the
            ' companion to delete.
            ficheroCompleto = ficheroCompleto.Replace(".pdf", ".json")
            eliminarArchivosServidor(ficheroCompleto)
            'Actualiza la tabla de motivos de incidencias
            guardarConceptoIncidencia(destino, motivo)

        End If

        'Elimiamos los datos del exrtacto
        posList = lisItem.Index
        ' Blanking columns 1 to 3 makes the row count as empty, so the scan below skips it.
        With frmEditarAsientoInterprete.lvInterprete.Items(posList)
            .SubItems(1).Text = ""
            .SubItems(2).Text = ""
            .SubItems(3).Text = ""
        End With

        With frmEditarAsientoInterprete

            'Limpiar
            .limpiar(True)

            .pbInterprete.Controls.Clear()
            .pbInterprete.Image = Nothing

            'Se cargan todos los campos del docuemnto
            Dim myitem As ListViewItem
            ' Only the first selected row is deselected because the loop exits after one pass.
            For Each myitem In .lvInterprete.SelectedItems
                myitem.Selected = False
                Exit For
            Next

            ' The search starts just after the handled row; if no later row has a document,
            ' nothing is selected or loaded.
            posList = posList + 1
            For posList = posList To .lvInterprete.Items.Count - 1
                If .lvInterprete.Items(posList).SubItems(2).Text <> "" Then
                    .lvInterprete.Items(posList).Selected() = True
                    .cargarImagen(posList)
                    Exit For
                End If
            Next
            .txtSubcuenta.Select()

        End With

        Me.Dispose()

    End Sub

    Private Sub frmEliminarDocumentoInterprete_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dispose()
    End Sub
End Class
