Imports System.Windows.Forms
Imports System.Drawing
Imports System.IO
Imports System.IO.Compression
Imports System.Net.Http
Imports MySql.Data.MySqlClient

Module modEmpresas

    ''' <summary>
    ''' A PrinterSettings with no name set refers to the Windows default printer.
    ''' </summary>
    Private impresorapredeterminada As New System.Drawing.Printing.PrinterSettings

    ''' <summary>
    ''' Lanza la impresion de un listado de clientes
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub imprimirListado(ByVal tabla As DataTable, ByVal titulo As String)

        Dim rptlisto As New rptListadoEmpresas
        'Enviamos los datos del reporte para que lo ejecute
        rptlisto.SetDataSource(tabla)

        Try
            rptlisto.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
            ' One copy, not collated. Start and end page 0 print the whole report.
            rptlisto.PrintToPrinter(1, False, 0, 0)
        Finally
            rptlisto.Close()
        End Try

    End Sub

    Friend Sub imprimirListadoObligaciones(ByVal tabla As DataTable, ByVal titulo As String)

        Dim rptlisto = ListadoObligaciones(tabla)

        Try
            rptlisto.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
            rptlisto.PrintToPrinter(1, False, 0, 0)
        Finally
            rptlisto.Close()
        End Try

    End Sub

    Friend Sub PdfListadoObligaciones(ByVal tabla As DataTable, ByVal titulo As String, ByVal ruta As String)


        Dim DiskOpts As New InformesCrystal.DiskFileDestinationOptions
        Dim pdfFmtOpts As New InformesCrystal.PdfRtfWordFormatOptions
        Dim myReportDocument = ListadoObligaciones(tabla)

        Try
            DiskOpts.DiskFileName = ruta

            With myReportDocument.ExportOptions
                .DestinationOptions = DiskOpts
                .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
                .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile
            End With
            myReportDocument.Export()
        Finally
            ' Close releases the report after the file is written or the export fails.
            myReportDocument.Close()
        End Try
    End Sub

    Private Function ListadoObligaciones(ByVal tabla As DataTable)
        ' A separate table is built so the report receives exactly these seven columns, with
        ' observaciones computed from the mod_ columns.
        Dim tablaObligaciones As New DataTable("empresas")

        Dim columnaId As New DataColumn("id")
        columnaId.DataType = System.Type.GetType("System.Int32")
        tablaObligaciones.Columns.Add(columnaId)

        Dim columnaNomCom As New DataColumn("nombrecomercial")
        columnaNomCom.DataType = System.Type.GetType("System.String")
        tablaObligaciones.Columns.Add(columnaNomCom)

        Dim columnaNom As New DataColumn("nombre")
        columnaNom.DataType = System.Type.GetType("System.String")
        tablaObligaciones.Columns.Add(columnaNom)

        Dim columnaAp1 As New DataColumn("apellido1")
        columnaAp1.DataType = System.Type.GetType("System.String")
        tablaObligaciones.Columns.Add(columnaAp1)

        Dim columnaAp2 As New DataColumn("apellido2")
        columnaAp2.DataType = System.Type.GetType("System.String")
        tablaObligaciones.Columns.Add(columnaAp2)

        Dim columnaCif As New DataColumn("cif")
        columnaCif.DataType = System.Type.GetType("System.String")
        tablaObligaciones.Columns.Add(columnaCif)

        Dim columnaObs As New DataColumn("observaciones")
        columnaObs.DataType = System.Type.GetType("System.String")
        tablaObligaciones.Columns.Add(columnaObs)

        Dim nuevaFilaObligaciones = tablaObligaciones.NewRow

        For f As Integer = 0 To tabla.Rows.Count - 1

            nuevaFilaObligaciones = tablaObligaciones.NewRow
            nuevaFilaObligaciones("id") = tabla.Rows(f)("id")
            nuevaFilaObligaciones("nombrecomercial") = tabla.Rows(f)("nombrecomercial")
            nuevaFilaObligaciones("nombre") = tabla.Rows(f)("nombre")
            nuevaFilaObligaciones("apellido1") = tabla.Rows(f)("apellido1")
            nuevaFilaObligaciones("apellido2") = tabla.Rows(f)("apellido2")
            nuevaFilaObligaciones("cif") = tabla.Rows(f)("cif")


            Dim observaciones As String = ""

            ' Each mod_ column must exist in tabla. A non-empty value adds that form number. The
            ' order of these checks fixes the list order, e.g. mod_303 and mod_111 set gives
            ' "111,303".
            If tabla.Rows(f)("mod_111") <> "" Then
                If observaciones <> "" Then observaciones += ","
                observaciones += "111"
            End If
            If tabla.Rows(f)("mod_115") <> "" Then
                If observaciones <> "" Then observaciones += ","
                observaciones += "115"
            End If
            If tabla.Rows(f)("mod_130") <> "" Then
                If observaciones <> "" Then observaciones += ","
                observaciones += "130"
            End If
            If tabla.Rows(f)("mod_131") <> "" Then
                If observaciones <> "" Then observaciones += ","
                observaciones += "131"
            End If

            If tabla.Rows(f)("mod_303") <> "" Then
                If observaciones <> "" Then observaciones += ","
                observaciones += "303"
            End If
            If tabla.Rows(f)("mod_309") <> "" Then
                If observaciones <> "" Then observaciones += ","
                observaciones += "309"
            End If
            If tabla.Rows(f)("mod_180") <> "" Then
                If observaciones <> "" Then observaciones += ","
                observaciones += "180"
            End If
            If tabla.Rows(f)("mod_190") <> "" Then
                If observaciones <> "" Then observaciones += ","
                observaciones += "190"
            End If
            If tabla.Rows(f)("mod_390") <> "" Then
                If observaciones <> "" Then observaciones += ","
                observaciones += "390"
            End If
            If tabla.Rows(f)("mod_347") <> "" Then
                If observaciones <> "" Then observaciones += ","
                observaciones += "347"
            End If
            If tabla.Rows(f)("mod_349") <> "" Then
                If observaciones <> "" Then observaciones += ","
                observaciones += "349"
            End If

            ' A company with no obligations gets an empty string, not a null.
            nuevaFilaObligaciones("observaciones") = observaciones

            'Add the row to the rows collection.
            tablaObligaciones.Rows.Add(nuevaFilaObligaciones)
        Next
        Dim rptlisto As New rptListadoEmpresasObligaciones
        'Enviamos los datos del reporte para que lo ejecute
        rptlisto.SetDataSource(tablaObligaciones)
        Return rptlisto
    End Function


    ''' <summary>
    ''' Graba en un fichero PDF un listado 
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub PdfListado(ByVal tabla As DataTable, ByVal titulo As String, ByVal ruta As String)


        Dim DiskOpts As New InformesCrystal.DiskFileDestinationOptions
        Dim pdfFmtOpts As New InformesCrystal.PdfRtfWordFormatOptions
        Dim myReportDocument As New rptListadoEmpresas

        myReportDocument.SetDataSource(tabla)
        DiskOpts.DiskFileName = ruta

        With myReportDocument.ExportOptions
            .DestinationOptions = DiskOpts
            .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
            .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile
        End With
        myReportDocument.Export()
        myReportDocument.Close()
    End Sub

    ''' <summary>
    ''' Da permisos al usuario actual para que pueda entrar en la empresa que acaba de crear.
    ''' </summary>
    ''' <param name="idEmpresa"></param>
    ''' <remarks></remarks>
    Friend Sub crearPermiso(idEmpresa As Integer)

        ' The new company receives exactly the permission flags of the active user.
        Dim idUsuarioActivo As Integer = modLicencia.RWUSUARIOACTIVO("id")
        Dim permisoGeneral As String = modLicencia.RWUSUARIOACTIVO("permisoGeneral")
        Dim permisoIngresos As String = modLicencia.RWUSUARIOACTIVO("permisoIngresos")
        Dim permisoHospedaje As String = modLicencia.RWUSUARIOACTIVO("permisoHospedaje")
        Dim permisoVehiculosLogistica As String = modLicencia.RWUSUARIOACTIVO("permisoVehiculosLogistica")
        Dim permisoGastos As String = modLicencia.RWUSUARIOACTIVO("permisoGastos")
        Dim permisoRrhh As String = modLicencia.RWUSUARIOACTIVO("permisoRrhh")
        Dim permisoContabilidad As String = modLicencia.RWUSUARIOACTIVO("permisoContabilidad")
        Dim permisoObligaciones As String = modLicencia.RWUSUARIOACTIVO("permisoObligaciones")
        Dim permisoComunicaciones As String = modLicencia.RWUSUARIOACTIVO("permisoComunicaciones")
        Dim permisoAlmacen As String = modLicencia.RWUSUARIOACTIVO("permisoAlmacen")
        Dim permisoExtintores As String = modLicencia.RWUSUARIOACTIVO("permisoExtintores")
        Dim permisoAcademia As String = modLicencia.RWUSUARIOACTIVO("permisoAcademia")
        Dim permisoSoporteContabilidad As String = modLicencia.RWUSUARIOACTIVO("permisoSoporteContabilidad")
        'Grabamos el permiso 
        modConexionServer.execSql("INSERT INTO usuariosPermisos (idusuario, idempresa, permisoGeneral, permisoIngresos, permisoHospedaje, permisoVehiculosLogistica, permisoAlmacen, permisoExtintores, permisoGastos, permisoAcademia, permisoRrhh, permisoContabilidad, permisoSoporteContabilidad, permisoObligaciones, permisoComunicaciones) VALUES (" & idUsuarioActivo & ", " & idEmpresa & ", '" & permisoGeneral & "', '" & permisoIngresos & "', '" & permisoHospedaje & "', '" & permisoVehiculosLogistica & "', '" & permisoAlmacen & "', '" & permisoExtintores & "', '" & permisoGastos & "', '" & permisoAcademia & "', '" & permisoRrhh & "', '" & permisoContabilidad & "', '" & permisoSoporteContabilidad & "','" & permisoObligaciones & "', '" & permisoComunicaciones & "')", modConexionServer.bdComunServer)

    End Sub


    ' =========================================================================================
    '  FIRMAS ELECTRÓNICAS DE REPRESENTANTES
    '  - Un fichero PNG por representante, guardado en la carpeta "archivo/emp_X" del servidor.
    '  - Nombre del fichero derivado del NIF/CIF (estable aunque cambie el nombre del representante).
    ' =========================================================================================

    ''' <summary>
    ''' Estado de una firma pendiente para una fila del ListView de representantes.
    ''' Se guarda en la propiedad Tag del ListViewItem.
    ''' </summary>
    Friend Class FirmaPendiente
        ''' <summary>
        ''' The name the file currently has on the server. It is updated only after a successful
        ''' sync.
        ''' </summary>
        Public CifGuardado As String = ""    '' CIF con el que la firma está actualmente en el servidor
        Public CifActual As String = ""      '' CIF actual de la fila
        ''' <summary>
        ''' Nothing together with Cambiada = True means the signature was cleared.
        ''' </summary>
        Public Imagen As Image               '' nueva imagen o Nothing (sin cambios)
        Public Cambiada As Boolean           '' True si el usuario ha cargado/modificado la firma
    End Class

    ''' <summary>
    ''' Devuelve (creándolo si no existe) el estado de firma pendiente de una fila del ListView.
    ''' </summary>
    Friend Function FirmaDe(item As ListViewItem) As FirmaPendiente
        ' The state is created lazily, the first time a row is touched.
        Dim estado = TryCast(item.Tag, FirmaPendiente)
        If estado Is Nothing Then
            ' Column 4 of the row holds the NIF the signature was stored with. A row with empty
            ' text starts with no saved NIF.
            Dim cifGuardado As String = If(item.Text <> "" AndAlso item.SubItems.Count > 4, item.SubItems(4).Text, "")
            estado = New FirmaPendiente() With {.CifGuardado = cifGuardado, .CifActual = cifGuardado}
            item.Tag = estado
        End If
        Return estado
    End Function

    ''' <summary>
    ''' Nombre base (sin extensión) del fichero de firma para un NIF/CIF dado. Vacío si no hay NIF.
    ''' </summary>
    Friend Function NombreFirmaRepresentante(cif As String) As String
        Dim normalizado As String = If(cif, "").ToUpperInvariant()
        ' Only letters and digits are kept, upper-cased. For example, " b-1234.5678 " becomes
        ' "B12345678", giving "firma_rep_B12345678". NIFs that differ only in punctuation or case
        ' share one file.
        Dim solo = New String(normalizado.Where(Function(c) Char.IsLetterOrDigit(c)).ToArray())
        ' An empty result means "no signature". Every caller checks for it before touching the
        ' server.
        If solo = "" Then Return ""
        '' Conserva el prefijo "firma_rep" para distinguirlas de otros ficheros de la carpeta
        Return "firma_rep_" & solo
    End Function

    ''' <summary>
    ''' Lee el contenido del fichero de firma: en local desde la carpeta de archivos configurada,
    ''' en remoto desde el servidor. Devuelve Nothing si no existe o si no hay servidor.
    ''' </summary>
    Private Function LeerFirmaServidor(idEmpresa As Integer, nombre As String) As Byte()
        ' Local mode takes precedence when both flags are set. With neither flag set, the function
        ' returns Nothing.
        If modLicencia.PERMISO_CONEXION_LOCAL Then
            '' Local: copia directa de la carpeta de compartido configurada
            Dim rutaCarpeta = My.Application.Info.DirectoryPath
            ' If the storage setting is null or empty, the program folder is used.
            If Not IsDBNull(RWCONTROL("almacenamiento_archivos")) AndAlso RWCONTROL("almacenamiento_archivos").ToString <> "" Then
                rutaCarpeta = RWCONTROL("almacenamiento_archivos").ToString
            End If
            ' This gives the layout <carpeta>/archivo/emp_<id>/<nombre>. No extension is added
            ' here, so nombre must match the name used when publishing.
            Dim rutaFichero = IO.Path.Combine(rutaCarpeta, "archivo", "emp_" & idEmpresa, nombre)
            If IO.File.Exists(rutaFichero) Then
                Return IO.File.ReadAllBytes(rutaFichero)
            End If
        ElseIf modLicencia.PERMISO_CONEXION_REMOTA Then
            '' Remoto: consulta al servidor por HTTP (sin pasar por la caché local)
            Dim urlServidor As String = If(IsDBNull(RWCONTROL("webservice")), "", RWCONTROL("webservice").ToString).TrimEnd("/"c)
            If urlServidor = "" Then Return Nothing
            Dim usuarioServidor As String = Convert.ToString(RWCONTROL("usuarioservidor"))
            ' The upload path applies the same user-name substitution. Both must match, or reads
            ' and uploads authenticate as different users.
            If usuarioServidor = "asesoria" Then usuarioServidor = "asesoria_org"
            Dim clientHandler As New HttpClientHandler With {
                    .Credentials = New Net.NetworkCredential(usuarioServidor, Convert.ToString(RWCONTROL("contrasenaservidor")))}
            Using clientHttp = New HttpClient(clientHandler)
                clientHttp.Timeout = TimeSpan.FromSeconds(15)
                ' The Ticks value makes every URL unique, so no cached copy of the file can be
                ' returned. The byte checks after an upload depend on getting the server's current
                ' content.
                Dim urlFile As String = urlServidor & "/archivo/emp_" & idEmpresa & "/" & nombre & "?t=" & DateTime.Now.Ticks
                ' This blocks the calling thread for up to the 15 s timeout. A non-success status
                ' gives Nothing. Network errors and timeouts throw, and every caller wraps the
                ' call in Try.
                Dim respuesta = clientHttp.GetAsync(urlFile).GetAwaiter().GetResult()
                If respuesta.IsSuccessStatusCode Then
                    Return respuesta.Content.ReadAsByteArrayAsync().GetAwaiter().GetResult()
                End If
            End Using
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Recupera la imagen de la firma de un representante. Devuelve Nothing si no hay imagen,
    ''' si la empresa aún no está guardada o si no se ha podido leer.
    ''' </summary>
    Friend Function CargarFirmaRepresentante(idEmpresa As Integer, cif As String) As Image
        Dim nombre As String = NombreFirmaRepresentante(cif)
        If idEmpresa = 0 OrElse nombre = "" Then Return Nothing
        Try
            Dim bytes = LeerFirmaServidor(idEmpresa, nombre)
            If bytes Is Nothing OrElse bytes.Length = 0 Then Return Nothing

            Using ms As New IO.MemoryStream(bytes)
                '' Copia: el original queda ligado al MemoryStream
                Using original As Image = Image.FromStream(ms)
                    Return New Bitmap(original)
                End Using
            End Using
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sube al servidor los contenidos binarios de un fichero en el subdirectorio de firmas
    ''' (método alternativo a publicarDocumentacion para el fichero .png).
    ''' Prueba varios métodos de subida posibles y verifica qué método funciona consultando después
    ''' cuál es el contenido que realmente ha quedado guardado.
    ''' Devuelve True si algún método ha quedado verificado.
    ''' </summary>
    Private Function SubirFirmaRemotaAlternativa(temporal As String, idEmpresa As Integer, nombre As String) As Boolean
        ' The alternative methods apply only to remote mode. In local mode the normal publication
        ' is the only attempt.
        If Not PERMISO_CONEXION_REMOTA Then Return False

        Dim usuarioServidor As String = Convert.ToString(RWCONTROL("usuarioservidor"))
        If usuarioServidor = "asesoria" Then usuarioServidor = "asesoria_org"
        Dim passw As String = Convert.ToString(RWCONTROL("contrasenaservidor"))
        Dim servidorPhp As String = Convert.ToString(RWCONTROL("webservice")).TrimEnd("/"c) & "/archivo/gob_documentos.php"
        Dim bytesFichero As Byte() = IO.File.ReadAllBytes(temporal)

        '' Métodos alternativos de envío a probar, en orden de preferencia
        Dim metodosSubida As New List(Of Action(Of Net.WebClient)) From {
            Sub(wc) wc.UploadFile(servidorPhp & "?empresa=" & idEmpresa & "&destino=&nombreFichero=" & Uri.EscapeDataString(nombre), "POST", temporal),
            Sub(wc)
                Dim valoresPost As New Collections.Specialized.NameValueCollection From {
                        {"empresa", idEmpresa.ToString},
                        {"destino", ""},
                        {"nombreFichero", nombre},
                    {"fichero", "data:image/png;base64," & Convert.ToBase64String(bytesFichero)}
                    }
                wc.UploadValues(servidorPhp, "POST", valoresPost)
            End Sub
        }

        ' Methods are tried in list order: a multipart file upload first, then a form post with
        ' the PNG as a base64 data URI. An exception is expected when a method does not work. The
        ' read-back that follows decides success, so the exception is ignored.
        For Each metodo In metodosSubida
            '' Si tira una excepción es normal (porque no se ha podido enviar con ese método)
            Try
                Using cliente As New Net.WebClient()
                    cliente.Credentials = New Net.NetworkCredential(usuarioServidor, passw)
                    metodo(cliente)
                End Using
            Catch
            End Try

            '' Comprobación del resultado del envío con ese método
            Dim subidaReal As Byte() = Nothing
            Try
                subidaReal = LeerFirmaServidor(idEmpresa, nombre)
            Catch
            End Try
            ' This is a byte-for-byte comparison with the PNG just written. Only an exact match
            ' counts as success, whatever the upload call reported or threw.
            If subidaReal IsNot Nothing AndAlso subidaReal.SequenceEqual(bytesFichero) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Guarda, sobrescribiendo, la firma de un representante en el servidor (carpeta de la empresa).
    ''' Devuelve vacío si se ha guardado; si no, el texto del error.
    ''' </summary>
    Friend Function GuardarFirmaRepresentante(idEmpresa As Integer, cif As String, firma As Image) As String
        Dim nombre As String = NombreFirmaRepresentante(cif)
        If idEmpresa = 0 Then Return "La empresa no está guardada."
        If nombre = "" Then Return "El representante no tiene NIF."
        ' A missing image is reported as success without touching the server.
        If firma Is Nothing Then Return ""

        ' The temporary file has the signature's own name, so two saves of the same NIF at once
        ' would share it. It is deleted in Finally on every path.
        Dim temporal As String = IO.Path.Combine(CarpetaDatos(), nombre & ".png")
        Try
            '' Pasa la imagen a un fichero temporal local y lo sube, sobrescribiendo
            Using bmp As New Bitmap(firma)
                bmp.Save(temporal, Imaging.ImageFormat.Png)
            End Using
            Dim resubido As Boolean
            Dim errorSubida As String
            '' Llama a publicarDocumentacion con el nombre del fichero como último parámetro
            resubido = publicarDocumentacion(temporal, idEmpresa, "", nombre)
            ' The error is captured right after the normal upload, so the final message reports
            ' that method's failure rather than the fallbacks'.
            errorSubida = UltimoErrorPublicacion
            If resubido Then Return ""

            '' Si en modo remoto no se ha guardado con el método normal, prueba los métodos alternativos
            Dim servidor As Byte() = Nothing
            Try
                servidor = LeerFirmaServidor(idEmpresa, nombre)
            Catch
            End Try
            ' A False result from publicarDocumentacion is not final. If the server already holds
            ' identical bytes, the signature counts as saved and no fallback upload is attempted.
            If servidor IsNot Nothing AndAlso servidor.SequenceEqual(IO.File.ReadAllBytes(temporal)) Then Return ""
            If SubirFirmaRemotaAlternativa(temporal, idEmpresa, nombre) Then Return ""

            ' Example result: "Error desconocido al subir el fichero. (el fichero no ha quedado en
            ' el servidor)".
            Return If(errorSubida = "", "Error desconocido al subir el fichero.", errorSubida) & " (el fichero no ha quedado en el servidor)"
        Catch ex As Exception
            Return ex.Message
        Finally
            Try
                ' A failed delete is ignored so it cannot replace the save result.
                IO.File.Delete(temporal)
            Catch
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Elimina la firma de un representante del servidor.
    ''' </summary>
    Friend Sub EliminarFirmaRepresentante(idEmpresa As Integer, cif As String)
        Dim nombre As String = NombreFirmaRepresentante(cif)
        If idEmpresa = 0 OrElse nombre = "" Then Return
        ' Errors reach the caller, which keeps the row pending when the file could not be removed.
        eliminarArchivosServidor("emp_" & idEmpresa & "/" & nombre)
    End Sub

    ''' <summary>
    ''' Sincroniza con el servidor todas las firmas editadas/borradas desde el ListView de
    ''' representantes de la empresa idEmpresa. Se invoca al guardar la empresa, cuando ya
    ''' existe en el servidor y tiene ID.
    ''' Devuelve la lista de avisos de firmas que no se han podido guardar/eliminar.
    ''' </summary>
    Friend Function GuardarFirmasPendientes(idEmpresa As Integer, lv As ListView) As List(Of String)
        Dim avisos As New List(Of String)
        For Each item As ListViewItem In lv.Items
            Dim estado = TryCast(item.Tag, FirmaPendiente)
            If estado Is Nothing Then Continue For

            '' Un representante sin nombre no puede tener firma (se borra junto con él)
            Dim cifActual As String = If(item.SubItems.Count < 2 OrElse item.SubItems(1).Text = "", "", estado.CifActual)
            Dim archivoActual As String = NombreFirmaRepresentante(estado.CifGuardado)
            Dim archivoNuevo As String = NombreFirmaRepresentante(cifActual)

            '' Sólo hay algo que hacer si la firma se ha cargado/borrado en esta sesión
            '' o si el NIF ha cambiado y la firma anterior hay que retirarla
            If Not estado.Cambiada AndAlso archivoActual = archivoNuevo Then Continue For

            '' Imagen a grabar: la recién cargada, la recuperada del servidor si era el mismo NIF,
            '' o ninguna si la firma se ha borrado
            Dim imagen As Image = If(estado.Cambiada, estado.Imagen, If(archivoActual <> "", CargarFirmaRepresentante(idEmpresa, estado.CifGuardado), Nothing))

            '' Si la firma anterior no se ha podido leer pero existe, se reintenta en el próximo guardado
            If imagen Is Nothing AndAlso Not estado.Cambiada AndAlso archivoActual <> "" Then
                Dim existente As Byte() = Nothing
                Try
                    existente = LeerFirmaServidor(idEmpresa, archivoActual)
                Catch
                    Continue For
                End Try
                If existente IsNot Nothing AndAlso existente.Length > 0 Then Continue For
            End If

            If imagen IsNot Nothing AndAlso archivoNuevo <> "" Then
                Dim errorGuardado As String = GuardarFirmaRepresentante(idEmpresa, cifActual, imagen)
                If errorGuardado <> "" Then
                    Dim nombreRep As String = (item.SubItems(1).Text & " " & item.SubItems(2).Text).Trim
                    avisos.Add((If(nombreRep = "", cifActual, nombreRep)) & ": " & errorGuardado)
                    ' On a failed save, the deletion and the state reset are skipped. The old file
                    ' stays on the server, and the row is retried on the next save.
                    Continue For
                End If
            End If

            '' Elimina la firma del servidor si procede: la firma se ha borrado o pertenecía a otro NIF
            If archivoActual <> "" AndAlso (archivoActual <> archivoNuevo OrElse imagen Is Nothing) Then
                Try
                    EliminarFirmaRepresentante(idEmpresa, estado.CifGuardado)
                Catch ex As IO.DirectoryNotFoundException
                    '' Sin carpeta de la empresa no hay firma que borrar
                Catch ex As Exception
                    Dim nombreRep As String = If(item.SubItems.Count > 2, (item.SubItems(1).Text & " " & item.SubItems(2).Text).Trim, "")
                    avisos.Add((If(nombreRep = "", estado.CifGuardado, nombreRep)) & ": " & ex.Message)
                    Continue For
                End Try
            End If

            ' This marks the row as in sync, so saving the company again does nothing more for it.
            estado.CifGuardado = cifActual
            estado.Cambiada = False
        Next
        Return avisos
    End Function

End Module
