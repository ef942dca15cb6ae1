' Code-behind for a form that edits a mechanics delivery note: it fills the activity list,
' proposes the next note number for the year, loads a client's details, premises and vehicles, and
' manages the note's line items. Client data can be loaded by id or by CIF, and this sets
' lbidcliente, which the premises and vehicle queries then read. Line items live in lvPartidas and
' are edited in pnEditarPartida; the list is disabled while that panel is open.
Imports Spire.Pdf
Imports Spire.Pdf.Graphics
Imports MySql.Data.MySqlClient
Partial Public Class frmEditarAlbaranMecanica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Binds the combo to the activities table, then sets SelectedValue after the binding so the
    ''' given id can be matched against the "id" column.
    ''' </summary>
    Friend Sub cargarActividades(ByVal actividad As Integer)

        Dim dtActividades = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = dtActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        txtActividad.SelectedValue = actividad
    End Sub
    ''' <summary>
    ''' Starts at 1 and switches to MAX(numero)+1 for notes of the same year not in the bin; for
    ''' example, a maximum of 41 gives 42, and a year with no notes yields NULL and keeps 1.
    ''' </summary>
    Friend Sub numeroAlbaran()
        txtNumero.Text = 1
        ' The date is built by appending lbejercicio.Text to txtFecha.Text, and only its
        ' four-digit year is kept for the range query.
        Dim ejercicio As Integer = Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy")
        Dim dr = consultar("SELECT MAX(numero) numero FROM ing_albaranes WHERE fecha " & _
                       "BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31' AND papelera=0", bdEmpresaServer).Rows(0)
        If Not IsDBNull(dr("numero")) Then
            txtNumero.Text = dr("numero") + 1
        End If
    End Sub
    Private Sub btnBuscarCliente_Click(sender As System.Object, e As System.EventArgs) Handles btnBuscarCliente.Click
        buscarCliente()
    End Sub
    Private Sub buscarCliente()
        ' lbDestino tells the shared client list which form opened it.
        With frmListadoClientesMecanica
            .lbDestino.Text = "editarAlbaranMecanica"
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Only the criteria "id" (reads lbidcliente) and "cif" (reads txtCif, escaped for MySQL) are
    ''' handled; if no client row matches, every field keeps its previous value.
    ''' </summary>
    Friend Sub cargarDatosCliente(ByVal criterio As String)
        Dim dt As DataTable = Nothing
        Select Case criterio
            Case "id"
                dt = consultar("SELECT * FROM ing_clientes WHERE id=" & lbidcliente.Text & "", bdEmpresaServer)
            Case "cif"
                dt = consultar("SELECT * FROM ing_clientes WHERE cif='" & MySqlHelper.EscapeString(txtCif.Text) & "'", bdEmpresaServer)
        End Select
        If dt.Rows.Count <> 0 Then
            lbidcliente.Text = dt.Rows(0).Item("id")
            ' Runs after lbidcliente is assigned because the premises query reads that label.
            cargarLocalesCliente()
            txtCif.Text = dt.Rows(0).Item("cif")
            lbCliente.Text = dt.Rows(0).Item("nombre") & " " & dt.Rows(0).Item("apellido1") & " " & dt.Rows(0).Item("apellido2")
            ' The address is assembled only from non-empty parts, each with its own separator; via
            ' "C/", direccion "Mayor", numero "5", piso "2", puerta "A" gives "C/ Mayor, 5 - 2A".
            lbdireccion.Text = ""
            If dt.Rows(0).Item("via") <> "" Then
                lbdireccion.Text = dt.Rows(0).Item("via")
            End If
            If dt.Rows(0).Item("direccion") <> "" Then
                lbdireccion.Text = lbdireccion.Text & " " & _
                    dt.Rows(0).Item("direccion")
            End If
            If dt.Rows(0).Item("numero") <> "" Then
                lbdireccion.Text = lbdireccion.Text & ", " & _
                    dt.Rows(0).Item("numero")
            End If
            If dt.Rows(0).Item("escalera") <> "" Then
                lbdireccion.Text = lbdireccion.Text & " Esc:" & _
                    dt.Rows(0).Item("escalera")
            End If
            If dt.Rows(0).Item("piso") <> "" Then
                lbdireccion.Text = lbdireccion.Text & " - " & _
                    dt.Rows(0).Item("piso")
            End If
            If dt.Rows(0).Item("puerta") <> "" Then
                lbdireccion.Text = lbdireccion.Text & _
                    dt.Rows(0).Item("puerta")
            End If

            ' Postcode, town and province in brackets, for example "28001 Madrid (Madrid)"; the
            ' country is appended only when it is not ESPAÑA.
            lbPoblacion.Text = ""
            If dt.Rows(0).Item("codigopostal") <> "" Then
                lbPoblacion.Text = dt.Rows(0).Item("codigopostal")
            End If
            If dt.Rows(0).Item("poblacion") <> "" Then
                lbPoblacion.Text = lbPoblacion.Text & " " & _
                    dt.Rows(0).Item("poblacion")
            End If
            If dt.Rows(0).Item("provincia") <> "" Then
                lbPoblacion.Text = lbPoblacion.Text & " (" & _
                    dt.Rows(0).Item("provincia") & ")"
            End If
            If dt.Rows(0).Item("pais") <> "" And dt.Rows(0).Item("pais") <> "ESPAÑA" Then
                lbPoblacion.Text = lbPoblacion.Text & " " & _
                    dt.Rows(0).Item("pais")
            End If

            lbCif.Text = dt.Rows(0).Item("cif")

            lbTelefono.Text = ""
            If dt.Rows(0).Item("telefono") <> "" Then
                lbTelefono.Text = "Tlf.: " & dt.Rows(0).Item("telefono")
            End If
            ' Loaded last, since the vehicle query also filters on lbidcliente.
            cargarVehiculos()
        End If
    End Sub
    Private Sub cargarLocalesCliente()
        Dim dt As DataTable = consultar("SELECT id, nombrecomercial FROM ing_clientes_locales WHERE idcliente=" & lbidcliente.Text & "", bdEmpresaServer)
        With txtNombreComercial
            .DataSource = dt
            .ValueMember = "id"
            .DisplayMember = "nombrecomercial"

        End With
    End Sub
    Private Sub cargarVehiculos()
        ' Each entry shows "matricula - marca modelo" and keeps the vehicle id as its value;
        ' binned vehicles are excluded.
        Dim dt = consultar("SELECT id, CONCAT(matricula,' - ',marca,' ', modelo) vehiculo FROM ing_clientes_vehiculos WHERE idcliente=" & lbidcliente.Text & _
                           " AND papelera=0 ORDER BY marca", bdEmpresaServer)
        With txtVehiculo
            .DataSource = dt
            .ValueMember = "id"
            .DisplayMember = "vehiculo"

        End With
    End Sub
    Private Sub btnAñadirPartida_Click(sender As System.Object, e As System.EventArgs) Handles btnAñadirPartida.Click
        ' A client must be loaded first; lbidcliente holding 0 means none is selected.
        If lbidcliente.Text = 0 Then
            MsgBox("Debe seleccionar el cliente", vbInformation, "Aviso")
            txtCif.Select()
            Exit Sub
        End If
        ' The IVA rate comes from the main form's tax type and the note's date, so a new line gets
        ' the rate valid on that date.
        txtIvaPartida.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)))
        mostrarEditorPartida()
        txtReferenciaPartida.Select()
    End Sub
    Private Sub mostrarEditorPartida()
        ' The list is disabled while the editor is open, so the selected row cannot change
        ' mid-edit.
        pnEditarPartida.Top = 0
        pnEditarPartida.Visible = True
        lvPartidas.Enabled = False
    End Sub


    Private Sub btnModificarPartida_Click(sender As System.Object, e As System.EventArgs) Handles btnModificarPartida.Click
        modificarPartida()
    End Sub
    Private Sub modificarPartida()
        ' Copies the selected row into the editor, column order: 0 product id, 1 reference, 2
        ' concept, 3 quantity, 4 price, 5 subtotal, 6 discount, 7 total, 8 IVA; lbFilaPartida
        ' stores the row index.
        If lvPartidas.SelectedItems.Count = 0 Then Exit Sub

        Dim indice As Integer

        indice = lvPartidas.SelectedIndices(0)
        lbFilaPartida.Text = indice
        lbIdProducto.Text = lvPartidas.Items(indice).Text
        txtReferenciaPartida.Text = lvPartidas.Items(indice).SubItems(1).Text
        txtConceptoPartida.Text = lvPartidas.Items(indice).SubItems(2).Text
        txtCantidadPartida.Text = lvPartidas.Items(indice).SubItems(3).Text
        txtPrecioPartida.Text = lvPartidas.Items(indice).SubItems(4).Text
        txtSubTotalPartida.Text = lvPartidas.Items(indice).SubItems(5).Text
        txtDtoPartida.Text = lvPartidas.Items(indice).SubItems(6).Text
        txtTotalPartida.Text = lvPartidas.Items(indice).SubItems(7).Text
        txtIvaPartida.Text = lvPartidas.Items(indice).SubItems(8).Text
        mostrarEditorPartida()
    End Sub
    Private Sub btnEliminarPartida_Click(sender As System.Object, e As System.EventArgs) Handles btnEliminarPartida.Click
        eliminarPartida()
    End Sub
    Private Sub eliminarPartida()
        If lvPartidas.SelectedItems.Count = 0 Then Exit Sub

        If MsgBox("¿Esta seguro que quiere borrar la Partida seleccionada?", vbInformation + vbYesNo, "Aviso") = MsgBoxResult.Yes Then

            Dim indice As Integer

            indice = lvPartidas.SelectedIndices(0)
            lvPartidas.Items.RemoveAt(indice)
            lvPartidas.Refresh()
        End If
        ' Totals are recalculated even when the deletion is declined.
        calcularTotalesPartida()
    End Sub

End Class
