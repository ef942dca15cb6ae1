' Fills and manages the header of the mechanics work order form: the activity combo, the yearly
' order number, the client data and that client's vehicles, plus opening and closing the labour
' line editor. Client data is loaded by id or by tax code, and loading it always ends by reloading
' the vehicle combo, which reads the client id set just before. The labour editor is a panel shown
' over the order list, and cancelling restores the list and clears the editor fields.
Partial Public Class frmEditarOrdenTrabajoMecanica
    Inherits System.Windows.Forms.Form

    Friend Sub cargarActividades(actividad As Integer)
        Dim consulta = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = consulta
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        ' The value is set after DataSource, ValueMember and DisplayMember so that the combo can
        ' match the given activity id.
        txtActividad.SelectedValue = actividad

    End Sub

    Friend Sub numeroOrdenTrabajo()
        txtNumero.Text = 1
        ' The year comes from the day/month text joined with the "/year" label, so numbering
        ' restarts each year.
        Dim año As Integer = Format(CDate(txtFecha.Text + lbejercicio.Text), "yyyy")
        ' MAX over no matching rows still returns one row holding NULL. In that case the number
        ' stays at 1. Rows with papelera set are left out of the maximum.
        Dim registro = consultar("SELECT MAX(numero) numero FROM ing_ordenestrabajo WHERE fecha BETWEEN '" & año & "-01-01' AND '" & año & "-12-31' AND papelera=0", bdEmpresaServer).Rows(0)
        If Not IsDBNull(registro("numero")) Then
            ' For example, a highest number of 41 in that year gives 42.
            txtNumero.Text = registro("numero") + 1
        End If
    End Sub

    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        buscarCliente()
    End Sub


    Private Sub buscarCliente()
        With frmListadoClientesMecanica
            .lbDestino.Text = "editarOrdenTrabajo"
            .ShowDialog()
        End With
    End Sub

    Friend Sub cargarDatosCliente(criterio As String)

        Dim datos As DataTable
        Select Case criterio
            ' The id case puts lbidcliente straight into the query, so it must hold a numeric id.
            Case "id" : datos = consultar("SELECT * FROM ing_clientes WHERE id=" + lbidcliente.Text + "", bdEmpresaServer)
            Case "cif" : datos = consultar("SELECT * FROM ing_clientes WHERE cif='" + txtCif.Text.Replace("\", "\\").Replace("'", "''") + "'", bdEmpresaServer)
        End Select

        ' With no match, the form keeps the previous client's data and vehicle list.
        If datos.Rows.Count = 0 Then Exit Sub

        lbidcliente.Text = datos.Rows(0)("id")
        txtCif.Text = datos.Rows(0)("cif")
        txtNombreCliente.Text = datos.Rows(0)("nombre") & " " & datos.Rows(0)("apellido1") & " " & datos.Rows(0)("apellido2")
        lbCliente.Text = datos.Rows(0)("nombre") & " " & datos.Rows(0)("apellido1") & " " & datos.Rows(0)("apellido2")

        ' The labels are cleared first so parts of the previous client's address do not remain.
        ' Each non-empty part is then appended with its own separator.
        lbdireccion.Text = ""
        lbPoblacion.Text = ""
        lbTelefono.Text = ""
        If datos.Rows(0)("via") <> "" Then lbdireccion.Text = datos.Rows(0)("via")
        If datos.Rows(0)("direccion") <> "" Then lbdireccion.Text = lbdireccion.Text + " " & datos.Rows(0)("direccion")
        If datos.Rows(0)("numero") <> "" Then lbdireccion.Text = lbdireccion.Text + ", " & datos.Rows(0)("numero")
        If datos.Rows(0)("escalera") <> "" Then lbdireccion.Text = lbdireccion.Text + " Esc:" & datos.Rows(0)("escalera")
        If datos.Rows(0)("piso") <> "" Then lbdireccion.Text = lbdireccion.Text + " - " & datos.Rows(0)("piso")
        If datos.Rows(0)("puerta") <> "" Then lbdireccion.Text = lbdireccion.Text & datos.Rows(0)("puerta")
        If datos.Rows(0)("codigopostal") <> "" Then lbPoblacion.Text = datos.Rows(0)("codigopostal")
        If datos.Rows(0)("poblacion") <> "" Then lbPoblacion.Text = lbPoblacion.Text + " " & datos.Rows(0)("poblacion")
        If datos.Rows(0)("provincia") <> "" Then lbPoblacion.Text = lbPoblacion.Text + " (" & datos.Rows(0)("provincia") & ")"
        ' The country is shown only when it is not ESPAÑA.
        If datos.Rows(0)("pais") <> "" And datos.Rows(0)("pais") <> "ESPAÑA" Then lbPoblacion.Text = lbPoblacion.Text + " " & datos.Rows(0)("pais")

        lbCif.Text = datos.Rows(0)("cif")

        If datos.Rows(0)("telefono") <> "" Then lbTelefono.Text = "Tlf.: " & datos.Rows(0)("telefono")

        ' This must run after lbidcliente is set, because the vehicle query filters by it.
        cargarVehiculos()

    End Sub

    Private Sub cargarVehiculos()
        ' Vehicles in the trash are left out. Each entry shows "plate - make model", sorted by
        ' make.
        Dim consulta = consultar("SELECT id, CONCAT(matricula,' - ',marca,' ', modelo) vehiculo FROM ing_clientes_vehiculos WHERE idcliente=" + lbidcliente.Text + " AND papelera=0 ORDER BY marca", bdEmpresaServer)

        With txtVehiculo
            .DataSource = consulta
            .ValueMember = "id"
            .DisplayMember = "vehiculo"
        End With
    End Sub

    Private Sub btnAñadirOrden_Click(sender As Object, e As EventArgs) Handles btnAñadirOrden.Click

        ' A value of 0 means no client is chosen yet. The text is converted to a number for this
        ' comparison.
        If lbidcliente.Text = 0 Then
            MsgBox("Debe seleccionar el cliente", vbInformation, "Aviso")
            txtCif.Select()
            Exit Sub
        End If
        ' The editor opens with the default tax type's rate for the order date.
        txtIvaOrden.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(CDate(txtFecha.Text + lbejercicio.Text)))
        mostrarEditorOrden()
        txtReferenciaOrden.Select()
    End Sub

    Private Sub btnCancelarOrden_Click(sender As Object, e As EventArgs) Handles btnCancelarOrden.Click
        cancelarorden()
    End Sub

    ''' <summary>
    ''' limpiarOrden resets the tax box to the default rate rather than leaving it blank.
    ''' </summary>
    Private Sub cancelarorden()
        pnEditarOrden.Visible = False
        lvOrdenes.Enabled = True
        limpiarOrden()
    End Sub

    Private Sub limpiarOrden()
        lbFilaOrden.Text = ""
        txtReferenciaOrden.Text = ""
        txtConceptoOrden.Text = ""
        txtCantidadOrden.Text = ""
        txtPrecioOrden.Text = ""
        txtTotalOrden.Text = ""
        txtIvaOrden.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(CDate(txtFecha.Text + lbejercicio.Text)))
    End Sub

    Private Sub btnAceptarOrden_Click(sender As Object, e As EventArgs) Handles btnAceptarOrden.Click
        gravarOrden()
    End Sub

End Class
