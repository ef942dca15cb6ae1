''' <summary>
''' Edits one signage inspection record: a header (client premises, four dates, observations, task
''' and activity) plus a checklist grid whose rows each carry one answer out of sí, no aplica or no.
''' A new report gets its checklist from cargarConfiguracion, while an existing one is reloaded
''' through cargarDatos, which chains cargarCliente, cargarDireccionLocal and cargarPartidas. The
''' labels lbid, lbidcliente and lbIdTarea hold the shared state: lbid is the record id, and gravar
''' reads it to choose between insert and update. gravar then hands over to gravarLineas, which
''' rewrites every checklist line. Saving happens on close (unless locked), before printing and
''' before PDF export.
''' </summary>
Public Class frmEditarInspeccionSeñalizacion
    ''' <summary>
    ''' Fills the grid with every checklist item configured for the 'informe_senalizacion' document,
    ''' with "sí" pre-ticked. Rows(i) is used as the row just added, so the grid must be empty
    ''' before the call, and this must not be combined with cargarPartidas.
    ''' </summary>
    Friend Sub cargarConfiguracion()
        Dim dtPartidas As DataTable = consultar("SELECT extintor_conf_informeinspeccionpartidas.* FROM extintor_conf_informeinspeccion JOIN extintor_conf_informeinspeccionpartidas ON extintor_conf_informeinspeccion.id= extintor_conf_informeinspeccionpartidas.idinforme WHERE extintor_conf_informeinspeccion.documento='informe_senalizacion'", bdEmpresaServer)
        For i = 0 To dtPartidas.Rows.Count - 1
            ' Only column 0 is set here, to the configuration item id, which gravarLineas later
            ' stores as idinformeinspeccionpartidas.
            dgvActa.Rows.Add({dtPartidas.Rows(i)("id")})
            dgvActa.Rows(i).Cells(1).Value = dtPartidas.Rows(i)("periodicidad")
            dgvActa.Rows(i).Cells(2).Value = dtPartidas.Rows(i)("concepto")
            ' Columns 4 and 5 stay Nothing, and gravarLineas reads Nothing as a Boolean False.
            dgvActa.Rows(i).Cells(3).Value = True
        Next
    End Sub
    ''' <summary>
    ''' Requires lbid.Text to hold an existing record id; Rows(0) throws if the query returns no
    ''' row. The order matters: header fields, then client, then premises, then lines.
    ''' </summary>
    Friend Sub cargarDatos()
        Dim dtDatosInformeInspeccion As DataRow = consultar("SELECT extintor_inspeccionsenalizacion.*, ing_clientes.cif, ing_clientes_locales.nombrecomercial FROM extintor_inspeccionsenalizacion JOIN ing_clientes_locales ON extintor_inspeccionsenalizacion.idclientelocal=ing_clientes_locales.id JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id WHERE extintor_inspeccionsenalizacion.id=" & lbid.Text & "", bdEmpresaServer).Rows(0)
        lbIdTarea.Text = dtDatosInformeInspeccion("idTarea")
        ' Null dates leave the box empty, so the next gravar writes NULL back instead of a value.
        If Not IsDBNull(dtDatosInformeInspeccion("fechamarcha")) Then
            txtFechaPuestaMarcha.Text = dtDatosInformeInspeccion("fechamarcha")
        End If
        If Not IsDBNull(dtDatosInformeInspeccion("fecharevision")) Then
            txtFechaRevision.Text = dtDatosInformeInspeccion("fecharevision")
        End If
        If Not IsDBNull(dtDatosInformeInspeccion("fecharevisionanual")) Then
            txtFechaRevisonAnual.Text = dtDatosInformeInspeccion("fecharevisionanual")
        End If
        If Not IsDBNull(dtDatosInformeInspeccion("fecharevisiontrimestral")) Then
            txtFechaRevisonTrimestral.Text = dtDatosInformeInspeccion("fecharevisiontrimestral")
        End If
        txtCif.Text = dtDatosInformeInspeccion("cif")
        ' cargarCliente rebinds the premises combo; SelectedValue can only pick the stored
        ' premises once that DataSource exists, hence the check. If the CIF is not found,
        ' cargarCliente prompts instead.
        cargarCliente()
        If txtNombreComercial.DataSource IsNot Nothing Then
            txtNombreComercial.SelectedValue = dtDatosInformeInspeccion("idclientelocal")
            cargarDireccionLocal()
        End If

        txtObservaciones.Text = dtDatosInformeInspeccion("observaciones")

        cargarPartidas()
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the saved answers of this inspection, joined to their configuration
    ''' items for periodicidad and concepto. Like cargarConfiguracion, it relies on the grid
    ''' starting empty.
    ''' </summary>
    Private Sub cargarPartidas()
        Dim dtPartidas As DataTable = consultar("SELECT * FROM extintor_conf_informeinspeccionpartidas JOIN extintor_inspeccionsenalizacionpartidas ON extintor_conf_informeinspeccionpartidas.id=extintor_inspeccionsenalizacionpartidas.idinformeinspeccionpartidas WHERE extintor_inspeccionsenalizacionpartidas.idinspeccionsenalizacion=" & lbid.Text & "", bdEmpresaServer)
        For i = 0 To dtPartidas.Rows.Count - 1
            dgvActa.Rows.Add({dtPartidas.Rows(i)("id")})
            dgvActa.Rows(i).Cells(1).Value = dtPartidas.Rows(i)("periodicidad")
            dgvActa.Rows(i).Cells(2).Value = dtPartidas.Rows(i)("concepto")
            ' Only true flags tick a cell; the other cells stay unset and save back as False.
            If dtPartidas.Rows(i)("si") = True Then
                dgvActa.Rows(i).Cells(3).Value = True
            End If
            If dtPartidas.Rows(i)("na") = True Then
                dgvActa.Rows(i).Cells(4).Value = True
            End If
            If dtPartidas.Rows(i)("no") = True Then
                dgvActa.Rows(i).Cells(5).Value = True
            End If

        Next
    End Sub

    Private Sub dgvActa_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvActa.CellClick

    End Sub

    ''' <summary>
    ''' Skips saving while the form is locked, and also when no client was ever resolved, because
    ''' lbidcliente is only filled by a successful CIF lookup.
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
    ''' Must run after gravar has set lbid. It replaces the whole set of lines for this inspection,
    ''' and the progress bar gets one step per grid row.
    ''' </summary>
    Private Sub gravarLineas()
        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = dgvActa.Rows.Count
        ' Deleting first makes the grid the only source of truth, so lines no longer in the grid
        ' disappear and saving twice does not duplicate rows.
        execSql("DELETE FROM extintor_inspeccionsenalizacionpartidas  WHERE idinspeccionsenalizacion=" & lbid.Text & "", bdEmpresaServer)
        For i = 0 To dgvActa.Rows.Count - 1
            Dim idLineaInformeInspeccionPartida As Integer = dgvActa.Rows(i).Cells(0).Value
            Dim si As Boolean = dgvActa.Rows(i).Cells(3).Value
            Dim na As Boolean = dgvActa.Rows(i).Cells(4).Value
            Dim no As Boolean = dgvActa.Rows(i).Cells(5).Value

            ' The Boolean values concatenate as True/False, which MySQL reads as its TRUE/FALSE
            ' keywords.
            execSql("INSERT INTO extintor_inspeccionsenalizacionpartidas (idinspeccionsenalizacion, idinformeinspeccionpartidas, si, na, no) VALUES (" & lbid.Text & ", " & idLineaInformeInspeccionPartida & ", " & si & ", " & na & ", " & no & ")", bdEmpresaServer)
            frmProgreso.progreso(i)
        Next
        frmProgreso.Close()
    End Sub
    ''' <summary>
    ''' Builds SQL literals for the header: each empty date becomes the bare word NULL, and any
    ''' other date goes through formatoFechaDb, is escaped and then quoted. For example, an empty
    ''' txtFechaRevision yields fecharevision=NULL, with no quotes.
    ''' </summary>
    Private Sub gravar()
        Dim idNombreComercial As Integer = txtNombreComercial.SelectedValue

        Dim fechaMarcha As String = "NULL"
        If txtFechaPuestaMarcha.Text <> "" Then
            fechaMarcha = "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(formatoFechaDb(txtFechaPuestaMarcha.Text)) & "'"
        End If

        Dim fechaRevision As String = "NULL"
        If txtFechaRevision.Text <> "" Then
            fechaRevision = "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(formatoFechaDb(txtFechaRevision.Text)) & "'"
        End If


        Dim fechaRevisionAnual As String = "NULL"
        If txtFechaRevisonAnual.Text <> "" Then
            fechaRevisionAnual = "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(formatoFechaDb(txtFechaRevisonAnual.Text)) & "'"
        End If

        Dim fechaRevisionTrimestral As String = "NULL"
        If txtFechaRevisonTrimestral.Text <> "" Then
            fechaRevisionTrimestral = "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(formatoFechaDb(txtFechaRevisonTrimestral.Text)) & "'"
        End If

        Dim observaciones As String = MySql.Data.MySqlClient.MySqlHelper.EscapeString(txtObservaciones.Text)

        ' An empty lbid marks an unsaved report, so the header is inserted; otherwise the row with
        ' that id is updated. Both paths stamp sincronizado with the current time.
        If lbid.Text = "" Then
            ' Captured once, so the INSERT and the lookup that follows compare exactly the same
            ' text.
            Dim sincronizado As String = formatoFechaHoraDb(DateTime.Now)
            execSql("INSERT INTO extintor_inspeccionsenalizacion (idclientelocal, fechamarcha, fecharevision, fecharevisionanual, fecharevisiontrimestral, observaciones, idTarea, idactividad, sincronizado) VALUES (" & idNombreComercial & ", " & fechaMarcha & ", " & fechaRevision & ", " & fechaRevisionAnual & ", " & fechaRevisionTrimestral & ", '" & observaciones & "', " & lbIdTarea.Text & ", " & txtActividad.SelectedValue & ", '" & sincronizado & "')", bdEmpresaServer)
            ' After the insert, lbid takes the highest id of this save's own row, so later saves
            ' update this record instead of inserting another.
            lbid.Text = consultar("SELECT MAX(id) maxid FROM extintor_inspeccionsenalizacion WHERE idclientelocal=@p0 AND idTarea=@p1 AND idactividad=@p2 AND sincronizado=@p3", bdEmpresaServer, idNombreComercial, lbIdTarea.Text, txtActividad.SelectedValue, sincronizado).Rows(0).Item("maxid")
        Else
            execSql("UPDATE extintor_inspeccionsenalizacion SET idclientelocal=" & idNombreComercial & ", fechamarcha=" & fechaMarcha & ", fecharevision=" & fechaRevision & ", fecharevisionanual=" & fechaRevisionAnual & ", fecharevisiontrimestral=" & fechaRevisionTrimestral & ", observaciones='" & observaciones & "', idTarea=" & lbIdTarea.Text & ", idactividad=" & txtActividad.SelectedValue & ", sincronizado='" & formatoFechaHoraDb(DateTime.Now) & "' WHERE id=" & lbid.Text & "", bdEmpresaServer)
        End If

        ' Runs last so lbid already holds the id in both branches.
        gravarLineas()
    End Sub
    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        cargarCliente()
    End Sub
    ''' <summary>
    ''' Looks the client up by CIF. On a match it stores the client id, binds the premises combo
    ''' (value id, display nombrecomercial), refreshes the address and enables the grid. With no
    ''' match it offers to create the client, and after that dialog it calls itself again, so it
    ''' keeps asking until the CIF is found or the user answers No.
    ''' </summary>
    Sub cargarCliente()
        If txtCif.Text <> "" Then
            Dim dtClientes As DataTable = consultar("SELECT * FROM ing_clientes WHERE cif='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(txtCif.Text) & "'", bdEmpresaServer)
            If dtClientes.Rows.Count <> 0 Then
                lbidcliente.Text = dtClientes.Rows(0)("id")
                Dim dtClientesLocales As DataTable = consultar("SELECT * FROM ing_clientes_locales WHERE idcliente=" & dtClientes.Rows(0)("id") & "", bdEmpresaServer)
                txtNombreComercial.DataSource = dtClientesLocales
                txtNombreComercial.ValueMember = ("id")
                txtNombreComercial.DisplayMember = ("nombrecomercial")

                cargarDireccionLocal()
                dgvActa.Enabled = True
            Else
                If MsgBox("Cliente no encontrado, ¿Desea crearlo?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                    With frmEditarCliente
                        .cargarVias()
                        .cargarPaises()
                        ' The new-client form is pre-filled with the CIF typed here, so the
                        ' recursive lookup can find the client it creates.
                        .txtCif.Text = txtCif.Text
                        .ShowDialog()
                    End With
                    cargarCliente()
                End If
            End If
        End If
    End Sub
    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        buscarListaClientes()
    End Sub
    ''' <summary>
    ''' Shows the client list modally, then re-runs the lookup on whatever txtCif holds after the
    ''' dialog closes.
    ''' </summary>
    Sub buscarListaClientes()
        With frmListadoClientes
            .lbDestino.Text = "editarparteInspeccionSeñalizaion"
            .ShowDialog()
        End With
        cargarCliente()
    End Sub

    Private Sub txtNombreComercial_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles txtNombreComercial.SelectionChangeCommitted
        cargarDireccionLocal()
    End Sub
    ''' <summary>
    ''' Builds a one-line address from the selected premises, skipping empty parts. Tracing via
    ''' "C/", direccion "Mayor", numero "5", piso "2", puerta "B", codigopostal "28001", poblacion
    ''' and provincia "Madrid", pais "ESPAÑA" gives "C/ Mayor, 5 - 2B - 28001 Madrid (Madrid)".
    ''' </summary>
    Private Sub cargarDireccionLocal()
        ' SelectedValue is Nothing when the combo has no source or no item, so the label is
        ' cleared rather than queried.
        If txtNombreComercial.SelectedValue Is Nothing Then
            lbDireccionInstalacion.Text = ""
            Exit Sub
        End If
        Dim dtClienterLocal As DataRow = consultar("SELECT * FROM ing_clientes_locales WHERE id=" & txtNombreComercial.SelectedValue & "", bdEmpresaServer).Rows(0)

        Dim con As String = ""
        If dtClienterLocal("via") <> "" Then
            con = dtClienterLocal("via")
        End If
        If dtClienterLocal("direccion") <> "" Then
            con = con & " " & dtClienterLocal("direccion")
        End If
        If dtClienterLocal("numero") <> "" Then
            con = con & ", " & dtClienterLocal("numero")
        End If
        If dtClienterLocal("escalera") <> "" Then
            con = con & " Esc:" & dtClienterLocal("escalera")
        End If
        If dtClienterLocal("piso") <> "" Then
            con = con & " - " & dtClienterLocal("piso")
        End If
        If dtClienterLocal("puerta") <> "" Then
            ' Puerta is appended with no separator, straight after piso.
            con = con & dtClienterLocal("puerta")
        End If
        If dtClienterLocal("codigopostal") <> "" Then
            con = con & " - " & dtClienterLocal("codigopostal")
        End If
        If dtClienterLocal("poblacion") <> "" Then
            con = con & " " & dtClienterLocal("poblacion")
        End If
        If dtClienterLocal("provincia") <> "" Then
            con = con & " (" & dtClienterLocal("provincia") & ")"
        End If
        ' The country is shown only for premises outside ESPAÑA.
        If dtClienterLocal("pais") <> "" And dtClienterLocal("pais") <> "ESPAÑA" Then
            con = con & " " & dtClienterLocal("pais")
        End If
        lbDireccionInstalacion.Text = con

    End Sub

    ''' <summary>
    ''' Normalises the typed text through formatoCortoFecha, passing the current year. An empty box
    ''' is left alone, so saving still writes NULL.
    ''' </summary>
    Private Sub txtFechaPuestaMarcha_LostFocus(sender As Object, e As EventArgs) Handles txtFechaPuestaMarcha.LostFocus
        If txtFechaPuestaMarcha.Text <> "" Then
            txtFechaPuestaMarcha.Text = formatoCortoFecha(txtFechaPuestaMarcha.Text, Date.Now.Year)
        End If

    End Sub

    ''' <summary>
    ''' Same normalisation as the puesta en marcha date.
    ''' </summary>
    Private Sub txtFechaRevision_LostFocus(sender As Object, e As EventArgs) Handles txtFechaRevision.LostFocus
        If txtFechaRevision.Text <> "" Then
            txtFechaRevision.Text = formatoCortoFecha(txtFechaRevision.Text, Date.Now.Year)
        End If

    End Sub

    ''' <summary>
    ''' Same normalisation as the puesta en marcha date.
    ''' </summary>
    Private Sub txtFechaRevisonAnual_LostFocus(sender As Object, e As EventArgs) Handles txtFechaRevisonAnual.LostFocus
        If txtFechaRevisonAnual.Text <> "" Then
            txtFechaRevisonAnual.Text = formatoCortoFecha(txtFechaRevisonAnual.Text, Date.Now.Year)
        End If

    End Sub

    ''' <summary>
    ''' Same normalisation as the puesta en marcha date.
    ''' </summary>
    Private Sub txtFechaRevisonTrimestral_LostFocus(sender As Object, e As EventArgs) Handles txtFechaRevisonTrimestral.LostFocus
        If txtFechaRevisonTrimestral.Text <> "" Then
            txtFechaRevisonTrimestral.Text = formatoCortoFecha(txtFechaRevisonTrimestral.Text, Date.Now.Year)
        End If
    End Sub

    ''' <summary>
    ''' Keeps columns 3 to 5 mutually exclusive in the clicked row, like radio buttons. For example,
    ''' clicking "no" sets column 5 True and columns 3 and 4 False. Clicks on other columns change
    ''' nothing, and the row and column come from CurrentCell, not from e.
    ''' </summary>
    Private Sub dgvActa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvActa.CellContentClick
        Dim fila As Integer = dgvActa.CurrentCell.RowIndex
        Select Case dgvActa.CurrentCell.ColumnIndex
            Case 3 'si
                dgvActa.Rows(fila).Cells(3).Value = True
                dgvActa.Rows(fila).Cells(4).Value = False
                dgvActa.Rows(fila).Cells(5).Value = False
            Case 4 'no aplica
                dgvActa.Rows(fila).Cells(3).Value = False
                dgvActa.Rows(fila).Cells(4).Value = True
                dgvActa.Rows(fila).Cells(5).Value = False
            Case 5 'no
                dgvActa.Rows(fila).Cells(3).Value = False
                dgvActa.Rows(fila).Cells(4).Value = False
                dgvActa.Rows(fila).Cells(5).Value = True
        End Select
    End Sub

    Private Sub frmEditarInspeccionSeñalizacion_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Saves first, so the printed report reads the current data, and so lbid holds an id that CInt
    ''' can convert.
    ''' </summary>
    Private Sub btmImprimir_Click(sender As Object, e As EventArgs) Handles btmImprimir.Click
        gravar()
        modInspeccionSeñalizacion.imprimirInforme(CInt(lbid.Text))
    End Sub

    ''' <summary>
    ''' The record is saved even if the user then cancels the dialog. The ".pdf" extension is always
    ''' appended to the chosen name, and the empty Filter puts no restriction on file types.
    ''' </summary>
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        gravar()

        Dim rutaPdf As String = ""
        With sfdPdf
            .Filter = ""
            .Title = "Impresion de factura en PDF"
            .FileName = "Inspeccion Señalizacion de " & txtNombreComercial.Text
            If .ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
            If .FileName <> "" Then
                rutaPdf = sfdPdf.FileName
            End If
            modInspeccionSeñalizacion.imprimirInformePdf(lbid.Text, rutaPdf & ".pdf")
        End With
    End Sub
    ''' <summary>
    ''' Binds the activity combo and then selects the given id; gravar later stores
    ''' txtActividad.SelectedValue as idactividad.
    ''' </summary>
    Friend Sub cargarActividades(actividad As Integer)
        Dim dtActividades As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = dtActividades
        txtActividad.ValueMember = ("id")
        txtActividad.DisplayMember = ("actividad")
        txtActividad.SelectedValue = actividad
    End Sub

    ''' <summary>
    ''' Locking disables the three groups and the grid, and the FormClosing handler skips saving
    ''' while it is checked. Unlocking re-enables them and hides the checkbox, so a form cannot be
    ''' locked again once it has been unlocked.
    ''' </summary>
    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        Select Case chBloqueo.Checked
            Case True
                gb1.Enabled = False
                dgvActa.Enabled = False
                gb2.Enabled = False
                gb3.Enabled = False
            Case False
                gb1.Enabled = True
                dgvActa.Enabled = True
                gb2.Enabled = True
                gb3.Enabled = True
                chBloqueo.Visible = False
        End Select
    End Sub

End Class
