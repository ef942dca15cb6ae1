''' <summary>
''' Shows rows of hpd_mediadores in lvListado, filtered by the text in txtbusca, and reloads them
''' whenever that text changes or the frmEditarMediador dialog closes. Adding and editing use the
''' same dialog: both call cargarVias and cargarPaises first, and editing also sets lbid and calls
''' cargarDatos before showing it.
''' </summary>
Public Class frmListadoMediadores
    Dim filtrado As DataTable

    Sub cargarListado()
        ' The search text may appear anywhere in cif and the name parts joined by spaces, so an
        ' empty box lists every row; IFNULL stops a missing nombrecomercial from making the whole
        ' CONCAT NULL and hiding the row.
        filtrado = consultar("SELECT id, cif, TRIM(CONCAT(nombre,' ',apellido1,' ',apellido2)) nombre, nombrecomercial, telefono, email FROM hpd_mediadores " &
            "WHERE CONCAT(cif,' ',nombre,' ',apellido1,' ',apellido2,' ',IFNULL(nombrecomercial,'')) LIKE @p0 ORDER BY nombrecomercial, nombre", bdEmpresaServer, "%" & txtbusca.Text & "%")
        llenarListado(lvListado, filtrado, "nombrecomercial", "nombre", "cif", "telefono", "email")
    End Sub

    Private Sub modificar()
        Dim id As String = idSeleccionado(lvListado)
        If id = "" Then Exit Sub
        With frmEditarMediador
            .cargarVias()
            .cargarPaises()
            .lbid.Text = id
            .cargarDatos()
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        With frmEditarMediador
            .cargarVias()
            .cargarPaises()
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick, btnModificar.Click
        modificar()
    End Sub

    Private Sub txtbusca_TextChanged(sender As Object, e As EventArgs) Handles txtbusca.TextChanged
        cargarListado()
    End Sub

    Private Sub frmListadoMediadores_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
End Class
