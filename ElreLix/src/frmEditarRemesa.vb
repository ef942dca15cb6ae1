''' <summary>
''' Builds direct-debit remittances from pending receipts and shows existing ones. In new mode,
''' leaving the date field runs nuevaRemesa, which lists receipts due by that date and checks the
''' usable ones. sumaRemesa keeps txtTotalRemesa equal to the checked amounts.
''' btnAceptarPartida_Click stores a remittance header, records a collection for each checked
''' receipt and marks it Cobrado under the header id. It then passes the gathered rows to b2b or
''' basico, depending on txtEsquema. In view mode, verRemesa loads the remittance whose id is in
''' lbId. An empty lbId is what keeps check changes recalculating the total.
''' </summary>
Public Class frmEditarRemesa

    ''' <summary>
    ''' Reloads the candidate list for the date in txtFecha and always resets the scheme to CORE.
    ''' Nothing is reloaded unless the text parses as a date, so an invalid date keeps the previous
    ''' list.
    ''' </summary>
    Sub nuevaRemesa()
        txtEsquema.Text = "CORE"
        If IsDate(txtFecha.Text) Then


            ToolStrip1.Enabled = False
            ' Selects receipts still 'Pte de cobro', paid by DOMICILIACION and due on or before
            ' the chosen date, ordered by client name.
            Dim facturas As DataTable = consultar("SELECT ing_recibos.Id, ing_recibos.numero, ing_recibos.idcliente, ing_clientes.cif, ing_clientes.nombre, " & _
                                                  " ing_clientes.apellido1, ing_clientes.apellido2, ing_recibos.iban, ing_recibos.importe, ing_recibos.situacion, ing_recibos.formapago, ing_recibos.vencimiento " &
                                                  "FROM ing_clientes INNER JOIN ing_recibos ON ing_clientes.id = ing_recibos.idcliente WHERE (((ing_recibos.situacion)='Pte de cobro') And ((ing_recibos.formapago)='DOMICILIACION') And ((ing_recibos.vencimiento)<='" & formatoFechaDb(txtFecha.Text) & "')) ORDER BY ing_clientes.nombre", bdEmpresaServer)
            ' Items are later addressed as Items(i), right after each Add, so the list must start
            ' empty for index i to match row i.
            lvListado.Items.Clear()


            ' Column layout: 0 receipt id, 1 due date, 2 number, 3 client id, 4 CIF plus name, 5
            ' IBAN, 6 formatted amount. sumaRemesa reads column 6, and the accept button reads
            ' column 0.
            For i As Integer = 0 To facturas.Rows.Count - 1
                lvListado.Items.Add(facturas.Rows(i)("id"))
                lvListado.Items(i).SubItems.Add(facturas.Rows(i)("vencimiento"))
                lvListado.Items(i).SubItems.Add(facturas.Rows(i)("numero"))
                lvListado.Items(i).SubItems.Add(facturas.Rows(i)("idcliente"))
                lvListado.Items(i).SubItems.Add(facturas.Rows(i)("cif") & "  " & facturas.Rows(i)("nombre") & " " & facturas.Rows(i)("apellido1") & " " & facturas.Rows(i)("apellido2"))
                lvListado.Items(i).SubItems.Add(facturas.Rows(i)("iban"))
                lvListado.Items(i).SubItems.Add(FormatNumber(facturas.Rows(i)("importe")))

                'Mirar si los recibos tienen el iban
                If facturas.Rows(i)("iban") = "" Then
                    lvListado.Items(i).BackColor = Color.Red
                Else
                    ' Each check change here raises ItemChecked, which recalculates the total
                    ' while lbId is empty.
                    lvListado.Items(i).Checked = chTodos.Checked
                End If
            Next

            ' Recalculates once more so the total is also right when no item changed its check
            ' state, e.g. an empty result gives 0.
            sumaRemesa()

            txtRutaFichero.Text = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)

            ' Slashes are removed from the date, then an underscore and characters 5 to 8 of the
            ' account text are appended. For example, an account text starting "ES001234" gives
            ' the suffix "1234", the same four characters obtenerNombreBanco looks up as the bank
            ' code.
            txtNombreFichero.Text = txtFecha.Text.Replace("/", "") & "_" & Mid(txtCuentas.Text, 5, 4)
        End If

    End Sub

    ''' <summary>
    ''' Read-only display of a stored remittance. lbId must already hold its id, and Rows(0) throws
    ''' if no header matches. Editing panels are disabled or hidden, and the id column is collapsed
    ''' to width 0.
    ''' </summary>
    Public Sub verRemesa()
        pn1.Enabled = False
        pn2.Visible = False
        chTodos.Visible = False
        Me.Height = 623
        lvListado.Columns(0).Width = 0
        lvListado.Columns(4).Width = 270

        Dim rs As DataRow = consultar("SELECT * FROM ing_remesas WHERE id=" & lbId.Text & "", bdEmpresaServer).Rows(0)
        ' Loads the receipts linked to this remittance through idremesa, the link that
        ' btnAceptarPartida_Click writes.
        Dim facturas As DataTable = consultar("SELECT ing_recibos.id, ing_recibos.vencimiento, ing_recibos.numero, ing_recibos.idcliente, ing_clientes.nombre, ing_clientes.apellido1, ing_clientes.apellido2, ing_recibos.iban, ing_recibos.importe, ing_recibos.idremesa FROM ing_recibos INNER JOIN ing_clientes ON ing_recibos.idcliente = ing_clientes.id WHERE (((ing_recibos.idremesa)=" & lbId.Text & ")) ORDER BY ing_clientes.nombre", bdEmpresaServer)

        txtCuentas.Text = rs("cuenta")
        txtNombreBanco.Text = obtenerNombreBanco(txtCuentas.Text)
        txtFecha.Text = rs("fecha")
        ' The total is summed from database amounts here rather than by sumaRemesa, because these
        ' items are never checked and would add up to 0.
        Dim importeTotal As Double = 0

        For i As Integer = 0 To facturas.Rows.Count - 1
            lvListado.Items.Add(facturas.Rows(i)("id"))
            lvListado.Items(i).SubItems.Add(facturas.Rows(i)("vencimiento"))
            lvListado.Items(i).SubItems.Add(facturas.Rows(i)("numero"))
            lvListado.Items(i).SubItems.Add(facturas.Rows(i)("idcliente"))
            ' Unlike new mode, this column shows only the trimmed name parts, without the CIF.
            lvListado.Items(i).SubItems.Add(facturas.Rows(i)("nombre").ToString.Trim() & " " & facturas.Rows(i)("apellido1").ToString.Trim() & " " & facturas.Rows(i)("apellido2").ToString.Trim())
            lvListado.Items(i).SubItems.Add(facturas.Rows(i)("iban"))
            lvListado.Items(i).SubItems.Add(FormatNumber(facturas.Rows(i)("importe")))
            importeTotal += facturas.Rows(i)("importe")
        Next
        txtTotalRemesa.Text = FormatNumber(importeTotal)
    End Sub

    ''' <summary>
    ''' Sums column 6 of checked, non-red items and forces red items unchecked. Unchecking a checked
    ''' red item raises ItemChecked, which in new mode re-enters this method, but the outer call
    ''' still writes the final total.
    ''' </summary>
    Public Sub sumaRemesa()
        Dim importeTotal As Double = 0
        For i As Integer = 0 To lvListado.Items.Count - 1
            If lvListado.Items(i).BackColor = Color.Red Then
                lvListado.Items(i).Checked = False
            Else
                If lvListado.Items(i).Checked Then
                    ' The column holds FormatNumber text, which is converted back to Double with
                    ' the current culture. For example, checked rows "100.00" and "25.50" give
                    ' 125.5, shown as "125.50".
                    importeTotal += lvListado.Items(i).SubItems(6).Text
                End If
            End If

        Next
        txtTotalRemesa.Text = FormatNumber(importeTotal)

    End Sub

    ''' <summary>
    ''' Binds the accounts of the company selected in frmPrincipal, with id as the value and
    ''' cuentabanco as the text. txtCuentas_SelectedIndexChanged relies on the items being
    ''' DataRowView rows from this binding.
    ''' </summary>
    Friend Sub cargarCuentas()
        Dim cuentas As DataTable = consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & frmPrincipal.lbId.Text & "", bdComunServer)
        txtCuentas.DataSource = cuentas
        txtCuentas.ValueMember = "id"
        txtCuentas.DisplayMember = "cuentabanco"
    End Sub

    Private Sub txtCuentas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtCuentas.SelectedIndexChanged
        ' Reacts only while the combo has focus, so binding and programmatic selection do not
        ' trigger the lookups below.
        If txtCuentas.Focused Then
            Dim cuentaBancaria As String = CType(txtCuentas.SelectedItem, DataRowView)("cuentabanco")
            txtNombreBanco.Text = obtenerNombreBanco(cuentaBancaria)
            ' Rebuilds the file name the same way as nuevaRemesa, using the newly chosen account.
            txtNombreFichero.Text = txtFecha.Text.Replace("/", "") & "_" & Mid(cuentaBancaria, 5, 4)

            Dim cuentasbb As DataRow = consultar("SELECT * FROM cuentasbancarias WHERE id=" & txtCuentas.SelectedValue & "", bdComunServer).Rows(0)
            ' A NULL suffix leaves the previous txtSufijo text unchanged rather than clearing it.
            If Not IsDBNull(cuentasbb("sufijo")) Then
                txtSufijo.Text = cuentasbb("sufijo")
            End If
        End If


    End Sub

    ''' <summary>
    ''' Looks up the bank name by characters 5 to 8 of the account text. Any exception, including no
    ''' matching bank row, yields "".
    ''' </summary>
    Private Function obtenerNombreBanco(ByVal cuentaBanco As String) As String
        Try
            obtenerNombreBanco = consultar("SELECT * FROM bancos WHERE codigo='" & Mid(cuentaBanco, 5, 4) & "'", bdComunServer).Rows(0)("banco")
        Catch ex As Exception
            obtenerNombreBanco = ""
        End Try


    End Function

    Private Sub txtFecha_GotFocus(sender As Object, e As EventArgs)
        txtFecha.SelectAll()
    End Sub

    ''' <summary>
    ''' Normalises the typed date with formatoCortoFecha, passing the current year, then reloads the
    ''' list. Every exit from the field therefore discards manual check changes and reapplies
    ''' chTodos.
    ''' </summary>
    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        txtFecha.Text = formatoCortoFecha(txtFecha.Text, Date.Now.Year)
        nuevaRemesa()
    End Sub

    ''' <summary>
    ''' Generates the remittance. Both scheme branches insert the header first and then process each
    ''' checked item. If a query fails partway, the header and the receipts already processed stay
    ''' written. A scheme other than B2B or CORE writes nothing, and the form is still disposed.
    ''' </summary>
    Private Sub btnAceptarPartida_Click(sender As Object, e As EventArgs) Handles btnAceptarPartida.Click
        If txtNombreFichero.Text = "" Then
            MsgBox("Ponga el nombre del fichero", MsgBoxStyle.Information, "Aviso")
            txtNombreFichero.Focus()
            Exit Sub
        End If
        If txtRutaFichero.Text = "" Then
            MsgBox("Selecciona la ruta donde se generará el fichero", MsgBoxStyle.Information, "Aviso")
            btnBuscarRuta.Focus()
            Exit Sub
        End If
        Select Case txtEsquema.Text
            Case "B2B"
                ' The INSERT and LAST_INSERT_ID() run in one batch, so the returned id is the new
                ' header's. The stored total is the displayed txtTotalRemesa text converted by
                ' formatoDecimalDb.
                Dim maxId As Integer = consultar("INSERT INTO ing_remesas (fecha,  sufijo, cuenta, total, situacion) VALUES('" & formatoFechaDb(txtFecha.Text) & "', '" & txtSufijo.Text.Replace("\", "\\").Replace("'", "''") & "', '" & txtCuentas.Text.Replace("\", "\\").Replace("'", "''") & "', '" & formatoDecimalDb(txtTotalRemesa.Text) & "', 'Generada'); SELECT LAST_INSERT_ID() AS Maxid", bdEmpresaServer).Rows(0)("Maxid")

                Dim empresa As DataRow = consultar("SELECT * FROM empresas WHERE id=" & frmPrincipal.lbId.Text & "", bdComunServer).Rows(0)

                ' Untyped columns collect one row per checked receipt, in list order, for the file
                ' generator.
                Dim adeudos As New DataTable("adeudos")
                adeudos.Columns.Add("numeroRecibo")
                adeudos.Columns.Add("cif")
                adeudos.Columns.Add("nombre")
                adeudos.Columns.Add("via")
                adeudos.Columns.Add("direccion")
                adeudos.Columns.Add("numero")
                adeudos.Columns.Add("escalera")
                adeudos.Columns.Add("piso")
                adeudos.Columns.Add("puerta")
                adeudos.Columns.Add("codigopostal")
                adeudos.Columns.Add("poblacion")
                adeudos.Columns.Add("provincia")
                adeudos.Columns.Add("pais")
                adeudos.Columns.Add("fecha")
                adeudos.Columns.Add("importe")
                adeudos.Columns.Add("iban")
                adeudos.Columns.Add("concepto")
                adeudos.Columns.Add("fecha_mandato")
                Dim fila As DataRow = adeudos.NewRow()

                For i As Integer = 0 To lvListado.Items.Count - 1
                    If lvListado.Items(i).Checked Then
                        ' Rereads the receipt and client by the id in column 0, so the file uses
                        ' database values rather than list text. The client number is aliased
                        ' numeroDireccion because ing_recibos.numero already occupies "numero".
                        Dim recibo As DataRow = consultar("SELECT ing_recibos.fecha, ing_recibos.numero, ing_recibos.iban, ing_recibos.concepto, ing_recibos.importe, " &
                                                          "ing_clientes.cif, ing_clientes.nombre,  ing_clientes.apellido1, ing_clientes.apellido2, ing_clientes.via, ing_clientes.direccion, " &
                                                          "ing_clientes.numero numeroDireccion, ing_clientes.escalera, ing_clientes.piso, ing_clientes.puerta, ing_clientes.codigopostal, ing_clientes.poblacion, " &
                                                          "ing_clientes.provincia, ing_clientes.pais " &
                                                          "FROM ing_clientes INNER JOIN ing_recibos ON ing_clientes.id = ing_recibos.idcliente " &
                                                          "WHERE(((ing_recibos.Id) = " & lvListado.Items(i).SubItems.Item(0).Text & ")) ", bdEmpresaServer).Rows(0)

                        fila = adeudos.NewRow()
                        fila("numeroRecibo") = recibo("numero")
                        fila("cif") = recibo("cif")
                        ' Each name part is trimmed before joining, so blank surnames leave only
                        ' single spaces.
                        fila("nombre") = recibo("nombre").ToString.Trim() & " " & recibo("apellido1").ToString.Trim() & " " & recibo("apellido2").ToString.Trim()
                        fila("via") = recibo("via")
                        fila("direccion") = recibo("direccion")
                        fila("numero") = recibo("numeroDireccion")
                        fila("escalera") = recibo("escalera")
                        fila("piso") = recibo("piso")
                        fila("escalera") = recibo("escalera")
                        fila("piso") = recibo("piso")
                        fila("puerta") = recibo("puerta")
                        fila("codigopostal") = recibo("codigopostal")
                        fila("poblacion") = recibo("poblacion")
                        fila("provincia") = recibo("provincia")
                        fila("pais") = recibo("pais")
                        fila("fecha") = recibo("fecha")
                        fila("importe") = recibo("importe")
                        fila("iban") = recibo("iban")
                        fila("concepto") = recibo("concepto")
                        ' The mandate date is the receipt date moved back one month. AddMonths
                        ' clamps the day, so day 31 becomes the last day of a shorter previous
                        ' month.
                        fila("fecha_mandato") = CDate(recibo("fecha")).AddMonths(-1)
                        adeudos.Rows.Add(fila)

                        ' The collection source is the bank name, " - " and characters 15 to 24 of
                        ' the account text, tied to the new header by idremesa.
                        execSql("INSERT INTO ing_reciboscobros (idrecibo, fecha, importe, fuente, idremesa) VALUES(" & lvListado.Items(i).SubItems.Item(0).Text & ", '" & formatoFechaDb(txtFecha.Text) & "', '" & formatoDecimalDb(recibo("importe")) & "', '" & txtNombreBanco.Text & " - " & Mid(txtCuentas.Text, 15, 10) & "', " & maxId & ") ", bdEmpresaServer)
                        ' Marking the receipt Cobrado removes it from future nuevaRemesa queries,
                        ' and idremesa lets verRemesa find it.
                        execSql("UPDATE ing_recibos SET situacion='Cobrado', fechacobro='" & formatoFechaDb(txtFecha.Text) & "', idremesa=" & maxId & " WHERE id=" & lvListado.Items(i).SubItems.Item(0).Text & "", bdEmpresaServer)
                    End If

                Next
                b2b(txtFecha.Text, txtRutaFichero.Text, txtNombreFichero.Text, txtSufijo.Text, txtCuentas.Text, empresa, adeudos, txtTotalRemesa.Text, "OOFF")      'creamos el fichero XML
            Case "CORE"
                Dim maxId As Integer = consultar("INSERT INTO ing_remesas (fecha,  sufijo, cuenta, total, situacion) VALUES('" & formatoFechaDb(txtFecha.Text) & "', '" & txtSufijo.Text.Replace("\", "\\").Replace("'", "''") & "', '" & txtCuentas.Text.Replace("\", "\\").Replace("'", "''") & "', '" & formatoDecimalDb(txtTotalRemesa.Text) & "', 'Generada'); SELECT LAST_INSERT_ID() AS Maxid", bdEmpresaServer).Rows(0)("Maxid")

                Dim empresa As DataRow = consultar("SELECT * FROM empresas WHERE id=" & frmPrincipal.lbId.Text & "", bdComunServer).Rows(0)

                Dim adeudos As New DataTable("adeudos")
                adeudos.Columns.Add("numeroRecibo")
                adeudos.Columns.Add("cif")
                adeudos.Columns.Add("nombre")
                adeudos.Columns.Add("via")
                adeudos.Columns.Add("direccion")
                adeudos.Columns.Add("numero")
                adeudos.Columns.Add("escalera")
                adeudos.Columns.Add("piso")
                adeudos.Columns.Add("puerta")
                adeudos.Columns.Add("codigopostal")
                adeudos.Columns.Add("poblacion")
                adeudos.Columns.Add("provincia")
                adeudos.Columns.Add("pais")
                adeudos.Columns.Add("fecha")
                adeudos.Columns.Add("importe")
                adeudos.Columns.Add("iban")
                adeudos.Columns.Add("concepto")
                adeudos.Columns.Add("fecha_mandato")
                Dim fila As DataRow = adeudos.NewRow()

                For i As Integer = 0 To lvListado.Items.Count - 1
                    If lvListado.Items(i).Checked Then
                        Dim recibo As DataRow = consultar("SELECT ing_recibos.fecha, ing_recibos.numero, ing_recibos.iban, ing_recibos.concepto, ing_recibos.importe, " &
                      "ing_clientes.cif, ing_clientes.nombre, ing_clientes.apellido1, ing_clientes.apellido2, ing_clientes.via, ing_clientes.direccion, " &
                      "ing_clientes.numero numeroDireccion, ing_clientes.escalera, ing_clientes.piso, ing_clientes.puerta, ing_clientes.codigopostal, ing_clientes.poblacion, " &
                      "ing_clientes.provincia, ing_clientes.pais " &
                      "FROM ing_clientes INNER JOIN ing_recibos ON ing_clientes.id = ing_recibos.idcliente " &
                      "WHERE(((ing_recibos.Id) = " & lvListado.Items(i).SubItems.Item(0).Text & ")) ", bdEmpresaServer).Rows(0)

                        fila = adeudos.NewRow()
                        fila("numeroRecibo") = recibo("numero")
                        fila("cif") = recibo("cif")
                        ' Here only the joined string is trimmed, so inner extra spaces from
                        ' padded name parts remain, unlike the B2B branch.
                        fila("nombre") = (recibo("nombre") & " " & recibo("apellido1") & " " & recibo("apellido2")).ToString.Trim()
                        fila("via") = recibo("via")
                        fila("direccion") = recibo("direccion")
                        fila("numero") = recibo("numeroDireccion")
                        fila("escalera") = recibo("escalera")
                        fila("piso") = recibo("piso")
                        fila("escalera") = recibo("escalera")
                        fila("piso") = recibo("piso")
                        fila("puerta") = recibo("puerta")
                        fila("codigopostal") = recibo("codigopostal")
                        fila("poblacion") = recibo("poblacion")
                        fila("provincia") = recibo("provincia")
                        fila("pais") = recibo("pais")
                        fila("fecha") = recibo("fecha")
                        fila("importe") = recibo("importe")
                        fila("iban") = recibo("iban")
                        fila("concepto") = recibo("concepto")
                        fila("fecha_mandato") = CDate(recibo("fecha")).AddMonths(-1)
                        adeudos.Rows.Add(fila)

                        execSql("INSERT INTO ing_reciboscobros (idrecibo, fecha, importe, fuente, idremesa) VALUES(" & lvListado.Items(i).SubItems.Item(0).Text & ", '" & formatoFechaDb(txtFecha.Text) & "', '" & formatoDecimalDb(recibo("importe")) & "', '" & txtNombreBanco.Text & " - " & Mid(txtCuentas.Text, 15, 10) & "', " & maxId & ") ", bdEmpresaServer)
                        execSql("UPDATE ing_recibos SET situacion='Cobrado', fechacobro='" & formatoFechaDb(txtFecha.Text) & "', idremesa=" & maxId & " WHERE id=" & lvListado.Items(i).SubItems.Item(0).Text & "", bdEmpresaServer)
                    End If

                Next
                ' CORE uses basico where B2B uses b2b; both get the same arguments, including the
                ' header's total text.
                basico(txtFecha.Text, txtRutaFichero.Text, txtNombreFichero.Text, txtSufijo.Text, txtCuentas.Text, empresa, adeudos, txtTotalRemesa.Text, "OOFF")      'creamos el fichero XML
        End Select
        ' Closes the form once the file is written, so a second click cannot reuse the same list.
        Dispose()

    End Sub

    Private Sub lvListado_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles lvListado.ItemChecked
        ' Only in new mode, where lbId is empty; in view mode the total comes from verRemesa.
        If lbId.Text = "" Then
            sumaRemesa()
        End If
    End Sub

    ''' <summary>
    ''' Applies the master check to every non-red item, and each change triggers its own sumaRemesa
    ''' through ItemChecked.
    ''' </summary>
    Private Sub chTodos_CheckedChanged(sender As Object, e As EventArgs) Handles chTodos.CheckedChanged
        For i As Integer = 0 To lvListado.Items.Count - 1
            If lvListado.Items(i).BackColor <> Color.Red Then
                lvListado.Items(i).Checked = chTodos.Checked
            End If

        Next
    End Sub


    Private Sub frmEditarRemesa_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImpListado.Click
        ' Prints the remittance whose id is in lbId, so it is meaningful only in view mode.
        modRemesas.imprimir(lbId.Text)
    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub btnBuscarRuta_Click(sender As Object, e As EventArgs) Handles btnBuscarRuta.Click
        Dim buscar As New FolderBrowserDialog

        ' The folder dialog starts in the application folder, even though nuevaRemesa defaults the
        ' path to the desktop.
        buscar.SelectedPath = Application.StartupPath()
        If buscar.ShowDialog = DialogResult.OK Then
            txtRutaFichero.Text = buscar.SelectedPath
        End If

    End Sub

    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        Dim fileName As String = ""
        With sfdPdf
            .Filter = " archivos pdf (*.pdf)|*.pdf"
            .Title = "Seleccionar una archivo"
            ' Suggests the form's title as the PDF name. Cancelling exits, and an empty name is
            ' passed through to imprimirPdf as "".
            .FileName = Me.Text
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            If .FileName <> "" Then
                fileName = sfdPdf.FileName
            End If
        End With
        imprimirPdf(lbId.Text, fileName)
    End Sub

    Private Sub frmEditarRemesa_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged

    End Sub

    Private Sub txtFecha_TextChanged(sender As Object, e As EventArgs) Handles txtFecha.TextChanged

    End Sub
End Class
