' Handlers on the invoice editing form for the actions that act on the invoice as a whole:
' building a credit note or a copy from the open invoice, sending it to the recycle bin, exporting
' it as a Facturae file, stepping to the previous or next invoice in tbFacturas, sorting its lines
' by concept and opening the Verifactu check page. They all share lbidfactura.Text as the id of
' the current invoice, and an empty value there means it has no stored record. The credit-note and
' copy actions clear that id, renumber, call gravarFactura and then insert the lines from
' lvListado under the id that lbidfactura holds afterwards. They finish with a reload, a second
' save and generarRecibos.
Partial Public Class frmEditarFactura
    Inherits System.Windows.Forms.Form

    Private Sub btnFacturaAbono_Click(sender As Object, e As EventArgs) Handles btnFacturaAbono.Click
        If Me.lbidfactura.Text = "" Then
            Return
        End If

        ' DefaultButton1 makes Yes the default answer, so pressing Enter goes ahead with the
        ' credit note.
        Dim nRespuesta As Integer = MsgBox("Seguro que quieres generar un de abono a partir de esta factura", MsgBoxStyle.YesNo + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton1, "Aviso")
        If nRespuesta = MsgBoxResult.No Then
            Exit Sub
        End If


        frmProgreso.Show()
        Dim rowTmp As DataRow
        Dim sql As String

        ' lbejercicio holds "/" followed by the year (see below), so removing the slash leaves
        ' only the year digits.
        Dim ejercicio As String = Me.lbejercicio.Text.Replace("/", "")
        Dim numero As String = Me.txtNumero.Text
        Dim serie As String = Me.txtSerie.Text
        ' Built before the form fields are overwritten, because the number, series and date below
        ' are replaced by those of the new credit note. The text ends with the date box and the
        ' "/year" label joined, which reads as day/month/year.
        Dim datoLinea4 As String = "Abono correspondiente a la factura nº " & ejercicio & "/" & numero & serie & " del " & Me.txtFecha.Text & Me.lbejercicio.Text

        ' Clearing the id and the lock means the following gravarFactura and line inserts act on a
        ' new invoice rather than on the one being credited.
        Me.imgVerifactu.Visible = False
        Me.chBloqueo.Checked = False
        Me.lbidfactura.Text = ""

        Dim consulta As String = "SELECT * FROM empresa_actividades WHERE id=" & Me.txtActividad.SelectedValue & ""
        ' Rows(0) requires the selected activity to exist in the common database; a null
        ' credit-note series leaves the series box empty.
        rowTmp = modConexionServer.consultar(consulta, modConexionServer.bdComunServer).Rows(0)
        If Not IsDBNull(rowTmp.Item("serieabonos")) Then
            Me.txtSerie.Text = rowTmp.Item("serieabonos")
        Else
            Me.txtSerie.Text = ""
        End If

        ' The credit note is dated today, and the exercise label keeps its "/" prefix so that date
        ' parsing elsewhere can join the two texts.
        Me.txtFecha.Text = Format(Date.Now, "dd/MM")
        Me.lbejercicio.Text = "/" & Date.Now.Year

        ' Has to run after the series and date are set, since the next number is looked up by that
        ' year, activity and series.
        Me.numeroFactura()
        Me.gravarFactura()

        ' nPartidas is the last index. For an empty list it is -1, so the loop does not run, and
        ' Math.Max keeps the progress bar maximum from going negative.
        Dim nPartidas As Integer = Me.lvListado.Items.Count - 1
        frmProgreso.pbProceso.Maximum = Math.Max(nPartidas, 0)
        For i As Integer = 0 To nPartidas
            Dim referencia As String = ""
            ' Single quotes are doubled so the concept can sit inside a SQL string literal.
            Dim concepto As String = Me.lvListado.Items.Item(i).SubItems(1).Text.Replace("'", "''")
            Dim cantidad As Double
            If Me.lvListado.Items.Item(i).SubItems(2).Text <> "" Then
                ' Only the quantity is negated, which makes subtotal, total and both tax amounts
                ' negative. For example, quantity 2, price 10, discount 10, IVA 21 and retention
                ' 15 give -2, subtotal -20, total -18, cuotaiva -3.78 and cuotaretencion 2.7.
                cantidad = -Me.lvListado.Items.Item(i).SubItems(2).Text
            Else
                cantidad = 0
            End If
            Dim precio As Double
            If Me.lvListado.Items.Item(i).SubItems(3).Text <> "" Then
                precio = Me.lvListado.Items.Item(i).SubItems(3).Text
            Else
                precio = 0
            End If
            Dim subtotal As Double
            Dim dto As Double
            If Me.lvListado.Items.Item(i).SubItems(5).Text <> "" Then
                dto = Me.lvListado.Items.Item(i).SubItems(5).Text
            Else
                dto = 0
            End If
            Dim total As Double
            Dim iva As Double
            If Me.lvListado.Items.Item(i).SubItems(7).Text <> "" Then
                iva = Me.lvListado.Items.Item(i).SubItems(7).Text
            Else
                iva = 0
            End If
            Dim retencion As Double
            If Me.lvListado.Items.Item(i).SubItems(8).Text <> "" Then
                retencion = Me.lvListado.Items.Item(i).SubItems(8).Text
            Else
                retencion = 0
            End If

            ' The discount is a percentage of the subtotal, and IVA and retention are later taken
            ' as percentages of that discounted total.
            subtotal = cantidad * precio
            total = subtotal - (subtotal * dto / 100)

            sql = "INSERT INTO ing_facturaspartidas (idfactura, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion)" _
                & "VALUES(" & Me.lbidfactura.Text & ", '" & referencia & "', '" & concepto & "', '" & formatoDecimalDb(cantidad) & "', '" & formatoDecimalDb(precio) & "', '" _
                & formatoDecimalDb(subtotal) & "', '" & formatoDecimalDb(dto) & "', '" & formatoDecimalDb(total) & "', '" & formatoDecimalDb(iva) & "', '" _
                & formatoDecimalDb(total * iva / 100) & "', '" & formatoDecimalDb(retencion) & "', '" & formatoDecimalDb(-(total * retencion / 100)) & "')"
            modConexionServer.execSql(sql, bdEmpresaServer)
            frmProgreso.progreso(i)
        Next
        ' After the copied lines come an all-zero blank line and then a line whose concept is the
        ' reference text to the credited invoice.
        modConexionServer.execSql("INSERT INTO ing_facturaspartidas (idfactura, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion)" _
                                  & "VALUES(" & Me.lbidfactura.Text & ", '', '', '0', '0', '0', '0', '0', '0', '0', '0', '0')", modConexionServer.bdEmpresaServer)

        modConexionServer.execSql("INSERT INTO ing_facturaspartidas (idfactura, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion)" _
                                  & "VALUES(" & Me.lbidfactura.Text & ", '', '" & datoLinea4.Replace("'", "''") & "', '0', '0', '0', '0', '0', '0', '0', '0', '0')", modConexionServer.bdEmpresaServer)


        frmProgreso.Close()
        ' Reloads the lines from the database and saves again now that the lines exist, before
        ' receipts are created for the new invoice.
        Me.cargarListaPartidas(0)
        Me.gravarFactura()

        Me.generarRecibos()

    End Sub

    Private Sub lbMencion_DoubleClick(sender As Object, e As EventArgs) Handles lbMencion.DoubleClick
        If Me.lbIdMencion.Text <> "" And Me.lbMencion.Text <> "" Then
            With frmMotivosExencionIva
                .lbDestino.Text = "factura"
                .cargarDatos()
                .ShowDialog()
            End With
        End If
    End Sub

    Private Sub txtCantidadPartida_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCantidadPartida.KeyDown

    End Sub

    Private Sub Label15_Click(sender As Object, e As EventArgs) Handles Label15.Click

    End Sub

    ''' <summary>
    ''' An invoice with no id has never been stored, so confirming only disposes the form.
    ''' </summary>
    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        Dim sql As String
        Dim dR As DataRow

        If Me.lbidfactura.Text = "" Then
            Dim nRespuesta As Integer = MsgBox("¿Seguro que deseas eliminar la factura numero " & Me.txtNumero.Text & " de " & Me.txtNombreCliente.Text, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Pregunta")
            If nRespuesta = MsgBoxResult.Yes Then
                Me.Dispose()
            End If
            Exit Sub
        End If

        sql = "SELECT * FROM ing_facturas WHERE id=" & Me.lbidfactura.Text & ""
        ' The confirmation shows the number and client as stored in the database rather than as
        ' currently typed on the form.
        dR = modConexionServer.consultar(sql, bdEmpresaServer).Rows(0)

        Dim nRespuesta2 As Integer = MsgBox("¿Seguro que deseas eliminar la factura numero " & dR.Item("numero") & " de " & dR.Item("cliente"), MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Pregunta")
        If nRespuesta2 = MsgBoxResult.Yes Then
            ' The invoice is not deleted. It is flagged papelera and stamped with the current time
            ' in sincronizado, while its receipts are deleted outright.
            sql = "UPDATE ing_facturas SET papelera=True, sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & Me.lbidfactura.Text & ""
            modConexionServer.execSql(sql, bdEmpresaServer)

            modConexionServer.execSql("DELETE FROM ing_recibos WHERE idfactura=" & Me.lbidfactura.Text & "", modConexionServer.bdEmpresaServer)

            ' origen holds a prefix and an id separated by "_". For example, "hpdEditarReserva_37"
            ' sets idfactura to 0 on reservation 37 so that it no longer points at this invoice.
            If dR.Item("origen") <> "" Then
                Dim partid As String() = dR.Item("origen").ToString.Split("_")
                If partid(0) = "hpdEditarReserva" Then
                    modConexionServer.execSql("UPDATE hpd_reservas SET idfactura=0 WHERE id=" & partid(1) & "", modConexionServer.bdEmpresaServer)
                End If
            End If

            ' Accounting entries of type "Fact. Expedida" for this invoice are removed before the
            ' form closes.
            modContabilidad.eliminarAsientos(Me.lbidfactura.Text, "Fact. Expedida")

            Me.Dispose()
        End If

    End Sub

    Private Sub btnFacturae_Click(sender As Object, e As EventArgs) Handles btnFacturae.Click

        ' An unlocked invoice that has a total is saved and its receipts are regenerated before
        ' export, so the file reflects what is on screen.
        If Me.chBloqueo.Checked = False AndAlso Me.txtTotalFactura.Text <> "" Then
            Me.gravarFactura()
            Me.generarRecibos()
        End If

        '1º Comprobar que esta informado el codigo FACe
        Dim dr As DataRow
        Dim sql As String = "SELECT * FROM ing_clientes WHERE id=" & Me.lbidcliente.Text & ""
        dr = modConexionServer.consultar(sql, bdEmpresaServer).Rows(0)
        ' All three FACe codes of the client are required. If any is empty, the user may open the
        ' client editor, and the export stops whichever answer is given.
        If dr("codigoGestor") = "" Or dr("codigoTramitadora") = "" Or dr("codigoContable") = "" Then
            Dim nRespuesta As Integer = MsgBox("Debe informar los datos FACe en el area de cliente, ¿Desea acerlo ahora?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso")
            If nRespuesta = MsgBoxResult.Yes Then
                With frmEditarCliente
                    .cargarVias()
                    .cargarPaises()
                    .cargarRepresentantes()
                    .lbid.Text = Me.lbidcliente.Text
                    .cargarcliente()
                    .ShowDialog()
                End With
            End If
            Exit Sub
        End If

        'Cargamos la serie de la empresa
        Dim numero As String = Me.txtNumero.Text
        Dim serie As String = Me.txtSerie.Text
        Dim serieEmpresa As String = ""
        Dim sqlActividad As String = "SELECT * FROM empresa_actividades WHERE id=" & Me.txtActividad.SelectedValue & ""
        Dim dTActividad As DataTable = modConexionServer.consultar(sqlActividad, modConexionServer.bdComunServer)

        ' The activity's invoice series stays empty when the activity row is missing or its
        ' seriefactura is null.
        If dTActividad.Rows.Count > 0 Then
            If Not IsDBNull(dTActividad.Rows(0).Item("seriefactura")) Then
                serieEmpresa = dTActividad.Rows(0).Item("seriefactura")
            End If
        End If

        Dim orden As String = modIngresos.ordenNumeroSerie(serieEmpresa, numero, serie)
        ' Slashes are removed from the number and series so they cannot act as path separators in
        ' the proposed file name.
        orden = orden.Replace("/", "")
        Dim fichero As String = ""
        With sfdPdf
            .Filter = ""
            .Title = "Factura-e"
            .FileName = "Factura_" & orden
            ' Cancelling the save dialog ends the export without generating anything.
            If .ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
            If .FileName <> "" Then
                fichero = sfdPdf.FileName
            End If
        End With

        '2º Generamos el archivo
        modFacturae.generarar(Me.lbidfactura.Text, fichero)

        ' The message shows no matter what the generation call did, and it tells the user the file
        ' still has to be signed with AutoFirma.
        MsgBox("Fichero generado correctamente, Para poder presentarlo debe firmarlo digitalmente con el programa AutoFirma", MsgBoxStyle.Information, "Aviso")

    End Sub

    ''' <summary>
    ''' Before moving, an unlocked invoice is saved when it has a total and is then locked, and the
    ''' lock is set even when there is nothing to save.
    ''' </summary>
    Private Sub btnCuentaAnterior_Click(sender As Object, e As EventArgs) Handles btnAnterior.Click

        If Me.chBloqueo.Checked = False Then
            If Me.txtTotalFactura.Text <> "" Then
                Me.gravarFactura()
                Me.generarRecibos()
            End If
            Me.chBloqueo.Checked = True
        End If

        If Me.lbidfactura.Text = "" Then
            Exit Sub
        End If
        ' Converts the id text to Integer so it can be compared with the id column of tbFacturas.
        Dim idFactura As Integer = Me.lbidfactura.Text
        For f As Integer = 0 To tbFacturas.Rows.Count - 1
            If idFactura = tbFacturas.Rows(f).Item("id") Then
                ' At the first row there is no previous invoice, so the current one stays loaded.
                If f = 0 Then
                    Exit For
                End If
                Me.lbidfactura.Text = tbFacturas.Rows(f - 1).Item("id")
                cargarfactura("alfabetico")

                Exit Sub
            End If
        Next
    End Sub

    Private Sub btnPosterior_Click(sender As Object, e As EventArgs) Handles btnPosterior.Click

        If Me.chBloqueo.Checked = False Then
            If Me.txtTotalFactura.Text <> "" Then
                Me.gravarFactura()
                Me.generarRecibos()
            End If
            Me.chBloqueo.Checked = True
        End If

        If Me.lbidfactura.Text = "" Then
            Exit Sub
        End If
        Dim idFactura As Integer = Me.lbidfactura.Text
        For f As Integer = 0 To tbFacturas.Rows.Count - 1
            If idFactura = tbFacturas.Rows(f).Item("id") Then
                ' At the last row there is no next invoice, so the current one stays loaded.
                If f = tbFacturas.Rows.Count - 1 Then
                    Exit For
                End If
                Me.lbidfactura.Text = tbFacturas.Rows(f + 1).Item("id")
                cargarfactura("alfabetico")

                Exit Sub
            End If
        Next

    End Sub

    ''' <summary>
    ''' Only a click on column 1, the concept, sorts the lines. The items are detached, ordered
    ''' ascending by that text and added back, with no descending toggle.
    ''' </summary>
    Private Sub lvListado_ColumnClick(sender As Object, e As Windows.Forms.ColumnClickEventArgs) Handles lvListado.ColumnClick

        Dim nRespuesta As Integer
        If e.Column = 1 Then
            nRespuesta = MsgBox("¿Desea ordenar las partidas por orden alfabetico?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Aviso")
            If nRespuesta = MsgBoxResult.No Then
                Exit Sub
            End If

            ' Tomando los mismos [ItemViewHolder] del ListView
            Dim myList As List(Of ListViewItem) = lvListado.Items.Cast(Of ListViewItem)().ToList()
            'Limpio mi ListView
            lvListado.Items.Clear()

            '//ORDER BY arbitrario usando linq
            myList.OrderBy(
                Function(item)
                    ' The sort key is the subitem text of the clicked column, which is always
                    ' column 1 here.
                    Return item.SubItems(e.Column).Text
                End Function).ToList().ForEach(Sub(item) lvListado.Items.Add(item))
            'Notice 'ForEach' is not Linq. But is part of List(Of Int ) methods
        End If

    End Sub


    Private Sub btnVerifactu_Click(sender As Object, e As EventArgs) Handles btnVerifactu.Click
        If Me.lbidfactura.Text = "" Then
            Exit Sub
        End If

        ' Only a stored invoice can be sent, so an invoice with no id does nothing.
        emitirFacturas(Me.lbidfactura.Text)
    End Sub


    Private Sub imgVerifactu_Click(sender As Object, e As EventArgs) Handles imgVerifactu.Click
        Dim numeroFactura As String
        ' The number is given as number then series, unless the activity's invoice series goes on
        ' the left.
        numeroFactura = Me.txtNumero.Text & Me.txtSerie.Text

        If serieIquierda(Me.txtActividad.SelectedValue, "seriefactura") = True Then
            numeroFactura = Me.txtSerie.Text & Me.txtNumero.Text
        End If

        ' The date box and the exercise label are joined and their slashes become dashes, so
        ' "15/03" with "/" and the year becomes day-month-year.
        Dim Fecha As String = (Me.txtFecha.Text & Me.lbejercicio.Text).ToString.Replace("/", "-")
        modProcesos.AbrirConShell(urlVerifactu(RWEMPRESA.Item("cif"), numeroFactura, Fecha, formatoDecimalDb(Me.txtTotalFactura.Text)))

    End Sub

    ''' <summary>
    ''' Same steps as the credit note, except that the series is kept, quantities keep their sign
    ''' and no extra reference lines are added.
    ''' </summary>
    Private Sub btnDuplicar_Click(sender As Object, e As EventArgs) Handles btnDuplicar.Click

        If Me.lbidfactura.Text = "" Then
            Exit Sub
        End If

        Dim nRespuesta As Integer = MsgBox("Quieres duplicar esta factura", MsgBoxStyle.YesNo + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton1, "Aviso")
        If nRespuesta = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim sql As String

        frmProgreso.Show()
        Me.imgVerifactu.Visible = False
        Me.chBloqueo.Checked = False
        Me.lbidfactura.Text = ""

        Me.txtFecha.Text = Format(Date.Now, "dd/MM")
        Me.lbejercicio.Text = "/" & Date.Now.Year

        Me.numeroFactura()
        Me.gravarFactura()

        Dim nPartidas As Integer = Me.lvListado.Items.Count - 1
        frmProgreso.pbProceso.Maximum = Math.Max(nPartidas, 0)
        For i As Integer = 0 To nPartidas
            Dim referencia As String = ""
            Dim concepto As String = Me.lvListado.Items.Item(i).SubItems(1).Text.Replace("'", "''")
            Dim cantidad As Double
            If Me.lvListado.Items.Item(i).SubItems(2).Text <> "" Then
                cantidad = Me.lvListado.Items.Item(i).SubItems(2).Text
            Else
                cantidad = 0
            End If
            Dim precio As Double
            If Me.lvListado.Items.Item(i).SubItems(3).Text <> "" Then
                precio = Me.lvListado.Items.Item(i).SubItems(3).Text
            Else
                precio = 0
            End If
            Dim subtotal As Double
            Dim dto As Double
            If Me.lvListado.Items.Item(i).SubItems(5).Text <> "" Then
                dto = Me.lvListado.Items.Item(i).SubItems(5).Text
            Else
                dto = 0
            End If
            Dim total As Double
            Dim iva As Double
            If Me.lvListado.Items.Item(i).SubItems(7).Text <> "" Then
                iva = Me.lvListado.Items.Item(i).SubItems(7).Text
            Else
                iva = 0
            End If
            Dim retencion As Double
            If Me.lvListado.Items.Item(i).SubItems(8).Text <> "" Then
                retencion = Me.lvListado.Items.Item(i).SubItems(8).Text
            Else
                retencion = 0
            End If

            subtotal = cantidad * precio
            total = subtotal - (subtotal * dto / 100)

            sql = "INSERT INTO ing_facturaspartidas (idfactura, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion)" _
                & "VALUES(" & Me.lbidfactura.Text & ", '" & referencia & "', '" & concepto & "', '" & formatoDecimalDb(cantidad) & "', '" & formatoDecimalDb(precio) & "', '" _
                & formatoDecimalDb(subtotal) & "', '" & formatoDecimalDb(dto) & "', '" & formatoDecimalDb(total) & "', '" & formatoDecimalDb(iva) & "', '" _
                & formatoDecimalDb(total * iva / 100) & "', '" & formatoDecimalDb(retencion) & "', '" & formatoDecimalDb(-(total * retencion / 100)) & "')"
            modConexionServer.execSql(sql, bdEmpresaServer)
            frmProgreso.progreso(i)
        Next

        frmProgreso.Close()
        Me.cargarListaPartidas(0)
        Me.gravarFactura()

        Me.generarRecibos()

    End Sub


    Private Sub txtKms_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtKms.KeyPress

        ' Only digits and backspace (Chr(8)) are accepted. Any other key is replaced by Chr(0) so
        ' it is not typed.
        If InStr(1, "0123456789" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)

    End Sub


    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged


    End Sub


End Class
