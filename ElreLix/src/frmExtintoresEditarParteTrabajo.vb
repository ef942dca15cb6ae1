''' <summary>
''' A Windows Forms editor for one row of extintor_partestrabajo: it loads the row whose id is in
''' lbid, or numbers a new one, and fills client details by looking the client up from the CIF typed
''' in txtCif. The date is split in two: txtFecha holds day/month and lbejercicio holds "/year", and
''' the code always joins them before parsing. gravarParte inserts when lbid is empty, otherwise
''' updates, and writes the new id back into lbid so later saves update. Closing, printing and PDF
''' export all save first unless chBloqueo is checked, and printing reads the saved row by lbid.
''' </summary>
Public Class frmExtintoresEditarParteTrabajo
    ''' <summary>
    ''' Escapes backslashes before doubling single quotes so the value can sit inside a quoted SQL
    ''' literal; for example O'Neil\ becomes O''Neil\\.
    ''' </summary>
    Private Function textoSql(valor As String) As String
        Return Replace(Replace(valor, "\", "\\"), "'", "''")
    End Function
    ''' <summary>
    ''' Gives the next number as the highest numero in the same year and serie plus one. With no
    ''' rows the MAX is empty, Val gives 0 and the result is 1. Any error, such as an unparsable
    ''' date, is swallowed and txtNumero keeps its old value.
    ''' </summary>
    Friend Sub numeroparte()
        Try
            txtNumero.Text = Val(consultar("SELECT MAX(numero) maxNumero FROM extintor_partestrabajo WHERE fecha BETWEEN '" & Format(CDate(txtFecha.Text + lbejercicio.Text), "yyyy") & "-01-01' AND '" & Format(CDate(txtFecha.Text + lbejercicio.Text), "yyyy") & "-12-31' AND serie='" & textoSql(txtSerie.Text) & "'", bdEmpresaServer).Rows(0)("maxNumero").ToString()) + 1
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' F4 in the CIF box opens the same client search as the search button.
    ''' </summary>
    Private Sub txtCif_KeyDown(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.F4
                buscarListaClientes()
        End Select
    End Sub
    ''' <summary>
    ''' Shows the client list modally, with lbDestino naming this form as the target, then reloads
    ''' the client from whatever CIF txtCif holds once the list closes.
    ''' </summary>
    Public Sub buscarListaClientes()
        With frmListadoClientes
            .lbDestino.Text = "editarparteExtintor"
            .ShowDialog()
        End With
        cargarCliente()
    End Sub
    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs)
        cargarCliente()
    End Sub

    ''' <summary>
    ''' Does nothing for an empty CIF. When the CIF is found, it binds that client's locals to
    ''' txtNombreComercial and fills the client labels.
    ''' </summary>
    Public Sub cargarCliente()
        Dim clientes As DataTable
        If txtCif.Text <> "" Then
            clientes = consultar("SELECT * FROM ing_clientes WHERE cif='" & textoSql(txtCif.Text) & "'", bdEmpresaServer)
            If clientes.Rows.Count <> 0 Then
                With clientes
                    lbidcliente.Text = .Rows(0)("id")
                    Dim clienteslocales As DataTable
                    clienteslocales = consultar("SELECT * FROM ing_clientes_locales WHERE idcliente=" & .Rows(0)("id") & "", bdEmpresaServer)
                    txtNombreComercial.DataSource = clienteslocales
                    txtNombreComercial.ValueMember = "id"
                    txtNombreComercial.DisplayMember = "nombrecomercial"
                    lbCliente.Text = .Rows(0)("nombre")
                    lbdireccion.Text = ""
                    lbPoblacion.Text = ""
                    ' Each address part is added only when it is non-empty. Via "Calle", direccion
                    ' "Mayor", numero "5", piso "2" and puerta "B" give "Calle Mayor, 5 - 2B",
                    ' because puerta is appended with no separator.
                    If .Rows(0)("via") <> "" Then
                        lbdireccion.Text = .Rows(0)("via")
                    End If
                    If .Rows(0)("direccion") <> "" Then
                        lbdireccion.Text = lbdireccion.Text + " " & .Rows(0)("direccion")
                    End If
                    If .Rows(0)("numero") <> "" Then
                        lbdireccion.Text = lbdireccion.Text + ", " & .Rows(0)("numero")
                    End If
                    If .Rows(0)("escalera") <> "" Then
                        lbdireccion.Text = lbdireccion.Text + " Esc:" & .Rows(0)("escalera")
                    End If
                    If .Rows(0)("piso") <> "" Then
                        lbdireccion.Text = lbdireccion.Text + " - " & .Rows(0)("piso")
                    End If
                    If .Rows(0)("puerta") <> "" Then
                        lbdireccion.Text = lbdireccion.Text & .Rows(0)("puerta")
                    End If
                    If .Rows(0)("codigopostal") <> "" Then
                        lbPoblacion.Text = .Rows(0)("codigopostal")
                    End If
                    If .Rows(0)("poblacion") <> "" Then
                        lbPoblacion.Text = lbPoblacion.Text + " " & .Rows(0)("poblacion")
                    End If
                    If .Rows(0)("provincia") <> "" Then
                        lbPoblacion.Text = lbPoblacion.Text + " (" & .Rows(0)("provincia") & ")"
                    End If
                    ' The country is shown only when it is not ESPAÑA.
                    If .Rows(0)("pais") <> "" And .Rows(0)("pais") <> "ESPAÑA" Then
                        lbPoblacion.Text = lbPoblacion.Text + " " & .Rows(0)("pais")
                    End If
                    lbCif.Text = .Rows(0)("cif")
                End With
            Else
                ' After the create dialog closes, the method calls itself again. If the CIF still
                ' isn't found the question repeats, until a client exists or the user answers No.
                If MsgBox("Cliente no encontrado, ¿Desea crearlo?", vbInformation + vbYesNo, "Aviso") = MsgBoxResult.Yes Then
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
    Public Sub cargarParte()
        Dim r As DataRow
        ' Rows(0) needs a row with this id to exist. The joins recover the client's CIF through
        ' the local linked to the record.
        r = consultar("SELECT extintor_partestrabajo.*, ing_clientes.cif FROM extintor_partestrabajo JOIN ing_clientes_locales ON extintor_partestrabajo.idclientelocal= ing_clientes_locales.id JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id WHERE extintor_partestrabajo.id=" & lbid.Text & " ", bdEmpresaServer).Rows(0)
        lbIdTarea.Text = r("idTarea")
        txtFecha.Text = Format(CDate(r("fecha")), "dd/MM")
        lbejercicio.Text = "/" & Format(CDate(r("fecha")), "yyyy")
        txtNumero.Text = r("numero")
        txtSerie.Text = r("serie")
        txtCif.Text = r("cif")
        ' The client, and so the list of locals, must load before the local can be selected. A
        ' stored local missing from the list is ignored.
        cargarCliente()
        Try
            txtNombreComercial.SelectedValue = r("idclientelocal")
        Catch ex As Exception
        End Try
        If Not IsDBNull(r("observaciones")) Then
            txtObservaciones.Text = r("observaciones")
        End If
    End Sub
    ''' <summary>
    ''' The local, activity and task values are joined into the SQL unquoted, so each must hold a
    ''' numeric value. sincronizado is stamped with the current time on every save.
    ''' </summary>
    Public Sub gravarParte()
        If lbid.Text = "" Then
            ' The INSERT and LAST_INSERT_ID run in one batch, so the returned id becomes lbid and
            ' later saves take the UPDATE branch.
            lbid.Text = consultar("INSERT INTO extintor_partestrabajo(fecha, numero, serie, idclientelocal, observaciones, idactividad, idTarea, sincronizado)VALUES ('" & formatoFechaDb(CDate(txtFecha.Text + lbejercicio.Text)) & "', '" & textoSql(txtNumero.Text) & "', '" & textoSql(txtSerie.Text) & "', " & txtNombreComercial.SelectedValue & ", '" & textoSql(txtObservaciones.Text) & "', " & txtActividad.SelectedValue & ", " & lbIdTarea.Text & ", '" & formatoFechaHoraDb(Date.Now) & "'); SELECT LAST_INSERT_ID() AS maxid", bdEmpresaServer).Rows(0)("maxid")
        Else
            execSql("UPDATE extintor_partestrabajo SET fecha='" & formatoFechaDb(CDate(txtFecha.Text + lbejercicio.Text)) & "', numero= '" & textoSql(txtNumero.Text) & "', serie='" & textoSql(txtSerie.Text) & "', idclientelocal= " & txtNombreComercial.SelectedValue & ", observaciones='" & textoSql(txtObservaciones.Text) & "', idactividad=" & txtActividad.SelectedValue & ", idTarea=" & lbIdTarea.Text & ", sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbid.Text & "", bdEmpresaServer)
        End If
    End Sub
    ''' <summary>
    ''' The form saves on close only when it is unlocked and observaciones is non-empty. A missing
    ''' local cancels the close and keeps the form open; otherwise the form is disposed.
    ''' </summary>
    Private Sub frmEditarFactura_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If chBloqueo.Checked = False Then
            If txtObservaciones.Text <> "" Then
                If txtNombreComercial.SelectedValue Is Nothing Then
                    MsgBox("Seleccione un local del cliente", MsgBoxStyle.Information, "Aviso")
                    e.Cancel = True
                    Exit Sub
                End If
                gravarParte()
            End If
        End If

        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Locking disables all three group boxes, and every save path checks the same box.
    ''' </summary>
    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        Select Case chBloqueo.Checked
            Case True
                GroupBox1.Enabled = False
                GroupBox2.Enabled = False
                GroupBox3.Enabled = False
            Case False
                GroupBox1.Enabled = True
                GroupBox2.Enabled = True
                GroupBox3.Enabled = True
        End Select
    End Sub
    ''' <summary>
    ''' Accepts a "ddMM" shorthand: "1503" fails as a date, becomes "15/03", and is checked again
    ''' with the year appended. If it is still invalid the field is cleared.
    ''' </summary>
    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        If txtFecha.Text <> "" Then
            If IsDate(txtFecha.Text + lbejercicio.Text) = False Then
                txtFecha.Text = Mid(txtFecha.Text, 1, 2) & "/" & Mid(txtFecha.Text, 3, 2)
                If IsDate(txtFecha.Text + lbejercicio.Text) = False Then
                    MsgBox("La fecha introducida no es valida", MsgBoxStyle.Information, "Aviso")
                    txtFecha.Text = ""
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Saving first means the printout reflects the current edits and a new record has an id to
    ''' print.
    ''' </summary>
    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImprimir.Click
        If chBloqueo.Checked = False Then
            gravarParte()
        End If
        modExtintores.imprimirParteTrabajo(lbid.Text, 1)
    End Sub

    ''' <summary>
    ''' The record is saved before the file dialog, so cancelling the dialog still leaves the save
    ''' done.
    ''' </summary>
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        If chBloqueo.Checked = False Then
            gravarParte()
        End If
        Dim rutafichero As String = ""
        With sfdPdf
            .Filter = ""
            .Title = "Impresion de factura en PDF"
            .FileName = "Parte de trabajo Num. " & txtNumero.Text
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            If .FileName <> "" Then
                rutafichero = .FileName
            End If
        End With

        ' ".pdf" is always appended to the chosen name, since the dialog filter is empty.
        modExtintores.imprimirParteTrabajoPdf(lbid.Text, rutafichero + ".pdf")

    End Sub

    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        buscarListaClientes()
    End Sub
    ''' <summary>
    ''' Binds the activity list, then selects the given activity id. gravarParte later reads this as
    ''' txtActividad.SelectedValue.
    ''' </summary>
    Friend Sub cargarActividades(actividad As Integer)
        Dim actividades As DataTable
        actividades = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = actividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        txtActividad.SelectedValue = actividad
    End Sub
End Class
