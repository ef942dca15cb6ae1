' Fills the client editing form from the database for the client whose id is in lbid.Text.
' cargarcliente first decides which optional tab pages to show. It then reads the main
' ing_clientes row into the text boxes and sets up the name fields for a natural person or a
' company. Finally it fills one list view per related table (vehicles, delivery premises,
' representatives, fees, notifications, products and, when enabled, training courses). Every query
' is built from lbid.Text and run through consultar against bdEmpresaServer, except the bank name
' lookup, which uses bdComunServer.
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Windows.Forms.ListViewItem
Imports Newtonsoft.Json

Partial Public Class frmEditarCliente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects lbid.Text to already hold the client id and every list view to be empty on entry.
    ''' Each loop adds an item and then addresses it as Items(i), which points at the new item only
    ''' when the list started with zero items.
    ''' </summary>
    Public Sub cargarcliente()
        ' The four optional pages are removed unconditionally and then re-added only when their
        ' flags allow it. Re-added pages go to the end of the tab strip, and calling Remove on a
        ' page that is not present leaves the collection unchanged.
        Dim tp = tcCliente.TabPages
        tp.Remove(tpFormaciones)
        tp.Remove(tpNotificaciones)
        tp.Remove(tpProductos)
        tp.Remove(tpEstancia)

        ' The products tab appears if either the materials or the machinery flag in RWEMPRESA is
        ' set.
        If (modComunes.RWEMPRESA("almMateriales") OrElse modComunes.RWEMPRESA("almMaquinaria")) Then
            tp.Add(tpProductos)
        End If


        If modComunes.RWEMPRESA("notificaciones_clientes") Then
            tp.Add(tpNotificaciones)
        End If
        tp = Nothing

        ' The LEFT JOIN keeps the client row even when it has no matching commercial agent. The
        ' agent's full name is built by CONCAT into the extra "comercial" column. Rows(0) requires
        ' the query to return at least one row for this id.
        Dim cliente = modConexionServer.consultar("SELECT ing_clientes.*, CONCAT(rrhh_comerciales.nombre,' ',rrhh_comerciales.apellido1,' ',rrhh_comerciales.apellido2) comercial FROM ing_clientes LEFT JOIN rrhh_comerciales ON ing_clientes.idComercial=rrhh_comerciales.id WHERE ing_clientes.id=" & lbid.Text & "", bdEmpresaServer).Rows(0)

        ' Only some columns are guarded with IsDBNull, so a null column leaves the existing
        ' control text unchanged. Columns assigned directly, such as via, direccion and telefono,
        ' are expected to be non-null.
        If (Not IsDBNull(cliente("nombrecomercial"))) Then txtNombreComercial.Text = cliente("nombrecomercial")
        If (Not IsDBNull(cliente("nombre"))) Then txtNombre.Text = cliente("nombre")

        If (Not IsDBNull(cliente("apellido1"))) Then txtApellido1.Text = cliente("apellido1")
        If (Not IsDBNull(cliente("apellido2"))) Then txtApellido2.Text = cliente("apellido2")
        txtVia.Text = cliente("via")
        txtDireccion.Text = cliente("direccion")
        txtNumero.Text = cliente("numero")
        txtEsc.Text = cliente("escalera")
        txtPiso.Text = cliente("piso")
        txtPuerta.Text = cliente("puerta")
        txtCp.Text = cliente("codigopostal")
        If (Not IsDBNull(cliente("codigoMunicipio"))) Then txtCodMunicipio.Text = cliente("codigoMunicipio")
        txtMunicipio.Text = cliente("poblacion")
        txtProvincia.Text = cliente("provincia")
        txtPais.Text = cliente("pais")
        If (Not IsDBNull(cliente("tipodocumento"))) Then txtTipoDocumento.Text = cliente("tipodocumento")
        txtCif.Text = cliente("cif")
        If (Not IsDBNull(cliente("soporteDocumento"))) Then txtSoporteDocumento.Text = cliente("soporteDocumento")
        If (Not IsDBNull(cliente("sexo"))) Then txtSexo.Text = cliente("sexo")
        If (Not IsDBNull(cliente("expedicioncif"))) Then txtFechaExpedicion.Text = cliente("expedicioncif")
        If (Not IsDBNull(cliente("fechanacimiento"))) Then txtFechaNacimiento.Text = cliente("fechanacimiento")
        txtTelefono.Text = cliente("telefono")
        txtTelefono2.Text = cliente("telefono2")
        txtFax.Text = cliente("fax")
        txtEmail.Text = cliente("email")
        txtNombreAdministrador.Text = cliente("nombreAdministrador")
        txtTelefonoAdministrador.Text = cliente("telefonoAdministrador")
        txtEmailAdministrador.Text = cliente("emailAdministrador")
        txtCodigoGestor.Text = cliente("codigoGestor")
        txtNombreGestor.Text = cliente("nombreGestor")
        txtCodigoTramitadora.Text = cliente("codigoTramitadora")
        txtNombreTramitadora.Text = cliente("nombreTramitadora")
        txtCodigoContable.Text = cliente("codigoContable")
        txtNombreContable.Text = cliente("nombreContable")

        ' Any result of TipoCif other than "Persona fisica" is treated as a legal entity. For a
        ' legal entity the single name box becomes "Denominación:", the surname labels and boxes
        ' are hidden, and the box widens to 360. Otherwise the layout goes back to three boxes
        ' with the name box at 211.
        If Not TipoCif(txtCif.Text) = "Persona fisica" Then
            Label2.Text = "Denominación:"
            Label29.Visible = False
            txtApellido1.Visible = False
            Label28.Visible = False
            txtApellido2.Visible = False
            txtNombre.Width = 360
        Else
            Label2.Text = "Nombre:"
            Label29.Visible = True
            txtApellido1.Visible = True
            Label28.Visible = True
            txtApellido2.Visible = True
            txtNombre.Width = 211
        End If

        chRecargo.Checked = cliente("recargo")
        chIgic.Checked = cliente("igic")
        txtFormaPago.Text = cliente("formapago")
        txtPlazos.Value = cliente("numpagos")
        ' The stored IBAN string is cut into six consecutive 4-character groups with Mid, using
        ' start positions 1, 5, 9, 13, 17 and 21. For a 24-character value this yields characters
        ' 1–4, 5–8 and so on up to 21–24. A shorter value leaves the trailing boxes short or empty
        ' instead of failing.
        txtCcc1.Text = Mid(cliente("iban"), 1, 4)
        txtCcc2.Text = Mid(cliente("iban"), 5, 4)
        txtCcc3.Text = Mid(cliente("iban"), 9, 4)
        txtCcc4.Text = Mid(cliente("iban"), 13, 4)
        txtCcc5.Text = Mid(cliente("iban"), 17, 4)
        txtCcc6.Text = Mid(cliente("iban"), 21, 4)
        ' A tarifa of 0 leaves txtTarifa untouched; any other number n is shown as "Tarifa n".
        If cliente("tarifa") <> 0 Then
            txtTarifa.Text = "Tarifa " & cliente("tarifa")
        End If
        txtRuta.Text = cliente("ruta")
        chImprIbam.Checked = cliente("imprimircuentaempresa")
        lbIdComercial.Text = cliente("idComercial")
        ' lbIdComercial.Text is compared with the number 0, so the agent's name is shown only when
        ' an agent id other than zero is stored.
        If lbIdComercial.Text <> 0 Then lbNombreComercial.Text = cliente("comercial")

        ' Characters 5–8 of the IBAN, trimmed and with quotes doubled, are used as the bank code
        ' in the shared bancos table. Any failure, including no matching row, is swallowed and the
        ' bank name box keeps its previous text.
        Try
            txtNombreBanco.Text = consultar("SELECT * FROM bancos WHERE codigo='" & Trim(Mid(cliente("iban"), 5, 4)).Replace("'", "''") & "'", bdComunServer).Rows(0)("banco")
        Catch ex As Exception

        End Try

        ' Only vehicles not in the bin (papelera=0) are listed. Each item's text is the vehicle
        ' id, followed by subitems in a fixed column order. The order has to match the list view's
        ' columns.
        Dim cvehiculo = consultar("SELECT * FROM ing_clientes_vehiculos WHERE idcliente =" & lbid.Text & " AND papelera=0", bdEmpresaServer)
        For i = 0 To cvehiculo.Rows.Count - 1
            lvVehiculos.Items.Add(cvehiculo.Rows(i)("id"))
            lvVehiculos.Items(i).SubItems.Add(cvehiculo.Rows(i)("matricula"))
            ' Brand and model are concatenated and trimmed, so a missing model gives just the
            ' brand without a trailing space.
            lvVehiculos.Items(i).SubItems.Add((cvehiculo.Rows(i)("marca") & " " & cvehiculo.Rows(i)("modelo")).ToString.Trim)
            lvVehiculos.Items(i).SubItems.Add(cvehiculo.Rows(i)("color"))
            lvVehiculos.Items(i).SubItems.Add(cvehiculo.Rows(i)("cilindrada"))
            lvVehiculos.Items(i).SubItems.Add(cvehiculo.Rows(i)("potencia"))
            lvVehiculos.Items(i).SubItems.Add(cvehiculo.Rows(i)("combustible"))
            lvVehiculos.Items(i).SubItems.Add(cvehiculo.Rows(i)("bastidor"))
            lvVehiculos.Items(i).SubItems.Add(cvehiculo.Rows(i)("tipo"))
            ' Nullable date columns get an empty subitem instead of being skipped. This keeps
            ' every row at the same number of subitems, so later columns stay aligned.
            If Not IsDBNull(cvehiculo.Rows(i)("matriculacion")) Then
                lvVehiculos.Items(i).SubItems.Add(cvehiculo.Rows(i)("matriculacion"))
            Else
                lvVehiculos.Items(i).SubItems.Add("")
            End If
            lvVehiculos.Items(i).SubItems.Add(cvehiculo.Rows(i)("pais"))
            lvVehiculos.Items(i).SubItems.Add(cvehiculo.Rows(i)("marca"))
            lvVehiculos.Items(i).SubItems.Add(cvehiculo.Rows(i)("modelo"))
            lvVehiculos.Items(i).SubItems.Add(cvehiculo.Rows(i)("kilometros"))
            lvVehiculos.Items(i).SubItems.Add(cvehiculo.Rows(i)("tipoMotor"))
            If Not IsDBNull(cvehiculo.Rows(i)("fabricacion")) Then
                lvVehiculos.Items(i).SubItems.Add(cvehiculo.Rows(i)("fabricacion"))
            Else
                lvVehiculos.Items(i).SubItems.Add("")
            End If
            If Not IsDBNull(cvehiculo.Rows(i)("fechaCompra")) Then
                lvVehiculos.Items(i).SubItems.Add(cvehiculo.Rows(i)("fechaCompra"))
            Else
                lvVehiculos.Items(i).SubItems.Add("")
            End If

        Next

        ' Delivery premises not in the bin fill lvReparto. The first columns hold a combined
        ' address from formatoDireccionLarga, and the separate address parts are also kept in
        ' their own columns.
        Dim clocal = consultar("SELECT * FROM ing_clientes_locales WHERE idcliente=" & lbid.Text & " AND papelera=0", bdEmpresaServer)
        For i = 0 To clocal.Rows.Count - 1
            Dim nombrecomercial As String
            Dim via As String
            Dim direccion As String
            Dim numero As String
            Dim escalera As String
            Dim piso As String
            Dim puerta As String
            Dim codigopostal As String
            Dim poblacion As String
            Dim provincia As String
            Dim pais As String
            Dim telefono As String
            Dim telefono2 As String
            Dim fax As String
            Dim email As String

            ' A DBNull column leaves its variable unassigned, so on the first row it stays
            ' Nothing. VB does not reset a loop-body local that has no initializer between
            ' iterations, so on later rows the variable still holds the value from the row before.
            If Not IsDBNull(clocal.Rows(i)("nombrecomercial")) Then nombrecomercial = clocal.Rows(i)("nombrecomercial")
            If Not IsDBNull(clocal.Rows(i)("via")) Then via = clocal.Rows(i)("via")
            If Not IsDBNull(clocal.Rows(i)("direccion")) Then direccion = clocal.Rows(i)("direccion")
            If Not IsDBNull(clocal.Rows(i)("numero")) Then numero = clocal.Rows(i)("numero")
            If Not IsDBNull(clocal.Rows(i)("escalera")) Then escalera = clocal.Rows(i)("escalera")
            If Not IsDBNull(clocal.Rows(i)("piso")) Then piso = clocal.Rows(i)("piso")
            If Not IsDBNull(clocal.Rows(i)("puerta")) Then puerta = clocal.Rows(i)("puerta")
            If Not IsDBNull(clocal.Rows(i)("codigopostal")) Then codigopostal = clocal.Rows(i)("codigopostal")
            If Not IsDBNull(clocal.Rows(i)("poblacion")) Then poblacion = clocal.Rows(i)("poblacion")
            If Not IsDBNull(clocal.Rows(i)("provincia")) Then provincia = clocal.Rows(i)("provincia")
            If Not IsDBNull(clocal.Rows(i)("pais")) Then pais = clocal.Rows(i)("pais")
            If Not IsDBNull(clocal.Rows(i)("telefono")) Then telefono = clocal.Rows(i)("telefono")
            If Not IsDBNull(clocal.Rows(i)("telefono2")) Then telefono2 = clocal.Rows(i)("telefono2")
            If Not IsDBNull(clocal.Rows(i)("fax")) Then fax = clocal.Rows(i)("fax")
            If Not IsDBNull(clocal.Rows(i)("email")) Then email = clocal.Rows(i)("email")

            ' The combined address is built from the same nine parts that are listed individually
            ' after it; country, phones and email are not part of it.
            Dim direccionC As String = formatoDireccionLarga(via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, provincia)

            lvReparto.Items.Add(clocal.Rows(i)("id"))

            lvReparto.Items(i).SubItems.Add(nombrecomercial)
            lvReparto.Items(i).SubItems.Add(direccionC)
            lvReparto.Items(i).SubItems.Add(via)
            lvReparto.Items(i).SubItems.Add(direccion)
            lvReparto.Items(i).SubItems.Add(numero)
            lvReparto.Items(i).SubItems.Add(escalera)
            lvReparto.Items(i).SubItems.Add(piso)
            lvReparto.Items(i).SubItems.Add(puerta)
            lvReparto.Items(i).SubItems.Add(codigopostal)
            lvReparto.Items(i).SubItems.Add(poblacion)
            lvReparto.Items(i).SubItems.Add(provincia)
            lvReparto.Items(i).SubItems.Add(pais)
            lvReparto.Items(i).SubItems.Add(telefono)
            lvReparto.Items(i).SubItems.Add(telefono2)
            lvReparto.Items(i).SubItems.Add(fax)
            lvReparto.Items(i).SubItems.Add(email)

        Next

        ' The representatives query has no papelera filter, so every stored representative of the
        ' client is listed. Each column is assigned to a String without a null check, which
        ' requires non-null values in every listed column.
        Dim representante = consultar("SELECT * FROM ing_clientes_representante WHERE idcliente=" & lbid.Text & "", bdEmpresaServer)
        For i = 0 To representante.Rows.Count - 1

            Dim nombre As String = representante.Rows(i)("nombre")
            Dim cif As String = representante.Rows(i)("cif")
            Dim via As String = representante.Rows(i)("via")
            Dim direccion As String = representante.Rows(i)("direccion")
            Dim numero As String = representante.Rows(i)("numero")
            Dim escalera As String = representante.Rows(i)("escalera")
            Dim piso As String = representante.Rows(i)("piso")
            Dim puerta As String = representante.Rows(i)("puerta")
            Dim codigopostal As String = representante.Rows(i)("codigopostal")
            Dim poblacion As String = representante.Rows(i)("poblacion")
            Dim provincia As String = representante.Rows(i)("provincia")
            Dim pais As String = representante.Rows(i)("pais")
            Dim telefono As String = representante.Rows(i)("telefono")
            Dim telefono2 As String = representante.Rows(i)("telefono2")
            Dim fax As String = representante.Rows(i)("fax")
            Dim email As String = representante.Rows(i)("email")

            lvRepresentantes.Items.Add(representante.Rows(i)("id"))

            lvRepresentantes.Items(i).SubItems.Add(nombre)
            lvRepresentantes.Items(i).SubItems.Add(cif)
            lvRepresentantes.Items(i).SubItems.Add(via)
            lvRepresentantes.Items(i).SubItems.Add(direccion)
            lvRepresentantes.Items(i).SubItems.Add(numero)
            lvRepresentantes.Items(i).SubItems.Add(escalera)
            lvRepresentantes.Items(i).SubItems.Add(piso)
            lvRepresentantes.Items(i).SubItems.Add(puerta)
            lvRepresentantes.Items(i).SubItems.Add(codigopostal)
            lvRepresentantes.Items(i).SubItems.Add(poblacion)
            lvRepresentantes.Items(i).SubItems.Add(provincia)
            lvRepresentantes.Items(i).SubItems.Add(pais)
            lvRepresentantes.Items(i).SubItems.Add(telefono)
            lvRepresentantes.Items(i).SubItems.Add(telefono2)
            lvRepresentantes.Items(i).SubItems.Add(fax)
            lvRepresentantes.Items(i).SubItems.Add(email)

        Next
        ' Fee lines are loaded without a bin filter. Quantity and price are formatted with
        ' FormatNumber, and a zero discount is shown as an empty cell instead of a formatted zero.
        Dim ccuotas = consultar("SELECT * FROM ing_clientes_cuotas WHERE idcliente=" & lbid.Text & "", bdEmpresaServer)
        For i = 0 To ccuotas.Rows.Count - 1
            lvCuotas.Items.Add(ccuotas.Rows(i)("id"))
            lvCuotas.Items(i).SubItems.Add(ccuotas.Rows(i)("referencia"))
            lvCuotas.Items(i).SubItems.Add(ccuotas.Rows(i)("concepto"))
            lvCuotas.Items(i).SubItems.Add(FormatNumber(ccuotas.Rows(i)("cantidad")))
            lvCuotas.Items(i).SubItems.Add(FormatNumber(ccuotas.Rows(i)("precio")))
            Dim dto As String = ""
            If ccuotas.Rows(i)("dto") <> 0 Then dto = FormatNumber(ccuotas.Rows(i)("dto"))
            lvCuotas.Items(i).SubItems.Add(dto)
            lvCuotas.Items(i).SubItems.Add(ccuotas.Rows(i)("periodicidad"))
            lvCuotas.Items(i).SubItems.Add(ccuotas.Rows(i)("proximo"))
            ' An open-ended fee, with a null finvigencia, gets an empty end-date cell.
            If Not IsDBNull(ccuotas.Rows(i)("finvigencia")) Then
                lvCuotas.Items(i).SubItems.Add(ccuotas.Rows(i)("finvigencia"))
            Else
                lvCuotas.Items(i).SubItems.Add("")
            End If
            lvCuotas.Items(i).SubItems.Add(ccuotas.Rows(i)("iva"))
            lvCuotas.Items(i).SubItems.Add(ccuotas.Rows(i)("retencion"))
            lvCuotas.Items(i).SubItems.Add(ccuotas.Rows(i)("idactividad"))
        Next

        ' The stay tab needs both a nonzero permisoHospedaje on the active user and the
        ' modHospedaje company flag. cargarReservas is called only after the page has been added
        ' back.
        If RWUSUARIOACTIVO("permisoHospedaje") <> 0 AndAlso RWEMPRESA("modHospedaje") Then
            tcCliente.TabPages.Add(tpEstancia)
            cargarReservas()
        End If

        ' The table name is used exactly as written in the query.
        Dim notificaciones = consultar("SELECT * FROM ing_clientes_noficicaciones WHERE idcliente=" & lbid.Text & "", bdEmpresaServer)
        For i = 0 To notificaciones.Rows.Count - 1
            lvNotificaciones.Items.Add(notificaciones.Rows(i)("id"))
            lvNotificaciones.Items(i).SubItems.Add(notificaciones.Rows(i)("concepto"))

            Dim recurencia As String = notificaciones.Rows(i)("recurencia")
            If recurencia <> "" Then
                lvNotificaciones.Items(i).SubItems.Add(recurencia)
            Else
                lvNotificaciones.Items(i).SubItems.Add("")
            End If

            ' proximo is converted to DateTime and shown with ToShortDateString, so the display
            ' follows the current culture's short date pattern.
            Dim proximo As DateTime = notificaciones.Rows(i)("proximo")
            lvNotificaciones.Items(i).SubItems.Add(proximo.ToShortDateString)
            If Not IsDBNull(notificaciones.Rows(i)("finvigencia")) Then
                lvNotificaciones.Items(i).SubItems.Add(notificaciones.Rows(i)("finvigencia"))
            Else
                lvNotificaciones.Items(i).SubItems.Add("")
            End If

            ' Each channel always adds two cells: a marker and its advance notice. A disabled
            ' channel gets "" and 0, so every row has the same columns whichever channels are on.
            If notificaciones.Rows(i)("whatsapp") Then
                lvNotificaciones.Items(i).SubItems.Add("x")
                lvNotificaciones.Items(i).SubItems.Add(notificaciones.Rows(i)("antelacionWhatsapp"))
            Else
                lvNotificaciones.Items(i).SubItems.Add("")
                lvNotificaciones.Items(i).SubItems.Add(0)
            End If

            If notificaciones.Rows(i)("email") Then
                lvNotificaciones.Items(i).SubItems.Add("x")
                lvNotificaciones.Items(i).SubItems.Add(notificaciones.Rows(i)("antelacionEmail"))
            Else
                lvNotificaciones.Items(i).SubItems.Add("")
                lvNotificaciones.Items(i).SubItems.Add(0)
            End If
        Next

        ' Products come from the client's product list joined to the product catalogue, excluding
        ' lines in the bin. Price and discount are both formatted, and unlike fees a zero discount
        ' is still shown.
        Dim Productos = consultar("SELECT * FROM ing_clientes_productos JOIN alm_productos ON ing_clientes_productos.idproducto=alm_productos.id WHERE ing_clientes_productos.idcliente=" & lbid.Text & " AND ing_clientes_productos.papelera=0", bdEmpresaServer)
        For i = 0 To Productos.Rows.Count - 1
            With lvProductos
                .Items.Add(Productos.Rows(i)("id"))
                .Items(i).SubItems.Add(Productos.Rows(i)("idproducto"))
                .Items(i).SubItems.Add(Productos.Rows(i)("referencia"))
                .Items(i).SubItems.Add(Productos.Rows(i)("concepto"))


                .Items(i).SubItems.Add(FormatNumber(Productos.Rows(i)("precio")))

                .Items(i).SubItems.Add(FormatNumber(Productos.Rows(i)("dto")))
            End With

        Next

        'Como prioridad el del cliente
        Dim agrupar As Integer
        ' If the column cannot be read, agrupar keeps the Integer default of 0 and albaran
        ' grouping is selected. Values other than 0 and 1 leave both radio buttons as they were.
        Try
            agrupar = cliente("agruparpartidas")
        Catch ex As Exception

        End Try
        Select Case agrupar
            Case 0
                rbAgruparAlbaranes.Checked = True
            Case 1
                rbAgruparProductos.Checked = True
        End Select

        ' facturaEmail is assigned straight to Checked and so must hold a value convertible to
        ' Boolean.
        chFacturaEmail.Checked = cliente("facturaEmail")

        ' The training tab and its data are loaded only when the modAcademia flag is set. The
        ' query lists the groups the client is enrolled in as a student, excluding groups in the
        ' bin, ordered by start date.
        If RWEMPRESA("modAcademia") Then
            tcCliente.TabPages.Add(tpFormaciones)
            ' horas is computed in SQL as theory plus practical hours, for example 20 + 10 gives
            ' 30.
            Dim formaciones = consultar("SELECT acd_gruposAlumnos.id, acd_gruposAlumnos.idgrupo, acd_grupos.fechaInicio, acd_grupos.fechaFin, acd_cursos.nombre, (acd_cursos.horasTeoria+acd_cursos.horasPractica) horas, acd_cursos.modalidad FROM acd_grupos JOIN acd_gruposAlumnos ON acd_grupos.id=acd_gruposAlumnos.idgrupo JOIN acd_cursos ON acd_grupos.idcurso=acd_cursos.id WHERE acd_gruposAlumnos.idAlumno=" & lbid.Text & " AND acd_grupos.papelera=0 ORDER BY acd_grupos.fechaInicio", bdEmpresaServer)
            For i As Integer = 0 To formaciones.Rows.Count - 1
                With lvFormaciones
                    .Items.Add(formaciones.Rows(i)("id"))
                    .Items(i).SubItems.Add(formaciones.Rows(i)("idgrupo"))
                    ' Groups without a start or end date still get an empty cell, keeping the
                    ' name, hours and modality columns in place.
                    If Not IsDBNull(formaciones.Rows(i)("fechaInicio")) Then
                        .Items(i).SubItems.Add(formaciones.Rows(i)("fechaInicio"))
                    Else
                        .Items(i).SubItems.Add("")
                    End If
                    If Not IsDBNull(formaciones.Rows(i)("fechaFin")) Then
                        .Items(i).SubItems.Add(formaciones.Rows(i)("fechaFin"))
                    Else
                        .Items(i).SubItems.Add("")
                    End If
                    .Items(i).SubItems.Add(formaciones.Rows(i)("nombre"))
                    .Items(i).SubItems.Add(formaciones.Rows(i)("horas"))
                    .Items(i).SubItems.Add(formaciones.Rows(i)("modalidad"))
                End With
            Next
        End If

    End Sub


End Class
