' Loads, validates and saves one row of alm_productos, filling the form's fields from it and
' writing them back. cargardatos reads the row whose id is in lbId, and gravar checks and converts
' the entries. gravar then issues an UPDATE when lbId holds an id, or an INSERT tagged 'Extincion'
' when it is empty. After a write it hands off to enviarDatos, which uses lbDestino to clear the
' form for another entry, close it, or pass the reference to the certificate form. lbtipoIva
' carries the VAT type code picked in txtIva. The key handlers filter the numeric fields and let
' Enter trigger saving.
Imports ElreLix.modFunciones_comunes

Public Class frmEditarProductoExtincion

#Region "PRODUCTO"
    ''' <summary>
    ''' Needs lbId to hold an existing id, since Rows(0) fails when no row matches. agente and gas
    ''' are skipped when NULL, so those boxes keep whatever text they already held. Prices go
    ''' through FormatNumber, so 12.5 shows as 12.50 with the current culture's separators.
    ''' </summary>
    Sub cargardatos()
        Dim dr As DataRow

        dr = consultar("SELECT * FROM alm_productos WHERE id= " & lbId.Text & "", bdEmpresaServer).Rows(0)
        txtReferencia.Text = dr("referencia")

        txtConcepto.Text = dr("concepto")
        txtMarca.Text = dr("marca")
        txtTipo.Text = dr("tipoProducto")
        txtKg.Text = dr("kg")

        If IsDBNull(dr("agente")) = False Then
            txtAgente.Text = dr("agente")
        End If

        If IsDBNull(dr("gas")) = False Then
            txtGas.Text = dr("gas")
        End If

        txtPrecioRevision.Text = FormatNumber(dr("preciorevision"))
        txtPrecioRecarga.Text = FormatNumber(dr("preciorecarga"))
        txtPrecioNuevo.Text = FormatNumber(dr("precionuevo"))
        ' Shows the rate of the stored VAT type as it applies today, not when the product was
        ' saved.
        txtIva.Text = ivaValor(dr("tipoiva"), formatoFechaDb(Date.Now))

    End Sub

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        Me.gravar()
    End Sub

    ''' <summary>
    ''' Doubles every apostrophe so the text can sit inside a single-quoted SQL literal, e.g. O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Function textoSql(ByVal texto As String) As String
        Return Replace(texto, "'", "''")
    End Function

    ''' <summary>
    ''' Referencia and Concepto must not be empty; if either is, a message is shown, the field gets
    ''' focus, and nothing is written. Empty numeric fields count as 0. CDbl reads the text with the
    ''' current culture's separators and raises an exception on text it cannot parse.
    ''' </summary>
    Sub gravar()

        If txtReferencia.Text = "" Then
            MsgBox("Es necesario que ponga la Referencia", vbInformation + vbOKOnly, "Aviso")
            txtReferencia.Focus()
            Exit Sub
        End If

        If txtConcepto.Text = "" Then
            MsgBox("Es necesario que ponga el Concepto", vbInformation + vbOKOnly, "Aviso")
            txtConcepto.Focus()
            Exit Sub
        End If


        Dim kg As Double
        If Not txtKg.Text = "" Then
            kg = CDbl(txtKg.Text)
        Else
            kg = 0
        End If

        Dim pRevision As Double
        If Not txtPrecioRevision.Text = "" Then
            pRevision = CDbl(txtPrecioRevision.Text)
        Else
            pRevision = 0
        End If

        Dim pRecarga As Double
        If Not txtPrecioRecarga.Text = "" Then
            pRecarga = CDbl(txtPrecioRecarga.Text)
        Else
            pRecarga = 0
        End If

        Dim pNuevo As Double
        If Not txtPrecioNuevo.Text = "" Then
            pNuevo = CDbl(txtPrecioNuevo.Text)
        Else
            pNuevo = 0
        End If

        ' A non-empty lbId means an existing product, so that row is overwritten and sincronizado
        ' is stamped with the current date and time. Otherwise a new row is inserted with tipo
        ' fixed to 'Extincion'.
        If lbId.Text <> "" Then
            execSql("UPDATE alm_productos SET " &
                 "referencia='" & textoSql(txtReferencia.Text) & "', " &
                 "concepto='" & textoSql(txtConcepto.Text) & "', " &
                 "marca='" & textoSql(txtMarca.Text) & "', " &
                 "tipoProducto='" & textoSql(txtTipo.Text) & "', " &
                 "kg='" & formatoDecimalDb(kg) & "', " &
                 "agente='" & textoSql(txtAgente.Text) & "', " &
                 "gas='" & textoSql(txtGas.Text) & "',  " &
                 "preciorevision='" & formatoDecimalDb(pRevision) & "', " &
                 "preciorecarga='" & formatoDecimalDb(pRecarga) & "', " &
                 "precionuevo='" & formatoDecimalDb(pNuevo) & "',  " &
                 "tipoiva='" & lbtipoIva.Text & "', " &
                 "sincronizado='" & formatoFechaHoraDb(Date.Now) & "' " &
                 "WHERE id=" & lbId.Text & "", bdEmpresaServer)
        Else
            execSql("INSERT INTO alm_productos " &
                 "(referencia, concepto, marca, tipoProducto, kg, agente, gas, preciorevision, preciorecarga, precionuevo, tipoiva, tipo, sincronizado) " &
                 "VALUES ('" & textoSql(txtReferencia.Text) & "','" & textoSql(txtConcepto.Text) & "', '" & textoSql(txtMarca.Text) & "', '" & textoSql(txtTipo.Text) & "', '" & formatoDecimalDb(kg) & "', '" & textoSql(txtAgente.Text) & "', '" & textoSql(txtGas.Text) & "', '" & formatoDecimalDb(pRevision) & "', '" & formatoDecimalDb(pRecarga) & "', '" & formatoDecimalDb(pNuevo) & "',  '" & lbtipoIva.Text & "', 'Extincion', '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)

        End If

        ' Reached only after a write, because every failed check exits earlier.
        Me.enviarDatos()


    End Sub

    ''' <summary>
    ''' Enter saves. A '.' is swallowed and a comma is sent in its place, so decimals are entered
    ''' with commas. Any character other than digits, '.', ',', '-' or backspace (Chr(8)) is blanked
    ''' out.
    ''' </summary>
    Private Sub decimal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrecioNuevo.KeyPress, txtPrecioRecarga.KeyPress, txtPrecioRevision.KeyPress, txtKg.KeyPress

        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = ""

    End Sub

    ''' <summary>
    ''' The action depends on lbDestino and lbId. With lbDestino empty, a new product clears the
    ''' form and refreshes the extinction product list so another can be entered, while an existing
    ''' product closes the form. With "editarCertificadoOperaciones", the reference is passed to
    ''' that form before closing. Any other value leaves the form open.
    ''' </summary>
    Sub enviarDatos()

        Dim controlador As String = lbDestino.Text
        Select Case controlador
            Case ""
                If lbId.Text = "" Then
                    Me.limpiar()
                    Me.txtReferencia.Focus()
                    frmListadoProductosExtincion.cargarListado() 'Refrescamos
                Else
                    Me.Dispose()
                End If
            Case "editarCertificadoOperaciones"

                frmExtintoresEditarCertificadoOperaciones.productoReferencia(txtReferencia.Text)
                Me.Dispose()
            Case Else

        End Select

    End Sub
    ''' <summary>
    ''' Clearing lbId makes the next save an INSERT. txtIva and lbtipoIva are not reset, so the next
    ''' product keeps the last VAT choice.
    ''' </summary>
    Sub limpiar()
        lbId.Text = ""
        txtReferencia.Text = ""
        txtConcepto.Text = ""
        txtMarca.Text = ""
        txtTipo.Text = ""
        txtKg.Text = ""
        txtAgente.Text = ""
        txtGas.Text = ""
        txtPrecioRevision.Text = ""
        txtPrecioRecarga.Text = ""
        txtPrecioNuevo.Text = ""
    End Sub

    ''' <summary>
    ''' Runs only for new products. Any non-zero row count converts to True, so an existing
    ''' reference is rejected, cleared and refocused.
    ''' </summary>
    Private Sub txtReferencia_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtReferencia.LostFocus

        If lbId.Text = "" Then 'Si es una referencia nueva
            If consultar("SELECT * FROM alm_productos WHERE referencia='" & textoSql(txtReferencia.Text) & "'", bdEmpresaServer).Rows.Count Then
                MsgBox("Ya existe un producto con esta misma Referencia", vbExclamation, "Referencia duplicada")
                txtReferencia.Text = ""
                txtReferencia.Focus()
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same filtering and Enter-to-save as decimal_KeyPress.
    ''' </summary>
    Private Sub txtDto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            Me.gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = ""
    End Sub


    ''' <summary>
    ''' Disposes the form on close, the same end the Dispose calls in enviarDatos reach.
    ''' </summary>
    Private Sub frmEditarProducto_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Fills txtIva with the VAT options valid as of today.
    ''' </summary>
    Sub cargarIvasRetenciones()
        CargarComboIvas(Me.txtIva, Date.Now, "")
    End Sub

    ''' <summary>
    ''' Stores the chosen rate's type code in lbtipoIva, which gravar writes to tipoiva. The lookup
    ''' uses today's date.
    ''' </summary>
    Private Sub txtIva_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtIva.SelectedIndexChanged
        Me.lbtipoIva.Text = ivaTipo(Me.txtIva.Text, formatoFechaDb(Date.Now))
    End Sub

    ''' <summary>
    ''' Reformats the price on leaving the field. Text FormatNumber cannot convert stays as typed
    ''' because the exception is swallowed.
    ''' </summary>
    Private Sub txtPrecioRevision_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtPrecioRevision.LostFocus
        Try
            txtPrecioRevision.Text = FormatNumber(txtPrecioRevision.Text)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ttxtPrecioRecarga_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtPrecioRecarga.LostFocus
        Try
            txtPrecioRecarga.Text = FormatNumber(txtPrecioRecarga.Text)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub txtPrecioNuevo_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtPrecioNuevo.LostFocus
        Try
            txtPrecioNuevo.Text = FormatNumber(txtPrecioNuevo.Text)
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Condiciones Promocionales"
    Private Sub txtPv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            Me.gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = ""
    End Sub
    ''' <summary>
    ''' Accepts only digits and backspace, so the promotion quantities are whole numbers. Enter
    ''' saves.
    ''' </summary>
    Private Sub txtPromoCondicion_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            Me.gravar()
            e.Handled = True
        End If
        If InStr(1, "0123456789" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = ""
    End Sub

    Private Sub txtPromoGratis_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            Me.gravar()
            e.Handled = True
        End If
        If InStr(1, "0123456789" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = ""
    End Sub

#End Region

End Class
