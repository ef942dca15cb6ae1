' Event handlers of the company editing form that manage its bank accounts, representatives,
' activities, premises and tax obligation checkboxes. Each list view row keeps its data in
' sub-item columns. The modify routines copy those columns by fixed index into a default-instance
' dialog form and open it modally, and the add routines preset defaults before opening the same
' dialogs. Deleting blanks a row's sub-items but keeps the row and its first-column text, so later
' code tells deleted rows apart by their empty columns. The Load handler rebuilds the tab set from
' the active user's permission string and fills permisos, which is then handed to the activity
' dialog.
Imports System.IO

Partial Public Class frmEditarEmpresa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the account dialog with whatever state its default instance already holds; nothing is
    ''' preset here, unlike the modify path.
    ''' </summary>
    Private Sub btnAñadirCuenta_Click(sender As Object, e As EventArgs) Handles btnAñadirCuenta.Click
        frmEditarCuentaBancaria.ShowDialog()
    End Sub

    ''' <summary>
    ''' Needs a selected row, because SelectedIndices(0) throws when nothing is selected. The row
    ''' and its first-column text stay in the list; only columns 1 to 4 are blanked, and there is no
    ''' confirmation prompt, unlike the other delete buttons.
    ''' </summary>
    Private Sub btnEliminarCuenta_Click(sender As Object, e As EventArgs) Handles btnEliminarCuenta.Click
        With lvCuentas
            .Items(.SelectedIndices(0)).SubItems(1).Text = ""
            .Items(.SelectedIndices(0)).SubItems(2).Text = ""
            .Items(.SelectedIndices(0)).SubItems(3).Text = ""
            .Items(.SelectedIndices(0)).SubItems(4).Text = ""
        End With
    End Sub

    Private Sub btnModificarCuenta_Click(sender As Object, e As EventArgs) Handles btnModificarCuenta.Click
        modificarCuenta()
    End Sub
    ''' <summary>
    ''' Shared by the modify button and the double-click handler. With no selection it does nothing
    ''' instead of failing, unlike modificarRepresentante and modificarLocal.
    ''' </summary>
    Sub modificarCuenta()
        If lvCuentas.SelectedItems.Count <> 0 Then
            Dim index As Integer = lvCuentas.SelectedIndices(0)
            With frmEditarCuentaBancaria
                ' The row index is assigned to a label through an implicit Integer-to-String
                ' conversion, which keeps the edited row's position with the dialog.
                .lbFila.Text = index
                ' Column 1 is read as six groups of four characters, each group separated by one
                ' character, so the groups start at 1, 6, 11, 16, 21 and 26. For example, "AAAA
                ' BBBB CCCC DDDD EEEE FFFF" gives "AAAA" in txtCcc1 and "FFFF" in txtCcc6. If the
                ' text is shorter, Mid returns a shorter or empty group.
                .txtCcc1.Text = Mid(lvCuentas.Items(index).SubItems(1).Text, 1, 4)
                .txtCcc2.Text = Mid(lvCuentas.Items(index).SubItems(1).Text, 6, 4)
                .txtCcc3.Text = Mid(lvCuentas.Items(index).SubItems(1).Text, 11, 4)
                .txtCcc4.Text = Mid(lvCuentas.Items(index).SubItems(1).Text, 16, 4)
                .txtCcc5.Text = Mid(lvCuentas.Items(index).SubItems(1).Text, 21, 4)
                .txtCcc6.Text = Mid(lvCuentas.Items(index).SubItems(1).Text, 26, 4)
                .txtSufijo.Text = lvCuentas.Items(index).SubItems(2).Text
                .txtNombreBanco.Text = lvCuentas.Items(index).SubItems(3).Text
                ' When column 4 holds "True", the checkbox is checked and hidden, so it cannot be
                ' unticked from the dialog. Any other value leaves it visible. Both branches
                ' convert the text to Boolean implicitly, so the column must hold convertible text
                ' such as "True" or "False".
                If lvCuentas.Items(index).SubItems(4).Text = "True" Then
                    .cbPreferente.Visible = False
                    .cbPreferente.Checked = lvCuentas.Items(index).SubItems(4).Text
                Else
                    .cbPreferente.Visible = True
                    .cbPreferente.Checked = lvCuentas.Items(index).SubItems(4).Text
                End If
                .txtUid.Text = lvCuentas.Items(index).SubItems(5).Text
                ' Modal, so the code after this call runs only after the dialog closes.
                .ShowDialog()
            End With
        End If
    End Sub
    Private Sub lvCuentas_DoubleClick(sender As Object, e As EventArgs) Handles lvCuentas.DoubleClick
        modificarCuenta()
    End Sub

    Private Sub txtFechaRegistro_LostFocus(sender As Object, e As EventArgs) Handles txtFechaRegistro.LostFocus
        If txtFechaRegistro.Text <> "" Then
            ' The typed text and the current year both go to the shared date helper, and its
            ' result replaces what the user typed. An empty box is left alone so the helper never
            ' receives blank text.
            txtFechaRegistro.Text = modFunciones_comunes.formatoCortoFecha(txtFechaRegistro.Text, DateTime.Now.Year)
        End If
    End Sub

    Private Sub btnAñadirRepresentante_Click(sender As Object, e As EventArgs) Handles btnAñadirRepresentante.Click
        ' Adding a representative requires the company's CIF box to be filled; when it is empty
        ' the click does nothing and shows no message.
        If txtCif.Text <> "" Then
            With frmEmpresa_editarRepresentante
                ' The company id and the "nueva" action are written into the dialog's labels
                ' before it opens, together with defaults for document type, sex and country.
                .lbIdEmpresa.Text = lbid.Text
                .lbAccion.Text = "nueva"
                .txtTipoDocumento.Text = "NIF"
                .txtSexo.Text = "Masculino"
                ' The way and country lists are loaded before the default country text is written.
                .cargarVias()
                .cargarPaises()
                .txtpais.Text = "ESPAÑA"
                .ShowDialog()
            End With
        End If
    End Sub

    Private Sub btnModificarRepresentante_Click(sender As Object, e As EventArgs) Handles btnModificarRepresentante.Click
        modificarRepresentante()

    End Sub

    ''' <summary>
    ''' Needs a selected row, since SelectedIndices(0) throws when nothing is selected. Columns 0 to
    ''' 23 of the row map one to one onto dialog fields, so their order must match the way rows are
    ''' filled.
    ''' </summary>
    Private Sub modificarRepresentante()
        Dim fila As Integer = lvRepresentantes.SelectedIndices(0)
        With frmEmpresa_editarRepresentante
            .lbAccion.Text = "modificar"
            .cargarVias()
            .cargarPaises()
            .lbid.Text = lvRepresentantes.Items(fila).Text
            .lbIdEmpresa.Text = lbid.Text
            .txtNombre.Text = lvRepresentantes.Items(fila).SubItems(1).Text
            .txtApellido1.Text = lvRepresentantes.Items(fila).SubItems(2).Text
            .txtApellido2.Text = lvRepresentantes.Items(fila).SubItems(3).Text
            .txtCif.Text = lvRepresentantes.Items(fila).SubItems(4).Text
            .txtVia.Text = lvRepresentantes.Items(fila).SubItems(5).Text
            .txtDireccion.Text = lvRepresentantes.Items(fila).SubItems(6).Text
            .txtNumero.Text = lvRepresentantes.Items(fila).SubItems(7).Text
            .txtEsc.Text = lvRepresentantes.Items(fila).SubItems(8).Text
            .txtPiso.Text = lvRepresentantes.Items(fila).SubItems(9).Text
            .txtPuerta.Text = lvRepresentantes.Items(fila).SubItems(10).Text
            .txtCp.Text = lvRepresentantes.Items(fila).SubItems(11).Text
            .txtMunicipio.Text = lvRepresentantes.Items(fila).SubItems(12).Text
            .txtProvincia.Text = lvRepresentantes.Items(fila).SubItems(13).Text
            .txtpais.Text = lvRepresentantes.Items(fila).SubItems(14).Text
            .txtTelefono.Text = lvRepresentantes.Items(fila).SubItems(15).Text
            .txtTelefono2.Text = lvRepresentantes.Items(fila).SubItems(16).Text
            .txtFax.Text = lvRepresentantes.Items(fila).SubItems(17).Text
            .txtEmail.Text = lvRepresentantes.Items(fila).SubItems(18).Text
            ' Column 19 holds roles joined by "/". For example, "Administrador/Socio" ticks
            ' chAdministrador and chSocio. Unknown tokens are ignored, and the loop only ever sets
            ' boxes to checked, never unchecks them.
            Dim args() As String = (lvRepresentantes.Items(fila).SubItems(19).Text).Split("/")
            For i As Integer = 0 To args.Count - 1
                Dim cargo As String = args(i)
                Select Case cargo
                    Case "Administrador"
                        .chAdministrador.Checked = True
                    Case "Socio"
                        .chSocio.Checked = True
                    Case "Representante"
                        .chRepresentante.Checked = True
                End Select
            Next
            .txtParticipacion.Text = lvRepresentantes.Items(fila).SubItems(20).Text
            .txtSexo.Text = lvRepresentantes.Items(fila).SubItems(21).Text
            .txtTipoDocumento.Text = lvRepresentantes.Items(fila).SubItems(22).Text
            .txtFechaNacimiento.Text = lvRepresentantes.Items(fila).SubItems(23).Text
            .ShowDialog()
        End With
    End Sub

    Private Sub btnEliminarRepresentante_Click(sender As Object, e As EventArgs) Handles btnEliminarRepresentante.Click
        If MsgBox("Seguro que quieres eliminar el representante seleccionado", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
            Dim index As Integer = lvRepresentantes.SelectedIndices(0)
            ' Called while the row still holds its values, before the columns below are blanked,
            ' so moving this call after the clearing would pass it an emptied row.
            modEmpresas.FirmaDe(lvRepresentantes.Items(index))
            ' Columns 1 to 21 are blanked, but the row and its first-column id stay in the list.
            With lvRepresentantes
                .Items(index).SubItems(1).Text = ""
                .Items(index).SubItems(2).Text = ""
                .Items(index).SubItems(3).Text = ""
                .Items(index).SubItems(4).Text = ""
                .Items(index).SubItems(5).Text = ""
                .Items(index).SubItems(6).Text = ""
                .Items(index).SubItems(7).Text = ""
                .Items(index).SubItems(8).Text = ""
                .Items(index).SubItems(9).Text = ""
                .Items(index).SubItems(10).Text = ""
                .Items(index).SubItems(11).Text = ""
                .Items(index).SubItems(12).Text = ""
                .Items(index).SubItems(13).Text = ""
                .Items(index).SubItems(14).Text = ""
                .Items(index).SubItems(15).Text = ""
                .Items(index).SubItems(16).Text = ""
                .Items(index).SubItems(17).Text = ""
                .Items(index).SubItems(18).Text = ""
                .Items(index).SubItems(19).Text = ""
                .Items(index).SubItems(20).Text = ""
                .Items(index).SubItems(21).Text = ""
            End With

        End If

    End Sub

    Private Sub lvRepresentantes_DoubleClick(sender As Object, e As EventArgs) Handles lvRepresentantes.DoubleClick
        modificarRepresentante()
    End Sub

    Private Sub btnAñadirActividad_Click(sender As Object, e As EventArgs) Handles btnAñadirActividad.Click
        añadirActividad()
    End Sub
    ''' <summary>
    ''' Opens the activity dialog in "nueva" mode with GENERAL VAT type and regime and today's date
    ''' as the start date, formatted dd/MM/yyyy.
    ''' </summary>
    Private Sub añadirActividad()
        With frmEditarActividadEmpresa
            .lbAccion.Text = "nueva"
            .txtTipoIva.Text = "GENERAL"
            .txtRegimen.Text = "GENERAL"
            .txtFechaAlta.Text = Format(DateTime.Now, "dd/MM/yyyy")
            ' When the list has no rows, the new activity is preset as the main one. Rows blanked
            ' by deletion still count here, so an emptied list does not trigger this.
            If lvActividades.Items.Count = 0 Then
                .chActividadPrincipal.Checked = True
            End If
            ' Passes this form's permission array so the dialog can apply the same access rights.
            .permisos = permisos
            .ShowDialog()
        End With
        ' Runs after the modal dialog closes, so the inactive flag reflects whatever the dialog
        ' changed in the activity list.
        activarEmpresa()
    End Sub
    ''' <summary>
    ''' Derives chInactiva from the activity rows. With no rows at all, the company is marked
    ''' inactive. Otherwise, a row with an empty column 8 (end date) and a non-empty column 2 (key)
    ''' counts as active, which clears the flag and stops the search. Deleted rows have an empty
    ''' key, so they never count as active. If no row qualifies, the user is asked, and answering No
    ''' leaves the flag unchanged.
    ''' </summary>
    Private Sub activarEmpresa()
        If lvActividades.Items.Count = 0 Then
            chInactiva.Checked = True
        Else
            For i As Integer = 0 To lvActividades.Items.Count - 1
                If lvActividades.Items(i).SubItems(8).Text = "" And lvActividades.Items(i).SubItems(2).Text <> "" Then
                    chInactiva.Checked = False
                    Return
                End If
            Next
            If MsgBox("No existe ninguna actividad de alta ¿desea establecer la empresa como inactiva?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                chInactiva.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Needs a selected row, since SelectedIndices(0) throws when nothing is selected; the
    ''' double-click handler has the same requirement.
    ''' </summary>
    Private Sub btnModificarActividad_Click(sender As Object, e As EventArgs) Handles btnModificarActividad.Click
        modificarActividad(lvActividades.SelectedIndices(0))
    End Sub

    Private Sub btnEliminarActividad_Click(sender As Object, e As EventArgs) Handles btnEliminarActividad.Click
        If MsgBox("Seguro que quieres eliminar la actividad seleccionada", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
            ' Columns 1 to 22 are blanked, while the row and its first-column id remain, which
            ' lets activarEmpresa skip the row because its key is now empty.
            With lvActividades
                .Items(.SelectedIndices(0)).SubItems(1).Text = "" 'NUM ACTIVIDAD
                .Items(.SelectedIndices(0)).SubItems(2).Text = "" 'CLAVE
                .Items(.SelectedIndices(0)).SubItems(3).Text = "" 'NOMBRE ACT
                .Items(.SelectedIndices(0)).SubItems(4).Text = "" 'SERIE FACTURA
                .Items(.SelectedIndices(0)).SubItems(5).Text = "" 'TIPO IVA
                .Items(.SelectedIndices(0)).SubItems(6).Text = "" 'ACTIVIDAD PRINCIPAL
                .Items(.SelectedIndices(0)).SubItems(7).Text = "" 'FECHA ALTA
                .Items(.SelectedIndices(0)).SubItems(8).Text = "" 'FECHA BAJA
                .Items(.SelectedIndices(0)).SubItems(9).Text = "" 'RUTA LOGO
                .Items(.SelectedIndices(0)).SubItems(10).Text = "" 'REGIMEN
                .Items(.SelectedIndices(0)).SubItems(11).Text = "" 'CUENTA VENTAS
                .Items(.SelectedIndices(0)).SubItems(12).Text = "" 'CUENTA COMPRAS
                .Items(.SelectedIndices(0)).SubItems(13).Text = "" 'CNAE
                .Items(.SelectedIndices(0)).SubItems(14).Text = "" 'SERIE ABONOS
                .Items(.SelectedIndices(0)).SubItems(15).Text = "" 'SERIE PRESUPUESTOS
                .Items(.SelectedIndices(0)).SubItems(16).Text = "" 'SERIE ALBARANES
                .Items(.SelectedIndices(0)).SubItems(17).Text = "" 'DIGITOS PRESUPUESTOS
                .Items(.SelectedIndices(0)).SubItems(18).Text = "" 'DIGITOS ALBARANES
                .Items(.SelectedIndices(0)).SubItems(19).Text = "" 'DIGITOS FACTURAS
                .Items(.SelectedIndices(0)).SubItems(20).Text = "" 'DIGITOS ABONO
                .Items(.SelectedIndices(0)).SubItems(21).Text = "" 'SERIE PROFORMA
                .Items(.SelectedIndices(0)).SubItems(22).Text = "" 'DIGITOS PROFORMA
                .Items(.SelectedIndices(0)).SubItems(22).Text = "" 'DIGITOS PROFORMA
            End With
        End If
        ' Runs whether or not the deletion was confirmed, so the inactive question can appear even
        ' after answering No.
        activarEmpresa()
    End Sub

    Private Sub lvActividades_DoubleClick(sender As Object, e As EventArgs) Handles lvActividades.DoubleClick
        modificarActividad(lvActividades.SelectedIndices(0))
    End Sub

    ''' <summary>
    ''' Public, so other code can open a given row. The id stays 0 when the row's first column is
    ''' empty, and that 0 is used for the local logo lookup.
    ''' </summary>
    Public Sub modificarActividad(ByVal fila As Integer)
        Dim id As Integer = 0
        If lvActividades.Items(fila).Text <> "" Then
            id = CInt(lvActividades.Items(fila).Text)
        End If
        With frmEditarActividadEmpresa
            .lbAccion.Text = "modificar"
            .txtEpigrafe.Text = lvActividades.Items(fila).SubItems(1).Text
            ' The key and the digit columns 17 to 20 and 22 go through CDec, and column 6 goes
            ' through CBool, so these columns must hold convertible text. A row blanked by
            ' deletion would throw here.
            .txtClave.Value = CDec(lvActividades.Items(fila).SubItems(2).Text)
            .txtActividad.Text = lvActividades.Items(fila).SubItems(3).Text
            .txtSerieFact.Text = lvActividades.Items(fila).SubItems(4).Text
            .txtTipoIva.Text = lvActividades.Items(fila).SubItems(5).Text
            ' The main-activity box is only ever set to checked and locked here; a false value
            ' leaves the dialog's current state as it is.
            If CBool(lvActividades.Items(fila).SubItems(6).Text) Then
                .chActividadPrincipal.Checked = True
                .chActividadPrincipal.Enabled = False
            End If
            .txtFechaAlta.Text = lvActividades.Items(fila).SubItems(7).Text
            .txtFechaBaja.Text = lvActividades.Items(fila).SubItems(8).Text
            .lbRutaLogo.Text = lvActividades.Items(fila).SubItems(9).Text
            .txtRegimen.Text = lvActividades.Items(fila).SubItems(10).Text
            .txtCuentaIngresos.Text = lvActividades.Items(fila).SubItems(11).Text
            .txtCuentaGastos.Text = lvActividades.Items(fila).SubItems(12).Text
            .txtCnae.Text = lvActividades.Items(fila).SubItems(13).Text
            .txtSerieAbonos.Text = lvActividades.Items(fila).SubItems(14).Text
            .txtSeriePresupuesto.Text = lvActividades.Items(fila).SubItems(15).Text
            .txtSerieAlbaran.Text = lvActividades.Items(fila).SubItems(16).Text
            .udDigitosPresupuesto.Value = CDec(lvActividades.Items(fila).SubItems(17).Text)
            .udDigitosAlbaran.Value = CDec(lvActividades.Items(fila).SubItems(18).Text)
            .udDigitosFactura.Value = CDec(lvActividades.Items(fila).SubItems(19).Text)
            .udDigitosAbono.Value = CDec(lvActividades.Items(fila).SubItems(20).Text)
            .txtSerieProforma.Text = lvActividades.Items(fila).SubItems(21).Text
            .udDigitosProforma.Value = CDec(lvActividades.Items(fila).SubItems(22).Text)
            .txtTipo.Text = lvActividades.Items(fila).SubItems(23).Text
            .permisos = permisos

            ' CONEXION is a constant True, so the Select Case runs the first Case whose licence
            ' constant equals True, and runs neither branch if neither constant does.
            Const CONEXION As Boolean = True
            Select Case CONEXION
                Case modLicencia.PERMISO_CONEXION_LOCAL
                    'RWCONTRO para conexiones locales        
                    Dim rutaLogo As String = modComunes.obtenerLogo(id)
                    ' The logo is drawn only when the path returned for this id exists on disk;
                    ' otherwise the picture box is not touched.
                    If My.Computer.FileSystem.FileExists(rutaLogo) Then
                        Using sr As StreamReader = New StreamReader(rutaLogo)
                            Using img As Image = Image.FromStream(sr.BaseStream)
                                ' The image is copied into a new Bitmap because an Image created
                                ' with FromStream needs its stream to stay open; the copy remains
                                ' valid after both Using blocks dispose the stream and the
                                ' original image.
                                .pbLogo.Image = New Bitmap(img)
                            End Using
                        End Using
                    End If
                Case modLicencia.PERMISO_CONEXION_REMOTA
                    'RWCONTRO para conexiones por web
                    Dim rutaImagen As String = modComunes.RWCONTROL.Item("webservice") & "/archivo/"
                    'carpeta empresa
                    rutaImagen = rutaImagen & "emp_" & lbid.Text & "/" & "logo_atv" & lvActividades.Items(fila).Text
                    ' Setting ImageLocation makes the picture box load the image from that address
                    ' itself.
                    .pbLogo.ImageLocation = rutaImagen
            End Select
            .ShowDialog()
        End With
        ' After the modal edit closes, the inactive flag is recomputed, since the dialog may have
        ' changed the start or end dates.
        activarEmpresa()
    End Sub

    Private Sub frmEditarEmpresa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Licence id 18 turns on extra controls here and again at the end of this handler; other
        ' ids leave those controls in their designer state.
        If modLicencia.IDLICENCIA = 18 Then
            pnLicencia.Visible = True
            btnMod036.Visible = True
        End If

        ' Every tab page is removed and then re-added in a fixed order, so the visible tabs depend
        ' only on permissions. The tax data page is not added back by this handler.
        With tcConfiguracion
            .TabPages.Remove(tpDatosFiscales)
            .TabPages.Remove(tpActividades)
            .TabPages.Remove(tpOblicaciones)
            .TabPages.Remove(tpLocales)
            .TabPages.Remove(tpRepresentantes)
            .TabPages.Remove(tpConfiguracion)
        End With

        ' The permission string is split on commas into text values. Index 0 decides whether the
        ' extra tabs are shown, and index 1 decides whether their contents can be edited. Each
        ' value is used as a Boolean through implicit conversion, so it must be text such as
        ' "True", "False" or a number.
        permisos = traducirPermiso(modLicencia.RWUSUARIOACTIVO("permisoGeneral"), 1).Split(",")
        If permisos(0) Then
            tcConfiguracion.TabPages.Add(tpActividades)
            ' The obligations tab also requires a non-zero obligations permission on the active
            ' user, on top of permisos(0).
            If modLicencia.RWUSUARIOACTIVO("permisoObligaciones") <> 0 Then
                tcConfiguracion.TabPages.Add(tpOblicaciones)
            End If
            tcConfiguracion.TabPages.Add(tpLocales)
            tcConfiguracion.TabPages.Add(tpRepresentantes)
            tcConfiguracion.TabPages.Add(tpConfiguracion)
        End If
        'INFORMACION FISCAL 
        gbIdentificacion1.Enabled = permisos(1)
        gbIdentificacion2.Enabled = permisos(1)
        gbIdentificacion3.Enabled = permisos(1)
        pnBancos.Enabled = permisos(1)
        pnRegistro.Enabled = permisos(1)
        chInactiva.Enabled = permisos(1)
        'ACTIVIDADES
        btnAñadirActividad.Visible = permisos(1)
        btnModificarActividad.Visible = permisos(1)
        btnEliminarActividad.Visible = permisos(1)
        'OBLIGACIONES
        gbObligaciones1.Enabled = permisos(1)
        gbObligaciones2.Enabled = permisos(1)
        gbObligaciones3.Enabled = permisos(1)
        gbOblicacionesContacto.Enabled = permisos(1)

        btnAñadirReparto.Visible = permisos(1)
        btnModificarReparto.Visible = permisos(1)
        btnEliminarReparto.Visible = permisos(1)
        btnDuplicarReparto.Visible = permisos(1)
        lvLocal.Enabled = permisos(1)

        btnAñadirRepresentante.Visible = permisos(1)
        btnModificarRepresentante.Visible = permisos(1)
        btnEliminarRepresentante.Visible = permisos(1)
        lvRepresentantes.Enabled = permisos(1)

        gbConfiguracion1.Enabled = permisos(1)

        If modLicencia.IDLICENCIA = 18 Then
            cbContabilidadRevisionCuentas.Visible = True
            chBloquearCotejados.Visible = True
            chContabilizaIa.Visible = True
        End If

    End Sub


    ''' <summary>
    ''' Ticking 111 sets a quarterly period and ticks 190, whose own handler then writes its annual
    ''' period. Unticking clears both. The linked handler only fires when the Checked value actually
    ''' changes. 115 with 180 and 303 with 390 follow the same pairing.
    ''' </summary>
    Private Sub cbOblicacion111_CheckedChanged(sender As Object, e As EventArgs) Handles cbOblicacion111.CheckedChanged
        If cbOblicacion111.Checked Then
            txtPeriodo111.Text = "Trimestral"
            cbOblicacion190.Checked = True
        Else
            txtPeriodo111.Text = ""
            cbOblicacion190.Checked = False
        End If
    End Sub

    Private Sub cbOblicacion115_CheckedChanged(sender As Object, e As EventArgs) Handles cbOblicacion115.CheckedChanged
        If cbOblicacion115.Checked Then
            txtPeriodo115.Text = "Trimestral"
            cbOblicacion180.Checked = True
        Else
            txtPeriodo115.Text = ""
            cbOblicacion180.Checked = False
        End If
    End Sub

    Private Sub cbOblicacion130_CheckedChanged(sender As Object, e As EventArgs) Handles cbOblicacion130.CheckedChanged
        If cbOblicacion130.Checked Then
            txtPeriodo130.Text = "Trimestral"
        Else
            txtPeriodo130.Text = ""
        End If
    End Sub
    Private Sub cbOblicacion131_CheckedChanged(sender As Object, e As EventArgs) Handles cbOblicacion131.CheckedChanged
        If cbOblicacion131.Checked Then
            txtPeriodo131.Text = "Trimestral"
        Else
            txtPeriodo131.Text = ""
        End If
    End Sub

    Private Sub cbOblicacion190_CheckedChanged(sender As Object, e As EventArgs) Handles cbOblicacion190.CheckedChanged
        If cbOblicacion190.Checked Then
            txtPeriodo190.Text = "Anual"
        Else
            txtPeriodo190.Text = ""
        End If
    End Sub
    Private Sub cbOblicacion180_CheckedChanged(sender As Object, e As EventArgs) Handles cbOblicacion180.CheckedChanged
        If cbOblicacion180.Checked Then
            txtPeriodo180.Text = "Anual"
        Else
            txtPeriodo180.Text = ""
        End If
    End Sub
    Private Sub cbOblicacion303_CheckedChanged(sender As Object, e As EventArgs) Handles cbOblicacion303.CheckedChanged
        If cbOblicacion303.Checked Then
            txtPeriodo303.Text = "Trimestral"
            cbOblicacion390.Checked = True
        Else
            txtPeriodo303.Text = ""
            cbOblicacion390.Checked = False
        End If
    End Sub

    Private Sub cbOblicacion309_CheckedChanged(sender As Object, e As EventArgs) Handles cbOblicacion309.CheckedChanged
        If cbOblicacion309.Checked Then
            txtPeriodo309.Text = "Trimestral"
        Else
            txtPeriodo309.Text = ""
        End If
    End Sub

    Private Sub cbOblicacion390_CheckedChanged(sender As Object, e As EventArgs) Handles cbOblicacion390.CheckedChanged
        If cbOblicacion390.Checked Then
            txtPeriodo390.Text = "Anual"
        Else
            txtPeriodo390.Text = ""
        End If
    End Sub
    Private Sub cbOblicacion347_CheckedChanged(sender As Object, e As EventArgs) Handles cbOblicacion347.CheckedChanged
        If cbOblicacion347.Checked Then
            txtPeriodo347.Text = "Anual"
        Else
            txtPeriodo347.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Ticking 349 sets a quarterly period and, if any activity row has "RECARGO DE EQUIVALENCIA"
    ''' in column 10 (regime), also ticks 309, stopping at the first match. Unticking 349 clears
    ''' only its own period and leaves 309 as it is.
    ''' </summary>
    Private Sub cbObligacion349_CheckedChanged(sender As Object, e As EventArgs) Handles cbObligacion349.CheckedChanged
        If cbObligacion349.Checked Then
            txtPeriodo349.Text = "Trimestral"
            For i As Integer = 0 To lvActividades.Items.Count - 1
                If lvActividades.Items(i).SubItems(10).Text = "RECARGO DE EQUIVALENCIA" Then
                    cbOblicacion309.Checked = True
                    Return
                End If
            Next
        Else
            txtPeriodo349.Text = ""

        End If
    End Sub

    ''' <summary>
    ''' Like adding a representative, this requires a non-empty CIF. It opens the premises dialog in
    ''' "nueva" mode with default country and use.
    ''' </summary>
    Private Sub btnAñadirReparto_Click(sender As Object, e As EventArgs) Handles btnAñadirReparto.Click
        If txtCif.Text <> "" Then
            With frmEditarLocalEmpresa
                .lbAccion.Text = "nueva"
                .cargarVias()
                .cargarPaises()
                .txtpais.Text = "ESPAÑA"
                .txtDestino.Text = "Comercio"
                .ShowDialog()
            End With
        End If
    End Sub

    Private Sub btnModificarReparto_Click(sender As Object, e As EventArgs) Handles btnModificarReparto.Click
        modificarLocal()
    End Sub

    ''' <summary>
    ''' Needs a selected row, since SelectedIndices(0) throws when nothing is selected. Columns 1
    ''' and 3 to 24 are copied into the dialog, and column 2 is not read.
    ''' </summary>
    Private Sub modificarLocal()
        Dim fila As Integer = lvLocal.SelectedIndices(0)
        With frmEditarLocalEmpresa
            .lbAccion.Text = "modificar"

            .cargarVias()
            .cargarPaises()

            .txtNombreComercial.Text = lvLocal.Items(fila).SubItems(1).Text
            .txtVia.Text = lvLocal.Items(fila).SubItems(3).Text
            .txtDireccion.Text = lvLocal.Items(fila).SubItems(4).Text
            .txtNumero.Text = lvLocal.Items(fila).SubItems(5).Text
            .txtEsc.Text = lvLocal.Items(fila).SubItems(6).Text
            .txtPiso.Text = lvLocal.Items(fila).SubItems(7).Text
            .txtPuerta.Text = lvLocal.Items(fila).SubItems(8).Text
            .txtCp.Text = lvLocal.Items(fila).SubItems(9).Text
            .txtMunicipio.Text = lvLocal.Items(fila).SubItems(10).Text
            .txtProvincia.Text = lvLocal.Items(fila).SubItems(11).Text
            .txtpais.Text = lvLocal.Items(fila).SubItems(12).Text
            .txtTelefono.Text = lvLocal.Items(fila).SubItems(13).Text
            .txtTelefono2.Text = lvLocal.Items(fila).SubItems(14).Text
            .txtFax.Text = lvLocal.Items(fila).SubItems(15).Text
            .txtEmail.Text = lvLocal.Items(fila).SubItems(16).Text
            .txtReferenciaCatastral.Text = lvLocal.Items(fila).SubItems(17).Text
            .txtSuperficie.Text = lvLocal.Items(fila).SubItems(18).Text
            .txtDestino.Text = lvLocal.Items(fila).SubItems(19).Text
            .lbIdProveedor.Text = lvLocal.Items(fila).SubItems(20).Text
            .txtCif.Text = lvLocal.Items(fila).SubItems(21).Text
            .txtNombre.Text = lvLocal.Items(fila).SubItems(22).Text
            .txtCoordenadas.Text = lvLocal.Items(fila).SubItems(23).Text
            .txtCodigoEstablecimiento.Text = lvLocal.Items(fila).SubItems(24).Text
            .ShowDialog()
        End With
    End Sub

    Private Sub btnEliminarReparto_Click(sender As Object, e As EventArgs) Handles btnEliminarReparto.Click
        If MsgBox("Seguro que quieres eliminar el local seleccionado", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
            ' Asks for confirmation first, then blanks columns 1 to 23 of the selected row,
            ' keeping the row in the list.
            Dim fila As Integer = lvLocal.SelectedIndices(0)
            With lvLocal
                .Items(fila).SubItems(1).Text = ""
                .Items(fila).SubItems(2).Text = ""
                .Items(fila).SubItems(3).Text = ""
                .Items(fila).SubItems(4).Text = ""
                .Items(fila).SubItems(5).Text = ""
                .Items(fila).SubItems(6).Text = ""
                .Items(fila).SubItems(7).Text = ""
                .Items(fila).SubItems(8).Text = ""
                .Items(fila).SubItems(9).Text = ""
                .Items(fila).SubItems(10).Text = ""
                .Items(fila).SubItems(11).Text = ""
                .Items(fila).SubItems(12).Text = ""
                .Items(fila).SubItems(13).Text = ""
                .Items(fila).SubItems(14).Text = ""
                .Items(fila).SubItems(15).Text = ""
                .Items(fila).SubItems(16).Text = ""
                .Items(fila).SubItems(17).Text = ""
                .Items(fila).SubItems(18).Text = ""
                .Items(fila).SubItems(19).Text = ""
                .Items(fila).SubItems(20).Text = ""
                .Items(fila).SubItems(21).Text = ""
                .Items(fila).SubItems(22).Text = ""
                .Items(fila).SubItems(23).Text = ""
            End With

        End If
    End Sub

End Class
