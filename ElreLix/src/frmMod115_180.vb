''' <summary>
''' Hosts either the quarterly 115 model or the annual 180 model as an embedded child form inside
''' pnModelo. Each period button moves the selection marker, stores its code in periodo and calls
''' cargarModelo, which empties the panel and loads a fresh child form. The filing, presented-flag
''' and tax agency query handlers then take the child from pnModelo.Controls(0) and dispatch on its
''' Name. The value "180" selects the annual form, and any other periodo is passed to the 115 form
''' as its quarter.
''' </summary>
Public Class frmMod115_180
    ''' <summary>
    ''' Holds "1T" to "4T" or "180". If cargarModelo runs before any button is clicked, it is still
    ''' Nothing and goes to the 115 branch.
    ''' </summary>
    Friend periodo As String

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        AplicarTemaModelo(Me, "Modelos 115 y 180", My.Resources.mod115_180_64, "Retenciones por el arrendamiento de inmuebles urbanos", 1)
        MyBase.OnLoad(e)
    End Sub

    Private Sub btnTrimestre1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTrimestre1.Click
        ' Places the highlight panel 3 pixels left of the clicked button so that it frames that
        ' button. The other period handlers repeat this.
        pnSelecControl.Left = (CType(sender, Button)).Left - 3
        periodo = "1T"
        cargarModelo()
    End Sub

    Private Sub btnTrimestre2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTrimestre2.Click
        pnSelecControl.Left = (CType(sender, Button)).Left - 3
        periodo = "2T"
        cargarModelo()
    End Sub

    Private Sub btnTrimestre3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTrimestre3.Click
        pnSelecControl.Left = (CType(sender, Button)).Left - 3
        periodo = "3T"
        cargarModelo()
    End Sub

    Private Sub btnTrimestre4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTrimestre4.Click
        pnSelecControl.Left = (CType(sender, Button)).Left - 3
        periodo = "4T"
        cargarModelo()
    End Sub

    Private Sub btnMod180_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMod180.Click
        pnSelecControl.Left = (CType(sender, Button)).Left - 3
        periodo = "180"
        cargarModelo()
    End Sub

    ''' <summary>
    ''' Clears the panel first so that pnModelo holds a single child, which the other handlers read
    ''' as Controls(0).
    ''' </summary>
    Friend Sub cargarModelo()
        Dim frmModelo As Form
        vaciarPanel(pnModelo)
        If periodo = "180" Then
            frmModelo = New frmMod180
            Dim frmMod As frmMod180 = CType(frmModelo, frmMod180)
            ' A Form must have TopLevel set to False before it can be added to another control's
            ' Controls collection.
            frmModelo.TopLevel = False
            frmMod.cargarDatos()
        Else
            frmModelo = New frmModelo115
            Dim frmMod As frmModelo115 = CType(frmModelo, frmModelo115)
            frmModelo.TopLevel = False
            frmMod.cargarDatos(periodo)
        End If

        pnModelo.Controls.Add(frmModelo)
        frmModelo.Show()
    End Sub

    Private Sub btnPresentacionTemenatica_Click(sender As Object, e As EventArgs) Handles btnPresentacionTemenatica.Click

        ' Expects a model to be loaded already. On an empty panel, Controls(0) throws.
        Select Case pnModelo.Controls(0).Name
            Case "frmModelo115"
                Dim frmMod As frmModelo115 = pnModelo.Controls(0)

                ' The name is built as CIF_period_year.115, so period 1T gives a name like
                ' <cif>_1T_<year>.115.
                Dim nombreArchivo As String = frmMod.txtCifEmpresa.Text & "_" & frmMod.txtPeriodo.Text & "_" & frmMod.txtEjercicio.Text & ".115"
                ' A folder under the user's Documents, created on first use.
                Dim carpetaTrabajo As String = IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments), "ficheros_impuestos")
                If Not IO.Directory.Exists(carpetaTrabajo) Then
                    IO.Directory.CreateDirectory(carpetaTrabajo)
                End If

                ' The tax agency's filing page is opened only when the export returns True.
                If modModelo115.presentacionTelematica(carpetaTrabajo & "\" & nombreArchivo, frmMod) Then
                    AbrirConShell("https://www.agenciatributaria.gob.es/AEAT.sede/procedimientoini/GH02.shtml")
                End If

            Case "frmMod180"
                Dim frmMod As frmMod180 = pnModelo.Controls(0)
                ' The year passed to the 180 export comes from this form's udEjercicio, while the
                ' file name uses the child's txtEjercicio.
                Dim ejercicio As String = CStr(udEjercicio.Value)
                Dim nombreArchivo As String = frmMod.txtCifEmpresa.Text & "_" & frmMod.txtEjercicio.Text & ".180"
                Dim carpetaTrabajo As String = IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments), "ficheros_impuestos")
                If Not IO.Directory.Exists(carpetaTrabajo) Then
                    IO.Directory.CreateDirectory(carpetaTrabajo)
                End If

                If modModelo180.presentacionTelematica(frmMod.rwEmpresa, ejercicio, frmMod.tbRetenciones, carpetaTrabajo & "\" & nombreArchivo) Then
                    AbrirConShell("https://www1.agenciatributaria.gob.es/wlpl/PAIN-M180/E" & ejercicio & "/index.zul")
                End If

                ' The trimmed CIF is copied to the clipboard whether or not the export succeeded,
                ' ready to paste into the web form.
                My.Computer.Clipboard.SetText((frmMod.txtCifEmpresa.Text).Trim)

        End Select

    End Sub

    Private Sub chModeloPresentado_Click(sender As Object, e As EventArgs) Handles chModeloPresentado.Click
        modeloPresentado()
    End Sub

    Private Sub modeloPresentado()
        If pnModelo.Controls(0).Name = "frmMod180" Then
            Dim frmMod As frmMod180 = pnModelo.Controls(0)
            frmMod.presentado()
        Else
            Dim frmMod As frmModelo115 = pnModelo.Controls(0)
            frmMod.presentado()
        End If
    End Sub

    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        ' Rebuilds only when the user changes the value while the control has focus. Changes made
        ' while it is unfocused don't reload the child.
        If udEjercicio.Focused Then
            cargarModelo()
        End If
    End Sub

    Private Sub frmMod115_180_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Disposing on close releases the form and the embedded child form it contains.
        Me.Dispose()
    End Sub

    Private Sub btnConsultaAEAT_Click(sender As Object, e As EventArgs) Handles btnConsultaAEAT.Click
        Dim modelo As String = Nothing
        Dim ejercicio As String = Nothing
        Dim nif As String = Nothing
        Select Case pnModelo.Controls(0).Name
            Case "frmModelo115"
                Dim frmMod As frmModelo115 = pnModelo.Controls(0)
                modelo = "115"
                ejercicio = frmMod.txtEjercicio.Text
                nif = frmMod.txtCifEmpresa.Text

            Case "frmMod180"
                Dim frmMod As frmMod180 = pnModelo.Controls(0)
                modelo = "180"
                ejercicio = frmMod.txtEjercicio.Text
                nif = frmMod.txtCifEmpresa.Text

        End Select
        ' If the child matches neither name, modelo, ejercicio and nif stay Nothing and join into
        ' the query as empty text.
        AbrirConShell("https://www1.agenciatributaria.gob.es/wlpl/SCEJ-MANT/CONSUL/index.zul?MODELO=" & modelo & "&EJERCICIO=" & ejercicio & "&NIFOBLIGADO=" & (nif))
    End Sub
End Class
