Partial Public Class frmAsientoImpuestos
    Inherits System.Windows.Forms.Form

    Private Sub permitirContrapartida(tipoDocumento As String, txtSubcuentaContrapartida As TextBox)
        If txtSubcuentaContrapartida.Text <> "" Then
            'formateamos los digitos de la cuenta que dependen de la configuración
            txtSubcuentaContrapartida.Text = modContabilidad.formatoCuentaContable(txtSubcuentaContrapartida.Text)

            Select Case tipoDocumento
                Case "Fact. Expedida"
                    If txtSubcuentaContrapartida.Text.Substring(0, 1) = "6" Then
                        MsgBox("Cuenta no permitida para este tipo de documento", MsgBoxStyle.Information, "Aviso")
                        txtSubcuentaContrapartida.Focus()
                    End If

                Case "Fact. Recibida"
                    If txtSubcuentaContrapartida.Text.Substring(0, 1) = "7" Then
                        MsgBox("Cuenta no permitida para este tipo de documento", MsgBoxStyle.Information, "Aviso")
                        txtSubcuentaContrapartida.Focus()
                    End If
            End Select
            asignarModelos()
        End If

    End Sub


    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        'no guardamos el asiento si se está importando
        If pnImportacion.Visible = True Then Exit Sub
        gravar()
    End Sub

    Private Sub gravar()
        'revisamos que esté el total y al menos la base de la linea 1
        If txtTotal.Text = "" Then
            MsgBox("Debe poner el total de la factura", MsgBoxStyle.Information, "Aviso")
            txtTotal.Focus()
            Exit Sub
        End If
        If txtBase1.Text = "" Then
            MsgBox("Debe poner base imponible de la factura", MsgBoxStyle.Information, "Aviso")
            txtBase1.Focus()
            Exit Sub
        End If

        'comprovamos si hay descuadre y si houiera lo pintamos dentro de la base local para asignarse la diferencia
        Dim descuadre As Double = 0
        Dim resultado As String = calcular()
        If resultado <> "" Then
            'Aclaramos el valor del descuadre
            descuadre = CDbl(resultado) - CDbl(txtTotal.Text)

        End If
        'si el descuadre es superior a un euro saltará un aviso y no se guardara el registro.
        If Math.Abs(descuadre) > CDbl("0.01") Then
            MsgBox("Existe un descuadre de " & FormatNumber(descuadre) & " y no se puede guardar el registro", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If

        'Comprobamos si es un bien de inversión en los tres tipos de documento
        comprobarBienInversion()

        'Formateamos la fecha
        Dim fecha As String = formatoFechaDb(txtFecha.Text & lbejercicio.Text)

        'Comprovamos que la fecha no es de ejercicio cerrado o trimestre de liquidacion enviado
        If Not comprovarFechaImpuestos(fecha) Then
            txtFecha.Focus()
            Exit Sub
        End If

        'Actualizamos los datos en la tabla de subcuentas
        actualizarSubCuenta(lbIdSubcuenta.Text, txtSubcuentaContrapartida1.Text, txtTipoOperacion1.SelectedValue, txtTipoIva1.Text, txtTipoRet1.Text, txtModelos1.Text, fecha, txtTipoRe1.Text)

        'Pasamos el descuadre al cuadro de edición
        txtTotal.Text = CDbl(txtTotal.Text) + descuadre

        If lbidAsiento.Text = "" Then

            execSql("INSERT INTO cont_asientos (fecha, origen, idorigen, idsujeto, documento, idactividad, revisar, orden, idusuario, registro) " _
                    & "VALUES ('" & fecha & "', '" & frmEditarAsiento.txtTipoDocumento.Text.Replace("'", "''") & "', 0, " & lbIdSujeto.Text & ", '" & txtNumero.Text.Replace("'", "''") & "', " _
                    & frmEditarAsiento.txtActividad.SelectedValue & ", False, 1, " & RWUSUARIOACTIVO("id") & ", '" & formatoFechaHoraDb(Date.Now) & "') ", bdEmpresaServer)

            'recuperamos el id de la factura
            lbidAsiento.Text = consultar("SELECT Max(Id) AS MaxDeId FROM cont_asientos WHERE idusuario=" & RWUSUARIOACTIVO("id") & "",
                                         bdEmpresaServer).Rows(0).Item("MaxDeId")

            'Creamos las partidas del asiento
            guardarPartidasAsiento()

            'Encolamos el asiento
            Encolar(CInt(lbidAsiento.Text))

            limpiar()

            'Enviamos la factura al módulo de origen solo si no estamos importando
            If tiempoEsperaImportacion > 3 Then
                enviarDatos()
            End If

            'ponemos el foco en la subcuenta para continuar con la entrada de otro registro
            txtSubcuenta.Focus()

        Else
            'Se actualiza la información en la base de datos
            Dim idAsiento As Integer = CInt(lbidAsiento.Text)

            execSql("UPDATE cont_asientos SET fecha='" & fecha & "', idsujeto=" _
                    & lbIdSujeto.Text & ", documento= '" & txtNumero.Text.Replace("'", "''") & "', idactividad=" & frmEditarAsiento.txtActividad.SelectedValue & ", revisar=False, orden=1, " _
                    & "idusuario=" & RWUSUARIOACTIVO("id") & ", registro= '" & formatoFechaHoraDb(Date.Now) &
                "' WHERE id=" & idAsiento & "", bdEmpresaServer)


            'Miramos si hay colotejos impares para quitarlo y desvincular los movimientos para que puedan arreglarse
            quitarCotejos(idAsiento)

            'Borramos las partidas del asiento
            execSql("DELETE FROM cont_apuntes WHERE idasiento=" & idAsiento & "", bdEmpresaServer)

            'Creamos las partidas del asiento
            guardarPartidasAsiento()

            'Encolamos el asiento
            Encolar(idAsiento)

            'se cierra el formulario de edición
            frmEditarAsiento.Dispose()

        End If
    End Sub

    Private Sub comprobarBienInversion()
        'Miramos si es de subcuenta del grupo 2 de inversiones y para añadirla directamente 
        '(Hay que saber si han puesto el precio del vehiculo o de la base de impuesto)
        'Bienes de inversión de la linea 1
        If txtSubcuentaContrapartida1.Text <> "" AndAlso (txtSubcuentaContrapartida1.Text.Substring(0, 1) = "2" And txtBase1.Text <> "") Then
            crearInmovilizado(CInt(lbIdBienInversion1.Text), txtSubcuentaContrapartida1.Text, txtBase1.Text, 1)
        End If
        'Bienes de inversión de la linea 2
        If txtSubcuentaContrapartida2.Text <> "" AndAlso (txtSubcuentaContrapartida2.Text.Substring(0, 1) = "2" And txtBase2.Text <> "") Then
            crearInmovilizado(CInt(lbIdBienInversion2.Text), txtSubcuentaContrapartida2.Text, txtBase2.Text, 2)
        End If
        'Bienes de inversión de la linea 3
        If txtSubcuentaContrapartida3.Text <> "" AndAlso (txtSubcuentaContrapartida3.Text.Substring(0, 1) = "2" And txtBase3.Text <> "") Then
            crearInmovilizado(CInt(lbIdBienInversion3.Text), txtSubcuentaContrapartida3.Text, txtBase3.Text, 3)
        End If
        'Bienes de inversión de la linea 4
        If txtSubcuentaContrapartida4.Text <> "" AndAlso (txtSubcuentaContrapartida4.Text.Substring(0, 1) = "2" And txtBase4.Text <> "") Then
            crearInmovilizado(CInt(lbIdBienInversion4.Text), txtSubcuentaContrapartida4.Text, txtBase4.Text, 4)
        End If

    End Sub
    Private Sub crearInmovilizado(idBienInversion As Integer, SubCuenta As String, importe As Double, linea As Integer)

        If idBienInversion = 0 Then
            'Comprovamos si se quiere dar de alta el bien de inversión.
            If MsgBox("Se ha detectado un bien de inversion, ¿Desea dar de alta el plan de amortización?", vbInformation + vbYesNo, "Aviso") = MsgBoxResult.Yes Then
                Dim frmNInmovilizado As New frmEditarInmobilizado
                frmNInmovilizado.lbDestino.Text = "asientoImpuestos" & linea
                frmNInmovilizado.txtSubcuenta.Text = SubCuenta
                frmNInmovilizado.cargarSubcuenta()
                frmNInmovilizado.txtImporte.Text = FormatNumber(importe)
                frmNInmovilizado.txtFecha.Text = txtFecha.Text & lbejercicio.Text
                frmNInmovilizado.txtNaturaleza.Text = "Inmovilizado material"
                frmNInmovilizado.txtPeriodicidad.Text = "ANUAL"
                AddOwnedForm(frmNInmovilizado)
                frmNInmovilizado.ShowDialog()
                frmNInmovilizado.Dispose()
            End If
        Else
            Dim frmInmovilizado As New frmEditarInmobilizado
            frmInmovilizado.lbId.Text = idBienInversion
            frmInmovilizado.cargarInmobilizado()
            frmInmovilizado.txtSubcuenta.Text = SubCuenta
            frmInmovilizado.cargarSubcuenta()
            frmInmovilizado.txtImporte.Text = FormatNumber(importe)
            frmInmovilizado.txtFecha.Text = txtFecha.Text & lbejercicio.Text
            AddOwnedForm(frmInmovilizado)
            frmInmovilizado.ShowDialog()
            frmInmovilizado.Dispose()
        End If

    End Sub

    Private Sub enviarDatos()
        Select Case frmEditarAsiento.lbDestino.Text
            Case "asientos" : frmListadoAsientos.cargarListado()
            Case "extrato_cuenta" : frmExtratoCuenta.cargarListado()
            Case "ListadoLibros_FacturaEmitidas" : CType(frmEditarAsiento.formularioDestino, frmLibroFacturasEmitidas).cargarListado()
            Case "ListadoLibros_FacturarRecibidas" : CType(frmEditarAsiento.formularioDestino, frmLibroFacturasRecibidas).cargarListado()
            Case "ListadoLibros_Ingresos" : CType(frmEditarAsiento.formularioDestino, frmLibroIngresos).cargarListado()
            Case "ListadoLibros_Gastos" : CType(frmEditarAsiento.formularioDestino, frmLibroGastos).cargarListado()
        End Select
    End Sub

    Public Sub limpiar()
        'limpiamos la cabecera
        lbidAsiento.Text = ""

        txtNumero.Text = ""

        'limpiamos linea 1
        txtBase1.Text = ""
        txtSubcuentaContrapartida1.Text = ""
        txtTipoOperacion1.Text = ""
        txtTipoIva1.Text = ""
        txtCuotaIva1.Text = ""
        txtTipoRe1.Text = ""
        txtCuotaRe1.Text = ""
        txtTipoRet1.Text = ""
        txtCuotaRet1.Text = ""
        txtModelos1.Text = ""

        'limpiamos linea 2
        txtBase2.Text = ""
        txtSubcuentaContrapartida2.Text = ""
        txtTipoOperacion2.Text = ""
        txtTipoIva2.Text = ""
        txtCuotaIva2.Text = ""
        txtTipoRe2.Text = ""
        txtCuotaRe2.Text = ""
        txtTipoRet2.Text = ""
        txtCuotaRet2.Text = ""
        txtModelos2.Text = ""

        'limpiamos linea 3
        txtBase3.Text = ""
        txtSubcuentaContrapartida3.Text = ""
        txtTipoOperacion3.Text = ""
        txtTipoIva3.Text = ""
        txtCuotaIva3.Text = ""
        txtTipoRe3.Text = ""
        txtCuotaRe3.Text = ""
        txtTipoRet3.Text = ""
        txtCuotaRet3.Text = ""
        txtModelos3.Text = ""

        'limpiamos linea 4
        txtBase4.Text = ""
        txtSubcuentaContrapartida4.Text = ""
        txtTipoOperacion4.Text = ""
        txtTipoIva4.Text = ""
        txtCuotaIva4.Text = ""
        txtTipoRe4.Text = ""
        txtCuotaRe4.Text = ""
        txtTipoRet4.Text = ""
        txtCuotaRet4.Text = ""
        txtModelos4.Text = ""

        'limpiamos pie
        txtTotal.Text = ""
        txtModelosTotal.Text = ""

    End Sub

    Private Sub guardarPartidasAsiento()

        'Creamos el concepto que se usará para todas las lineas del asiento
        Dim concepto As String = ""

        concepto = frmEditarAsiento.txtTipoDocumento.Text & " nº " & txtNumero.Text & " " & txtConceptoSubcuenta.Text

        'Recuperamos los modelos que aparecen en la cabecera de la factura y en las diferentes lineas de detalle
        Dim modelosCabecera As String = txtModelosTotal.Text

        'Este es un total de la factura, para sacar la contranatural en el asiento
        If txtTotal.Text <> "" Then
            gravarLinea(frmEditarAsiento.txtTipoDocumento.Text, CInt(lbidAsiento.Text), CInt(lbIdSubcuenta.Text), txtSubcuenta.Text, concepto,
                    txtTotal.Text, 0, False, "0", "0", "0", "0", "0", "0", modelosCabecera, 0, "", 0)
        End If

        'Actualizamos el campo revisado de la tabla de subcuentas de forma general por no repetir la misma para cada linea.
        execSql("UPDATE cont_subcuentas SET revisado=False WHERE id=" & lbIdSubcuenta.Text & "", bdEmpresaServer)

        'linea 1 (Bases imponibles + recargo de equivalencia)
        If txtBase1.Text <> "" Then
            'Hay que mirar si existe el modelo en la cabecera. Sino lo introducimos
            Dim modelos As String = txtModelos1.Text
            If Not modelos.Contains(modelosCabecera) Then
                If modelosCabecera <> "" Then
                    If modelos <> "" Then modelos = modelos & ","
                    modelos = modelos & modelosCabecera
                End If
            End If
            gravarLinea(frmEditarAsiento.txtTipoDocumento.Text, CInt(lbidAsiento.Text), CInt(lbIdSubcuentaContrapartida1.Text), txtSubcuentaContrapartida1.Text, concepto,
                        txtBase1.Text, CInt(txtTipoOperacion1.SelectedValue), True, txtTipoIva1.Text, txtCuotaIva1.Text, txtTipoRe1.Text, txtCuotaRe1.Text, txtTipoRet1.Text, txtCuotaRet1.Text, modelos, 1, txtTipoOperacion1.Text, CInt(lbIdBienInversion1.Text))
        End If
        'linea 2 (Bases imponibles + recargo de equivalencia)
        If txtBase2.Text <> "" Then
            'Hay que mirar si existe el modelo en la cabecera. Sino lo introducimos
            Dim modelos As String = txtModelos2.Text
            If Not modelos.Contains(modelosCabecera) Then
                If modelosCabecera <> "" Then
                    If modelos <> "" Then modelos = modelos & ","
                    modelos = modelos & modelosCabecera
                End If
            End If
            gravarLinea(frmEditarAsiento.txtTipoDocumento.Text, CInt(lbidAsiento.Text), CInt(lbIdSubcuentaContrapartida2.Text), txtSubcuentaContrapartida2.Text, concepto,
                        txtBase2.Text, CInt(txtTipoOperacion2.SelectedValue), True, txtTipoIva2.Text, txtCuotaIva2.Text, txtTipoRe2.Text, txtCuotaRe2.Text, txtTipoRet2.Text, txtCuotaRet2.Text, modelos, 2, txtTipoOperacion2.Text, CInt(lbIdBienInversion2.Text))
        End If
        'linea 3 (Bases imponibles + recargo de equivalencia)
        If txtBase3.Text <> "" Then
            'Hay que mirar si existe el modelo en la cabecera. Sino lo introducimos
            Dim modelos As String = txtModelos3.Text
            If Not modelos.Contains(modelosCabecera) Then
                If modelosCabecera <> "" Then
                    If modelos <> "" Then modelos = modelos & ","
                    modelos = modelos & modelosCabecera
                End If
            End If
            gravarLinea(frmEditarAsiento.txtTipoDocumento.Text, CInt(lbidAsiento.Text), CInt(lbIdSubcuentaContrapartida3.Text), txtSubcuentaContrapartida3.Text, concepto,
                        txtBase3.Text, CInt(txtTipoOperacion3.SelectedValue), True, txtTipoIva3.Text, txtCuotaIva3.Text, txtTipoRe3.Text, txtCuotaRe3.Text, txtTipoRet3.Text, txtCuotaRet3.Text, modelos, 3, txtTipoOperacion3.Text, CInt(lbIdBienInversion3.Text))
        End If
        'linea 4 (Bases imponibles + recargo de equivalencia)
        If txtBase4.Text <> "" Then
            'Hay que mirar si existe el modelo en la cabecera. Sino lo introducimos
            Dim modelos As String = txtModelos4.Text
            If Not modelos.Contains(modelosCabecera) Then
                If modelosCabecera <> "" Then
                    If modelos <> "" Then modelos = modelos & ","
                    modelos = modelos & modelosCabecera
                End If
            End If
            gravarLinea(frmEditarAsiento.txtTipoDocumento.Text, CInt(lbidAsiento.Text), CInt(lbIdSubcuentaContrapartida4.Text), txtSubcuentaContrapartida4.Text, concepto,
                        txtBase4.Text, CInt(txtTipoOperacion4.SelectedValue), True, txtTipoIva4.Text, txtCuotaIva4.Text, txtTipoRe4.Text, txtCuotaRe4.Text, txtTipoRet4.Text, txtCuotaRet4.Text, modelos, 4, txtTipoOperacion4.Text, CInt(lbIdBienInversion4.Text))
        End If

    End Sub

End Class
