' Exports to Excel the book form hosted first in the PnLibro panel. It copies that form's list
' view rows into a typed DataTable, then passes the table to a routine for that kind of book,
' along with the period, activity and totals texts. The hosted control's Name picks one of five
' branches. Each branch shows frmProgreso, sizes its bar, fills the table row by row while
' reporting progress, calls its exporter with the same progress form, and then closes that form.
' The two invoice books build a 14-column table with an id, a party name and a tax identifier; the
' income, expense and investment goods books build a 12-column table with concepto and descripcion
' instead.
Partial Public Class frmListadoLibros
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the first control in PnLibro is examined. An empty panel makes Controls(0) throw
    ''' ArgumentOutOfRangeException. A control whose Name matches none of the five cases makes the
    ''' method return without showing progress or exporting anything.
    ''' </summary>
    Private Sub exportarExcelNormal()

        ' Dispatch is by the control's Name string, not by its type, so each hosted book form must
        ' carry a Name equal to the text of its Case. If a control with a matching Name is of
        ' another type, the DirectCast in that branch throws InvalidCastException.
        Select Case PnLibro.Controls(0).Name.ToString
            Case "frmLibroFacturasEmitidas"

                ' The cast exposes the members this branch reads from the hosted form: lvListado,
                ' the date boxes, the year labels and the total boxes.
                Dim libro = DirectCast(PnLibro.Controls(0), frmLibroFacturasEmitidas)

                ' Mostrar formulario de progeso
                frmProgreso.Show()

                ' Calculo del maximo progreso:
                ' Maximo de registros libro + ExportarLibro
                frmProgreso.pbProceso.Maximum = (libro.lvListado.Items.Count + 1) * 2

                ' The table is built from scratch on every export. Columns are added in the order
                ' the exporter receives them, which is not the order of the list's sub-items read
                ' below.
                Dim dtLibro As New DataTable("registros")

                ' Only the two invoice books have this id column. It is filled from the item's own
                ' Text, not from a sub-item.
                Dim col0 As New DataColumn("id")
                ' Type.GetType resolves these core type names without an assembly qualifier, so
                ' the column is typed String and stores list text unchanged.
                col0.DataType = System.Type.GetType("System.String")
                dtLibro.Columns.Add(col0)

                Dim col1 As New DataColumn("numero")
                col1.DataType = System.Type.GetType("System.String")
                dtLibro.Columns.Add(col1)

                Dim col2 As New DataColumn("fecha")
                col2.DataType = System.Type.GetType("System.String")
                dtLibro.Columns.Add(col2)

                Dim col3 As New DataColumn("concepto")
                col3.DataType = System.Type.GetType("System.String")
                dtLibro.Columns.Add(col3)

                Dim col4 As New DataColumn("cliente")
                col4.DataType = System.Type.GetType("System.String")
                dtLibro.Columns.Add(col4)

                Dim col5 As New DataColumn("cif")
                col5.DataType = System.Type.GetType("System.String")
                dtLibro.Columns.Add(col5)

                ' From here on the columns are Decimal, and assigning list text to them makes the
                ' column convert it. Text that cannot be converted throws ArgumentException inside
                ' the loop. The exporter is then never called, and the Close of frmProgreso after
                ' the exporter call is not reached.
                Dim col6 As New DataColumn("base")
                col6.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col6)

                Dim col7 As New DataColumn("tipoiva")
                col7.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col7)

                Dim col8 As New DataColumn("cuotaiva")
                col8.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col8)

                Dim col9 As New DataColumn("tipore")
                col9.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col9)

                Dim col10 As New DataColumn("cuotare")
                col10.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col10)

                Dim col11 As New DataColumn("tiporet")
                col11.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col11)

                ' The column is named "coutaret" exactly as written, so any lookup of it by name
                ' must use this same spelling.
                Dim col12 As New DataColumn("coutaret")
                col12.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col12)

                Dim col13 As New DataColumn("total")
                col13.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col13)

                Dim row As DataRow = dtLibro.NewRow

                With libro.lvListado
                    ' Items are copied in the list's current display order. With zero items the
                    ' body never runs, but the empty table is still handed to the exporter. With
                    ' 10 items the bar Maximum is (10 + 1) * 2 = 22, the loop reports i = 0
                    ' through 9, and the rest of the range is left to the exporter, which receives
                    ' the same form.
                    For i As Integer = 0 To .Items.Count - 1
                        row = dtLibro.NewRow
                        row.Item("id") = .Items(i).Text
                        ' The table puts numero before fecha, but the list holds the date in
                        ' sub-item 1 and the number in sub-item 2. If the list's columns are
                        ' reordered, these indexes must change with them.
                        row.Item("numero") = .Items(i).SubItems(2).Text
                        row.Item("fecha") = .Items(i).SubItems(1).Text
                        row.Item("concepto") = .Items(i).SubItems(3).Text
                        ' The party name and tax identifier come from sub-items 15 and 14, so
                        ' every item must carry at least 16 sub-items. Otherwise the SubItems
                        ' indexer throws ArgumentOutOfRangeException.
                        row.Item("cliente") = .Items(i).SubItems(15).Text
                        row.Item("cif") = .Items(i).SubItems(14).Text
                        ' The empty check matters because an empty string cannot be converted to
                        ' Decimal. A skipped cell leaves the field as DBNull rather than zero, so
                        ' the exporter can tell a blank amount from a zero one. The same rule
                        ' applies to every amount field below.
                        If .Items(i).SubItems(5).Text <> "" Then
                            row.Item("base") = .Items(i).SubItems(5).Text
                        End If
                        If .Items(i).SubItems(6).Text <> "" Then
                            row.Item("tipoiva") = .Items(i).SubItems(6).Text
                        End If
                        If .Items(i).SubItems(7).Text <> "" Then
                            row.Item("cuotaiva") = .Items(i).SubItems(7).Text
                        End If
                        If .Items(i).SubItems(8).Text <> "" Then
                            row.Item("tipore") = .Items(i).SubItems(8).Text
                        End If
                        If .Items(i).SubItems(9).Text <> "" Then
                            row.Item("cuotare") = .Items(i).SubItems(9).Text
                        End If
                        If .Items(i).SubItems(10).Text <> "" Then
                            row.Item("tiporet") = .Items(i).SubItems(10).Text
                        End If
                        If .Items(i).SubItems(11).Text <> "" Then
                            row.Item("coutaret") = .Items(i).SubItems(11).Text
                        End If
                        If .Items(i).SubItems(12).Text <> "" Then
                            row.Item("total") = .Items(i).SubItems(12).Text
                        End If
                        ' NewRow only gives a detached row with the table's schema. The row joins
                        ' the table here, after all its fields are set.
                        dtLibro.Rows.Add(row)

                        ' Progreso
                        frmProgreso.progreso(i)
                    Next
                End With

                ' Each period bound is the date box text joined directly to the year label text,
                ' with no separator added. The totals are passed as the book form's text, not
                ' summed from dtLibro, so they show whatever that form displays. The activity text
                ' comes from this listing form, not from the hosted book.
                ExportarFacturasEmitidasExcel(dtLibro, libro.txtDesdeFecha.Text + libro.lbDesdeEjercicio.Text, libro.txtHastaFecha.Text + libro.lbHastaEjercicio.Text,
                                             Me.txtActividad.Text,
                                             libro.txtTotalBases.Text, libro.txtTotalIvas.Text, libro.txtTotalRecargos.Text, libro.txtTotalretenciones.Text,
                                             libro.txtTotalTotales.Text, frmProgreso)

                ' Cerrando formulario de progreso
                frmProgreso.Close()

            ' This branch mirrors the sales invoice branch step for step. It differs only in the
            ' party column's name and in the exporter it calls.
            Case "frmLibroFacturasRecibidas"

                ' The cast gives this branch the same set of members as the sales branch, under
                ' the received-invoices form's type.
                Dim libro = DirectCast(PnLibro.Controls(0), frmLibroFacturasRecibidas)

                ' Mostrar formulario de progeso
                frmProgreso.Show()

                ' Calculo del maximo progreso:
                ' Maximo de registros libro + ExportarLibro
                frmProgreso.pbProceso.Maximum = (libro.lvListado.Items.Count + 1) * 2

                ' This table has the same 14 columns in the same order as the sales table, except
                ' for the name of the fifth column.
                Dim dtLibro As New DataTable("registros")

                Dim col0 As New DataColumn("id")
                col0.DataType = System.Type.GetType("System.String")
                dtLibro.Columns.Add(col0)

                Dim col1 As New DataColumn("numero")
                col1.DataType = System.Type.GetType("System.String")
                dtLibro.Columns.Add(col1)

                Dim col2 As New DataColumn("fecha")
                col2.DataType = System.Type.GetType("System.String")
                dtLibro.Columns.Add(col2)

                Dim col3 As New DataColumn("concepto")
                col3.DataType = System.Type.GetType("System.String")
                dtLibro.Columns.Add(col3)

                ' The proveedor column takes cliente's position and is filled from the same
                ' sub-item 15.
                Dim col4 As New DataColumn("proveedor")
                col4.DataType = System.Type.GetType("System.String")
                dtLibro.Columns.Add(col4)

                Dim col5 As New DataColumn("cif")
                col5.DataType = System.Type.GetType("System.String")
                dtLibro.Columns.Add(col5)

                ' This is the first Decimal column; assigned text must convert to Decimal or the
                ' assignment throws.
                Dim col6 As New DataColumn("base")
                col6.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col6)

                Dim col7 As New DataColumn("tipoiva")
                col7.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col7)

                Dim col8 As New DataColumn("cuotaiva")
                col8.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col8)

                Dim col9 As New DataColumn("tipore")
                col9.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col9)

                Dim col10 As New DataColumn("cuotare")
                col10.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col10)

                Dim col11 As New DataColumn("tiporet")
                col11.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col11)

                ' The spelling "coutaret" matches the other branches, so a name lookup shared
                ' across books still finds the column.
                Dim col12 As New DataColumn("coutaret")
                col12.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col12)

                Dim col13 As New DataColumn("total")
                col13.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col13)

                Dim row As DataRow = dtLibro.NewRow

                With libro.lvListado
                    ' Each row is filled from the list view in display order, exactly as in the
                    ' sales branch.
                    For i As Integer = 0 To .Items.Count - 1
                        row = dtLibro.NewRow
                        row.Item("id") = .Items(i).Text
                        row.Item("numero") = .Items(i).SubItems(2).Text
                        row.Item("fecha") = .Items(i).SubItems(1).Text
                        row.Item("concepto") = .Items(i).SubItems(3).Text
                        ' Items need at least 16 sub-items here too, because sub-item 15 is read
                        ' unconditionally.
                        row.Item("proveedor") = .Items(i).SubItems(15).Text
                        row.Item("cif") = .Items(i).SubItems(14).Text
                        ' A blank amount cell is skipped and leaves DBNull; only non-empty text
                        ' reaches the Decimal conversion.
                        If .Items(i).SubItems(5).Text <> "" Then
                            row.Item("base") = .Items(i).SubItems(5).Text
                        End If
                        If .Items(i).SubItems(6).Text <> "" Then
                            row.Item("tipoiva") = .Items(i).SubItems(6).Text
                        End If
                        If .Items(i).SubItems(7).Text <> "" Then
                            row.Item("cuotaiva") = .Items(i).SubItems(7).Text
                        End If
                        If .Items(i).SubItems(8).Text <> "" Then
                            row.Item("tipore") = .Items(i).SubItems(8).Text
                        End If
                        If .Items(i).SubItems(9).Text <> "" Then
                            row.Item("cuotare") = .Items(i).SubItems(9).Text
                        End If
                        If .Items(i).SubItems(10).Text <> "" Then
                            row.Item("tiporet") = .Items(i).SubItems(10).Text
                        End If
                        If .Items(i).SubItems(11).Text <> "" Then
                            row.Item("coutaret") = .Items(i).SubItems(11).Text
                        End If
                        If .Items(i).SubItems(12).Text <> "" Then
                            row.Item("total") = .Items(i).SubItems(12).Text
                        End If
                        dtLibro.Rows.Add(row)

                        ' Progreso
                        frmProgreso.progreso(i)
                    Next
                End With

                ' The same period, activity and totals texts are passed as in the sales branch,
                ' but to the received-invoices exporter.
                ExportarFacturasRecibidasExcel(dtLibro, libro.txtDesdeFecha.Text + libro.lbDesdeEjercicio.Text, libro.txtHastaFecha.Text + libro.lbHastaEjercicio.Text,
                                             Me.txtActividad.Text,
                                             libro.txtTotalBases.Text, libro.txtTotalIvas.Text, libro.txtTotalRecargos.Text, libro.txtTotalretenciones.Text,
                                             libro.txtTotalTotales.Text, frmProgreso)

                ' Cerrando formulario de progreso
                frmProgreso.Close()

            ' The income book has no id column and no party columns. Its table has 12 columns,
            ' with concepto and descripcion after fecha.
            Case "frmLibroIngresos"

                ' The cast gives this branch the income form's list view, date boxes, year labels
                ' and total boxes.
                Dim libro = DirectCast(PnLibro.Controls(0), frmLibroIngresos)

                ' Mostrar formulario de progeso
                frmProgreso.Show()

                ' Calculo del maximo progreso:
                ' Maximo de registros libro + ExportarLibro
                frmProgreso.pbProceso.Maximum = (libro.lvListado.Items.Count + 1) * 2

                ' The column variables are numbered from col1 here because there is no id column.
                Dim dtLibro As New DataTable("registros")

                ' numero is the first column of this table, since nothing precedes it.
                Dim col1 As New DataColumn("numero")
                col1.DataType = System.Type.GetType("System.String")
                dtLibro.Columns.Add(col1)

                Dim col2 As New DataColumn("fecha")
                col2.DataType = System.Type.GetType("System.String")
                dtLibro.Columns.Add(col2)

                Dim col3 As New DataColumn("concepto")
                col3.DataType = System.Type.GetType("System.String")
                dtLibro.Columns.Add(col3)

                ' descripcion comes after concepto in the table, although its source sub-item
                ' comes first.
                Dim col4 As New DataColumn("descripcion")
                col4.DataType = System.Type.GetType("System.String")
                dtLibro.Columns.Add(col4)

                ' The amount columns start here and follow the same Decimal conversion rule as in
                ' the invoice books.
                Dim col5 As New DataColumn("base")
                col5.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col5)

                Dim col6 As New DataColumn("tipoiva")
                col6.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col6)

                Dim col7 As New DataColumn("cuotaiva")
                col7.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col7)

                Dim col8 As New DataColumn("tipore")
                col8.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col8)

                Dim col9 As New DataColumn("cuotare")
                col9.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col9)

                Dim col10 As New DataColumn("tiporet")
                col10.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col10)

                Dim col11 As New DataColumn("coutaret")
                col11.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col11)

                Dim col12 As New DataColumn("total")
                col12.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col12)

                Dim row As DataRow = dtLibro.NewRow

                With libro.lvListado
                    ' The highest index read in this loop is 12, so each item needs at least 13
                    ' sub-items.
                    For i As Integer = 0 To .Items.Count - 1
                        row = dtLibro.NewRow
                        row.Item("numero") = .Items(i).SubItems(2).Text
                        row.Item("fecha") = .Items(i).SubItems(1).Text
                        ' Sub-item 3 feeds descripcion and sub-item 4 feeds concepto, crossed with
                        ' respect to the table's column order.
                        row.Item("descripcion") = .Items(i).SubItems(3).Text
                        row.Item("concepto") = .Items(i).SubItems(4).Text
                        ' Blank amount cells stay DBNull; a non-empty cell that is not a valid
                        ' decimal throws and ends the export.
                        If .Items(i).SubItems(5).Text <> "" Then
                            row.Item("base") = .Items(i).SubItems(5).Text
                        End If
                        If .Items(i).SubItems(6).Text <> "" Then
                            row.Item("tipoiva") = .Items(i).SubItems(6).Text
                        End If
                        If .Items(i).SubItems(7).Text <> "" Then
                            row.Item("cuotaiva") = .Items(i).SubItems(7).Text
                        End If
                        If .Items(i).SubItems(8).Text <> "" Then
                            row.Item("tipore") = .Items(i).SubItems(8).Text
                        End If
                        If .Items(i).SubItems(9).Text <> "" Then
                            row.Item("cuotare") = .Items(i).SubItems(9).Text
                        End If
                        If .Items(i).SubItems(10).Text <> "" Then
                            row.Item("tiporet") = .Items(i).SubItems(10).Text
                        End If
                        If .Items(i).SubItems(11).Text <> "" Then
                            row.Item("coutaret") = .Items(i).SubItems(11).Text
                        End If
                        If .Items(i).SubItems(12).Text <> "" Then
                            row.Item("total") = .Items(i).SubItems(12).Text
                        End If
                        ' The row is added only after all its fields are set, so a conversion
                        ' failure leaves no partial row in the table.
                        dtLibro.Rows.Add(row)

                        ' Progreso
                        frmProgreso.progreso(i)
                    Next
                End With

                ' The income exporter receives the table, both period bounds, the activity, the
                ' four totals, the grand total and the progress form.
                ExportarIngresosExcel(dtLibro, libro.txtDesdeFecha.Text + libro.lbDesdeEjercicio.Text, libro.txtHastaFecha.Text + libro.lbHastaEjercicio.Text,
                                             Me.txtActividad.Text,
                                             libro.txtTotalBases.Text, libro.txtTotalIvas.Text, libro.txtTotalRecargos.Text, libro.txtTotalretenciones.Text,
                                             libro.txtTotalTotales.Text, frmProgreso)

                ' Cerrando formulario de progreso
                frmProgreso.Close()

            ' The expense branch builds the same 12-column table as the income branch and reads
            ' the same sub-item indexes. Only the cast type and the exporter differ.
            Case "frmLibroGastos"

                ' The cast exposes the expense form's lvListado and the text boxes and labels read
                ' below.
                Dim libro = DirectCast(PnLibro.Controls(0), frmLibroGastos)

                ' Mostrar formulario de progeso
                frmProgreso.Show()

                ' Calculo del maximo progreso:
                ' Maximo de registros libro + ExportarLibro
                frmProgreso.pbProceso.Maximum = (libro.lvListado.Items.Count + 1) * 2

                ' The schema matches the income table, so the two books produce tables of the same
                ' shape.
                Dim dtLibro As New DataTable("registros")

                Dim col1 As New DataColumn("numero")
                col1.DataType = System.Type.GetType("System.String")
                dtLibro.Columns.Add(col1)

                Dim col2 As New DataColumn("fecha")
                col2.DataType = System.Type.GetType("System.String")
                dtLibro.Columns.Add(col2)

                Dim col3 As New DataColumn("concepto")
                col3.DataType = System.Type.GetType("System.String")
                dtLibro.Columns.Add(col3)

                Dim col4 As New DataColumn("descripcion")
                col4.DataType = System.Type.GetType("System.String")
                dtLibro.Columns.Add(col4)

                ' Amounts go into Decimal columns; a cell is converted only when its text is
                ' non-empty.
                Dim col5 As New DataColumn("base")
                col5.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col5)

                Dim col6 As New DataColumn("tipoiva")
                col6.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col6)

                Dim col7 As New DataColumn("cuotaiva")
                col7.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col7)

                Dim col8 As New DataColumn("tipore")
                col8.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col8)

                Dim col9 As New DataColumn("cuotare")
                col9.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col9)

                Dim col10 As New DataColumn("tiporet")
                col10.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col10)

                Dim col11 As New DataColumn("coutaret")
                col11.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col11)

                Dim col12 As New DataColumn("total")
                col12.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col12)

                Dim row As DataRow = dtLibro.NewRow

                With libro.lvListado
                    ' The loop reads sub-items 1 through 12, so items with fewer than 13 sub-items
                    ' make the indexer throw.
                    For i As Integer = 0 To .Items.Count - 1
                        row = dtLibro.NewRow
                        row.Item("numero") = .Items(i).SubItems(2).Text
                        row.Item("fecha") = .Items(i).SubItems(1).Text
                        ' As in the income book, sub-item 3 goes to descripcion and sub-item 4 to
                        ' concepto.
                        row.Item("descripcion") = .Items(i).SubItems(3).Text
                        row.Item("concepto") = .Items(i).SubItems(4).Text
                        ' The empty test keeps blank cells as DBNull instead of sending "" to the
                        ' Decimal conversion.
                        If .Items(i).SubItems(5).Text <> "" Then
                            row.Item("base") = .Items(i).SubItems(5).Text
                        End If
                        If .Items(i).SubItems(6).Text <> "" Then
                            row.Item("tipoiva") = .Items(i).SubItems(6).Text
                        End If
                        If .Items(i).SubItems(7).Text <> "" Then
                            row.Item("cuotaiva") = .Items(i).SubItems(7).Text
                        End If
                        If .Items(i).SubItems(8).Text <> "" Then
                            row.Item("tipore") = .Items(i).SubItems(8).Text
                        End If
                        If .Items(i).SubItems(9).Text <> "" Then
                            row.Item("cuotare") = .Items(i).SubItems(9).Text
                        End If
                        If .Items(i).SubItems(10).Text <> "" Then
                            row.Item("tiporet") = .Items(i).SubItems(10).Text
                        End If
                        If .Items(i).SubItems(11).Text <> "" Then
                            row.Item("coutaret") = .Items(i).SubItems(11).Text
                        End If
                        If .Items(i).SubItems(12).Text <> "" Then
                            row.Item("total") = .Items(i).SubItems(12).Text
                        End If
                        dtLibro.Rows.Add(row)

                        ' Progreso
                        frmProgreso.progreso(i)
                    Next
                End With

                ' The totals are passed as the expense form displays them; nothing here checks
                ' them against the table's rows.
                ExportarGastosExcel(dtLibro, libro.txtDesdeFecha.Text + libro.lbDesdeEjercicio.Text, libro.txtHastaFecha.Text + libro.lbHastaEjercicio.Text,
                                             Me.txtActividad.Text,
                                             libro.txtTotalBases.Text, libro.txtTotalIvas.Text, libro.txtTotalRecargos.Text, libro.txtTotalretenciones.Text,
                                             libro.txtTotalTotales.Text, frmProgreso)

                ' Cerrando formulario de progreso
                frmProgreso.Close()

            ' The investment goods branch repeats the expense branch with its own form type and
            ' exporter.
            Case "frmLibroBienesInversion"

                ' If the hosted control is named like this but has another type, this cast throws
                ' before the progress form is shown.
                Dim libro = DirectCast(PnLibro.Controls(0), frmLibroBienesInversion)

                ' Mostrar formulario de progeso
                frmProgreso.Show()

                ' Calculo del maximo progreso:
                ' Maximo de registros libro + ExportarLibro
                frmProgreso.pbProceso.Maximum = (libro.lvListado.Items.Count + 1) * 2

                ' The table has the same 12 columns in the same order as the income and expense
                ' tables.
                Dim dtLibro As New DataTable("registros")

                Dim col1 As New DataColumn("numero")
                col1.DataType = System.Type.GetType("System.String")
                dtLibro.Columns.Add(col1)

                Dim col2 As New DataColumn("fecha")
                col2.DataType = System.Type.GetType("System.String")
                dtLibro.Columns.Add(col2)

                Dim col3 As New DataColumn("concepto")
                col3.DataType = System.Type.GetType("System.String")
                dtLibro.Columns.Add(col3)

                Dim col4 As New DataColumn("descripcion")
                col4.DataType = System.Type.GetType("System.String")
                dtLibro.Columns.Add(col4)

                ' From base onward the columns are Decimal, so list text must be convertible when
                ' non-empty.
                Dim col5 As New DataColumn("base")
                col5.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col5)

                Dim col6 As New DataColumn("tipoiva")
                col6.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col6)

                Dim col7 As New DataColumn("cuotaiva")
                col7.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col7)

                Dim col8 As New DataColumn("tipore")
                col8.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col8)

                Dim col9 As New DataColumn("cuotare")
                col9.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col9)

                Dim col10 As New DataColumn("tiporet")
                col10.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col10)

                Dim col11 As New DataColumn("coutaret")
                col11.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col11)

                Dim col12 As New DataColumn("total")
                col12.DataType = System.Type.GetType("System.Decimal")
                dtLibro.Columns.Add(col12)

                Dim row As DataRow = dtLibro.NewRow

                With libro.lvListado
                    ' Rows are copied in display order, and the loop index is reported to
                    ' frmProgreso after each row is added.
                    For i As Integer = 0 To .Items.Count - 1
                        row = dtLibro.NewRow
                        row.Item("numero") = .Items(i).SubItems(2).Text
                        row.Item("fecha") = .Items(i).SubItems(1).Text
                        ' Sub-item 3 feeds descripcion and sub-item 4 feeds concepto, matching the
                        ' income and expense books.
                        row.Item("descripcion") = .Items(i).SubItems(3).Text
                        row.Item("concepto") = .Items(i).SubItems(4).Text
                        ' Blank amount cells are left as DBNull.
                        If .Items(i).SubItems(5).Text <> "" Then
                            row.Item("base") = .Items(i).SubItems(5).Text
                        End If
                        If .Items(i).SubItems(6).Text <> "" Then
                            row.Item("tipoiva") = .Items(i).SubItems(6).Text
                        End If
                        If .Items(i).SubItems(7).Text <> "" Then
                            row.Item("cuotaiva") = .Items(i).SubItems(7).Text
                        End If
                        If .Items(i).SubItems(8).Text <> "" Then
                            row.Item("tipore") = .Items(i).SubItems(8).Text
                        End If
                        If .Items(i).SubItems(9).Text <> "" Then
                            row.Item("cuotare") = .Items(i).SubItems(9).Text
                        End If
                        If .Items(i).SubItems(10).Text <> "" Then
                            row.Item("tiporet") = .Items(i).SubItems(10).Text
                        End If
                        If .Items(i).SubItems(11).Text <> "" Then
                            row.Item("coutaret") = .Items(i).SubItems(11).Text
                        End If
                        If .Items(i).SubItems(12).Text <> "" Then
                            row.Item("total") = .Items(i).SubItems(12).Text
                        End If
                        dtLibro.Rows.Add(row)

                        ' Progreso
                        frmProgreso.progreso(i)
                    Next
                End With

                ' If this exporter throws, the Close of frmProgreso after this call does not run.
                ExportarBienesInversionExcel(dtLibro, libro.txtDesdeFecha.Text + libro.lbDesdeEjercicio.Text, libro.txtHastaFecha.Text + libro.lbHastaEjercicio.Text,
                                             Me.txtActividad.Text,
                                             libro.txtTotalBases.Text, libro.txtTotalIvas.Text, libro.txtTotalRecargos.Text, libro.txtTotalretenciones.Text,
                                             libro.txtTotalTotales.Text, frmProgreso)

                ' Cerrando formulario de progreso
                frmProgreso.Close()

        End Select
    End Sub

End Class
