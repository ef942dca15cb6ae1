''' <summary>
''' Lists pending documents for the current document type, shows the selected one's image, and
''' builds a proposed breakdown line from the ledger subaccount the user types. Loading records the
''' picture box's starting size before redimensionar runs, and that size is later passed to
''' interpretar. cargarActividades and cargarBuzon fill the activity combo and the document list.
''' cargarImagen and interpretar share the rwActividad and tbSujetos fields. cargarSubcuenta
''' resolves the typed account, reloads tbOperaciones when the document type changes, and fills
''' lvDesgloseAsiento with the counterpart account, the operation type and the VAT, surcharge and
''' withholding rates.
''' </summary>
Public Class frmInterpreteAsientoNeo
    ''' <summary>
    ''' Filled by cargarRwActividad for the chosen activity, then handed to cargarImagen each time a
    ''' document's image is shown.
    ''' </summary>
    Dim rwActividad As DataRow
    Dim tbSujetos As DataTable
    ''' <summary>
    ''' Fiscal operation types for the current txtTipoDocumento, loaded on demand by cargarSubcuenta
    ''' and read when the breakdown line is built.
    ''' </summary>
    Dim tbOperaciones As DataTable
    Friend pnMarcadorSeleccionado As Panel
    ''' <summary>
    ''' Picture box size taken at load, before redimensionar can change it, and passed to
    ''' interpretar as the reference dimensions.
    ''' </summary>
    Dim PBORIGEN_W As Decimal
    Dim PBORIGEN_H As Decimal

    Private Sub frmInterpreteAsientoNeo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PBORIGEN_W = pbInterprete.Width
        PBORIGEN_H = pbInterprete.Height
        redimensionar()
    End Sub

    Friend Sub cargarActividades(idActividad As Integer)
        Dim tbActividades As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = tbActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"

        ' An Integer compared with Nothing is compared with 0, so passing 0 (as
        ' cargarActividades(0) does) selects the first row flagged "principal" instead.
        If idActividad <> Nothing Then
            txtActividad.SelectedValue = idActividad
        Else
            For f = 0 To tbActividades.Rows.Count - 1
                If tbActividades.Rows(f)("principal") Then
                    txtActividad.SelectedValue = tbActividades.Rows(f)("id")
                    Exit For
                End If
            Next
        End If
        ' Reads the combo's value after the selection above; if no row is principal, this is
        ' whatever the binding selected by default.
        cargarRwActividad(rwActividad, txtActividad.SelectedValue)
    End Sub

    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        ' Binding the DataSource also raises this event, so only changes made while the user has
        ' the combo focused reload the activity row here.
        If txtActividad.Focused Then
            Dim idActividad As Integer = txtActividad.SelectedValue
            cargarRwActividad(rwActividad, idActividad)
        End If
    End Sub

    Friend Sub cargarBuzon()
        ' Subjects are reloaded with every refill of the list, so interpretar works with the set
        ' that matches the current document type.
        tbSujetos = modInterpreteNeo.cargarSujetos(txtTipoDocumento.Text)
        modInterpreteNeo.cargarBuzon(txtTipoDocumento.Text, lvBuzon)
        If lvBuzon.Items.Count > 0 Then
            lvBuzon.Items(0).Selected = True
            cargarImagen(0, lvBuzon, txtActividad, rwActividad)
            txtSubcuenta.Focus()
        End If
    End Sub

    Private Sub lvInterprete_Click(sender As Object, e As EventArgs) Handles lvBuzon.Click
        ' A nonzero count converts to True, so this runs only when an item is selected.
        If lvBuzon.SelectedItems.Count Then
            cargarImagen(lvBuzon.SelectedIndices(0), lvBuzon, txtActividad, rwActividad)
            pnControlesInterprete.Enabled = True
        End If
    End Sub

    Private Sub btnInterpretar_Click(sender As Object, e As EventArgs) Handles btnInterpretar.Click
        If lvBuzon.SelectedItems.Count Then
            Dim idx As Integer = lvBuzon.SelectedIndices(0)
            modInterpreteNeo.interpretar(tbSujetos, PBORIGEN_H, PBORIGEN_W, pbInterprete, idx)
        End If
    End Sub

    Private Sub frmInterpreteAsientoNeo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dispose()
    End Sub

    Friend Sub cargarSubcuenta()
        ' An empty account field resets the subaccount fields and defaults the date to today's day
        ' and month.
        If txtSubcuenta.Text <> "" Then
            txtSubcuenta.Text = formatoCuentaContable(txtSubcuenta.Text)
            Dim subcuenta As SubCuenta = modContabilidad.cargarSubcuenta(txtSubcuenta.Text)
            If Not IsNothing(subcuenta) Then
                lbIdSubcuenta.Text = subcuenta.Id
                lbIdSujeto.Text = subcuenta.Idorigen
                lbConceptoCuenta.Text = subcuenta.ConceptoCuenta
                txtConceptoSubcuenta.Text = subcuenta.ConceptoSubcuenta
                ' Worked out before txtTipoDocumento is overwritten on the next line; afterwards
                ' the comparison would always be equal.
                Dim recargarOperaciones As Boolean = IsNothing(tbOperaciones) OrElse txtTipoDocumento.Text <> subcuenta.TipoDocumento
                txtTipoDocumento.Text = subcuenta.TipoDocumento
                If recargarOperaciones Then cargarTipos_operacion()

                ' When the CIF query returns no rows, Rows(0) throws and the method exits, leaving
                ' the labels filled but the breakdown and focus untouched. Only the two invoice
                ' types look up a CIF.
                Try
                    Select Case txtTipoDocumento.Text
                        Case "Fact. Recibida"
                            lbCifSujeto.Text = consultar("SELECT gast_proveedores.cif FROM cont_subcuentas JOIN gast_proveedores ON cont_subcuentas.idorigen=gast_proveedores.id WHERE cont_subcuentas.id=" & lbIdSubcuenta.Text & "", bdEmpresaServer).Rows(0)(0)
                        Case "Fact. Expedida"
                            lbCifSujeto.Text = consultar("SELECT ing_clientes.cif FROM cont_subcuentas JOIN ing_clientes ON cont_subcuentas.idorigen=ing_clientes.id WHERE cont_subcuentas.id=" & lbIdSubcuenta.Text & "", bdEmpresaServer).Rows(0)(0)
                    End Select
                Catch ex As Exception
                    Exit Sub
                End Try

                gbInterprete.Text = "Subcuenta"

                'EDICION DEL AUTOCAPTURED
                If lbId.Text = "" Then
                    'DESGLOSEASIENTO
                    Dim contrapartida As SubCuenta = Nothing
                    ' These defaults come from the subaccount; only the fallback branch below
                    ' replaces the operation type.
                    Dim idTipoOperacion As Integer = subcuenta.Idtipooperacion
                    Dim tipoIva As String = subcuenta.Tipoiva
                    Dim rwTipoOperaciones() As DataRow

                    'Contrapartida
                    If subcuenta.Contrapartida <> "" Then
                        ' An explicit counterpart on the subaccount takes precedence and keeps the
                        ' subaccount's own operation type.
                        contrapartida = modContabilidad.cargarSubcuenta(subcuenta.Contrapartida)
                    Else
                        ' The fallback picks the counterpart by account prefix. For example,
                        ' "4000012" on a received invoice gives 600, any other prefix gives 629,
                        ' and both use type 10. Issued invoices give 700 for a 430 prefix,
                        ' otherwise 750, with type 1. Any other document type leaves contrapartida
                        ' Nothing, so no line is proposed.
                        Select Case txtTipoDocumento.Text
                            Case "Fact. Recibida"
                                If txtSubcuenta.Text.StartsWith("400") Then
                                    contrapartida = modContabilidad.cargarSubcuenta("600")
                                    idTipoOperacion = 10
                                Else
                                    contrapartida = modContabilidad.cargarSubcuenta("629")
                                    idTipoOperacion = 10
                                End If
                            Case "Fact. Expedida"
                                If txtSubcuenta.Text.StartsWith("430") Then
                                    contrapartida = modContabilidad.cargarSubcuenta("700")
                                    idTipoOperacion = 1
                                Else
                                    contrapartida = modContabilidad.cargarSubcuenta("750")
                                    idTipoOperacion = 1
                                End If
                        End Select
                    End If

                    'TipoOperacion
                    rwTipoOperaciones = tbOperaciones.Select(String.Format("id = {0}", idTipoOperacion))
                    ' An empty tax type falls back to the company's default.
                    If tipoIva = "" Then
                        tipoIva = RWEMPRESA("iva")
                    End If

                    'Valores
                    Dim iva As Decimal = ivaValor(tipoIva, formatoFechaDb(Date.Now.ToShortDateString))
                    Dim recargo As Decimal = 0
                    Dim retencion As Decimal = 0
                    If txtFecha.Text <> "" Then
                        ' Appends the lbejercicio text to the day/month typed in txtFecha to form
                        ' the date used for every rate lookup.
                        Dim fecha As String = txtFecha.Text & lbejercicio.Text
                        iva = ivaValor(tipoIva, formatoFechaDb(fecha))
                        ' The surcharge is derived from the VAT rate just found, and only for
                        ' subaccounts flagged with Recargo.
                        If subcuenta.Recargo Then recargo = recargoValor(iva, formatoFechaDb(fecha), "")
                        If subcuenta.Tiporetencion <> "" Then retencion = retencionValor(subcuenta.Tiporetencion, formatoFechaDb(fecha))
                    End If

                    'Tabla Modelos
                    Dim tbModelos As String = subcuenta.Modelos

                    'Rellenar
                    ' Every value is written to Items(0), so the list is cleared first. No row is
                    ' proposed when no counterpart was found above.
                    lvDesgloseAsiento.Items.Clear()
                    If Not IsNothing(contrapartida) Then
                    With lvDesgloseAsiento
                        .Items.Add(contrapartida.Id)
                        .Items(0).SubItems.Add("(" & contrapartida.Subcuenta & ") " & contrapartida.ConceptoSubcuenta)
                        .Items(0).SubItems.Add(rwTipoOperaciones(0)("id"))
                        .Items(0).SubItems.Add(rwTipoOperaciones(0)("descripcion"))

                        .Items(0).SubItems.Add("")
                        ' Rate columns alternate with blank columns. Comparing a Decimal with
                        ' Nothing compares it with 0, so a zero rate is shown as an empty cell
                        ' rather than "0,00".
                        If iva <> Nothing Then .Items(0).SubItems.Add(FormatNumber(iva)) Else .Items(0).SubItems.Add("")
                        .Items(0).SubItems.Add("")
                        If recargo <> Nothing Then .Items(0).SubItems.Add(FormatNumber(recargo)) Else .Items(0).SubItems.Add("")
                        .Items(0).SubItems.Add("")
                        If retencion <> Nothing Then .Items(0).SubItems.Add(FormatNumber(retencion)) Else .Items(0).SubItems.Add("")
                        .Items(0).SubItems.Add("")
                        .Items(0).SubItems.Add(tbModelos)
                    End With
                    End If
                End If
                ' After a successful lookup the cursor moves on to the date field.
                txtFecha.Focus()
            Else
                ' An unknown account clears the visible fields and returns focus so the user can
                ' type it again.
                txtSubcuenta.Text = ""
                lbConceptoCuenta.Text = ""
                txtConceptoSubcuenta.Text = ""
                txtTipoDocumento.Text = ""
                txtSubcuenta.Focus()
            End If
        Else
            lbIdSubcuenta.Text = ""
            lbIdSujeto.Text = ""
            txtSubcuenta.Text = ""
            lbConceptoCuenta.Text = ""
            txtConceptoSubcuenta.Text = ""
            txtFecha.Text = Format(Date.Now, "dd/MM")
            txtSubcuenta.Focus()
        End If

    End Sub

    Friend Sub abrirAsientoRegistrado(fila As Integer)
        ' Column 4 holds the registered entry's id; an empty cell means the document has no entry
        ' yet.
        If lvBuzon.Items(fila).SubItems(4).Text <> "" Then

            Dim idAsiento As Integer = lvBuzon.Items(fila).SubItems(4).Text

            ' The default form instance is loaded with the entry and opened modally. lbDestino
            ' records this form as the caller, and cargarActividades(0) selects the principal
            ' activity.
            With frmEditarAsiento
                .Text = "Modificar Asiento"
                .cargarActividades(0)
                .cargarAsiento(idAsiento, 0, False)
                .lbDestino.Text = "AsientoInterpreteNeo"
                .ShowDialog()
            End With

        End If
    End Sub

    Friend Shared Sub calcularPorTotal()
    End Sub


    Friend Sub cargarTipos_operacion()
        ' Backslashes and single quotes are doubled so that a document type containing them stays
        ' inside the SQL string literal; rows come back in id order.
        tbOperaciones = consultar("SELECT * FROM operaciones_fiscales WHERE origen='" & txtTipoDocumento.Text.Replace("\", "\\").Replace("'", "''") & "' ORDER BY id ", bdComunServer)
    End Sub


    Private Sub lvBuzon_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvBuzon.SelectedIndexChanged
    End Sub

    Private Sub txtFecha_TextChanged(sender As Object, e As EventArgs) Handles txtFecha.TextChanged

    End Sub

    Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged

    End Sub
End Class
