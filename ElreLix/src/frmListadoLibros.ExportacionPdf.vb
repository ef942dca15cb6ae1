' Exports whichever register form sits first in PnLibro to a PDF file. The click handler asks for
' a destination through the shared sfdPdf dialog, then uses the hosted control's Name to choose
' one of six register branches. Each branch narrows the control to its concrete form type, builds
' a DataTable named registros with String text columns and Decimal amount columns, and copies
' every lvListado item into a fresh row by fixed subitem positions. frmProgreso is shown before
' the copy, receives the row index after each added row, and is closed after the matching
' modLibros print routine returns. That routine gets the table, the from and to range text, the
' register's displayed totals where it has them, and the chosen path, and nothing is built until
' the dialog returns OK with a non-empty name.
Partial Public Class frmListadoLibros
    Inherits Form

    ''' <summary>
    ''' Exports the register shown in PnLibro as a PDF. The user picks a path, the ListView rows are
    ''' copied into a typed DataTable while progress is shown, and the table goes to the matching
    ''' modLibros print routine.
    ''' </summary>
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        ' Assumes the first control in PnLibro is the register form being shown. If the panel is
        ' empty, Item(0) throws before any dialog opens.
        Dim Control As Control = PnLibro.Controls.Item(0)
        ' Gets a value only after the dialog is confirmed and is read only inside that block, so
        ' its empty starting value is never passed to a print routine.
        Dim libroPdf As String = ""

        ' One SaveFileDialog is reused for every register. Only Filter, Title and a suggested
        ' FileName are set before each showing.
        With sfdPdf
        ' A single filter entry, with the description and pattern separated by a pipe, so the
        ' dialog offers only .pdf files. It is set again on every click even though the value
        ' never changes.
        .Filter = "Archivos pdf (*.pdf)|*.pdf"
        ' Dialog caption, reassigned on each click together with Filter.
        .Title = "Seleccionar una archivo"

        ' The control's Name picks both the suggested file name here and the export branch below.
        ' A name matching no Case keeps whatever FileName the dialog last held, and after OK
        ' nothing is exported.
        Select Case Control.Name.ToString

            ' Each literal must equal the hosted control's Name. The same six literals appear
            ' again in the export Select Case below, so adding or renaming a register means
            ' editing both lists in step.
            Case "frmLibroFacturasEmitidas"

                ' Only a base name is suggested. The path read back later is whatever the dialog
                ' returns in FileName, and this method applies no extension check of its own.
                .FileName = "Libro de facturas emitidas"

            Case "frmLibroFacturasRecibidas"

                ' Received invoices get their own suggested name, although their export below uses
                ' exactly the issued-invoice table and positions.
                .FileName = "Libro de facturas recibidas"

            Case "frmLibroNominas"

                ' Payroll is the one register whose export builds a different column set and
                ' passes no totals.
                .FileName = "Libro de nominas"

            Case "frmLibroIngresos"

                ' Income, expenses and capital goods each get a separate suggested name here, but
                ' all three share one export layout below.
                .FileName = "Libro de ingresos"

            Case "frmLibroGastos"

                .FileName = "Libro de gastos"

            Case "frmLibroBienesInversion"

                ' Last suggested name; no Case Else exists, so an unknown register keeps the
                ' previous FileName in the dialog.
                .FileName = "Libro de bienes de Inversion"

        End Select

        ' Cancelling, or confirming with an empty name, leaves the method without creating a table
        ' or showing progress.
        If .ShowDialog() = DialogResult.OK AndAlso .FileName <> "" Then

            ' The chosen path is read once here and passed unchanged to whichever print routine
            ' the branch below calls.
            libroPdf = sfdPdf.FileName

            ' Name is already a String, so ToString returns the same text. Control was captured
            ' before the dialog opened, so this second test reads the same object as the first.
            Select Case Control.Name.ToString

                ' Issued invoices use thirteen columns and take subject and tax id from the high
                ' positions 15 and 14.
                Case "frmLibroFacturasEmitidas"

                    ' The implicit narrowing from Control only works while the Name tested above
                    ' matches the actual form type. A form with that name but another type throws
                    ' InvalidCastException here.
                    Dim AlmacenLibro As frmLibroFacturasEmitidas = PnLibro.Controls.Item(0)

                    ' Show is modeless, so it returns at once and the table is built while the
                    ' progress form stays open.
                    frmProgreso.Show()
                    ' Maximum is one more than the row count, and progreso receives the zero-based
                    ' index. With 10 rows, Maximum is 11 and the last value reported is 9. With no
                    ' rows, Maximum is 1 and the loop body never runs, so an empty table is
                    ' printed.
                    frmProgreso.pbProceso.Maximum = AlmacenLibro.lvListado.Items.Count + 1

                    ' These column names are the keys used by the FilaRegistros assignments in the
                    ' loop below, so renaming a column here needs the same change there. The
                    ' identifying fields are String columns and the amounts and rates are Decimal
                    ' columns.
                    Dim dtRegistros As New DataTable("registros")
                    ' String columns receive the subitem text exactly as displayed, with no
                    ' trimming or parsing.
                    Dim numero As New DataColumn("numero")
                    ' GetType with the namespace-qualified name resolves core types such as String
                    ' and Decimal without an assembly name.
                    numero.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(numero)
                    Dim fecha As New DataColumn("fecha")
                    fecha.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(fecha)
                    Dim concepto As New DataColumn("concepto")
                    concepto.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(concepto)
                    Dim sujeto As New DataColumn("sujeto")
                    sujeto.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(sujeto)
                    Dim cif As New DataColumn("cif")
                    cif.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(cif)
                    ' First Decimal column. From here on each amount column stays DBNull unless
                    ' the loop finds non-empty text for it, so printed rows can carry DBNull in
                    ' any amount cell.
                    Dim base As New DataColumn("base")
                    base.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(base)
                    ' The tipo and cuota columns come in pairs for iva, re and ret, added in that
                    ' order after base.
                    Dim tipoiva As New DataColumn("tipoiva")
                    tipoiva.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(tipoiva)
                    Dim cuotaiva As New DataColumn("cuotaiva")
                    cuotaiva.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(cuotaiva)
                    Dim tipore As New DataColumn("tipore")
                    tipore.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(tipore)
                    Dim cuotare As New DataColumn("cuotare")
                    cuotare.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(cuotare)
                    Dim tiporet As New DataColumn("tiporet")
                    tiporet.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(tiporet)
                    Dim cuotaret As New DataColumn("cuotaret")
                    cuotaret.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(cuotaret)
                    ' total closes the layout: five String columns and eight Decimal columns,
                    ' thirteen in all.
                    Dim total As New DataColumn("total")
                    total.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(total)

                    ' This first row is detached and never added. The loop replaces it before any
                    ' use, and with an empty listing it is simply dropped.
                    Dim FilaRegistros As DataRow = dtRegistros.NewRow

                    ' Inside this block a leading dot refers to lvListado. The print call also
                    ' sits inside it but reads only AlmacenLibro members.
                    With AlmacenLibro.lvListado


                        ' i is declared by the For statement itself. With zero items the upper
                        ' bound is -1 and the body is skipped.
                        For i = 0 To .Items.Count - 1

                            ' A fresh row is needed for every item. Adding the same DataRow to the
                            ' table a second time throws, so the row cannot be reused across
                            ' iterations.
                            FilaRegistros = dtRegistros.NewRow

                            ' Column positions in the issued-invoice listing are fixed. Date is at
                            ' 1, number at 2, concept at 3, tax id at 14 and subject at 15. The
                            ' listing must have at least 16 subitems per item, or SubItems(15)
                            ' throws ArgumentOutOfRangeException. SubItems 4 and 13 are not
                            ' copied.
                            FilaRegistros("numero") = .Items(i).SubItems(2).Text
                            ' The date stays as the displayed text, so its format in the table is
                            ' whatever the listing shows.
                            FilaRegistros("fecha") = .Items(i).SubItems(1).Text
                            ' SubItems(0), the item's own text, is never copied in this or any
                            ' other branch.
                            FilaRegistros("concepto") = .Items(i).SubItems(3).Text
                            FilaRegistros("sujeto") = .Items(i).SubItems(15).Text
                            FilaRegistros("cif") = .Items(i).SubItems(14).Text

                            ' Cells are written only when the text is non-empty, because an empty
                            ' string cannot be converted to Decimal. A skipped cell stays DBNull.
                            ' Non-empty text that does not convert to Decimal throws on assignment
                            ' and stops the export part way through.
                            If .Items(i).SubItems(5).Text <> "" Then
                                ' The Decimal conversion happens inside the DataRow assignment,
                                ' not in this code.
                                FilaRegistros("base") = .Items(i).SubItems(5).Text
                            End If

                            If .Items(i).SubItems(6).Text <> "" Then
                                ' The pairs at 6 and 7, 8 and 9, and 10 and 11 are tested one by
                                ' one, so a row can get a tipo value with no cuota, or the
                                ' reverse.
                                FilaRegistros("tipoiva") = .Items(i).SubItems(6).Text
                            End If

                            If .Items(i).SubItems(7).Text <> "" Then
                                FilaRegistros("cuotaiva") = .Items(i).SubItems(7).Text
                            End If

                            If .Items(i).SubItems(8).Text <> "" Then
                                FilaRegistros("tipore") = .Items(i).SubItems(8).Text
                            End If

                            If .Items(i).SubItems(9).Text <> "" Then
                                FilaRegistros("cuotare") = .Items(i).SubItems(9).Text
                            End If

                            If .Items(i).SubItems(10).Text <> "" Then
                                FilaRegistros("tiporet") = .Items(i).SubItems(10).Text
                            End If

                            If .Items(i).SubItems(11).Text <> "" Then
                                FilaRegistros("cuotaret") = .Items(i).SubItems(11).Text
                            End If

                            If .Items(i).SubItems(12).Text <> "" Then
                                ' Total is taken as displayed and is not checked against the other
                                ' amount columns.
                                FilaRegistros("total") = .Items(i).SubItems(12).Text
                            End If


                            ' The row joins the table only after every column is set, so a
                            ' conversion failure above keeps the half-filled row out of
                            ' dtRegistros.
                            dtRegistros.Rows.Add(FilaRegistros)

                            ' Called after Rows.Add, so the index passed is always one less than
                            ' the number of rows already in the table.
                            frmProgreso.progreso(i)

                        Next



                        ' The range labels are built by joining the date box text with the
                        ' fiscal-year label text. The totals are passed as the text shown in the
                        ' listing window; they are not recomputed from dtRegistros. This call runs
                        ' once, after the loop has copied every item.
                        modLibros.ImprimirFacturasEmitidasPdf(dtRegistros, AlmacenLibro.txtDesdeFecha.Text & AlmacenLibro.lbDesdeEjercicio.Text, AlmacenLibro.txtHastaFecha.Text & AlmacenLibro.lbHastaEjercicio.Text, AlmacenLibro.txtTotalBases.Text, AlmacenLibro.txtTotalIvas.Text, AlmacenLibro.txtTotalRecargos.Text, AlmacenLibro.txtTotalretenciones.Text, AlmacenLibro.txtTotalTotales.Text, libroPdf)

                    End With

                    ' Reached only when both the copy and the print return normally. An exception
                    ' anywhere in this branch leaves frmProgreso shown.
                    frmProgreso.Close()

                ' Received invoices repeat the issued-invoice branch; only the print routine
                ' called at the end differs.
                Case "frmLibroFacturasRecibidas"

                    ' Received invoices use the same table layout and the same subitem positions
                    ' as issued invoices, including subject at 15 and tax id at 14.
                    Dim AlmacenLibro As frmLibroFacturasRecibidas = PnLibro.Controls.Item(0)

                    ' Shown before the table is built, as in every branch.
                    frmProgreso.Show()
                    ' For 3 items Maximum becomes 4 and the values passed to progreso are 0, 1 and
                    ' 2.
                    frmProgreso.pbProceso.Maximum = AlmacenLibro.lvListado.Items.Count + 1

                    ' A new table is built on every export, so nothing carries over between
                    ' clicks.
                    Dim dtRegistros As New DataTable("registros")
                    Dim numero As New DataColumn("numero")
                    numero.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(numero)
                    Dim fecha As New DataColumn("fecha")
                    fecha.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(fecha)
                    Dim concepto As New DataColumn("concepto")
                    concepto.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(concepto)
                    Dim sujeto As New DataColumn("sujeto")
                    sujeto.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(sujeto)
                    ' Here cif is filled from subitem 14, unlike the income-style registers where
                    ' it stays empty.
                    Dim cif As New DataColumn("cif")
                    cif.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(cif)
                    Dim base As New DataColumn("base")
                    base.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(base)
                    Dim tipoiva As New DataColumn("tipoiva")
                    tipoiva.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(tipoiva)
                    Dim cuotaiva As New DataColumn("cuotaiva")
                    cuotaiva.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(cuotaiva)
                    Dim tipore As New DataColumn("tipore")
                    tipore.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(tipore)
                    Dim cuotare As New DataColumn("cuotare")
                    cuotare.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(cuotare)
                    Dim tiporet As New DataColumn("tiporet")
                    tiporet.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(tiporet)
                    Dim cuotaret As New DataColumn("cuotaret")
                    cuotaret.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(cuotaret)
                    Dim total As New DataColumn("total")
                    total.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(total)

                    ' Placeholder row, replaced inside the loop before any use.
                    Dim FilaRegistros As DataRow = dtRegistros.NewRow

                    With AlmacenLibro.lvListado


                        For i = 0 To .Items.Count - 1

                            ' A new detached row on each pass.
                            FilaRegistros = dtRegistros.NewRow

                            ' Same positions as the issued-invoice branch; the listing must have
                            ' at least 16 subitems per item.
                            FilaRegistros("numero") = .Items(i).SubItems(2).Text
                            FilaRegistros("fecha") = .Items(i).SubItems(1).Text
                            FilaRegistros("concepto") = .Items(i).SubItems(3).Text
                            ' A received-invoice listing with fewer than 16 subitems fails on this
                            ' line for the first short item.
                            FilaRegistros("sujeto") = .Items(i).SubItems(15).Text
                            FilaRegistros("cif") = .Items(i).SubItems(14).Text

                            If .Items(i).SubItems(5).Text <> "" Then
                                ' Amounts 5 to 12 follow the same empty-text guard as in the
                                ' issued-invoice branch.
                                FilaRegistros("base") = .Items(i).SubItems(5).Text
                            End If

                            If .Items(i).SubItems(6).Text <> "" Then
                                FilaRegistros("tipoiva") = .Items(i).SubItems(6).Text
                            End If

                            If .Items(i).SubItems(7).Text <> "" Then
                                FilaRegistros("cuotaiva") = .Items(i).SubItems(7).Text
                            End If

                            If .Items(i).SubItems(8).Text <> "" Then
                                FilaRegistros("tipore") = .Items(i).SubItems(8).Text
                            End If

                            If .Items(i).SubItems(9).Text <> "" Then
                                FilaRegistros("cuotare") = .Items(i).SubItems(9).Text
                            End If

                            If .Items(i).SubItems(10).Text <> "" Then
                                FilaRegistros("tiporet") = .Items(i).SubItems(10).Text
                            End If

                            If .Items(i).SubItems(11).Text <> "" Then
                                FilaRegistros("cuotaret") = .Items(i).SubItems(11).Text
                            End If

                            If .Items(i).SubItems(12).Text <> "" Then
                                ' Total again comes from the listing text and is not computed.
                                FilaRegistros("total") = .Items(i).SubItems(12).Text
                            End If


                            ' Added only after all thirteen cells have been handled.
                            dtRegistros.Rows.Add(FilaRegistros)

                            ' Same trailing index as in the other loops.
                            frmProgreso.progreso(i)

                        Next


                        ' Same argument order as the issued-invoice call: range from, range to,
                        ' the five totals as displayed text, then the file path.
                        modLibros.ImprimirFacturasRecibidasPdf(dtRegistros, AlmacenLibro.txtDesdeFecha.Text & AlmacenLibro.lbDesdeEjercicio.Text, AlmacenLibro.txtHastaFecha.Text & AlmacenLibro.lbHastaEjercicio.Text, AlmacenLibro.txtTotalBases.Text, AlmacenLibro.txtTotalIvas.Text, AlmacenLibro.txtTotalRecargos.Text, AlmacenLibro.txtTotalretenciones.Text, AlmacenLibro.txtTotalTotales.Text, libroPdf)

                    End With

                    ' Closed only after ImprimirFacturasRecibidasPdf returns.
                    frmProgreso.Close()

                ' Payroll uses a different table and different positions and passes no totals on.
                Case "frmLibroNominas"

                    ' The same narrowing assumption applies: a control named frmLibroNominas must
                    ' really be of that type.
                    Dim AlmacenLibro As frmLibroNominas = PnLibro.Controls.Item(0)

                    frmProgreso.Show()
                    ' For 5 payroll items Maximum is 6 and the last index reported is 4.
                    frmProgreso.pbProceso.Maximum = AlmacenLibro.lvListado.Items.Count + 1

                    ' Payroll uses its own eight-column layout: two String columns followed by six
                    ' Decimal amounts.
                    Dim dtRegistros As New DataTable("registros")

                    ' fecha is the first column here, while the invoice layout puts numero first.
                    ' Any code that reads columns by position sees a different order per register.
                    Dim fecha As New DataColumn("fecha")
                    fecha.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(fecha)
                    ' obrero holds subitem 2 as plain text.
                    Dim obrero As New DataColumn("obrero")
                    obrero.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(obrero)
                    ' Six Decimal columns follow, in the same order as subitems 3 to 8.
                    Dim bruto As New DataColumn("bruto")
                    bruto.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(bruto)
                    Dim coste As New DataColumn("coste")
                    coste.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(coste)
                    Dim tc As New DataColumn("tc")
                    tc.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(tc)
                    Dim irpf As New DataColumn("irpf")
                    irpf.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(irpf)
                    ' The variable is named ss but the column is seguridadSocial. The loop writes
                    ' by column name, so only the string matters.
                    Dim ss As New DataColumn("seguridadSocial")
                    ss.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(ss)
                    Dim liquido As New DataColumn("liquido")
                    liquido.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(liquido)

                    ' Placeholder row, replaced before any use.
                    Dim FilaRegistros As DataRow = dtRegistros.NewRow

                    With AlmacenLibro.lvListado


                        ' The payroll loop reads at most subitem 8, so nine subitems per item are
                        ' enough here.
                        For i = 0 To .Items.Count - 1

                            ' A fresh row on every pass, for the same reason as in the invoice
                            ' loops.
                            FilaRegistros = dtRegistros.NewRow

                            ' Payroll reads subitems 1 to 8 in order: date, worker, then the six
                            ' amounts. Each amount is written only when its text is non-empty.
                            FilaRegistros("fecha") = .Items(i).SubItems(1).Text
                            ' Worker text is copied as shown, with no guard, so an empty cell
                            ' becomes an empty string rather than DBNull.
                            FilaRegistros("obrero") = .Items(i).SubItems(2).Text

                            If .Items(i).SubItems(3).Text <> "" Then
                                ' An empty subitem 3 leaves this row's bruto as DBNull.
                                FilaRegistros("bruto") = .Items(i).SubItems(3).Text
                            End If

                            If .Items(i).SubItems(4).Text <> "" Then
                                ' coste comes from subitem 4.
                                FilaRegistros("coste") = .Items(i).SubItems(4).Text
                            End If

                            If .Items(i).SubItems(5).Text <> "" Then
                                ' tc comes from subitem 5.
                                FilaRegistros("tc") = .Items(i).SubItems(5).Text
                            End If

                            If .Items(i).SubItems(6).Text <> "" Then
                                ' irpf comes from subitem 6.
                                FilaRegistros("irpf") = .Items(i).SubItems(6).Text
                            End If

                            If .Items(i).SubItems(7).Text <> "" Then
                                ' seguridadSocial comes from subitem 7.
                                FilaRegistros("seguridadSocial") = .Items(i).SubItems(7).Text
                            End If

                            If .Items(i).SubItems(8).Text <> "" Then
                                ' liquido comes from subitem 8, the last position payroll reads.
                                FilaRegistros("liquido") = .Items(i).SubItems(8).Text
                            End If

                            ' Added only after all eight cells have been handled.
                            dtRegistros.Rows.Add(FilaRegistros)

                            ' The progress index trails the added rows by one here as well.
                            frmProgreso.progreso(i)

                        Next


                        ' Payroll passes only the date range and the file path; no totals are sent
                        ' with it.
                        modLibros.ImprimirNominasPdf(dtRegistros, AlmacenLibro.txtDesdeFecha.Text & AlmacenLibro.lbDesdeEjercicio.Text, AlmacenLibro.txtHastaFecha.Text & AlmacenLibro.lbHastaEjercicio.Text, libroPdf)

                    End With

                    ' Closed only after ImprimirNominasPdf returns normally.
                    frmProgreso.Close()

                ' Income uses the thirteen-column table, but the loop reads subject from a lower
                ' position and never writes cif.
                Case "frmLibroIngresos"

                    ' Narrowing to frmLibroIngresos relies on the Name test that chose this Case.
                    Dim AlmacenLibro As frmLibroIngresos = PnLibro.Controls.Item(0)

                    frmProgreso.Show()
                    ' Same Count + 1 maximum as in the other branches.
                    frmProgreso.pbProceso.Maximum = AlmacenLibro.lvListado.Items.Count + 1

                    ' Income uses the same thirteen columns as the invoice registers.
                    Dim dtRegistros As New DataTable("registros")
                    ' numero is still the first column even though the loop assigns fecha first.
                    ' Cells are set by name, so statement order in the loop does not change column
                    ' order.
                    Dim numero As New DataColumn("numero")
                    numero.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(numero)
                    Dim fecha As New DataColumn("fecha")
                    fecha.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(fecha)
                    Dim concepto As New DataColumn("concepto")
                    concepto.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(concepto)
                    Dim sujeto As New DataColumn("sujeto")
                    sujeto.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(sujeto)
                    ' cif is declared but the income loop never assigns it, so every row reaches
                    ' ImprimirIngresosPdf with cif as DBNull.
                    Dim cif As New DataColumn("cif")
                    cif.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(cif)
                    Dim base As New DataColumn("base")
                    base.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(base)
                    Dim tipoiva As New DataColumn("tipoiva")
                    tipoiva.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(tipoiva)
                    Dim cuotaiva As New DataColumn("cuotaiva")
                    cuotaiva.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(cuotaiva)
                    Dim tipore As New DataColumn("tipore")
                    tipore.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(tipore)
                    Dim cuotare As New DataColumn("cuotare")
                    cuotare.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(cuotare)
                    Dim tiporet As New DataColumn("tiporet")
                    tiporet.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(tiporet)
                    Dim cuotaret As New DataColumn("cuotaret")
                    cuotaret.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(cuotaret)
                    Dim total As New DataColumn("total")
                    total.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(total)

                    ' Placeholder row, replaced before use.
                    Dim FilaRegistros As DataRow = dtRegistros.NewRow

                    With AlmacenLibro.lvListado


                        ' Skipped entirely when the listing is empty, leaving an empty table for
                        ' the print call.
                        For i = 0 To .Items.Count - 1

                            ' A new row for each item.
                            FilaRegistros = dtRegistros.NewRow

                            ' In this layout the subject comes from SubItems(4) instead of 15, so
                            ' the listing needs only subitems 0 to 12. The amounts read from 5 to
                            ' 12, the same positions as the invoice registers.
                            FilaRegistros("fecha") = .Items(i).SubItems(1).Text
                            ' Number comes from subitem 2, the same position as in the invoice
                            ' registers.
                            FilaRegistros("numero") = .Items(i).SubItems(2).Text
                            FilaRegistros("concepto") = .Items(i).SubItems(3).Text
                            FilaRegistros("sujeto") = .Items(i).SubItems(4).Text


                            ' From here the amount mapping is identical to the invoice branches.
                            If .Items(i).SubItems(5).Text <> "" Then
                                FilaRegistros("base") = .Items(i).SubItems(5).Text
                            End If

                            If .Items(i).SubItems(6).Text <> "" Then
                                FilaRegistros("tipoiva") = .Items(i).SubItems(6).Text
                            End If

                            If .Items(i).SubItems(7).Text <> "" Then
                                FilaRegistros("cuotaiva") = .Items(i).SubItems(7).Text
                            End If

                            If .Items(i).SubItems(8).Text <> "" Then
                                FilaRegistros("tipore") = .Items(i).SubItems(8).Text
                            End If

                            If .Items(i).SubItems(9).Text <> "" Then
                                FilaRegistros("cuotare") = .Items(i).SubItems(9).Text
                            End If

                            If .Items(i).SubItems(10).Text <> "" Then
                                FilaRegistros("tiporet") = .Items(i).SubItems(10).Text
                            End If

                            If .Items(i).SubItems(11).Text <> "" Then
                                FilaRegistros("cuotaret") = .Items(i).SubItems(11).Text
                            End If

                            If .Items(i).SubItems(12).Text <> "" Then
                                ' Total from subitem 12, unchecked.
                                FilaRegistros("total") = .Items(i).SubItems(12).Text
                            End If


                            ' Added after all written cells are set; cif is left unset.
                            dtRegistros.Rows.Add(FilaRegistros)

                            ' Same trailing progress index.
                            frmProgreso.progreso(i)

                        Next


                        ' Same argument order as the invoice print calls, taking the totals from
                        ' this register's own text boxes.
                        modLibros.ImprimirIngresosPdf(dtRegistros, AlmacenLibro.txtDesdeFecha.Text & AlmacenLibro.lbDesdeEjercicio.Text, AlmacenLibro.txtHastaFecha.Text & AlmacenLibro.lbHastaEjercicio.Text, AlmacenLibro.txtTotalBases.Text, AlmacenLibro.txtTotalIvas.Text, AlmacenLibro.txtTotalRecargos.Text, AlmacenLibro.txtTotalretenciones.Text, AlmacenLibro.txtTotalTotales.Text, libroPdf)

                    End With

                    ' Closed only after ImprimirIngresosPdf returns.
                    frmProgreso.Close()

                ' Expenses use the income layout and are printed through ImprimirGastosPdf.
                Case "frmLibroGastos"

                    ' Narrowing to frmLibroGastos depends on the Name test above.
                    Dim AlmacenLibro As frmLibroGastos = PnLibro.Controls.Item(0)

                    frmProgreso.Show()
                    ' With 0 items Maximum is 1 and only an empty table reaches the print routine.
                    frmProgreso.pbProceso.Maximum = AlmacenLibro.lvListado.Items.Count + 1

                    ' Expenses share the income layout: the same columns and the same subitem
                    ' positions.
                    Dim dtRegistros As New DataTable("registros")
                    Dim numero As New DataColumn("numero")
                    numero.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(numero)
                    Dim fecha As New DataColumn("fecha")
                    fecha.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(fecha)
                    Dim concepto As New DataColumn("concepto")
                    concepto.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(concepto)
                    Dim sujeto As New DataColumn("sujeto")
                    sujeto.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(sujeto)
                    ' As for income, cif is never written in the expenses loop and stays DBNull.
                    Dim cif As New DataColumn("cif")
                    cif.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(cif)
                    Dim base As New DataColumn("base")
                    base.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(base)
                    Dim tipoiva As New DataColumn("tipoiva")
                    tipoiva.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(tipoiva)
                    Dim cuotaiva As New DataColumn("cuotaiva")
                    cuotaiva.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(cuotaiva)
                    Dim tipore As New DataColumn("tipore")
                    tipore.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(tipore)
                    Dim cuotare As New DataColumn("cuotare")
                    cuotare.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(cuotare)
                    Dim tiporet As New DataColumn("tiporet")
                    tiporet.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(tiporet)
                    Dim cuotaret As New DataColumn("cuotaret")
                    cuotaret.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(cuotaret)
                    Dim total As New DataColumn("total")
                    total.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(total)

                    ' Placeholder row, replaced before use.
                    Dim FilaRegistros As DataRow = dtRegistros.NewRow

                    With AlmacenLibro.lvListado


                        ' One pass per listing item, in display order.
                        For i = 0 To .Items.Count - 1

                            ' A fresh detached row each pass.
                            FilaRegistros = dtRegistros.NewRow

                            ' Subject is read from SubItems(4), as for income.
                            FilaRegistros("fecha") = .Items(i).SubItems(1).Text
                            ' Number from subitem 2 and concept from 3, as for income.
                            FilaRegistros("numero") = .Items(i).SubItems(2).Text
                            FilaRegistros("concepto") = .Items(i).SubItems(3).Text
                            FilaRegistros("sujeto") = .Items(i).SubItems(4).Text


                            If .Items(i).SubItems(5).Text <> "" Then
                                ' Amount mapping from 5 to 12 matches the income branch.
                                FilaRegistros("base") = .Items(i).SubItems(5).Text
                            End If

                            If .Items(i).SubItems(6).Text <> "" Then
                                FilaRegistros("tipoiva") = .Items(i).SubItems(6).Text
                            End If

                            If .Items(i).SubItems(7).Text <> "" Then
                                FilaRegistros("cuotaiva") = .Items(i).SubItems(7).Text
                            End If

                            If .Items(i).SubItems(8).Text <> "" Then
                                FilaRegistros("tipore") = .Items(i).SubItems(8).Text
                            End If

                            If .Items(i).SubItems(9).Text <> "" Then
                                FilaRegistros("cuotare") = .Items(i).SubItems(9).Text
                            End If

                            If .Items(i).SubItems(10).Text <> "" Then
                                FilaRegistros("tiporet") = .Items(i).SubItems(10).Text
                            End If

                            If .Items(i).SubItems(11).Text <> "" Then
                                FilaRegistros("cuotaret") = .Items(i).SubItems(11).Text
                            End If

                            If .Items(i).SubItems(12).Text <> "" Then
                                ' Total from subitem 12 as displayed.
                                FilaRegistros("total") = .Items(i).SubItems(12).Text
                            End If


                            ' The row joins dtRegistros only here.
                            dtRegistros.Rows.Add(FilaRegistros)

                            ' Same trailing progress index.
                            frmProgreso.progreso(i)

                        Next


                        ' Same argument order as the income call.
                        modLibros.ImprimirGastosPdf(dtRegistros, AlmacenLibro.txtDesdeFecha.Text & AlmacenLibro.lbDesdeEjercicio.Text, AlmacenLibro.txtHastaFecha.Text & AlmacenLibro.lbHastaEjercicio.Text, AlmacenLibro.txtTotalBases.Text, AlmacenLibro.txtTotalIvas.Text, AlmacenLibro.txtTotalRecargos.Text, AlmacenLibro.txtTotalretenciones.Text, AlmacenLibro.txtTotalTotales.Text, libroPdf)

                    End With

                    ' Reached only when ImprimirGastosPdf returns normally.
                    frmProgreso.Close()
                ' Capital goods use the income layout once more and are printed through
                ' ImprimirBienesInversionPdf.
                Case "frmLibroBienesInversion"

                    ' Narrowing to frmLibroBienesInversion depends on the Name test above.
                    Dim AlmacenLibro As frmLibroBienesInversion = PnLibro.Controls.Item(0)

                    frmProgreso.Show()
                    ' Same Count + 1 maximum.
                    frmProgreso.pbProceso.Maximum = AlmacenLibro.lvListado.Items.Count + 1

                    ' Capital goods share the income layout: the same columns and the same subitem
                    ' positions.
                    Dim dtRegistros As New DataTable("registros")
                    Dim numero As New DataColumn("numero")
                    numero.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(numero)
                    Dim fecha As New DataColumn("fecha")
                    fecha.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(fecha)
                    Dim concepto As New DataColumn("concepto")
                    concepto.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(concepto)
                    Dim sujeto As New DataColumn("sujeto")
                    sujeto.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(sujeto)
                    ' cif is never written in this loop either, so it stays DBNull in every row.
                    Dim cif As New DataColumn("cif")
                    cif.DataType = System.Type.GetType("System.String")
                    dtRegistros.Columns.Add(cif)
                    Dim base As New DataColumn("base")
                    base.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(base)
                    Dim tipoiva As New DataColumn("tipoiva")
                    tipoiva.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(tipoiva)
                    Dim cuotaiva As New DataColumn("cuotaiva")
                    cuotaiva.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(cuotaiva)
                    Dim tipore As New DataColumn("tipore")
                    tipore.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(tipore)
                    Dim cuotare As New DataColumn("cuotare")
                    cuotare.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(cuotare)
                    Dim tiporet As New DataColumn("tiporet")
                    tiporet.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(tiporet)
                    Dim cuotaret As New DataColumn("cuotaret")
                    cuotaret.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(cuotaret)
                    Dim total As New DataColumn("total")
                    total.DataType = System.Type.GetType("System.Decimal")
                    dtRegistros.Columns.Add(total)

                    ' Placeholder row, replaced before use.
                    Dim FilaRegistros As DataRow = dtRegistros.NewRow

                    ' The With and the For open together here; the loop behaves like the other
                    ' thirteen-column loops.
                    With AlmacenLibro.lvListado
                        For i = 0 To .Items.Count - 1

                            ' A new row on each pass.
                            FilaRegistros = dtRegistros.NewRow

                            ' Subject is read from SubItems(4), as for income and expenses.
                            FilaRegistros("fecha") = .Items(i).SubItems(1).Text
                            ' Number from subitem 2 and concept from 3.
                            FilaRegistros("numero") = .Items(i).SubItems(2).Text
                            FilaRegistros("concepto") = .Items(i).SubItems(3).Text
                            FilaRegistros("sujeto") = .Items(i).SubItems(4).Text


                            ' Amounts 5 to 12 are guarded against empty text as elsewhere.
                            If .Items(i).SubItems(5).Text <> "" Then
                                FilaRegistros("base") = .Items(i).SubItems(5).Text
                            End If

                            If .Items(i).SubItems(6).Text <> "" Then
                                FilaRegistros("tipoiva") = .Items(i).SubItems(6).Text
                            End If

                            If .Items(i).SubItems(7).Text <> "" Then
                                FilaRegistros("cuotaiva") = .Items(i).SubItems(7).Text
                            End If

                            If .Items(i).SubItems(8).Text <> "" Then
                                FilaRegistros("tipore") = .Items(i).SubItems(8).Text
                            End If

                            If .Items(i).SubItems(9).Text <> "" Then
                                FilaRegistros("cuotare") = .Items(i).SubItems(9).Text
                            End If

                            If .Items(i).SubItems(10).Text <> "" Then
                                FilaRegistros("tiporet") = .Items(i).SubItems(10).Text
                            End If

                            If .Items(i).SubItems(11).Text <> "" Then
                                FilaRegistros("cuotaret") = .Items(i).SubItems(11).Text
                            End If

                            If .Items(i).SubItems(12).Text <> "" Then
                                ' Total from subitem 12, not recomputed.
                                FilaRegistros("total") = .Items(i).SubItems(12).Text
                            End If


                            ' Added after the cells are set.
                            dtRegistros.Rows.Add(FilaRegistros)

                            ' Same trailing progress index.
                            frmProgreso.progreso(i)

                        Next


                        ' Same argument order as the income call.
                        modLibros.ImprimirBienesInversionPdf(dtRegistros, AlmacenLibro.txtDesdeFecha.Text & AlmacenLibro.lbDesdeEjercicio.Text, AlmacenLibro.txtHastaFecha.Text & AlmacenLibro.lbHastaEjercicio.Text, AlmacenLibro.txtTotalBases.Text, AlmacenLibro.txtTotalIvas.Text, AlmacenLibro.txtTotalRecargos.Text, AlmacenLibro.txtTotalretenciones.Text, AlmacenLibro.txtTotalTotales.Text, libroPdf)

                    End With

                    ' Last step of the last branch. After it the method leaves the Select, the If
                    ' and the With on sfdPdf with nothing more to do.
                    frmProgreso.Close()

            End Select

        End If
        End With

    End Sub

End Class
