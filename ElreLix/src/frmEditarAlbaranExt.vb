' Edits one note: its header fields, the client found by CIF, the lines in lvListado and the
' totals grouped by rate in lvTotales. Any change to the lines goes through mostarFila or
' eliminarPartida, and both call calcularTotal, so lvTotales always matches the lines. gravar
' reads both lists, writes the header row and then replaces all stored lines, with lbId holding
' the stored id (empty for a new note). Printing, PDF export, e-mail and closing the form all call
' gravar first unless chBloqueo is checked. After that they work from the id in lbId. The line,
' client and budget pickers are opened as modal dialogs with their fields preset here.
Imports ElreLix.modConexionServer
Imports ElreLix.modFunciones_comunes
Imports ElreLix.modEjecuciones
Imports ElreLix.modProcesos
Imports ElreLix.modComunes

Imports System.IO
Imports System.Threading


''' <summary>
''' Hidden labels hold this form's state. lbId is the note id, lbidcliente is the client id and
''' lbejercicio is the "/yyyy" year suffix that is added to the "dd/MM" in txtFecha to build a full
''' date.
''' </summary>
Public Class frmEditarAlbaranExt

    ''' <summary>
    ''' Doubles each backslash and each single quote so the value can sit inside a quoted SQL
    ''' literal. For example, a\b'c becomes a\\b''c. Backslashes are replaced first so that the
    ''' quote doubling is not affected.
    ''' </summary>
    Private Function textoSql(ByVal valor As String) As String
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Fills the specifications box from the active company's row. If there is no row or the column
    ''' is null, the designer text stays.
    ''' </summary>
    Private Sub frmEditarAlbaranExt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim tbl = consultar("SELECT * FROM empresas WHERE id= " & IDEMPRESAACTIVA & "", bdComunServer)
        If tbl.Rows.Count > 0 Then
            If IsDBNull(tbl.Rows(0).Item("escificacionalbaran")) = False Then
                txtEspecificaciones.Text = tbl.Rows(0).Item("escificacionalbaran")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Binds the activity combo to the shared activity table. The selection is set only after
    ''' ValueMember, so that SelectedValue matches on the id column.
    ''' </summary>
    Friend Sub cargarActividades(ByVal actividad As Integer)
        Dim tbl = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = tbl
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"

        txtActividad.SelectedValue = actividad
    End Sub
    Friend Sub numeroAlbaran()
        ' Takes the next number as MAX+1 among notes of the same year and series whose papelera is
        ' 0. The year comes from the rebuilt full date, and the range runs from the first to the
        ' last day of that year.
        Dim tbl = consultar("SELECT MAX(numero)+1 maxNumero FROM ing_albaranes WHERE fecha BETWEEN '" & Format(CDate(txtFecha.Text + lbejercicio.Text), "yyyy") & "-01-1' AND '" & Format(CDate(txtFecha.Text + lbejercicio.Text), "yyyy") & "-12-31' AND serie='" & textoSql(txtSerie.Text) & "'  AND papelera=0", bdEmpresaServer).Rows(0)

        ' MAX over no rows gives NULL, so the first note of a year and series gets 1. If the
        ' current maximum is 41, the result is 42.
        If IsDBNull(tbl("maxNumero")) = False Then
            txtNumero.Text = tbl("maxNumero")
        Else
            txtNumero.Text = 1
        End If

    End Sub
    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        buscarListaClientes()
    End Sub
    ''' <summary>
    ''' Used by both the search button and F4 in the CIF box. lbDestino is set to "editaralbaranExt"
    ''' before the list is shown modally.
    ''' </summary>
    Sub buscarListaClientes()
        With frmListadoClientes
            .lbDestino.Text = "editaralbaranExt"
            .ShowDialog()
        End With
    End Sub
    ''' <summary>
    ''' Looks up the client by exact CIF and fills the id, the trade-name list, the name, the
    ''' address, the CIF and the surcharge flag. Nothing happens when the CIF box is empty.
    ''' </summary>
    Sub cargarCliente()
        If txtCif.Text <> "" Then
            Dim tbl = consultar("SELECT * FROM ing_clientes WHERE cif='" & textoSql(txtCif.Text) & "'", bdEmpresaServer)

            If tbl.Rows.Count <> 0 Then
                lbidcliente.Text = tbl.Rows(0).Item("id")

                ' The trade-name combo is rebound on every lookup. Anything that selects a
                ' specific trade name, such as cargarAlbaran, must run after this.
                Dim tblClientesLocales = consultar("SELECT * FROM ing_clientes_locales WHERE idcliente=" & tbl.Rows(0).Item("id") & "", bdEmpresaServer)
                txtNombreComercial.DataSource = tblClientesLocales
                txtNombreComercial.ValueMember = "id"
                txtNombreComercial.DisplayMember = "nombrecomercial"

                lbCliente.Text = tbl.Rows(0).Item("nombre") & " " & tbl.Rows(0).Item("apellido1") & " " & tbl.Rows(0).Item("apellido2")

                ' The address is built piece by piece and only non-empty parts are added. With via
                ' V, direccion D, numero N, escalera E, piso P and puerta Q, the result is "V D, N
                ' Esc:E - PQ".
                lbdireccion.Text = ""
                lbPoblacion.Text = ""
                If tbl.Rows(0).Item("via") <> "" Then
                    lbdireccion.Text = tbl.Rows(0).Item("via")
                End If

                If tbl.Rows(0).Item("direccion") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & " " & tbl.Rows(0).Item("direccion")
                End If

                If tbl.Rows(0).Item("numero") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & ", " & tbl.Rows(0).Item("numero")
                End If

                If tbl.Rows(0).Item("escalera") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & " Esc:" & tbl.Rows(0).Item("escalera")
                End If

                If tbl.Rows(0).Item("piso") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & " - " & tbl.Rows(0).Item("piso")
                End If

                If tbl.Rows(0).Item("puerta") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & tbl.Rows(0).Item("puerta")
                End If

                ' The second line is built the same way. Postcode C, town T and province R give "C
                ' T (R)".
                If tbl.Rows(0).Item("codigopostal") <> "" Then
                    lbPoblacion.Text = tbl.Rows(0).Item("codigopostal")
                End If

                If tbl.Rows(0).Item("poblacion") <> "" Then
                    lbPoblacion.Text = lbPoblacion.Text & " " & tbl.Rows(0).Item("poblacion")
                End If

                If tbl.Rows(0).Item("provincia") <> "" Then
                    lbPoblacion.Text = lbPoblacion.Text & " (" & tbl.Rows(0).Item("provincia") & ")"
                End If

                ' The country is added only when it is set and is not "ESPAÑA".
                If tbl.Rows(0).Item("pais") <> "" And tbl.Rows(0).Item("pais") <> "ESPAÑA" Then
                    lbPoblacion.Text = lbPoblacion.Text & " " & tbl.Rows(0).Item("pais")
                End If


                lbCif.Text = tbl.Rows(0).Item("cif")


                ' A change here fires chRecargo_CheckedChanged, which recomputes the totals with
                ' or without surcharge.
                chRecargo.Checked = tbl.Rows(0).Item("recargo")

                btnAñadirPartida.Focus()

            Else
                ' If the user says yes, the client editor opens with the CIF preset. After it
                ' closes, cargarClient runs again on the same CIF, so the prompt keeps coming back
                ' until the client exists or the user answers No.
                If MsgBox("Cliente no encontrado, ¿Desea crearlo?", vbYesNo + vbInformation, "Aviso") = vbYes Then

                    With frmEditarCliente
                        .cargarVias()
                        .cargarPaises()
                        .txtFormaPago.Text = "EFECTIVO"
                        .txtPais.Text = "ESPAÑA"

                        .txtCif.Text = txtCif.Text
                        .ShowDialog()
                        cargarCliente()
                    End With
                End If
            End If
        End If
    End Sub

    Private Sub txtCif_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCif.KeyDown
        Select Case e.KeyCode

            Case Keys.F4

                buscarListaClientes()
        End Select
    End Sub

    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        ' Each time focus leaves the CIF box, the CIF goes through letraCif and the client is
        ' reloaded, which also rebinds the trade-name list.
        txtCif.Text = letraCif(txtCif.Text)

        cargarCliente()
    End Sub

    ''' <summary>
    ''' A client must be loaded first. The line dialog then gets the note's full date and the
    ''' default IVA and retention values looked up for that date.
    ''' </summary>
    Private Sub btnAñadirPartida_Click(sender As Object, e As EventArgs) Handles btnAñadirPartida.Click


        If lbidcliente.Text = "" Then
            MsgBox("Ponga primero los datos del cliente", MsgBoxStyle.Information, "Aviso")
            txtCif.Focus()
            Return
        End If


        With frmEditarPartidasalbaranExt
            .lbFecha.Text = txtFecha.Text + lbejercicio.Text
            .cargarIvasRetenciones()

            .txtIva.Text = ivaValor("GENERAL", formatoFechaDb(CDate(txtFecha.Text + lbejercicio.Text).ToShortDateString))
            .txtRet.Text = retencionValor("", formatoFechaDb(CDate(txtFecha.Text + lbejercicio.Text).ToShortDateString))

            .ShowDialog()

        End With

    End Sub

    ''' <summary>
    ''' Adds a new row when strFila is empty. Otherwise strFila is the index of the row to
    ''' overwrite. The column order is: 0 reference, 1 concept, 2 detail, 3 quantity, 4 price, 5
    ''' subtotal, 6 discount, 7 total, 8 IVA %, 9 retention %, 10 product id.
    ''' </summary>
    Friend Sub mostarFila(ByVal strFila As String, ByVal referencia As String, ByVal concepto As String, ByVal detalle As String, ByVal cantidad As Double, ByVal precio As Double, ByVal subtotal As Double, ByVal dto As Double, ByVal total As Double, ByVal iva As Double, ByVal ret As Double, ByVal idProducto As Integer)
        If strFila = "" Then
            Dim iUlt As Integer = lvListado.Items.Count
            lvListado.Items.Add(referencia)
            lvListado.Items(iUlt).SubItems.Add(concepto)
            lvListado.Items(iUlt).SubItems.Add(detalle)
            ' A zero amount is shown as an empty cell. calcularTotal, modificarPartida and gravar
            ' all read an empty cell back as 0.
            If cantidad <> 0 Then lvListado.Items(iUlt).SubItems.Add(FormatNumber(cantidad)) Else lvListado.Items(iUlt).SubItems.Add("")
            If precio <> 0 Then lvListado.Items(iUlt).SubItems.Add(FormatNumber(precio)) Else lvListado.Items(iUlt).SubItems.Add("")
            If subtotal <> 0 Then lvListado.Items(iUlt).SubItems.Add(FormatNumber(subtotal)) Else lvListado.Items(iUlt).SubItems.Add("")
            If dto <> 0 Then lvListado.Items(iUlt).SubItems.Add(FormatNumber(dto)) Else lvListado.Items(iUlt).SubItems.Add("")
            If total <> 0 Then lvListado.Items(iUlt).SubItems.Add(FormatNumber(total)) Else lvListado.Items(iUlt).SubItems.Add("")
            If iva <> 0 Then lvListado.Items(iUlt).SubItems.Add(FormatNumber(iva)) Else lvListado.Items(iUlt).SubItems.Add("")
            If ret <> 0 Then lvListado.Items(iUlt).SubItems.Add(FormatNumber(ret)) Else lvListado.Items(iUlt).SubItems.Add("")
            ' The product id is always written as text, including 0. gravar converts it back with
            ' CInt.
            lvListado.Items(iUlt).SubItems.Add(idProducto)
        Else
            ' This index is the row number that modificarPartida puts in the dialog's lbFila.
            Dim iUlt As Integer = CInt(strFila)

            lvListado.Items(iUlt).Text = referencia
            lvListado.Items(iUlt).SubItems(1).Text = concepto
            lvListado.Items(iUlt).SubItems(2).Text = detalle
            If cantidad <> 0 Then lvListado.Items(iUlt).SubItems(3).Text = FormatNumber(cantidad) Else lvListado.Items(iUlt).SubItems(3).Text = ""
            If precio <> 0 Then lvListado.Items(iUlt).SubItems(4).Text = FormatNumber(precio) Else lvListado.Items(iUlt).SubItems(4).Text = ""
            If subtotal <> 0 Then lvListado.Items(iUlt).SubItems(5).Text = FormatNumber(subtotal) Else lvListado.Items(iUlt).SubItems(5).Text = ""
            If dto <> 0 Then lvListado.Items(iUlt).SubItems(6).Text = FormatNumber(dto) Else lvListado.Items(iUlt).SubItems(6).Text = ""
            If total <> 0 Then lvListado.Items(iUlt).SubItems(7).Text = FormatNumber(total) Else lvListado.Items(iUlt).SubItems(7).Text = ""
            If iva <> 0 Then lvListado.Items(iUlt).SubItems(8).Text = FormatNumber(iva) Else lvListado.Items(iUlt).SubItems(8).Text = ""
            If ret <> 0 Then lvListado.Items(iUlt).SubItems(9).Text = FormatNumber(ret) Else lvListado.Items(iUlt).SubItems(9).Text = ""
            lvListado.Items(iUlt).SubItems(10).Text = idProducto
        End If
        ' The totals are recomputed after every added or changed row, so lvTotales never lags
        ' behind lvListado.
        calcularTotal()
    End Sub
    ''' <summary>
    ''' Loads the note whose id is in lbId. The order is: header, then client, then lines, then
    ''' signature.
    ''' </summary>
    Friend Sub cargarAlbaran()
        Dim tbl = consultar("SELECT * FROM  ing_albaranes  WHERE Id=" & lbId.Text & "", bdEmpresaServer).Rows(0)

        ' Setting chFacturado fires chFacturado_CheckedChanged. Since lbId is already set, that
        ' handler writes the state straight back to the row. Any state value other than the two
        ' handled here leaves the checkbox unchanged.
        If IsDBNull(tbl.Item("estado")) = False Then
            Dim estado = tbl.Item("estado")
            Select Case estado
                Case "FACTURADO"
                    chFacturado.Checked = True
                Case "PTE DE FACTURAR"
                    chFacturado.Checked = False
            End Select
        End If

        ' The date is split into "dd/MM" and "/yyyy". Every later use joins the two back together
        ' before CDate.
        txtFecha.Text = Format(CDate(tbl.Item("fecha")), "dd/MM")

        lbejercicio.Text = "/" & Format(CDate(tbl.Item("fecha")), "yyyy")

        txtNumero.Text = tbl.Item("numero")
        If IsDBNull(tbl.Item("serie")) = False Then txtSerie.Text = tbl.Item("serie")

        txtCif.Text = tbl.Item("cif")
        ' cargarCliente must run before the trade-name selection and the surcharge flag below. It
        ' rebinds txtNombreComercial and sets chRecargo from the client's own row.
        cargarCliente()

        If IsDBNull(tbl.Item("idclientelocal")) = False Then txtNombreComercial.SelectedValue = tbl.Item("idclientelocal")
        If IsDBNull(tbl.Item("obra")) = False Then txtObra.Text = tbl.Item("obra")
        ' The surcharge flag follows the note's stored value rather than the client's own flag.
        chRecargo.Checked = (tbl.Item("recargo") <> 0)

        ' Lines come back in their stored orden. gravar writes orden as the list position, so the
        ' row order set with Ctrl+Up/Down is kept.
        Dim tblPartidas = consultar("SELECT * FROM ing_albaranespartidas WHERE idalbaran=" & lbId.Text & " ORDER BY orden, id", bdEmpresaServer)
        ' The list is cleared first because mostarFila with an empty strFila always appends.
        lvListado.Items.Clear()
        For i As Integer = 0 To tblPartidas.Rows.Count - 1
            Dim referencia As String = tblPartidas.Rows(i).Item("referencia")
            Dim concepto As String = tblPartidas.Rows(i).Item("concepto")

            Dim detalle = ""
            If IsDBNull(tblPartidas.Rows(i).Item("detalle")) = False Then detalle = tblPartidas.Rows(i).Item("detalle")

            Dim cantidad As Double
            If IsDBNull(tblPartidas.Rows(i).Item("cantidad")) = False Then cantidad = tblPartidas.Rows(i).Item("cantidad")

            Dim precio As Double
            If IsDBNull(tblPartidas.Rows(i).Item("precio")) = False Then precio = tblPartidas.Rows(i).Item("precio")

            Dim subtotal As Double
            If IsDBNull(tblPartidas.Rows(i).Item("subtotal")) = False Then subtotal = tblPartidas.Rows(i).Item("subtotal")

            Dim dto As Double
            If IsDBNull(tblPartidas.Rows(i).Item("dto")) = False Then dto = tblPartidas.Rows(i).Item("dto")

            Dim total As Double
            If IsDBNull(tblPartidas.Rows(i).Item("total")) = False Then total = tblPartidas.Rows(i).Item("total")

            Dim iva As Double
            If IsDBNull(tblPartidas.Rows(i).Item("iva")) = False Then iva = tblPartidas.Rows(i).Item("iva")

            Dim ret As Double
            If IsDBNull(tblPartidas.Rows(i).Item("retencion")) = False Then ret = tblPartidas.Rows(i).Item("retencion")

            Dim idProducto As Integer = 0
            If IsDBNull(tblPartidas.Rows(i).Item("idproducto")) = False Then idProducto = tblPartidas.Rows(i).Item("idproducto")

            ' Each added row triggers a full calcularTotal pass over all rows added so far.
            mostarFila("", referencia, concepto, detalle, cantidad, precio, subtotal, dto, total, iva, ret, idProducto)

        Next
        ' With no lines the index is -1 and the exception is ignored, so an empty note still
        ' loads.
        Try
            lvListado.Items(lvListado.Items.Count - 1).EnsureVisible()
        Catch ex As Exception

        End Try

        ' A stored signature shows the signature box. GroupBox5 is shifted right and it and the
        ' specifications box are narrowed by the box's width to make room. The lock checkbox is
        ' hidden but its Checked value stays as it is.
        If IsDBNull(tbl.Item("firmaCliente")) = False Then
            GroupBox5.Left = GroupBox5.Left + gbFirmaCliente.Width
            GroupBox5.Width = GroupBox5.Width - gbFirmaCliente.Width
            txtEspecificaciones.Width = txtEspecificaciones.Width - gbFirmaCliente.Width
            gbFirmaCliente.Visible = True
            pbFirma.Image = Base64ToImage(tbl.Item("firmaCliente"))
            chBloqueo.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Groups lines by the same IVA %, surcharge % and retention %. lvTotales columns are: 1 base,
    ''' 2 IVA %, 3 IVA amount, 4 surcharge %, 5 surcharge amount, 6 retention %, 7 retention amount
    ''' (negative), 8 group total. Example: lines of 100 and 50 at 21% IVA and 15% retention give
    ''' base 150, IVA 31.5, retention -22.5 and a total of 159.
    ''' </summary>
    Private Sub calcularTotal()
        Dim recargo As Boolean = chRecargo.Checked

        lvTotales.Items.Clear()
        For i As Integer = 0 To lvListado.Items.Count - 1
            Dim total As Double
            If lvListado.Items(i).SubItems(7).Text <> "" Then total = CDbl(lvListado.Items(i).SubItems(7).Text) Else total = 0
            Dim iva As Double
            If lvListado.Items(i).SubItems(8).Text <> "" Then iva = CDbl(lvListado.Items(i).SubItems(8).Text) Else iva = 0
            Dim recar As Double
            ' The surcharge percent is looked up for each line from its IVA % and the note's date.
            ' It is 0 when the checkbox is clear, so then all lines group by IVA and retention
            ' alone.
            If recargo = True Then recar = recargoValor(iva, formatoFechaDb(CDate(txtFecha.Text + lbejercicio.Text)), 0) Else recar = 0
            Dim ret As Double
            If lvListado.Items(i).SubItems(9).Text <> "" Then ret = CDbl(lvListado.Items(i).SubItems(9).Text) Else ret = 0

            Dim enc As Boolean = False
            For z As Integer = 0 To lvTotales.Items.Count - 1
                Dim iTotalG As Double
                ' Group values are read back from their formatted text, so each group's base
                ' builds up from the displayed, rounded figures.
                If lvTotales.Items(z).SubItems(1).Text <> "" Then iTotalG = CDbl(lvTotales.Items(z).SubItems(1).Text) Else iTotalG = 0
                Dim iIvaG As Double
                If lvTotales.Items(z).SubItems(2).Text <> "" Then iIvaG = CDbl(lvTotales.Items(z).SubItems(2).Text) Else iIvaG = 0
                Dim iCuotaIvaG As Double
                ' Column 4 holds the group's surcharge percent, and this value is compared with
                ' the line's surcharge percent below.
                If lvTotales.Items(z).SubItems(4).Text <> "" Then iCuotaIvaG = CDbl(lvTotales.Items(z).SubItems(4).Text) Else iCuotaIvaG = 0
                Dim iRetG As Double
                If lvTotales.Items(z).SubItems(6).Text <> "" Then iRetG = CDbl(lvTotales.Items(z).SubItems(6).Text) Else iRetG = 0

                If iva = iIvaG And recar = iCuotaIvaG And ret = iRetG Then
                    iTotalG = iTotalG + total

                    ' The group amounts are recomputed from the new group base rather than added
                    ' line by line.
                    Dim iCuotaIva = iTotalG * iIvaG / 100
                    Dim iCuotaRecar = iTotalG * iCuotaIvaG / 100
                    Dim iRetencion = -1 * (iTotalG * iRetG / 100)


                    If iTotalG <> 0 Then lvTotales.Items(z).SubItems(1).Text = FormatNumber(iTotalG) Else lvTotales.Items(z).SubItems(1).Text = ""
                    If iCuotaIva <> 0 Then lvTotales.Items(z).SubItems(3).Text = FormatNumber(iCuotaIva) Else lvTotales.Items(z).SubItems(3).Text = ""
                    If iCuotaRecar <> 0 Then lvTotales.Items(z).SubItems(5).Text = FormatNumber(iCuotaRecar) Else lvTotales.Items(z).SubItems(5).Text = ""
                    If iRetencion <> 0 Then lvTotales.Items(z).SubItems(7).Text = FormatNumber(iRetencion) Else lvTotales.Items(z).SubItems(7).Text = ""
                    lvTotales.Items(z).SubItems(8).Text = FormatNumber(iTotalG + iCuotaIva + iCuotaRecar + iRetencion)

                    enc = True
                    Exit For
                End If
            Next
            ' No group has this combination yet, so a new group row is added with its amounts
            ' computed from this one line.
            If enc = False Then
                Dim iCuotaIva = total * iva / 100
                Dim iCuotaRecar = total * recar / 100
                Dim iRetencion = -1 * total * ret / 100

                Dim itmUltimo As Integer = lvTotales.Items.Count
                lvTotales.Items.Add("")
                If total <> 0 Then lvTotales.Items(itmUltimo).SubItems.Add(FormatNumber(total)) Else lvTotales.Items(itmUltimo).SubItems.Add("")
                If iva <> 0 Then lvTotales.Items(itmUltimo).SubItems.Add(FormatNumber(iva)) Else lvTotales.Items(itmUltimo).SubItems.Add("")
                If iCuotaIva <> 0 Then lvTotales.Items(itmUltimo).SubItems.Add(FormatNumber(iCuotaIva)) Else lvTotales.Items(itmUltimo).SubItems.Add("")
                If recar <> 0 Then lvTotales.Items(itmUltimo).SubItems.Add(FormatNumber(recar)) Else lvTotales.Items(itmUltimo).SubItems.Add("")
                If iCuotaRecar <> 0 Then lvTotales.Items(itmUltimo).SubItems.Add(FormatNumber(iCuotaRecar)) Else lvTotales.Items(itmUltimo).SubItems.Add("")
                If ret <> 0 Then lvTotales.Items(itmUltimo).SubItems.Add(FormatNumber(ret)) Else lvTotales.Items(itmUltimo).SubItems.Add("")
                If iRetencion <> 0 Then lvTotales.Items(itmUltimo).SubItems.Add(FormatNumber(iRetencion)) Else lvTotales.Items(itmUltimo).SubItems.Add("")

                lvTotales.Items(itmUltimo).SubItems.Add(FormatNumber(total + iCuotaIva + iCuotaRecar + iRetencion))
            End If
        Next

        ' Column 8 is always formatted, even when it is zero, so CDbl never gets an empty cell
        ' here. With no groups the total is 0.
        Dim dTotalAlbaran As Double
        For i As Integer = 0 To lvTotales.Items.Count - 1
            dTotalAlbaran = dTotalAlbaran + CDbl(lvTotales.Items(i).SubItems(8).Text)
        Next
        txtTotal.Text = FormatNumber(dTotalAlbaran)

    End Sub
    Private Sub chRecargo_CheckedChanged(sender As Object, e As EventArgs) Handles chRecargo.CheckedChanged
        calcularTotal()
    End Sub

    Private Sub btnModificarPartida_Click(sender As Object, e As EventArgs) Handles btnModificarPartida.Click
        modificarPartida()
    End Sub
    ''' <summary>
    ''' Fills the line dialog from the first selected row. lbFila carries that row's index so the
    ''' edited values can go back to the same row. The subtotal and total columns are not copied,
    ''' because calcularPartida runs before the dialog is shown.
    ''' </summary>
    Private Sub modificarPartida()
        If lvListado.SelectedIndices.Count <> 0 Then
            With frmEditarPartidasalbaranExt
                .lbFecha.Text = txtFecha.Text + lbejercicio.Text
                .cargarIvasRetenciones()


                Dim i As Integer = lvListado.SelectedIndices(0)
                .lbFila.Text = CStr(i)
                .txtReferencia.Text = lvListado.Items(i).Text
                .txtConcepto.Text = lvListado.Items(i).SubItems(1).Text
                .txtDetalle.Text = lvListado.Items(i).SubItems(2).Text
                .txtCantidad.Text = lvListado.Items(i).SubItems(3).Text
                .txtPrecio.Text = lvListado.Items(i).SubItems(4).Text
                .txtDto.Text = lvListado.Items(i).SubItems(6).Text
                .txtIva.Text = lvListado.Items(i).SubItems(8).Text
                .txtRet.Text = lvListado.Items(i).SubItems(9).Text
                .lbIdProducto.Text = lvListado.Items(i).SubItems(10).Text
                .calcularPartida()
                .ShowDialog()
            End With
        End If
    End Sub

    Private Sub btnEliminarPartida_Click(sender As Object, e As EventArgs) Handles btnEliminarPartida.Click
        eliminarPartida()
    End Sub
    ''' <summary>
    ''' Removes only the first selected row, after confirmation, and recomputes the totals.
    ''' </summary>
    Private Sub eliminarPartida()
        If lvListado.SelectedIndices.Count <> 0 Then
            If MsgBox("¿Esta seguro que quiere borrar la partida seleccionada?", vbYesNo + vbInformation, "Aviso") = vbYes Then

                Dim i As Integer = lvListado.SelectedIndices(0)
                lvListado.Items.RemoveAt(i)
                lvListado.Refresh()
                calcularTotal()
            End If
        End If
    End Sub

    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        ' Reordering reacts only when there are at least two rows; Delete also removes a single row.
        If lvListado.Items.Count > 1 OrElse e.KeyData = Keys.Delete Then
            Select Case e.KeyData
                Case Keys.Delete
                    eliminarPartida()
                ' KeyData must equal Ctrl plus the arrow exactly, so Shift or Alt held as well
                ' does nothing.
                Case Keys.Control Or Keys.Up
                    MoverSeleccion(Function(index) index = 0,
                             Function(index) index - 1)
                Case Keys.Control Or Keys.Down
                    MoverSeleccion(Function(index) index = lvListado.Items.Count - 1,
                           Function(index) index + 1)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' validacion returns True at the edge (first row for up, last row for down) and stops the
    ''' move. operacion gives the target index. The same ListViewItem is removed and put back at the
    ''' target, which moves it one place.
    ''' </summary>
    Private Sub MoverSeleccion(validacion As Func(Of Integer, Boolean),
                        operacion As Func(Of Integer, Integer))

        If lvListado.SelectedItems.Count = 0 Then Return
        Dim itemSelec = lvListado.SelectedItems(0)

        If validacion(itemSelec.Index) Then Return

        Dim index = operacion(itemSelec.Index)

        lvListado.Items.RemoveAt(itemSelec.Index)
        lvListado.Items.Insert(index, itemSelec)

        lvListado.Focus()
        ' Focus and selection are restored so that repeated key presses keep moving the same row.
        ' The totals are not recomputed, because grouping does not depend on row order.
        lvListado.Items(index).Selected = True
    End Sub
    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarPartida()
    End Sub
    ''' <summary>
    ''' Checking the box disables the four group boxes. Unchecking enables them and hides the
    ''' checkbox, so it cannot be locked again from here. While it is checked, printing, PDF, e-mail
    ''' and closing all skip gravar.
    ''' </summary>
    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        Dim bloquear As Boolean = True

        If chBloqueo.Checked = bloquear Then
            gb1.Enabled = False
            gb2.Enabled = False
            gb3.Enabled = False
            gb4.Enabled = False
        Else
            gb1.Enabled = True
            gb2.Enabled = True
            gb3.Enabled = True
            gb4.Enabled = True
            chBloqueo.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The first press makes the specifications box editable. The second press discards edits by
    ''' reloading the company's stored text and making the box read-only again. Saved edits reach
    ''' the company row only through gravar.
    ''' </summary>
    Private Sub btnModificarEspecificaciones_Click(sender As Object, e As EventArgs) Handles btnModificarEspecificaciones.Click
        If txtEspecificaciones.ReadOnly = True Then
            With txtEspecificaciones
                .BorderStyle = BorderStyle.Fixed3D
                .BackColor = SystemColors.Window
                .ReadOnly = False
                .Focus()
            End With
            btnModificarEspecificaciones.Image = My.Resources.dialog_cancel_5

        Else
            With txtEspecificaciones
                Dim tblEmpresa = consultar("SELECT * FROM empresas WHERE id= " & IDEMPRESAACTIVA & "", bdComunServer).Rows(0)
                If IsDBNull(tblEmpresa.Item("escificacionalbaran")) = False Then txtEspecificaciones.Text = tblEmpresa.Item("escificacionalbaran") Else txtEspecificaciones.Text = ""
                .BorderStyle = BorderStyle.None
                .BackColor = Me.BackColor
                .ReadOnly = True
                .Focus()
            End With
            btnModificarEspecificaciones.Image = My.Resources.draw_freehand

        End If
    End Sub

    ''' <summary>
    ''' gravar does nothing for a new note with no lines. In that case lbId stays empty and there is
    ''' nothing to print.
    ''' </summary>
    Private Sub btmImprimir_Click(sender As Object, e As EventArgs) Handles btmImprimir.Click
        If chBloqueo.Checked = False Then gravar()
        If lbId.Text = "" Then Exit Sub

        albaranExt(CInt(lbId.Text), 1)
    End Sub

    ''' <summary>
    ''' Saves first, like printing, then exports the stored note to PDF.
    ''' </summary>
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        If chBloqueo.Checked = False Then gravar()
        If lbId.Text = "" Then Exit Sub


        Dim opcionespdf As String = "Guardar"

        ' The company setting in RWCONTROL can override the default "Guardar". Only "Guardar" asks
        ' for a file name. Any other option passes just ".pdf" as the name.
        If IsDBNull(RWCONTROL("opcionespdf")) = False Then
            opcionespdf = RWCONTROL("opcionespdf")
        End If


        Dim strNombreDoc As String = ""
        If opcionespdf = "Guardar" Then
            With sfdPdf
                .Filter = ""
                .Title = "Impresion de albaran en PDF"
                .FileName = "Albaran Num. " & txtNumero.Text & " " & txtNombreComercial.Text
                If .ShowDialog() <> DialogResult.OK Then Exit Sub
                If .FileName <> "" Then
                    strNombreDoc = sfdPdf.FileName
                End If
            End With
        End If

        ' ".pdf" is always added to the chosen name.
        albaranExPdf(CInt(lbId.Text), strNombreDoc & ".pdf", opcionespdf)

    End Sub

    Private Sub btnEnviarEmail_Click(sender As Object, e As EventArgs) Handles btnEnviarEmail.Click
        If chBloqueo.Checked = False Then gravar()

        If lbId.Text <> "" Then
            ' Keeps asking until the company row has a sender address, a server and a password,
            ' rereading the row after each edit. Answering No stops the whole send.
            Dim tblEmpresa = consultar("SELECT * FROM  empresas WHERE id=" & frmPrincipal.lbId.Text & "", bdComunServer).Rows(0)
            While tblEmpresa("email") = "" Or tblEmpresa("emailservidor") = "" Or tblEmpresa("emailclave") = ""
                If MsgBox("La empresa " & tblEmpresa("nombre") & " configurado correctamente email, ¿Desea configurarlo ahora?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = vbYes Then
                    With frmEditarEmpresa
                        .cargarVias()
                        .cargarPaises()
                        .lbid.Text = tblEmpresa("id")
                        .cargardatos()
                        .Text = "Modificar Empresa"
                        .ShowDialog()
                        tblEmpresa = consultar("SELECT * FROM  empresas WHERE id=" & frmPrincipal.lbId.Text & "", bdComunServer).Rows(0)
                    End With
                Else
                    Exit Sub
                End If
            End While

            '*****************borrar carpeta temporal
            Dim CarpetaTemporal As String = CarpetaDatos() & "\tmp"

            Try
                ' Clears the temporary folder on each send. Any failure, such as the folder not
                ' existing, is ignored, and the folder is created again below.
                My.Computer.FileSystem.DeleteDirectory(CarpetaTemporal, FileIO.DeleteDirectoryOption.DeleteAllContents)

            Catch ex As Exception

            End Try

            If Directory.Exists(CarpetaTemporal) = False Then MkDir(CarpetaTemporal)

            Dim nombreDoc As String = ""
            Dim texto As String = 0

            Dim tblCliente = consultar("SELECT ing_clientes.* FROM ing_albaranes JOIN ing_clientes ON ing_albaranes.idcliente=ing_clientes.id WHERE ing_albaranes.id=" & lbId.Text & "", bdEmpresaServer).Rows(0)

            ' Same loop for the client's address, but answering No only leaves the loop. The
            ' progress window still opens and closes, and no mail is sent.
            While tblCliente("email") = ""
                If MsgBox("El cliente " & tblCliente("nombre") & " no tiene el email informado, ¿Desea informarlo ahora?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = vbYes Then
                    With frmEditarCliente
                        .cargarVias()
                        .cargarPaises()
                        .lbid.Text = tblCliente("id")
                        .cargarcliente()
                        .ShowDialog()
                        tblCliente = consultar("SELECT ing_clientes.* FROM ing_albaranes JOIN ing_clientes ON ing_albaranes.idcliente=ing_clientes.id WHERE ing_albaranes.id=" & lbId.Text & "", bdEmpresaServer).Rows(0)
                    End With
                Else
                    Exit While
                End If
            End While

            ' Progress steps 10, 60, 70, 98 and 100, each followed by a 100 ms pause, mark the
            ' PDF, the message text and the send.
            frmProgreso.Show()
            frmProgreso.pbProceso.Maximum = 100

            If tblCliente("email") <> "" Then
                nombreDoc = "\Alb. " & txtNumero.Text & ".pdf"
                frmProgreso.progreso(10)
                Thread.Sleep(100)

                albaranExPdf(CInt(lbId.Text), CarpetaTemporal & nombreDoc, "Guardar")
                frmProgreso.progreso(60)
                Thread.Sleep(100)

                texto = "Adjunto se le remite el albaran numero " & txtNumero.Text & " de la empresa " & tblEmpresa("nombre")
                frmProgreso.progreso(70)
                Thread.Sleep(100)

                ' The sender and server settings come from the company row, the recipient is the
                ' client's address and the attachment is the PDF just written to the temporary
                ' folder.
                enviar(tblEmpresa("email"), "Albaran numero " & txtNumero.Text & " de " & tblEmpresa("nombre"), tblCliente("email"), texto, CarpetaTemporal & nombreDoc, tblEmpresa("emailservidor"), tblEmpresa("emailservidorImap"), tblEmpresa("emailclave"), tblEmpresa("emailSsl"))
                frmProgreso.progreso(98)
                Thread.Sleep(100)
            End If

            frmProgreso.progreso(100)
            Thread.Sleep(100)
            frmProgreso.Close()

        End If

    End Sub
    ''' <summary>
    ''' Does nothing for a new note with no lines; a saved note left with no lines is saved without
    ''' them. Totals are read from lvTotales, so calcularTotal must already reflect the current lines.
    ''' </summary>
    Private Sub gravar()
        If lvListado.Items.Count <> 0 OrElse lbId.Text <> "" Then


            ' Requires a loaded client, because lbidcliente and the selected trade name are
            ' converted with CInt. The date is rebuilt from the two date fields.
            Dim fecha As String = formatoFechaDb(CDate(txtFecha.Text + lbejercicio.Text))
            Dim numero As String = txtNumero.Text
            Dim serie As String = txtSerie.Text
            Dim idcliente As Integer = CInt(lbidcliente.Text)
            Dim idclienteLocal As Integer = CInt(txtNombreComercial.SelectedValue)
            Dim cif As String = txtCif.Text
            Dim cliente As String = txtNombreComercial.Text
            Dim obra As String = txtObra.Text
            Dim idActividad As Integer = txtActividad.SelectedValue

            Dim base As Double
            Dim iva As Double
            Dim recargo As Double
            Dim retencion As Double
            ' The header amounts are the sums of the lvTotales group columns: base, IVA amount,
            ' surcharge amount and the negative retention amount.
            For i As Integer = 0 To lvTotales.Items.Count - 1
                If lvTotales.Items(i).SubItems(1).Text <> "" Then
                    base = base + CDbl(lvTotales.Items(i).SubItems(1).Text)
                End If
                If lvTotales.Items(i).SubItems(3).Text <> "" Then
                    iva = iva + CDbl(lvTotales.Items(i).SubItems(3).Text)
                End If
                If lvTotales.Items(i).SubItems(5).Text <> "" Then
                    recargo = recargo + CDbl(lvTotales.Items(i).SubItems(5).Text)
                End If
                If lvTotales.Items(i).SubItems(7).Text <> "" Then
                    retencion = retencion + CDbl(lvTotales.Items(i).SubItems(7).Text)
                End If
            Next


            Dim total As Double

            If txtTotal.Text <> "" Then total = CDbl(txtTotal.Text)


            ' A new note gets the id its own insert returns. That id is needed before the lines
            ' can be written.
            If lbId.Text = "" Then
                ' A new note is always stored as 'PTE DE FACTURAR' with empty observations.
                ' sincronizado is stamped with the current time on both insert and update.
                Dim tblId = consultar("INSERT INTO ing_albaranes (fecha, numero, serie, idcliente, idclientelocal, cif, cliente, obra, base, iva, recargo, retencion, total, observaciones, estado, idactividad,  sincronizado) VALUES ('" & fecha & "', '" & textoSql(numero) & "', '" & textoSql(serie) & "', " & idcliente & "," & idclienteLocal & ", '" & textoSql(cif) & "', '" & textoSql(cliente) & "', '" & textoSql(obra) & "', '" & formatoDecimalDb(base) & "', '" & formatoDecimalDb(iva) & "', '" & formatoDecimalDb(recargo) & "', '" & formatoDecimalDb(retencion) & "', '" & formatoDecimalDb(total) & "', '', 'PTE DE FACTURAR', " & idActividad & ", '" & formatoFechaHoraDb(Date.Now) & "'); SELECT LAST_INSERT_ID() AS Maxid", bdEmpresaServer).Rows(0)
                lbId.Text = tblId("Maxid")
            Else
                ' An update writes the state from chFacturado, matching what
                ' chFacturado_CheckedChanged writes directly.
                execSql("UPDATE ing_albaranes SET fecha='" & fecha & "', numero='" & textoSql(numero) & "', serie='" & textoSql(serie) & "', idcliente=" & idcliente & ", idclienteLocal=" & idclienteLocal & ", cif='" & textoSql(cif) & "', Cliente='" & textoSql(cliente) & "', obra='" & textoSql(obra) & "', base='" & formatoDecimalDb(base) & "', iva='" & formatoDecimalDb(iva) & "', recargo='" & formatoDecimalDb(recargo) & "', retencion='" & formatoDecimalDb(retencion) & "', total='" & formatoDecimalDb(total) & "', observaciones='', estado='" & If(chFacturado.Checked, "FACTURADO", "PTE DE FACTURAR") & "', idActividad=" & idActividad & ",  sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbId.Text & "", bdEmpresaServer)
            End If


            ' Stored lines are replaced wholesale: all are deleted and then reinserted in list
            ' order, with orden set to the list index.
            execSql("DELETE FROM ing_albaranespartidas WHERE idalbaran=" & lbId.Text & " ", bdEmpresaServer)
            For i As Integer = 0 To lvListado.Items.Count - 1
                Dim referencia As String = lvListado.Items(i).Text
                Dim concepto As String = lvListado.Items(i).SubItems(1).Text
                Dim detalle As String = lvListado.Items(i).SubItems(2).Text
                Dim cantidad As Double
                If lvListado.Items(i).SubItems(3).Text <> "" Then cantidad = CDbl(lvListado.Items(i).SubItems(3).Text) Else cantidad = 0
                Dim precio As Double
                If lvListado.Items(i).SubItems(4).Text <> "" Then precio = CDbl(lvListado.Items(i).SubItems(4).Text) Else precio = 0

                Dim subitem As Double
                If lvListado.Items(i).SubItems(5).Text <> "" Then subitem = CDbl(lvListado.Items(i).SubItems(5).Text) Else subitem = 0

                Dim dto As Double
                If lvListado.Items(i).SubItems(6).Text <> "" Then dto = CDbl(lvListado.Items(i).SubItems(6).Text) Else dto = 0

                Dim total_ As Double
                If lvListado.Items(i).SubItems(7).Text <> "" Then total_ = CDbl(lvListado.Items(i).SubItems(7).Text) Else total_ = 0

                Dim ivapartida As Double
                If lvListado.Items(i).SubItems(8).Text <> "" Then ivapartida = CDbl(lvListado.Items(i).SubItems(8).Text) Else ivapartida = 0

                ' The per-line IVA amount and the negative retention amount are computed here,
                ' since the list holds only the percents. A total of 200 at 21% gives 42, and at
                ' 15% retention gives -30.
                Dim cuotaiva As Double = (total_ * ivapartida) / 100

                Dim retApartida As Double
                If lvListado.Items(i).SubItems(9).Text <> "" Then retApartida = CDbl(lvListado.Items(i).SubItems(9).Text) Else retApartida = 0

                Dim retencionCuota As Double = -((total_ * retApartida) / 100)

                Dim idProducto As Integer = 0
                If lvListado.Items(i).SubItems(10).Text <> "" Then idProducto = CInt(lvListado.Items(i).SubItems(10).Text)


                execSql("INSERT INTO ing_albaranespartidas (orden, idalbaran, idproducto, referencia, concepto, detalle, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion) VALUES (" & i & ", " & lbId.Text & ", " & idProducto & ", '" & textoSql(referencia) & "', '" & textoSql(concepto) & "', '" & textoSql(detalle) & "', '" & formatoDecimalDb(cantidad) & "', '" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(subitem) & "', '" & formatoDecimalDb(dto) & "', '" & formatoDecimalDb(total_) & "', '" & formatoDecimalDb(ivapartida) & "', '" & formatoDecimalDb(cuotaiva) & "', '" & formatoDecimalDb(retApartida) & "', '" & formatoDecimalDb(retencionCuota) & "')", bdEmpresaServer)


                ' Every saved line is also passed to modAlmacen.guardarProducto with the fixed
                ' type "Servicio" and unit "Uds.", using the note's date.
                modAlmacen.guardarProducto(referencia, concepto, detalle, formatoDecimalDb(precio), ivapartida, retApartida, CDate(txtFecha.Text + lbejercicio.Text), "Servicio", "Uds.")
            Next
            ' Called once after all lines have been written.
            inventario("Venta")

            ' The specifications text is stored on the active company's row, which is the same row
            ' Load reads for every note.
            execSql("UPDATE empresas SET escificacionalbaran='" & textoSql(txtEspecificaciones.Text) & "' WHERE  id=" & IDEMPRESAACTIVA & "", bdComunServer)

        End If
    End Sub

    ''' <summary>
    ''' Closing saves unless the note is locked. Dispose then releases the form, so the next use
    ''' starts from a fresh instance.
    ''' </summary>
    Private Sub frmEditarAlbaranExt_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If chBloqueo.Checked = False Then gravar()

        Dispose()

    End Sub

    ''' <summary>
    ''' A client must be loaded first. The budget list opens filtered to the current year, with
    ''' lbDestino set to "editarAlbaranExt".
    ''' </summary>
    Private Sub btnImportarPresupuesto_Click(sender As Object, e As EventArgs) Handles btnImportarPresupuesto.Click
        If lbidcliente.Text = "" Then
            MsgBox("Ponga primero los datos del cliente", MsgBoxStyle.Information, "Aviso")
            txtCif.Focus()
            Return
        End If

        With frmListadoPresupuestos
            .udEjercicio.Value = Date.Now.Year
            .lbDestino.Text = "editarAlbaranExt"
            .cargarListado()
            .txtBuscar.Select()
            .ShowDialog()
        End With
    End Sub
    ''' <summary>
    ''' Appends every line of the budget after any rows already shown, and never clears them. The
    ''' product id is set to 0. Only the detail column is checked for null.
    ''' </summary>
    Friend Sub ImportarPresupuesto(ByVal idpresupuesto As Integer)
        Dim tbl = consultar("SELECT * FROM ing_presupuestospartidas WHERE idpresupuesto=" & idpresupuesto & "", bdEmpresaServer)
        If tbl.Rows.Count <> 0 Then

            For i As Integer = 0 To tbl.Rows.Count - 1

                Dim referencia As String = tbl.Rows(i).Item("referencia")
                Dim concepto As String = tbl.Rows(i).Item("concepto")
                Dim detalle = ""
                If IsDBNull(tbl.Rows(i).Item("detalle")) = False Then detalle = tbl.Rows(i).Item("detalle")

                Dim cantidad As Double = tbl.Rows(i).Item("cantidad")
                Dim precio As Double = tbl.Rows(i).Item("precio")
                Dim subtotal As Double = tbl.Rows(i).Item("subtotal")
                Dim dto As Double = tbl.Rows(i).Item("dto")
                Dim total As Double = tbl.Rows(i).Item("total")
                Dim iva As Double = tbl.Rows(i).Item("iva")
                Dim retencion As Double = tbl.Rows(i).Item("retencion")
                Dim idProducto As Integer = 0


                mostarFila("", referencia, concepto, detalle, cantidad, precio, subtotal, dto, total, iva, retencion, idProducto)

            Next
        End If

        btnAñadirPartida.Focus()

    End Sub

    ''' <summary>
    ''' Updates the checkbox text and colour. If the note is already stored, the new state is
    ''' written at once, without waiting for gravar.
    ''' </summary>
    Private Sub chFacturado_CheckedChanged(sender As Object, e As EventArgs) Handles chFacturado.CheckedChanged
        Dim estado As String = ""
        If chFacturado.Checked = True Then
            chFacturado.Text = "Facturado"
            chFacturado.ForeColor = Color.PaleGreen
            estado = "FACTURADO"
        End If

        If chFacturado.Checked = False Then
            chFacturado.Text = "Pte de facturar"
            chFacturado.ForeColor = Color.Pink

            estado = "PTE DE FACTURAR"
        End If

        If lbId.Text <> "" Then
            execSql("UPDATE ing_albaranes SET estado='" & estado & "' WHERE id=" & lbId.Text & "", bdEmpresaServer)
        End If

    End Sub

End Class
