''' <summary>
''' Adds or edits one room row in hpd_habitaciones, running in insert mode when lbId is empty and in
''' update mode otherwise. The caller fills the type and local combo boxes with cargarTipos and
''' cargarLocales before cargarDatos, so that the stored idtipo and idLocal can be matched through
''' SelectedValue. Saving starts from the Accept button or from Enter in the name box. An insert
''' refreshes frmListaHabitaciones and clears the form for the next room, while an update disposes
''' the form.
''' </summary>
Public Class frmEditarHabitacion

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        gravarHabitacion()
    End Sub

    Public Sub cargarDatos()
        ' The query uses the id already placed in lbId, and Rows(0) assumes exactly such a row
        ' exists; with no match this line throws instead of leaving the fields empty.
        Dim dtRegistro As DataTable = consultar("SELECT * FROM hpd_habitaciones WHERE id=" & lbId.Text, bdEmpresaServer)
        With dtRegistro.Rows(0)
            txtNombre.Text = (.Item("nombre"))
            txtTipo.SelectedValue = (.Item("idtipo"))
            nudAdultos.Value = (.Item("adultos"))
            txtLocal.SelectedValue = (.Item("idLocal"))
        End With
    End Sub

    Friend Sub cargarLocales()
        Dim dtLocales As DataTable = consultar("SELECT * FROM empresa_locales WHERE idEmpresa=" & RWEMPRESA.Item("id") & "", bdComunServer)
        txtLocal.DataSource = dtLocales
        txtLocal.ValueMember = "id"
        txtLocal.DisplayMember = "nombrecomercial"
    End Sub

    Friend Sub cargarTipos()
        Dim dtTipos As DataTable = consultar("SELECT * FROM hpd_tipos ORDER BY tipo", bdEmpresaServer)
        txtTipo.DataSource = dtTipos
        txtTipo.ValueMember = "id"
        txtTipo.DisplayMember = "tipo"
    End Sub

    Private Sub txtNombre_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNombre.KeyPress
        ' Enter saves straight from the name box, and Handled stops the key from also reaching the
        ' text box.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            gravarHabitacion()
            e.Handled = True
        End If
    End Sub

    Private Sub gravarHabitacion()
        If txtNombre.Text = "" Then
            MsgBox("Debe poner el nombre de la habitacion", MsgBoxStyle.Information, "Aviso")
            txtNombre.Focus()
        Else
            ' Backslashes and single quotes are doubled so the name can sit inside the quoted SQL
            ' literal, so O'Neil is sent as O''Neil.
            Dim nombreSql As String = txtNombre.Text.Replace("\", "\\").Replace("'", "''")
            ' An empty lbId means no record was loaded, so a new row is inserted.
            If lbId.Text = "" Then
                execSql("INSERT INTO hpd_habitaciones (nombre, adultos, idtipo, idLocal) VALUES ('" & nombreSql & "', " & nudAdultos.Value & ", " & txtTipo.SelectedValue & ", " & txtLocal.SelectedValue & ")", bdEmpresaServer)
                frmListaHabitaciones.cargarListado()
                ' The form stays open after an insert so rooms can be entered one after another,
                ' and the type and local choices are kept for the next one.
                limpiar()
            Else
                execSql("UPDATE hpd_habitaciones SET nombre='" & nombreSql & "', adultos= " & nudAdultos.Value & ", idtipo=" & txtTipo.SelectedValue & ", idLocal=" & txtLocal.SelectedValue & " WHERE id=" & lbId.Text & "", bdEmpresaServer)
                Me.Dispose()
            End If
        End If
    End Sub

    Private Sub limpiar()
        txtNombre.Text = ""
        ' Two adults is the starting value for each new room.
        nudAdultos.Value = 2
        txtNombre.Focus()
    End Sub

    Private Sub frmEditarHabitacion_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Disposing on close means the next use of this form gets a new instance, so no earlier id
        ' or text carries over.
        Me.Dispose()
    End Sub

    Private Sub frmEditarHabitacion_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
