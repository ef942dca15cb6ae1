' Lists issued-invoice ledger lines for a date range, an activity and a search filter, and passes
' the same rows to print, PDF and Excel output. cargarListado is the hub: the date boxes, year
' spinner, month and activity combos, search options and a debounce timer all end by calling it.
' It queries the database, fills lvListado with sixteen subitems per row and writes the five
' totals boxes. The three export handlers never query again; they read lvListado's subitems by
' position and the totals boxes, so they output exactly what the last cargarListado left on screen
' and depend on its column order. The activity list and the month range are set only by
' cargarActividades and seleccionarMes, and this class's load handler runs neither.
Imports ElreLix.modFunciones_comunes
Imports ElreLix.modConexionServer

Public Class frmSoporteIngresosFacturas

    ''' <summary>
    ''' Activity rows bound to txtActividad; their principal column decides which activity
    ''' cargarActividades preselects.
    ''' </summary>
    Dim tbActividades As DataTable
    ''' <summary>
    ''' Last query result from cargarListado; it is replaced only when one of the three search
    ''' options is checked, and its row order becomes the order of lvListado.
    ''' </summary>
    Dim filtrado As DataTable


    ''' <summary>
    ''' Setting DataSource or SelectedValue in code also raises this event, so the Focused check
    ''' reloads only when the user changes the activity.
    ''' </summary>
    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        If txtActividad.Focused Then
            cargarListado()
        End If
    End Sub
    ''' <summary>
    ''' Binds the activity table with id as value and actividad as display text, then selects the
    ''' first row whose principal cell is true; if no row is marked, whatever the binding selected
    ''' stays selected.
    ''' </summary>
    Friend Sub cargarActividades()
        tbActividades = modFunciones_comunes.cargarActividades(True)
        txtActividad.DataSource = tbActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"

        For i = 0 To tbActividades.Rows.Count - 1 Step 1
            If tbActividades.Rows(i).Item("principal") Then
                txtActividad.SelectedValue = tbActividades.Rows(i).Item("id")
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' The year labels are refreshed on every change, including ones made in code, because the list
    ''' and the exports build full dates by appending these labels to the dd/mm boxes; only a user
    ''' change reloads the list.
    ''' </summary>
    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value

        If udEjercicio.Focused Then
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' Print path: copies every row of lvListado into a new DataTable and passes it, the full
    ''' from/to dates and the totals boxes' text to ImprimirFacturasEmitidas. The bar maximum is one
    ''' above the row count, while progreso receives indexes 0 to count-1.
    ''' </summary>
    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImpListado.Click
        frmProgreso.Show()

        frmProgreso.pbProceso.Maximum = lvListado.Items.Count + 1

        ' Column names and types form the contract with the report routine: the text columns take
        ' subitem text as displayed, and the decimal columns take the formatted numbers.
        Dim tbResumen As DataTable = New DataTable("registros")

        Dim Columna1 As DataColumn = New DataColumn("numero")
        Columna1.DataType = Type.GetType("System.String")
        tbResumen.Columns.Add(Columna1)

        Dim Columna2 As DataColumn = New DataColumn("fecha")
        Columna2.DataType = Type.GetType("System.String")
        tbResumen.Columns.Add(Columna2)

        Dim Columna3 As DataColumn = New DataColumn("concepto")
        Columna3.DataType = Type.GetType("System.String")
        tbResumen.Columns.Add(Columna3)

        Dim Columna8 As DataColumn = New DataColumn("sujeto")
        Columna8.DataType = Type.GetType("System.String")
        tbResumen.Columns.Add(Columna8)

        Dim Columna7 As DataColumn = New DataColumn("cif")
        Columna7.DataType = Type.GetType("System.String")
        tbResumen.Columns.Add(Columna7)

        Dim Columna4 As DataColumn = New DataColumn("base")
        Columna4.DataType = Type.GetType("System.Decimal")
        tbResumen.Columns.Add(Columna4)

        Dim Columna5 As DataColumn = New DataColumn("tipoiva")
        Columna5.DataType = Type.GetType("System.Decimal")
        tbResumen.Columns.Add(Columna5)

        Dim Columna6 As DataColumn = New DataColumn("cuotaiva")
        Columna6.DataType = Type.GetType("System.Decimal")
        tbResumen.Columns.Add(Columna6)

        Dim Columna9 As DataColumn = New DataColumn("tipore")
        Columna9.DataType = Type.GetType("System.Decimal")
        tbResumen.Columns.Add(Columna9)

        Dim Columna10 As DataColumn = New DataColumn("cuotare")
        Columna10.DataType = Type.GetType("System.Decimal")
        tbResumen.Columns.Add(Columna10)

        Dim Columna11 As DataColumn = New DataColumn("tiporet")
        Columna11.DataType = Type.GetType("System.Decimal")
        tbResumen.Columns.Add(Columna11)

        Dim Columna12 As DataColumn = New DataColumn("cuotaret")
        Columna12.DataType = Type.GetType("System.Decimal")
        tbResumen.Columns.Add(Columna12)

        Dim Columna13 As DataColumn = New DataColumn("total")
        Columna13.DataType = Type.GetType("System.Decimal")
        tbResumen.Columns.Add(Columna13)

        ' This first NewRow is never added; each loop pass creates its own row.
        Dim registro As DataRow = tbResumen.NewRow

        With lvListado
            For fila = 0 To .Items.Count - 1 Step 1

                registro = tbResumen.NewRow
                ' Subitem positions follow the order cargarListado adds them: 1 date, 2 document,
                ' 3 concept, 14 CIF, 15 name. The combined CIF-and-name subitem 4 and the modelos
                ' subitem 13 are not copied.
                registro("numero") = .Items(fila).SubItems(2).Text
                registro("fecha") = .Items(fila).SubItems(1).Text
                registro("concepto") = .Items(fila).SubItems(3).Text
                registro("sujeto") = .Items(fila).SubItems(15).Text
                registro("cif") = .Items(fila).SubItems(14).Text

                ' cargarListado writes an empty string for a zero figure, so skipping empties
                ' leaves DBNull in those decimal cells; non-empty text is converted by the
                ' DataColumn to Decimal, and text it cannot parse raises an exception. Subitems 5
                ' to 12 are base, IVA rate, IVA amount, RE rate, RE amount, retention rate,
                ' retention amount and total.
                If .Items(fila).SubItems(5).Text <> "" Then
                    registro("base") = .Items(fila).SubItems(5).Text
                End If
                If .Items(fila).SubItems(6).Text <> "" Then
                    registro("tipoiva") = .Items(fila).SubItems(6).Text
                End If
                If .Items(fila).SubItems(7).Text <> "" Then
                    registro("cuotaiva") = .Items(fila).SubItems(7).Text
                End If
                If .Items(fila).SubItems(8).Text <> "" Then
                    registro("tipore") = .Items(fila).SubItems(8).Text
                End If
                If .Items(fila).SubItems(9).Text <> "" Then
                    registro("cuotare") = .Items(fila).SubItems(9).Text
                End If
                If .Items(fila).SubItems(10).Text <> "" Then
                    registro("tiporet") = .Items(fila).SubItems(10).Text
                End If
                If .Items(fila).SubItems(11).Text <> "" Then
                    registro("cuotaret") = .Items(fila).SubItems(11).Text
                End If
                If .Items(fila).SubItems(12).Text <> "" Then
                    registro("total") = .Items(fila).SubItems(12).Text
                End If

                tbResumen.Rows.Add(registro)
                frmProgreso.progreso(fila)
            Next
        End With
        ' The progress form closes before printing starts, whereas the PDF handler closes it only
        ' after the file is written.
        frmProgreso.Close()
        ' Dates are rebuilt as dd/mm text plus the '/year' label; the totals come from the boxes,
        ' which the last cargarListado filled.
        ImprimirFacturasEmitidas(tbResumen, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text, txtTotalBases.Text, txtTotalIvas.Text, txtTotalRecargos.Text, txtTotalretenciones.Text, txtTotalTotales.Text)
    End Sub

    ''' <summary>
    ''' PDF path: does the same row copy as printing, but first asks for a target file with a
    ''' default name and passes the chosen path as the last argument.
    ''' </summary>
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        Dim rutaArchivo As String = ""
        With sfdPdf
            .Filter = "Archivos pdf (*.pdf)|*.pdf"
            .Title = "Seleccionar una archivo"

            .FileName = "Libro de facturas emitidas"

            ' Cancelling the dialog leaves before any progress is shown or any table is built.
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

            ' An empty file name after OK also ends the handler silently.
            If .FileName <> "" Then

                rutaArchivo = sfdPdf.FileName

                frmProgreso.Show()

                frmProgreso.pbProceso.Maximum = lvListado.Items.Count + 1

                Dim tbResumen As DataTable = New DataTable("registros")

                Dim Columna1 As DataColumn = New DataColumn("numero")
                Columna1.DataType = Type.GetType("System.String")
                tbResumen.Columns.Add(Columna1)

                Dim Columna2 As DataColumn = New DataColumn("fecha")
                Columna2.DataType = Type.GetType("System.String")
                tbResumen.Columns.Add(Columna2)

                Dim Columna3 As DataColumn = New DataColumn("concepto")
                Columna3.DataType = Type.GetType("System.String")
                tbResumen.Columns.Add(Columna3)

                Dim Columna8 As DataColumn = New DataColumn("sujeto")
                Columna8.DataType = Type.GetType("System.String")
                tbResumen.Columns.Add(Columna8)

                Dim Columna7 As DataColumn = New DataColumn("cif")
                Columna7.DataType = Type.GetType("System.String")
                tbResumen.Columns.Add(Columna7)

                Dim Columna4 As DataColumn = New DataColumn("base")
                Columna4.DataType = Type.GetType("System.Decimal")
                tbResumen.Columns.Add(Columna4)

                Dim Columna5 As DataColumn = New DataColumn("tipoiva")
                Columna5.DataType = Type.GetType("System.Decimal")
                tbResumen.Columns.Add(Columna5)

                Dim Columna6 As DataColumn = New DataColumn("cuotaiva")
                Columna6.DataType = Type.GetType("System.Decimal")
                tbResumen.Columns.Add(Columna6)

                Dim Columna9 As DataColumn = New DataColumn("tipore")
                Columna9.DataType = Type.GetType("System.Decimal")
                tbResumen.Columns.Add(Columna9)

                Dim Columna10 As DataColumn = New DataColumn("cuotare")
                Columna10.DataType = Type.GetType("System.Decimal")
                tbResumen.Columns.Add(Columna10)

                Dim Columna11 As DataColumn = New DataColumn("tiporet")
                Columna11.DataType = Type.GetType("System.Decimal")
                tbResumen.Columns.Add(Columna11)

                Dim Columna12 As DataColumn = New DataColumn("cuotaret")
                Columna12.DataType = Type.GetType("System.Decimal")
                tbResumen.Columns.Add(Columna12)

                Dim Columna13 As DataColumn = New DataColumn("total")
                Columna13.DataType = Type.GetType("System.Decimal")
                tbResumen.Columns.Add(Columna13)

                Dim registro As DataRow = tbResumen.NewRow

                With lvListado
                    For fila = 0 To .Items.Count - 1 Step 1

                        registro = tbResumen.NewRow
                        registro("numero") = .Items(fila).SubItems(2).Text
                        registro("fecha") = .Items(fila).SubItems(1).Text
                        registro("concepto") = .Items(fila).SubItems(3).Text
                        ' Uses the same subitem mapping as the print handler; both must change
                        ' together with the order in which cargarListado adds subitems.
                        registro("sujeto") = .Items(fila).SubItems(15).Text
                        registro("cif") = .Items(fila).SubItems(14).Text

                        If .Items(fila).SubItems(5).Text <> "" Then
                            registro("base") = .Items(fila).SubItems(5).Text
                        End If
                        If .Items(fila).SubItems(6).Text <> "" Then
                            registro("tipoiva") = .Items(fila).SubItems(6).Text
                        End If
                        If .Items(fila).SubItems(7).Text <> "" Then
                            registro("cuotaiva") = .Items(fila).SubItems(7).Text
                        End If
                        If .Items(fila).SubItems(8).Text <> "" Then
                            registro("tipore") = .Items(fila).SubItems(8).Text
                        End If
                        If .Items(fila).SubItems(9).Text <> "" Then
                            registro("cuotare") = .Items(fila).SubItems(9).Text
                        End If
                        If .Items(fila).SubItems(10).Text <> "" Then
                            registro("tiporet") = .Items(fila).SubItems(10).Text
                        End If
                        If .Items(fila).SubItems(11).Text <> "" Then
                            registro("cuotaret") = .Items(fila).SubItems(11).Text
                        End If
                        If .Items(fila).SubItems(12).Text <> "" Then
                            registro("total") = .Items(fila).SubItems(12).Text
                        End If

                        tbResumen.Rows.Add(registro)
                        frmProgreso.progreso(fila)
                    Next
                End With
                ' Progress is closed only after the PDF routine returns.
                ImprimirFacturasEmitidasPdf(tbResumen, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text, txtTotalBases.Text, txtTotalIvas.Text, txtTotalRecargos.Text, txtTotalretenciones.Text, txtTotalTotales.Text, rutaArchivo)
                frmProgreso.Close()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Excel path: builds the same table, but the name column is called 'cliente' and the retention
    ''' amount column 'coutaret'. The export routine also receives the activity text and the
    ''' progress form.
    ''' </summary>
    Private Sub btnExportarExcel_Click(sender As Object, e As EventArgs) Handles btnExportarExcel.Click
        frmProgreso.Show()

        ' The maximum is twice the print and PDF figure, and frmProgreso is handed to the export
        ' call; the row-copy loop itself advances the bar only to count-1.
        frmProgreso.pbProceso.Maximum = (lvListado.Items.Count + 1) * 2

        Dim tbResumen As DataTable = New DataTable("registros")

        Dim Columna1 As DataColumn = New DataColumn("numero")
        Columna1.DataType = Type.GetType("System.String")
        tbResumen.Columns.Add(Columna1)

        Dim Columna2 As DataColumn = New DataColumn("fecha")
        Columna2.DataType = Type.GetType("System.String")
        tbResumen.Columns.Add(Columna2)

        Dim Columna3 As DataColumn = New DataColumn("concepto")
        Columna3.DataType = Type.GetType("System.String")
        tbResumen.Columns.Add(Columna3)

        Dim Columna8 As DataColumn = New DataColumn("cliente")
        Columna8.DataType = Type.GetType("System.String")
        tbResumen.Columns.Add(Columna8)

        Dim Columna7 As DataColumn = New DataColumn("cif")
        Columna7.DataType = Type.GetType("System.String")
        tbResumen.Columns.Add(Columna7)

        Dim Columna4 As DataColumn = New DataColumn("base")
        Columna4.DataType = Type.GetType("System.Decimal")
        tbResumen.Columns.Add(Columna4)

        Dim Columna5 As DataColumn = New DataColumn("tipoiva")
        Columna5.DataType = Type.GetType("System.Decimal")
        tbResumen.Columns.Add(Columna5)

        Dim Columna6 As DataColumn = New DataColumn("cuotaiva")
        Columna6.DataType = Type.GetType("System.Decimal")
        tbResumen.Columns.Add(Columna6)

        Dim Columna9 As DataColumn = New DataColumn("tipore")
        Columna9.DataType = Type.GetType("System.Decimal")
        tbResumen.Columns.Add(Columna9)

        Dim Columna10 As DataColumn = New DataColumn("cuotare")
        Columna10.DataType = Type.GetType("System.Decimal")
        tbResumen.Columns.Add(Columna10)

        Dim Columna11 As DataColumn = New DataColumn("tiporet")
        Columna11.DataType = Type.GetType("System.Decimal")
        tbResumen.Columns.Add(Columna11)

        ' This column name differs from 'cuotaret' used by print and PDF; the row write below uses
        ' the same spelling, and any mismatch between the two would throw when the row is filled.
        Dim Columna12 As DataColumn = New DataColumn("coutaret")
        Columna12.DataType = Type.GetType("System.Decimal")
        tbResumen.Columns.Add(Columna12)

        Dim Columna13 As DataColumn = New DataColumn("total")
        Columna13.DataType = Type.GetType("System.Decimal")
        tbResumen.Columns.Add(Columna13)

        Dim registro As DataRow = tbResumen.NewRow

        With lvListado
            For fila = 0 To .Items.Count - 1 Step 1

                registro = tbResumen.NewRow
                registro("numero") = .Items(fila).SubItems(2).Text
                registro("fecha") = .Items(fila).SubItems(1).Text
                registro("concepto") = .Items(fila).SubItems(3).Text
                ' The name is stored under 'cliente' here instead of 'sujeto'.
                registro("cliente") = .Items(fila).SubItems(15).Text
                registro("cif") = .Items(fila).SubItems(14).Text

                If .Items(fila).SubItems(5).Text <> "" Then
                    registro("base") = .Items(fila).SubItems(5).Text
                End If
                If .Items(fila).SubItems(6).Text <> "" Then
                    registro("tipoiva") = .Items(fila).SubItems(6).Text
                End If
                If .Items(fila).SubItems(7).Text <> "" Then
                    registro("cuotaiva") = .Items(fila).SubItems(7).Text
                End If
                If .Items(fila).SubItems(8).Text <> "" Then
                    registro("tipore") = .Items(fila).SubItems(8).Text
                End If
                If .Items(fila).SubItems(9).Text <> "" Then
                    registro("cuotare") = .Items(fila).SubItems(9).Text
                End If
                If .Items(fila).SubItems(10).Text <> "" Then
                    registro("tiporet") = .Items(fila).SubItems(10).Text
                End If
                If .Items(fila).SubItems(11).Text <> "" Then
                    registro("coutaret") = .Items(fila).SubItems(11).Text
                End If
                If .Items(fila).SubItems(12).Text <> "" Then
                    registro("total") = .Items(fila).SubItems(12).Text
                End If

                tbResumen.Rows.Add(registro)
                frmProgreso.progreso(fila)
            Next
        End With
        ' Unlike print and PDF, this call also passes the selected activity's display text.
        ExportarFacturasEmitidasExcel(tbResumen, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text, txtActividad.Text, txtTotalBases.Text, txtTotalIvas.Text, txtTotalRecargos.Text, txtTotalretenciones.Text, txtTotalTotales.Text, frmProgreso)
        frmProgreso.Close()
    End Sub
    ''' <summary>
    ''' Rebuilds the list from the database. It builds the date range and filters, runs one of three
    ''' near-identical queries chosen by the search option, writes sixteen subitems per row and then
    ''' fills the totals boxes.
    ''' </summary>
    Public Sub cargarListado()

        Dim filtroActividad As String
        ' The dd/mm text from the box plus the '/year' label gives the full date. formatoFechaDb
        ' converts it for the query, and literalSql escapes it because it is placed inside single
        ' quotes.
        Dim desdeFecha As String = literalSql(formatoFechaDb(txtDesdeFecha.Text & lbDesdeEjercicio.Text))
        Dim hastaFecha As String = literalSql(formatoFechaDb(txtHastaFecha.Text & lbHastaEjercicio.Text))

        Dim cadena As String
        ' A selected id of 0 means no activity filter; any other id adds an equality condition on
        ' cont_asientos.idactividad.
        If txtActividad.SelectedValue = 0 Then
            filtroActividad = ""
        Else
            filtroActividad = " AND cont_asientos.idactividad='" & txtActividad.SelectedValue & "'"
        End If

        ' The search text is escaped once here and reused in whichever LIKE pattern is built
        ' below; an empty box yields '%%' or '%', which match every non-null value.
        Dim textoBuscar As String = literalSql(txtBuscar.Text)

        ' Document search matches the text anywhere. Each query keeps only entries in the range
        ' whose origen is 'Fact. Expedida' and whose lines have basecalculo true; entries without
        ' a document are kept by the IS NULL branch. Sorting by date, then document, then
        ' descending rate keeps one invoice's lines together, highest rate first.
        If opNumero.Checked = True Then
            cadena = "%" & textoBuscar & "%"
            filtrado = consultar("SELECT cont_asientos.id, cont_asientos.fecha, cont_asientos.documento, ing_clientes.cif, CONCAT(ing_clientes.nombre,' ', ing_clientes.apellido1,' ', ing_clientes.apellido2) sujeto, cont_apuntes.importe, cont_apuntes.iva, cont_apuntes.re, cont_apuntes.ret, cont_apuntes.modelos, cont_subcuentas.concepto FROM cont_asientos LEFT JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento LEFT JOIN ing_clientes ON cont_asientos.idsujeto=ing_clientes.id JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '" & desdeFecha & "' AND '" & hastaFecha & "' And cont_asientos.origen='Fact. Expedida' " & filtroActividad & " AND cont_apuntes.basecalculo=true And (cont_asientos.documento LIKE '" & cadena & "' OR cont_asientos.documento IS NULL) ORDER BY cont_asientos.fecha ASC, cont_asientos.documento ASC, cont_apuntes.iva DESC", bdEmpresaServer)
        End If

        ' CIF search is a prefix match; entries with no CIF, including those whose left join found
        ' no client, still appear.
        If opCif.Checked = True Then
            cadena = textoBuscar & "%"
            filtrado = consultar("SELECT cont_asientos.id, cont_asientos.fecha, cont_asientos.documento, ing_clientes.cif, CONCAT(ing_clientes.nombre,' ', ing_clientes.apellido1,' ', ing_clientes.apellido2) sujeto, cont_apuntes.importe, cont_apuntes.iva, cont_apuntes.re, cont_apuntes.ret, cont_apuntes.modelos, cont_subcuentas.concepto FROM cont_asientos LEFT JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento LEFT JOIN ing_clientes ON cont_asientos.idsujeto=ing_clientes.id JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '" & desdeFecha & "' AND '" & hastaFecha & "' And cont_asientos.origen='Fact. Expedida' " & filtroActividad & " AND cont_apuntes.basecalculo=true And (ing_clientes.cif LIKE '" & cadena & "' OR ing_clientes.cif IS NULL) ORDER BY cont_asientos.fecha ASC, cont_asientos.documento ASC, cont_apuntes.iva DESC", bdEmpresaServer)
        End If

        ' Name search compares the concatenated name and two surnames, by prefix for 'orden
        ' alfabetico' and anywhere in the text for 'contenido'.
        If opNombre.Checked = True Then
            If txtTipoBusqueda.Text = "orden alfabetico" Then
                cadena = textoBuscar & "%"
            End If
            If txtTipoBusqueda.Text = "contenido" Then
                cadena = "%" & textoBuscar & "%"
            End If
            filtrado = consultar("SELECT cont_asientos.id, cont_asientos.fecha, cont_asientos.documento, ing_clientes.cif, CONCAT(ing_clientes.nombre,' ', ing_clientes.apellido1,' ', ing_clientes.apellido2) sujeto, cont_apuntes.importe, cont_apuntes.iva, cont_apuntes.re, cont_apuntes.ret, cont_apuntes.modelos, cont_subcuentas.concepto FROM cont_asientos LEFT JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento LEFT JOIN ing_clientes ON cont_asientos.idsujeto=ing_clientes.id JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '" & desdeFecha & "' AND '" & hastaFecha & "' And cont_asientos.origen='Fact. Expedida' " & filtroActividad & " AND cont_apuntes.basecalculo=true And (CONCAT(ing_clientes.nombre,' ', ing_clientes.apellido1,' ', ing_clientes.apellido2) LIKE '" & cadena & "' OR CONCAT(ing_clientes.nombre,' ', ing_clientes.apellido1,' ', ing_clientes.apellido2) IS NULL) ORDER BY cont_asientos.fecha ASC, cont_asientos.documento ASC, cont_apuntes.iva DESC", bdEmpresaServer)
        End If

        ' Clearing first keeps Items(i) aligned with row i in the loop below.
        lvListado.Items.Clear() 'grilla

        Dim totalImporte As Double
        Dim totalIva As Double
        Dim totalRe As Double
        Dim totalRet As Double

        Dim filaImporte, filaIva, filaRe, filaRet As Double

        If filtrado.Rows.Count > 0 Then

            ' Subitems are added in a fixed order that the export handlers read by position: 0 id,
            ' 1 date, 2 document, 3 concept, 4 CIF and name, 5 base, 6 IVA rate, 7 IVA amount, 8
            ' RE rate, 9 RE amount, 10 retention rate, 11 retention amount, 12 total, 13 modelos,
            ' 14 CIF, 15 name.
            For i = 0 To filtrado.Rows.Count - 1 Step 1
                lvListado.Items.Add(filtrado.Rows(i).Item("id"))
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("fecha"))
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("documento").ToString())
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("concepto"))
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("cif") & "  " & filtrado.Rows(i).Item("sujeto"))

                ' The stored importe is negated for display; filaRe holds the IVA amount and
                ' filaRet the RE rate. For example, importe -100, iva 21, re 5.2 and ret 15 give
                ' base 100, IVA 21, RE amount 5.2, retention -15, and a total of 100 + 21 + 5.2 -
                ' 15 = 111.2.
                filaImporte = -filtrado.Rows(i).Item("importe")
                filaIva = filtrado.Rows(i).Item("iva")
                filaRe = filaImporte * (filaIva / 100)
                filaRet = filtrado.Rows(i).Item("re")
                Dim filaImporteRe As Double = filaImporte * (filaRet / 100)
                Dim filaRet2 As Double = filtrado.Rows(i).Item("ret")
                ' The retention amount is kept negative, so adding it into the total subtracts it.
                Dim filaRet2Importe As Double = -(filaImporte * (filaRet2 / 100))
                Dim filaTotal As Double = filaImporte + filaRe + filaImporteRe + filaRet2Importe

                ' A zero figure is shown as an empty cell, which the export handlers turn into
                ' DBNull.
                If filaImporte <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(filaImporte))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If

                If filaIva <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(filaIva))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If

                If filaRe <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(filaRe))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If

                If filaRet <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(filaRet))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If

                If filaImporteRe <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(filaImporteRe))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If

                If filaRet2 <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(filaRet2))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If

                If filaRet2Importe <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(filaRet2Importe))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If

                If filaTotal <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(filaTotal))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If

                ' modelos, CIF and name can be NULL through the left joins; DBNull is written as
                ' empty text so every row keeps all sixteen positions.
                If Not IsDBNull(filtrado.Rows(i).Item("modelos")) Then
                    lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("modelos"))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
                If Not IsDBNull(filtrado.Rows(i).Item("cif")) Then
                    lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("cif"))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
                If Not IsDBNull(filtrado.Rows(i).Item("sujeto")) Then
                    lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("sujeto"))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If

                ' The running totals add the same signed amounts as the rows, so the grand total
                ' equals the sum of the row totals.
                totalImporte += filaImporte
                totalIva += filaRe
                totalRe += filaImporteRe
                totalRet += filaRet2Importe

            Next
            txtTotalBases.Text = FormatNumber(totalImporte)
            txtTotalIvas.Text = FormatNumber(totalIva)
            txtTotalRecargos.Text = FormatNumber(totalRe)
            txtTotalretenciones.Text = FormatNumber(totalRet)
            txtTotalTotales.Text = FormatNumber(totalImporte + totalIva + totalRe + totalRet)

            ' Scrolls so the last row, the latest in date order, is visible.
            lvListado.Items.Item(lvListado.Items.Count - 1).EnsureVisible()

        Else
            ' With no rows every total is still zero, so the boxes show formatted zeros instead of
            ' keeping the previous figures.
            txtTotalBases.Text = FormatNumber(totalImporte)
            txtTotalIvas.Text = FormatNumber(totalIva)
            txtTotalRecargos.Text = FormatNumber(totalRe)
            txtTotalretenciones.Text = FormatNumber(totalRet)
            txtTotalTotales.Text = FormatNumber(totalImporte + totalIva + totalRe + totalRet)
        End If
    End Sub

    ''' <summary>
    ''' Prepares text to sit inside a single-quoted SQL literal. Backslashes are doubled first and
    ''' quotes afterwards, so the added quotes are not touched again; Nothing becomes an empty
    ''' string. For example, a'b becomes a''b.
    ''' </summary>
    Private Shared Function literalSql(valor As String) As String
        If valor Is Nothing Then
            Return ""
        End If
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Copies the clicked row's id into lbid; when nothing is selected, SelectedItems(0) throws and
    ''' the empty Catch leaves lbid unchanged.
    ''' </summary>
    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        Try
            lbid.Text = lvListado.SelectedItems(0).Text
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Switching the search mode reloads at once and returns focus to the search box.
    ''' </summary>
    Private Sub opNumero_Click(sender As Object, e As EventArgs) Handles opNumero.Click
        cargarListado()
        txtBuscar.Focus()
    End Sub

    ''' <summary>
    ''' Each keystroke resets the tick counter, which is kept as text in lbTiempoBusqueda, and
    ''' starts the timer, so the query runs only after three ticks without typing.
    ''' </summary>
    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        lbTiempoBusqueda.Text = 0
        tmBusqueda.Start()
    End Sub

    Private Sub opCif_Click(sender As Object, e As EventArgs) Handles opCif.Click
        cargarListado()
        txtBuscar.Focus()
    End Sub

    Private Sub txtTipoBusqueda_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoBusqueda.SelectedIndexChanged

        ' The Focused guard skips reloads raised when the selection is set in code.
        If txtTipoBusqueda.Focused Then
            cargarListado()
            txtBuscar.Focus()
        End If
    End Sub
    Private Sub txtDesdeFecha_LostFocus(sender As Object, e As EventArgs) Handles txtDesdeFecha.LostFocus
        ' formatoDDMM receives the typed text and the year with its slash removed; the reload runs
        ' on every focus loss, whether or not the text was edited.
        txtDesdeFecha.Text = formatoDDMM(txtDesdeFecha.Text, lbDesdeEjercicio.Text.Replace("/", ""))
        cargarListado()
    End Sub

    Private Sub txtHastaFecha_LostFocus(sender As Object, e As EventArgs) Handles txtHastaFecha.LostFocus
        txtHastaFecha.Text = formatoDDMM(txtHastaFecha.Text, lbHastaEjercicio.Text.Replace("/", ""))
        cargarListado()
    End Sub
    Private Sub txtMes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtMes.SelectedIndexChanged
        ' FECHASDEMES receives the month combo, both date boxes and the year; only a user choice
        ' both sets the range and reloads.
        If txtMes.Focused Then
            FECHASDEMES(txtMes, txtDesdeFecha, txtHastaFecha, udEjercicio.Value)
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' Sets the range the same way as a month change but does not reload; cargarListado must run
    ''' afterwards for the list to follow.
    ''' </summary>
    Friend Sub seleccionarMes()
        FECHASDEMES(txtMes, txtDesdeFecha, txtHastaFecha, udEjercicio.Value)
    End Sub
    ''' <summary>
    ''' Disposing on close releases the form's controls and loaded tables, so this instance cannot
    ''' be shown again.
    ''' </summary>
    Private Sub frmListadoFacturas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
    Private Sub lbTiempoBusqueda_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusqueda.TextChanged
        ' The label text is compared with 3 by implicit conversion; the timer stops before the
        ' reload, so one pause in typing gives exactly one query.
        If lbTiempoBusqueda.Text = 3 Then
            tmBusqueda.Stop()
            cargarListado()
        End If
    End Sub
    ''' <summary>
    ''' Nothing is initialised on load; the activity list and the month range are set only by
    ''' cargarActividades and seleccionarMes.
    ''' </summary>
    Private Sub frmSoporteIngresosFacturas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        ' Adds one to the label's numeric text; the label's TextChanged handler then acts on the
        ' new value.
        lbTiempoBusqueda.Text = lbTiempoBusqueda.Text + 1
    End Sub
End Class
