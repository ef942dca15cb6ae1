' Loads a quotation into the form, fills its line list and tax totals, and saves the header back
' to the database. cargarpresupuesto reads the header row and then calls cargarListaPartidas,
' which rebuilds both list views and also writes the summed base, VAT, withholding and total back
' into ing_presupuestos. gravarpresupuesto inserts when lbid is empty and then stores the new id
' in lbid, so every later save updates that row. calcularPartida keeps the subtotal and total
' boxes of the line editor in step with quantity, price and discount as they are typed.
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D

Partial Public Class frmEditarPresupuesto
    Inherits System.Windows.Forms.Form

    Sub cargarListaPartidas()
        Dim rs As DataTable
        Dim totBase, totCuota As Double

        ' Sorting by orden and then id shows lines in the order the save, print and close handlers
        ' write from the list positions; ties in orden fall back to insertion id.
        rs = consultar("SELECT * FROM ing_presupuestospartidas WHERE idpresupuesto=" & lbid.Text & " ORDER BY orden, id", bdEmpresaServer)

        lvListado.Items.Clear()

        ' Subitem positions are fixed: 1 referencia, 2 concepto, 3 cantidad, 4 precio, 5 subtotal,
        ' 6 dto, 7 total, 8 iva, 9 retencion, 10 tipo, 11 idMaterial. The work order handler reads
        ' 10 and 11 by index, so columns must keep this order.
        For k = 0 To rs.Rows.Count - 1
            lvListado.Items.Add(rs.Rows(k)("id"))
            lvListado.Items(k).SubItems.Add(rs.Rows(k)("referencia"))
            lvListado.Items(k).SubItems.Add(rs.Rows(k)("concepto"))
            ' A zero amount is shown as an empty cell rather than 0, and the same rule applies to
            ' each numeric column below.
            If rs.Rows(k)("cantidad") <> 0 Then
                lvListado.Items(k).SubItems.Add(FormatNumber(rs.Rows(k)("cantidad"), , , , ))
            Else
                lvListado.Items(k).SubItems.Add("")
            End If

            If rs.Rows(k)("precio") <> 0 Then
                lvListado.Items(k).SubItems.Add(FormatNumber(rs.Rows(k)("precio"), , , , ))
            Else
                lvListado.Items(k).SubItems.Add("")
            End If

            If rs.Rows(k)("subtotal") <> 0 Then
                lvListado.Items(k).SubItems.Add(FormatNumber(rs.Rows(k)("subtotal"), , , , ))
            Else
                lvListado.Items(k).SubItems.Add("")
            End If

            If rs.Rows(k)("dto") <> 0 Then
                lvListado.Items(k).SubItems.Add(FormatNumber(rs.Rows(k)("dto"), , , , ))
            Else
                lvListado.Items(k).SubItems.Add("")
            End If

            If rs.Rows(k)("total") <> 0 Then
                lvListado.Items(k).SubItems.Add(FormatNumber(rs.Rows(k)("total"), , , , ))
            Else
                lvListado.Items(k).SubItems.Add("")
            End If

            If rs.Rows(k)("iva") <> 0 Then
                lvListado.Items(k).SubItems.Add(rs.Rows(k)("iva"))
            Else
                lvListado.Items(k).SubItems.Add("")
            End If

            If rs.Rows(k)("retencion") <> 0 Then
                lvListado.Items(k).SubItems.Add(rs.Rows(k)("retencion"))
            Else
                lvListado.Items(k).SubItems.Add("")
            End If

            lvListado.Items(k).SubItems.Add(rs.Rows(k)("tipo"))
            lvListado.Items(k).SubItems.Add(rs.Rows(k)("idMaterial"))

        Next


        Try
            ' With no lines the index is -1 and the call throws, which is ignored so an empty
            ' quotation still loads.
            lvListado.Items(lvListado.Items.Count - 1).EnsureVisible()
        Catch ex As Exception

        End Try

        Dim sumaDetotal As Double
        Dim sumaDeretencion As Double
        Dim sumaDepago As Double
        Dim tipoIva As Double
        Dim tipoRetencion As Double
        Dim sumaDecuotaiva As Double
        Dim sumaDecuotaretencion As Double


        ' One row comes back per distinct VAT and withholding pair of this quotation, highest VAT
        ' first, each with its summed base and tax amounts.
        rs = consultar("SELECT Sum(total) AS SumaDetotal, iva, Sum(cuotaiva) AS SumaDecuotaiva, retencion, Sum(cuotaretencion) AS SumaDecuotaretencion, idpresupuesto FROM ing_presupuestospartidas  GROUP BY iva, retencion, idpresupuesto HAVING idpresupuesto=" & lbid.Text & " ORDER BY iva DESC", bdEmpresaServer)

        lvTotales.Items.Clear()

        For k = 0 To rs.Rows.Count - 1
            If rs.Rows(k)("SumaDetotal") <> 0 Then
                sumaDetotal = rs.Rows(k)("SumaDetotal")
            Else
                sumaDetotal = 0
            End If

            If rs.Rows(k)("iva") <> 0 Then
                tipoIva = rs.Rows(k)("iva")
            Else
                tipoIva = 0
            End If

            If rs.Rows(k)("SumaDecuotaiva") <> 0 Then
                sumaDecuotaiva = rs.Rows(k)("SumaDecuotaiva")
            Else
                sumaDecuotaiva = 0
            End If

            If rs.Rows(k)("retencion") <> 0 Then
                tipoRetencion = rs.Rows(k)("retencion")
            Else
                tipoRetencion = 0
            End If

            If rs.Rows(k)("SumaDecuotaretencion") <> 0 Then
                sumaDecuotaretencion = rs.Rows(k)("SumaDecuotaretencion")
            Else
                sumaDecuotaretencion = 0
            End If

            ' The item text is only the row counter k, not a database id.
            lvTotales.Items.Add(k)

            If sumaDetotal <> 0 Then
                lvTotales.Items(k).SubItems.Add(FormatNumber(sumaDetotal, , , , ))
            Else
                lvTotales.Items(k).SubItems.Add("")
            End If

            If tipoIva <> 0 Then
                lvTotales.Items(k).SubItems.Add(tipoIva)
            Else
                lvTotales.Items(k).SubItems.Add("")
            End If

            If sumaDecuotaiva <> 0 Then
                lvTotales.Items(k).SubItems.Add(FormatNumber(sumaDecuotaiva, , , , ))
            Else
                lvTotales.Items(k).SubItems.Add("")
            End If

            If sumaDeretencion <> 0 Then
                lvTotales.Items(k).SubItems.Add(sumaDeretencion)
            Else
                lvTotales.Items(k).SubItems.Add("")
            End If

            If sumaDepago <> 0 Then
                lvTotales.Items(k).SubItems.Add(Format(sumaDepago))
            Else
                lvTotales.Items(k).SubItems.Add("")
            End If

            If tipoRetencion <> 0 Then
                lvTotales.Items(k).SubItems.Add(tipoRetencion)
            Else
                lvTotales.Items(k).SubItems.Add("")
            End If

            If sumaDecuotaretencion <> 0 Then
                lvTotales.Items(k).SubItems.Add(FormatNumber(sumaDecuotaretencion, , , , ))
            Else
                lvTotales.Items(k).SubItems.Add("")
            End If

            ' For a group with total 100, VAT amount 21 and no withholding amount, the row shows
            ' 121, and that figure is added to the grand total.
            totCuota = sumaDetotal + sumaDecuotaiva + sumaDepago + sumaDecuotaretencion
            If totCuota <> 0 Then
                lvTotales.Items(k).SubItems.Add(FormatNumber(totCuota, , , , ))
            Else
                lvTotales.Items(k).SubItems.Add("")
            End If


            totBase = totBase + totCuota

        Next
        ' The grand total is the sum of every group row, so a quotation with no lines shows 0.
        txtTotalPresupuesto.Text = FormatNumber(totBase, , , , )
        cargarVencimientos()
        Dim rst2 As DataTable
        'sumar la base imponible
        rst2 = consultar("SELECT idpresupuesto, Sum(total) AS SumaDetotal, Sum(cuotaiva) AS SumaDecuotaiva, Sum(cuotaretencion) AS SumaDecuotaretencion FROM ing_presupuestospartidas GROUP BY idpresupuesto HAVING idpresupuesto=" & lbid.Text & "", bdEmpresaServer)
        ' With no lines the header is zeroed here; the update below then fails on Rows(0) inside
        ' the Try, so the zeros stay.
        If rst2.Rows.Count = 0 Then
            execSql("UPDATE ing_presupuestos SET base='" & formatoDecimalDb(0) & "', iva='" & formatoDecimalDb(0) & "',retencion='" & formatoDecimalDb(0) & "', total='" & formatoDecimalDb(0) & "' WHERE id=" & lbid.Text & "", bdEmpresaServer)
        End If
        Try
            ' The stored total is base plus VAT amount plus withholding amount, as in the list
            ' view.
            execSql("UPDATE ing_presupuestos SET base='" & formatoDecimalDb(rst2.Rows(0)("SumaDetotal")) & "', iva='" & formatoDecimalDb(rst2.Rows(0)("SumaDecuotaiva")) & "',retencion='" & formatoDecimalDb(rst2.Rows(0)("SumaDecuotaretencion")) & "', total='" & formatoDecimalDb(rst2.Rows(0)("SumaDetotal") + rst2.Rows(0)("SumaDecuotaiva") + rst2.Rows(0)("SumaDecuotaretencion")) & "' WHERE id=" & lbid.Text & "", bdEmpresaServer)
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Hidden labels are cleared too, so a new line does not inherit the previous line's id, type
    ''' or material. An empty lbidpartida is what the delete button treats as no selection.
    ''' </summary>
    Sub limpiarPartida()
        lbidpartida.Text = ""
        txtReferenciaPartida.Text = ""
        txtConceptoPartida.Text = ""
        txtCantidadPartida.Text = ""
        txtPrecioPartida.Text = ""
        txtSubTotalPartida.Text = ""
        txtDtoPartida.Text = ""
        txtTotalPartida.Text = ""
        txtIvaPartida.Text = ""
        txtRetPartida.Text = ""

        lbtipoIvaPartida.Text = ""
        lbTipoRetencionPartida.Text = ""
        lbTipoPartida.Text = ""
        lbIdMaterial.Text = ""

    End Sub

    ''' <summary>
    ''' Quantity, price and discount each recalculate on every change, so the totals follow each
    ''' keystroke.
    ''' </summary>
    Private Sub txtCantidadPartida_TextChanged(sender As Object, e As EventArgs) Handles txtCantidadPartida.TextChanged

        calcularPartida()

    End Sub

    ''' <summary>
    ''' Empty boxes count as 0. Text that is not a number makes the implicit conversion to Double
    ''' throw.
    ''' </summary>
    Sub calcularPartida()

        Dim cantidadPartida, precioPartida, dtoPartida, subtotalPartida, totalPartida As Double
        If txtCantidadPartida.Text <> "" Then
            cantidadPartida = txtCantidadPartida.Text
        End If
        If txtPrecioPartida.Text <> "" Then
            precioPartida = txtPrecioPartida.Text
        End If
        If txtDtoPartida.Text <> "" Then
            dtoPartida = txtDtoPartida.Text
        End If

        subtotalPartida = cantidadPartida * precioPartida

        ' The discount is a percentage of the subtotal. For example, quantity 2, price 50 and
        ' discount 10 give subtotal 100 and total 90.
        totalPartida = subtotalPartida - (subtotalPartida * dtoPartida / 100)

        ' A zero result leaves the box empty, matching how the list shows zero.
        If subtotalPartida <> 0 Then
            txtSubTotalPartida.Text = FormatNumber(subtotalPartida, , , , )
        Else
            txtSubTotalPartida.Text = ""
        End If

        If totalPartida <> 0 Then
            txtTotalPartida.Text = FormatNumber(totalPartida, , , , )

        Else
            txtTotalPartida.Text = ""
        End If

    End Sub

    Private Sub txtPrecioPartida_TextChanged(sender As Object, e As EventArgs) Handles txtPrecioPartida.TextChanged
        calcularPartida()
    End Sub

    Private Sub txtDtoPartida_TextChanged(sender As Object, e As EventArgs) Handles txtDtoPartida.TextChanged
        calcularPartida()
    End Sub

    ''' <summary>
    ''' The date is built from the "dd/MM" box plus lbejercicio's "/yyyy", so both must combine into
    ''' a valid date for CDate. The bank account is saved as the six Ccc boxes joined in order.
    ''' </summary>
    Sub gravarpresupuesto()

        If lbid.Text = "" Then

            execSql("INSERT INTO ing_presupuestos(fecha, numero, serie, idclientelocal, cliente, idObra, obra, formapago, numpagos, pago1, pago2, pago3, pago4, iban, destino, idactividad, sincronizado)VALUES ('" & formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)) & "', '" & txtNumero.Text & "', '" & txtSerie.Text & "',  " & lbIdClienteLocal.Text & ", '" & txtNombreCliente.Text & "', " & lbidObra.Text & ", '" & txtObra.Text & "', '" & txtFormaPago.Text & "', " & txtPlazos.Value & ", '" & txtPlazo1.Text & "', '" & txtPlazo2.Text & "', '" & txtPlazo3.Text & "', '" & txtPlazo4.Text & "', '" & txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text & "', '" & lbDestino.Text & "', " & txtActividad.SelectedValue & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)

            ' The highest id is taken as the row just inserted. From here on lbid is filled, so
            ' later saves take the UPDATE branch.
            lbid.Text = consultar("SELECT Max(ing_presupuestos.id) AS Maxid FROM ing_presupuestos", bdEmpresaServer).Rows(0)("Maxid")
        Else

            execSql("UPDATE ing_presupuestos SET fecha='" & formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)) & "', numero= '" & txtNumero.Text & "', serie='" & txtSerie.Text & "',  idclientelocal='" & lbIdClienteLocal.Text & "', cliente= '" & txtNombreCliente.Text & "', idObra=" & lbidObra.Text & ", obra='" & txtObra.Text & "', formapago='" & txtFormaPago.Text & "', numpagos=" & txtPlazos.Value & ", pago1= '" & txtPlazo1.Text & "', pago2= '" & txtPlazo2.Text & "', pago3= '" & txtPlazo3.Text & "', pago4= '" & txtPlazo4.Text & "', iban= '" & txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text & "', destino='" & lbDestino.Text & "', idactividad=" & txtActividad.SelectedValue & ", sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbid.Text & "", bdEmpresaServer)
        End If

        ' The specifications text belongs to the company, not the quotation, and is written to the
        ' common database on every save.
        execSql("UPDATE empresas SET escificacionpresupuesto='" & txtEspecificaciones.Text & "' WHERE  id=" & frmPrincipal.lbId.Text & "", bdComunServer)

    End Sub

    Sub cargarpresupuesto()
        ' Rows(0) throws if no quotation has this id, so lbid must hold an existing id before the
        ' call.
        Dim rs As DataRow = consultar("SELECT * FROM  ing_presupuestos  WHERE Id=" & lbid.Text & "", bdEmpresaServer).Rows(0)

        ' The date is split into the editable "dd/MM" part and the year label, the same pair
        ' gravarpresupuesto joins back.
        txtFecha.Text = Format(CDate(rs("fecha")), "dd/MM")
        lbejercicio.Text = "/" & Format(CDate(rs("fecha")), "yyyy")
        txtNumero.Text = rs("numero")
        If Not IsDBNull(rs("serie")) Then txtSerie.Text = rs("serie")
        lbIdClienteLocal.Text = rs("idclientelocal")
        txtNombreCliente.Text = rs("cliente")
        lbidObra.Text = rs("idObra")
        If Not IsDBNull(rs("obra")) Then txtObra.Text = rs("obra")
        txtFormaPago.Text = rs("formapago")
        txtPlazos.Value = rs("numpagos")
        txtPlazo1.Text = rs("pago1")
        txtPlazo2.Text = rs("pago2")
        txtPlazo3.Text = rs("pago3")
        txtPlazo4.Text = rs("pago4")
        ' The stored account is cut into six blocks of four characters, undoing the join in
        ' gravarpresupuesto. A shorter value leaves the later boxes short or empty.
        If Not IsDBNull(rs("iban")) Then txtCcc1.Text = Mid(rs("iban"), 1, 4)
        If Not IsDBNull(rs("iban")) Then txtCcc2.Text = Mid(rs("iban"), 5, 4)
        If Not IsDBNull(rs("iban")) Then txtCcc3.Text = Mid(rs("iban"), 9, 4)
        If Not IsDBNull(rs("iban")) Then txtCcc4.Text = Mid(rs("iban"), 13, 4)
        If Not IsDBNull(rs("iban")) Then txtCcc5.Text = Mid(rs("iban"), 17, 4)
        If Not IsDBNull(rs("iban")) Then txtCcc6.Text = Mid(rs("iban"), 21, 4)

        ' Setting Checked raises CheckedChanged, which updates the label and colour but does not
        ' write to the database.
        chAceptado.Checked = rs("aceptado")

        ' Loading the lines also rewrites the header totals from the current lines.
        cargarListaPartidas()
        cargarIvasRetenciones()
        cargarVencimientos()
    End Sub

    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        buscarListaClientes()
    End Sub

    ''' <summary>
    ''' Any failure, such as a missing company row or a null text, is ignored and the box stays as
    ''' it is.
    ''' </summary>
    Private Sub frmEditarpresupuesto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            txtEspecificaciones.Text = consultar("SELECT * FROM empresas WHERE id= " & frmPrincipal.lbId.Text & "", bdComunServer).Rows(0)("escificacionpresupuesto")
        Catch ex As Exception

        End Try

    End Sub

    Private Sub txtSerie_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Double-clicking a line opens it in the line editor through modificarPartida.
    ''' </summary>
    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarPartida()
    End Sub

    Private Sub txtSerie_KeyUp(sender As Object, e As KeyEventArgs)

    End Sub

    ''' <summary>
    ''' Each instalment box recomputes the due dates on every key release, so the dates follow the
    ''' typed day counts.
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
