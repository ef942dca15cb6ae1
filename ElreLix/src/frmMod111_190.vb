' Hosts the withholding-tax returns screen. Each period button stores a code in periodo and calls
' cargarModelo, which swaps a child form into pnModelo: frmModelo111 for the quarters, or
' frmMod190 for the annual return. The other handlers find that child through pnModelo.Controls(0)
' and its Name, so they do nothing until a period has been chosen. Submitting writes a file under
' Documents\ficheros_impuestos. On success it opens a tax agency web page and copies the trimmed
' company CIF to the clipboard.
Imports ElreLix.modConexion
Imports System.IO


Public Class frmMod111_190
    ''' <summary>
    ''' Holds "1T" to "4T" or "190" and is empty until the first period button is clicked;
    ''' udEjercicio_ValueChanged relies on that emptiness.
    ''' </summary>
    Friend periodo As String

    ''' <summary>
    ''' The theme is applied before MyBase.OnLoad, so it is already in place when Load event
    ''' handlers run.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        AplicarTemaModelo(Me, "Modelos 111 y 190", My.Resources.mod111_190_64, "Retenciones e ingresos a cuenta del trabajo y de actividades profesionales", 0)

        MyBase.OnLoad(e)
    End Sub
    Private Sub btnTrimestre1_Click(sender As Object, e As EventArgs) Handles btnTrimestre1.Click
        ' Moves the selection marker 3 pixels left of the clicked button; for a button at Left
        ' 120, the marker lands at 117.
        pnSelecControl.Left = DirectCast(sender, Button).Left - 3
        periodo = "1T"
        cargarModelo()

    End Sub

    Private Sub btnTrimestre2_Click(sender As Object, e As EventArgs) Handles btnTrimestre2.Click
        pnSelecControl.Left = DirectCast(sender, Button).Left - 3
        periodo = "2T"

        cargarModelo()

    End Sub

    Private Sub btnTrimestre3_Click(sender As Object, e As EventArgs) Handles btnTrimestre3.Click
        pnSelecControl.Left = DirectCast(sender, Button).Left - 3
        periodo = "3T"
        cargarModelo()

    End Sub

    Private Sub btnTrimestre4_Click(sender As Object, e As EventArgs) Handles btnTrimestre4.Click
        pnSelecControl.Left = DirectCast(sender, Button).Left - 3
        periodo = "4T"
        cargarModelo()

    End Sub

    Private Sub btnMod190_Click(sender As Object, e As EventArgs) Handles btnMod190.Click
        pnSelecControl.Left = DirectCast(sender, Button).Left - 3
        periodo = "190"
        cargarModelo()

    End Sub

    ''' <summary>
    ''' Rebuilds pnModelo so that it holds exactly one child form for the current periodo; the
    ''' submission, query and checkbox handlers all depend on that single child.
    ''' </summary>
    Friend Sub cargarModelo()

        ' Disposing a control removes it from the collection, so Controls(0) moves to the next
        ' child and the loop ends at zero.
        While pnModelo.Controls.Count > 0
            pnModelo.Controls(0).Dispose()
        End While
        pnModelo.Controls.Clear()
        If periodo = "190" Then
            Dim frmAux = New frmMod190()
            ' A Form must stop being top-level before it can be added as a child control.
            frmAux.TopLevel = False
            frmAux.cargarDatos()
            frmAux.Dock = DockStyle.Fill 'Escalar al contenedor
            pnModelo.Controls.Add(frmAux)
            frmAux.Show()
        Else


            ' Unlike the annual form, this one is not docked and keeps its designed size.
            Dim frmAux As New frmModelo111
            frmAux.TopLevel = False
            frmAux.cargarDatos(periodo)
            pnModelo.Controls.Add(frmAux)
            frmAux.Show()
        End If

    End Sub

    Private Sub btnPresentacionTemenatica_Click(sender As Object, e As EventArgs) Handles btnPresentacionTemenatica.Click

        ' Nothing is done until a period has been chosen. cargarModelo always leaves exactly one
        ' form in pnModelo, so Controls(0) is the current return.
        If pnModelo.Controls.Count = 0 Then Return
        Dim formularioAux = pnModelo.Controls(0).Name
        If formularioAux = "frmModelo111" Then
            Dim formTrimestres As frmModelo111 = pnModelo.Controls(0)
            ' The file name is built from CIF, period and exercise; for example, CIF X, period 2T
            ' and exercise E give X_2T_E.111.
            Dim nombreFichero = formTrimestres.txtCifEmpresa.Text & "_" & formTrimestres.txtPeriodo.Text & "_" & formTrimestres.txtEjercicio.Text & ".111"
            Dim dirExplor = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "ficheros_impuestos")
            If Not Directory.Exists(dirExplor) Then
                Directory.CreateDirectory(dirExplor)
            End If
            ' The checkbox and the child's presentado are only updated when presentacionTelematica
            ' returns True.
            If modModelo111.presentacionTelematica(dirExplor & "\" & nombreFichero, formTrimestres) Then

                chModeloPresentado.Checked = True
                DirectCast(pnModelo.Controls(0), frmModelo111).presentado()


                AbrirConShell("https://www.agenciatributaria.gob.es/AEAT.sede/procedimientoini/GH01.shtml")

                My.Computer.Clipboard.SetText(formTrimestres.txtCifEmpresa.Text.Trim)
            End If

            Return
        ElseIf formularioAux = "frmMod190" Then
            Dim formMod190 As frmMod190 = pnModelo.Controls(0)
            ' The exercise passed to the generator comes from udEjercicio, while the file name
            ' uses the child's txtEjercicio text.
            Dim ejercicio As String = udEjercicio.Value
            Dim nombreFichero = formMod190.txtCifEmpresa.Text & "_" & formMod190.txtEjercicio.Text & ".190"
            Dim dirExplor = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "ficheros_impuestos")
            If Not Directory.Exists(dirExplor) Then
                Directory.CreateDirectory(dirExplor)
            End If
            If modModelo190.presentacionTelematica(formMod190.rwEmpresa, ejercicio, formMod190.tbRetenciones, dirExplor & "\" & nombreFichero) Then


                AbrirConShell("https://www1.agenciatributaria.gob.es/wlpl/PAIN-M190/E2025/index.zul")

                My.Computer.Clipboard.SetText(formMod190.txtCifEmpresa.Text.Trim)
            End If

            Return
        End If
    End Sub

    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        ' Reloads only when the change comes from the user, meaning the control has focus, and a
        ' period has already been picked.
        If udEjercicio.Focused = False OrElse String.IsNullOrEmpty(periodo) Then Return
        cargarModelo()

    End Sub

    Private Sub btnConsultaAEAT_Click(sender As Object, e As EventArgs) Handles btnConsultaAEAT.Click
        Dim modelo As String
        Dim ejercicio As String
        Dim cif As String

        If pnModelo.Controls.Count = 0 Then Return
        Dim formularioAux = pnModelo.Controls(0).Name
        ' The child form is told apart by its Name, and its exercise and CIF fill the query
        ' string.
        Select Case formularioAux

            Case "frmModelo111"
                Dim formModelo111 As frmModelo111 = pnModelo.Controls(0)
                modelo = "111"
                ejercicio = formModelo111.txtEjercicio.Text
                cif = formModelo111.txtCifEmpresa.Text


            Case "frmMod190"
                Dim formModelo190 As frmMod190 = pnModelo.Controls(0)
                modelo = "190"
                ejercicio = formModelo190.txtEjercicio.Text
                cif = formModelo190.txtCifEmpresa.Text

        End Select

        AbrirConShell("https://www1.agenciatributaria.gob.es/wlpl/SCEJ-MANT/CONSUL/index.zul?MODELO=" & modelo & "&EJERCICIO=" & ejercicio & "&NIFOBLIGADO=" & cif & "")

    End Sub

    Private Sub chModeloPresentado_Click(sender As Object, e As EventArgs) Handles chModeloPresentado.Click

        If pnModelo.Controls.Count = 0 Then Return
        ' Any child not named frmMod190 is cast to frmModelo111.
        If pnModelo.Controls(0).Name = "frmMod190" Then
            Dim frmMod190 As frmMod190 = pnModelo.Controls(0)

            frmMod190.presentado()
        Else
            Dim frmModelo111 As frmModelo111 = pnModelo.Controls(0)
            frmModelo111.presentado()
        End If

    End Sub

    Private Sub chModeloPresentado_CheckedChanged(sender As Object, e As EventArgs) Handles chModeloPresentado.CheckedChanged

    End Sub
End Class
