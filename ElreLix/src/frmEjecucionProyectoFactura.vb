''' <summary>
''' Turns a project execution into a sales invoice for a chosen customer. The customer is found by
''' CIF when the field loses focus, or from a list dialog, and their saved payment terms and bank
''' account fill the form. Accepting runs a BackgroundWorker whose DoWork marshals generarFactura to
''' the UI thread; that method inserts the invoice header and one line per task. On completion the
''' invoice id is stored on the execution and the invoice editor opens, after which this form is
''' disposed. generarFactura reads txtActividad.SelectedValue, so cargarActividades has to have run
''' first.
''' </summary>
Public Class frmEjecucionProyectoFactura
    ''' <summary>
    ''' SelectedValue is set after ValueMember, so the given activity is matched against the "id"
    ''' column of the loaded table.
    ''' </summary>
    Friend Sub cargarActividades(ByVal actividad As Integer)
        Dim dtActividad As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = dtActividad
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        txtActividad.SelectedValue = actividad
    End Sub
    ''' <summary>
    ''' With id True the customer is looked up by the id held in lbidcliente; otherwise by the typed
    ''' CIF, doing nothing when the CIF box is empty.
    ''' </summary>
    Friend Sub cargarCliente(ByVal id As Boolean)
        Dim dtCliente As DataTable

        dtCliente = consultar("SELECT * FROM ing_clientes WHERE id='" & lbidcliente.Text & "'", bdEmpresaServer)
        If id = True Then
            dtCliente = consultar("SELECT * FROM ing_clientes WHERE id='" & lbidcliente.Text & "'", bdEmpresaServer)
        Else
            If txtCif.Text = "" Then Exit Sub
            ' The CIF box is rewritten with letraCif's result before the search, so the query and
            ' the field use the same value.
            txtCif.Text = letraCif(txtCif.Text)
            dtCliente = consultar("SELECT * FROM ing_clientes WHERE cif='" & textoSql(txtCif.Text) & "'", bdEmpresaServer)
        End If

        ' When no customer matches, every field keeps its current value.
        If dtCliente.Rows.Count = 0 Then Exit Sub

        lbidcliente.Text = dtCliente.Rows(0).Item("id")
        txtCif.Text = dtCliente.Rows(0).Item("cif")
        txtNombreCliente.Text = dtCliente.Rows(0).Item("nombre") & " " & dtCliente.Rows(0).Item("apellido1") & " " & dtCliente.Rows(0).Item("apellido2")
        ' Payment fields are overwritten only when the customer has a non-null, non-empty payment
        ' method; otherwise whatever is on screen stays.
        If IsDBNull(dtCliente.Rows(0).Item("formapago")) = False Then
            If dtCliente.Rows(0).Item("formapago") <> "" Then
                txtFormaPago.Text = dtCliente.Rows(0).Item("formapago")
                txtPlazos.Value = dtCliente.Rows(0).Item("numpagos")
                ' Assigning a DBNull instalment to Text throws, and the empty Catch swallows it;
                ' earlier boxes keep their new values and later ones keep old text. For example, a
                ' null pago3 sets boxes 1 and 2 but leaves boxes 3 and 4 unchanged.
                Try
                    txtPlazo1.Text = dtCliente.Rows(0).Item("pago1")
                    txtPlazo2.Text = dtCliente.Rows(0).Item("pago2")
                    txtPlazo3.Text = dtCliente.Rows(0).Item("pago3")
                    txtPlazo4.Text = dtCliente.Rows(0).Item("pago4")
                Catch ex As Exception
                End Try

                ' The stored IBAN is split into six 4-character blocks with 1-based Mid. A
                ' 24-character IBAN fills all six boxes, and Mid returns "" past the end, so a
                ' shorter value leaves the trailing boxes empty.
                txtCcc1.Text = Mid(dtCliente.Rows(0).Item("iban").ToString(), 1, 4)
                txtCcc2.Text = Mid(dtCliente.Rows(0).Item("iban").ToString(), 5, 4)
                txtCcc3.Text = Mid(dtCliente.Rows(0).Item("iban").ToString(), 9, 4)
                txtCcc4.Text = Mid(dtCliente.Rows(0).Item("iban").ToString(), 13, 4)
                txtCcc5.Text = Mid(dtCliente.Rows(0).Item("iban").ToString(), 17, 4)
                txtCcc6.Text = Mid(dtCliente.Rows(0).Item("iban").ToString(), 21, 4)
                chImprIbam.Checked = dtCliente.Rows(0).Item("imprimircuentaempresa")
            End If
        End If

    End Sub
    Private Sub txtFormaPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtFormaPago.SelectedIndexChanged
        modIngresos.seleccionarFormaPago(txtFormaPago, pnPlazos, pnIbam, chImprIbam, 47, txtPlazos, txtCcc1, txtCcc2, txtCcc3, txtCcc4, txtCcc5, txtCcc6)
        ' The same 47 passed to seleccionarFormaPago is reapplied to the checkbox position after
        ' that call.
        chImprIbam.Top = 47
    End Sub
    Private Sub txtPlazos_ValueChanged(sender As Object, e As EventArgs) Handles txtPlazos.ValueChanged
        modIngresos.cambiarNumeroPlazos(txtPlazos, txtPlazo1, txtPlazo2, txtPlazo3, txtPlazo4)
    End Sub
    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        buscarListaClientes()
    End Sub
    ''' <summary>
    ''' cargarCliente(True) reads lbidcliente after the dialog closes, so the chosen customer
    ''' appears only if the list dialog has written its id into that label.
    ''' </summary>
    Sub buscarListaClientes()
        With frmListadoClientes
            .lbDestino.Text = "EjecucionProyectoFactura"
            .ShowDialog()
        End With
        cargarCliente(True)
    End Sub
    Private Sub txtCif_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCif.KeyDown

        Select Case e.KeyCode
            Case Keys.F4
                buscarListaClientes()
        End Select
    End Sub
    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        cargarCliente(False)
    End Sub
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' The customer is the only thing checked before invoicing. The progress form's Maximum is
        ' set to 6 before the worker starts.
        If lbidcliente.Text = "" Then
            MsgBox("Seleccione el cliente", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = 6
        bgwFacturar.RunWorkerAsync()
    End Sub
    Private Sub bgwFacturar_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwFacturar.DoWork
        ' Invoke runs generarFactura on the UI thread because it reads form controls, and the
        ' worker thread blocks until it returns. An exception inside it propagates out of DoWork
        ' and arrives as e.Error in RunWorkerCompleted.
        Dim idFactura As Integer = CInt(Me.Invoke(New Func(Of Integer)(AddressOf generarFactura)))
        e.Result = idFactura
    End Sub
    Private Sub bgwFacturar_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwFacturar.ProgressChanged
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub
    Private Sub bgwFacturar_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwFacturar.RunWorkerCompleted
        frmProgreso.Close()
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message, MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If
        Dim idFactura As Integer = e.Result
        ' The execution is linked to its new invoice only after generation succeeded, because the
        ' error branch exits first.
        execSql("UPDATE pyt_ejecucion_proyectos SET idFactura=" & idFactura & " WHERE id=" & lbIdEjecucion.Text & " ", bdEmpresaServer)
        ' When serieIquierda returns True, the editor's number and series boxes swap horizontal
        ' positions before the invoice is loaded.
        Dim invertir As Boolean = serieIquierda(Me.txtActividad.SelectedValue, "seriefactura")
        With frmEditarFacturaExt
            .Text = "Modificar factura"
            .lbId.Text = idFactura
            .cargarActividades(Me.txtActividad.SelectedValue)
            .cargarSeries()
            If invertir = True Then
                Dim pos1 As Integer = .txtNumero.Left
                Dim pos2 As Integer = .txtSerie.Left
                .txtNumero.Left = pos2
                .txtSerie.Left = pos1
            End If
            .cargarfactura()
            .chBloqueo.Checked = False
            .btnAñadir.Visible = True
            .btnEliminar.Visible = True
            .btnFacturaAbono.Visible = True
            .ShowDialog()
        End With
        ' This form is disposed once the modal invoice editor closes.
        Me.Dispose()
    End Sub
    Private Function generarFactura() As Integer

        ' The execution id comes from label text, so a non-numeric label throws here and surfaces
        ' as e.Error.
        Dim idEjecucion_ As Integer = lbIdEjecucion.Text
        Dim dtTareas As DataTable = consultar("SELECT * FROM pyt_ejecucion_proyectos_tareas WHERE idproyectoejecucion=" & idEjecucion_ & " ORDER BY inicio ASC, id", bdEmpresaServer)

        ' SUM always returns one row, and its value is null when the execution has no indirect
        ' costs.
        Dim drGastosInd As DataRow = consultar("SELECT SUM(coste) GastosIndirectos FROM pyt_ejecucion_proyectos_GastosIndirectos WHERE idproyectoejecucion=" & idEjecucion_ & "", bdEmpresaServer).Rows(0)

        Dim idActividad_ As Integer = Me.txtActividad.SelectedValue
        ' The invoice date is today's date with the time part dropped.
        Dim fechaFactura_ As String = formatoFechaDb(CDate(System.DateTime.Now.ToShortDateString))
        Dim serieFactura_ As String = ""
        Dim dtActividad As DataTable = consultar("SELECT * FROM empresa_actividades WHERE id=" & idActividad_ & "", bdComunServer)
        If dtActividad.Rows.Count > 0 Then
            If IsDBNull(dtActividad.Rows(0).Item("seriefactura")) = False Then
                serieFactura_ = dtActividad.Rows(0).Item("seriefactura")
            End If
        End If

        Dim numFacturaInt As Integer = 1
        ' The next number is the highest number among non-deleted invoices of the current calendar
        ' year with the same activity and series, plus one. For example, a maximum of 57 gives 58;
        ' no match gives a null maximum, so the number stays 1.
        Dim drMaxNumfactura As DataRow = consultar("SELECT Max(ing_facturas.numero) AS MaxDenumero FROM ing_facturas " & " WHERE fecha Between '" & System.DateTime.Now.Year & "-01-1' AND '" & System.DateTime.Now.Year & "-12-31' " & "And idactividad=" & idActividad_ & " And serie='" & textoSql(serieFactura_) & "' AND papelera=0", bdEmpresaServer).Rows(0)
        If IsDBNull(drMaxNumfactura.Item("MaxDenumero")) = False Then
            numFacturaInt = Val(drMaxNumfactura.Item("MaxDenumero")) + 1
        End If

        Dim idCliente_ As Integer = lbidcliente.Text
        Dim cif_ As String = txtCif.Text
        Dim cliente_ As String = txtNombreCliente.Text
        Dim formaPago_ As String = txtFormaPago.Text
        Dim numpagos_ As Integer = txtPlazos.Value
        Dim pago1_ As String = txtPlazo1.Text
        Dim pago2_ As String = txtPlazo2.Text
        Dim pago3_ As String = txtPlazo3.Text
        Dim pago4_ As String = txtPlazo4.Text
        Dim iban_ As String = txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text
        Dim imprimircuenta_ As Boolean = chImprIbam.Checked
        Dim obra_ As String = txtObra.Text

        Dim bIgic As Boolean = chIgic.Checked
        ' The INSERT and LAST_INSERT_ID run in one batch, so the returned row holds the new
        ' invoice id. Boolean values are concatenated as True/False text, contabilizado starts at
        ' 0 and ejec at 1.
        Dim maxid As Integer = consultar("INSERT INTO ing_facturas(fecha, numero, serie, " & "idcliente, cif, cliente, obra, formapago, numpagos, pago1, pago2, pago3, pago4, " & "iban, imprimircuentaempresa, contabilizado, idExencionIva, exencionIva, " & "idactividad, ejec, igic, sincronizado)" & "VALUES ('" & fechaFactura_ & "', '" & numFacturaInt & "', '" & textoSql(serieFactura_) & "', " & "'" & idCliente_ & "', '" & textoSql(cif_) & "', '" & textoSql(cliente_) & "', '" & textoSql(obra_) & "', '" & textoSql(formaPago_) & "', " & numpagos_ & ", '" & textoSql(pago1_) & "', '" & textoSql(pago2_) & "', '" & textoSql(pago3_) & "', '" & textoSql(pago4_) & "', " & "'" & textoSql(iban_) & "', " & imprimircuenta_ & ", 0, 0, '', " & "" & idActividad_ & ", 1, " & bIgic & ", '" & formatoFechaHoraDb(Date.Now) & "'); SELECT LAST_INSERT_ID() AS Maxid", bdEmpresaServer).Rows(0)("Maxid")

        'Partidas editor
        execSql("DELETE FROM ing_facturaspartidas WHERE idfactura=" & maxid & " ", bdEmpresaServer)
        ' The GENERAL VAT rate is looked up for the invoice date and applied to every line.
        Dim dIvaGeneral As Decimal = ivaValor("GENERAL", fechaFactura_)
        Dim dGastosIndirectos As Decimal = 0
        ' Indirect costs are spread evenly over the tasks; for example, 300 over 4 tasks adds 75
        ' to each task's price. With no tasks, no lines are written and the indirect costs are not
        ' used.
        If IsDBNull(drGastosInd.Item("GastosIndirectos")) = False AndAlso dtTareas.Rows.Count > 0 Then
            dGastosIndirectos = drGastosInd.Item("GastosIndirectos") / dtTareas.Rows.Count
        End If

        For i = 0 To dtTareas.Rows.Count - 1
            Dim referencia_ As String = ""
            Dim concepto_ As String = dtTareas.Rows(i).Item("nombre")
            Dim detalle_ As String = detalle(dtTareas.Rows(i))
            Dim cantidad_ As Decimal = 1
            Dim precio_ As Decimal = dtTareas.Rows(i).Item("costeTotal") + dGastosIndirectos
            Dim subtotal_ As Decimal = cantidad_ * precio_
            Dim dto_ As Decimal = 0
            Dim total_ As Decimal = subtotal_
            Dim iva_ As Decimal = dIvaGeneral
            ' With quantity 1 and no discount, the line total equals the price. For example, a
            ' price of 175 at a rate of 21 gives a VAT amount of 36.75.
            Dim cuotaiva_ As Decimal = (total_ * iva_) / 100
            Dim retencion_ As Decimal = 0
            Dim cuotaRetencion_ As Decimal = 0
            ' orden starts at 0 and follows the task query's order, by start date and then id.
            execSql("INSERT INTO ing_facturaspartidas " & "(orden, idfactura, referencia, concepto, detalle, cantidad, precio, subtotal, dto, total, " & "iva, cuotaiva, retencion, cuotaretencion) VALUES " & "(" & i & ", " & maxid & ", '" & referencia_ & "', '" & textoSql(concepto_) & "', '" & textoSql(detalle_) & "', " & "'" & formatoDecimalDb(cantidad_) & "', '" & formatoDecimalDb(precio_) & "', '" & formatoDecimalDb(subtotal_) & "', " & "'" & formatoDecimalDb(dto_) & "', '" & formatoDecimalDb(total_) & "', '" & formatoDecimalDb(iva_) & "', " & "'" & formatoDecimalDb(cuotaiva_) & "', '" & formatoDecimalDb(retencion_) & "', '" & formatoDecimalDb(cuotaRetencion_) & "')", bdEmpresaServer)

        Next

        Return maxid
    End Function
    ''' <summary>
    ''' Returns the task description, or an empty string when it is null, so the insert always gets
    ''' text.
    ''' </summary>
    Private Function detalle(ByVal rwTarea As DataRow) As String
        Dim detalle_ As String = ""
        If IsDBNull(rwTarea.Item("descripcion")) = False Then detalle_ = rwTarea.Item("descripcion")
        Return detalle_
    End Function
    Private Function textoSql(ByVal valor As String) As String
        ' Doubles each single quote so the value stays inside the quoted SQL literal it is
        ' concatenated into.
        Return Replace(valor, "'", "''")
    End Function

End Class
