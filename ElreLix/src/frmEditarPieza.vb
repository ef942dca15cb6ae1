' Edits or creates one product row of type 'Material' in alm_productos and shows its line totals.
' cargardatos reads the row whose id is in lbId, fills the concept, price, discount and VAT
' fields, then recomputes the totals. gravar checks that a concept was entered, then runs an
' UPDATE when lbId holds an id or an INSERT when it is empty, and hands off to enviarDatos. The
' labels lbId and lbtipoIva carry the state shared by loading, saving and recalculating. Key
' handlers filter input and let Enter save, while changes to price, discount or VAT rerun
' calcularPartida.
Imports System
Imports System.Data

Public Class frmEditarPieza

    Public Sub cargardatos()
        ' Expects lbId to hold an existing id, because Rows(0) throws when no row matches.
        Dim rwProducto As DataRow = consultar("SELECT * FROM alm_productos WHERE id= " & Me.lbId.Text & "", bdEmpresaServer).Rows(0)
        Me.txtConcepto.Text = rwProducto("concepto")
        Me.txtPrecio.Text = FormatNumber(rwProducto("precio"))
        ' txtDto is written only for a nonzero discount; otherwise it keeps whatever it already
        ' held.
        If rwProducto("dto") <> 0 Then
            txtDto.Text = FormatNumber(rwProducto("dto"))
        End If
        ' The VAT percentage comes from the stored VAT type and today's date, and calcularPartida
        ' then uses it.
        txtIva.Text = ivaValor(rwProducto("tipoiva"), formatoFechaDb(DateTime.Now.ToShortDateString))
        calcularPartida()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub

    Public Sub gravar()

        ' Validamos que los campos obligatorios estén rellenados
        If Me.txtConcepto.Text = "" Then
            MsgBox("Es necesario que ponga el Concepto", MsgBoxStyle.Information, "Aviso")
            txtConcepto.Focus()
        Else
            Dim _fecha As String = DateTime.Now.ToShortDateString
            ' _Dto stays 0 when the discount box is empty, so a blank discount is saved as zero.
            Dim _Dto As Double
            If Me.txtDto.Text <> "" Then
                _Dto = Me.txtDto.Text
            End If
            ' A missing VAT type is saved as EXENTO, and the label keeps that value afterwards.
            If lbtipoIva.Text = "" Then
                lbtipoIva.Text = "EXENTO"
            End If
            ' A non-empty lbId means an existing row is edited; an empty one means a new product
            ' is inserted.
            If Me.lbId.Text <> "" Then
                execSql("UPDATE alm_productos SET  " &
                         "concepto='" & Me.txtConcepto.Text.Replace("'", "''") & "', " &
                         " tipo='Material', " &
                         "precio='" & formatoDecimalDb(Me.txtPrecio.Text) & "', " &
                         "fechaPrecio='" & formatoFechaDb(_fecha) & "', " &
                         "dto='" & formatoDecimalDb(_Dto) & "', " &
                         "tipoiva='" & Me.lbtipoIva.Text & "', " &
                         "conceptoConfirmado=True, " &
                         "sincronizado='" & formatoFechaHoraDb(DateTime.Now) & "' " &
                         " WHERE id=" & Me.lbId.Text & "", bdEmpresaServer)
            Else
                execSql("INSERT INTO alm_productos (concepto, tipo, precio, fechaPrecio, dto, tipoiva, conceptoConfirmado, sincronizado) VALUES ('" & Me.txtConcepto.Text.Replace("'", "''") & "', " &
                        " 'Material', " &
                        " '" & formatoDecimalDb(Me.txtPrecio.Text) & "', " &
                        "'" & formatoFechaDb(_fecha) & "', " &
                        "'" & formatoDecimalDb(_Dto) & "', " &
                        "'" & Me.lbtipoIva.Text & "', " &
                        "True, " &
                        "'" & formatoFechaHoraDb(DateTime.Now) & "')",
                        bdEmpresaServer)
            End If
            ' Reached only after the concept check passed and the row was written.
            enviarDatos()
        End If

    End Sub

    Private Sub txtPrecio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrecio.KeyPress
        ' Enter saves at once, and Handled stops the key from reaching the box.
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        ' '+' passes the current number and VAT rate to cambiarPrecioSinIva and replaces the price
        ' with the result.
        If e.KeyChar = "+" Then
            Dim oText As TextBox = CType(sender, TextBox)
            e.Handled = True
            ' Comprobamos el número, porque podría ser resultado de un cálculo y
            ' necesitar más decimales
            Dim numero As Double = 0
            If Not oText.Text = "" Then
                numero = CDbl(oText.Text)
            End If
            Dim _iva As Double = 0
            If Not Me.txtIva.Text = "" Then
                _iva = CDbl(Me.txtIva.Text)
            End If
            Dim resultado As String = FormatNumber(cambiarPrecioSinIva(numero, _iva, 0), 3)
            ' The result is shown with two decimals when its third decimal is 0, for example
            ' 12,340 becomes 12,34, while 12,345 keeps three.
            If resultado.ToString.Substring(resultado.ToString.Length - 1) = "0" Then
                oText.Text = FormatNumber(resultado)
            Else
                oText.Text = FormatNumber(resultado, 3)
            End If
        End If
        ' '.' is swallowed and a comma is sent in its place, so the comma is the decimal separator
        ' that gets typed.
        If e.KeyChar = "." Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send(",")
        End If
        ' Any key other than a digit, separator, minus or backspace is blanked out by turning it
        ' into a null char.
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = vbNullChar
    End Sub

    Public Sub enviarDatos()
        ' Only an empty lbDestino has any behaviour; for any other value nothing happens and the
        ' form stays open.
        Select Case lbDestino.Text
            Case ""
                ' After an insert the form is cleared for the next entry and the product list
                ' reloads; after an edit the form is disposed.
                If Me.lbId.Text = "" Then
                    limpiar()
                    frmListaProductos.cargarListado()
                Else
                    Me.Dispose()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Discount and VAT are not cleared, so they carry over to the next new product.
    ''' </summary>
    Public Sub limpiar()
        Me.lbId.Text = ""
        Me.txtConcepto.Text = ""
        Me.txtPrecio.Text = ""
    End Sub

    Private Sub frmEditarProducto_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    Public Sub cargarIvasRetenciones()
        ' Cargamos los porcentajes de iva a aplicar a Pvp
        CargarComboIvas(txtIva, DateTime.Now, "")
    End Sub

    Private Sub txtIva_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIva.SelectedIndexChanged
        ' Keeps lbtipoIva matched to the chosen percentage, so gravar saves the type that fits
        ' txtIva.
        lbtipoIva.Text = ivaTipo(txtIva.Text, formatoFechaDb(DateTime.Now))
        calcularPartida()
    End Sub

    ' Formato numérico del campo txtPrecio cuando pierde el foco
    Private Sub txtPrecio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrecio.LostFocus, txtDto.LostFocus
        ' Shared by the price and discount boxes, this reformats the value with FormatNumber's
        ' default decimals on leaving the box.
        Dim oText As TextBox = CType(sender, TextBox)
        If Not oText.Text = "" Then
            oText.Text = FormatNumber(oText.Text)
        End If
    End Sub

    Private Sub txtDto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDto.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = vbNullChar
    End Sub

    Private Sub txtPrecio_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrecio.TextChanged, txtDto.TextChanged
        calcularPartida()
    End Sub

    ''' <summary>
    ''' Quantity is fixed at 1. With price 100, discount 10 and VAT 21, the subtotal is 100, after
    ''' discount 90, VAT 18,9 and the total 108,9.
    ''' </summary>
    Public Sub calcularPartida()
        Dim _cantidad As Double = 1
        Dim _precio As Double
        If IsNumeric(txtPrecio.Text) Then _precio = CDbl(Me.txtPrecio.Text)
        Dim _dto As Double
        If IsNumeric(Me.txtDto.Text) Then _dto = CDbl(Me.txtDto.Text)
        Dim _subTotal As Double = _cantidad * _precio
        Dim _subTotalDto As Double = _subTotal - _subTotal * _dto / 100
        Dim _iva As Double
        If Me.txtIva.Text <> "" Then _iva = CDbl(Me.txtIva.Text)
        Dim _valorIva As Double = _subTotalDto * (_iva / 100)
        Dim _TotalPartida As Double = _subTotalDto + _valorIva

        ' Comparing a Double with Nothing compares it with 0, so a zero subtotal or total leaves
        ' its box empty.
        If _subTotalDto <> Nothing Then
            Me.txtSubTotalPartida.Text = FormatNumber(_subTotalDto)
        Else
            Me.txtSubTotalPartida.Text = ""
        End If
        If _TotalPartida <> Nothing Then
            Me.txtTotalPartida.Text = FormatNumber(_TotalPartida)
        Else
            Me.txtTotalPartida.Text = ""
        End If
    End Sub
End Class
