''' <summary>
''' Lists payroll payment remittances of one year and opens them in frmEditarRemesaNominas. When the
''' list was opened with destination "asientoApuntes", it instead stores the chosen id in
''' modContabilidad.idPagoNominasImportacion and closes. On load the year is copied from the main
''' form, and the list is reloaded after each editor dialog.
''' </summary>
Public Class frmListadoRemesasNominas
    Dim filtrado As DataTable

    Private Sub frmListadoRemesasNominas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        udEjercicio.Value = frmPrincipal.udEjercicio.Value
        cargarListado()
    End Sub

    Friend Sub cargarListado()
        ' Same columns as the collection remittances, read from rrhh_remesas; the accounted flag
        ' is shown as "Sí" or left empty.
        filtrado = consultar("SELECT id, fecha, cuenta, sufijo, total, situacion, IF(contabilizado, 'Sí', '') contabilizado FROM rrhh_remesas WHERE YEAR(fecha)=@p0 ORDER BY fecha, id", bdEmpresaServer, CInt(udEjercicio.Value))
        llenarListado(lvListado, filtrado, "fecha", "cuenta", "sufijo", "total", "situacion", "contabilizado")
    End Sub

    ''' <summary>
    ''' Desde el asiento, la remesa elegida queda para importar sus cobros; si no, se abre.
    ''' </summary>
    Private Sub enviarDatos()
        Dim id As String = idSeleccionado(lvListado)
        If id = "" Then Exit Sub
        If lbDestino.Text = "asientoApuntes" Then
            ' The id goes into a shared module field rather than onto the calling form, and the
            ' list closes without opening the editor.
            modContabilidad.idPagoNominasImportacion = id
            Me.Dispose()
            Exit Sub
        End If
        With frmEditarRemesaNominas
            .lbId.Text = id
            .cargarCuentas()
            .verRemesa()
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        With frmEditarRemesaNominas
            .cargarCuentas()
            ' A new payroll remittance is dated today, with the full year.
            .txtFecha.Text = Format(Date.Now, "dd/MM/yyyy")
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick, btnModificar.Click
        enviarDatos()
    End Sub

    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        ' Only a year change made by the user reloads; the value set in Load does not trigger this
        ' handler's query.
        If udEjercicio.Focused Then cargarListado()
    End Sub

    Private Sub frmListadoRemesasNominas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub
End Class
