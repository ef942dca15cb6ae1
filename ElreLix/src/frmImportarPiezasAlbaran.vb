' Lists work-order piece lines that still have unserved quantity, lets the user enter how much of
' each to take, and copies the chosen lines into the list on frmEditarAlbaranPiezas. cargarDatos
' fills dgvListado, and every handler reads the grid by column index: 0 line id, 1 piece id, 2
' quantity to import, 3 concept, 4 pending quantity, 5 price, 6 price date, 7 worker, 8 date, 9
' number, 10 VAT type, 11 confirmed flag. Column 2 is the selection: the check box, manual edits
' (capped at column 4) and btnAceptar all work through it. A double click edits the piece and
' refreshes its price columns.
Option Explicit On

Public Class frmImportarPiezasAlbaran

#Region "Declaraciones"
#End Region

#Region "Funciones"


    Friend Sub cargarDatos()
        ' Pending quantity is cantidad minus servidos, so a line with 10 ordered and 4 served
        ' shows 6, and fully served lines are left out. Products are LEFT JOINed, so concept,
        ' price and VAT fields can be DBNull, while the inner joins drop lines with no work order
        ' or worker.
        Dim tablaTemporal As DataTable = consultar("SELECT ing_partestrabajopiezas.id idPartidaParte, ing_partestrabajopiezas.idPieza, (ing_partestrabajopiezas.cantidad-ing_partestrabajopiezas.servidos) cantidad, ing_partestrabajopiezas.total totalHoras , alm_productos.concepto, alm_productos.tipoiva, CONCAT(rrhh_obreros.nombre,' ',rrhh_obreros.apellido1,' ',rrhh_obreros.apellido2) obrero, ing_partestrabajo.fecha, ing_partestrabajo.numero, ing_partestrabajo.idobrero, alm_productos.precio,  alm_productos.fechaPrecio, alm_productos.tipoiva, alm_productos.conceptoConfirmado FROM ing_partestrabajopiezas JOIN ing_partestrabajo ON ing_partestrabajopiezas.idParte=ing_partestrabajo.id LEFT JOIN alm_productos ON ing_partestrabajopiezas.idPieza=alm_productos.id JOIN rrhh_obreros ON ing_partestrabajo.idobrero=rrhh_obreros.id WHERE (ing_partestrabajopiezas.cantidad-ing_partestrabajopiezas.servidos)>0;", bdEmpresaServer)



        Dim fechaact As Date = Date.Now

        With dgvListado
            .Rows.Clear()
            For i As Integer = 0 To tablaTemporal.Rows.Count - 1
                With dgvListado
                    .Rows.Add()

                    .Rows(i).Cells(0).Value = tablaTemporal.Rows(i).Item("idPartidaParte")
                    .Rows(i).Cells(1).Value = tablaTemporal.Rows(i).Item("idPieza")
                    ' An empty column 2 means the row is not selected, and btnAceptar skips such
                    ' rows.
                    .Rows(i).Cells(2).Value = ""
                    .Rows(i).Cells(3).Value = tablaTemporal.Rows(i).Item("concepto")
                    .Rows(i).Cells(4).Value = tablaTemporal.Rows(i).Item("cantidad")

                    ' Price and price date are filled only for a non-null, non-zero price;
                    ' otherwise both cells stay empty, and btnAceptar then uses a price of 0.
                    If Not IsDBNull(tablaTemporal.Rows(i).Item("precio")) AndAlso CDbl(tablaTemporal.Rows(i).Item("precio")) <> 0 Then
                        .Rows(i).Cells(5).Value = FormatNumber(tablaTemporal.Rows(i).Item("precio"))

                        Dim fechaPrecio As Date = tablaTemporal.Rows(i).Item("fechaPrecio")
                        .Rows(i).Cells(6).Value = fechaPrecio.ToShortDateString

                        ' A price dated more than one year before now is shown in red as a stale
                        ' price.
                        If fechaPrecio < fechaact.AddYears(-1) Then
                            .Rows(i).Cells(6).Style.ForeColor = Color.Red
                        End If
                    End If


                    .Rows(i).Cells(7).Value = tablaTemporal.Rows(i).Item("obrero")
                    .Rows(i).Cells(8).Value = CDate(tablaTemporal.Rows(i).Item("fecha")).ToShortDateString
                    .Rows(i).Cells(9).Value = tablaTemporal.Rows(i).Item("numero")
                    .Rows(i).Cells(10).Value = tablaTemporal.Rows(i).Item("tipoiva")
                    .Rows(i).Cells(11).Value = tablaTemporal.Rows(i).Item("conceptoConfirmado")

                End With
            Next
        End With
    End Sub

#End Region

