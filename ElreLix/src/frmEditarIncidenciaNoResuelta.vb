''' <summary>
''' Records why an accounting entry's incident stays unresolved. On load, the reason box's
''' autocomplete is filled with the concepts whose tipo matches lbDestino's text. On accept, a
''' non-empty reason is required and "#reason|user name" is appended to notasIncidencia. That text
''' is then written to the cont_apuntes row whose id is in lbIdApunte, solucionIncidencia is
''' cleared, the reason is passed to guardarConceptoIncidencia, and the form is disposed.
''' </summary>
Public Class frmEditarIncidenciaNoResuelta
    Friend notasIncidencia As String

    Private Sub frmEditarIncidenciaNoResuelta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Backslashes and single quotes are doubled so the label text stays inside the SQL string
        ' literal.
        Dim tblConceptos As DataTable = consultar("SELECT * FROM cont_concepto_incidencias WHERE tipo LIKE '" & Replace(Replace(lbDestino.Text, "\", "\\"), "'", "''") & "' ORDER BY concepto", bdEmpresaServer)

        Dim col As AutoCompleteStringCollection = New AutoCompleteStringCollection
        For i = 0 To tblConceptos.Rows.Count - 1
            col.Add(tblConceptos.Rows.Item(i)("concepto"))
        Next i
        txtMotivos.AutoCompleteCustomSource = col

    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim sql As String

        If txtMotivos.Text = "" Then
            MsgBox("Ponga el motivo de la no resolucion", vbInformation, "Aviso")
            Exit Sub
        Else
            notasIncidencia &= "#" & txtMotivos.Text
        End If
        ' For example, notes "N", reason "R" and user name "U" give "N#R|U".
        notasIncidencia &= "|" & RWUSUARIOACTIVO("nombre")

        ' lbIdApunte's text goes into the SQL unquoted, so it must hold a numeric id.
        sql = "UPDATE cont_apuntes SET notasIncidencia='" & Replace(Replace(notasIncidencia, "\", "\\"), "'", "''") & "', solucionIncidencia=NULL WHERE id=" & lbIdApunte.Text & ""
        execSql(sql, bdEmpresaServer)

        guardarConceptoIncidencia(lbDestino.Text, txtMotivos.Text)

        Me.Dispose()
    End Sub

    Private Sub frmEditarIncidenciaNoResuelta_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

End Class
