''' <summary>
''' Lists a year's quotes that are not in the bin, filtered by a text search and by activity.
''' Picking a quote either opens it in frmEditarPresupuesto or, when lbDestino names a delivery-note
''' editor, hands its id to that editor's import and closes this list. A new quote needs a chosen
''' activity. Lists are reloaded after each editor dialog, and filter events reload only when their
''' control has focus.
''' </summary>
Public Class frmListadoPresupuestos
    Dim filtrado As DataTable

    Friend Sub cargarActividades()
        cargarComboActividades(txtActividad, True)
    End Sub

    Public Sub cargarListado()
        ' The search covers number plus series, customer and work. IFNULL keeps rows with no
        ' series or no work searchable, because CONCAT returns NULL when any part is NULL.
        Dim sql As String = "SELECT id, fecha, CONCAT(numero, IFNULL(serie,'')) numero, cliente, obra, base, iva, total, IF(aceptado, 'Aceptado', '') aceptado, idactividad FROM ing_presupuestos " &
            "WHERE papelera=0 AND YEAR(fecha)=@p0 AND CONCAT(numero, IFNULL(serie,''),' ',cliente,' ',IFNULL(obra,'')) LIKE @p1"
        If Val(txtActividad.SelectedValue & "") <> 0 Then sql &= " AND idactividad=@p2"
        ' This search is always a contains match. The activity value is passed even when zero so
        ' that @p2 keeps its position.
        filtrado = consultar(sql & " ORDER BY fecha, numero", bdEmpresaServer, CInt(udEjercicio.Value), "%" & txtBuscar.Text & "%", Val(txtActividad.SelectedValue & ""))
        llenarListado(lvListado, filtrado, "fecha", "numero", "cliente", "obra", "base", "iva", "total", "aceptado")
    End Sub

    ''' <summary>
    ''' Sin destino abre el presupuesto para editarlo; desde un albarán lo importa en él.
    ''' </summary>
    Private Sub enviarDatos()
        Dim id As String = idSeleccionado(lvListado)
        If id = "" Then Exit Sub
        ' lbDestino is filled by whoever opens the list; any other text, including empty, opens
        ' the editor.
        Select Case lbDestino.Text
            Case "editarAlbaran"
                frmEditarAlbaran.ImportarPresupuesto(id)
                ' Import destinations close this list straight after importing, with no reload.
                Me.Dispose()
            Case "editarAlbaranExt"
                frmEditarAlbaranExt.ImportarPresupuesto(id)
                Me.Dispose()
            Case Else
                With frmEditarPresupuesto
                    .Text = "Modificar presupuesto"
                    .cargarActividades(filtrado.Select("id=" & id)(0)("idactividad"))
                    .lbid.Text = id
                    .cargarpresupuesto()
                    ' Existing quotes open with chBloqueo checked; the new-quote path does not set
                    ' it.
                    .chBloqueo.Checked = True
                    .ShowDialog()
                End With
                cargarListado()
        End Select
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        ' A zero or empty activity stops creation, because the new quote is created under the
        ' chosen activity.
        If Val(txtActividad.SelectedValue & "") = 0 Then MsgBox("Situese en una actividad", MsgBoxStyle.Information, "Aviso") : Exit Sub
        With frmEditarPresupuesto
            .Text = "Nuevo presupuesto"
            .cargarActividades(txtActividad.SelectedValue)
            .lbejercicio.Text = "/" & udEjercicio.Value
            .txtFecha.Text = If(udEjercicio.Value = Date.Now.Year, Format(Date.Now, "dd/MM"), If(udEjercicio.Value < Date.Now.Year, "31/12", "01/01"))
            .numeropresupuesto()
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick, btnModificar.Click
        enviarDatos()
    End Sub

    Private Sub filtros_Changed(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged, txtActividad.SelectedIndexChanged, txtBuscar.TextChanged
        If CType(sender, Control).Focused Then cargarListado()
    End Sub

    Private Sub frmListadoPresupuestos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub
End Class
