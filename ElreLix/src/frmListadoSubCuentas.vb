Public Class frmListadoSubCuentas
    ' Prefijos de cuenta separados por comas ("400,410") que limitan el listado; vacío no filtra.
    Friend strCuenta As String = ""
    ' Solo las subcuentas marcadas como pendientes de revisar (revisado=False).
    Friend ptesRevision As Boolean = False
    Dim filtrado As DataTable

    Friend Sub cargarActividades(todas As Boolean)
        ' The todas flag is passed through to the shared loader; the value and display members are
        ' then set on the bound table.
        Dim actividades As DataTable = modFunciones_comunes.cargarActividades(todas)
        txtActividad.DataSource = actividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
    End Sub

    Friend Sub cargarListado()
        ' The year is always valores(0), which is why the join uses @p0.
        Dim valores As New List(Of Object) From {CInt(udEjercicio.Value)}
        Dim filtro As String = ""
        If strCuenta <> "" Then
            Dim prefijos As New List(Of String)
            For Each prefijo In strCuenta.Split(",")
                ' The placeholder is numbered with valores.Count before the Add. With only the
                ' year in valores, "400,410" becomes "s.subcuenta LIKE @p1 OR s.subcuenta LIKE
                ' @p2" with values "400%" and "410%".
                prefijos.Add("s.subcuenta LIKE @p" & valores.Count)
                valores.Add(prefijo.Trim & "%")
            Next
            filtro &= " AND (" & String.Join(" OR ", prefijos) & ")"
        End If
        If ptesRevision Then filtro &= " AND s.revisado=False"
        If txtbusca.Text <> "" Then
            filtro &= If(opCuenta.Checked, " AND s.subcuenta LIKE @p", " AND s.concepto LIKE @p") & valores.Count
            ' Account searches always match from the start. Only a concept search in "contenido"
            ' mode gets the leading %.
            valores.Add(If(txtTipoBusqueda.Text = "contenido" And Not opCuenta.Checked, "%", "") & txtbusca.Text & "%")
        End If
        Dim idActividad As Integer = Val(txtActividad.SelectedValue & "")
        Dim filtroActividad As String = ""
        If idActividad <> 0 Then
            ' The activity condition goes inside the join, not the WHERE, so subaccounts with no
            ' entries for that activity still appear, with empty totals.
            filtroActividad = " AND a.idactividad=@p" & valores.Count
            valores.Add(idActividad)
        End If

        ' Positive amounts add up to debe and negative ones, negated, to haber. Entries of +100,
        ' -30 and +20 give debe 120, haber 30 and a balance of 90.
        filtrado = consultar("SELECT s.id, s.subcuenta, s.concepto, SUM(CASE WHEN ap.importe > 0 THEN ap.importe ELSE 0 END) debe, SUM(CASE WHEN ap.importe < 0 THEN -ap.importe ELSE 0 END) haber " &
            "FROM cont_subcuentas s LEFT JOIN (cont_apuntes ap JOIN cont_asientos a ON ap.idasiento=a.id AND YEAR(a.fecha)=@p0" & filtroActividad & ") ON ap.idsubcuenta=s.id " &
            "WHERE 1=1" & filtro & " GROUP BY s.id, s.subcuenta, s.concepto ORDER BY s.subcuenta", bdEmpresaServer, valores.ToArray)

        lvListado.Items.Clear()
        lbid.Text = ""
        For i = 0 To filtrado.Rows.Count - 1
            Dim fila As DataRow = filtrado.Rows(i)
            ' A subaccount with no joined entries gets NULL sums, which become 0 here.
            Dim debe As Double = If(IsDBNull(fila("debe")), 0, fila("debe"))
            Dim haber As Double = If(IsDBNull(fila("haber")), 0, fila("haber"))
            With lvListado.Items.Add(fila("id"))
                .SubItems.Add(fila("subcuenta"))
                .SubItems.Add(fila("concepto").ToString)
                .SubItems.Add(If(debe <> 0, FormatNumber(debe), ""))
                .SubItems.Add(If(haber <> 0, FormatNumber(haber), ""))
                ' A zero balance is left blank; btnLiquidar_Click uses that blank to skip the row.
                .SubItems.Add(If(debe - haber <> 0, FormatNumber(debe - haber), ""))
            End With
        Next
        If lvListado.Items.Count > 0 Then
            ' The first row is preselected and lbid set, so Enter or Aceptar right after a search
            ' acts on it.
            lvListado.Items(0).Selected = True
            lbid.Text = lvListado.Items(0).Text
        End If
    End Sub

    ''' <summary>
    ''' "principal" abre la subcuenta para editarla; cualquier otro destino devuelve la subcuenta
    ''' elegida a la caja del formulario que abrió el listado y lo cierra.
    ''' </summary>
    Private Sub enviarDatos()
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        lbid.Text = lvListado.SelectedItems(0).Text
        Dim subcuenta As String = lvListado.SelectedItems(0).SubItems(1).Text
        Dim caja As String
        Select Case lbdestino.Text
            Case "principal"
                With frmEditarSubCuenta
                    .lbId.Text = lbid.Text
                    .cargarSubCuenta()
                    .ShowDialog()
                End With
                cargarListado()
                Exit Sub
            Case "extratobanco_subcuenta", "importarDiarionbanco_subcuenta"
                caja = "txtSubCuentaBanco"
            Case "liquidar_subcuenta"
                caja = "txtSubCuentaContrapartida"
            Case "traspasar_subcuenta"
                caja = "txtSubCuentaDestino"
            Case Else
                ' "...Contrapartida1" a "...Contrapartida4" llenan la línea que indica su número.
                If lbdestino.Text.StartsWith("AsientoImpuestos_subcuentaContrapartida") Then
                    ' For these destinations the part after the 39-character prefix names the
                    ' line, so "…Contrapartida3" targets "txtSubcuentaContrapartida3".
                    caja = "txtSubcuentaContrapartida" & lbdestino.Text.Substring(39)
                Else
                    caja = "txtSubcuenta"
                End If
        End Select
        If Owner IsNot Nothing Then
            ' Find searches nested containers too. Without an Owner or a matching control nothing
            ' is written, but the list still closes.
            Dim cajas() As Control = Owner.Controls.Find(caja, True)
            If cajas.Length > 0 Then cajas(0).Text = subcuenta
        End If
        Me.Dispose()
    End Sub

    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        If lvListado.SelectedItems.Count > 0 Then lbid.Text = lvListado.SelectedItems(0).Text
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        enviarDatos()
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click, btnModificar.Click
        enviarDatos()
    End Sub

    ''' <summary>
    ''' Lleva a una contrapartida el saldo de las subcuentas listadas que lo tienen, en la
    ''' actividad y el ejercicio elegidos.
    ''' </summary>
    Private Sub btnLiquidar_Click(sender As Object, e As EventArgs) Handles btnLiquidar.Click
        If Val(txtActividad.SelectedValue & "") = 0 Then MsgBox("Situese en una actividad", MsgBoxStyle.Information, "Aviso") : Exit Sub
        With frmLiquidarCuenta
            .lbIdActividad.Text = txtActividad.SelectedValue
            .lbEjercicio.Text = udEjercicio.Value
            For Each fila As ListViewItem In lvListado.Items
                ' Only rows with a nonblank balance are passed on, as id, subaccount, concept and
                ' the balance text.
                If fila.SubItems(5).Text <> "" Then .lvListado.Items.Add(fila.Text).SubItems.AddRange({fila.SubItems(1).Text, fila.SubItems(2).Text, fila.SubItems(5).Text})
            Next
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        frmEditarSubCuenta.ShowDialog()
        cargarListado()
    End Sub

    Private Sub txtbusca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtbusca.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            ' Marking the key handled stops the text box from processing Enter itself.
            e.Handled = True
            enviarDatos()
        End If
    End Sub

    Private Sub txtbusca_TextChanged(sender As Object, e As EventArgs) Handles txtbusca.TextChanged
        ' Each keystroke resets the counter, so the reload waits until typing pauses.
        lbTiempoBusqueda.Text = 0
        tmBusqueda.Start()
    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        ' The label's text is used as the tick counter; += 1 converts it to a number and back to
        ' text.
        lbTiempoBusqueda.Text += 1
    End Sub

    Private Sub lbTiempoBusqueda_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusqueda.TextChanged
        ' On the third tick the timer stops and the query runs once.
        If lbTiempoBusqueda.Text = 3 Then
            tmBusqueda.Stop()
            cargarListado()
        End If
    End Sub

    Private Sub filtros_Changed(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged, txtActividad.SelectedIndexChanged, opCuenta.Click, opConcepto.Click, txtTipoBusqueda.SelectedIndexChanged
        If CType(sender, Control).Focused Then cargarListado()
    End Sub

    Private Sub frmListadoSubCuentas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
End Class
