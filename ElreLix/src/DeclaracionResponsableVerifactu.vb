' Builds a dialog whose only control is a read-only text box holding the declaration. It fills in
' this assembly's name and version, the version string passed by the caller, the name and NIF
' fields read from RWEMPRESA, and today's date.
Namespace DeclaracionResponsableVerifactu

    ''' <summary>
    ''' La declaración responsable del sistema informático de facturación (Verifactu), con lo que el
    ''' programa sabe de sí mismo (su nombre y versión) y de la empresa activa que lo usa.
    ''' </summary>
    Friend Class frmDeclaracionResponsable
        Inherits Form

        ''' <summary>
        ''' Because the box is docked to fill, it takes the whole client area, and ReadOnly lets the
        ''' user select and copy the text without editing it.
        ''' </summary>
        Friend ReadOnly txtDeclaracion As New TextBox With {.Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Vertical}

        Friend Sub New(version As String)
            Dim ensamblado = GetType(frmDeclaracionResponsable).Assembly.GetName()
            Dim programa As String = ensamblado.Name
            Text = "Declaración responsable Verifactu"
            ClientSize = New Size(560, 360)
            StartPosition = FormStartPosition.CenterParent
            ' Trim only strips the ends. With both surnames empty, "Ana" & " " & "" & " " & ""
            ' becomes "Ana", but an empty first surname followed by a second one leaves a double
            ' space inside.
            txtDeclaracion.Text = String.Join(vbCrLf, {
                "DECLARACIÓN RESPONSABLE DEL SISTEMA INFORMÁTICO DE FACTURACIÓN", "",
                "Sistema informático: " & programa,
                "Versión: " & version & " (" & ensamblado.Version.ToString() & ")",
                "Usuario del sistema: " & Trim(RWEMPRESA("nombre") & " " & RWEMPRESA("apellido1") & " " & RWEMPRESA("apellido2")) & ", NIF " & RWEMPRESA("cif"), "",
                "El sistema informático " & programa & ", en la versión indicada, conserva los registros de facturación que genera " &
                "de forma íntegra, conservable, accesible, legible, trazable e inalterable, como piden el artículo 29.2.j) de la " &
                "Ley 58/2003, General Tributaria, el Reglamento aprobado por el Real Decreto 1007/2023 y la Orden HAC/1177/2024 (Verifactu).", "",
                "Fecha: " & Date.Today.ToShortDateString()})
            Controls.Add(txtDeclaracion)
        End Sub
    End Class
End Namespace
