' Proposes invoice numbers and loads customer data for an invoice edit form. Activities must be
' bound first, because both series loading and numbering read the selected activity id. Numbering
' also depends on the date and series fields.
Imports System.Data.OleDb
Partial Public Class frmEditarFacturaExt
    Inherits System.Windows.Forms.Form

    Sub numeroFactura()
        txtNumero.Text = 1
        ' The year comes from the date text joined with lbejercicio, and the range covers that
        ' whole year; for example, a maximum of 41 gives 42.
        Dim filaF As DataRow = consultar("SELECT Max(ing_facturas.numero) AS MaxDenumero FROM ing_facturas " &
                                         " WHERE fecha Between '" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-01-1' AND " &
                                         "'" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-12-31' And idactividad=" & txtActividad.SelectedValue &
                                         " And serie='" & txtSerie.Text.Replace("\", "\\").Replace("'", "''") & "' AND papelera=0", bdEmpresaServer).Rows(0)

        ' With no matching rows Max returns null, so the default of 1 stays.
        If IsDBNull(filaF.Item("MaxDenumero")) = False Then
            txtNumero.Text = Val(filaF.Item("MaxDenumero")) + 1
        End If
    End Sub
    Sub cargarSeries()
        ' GROUP BY lists each series only once, sorted.
        Dim dtSerie As DataTable = consultar("Select serie FROM ing_facturas WHERE idactividad=" & txtActividad.SelectedValue & " AND papelera=0 GROUP BY serie ORDER BY serie", bdEmpresaServer)
        txtSerie.Items.Clear()

        For i = 0 To dtSerie.Rows.Count - 1
            ' Each item is the series as stored, so numeroFactura matches it.
            txtSerie.Items.Add(dtSerie.Rows(i).Item("serie").ToString)
        Next
    End Sub


    Friend Sub cargarActividades(actividad As Integer)

        Dim dt As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = dt
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        ' Zero leaves the combo's default selection.
        If actividad <> 0 Then
            txtActividad.SelectedValue = actividad
        End If
    End Sub
    Private Sub txtCif_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCif.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarListaClientes()
        End Select
    End Sub

    Sub buscarListaClientes()

        With frmListadoClientes
            .lbDestino.Text = "editarFacturaExt"
            ' ShowDialog blocks, so cargarCliente runs only after the list closes.
            .ShowDialog()
        End With
        cargarCliente()
    End Sub
    ''' <summary>
    ''' Loading also runs when focus leaves the field, so a typed code is read without pressing F4.
    ''' </summary>
    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        cargarCliente()
    End Sub
End Class
