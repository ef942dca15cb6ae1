' Reads a worksheet of subaccounts row by row, creates or reuses a supplier or client record for
' each row, and then creates or updates its subaccount in cont_subcuentas, all through consultar
' and execSql against bdEmpresaServer. Columns A to G give the account code, name, tax id,
' address, town, province and postal code. Every row touched is stamped with one import timestamp.
' After the sheet is read, subaccounts in groups 430, 400 and 410 that lack that stamp are
' renumbered past the group's highest number. Progress is reported through the BackgroundWorker
' after each row.
Imports System.ComponentModel
Module modSubcuentasPersonalizado

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal, so O'NEIL
    ''' becomes O''NEIL; Nothing is returned as Nothing.
    ''' </summary>
    Private Function textoSql(ByVal valor As String) As String
        If valor Is Nothing Then Return valor
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Reads from row 1 with no header skip and stops at the first row whose A cell is empty;
    ''' bgwImportarDatos must have progress reporting enabled or ReportProgress throws.
    ''' </summary>
    Friend Sub importarSubcuentasAsec(ByVal xlWorkSheet As Microsoft.Office.Interop.Excel.Worksheet, ByVal bgwImportarDatos As BackgroundWorker)
        ' Taken once so every row inserted or updated in this run carries the same stamp, and the
        ' renumbering after the loop uses it to find rows this run did not touch.
        Dim fechaImportacion As String = formatoFechaHoraDb(Date.Now)
        With xlWorkSheet
            Dim a As Integer = 1
            While Not IsNothing(.Range("A" & a).value)
                Dim cuenta As String = .Range("A" & a).value
                Dim idProveedorCliente As Integer = 0
                Dim nombre As String = textoSql(.Range("B" & a).value())
                Dim cif As String = textoSql(.Range("C" & a).value())

                ' Read again with & "" so an empty B cell becomes an empty string rather than
                ' Nothing, which lets Replace and Split below run without a null check.
                Dim nombreComercial As String = textoSql(.Range("B" & a).value()) & ""
                ' Collapses double spaces in a single pass, so splitting on one space yields fewer
                ' empty tokens.
                nombreComercial = nombreComercial.Replace("  ", " ")
                Dim nombre1 As String = ""
                Dim nombre2 As String = ""
                ' For a tax id that TipoCif classes as a person, the name is split into
                ' nombreComercial, nombre1 and nombre2. With a comma, "GARCIA LOPEZ, JUAN" gives
                ' nombre1 GARCIA, nombre2 LOPEZ and nombreComercial " JUAN". Without one, "GARCIA
                ' LOPEZ JUAN" gives nombreComercial GARCIA, nombre1 LOPEZ and nombre2 JUAN. Any
                ' further words are dropped.
                If TipoCif(cif) = "Persona fisica" And nombre1 = "" And nombre2 = "" Then
                    If nombreComercial.Contains(",") Then
                        Dim separador As String() = nombreComercial.Split(",")
                        nombreComercial = separador(1)
                        Dim separadorNombre As String() = separador(0).Split(" ")
                        If separadorNombre.Length > 0 Then
                            nombre1 = separadorNombre(0)
                        End If
                        If separadorNombre.Length > 1 Then
                            nombre2 = separadorNombre(1)
                        End If
                    Else
                        Dim separador As String() = nombreComercial.Split(" ")
                        If separador.Length > 0 Then
                            nombreComercial = separador(0)
                        End If
                        If separador.Length > 1 Then
                            nombre1 = separador(1)
                        End If
                        If separador.Length > 2 Then
                            nombre2 = separador(2)
                        End If
                    End If
                End If
                ' Only columns B to G feed the record. The remaining contact and payment fields
                ' are written empty, with the fixed country ESPAÑA, payment EFECTIVO and zero
                ' payments.
                Dim via As String = ""
                Dim direccion As String = textoSql(.Range("D" & a).value())
                Dim numero As String = ""
                Dim escalera As String = ""
                Dim piso As String = ""
                Dim puerta As String = ""
                Dim codigopostal As String = textoSql(.Range("G" & a).value())
                Dim poblacion As String = textoSql(.Range("E" & a).value())
                Dim provincia As String = textoSql(.Range("F" & a).value())
                Dim pais As String = "ESPAÑA"
                Dim telefono1 As String = ""
                Dim telefono2 As String = ""
                Dim fax As String = ""
                Dim email As String = ""
                Dim formapago As String = "EFECTIVO"
                Dim numPagos As String = 0
                Dim pago1 As String = ""
                Dim pago2 As String = ""
                Dim pago3 As String = ""
                Dim pago4 As String = ""
                Dim iban As String = ""

                ' The first three characters pick the account group, so column A must hold at
                ' least three characters or Substring throws. For example, 4300000012 gives
                ' tipoCuenta 430 and subCuentaTipo 12, which are joined as 430.12 for
                ' formatoCuentaContable.
                Dim tipoCuenta As String = cuenta.Substring(0, 3)
                Dim subCuentaTipo As String = cuenta.Substring(3).TrimStart("0")
                Dim subCuentaGrupoAux As String = textoSql(formatoCuentaContable(tipoCuenta & "." & subCuentaTipo))
                ' Groups 400 and 410 are handled as suppliers and 430 and 440 as clients; rows
                ' with any other prefix are skipped but still advance the progress count.
                If cuenta.Substring(0, 3) = "400" Or cuenta.Substring(0, 3) = "410" Then 'Primero proveedores
                    'Comprobamos si existe proveedor
                    Dim dtProveedor As DataTable = consultar("SELECT * FROM gast_proveedores WHERE cif='" & cif & "'", bdEmpresaServer)
                    If dtProveedor.Rows.Count = 0 Then
                        execSql("INSERT INTO gast_proveedores (nombrecomercial, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, cif, telefono, telefono2, fax, email, formapago, numpagos, pago1, pago2, pago3, pago4, iban)VALUES ('" & nombre & "','" & nombreComercial & "', '" & nombre1 & "', '" & nombre2 & "',  '" & via & "', '" & direccion & "', '" & numero & "', '" & escalera & "', '" & piso & "', '" & puerta & "', '" & codigopostal & "', '" & poblacion & "', '" & provincia & "', '" & pais & "', '" & cif & "', '" & telefono1 & "', '" & telefono2 & "', '" & fax & "','" & email & "', '" & formapago & "','" & numPagos & "', '" & pago1 & "', '" & pago2 & "', '" & pago3 & "', '" & pago4 & "',  '" & iban & "')", bdEmpresaServer)
                        ' The new id is read back by selecting on the same tax id, so this relies
                        ' on the insert having stored cif unchanged.
                        idProveedorCliente = consultar("SELECT * FROM gast_proveedores WHERE cif='" & cif & "'", bdEmpresaServer).Rows(0).Item("id")
                    Else
                        idProveedorCliente = dtProveedor.Rows(0).Item("id")
                    End If
                    'Comprobamos si la cuenta
                    Dim dtCuenta As DataTable = consultar("SELECT * FROM cont_subcuentas JOIN gast_proveedores ON cont_subcuentas.idorigen=gast_proveedores.id WHERE gast_proveedores.cif='" & cif & "' AND cont_subcuentas.origen='proveedor' AND cont_subcuentas.subcuenta LIKE @p0", bdEmpresaServer, tipoCuenta & "%")
                    If dtCuenta.Rows.Count = 0 Then
                        'Insertar 
                        Dim idCuenta As Integer = consultar("SELECT * FROM cont_cuentas WHERE cuenta LIKE '" & textoSql(cuenta.Substring(0, 3)) & "%'", bdEmpresaServer).Rows(0).Item("id")
                        ' Contrapartida defaults to 600 and becomes 629 for group 410. The new
                        ' subaccount is tagged with operation type 10 and models 303,390.
                        Dim cuentaContrapartida As String = formatoCuentaContable("600")
                        If tipoCuenta = "410" Then cuentaContrapartida = formatoCuentaContable("629")
                        execSql("INSERT INTO cont_subcuentas (idcuenta, subcuenta, concepto, origen, idorigen, contrapartida, idtipooperacion, tipoiva, recargo, tiporetencion, modelos, sincronizado) VALUES (" & idCuenta & ", '" & subCuentaGrupoAux & "', '" & nombre & "', 'proveedor', " & idProveedorCliente & ", '" & cuentaContrapartida & "', 10, 'GENERAL', False, '', '303,390', '" & fechaImportacion & "')", bdEmpresaServer)
                    Else
                        ' An existing subaccount keeps its id but takes the number from this sheet
                        ' and the new stamp, which keeps it out of the renumbering below.
                        execSql("UPDATE cont_subcuentas SET subcuenta='" & subCuentaGrupoAux & "', sincronizado='" & fechaImportacion & "' WHERE id=" & dtCuenta.Rows(0).Item("id") & "", bdEmpresaServer)
                    End If
                ElseIf cuenta.Substring(0, 3) = "430" Or cuenta.Substring(0, 3) = "440" Then 'Ahora clientes
                    'Comprobamos si existe cliente
                    Dim dtCliente As DataTable = consultar("SELECT * FROM ing_clientes WHERE cif='" & cif & "'", bdEmpresaServer)
                    If dtCliente.Rows.Count = 0 Then
                        'Insertamos cliente
                        execSql("INSERT INTO ing_clientes (nombrecomercial, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, tipodocumento, cif, sexo, telefono, telefono2, fax, email, codigoGestor, nombreGestor, codigoTramitadora, nombreTramitadora, codigoContable, nombreContable, nombreAdministrador, telefonoAdministrador, emailAdministrador,  recargo, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, ruta, agruparpartidas, facturaEmail, tarifa, sincronizado)VALUES ('" & nombre & "', '" & nombreComercial & "', '" & nombre1 & "',  '" & nombre2 & "', '" & via & "', '" & direccion & "', '" & numero & "', '" & escalera & "', '" & piso & "', '" & puerta & "', '" & codigopostal & "', '" & poblacion & "', '" & provincia & "', '" & pais & "', 'CIF', '" & cif & "', '', '" & telefono1 & "', '" & telefono2 & "', '" & fax & "','" & email & "', '', '', '', '', '', '', '', '', '', 0, '" & formapago & "','" & numPagos & "', '" & pago1 & "', '" & pago2 & "', '" & pago3 & "', '" & pago4 & "', '" & iban & "', False, '', False, False, 0,  '" & fechaImportacion & "')", bdEmpresaServer)
                        idProveedorCliente = consultar("SELECT * FROM ing_clientes WHERE cif='" & cif & "'", bdEmpresaServer).Rows(0).Item("id")
                        ' A new client also gets one ing_clientes_locales row that repeats its
                        ' address, keyed by the id just read back.
                        execSql("INSERT INTO ing_clientes_locales (idcliente, nombrecomercial, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, telefono, telefono2, fax, email) VALUES (" & idProveedorCliente & ", '" & nombre & "', '" & via & "', '" & direccion & "', '" & numero & "', '" & escalera & "','" & piso & "', '" & puerta & "', '" & codigopostal & "', '" & poblacion & "', '" & provincia & "','" & pais & "', '" & telefono1 & "', '" & telefono2 & "', '" & fax & "', '" & email & "')", bdEmpresaServer)
                    Else
                        idProveedorCliente = dtCliente.Rows(0).Item("id")
                    End If
                    'Comprobamos si la cuenta
                    Dim dtCuenta As DataTable = consultar("SELECT * FROM cont_subcuentas JOIN ing_clientes ON cont_subcuentas.idorigen=ing_clientes.id WHERE ing_clientes.cif='" & cif & "' AND cont_subcuentas.origen='cliente' AND cont_subcuentas.subcuenta LIKE @p0;", bdEmpresaServer, tipoCuenta & "%")
                    If dtCuenta.Rows.Count = 0 Then
                        'Insertar 
                        Dim idCuenta As Integer = consultar("SELECT * FROM cont_cuentas WHERE cuenta LIKE '" & textoSql(cuenta.Substring(0, 3)) & "%'", bdEmpresaServer).Rows(0).Item("id")
                        ' Contrapartida defaults to 700 and becomes 750 for group 440; client
                        ' subaccounts use operation type 1.
                        Dim cuentaContrapartida As String = formatoCuentaContable("700")
                        If tipoCuenta = "440" Then cuentaContrapartida = formatoCuentaContable("750")
                        execSql("INSERT INTO cont_subcuentas (idcuenta, subcuenta, concepto, origen, idorigen, contrapartida, idtipooperacion, tipoiva, recargo, tiporetencion, modelos, sincronizado) VALUES (" & idCuenta & ", '" & subCuentaGrupoAux & "', '" & nombre & "', 'cliente', " & idProveedorCliente & ", '" & cuentaContrapartida & "', 1, 'GENERAL', False, '', '303,390', '" & fechaImportacion & "')", bdEmpresaServer)
                    Else
                        execSql("UPDATE cont_subcuentas SET subcuenta='" & subCuentaGrupoAux & "', sincronizado='" & fechaImportacion & "' WHERE id=" & dtCuenta.Rows(0).Item("id") & "", bdEmpresaServer)
                    End If
                End If
                a += 1
                ' Reports the next row number, not a percentage, so the receiver gets a raw count.
                bgwImportarDatos.ReportProgress(a)
            End While
            'Actualizamos nuevo grupo de 
            Dim grupoImportacion As String = "430"
            Dim grupoCalculado As Integer = 0
            ' Subaccounts in group 430 whose stamp is older than this import were not in the
            ' sheet. They are moved, in subcuenta order, to numbers after the group's current
            ' maximum: if the maximum is N, they receive N+1, N+2 and so on.
            Dim dtCuentas As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE sincronizado<'" & fechaImportacion & "' AND subcuenta LIKE '" & grupoImportacion & "%' ORDER BY subcuenta", bdEmpresaServer)
            If dtCuentas.Rows.Count > 0 Then
                Dim dr As DataRow = consultar("SELECT (MAX(subcuenta)+1) nuevaCuenta FROM cont_subcuentas WHERE subcuenta LIKE '" & grupoImportacion & "%'", bdEmpresaServer).Rows(0)
                ' When MAX yields DBNull, numbering starts from the formatted first subaccount of
                ' the group.
                If Not IsDBNull(dr("nuevaCuenta")) Then
                    grupoCalculado = dr("nuevaCuenta")
                Else
                    grupoCalculado = formatoCuentaContable(grupoImportacion & ".1")
                End If
                ' Each update also stamps the row with fechaImportacion, so the row now counts as
                ' touched by this import.
                For i = 0 To dtCuentas.Rows.Count - 1
                    execSql("UPDATE cont_subcuentas SET subcuenta='" & grupoCalculado & "',  sincronizado='" & fechaImportacion & "' WHERE id=" & dtCuentas.Rows(i).Item("id") & "", bdEmpresaServer)
                    grupoCalculado += 1
                Next
            End If
            ' Same renumbering for group 400; group 440 gets none.
            grupoImportacion = "400"
            grupoCalculado = 0
            dtCuentas = consultar("SELECT * FROM cont_subcuentas WHERE sincronizado<'" & fechaImportacion & "' AND subcuenta LIKE '" & grupoImportacion & "%' ORDER BY subcuenta", bdEmpresaServer)
            If dtCuentas.Rows.Count > 0 Then
                Dim dr As DataRow = consultar("SELECT (MAX(subcuenta)+1) nuevaCuenta FROM cont_subcuentas WHERE subcuenta LIKE '" & grupoImportacion & "%'", bdEmpresaServer).Rows(0)
                If Not IsDBNull(dr("nuevaCuenta")) Then
                    grupoCalculado = dr("nuevaCuenta")
                Else
                    grupoCalculado = formatoCuentaContable(grupoImportacion & ".1")
                End If
                For i = 0 To dtCuentas.Rows.Count - 1
                    execSql("UPDATE cont_subcuentas SET subcuenta='" & grupoCalculado & "',  sincronizado='" & fechaImportacion & "' WHERE id=" & dtCuentas.Rows(i).Item("id") & "", bdEmpresaServer)
                    grupoCalculado += 1
                Next
            End If
            ' Same renumbering for group 410, using the stamp set earlier in this run.
            grupoImportacion = "410"
            grupoCalculado = 0
            dtCuentas = consultar("SELECT * FROM cont_subcuentas WHERE sincronizado<'" & fechaImportacion & "' AND subcuenta LIKE '" & grupoImportacion & "%' ORDER BY subcuenta", bdEmpresaServer)
            If dtCuentas.Rows.Count > 0 Then
                Dim dr As DataRow = consultar("SELECT (MAX(subcuenta)+1) nuevaCuenta FROM cont_subcuentas WHERE subcuenta LIKE '" & grupoImportacion & "%'", bdEmpresaServer).Rows(0)
                If Not IsDBNull(dr("nuevaCuenta")) Then
                    grupoCalculado = dr("nuevaCuenta")
                Else
                    grupoCalculado = formatoCuentaContable(grupoImportacion & ".1")
                End If
                For i = 0 To dtCuentas.Rows.Count - 1
                    execSql("UPDATE cont_subcuentas SET subcuenta='" & grupoCalculado & "',  sincronizado='" & fechaImportacion & "' WHERE id=" & dtCuentas.Rows(i).Item("id") & "", bdEmpresaServer)
                    grupoCalculado += 1
                Next
            End If
        End With
    End Sub

End Module
