' Edits the lines of a proforma held in ing_proformapartidas and keeps the proforma's totals in
' step with them. modificarPartida loads one line into the edit panel. gravarPartida parses the
' panel's amounts and writes them as a new line or as an update to the selected one, then calls
' cargarListaPartidas. That method reloads the list, builds one total row per IVA and retention
' rate pair, and writes the sums to ing_proformas. Across these methods, lbidpartida holds the
' line being edited, and an empty value means a new line; lbidProforma identifies the proforma.
' The panel and the list are always shown, moved and enabled together.
Partial Public Class frmEditarProforma
    Inherits System.Windows.Forms.Form

    'variables generales

    Private Sub btnCancelarPartida_Click(sender As Object, e As EventArgs) Handles btnCancelarPartida.Click
        ' Puts the list back to its full size: top 41, height 229, ending at 270, the same bottom
        ' edge modificarPartida keeps when it shrinks the list.
        lvListado.Top = 41
        lvListado.Height = 229
        lvListado.Enabled = True
        pnEditarPartida.Visible = False
        ' The boxes are cleared so the next line opened does not keep these values where its own
        ' are zero; the selected line's id stays for Modify and Delete.
        Dim idPartida As String = lbidpartida.Text
        limpiarPartida()
        lbidpartida.Text = idPartida
    End Sub
    ''' <summary>
    ''' Opens the selected line in the edit panel, the same as modificarPartida being called from
    ''' elsewhere.
    ''' </summary>
    Private Sub btnModificarPartida_Click(sender As Object, e As EventArgs) Handles btnModificarPartida.Click
        modificarPartida()
    End Sub
    Public Sub modificarPartida()
        Dim data As DataRow

        ' An empty lbidpartida means no line is selected, so there is nothing to load.
        If lbidpartida.Text = "" Then
            MsgBox("Seleccione la partida que desea modificar", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        Else
            ' Rows(0) requires a row with this id; if none exists the call throws before the panel
            ' opens.
            data = consultar("SELECT * FROM ing_proformapartidas WHERE id=" & lbidpartida.Text & "", bdEmpresaServer).Rows(0)
            ' If referencia cannot be read as text, for example a database null, the error is
            ' ignored and the box keeps whatever it held before.
            Try
                txtReferenciaPartida.Text = data("referencia")
            Catch ex As Exception

            End Try
            txtConceptoPartida.Text = data("concepto")
            ' Zero amounts are left out, so those boxes stay blank. This works only because
            ' limpiarPartida emptied them beforehand.
            If data("cantidad") <> 0 Then
                txtCantidadPartida.Text = FormatNumber(data("cantidad"))
            End If
            If data("precio") <> 0 Then
                txtPrecioPartida.Text = FormatNumber(data("precio"))
            End If
            If data("subtotal") <> 0 Then
                txtSubTotalPartida.Text = FormatNumber(data("subtotal"))
            End If
            If data("dto") <> 0 Then
                txtDtoPartida.Text = FormatNumber(data("dto"))
            End If
            If data("total") <> 0 Then
                txtTotalPartida.Text = FormatNumber(data("total"))
            End If
            If data("iva") <> 0 Then
                txtIvaPartida.Text = data("iva")
            End If
            If data("retencion") <> 0 Then
                txtRetPartida.Text = data("retencion")
            End If

            ' Opens the panel at the top and moves the list down from 41 to 61, shortening it from
            ' 229 to 209 so its bottom edge stays at 270. The list is disabled so the selection
            ' cannot change while the line is being edited.
            pnEditarPartida.Top = 0
            pnEditarPartida.Visible = True
            lvListado.Top = 61
            lvListado.Height = 209
            lvListado.Enabled = False
            txtCantidadPartida.Focus()
        End If
    End Sub
    Private Sub btnAceptarPartida_Click(sender As Object, e As EventArgs) Handles btnAceptarPartida.Click
        gravarPartida()
    End Sub
    ''' <summary>
    ''' Saves the edit panel. It inserts a new line when lbidpartida is empty and updates that line
    ''' otherwise. All amounts are parsed before anything is written or the panel is closed.
    ''' </summary>
    Public Sub gravarPartida()
        ' With no IVA rate, no exemption note and a concept typed, the exemption reasons dialog
        ' opens modally before the save goes on. An empty concept skips the dialog.
        If txtIvaPartida.Text = "" And lbMencion.Text = "" And txtConceptoPartida.Text <> "" Then
            With frmMotivosExencionIva
                .lbDestino.Text = "Proforma"
                .cargarDatos()
                .ShowDialog()
            End With
        End If
        ' gravarProforma runs before the line is written and again at the end, after
        ' cargarListaPartidas has written the header totals.
        gravarProforma()
        Dim referencia As String = txtReferenciaPartida.Text
        Dim concepto As String = txtConceptoPartida.Text
        Dim cantidad As Double = 0
        Try
            ' A quantity that does not convert to a number leaves the method here with a message,
            ' nothing is written and the editor stays open.
            If txtCantidadPartida.Text <> "" Then cantidad = txtCantidadPartida.Text
        Catch ex As Exception
            MsgBox("La cantidad no es válida", MsgBoxStyle.Information, "Aviso")
            txtCantidadPartida.Focus()
            Exit Sub
        End Try
        Dim precio As Double = 0
        Dim subtotal As Double = 0
        Dim dto As Double = 0
        Dim total As Double = 0
        Dim iva As Double = 0
        Dim retencion As Double = 0
        Try
            ' Likewise for the other amounts: a text that is not a number is reported and the
            ' editor stays open.
            If txtPrecioPartida.Text <> "" Then precio = txtPrecioPartida.Text
            If txtSubTotalPartida.Text <> "" Then subtotal = txtSubTotalPartida.Text
            If txtDtoPartida.Text <> "" Then dto = txtDtoPartida.Text
            If txtTotalPartida.Text <> "" Then total = txtTotalPartida.Text
            If txtIvaPartida.Text <> "" Then iva = txtIvaPartida.Text
            If txtRetPartida.Text <> "" Then retencion = txtRetPartida.Text
        Catch ex As Exception
            MsgBox("Los importes de la partida no son válidos", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End Try
        ' The panel closes only here, after every amount has parsed, so an invalid amount leaves
        ' it open with its contents intact.
        lvListado.Top = 41
        lvListado.Height = 229
        lvListado.Enabled = True
        pnEditarPartida.Visible = False

        ' An empty id means the panel was opened for a new line.
        If lbidpartida.Text = "" Then
            Dim maximo As Integer
            ' The new line's orden is the number of rows listed before the insert. With three rows
            ' shown, it gets orden 3.
            maximo = lvListado.Items.Count
            ' The tax amounts are taken from the total as typed, not recomputed from quantity and
            ' price. The retention amount is stored negative. For example, total 200 at 21% IVA
            ' and 15% retention stores cuotaiva 42 and cuotaretencion -30.
            execSql("INSERT INTO ing_proformapartidas (idProforma, orden, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion)" &
                                    "VALUES(" & lbidProforma.Text & ", " & maximo & ", '" & Replace(referencia, "'", "''") & "', '" & Replace(concepto, "'", "''") & "', '" & formatoDecimalDb(cantidad) & "', '" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(subtotal) & "', '" & formatoDecimalDb(dto) & "', '" & formatoDecimalDb(total) & "', '" & formatoDecimalDb(iva) & "', '" & formatoDecimalDb(total * iva / 100) & "', '" & formatoDecimalDb(retencion) & "', '" & formatoDecimalDb(-(total * retencion / 100)) & "')", bdEmpresaServer)

            ' On insert only, the line is also passed to modAlmacen.guardarProducto as a
            ' "Servicio" in "Uds.". The date is built by joining the text of txtFecha and
            ' lbejercicio, and CDate throws if the joined text is not a date.
            modAlmacen.guardarProducto(referencia, concepto, "", formatoDecimalDb(precio), lbtipoIvaPartida.Text, lbTipoRetencionPartida.Text, CDate(txtFecha.Text & lbejercicio.Text), "Servicio", "Uds.")

            ' The row count read before the reload is the index of the new last row in the orden
            ' ordering. Three old rows give index 3, which is the fourth row.
            cargarListaPartidas(lvListado.Items.Count)
        Else
            execSql("UPDATE ing_proformapartidas SET referencia='" & Replace(referencia, "'", "''") & "', concepto='" & Replace(concepto, "'", "''") & "', cantidad='" & formatoDecimalDb(cantidad) & "', precio='" & formatoDecimalDb(precio) & "', subtotal='" & formatoDecimalDb(subtotal) & "', dto='" & formatoDecimalDb(dto) & "', total='" & formatoDecimalDb(total) & "', iva='" & formatoDecimalDb(iva) & "', cuotaiva='" & formatoDecimalDb(total * iva / 100) & "', retencion='" & formatoDecimalDb(retencion) & "', cuotaretencion='" & formatoDecimalDb(-(total * retencion / 100)) & "' WHERE id=" & lbidpartida.Text & "", bdEmpresaServer)

            ' The update path reselects the list's first selected row and needs one to be
            ' selected, otherwise Item(0) throws.
            cargarListaPartidas(lvListado.SelectedIndices.Item(0))
        End If
        ' Clearing lbidpartida here makes the next save an insert unless another line is opened
        ' first.
        limpiarPartida()
        gravarProforma()
        btnAñadirPartida.Focus()
    End Sub
    ''' <summary>
    ''' Rebuilds the line list and the totals list, puts the grand total in txtTotalProforma and
    ''' writes base, IVA, surcharge, retention and total to the ing_proformas header. fila is the
    ''' row to select and scroll to afterwards.
    ''' </summary>
    Sub cargarListaPartidas(ByVal fila As Integer)
        Dim datosListado As DataTable
        Dim datosIva As DataTable

        ' orden set to "alfabetico" sorts the lines by concept; any other value sorts them by
        ' their orden column.
        Select Case orden
            Case "alfabetico"
                datosListado = consultar("SELECT * FROM ing_proformapartidas WHERE idProforma=" & lbidProforma.Text & " ORDER BY concepto", bdEmpresaServer)
            Case Else
                datosListado = consultar("SELECT * FROM ing_proformapartidas WHERE idProforma=" & lbidProforma.Text & " ORDER BY orden", bdEmpresaServer)
        End Select

        Dim importe As Double
        Dim iva As Double
        Dim cuotaIva As Double
        Dim recargo As Double
        Dim valorRecargo As Double
        Dim cuotaRecargo As Double
        Dim retencion As Double
        Dim cuotaRetencion As Double
        Dim total As Double

        Dim dataProforma As DataTable

        lvListado.Items.Clear()
        For k = 0 To datosListado.Rows.Count - 1
            ' Each row starts with the line id. Its subitems follow in a fixed order: concept,
            ' quantity, price, subtotal, discount, total, IVA and retention. Zeros are shown
            ' blank.
            lvListado.Items.Add(datosListado.Rows(k)("id"))
            lvListado.Items(k).SubItems.Add(datosListado.Rows(k)("concepto"))
            If datosListado.Rows(k)("cantidad") <> 0 Then
                lvListado.Items(k).SubItems.Add(FormatNumber(datosListado.Rows(k)("cantidad")))
            Else
                lvListado.Items(k).SubItems.Add("")
            End If
            If datosListado.Rows(k)("precio") <> 0 Then
                lvListado.Items(k).SubItems.Add(FormatNumber(datosListado.Rows(k)("precio")))
            Else
                lvListado.Items(k).SubItems.Add("")
            End If
            If datosListado.Rows(k)("subtotal") <> 0 Then
                lvListado.Items(k).SubItems.Add(FormatNumber(datosListado.Rows(k)("subtotal")))
            Else
                lvListado.Items(k).SubItems.Add("")
            End If
            If datosListado.Rows(k)("dto") <> 0 Then
                lvListado.Items(k).SubItems.Add(FormatNumber(datosListado.Rows(k)("dto")))
            Else
                lvListado.Items(k).SubItems.Add("")
            End If
            If datosListado.Rows(k)("total") <> 0 Then
                lvListado.Items(k).SubItems.Add(FormatNumber(datosListado.Rows(k)("total")))
            Else
                lvListado.Items(k).SubItems.Add("")
            End If
            If datosListado.Rows(k)("iva") <> 0 Then
                lvListado.Items(k).SubItems.Add(datosListado.Rows(k)("iva"))
            Else
                lvListado.Items(k).SubItems.Add("")
            End If
            If datosListado.Rows(k)("retencion") <> 0 Then
                lvListado.Items(k).SubItems.Add(datosListado.Rows(k)("retencion"))
            Else
                lvListado.Items(k).SubItems.Add("")
            End If
        Next
        ' Only a positive fila is selected, so passing 0 leaves the first row unselected.
        If fila > 0 Then
            lvListado.Items(fila).EnsureVisible()
            lvListado.Items(fila).Selected = True
        End If

        ' Produces one row per pair of IVA and retention rates for this proforma, with the highest
        ' IVA rate first. The HAVING clause keeps only this proforma's groups.
        datosIva = consultar("SELECT Sum(total) AS SumaDetotal, iva, Sum(cuotaiva) AS SumaDecuotaiva, retencion, Sum(cuotaretencion) AS SumaDecuotaretencion, idProforma FROM ing_proformapartidas  GROUP BY iva, retencion, idProforma HAVING idProforma=" & lbidProforma.Text & " ORDER BY iva DESC", bdEmpresaServer)
        lvTotales.Items.Clear()

        For i As Integer = 0 To datosIva.Rows.Count - 1
            If datosIva.Rows(i)("SumaDetotal") <> 0 Then
                ' Passing the value through FormatNumber and back into a Double rounds it to the
                ' regional number of decimals. For example, 100.456 becomes 100.46 at two
                ' decimals. The totals below use these rounded values.
                importe = FormatNumber(datosIva.Rows(i)("SumaDetotal"))
            Else
                importe = 0
            End If
            If datosIva.Rows(i)("iva") <> 0 Then
                iva = datosIva.Rows(i)("iva")
            Else
                iva = 0
            End If
            If datosIva.Rows(i)("SumaDecuotaiva") <> 0 Then
                cuotaIva = FormatNumber(datosIva.Rows(i)("SumaDecuotaiva"))
            Else
                cuotaIva = 0
            End If
            ' The surcharge rate comes from recargoValor for this IVA rate and the proforma date,
            ' and only when chRecargo is checked. Otherwise valorRecargo and cuotaRecargo keep
            ' their starting value of 0.
            If chRecargo.Checked = True Then
                valorRecargo = recargoValor(iva, formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)), 0)
            End If
            If chRecargo.Checked = True Then
                ' The surcharge is the group base times its rate. A base of 1000 at 5.2% gives 52.
                cuotaRecargo = FormatNumber(importe * valorRecargo / 100)
            End If
            If datosIva.Rows(i)("retencion") <> 0 Then
                retencion = datosIva.Rows(i)("retencion")
            Else
                retencion = 0
            End If
            If datosIva.Rows(i)("SumaDecuotaretencion") <> 0 Then
                cuotaRetencion = FormatNumber(datosIva.Rows(i)("SumaDecuotaretencion"))
            Else
                cuotaRetencion = 0
            End If
            ' The first column holds the group's position in the query result.
            lvTotales.Items.Add(i)
            If importe <> 0 Then
                lvTotales.Items(i).SubItems.Add(FormatNumber(importe))
            Else
                lvTotales.Items(i).SubItems.Add("")
            End If
            If iva <> 0 Then
                lvTotales.Items(i).SubItems.Add(iva)
            Else
                lvTotales.Items(i).SubItems.Add("")
            End If
            If cuotaIva <> 0 Then
                lvTotales.Items(i).SubItems.Add(FormatNumber(cuotaIva))
            Else
                lvTotales.Items(i).SubItems.Add("")
            End If
            If valorRecargo <> 0 Then
                lvTotales.Items(i).SubItems.Add(FormatNumber(valorRecargo))
            Else
                lvTotales.Items(i).SubItems.Add("")
            End If
            If cuotaRecargo <> 0 Then
                lvTotales.Items(i).SubItems.Add(FormatNumber(cuotaRecargo))
            Else
                lvTotales.Items(i).SubItems.Add("")
            End If
            If retencion <> 0 Then
                lvTotales.Items(i).SubItems.Add(retencion)
            Else
                lvTotales.Items(i).SubItems.Add("")
            End If
            If cuotaRetencion <> 0 Then
                lvTotales.Items(i).SubItems.Add(FormatNumber(cuotaRetencion))
            Else
                lvTotales.Items(i).SubItems.Add("")
            End If
            ' The group total is base plus IVA plus surcharge plus the negative retention. For
            ' example, 1000 + 210 + 0 - 150 gives 1060.
            If importe + cuotaIva + cuotaRecargo + cuotaRetencion <> 0 Then
                lvTotales.Items(i).SubItems.Add(FormatNumber(importe + cuotaIva + cuotaRecargo + cuotaRetencion))
            Else
                lvTotales.Items(i).SubItems.Add("")
            End If

            ' The surcharge is summed across groups because the header's recargo column has no
            ' other source. The grand total adds up the rounded group totals.
            recargo = recargo + cuotaRecargo
            total = total + importe + cuotaIva + cuotaRecargo + cuotaRetencion
        Next

        ' The total box shows the sum of the rounded group totals, which can differ by cents from
        ' the raw sums written to the header below.
        txtTotalProforma.Text = FormatNumber(total)
        ' cargarVencimientos runs after the total box has been updated.
        cargarVencimientos()

        dataProforma = consultar("SELECT idProforma, Sum(total) AS SumaDetotal, Sum(cuotaiva) AS SumaDecuotaiva, Sum(cuotaretencion) AS SumaDecuotaretencion FROM ing_proformapartidas GROUP BY idProforma HAVING idProforma=" & lbidProforma.Text & "", bdEmpresaServer)
        ' With no lines left, the grouped query returns no row, so every header amount is set to
        ' zero.
        If dataProforma.Rows.Count = 0 Then
            execSql("UPDATE ing_proformas SET base='" & formatoDecimalDb(0) & "', iva='" & formatoDecimalDb(0) & "', recargo='" & formatoDecimalDb(0) & "', retencion='" & formatoDecimalDb(0) & "', total='" & formatoDecimalDb(0) & "' WHERE id=" & lbidProforma.Text & "", bdEmpresaServer)
        End If

        Try
            ' The header totals come from the raw sums plus the rounded surcharge. With no lines
            ' the query returns no row and Rows(0) throws; the header was already set to zero
            ' above.
            execSql("UPDATE ing_proformas SET base='" & formatoDecimalDb(dataProforma.Rows(0)("SumaDetotal")) & "', iva='" & formatoDecimalDb(dataProforma.Rows(0)("SumaDecuotaiva")) & "', recargo='" & formatoDecimalDb(recargo) & "', retencion='" & formatoDecimalDb(dataProforma.Rows(0)("SumaDecuotaretencion")) & "', total='" & formatoDecimalDb(dataProforma.Rows(0)("SumaDetotal") + dataProforma.Rows(0)("SumaDecuotaiva") + recargo + dataProforma.Rows(0)("SumaDecuotaretencion")) & "' WHERE id=" & lbidProforma.Text & "", bdEmpresaServer)
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Empties the panel's boxes and the line id, so the next save inserts. lbtipoIvaPartida is not
    ''' cleared.
    ''' </summary>
    Sub limpiarPartida()
        lbidpartida.Text = ""
        txtReferenciaPartida.Text = ""
        txtConceptoPartida.Text = ""
        txtCantidadPartida.Text = ""
        txtPrecioPartida.Text = ""
        txtSubTotalPartida.Text = ""
        txtDtoPartida.Text = ""
        txtTotalPartida.Text = ""
        txtIvaPartida.Text = ""
        txtRetPartida.Text = ""
        lbTipoRetencionPartida.Text = ""
    End Sub
    Private Sub txtIvaPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtIvaPartida.KeyPress
        ' Enter saves the line straight from the IVA box.
        If e.KeyChar = ChrW(Keys.Enter) Then gravarPartida()
        ' A typed point is swallowed and a comma is sent instead, which produces a second KeyPress
        ' for the comma.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        ' Allow controls like backspace 
        Dim tecla As String = e.KeyChar
        ' Any character other than digits, point, comma, minus or backspace is suppressed,
        ' including the Enter already handled above.
        If InStr(1, "0123456789.,-" & vbBack, tecla) = 0 Then
            e.KeyChar = vbNullChar
        End If
    End Sub
    Private Sub txtIvaPartida_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtIvaPartida.SelectedIndexChanged
        ' Each change of IVA rate stores the rate's type for the proforma date in
        ' lbtipoIvaPartida, which gravarPartida later passes to guardarProducto.
        lbtipoIvaPartida.Text = ivaTipo(txtIvaPartida.Text, formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)))
    End Sub
    Private Sub txtReferenciaPartida_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' When a concept is already typed, Enter moves to quantity. With no concept it saves at
        ' once, and because the concept is empty gravarPartida skips the exemption dialog.
        If e.KeyChar = ChrW(Keys.Enter) Then
            If txtConceptoPartida.Text <> "" Then
                txtCantidadPartida.Focus()
            Else
                gravarPartida()
            End If
            e.Handled = True
        End If
    End Sub

End Class
