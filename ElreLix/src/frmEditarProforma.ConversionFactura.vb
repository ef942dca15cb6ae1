' Turns the open pro forma into an invoice. It reads the activity's invoice series, picks an
' invoice date from the fiscal year, takes the next invoice number for that year, activity and
' series, and inserts the invoice header. It then copies every line item of the pro forma under
' the new invoice id and opens that invoice modally in frmEditarFactura. Once the dialog closes,
' the pro forma is marked as invoiced and this form is disposed.
Partial Public Class frmEditarProforma
    Inherits System.Windows.Forms.Form

    Private Sub btnConvertirFactura_Click(sender As Object, e As EventArgs) Handles btnConvertirFactura.Click
        ' An activity must be selected, because the series, the numbering and the saved invoice
        ' all depend on it.
        If txtActividad.SelectedValue = 0 Then
            MsgBox("Situese en una actividad", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        ' serieArriba is only used later, to decide whether the number and series boxes swap
        ' places on the invoice form.
        Dim serieArriba As Boolean = serieIquierda(txtActividad.SelectedValue, "seriefactura")
        Dim serie As String = ""
        Dim sql As String
        Dim dt As DataTable
        sql = "SELECT * FROM empresa_actividades WHERE id=" & txtActividad.SelectedValue & ""
        dt = consultar(sql, bdComunServer)
        If dt.Rows.Count Then
            If Not IsDBNull(dt.Rows(0).Item("seriefactura")) Then
                ' Underscores are removed from the configured series. With no activity row or a
                ' null value, the series stays an empty string.
                serie = dt.Rows(0).Item("seriefactura").ToString.Replace("_", "")
            End If
        End If

        ' lbejercicio holds "/yyyy", so removing the slash and trimming leaves just the year.
        Dim ejercicio As Integer = lbejercicio.Text.Replace("/", "").Trim
        Dim fecha As String = ""

        ' The invoice date depends on the fiscal year. A past year gets 31 December, the current
        ' year gets today's day and month, and a future year gets 1 January.
        If ejercicio < Format(Date.Now, "yyyy") Then
            fecha = "31/12/" & ejercicio
        End If

        If ejercicio = Format(Date.Now, "yyyy") Then
            fecha = Format(Date.Now, "dd/MM/") & ejercicio
        End If

        If ejercicio > Format(Date.Now, "yyyy") Then
            fecha = "01/01/" & ejercicio
        End If

        ' This stays 1 when no earlier invoice exists for that year, activity and series.
        Dim numero As Integer = 1
        Dim dr As DataRow

        ' Unlike pro forma numbering, the year comes from ejercicio and not from the document
        ' date. Rows with papelera set are ignored.
        sql = "SELECT Max(ing_facturas.numero) AS MaxDenumero FROM ing_facturas " &
            "WHERE fecha Between '" & ejercicio & "-01-1' AND '" & ejercicio & "-12-31' And idactividad=" & txtActividad.SelectedValue &
            " And serie='" & serie.Replace("'", "''") & "' AND papelera=0"
        dr = consultar(sql, bdEmpresaServer).Rows(0)
        If Not IsDBNull(dr("MaxDenumero")) Then
            numero = Val(dr("MaxDenumero")) + 1
        End If

        sql = "INSERT INTO ing_facturas(fecha, numero, serie, idcliente, cif, cliente, obra, " &
            "formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, " &
            "contabilizado, idExencionIva, exencionIva, idactividad, idusuario, sincronizado)" &
            "VALUES ('" & formatoFechaDb(CDate(fecha)) & "', " & numero & ", '" & serie.Replace("'", "''") & "', '" & lbidcliente.Text.Replace("'", "''") & "', " &
            "'" & txtCif.Text.Replace("'", "''") & "', '" & txtNombreCliente.Text.Replace("'", "''") & "', '" & txtObra.Text.Replace("'", "''") & "', '" & txtFormaPago.Text.Replace("'", "''") &
            "', " & txtPlazos.Value & ", '" & txtPlazo1.Text.Replace("'", "''") & "', '" & txtPlazo2.Text.Replace("'", "''") & "', '" & txtPlazo3.Text.Replace("'", "''") &
            "', '" & txtPlazo4.Text.Replace("'", "''") & "', '" & (txtCcc1.Text + txtCcc2.Text + txtCcc3.Text + txtCcc4.Text + txtCcc5.Text + txtCcc6.Text).Replace("'", "''") &
            "', " & chImprIbam.Checked & ", 0, " & lbIdMencion.Text & ", @p0, " & txtActividad.SelectedValue &
            ", " & RWUSUARIOACTIVO("id") & ", '" & formatoFechaHoraDb(Date.Now) & "')"
        ' LAST_INSERT_ID runs in the same call, so it returns the new invoice's id. exencionIva is
        ' sent as @p0, with lbMencion.Text passed as the extra argument.
        Dim id As Integer = consultar(sql & "; SELECT LAST_INSERT_ID() AS MaxDeid", bdEmpresaServer, lbMencion.Text).Rows(0).Item("MaxDeid")

        Dim dt2 As DataTable
        sql = "SELECT * FROM ing_proformapartidas WHERE idproforma=" & lbidProforma.Text & " ORDER BY orden"
        dt2 = consultar(sql, bdEmpresaServer)
        ' Lines are read in their stored order and written with orden = i, so the invoice lines
        ' are renumbered from 0.
        For i = 0 To dt2.Rows.Count - 1
            Dim referencia As String = dt2.Rows(i).Item("referencia")
            Dim concepto As String = dt2.Rows(i).Item("concepto")
            Dim cantidad As Double = dt2.Rows(i).Item("cantidad")
            Dim precio As Double = dt2.Rows(i).Item("precio")
            Dim subtotal As Double = dt2.Rows(i).Item("subtotal")
            Dim dto As Double = dt2.Rows(i).Item("dto")
            Dim total As Double = dt2.Rows(i).Item("total")
            Dim iva As Double = dt2.Rows(i).Item("iva")
            Dim cuotaiva As Double = dt2.Rows(i).Item("cuotaiva")
            Dim retencion As Double = dt2.Rows(i).Item("retencion")
            Dim cuotaretencion As Double = dt2.Rows(i).Item("cuotaretencion")

            sql = "INSERT INTO ing_facturaspartidas " &
                "(idfactura, orden, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion)" &
                "VALUES(" & id & ", " & i & ", '" & referencia.Replace("'", "''") & "', '" & concepto.Replace("'", "''") & "', '" & formatoDecimalDb(cantidad) & "', " &
                "'" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(subtotal) & "', '" & formatoDecimalDb(dto) & "', " &
                "'" & formatoDecimalDb(total) & "', '" & formatoDecimalDb(iva) & "', '" & formatoDecimalDb(cuotaiva) & "', " &
                "'" & formatoDecimalDb(retencion) & "', '" & formatoDecimalDb(cuotaretencion) & "')"
            execSql(sql, bdEmpresaServer)
        Next

        With frmEditarFactura
            .Text = "Modificar factura"
            .lbidfactura.Text = id
            .cargarActividades(txtActividad.SelectedValue)
            .cargarSeries()
            ' When serieArriba is set, the number and series boxes on the invoice form trade
            ' horizontal positions.
            If serieArriba Then
                Dim aux As Integer = .txtNumero.Left
                Dim aux2 As Integer = .txtSerie.Left

                .txtNumero.Left = aux2
                .txtSerie.Left = aux
            End If
            .cargarfactura("alfabetico")
            ' The second comma-separated value from traducirPermiso is converted to Boolean. It
            ' sets whether the add, delete and lock controls are visible.
            Dim permisos() As String = traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 4).Split(",")
            .btnAñadir.Visible = permisos(1)
            .btnEliminar.Visible = permisos(1)
            .chBloqueo.Visible = permisos(1)
            .ShowDialog()

        End With

        ' This runs only after the modal invoice dialog closes. The pro forma form is then
        ' disposed.
        execSql("UPDATE ing_proformas SET facturado=True WHERE id=" & lbidProforma.Text & "", bdEmpresaServer)
        Me.Dispose()

    End Sub

End Class
