''' <summary>
''' Creates or edits a machinery record in the alm_productos table of the server database.
''' cargardatos reads the row whose id is in lbId and fills the boxes, showing the stored warranty
''' days as years. gravar checks the required fields, turns years back into days, runs an UPDATE
''' when lbId holds an id or an INSERT when it is empty, and then calls enviarDatos. Whether lbId is
''' empty sets the mode everywhere: after an insert the form is cleared and frmListaProductos
''' reloaded so another item can be entered, and after an edit the form is disposed. The price and
''' warranty boxes save on Enter and turn a typed period into a comma.
''' </summary>
Public Class frmEditarMaquinaria
    Public Sub cargardatos()
        Dim dt As DataTable
        Dim dr As DataRow
        Dim sql As String
        ' lbId.Text must already hold an id; it is joined in without quotes, and Rows(0) below
        ' expects one matching row.
        sql = "SELECT * FROM alm_productos WHERE id= " & lbId.Text & ""
        dt = consultar(sql, bdEmpresaServer)
        dr = dt.Rows(0)
        'cargamos los datos
        txtReferencia.Text = dr.Item("referencia")
        txtDescripcion.Text = dr.Item("concepto")
        txtMarca.Text = dr.Item("marca")
        txtModelo.Text = dr.Item("modelo")
        txtDetalle.Text = dr.Item("detalle")

        ' Stored days are shown as years, e.g. 730 days gives 2; for zero the box is not set and
        ' keeps its current text.
        Dim garantyaDias As Double = dr.Item("garantiaDias") / 365
        If garantyaDias > 0 Then
            txtGarantia.Text = CStr(garantyaDias)
        End If

        txtPrecio.Text = FormatNumber(dr.Item("precio"))
        ' txtIva shows what ivaValor returns for the stored tipoiva at today's date, not the code
        ' itself.
        txtIva.Text = ivaValor(dr.Item("tipoiva"), formatoFechaDb(Date.Now))
    End Sub


    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub
    Public Sub gravar()
        ' Checks run in the order reference, concept, price; the first empty one shows a notice
        ' and takes focus, and nothing is written.
        If txtReferencia.Text = "" Then
            MsgBox("Es necesario que ponga la Referencia", MsgBoxStyle.Information, "Aviso")
            txtReferencia.Focus()
            Exit Sub
        Else
            If txtDescripcion.Text = "" Then
                MsgBox("Es necesario que ponga el Concepto", MsgBoxStyle.Information, "Aviso")
                txtDescripcion.Focus()
                Exit Sub
            Else
                If txtPrecio.Text = "" Then
                    MsgBox("Es necesario que ponga el precio", MsgBoxStyle.Information, "Aviso")
                    txtPrecio.Focus()
                    Exit Sub
                Else
                    Dim garantiaDias As Double = 0
                    If txtGarantia.Text <> "" Then
                        ' Years back to days, e.g. 1.5 years gives 547.5; FormatNumber rounds to
                        ' its default decimal places before the value is kept.
                        garantiaDias = FormatNumber(365 * CType(txtGarantia.Text, Double))
                    End If

                    ' tipo is always written as 'Maquina' and sincronizado gets the current date
                    ' and time, in both the update and the insert.
                    If lbId.Text <> "" Then
                        execSql("UPDATE alm_productos SET referencia='" & textoSql(txtReferencia.Text) & "', concepto='" & textoSql(txtDescripcion.Text) & "',  tipo='Maquina', marca='" & textoSql(txtMarca.Text) & "', modelo='" & textoSql(txtModelo.Text) & "', detalle='" & textoSql(txtDetalle.Text) & "', garantiaDias='" & formatoDecimalDb(CStr(garantiaDias)) & "', precio='" & textoSql(formatoDecimalDb(txtPrecio.Text)) & "', tipoiva='" & textoSql(lbtipoIva.Text) & "', sincronizado='" & formatoFechaHoraDb(Date.Now) & "'  WHERE id=" & lbId.Text & "", bdEmpresaServer)
                    Else
                        execSql("INSERT INTO alm_productos (referencia, concepto, tipo, marca, modelo, detalle, garantiaDias, precio, tipoiva, sincronizado) VALUES ('" & textoSql(txtReferencia.Text) & "','" & textoSql(txtDescripcion.Text) & "',  'Maquina',  '" & textoSql(txtMarca.Text) & "', '" & textoSql(txtModelo.Text) & "', '" & textoSql(txtDetalle.Text) & "', '" & formatoDecimalDb(CStr(garantiaDias)) & "', '" & textoSql(formatoDecimalDb(txtPrecio.Text)) & "', '" & textoSql(lbtipoIva.Text) & "', '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)
                    End If


                    enviarDatos()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Doubles each single quote so the text fits inside a SQL string literal, e.g. l'eau becomes
    ''' l''eau.
    ''' </summary>
    Private Function textoSql(ByVal texto As String) As String
        Return Replace(texto, "'", "''")
    End Function
    Private Sub txtPrecio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrecio.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True

        End If
        ' "+" replaces the price with the result of cambiarPrecioSinIva for the current VAT value
        ' and a re of zero; an empty box counts as 0.
        If e.KeyChar = "+" Then
            e.Handled = True
            Dim precio As Double = 0
            If txtPrecio.Text <> "" Then
                precio = CType(txtPrecio.Text, Double)
            End If
            Dim iva As Double = 0
            If txtIva.Text <> "" Then
                iva = CType(txtIva.Text, Double)
            End If
            Dim re As Double = 0
            txtPrecio.Text = FormatNumber(cambiarPrecioSinIva(precio, iva, re))

        End If
        ' The period is swallowed and a comma is sent instead; that comma comes back through this
        ' handler and passes the filter below.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' Any key other than a digit, period, comma, minus or backspace is turned into Chr(0), so
        ' the box ignores it.
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub
    Public Sub enviarDatos()
        ' Only an empty lbDestino is handled; any other value leaves the form as it is after
        ' saving.
        Select Case lbDestino.Text
            Case ""
                If lbId.Text = "" Then
                    'limpiamos los datos
                    limpiar()
                    txtReferencia.Focus()

                    frmListaProductos.cargarListado()
                Else
                    Me.Dispose()
                End If

        End Select
    End Sub
    ''' <summary>
    ''' Clearing lbId returns the form to insert mode; txtIva and lbtipoIva keep their values.
    ''' </summary>
    Public Sub limpiar()
        lbId.Text = ""
        txtReferencia.Text = ""
        txtDescripcion.Text = ""
        txtMarca.Text = ""
        txtModelo.Text = ""
        txtDetalle.Text = ""
        txtGarantia.Text = ""
        txtPrecio.Text = ""
    End Sub

    Private Sub txtReferencia_LostFocus(sender As Object, e As EventArgs) Handles txtReferencia.LostFocus
        ' Only in insert mode: a reference already in alm_productos is rejected by emptying the
        ' box and returning focus to it.
        If lbId.Text = "" Then
            If consultar("SELECT * FROM alm_productos WHERE referencia='" & textoSql(txtReferencia.Text) & "'", bdEmpresaServer).Rows.Count <> 0 Then
                MsgBox("Ya existe un producto con esta misma Referencia", MsgBoxStyle.Exclamation, "Referencia duplicada")
                txtReferencia.Text = ""
                txtReferencia.Focus()
            End If
        End If
    End Sub

    Private Sub txtDto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True

        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub

    Private Sub frmEditarProducto_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub frmEditarProducto_Load(sender As Object, e As EventArgs) Handles Me.Load
    End Sub

    Public Sub cargarIvasRetenciones()
        ' Fills the txtIva list; each selection then sets lbtipoIva, which gravar stores as
        ' tipoiva.
        CargarComboIvas(txtIva, Date.Now, "")
    End Sub

    Private Sub txtIva_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtIva.SelectedIndexChanged
        lbtipoIva.Text = ivaTipo(txtIva.Text, formatoFechaDb(Date.Now))
    End Sub

    Private Sub txtPrecio_LostFocus(sender As Object, e As EventArgs) Handles txtPrecio.LostFocus
        Try
            ' Text that FormatNumber cannot read stays as typed because the exception is ignored.
            txtPrecio.Text = FormatNumber(txtPrecio.Text)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtGarantia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGarantia.KeyPress
        ' Same keys as the price box: Enter saves and a period becomes a comma.
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True

        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub
End Class
