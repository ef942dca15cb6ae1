' Keeps a running total for rows picked in lvListadoActivo and lvListadoPasivo. When two or more
' rows in a list are selected, a click adds up the third column of those rows and shows the result
' in that list's own panel and label. Otherwise the click hides the panel and clears the label.
' The two lists never share totals.
Partial Public Class frmInformBs
    Inherits System.Windows.Forms.Form

    Private Sub lvListadoActivo_Click(sender As Object, e As EventArgs) Handles lvListadoActivo.Click
        ' A single selected row or none hides the panel, because a total of one value adds
        ' nothing.
        If lvListadoActivo.SelectedIndices.Count > 1 Then
            Dim indice As Integer
            pnCotejadoActivo.Visible = True
            Dim suma As Double = 0
            For indice = 0 To (lvListadoActivo.Items.Count - 1)
                If lvListadoActivo.Items(indice).Selected = True Then
                    With lvListadoActivo
                        ' Blank cells are skipped. Any other text must convert through CDbl under
                        ' the current culture, or the click throws.
                        If .Items(indice).SubItems.Item(2).Text <> "" Then
                            ' For example, selected cells "100", "" and "250.5" give 350.5 when
                            ' the period is the decimal separator.
                            suma = suma + CDbl(.Items(indice).SubItems.Item(2).Text)
                        End If
                    End With
                End If
            Next
            ' FormatNumber uses its default of two decimals with culture grouping, so 350.5 shows
            ' as "350.50".
            lbSumaSeleccionActivo.Text = FormatNumber(suma)
        Else
            pnCotejadoActivo.Visible = False
            lbSumaSeleccionActivo.Text = ""
        End If
    End Sub

    Private Sub lvListadoPasivo_Click(sender As Object, e As EventArgs) Handles lvListadoPasivo.Click
        ' Same rules as the other list, applied to lvListadoPasivo and its own panel and label.
        If lvListadoPasivo.SelectedIndices.Count > 1 Then
            Dim indice As Integer
            pnCotejadoPasivo.Visible = True
            Dim suma As Double = 0
            For indice = 0 To (lvListadoPasivo.Items.Count - 1)
                If lvListadoPasivo.Items(indice).Selected = True Then
                    With lvListadoPasivo
                        If .Items(indice).SubItems.Item(2).Text <> "" Then
                            suma = suma + CDbl(.Items(indice).SubItems.Item(2).Text)
                        End If
                    End With
                End If
            Next
            lbSumaSeleccionPasivo.Text = FormatNumber(suma)
        Else
            pnCotejadoPasivo.Visible = False
            lbSumaSeleccionPasivo.Text = ""
        End If
    End Sub

    Private Sub frmInformBs_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Changing the selection alone recomputes nothing; totals refresh only on Click.
    ''' </summary>
    Private Sub lvListadoActivo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListadoActivo.SelectedIndexChanged

    End Sub

End Class
