' Shows an invoice's line items in lvListado, groups them by tax rates into lvTotales, and keeps
' the grand total in txtTotal. mostarFila adds or overwrites one line from the values it is given,
' then calcularTotal rebuilds every tax group by reading back the text shown in the list. Deleting
' a line or toggling chRecargo also runs that rebuild. Editing passes the selected line to
' frmEditarPartidasFacturaExt, with the row index in its lbFila. Ctrl+Up/Down move a line, and
' chBloqueo locks the group boxes so that gravar is skipped on closing.
Imports System.ComponentModel

Partial Public Class frmEditarFacturaExt
    Inherits System.Windows.Forms.Form

    Friend Sub mostarFila(strFila As String, referencia As String, concepto As String, detalle As String, cantidad As Double,
                        precio As Double, subtotal As Double, dto As Double, total As Double, iva As Double, ret As Double)
        ' An empty strFila appends a new line. Any other value is taken as the index of an
        ' existing row, whose cells are overwritten in place.
        If strFila = "" Then
            ' Count is read before Add, so it equals the index the new row will receive.
            Dim fila As Integer = lvListado.Items.Count
            ' Column layout, which calcularTotal and modificarPartida depend on: 0 referencia, 1
            ' concepto, 2 detalle, 3 cantidad, 4 precio, 5 subtotal, 6 dto, 7 total, 8 iva rate, 9
            ' ret rate.
            lvListado.Items.Add(referencia)
            lvListado.Items(fila).SubItems.Add(concepto)
            lvListado.Items(fila).SubItems.Add(detalle)
            ' A zero amount is shown as a blank cell rather than 0. calcularTotal reads a blank
            ' cell back as 0.
            If cantidad <> 0 Then
                lvListado.Items(fila).SubItems.Add(FormatNumber(cantidad, , , , ))
            Else
                lvListado.Items(fila).SubItems.Add("")
            End If
            If precio <> 0 Then
                lvListado.Items(fila).SubItems.Add(FormatNumber(precio, , , , ))
            Else
                lvListado.Items(fila).SubItems.Add("")
            End If
            If subtotal <> 0 Then
                lvListado.Items(fila).SubItems.Add(FormatNumber(subtotal, , , , ))
            Else
                lvListado.Items(fila).SubItems.Add("")
            End If
            If dto <> 0 Then
                lvListado.Items(fila).SubItems.Add(FormatNumber(dto, , , , ))
            Else
                lvListado.Items(fila).SubItems.Add("")
            End If
            If total <> 0 Then
                lvListado.Items(fila).SubItems.Add(FormatNumber(total, , , , ))
            Else
                lvListado.Items(fila).SubItems.Add("")
            End If
            If iva <> 0 Then
                lvListado.Items(fila).SubItems.Add(FormatNumber(iva, , , , ))
            Else
                lvListado.Items(fila).SubItems.Add("")
            End If
            If ret <> 0 Then
                lvListado.Items(fila).SubItems.Add(FormatNumber(ret, , , , ))
            Else
                lvListado.Items(fila).SubItems.Add("")
            End If
        Else
            ' CInt throws unless strFila is numeric. The index must also name an existing row.
            Dim fila As Integer = CInt(strFila)
            lvListado.Items(fila).Text = referencia
            lvListado.Items(fila).SubItems(1).Text = concepto
            lvListado.Items(fila).SubItems(2).Text = detalle
            If cantidad <> 0 Then
                lvListado.Items(fila).SubItems(3).Text = FormatNumber(cantidad)
            Else
                lvListado.Items(fila).SubItems(3).Text = ""
            End If
            If precio <> 0 Then
                lvListado.Items(fila).SubItems(4).Text = FormatNumber(precio)
            Else
                lvListado.Items(fila).SubItems(4).Text = ""
            End If
            If subtotal <> 0 Then
                lvListado.Items(fila).SubItems(5).Text = FormatNumber(subtotal)
            Else
                lvListado.Items(fila).SubItems(5).Text = ""
            End If
            If dto <> 0 Then
                lvListado.Items(fila).SubItems(6).Text = FormatNumber(dto)
            Else
                lvListado.Items(fila).SubItems(6).Text = ""
            End If
            If total <> 0 Then
                lvListado.Items(fila).SubItems(7).Text = FormatNumber(total)
            Else
                lvListado.Items(fila).SubItems(7).Text = ""
            End If
            If iva <> 0 Then
                lvListado.Items(fila).SubItems(8).Text = FormatNumber(iva)
            Else
                lvListado.Items(fila).SubItems(8).Text = ""
            End If
            If ret <> 0 Then
                lvListado.Items(fila).SubItems(9).Text = FormatNumber(ret)
            Else
                lvListado.Items(fila).SubItems(9).Text = ""
            End If
        End If
        ' Every add or edit ends with a full recalculation of the tax groups and the grand total.
        calcularTotal()
    End Sub

    Private Sub calcularTotal()
        Dim recargo As Boolean = chRecargo.Checked
        ' The totals are rebuilt from scratch on each call, so the result depends only on what
        ' lvListado shows now.
        lvTotales.Items.Clear()
        Dim total As Double
        For i As Integer = 0 To lvListado.Items.Count - 1
            Dim base As Double
            ' The line total in column 7 is the taxable base. The formatted cell text converts
            ' back to Double implicitly.
            If lvListado.Items(i).SubItems(7).Text <> "" Then
                base = lvListado.Items(i).SubItems(7).Text
            Else
                base = 0
            End If
            Dim iva As Double
            If lvListado.Items(i).SubItems(8).Text <> "" Then
                iva = lvListado.Items(i).SubItems(8).Text
            Else
                iva = 0
            End If
            Dim ivaRec As Double
            Dim rec As Double
            If recargo = True Then
                ' The surcharge rate is looked up from each line's VAT rate. The date comes from
                ' joining the txtFecha and lbejercicio text, and CDate throws if the joined text
                ' is not a valid date.
                rec = modEjecuciones.recargoValor(iva, formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)), 0)
            Else
                rec = 0
            End If
            Dim ri As Double
            Dim ret As Double
            If lvListado.Items(i).SubItems(9).Text <> "" Then
                ret = lvListado.Items(i).SubItems(9).Text
            Else
                ret = 0
            End If
            Dim retCalculo As Double
            Dim p As Boolean = False
            Dim fila As Integer
            ' Looks for an existing group whose VAT rate, surcharge rate and retention rate all
            ' match this line. Each rate is read back from the displayed text.
            For x As Integer = 0 To lvTotales.Items.Count - 1
                Dim BaseTotal As Double
                If lvTotales.Items(x).SubItems(1).Text <> "" Then
                    BaseTotal = lvTotales.Items(x).SubItems(1).Text
                Else
                    BaseTotal = 0
                End If
                Dim ivaTotal As Double
                If lvTotales.Items(x).SubItems(2).Text <> "" Then
                    ivaTotal = lvTotales.Items(x).SubItems(2).Text
                Else
                    ivaTotal = 0
                End If
                Dim ivaRecTotal As Double
                Dim recTotal As Double
                If lvTotales.Items(x).SubItems(4).Text <> "" Then
                    recTotal = lvTotales.Items(x).SubItems(4).Text
                Else
                    recTotal = 0
                End If
                Dim retTotal As Double
                If lvTotales.Items(x).SubItems(6).Text <> "" Then
                    retTotal = lvTotales.Items(x).SubItems(6).Text
                Else
                    retTotal = 0
                End If
                ' A matching group absorbs the line's base. Its amounts are then recomputed from
                ' the new base, not added line by line.
                If iva = ivaTotal And rec = recTotal And ret = retTotal Then
                    BaseTotal = BaseTotal + base
                    ' ivaTotal changes from a rate into an amount here. Column 2 keeps the rate
                    ' because only column 3 is written. Example: bases 100 and 50 at 21 give
                    ' BaseTotal 150, VAT 31.5 and a total of 181.5.
                    ivaTotal = BaseTotal * ivaTotal / 100
                    ivaRecTotal = BaseTotal * recTotal / 100
                    ' Retention is stored as a negative amount, so the group total in column 8 is
                    ' simply the sum of the four figures.
                    Dim retTotalCalculo As Double = -(BaseTotal * retTotal / 100)
                    If BaseTotal <> 0 Then
                        lvTotales.Items(x).SubItems(1).Text = FormatNumber(BaseTotal, , , , )
                    Else
                        lvTotales.Items(x).SubItems(1).Text = ""
                    End If
                    If ivaTotal <> 0 Then
                        lvTotales.Items(x).SubItems(3).Text = FormatNumber(ivaTotal, , , , )
                    Else
                        lvTotales.Items(x).SubItems(3).Text = ""
                    End If
                    If ivaRecTotal <> 0 Then
                        lvTotales.Items(x).SubItems(5).Text = FormatNumber(ivaRecTotal, , , , )
                    Else
                        lvTotales.Items(x).SubItems(5).Text = ""
                    End If
                    If retTotalCalculo <> 0 Then
                        lvTotales.Items(x).SubItems(7).Text = FormatNumber(retTotalCalculo, , , , )
                    Else
                        lvTotales.Items(x).SubItems(7).Text = ""
                    End If
                    ' Column 8 is always written, even when it is zero, so the final sum always
                    ' finds a number there.
                    lvTotales.Items(x).SubItems(8).Text = FormatNumber(BaseTotal _
                                                                       + ivaTotal _
                                                                       + ivaRecTotal _
                                                                       + retTotalCalculo, , , , )
                    p = True
                    Exit For
                End If
            Next
            ' When no group matches, a new row is added. Its cells are 1 base, 2 VAT rate, 3 VAT
            ' amount, 4 surcharge rate, 5 surcharge amount, 6 retention rate, 7 retention amount,
            ' 8 total.
            If p = False Then
                ivaRec = base * iva / 100
                ri = base * rec / 100
                retCalculo = -(base * ret / 100)
                fila = lvTotales.Items.Count
                lvTotales.Items.Add("")
                If base <> 0 Then
                    lvTotales.Items(fila).SubItems.Add(FormatNumber(base, , , , ))
                Else
                    lvTotales.Items(fila).SubItems.Add("")
                End If
                If iva <> 0 Then
                    lvTotales.Items(fila).SubItems.Add(FormatNumber(iva, , , , ))
                Else
                    lvTotales.Items(fila).SubItems.Add("")
                End If
                If ivaRec <> 0 Then
                    lvTotales.Items(fila).SubItems.Add(FormatNumber(ivaRec, , , , ))
                Else
                    lvTotales.Items(fila).SubItems.Add("")
                End If
                If rec <> 0 Then
                    lvTotales.Items(fila).SubItems.Add(FormatNumber(rec, , , , ))
                Else
                    lvTotales.Items(fila).SubItems.Add("")
                End If
                If ri <> 0 Then
                    lvTotales.Items(fila).SubItems.Add(FormatNumber(ri, , , , ))
                Else
                    lvTotales.Items(fila).SubItems.Add("")
                End If
                If ret <> 0 Then
                    lvTotales.Items(fila).SubItems.Add(FormatNumber(ret, , , , ))
                Else
                    lvTotales.Items(fila).SubItems.Add("")
                End If
                If retCalculo <> 0 Then
                    lvTotales.Items(fila).SubItems.Add(FormatNumber(retCalculo, , , , ))
                Else
                    lvTotales.Items(fila).SubItems.Add("")
                End If
                lvTotales.Items(fila).SubItems.Add(FormatNumber(base + ivaRec + ri + retCalculo, , , , ))
            End If
        Next
        ' The grand total is the sum of each group's column 8.
        For i As Integer = 0 To lvTotales.Items.Count - 1
            total = total + lvTotales.Items(i).SubItems(8).Text
        Next
        txtTotal.Text = FormatNumber(total, , , , )
        ' cargarVencimientos runs only after txtTotal holds the new total.
        cargarVencimientos()
    End Sub

    Private Sub chRecargo_CheckedChanged(sender As Object, e As EventArgs) Handles chRecargo.CheckedChanged
        calcularTotal()
    End Sub

    Private Sub btnModificarPartida_Click(sender As Object, e As EventArgs) Handles btnModificarPartida.Click
        modificarPartida()
    End Sub

    Private Sub modificarPartida()
        ' A nonzero selection count converts to True. With no row selected, nothing happens.
        If lvListado.SelectedIndices.Count Then
            ' The default instance of the edit form is filled field by field and then opened
            ' modally.
            With frmEditarPartidasFacturaExt
                .lbFecha.Text = txtFecha.Text & lbejercicio.Text
                .cargarIvasRetenciones(chIgic.Checked)
                Dim i As Integer = lvListado.SelectedIndices(0)
                ' lbFila carries the row index as text. mostarFila takes the same form of index in
                ' strFila when it overwrites an existing row.
                .lbFila.Text = i
                .txtReferencia.Text = lvListado.Items(i).Text
                .txtConcepto.Text = lvListado.Items(i).SubItems(1).Text
                .txtDetalle.Text = lvListado.Items(i).SubItems(2).Text
                ' Only the input columns are copied. The subtotal and line total (columns 5 and 7)
                ' are not passed to the edit form.
                .txtCantidad.Text = lvListado.Items(i).SubItems(3).Text
                .txtPrecio.Text = lvListado.Items(i).SubItems(4).Text
                .txtDto.Text = lvListado.Items(i).SubItems(6).Text
                .txtIva.Text = lvListado.Items(i).SubItems(8).Text
                .txtRet.Text = lvListado.Items(i).SubItems(9).Text
                .calcularPartida()
                .ShowDialog()
            End With
        End If
    End Sub

    Private Sub btnEliminarPartida_Click(sender As Object, e As EventArgs) Handles btnEliminarPartida.Click
        eliminarPartida()
    End Sub

    Private Sub eliminarPartida()
        If lvListado.SelectedIndices.Count Then
            ' The line is removed only if the user answers Yes.
            If MsgBox("¿Esta seguro que quiere borrar la partida seleccionada?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = vbYes Then
                Dim fila As Integer = lvListado.SelectedIndices(0)
                lvListado.Items.RemoveAt(fila)
                lvListado.Refresh()
                ' Totals are recomputed because a removed line may have been the only member of a
                ' tax group.
                calcularTotal()
            End If
        End If
    End Sub

    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        ' The move keys do nothing unless the list has at least two rows; Delete also removes a
        ' single row.
        If lvListado.Items.Count > 1 OrElse e.KeyData = Keys.Delete Then
            ' KeyData includes the modifiers, so Up Or Control matches Ctrl+Up exactly. A plain
            ' arrow key, or Ctrl+Shift+Up, matches neither case.
            Select Case e.KeyData
                Case Keys.Delete
                    eliminarPartida()
                Case Keys.Up Or Keys.Control
                    ' The first function blocks a move from the top row. The second function gives
                    ' the index one row up.
                    MoverSeleccion(Function(index) index = 0, Function(index) index - 1)
                Case Keys.Down Or Keys.Control
                    MoverSeleccion(Function(index) index = lvListado.Items.Count - 1, Function(index) index + 1)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Does nothing with no selected row. validacion returns True at the edge of the list, which
    ''' blocks the move.
    ''' </summary>
    Private Sub MoverSeleccion(validacion As Func(Of Integer, Boolean), operacion As Func(Of Integer, Integer))
        If lvListado.SelectedItems.Count = 0 Then Return
        Dim item As ListViewItem = lvListado.SelectedItems(0)

        If Not validacion(item.Index) Then
            ' The target index is computed before removal. When moving down from 2, the row is
            ' inserted at 3, after the row that slid up into index 2.
            Dim nuevaPosicion As Integer = operacion(item.Index)
            lvListado.Items.RemoveAt(item.Index)
            lvListado.Items.Insert(nuevaPosicion, item)
            ' The moved row is reselected and the list is focused, so repeated Ctrl+arrow presses
            ' keep moving the same line.
            lvListado.Focus()
            lvListado.Items(nuevaPosicion).Selected = True
        End If
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarPartida()
    End Sub

    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        Dim activar As Boolean = True
        ' Checked compares against activar, which is True, so a checked box disables the four
        ' group boxes.
        Select Case chBloqueo.Checked
            Case activar
                gb1.Enabled = False
                gb2.Enabled = False
                gb3.Enabled = False
                gb4.Enabled = False
            Case Else
                gb1.Enabled = True
                gb2.Enabled = True
                gb3.Enabled = True
                gb4.Enabled = True
                ' Once the form is unlocked the checkbox is hidden, so it cannot be locked again
                ' from here.
                chBloqueo.Visible = False
        End Select
    End Sub

    Private Sub btnModificarEspecificaciones_Click(sender As Object, e As EventArgs) Handles btnModificarEspecificaciones.Click
        ' The same button both enters and cancels edit mode. Its image switches to show which
        ' action comes next.
        If txtEspecificaciones.ReadOnly Then
            With txtEspecificaciones
                .BorderStyle = BorderStyle.Fixed3D
                .BackColor = SystemColors.Window
                .ReadOnly = False
                .Focus()
            End With
            btnModificarEspecificaciones.Image = My.Resources.dialog_cancel_5
        Else
            With txtEspecificaciones
                ' Cancelling discards any typed text and reloads it from the active company's row.
                ' The query must return at least one row.
                txtEspecificaciones.Text = consultar("SELECT * FROM empresas WHERE id= " & IDEMPRESAACTIVA & "", bdComunServer).Rows(0)("escificacionpresupuesto")
                .BorderStyle = BorderStyle.None
                ' The unqualified BackColor is the form's own, so the read-only box blends into
                ' the form.
                .BackColor = BackColor
                .ReadOnly = True
                .Focus()
            End With
            btnModificarEspecificaciones.Image = My.Resources.draw_freehand
        End If
    End Sub

    Private Sub frmEditarFacturaExt_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' gravar runs only when the form is not locked by chBloqueo.
        If chBloqueo.Checked = False Then
            gravar()
        End If
        Me.Dispose()
    End Sub

End Class
