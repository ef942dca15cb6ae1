''' <summary>
''' Edits one receipt (a row of ing_recibos) and the collections recorded against it. Once
''' lbidRecibo holds the id, cargarRecibo fills the header, then cargarCliente and cargarCobros run;
''' cargarCobros also writes the receipt's situacion and fechacobro back from the running total.
''' Collections are added or changed through pnEditarCobro: lvCobros_Click or the add button sets
''' lbidCobro, and gravarCobro inserts when lbidCobro is empty or updates otherwise. Changes to the
''' payment method or the account number only set the actualizarRecibo flag; they are written when
''' the form closes.
''' </summary>
Public Class frmEditarRecibo

    ''' <summary>
    ''' Set by btnCambiarCuenta and by a user change of txtFormaPago; while False, closing the form
    ''' writes nothing to ing_recibos.
    ''' </summary>
    Dim actualizarRecibo As Boolean = False

    Private Sub frmEditarRecibo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only the payment method, the account and the sincronizado timestamp are saved here;
        ' other header fields edited on screen are not written by this handler.
        If actualizarRecibo Then
            ' The six boxes are joined in order, so four characters per box gives a 24-character
            ' value, the same layout cargarRecibo splits.
            Dim Iban = txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text
            execSql("UPDATE ing_recibos SET formapago='" & Replace(txtFormaPago.Text, "'", "''") & "', iban='" & Replace(Iban, "'", "''") & "', sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbidRecibo.Text, bdEmpresaServer)

        End If

        ' Runs on every close, whether or not the update ran.
        Me.Dispose()

    End Sub

    Private Sub frmEditarRecibo_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.txtCif.Select()
        ' cargarRecibo is not called here; it reads lbidRecibo, which must hold the receipt id
        ' before it runs.
        cargarFuentesCobro()


    End Sub

    ''' <summary>
    ''' Fills the collection-source combo with "CAJA" followed by one "bank - account" entry per
    ''' bank account of the company whose id is in frmPrincipal.lbId.
    ''' </summary>
    Sub cargarFuentesCobro()
        txtFuenteCobro.Items.Clear()

        Dim tablaCuentas = consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & frmPrincipal.lbId.Text, bdComunServer)
        txtFuenteCobro.Items.Add("CAJA")
        For n = 0 To tablaCuentas.Rows.Count - 1
            ' Characters 5 to 8 of cuentabanco are matched against bancos.codigo, and characters
            ' 15 to 24 form the visible suffix. If no bancos row matches, Rows(0) throws.
            txtFuenteCobro.Items.Add(consultar("SELECT * FROM bancos WHERE codigo='" & Replace(Mid(tablaCuentas.Rows(n).Item("cuentabanco"), 5, 4), "'", "''") & "'", bdComunServer).Rows(0).Item("banco") & " - " & Mid(tablaCuentas.Rows(n).Item("cuentabanco"), 15, 10))
        Next
    End Sub

    ''' <summary>
    ''' Proposes the next receipt number as the table's highest numero plus one, e.g. a maximum of
    ''' 41 gives 42.
    ''' </summary>
    Sub numeroRecibo()
        Dim tablaNumero = consultar("SELECT Max(numero) AS MáxDenumero FROM ing_recibos", bdEmpresaServer)
        Dim numero As Integer = 1
        Try
            ' On an empty table Max returns DBNull and the addition throws; the empty Catch keeps
            ' the default of 1.
            numero = tablaNumero.Rows(0).Item("MáxDenumero") + 1
        Catch ex As Exception

        End Try
        Me.txtNumero.Text = numero
    End Sub

    Sub cargarRecibo()
        ' The join with ing_clientes supplies the client's cif, which cargarCliente then uses to
        ' fill the client labels.
        Dim row = consultar("SELECT ing_recibos.*,  ing_clientes.cif
FROM ing_recibos
JOIN ing_clientes ON ing_recibos.idcliente=ing_clientes.id
WHERE ing_recibos.id=" & lbidRecibo.Text, bdEmpresaServer).Rows(0)

        txtNumero.Text = row.Item("numero")
        If Not IsDBNull(row.Item("serie")) Then txtSerie.Text = row.Item("serie")
        txtLocalidad.Text = row.Item("localidad")
        txtImporte.Text = FormatNumber(row.Item("importe"))
        ' Dates are shown in the long weekday/day/month/year form; the GotFocus and LostFocus
        ' handlers switch between this form and dd/MM/yyyy.
        txtFechaEspedicion.Text = Format(row.Item("fecha"), "dddd, d 'de' MMMM 'de' yyyy")
        txtVencimiento.Text = Format(row.Item("vencimiento"), "dddd, d 'de' MMMM 'de' yyyy")
        txtConcepto.Text = row.Item("concepto")
        txtFormaPago.Text = row.Item("formapago")
        ' Only shows the account panel; a receipt with another payment method leaves pnCuenta as
        ' it was.
        If row.Item("formapago") = "DOMICILIACION" Then pnCuenta.Visible = True
        ' The stored iban is split into six groups of four: characters 1 to 4 go to txtCcc1 and 21
        ' to 24 go to txtCcc6. A shorter value leaves the later boxes empty, and characters past
        ' 24 are dropped.
        txtCcc1.Text = Mid(row.Item("iban"), 1, 4)
        txtCcc2.Text = Mid(row.Item("iban"), 5, 4)
        txtCcc3.Text = Mid(row.Item("iban"), 9, 4)
        txtCcc4.Text = Mid(row.Item("iban"), 13, 4)
        txtCcc5.Text = Mid(row.Item("iban"), 17, 4)
        txtCcc6.Text = Mid(row.Item("iban"), 21, 4)
        txtCif.Text = row.Item("cif")

        ' Order matters: cargarCobros reads txtImporte, so it must run after the importe above has
        ' been loaded.
        cargarCliente()
        cargarCobros()

    End Sub

    ''' <summary>
    ''' Lists the receipt's collections, totals them, shows collected and pending amounts, and
    ''' stores the resulting status on the receipt.
    ''' </summary>
    Sub cargarCobros()
        Dim totalCobrado As Double = 0
        Dim importePendiente As Double
        lvCobros.Items.Clear()
        Dim tabla As DataTable
        ' With accounting sync on and a cotejo id present, the collections come from accounting
        ' entries instead of ing_reciboscobros.
        If RWEMPRESA("sincronizarRecibosContabilidad") Then
            If lbIdCotejo.Text <> 0 Then
                ' Takes every entry of the same cotejo except those of lbIdAsiento, with the
                ' amount sign reversed. The source is the concept of the largest entry in that
                ' entry's asiento whose subaccount starts with 570, 572 or 520. idremesa is the
                ' constant 0.
                tabla = consultar("SELECT cont_apuntes.id, (select cont_subcuentas.concepto
from cont_apuntes a
join cont_subcuentas on a.idsubcuenta=cont_subcuentas.id
where a.idasiento=cont_apuntes.idasiento and (cont_subcuentas.subcuenta like '570%' or  cont_subcuentas.subcuenta like '572%' or cont_subcuentas.subcuenta like '520%')
order by a.importe desc
limit 1) fuente, cont_asientos.fecha, -cont_apuntes.importe importe, 0 idremesa
FROM cont_apuntes
join cont_asientos on cont_apuntes.idasiento=cont_asientos.id
join cont_subcuentas on cont_apuntes.idsubcuenta=cont_subcuentas.id
where idcontejo=" & lbIdCotejo.Text & " and idasiento<>" & lbIdAsiento.Text & "
order by cont_asientos.fecha", bdEmpresaServer)
            Else
                tabla = consultar("SELECT * FROM ing_reciboscobros WHERE idrecibo=" & lbidRecibo.Text & " ORDER BY fecha, id", bdEmpresaServer)
            End If
        Else
            tabla = consultar("SELECT * FROM ing_reciboscobros WHERE idrecibo=" & lbidRecibo.Text & " ORDER BY fecha, id", bdEmpresaServer)
        End If

        ' Columns are id, source, date, amount and remesa; lvCobros_Click and the double-click
        ' handler read column 4 (remesa).
        For n = 0 To tabla.Rows.Count - 1
            lvCobros.Items.Add(tabla.Rows(n).Item("id"))
            lvCobros.Items(n).SubItems.Add(tabla.Rows(n).Item("fuente"))
            lvCobros.Items(n).SubItems.Add(tabla.Rows(n).Item("fecha"))

            lvCobros.Items(n).SubItems.Add(FormatNumber(tabla.Rows(n).Item("importe")))

            ' In the accounting branch idremesa is 0, not DBNull, so "0" is shown and those rows
            ' cannot be modified or deleted from lvCobros_Click.
            If Not IsDBNull(tabla.Rows(n).Item("idremesa")) Then
                lvCobros.Items(n).SubItems.Add(tabla.Rows(n).Item("idremesa"))
            Else
                lvCobros.Items(n).SubItems.Add("")
            End If
            ' The running total is passed through FormatNumber after each row, so it is rounded as
            ' it accumulates.
            totalCobrado = FormatNumber(totalCobrado + CDbl(tabla.Rows(n).Item("importe")))

        Next

        ' Example: an importe of 100 with collections of 40 and 60 gives 0 pending; collections of
        ' 40 alone leave 60 pending.
        importePendiente = FormatNumber(txtImporte.Text - totalCobrado)

        Me.txtTotalCobrado.Text = FormatNumber(totalCobrado)
        Me.txtImportePendiente.Text = FormatNumber(importePendiente)

        ' A positive pending amount marks the receipt unpaid and clears fechacobro; zero or
        ' negative (overpaid) counts as collected.
        If importePendiente > 0 Then
            lbpte.BackColor = Color.Red

            execSql("UPDATE ing_recibos SET situacion='Pte de cobro', fechacobro=null WHERE id=" & lbidRecibo.Text, bdEmpresaServer)
        Else
            ' With nothing pending but no rows, as on a receipt of importe 0, no status is written
            ' and the colour is left unchanged.
            If lvCobros.Items.Count > 0 Then
                ' The last row has the latest date because both queries order by fecha; its text
                ' is converted with formatoFechaDb.
                Dim fechacobro = formatoFechaDb(lvCobros.Items(lvCobros.Items.Count - 1).SubItems(2).Text)
                execSql("UPDATE ing_recibos SET situacion='Cobrado', fechacobro='" & fechacobro & "' WHERE id=" & lbidRecibo.Text, bdEmpresaServer)
                lbpte.BackColor = Color.Green
            End If

        End If

        ' Leaves focus on the accept button after each reload.
        btnAceptarCobro.Focus()

    End Sub

    ''' <summary>
    ''' Looks the client up by the cif in txtCif and fills the id, name, address and town labels;
    ''' with no match it offers to open frmEditarCliente.
    ''' </summary>
    Sub cargarCliente()
        Dim tabla = consultar("SELECT * FROM ing_clientes WHERE cif='" & Replace(txtCif.Text, "'", "''") & "'", bdEmpresaServer)
        If tabla.Rows.Count <> 0 Then
            lbIdCliente.Text = tabla.Rows(0).Item("id")
            lbCliente.Text = tabla.Rows(0).Item("nombre") & " " & tabla.Rows(0).Item("apellido1") & " " & tabla.Rows(0).Item("apellido2")
            lbdireccion.Text = ""
            lbPoblacion.Text = ""
            ' Each address part is appended only when non-empty, with its own separator, e.g. via,
            ' direccion, ", " numero, " Esc:" escalera, " - " piso, then puerta directly.
            If tabla.Rows(0).Item("via") <> "" Then
                lbdireccion.Text = tabla.Rows(0).Item("via")
            End If
            If tabla.Rows(0).Item("direccion") <> "" Then
                lbdireccion.Text = lbdireccion.Text & " " & tabla.Rows(0).Item("direccion")
            End If
            If tabla.Rows(0).Item("numero") <> "" Then
                lbdireccion.Text = lbdireccion.Text & ", " & tabla.Rows(0).Item("numero")
            End If
            If tabla.Rows(0).Item("escalera") <> "" Then
                lbdireccion.Text = lbdireccion.Text & " Esc:" & tabla.Rows(0).Item("escalera")
            End If
            If tabla.Rows(0).Item("piso") <> "" Then
                lbdireccion.Text = lbdireccion.Text & " - " & tabla.Rows(0).Item("piso")
            End If
            If tabla.Rows(0).Item("puerta") <> "" Then
                lbdireccion.Text = lbdireccion.Text & tabla.Rows(0).Item("puerta")
            End If

            If tabla.Rows(0).Item("codigopostal") <> "" Then
                lbPoblacion.Text = tabla.Rows(0).Item("codigopostal")
            End If
            If tabla.Rows(0).Item("poblacion") <> "" Then
                lbPoblacion.Text = lbPoblacion.Text & " " & tabla.Rows(0).Item("poblacion")
            End If
            If tabla.Rows(0).Item("provincia") <> "" Then
                lbPoblacion.Text = lbPoblacion.Text & " (" & tabla.Rows(0).Item("provincia") & ")"
            End If
            ' The country is shown only when it is set and is not ESPAÑA.
            If tabla.Rows(0).Item("pais") <> "" And tabla.Rows(0).Item("pais") <> "ESPAÑA" Then
                lbPoblacion.Text = lbPoblacion.Text & " " & tabla.Rows(0).Item("pais")
            End If
            ' Fills the receipt's place only if it is still empty, so a loaded localidad is kept.
            If txtLocalidad.Text = "" Then txtLocalidad.Text = tabla.Rows(0).Item("poblacion")
        Else
            ' The dialog's outcome is not read back; the labels stay as they were.
            If MsgBox("Cliente no encontrado, ¿Desea crearlo?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                frmEditarCliente.ShowDialog()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Leaving an empty CIF box does not clear the client labels.
    ''' </summary>
    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        If txtCif.Text <> "" Then
            cargarCliente()
        End If
    End Sub

    ''' <summary>
    ''' Opens the collection panel for a new collection; limpiarCobro empties lbidCobro, so
    ''' gravarCobro will insert.
    ''' </summary>
    Private Sub btnAñadirCobro_Click(sender As Object, e As EventArgs) Handles btnAñadirCobro.Click
        limpiarCobro()
        Me.btnAñadirCobro.Visible = False
        Me.btnModificarCobro.Visible = False
        Me.btnEliminarCobro.Visible = False
        Me.pnEditarCobro.Visible = True
        ' Moves the panel to the top and shrinks the list beneath it; gravarCobro and Cancel
        ' restore a Top of 39 and a Height of 256.
        Me.pnEditarCobro.Top = 0
        Me.lvCobros.Top = 56
        Me.lvCobros.Height = 239

        Me.txtFechaCobro.Text = Format(Date.Now, "dd/MM/yyyy")
        Me.txtFuenteCobro.Text = "CAJA"
        ' With an amount pending, the proposed collection is the full pending amount; otherwise
        ' the form proposes reversing everything collected so far.
        If txtImportePendiente.Text <> 0 Then
            Me.txtImporteCobro.Text = FormatNumber(txtImportePendiente.Text)
            ' For any method other than EFECTIVO, the source defaults to the company's default
            ' bank account; if that lookup fails, the empty Catch leaves "CAJA".
            If txtFormaPago.Text <> "EFECTIVO" Then
                Try
                    Dim cuentaDefecto = consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & frmPrincipal.lbId.Text & " AND pordefecto=true", bdComunServer).Rows(0)
                    ' Right(..., 10) matches the list entry from cargarFuentesCobro only when
                    ' cuentabanco is 24 characters long.
                    txtFuenteCobro.Text = consultar("SELECT * FROM bancos WHERE codigo='" & Replace(Mid(cuentaDefecto.Item("cuentabanco"), 5, 4), "'", "''") & "'", bdComunServer).Rows(0).Item("banco") & " - " & Strings.Right(cuentaDefecto.Item("cuentabanco"), 10)
                Catch ex As Exception

                End Try
            End If
        Else
            ' With no prior rows, reading the last item throws, and the empty Catch leaves CAJA
            ' and an empty amount.
            Try
                txtFuenteCobro.Text = lvCobros.Items(lvCobros.Items.Count - 1).SubItems(1).Text
                ' Example: a total collected of 150 proposes -150, taking the source from the most
                ' recent row.
                txtImporteCobro.Text = FormatNumber("-" & txtTotalCobrado.Text)
            Catch ex As Exception

            End Try
        End If


        txtImporteCobro.Focus()

    End Sub

    Private Sub btnModificarCobro_Click(sender As Object, e As EventArgs) Handles btnModificarCobro.Click
        modificarCobro()

    End Sub
    ''' <summary>
    ''' Loads the collection whose id lbidCobro holds into the panel; lbidCobro stays set, so
    ''' gravarCobro will update rather than insert.
    ''' </summary>
    Sub modificarCobro()
        If lbidCobro.Text <> "" Then
            Me.btnAñadirCobro.Visible = False
            Me.btnModificarCobro.Visible = False
            Me.btnEliminarCobro.Visible = False
            Me.pnEditarCobro.Visible = True
            Me.pnEditarCobro.Top = 0
            Me.lvCobros.Top = 56
            Me.lvCobros.Height = 239

            ' Always reads ing_reciboscobros, even when the list was filled from accounting
            ' entries.
            Dim tablaCobros = consultar("SELECT * FROM ing_reciboscobros WHERE id=" & lbidCobro.Text, bdEmpresaServer)
            Dim cobro = tablaCobros.Rows(0)
            txtFechaCobro.Text = cobro.Item("fecha")
            txtImporteCobro.Text = FormatNumber(cobro.Item("importe"))
            txtFuenteCobro.Text = cobro.Item("fuente")
            txtImporteCobro.Focus()

        Else
            MsgBox("Seleccione un cobro para modificar", MsgBoxStyle.Information, "Aviso")
        End If
    End Sub

    Private Sub btnAceptarCobro_Click(sender As Object, e As EventArgs) Handles btnAceptarCobro.Click
        gravarCobro()
    End Sub
    ''' <summary>
    ''' Validates that the date and amount are present, closes the panel, saves the collection, then
    ''' reloads the list, which also rewrites the receipt status.
    ''' </summary>
    Sub gravarCobro()
        If Me.txtFechaCobro.Text = "" Then
            MsgBox("Debe poner la fecha de cobro", MsgBoxStyle.Information, "Aviso")
            txtFechaCobro.Focus()
            Return
        End If
        If Me.txtImporteCobro.Text = "" Then
            MsgBox("Debe poner el importe cobrado", MsgBoxStyle.Information, "Aviso")
            txtImporteCobro.Focus()
            Return
        End If
        ' The panel is closed before the write, so a failing execSql still leaves the normal
        ' layout.
        Me.btnAñadirCobro.Visible = True
        Me.btnModificarCobro.Visible = True
        Me.btnEliminarCobro.Visible = True
        Me.pnEditarCobro.Visible = False
        Me.lvCobros.Top = 39
        Me.lvCobros.Height = 256
        ' An empty lbidCobro means a new collection; the date and amount are converted with
        ' formatoFechaDb and formatoDecimalDb.
        If lbidCobro.Text = "" Then
            execSql("INSERT INTO ing_reciboscobros (idrecibo, fecha, importe, fuente) VALUES(" & lbidRecibo.Text & ", '" & formatoFechaDb(txtFechaCobro.Text) & "', '" & formatoDecimalDb(txtImporteCobro.Text) & "', '" & Replace(txtFuenteCobro.Text, "'", "''") & "') ", bdEmpresaServer)
            ' Reads back the highest id for this receipt and stores it, so pressing accept again
            ' updates that row instead of inserting a duplicate.
            lbidCobro.Text = consultar("SELECT Max(ing_reciboscobros.id) AS MaxDeid FROM ing_reciboscobros WHERE idrecibo=" & lbidRecibo.Text, bdEmpresaServer).Rows(0).Item("MaxDeid")
        Else
            execSql("UPDATE ing_reciboscobros SET fecha='" & formatoFechaDb(txtFechaCobro.Text) & "', importe='" & formatoDecimalDb(txtImporteCobro.Text) & "', fuente='" & Replace(txtFuenteCobro.Text, "'", "''") & "' WHERE id=" & lbidCobro.Text, bdEmpresaServer)

        End If

        ' With accounting sync on, every save also calls notificarDespacho.
        If RWEMPRESA("sincronizarRecibosContabilidad") Then
            notificarDespacho("Cobros de recibos")
        End If

        ' The reload recomputes the totals and writes situacion and fechacobro on the receipt.
        cargarCobros()
    End Sub

    Private Sub btnCancelarCobro_Click(sender As Object, e As EventArgs) Handles btnCancelarCobro.Click
        Me.btnAñadirCobro.Visible = True
        Me.btnModificarCobro.Visible = True
        Me.btnEliminarCobro.Visible = True
        Me.pnEditarCobro.Visible = False
        Me.lvCobros.Top = 39
        Me.lvCobros.Height = 256
    End Sub

    ''' <summary>
    ''' Records the clicked row's id as the current collection; rows tied to a remesa (column 4 not
    ''' empty) cannot be modified or deleted.
    ''' </summary>
    Private Sub lvCobros_Click(sender As Object, e As EventArgs) Handles lvCobros.Click
        Dim index As Integer = Me.lvCobros.SelectedIndices(0)
        Me.lbidCobro.Text = Me.lvCobros.Items(index).Text

        If Me.lvCobros.Items(index).SubItems(4).Text <> "" Then
            btnModificarCobro.Enabled = False
            btnEliminarCobro.Enabled = False
        Else
            btnModificarCobro.Enabled = True
            btnEliminarCobro.Enabled = True

        End If
    End Sub

    Private Sub btnEliminarCobro_Click(sender As Object, e As EventArgs) Handles btnEliminarCobro.Click


        ' lbidCobro is set only by clicking a row or by a save, so with nothing selected the user
        ' is asked to choose first.
        If Me.lbidCobro.Text <> "" Then
            If MsgBox("¿Seguro que desea eliminar el cobro seleccionado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Aviso") = MsgBoxResult.Yes Then
                execSql("DELETE FROM ing_reciboscobros WHERE id=" & lbidCobro.Text, bdEmpresaServer)

                limpiarCobro()
                cargarCobros()
            End If
        Else
            MsgBox("Seleccione el cobro que desea eliminar", MsgBoxStyle.Information, "Aviso")

        End If


    End Sub

    ''' <summary>
    ''' Clearing lbidCobro is what makes the next gravarCobro insert.
    ''' </summary>
    Sub limpiarCobro()
        lbidCobro.Text = ""
        txtFechaCobro.Text = ""
        txtImporteCobro.Text = ""
    End Sub

    ''' <summary>
    ''' Enter saves; a typed "." is swallowed and replaced by a sent ",". Any other key outside
    ''' digits, ".", ",", "-" and Backspace becomes Chr(0).
    ''' </summary>
    Private Sub txtImporteCobro_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtImporteCobro.KeyPress
        If e.KeyChar = ChrW(13) Then

            Me.gravarCobro()
            e.Handled = True

        End If

        ' The dot is not nulled by the filter below because it is in the allowed set, but Handled
        ' already stops it.
        If e.KeyChar = "." Then

            e.Handled = True
            SendKeys.Send(",")

        End If
        If InStr(1, "0123456789.,-" & ControlChars.Back, e.KeyChar) = 0 Then
            ' Retorna el valor 0 (falso) CHR(8) = retroceso
            e.KeyChar = Chr(0)
        End If

    End Sub

    ''' <summary>
    ''' Opens the editor only for rows without a remesa, the same rule lvCobros_Click applies to the
    ''' buttons.
    ''' </summary>
    Private Sub lvCobros_DoubleClick(sender As Object, e As EventArgs) Handles lvCobros.DoubleClick
        Dim index As Integer = Me.lvCobros.SelectedIndices(0)
        If Me.lvCobros.Items(index).SubItems(4).Text = "" Then
            modificarCobro()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same filter as txtImporteCobro; Enter saves a collection only while the collection
    ''' panel is open.
    ''' </summary>
    Private Sub txtImporte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtImporte.KeyPress
        If e.KeyChar = ChrW(13) AndAlso pnEditarCobro.Visible Then
            gravarCobro()
            e.Handled = True
        End If

        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & ControlChars.Back, e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If

    End Sub

    ''' <summary>
    ''' Wired to btnBuscarCliente despite the method's name.
    ''' </summary>
    Private Sub btnCambiarEmpresa_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        buscarListaClientes()
    End Sub

    ''' <summary>
    ''' Opens the client list with its destination set to "editarrecibo", then reloads the client
    ''' from whatever txtCif holds once the modal dialog closes.
    ''' </summary>
    Sub buscarListaClientes()
        With frmListadoClientes
            .lbDestino.Text = "editarrecibo"
            .ShowDialog()
            cargarCliente()
        End With
    End Sub

    ''' <summary>
    ''' Switches to dd/MM/yyyy for editing; a text that CDate cannot parse throws here.
    ''' </summary>
    Private Sub txtFechaEspedicion_GotFocus(sender As Object, e As EventArgs) Handles txtFechaEspedicion.GotFocus
        With txtFechaEspedicion
            If .Text <> "" Then
                .Text = Format(CDate(.Text), "dd/MM/yyyy")
            End If

        End With
    End Sub

    Private Sub txtFechaEspedicion_LostFocus(sender As Object, e As EventArgs) Handles txtFechaEspedicion.LostFocus
        ' Passes the typed text and the current year through formatoCortoFecha, then shows the
        ' long form again.
        txtFechaEspedicion.Text = formatoCortoFecha(txtFechaEspedicion.Text, Date.Now.Year)
        With txtFechaEspedicion
            If .Text <> "" Then
                .Text = Format(CDate(.Text), "dddd, d 'de' MMMM 'de' yyyy")
            End If
        End With
    End Sub

    Private Sub txtFechaEspedicion_TextChanged(sender As Object, e As EventArgs) Handles txtFechaEspedicion.TextChanged
    End Sub

    ''' <summary>
    ''' Same edit-format switch as the issue date.
    ''' </summary>
    Private Sub txtVencimiento_GotFocus(sender As Object, e As EventArgs) Handles txtVencimiento.GotFocus
        With txtVencimiento
            If .Text <> "" Then
                .Text = Format(CDate(.Text), "dd/MM/yyyy")
            End If

        End With
    End Sub

    ''' <summary>
    ''' Same normalise-then-lengthen cycle as txtFechaEspedicion_LostFocus.
    ''' </summary>
    Private Sub txtVencimiento_LostFocus(sender As Object, e As EventArgs) Handles txtVencimiento.LostFocus
        txtVencimiento.Text = formatoCortoFecha(txtVencimiento.Text, Date.Now.Year)
        With txtVencimiento
            If .Text <> "" Then
                .Text = Format(CDate(.Text), "dddd, d 'de' MMMM 'de' yyyy")
            End If

        End With
    End Sub

    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImprimir.Click


    End Sub

    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click

    End Sub

    ''' <summary>
    ''' Accepts only digits, "/" and Backspace; a typed "-" is replaced by a sent "/".
    ''' </summary>
    Private Sub txtFechaCobro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFechaCobro.KeyPress
        If e.KeyChar = "-" Then

            e.Handled = True
            SendKeys.Send("/")

        End If
        If InStr(1, "0123456789/" & ControlChars.Back, e.KeyChar) = 0 Then
            ' Retorna el valor 0 (falso) CHR(8) = retroceso
            e.KeyChar = Chr(0)
        End If

    End Sub

    ''' <summary>
    ''' Normalised with the current year, as the other date boxes are.
    ''' </summary>
    Private Sub txtFechaCobro_LostFocus(sender As Object, e As EventArgs) Handles txtFechaCobro.LostFocus
        Me.txtFechaCobro.Text = formatoCortoFecha(txtFechaCobro.Text, Date.Now.Year)
    End Sub

    ''' <summary>
    ''' Unlocks the six account boxes and sets the flag so that closing saves the edited account.
    ''' </summary>
    Private Sub btnCambiarCuenta_Click(sender As Object, e As EventArgs) Handles btnCambiarCuenta.Click
        txtCcc1.BorderStyle = BorderStyle.Fixed3D
        txtCcc1.ReadOnly = False
        txtCcc2.BorderStyle = BorderStyle.Fixed3D
        txtCcc2.ReadOnly = False
        txtCcc3.BorderStyle = BorderStyle.Fixed3D
        txtCcc3.ReadOnly = False
        txtCcc4.BorderStyle = BorderStyle.Fixed3D
        txtCcc4.ReadOnly = False
        txtCcc5.BorderStyle = BorderStyle.Fixed3D
        txtCcc5.ReadOnly = False
        txtCcc6.BorderStyle = BorderStyle.Fixed3D
        txtCcc6.ReadOnly = False
        Me.btnCambiarCuenta.Visible = False
        actualizarRecibo = True
    End Sub

    ''' <summary>
    ''' Leaving any of boxes 2 to 6 recomputes txtCcc1 with ibanCcc from its current text and the
    ''' other 20 characters. Box 1 is not in this list, so editing it directly triggers no
    ''' recompute.
    ''' </summary>
    Private Sub txtCcc_LostFocus(sender As Object, e As EventArgs) Handles txtCcc2.LostFocus, txtCcc3.LostFocus, txtCcc4.LostFocus, txtCcc5.LostFocus, txtCcc6.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    ''' <summary>
    ''' Moves focus to the next box once the current one reaches its MaxLength; txtCcc6 has no next
    ''' box and stays focused.
    ''' </summary>
    Private Sub txtCcc_TextChanged(sender As Object, e As EventArgs) Handles txtCcc1.TextChanged, txtCcc2.TextChanged, txtCcc3.TextChanged, txtCcc4.TextChanged, txtCcc5.TextChanged, txtCcc6.TextChanged
        Dim ControlActivo As TextBox = sender
        If ControlActivo.Text.Length = ControlActivo.MaxLength Then
            Select Case ControlActivo.Name
                Case "txtCcc1"
                    Me.txtCcc2.Focus()
                Case "txtCcc2"
                    Me.txtCcc3.Focus()
                Case "txtCcc3"
                    Me.txtCcc4.Focus()
                Case "txtCcc4"
                    Me.txtCcc5.Focus()
                Case "txtCcc5"
                    Me.txtCcc6.Focus()
                Case "txtCcc6"

            End Select
        End If
    End Sub

    ''' <summary>
    ''' The Focused check limits this to changes the user makes, so values assigned while the combo
    ''' lacks focus, as in cargarRecibo, neither reload the account nor mark the receipt for saving.
    ''' </summary>
    Private Sub txtFormaPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtFormaPago.SelectedIndexChanged
        If txtFormaPago.Focused Then
            If txtFormaPago.Text = "DOMICILIACION" Then
                Me.pnCuenta.Visible = True

                ' Copies the client's stored iban into the six boxes using the same 4-character
                ' split as cargarRecibo; it needs lbIdCliente to have been set by cargarCliente.
                Dim cliente = consultar("SELECT iban FROM ing_clientes WHERE id=" & lbIdCliente.Text, bdEmpresaServer).Rows(0)

                txtCcc1.Text = Mid(cliente.Item("iban"), 1, 4)
                txtCcc2.Text = Mid(cliente.Item("iban"), 5, 4)
                txtCcc3.Text = Mid(cliente.Item("iban"), 9, 4)
                txtCcc4.Text = Mid(cliente.Item("iban"), 13, 4)
                txtCcc5.Text = Mid(cliente.Item("iban"), 17, 4)
                txtCcc6.Text = Mid(cliente.Item("iban"), 21, 4)
            Else
                Me.pnCuenta.Visible = False
            End If
            ' Set for every user change of method, so closing writes the method and whatever the
            ' account boxes hold.
            actualizarRecibo = True
        End If
    End Sub

End Class
