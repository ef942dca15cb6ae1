''' <summary>
''' Lists invoices from rrhh_Comercialesfacturas, each joined to its comercial, between two dates of
''' the chosen year and filtered by the comercial's CIF or name. Each date is the day/month text box
''' plus a "/year" label that udEjercicio keeps in step. Editing or adding opens
''' frmEditarFacturaComercial modally and reloads the list afterwards.
''' </summary>
Public Class frmListadoFacturaComerciales
    Dim filtrado As DataTable

    Friend Sub cargarListado()
        ' The series is appended to the number, and IFNULL keeps the bare number when there is no
        ' series. CDate fails on text that is not a date, which is why filtros_Changed checks
        ' IsDate first.
        filtrado = consultar("SELECT f.id, f.fecha, CONCAT(f.numero, IFNULL(f.serie,'')) numero, TRIM(CONCAT(c.cif,' ',c.nombre,' ',c.apellido1,' ',c.apellido2)) comercial, f.base, f.iva, f.retencion, f.total " &
            "FROM rrhh_Comercialesfacturas f JOIN rrhh_comerciales c ON f.idComercial=c.id WHERE f.fecha BETWEEN @p0 AND @p1 AND CONCAT(c.cif,' ',c.nombre,' ',c.apellido1,' ',c.apellido2) LIKE @p2 ORDER BY f.fecha, f.numero",
            bdEmpresaServer, CDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text), CDate(txtHastaFecha.Text & lbHastaEjercicio.Text), "%" & txtBuscar.Text & "%")
        llenarListado(lvListado, filtrado, "fecha", "numero", "comercial", "base", "iva", "retencion", "total")
    End Sub

    Private Sub modificar()
        Dim id As String = idSeleccionado(lvListado)
        If id = "" Then Exit Sub
        With frmEditarFacturaComercial
            .lbidfactura.Text = id
            .Text = "Modificar factura"
            .cargarDatos()
            ' An existing invoice opens with the lock box shown and ticked.
            .chBloqueo.Checked = True
            .chBloqueo.Visible = True
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        With frmEditarFacturaComercial
            .Text = "Nueva factura"
            ' A new invoice gets the "/year" suffix of the selected year.
            .lbejercicio.Text = "/" & udEjercicio.Value
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick, btnModificar.Click
        modificar()
    End Sub

    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        ' Both labels change together so the two dates stay in the same year; reloads happen only
        ' for user changes.
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value
        If udEjercicio.Focused Then cargarListado()
    End Sub

    ''' <summary>
    ''' The date boxes reload on Leave rather than while typing, and only when both compose valid
    ''' dates.
    ''' </summary>
    Private Sub filtros_Changed(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged, txtDesdeFecha.Leave, txtHastaFecha.Leave
        If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) And IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) Then cargarListado()
    End Sub

    Private Sub frmListadoFacturaComerciales_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Disposing on close lets the next opening start from a fresh form.
        Me.Dispose()
    End Sub
End Class
