''' <summary>
''' Lists operation certificates for one exercise, optionally for one activity, and matches the
''' search text against the client local's commercial name. Adding or editing opens
''' frmExtintoresEditarCertificadoOperaciones modally, and the list is reloaded when it closes.
''' Filter changes reload only when the user changed the control, tracked through focus.
''' </summary>
Public Class frmListadoCertificadoOperaciones
    Dim filtrado As DataTable

    Private Sub frmListadoCertificadoOperaciones_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The exercise starts at the main window's exercise, and the activity combo is loaded
        ' before the first query reads it.
        udEjercicio.Value = frmPrincipal.udEjercicio.Value
        cargarComboActividades(txtActividad, True)
        cargarListado()
    End Sub

    ''' <summary>
    ''' Certificados de operaciones del ejercicio con su cliente y técnico.
    ''' </summary>
    Private Sub cargarListado()
        Dim sql As String = "SELECT c.id, c.fecha, CONCAT(c.numero, IFNULL(c.serie,'')) numero, l.nombrecomercial cliente, TRIM(CONCAT(o.nombre,' ',o.apellido1,' ',o.apellido2)) tecnico " &
            "FROM extintor_certificadoOperaciones c JOIN ing_clientes_locales l ON c.idclientelocal=l.id LEFT JOIN rrhh_obreros o ON c.idtecnico=o.id " &
            "WHERE YEAR(c.fecha)=@p0 AND l.nombrecomercial LIKE @p1"
        ' An empty or zero activity means all activities; appending "" and using Val turns a
        ' missing value into 0.
        If Val(txtActividad.SelectedValue & "") <> 0 Then sql &= " AND c.idactividad=@p2"
        ' @p2 is always passed but is only used when the activity condition was added. Ordering is
        ' by date, then number.
        filtrado = consultar(sql & " ORDER BY c.fecha, c.numero", bdEmpresaServer, CInt(udEjercicio.Value), "%" & txtBuscar.Text & "%", Val(txtActividad.SelectedValue & ""))
        llenarListado(lvListado, filtrado, "fecha", "numero", "cliente", "tecnico")
    End Sub

    Private Sub modificar()
        Dim id As String = idSeleccionado(lvListado)
        If id = "" Then Exit Sub
        With frmExtintoresEditarCertificadoOperaciones
            .lbid.Text = id
            ' The editor receives the activity currently filtered here.
            .cargarActividades(Val(txtActividad.SelectedValue & ""))
            .cargarCertificado()
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        With frmExtintoresEditarCertificadoOperaciones
            .cargarActividades(Val(txtActividad.SelectedValue & ""))
            ' A new certificate gets the exercise as "/" plus the year and today's day/month, and
            ' numeroCertificadoOperaciones is called before the dialog opens.
            .lbejercicio.Text = "/" & udEjercicio.Value
            .txtFecha.Text = Format(Date.Now, "dd/MM")
            .numeroCertificadoOperaciones()
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick, btnModificar.Click
        modificar()
    End Sub

    Private Sub filtros_Changed(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged, txtActividad.SelectedIndexChanged, txtBuscar.TextChanged
        ' Only a control that has focus triggers a reload, so values set from code during Load do
        ' not query again.
        If CType(sender, Control).Focused Then cargarListado()
    End Sub

    Private Sub frmListadoCertificadoOperaciones_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
End Class
