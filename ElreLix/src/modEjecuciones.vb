' Starts the desktop application and holds shared tax and contact helpers for the rest of the
' program. main runs one-time setup (code pages, theme, exit and crash handlers), opens the app
' database, optionally switches number formatting to comma decimals from the control table, checks
' the licence, connects and then runs the main form. The IVA, recargo and retención functions turn
' a tax type name into its rate, or a rate back into its name, using the rate row valid on a given
' date. guardarDatos and guardarCodigoPostal write contact and postcode rows to the common server
' database, passing each caller-supplied string through sqlTexto.
Imports System.IO
Imports System.Text

Module modEjecuciones

    Public tipoConexion As String = ""
    Public descargarCrystalReport As Boolean = False
    Public TituloApp As String = "ELRELIX"

    ''' <summary>
    ''' Set on the first pass through inicializarAplicacion so that a second run of main does not
    ''' register the exit and error handlers twice.
    ''' </summary>
    Private aplicacionInicializada As Boolean = False

    <STAThread>
    Sub main()
        inicializarAplicacion()
        modConexionApp.conexionBdApp()


        ' Only the first row of control is read, and it is fetched outside the Try, so a failing
        ' query or an empty table stops start-up here.
        Dim cmb_row = modConexionApp.consultar("SELECT * FROM control").Rows(0)
        Try

            ' Any error while reading or converting the flag falls into the empty Catch, which
            ' leaves the thread culture unchanged.
            If cmb_row("cambioSeparadorMiles") Then

                '' forzar punto como separador de miles y coma como decimal
                Dim MyCulture As System.Globalization.CultureInfo
                ' CurrentCulture is read-only, so a writable clone is edited and then installed;
                ' with it, 1234.5 is shown as "1.234,5" and CDbl("21,00") gives 21.
                MyCulture = System.Globalization.CultureInfo.CurrentCulture.Clone()

                With MyCulture.NumberFormat
                    .NumberDecimalSeparator = ","
                    .NumberGroupSeparator = "."
                End With
                System.Threading.Thread.CurrentThread.CurrentCulture = MyCulture
                System.Threading.Thread.CurrentThread.CurrentUICulture = MyCulture

            End If
        Catch ex As Exception

        End Try

        validarLicencia()
        ' When the licence id is 42, the licence file is deleted and main starts over; the Return
        ' stops this outer call from connecting and running the main form a second time once the
        ' inner call ends.
        If IDLICENCIA = 42 Then
            File.Delete(My.Application.Info.DirectoryPath & "\" & ficheroLicencia)
            main()
            Return
        End If

        conectar()
        ' Blocks until the main form closes, so code after this line runs only at shutdown.
        Application.Run(frmPrincipal)

    End Sub

    Private Sub inicializarAplicacion()
        If aplicacionInicializada Then
            Return
        End If

        aplicacionInicializada = True

        ' Lets Encoding.GetEncoding return the legacy Windows code pages, which .NET does not
        ' provide by default.
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        modTema.Inicializar()

        AddHandler Application.ApplicationExit, Sub(s, e) InformesCrystal.ClienteInformes.Finalizar()
        ' This setting has to be applied before any form is created, which is why it sits in setup
        ' rather than after Application.Run.
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
        ' UI-thread exceptions are caught in this mode, so the app keeps running and the user is
        ' told they can continue.
        AddHandler Application.ThreadException, Sub(s, e) registrarErrorNoControlado(e.Exception, True)
        ' Exceptions from other threads reach this handler, where the process ends anyway;
        ' ExceptionObject may not be an Exception, so TryCast can pass Nothing.
        AddHandler AppDomain.CurrentDomain.UnhandledException,
            Sub(s, e) registrarErrorNoControlado(TryCast(e.ExceptionObject, Exception), False)
    End Sub

    ''' <summary>
    ''' Appends the error to a log in the user's local application data folder, then shows a
    ''' message; each step has its own Try so a failure in one never stops the other or raises a new
    ''' error.
    ''' </summary>
    Private Sub registrarErrorNoControlado(ex As Exception, puedeContinuar As Boolean)
        Dim rutaLog As String = ""
        Try
            Dim carpeta = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Valdenor", "ElreLix")
            IO.Directory.CreateDirectory(carpeta)
            rutaLog = IO.Path.Combine(carpeta, "errores.log")
            IO.File.AppendAllText(rutaLog,
                "==== " & DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss") & "  " & Application.ProductVersion & vbCrLf &
                If(ex IsNot Nothing, ex.ToString(), "(error desconocido)") & vbCrLf & vbCrLf)
        Catch
            ' El registro de errores tampoco puede tumbar la aplicación
        End Try
        ' If logging failed, rutaLog is still empty and the message leaves out the file path line.
        Try
            MsgBox("Se ha producido un error inesperado:" & vbCrLf & vbCrLf &
                   If(ex IsNot Nothing, ex.Message, "") & vbCrLf & vbCrLf &
                   If(rutaLog <> "", "Los detalles se han guardado en:" & vbCrLf & rutaLog & vbCrLf & vbCrLf, "") &
                   If(puedeContinuar, "Puede continuar trabajando.", "El programa se cerrará."),
                   MsgBoxStyle.Critical, "ElreLix")
        Catch
            ' Mostrar el mensaje tampoco debe impedir que el programa reaccione
        End Try
    End Sub

    ''' <summary>
    ''' Escapes quotes and other special characters for MySQL and maps Nothing to an empty string;
    ''' callers still wrap the result in single quotes themselves.
    ''' </summary>
    Private Function sqlTexto(ByVal valor As String) As String
        Return MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(valor, ""))
    End Function

    ''' <summary>
    ''' Uses the cached IVA row for the date. An unknown type name returns Nothing, and EXENTO
    ''' returns "0" with no lookup in the row.
    ''' </summary>
    Public Function ivaValor(ByVal tipoIva As String, ByVal fecha As String) As String

        Dim dw = modCacheDatos.filaIvaVigente(fecha)

        Select Case tipoIva
            Case "GENERAL"
                ivaValor = dw("ivanormal")
            Case "REDUCIDO"
                ivaValor = dw("ivareducido")
            Case "SUPERREDUCIDO"
                ivaValor = dw("ivasuperreducido")
            Case "ENERGIA"
                ivaValor = dw("ivaenerigia")
            Case "AGRARIA"
                ivaValor = dw("ivaagraria")
            Case "AUX1"
                ivaValor = dw("ivaaux1")
            Case "AUX2"
                ivaValor = dw("ivaaux2")
            Case "EXENTO"
                ivaValor = 0

        End Select

    End Function

    ''' <summary>
    ''' Reverse of ivaValor: an empty value counts as "0,00" and gives EXENTO. Other values are
    ''' parsed with the current culture and checked against the row's columns in order, so if two
    ''' columns share a rate, the earlier name wins. For example, "21,00" gives GENERAL when
    ''' ivanormal holds 21, and a rate matching no column also gives EXENTO.
    ''' </summary>
    Public Function ivaTipo(ByVal valorIva As String, ByVal fecha As String)
        If valorIva = "" Then
            valorIva = "0,00"
        End If
        If valorIva = "0,00" Then
            ivaTipo = "EXENTO"
        Else
            Dim dw = modCacheDatos.filaIvaVigente(fecha)

            Select Case CDbl(valorIva)
                Case dw("ivanormal")
                    ivaTipo = "GENERAL"
                Case dw("ivareducido")
                    ivaTipo = "REDUCIDO"
                Case dw("ivasuperreducido")
                    ivaTipo = "SUPERREDUCIDO"
                Case dw("ivaenerigia")
                    ivaTipo = "ENERGIA"
                Case dw("ivaagraria")
                    ivaTipo = "AGRARIA"
                Case dw("ivaaux1")
                    ivaTipo = "AUX1"
                Case dw("ivaaux2")
                    ivaTipo = "AUX2"
                Case Else
                    ivaTipo = "EXENTO"

            End Select
        End If


    End Function

    ''' <summary>
    ''' Reads the ivas row for the date straight from the server rather than the cache. It returns 0
    ''' when no row covers the date, or when the rate matches none of the listed columns, including
    ''' ivaagraria, which has no case here.
    ''' </summary>
    Public Function recargoValor(ByVal valorIva As Double, ByVal fecha As String, ByVal valorTecleado As String) As String

        Dim recargo As Double = 0

        Dim dt As DataTable

        dt = modConexionServer.consultar("SELECT *  FROM ivas WHERE desde<='" & sqlTexto(fecha) & "' AND  hasta>='" & sqlTexto(fecha) & "'", bdComunServer)
        If dt.Rows.Count > 0 Then
            Dim dw As DataRow = dt.Rows(0)

            Select Case (valorIva)
                Case dw("ivanormal")
                    ' A typed value of "1" replaces the table's normal recargo with 1,75, parsed
                    ' with the current culture.
                    If valorTecleado <> "1" Then
                        recargo = dw("renormal")
                    Else
                        recargo = CDbl("1,75")
                    End If
                Case dw("ivareducido")
                    recargo = dw("rereducido")
                Case dw("ivasuperreducido")
                    recargo = dw("resuperreducido")
                Case dw("ivaenerigia")
                    recargo = dw("reenerigia")
                Case dw("ivaaux1")
                    recargo = dw("reaaux1")
                Case dw("ivaaux2")
                    recargo = dw("reaux2")

            End Select
        End If
        recargoValor = recargo

    End Function
    ''' <summary>
    ''' Expects a retenciones row covering the date, since Rows(0) throws when there is none. An
    ''' empty type returns "", and an unrecognised type returns Nothing.
    ''' </summary>
    Public Function retencionValor(ByVal tipoRetencion As String, ByVal fecha As String) As String

        Dim dt As DataTable
        dt = modConexionServer.consultar("SELECT *  FROM retenciones WHERE desde<='" & sqlTexto(fecha) & "' AND  hasta>='" & sqlTexto(fecha) & "'", bdComunServer)

        Dim dw As DataRow = dt.Rows(0)

        Select Case tipoRetencion
            Case "PROFESIONALES"
                retencionValor = dw("profesionales")
            Case "NUEVAACTIVIDAD"
                retencionValor = dw("nuevaactividad")
            Case "ARRENDAMIENTOINMUEBLES"
                retencionValor = dw("arrendamientoinmuebles")
            Case "AGRARIA"
                retencionValor = dw("agraria")

            Case "DERECHOSIMAGEN"
                ' The derechosImagen column may be absent or null, in which case the fixed value
                ' "24" is returned.
                If dw.Table.Columns.Contains("derechosImagen") AndAlso Not IsDBNull(dw("derechosImagen")) Then
                    retencionValor = dw("derechosImagen")
                Else
                    retencionValor = "24"
                End If
            Case ""
                retencionValor = ""

        End Select

    End Function

    ''' <summary>
    ''' Matches the given rate against the date's retention columns in order, so the first equal
    ''' column names the type. Any error, including no row for the date, returns "", and a rate
    ''' matching no column returns Nothing.
    ''' </summary>
    Public Function retencionTipo(ByVal valorRetencion As String, ByVal fecha As String)
        Try
            Dim dt As DataTable
            dt = modConexionServer.consultar("SELECT *  FROM retenciones WHERE desde<='" & sqlTexto(fecha) & "' AND  hasta>='" & sqlTexto(fecha) & "'", bdComunServer)

            Dim dw As DataRow = dt.Rows(0)

            ' The "-1" placeholder gives the DERECHOSIMAGEN case something to compare with when
            ' the column is missing or null, instead of a DBNull.
            Dim derechosImagen As Object = "-1"
            If dw.Table.Columns.Contains("derechosImagen") AndAlso Not IsDBNull(dw("derechosImagen")) Then
                derechosImagen = dw("derechosImagen")
            End If

            Select Case valorRetencion
                Case dw("profesionales")
                    retencionTipo = "PROFESIONALES"
                Case dw("nuevaactividad")
                    retencionTipo = "NUEVAACTIVIDAD"
                Case dw("arrendamientoinmuebles")
                    retencionTipo = "ARRENDAMIENTOINMUEBLES"
                Case derechosImagen
                    retencionTipo = "DERECHOSIMAGEN"
                Case dw("estimacionObjetiva")
                    retencionTipo = "ESTIMACIONOBJETIVA"
                Case dw("agraria")
                    retencionTipo = "AGRARIA"


            End Select
        Catch ex As Exception
            retencionTipo = ""
        End Try


    End Function

    ''' <summary>
    ''' Clients are keyed by cif. A new cif inserts the full record. An existing one is updated only
    ''' in columns that are currently empty, so stored values are never overwritten and cif itself
    ''' never changes.
    ''' </summary>
    Sub guardarDatos(ByVal nombre As String, ByVal apellido1 As String, ByVal apellido2 As String, ByVal via As String, ByVal direccion As String, ByVal numero As String, ByVal escalera As String, ByVal piso As String, ByVal puerta As String, ByVal codigopostal As String, ByVal poblacion As String, ByVal provincia As String, ByVal pais As String, ByVal cif As String, ByVal nss As String, ByVal telefono As String, ByVal telefono2 As String, ByVal fax As String, ByVal email As String)
        '############################################################################
        'CLIENTE
        '############################################################################

        Dim dt As DataTable

        dt = modConexionServer.consultar("SELECT * FROM datos WHERE cif='" & sqlTexto(cif) & "'", bdComunServer)
        If dt.Rows.Count = 0 Then

            modConexionServer.execSql("INSERT INTO datos (nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, provincia, pais, cif, nss, telefono, telefono2, fax, email)" & _
                        "VALUES ('" & sqlTexto(nombre) & "', '" & sqlTexto(apellido1) & "', '" & sqlTexto(apellido2) & "', '" & sqlTexto(via) & "', '" & sqlTexto(direccion) & "', '" & sqlTexto(numero) & "', '" & sqlTexto(escalera) & "', '" & sqlTexto(piso) & "', '" & sqlTexto(puerta) & "', '" & sqlTexto(codigopostal) & "', '" & sqlTexto(poblacion) & "', '" & sqlTexto(provincia) & "', '" & sqlTexto(pais) & "', '" & sqlTexto(cif) & "', '" & sqlTexto(nss) & "', '" & sqlTexto(telefono) & "', '" & sqlTexto(telefono2) & "', '" & sqlTexto(fax) & "', '" & sqlTexto(email) & "')", bdComunServer)

        Else
            Dim tmp = ""
            ' nss is added to the update only when a value is given, so an empty nss from the
            ' screen leaves the stored one out of the statement.
            If nss <> "" Then
                tmp = ", nss = CASE WHEN nss = '' THEN '" & sqlTexto(nss) & "' ELSE nss END"
            End If
            '' <> elemento vacio    : en bd tiene valor, guardado, no cambia
            ''                      : en bd no tiene valor, llevamos valor por pantalla
            ''
            modConexionServer.execSql("UPDATE datos SET nombre = CASE WHEN nombre = '' THEN '" & sqlTexto(nombre) & "' ELSE nombre END, " & _
                                "apellido1 = CASE WHEN apellido1 = '' THEN '" & sqlTexto(apellido1) & "' ELSE apellido1 END, " & _
                                "apellido2 = CASE WHEN apellido2 = '' THEN '" & sqlTexto(apellido2) & "' ELSE apellido2 END, " & _
                                "via = CASE WHEN via = '' THEN '" & sqlTexto(via) & "' ELSE via END, " & _
                                "direccion = CASE WHEN direccion = '' THEN '" & sqlTexto(direccion) & "' ELSE direccion END, " & _
                                "numero = CASE WHEN numero = '' THEN '" & sqlTexto(numero) & "' ELSE numero END, " & _
                                "escalera = CASE WHEN escalera = '' THEN '" & sqlTexto(escalera) & "' ELSE escalera END, " & _
                                "piso = CASE WHEN piso = '' THEN '" & sqlTexto(piso) & "' ELSE piso END, " & _
                                "puerta = CASE WHEN puerta = '' THEN '" & sqlTexto(puerta) & "' ELSE puerta END, " & _
                                "codigopostal = CASE WHEN codigopostal = '' THEN '" & sqlTexto(codigopostal) & "' ELSE codigopostal END, " & _
                                "poblacion = CASE WHEN poblacion = '' THEN '" & sqlTexto(poblacion) & "' ELSE poblacion END, " & _
                                "provincia = CASE WHEN provincia = '' THEN '" & sqlTexto(provincia) & "' ELSE provincia END, " & _
                                "pais = CASE WHEN pais = '' THEN '" & sqlTexto(pais) & "' ELSE pais END, " & _
                                "telefono = CASE WHEN telefono = '' THEN '" & sqlTexto(telefono) & "' ELSE telefono END, " & _
                                "telefono2 = CASE WHEN telefono2 = '' THEN '" & sqlTexto(telefono2) & "' ELSE telefono2 END, " & _
                                "fax = CASE WHEN fax = '' THEN '" & sqlTexto(fax) & "' ELSE fax END, " & _
                                "email = CASE WHEN email = '' THEN '" & sqlTexto(email) & "' ELSE email END" & tmp & " WHERE cif='" & sqlTexto(cif) & "'", bdComunServer)

        End If

    End Sub

    ''' <summary>
    ''' Does nothing unless both poblacion and provincia are given.
    ''' </summary>
    Friend Sub guardarCodigoPostal(ByVal codigo As String, ByVal codMunicipio As String, ByVal poblacion As String, ByVal provincia As String)

        If poblacion <> "" AndAlso provincia <> "" Then
            Dim dt As DataTable
            'comprobamos si existe el registro

            dt = modConexionServer.consultar("SELECT * FROM codigospostales WHERE codigo='" & sqlTexto(codigo) & "'", bdComunServer)


            If dt.Rows.Count = 0 Then
                modConexionServer.execSql("INSERT INTO codigospostales (codigo, poblacion, provincia, codMunicipio) VALUES ('" & sqlTexto(codigo) & "', '" & sqlTexto(poblacion) & "', '" & sqlTexto(provincia) & "', '" & sqlTexto(codMunicipio) & "')", bdComunServer)
            Else
                ' For an existing code, only codMunicipio is changed, on the first matching row by
                ' id; its stored poblacion and provincia stay as they are.
                modConexionServer.execSql("UPDATE codigospostales SET codMunicipio='" & sqlTexto(codMunicipio) & "' WHERE id=" & dt.Rows(0)("id") & "", bdComunServer)
            End If
        End If


    End Sub

End Module
