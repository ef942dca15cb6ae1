' Edits one proforma. The numeric boxes of the line being entered recompute its subtotal and total
' on every keystroke, and Enter in any of them passes the line to gravarPartida. The header is
' written to ing_proformas by gravarProforma and read back by cargarProforma. lbidProforma ties
' these together: empty means no row exists yet, and once set it drives the saves, printing and
' renumbering of lines. Closing or printing saves the header only while chBloqueo is unchecked and
' a total is shown. The six account boxes share the rewriting of txtCcc1 through ibanCcc and a
' focus jump after four characters.
Imports System.Threading.Thread
Imports MySqlX.XDevAPI.Relational
Imports System.Security.Cryptography
Imports MySql.Data.MySqlClient
Imports Newtonsoft.Json
Imports System.Data.OleDb
Imports OfficeOpenXml

Partial Public Class frmEditarProforma
    Inherits System.Windows.Forms.Form

    Private Sub txtCantidadPartida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCantidadPartida.KeyPress
        ' Enter saves the line and is marked handled so the key goes no further into the box.
        If e.KeyChar = ChrW(Keys.Enter) Then
            gravarPartida()
            e.Handled = True
        End If
        ' A typed point is swallowed and SendKeys injects a comma instead. The comma arrives as a
        ' new KeyPress and passes the filter below, so the box only ever holds commas as
        ' separators.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' Any character outside digits, point, comma, minus and backspace (ChrW(8)) is suppressed
        ' by overwriting KeyChar. Enter is not in that list, so after saving it is also cleared
        ' here.
        If (InStr(1, "0123456789.,-" & ChrW(8), e.KeyChar) = 0) Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtCantidadPartida_TextChanged(sender As Object, e As EventArgs) Handles txtCantidadPartida.TextChanged
        ' Every edit recomputes the line, including the comma injected by SendKeys.
        calcularPartida()

    End Sub


    ''' <summary>
    ''' Recalculates the line's subtotal and total after discount. An empty quantity or price counts
    ''' as 0. If either, or the discount, can't be converted, it exits and leaves both result boxes as
    ''' they were.
    ''' Example: 3 × 12,50 = 37,50 subtotal, and a 10 discount gives 37,50 − 3,75 = 33,75.
    ''' </summary>
    Sub calcularPartida()
        Dim cantidad As Double
        Dim precio As Double
        Dim dto As Double
        ' This runs on every keystroke, so intermediate texts such as a lone "-" or "1,2," fail
        ' the implicit String-to-Double conversion. The catch then keeps the last valid results on
        ' screen until the text converts again.
        Try
            'calculamos el total de la linea
            If txtCantidadPartida.Text <> "" Then cantidad = txtCantidadPartida.Text
            If txtPrecioPartida.Text <> "" Then precio = txtPrecioPartida.Text
            If txtDtoPartida.Text <> "" Then dto = txtDtoPartida.Text
        Catch ex As Exception
            Exit Sub
        End Try
        'Calculamos el Subtotal
        Dim SubTotal As Double = cantidad * precio
        'Calculamos el total
        'Calculamos el descuento
        Dim total As Double = SubTotal - (SubTotal * dto / 100)
        ' A zero result blanks its box instead of showing 0. For example, 2 × 5 with a discount of
        ' 100 shows a subtotal of 10,00 and an empty total.
        If SubTotal <> 0 Then
            txtSubTotalPartida.Text = FormatNumber(SubTotal,,,,)
        Else
            txtSubTotalPartida.Text = ""
        End If
        'Enviamos el total de la linea a la caja de texto
        If total <> 0 Then
            txtTotalPartida.Text = FormatNumber(total,,,,)
        Else
            txtTotalPartida.Text = ""
        End If

    End Sub

    Private Sub txtPrecioPartida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrecioPartida.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            gravarPartida()
            e.Handled = True
        End If
        ' The plus key replaces the price with what cambiarPrecioSinIva returns for the current
        ' price, VAT and retention boxes, passing 0 for any empty box. The new text then fires
        ' TextChanged, and calcularPartida recomputes the line.
        If e.KeyChar = "+" Then
            e.Handled = True
            Dim precio As Double = 0
            If txtPrecioPartida.Text <> "" Then precio = txtPrecioPartida.Text
            Dim iva As Double = 0
            If txtIvaPartida.Text <> "" Then iva = txtIvaPartida.Text
            Dim ret As Double = 0
            If txtRetPartida.Text <> "" Then ret = txtRetPartida.Text
            txtPrecioPartida.Text = FormatNumber(modFunciones_comunes.cambiarPrecioSinIva(precio, iva, ret),,,,)
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If (InStr(1, "0123456789.,-" & ChrW(8), e.KeyChar) = 0) Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtPrecioPartida_TextChanged(sender As Object, e As EventArgs) Handles txtPrecioPartida.TextChanged
        calcularPartida()

    End Sub

    ''' <summary>
    ''' Same key rules as the quantity box: Enter saves, a point becomes a comma, and other
    ''' characters are suppressed.
    ''' </summary>
    Private Sub txtDtoPartida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDtoPartida.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            gravarPartida()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If (InStr(1, "0123456789.,-" & ChrW(8), e.KeyChar) = 0) Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtDtoPartida_TextChanged(sender As Object, e As EventArgs) Handles txtDtoPartida.TextChanged
        calcularPartida()

    End Sub

    ''' <summary>
    ''' An empty lbidProforma means no row exists yet, so it INSERTs; otherwise it UPDATEs the row
    ''' with that id. Both paths reset contabilizado to 0 and stamp sincronizado with the current
    ''' time. The date is txtFecha ("dd/MM") joined to lbejercicio ("/yyyy") before formatoFechaDb.
    ''' </summary>
    Sub gravarProforma()
        If lbidProforma.Text = "" Then
            ' Text values go through MySqlHelper.EscapeString inside quotes. Numeric and boolean
            ' values are concatenated unquoted; a Boolean becomes True or False, which MySQL reads
            ' as its boolean literals. The iban column is the six account boxes joined in order.
            execSql("INSERT INTO ing_proformas(" & "fecha, numero, serie, idcliente, cif, cliente, obra, " & "formapago, numpagos, pago1, pago2, pago3, pago4, " & "iban, imprimircuentaempresa, " & "contabilizado, idExencionIva, exencionIva, idactividad, idusuario, sincronizado" & ")VALUES (" & "'" & formatoFechaDb(txtFecha.Text & lbejercicio.Text) & "', " & "'" & MySqlHelper.EscapeString(txtNumero.Text) & "', " & "'" & MySqlHelper.EscapeString(txtSerie.Text) & "', " & "'" & MySqlHelper.EscapeString(lbidcliente.Text) & "', " & "'" & MySqlHelper.EscapeString(txtCif.Text) & "', " & "'" & MySqlHelper.EscapeString(txtNombreCliente.Text) & "', " & "'" & MySqlHelper.EscapeString(txtObra.Text) & "', " & "'" & MySqlHelper.EscapeString(txtFormaPago.Text) & "', " & txtPlazos.Value & ", " & "'" & MySqlHelper.EscapeString(txtPlazo1.Text) & "', " & "'" & MySqlHelper.EscapeString(txtPlazo2.Text) & "', " & "'" & MySqlHelper.EscapeString(txtPlazo3.Text) & "', " & "'" & MySqlHelper.EscapeString(txtPlazo4.Text) & "', " & _
                                        "'" & MySqlHelper.EscapeString(txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text) & "', " & chImprIbam.Checked & ", " & "0, " & lbIdMencion.Text & ", '" & MySqlHelper.EscapeString(lbMencion.Text) & "', " & txtActividad.SelectedValue & ", " & RWUSUARIOACTIVO("id") & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)
            'almacena el Id de la proforma que s ha creado
            lbidProforma.Text = consultar("SELECT Max(ing_proformas.id) AS MaxDeid FROM ing_proformas WHERE idusuario=" & RWUSUARIOACTIVO("id") & "", bdEmpresaServer).Rows(0).Item("MaxDeid")
            ' This UPDATE has no WHERE clause, so it sets ejec to 0 on every row of ing_proformas.
            execSql("UPDATE ing_proformas SET ejec=0", bdEmpresaServer)
        Else
            execSql("UPDATE ing_proformas SET " & _
                                        "fecha='" & formatoFechaDb(txtFecha.Text & lbejercicio.Text) & "', " & _
                                        "numero= '" & MySqlHelper.EscapeString(txtNumero.Text) & "', " & _
                                        "serie= '" & MySqlHelper.EscapeString(txtSerie.Text) & "', " & _
                                        "idcliente='" & MySqlHelper.EscapeString(lbidcliente.Text) & "', " & _
                                        "cif= '" & MySqlHelper.EscapeString(txtCif.Text) & "', " & _
                                        "cliente= '" & MySqlHelper.EscapeString(txtNombreCliente.Text) & "', " & _
                                        "obra='" & MySqlHelper.EscapeString(txtObra.Text) & "', " & _
                                        "formapago='" & MySqlHelper.EscapeString(txtFormaPago.Text) & "', " & _
                                        "numpagos=" & txtPlazos.Value & ", " & _
                                        "pago1= '" & MySqlHelper.EscapeString(txtPlazo1.Text) & "', " & _
                                        "pago2= '" & MySqlHelper.EscapeString(txtPlazo2.Text) & "', " & _
                                        "pago3= '" & MySqlHelper.EscapeString(txtPlazo3.Text) & "', " & _
                                        "pago4= '" & MySqlHelper.EscapeString(txtPlazo4.Text) & "', " & _
                                        "iban= '" & MySqlHelper.EscapeString(txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text) & "',  " & _
                                        "imprimircuentaempresa=" & chImprIbam.Checked & ", " & _
                                        "contabilizado=0, " & _
                                        "idExencionIva=" & lbIdMencion.Text & ", " & _
                                        "exencionIva='" & MySqlHelper.EscapeString(lbMencion.Text) & "', " & _
                                        "idactividad=" & txtActividad.SelectedValue & ",  " & _
                                        "sincronizado='" & formatoFechaHoraDb(Date.Now) & "' " & _
                                        "WHERE id=" & lbidProforma.Text & "", bdEmpresaServer)
        End If

        ' The specifications text belongs to the company row in the common database, keyed by
        ' frmPrincipal.lbId, not to the proforma. frmEditarProforma_Load reads it back from the
        ' same column.
        execSql("UPDATE empresas SET escificacionFactura='" & MySqlHelper.EscapeString(txtEspecificaciones.Text) & "' WHERE id=" & frmPrincipal.lbId.Text & "", bdComunServer)

    End Sub

    ''' <summary>
    ''' Saving happens only when the form is unlocked and a total is shown. Each line's orden is
    ''' then rewritten from its position in lvListado. For example, items with ids 7, 3, 9 get orden
    ''' 1, 2, 3.
    ''' </summary>
    Private Sub frmEditarProforma_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'ordenamos las partidas
        If chBloqueo.Checked = False And txtTotalProforma.Text <> "" Then
            gravarProforma()
            Dim registros = lvListado.Items.Count
            If registros > 0 Then
                frmProgreso.Show()
                ' The progress maximum equals the item count, so progreso reaches it exactly on
                ' the last item.
                frmProgreso.pbProceso.Maximum = registros
                Dim regprogreso As Integer = 0
                Dim contOrden As Integer = 1
                For i As Integer = 0 To registros - 1
                    'recorremos el listview
                    execSql("UPDATE ing_proformapartidas SET orden=" & contOrden & " WHERE id=" & lvListado.Items.Item(i).Text & "", bdEmpresaServer)
                    contOrden = contOrden + 1
                    regprogreso = regprogreso + 1
                    frmProgreso.progreso(regprogreso)
                Next
                frmProgreso.Close()
            End If
        End If
        ' Dispose runs on both branches, so a locked proforma or one with no total closes without
        ' saving.
        Me.Dispose()
    End Sub

    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        ' The item text is the line's id; the DELETE and the orden UPDATE both use it as
        ' ing_proformapartidas.id.
        lbidpartida.Text = lvListado.SelectedItems(0).Text
    End Sub

    Private Sub btnEliminarPartida_Click(sender As Object, e As EventArgs) Handles btnEliminarPartida.Click
        ' The index stays 0 if the user answers No, and the list is still reloaded below with that
        ' value.
        Dim indiceElimidado As Integer = 0
        'Pediremos confirmacion
        If lbidpartida.Text = "" Then
            MsgBox("Seleccione la partida que desea eliminar", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        Else
            Select Case MsgBox("Seguro que desea eliminar la partida seleccionada", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Pregunta")
                Case MsgBoxResult.Yes
                    'recupermas el numero de partida para que eliminidem el siguiente
                    indiceElimidado = lvListado.SelectedIndices(0)
                    execSql("DELETE FROM ing_proformapartidas WHERE id=" & lbidpartida.Text & "", bdEmpresaServer)
            End Select
        End If

        cargarListaPartidas(indiceElimidado)

        ' Clearing the id means the next deletion needs a fresh click on a line.
        lbidpartida.Text = ""
    End Sub

    ''' <summary>
    ''' Stores ordenPartidas in the form-level orden first, then reads the row whose id is in
    ''' lbidProforma, so that label must be set before the call. cargarCliente runs only after
    ''' txtCif is filled.
    ''' </summary>
    Sub cargarProforma(ordenPartidas As String)
        orden = ordenPartidas
        Dim proformaDb As DataRow = consultar("SELECT * FROM ing_proformas WHERE Id=" & lbidProforma.Text & "", bdEmpresaServer).Rows(0)
        txtActividad.SelectedValue = proformaDb.Item("idactividad")
        ' The stored date is split into "dd/MM" and "/yyyy", the reverse of the concatenation
        ' gravarProforma uses when saving.
        txtFecha.Text = Format(CDate(proformaDb.Item("fecha")), "dd/MM")
        lbejercicio.Text = "/" & Format(CDate(proformaDb.Item("fecha")), "yyyy")
        txtNumero.Text = proformaDb.Item("numero")

        ' A failing assignment, for example a DBNull serie, is ignored and leaves the current
        ' serie selection.
        Try
            txtSerie.Text = proformaDb.Item("serie")
        Catch ex As Exception

        End Try


        txtCif.Text = proformaDb.Item("cIf")

        cargarCliente()

        ' Only obra and exencionIva are null-checked; every other column is assigned directly.
        If Not IsDBNull(proformaDb.Item("obra")) Then
            txtObra.Text = proformaDb.Item("obra")
        End If

        txtFormaPago.Text = proformaDb.Item("formapago")
        txtPlazos.Value = proformaDb.Item("numpagos")
        txtPlazo1.Text = proformaDb.Item("pago1")
        txtPlazo2.Text = proformaDb.Item("pago2")
        txtPlazo3.Text = proformaDb.Item("pago3")
        txtPlazo4.Text = proformaDb.Item("pago4")

        ' The iban is cut into six 4-character pieces starting at positions 1, 5, 9, 13, 17 and
        ' 21, mirroring the concatenation used when saving. A 24-character value fills all six
        ' boxes; a shorter one leaves the last boxes short or empty.
        txtCcc1.Text = Mid(proformaDb.Item("iban"), 1, 4)
        txtCcc2.Text = Mid(proformaDb.Item("iban"), 5, 4)
        txtCcc3.Text = Mid(proformaDb.Item("iban"), 9, 4)
        txtCcc4.Text = Mid(proformaDb.Item("iban"), 13, 4)
        txtCcc5.Text = Mid(proformaDb.Item("iban"), 17, 4)
        txtCcc6.Text = Mid(proformaDb.Item("iban"), 21, 4)

        chImprIbam.Checked = proformaDb.Item("imprimircuentaempresa")
        lbIdMencion.Text = proformaDb.Item("idExencionIva")

        If Not IsDBNull(proformaDb.Item("exencionIva")) Then
            lbMencion.Text = proformaDb.Item("exencionIva")
        End If

        ' Passes the current item count minus one, which is −1 when the list is still empty.
        cargarListaPartidas(lvListado.Items.Count - 1)

        '06/10/2023
        cargarIvasRetenciones()

        'Agrego vencimientos
        cargarVencimientos()

    End Sub

    ''' <summary>
    ''' Leaving any of boxes 2 to 6 rewrites txtCcc1 through ibanCcc, using its current text and the
    ''' other twenty characters; leaving txtCcc1 itself does not.
    ''' </summary>
    Private Sub txtCcc2_LostFocus(sender As Object, e As EventArgs) Handles txtCcc2.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, (txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text))
    End Sub

    Private Sub txtCcc3_LostFocus(sender As Object, e As EventArgs) Handles txtCcc3.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, (txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text))
    End Sub

    Private Sub txtCcc4_LostFocus(sender As Object, e As EventArgs) Handles txtCcc4.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, (txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text))

    End Sub

    Private Sub txtCcc5_LostFocus(sender As Object, e As EventArgs) Handles txtCcc5.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, (txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text))

    End Sub

    Private Sub txtCcc6_LostFocus(sender As Object, e As EventArgs) Handles txtCcc6.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, (txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text))

    End Sub

    Private Sub frmEditarProforma_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ObraActiva As DataTable = consultar("Select * FROM empresas WHERE id= " & frmPrincipal.lbId.Text & "", bdComunServer)

        ' A null column leaves the specifications box as designed.
        If Not IsDBNull(ObraActiva.Rows(0)("escificacionfactura")) Then
            txtEspecificaciones.Text = ObraActiva.Rows(0)("escificacionfactura")
        End If

        cargarSeries()

    End Sub
    ''' <summary>
    ''' ValueMember and DisplayMember are set after DataSource, and SelectedValue last, so the given
    ''' value is matched against the "id" column.
    ''' </summary>
    Friend Sub cargarActividades(ByVal actividad As Integer)
        Dim actividades As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = actividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        'Marcamos una actividad seleccionada.
        txtActividad.SelectedValue = actividad
    End Sub


    '05/10/2023
    Private Sub txtSerie_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtSerie.SelectedIndexChanged
        ' The Focused check limits numeroProforma to changes the user makes, not ones made from
        ' code.
        If txtSerie.Focused Then
            numeroProforma()
        End If
    End Sub


    'Agrego lo de cambiar formulario desde aqui 30/05/2023
    Private Sub chBloqueoProforma_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        ' Locking disables the four group boxes. The checkbox is visible only while checked, so
        ' once unlocked it hides itself and cannot be rechecked from here.
        Select Case chBloqueo.Checked
            Case True

                gb1.Enabled = False
                gb2.Enabled = False
                gb3.Enabled = False
                gb4.Enabled = False
                chBloqueo.Visible = True
            Case Else
                gb1.Enabled = True
                gb2.Enabled = True
                gb3.Enabled = True
                gb4.Enabled = True
                chBloqueo.Visible = False

        End Select
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarPartida()
    End Sub

    ''' <summary>
    ''' Same key rules as the other numeric boxes, applied to the typed text of this list control.
    ''' </summary>
    Private Sub txtRetPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRetPartida.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            gravarPartida()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If (InStr(1, "0123456789.,-" & ChrW(8), e.KeyChar) = 0) Then
            e.KeyChar = ""
        End If
    End Sub
    ''' <summary>
    ''' Enter saves from the computed total box too; this box has no character filter.
    ''' </summary>
    Private Sub txtTotalPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTotalPartida.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            gravarPartida()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter saves from the computed subtotal box as well, with no character filter.
    ''' </summary>
    Private Sub txtSubTotalPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSubTotalPartida.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            gravarPartida()
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' KeyUp fires after the character is in the box, so the length counts it. The fourth character
    ''' moves focus to the next box, and the sixth box moves on to btnAñadirPartida.
    ''' </summary>
    Private Sub txtCcc1_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc1.KeyUp
        If Len(txtCcc1.Text) = 4 Then
            txtCcc2.Focus()
        End If
    End Sub

    Private Sub txtCcc2_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc2.KeyUp
        If Len(txtCcc2.Text) = 4 Then
            txtCcc3.Focus()
        End If
    End Sub

    Private Sub txtCcc3_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc3.KeyUp
        If Len(txtCcc3.Text) = 4 Then
            txtCcc4.Focus()
        End If
    End Sub

    Private Sub txtCcc4_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc4.KeyUp
        If Len(txtCcc4.Text) = 4 Then
            txtCcc5.Focus()
        End If
    End Sub

    Private Sub txtCcc5_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc5.KeyUp
        If Len(txtCcc5.Text) = 4 Then
            txtCcc6.Focus()
        End If
    End Sub

    Private Sub txtCcc6_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc6.KeyUp
        If Len(txtCcc6.Text) = 4 Then
            btnAñadirPartida.Focus()
        End If
    End Sub


    Private Sub lbtipoIvaPartida_Click(sender As Object, e As EventArgs) Handles lbtipoIvaPartida.Click

    End Sub

    ''' <summary>
    ''' The date is normalised with formatoDDMM using the year without its slash. If
    ''' comprovarFechaImpuestos rejects it, the box is cleared and focus returns to it; otherwise
    ''' the VAT, retention and due-date data are reloaded.
    ''' </summary>
    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        txtFecha.Text = formatoDDMM(txtFecha.Text, lbejercicio.Text.Replace("/", ""))
        If Not comprovarFechaImpuestos(formatoFechaDb(txtFecha.Text & lbejercicio.Text)) Then
            txtFecha.Text = ""
            txtFecha.Focus()
        Else
            'Actualizo los ivas y retenciones posibles
            cargarIvasRetenciones()
            cargarVencimientos()
        End If
    End Sub

    'Agrego esta parte el 31/01/2023
    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImprimir.Click
        ' Printing saves first under the same condition as closing, so a new proforma with no
        ' total still has no id to print.
        If chBloqueo.Checked = False And txtTotalProforma.Text <> "" Then
            gravarProforma()
        End If
        imprimirProforma(lbidProforma.Text, 1)

    End Sub

    Private Sub txtRetPartida_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtRetPartida.SelectedIndexChanged
        ' The retention type depends on the selected retention and on the proforma's date, built
        ' as when saving.
        lbTipoRetencionPartida.Text = retencionTipo(txtRetPartida.Text, formatoFechaDb(txtFecha.Text & lbejercicio.Text))
    End Sub

    ''' <summary>
    ''' Every key released in a payment-term box recalculates the due dates.
    ''' </summary>
    Private Sub txtPlazo1_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPlazo1.KeyUp
        cargarVencimientos()
    End Sub
    Private Sub txtPlazo2_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPlazo2.KeyUp
        cargarVencimientos()
    End Sub
    Private Sub txtPlazo3_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPlazo3.KeyUp
        cargarVencimientos()
    End Sub
    Private Sub txtPlazo4_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPlazo4.KeyUp
        cargarVencimientos()
    End Sub


End Class
