Public Class frmListadoInspeccionBies
    Dim filtrado As DataTable

    Private Sub frmListadoInspeccionBies_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        udEjercicio.Value = Date.Now.Year
        cargarComboActividades(txtActividad, True)
        cargarListado()
    End Sub

    Friend Sub fechasMes()
        FECHASDEMES(txtMes, txtDesdeFecha, txtHastaFecha, Date.Now.Year)
    End Sub

    ''' <summary>
    ''' Inspecciones de BIEs revisadas entre las fechas elegidas, por local del cliente.
    ''' </summary>
    Private Sub cargarListado()
        Dim sql As String = "SELECT b.id, b.fecharevision, CONCAT(l.nombrecomercial,' - ',l.via,' ',l.direccion,', ',l.numero,' ',l.poblacion) localizacion, b.fecharevisionanual, b.fecharevisiontrimestral " &
            "FROM extintor_inspeccionbies b JOIN ing_clientes_locales l ON b.idclientelocal=l.id WHERE b.fecharevision BETWEEN @p0 AND @p1 AND l.nombrecomercial LIKE @p2"
        If Val(txtActividad.SelectedValue & "") <> 0 Then sql &= " AND b.idactividad=@p3"
        filtrado = consultar(sql & " ORDER BY b.fecharevision, b.id", bdEmpresaServer, CDate(txtDesdeFecha.Text & "/" & udEjercicio.Value), CDate(txtHastaFecha.Text & "/" & udEjercicio.Value),
                             "%" & txtBuscar.Text & "%", Val(txtActividad.SelectedValue & ""))
        llenarListado(lvListado, filtrado, "fecharevision", "localizacion", "fecharevisionanual", "fecharevisiontrimestral")
    End Sub

    Private Sub modificar()
        Dim id As String = idSeleccionado(lvListado)
        If id = "" Then MsgBox("Seleccione la inspección que quiere modificar", MsgBoxStyle.Information, "Aviso") : Exit Sub
        With frmEditarInspeccionBies
            .Text = "Modificar Inspeccion Bies"
            .cargarActividades(Val(txtActividad.SelectedValue & ""))
            .lbid.Text = id
            .cargarDatos()
            .chBloqueo.Checked = True
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        With frmEditarInspeccionBies
            .cargarActividades(Val(txtActividad.SelectedValue & ""))
            .cargarConfiguracion()
            .txtFechaPuestaMarcha.Text = Date.Now.ToShortDateString
            .txtFechaRevision.Text = Date.Now.ToShortDateString
            .txtFechaRevisonAnual.Text = Date.Now.ToShortDateString
            .txtFechaRevisonTrimestral.Text = Date.Now.ToShortDateString
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick, btnModificar.Click
        modificar()
    End Sub

    Private Sub txtMes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtMes.SelectedIndexChanged, udEjercicio.ValueChanged
        If CType(sender, Control).Focused Then
            FECHASDEMES(txtMes, txtDesdeFecha, txtHastaFecha, udEjercicio.Value)
            cargarListado()
        End If
    End Sub

    Private Sub filtros_Changed(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged, txtBuscar.TextChanged
        If CType(sender, Control).Focused Then cargarListado()
    End Sub

    Private Sub frmListadoInspeccionBies_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
End Class
