''' <summary>
''' Copies data from a password-protected Jet/Access database into the application's company
''' database. The source database is opened on a single shared connection, which `consultarJalravio`
''' and the price import read through. The private importers read source rows from DataTables and
''' insert them with `execSql`, reporting each row index to `frmProgreso`. They depend on one
''' another's output. Rooms resolve their type in `hpd_tipos`, filled by `importarPrecios`.
''' Reservations resolve their room in `hpd_habitaciones` and need an existing `ing_clientes` row
''' named 'CLIENTES'.
''' </summary>
Module modImportarJalravio
    ''' <summary>
    ''' Single connection shared by every method here that reads the source database; it is reused
    ''' across calls and re-pointed each time a new path is opened.
    ''' </summary>
    Dim conexionJalravio As OleDb.OleDbConnection = New OleDb.OleDbConnection

    ''' <summary>
    ''' Points the shared connection at the given database file and opens it; exceptions are caught
    ''' and discarded here, so a caller that needs to know whether it opened must check the
    ''' connection's State.
    ''' </summary>
    Friend Sub conexionBdJalravio(ByVal rutaBase As String)
        Dim cadenaConexion As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + rutaBase + ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        Try
            ' An open OleDbConnection rejects a change to ConnectionString, so it is closed before
            ' being re-pointed.
            If conexionJalravio.State = ConnectionState.Open Then
                conexionJalravio.Close()
            End If
            conexionJalravio.ConnectionString = cadenaConexion
            conexionJalravio.Open()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs a SELECT on the shared source connection and returns the first result table;
    ''' `conexionBdJalravio` must have set the connection string first, and a query returning no
    ''' result set makes Tables(0) throw.
    ''' </summary>
    Friend Function consultarJalravio(ByVal sql As String) As DataTable
        Dim da As New OleDb.OleDbDataAdapter
        Dim ds As New DataSet
        Dim comando As New OleDb.OleDbDataAdapter(sql, conexionJalravio)

        ' Fill opens the connection itself if it is closed and closes it again afterwards,
        ' otherwise leaving it as found.
        comando.Fill(ds)
        Return ds.Tables(0)
    End Function

    Friend Sub importarJalravio(ByVal ruta As String)
        ' The database file is expected in a fixed subfolder of the given directory, e.g.
        ' "C:\datos" becomes "C:\datos\base_empresa".
        Dim rutaEmpresa As String = ruta & "\base_empresa"

        conexionBdJalravio(rutaEmpresa)

        ' The shared connection is closed before returning, so later `consultarJalravio` calls
        ' reach the same file only through Fill's own open and close.
        conexionJalravio.Close()
    End Sub

    ''' <summary>
    ''' Inserts one reservation and one guest row per source row, looking up the target room by name
    ''' and attaching every reservation to the client named 'CLIENTES'.
    ''' </summary>
    Private Sub importarReservas(ByVal tbReservas As DataTable)
        Dim tbHabitaciones = consultar("SELECT * FROM hpd_habitaciones", bdEmpresaServer)

        ' Throws if no client named 'CLIENTES' exists; its first column is used as the client id
        ' for every reservation.
        Dim idCliente As Integer = consultar("SELECT * FROM ing_clientes WHERE nombre= 'CLIENTES'", bdEmpresaServer).Rows(0).Item(0)

        ' Taken once before the loop, so every imported reservation gets the same `sincronizado`
        ' timestamp.
        Dim fechaActualizacion As String = formatoFechaHoraDb(Date.Now)

        For i = 0 To tbReservas.Rows.Count - 1
            ' The booking date is today's date, not a value from the source row.
            Dim fecha As String = formatoFechaDb(Date.Now.ToShortDateString)
            ' Numbers are assigned by position: the first source row gets numero 1, the tenth gets
            ' 10.
            Dim numero As Integer = i + 1
            Dim entrada As String = formatoFechaDb(tbReservas.Rows(i).Item("entrada"))
            Dim salida As String = formatoFechaDb(tbReservas.Rows(i).Item("salida"))
            ' Quotes are doubled so the DataTable.Select filter stays valid, e.g. room O'Hara
            ' becomes nombre='O''Hara'; a room name with no match makes (0) throw.
            Dim idHabitacion As String = tbHabitaciones.Select("nombre='" & tbReservas.Rows(i).Item("habitacion").ToString.Replace("'", "''") & "'")(0).Item("id")
            Dim regimen As String = tbReservas.Rows(i).Item("regimen")
            Dim cliente As String = tbReservas.Rows(i).Item("cliente")
            Dim nombreCliente As String = tbReservas.Rows(i).Item("cliente")
            Dim apellido1Cliente As String = ""
            Dim apellido2Cliente As String = ""
            Dim telefono As String = ""
            Dim email As String = ""
            Dim formaPago As String = "Pago en destino"
            Dim adultos As String = tbReservas.Rows(i).Item("adultos")
            Dim ninos As String = ""
            Dim bebes As String = ""
            Dim otras As String = tbReservas.Rows(i).Item("otras")
            Dim checkin As String = formatoFechaHoraDb(tbReservas.Rows(i).Item("checkin"))
            Dim checkout As String = formatoFechaHoraDb(tbReservas.Rows(i).Item("checkout"))
            Dim deposito As String = "0"
            Dim idFactura As Integer = 0
            Dim idMediador As String = ""
            Dim idUsuario As String = ""
            Dim loteComunicacionReserva As String = ""
            Dim loteReservaAnulado As Boolean = False
            Dim loteComunicacionParteViajeros As String = ""
            ' CStr(False) yields "False", the same text the Boolean above produces when
            ' concatenated, so both flags are written as the string 'False'.
            Dim loteParteViajerosAnulado As String = CStr(False)

            ' Free-text values (regimen, cliente, nombreCliente, adultos, otras) go through the @p
            ' markers, matched to @p0 to @p4 by the order of the trailing arguments; the rest are
            ' concatenated as quoted literals.
            execSql("INSERT INTO hpd_reservas (fecha, numero, entrada, salida, idhabitacion, regimen, idcliente, cliente, nombreCliente, apellido1Cliente, apellido2Cliente, telefono, email, formapago, adultos, ninos, bebes, otras, checkin, checkout, deposito, idfactura, idmediador, idusuario, loteComunicacionReserva, loteReservaAnulado, loteComunicacionParteViajeros, loteParteViajerosAnulado, sincronizado)" & vbCrLf & "VALUES ('" & fecha & "', '" & numero & "', '" & entrada & "', '" & salida & "', '" & idHabitacion & "', @p0, '" & idCliente & "', @p1, @p2, '" & apellido1Cliente & "', '" & apellido2Cliente & "', '" & telefono & "', '" & email & "', '" & formaPago & "', @p3, '" & ninos & "', '" & bebes & "', @p4, '" & checkin & "', '" & checkout & "', '" & deposito & "', '" & idFactura & "', '" & idMediador & "', '" & idUsuario & "', '" & loteComunicacionReserva & "', '" & loteReservaAnulado & "', '" & loteComunicacionParteViajeros & "', '" & loteParteViajerosAnulado & "', '" & fechaActualizacion & "')", bdEmpresaServer, regimen, cliente, nombreCliente, adultos, otras)

            frmProgreso.progreso(i)

            ' The new reservation's id is found again by its numero, so this lookup relies on that
            ' number identifying the row just inserted.
            Dim idReserva As Integer = consultar("SELECT id FROM hpd_reservas WHERE numero=" & numero & "", bdEmpresaServer).Rows(0).Item(0)
            ' Each reservation gets one guest holding only the client name; every other guest
            ' field is empty or 0.
            execSql("INSERT INTO hpd_huespedes ( idreserva, idcliente, cif, nombre, apellido1, apellido2, titularContrato, telefono, telefono2, email, parentesco)" & vbCrLf & "VALUES (" & idReserva & ", 0, '', @p0, '', '', 0, '', '', '', '')", bdEmpresaServer, cliente)
        Next
    End Sub

    ''' <summary>
    ''' Inserts each source room into `hpd_habitaciones`, translating its type name into the id of a
    ''' row already present in `hpd_tipos`.
    ''' </summary>
    Private Sub importarHabitaciones(ByVal tbHabitaciones As DataTable)
        Dim tbTipos = consultar("SELECT * FROM hpd_tipos", bdEmpresaServer)
        For i = 0 To tbHabitaciones.Rows.Count - 1
            Dim numero As String = tbHabitaciones.Rows(i).Item("nombre")
            Dim adultos As Integer = tbHabitaciones.Rows(i).Item("adultos")
            Dim ninos As Integer = 0
            ' A missing children count is stored as 0, while a null adult count would fail the
            ' Integer conversion above.
            If Not IsDBNull(tbHabitaciones.Rows(i).Item("niños")) Then
                ninos = tbHabitaciones.Rows(i).Item("niños")
            End If
            Dim nombreTipo As String = tbHabitaciones.Rows(i).Item("tipo")
            ' A type name absent from `hpd_tipos` makes (0) throw, so `importarPrecios` must run
            ' first.
            Dim idTipo As Integer = tbTipos.Select("tipo='" & nombreTipo.Replace("'", "''") & "'")(0).Item("id")
            execSql("INSERT INTO hpd_habitaciones (nombre, adultos, ninos, idtipo) VALUES (@p0," & adultos & ", " & ninos & ", " & idTipo & ")", bdEmpresaServer, numero)

            frmProgreso.progreso(i)
        Next
    End Sub

    ''' <summary>
    ''' For each source category, creates a new type and then copies the seasons that referenced the
    ''' old category id onto the new one.
    ''' </summary>
    Private Sub importarPrecios(ByVal tbCategorias As DataTable)
        For i = 0 To tbCategorias.Rows.Count - 1
            Dim idOld As Integer = tbCategorias.Rows(i).Item("id")
            Dim tipo As String = tbCategorias.Rows(i).Item("tipo")
            execSql("INSERT INTO hpd_tipos (tipo) VALUES (@p0)", bdEmpresaServer, tipo)
            ' MAX(id) is read straight after the insert to obtain the new type's id, which assumes
            ' no other row was added to `hpd_tipos` in between.
            Dim idNew As Integer = consultar("SELECT MAX(id) FROM hpd_tipos", bdEmpresaServer).Rows(0).Item(0)
            ' Seasons are still filtered by the source's old id, which exists only in the source
            ' database, and are written under the new id.
            importarTemporadas(consultarJalravio("SELECT * FROM temporadas WHERE idtipo=" & idOld & ""), idNew)
            frmProgreso.progreso(i)
        Next
    End Sub

    ''' <summary>
    ''' Copies each season row under the given type id, formatting dates and money amounts for the
    ''' target database before inserting.
    ''' </summary>
    Private Sub importarTemporadas(ByVal tbTemporadas As DataTable, ByVal idTipo As Integer)
        For i = 0 To tbTemporadas.Rows.Count - 1
            Dim temporada As String = tbTemporadas.Rows(i).Item("temporada")
            Dim inicio As String = formatoFechaDb(tbTemporadas.Rows(i).Item("inicio"))
            Dim fin As String = formatoFechaDb(tbTemporadas.Rows(i).Item("fin"))
            ' Prices and meal-plan increments go through `formatoDecimalDb` and are inserted as
            ' quoted literals.
            Dim precio As String = formatoDecimalDb(tbTemporadas.Rows(i).Item("precio"))
            Dim incrementoDesayuno As String = formatoDecimalDb(tbTemporadas.Rows(i).Item("incrementodesayuno"))
            Dim incrementoMediaPension As String = formatoDecimalDb(tbTemporadas.Rows(i).Item("incrementomediapension"))
            Dim incrementoPensionCompleta As String = formatoDecimalDb(tbTemporadas.Rows(i).Item("incrementopensioncompleta"))
            Dim tipoIva As String = tbTemporadas.Rows(i).Item("tipoiva")

            execSql("INSERT INTO hpd_temporadas (idtipo, temporada, inicio, fin, precio, incrementodesayuno, incrementomediapension, incrementopensioncompleta, tipoiva) VALUES (" & idTipo & ", @p0, '" & inicio & "', '" & fin & "', '" & precio & "', '" & incrementoDesayuno & "', '" & incrementoMediaPension & "', '" & incrementoPensionCompleta & "', @p1)", bdEmpresaServer, temporada, tipoIva)
        Next
    End Sub

    ''' <summary>
    ''' Inserts each source person as a client plus a matching local address row, skipping id 1 and
    ''' any person named 'CLIENTES'; a null field becomes an empty string.
    ''' </summary>
    Private Sub importarClientes(ByVal tbPersonal As DataTable)
        For i = 0 To tbPersonal.Rows.Count - 1
            ' Not applies after the comparison here, so the row is skipped only when id equals 1.
            If Not tbPersonal.Rows(i).Item("id") = 1 Then
                Dim nombre As String = If(Not IsDBNull(tbPersonal.Rows(i).Item("nombre")), tbPersonal.Rows(i).Item("nombre").ToString, "")
                If nombre <> "CLIENTES" Then
                    Dim apellido1 As String = If(Not IsDBNull(tbPersonal.Rows(i).Item("apellido1")), tbPersonal.Rows(i).Item("apellido1").ToString, "")
                    Dim apellido2 As String = If(Not IsDBNull(tbPersonal.Rows(i).Item("apellido2")), tbPersonal.Rows(i).Item("apellido2").ToString, "")
                    ' Trim removes only outer spaces: "Ana" with both surnames empty becomes
                    ' "Ana", but with only apellido2 "Ruiz" it stays "Ana  Ruiz" with two spaces.
                    Dim nombreComercial As String = (nombre & " " & apellido1 & " " & apellido2).Trim
                    Dim via As String = If(Not IsDBNull(tbPersonal.Rows(i).Item("via")), tbPersonal.Rows(i).Item("via").ToString, "")
                    Dim direccion As String = If(Not IsDBNull(tbPersonal.Rows(i).Item("direccion")), tbPersonal.Rows(i).Item("direccion").ToString, "")
                    Dim numero As String = If(Not IsDBNull(tbPersonal.Rows(i).Item("numero")), tbPersonal.Rows(i).Item("numero").ToString, "")
                    Dim escalera As String = If(Not IsDBNull(tbPersonal.Rows(i).Item("escalera")), tbPersonal.Rows(i).Item("escalera").ToString, "")
                    Dim piso As String = If(Not IsDBNull(tbPersonal.Rows(i).Item("piso")), tbPersonal.Rows(i).Item("piso").ToString, "")
                    Dim puerta As String = If(Not IsDBNull(tbPersonal.Rows(i).Item("puerta")), tbPersonal.Rows(i).Item("puerta").ToString, "")
                    Dim codigoPostal As String = If(Not IsDBNull(tbPersonal.Rows(i).Item("codigopostal")), tbPersonal.Rows(i).Item("codigopostal").ToString, "")
                    Dim codMunicipio As String = consultarCodMunicipio(codigoPostal)
                    Dim ciudad As String = If(Not IsDBNull(tbPersonal.Rows(i).Item("poblacion")), tbPersonal.Rows(i).Item("poblacion").ToString, "")
                    Dim provincia As String = If(Not IsDBNull(tbPersonal.Rows(i).Item("Provincia")), tbPersonal.Rows(i).Item("Provincia").ToString, "")
                    Dim pais As String = If(Not IsDBNull(tbPersonal.Rows(i).Item("Pais")), tbPersonal.Rows(i).Item("Pais").ToString, "")
                    Dim tipoDocumento As String = If(Not IsDBNull(tbPersonal.Rows(i).Item("tipoDocumento")), tbPersonal.Rows(i).Item("tipoDocumento").ToString, "")
                    Dim cif As String = If(Not IsDBNull(tbPersonal.Rows(i).Item("cif")), tbPersonal.Rows(i).Item("cif").ToString, "")
                    Dim soporteDocumento As String = ""
                    Dim nss As String = ""
                    ' The unquoted text NULL is inserted as SQL null when the date is missing;
                    ' otherwise the formatted date is wrapped in quotes.
                    Dim expedicionCif As String = "NULL"
                    If Not IsDBNull(tbPersonal.Rows(i).Item("expedicioncif")) Then
                        expedicionCif = "'" & formatoFechaDb(tbPersonal.Rows(i).Item("expedicioncif")) & "'"
                    End If
                    Dim fechaNacimiento As String = "NULL"
                    If Not IsDBNull(tbPersonal.Rows(i).Item("fechanacimiento")) Then
                        fechaNacimiento = "'" & formatoFechaDb(tbPersonal.Rows(i).Item("fechanacimiento")) & "'"
                    End If
                    Dim sexo As String = If(Not IsDBNull(tbPersonal.Rows(i).Item("sexo")), tbPersonal.Rows(i).Item("sexo").ToString, "")
                    Dim telefono As String = If(Not IsDBNull(tbPersonal.Rows(i).Item("telefono")), tbPersonal.Rows(i).Item("telefono").ToString, "")
                    Dim telefono2 As String = If(Not IsDBNull(tbPersonal.Rows(i).Item("telefono2")), tbPersonal.Rows(i).Item("telefono2").ToString, "")
                    Dim fax As String = If(Not IsDBNull(tbPersonal.Rows(i).Item("fax")), tbPersonal.Rows(i).Item("fax").ToString, "")
                    Dim email As String = If(Not IsDBNull(tbPersonal.Rows(i).Item("email")), tbPersonal.Rows(i).Item("email").ToString, "")

                    ' Parameters @p0 to @p21 follow the trailing argument order; the
                    ' document-issue date and birth date are concatenated because they may be the
                    ' literal NULL.
                    execSql("INSERT INTO ing_clientes (nombrecomercial, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, codigoMunicipio, poblacion, provincia, pais, tipodocumento, cif, soporteDocumento, NSS, expedicioncif, fechanacimiento, sexo, telefono, telefono2, fax, email, recargo, formapago, pago1, pago2, pago3, pago4, imprimircuentaempresa, numpagos, iban) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, '" & soporteDocumento & "', '" & nss & "', " & expedicionCif & ", " & fechaNacimiento & ", @p17, @p18, @p19, @p20, @p21, 0, '', '', '', '', '', 0, 0, '')", bdEmpresaServer, nombreComercial, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigoPostal, codMunicipio, ciudad, provincia, pais, tipoDocumento, cif, sexo, telefono, telefono2, fax, email)

                    ' The client's id is recovered as the highest id with the same cif; people
                    ' sharing a cif, including an empty one, resolve to the latest of them.
                    Dim idInsertado As Integer = consultar("SELECT MAX(id) FROM ing_clientes WHERE cif=@p0", bdEmpresaServer, cif).Rows(0).Item(0)

                    ' The local address row repeats the client's contact fields and links to it
                    ' through `idInsertado`.
                    execSql("INSERT INTO ing_clientes_locales (idcliente, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, provincia, pais, telefono, telefono2, fax, email, nombrecomercial) VALUES ('" & idInsertado & "', @p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14)", bdEmpresaServer, via, direccion, numero, escalera, piso, puerta, codigoPostal, ciudad, provincia, pais, telefono, telefono2, fax, email, nombreComercial)

                    frmProgreso.progreso(i)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Maps a postal code to a municipality code from the common database; an empty code, no
    ''' matching row or a null column all give "".
    ''' </summary>
    Private Function consultarCodMunicipio(ByVal codigopostal As String) As String
        If codigopostal = "" Then
            Return ""
        Else
            Dim codMunicipio As String = ""
            Dim tbMunicipio As DataTable = consultar("Select * FROM codigospostales WHERE codigo=@p0", bdComunServer, codigopostal)
            If tbMunicipio.Rows.Count > 0 Then
                If Not IsDBNull(tbMunicipio.Rows(0).Item("codMunicipio")) Then
                    codMunicipio = tbMunicipio.Rows(0).Item("codMunicipio")
                End If
            End If
            Return codMunicipio
        End If
    End Function
End Module
