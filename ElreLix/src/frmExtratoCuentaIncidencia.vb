' Records an incident type and notes against accounting entries in cont_apuntes. The type comes
' from lbDestino's text and the notes from txtMotivos. cargarConceptos fills txtMotivos'
' autocomplete with stored concepts of that type, so lbDestino must be set before it runs. On
' accept, every selected row of lvExtrato is updated, or only idApunte when no list was assigned.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Public Class frmExtratoCuentaIncidencia
    Friend lvExtrato As ListView
    Friend idApunte As Integer
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        aceptarIncidencia
    End Sub
    Private Sub aceptarIncidencia()
        Dim tipo As String = lbDestino.Text
        Dim concepto = txtMotivos.Text

        ' The concept is saved before the user name is appended, so the stored concept holds only
        ' the typed text.
        guardarConceptoIncidencia(tipo, concepto)

        ' For example, "Falta factura" becomes "Falta factura|" followed by the active user's
        ' nombre field.
        concepto &= "|" & RWUSUARIOACTIVO("nombre")

        If Not IsNothing(lvExtrato) Then
            For i As Integer = 0 To lvExtrato.Items.Count - 1
                If lvExtrato.Items.Item(i).Selected Then
                    Dim idx As Integer = i
                    ' The item's first-column text must convert to an integer, or CInt throws.
                    ' After the loop, idApunte holds the id of the last selected row.
                    idApunte = CInt(lvExtrato.Items.Item(idx).Text)
                    execSql("UPDATE cont_apuntes SET incidencia='" & escaparSql(tipo) & "', notasIncidencia='" & escaparSql(concepto) & "' WHERE id=" & idApunte & "", bdEmpresaServer)
                End If
            Next
        Else
            ' This branch relies on the caller having set idApunte beforehand.
            execSql("UPDATE cont_apuntes SET incidencia='" & escaparSql(tipo) & "', notasIncidencia='" & escaparSql(concepto) & "' WHERE id=" & idApunte & "", bdEmpresaServer)
        End If
        Me.Dispose()
    End Sub
    Private Sub frmExtratoCuentaIncidencia_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
    Friend Sub cargarConceptos()
        ' The type text is compared with LIKE, so any % or _ in it act as wildcards.
        Dim dt As DataTable = consultar("SELECT * FROM cont_concepto_incidencias WHERE tipo LIKE '" & escaparSql(lbDestino.Text) & "' ORDER BY concepto", bdEmpresaServer)
        Dim autoC As New AutoCompleteStringCollection

        For i As Integer = 0 To dt.Rows.Count - 1
            autoC.Add(CStr(dt.Rows(i)("concepto")))
        Next

        txtMotivos.AutoCompleteCustomSource = autoC
    End Sub
    Private Function escaparSql(valor As String) As String
        ' Nothing becomes an empty string. Backslashes are doubled before quotes, so O'Neil\
        ' becomes O''Neil\\.
        Return If(valor, "").Replace("\", "\\").Replace("'", "''")
    End Function
End Class
