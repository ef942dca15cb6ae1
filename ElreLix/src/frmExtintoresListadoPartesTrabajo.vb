' Lists work-report rows from extintor_partestrabajo, each joined to the trade name of its client
' premises. The list is filtered by a date range inside the chosen year, an activity and a search
' text, and the user can add, edit or soft-delete rows. cargarListado is the single refresh point:
' it rebuilds the query from the controls, stores the result in the shared filtrado table, refills
' the list view and preselects the first id into lbid. Edit and delete act on the row id held in
' lbid, so a refresh or a click must set it first. Several change handlers reload only when their
' own control has focus, so values set from code during load do not run extra queries.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

Public Class frmExtintoresListadoPartesTrabajo
    ''' <summary>
    ''' Result of the most recent listing query. The list view and the print button both read it, so
    ''' it always matches what is on screen.
    ''' </summary>
    Dim filtrado As DataTable

    Private Sub btnAñadir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAñadir.Click
        ' Prepares the editor before showing it. ShowDialog blocks until the editor closes, so the
        ' reload afterwards runs only once the user is done.
        With frmExtintoresEditarParteTrabajo
            .Text = "Nuevo Parte de trabajo"
            .cargarActividades(txtActividad.SelectedValue)
            .lbejercicio.Text = "/" & udEjercicio.Value
            ' The default date depends on the chosen year. A past year gets its last day, the
            ' current year gets today and a future year gets its first day. Format returns a
            ' string here, and VB converts it to a number for the comparison.
            If CDbl(udEjercicio.Value) < Format(Date.Now, "yyyy") Then .txtFecha.Text = "31/12"
            If CDbl(udEjercicio.Value) = Format(Date.Now, "yyyy") Then .txtFecha.Text = Format(Date.Now, "dd/MM")
            If CDbl(udEjercicio.Value) > Format(Date.Now, "yyyy") Then .txtFecha.Text = "01/01"
            .numeroparte()
            .ShowDialog()
        End With
        cargarListado()
    End Sub
    Sub cargarListado()
        ' An empty day/month box covers the whole year. With year 2024 and both boxes empty,
        ' "01/01" & "/2024" and "31/12" & "/2024" become the range bounds.
        Dim filtroFechaDesdeDb As String = modFunciones_comunes.formatoFechaDb(CDate(If(txtDesdeFecha.Text = "", "01/01", txtDesdeFecha.Text) & lbDesdeEjercicio.Text))
        Dim filtroFechaHastaDb As String = modFunciones_comunes.formatoFechaDb(CDate(If(txtHastaFecha.Text = "", "31/12", txtHastaFecha.Text) & lbHastaEjercicio.Text))
        Dim condicion As String
        Dim filtro As String
        ' The search text is escaped before it is placed inside the quoted LIKE literals below.
        Dim textoBuscar As String = textoDb(txtBuscar.Text)
        ' An activity value of 0 means no activity filter. Any other value adds an extra AND on
        ' idactividad.
        If txtActividad.SelectedValue = 0 Then condicion = "" Else condicion = "AND extintor_partestrabajo.idactividad=" & txtActividad.SelectedValue & ""
        If opNumero.Checked = True Then
            ' In number mode the typed text is matched with no added wildcards, so "15" finds only
            ' number 15. An empty box becomes "%", which matches every number.
            If txtBuscar.Text <> "" Then filtro = textoBuscar Else filtro = "%"
            filtrado = modConexionServer.consultar("SELECT extintor_partestrabajo.* , ing_clientes_locales.nombrecomercial FROM extintor_partestrabajo JOIN ing_clientes_locales ON extintor_partestrabajo.idclientelocal=ing_clientes_locales.id WHERE fecha BETWEEN '" & filtroFechaDesdeDb & "' AND '" & filtroFechaHastaDb & "' AND extintor_partestrabajo.numero LIKE '" & filtro & "' " & condicion & " AND extintor_partestrabajo.papelera=0" & " ORDER BY fecha, numero", bdEmpresaServer)
        End If
        If opNombre.Checked = True Then
            ' In name mode, typing "Ana" gives "Ana%" (names starting with it) for "orden
            ' alfabetico" and "%Ana%" (names containing it) for "contenido".
            If txtTipoBusqueda.Text = "orden alfabetico" Then filtro = textoBuscar & "%"
            If txtTipoBusqueda.Text = "contenido" Then filtro = "%" & textoBuscar & "%"
            filtrado = modConexionServer.consultar("SELECT extintor_partestrabajo.* , ing_clientes_locales.nombrecomercial FROM extintor_partestrabajo JOIN ing_clientes_locales ON extintor_partestrabajo.idclientelocal=ing_clientes_locales.id WHERE fecha BETWEEN '" & filtroFechaDesdeDb & "' AND '" & filtroFechaHastaDb & "' AND ing_clientes_locales.nombrecomercial LIKE '" & filtro & "' " & condicion & "  AND extintor_partestrabajo.papelera=0" & " ORDER BY fecha, numero", bdEmpresaServer)
        End If
        lvListado.Items.Clear()
        ' The first row's id is preselected, so Modificar and Enter work before any click. An
        ' empty result clears lbid, which blocks edit and delete.
        If filtrado.Rows.Count <> 0 Then lbid.Text = filtrado.Rows(0)("id") Else lbid.Text = ""
        For f As Integer = 0 To filtrado.Rows.Count - 1
            ' The list is cleared first, so item index f lines up with row f. The columns are id,
            ' date, number followed by series, and trade name.
            lvListado.Items.Add(filtrado.Rows(f)("id"))
            lvListado.Items(f).SubItems.Add(filtrado.Rows(f)("fecha"))
            lvListado.Items(f).SubItems.Add(filtrado.Rows(f)("numero") & filtrado.Rows(f)("serie"))
            lvListado.Items(f).SubItems.Add(filtrado.Rows(f)("nombrecomercial"))
        Next
        lvListado.HideSelection = True
    End Sub

    Private Sub frmListadopresupuestos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The year is set before the first load, so the year labels exist when cargarListado
        ' builds its dates. Changing the year from code does not reload, because the year control
        ' has no focus yet.
        udEjercicio.Value = Format(Date.Now, "yyyy")
        txtTipoBusqueda.Text = "orden alfabetico"
        cargarActividades()
        cargarListado()
        txtBuscar.Select()
    End Sub
    ''' <summary>
    ''' Binds the activity combo to the shared activity table and selects the first row flagged
    ''' principal. If no row has that flag, the binding's default selection stays.
    ''' </summary>
    Friend Sub cargarActividades()
        Dim dat As DataTable = modFunciones_comunes.cargarActividades(True)
        txtActividad.DataSource = dat
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        For f As Integer = 0 To dat.Rows.Count - 1
            If dat.Rows(f)("principal") Then
                txtActividad.SelectedValue = dat.Rows(f)("id")
                Exit For
            End If
        Next
    End Sub
    Private Sub lvListado_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListado.Click
        If lvListado.Items.Count > 0 Then lbid.Text = lvListado.SelectedItems(0).Text
    End Sub
    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        modificarParteTrabajo()
    End Sub
    Sub modificarParteTrabajo()
        ' Needs an id in lbid, set by the last reload or by a click. The editor loads the record
        ' from the id copied into its own lbid.
        If lbid.Text <> "" Then
            With frmExtintoresEditarParteTrabajo
                .Text = "Modificar Parte de trabajo"
                .cargarActividades(txtActividad.SelectedValue)
                .lbid.Text = lbid.Text
                .cargarParte()
                .chBloqueo.Checked = True
                .ShowDialog()
            End With
            cargarListado()
        Else
            MsgBox("Seleccione la presupuesto que quiere modificar", MsgBoxStyle.Information, "Aviso")
        End If
    End Sub
    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        eliminarpresupuesto()
    End Sub
    Sub eliminarpresupuesto()
        ' AndAlso means the confirmation appears only when an id is selected.
        If lbid.Text <> "" AndAlso MsgBox("¿Seguro que deseas eliminar el Parte de trabajo seleccionado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Pregunta") = vbYes Then
            ' Deletion only sets papelera=1. The listing query's papelera=0 condition then hides
            ' the row.
            modConexionServer.execSql("UPDATE extintor_partestrabajo SET papelera=1 WHERE id=" & lbid.Text & "", bdEmpresaServer)
            lbid.Text = ""
        End If
        ' Reloads even if the user answered No, so the list and lbid are refreshed either way.
        cargarListado()
    End Sub
    Private Sub opNumero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opNumero.Click
        cargarListado()
        txtBuscar.Focus()
    End Sub
    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        cargarListado()
    End Sub
    Private Sub txtTipoBusqueda_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTipoBusqueda.SelectedIndexChanged
        ' Reloads only when the user changes the option. Setting the text during load does not run
        ' a query.
        If txtTipoBusqueda.Focused Then
            cargarListado()
            txtBuscar.Focus()
        End If
    End Sub
    Private Sub txtDesdeFecha_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesdeFecha.LostFocus
        If txtDesdeFecha.Text <> "" Then
            ' Accepts typed dates such as "05/03". If the text does not parse, "0503" is rewritten
            ' as "05/03" and checked again against "/2024".
            If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) Then
                cargarListado()
            Else
                txtDesdeFecha.Text = Mid(txtDesdeFecha.Text, 1, 2) & "/" & Mid(txtDesdeFecha.Text, 3, 2)
                If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) Then
                    cargarListado()
                Else
                    MsgBox("La fecha introducida no es valida", MsgBoxStyle.Information, "Aviso")
                    ' An entry that cannot be fixed falls back to the year's first day. No reload
                    ' is run for it here.
                    txtDesdeFecha.Text = "01/01"
                End If
            End If
        End If

    End Sub
    Private Sub txtHastaFecha_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHastaFecha.LostFocus
        If txtHastaFecha.Text <> "" Then
            If IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) Then
                cargarListado()
            Else
                ' Same normalization as the start date: "3112" becomes "31/12".
                txtHastaFecha.Text = Mid(txtHastaFecha.Text, 1, 2) & "/" & Mid(txtHastaFecha.Text, 3, 2)
                If IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) Then
                    cargarListado()
                Else
                    MsgBox("La fecha introducida no es valida", MsgBoxStyle.Information, "Aviso")
                    ' An entry that cannot be fixed falls back to the year's last day, matching
                    ' the default range end.
                    txtHastaFecha.Text = "31/12"
                End If
            End If
        End If

    End Sub
    Private Sub lvListado_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListado.DoubleClick
        enviarDatos()
    End Sub
    Private Sub enviarDatos()
        ' An empty lbDestino opens the selected row for editing. Other values fall through this
        ' Select with no action.
        Dim destino As String = lbDestino.Text
        Select Case destino
            Case ""
                modificarParteTrabajo()
        End Select
    End Sub
    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        ' The year labels are updated on every change, even from code, because cargarListado and
        ' the date checks append them to the day/month boxes.
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value
        If udEjercicio.Focused Then
            cargarListado()
        End If
    End Sub
    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImpListado.Click
        ' Prints the rows already held in filtrado, with the range passed as day/month plus year
        ' text. It does not run a new query.
        modIngresos.listadopresupuestos(filtrado, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text)
    End Sub

    Private Sub lvListado_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvListado.KeyDown
        Select Case e.KeyCode
            ' The Delete key follows the same confirmed soft-delete path as the delete button.
            Case Keys.Delete
                eliminarpresupuesto()
        End Select
    End Sub

    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click

    End Sub
    Private Sub txtBuscar_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBuscar.KeyDown
        Select Case e.KeyCode
            ' Enter in the search box opens the current row, which is the first result unless one
            ' was clicked. Handled stops further processing of the key.
            Case Keys.Enter
                enviarDatos()
                e.Handled = True
        End Select
    End Sub

    Private Sub GroupBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupBox1.MouseMove

    End Sub

    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        If txtActividad.Focused Then cargarListado()
    End Sub

    ''' <summary>
    ''' Turns any value into a string and applies MySQL escaping for use inside single-quoted SQL
    ''' literals.
    ''' </summary>
    Private Function textoDb(ByVal valor As Object) As String
        Return MySqlHelper.EscapeString(Convert.ToString(valor))
    End Function

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs)
        Dim dr As DataRow
        Dim nExp As Integer
        Dim max As Integer = 1
        Dim tabla As DataTable
        If lbid.Text = "" Then
            MsgBox("Seleccione el prespuesto a duplicar", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        Else
            If MsgBox("¿Quieres duplicar el presupuesto seleccionado?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                dr = modConexionServer.consultar("SELECT * FROM  ing_presupuestos  WHERE Id=" & lbid.Text & "", bdEmpresaServer).Rows(0)
                Try
                    max = modConexionServer.consultar("SELECT MAX(numero)+1 maxNumero FROM ing_presupuestos WHERE fecha BETWEEN '" & Now.Year & "-01-01' AND '" & Now.Year & "-12-31' ", bdEmpresaServer).Rows(0)("maxNumero")
                Catch ex As Exception
                End Try
                modConexionServer.execSql("INSERT INTO ing_presupuestos(fecha, numero, serie, idcliente, cliente, obra, formapago, numpagos, pago1, pago2, pago3, pago4, iban, base, iva, retencion, total, idactividad)VALUES ('" & modFunciones_comunes.formatoFechaDb(Date.Now.ToShortDateString) & "', '" & max & "', '" & textoDb(dr("serie")) & "',  " & dr("idcliente") & ", '" & textoDb(dr("cliente")) & "', '" & textoDb(dr("obra")) & "', '" & textoDb(dr("formapago")) & "', " & dr("numpagos") & ", '" & textoDb(dr("pago1")) & "', '" & textoDb(dr("pago2")) & "', '" & textoDb(dr("pago3")) & "', '" & textoDb(dr("pago4")) & "', '" & textoDb(dr("iban")) & "',  '" & modFunciones_comunes.formatoDecimalDb(dr("base")) & "', '" & modFunciones_comunes.formatoDecimalDb(dr("iva")) & "', '" & modFunciones_comunes.formatoDecimalDb(dr("retencion")) & "', '" & modFunciones_comunes.formatoDecimalDb(dr("total")) & "', " & dr("idactividad") & ")", bdEmpresaServer)
                nExp = modConexionServer.consultar("SELECT Max(ing_presupuestos.id) AS MaxDeid FROM ing_presupuestos", bdEmpresaServer).Rows(0)("MaxDeid")
                tabla = modConexionServer.consultar("SELECT * FROM ing_presupuestospartidas WHERE idpresupuesto=" & lbid.Text & " ORDER BY id", bdEmpresaServer)
                For f As Integer = 0 To tabla.Rows.Count - 1
                    modConexionServer.execSql("INSERT INTO ing_presupuestospartidas (idpresupuesto, orden,  referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion)VALUES(" & nExp & ", " & tabla.Rows(f)("orden") & ", '" & textoDb(tabla.Rows(f)("referencia")) & "', '" & textoDb(tabla.Rows(f)("concepto")) & "', '" & modFunciones_comunes.formatoDecimalDb(tabla.Rows(f)("cantidad")) & "', '" & modFunciones_comunes.formatoDecimalDb(tabla.Rows(f)("precio")) & "', '" & modFunciones_comunes.formatoDecimalDb(tabla.Rows(f)("subtotal")) & "', '" & modFunciones_comunes.formatoDecimalDb(tabla.Rows(f)("dto")) & "', '" & modFunciones_comunes.formatoDecimalDb(tabla.Rows(f)("total")) & "', '" & modFunciones_comunes.formatoDecimalDb(tabla.Rows(f)("iva")) & "', '" & modFunciones_comunes.formatoDecimalDb(tabla.Rows(f)("cuotaiva")) & "', '" & modFunciones_comunes.formatoDecimalDb(tabla.Rows(f)("retencion")) & "', '" & modFunciones_comunes.formatoDecimalDb(tabla.Rows(f)("cuotaretencion")) & "')", bdEmpresaServer)
                Next
                cargarListado()
            End If
        End If
    End Sub
End Class
