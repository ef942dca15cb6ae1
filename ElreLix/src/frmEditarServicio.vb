' Edits or creates a service record in alm_productos. cargardatos fills the fields from the row
' whose id is in lbId. gravar validates the fields, then updates that row or inserts a new one,
' and hands off to enviarDatos, which acts on lbDestino. The IVA and retention combos show rates,
' while lbtipoIva and lbTipoRetencion hold the type codes that get saved. The SelectedIndexChanged
' handlers keep those labels in step with the combos.
Imports MySql.Data.MySqlClient

Public Class frmEditarServicio
    Sub cargardatos()
        ' lbId must hold an existing id, because Rows(0) throws when no row matches.
        Dim data As DataTable = consultar("SELECT * FROM alm_productos WHERE id= " + Me.lbId.Text + "", bdEmpresaServer)
        Dim registro As DataRow = data.Rows(0)

        Me.txtReferencia.Text = registro("referencia")
        Me.txtConcepto.Text = registro("concepto")
        ' Only detalle is checked for NULL; the other columns are assigned directly.
        If Not IsDBNull(registro("detalle")) Then
            Me.txtDetalle.Text = registro("detalle")
        End If
        txtPrecio.Text = FormatNumber(registro("precio"))
        ' The stored type codes are turned back into the rates in force today for display.
        Me.txtIva.Text = ivaValor(registro("tipoiva"), formatoFechaDb(Date.Now))
        ' If the retention can't be resolved, the exception is swallowed and txtRet keeps its
        ' previous text.
        Try
            Me.txtRet.Text = retencionValor(registro("tiporetencion"), formatoFechaDb(Date.Now))
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        gravar()

    End Sub

    ''' <summary>
    ''' Checks run in this order: referencia, concepto, precio. The first empty one gets focus and
    ''' nothing is written.
    ''' </summary>
    Sub gravar()
        If Me.txtReferencia.Text = "" Then
            MsgBox("Es necesario que ponga la Referencia", MsgBoxStyle.Information, "Aviso")
            txtReferencia.Focus()
            Exit Sub
        End If
        If Me.txtConcepto.Text = "" Then
            MsgBox("Es necesario que ponga el Concepto", MsgBoxStyle.Information, "Aviso")
            txtConcepto.Focus()
            Exit Sub
        End If
        If Me.txtPrecio.Text = "" Then
            MsgBox("Es necesario que ponga el precio", MsgBoxStyle.Information, "Aviso")
            txtPrecio.Focus()
            Exit Sub
        End If


        ' An empty lbId means a new record. Both branches fix tipo to 'Servicio' and unidad to
        ' 'Uds.', stamp sincronizado with the current date-time, and save the type codes from the
        ' labels rather than the combo text.
        If Me.lbId.Text <> "" Then
            execSql("UPDATE alm_productos SET referencia='" + MySqlHelper.EscapeString(Me.txtReferencia.Text) + "', concepto='" + MySqlHelper.EscapeString(Me.txtConcepto.Text) + "', detalle='" + MySqlHelper.EscapeString(Me.txtDetalle.Text) + "', tipo='Servicio', unidad='Uds.',  precio='" + formatoDecimalDb(Me.txtPrecio.Text) + "', tipoiva='" + Me.lbtipoIva.Text + "', tiporetencion='" + Me.lbTipoRetencion.Text + "', sincronizado='" + formatoFechaHoraDb(Date.Now) + "'  WHERE id=" + Me.lbId.Text + "", bdEmpresaServer)

        Else
            execSql("INSERT INTO alm_productos (referencia, concepto, detalle, tipo, unidad, precio, tipoiva, tiporetencion, sincronizado) VALUES ('" + MySqlHelper.EscapeString(txtReferencia.Text) + "','" + MySqlHelper.EscapeString(Me.txtConcepto.Text) + "', '" + MySqlHelper.EscapeString(Me.txtDetalle.Text) + "', 'Servicio', 'Uds.', '" + formatoDecimalDb(Me.txtPrecio.Text) + "', '" + Me.lbtipoIva.Text + "', '" + Me.lbTipoRetencion.Text + "', '" + formatoFechaHoraDb(Date.Now) + "')", bdEmpresaServer)

        End If

        ' Reached only when all three checks passed and the write was issued.
        enviarDatos()
    End Sub

    Private Sub txtPrecio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPrecio.KeyPress
        ' Enter saves straight from the price box.
        If e.KeyChar = ChrW(13) Then
            gravar()
            e.Handled = True
        End If

        ' '+' replaces the price with cambiarPrecioSinIva of price, IVA and retention, with empty
        ' boxes counting as 0. Non-numeric text makes CDbl throw.
        If e.KeyChar = "+" Then
            e.Handled = True
            Dim precio As Double = 0
            If txtPrecio.Text <> "" Then precio = CDbl(txtPrecio.Text)
            Dim iva As Double = 0
            If txtIva.Text <> "" Then iva = CDbl(txtIva.Text)
            Dim ret As Double = 0
            If txtRet.Text <> "" Then ret = CDbl(txtRet.Text)
            txtPrecio.Text = FormatNumber(cambiarPrecioSinIva(precio, iva, ret))
        End If

        ' A typed '.' is swallowed and a ',' keystroke is sent instead, so decimals always arrive
        ' with a comma, which passes the filter below.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' Characters other than digits, '.', ',', '-' and backspace become Chr(0) so they never
        ' reach the box.
        If InStr(1, "0123456789.,-" & vbBack, e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If


    End Sub

    Sub enviarDatos()
        Dim parritem As frmEditarFactura

        ' With an empty destination, a new record clears the form for the next entry and reloads
        ' the product list, while an edit closes the form. For "editarfactura", the reference is
        ' passed to the invoice line and the form closes. Any other value leaves the form open.
        Select Case Me.lbDestino.Text
            Case ""
                If Me.lbId.Text = "" Then
                    limpiar()
                    Me.txtReferencia.Focus()
                    frmListaProductos.cargarListado()

                Else
                    Me.Dispose()
                End If

            Case "editarfactura"
                parritem = frmEditarFactura
                parritem.txtReferenciaPartida.Text = Me.txtReferencia.Text
                parritem.productoReferencia()

                Me.Dispose()
        End Select

    End Sub

    ''' <summary>
    ''' The combos and type labels are not reset, so the next new service keeps the last IVA and
    ''' retention choice.
    ''' </summary>
    Sub limpiar()
        Me.lbId.Text = ""

        Me.txtReferencia.Text = ""
        Me.txtConcepto.Text = ""
        Me.txtDetalle.Text = ""
        Me.txtPrecio.Text = ""
    End Sub

    ''' <summary>
    ''' Runs only for new records. An existing reference clears the field and returns focus to it.
    ''' </summary>
    Private Sub txtReferencia_LostFocus(sender As Object, e As EventArgs) Handles txtReferencia.LostFocus
        If Me.lbId.Text = "" Then
            If consultar("SELECT * FROM alm_productos WHERE referencia='" + MySqlHelper.EscapeString(Me.txtReferencia.Text) + "'", bdEmpresaServer).Rows.Count <> 0 Then
                MsgBox("Ya existe un producto con esta misma Referencia", MsgBoxStyle.Exclamation, "Referencia duplicada")
                txtReferencia.Text = ""
                txtReferencia.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same Enter, comma and character filtering as the price box, but without the '+' conversion.
    ''' </summary>
    Private Sub txtDto_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = ChrW(13) Then
            gravar()
            e.Handled = True
        End If

        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & vbBack, e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub frmEditarProducto_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Fills both combos with the rates valid at the current date.
    ''' </summary>
    Sub cargarIvasRetenciones()

        CargarComboIvas(txtIva, Date.Now, "")
        CargarComboRetenciones(txtRet, Date.Now)

    End Sub

    ''' <summary>
    ''' gravar saves this label, not the combo text, so it must follow every selection change.
    ''' </summary>
    Private Sub txtIva_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtIva.SelectedIndexChanged
        lbtipoIva.Text = ivaTipo(txtIva.Text, formatoFechaDb(Date.Now))
    End Sub

    Private Sub txtRet_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtRet.SelectedIndexChanged
        lbTipoRetencion.Text = retencionTipo(txtRet.Text, formatoFechaDb(Date.Now))
    End Sub

    ''' <summary>
    ''' Reformats valid numbers. Text that FormatNumber rejects is left exactly as typed.
    ''' </summary>
    Private Sub txtPrecio_LostFocus(sender As Object, e As EventArgs) Handles txtPrecio.LostFocus
        Try
            txtPrecio.Text = FormatNumber(txtPrecio.Text)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtPv_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = ChrW(13) Then
            gravar()
            e.Handled = True
        End If

        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & vbBack, e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Integer-only filter: no comma, period or minus sign gets through.
    ''' </summary>
    Private Sub txtPromoCondicion_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = ChrW(13) Then
            gravar()
            e.Handled = True
        End If

        If InStr(1, "0123456789" & vbBack, e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub txtPromoGratis_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = ChrW(13) Then
            gravar()
            e.Handled = True
        End If

        If InStr(1, "0123456789" & vbBack, e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub txtPrecio_TextChanged(sender As Object, e As EventArgs) Handles txtPrecio.TextChanged

    End Sub
End Class
