' Shows and edits the nineteen numbered boxes ("casillas") of a quarterly IRPF instalment form for
' the active company, for one year and one quarter at a time. cargarModelo fills the boxes in one
' of two ways: if a row for that year and quarter exists in modelo130, it reloads the stored input
' boxes and recomputes the derived ones; otherwise it builds the figures from accounting entries
' and from earlier quarters already stored. calculoManual recomputes the derived boxes on every
' key release, so the text boxes themselves carry the data between loading, editing and saving.
' Ticking the presented checkbox, or a successful telematic file export, writes the box texts to
' modelo130; unticking it deletes that row. The field periodo and the year control together select
' which row is read and written.
Imports System.IO
Imports ElreLix.modModelo130

#Disable Warning IDE1006 ' Estilos de nombres
Public Class frmMod130

    ''' <summary>
    ''' Quarter code "1T" to "4T", set by the quarter buttons and read by cargarModelo; being
    ''' Friend, other code in the project can also set it before calling cargarModelo.
    ''' </summary>
    Friend periodo As String
    ''' <summary>
    ''' Applies the theme before calling the base OnLoad, which raises Load, so the theme is already
    ''' in place when frmMod130_Load runs.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        modTemaObligaciones.AplicarTemaModelo(Me, "Modelo 130",
                                      My.Resources.mod130_64,
                                      "Pago fraccionado del IRPF en estimación directa",
                                      2)
        MyBase.OnLoad(e)
    End Sub

#Region "Seleccion de periodo"

    Private Sub btnTrimestre1_Click(sender As Object, e As EventArgs) Handles btnTrimestre1.Click
        ' Moves the selection marker panel to 3 pixels left of the clicked button, then stores the
        ' quarter code before reloading, because cargarModelo reads periodo.
        pnSelecControl.Left = DirectCast(sender, Button).Left - 3
        periodo = "1T"
        cargarModelo()
    End Sub

    Private Sub btnTrimestre2_Click(sender As Object, e As EventArgs) Handles btnTrimestre2.Click
        ' Same pattern as the first quarter: marker, quarter code, reload.
        pnSelecControl.Left = DirectCast(sender, Button).Left - 3
        periodo = "2T"
        cargarModelo()
    End Sub

    Private Sub btnTrimestre3_Click(sender As Object, e As EventArgs) Handles btnTrimestre3.Click
        ' Same pattern for the third quarter.
        pnSelecControl.Left = DirectCast(sender, Button).Left - 3
        periodo = "3T"
        cargarModelo()
    End Sub

    Private Sub btnTrimestre4_Click(sender As Object, e As EventArgs) Handles btnTrimestre4.Click
        ' Same pattern for the fourth quarter.
        pnSelecControl.Left = DirectCast(sender, Button).Left - 3
        periodo = "4T"
        cargarModelo()
    End Sub

#End Region


    ''' <summary>
    ''' Fills every box for the year in udEjercicio and the quarter in periodo; the presence of a
    ''' modelo130 row decides between reloading stored figures and computing them from the accounts,
    ''' and the checkbox is set to match.
    ''' </summary>
    Friend Sub cargarModelo()
        Dim fechaInicio As String
        Dim fechaFin As String

        Dim ingresos, gastos As Double
        Dim casilla1, casilla2, casilla3, casilla4 As Double
        Dim casilla5, casilla6, casilla7, casilla8 As Double
        Dim casilla9, casilla10, casilla11, casilla12 As Double
        Dim casilla13, casilla14, casilla15, casilla16 As Double
        Dim casilla17, casilla18, casilla19 As Double

        ' Clearing comes first because both branches below write only boxes whose value is
        ' non-zero, so without it a box that is zero now would keep the previous quarter's text.
        limpiar()

        ' The year is used unquoted in the SQL below, as a number.
        Dim ejercicio As String = udEjercicio.Value
        txtEjercicio.Text = ejercicio
        txtPeriodo.Text = periodo

        ' Rows(0) throws if the active company has no row, so the form needs a valid
        ' IDEMPRESAACTIVA.
        Dim daatosEmpresa As DataRow = consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA & "", bdComunServer).Rows(0)
        ' Activities of the company; only the branch that computes from the accounts loops over
        ' them.
        Dim dtEmpresasa As DataTable = consultar("SELECT * FROM empresa_actividades WHERE idempresa= " & IDEMPRESAACTIVA & "", bdComunServer)

        txtCifEmpresa.Text = daatosEmpresa("cif")
        Dim apellido1 As String = daatosEmpresa("apellido1")
        Dim apellido2 As String = daatosEmpresa("apellido2")
        Dim nombre As String = daatosEmpresa("nombre")

        txtNombre.Text = nombre
        ' Surnames are joined with two spaces.
        txtApellidos.Text = apellido1 & "  " & apellido2

        ' A matching row means this quarter was already marked as presented.
        Dim dtDatosMod As DataTable = consultar("SELECT * FROM modelo130 WHERE ejercicio=" & ejercicio & " AND periodo='" & periodo & "'", bdEmpresaServer)

        If dtDatosMod.Rows.Count > 0 Then
            ' Only the input boxes 1, 2, 5, 6, 8, 10, 13, 15, 16 and 18 are read from the row;
            ' boxes 3, 4, 7, 9, 11, 12, 14, 17 and 19 are recomputed here, so their stored values
            ' are not displayed.
            casilla1 = dtDatosMod.Rows(0)("casilla1")
            casilla2 = dtDatosMod.Rows(0)("casilla2")
            casilla3 = casilla1 - casilla2
            If casilla3 > 0 Then
                ' 20% of a positive net figure, e.g. 12,000 income minus 4,500 expenses gives
                ' 7,500 in box 3 and 1,500 in box 4; when box 3 is zero or negative, box 4 stays
                ' 0.
                casilla4 = (casilla3 * 20) / 100
            End If
            casilla5 = dtDatosMod.Rows(0)("casilla5")
            casilla6 = dtDatosMod.Rows(0)("casilla6")
            casilla7 = casilla4 - casilla5 - casilla6
            casilla8 = dtDatosMod.Rows(0)("casilla8")
            If casilla8 > 0 Then
                ' 2% of box 8 when positive, e.g. 30,000 gives 600; otherwise box 9 stays 0.
                casilla9 = (casilla8 * 2) / 100
            End If
            casilla10 = dtDatosMod.Rows(0)("casilla10")
            casilla11 = casilla9 - casilla10
            ' Boxes 7 and 11 add into box 12, which is then reduced by boxes 13, 15, 16 and 18 in
            ' turn down to box 19, the final result.
            casilla12 = casilla7 + casilla11
            casilla13 = dtDatosMod.Rows(0)("casilla13")
            casilla14 = casilla12 - casilla13
            casilla15 = dtDatosMod.Rows(0)("casilla15")
            casilla16 = dtDatosMod.Rows(0)("casilla16")
            casilla17 = casilla14 - casilla15 - casilla16

            casilla18 = dtDatosMod.Rows(0)("casilla18")
            casilla19 = casilla17 - casilla18

            ' Zero boxes are left blank, so blank means zero; modeloPresentado relies on this when
            ' it skips empty boxes.
            If casilla1 <> 0 Then
                txtCasilla01.Text = FormatNumber(casilla1)
            End If
            If casilla2 <> 0 Then
                txtCasilla02.Text = FormatNumber(casilla2)
            End If
            If casilla3 <> 0 Then
                txtCasilla03.Text = FormatNumber(casilla3)
            End If
            If casilla4 <> 0 Then
                txtCasilla04.Text = FormatNumber(casilla4)
            End If
            If casilla5 <> 0 Then
                txtCasilla05.Text = FormatNumber(casilla5)
            End If
            If casilla6 <> 0 Then
                txtCasilla06.Text = FormatNumber(casilla6)
            End If
            If casilla7 <> 0 Then
                txtCasilla07.Text = FormatNumber(casilla7)
            End If
            If casilla8 <> 0 Then
                txtCasilla08.Text = FormatNumber(casilla8)
            End If
            If casilla9 <> 0 Then
                txtCasilla09.Text = FormatNumber(casilla9)
            End If
            If casilla10 <> 0 Then
                txtCasilla10.Text = FormatNumber(casilla10)
            End If
            If casilla11 <> 0 Then
                txtCasilla11.Text = FormatNumber(casilla11)
            End If
            If casilla12 <> 0 Then
                txtCasilla12.Text = FormatNumber(casilla12)
            End If
            If casilla13 <> 0 Then
                txtCasilla13.Text = FormatNumber(casilla13)
            End If
            If casilla14 <> 0 Then
                txtCasilla14.Text = FormatNumber(casilla14)
            End If
            If casilla15 <> 0 Then
                txtCasilla15.Text = FormatNumber(casilla15)
            End If
            If casilla16 <> 0 Then
                txtCasilla16.Text = FormatNumber(casilla16)
            End If
            If casilla17 <> 0 Then
                txtCasilla17.Text = FormatNumber(casilla17)
            End If
            If casilla18 <> 0 Then
                txtCasilla18.Text = FormatNumber(casilla18)
            End If
            If casilla19 <> 0 Then
                txtCasilla19.Text = FormatNumber(casilla19)
            End If
            Dim formapago As String = "EFECTIVO"
            ' A positive result is an amount to pay. The bank query sorts pordefecto descending
            ' and then id, so the default account comes first, otherwise the lowest id. With no
            ' account, the method stays "EFECTIVO". A zero or negative result marks the negative
            ' box with "x" and leaves the method empty.
            If casilla19 > 0 Then
                txtImporteIngreso.Text = FormatNumber(casilla19)
                Dim dtDatosBan As DataTable = consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & IDEMPRESAACTIVA & " ORDER BY pordefecto DESC, id", bdComunServer)
                If dtDatosBan.Rows.Count > 0 Then
                    formapago = "DOMICILIACIÓN"
                    txtIban.Text = dtDatosBan.Rows(0)("cuentabanco")
                End If

            Else
                txtNegativa.Text = "x"
                formapago = ""
            End If
            txtFormaPago.Text = formapago

            ' The handler is bound to Click, so setting Checked here does not trigger a save.
            chModeloPresentado.Checked = True
        Else
            ' Branch for a quarter with no stored row: figures come from the accounting entries.
            Dim periodoCondicion As String = ""
            Dim formapago As String

            ' Date ranges are cumulative from the first day of the year to the end of the chosen
            ' quarter. periodoCondicion selects the earlier quarters of the same year; it is empty
            ' for "1T".
            Select Case periodo
                Case "1T"
                    fechaInicio = ejercicio & "-01-01"
                    fechaFin = ejercicio & "-03-31"
                Case "2T"
                    fechaInicio = ejercicio & "-01-01"
                    fechaFin = ejercicio & "-06-30"
                    periodoCondicion = " AND (periodo='1T')"
                Case "3T"
                    fechaInicio = ejercicio & "-01-01"
                    fechaFin = ejercicio & "-09-30"
                    periodoCondicion = " AND (periodo='1T' OR periodo='2T')"
                Case "4T"
                    fechaInicio = ejercicio & "-01-01"
                    fechaFin = ejercicio & "-12-31"
                    periodoCondicion = " AND (periodo='1T' OR periodo='2T' OR periodo='3T')"
            End Select

            ' Totals accumulate across all activities of the company.
            ingresos = 0.0
            gastos = 0.0

            For index As Integer = 0 To dtEmpresasa.Rows.Count - 1
                Dim idActividad As Integer = dtEmpresasa.Rows(index)("id")

                ' Defaults for any regimen other than the two listed below.
                Dim condicionIngresos As String = "AND (cont_subcuentas.subcuenta Like '7%')"
                Dim condicionGastos As String = "AND cont_subcuentas.subcuenta Like '6%'"

                Select Case dtEmpresasa.Rows(index)("regimen")
                    Case "GENERAL"
                        condicionIngresos = "AND cont_subcuentas.subcuenta Like '7%'"
                        condicionGastos = "AND cont_subcuentas.subcuenta Like '6%'"
                    Case "RECARGO DE EQUIVALENCIA"
                        ' This regimen also counts the 477 subaccounts as income and the 472
                        ' subaccounts as expenses.
                        condicionIngresos = "AND (cont_subcuentas.subcuenta Like '7%' OR cont_subcuentas.subcuenta Like '477%')"
                        condicionGastos = "AND (cont_subcuentas.subcuenta Like '6%' OR cont_subcuentas.subcuenta Like '472%')"
                End Select

                ' An aggregate without GROUP BY returns one row, so Rows(0) exists; SUM is NULL
                ' when no entries match, hence the IsDBNull check.
                Dim dtDatosIngresos As DataRow = consultar("SELECT sum(cont_apuntes.importe) ingresos FROM cont_apuntes JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '" & fechaInicio & "' AND '" & fechaFin & "' " &
                                                           " AND cont_asientos.idactividad=" & idActividad & " " & condicionIngresos & "", bdEmpresaServer).Rows(0)

                If Not IsDBNull(dtDatosIngresos("ingresos")) Then
                    ' The sum is negated, so entries that sum to -8,000 on income subaccounts add
                    ' 8,000 to ingresos.
                    ingresos += -dtDatosIngresos("ingresos")
                End If

                Dim dtDatosGastos As DataRow = consultar("SELECT sum(cont_apuntes.importe) gastos FROM cont_apuntes JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '" & fechaInicio & "' AND '" & fechaFin & "'" &
                                                          " AND cont_asientos.idactividad=" & idActividad & " " & condicionGastos & "", bdEmpresaServer).Rows(0)
                If Not IsDBNull(dtDatosGastos("gastos")) Then
                    ' Expense sums are added as stored, without a sign change.
                    gastos += dtDatosGastos("gastos")
                End If
            Next

            ' Retention is importe*ret/100 per entry, over all income subaccounts in the date
            ' range; this query has no activity filter.
            Dim dtRetencionesFacturas As DataRow = consultar("SELECT SUM(cont_apuntes.importe*cont_apuntes.ret/100) retencion FROM cont_apuntes JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id " &
                                                             "WHERE cont_subcuentas.subcuenta Like '7%' AND cont_apuntes.ret<>0 AND cont_asientos.fecha BETWEEN '" & fechaInicio & "' AND '" & fechaFin & "'", bdEmpresaServer).Rows(0)
            ' Sums the positive box 7 values of earlier quarters. For "1T" periodoCondicion is
            ' empty and the sum would cover every quarter of the year, which is why the condition
            ' below excludes "1T".
            Dim dtRetencionesAnterior As DataRow = consultar("SELECT SUM(casilla7) anterior FROM modelo130 WHERE ejercicio=" & ejercicio & periodoCondicion & " AND casilla7>0", bdEmpresaServer).Rows(0)

            If ingresos <> 0 Then
                casilla1 = ingresos
            End If
            If gastos <> 0 Then
                casilla2 = gastos
            End If
            casilla3 = casilla1 - casilla2
            If casilla3 > 0 Then
                casilla4 = (casilla3 * 20) / 100
            End If
            If Not IsDBNull(dtRetencionesAnterior("anterior")) AndAlso dtRetencionesAnterior("anterior") > 0 AndAlso periodo <> "1T" Then
                casilla5 = dtRetencionesAnterior("anterior")
            End If
            If Not IsDBNull(dtRetencionesFacturas("retencion")) Then
                ' Negated like income, e.g. importe -1,000 with ret 15 sums to -150 and gives 150
                ' in box 6.
                casilla6 = -dtRetencionesFacturas("retencion")
            End If
            casilla7 = casilla4 - casilla5 - casilla6
            ' Boxes 8 to 11 are not computed in this branch, so box 11 is 0 and box 12 equals box
            ' 7.
            casilla12 = casilla7 + casilla11
            ' A non-positive box 12 zeroes boxes 12 to 19, e.g. box 7 of -300 gives a result of 0
            ' and marks the negative box. A positive value passes down unchanged, because boxes
            ' 13, 15, 16 and 18 are set to 0.
            If casilla12 > 0 Then
                casilla13 = 0
                casilla14 = casilla12 - casilla13
                casilla15 = 0
                casilla16 = 0
                casilla17 = casilla14 - casilla15 - casilla16
                casilla18 = 0
                casilla19 = casilla17 - casilla18
            Else
                casilla12 = 0
                casilla13 = 0
                casilla14 = 0
                casilla15 = 0
                casilla16 = 0
                casilla17 = 0
                casilla18 = 0
                casilla19 = 0
            End If
            If casilla1 <> 0 Then
                txtCasilla01.Text = FormatNumber(casilla1)
            End If
            If casilla2 <> 0 Then
                txtCasilla02.Text = FormatNumber(casilla2)
            End If
            If casilla3 <> 0 Then
                txtCasilla03.Text = FormatNumber(casilla3)
            End If
            If casilla4 <> 0 Then
                txtCasilla04.Text = FormatNumber(casilla4)
            End If
            If casilla5 <> 0 Then
                txtCasilla05.Text = FormatNumber(casilla5)
            End If
            If casilla6 <> 0 Then
                txtCasilla06.Text = FormatNumber(casilla6)
            End If
            If casilla7 <> 0 Then
                txtCasilla07.Text = FormatNumber(casilla7)
            End If
            If casilla8 <> 0 Then
                txtCasilla08.Text = FormatNumber(casilla8)
            End If
            If casilla9 <> 0 Then
                txtCasilla09.Text = FormatNumber(casilla9)
            End If
            If casilla10 <> 0 Then
                txtCasilla10.Text = FormatNumber(casilla10)
            End If
            If casilla11 <> 0 Then
                txtCasilla11.Text = FormatNumber(casilla11)
            End If
            If casilla12 <> 0 Then
                txtCasilla12.Text = FormatNumber(casilla12)
            End If
            If casilla13 <> 0 Then
                txtCasilla13.Text = FormatNumber(casilla13)
            End If
            If casilla14 <> 0 Then
                txtCasilla14.Text = FormatNumber(casilla14)
            End If
            If casilla15 <> 0 Then
                txtCasilla15.Text = FormatNumber(casilla15)
            End If
            If casilla16 <> 0 Then
                txtCasilla16.Text = FormatNumber(casilla16)
            End If
            If casilla17 <> 0 Then
                txtCasilla17.Text = FormatNumber(casilla17)
            End If
            If casilla18 <> 0 Then
                txtCasilla18.Text = FormatNumber(casilla18)
            End If
            If casilla19 <> 0 Then
                txtCasilla19.Text = FormatNumber(casilla19)
            End If
            formapago = "EFECTIVO"
            If casilla19 > 0 Then
                txtImporteIngreso.Text = FormatNumber(casilla19)
                Dim dtDatosBan As DataTable = consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & IDEMPRESAACTIVA & " ORDER BY pordefecto DESC, id", bdComunServer)
                If dtDatosBan.Rows.Count > 0 Then
                    formapago = "DOMICILIACIÓN"
                    txtIban.Text = dtDatosBan.Rows(0)("cuentabanco")
                End If
            Else
                txtNegativa.Text = "x"
                formapago = ""
            End If
            txtFormaPago.Text = formapago
            ' Unchecked because nothing is stored yet for this quarter.
            chModeloPresentado.Checked = False
        End If
    End Sub


    ''' <summary>
    ''' Blanks all boxes and payment fields before each load; it does not touch the enabled state or
    ''' the checkbox.
    ''' </summary>
    Private Sub limpiar()
        txtCasilla01.Text = ""
        txtCasilla02.Text = ""
        txtCasilla03.Text = ""
        txtCasilla04.Text = ""
        txtCasilla05.Text = ""
        txtCasilla06.Text = ""
        txtCasilla07.Text = ""
        txtCasilla08.Text = ""
        txtCasilla09.Text = ""
        txtCasilla10.Text = ""
        txtCasilla11.Text = ""
        txtCasilla12.Text = ""
        txtCasilla13.Text = ""
        txtCasilla14.Text = ""
        txtCasilla15.Text = ""
        txtCasilla16.Text = ""
        txtCasilla17.Text = ""
        txtCasilla18.Text = ""
        txtCasilla19.Text = ""
        txtImporteIngreso.Text = ""
        txtFormaPago.Text = ""
        txtIban.Text = ""
        txtNegativa.Text = ""
    End Sub

    Private Sub chModeloPresentado_Click(sender As Object, e As EventArgs) Handles chModeloPresentado.Click
        ' Runs only on user clicks; code that sets Checked calls modeloPresentado itself.
        modeloPresentado()
    End Sub


    ''' <summary>
    ''' Persists the displayed boxes when the checkbox is ticked and deletes the stored row when it
    ''' is unticked, keyed by the year and quarter text boxes.
    ''' </summary>
    Private Sub modeloPresentado()

        ' Nothing is saved or deleted until a quarter has been loaded into txtPeriodo.
        If Not esPeriodoValido(txtPeriodo.Text) Then Exit Sub

        If chModeloPresentado.Checked Then

            ' Implicit conversion to Integer, so txtEjercicio must hold a number.
            Dim ejercicio As Integer = txtEjercicio.Text
            Dim periodo As String = txtPeriodo.Text
            Dim casilla1, casilla2, casilla3, casilla4 As String
            Dim casilla5, casilla6, casilla7, casilla8 As String
            Dim casilla9, casilla10, casilla11, casilla12 As String
            Dim casilla13, casilla14, casilla15, casilla16 As String
            Dim casilla17, casilla18, casilla19 As String

            ' Empty boxes leave their variable Nothing, which the concatenation below writes as
            ' ''.
            If txtCasilla01.Text <> "" Then casilla1 = valorCasillaDb(txtCasilla01.Text)
            If txtCasilla02.Text <> "" Then casilla2 = valorCasillaDb(txtCasilla02.Text)
            If txtCasilla03.Text <> "" Then casilla3 = valorCasillaDb(txtCasilla03.Text)
            If txtCasilla04.Text <> "" Then casilla4 = valorCasillaDb(txtCasilla04.Text)
            If txtCasilla05.Text <> "" Then casilla5 = valorCasillaDb(txtCasilla05.Text)
            If txtCasilla06.Text <> "" Then casilla6 = valorCasillaDb(txtCasilla06.Text)
            If txtCasilla07.Text <> "" Then casilla7 = valorCasillaDb(txtCasilla07.Text)
            If txtCasilla08.Text <> "" Then casilla8 = valorCasillaDb(txtCasilla08.Text)
            If txtCasilla09.Text <> "" Then casilla9 = valorCasillaDb(txtCasilla09.Text)
            If txtCasilla10.Text <> "" Then casilla10 = valorCasillaDb(txtCasilla10.Text)
            If txtCasilla11.Text <> "" Then casilla11 = valorCasillaDb(txtCasilla11.Text)
            If txtCasilla12.Text <> "" Then casilla12 = valorCasillaDb(txtCasilla12.Text)
            If txtCasilla13.Text <> "" Then casilla13 = valorCasillaDb(txtCasilla13.Text)
            If txtCasilla14.Text <> "" Then casilla14 = valorCasillaDb(txtCasilla14.Text)
            If txtCasilla15.Text <> "" Then casilla15 = valorCasillaDb(txtCasilla15.Text)
            If txtCasilla16.Text <> "" Then casilla16 = valorCasillaDb(txtCasilla16.Text)
            If txtCasilla17.Text <> "" Then casilla17 = valorCasillaDb(txtCasilla17.Text)
            If txtCasilla18.Text <> "" Then casilla18 = valorCasillaDb(txtCasilla18.Text)
            If txtCasilla19.Text <> "" Then casilla19 = valorCasillaDb(txtCasilla19.Text)

            Dim dtDatos As DataTable = consultar("SELECT * FROM modelo130 WHERE ejercicio=" & ejercicio & " AND periodo='" & periodo & "'", bdEmpresaServer)
            ' Inserts when no row exists for the year and quarter; otherwise it updates the first
            ' matching row by its id.
            If dtDatos.Rows.Count = 0 Then
                execSql("INSERT INTO modelo130 (ejercicio, periodo, casilla1, casilla2, casilla3, casilla4, casilla5, casilla6, casilla7, casilla8, casilla9, casilla10, casilla11, casilla12, casilla13, casilla14, casilla15, casilla16, casilla17, casilla18, casilla19) " &
                        "VALUES(" & ejercicio & ",'" & periodo & "','" & casilla1 & "','" & casilla2 & "','" & casilla3 & "','" & casilla4 & "','" & casilla5 & "','" & casilla6 & "','" & casilla7 & "','" & casilla8 & "','" & casilla9 & "','" & casilla10 & "','" & casilla11 & "','" & casilla12 & "','" & casilla13 & "','" & casilla14 & "','" & casilla15 & "','" & casilla16 & "','" & casilla17 & "','" & casilla18 & "','" & casilla19 & "')", bdEmpresaServer)
            Else
                execSql("UPDATE modelo130 SET casilla1='" & casilla1 & "',casilla2='" & casilla2 & "',casilla3='" & casilla3 & "',casilla4='" & casilla4 & "',casilla5='" & casilla5 & "',casilla6='" & casilla6 & "',casilla7='" & casilla7 & "',casilla8='" & casilla8 & "',casilla9='" & casilla9 & "',casilla10='" & casilla10 & "',casilla11='" & casilla11 & "',casilla12='" & casilla12 & "',casilla13='" & casilla13 & "',casilla14='" & casilla14 & "',casilla15='" & casilla15 & "',casilla16='" & casilla16 & "',casilla17='" & casilla17 & "',casilla18='" & casilla18 & "',casilla19='" & casilla19 & "' WHERE id=" & dtDatos.Rows(0)("id") & "", bdEmpresaServer)
            End If
        Else
            ' Unticked: the row for this year and quarter is removed, so the next load computes
            ' from the accounts again.
            Dim ejercicio As Integer = txtEjercicio.Text
            Dim periodo As String = txtPeriodo.Text

            Dim dtDatos As DataTable = consultar("SELECT * FROM modelo130 WHERE ejercicio=" & ejercicio & " AND periodo='" & periodo & "'", bdEmpresaServer)
            If dtDatos.Rows.Count > 0 Then
                execSql("DELETE FROM modelo130 WHERE id='" & dtDatos.Rows(0)("id") & "'", bdEmpresaServer)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Accepts only the four quarter codes written by the quarter buttons.
    ''' </summary>
    Private Function esPeriodoValido(ByVal valor As String) As Boolean
        Return valor = "1T" OrElse valor = "2T" OrElse valor = "3T" OrElse valor = "4T"
    End Function

    ''' <summary>
    ''' CDbl throws on non-numeric text, so a bad box stops the save before any SQL runs; the
    ''' returned text comes from formatoDecimalDb applied to the original string.
    ''' </summary>
    Private Function valorCasillaDb(ByVal texto As String) As String
        Dim numero As Double = CDbl(texto)
        Return formatoDecimalDb(texto)
    End Function

    ''' <summary>
    ''' Returns 0 for text that is not numeric, such as a lone "-" or "," typed mid-entry, so
    ''' recalculating while typing does not throw.
    ''' </summary>
    Private Function valorNumerico(ByVal texto As String) As Double
        If IsNumeric(texto) Then Return CDbl(texto)
        Return 0
    End Function

    ''' <summary>
    ''' Every box, derived ones included, recalculates on key release, so text typed into a derived
    ''' box is overwritten at once.
    ''' </summary>
    Private Sub txtCasilla01_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCasilla01.KeyUp, txtCasilla02.KeyUp, txtCasilla03.KeyUp, txtCasilla04.KeyUp, txtCasilla05.KeyUp, txtCasilla06.KeyUp, txtCasilla07.KeyUp, txtCasilla08.KeyUp, txtCasilla09.KeyUp, txtCasilla10.KeyUp,
        txtCasilla11.KeyUp, txtCasilla12.KeyUp, txtCasilla13.KeyUp, txtCasilla14.KeyUp, txtCasilla15.KeyUp, txtCasilla16.KeyUp, txtCasilla17.KeyUp, txtCasilla18.KeyUp, txtCasilla19.KeyUp
        calculoManual()
    End Sub

    ''' <summary>
    ''' Reads the input boxes, recomputes boxes 3, 4, 7, 9, 11, 12, 14, 17 and 19 with the same
    ''' formulas as cargarModelo, and writes only those back. Unlike the account-based load, box 12
    ''' is not clamped at zero, e.g. box 7 of -300 with nothing else gives -300 in box 19.
    ''' </summary>
    Private Sub calculoManual()
        Dim casilla1, casilla2, casilla3, casilla4 As Double
        Dim casilla5, casilla6, casilla7, casilla8 As Double
        Dim casilla9, casilla10, casilla11, casilla12 As Double
        Dim casilla13, casilla14, casilla15, casilla16 As Double
        Dim casilla17, casilla18, casilla19 As Double

        If txtCasilla01.Text <> "" Then casilla1 = valorNumerico(txtCasilla01.Text)
        If txtCasilla02.Text <> "" Then casilla2 = valorNumerico(txtCasilla02.Text)

        If txtCasilla05.Text <> "" Then casilla5 = valorNumerico(txtCasilla05.Text)
        If txtCasilla06.Text <> "" Then casilla6 = valorNumerico(txtCasilla06.Text)

        casilla3 = casilla1 - casilla2
        If casilla3 > 0 Then
            casilla4 = (casilla3 * 20) / 100
        Else
            ' Set explicitly because a non-positive box 3 must clear a box 4 shown earlier.
            casilla4 = 0
        End If
        casilla7 = casilla4 - casilla5 - casilla6

        If txtCasilla08.Text <> "" Then casilla8 = valorNumerico(txtCasilla08.Text)
        If txtCasilla10.Text <> "" Then casilla10 = valorNumerico(txtCasilla10.Text)

        If casilla8 > 0 Then
            casilla9 = (casilla8 * 2) / 100
        Else
            casilla9 = 0
        End If
        casilla11 = casilla9 - casilla10

        If txtCasilla13.Text <> "" Then casilla13 = valorNumerico(txtCasilla13.Text)
        If txtCasilla15.Text <> "" Then casilla15 = valorNumerico(txtCasilla15.Text)
        If txtCasilla16.Text <> "" Then casilla16 = valorNumerico(txtCasilla16.Text)
        If txtCasilla18.Text <> "" Then casilla18 = valorNumerico(txtCasilla18.Text)

        casilla12 = casilla7 + casilla11
        casilla14 = casilla12 - casilla13
        casilla17 = casilla14 - casilla15 - casilla16
        casilla19 = casilla17 - casilla18

        ' Derived boxes are blanked when zero, keeping blank equal to zero for the save.
        If casilla3 <> 0 Then
            txtCasilla03.Text = FormatNumber(casilla3)
        Else
            txtCasilla03.Text = ""
        End If

        If casilla4 <> 0 Then
            txtCasilla04.Text = FormatNumber(casilla4)
        Else
            txtCasilla04.Text = ""
        End If

        If casilla7 <> 0 Then
            txtCasilla07.Text = FormatNumber(casilla7)
        Else
            txtCasilla07.Text = ""
        End If

        If casilla9 <> 0 Then
            txtCasilla09.Text = FormatNumber(casilla9)
        Else
            txtCasilla09.Text = ""
        End If

        If casilla11 <> 0 Then
            txtCasilla11.Text = FormatNumber(casilla11)
        Else
            txtCasilla11.Text = ""
        End If

        If casilla12 <> 0 Then
            txtCasilla12.Text = FormatNumber(casilla12)
        Else
            txtCasilla12.Text = ""
        End If

        If casilla14 <> 0 Then
            txtCasilla14.Text = FormatNumber(casilla14)
        Else
            txtCasilla14.Text = ""
        End If

        If casilla17 <> 0 Then
            txtCasilla17.Text = FormatNumber(casilla17)
        Else
            txtCasilla17.Text = ""
        End If

        If casilla19 <> 0 Then
            txtCasilla19.Text = FormatNumber(casilla19)
        Else
            txtCasilla19.Text = ""
        End If

        ' Unlike cargarModelo, this path runs without limpiar, so it clears the fields of the
        ' opposite case itself: the negative marker when paying, and the amount and IBAN when not.
        Dim formapago As String = "EFECTIVO"
        If casilla19 > 0 Then
            txtImporteIngreso.Text = FormatNumber(casilla19)
            txtNegativa.Text = ""
            Dim dtDatosBan As DataTable = consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & IDEMPRESAACTIVA & " ORDER BY pordefecto DESC, id", bdComunServer)
            If dtDatosBan.Rows.Count > 0 Then
                formapago = "DOMICILIACIÓN"
                txtIban.Text = dtDatosBan.Rows(0)("cuentabanco")
            End If
        Else
            txtImporteIngreso.Text = ""
            txtIban.Text = ""
            txtNegativa.Text = "x"
            formapago = ""
        End If

        txtFormaPago.Text = formapago
    End Sub

    ''' <summary>
    ''' Bound only to the input boxes. A typed "." is swallowed and a "," sent in its place, so
    ''' decimals are entered with a comma.
    ''' </summary>
    Private Sub txtCasilla01_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCasilla01.KeyPress, txtCasilla02.KeyPress, txtCasilla05.KeyPress, txtCasilla06.KeyPress, txtCasilla08.KeyPress, txtCasilla10.KeyPress,
            txtCasilla13.KeyPress, txtCasilla15.KeyPress, txtCasilla16.KeyPress, txtCasilla18.KeyPress
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' InStr returns 0 when the character is not among digits, ".", ",", "-" or backspace;
        ' replacing it with character 0 drops the keystroke.
        If (InStr(1, "0123456789.,-" & Microsoft.VisualBasic.ChrW(Keys.Back), e.KeyChar) = 0) Then
            e.KeyChar = Microsoft.VisualBasic.ChrW(0)
        End If
    End Sub

    Private Sub btnPresentacionTemenatica_Click(sender As Object, e As EventArgs) Handles btnPresentacionTemenatica.Click
        ' File name is CIF, quarter and year joined by underscores with extension .130, placed in
        ' a "ficheros_impuestos" folder under the user's Documents, which is created if absent.
        Dim file As String = txtCifEmpresa.Text & "_" & txtPeriodo.Text & "_" & txtEjercicio.Text & ".130"
        Dim folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "ficheros_impuestos")
        If Not Directory.Exists(folder) Then
            Directory.CreateDirectory(folder)
        End If
        ' Only a successful export opens the tax agency's filing page and marks the quarter as
        ' presented.
        If modModelo130.presentacionTelematica(folder & "\" & file, Me) Then
            AbrirConShell("https://www.agenciatributaria.gob.es/AEAT.sede/procedimientoini/G601.shtml")
            ' Setting Checked does not raise Click, so the save is called explicitly.
            chModeloPresentado.Checked = True
            modeloPresentado()
        End If
    End Sub

    ''' <summary>
    ''' Reloads with the current periodo after the year changes.
    ''' </summary>
    Private Sub udEjercicio_Click(sender As Object, e As EventArgs) Handles udEjercicio.Click
        cargarModelo()
    End Sub

    Private Sub frmMod130_Load(sender As Object, e As EventArgs) Handles Me.Load
        BotonCopiarIcono(btnCopiarIban, txtIban)

        ' The user's obligations permission is translated into a comma-separated string; its
        ' second element, parsed by CBool, drives the control state, so the string needs at least
        ' two parts.
        Dim acceso As String = traducirPermiso(RWUSUARIOACTIVO("permisoObligaciones"), 2)
        Dim valor As String() = acceso.Split(",")
        Dim bloqueo As Boolean = CBool(valor(1))
        bloqueoControles(bloqueo)
    End Sub

    ''' <summary>
    ''' True enables every data field and shows the presented checkbox; False disables the fields
    ''' and hides the checkbox, so the stored state cannot be changed.
    ''' </summary>
    Private Sub bloqueoControles(ByVal bloqueo As Boolean)
        txtEjercicio.Enabled = bloqueo
        txtPeriodo.Enabled = bloqueo
        txtCifEmpresa.Enabled = bloqueo
        txtNombre.Enabled = bloqueo
        txtApellidos.Enabled = bloqueo
        txtCasilla01.Enabled = bloqueo
        txtCasilla02.Enabled = bloqueo
        txtCasilla03.Enabled = bloqueo
        txtCasilla04.Enabled = bloqueo
        txtCasilla05.Enabled = bloqueo
        txtCasilla06.Enabled = bloqueo
        txtCasilla07.Enabled = bloqueo
        txtCasilla08.Enabled = bloqueo
        txtCasilla09.Enabled = bloqueo
        txtCasilla10.Enabled = bloqueo
        txtCasilla11.Enabled = bloqueo
        txtCasilla12.Enabled = bloqueo
        txtCasilla13.Enabled = bloqueo
        txtCasilla14.Enabled = bloqueo
        txtCasilla15.Enabled = bloqueo
        txtCasilla16.Enabled = bloqueo
        txtCasilla17.Enabled = bloqueo
        txtCasilla18.Enabled = bloqueo
        txtCasilla19.Enabled = bloqueo
        txtImporteIngreso.Enabled = bloqueo
        txtFormaPago.Enabled = bloqueo
        txtIban.Enabled = bloqueo
        txtNegativa.Enabled = bloqueo
        chModeloPresentado.Visible = bloqueo
    End Sub

    Private Sub frmMod130_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Disposes the form as it closes.
        Dispose()
    End Sub

    Private Sub btnConsultaAEAT_Click(sender As Object, e As EventArgs) Handles btnConsultaAEAT.Click
        Dim modelo As String = "130"
        Dim ejercicio As String = txtEjercicio.Text
        Dim cifEmpresa As String = txtCifEmpresa.Text

        ' Opens the tax agency's query page with the model number, the year and the company CIF
        ' from the text boxes as query parameters.
        AbrirConShell("https://www1.agenciatributaria.gob.es/wlpl/SCEJ-MANT/CONSUL/index.zul?MODELO=" & modelo & "&EJERCICIO=" & ejercicio & "&NIFOBLIGADO=" & cifEmpresa & "")
    End Sub

    Private Async Sub btnCopiarIban_Click(sender As Object, e As EventArgs) Handles btnCopiarIban.Click
        ' Async Sub so the copy helper can be awaited without blocking the form.
        Await CopiarIban(txtIban.Text, btnCopiarIban)
    End Sub
End Class
#Enable Warning IDE1006 ' Estilos de nombres
