' Handles the materials side of the mechanic work-order editor, and the save that writes the whole
' order to the company database. An inline panel edits one material at a time:
' mostrarEditorMaterial opens it and disables lvMateriales, gravarMaterial writes the fields back
' as a new row or over the row index held in lbFilaMaterial, and calcularTotalesMateriales
' rebuilds the per-rate VAT summary in lvTotalesMateriales. Rows in lvMateriales use columns 1 to
' 10 for referencia, concepto, cantidad, precio, subtotal, dto, total, iva, tipoiva and
' idproducto, and guardar reads those same positions back. When the form closes, unless chBloqueo
' is checked, guardar inserts or updates the header row in ing_ordenestrabajo and then replaces
' the order's service and material lines in the database with the current contents of lvOrdenes
' and lvMateriales.
Partial Public Class frmEditarOrdenTrabajoMecanica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keeps lbtipoIvaOrden in step with the chosen rate. ivaTipo gets the rate and the order date,
    ''' so the type found depends on when the order is dated. gravarOrden stores this label in
    ''' column 9.
    ''' </summary>
    Private Sub txtIvaPartida_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtIvaOrden.SelectedIndexChanged
        lbtipoIvaOrden.Text = ivaTipo(txtIvaOrden.Text, formatoFechaDb(txtFecha.Text + lbejercicio.Text))
    End Sub

    ''' <summary>
    ''' A close saves the form unless chBloqueo is checked, in which case edits are not written. The
    ''' form is disposed either way.
    ''' </summary>
    Private Sub frmEditarOrdenTrabajoMecanica_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If chBloqueo.Checked = False Then
            guardar()
        End If
        Me.Dispose()
    End Sub

    Private Sub guardar()

        ' Nothing is written for a new order that has no service or material lines. An existing
        ' order (lbid set) is saved even when both lists are empty, which clears all its lines in
        ' the database.
        If (lvOrdenes.Items.Count <> 0 Or lvMateriales.Items.Count <> 0 Or lbid.Text <> "") Then
            ' txtFecha holds day and month as dd/MM and lbejercicio holds a slash and the year, so
            ' the concatenation is a full dd/MM/yyyy date for formatoFechaDb.
            Dim fechaDB As String = formatoFechaDb(txtFecha.Text + lbejercicio.Text)
            ' Single quotes are doubled because the values are spliced into SQL string literals.
            Dim numero As String = txtNumero.Text.Replace("'", "''")
            Dim serie As String = ""
            Dim idvehiculo As Integer = txtVehiculo.SelectedValue
            Dim kilometros As String = txtKilometros.Text.Replace("'", "''")
            Dim idcliente As Integer = lbidcliente.Text
            Dim concepto As String = ""
            ' A blank total box leaves its variable at the Decimal default of 0. Non-blank text is
            ' converted by VB's implicit conversion using the current culture.
            Dim totalServicios As Decimal
            Dim totalMateriales As Decimal
            Dim total As Decimal
            If txtTotalServ.Text <> "" Then
                totalServicios = txtTotalServ.Text
            End If
            If txtTotalMater.Text <> "" Then
                totalMateriales = txtTotalMater.Text
            End If
            If txtTotalOrd.Text <> "" Then
                total = txtTotalOrd.Text
            End If
            Dim idactividad As Integer = txtActividad.SelectedValue

            ' Records the moment of this save in the sincronizado column, on both insert and
            ' update.
            Dim sincronizado As String = formatoFechaHoraDb(Date.Now)

            'si lbId.Text = "" entonces es insertar
            If lbid.Text = "" Then
                ' An empty lbid means the order has never been saved, so a new header row is
                ' inserted.
                execSql("INSERT INTO ing_ordenestrabajo (fecha, numero, serie, idVehiculo, kilometros, idcliente, concepto, totalServicios, totalMateriales, total,  idactividad, sincronizado)" + vbCrLf +
                        "VALUES ('" + fechaDB + "', '" + numero + "', '" + serie + "', " & idvehiculo & ", '" + kilometros + "', " & idcliente & ", '" + concepto + "', '" + formatoDecimalDb(totalServicios) + "', '" + formatoDecimalDb(totalMateriales) + "', '" + formatoDecimalDb(total) + "', " & idactividad & ",  '" + sincronizado + "')", bdEmpresaServer)
                ' The new id is read back as the highest id in the table and kept in lbid. The
                ' line inserts below use it, and so does any later save, which then takes the
                ' UPDATE branch.
                lbid.Text = consultar("SELECT MAX(id) FROM ing_ordenestrabajo", bdEmpresaServer).Rows(0)(0)
            Else
                'si no, es actualizar
                execSql("UPDATE ing_ordenestrabajo" + vbCrLf +
                      "SET fecha='" + fechaDB + "', numero='" + numero + "', serie='" + serie + "', idVehiculo=" & idvehiculo & ", kilometros='" + kilometros + "', idcliente=" & idcliente & ", concepto='" + concepto + "', totalServicios='" + formatoDecimalDb(totalServicios) + "', totalMateriales='" + formatoDecimalDb(totalMateriales) + "', total='" + formatoDecimalDb(total) + "', idactividad=" & idactividad & ",  sincronizado='" + sincronizado + "' " + vbCrLf +
                      "WHERE id=" + lbid.Text & "", bdEmpresaServer)
            End If

            ' Lines are not updated in place. All service lines of the order are deleted and
            ' reinserted from lvOrdenes, so the orden column becomes the list position and the ids
            ' held in column 0 are not read. Each service line is also passed to
            ' modAlmacen.guardarProducto with type Servicio and unit Uds.
            execSql("DELETE FROM ing_ordenestrabajoOrden WHERE idOrdenTrabajo=" + lbid.Text & "", bdEmpresaServer)
            For j As Integer = 0 To lvOrdenes.Items.Count - 1
                Dim k As Integer = j
                Dim referencia As String = lvOrdenes.Items(j).SubItems(1).Text
                Dim concepto_2 As String = lvOrdenes.Items(j).SubItems(2).Text
                Dim detalle As String = ""
                Dim cantidad As Decimal
                ' A blank cell is stored as 0 rather than being converted, which would fail on an
                ' empty string. The same rule holds for every numeric column below.
                If lvOrdenes.Items(j).SubItems(3).Text <> "" Then
                    cantidad = lvOrdenes.Items(j).SubItems(3).Text
                Else
                    cantidad = 0
                End If
                Dim precio As Decimal
                If lvOrdenes.Items(j).SubItems(4).Text <> "" Then
                    precio = lvOrdenes.Items(j).SubItems(4).Text
                Else
                    precio = 0
                End If
                Dim subtotal As Decimal
                If lvOrdenes.Items(j).SubItems(5).Text <> "" Then
                    subtotal = lvOrdenes.Items(j).SubItems(5).Text
                Else
                    subtotal = 0
                End If
                Dim dto As Decimal
                If lvOrdenes.Items(j).SubItems(6).Text <> "" Then
                    dto = lvOrdenes.Items(j).SubItems(6).Text
                Else
                    dto = 0
                End If
                Dim total_2 As Decimal
                If lvOrdenes.Items(j).SubItems(7).Text <> "" Then
                    total_2 = lvOrdenes.Items(j).SubItems(7).Text
                Else
                    total_2 = 0
                End If
                Dim iva As Decimal
                If lvOrdenes.Items(j).SubItems(8).Text <> "" Then
                    iva = lvOrdenes.Items(j).SubItems(8).Text
                Else
                    iva = 0
                End If
                Dim tipoiva As String = lvOrdenes.Items(j).SubItems(9).Text
                execSql("INSERT INTO ing_ordenestrabajoOrden (orden, idOrdenTrabajo, referencia, concepto, detalle, cantidad, precio, subtotal, dto, total, iva, tipoiva)" + vbCrLf +
                      "VALUES (" & k & ", " + lbid.Text + " , '" + referencia.Replace("'", "''") + "', '" + concepto_2.Replace("'", "''") + "', '" + detalle + "', '" + formatoDecimalDb(cantidad) + "', '" + formatoDecimalDb(precio) + "', '" + formatoDecimalDb(subtotal) + "', '" + formatoDecimalDb(dto) + "', '" + formatoDecimalDb(total_2) + "', '" + formatoDecimalDb(iva) + "', '" + tipoiva + "')", bdEmpresaServer)


                ' grabar artículo si no està en almacen 
                Call modAlmacen.guardarProducto(referencia, concepto_2, detalle, formatoDecimalDb(precio), tipoiva, "", txtFecha.Text + lbejercicio.Text, "Servicio", "Uds.")

            Next

            ' Materials follow the same delete-and-reinsert rule as services, and each row also
            ' carries its idproducto.
            execSql("DELETE FROM ing_ordenestrabajoMateriales WHERE idOrdenTrabajo=" + lbid.Text & "", bdEmpresaServer)
            For j As Integer = 0 To lvMateriales.Items.Count - 1
                Dim k As Integer = j
                Dim referencia As String = lvMateriales.Items(j).SubItems(1).Text
                Dim concepto_2 As String = lvMateriales.Items(j).SubItems(2).Text 'concepto
                Dim cantidad As Decimal
                If lvMateriales.Items(j).SubItems(3).Text <> "" Then
                    cantidad = lvMateriales.Items(j).SubItems(3).Text
                Else
                    cantidad = 0
                End If
                Dim precio As Decimal
                If lvMateriales.Items(j).SubItems(4).Text <> "" Then
                    precio = lvMateriales.Items(j).SubItems(4).Text
                Else
                    precio = 0
                End If
                Dim subtotal As Decimal
                If lvMateriales.Items(j).SubItems(5).Text <> "" Then
                    subtotal = lvMateriales.Items(j).SubItems(5).Text
                Else
                    subtotal = 0
                End If
                Dim dto As Decimal
                If lvMateriales.Items(j).SubItems(6).Text <> "" Then
                    dto = lvMateriales.Items(j).SubItems(6).Text
                Else
                    dto = 0
                End If

                Dim totalMaterial As Decimal
                If lvMateriales.Items(j).SubItems(7).Text <> "" Then
                    totalMaterial = lvMateriales.Items(j).SubItems(7).Text
                Else
                    totalMaterial = 0
                End If

                Dim iva As Decimal
                If lvMateriales.Items(j).SubItems(8).Text <> "" Then
                    iva = lvMateriales.Items(j).SubItems(8).Text
                Else
                    iva = 0
                End If
                Dim tipoiva As String = lvMateriales.Items(j).SubItems(9).Text
                ' Column 10 holds idProducto, either loaded by cargarDatos or copied from
                ' lbIdProducto by gravarMaterial, where limpiarMaterial leaves 0 for a line with
                ' no product. It must parse as a whole number.
                Dim idproducto As Integer = lvMateriales.Items(j).SubItems(10).Text

                execSql("INSERT INTO ing_ordenestrabajoMateriales (orden, idOrdenTrabajo, idproducto, referencia, concepto, cantidad, precio, subtotal, dto,  total, iva, tipoiva)" + vbCrLf +
                      "VALUES (" & k & ", " + lbid.Text + " , " & idproducto & ", '" + referencia.Replace("'", "''") + "',  '" + concepto_2.Replace("'", "''") + "', '" + formatoDecimalDb(cantidad) + "', '" + formatoDecimalDb(precio) + "', '" + formatoDecimalDb(subtotal) + "', '" + formatoDecimalDb(dto) + "', '" + formatoDecimalDb(totalMaterial) + "', '" + formatoDecimalDb(iva) + "', '" + tipoiva + "')", bdEmpresaServer)

            Next

            ' When actualizarEspecificacionOrdenTrabajo is set, the text of txtEspecificaciones is
            ' written to the active company's row in the common database, not to the order.
            If actualizarEspecificacionOrdenTrabajo = True Then
                execSql("UPDATE empresas SET especificacionOrdenTrabajo='" + txtEspecificaciones.Text.Replace("'", "''") + "' WHERE id=" & IDEMPRESAACTIVA & "", bdComunServer)
            End If

        End If

    End Sub

    ''' <summary>
    ''' F4 in either txtCif or txtKilometros runs buscarCliente.
    ''' </summary>
    Private Sub txtCif_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCif.KeyDown, txtKilometros.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarCliente()
        End Select
    End Sub
    Private Sub btnAñadirMaterial_Click(sender As Object, e As EventArgs) Handles btnAñadirMaterial.Click
        ' Materials can only be added once a client is chosen, because lbidcliente still holds 0
        ' before that.
        If lbidcliente.Text = 0 Then
            MsgBox("Debe seleccionar el cliente", MsgBoxStyle.Information, "Aviso")
            txtCif.Select()
        Else
            ' The editor starts with the default rate taken from frmPrincipal.lbTipoIva, as valid
            ' on the order date.
            txtIvaMaterial.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(txtFecha.Text + lbejercicio.Text))
            mostrarEditorMaterial()
            txtReferenciaMaterial.Select()
        End If
    End Sub
    ''' <summary>
    ''' Disabling lvMateriales while the panel is open keeps the index in lbFilaMaterial pointing at
    ''' the row being edited.
    ''' </summary>
    Private Sub mostrarEditorMaterial()
        pnEditarMaterial.Top = 0
        pnEditarMaterial.Visible = True
        lvMateriales.Enabled = False
    End Sub
    Private Sub btnModificarMaterial_Click(sender As Object, e As EventArgs) Handles btnModificarMaterial.Click
        modificarMaterial()
    End Sub
    ''' <summary>
    ''' Copies the first selected row into the editor and stores its index in lbFilaMaterial, so
    ''' gravarMaterial overwrites that row instead of appending one.
    ''' </summary>
    Private Sub modificarMaterial()
        If lvMateriales.SelectedItems.Count <> 0 Then
            Dim i As Integer = lvMateriales.SelectedIndices(0)
            lbFilaMaterial.Text = i
            txtReferenciaMaterial.Text = lvMateriales.Items(i).SubItems(1).Text
            txtConceptoMaterial.Text = lvMateriales.Items(i).SubItems(2).Text
            txtCantidadMaterial.Text = lvMateriales.Items(i).SubItems(3).Text
            txtPrecioMaterial.Text = lvMateriales.Items(i).SubItems(4).Text
            txtSubtotalMaterial.Text = lvMateriales.Items(i).SubItems(5).Text
            txtDtoMaterial.Text = lvMateriales.Items(i).SubItems(6).Text
            txtTotalMaterial.Text = lvMateriales.Items(i).SubItems(7).Text
            txtIvaMaterial.Text = lvMateriales.Items(i).SubItems(8).Text
            lbIdProducto.Text = lvMateriales.Items(i).SubItems(10).Text
            mostrarEditorMaterial()
        End If
    End Sub
    Private Sub btnEliminarMaterial_Click(sender As Object, e As EventArgs) Handles btnEliminarMaterial.Click
        eliminarMaterial()
    End Sub
    ''' <summary>
    ''' Only the first selected row is removed, and only after a Yes answer.
    ''' </summary>
    Private Sub eliminarMaterial()
        If lvMateriales.SelectedItems.Count <> 0 Then
            Dim rpta As Integer
            rpta = MsgBox("¿Esta seguro que quiere borrar el material seleccionado?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso")
            If rpta = vbYes Then
                Dim i As Integer = lvMateriales.SelectedIndices(0)
                lvMateriales.Items.RemoveAt(i)
                lvMateriales.Refresh()
            End If

            ' The totals are rebuilt whether or not the row was removed.
            calcularTotalesMateriales()

        End If
    End Sub
    Private Sub btnAceptarMaterial_Click(sender As Object, e As EventArgs) Handles btnAceptarMaterial.Click
        gravarMaterial()
    End Sub
    ''' <summary>
    ''' A blank concept stops the save and returns focus to the concept box. Otherwise the editor is
    ''' stored into lvMateriales and the totals are rebuilt.
    ''' </summary>
    Private Sub gravarMaterial()
        If txtConceptoMaterial.Text = "" Then
            MsgBox("Debe poner el concepto del material", MsgBoxStyle.Information, "Aviso")
            txtConceptoMaterial.Select()
        Else

            Dim idproducto As Integer = lbIdProducto.Text
            Dim referencia As String = txtReferenciaMaterial.Text
            Dim concepto As String = txtConceptoMaterial.Text
            Dim cantidad As String

            ' A filled numeric field is reformatted with FormatNumber. A blank one stays blank, so
            ' guardar and the totals read it as 0.
            If txtCantidadMaterial.Text <> "" Then
                cantidad = FormatNumber(txtCantidadMaterial.Text)
            Else
                cantidad = ""
            End If

            Dim precio As String
            If txtPrecioMaterial.Text <> "" Then
                precio = FormatNumber(txtPrecioMaterial.Text)
            Else
                precio = ""
            End If

            Dim subtotal As String
            If txtSubtotalMaterial.Text <> "" Then
                subtotal = FormatNumber(txtSubtotalMaterial.Text)
            Else
                subtotal = ""
            End If
            Dim dto As String
            If txtDtoMaterial.Text <> "" Then
                dto = FormatNumber(txtDtoMaterial.Text)
            Else
                dto = ""
            End If

            Dim total As String = ""
            Dim iva As String = ""
            ' A line with no total gets a blank iva, so calcularTotalesMateriales groups it under
            ' rate 0.
            If txtTotalMaterial.Text <> "" Then
                total = FormatNumber(txtTotalMaterial.Text)
                iva = txtIvaMaterial.Text
            End If
            Dim tipoiva As String = lbTipoIvaMaterial.Text

            Dim i As Integer
            ' Count is read before Add so that i is the new item's index. Column 0 holds 0 for a
            ' new line, and the subitems fill columns 1 to 10.
            If lbFilaMaterial.Text = "" Then ' material nuevo
                i = lvMateriales.Items.Count
                With lvMateriales
                    .Items.Add(0)
                    .Items(i).SubItems.Add(referencia)
                    .Items(i).SubItems.Add(concepto)
                    .Items(i).SubItems.Add(cantidad)
                    .Items(i).SubItems.Add(precio)
                    .Items(i).SubItems.Add(subtotal)
                    .Items(i).SubItems.Add(dto)
                    .Items(i).SubItems.Add(total)
                    .Items(i).SubItems.Add(iva)
                    .Items(i).SubItems.Add(tipoiva)
                    .Items(i).SubItems.Add(idproducto)
                End With
                ' After an add the panel stays open with cleared fields for the next material,
                ' whereas an edit closes it through cancelarMaterial.
                limpiarMaterial()
                txtReferenciaMaterial.Select()
            Else 'editar material
                ' The stored text is converted back to the row index to overwrite.
                i = lbFilaMaterial.Text
                With lvMateriales
                    .Items(i).SubItems(1).Text = referencia
                    .Items(i).SubItems(2).Text = concepto
                    .Items(i).SubItems(3).Text = cantidad
                    .Items(i).SubItems(4).Text = precio
                    .Items(i).SubItems(5).Text = subtotal
                    .Items(i).SubItems(6).Text = dto
                    .Items(i).SubItems(7).Text = total
                    .Items(i).SubItems(8).Text = iva
                    .Items(i).SubItems(9).Text = tipoiva
                    .Items(i).SubItems(10).Text = idproducto
                End With
                cancelarMaterial()
            End If

            calcularTotalesMateriales()

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds lvTotalesMateriales from scratch with one row per distinct VAT rate (base in column
    ''' 1, rate in 2, VAT in 3, base plus VAT in 4), then sums column 4 into txtTotalMateriales. For
    ''' example, material totals of 100 at 21, 40 at 10 and 50 at 21 give rows 150, 21, 31,5, 181,5
    ''' and 40, 10, 4, 44, for a grand total of 225,5.
    ''' </summary>
    Friend Sub calcularTotalesMateriales()

        lvTotalesMateriales.Items.Clear()
        Dim total As Double
        For i As Integer = 0 To lvMateriales.Items.Count - 1

            Dim totalmaterial As Double
            If lvMateriales.Items(i).SubItems(7).Text <> "" Then
                totalmaterial = lvMateriales.Items(i).SubItems(7).Text
            Else
                totalmaterial = 0
            End If
            Dim ivamaterial As Double
            If lvMateriales.Items(i).SubItems(8).Text <> "" Then
                ivamaterial = lvMateriales.Items(i).SubItems(8).Text
            Else
                ivamaterial = 0
            End If

            ' buscar en lvtotales si existe   totalmaterial y si tiene el mismo iva , y si lo tiene sumar total y calcular nuevo iva
            Dim encontrado As Boolean = False
            ' Looks for a summary row whose rate equals this line's rate exactly as a Double.
            ' Because the stored base is read back from formatted text, it is rounded to
            ' FormatNumber's decimals each time a line is added.
            For j As Integer = 0 To lvTotalesMateriales.Items.Count - 1
                Dim totalFila As Double
                If lvTotalesMateriales.Items(j).SubItems(1).Text <> "" Then
                    totalFila = lvTotalesMateriales.Items(j).SubItems(1).Text
                Else
                    totalFila = 0
                End If
                Dim ivaFila As Double
                If lvTotalesMateriales.Items(j).SubItems(2).Text <> "" Then
                    ivaFila = lvTotalesMateriales.Items(j).SubItems(2).Text
                Else
                    ivaFila = 0
                End If
                If ivamaterial = ivaFila Then
                    totalFila += totalmaterial
                    ' VAT is recomputed on the whole accumulated base rather than summed line by
                    ' line.
                    Dim ivaCalculado As Double = (totalFila * ivaFila) / 100
                    If totalFila <> 0 Then
                        lvTotalesMateriales.Items(j).SubItems(1).Text = FormatNumber(totalFila)
                    Else
                        lvTotalesMateriales.Items(j).SubItems(1).Text = ""
                    End If
                    If ivaCalculado <> 0 Then
                        lvTotalesMateriales.Items(j).SubItems(3).Text = FormatNumber(ivaCalculado)
                    Else
                        lvTotalesMateriales.Items(j).SubItems(3).Text = ""
                    End If
                    ' Column 4 is always written, even as zero, because the final sum converts it
                    ' with no check for blank.
                    lvTotalesMateriales.Items(j).SubItems(4).Text = FormatNumber(totalFila + ivaCalculado) ' total

                    encontrado = True
                    Exit For
                End If
            Next
            ' No row has this rate yet, so one is appended with a blank first column.
            If encontrado = False Then
                Dim ivaCalculado As Double
                ivaCalculado = (totalmaterial * ivamaterial) / 100
                Dim index As Integer = lvTotalesMateriales.Items.Count
                lvTotalesMateriales.Items.Add("")

                If totalmaterial <> 0 Then
                    lvTotalesMateriales.Items(index).SubItems.Add(FormatNumber(totalmaterial))
                Else
                    lvTotalesMateriales.Items(index).SubItems.Add("")
                End If
                If ivamaterial <> 0 Then
                    lvTotalesMateriales.Items(index).SubItems.Add(FormatNumber(ivamaterial))
                Else
                    lvTotalesMateriales.Items(index).SubItems.Add("")
                End If
                If ivaCalculado <> 0 Then
                    lvTotalesMateriales.Items(index).SubItems.Add(FormatNumber(ivaCalculado))
                Else
                    lvTotalesMateriales.Items(index).SubItems.Add("")
                End If
                lvTotalesMateriales.Items(index).SubItems.Add(FormatNumber(totalmaterial + ivaCalculado)) ' total
            End If

        Next

        ' sacar el total 
        For j As Integer = 0 To lvTotalesMateriales.Items.Count - 1
            ' Each column 4 text is converted to Double by the addition itself.
            total += lvTotalesMateriales.Items(j).SubItems(4).Text
        Next

        txtTotalMateriales.Text = FormatNumber(total)

    End Sub
    Private Sub btnCancelarMaterial_Click(sender As Object, e As EventArgs) Handles btnCancelarMaterial.Click
        cancelarMaterial()
    End Sub
    ''' <summary>
    ''' Closes the panel, re-enables the list and resets the editor, including lbFilaMaterial, so
    ''' the next save counts as a new line.
    ''' </summary>
    Private Sub cancelarMaterial()
        pnEditarMaterial.Visible = False
        lvMateriales.Enabled = True
        limpiarMaterial()
    End Sub
    ''' <summary>
    ''' Resets lbIdProducto to 0 and lbFilaMaterial to blank, then resets the VAT box to the default
    ''' rate for the order date.
    ''' </summary>
    Private Sub limpiarMaterial()
        lbIdProducto.Text = 0
        lbFilaMaterial.Text = ""

        txtReferenciaMaterial.Text = ""
        txtConceptoMaterial.Text = ""
        txtCantidadMaterial.Text = ""
        txtPrecioMaterial.Text = ""
        txtSubtotalMaterial.Text = ""
        txtDtoMaterial.Text = ""

        txtTotalMaterial.Text = ""
        txtIvaMaterial.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(txtFecha.Text + lbejercicio.Text))
    End Sub
    ''' <summary>
    ''' Keeps lbTipoIvaMaterial, which gravarMaterial stores in column 9, matched to the chosen rate
    ''' as of the order date.
    ''' </summary>
    Private Sub txtIvaMaterial_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtIvaMaterial.SelectedIndexChanged
        lbTipoIvaMaterial.Text = ivaTipo(txtIvaMaterial.Text, formatoFechaDb(txtFecha.Text + lbejercicio.Text))
    End Sub
    ''' <summary>
    ''' Runs on every key release in cantidad, precio or dto, and any non-numeric text counts as 0.
    ''' For example, 3 at 20 with dto 5 gives a subtotal of 60 and a total of 57. A zero result
    ''' leaves its box blank.
    ''' </summary>
    Private Sub calcularMaterial()
        Dim cantidad As Double
        If IsNumeric(txtCantidadMaterial.Text) Then
            cantidad = txtCantidadMaterial.Text
        Else
            cantidad = 0
        End If
        Dim precio As Double
        If IsNumeric(txtPrecioMaterial.Text) Then
            precio = txtPrecioMaterial.Text
        Else
            precio = 0
        End If
        Dim dto As Double
        If IsNumeric(txtDtoMaterial.Text) Then
            dto = txtDtoMaterial.Text
        Else
            dto = 0
        End If

        Dim subtotal As Double
        Dim total As Double
        subtotal = cantidad * precio
        total = subtotal - ((subtotal * dto) / 100)

        txtSubtotalMaterial.Text = If(subtotal <> 0, FormatNumber(subtotal), "")
        txtTotalMaterial.Text = If(total <> 0, FormatNumber(total), "")
    End Sub
    Private Sub txtcantidadMaterial_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCantidadMaterial.KeyUp
        calcularMaterial()
    End Sub
    Private Sub txtPrecioMaterial_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPrecioMaterial.KeyUp
        calcularMaterial()
    End Sub
    Private Sub txtDtoMaterial_KeyUp(sender As Object, e As KeyEventArgs) Handles txtDtoMaterial.KeyUp
        calcularMaterial()
    End Sub
    ''' <summary>
    ''' Enter in the reference or concept box saves the line, and setting Handled stops the
    ''' keystroke from reaching the box.
    ''' </summary>
    Private Sub txtConceptoMaterial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtConceptoMaterial.KeyPress, txtReferenciaMaterial.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then
            gravarMaterial()
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter in any numeric box saves the line, just as it does in the text boxes.
    ''' </summary>
    Private Sub txtCantidadPrecioMaterial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidadMaterial.KeyPress, txtPrecioMaterial.KeyPress, txtDtoMaterial.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then
            gravarMaterial()
            e.Handled = True
        End If

        'Cambia el punto por la coma
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        'Si el carácter pulsado no es un dígito, se anula
        If InStr(1, "0123456789.,-" + Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

End Class
