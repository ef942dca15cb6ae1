' Lists fixed-asset depreciation rows that are not yet posted and are dated on or before a cut-off
' date, so the user can pick which ones to carry into an accounting entry. Leaving the date box
' normalizes its text and rebuilds the list from the database. Accept hands every checked row to
' frmEditarAsiento.arrAmortizaciones and disposes this form, so that form reads the rows
' afterwards. The context menu flags the selected rows as posted and reloads the list, which drops
' them.
Imports MySql.Data.MySqlClient

Public Class frmGenerarAmortizaciones


    Sub cargarActividades()
        Dim dt As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = dt
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
    End Sub

    Friend Sub cargarInmobilizado()
        lvListado.Items.Clear()

        ' The day and month typed in txtFecha are joined with lbejercicio to form the cut-off
        ' date. If the joined text is not a valid date, the user is told and nothing is loaded.
        Dim fechaCorte As Date
        If Not Date.TryParse(txtFecha.Text & lbejercicio.Text, fechaCorte) Then
            MsgBox("Fecha no valida", vbInformation, "Aviso")
            Exit Sub
        End If
        Dim fecha As String = formatoFechaDb(fechaCorte)
        ' Only rows whose contabilizado flag is false and whose date is on or before the cut-off
        ' are loaded, oldest first.
        Dim dt As DataTable = consultar("SELECT cont_inmobilizadoamortizacion.id, cont_inmobilizadoamortizacion.fecha, cont_inmobilizado.descripcion, cont_inmobilizadoamortizacion.porcentaje, cont_inmobilizadoamortizacion.importe FROM cont_inmobilizado JOIN cont_inmobilizadoamortizacion ON cont_inmobilizado.id=cont_inmobilizadoamortizacion.idinmobilizado WHERE cont_inmobilizadoamortizacion.fecha<='" & fecha & "' " & " AND cont_inmobilizadoamortizacion.contabilizado=False ORDER BY cont_inmobilizadoamortizacion.fecha", bdEmpresaServer)

        lvListado.Items.Clear()
        For x As Integer = 0 To dt.Rows.Count - 1
            lvListado.Items.Add(dt.Rows(x).Item("id"))
            ' New rows take the state of the "all" box, so any reload discards the user's
            ' individual checks.
            lvListado.Items(x).Checked = chTodos.Checked
            lvListado.Items(x).SubItems.Add(dt.Rows(x).Item("fecha"))
            lvListado.Items(x).SubItems.Add(dt.Rows(x).Item("descripcion"))
            lvListado.Items(x).SubItems.Add(dt.Rows(x).Item("porcentaje"))
            lvListado.Items(x).SubItems.Add(dt.Rows(x).Item("importe"))
        Next x
        lvListado.HideSelection = True

    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim b As Integer = 0
        For x As Integer = 0 To lvListado.Items.Count - 1
            If lvListado.Items(x).Checked = True Then
                ' The ListViewItem itself is passed on, with the id as its Text and date,
                ' description, percentage and amount as subitems in that order.
                frmEditarAsiento.arrAmortizaciones.Add(lvListado.Items(x))
                b += 1
            End If
        Next
        'Cerramos Form
        Me.Dispose()
    End Sub

    Private Sub txtFecha_TextChanged(sender As Object, e As EventArgs) Handles txtFecha.TextChanged

    End Sub

    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        ' The year label with its slashes removed is given to formatoDDMM, and cargarInmobilizado
        ' then joins the result with the label to build the cut-off.
        txtFecha.Text = formatoDDMM(txtFecha.Text, lbejercicio.Text.Replace("/", ""))

        cargarInmobilizado()
    End Sub

    Private Sub MarcarComoContabilizadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MarcarComoContabilizadoToolStripMenuItem.Click
        ' This acts on selected rows, not checked ones, and sends one UPDATE per row using the id
        ' kept in the item's Text.
        For Each item As ListViewItem In lvListado.SelectedItems
            Dim idamortizacion As Integer = CInt(item.Text)
            'Actualizamos
            execSql("UPDATE cont_inmobilizadoamortizacion SET contabilizado=1 WHERE id=" & idamortizacion & " ", bdEmpresaServer)
        Next
        cargarInmobilizado()
    End Sub

    Private Sub frmGenerarAmortizaciones_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
