' Runs a timed, row-by-row import from an Excel sheet into accounting entries, with pause, resume,
' skip, stop and reconfigure controls. A BackgroundWorker runs a countdown shown on a progress
' bar. Its completion handler reads lbControlImportacion as shared state: empty saves the current
' row and loads the next, "1" discards it and loads the next, and any other value leaves the
' import halted. After each row, filaImportacion is advanced before importarFilaExcel is called.
Imports System.ComponentModel
Imports ElreLix.modContabilidad
Imports Microsoft.Office.Interop
Imports Newtonsoft.Json

Partial Public Class frmAsientoImpuestos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts from 1 to tiempoEsperaImportacion and sleeps tiempoDormirImportacion milliseconds per
    ''' step. For example, 10 steps of 500 ms leave about five seconds before the row is saved.
    ''' Cancellation is checked once per step, so a pause or skip takes effect within one sleep.
    ''' </summary>
    Private Sub bwImportacion_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwImportacion.DoWork
        Dim contar As Integer = tiempoEsperaImportacion
        For i = 1 To contar
            bwImportacion.ReportProgress(i)
            If bwImportacion.CancellationPending = True Then
                e.Cancel = True
                Exit Sub
            Else
                ' Perform a time consuming operation and report progress.
                System.Threading.Thread.Sleep(tiempoDormirImportacion)
            End If
        Next
    End Sub

    Private Sub bwImportacion_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwImportacion.ProgressChanged
        ' The reported value is a step count, not a percentage, so the bar's Maximum must equal
        ' the step count, as btnConfigurarImportacion sets it.
        pbTiempoImportacion.Value = e.ProgressPercentage
    End Sub

    Private Sub bwImportacion_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwImportacion.RunWorkerCompleted
        ' This case arises when resuming while the cancelled worker was still busy, so
        ' continuarImportacion could not start it. The worker is restarted here instead of saving
        ' the row.
        If e.Cancelled AndAlso lbControlImportacion.Text = "" Then
            bwImportacion.RunWorkerAsync()
            Exit Sub
        End If
        Select Case lbControlImportacion.Text
            Case ""
                Dim lbIdSujetoLocal As String

                ' Other document types leave lbIdSujetoLocal as Nothing.
                Select Case frmEditarAsiento.txtTipoDocumento.Text
                    Case "Fact. Recibida"
                        lbIdSujetoLocal = "proveedor"
                    Case "Fact. Expedida"
                        lbIdSujetoLocal = "cliente"
                End Select

                Dim reequivalencia As Boolean = False
                If txtTipoRe1.Text <> "" Then
                    reequivalencia = True
                End If

                ' A subcuenta is created only when the row has a subject but no subcuenta id. The
                ' parent account is found by a LIKE prefix on the first three characters, for
                ' example "4300001" searches "430%". The new id is stored before gravar() runs.
                If lbIdSubcuenta.Text = "" Then
                    If lbIdSujeto.Text <> "" Then
                        Dim idcuenta As Integer = consultar("SELECT * FROM cont_cuentas WHERE cuenta Like '" & txtSubcuenta.Text.Substring(0, 3).Replace("\", "\\").Replace("'", "''") & "%'", bdEmpresaServer).Rows(0)("id")
                        lbIdSubcuenta.Text = guardarSubcuenta(idcuenta, txtSubcuenta.Text, txtConceptoSubcuenta.Text, lbIdSujetoLocal, lbIdSujeto.Text, txtSubcuentaContrapartida1.Text, txtTipoOperacion1.SelectedValue, txtTipoIva1.Text, reequivalencia, txtTipoRet1.Text, txtModelos1.Text, CDate(txtFecha.Text & lbejercicio.Text))
                    End If
                End If

                gravar()

                ' Clearing prevents this row's values from carrying into the next one.
                lbIdSubcuenta.Text = ""
                lbIdSujeto.Text = ""
                txtSubcuenta.Text = ""
                txtConceptoSubcuenta.Text = ""
                txtFecha.Text = ""
                pnImportacion.Visible = False

                filaImportacion += 1
                importarFilaExcel()
            ' Skip branch: nothing is saved, and resetting the label makes the next countdown end
            ' in a save again.
            Case "1"

                lbIdSubcuenta.Text = ""
                lbIdSujeto.Text = ""
                txtSubcuenta.Text = ""
                txtConceptoSubcuenta.Text = ""
                txtFecha.Text = ""

                lbControlImportacion.Text = ""
                filaImportacion += 1
                importarFilaExcel()
            ' Other values, such as "0" from pause or stop, leave the import halted until
            ' Continuar or Saltar changes the label.
            Case Else
        End Select

    End Sub

    Private Sub btnPausarImportacion_Click(sender As Object, e As EventArgs) Handles btnPausarImportacion.Click
        pausarImportacion()
    End Sub

    Private Sub pausarImportacion()
        ' Integer 0 is stored as the text "0", which the completion handler treats as halted.
        lbControlImportacion.Text = 0
        bwImportacion.CancelAsync()
        btnContinuarImportacion.Enabled = True
    End Sub

    Private Sub btnContinuarImportacion_Click(sender As Object, e As EventArgs) Handles btnContinuarImportacion.Click
        continuarImportacion()
    End Sub

    Private Sub continuarImportacion()
        lbControlImportacion.Text = ""
        ' A worker still finishing a cancelled run is restarted by the completion handler instead.
        If Not bwImportacion.IsBusy Then bwImportacion.RunWorkerAsync()
        btnContinuarImportacion.Enabled = False
    End Sub

    Private Sub btnPararImportacion_Click(sender As Object, e As EventArgs) Handles btnPararImportacion.Click
        ' Works like a pause, but also hides the panel and disables continuing. The worksheet is
        ' closed, and any error from closing is ignored.
        lbControlImportacion.Text = 0
        bwImportacion.CancelAsync()
        btnContinuarImportacion.Enabled = False
        pnImportacion.Visible = False
        btnAceptar.Visible = True
        btnConfigurarImportacion.Visible = False
        Try
            CObj(xlWorkSheet).close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnSaltarImportacion_Click(sender As Object, e As EventArgs) Handles btnSaltarImportacion.Click
        ' The worker is started if idle and cancelled at once so the completion handler runs the "1"
        ' branch straight away.
        lbControlImportacion.Text = 1
        If Not bwImportacion.IsBusy Then bwImportacion.RunWorkerAsync()
        bwImportacion.CancelAsync()
        btnContinuarImportacion.Enabled = False
    End Sub

    Private Sub btnConfigurarImportacion_Click(sender As Object, e As EventArgs) Handles btnConfigurarImportacion.Click
        ' Pausing holds the countdown while the modal dialog is open. The new timings are read
        ' back afterwards, before resuming.
        pausarImportacion()
        frmConfiguracionImportacion.chPausar555.Visible = False
        frmConfiguracionImportacion.ShowDialog()
        tiempoEsperaImportacion = frmEditarAsiento.tiempoEsperaImportacion
        tiempoDormirImportacion = frmEditarAsiento.tiempoDormirImportacion
        pbTiempoImportacion.Maximum = tiempoEsperaImportacion
        continuarImportacion()
    End Sub

    Private Sub txtNumero_GotFocus(sender As Object, e As EventArgs) Handles txtNumero.GotFocus
        txtNumero.SelectAll()
    End Sub

    Private Sub BorrarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsmBorrar.Click
        ' Only a TextBox that opened the menu is cleared.
        Dim ctrl As ContextMenuStrip = DirectCast(CType(sender, ToolStripMenuItem).Owner, ContextMenuStrip)
        If Not ctrl Is Nothing AndAlso Not ctrl.SourceControl Is Nothing Then
            Dim control As Control = ctrl.SourceControl
            If TypeOf control Is TextBox Then
                CType(control, TextBox).Text = ""
            End If
        End If

    End Sub

    Private Sub cmsModelosAfectados_Opening(sender As Object, e As CancelEventArgs) Handles cmsModelosAfectados.Opening
        ' Shows either "347" or Borrar, never both, depending on whether the box is empty.
        If txtModelosTotal.Text = "" Then
            tsm347.Visible = True
            tsmBorrar.Visible = False
        Else
            tsm347.Visible = False
            tsmBorrar.Visible = True
        End If

    End Sub

    Private Sub tsm347_Click(sender As Object, e As EventArgs) Handles tsm347.Click
        txtModelosTotal.Text = "347"
    End Sub

    Private Sub txtModelosTotal_KeyDown(sender As Object, e As KeyEventArgs) Handles txtModelosTotal.KeyDown
        ' Delete clears the whole box rather than one character.
        If e.KeyCode = Keys.Delete Then
            txtModelosTotal.Text = ""
        End If
    End Sub

End Class
