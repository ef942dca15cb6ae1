' Edits one maintenance contract row in extintor_contratomantenimiento, tied to a client found by
' CIF. The hidden label lbid holds the contract id: cargarContrato fills the form from that row,
' and gravarContrato inserts a row while lbid is empty and updates it afterwards. The CIF box
' feeds cargarCliente, which fills the client labels, the premises combo and the representative
' combo. Picking a representative sets lbIdRepresentante, and lbidcliente and lbejercicio also
' carry state into the save. Closing the form or printing saves first unless chBloqueo is checked,
' and checking it also disables the edit groups.
Imports System.Data.OleDb

Public Class frmEditarContratoMantenimiento
    Private Sub txtCif_KeyDown(sender As Object, e As KeyEventArgs)

        Select Case e.KeyCode
            Case Keys.F4
                Call buscarListaClientes()
        End Select

    End Sub
    ''' <summary>
    ''' ShowDialog blocks until the client list closes, so cargarCliente then runs on whatever
    ''' txtCif holds at that moment.
    ''' </summary>
    Public Sub buscarListaClientes()
        With frmListadoClientes
            .lbDestino.Text = "editarcontratomantenimiento_extintores"
            .ShowDialog()
        End With
        Call cargarCliente()
    End Sub
    ''' <summary>
    ''' SelectedValue is set last because it is matched against the "id" column named in
    ''' ValueMember, which must already be bound.
    ''' </summary>
    Friend Sub cargarActividades(actividad As Integer)
        Dim datos As DataTable = modFunciones_comunes.cargarActividades(False)

        Me.txtActividad.DataSource = datos
        Me.txtActividad.ValueMember = "id"
        Me.txtActividad.DisplayMember = "actividad"

        Me.txtActividad.SelectedValue = actividad

    End Sub
    ''' <summary>
    ''' An empty CIF does nothing. Quotes in the CIF are doubled before it goes into the SQL text.
    ''' If several clients share a CIF, only the first row is used.
    ''' </summary>
    Public Sub cargarCliente()
        If txtCif.Text <> "" Then
            Dim dtClientes As DataTable = consultar("SELECT * FROM ing_clientes WHERE cif='" & txtCif.Text.Replace("'", "''") & "'", bdEmpresaServer)
            If dtClientes.Rows.Count <> 0 Then
                ' gravarContrato saves nothing while this label is empty, so a contract can only
                ' be stored once a client has loaded.
                lbidcliente.Text = dtClientes.Rows(0)("id")

                Dim dtClientesLocales As DataTable = consultar("SELECT * FROM ing_clientes_locales WHERE idcliente=" & dtClientes.Rows(0)("id") & "", bdEmpresaServer)
                txtNombreComercial.DataSource = dtClientesLocales
                txtNombreComercial.ValueMember = "id"
                txtNombreComercial.DisplayMember = "nombrecomercial"

                lbCliente.Text = dtClientes.Rows(0)("nombre")

                ' Both labels are cleared first because every later part appends to them, so an
                ' empty "via" would otherwise extend the previous client's text. Example: via
                ' "C/", direccion "Mayor", numero "5", piso "2", puerta "A" gives "C/ Mayor, 5 -
                ' 2A".
                lbdireccion.Text = ""
                lbPoblacion.Text = ""
                If dtClientes.Rows(0)("via") <> "" Then
                    lbdireccion.Text = dtClientes.Rows(0)("via")
                End If
                If dtClientes.Rows(0)("direccion") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & " " & dtClientes.Rows(0)("direccion")
                End If
                If dtClientes.Rows(0)("numero") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & ", " & dtClientes.Rows(0)("numero")
                End If
                If dtClientes.Rows(0)("escalera") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & " Esc:" & dtClientes.Rows(0)("escalera")
                End If
                If dtClientes.Rows(0)("piso") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & " - " & dtClientes.Rows(0)("piso")
                End If
                If dtClientes.Rows(0)("puerta") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & dtClientes.Rows(0)("puerta")
                End If
                If dtClientes.Rows(0)("codigopostal") <> "" Then
                    lbPoblacion.Text = dtClientes.Rows(0)("codigopostal")
                End If
                If dtClientes.Rows(0)("poblacion") <> "" Then
                    lbPoblacion.Text = lbPoblacion.Text & " " & dtClientes.Rows(0)("poblacion")
                End If
                If dtClientes.Rows(0)("provincia") <> "" Then
                    lbPoblacion.Text = lbPoblacion.Text & " (" & dtClientes.Rows(0)("provincia") & ")"
                End If
                ' The country is shown only when it is set and differs from "ESPAÑA".
                If dtClientes.Rows(0)("pais") <> "" And dtClientes.Rows(0)("pais") <> "ESPAÑA" Then
                    lbPoblacion.Text = lbPoblacion.Text & " " & dtClientes.Rows(0)("pais")
                End If
                lbCif.Text = dtClientes.Rows(0)("cif")

                ' The list is rebuilt with a blank first entry, so "no representative" stays
                ' selectable. When the client has representatives, the first one is preselected.
                Dim dtClientesRepresentante As DataTable = consultar("SELECT * FROM ing_clientes_representante WHERE idcliente=" & lbidcliente.Text & "", bdEmpresaServer)
                txtNombreRepresentante.Items.Clear()
                txtNombreRepresentante.Items.Add("")
                If dtClientesRepresentante.Rows.Count > 0 Then
                    For i As Integer = 0 To dtClientesRepresentante.Rows.Count - 1
                        txtNombreRepresentante.Items.Add(dtClientesRepresentante.Rows(i)("nombre"))
                    Next
                    txtNombreRepresentante.Text = dtClientesRepresentante.Rows(0)("nombre")
                End If
            Else
                ' If the user answers Yes, the client editor opens with this CIF, and the method
                ' then calls itself again. While the client is still missing, the prompt repeats
                ' until the user answers No.
                If MsgBox("Cliente no encontrado, ¿Desea crearlo?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = vbYes Then
                    With frmEditarCliente
                        .cargarVias()
                        .cargarPaises()
                        .txtCif.Text = txtCif.Text
                        .ShowDialog()
                    End With
                    Call cargarCliente()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Requires lbid to hold an existing contract id, since Rows(0) is read directly. The LEFT JOIN
    ''' keeps contracts with no matching representative, whose "nombre" then comes back as DBNull.
    ''' </summary>
    Public Sub cargarContrato()
        Dim dtCliente As DataRow = consultar("SELECT extintor_contratomantenimiento.*, ing_clientes.cif, ing_clientes_representante.nombre FROM extintor_contratomantenimiento JOIN ing_clientes ON extintor_contratomantenimiento.idcliente=ing_clientes.id LEFT JOIN ing_clientes_representante ON extintor_contratomantenimiento.idrepresentante=ing_clientes_representante.id WHERE extintor_contratomantenimiento.id=" & lbid.Text & "", bdEmpresaServer).Rows(0)

        ' The date is split in two: 2023-03-15 shows as "15/03" in txtFecha and "/2023" in
        ' lbejercicio. gravarContrato joins them back into "15/03/2023" before CDate.
        txtFecha.Text = Format(CDate(dtCliente("fecha")), "dd/MM")
        lbejercicio.Text = "/" & Format(CDate(dtCliente("fecha")), "yyyy")
        txtCif.Text = dtCliente("cif")
        ' cargarCliente rebuilds the representative list and preselects the first entry. The
        ' contract's own representative is therefore assigned after this call, so it is not
        ' overwritten.
        Call cargarCliente()

        If Not IsDBNull(dtCliente("nombre")) Then
            txtNombreRepresentante.Text = dtCliente("nombre")
        Else
            txtNombreRepresentante.Text = ""
        End If

        udDuracion.Value = dtCliente("duracion")
        txtPeriodoDuracion.Text = dtCliente("periodo")
        ' A stored extension length of 0 means the contract cannot be extended. The stored value
        ' is assigned after Checked because cbProrrogable_CheckedChanged resets the duration to
        ' 12.
        If dtCliente("duracion_prorroga") <> 0 Then
            cbProrrogable.Checked = True
            udDuracionProrroga.Value = dtCliente("duracion_prorroga")
            txtPeriodoProrroga.Text = dtCliente("periodo_prorroga")
        Else
            cbProrrogable.Checked = False
        End If

        cbExtintores.Checked = dtCliente("extintores")
        cbBies.Checked = dtCliente("bies")
        cbSeñales.Checked = dtCliente("senales")
        cbAlarmas.Checked = dtCliente("alarmas")
    End Sub
    ''' <summary>
    ''' An unchecked extension is stored as 0 and an empty period, which cargarContrato reads back
    ''' as not extendable. An empty representative label is stored as id 0. The Boolean checkboxes
    ''' are concatenated into the SQL as the text True or False.
    ''' </summary>
    Public Sub gravarContrato()
        If lbidcliente.Text <> "" Then
            Dim duracionProrroga As Integer = 0
            Dim periodoProrroga As String = ""
            If cbProrrogable.Checked = True Then
                duracionProrroga = udDuracionProrroga.Value
                periodoProrroga = txtPeriodoProrroga.Text
            End If
            Dim idrepresentante As Integer = 0
            If lbIdRepresentante.Text <> "" Then
                idrepresentante = lbIdRepresentante.Text
            End If

            ' An empty lbid marks a new contract, so the row is inserted.
            If lbid.Text = "" Then
                ' The new id is read back on the same connection as the insert. From here on, later
                ' saves update this row instead of inserting.
                lbid.Text = consultar("INSERT INTO extintor_contratomantenimiento (fecha, idcliente, idrepresentante, idclientelocal, duracion, periodo, duracion_prorroga, periodo_prorroga, extintores, bies, senales, alarmas, idactividad, sincronizado) VALUES ('" & formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)) & "', " & lbidcliente.Text & ", " & idrepresentante & ", " & CInt(txtNombreComercial.SelectedValue) & ", " & udDuracion.Value & ", '" & txtPeriodoDuracion.Text & "', " & duracionProrroga & ", '" & periodoProrroga & "', " & cbExtintores.Checked & ", " & cbBies.Checked & ", " & cbSeñales.Checked & ", " & cbAlarmas.Checked & ", " & txtActividad.SelectedValue & ", '" & formatoFechaHoraDb(DateTime.Now) & "'); SELECT LAST_INSERT_ID() AS maxid", bdEmpresaServer).Rows(0)("maxid")
            Else
                execSql("UPDATE extintor_contratomantenimiento SET fecha='" & formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)) & "', idcliente= " & lbidcliente.Text & ", idrepresentante=" & idrepresentante & ", idclientelocal=" & CInt(txtNombreComercial.SelectedValue) & ", duracion=" & udDuracion.Value & ", periodo='" & txtPeriodoDuracion.Text & "', duracion_prorroga=" & duracionProrroga & ", periodo_prorroga='" & periodoProrroga & "', extintores=" & cbExtintores.Checked & ", bies=" & cbBies.Checked & ", senales=" & cbSeñales.Checked & ", alarmas=" & cbAlarmas.Checked & ", idactividad=" & txtActividad.SelectedValue & ", sincronizado='" & formatoFechaHoraDb(DateTime.Now) & "' WHERE id=" & lbid.Text & "", bdEmpresaServer)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Closing saves the contract unless it is locked, and Dispose then releases the form.
    ''' </summary>
    Private Sub frmEditarContrato_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If chBloqueo.Checked = False Then
            Call gravarContrato()
        End If
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' true_pag1 is always True, so the first Case matches a checked box. Unchecking re-enables the
    ''' groups but hides chBloqueo itself, so the form cannot be locked again from here.
    ''' </summary>
    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        Dim true_pag1 As Boolean = True
        Select Case chBloqueo.Checked
            Case true_pag1
                GroupBox1.Enabled = False
                GroupBox2.Enabled = False
                GroupBox3.Enabled = False
                GroupBox5.Enabled = False
                chBloqueo.Visible = True
            Case False
                GroupBox1.Enabled = True
                GroupBox2.Enabled = True
                GroupBox3.Enabled = True
                GroupBox5.Enabled = True
                chBloqueo.Visible = False
        End Select
    End Sub


    ''' <summary>
    ''' Expects lbejercicio to hold "/yyyy", because the slash is stripped and the rest goes through
    ''' CInt as the year. If formatoCortoFecha returns "05/03/2024" with lbejercicio "/2024",
    ''' removing "/2024" leaves "05/03".
    ''' </summary>
    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        If txtFecha.Text <> "" Then
            txtFecha.Text = formatoCortoFecha(txtFecha.Text, CInt(lbejercicio.Text.Replace("/", ""))).Replace(lbejercicio.Text, "")
        End If
    End Sub


    ''' <summary>
    ''' Saves first, so the printout reflects the current form unless it is locked. Printing runs
    ''' only when a contract id exists; a new contract with no loaded client never gets one.
    ''' </summary>
    Private Sub btmImp_Click(sender As Object, e As EventArgs) Handles btmWord.Click
        If chBloqueo.Checked = False Then
            Call gravarContrato()
        End If
        If lbid.Text <> "" Then
            Call imprimirContratoMantenimiento(CInt(lbid.Text))
        End If
    End Sub
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        buscarListaClientes()
    End Sub


    ''' <summary>
    ''' Each time the box is checked, the extension length is reset to 12.
    ''' </summary>
    Private Sub cbProrrogable_CheckedChanged(sender As Object, e As EventArgs) Handles cbProrrogable.CheckedChanged
        If cbProrrogable.Checked = True Then
            udDuracionProrroga.Visible = True
            txtPeriodoProrroga.Visible = True
            udDuracionProrroga.Value = 12
        Else
            udDuracionProrroga.Visible = False
            txtPeriodoProrroga.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The client is reloaded every time focus leaves the CIF box, so the not-found prompt can
    ''' appear again on each exit.
    ''' </summary>
    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        Call cargarCliente()
    End Sub
    Private Sub txtCif_TextChanged(sender As Object, e As EventArgs) Handles txtCif.TextChanged

    End Sub

    ''' <summary>
    ''' The representative is looked up by name within the loaded client, and the first matching row
    ''' is used. Choosing the blank entry sets the id to 0.
    ''' </summary>
    Private Sub txtNombreRepresentante_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtNombreRepresentante.SelectedIndexChanged
        If txtNombreRepresentante.Text <> "" Then
            Dim dtClientes As DataTable = consultar("SELECT * FROM ing_clientes_representante  WHERE nombre='" & txtNombreRepresentante.Text.Replace("'", "''") & "' AND idcliente=" & lbidcliente.Text & "", bdEmpresaServer)
            lbIdRepresentante.Text = dtClientes.Rows(0)("id")
            lbDireccionRepresentante.Text = ""
            lbPoblacionRepresentante.Text = ""
            ' Builds the same address format as cargarCliente, without the country part.
            If dtClientes.Rows(0)("via") <> "" Then
                lbDireccionRepresentante.Text = dtClientes.Rows(0)("via")
            End If
            If dtClientes.Rows(0)("direccion") <> "" Then
                lbDireccionRepresentante.Text = lbDireccionRepresentante.Text & " " & dtClientes.Rows(0)("direccion")
            End If
            If dtClientes.Rows(0)("numero") <> "" Then
                lbDireccionRepresentante.Text = lbDireccionRepresentante.Text & ", " & dtClientes.Rows(0)("numero")
            End If
            If dtClientes.Rows(0)("escalera") <> "" Then
                lbDireccionRepresentante.Text = lbDireccionRepresentante.Text & " Esc:" & dtClientes.Rows(0)("escalera")
            End If
            If dtClientes.Rows(0)("piso") <> "" Then
                lbDireccionRepresentante.Text = lbDireccionRepresentante.Text & " - " & dtClientes.Rows(0)("piso")
            End If
            If dtClientes.Rows(0)("puerta") <> "" Then
                lbDireccionRepresentante.Text = lbDireccionRepresentante.Text & dtClientes.Rows(0)("puerta")
            End If
            If dtClientes.Rows(0)("codigopostal") <> "" Then
                lbPoblacionRepresentante.Text = dtClientes.Rows(0)("codigopostal")
            End If
            If dtClientes.Rows(0)("poblacion") <> "" Then
                lbPoblacionRepresentante.Text = lbPoblacionRepresentante.Text & " " & dtClientes.Rows(0)("poblacion")
            End If
            If dtClientes.Rows(0)("provincia") <> "" Then
                lbPoblacionRepresentante.Text = lbPoblacionRepresentante.Text & " (" & dtClientes.Rows(0)("provincia") & ")"
            End If

            lbCifRepresentante.Text = dtClientes.Rows(0)("cif")
        Else
            lbDireccionRepresentante.Text = ""
            lbPoblacionRepresentante.Text = ""
            lbCifRepresentante.Text = ""
            ' Assigning the number 0 stores the text "0", which gravarContrato converts back to
            ' representative id 0.
            lbIdRepresentante.Text = 0
        End If
    End Sub

    Private Sub frmEditarContratoMantenimiento_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
