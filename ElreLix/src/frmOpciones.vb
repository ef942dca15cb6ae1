''' <summary>
''' Options form that loads the storage folder, PDF options and thousands-separator flag from the
''' shared RWCONTROL row and saves them back to the control table on accept. After saving, RWCONTROL
''' is reloaded from the database. Changing the separator setting needs a restart, so the process
''' then ends instead of just closing the form.
''' </summary>
Public Class frmOpciones
    Private reiniciarAplicacion As Boolean = False
    Private Sub frmOpciones_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Comprueba valores y los carga
        If IsDBNull(RWCONTROL("almacenamiento_archivos")) = False Then txtRutaFichero.Text = RWCONTROL("almacenamiento_archivos")
        ' DBNull values are skipped, so the text boxes keep their designer contents.
        If IsDBNull(RWCONTROL("opcionespdf")) = False Then
            txtOpcionesPdf.Text = RWCONTROL("opcionespdf")
        End If

        chSeparadorMiles.Checked = RWCONTROL("cambioSeparadorMiles")

    End Sub


    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' Almacenamos las opciones
        Dim mSqlStr As String = "UPDATE control SET almacenamiento_archivos='" & Replace(txtRutaFichero.Text, "'", "''") & "', " &
                                                "opcionespdf='" & Replace(txtOpcionesPdf.Text, "'", "''") & "', " &
                                                "cambioSeparadorMiles=" & chSeparadorMiles.Checked
        ' Both text values have their single quotes doubled above, so an apostrophe stays inside
        ' the SQL string literal.
        execSql(mSqlStr)
        ' Reloads the shared first row so later reads see the saved values.
        RWCONTROL = consultar("SELECT * FROM control").Rows(0)

        If reiniciarAplicacion = True Then
            ' After this message, End terminates the whole process immediately.
            MsgBox("Para aplicar esta configuración es necesario reiniciar la aplicación, a continuacion se cerrara, debera volver a iniciarla", MsgBoxStyle.ApplicationModal)
            End
        Else
            Me.Dispose()
        End If

    End Sub

    Private Sub btnBuscarRuta_Click(sender As Object, e As EventArgs) Handles btnBuscarRuta.Click
        Dim mFolderB As New FolderBrowserDialog
        ' The dialog opens at the application folder, not at the stored path.
        mFolderB.SelectedPath = Application.StartupPath

        If mFolderB.ShowDialog() = DialogResult.OK Then
            txtRutaFichero.Text = mFolderB.SelectedPath
        End If
    End Sub

    Private Sub frmOpciones_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    Private Sub chSeparadorMiles_CheckedChanged(sender As Object, e As EventArgs) Handles chSeparadorMiles.CheckedChanged

    End Sub

    Private Sub chSeparadorMiles_Click(sender As Object, e As EventArgs) Handles chSeparadorMiles.Click
        ' Any click sets this flag, even one that returns the box to its original state.
        reiniciarAplicacion = True
    End Sub
End Class
