' Keeps the proforma's lines in lvListado, groups them into tax totals in lvTotales and stores
' both in the company database. calcularTotal rebuilds lvTotales and txtTotal from the line grid.
' gravar reads those totals back instead of recomputing them, so totals must be recalculated after
' any line change and before a save. Line edits go through a separate partida form, while deletion
' and Ctrl+arrow reordering act on lvListado directly. chBloqueo decides whether closing and
' printing save first; gravar rewrites the header, replaces every stored line and writes the
' specification text back to the active company.
Partial Public Class frmEditarProformaExt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds lvTotales from scratch, with one row per distinct combination of IVA, recargo and
    ''' retention rates, and uses each line's total column (7) as its taxable base. Example with no
    ''' recargo or retention: a line of 100 at 21% creates a row with base 100, IVA 21 and total
    ''' 121. A second line of 50 at 21% then merges into it, giving base 150, IVA 31.5 and total
    ''' 181.5.
    ''' </summary>
    Private Sub calcularTotal()
        Dim marcaRecargo = chRecargo.Checked
        lvTotales.Items.Clear()
        Dim total As Double
        ' Empty cells count as 0, so a separator row still enters the grouping with a zero base.
        For i = 0 To lvListado.Items.Count - 1
            Dim baseImponible As Double
            Dim porIva As Double
            Dim porRe As Double
            If lvListado.Items(i).SubItems(7).Text <> "" Then
                baseImponible = lvListado.Items(i).SubItems(7).Text
            Else
                baseImponible = 0
            End If
            If lvListado.Items(i).SubItems(8).Text <> "" Then
                porIva = lvListado.Items(i).SubItems(8).Text
            Else
                porIva = 0
            End If



            Dim porRet As Double
            Dim ire As Double
            If marcaRecargo Then
                ' With chRecargo checked, the recargo percentage comes from recargoValor for this
                ' line's IVA rate and the proforma date, built from txtFecha plus the exercise in
                ' lbejercicio; otherwise it is 0.
                porRe = recargoValor(porIva, formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)), 0)
            Else
                porRe = 0
            End If


            If lvListado.Items(i).SubItems(9).Text <> "" Then
                porRet = lvListado.Items(i).SubItems(9).Text
            Else
                porRet = 0
            End If

            Dim encontrado = False
            Dim iiva As Double
            Dim ridx As Double
            ' lvTotales columns are: 1 base, 2 IVA %, 3 IVA amount, 4 recargo %, 5 recargo amount,
            ' 6 retention %, 7 retention amount, 8 row total. Only the base and the three rates
            ' are read back here; the amounts are recomputed. An empty rate cell reads as 0, so it
            ' matches a line with a 0 rate.
            For j = 0 To lvTotales.Items.Count - 1
                Dim tbi As Double
                If lvTotales.Items(j).SubItems(1).Text <> "" Then
                    tbi = lvTotales.Items(j).SubItems(1).Text
                Else
                    tbi = 0
                End If

                Dim piva As Double
                If lvTotales.Items(j).SubItems(2).Text <> "" Then
                    piva = lvTotales.Items(j).SubItems(2).Text
                Else
                    piva = 0
                End If
                Dim tiva As Double
                Dim pre As Double
                If lvTotales.Items(j).SubItems(4).Text <> "" Then
                    pre = lvTotales.Items(j).SubItems(4).Text
                Else
                    pre = 0
                End If

                Dim tre As Double
                Dim tpre As Double
                If lvTotales.Items(j).SubItems(6).Text <> "" Then
                    tpre = lvTotales.Items(j).SubItems(6).Text
                Else
                    tpre = 0
                End If

                ' BUSCAR PARTIDA CON EL MISMO TIPO DE IVA
                If porIva = piva And porRe = pre And porRet = tpre Then
                    ' On a match, every amount is recomputed from the new accumulated base rather
                    ' than added line by line, and a zero amount is written as an empty cell.
                    tbi = tbi + baseImponible
                    tiva = tbi * piva / 100
                    tre = tbi * pre / 100
                    ' Retention is negated so that it subtracts in the row total: a base of 100 at
                    ' 15% gives -15.
                    Dim tire As Double = tbi * tpre / 100 * (-1)
                    If tbi <> 0 Then
                        lvTotales.Items(j).SubItems(1).Text = FormatNumber(tbi)
                    Else
                        lvTotales.Items(j).SubItems(1).Text = ""
                    End If
                    If tiva <> 0 Then
                        lvTotales.Items(j).SubItems(3).Text = FormatNumber(tiva)
                    Else
                        lvTotales.Items(j).SubItems(3).Text = ""

                    End If
                    If tre <> 0 Then
                        lvTotales.Items(j).SubItems(5).Text = FormatNumber(tre)
                    Else
                        lvTotales.Items(j).SubItems(5).Text = ""
                    End If
                    If tire <> 0 Then
                        lvTotales.Items(j).SubItems(7).Text = FormatNumber(tire)
                    Else
                        lvTotales.Items(j).SubItems(7).Text = ""
                    End If
                    lvTotales.Items(j).SubItems(8).Text = FormatNumber(tbi + tiva + tre + tire)
                    encontrado = True
                    Exit For

                End If

            Next

            ' NO HA ENCONTRADO NADA ENTONCES CREA UNA NUEVA PARTIDA
            If encontrado = False Then
                ' No group matched, so a new row is appended with this line's base and rates,
                ' following the same sign and empty-cell rules as the merge branch.
                iiva = baseImponible * porIva / 100
                ire = baseImponible * porRe / 100
                ridx = baseImponible * porRet / 100 * (-1)
                ' idx is the new row's index, taken before Add; the subitems are then appended in
                ' column order 1 to 8 after the empty Text.
                Dim idx = lvTotales.Items.Count
                lvTotales.Items.Add("")
                If baseImponible <> 0 Then
                    lvTotales.Items(idx).SubItems.Add(FormatNumber(baseImponible))
                Else
                    lvTotales.Items(idx).SubItems.Add("")
                End If
                If porIva <> 0 Then
                    lvTotales.Items(idx).SubItems.Add(FormatNumber(porIva))
                Else
                    lvTotales.Items(idx).SubItems.Add("")
                End If

                If iiva <> 0 Then
                    lvTotales.Items(idx).SubItems.Add(FormatNumber(iiva))
                Else
                    lvTotales.Items(idx).SubItems.Add("")
                End If

                If porRe <> 0 Then
                    lvTotales.Items(idx).SubItems.Add(FormatNumber(porRe))
                Else
                    lvTotales.Items(idx).SubItems.Add("")
                End If
                If ire <> 0 Then
                    lvTotales.Items(idx).SubItems.Add(FormatNumber(ire))
                Else
                    lvTotales.Items(idx).SubItems.Add("")
                End If
                If porRet <> 0 Then
                    lvTotales.Items(idx).SubItems.Add(FormatNumber(porRet))
                Else
                    lvTotales.Items(idx).SubItems.Add("")
                End If
                If ridx <> 0 Then
                    lvTotales.Items(idx).SubItems.Add(FormatNumber(ridx))
                Else
                    lvTotales.Items(idx).SubItems.Add("")
                End If
                ' Column 8 is filled even when it is 0, which the grand-total loop below relies on
                ' because it converts that cell without an empty check.
                lvTotales.Items(idx).SubItems.Add(FormatNumber(baseImponible + iiva + ire + ridx))
            End If
        Next

        ' CALCULO EL TOTAL
        For i = 0 To lvTotales.Items.Count - 1
            ' Row totals are read back from their formatted text, so the grand total sums the
            ' values as FormatNumber displays them.
            total = total + lvTotales.Items(i).SubItems(8).Text
        Next
        ' txtTotal is the value gravar stores as the proforma total; cargarVencimientos is called
        ' only after it has been set.
        txtTotal.Text = FormatNumber(total)

        ' CALCULO LOS VENCIMIENTOS SI LOS HAY
        cargarVencimientos()
    End Sub

    ''' <summary>
    ''' Toggling recargo changes the rates used for grouping, so the whole totals grid is rebuilt.
    ''' </summary>
    Private Sub chRecargo_CheckedChanged(sender As Object, e As EventArgs) Handles chRecargo.CheckedChanged
        calcularTotal()
    End Sub

    Private Sub btnModificarPartida_Click(sender As Object, e As EventArgs) Handles btnModificarPartida.Click
        modificarPartida()
    End Sub

    ''' <summary>
    ''' Works on the first selected row only and does nothing when no row is selected. It uses the
    ''' shared default instance of the partida form and shows it modally.
    ''' </summary>
    Private Sub modificarPartida()
        If lvListado.SelectedIndices.Count <> 0 Then
            Dim fmEditarPartidasproformaExt As frmEditarPartidasproformaExt = My.Forms.frmEditarPartidasproformaExt
            With fmEditarPartidasproformaExt
                ' lbFecha receives the full proforma date before cargarIvasRetenciones is called
                ' on the partida form.
                .lbFecha.Text = txtFecha.Text & lbejercicio.Text
                .cargarIvasRetenciones()
                ' The row index is handed over as text in lbFila. The subtotal and total columns
                ' are not copied; calcularPartida is called on the form before it is shown.
                Dim idx As Integer = lvListado.SelectedIndices(0)
                .lbFila.Text = idx
                .txtReferencia.Text = lvListado.Items(idx).Text
                .txtConcepto.Text = lvListado.Items(idx).SubItems(1).Text
                .txtDetalle.Text = lvListado.Items(idx).SubItems(2).Text
                .txtCantidad.Text = lvListado.Items(idx).SubItems(3).Text
                .txtPrecio.Text = lvListado.Items(idx).SubItems(4).Text
                .txtDto.Text = lvListado.Items(idx).SubItems(6).Text
                .txtIva.Text = lvListado.Items(idx).SubItems(8).Text
                .txtRet.Text = lvListado.Items(idx).SubItems(9).Text
                .calcularPartida()
                .ShowDialog()
            End With
        End If
    End Sub


    Private Sub btnEliminarPartida_Click(sender As Object, e As EventArgs) Handles btnEliminarPartida.Click
        eliminarPartida()
    End Sub

    ''' <summary>
    ''' Removes only the first selected row, after a Yes/No confirmation. Totals are then
    ''' recalculated straight away, so lvTotales and txtTotal match the remaining lines.
    ''' </summary>
    Private Sub eliminarPartida()
        If lvListado.SelectedIndices.Count <> 0 Then

            If MsgBox("¿Esta seguro que quiere borrar la partida seleccionada?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                Dim idx As Integer = lvListado.SelectedIndices(0)
                lvListado.Items.RemoveAt(idx)
                lvListado.Refresh()
                calcularTotal()
            End If

        End If
    End Sub

    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        ' A plain Delete reaches eliminarPartida even when there is a single line, while Ctrl+Up
        ' and Ctrl+Down act only with at least two lines. KeyData includes the modifiers, so an
        ' arrow without Ctrl, or with Shift added, matches no case.
        If lvListado.Items.Count > 1 OrElse e.KeyData = Keys.Delete Then
            Select Case e.KeyData
                Case Keys.Delete
                    eliminarPartida()
                Case Keys.Up Or Keys.Control
                    ' The first lambda says whether the row is already at the edge; the second
                    ' gives its new index.
                    MoverSeleccion(Function(index) index = 0, Function(index) index - 1)
                Case Keys.Down Or Keys.Control
                    MoverSeleccion(Function(index) index = lvListado.Items.Count - 1, Function(index) index + 1)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Moves the first selected row by one place. For a row at index 2, Ctrl+Up removes it,
    ''' reinserts the same item with its subitems at index 1 and reselects it. Totals are not
    ''' recalculated, since order does not change the sums, but gravar stores each line's position
    ''' as orden, so the new order is kept on save.
    ''' </summary>
    Private Sub MoverSeleccion(ByVal validacion As Func(Of Integer, Boolean), ByVal operacion As Func(Of Integer, Integer))
        If lvListado.SelectedItems.Count = 0 Then Return
        Dim item = lvListado.SelectedItems(0)
        If validacion(item.Index) = True Then
            Exit Sub
        End If
        ' newIndex is computed before RemoveAt. Moving down from index 2 in five rows removes the
        ' row, leaving four, then inserts it at 3, which is still in range.
        Dim newIndex = operacion(item.Index)
        lvListado.Items.RemoveAt(item.Index)
        lvListado.Items.Insert(newIndex, item)
        lvListado.Focus()
        lvListado.Items(newIndex).Selected = True
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarPartida()
    End Sub


    ''' <summary>
    ''' Checking disables the four group boxes. Unchecking re-enables them and hides chBloqueo, so
    ''' once unlocked the proforma cannot be locked again from this form. While the box is checked,
    ''' closing and printing skip gravar.
    ''' </summary>
    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        Dim valor As Boolean = True
        Select Case chBloqueo.Checked
            Case valor
                gb1.Enabled = False
                gb2.Enabled = False
                gb3.Enabled = False
                gb4.Enabled = False
            Case Else
                gb1.Enabled = True
                gb2.Enabled = True
                gb3.Enabled = True
                gb4.Enabled = True
                chBloqueo.Visible = False
        End Select
    End Sub


    Private Sub btnModificarEspecificaciones_Click(sender As Object, e As EventArgs) Handles btnModificarEspecificaciones.Click
        ' Toggles txtEspecificaciones between editing and read-only. Leaving edit mode through
        ' this button reloads the company's escificacionfactura and discards the typed text;
        ' Rows(0) expects the active company row to exist.
        If txtEspecificaciones.ReadOnly = True Then
            With txtEspecificaciones
                .BorderStyle = BorderStyle.Fixed3D
                .BackColor = System.Drawing.SystemColors.Window
                .ReadOnly = False
                .Focus()
            End With
            btnModificarEspecificaciones.Image = My.Resources.dialog_cancel_5
        Else
            With txtEspecificaciones
                txtEspecificaciones.Text = consultar("SELECT * FROM empresas WHERE id= " & IDEMPRESAACTIVA & "", bdComunServer).Rows(0).Item("escificacionfactura").ToString()
                .BorderStyle = BorderStyle.None
                .BackColor = Me.BackColor
                .ReadOnly = True
                .Focus()
            End With
            btnModificarEspecificaciones.Image = My.Resources.draw_freehand
        End If

    End Sub

    ''' <summary>
    ''' Closing runs gravar, with no prompt, whenever chBloqueo is unchecked, and then disposes the
    ''' form.
    ''' </summary>
    Private Sub frmEditarproformaExt_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If chBloqueo.Checked = False Then
            gravar()
        End If

        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Saving is skipped only for a proforma that is both new (lbId empty) and without lines. A new
    ''' header is inserted and its id taken as Max(id) of ing_proformas; an existing header is
    ''' updated in place. All stored lines are then deleted and reinserted from lvListado, and the
    ''' specification text is written back to the active company.
    ''' </summary>
    Private Sub gravar()

        If lvListado.Items.Count <> 0 OrElse lbId.Text <> "" Then
            ' CARGA ESTÁTICA
            Dim idactividad As Integer = txtActividad.SelectedValue
            ' CARGA CABECERA
            Dim ffecha As String = formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text))
            ' textoSql escapes text going into quoted literals; the numbers and flags are placed
            ' in the SQL unquoted.
            Dim fnumero As String = textoSql(txtNumero.Text)
            Dim fserie As String = textoSql(txtSerie.Text)
            Dim fidcliente As Integer = lbidcliente.Text
            Dim fcif As String = textoSql(txtCif.Text)
            Dim fcliente As String = textoSql(txtNombreCliente.Text)
            Dim fformapago As String = textoSql(txtFormaPago.Text)
            Dim fnumpagos As Integer = txtPlazos.Value
            Dim fpago1 As String = textoSql(txtPlazo1.Text)
            Dim fpago2 As String = textoSql(txtPlazo2.Text)
            Dim fpago3 As String = textoSql(txtPlazo3.Text)
            Dim fpago4 As String = textoSql(txtPlazo4.Text)
            ' The six account boxes are joined, without separators, into the stored iban.
            Dim fiban As String = txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text
            Dim fimprimircuentaempresa As Boolean = chImprIbam.Checked
            Dim fExenta As String = textoSql(txtObra.Text)
            ' CARGA TOTALES
            Dim fbase As Double
            Dim fiva As Double
            Dim frecargo As Double
            Dim fretencion As Double
            Dim ftotal As Double


            ' Each amount column of lvTotales is summed separately, and empty cells, which stand
            ' for zero, are skipped.
            For i = 0 To lvTotales.Items.Count - 1
                If lvTotales.Items(i).SubItems(1).Text <> "" Then
                    fbase = fbase + lvTotales.Items(i).SubItems(1).Text
                End If
                If lvTotales.Items(i).SubItems(3).Text <> "" Then
                    fiva = fiva + lvTotales.Items(i).SubItems(3).Text
                End If
                If lvTotales.Items(i).SubItems(5).Text <> "" Then
                    frecargo = frecargo + lvTotales.Items(i).SubItems(5).Text
                End If
                If lvTotales.Items(i).SubItems(7).Text <> "" Then
                    fretencion = fretencion + lvTotales.Items(i).SubItems(7).Text
                End If
            Next
            If txtTotal.Text <> "" Then
                ftotal = txtTotal.Text
            End If

            ' ALTA DE LA CABECERA

            If lbId.Text = "" Then
                ' A new record is stored with contabilizado 0, ejec 1 and sincronizado set to the
                ' current time. lbIdMencion.Text goes into the SQL unquoted, so it must hold a
                ' number.
                execSql("INSERT INTO ing_proformas" +
                        "(fecha, numero, serie, idcliente, cif, cliente,  obra, base, iva, recargo, retencion, total, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, contabilizado, idExencionIva, exencionIva, idactividad, ejec, sincronizado)" +
                        "VALUES " +
                        "('" & ffecha & "', '" & fnumero & "', '" & fserie & "', '" & fidcliente & "', '" & fcif & "', '" & fcliente & "', '" & fExenta & "'," +
                        "'" & formatoDecimalDb(fbase) & "', '" & formatoDecimalDb(fiva) & "', '" & formatoDecimalDb(frecargo) & "', '" & formatoDecimalDb(fretencion) & "', '" & formatoDecimalDb(ftotal) & "', " +
                        "'" & fformapago & "', " & fnumpagos & ", '" & fpago1 & "', '" & fpago2 & "', '" & fpago3 & "', '" & fpago4 & "', '" & fiban & "', " & fimprimircuentaempresa & ", " +
                        "0, " & lbIdMencion.Text & ", '" & lbMencion.Text & "', " & idactividad & ", 1, '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)
                ' lbId receives the highest id in the table, which is taken as this insert's id.
                ' The line inserts below use it, and any later save takes the UPDATE branch.
                lbId.Text = consultar("Select Max(id) As Maxid FROM ing_proformas", bdEmpresaServer).Rows(0).Item("Maxid")

            Else
                ' The update rewrites every header field and resets contabilizado to 0 on each
                ' save.
                execSql("UPDATE ing_proformas" +
                        "" +
                        " Set" +
                        " fecha='" & ffecha & "', numero= '" & fnumero & "', serie= '" & fserie & "', idcliente='" & fidcliente & "', cif= '" & fcif & "', cliente= '" & fcliente & "', " +
                        " obra='" & fExenta & "', base='" & formatoDecimalDb(fbase) & "', iva ='" & formatoDecimalDb(fiva) & "', recargo ='" & formatoDecimalDb(frecargo) & "', retencion ='" & formatoDecimalDb(fretencion) & "', total ='" & formatoDecimalDb(ftotal) & "', " +
                        "formapago='" & fformapago & "', numpagos=" & fnumpagos & ", pago1= '" & fpago1 & "', pago2= '" & fpago2 & "', pago3= '" & fpago3 & "', pago4= '" & fpago4 & "', iban= '" & fiban & "', " +
                        " imprimircuentaempresa=" & fimprimircuentaempresa & ", contabilizado=0, idExencionIva=" & lbIdMencion.Text & ", exencionIva='" & lbMencion.Text & "', " +
                        "idactividad=" & idactividad & ", " +
                        " sincronizado='" & formatoFechaHoraDb(Date.Now) & "'" +
                        " WHERE id=" & lbId.Text & "", bdEmpresaServer)
            End If


            ' BORRAR PARTIDAS 
            execSql("DELETE FROM ing_proformapartidas WHERE idproforma=" & lbId.Text & " ", bdEmpresaServer)

            ' LEER LISTADO PARA GRAVAR PARTIDAS DE NUEVO

            For i = 0 To lvListado.Items.Count - 1
                ' Carga de datos
                Dim pReferencia As String = lvListado.Items(i).Text
                ' The old lines were deleted just before this loop, so each row is inserted again,
                ' with orden set to its current position in lvListado.
                Dim pconcepto As String = lvListado.Items(i).SubItems(1).Text
                Dim pdetalle As String = lvListado.Items(i).SubItems(2).Text
                Dim pcantidad As Double
                If lvListado.Items(i).SubItems(3).Text <> "" Then
                    pcantidad = lvListado.Items(i).SubItems(3).Text
                Else
                    pcantidad = 0
                End If
                Dim pprecio As Double
                If lvListado.Items(i).SubItems(4).Text <> "" Then
                    pprecio = lvListado.Items(i).SubItems(4).Text
                Else
                    pprecio = 0
                End If
                Dim psubtotal As Double
                If lvListado.Items(i).SubItems(5).Text <> "" Then
                    psubtotal = lvListado.Items(i).SubItems(5).Text
                Else
                    psubtotal = 0
                End If
                Dim pdto As Double
                If lvListado.Items(i).SubItems(6).Text <> "" Then
                    pdto = lvListado.Items(i).SubItems(6).Text
                Else
                    pdto = 0
                End If
                Dim ptotal As Double
                If lvListado.Items(i).SubItems(7).Text <> "" Then
                    ptotal = lvListado.Items(i).SubItems(7).Text
                Else
                    ptotal = 0
                End If
                Dim piva As Double
                If lvListado.Items(i).SubItems(8).Text <> "" Then
                    piva = lvListado.Items(i).SubItems(8).Text
                Else
                    piva = 0
                End If

                ' Line quotas are derived from the line total in column 7: a total of 200 at 21%
                ' IVA gives a cuotaiva of 42.
                Dim cuotaiva As Double = ptotal * piva / 100
                Dim prec As Double
                If lvListado.Items(i).SubItems(9).Text <> "" Then
                    prec = lvListado.Items(i).SubItems(9).Text
                Else
                    prec = 0
                End If
                ' The retention quota is stored as a negative value: a total of 200 at 15% gives
                ' -30. No recargo is stored per line. Each line is also passed to
                ' modAlmacen.guardarProducto as a Servicio in Uds., with its price already in
                ' database format.
                Dim cuotarec As Double = ptotal * prec / 100 * (-1)


                ' INSERTAR PARTIDAS

                execSql("INSERT INTO ing_proformapartidas (" +
                        "orden, idproforma, referencia, concepto, detalle, " +
                        "cantidad, precio, subtotal, dto, total, " +
                        "iva, cuotaiva, retencion, cuotaretencion) " +
                        "VALUES " +
                        "(" & i & ", " & lbId.Text & ", " +
                        "'" & textoSql(pReferencia) & "', '" & textoSql(pconcepto) & "', '" & textoSql(pdetalle) & "', '" & formatoDecimalDb(pcantidad) & "', " +
                        "'" & formatoDecimalDb(pprecio) & "', '" & formatoDecimalDb(psubtotal) & "', '" & formatoDecimalDb(pdto) & "', '" & formatoDecimalDb(ptotal) & "', " +
                        "'" & formatoDecimalDb(piva) & "', '" & formatoDecimalDb(cuotaiva) & "', '" & formatoDecimalDb(prec) & "', '" & formatoDecimalDb(cuotarec) & "')", bdEmpresaServer)

                ' ALMACENAR PRODUCTO

                modAlmacen.guardarProducto(pReferencia, pconcepto, pdetalle, formatoDecimalDb(pprecio), piva, prec, txtFecha.Text & lbejercicio.Text, "Servicio", "Uds.")

            Next

            ' ACTUALIZAR ESPECIFICACIONES

            execSql("UPDATE empresas SET escificacionfactura='" & textoSql(txtEspecificaciones.Text) & "' WHERE  id=" & IDEMPRESAACTIVA & "", bdComunServer)
        End If

    End Sub

    ''' <summary>
    ''' Doubles backslashes and single quotes so the value can be placed inside a single-quoted SQL
    ''' literal.
    ''' </summary>
    Private Function textoSql(ByVal valor As String) As String
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Fills txtEspecificaciones from the active company's escificacionfactura, the same column
    ''' gravar overwrites on every save. A change made there therefore applies to the company, not
    ''' only to this proforma. If the row is missing or the value is null, the box keeps its
    ''' designed text.
    ''' </summary>
    Private Sub frmEditarproformaExt_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Cargar especificaciones por defecto
        Dim dtsocioEmpresa As DataTable
        dtsocioEmpresa = consultar("SELECT * FROM empresas WHERE id= " & IDEMPRESAACTIVA & "", bdComunServer)
        If dtsocioEmpresa.Rows.Count > 0 Then
            If Not IsDBNull(dtsocioEmpresa.Rows(0).Item("escificacionfactura")) Then
                txtEspecificaciones.Text = dtsocioEmpresa.Rows(0).Item("escificacionfactura")
            End If

        End If

    End Sub


    ''' <summary>
    ''' Saves first unless the proforma is locked, then prints by lbId with 1 as the second
    ''' argument. If gravar skipped a new empty proforma, lbId is still empty when it is passed to
    ''' imprimirproformaExt.
    ''' </summary>
    Private Sub btmImprimir_Click(sender As Object, e As EventArgs) Handles btmImprimir.Click

        If chBloqueo.Checked = False Then
            gravar()

        End If

        imprimirproformaExt(lbId.Text, 1)

    End Sub
End Class
