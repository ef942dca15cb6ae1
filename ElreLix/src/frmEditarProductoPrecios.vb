''' <summary>
''' Sets new prices for the products checked in lvProducto, which the caller must assign before
''' saving, since each item's Text is read as a product id. Saving runs from the Accept button or
''' from Enter in txtImporte; it reads each current price, computes the new one, writes it back and
''' then disposes the form.
''' </summary>
Public Class frmEditarProductoPrecios

    Friend lvProducto As System.Windows.Forms.ListView

    Private Sub frmEditarProductoPrecios_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub
    Private Sub gravar()
        ' With an empty amount nothing is saved and the form stays open.
        If txtImporte.Text <> "" Then
            For i As Integer = 0 To lvProducto.Items.Count - 1
                If lvProducto.Items.Item(i).Checked Then
                    Dim idProducto As Integer = lvProducto.Items.Item(i).Text
                    Dim precio As Double = consultar("SELECT * FROM alm_productos WHERE id=" & idProducto & "", bdEmpresaServer).Rows(0)("precio")

                    Dim nuevoPrecio As Double = precio
                    Select Case cbTipo.Text
                        Case "Euros"
                            nuevoPrecio = txtImporte.Text
                        Case "%"
                            ' Percent mode: with price 20, "10" gives 22 and "-10" gives 18; zero
                            ' takes the else branch and leaves 20.
                            If CDbl(txtImporte.Text) > 0 Then
                                nuevoPrecio = precio + (precio * CDbl(txtImporte.Text) / 100)
                            Else
                                nuevoPrecio = precio - (precio * CDbl(txtImporte.Text.Replace("-", "")) / 100)
                            End If
                    End Select

                    execSql("UPDATE alm_productos SET precio='" & formatoDecimalDb(nuevoPrecio) & "' WHERE id=" & idProducto & " ", bdEmpresaServer)
                End If
            Next

            Me.Dispose()
        End If
    End Sub

    Private Sub frmEditarProductoPrecios_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    Private Sub txtImporte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtImporte.KeyPress
        If e.KeyChar = ChrW(13) Then
            gravar()
            e.Handled = True
        End If

        If CStr(e.KeyChar) = "." Then
            e.Handled = True
            ' A typed period is swallowed and replaced by a comma keystroke.
            SendKeys.Send(",")
        End If

        ' Any other key outside digits, separators, minus and backspace is blanked.
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub
End Class
