''' <summary>
''' Lists the received-invoice book: one row per tax-base line of each entry whose origin is 'Fact.
''' Recibida', within the date range, activity and year held on frmListadoLibros. cargarListado
''' builds and runs the query, fills the list view off-screen and recomputes the totals. Nearly
''' every other handler changes a filter or sort, edits the database, or opens an editing dialog,
''' and then calls cargarListado again. Row colours and sub-item positions set by cargarListado are
''' read back by the delete, edit, tooltip, settle and unmatch handlers. So the column order and
''' colour rules must stay in step across the form.
''' </summary>
Public Class frmLibroFacturasRecibidas
    ''' <summary>
    ''' Holds the rows of the last query. It is replaced on every reload, and the record count label
    ''' is taken from it.
    ''' </summary>
    Friend filtrado As DataTable
    Dim activarBusqueda As Boolean = False
    ''' <summary>
    ''' When True, only entries flagged for review are listed.
    ''' </summary>
    Friend revision As Boolean
    ''' <summary>
    ''' Gates every write action here: delete, change activity, settle by cash, and the yellow
    ''' review highlight. It is also required for the lock checkbox in the edit dialog.
    ''' </summary>
    Friend permisoEscritura As Boolean = False
    ''' <summary>
    ''' Set while the list view is being cleared and refilled. It stops
    ''' lvListado_SelectedIndexChanged from querying the database for each transient selection
    ''' change.
    ''' </summary>
    Dim cargandoListado As Boolean = False
    ''' <summary>
    ''' The ORDER BY clause appended to the query. lvListado_ColumnClick replaces it, and it lasts
    ''' until the form is disposed. Within one document, iva DESC keeps the lines of a multi-rate
    ''' invoice together, highest rate first.
    ''' </summary>
    Dim orden As String = " ORDER BY cont_asientos.fecha ASC, cont_asientos.documento ASC, cont_apuntes.iva DESC"

    ''' <summary>
    ''' Rebuilds the whole list from the database and recomputes the footer totals. Rows are built
    ''' into a buffer first and added in a single AddRange, so the control repaints once.
    ''' </summary>
    Sub cargarListado()
        Dim sw As New Stopwatch()
        sw.Start()

        Dim filtro As String = ""
        Dim cadenaBuscar As String = ""
        Dim filtroRevision As String = ""

        ' An activity value of "0" means all activities, so no activity condition is added in that
        ' case.
        If frmListadoLibros.txtActividad.SelectedValue IsNot Nothing Then
            If Not frmListadoLibros.txtActividad.SelectedValue.ToString = "0" Then
                filtro = " AND cont_asientos.idactividad='" & frmListadoLibros.txtActividad.SelectedValue & "'"
            End If
        End If

        If revision = True Then
            filtroRevision = " AND cont_asientos.revisar=True"
        End If


        ' By default the supplier account column is this formatted constant, embedded in the
        ' SELECT. When the second Excel export button is visible, it becomes a correlated subquery
        ' that takes the highest supplier subaccount linked to the row's supplier.
        Dim cuentaProveedor As String = formatoCuentaContable("400")
        If frmListadoLibros.btnExportarExcel2.Visible Then
            cuentaProveedor = "SELECT MAX(subcuenta) FROM cont_subcuentas WHERE cont_subcuentas.origen='proveedor' AND idorigen=gast_proveedores.id"
        End If


        If Not txtBuscar.Text = "" Then
            ' Backslashes are doubled and single quotes doubled so the typed text stays inside the
            ' quoted LIKE literal.
            Dim cadena As String = txtBuscar.Text.Replace("\", "\\").Replace("'", "''")
            ' Matches the text anywhere in the document number, tax id and full supplier name
            ' joined with spaces.
            cadenaBuscar = " AND CONCAT(cont_asientos.documento,' ', gast_proveedores.cif,' ', gast_proveedores.nombre,' ', gast_proveedores.apellido1,' ', gast_proveedores.apellido2) LIKE '%" & cadena & "%'"
        End If

        Dim consulta As String = "SELECT cont_asientos.id, cont_asientos.fecha, cont_asientos.documento, gast_proveedores.cif, CONCAT(gast_proveedores.nombre,' ', gast_proveedores.apellido1,' ', gast_proveedores.apellido2) sujeto, " &
            "cont_apuntes.importe, cont_apuntes.iva, cont_apuntes.re, cont_apuntes.ret, cont_apuntes.modelos, cont_subcuentas.concepto, cont_asientos.PDF, cont_asientos.revisar, " &
            "(SELECT idcontejo FROM cont_apuntes WHERE idasiento=cont_asientos.id AND linea=0 LIMIT 1) idcontejo, cont_cuentas.codigo, gast_proveedores.codigopostal, " &
            "gast_proveedores.via, gast_proveedores.direccion, gast_proveedores.numero numeroDomicilio, gast_proveedores.escalera, gast_proveedores.piso, gast_proveedores.puerta, " &
            "gast_proveedores.poblacion, gast_proveedores.provincia, gast_proveedores.telefono, (" & cuentaProveedor & ") subcuentaProveedor, cont_asientos.idsujeto, cont_asientos.cvs_sii, " &
            "cont_asientos.error_sii, cont_apuntes.idtipooperacion, cont_subcuentas.subcuenta cuentaBi " &
            "FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento " &
            "LEFT JOIN gast_proveedores ON cont_asientos.idsujeto=gast_proveedores.id " &
            "JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id " &
            "JOIN cont_cuentas ON cont_subcuentas.idcuenta=cont_cuentas.id " &
            "WHERE cont_asientos.fecha BETWEEN '" & frmListadoLibros.filtradoFechaDesde & "' AND '" & frmListadoLibros.filtradoFechaHasta &
            "' AND cont_asientos.origen='Fact. Recibida' " & filtro & " AND cont_apuntes.basecalculo=true " & cadenaBuscar & " " & filtroRevision & " " & orden

        filtrado = consultar(consulta, bdEmpresaServer)
        sw.Restart()

        Dim itemsBuffer As New List(Of ListViewItem)(filtrado.Rows.Count)
        Dim totalBases As Double = 0
        Dim totalIvas As Double = 0
        Dim totalRecargos As Double = 0
        Dim totalRetenciones As Double = 0
        Dim totalTotales As Double = 0

        ' Fallback account text used when the subquery returns NULL, for example when a supplier
        ' has no linked subaccount.
        Dim cuentaProveedorPred As String = formatoCuentaContable("400")

        For Each dr As DataRow In filtrado.Rows
            ' The entry id goes in the item text, which is column 0. Later handlers read this text
            ' to know which entry to load, delete or update.
            Dim item As New ListViewItem(dr("id").ToString)

            item.SubItems.Add(If(IsDBNull(dr("fecha")), "", CDate(dr("fecha")).ToString("dd/MM/yyyy")))
            item.SubItems.Add(dr("documento").ToString)
            item.SubItems.Add(dr("concepto").ToString)
            Dim cif As String = dr("cif").ToString
            Dim nombreProveedor As String = dr("sujeto").ToString
            item.SubItems.Add(cif & "  " & nombreProveedor)

            Dim importe As Double = 0
            Dim porcentajeIva As Double = 0
            Dim porcentajeRE As Double = 0
            Dim porcentajeRetencion As Double = 0
            ' NULL amounts and rates count as zero, so a row with missing data still adds zero to
            ' the totals.
            If Not IsDBNull(dr("importe")) Then importe = CDbl(dr("importe"))
            If Not IsDBNull(dr("iva")) Then porcentajeIva = CDbl(dr("iva"))
            If Not IsDBNull(dr("re")) Then porcentajeRE = CDbl(dr("re"))
            If Not IsDBNull(dr("ret")) Then porcentajeRetencion = CDbl(dr("ret"))

            ' Quotas are derived from the base and the percentages. For example, base 100 with IVA
            ' 21, RE 5.2 and retention 15 gives 21, 5.2 and -15, for a total of 111.2.
            Dim impIva As Double = importe * (porcentajeIva / 100)
            Dim impRE As Double = importe * (porcentajeRE / 100)
            ' The retention is stored negative, so it subtracts in the total and in the retentions
            ' footer.
            Dim impRet As Double = -(importe * (porcentajeRetencion / 100))
            Dim impTotal As Double = importe + impIva + impRE + impRet
            Dim idTipoOperacion As Integer = 0
            If Not IsDBNull(dr("idtipooperacion")) Then idTipoOperacion = dr("idtipooperacion")
            ' For operation types 12, 15 and 16 the row total is the base alone: the total above
            ' would be 100 instead of 111.2. The IVA, RE and retention columns and their footers
            ' still include the computed quotas.
            If idTipoOperacion = 12 OrElse idTipoOperacion = 15 OrElse idTipoOperacion = 16 Then
                impTotal = importe
            End If

            ' Zero values are shown as empty cells, not as 0.
            item.SubItems.Add(If(importe = 0, "", FormatNumber(importe)))
            item.SubItems.Add(If(porcentajeIva = 0, "", FormatNumber(porcentajeIva)))
            item.SubItems.Add(If(impIva = 0, "", FormatNumber(impIva)))
            item.SubItems.Add(If(porcentajeRE = 0, "", FormatNumber(porcentajeRE)))
            item.SubItems.Add(If(impRE = 0, "", FormatNumber(impRE)))
            item.SubItems.Add(If(porcentajeRetencion = 0, "", FormatNumber(porcentajeRetencion)))
            item.SubItems.Add(If(impRet = 0, "", FormatNumber(impRet)))
            item.SubItems.Add(If(impTotal = 0, "", FormatNumber(impTotal)))
            item.SubItems.Add(dr("modelos").ToString)
            item.SubItems.Add(cif)
            item.SubItems.Add(nombreProveedor)
            Dim pdf As Boolean = False
            If Not IsDBNull(dr("PDF")) Then pdf = dr("PDF")
            ' Sub-item 16 holds "x" when the entry has a PDF. The delete handler reads this
            ' position to decide whether to remove the server file.
            item.SubItems.Add(If(pdf = True, "x", ""))

            Dim idContejo As Integer = 0
            If Not IsDBNull(dr("idcontejo")) Then idContejo = dr("idcontejo")
            ' Sub-item 17 holds the match id, with 0 meaning no match. The settle and unmatch
            ' handlers read this position.
            item.SubItems.Add(idContejo.ToString)

            Dim codigo As Integer = 0
            If Not IsDBNull(dr("codigo")) Then codigo = dr("codigo")
            item.SubItems.Add(codigo.ToString)

            item.SubItems.Add(dr("codigopostal").ToString)
            Dim domicilioTexto As String = ""
            ' The address is only built when direccion is not empty. Then via, direccion, number,
            ' stair, floor and door are joined with single spaces, skipping empty parts. For
            ' example, "C/", "Mayor", "5" gives "C/ Mayor 5 ", with a trailing space.
            If Not IsDBNull(dr("direccion")) Then
                If Not dr("direccion").ToString = "" Then
                    Dim domicilio As New List(Of String)(6)
                    Dim campos() As String = {"via", "direccion", "numeroDomicilio", "escalera", "piso", "puerta"}
                    For Each campo As String In campos
                        Dim valor As String = dr(campo).ToString

                        If Not valor = "" Then
                            domicilio.Add(valor)
                        End If
                    Next
                    domicilioTexto = String.Join(" ", domicilio.ToArray())
                    If Not domicilioTexto = "" Then domicilioTexto &= " "
                End If
            End If
            item.SubItems.Add(domicilioTexto)
            item.SubItems.Add(dr("poblacion").ToString)
            item.SubItems.Add(dr("provincia").ToString)
            item.SubItems.Add(dr("telefono").ToString)
            Dim cuentaProveedorTexto As String = cuentaProveedorPred
            ' A NULL subquery result keeps the default account text.
            If Not IsDBNull(dr("subcuentaProveedor")) Then cuentaProveedorTexto = dr("subcuentaProveedor").ToString
            item.SubItems.Add(cuentaProveedorTexto)
            Dim idSujeto As Integer = 0
            If Not IsDBNull(dr("idsujeto")) Then idSujeto = dr("idsujeto")
            item.SubItems.Add(idSujeto.ToString)

            ' Matched entries are drawn in dark green.
            ' SaldarPor570CAJAEUROSToolStripMenuItem_Click applies the same colour after settling.
            If idContejo <> 0 Then item.ForeColor = Color.DarkGreen

            ' Yellow marks entries to review, but only for users with write permission.
            ' modificarAsiento relies on this colour to hide the lock checkbox.
            If permisoEscritura AndAlso Not IsDBNull(dr("revisar")) Then
                If CBool(dr("revisar")) = True Then
                    item.BackColor = Color.Yellow
                End If
            End If

            ' Background colours are applied in order, and each later one overrides the earlier:
            ' yellow for review, then light cyan when cvs_sii is non-empty, then misty rose when
            ' there is an SII error and the entry was not uploaded. A review-flagged entry with
            ' SII data therefore loses its yellow, and modificarAsiento treats it as not under
            ' review.
            Dim subidoEnSii As String = ""
            If Not IsDBNull(dr("cvs_sii")) Then
                If Not dr("cvs_sii").ToString = "" Then
                    subidoEnSii = "x"

                    item.BackColor = Color.LightCyan
                End If
            End If
            item.SubItems.Add(subidoEnSii)
            Dim errorSii As String = ""
            If Not IsDBNull(dr("error_sii")) Then
                ' The error text is shown only when cvs_sii is empty. The 'Excluido' marker
                ' written by ExcluirEnSiiToolStripMenuItem_Click appears here, because that
                ' handler sets cvs_sii to ''.
                If subidoEnSii = "" Then
                    errorSii = dr("error_sii").ToString
                    item.BackColor = Color.MistyRose
                End If
            End If
            item.SubItems.Add(errorSii)

            item.SubItems.Add(dr("cuentaBi").ToString)

            ' The footers sum the per-row values, so the retentions total comes out negative.
            totalBases += importe
            totalIvas += impIva
            totalRecargos += impRE
            totalRetenciones += impRet
            totalTotales += impTotal

            itemsBuffer.Add(item)

        Next

        sw.Restart()

        ' The flag is reset in Finally, so a failure while filling the list cannot leave selection
        ' handling suppressed.
        cargandoListado = True
        lvListado.BeginUpdate()
        Try
            lvListado.Items.Clear()
            If itemsBuffer.Count > 0 Then
                lvListado.Items.AddRange(itemsBuffer.ToArray())
            End If
        Finally
            lvListado.EndUpdate()
            cargandoListado = False
        End Try

        lbRegistros.Text = filtrado.Rows.Count & " registros"

        txtTotalBases.Text = FormatNumber(totalBases)
        txtTotalIvas.Text = FormatNumber(totalIvas)
        txtTotalRecargos.Text = FormatNumber(totalRecargos)
        txtTotalretenciones.Text = FormatNumber(totalRetenciones)
        txtTotalTotales.Text = FormatNumber(totalTotales)

    End Sub

    ''' <summary>
    ''' When the field has text, the typed day and month are completed with formatoDDMM, and the
    ''' year label is appended to build the start date. That date is stored on frmListadoLibros as
    ''' the shared filter. The month selector is then cleared, because the range no longer matches a
    ''' whole month. The list reloads even when the field is empty.
    ''' </summary>
    Private Sub txtDesdeFecha_LostFocus(sender As Object, e As EventArgs) Handles txtDesdeFecha.LostFocus
        If Not txtDesdeFecha.Text = "" Then
            txtDesdeFecha.Text = formatoDDMM(txtDesdeFecha.Text, frmEditarAsiento.ejercicio)
            frmListadoLibros.filtradoFechaDesde = formatoFechaDb(CDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text))

            frmListadoLibros.filtradoMes = ""
            txtMes.Text = frmListadoLibros.filtradoMes

        End If
        cargarListado()
    End Sub
    ''' <summary>
    ''' Same as the start-date handler, but for the end of the range, built with the end-year label.
    ''' </summary>
    Private Sub txtHastaFecha_LostFocus(sender As Object, e As EventArgs) Handles txtHastaFecha.LostFocus
        If Not txtHastaFecha.Text = "" Then
            txtHastaFecha.Text = formatoDDMM(txtHastaFecha.Text, frmEditarAsiento.ejercicio)
            frmListadoLibros.filtradoFechaHasta = formatoFechaDb(CDate(txtHastaFecha.Text & lbHastaEjercicio.Text))

            frmListadoLibros.filtradoMes = ""
            txtMes.Text = frmListadoLibros.filtradoMes

        End If
        cargarListado()
    End Sub
    Private Sub txtMes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtMes.SelectedIndexChanged
        ' Reacts only while the combo has focus. Programmatic changes to txtMes, such as clearing
        ' it after a manual date edit, therefore do not reset the date range.
        If Not txtMes.Focused Then Exit Sub

        ' FECHASDEMES fills both date boxes for the chosen month of the current year. The shared
        ' filter dates are then rebuilt from those boxes.
        FECHASDEMES(txtMes, txtDesdeFecha, txtHastaFecha, frmListadoLibros.udEjercicio.Value)

        frmListadoLibros.filtradoFechaDesde = formatoFechaDb(CDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text))
        frmListadoLibros.filtradoFechaHasta = formatoFechaDb(CDate(txtHastaFecha.Text & lbHastaEjercicio.Text))
        frmListadoLibros.filtradoMes = txtMes.Text
        cargarListado()
    End Sub
    ''' <summary>
    ''' Refreshes the date boxes from the shared filter on frmListadoLibros. With no month chosen,
    ''' the stored dates are shown as short dates with the year label text removed. Otherwise the
    ''' boxes are recomputed from the month.
    ''' </summary>
    Friend Sub seleccionarMes()
        If frmListadoLibros.filtradoMes = "" Then
            txtDesdeFecha.Text = CDate(frmListadoLibros.filtradoFechaDesde).ToShortDateString.Replace(lbDesdeEjercicio.Text, "")
            txtHastaFecha.Text = CDate(frmListadoLibros.filtradoFechaHasta).ToShortDateString.Replace(lbDesdeEjercicio.Text, "")
        Else
            FECHASDEMES(txtMes, txtDesdeFecha, txtHastaFecha, frmListadoLibros.udEjercicio.Value)
        End If

    End Sub

    Private Sub frmListadoFacturas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The form is disposed on close, so its next use starts from the declared defaults,
        ' including the default sort order.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Fires once after typing pauses. It stops itself so a single pause triggers only one reload.
    ''' </summary>
    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        tmBusqueda.Stop()
        cargarListado()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarAsiento()
    End Sub

    ''' <summary>
    ''' Opens the selected entry in frmEditarAsiento as a modal dialog. Without write permission,
    ''' the header and lines panels are disabled. With it, a non-yellow row opens with the lock
    ''' checkbox shown and checked. After the dialog closes, the list reloads and the same row
    ''' position is reselected if it still exists.
    ''' </summary>
    Private Sub modificarAsiento()
        If lvListado.SelectedItems.Count = 0 Then Exit Sub

        Dim index As Integer = lvListado.SelectedIndices(0)
        With frmEditarAsiento
            .Text = "Modificar Asiento"

            If permisoEscritura = True Then
                If lvListado.Items(index).BackColor = Color.Yellow Then
                    .chBloqueo.Visible = False
                Else
                    .chBloqueo.Checked = True
                    .chBloqueo.Visible = True
                End If
            Else
                .chBloqueo.Visible = False

                .gb1.Enabled = False
                .PnAsiento.Enabled = False
            End If
            .cargarActividades(0)
            ' The entry id comes from the item text, which is column 0.
            .cargarAsiento(lvListado.Items(index).Text, 0, False)
            .ShowDialog()
        End With
        cargarListado()

        If index < lvListado.Items.Count Then
            lvListado.EnsureVisible(index)
            lvListado.Items(index).Selected = True

        End If
    End Sub

    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown

        Select Case e.KeyCode
            ' Deleting requires write permission and a visible delete button.
            ' lvListado_SelectedIndexChanged hides that button for matched entries when the
            ' company blocks matched ones.
            Case Keys.Delete
                Dim index As Integer
                If permisoEscritura = True Then
                    If frmListadoLibros.btnEliminar.Visible = True Then
                        If lvListado.SelectedItems.Count = 0 Then Exit Sub
                        index = lvListado.SelectedIndices(0)
                        If MsgBox("¿Seguro que deseas eliminar el asiento seleccionado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Pregunta") = vbYes Then
                            ' eliminamos los cotejos
                            Dim dtApts As DataTable = consultar("SELECT * FROM cont_apuntes  WHERE idasiento=" & lvListado.Items(index).Text & "", bdEmpresaServer)
                            For x = 0 To dtApts.Rows.Count - 1
                                Dim idContejo As Integer = dtApts.Rows(x)("idcontejo")
                                If idContejo <> 0 Then
                                    execSql("UPDATE cont_apuntes SET idcontejo=0 WHERE idcontejo=" & idContejo & " ", bdEmpresaServer)
                                End If
                            Next
                            ' fin eliminar cotejos

                            execSql("DELETE FROM cont_asientos WHERE id=" & lvListado.Items(index).Text & "", bdEmpresaServer)
                            ' Sub-item 16 is the PDF flag column. The stored invoice file is
                            ' removed from the server only when the flag is set.
                            If lvListado.Items(index).SubItems(16).Text = "x" Then
                                eliminarArchivosServidor("emp_" & IDEMPRESAACTIVA & "/" & frmListadoLibros.udEjercicio.Value & "/gastos/factura_" & lvListado.Items(index).Text & ".pdf")
                            End If
                            cargarListado()

                            ' After the reload, the same position is reselected. This is usually
                            ' the row that followed the deleted one, if any remain.
                            If index < lvListado.Items.Count Then
                                lvListado.EnsureVisible(index)
                                lvListado.Items(index).Selected = True

                            End If
                        End If
                    End If
                End If

        End Select
    End Sub

    ''' <summary>
    ''' The activity-change dialog receives the list view itself, presumably to act on its
    ''' selection. The list is reloaded afterwards to show the new activities.
    ''' </summary>
    Private Sub CambiarDeActividadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CambiarDeActividadToolStripMenuItem.Click
        With frmCambiarActividadEmpresa
            .cargarActividades()
            .lv = lvListado
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub VerDocumentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerDocumentoToolStripMenuItem.Click
        If lvListado.SelectedIndices.Count = 0 Then Exit Sub
        Dim index As Integer = lvListado.SelectedIndices(0)
        Dim ejercicio As Integer = frmListadoLibros.udEjercicio.Value
        Dim idasiento As Integer = lvListado.Items(index).Text

        ' The invoice PDF path is built from the company id, the selected year and the entry id.
        ' DescargarDocumentosToolStripMenuItem_Click and Button1_Click use the same path.
        Dim archivo As String = "/archivo/emp_" & IDEMPRESAACTIVA & "/" & ejercicio & "/gastos/factura_" & idasiento & ".pdf"

        ' Select Case True takes the first connection flag that is set. With a local connection,
        ' the file is opened from the configured storage folder, or from the application folder
        ' when none is set, with the slashes converted for Windows. With a remote connection, it
        ' is opened through the web service URL. With neither flag, nothing happens.
        Select Case True
            Case PERMISO_CONEXION_LOCAL
                Dim ruta As String = My.Application.Info.DirectoryPath
                If Not IsDBNull(RWCONTROL("almacenamiento_archivos")) AndAlso RWCONTROL("almacenamiento_archivos") <> "" Then
                    ruta = RWCONTROL("almacenamiento_archivos")
                End If
                Try
                    AbrirConShell((ruta & archivo).Replace("/", "\"))
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Information, "Aviso")
                End Try
            Case PERMISO_CONEXION_REMOTA
                AbrirConShell(RWCONTROL("webservice") & archivo)
        End Select
    End Sub

    Private Sub cmsListado_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmsListado.Opening
        ' The write-only menu entries are hidden each time the menu opens, according to
        ' permisoEscritura.
        CambiarDeActividadToolStripMenuItem.Visible = permisoEscritura
        SaldarPor570CAJAEUROSToolStripMenuItem.Visible = permisoEscritura
    End Sub

    Private Sub SaldarPor570CAJAEUROSToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaldarPor570CAJAEUROSToolStripMenuItem.Click
        If lvListado.SelectedIndices.Count = 0 Then
            Exit Sub
        End If
        Dim index As Integer = lvListado.SelectedIndices(0)
        ' Reads the match id column. Settling proceeds only when it is 0, meaning the entry is not
        ' matched yet.
        Dim saldo As Double = lvListado.Items(index).SubItems(17).Text
        If saldo <> 0 Then
            Exit Sub
        End If
        Dim idAsiento As Integer = lvListado.Items(index).Text

        Dim dr As DataRow = consultar("SELECT cont_apuntes.id, cont_asientos.fecha, cont_asientos.idactividad, cont_apuntes.idsubcuenta idSubcuenta, cont_apuntes.concepto, cont_apuntes.importe FROM cont_apuntes JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id WHERE idasiento = " & idAsiento & " AND linea=0", bdEmpresaServer).Rows(0)
        Dim idApunte As Integer = dr("id")
        Dim fecha As String = dr("fecha")
        Dim idActividad As Integer = dr("idactividad")
        Dim idSubcuenta As Integer = dr("idSubcuenta")
        Dim concepto As String = dr("concepto")
        Dim importe As String = dr("importe")

        saldarPorCaja(fecha, idActividad, idSubcuenta, concepto, importe, idApunte)

        ' Colours the row as matched without reloading, matching what cargarListado would show.
        lvListado.Items(index).ForeColor = Color.DarkGreen
    End Sub

    Private Sub lvListado_ColumnClick(sender As Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles lvListado.ColumnClick
        Dim columna As Integer = e.Column

        ' Columns 0 to 5 map to a sort order. Clicking any other column leaves the order unchanged
        ' and skips the reload. Case 1 restores the default order.
        Select Case columna
            Case 0
                orden = " ORDER BY cont_asientos.id ASC"
            Case 1
                orden = " ORDER BY cont_asientos.fecha ASC, cont_asientos.documento ASC, cont_apuntes.iva DESC"
            Case 2
                orden = " ORDER BY cont_asientos.documento ASC, cont_apuntes.iva DESC"
            Case 3
                orden = " ORDER BY cont_subcuentas.concepto ASC, cont_apuntes.iva DESC"
            Case 4
                orden = " ORDER BY CONCAT(gast_proveedores.nombre,' ', gast_proveedores.apellido1,' ', gast_proveedores.apellido2) ASC, cont_apuntes.iva DESC"
            Case "5"
                orden = " ORDER BY cont_apuntes.importe ASC"
            Case Else
                Exit Sub
        End Select

        cargarListado()
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        ' Stopping and restarting the timer on every keystroke delays the search until typing
        ' pauses.
        tmBusqueda.Stop()
        tmBusqueda.Start()
    End Sub

    ''' <summary>
    ''' Positions a floating label next to the mouse pointer. When the row under the pointer has a
    ''' non-empty SII error (sub-item 27), the label shows that text; otherwise the label is hidden.
    ''' Any exception while reading the row is swallowed.
    ''' </summary>
    Private Sub lvListado_MouseMove(sender As Object, e As MouseEventArgs) Handles lvListado.MouseMove
        Dim posicionX As Integer = lvListado.Left + e.X + 10, posicionY As Integer = lvListado.Top + e.Y
        lbMensajeLv.Location = New Point(posicionX, posicionY)
        Dim info As ListViewHitTestInfo = lvListado.HitTest(e.Location)
        If info.Item Is Nothing Then
            lbMensajeLv.Text = ""
        Else
            Try
                Dim index As Integer = info.Item.Index
                Dim texto As String = lvListado.Items(index).SubItems(27).Text
                If Not texto = "" Then
                    lbMensajeLv.Visible = True
                    lbMensajeLv.Text = texto
                Else
                    lbMensajeLv.Visible = False
                End If
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Checks, with an HTTP HEAD request, whether each listed entry's PDF exists on the web
    ''' service. An OK response leaves the entry untouched. A 404 response, or any other successful
    ''' status, clears its pdf flag. Other web errors, including no response, skip the entry. A
    ''' final message box signals the end.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim i As Integer = 0
        For i = 0 To lvListado.Items.Count - 1
            Dim idAsiento As Integer = lvListado.Items(i).Text
            Dim archivo As String = RWCONTROL("webservice") & "/archivo/emp_" & IDEMPRESAACTIVA & "/" & frmListadoLibros.udEjercicio.Value & "/gastos/factura_" & idAsiento & ".pdf"

            Dim request As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create(archivo)
            request.Method = "HEAD"
            Try
                Dim response As System.Net.HttpWebResponse = request.GetResponse()
                If response.StatusCode = Net.HttpStatusCode.OK Then
                    response.Close()

                    Continue For
                Else
                    response.Close()

                End If

            Catch ex As System.Net.WebException
                Dim respuestaError As System.Net.HttpWebResponse = TryCast(ex.Response, System.Net.HttpWebResponse)
                If respuestaError Is Nothing OrElse respuestaError.StatusCode <> Net.HttpStatusCode.NotFound Then
                    If respuestaError IsNot Nothing Then respuestaError.Close()
                    Continue For
                End If
                respuestaError.Close()
            End Try
            execSql("UPDATE cont_asientos SET pdf=False WHERE id=" & idAsiento & " ", bdEmpresaServer)
        Next
        MsgBox("fin")
    End Sub

    ''' <summary>
    ''' Clears both SII fields on the selected entries. After the reload they show neither uploaded
    ''' nor error, and lose the cyan and rose highlights.
    ''' </summary>
    Private Sub IncluirEnSIIToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IncluirEnSIIToolStripMenuItem.Click
        If Not lvListado.SelectedItems.Count = 0 Then
            For Each item As ListViewItem In lvListado.SelectedItems
                Dim idAsiento As Integer = item.Text
                execSql("UPDATE cont_asientos SET cvs_sii=Null, error_sii=Null WHERE id=" & idAsiento & "", bdEmpresaServer)
            Next
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' Marks the selected entries as excluded. An empty cvs_sii with error 'Excluido' makes
    ''' cargarListado show the text in the error column with a misty rose background.
    ''' </summary>
    Private Sub ExcluirEnSiiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExcluirEnSiiToolStripMenuItem.Click
        If Not lvListado.SelectedItems.Count = 0 Then
            For Each item As ListViewItem In lvListado.SelectedItems
                Dim idAsiento As Integer = item.Text
                execSql("UPDATE cont_asientos SET cvs_sii='', error_sii='Excluido' WHERE id=" & idAsiento & "", bdEmpresaServer)
            Next
            cargarListado()
        End If
    End Sub

    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged
        ' Skipped during a reload, and also when the company setting bloquearCotejados is off. In
        ' that case the delete button stays as it was.
        If cargandoListado = True Then Exit Sub
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        If RWEMPRESA("bloquearCotejados") = False Then Exit Sub

        Dim idAsiento As Integer = lvListado.SelectedItems(0).Text
        ' Counts the entry's lines that carry a match. Any match hides the delete button;
        ' otherwise the button's visibility follows write permission.
        Dim cuentaCotejadas As Integer = consultar("SELECT * FROM cont_apuntes WHERE idasiento = " & idAsiento & " AND idcontejo<>0", bdEmpresaServer).Rows.Count
        If cuentaCotejadas > 0 Then
            frmListadoLibros.btnEliminar.Visible = False
        Else
            frmListadoLibros.btnEliminar.Visible = permisoEscritura
        End If
    End Sub

    Private Sub QutarCotejoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QutarCotejoToolStripMenuItem.Click
        If lvListado.SelectedItems.Count = 0 Then Exit Sub

        ' Takes the match id from sub-item 17 and clears it on every line that shares it, on both
        ' sides of the match.
        Dim idContejo As Integer = lvListado.SelectedItems(0).SubItems(17).Text
        execSql("UPDATE cont_apuntes SET idcontejo=0 WHERE idcontejo=" & idContejo & "", bdEmpresaServer)
        cargarListado()

    End Sub

    Private Sub frmLibroFacturasRecibidas_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Downloads the PDF of each selected entry into a chosen folder and merges them into
    ''' facturas_recibidas.pdf there. Failed downloads are reported and left out. The merged file is
    ''' only written when at least one download succeeded.
    ''' </summary>
    Private Sub DescargarDocumentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DescargarDocumentosToolStripMenuItem.Click
        If lvListado.SelectedItems.Count = 0 Then Exit Sub

        Using opf As New FolderBrowserDialog()
            opf.SelectedPath = Application.StartupPath
            If opf.ShowDialog = DialogResult.OK Then

                Dim carpetaDestino As String = opf.SelectedPath
                Dim ejercicio As Integer = frmListadoLibros.udEjercicio.Value
                Dim archivosDescargados As New List(Of String)

                For Each item As ListViewItem In lvListado.SelectedItems

                    Dim idAsiento As Integer = CInt(item.Text)
                    Dim archivoServidor As String = "/archivo/emp_" & IDEMPRESAACTIVA & "/" & ejercicio & "/gastos/factura_" & idAsiento & ".pdf"
                    Dim url As String = RWCONTROL("webservice") & archivoServidor

                    Dim rutaLocal As String = DescargarPdf(url, carpetaDestino)

                    If Not String.IsNullOrEmpty(rutaLocal) Then
                        archivosDescargados.Add(rutaLocal)

                    End If
                Next

                If archivosDescargados.Count > 0 Then
                    Dim archivoResultante = System.IO.Path.Combine(carpetaDestino, "facturas_recibidas.pdf")
                    AgruparPdfs(archivosDescargados, archivoResultante)

                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Saves the file under its server name, factura_&lt;id&gt;.pdf, creating the folder if needed.
    ''' On any error it shows the URL and message and returns Nothing, which the caller treats as
    ''' skipped.
    ''' </summary>
    Private Function DescargarPdf(url As String, carpetaDestino As String) As String
        Try
            Dim nombreArchivo As String = IO.Path.GetFileName(New Uri(url).AbsolutePath)
            Dim rutaLocal As String = IO.Path.Combine(carpetaDestino, nombreArchivo)

            If Not IO.Directory.Exists(carpetaDestino) Then
                IO.Directory.CreateDirectory(carpetaDestino)
            End If

            Using clienteWeb As New Net.WebClient()
                clienteWeb.DownloadFile(url, rutaLocal)
            End Using

            Return rutaLocal

        Catch ex As Exception
            MessageBox.Show("Error al descargar:" & vbCrLf & url & vbCrLf & ex.Message)
            Return Nothing

        End Try
    End Function

    ''' <summary>
    ''' Appends every page of each existing .pdf file to the output, in list order, and deletes each
    ''' source file once merged. The output file itself is never merged into itself. A failure on
    ''' one file is reported, leaves that file on disk and does not stop the rest.
    ''' </summary>
    Private Sub AgruparPdfs(archivosPdf As List(Of String), archivoResultante As String)
        Using documentoResultante = New iText.Kernel.Pdf.PdfDocument(New iText.Kernel.Pdf.PdfWriter(archivoResultante))
            Dim pdfMerge = New iText.Kernel.Utils.PdfMerger(documentoResultante)

            For Each pdf As String In archivosPdf
                Try
                    If IO.File.Exists(pdf) AndAlso IO.Path.GetExtension(pdf).Equals(".pdf", StringComparison.OrdinalIgnoreCase) AndAlso Not pdf.Equals(archivoResultante, StringComparison.OrdinalIgnoreCase) Then
                        Using documentoTemporal As New iText.Kernel.Pdf.PdfDocument(New iText.Kernel.Pdf.PdfReader(pdf))
                            pdfMerge.Merge(documentoTemporal, 1, documentoTemporal.GetNumberOfPages)
                        End Using

                        IO.File.Delete(pdf)
                    End If

                Catch ex As Exception
                    MessageBox.Show("No se pudo agrupar:" & vbCrLf & pdf & vbCrLf & ex.Message)

                End Try
            Next
        End Using
    End Sub

End Class
