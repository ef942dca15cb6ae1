' Exports the invoice book shown in the PnLibro panel by copying its list into a DataTable and
' handing that table to a modLibros routine, along with the period, the activity text and the
' footer totals. exportarExcelContaplus picks a branch from the name of the control it receives:
' issued invoices (frmLibroFacturasEmitidas) or received invoices (frmLibroFacturasRecibidas). Any
' other name returns at once. Each branch shows frmProgreso and sizes its bar, then copies every
' lvListado row into typed columns by fixed sub-item positions and reports progress per row. It
' then passes the table and frmProgreso to the export call and closes the progress form once that
' call returns. Both branches read the same list positions for number, date, CIF, amounts and
' address fields, and differ in the party and identifier columns.
Partial Public Class frmListadoLibros
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the name of formulario decides the branch; the data itself is read from
    ''' PnLibro.Controls(0). That first panel control must therefore be of the matching book form
    ''' type, or the implicit conversion in the assignment fails. Everything runs synchronously on
    ''' the calling thread.
    ''' </summary>
    Private Sub exportarExcelContaplus(ByVal formulario As Control)
        Dim nombreFormaulario As String = formulario.Name.ToString
        If nombreFormaulario = "frmLibroFacturasEmitidas" Then
            ' The panel's first control is converted to the issued-invoices form, and every value
            ' below is read from that instance rather than from formulario.
            Dim formMostrar As frmLibroFacturasEmitidas = PnLibro.Controls(0)

            frmProgreso.Show()
            ' The maximum is twice the row count plus one. With 10 rows it is 22, while the loop
            ' below reports only indexes 0 to 9, so the loop alone covers under half of the bar.
            ' frmProgreso is also handed to the export call.
            frmProgreso.pbProceso.Maximum = ((formMostrar.lvListado.Items.Count + 1) * 2)

            Dim table As DataTable

            Dim column As DataColumn
            Dim row As DataRow

            ' Crear el objeto DataTable
            table = New DataTable("registros")

            ' Construir la definicion de las columnas
            column = New DataColumn
            column.DataType = Type.GetType("System.String")
            column.ColumnName = "numero"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.String")
            column.ColumnName = "fecha"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.String")
            column.ColumnName = "cliente"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.String")
            column.ColumnName = "cif"
            table.Columns.Add(column)

            column = New DataColumn
            ' In this branch the amount columns are Decimal with no DefaultValue, so the loop
            ' writes 0 itself for empty cells. A non-empty text is converted to Decimal by the
            ' DataRow when it is assigned, and text that does not convert raises an exception
            ' there.
            column.DataType = Type.GetType("System.Decimal")
            column.ColumnName = "base"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.Decimal")
            column.ColumnName = "tipoiva"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.Decimal")
            column.ColumnName = "cuotaiva"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.Decimal")
            column.ColumnName = "tipore"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.Decimal")
            column.ColumnName = "cuotare"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.Decimal")
            column.ColumnName = "tiporet"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.Decimal")
            ' The name coutaret is kept as spelled, and the received-invoices table uses the same
            ' spelling.
            column.ColumnName = "coutaret"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.Decimal")
            column.ColumnName = "total"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.String")
            column.ColumnName = "tipo"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.String")
            column.ColumnName = "cp"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.String")
            column.ColumnName = "domicilio"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.String")
            column.ColumnName = "poblacion"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.String")
            column.ColumnName = "provincia"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.String")
            column.ColumnName = "telefono"
            table.Columns.Add(column)

            column = New DataColumn
            ' idcliente is Int32, so the text in sub-item 25 has to convert to a whole number.
            ' Unlike the amounts, it gets no empty-text check.
            column.DataType = Type.GetType("System.Int32")
            column.ColumnName = "idcliente"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.String")
            ' sucentaCliente is filled from sub-item 26, the only position past 25 that this
            ' branch reads.
            column.ColumnName = "sucentaCliente"
            table.Columns.Add(column)

            row = table.NewRow

            With formMostrar.lvListado

                Dim num As Integer
                ' Rows are copied in list order. An empty list leaves the table with its columns
                ' and no rows, and the export call below still runs.
                For num = 0 To .Items.Count - 1
                    row = table.NewRow
                    ' Sub-item positions are fixed: 1 date, 2 number, 5 to 12 the amounts, 14 CIF,
                    ' 15 client, 18 to 23 tipo and address fields, 25 idcliente and 26
                    ' sucentaCliente. A list item with fewer sub-items makes these reads throw.
                    row("numero") = .Items.Item(num).SubItems(2).Text
                    row("fecha") = .Items.Item(num).SubItems(1).Text
                    row("cliente") = .Items.Item(num).SubItems(15).Text
                    row("cif") = .Items.Item(num).SubItems(14).Text
                    ' Only an exactly empty string counts as empty, so a cell holding spaces goes
                    ' to the Decimal conversion. For example, if sub-items 8 and 9 are empty,
                    ' tipore and cuotare store 0 while base keeps its converted text.
                    If .Items.Item(num).SubItems(5).Text <> "" Then
                        row("base") = .Items.Item(num).SubItems(5).Text
                    Else
                        row("base") = 0
                    End If
                    If .Items.Item(num).SubItems(6).Text <> "" Then
                        row("tipoiva") = .Items.Item(num).SubItems(6).Text
                    Else
                        row("tipoiva") = 0
                    End If
                    If .Items.Item(num).SubItems(7).Text <> "" Then
                        row("cuotaiva") = .Items.Item(num).SubItems(7).Text
                    Else
                        row("cuotaiva") = 0
                    End If
                    If .Items.Item(num).SubItems(8).Text <> "" Then
                        row("tipore") = .Items.Item(num).SubItems(8).Text
                    Else
                        row("tipore") = 0
                    End If
                    If .Items.Item(num).SubItems(9).Text <> "" Then
                        row("cuotare") = .Items.Item(num).SubItems(9).Text
                    Else
                        row("cuotare") = 0
                    End If
                    If .Items.Item(num).SubItems(10).Text <> "" Then
                        row("tiporet") = .Items.Item(num).SubItems(10).Text
                    Else
                        row("tiporet") = 0
                    End If
                    If .Items.Item(num).SubItems(11).Text <> "" Then
                        row("coutaret") = .Items.Item(num).SubItems(11).Text
                    Else
                        row("coutaret") = 0
                    End If
                    If .Items.Item(num).SubItems(12).Text <> "" Then
                        row("total") = .Items.Item(num).SubItems(12).Text
                    Else
                        row("total") = 0
                    End If
                    row("tipo") = .Items.Item(num).SubItems(18).Text
                    row("cp") = .Items.Item(num).SubItems(19).Text
                    row("domicilio") = .Items.Item(num).SubItems(20).Text
                    row("poblacion") = .Items.Item(num).SubItems(21).Text
                    row("provincia") = .Items.Item(num).SubItems(22).Text
                    row("telefono") = .Items.Item(num).SubItems(23).Text
                    row("idcliente") = .Items.Item(num).SubItems(25).Text
                    row("sucentaCliente") = .Items.Item(num).SubItems(26).Text

                    ' NewRow only creates a detached row with the table's schema. The row becomes
                    ' part of the export only once it is added to table.Rows.
                    table.Rows.Add(row)

                    ' progreso receives the zero-based index, so for n rows the last call passes n
                    ' - 1.
                    frmProgreso.progreso(num)
                Next
            End With

            ' Each period bound joins a date text box with its ejercicio label and adds no
            ' separator, so any separator must already be part of one of the two texts.
            ' txtActividad is read from this listing form, while the totals are the Text of the
            ' shown book's footer boxes, passed without conversion.
            modLibros.ExportarFacturasEmitidasExcelContaplus(table, formMostrar.txtDesdeFecha.Text & formMostrar.lbDesdeEjercicio.Text, formMostrar.txtHastaFecha.Text & formMostrar.lbHastaEjercicio.Text, txtActividad.Text, formMostrar.txtTotalBases.Text, formMostrar.txtTotalIvas.Text, formMostrar.txtTotalRecargos.Text, formMostrar.txtTotalretenciones.Text, formMostrar.txtTotalTotales.Text, frmProgreso)
            ' This runs only after the export call returns. With no Try block, an exception
            ' anywhere above skips it and leaves frmProgreso shown.
            frmProgreso.Close()
        ElseIf nombreFormaulario = "frmLibroFacturasRecibidas" Then
            ' The flow matches the issued branch, but here the panel's first control is converted
            ' to the received-invoices form.
            Dim formMostrar As frmLibroFacturasRecibidas = PnLibro.Controls(0)

            frmProgreso.Show()
            ' The sizing is the same as in the issued branch: 10 rows give a maximum of 22, and
            ' the loop reports up to index 9.
            frmProgreso.pbProceso.Maximum = ((formMostrar.lvListado.Items.Count + 1) * 2)

            Dim table As DataTable

            Dim column As DataColumn
            Dim row As DataRow

            ' Crear el objeto DataTable
            table = New DataTable("registros")

            ' Construir la definicion de las columnas
            column = New DataColumn
            column.DataType = Type.GetType("System.String")
            column.ColumnName = "numero"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.String")
            column.ColumnName = "fecha"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.String")
            ' concepto exists only in this branch. proveedor takes the party name from sub-item
            ' 15, the position the issued branch uses for cliente.
            column.ColumnName = "concepto"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.String")
            column.ColumnName = "proveedor"
            table.Columns.Add(column)


            column = New DataColumn
            column.DataType = Type.GetType("System.String")
            column.ColumnName = "cif"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.Decimal")
            ' "base" defaults to 0, like the amounts after it. An empty base therefore
            ' stays 0.
            column.ColumnName = "base"
            column.DefaultValue = 0D
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.Decimal")
            column.ColumnName = "tipoiva"
            column.DefaultValue = 0D
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.Decimal")
            column.ColumnName = "cuotaiva"
            column.DefaultValue = 0D
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.Decimal")
            column.ColumnName = "tipore"
            column.DefaultValue = 0D
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.Decimal")
            column.ColumnName = "cuotare"
            column.DefaultValue = 0D
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.Decimal")
            column.ColumnName = "tiporet"
            column.DefaultValue = 0D
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.Decimal")
            column.ColumnName = "coutaret"
            column.DefaultValue = 0D
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.Decimal")
            column.ColumnName = "total"
            column.DefaultValue = 0D
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.String")
            column.ColumnName = "tipo"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.String")
            column.ColumnName = "cp"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.String")
            column.ColumnName = "domicilio"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.String")
            column.ColumnName = "poblacion"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.String")
            column.ColumnName = "provincia"
            table.Columns.Add(column)

            column = New DataColumn
            column.DataType = Type.GetType("System.String")
            column.ColumnName = "telefono"
            table.Columns.Add(column)


            ' subcuenta comes from sub-item 24 and idproveedor from 25. This branch never reads
            ' sub-item 26, which the issued branch uses for sucentaCliente.
            column = New DataColumn
            column.DataType = Type.GetType("System.String")
            column.ColumnName = "subcuenta"
            table.Columns.Add(column)

            column = New DataColumn
            ' idproveedor is Int32 with no DefaultValue and no empty-text check, so sub-item 25
            ' must hold whole-number text.
            column.DataType = Type.GetType("System.Int32")
            column.ColumnName = "idproveedor"
            table.Columns.Add(column)

            row = table.NewRow

            With formMostrar.lvListado

                Dim num As Integer
                For num = 0 To .Items.Count - 1
                    row = table.NewRow
                    ' Number, date, CIF, amounts and address fields come from the same positions
                    ' as in the issued branch. Sub-item 3 feeds concepto here.
                    row("numero") = .Items.Item(num).SubItems(2).Text
                    row("fecha") = .Items.Item(num).SubItems(1).Text
                    row("concepto") = .Items.Item(num).SubItems(3).Text
                    row("proveedor") = .Items.Item(num).SubItems(15).Text
                    row("cif") = .Items.Item(num).SubItems(14).Text
                    ' Empty text leaves the column at its default, which is 0 for every
                    ' amount, "base" included.
                    If .Items.Item(num).SubItems(5).Text <> "" Then
                        row("base") = .Items.Item(num).SubItems(5).Text
                    End If
                    If .Items.Item(num).SubItems(6).Text <> "" Then
                        row("tipoiva") = .Items.Item(num).SubItems(6).Text
                    End If
                    If .Items.Item(num).SubItems(7).Text <> "" Then
                        row("cuotaiva") = .Items.Item(num).SubItems(7).Text
                    End If
                    If .Items.Item(num).SubItems(8).Text <> "" Then
                        row("tipore") = .Items.Item(num).SubItems(8).Text
                    End If
                    If .Items.Item(num).SubItems(9).Text <> "" Then
                        row("cuotare") = .Items.Item(num).SubItems(9).Text
                    End If
                    If .Items.Item(num).SubItems(10).Text <> "" Then
                        row("tiporet") = .Items.Item(num).SubItems(10).Text
                    End If
                    If .Items.Item(num).SubItems(11).Text <> "" Then
                        row("coutaret") = .Items.Item(num).SubItems(11).Text
                    End If
                    If .Items.Item(num).SubItems(12).Text <> "" Then
                        row("total") = .Items.Item(num).SubItems(12).Text
                    End If
                    row("tipo") = .Items.Item(num).SubItems(18).Text
                    row("cp") = .Items.Item(num).SubItems(19).Text
                    row("domicilio") = .Items.Item(num).SubItems(20).Text
                    row("poblacion") = .Items.Item(num).SubItems(21).Text
                    row("provincia") = .Items.Item(num).SubItems(22).Text
                    row("telefono") = .Items.Item(num).SubItems(23).Text
                    row("subcuenta") = .Items.Item(num).SubItems(24).Text
                    row("idproveedor") = .Items.Item(num).SubItems(25).Text

                    ' Each row is added before progress is reported, so the bar never runs ahead
                    ' of the table.
                    table.Rows.Add(row)

                    frmProgreso.progreso(num)
                Next
            End With

            ' The arguments match the issued export but go to the received-invoices routine. This
            ' table carries concepto, proveedor, subcuenta and idproveedor instead of cliente,
            ' idcliente and sucentaCliente, and its amounts hold 0 through column defaults.
            modLibros.ExportarFacturasRecibidasExcelContaplus(table, formMostrar.txtDesdeFecha.Text & formMostrar.lbDesdeEjercicio.Text, formMostrar.txtHastaFecha.Text & formMostrar.lbHastaEjercicio.Text, txtActividad.Text, formMostrar.txtTotalBases.Text, formMostrar.txtTotalIvas.Text, formMostrar.txtTotalRecargos.Text, formMostrar.txtTotalretenciones.Text, formMostrar.txtTotalTotales.Text, frmProgreso)
            frmProgreso.Close()
        Else
            ' Any other control name leaves before frmProgreso is shown, so no table is built and
            ' nothing is exported.
            Exit Sub
        End If

    End Sub
End Class
