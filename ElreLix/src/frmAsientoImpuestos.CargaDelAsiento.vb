' Loads a saved accounting entry into the form with one query, keyed by the id in lbidAsiento. The
' query returns one row per entry line, joined to its account code and, when found, the user's
' name. The header fields are filled from the first row, and each row is then passed to
' cargarLinea in line order. The activity list, the PDF button and the lock checkbox are set on
' frmEditarAsiento.
Imports System.ComponentModel
Imports Newtonsoft.Json
Partial Public Class frmAsientoImpuestos
    Inherits System.Windows.Forms.Form

    Friend Sub cargarActividades(ByVal actividad As Integer)
        Dim dt As DataTable
        dt = modFunciones_comunes.cargarActividades(False)
        frmEditarAsiento.txtActividad.DataSource = dt
        frmEditarAsiento.txtActividad.ValueMember = "id"
        frmEditarAsiento.txtActividad.DisplayMember = "actividad"
        ' SelectedValue is set last, after ValueMember names the "id" column it matches against.
        frmEditarAsiento.txtActividad.SelectedValue = actividad


    End Sub

    Friend Sub cargarAsiento()
        Dim SQL As String
        Dim dt1 As DataTable

        ' Val gives 0 for non-numeric text.
        SQL = "SELECT cont_asientos.fecha, cont_asientos.documento, cont_subcuentas.subcuenta, cont_asientos.PDF, cont_apuntes.*, usuarios.nombre usuario
FROM cont_asientos 
JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento 
JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id 
LEFT JOIN " & USUARIOSERVIDOR & "_god_comun.usuarios ON cont_asientos.idusuario=usuarios.id
WHERE cont_asientos.id=" & Val(lbidAsiento.Text) & " ORDER by cont_apuntes.linea, cont_apuntes.id"

        dt1 = consultar(SQL, bdEmpresaServer)

        Dim nl = dt1.Rows.Count

        If nl > 0 Then
            ' Only day and month are shown.
            txtFecha.Text = Format(CDate(dt1.Rows(0).Item("fecha")), "dd/MM")
            If Not IsDBNull(dt1.Rows(0).Item("documento")) Then txtNumero.Text = dt1.Rows(0).Item("documento")
            frmEditarAsiento.btnVistaPdf.Visible = dt1.Rows(0).Item("PDF")
            If Not IsDBNull(dt1.Rows(0).Item("usuario")) Then lbUsuario.Text = dt1.Rows(0).Item("usuario")

            For I As Integer = 0 To nl - 1
                'TRATAMIENTO DE LAS LÍNEAS DEL ASIENTO
                cargarLinea(dt1.Rows(I)("subcuenta"), dt1.Rows(I)("idtipooperacion"), dt1.Rows(I)("importe"), dt1.Rows(I)("iva"), dt1.Rows(I)("re"), dt1.Rows(I)("ret"), dt1.Rows(I)("modelos"), dt1.Rows(I)("linea"), dt1.Rows(I)("idinmobilizado"))
                ' AndAlso reads idcontejo only when the company setting is on. Any matched line
                ' hides the checkbox.
                If RWEMPRESA("bloquearCotejados") AndAlso dt1.Rows(I).Item("idcontejo") <> 0 Then
                    frmEditarAsiento.chBloqueo.Visible = False
                End If
            Next
        End If
    End Sub

End Class
