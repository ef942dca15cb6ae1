' Builds a company's annual-accounts deposit for one fiscal year: it creates a per-company folder
' tree under the public documents directory, writes DEPOSITO.XML into the root of that tree and
' then moves on to the certificate step. The XML holds one Esquema element with a Cabecera block,
' followed by a flat list of Clave elements, each a Codigo/Valor pair. Every section helper
' appends its keys to the same open XmlTextWriter, so the helpers run in the order generarDeposito
' calls them and leave the writer open for the next one. Progress goes to the BackgroundWorker as
' fixed percentages at each step. Company data comes from the DataRow passed in and from extra
' rows read through consultar on bdComunServer.
Imports System.ComponentModel
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml

Partial Module modCuentasAnuales
    ''' <summary>
    ''' Runs the whole generation for one company row. The folders must exist before generarDeposito
    ''' writes into their root. If the deposit step throws, the exception leaves this method before
    ''' generarCertificado is reached.
    ''' </summary>
    Friend Sub generar(rwEmpresa As DataRow, ejercicio As Integer, fechaJunta As Date, rutaCertificado As String, bgwLegalizacion As BackgroundWorker)
        ' The year is part of the base folder name, so each fiscal year gets its own tree.
        Dim RutaBaseEmpresa As String = "C:\Users\Public\Documents\D2_" & ejercicio
        ' Strips ASCII letters so the company subfolder is named by digits only, e.g. "B12345678"
        ' becomes "12345678".
        Dim CifSinLetras As String = Regex.Replace(rwEmpresa.Item("cif"), "[A-Za-z]", "")
        Dim RutaEmpresaConAnio As String = Path.Combine(RutaBaseEmpresa, CifSinLetras)

        ' CreateDirectory also creates the D2_ base folder on the first run, because it builds
        ' every missing parent.
        If Not Directory.Exists(RutaEmpresaConAnio) Then
            Dim DirInfo As DirectoryInfo = Directory.CreateDirectory(RutaEmpresaConAnio)
        End If
        ' Folder creation reports 1 to 5 percent, one step per folder, in this fixed order.
        bgwLegalizacion.ReportProgress(1)

        Dim RutaPDF As String = Path.Combine(RutaEmpresaConAnio, "Documentos")
        If Not Directory.Exists(RutaPDF) Then
            Dim DirInfo As DirectoryInfo = Directory.CreateDirectory(RutaPDF)
        End If
        bgwLegalizacion.ReportProgress(2)

        Dim RutaTMP As String = Path.Combine(RutaEmpresaConAnio, "Documentos TMP")
        If Not Directory.Exists(RutaTMP) Then
            Dim DirInfo As DirectoryInfo = Directory.CreateDirectory(RutaTMP)
        End If

        bgwLegalizacion.ReportProgress(3)

        Dim RutaJaper As String = Path.Combine(RutaEmpresaConAnio, "Otros Documentos")
        If Not Directory.Exists(RutaJaper) Then
            Dim DirInfo As DirectoryInfo = Directory.CreateDirectory(RutaJaper)
        End If
        bgwLegalizacion.ReportProgress(4)

        Dim RutaOtrosTMP As String = Path.Combine(RutaEmpresaConAnio, "Otros Documentos TMP")
        If Not Directory.Exists(RutaOtrosTMP) Then
            Dim DirInfo As DirectoryInfo = Directory.CreateDirectory(RutaOtrosTMP)
        End If
        bgwLegalizacion.ReportProgress(5)

        ' The deposit goes to the company root; the Documentos and TMP subfolders created above
        ' are not passed to it.
        generarDeposito(rwEmpresa, ejercicio, fechaJunta, bgwLegalizacion, RutaEmpresaConAnio)
        generarCertificado(rwEmpresa, rutaCertificado, ejercicio, fechaJunta, bgwLegalizacion)


    End Sub

    ''' <summary>
    ''' Writes DEPOSITO.XML section by section through one writer. dtRepresentantes and
    ''' actividadPrincipal are read once here and shared by the helpers that need them.
    ''' </summary>
    Private Sub generarDeposito(rwEmpresa As DataRow, ejercicio As Integer, fechaJunta As Date, bgwLegalizacion As BackgroundWorker, rutaRaiz As String)
        Dim dtRepresentantes As DataTable = consultar("SELECT * FROM empresa_representantes
WHERE idempresa=" & CInt(rwEmpresa.Item("id")) & "", bdComunServer)
        Dim actividadPrincipal As DataRow = actividadPredefinida(rwEmpresa.Item("id"))

        'Generar el Nuevo Documento
        Dim rutaXml As String = Path.Combine(rutaRaiz, "DEPOSITO.XML")
        ' Opening the writer on a path creates the file or overwrites an existing one, encoded as
        ' UTF-8.
        Dim documentoXml As New XmlTextWriter(rutaXml, System.Text.Encoding.UTF8)
        Try
        With documentoXml
            .Formatting = Formatting.Indented
            'Encabezado lista
            .WriteStartDocument(True)
            .WriteStartElement("Esquema")
            ' Declares the xsi namespace prefix on the root element.
            .WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
            .WriteStartElement("Cabecera")
            .WriteElementString("CIF", rwEmpresa.Item("cif"))
            .WriteElementString("RazonSocial", rwEmpresa.Item("nombre"))
            .WriteElementString("Descripcion", rwEmpresa.Item("nombre"))
            .WriteElementString("TipoCuestionario", "Pymes")
            .WriteElementString("IdiomaCuestionario", "Castellano")
            ' The Boolean and Integer arguments are converted to text implicitly, so the element
            ' holds "True" and the year digits.
            .WriteElementString("MemoriaNormalizada", True)
            .WriteElementString("Ejercicio", ejercicio)
            .WriteEndElement() 'Fin Cabecera

            ' Claves stays open across all the helper calls below; each helper only adds sibling
            ' Clave elements inside it.
            .WriteStartElement("Claves")

            ' The percentages rise at every step, so these calls have to keep this order for the
            ' progress bar to move forward.
            bgwLegalizacion.ReportProgress(6) 'Formatos -> 0
            'Clave Formatos Código 6080090 Valor 0000
            formatos(documentoXml, rwEmpresa, ejercicio)

            bgwLegalizacion.ReportProgress(7) 'identificacion de empresa -> 1
            identificacionEmpresa(documentoXml, rwEmpresa, dtRepresentantes, ejercicio, actividadPrincipal)

            bgwLegalizacion.ReportProgress(8) 'Aplicación de resultado -> 2, 3
            aplicacionResultados(documentoXml, rwEmpresa, ejercicio)

            bgwLegalizacion.ReportProgress(9) 'Declaración del Título Real -> 5
            declaracionTitularReal(documentoXml, rwEmpresa, fechaJunta)

            bgwLegalizacion.ReportProgress(10) 'Presentación del Balance de Pymes -> 6, 7
            ' balancePymes and cuentaPyG also receive the worker, and they sit between the 10, 67
            ' and 91 marks.
            balancePymes(documentoXml, ejercicio, bgwLegalizacion)

            bgwLegalizacion.ReportProgress(67) 'Cuenta de P y G -> 8, 9
            cuentaPyG(documentoXml, ejercicio, bgwLegalizacion)

            bgwLegalizacion.ReportProgress(91) 'Información Medioambiental -> 14
            informacionMediambiental(documentoXml)

            bgwLegalizacion.ReportProgress(92) 'Memoria Pymes -> 20 a 30
            memoriaPymes(documentoXml, rwEmpresa, ejercicio, actividadPrincipal, fechaJunta)

            bgwLegalizacion.ReportProgress(93) 'Información Acciones y Participaciones -> 31
            informacionAccionesParticipaciones(documentoXml)

            bgwLegalizacion.ReportProgress(94) 'Solicitud de Presentación en Registro
            solicitudPresentacionRegistro(documentoXml, rwEmpresa, ejercicio)

            bgwLegalizacion.ReportProgress(95)
            huellaDigital(documentoXml, rwEmpresa)

            bgwLegalizacion.ReportProgress(96)

            ' The end calls close Claves and then Esquema, the reverse of the order in which they
            ' were opened.
            .WriteEndElement() 'Fin Claves
            .WriteEndElement() 'Fin Esquema
            .WriteEndDocument() 'Cerrar documento
            .Flush()	'volcar el buffer
            .Close()	'cerrar documento 
        End With
        Finally
            ' Runs even when a helper throws, which releases the file handle; whatever was already
            ' written stays on disk.
            documentoXml.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one key per representative whose cargo contains "Administrador" anywhere. With no
    ''' match, nothing is written.
    ''' </summary>
    Private Sub huellaDigital(documentoXml As XmlTextWriter, rwEmpresa As DataRow)
        Dim dtAdmin As DataTable = consultar("SELECT * FROM empresa_representantes WHERE idempresa=" & CInt(rwEmpresa.Item("id")) & " AND cargo LIKE '%Administrador%'", bdComunServer)
        With documentoXml
            For i As Integer = 0 To dtAdmin.Rows.Count - 1
                .WriteStartElement("Clave")
                ' The code is the prefix plus a 1-based index, e.g. the first administrator gets
                ' "8091001" and the second "8091002".
                .WriteElementString("Codigo", "809100" & i + 1)
                ' Joins name and both surnames with spaces and trims the ends, so an empty second
                ' surname leaves no trailing space.
                .WriteElementString("Valor", (dtAdmin.Rows(i).Item("nombre") & " " & dtAdmin.Rows(i).Item("apellido1") & " " & dtAdmin.Rows(i).Item("apellido2")).ToString.Trim)
                .WriteEndElement() 'Fin Clave

            Next
        End With
    End Sub

    ''' <summary>
    ''' Writes the registry filing data, the fixed obligation and admission types, the year and the
    ''' contact person's details.
    ''' </summary>
    Private Sub solicitudPresentacionRegistro(documentoXml As XmlTextWriter, rwEmpresa As DataRow, ejercicio As Integer)
        ' Only the first obligations row is used. If the company has none, Rows(0) throws and the
        ' deposit file is left incomplete.
        Dim rwObligaciones As DataRow = consultar("SELECT * FROM empresa_obligaciones WHERE idempresa=" & CInt(rwEmpresa.Item("id")) & "", bdComunServer).Rows(0)
        With documentoXml
            'Código Registro
            Dim codigoRegistro As String = rwEmpresa.Item("codigopostal").Substring(0, 2)
            ' Only three prefixes map to a five-digit registry code, e.g. "15..." gives "15021".
            ' Any other prefix is written as the two digits themselves, e.g. "08".
            Select Case codigoRegistro
                Case "15"
                    codigoRegistro = "15021"
                Case "28"
                    codigoRegistro = "28065"
                Case "36"
                    codigoRegistro = "36015"
            End Select
            'Código Registro
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8081001") 'Código Registro
            .WriteElementString("Valor", codigoRegistro)
            .WriteEndElement() 'Fin Clave
            'Tomo
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8081002")
            .WriteElementString("Valor", rwEmpresa.Item("tomo"))
            .WriteEndElement() 'Fin Clave
            'Libro
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8081003")
            .WriteElementString("Valor", rwEmpresa.Item("folio"))
            .WriteEndElement() 'Fin Clave
            'Hoja
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8081004")
            ' Letters are removed from the sheet value, so only its digits are written.
            .WriteElementString("Valor", Regex.Replace(rwEmpresa.Item("hoja"), "[A-Za-z]", ""))
            .WriteEndElement() 'Fin Clave
            'tipo de obligacion
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8080030")
            ' Fixed value 31 marks the filing as an annual-accounts deposit.
            .WriteElementString("Valor", "31") 'Depósito de las cuentas anuales
            .WriteEndElement() 'Fin de la clave tipo de obligacion
            'tipo de admisión
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8080020")
            ' Fixed value 12 states that no audit was carried out.
            .WriteElementString("Valor", "12") 'No realización de Auditoría
            .WriteEndElement() 'Fin de la clave tipo de admisión
            'clave del ejercicio
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8080190")
            .WriteElementString("Valor", ejercicio)
            .WriteEndElement() 'Fin de la clave de ejercicio
            'Nombre de la persona de contacto
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8081201") 'Persona de contacto
            .WriteElementString("Valor", (rwObligaciones.Item("nombreContacto") & " " & rwObligaciones.Item("apellido1Contacto") & " " & rwObligaciones.Item("apellido2Contacto")).ToString.Trim)
            .WriteEndElement() 'Fin Clave
            'NIF de la persona de contacto
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8081202")
            .WriteElementString("Valor", rwObligaciones.Item("cifContacto").ToString.Trim)
            .WriteEndElement() 'Fin Clave
            'Dirección de la persona de contacto
            Dim strDomicilio As String = ""
            If rwObligaciones.Item("viaContacto") <> "" Then
                strDomicilio = strDomicilio & rwObligaciones.Item("viaContacto")
            End If
            If rwObligaciones.Item("direccionContacto") <> "" Then
                strDomicilio = (strDomicilio & " " & rwObligaciones.Item("direccionContacto")).ToString.Trim
            End If
            If rwObligaciones.Item("numeroContacto") <> "" Then
                strDomicilio = strDomicilio & ", " & rwObligaciones.Item("numeroContacto")
            End If
            If rwObligaciones.Item("escaleraContacto") <> "" Then
                strDomicilio = strDomicilio & " " & rwObligaciones.Item("escaleraContacto")
            End If
            If rwObligaciones.Item("pisoContacto") <> "" Then
                strDomicilio = strDomicilio & " " & rwObligaciones.Item("pisoContacto")
            End If
            If rwObligaciones.Item("puertaContacto") <> "" Then
                ' The door is appended with no separator, directly after the floor.
                strDomicilio = strDomicilio & rwObligaciones.Item("puertaContacto")
            End If
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8081203") 'Domicilio de la empresa de contacto
            .WriteElementString("Valor", strDomicilio.Trim)
            .WriteEndElement() 'Fin Clave
            'Código Postal
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8081205") 'Código postal de la empresa de contacto
            .WriteElementString("Valor", rwObligaciones.Item("codigopostalContacto"))
            .WriteEndElement() 'Fin Clave
            'Localidad
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8081204") 'Localidad de la empresa de contacto
            .WriteElementString("Valor", rwObligaciones.Item("poblacionContacto"))
            .WriteEndElement() 'Fin Clave
            'Provincia
            With documentoXml
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "8081206") 'Provincia de la empresa de contacto
                ' The province is written as the first two digits of the contact's postal code, so
                ' that value must have at least two characters.
                .WriteElementString("Valor", rwObligaciones.Item("codigopostalContacto").Substring(0, 2))
                .WriteEndElement() 'Fin Clave
            End With
            'Teléfono
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8081208") 'Teléfono de la empresa de contacto
            .WriteElementString("Valor", rwObligaciones.Item("telefono_contacto"))
            .WriteEndElement() 'Fin Clave
            'E-Mail
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8081209") 'E-Mail de la empresa de contacto
            .WriteElementString("Valor", rwObligaciones.Item("email_contacto"))
            .WriteEndElement() 'Fin Clave
        End With
    End Sub

    ''' <summary>
    ''' Writes a single fixed key whose value is always 1.
    ''' </summary>
    Private Sub informacionAccionesParticipaciones(documentoXml As XmlTextWriter)
        With documentoXml
            'clave de la vinculación con las participaciones
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "8009050")
            .WriteElementString("Valor", 1)
            .WriteEndElement() 'Fin de la clave de la vinculación
        End With
    End Sub

    ''' <summary>
    ''' Appends the notes sections 1 to 10 in order. Only some sections take the year, the company
    ''' data or the meeting date.
    ''' </summary>
    Private Sub memoriaPymes(documentoXml As XmlTextWriter, rwEmpresa As DataRow, ejercicio As Integer, rwActividadPrincipal As DataRow, fechaJunta As Date)
        memoriaApartado1(documentoXml, rwEmpresa, ejercicio, rwActividadPrincipal)
        memoriaApartado2(documentoXml, ejercicio)
        memoriaApartado3(documentoXml)
        memoriaApartado4(documentoXml, ejercicio)
        memoriaApartado5(documentoXml)
        memoriaApartado6(documentoXml, ejercicio)
        memoriaApartado7(documentoXml)
        memoriaApartado8(documentoXml)
        memoriaApartado9(documentoXml)
        memoriaApartado10(documentoXml, ejercicio, fechaJunta)
    End Sub

    Private Sub memoriaApartado10(documentoXml As XmlTextWriter, ejercicio As Integer, fechaJunta As Date)
        ' ToLongDateString formats with the current thread culture, so the wording of the date
        ' depends on the machine's regional settings.
        Dim texto As String = "No existen propósitos de negocio que no figuren en balance y que no se haya informado en otras notas de la memoria que ayuden a determinar la posición financiera de la empresa. Las cuentas anuales  del ejercicio " & ejercicio & " han sido formuladas el " & fechaJunta.ToLongDateString & "."
        With documentoXml
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "9139001")
            .WriteElementString("Valor", texto)
            .WriteEndElement() 'Fin de la Clave
        End With
    End Sub

    Private Sub memoriaApartado9(documentoXml As XmlTextWriter)
        ' A fixed text with no data from the company. The vbCrLf breaks are kept inside the Valor
        ' element, and the writer escapes any XML special characters in it.
        Dim texto As String = "No existen aportaciones no dinerarias de negocio a empresas vinculadas." _
            & " No existen operaciones de fusión o escisión no dinerarias de negocio." & vbCrLf _
            & "En el presente ejercicio no procede informar en este apartado por tratarse de operaciones que pertenecen al tráfico ordinario de la empresa y se han efectuado en condiciones normales de mercado, siendo de  escasa importancia cuantitativa y careciendo de relevancia para expresar la imagen fiel del patrimonio, de la situación financiera y de los resultados de la empresa." & vbCrLf _
            & "No se han devengado sueldos, dietas y remuneraciones de cualquier clase en el curso del ejercicio por el personal de alta dirección ni los miembros del órgano de administración." & vbCrLf _
            & "No existen obligaciones contraídas en materia de pensiones o seguros de vida respecto de los miembros actuales o antiguos del órgano de administración y personal de alta dirección." & vbCrLf _
            & "No han existido indemnizaciones por cese en los cargos o pagos basados en instrumentos de patrimonio con el mencionado personal." & vbCrLf _
            & "No han existido anticipos ni créditos concedidos a los miembros del consejo de administración."
        With documentoXml
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "9129001")
            .WriteElementString("Valor", texto)
            .WriteEndElement() 'Fin de la Clave
        End With
    End Sub

    Private Sub memoriaApartado8(documentoXml As XmlTextWriter)
        ' A fixed corporate-tax and other-taxes statement, written under code 9099001 and built
        ' from constant strings only.
        Dim texto As String = "1. Impuestos sobre beneficios " & vbCrLf _
            & "a) No se han producido diferencias temporarias imponibles ni deducibles al cierre del ejercicio. " & vbCrLf _
            & "b) No se han dotado créditos por bases imponibles negativas pendientes de compensar en el presente ejercicio. " & vbCrLf _
            & "c) No se aplica en el ejercicio ningún incentivo fiscal, al no cumplir los requisitos. " & vbCrLf _
            & "d) No existen provisiones derivadas del impuesto sobre beneficios, así como no hay ninguna contingencia de carácter fiscal ni acontecimientos posteriores al cierre que supongan una modificación de la normativa fiscal que afecta a los activos y pasivos fiscales registrados. La presente liquidación fiscal se considera provisional en tanto en cuanto se encuentra en periodo de prescripción sujeto a posible comprobación. " & vbCrLf _
            & "Los administradores  no tienen conocimiento sobre acontecimientos posteriores al cierre que supongan una modificación de la normativa fiscal que afecta a los activos y pasivos fiscales registrados." & vbCrLf & vbCrLf _
            & "2. Otros tributos " & vbCrLf _
            & "No se consideran definitivas las declaraciones hasta su prescripción o aceptación por las autoridades fiscales."
        With documentoXml
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "9099001")
            .WriteElementString("Valor", texto)
            .WriteEndElement() 'Fin de la Clave
        End With
    End Sub

    Private Sub memoriaApartado7(documentoXml As XmlTextWriter)
        ' A fixed statement on share capital and own shares, written under code 9089001. It reads
        ' no company figures.
        Dim texto As String = "El capital social está constituido por  participaciones de un euro todas de la misma clase y valor nominal." & vbCrLf _
            & "Se encuentra totalmente suscrito y desembolsado" & vbCrLf & vbCrLf _
            & "1.  No hay restricciones a la distribución de dividendos y a la disponibilidad de las reservas." & vbCrLf & vbCrLf _
            & "La sociedad no ha realizado durante el presente ejercicio operación alguna sobre acciones o participaciones propias." & vbCrLf _
            & "La sociedad no ha adquirido nunca y no posee participaciones o acciones propias de ningún tipo." & vbCrLf _
            & "No hay acciones propias adquiridas por terceros que actúen por cuenta de la propia sociedad. No existen acciones propias aceptadas en garantía y por tanto tampoco existe reserva correspondiente a las acciones propias aceptadas en garantía." & vbCrLf _
            & "No existen otros instrumentos de patrimonio distintos de Capital aceptados en garantía ni reserva correspondiente."
        With documentoXml
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "9089001")
            .WriteElementString("Valor", texto)
            .WriteEndElement() 'Fin de la Clave
        End With
    End Sub

End Module
