''' <summary>
''' A Windows form that edits one fire extinguisher inspection: its header dates, observations, the
''' client's local and a checklist grid where each item is answered yes, not applicable or no. The
''' caller fills the form with cargarConfiguracion for a new inspection or with cargarDatos for an
''' existing one whose id is already in lbid. Whether lbid is empty decides if gravar inserts or
''' updates. The client lookup runs from txtCif through cargarCliente to the locals combo, and then
''' through cargarDireccionLocal to the address label. Saving happens on close when the form is
''' unlocked, and before printing or PDF export, and each save rewrites the checklist lines after
''' the header row.
''' </summary>
Public Class frmEditarInspeccionExtintores
    ''' <summary>
    ''' Fills the grid for a new inspection from the items of the template whose documento is
    ''' 'informe_extintores', checking column 3 (yes) on every row so the default answer is yes.
    ''' Rows are addressed by loop index i, so the grid is expected to start empty.
    ''' </summary>
    Friend Sub cargarConfiguracion()
        'recuperamos la configuración almacenada
        Dim leerExtintores As DataTable = consultar("SELECT extintor_conf_informeinspeccionpartidas.* " & _
                                                    "FROM extintor_conf_informeinspeccion JOIN extintor_conf_informeinspeccionpartidas ON extintor_conf_informeinspeccion.id= extintor_conf_informeinspeccionpartidas.idinforme " & _
                                                    "WHERE extintor_conf_informeinspeccion.documento='informe_extintores'", bdEmpresaServer)
        For i As Integer = 0 To leerExtintores.Rows.Count - 1
            ' Adding a row with a single value puts the item id in column 0, which gravarLineas
            ' later reads back as the item id.
            dgvActa.Rows.Add(leerExtintores.Rows(i).Item("id"))
            dgvActa.Rows(i).Cells(1).Value = leerExtintores.Rows(i).Item("periodicidad")
            dgvActa.Rows(i).Cells(2).Value = leerExtintores.Rows(i).Item("concepto")
            dgvActa.Rows(i).Cells(3).Value = True

        Next

    End Sub
    ''' <summary>
    ''' Loads an existing inspection using the id in lbid, which must already be set; Rows(0) throws
    ''' if no row matches. Date boxes are filled only when their column is not NULL, so otherwise
    ''' they keep their current text.
    ''' </summary>
    Friend Sub cargarDatos()
        Dim leer As DataRow = consultar("SELECT extintor_inspeccionextintores.*, ing_clientes.cif, ing_clientes_locales.nombrecomercial " &
                "FROM extintor_inspeccionextintores JOIN ing_clientes_locales ON extintor_inspeccionextintores.idclientelocal=ing_clientes_locales.id JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id " &
                "WHERE extintor_inspeccionextintores.id=" & lbid.Text & "", bdEmpresaServer).Rows(0)
        ' The task id is kept in a label so gravar can write it back unchanged on every save.
        lbIdTarea.Text = leer.Item("idTarea")
        If Not IsDBNull(leer.Item("fechamarcha")) Then : txtFechaPuestaMarcha.Text = leer.Item("fechamarcha") : End If
        If Not IsDBNull(leer.Item("fecharevision")) Then : txtFechaRevision.Text = leer.Item("fecharevision") : End If
        If Not IsDBNull(leer.Item("fecharevisionanual")) Then : txtFechaRevisonAnual.Text = leer.Item("fecharevisionanual") : End If
        If Not IsDBNull(leer.Item("fecharevisiontrimestral")) Then : txtFechaRevisonTrimestral.Text = leer.Item("fecharevisiontrimestral") : End If
        txtCif.Text = leer.Item("cif")
        ' Binding the locals combo requires resolving the client from the CIF first; if the CIF
        ' matches no client, cargarCliente offers to create one.
        cargarCliente()
        ' DataSource stays Nothing when no client was found, so selecting the stored local and
        ' showing its address are skipped.
        If txtNombreComercial.DataSource IsNot Nothing Then
            txtNombreComercial.SelectedValue = leer.Item("idclientelocal")
            cargarDireccionLocal()
        End If
        txtObservaciones.Text = leer.Item("observaciones")
        cargarPartidas()

    End Sub

    ''' <summary>
    ''' Joins the template items with this inspection's saved answers and appends one grid row per
    ''' item. A flag that is true checks its box; a false flag leaves the cell unset, which
    ''' gravarLineas reads back as False.
    ''' </summary>
    Private Sub cargarPartidas()
        Dim leer As DataTable = consultar("SELECT * FROM extintor_conf_informeinspeccionpartidas JOIN extintor_inspeccionextintorespartidas ON extintor_conf_informeinspeccionpartidas.id=extintor_inspeccionextintorespartidas.idinformeinspeccionpartidas " &
                                          "WHERE extintor_inspeccionextintorespartidas.idinspeccionextintores=" & lbid.Text & "", bdEmpresaServer)
        For n As Integer = 0 To leer.Rows.Count - 1
            dgvActa.Rows.Add(leer.Rows(n).Item("id"))
            dgvActa.Rows(n).Cells(1).Value = leer.Rows(n).Item("periodicidad")
            dgvActa.Rows(n).Cells(2).Value = leer.Rows(n).Item("concepto")
            If leer.Rows(n).Item("si") = True Then
                dgvActa.Rows(n).Cells(3).Value = True
            End If
            If leer.Rows(n).Item("na") = True Then
                dgvActa.Rows(n).Cells(4).Value = True
            End If
            If leer.Rows(n).Item("no") = True Then
                dgvActa.Rows(n).Cells(5).Value = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Saves only when the form is not locked and a client was resolved (lbidcliente not empty), so
    ''' a form closed without a client writes nothing. The form is disposed in either case.
    ''' </summary>
    Private Sub frmEditarInspeccionExtintores_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If chBloqueo.Checked = False AndAlso lbidcliente.Text <> "" Then
            gravar()
        End If
        dispose()
    End Sub

    ''' <summary>
    ''' Replaces all checklist lines of this inspection by deleting its rows and inserting one row
    ''' per grid row. It needs lbid to be set, which gravar guarantees by calling this only after
    ''' the header insert or update. The progress form's maximum is the row count, and it advances
    ''' after each insert.
    ''' </summary>
    Private Sub gravarLineas()
        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = dgvActa.Rows.Count

        'borramos partidas y las insertamos de nuevo
        execSql("DELETE FROM extintor_inspeccionextintorespartidas  WHERE idinspeccionextintores=" & lbid.Text & "", bdEmpresaServer)
        For i As Integer = 0 To dgvActa.Rows.Count - 1
            Dim idpartida As Integer = dgvActa.Rows(i).Cells(0).Value
            ' An unchecked or never-set cell converts to False, so every row is saved with three
            ' definite flags.
            Dim B_Si As Boolean = dgvActa.Rows(i).Cells(3).Value
            Dim B_Na As Boolean = dgvActa.Rows(i).Cells(4).Value
            Dim B_No As Boolean = dgvActa.Rows(i).Cells(5).Value
            'Grabamos la partida
            execSql("INSERT INTO extintor_inspeccionextintorespartidas (idinspeccionextintores, idinformeinspeccionpartidas, si, na, no) VALUES (" & lbid.Text & ", " & idpartida & ", " & B_Si & ", " & B_Na & ", " & B_No & ")", bdEmpresaServer)
            frmProgreso.progreso(i)
        Next
        frmProgreso.Close()

    End Sub

    ''' <summary>
    ''' Builds the SQL literals for the header. Each empty date box becomes NULL, and any other date
    ''' is quoted after formatoFechaDb. Single quotes in the observations are doubled, so O'Brien is
    ''' written as O''Brien.
    ''' </summary>
    Private Sub gravar()
        Dim IdLocal As Integer = txtNombreComercial.SelectedValue
        Dim fechamarcha As String = "NULL"
        If txtFechaPuestaMarcha.Text <> "" Then : fechamarcha = "'" & formatoFechaDb(txtFechaPuestaMarcha.Text) & "'" : End If
        Dim fechaRevision As String = "NULL"
        If txtFechaRevision.Text <> "" Then : fechaRevision = "'" & formatoFechaDb(txtFechaRevision.Text) & "'" : End If
        Dim fechaRevisionAnual As String = "NULL"
        If txtFechaRevisonAnual.Text <> "" Then : fechaRevisionAnual = "'" & formatoFechaDb(txtFechaRevisonAnual.Text) & "'" : End If
        Dim fechaRevisionTrimestral As String = "NULL"
        If txtFechaRevisonTrimestral.Text <> "" Then : fechaRevisionTrimestral = "'" & formatoFechaDb(txtFechaRevisonTrimestral.Text) & "'" : End If
        Dim Observaciones As String = txtObservaciones.Text.Replace("'", "''")

        ' An empty lbid means the inspection has never been saved, so a new row is inserted and
        ' its id is then recovered.
        If lbid.Text = "" Then
            'Creamos un nuevo parte de instalacion
            Dim sincronizado As String = formatoFechaHoraDb(DateTime.Now)
            execSql("INSERT INTO extintor_inspeccionextintores (idclientelocal, fechamarcha, fecharevision, fecharevisionanual, fecharevisiontrimestral, observaciones, idTarea, idactividad, sincronizado) " & _
                "VALUES (" & IdLocal & ", " & fechamarcha & ", " & fechaRevision & ", " & fechaRevisionAnual & ", " & fechaRevisionTrimestral & ", '" & Observaciones & "', " & lbIdTarea.Text & ", " & txtActividad.SelectedValue & ", '" & sincronizado & "')", bdEmpresaServer)
            ' MAX(id), filtered by the same local, task, activity and timestamp, picks the new
            ' row. Storing it in lbid makes later saves update instead of insert, and gives
            ' gravarLineas its key.
            lbid.Text = consultar("SELECT MAX(id) maxid FROM extintor_inspeccionextintores WHERE idclientelocal=@p0 AND idTarea=@p1 AND idactividad=@p2 AND sincronizado=@p3", bdEmpresaServer, IdLocal, lbIdTarea.Text, txtActividad.SelectedValue, sincronizado).Rows(0).Item("maxid")

        Else
            ' Rewrites every header column and sets sincronizado to the current time on each save.
            execSql("UPDATE extintor_inspeccionextintores " & _
                          "SET idclientelocal=" & IdLocal & ", fechamarcha=" & fechamarcha & ", fecharevision=" & fechaRevision & ", fecharevisionanual=" & fechaRevisionAnual & ", fecharevisiontrimestral=" & fechaRevisionTrimestral & ", observaciones='" & Observaciones & "', idTarea=" & lbIdTarea.Text & ", idactividad=" & txtActividad.SelectedValue & ", sincronizado='" & formatoFechaHoraDb(DateTime.Now) & "' WHERE id=" & lbid.Text & "", bdEmpresaServer)
        End If

        'guardamos las lineas
        gravarLineas()
    End Sub

    ''' <summary>
    ''' Looks up the client again each time the CIF box loses focus.
    ''' </summary>
    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        cargarCliente()
    End Sub

    ''' <summary>
    ''' Finds the client by exact CIF. On a match it stores the client id, binds the combo to the
    ''' client's locals (value id, text nombrecomercial), refreshes the address and enables the
    ''' grid. With no match it offers to open the client editor with the CIF prefilled. An empty CIF
    ''' does nothing.
    ''' </summary>
    Sub cargarCliente()
        If txtCif.Text <> "" Then
            'recuperamos el cliente
            Dim Leer As DataTable = consultar("SELECT * FROM ing_clientes WHERE cif='" & txtCif.Text.Replace("'", "''") & "'", bdEmpresaServer)
            If Leer.Rows.Count <> 0 Then
                lbidcliente.Text = Leer.Rows(0).Item("id")
                Dim leerLocales As DataTable = consultar("SELECT * FROM ing_clientes_locales WHERE idcliente=" & Leer.Rows(0).Item("id") & "", bdEmpresaServer)
                'Nombre Comercial
                txtNombreComercial.DataSource = leerLocales
                txtNombreComercial.ValueMember = "id"
                txtNombreComercial.DisplayMember = "nombrecomercial"
                cargarDireccionLocal()
                dgvActa.Enabled = True
            Else
                If MsgBox("Cliente no encontrado, ¿Desea crearlo?", vbYesNo + vbInformation, "Aviso") = vbYes Then
                    With frmEditarCliente
                        .cargarVias()
                        .cargarPaises()
                        .txtCif.Text = txtCif.Text
                        .ShowDialog()
                    End With
                    ' Runs again after the editor closes so a newly saved client is picked up. If
                    ' the client is still missing, the prompt repeats until the user declines.
                    cargarCliente()
                End If
            End If

        End If

    End Sub

    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        buscarListaClientes()
    End Sub

    ''' <summary>
    ''' Opens the client list modally with a destination tag, then runs cargarCliente on whatever
    ''' txtCif holds once the list closes.
    ''' </summary>
    Sub buscarListaClientes()
        With frmListadoClientes
            .lbDestino.Text = "editarparteInspeccionExtintores"
            .ShowDialog()
        End With
        cargarCliente()
    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires only on user changes, not when SelectedValue is set in code,
    ''' so cargarDatos and cargarCliente call cargarDireccionLocal themselves.
    ''' </summary>
    Private Sub txtNombreComercial_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles txtNombreComercial.SelectionChangeCommitted
        cargarDireccionLocal()
    End Sub

    ''' <summary>
    ''' Builds a one-line address from the local's fields, adding only non-empty parts with their
    ''' separators. For example, via "C/", direccion "Mayor", numero "5", piso "2", puerta "A",
    ''' codigopostal "28001", poblacion and provincia "Madrid" produce "C/ Mayor, 5 - 2A - 28001
    ''' Madrid (Madrid)".
    ''' </summary>
    Private Sub cargarDireccionLocal()
        ' With no selected local, for example an empty or unbound combo, the label is cleared and
        ' no query is run.
        If txtNombreComercial.SelectedValue Is Nothing Then
            lbDireccionInstalacion.Text = ""
            Exit Sub
        End If
        'Recuperamos los datos de la calle del cliente local
        Dim leerLocales As DataRow = consultar("SELECT * FROM ing_clientes_locales WHERE id=" & txtNombreComercial.SelectedValue & "", bdEmpresaServer).Rows(0)
        Dim DireccionInstalacion As String = ""
        'calle
        If leerLocales.Item("via") <> "" Then : DireccionInstalacion = CStr(leerLocales.Item("via")) : End If
        If leerLocales.Item("direccion") <> "" Then : DireccionInstalacion = DireccionInstalacion & " " & leerLocales.Item("direccion") : End If
        If leerLocales.Item("numero") <> "" Then : DireccionInstalacion = DireccionInstalacion & ", " & leerLocales.Item("numero") : End If
        If leerLocales.Item("escalera") <> "" Then : DireccionInstalacion = DireccionInstalacion & " Esc:" & leerLocales.Item("escalera") : End If
        If leerLocales.Item("piso") <> "" Then : DireccionInstalacion = DireccionInstalacion & " - " & leerLocales.Item("piso") : End If
        If leerLocales.Item("puerta") <> "" Then : DireccionInstalacion = DireccionInstalacion & leerLocales.Item("puerta") : End If
        If leerLocales.Item("codigopostal") <> "" Then : DireccionInstalacion = DireccionInstalacion & " - " & leerLocales.Item("codigopostal") : End If
        If leerLocales.Item("poblacion") <> "" Then : DireccionInstalacion = DireccionInstalacion & " " & leerLocales.Item("poblacion") : End If
        If leerLocales.Item("provincia") <> "" Then : DireccionInstalacion = DireccionInstalacion & " (" & leerLocales.Item("provincia") & ")" : End If
        ' The country is added only when it is neither empty nor ESPAÑA.
        If leerLocales.Item("pais") <> "" And leerLocales.Item("pais") <> "ESPAÑA" Then : DireccionInstalacion = DireccionInstalacion & " " & leerLocales.Item("pais") : End If
        lbDireccionInstalacion.Text = DireccionInstalacion
    End Sub

    ''' <summary>
    ''' Non-empty text is rewritten through formatoCortoFecha with the current year as an argument.
    ''' An empty box stays empty, so gravar stores NULL.
    ''' </summary>
    Private Sub txtFechaPuestaMarcha_LostFocus(sender As Object, e As EventArgs) Handles txtFechaPuestaMarcha.LostFocus
        If txtFechaPuestaMarcha.Text <> "" Then
            txtFechaPuestaMarcha.Text = formatoCortoFecha(txtFechaPuestaMarcha.Text, Date.Now.Year)
        End If
    End Sub

    ''' <summary>
    ''' Same date normalization as the start-up date box.
    ''' </summary>
    Private Sub txtFechaRevision_LostFocus(sender As Object, e As EventArgs) Handles txtFechaRevision.LostFocus
        If txtFechaRevision.Text <> "" Then
            txtFechaRevision.Text = formatoCortoFecha(txtFechaRevision.Text, Date.Now.Year)
        End If
    End Sub

    ''' <summary>
    ''' Same date normalization as the start-up date box.
    ''' </summary>
    Private Sub txtFechaRevisonAnual_LostFocus(sender As Object, e As EventArgs) Handles txtFechaRevisonAnual.LostFocus
        If txtFechaRevisonAnual.Text <> "" Then
            txtFechaRevisonAnual.Text = formatoCortoFecha(txtFechaRevisonAnual.Text, Date.Now.Year)
        End If
    End Sub

    ''' <summary>
    ''' Same date normalization as the start-up date box.
    ''' </summary>
    Private Sub txtFechaRevisonTrimestral_LostFocus(sender As Object, e As EventArgs) Handles txtFechaRevisonTrimestral.LostFocus
        If txtFechaRevisonTrimestral.Text <> "" Then
            txtFechaRevisonTrimestral.Text = formatoCortoFecha(txtFechaRevisonTrimestral.Text, Date.Now.Year)
        End If
    End Sub

    ''' <summary>
    ''' Makes the three answer columns behave like radio buttons: clicking yes, n/a or no checks
    ''' that cell and clears the other two, so each row holds at most one true answer. It uses
    ''' CurrentCell rather than the event arguments, and clicks on other columns change nothing.
    ''' </summary>
    Private Sub dgvActa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvActa.CellContentClick
        Dim nfila As Integer = dgvActa.CurrentCell.RowIndex
        Select Case dgvActa.CurrentCell.ColumnIndex
            Case 3 'si
                dgvActa.Rows(nfila).Cells(3).Value = True
                dgvActa.Rows(nfila).Cells(4).Value = False
                dgvActa.Rows(nfila).Cells(5).Value = False
            Case 4 'na
                dgvActa.Rows(nfila).Cells(3).Value = False
                dgvActa.Rows(nfila).Cells(4).Value = True
                dgvActa.Rows(nfila).Cells(5).Value = False
            Case 5 'no
                dgvActa.Rows(nfila).Cells(3).Value = False
                dgvActa.Rows(nfila).Cells(4).Value = False
                dgvActa.Rows(nfila).Cells(5).Value = True
        End Select
    End Sub

    Private Sub btmImprimir_Click(sender As Object, e As EventArgs) Handles btmImprimir.Click
        ' Saves first so the report is built from the stored record, and so a new inspection has
        ' an id in lbid.
        gravar()
        modInspeccionExtintores.imprimirInforme(lbid.Text)
    End Sub

    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        gravar()

        'Le pedimos el nombre y lugar donde lo vamos a guardar
        Dim rutaGuardarPdf As String = ""
        With sfdPdf
            .Filter = ""
            .Title = "Impresion de factura en PDF"
            .FileName = "Inspeccion Extintores de " & txtNombreComercial.Text
            ' Cancelling leaves only the save that already happened.
            If .ShowDialog() <> DialogResult.OK Then Exit Sub
            If .FileName <> "" Then
                rutaGuardarPdf = sfdPdf.FileName
            End If
        End With
        ' ".pdf" is always added to the chosen name, so "Inspeccion Extintores de Bar" becomes
        ' "Inspeccion Extintores de Bar.pdf".
        modInspeccionExtintores.imprimirInformePdf(lbid.Text, rutaGuardarPdf & ".pdf")
    End Sub

    ''' <summary>
    ''' Binds the activities combo to the shared list and selects the given id. gravar writes its
    ''' SelectedValue as idactividad, so this must run before any save.
    ''' </summary>
    Friend Sub cargarActividades(ByVal actividad As Integer)
        Dim leer As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = leer
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        txtActividad.SelectedValue = actividad
    End Sub

    ''' <summary>
    ''' Checking the box disables the three group boxes and the grid. Unchecking re-enables them and
    ''' hides the box, so an unlocked form cannot be locked again from here. The inner Select Case
    ''' True with Case Cyes always matches.
    ''' </summary>
    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        ' Definimos una constante con el valor True
        Const Cyes As Boolean = True

        ' Evaluamos el estado de la casilla de bloqueo
        Select Case chBloqueo.Checked
            Case True
                ' Si la casilla esta marcada bloqueamos la edicion
                Select Case True
                    Case Cyes
                        gb1.Enabled = False
                        dgvActa.Enabled = False
                        gb2.Enabled = False
                        gb3.Enabled = False

                End Select

            Case Else
                gb1.Enabled = True
                dgvActa.Enabled = True
                gb2.Enabled = True
                gb3.Enabled = True
                chBloqueo.Visible = False

        End Select
    End Sub

    ''' <summary>
    ''' Does nothing; all filling is done by the caller through the Friend methods.
    ''' </summary>
    Private Sub frmEditarInspeccionExtintores_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
