''' <summary>
''' Lists commission calculations per salesperson within a date range, filtered by status and by a
''' name search, and lets the user add, edit or delete them through frmEditarComisionesComerciales.
''' cargarListado is the central refresh: it queries the grouped commission lines, fills lvListado
''' and totals the commissions. The add, edit, delete, date, year, status and search handlers all
''' finish by calling it. modificar and eliminar read the calculation id and salesperson id back
''' from the ListView columns that cargarListado fills, so those columns must keep their order.
''' </summary>
Public Class frmListadoComisionesComerciales
    ''' <summary>
    ''' Holds the last query result and is replaced on each refresh.
    ''' </summary>
    Dim tbComisiones As DataTable

    Private Sub frmListadoComisionesComerciales_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub btnAñadir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAñadir.Click
        ' Works on the edit form's default instance and shows it modally, so the list reloads only
        ' after the dialog closes.
        Dim f As frmEditarComisionesComerciales = frmEditarComisionesComerciales
        With f
            .txtFecha.Text = DateTime.Now.ToShortDateString
            .cargarComerciales()
            .nuevasComisiones()
            .ShowDialog()
        End With

        Me.cargarListado()
    End Sub

    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        modificar()
    End Sub

    Private Sub modificar()
        If Me.lvListado.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        ' Column 0 holds the calculation id and subitem 2 the salesperson id, as cargarListado
        ' adds them; the text is implicitly converted to Integer.
        Dim num As Integer = Me.lvListado.SelectedItems(0).Text
        Dim idcomercial As Integer = Me.lvListado.SelectedItems(0).SubItems(2).Text

        Dim f As frmEditarComisionesComerciales = frmEditarComisionesComerciales
        With f
            .lbId.Text = num
            .txtFecha.Text = DateTime.Now.ToShortDateString
            ' The edit form loads only the selected salesperson's lines, and its lock box is
            ' ticked before it opens.
            .modificarComisiones(idcomercial)
            .chBloqueo.Checked = True
            .ShowDialog()
        End With

        Me.cargarListado()
    End Sub

    Friend Sub cargarListado()
        Dim desdeFecha, hastaFecha, extraSql As String
        Try
            ' Each date is the typed day/month plus the "/year" label, e.g. "15/03" & "/2024"
            ' gives "15/03/2024". If either conversion throws, the list is emptied and the total
            ' is set to zero.
            desdeFecha = formatoFechaDb(Me.txtDesdeFecha.Text & Me.lbDesdeEjercicio.Text)
            hastaFecha = formatoFechaDb(Me.txtHastaFecha.Text & Me.lbHastaEjercicio.Text)
        Catch ex As Exception
            Me.lvListado.Items.Clear()
            txtTotalTotales.Text = FormatNumber(0)
            MsgBox("Fecha no valida: " & ex.Message, vbOKOnly + vbExclamation, "Aviso")
            Exit Sub
        End Try

        extraSql = ""
        ' "Listado" keeps statuses starting with LST, "Facturado" keeps those starting with FACT,
        ' and an empty box keeps only lines with an empty status. Any other text adds no
        ' condition.
        Select Case Me.txtSituacion.Text
            Case "Listado"
                extraSql = " AND rrhh_comisionesComercialespartidas.situacion LIKE 'LST%'"
            Case "Facturado"
                extraSql = " AND rrhh_comisionesComercialespartidas.situacion LIKE 'FACT%'"
            Case ""
                extraSql = " AND rrhh_comisionesComercialespartidas.situacion=''"
            Case Else
        End Select

        ' Backslashes and single quotes are doubled so the typed text stays inside the quoted LIKE
        ' pattern.
        Dim busca As String = Me.txtBusca.Text.Replace("\", "\\").Replace("'", "''")

        ' Grouping by calculation and salesperson makes each row one salesperson's summed
        ' commission within one calculation, ordered by date.
        tbComisiones = consultar("SELECT rrhh_comisionesComerciales.id, rrhh_comisionesComerciales.fecha, rrhh_comerciales.id idComercial, CONCAT(rrhh_comerciales.nombre,' ',rrhh_comerciales.apellido1,' ',rrhh_comerciales.apellido2) comercial, SUM(rrhh_comisionesComercialespartidas.comision) comisiones, rrhh_comisionesComercialespartidas.situacion" & vbCrLf & _
                                 "FROM rrhh_comisionesComerciales" & vbCrLf & _
                                 "JOIN rrhh_comisionesComercialespartidas ON rrhh_comisionesComerciales.id=rrhh_comisionesComercialespartidas.idComisionComercial" & vbCrLf & _
                                 "JOIN rrhh_comerciales ON rrhh_comisionesComercialespartidas.idComercial=rrhh_comerciales.id" & vbCrLf & _
                                 "WHERE rrhh_comisionesComerciales.fecha BETWEEN '" & desdeFecha & "' AND '" & hastaFecha & "' AND CONCAT(rrhh_comerciales.nombre,' ',rrhh_comerciales.apellido1,' ',rrhh_comerciales.apellido2) LIKE '%" & busca & "%' " & extraSql & vbCrLf & _
                                 "GROUP BY rrhh_comisionesComerciales.id, rrhh_comisionesComercialespartidas.idComercial" & vbCrLf & _
                                 "ORDER BY rrhh_comisionesComerciales.fecha", bdEmpresaServer)

        Me.lvListado.Items.Clear()

        Dim tBase As Decimal = 0

        If tbComisiones.Rows.Count > 0 Then
            ' lbid takes the id of the first row returned.
            Me.lbid.Text = tbComisiones.Rows(0)("id")
        End If

        Dim [comision] As Decimal
        Dim situacion As String
        ' Items are added in row order, so Items(i) always matches Rows(i).
        For i = 0 To tbComisiones.Rows.Count - 1
            Me.lvListado.Items.Add(tbComisiones.Rows(i)("id"))
            Me.lvListado.Items(i).SubItems.Add(tbComisiones.Rows(i)("fecha")) 'fecha
            Me.lvListado.Items(i).SubItems.Add(tbComisiones.Rows(i)("idComercial"))
            Me.lvListado.Items(i).SubItems.Add(tbComisiones.Rows(i)("comercial"))
            [comision] = CDec(tbComisiones.Rows(i)("comisiones"))
            Me.lvListado.Items(i).SubItems.Add(FormatNumber([comision]))

            situacion = tbComisiones.Rows(i)("situacion")
            Me.lvListado.Items(i).SubItems.Add(situacion)
            If situacion <> "" Then
                ' The colour comes from the prefix before the first underscore, e.g. "FACT_12"
                ' gives FACT and dark green. Other prefixes keep the default colour.
                Select Case situacion.Split("_")(0)
                    Case "FACT"
                        Me.lvListado.Items(i).ForeColor = Color.DarkGreen
                    Case "LST"
                        Me.lvListado.Items(i).ForeColor = Color.Blue
                End Select
            End If

            ' Running total of the formatted column, shown in txtTotalTotales after the loop.
            tBase += [comision]
        Next i

        txtTotalTotales.Text = FormatNumber(tBase)
    End Sub

    Private Sub lvListado_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListado.DoubleClick
        modificar()
    End Sub

    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
        eliminar()
    End Sub

    Private Sub eliminar()
        If Me.lvListado.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        Dim resu As Integer

        resu = MsgBox("Seguro que quieres eliminar el calculo seleccionado", vbYesNo + vbInformation, "Aviso")

        If resu = vbYes Then
            Dim idcomision, idcomercial As Integer
            ' Only that salesperson's lines in the calculation are deleted; the calculation's row
            ' in rrhh_comisionesComerciales is left in place.
            idcomision = Me.lvListado.SelectedItems(0).Text
            idcomercial = Me.lvListado.SelectedItems(0).SubItems(2).Text

            execSql("DELETE FROM rrhh_comisionesComercialespartidas WHERE idComisionComercial=" & idcomision & " AND idComercial=" & idcomercial & "", bdEmpresaServer)

            Me.cargarListado()
            ' Cleared after the reload, so any id that cargarListado put in lbid is discarded.
            Me.lbid.Text = ""
        End If

    End Sub

    Private Sub frmListadoComisionesComerciales_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub udEjercicio_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udEjercicio.ValueChanged
        ' The Focused check limits reloads to changes the user makes on the control itself.
        If Me.udEjercicio.Focused Then
            Me.lbDesdeEjercicio.Text = "/" & Me.udEjercicio.Value
            Me.lbHastaEjercicio.Text = "/" & Me.udEjercicio.Value
            Me.cargarListado()
        End If
    End Sub

    Private Sub txtDesdeHastaFecha_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesdeFecha.LostFocus, txtHastaFecha.LostFocus
        ' Normalises the typed date with the selected year before reloading.
        TryCast(sender, TextBox).Text = formatoDDMM(TryCast(sender, TextBox).Text, CStr(Me.udEjercicio.Value))
        Me.cargarListado()
    End Sub

    Private Sub tmBusqueda_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmBusqueda.Tick
        ' Each keystroke restarts the timer, so the reload runs once after typing pauses. Stopping
        ' the timer here keeps it from repeating.
        Me.tmBusqueda.Stop()
        Me.cargarListado()
    End Sub

    Private Sub txtBusca_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBusca.TextChanged
        Me.tmBusqueda.Stop()
        Me.tmBusqueda.Start()
    End Sub

    Private Sub txtSituacion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSituacion.SelectedIndexChanged
        ' Reloads only when the user changes the status on the focused control.
        If Me.txtSituacion.Focused Then
            Me.cargarListado()
        End If
    End Sub

    Private Sub btnGuardarPdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardarPdf.Click

    End Sub

    Private Sub lvListado_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvListado.SelectedIndexChanged

    End Sub
End Class
