Partial Public Class frmEditarCliente
    Inherits Form

    Sub gravarCliente()


        If txtNombreComercial.Text = "" Then
            MsgBox("Es necesario que ponga el nombre comercial", vbInformation, "Aviso")
            txtNombreComercial.Select()
            Exit Sub
        End If

        If txtCif.Text = "" Then
            MsgBox("Es necesario que ponga el C.I.F.", vbInformation, "Aviso")
            txtCif.Focus()
            txtCif.Select()
            Exit Sub

        End If

        If txtNombre.Text = "" Then
            MsgBox("Es necesario que ponga el Nombre", vbInformation, "Aviso")
            txtNombre.Focus()
            Exit Sub
        End If
        If txtFormaPago.Text = "DOMICILIACION" AndAlso (txtCcc1.Text = "" Or txtCcc2.Text = "" Or txtCcc3.Text = "" Or txtCcc4.Text = "" Or txtCcc5.Text = "" Or txtCcc6.Text = "") Then
            MsgBox("Es necesario que ponga el Iban correctamente cuado la forma de pago es DOMICILIACION", vbInformation, "Aviso")

            Exit Sub
        End If

        If lbDestino.Text = "editarreservahuesped" Then
            If txtTipoDocumento.Text = "" Then
                MsgBox("Es necesario que ponga el tipo de documento", vbInformation, "Aviso")
                txtTipoDocumento.Select()
                Exit Sub
            End If

            If txtTipoDocumento.Text <> "CIF" Then
                If txtApellido1.Text = "" Then
                    MsgBox("Es necesario que ponga el primer apellido", vbInformation, "Aviso")
                    txtApellido1.Select()
                    Exit Sub
                End If
                If txtTipoDocumento.Text = "NIF" AndAlso txtApellido2.Text = "" Then
                    MsgBox("Es necesario que ponga el segundo apellido", vbInformation, "Aviso")
                    txtApellido2.Select()
                    Exit Sub
                End If

                If (txtTipoDocumento.Text = "NIF" Or txtTipoDocumento.Text = "NIE") AndAlso txtSoporteDocumento.Text = "" Then
                    MsgBox("Es necesario que ponga el soporte del documento", vbInformation, "Aviso")
                    txtSoporteDocumento.Select()
                    Exit Sub
                End If


                If txtFechaNacimiento.Text = "" Then
                    MsgBox("Es necesario que ponga la fecha de nacimiento", vbInformation, "Aviso")
                    txtFechaNacimiento.Select()
                    Exit Sub
                End If

                If txtDireccion.Text = "" Then
                    MsgBox("Es neceario que ponga la dirección", vbInformation, "Aviso")
                    txtDireccion.Select()
                    Exit Sub
                End If
                If txtMunicipio.Text = "" Then
                    MsgBox("Es necesario que ponga el municipio", vbInformation, "Aviso")
                    txtMunicipio.Select()
                    Exit Sub
                End If
                If txtPais.Text = "" Then
                    MsgBox("Es necesario que ponga el pais", vbInformation, "Aviso")
                    txtPais.Select()
                    Exit Sub
                End If
                If txtPais.Text = "ESPAÑA" Then

                    If txtCp.Text = "" Then
                        MsgBox("Es necesario que ponga el codigo postal", vbInformation, "Aviso")
                        txtCp.Select()
                        Exit Sub
                    End If
                    If txtCodMunicipio.Text = "" Then
                        MsgBox("Es necesario que ponga el codigo de municipio", vbInformation, "Aviso")
                        txtCodMunicipio.Select()
                        Exit Sub
                    End If
                    If txtMunicipio.Text = "" Then
                        MsgBox("Es necesario que ponga la poblacion", vbInformation, "Aviso")
                        txtMunicipio.Select()
                        Exit Sub
                    End If
                End If
            End If
        End If

        Dim dirreccion, numero, escalera, piso, puerta, codpostal, poblacion, nProvincia, nPais, tranuiptopolaciones, fax, telefono, telefono2, representante, cif, email, matricula, bastidor, concepto, referencia, finvigencia, iva As String

        Dim nombrecomercial As String
        Dim recargo, tipoDocumento As String

        Dim agruparPartidas As Integer = 0

        If rbAgruparAlbaranes.Checked = True Then
            agruparPartidas = 0
        End If

        If rbAgruparProductos.Checked = True Then
            agruparPartidas = 1
        End If



        Dim fechaExpedicioncif As String = "NULL"
        If txtFechaExpedicion.Text <> "" Then
            fechaExpedicioncif = "'" & formatoFechaDb(CDate(txtFechaExpedicion.Text)) & "'"
        End If
        Dim fechaNacimiento As String = "NULL"
        If txtFechaNacimiento.Text <> "" Then
            fechaNacimiento = "'" & formatoFechaDb(CDate(txtFechaNacimiento.Text)) & "'"
        End If


        Dim ntarifa = 0
        If txtTarifa.Text <> "" Then
            ntarifa = CInt(txtTarifa.Text.ToString.Replace("Tarifa ", "").Trim)
        End If


        Dim idcomercial = 0

        If lbIdComercial.Text <> "" Then
            idcomercial = CInt(lbIdComercial.Text)
        End If

        If lbid.Text = "" Then

            ''insertamos
            execSql("INSERT INTO ing_clientes (nombrecomercial, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, codigoMunicipio, poblacion, Provincia, Pais, tipodocumento, cif, soporteDocumento,  sexo, expedicioncif, fechanacimiento, telefono, telefono2, fax, email, codigoGestor, nombreGestor, codigoTramitadora, nombreTramitadora, codigoContable, nombreContable, nombreAdministrador, telefonoAdministrador, emailAdministrador,  recargo, igic, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, ruta, agruparpartidas, facturaEmail, tarifa, idComercial, sincronizado)VALUES ('" & txtNombreComercial.Text.Trim() & "', '" & txtNombre.Text.Trim() & "', '" & txtApellido1.Text.Trim() & "',  '" & txtApellido2.Text.Trim() & "', '" & txtVia.Text & "', '" & txtDireccion.Text & "', '" & txtNumero.Text & "', '" & txtEsc.Text & "', '" & txtPiso.Text & "', '" & txtPuerta.Text & "', '" & txtCp.Text & "', '" & txtCodMunicipio.Text & "', '" & txtMunicipio.Text & "', '" & txtProvincia.Text & "', '" & txtPais.Text & "', '" & txtTipoDocumento.Text & "', '" & txtCif.Text & "', '" & txtSoporteDocumento.Text & "', '" & txtSexo.Text & "', " & fechaExpedicioncif & ", " & fechaNacimiento & ", '" & txtTelefono.Text & "', '" & txtTelefono2.Text & "', '" & txtFax.Text & "','" & txtEmail.Text & "', '" & txtCodigoGestor.Text & "', '" & txtNombreGestor.Text & "', '" & txtCodigoTramitadora.Text & "', '" & txtNombreTramitadora.Text & "', '" & txtCodigoContable.Text & "', '" & txtNombreContable.Text & "', '" & txtNombreAdministrador.Text & "', '" & txtTelefonoAdministrador.Text & "', '" & txtEmailAdministrador.Text & "', " & chRecargo.Checked & ", " & chIgic.Checked & ", '" & txtFormaPago.Text & "','" & txtPlazos.Value & "', '" & txtPlazo1.Text & "', '" & txtPlazo2.Text & "', '" & txtPlazo3.Text & "', '" & txtPlazo4.Text & "', '" & txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text & "', " & chImprIbam.Checked & ", '" & txtRuta.Text & "', " & agruparPartidas & ", " & chFacturaEmail.Checked & ", " & ntarifa & ", " & idcomercial & ",  '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)


            lbid.Text = consultar("SELECT Max(ing_clientes.id) AS MaxDeid FROM ing_clientes", bdEmpresaServer).Rows(0).Item("MaxDeid")

            For i As Integer = 0 To lvReparto.Items.Count - 1

                nombrecomercial = lvReparto.Items(i).SubItems(1).Text
                dirreccion = lvReparto.Items(i).SubItems(3).Text
                numero = lvReparto.Items(i).SubItems(4).Text
                escalera = lvReparto.Items(i).SubItems(5).Text
                piso = lvReparto.Items(i).SubItems(6).Text
                puerta = lvReparto.Items(i).SubItems(7).Text
                codpostal = lvReparto.Items(i).SubItems(8).Text
                poblacion = lvReparto.Items(i).SubItems(9).Text
                nProvincia = lvReparto.Items(i).SubItems(10).Text
                nPais = lvReparto.Items(i).SubItems(11).Text
                tranuiptopolaciones = lvReparto.Items(i).SubItems(12).Text
                fax = lvReparto.Items(i).SubItems(13).Text
                telefono = lvReparto.Items(i).SubItems(14).Text
                telefono2 = lvReparto.Items(i).SubItems(15).Text
                email = lvReparto.Items(i).SubItems(16).Text

                execSql("INSERT INTO ing_clientes_locales (idcliente, nombrecomercial, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, telefono, telefono2, fax, email) VALUES (" & lbid.Text & ", '" + nombrecomercial + "', '" & dirreccion & "', '" & numero & "', '" & escalera & "', '" & piso & "','" & puerta & "', '" & codpostal & "', '" & poblacion & "', '" & nProvincia & "', '" & nPais & "','" & tranuiptopolaciones & "', '" & fax & "', '" & telefono & "', '" & telefono2 & "', '" & email & "')", bdEmpresaServer)
            Next



            For i As Integer = 0 To lvRepresentantes.Items.Count - 1

                representante = lvRepresentantes.Items(i).SubItems(1).Text
                cif = lvRepresentantes.Items(i).SubItems(2).Text
                tipoDocumento = lvRepresentantes.Items(i).SubItems(3).Text
                dirreccion = lvRepresentantes.Items(i).SubItems(4).Text
                numero = lvRepresentantes.Items(i).SubItems(5).Text
                escalera = lvRepresentantes.Items(i).SubItems(6).Text
                piso = lvRepresentantes.Items(i).SubItems(7).Text
                puerta = lvRepresentantes.Items(i).SubItems(8).Text
                codpostal = lvRepresentantes.Items(i).SubItems(9).Text
                poblacion = lvRepresentantes.Items(i).SubItems(10).Text
                nProvincia = lvRepresentantes.Items(i).SubItems(11).Text
                nPais = lvRepresentantes.Items(i).SubItems(12).Text
                tranuiptopolaciones = lvRepresentantes.Items(i).SubItems(13).Text
                telefono = lvRepresentantes.Items(i).SubItems(14).Text
                telefono2 = lvRepresentantes.Items(i).SubItems(15).Text
                email = lvRepresentantes.Items(i).SubItems(16).Text

                execSql("INSERT INTO ing_clientes_representante (idcliente, cif, nombre, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, provincia, pais, telefono, telefono2, fax, email) VALUES (" + lbid.Text + ",  '" + cif + "', '" + representante + "', '" + tipoDocumento + "', '" & dirreccion & "', '" & numero & "', '" & escalera & "', '" & piso & "', '" & puerta & "', '" & codpostal & "', '" & poblacion & "', '" & nProvincia & "', '" & nPais & "', '" & tranuiptopolaciones & "', '" & telefono & "', '" & telefono2 & "', '" & email & "') ", bdEmpresaServer)


            Next

        Else
            If lbid.Text = 1 Then
                MsgBox("No se puede editar este cliente", vbInformation, "Aviso")
                Exit Sub
            End If


            ' Actualizamos el Cliente
            execSql("UPDATE ing_clientes SET nombrecomercial='" & txtNombreComercial.Text.Trim() & "', nombre='" & txtNombre.Text.Trim() & "', apellido1='" & txtApellido1.Text.Trim() & "', apellido2='" & txtApellido2.Text.Trim() & "', via='" & txtVia.Text & "', direccion='" & txtDireccion.Text & "', numero='" & txtNumero.Text & "', escalera='" & txtEsc.Text & "', piso='" & txtPiso.Text & "', puerta='" & txtPuerta.Text & "', codigopostal='" & txtCp.Text & "', codigoMunicipio='" & txtCodMunicipio.Text & "', poblacion='" & txtMunicipio.Text & "', provincia= '" & txtProvincia.Text & "', pais='" & txtPais.Text & "', tipodocumento='" & txtTipoDocumento.Text & "', cif='" & txtCif.Text & "', soporteDocumento='" & txtSoporteDocumento.Text & "', sexo='" & txtSexo.Text & "', expedicioncif=" & fechaExpedicioncif & ", fechanacimiento=" & fechaNacimiento & ", telefono='" & txtTelefono.Text & "',telefono2='" & txtTelefono2.Text & "', fax='" & txtFax.Text & "',  email='" & txtEmail.Text & "',  codigoGestor='" & txtCodigoGestor.Text & "', nombreGestor='" & txtNombreGestor.Text & "', codigoTramitadora='" & txtCodigoTramitadora.Text & "', nombreTramitadora='" & txtNombreTramitadora.Text & "', codigoContable='" & txtCodigoContable.Text & "', nombreContable='" & txtNombreContable.Text & "', nombreAdministrador='" & txtNombreAdministrador.Text & "', telefonoAdministrador='" & txtTelefonoAdministrador.Text & "', emailAdministrador='" & txtEmailAdministrador.Text & "', recargo=" & chRecargo.Checked & ", igic=" & chIgic.Checked & ", formapago='" & txtFormaPago.Text & "', numpagos='" & txtPlazos.Value & "', pago1='" & txtPlazo1.Text & "', pago2='" & txtPlazo2.Text & "', pago3='" & txtPlazo3.Text & "', pago4='" & txtPlazo4.Text & "', iban='" & txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text & "', imprimircuentaempresa=" & chImprIbam.Checked & ", ruta='" & txtRuta.Text & "', agruparpartidas=" & agruparPartidas & ", facturaEmail=" & chFacturaEmail.Checked & ", tarifa=" & ntarifa & ", idComercial=" & idcomercial & ", sincronizado='" & formatoFechaHoraDb(Date.Now) & "'  WHERE id=" & lbid.Text & "", bdEmpresaServer)
            For i As Integer = 0 To lvReparto.Items.Count - 1

                nombrecomercial = lvReparto.Items(i).SubItems(1).Text
                dirreccion = lvReparto.Items(i).SubItems(3).Text
                numero = lvReparto.Items(i).SubItems(4).Text
                escalera = lvReparto.Items(i).SubItems(5).Text
                piso = lvReparto.Items(i).SubItems(6).Text
                puerta = lvReparto.Items(i).SubItems(7).Text
                codpostal = lvReparto.Items(i).SubItems(8).Text
                poblacion = lvReparto.Items(i).SubItems(9).Text
                nProvincia = lvReparto.Items(i).SubItems(10).Text
                nPais = lvReparto.Items(i).SubItems(11).Text
                tranuiptopolaciones = lvReparto.Items(i).SubItems(12).Text
                fax = lvReparto.Items(i).SubItems(13).Text
                telefono = lvReparto.Items(i).SubItems(14).Text
                telefono2 = lvReparto.Items(i).SubItems(15).Text
                email = lvReparto.Items(i).SubItems(16).Text

                If lvReparto.Items(i).SubItems(0).Text = "" And lvReparto.Items(i).SubItems(1).Text <> "" Then
                    execSql("INSERT INTO ing_clientes_locales (idcliente, nombrecomercial, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, telefono, telefono2, fax, email) VALUES (" & lbid.Text & ", '" + nombrecomercial + "', '" & dirreccion & "', '" & numero & "', '" & escalera & "', '" & piso & "','" & puerta & "', '" & codpostal & "', '" & poblacion & "', '" & nProvincia & "', '" & nPais & "','" & tranuiptopolaciones & "', '" & fax & "', '" & telefono & "', '" & telefono2 & "', '" & email & "')", bdEmpresaServer)
                End If

                If lvReparto.Items(i).SubItems(0).Text <> "" Then
                    If lvReparto.Items(i).SubItems(1).Text <> "" Then
                        execSql("UPDATE ing_clientes_locales SET nombrecomercial='" & nombrecomercial & "',  via='" & dirreccion & "', direccion='" & numero & "', numero='" & escalera & "', escalera='" & piso & "', piso='" & puerta & "', puerta= '" & codpostal & "', codigopostal='" & poblacion & "', poblacion='" & nProvincia & "', Provincia ='" & nPais & "', Pais='" & tranuiptopolaciones & "', telefono= '" & fax & "', telefono2= '" & telefono & "', fax= '" & telefono2 & "', email='" & email & "' WHERE  id=" & lvReparto.Items(i).SubItems(0).Text & "", bdEmpresaServer)

                    Else
                        execSql("UPDATE ing_clientes_locales SET papelera=true WHERE  id=" & lvReparto.Items(i).SubItems(0).Text & "", bdEmpresaServer)
                    End If
                End If


            Next


            For i As Integer = 0 To lvRepresentantes.Items.Count - 1

                representante = lvRepresentantes.Items(i).SubItems(1).Text
                cif = lvRepresentantes.Items(i).SubItems(2).Text
                tipoDocumento = lvRepresentantes.Items(i).SubItems(3).Text
                dirreccion = lvRepresentantes.Items(i).SubItems(4).Text
                numero = lvRepresentantes.Items(i).SubItems(5).Text
                escalera = lvRepresentantes.Items(i).SubItems(6).Text
                piso = lvRepresentantes.Items(i).SubItems(7).Text
                puerta = lvRepresentantes.Items(i).SubItems(8).Text
                codpostal = lvRepresentantes.Items(i).SubItems(9).Text
                poblacion = lvRepresentantes.Items(i).SubItems(10).Text
                nProvincia = lvRepresentantes.Items(i).SubItems(11).Text
                nPais = lvRepresentantes.Items(i).SubItems(12).Text
                tranuiptopolaciones = lvRepresentantes.Items(i).SubItems(13).Text
                telefono = lvRepresentantes.Items(i).SubItems(14).Text
                telefono2 = lvRepresentantes.Items(i).SubItems(15).Text
                email = lvRepresentantes.Items(i).SubItems(16).Text

                If lvRepresentantes.Items(i).SubItems(0).Text = "" And lvRepresentantes.Items(i).SubItems(1).Text <> "" Then
                    execSql("INSERT INTO ing_clientes_representante (idcliente, cif, nombre, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, telefono, telefono2, fax, email) VALUES (" & lbid.Text & ", '" & cif & "', '" & representante & "', '" & tipoDocumento & "', '" & dirreccion & "', '" & numero & "', '" & escalera & "','" & piso & "', '" & puerta & "', '" & codpostal & "', '" & poblacion & "', '" & nProvincia & "','" & nPais & "', '" & tranuiptopolaciones & "', '" & telefono & "', '" & telefono2 & "', '" & email & "')", bdEmpresaServer)
                End If
                If lvRepresentantes.Items(i).SubItems(0).Text <> "" Then
                    If lvRepresentantes.Items(i).SubItems(1).Text <> "" Then
                        execSql("UPDATE ing_clientes_representante SET cif='" & cif & "', nombre='" & representante & "',  via='" & tipoDocumento & "', direccion='" & dirreccion & "', numero='" & numero & "', escalera='" & escalera & "', piso='" & piso & "', puerta= '" & puerta & "', codigopostal='" & codpostal & "', poblacion='" & poblacion & "', Provincia ='" & nProvincia & "', Pais='" & nPais & "', telefono= '" & tranuiptopolaciones & "', telefono2= '" & telefono & "', fax= '" & telefono2 & "', email='" & email & "' WHERE  id=" & lvRepresentantes.Items(i).SubItems(0).Text & "", bdEmpresaServer)

                    Else
                        execSql("DELETE FROM ing_clientes_representante WHERE  id=" & lvRepresentantes.Items(i).SubItems(0).Text & "", bdEmpresaServer)
                    End If
                End If


            Next


        End If


        Dim idcliente As Integer = lbid.Text
        For i As Integer = 0 To lvVehiculos.Items.Count - 1
            'elejimos el codigo
            Dim id As Integer = lvVehiculos.Items(i).Text
            Dim marca As String = lvVehiculos.Items(i).SubItems(11).Text
            Dim modelo As String = lvVehiculos.Items(i).SubItems(12).Text
            matricula = lvVehiculos.Items(i).SubItems(1).Text
            bastidor = lvVehiculos.Items(i).SubItems(7).Text
            Dim tipo As String = lvVehiculos.Items(i).SubItems(8).Text
            Dim cilindrada As String = lvVehiculos.Items(i).SubItems(4).Text
            Dim potencia As String = lvVehiculos.Items(i).SubItems(5).Text
            Dim matriculacion = "NULL"
            If lvVehiculos.Items(i).SubItems(9).Text <> "" Then
                matriculacion = "'" & formatoFechaDb(CDate(lvVehiculos.Items(i).SubItems(9).Text)) & "'"
            End If
            Dim combustible As String = lvVehiculos.Items(i).SubItems(6).Text
            Dim Pais As String = lvVehiculos.Items(i).SubItems(10).Text
            Dim color As String = lvVehiculos.Items(i).SubItems(3).Text
            Dim kilometros As String = lvVehiculos.Items(i).SubItems(13).Text
            Dim tipoMotor As String = lvVehiculos.Items(i).SubItems(14).Text

            Dim vfecha As String = "NULL"
            If lvVehiculos.Items(i).SubItems(15).Text <> "" Then
                vfecha = "'" & formatoFechaDb(CDate(lvVehiculos.Items(i).SubItems(15).Text)) & "'"
            End If

            Dim vfechaCompra As String = "NULL"
            If lvVehiculos.Items(i).SubItems(16).Text <> "" Then
                vfechaCompra = "'" & formatoFechaDb(CDate(lvVehiculos.Items(i).SubItems(16).Text)) & "'"
            End If

            Dim fechaSuma As String = formatoFechaHoraDb(Date.Now)


            If id = 0 Then
                ' Nuevo vehiculo para este cliente
                execSql("INSERT INTO ing_clientes_vehiculos (idcliente, marca, modelo, matricula, bastidor, tipo, cilindrada, potencia, matriculacion, combustible, pais, color, kilometros, tipoMotor, fabricacion, fechaCompra, sincronizado)
VALUES (" & idcliente & ", '" & marca & "', '" & modelo & "', '" & matricula & "', '" & bastidor & "', '" & tipo & "', '" & cilindrada & "', '" & potencia & "', " & matriculacion & ", '" & combustible & "', '" & Pais & "', '" & color & "', '" & kilometros & "', '" & tipoMotor & "', " & vfecha & ", " & vfechaCompra & ", '" & fechaSuma & "')", bdEmpresaServer)


            ElseIf matricula = "" AndAlso marca = "" Then
                ' Marcar como papelera el vehiculo
                execSql("UPDATE ing_clientes_vehiculos SET papelera=1 WHERE id=" & id & "", bdEmpresaServer)
            Else
                ' Actualizar el vehiculo
                execSql("UPDATE ing_clientes_vehiculos SET marca='" & marca & "', modelo='" & modelo & "', matricula='" & matricula & "', bastidor='" & bastidor & "', tipo='" & tipo & "', cilindrada='" & cilindrada & "', potencia='" & potencia & "', matriculacion=" & matriculacion & ", combustible='" & combustible & "', Pais='" & Pais & "', color='" & color & "', kilometros='" & kilometros & "',  tipoMotor='" & tipoMotor & "',  fabricacion=" & vfecha & ", fechaCompra=" & vfechaCompra & ", sincronizado='" & fechaSuma & "'  WHERE id=" & id & "", bdEmpresaServer)
            End If


        Next


        execSql("DELETE FROM ing_clientes_cuotas WHERE  idcliente=" & lbid.Text & "", bdEmpresaServer)

        For i As Integer = 0 To lvCuotas.Items.Count - 1

            Dim cantidad1 As Decimal = Nothing
            Dim dto1 As Decimal = Nothing
            Dim precio1 As Decimal = Nothing
            Dim proximo1 As String

            referencia = lvCuotas.Items(i).SubItems(1).Text

            concepto = lvCuotas.Items(i).SubItems(2).Text
            cantidad1 = lvCuotas.Items(i).SubItems(3).Text
            precio1 = lvCuotas.Items(i).SubItems(4).Text

            If (lvCuotas.Items(i).SubItems(5).Text) <> "" Then
                dto1 = lvCuotas.Items(i).SubItems(5).Text
            End If

            iva = lvCuotas.Items(i).SubItems(9).Text
            recargo = lvCuotas.Items(i).SubItems(10).Text

            Dim idactividad As Integer = lvCuotas.Items(i).SubItems(11).Text

            Dim periodicidad1 As String = lvCuotas.Items(i).SubItems(6).Text

            proximo1 = formatoFechaDb(CDate(lvCuotas.Items(i).SubItems(7).Text))

            If (lvCuotas.Items(i).SubItems(8).Text) <> "" Then
                finvigencia = "'" & lvCuotas.Items(i).SubItems(8).Text & "'"
            Else
                finvigencia = "NULL"
            End If
            execSql("INSERT INTO ing_clientes_cuotas (idcliente, idactividad, referencia, concepto, cantidad, precio, dto, iva, retencion, periodicidad, proximo, finvigencia) VALUES (" & idcliente & ", " & idactividad & ", '" & referencia & "', '" & concepto & "', '" & formatoDecimalDb(cantidad1) & "', '" & formatoDecimalDb(precio1) & "', '" & formatoDecimalDb(dto1) & "', '" & iva & "', '" & recargo & "', '" & periodicidad1 & "', '" & proximo1 & "', " & finvigencia & ")", bdEmpresaServer)

        Next

        execSql("DELETE FROM ing_clientes_noficicaciones WHERE  idcliente=" & lbid.Text & "", bdEmpresaServer)
        For i As Integer = 0 To lvNotificaciones.Items.Count - 1
            Dim vProximo, vfinVigencia As String
            vProximo = "NULL"
            vfinVigencia = "NULL"

            Dim whatsapp, noficicadoWhatsapp, email1, noficicadoEmail As Boolean
            Dim antelacionWhatsapp, antelacionEmail As Integer
            whatsapp = False
            antelacionWhatsapp = 0
            noficicadoWhatsapp = True
            email1 = False
            antelacionEmail = 0
            noficicadoEmail = True

            Dim vconcepto As String = lvNotificaciones.Items(i).SubItems(1).Text
            Dim vrecurencia As String = lvNotificaciones.Items(i).SubItems(2).Text


            If lvNotificaciones.Items(i).SubItems(3).Text <> "" Then

                vProximo = lvNotificaciones.Items(i).SubItems(3).Text

                If lvNotificaciones.Items(i).SubItems(4).Text <> "" Then
                    vfinVigencia = "'" & formatoFechaDb(CDate(lvNotificaciones.Items(i).SubItems(4).Text)) & "'"
                End If

                'whatsap  anticipación unicaVez
                If (lvNotificaciones.Items(i).SubItems(5).Text) = "x" Then
                    whatsapp = True
                    antelacionWhatsapp = CInt(lvNotificaciones.Items(i).SubItems(6).Text)
                    noficicadoWhatsapp = False

                End If

                If (lvNotificaciones.Items(i).SubItems(7).Text) = "x" Then
                    email1 = True
                    antelacionEmail = CInt(lvNotificaciones.Items(i).SubItems(8).Text)
                    noficicadoEmail = False

                End If


                vProximo = "'" & formatoFechaDb(CDate(vProximo)) & "'"


            End If


            execSql("INSERT INTO ing_clientes_noficicaciones (idcliente, concepto, recurencia, proximo, finvigencia, whatsapp, antelacionWhatsapp, noficicadoWhatsapp, email, antelacionEmail, noficicadoEmail) VALUES (" & idcliente & ", '" & vconcepto & "', '" & vrecurencia & "', " & vProximo & ", " & vfinVigencia & ", " & whatsapp & ", " & antelacionWhatsapp & ", " & noficicadoWhatsapp & ", " & email1 & ", " & antelacionEmail & ", " & noficicadoEmail & ")", bdEmpresaServer)

        Next

        guardarDatos(txtNombre.Text, txtApellido1.Text, txtApellido2.Text, txtVia.Text, txtDireccion.Text, txtNumero.Text, txtEsc.Text, txtPiso.Text, txtPuerta.Text, txtCp.Text, txtMunicipio.Text, txtProvincia.Text, txtPais.Text, txtCif.Text, "", txtTelefono.Text, txtTelefono2.Text, txtFax.Text, txtEmail.Text)

        If guardarCodigoPostal = True Then
            modEjecuciones.guardarCodigoPostal(txtCp.Text.Trim(), txtCodMunicipio.Text, txtMunicipio.Text.Trim(), txtProvincia.Text.Trim())
        End If

        Me.Dispose()
    End Sub

End Class
