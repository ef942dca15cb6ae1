''' <summary>
''' Windows Forms editor for a work report made of piece lines, each with a quantity, a start and
''' end time and the hours between them, tied to one worker. cargarParte fills the header and the
''' list from ing_partestrabajo and ing_partestrabajopiezas. Lines are added or edited in
''' pnEditarPartida and kept only in lvListado until gravarParte writes the header and then deletes
''' and reinserts every line. Hidden labels carry shared state between methods: lbid holds the
''' report id, lbIdObrero the worker, lbidpieza the piece being edited and lbFilaPartida the list
''' row being edited. chBloqueo locks editing, and while it is checked closing, printing and saving
''' do not write anything.
''' </summary>
Public Class frmEditarParteTrabajoPiezas
    '
    '  VARIABLES Y FUNCIONES GRABACIÓN DATOS
    '
    Private Function textoSql(ByVal valor As String) As String
        ' A Nothing value becomes an empty string, so callers can pass control text without
        ' checking it first.
        If valor Is Nothing Then Return ""
        ' Backslashes are doubled before quotes are doubled, so a value such as O'Neil goes into
        ' the quoted SQL literal as O''Neil.
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' The next number is the highest number in the same year and series plus one. If the maximum
    ''' is 41, the box gets 42.
    ''' </summary>
    Friend Sub numeroparte()
        Try
            ' The year comes from joining the "dd/MM" text with lbejercicio's "/yyyy" text. When
            ' no row matches, MAX returns NULL, the text is empty and Val gives 0, so numbering
            ' starts at 1. Any error is swallowed and txtNumero keeps its old text.
            txtNumero.Text = Val(consultar("SELECT MAX(numero) maxNumero FROM ing_partestrabajo WHERE fecha BETWEEN '" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-01-01' AND '" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-12-31' AND serie='" & textoSql(txtSerie.Text) & "'", bdEmpresaServer).Rows(0).Item("maxNumero").ToString()) + 1
        Catch ex As Exception

        End Try
    End Sub

    Friend Sub cargarActividades(ByVal actividad As Integer)
        ' The False argument is passed straight to the shared loader, and the chosen id is then
        ' selected by value.
        Dim dt As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = dt
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        txtActividad.SelectedValue = actividad
    End Sub

    ''' <summary>
    ''' lbid must already hold an existing report id. Rows(0) throws if the report or its worker
    ''' join finds no row.
    ''' </summary>
    Sub cargarParte()
        Dim dr As DataRow
        dr = consultar("SELECT ing_partestrabajo.*, rrhh_obreros.cif, CONCAT(rrhh_obreros.nombre,' ',rrhh_obreros.apellido1,' ',rrhh_obreros.apellido2) obrero FROM ing_partestrabajo JOIN rrhh_obreros ON ing_partestrabajo.idobrero=rrhh_obreros.id WHERE ing_partestrabajo.id=" & lbid.Text & "", bdEmpresaServer).Rows(0)
        txtFecha.Text = Format(CDate(dr("fecha")), "dd/MM")
        lbejercicio.Text = "/" & Format(CDate(dr("fecha")), "yyyy")
        txtNumero.Text = dr("numero")
        txtSerie.Text = dr("serie")
        lbIdObrero.Text = dr("idobrero")
        txtCifObrero.Text = dr("cif")
        txtNombreObrero.Text = dr("obrero")

        Dim dt As DataTable
        ' A LEFT JOIN keeps lines whose piece has no product row. Their concept and
        ' conceptoConfirmado come back as NULL.
        dt = consultar("SELECT ing_partestrabajopiezas.idPieza, alm_productos.concepto, ing_partestrabajopiezas.cantidad, ing_partestrabajopiezas.horaInicio, ing_partestrabajopiezas.horaFin, ing_partestrabajopiezas.total, alm_productos.conceptoConfirmado FROM ing_partestrabajopiezas LEFT JOIN alm_productos ON ing_partestrabajopiezas.idPieza=alm_productos.id WHERE ing_partestrabajopiezas.idParte=" & lbid.Text & "", bdEmpresaServer)
        ' Rows are addressed by index i, so lvListado must be empty before this loop. Otherwise
        ' the subitems go onto the wrong items.
        For i = 0 To dt.Rows.Count - 1
            Dim idPieza As Integer = dt.Rows(i).Item("idPieza")
            With lvListado
                ' The item text holds the piece id. gravarParte reads it back to decide whether a
                ' piece must be created.
                .Items.Add(idPieza)
                .Items(i).SubItems.Add(dt.Rows(i).Item("concepto").ToString)
                .Items(i).SubItems.Add(FormatNumber(dt.Rows(i).Item("cantidad")))
                .Items(i).SubItems.Add(dt.Rows(i).Item("horaInicio"))
                .Items(i).SubItems.Add(dt.Rows(i).Item("horaFin"))
                .Items(i).SubItems.Add(dt.Rows(i).Item("total"))
                ' Lines whose piece is missing or not confirmed are painted yellow, the same
                ' colour gravarPartida uses for pieces without an id.
                If IsDBNull(dt.Rows(i).Item("conceptoConfirmado")) OrElse dt.Rows(i).Item("conceptoConfirmado") = False Then
                    .Items(i).BackColor = Color.Yellow
                End If
            End With
        Next
        ' The footer total is recalculated from column 5 after the list has been rebuilt.
        calcularTotal()
    End Sub

    Public Sub gravarParte()

        ' A worker is required because idobrero is written unquoted into the SQL. An empty value
        ' would break the statement.
        If lbIdObrero.Text = "" Then
            MsgBox("Debe seleccionar el obrero", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If

        'Modifica e inserta un registro en la tabla ing_partestrabajo
        If lbid.Text = "" Then
            ' The date is rebuilt as day/month plus the year label. sincronizado is stamped with
            ' the current time on both insert and update.
            execSql("INSERT INTO ing_partestrabajo (fecha, numero, serie, idobrero, idactividad, idusuario, sincronizado)VALUES ('" & formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)) & "', '" & textoSql(txtNumero.Text) & "', '" & textoSql(txtSerie.Text) & "', " & lbIdObrero.Text & ", " & txtActividad.SelectedValue & ", " & RWUSUARIOACTIVO.Item("id") & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)
            ' The new id is read back as the highest id created by the active user. Lines cannot
            ' be inserted until lbid holds this id.
            lbid.Text = consultar("SELECT MAX(id) maxid FROM ing_partestrabajo WHERE idusuario=" & RWUSUARIOACTIVO.Item("id") & "", bdEmpresaServer).Rows(0).Item("maxid")
        Else
            ' When updating, every header field is rewritten from the form, including the user and
            ' the sync timestamp.
            execSql("UPDATE ing_partestrabajo SET fecha='" & formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)) & "', numero= '" & textoSql(txtNumero.Text) & "', serie='" & textoSql(txtSerie.Text) & "',  idobrero=" & lbIdObrero.Text & ", idactividad=" & txtActividad.SelectedValue & ", idusuario=" & RWUSUARIOACTIVO.Item("id") & ", sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbid.Text & "", bdEmpresaServer)
        End If

        'Borramos todas las lineas para volver a insertarlas luego
        execSql("DELETE FROM ing_partestrabajopiezas WHERE idParte=" & lbid.Text & "", bdEmpresaServer)

        'Buscamos las lineas de las piezas
        For i = 0 To lvListado.Items.Count - 1
            ' idpartepieza is the piece id actually written for the line: either the one stored in
            ' the item text or a newly created one.
            Dim idpartepieza As Integer = 0

            'Sacamos los valores para insertar
            Dim idPieza As String = lvListado.Items(i).SubItems.Item(1).Text
            ' The quantity shown in the list, formatted by FormatNumber, is passed to
            ' formatoDecimalDb before it goes into the SQL.
            Dim cantidad As String = formatoDecimalDb(lvListado.Items(i).SubItems.Item(2).Text)
            Dim horaInicio As String = lvListado.Items(i).SubItems.Item(3).Text
            Dim horaFin As String = lvListado.Items(i).SubItems.Item(4).Text
            ' A blank hours column is stored as 0 rather than as an empty string.
            Dim total As String = 0
            If lvListado.Items(i).SubItems.Item(5).Text <> "" Then
                total = lvListado.Items(i).SubItems.Item(5).Text
            End If

            'Si tiene ID usamos la de la linea
            If lvListado.Items(i).Text <> "" Then
                ' The item text is converted implicitly to Integer, so it must be numeric when it
                ' is not empty.
                idpartepieza = lvListado.Items(i).Text
            Else
                'Si no tiene ID creamos la linea y obtenemos la ID
                idpartepieza = guardarPieza(0, idPieza, 0, 0, False, "parteTrabajo")
            End If
            ' Each line is reinserted under lbid. Because all existing lines were deleted just
            ' before, removing a row from the list removes it from the database on the next save.
            execSql("INSERT INTO ing_partestrabajopiezas (idParte, idPieza,  cantidad, horaInicio, horaFin, total) VALUES (" & lbid.Text & ", " & idpartepieza & ", '" & cantidad & "', '" & textoSql(horaInicio) & "', '" & textoSql(horaFin) & "', '" & formatoDecimalDb(total) & "')", bdEmpresaServer)
        Next
    End Sub

    '
    '   EVENTOS DEL FORMULARIO
    '
    Private Sub frmEditarFactura_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Saving on close happens only when the report is unlocked and has at least one line, so
        ' an empty new report is never stored.
        If chBloqueo.Checked = False Then
            If lvListado.Items.Count > 0 Then
                gravarParte()
            End If
        End If
        ' The form is disposed so the next time it is opened it starts without the previous
        ' report's controls and list.
        Me.Dispose()
    End Sub

    '
    '   EVENTOS DE CONTROLES
    '
    '   FORMATEO CAMPO FECHA
    '
    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        ' The day/month text is normalised against the year taken from lbejercicio with the
        ' leading slash removed.
        txtFecha.Text = formatoDDMM(txtFecha.Text, lbejercicio.Text.Replace("/", ""))
    End Sub

    '
    '   Impresion del parte de trabajo
    '
    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImprimir.Click
        ' The report is saved first so that lbid holds a valid id before printing. When locked,
        ' the stored version is printed as it is.
        If chBloqueo.Checked = False Then
            gravarParte()
        End If
        modIngresos.imprimirParteTrabajo(lbid.Text, 1)
    End Sub

    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        ' This button only saves. Nothing else happens here.
        If chBloqueo.Checked = False Then
            gravarParte()
        End If
    End Sub

    '
    '   Cargar Obrero
    '
    Private Sub btnBuscarObrero_Click(sender As Object, e As EventArgs) Handles btnBuscarObrero.Click
        buscarListaObrero()
    End Sub

    ''' <summary>
    ''' frmListadoObreros is told which form called it through its destino label. After the dialog
    ''' closes, cargarObrero works on whatever text is then in txtCifObrero.
    ''' </summary>
    Sub buscarListaObrero()
        With frmListadoObreros
            .destino.Text = "editarPartePiezas"
            .ShowDialog()
        End With
        cargarObrero()
    End Sub

    Private Sub cargarObrero()
        Dim dr As DataRow
        Dim dt As DataTable
        ' An empty CIF leaves the worker fields untouched, including lbIdObrero.
        If txtCifObrero.Text <> "" Then
            ' The CIF goes through letraCif before the lookup, and the stored value from the found
            ' row then replaces the typed text.
            txtCifObrero.Text = letraCif(txtCifObrero.Text)
            dt = consultar("SELECT * FROM rrhh_obreros WHERE cif='" & textoSql(txtCifObrero.Text) & "'", bdEmpresaServer)
            If dt.Rows.Count > 0 Then
                dr = dt.Rows(0)
                lbIdObrero.Text = dr("id")
                txtCifObrero.Text = dr("cif")
                ' Trim removes the trailing spaces left when some surname fields are empty.
                txtNombreObrero.Text = (dr("nombre") & " " & dr("apellido1") & " " & dr("apellido2")).ToString.Trim
            Else
                ' When the CIF is not found, the worker form can be opened with the CIF and
                ' country already filled in. Its vias and country lists are loaded before it is
                ' shown.
                If MsgBox("Obrero no encontrado, ¿Desea crearlo?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Aviso") = MsgBoxResult.Yes Then
                    With frmEditarObrero
                        .cargarVias()
                        .cargarPaises()
                        .txtPais.Text = "ESPAÑA"
                        .txtCif.Text = txtCifObrero.Text
                        .ShowDialog()
                    End With

                End If
            End If
        End If
    End Sub
    Private Sub txtCifObrero_LostFocus(sender As Object, e As EventArgs) Handles txtCifObrero.LostFocus
        cargarObrero()
    End Sub
    '
    '   Controles para añadir piezas
    '
    Private Sub btnAñadirPartida_Click(sender As Object, e As EventArgs) Handles btnAñadirPartida.Click

        ' Lines require a worker first, because gravarParte will not save without lbIdObrero.
        If lbIdObrero.Text = "" Then
            MsgBox("Ponga primero los datos del obrero", MsgBoxStyle.Information, "Aviso")
            txtCifObrero.Focus()
            Exit Sub
        End If

        With pnEditarPartida
            .Top = 0
            .Visible = True
        End With

        limpiarPartida()

        ' The list is moved down and shrunk from 41/284 to 55/270 to make room for the panel, and
        ' disabled while a line is being edited. Cancelling or finishing an edit restores 41/284.
        With lvListado
            .Top = 55
            .Height = 270
            .Enabled = False
        End With

        txtConcepto.Select()
    End Sub

    'Limpiar campos para partidas
    Private Sub limpiarPartida()
        lbidpieza.Text = ""
        txtConcepto.Text = ""
        txtCantidad.Text = 1
        txtHoraInicio.Text = ""
        txtHoraFin.Text = ""
        txtTotalHoras.Text = ""
        lbFilaPartida.Text = ""
    End Sub

    Private Sub btnBuscarPartida_Click(sender As Object, e As EventArgs) Handles btnBuscarPartida.Click
        buscarPieza()
    End Sub

    Private Sub txtReferencia_KeyDown(sender As Object, e As KeyEventArgs) Handles txtConcepto.KeyDown
        Select Case e.KeyCode
            ' Buscar articulo en listado
            Case Keys.F4
                buscarPieza()
        End Select
    End Sub

    ''' <summary>
    ''' frmListadoPiezas is told which form called it through lbDestino. Afterwards cargarPieza acts
    ''' on whatever lbidpieza holds.
    ''' </summary>
    Private Sub buscarPieza()
        With frmListadoPiezas
            .lbDestino.Text = "editarPartePieza"
            .cargarListado()
            .ShowDialog()
        End With
        cargarPieza()
    End Sub

    Private Sub cargarPieza()
        If lbidpieza.Text <> "" Then
            Dim dr As DataRow
            ' Rows(0) assumes the id still exists in alm_productos.
            dr = consultar("SELECT * FROM alm_productos WHERE id=" & lbidpieza.Text & "", bdEmpresaServer).Rows(0)
            txtConcepto.Text = dr("concepto")
            txtCantidad.Select()
            txtCantidad.SelectAll()
        Else
            ' With no piece chosen, the whole panel is reset, including the row being edited.
            limpiarPartida()
        End If
    End Sub

    Private Sub txtCantidad_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidad.KeyPress
        ' Enter saves the line, just like the accept button.
        If e.KeyChar = ChrW(Keys.Enter) Then
            gravarPartida()
            e.Handled = True
        End If
        ' The dot key is swallowed and a comma is typed in its place, so the decimal separator is
        ' always entered as a comma.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' Any character outside digits, separators, minus and backspace is blanked out.
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtHora_LostFocus(sender As Object, e As EventArgs) Handles txtHoraInicio.LostFocus, txtHoraFin.LostFocus
        Dim obj As TextBox = sender
        ' Both time boxes share this handler. The text is reformatted by formatoCortoHora and the
        ' total is then recalculated.
        obj.Text = formatoCortoHora(obj.Text)
        calcularHoras()
    End Sub

    Private Sub calcularHoras()
        Dim ti As String = txtHoraInicio.Text
        Dim tf As String = txtHoraFin.Text
        ' Until both times are filled in, the total stays empty, and gravarPartida refuses to save
        ' while it is empty.
        If ti = "" OrElse tf = "" Then
            txtTotalHoras.Text = ""
            Exit Sub
        End If

        Try
            ' Convertir los valores de tiempo a objetos TimeSpan
            Dim horaInicio As TimeSpan = TimeSpan.Parse(ti)
            Dim horaFin As TimeSpan = TimeSpan.Parse(tf)

            ' Calcular las horas trabajadas
            Dim horasTrabajadas As TimeSpan = horaFin.Subtract(horaInicio)

            Dim totalHoras As Decimal = horasTrabajadas.TotalHours

            ' Mostrar el número de horas trabajadas
            txtTotalHoras.Text = FormatNumber(totalHoras)
        Catch ex As Exception
            ' Text that TimeSpan.Parse cannot read clears the total, which blocks saving the line.
            txtTotalHoras.Text = ""
        End Try

    End Sub

    Private Sub btnAceptarPartida_Click(sender As Object, e As EventArgs) Handles btnAceptarPartida.Click
        gravarPartida()
    End Sub

    ''' <summary>
    ''' lbFilaPartida decides between adding a new row and overwriting an existing one. Adding keeps
    ''' the panel open for the next entry, while editing closes it and restores the list.
    ''' </summary>
    Private Sub gravarPartida()
        If txtTotalHoras.Text = "" Then
            Exit Sub
        End If

        txtConcepto.Select()
        If lbFilaPartida.Text = "" Then
            With lvListado
                Dim nreg As Integer = .Items.Count
                .Items.Add(lbidpieza.Text)
                .Items(nreg).SubItems.Add(txtConcepto.Text)
                .Items(nreg).SubItems.Add(FormatNumber(txtCantidad.Text))
                .Items(nreg).SubItems.Add(txtHoraInicio.Text)
                .Items(nreg).SubItems.Add(txtHoraFin.Text)
                .Items(nreg).SubItems.Add(txtTotalHoras.Text)
                ' A line whose concept did not resolve to a product id is flagged yellow.
                ' gravarParte will create the piece for it when saving.
                If lbidpieza.Text = "" Then
                    .Items(nreg).BackColor = Color.Yellow
                End If
            End With
            txtConcepto.Text = ""
        Else
            With lvListado
                ' The row index saved by modificarPartida is used to overwrite that row's subitems
                ' in place. The item text, which holds the id, is not changed.
                Dim nreg As Integer = lbFilaPartida.Text
                .Items(nreg).SubItems(1).Text = txtConcepto.Text
                .Items(nreg).SubItems(2).Text = FormatNumber(txtCantidad.Text)
                .Items(nreg).SubItems(3).Text = txtHoraInicio.Text
                .Items(nreg).SubItems(4).Text = txtHoraFin.Text
                .Items(nreg).SubItems(5).Text = txtTotalHoras.Text
                limpiarPartida()
                lvListado.Top = 41
                lvListado.Height = 284
                lvListado.Enabled = True
                pnEditarPartida.Visible = False
            End With
        End If

        ' The total is recalculated after both adding and editing, and then the panel fields are
        ' reset.
        calcularTotal()
        limpiarPartida()

    End Sub

    Private Sub btnCancelarPartida_Click(sender As Object, e As EventArgs) Handles btnCancelarPartida.Click
        ' The panel is closed and the list restored without changing any row.
        lvListado.Top = 41
        lvListado.Height = 284
        lvListado.Enabled = True
        pnEditarPartida.Visible = False
    End Sub


    Private Sub btnModificarPartida_Click(sender As Object, e As EventArgs) Handles btnModificarPartida.Click
        modificarPartida()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarPartida()
    End Sub

    Private Sub modificarPartida()
        ' Only the first selected row is edited.
        If lvListado.SelectedItems.Count <> 0 Then
            Dim nfilas As Integer = lvListado.SelectedIndices(0)

            lbidpieza.Text = lvListado.Items(nfilas).Text
            txtConcepto.Text = lvListado.Items(nfilas).SubItems.Item(1).Text
            txtCantidad.Text = lvListado.Items(nfilas).SubItems.Item(2).Text
            txtHoraInicio.Text = lvListado.Items(nfilas).SubItems.Item(3).Text
            txtHoraFin.Text = lvListado.Items(nfilas).SubItems.Item(4).Text
            txtTotalHoras.Text = lvListado.Items(nfilas).SubItems.Item(5).Text
            ' The row index is kept in a label so gravarPartida knows it must overwrite this row.
            lbFilaPartida.Text = nfilas

            With pnEditarPartida
                .Top = 0
                .Visible = True
            End With
            With lvListado
                .Top = 55
                .Height = 270
                .Enabled = False
            End With

            txtCantidad.Focus()
        End If
    End Sub

    Private Sub txtHora_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtHoraInicio.KeyPress, txtHoraFin.KeyPress
        ' Enter in either time box saves the line. The dot key becomes a colon so times can be
        ' typed as 8.30.
        If e.KeyChar = ChrW(Keys.Enter) Then
            gravarPartida()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(":")
        End If
        ' Only digits, separators, colon and backspace get through. Anything else is blanked.
        If InStr(1, "0123456789.,:" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    '
    '   EVENTOS LISTADO DE PIEZAS
    '
    Private Sub btnEliminarPartida_Click(sender As Object, e As EventArgs) Handles btnEliminarPartida.Click
        eliminarPartida()
    End Sub
    ''' <summary>
    ''' The row is removed only from the list. The database changes on the next gravarParte, which
    ''' deletes and reinserts all lines.
    ''' </summary>
    Private Sub eliminarPartida()
        Dim nfilas As Integer
        If lvListado.SelectedIndices.Count = 0 Then Exit Sub
        If MsgBox("¿Esta seguro que quiere borrar la partida seleccionada?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Aviso") = MsgBoxResult.Yes Then
            nfilas = lvListado.SelectedIndices(0)
            lvListado.Items.RemoveAt(nfilas)
            lvListado.Refresh()
            calcularTotal()
        End If
    End Sub

    ''' <summary>
    ''' Column 5 text is converted to Double using the current culture, and blank cells count as 0.
    ''' For rows of 5,5 and 2,5 the label shows the formatted value of 8.
    ''' </summary>
    Private Sub calcularTotal()
        Dim total As Double = 0
        If lvListado.Items.Count > 0 Then
            For i As Integer = 0 To lvListado.Items.Count - 1
                Dim importe As Double = 0
                If lvListado.Items(i).SubItems.Item(5).Text <> "" Then
                    importe = lvListado.Items(i).SubItems.Item(5).Text
                End If
                total += importe
            Next
        End If
        ' Both branches format the number, so a zero total is shown in the same format as any
        ' other total.
        If total <> 0 Then
            lbTotalHoras.Text = FormatNumber(total)
        Else
            lbTotalHoras.Text = FormatNumber(0)
        End If
    End Sub

    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        ' Locking disables both header groups and the line buttons. The checkbox is visible only
        ' while checked, so after unlocking it hides itself.
        If chBloqueo.Checked Then
            gb1.Enabled = False
            gb2.Enabled = False
            btnAñadirPartida.Enabled = False
            btnModificarPartida.Enabled = False
            btnEliminarPartida.Enabled = False
            lvListado.FullRowSelect = False
            chBloqueo.Visible = True
        Else
            gb1.Enabled = True
            gb2.Enabled = True
            btnAñadirPartida.Enabled = True
            btnModificarPartida.Enabled = True
            btnEliminarPartida.Enabled = True
            lvListado.FullRowSelect = True
            chBloqueo.Visible = False
        End If
    End Sub


    Private Sub bgwPiezas_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwPiezas.DoWork
        ' This runs on the worker thread and only builds the list of product concepts. The list is
        ' handed to the UI thread through e.Result.
        Dim dt As DataTable = consultar("SELECT concepto FROM alm_productos ORDER BY concepto", bdEmpresaServer)
        Dim acs As New AutoCompleteStringCollection
        For i As Integer = 0 To dt.Rows.Count - 1
            acs.Add(dt.Rows(i)("concepto"))
        Next
        e.Result = acs

    End Sub

    Private Sub frmEditarParteTrabajoPiezas_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The concept list loads in the background while the form opens, so autocomplete is empty
        ' until the worker completes.
        bgwPiezas.RunWorkerAsync()
    End Sub


    Private Sub bgwPiezas_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwPiezas.RunWorkerCompleted
        ' If the load failed, the text box keeps its previous autocomplete source.
        If e.Error Is Nothing Then
            txtConcepto.AutoCompleteCustomSource = CType(e.Result, AutoCompleteStringCollection)
        End If
        Console.WriteLine("listo")
    End Sub

    Private Sub txtConcepto_TextChanged(sender As Object, e As EventArgs) Handles txtConcepto.TextChanged

    End Sub

    ''' <summary>
    ''' The typed concept is matched exactly against alm_productos. With no match, lbidpieza is
    ''' cleared and the line will be treated as a new piece.
    ''' </summary>
    Private Sub txtConcepto_LostFocus(sender As Object, e As EventArgs) Handles txtConcepto.LostFocus
        If txtConcepto.Text.Trim <> "" Then
            Dim dt As DataTable = consultar("SELECT id FROM alm_productos WHERE concepto='" & textoSql(txtConcepto.Text.Trim) & "'", bdEmpresaServer)
            If dt.Rows.Count > 0 Then
                lbidpieza.Text = dt.Rows(0).Item("id")
            Else
                lbidpieza.Text = ""
            End If
        Else
            lbidpieza.Text = ""
        End If
    End Sub

    Private Sub txtHoraInicio_TextChanged(sender As Object, e As EventArgs) Handles txtHoraInicio.TextChanged

    End Sub
End Class
