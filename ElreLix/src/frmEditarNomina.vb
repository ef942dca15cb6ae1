Public Class frmEditarNomina

    Friend Sub cargarActividades(actividad As Integer)
        Dim tablaActividades As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = tablaActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        txtActividad.SelectedValue = actividad
    End Sub


    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        cargarObrero()
    End Sub

    Public Sub cargarObrero()
        If txtCif.Text = "" Then
            lbidObrero.Text = ""
            txtNombreObrero.Text = ""
            lbCliente.Text = ""
            lbCif.Text = ""
            lbdireccion.Text = ""
            lbPoblacion.Text = ""

            txtFormaPago.Text = "EFECTIVO"
            txtPlazos.Value = 0
            txtPlazo1.Text = ""
            txtPlazo2.Text = ""
            txtPlazo3.Text = ""
            txtPlazo4.Text = ""
            txtCcc1.Text = ""
            txtCcc2.Text = ""
            txtCcc3.Text = ""
            txtCcc4.Text = ""
            txtCcc5.Text = ""
            txtCcc6.Text = ""

            Exit Sub
        End If

        txtCif.Text = letraCif(txtCif.Text)

        Dim tablaObreros As DataTable = consultar("SELECT * FROM rrhh_obreros WHERE cif='" & Replace(txtCif.Text, "'", "''") & "'", bdEmpresaServer)

        If tablaObreros.Rows.Count <> 0 Then
            lbidObrero.Text = tablaObreros.Rows(0)("id")
            txtNombreObrero.Text = tablaObreros.Rows(0)("nombre") & " " & tablaObreros.Rows(0)("apellido1") & " " & tablaObreros.Rows(0)("apellido2")
            lbCliente.Text = tablaObreros.Rows(0)("nombre") & " " & tablaObreros.Rows(0)("apellido1") & " " & tablaObreros.Rows(0)("apellido2")

            lbdireccion.Text = ""
            lbPoblacion.Text = ""
            If tablaObreros.Rows(0)("via") <> "" Then
                lbdireccion.Text = tablaObreros.Rows(0)("via")
            End If

            If tablaObreros.Rows(0)("direccion") <> "" Then
                lbdireccion.Text = lbdireccion.Text & " " & tablaObreros.Rows(0)("direccion")
            End If

            If tablaObreros.Rows(0)("numero") <> "" Then
                lbdireccion.Text = lbdireccion.Text & ", " & tablaObreros.Rows(0)("numero")
            End If

            If tablaObreros.Rows(0)("escalera") <> "" Then
                lbdireccion.Text = lbdireccion.Text & " Esc:" & tablaObreros.Rows(0)("escalera")
            End If

            If tablaObreros.Rows(0)("piso") <> "" Then
                lbdireccion.Text = lbdireccion.Text & " - " & tablaObreros.Rows(0)("piso")
            End If

            If tablaObreros.Rows(0)("puerta") <> "" Then
                lbdireccion.Text = lbdireccion.Text & tablaObreros.Rows(0)("puerta")
            End If


            If tablaObreros.Rows(0)("codigopostal") <> "" Then
                lbPoblacion.Text = tablaObreros.Rows(0)("codigopostal")
            End If

            If tablaObreros.Rows(0)("poblacion") <> "" Then
                lbPoblacion.Text = lbPoblacion.Text & " " & tablaObreros.Rows(0)("poblacion")
            End If

            If tablaObreros.Rows(0)("provincia") <> "" Then
                lbPoblacion.Text = lbPoblacion.Text & " (" & tablaObreros.Rows(0)("provincia") & ")"
            End If

            If tablaObreros.Rows(0)("pais") <> "" And tablaObreros.Rows(0)("pais") <> "ESPAÑA" Then
                lbPoblacion.Text = lbPoblacion.Text & " " & tablaObreros.Rows(0)("pais")
            End If


            lbCif.Text = tablaObreros.Rows(0)("cif")

            txtFormaPago.Text = tablaObreros.Rows(0)("formapago")
            txtPlazos.Value = tablaObreros.Rows(0)("numpagos")
            txtPlazo1.Text = tablaObreros.Rows(0)("pago1")
            txtPlazo2.Text = tablaObreros.Rows(0)("pago2")
            txtPlazo3.Text = tablaObreros.Rows(0)("pago3")
            txtPlazo4.Text = tablaObreros.Rows(0)("pago4")

            If Not IsDBNull(tablaObreros.Rows(0)("iban")) Then
                txtCcc1.Text = Mid(tablaObreros.Rows(0)("iban"), 1, 4)
                txtCcc2.Text = Mid(tablaObreros.Rows(0)("iban"), 5, 4)
                txtCcc3.Text = Mid(tablaObreros.Rows(0)("iban"), 9, 4)
                txtCcc4.Text = Mid(tablaObreros.Rows(0)("iban"), 13, 4)
                txtCcc5.Text = Mid(tablaObreros.Rows(0)("iban"), 17, 4)
                txtCcc6.Text = Mid(tablaObreros.Rows(0)("iban"), 21, 4)
            End If

            If lbId.Text = "" Then
                Try
                    Dim maxId As Integer = consultar("SELECT Max(rrhh_nominas.id) AS MaxDeid  FROM rrhh_nominas GROUP BY rrhh_nominas.idobrero  HAVING (((rrhh_nominas.idobrero)=" & lbidObrero.Text & "))", bdEmpresaServer).Rows(0)("MaxDeid")
                    Dim tablaDatosUltimaNomina As DataRow = consultar("SELECT * FROM rrhh_nominas WHERE id=" & maxId & "", bdEmpresaServer).Rows(0)
                    txtLiquidoPercibir.Text = FormatNumber(tablaDatosUltimaNomina("liquidoPercibir"))
                    txtCosteEmpresa.Text = FormatNumber(tablaDatosUltimaNomina("costeEmpresa"))
                    txtTotalDevengado.Text = FormatNumber(tablaDatosUltimaNomina("totalDevengado"))

                    txtTipoIrpf.Text = FormatNumber(tablaDatosUltimaNomina("tipoirpf"))
                    calcularNomina()

                Catch ex As Exception

                End Try

            End If
        Else

            If MsgBox("Obrero no encontrado, ¿Desea crearlo?", vbInformation + vbYesNo, "Aviso") = vbYes Then
                With frmEditarObrero
                    .cargarVias()
                    .cargarPaises()
                    .txtPais.Text = "ESPAÑA"
                    .txtCif.Text = txtCif.Text
                    .ShowDialog()
                End With

                cargarObrero()

            End If

        End If

        txtLiquidoPercibir.Focus()

    End Sub

    Private Sub calcularNomina()
        Dim costeEmpresa As Double
        If txtCosteEmpresa.Text <> "" Then 'Si no es vacio
            costeEmpresa = txtCosteEmpresa.Text
        End If

        Dim liquidoPercibir As Double
        If txtLiquidoPercibir.Text <> "" Then 'Si no es vacio
            liquidoPercibir = txtLiquidoPercibir.Text
        End If

        Dim totalDevengado As Double
        If txtTotalDevengado.Text <> "" Then 'Si no es vacio
            totalDevengado = txtTotalDevengado.Text
        End If

        Dim tipoIrpf As Double
        If txtTipoIrpf.Text <> "" Then 'Si no es vacio
            tipoIrpf = txtTipoIrpf.Text
        End If

        Dim tributacionIrpf As Double
        If txtTributacionIrpf.Text <> "" Then 'Si no es vacio
            tributacionIrpf = txtTributacionIrpf.Text
        End If

        Dim totalTc1 As Double
        If txtTotalTc1.Text <> "" Then 'Si no es vacio
            totalTc1 = txtTotalTc1.Text
        End If


        tributacionIrpf = (totalDevengado * tipoIrpf) / 100
        Dim seguridadSocialEmpresa As Double = costeEmpresa - totalDevengado
        totalTc1 = costeEmpresa - liquidoPercibir - tributacionIrpf

        txtTributacionIrpf.Text = FormatNumber(tributacionIrpf)
        txtTotalTc1.Text = FormatNumber(totalTc1)
        txtSeguridadSocialEmpresa.Text = FormatNumber(seguridadSocialEmpresa)

    End Sub


    Private Sub txtCosteEmpresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCosteEmpresa.KeyPress
        If e.KeyChar = Chr(13) Then 'Presiono ENTER?
            gravar()
            e.Handled = True
        End If

        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtLiquidoPercibir_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLiquidoPercibir.KeyPress
        If e.KeyChar = Chr(13) Then 'Presiono ENTER?
            gravar()
            e.Handled = True
        End If

        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtTotalDevengado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTotalDevengado.KeyPress
        If e.KeyChar = Chr(13) Then 'Presiono ENTER?
            gravar()
            e.Handled = True
        End If

        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtTipoIrpf_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoIrpf.KeyPress
        If e.KeyChar = Chr(13) Then 'Presiono ENTER?
            gravar()
            e.Handled = True
        End If

        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub
    Private Sub txtTipoIrpf_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTipoIrpf.KeyUp
        calcularNomina()
    End Sub

    Friend Sub cargarDatos()

        Dim tablaNomina As DataRow = consultar("SELECT rrhh_nominas.*, rrhh_obreros.cif FROM rrhh_obreros INNER JOIN rrhh_nominas ON rrhh_obreros.id = rrhh_nominas.idobrero WHERE (((rrhh_nominas.id)=" & lbId.Text & "))", bdEmpresaServer).Rows(0)

        txtFecha.Text = Format(CDate(tablaNomina("fecha")), "dd/MM")
        lbejercicio.Text = "/" & Format(CDate(tablaNomina("fecha")), "yyyy")
        txtCif.Text = tablaNomina("cif")
        cargarObrero()

        txtLiquidoPercibir.Text = FormatNumber(tablaNomina("liquidoPercibir"))
        txtCosteEmpresa.Text = FormatNumber(tablaNomina("costeEmpresa"))
        txtTotalDevengado.Text = FormatNumber(tablaNomina("totalDevengado"))
        txtTipoIrpf.Text = FormatNumber(tablaNomina("tipoirpf"))

        calcularNomina()
    End Sub
    Private Sub txtTotalDevengado_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTotalDevengado.KeyUp
        calcularNomina()
    End Sub
    Private Sub txtLiquidoPercibir_KeyUp(sender As Object, e As KeyEventArgs) Handles txtLiquidoPercibir.KeyUp
        calcularNomina()
    End Sub
    Private Sub txtCosteEmpresa_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCosteEmpresa.KeyUp
        calcularNomina()
    End Sub

    Private Sub txtCosteEmpresa_LostFocus(sender As Object, e As EventArgs) Handles txtCosteEmpresa.LostFocus
        If txtCosteEmpresa.Text <> "" Then
            txtCosteEmpresa.Text = FormatNumber(txtCosteEmpresa.Text)
        End If
    End Sub

    Private Sub txtLiquidoPercibir_LostFocus(sender As Object, e As EventArgs) Handles txtLiquidoPercibir.LostFocus
        If txtLiquidoPercibir.Text <> "" Then
            txtLiquidoPercibir.Text = FormatNumber(txtLiquidoPercibir.Text)
        End If
    End Sub

    Private Sub txtTotalDevengado_LostFocus(sender As Object, e As EventArgs) Handles txtTotalDevengado.LostFocus
        If txtTotalDevengado.Text <> "" Then
            txtTotalDevengado.Text = FormatNumber(txtTotalDevengado.Text)
        End If
    End Sub

    Private Sub frmEditarNomina_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub frmEditarNomina_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub

    Public Sub gravar()

        If chBloqueo.Checked = True Then
            Me.Dispose()
            Exit Sub
        End If

        If lbidObrero.Text = "" Then
            MsgBox("Debe poner el Obrero", vbInformation, "Aviso")
            txtCif.Focus()
            Exit Sub
        End If

        If txtFecha.Text = "" Then
            MsgBox("Debe poner la fecha", vbInformation, "Aviso")
            txtFecha.Focus()
            Exit Sub
        End If
        If txtCosteEmpresa.Text = "" Then
            MsgBox("Debe poner el coste de la empresa", vbInformation, "Aviso")
            Exit Sub
        End If
        If txtLiquidoPercibir.Text = "" Then
            MsgBox("Debe poner el liquido a percibir", vbInformation, "Aviso")
            Exit Sub
        End If

        Dim costeEmpresa As String = "0"
        Dim liquidoPercibir As String = "0"
        Dim totalDevengado As String = "0"
        Dim tipoIrpf As String = "0"
        Dim tributacionIrpf As String = "0"
        Dim totalTc1 As String = "0"
        Dim seguridadSocialEmpresa As String = "0"

        If txtCosteEmpresa.Text <> "" Then 'Si no es vacio
            costeEmpresa = formatoDecimalDb(txtCosteEmpresa.Text)
        End If

        If txtLiquidoPercibir.Text <> "" Then 'Si no es vacio
            liquidoPercibir = formatoDecimalDb(txtLiquidoPercibir.Text)
        End If

        If txtTotalDevengado.Text <> "" Then 'Si no es vacio
            totalDevengado = formatoDecimalDb(txtTotalDevengado.Text)
        End If

        If txtTipoIrpf.Text <> "" Then 'Si no es vacio
            tipoIrpf = formatoDecimalDb(txtTipoIrpf.Text)
        End If

        If txtTributacionIrpf.Text <> "" Then 'Si no es vacio
            tributacionIrpf = formatoDecimalDb(txtTributacionIrpf.Text)
        End If

        If txtTotalTc1.Text <> "" Then 'Si no es vacio
            totalTc1 = formatoDecimalDb(txtTotalTc1.Text)
        End If

        If txtSeguridadSocialEmpresa.Text <> "" Then 'Si no es vacio
            seguridadSocialEmpresa = formatoDecimalDb(txtSeguridadSocialEmpresa.Text)
        End If

        If lbId.Text = "" Then
            lbId.Text = consultar("INSERT INTO rrhh_nominas (idobrero, fecha, costeEmpresa, liquidoPercibir, totalDevengado, tipoirpf, tributacionIrpf, totalTc1, seguridadSocialEmpresa, formapago, numpagos, pago1, pago2, pago3, pago4, iban, idactividad) VALUES (" & lbidObrero.Text & ", '" & formatoFechaDb(txtFecha.Text & lbejercicio.Text) & "', '" & costeEmpresa & "', '" & liquidoPercibir & "', '" & totalDevengado & "', '" & tipoIrpf & "', '" & tributacionIrpf & "', '" & totalTc1 & "', '" & seguridadSocialEmpresa & "', '" & txtFormaPago.Text & "', " & txtPlazos.Value & ", '" & Replace(txtPlazo1.Text, "'", "''") & "', '" & Replace(txtPlazo2.Text, "'", "''") & "', '" & Replace(txtPlazo3.Text, "'", "''") & "', '" & Replace(txtPlazo4.Text, "'", "''") & "', '" & Replace(txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text, "'", "''") & "', " & txtActividad.SelectedValue & "); SELECT LAST_INSERT_ID() AS MaxDeid", bdEmpresaServer).Rows(0)("MaxDeid")

            generarRecibos()
            frmListadoNominas.cargarListado()
            nomina(lbId.Text)
            limpiar()
            txtCif.Focus()
        Else
            execSql("UPDATE rrhh_nominas SET idobrero=" & lbidObrero.Text & ", fecha='" & formatoFechaDb(txtFecha.Text & lbejercicio.Text) & "', costeEmpresa='" & costeEmpresa & "', liquidoPercibir='" & liquidoPercibir & "', totalDevengado='" & totalDevengado & "', tipoirpf='" & tipoIrpf & "', tributacionIrpf='" & tributacionIrpf & "', totalTc1='" & totalTc1 & "', seguridadSocialEmpresa='" & seguridadSocialEmpresa & "', formapago='" & txtFormaPago.Text & "', numpagos=" & txtPlazos.Value & ", pago1= '" & Replace(txtPlazo1.Text, "'", "''") & "', pago2= '" & Replace(txtPlazo2.Text, "'", "''") & "', pago3= '" & Replace(txtPlazo3.Text, "'", "''") & "', pago4= '" & Replace(txtPlazo4.Text, "'", "''") & "', iban= '" & Replace(txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text, "'", "''") & "', idactividad=" & txtActividad.SelectedValue & " WHERE id=" & lbId.Text & "", bdEmpresaServer)
            generarRecibos()
            nomina(lbId.Text)
            Me.Dispose()
        End If
    End Sub

    Public Sub generarRecibos()
        execSql("DELETE FROM rrhh_recibos WHERE idnomina=" & lbId.Text & "", bdEmpresaServer)

        If (lbId.Text <> "" And txtLiquidoPercibir.Text <> 0) Then
            Dim fechaFactura As Date = txtFecha.Text & lbejercicio.Text

            Dim concepto As String = "Pago correspondiente a la nomina de mes de  " & Format(fechaFactura, "MMMM 'de' yyyy")
            Dim liquidoPercibir As Double = txtLiquidoPercibir.Text

            If txtPlazos.Value > 0 Then
                Dim importe As String = formatoDecimalDb(liquidoPercibir / txtPlazos.Value)

                If txtPlazo1.Text <> "" Then
                    Dim vencimiento As String = formatoFechaDb(fechaFactura.AddDays(txtPlazo1.Text))
                    If txtPlazos.Value > 1 Then
                        concepto = "1º pago de " & txtPlazos.Value & " correspondiente a la nomina de mes de  " & Format(fechaFactura, "MMMM 'de' yyyy")
                    End If
                    execSql("INSERT INTO rrhh_recibos (idnomina, dias, vencimiento, concepto, importe, situacion, idactividad)VALUES(" & lbId.Text & ", '" & txtPlazo1.Text & "', '" & vencimiento & "', '" & concepto & "', '" & importe & "', 'Pte de pago', '" & txtActividad.SelectedValue & "')", bdEmpresaServer)
                End If

                If txtPlazo2.Text <> "" Then
                    Dim vencimiento As String = formatoFechaDb(fechaFactura.AddDays(txtPlazo2.Text))
                    If txtPlazos.Value > 1 Then
                        concepto = "2º pago de " & txtPlazos.Value & " correspondiente a la nomina de mes de  " & Format(fechaFactura, "MMMM 'de' yyyy")
                    End If
                    execSql("INSERT INTO rrhh_recibos (idnomina, dias, vencimiento, concepto, importe, situacion, idactividad)VALUES(" & lbId.Text & ", '" & txtPlazo2.Text & "', '" & vencimiento & "', '" & concepto & "', '" & importe & "', 'Pte de pago', '" & txtActividad.SelectedValue & "')", bdEmpresaServer)
                End If

                If txtPlazo3.Text <> "" Then
                    Dim vencimiento As String = formatoFechaDb(fechaFactura.AddDays(txtPlazo3.Text))
                    If txtPlazos.Value > 1 Then
                        concepto = "3º pago de " & txtPlazos.Value & " correspondiente a la nomina de mes de  " & Format(fechaFactura, "MMMM 'de' yyyy")
                    End If
                    execSql("INSERT INTO rrhh_recibos (idnomina, dias, vencimiento, concepto, importe, situacion, idactividad)VALUES(" & lbId.Text & ", '" & txtPlazo3.Text & "', '" & vencimiento & "', '" & concepto & "', '" & importe & "', 'Pte de pago', '" & txtActividad.SelectedValue & "')", bdEmpresaServer)
                End If

                If txtPlazo4.Text <> "" Then
                    Dim vencimiento As String = formatoFechaDb(fechaFactura.AddDays(txtPlazo4.Text))
                    If txtPlazos.Value > 1 Then
                        concepto = "4º pago de " & txtPlazos.Value & " correspondiente a la nomina de mes de  " & Format(fechaFactura, "MMMM 'de' yyyy")
                    End If
                    execSql("INSERT INTO rrhh_recibos (idnomina, dias, vencimiento, concepto, importe, situacion, idactividad)VALUES(" & lbId.Text & ", '" & txtPlazo4.Text & "', '" & vencimiento & "', '" & concepto & "', '" & importe & "', 'Pte de pago', '" & txtActividad.SelectedValue & "')", bdEmpresaServer)
                End If
            Else
                Dim vencimiento As String = formatoFechaDb(fechaFactura)
                Dim importe As String = formatoDecimalDb(liquidoPercibir)
                concepto = "Pago correspondiente a la nomina de mes de  " & Format(fechaFactura, "MMMM 'de' yyyy")
                execSql("INSERT INTO rrhh_recibos (idnomina, dias, vencimiento, concepto, importe, situacion, idactividad)VALUES(" & lbId.Text & ", '', '" & vencimiento & "', '" & concepto & "', '" & importe & "', 'Pte de pago', '" & txtActividad.SelectedValue & "')", bdEmpresaServer)
            End If

        End If
    End Sub

    Private Sub limpiar()
        lbId.Text = ""
        txtCif.Text = ""
        cargarObrero()
        txtCosteEmpresa.Text = ""
        txtLiquidoPercibir.Text = ""
        txtTotalDevengado.Text = ""
        txtTipoIrpf.Text = ""
        txtTributacionIrpf.Text = ""
        txtTotalTc1.Text = ""
        txtSeguridadSocialEmpresa.Text = ""
    End Sub

    Private Sub btnCambiarEmpresa_Click(sender As Object, e As EventArgs) Handles btnBuscarObrero.Click

        buscarListaObrero()

    End Sub

    Public Sub buscarListaObrero()

        With frmListadoObreros

            .destino.Text = "editarNomina"
            .ShowDialog()
            cargarObrero()

        End With


    End Sub


    Private Sub txtCif_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCif.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarListaObrero()
        End Select

    End Sub

    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        If txtFecha.Text <> "" Then
            If Not IsDate(txtFecha.Text & lbejercicio.Text) Then
                txtFecha.Text = Mid(txtFecha.Text, 1, 2) & "/" & Mid(txtFecha.Text, 3, 2)

                If Not IsDate(txtFecha.Text & lbejercicio.Text) Then
                    MsgBox("La fecha introducida no es valida", vbInformation, "Aviso")
                    txtFecha.Text = ""
                End If
            End If
        End If
    End Sub

    Private Sub txtTributacionIrpf_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTributacionIrpf.KeyPress
        If e.KeyChar = Chr(13) Then 'Presiono ENTER?
            gravar()
            e.Handled = True
        End If

        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtTotalTc1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTotalTc1.KeyPress
        If e.KeyChar = Chr(13) Then 'Presiono ENTER?
            gravar()
            e.Handled = True
        End If

        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtSeguridadSocialEmpresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSeguridadSocialEmpresa.KeyPress
        If e.KeyChar = Chr(13) Then 'Presiono ENTER?
            gravar()
            e.Handled = True
        End If

        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        Select Case chBloqueo.Checked
            Case True
                txtActividad.Enabled = False
                GroupBox1.Enabled = False
                GroupBox2.Enabled = False
                chBloqueo.Visible = True
            Case False
                txtActividad.Enabled = True
                GroupBox1.Enabled = True
                GroupBox2.Enabled = True
                chBloqueo.Visible = False
        End Select

    End Sub

    Private Sub txtFormaPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtFormaPago.SelectedIndexChanged
        pnPlazos.Visible = False
        pnIbam.Visible = False
        Select Case txtFormaPago.Text
            Case "EFECTIVO"
                txtPlazos.Value = 0
                txtCcc1.Text = ""
                txtCcc2.Text = ""
                txtCcc3.Text = ""
                txtCcc4.Text = ""
                txtCcc5.Text = ""
                txtCcc6.Text = ""

            Case "TRANSFERENCIA"
                txtPlazos.Value = 0
                pnIbam.Visible = True
                pnIbam.Top = pnPlazos.Top
                txtCcc2.Focus()
                txtCcc1.Text = ""
                txtCcc2.Text = ""
                txtCcc3.Text = ""
                txtCcc4.Text = ""
                txtCcc5.Text = ""
                txtCcc6.Text = ""

            Case "PAGARE"
                txtPlazos.Value = 0
                pnPlazos.Visible = True

                txtCcc1.Text = ""
                txtCcc2.Text = ""
                txtCcc3.Text = ""
                txtCcc4.Text = ""
                txtCcc5.Text = ""
                txtCcc6.Text = ""

            Case "CHEQUE"
                txtPlazos.Value = 0

                txtCcc1.Text = ""
                txtCcc2.Text = ""
                txtCcc3.Text = ""
                txtCcc4.Text = ""
                txtCcc5.Text = ""
                txtCcc6.Text = ""

        End Select
    End Sub

    Private Sub txtPlazos_ValueChanged(sender As Object, e As EventArgs) Handles txtPlazos.ValueChanged

        txtPlazo1.Visible = False
        txtPlazo2.Visible = False
        txtPlazo3.Visible = False
        txtPlazo4.Visible = False

        txtPlazo1.Text = ""
        txtPlazo2.Text = ""
        txtPlazo3.Text = ""
        txtPlazo4.Text = ""

        Select Case txtPlazos.Value
            Case 1
                txtPlazo1.Visible = True
                txtPlazo1.Text = "30"
            Case 2
                txtPlazo1.Visible = True
                txtPlazo1.Text = "30"
                txtPlazo2.Visible = True
                txtPlazo2.Text = "60"
            Case 3
                txtPlazo1.Visible = True
                txtPlazo1.Text = "30"
                txtPlazo2.Visible = True
                txtPlazo2.Text = "60"
                txtPlazo3.Visible = True
                txtPlazo3.Text = "90"
            Case 4
                txtPlazo1.Visible = True
                txtPlazo1.Text = "30"
                txtPlazo2.Visible = True
                txtPlazo2.Text = "60"
                txtPlazo3.Visible = True
                txtPlazo3.Text = "90"
                txtPlazo4.Visible = True
                txtPlazo4.Text = "120"
        End Select

    End Sub

    Private Sub txtCcc2_LostFocus(sender As Object, e As EventArgs) Handles txtCcc2.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub
    Private Sub txtCcc3_LostFocus(sender As Object, e As EventArgs) Handles txtCcc3.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    Private Sub txtCcc4_LostFocus(sender As Object, e As EventArgs) Handles txtCcc4.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    Private Sub txtCcc5_LostFocus(sender As Object, e As EventArgs) Handles txtCcc5.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)

    End Sub
    Private Sub txtCcc6_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc6.KeyUp
        If Len(txtCcc6.Text) = 4 Then
            btnAceptar.Focus()
        End If

    End Sub

    Private Sub txtCcc6_LostFocus(sender As Object, e As EventArgs) Handles txtCcc6.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)

    End Sub

    Private Sub txtCcc1_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc1.KeyUp
        If Len(txtCcc1.Text) = 4 Then
            txtCcc2.Focus()
        End If

    End Sub

    Private Sub txtCcc2_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc2.KeyUp
        If Len(txtCcc2.Text) = 4 Then
            txtCcc3.Focus()
        End If
    End Sub

    Private Sub txtCcc3_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc3.KeyUp
        If Len(txtCcc3.Text) = 4 Then
            txtCcc4.Focus()
        End If
    End Sub

    Private Sub txtCcc4_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc4.KeyUp
        If Len(txtCcc4.Text) = 4 Then
            txtCcc5.Focus()
        End If
    End Sub
    Private Sub txtCcc5_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc5.KeyUp
        If Len(txtCcc5.Text) = 4 Then
            txtCcc6.Focus()
        End If
    End Sub

    Private Sub txtCif_TextChanged(sender As Object, e As EventArgs) Handles txtCif.TextChanged

    End Sub

    Private Sub txtCosteEmpresa_TextChanged(sender As Object, e As EventArgs) Handles txtCosteEmpresa.TextChanged

    End Sub
End Class
