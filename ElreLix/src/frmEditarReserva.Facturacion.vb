' Builds an invoice from a saved reservation and manages the reservation's invoice link, its
' deletion, its guest rows and the search for free rooms. btnFacturar_Click checks room and
' client, saves through gravar, then creates the invoice with facturar or reopens it with
' verFactura. Both pass lbIdFactura to frmEditarFactura and open it as a modal dialog. facturar
' writes a header, a heading line and one line per charge, links the invoice to hpd_reservas and
' ticks cbFacturado, whose handler locks the form. The hidden labels lbid, lbidcliente,
' lbIdHabitacion and lbIdFactura carry the ids these steps share.
Partial Public Class frmEditarReserva
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Concatenating with an empty string turns Nothing or DBNull into empty text before single
    ''' quotes are doubled, so l'hotel becomes l''hotel and stays inside its quoted SQL literal.
    ''' </summary>
    Private Function textoSql(valor As Object) As String
        Return CStr("" & valor).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Needs the reservation already stored by gravar, because lbid must hold its id for the
    ''' hpd_reservas and hpd_cargosreservas queries. The steps run in dependency order: header
    ''' insert, reading back its id, lines that reference that id, then the reservation link.
    ''' Reordering them would insert lines against an empty lbIdFactura.
    ''' </summary>
    Private Sub facturar()
        Dim fecha As Date = Date.Now
        Dim numerofactura As Integer = 1

        ' The number restarts each calendar year: it is the highest numero dated within the
        ' current year plus one, so 41 becomes 42. When the year has no invoice yet, Max returns
        ' DBNull and numerofactura keeps 1.
        Dim row As DataRow = consultar("Select Max(numero) As MaxDenumero FROM ing_facturas WHERE fecha Between '" & fecha.Year & "-01-01' And '" & fecha.Year & "-12-31'", bdEmpresaServer).Rows(0)
        If Not IsDBNull(row(0)) Then
            numerofactura = Val(row(0)) + 1
        End If
        ' The CIF check comes after the number lookup but before any write, so an empty CIF aborts
        ' without touching the database and unlocks the form by clearing chBloqueo.
        If txtCifCliente.Text = "" Then
            MsgBox("Complete los datos del clientes antes de facturar", MsgBoxStyle.Information, "Aviso")
            chBloqueo.Checked = False
            txtCifCliente.Focus()
            Exit Sub
        End If
        ' Client data are copied into the invoice at this moment. The name joins nombre and both
        ' surnames, and Trim removes only the spaces left at the ends by missing parts.
        Dim rowcliente As DataRow = consultar("Select * FROM ing_clientes WHERE id=" & lbidcliente.Text & "", bdEmpresaServer).Rows(0)
        Dim nomCliente As String = (rowcliente("nombre") & " " & rowcliente("apellido1") & " " & rowcliente("apellido2")).Trim
        ' censoSII tags the invoice's origen column with the reservation id, and the query after
        ' the insert uses that tag to find the new invoice row.
        Dim censoSII = "hpdEditarReserva_" & lbid.Text
        ' The header takes the client's payment terms and account-printing flag, the selected
        ' activity and the active user. It writes empty serie, obra and iban, and contabilizado 0;
        ' numero is written as quoted text.
        execSql("INSERT " &
                "INTO ing_facturas(fecha, numero, serie, idcliente, cif, cliente, obra, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, contabilizado, origen, idactividad, idusuario, sincronizado)" &
                "VALUES ('" & formatoFechaDb(fecha) & "', '" & numerofactura & "', '', '" & rowcliente("id") & "', '" & textoSql(rowcliente("cif")) & "', '" & textoSql(nomCliente) & "', '',  '" & textoSql(rowcliente("formapago")) & "', " & rowcliente("numpagos") & ", '" & textoSql(rowcliente("pago1")) & "', '" & textoSql(rowcliente("pago2")) & "', '" & textoSql(rowcliente("pago3")) & "', '" & textoSql(rowcliente("pago4")) & "', ''," & rowcliente("imprimircuentaempresa") & ", 0, '" & censoSII & "', " & txtActividad.SelectedValue & ", " & RWUSUARIOACTIVO("id") & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)

        ' Max(Id) among rows carrying this origen tag picks the newest invoice for this
        ' reservation, the one just inserted.
        lbIdFactura.Text = consultar("SELECT Max(Id) AS MaxDeId FROM ing_facturas WHERE origen='" & textoSql(censoSII) & "'", bdEmpresaServer).Rows(0)("MaxDeId")

        Dim concepto As String
        ' Rows(0) needs the reservation saved by gravar. The joins add the room name and its type,
        ' which the description uses.
        Dim row2 As DataRow = consultar("SELECT " &
            "hpd_reservas.id, " &
            "hpd_reservas.entrada, " &
            "hpd_reservas.salida, " &
            "hpd_reservas.idhabitacion, " &
            "hpd_reservas.regimen, " &
            "hpd_reservas.idcliente, " &
            "hpd_reservas.cliente, " &
            "hpd_reservas.adultos, " &
            "hpd_reservas.bebes, " &
            "hpd_reservas.otras, " &
            "hpd_reservas.checkin, " &
            "hpd_reservas.checkout, " &
            "hpd_reservas.deposito, " &
            "hpd_reservas.idfactura, " &
            "hpd_reservas.idmediador, " &
            "hpd_habitaciones.nombre AS habitacion, " &
            "hpd_tipos.tipo " &
        "FROM hpd_habitaciones JOIN hpd_reservas ON hpd_habitaciones.id = hpd_reservas.idhabitacion " &
        "JOIN hpd_tipos ON hpd_habitaciones.idtipo=hpd_tipos.id " &
            "WHERE hpd_reservas.id=" & lbid.Text & "", bdEmpresaServer).Rows(0)
        Dim huespedes As String
        ' Only adults appear in the description: 1 gives "1 huesped" and 3 gives "3 huespedes".
        ' With 0, huespedes stays Nothing and concatenates as empty text.
        If row2("adultos") <> 0 Then
            If row2("adultos") = 1 Then
                huespedes = row2("adultos") & " huesped"
            Else
                huespedes = row2("adultos") & " huespedes"
            End If
        End If
        'Noches de alojamiento para 1 adultos en Habitacion Doble en regimen 
        Dim regimen As String
        ' Regime codes become readable phrases. SA adds nothing, and a code not listed leaves
        ' regimen as Nothing, which also adds nothing.
        Select Case row2("regimen")
            Case "SA"
                regimen = ""
            Case "AD"
                regimen = " en regimen de (AD) alogamiento y desayuno"
            Case "MP"
                regimen = " en regimen de (MP) media pensión"
            Case "PC"
                regimen = " en regimen de (PC) pension completa"
        End Select
        ' Example: 2 adults in type Doble with AD gives "Noches de alojamiento para 2 huespedes en
        ' Doble entre <entrada> y <salida> en regimen de (AD) alogamiento y desayuno."
        concepto = "Noches de alojamiento para " & huespedes & " en " & row2("tipo") & " entre " & row2("entrada") & " y " & row2("salida") & regimen & "."

        ' This first line has only idfactura and concepto, so it acts as a heading without
        ' amounts, and the charges follow as indented lines.
        execSql("INSERT INTO ing_facturaspartidas(idfactura,  concepto) VALUES (" & lbIdFactura.Text & ", '" & textoSql(concepto) & "')", bdEmpresaServer)

        Dim cantidad As Double
        Dim precio As Double
        Dim subtotal As Double
        Dim tipoiva As Double
        Dim cuotaiva As Double
        Dim dto As Double
        Dim total As Double

        ' Each charge of the reservation becomes one invoice line; with no charges the invoice
        ' holds only the heading line.
        Dim tbcargosreservas As DataTable = consultar("SELECT * FROM hpd_cargosreservas WHERE idreserva=" & lbid.Text & "", bdEmpresaServer)
        For a As Integer = 0 To tbcargosreservas.Rows.Count - 1
            concepto = "   --> " & tbcargosreservas.Rows(a)("concepto")
            ' FormatNumber with -1 rounds to the regional default number of decimals and returns
            ' text, which is converted back to Double, so each value is stored with that rounding.
            cantidad = FormatNumber(tbcargosreservas.Rows(a)("cantidad"), -1)
            precio = FormatNumber(tbcargosreservas.Rows(a)("Precio"), -1)
            subtotal = FormatNumber(cantidad * precio, -1)
            dto = FormatNumber(tbcargosreservas.Rows(a)("dto"), -1)
            ' The discount is a percentage of the subtotal, and VAT is computed on the discounted
            ' total. For example, cantidad 2 times precio 50 gives subtotal 100, dto 10 gives
            ' total 90, and a tipoiva of 10 gives cuotaiva 9.
            total = subtotal - (subtotal * dto / 100)
            ' ivaValor receives the charge's tipoiva and the invoice date, and its result is used
            ' as the VAT percentage.
            tipoiva = FormatNumber(ivaValor(tbcargosreservas.Rows(a)("tipoiva"), formatoFechaDb(fecha)), -1)
            cuotaiva = FormatNumber(total * tipoiva / 100, -1)
            ' Retention and its amount are written as 0 on every line built from reservation
            ' charges.
            execSql("INSERT INTO ing_facturaspartidas ( idfactura, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion)" &
                    "VALUES(" & lbIdFactura.Text & ", '', '" & textoSql(concepto) & "', '" & formatoDecimalDb(cantidad) & "', '" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(subtotal) & "', '" & formatoDecimalDb(dto) & "', '" & formatoDecimalDb(total) & "', '" & formatoDecimalDb(tipoiva) & "', '" & formatoDecimalDb(cuotaiva) & "', 0, 0)", bdEmpresaServer)
        Next


        ' This stores the link in the reservation. Within this form lbIdFactura already holds the
        ' id, so the next btnFacturar_Click goes to verFactura instead of invoicing again.
        execSql("UPDATE hpd_reservas SET idfactura=" & lbIdFactura.Text & " WHERE id=" & lbid.Text & "", bdEmpresaServer)

        ' Setting Checked raises cbFacturado_CheckedChanged, which ticks chBloqueo and disables
        ' pnCargos before the invoice editor opens.
        cbFacturado.Checked = True
        cbFacturado.Visible = True


        ' The invoice editor's default instance is loaded with the new id, and ShowDialog blocks
        ' this form until the editor closes.
        With My.Forms.frmEditarFactura
            .Text = "Modificar factura"

            .lbidfactura.Text = lbIdFactura.Text
            .cargarActividades(0)
            .cargarSeries()
            .cargarfactura("alfabetico")
            ' Only the second entry of the comma-separated permission text is used; it is
            ' converted to Boolean to show or hide the add, delete and lock controls.
            Dim vectorPermisos() As String = traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 4).Split(",")
            .btnAñadir.Visible = vectorPermisos(1)
            .btnEliminar.Visible = vectorPermisos(1)
            .chBloqueo.Visible = vectorPermisos(1)
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Room and client must be set first. gravar then saves the reservation and its charges, so
    ''' lbid and hpd_cargosreservas are current before facturar reads them.
    ''' </summary>
    Private Sub btnFacturar_Click(sender As Object, e As EventArgs) Handles btnFacturar.Click
        If lbIdHabitacion.Text = "" Then
            MsgBox("Ponga la habitacion", MsgBoxStyle.Information, "Aviso")
            btnBuscarHabitacion.Focus()
            Exit Sub
        End If
        If lbidcliente.Text = "" Then
            MsgBox("Ponga el cliente", MsgBoxStyle.Information, "Aviso")
            btnBuscarCliente.Focus()
            Exit Sub
        End If
        gravar()
        If lbIdFactura.Text = "" Then
            facturar()
        Else
            verFactura()
        End If

    End Sub
    ''' <summary>
    ''' Same editor setup as the end of facturar, except that the editor opens with its chBloqueo
    ''' checked.
    ''' </summary>
    Private Sub verFactura()
        With My.Forms.frmEditarFactura
            .Text = "Modificar factura"

            .lbidfactura.Text = lbIdFactura.Text
            .cargarActividades(0)
            .cargarSeries()
            .cargarfactura("alfabetico")
            .chBloqueo.Checked = True
            Dim vectorPermisos() As String = traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 4).Split(",")
            .btnAñadir.Visible = vectorPermisos(1)
            .btnEliminar.Visible = vectorPermisos(1)
            .chBloqueo.Visible = vectorPermisos(1)
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Checking the box locks the reservation, and unchecking it asks what to do with the invoice.
    ''' Yes deletes the ing_facturas row and unlinks it, No only unlinks it, and Cancel re-checks
    ''' the box. Re-checking raises this handler again through the True branch and restores the
    ''' lock.
    ''' </summary>
    Private Sub cbFacturado_CheckedChanged(sender As Object, e As EventArgs) Handles cbFacturado.CheckedChanged
        Select Case cbFacturado.Checked
            Case True
                chBloqueo.Checked = True
                pnCargos.Enabled = False

            Case False
                Select Case MsgBox("¿Quieres eliminar la factura correspondiente a esta reserva?", MsgBoxStyle.Information + vbOKCancel + vbAbortRetryIgnore, "Aviso")
                    Case MsgBoxResult.Yes
                        ' Yes removes the invoice header and then resets the reservation's
                        ' idfactura to 0, the same reset that No performs without the delete.
                        execSql("DELETE FROM ing_facturas WHERE id=" & lbIdFactura.Text & "", bdEmpresaServer)
                        execSql("UPDATE hpd_reservas SET idfactura=0 WHERE id=" & lbid.Text & "", bdEmpresaServer)
                        lbIdFactura.Text = ""
                        chBloqueo.Visible = True
                        pnCargos.Enabled = True
                        cbFacturado.Visible = False
                    Case MsgBoxResult.No
                        execSql("UPDATE hpd_reservas SET idfactura=0 WHERE id=" & lbid.Text & "", bdEmpresaServer)
                        lbIdFactura.Text = ""
                        chBloqueo.Visible = True
                        pnCargos.Enabled = True
                        cbFacturado.Visible = False
                    Case MsgBoxResult.Cancel
                        cbFacturado.Checked = True
                End Select
        End Select

    End Sub

    Private Sub txtHabitacion_TextChanged(sender As Object, e As EventArgs) Handles txtHabitacion.TextChanged

    End Sub

    ''' <summary>
    ''' Deletes the reservation together with every row whose idVinculo equals its id. A row whose
    ''' two communication batch fields are both empty or "USUARIO" is deleted; otherwise it is kept
    ''' and flagged with papelera=True.
    ''' </summary>
    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        If MsgBox("¿Quieres eliminar esta reserva?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
            Dim idReserva As Integer = lbid.Text
            Dim tbReservas As DataTable = consultar("SELECT * FROM hpd_reservas WHERE (id=" & idReserva & " OR idVinculo=" & idReserva & ")", bdEmpresaServer)
            For a As Integer = 0 To tbReservas.Rows.Count - 1
                ' Prefixing an empty string turns DBNull into empty text, so IsNullOrEmpty also
                ' covers missing values.
                Dim loteComunicacionReserva As String = "" & tbReservas.Rows(a)("loteComunicacionReserva")
                Dim loteComunicacionParteViajeros As String = "" & tbReservas.Rows(a)("loteComunicacionParteViajeros")
                If String.IsNullOrEmpty(loteComunicacionReserva) OrElse loteComunicacionReserva = "USUARIO" Then
                    If String.IsNullOrEmpty(loteComunicacionParteViajeros) OrElse loteComunicacionParteViajeros = "USUARIO" Then
                        execSql("DELETE FROM hpd_reservas WHERE id=" & tbReservas.Rows(a)("id") & "", bdEmpresaServer)
                    Else
                        execSql("UPDATE hpd_reservas SET papelera=True " & " WHERE id=" & tbReservas.Rows(a)("id") & "", bdEmpresaServer)
                    End If
                Else
                    execSql("UPDATE hpd_reservas SET papelera=True " & " WHERE id=" & tbReservas.Rows(a)("id") & "", bdEmpresaServer)
                End If
            Next
            ' When lbDestino is "planing", the table read before the deletes is handed to
            ' frmHospedajePlaning.borrarReservasTb. Dispose then closes this form.
            If lbDestino.Text = "planing" Then
                frmHospedajePlaning.borrarReservasTb(tbReservas)
            End If
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Fills txtActividad from the shared tbActividades field and preselects the first activity
    ''' whose principal flag is true. facturar later writes txtActividad.SelectedValue into the
    ''' invoice.
    ''' </summary>
    Friend Sub cargarActividades()
        tbActividades = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = tbActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        For a As Integer = 0 To tbActividades.Rows.Count - 1
            If tbActividades.Rows(a)("principal") Then
                txtActividad.SelectedValue = tbActividades.Rows(a)("id")
                Exit For
            End If
        Next
    End Sub


    ''' <summary>
    ''' Index 0 is always "Cualquiera", so the types from hpd_tipos, ordered by name, start at index
    ''' 1.
    ''' </summary>
    Friend Sub cargarTipos()
        Dim tbTipos As DataTable = consultar("SELECT * FROM hpd_tipos ORDER BY tipo", bdEmpresaServer)
        txtTipo.Items.Clear()
        txtTipo.Items.Add("Cualquiera")
        For a As Integer = 0 To tbTipos.Rows.Count - 1
            txtTipo.Items.Add(tbTipos.Rows(a)("tipo"))
        Next
    End Sub

    ''' <summary>
    ''' Returns ids of rooms usable for the form's dates. In group mode these are the rooms already
    ''' reserved under the same client text and dates with the given checkin value. Otherwise it
    ''' returns the chosen room alone, or every room that is free on both sides of the requested
    ''' stay.
    ''' </summary>
    Private Function cargarhabitacionesDisponibles(tipo As String, udAdultos As Integer, udNiños As Integer) As ArrayList

        Dim paraCargar As New ArrayList
        Dim entrada As String = modFunciones_comunes.formatoFechaDb(dtpFechaEntrada.Value)
        Dim salida As String = modFunciones_comunes.formatoFechaDb(dtpFechaSalida.Value)
        If grupo = True Then
            'Compruebo los grupos libres
            Dim tbclientes As DataTable = consultar("SELECT hpd_habitaciones.* FROM hpd_habitaciones JOIN hpd_reservas ON hpd_habitaciones.id = hpd_reservas.idhabitacion WHERE hpd_reservas.cliente='" & textoSql(txtCliente.Text) & "' AND hpd_reservas.entrada='" & entrada & "' AND hpd_reservas.salida='" & salida & "' AND hpd_reservas.checkin='1899-12-30'", bdEmpresaServer)

            For i As Integer = 0 To tbclientes.Rows.Count - 1
                paraCargar.Add(tbclientes.Rows(i)("id"))
            Next
        Else
            If lbIdHabitacion.Text <> "" Then
                ' The chosen room id is added as text, while the other branches add the database
                ' values.
                paraCargar.Add(lbIdHabitacion.Text)
            Else
                Dim tbhabitaciones As DataTable = consultar("SELECT * FROM hpd_habitaciones", bdEmpresaServer)
                For i As Integer = 0 To tbhabitaciones.Rows.Count - 1
                    Dim habitacionLibre As Boolean
                    Dim habitacionLibre2 As Boolean
                    Try 'Entrada
                        ' Left side: the latest reservation starting on or before our entry must
                        ' end no later than that entry. A stay ending on the 14th therefore leaves
                        ' the room free for an entry on the 14th.
                        Dim rw As DataRow = consultar("SELECT entrada, salida FROM hpd_reservas WHERE entrada<='" & entrada & "' AND idhabitacion=" & tbhabitaciones.Rows(i)("id") & " ORDER BY entrada DESC", bdEmpresaServer).Rows(0)
                        ' Formatting and reparsing drops the time of day, so only dates are
                        ' compared.
                        If CDate(Format(dtpFechaEntrada.Value, "dd/MM/yyyy")) >= CDate(rw("salida")) Then
                            habitacionLibre = True
                        Else
                            habitacionLibre = False
                        End If
                    Catch ex As IndexOutOfRangeException
                        habitacionLibre = True
                    End Try
                    Try 'Salida
                        ' Right side: the first reservation starting after our entry must start no
                        ' earlier than our exit. A next booking from the 20th allows an exit up to
                        ' the 20th.
                        Dim rw2 As DataRow = consultar("SELECT entrada FROM hpd_reservas WHERE entrada>'" & entrada & "' AND idhabitacion=" & tbhabitaciones.Rows(i)("id") & " ORDER BY hpd_reservas.entrada", bdEmpresaServer).Rows(0)
                        If CDate(Format(dtpFechaSalida.Value, "dd/MM/yyyy")) <= CDate(rw2("entrada")) Then
                            habitacionLibre2 = True
                        Else
                            habitacionLibre2 = False
                        End If
                    Catch ex As IndexOutOfRangeException
                        habitacionLibre2 = True
                    End Try


                    ' A room qualifies only when both sides are free.
                    If habitacionLibre = True And habitacionLibre2 = True Then
                        paraCargar.Add(tbhabitaciones.Rows(i)("id"))
                    End If
                Next
            End If

        End If

        Return paraCargar
    End Function

    ''' <summary>
    ''' The first guest of an empty list with no client name is preset as contract holder; otherwise
    ''' the holder box is hidden. The count taken afterwards also includes rows blanked by
    ''' btnEliminarHuesped_Click.
    ''' </summary>
    Private Sub btnAñadirHuesped_Click(sender As Object, e As EventArgs) Handles btnAñadirHuesped.Click
        With frmEditarHuesped
            If lvHuespedes.Items.Count = 0 AndAlso txtCliente.Text = "" Then
                .chTitular.Checked = True
            Else
                .chTitular.Visible = False
            End If
            .ShowDialog()
        End With
        udHuespedes.Value = lvHuespedes.Items.Count
    End Sub

    Private Sub btnModificarHuesped_Click(sender As Object, e As EventArgs) Handles btnModificarHuesped.Click
        modificarHuesped()
    End Sub
    ''' <summary>
    ''' Does nothing without a selection or when the form is locked. The column layout is shared
    ''' with gravar: 1 id, 2 CIF, 4 parentesco, 5 "x" for holder, 6 nombre, 7 and 8 surnames, 9 and
    ''' 10 phones, 11 email. lbFila tells the editor which row to write back.
    ''' </summary>
    Private Sub modificarHuesped()
        If lvHuespedes.SelectedItems.Count = 0 Then Exit Sub
        If chBloqueo.Checked = True Then Exit Sub

        Dim indice As Integer = lvHuespedes.SelectedIndices(0)
        With frmEditarHuesped
            .lbFila.Text = indice
            .lbId.Text = lvHuespedes.Items(indice).SubItems(1).Text
            .txtCif.Text = lvHuespedes.Items(indice).SubItems(2).Text
            .txtParentesco.Text = lvHuespedes.Items(indice).SubItems(4).Text
            ' The holder box is only ticked here and never cleared.
            If lvHuespedes.Items(indice).SubItems(5).Text = "x" Then
                .chTitular.Checked = True
            End If
            .txtNombre.Text = lvHuespedes.Items(indice).SubItems(6).Text
            .txtApellido1.Text = lvHuespedes.Items(indice).SubItems(7).Text
            .txtApellido2.Text = lvHuespedes.Items(indice).SubItems(8).Text
            .txtTelefono.Text = lvHuespedes.Items(indice).SubItems(9).Text
            .txtTelefono2.Text = lvHuespedes.Items(indice).SubItems(10).Text
            .txtEmail.Text = lvHuespedes.Items(indice).SubItems(11).Text
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Blanks the selected row instead of removing it, so lvHuespedes keeps its item count. With no
    ''' selection, SelectedIndices(0) throws and the empty Catch ignores it. gravar skips rows with
    ''' empty CIF and name only when updating an existing reservation.
    ''' </summary>
    Private Sub btnEliminarHuesped_Click(sender As Object, e As EventArgs) Handles btnEliminarHuesped.Click
        Try
            With lvHuespedes
                .Items(.SelectedIndices(0)).SubItems(1).Text = ""
                .Items(.SelectedIndices(0)).SubItems(2).Text = ""
                .Items(.SelectedIndices(0)).SubItems(3).Text = ""
                .Items(.SelectedIndices(0)).SubItems(4).Text = ""
                .Items(.SelectedIndices(0)).SubItems(5).Text = ""
                .Items(.SelectedIndices(0)).SubItems(6).Text = ""
                .Items(.SelectedIndices(0)).SubItems(7).Text = ""
                .Items(.SelectedIndices(0)).SubItems(8).Text = ""
                .Items(.SelectedIndices(0)).SubItems(9).Text = ""
                .Items(.SelectedIndices(0)).SubItems(10).Text = ""
                .Items(.SelectedIndices(0)).SubItems(11).Text = ""
            End With
        Catch ex As Exception
        End Try

    End Sub


End Class
