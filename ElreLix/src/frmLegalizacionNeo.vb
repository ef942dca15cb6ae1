''' <summary>
''' frmLegalizacionNeo</summary>
''' <remarks>
''' Legalización de libros y cuentas anuales en el Registro Mercantil.</remarks>
Public Class frmLegalizacionNeo

    ''' <summary>
    ''' Applies the theme before calling the base method, because the base raises the Load event and
    ''' frmLegalizacionNeo_Load then runs on an already themed form.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        modTemaObligaciones.AplicarTemaModelo(Me, "Legalización de libros",
                                              My.Resources.registroMercantil_64,
                                              "Legalización de libros en el Registro Mercantil",
                                              8)
        MyBase.OnLoad(e)
    End Sub
    Private Sub frmLegalizacionNeo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The meeting date defaults to today in the current culture's short format and is passed
        ' on as text, used only by the annual-accounts generator.
        txtFechaJunta.Text = Date.Now.ToShortDateString
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click

        If txtRutaFichero.Text = "" Then
            MsgBox("Ponga la ruta del fichero a generar", vbInformation, "Aviso")
            Exit Sub
        End If

        ' A second click while a run is in progress is ignored, since RunWorkerAsync throws when
        ' the worker is busy.
        If bgwLegalizacion.IsBusy Then Exit Sub

        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = 112
        ' Control values are read here on the UI thread and packed in an array whose order must
        ' match the indices unpacked in DoWork.
        bgwLegalizacion.RunWorkerAsync(New Object() {RWEMPRESA, rbLibros.Checked, rbCuentas.Checked, udEjercicio.Value, txtFechaJunta.Text, txtRutaFichero.Text})

    End Sub

    Private Sub bgwLegalizacion_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwLegalizacion.DoWork

        Dim args As Object() = CType(e.Argument, Object())
        Dim rwEmp As DataRow = CType(args(0), DataRow)
        Dim libros As Boolean = CBool(args(1))
        Dim cuentas As Boolean = CBool(args(2))
        Dim ejercicio As Decimal = CDec(args(3))
        Dim fechaJunta As String = CStr(args(4))
        Dim ruta As String = CStr(args(5))
        ' The first checked option wins, so books take precedence; if neither is checked, nothing
        ' is generated and the run completes without error.
        Select Case True
            Case libros
                ' The worker is passed in so the generator can report progress, which
                ' ProgressChanged forwards to the progress form.
                modRegistroLibros.generar(rwEmp, ejercicio, ruta, bgwLegalizacion)
            Case cuentas
                modCuentasAnuales.generar(rwEmp, ejercicio, fechaJunta, ruta, bgwLegalizacion)
        End Select

    End Sub

    Private Sub bgwLegalizacion_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwLegalizacion.ProgressChanged
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    Private Sub bgwLegalizacion_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwLegalizacion.RunWorkerCompleted

        ' The progress form closes on every completion; an exception thrown by either generator
        ' arrives here as e.Error.
        frmProgreso.Close()

        If e.Error IsNot Nothing Then
            MsgBox("No se ha podido generar el fichero: " & e.Error.Message, vbCritical, "Error")
        End If

    End Sub

    Private Sub btnBuscarRuta_Click(sender As Object, e As EventArgs) Handles btnBuscarRuta.Click

        Dim fbd As New FolderBrowserDialog()
        fbd.SelectedPath = System.Windows.Forms.Application.StartupPath

        If DialogResult.OK = fbd.ShowDialog Then

            ' Only a folder is chosen, and that folder path becomes the output route.
            txtRutaFichero.Text = fbd.SelectedPath

        End If

    End Sub

    Private Sub frmLegalizacionNeo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

End Class
