''' <summary>
''' Builds, shows and saves a commission settlement for sales agents. For an unsaved settlement,
''' nuevasComisiones joins one query per agent from construirConsultaComerciales to compute lines
''' from uncommissioned invoices up to the chosen date. For a saved one (lbId holds its id),
''' modificarComisiones reloads the stored lines. Both keep the lines in tbComercialesComisiones,
''' and cargarComisionesComercial filters them into lvComisiones for the agent picked in
''' lvComerciales. guardar rewrites the header and every line, and marks the invoices as
''' commissioned. Printing, PDF export and self-invoicing record a situacion on the lines and then
''' reload through modificarComisiones.
''' </summary>
Public Class frmEditarComisionesComerciales

    ''' <summary>
    ''' Agent rows (id, comercial, situacion) that cargarComisionesComercial searches for the group
    ''' box title. cargarComerciales fills it with every agent and an empty situacion;
    ''' modificarComisiones fills it with only the agents that have lines in the saved settlement.
    ''' </summary>
    Dim tbComerciales As DataTable
    'Almacena las comisiones para guardar las que se añadan que ya estaran calculadas
    Dim tbComercialesComisiones As DataTable

    ''' <summary>
    ''' Runs only for unsaved settlements (see txtFecha_LostFocus). It needs txtFecha to parse as a
    ''' date, because CDate throws otherwise. The query returns one row per agent and commission
    ''' level, and only for agents with at least one uncommissioned invoice up to the date.
    ''' </summary>
    Friend Sub nuevasComisiones()
        'Pongo la fecha y cargo las comisiones de los comerciales que cumplan. Todas las que tenga el comercial por encima

        Dim fecha As String = formatoFechaDb(CDate(txtFecha.Text))

        'Uno las comisiones con los comerciales que las tienen. consulto las comisiones cuya fecha actual sea inferior a la indicada
        'y que las facturas no esten comisionadas.
        'Agrupo por comercial para construir una unica consulta
        Dim tbComisiones As DataTable = consultar("SELECT rrhh_comerciales.id idComercial, CONCAT(rrhh_comerciales.nombre,' ',rrhh_comerciales.apellido1,' ', rrhh_comerciales.apellido2) comercial, rrhh_comerciales_comisiones.orden, rrhh_comerciales_comisiones.porcentaje, rrhh_comisiones.concepto
                FROM rrhh_comerciales_comisiones
                JOIN rrhh_comerciales ON rrhh_comerciales_comisiones.idComercial=rrhh_comerciales.id
                JOIN ing_clientes ON rrhh_comerciales.id=ing_clientes.idComercial
                JOIN ing_facturas ON ing_clientes.id=ing_facturas.idcliente
                JOIN rrhh_comisiones ON rrhh_comerciales_comisiones.idComision=rrhh_comisiones.id               
                WHERE ing_facturas.comisionado=0 AND ing_facturas.fecha<='" & fecha & "'
                GROUP BY rrhh_comerciales_comisiones.idComercial, rrhh_comerciales_comisiones.idComision", bdEmpresaServer)

        'Obtengo la lista de comerciales
        Dim listaComerciales = tbComisiones.AsEnumerable().
            GroupBy(Function(row) New With {
                Key .idComercial = row.Field(Of Integer)("idComercial"),
                Key .comercial = row.Field(Of String)("comercial")}).
            Select(Function(grp) grp.First()).
            Select(Function(row) New With {
                .idComercial = row.Field(Of Integer)("idComercial"),
                .comercial = row.Field(Of String)("comercial")}).
            ToList()

        'Preparo la consulta para obtener directamente las facturas de los comerciales
        Dim consulta As String = ""
        ' listaComerciales holds each distinct agent once. For example, rows for agent 5 at orden
        ' 0, 1 and 2 give a single entry, and its three rows are then filtered back out here.
        For Each com In listaComerciales
            Dim idComercial As Integer = com.idComercial
            ' CopyToDataTable throws on an empty sequence, but every listed agent came from
            ' tbComisiones, so at least one row always matches.
            Dim nombreComercial As String = com.comercial
            'Pruebo el filtrar con el datatable
            Dim tbComisionesComercial As DataTable = _
                tbComisiones.AsEnumerable().
                Where(Function(row) row.Field(Of Integer)("idComercial") = idComercial).
                CopyToDataTable()

            ' Only the first subquery has no leading UNION ALL. Every subquery yields the same
            ' thirteen columns in the same order, so the union lines up.
            If consulta <> "" Then
                consulta &= " UNION ALL "
            End If
            consulta &= construirConsultaComerciales(idComercial, nombreComercial, tbComisionesComercial, fecha)
        Next


        ' When no agent has unpaid invoices up to the date, tbComercialesComisiones is emptied and
        ' the lines on screen are cleared.
        If consulta <> "" Then
            ' One row per invoice per commission level, with the agent who earns it in
            ' idComercial.
            tbComercialesComisiones = consultar(consulta, bdEmpresaServer)
        Else
            tbComercialesComisiones = Nothing
            lvComisiones.Items.Clear()
            lbTotalComisiones.Text = FormatNumber(0, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        End If

        'Cargo las comisiones del primer comercial
        If lvComerciales.Items.Count > 0 Then
            ' The list is filled by cargarComerciales with all agents, so the first one may have
            ' no lines, and then lvComisiones comes out empty with a total of 0.
            Dim idComercial As Integer = lvComerciales.Items.Item(0).Text
            Dim comercial As String = lvComerciales.Items.Item(0).SubItems.Item(1).Text
            cargarComisionesComercial(idComercial)
        End If
    End Sub

    ''' <summary>
    ''' Reloads the saved settlement whose id is in lbId and then shows idComercial. It rebuilds the
    ''' agent list from the stored lines, so only agents with lines appear. Each one carries the
    ''' situacion of one of its lines, since the query groups by agent.
    ''' </summary>
    Friend Sub modificarComisiones(idComercial As Integer)
        'Puede que el usuario hubiese iniciado una auto factura para el comercial, si se facturo igual tengo que recalcular las demas comisiones
        'Limpio todo siempre y vuelvo a cargarlas
        tbComerciales = consultar("SELECT rrhh_comerciales.id, CONCAT(rrhh_comerciales.nombre,' ', rrhh_comerciales.apellido1,' ', rrhh_comerciales.apellido2) comercial, rrhh_comisionesComercialespartidas.situacion
FROM rrhh_comisionesComercialespartidas JOIN rrhh_comerciales ON rrhh_comisionesComercialespartidas.idComercial=rrhh_comerciales.id
WHERE rrhh_comisionesComercialespartidas.idComisionComercial=" & lbId.Text & " GROUP BY rrhh_comerciales.id", bdEmpresaServer)
        lvComerciales.Items.Clear()

        For n As Integer = 0 To tbComerciales.Rows.Count - 1
            lvComerciales.Items.Add(tbComerciales.Rows(n)("id"))
            lvComerciales.Items.Item(n).SubItems.Add(tbComerciales.Rows(n)("comercial"))
            ' situacion has the form PREFIX_value. FACT_ is followed by the agent's self-invoice
            ' id, which btnAutofactura_Click opens; LST is written after printing or PDF export.
            ' Any other prefix keeps the default colour.
            Dim st As String = tbComerciales.Rows(n)("situacion")
            lvComerciales.Items.Item(n).SubItems.Add(st)

            If st <> "" Then
                Dim cadenaEstado As String() = st.Split("_")
                Select Case cadenaEstado(0)
                    Case "FACT"
                        lvComerciales.Items.Item(n).ForeColor = Color.DarkGreen
                    Case "LST"
                        lvComerciales.Items.Item(n).ForeColor = Color.Blue
                End Select
            End If
        Next

        Dim tbComisionesComerciales As DataTable = consultar("SELECT * FROM rrhh_comisionesComerciales WHERE id = " & lbId.Text & "", bdEmpresaServer)
        ' Reads the first header row with this id, so the header must exist.
        Dim registroComision As DataRow = tbComisionesComerciales.Rows(0)
        ' The stored date is shown. Because lbId is not empty, the LostFocus handler will not
        ' recalculate from it.
        txtFecha.Text = registroComision.Item("fecha")

        'Paralelamente consulto las partidas para actualizar las que no esten todavia
        Dim consultaComisiones As String = "SELECT * FROM rrhh_comisionesComercialespartidas WHERE idComisionComercial =" _
             & lbId.Text & ""

        ' The stored lines replace any computed ones, so a later guardar rewrites these same lines
        ' instead of recalculating.
        tbComercialesComisiones = consultar(consultaComisiones, bdEmpresaServer)

        ' idComercial must be among the agents just loaded, because cargarComisionesComercial
        ' reads the first matching row of tbComerciales.
        cargarComisionesComercial(idComercial)

        '***** Marco el seleccionado
        For n As Integer = 0 To lvComerciales.Items.Count - 1
            If idComercial = lvComerciales.Items(n).Text Then
                lvComerciales.EnsureVisible(n)
                ' Selecting fires lvComerciales_SelectedIndexChanged, which loads the same agent's
                ' lines a second time.
                lvComerciales.Items(n).Selected = True
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds the SQL for one agent's invoices. Level 0 pays the agent itself; each further level
    ''' climbs one step up the sponsor chain and pays that sponsor. Every level uses the rate from
    ''' this agent's own commission row with the matching orden. Example: agent 7 has orden 0 at 10%
    ''' and orden 1 at 3%, and is sponsored by 4. An invoice with base 1000 then yields 100 for
    ''' agent 7 at idRango 0 and 30 for agent 4 at idRango 1.
    ''' </summary>
    Private Function construirConsultaComerciales(idComercial As Integer, comercial As String, tbComisionesComercial As DataTable, fecha As String) As String
        'Primero cargo la comision del comercial
        Dim orden As Integer = 0
        Dim rowOrden As DataRow = tbComisionesComercial.Select("orden = " & orden & "").FirstOrDefault()
        Dim rango As String = rowOrden("concepto")
        ' The rate is inlined twice: once as a quoted text column and once unquoted inside the
        ' commission arithmetic.
        Dim porcentaje As String = formatoDecimalDb(rowOrden("porcentaje"))

        ' At level 0 the earner is the invoice's own agent, and patrocinador is left empty.
        Dim consulta As String = "SELECT ing_clientes.idComercial, ing_facturas.id idFactura, " & orden & " idRango, '" & sqlTexto(rango) & "' rango, ing_facturas.fecha, ing_facturas.numero, ing_facturas.serie, ing_clientes.nombrecomercial cliente, ing_facturas.base, '" & porcentaje & "' porcentaje, (ing_facturas.base*" & porcentaje & "/100) comision, rrhh_comerciales.idPatrocinador, '' patrocinador
FROM ing_facturas JOIN ing_clientes ON ing_facturas.idcliente=ing_clientes.id JOIN rrhh_comerciales ON ing_clientes.idComercial=rrhh_comerciales.id
LEFT JOIN rrhh_comerciales patrocinadores ON rrhh_comerciales.idPatrocinador=patrocinadores.id
WHERE ing_facturas.comisionado=0 AND ing_facturas.fecha<='" & fecha & "' AND ing_clientes.idComercial=" & idComercial & ""

        'Una vez seleccionadas las facturas del cliente(comercial recorro los patrocinadores)
        Dim idSubComercial As Integer = idComercial

        'Ahora tengo que recuperar todas las facturas con las comisiones, pasar por la captura de facturas y las de los referidos por los patrocinios
        'Las hojas de pedido de las facturas solo las tengo que mostrar y poder procesar en la factura,
        'La del comercial las tengo que mostrar todas

        While (idSubComercial <> 0)

            ' Looks up the sponsor of the agent reached so far, starting from the original agent.
            Dim tbPatrocinadorAux As DataTable = consultar("SELECT idPatrocinador FROM rrhh_comerciales WHERE id = " & idSubComercial & " LIMIT 1", bdEmpresaServer)
            If tbPatrocinadorAux.Rows.Count <= 0 Then
                'No hay mas registros debemos de salir del bucle
                Exit While
            End If
            idSubComercial = tbPatrocinadorAux.Rows(0).Item("idPatrocinador")
            ' A sponsor id of 0 marks the top of the chain.
            If idSubComercial = 0 Then
                Exit While
            End If
            orden += 1
            rowOrden = tbComisionesComercial.Select("orden = " & orden & "").FirstOrDefault()
            ' The chain also stops when the original agent has no rule for the next orden, even if
            ' more sponsors exist. orden grows by one on each pass and the rules are finite, so
            ' the loop ends even when sponsors form a cycle.
            If rowOrden Is Nothing Then
                Exit While
            End If
            rango = rowOrden("concepto")
            porcentaje = formatoDecimalDb(rowOrden("porcentaje"))

            consulta &= " UNION ALL "
            ' These are the same invoices as level 0, still filtered on the original agent's
            ' clients. The earner column, however, is the sponsor, so the line is listed under the
            ' sponsor. idPatrocinador and patrocinador hold the original agent, whose sales
            ' produced the commission.
            consulta &= "SELECT rrhh_comerciales.id idComercial, ing_facturas.id idFactura, " & orden & " idRango, '" & sqlTexto(rango) & "' rango, ing_facturas.fecha, ing_facturas.numero, ing_facturas.serie, ing_clientes.nombrecomercial cliente, ing_facturas.base, '" & porcentaje & "' porcentaje, (ing_facturas.base*" & porcentaje & "/100) comision, " & idComercial & " idPatrocinador, '" & sqlTexto(comercial) & "' patrocinador
                    FROM ing_facturas
                    JOIN ing_clientes ON ing_facturas.idcliente=ing_clientes.id
                    JOIN rrhh_comerciales ON " & idSubComercial & "=rrhh_comerciales.id
                    LEFT JOIN rrhh_comerciales patrocinadores ON rrhh_comerciales.idPatrocinador=patrocinadores.id
                    WHERE ing_facturas.comisionado=0
                    AND ing_facturas.fecha<='" & fecha & "'
                    AND ing_clientes.idComercial=" & idComercial
        End While

        Return consulta
    End Function

    ''' <summary>
    ''' Escapes a value for a quoted SQL literal by doubling backslashes and single quotes, so
    ''' O'Neil becomes O''Neil. Nothing returns an empty string.
    ''' </summary>
    Private Function sqlTexto(valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function

    Private Sub calcularReferidos(idFactura As Integer, idComercial As Integer, nivel As Integer)
    End Sub

    ''' <summary>
    ''' Titles the group box with the agent's name and lists that agent's lines sorted by date and
    ''' then level, with their total. When tbComercialesComisiones is Nothing, the list and the
    ''' total are left as they were.
    ''' </summary>
    Private Sub cargarComisionesComercial(idComercial As Integer)
        'Recupero el nombre del comercial
        'El datatable esta cargado, filtro por comercial
        Dim filas As DataRow() = tbComerciales.Select("id =" & idComercial & "")
        gbComisiones.Text = filas(0).Item("comercial")

        If Not IsNothing(tbComercialesComisiones) Then
            Dim dv As New DataView(tbComercialesComisiones)
            dv.RowFilter = "idComercial = " & idComercial
            ' ToTable copies the filtered and sorted rows, so the loop below works on a snapshot
            ' of this agent's lines.
            dv.Sort = "fecha, idRango ASC"
            Dim tbAux As DataTable = dv.ToTable

            ' BeginUpdate and EndUpdate hold back repainting while the list is rebuilt.
            lvComisiones.BeginUpdate()

            lvComisiones.Items.Clear()
            Dim totalComisiones As Decimal = 0

            For Each registro As DataRow In tbAux.Rows
                Dim item As ListViewItem = lvComisiones.Items.Add(registro.Item("idFactura").ToString)
                item.SubItems.Add(registro.Item("idRango").ToString)
                item.SubItems.Add(registro.Item("rango").ToString)
                item.SubItems.Add(registro.Item("patrocinador").ToString)

                ' A missing date is shown as an empty cell.
                Dim fecha As String = If(IsDBNull(registro.Item("fecha")), "", Format(CDate(registro.Item("fecha")), "dd/MM/yyyy"))
                item.SubItems.Add(fecha)
                item.SubItems.Add(ordenNumeroSerie("", registro.Item("numero").ToString, registro.Item("serie").ToString))
                item.SubItems.Add(registro.Item("cliente").ToString)
                item.SubItems.Add(FormatNumber(registro.Item("base"), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                ' The percentage is stored as text with a point, for example "2.5". It becomes
                ' "2,5" before FormatNumber converts it.
                item.SubItems.Add(FormatNumber(registro.Item("porcentaje").ToString.Replace(".", ","), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                ' A missing commission counts as 0 in both the cell and the total.
                Dim comision As Decimal = If(IsDBNull(registro.Item("comision")), 0, CDec(registro.Item("comision")))
                item.SubItems.Add(FormatNumber(comision, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                totalComisiones += comision
            Next
            ' The total covers only the lines of the agent shown.
            lbTotalComisiones.Text = FormatNumber(totalComisiones, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)

            lvComisiones.EndUpdate()

        End If
    End Sub

    ''' <summary>
    ''' Adds every agent without clearing the list first, and the Items(n) indexing assumes the list
    ''' starts empty.
    ''' </summary>
    Friend Sub cargarComerciales()

        tbComerciales = consultar("SELECT id, CONCAT(nombre,' ', apellido1,' ', apellido2) comercial, '' situacion FROM rrhh_comerciales ORDER BY comercial ASC", bdEmpresaServer)
        For n As Integer = 0 To tbComerciales.Rows.Count - 1
            lvComerciales.Items.Add(tbComerciales.Rows(n)("id"))
            lvComerciales.Items.Item(n).SubItems.Add(tbComerciales.Rows(n)("comercial"))
            lvComerciales.Items.Item(n).SubItems.Add("")
        Next
    End Sub

    Private Sub lvComerciales_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvComerciales.SelectedIndexChanged
        ' Deselection also raises this event, and then nothing is selected, so it is ignored.
        If lvComerciales.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Dim n As Integer = lvComerciales.SelectedIndices(0)
        Dim idComercial As Integer = lvComerciales.Items.Item(n).Text
        Dim comercial As String = lvComerciales.Items.Item(n).SubItems.Item(1).Text
        cargarComisionesComercial(idComercial)
    End Sub

    ''' <summary>
    ''' Every time the date box loses focus on a settlement not yet saved, all commissions are
    ''' recalculated, and the lines on screen are replaced.
    ''' </summary>
    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        ' An empty date becomes today's date; anything else goes to formatoCortoFecha with the
        ' current year.
        If txtFecha.Text = "" Then
            txtFecha.Text = DateTime.Now.ToShortDateString
        Else
            txtFecha.Text = formatoCortoFecha(txtFecha.Text, DateTime.Now.Year)
        End If
        ' Only an unsaved settlement is recalculated; a saved one keeps its stored lines.
        If lbId.Text = "" Then
            nuevasComisiones()
        End If
    End Sub

    Private Sub frmEditarComisionesComerciales_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Saves and then closes the form.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        guardar()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Does nothing when there are no lines. It inserts or updates the header, deletes all of the
    ''' header's lines and reinserts every row of tbComercialesComisiones, for all agents and not
    ''' only the one on screen.
    ''' </summary>
    Private Sub guardar()
        If Not IsNothing(tbComercialesComisiones) Then
            'Si ya existe esta comision comercial generada, elimino sus partidas
            'Cargo todos y los guardo
            Dim fecha As String = formatoFechaDb(CDate(txtFecha.Text))
            If lbId.Text = "" Then
                'Insert
                '******* Guardo la primera cabecera '******
                execSql("INSERT INTO rrhh_comisionesComerciales (fecha, idusuario, sincronizado) " _
                       & "VALUES ('" & fecha & "', " & RWUSUARIOACTIVO("id") & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)
                ' The new header's id is taken as the highest id stored for the current user. From
                ' here on lbId is set, so later saves update this header.
                lbId.Text = consultar("SELECT MAX(id) FROM rrhh_comisionesComerciales WHERE idusuario=" & RWUSUARIOACTIVO("id") & "", bdEmpresaServer).Rows(0).Item(0)
            Else
                'Update
                execSql("UPDATE rrhh_comisionesComerciales SET fecha='" & fecha & "', idusuario=" & RWUSUARIOACTIVO("id") & ", sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbId.Text, bdEmpresaServer)
            End If

            'Vaciamos los existentes y volvemos a cargarlo desde la tabla con los seleccionados por el usuario
            execSql("DELETE FROM rrhh_comisionesComercialespartidas WHERE idComisionComercial=" & lbId.Text & "", bdEmpresaServer)
            Dim lineas As Integer = tbComercialesComisiones.Rows.Count
            ' The bar's maximum is the line count, and progreso receives the 0-based index of each
            ' line.
            frmProgreso.pbProceso.Maximum = lineas
            frmProgreso.Show()
            Dim total As Decimal = 0
            For n As Integer = 0 To lineas - 1

                Dim idComercial As Integer = tbComercialesComisiones.Rows(n)("idComercial")
                Dim idFactura As Integer = tbComercialesComisiones.Rows(n)("idFactura")
                Dim idRango As Integer = tbComercialesComisiones.Rows(n)("idRango")
                Dim rango As String = tbComercialesComisiones.Rows(n)("rango")

                Dim frFecha As String = formatoFechaDb(CDate(tbComercialesComisiones.Rows(n)("fecha")))
                Dim numero As String = tbComercialesComisiones.Rows(n)("numero")
                Dim serie As String = tbComercialesComisiones.Rows(n)("serie")
                Dim cliente As String = tbComercialesComisiones.Rows(n)("cliente")
                Dim base As String = formatoDecimalDb(tbComercialesComisiones.Rows(n)("base"))
                ' The percentage is already text, as produced by the queries, and is stored
                ' unchanged.
                Dim porcentaje As String = tbComercialesComisiones.Rows(n)("porcentaje")
                Dim comision As Decimal = tbComercialesComisiones.Rows(n)("comision")
                Dim sComision As String = formatoDecimalDb(comision)
                Dim patrocinador As String = tbComercialesComisiones.Rows(n)("patrocinador")

                execSql("INSERT INTO rrhh_comisionesComercialespartidas (idComisionComercial, idComercial, idfactura, " _
                          & "idRango, rango, fecha, numero, serie, cliente, base, porcentaje, comision, patrocinador) " _
                          & "VALUES (" & lbId.Text & ", " & idComercial & ", " & idFactura & ", " _
                          & "" & idRango & ", '" & sqlTexto(rango) & "', '" & frFecha & "', '" & sqlTexto(numero) & "', '" & sqlTexto(serie) & "', " _
                          & "'" & sqlTexto(cliente) & "', '" & base & "', '" & sqlTexto(porcentaje) & "', '" & sComision & "', '" & sqlTexto(patrocinador) & "')", bdEmpresaServer)
                'Marco como comisionada la factura
                If idRango = 0 Then
                    execSql("UPDATE ing_facturas SET comisionado=1 WHERE id=" & idFactura & "", bdEmpresaServer)
                End If
                ' The header total adds every line at every level. In the example above, that is
                ' 100 + 30 = 130.
                total += comision
                frmProgreso.progreso(n)
            Next
            execSql("UPDATE rrhh_comisionesComerciales SET total='" & formatoDecimalDb(total) & "' WHERE id=" & lbId.Text & "", bdEmpresaServer)
            frmProgreso.Close()
        End If
    End Sub

    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        ' Locking disables editing and hides Aceptar. Unlocking also hides the checkbox itself, so
        ' it cannot be locked again from this form.
        If chBloqueo.Checked Then
            lvComerciales.BackColor = SystemColors.Control
            lvComisiones.Enabled = False
            txtFecha.Enabled = False
            chBloqueo.Visible = True

            btnAceptar.Visible = False
        Else
            lvComerciales.BackColor = SystemColors.Window
            lvComisiones.Enabled = True
            txtFecha.Enabled = True
            chBloqueo.Visible = False

            btnAceptar.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' With no situacion or a prefix other than FACT, a self-invoice is generated. With
    ''' FACT_&lt;id&gt;, the existing invoice with that id is opened.
    ''' </summary>
    Private Sub btnAutofactura_Click(sender As Object, e As EventArgs) Handles btnAutofactura.Click
        If lvComerciales.SelectedItems.Count = 0 Then
            MsgBox("Selecciona un comercial", vbInformation, "Aviso")
            Exit Sub
        End If
        Dim situacion As String = lvComerciales.SelectedItems.Item(0).SubItems.Item(2).Text
        'Verifica si el comercial tiene una factura generada
        If situacion = "" Then
            'Puedo generar la factura
            autoFacturar()
        Else
            Dim cadena() As String = situacion.Split("_")
            Select Case cadena(0)
                Case "FACT"
                    'Ya esta facturada, abro la factura
                    abrirFactura(cadena(1))
                Case Else
                    autoFacturar()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' lbId.Text is converted to an Integer, so the settlement must already be saved.
    ''' </summary>
    Private Sub autoFacturar()
        Dim idComisionComercial As Integer = lbId.Text
        Dim idComercial As Integer = lvComerciales.SelectedItems.Item(0).Text
        Dim idFactura As Integer = generarAutofactura(idComisionComercial, idComercial) 'Generara el registro en la tabla y cargará las partidas
        ' The invoice form opens modally. Only after it closes are the lines reloaded, so the new
        ' situacion shows in lvComerciales.
        abrirFactura(idFactura)
        modificarComisiones(idComercial)
    End Sub

    ''' <summary>
    ''' Opens the invoice in the invoice form with its lock checkbox ticked and visible.
    ''' </summary>
    Private Sub abrirFactura(idFactura As Integer)
        With frmEditarFacturaComercial
            .lbidfactura.Text = idFactura
            .Text = "Modificar factura"
            .cargarDatos()
            .chBloqueo.Checked = True
            .chBloqueo.Visible = True
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Prints the selected agent's current lines, whether computed or stored. For a saved
    ''' settlement it then marks that agent's lines LST and reloads them, which colours the agent
    ''' blue.
    ''' </summary>
    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImpListado.Click
        'Imprimir el listado pdf
        If lvComerciales.SelectedItems.Count = 0 Then
            MsgBox("Selecciona un comercial", vbInformation, "Aviso")
            Exit Sub
        End If

        Dim n As Integer = lvComerciales.SelectedIndices(0)
        Dim idComercial As Integer = lvComerciales.Items.Item(n).Text
        Dim comercial As String = lvComerciales.Items.Item(n).SubItems.Item(1).Text
        ' The value is 0 for an unsaved settlement; it is used only when lbId is set.
        Dim idComisionComercial As Integer = If(lbId.Text = "", 0, CInt(lbId.Text))

        'Filtrar para sacar solo las de este comercial
        Dim dv As New DataView(tbComercialesComisiones)
        dv.RowFilter = "idComercial = " & idComercial

        dv.Sort = "fecha, idRango ASC"

        Dim tbAux As DataTable = dv.ToTable

        Dim fecha As Date = CDate(txtFecha.Text)

        imprimirComercialComisiones(comercial, tbAux, fecha)
        If lbId.Text <> "" Then
            execSql("UPDATE rrhh_comisionesComercialespartidas SET situacion='LST' WHERE idComisionComercial=" & idComisionComercial & " AND idComercial=" & idComercial & "", bdEmpresaServer)
            modificarComisiones(idComercial)
        End If
    End Sub

    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        If lvComerciales.SelectedItems.Count = 0 Then
            MsgBox("Selecciona un comercial", vbInformation, "Aviso")
            Exit Sub
        End If

        ' Without lines there is nothing to export, and the dialog is not shown.
        If Not IsNothing(tbComercialesComisiones) Then
            'Filtrar para sacar solo las de este comercial
            Dim n As Integer = lvComerciales.SelectedIndices(0)
            Dim idComercial As Integer = lvComerciales.Items.Item(n).Text
            Dim comercial As String = lvComerciales.Items.Item(n).SubItems.Item(1).Text
            Dim idComisionComercial As Integer = If(lbId.Text = "", 0, CInt(lbId.Text))


            With sfdPdf
                .Filter = ""
                .Title = "Comisiones"
                .FileName = "Listado comisiones de comercial.pdf"
                Dim resultado As System.Windows.Forms.DialogResult = .ShowDialog()
                ' Exports only after OK with a file name, filtering and sorting the lines the same
                ' way as the on-screen list.
                If resultado = System.Windows.Forms.DialogResult.OK AndAlso .FileName <> "" Then
                    Dim dv As New DataView(tbComercialesComisiones)
                    dv.RowFilter = "idComercial = " & idComercial
                    dv.Sort = "fecha, idRango ASC"
                    Dim tbAux As DataTable = dv.ToTable
                    Dim fecha As Date = CDate(txtFecha.Text)
                    pdfComercialComisiones(comercial, tbAux, fecha, .FileName)

                    ' As with printing, a saved settlement marks this agent's lines LST and
                    ' reloads them.
                    If lbId.Text <> "" Then
                        execSql("UPDATE rrhh_comisionesComercialespartidas SET situacion='LST' WHERE idComisionComercial=" & idComisionComercial & " AND idComercial=" & idComercial & "", bdEmpresaServer)
                        modificarComisiones(idComercial)
                    End If
                End If
            End With
        End If
    End Sub
End Class
