' Manages a proforma's lines from outside sources and its output. importarAlbaran copies a
' delivery note's lines into ing_proformapartidas. The product helpers fill the line-entry fields
' from alm_productos. The PDF and email handlers first save an unlocked proforma that has a total,
' then pass its id to modIngresos.ProformaPdf. Every database write here takes the proforma id
' from lbidProforma.Text, so that label must hold the saved id before any line or file is
' produced.
Imports System.IO

Partial Public Class frmEditarProforma
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies one delivery note into the current proforma. It first inserts a text-only header
    ''' line, then one line per note line, then reloads the list and marks the note. For note number
    ''' 45 with obra "Nave 3", the header reads "&gt;&gt;&gt;ALBARAN Nº 45 del ", then the date,
    ''' then " Obra: Nave 3". The id must exist, because Rows(0) on an empty result raises an
    ''' exception.
    ''' </summary>
    Public Sub importarAlbaran(idalbaran As Integer)
        Dim sqlimport As String
        Dim datroweditar As DataRow
        Dim rsparalb As DataTable
        Dim numalbaran As String
        Dim n As Integer
        Dim referencia As String
        Dim concepto As String
        Dim cantidad As String
        Dim precio As String
        Dim subtotal As String
        Dim dto As String
        Dim total As String
        Dim iva As String
        Dim cuotaiva As String
        Dim retencion As String
        Dim cuotaretencion As String
        Dim numpro As String

        ' The INSERTs below read idProforma from lbidProforma.Text, so this label must hold a
        ' saved id after gravarProforma runs.
        If lbidProforma.Text = "" Then
            gravarProforma()
        End If
        datroweditar = modConexionServer.consultar("SELECT * FROM ing_albaranes WHERE id=" & idalbaran & "", modConexionServer.bdEmpresaServer).Rows(0)

        numalbaran = ">>>ALBARAN Nº " & datroweditar("numero") & " del " & datroweditar("fecha")
        ' The null test comes first so that a DBNull obra is never compared with a string. Obra is
        ' appended only when it is non-null and non-empty.
        If IsDBNull(datroweditar("obra")) = False Then
            If datroweditar("obra") <> "" Then
                numalbaran = numalbaran & " Obra: " & datroweditar("obra")
            End If
        End If
        numalbaran = numalbaran
        ' Single quotes are doubled so that a note number or obra containing an apostrophe still
        ' forms a valid SQL literal.
        sqlimport = "INSERT INTO ing_proformapartidas(idProforma,  concepto) VALUES (" & lbidProforma.Text & ", '" & numalbaran.Replace("'", "''") & "')"

        modConexionServer.execSql(sqlimport, modConexionServer.bdEmpresaServer)

        'aqui traspasa las partidas del albaran
        rsparalb = modConexionServer.consultar("SELECT * FROM ing_albaranespartidas WHERE idalbaran=" & idalbaran & "", modConexionServer.bdEmpresaServer)
        If rsparalb.Rows.Count <> 0 Then
            ' The loop counter n is written as orden, so the copied lines keep the order of the
            ' query result as 0, 1, 2 and so on.
            For n = 0 To rsparalb.Rows.Count - 1
                referencia = ""
                ' A null referencia becomes an empty string. Concepto has no such test, so each
                ' note line needs a non-null concepto, since CStr of DBNull raises an exception.
                If IsDBNull(rsparalb.Rows(n)("referencia")) = False Then
                    referencia = CStr(rsparalb.Rows(n)("referencia")).Replace("'", "''")
                End If

                concepto = CStr(rsparalb.Rows(n)("concepto")).Replace("'", "''")

                ' Cantidad is converted implicitly to text. The money and rate columns go through
                ' formatoDecimalDb before being embedded, each as a quoted value, in the INSERT.
                cantidad = rsparalb.Rows(n)("cantidad")
                precio = modFunciones_comunes.formatoDecimalDb(rsparalb.Rows(n)("precio"))
                subtotal = modFunciones_comunes.formatoDecimalDb(rsparalb.Rows(n)("subtotal"))
                dto = modFunciones_comunes.formatoDecimalDb(rsparalb.Rows(n)("dto"))
                total = modFunciones_comunes.formatoDecimalDb(rsparalb.Rows(n)("total"))
                iva = modFunciones_comunes.formatoDecimalDb(rsparalb.Rows(n)("iva"))
                cuotaiva = modFunciones_comunes.formatoDecimalDb(rsparalb.Rows(n)("cuotaiva"))
                retencion = modFunciones_comunes.formatoDecimalDb(rsparalb.Rows(n)("retencion"))
                cuotaretencion = modFunciones_comunes.formatoDecimalDb(rsparalb.Rows(n)("cuotaretencion"))

                numpro = lbidProforma.Text

                sqlimport = "INSERT INTO ing_proformapartidas (orden, idProforma, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion)" &
                    " VALUES (" & n & ", " & numpro & ", '" & referencia & "', '" & concepto & "', '" & cantidad & "', '" & precio & "', '" & subtotal & "', '" & dto & "', '" & total & "', '" & iva & "', '" & cuotaiva & "', '" & retencion & "', '" & cuotaretencion & "')"
                modConexionServer.execSql(sqlimport, modConexionServer.bdEmpresaServer)
            Next
        End If

        ' The list is reloaded before the note is marked. The note's state changes to 'ProformaDO'
        ' only after every line insert has run, so an exception in the loop leaves its earlier
        ' state untouched.
        Call cargarListaPartidas(lvListado.Items.Count - 1)
        modConexionServer.execSql("UPDATE ing_albaranes SET estado='ProformaDO' WHERE id=" & idalbaran & "", modConexionServer.bdEmpresaServer)
    End Sub
    ''' <summary>
    ''' Saves the proforma if it is not locked and has a total, then builds the name "Proforma Num.
    ''' &lt;series-number&gt; - &lt;client&gt;". When opcionespdf is null, it defaults to "Guardar".
    ''' In that mode a save dialog chooses the path. In any other mode the bare name, with no
    ''' folder, is passed to ProformaPdf together with the mode.
    ''' </summary>
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        Dim opc As String
        Dim destino As String
        Dim nombreCliente As String
        Dim numero As String
        Dim serie As String
        Dim serieProforma As String
        Dim rs As DataTable
        Dim ordenNumeroSerie As String

        If chBloqueo.Checked = False Then
            If Not txtTotalProforma.Text = "" Then
                gravarProforma()
            End If
        End If
        opc = "Guardar"
        If IsDBNull(RWCONTROL("opcionespdf")) = False Then
            opc = RWCONTROL("opcionespdf")
        End If
        destino = ""


        nombreCliente = txtNombreCliente.Text
        numero = txtNumero.Text
        serie = txtSerie.Text
        serieProforma = ""

        ' Reads the proforma series of the selected activity. If there is no row, or the column is
        ' null, serieProforma stays empty for ordenNumeroSerie.
        rs = modConexionServer.consultar("SELECT * FROM empresa_actividades WHERE id=" & txtActividad.SelectedValue & "", modConexionServer.bdComunServer)
        If rs.Rows.Count > 0 Then
            If IsDBNull(rs.Rows(0).Item("serieproforma")) = False Then
                serieProforma = rs.Rows(0).Item("serieproforma")
            End If
        End If
        ordenNumeroSerie = modIngresos.ordenNumeroSerie(serieProforma, numero, serie)
        ' Slashes are removed because "/" cannot appear in a Windows file name.
        ordenNumeroSerie = ordenNumeroSerie.Replace("/", "")

        If opc = "Guardar" Then
            With sfdPdf
                .Filter = "Archivos pdf (*.pdf)|*.pdf"
                .Title = "Impresion de Proforma en PDF"
                ordenNumeroSerie = ordenNumeroSerie.Replace("/", "")
                .FileName = "Proforma Num. " & ordenNumeroSerie & " - " & nombreCliente.Trim()
                ' Cancelling the dialog ends the handler without producing any PDF.
                If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

                If .FileName <> "" Then
                    ' A trailing ".pdf" is stripped in any letter case because ".pdf" is appended
                    ' again in the call below. For example, "Proforma Num. 12 - Perez.PDF" becomes
                    ' "Proforma Num. 12 - Perez" and is passed as "...Perez.pdf".
                    destino = If(.FileName.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase), .FileName.Substring(0, .FileName.Length - 4), .FileName)
                End If
            End With
        Else
            destino = "Proforma Num. " & ordenNumeroSerie & " - " & nombreCliente.Trim()

        End If
        modIngresos.ProformaPdf(lbidProforma.Text, destino & ".pdf", opc)
    End Sub

    ''' <summary>
    ''' F4 opens the product list with only the tabs the company has enabled, then moves focus
    ''' according to whether a concept came back.
    ''' </summary>
    Private Sub txtReferenciaPartida_KeyDown(sender As Object, e As KeyEventArgs) Handles txtReferenciaPartida.KeyDown
        Dim tpProductos As String
        Select Case e.KeyCode
            Case Keys.F4
                With frmListaProductos
                    .lbDestino.Text = "editarProforma"
                    tpProductos = ""
                    ' The tab names are joined with commas only between enabled ones. With
                    ' services and machinery enabled, the result is "tpServicios,tpMaquinaria".
                    If RWEMPRESA("almServicios") = True Then
                        tpProductos += "tpServicios"
                    End If
                    If RWEMPRESA("almMateriales") = True Then
                        If tpProductos <> "" Then
                            tpProductos += ","
                        End If
                        tpProductos += "tpMateriales"
                    End If
                    If RWEMPRESA("almMaquinaria") = True Then
                        If tpProductos <> "" Then
                            tpProductos += ","
                        End If
                        tpProductos += "tpMaquinaria"
                    End If
                    .tabActivos(tpProductos)
                    .cargarListado()

                    .ShowDialog()
                    ' A filled concept means a product was chosen, so the cursor goes straight to
                    ' quantity. Otherwise it goes to the concept for manual entry.
                    If txtConceptoPartida.Text <> "" Then
                        txtCantidadPartida.Focus()
                    Else
                        txtConceptoPartida.Focus()
                    End If
                End With
        End Select
    End Sub
    ''' <summary>
    ''' Looks up the typed reference exactly, with quotes doubled. On a match it fills concept, sale
    ''' price from PrecioVenta, discount, IVA and retention. The discount is written only when the
    ''' product's dto is non-zero, so a discount already typed survives a product with no discount.
    ''' With no match, concept, price and discount are cleared, while IVA and retention keep their
    ''' values.
    ''' </summary>
    Sub productoReferencia()
        Dim rs As DataTable = modConexionServer.consultar("SELECT * FROM alm_productos WHERE referencia='" & txtReferenciaPartida.Text.Replace("'", "''") & "'", bdEmpresaServer)
        If rs.Rows.Count <> 0 Then
            txtConceptoPartida.Text = rs.Rows(0)("concepto")
            txtPrecioPartida.Text = FormatNumber(PrecioVenta(rs.Rows(0)))
            If rs.Rows(0)("dto") <> 0 Then
                txtDtoPartida.Text = rs.Rows(0)("dto")
            End If

            ' The rate date is built by appending lbejercicio.Text to txtFecha.Text and passing
            ' the result through formatoFechaDb. The IVA and retention percentages therefore
            ' follow the proforma's date, not today's date.
            txtIvaPartida.Text = ivaValor(rs.Rows(0)("tipoiva"), formatoFechaDb(txtFecha.Text & lbejercicio.Text))
            txtRetPartida.Text = retencionValor(rs.Rows(0)("tiporetencion"), formatoFechaDb(txtFecha.Text & lbejercicio.Text))
        Else
            txtConceptoPartida.Text = ""
            txtPrecioPartida.Text = ""
            txtDtoPartida.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Runs a database lookup on every keystroke, so the fields update as soon as the text equals a
    ''' stored reference.
    ''' </summary>
    Private Sub txtReferenciaPartida_TextChanged(sender As Object, e As EventArgs) Handles txtReferenciaPartida.TextChanged
        productoReferencia()
    End Sub

    ''' <summary>
    ''' Leaving the reference field always moves focus forward: to quantity if the lookup found a
    ''' concept, otherwise to concept.
    ''' </summary>
    Private Sub txtReferenciaPartida_LostFocus(sender As Object, e As EventArgs) Handles txtReferenciaPartida.LostFocus
        If txtConceptoPartida.Text <> "" Then
            txtCantidadPartida.Focus()
        Else
            txtConceptoPartida.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Unlike F4, this removes the services tab before loading, so the list opens without services
    ''' whatever the company flags are.
    ''' </summary>
    Private Sub btnBuscarPartida_Click(sender As Object, e As EventArgs) Handles btnBuscarPartida.Click
        With frmListaProductos
            .lbDestino.Text = "editarProforma"

            .tcProductos.TabPages.Remove(.tpServicios)

            .cargarListado()

            .ShowDialog()
        End With
        If txtConceptoPartida.Text <> "" Then
            txtCantidadPartida.Focus()
        Else
            txtConceptoPartida.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Stores the surcharge flag directly on the client record in ing_clientes, with the Boolean
    ''' written into the SQL as text. It then recalculates the lines only when the totals list
    ''' already has rows. lbidcliente.Text must hold a client id.
    ''' </summary>
    Private Sub chRecargo_Click(sender As Object, e As EventArgs) Handles chRecargo.Click
        Dim sql As String

        sql = "UPDATE ing_clientes SET recargo=" & chRecargo.Checked & "  WHERE id=" & lbidcliente.Text & ""
        modConexionServer.execSql(sql, modConexionServer.bdEmpresaServer)
        If lvTotales.Items.Count <> 0 Then
            cargarListaPartidas(lvListado.Items.Count - 1)
        End If

    End Sub
    ''' <summary>
    ''' Acts as a toggle. The first click makes the text editable and shows the cancel icon. The
    ''' second click discards any edits by reloading escificacionProforma from the company row and
    ''' restoring the read-only look. Nothing in this handler writes the text back.
    ''' </summary>
    Private Sub btnModificarEspecificaciones_Click(sender As Object, e As EventArgs) Handles btnModificarEspecificaciones.Click
        Dim Reg As DataRow
        Dim rs As DataTable

        If txtEspecificaciones.ReadOnly = True Then
            With txtEspecificaciones
                .BorderStyle = BorderStyle.FixedSingle
                .BackColor = SystemColors.Window
                .ReadOnly = False
                .Focus()
            End With
            btnModificarEspecificaciones.Image = My.Resources.dialog_cancel_5
        Else
            With txtEspecificaciones
                rs = consultar("SELECT * FROM empresas WHERE id= " & frmPrincipal.lbId.Text & "", modConexionServer.bdComunServer)
                Reg = rs.Rows(0)
                txtEspecificaciones.Text = Reg("escificacionProforma")

                .BorderStyle = BorderStyle.None
                .BackColor = Me.BackColor
                .ReadOnly = True
                .Focus()
            End With
            btnModificarEspecificaciones.Image = My.Resources.draw_freehand
        End If
    End Sub

    ''' <summary>
    ''' Saves the proforma if allowed, checks that the company and client email data are set, and
    ''' renders the PDF into a freshly emptied temp folder. It then sends the PDF to the client's
    ''' address using the company's mail settings, while stepping a progress form.
    ''' </summary>
    Private Sub btnEnviarEmail_Click(sender As Object, e As EventArgs) Handles btnEnviarEmail.Click
        Dim Reg As DataRow
        Dim rs As DataTable
        Dim rsCli As DataRow
        Dim nomfichero As String
        Dim dirtemporal As String

        Dim fechaFactura As String
        Dim mensaje As String

        If chBloqueo.Checked = False Then
            If Not txtTotalProforma.Text = "" Then
                gravarProforma()
            End If
        End If

        If lbidProforma.Text <> "" Then
            rs = modConexionServer.consultar("SELECT * FROM  empresas WHERE id=" & frmPrincipal.lbId.Text & "", modConexionServer.bdComunServer)
            ' Rows(0) requires the current company to have a row in empresas.
            Reg = rs.Rows(0)
            'primero comprueba si esta configurada la empresa
            Do While Reg("email") = "" Or Reg("emailservidor") = "" Or Reg("emailclave") = ""
                If MsgBox("La empresa " & Reg("nombre") & " configurado correctamente email, ¿Desea configurarlo ahora?", vbYesNo + vbInformation, "Aviso") <> vbYes Then
                    Exit Sub
                Else
                    With frmEditarEmpresa
                        .cargarVias()
                        .cargarPaises()

                        .lbid.Text = Reg("id")
                        .cargardatos()
                        .Text = "Modificar Empresa"
                        .ShowDialog()
                    End With
                    rs = modConexionServer.consultar("SELECT * FROM  empresas WHERE id=" & frmPrincipal.lbId.Text & "", modConexionServer.bdComunServer)
                    Reg = rs.Rows(0)
                End If
            Loop

            ' The temp folder is deleted with its contents and recreated, so it holds only the new
            ' attachment. Deletion errors, such as the folder not existing yet, are ignored.
            dirtemporal = modProcesos.CarpetaDatos() & "\tmp"
            Try
                My.Computer.FileSystem.DeleteDirectory(dirtemporal, Microsoft.VisualBasic.FileIO.DeleteDirectoryOption.DeleteAllContents)
            Catch ex As Exception
            End Try
            If Not Directory.Exists(dirtemporal) Then
                MkDir(dirtemporal)
            End If
            nomfichero = ""
            fechaFactura = 0


            rsCli = modConexionServer.consultar("SELECT ing_clientes.* FROM ing_clientes INNER JOIN ing_proformas ON ing_clientes.id = ing_proformas.idcliente WHERE (((ing_proformas.id)=" & lbidProforma.Text & "))", modConexionServer.bdEmpresaServer).Rows(0)
            'primero comprueba si esta configurado el email del cliente
            Do While rsCli("email") = ""
                If MsgBox("El cliente " & rsCli("nombre") & " no tiene el email informado, ¿Desea informarlo ahora?", vbYesNo + vbInformation, "Aviso") <> vbYes Then
                    Exit Do
                Else
                    With frmEditarCliente
                        .cargarVias()
                        .cargarPaises()

                        .lbid.Text = rsCli("id")
                        .cargarcliente()
                        .ShowDialog()
                    End With
                    rsCli = modConexionServer.consultar("SELECT ing_clientes.* FROM ing_clientes INNER JOIN ing_proformas ON ing_clientes.id = ing_proformas.idcliente WHERE (((ing_proformas.id)=" & lbidProforma.Text & "))", modConexionServer.bdEmpresaServer).Rows(0)
                End If
            Loop
            frmProgreso.Show()
            frmProgreso.pbProceso.Maximum = 100

            If rsCli("email") <> "" Then

                ' The leading backslash joins the name to dirtemporal. Number 27 gives "<data
                ' folder>\tmp\Fact. 27.pdf".
                nomfichero = "\Fact. " & txtNumero.Text & ".pdf"
                frmProgreso.progreso(10)
                Threading.Thread.Sleep(100)

                ' The mode is fixed to "Guardar" so the file is written to the exact temp path,
                ' whatever opcionespdf says.
                modIngresos.ProformaPdf(lbidProforma.Text, dirtemporal & nomfichero, "Guardar")

                frmProgreso.progreso(60)
                Threading.Thread.Sleep(100)

                mensaje = "Adjunto se le remite la Proforma numero " & txtNumero.Text & " de la empresa " & Reg("nombre")
                frmProgreso.progreso(70)
                Threading.Thread.Sleep(100)
                ' The arguments are, in order: sender, subject, recipient, body, attachment path,
                ' mail server, IMAP server, password and SSL flag.
                modEmail.enviar(Reg("email"), "Proforma numero " & txtNumero.Text & " de " & Reg("nombre"), rsCli("email"), mensaje, dirtemporal & nomfichero, Reg("emailservidor"), Reg("emailservidorImap"), Reg("emailclave"), Reg("emailSsl"))
                frmProgreso.progreso(98)
                Threading.Thread.Sleep(100)
            End If
            ' The progress form reaches 100 and closes whether or not an email was sent.
            frmProgreso.progreso(100)
            Threading.Thread.Sleep(100)
            frmProgreso.Close()
        End If
    End Sub
    ''' <summary>
    ''' Ctrl+Up and Ctrl+Down move the selected line by one place. With fewer than two lines there
    ''' is nothing to reorder.
    ''' </summary>
    Private Sub lvListado_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvListado.KeyDown
        If lvListado.Items.Count <= 1 Then
            Exit Sub
        End If

        Select Case e.KeyData
            Case Keys.Up + Keys.Control
                ' The first lambda marks the boundary where moving stops, here the top row. The
                ' second gives the target index.
                MoverSeleccion(Function(index As Integer) index = 0, Function(index As Integer) index - 1)

            Case Keys.Down + Keys.Control
                MoverSeleccion(Function(index As Integer) index = lvListado.Items.Count - 1, Function(index As Integer) index + 1)
        End Select
    End Sub

    ''' <summary>
    ''' Moves only the first selected item. The move is a no-op when nothing is selected or the
    ''' boundary test holds. The same ListViewItem object is removed and reinserted, so an item at
    ''' index 3 moved up ends at index 2, and selection is restored on it.
    ''' </summary>
    Private Sub MoverSeleccion(ByVal validacion As Func(Of Integer, Boolean), ByVal operacion As Func(Of Integer, Integer))
        If lvListado.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        Dim itemSeleccionado As ListViewItem = lvListado.SelectedItems(0)

        If validacion(itemSeleccionado.Index) Then
            Exit Sub
        End If

        Dim nuevoIndex As Integer = operacion(itemSeleccionado.Index)

        ' The item is removed before the insert because a ListViewItem cannot belong to the list
        ' twice. After removal, nuevoIndex still falls within the shortened list's insert range.
        lvListado.Items.RemoveAt(itemSeleccionado.Index)
        lvListado.Items.Insert(nuevoIndex, itemSeleccionado)
        lvListado.Focus()
        lvListado.Items(nuevoIndex).Selected = True
    End Sub

    Private Sub txtCif_TextChanged(sender As Object, e As EventArgs) Handles txtCif.TextChanged
    End Sub

    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' A client must be set before importing. The delivery-note list opens on the current year,
    ''' with all states and payment forms, and with its destination marked as this editor.
    ''' </summary>
    Private Sub btnImportarPartidas_Click(sender As Object, e As EventArgs) Handles btnImportarPartidas.Click
        If lbidcliente.Text = "" Then
            MsgBox("Ponga primero los datos del cliente", vbInformation + vbOKOnly, "Aviso")
            txtCif.Focus()
            Exit Sub
        End If
        With frmListadoAlbaranes
            .udEjercicio.Value = Date.Now.Year
            .txtTipoBusqueda.Text = "contenido"
            .lbDestino.Text = "editarProforma"

            .txtSituacion.Text = "Todos"
            .cargarActividades()
            .cargarSeries()
            .cargarFuentesCobro()

            .txtFormaPago.Text = "Todas"
            .txtBuscar.Select()
            .cargarListado()
            .btnAceptar.Visible = True
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Opens the exemption-reason form only when both the mention id and its text are non-empty.
    ''' </summary>
    Private Sub lbMencion_DoubleClick(sender As Object, e As EventArgs) Handles lbMencion.DoubleClick
        If lbIdMencion.Text <> "" And lbMencion.Text <> "" Then
            With frmMotivosExencionIva
                .lbDestino.Text = "Proforma"
                .cargarDatos()
                .ShowDialog()
            End With
        End If
    End Sub

End Class
