''' <summary>
''' Windows form for editing one alarm inspection record: a client found by CIF and one of its
''' premises, four dates, observations, task and activity, plus a grid of checklist items, each
''' marked in exactly one of grid columns 3, 4 or 5 (stored as si, na and no). cargarConfiguracion
''' fills the grid from the items configured for the 'informe_alarmas' report. cargarDatos instead
''' loads an existing record whose id is in lbid, then its saved items. gravar inserts or updates
''' the header row and then calls gravarLineas, which replaces every stored item with the grid rows.
''' Saving runs on close (unless chBloqueo is checked or no client was found) and before printing or
''' PDF export, which both use lbid after the save.
''' </summary>
Public Class frmEditarInspeccionAlarmas
    ''' <summary>
    ''' Rows are addressed by index i right after Rows.Add, so the grid must be empty on entry or
    ''' the values would land on earlier rows. Column 0 holds the configured item id that
    ''' gravarLineas later stores as idinformeinspeccionpartidas, and every item starts with column
    ''' 3 checked.
    ''' </summary>
    Friend Sub cargarConfiguracion()
        Dim tablaConf As DataTable = modConexionServer.consultar("" &
                "SELECT extintor_conf_informeinspeccionpartidas.* " &
                "FROM extintor_conf_informeinspeccion " &
                    "JOIN extintor_conf_informeinspeccionpartidas ON extintor_conf_informeinspeccion.id= extintor_conf_informeinspeccionpartidas.idinforme " &
                "WHERE extintor_conf_informeinspeccion.documento='informe_alarmas'", bdEmpresaServer)
        For i As Integer = 0 To tablaConf.Rows.Count - 1
            dgvActa.Rows.Add(tablaConf.Rows(i)("id"))
            dgvActa.Rows(i).Cells(1).Value = tablaConf.Rows(i)("periodicidad")
            dgvActa.Rows(i).Cells(2).Value = tablaConf.Rows(i)("concepto")
            dgvActa.Rows(i).Cells(3).Value = True
        Next
    End Sub
    ''' <summary>
    ''' Needs lbid to hold an existing id, since Rows(0) throws when the query returns nothing. Date
    ''' boxes whose column is NULL are not touched and keep their current text.
    ''' </summary>
    Friend Sub cargarDatos()
        Dim tablaDatos As DataRow = modConexionServer.consultar("" &
            "SELECT " &
                "extintor_inspeccionalarmas.*, " &
                "ing_clientes.cif, " &
                "ing_clientes_locales.nombrecomercial " &
            "FROM extintor_inspeccionalarmas " &
            "JOIN ing_clientes_locales ON extintor_inspeccionalarmas.idclientelocal=ing_clientes_locales.id " &
            "JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id " &
            "WHERE extintor_inspeccionalarmas.id=" & lbid.Text & "", bdEmpresaServer).Rows(0)
        Me.lbIdTarea.Text = tablaDatos("idTarea")
        If Not IsDBNull(tablaDatos("fechamarcha")) Then txtFechaPuestaMarcha.Text = tablaDatos("fechamarcha")
        If Not IsDBNull(tablaDatos("fecharevision")) Then txtFechaRevision.Text = tablaDatos("fecharevision")
        If Not IsDBNull(tablaDatos("fecharevisionanual")) Then txtFechaRevisonAnual.Text = tablaDatos("fecharevisionanual")
        If Not IsDBNull(tablaDatos("fecharevisiontrimestral")) Then txtFechaRevisonTrimestral.Text = tablaDatos("fecharevisiontrimestral")
        ' The CIF must be set and cargarCliente run first, because that fills the premises combo
        ' from which idclientelocal is then selected.
        txtCif.Text = tablaDatos("cif")
        cargarCliente()
        ' DataSource is still Nothing when the CIF matched no client, so the premises selection
        ' and address are skipped.
        If txtNombreComercial.DataSource IsNot Nothing Then
            txtNombreComercial.SelectedValue = tablaDatos("idclientelocal")
            ' Called again because cargarCliente showed the address of the default premises, not
            ' the saved one.
            cargarDireccionLocal()
        End If
        txtObservaciones.Text = tablaDatos("observaciones")

        cargarPartidas()
    End Sub
    ''' <summary>
    ''' Inner join of configured items with this inspection's saved answers, so only items that have
    ''' a saved line are listed; like cargarConfiguracion, it assumes an empty grid.
    ''' </summary>
    Private Sub cargarPartidas()
        Dim tablaPartidas As DataTable = modConexionServer.consultar("" &
            "SELECT * " &
            "FROM extintor_conf_informeinspeccionpartidas " &
                "JOIN extintor_inspeccionalarmaspartidas ON extintor_conf_informeinspeccionpartidas.id=extintor_inspeccionalarmaspartidas.idinformeinspeccionpartidas " &
            "WHERE extintor_inspeccionalarmaspartidas.idinspeccionalarmas=" & lbid.Text & "", bdEmpresaServer)
        For i As Integer = 0 To tablaPartidas.Rows.Count - 1
            dgvActa.Rows.Add(tablaPartidas.Rows(i)("id"))
            dgvActa.Rows(i).Cells(1).Value = tablaPartidas.Rows(i)("periodicidad")
            dgvActa.Rows(i).Cells(2).Value = tablaPartidas.Rows(i)("concepto")
            ' Only True flags are copied; a saved line with all three False leaves the row with no
            ' box set.
            If tablaPartidas.Rows(i)("si") = True Then dgvActa.Rows(i).Cells(3).Value = True
            If tablaPartidas.Rows(i)("na") = True Then dgvActa.Rows(i).Cells(4).Value = True
            If tablaPartidas.Rows(i)("no") = True Then dgvActa.Rows(i).Cells(5).Value = True
        Next
    End Sub

    Private Sub dgvActa_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvActa.CellClick

    End Sub

    ''' <summary>
    ''' Saves only while the form is unlocked and cargarClient found a client (lbidcliente is filled
    ''' only there); the form is disposed on every close, whether saved or not.
    ''' </summary>
    Private Sub frmEditarInspeccionExtintores_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If chBloqueo.Checked = False Then
            If lbidcliente.Text <> "" Then
                gravar()
            End If
        End If
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Needs lbid already set, which is why gravar calls it only after the header is written. The
    ''' stored lines are deleted and one row per grid line is inserted, so the grid becomes the
    ''' complete stored set; progress is reported with the row index.
    ''' </summary>
    Private Sub gravarLineas()
        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = dgvActa.Rows.Count

        modConexionServer.execSql("DELETE FROM extintor_inspeccionalarmaspartidas  WHERE idinspeccionalarmas=" & lbid.Text & "", bdEmpresaServer)
        For i As Integer = 0 To dgvActa.Rows.Count - 1
            Dim idinformeconfpartida As Integer = dgvActa.Rows(i).Cells(0).Value
            ' A checkbox cell never set holds Nothing, which converts to False here.
            Dim si As Boolean = dgvActa.Rows(i).Cells(3).Value
            Dim naa As Boolean = dgvActa.Rows(i).Cells(4).Value
            Dim no As Boolean = dgvActa.Rows(i).Cells(5).Value
            modConexionServer.execSql("INSERT INTO extintor_inspeccionalarmaspartidas (idinspeccionalarmas, idinformeinspeccionpartidas, si, na, no) VALUES (" & lbid.Text & ", " & idinformeconfpartida & ", " & si & ", " & naa & ", " & no & ")", bdEmpresaServer)
            frmProgreso.progreso(i)
        Next
        frmProgreso.Close()
    End Sub
    ''' <summary>
    ''' Builds SQL values from the form, then inserts when lbid is empty or updates the row with
    ''' that id, and finally rewrites the item lines.
    ''' </summary>
    Private Sub gravar()
        Dim idclientelocal As Integer = txtNombreComercial.SelectedValue

        ' An empty box gives the bare word NULL, so the column stores NULL; a filled box gives the
        ' database date format wrapped in quotes.
        Dim fechaPuestaMarcha As String = "NULL"
        If txtFechaPuestaMarcha.Text <> "" Then
            fechaPuestaMarcha = "'" & escaparSql(formatoFechaDb(txtFechaPuestaMarcha.Text)) & "'"
        End If
        Dim fechaRevision As String = "NULL"
        If txtFechaRevision.Text <> "" Then
            fechaRevision = "'" & escaparSql(formatoFechaDb(txtFechaRevision.Text)) & "'"
        End If
        Dim fechaRevisonAnual As String = "NULL"
        If txtFechaRevisonAnual.Text <> "" Then
            fechaRevisonAnual = "'" & escaparSql(formatoFechaDb(txtFechaRevisonAnual.Text)) & "'"
        End If
        Dim fechaRevisonTrimestral As String = "NULL"
        If txtFechaRevisonTrimestral.Text <> "" Then
            fechaRevisonTrimestral = "'" & escaparSql(formatoFechaDb(txtFechaRevisonTrimestral.Text)) & "'"
        End If
        Dim observaciones As String = escaparSql(txtObservaciones.Text)

        If lbid.Text = "" Then
            ' The timestamp is taken once and used both in the INSERT and in the lookup below, so
            ' the lookup matches the row just written.
            Dim sincronizado As String = formatoFechaHoraDb(Date.Now)
            modConexionServer.execSql("" &
                "INSERT INTO extintor_inspeccionalarmas " &
                        "(idclientelocal, fechamarcha, fecharevision, fecharevisionanual, fecharevisiontrimestral, observaciones, idTarea, idactividad, sincronizado) " &
                    "VALUES " &
                        "(" & idclientelocal & ", " & fechaPuestaMarcha & ", " & fechaRevision & ", " & fechaRevisonAnual & ", " & fechaRevisonTrimestral & ", '" & observaciones & "', " & lbIdTarea.Text & ", " & txtActividad.SelectedValue & ", '" & sincronizado & "')", bdEmpresaServer)
            ' The new id is the largest one matching the four inserted values, passed as
            ' parameters; once lbid is filled, later saves take the UPDATE branch.
            lbid.Text = modConexionServer.consultar("SELECT MAX(id) maxid FROM extintor_inspeccionalarmas WHERE idclientelocal=@p0 AND idTarea=@p1 AND idactividad=@p2 AND sincronizado=@p3", bdEmpresaServer, idclientelocal, lbIdTarea.Text, txtActividad.SelectedValue, sincronizado).Rows(0)("maxid")
        Else
            ' Each update also refreshes sincronizado to the current time.
            modConexionServer.execSql("" &
                "UPDATE extintor_inspeccionalarmas " &
                    "SET " &
                        "idclientelocal=" & idclientelocal & ", " &
                        "fechamarcha=" & fechaPuestaMarcha & ", " &
                        "fecharevision=" & fechaRevision & ", " &
                        "fecharevisionanual=" & fechaRevisonAnual & ", " &
                        "fecharevisiontrimestral=" & fechaRevisonTrimestral & ", " &
                        "observaciones='" & observaciones & "', " &
                        "idTarea=" & lbIdTarea.Text & ", " &
                        "idactividad=" & txtActividad.SelectedValue & ", " &
                        "sincronizado='" & formatoFechaHoraDb(Date.Now) & "' " &
                    "WHERE id=" & lbid.Text & "", bdEmpresaServer)
        End If
        ' Runs after either branch so lbid holds the id even for a newly inserted record.
        gravarLineas()
    End Sub

    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        cargarCliente()
    End Sub

    ''' <summary>
    ''' Does nothing for an empty CIF. When the client exists it sets lbidcliente, binds its
    ''' premises, shows the address and enables the grid.
    ''' </summary>
    Sub cargarCliente()
        If txtCif.Text <> "" Then
            Dim tablaCliente As DataTable = modConexionServer.consultar("SELECT * FROM ing_clientes WHERE cif='" & escaparSql(txtCif.Text) & "'", bdEmpresaServer)
            If tablaCliente.Rows.Count = 0 Then
                If MsgBox("Cliente no encontrado, ¿Desea crearlo?", vbInformation + vbYesNo, "Aviso") = vbYes Then
                    ' Offers the client editor with the CIF filled in, shown modally.
                    With frmEditarCliente
                        .cargarVias()
                        .cargarPaises()
                        .txtCif.Text = txtCif.Text
                        .ShowDialog()
                    End With
                    ' Re-queries after the dialog; if the client still does not exist the question
                    ' is asked again, until the user creates it or answers No.
                    cargarCliente()
                End If
            Else
                lbidcliente.Text = tablaCliente.Rows(0)("id")
                Dim tablaLocales As DataTable = modConexionServer.consultar("SELECT * FROM ing_clientes_locales WHERE idcliente=" & tablaCliente.Rows(0)("id") & "", bdEmpresaServer)
                ' Binding the table selects its first premises, which cargarDireccionLocal then
                ' reads.
                txtNombreComercial.DataSource = tablaLocales
                txtNombreComercial.ValueMember = "id"
                txtNombreComercial.DisplayMember = "nombrecomercial"
                cargarDireccionLocal()
                dgvActa.Enabled = True
            End If

        End If
    End Sub

    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        buscarListaClientes()
    End Sub

    ''' <summary>
    ''' After the modal list closes, the client is reloaded from whatever CIF txtCif then holds.
    ''' </summary>
    Sub buscarListaClientes()
        With frmListadoClientes
            .lbDestino.Text = "editarparteInspeccionAlarmas"
            .ShowDialog()
        End With
        cargarCliente()
    End Sub

    Private Sub txtNombreComercial_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles txtNombreComercial.SelectionChangeCommitted
        cargarDireccionLocal()
    End Sub
    ''' <summary>
    ''' Builds a one-line address for the selected premises, or clears the label when nothing is
    ''' selected or the id matches no row.
    ''' </summary>
    Private Sub cargarDireccionLocal()
        If txtNombreComercial.SelectedValue Is Nothing Then
            lbDireccionInstalacion.Text = ""
            Exit Sub
        End If
        Dim tablaResultado As DataTable = modConexionServer.consultar("SELECT * FROM ing_clientes_locales WHERE id=" & txtNombreComercial.SelectedValue & "", bdEmpresaServer)
        If tablaResultado.Rows.Count = 0 Then
            lbDireccionInstalacion.Text = ""
            Exit Sub
        End If
        Dim tablaDirecciones As DataRow = tablaResultado.Rows(0)
        Dim textoDireccion = ""
        ' Appending "" turns DBNull into an empty string, so null and empty parts are both
        ' skipped. Example: via "C/", direccion "Mayor", numero "5", piso "2", puerta "B",
        ' codigopostal "28001", poblacion and provincia "Madrid" give "C/ Mayor, 5 - 2B - 28001
        ' Madrid (Madrid)".
        If tablaDirecciones("via") & "" <> "" Then textoDireccion = tablaDirecciones("via")
        If tablaDirecciones("direccion") & "" <> "" Then textoDireccion = textoDireccion & " " & tablaDirecciones("direccion")
        If tablaDirecciones("numero") & "" <> "" Then textoDireccion = textoDireccion & ", " & tablaDirecciones("numero")
        If tablaDirecciones("escalera") & "" <> "" Then textoDireccion = textoDireccion & " Esc:" & tablaDirecciones("escalera")
        If tablaDirecciones("piso") & "" <> "" Then textoDireccion = textoDireccion & " - " & tablaDirecciones("piso")
        If tablaDirecciones("puerta") & "" <> "" Then textoDireccion = textoDireccion & tablaDirecciones("puerta")
        If tablaDirecciones("codigopostal") & "" <> "" Then textoDireccion = textoDireccion & " - " & tablaDirecciones("codigopostal")
        If tablaDirecciones("poblacion") & "" <> "" Then textoDireccion = textoDireccion & " " & tablaDirecciones("poblacion")
        If tablaDirecciones("provincia") & "" <> "" Then textoDireccion = textoDireccion & " (" & tablaDirecciones("provincia") & ")"
        ' The country is appended only when it is not ESPAÑA.
        If tablaDirecciones("pais") & "" <> "" And tablaDirecciones("pais") & "" <> "ESPAÑA" Then textoDireccion = textoDireccion & " " & tablaDirecciones("pais")
        lbDireccionInstalacion.Text = textoDireccion
    End Sub

    ''' <summary>
    ''' Each date box is rewritten through formatoCortoFecha when focus leaves it, so gravar reads
    ''' the rewritten text; empty boxes stay empty and save as NULL.
    ''' </summary>
    Private Sub txtFechaPuestaMarcha_LostFocus(sender As Object, e As EventArgs) Handles txtFechaPuestaMarcha.LostFocus
        If txtFechaPuestaMarcha.Text <> "" Then txtFechaPuestaMarcha.Text = formatoCortoFecha(txtFechaPuestaMarcha.Text, Date.Now.Year)
    End Sub

    Private Sub txtFechaRevision_LostFocus(sender As Object, e As EventArgs) Handles txtFechaRevision.LostFocus
        If txtFechaRevision.Text <> "" Then txtFechaRevision.Text = formatoCortoFecha(txtFechaRevision.Text, Date.Now.Year)
    End Sub
    Private Sub txtFechaRevisonAnual_LostFocus(sender As Object, e As EventArgs) Handles txtFechaRevisonAnual.LostFocus
        If txtFechaRevisonAnual.Text <> "" Then txtFechaRevisonAnual.Text = formatoCortoFecha(txtFechaRevisonAnual.Text, Date.Now.Year)
    End Sub

    Private Sub txtFechaRevisonTrimestral_LostFocus(sender As Object, e As EventArgs) Handles txtFechaRevisonTrimestral.LostFocus
        If txtFechaRevisonTrimestral.Text <> "" Then txtFechaRevisonTrimestral.Text = formatoCortoFecha(txtFechaRevisonTrimestral.Text, Date.Now.Year)
    End Sub

    ''' <summary>
    ''' Keeps exactly one of columns 3, 4 and 5 checked per row by using the current cell. Clicking
    ''' an already checked box leaves it checked, and other columns are ignored.
    ''' </summary>
    Private Sub dgvActa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvActa.CellContentClick
        Dim fila = dgvActa.CurrentCell.RowIndex
        Select Case dgvActa.CurrentCell.ColumnIndex
            Case 3
                'Quitamos checks a las otras columnas
                dgvActa.Rows(fila).Cells(3).Value = True
                dgvActa.Rows(fila).Cells(4).Value = False
                dgvActa.Rows(fila).Cells(5).Value = False
            Case 4
                'Quitamos checks a las otras columnas 
                dgvActa.Rows(fila).Cells(3).Value = False
                dgvActa.Rows(fila).Cells(4).Value = True
                dgvActa.Rows(fila).Cells(5).Value = False
            Case 5
                'Quitamos checks a las otras columnas
                dgvActa.Rows(fila).Cells(3).Value = False
                dgvActa.Rows(fila).Cells(4).Value = False
                dgvActa.Rows(fila).Cells(5).Value = True
        End Select
    End Sub
    Private Sub frmEditarInspeccionAlarmas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btmImprimir_Click(sender As Object, e As EventArgs) Handles btmImprimir.Click
        ' Saving first gives a new record its id and makes the report read the current values.
        gravar()
        modInspeccionAlarmas.imprimirInforme(lbid.Text)
    End Sub
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        ' The record is saved even if the file dialog is then cancelled, and ".pdf" is appended to
        ' the chosen name.
        gravar()
        Dim nombreArchivo = ""
        With sfdPdf
            .Filter = ""
            .Title = "Impresion de factura en PDF"
            .FileName = "Inspeccion Alarmas de " & txtNombreComercial.Text
            If .ShowDialog() <> DialogResult.OK Then Exit Sub
            If .FileName <> "" Then
                nombreArchivo = sfdPdf.FileName
            End If
        End With
        modInspeccionAlarmas.imprimirInformePdf(lbid.Text, nombreArchivo & ".pdf")
    End Sub

    ''' <summary>
    ''' gravar later writes txtActividad.SelectedValue into the SQL, so this binding must run before
    ''' any save.
    ''' </summary>
    Friend Sub cargarActividades(actividad As Integer)
        Dim tablaActividades As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = tablaActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        txtActividad.SelectedValue = actividad

    End Sub

    ''' <summary>
    ''' Checking it disables every editable group and the grid, and closing then skips the save.
    ''' Unchecking re-enables them and hides the box, so the form cannot be locked again.
    ''' </summary>
    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        Select Case chBloqueo.Checked
            Case True
                gb1.Enabled = False
                dgvActa.Enabled = False
                gb2.Enabled = False
                gb3.Enabled = False
            Case Else
                gb1.Enabled = True
                dgvActa.Enabled = True
                gb2.Enabled = True
                gb3.Enabled = True
                chBloqueo.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Doubles backslashes, then single quotes; for example O'Neil\x becomes O''Neil\\x.
    ''' </summary>
    Private Function escaparSql(texto As String) As String
        Return Replace(Replace(texto, "\", "\\"), "'", "''")
    End Function
End Class
