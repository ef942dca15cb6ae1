' Saves the client being edited on this form. It first checks the required fields, showing a
' message and returning before anything is written. It then inserts or updates the main
' `ing_clientes` row, choosing by whether `lbid` is empty, and syncs the delivery-address and
' representative lists against their tables. Vehicles, fees and notifications are saved next, all
' keyed by the id left in `lbid`. Last, it passes the contact data to `guardarDatos`, may store
' the postcode, and disposes the form. Because `lbid` is filled right after the insert, every
' later step, and any later save, works on the same record.
Partial Public Class frmEditarCliente
    Inherits Form

    Sub gravarCliente()


        ' Each check stops at the first empty field, focuses that box and exits, so nothing
        ' reaches the database until all checks pass. The checks run in the order the user sees in
        ' the messages.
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
        ' Direct-debit payment needs all six IBAN boxes filled. Those six boxes are joined in
        ' order into a single `iban` value when saving, so one empty part would store a short
        ' account number.
        If txtFormaPago.Text = "DOMICILIACION" AndAlso (txtCcc1.Text = "" Or txtCcc2.Text = "" Or txtCcc3.Text = "" Or txtCcc4.Text = "" Or txtCcc5.Text = "" Or txtCcc6.Text = "") Then
            MsgBox("Es necesario que ponga el Iban correctamente cuado la forma de pago es DOMICILIACION", vbInformation, "Aviso")

            Exit Sub
        End If

        ' The stricter guest checks apply only when the form was opened with `lbDestino` set to
        ' this exact text. Otherwise only the commercial name, CIF, name and IBAN rules apply.
        If lbDestino.Text = "editarreservahuesped" Then
            If txtTipoDocumento.Text = "" Then
                MsgBox("Es necesario que ponga el tipo de documento", vbInformation, "Aviso")
                txtTipoDocumento.Select()
                Exit Sub
            End If

            ' A `CIF` document skips every personal and address check below. `NIF` also needs a
            ' second surname, and both `NIF` and `NIE` need the document support number; any other
            ' type only needs the first surname, birth date and address.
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
                ' Postcode and municipality code are required only when the country is written
                ' exactly as `ESPAÑA`. A different spelling or case skips them.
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

        ' Starts at 0, which is also the value for grouping by delivery notes. Checking the
        ' products option gives 1. If neither radio button is checked, the value stays 0.
        Dim agruparPartidas As Integer = 0

        If rbAgruparAlbaranes.Checked = True Then
            agruparPartidas = 0
        End If

        If rbAgruparProductos.Checked = True Then
            agruparPartidas = 1
        End If



        ' Optional dates are built as SQL fragments: the unquoted word `NULL` when the box is
        ' empty, or the formatted date wrapped in single quotes. They are placed straight into the
        ' statement text. `CDate` raises an exception if the text is not a date.
        Dim fechaExpedicioncif As String = "NULL"
        If txtFechaExpedicion.Text <> "" Then
            fechaExpedicioncif = "'" & formatoFechaDb(CDate(txtFechaExpedicion.Text)) & "'"
        End If
        Dim fechaNacimiento As String = "NULL"
        If txtFechaNacimiento.Text <> "" Then
            fechaNacimiento = "'" & formatoFechaDb(CDate(txtFechaNacimiento.Text)) & "'"
        End If


        ' The tariff box holds text such as `Tarifa 3`. Removing the prefix and trimming leaves
        ' `3`, stored as 3. An empty box stores 0.
        Dim ntarifa = 0
        If txtTarifa.Text <> "" Then
            ntarifa = CInt(txtTarifa.Text.ToString.Replace("Tarifa ", "").Trim)
        End If


        ' An empty sales-rep label stores 0 in `idComercial`.
        Dim idcomercial = 0

        If lbIdComercial.Text <> "" Then
            idcomercial = CInt(lbIdComercial.Text)
        End If

        ' An empty `lbid` means a new client. The INSERT and `SELECT LAST_INSERT_ID()` run in one
        ' call, and the new id read from the `MaxDeid` column is written back to `lbid`. The child
        ' inserts below, and the vehicle, fee and notification steps after the branch, all use
        ' that id. The Boolean checkboxes are joined in as the text `True` or `False`, and
        ' `sincronizado` is stamped with the current time.
        If lbid.Text = "" Then

            ''insertamos
            lbid.Text = consultar("INSERT INTO ing_clientes (nombrecomercial, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, codigoMunicipio, poblacion, Provincia, Pais, tipodocumento, cif, soporteDocumento,  sexo, expedicioncif, fechanacimiento, telefono, telefono2, fax, email, codigoGestor, nombreGestor, codigoTramitadora, nombreTramitadora, codigoContable, nombreContable, nombreAdministrador, telefonoAdministrador, emailAdministrador,  recargo, igic, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, ruta, agruparpartidas, facturaEmail, tarifa, idComercial, sincronizado)VALUES (@p0, @p1, @p2,  @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, " & fechaExpedicioncif & ", " & fechaNacimiento & ", @p19, @p20, @p21,@p22, @p23, @p24, @p25, @p26, @p27, @p28, @p29, @p30, @p31, " & chRecargo.Checked & ", " & chIgic.Checked & ", @p32,'" & txtPlazos.Value & "', @p33, @p34, @p35, @p36, @p37, " & chImprIbam.Checked & ", @p38, " & agruparPartidas & ", " & chFacturaEmail.Checked & ", " & ntarifa & ", " & idcomercial & ",  '" & formatoFechaHoraDb(Date.Now) & "'); SELECT LAST_INSERT_ID() AS MaxDeid", bdEmpresaServer, txtNombreComercial.Text.Trim(), txtNombre.Text.Trim(), txtApellido1.Text.Trim(), txtApellido2.Text.Trim(), txtVia.Text, txtDireccion.Text, txtNumero.Text, txtEsc.Text, txtPiso.Text, txtPuerta.Text, txtCp.Text, txtCodMunicipio.Text, txtMunicipio.Text, txtProvincia.Text, txtPais.Text, txtTipoDocumento.Text, txtCif.Text, txtSoporteDocumento.Text, txtSexo.Text, txtTelefono.Text, txtTelefono2.Text, txtFax.Text, txtEmail.Text, txtCodigoGestor.Text, txtNombreGestor.Text, txtCodigoTramitadora.Text, txtNombreTramitadora.Text, txtCodigoContable.Text, txtNombreContable.Text, txtNombreAdministrador.Text, txtTelefonoAdministrador.Text, txtEmailAdministrador.Text, txtFormaPago.Text, txtPlazo1.Text, txtPlazo2.Text, txtPlazo3.Text, txtPlazo4.Text, txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text, txtRuta.Text).Rows(0).Item("MaxDeid")

            ' For a new client, every row in the delivery-address list is inserted, including rows
            ' with an empty name, because no row can have a database id yet. Sub-item 2 is never
            ' read.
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

                execSql("INSERT INTO ing_clientes_locales (idcliente, nombrecomercial, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, telefono, telefono2, fax, email) VALUES (" & lbid.Text & ", @p0, @p1, @p2, @p3, @p4,@p5, @p6, @p7, @p8, @p9,@p10, @p11, @p12, @p13, @p14)", bdEmpresaServer, nombrecomercial, dirreccion, numero, escalera, piso, puerta, codpostal, poblacion, nProvincia, nPais, tranuiptopolaciones, fax, telefono, telefono2, email)
            Next



            ' Every row in the representatives list is inserted under the new client id. The local
            ' variables are shared with the loop above and are overwritten for each row.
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

                execSql("INSERT INTO ing_clientes_representante (idcliente, cif, nombre, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, provincia, pais, telefono, telefono2, fax, email) VALUES (" + lbid.Text + ",  @p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15) ", bdEmpresaServer, cif, representante, tipoDocumento, dirreccion, numero, escalera, piso, puerta, codpostal, poblacion, nProvincia, nPais, tranuiptopolaciones, telefono, telefono2, email)


            Next

        Else
            ' The record with id 1 is protected. The method returns here before any update, so its
            ' vehicles, fees and notifications are not saved either, and the form stays open.
            If lbid.Text = 1 Then
                MsgBox("No se puede editar este cliente", vbInformation, "Aviso")
                Exit Sub
            End If


            ' Actualizamos el Cliente
            execSql("UPDATE ing_clientes SET nombrecomercial=@p0, nombre=@p1, apellido1=@p2, apellido2=@p3, via=@p4, direccion=@p5, numero=@p6, escalera=@p7, piso=@p8, puerta=@p9, codigopostal=@p10, codigoMunicipio=@p11, poblacion=@p12, provincia= @p13, pais=@p14, tipodocumento=@p15, cif=@p16, soporteDocumento=@p17, sexo=@p18, expedicioncif=" & fechaExpedicioncif & ", fechanacimiento=" & fechaNacimiento & ", telefono=@p19,telefono2=@p20, fax=@p21,  email=@p22,  codigoGestor=@p23, nombreGestor=@p24, codigoTramitadora=@p25, nombreTramitadora=@p26, codigoContable=@p27, nombreContable=@p28, nombreAdministrador=@p29, telefonoAdministrador=@p30, emailAdministrador=@p31, recargo=" & chRecargo.Checked & ", igic=" & chIgic.Checked & ", formapago=@p32, numpagos='" & txtPlazos.Value & "', pago1=@p33, pago2=@p34, pago3=@p35, pago4=@p36, iban=@p37, imprimircuentaempresa=" & chImprIbam.Checked & ", ruta=@p38, agruparpartidas=" & agruparPartidas & ", facturaEmail=" & chFacturaEmail.Checked & ", tarifa=" & ntarifa & ", idComercial=" & idcomercial & ", sincronizado='" & formatoFechaHoraDb(Date.Now) & "'  WHERE id=" & lbid.Text & "", bdEmpresaServer, txtNombreComercial.Text.Trim(), txtNombre.Text.Trim(), txtApellido1.Text.Trim(), txtApellido2.Text.Trim(), txtVia.Text, txtDireccion.Text, txtNumero.Text, txtEsc.Text, txtPiso.Text, txtPuerta.Text, txtCp.Text, txtCodMunicipio.Text, txtMunicipio.Text, txtProvincia.Text, txtPais.Text, txtTipoDocumento.Text, txtCif.Text, txtSoporteDocumento.Text, txtSexo.Text, txtTelefono.Text, txtTelefono2.Text, txtFax.Text, txtEmail.Text, txtCodigoGestor.Text, txtNombreGestor.Text, txtCodigoTramitadora.Text, txtNombreTramitadora.Text, txtCodigoContable.Text, txtNombreContable.Text, txtNombreAdministrador.Text, txtTelefonoAdministrador.Text, txtEmailAdministrador.Text, txtFormaPago.Text, txtPlazo1.Text, txtPlazo2.Text, txtPlazo3.Text, txtPlazo4.Text, txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text, txtRuta.Text)
            ' In edit mode, sub-item 0 holds the row's database id, or empty for a row added in
            ' the form. Sub-item 1, the name, decides what happens to the row.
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

                ' A new row (no id) is inserted only if it has a name. A new row with no name is
                ' skipped.
                If lvReparto.Items(i).SubItems(0).Text = "" And lvReparto.Items(i).SubItems(1).Text <> "" Then
                    execSql("INSERT INTO ing_clientes_locales (idcliente, nombrecomercial, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, telefono, telefono2, fax, email) VALUES (" & lbid.Text & ", @p0, @p1, @p2, @p3, @p4,@p5, @p6, @p7, @p8, @p9,@p10, @p11, @p12, @p13, @p14)", bdEmpresaServer, nombrecomercial, dirreccion, numero, escalera, piso, puerta, codpostal, poblacion, nProvincia, nPais, tranuiptopolaciones, fax, telefono, telefono2, email)
                End If

                ' An existing row with a name is updated in place. An existing row whose name was
                ' cleared is flagged with `papelera=true` and stays in the table.
                If lvReparto.Items(i).SubItems(0).Text <> "" Then
                    If lvReparto.Items(i).SubItems(1).Text <> "" Then
                        execSql("UPDATE ing_clientes_locales SET nombrecomercial=@p0,  via=@p1, direccion=@p2, numero=@p3, escalera=@p4, piso=@p5, puerta= @p6, codigopostal=@p7, poblacion=@p8, Provincia =@p9, Pais=@p10, telefono= @p11, telefono2= @p12, fax= @p13, email=@p14 WHERE  id=" & lvReparto.Items(i).SubItems(0).Text & "", bdEmpresaServer, nombrecomercial, dirreccion, numero, escalera, piso, puerta, codpostal, poblacion, nProvincia, nPais, tranuiptopolaciones, fax, telefono, telefono2, email)

                    Else
                        execSql("UPDATE ing_clientes_locales SET papelera=true WHERE  id=" & lvReparto.Items(i).SubItems(0).Text & "", bdEmpresaServer)
                    End If
                End If


            Next


            ' Representatives follow the same id and name rules as delivery addresses, except that
            ' an existing row with a cleared name is deleted.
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
                    execSql("INSERT INTO ing_clientes_representante (idcliente, cif, nombre, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, telefono, telefono2, fax, email) VALUES (" & lbid.Text & ", @p0, @p1, @p2, @p3, @p4, @p5,@p6, @p7, @p8, @p9, @p10,@p11, @p12, @p13, @p14, @p15)", bdEmpresaServer, cif, representante, tipoDocumento, dirreccion, numero, escalera, piso, puerta, codpostal, poblacion, nProvincia, nPais, tranuiptopolaciones, telefono, telefono2, email)
                End If
                If lvRepresentantes.Items(i).SubItems(0).Text <> "" Then
                    If lvRepresentantes.Items(i).SubItems(1).Text <> "" Then
                        execSql("UPDATE ing_clientes_representante SET cif=@p0, nombre=@p1,  via=@p2, direccion=@p3, numero=@p4, escalera=@p5, piso=@p6, puerta= @p7, codigopostal=@p8, poblacion=@p9, Provincia =@p10, Pais=@p11, telefono= @p12, telefono2= @p13, fax= @p14, email=@p15 WHERE  id=" & lvRepresentantes.Items(i).SubItems(0).Text & "", bdEmpresaServer, cif, representante, tipoDocumento, dirreccion, numero, escalera, piso, puerta, codpostal, poblacion, nProvincia, nPais, tranuiptopolaciones, telefono, telefono2, email)

                    Else
                        ' Unlike delivery addresses, which are only flagged, a cleared
                        ' representative row is removed permanently.
                        execSql("DELETE FROM ing_clientes_representante WHERE  id=" & lvRepresentantes.Items(i).SubItems(0).Text & "", bdEmpresaServer)
                    End If
                End If


            Next


        End If


        ' By now `lbid` holds either the id just inserted or the id of the client being edited. It
        ' is implicitly converted to Integer for the vehicle, fee and notification inserts.
        Dim idcliente As Integer = lbid.Text
        ' The item text of each vehicle row is its database id, with 0 for a vehicle added in the
        ' form. This text must be numeric, or the implicit Integer conversion raises an exception.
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
            ' The registration, manufacture and purchase dates use the same `NULL` or quoted-date
            ' fragments as the client dates. They come from sub-items 9, 15 and 16.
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


            ' Id 0 inserts a new vehicle. An existing vehicle with both plate and make blank is
            ' flagged `papelera=1`. Any other existing vehicle is fully updated. Every insert and
            ' update stamps `sincronizado` with the same time, taken once per row.
            If id = 0 Then
                ' Nuevo vehiculo para este cliente
                execSql("INSERT INTO ing_clientes_vehiculos (idcliente, marca, modelo, matricula, bastidor, tipo, cilindrada, potencia, matriculacion, combustible, pais, color, kilometros, tipoMotor, fabricacion, fechaCompra, sincronizado)
VALUES (" & idcliente & ", @p0, @p1, @p2, @p3, @p4, @p5, @p6, " & matriculacion & ", @p7, @p8, @p9, @p10, @p11, " & vfecha & ", " & vfechaCompra & ", '" & fechaSuma & "')", bdEmpresaServer, marca, modelo, matricula, bastidor, tipo, cilindrada, potencia, combustible, Pais, color, kilometros, tipoMotor)


            ElseIf matricula = "" AndAlso marca = "" Then
                ' Marcar como papelera el vehiculo
                execSql("UPDATE ing_clientes_vehiculos SET papelera=1 WHERE id=" & id & "", bdEmpresaServer)
            Else
                ' Actualizar el vehiculo
                execSql("UPDATE ing_clientes_vehiculos SET marca=@p0, modelo=@p1, matricula=@p2, bastidor=@p3, tipo=@p4, cilindrada=@p5, potencia=@p6, matriculacion=" & matriculacion & ", combustible=@p7, Pais=@p8, color=@p9, kilometros=@p10,  tipoMotor=@p11,  fabricacion=" & vfecha & ", fechaCompra=" & vfechaCompra & ", sincronizado='" & fechaSuma & "'  WHERE id=" & id & "", bdEmpresaServer, marca, modelo, matricula, bastidor, tipo, cilindrada, potencia, combustible, Pais, color, kilometros, tipoMotor)
            End If


        Next


        ' Fees are not matched row by row. All of the client's fees are deleted and the list is
        ' inserted again, so the table ends up matching the list exactly, including removed rows.
        execSql("DELETE FROM ing_clientes_cuotas WHERE  idcliente=" & lbid.Text & "", bdEmpresaServer)

        For i As Integer = 0 To lvCuotas.Items.Count - 1

            ' `Nothing` gives a Decimal 0, so an empty discount column saves as 0. Quantity,
            ' price, activity id and next date have no such guard, and a non-numeric value raises
            ' an exception.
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

            ' When an end date exists, its raw text is bound through `@p5`, which is the sixth
            ' trailing argument. When there is none, the literal `NULL` is used, and that extra
            ' argument is passed but never referenced.
            If (lvCuotas.Items(i).SubItems(8).Text) <> "" Then
                finvigencia = "@p5"
            Else
                finvigencia = "NULL"
            End If
            execSql("INSERT INTO ing_clientes_cuotas (idcliente, idactividad, referencia, concepto, cantidad, precio, dto, iva, retencion, periodicidad, proximo, finvigencia) VALUES (" & idcliente & ", " & idactividad & ", @p0, @p1, '" & formatoDecimalDb(cantidad1) & "', '" & formatoDecimalDb(precio1) & "', '" & formatoDecimalDb(dto1) & "', @p2, @p3, @p4, '" & proximo1 & "', " & finvigencia & ")", bdEmpresaServer, referencia, concepto, iva, recargo, periodicidad1, lvCuotas.Items(i).SubItems(8).Text)

        Next

        ' Notifications are also fully rewritten: delete all of the client's rows, then insert one
        ' row per list row.
        execSql("DELETE FROM ing_clientes_noficicaciones WHERE  idcliente=" & lbid.Text & "", bdEmpresaServer)
        For i As Integer = 0 To lvNotificaciones.Items.Count - 1
            Dim vProximo, vfinVigencia As String
            vProximo = "NULL"
            vfinVigencia = "NULL"

            Dim whatsapp, noficicadoWhatsapp, email1, noficicadoEmail As Boolean
            Dim antelacionWhatsapp, antelacionEmail As Integer
            ' The defaults mean the channel is off with 0 days' notice, and the notified flag is
            ' True so nothing is pending. A row with an empty next date keeps these defaults, with
            ' both dates NULL.
            whatsapp = False
            antelacionWhatsapp = 0
            noficicadoWhatsapp = True
            email1 = False
            antelacionEmail = 0
            noficicadoEmail = True

            Dim vconcepto As String = lvNotificaciones.Items(i).SubItems(1).Text
            Dim vrecurencia As String = lvNotificaciones.Items(i).SubItems(2).Text


            ' All channel settings are read only when a next date is present. The end date in
            ' sub-item 4 is optional.
            If lvNotificaciones.Items(i).SubItems(3).Text <> "" Then

                vProximo = lvNotificaciones.Items(i).SubItems(3).Text

                If lvNotificaciones.Items(i).SubItems(4).Text <> "" Then
                    vfinVigencia = "'" & formatoFechaDb(CDate(lvNotificaciones.Items(i).SubItems(4).Text)) & "'"
                End If

                'whatsap  anticipación unicaVez
                If (lvNotificaciones.Items(i).SubItems(5).Text) = "x" Then
                    ' An `x` in sub-item 5 turns WhatsApp on, takes its lead time in days from
                    ' sub-item 6, and marks it not yet notified. Sub-item 6 must then hold a whole
                    ' number, or `CInt` raises an exception.
                    whatsapp = True
                    antelacionWhatsapp = CInt(lvNotificaciones.Items(i).SubItems(6).Text)
                    noficicadoWhatsapp = False

                End If

                ' Email uses the same rule with sub-items 7 and 8.
                If (lvNotificaciones.Items(i).SubItems(7).Text) = "x" Then
                    email1 = True
                    antelacionEmail = CInt(lvNotificaciones.Items(i).SubItems(8).Text)
                    noficicadoEmail = False

                End If


                ' The raw date text from sub-item 3 is converted to a quoted SQL date here, after
                ' the channel checks. A row without a date keeps `NULL`.
                vProximo = "'" & formatoFechaDb(CDate(vProximo)) & "'"


            End If


            ' The Boolean flags become the text `True` or `False` and the lead times become plain
            ' numbers in the statement. Only concept and recurrence are passed as parameters.
            execSql("INSERT INTO ing_clientes_noficicaciones (idcliente, concepto, recurencia, proximo, finvigencia, whatsapp, antelacionWhatsapp, noficicadoWhatsapp, email, antelacionEmail, noficicadoEmail) VALUES (" & idcliente & ", @p0, @p1, " & vProximo & ", " & vfinVigencia & ", " & whatsapp & ", " & antelacionWhatsapp & ", " & noficicadoWhatsapp & ", " & email1 & ", " & antelacionEmail & ", " & noficicadoEmail & ")", bdEmpresaServer, vconcepto, vrecurencia)

        Next

        ' Receives the name, address, CIF and contact fields from the main boxes, with an empty
        ' string in the position after the CIF. The surnames and other names are passed untrimmed
        ' here, unlike in the client row.
        guardarDatos(txtNombre.Text, txtApellido1.Text, txtApellido2.Text, txtVia.Text, txtDireccion.Text, txtNumero.Text, txtEsc.Text, txtPiso.Text, txtPuerta.Text, txtCp.Text, txtMunicipio.Text, txtProvincia.Text, txtPais.Text, txtCif.Text, "", txtTelefono.Text, txtTelefono2.Text, txtFax.Text, txtEmail.Text)

        ' The trimmed postcode, municipality and province, plus the municipality code, are passed
        ' on only when the form's `guardarCodigoPostal` flag is set.
        If guardarCodigoPostal = True Then
            modEjecuciones.guardarCodigoPostal(txtCp.Text.Trim(), txtCodMunicipio.Text, txtMunicipio.Text.Trim(), txtProvincia.Text.Trim())
        End If

        ' The form is disposed only after every write above has run. A failed validation or the
        ' protected id 1 exits earlier and leaves the form open with its data.
        Me.Dispose()
    End Sub

End Class
