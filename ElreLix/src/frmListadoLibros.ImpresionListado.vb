' Builds a printable table from whichever book form is hosted in PnLibro when the print-listing
' button is clicked. The handler chooses a branch by the Name of the panel's first child control.
' It copies every row of that form's lvListado into a new DataTable named registros. It then
' passes the table and the form's date range to the matching print routine; every branch except
' frmLibroNominas also passes the form's five total boxes. frmProgreso is shown before the copy,
' advanced once per list item, and closed around the print call, so the panel must already hold a
' book form whose list has the subitem layout its branch reads.
Partial Public Class frmListadoLibros
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only index 0 of PnLibro.Controls is inspected, so the book form to print must be the panel's
    ''' first child; an empty panel makes Controls(0) throw before any branch runs. A Name that
    ''' matches none of the six Case strings makes the click do nothing at all.
    ''' </summary>
    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImpListado.Click

        ' The branch is chosen by the control's Name property, not its type, so a hosted form
        ' whose Name differs from these literals is never printed.
        Select Case PnLibro.Controls(0).Name.ToString
            Case "frmLibroFacturasEmitidas"

                ' Assigning the Control to a frmLibroFacturasEmitidas variable is an implicit
                ' narrowing conversion; it throws InvalidCastException if a control carries this
                ' Name but is of another type.
                Dim libro As frmLibroFacturasEmitidas = PnLibro.Controls(0)
                frmProgreso.Show()
                ' The loop below passes indexes 0 to Count - 1 to progreso, so the largest value
                ' sent is two below this Maximum. For example, with 10 items Maximum is 11 and the
                ' last call is progreso(9); with no items Maximum is 1 and progreso is never
                ' called.
                frmProgreso.pbProceso.Maximum = libro.lvListado.Items.Count + 1

                ' A new table is built on every click, so rows from an earlier print never carry
                ' over. Rows are filled by column name below, so each name given here must match
                ' the keys used in the fila(...) assignments.
                Dim tabla2 As New System.Data.DataTable("registros")

                ' The first five columns are String, so number, date, concept, subject and CIF are
                ' stored exactly as the list shows them, with no parsing or validation.
                Dim cnumero As New System.Data.DataColumn("numero")
                cnumero.DataType = System.Type.GetType("System.String")
                tabla2.Columns.Add(cnumero)

                Dim fecha As New System.Data.DataColumn("fecha")
                fecha.DataType = System.Type.GetType("System.String")
                tabla2.Columns.Add(fecha)

                Dim concepto As New System.Data.DataColumn("concepto")
                concepto.DataType = System.Type.GetType("System.String")
                tabla2.Columns.Add(concepto)

                Dim sujeto As New System.Data.DataColumn("sujeto")
                sujeto.DataType = System.Type.GetType("System.String")
                tabla2.Columns.Add(sujeto)

                Dim cif As New System.Data.DataColumn("cif")
                cif.DataType = System.Type.GetType("System.String")
                tabla2.Columns.Add(cif)

                ' From here on every column is Decimal, so the list text written into these
                ' columns is converted to a number on assignment rather than stored as text. This
                ' column is named base even though its variable is importe, and the rows below
                ' address it as base.
                Dim importe As New System.Data.DataColumn("base")
                importe.DataType = System.Type.GetType("System.Decimal")
                tabla2.Columns.Add(importe)

                Dim tipoiva As New System.Data.DataColumn("tipoiva")
                tipoiva.DataType = System.Type.GetType("System.Decimal")
                tabla2.Columns.Add(tipoiva)

                Dim cuotaiva As New System.Data.DataColumn("cuotaiva")
                cuotaiva.DataType = System.Type.GetType("System.Decimal")
                tabla2.Columns.Add(cuotaiva)

                Dim tipore As New System.Data.DataColumn("tipore")
                tipore.DataType = System.Type.GetType("System.Decimal")
                tabla2.Columns.Add(tipore)

                Dim cuotare As New System.Data.DataColumn("cuotare")
                cuotare.DataType = System.Type.GetType("System.Decimal")
                tabla2.Columns.Add(cuotare)

                Dim tiporet As New System.Data.DataColumn("tiporet")
                tiporet.DataType = System.Type.GetType("System.Decimal")
                tabla2.Columns.Add(tiporet)

                Dim cuotaret As New System.Data.DataColumn("cuotaret")
                cuotaret.DataType = System.Type.GetType("System.Decimal")
                tabla2.Columns.Add(cuotaret)

                Dim total As New System.Data.DataColumn("total")
                total.DataType = System.Type.GetType("System.Decimal")
                tabla2.Columns.Add(total)

                'Almacenamos los datos de los clientes
                Dim fila As System.Data.DataRow = tabla2.NewRow()
                With (libro.lvListado)

                    ' With zero items the body never runs, and an empty table that still has all
                    ' thirteen columns goes to the print routine.
                    For i As Integer = 0 To .Items.Count - 1

                        ' A fresh DataRow is taken on each pass because a row already in
                        ' tabla2.Rows cannot be added a second time; reusing one row would make
                        ' the second Rows.Add throw.
                        fila = tabla2.NewRow()
                        ' The list's order differs from the table's: number comes from subitem 2
                        ' and date from subitem 1. Subitems 0, 4 and 13 are not copied.
                        fila("numero") = .Items(i).SubItems(2).Text
                        fila("fecha") = .Items(i).SubItems(1).Text
                        fila("concepto") = .Items(i).SubItems(3).Text
                        ' Subject is read from subitem 15 and CIF from 14, the highest indexes
                        ' used in this branch, so each item must have at least 16 subitems or the
                        ' SubItems indexer throws ArgumentOutOfRangeException.
                        fila("sujeto") = .Items(i).SubItems(15).Text
                        fila("cif") = .Items(i).SubItems(14).Text

                        ' An empty cell is skipped, so its field stays DBNull instead of failing
                        ' conversion. Any other text, including text made only of spaces, is
                        ' converted to Decimal by the DataRow, and text that cannot be read as a
                        ' number throws ArgumentException.
                        If .Items(i).SubItems(5).Text <> "" Then fila("base") = .Items(i).SubItems(5).Text
                        If .Items(i).SubItems(6).Text <> "" Then fila("tipoiva") = .Items(i).SubItems(6).Text
                        If .Items(i).SubItems(7).Text <> "" Then fila("cuotaiva") = .Items(i).SubItems(7).Text
                        If .Items(i).SubItems(8).Text <> "" Then fila("tipore") = .Items(i).SubItems(8).Text
                        If .Items(i).SubItems(9).Text <> "" Then fila("cuotare") = .Items(i).SubItems(9).Text
                        If .Items(i).SubItems(10).Text <> "" Then fila("tiporet") = .Items(i).SubItems(10).Text
                        If .Items(i).SubItems(11).Text <> "" Then fila("cuotaret") = .Items(i).SubItems(11).Text
                        ' Total is copied from subitem 12 rather than added up from base and
                        ' quotas, so the table repeats whatever the list shows.
                        If .Items(i).SubItems(12).Text <> "" Then fila("total") = .Items(i).SubItems(12).Text

                        ' Rows are appended in the order of lvListado.Items, so the table keeps
                        ' the list's current order.
                        tabla2.Rows.Add(fila)

                        ' Called once per item after its row is added, with the zero-based item
                        ' index.
                        frmProgreso.progreso(i)

                    Next

                End With

                ' In this branch the progress window closes before printing starts, so if CDbl or
                ' the print call fails, the window is already closed.
                frmProgreso.Close()
                ' Each date argument is the date box's text joined directly to its year label,
                ' with no separator. Each CDbl call reads a total box and throws
                ' InvalidCastException on empty or non-numeric text; that exception leaves the
                ' click handler.
                Call ImprimirFacturasEmitidas(tabla2, libro.txtDesdeFecha.Text + libro.lbDesdeEjercicio.Text, libro.txtHastaFecha.Text + libro.lbHastaEjercicio.Text, CDbl(libro.txtTotalBases.Text), CDbl(libro.txtTotalIvas.Text), CDbl(libro.txtTotalRecargos.Text), CDbl(libro.txtTotalretenciones.Text), CDbl(libro.txtTotalTotales.Text))

            'LIBRO FACTURAS RECIBIDAS
            Case "frmLibroFacturasRecibidas"

                ' This branch copies the list exactly as the frmLibroFacturasEmitidas branch does:
                ' same thirteen columns, same subitem positions, same empty-cell skip. Only the
                ' form type, the print routine and the Try/Finally around printing differ.
                Dim libro As frmLibroFacturasRecibidas = PnLibro.Controls(0)
                frmProgreso.Show()
                ' Same sizing as in the other branches: the last progreso call receives Count - 1.
                frmProgreso.pbProceso.Maximum = libro.lvListado.Items.Count + 1

                ' A separate local table is used here; each Case builds its own table, so no
                ' branch's rows reach another branch's print call.
                Dim tabla3 As New System.Data.DataTable("registros")

                Dim cnumero As New System.Data.DataColumn("numero")
                cnumero.DataType = System.Type.GetType("System.String")
                tabla3.Columns.Add(cnumero)

                Dim fecha As New System.Data.DataColumn("fecha")
                fecha.DataType = System.Type.GetType("System.String")
                tabla3.Columns.Add(fecha)

                Dim concepto As New System.Data.DataColumn("concepto")
                concepto.DataType = System.Type.GetType("System.String")
                tabla3.Columns.Add(concepto)

                Dim sujeto As New System.Data.DataColumn("sujeto")
                sujeto.DataType = System.Type.GetType("System.String")
                tabla3.Columns.Add(sujeto)

                Dim cif As New System.Data.DataColumn("cif")
                cif.DataType = System.Type.GetType("System.String")
                tabla3.Columns.Add(cif)

                Dim importe As New System.Data.DataColumn("base")
                importe.DataType = System.Type.GetType("System.Decimal")
                tabla3.Columns.Add(importe)

                Dim tipoiva As New System.Data.DataColumn("tipoiva")
                tipoiva.DataType = System.Type.GetType("System.Decimal")
                tabla3.Columns.Add(tipoiva)

                Dim cuotaiva As New System.Data.DataColumn("cuotaiva")
                cuotaiva.DataType = System.Type.GetType("System.Decimal")
                tabla3.Columns.Add(cuotaiva)

                Dim tipore As New System.Data.DataColumn("tipore")
                tipore.DataType = System.Type.GetType("System.Decimal")
                tabla3.Columns.Add(tipore)

                Dim cuotare As New System.Data.DataColumn("cuotare")
                cuotare.DataType = System.Type.GetType("System.Decimal")
                tabla3.Columns.Add(cuotare)

                Dim tiporet As New System.Data.DataColumn("tiporet")
                tiporet.DataType = System.Type.GetType("System.Decimal")
                tabla3.Columns.Add(tiporet)

                Dim cuotaret As New System.Data.DataColumn("cuotaret")
                cuotaret.DataType = System.Type.GetType("System.Decimal")
                tabla3.Columns.Add(cuotaret)

                Dim total As New System.Data.DataColumn("total")
                total.DataType = System.Type.GetType("System.Decimal")
                tabla3.Columns.Add(total)

                'Almacenamos los datos de los clientes
                Dim fila As System.Data.DataRow = tabla3.NewRow()
                With (libro.lvListado)

                    For i As Integer = 0 To .Items.Count - 1

                        ' A new row is needed on each pass for the same reason as in the first
                        ' branch.
                        fila = tabla3.NewRow()
                        fila("numero") = .Items(i).SubItems(2).Text
                        fila("fecha") = .Items(i).SubItems(1).Text
                        fila("concepto") = .Items(i).SubItems(3).Text
                        ' Subject and CIF again come from subitems 15 and 14, so these items also
                        ' need at least 16 subitems.
                        fila("sujeto") = .Items(i).SubItems(15).Text
                        fila("cif") = .Items(i).SubItems(14).Text

                        ' Blank amount cells stay DBNull; anything else must convert to Decimal or
                        ' the assignment throws.
                        If .Items(i).SubItems(5).Text <> "" Then fila("base") = .Items(i).SubItems(5).Text
                        If .Items(i).SubItems(6).Text <> "" Then fila("tipoiva") = .Items(i).SubItems(6).Text
                        If .Items(i).SubItems(7).Text <> "" Then fila("cuotaiva") = .Items(i).SubItems(7).Text
                        If .Items(i).SubItems(8).Text <> "" Then fila("tipore") = .Items(i).SubItems(8).Text
                        If .Items(i).SubItems(9).Text <> "" Then fila("cuotare") = .Items(i).SubItems(9).Text
                        If .Items(i).SubItems(10).Text <> "" Then fila("tiporet") = .Items(i).SubItems(10).Text
                        If .Items(i).SubItems(11).Text <> "" Then fila("cuotaret") = .Items(i).SubItems(11).Text
                        If .Items(i).SubItems(12).Text <> "" Then fila("total") = .Items(i).SubItems(12).Text

                        ' A failure in any assignment above leaves the loop before this Add, so
                        ' the exception reaches the caller with the progress window still open,
                        ' because the Try starts only after the loop.
                        tabla3.Rows.Add(fila)

                        frmProgreso.progreso(i)

                    Next

                End With

                ' The totals are taken from the book's total boxes, not summed from the table's
                ' rows. If a total box is empty or not numeric, CDbl throws here, and the progress
                ' window below is still closed.
                Try
                    ' The date strings are built the same way as in the first branch: box text
                    ' followed directly by the year label.
                    Call ImprimirFacturasRecibidas(tabla3, libro.txtDesdeFecha.Text + libro.lbDesdeEjercicio.Text, libro.txtHastaFecha.Text + libro.lbHastaEjercicio.Text, CDbl(libro.txtTotalBases.Text), CDbl(libro.txtTotalIvas.Text), CDbl(libro.txtTotalRecargos.Text), CDbl(libro.txtTotalretenciones.Text), CDbl(libro.txtTotalTotales.Text))
                Finally
                    ' Runs whether ImprimirFacturasRecibidas returns or throws. There is no Catch,
                    ' so the exception still leaves the click handler after the window closes.
                    frmProgreso.Close()
                End Try

            Case "frmLibroNominas"

                ' This book gets its own table shape: two text fields and six Decimal amounts,
                ' with no number, concept, subject or CIF columns.
                Dim libro As frmLibroNominas = PnLibro.Controls(0)
                frmProgreso.Show()
                ' As in every branch, Maximum is set before any row is copied, from the item count
                ' at that moment.
                frmProgreso.pbProceso.Maximum = libro.lvListado.Items.Count + 1

                ' Column names here differ from the invoice tables, so this table only fits a
                ' routine that reads fecha, obrero and the six amount names.
                Dim tabla4 As New System.Data.DataTable("registros")

                ' The date is kept as text, as in the other books, so no date parsing happens
                ' during the copy.
                Dim fecha As New System.Data.DataColumn("fecha")
                fecha.DataType = System.Type.GetType("System.String")
                tabla4.Columns.Add(fecha)

                Dim obrero As New System.Data.DataColumn("obrero")
                obrero.DataType = System.Type.GetType("System.String")
                tabla4.Columns.Add(obrero)

                ' The six amount columns are Decimal, so list text is converted on assignment.
                Dim bruto As New System.Data.DataColumn("bruto")
                bruto.DataType = System.Type.GetType("System.Decimal")
                tabla4.Columns.Add(bruto)

                Dim coste As New System.Data.DataColumn("coste")
                coste.DataType = System.Type.GetType("System.Decimal")
                tabla4.Columns.Add(coste)

                Dim tc As New System.Data.DataColumn("tc")
                tc.DataType = System.Type.GetType("System.Decimal")
                tabla4.Columns.Add(tc)

                Dim irpf As New System.Data.DataColumn("irpf")
                irpf.DataType = System.Type.GetType("System.Decimal")
                tabla4.Columns.Add(irpf)

                Dim seguridadSocial As New System.Data.DataColumn("seguridadSocial")
                seguridadSocial.DataType = System.Type.GetType("System.Decimal")
                tabla4.Columns.Add(seguridadSocial)

                Dim liquido As New System.Data.DataColumn("liquido")
                liquido.DataType = System.Type.GetType("System.Decimal")
                tabla4.Columns.Add(liquido)

                'Almacenamos los datos de los clientes
                Dim fila As System.Data.DataRow = tabla4.NewRow()
                With (libro.lvListado)

                    For i As Integer = 0 To .Items.Count - 1

                        ' A new row is taken per item, because one DataRow cannot be added twice.
                        fila = tabla4.NewRow()
                        ' Date is read from subitem 1, the worker from 2, and the amounts from 3
                        ' through 8, so each item needs at least 9 subitems.
                        fila("fecha") = .Items(i).SubItems(1).Text
                        fila("obrero") = .Items(i).SubItems(2).Text
                        ' As in the other branches, a blank amount cell is skipped and stays
                        ' DBNull, while non-numeric text throws.
                        If .Items(i).SubItems(3).Text <> "" Then fila("bruto") = .Items(i).SubItems(3).Text
                        If .Items(i).SubItems(4).Text <> "" Then fila("coste") = .Items(i).SubItems(4).Text
                        If .Items(i).SubItems(5).Text <> "" Then fila("tc") = .Items(i).SubItems(5).Text
                        If .Items(i).SubItems(6).Text <> "" Then fila("irpf") = .Items(i).SubItems(6).Text
                        If .Items(i).SubItems(7).Text <> "" Then fila("seguridadSocial") = .Items(i).SubItems(7).Text
                        If .Items(i).SubItems(8).Text <> "" Then fila("liquido") = .Items(i).SubItems(8).Text

                        ' Rows keep the order of lvListado.Items.
                        tabla4.Rows.Add(fila)

                        frmProgreso.progreso(i)

                    Next

                End With

                ' Only the table and the two date strings are passed. This book sends no totals,
                ' so this call makes no CDbl conversion.
                Call ImprimirNominas(tabla4, libro.txtDesdeFecha.Text + libro.lbDesdeEjercicio.Text, libro.txtHastaFecha.Text + libro.lbHastaEjercicio.Text)
                ' The window is closed only after ImprimirNominas returns, so it stays open while
                ' printing, and this line is skipped if the call throws.
                frmProgreso.Close()

            Case "frmLibroIngresos"

                ' The frmLibroIngresos, frmLibroGastos and frmLibroBienesInversion branches share
                ' one list layout. It differs from the invoice books: subject sits in subitem 4,
                ' and nothing is read past subitem 12.
                Dim libro As frmLibroIngresos = PnLibro.Controls(0)
                frmProgreso.Show()
                ' Sized like every other branch: the highest index later passed to progreso is
                ' Count - 1.
                frmProgreso.pbProceso.Maximum = libro.lvListado.Items.Count + 1

                ' Same thirteen-column shape as the invoice tables, so the same column names are
                ' available to the print routine.
                Dim tabla5 As New System.Data.DataTable("registros")

                Dim cnumero As New System.Data.DataColumn("numero")
                cnumero.DataType = System.Type.GetType("System.String")
                tabla5.Columns.Add(cnumero)

                Dim fecha As New System.Data.DataColumn("fecha")
                fecha.DataType = System.Type.GetType("System.String")
                tabla5.Columns.Add(fecha)

                Dim concepto As New System.Data.DataColumn("concepto")
                concepto.DataType = System.Type.GetType("System.String")
                tabla5.Columns.Add(concepto)

                Dim sujeto As New System.Data.DataColumn("sujeto")
                sujeto.DataType = System.Type.GetType("System.String")
                tabla5.Columns.Add(sujeto)

                Dim cif As New System.Data.DataColumn("cif")
                cif.DataType = System.Type.GetType("System.String")
                tabla5.Columns.Add(cif)

                ' As in the other books, the column named base is held in importe, and rows below
                ' address it by the name base.
                Dim importe As New System.Data.DataColumn("base")
                importe.DataType = System.Type.GetType("System.Decimal")
                tabla5.Columns.Add(importe)

                Dim tipoiva As New System.Data.DataColumn("tipoiva")
                tipoiva.DataType = System.Type.GetType("System.Decimal")
                tabla5.Columns.Add(tipoiva)

                Dim cuotaiva As New System.Data.DataColumn("cuotaiva")
                cuotaiva.DataType = System.Type.GetType("System.Decimal")
                tabla5.Columns.Add(cuotaiva)

                Dim tipore As New System.Data.DataColumn("tipore")
                tipore.DataType = System.Type.GetType("System.Decimal")
                tabla5.Columns.Add(tipore)

                Dim cuotare As New System.Data.DataColumn("cuotare")
                cuotare.DataType = System.Type.GetType("System.Decimal")
                tabla5.Columns.Add(cuotare)

                Dim tiporet As New System.Data.DataColumn("tiporet")
                tiporet.DataType = System.Type.GetType("System.Decimal")
                tabla5.Columns.Add(tiporet)

                Dim cuotaret As New System.Data.DataColumn("cuotaret")
                cuotaret.DataType = System.Type.GetType("System.Decimal")
                tabla5.Columns.Add(cuotaret)

                Dim total As New System.Data.DataColumn("total")
                total.DataType = System.Type.GetType("System.Decimal")
                tabla5.Columns.Add(total)

                Dim fila As System.Data.DataRow = tabla5.NewRow()

                With (libro.lvListado)

                    ' An empty list yields an empty table, which is still printed.
                    For i As Integer = 0 To .Items.Count - 1

                        ' A fresh row per item, since a row already added cannot be added again.
                        fila = tabla5.NewRow()
                        ' Date is written before number here, but the sources match the invoice
                        ' books: date from subitem 1, number from subitem 2.
                        fila("fecha") = .Items(i).SubItems(1).Text
                        fila("numero") = .Items(i).SubItems(2).Text
                        fila("concepto") = .Items(i).SubItems(3).Text
                        ' Subject comes from subitem 4, not 15. The highest index read in this
                        ' branch is 12, so each item needs at least 13 subitems.
                        fila("sujeto") = .Items(i).SubItems(4).Text

                        ' Amount subitems 5 through 12 map to the same columns as in the invoice
                        ' books, with the same blank-to-DBNull rule.
                        If .Items(i).SubItems(5).Text <> "" Then fila("base") = .Items(i).SubItems(5).Text
                        If .Items(i).SubItems(6).Text <> "" Then fila("tipoiva") = .Items(i).SubItems(6).Text
                        If .Items(i).SubItems(7).Text <> "" Then fila("cuotaiva") = .Items(i).SubItems(7).Text
                        If .Items(i).SubItems(8).Text <> "" Then fila("tipore") = .Items(i).SubItems(8).Text
                        If .Items(i).SubItems(9).Text <> "" Then fila("cuotare") = .Items(i).SubItems(9).Text
                        If .Items(i).SubItems(10).Text <> "" Then fila("tiporet") = .Items(i).SubItems(10).Text
                        If .Items(i).SubItems(11).Text <> "" Then fila("cuotaret") = .Items(i).SubItems(11).Text
                        If .Items(i).SubItems(12).Text <> "" Then fila("total") = .Items(i).SubItems(12).Text

                        ' Added only after every field was assigned, so a conversion failure
                        ' leaves the partly filled row out of the table.
                        tabla5.Rows.Add(fila)

                        frmProgreso.progreso(i)

                    Next

                End With

                ' Wrapped like the frmLibroFacturasRecibidas branch, so frmProgreso closes even if
                ' a total box fails CDbl or the print routine throws.
                Try
                    ' Takes the same five CDbl totals as the invoice branches; each must hold
                    ' numeric text.
                    Call ImprimirIngresos(tabla5, libro.txtDesdeFecha.Text + libro.lbDesdeEjercicio.Text, libro.txtHastaFecha.Text + libro.lbHastaEjercicio.Text, CDbl(libro.txtTotalBases.Text), CDbl(libro.txtTotalIvas.Text), CDbl(libro.txtTotalRecargos.Text), CDbl(libro.txtTotalretenciones.Text), CDbl(libro.txtTotalTotales.Text))
                Finally
                    ' There is no Catch, so any exception propagates after the window closes.
                    frmProgreso.Close()
                End Try

            Case "frmLibroGastos"

                ' Identical to the frmLibroIngresos branch except for the form type and the call
                ' to ImprimirGastos.
                Dim libro As frmLibroGastos = PnLibro.Controls(0)
                frmProgreso.Show()
                frmProgreso.pbProceso.Maximum = libro.lvListado.Items.Count + 1

                ' A new table with the same thirteen columns as the other non-payroll books.
                Dim tabla6 As New System.Data.DataTable("registros")

                Dim cnumero As New System.Data.DataColumn("numero")
                cnumero.DataType = System.Type.GetType("System.String")
                tabla6.Columns.Add(cnumero)

                Dim fecha As New System.Data.DataColumn("fecha")
                fecha.DataType = System.Type.GetType("System.String")
                tabla6.Columns.Add(fecha)

                Dim concepto As New System.Data.DataColumn("concepto")
                concepto.DataType = System.Type.GetType("System.String")
                tabla6.Columns.Add(concepto)

                Dim sujeto As New System.Data.DataColumn("sujeto")
                sujeto.DataType = System.Type.GetType("System.String")
                tabla6.Columns.Add(sujeto)

                Dim cif As New System.Data.DataColumn("cif")
                cif.DataType = System.Type.GetType("System.String")
                tabla6.Columns.Add(cif)

                Dim importe As New System.Data.DataColumn("base")
                importe.DataType = System.Type.GetType("System.Decimal")
                tabla6.Columns.Add(importe)

                Dim tipoiva As New System.Data.DataColumn("tipoiva")
                tipoiva.DataType = System.Type.GetType("System.Decimal")
                tabla6.Columns.Add(tipoiva)

                Dim cuotaiva As New System.Data.DataColumn("cuotaiva")
                cuotaiva.DataType = System.Type.GetType("System.Decimal")
                tabla6.Columns.Add(cuotaiva)

                Dim tipore As New System.Data.DataColumn("tipore")
                tipore.DataType = System.Type.GetType("System.Decimal")
                tabla6.Columns.Add(tipore)

                Dim cuotare As New System.Data.DataColumn("cuotare")
                cuotare.DataType = System.Type.GetType("System.Decimal")
                tabla6.Columns.Add(cuotare)

                Dim tiporet As New System.Data.DataColumn("tiporet")
                tiporet.DataType = System.Type.GetType("System.Decimal")
                tabla6.Columns.Add(tiporet)

                Dim cuotaret As New System.Data.DataColumn("cuotaret")
                cuotaret.DataType = System.Type.GetType("System.Decimal")
                tabla6.Columns.Add(cuotaret)

                Dim total As New System.Data.DataColumn("total")
                total.DataType = System.Type.GetType("System.Decimal")
                tabla6.Columns.Add(total)

                Dim fila As System.Data.DataRow = tabla6.NewRow()

                With (libro.lvListado)

                    ' Walks the list in Items order, one table row per item.
                    For i As Integer = 0 To .Items.Count - 1

                        ' A new row per pass, for the same reason as above.
                        fila = tabla6.NewRow()
                        ' Same positions as the frmLibroIngresos branch: date 1, number 2, concept
                        ' 3, subject 4.
                        fila("fecha") = .Items(i).SubItems(1).Text
                        fila("numero") = .Items(i).SubItems(2).Text
                        fila("concepto") = .Items(i).SubItems(3).Text
                        fila("sujeto") = .Items(i).SubItems(4).Text

                        ' Amounts come from subitems 5 through 12. Blank cells are skipped; other
                        ' text must convert to Decimal.
                        If .Items(i).SubItems(5).Text <> "" Then fila("base") = .Items(i).SubItems(5).Text
                        If .Items(i).SubItems(6).Text <> "" Then fila("tipoiva") = .Items(i).SubItems(6).Text
                        If .Items(i).SubItems(7).Text <> "" Then fila("cuotaiva") = .Items(i).SubItems(7).Text
                        If .Items(i).SubItems(8).Text <> "" Then fila("tipore") = .Items(i).SubItems(8).Text
                        If .Items(i).SubItems(9).Text <> "" Then fila("cuotare") = .Items(i).SubItems(9).Text
                        If .Items(i).SubItems(10).Text <> "" Then fila("tiporet") = .Items(i).SubItems(10).Text
                        If .Items(i).SubItems(11).Text <> "" Then fila("cuotaret") = .Items(i).SubItems(11).Text
                        If .Items(i).SubItems(12).Text <> "" Then fila("total") = .Items(i).SubItems(12).Text

                        tabla6.Rows.Add(fila)

                        ' Advances the progress window once per copied row.
                        frmProgreso.progreso(i)

                    Next

                End With

                Try
                    ' The date strings join each date box to its year label with no separator, as
                    ' in every branch.
                    Call ImprimirGastos(tabla6, libro.txtDesdeFecha.Text + libro.lbDesdeEjercicio.Text, libro.txtHastaFecha.Text + libro.lbHastaEjercicio.Text, CDbl(libro.txtTotalBases.Text), CDbl(libro.txtTotalIvas.Text), CDbl(libro.txtTotalRecargos.Text), CDbl(libro.txtTotalretenciones.Text), CDbl(libro.txtTotalTotales.Text))
                Finally
                    ' Closes the progress window on both normal return and exception.
                    frmProgreso.Close()
                End Try

            Case "frmLibroBienesInversion"

                ' Same list layout and copy as the frmLibroIngresos branch. It differs only in the
                ' form type and the print call, which is qualified with its module name.
                Dim libro As frmLibroBienesInversion = PnLibro.Controls(0)
                frmProgreso.Show()
                frmProgreso.pbProceso.Maximum = libro.lvListado.Items.Count + 1

                ' Thirteen columns again, in the same order as the other non-payroll tables.
                Dim tabla7 As New System.Data.DataTable("registros")

                Dim cnumero As New System.Data.DataColumn("numero")
                cnumero.DataType = System.Type.GetType("System.String")
                tabla7.Columns.Add(cnumero)

                Dim fecha As New System.Data.DataColumn("fecha")
                fecha.DataType = System.Type.GetType("System.String")
                tabla7.Columns.Add(fecha)

                Dim concepto As New System.Data.DataColumn("concepto")
                concepto.DataType = System.Type.GetType("System.String")
                tabla7.Columns.Add(concepto)

                Dim sujeto As New System.Data.DataColumn("sujeto")
                sujeto.DataType = System.Type.GetType("System.String")
                tabla7.Columns.Add(sujeto)

                Dim cif As New System.Data.DataColumn("cif")
                cif.DataType = System.Type.GetType("System.String")
                tabla7.Columns.Add(cif)

                Dim importe As New System.Data.DataColumn("base")
                importe.DataType = System.Type.GetType("System.Decimal")
                tabla7.Columns.Add(importe)

                Dim tipoiva As New System.Data.DataColumn("tipoiva")
                tipoiva.DataType = System.Type.GetType("System.Decimal")
                tabla7.Columns.Add(tipoiva)

                Dim cuotaiva As New System.Data.DataColumn("cuotaiva")
                cuotaiva.DataType = System.Type.GetType("System.Decimal")
                tabla7.Columns.Add(cuotaiva)

                Dim tipore As New System.Data.DataColumn("tipore")
                tipore.DataType = System.Type.GetType("System.Decimal")
                tabla7.Columns.Add(tipore)

                Dim cuotare As New System.Data.DataColumn("cuotare")
                cuotare.DataType = System.Type.GetType("System.Decimal")
                tabla7.Columns.Add(cuotare)

                Dim tiporet As New System.Data.DataColumn("tiporet")
                tiporet.DataType = System.Type.GetType("System.Decimal")
                tabla7.Columns.Add(tiporet)

                Dim cuotaret As New System.Data.DataColumn("cuotaret")
                cuotaret.DataType = System.Type.GetType("System.Decimal")
                tabla7.Columns.Add(cuotaret)

                Dim total As New System.Data.DataColumn("total")
                total.DataType = System.Type.GetType("System.Decimal")
                tabla7.Columns.Add(total)

                Dim fila As System.Data.DataRow = tabla7.NewRow()
                ' Starts the copy loop; the With block lets each line read .Items directly.
                With (libro.lvListado)

                    For i As Integer = 0 To .Items.Count - 1

                        ' A fresh DataRow per item, because one row cannot be added to the table
                        ' twice.
                        fila = tabla7.NewRow()
                        ' Date from subitem 1, number from 2, concept from 3, subject from 4.
                        fila("fecha") = .Items(i).SubItems(1).Text
                        fila("numero") = .Items(i).SubItems(2).Text
                        fila("concepto") = .Items(i).SubItems(3).Text
                        fila("sujeto") = .Items(i).SubItems(4).Text

                        ' Amount columns follow the same subitem mapping and blank-cell rule as
                        ' the other books.
                        If .Items(i).SubItems(5).Text <> "" Then fila("base") = .Items(i).SubItems(5).Text
                        If .Items(i).SubItems(6).Text <> "" Then fila("tipoiva") = .Items(i).SubItems(6).Text
                        If .Items(i).SubItems(7).Text <> "" Then fila("cuotaiva") = .Items(i).SubItems(7).Text
                        If .Items(i).SubItems(8).Text <> "" Then fila("tipore") = .Items(i).SubItems(8).Text
                        If .Items(i).SubItems(9).Text <> "" Then fila("cuotare") = .Items(i).SubItems(9).Text
                        If .Items(i).SubItems(10).Text <> "" Then fila("tiporet") = .Items(i).SubItems(10).Text
                        If .Items(i).SubItems(11).Text <> "" Then fila("cuotaret") = .Items(i).SubItems(11).Text
                        If .Items(i).SubItems(12).Text <> "" Then fila("total") = .Items(i).SubItems(12).Text

                        ' Rows are appended in list order.
                        tabla7.Rows.Add(fila)

                        ' Receives the zero-based item index, as in the other branches.
                        frmProgreso.progreso(i)

                    Next

                End With

                Try
                    ' The call is qualified with modLibros because, inside this branch, the bare
                    ' name frmLibroBienesInversion is the form class used to declare libro.
                    Call modLibros.frmLibroBienesInversion(tabla7, libro.txtDesdeFecha.Text + libro.lbDesdeEjercicio.Text, libro.txtHastaFecha.Text + libro.lbHastaEjercicio.Text, CDbl(libro.txtTotalBases.Text), CDbl(libro.txtTotalIvas.Text), CDbl(libro.txtTotalRecargos.Text), CDbl(libro.txtTotalretenciones.Text), CDbl(libro.txtTotalTotales.Text))
                Finally
                    ' Runs after the print routine whether it succeeds or throws; the exception is
                    ' not caught here.
                    frmProgreso.Close()
                End Try
        End Select

    End Sub

End Class
