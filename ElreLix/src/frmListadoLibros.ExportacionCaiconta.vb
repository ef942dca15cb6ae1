' Turns the invoice book shown inside PnLibro into a DataTable and passes it to an Excel export
' routine, in one of two layouts depending on which method is called. Each method branches on the
' Name of the control it receives. It then reads rows and totals from PnLibro.Controls(0), cast to
' the matching issued- or received-invoices form, so that form must be the one hosted there. In
' each matched branch, frmProgreso is shown and its bar sized, the columns are defined, and every
' list view row is copied by fixed subitem position. The exporter then gets the date range,
' activity, totals text and frmProgreso, and frmProgreso is closed afterwards.
Partial Public Class frmListadoLibros
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the Caiconta layout, which adds account columns (cuentaBi plus the client or supplier
    ''' account) to the common invoice fields. Only formulario.Name is used. A name other than the
    ''' two cases falls through the Select Case, so nothing is shown or exported.
    ''' </summary>
    Private Sub exportarExcelCaiconta(formulario As Control)
        Dim nombreFormulario As String = formulario.Name.ToString
        Select Case nombreFormulario
            Case "frmLibroFacturasEmitidas"
                ' This implicit narrowing from Control needs Option Strict Off. If the first
                ' control in PnLibro is not a frmLibroFacturasEmitidas, it fails at run time with
                ' InvalidCastException, before frmProgreso is shown.
                Dim f As frmLibroFacturasEmitidas = PnLibro.Controls(0)
                frmProgreso.Show()
                ' The bar is sized at (rows+1)*2, but the loop below only reports indexes 0 to
                ' rows-1; the same frmProgreso is then handed to the exporter. For 10 rows,
                ' Maximum is (10+1)*2 = 22 and this loop reports up to 9. An empty list still
                ' gives Maximum 2.
                frmProgreso.pbProceso.Maximum = (f.lvListado.Items.Count + 1) * 2
                ' The column names are the keys the loop writes by. Text columns hold list view
                ' text as is. The amount and rate columns are typed Decimal, so each assignment of
                ' subitem text is converted to Decimal by the DataRow.
                Dim dtRegistros As New DataTable("registros")
                Dim dcRegistroidRegistro As New DataColumn("id")
                dcRegistroidRegistro.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroidRegistro)
                Dim dcRegistroNumero As New DataColumn("numero")
                dcRegistroNumero.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroNumero)
                Dim dcRegistroFecha As New DataColumn("fecha")
                dcRegistroFecha.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroFecha)
                Dim dcRegistroConcepto As New DataColumn("concepto")
                dcRegistroConcepto.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroConcepto)
                Dim dcRegistroCliente As New DataColumn("cliente")
                dcRegistroCliente.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroCliente)
                Dim dcRegistroCif As New DataColumn("cif")
                dcRegistroCif.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroCif)
                Dim dcRegistroBase As New DataColumn("base")
                dcRegistroBase.DataType = System.Type.GetType("System.Decimal")
                dtRegistros.Columns.Add(dcRegistroBase)
                Dim dcRegistroTipoiva As New DataColumn("tipoiva")
                dcRegistroTipoiva.DataType = System.Type.GetType("System.Decimal")
                dtRegistros.Columns.Add(dcRegistroTipoiva)
                Dim dcRegistroCuotaIva As New DataColumn("cuotaiva")
                dcRegistroCuotaIva.DataType = System.Type.GetType("System.Decimal")
                dtRegistros.Columns.Add(dcRegistroCuotaIva)
                Dim dcRegistroTipore As New DataColumn("tipore")
                dcRegistroTipore.DataType = System.Type.GetType("System.Decimal")
                dtRegistros.Columns.Add(dcRegistroTipore)
                Dim dcRegistroCuotaRe As New DataColumn("cuotare")
                dcRegistroCuotaRe.DataType = System.Type.GetType("System.Decimal")
                dtRegistros.Columns.Add(dcRegistroCuotaRe)
                Dim dcRegistroTiporet As New DataColumn("tiporet")
                dcRegistroTiporet.DataType = System.Type.GetType("System.Decimal")
                dtRegistros.Columns.Add(dcRegistroTiporet)
                ' The column is named "coutaret" and the loop writes to that exact spelling.
                ' Renaming it means changing the matching drRegistros("coutaret") assignment in
                ' this branch too.
                Dim dcRegistroCuotaRet As New DataColumn("coutaret")
                dcRegistroCuotaRet.DataType = System.Type.GetType("System.Decimal")
                dtRegistros.Columns.Add(dcRegistroCuotaRet)
                Dim dcRegistroTotal As New DataColumn("total")
                dcRegistroTotal.DataType = System.Type.GetType("System.Decimal")
                dtRegistros.Columns.Add(dcRegistroTotal)
                Dim dcRegistroTipo As New DataColumn("tipo")
                dcRegistroTipo.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroTipo)
                Dim dcRegistroCp As New DataColumn("cp")
                dcRegistroCp.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroCp)
                Dim dcRegistroCuentaBi As New DataColumn("cuentaBi")
                dcRegistroCuentaBi.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroCuentaBi)
                Dim dcRegistroCuentaCliente As New DataColumn("cuentaCliente")
                dcRegistroCuentaCliente.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroCuentaCliente)
                Dim drRegistros As DataRow = dtRegistros.NewRow
                With f.lvListado
                    ' Copies each ListView item, in display order, into a new DataRow. Positions
                    ' are fixed: 1 fecha, 2 numero, 3 concepto, 5 to 12 the Decimal columns, 14
                    ' cif, 15 cliente, 18 tipo, 19 cp, 29 cuentaBi and 26 cuentaCliente. An item
                    ' with fewer than 30 subitems therefore throws ArgumentOutOfRangeException. An
                    ' empty list skips the loop and exports an empty table.
                    For index As Integer = 0 To .Items.Count - 1
                        drRegistros = dtRegistros.NewRow
                        drRegistros("id") = .Items(index).Text
                        drRegistros("numero") = .Items(index).SubItems(2).Text
                        drRegistros("fecha") = .Items(index).SubItems(1).Text
                        drRegistros("concepto") = .Items(index).SubItems(3).Text
                        drRegistros("cliente") = .Items(index).SubItems(15).Text
                        drRegistros("cif") = .Items(index).SubItems(14).Text
                        ' These Decimal columns have no DefaultValue in this branch, so empty
                        ' cells are written as 0 explicitly to avoid DBNull. Non-empty text that
                        ' cannot convert to Decimal makes the assignment throw, which leaves the
                        ' method with frmProgreso still open.
                        If .Items(index).SubItems(5).Text <> "" Then
                            drRegistros("base") = .Items(index).SubItems(5).Text
                        Else
                            drRegistros("base") = 0
                        End If
                        If .Items(index).SubItems(6).Text <> "" Then
                            drRegistros("tipoiva") = .Items(index).SubItems(6).Text
                        Else
                            drRegistros("tipoiva") = 0
                        End If
                        If .Items(index).SubItems(7).Text <> "" Then
                            drRegistros("cuotaiva") = .Items(index).SubItems(7).Text
                        Else
                            drRegistros("cuotaiva") = 0
                        End If
                        If .Items(index).SubItems(8).Text <> "" Then
                            drRegistros("tipore") = .Items(index).SubItems(8).Text
                        Else
                            drRegistros("tipore") = 0
                        End If
                        If .Items(index).SubItems(9).Text <> "" Then
                            drRegistros("cuotare") = .Items(index).SubItems(9).Text
                        Else
                            drRegistros("cuotare") = 0
                        End If
                        If .Items(index).SubItems(10).Text <> "" Then
                            drRegistros("tiporet") = .Items(index).SubItems(10).Text
                        Else
                            drRegistros("tiporet") = 0
                        End If
                        If .Items(index).SubItems(11).Text <> "" Then
                            drRegistros("coutaret") = .Items(index).SubItems(11).Text
                        Else
                            drRegistros("coutaret") = 0
                        End If

                        ' total is copied from the list rather than recomputed from base and
                        ' quotas, so it carries whatever the book form displays.
                        If .Items(index).SubItems(12).Text <> "" Then
                            drRegistros("total") = .Items(index).SubItems(12).Text
                        Else
                            drRegistros("total") = 0
                        End If
                        ' tipo and cp are written unconditionally, so an empty cell is stored as
                        ' an empty string, not DBNull.
                        drRegistros("tipo") = .Items(index).SubItems(18).Text
                        drRegistros("cp") = .Items(index).SubItems(19).Text
                        ' The account columns come from subitems 29 and 26 here, while the
                        ' received-invoices branch reads 28 and 24. The two list layouts therefore
                        ' differ beyond position 19.
                        drRegistros("cuentaBi") = .Items(index).SubItems(29).Text
                        drRegistros("cuentaCliente") = .Items(index).SubItems(26).Text
                        ' Rows are added in list order, so the table keeps the on-screen order of
                        ' the book.
                        dtRegistros.Rows.Add(drRegistros)
                        ' Passes the zero-based index. With n rows, the last call reports n-1
                        ' against a Maximum of (n+1)*2.
                        frmProgreso.progreso(index)
                    Next

                End With
                ' Each date bound is the date box text directly concatenated with its exercise
                ' label, with no separator. Activity comes from this form's txtActividad. The five
                ' totals are the child form's display text, not sums taken from dtRegistros.
                ' frmProgreso is still open during the call.
                ExportarFacturasEmitidasExcelCaiconta(dtRegistros, f.txtDesdeFecha.Text & f.lbDesdeEjercicio.Text, f.txtHastaFecha.Text & f.lbHastaEjercicio.Text,
                            txtActividad.Text, f.txtTotalBases.Text, f.txtTotalIvas.Text, f.txtTotalRecargos.Text, f.txtTotalretenciones.Text, f.txtTotalTotales.Text, frmProgreso)
                ' Reached only after the export call returns. There is no Try/Finally, so an
                ' exception in the loop or the export skips this Close.
                frmProgreso.Close()
            Case "frmLibroFacturasRecibidas"
                ' Same cast rule as the issued branch: PnLibro.Controls(0) must be a
                ' frmLibroFacturasRecibidas, or the implicit cast throws.
                Dim f As frmLibroFacturasRecibidas = PnLibro.Controls(0)
                frmProgreso.Show()
                ' Same (rows+1)*2 sizing as the issued branch; the loop reports indexes 0 to
                ' rows-1.
                frmProgreso.pbProceso.Maximum = (f.lvListado.Items.Count + 1) * 2
                Dim dtRegistros As New DataTable("registros")
                Dim dcRegistroidRegistro As New DataColumn("id")
                dcRegistroidRegistro.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroidRegistro)
                Dim dcRegistroNumero As New DataColumn("numero")
                dcRegistroNumero.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroNumero)
                Dim dcRegistroFecha As New DataColumn("fecha")
                dcRegistroFecha.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroFecha)
                Dim dcRegistroConcepto As New DataColumn("concepto")
                dcRegistroConcepto.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroConcepto)
                ' This table names the party column proveedor and adds codigo and cuentaProveedor.
                ' The remaining columns mirror the issued-invoices table.
                Dim dcRegistroProveedor As New DataColumn("proveedor")
                dcRegistroProveedor.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroProveedor)
                Dim dcRegistroCif As New DataColumn("cif")
                dcRegistroCif.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroCif)
                ' base has no DefaultValue, unlike the Decimal columns after it. An empty base
                ' cell therefore leaves DBNull in that row, while the other amounts read 0.
                Dim dcRegistroBase As New DataColumn("base")
                dcRegistroBase.DataType = System.Type.GetType("System.Decimal")
                dtRegistros.Columns.Add(dcRegistroBase)
                Dim dcRegistroTipoiva As New DataColumn("tipoiva")
                dcRegistroTipoiva.DataType = System.Type.GetType("System.Decimal")
                ' DefaultValue 0D is filled in when NewRow creates the row. That is why the loop
                ' below can skip empty cells instead of writing 0 as the issued branch does.
                dcRegistroTipoiva.DefaultValue = 0D
                dtRegistros.Columns.Add(dcRegistroTipoiva)
                Dim dcRegistroCuotaIva As New DataColumn("cuotaiva")
                dcRegistroCuotaIva.DataType = System.Type.GetType("System.Decimal")
                dcRegistroCuotaIva.DefaultValue = 0D
                dtRegistros.Columns.Add(dcRegistroCuotaIva)
                Dim dcRegistroTipore As New DataColumn("tipore")
                dcRegistroTipore.DataType = System.Type.GetType("System.Decimal")
                dcRegistroTipore.DefaultValue = 0D
                dtRegistros.Columns.Add(dcRegistroTipore)
                Dim dcRegistroCuotaRe As New DataColumn("cuotare")
                dcRegistroCuotaRe.DataType = System.Type.GetType("System.Decimal")
                dcRegistroCuotaRe.DefaultValue = 0D
                dtRegistros.Columns.Add(dcRegistroCuotaRe)
                Dim dcRegistroTiporet As New DataColumn("tiporet")
                dcRegistroTiporet.DataType = System.Type.GetType("System.Decimal")
                dcRegistroTiporet.DefaultValue = 0D
                dtRegistros.Columns.Add(dcRegistroTiporet)
                Dim dcRegistroCuotaRet As New DataColumn("coutaret")
                dcRegistroCuotaRet.DataType = System.Type.GetType("System.Decimal")
                dcRegistroCuotaRet.DefaultValue = 0D
                dtRegistros.Columns.Add(dcRegistroCuotaRet)
                Dim dcRegistroTotal As New DataColumn("total")
                dcRegistroTotal.DataType = System.Type.GetType("System.Decimal")
                dcRegistroTotal.DefaultValue = 0D
                dtRegistros.Columns.Add(dcRegistroTotal)
                Dim dcRegistroTipo As New DataColumn("tipo")
                dcRegistroTipo.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroTipo)
                Dim dcRegistroCodigo As New DataColumn("codigo")
                dcRegistroCodigo.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroCodigo)
                Dim dcRegistroCp As New DataColumn("cp")
                dcRegistroCp.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroCp)
                Dim dcRegistroCuentaBi As New DataColumn("cuentaBi")
                dcRegistroCuentaBi.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroCuentaBi)
                Dim dcRegistroCuentaProveedor As New DataColumn("cuentaProveedor")
                dcRegistroCuentaProveedor.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroCuentaProveedor)
                Dim drRegistros As DataRow = dtRegistros.NewRow
                With f.lvListado
                    ' Positions match the issued branch up to 19, but the accounts come from 28
                    ' (cuentaBi) and 24 (cuentaProveedor). Items need at least 29 subitems, or
                    ' SubItems(28) throws.
                    For index As Integer = 0 To .Items.Count - 1
                        drRegistros = dtRegistros.NewRow
                        drRegistros("id") = .Items(index).Text
                        drRegistros("numero") = .Items(index).SubItems(2).Text
                        drRegistros("fecha") = .Items(index).SubItems(1).Text
                        drRegistros("concepto") = .Items(index).SubItems(3).Text
                        drRegistros("proveedor") = .Items(index).SubItems(15).Text
                        drRegistros("cif") = .Items(index).SubItems(14).Text
                        ' Only non-empty cells are written. An empty one keeps the column default:
                        ' 0 for the Decimal columns below, DBNull for base.
                        If .Items(index).SubItems(5).Text <> "" Then
                            drRegistros("base") = .Items(index).SubItems(5).Text
                        End If
                        If .Items(index).SubItems(6).Text <> "" Then
                            drRegistros("tipoiva") = .Items(index).SubItems(6).Text
                        End If
                        If .Items(index).SubItems(7).Text <> "" Then
                            drRegistros("cuotaiva") = .Items(index).SubItems(7).Text
                        End If
                        If .Items(index).SubItems(8).Text <> "" Then
                            drRegistros("tipore") = .Items(index).SubItems(8).Text
                        End If
                        If .Items(index).SubItems(9).Text <> "" Then
                            drRegistros("cuotare") = .Items(index).SubItems(9).Text
                        End If
                        If .Items(index).SubItems(10).Text <> "" Then
                            drRegistros("tiporet") = .Items(index).SubItems(10).Text
                        End If
                        If .Items(index).SubItems(11).Text <> "" Then
                            drRegistros("coutaret") = .Items(index).SubItems(11).Text
                        End If
                        If .Items(index).SubItems(12).Text <> "" Then
                            drRegistros("total") = .Items(index).SubItems(12).Text
                        End If
                        ' Subitem 18 feeds both tipo and codigo. tipo always gets the text, but
                        ' codigo only gets it when non-empty, so an empty cell gives tipo an empty
                        ' string and codigo DBNull.
                        drRegistros("tipo") = .Items(index).SubItems(18).Text
                        If .Items(index).SubItems(18).Text <> "" Then
                            drRegistros("codigo") = .Items(index).SubItems(18).Text
                        End If
                        ' cp stays DBNull for an empty cell, whereas the issued branch stores an
                        ' empty string.
                        If .Items(index).SubItems(19).Text <> "" Then
                            drRegistros("cp") = .Items(index).SubItems(19).Text
                        End If
                        ' The account columns are written unconditionally, so empty cells become
                        ' empty strings here.
                        drRegistros("cuentaBi") = .Items(index).SubItems(28).Text
                        drRegistros("cuentaProveedor") = .Items(index).SubItems(24).Text
                        dtRegistros.Rows.Add(drRegistros)
                        frmProgreso.progreso(index)
                    Next
                End With
                ' Same argument pattern as the issued export: concatenated date bounds, this
                ' form's activity, and the child form's total boxes as text.
                ExportarFacturasRecibidasExcelCaiconta(dtRegistros, f.txtDesdeFecha.Text & f.lbDesdeEjercicio.Text, f.txtHastaFecha.Text & f.lbHastaEjercicio.Text,
                            txtActividad.Text, f.txtTotalBases.Text, f.txtTotalIvas.Text, f.txtTotalRecargos.Text, f.txtTotalretenciones.Text, f.txtTotalTotales.Text, frmProgreso)
                ' As in the issued branch, an exception earlier in this case leaves frmProgreso
                ' open.
                frmProgreso.Close()
        End Select
    End Sub
    ''' <summary>
    ''' Builds the Cai layout with the same dispatch, progress sizing and export-call pattern as
    ''' exportarExcelCaiconta, but with no account columns. Its issued table also has no concepto.
    ''' An unmatched name does nothing.
    ''' </summary>
    Private Sub exportarExcelCai(formulario As Control)
        Dim nombreFormulario As String = formulario.Name.ToString
        Select Case nombreFormulario
            Case "frmLibroFacturasEmitidas"
                ' The implicit cast requires the hosted control to be a frmLibroFacturasEmitidas,
                ' or it throws InvalidCastException.
                Dim f As frmLibroFacturasEmitidas = PnLibro.Controls(0)
                frmProgreso.Show()
                ' With 10 rows, Maximum is 22 and the loop reports 0 to 9, the same as the
                ' Caiconta branches.
                frmProgreso.pbProceso.Maximum = (f.lvListado.Items.Count + 1) * 2
                Dim dtRegistros As New DataTable("registros")
                Dim dcRegistroidRegistro As New DataColumn("id")
                dcRegistroidRegistro.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroidRegistro)
                Dim dcRegistroNumero As New DataColumn("numero")
                dcRegistroNumero.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroNumero)
                Dim dcRegistroFecha As New DataColumn("fecha")
                dcRegistroFecha.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroFecha)
                ' This table has no concepto column, so subitem 3 is not exported for issued
                ' invoices in this layout.
                Dim dcRegistroCliente As New DataColumn("cliente")
                dcRegistroCliente.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroCliente)
                Dim dcRegistroCif As New DataColumn("cif")
                dcRegistroCif.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroCif)
                Dim dcRegistroBase As New DataColumn("base")
                dcRegistroBase.DataType = System.Type.GetType("System.Decimal")
                dtRegistros.Columns.Add(dcRegistroBase)
                Dim dcRegistroTipoiva As New DataColumn("tipoiva")
                dcRegistroTipoiva.DataType = System.Type.GetType("System.Decimal")
                dtRegistros.Columns.Add(dcRegistroTipoiva)
                Dim dcRegistroCuotaIva As New DataColumn("cuotaiva")
                dcRegistroCuotaIva.DataType = System.Type.GetType("System.Decimal")
                dtRegistros.Columns.Add(dcRegistroCuotaIva)
                Dim dcRegistroTipore As New DataColumn("tipore")
                dcRegistroTipore.DataType = System.Type.GetType("System.Decimal")
                dtRegistros.Columns.Add(dcRegistroTipore)
                Dim dcRegistroCuotaRe As New DataColumn("cuotare")
                dcRegistroCuotaRe.DataType = System.Type.GetType("System.Decimal")
                dtRegistros.Columns.Add(dcRegistroCuotaRe)
                Dim dcRegistroTiporet As New DataColumn("tiporet")
                dcRegistroTiporet.DataType = System.Type.GetType("System.Decimal")
                dtRegistros.Columns.Add(dcRegistroTiporet)
                Dim dcRegistroCuotaRet As New DataColumn("coutaret")
                dcRegistroCuotaRet.DataType = System.Type.GetType("System.Decimal")
                dtRegistros.Columns.Add(dcRegistroCuotaRet)
                Dim dcRegistroTotal As New DataColumn("total")
                dcRegistroTotal.DataType = System.Type.GetType("System.Decimal")
                dtRegistros.Columns.Add(dcRegistroTotal)
                Dim dcRegistroTipo As New DataColumn("tipo")
                dcRegistroTipo.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroTipo)
                Dim dcRegistroCp As New DataColumn("cp")
                dcRegistroCp.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroCp)
                ' The table ends at cp, so only subitems up to 19 are read.
                Dim drRegistros As DataRow = dtRegistros.NewRow
                With f.lvListado
                    ' Reads the same positions as the Caiconta issued branch, but stops at 19, so
                    ' items need at least 20 subitems.
                    For index As Integer = 0 To .Items.Count - 1
                        drRegistros = dtRegistros.NewRow
                        drRegistros("id") = .Items(index).Text
                        drRegistros("numero") = .Items(index).SubItems(2).Text
                        drRegistros("fecha") = .Items(index).SubItems(1).Text
                        drRegistros("cliente") = .Items(index).SubItems(15).Text
                        drRegistros("cif") = .Items(index).SubItems(14).Text
                        ' No DefaultValue is set on these Decimal columns, so empty cells are
                        ' zero-filled explicitly. Unconvertible text throws out of the method.
                        If .Items(index).SubItems(5).Text <> "" Then
                            drRegistros("base") = .Items(index).SubItems(5).Text
                        Else
                            drRegistros("base") = 0
                        End If
                        If .Items(index).SubItems(6).Text <> "" Then
                            drRegistros("tipoiva") = .Items(index).SubItems(6).Text
                        Else
                            drRegistros("tipoiva") = 0
                        End If
                        If .Items(index).SubItems(7).Text <> "" Then
                            drRegistros("cuotaiva") = .Items(index).SubItems(7).Text
                        Else
                            drRegistros("cuotaiva") = 0
                        End If
                        If .Items(index).SubItems(8).Text <> "" Then
                            drRegistros("tipore") = .Items(index).SubItems(8).Text
                        Else
                            drRegistros("tipore") = 0
                        End If
                        If .Items(index).SubItems(9).Text <> "" Then
                            drRegistros("cuotare") = .Items(index).SubItems(9).Text
                        Else
                            drRegistros("cuotare") = 0
                        End If
                        If .Items(index).SubItems(10).Text <> "" Then
                            drRegistros("tiporet") = .Items(index).SubItems(10).Text
                        Else
                            drRegistros("tiporet") = 0
                        End If
                        If .Items(index).SubItems(11).Text <> "" Then
                            drRegistros("coutaret") = .Items(index).SubItems(11).Text
                        Else
                            drRegistros("coutaret") = 0
                        End If

                        If .Items(index).SubItems(12).Text <> "" Then
                            drRegistros("total") = .Items(index).SubItems(12).Text
                        Else
                            drRegistros("total") = 0
                        End If
                        ' Written unconditionally, so empty cells are stored as empty strings.
                        drRegistros("tipo") = .Items(index).SubItems(18).Text
                        drRegistros("cp") = .Items(index).SubItems(19).Text
                        dtRegistros.Rows.Add(drRegistros)
                        frmProgreso.progreso(index)
                    Next

                End With
                ' Calls the Cai issued exporter with the same date, activity and totals arguments
                ' as the Caiconta branch.
                ExportarFacturasEmitidasExcelCai(dtRegistros, f.txtDesdeFecha.Text & f.lbDesdeEjercicio.Text, f.txtHastaFecha.Text & f.lbHastaEjercicio.Text,
                            txtActividad.Text, f.txtTotalBases.Text, f.txtTotalIvas.Text, f.txtTotalRecargos.Text, f.txtTotalretenciones.Text, f.txtTotalTotales.Text, frmProgreso)
                ' Skipped if anything above throws, because there is no Try/Finally.
                frmProgreso.Close()
            Case "frmLibroFacturasRecibidas"
                ' PnLibro.Controls(0) must be a frmLibroFacturasRecibidas for this implicit cast
                ' to succeed.
                Dim f As frmLibroFacturasRecibidas = PnLibro.Controls(0)
                frmProgreso.Show()
                frmProgreso.pbProceso.Maximum = (f.lvListado.Items.Count + 1) * 2
                ' The received table in this layout keeps concepto but has no tipo and no account
                ' columns; codigo alone carries subitem 18.
                Dim dtRegistros As New DataTable("registros")
                Dim dcRegistroidRegistro As New DataColumn("id")
                dcRegistroidRegistro.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroidRegistro)
                Dim dcRegistroNumero As New DataColumn("numero")
                dcRegistroNumero.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroNumero)
                Dim dcRegistroFecha As New DataColumn("fecha")
                dcRegistroFecha.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroFecha)
                Dim dcRegistroConcepto As New DataColumn("concepto")
                dcRegistroConcepto.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroConcepto)

                Dim dcRegistroProveedor As New DataColumn("proveedor")
                dcRegistroProveedor.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroProveedor)
                Dim dcRegistroCif As New DataColumn("cif")
                dcRegistroCif.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroCif)
                ' base again has no DefaultValue, so an empty base cell stays DBNull while the
                ' later amounts default to 0.
                Dim dcRegistroBase As New DataColumn("base")
                dcRegistroBase.DataType = System.Type.GetType("System.Decimal")
                dtRegistros.Columns.Add(dcRegistroBase)
                Dim dcRegistroTipoiva As New DataColumn("tipoiva")
                dcRegistroTipoiva.DataType = System.Type.GetType("System.Decimal")
                ' Defaults set here let the loop skip empty cells and still produce 0.
                dcRegistroTipoiva.DefaultValue = 0D
                dtRegistros.Columns.Add(dcRegistroTipoiva)
                Dim dcRegistroCuotaIva As New DataColumn("cuotaiva")
                dcRegistroCuotaIva.DataType = System.Type.GetType("System.Decimal")
                dcRegistroCuotaIva.DefaultValue = 0D
                dtRegistros.Columns.Add(dcRegistroCuotaIva)
                Dim dcRegistroTipore As New DataColumn("tipore")
                dcRegistroTipore.DataType = System.Type.GetType("System.Decimal")
                dcRegistroTipore.DefaultValue = 0D
                dtRegistros.Columns.Add(dcRegistroTipore)
                Dim dcRegistroCuotaRe As New DataColumn("cuotare")
                dcRegistroCuotaRe.DataType = System.Type.GetType("System.Decimal")
                dcRegistroCuotaRe.DefaultValue = 0D
                dtRegistros.Columns.Add(dcRegistroCuotaRe)
                Dim dcRegistroTiporet As New DataColumn("tiporet")
                dcRegistroTiporet.DataType = System.Type.GetType("System.Decimal")
                dcRegistroTiporet.DefaultValue = 0D
                dtRegistros.Columns.Add(dcRegistroTiporet)
                Dim dcRegistroCuotaRet As New DataColumn("coutaret")
                dcRegistroCuotaRet.DataType = System.Type.GetType("System.Decimal")
                dcRegistroCuotaRet.DefaultValue = 0D
                dtRegistros.Columns.Add(dcRegistroCuotaRet)
                Dim dcRegistroTotal As New DataColumn("total")
                dcRegistroTotal.DataType = System.Type.GetType("System.Decimal")
                dcRegistroTotal.DefaultValue = 0D
                dtRegistros.Columns.Add(dcRegistroTotal)
                Dim dcRegistroCodigo As New DataColumn("codigo")
                dcRegistroCodigo.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroCodigo)
                Dim dcRegistroCp As New DataColumn("cp")
                dcRegistroCp.DataType = System.Type.GetType("System.String")
                dtRegistros.Columns.Add(dcRegistroCp)
                Dim drRegistros As DataRow = dtRegistros.NewRow
                With f.lvListado
                    ' Reads subitems 1 to 19 only, so items need at least 20 subitems.
                    For index As Integer = 0 To .Items.Count - 1
                        drRegistros = dtRegistros.NewRow
                        drRegistros("id") = .Items(index).Text
                        drRegistros("numero") = .Items(index).SubItems(2).Text
                        drRegistros("fecha") = .Items(index).SubItems(1).Text
                        drRegistros("concepto") = .Items(index).SubItems(3).Text
                        drRegistros("proveedor") = .Items(index).SubItems(15).Text
                        drRegistros("cif") = .Items(index).SubItems(14).Text
                        ' Empty cells are left unassigned and keep the column default: DBNull for
                        ' base, 0 for the other amounts.
                        If .Items(index).SubItems(5).Text <> "" Then
                            drRegistros("base") = .Items(index).SubItems(5).Text
                        End If
                        If .Items(index).SubItems(6).Text <> "" Then
                            drRegistros("tipoiva") = .Items(index).SubItems(6).Text
                        End If
                        If .Items(index).SubItems(7).Text <> "" Then
                            drRegistros("cuotaiva") = .Items(index).SubItems(7).Text
                        End If
                        If .Items(index).SubItems(8).Text <> "" Then
                            drRegistros("tipore") = .Items(index).SubItems(8).Text
                        End If
                        If .Items(index).SubItems(9).Text <> "" Then
                            drRegistros("cuotare") = .Items(index).SubItems(9).Text
                        End If
                        If .Items(index).SubItems(10).Text <> "" Then
                            drRegistros("tiporet") = .Items(index).SubItems(10).Text
                        End If
                        If .Items(index).SubItems(11).Text <> "" Then
                            drRegistros("coutaret") = .Items(index).SubItems(11).Text
                        End If
                        If .Items(index).SubItems(12).Text <> "" Then
                            drRegistros("total") = .Items(index).SubItems(12).Text
                        End If
                        ' codigo and cp are written only when non-empty, so an empty cell leaves
                        ' DBNull rather than an empty string.
                        If .Items(index).SubItems(18).Text <> "" Then
                            drRegistros("codigo") = .Items(index).SubItems(18).Text
                        End If
                        If .Items(index).SubItems(19).Text <> "" Then
                            drRegistros("cp") = .Items(index).SubItems(19).Text
                        End If
                        ' Adding the row after all assignments means defaults have already been
                        ' applied to every skipped Decimal column except base.
                        dtRegistros.Rows.Add(drRegistros)
                        frmProgreso.progreso(index)
                    Next
                End With
                ' Calls the Cai received exporter with the same argument pattern as the other
                ' three branches.
                ExportarFacturasRecibidasExcelCai(dtRegistros, f.txtDesdeFecha.Text & f.lbDesdeEjercicio.Text, f.txtHastaFecha.Text & f.lbHastaEjercicio.Text,
                            txtActividad.Text, f.txtTotalBases.Text, f.txtTotalIvas.Text, f.txtTotalRecargos.Text, f.txtTotalretenciones.Text, f.txtTotalTotales.Text, frmProgreso)
                ' Closes frmProgreso only when the export returns normally.
                frmProgreso.Close()
        End Select
    End Sub
End Class
