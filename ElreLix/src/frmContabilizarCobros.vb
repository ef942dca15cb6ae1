' Lists receipt collections not yet posted to accounting, lets the user tick which ones to post,
' and posts the ticked ones on a BackgroundWorker. cargarListado first looks up the cash
' subaccount, the first one whose code starts with 570, and keeps its id in idSubcuentaCaja. It
' then fills the list view. The button copies the rows into a list, and the worker calls
' contabilizar on each ticked row and reports progress. The completion handler either reloads the
' list after an error or clears the pending notice and disposes the form.
Imports System.ComponentModel

Public Class frmContabilizarCobros
    ''' <summary>
    ''' Used both as the fallback treasury subaccount in the list and as the test that decides which
    ''' collections get a journal entry.
    ''' </summary>
    Dim idSubcuentaCaja As Integer
    Dim tbCobros As DataTable

    ''' <summary>
    ''' Subitem order is 1 invoice id, 2 date, 3 invoice number, 4 CIF plus name, 5 treasury
    ''' subaccount, 6 source, 7 amount, 8 name, 9 activity and 10 client subaccount. contabilizar
    ''' reads these positions back, so any change to the order must be made in both places. New rows
    ''' take the tick state of chTodos.
    ''' </summary>
    Friend Sub cargarListado()
        cargarCuentaCaja()
        ' The left join leaves idSubCuentaTeroreria null when no subaccount concept equals the
        ' collection's source. The correlated subquery finds the client's subaccount through
        ' origen='cliente'.
        tbCobros = consultar("SELECT ing_reciboscobros.id, ing_recibos.idfactura, ing_reciboscobros.fecha, ing_facturas.numero, ing_clientes.cif, ing_clientes.nombrecomercial, ing_reciboscobros.fuente, ing_reciboscobros.importe, ing_recibos.idactividad, cont_subcuentas.id idSubCuentaTeroreria, (SELECT id FROM cont_subcuentas where origen='cliente' and idorigen=ing_recibos.idcliente) idSubcuentaCliente
FROM ing_reciboscobros
join ing_recibos on	ing_reciboscobros.idrecibo=ing_recibos.id 
join ing_clientes on ing_recibos.idcliente=ing_clientes.id
join ing_facturas on ing_recibos.idfactura=ing_facturas.id
left join cont_subcuentas on ing_reciboscobros.fuente=cont_subcuentas.concepto
where ing_reciboscobros.contabilizado=0
order by ing_reciboscobros.fecha", bdEmpresaServer)

        lvListado.BeginUpdate()
        lvListado.Items.Clear()
        For Each f As DataRow In tbCobros.Rows
            Dim lv As New ListViewItem(f("id").ToString)
            lv.Checked = chTodos.Checked
            lv.SubItems.Add(f("idfactura"))
            lv.SubItems.Add(f("fecha"))
            lv.SubItems.Add(f("numero").ToString)
            lv.SubItems.Add(f("cif") & " " & f("nombrecomercial"))
            If Not IsDBNull(f("idSubCuentaTeroreria")) Then
                lv.SubItems.Add(f("idSubCuentaTeroreria"))
            Else
                lv.SubItems.Add(idSubcuentaCaja)
            End If

            lv.SubItems.Add(f("fuente").ToString)
            ' FormatNumber with -1 uses the regional default number of decimals, and contabilizar
            ' parses this text back with CDec, so both sides depend on the same culture settings.
            lv.SubItems.Add(FormatNumber(f("importe"), -1))
            lv.SubItems.Add(f("nombrecomercial").ToString)
            lv.SubItems.Add(f("idactividad").ToString)
            lv.SubItems.Add(f("idSubcuentaCliente").ToString)

            lvListado.Items.Add(lv)
        Next
        lvListado.EndUpdate()

    End Sub

    Private Sub btnContabilizar_Click(sender As Object, e As EventArgs) Handles btnContabilizar.Click
        frmProgreso.Show()
        ' Maximum is the full row count rather than the ticked count, because DoWork reports every
        ' index, including skipped rows.
        Dim total As Integer = lvListado.Items.Count
        frmProgreso.pbProceso.Maximum = total
        ' Unticked rows are kept as Nothing so that positions still match the row count.
        Dim filas As New List(Of ListViewItem)
        For index As Integer = 0 To total - 1
            If lvListado.Items(index).Checked Then
                filas.Add(lvListado.Items(index))
            Else
                filas.Add(Nothing)
            End If
        Next
        ' The button stays disabled until the worker finishes, and only the error path enables it
        ' again.
        btnContabilizar.Enabled = False
        bgwContabilizar.RunWorkerAsync(filas)
    End Sub

    Private Sub bgwContabilizar_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwContabilizar.DoWork
        Dim filas As List(Of ListViewItem) = CType(e.Argument, List(Of ListViewItem))
        ' The loop reports the row index, not a percentage. For example, five rows report 0 to 4
        ' against a Maximum of 5.
        For index As Integer = 0 To filas.Count - 1
            If filas(index) IsNot Nothing Then
                Dim id As Integer = filas(index).Text
                contabilizar(filas(index))
            End If
            bgwContabilizar.ReportProgress(index)
        Next
    End Sub

    ''' <summary>
    ''' A journal entry is written only when the row's treasury subaccount is the cash one. The
    ''' entry is a header in cont_asientos plus two lines with the same concept: the client
    ''' subaccount gets minus the amount and cash gets plus the amount, so the entry sums to zero.
    ''' For example, 120.50 gives lines of -120.50 and 120.50. Any other source is only marked as
    ''' posted, with no entry.
    ''' </summary>
    Private Sub contabilizar(item As ListViewItem)
        Dim idcobro As Integer = CInt(item.Text)
        Dim idFactura As Integer = CInt(item.SubItems(1).Text)
        Dim fecha As String = formatoFechaDb(CDate(item.SubItems(2).Text))
        Dim numFactura As String = item.SubItems(3).Text
        Dim nombre As String = item.SubItems(8).Text
        Dim concepto As String = "COBRO N/FACTURA " & numFactura & " " & nombre
        Dim idSubcuenta As Integer = CInt(item.SubItems(5).Text)
        Dim idActividad As Integer = CInt(item.SubItems(9).Text)
        Dim fechaHoy As String = formatoFechaHoraDb(Date.Now)
        ' The user id tags the new entry and also limits the Max query below.
        Dim idUsuario As Integer = RWUSUARIOACTIVO("id")
        Dim idSubcuentaCliente As Integer = CInt(item.SubItems(10).Text)
        Dim importe As Decimal = CDec(item.SubItems(7).Text)

        If idSubcuenta = idSubcuentaCaja Then
            'Asiento
            execSql("INSERT INTO cont_asientos (fecha, origen, idorigen, idactividad, idusuario, registro) VALUES ( '" & fecha & "', 'Cobro Recibo', " & idcobro & ", " & idActividad & ", " & idUsuario & ", '" & formatoFechaHoraDb(Date.Now) & "') ", bdEmpresaServer)
            ' The id of the new entry is taken as the highest entry id belonging to this user,
            ' read right after the insert.
            Dim idAsiento As Integer = CInt(consultar("SELECT Max(cont_asientos.id) AS MaxDeid FROM cont_asientos WHERE idusuario=" & idUsuario & "", bdEmpresaServer).Rows(0)!MaxDeid)
            ' Single quotes in the concept are doubled so the SQL string literal stays intact.
            execSql("INSERT INTO cont_apuntes ( idasiento, idsubcuenta,  concepto, importe) VALUES (" & idAsiento & ", " & idSubcuentaCliente & ",  '" & concepto.Replace("'", "''") & "', '" & formatoDecimalDb(-importe) & "') ", bdEmpresaServer)
            execSql("INSERT INTO cont_apuntes ( idasiento, idsubcuenta,  concepto, importe) VALUES (" & idAsiento & ", " & idSubcuenta & ",  '" & concepto.Replace("'", "''") & "', '" & formatoDecimalDb(importe) & "') ", bdEmpresaServer)

            'Marcar la subcuenta del cliente como sin revisar
            execSql("UPDATE cont_subcuentas SET revisado=False WHERE id=" & idSubcuentaCliente & "", bdEmpresaServer)
        End If

        'Marcar como contabilizado
        execSql("UPDATE ing_reciboscobros SET contabilizado=True WHERE id=" & idcobro & "", bdEmpresaServer)
    End Sub

    Private Sub bgwContabilizar_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgwContabilizar.ProgressChanged
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    ''' <summary>
    ''' After an error, the list is reloaded so rows already marked as posted drop out, and the
    ''' button is enabled again. After success, the form is disposed.
    ''' </summary>
    Private Sub bgwContabilizar_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwContabilizar.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            frmProgreso.Close()
            MsgBox(e.Error.Message, MsgBoxStyle.Exclamation)
            cargarListado()
            btnContabilizar.Enabled = True
            Return
        End If
        eliminarNotificacion()
        frmProgreso.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' The notice is removed only when every row was ticked, so nothing remains pending. An empty
    ''' list also leaves eliminar True.
    ''' </summary>
    Private Sub eliminarNotificacion()
        Dim eliminar As Boolean = True
        For index As Integer = 0 To lvListado.Items.Count - 1
            If Not lvListado.Items(index).Checked Then
                eliminar = False
                Exit For
            End If
        Next
        If eliminar Then
            eliminarNotificacionDespacho("Cobros de recibos")
        End If
    End Sub

    Private Sub frmContabilizarCobros_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Applies the checkbox state to every row. cargarListado also reads it for rows it adds.
    ''' </summary>
    Private Sub chTodos_CheckedChanged(sender As Object, e As EventArgs) Handles chTodos.CheckedChanged
        For index As Integer = 0 To lvListado.Items.Count - 1
            lvListado.Items(index).Checked = chTodos.Checked
        Next
    End Sub

    ''' <summary>
    ''' When no 570 subaccount exists, the user is offered the subaccount editor prefilled with 570,
    ''' and the method then calls itself to search again. This repeats for as long as the user
    ''' accepts and no subaccount is found. Declining disposes the form.
    ''' </summary>
    Private Sub cargarCuentaCaja()
        Dim tbCuenta As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta LIKE '570%'", bdEmpresaServer)
        If tbCuenta.Rows.Count > 0 Then
            idSubcuentaCaja = CInt(tbCuenta.Rows(0)("id"))
        Else
            If MsgBox("Cuenta no encontrada, ¿Desea crearla?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = vbYes Then
                With frmEditarSubCuenta
                    .txtSubCuenta.Text = formatoCuentaContable("570")
                    .ShowDialog()
                End With
                cargarCuentaCaja()
            Else
                Me.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Marks the selected rows as posted without writing a journal entry, then reloads the list.
    ''' The notice is cleared and the form disposed only when the reloaded list is empty.
    ''' </summary>
    Private Sub tsmMarcarContabilizado_Click(sender As Object, e As EventArgs) Handles tsmMarcarContabilizado.Click
        For Each item As ListViewItem In lvListado.SelectedItems
            Dim idAjusteVenta As Integer = CInt(item.Text)
            execSql("UPDATE ing_reciboscobros SET contabilizado=True WHERE id=" & idAjusteVenta & "", bdEmpresaServer)
        Next
        cargarListado()

        If lvListado.Items.Count = 0 Then
            Dim eliminar As Boolean = True
            For index As Integer = 0 To lvListado.Items.Count - 1
                If Not lvListado.Items(index).Checked Then
                    eliminar = False
                    Exit For
                End If
            Next
            If eliminar Then
                eliminarNotificacionDespacho("Cobros de recibos")
                Me.Dispose()
            End If
        End If
    End Sub
End Class
