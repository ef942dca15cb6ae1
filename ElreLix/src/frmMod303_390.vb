''' <summary>
''' Hosts one embedded declaration form inside pnModelo and switches it according to the period
''' chosen in a row of buttons that are built at load time. The buttons are either four quarters or
''' twelve months, plus a 390 button, depending on periodicidad, which the caller must set before
''' the form loads. Every button click and the initial load go through cargarModelo. cargarModelo
''' leaves exactly one child in pnModelo, so the submission, "presented" and lookup handlers read
''' pnModelo.Controls(0) and decide by its Name which form type to cast to.
''' </summary>
Public Class frmMod303_390
    Friend periodicidad As String
    Dim periodo As String

    Protected Overrides Sub OnLoad(e As EventArgs)
        ' The theme is applied before MyBase.OnLoad, which raises Load, so the period buttons are
        ' built on an already themed form.
        AplicarTemaModelo(Me, "Modelos 303 y 390", My.Resources.mod303_390_64, "Autoliquidación del IVA y resumen anual", 4)
        MyBase.OnLoad(e)
    End Sub
    Friend Sub cargarModelo(ByVal periodo As String)
        Me.periodo = periodo
        ' Disposing a control removes it from its parent's collection, so the loop runs backwards
        ' to keep the remaining indices valid.
        For i As Integer = pnModelo.Controls.Count - 1 To 0 Step -1
            pnModelo.Controls(i).Dispose()
        Next
        pnModelo.Controls.Clear()
        ' Only "390" selects the annual form; any other period name, such as "2T" or "5M", is
        ' handed to the 303 form unchanged.
        If periodo = "390" Then
            Dim frmMenu390 As New frmModelo390
            ' A Form must be non-top-level before it can be added as a child control of a panel.
            frmMenu390.TopLevel = False
            frmMenu390.cargarDatos()
            pnModelo.Controls.Add(frmMenu390)
            frmMenu390.Show()
        Else
            Dim frmMenu303 As New frmModelo303
            frmMenu303.TopLevel = False
            frmMenu303.cargarDatos(periodo)
            pnModelo.Controls.Add(frmMenu303)
            frmMenu303.Show()
        End If
    End Sub

    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        If udEjercicio.Focused Then
            cargarModelo(periodo)
        End If
    End Sub

    Private Sub chModeloPresentado_Click(sender As Object, e As EventArgs) Handles chModeloPresentado.Click
        modeloPresentado()

    End Sub
    Private Sub btnPresentacionTemenatica_Click(sender As Object, e As EventArgs) Handles btnPresentacionTemenatica.Click
        ' Relies on cargarModelo having left exactly one hosted form in the panel.
        Dim nombre As String = pnModelo.Controls(0).Name
        If nombre = "frmModelo303" Then
            Dim frmModelo As frmModelo303 = CType(pnModelo.Controls(0), frmModelo303)
            ' The file name joins the CIF, year and period shown on the form, for example
            ' CIF_year_2T.303.
            Dim nombreFich As String = $"{frmModelo.txtCifEmpresa.Text}_{frmModelo.txtEjercicio.Text}_{frmModelo.txtPeriodo.Text}.303"
            Dim carpetaFichImpuesto As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "ficheros_impuestos")
            ' The tax files folder under My Documents is created the first time it is needed.
            If Not IO.Directory.Exists(carpetaFichImpuesto) Then
                IO.Directory.CreateDirectory(carpetaFichImpuesto)
            End If


            Dim resultado As Boolean = modModelo303.presentacionTelematica(carpetaFichImpuesto & "\" & nombreFich, frmModelo)
            ' The checkbox, the presented state and the browser page all depend on
            ' presentacionTelematica reporting success.
            If resultado Then
                Me.chModeloPresentado.Checked = True
                Me.modeloPresentado()
            End If

            If resultado Then
                ' The year, CIF and period from the form are placed into the address of the online
                ' 303 page.
                AbrirConShell("https://www1.agenciatributaria.gob.es/wlpl/A303-FWME/E" & frmModelo.txtEjercicio.Text & "/CONT/index.zul?CYTE=" & frmModelo.txtCifEmpresa.Text & "&PER=" & frmModelo.txtPeriodo.Text)
            End If
        ElseIf nombre = "frmModelo390" Then
            Dim frmModelo As frmModelo390 = CType(pnModelo.Controls(0), frmModelo390)
            Dim ejercicio As String = udEjercicio.Value
            ' The 390 file name has no period part, because the return covers the whole year.
            Dim nombreFich As String = $"{frmModelo.txtCifEmpresa.Text}_{frmModelo.txtEjercicio.Text}.390"
            Dim carpetaFichImpuesto As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "ficheros_impuestos")
            If Not IO.Directory.Exists(carpetaFichImpuesto) Then
                IO.Directory.CreateDirectory(carpetaFichImpuesto)
            End If

            ' The periodicity is passed through so the annual file can reflect quarterly or
            ' monthly filing; the information page then opens whatever this call does.
            modMod390.presentacionTelematica(carpetaFichImpuesto & "\" & nombreFich, frmModelo, Me.periodicidad)
            AbrirConShell("https://sede.agenciatributaria.gob.es/Sede/iva/modelo-390-iva-declaracion-resumen-anual.html")
        End If
    End Sub
    Private Sub modeloPresentado()
        ' Any hosted form whose name is not frmModelo390 is treated as a 303 form.
        If pnModelo.Controls(0).Name = "frmModelo390" Then
            Dim frmModelo As frmModelo390 = CType(pnModelo.Controls(0), frmModelo390)
            frmModelo.presentado()
        Else
            Dim frmModelo As frmModelo303 = CType(pnModelo.Controls(0), frmModelo303)
            frmModelo.presentado()
        End If
    End Sub

    Private Sub chModeloPresentado_CheckedChanged(sender As Object, e As EventArgs) Handles chModeloPresentado.CheckedChanged

    End Sub

    Private Sub btnTrimestre1_Click(sender As Object, e As EventArgs)


    End Sub

    Private Sub frmMod303_390_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        ' Any value other than "Trimestral" produces the monthly layout.
        If periodicidad = "Trimestral" Then
            Dim posX As Integer = 3
            For trimestre = 1 To 4
                Dim btnTrimeste As New Button
                btnTrimeste.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                btnTrimeste.Location = New Point(posX, 3)
                btnTrimeste.Name = trimestre & "T"
                btnTrimeste.Size = New Size(138, 25)
                btnTrimeste.Text = trimestre & "º Trimestre"
                AddHandler btnTrimeste.Click, AddressOf clicbtnPeriodo
                Me.pnPeriodos.Controls.Add(btnTrimeste)
                btnTrimeste.BringToFront()
                ' Quarter buttons are 138 wide on a 141 step, so they start at x = 3, 144, 285 and
                ' 426, and the 390 button lands at 567.
                posX += 141
            Next
            Dim btnM390 As New Button
            btnM390.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            btnM390.BackColor = System.Drawing.SystemColors.ActiveBorder
            btnM390.Location = New Point(posX, 3)
            btnM390.Name = "390"
            btnM390.Size = New Size(138, 25)
            btnM390.Text = "Modelo 390"
            AddHandler btnM390.Click, AddressOf clicbtnPeriodo
            Me.pnPeriodos.Controls.Add(btnM390)
            btnM390.BringToFront()

            ' Uses the quarter of the date one month back; in January that is the previous
            ' December, giving quarter 4, "4T" and a selector Left of 423.
            Dim trimestreActual As Integer = DatePart(DateInterval.Quarter, DateTime.Now.AddMonths(-1))
            ' The selector sits 3 pixels left of its button, matching the Left - 3 used in
            ' clicbtnPeriodo.
            pnSelecControl.Left = (141 * (trimestreActual - 1))

            cargarModelo(trimestreActual & "T")
        Else
            ' The narrower selector matches the 52-wide month buttons.
            pnSelecControl.Width = 58
            Dim posX As Integer = 3
            Dim mes As Integer
            For mes = 1 To 12
                Dim btnMes As New Button
                btnMes.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                btnMes.Location = New Point(posX, 3)
                btnMes.Name = mes & "M"
                btnMes.Size = New Size(52, 25)
                btnMes.Text = mes & "M"
                AddHandler btnMes.Click, AddressOf clicbtnPeriodo
                Me.pnPeriodos.Controls.Add(btnMes)
                btnMes.BringToFront()
                ' Month buttons step by 55 from x = 3, so the 390 button lands at 3 + 12 × 55 =
                ' 663.
                posX += 55
            Next
            Dim btnM390 As New Button
            btnM390.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            btnM390.BackColor = System.Drawing.SystemColors.ActiveBorder
            btnM390.Location = New Point(posX, 3)
            btnM390.Name = "390"
            btnM390.Size = New Size(53, 25)
            btnM390.Text = "M. 390"
            AddHandler btnM390.Click, AddressOf clicbtnPeriodo
            Me.pnPeriodos.Controls.Add(btnM390)
            btnM390.BringToFront()

            Dim mesActual As DateTime = DateTime.Now
            ' Defaults to the previous month; in March this gives month 2, "2M" and a selector
            ' Left of 55.
            mesActual = mesActual.AddMonths(-1)
            mes = mesActual.Month
            pnSelecControl.Left = (55 * (mes - 1))

            cargarModelo(mes & "M")
        End If
    End Sub


    ''' <summary>
    ''' Shared click handler for all period buttons; the button's Name ("1T", "7M", "390") is the
    ''' period key passed to cargarModelo.
    ''' </summary>
    Private Sub clicbtnPeriodo(sender As Object, e As EventArgs)
        Dim btnPeriodo As Button = CType(sender, Button)
        pnSelecControl.Left = CType(sender, Button).Left - 3
        Me.periodo = btnPeriodo.Name
        cargarModelo(periodo)
    End Sub


    Private Sub frmMod303_390_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub btnConsultaAEAT_Click(sender As Object, e As EventArgs) Handles btnConsultaAEAT.Click
        Dim modelo As String
        Dim ejercicio As String
        Dim obligado As String
        ' Takes the model code, year and CIF from whichever form is hosted to build the lookup
        ' query.
        Dim tipoFormulario As String = pnModelo.Controls(0).Name

        Select Case tipoFormulario
            Case "frmModelo303"
                Dim frmModelo As frmModelo303 = CType(pnModelo.Controls(0), frmModelo303)
                modelo = "303"
                ejercicio = frmModelo.txtEjercicio.Text
                obligado = frmModelo.txtCifEmpresa.Text
            Case "frmModelo390"
                Dim frmModelo As frmModelo390 = CType(pnModelo.Controls(0), frmModelo390)
                modelo = "390"
                ejercicio = frmModelo.txtEjercicio.Text
                obligado = frmModelo.txtCifEmpresa.Text
        End Select


        AbrirConShell($"https://www1.agenciatributaria.gob.es/wlpl/SCEJ-MANT/CONSUL/index.zul?MODELO={modelo}&EJERCICIO={ejercicio}&NIFOBLIGADO={obligado}" & "") 'Respuesta
    End Sub
End Class
