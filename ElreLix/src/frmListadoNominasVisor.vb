' Turns unsynced accounting payroll entries into payroll rows with payment receipts, lists those
' payroll rows with column totals, previews the selected one's PDF as an image, and saves checked
' PDFs to a folder. On load, sincronizarContabilidad runs first when the company flag is set, then
' the month range and activities are filled, and only then cargarListado runs, because the listing
' reads both. cargarListado fixes the list view column layout, and the preview and download
' handlers read the date from sub-item 1, the worker from sub-item 2 and the entry id from
' sub-item 9. ultimoIdAsientoCargado and solicitudDocumento are shared between the selection
' handler and cargarDocumentoAsync so repeated or overlapping previews are skipped or discarded.
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports Spire.Pdf

Public Class frmListadoNominasVisor
    ''' <summary>
    ''' Rows returned by the last cargarListado query; each call replaces the whole table.
    ''' </summary>
    Dim tbnominas As DataTable
    ''' <summary>
    ''' Image of the PDF page currently shown in pbInterprete; it is disposed before the next
    ''' preview is loaded.
    ''' </summary>
    Dim imagenActual As Drawing.Image
    ''' <summary>
    ''' Entry id of the last preview requested; selecting a row with the same entry id skips the
    ''' download.
    ''' </summary>
    Dim ultimoIdAsientoCargado As Integer = 0
    ''' <summary>
    ''' Counter that goes up once per preview request, so a download that finishes after a newer
    ''' request began can tell it is stale.
    ''' </summary>
    Dim solicitudDocumento As Integer = 0

    ''' <summary>
    ''' Escapes text for a single-quoted SQL literal by doubling backslashes and single quotes, so
    ''' O'Brien becomes O''Brien; Nothing gives an empty string.
    ''' </summary>
    Private Function textoSql(valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Creates one rrhh_nominas row and its receipts per pending payroll entry, then marks the
    ''' entry with the new payroll id so it is not picked up again.
    ''' </summary>
    Private Sub sincronizarContabilidad()
        frmProgreso.Show()
        ' Grouping by entry id gives one row per entry; amounts are summed by account prefix and
        ' COALESCE turns a prefix with no postings into 0. Only entries with origin 'nomina', no
        ' linked payroll and a non-zero subject are selected.
        Dim tbAsientos As DataTable = consultar("SELECT 
    cont_asientos.id,
    cont_asientos.idsujeto,
    rrhh_obreros.nombre,
    cont_asientos.fecha,

    COALESCE(SUM(CASE WHEN cont_subcuentas.subcuenta LIKE '465%' THEN cont_apuntes.importe END), 0) AS 'Liquido',
    COALESCE(SUM(CASE WHEN cont_subcuentas.subcuenta LIKE '640%' THEN cont_apuntes.importe END), 0) AS 'Devengado',
    COALESCE(SUM(CASE WHEN cont_subcuentas.subcuenta LIKE '642%' THEN cont_apuntes.importe END), 0) AS 'Seg. Soc. Empresa',
    COALESCE(SUM(CASE WHEN cont_subcuentas.subcuenta LIKE '4751%' THEN cont_apuntes.importe END), 0) AS 'IRPF',
    COALESCE(SUM(CASE WHEN cont_subcuentas.subcuenta LIKE '476%' THEN cont_apuntes.importe END), 0) AS 'tc',

    rrhh_obreros.formapago,
    rrhh_obreros.numpagos,
    rrhh_obreros.pago1,
    rrhh_obreros.pago2,
    rrhh_obreros.pago3,
    rrhh_obreros.pago4,    
    rrhh_obreros.iban,
    cont_asientos.idactividad

FROM cont_asientos
JOIN cont_apuntes 
    ON cont_asientos.id = cont_apuntes.idasiento
JOIN cont_subcuentas 
    ON cont_apuntes.idsubcuenta = cont_subcuentas.id
JOIN rrhh_obreros 
    ON cont_asientos.idsujeto = rrhh_obreros.id

WHERE cont_asientos.origen = 'nomina' 
  AND cont_asientos.idNominaSincronizada = 0 
  AND cont_asientos.idsujeto <> 0

GROUP BY cont_asientos.id, cont_asientos.fecha", bdEmpresaServer)
        Dim formapago As String
        Dim llave As Integer
        Dim obrero As Integer
        Dim fecha As String
        Dim liquido As Decimal
        Dim devengado As Decimal
        Dim irpf As Decimal
        Dim ss As Decimal
        Dim tc As Decimal
        Dim costeEmpresa As String
        Dim numpagos As Integer
        Dim pago1 As String
        Dim pago2 As String
        Dim pago3 As String
        Dim pago4 As String
        Dim iban As String
        Dim idNominaSincronizada As Integer
        Dim idactividad As Integer
        Dim marcaTemporal As String
        ' A single timestamp is shared by every insert in this run and is stored in sincronizado,
        ' which is how the new ids are found afterwards.
        marcaTemporal = formatoFechaHoraDb(Date.Now)
        Dim nominas As Integer = tbAsientos.Rows.Count
        frmProgreso.pbProceso.Maximum = nominas

        Dim i As Integer
        For i = 0 To nominas - 1
            llave = tbAsientos.Rows(i)("id")
            obrero = tbAsientos.Rows(i)("idsujeto")
            fecha = formatoFechaDb(CDate(tbAsientos.Rows(i)("fecha")))
            ' The net, IRPF and tc sums are negated, so an account total of -1200 is stored as a
            ' net amount of 1200, while accrued pay and company social security keep their sign.
            liquido = -tbAsientos.Rows(i)("Liquido")
            devengado = tbAsientos.Rows(i)("Devengado")
            irpf = -tbAsientos.Rows(i)("IRPF")
            tc = -tbAsientos.Rows(i)("tc")
            ss = tbAsientos.Rows(i)("Seg. Soc. Empresa")
            ' Company cost is accrued pay plus company social security, e.g. 1500 + 480 = 1980,
            ' kept as a String by implicit conversion before formatting.
            costeEmpresa = devengado + ss
            formapago = tbAsientos.Rows(i)("formapago")
            numpagos = tbAsientos.Rows(i)("numpagos")
            pago1 = tbAsientos.Rows(i)("pago1")
            pago2 = tbAsientos.Rows(i)("pago2")
            pago3 = tbAsientos.Rows(i)("pago3")
            pago4 = tbAsientos.Rows(i)("pago4")
            iban = tbAsientos.Rows(i)("iban")
            idactividad = tbAsientos.Rows(i)("idactividad")
            execSql("INSERT INTO rrhh_nominas (idobrero, fecha, costeEmpresa, liquidoPercibir, totalDevengado, tributacionIrpf, totalTc1, seguridadSocialEmpresa, formapago, numpagos, pago1, pago2, pago3, pago4, iban, idactividad, idAsiento, sincronizado) VALUES (" & obrero & ", '" & fecha & "', '" & formatoDecimalDb(costeEmpresa) & "', '" & formatoDecimalDb(liquido) & "', '" & formatoDecimalDb(devengado) & "', '" & formatoDecimalDb(irpf) & "', '" & formatoDecimalDb(tc) & "', '" & formatoDecimalDb(ss) & "', '" & textoSql(formapago) & "', " & numpagos & ", '" & textoSql(pago1) & "', '" & textoSql(pago2) & "', '" & textoSql(pago3) & "', '" & textoSql(pago4) & "', '" & textoSql(iban) & "', " & idactividad & ", " & llave & ", '" & marcaTemporal & "')", bdEmpresaServer)
            ' Reads back the highest id carrying this run's timestamp, which is the row just
            ' inserted when ids grow with each insert.
            idNominaSincronizada = CInt(consultar("SELECT Max(id) AS MaxDeid FROM rrhh_nominas WHERE sincronizado='" & marcaTemporal & "'", bdEmpresaServer).Rows(0)("MaxDeid"))
            'Genera recibos
            Try
                ' Any exception here, for example from non-numeric payment days, is caught below
                ' and undone before it is rethrown.
                generarRecibos(idNominaSincronizada, fecha, formapago, iban, liquido, numpagos, pago1, pago2, pago3, pago4, idactividad)
            Catch
                ' Receipts are removed before the payroll they belong to, and the progress form is
                ' closed so it does not stay open when the exception leaves the method.
                execSql("DELETE FROM rrhh_recibos WHERE idnomina=@p0", bdEmpresaServer, idNominaSincronizada)
                execSql("DELETE FROM rrhh_nominas WHERE id=@p0", bdEmpresaServer, idNominaSincronizada)
                frmProgreso.Close()
                Throw
            End Try
            ' The entry is marked last. If receipt generation throws, the new payroll is removed,
            ' the entry keeps idNominaSincronizada=0 and is selected again on the next load.
            execSql("UPDATE cont_asientos SET idNominaSincronizada=" & idNominaSincronizada & " WHERE id=" & llave & "", bdEmpresaServer)
            ' The zero-based index is passed, so the last entry reports nominas - 1 against a
            ' Maximum of nominas.
            frmProgreso.progreso(i)
        Next
        ' A push notice is sent only when at least one payroll was created in this run.
        If nominas > 0 Then
            'notificamos 
            notificarDisponibilidad(nominas)
        End If

        frmProgreso.Close()
    End Sub

    ''' <summary>
    ''' Sends a push notice for the active company, with a JSON payload naming the company id and
    ''' the "Nominas" destination; a count of 1 says "Nómina" and any higher count says "Nóminas".
    ''' </summary>
    Private Sub notificarDisponibilidad(Numero As Integer)
        'enviar notificaciones
        Dim dataJson As String
        dataJson = "{""tipo"":""aviso"",""idEmpresa"":" & RWEMPRESA("id") & ",""destino"":""Nominas""}"
        Dim mensaje As String = "Ya hemos cargado " & Numero & " " & If(Numero > 1, "Nóminas", "Nómina") & " en el programa. Puedes revisarlas y gestionar el pago cuando quieras."
        enviarNotificacionesPush(IDEMPRESAACTIVA, False, RWEMPRESA("nombrecomercial"), mensaje, dataJson)
    End Sub
    ''' <summary>
    ''' Replaces the receipts of one payroll. Old receipts are deleted first, so running it again
    ''' does not duplicate them, and a zero net amount leaves none. With numpagos &gt; 0, each
    ''' non-empty pagoN adds a receipt for liquido / numpagos due pagoN days after fecha. For
    ''' example, 1200 with two payments on days "5" and "20" gives two receipts of 600 each.
    ''' Otherwise one receipt for the full amount falls due on fecha itself.
    ''' </summary>
    Private Sub generarRecibos(idNomina As Integer, fecha As Date, formapago As String, iban As String, liquido As Decimal, numpagos As Integer, pago1 As String, pago2 As String, pago3 As String, pago4 As String, idActividad As Integer)
        Dim vencimiento As String
        Dim concepto As String
        Dim importe As String

        execSql("DELETE FROM rrhh_recibos WHERE idnomina=" & idNomina & "", bdEmpresaServer)

        If liquido <> 0 Then
            concepto = "Pago correspondiente a la nomina de mes de  " & Format(fecha, "MMMM 'de' yyyy")

            If numpagos > 0 Then
                ' Every instalment receives the same share. The number of receipts depends on
                ' which pagoN fields are filled, not on numpagos.
                importe = formatoDecimalDb(liquido / numpagos)

                If pago1 <> "" Then
                    ' The day text is implicitly converted to a number for AddDays, so non-numeric
                    ' text throws and the caller rolls back the payroll.
                    vencimiento = formatoFechaDb(fecha.AddDays(pago1))

                    If numpagos > 1 Then
                        ' The concept is numbered ("1º pago de 2 ...") only when there is more
                        ' than one payment; otherwise the plain monthly concept set above is kept.
                        concepto = "1º pago de " & numpagos & " correspondiente a la nomina de mes de  " & Format(fecha, "MMMM 'de' yyyy")
                    End If

                    ' The day text is also kept in the dias column, and every new receipt starts
                    ' in the 'Pte de pago' state.
                    execSql("INSERT INTO rrhh_recibos (idnomina, dias, vencimiento, concepto, importe, formapago, iban, situacion, idactividad)VALUES(" & idNomina & ", '" & textoSql(pago1) & "', '" & vencimiento & "', '" & concepto & "', '" & importe & "', '" & textoSql(formapago) & "', '" & textoSql(iban) & "', 'Pte de pago', '" & idActividad & "')", bdEmpresaServer)

                End If

                If pago2 <> "" Then
                    vencimiento = formatoFechaDb(fecha.AddDays(pago2))

                    If numpagos > 1 Then
                        concepto = "2º pago de " & numpagos & " correspondiente a la nomina de mes de  " & Format(fecha, "MMMM 'de' yyyy")
                    End If

                    execSql("INSERT INTO rrhh_recibos (idnomina, dias, vencimiento, concepto, importe, formapago, iban, situacion, idactividad)VALUES(" & idNomina & ", '" & textoSql(pago2) & "', '" & vencimiento & "', '" & concepto & "', '" & importe & "', '" & textoSql(formapago) & "', '" & textoSql(iban) & "', 'Pte de pago', '" & idActividad & "')", bdEmpresaServer)

                End If

                If pago3 <> "" Then
                    vencimiento = formatoFechaDb(fecha.AddDays(pago3))

                    If numpagos > 1 Then
                        concepto = "3º pago de " & numpagos & " correspondiente a la nomina de mes de  " & Format(fecha, "MMMM 'de' yyyy")
                    End If

                    execSql("INSERT INTO rrhh_recibos (idnomina, dias, vencimiento, concepto, importe, formapago, iban, situacion, idactividad)VALUES(" & idNomina & ", '" & textoSql(pago3) & "', '" & vencimiento & "', '" & concepto & "', '" & importe & "', '" & textoSql(formapago) & "', '" & textoSql(iban) & "', 'Pte de pago', '" & idActividad & "')", bdEmpresaServer)

                End If
                If pago4 <> "" Then
                    vencimiento = formatoFechaDb(fecha.AddDays(pago4))

                    If numpagos > 1 Then
                        concepto = "4º pago de " & numpagos & " correspondiente a la nomina de mes de  " & Format(fecha, "MMMM 'de' yyyy")
                    End If

                    execSql("INSERT INTO rrhh_recibos (idnomina, dias, vencimiento, concepto, importe, formapago, iban, situacion, idactividad)VALUES(" & idNomina & ", '" & textoSql(pago4) & "', '" & vencimiento & "', '" & concepto & "', '" & importe & "', '" & textoSql(formapago) & "', '" & textoSql(iban) & "', 'Pte de pago', '" & idActividad & "')", bdEmpresaServer)

                End If
            Else
                ' With no payment count, the receipt has empty dias and falls due on the payroll
                ' date itself for the whole net amount.
                vencimiento = formatoFechaDb(fecha)
                importe = formatoDecimalDb(liquido)
                concepto = "Pago correspondiente a la nomina de mes de  " & Format(fecha, "MMMM 'de' yyyy")
                execSql("INSERT INTO rrhh_recibos (idnomina, dias, vencimiento, concepto, importe, formapago, iban, situacion, idactividad)VALUES(" & idNomina & ", '', '" & vencimiento & "', '" & concepto & "', '" & importe & "', '" & textoSql(formapago) & "', '" & textoSql(iban) & "', 'Pte de pago', '" & idActividad & "')", bdEmpresaServer)

            End If

        End If

    End Sub

    Private Sub frmListadoNominasVisor_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' The form is disposed on closing, so a fresh instance is needed to reopen it.
        Dispose()
    End Sub

    ''' <summary>
    ''' Binds the activity combo and preselects the first activity flagged principal; when none is
    ''' flagged, the combo keeps its default selection.
    ''' </summary>
    Friend Sub cargarActividades()
        Dim tbActividades As DataTable
        tbActividades = modFunciones_comunes.cargarActividades(True)
        txtActividad.DataSource = tbActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        Dim i As Integer
        For i = 0 To tbActividades.Rows.Count - 1
            If CBool(tbActividades.Rows(i)("principal")) Then
                txtActividad.SelectedValue = tbActividades.Rows(i)("id")

                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reloads the list view from rrhh_nominas using the date range, activity and search text, and
    ''' recomputes the footer totals.
    ''' </summary>
    Friend Sub cargarListado()
        Dim bruto As Decimal
        Dim liquido As Decimal
        Dim coste As Decimal
        Dim tc1 As Decimal
        Dim irpf As Decimal
        Dim ss As Decimal
        Dim totalbruto As Decimal
        Dim totalliquido As Decimal
        Dim totalCosteEmpresa As Decimal
        Dim totaltc1 As Decimal
        Dim totalirpf As Decimal
        Dim totalss As Decimal
        Dim sc As String
        Dim desdefecha As String
        Dim hastafecha As String
        Dim idAsiento As Integer
        'Limpia los campos para los totales
        txtTotalBruto.Text = "0,00"
        txtTotalLiquido.Text = "0,00"
        txtTotalCosteEmpresa.Text = "0,00"
        txtTotalTc1.Text = "0,00"
        txtTotalIrppf.Text = "0,00"
        txtTotalSegEmpresa.Text = "0,00"

        ' Each bound is the day/month text followed by the label text, which is "/" and the year
        ' set in udEjercicio_ValueChanged, and CDate parses the result.
        desdefecha = formatoFechaDb(CDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text))
        hastafecha = formatoFechaDb(CDate(txtHastaFecha.Text & lbHastaEjercicio.Text))
        ' An activity value of 0 adds no activity filter, so every activity is listed.
        If txtActividad.SelectedValue = 0 Then
            sc = ""
        Else
            sc = " AND rrhh_nominas.idactividad=" & txtActividad.SelectedValue & ""
        End If

        ' The search text may match anywhere in the CIF plus full name, BETWEEN includes both
        ' bound dates, and rows come in date order.
        tbnominas = consultar("SELECT rrhh_nominas.*, CONCAT(rrhh_obreros.cif, ' ', rrhh_obreros.nombre, ' ', rrhh_obreros.apellido1, ' ', rrhh_obreros.apellido2) obrero FROM rrhh_obreros INNER JOIN rrhh_nominas ON rrhh_obreros.id = rrhh_nominas.idobrero WHERE  CONCAT(rrhh_obreros.cif, ' ', rrhh_obreros.nombre, ' ', rrhh_obreros.apellido1, ' ', rrhh_obreros.apellido2) LIKE '%" & textoSql(txtBuscar.Text) & "%' AND rrhh_nominas.fecha Between '" & desdefecha & "' And '" & hastafecha & "'" & sc & " ORDER BY rrhh_nominas.fecha ", bdEmpresaServer)


        lvListado.Items.Clear()
        Dim i As Integer

        For i = 0 To tbnominas.Rows.Count - 1
            ' Despite the names, the total* variables hold the current row's values, while bruto,
            ' liquido and the others accumulate the sums.
            totalbruto = CDec(tbnominas.Rows(i)("totalDevengado"))
            totalliquido = CDec(tbnominas.Rows(i)("liquidoPercibir"))
            totalCosteEmpresa = CDec(tbnominas.Rows(i)("costeEmpresa"))
            totaltc1 = CDec(tbnominas.Rows(i)("totalTc1"))
            totalirpf = CDec(tbnominas.Rows(i)("tributacionIrpf"))
            totalss = CDec(tbnominas.Rows(i)("seguridadSocialEmpresa"))
            idAsiento = CInt(tbnominas.Rows(i)("idAsiento"))
            'carga lvListado
            With tbnominas.Rows(i)
                ' Column order: payroll id as item text, then date, worker, accrued, net, company
                ' cost, TC1, IRPF and company SS, with the entry id last at sub-item 9.
                lvListado.Items.Add(.Item("id"))
            End With
            ' New rows take their checked state from chTodos.
            lvListado.Items(i).Checked = chTodos.Checked
            With tbnominas.Rows(i)
                lvListado.Items(i).SubItems.Add(.Item("fecha"))
            End With
            With tbnominas.Rows(i)

                lvListado.Items(i).SubItems.Add(.Item("obrero"))

            End With
            ' A zero amount shows as a blank cell, yet it is still added to the total.
            lvListado.Items(i).SubItems.Add(If(totalbruto <> 0, FormatNumber(totalbruto), ""))

            bruto = bruto + totalbruto
            lvListado.Items(i).SubItems.Add(If(totalliquido <> 0, FormatNumber(totalliquido), ""))


            liquido = liquido + totalliquido
            lvListado.Items(i).SubItems.Add(If(totalCosteEmpresa <> 0, FormatNumber(totalCosteEmpresa), ""))

            coste = coste + totalCosteEmpresa
            lvListado.Items(i).SubItems.Add(If(totaltc1 <> 0, FormatNumber(totaltc1), ""))


            tc1 = tc1 + totaltc1
            lvListado.Items(i).SubItems.Add(If(totalirpf <> 0, FormatNumber(totalirpf), ""))

            irpf = irpf + totalirpf
            lvListado.Items(i).SubItems.Add(If(totalss <> 0, FormatNumber(totalss), ""))
            ss = ss + totalss

            lvListado.Items(i).SubItems.Add(idAsiento)

        Next
        ' The totals replace the "0,00" placeholders only after every row has been added.
        txtTotalBruto.Text = FormatNumber(bruto)
        txtTotalLiquido.Text = FormatNumber(liquido)
        txtTotalCosteEmpresa.Text = FormatNumber(coste)
        txtTotalTc1.Text = FormatNumber(tc1)
        txtTotalIrppf.Text = FormatNumber(irpf)
        txtTotalSegEmpresa.Text = FormatNumber(ss)
    End Sub

    ''' <summary>
    ''' Stretches the preview box and picture to the form's size and keeps the footer panel directly
    ''' under the list.
    ''' </summary>
    Private Sub frmListadoNominasVisor_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        gbInterprete.Width = Width - gbInterprete.Left - 20
        gbInterprete.Height = Height - gbInterprete.Top - 45
        lvListado.Height = Height - lvListado.Top - (pnPieLv.Height + 45)
        pnPieLv.Top = lvListado.Top + lvListado.Height
        pbInterprete.Width = gbInterprete.Width - 12
        pbInterprete.Height = gbInterprete.Height - 20

    End Sub

    ''' <summary>
    ''' Applies the "all" checkbox state to every row currently listed.
    ''' </summary>
    Private Sub chTodos_Click(sender As Object, e As EventArgs) Handles chTodos.Click
        Dim i As Integer
        For i = 0 To lvListado.Items.Count - 1
            lvListado.Items(i).Checked = chTodos.Checked
        Next
    End Sub

    ''' <summary>
    ''' Labels always follow the year, but the list reloads only when the user changes the control,
    ''' not when code sets it during load.
    ''' </summary>
    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value
        If udEjercicio.Focused Then
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' Only a user change recomputes the month's date range and reloads; the assignment in Load
    ''' does not reload here.
    ''' </summary>
    Private Sub txtMes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtMes.SelectedIndexChanged
        If txtMes.Focused Then
            FECHASDEMES(txtMes, txtDesdeFecha, txtHastaFecha, udEjercicio.Value)
            cargarListado()
        End If
    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        eliminarNomina()
    End Sub

    ''' <summary>
    ''' Deletes the first selected payroll after confirmation and resets idNominaSincronizada on its
    ''' entry, so the next sync recreates it. The list reloads whatever the answer.
    ''' </summary>
    Sub eliminarNomina()
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        Dim id As Integer = CInt(lvListado.SelectedItems.Item(0).Text)
        If MsgBox("¿Seguro que deseas eliminar la nomina seleccionada?", vbYesNo + vbQuestion, "Pregunta") = MsgBoxResult.Yes Then
            execSql("DELETE FROM rrhh_nominas WHERE id=" & id & "", bdEmpresaServer)
            execSql("UPDATE cont_asientos SET idNominaSincronizada=0 WHERE idNominaSincronizada=" & id & "", bdEmpresaServer)
        End If
        cargarListado()
    End Sub

    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete 'tecla SUPR
                eliminarNomina()
        End Select
    End Sub

    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        If txtActividad.Focused Then
            cargarListado()
        End If
    End Sub


    ''' <summary>
    ''' Builds "Nomina yyyy-MM &lt;worker&gt;.pdf" in the folder with invalid file-name characters
    ''' replaced by "_". If that file exists, the entry id is added in parentheses, and the suffixed
    ''' path is returned without a second existence check.
    ''' </summary>
    Private Function nombreArchivoNomina(carpeta As String, fecha As Date, obrero As String, idAsiento As Integer) As String
        Dim nombreLimpio As String = "Nomina " & Format(fecha, "yyyy-MM") & " " & obrero.Trim()
        For Each c As Char In System.IO.Path.GetInvalidFileNameChars()
            nombreLimpio = nombreLimpio.Replace(c, "_"c)
        Next
        Dim ruta As String = System.IO.Path.Combine(carpeta, nombreLimpio & ".pdf")
        If File.Exists(ruta) Then
            ruta = System.IO.Path.Combine(carpeta, nombreLimpio & " (" & idAsiento & ").pdf")
        End If
        Return ruta
    End Function
    ''' <summary>
    ''' Each keystroke restarts the timer, so the listing reloads only once typing pauses for the
    ''' timer's interval.
    ''' </summary>
    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        tmBuscar.Stop()
        tmBuscar.Start()
    End Sub
    Private Sub tmBuscar_Tick(sender As Object, e As EventArgs) Handles tmBuscar.Tick
        tmBuscar.Stop()
        cargarListado()
    End Sub

    ''' <summary>
    ''' Sync runs before the listing so new payrolls show at once. The current month's name in
    ''' proper case selects the month, and activities load before cargarListado because it reads the
    ''' selected activity.
    ''' </summary>
    Private Async Sub frmListadoNominasVisor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If RWEMPRESA("sincronizarNominasContabilidad") Then
            sincronizarContabilidad()
        End If
        txtMes.Text = StrConv(Format(Date.Now, "MMMM"), vbProperCase)
        udEjercicio.Value = frmPrincipal.udEjercicio.Value
        FECHASDEMES(txtMes, txtDesdeFecha, txtHastaFecha, udEjercicio.Value)
        cargarActividades()
        cargarListado()
    End Sub
    Private Async Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged
        If lvListado.SelectedItems.Count = 0 Then Exit Sub

        ' Date and entry id come from the row's sub-items 1 and 9 as laid out in cargarListado.
        Dim fechaNominaSeleccionada = CDate(lvListado.SelectedItems(0).SubItems(1).Text)
        Dim idAsiento As Integer = CInt(lvListado.SelectedItems(0).SubItems(9).Text)
        ' The id is recorded before downloading, so if the download fails, reselecting the same
        ' row does not retry until another entry is chosen.
        If idAsiento = ultimoIdAsientoCargado Then Exit Sub ' no han cambiado la selección
        ultimoIdAsientoCargado = idAsiento

        Dim añoNomina = fechaNominaSeleccionada.Year
        ' PDFs are stored per company and year and named by accounting entry id, not by payroll
        ' id.
        Dim url As String = RWCONTROL("webservice") & "/archivo/emp_" & IDEMPRESAACTIVA & "/" & añoNomina & "/nominas/nomina_" & idAsiento & ".pdf"

        Await cargarDocumentoAsync(url)
    End Sub

    Private Async Function cargarDocumentoAsync(url As String) As Task
        ' Taking a local copy of the counter lets the check after the await detect whether a newer
        ' preview started meanwhile.
        solicitudDocumento += 1
        Dim solicitud As Integer = solicitudDocumento
        Try
            ' Liberar imagen anterior
            If imagenActual IsNot Nothing Then
                pbInterprete.Image = Nothing
                imagenActual.Dispose()
                imagenActual = Nothing
            End If

            Dim bytes As Byte() = Nothing
            Using cliente As New WebClient()
                bytes = Await cliente.DownloadDataTaskAsync(url)
            End Using
            ' A stale download is dropped here, so only the latest request's PDF is rendered.
            If solicitud <> solicitudDocumento Then Return

            Using stream As New MemoryStream(bytes)
                Dim pdf As New PdfDocument()
                pdf.LoadFromStream(stream)
                ' Only the first page (index 0) of the PDF is rendered for the preview.
                imagenActual = pdf.SaveAsImage(0)
                pbInterprete.Image = imagenActual
                pbInterprete.SizeMode = PictureBoxSizeMode.Zoom
                pdf.Close()
            End Using

        Catch ex As Exception
            ' Download and render errors are reported to the user and not rethrown.
            MessageBox.Show("Error al cargar la nómina: " & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Downloads the checked payroll PDFs one after another into a chosen folder with one
    ''' HttpClient. A failed item is recorded and the rest continue, and the button and cursor are
    ''' restored in Finally even if the loop throws.
    ''' </summary>
    Private Async Sub btnDescargarNominas_Click(sender As Object, e As EventArgs) Handles btnDescargarNominas.Click
        Dim marcadas As New List(Of ListViewItem)
        For Each item As ListViewItem In lvListado.Items
            If item.Checked Then marcadas.Add(item)
        Next
        If marcadas.Count = 0 Then
            MsgBox("Marque las nóminas que quiere descargar.", vbInformation, "Aviso")
            Exit Sub
        End If

        ' Elegir carpeta de destino
        Dim carpeta As String
        Using frm As New FolderBrowserDialog
            With frm
                .Description = "Carpeta donde guardar las " & marcadas.Count & " nóminas"
                If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            End With
            carpeta = frm.SelectedPath
        End Using

        Dim descargadas = 0
        Dim errores = New List(Of String)
        btnDescargarNominas.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Try
            Using clienteHttp As New HttpClient()
                For Each item As ListViewItem In marcadas
                    Dim fecha As Date = CDate(item.SubItems(1).Text)
                    Dim obrero As String = item.SubItems(2).Text
                    Dim id As Integer = CInt(item.SubItems(9).Text)
                    Dim url = RWCONTROL("webservice") & "/archivo/emp_" & IDEMPRESAACTIVA & "/" & fecha.Year & "/nominas/nomina_" & id & ".pdf"

                    Try
                        Dim bytes = Await clienteHttp.GetByteArrayAsync(url)
                        System.IO.File.WriteAllBytes(nombreArchivoNomina(carpeta, fecha, obrero, id), bytes)
                        descargadas += 1
                    Catch ex As Exception
                        errores.Add(Format(fecha, "MM/yyyy") & " " & obrero & ": " & ex.Message)
                    End Try
                Next
            End Using
        Finally
            Me.Cursor = Cursors.Default
            btnDescargarNominas.Enabled = True
        End Try

        Dim txt = "Se han descargado " & descargadas & " de " & marcadas.Count & " nóminas en:" & vbCrLf & carpeta
        ' At most 15 failures are listed, and "..." is added when there are more.
        If errores.Count > 0 Then txt &= vbCrLf & vbCrLf & "No se pudieron descargar:" & vbCrLf & String.Join(vbCrLf, errores.Take(15)) & If(errores.Count > 15, vbCrLf & "...", "")
        txt &= vbCrLf & vbCrLf & "¿Desea abrir la carpeta?"
        ' The warning icon is used when any download failed; answering Yes opens the folder.
        If MsgBox(txt, vbYesNo + If(errores.Count > 0, vbExclamation, vbInformation), "Descargar nóminas") = MsgBoxResult.Yes Then
            AbrirConShell(carpeta)
        End If
    End Sub
End Class