#Region "Botones"
    Private Sub cbTodos_Click(sender As Object, e As EventArgs) Handles cbTodos.Click
        With dgvListado
            For i As Integer = 0 To .Rows.Count - 1
                If cbTodos.Checked = True Then
                    ' Checking copies each row's pending quantity into column 2, selecting
                    ' everything in full; unchecking empties column 2, so nothing is imported.
                    .Rows(i).Cells(2).Value = .Rows(i).Cells(4).Value
                Else
                    .Rows(i).Cells(2).Value = ""
                End If
            Next
        End With
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click

        With dgvListado
            For i As Integer = 0 To .Rows.Count - 1
                Dim cantidadActual As String = Convert.ToString(.Rows(i).Cells(2).Value)
                ' Only rows with a non-empty column 2 are processed; that text is converted with
                ' CDbl, so it must be numeric.
                If cantidadActual <> "" Then
                    'Tengo algo seleccionado, PROCESO
                    Dim idLinea As Integer = .Rows(i).Cells(0).Value
                    Dim idPieza As Integer = .Rows(i).Cells(1).Value
                    Dim concepto As String = Convert.ToString(.Rows(i).Cells(3).Value)
                    Dim cantidad As Double = CDbl(cantidadActual)
                    Dim precio As Double = 0
                    If .Rows(i).Cells(5).Value <> "" Then
                        precio = CDbl(.Rows(i).Cells(5).Value)
                    End If
                    ' The line amount is quantity times price, e.g. 3 × 12,50 gives 37,50; an
                    ' empty price cell gives 0.
                    Dim Importe As Double = cantidad * precio

                    ' The VAT rate is looked up from the row's VAT type code and today's date,
                    ' formatted for the database.
                    Dim iva As Double = CDbl(ivaValor(Convert.ToString(.Rows(i).Cells(10).Value), formatoFechaDb(CDate(Date.Now.ToShortDateString))))

                    Dim confirmado As Boolean = Not IsDBNull(.Rows(i).Cells(11).Value) AndAlso CBool(.Rows(i).Cells(11).Value)

                    ' Sub-item order is what the delivery-note list expects: piece id, concept,
                    ' quantity, price, amount, fixed "0,00", amount again, VAT, work-order line id
                    ' and confirmed flag.
                    Dim linea As New ListViewItem(CStr(idPieza))
                    linea.SubItems.Add(concepto)
                    linea.SubItems.Add(FormatNumber(cantidad))
                    linea.SubItems.Add(FormatNumber(precio))
                    linea.SubItems.Add(FormatNumber(Importe))
                    linea.SubItems.Add("0,00")
                    linea.SubItems.Add(FormatNumber(Importe))
                    linea.SubItems.Add(FormatNumber(iva))
                    linea.SubItems.Add(idLinea)
                    linea.SubItems.Add(confirmado)
                    ' Lines with an unconfirmed concept or a zero price are highlighted in yellow
                    ' for the user to review.
                    If confirmado = False OrElse precio = 0 Then
                        linea.BackColor = Color.Yellow
                    End If
                    frmEditarAlbaranPiezas.lvListado.Items.Add(linea)

                End If

            Next
        End With
        ' Disposing closes the form once all selected lines have been handed over.
        Me.Dispose()
    End Sub
#End Region

    Private Sub frmImportarPiezasAlbaran_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Keeps column 2 no larger than the pending quantity in column 4: with 6 pending, typing 9
    ''' becomes "6". Empty or non-numeric input is left unchanged. Writing the capped value raises
    ''' this event again, but the value then equals the limit, so there is no loop. Any conversion
    ''' error is ignored.
    ''' </summary>
    Private Sub dgvListado_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvListado.CellValueChanged
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            Dim fila As Integer = e.RowIndex
            Try
                If dgvListado.Rows(fila).Cells(2).Value = "" Then
                    Exit Sub
                End If
                If Not IsNumeric(dgvListado.Rows(fila).Cells(2).Value) Then
                    Exit Sub
                End If
                Dim seleccion As Integer = CInt(dgvListado.Rows(fila).Cells(2).Value)
                Dim cant As Integer = CInt(dgvListado.Rows(fila).Cells(4).Value)
                If seleccion > cant Then
                    dgvListado.Rows(fila).Cells(2).Value = cant.ToString()
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' A click anywhere on a row moves the current cell to the quantity column, so typing goes
    ''' straight into the selection.
    ''' </summary>
    Private Sub dgvListado_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvListado.CellClick

        If e.RowIndex >= 0 Then
            ' Mueve el cursor a la celda en la columna de selección
            Dim celdaSeleccion = dgvListado.Rows(e.RowIndex).Cells(2)

            ' Establece el cursor en la celda de selección
            dgvListado.CurrentCell = celdaSeleccion

        End If
    End Sub

    ''' <summary>
    ''' Opens the piece editor modally for the row's piece. After it closes, the code rereads the
    ''' product and refreshes the price and price-date cells. Red or black is set explicitly,
    ''' because an updated date may no longer be stale. It expects the product to still exist, since
    ''' it reads Rows(0).
    ''' </summary>
    Private Sub dgvListado_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvListado.CellDoubleClick
        If e.RowIndex >= 0 Then
            Dim idArticulo As Integer = dgvListado.Rows(e.RowIndex).Cells(1).Value
            With frmEditarPieza
                .lbId.Text = idArticulo
                .cargarIvasRetenciones()
                .cargardatos()
                .ShowDialog()

            End With

            Dim fechaact As Date = Date.Now
            Dim tablaTemporal As DataTable = consultar("SELECT * FROM alm_productos WHERE id=" & idArticulo & "", bdEmpresaServer)
            Dim rt5 As DataRow = tablaTemporal.Rows(0)

            If Not IsDBNull(rt5.Item("precio")) Then
                dgvListado.Rows(e.RowIndex).Cells(5).Value = FormatNumber(rt5.Item("precio"))
            End If
            If Not IsDBNull(rt5.Item("fechaPrecio")) Then
                Dim fechaPrecio As Date = rt5.Item("fechaPrecio")
                dgvListado.Rows(e.RowIndex).Cells(6).Value = fechaPrecio.ToShortDateString
                If fechaPrecio < fechaact.AddYears(-1) Then
                    dgvListado.Rows(e.RowIndex).Cells(6).Style.ForeColor = Color.Red
                Else
                    dgvListado.Rows(e.RowIndex).Cells(6).Style.ForeColor = Color.Black
                End If
            End If
        End If
    End Sub
End Class
