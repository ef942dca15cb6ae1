''' <summary>
''' Edits one BIE inspection record. It loads the header fields and the checklist rows from the
''' server database, lets the user pick a client by CIF and then one of that client's premises,
''' keeps one answer ticked per checklist row, and writes everything back. The grid is filled either
''' from the template items by cargarConfiguracion or from the saved answers by cargarDatos, which
''' reads the id held in lbid. gravar writes the header and then gravarLineas rewrites every line,
''' in that order. Labels hold the shared state: lbid holds the record id, lbIdTarea the task and
''' lbidcliente the client, and lbidcliente decides whether closing saves.
''' </summary>
Public Class frmEditarInspeccionBies
    ''' <summary>
    ''' Fills the grid with the template items of the 'informe_bies' document, with column 3 ticked
    ''' on every row. Addressing row i assumes dgvActa was empty before the call, so that the i-th
    ''' added row is row i.
    ''' </summary>
    Friend Sub cargarConfiguracion()
        Dim dt As DataTable = consultar("SELECT extintor_conf_informeinspeccionpartidas.* FROM extintor_conf_informeinspeccion JOIN extintor_conf_informeinspeccionpartidas ON extintor_conf_informeinspeccion.id= extintor_conf_informeinspeccionpartidas.idinforme WHERE extintor_conf_informeinspeccion.documento='informe_bies'", bdEmpresaServer)
        For i = 0 To dt.Rows.Count - 1
            dgvActa.Rows.Add(dt.Rows(i)("id"))
            dgvActa.Rows(i).Cells(1).Value = dt.Rows(i)("periodicidad")
            dgvActa.Rows(i).Cells(2).Value = dt.Rows(i)("concepto")
            dgvActa.Rows(i).Cells(3).Value = True
        Next
    End Sub
    ''' <summary>
    ''' Loads the inspection whose id is already in lbid, and Rows(0) requires that record to exist.
    ''' Date columns that are NULL leave their text boxes untouched.
    ''' </summary>
    Friend Sub cargarDatos()
        Dim Dr As DataRow = consultar("SELECT extintor_inspeccionbies.*, ing_clientes.cif, ing_clientes_locales.nombrecomercial FROM extintor_inspeccionbies JOIN ing_clientes_locales ON extintor_inspeccionbies.idclientelocal=ing_clientes_locales.id JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id WHERE extintor_inspeccionbies.id=" & lbid.Text & "", bdEmpresaServer).Rows(0)
        lbIdTarea.Text = Dr("idTarea")
        If Not IsDBNull(Dr("fechamarcha")) Then
            txtFechaPuestaMarcha.Text = Dr("fechamarcha")
        End If
        If Not IsDBNull(Dr("fecharevision")) Then
            txtFechaRevision.Text = Dr("fecharevision")
        End If
        If Not IsDBNull(Dr("fecharevisionanual")) Then
            txtFechaRevisonAnual.Text = Dr("fecharevisionanual")
        End If
        If Not IsDBNull(Dr("fecharevisiontrimestral")) Then
            txtFechaRevisonTrimestral.Text = Dr("fecharevisiontrimestral")
        End If
        txtCif.Text = Dr("cif")
        ' This call must come before SelectedValue is set, because it is what binds this client's
        ' premises to txtNombreComercial.
        cargarCliente()
        ' When the CIF matched no client, the combo has no source, so the stored premise and its
        ' address are not shown.
        If txtNombreComercial.DataSource IsNot Nothing Then
            txtNombreComercial.SelectedValue = Dr("idclientelocal")
            cargarDireccionLocal()
        End If
        txtObservaciones.Text = Dr("observaciones")
        cargarPartidas()
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the saved answers joined to their template items. An answer cell is
    ''' set only when its flag is true. The other cells stay empty, and gravarLineas reads them back
    ''' as False.
    ''' </summary>
    Private Sub cargarPartidas()
        Dim dt As DataTable = consultar("SELECT * FROM extintor_conf_informeinspeccionpartidas JOIN extintor_inspeccionbiespartidas ON extintor_conf_informeinspeccionpartidas.id=extintor_inspeccionbiespartidas.idinformeinspeccionpartidas WHERE extintor_inspeccionbiespartidas.idinspeccionbies=" & lbid.Text & "", bdEmpresaServer)
        For i = 0 To dt.Rows.Count - 1
            dgvActa.Rows.Add(dt.Rows(i)("id"))
            dgvActa.Rows(i).Cells(1).Value = dt.Rows(i)("periodicidad")
            dgvActa.Rows(i).Cells(2).Value = dt.Rows(i)("concepto")
            If dt.Rows(i)("si") = True Then
                dgvActa.Rows(i).Cells(3).Value = True
            End If
            If dt.Rows(i)("na") = True Then
                dgvActa.Rows(i).Cells(4).Value = True
            End If
            If dt.Rows(i)("no") = True Then
                dgvActa.Rows(i).Cells(5).Value = True
            End If
        Next
    End Sub

    Private Sub dgvActa_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvActa.CellClick

    End Sub

    ''' <summary>
    ''' Saving on close is skipped while the form is locked or when no client was found (empty
    ''' lbidcliente). The form is then disposed.
    ''' </summary>
    Private Sub frmEditarInspeccionExtintores_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not chBloqueo.Checked Then
            If lbidcliente.Text <> "" Then
                gravar()
            End If
        End If
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Replaces all the answer lines of this inspection. It deletes them and then inserts one row
    ''' per grid row, so repeated saves do not duplicate lines. The Boolean values are concatenated
    ''' into the SQL text as their string form.
    ''' </summary>
    Private Sub gravarLineas()
        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = dgvActa.Rows.Count
        execSql("DELETE FROM extintor_inspeccionbiespartidas  WHERE idinspeccionbies=" & lbid.Text & "", bdEmpresaServer)
        For i = 0 To dgvActa.Rows.Count - 1
            ' Cells(0) holds the template item id that Rows.Add placed there when the grid was
            ' filled.
            Dim idlinea As Integer = dgvActa.Rows(i).Cells(0).Value
            Dim si As Boolean = dgvActa.Rows(i).Cells(3).Value
            Dim na As Boolean = dgvActa.Rows(i).Cells(4).Value
            Dim no As Boolean = dgvActa.Rows(i).Cells(5).Value
            execSql("INSERT INTO extintor_inspeccionbiespartidas (idinspeccionbies, idinformeinspeccionpartidas, si, na, no) VALUES (" & lbid.Text & ", " & idlinea & ", " & si & ", " & na & ", " & no & ")", bdEmpresaServer)
            frmProgreso.progreso(i)
        Next
        frmProgreso.Close()
    End Sub

    ''' <summary>
    ''' Writes the inspection header. Each date box turns into either the literal NULL when empty or
    ''' a quoted, formatDb-formatted date with quotes doubled, so an empty txtFechaRevision stores
    ''' NULL rather than ''.
    ''' </summary>
    Private Sub gravar()


        Dim idcliente As Integer = txtNombreComercial.SelectedValue
        Dim FechaMarcha As String = "NULL"
        If txtFechaPuestaMarcha.Text <> "" Then FechaMarcha = "'" & formatoFechaDb(txtFechaPuestaMarcha.Text).Replace("'", "''") & "'"
        Dim fechaRevision As String = "NULL"
        If txtFechaRevision.Text <> "" Then fechaRevision = "'" & formatoFechaDb(txtFechaRevision.Text).Replace("'", "''") & "'"
        Dim fechaRevisionAnual As String = "NULL"
        If txtFechaRevisonAnual.Text <> "" Then fechaRevisionAnual = "'" & formatoFechaDb(txtFechaRevisonAnual.Text).Replace("'", "''") & "'"
        Dim fechaRevisionTrimestral As String = "NULL"
        If txtFechaRevisonTrimestral.Text <> "" Then fechaRevisionTrimestral = "'" & formatoFechaDb(txtFechaRevisonTrimestral.Text).Replace("'", "''") & "'"
        Dim observaciones As String = txtObservaciones.Text.Replace("'", "''")
        ' An empty lbid means a new record. After the insert, the new id is found as MAX(id) among
        ' rows with the same premise, task, activity and the sincronizado stamp just written. It
        ' is stored in lbid so that gravarLineas and every later save, which then goes through
        ' UPDATE, use it.
        If lbid.Text = "" Then
            ' The timestamp is taken once so the insert and the lookup compare the identical
            ' value.
            Dim sincronizado As String = formatoFechaHoraDb(Date.Now)
            execSql("INSERT INTO extintor_inspeccionbies (idclientelocal, fechamarcha, fecharevision, fecharevisionanual, fecharevisiontrimestral, observaciones, idTarea, idactividad, sincronizado) VALUES (" & idcliente & ", " & FechaMarcha & ", " & fechaRevision & ", " & fechaRevisionAnual & ", " & fechaRevisionTrimestral & ", '" & observaciones & "', " & lbIdTarea.Text & ", " & txtActividad.SelectedValue & ", '" & sincronizado & "')", bdEmpresaServer)
            lbid.Text = consultar("SELECT MAX(id) maxid FROM extintor_inspeccionbies WHERE idclientelocal=" & idcliente & " AND idTarea=" & lbIdTarea.Text & " AND idactividad=" & txtActividad.SelectedValue & " AND sincronizado='" & sincronizado & "'", bdEmpresaServer).Rows(0)("maxid")
        Else
            execSql("UPDATE extintor_inspeccionbies SET idclientelocal=" & idcliente & ", fechamarcha=" & FechaMarcha & ", fecharevision=" & fechaRevision & ", fecharevisionanual=" & fechaRevisionAnual & ", fecharevisiontrimestral=" & fechaRevisionTrimestral & ", observaciones='" & observaciones & "', idTarea=" & lbIdTarea.Text & ", idactividad=" & txtActividad.SelectedValue & ", sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbid.Text & "", bdEmpresaServer)
        End If
        ' Lines are written after the header in both branches, because they need the id in lbid.
        gravarLineas()
    End Sub

    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        cargarCliente()
    End Sub

    ''' <summary>
    ''' On a match, stores the client id, binds that client's premises with the id as value, shows
    ''' the address and enables the grid. With no match, it offers to create the client through
    ''' frmEditarCliente with the CIF prefilled, then calls itself again to retry. Declining leaves
    ''' lbidcliente and the combo as they were.
    ''' </summary>
    Public Sub cargarCliente()
        If txtCif.Text <> "" Then
            Dim dt As DataTable = consultar("SELECT * FROM ing_clientes WHERE cif='" & txtCif.Text.Replace("'", "''") & "'", bdEmpresaServer)
            If dt.Rows.Count <> 0 Then
                lbidcliente.Text = dt.Rows(0)("id")
                Dim dt2 As DataTable = consultar("SELECT * FROM ing_clientes_locales WHERE idcliente=" & dt.Rows(0)("id") & "", bdEmpresaServer)
                txtNombreComercial.DataSource = dt2
                txtNombreComercial.ValueMember = "id"
                txtNombreComercial.DisplayMember = "nombrecomercial"
                cargarDireccionLocal()
                dgvActa.Enabled = True
            Else
                If MsgBox("Cliente no encontrado, ¿Desea crearlo?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Aviso") = MsgBoxResult.Yes Then
                    With frmEditarCliente
                        .cargarVias()
                        .cargarPaises()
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
    ''' Opens the client list modally, with lbDestino naming this form as the target, and afterwards
    ''' reloads the client from whatever CIF txtCif holds once the dialog closes.
    ''' </summary>
    Public Sub buscarListaClientes()
        With frmListadoClientes
            .lbDestino.Text = "editarparteInspeccionBies"
            .ShowDialog()
        End With
        cargarCliente()
    End Sub

    Private Sub txtNombreComercial_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles txtNombreComercial.SelectionChangeCommitted
        cargarDireccionLocal()
    End Sub

    ''' <summary>
    ''' Builds a one-line address from the premise columns and skips empty parts. Example: via "C/",
    ''' direccion "Mayor", numero "5", piso "2", puerta "A", codigopostal "28001", poblacion
    ''' "Madrid", provincia "Madrid", pais "ESPAÑA" gives "C/ Mayor, 5 - 2A - 28001 Madrid
    ''' (Madrid)", with the country left out because it is ESPAÑA.
    ''' </summary>
    Private Sub cargarDireccionLocal()
        ' No selected premise, as when no client is loaded or the client has none, only clears the
        ' label.
        If txtNombreComercial.SelectedValue Is Nothing Then
            lbDireccionInstalacion.Text = ""
            Exit Sub
        End If
        Dim Dr As DataRow = consultar("SELECT * FROM ing_clientes_locales WHERE id=" & txtNombreComercial.SelectedValue & "", bdEmpresaServer).Rows(0)
        Dim Direccion = ""
        If Dr("via") <> "" Then
            Direccion = Dr("via")
        End If
        If Dr("direccion") <> "" Then
            Direccion = Direccion & " " & Dr("direccion")
        End If
        If Dr("numero") <> "" Then
            Direccion = Direccion & ", " & Dr("numero")
        End If
        If Dr("escalera") <> "" Then
            Direccion = Direccion & " Esc:" & Dr("escalera")
        End If
        If Dr("piso") <> "" Then
            Direccion = Direccion & " - " & Dr("piso")
        End If
        If Dr("puerta") <> "" Then
            Direccion = Direccion & Dr("puerta")
        End If
        If Dr("codigopostal") <> "" Then
            Direccion = Direccion & " - " & Dr("codigopostal")
        End If
        If Dr("poblacion") <> "" Then
            Direccion = Direccion & " " & Dr("poblacion")
        End If
        If Dr("provincia") <> "" Then
            Direccion = Direccion & " (" & Dr("provincia") & ")"
        End If
        If Dr("pais") <> "" And Dr("pais") <> "ESPAÑA" Then
            Direccion = Direccion & " " & Dr("pais")
        End If
        lbDireccionInstalacion.Text = Direccion
    End Sub

    ''' <summary>
    ''' Each date box, on losing focus, has its non-empty text rewritten by formatoCortoFecha, which
    ''' is passed the current year. The three handlers below do the same for their own boxes.
    ''' </summary>
    Private Sub txtFechaPuestaMarcha_LostFocus(sender As Object, e As EventArgs) Handles txtFechaPuestaMarcha.LostFocus
        If txtFechaPuestaMarcha.Text <> "" Then
            txtFechaPuestaMarcha.Text = formatoCortoFecha(txtFechaPuestaMarcha.Text, Date.Now.Year)
        End If
    End Sub

    Private Sub txtFechaRevision_LostFocus(sender As Object, e As EventArgs) Handles txtFechaRevision.LostFocus
        If txtFechaRevision.Text <> "" Then
            txtFechaRevision.Text = formatoCortoFecha(txtFechaRevision.Text, Date.Now.Year)
        End If
    End Sub

    Private Sub txtFechaRevisonAnual_LostFocus(sender As Object, e As EventArgs) Handles txtFechaRevisonAnual.LostFocus
        If txtFechaRevisonAnual.Text <> "" Then
            txtFechaRevisonAnual.Text = formatoCortoFecha(txtFechaRevisonAnual.Text, Date.Now.Year)
        End If
    End Sub

    Private Sub txtFechaRevisonTrimestral_LostFocus(sender As Object, e As EventArgs) Handles txtFechaRevisonTrimestral.LostFocus
        If txtFechaRevisonTrimestral.Text <> "" Then
            txtFechaRevisonTrimestral.Text = formatoCortoFecha(txtFechaRevisonTrimestral.Text, Date.Now.Year)
        End If
    End Sub

    ''' <summary>
    ''' Makes the three answer columns mutually exclusive. Clicking column 3, 4 or 5 ticks that cell
    ''' and clears the other two, so clicking column 4 on a row with 3 ticked leaves 3 False, 4 True
    ''' and 5 False. Clicking the ticked cell keeps it ticked. The row and column come from
    ''' CurrentCell, not from e.
    ''' </summary>
    Private Sub dgvActa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvActa.CellContentClick
        Dim Index As Integer = dgvActa.CurrentCell.RowIndex
        Select Case dgvActa.CurrentCell.ColumnIndex
            Case 3
                dgvActa.Rows(Index).Cells(3).Value = True
                dgvActa.Rows(Index).Cells(4).Value = False
                dgvActa.Rows(Index).Cells(5).Value = False
            Case 4
                dgvActa.Rows(Index).Cells(3).Value = False
                dgvActa.Rows(Index).Cells(4).Value = True
                dgvActa.Rows(Index).Cells(5).Value = False
            Case 5
                dgvActa.Rows(Index).Cells(3).Value = False
                dgvActa.Rows(Index).Cells(4).Value = False
                dgvActa.Rows(Index).Cells(5).Value = True
        End Select
    End Sub

    ''' <summary>
    ''' Saves first, so the report shows the current state and a new record has an id in lbid to
    ''' print.
    ''' </summary>
    Private Sub btmImprimir_Click(sender As Object, e As EventArgs) Handles btmImprimir.Click
        gravar()
        modInspeccionBies.imprimirInforme(lbid.Text)
    End Sub
    ''' <summary>
    ''' Saves before asking for a destination, so cancelling the dialog still leaves the record
    ''' saved. ".pdf" is appended to the chosen name, so choosing "Informe" writes "Informe.pdf".
    ''' </summary>
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        gravar()
        Dim Destino As String = ""
        With sfdPdf
            .Filter = ""
            .Title = "Impresion de factura en PDF"
            .FileName = "Inspeccion BIES de " & txtNombreComercial.Text
            If .ShowDialog() <> DialogResult.OK Then Exit Sub

            If .FileName <> "" Then
                Destino = sfdPdf.FileName
            End If
        End With


        modInspeccionBies.imprimirInformePdf(lbid.Text, Destino & ".pdf")
    End Sub

    ''' <summary>
    ''' Checking disables the groups and the grid, which also stops saving on close. Unchecking
    ''' enables them again and hides the checkbox, so after unlocking the form cannot be relocked
    ''' from here. Select Case on the Boolean matches True for Bloquear and False for Not Bloquear.
    ''' </summary>
    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        Dim Bloquear As Boolean = True
        Select Case chBloqueo.Checked
            Case Bloquear
                gb1.Enabled = False
                dgvActa.Enabled = False
                gb2.Enabled = False
                gb3.Enabled = False
            Case Not (Bloquear)
                gb1.Enabled = True
                dgvActa.Enabled = True
                gb2.Enabled = True
                gb3.Enabled = True
                chBloqueo.Visible = False
        End Select
    End Sub
    ''' <summary>
    ''' Binds the activity combo to the list from modFunciones_comunes.cargarActividades(False) and
    ''' selects the given id. gravar reads txtActividad.SelectedValue, so this has to run before any
    ''' save.
    ''' </summary>
    Friend Sub cargarActividades(actividad As Integer)
        Dim dt As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = dt
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        txtActividad.SelectedValue = actividad
    End Sub

    Private Sub frmEditarInspeccionBies_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
