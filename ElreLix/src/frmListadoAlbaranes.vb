''' <summary>
''' Lists albaranes from the company database for a chosen year and date range, filtered by serie,
''' actividad, invoicing state, situacion, payment source, obra and a search box, and shows them in
''' lvListado with running totals of base, IVA, recargo and total. cargarListado is the hub: nearly
''' every filter control's handler calls it, and it rebuilds the shared DataTable filtrado, which
''' printing and PDF export reuse unchanged. lbid holds the id of the current albarán;
''' cargarListado, clicks and edits set it, and modify, delete and the lbDestino actions read it.
''' Combos and the year box that code also fills reload only when they have focus, so setup does not
''' trigger queries. Editors and other lists open modally, and the list is reloaded after they
''' close.
''' </summary>
Public Class frmListadoAlbaranes
    ''' <summary>
    ''' Result of the last cargarListado query. It keeps its old rows when the date parse fails, and
    ''' printing and PDF export pass it on as is, so they output the rows currently shown.
    ''' </summary>
    Dim filtrado As DataTable

    ''' <summary>
    ''' Prepares text for a single-quoted SQL literal by doubling backslashes and single quotes; for
    ''' example d'obra\A becomes d''obra\\A.
    ''' </summary>
    Private Function textoSql(ByVal texto As String) As String
        Return texto.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Builds one SELECT from the filter controls, runs it through consultar against
    ''' bdEmpresaServer, and refills lvListado and the four total boxes from the result. Each filter
    ''' is a SQL fragment that is empty when its control means "all", so the fragments can be
    ''' concatenated after the WHERE. The opNumero, opCif and opNombre options choose which column
    ''' the search box is compared with.
    ''' </summary>
    Public Sub cargarListado()
        Dim desde As String
        Dim hasta As String
        Dim filtroSerie As String
        Dim filtroActividad As String
        Dim filtroOrden As String
        Dim filtroSituacion As String
        Dim filtroFormaPago As String
        Dim filtroCaja As String
        Dim filtroObra As String
        Dim campoNumero As String
        Dim busqueda As String


        ' Totals restart at zero on every load because the loop below adds each row to the value
        ' already in the box.
        txtTotalBases.Text = "0,00"
        txtTotalIvas.Text = "0,00"
        txtTotalRecargos.Text = "0,00"
        txtTotalTotales.Text = "0,00"

        ' The date boxes hold only day/month and the labels hold "/year". If either combined text
        ' is not a date, the load stops here and lvListado and filtrado keep their previous
        ' content, although the totals were already reset.
        Try
            desde = formatoFechaDb(CDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text))
            hasta = formatoFechaDb(CDate(txtHastaFecha.Text & lbHastaEjercicio.Text))
        Catch ex As Exception
            Exit Sub
        End Try


        ' "Todas" is the first entry cargarSeries adds, and it means no serie filter.
        If txtSerie.Text = "Todas" Then
            filtroSerie = ""
        Else
            filtroSerie = "AND serie='" & textoSql(txtSerie.Text) & "'"
        End If

        ' A SelectedValue of 0 means no actividad filter. Any other id goes into the SQL unquoted,
        ' as a number.
        If txtActividad.SelectedValue = 0 Then
            filtroActividad = ""
        Else
            filtroActividad = "AND idactividad=" & txtActividad.SelectedValue & ""
        End If

        ' An empty lbOrden sorts by date and then number. "cliente" sorts by the same cliente
        ' (nombrecomercial) text the name search compares against. Any other value leaves the
        ' query without ORDER BY.
        filtroOrden = ""
        Select Case lbOrden.Text
            Case ""
                filtroOrden = " ORDER BY fecha, numero"
            Case "cliente"
                filtroOrden = " ORDER BY CONCAT(ing_albaranes.cliente,' (', ing_clientes_locales.nombrecomercial,')')"
        End Select

        ' Select Case True takes the first checked radio button. "Pending invoicing" also counts
        ' rows whose estado is empty or NULL.
        filtroSituacion = ""
        Select Case True
            Case rbTodos.Checked
                filtroSituacion = ""
            Case rbFacturados.Checked
                filtroSituacion = " AND ing_albaranes.estado='FACTURADO' "
            Case rbPtesFacturar.Checked
                filtroSituacion = " AND (ing_albaranes.estado='PTE DE FACTURAR' OR ing_albaranes.estado='' OR ing_albaranes.estado IS NULL)  "
        End Select

        ' Maps the three txtSituacion texts to no filter, situacion='Pte de cobro' or
        ' situacion='Cobrado'.
        Select Case txtSituacion.Text
            Case "Todos"
                filtroCaja = ""
            Case "Pte de cobro"
                filtroCaja = " AND situacion='Pte de cobro'"
            Case "Cobrado"
                filtroCaja = " AND situacion='Cobrado'"
        End Select

        ' Filters on the fuente of a cobro row. The combo entries come from cargarFuentesCobro, so
        ' their text must match what is stored in ing_albaranescobros.fuente.
        filtroFormaPago = ""
        If txtFormaPago.Text <> "Todas" Then
            filtroFormaPago = " AND ing_albaranescobros.fuente = '" & textoSql(txtFormaPago.Text) & "'"
        End If


        ' This filter is always applied. An empty obra box gives LIKE '%%', which matches any obra
        ' that is not NULL.
        filtroObra = " AND ing_albaranes.obra LIKE '%" & textoSql(txtObra.Text) & "%'"

        ' The displayed number is numero with the serie appended; for example, numero 15 and serie
        ' A give 15A. Searches still compare against the raw numero column.
        campoNumero = " CONCAT(ing_albaranes.numero, ing_albaranes.serie) numero"

        ' Typed text gets no added wildcards, so it must be the whole number unless the user types
        ' % themselves. An empty box becomes % and matches every number.
        If opNumero.Checked = True Then
            If txtBuscar.Text <> "" Then
                busqueda = textoSql(txtBuscar.Text)
            Else
                busqueda = "%"
            End If
            ' The LEFT JOIN gives one row per cobro, and GROUP BY ing_albaranes.id folds them back
            ' into one row per albarán. total_cobrado is the sum of that albarán's cobros, or NULL
            ' when it has none. With a forma de pago filter, only albaranes that have a cobro from
            ' that source remain. The actividades table lives in the schema named USUARIOSERVIDOR
            ' plus "_god_comun", and papelera=0 leaves out deleted albaranes.
            filtrado = consultar("SELECT ing_albaranes.id, ing_albaranes.fecha, " & campoNumero & ", CONCAT(ing_albaranes.cif,' ', ing_albaranes.cliente,' (', ing_clientes_locales.nombrecomercial,')') cliente , ing_albaranes.obra, ing_albaranes.base, ing_albaranes.iva, ing_albaranes.recargo, ing_albaranes.total, ing_albaranes.estado, ing_albaranes.situacion, ing_albaranes.fechacobro, SUM(ing_albaranescobros.importe) total_cobrado, ing_albaranescobros.fuente, ing_albaranes.idactividad, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.digitosNumAlbaran, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.seriealbaran FROM ing_albaranes JOIN ing_clientes_locales ON ing_albaranes.idclientelocal=ing_clientes_locales.id JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades ON ing_albaranes.idactividad= " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.id LEFT JOIN ing_albaranescobros ON ing_albaranes.id=ing_albaranescobros.idalbaran WHERE ing_albaranes.fecha Between '" & desde & "' And '" & hasta & "' AND ing_albaranes.numero Like '" & busqueda & "' " & filtroObra & " " & filtroSituacion & filtroSerie & filtroCaja & filtroFormaPago & " " & filtroActividad & "  AND ing_albaranes.papelera=0 GROUP BY ing_albaranes.id " & filtroOrden, bdEmpresaServer)
        End If

        ' CIF search is a prefix match: the text is followed by %.
        If opCif.Checked = True Then
            busqueda = textoSql(txtBuscar.Text) & "%"
            filtrado = consultar("SELECT ing_albaranes.id, ing_albaranes.fecha, " & campoNumero & ", CONCAT(ing_albaranes.cif,' ', ing_albaranes.cliente,' (', ing_clientes_locales.nombrecomercial,')') cliente , ing_albaranes.obra, ing_albaranes.base, ing_albaranes.iva, ing_albaranes.recargo, ing_albaranes.total, ing_albaranes.estado, ing_albaranes.situacion, ing_albaranes.fechacobro, SUM(ing_albaranescobros.importe) total_cobrado, ing_albaranescobros.fuente, ing_albaranes.idactividad, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.digitosNumAlbaran, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.seriealbaran FROM ing_albaranes JOIN ing_clientes_locales ON ing_albaranes.idclientelocal=ing_clientes_locales.id JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades ON ing_albaranes.idactividad= " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.id LEFT JOIN ing_albaranescobros ON ing_albaranes.id=ing_albaranescobros.idalbaran WHERE ing_albaranes.fecha Between '" & desde & "' And '" & hasta & "' AND  ing_albaranes.cif Like '" & busqueda & "' " & filtroObra & " " & filtroSituacion & filtroSerie & filtroCaja & filtroFormaPago & " " & filtroActividad & "  AND ing_albaranes.papelera=0 GROUP BY ing_albaranes.id " & filtroOrden, bdEmpresaServer)
        End If

        ' Name search compares against "cliente (nombrecomercial)". "orden alfabetico" matches
        ' from the start of that text and "contenido" matches anywhere in it.
        If opNombre.Checked = True Then
            If txtTipoBusqueda.Text = "orden alfabetico" Then
                busqueda = textoSql(txtBuscar.Text) & "%"
            End If
            If txtTipoBusqueda.Text = "contenido" Then
                busqueda = "%" & textoSql(txtBuscar.Text) & "%"
            End If
            filtrado = consultar("SELECT ing_albaranes.id, ing_albaranes.fecha, " & campoNumero & ", CONCAT(ing_albaranes.cif,' ', ing_albaranes.cliente,' (', ing_clientes_locales.nombrecomercial,')') cliente , ing_albaranes.obra, ing_albaranes.base, ing_albaranes.iva, ing_albaranes.recargo, ing_albaranes.total, ing_albaranes.estado, ing_albaranes.situacion, ing_albaranes.fechacobro, SUM(ing_albaranescobros.importe) total_cobrado, ing_albaranescobros.fuente, ing_albaranes.idactividad, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.digitosNumAlbaran, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.seriealbaran FROM ing_albaranes JOIN ing_clientes_locales ON ing_albaranes.idclientelocal=ing_clientes_locales.id JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades ON ing_albaranes.idactividad= " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.id LEFT JOIN ing_albaranescobros ON ing_albaranes.id=ing_albaranescobros.idalbaran WHERE ing_albaranes.fecha Between '" & desde & "' And '" & hasta & "' AND CONCAT(ing_albaranes.cliente,' (', ing_clientes_locales.nombrecomercial,')') Like '" & busqueda & "' " & filtroObra & " " & filtroSituacion & filtroSerie & filtroCaja & filtroFormaPago & " " & filtroActividad & "  AND ing_albaranes.papelera=0 GROUP BY ing_albaranes.id " & filtroOrden, bdEmpresaServer)
        End If

        lvListado.Items.Clear()
        ' The record count drops to 0 first, so an empty result shows zero records.
        lbRegistros.Text = 0

        lvListado.SmallImageList = ilImagenes

        ' When there are rows, lbid starts at the first row's id. Modify and delete act on that
        ' albarán until another item is clicked.
        If filtrado.Rows.Count > 0 Then
            lbid.Text = filtrado.Rows(0).Item("id")
            lbRegistros.Text = filtrado.Rows.Count

            ' Each item's text is the albarán id, which the click handler reads back. Its subitems
            ' follow in this order: fecha, número, cliente, obra, base, IVA, recargo, total,
            ' situacion, fechacobro and fuente. lvListado_ColumnClick relies on columns 1 to 3
            ' being fecha, número and cliente.
            For i = 0 To filtrado.Rows.Count - 1
                lvListado.Items.Add(filtrado.Rows(i).Item("id"))
                ' New items take the checked state of chTodos, so the "all" box still matches the
                ' rows after a reload.
                lvListado.Items(i).Checked = chTodos.Checked
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("fecha"))
                Dim numero As String = filtrado.Rows(i).Item("numero")
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("numero"))
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("cliente"))
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("obra"))

                ' Zero amounts show as blank cells and are skipped in the totals. Each total
                ' round-trips through text: FormatNumber writes it in the current culture and CDbl
                ' reads it back. For example, "0,00" plus 100 gives "100,00", and adding 50,5 then
                ' gives "150,50".
                If filtrado.Rows(i).Item("base") <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(filtrado.Rows(i).Item("base")))
                    txtTotalBases.Text = FormatNumber(CDbl(txtTotalBases.Text) + CDbl(filtrado.Rows(i).Item("base")))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
                If filtrado.Rows(i).Item("iva") <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(filtrado.Rows(i).Item("iva")))
                    txtTotalIvas.Text = FormatNumber(CDbl(txtTotalIvas.Text) + CDbl(filtrado.Rows(i).Item("iva")))

                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
                If filtrado.Rows(i).Item("recargo") <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(filtrado.Rows(i).Item("recargo")))
                    txtTotalRecargos.Text = FormatNumber(CDbl(txtTotalRecargos.Text) + CDbl(filtrado.Rows(i).Item("recargo")))

                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
                If filtrado.Rows(i).Item("total") <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(filtrado.Rows(i).Item("total")))
                    txtTotalTotales.Text = FormatNumber(CDbl(txtTotalTotales.Text) + CDbl(filtrado.Rows(i).Item("total")))

                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
                ' A NULL situacion shows as a blank cell.
                If IsDBNull(filtrado.Rows(i).Item("situacion")) = False Then
                    lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("situacion"))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If

                If IsDBNull(filtrado.Rows(i).Item("fechacobro")) = False Or filtrado.Rows(i).Item("fechacobro").ToString <> "" Then
                    lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("fechacobro"))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
                ' FACTURADO rows are green, and PTE DE FACTURAR or NULL estado rows are red. Any
                ' other estado, including an empty one, keeps the default colour.
                If IsDBNull(filtrado.Rows(i).Item("estado")) = False Then
                    Select Case filtrado.Rows(i).Item("estado")
                        Case "FACTURADO"
                            lvListado.Items(i).ForeColor = Color.Green
                        Case "PTE DE FACTURAR"
                            lvListado.Items(i).ForeColor = Color.Red
                    End Select

                Else
                    lvListado.Items(i).ForeColor = Color.Red
                End If

                ' fuente is not aggregated by the GROUP BY, so an albarán with several cobros
                ' shows the fuente of one of them. It is blank when the albarán has no cobros.
                If IsDBNull(filtrado.Rows(i).Item("fuente")) = False Then
                    lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("fuente"))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
            Next
            ' Scrolls so that the last row is visible.
            lvListado.Items(lvListado.Items.Count() - 1).EnsureVisible()
        End If

    End Sub

    ''' <summary>
    ''' The second comma-separated entry of the translated permisoIngresos value decides whether the
    ''' add and delete buttons are shown. The same lookup gates the editor options and the Delete
    ''' key.
    ''' </summary>
    Private Sub frmListadoFacturas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim perm() As String

        Dim perfil As String = RWUSUARIOACTIVO("permisoIngresos")
        perfil = traducirPermiso(perfil, 3)
        perm = perfil.Split(",")

        btnAñadir.Visible = perm(1)
        btnEliminar.Visible = perm(1)

    End Sub

    ''' <summary>
    ''' Binds txtActividad to the activities table, with id as value and actividad as display text,
    ''' and preselects the first row flagged principal. If no row is flagged, the binding's default
    ''' selection stays.
    ''' </summary>
    Friend Sub cargarActividades()
        Dim actividades As DataTable = modFunciones_comunes.cargarActividades(True)
        txtActividad.DataSource = actividades

        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"

        For x = 0 To actividades.Rows.Count - 1
            If actividades.Rows(x).Item("principal") = True Then
                txtActividad.SelectedValue = actividades.Rows(x).Item("id")
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Refills txtSerie with "Todas" plus each distinct serie found on albaranes in the current
    ''' date range, then selects "Todas". Unlike cargarListado, it does not catch a bad date, so the
    ''' date boxes must already be valid when it is called.
    ''' </summary>
    Public Sub cargarSeries()
        Dim desde As String
        Dim hasta As String
        Dim rs As DataTable

        desde = formatoFechaDb(CDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text))
        hasta = formatoFechaDb(CDate(txtHastaFecha.Text & lbHastaEjercicio.Text))

        rs = consultar("SELECT ing_albaranes.serie FROM ing_albaranes WHERE (((ing_albaranes.fecha) Between '" & desde & "' And '" & hasta & "')) GROUP BY ing_albaranes.serie ORDER BY ing_albaranes.serie", bdEmpresaServer)

        ' Changing the text here does not reload the list, because txtSerie_SelectedIndexChanged
        ' only reacts when the combo has focus.
        txtSerie.Items.Clear()
        txtSerie.Text = ""

        txtSerie.Items.Add("Todas")

        For i = 0 To rs.Rows.Count - 1
            txtSerie.Items.Add(rs.Rows(i).Item("serie"))
        Next

        txtSerie.Text = "Todas"

    End Sub

    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        modificarAlbaran()
    End Sub

    ''' <summary>
    ''' Opens the selected albarán in one of two editors, chosen by the company's modIngAlbaranExt
    ''' flag. After the modal editor closes, it reloads the list and reselects the same position.
    ''' </summary>
    Public Sub modificarAlbaran()
        Dim rw As DataRow
        Dim idsuperior As String
        Dim opcionesFac() As String
        Dim ultimoNFac As String
        Dim serieIzquierda As Boolean
        Dim dtActividad As DataTable
        Dim serie As String = Nothing
        Dim numero As String
        Dim itemselec As Integer

        If lvListado.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        ' The row index is kept, not the id, so after the reload the same position is reselected
        ' even if the row order has changed.
        itemselec = lvListado.SelectedIndices(0)

        ' The editor receives lbid.Text, which the click handler and cargarListado set, rather
        ' than the selected item itself.
        If lbid.Text <> "" Then
            rw = consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA & "", bdComunServer).Rows(0)

            ' When the actividad places the serie to the left of the number, the two boxes on the
            ' editor swap their Left positions.
            serieIzquierda = serieIquierda(txtActividad.SelectedValue, "seriealbaran")

            dtActividad = consultar("SELECT * FROM empresa_actividades WHERE id=" & txtActividad.SelectedValue & "", bdComunServer)
            If dtActividad.Rows.Count > 0 Then
                serie = dtActividad.Rows(0).Item("seriepresupuesto")
            End If

            ' The extended editor opens locked, with chBloqueo checked. Users whose second
            ' permission entry is true can see the lock and the specifications button.
            ' cargarAlbaran runs after the id, actividad and permissions are set, and ShowDialog
            ' blocks until the editor closes.
            If rw.Item("modIngAlbaranExt") = True Then
                With frmEditarAlbaranExt
                    .Text = "Modificar Albaran"

                    .lbId.Text = lbid.Text

                    .cargarActividades(txtActividad.SelectedValue)

                    If serieIzquierda = True Then
                        Dim left As Integer = .txtNumero.Left
                        Dim left2 As Integer = .txtSerie.Left

                        .txtNumero.Left = left2
                        .txtSerie.Left = left

                    End If

                    .chBloqueo.Checked = True

                    Dim perm() As String
                    Dim perfil As String = RWUSUARIOACTIVO("permisoIngresos")
                    perfil = traducirPermiso(perfil, 3)
                    perm = perfil.Split(",")

                    .chBloqueo.Visible = perm(1)
                    .btnModificarEspecificaciones.Visible = perm(1)

                    .cargarAlbaran()

                    .ShowDialog()
                End With
            Else
                ' Follows the same flow as the extended editor, but the id goes into lbidAlbaran
                ' and the permission also enables chFacturado.
                With frmEditarAlbaran
                    .Text = "Modificar Albaran"
                    .lbidAlbaran.Text = lbid.Text
                    .cargarActividades(txtActividad.SelectedValue)

                    If serieIzquierda = True Then
                        Dim left As Integer = .txtNumero.Left
                        Dim left2 As Integer = .txtSerie.Left

                        .txtNumero.Left = left2
                        .txtSerie.Left = left

                    End If

                    .chBloqueo.Checked = True

                    Dim perm() As String
                    Dim perfil As String = RWUSUARIOACTIVO("permisoIngresos")
                    perfil = traducirPermiso(perfil, 3)
                    perm = perfil.Split(",")

                    .chBloqueo.Visible = perm(1)
                    .chFacturado.Enabled = perm(1)

                    .cargarAlbaran()

                    .ShowDialog()
                End With
            End If

            ' The reload runs after the editor closes so that edits show. Reselection only happens
            ' if the old index still exists, and lbid is updated to match the reselected item.
            Call cargarListado()

            If itemselec < lvListado.Items.Count Then
                lvListado.EnsureVisible(itemselec)
                lvListado.Items(itemselec).Selected = True
                lbid.Text = lvListado.Items(itemselec).Text
            End If

        Else
            MsgBox("Seleccione el albaran que quiere modificar", MsgBoxStyle.Information, "Aviso")
        End If


    End Sub

    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
        eliminarAlbaran()
    End Sub

    ''' <summary>
    ''' Deleting sets papelera=True instead of removing the row, so cargarListado's papelera=0
    ''' filter hides it, and it stamps sincronizado with the current date and time. lbid is then
    ''' cleared so a second delete does nothing until another item is chosen, and
    ''' modInventario.inventario("Venta") runs. The list reloads whether or not the user confirmed.
    ''' </summary>
    Public Sub eliminarAlbaran()
        Dim consulta As MsgBoxResult

        If lbid.Text = "" Then
            Exit Sub
        End If

        consulta = MsgBox("¿Seguro que deseas eliminar el albaran seleccionado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Pregunta")

        If consulta = MsgBoxResult.Yes Then
            Call execSql("UPDATE ing_albaranes SET papelera=True, sincronizado='" & formatoFechaHoraDb(Now()) & "' WHERE id=" & lbid.Text & "", bdEmpresaServer)
            lbid.Text = ""
            modInventario.inventario("Venta")
        End If
        Call cargarListado()
    End Sub

    ''' <summary>
    ''' When the box loses focus, formatoCortoFecha normalises the typed date with the selected
    ''' year, and the "/year" suffix is then removed so the box holds only day/month. A valid result
    ''' reloads the list and clears txtMes, because the range no longer comes from a month.
    ''' </summary>
    Private Sub txtDesdeFecha_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesdeFecha.LostFocus
        txtDesdeFecha.Text = formatoCortoFecha(txtDesdeFecha.Text, CInt(udEjercicio.Value)).Replace("/" & udEjercicio.Value, "")

        If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) = True Then
            Call cargarListado()
            txtMes.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Does the same as the start date box, for the end of the range.
    ''' </summary>
    Private Sub txtHastaFecha_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHastaFecha.LostFocus
        txtHastaFecha.Text = formatoCortoFecha(txtHastaFecha.Text, CInt(udEjercicio.Value)).Replace("/" & udEjercicio.Value, "")

        If IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) = True Then
            cargarListado()
            txtMes.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' The year labels are always updated so that date checks use the new year. The list only
    ''' reloads when the user changed the value; changes made by code do not query.
    ''' </summary>
    Private Sub udEjercicio_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udEjercicio.ValueChanged
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value

        If udEjercicio.Focused = True Then
            cargarListado()
        End If

    End Sub

    ''' <summary>
    ''' Prints filtrado, the rows of the last completed load, with the range built from the boxes
    ''' plus the year labels. Nothing happens when the list is empty.
    ''' </summary>
    Private Sub btmImpListado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btmImpListado.Click
        If lvListado.Items.Count = 0 Then
            Exit Sub
        End If

        listadoAlbaranes(filtrado, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text)
    End Sub


    ''' <summary>
    ''' Key code 46 is Keys.Delete. Deleting from the keyboard needs the same permission entry that
    ''' shows or hides the delete button.
    ''' </summary>
    Private Sub lvListado_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvListado.KeyDown
        Dim KeyC As Integer

        KeyC = e.KeyCode

        Select Case KeyC

            Case 46
                Dim perm() As String
                Dim perfil As String = RWUSUARIOACTIVO("permisoIngresos")
                perfil = traducirPermiso(perfil, 3)
                perm = perfil.Split(",")

                If perm(1) = True Then
                    eliminarAlbaran()
                End If

        End Select
    End Sub

    ''' <summary>
    ''' RWCONTROL("opcionespdf") picks the PDF mode, defaulting to "Guardar" when it is NULL. Only
    ''' the "Guardar" mode asks for a file, and cancelling that dialog ends the export. Other modes
    ''' pass an empty path to listadoAlbaranesPdf.
    ''' </summary>
    Private Sub btnGuardarPdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardarPdf.Click

        If lvListado.Items.Count = 0 Then
            Exit Sub
        End If

        Dim opcionesPdf As String = "Guardar"

        If IsDBNull(RWCONTROL("opcionespdf")) = False Then
            opcionesPdf = RWCONTROL("opcionespdf")
        End If

        Dim dirXmls As String = ""
        If opcionesPdf = "Guardar" Then
            With sfdPdf
                .Filter = "Archivos pdf (*.pdf)|*.pdf"
                .Title = "Seleccionar una archivo"
                .FileName = Me.Text
                If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                If .FileName <> "" Then
                    dirXmls = sfdPdf.FileName
                End If
            End With
        End If

        listadoAlbaranesPdf(filtrado, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text, dirXmls, opcionesPdf)

    End Sub


    ''' <summary>
    ''' A specific actividad is required, because the new albarán takes that actividad's
    ''' seriealbaran with underscores removed, or an empty serie if it has none.
    ''' </summary>
    Private Sub btnAñadir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAñadir.Click
        Dim serie As String
        Dim numero As String
        Dim serieIzquierda As Boolean
        Dim dtActividad As DataTable

        If txtActividad.SelectedValue = 0 Then
            MsgBox("Situese en una actividad", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If

        Dim rw As DataRow = consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA & "", bdComunServer).Rows(0)

        serieIzquierda = serieIquierda(txtActividad.SelectedValue, "seriealbaran")

        serie = ""
        dtActividad = consultar("SELECT * FROM empresa_actividades WHERE id=" & txtActividad.SelectedValue & "", bdComunServer)
        If dtActividad.Rows.Count > 0 Then
            If IsDBNull(dtActividad.Rows(0).Item("seriealbaran")) = False Then
                serie = dtActividad.Rows(0).Item("seriealbaran")
            End If
        End If

        If rw.Item("modIngAlbaranExt") = True Then
            With frmEditarAlbaranExt
                .Text = "Nuevo Albaran"
                .cargarActividades(txtActividad.SelectedValue)


                .lbejercicio.Text = "/" & udEjercicio.Value

                ' The default date depends on the year shown: a past year gets 31/12, the current
                ' year gets today's day/month, and a future year gets 01/01. Format(Now, "yyyy")
                ' gives text, which is converted for the comparison with the decimal year.
                If udEjercicio.Value < Format(Now, "yyyy") Then
                    .txtFecha.Text = "31/12"
                End If

                If udEjercicio.Value = Format(Now, "yyyy") Then
                    .txtFecha.Text = Format(Now, "dd/MM")
                End If

                If udEjercicio.Value > Format(Now, "yyyy") Then
                    .txtFecha.Text = "01/01"
                End If

                If serieIzquierda = True Then
                    Dim left As Integer = .txtNumero.Left
                    Dim left2 As Integer = .txtSerie.Left

                    .txtNumero.Left = left2
                    .txtSerie.Left = left

                End If

                .txtSerie.Text = serie.Replace("_", "")
                ' numeroAlbaran runs only after the actividad and serie are in place on the
                ' editor.
                .numeroAlbaran()

                .ShowDialog()
            End With
        Else
            With frmEditarAlbaran
                .Text = "Nuevo Albaran"
                .txtFecha.Enabled = True
                .lbejercicio.Text = "/" & udEjercicio.Value

                If udEjercicio.Value < Format(Now, "yyyy") Then
                    .txtFecha.Text = "31/12"
                End If

                If udEjercicio.Value = Format(Now, "yyyy") Then
                    .txtFecha.Text = Format(Now, "dd/MM")
                End If

                If udEjercicio.Value > Format(Now, "yyyy") Then
                    .txtFecha.Text = "01/01"
                End If

                .cargarActividades(txtActividad.SelectedValue)


                If serieIzquierda = True Then
                    Dim left As Integer = .txtNumero.Left
                    Dim left2 As Integer = .txtSerie.Left

                    .txtNumero.Left = left2
                    .txtSerie.Left = left

                End If

                .txtSerie.Text = serie.Replace("_", "")
                .numeroAlbaran()

                .ShowDialog()

            End With
        End If

        ' Reloads after the editor closes so that a saved albarán appears.
        Call cargarListado()

    End Sub

    Private Sub lvListado_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListado.DoubleClick
        enviarDatos()
    End Sub

    ''' <summary>
    ''' lbDestino decides what a double click does: empty edits the albarán, and "editarTpv" opens
    ''' the TPV sale view. The id is copied into idVenta before Me.Dispose, because this form's
    ''' controls are gone after that call.
    ''' </summary>
    Private Sub enviarDatos()
        Select Case lbDestino.Text
            Case ""
                Call modificarAlbaran()
            Case "editarTpv"
                Dim idVenta As Integer = lbid.Text
                Me.Dispose()
                With frmVentaTpvVista
                    .lbId.Text = idVenta
                    .cargarDatos()
                    .ShowDialog()
                End With
        End Select


    End Sub

    ''' <summary>
    ''' When no item is selected, SelectedItems(0) throws, and the empty Catch leaves lbid
    ''' unchanged.
    ''' </summary>
    Private Sub lvListado_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListado.Click
        Try
            lbid.Text = lvListado.SelectedItems(0).Text
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Typing in the search or obra box resets a counter to 0 and starts tmBusqueda. The reload
    ''' happens in lbTiempoBusqueda_TextChanged once the counter reaches 3, so typing several
    ''' characters quickly gives one query instead of one per key.
    ''' </summary>
    Private Sub txtBuscar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged, txtObra.TextChanged
        lbTiempoBusqueda.Text = 0
        tmBusqueda.Start()
    End Sub


    ''' <summary>
    ''' Switching the search field reloads at once and returns focus to the search box.
    ''' </summary>
    Private Sub opNumero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opNumero.Click
        cargarListado()
        txtBuscar.Focus()
    End Sub


    Private Sub opCif_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opCif.Click
        cargarListado()
        txtBuscar.Focus()
    End Sub


    Private Sub opNombre_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opNombre.Click
        cargarListado()
        txtBuscar.Focus()
    End Sub


    ''' <summary>
    ''' Reloads only when the user changed the search type, and then returns focus to the search
    ''' box.
    ''' </summary>
    Private Sub txtTipoBusqueda_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTipoBusqueda.SelectedIndexChanged
        If txtTipoBusqueda.Focused = True Then
            cargarListado()
            txtBuscar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Choosing a month sets the range, refreshes the serie list for it and then reloads.
    ''' cargarSeries comes before the query so that txtSerie is back on "Todas" when cargarListado
    ''' reads it.
    ''' </summary>
    Private Sub txtMes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMes.SelectedIndexChanged
        If txtMes.Focused = True Then
            fechasMes()
            Call cargarSeries()
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' Sets the day/month boxes for the month named in txtMes, or the whole year when it is empty.
    ''' The end date is the first day of the month plus one month minus one day, in the year from
    ''' lbDesdeEjercicio. For Febrero in a leap year, 01/02 becomes 01/03 and then 29/02. The
    ''' AddDays(-Day + 1) step leaves the date on day 1, where it already is.
    ''' </summary>
    Friend Sub fechasMes()
        Select Case txtMes.Text
            Case ""
                txtDesdeFecha.Text = "01/01"
                txtHastaFecha.Text = "31/12"
            Case "Enero"
                txtDesdeFecha.Text = "01/01"
                txtHastaFecha.Text = Format(CDate("01/01" & lbDesdeEjercicio.Text).AddDays(-CDate("01/01" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Febrero"
                txtDesdeFecha.Text = "01/02"
                txtHastaFecha.Text = Format(CDate("01/02" & lbDesdeEjercicio.Text).AddDays(-CDate("01/02" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Marzo"
                txtDesdeFecha.Text = "01/03"
                txtHastaFecha.Text = Format(CDate("01/03" & lbDesdeEjercicio.Text).AddDays(-CDate("01/03" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Abril"
                txtDesdeFecha.Text = "01/04"
                txtHastaFecha.Text = Format(CDate("01/04" & lbDesdeEjercicio.Text).AddDays(-CDate("01/04" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Mayo"
                txtDesdeFecha.Text = "01/05"
                txtHastaFecha.Text = Format(CDate("01/05" & lbDesdeEjercicio.Text).AddDays(-CDate("01/05" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Junio"
                txtDesdeFecha.Text = "01/06"
                txtHastaFecha.Text = Format(CDate("01/06" & lbDesdeEjercicio.Text).AddDays(-CDate("01/06" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Julio"
                txtDesdeFecha.Text = "01/07"
                txtHastaFecha.Text = Format(CDate("01/07" & lbDesdeEjercicio.Text).AddDays(-CDate("01/07" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Agosto"
                txtDesdeFecha.Text = "01/08"
                txtHastaFecha.Text = Format(CDate("01/08" & lbDesdeEjercicio.Text).AddDays(-CDate("01/08" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Septiembre"
                txtDesdeFecha.Text = "01/09"
                txtHastaFecha.Text = Format(CDate("01/09" & lbDesdeEjercicio.Text).AddDays(-CDate("01/09" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Octubre"
                txtDesdeFecha.Text = "01/10"
                txtHastaFecha.Text = Format(CDate("01/10" & lbDesdeEjercicio.Text).AddDays(-CDate("01/10" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Noviembre"
                txtDesdeFecha.Text = "01/11"
                txtHastaFecha.Text = Format(CDate("01/11" & lbDesdeEjercicio.Text).AddDays(-CDate("01/11" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Diciembre"
                txtDesdeFecha.Text = "01/12"
                txtHastaFecha.Text = Format(CDate("01/12" & lbDesdeEjercicio.Text).AddDays(-CDate("01/12" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")

        End Select

    End Sub

    ''' <summary>
    ''' Reloads only for a serie the user picked, not for the refills done by cargarSeries.
    ''' </summary>
    Private Sub txtSerie_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSerie.SelectedIndexChanged
        If txtSerie.Focused = True Then
            cargarListado()
        End If
    End Sub


    Private Sub frmListadoAlbaranes_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Runs on each tick and also on the reset to 0. Only the value 3 stops the timer and reloads.
    ''' </summary>
    Private Sub lbTiempoBusqueda_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbTiempoBusqueda.TextChanged
        If lbTiempoBusqueda.Text = 3 Then
            tmBusqueda.Stop()
            cargarListado()
        End If
    End Sub

    Private Sub tmBusqueda_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmBusqueda.Tick
        ' Adds one per tick, converting the label text to a number for the addition and back to
        ' text.
        lbTiempoBusqueda.Text += 1
    End Sub

    ''' <summary>
    ''' Checks or unchecks every current row to match chTodos.
    ''' </summary>
    Private Sub chTodos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chTodos.Click
        For i = 0 To lvListado.Items.Count - 1
            lvListado.Items(i).Checked = chTodos.Checked
        Next
    End Sub

    ''' <summary>
    ''' Columns 1 (fecha) and 2 (número) sort by date and number, and column 3 (cliente) sorts by
    ''' client. Any other column keeps the current order but still reloads.
    ''' </summary>
    Private Sub lvListado_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvListado.ColumnClick
        Select Case e.Column
            Case 1
                lbOrden.Text = ""
            Case 2
                lbOrden.Text = ""
            Case 3
                lbOrden.Text = "cliente"
        End Select
        cargarListado()
    End Sub

    Private Sub txtActividad_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtActividad.SelectedIndexChanged
        If txtActividad.Focused = True Then
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' Hands the albarán back to the invoice editor that opened this list: frmEditarFactura
    ''' receives the id in lbid, and frmEditarFacturaExt receives the whole ListView. Any other
    ''' lbDestino does nothing.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Select Case lbDestino.Text
            Case "editarFactura"
                frmEditarFactura.importarAlbaran(lbid.Text)
                Me.Dispose()
            Case "editarFacturaExt"
                frmEditarFacturaExt.importarAlbaran(Me.lvListado)
                Me.Dispose()
        End Select

    End Sub

    ''' <summary>
    ''' frmFacturarAlbaranes receives this form's ListView itself, the current actividad and today's
    ''' date. The list is reloaded after it closes.
    ''' </summary>
    Private Sub btnFacturacionAlbaranes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFacturacionAlbaranes.Click
        With frmFacturarAlbaranes
            .txtFecha.Text = Format(Now, "dd/MM/yyyy")
            .idActividad = txtActividad.SelectedValue
            .txtDocumento.Text = "Factura"
            .lvAlbaranes = Me.lvListado
            .ShowDialog()

        End With

        cargarListado()
    End Sub

    ''' <summary>
    ''' Fills txtFormaPago with "Todas", "CAJA" and one entry per bank account of the company whose
    ''' id is in frmPrincipal.lbId. Each account entry is the bancos name looked up by the four
    ''' characters of cuentabanco starting at position 5, then a dash, then ten characters from
    ''' position 15. cargarListado compares these texts against fuente.
    ''' </summary>
    Friend Sub cargarFuentesCobro()
        txtFormaPago.Items.Clear()
        Dim rs As DataTable = consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & frmPrincipal.lbId.Text & "", bdComunServer)

        txtFormaPago.Items.Add("Todas")
        txtFormaPago.Items.Add("CAJA")
        For x = 0 To rs.Rows.Count - 1
            txtFormaPago.Items.Add(consultar("SELECT * FROM bancos WHERE codigo='" & textoSql(Mid(rs.Rows(x).Item("cuentabanco"), 5, 4)) & "'", bdComunServer).Rows(0).Item("banco") & " - " & Mid(rs.Rows(x).Item("cuentabanco"), 15, 10))
        Next
    End Sub

    ''' <summary>
    ''' Reloads only when the user picked a payment source.
    ''' </summary>
    Private Sub txtFormaPago_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFormaPago.SelectedIndexChanged
        If txtFormaPago.Focused = True Then
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' Reloads only when the user picked a situacion.
    ''' </summary>
    Private Sub txtSituacion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSituacion.SelectedIndexChanged
        If txtSituacion.Focused = True Then
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' A radio click reloads the list, and cargarListado reads which button is checked.
    ''' </summary>
    Private Sub rbTodos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbTodos.Click
        cargarListado()
    End Sub

    Private Sub rbFacturados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbFacturados.Click
        cargarListado()
    End Sub

    Private Sub rbPtesFacturar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPtesFacturar.Click
        cargarListado()
    End Sub

    ''' <summary>
    ''' Opens frmListadoCaja with this list's year, range, serie and actividad. cargarSeries and
    ''' cargarFuentesCobro run before their combos' text is set, so the copied values are among the
    ''' items. cargarListado runs last, with all filters in place.
    ''' </summary>
    Private Sub btnCaja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCaja.Click
        With frmListadoCaja
            .udEjercicio.Value = udEjercicio.Value
            .lbDesdeEjercicio.Text = "/" & udEjercicio.Value
            .lbHastaEjercicio.Text = "/" & udEjercicio.Value
            .txtDesdeFecha.Text = txtDesdeFecha.Text
            .txtHastaFecha.Text = txtHastaFecha.Text
            .cargarSeries()
            .txtSerie.Text = txtSerie.Text
            .cargarUsuarios()
            .cargarFuentesCobro()
            .txtFormaPago.Text = "Todas"
            .lbIdActividad.Text = txtActividad.SelectedValue
            .cargarListado()
            .ShowDialog()
        End With
    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click

    End Sub

    Private Sub txtDesdeFecha_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDesdeFecha.TextChanged

    End Sub

    Private Sub lvListado_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvListado.SelectedIndexChanged

    End Sub

    Private Sub rbPtesFacturar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPtesFacturar.CheckedChanged

    End Sub
End Class
