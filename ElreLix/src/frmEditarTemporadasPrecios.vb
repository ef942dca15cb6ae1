''' <summary>
''' Edits one row of hpd_temporadas: a named date range with a base price, three increments and a
''' VAT type, tied to the type id shown in lbIdTipo. cargarDatos reads the row whose id is in lbId
''' and fills the boxes, while cargarIvasRetenciones fills the rate list that cargarDatos and the
''' price shortcut read from txtIva. Key and focus handlers normalise the typed prices and dates.
''' gravar checks the input, keeps only day and month of each date, inserts when lbId is empty or
''' updates that id otherwise, and then disposes the form.
''' </summary>
Public Class frmEditarTemporadasPrecios

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub

    ''' <summary>
    ''' Saves the form and then disposes it, but returns early with a message and nothing written if
    ''' the end is before the start or the name is empty.
    ''' </summary>
    Private Sub gravar()
        ' DateDiff in days is negative only when the end is earlier, e.g. start 15/06, end 10/06
        ' gives -5 and the save stops. Both boxes must also parse as dd/MM/yyyy below, or
        ' ParseExact throws.
        If DateDiff("d", CDate(Me.txtFechaInicio.Text), CDate(Me.txtFechaFin.Text)) < 0 Then
            MsgBox("La fecha de fin no puede ser inferior a la de inicio", MsgBoxStyle.Information, "Aviso")

            Exit Sub
        End If

        If txtTemporada.Text = "" Then
            MsgBox("Ponga el nombre de la temporada temporada", MsgBoxStyle.Information, "Aviso")

            txtTemporada.Focus()
            Exit Sub
        End If

        ' A Double starts at 0, so an empty price box is stored as 0. Non-numeric text makes the
        ' conversion from Text throw.
        Dim precio As Double
        Dim precioDes As Double
        Dim precioMp As Double
        Dim precioPc As Double

        If txtPrecio.Text <> "" Then
            precio = Me.txtPrecio.Text
        End If
        If txtPrecioAd.Text <> "" Then
            precioDes = Me.txtPrecioAd.Text
        End If
        If txtPrecioMp.Text <> "" Then
            precioMp = Me.txtPrecioMp.Text
        End If
        If txtPrecioPc.Text <> "" Then
            precioPc = Me.txtPrecioPc.Text
        End If

        ' The year is replaced with 2000 so only day and month are stored. 2000 is a leap year, so
        ' 29/02/2024 becomes 29/02/2000 instead of failing.
        Dim fa As Date = Date.ParseExact(txtFechaInicio.Text, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
        Dim fechaInicio As String = formatoFechaDb(New Date(2000, fa.Month, fa.Day))

        Dim fe As Date = Date.ParseExact(txtFechaFin.Text, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
        Dim fechafin As String = formatoFechaDb(New Date(2000, fe.Month, fe.Day))

        ' No id means a new row, so it is inserted. Otherwise the row with that id is rewritten.
        ' Single quotes in the name are doubled so they stay inside the SQL literal.
        If lbId.Text = "" Then
            execSql("INSERT INTO hpd_temporadas (idtipo, temporada, inicio, fin, precio, incrementodesayuno, incrementomediapension, incrementopensioncompleta, tipoiva) VALUES (" & lbIdTipo.Text & ",'" & txtTemporada.Text.Replace("'", "''") & "', '" & fechaInicio & "', '" & fechafin & "', '" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(precioDes) & "', '" & formatoDecimalDb(precioMp) & "', '" & formatoDecimalDb(precioPc) & "', '" & lbtipoIva.Text & "')", bdEmpresaServer)
        Else
            execSql("UPDATE hpd_temporadas SET idtipo=" & lbIdTipo.Text & ", temporada='" & txtTemporada.Text.Replace("'", "''") & "', inicio='" & fechaInicio & "', fin='" & fechafin & "', precio='" & formatoDecimalDb(precio) & "', incrementodesayuno='" & formatoDecimalDb(precioDes) & "', incrementomediapension='" & formatoDecimalDb(precioMp) & "', incrementopensioncompleta= '" & formatoDecimalDb(precioPc) & "', tipoiva='" & lbtipoIva.Text & "' WHERE id=" & lbId.Text & "", bdEmpresaServer)
        End If

        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Picking a month name fills the start with the first of that month in the current year and
    ''' the end with that month's last day. Any other text leaves both dates unchanged.
    ''' </summary>
    Private Sub txtTemporada_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTemporada.SelectedIndexChanged
        Select Case Me.txtTemporada.Text

            Case "Enero"
                Me.txtFechaInicio.Text = formatoCortoFecha("01/01", DateTime.Now.Year)
                ' The end is the start plus one month minus one day. In a leap year Febrero gives
                ' 01/03 minus one day, which is 29/02.
                Me.txtFechaFin.Text = CDate(Me.txtFechaInicio.Text).AddMonths(1).AddDays(-1)
            Case "Febrero"
                Me.txtFechaInicio.Text = formatoCortoFecha("01/02", DateTime.Now.Year)
                Me.txtFechaFin.Text = CDate(Me.txtFechaInicio.Text).AddMonths(1).AddDays(-1)

            Case "Marzo"
                Me.txtFechaInicio.Text = formatoCortoFecha("01/03", DateTime.Now.Year)
                Me.txtFechaFin.Text = CDate(Me.txtFechaInicio.Text).AddMonths(1).AddDays(-1)

            Case "Abril"
                Me.txtFechaInicio.Text = formatoCortoFecha("01/04", DateTime.Now.Year)
                Me.txtFechaFin.Text = CDate(Me.txtFechaInicio.Text).AddMonths(1).AddDays(-1)

            Case "Mayo"
                Me.txtFechaInicio.Text = formatoCortoFecha("01/05", DateTime.Now.Year)
                Me.txtFechaFin.Text = CDate(Me.txtFechaInicio.Text).AddMonths(1).AddDays(-1)

            Case "Junio"
                Me.txtFechaInicio.Text = formatoCortoFecha("01/06", DateTime.Now.Year)
                Me.txtFechaFin.Text = CDate(Me.txtFechaInicio.Text).AddMonths(1).AddDays(-1)

            Case "Julio"
                Me.txtFechaInicio.Text = formatoCortoFecha("01/07", DateTime.Now.Year)
                Me.txtFechaFin.Text = CDate(Me.txtFechaInicio.Text).AddMonths(1).AddDays(-1)

            Case "Agosto"
                Me.txtFechaInicio.Text = formatoCortoFecha("01/08", DateTime.Now.Year)
                Me.txtFechaFin.Text = CDate(Me.txtFechaInicio.Text).AddMonths(1).AddDays(-1)

            Case "Septiembre"
                Me.txtFechaInicio.Text = formatoCortoFecha("01/09", DateTime.Now.Year)
                Me.txtFechaFin.Text = CDate(Me.txtFechaInicio.Text).AddMonths(1).AddDays(-1)

            Case "Octubre"
                Me.txtFechaInicio.Text = formatoCortoFecha("01/10", DateTime.Now.Year)
                Me.txtFechaFin.Text = CDate(Me.txtFechaInicio.Text).AddMonths(1).AddDays(-1)

            Case "Noviembre"
                Me.txtFechaInicio.Text = formatoCortoFecha("01/11", DateTime.Now.Year)
                Me.txtFechaFin.Text = CDate(Me.txtFechaInicio.Text).AddMonths(1).AddDays(-1)

            Case "Diciembre"
                Me.txtFechaInicio.Text = formatoCortoFecha("01/12", DateTime.Now.Year)
                Me.txtFechaFin.Text = CDate(Me.txtFechaInicio.Text).AddMonths(1).AddDays(-1)

        End Select
    End Sub

    ''' <summary>
    ''' The first list entry is blank, followed by the three rates of the ivas period whose
    ''' desde/hasta range contains today. Rows(0) throws if no period covers today.
    ''' </summary>
    Friend Sub cargarIvasRetenciones()
        Dim fecha As String = formatoFechaDb(System.DateTime.Now)

        Dim periodoIvas As DataRow = consultar("SELECT *  FROM ivas WHERE desde<='" & fecha & "' AND  hasta>='" & fecha & "'", bdComunServer).Rows(0)

        txtIva.Items.Clear()
        txtIva.Items.Add("")
        txtIva.Items.Add(periodoIvas.Item("ivanormal"))
        txtIva.Items.Add(periodoIvas.Item("ivareducido"))
        txtIva.Items.Add(periodoIvas.Item("ivasuperreducido"))

    End Sub


    ''' <summary>
    ''' The "+" key replaces the price with the result of cambiarPrecioSinIva applied to it and the
    ''' selected rate. An empty or non-numeric price or rate makes the conversion throw, the error
    ''' is swallowed and the box is left as it was.
    ''' </summary>
    Private Sub txtPrecio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrecio.KeyPress
        Try
            If e.KeyChar = "+" Then
                e.Handled = True
                Me.txtPrecio.Text = FormatNumber(cambiarPrecioSinIva(CDbl(Me.txtPrecio.Text), CDbl(Me.txtIva.Text), 0))
            End If
        Catch ex As Exception

        End Try

        ' Enter saves from this box, as the Accept button does.
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If

        ' A typed dot is dropped and a comma is sent instead, so decimals always reach the box as
        ' commas.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' InStr returns 0 for any character outside digits, dot, comma, minus and backspace
        ' (Chr(8)). Setting KeyChar to Chr(0) discards it. This also discards "+".
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Same dot-to-comma swap and character filter as the price box, without the "+" and Enter
    ''' shortcuts.
    ''' </summary>
    Private Sub txtPrecioDoble1Cama_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub txtPrecioDoble2Camas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' The increment boxes share the dot-to-comma swap and filter, but Enter does not save from
    ''' them.
    ''' </summary>
    Private Sub txtPrecioAd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrecioAd.KeyPress
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub txtPrecioPc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrecioPc.KeyPress
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub txtPrecioMp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrecioMp.KeyPress
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Reformats the price on leaving the box. If the text is empty or not a number, FormatNumber
    ''' throws, the error is ignored and the text is kept as typed.
    ''' </summary>
    Private Sub txtPrecio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrecio.LostFocus
        Try
            Me.txtPrecio.Text = FormatNumber(Me.txtPrecio.Text)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtPrecioAd_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrecioAd.LostFocus
        Try
            Me.txtPrecioAd.Text = FormatNumber(Me.txtPrecioAd.Text)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtPrecioMp_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrecioMp.LostFocus
        Try
            Me.txtPrecioMp.Text = FormatNumber(Me.txtPrecioMp.Text)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtPrecioPc_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrecioPc.LostFocus
        Try
            Me.txtPrecioPc.Text = FormatNumber(Me.txtPrecioPc.Text)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub cargarDatos()
        ' lbId must hold an existing id before this is called. Rows(0) throws when no row matches.
        Dim dt As DataRow = consultar("SELECT * FROM hpd_temporadas WHERE id=" & lbId.Text & "", bdEmpresaServer).Rows(0)

        txtTemporada.Text = dt.Item("temporada")

        Dim fechaInicio As Date = dt.Item("inicio")
        ' The stored day and month are placed in the current year for display, and the end in the
        ' next year when it falls before the start. A day missing from that year becomes the last
        ' day of its month. gravar drops this year again when saving.
        Me.txtFechaInicio.Text = New Date(Now.Year, fechaInicio.Month, Math.Min(fechaInicio.Day, Date.DaysInMonth(Now.Year, fechaInicio.Month))).ToShortDateString

        Dim fechafin As Date = dt.Item("fin")
        Dim anioFin As Integer = Now.Year
        ' Both dates are compared in year 2000 so that only day and month count. With a start of
        ' 01/11 and an end of 28/02, the end is earlier, so it is shown in the next year. The
        ' displayed end then stays after the start and passes gravar's check.
        If New Date(2000, fechafin.Month, fechafin.Day) < New Date(2000, fechaInicio.Month, fechaInicio.Day) Then anioFin += 1
        Me.txtFechaFin.Text = New Date(anioFin, fechafin.Month, Math.Min(fechafin.Day, Date.DaysInMonth(anioFin, fechafin.Month))).ToShortDateString

        txtPrecio.Text = FormatNumber(dt.Item("precio"))
        txtPrecioAd.Text = FormatNumber(dt.Item("incrementodesayuno"))
        txtPrecioMp.Text = FormatNumber(dt.Item("incrementomediapension"))
        txtPrecioPc.Text = FormatNumber(dt.Item("incrementopensioncompleta"))

        ' The stored VAT type is turned back into a rate by ivaValor for today's date. A null type
        ' leaves the rate box as it was.
        If IsDBNull(dt.Item("tipoiva")) = False Then
            Me.txtIva.Text = ivaValor(dt.Item("tipoiva"), formatoFechaDb(System.DateTime.Now))
        End If
    End Sub

    ''' <summary>
    ''' Each change of the type id looks up its name for display. An id with no matching row makes
    ''' Rows(0) throw.
    ''' </summary>
    Private Sub lbIdTipo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbIdTipo.TextChanged
        lbTipo.Text = consultar("SELECT * FROM hpd_tipos  WHERE id=" & lbIdTipo.Text & "", bdEmpresaServer).Rows(0).Item("tipo")
    End Sub

    Private Sub frmEditarTemporadasPrecios_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Choosing a rate stores its type in lbtipoIva, the value gravar writes to tipoiva.
    ''' </summary>
    Private Sub txtIvaPartida_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIva.SelectedIndexChanged
        Me.lbtipoIva.Text = ivaTipo(txtIva.Text, formatoFechaDb(System.DateTime.Now))
    End Sub

    ''' <summary>
    ''' Rewrites the typed start through formatoCortoFecha with the current year, as the month
    ''' shortcuts do.
    ''' </summary>
    Private Sub txtFechaInicio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFechaInicio.LostFocus
        txtFechaInicio.Text = formatoCortoFecha(txtFechaInicio.Text, System.DateTime.Now.Year)
    End Sub

    ''' <summary>
    ''' Same completion for the end date. The year given is always the current one, even when the
    ''' end falls in the next year.
    ''' </summary>
    Private Sub txtFechaFin_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFechaFin.LostFocus
        txtFechaFin.Text = formatoCortoFecha(txtFechaFin.Text, System.DateTime.Now.Year)
    End Sub

End Class
