' Edits one task: it loads a row from the company or the common database into the text boxes, and
' saves from the button or from Enter in any of the three text boxes. Saving checks the date,
' deletes the row named by the lbId and lbOrigen labels, and inserts a fresh row. The universal
' checkbox picks which database gets the new row. The two labels carry the row's identity from
' load to save, so they must be filled before gravar runs for the old row to be removed.
Imports System.Data.OleDb
Public Class frmEditarTarea

    Private Sub txtFecha_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFecha.LostFocus
        Me.txtFecha.Text = FormatoCortoFecha(txtFecha.Text, Date.Now.Year) 'le pasamos el año del sistema

    End Sub
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub
    'no se puede realizar sin haber sido creada, como, si no cambia su estado de pendiente a realizada??
    Private Sub chRealizada_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chRealizada.CheckedChanged

        Dim con As Boolean = True
        ' con is True, so this acts as an If on Checked. Hiding the universal checkbox leaves its
        ' Checked value unchanged, so a hidden but ticked box still sends the save to the common
        ' database.
        Select Case chRealizada.Checked
            Case con
                chRealizada.Text = "Realizada"
                chRealizada.ForeColor = Drawing.Color.Aqua
                chNotificacionUniversal.Visible = False

            Case Else
                chRealizada.Text = "Pendiente"
                chRealizada.ForeColor = Drawing.Color.Red
                chNotificacionUniversal.Visible = True
        End Select
    End Sub

    Friend Sub cargarTareaEmpresa(ByVal id As Integer)
        lbId.Text = id
        ' Rows(0) throws if no row has this ID. A DBNull in fecha, descripcion or notas also
        ' throws when it is converted to the Text string.
        Dim dtr As DataRow = consultar("SELECT * FROM tareas where ID=" & id & "", bdEmpresaServer).Rows(0)
        txtFecha.Text = dtr.Item("fecha")
        txtDescripcion.Text = dtr.Item("descripcion")
        txtNotas.Text = dtr.Item("notas")

    End Sub
    Friend Sub cargarTareaComun(ByVal id As Integer)
        lbId.Text = id
        Dim dtr As DataRow = consultar("SELECT * FROM tareas where ID=" & id & "", bdComunServer).Rows(0)
        txtFecha.Text = dtr.Item("fecha")
        txtDescripcion.Text = dtr.Item("descripcion")
        txtNotas.Text = dtr.Item("notas")

        ' Ticking this makes gravar write the task back to the common database.
        chNotificacionUniversal.Checked = True
    End Sub

    Private Sub txtFecha_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFecha.TextChanged

    End Sub
    Private Sub txtFecha_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecha.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            gravar()
            e.Handled = True
        End If

        ' The dash is swallowed and a slash is sent in its place. That slash arrives as a new
        ' keypress and gets through the filter below.
        If e.KeyChar = "-" Then
            e.Handled = True
            SendKeys.Send("/")
        End If
        ' Blanks any key except the digits, the slash and backspace (Chr(8)).
        If InStr("0123456789/" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If

    End Sub

    Private Sub gravar()
        ' An empty date or one that is not a date is stopped here, before anything is deleted.
        If Not IsDate(Me.txtFecha.Text) Then
            MsgBox("Debe poner la fecha", vbInformation, "Aviso")

            Return
        End If


        ' Only "empresa" and "comum" delete anything. Any other value, including empty, skips the
        ' delete, so the insert adds a new row.
        Select Case lbOrigen.Text
            Case "empresa"
                execSql("DELETE FROM tareas WHERE id=" & lbId.Text & "", bdEmpresaServer)
            Case "comum"
                execSql("DELETE FROM tareas WHERE id=" & lbId.Text & "", bdComunServer)
        End Select
        'eliminamos registro anterior (modificacion), que ha cambiado de origen


        'limpiamos controles
        lbId.Text = ""
        lbOrigen.Text = ""
        'gravamos la nueva 
        Dim str As String
        ' Text fields double their quotes, so O'Brien becomes O''Brien. chRealizada.Checked is
        ' joined in as the text True or False. The common row also gets IDLICENCIA, idempresa 0
        ' and origen 'tareacomun'.
        If chNotificacionUniversal.Checked = True Then
            'grabar la tarea en el servidor y de origen tareacomun
            str = "INSERT INTO tareas (idlicencia, idempresa, fecha, descripcion, notas, origen, idorigen, realizada) VALUES (" & IDLICENCIA & ", 0, " & _
             "'" & formatoFechaDb(CDate(txtFecha.Text)) & "', '" & Replace(txtDescripcion.Text, "'", "''") & "', '" & Replace(txtNotas.Text, "'", "''") & "', " & _
            "'" & "tareacomun" & "', '" & "0" & "', " & chRealizada.Checked & ")"
            execSql(str, bdComunServer)
        Else
            'grabar la tarea en el servidor y de origen tarea
            str = "INSERT INTO tareas (fecha, descripcion, notas, origen, idorigen, realizada) VALUES (" & _
            "'" & formatoFechaDb(CDate(txtFecha.Text)) & "', '" & Replace(txtDescripcion.Text, "'", "''") & "', '" & Replace(txtNotas.Text, "'", "''") & "', " & _
           "'" & "tarea" & "', '" & "0" & "', " & chRealizada.Checked & ")"
            ' The company row gets origen 'tarea' and no licence or company columns.
            execSql(str, bdEmpresaServer)

        End If
        'cerrar este formulario
        Me.Dispose()

    End Sub
    Private Sub txtDescripcion_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDescripcion.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            gravar()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter here saves at once, so the notes cannot take a line break typed with Enter.
    ''' </summary>
    Private Sub txtNotas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNotas.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            gravar()
            e.Handled = True
        End If
    End Sub
End Class
