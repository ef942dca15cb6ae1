''' <summary>
''' Lists payroll receipts from rrhh_recibos, joined through rrhh_nominas to the worker in
''' rrhh_obreros, whose due date falls inside a day/month range of the chosen year. The list can be
''' narrowed by search text, activity, payment form and status, and a running total is shown.
''' cargarListado builds the query from the filter controls, fills lvListado and keeps the result in
''' filtrado, which the print and PDF exports reuse. Most filter handlers reload only after
''' activarBusqueda has been set by moving the mouse over GroupBox1. The clicked receipt id is held
''' in lbid, which the modify and delete actions read.
''' </summary>
Public Class frmListadoRecibosNomina
    ''' <summary>
    ''' Result of the last cargarListado, passed unchanged to the print and PDF exports, so they
    ''' show the last loaded listing.
    ''' </summary>
    Private filtrado As DataTable
    Private Sub cargarListado()
        ' The date boxes hold only day/month, so the year has to come from the labels; if either
        ' box is empty the previous listing stays.
        If txtDesdeFecha.Text = "" Or txtHastaFecha.Text = "" Then Exit Sub

        Dim totalimportes As Double = 0
        ' For example, "01/01" joined with "/2024" gives "01/01/2024", which CDate parses in the
        ' current culture before formatoFechaDb turns it into the query's date text.
        Dim desdefecha As String = formatoFechaDb(CDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text))
        Dim hastafecha As String = formatoFechaDb(CDate(txtHastaFecha.Text & lbHastaEjercicio.Text))

        Dim filtroFormaPago As String = ""
        If txtFormaPago.Text <> "Todas" Then
            filtroFormaPago = " AND rrhh_recibos.formapago='" & txtFormaPago.Text & "'"
        End If
        Dim filtroSituacion As String = ""
        If txtSituacion.Text <> "Todos" Then
            filtroSituacion = "  AND rrhh_recibos.situacion='" & txtSituacion.Text & "'"
        End If

        Dim filtroActividad As String = ""
        ' A selected value of 0 adds no activity condition.
        If txtActividad.SelectedValue <> 0 Then
            filtroActividad = " AND rrhh_recibos.idactividad='" & txtActividad.SelectedValue & "'"
        End If

        ' Backslashes and single quotes are doubled so they stay inside the LIKE string literal
        ' instead of ending it.
        Dim textoBuscar As String = Replace(Replace(txtBuscar.Text, "\", "\\"), "'", "''")

        ' The search text may match anywhere in "cif nombre apellido1 apellido2", so empty text
        ' matches every row; BETWEEN includes both end dates.
        filtrado = consultar("SELECT rrhh_recibos.id, rrhh_recibos.vencimiento, rrhh_obreros.cif, CONCAT(rrhh_obreros.nombre, ' ', rrhh_obreros.apellido1, ' ', rrhh_obreros.apellido2) nombre, rrhh_recibos.importe, rrhh_recibos.formapago, rrhh_recibos.situacion, rrhh_recibos.fechapago
 FROM rrhh_recibos
 JOIN rrhh_nominas ON rrhh_recibos.idnomina=rrhh_nominas.id
 JOIN rrhh_obreros ON rrhh_nominas.idobrero=rrhh_obreros.id
 WHERE CONCAT(rrhh_obreros.cif,' ', rrhh_obreros.nombre, ' ', rrhh_obreros.apellido1, ' ', rrhh_obreros.apellido2) LIKE '%" & textoBuscar & "%' 
 " & filtroActividad & " " & filtroFormaPago & " " & filtroSituacion & "
 AND rrhh_recibos.vencimiento BETWEEN '" & desdefecha & "' AND '" & hastafecha & "'
 ORDER BY rrhh_recibos.vencimiento", bdEmpresaServer)

        ' Clearing first keeps item index i aligned with row i, because each row adds exactly one
        ' item.
        lvListado.Items.Clear()
        With filtrado
            For i As Integer = 0 To .Rows.Count - 1
                lvListado.Items.Add(.Rows(i)("id"))
                lvListado.Items(i).SubItems.Add(.Rows(i)("vencimiento"))
                lvListado.Items(i).SubItems.Add(.Rows(i)("cif") & " " & .Rows(i)("nombre"))
                lvListado.Items(i).SubItems.Add(FormatNumber(.Rows(i)("importe")))
                lvListado.Items(i).SubItems.Add(.Rows(i)("formapago"))
                lvListado.Items(i).SubItems.Add(.Rows(i)("situacion"))
                ' The payment date subitem is added only when fechapago has text, so unpaid
                ' receipts have one fewer column.
                If .Rows(i)("fechapago").ToString <> "" Then
                    lvListado.Items(i).SubItems.Add(.Rows(i)("fechapago"))
                End If

                totalimportes = totalimportes + .Rows(i)("importe")
                ' New items take the check state chTodos has at load time.
                lvListado.Items(i).Checked = chTodos.Checked
            Next
        End With
        txtTotalImportes.Text = FormatNumber(totalimportes)
    End Sub
    Private Sub frmListadoFacturas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Changing the year raises udEjercicio_ValueChanged, which fills the year labels;
        ' activarBusqueda is still False, so the listing is loaded only by the explicit call
        ' below.
        udEjercicio.Value = Format(Date.Now, "yyyy")

        ' Activities load first so the first listing is already filtered by the principal
        ' activity.
        cargarActividades()
        txtFormaPago.Text = "Todas"
        txtSituacion.Text = "Todos"

        cargarListado()
        txtBuscar.Select()
    End Sub
    ''' <summary>
    ''' Binds the activity list and selects the first row flagged principal; if no row is flagged,
    ''' the combo keeps its default selection.
    ''' </summary>
    Friend Sub cargarActividades()
        Dim dt As DataTable = modFunciones_comunes.cargarActividades(True)
        txtActividad.DataSource = dt
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"

        For i As Integer = 0 To dt.Rows.Count - 1
            If CBool(dt.Rows(i)("principal")) Then
                txtActividad.SelectedValue = dt.Rows(i)("id")
                Exit Sub
            End If
        Next
    End Sub
    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        ' With no selected item, SelectedItems(0) throws; the exception is ignored and lbid keeps
        ' its previous id.
        Try
            lbid.Text = lvListado.SelectedItems(0).Text
        Catch ex As Exception
        End Try
    End Sub
    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        modificarRecibo()
    End Sub
    ''' <summary>
    ''' Hands the id to the edit form, which loads the receipt and is shown modally; the list
    ''' reloads after the dialog closes so edits appear.
    ''' </summary>
    Public Sub modificarRecibo()
        If lbid.Text <> "" Then
            With frmEditarReciboNomina
                .Text = "Modificar Recibo"
                .lbidRecibo.Text = lbid.Text
                .cargarRecibo()
                .ShowDialog()
                cargarListado()
            End With

        Else
            MsgBox("Seleccione el recibo que quiere modificar", MsgBoxStyle.Information, "Aviso")
        End If

    End Sub
    Private Sub btnEliminar_Click(sender As Object, e As EventArgs)
        eliminar()
    End Sub
    Public Sub eliminar()
        If lbid.Text = "" Then Exit Sub
        If MsgBox("¿Seguro que deseas eliminar el recibo seleccionado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Pregunta") = MsgBoxResult.Yes Then
            ' The list reloads afterwards whether the user answered Yes or No.
            execSql("DELETE FROM rrhh_recibos WHERE id=" & lbid.Text & "", bdEmpresaServer)
            lbid.Text = ""
        End If
        cargarListado()
    End Sub
    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        ' Restarting the timer on every keystroke delays the reload until typing pauses for one
        ' timer interval.
        tmBusqueda.Stop()
        tmBusqueda.Start()
    End Sub
    Private Sub txtSerie_SelectedIndexChanged(sender As Object, e As EventArgs)
        If activarBusqueda Then cargarListado()
    End Sub
    Private Sub opCif_CheckedChanged(sender As Object, e As EventArgs)
        txtBuscar.Focus()
        If activarBusqueda Then cargarListado()
    End Sub
    Private Sub txtTipoBusqueda_SelectedIndexChanged(sender As Object, e As EventArgs)
        txtBuscar.Focus()
        If activarBusqueda Then cargarListado()
    End Sub
    Private Sub txtDesdeFecha_LostFocus(sender As Object, e As EventArgs) Handles txtDesdeFecha.LostFocus
        If txtDesdeFecha.Text = "" Then Exit Sub
        ' Accepts "dd/mm"; otherwise the text is read as four digits "ddmm", so "1503" becomes
        ' "15/03" and is checked again.
        If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) Then
            cargarListado()
        Else
            txtDesdeFecha.Text = Mid(txtDesdeFecha.Text, 1, 2) & "/" & Mid(txtDesdeFecha.Text, 3, 2)
            If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) Then
                cargarListado()
            Else
                MsgBox("La fecha introducida no es valida", MsgBoxStyle.Information, "Aviso")
                ' After an invalid date the box resets to the start of the year without reloading.
                txtDesdeFecha.Text = "01/01"
            End If
        End If
    End Sub

    Private Sub txtDesdeFecha_TextChanged(sender As Object, e As EventArgs) Handles txtDesdeFecha.TextChanged
    End Sub

    Private Sub txtHastaFecha_LostFocus(sender As Object, e As EventArgs) Handles txtHastaFecha.LostFocus
        If txtHastaFecha.Text = "" Then Exit Sub
        If IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) Then
            cargarListado()
        Else
            txtHastaFecha.Text = Mid(txtHastaFecha.Text, 1, 2) & "/" & Mid(txtHastaFecha.Text, 3, 2)
            If IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) Then
                cargarListado()
            Else
                MsgBox("La fecha introducida no es valida", MsgBoxStyle.Information, "Aviso")
                ' After an invalid date the box resets to the end of the year without reloading.
                txtHastaFecha.Text = "31/12"
            End If
        End If
    End Sub

    Private Sub chTodos_CheckedChanged(sender As Object, e As EventArgs) Handles chTodos.CheckedChanged

    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarRecibo()
    End Sub

    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        ' The labels carry the slash so they can be appended directly to "dd/mm", for example 2024
        ' gives "/2024".
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value

        If activarBusqueda Then cargarListado()
    End Sub
    Private Sub txtFormaPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtFormaPago.SelectedIndexChanged
        If activarBusqueda Then cargarListado()
    End Sub
    Private Sub txtSituacion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtSituacion.SelectedIndexChanged
        If activarBusqueda Then cargarListado()
    End Sub
    Private Sub opCif_Click(sender As Object, e As EventArgs)
        txtBuscar.Focus()
        If activarBusqueda Then cargarListado()
    End Sub
    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Delete
                ' With nothing selected, the id from an earlier click is used; eliminar exits when
                ' lbid is empty.
                If lvListado.SelectedItems.Count > 0 Then lbid.Text = lvListado.SelectedItems(0).Text
                eliminar()
        End Select
    End Sub

    Private Sub btmImpListado_Click(sender As Object, e As EventArgs)

    End Sub
    Private Sub frmListadoRecibos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Disposing on close makes the next use of the default form instance start from a fresh
        ' form.
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Stays False until the mouse moves over GroupBox1, so value changes made while loading do not
    ''' run extra queries.
    ''' </summary>
    Dim activarBusqueda As Boolean = False
    Private Sub GroupBox1_MouseMove(sender As Object, e As MouseEventArgs) Handles GroupBox1.MouseMove
        activarBusqueda = True
    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        ' Stopping first makes each typing pause trigger exactly one reload.
        tmBusqueda.Stop()
        cargarListado()
    End Sub
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        ' The range is passed as full "dd/mm/yyyy" text built from the boxes and labels.
        listadoRecibosPrint(filtrado, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text)
    End Sub
    Private Sub btnPdf_Click(sender As Object, e As EventArgs) Handles btnPdf.Click
        Dim archivo As String = ""
        With sfdPdf
            .Filter = " archivos pdf (*.pdf)|*.pdf"
            .Title = "Seleccionar una archivo"
            .FileName = Me.Text
            ' Cancelling the save dialog ends the export without writing anything.
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            If .FileName <> "" Then
                archivo = sfdPdf.FileName
            End If
        End With

        modRrhh.listadoRecibosPdf(filtrado, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text, archivo)
    End Sub

    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        If activarBusqueda Then cargarListado()
    End Sub
End Class
