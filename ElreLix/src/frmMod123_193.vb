' Hosts a container form that shows either a quarterly model 123 screen or the annual model 193
' screen, embedding one child form at a time in pnModelo. Period buttons, the year spinner and
' seleccionar all set the shared periodo field and then call cargarModelo, which disposes the
' previous child and builds the new one. The toolbar actions work on whichever child is embedded:
' one generates its submission file, the other opens the tax agency query page. frmModelo123 reads
' the presented checkbox and the fiscal year back from this form through Contenedor.
Imports System.IO

Public Class frmMod123_193

    ''' <summary>
    ''' Starts at the current quarter's tag. For example, in May (5-1)\3+1 gives 2, so "2T", and in
    ''' December it gives 4, so "4T". Later values are the button tags "1T" to "4T" or "193".
    ''' </summary>
    Friend periodo As String = $"{(Date.Today.Month - 1) \ 3 + 1}" & "T"

    Public Sub New()

        Me.Text = "Modelos 123 y 193"

        ClientSize = New Size(1123, 790)
        MinimumSize = New Size(1000, 700)
        StartPosition = FormStartPosition.CenterScreen
        MinimizeBox = False
        ShowIcon = False

        ' Clamps today's year into the spinner's range, so setting Value cannot throw when the
        ' year falls outside Minimum and Maximum.
        udEjercicio.Value = Math.Max(udEjercicio.Minimum, Math.Min(udEjercicio.Maximum, Date.Today.Year))

        ToolStrip1.Items.AddRange({btnPresentacion, btnConsultaAeat})
        AddHandler btnPresentacion.Click, Sub() presentacionTelematica()
        AddHandler btnConsultaAeat.Click, Sub() consultaAeat()

        Dim trimestres = {("1º Trimestre", "1T"), ("2º Trimestre", "2T"), ("3º Trimestre", "3T"), ("4º Trimestre", "4T"), ("Modelo 193", "193")}
        For i = 0 To trimestres.Length - 1
            ' Buttons are 161 pixels wide, placed every 168 pixels, so the fifth button starts at
            ' 4+4*168 = 676.
            Dim bt As New Button With {.Text = trimestres(i).Item1, .Tag = trimestres(i).Item2, .Size = New Size(161, 29), .Location = New Point(4 + i * 168, 3)}
            AddHandler bt.Click, Sub(s As Object, e As EventArgs)
                                     With CType(s, Button)
                                         ' The selection marker sits 3 pixels left of the chosen
                                         ' button; seleccionar uses the same offset.
                                         pnSelecControl.Left = .Left - 3
                                         periodo = .Tag.ToString()
                                         cargarModelo()
                                     End With
                                 End Sub
            pnPeriodos.Controls.Add(bt)
        Next
        pnPeriodos.Controls.Add(pnSelecControl)

        ' Reloads only while the user has focus on the spinner, so changes made in code, like the
        ' one in the constructor, do not load a model early.
        AddHandler udEjercicio.ValueChanged, Sub() If udEjercicio.Focused Then cargarModelo()

        ' Does nothing more than toggle the box when model 193 or no child is embedded, because
        ' ModeloActual then returns Nothing.
        AddHandler chModeloPresentado.Click, Sub() ModeloActual()?.presentado()

        Controls.Add(chModeloPresentado)
        Controls.Add(lbEjercicio)
        Controls.Add(pnLinea)
        Controls.Add(udEjercicio)
        Controls.Add(pnPeriodos)
        Controls.Add(pnModelo)
        Controls.Add(ToolStrip1)

    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        AplicarTemaModelo(Me, "Modelos 123 y 193", My.Resources.mod123_64, "Retenciones sobre rendimientos del capital mobiliario: intereses, dividendos y otras rentas", 0)
        MyBase.OnLoad(e)
    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        ' Loads the initial period only if nothing is embedded yet, so an earlier call to
        ' seleccionar is not loaded twice.
        If pnModelo.Controls.Count = 0 Then seleccionar(periodo)
    End Sub

    Friend Sub seleccionar(p As String)
        periodo = p
        For Each bt In pnPeriodos.Controls.OfType(Of Button)()
            ' If no button's tag matches p, the marker stays where it was, but the model for p is
            ' still loaded.
            If bt.Tag IsNot Nothing AndAlso bt.Tag.ToString() = p Then pnSelecControl.Left = bt.Left - 3
        Next
        cargarModelo()
    End Sub

    Friend Sub cargarModelo()
        ' Copies the children first and clears the panel before disposing them, so disposal never
        ' changes the collection being iterated.
        Dim actual = pnModelo.Controls.Cast(Of Control)().ToArray()
        pnModelo.Controls.Clear()
        For Each c As Control In actual : c.Dispose() : Next
        Try
            RcmAsegurarTablas()
            Dim ejercicio As Integer = CInt(udEjercicio.Value)
            Select Case periodo
                Case "193"
                    chModeloPresentado.Visible = False
                    Dim m193 As New frmMod193 With {.TopLevel = False, .FormBorderStyle = FormBorderStyle.None, .Dock = DockStyle.Fill}
                    m193.Ejercicio = ejercicio
                    pnModelo.Controls.Add(m193)
                    m193.Show()
                Case Else
                    chModeloPresentado.Visible = True
                    Dim m123 As New frmModelo123 With {.TopLevel = False}
                    ' Must be set before cargarDatos, because the child's overrides read the
                    ' checkbox and the year through Contenedor.
                    m123.Contenedor = Me
                    m123.cargarDatos(periodo)
                    pnModelo.Controls.Add(m123)
                    m123.Show()
            End Select
        Catch ex As Exception
            MsgBox("No se ha podido abrir la pantalla: " & ex.Message, vbExclamation, "Modelos 123 y 193")
        End Try
    End Sub

    Private Function ModeloActual() As frmModelo123
        ' Assumes the panel holds the single child added by cargarModelo. Returns Nothing when
        ' that child is model 193.
        Return If(pnModelo.Controls.Count = 0, Nothing, TryCast(pnModelo.Controls(0), frmModelo123))
    End Function

    Private Sub presentacionTelematica()

        If pnModelo.Controls.Count = 0 Then Exit Sub
        Dim carpeta As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "ficheros_impuestos")
        If Not Directory.Exists(carpeta) Then Directory.CreateDirectory(carpeta)

        Dim m123 = ModeloActual()
        If m123 IsNot Nothing Then
            ' The name joins CIF, period and year with underscores, for example CIF_2T_year.123.
            Dim fichero As String = Path.Combine(carpeta, m123.txtCifEmpresa.Text.Trim() & "_" & m123.txtPeriodo.Text & "_" & m123.txtEjercicio.Text & ".123")
            If m123.GenerarFicheroAeat(fichero) Then
                chModeloPresentado.Checked = True
                m123.presentado()
                ' Clipboard errors are swallowed, so they never stop the message or the portal
                ' from opening.
                Try : My.Computer.Clipboard.SetText(m123.txtCifEmpresa.Text.Trim()) : Catch : End Try
                MsgBox("Fichero del modelo 123 generado:" & vbCrLf & fichero & vbCrLf & vbCrLf & "Se abre la Sede de la AEAT para importarlo (el NIF está copiado).", vbInformation, "Modelo 123")
                AbrirConShell("https://sede.agenciatributaria.gob.es/Sede/procedimientoini/GH04.shtml")
            End If

        Else
            Dim m193 = TryCast(pnModelo.Controls(0), frmMod193)
            If m193 IsNot Nothing Then
                m193.GenerarFichero(carpeta)
            Else
                MsgBox("Elija un trimestre (modelo 123) o el modelo 193 para generar el fichero.", vbInformation, "Modelos 123 y 193")
            End If
        End If
    End Sub

    Private Sub consultaAeat()

        ' Every quarter tag maps to model 123.
        Dim modelo As String = If(periodo = "193", "193", "123")
        ' Takes the NIF from the company record rather than from the embedded form, so this works
        ' even with no child loaded.
        Dim nif As String = RWEMPRESA("cif").ToString().Trim()
        AbrirConShell($"https://www1.agenciatributaria.gob.es/wlpl/SCEJ-MANT/CONSUL/index.zul?MODELO={modelo}&EJERCICIO={CInt(udEjercicio.Value)}&NIFOBLIGADO={nif}")

    End Sub

End Class

Public Class frmModelo123
    Inherits frmModeloAeat

    Friend Contenedor As frmMod123_193

    Public Sub New()
        Name = "frmModelo123"
    End Sub

    Protected Overrides ReadOnly Property Modelo As String
        Get
            Return "123"
        End Get
    End Property

    Protected Overrides Function ChkPresentado() As CheckBox
        ' Returns Nothing when the form is not hosted by the container.
        Return If(Contenedor Is Nothing, Nothing, Contenedor.chModeloPresentado)
    End Function

    Protected Overrides Function EjercicioActual() As Integer
        ' Falls back to the current year when there is no container.
        Return If(Contenedor Is Nothing, Date.Today.Year, CInt(Contenedor.udEjercicio.Value))
    End Function

End Class
