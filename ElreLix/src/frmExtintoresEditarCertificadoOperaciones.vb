''' <summary>
''' Edits one fire-extinguisher operations certificate: a header row in
''' extintor_certificadoOperaciones (date, number, series, client site, technician, activity, task)
''' and its line items in extintor_certificadoOperacionesPartidas, each joined to alm_productos for
''' its description. cargarCertificado fills the form from the header id held in lbid.
''' gravarRegistro inserts the header when lbid is empty and puts the new id back into lbid, or
''' otherwise updates it. Line items need that id, so gravarPartida writes the header before it
''' inserts or updates an item, then rebuilds the list. Hidden labels (lbid, lbidcliente,
''' lbIdProducto, lbidpartida, lbIdTecnico, lbIdTarea) carry ids between handlers, and after each
''' modal lookup form closes the matching loader rereads its field. Saving on close, print and PDF
''' happens only while chBloqueo is unchecked.
''' </summary>
Public Class frmExtintoresEditarCertificadoOperaciones

    ''' <summary>
    ''' Prepares text for a single-quoted SQL literal by doubling backslashes, then single quotes.
    ''' For example, O'Neil\A becomes O''Neil\\A.
    ''' </summary>
    Private Function textoSql(ByVal valor As String) As String
        Return Replace(Replace(valor, "\", "\\"), "'", "''")
    End Function

    ''' <summary>
    ''' F4 opens the client lookup, the same path that the search button uses.
    ''' </summary>
    Private Sub txtCif_KeyDown(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.F4
                buscarListaClientes()
        End Select
    End Sub

    ''' <summary>
    ''' Tags the lookup with this form's key in lbDestino and shows it modally. Once it closes, the
    ''' client is reloaded from whatever txtCif then holds.
    ''' </summary>
    Public Sub buscarListaClientes()
        With frmListadoClientes
            .lbDestino.Text = "editarCertificadoOperaciones"
            .ShowDialog()
        End With
        cargarCliente()
    End Sub
    ''' <summary>
    ''' Resolves the client by exact CIF, binds that client's sites to txtNombreComercial and builds
    ''' the two address labels. An empty CIF returns at once and leaves the previous labels
    ''' untouched.
    ''' </summary>
    Public Sub cargarCliente()
        Dim dtClientes As DataTable
        Dim dtDirecciones As DataTable
        If txtCif.Text = "" Then Exit Sub

        dtClientes = consultar("SELECT * FROM ing_clientes WHERE cif='" & textoSql(txtCif.Text) & "'", bdEmpresaServer)
        If dtClientes.Rows.Count = 0 Then
            ' 4+64 is Yes/No with the information icon, and 6 is the Yes answer.
            If MsgBox("Cliente no encontrado, ¿Desea crearlo?", 4 + 64, "Aviso") = 6 Then
                With frmEditarCliente
                    .cargarVias()
                    .cargarPaises()
                    .txtCif.Text = txtCif.Text
                    .ShowDialog()
                End With
                ' Runs the lookup again after the editor closes. If the client still doesn't exist
                ' the question is asked again, so the loop ends only when the client is found or
                ' the user answers No.
                cargarCliente()
            End If
            Exit Sub
        End If
        lbidcliente.Text = dtClientes.Rows(0)("id")
        ' The site ids bound here are what gravarRegistro later writes as idclientelocal through
        ' txtNombreComercial.SelectedValue.
        dtDirecciones = consultar("SELECT * FROM ing_clientes_locales WHERE idcliente=" & dtClientes.Rows(0)("id") & "", bdEmpresaServer)
        txtNombreComercial.DataSource = dtDirecciones
        txtNombreComercial.ValueMember = "id"
        txtNombreComercial.DisplayMember = "nombrecomercial"

        lbCliente.Text = dtClientes.Rows(0)("nombre")
        ' Builds the address piece by piece as "via direccion, numero Esc:escalera - pisopuerta",
        ' skipping empty parts. For example, via "C/", direccion "Mayor", numero "3", piso "2",
        ' puerta "B" gives "C/ Mayor, 3 - 2B". An empty via leaves a leading space.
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

        ' Builds the second line as "codigopostal poblacion (provincia)", for example "46001
        ' Valencia (Valencia)". The country is added only when it is non-empty and not exactly
        ' "ESPAÑA".
        If dtClientes.Rows(0)("codigopostal") <> "" Then
            lbPoblacion.Text = dtClientes.Rows(0)("codigopostal")
        End If
        If dtClientes.Rows(0)("poblacion") <> "" Then
            lbPoblacion.Text = lbPoblacion.Text & " " & dtClientes.Rows(0)("poblacion")
        End If
        If dtClientes.Rows(0)("provincia") <> "" Then
            lbPoblacion.Text = lbPoblacion.Text & " (" & dtClientes.Rows(0)("provincia") & ")"
        End If
        If dtClientes.Rows(0)("pais") <> "" And dtClientes.Rows(0)("pais") <> "ESPAÑA" Then
            lbPoblacion.Text = lbPoblacion.Text & " " & dtClientes.Rows(0)("pais")
        End If
        lbCif.Text = dtClientes.Rows(0)("cif")

        btnAñadirPartida.Focus()
    End Sub
    ''' <summary>
    ''' Proposes the next number for the same calendar year and series as MAX(numero)+1. txtFecha
    ''' holds "dd/MM" and lbejercicio holds "/yyyy", so the two together make the full date whose
    ''' year sets the range yyyy-01-01 to yyyy-12-31. With a maximum of 41 it proposes 42. With no
    ''' rows, COALESCE gives 0 and it proposes 1. Any exception, such as an unparseable date, is
    ''' swallowed and txtNumero keeps its old text.
    ''' </summary>
    Friend Sub numeroCertificadoOperaciones()
        Try
            txtNumero.Text = Val(consultar("SELECT COALESCE(MAX(numero), 0) maxNumero FROM extintor_certificadoOperaciones " _
                                           & " WHERE fecha BETWEEN '" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-01-01' AND " _
                                           & "'" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-12-31' AND serie='" & textoSql(txtSerie.Text) & "'", bdEmpresaServer).Rows(0)("maxNumero").ToString()) + 1
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' A technician and a client are required first because saving an item also saves the header,
    ''' which uses lbIdTecnico and the selected site.
    ''' </summary>
    Private Sub btnAñadirPartida_Click(sender As Object, e As EventArgs) Handles btnAñadirPartida.Click
        If lbIdTecnico.Text = "" Then
            MsgBox("Seleccione el tecnico inspector", 64, "Aviso")
            Exit Sub
        End If
        If lbidcliente.Text = "" Then
            MsgBox("Ponga primero los datos del cliente", 64, "Aviso")
            txtCif.Focus()
            Exit Sub
        End If
        ' Opens the item panel at the top. The list moves down 20 px and loses 20 px of height, so
        ' its bottom edge stays at 270, the same as in the 41/229 layout that cancel and save
        ' restore.
        pnEditarPartida.Top = 0
        pnEditarPartida.Visible = True


        ' Clearing lbidpartida makes the next save an INSERT. The action and the revision date are
        ' then preset to "Revisión" and today.
        limpiarPartida()
        lvListado.Top = 61
        lvListado.Height = 209
        lvListado.Enabled = False
        txtAccionPartida.Text = "Revisión"
        txtReferenciaPartida.Focus()
        txtRevisionPartida.Text = Date.Now.ToShortDateString

    End Sub
    ''' <summary>
    ''' Restores the list layout and hides the panel without clearing the fields, so lbidpartida
    ''' keeps any selected id.
    ''' </summary>
    Private Sub btnCancelarPartida_Click(sender As Object, e As EventArgs) Handles btnCancelarPartida.Click
        lvListado.Top = 41
        lvListado.Height = 229
        lvListado.Enabled = True
        pnEditarPartida.Visible = False
    End Sub

    Private Sub btnModificarPartida_Click(sender As Object, e As EventArgs) Handles btnModificarPartida.Click
        modificarPartida()
    End Sub
    ''' <summary>
    ''' Loads the item whose id the list click stored in lbidpartida, together with its product
    ''' fields, into the edit panel. Rows(0) expects that row to exist.
    ''' </summary>
    Public Sub modificarPartida()
        Dim rowPartida As DataRow
        Dim concepto As String
        If lbidpartida.Text = "" Then
            MsgBox("Seleccione la partida que desea modificar", 64, "Aviso")
            Exit Sub
        End If
        rowPartida = consultar("SELECT extintor_certificadoOperacionesPartidas.*, alm_productos.referencia, alm_productos.concepto," _
                               & " alm_productos.marca, alm_productos.tipoProducto, alm_productos.kg, alm_productos.agente, alm_productos.gas" _
                               & " FROM extintor_certificadoOperacionesPartidas" _
                               & " JOIN alm_productos ON extintor_certificadoOperacionesPartidas.idproducto=alm_productos.id" _
                               & " WHERE extintor_certificadoOperacionesPartidas.id=" & lbidpartida.Text & "", bdEmpresaServer).Rows(0)

        ' limpiarPartida wipes lbidpartida, so it is set again from the row right after, which
        ' keeps the later save an UPDATE of this item.
        limpiarPartida()
        lbidpartida.Text = rowPartida("id")
        lbIdProducto.Text = rowPartida("idproducto")
        txtReferenciaPartida.Text = rowPartida("referencia")
        ' The description is concepto followed by marca, tipoProducto, kg with "Kg.", agente and
        ' gas, skipping null parts and a zero kg. For example, "Extintor", "X", 6, "ABC" gives
        ' "Extintor X 6Kg. ABC". cargarListaPartidas and productoReferencia build the same string.
        concepto = rowPartida("concepto")
        If Not IsDBNull(rowPartida("marca")) Then
            concepto = concepto & " " & rowPartida("marca")
        End If
        If Not IsDBNull(rowPartida("tipoProducto")) Then
            concepto = concepto & " " & rowPartida("tipoProducto")
        End If
        If rowPartida("kg") <> 0 Then
            concepto = concepto & " " & rowPartida("kg") & "Kg."
        End If
        If Not IsDBNull(rowPartida("agente")) Then
            concepto = concepto & " " & rowPartida("agente")
        End If
        If Not IsDBNull(rowPartida("gas")) Then
            concepto = concepto & " " & rowPartida("gas")
        End If
        txtConceptoPartida.Text = concepto

        If Not IsDBNull(rowPartida("placa_ubicacion")) Then
            txtPlaca_ubicacionPartida.Text = rowPartida("placa_ubicacion")
        End If

        ' Dates go through formatoCortoFecha with the current year, the same call the LostFocus
        ' handlers make on typed dates, so loaded and typed values are shown alike.
        If Not IsDBNull(rowPartida("fabricacion")) Then
            txtFabricaciónPartida.Text = formatoCortoFecha(rowPartida("fabricacion"), Date.Now.Year)
        End If
        If Not IsDBNull(rowPartida("pph")) Then
            txtPhhPartida.Text = formatoCortoFecha(rowPartida("pph"), Date.Now.Year)
        End If
        If Not IsDBNull(rowPartida("revision")) Then
            txtRevisionPartida.Text = formatoCortoFecha(rowPartida("revision"), Date.Now.Year)
        End If
        txtAccionPartida.Text = rowPartida("accion")

        pnEditarPartida.Top = 0
        pnEditarPartida.Visible = True
        lvListado.Top = 61
        lvListado.Height = 209
        lvListado.Enabled = False
        btnAceptarPartida.Focus()
    End Sub

    Private Sub btnAceptarPartida_Click(sender As Object, e As EventArgs) Handles btnAceptarPartida.Click
        gravarPartida()
    End Sub
    ''' <summary>
    ''' Saves the open item. A product must be chosen first. Each date box is expected to hold text
    ''' that CDate accepts, or to be empty.
    ''' </summary>
    Public Sub gravarPartida()
        Dim placa_ubicacion As String
        Dim fabricacion As String
        Dim ph As String
        Dim revision As String
        Dim accion As String
        If lbIdProducto.Text = "" Then
            MsgBox("Seleccione el producto", 64, "Aviso")
            txtReferenciaPartida.Focus()
            Exit Sub
        End If
        ' Writes the header first, so that on a new certificate lbid holds the new id before the
        ' item INSERT uses it.
        gravarRegistro()
        lvListado.Top = 41
        lvListado.Height = 229
        lvListado.Enabled = True
        pnEditarPartida.Visible = False
        placa_ubicacion = txtPlaca_ubicacionPartida.Text

        fabricacion = txtFabricaciónPartida.Text
        ' A filled box becomes a quoted value from formatoFechaDb, and an empty box becomes bare
        ' NULL, so clearing a date also clears the stored column. The same rule applies to pph and
        ' revision.
        If fabricacion <> "" Then
            fabricacion = "'" & formatoFechaDb(CDate(fabricacion)) & "'"
        Else
            fabricacion = "NULL"
        End If

        ph = txtPhhPartida.Text
        If ph <> "" Then
            ph = "'" & formatoFechaDb(CDate(ph)) & "'"
        Else
            ph = "NULL"
        End If

        revision = txtRevisionPartida.Text
        If revision <> "" Then
            revision = "'" & formatoFechaDb(CDate(revision)) & "'"
        Else
            revision = "NULL"
        End If

        accion = txtAccionPartida.Text
        ' An empty lbidpartida inserts a new item linked to header lbid. Otherwise the item with
        ' that id is updated.
        If lbidpartida.Text = "" Then
            execSql("INSERT INTO extintor_certificadoOperacionesPartidas (idCertificadoOperacion , idproducto, placa_ubicacion, fabricacion, pph, revision, accion)" _
                                    & "VALUES(" & lbid.Text & ", " & lbIdProducto.Text & ", '" & textoSql(placa_ubicacion) & "', " & fabricacion & ", " & ph & ", " & revision & ", '" & textoSql(accion) & "' )", bdEmpresaServer)
        Else
            execSql("UPDATE extintor_certificadoOperacionesPartidas SET" _
                                & " idproducto=" & lbIdProducto.Text & ", placa_ubicacion='" & textoSql(placa_ubicacion) _
                                & "', fabricacion=" & fabricacion & ", pph=" & ph & ", revision=" & revision _
                                & ", accion='" & textoSql(accion) & "' WHERE id=" & lbidpartida.Text & "", bdEmpresaServer)

        End If
        ' Rebuilds the list from the database, then clears the panel so the next add starts blank.
        cargarListaPartidas()

        limpiarPartida()
        btnAñadirPartida.Focus()
    End Sub

    ''' <summary>
    ''' Fills lvListado with the items of header lbid in id order. The columns are id, referencia,
    ''' description, placa_ubicacion, fabricacion, pph, revision and accion, with null values shown
    ''' as "". The item text is the item id that lvListado_Click copies into lbidpartida.
    ''' </summary>
    Public Sub cargarListaPartidas()
        Dim tabla As DataTable
        Dim concepto As String
        tabla = consultar("SELECT extintor_certificadoOperacionesPartidas.*, alm_productos.referencia, alm_productos.concepto," _
                          & " alm_productos.marca, alm_productos.tipoProducto, alm_productos.kg, alm_productos.agente, alm_productos.gas" _
                          & " FROM extintor_certificadoOperacionesPartidas" _
                          & " JOIN alm_productos ON extintor_certificadoOperacionesPartidas.idproducto=alm_productos.id" _
                          & " WHERE extintor_certificadoOperacionesPartidas.idCertificadoOperacion =" & lbid.Text & " ORDER BY id", bdEmpresaServer)
        ' Clearing the list first keeps index i equal to the row index, so Items(i) is the item
        ' just added.
        lvListado.Items.Clear()
        For i = 0 To tabla.Rows.Count - 1
            lvListado.Items.Add(tabla.Rows(i)("id"))
            lvListado.Items(i).SubItems.Add(tabla.Rows(i)("referencia"))
            concepto = tabla.Rows(i)("concepto")
            If Not IsDBNull(tabla.Rows(i)("marca")) Then
                concepto = concepto & " " & tabla.Rows(i)("marca")
            End If
            If Not IsDBNull(tabla.Rows(i)("tipoProducto")) Then
                concepto = concepto & " " & tabla.Rows(i)("tipoProducto")
            End If
            If tabla.Rows(i)("kg") <> 0 Then
                concepto = concepto & " " & tabla.Rows(i)("kg") & "Kg."
            End If
            If Not IsDBNull(tabla.Rows(i)("agente")) Then
                concepto = concepto & " " & tabla.Rows(i)("agente")
            End If
            If Not IsDBNull(tabla.Rows(i)("gas")) Then
                concepto = concepto & " " & tabla.Rows(i)("gas")
            End If
            lvListado.Items(i).SubItems.Add(concepto)
            If Not IsDBNull(tabla.Rows(i)("placa_ubicacion")) Then
                lvListado.Items(i).SubItems.Add(tabla.Rows(i)("placa_ubicacion"))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If
            If Not IsDBNull(tabla.Rows(i)("fabricacion")) Then
                lvListado.Items(i).SubItems.Add(tabla.Rows(i)("fabricacion"))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If
            If Not IsDBNull(tabla.Rows(i)("pph")) Then
                lvListado.Items(i).SubItems.Add(tabla.Rows(i)("pph"))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If
            If Not IsDBNull(tabla.Rows(i)("revision")) Then
                lvListado.Items(i).SubItems.Add(tabla.Rows(i)("revision"))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If
            lvListado.Items(i).SubItems.Add(tabla.Rows(i)("accion"))
        Next
        ' Because rows are ordered by id, this scrolls to the most recently created item.
        If lvListado.Items.Count <> 0 Then
            lvListado.Items(lvListado.Items.Count - 1).EnsureVisible()
        End If
    End Sub

    ''' <summary>
    ''' Resets the item panel. Emptying lbidpartida and lbIdProducto means the next save inserts and
    ''' requires a product to be chosen again.
    ''' </summary>
    Public Sub limpiarPartida()
        lbidpartida.Text = ""
        lbIdProducto.Text = ""
        txtReferenciaPartida.Text = ""
        txtConceptoPartida.Text = ""
        txtPlaca_ubicacionPartida.Text = ""
        txtFabricaciónPartida.Text = ""
        txtPhhPartida.Text = ""
        txtRevisionPartida.Text = ""
        txtAccionPartida.Text = ""
    End Sub
    ''' <summary>
    ''' Loads header lbid, which the caller must set, and takes the client CIF through the site
    ''' table into the client table.
    ''' </summary>
    Public Sub cargarCertificado()
        Dim row As DataRow

        row = consultar("SELECT extintor_certificadoOperaciones.*, ing_clientes.cif" _
                         & " FROM extintor_certificadoOperaciones" _
                         & " JOIN ing_clientes_locales ON extintor_certificadoOperaciones.idclientelocal= ing_clientes_locales.id" _
                         & " JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id" _
                         & " WHERE extintor_certificadoOperaciones.id=" & lbid.Text & " ", bdEmpresaServer).Rows(0)

        lbIdTarea.Text = row("idTarea")

        ' Only these two estado values move the checkbox, and any other value leaves it as it was.
        ' A change here fires chFacturado_CheckedChanged, which writes the same estado back.
        If row("estado") = "FACTURADO" Then chFacturado.Checked = True
        If row("estado") = "PTE DE FACTURAR" Then chFacturado.Checked = False

        ' Splits the stored date into "dd/MM" and "/yyyy". Every date use in the form joins them
        ' again as txtFecha.Text & lbejercicio.Text.
        txtFecha.Text = Format(CDate(row("fecha")), "dd/MM")
        lbejercicio.Text = "/" & Format(CDate(row("fecha")), "yyyy")
        txtNumero.Text = row("numero")
        txtSerie.Text = row("serie")
        txtCif.Text = row("cif")
        ' Binds the site list, which must happen before the saved idclientelocal can be selected
        ' below.
        cargarCliente()
        If Not IsDBNull(row("idtecnico")) Then
            lbIdTecnico.Text = row("idtecnico")
            cargarTecnico()
        End If
        ' Errors here are ignored and leave the site unselected. The binding exists only when
        ' cargarCliente found the client.
        Try
            txtNombreComercial.SelectedValue = row("idclientelocal")
        Catch ex As Exception

        End Try

        cargarListaPartidas()
    End Sub
    ''' <summary>
    ''' Shows the technician's full name. Trim removes the outer spaces left by an empty surname, so
    ''' nombre "N", apellido1 "A1" and an empty apellido2 give "N A1".
    ''' </summary>
    Private Sub cargarTecnico()
        Dim dt As DataTable
        If lbIdTecnico.Text <> "" Then
            dt = consultar("SELECT * FROM rrhh_obreros WHERE id=" & lbIdTecnico.Text & "", bdEmpresaServer)
            If dt.Rows.Count > 0 Then
                txtTecnico.Text = (dt.Rows(0)("nombre") & " " & dt.Rows(0)("apellido1") & " " & dt.Rows(0)("apellido2")).ToString.Trim
            End If
        End If
    End Sub
    ''' <summary>
    ''' Binds the activity list and selects the given id. gravarRegistro reads
    ''' txtActividad.SelectedValue, so this binding must be in place before the header is saved.
    ''' </summary>
    Friend Sub cargarActividades(ByVal actividad As Integer)
        Dim dt As DataTable
        dt = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = dt
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        txtActividad.SelectedValue = actividad
    End Sub

    ''' <summary>
    ''' Inserts the header the first time and updates it after that. Both paths stamp sincronizado
    ''' with the current date and time. estado is not written here because
    ''' chFacturado_CheckedChanged stores it.
    ''' </summary>
    Public Sub gravarRegistro()
        If lbid.Text = "" Then
            ' The INSERT and SELECT LAST_INSERT_ID() go in one call, so the id returned is the one
            ' just generated. It is stored in lbid, which turns later saves into UPDATEs.
            lbid.Text = consultar("INSERT INTO extintor_certificadoOperaciones(fecha, numero, serie, idclientelocal, idtecnico, idactividad, idTarea, sincronizado)" _
                                    & "VALUES ('" & formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)) & "', '" & textoSql(txtNumero.Text) & "', '" & textoSql(txtSerie.Text) & "',  " _
                                    & txtNombreComercial.SelectedValue & ", " & lbIdTecnico.Text & ", " & txtActividad.SelectedValue & ", " & lbIdTarea.Text & ", '" & formatoFechaHoraDb(Date.Now) & "'); SELECT LAST_INSERT_ID() AS maxid", bdEmpresaServer).Rows(0)("maxid")
        Else
            execSql("UPDATE extintor_certificadoOperaciones SET" _
                                & " fecha='" & formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)) & "'" _
                                & ", numero='" & textoSql(txtNumero.Text) & "'" _
                                & ", serie='" & textoSql(txtSerie.Text) & "'" _
                                & ", idclientelocal= " & txtNombreComercial.SelectedValue & "" _
                                & ", idtecnico=" & lbIdTecnico.Text & "" _
                                & ", idactividad=" & txtActividad.SelectedValue & "" _
                                & ", idTarea=" & lbIdTarea.Text & "" _
                                & ", sincronizado='" & formatoFechaHoraDb(Date.Now) & "'" _
                                & " WHERE id=" & lbid.Text & "", bdEmpresaServer)
        End If

    End Sub

    ''' <summary>
    ''' Saves the header on close only when the form is unlocked and has at least one item.
    ''' Disposing ends this instance, so no field state carries over.
    ''' </summary>
    Private Sub frmEditarFactura_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If chBloqueo.Checked = False And lvListado.Items.Count <> 0 Then
            gravarRegistro()
        End If
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Stores the clicked item's id for later modify or delete.
    ''' </summary>
    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        If lvListado.SelectedItems.Count > 0 Then lbidpartida.Text = lvListado.SelectedItems.Item(0).Text
    End Sub


    Private Sub btnEliminarPartida_Click(sender As Object, e As EventArgs) Handles btnEliminarPartida.Click
        If lbidpartida.Text = "" Then
            MsgBox("Seleccione la partida que desea eliminar", 64, "Aviso")
            Exit Sub
        End If
        ' 36 is the question icon with Yes/No, and 6 is Yes. The list is reloaded and the
        ' selection cleared whether or not the user confirmed.
        If MsgBox("Seguro que desea eliminar la partida seleccionada", 36, "Pregunta") = 6 Then
            execSql("DELETE FROM extintor_certificadoOperacionesPartidas WHERE id=" & lbidpartida.Text & "", bdEmpresaServer)
        End If
        cargarListaPartidas()
        lbidpartida.Text = ""
    End Sub

    ''' <summary>
    ''' Locking disables the three group boxes. The same flag also stops saving on close, print and
    ''' PDF.
    ''' </summary>
    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        Select Case chBloqueo.Checked
            Case True
                GroupBox1.Enabled = False
                GroupBox2.Enabled = False
                GroupBox3.Enabled = False
        End Select
        Select Case chBloqueo.Checked
            Case False
                GroupBox1.Enabled = True
                GroupBox2.Enabled = True
                GroupBox3.Enabled = True
        End Select
    End Sub


    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarPartida()
    End Sub

    ''' <summary>
    ''' Enter saves the item, and "." is swallowed and replaced by "," through SendKeys. Any
    ''' character outside digits, ".", ",", "-" and backspace becomes Chr(0) and is dropped.
    ''' </summary>
    Private Sub txtRetPartida_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            gravarPartida()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub txtTotalPartida_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            gravarPartida()
            e.Handled = True
        End If
    End Sub


    Private Sub txtSubTotalPartida_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            gravarPartida()
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Accepts a compact entry. For example, "1503" fails as a date with the year added, so it is
    ''' rewritten as "15/03" and checked again. If it still fails, the box is cleared after a
    ''' warning.
    ''' </summary>
    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        If txtFecha.Text <> "" Then
            If IsDate(txtFecha.Text & lbejercicio.Text) = False Then
                txtFecha.Text = Mid(txtFecha.Text, 1, 2) & "/" & Mid(txtFecha.Text, 3, 2)
                If IsDate(txtFecha.Text & lbejercicio.Text) = False Then
                    MsgBox("La fecha introducida no es valida", 64, "Aviso")
                    txtFecha.Text = ""
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Saves the header unless the form is locked, then prints by header id.
    ''' </summary>
    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImprimir.Click
        If chBloqueo.Checked = False Then gravarRegistro()
        modCertificadoOperaciones.imprimirInforme(lbid.Text)
    End Sub

    ''' <summary>
    ''' Saves the header unless the form is locked. Cancelling the dialog returns without printing,
    ''' although that save has already happened. ".pdf" is appended to the chosen name, so "Factura
    ''' Num. 42" is written as "Factura Num. 42.pdf".
    ''' </summary>
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        Dim rutaPdfFactura As String = ""
        If chBloqueo.Checked = False Then gravarRegistro()
        With sfdPdf
            .Filter = ""
            .Title = "Impresion de factura en PDF"
            .FileName = "Factura Num. " & txtNumero.Text
            If .ShowDialog() <> DialogResult.OK Then Exit Sub
            If .FileName <> "" Then rutaPdfFactura = sfdPdf.FileName
        End With
        modCertificadoOperaciones.imprimirInformePdf(lbid.Text, rutaPdfFactura & ".pdf")
    End Sub

    ''' <summary>
    ''' Unlike the search button, F4 doesn't run productoReferencia after the list closes. The
    ''' lookup happens in txtReferenciaPartida_LostFocus instead.
    ''' </summary>
    Private Sub txtReferenciaPartida_KeyDown(sender As Object, e As KeyEventArgs) Handles txtReferenciaPartida.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                With frmListadoProductosExtincion
                    .lbDestino.Text = "editarcetificadooperaciones"
                    .ShowDialog()
                End With
        End Select
    End Sub

    ''' <summary>
    ''' Looks up the product whose referencia matches txtReferenciaPartida exactly. On a miss it
    ''' empties lbIdProducto and the description, and LostFocus reads that empty id to offer
    ''' creating the product.
    ''' </summary>
    Public Sub productoReferencia(ByVal referencia As String)
        Dim dtProducto As DataTable
        Dim concepto As String
        dtProducto = consultar("SELECT * FROM alm_productos WHERE referencia='" & textoSql(txtReferenciaPartida.Text) & "'", bdEmpresaServer)
        If dtProducto.Rows.Count > 0 Then
            lbIdProducto.Text = dtProducto.Rows(0)("id")
            concepto = dtProducto.Rows(0)("concepto")
            If Not IsDBNull(dtProducto.Rows(0)("marca")) Then
                concepto = concepto & " " & dtProducto.Rows(0)("marca")
            End If
            If Not IsDBNull(dtProducto.Rows(0)("tipoProducto")) Then
                concepto = concepto & " " & dtProducto.Rows(0)("tipoProducto")
            End If
            If dtProducto.Rows(0)("kg") <> 0 Then
                concepto = concepto & " " & dtProducto.Rows(0)("kg") & "Kg."
            End If
            If Not IsDBNull(dtProducto.Rows(0)("agente")) Then
                concepto = concepto & " " & dtProducto.Rows(0)("agente")
            End If
            If Not IsDBNull(dtProducto.Rows(0)("gas")) Then
                concepto = concepto & " " & dtProducto.Rows(0)("gas")
            End If
            txtConceptoPartida.Text = concepto
        Else
            lbIdProducto.Text = ""
            txtConceptoPartida.Text = ""
        End If
    End Sub

    Private Sub btnBuscarPartida_Click(sender As Object, e As EventArgs) Handles btnBuscarPartida.Click
        With frmListadoProductosExtincion
            .lbDestino.Text = "editarcetificadooperaciones"
            .ShowDialog()
        End With
        If txtReferenciaPartida.Text <> "" Then
            Call productoReferencia(txtReferenciaPartida.Text)
            txtPlaca_ubicacionPartida.Focus()
        End If
    End Sub

    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        buscarListaClientes()
    End Sub

    ''' <summary>
    ''' A typed date is rewritten through formatoCortoFecha, passing the current year.
    ''' </summary>
    Private Sub txtFabricaciónPartida_LostFocus(sender As Object, e As EventArgs) Handles txtFabricaciónPartida.LostFocus
        If txtFabricaciónPartida.Text <> "" Then
            txtFabricaciónPartida.Text = formatoCortoFecha(txtFabricaciónPartida.Text, Date.Now.Year)
        End If

    End Sub


    ''' <summary>
    ''' "-" is swallowed and sent again as "/", so typing 12-05 shows 12/05. Only digits, "/" and
    ''' backspace get through.
    ''' </summary>
    Private Sub txtFabricaciónPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFabricaciónPartida.KeyPress
        If e.KeyChar = "-" Then
            e.Handled = True
            SendKeys.Send("/")
        End If
        If InStr(1, "0123456789/" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If

    End Sub

    Private Sub txtRevisionPartida_LostFocus(sender As Object, e As EventArgs) Handles txtRevisionPartida.LostFocus
        If txtRevisionPartida.Text <> "" Then
            txtRevisionPartida.Text = formatoCortoFecha(txtRevisionPartida.Text, Date.Now.Year)
        End If
    End Sub

    Private Sub txtRevisionPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRevisionPartida.KeyPress
        If e.KeyChar = "-" Then
            e.Handled = True
            SendKeys.Send("/")
        End If
        If InStr(1, "0123456789/" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub txtKgPartida_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            gravarPartida()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub txtPhhPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPhhPartida.KeyPress
        If e.KeyChar = "-" Then
            e.Handled = True
            SendKeys.Send("/")
        End If
        If InStr(1, "0123456789/" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If

    End Sub

    Private Sub txtPhhPartida_LostFocus(sender As Object, e As EventArgs) Handles txtPhhPartida.LostFocus
        If txtPhhPartida.Text <> "" Then
            txtPhhPartida.Text = formatoCortoFecha(txtPhhPartida.Text, Date.Now.Year)
        End If

    End Sub

    ''' <summary>
    ''' Runs the lookup when the typing timer is still counting, meaning the user left before it
    ''' fired, or when no product is set yet. If no product is found, the user can create it or have
    ''' the reference cleared.
    ''' </summary>
    Private Sub txtReferenciaPartida_LostFocus(sender As Object, e As EventArgs) Handles txtReferenciaPartida.LostFocus
        If txtReferenciaPartida.Text <> "" And (tmBusqueda.Enabled Or lbIdProducto.Text = "") Then
            tmBusqueda.Stop()
            productoReferencia(txtReferenciaPartida.Text)
        End If
        If txtReferenciaPartida.Text <> "" And lbIdProducto.Text = "" Then
            If MsgBox("Referencia no encontrada, ¿Desea crearla?", 4 + 64, "Aviso") = 6 Then
                With frmEditarProductoExtincion
                    .cargarIvasRetenciones()
                    .txtReferencia.Text = txtReferenciaPartida.Text
                    ' Pre-fills the VAT for today's date from the type shown on frmPrincipal.
                    .txtIva.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(Date.Now))
                    .lbDestino.Text = "editarCertificadoOperaciones"
                    .ShowDialog()
                End With
                txtPlaca_ubicacionPartida.Focus()
            Else
                txtReferenciaPartida.Text = ""
                txtConceptoPartida.Text = ""
                txtReferenciaPartida.Focus()
            End If
        End If

    End Sub


    ''' <summary>
    ''' Shared by the CIF and technician boxes and does nothing.
    ''' </summary>
    Private Sub txtCif_TextChanged(sender As Object, e As EventArgs) Handles txtCif.TextChanged, txtTecnico.TextChanged

    End Sub

    ''' <summary>
    ''' Leaving either the CIF box or the technician box reloads the client.
    ''' </summary>
    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus, txtTecnico.LostFocus
        cargarCliente()
    End Sub
    ''' <summary>
    ''' Updates the label and colour, and writes estado straight away when a header exists. On an
    ''' unsaved certificate nothing is stored.
    ''' </summary>
    Private Sub chFacturado_CheckedChanged(sender As Object, e As EventArgs) Handles chFacturado.CheckedChanged
        Dim estado As String = ""
        If chFacturado.Checked = True Then
            chFacturado.Text = "Facturado"
            chFacturado.ForeColor = Color.PaleGreen
            estado = "FACTURADO"
        End If
        If chFacturado.Checked = False Then
            chFacturado.Text = "Pte de facturar"
            chFacturado.ForeColor = Color.MistyRose
            estado = "PTE DE FACTURAR"
        End If
        If lbid.Text <> "" Then
            execSql("UPDATE extintor_certificadoOperaciones SET estado='" & estado & "' WHERE id=" & lbid.Text & "", bdEmpresaServer)
        End If
    End Sub

    ''' <summary>
    ''' Counts timer ticks in a label. The label's TextChanged handler starts the lookup on the
    ''' fifth tick.
    ''' </summary>
    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        lbTiempoBusquedaProducto.Text = CStr(lbTiempoBusquedaProducto.Text + 1)
    End Sub

    Private Sub lbTiempoBusquedaProducto_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusquedaProducto.TextChanged
        ' Stopping the timer at exactly 5 keeps the count from passing the trigger value, so the
        ' lookup runs once per pause in typing.
        If CDbl(lbTiempoBusquedaProducto.Text) = 5 Then
            tmBusqueda.Stop()
            productoReferencia(txtReferenciaPartida.Text)
        End If
    End Sub

    ''' <summary>
    ''' Every key except Enter resets the count to 0 and restarts the timer, so the lookup waits
    ''' until five ticks pass without typing. Enter moves focus on, and LostFocus then runs the
    ''' lookup at once because the timer is still enabled.
    ''' </summary>
    Private Sub txtReferenciaPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtReferenciaPartida.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.txtPlaca_ubicacionPartida.Focus()
            e.Handled = True
        Else
            lbTiempoBusquedaProducto.Text = 0
            tmBusqueda.Start()
        End If
    End Sub

    Private Sub btnBuscarTecnico_Click(sender As Object, e As EventArgs) Handles btnBuscarTecnico.Click
        buscarListaObrero()
    End Sub
    ''' <summary>
    ''' Shows the worker list modally, then loads the technician from whatever lbIdTecnico holds
    ''' when the list closes.
    ''' </summary>
    Public Sub buscarListaObrero()
        With frmListadoObreros
            .destino.Text = "editarCertificadoOperaciones"
            .ShowDialog()
        End With
        cargarTecnico()
    End Sub
End Class
