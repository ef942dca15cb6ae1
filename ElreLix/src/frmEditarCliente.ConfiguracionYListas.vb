' Partial form class for editing a client. It tidies the document number when its box loses focus,
' trims the tabs for the "mecanica" origin, and fills autocomplete sources and the country list
' from database queries. Each key release in the postal-code box restarts tmCodigoPostal, so its
' tick comes only after typing pauses.
Partial Public Class frmEditarCliente
    Inherits System.Windows.Forms.Form

    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        If txtCif.Text <> "" Then
            ' Keeps only letters and digits, so "12.345.678-" becomes "12345678".
            Dim docLimpio As String = System.Text.RegularExpressions.Regex.Replace(txtCif.Text, "[^a-zA-Z0-9]", "")
            ' An empty type is handled the same as NIF or NIE.
            If txtTipoDocumento.Text = "NIF" OrElse txtTipoDocumento.Text = "NIE" OrElse txtTipoDocumento.Text = "" Then
                ' Only exactly eight digits are passed through letraCif.
                If System.Text.RegularExpressions.Regex.IsMatch(docLimpio, "^[0-9]{8}$") Then
                    txtCif.Text = letraCif(docLimpio)
                End If
                ' The type is worked out again from the text, which may have just been changed.
                txtTipoDocumento.Text = GetTipoDocumento(txtCif.Text)
            End If

            ' Runs for any non-empty text, whatever its document type.
            buscarDato()
        End If
    End Sub
    Friend Sub configurar(origen As String)
        If origen = "mecanica" Then
            ' Removes all nine tabs, then adds three back, leaving vehicles, locales and opciones
            ' last, in that order.
            With tcCliente.TabPages
                .Remove(tpLocales)
                .Remove(tpRepresentantes)
                .Remove(tnCuotas)
                .Remove(tpProductos)
                .Remove(tpNotificaciones)
                .Remove(tpOpciones)
                .Remove(tpFormaciones)
                .Remove(tpEstancia)
                .Remove(tpVehiculos)
                .Add(tpVehiculos)
                .Add(tpLocales)
                .Add(tpOpciones)
            End With


        End If
    End Sub
    Friend Sub cargarRepresentantes()
        ' GROUP BY gives one row per distinct non-empty name.
        Dim representantes As DataTable = consultar("SELECT nombreAdministrador FROM ing_clientes GROUP BY nombreAdministrador HAVING nombreAdministrador<>''", bdEmpresaServer)
        For Each row In representantes.Rows
            txtNombreAdministrador.AutoCompleteCustomSource.Add(row("nombreAdministrador"))
        Next
    End Sub

    Private Sub frmEditarEmpresa_FormClosing(sender As Object, e As FormClosingEventArgs)
        Me.Dispose()
    End Sub
    Sub cargarVias()
        Dim vias As DataTable = consultar("Select * FROM vias ORDER BY nombre", bdComunServer)
        For Each row In vias.Rows

            txtVia.AutoCompleteCustomSource.Add(row("nombre"))

        Next
    End Sub
    Sub cargarPaises()
        Dim paises As DataTable = consultar("SELECT * FROM codigopaises ORDER BY pais", bdComunServer)
        For Each row In paises.Rows
            txtPais.Items.Add(row("pais"))
        Next
    End Sub
    Private Sub txtCp_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCp.KeyUp

        ' Calling Stop before Start resets the countdown on every key release.
        tmCodigoPostal.Stop()
        tmCodigoPostal.Start()
    End Sub

End Class
