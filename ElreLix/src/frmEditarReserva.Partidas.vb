' Drives the charge-line editor of the reservation form, along with the guest-report, PDF,
' pre-check-in and stay-length actions. The add and modify actions open pnEditarPartida, either
' cleared by limpiarPartida or filled from the selected row of lvListadoCargos. gravarPartida then
' validates the fields and writes them into the list, runs cargarTotales and closes the panel
' through cancelarPartida. lbAccionCargos.Text holds "nuevo" or "modificar" and picks the save
' branch, so the opening action must set it first. Number boxes share a key filter that turns "."
' into ",", and their TextChanged handlers recompute the line total; typing a reference restarts a
' timer whose tick fills concept, price and VAT from the product table.
Imports System.ComponentModel

Partial Public Class frmEditarReserva
    Inherits System.Windows.Forms.Form

#Region "Constructores"
    ''' <summary>
    ''' Key filter shared by the numeric boxes: a typed "." is swallowed and a "," is sent in its
    ''' place. Any character other than digits, ".", ",", "-" or backspace (Chr(8)) is then blanked
    ''' so it is not inserted.
    ''' </summary>
    Private Sub txtDepositoCargo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDepositoCargo.KeyPress
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        ' InStr returns 0 when the typed character is not found in the allowed set.
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub
    Private Sub lvHuespedes_DoubleClick(sender As Object, e As EventArgs) Handles lvHuespedes.DoubleClick
        modificarHuesped()
    End Sub


#End Region

#Region "Declaraciones"
#End Region

    ''' <summary>
    ''' Does nothing without at least one guest. Otherwise it marks check-in and saves through
    ''' gravar before printing the report for the id in lbid, then shows and ticks the lock box and
    ''' calls enviarDatos(False).
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles btnParteViajeros.Click

        If lvHuespedes.Items.Count = 0 Then
            Return
        End If
        chCheckIn.Checked = True
        gravar()

        imprimirParteViajeros(lbid.Text)

        chBloqueo.Visible = True
        chBloqueo.Checked = True
        enviarDatos(False)

    End Sub

    Private Sub txtTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipo.SelectedIndexChanged

        ' Only reacts while the combo has focus, so selection changes made from code (for example
        ' while loading) do not trigger the room search and charge recalculation.
        If txtTipo.Focused Then
            buscarHabitacionesDisponibles()

            calculoCargos()
        End If
    End Sub
    Private Sub btnCancelarPartida_Click(sender As Object, e As EventArgs) Handles btnCancelarPartida.Click
        cancelarPartida()
    End Sub
    ''' <summary>
    ''' Restores the charge list to its normal position and size (top 40, height 135), re-enables
    ''' it, hides and clears the editor and shows the add button again. It is used both by the
    ''' cancel button and at the end of a successful save.
    ''' </summary>
    Private Sub cancelarPartida()


        lvListadoCargos.Top = 40
        lvListadoCargos.Height = 135

        lvListadoCargos.Enabled = True
        pnEditarPartida.Visible = False


        limpiarPartida()

        btnAñadirPartida.Visible = True
    End Sub
    Private Sub limpiarPartida()
        txtReferenciaPartida.Text = ""
        txtConceptoPartida.Text = ""
        txtCantidadPartida.Text = ""
        txtPrecioPartida.Text = ""
        txtDtoPartida.Text = ""
        txtTotalPartida.Text = ""
        txtIvaPartida.Text = ""
    End Sub
    Private Sub btnAñadirPartida_Click(sender As Object, e As EventArgs) Handles btnAñadirPartida.Click

        ' "nuevo" makes gravarPartida append a new row instead of overwriting the selected one.
        lbAccionCargos.Text = "nuevo"
        pnCargos.Enabled = True

        pnEditarPartida.Top = 0
        pnEditarPartida.Visible = True

        limpiarPartida()

        txtReferenciaPartida.Focus()

        Call cargarIvasRetenciones()

        ' Unless the company VAT type is "EXENTO", the current VAT value for today is preselected.
        If frmPrincipal.lbTipoIva.Text <> "EXENTO" Then
            txtIvaPartida.Text = modEjecuciones.ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(Date.Now))
        End If
        txtReferenciaPartida.Focus()

        lvListadoCargos.Enabled = False

        btnAñadirPartida.Visible = False

        chBloqueo.Checked = False
    End Sub
    Public Sub cargarIvasRetenciones()
        CargarComboIvas(Me.txtIvaPartida, Date.Now, "")
    End Sub
    Private Sub btnModificarPartida_Click(sender As Object, e As EventArgs) Handles btnModificarPartida.Click
        modificarPartida()
    End Sub
    ''' <summary>
    ''' Requires a selected row in lvListadoCargos. Columns are 1 concept, 2 quantity, 3 price, 4
    ''' discount, 5 total, 6 VAT value and 7 the line kind. The reference is not kept in the list,
    ''' so it is looked up in hpd_partidas by concept text; the first match wins and no match leaves
    ''' it empty.
    ''' </summary>
    Private Sub modificarPartida()
        Dim dt As DataTable


        cargarIvasRetenciones()

        With Me.lvListadoCargos

            lbAccionCargos.Text = "modificar"
            ' Single quotes in the concept are doubled so the text stays inside the SQL string
            ' literal.
            dt = consultar("SELECT * FROM hpd_partidas WHERE concepto='" & Replace(.Items(.SelectedIndices(0)).SubItems(1).Text, "'", "''") & "'", bdEmpresaServer)

            If dt.Rows.Count > 0 Then
                txtReferenciaPartida.Text = dt.Rows(0).Item("referencia")
            Else
                txtReferenciaPartida.Text = ""
            End If

            txtConceptoPartida.Text = .Items(.SelectedIndices(0)).SubItems(1).Text
            txtCantidadPartida.Text = .Items(.SelectedIndices(0)).SubItems(2).Text
            txtPrecioPartida.Text = .Items(.SelectedIndices(0)).SubItems(3).Text
            txtDtoPartida.Text = .Items(.SelectedIndices(0)).SubItems(4).Text

            ' Cleared rows have an empty VAT cell, in which case the VAT box keeps what
            ' cargarIvasRetenciones loaded.
            If .Items(.SelectedIndices(0)).SubItems(6).Text <> "" Then
                txtIvaPartida.Text = FormatNumber(.Items(.SelectedIndices(0)).SubItems(6).Text)
            End If
        End With

        pnEditarPartida.Visible = True
        pnEditarPartida.Top = 0
        lvListadoCargos.Enabled = False
        btnAñadirPartida.Visible = False

    End Sub
    Private Sub btnAceptarPartida_Click(sender As Object, e As EventArgs) Handles btnAceptarPartida.Click
        gravarPartida()
    End Sub
    ''' <summary>
    ''' Concept, quantity and price are mandatory; each missing field shows a message and receives
    ''' focus. Discount and reference may stay empty. Column 0 of every new row has empty text and
    ''' column 7 is "cargo".
    ''' </summary>
    Private Sub gravarPartida()

        If txtConceptoPartida.Text = "" Then
            MsgBox("Ponga el concepto de la partida", MsgBoxStyle.Information, "Aviso")
            txtConceptoPartida.Focus()
            Return
        End If
        If txtCantidadPartida.Text = "" Then
            MsgBox("Ponga la cantidad de la partida", MsgBoxStyle.Information, "Aviso")
            txtCantidadPartida.Focus()
            Return
        End If
        If txtPrecioPartida.Text = "" Then
            MsgBox("Ponga el precion de la partida", MsgBoxStyle.Information, "Aviso")
            txtPrecioPartida.Focus()
            Return
        End If

        Select Case lbAccionCargos.Text
            Case "nuevo"
                With lvListadoCargos
                    .Items.Add("")
                    .Items(.Items.Count - 1).SubItems.Add(txtConceptoPartida.Text)
                    .Items(.Items.Count - 1).SubItems.Add(txtCantidadPartida.Text)
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(txtPrecioPartida.Text))
                    .Items(.Items.Count - 1).SubItems.Add(txtDtoPartida.Text)
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(txtTotalPartida.Text))
                    ' The VAT cell is recomputed from the type in lbtipoIvaPartida, which
                    ' txtIvaPartida_SelectedIndexChanged keeps in step with the chosen value.
                    .Items(.Items.Count - 1).SubItems.Add(modEjecuciones.ivaValor(lbtipoIvaPartida.Text, formatoFechaDb(Date.Now)))
                    .Items(.Items.Count - 1).SubItems.Add("cargo")
                End With

            Case "modificar"
                With lvListadoCargos
                    .Items(.SelectedIndices(0)).SubItems(1).Text = txtConceptoPartida.Text
                    .Items(.SelectedIndices(0)).SubItems(2).Text = txtCantidadPartida.Text
                    .Items(.SelectedIndices(0)).SubItems(3).Text = FormatNumber(txtPrecioPartida.Text)
                    .Items(.SelectedIndices(0)).SubItems(4).Text = txtDtoPartida.Text
                    .Items(.SelectedIndices(0)).SubItems(5).Text = FormatNumber(txtTotalPartida.Text)
                    .Items(.SelectedIndices(0)).SubItems(6).Text = modEjecuciones.ivaValor(lbtipoIvaPartida.Text, formatoFechaDb(Date.Now))
                End With

        End Select

        ' When a reference is given, the line is also stored as a product of kind "Servicio" in
        ' units "Uds.", with the price converted by FormatoDecimalDb.
        If txtReferenciaPartida.Text <> "" Then
            modAlmacen.guardarProducto(txtReferenciaPartida.Text, txtConceptoPartida.Text, "", FormatoDecimalDb(txtPrecioPartida.Text), lbtipoIvaPartida.Text, "", Date.Now, "Servicio", "Uds.")
        End If

        ' Totals are recalculated before the editor closes, so they reflect the row just written.
        Call cargarTotales()

        cancelarPartida()
        btnAñadirPartida.Focus()

    End Sub
    Private Sub txtCif_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCifCliente.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarListaClientes()
        End Select
    End Sub

    ''' <summary>
    ''' Empty fields count as 0, and the text is converted to Double implicitly under the current
    ''' culture, which is why the key filters turn "." into ",". A zero result leaves the total box
    ''' empty instead of showing 0.
    ''' </summary>
    Sub calcularPartida()
        Dim canti As Double
        Dim precio As Double
        Dim dto As Double
        Dim total As Double

        If txtCantidadPartida.Text <> "" Then
            canti = txtCantidadPartida.Text
        End If
        If txtPrecioPartida.Text <> "" Then
            precio = txtPrecioPartida.Text
        End If
        If txtDtoPartida.Text <> "" Then
            dto = txtDtoPartida.Text
        End If

        ' Discount is a percentage of the gross amount: quantity 3, price 20 and discount 10 give
        ' 60 - 6 = 54.
        total = (canti * precio) - ((canti * precio * dto) / 100)

        If total <> 0 Then
            txtTotalPartida.Text = FormatNumber(total)
        Else
            txtTotalPartida.Text = ""
        End If
    End Sub
    Private Sub txtPrecioPartida_TextChanged(sender As Object, e As EventArgs) Handles txtPrecioPartida.TextChanged
        calcularPartida()
    End Sub
    ''' <summary>
    ''' Enter saves the line straight from this box; the usual decimal-comma filter follows.
    ''' </summary>
    Private Sub txtCantidadPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidadPartida.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarPartida()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub
    Private Sub txtCantidadPartida_TextChanged(sender As Object, e As EventArgs) Handles txtCantidadPartida.TextChanged
        calcularPartida()
    End Sub
    Private Sub txtDtoPartida_TextChanged(sender As Object, e As EventArgs) Handles txtDtoPartida.TextChanged
        calcularPartida()
    End Sub
    ''' <summary>
    ''' Pressing "+" treats the current price as VAT-inclusive and replaces it with the net price
    ''' from cambiarPrecioSinIva, using the rate in txtIvaPartida. Any conversion error is ignored
    ''' and leaves the price as it was; the "+" itself is never inserted.
    ''' </summary>
    Private Sub txtPrecioPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPrecioPartida.KeyPress
        Try

            If e.KeyChar = "+" Then
                e.Handled = True
                Dim precioIva As Double = 0
                Dim iva As Double = 0
                Dim SinIva As Double = 0


                If txtPrecioPartida.Text <> "" Then
                    precioIva = CDbl(txtPrecioPartida.Text)
                End If
                If txtIvaPartida.Text <> "" Then
                    iva = CDbl(txtIvaPartida.Text)
                End If

                txtPrecioPartida.Text = FormatNumber(cambiarPrecioSinIva(precioIva, iva, SinIva))

            End If

        Catch ex As Exception

        End Try

        If e.KeyChar = Chr(13) Then
            gravarPartida()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If



    End Sub
    ''' <summary>
    ''' gravarPartida and guardarProducto read the VAT type from lbtipoIvaPartida, so it is
    ''' refreshed whenever a VAT value is chosen.
    ''' </summary>
    Private Sub txtIvaPartida_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtIvaPartida.SelectedIndexChanged
        lbtipoIvaPartida.Text = modEjecuciones.ivaTipo(txtIvaPartida.Text, formatoFechaDb(Date.Now))
    End Sub
    Private Sub txtDtoPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDtoPartida.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarPartida()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub
    Private Sub btnEliminarPartida_Click(sender As Object, e As EventArgs) Handles btnEliminarPartida.Click
        eliminarPartida()

    End Sub
    ''' <summary>
    ''' The row is not removed: cells 1 to 6 are blanked and the row stays in the list, keeping its
    ''' "cargo" kind, before the totals are recalculated. Any error, such as having no row selected,
    ''' is ignored after confirmation.
    ''' </summary>
    Private Sub eliminarPartida()

        If MsgBox("¿Seguro que deseas eliminar la partida seleccionada?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Pregunta") <> MsgBoxResult.Yes Then
            Return
        End If

        Try

            With lvListadoCargos
                .Items(.SelectedIndices(0)).SubItems(1).Text = ""
                .Items(.SelectedIndices(0)).SubItems(2).Text = ""
                .Items(.SelectedIndices(0)).SubItems(3).Text = ""
                .Items(.SelectedIndices(0)).SubItems(4).Text = ""
                .Items(.SelectedIndices(0)).SubItems(5).Text = ""
                .Items(.SelectedIndices(0)).SubItems(6).Text = ""
            End With

            Call cargarTotales()

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Each keystroke restarts the timer, so the product lookup runs only after typing pauses for
    ''' the timer interval.
    ''' </summary>
    Private Sub txtReferenciaPartida_TextChanged(sender As Object, e As EventArgs) Handles txtReferenciaPartida.TextChanged
        tmReferenciaCargo.Stop()
        tmReferenciaCargo.Start()
    End Sub
    Private Sub tmReferenciaCargo_Tick(sender As Object, e As EventArgs) Handles tmReferenciaCargo.Tick
        ' The timer is stopped first so each pause triggers a single lookup.
        tmReferenciaCargo.Stop()
        productoReferencia()
    End Sub
    ''' <summary>
    ''' Exact match on reference in alm_productos. A miss clears concept, price and VAT, and setting
    ''' the price fires calcularPartida through TextChanged.
    ''' </summary>
    Private Sub productoReferencia()
        Dim dt As DataTable = consultar("SELECT * FROM alm_productos WHERE referencia='" & Replace(txtReferenciaPartida.Text, "'", "''") & "'", bdEmpresaServer)

        If dt.Rows.Count > 0 Then
            txtConceptoPartida.Text = dt.Rows(0).Item("concepto")
            txtPrecioPartida.Text = FormatNumber(dt.Rows(0).Item("precio"))
            txtIvaPartida.Text = ivaValor(dt.Rows(0).Item("tipoiva"), formatoFechaDb(Date.Now))
        Else
            txtConceptoPartida.Text = ""
            txtPrecioPartida.Text = ""
            txtIvaPartida.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Opens the product list on its services tab with this form as destination. Afterwards focus
    ''' goes to quantity if the concept box holds text, or back to concept otherwise.
    ''' </summary>
    Private Sub btnBuscarPartida_Click(sender As Object, e As EventArgs) Handles btnBuscarPartida.Click
        With frmListaProductos
            .lbDestino.Text = "editarreserva"
            .tabActivos("tpServicios")
            .lvServicios.Columns(0).Width = 20
            .lvServicios.Columns(2).Width = 280
            .lvServicios.Height = 372
            .cargarListado()
            .ShowDialog()
        End With

        If txtConceptoPartida.Text <> "" Then
            txtCantidadPartida.Focus()
        Else
            txtConceptoPartida.Focus()
        End If
    End Sub
    Private Sub lvListadoCargos_DoubleClick(sender As Object, e As EventArgs) Handles lvListadoCargos.DoubleClick
        modificarPartida()
    End Sub
    Private Sub txtMediador_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtMediador.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Needs a saved id and at least one guest, and saves first. Existing files are matched by the
    ''' pattern "reserva_&lt;id&gt;_*", so id 125 matches "reserva_125_x.pdf" but not
    ''' "reserva_1250_x.pdf". If none exists, the PDF option comes from the first row of empresas
    ''' (default "Guardar"); in that mode the user picks a path, and cancelling ends the action. If
    ''' files do exist, the first match is opened through the shell instead.
    ''' </summary>
    Private Sub btnParteViajerosPdf_Click(sender As Object, e As EventArgs)

        If lbid.Text = "" Then
            Exit Sub
        End If

        If lvHuespedes.Items.Count = 0 Then
            Exit Sub
        End If

        gravar()


        Dim DirInfo As New System.IO.DirectoryInfo("C:\partes_viajeros_pdf\")
        Dim archivos() As System.IO.FileInfo = DirInfo.GetFiles("reserva_" & lbid.Text & "_*")
        Dim Proceso As New Process

        If archivos.Count = 0 Then
            Dim rutaGuardar As String = ""
            Dim tipoPdfGuardar As String = "Guardar"
            Dim dtEmpresas As DataTable = consultar("SELECT * FROM empresas", bdEmpresaServer)

            ' A null option keeps the "Guardar" default.
            If Not IsDBNull(dtEmpresas.Rows(0).Item("opcionespdf")) Then
                tipoPdfGuardar = dtEmpresas.Rows(0).Item("opcionespdf")
            End If

            If tipoPdfGuardar = "Guardar" Then
                With sfdPdf
                    .Filter = " archivos pdf (*.pdf)|*.pdf"
                    .Title = "Seleccionar una archivo"
                    .FileName = "Parte de viajeros."

                    If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                    If .FileName <> "" Then
                        rutaGuardar = sfdPdf.FileName
                    End If
                End With
            End If

            modHospedaje.parteviajerosPdf(lbid.Text, rutaGuardar, tipoPdfGuardar)
        Else
            With Proceso
                .StartInfo.FileName = "C:\partes_viajeros_pdf\" & archivos(0).Name
                .StartInfo.UseShellExecute = True
                .StartInfo.Arguments = ""
                .Start()
            End With
        End If

    End Sub

    Private Sub bgwClientes_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwClientes.RunWorkerCompleted
        Console.WriteLine("listo")

    End Sub

    ''' <summary>
    ''' The client background worker starts on load; its completion handler only writes to the
    ''' console.
    ''' </summary>
    Private Sub frmEditarReserva_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        bgwClientes.RunWorkerAsync()
    End Sub
    ''' <summary>
    ''' Needs a saved reservation; its id is passed to the pre-check-in form, which loads its data
    ''' before being shown modally.
    ''' </summary>
    Private Sub btnEnviarPrechekin_Click(sender As Object, e As EventArgs) Handles btnEnviarPrechekin.Click


        If lbid.Text = "" Then
            Exit Sub
        End If

        With frmEnviarAutochekin
            .lbIdReserva.Text = lbid.Text
            .cargaDatos()

            .ShowDialog()

        End With
    End Sub
    Private Sub nudNumeroNoches_ValueChanged(sender As Object, e As EventArgs) Handles nudNumeroNoches.ValueChanged

    End Sub

    ''' <summary>
    ''' Enter moves to quantity once a lookup has filled the concept. Otherwise it calls
    ''' gravarPartida, whose validation reports the missing concept and focuses it.
    ''' </summary>
    Private Sub txtReferenciaPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtReferenciaPartida.KeyPress
        If e.KeyChar = Chr(13) Then
            If txtConceptoPartida.Text <> "" Then
                txtCantidadPartida.Focus()
            Else
                gravarPartida()
            End If
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Stopped first so calculoCargos runs once per burst of changes to the night count.
    ''' </summary>
    Private Sub tmNunNoches_Tick(sender As Object, e As EventArgs) Handles tmNunNoches.Tick
        tmNunNoches.Stop()
        calculoCargos()
    End Sub
    Private Sub txtCliente_Click(sender As Object, e As EventArgs) Handles txtCliente.Click
        buscarcliente()
    End Sub
    Private Sub dtpFechaSalida_ValueChanged(sender As Object, e As EventArgs) Handles dtpFechaSalida.ValueChanged

    End Sub
    ''' <summary>
    ''' Departure is recomputed as entry plus the night count, so 3 nights put it three days after
    ''' entry. Restarting the timer delays the charge recalculation until the clicks stop.
    ''' </summary>
    Private Sub nudNumeroNoches_MouseUp(sender As Object, e As MouseEventArgs) Handles nudNumeroNoches.MouseUp
        dtpFechaSalida.Value = dtpFechaEntrada.Value.AddDays(nudNumeroNoches.Value)
        tmNunNoches.Stop()
        tmNunNoches.Start()
    End Sub
End Class
