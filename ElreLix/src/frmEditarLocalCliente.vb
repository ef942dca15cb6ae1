''' <summary>
''' A dialog that adds or edits one row of frmEditarCliente's lvReparto list from its text boxes. On
''' accept, gravar builds a one-line address with formatoDireccionLarga. Depending on lbAccion.Text,
''' it then appends a new row or overwrites the selected one, and disposes the form. Changing the
''' postal code fills the municipality and province through the Municipio and Provincia lookups. On
''' load, the second entry of the user's translated permission string decides whether the fields can
''' be edited and whether the accept button shows.
''' </summary>
Public Class frmEditarLocalCliente
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub

    Sub gravar()
        Dim Nombre_comercial As String = txtNombreComercial.Text
        Dim direccion_larga As String

        Dim via As String = txtVia.Text
        Dim direccion As String = txtDireccion.Text
        Dim numero As String = txtNumero.Text
        Dim esc As String = txtEsc.Text
        Dim piso As String = txtPiso.Text
        Dim puerta As String = txtPuerta.Text
        Dim cp As String = txtCp.Text
        Dim municipio As String = txtMunicipio.Text
        Dim provincia As String = txtProvincia.Text
        Dim pais As String = txtpais.Text
        Dim telefono As String = txtTelefono.Text
        Dim telefono_2 As String = txtTelefono2.Text
        Dim fax As String = txtFax.Text
        Dim email As String = txtEmail.Text

        direccion_larga = formatoDireccionLarga(via, direccion, numero, esc, piso, puerta, cp, municipio, provincia)

        ' Any value other than "nueva" or "modificar" writes nothing, but the form is still
        ' disposed.
        Select Case lbAccion.Text
            Case "nueva"
                With frmEditarCliente
                    ' n is taken before Add, so it is the index of the new row. Add("") leaves
                    ' column 0 empty, so the sub items added next land at indices 1 to 16, the
                    ' same ones "modificar" overwrites.
                    Dim n As Integer = .lvReparto.Items.Count
                    .lvReparto.Items.Add("")
                    .lvReparto.Items.Item(n).SubItems.Add(Nombre_comercial)
                    .lvReparto.Items.Item(n).SubItems.Add(direccion_larga)
                    .lvReparto.Items.Item(n).SubItems.Add(via)
                    .lvReparto.Items.Item(n).SubItems.Add(direccion)
                    .lvReparto.Items.Item(n).SubItems.Add(numero)
                    .lvReparto.Items.Item(n).SubItems.Add(esc)
                    .lvReparto.Items.Item(n).SubItems.Add(piso)
                    .lvReparto.Items.Item(n).SubItems.Add(puerta)
                    .lvReparto.Items.Item(n).SubItems.Add(cp)
                    .lvReparto.Items.Item(n).SubItems.Add(municipio)
                    .lvReparto.Items.Item(n).SubItems.Add(provincia)
                    .lvReparto.Items.Item(n).SubItems.Add(pais)
                    .lvReparto.Items.Item(n).SubItems.Add(telefono)
                    .lvReparto.Items.Item(n).SubItems.Add(telefono_2)
                    .lvReparto.Items.Item(n).SubItems.Add(fax)
                    .lvReparto.Items.Item(n).SubItems.Add(email)

                End With
            Case "modificar"

                With frmEditarCliente
                    ' Assumes a row is selected in lvReparto; with none selected,
                    ' SelectedIndices(0) fails.
                    Dim n As Integer = .lvReparto.SelectedIndices(0)

                    ' These indices follow the order of the Add calls in "nueva", so the two lists
                    ' must change together.
                    .lvReparto.Items.Item(n).SubItems(1).Text = Nombre_comercial
                    .lvReparto.Items.Item(n).SubItems(2).Text = direccion_larga
                    .lvReparto.Items.Item(n).SubItems(3).Text = via
                    .lvReparto.Items.Item(n).SubItems(4).Text = direccion
                    .lvReparto.Items.Item(n).SubItems(5).Text = numero
                    .lvReparto.Items.Item(n).SubItems(6).Text = esc
                    .lvReparto.Items.Item(n).SubItems(7).Text = piso
                    .lvReparto.Items.Item(n).SubItems(8).Text = puerta
                    .lvReparto.Items.Item(n).SubItems(9).Text = cp
                    .lvReparto.Items.Item(n).SubItems(10).Text = municipio
                    .lvReparto.Items.Item(n).SubItems(11).Text = provincia
                    .lvReparto.Items.Item(n).SubItems(12).Text = pais
                    .lvReparto.Items.Item(n).SubItems(13).Text = telefono
                    .lvReparto.Items.Item(n).SubItems(14).Text = telefono_2
                    .lvReparto.Items.Item(n).SubItems(15).Text = fax
                    .lvReparto.Items.Item(n).SubItems(16).Text = email
                End With
        End Select

        ' Runs for either branch and closes the dialog after the list is updated.
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Joins only the non-empty parts, each with its own separator, leaving a trailing space.
    ''' Example: via "C/", direccion "Mayor", numero "5", piso "2", cp "28001", municipio "Villa",
    ''' provincia "Prov" gives "C/ Mayor, 5 2 - 28001 Villa (Prov) ". Country and phone numbers are
    ''' not included. With every part empty, dir_larga is never assigned and the result is Nothing.
    ''' </summary>
    Private Function formatoDireccionLarga(via As String, direccion As String, numero As String, esc As String, piso As String, puerta As String, cp As String, municipio As String, provincia As String) As String
        Dim dir_larga As String

        If via <> "" Then
            dir_larga = dir_larga + via + " "
        End If

        If direccion <> "" Then
            dir_larga = dir_larga + direccion
        End If

        If numero <> "" Then
            dir_larga = dir_larga + ", " + numero + " "
        End If
        If esc <> "" Then
            dir_larga = dir_larga + esc + " "
        End If
        If piso <> "" Then
            dir_larga = dir_larga + piso + " "
        End If
        If puerta <> "" Then
            dir_larga = dir_larga + puerta + " "
        End If
        If cp <> "" Then
            dir_larga = dir_larga + "- " + cp + " "
        End If
        If municipio <> "" Then
            dir_larga = dir_larga + municipio + " "
        End If

        If provincia <> "" Then
            dir_larga = dir_larga + "(" + provincia + ") "
        End If

        Return dir_larga
    End Function
    Sub cargarVias()
        txtVia.DataSource = consultar("Select * FROM vias", bdComunServer)
        ' The query runs a second time only to read the caption of column 1, which becomes the
        ' display member.
        txtVia.DisplayMember = consultar("Select * FROM vias", bdComunServer).Columns(1).Caption.ToString
    End Sub

    Sub cargarPaises()
        txtpais.DataSource = consultar("SELECT * FROM codigopaises", bdComunServer)
        ' Same pattern as cargarVias: the second query only supplies the caption of column 1 as
        ' the display member.
        txtpais.DisplayMember = consultar("SELECT * FROM codigopaises", bdComunServer).Columns(1).Caption.ToString
    End Sub

    Private Sub txtCp_TextChanged(sender As Object, e As EventArgs) Handles txtCp.TextChanged
        ' Each change to the postal code overwrites both fields, so hand edits to municipality or
        ' province are lost when the code changes. An empty code clears them.
        If txtCp.Text <> "" Then
            txtMunicipio.Text = Municipio(txtCp.Text)
            txtProvincia.Text = Provincia(txtCp.Text)
        Else
            txtMunicipio.Text = ""
            txtProvincia.Text = ""
        End If
    End Sub

    Private Sub frmEditarLocalCliente_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The split needs at least two entries. Element 1 is implicitly converted to Boolean, so
        ' it must read as a Boolean value.
        Dim permiso() As String = traducirPermiso(RWUSUARIOACTIVO.Item("permisoIngresos"), 0).Split(",")
        gb1.Enabled = permiso(1)
        btnAceptar.Visible = permiso(1)
    End Sub
End Class
