' Builds the charges of a reservation, saves them and keeps the booking controls in step with each
' other. calculoCargos clears lvListadoCargos and calls calcularCargoHabitacion for one room or
' for every room in arrayHabitaciones; that method prices each matching season and appends one row
' per season. cargarTotales then groups the rows by VAT rate into lvTotalesCargos and fills
' lbtotalCargos and lbTotalCobrar. guardarCargos writes the rows back, so the column order of
' lvListadoCargos (1 concept, 2 quantity, 3 price, 4 discount, 5 subtotal, 6 VAT, 7 source) is
' shared by all three. The date pickers, regime buttons and guest counter all lead back to
' calculoCargos, the counter through a timer.
Partial Public Class frmEditarReserva
    Inherits System.Windows.Forms.Form

    Private Sub guardarCargos()

        ' Every stored charge of the reservation is deleted first and each list row is then
        ' reinserted, so the table ends up mirroring the list.
        execSql("DELETE FROM hpd_cargosreservas WHERE  idreserva=" & lbid.Text & "", bdEmpresaServer)

        Dim cantidad, precio, dto As Double

        For n = 0 To lvListadoCargos.Items.Count - 1

            ' Empty quantity, price or discount cells are stored as 0. A non-empty cell is
            ' converted from its text, so it must parse as a number.
            If lvListadoCargos.Items(n).SubItems(2).Text <> "" Then
                cantidad = lvListadoCargos.Items(n).SubItems(2).Text
            Else
                cantidad = 0

            End If

            If lvListadoCargos.Items(n).SubItems(3).Text <> "" Then
                precio = lvListadoCargos.Items(n).SubItems(3).Text
            Else
                precio = 0
            End If

            If lvListadoCargos.Items(n).SubItems(4).Text <> "" Then
                dto = lvListadoCargos.Items(n).SubItems(4).Text
            Else
                dto = 0
            End If

            ' The VAT column text and today's date are passed to ivaTipo, and its result is stored
            ' as tipoiva, so the date used is the save date rather than the stay dates.
            Dim tipoIva As String = ivaTipo(lvListadoCargos.Items(n).SubItems(6).Text, formatoFechaDb(Date.Now))

            ' Rows with an empty concept are skipped, so after the delete above they disappear
            ' from the table.
            If lvListadoCargos.Items(n).SubItems(1).Text <> "" Then

                execSql("INSERT INTO hpd_cargosreservas (idreserva, concepto, cantidad, precio, dto, tipoiva, fuente) VALUES (" & lbid.Text & ", '" &
                        lvListadoCargos.Items(n).SubItems(1).Text.Replace("\", "\\").Replace("'", "''") & "', '" & formatoDecimalDb(cantidad) & "', '" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(dto) & "', '" & tipoIva & "', " & " '" & lvListadoCargos.Items(n).SubItems(7).Text.Replace("\", "\\").Replace("'", "''") & "')", bdEmpresaServer)

            End If
        Next

    End Sub


    Friend Sub numeroReserva()

        Dim nuevoContrato As Integer = 1

        ' The ledger-year label must read as a whole year once any slash is removed, otherwise the
        ' Integer conversion throws.
        Dim year As Integer = lbejercicio.Text.Replace("/", "")
        Dim dt As DataTable = consultar("SELECT MAX(numero) ultimoNumero FROM hpd_reservas WHERE fecha BETWEEN '" & year & "-01-01' AND '" & year & "-12-31'AND papelera=0", bdEmpresaServer)
        ' MAX gives NULL when the year has no non-deleted reservation, which leaves the number at
        ' 1. A stored maximum of 41 gives 42.
        If Not IsDBNull(dt.Rows(0).Item("ultimoNumero")) Then
            nuevoContrato = dt.Rows(0).Item("ultimoNumero") + 1
        End If

        lbNumeroContrato.Text = nuevoContrato


    End Sub

    Public Sub cargarMediadores()

        ' The leading row with id 0 and an empty name gives the combo a blank choice for no
        ' mediator.
        Dim dt As DataTable = consultar("SELECT 0 AS id, '' AS nombrecomercial UNION ALL SELECT id, nombrecomercial " &
                                        "FROM hpd_mediadores " &
                                        "WHERE papelera = 0", bdEmpresaServer)

        txtMediador.DataSource = dt
        txtMediador.ValueMember = "id"
        txtMediador.DisplayMember = "nombrecomercial"

    End Sub


    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged

        ' Checking locks every booking field and hides delete and accept.
        ' buscarHabitacionesDisponibles also skips its search while this box is checked.
        Select Case chBloqueo.Checked
            Case True
                activarBusqueda = False

                dtpFechaEntrada.Enabled = False
                dtpFechaSalida.Enabled = False
                nudNumeroNoches.Enabled = False
                gbTipo.Enabled = False
                gbCapacidad.Enabled = False
                gbRegimen.Enabled = False
                gbOtras.Enabled = False
                gbHabitacion.Enabled = False
                gbCliente.Enabled = False
                txtMediador.Enabled = False
                btnEliminarHuesped.Enabled = False
                btnModificarHuesped.Enabled = False
                btnAñadirHuesped.Enabled = False
                lvHuespedes.BackColor = System.Drawing.SystemColors.Control
                pnCargos.Enabled = False
                gbSituacion.Enabled = False
                btnEliminar.Visible = False
                btnAceptar.Visible = False
            Case False
                activarBusqueda = True

                dtpFechaEntrada.Enabled = True
                dtpFechaSalida.Enabled = True
                nudNumeroNoches.Enabled = True
                gbTipo.Enabled = True
                gbCapacidad.Enabled = True
                gbRegimen.Enabled = True
                gbOtras.Enabled = True
                gbHabitacion.Enabled = True
                gbCliente.Enabled = True
                txtMediador.Enabled = True
                ' Unlocking also hides chBloqueo, so a reservation cannot be locked again from
                ' this form once it has been unlocked.
                chBloqueo.Visible = False
                btnEliminarHuesped.Enabled = True
                btnModificarHuesped.Enabled = True
                btnAñadirHuesped.Enabled = True
                lvHuespedes.BackColor = System.Drawing.SystemColors.Window
                pnCargos.Enabled = True
                gbSituacion.Enabled = True
                btnEliminar.Visible = True
                btnAceptar.Visible = True

        End Select

    End Sub

    Private Sub chEntrada_CheckedChanged(sender As Object, e As EventArgs) Handles chCheckIn.CheckedChanged

        Select Case chCheckIn.Checked
            Case True
                ' checkin keeps the exact moment. Ticking check-in enables check-out, and clearing
                ' it disables check-out and clears the check-out label.
                checkin = Date.Now
                lbCheckin.Text = Format(Date.Now, "dddd, d 'de' MMMM 'de' yyyy 'a las' H:mm")
                chCheckOut.Enabled = True
                lbCheckOut.Text = ""
            Case False
                checkin = Nothing
                lbCheckin.Text = ""
                chCheckOut.Enabled = False
                lbCheckOut.Text = ""

        End Select

    End Sub

    Private Sub chSalida_CheckedChanged(sender As Object, e As EventArgs) Handles chCheckOut.CheckedChanged

        Select Case chCheckOut.Checked
            Case True


                checkout = Date.Now
                lbCheckOut.Text = Format(Date.Now, "dddd, d 'de' MMMM 'de' yyyy 'a las' H:mm")
                ' While check-out is ticked, check-in cannot be changed, so check-out has to be
                ' undone first.
                chCheckIn.Enabled = False
                lbCheckin.Enabled = False
            Case False

                checkout = Nothing
                lbCheckOut.Text = ""
                chCheckIn.Enabled = True
                lbCheckin.Enabled = True
        End Select

    End Sub

    Private Sub udHuespedes_ValueChanged(sender As Object, e As EventArgs) Handles udHuespedes.ValueChanged


        ' Only changes made while the box has focus restart tmHuespedes, so a burst of clicks
        ' collapses into one recalculation when the timer fires.
        If udHuespedes.Focused Then
            tmHuespedes.Stop()
            tmHuespedes.Start()
        End If

    End Sub

    Private Sub tmHuespedes_Tick(sender As Object, e As EventArgs) Handles tmHuespedes.Tick

        ' The timer is stopped first so that calculoCargos runs once per burst.
        tmHuespedes.Stop()

        calculoCargos()
    End Sub

    Private Sub contarHuespedes()

        Dim cantidadNudoHuespedes As Integer = udHuespedes.Value
        Dim cantidadListaHuespedes = lvHuespedes.Items.Count

        ' Nothing changes when the list already holds as many rows as the counter.
        If cantidadNudoHuespedes <> cantidadListaHuespedes Then

            ' Placeholder rows, those whose fourth column starts with HUESPED, are removed. The
            ' loop walks backwards so RemoveAt does not shift rows still to be checked. Real
            ' guests stay.
            For n = lvHuespedes.Items.Count - 1 To 0 Step -1

                If lvHuespedes.Items(n).SubItems(3).Text.StartsWith("HUESPED") Then
                    lvHuespedes.Items.RemoveAt(n)
                End If


            Next

            ' Placeholders then fill the gap up to the counter and are numbered by position.
            ' Example: a counter of 3 with one real guest adds HUESPED 2 and HUESPED 3. If real
            ' guests already reach the counter, the loop does not run.
            For n = lvHuespedes.Items.Count To cantidadNudoHuespedes - 1

                Dim r = "HUESPED " & n + 1
                With lvHuespedes
                    .Items.Add("")
                    ' Items(n) is the row just added, because the loop starts at the current
                    ' count.
                    .Items(n).SubItems.Add(0)
                    .Items(n).SubItems.Add("")
                    .Items(n).SubItems.Add(r)
                    .Items(n).SubItems.Add("")
                    .Items(n).SubItems.Add("")
                    .Items(n).SubItems.Add(r)
                    .Items(n).SubItems.Add("")
                    .Items(n).SubItems.Add("")
                    .Items(n).SubItems.Add("")
                    .Items(n).SubItems.Add("")
                    .Items(n).SubItems.Add("")

                End With

            Next


        End If

    End Sub

    Private Sub rbRegimenSA_Click(sender As Object, e As EventArgs) Handles rbRegimenSA.Click
        calculoCargos()
    End Sub

    Private Sub rbRegimenAd_Click(sender As Object, e As EventArgs) Handles rbRegimenAd.Click
        calculoCargos()
    End Sub

    Private Sub rbRegimenMp_Click(sender As Object, e As EventArgs) Handles rbRegimenMp.Click
        calculoCargos()
    End Sub

    Private Sub rbRegimenPc_Click(sender As Object, e As EventArgs) Handles rbRegimenPc.Click
        calculoCargos()
    End Sub

    Private Sub txtDepositoCargo_TextChanged(sender As Object, e As EventArgs) Handles txtDepositoCargo.TextChanged
        Try

            ' Shows total charges minus the deposit. When either text fails to parse, an empty
            ' deposit shows the total unchanged and any other text blanks the amount.
            lbTotalCobrar.Text = FormatNumber(CDbl(lbtotalCargos.Text) - CDbl(txtDepositoCargo.Text), -1)

        Catch ex As Exception
            If txtDepositoCargo.Text.Trim = "" Then
                lbTotalCobrar.Text = lbtotalCargos.Text
            Else
                lbTotalCobrar.Text = ""
            End If
        End Try
    End Sub

    Sub calculoCargos()

        ' With no room chosen, the charges stay as they are. The value "ar" prices every room in
        ' arrayHabitaciones in turn.
        If lbIdHabitacion.Text <> "" Then
            Dim criterioCalculo As String = rwEmpresa("hpd_calculoprecio")

            ' Every charge row is rebuilt from scratch, so rows not produced by
            ' calcularCargoHabitacion are lost here.
            lvListadoCargos.Items.Clear()


            ' Passing through the short date string drops the time of day, so night counts depend
            ' only on calendar dates.
            Dim fechaEntrada As Date = dtpFechaEntrada.Value.ToShortDateString
            Dim fechaSalida As Date = dtpFechaSalida.Value.ToShortDateString

            If lbIdHabitacion.Text = "ar" Then
                For Each idHabitacion In arrayHabitaciones
                    calcularCargoHabitacion(idHabitacion, fechaEntrada, fechaSalida, criterioCalculo)
                Next
            Else
                calcularCargoHabitacion(lbIdHabitacion.Text, fechaEntrada, fechaSalida, criterioCalculo)
            End If


            cargarTotales()

        End If

    End Sub

    Private Sub calcularCargoHabitacion(idHabitacion As Integer, fechaEntrada As Date, fechaSalida As Date, criterioCalculo As String)

        ' A stay that crosses New Year is split at 1 January and each part is priced alone,
        ' because seasons are matched within a single year. Example: 30 Dec 2023 to 3 Jan 2024
        ' becomes 30 Dec–1 Jan and 1 Jan–3 Jan. A longer stay recurses again.
        Dim primerDiaSiguiente As New Date(fechaEntrada.Year + 1, 1, 1)
        If fechaSalida > primerDiaSiguiente Then
            calcularCargoHabitacion(idHabitacion, fechaEntrada, primerDiaSiguiente, criterioCalculo)
            calcularCargoHabitacion(idHabitacion, primerDiaSiguiente, fechaSalida, criterioCalculo)
            Exit Sub
        End If

        ' Season dates are compared as if in the year 2000. Arrival is written with year 2000 and
        ' departure is shifted by the same number of years, so a departure on 1 January of the
        ' next year becomes 2001-01-01. Rows are ordered by season end.
        Dim dt As DataTable = consultar("SELECT CONCAT('Estancia ', hpd_habitaciones.nombre,' ', hpd_temporadas.temporada) concepto, hpd_temporadas.inicio, hpd_temporadas.fin, hpd_temporadas.precio, hpd_temporadas.incrementodesayuno, " & _
            "hpd_temporadas.incrementomediapension, hpd_temporadas.incrementopensioncompleta, hpd_temporadas.tipoiva" & vbCrLf & _
            "FROM hpd_temporadas" & vbCrLf & _
            "JOIN hpd_habitaciones ON hpd_temporadas.idtipo = hpd_habitaciones.idtipo" & vbCrLf & _
            "WHERE hpd_temporadas.fin >='" & Format(fechaEntrada, "2000-MM-dd") & "'  AND hpd_temporadas.inicio <= '" & Format(fechaSalida.AddYears(2000 - fechaEntrada.Year), "yyyy-MM-dd") & "' AND hpd_habitaciones.id = " & idHabitacion & vbCrLf & _
            "ORDER BY hpd_temporadas.fin ASC", bdEmpresaServer)


        For n = 0 To dt.Rows.Count - 1

            Dim concepto As String = dt.Rows(n).Item("concepto")
            Dim inicioTemporada As Date = dt.Rows(n).Item("inicio")
            Dim finTemporada As Date = dt.Rows(n).Item("fin")


            ' Arrival moves to year 2000 and is raised to the season start when it falls earlier.
            ' 2000 is a leap year, so 29 February always maps.
            Dim fechaVariableEntrada = New Date(2000, fechaEntrada.Month, fechaEntrada.Day)
            If fechaVariableEntrada < inicioTemporada Then
                fechaVariableEntrada = inicioTemporada
            End If

            Dim fechaVariableSalida = fechaSalida.AddYears(2000 - fechaEntrada.Year)
            ' Departure is cut back to the season end, except when it is 1 January of the
            ' following year and the season ends on 31 December. Example: 30 Dec to 1 Jan against
            ' a season ending 31 Dec keeps 2001-01-01 and gives 2 nights instead of 1.
            If fechaVariableSalida > finTemporada AndAlso Not (fechaVariableSalida.Year > 2000 AndAlso finTemporada.AddDays(1) = fechaVariableSalida) Then
                fechaVariableSalida = finTemporada
            End If

            Dim numHoches As Integer = 0

            If fechaVariableEntrada < fechaVariableSalida Then
                numHoches = DateDiff(DateInterval.Day, fechaVariableEntrada, fechaVariableSalida)
            End If


            ' With several seasons, the last one gets one extra night, which covers the earlier
            ' season's end date lost by the cut above. Example: 28 Jun to 3 Jul, with seasons
            ' ending 30 Jun and starting 1 Jul, gives 2 + (2+1) = 5 nights.
            If n = dt.Rows.Count - 1 AndAlso dt.Rows.Count > 1 Then
                numHoches += 1
            End If

            If numHoches <> 0 Then

                Dim precio As Decimal = dt.Rows(n).Item("precio")

                ' Under Noche the season price is per room and each guest adds the regime
                ' increment. Under Huesped the price is first multiplied by the guests. Example: a
                ' price of 50, 2 guests and a half-board increment of 15 give 80 or 130.
                ' rbRegimenSA adds nothing, and any other setting keeps the bare price.
                Select Case criterioCalculo
                    Case "Noche"
                        Select Case True
                            Case rbRegimenAd.Checked
                                precio += dt.Rows(n).Item("incrementodesayuno") * udHuespedes.Value
                            Case rbRegimenMp.Checked
                                precio += dt.Rows(n).Item("incrementomediapension") * udHuespedes.Value
                            Case rbRegimenPc.Checked
                                precio += dt.Rows(n).Item("incrementopensioncompleta") * udHuespedes.Value
                        End Select
                    Case "Huesped"

                        precio *= udHuespedes.Value
                        Select Case True
                            Case rbRegimenAd.Checked
                                precio += dt.Rows(n).Item("incrementodesayuno") * udHuespedes.Value
                            Case rbRegimenMp.Checked
                                precio += dt.Rows(n).Item("incrementomediapension") * udHuespedes.Value
                            Case rbRegimenPc.Checked
                                precio += dt.Rows(n).Item("incrementopensioncompleta") * udHuespedes.Value
                        End Select
                End Select

                ' The amount is nights times the per-night price. The VAT rate is looked up for
                ' today's date, and the discount cell is left empty.
                Dim subtotal As Decimal = numHoches * precio
                Dim iva As Decimal = ivaValor(dt.Rows(n).Item("tipoiva"), formatoFechaDb(Date.Now))

                With lvListadoCargos
                    .Items.Add("")
                    .Items(.Items.Count - 1).SubItems.Add(concepto)
                    .Items(.Items.Count - 1).SubItems.Add(numHoches)
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(precio, -1))

                    .Items(.Items.Count - 1).SubItems.Add("")

                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(subtotal, -1))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(iva, -1))
                    ' The source "estancia" marks the row as computed, and guardarCargos saves it
                    ' as fuente.
                    .Items(.Items.Count - 1).SubItems.Add("estancia")
                End With

            End If

        Next


    End Sub


    Private Sub cargarTotales()

        Dim totalCargos As Double
        Dim totalDestos As Double

        lvTotalesCargos.Items.Clear()

        For n = 0 To lvListadoCargos.Items.Count - 1

            Dim total As Boolean = True

            Dim subtotal As Double
            If lvListadoCargos.Items(n).SubItems(5).Text <> "" Then
                subtotal = lvListadoCargos.Items(n).SubItems(5).Text
            Else
                subtotal = 0
            End If

            Dim iva As Double
            If lvListadoCargos.Items(n).SubItems(6).Text <> "" Then
                iva = lvListadoCargos.Items(n).SubItems(6).Text
            Else
                iva = 0
            End If


            ' Rows are grouped by VAT rate. A row whose rate already has a totals line is added to
            ' that line's base, and the line's quota and total are recomputed. Example: 100 and 50
            ' at 10 give a base of 150, a quota of 15 and a total of 165.
            For c = 0 To lvTotalesCargos.Items.Count - 1

                If lvTotalesCargos.Items(c).SubItems(2).Text <> "" AndAlso CDbl(lvTotalesCargos.Items(c).SubItems(2).Text) = iva Then

                    If lvTotalesCargos.Items(c).SubItems(1).Text <> "" Then subtotal += lvTotalesCargos.Items(c).SubItems(1).Text

                    Dim cuotaIva As Double = subtotal * iva / 100
                    Dim totalIva As Double = subtotal + cuotaIva

                    ' Zero amounts are shown as empty cells rather than 0.
                    If subtotal <> 0 Then
                        lvTotalesCargos.Items(c).SubItems(1).Text = (FormatNumber(subtotal, -1))
                    Else
                        lvTotalesCargos.Items(c).SubItems(1).Text = ""
                    End If

                    If cuotaIva <> 0 Then
                        lvTotalesCargos.Items(c).SubItems(3).Text = (FormatNumber(cuotaIva, -1))
                    Else
                        lvTotalesCargos.Items(c).SubItems(3).Text = ""
                    End If

                    If totalIva <> 0 Then
                        lvTotalesCargos.Items(c).SubItems(4).Text = (FormatNumber(totalIva, -1))
                    Else
                        lvTotalesCargos.Items(c).SubItems(4).Text = ""
                    End If

                    total = False

                End If

            Next

            ' A rate seen for the first time opens a new totals line, with base, rate, quota and
            ' total in columns 1 to 4.
            If total = True Then
                With lvTotalesCargos

                    Dim cuotaIva As Double = subtotal * iva / 100
                    Dim totalIva As Double = subtotal + cuotaIva

                    .Items.Add("")
                    If subtotal <> 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(FormatNumber(subtotal, -1))
                    Else
                        .Items(.Items.Count - 1).SubItems.Add("")
                    End If
                    If iva <> 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(FormatNumber(iva, -1))
                    Else
                        .Items(.Items.Count - 1).SubItems.Add("")
                    End If
                    If cuotaIva <> 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(FormatNumber(cuotaIva, -1))
                    Else
                        .Items(.Items.Count - 1).SubItems.Add("")
                    End If
                    If totalIva <> 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(FormatNumber(totalIva, -1))
                    Else
                        .Items(.Items.Count - 1).SubItems.Add("")
                    End If

                End With
            End If

        Next

        ' The grand total sums column 4 of every totals line. The amount due subtracts the
        ' deposit, which counts as 0 when empty.
        For n = 0 To lvTotalesCargos.Items.Count - 1
            If lvTotalesCargos.Items(n).SubItems(4).Text <> "" Then
                totalCargos += CDbl(lvTotalesCargos.Items(n).SubItems(4).Text)
            End If
        Next

        lbtotalCargos.Text = FormatNumber(totalCargos, -1)

        If txtDepositoCargo.Text <> "" Then
            totalDestos = txtDepositoCargo.Text
        End If

        lbTotalCobrar.Text = FormatNumber(totalCargos - totalDestos, -1)

    End Sub


End Class
