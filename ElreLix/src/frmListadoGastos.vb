''' <summary>
''' Lists expense records for one fiscal year in a list view, filtered by activity, a day/month
''' range and a search text matched against the expense number, supplier tax id or supplier name,
''' with running totals for base, VAT, surcharge, withholding and total. cargarListado is the hub:
''' loading, adding, modifying, deleting and most filter controls call it to rebuild the field
''' filtrado and the list. Adding and editing both open the shared frmEditarGasto dialog modally and
''' reload when it closes. Filter handlers only reload once activarBusqueda has been set by a mouse
''' move over GroupBox1, so control changes made before that, such as during load, run no query.
''' Typing in the search box restarts a countdown kept in lbTiempoBusqueda and advanced by
''' tmBusqueda, which reloads after five ticks.
''' </summary>
Public Class frmListadoGastos
    ''' <summary>
    ''' Result of the last query; printing and PDF export reuse it, so they show the last reload,
    ''' not filter controls changed since then without a reload.
    ''' </summary>
    Dim filtrado As DataTable
    ''' <summary>
    ''' Starts False and is only ever set to True, by a mouse move over GroupBox1; until then the
    ''' filter change handlers do not reload.
    ''' </summary>
    Dim activarBusqueda As Boolean = False
    Private Sub btnAñadir_Click(sender As System.Object, e As System.EventArgs) Handles btnAñadir.Click
        With frmEditarGasto
            .Text = "Nuevo gasto"
            .cargarTiposCompra()
            ' The "/year" suffix lets the dialog's day/month text form a full date, the same way
            ' lbDesdeEjercicio and lbHastaEjercicio do here.
            .lbejercicio.Text = "/" & udEjercicio.Value

            ' The default date depends on the chosen year against the current one: a past year
            ' gets 31/12, the current year gets today's day and month, and a future year gets
            ' 01/01.
            If udEjercicio.Value < Format(Now, "yyyy") Then
                .txtFecha.Text = "31/12"
            End If
            If udEjercicio.Value = Format(Now, "yyyy") Then
                .txtFecha.Text = Format(Now, "dd/MM")
            End If
            If udEjercicio.Value > Format(Now, "yyyy") Then
                .txtFecha.Text = "01/01"
            End If
            ' Preselects in the dialog the activity currently filtered here.
            .cargarActividades(txtActividad.SelectedValue)
            .ShowDialog()
        End With
        ' Reloads after the dialog closes, whether or not anything was saved.
        cargarListado()
    End Sub

    ''' <summary>
    ''' Resets the totals, runs one of three queries according to the checked search option, then
    ''' fills the list and adds each row's nonzero amounts to the totals, re-reading each total from
    ''' its formatted text with CDbl.
    ''' </summary>
    Sub cargarListado()
        txtTotalBases.Text = "0,00"
        txtTotalIvas.Text = "0,00"
        txtTotalRecargos.Text = "0,00"
        txtTotalretenciones.Text = "0,00"
        txtTotalTotales.Text = "0,00"
        Dim tipoBusqueda As String
        ' Backslashes and single quotes are doubled so the typed text can sit inside the quoted
        ' LIKE literal.
        Dim textoBuscar As String = txtBuscar.Text.Replace("\", "\\").Replace("'", "''")
        ' An empty from or to field falls back to 01/01 or 31/12, and the "/year" label completes
        ' the date; for example "15/03" plus "/" and the year becomes a full date, while an
        ' impossible day/month makes CDate throw.
        Dim desdeFecha As String = formatoFechaDb(CDate(If(txtDesdeFecha.Text = "", "01/01", txtDesdeFecha.Text) & lbDesdeEjercicio.Text))
        Dim hastaFecha As String = formatoFechaDb(CDate(If(txtHastaFecha.Text = "", "31/12", txtHastaFecha.Text) & lbHastaEjercicio.Text))
        Dim filtroActividad As String
        ' Activity value 0 means no activity filter, so no WHERE clause is added.
        If txtActividad.SelectedValue = 0 Then
            filtroActividad = ""
        Else
            filtroActividad = "WHERE gast_gastos.idactividad='" & txtActividad.SelectedValue & "'"
        End If
        ' Number search uses the text as the whole LIKE pattern with no added wildcard, so it
        ' matches exactly unless the user types %; empty text becomes "%" and matches every
        ' number.
        If opNumero.Checked = True Then
            If txtBuscar.Text <> "" Then
                tipoBusqueda = textoBuscar
            Else
                tipoBusqueda = "%"
            End If
            ' One row per expense: calculation lines are summed, and VAT, surcharge and
            ' withholding are base times rate over 100; lines of base 100 at 21 and base 50 at 10
            ' give base 150 and VAT 26. Date range and search are applied in HAVING, after
            ' grouping.
            filtrado = consultar("SELECT gast_gastos.Id, gast_gastos.fecha,  (gast_gastos.numero) NumeroSerie, CONCAT(gast_proveedores.cif, ' ', gast_proveedores.nombre, ' ', gast_proveedores.apellido1, ' ', gast_proveedores.apellido2) NombreCif, Sum(gast_gastoscalculo.base) base, Sum(gast_gastoscalculo.base*gast_gastoscalculo.tipoiva/100) iva, Sum(gast_gastoscalculo.base*gast_gastoscalculo.tipore/100) recargo, Sum(gast_gastoscalculo.base*gast_gastoscalculo.tiporet/100) retencion, gast_gastos.total FROM (gast_proveedores INNER JOIN gast_gastos ON gast_proveedores.id = gast_gastos.idproveedor) INNER JOIN gast_gastoscalculo ON gast_gastos.Id = gast_gastoscalculo.idgasto " & filtroActividad & "  GROUP BY gast_gastos.Id, gast_gastos.fecha, gast_gastos.numero, CONCAT(gast_proveedores.cif, ' ', gast_proveedores.nombre), gast_gastos.total, gast_proveedores.nombre HAVING (((gast_gastos.fecha) Between '" & desdeFecha & "' And '" & hastaFecha & "') AND ((gast_gastos.numero) Like '" & tipoBusqueda & "')) ORDER BY gast_gastos.fecha, gast_gastos.numero", bdEmpresaServer)

        End If
        If opCif.Checked = True Then
            ' Tax id search is a prefix match; empty text leaves just "%", matching all.
            tipoBusqueda = textoBuscar & "%"

            filtrado = consultar("SELECT gast_gastos.Id, gast_gastos.fecha,  (gast_gastos.numero) NumeroSerie, CONCAT(gast_proveedores.cif, ' ', gast_proveedores.nombre, ' ', gast_proveedores.apellido1, ' ', gast_proveedores.apellido2) NombreCif, Sum(gast_gastoscalculo.base) base, Sum(gast_gastoscalculo.base*gast_gastoscalculo.tipoiva/100) iva, Sum(gast_gastoscalculo.base*gast_gastoscalculo.tipore/100) recargo, Sum(gast_gastoscalculo.base*gast_gastoscalculo.tiporet/100) retencion, gast_gastos.total FROM (gast_proveedores INNER JOIN gast_gastos ON gast_proveedores.id = gast_gastos.idproveedor) INNER JOIN gast_gastoscalculo ON gast_gastos.Id = gast_gastoscalculo.idgasto " & filtroActividad & "  GROUP BY gast_gastos.Id, gast_gastos.fecha, gast_gastos.numero, CONCAT(gast_proveedores.cif, ' ', gast_proveedores.nombre), gast_gastos.total, gast_proveedores.nombre HAVING (((gast_gastos.fecha) Between '" & desdeFecha & "' And '" & hastaFecha & "') AND ((gast_proveedores.cif) Like '" & tipoBusqueda & "')) ORDER BY gast_gastos.fecha, gast_gastos.numero", bdEmpresaServer)
        End If
        If opNombre.Checked = True Then
            ' "orden alfabetico" matches names starting with the text, "contenido" names
            ' containing it anywhere.
            If txtTipoBusqueda.Text = "orden alfabetico" Then
                tipoBusqueda = textoBuscar & "%"
            End If

            If txtTipoBusqueda.Text = "contenido" Then tipoBusqueda = "%" & textoBuscar & "%"
            filtrado = consultar("SELECT gast_gastos.Id, gast_gastos.fecha,  (gast_gastos.numero) NumeroSerie, CONCAT(gast_proveedores.cif, ' ', gast_proveedores.nombre, ' ', gast_proveedores.apellido1, ' ', gast_proveedores.apellido2) NombreCif, Sum(gast_gastoscalculo.base) base, Sum(gast_gastoscalculo.base*gast_gastoscalculo.tipoiva/100) iva, Sum(gast_gastoscalculo.base*gast_gastoscalculo.tipore/100) recargo, Sum(gast_gastoscalculo.base*gast_gastoscalculo.tiporet/100) retencion, gast_gastos.total FROM (gast_proveedores INNER JOIN gast_gastos ON gast_proveedores.id = gast_gastos.idproveedor) INNER JOIN gast_gastoscalculo ON gast_gastos.Id = gast_gastoscalculo.idgasto " & filtroActividad & "  GROUP BY gast_gastos.Id, gast_gastos.fecha, gast_gastos.numero, CONCAT(gast_proveedores.cif, ' ', gast_proveedores.nombre), gast_gastos.total, gast_proveedores.nombre HAVING (((gast_gastos.fecha) Between '" & desdeFecha & "' And '" & hastaFecha & "') AND ((gast_proveedores.nombre) Like '" & tipoBusqueda & "')) ORDER BY gast_gastos.fecha, gast_gastos.numero", bdEmpresaServer)
        End If
        ' The list is cleared first, so item index i always matches row index i in the loop.
        lvListado.Items.Clear()
        For i = 0 To filtrado.Rows.Count - 1
            lvListado.Items.Add(filtrado.Rows(i).Item("id"))
            ' Each new row takes its check state from chTodos.
            lvListado.Items(i).Checked = chTodos.Checked
            lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("fecha"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("NumeroSerie"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("NombreCif"))


            ' A zero amount shows as a blank cell and is skipped in the total.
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
            If filtrado.Rows(i).Item("retencion") <> 0 Then
                ' Withholding is shown negated and subtracted from its total; a withholding of 15
                ' shows as -15,00 and moves a 0,00 total to -15,00.
                lvListado.Items(i).SubItems.Add(FormatNumber(-filtrado.Rows(i).Item("retencion")))
                txtTotalretenciones.Text = FormatNumber(CDbl(txtTotalretenciones.Text) - CDbl(filtrado.Rows(i).Item("retencion")))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If
            If filtrado.Rows(i).Item("total") <> 0 Then
                ' This column is the expense's stored total, not a sum of the calculation lines.
                lvListado.Items(i).SubItems.Add(FormatNumber(filtrado.Rows(i).Item("total")))
                txtTotalTotales.Text = FormatNumber(CDbl(txtTotalTotales.Text) + CDbl(filtrado.Rows(i).Item("total")))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If
        Next
    End Sub

    Private Sub frmListado_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' comprobar entrada usuario
        Dim permisoArreglado() = traducirPermiso(RWUSUARIOACTIVO("permisoGastos"), 1).Split(",")
        ' Element 1 of the comma-split permission string is converted to Boolean and controls
        ' whether add and delete are shown.
        btnAñadir.Visible = permisoArreglado(1)
        btnEliminar.Visible = permisoArreglado(1)
        ' Setting the year raises ValueChanged, which fills the year labels but does not reload
        ' while activarBusqueda is False, so the first load comes from cargarListado below.
        udEjercicio.Value = Format(Now(), "yyyy")
        cargarActividades()
        cargarListado()
        txtBuscar.Select()
    End Sub

    ''' <summary>
    ''' Binds the activity combo to the shared activity table and selects the first row flagged
    ''' principal.
    ''' </summary>
    Friend Sub cargarActividades()
        Dim dtActividades As DataTable = modFunciones_comunes.cargarActividades(True)
        txtActividad.DataSource = dtActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        For i = 0 To dtActividades.Rows.Count - 1
            ' If no row is principal, the combo keeps whatever selection the binding gave it.
            If dtActividades.Rows(i).Item("principal") Then
                txtActividad.SelectedValue = dtActividades.Rows(i).Item("id")
                Exit For
            End If
        Next
    End Sub

    Private Sub lvListado_Click(sender As Object, e As System.EventArgs) Handles lvListado.Click
        Try
            ' SelectedItems(0) throws when nothing is selected; the catch then empties lbid, which
            ' modify and delete read as no selection.
            lbid.Text = lvListado.SelectedItems(0).Text
        Catch ex As Exception
            lbid.Text = ""
        End Try
    End Sub

    Private Sub btnModificar_Click(sender As System.Object, e As System.EventArgs) Handles btnModificar.Click
        modificarCompra()
    End Sub

    ''' <summary>
    ''' Opens the edit dialog for the id in lbid with the lock box checked, shows or hides its
    ''' editing controls by permission element 1, and reloads after it closes; an empty lbid shows a
    ''' notice instead.
    ''' </summary>
    Sub modificarCompra()
        If lbid.Text <> "" Then
            With frmEditarGasto
                .cargarTiposCompra()
                .Text = "Modificar compra"
                .cargarActividades(txtActividad.SelectedValue)
                ' The id is set before cargarCompra is called.
                .lbId.Text = lbid.Text
                .cargarCompra()
                .chBloqueo.Checked = True
                ' comprobar entrada usuario
                Dim permisoArreglado() = traducirPermiso(RWUSUARIOACTIVO("permisoGastos"), 1).Split(",")
                .chBloqueo.Visible = permisoArreglado(1)
                .btnAñadir.Visible = permisoArreglado(1)
                .btnEliminar.Visible = permisoArreglado(1)
                .btnAceptar.Visible = permisoArreglado(1)
                .ShowDialog()
            End With
            cargarListado()
        Else
            MsgBox("Seleccione la compra que quiere modificar", vbInformation, "Aviso")
        End If
    End Sub

    Private Sub btnEliminar_Click(sender As System.Object, e As System.EventArgs) Handles btnEliminar.Click
        eliminarCompra()
    End Sub

    ''' <summary>
    ''' Deletes the expense row and the accounting entries with origin 'Fact. Recibida' and the same
    ''' id, after a Yes confirmation, then clears lbid; the list is reloaded even on No.
    ''' </summary>
    Sub eliminarCompra()
        If lbid.Text = "" Then
            MsgBox("Seleccione la compra que quiere eliminar", vbInformation, "Aviso")
            Exit Sub
        End If
        If MsgBox("¿Seguro que deseas eliminar la compra seleccionada?", vbQuestion + vbYesNo, "Pregunta") = vbYes Then
            execSql("DELETE FROM gast_gastos WHERE id=" & lbid.Text & "", bdEmpresaServer)
            execSql("DELETE FROM cont_asientos WHERE idorigen=" & lbid.Text & " And origen='Fact. Recibida'", bdEmpresaServer)
            lbid.Text = ""
        End If
        cargarListado()
    End Sub

    Private Sub opNumero_CheckedChanged(sender As Object, e As System.EventArgs) Handles opNumero.CheckedChanged
        txtBuscar.Focus()
        If activarBusqueda = True Then cargarListado()
    End Sub

    Private Sub txtBuscar_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtBuscar.TextChanged
        ' Every keystroke resets the count to 0 and restarts the timer, so the search runs only
        ' after typing pauses for five ticks.
        lbTiempoBusqueda.Text = 0 'para el timer
        tmBusqueda.Start()
    End Sub

    Private Sub opCif_CheckedChanged(sender As Object, e As System.EventArgs) Handles opCif.CheckedChanged
        txtBuscar.Focus()
        If activarBusqueda = True Then cargarListado()
    End Sub

    Private Sub txtTipoBusqueda_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles txtTipoBusqueda.SelectedIndexChanged
        txtBuscar.Focus()
        If activarBusqueda = True Then cargarListado()
    End Sub

    Private Sub txtDesdeFecha_LostFocus(sender As Object, e As System.EventArgs) Handles txtDesdeFecha.LostFocus
        ' An empty field is accepted because cargarListado substitutes the default day/month.
        If txtDesdeFecha.Text <> "" Then ' si la fecha esta vacia puede ser correcto
            If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) = False Then
                ' A failed date is retried with a slash inserted after two characters, so "1503"
                ' becomes "15/03"; if that still fails, the field resets to 01/01 and no reload
                ' happens.
                txtDesdeFecha.Text = Mid(txtDesdeFecha.Text, 1, 2) & "/" & Mid(txtDesdeFecha.Text, 3, 2)
                If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) = False Then
                    MsgBox("La fecha introducida no es valida", vbInformation, "Aviso")
                    txtDesdeFecha.Text = "01/01"
                Else
                    cargarListado()
                End If
            Else
                cargarListado()
            End If
        End If
    End Sub

    Private Sub txtHastaFecha_LostFocus(sender As Object, e As System.EventArgs) Handles txtHastaFecha.LostFocus
        If txtHastaFecha.Text <> "" Then ' si la fecha esta vacia puede ser correcto
            If IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) = False Then
                ' Same retry as the from field; a second failure resets to 31/12 without
                ' reloading.
                txtHastaFecha.Text = Mid(txtHastaFecha.Text, 1, 2) & "/" & Mid(txtHastaFecha.Text, 3, 2)
                If IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) = False Then
                    MsgBox("La fecha introducida no es valida", vbInformation, "Aviso")
                    txtHastaFecha.Text = "31/12"
                Else
                    cargarListado()
                End If
            Else
                cargarListado()
            End If
        End If
    End Sub

    Private Sub chTodos_CheckedChanged(sender As Object, e As System.EventArgs) Handles chTodos.CheckedChanged
        If activarBusqueda = True Then cargarListado()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As System.EventArgs) Handles lvListado.DoubleClick
        modificarCompra()
    End Sub

    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        ' Both labels carry the "/year" suffix that the day/month fields are joined with to form
        ' dates.
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value
        If activarBusqueda = True Then cargarListado()
    End Sub

    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImpListado.Click
        ' The date texts are passed as typed, so an empty field sends only the "/year" suffix.
        listadoComprasPrint(filtrado, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text)
    End Sub

    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        Dim botonPulsado As Keys
        botonPulsado = e.KeyCode
        Select Case botonPulsado
            ' Delete goes through the same path as the delete button, confirmation included.
            Case Keys.Delete
                eliminarCompra()
        End Select
    End Sub

    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        Dim rutaPdf As String = ""
        With sfdPdf
            ' Agregamos filtros para los archivos que queremos visualizar 
            .Filter = " archivos pdf (*.pdf)|*.pdf"
            ' Le cambiamos el titulo 
            .Title = "Seleccionar una archivo"
            ' Obtenemos el nombre del archivo
            .FileName = Me.Text
            ' Cancelling the dialog stops here; otherwise rutaPdf stays empty only if no file name
            ' was chosen, and the export is still called.
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            If .FileName <> "" Then rutaPdf = sfdPdf.FileName
        End With
        listadoComprasPdf(filtrado, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text, rutaPdf)
    End Sub

    Private Sub GroupBox1_MouseMove(sender As Object, e As MouseEventArgs) Handles GroupBox1.MouseMove
        ' The only place activarBusqueda is set; it stays True for the life of the form.
        activarBusqueda = True
    End Sub

    Private Sub lbTiempoBusqueda_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusqueda.TextChanged
        ' The count reaches 5 on the fifth tick; the timer is stopped before reloading so it does
        ' not keep counting.
        If CDbl(lbTiempoBusqueda.Text) = 5 Then
            tmBusqueda.Stop()
            cargarListado()
        End If
    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        ' Each tick raises lbTiempoBusqueda's TextChanged, which checks for the fifth tick.
        lbTiempoBusqueda.Text = CDbl(lbTiempoBusqueda.Text) + 1
    End Sub

    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        ' Changing activity reloads only after activarBusqueda is set.
        If activarBusqueda = True Then cargarListado()
    End Sub
End Class
