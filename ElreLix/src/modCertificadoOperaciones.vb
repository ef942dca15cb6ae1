' Builds the extinguisher operations certificate report (rptCertificadoOperaciones) for one
' certificate id, then either prints it or exports it as a PDF file. Both entry points run the
' same sequence. They load the company row from the common database, then the certificate joined
' with its client site, the technician, the client and the product lines. Next they bind the lines
' as the report's data source and fill the report parameters from those rows. The two differ only
' in the prmIngeniero text and in the output step. The one piece of module-level state is the
' printer settings object, which only the printing path reads.
Imports System.Drawing.Printing
Imports ElreLix.InformesCrystal

Module modCertificadoOperaciones
    ''' <summary>
    ''' A default-constructed PrinterSettings names the system default printer, so imprimirInforme
    ''' sends its output there; the object is created once for the module.
    ''' </summary>
    Private impresorapredeterminada As New PrinterSettings

    ''' <summary>
    ''' Prints the certificate whose extintor_certificadoOperaciones id is given. The company id is
    ''' read from frmPrincipal.lbId, so that label must hold a valid empresas id. Each Rows(0)
    ''' lookup needs its query to return a row, or an exception is raised before anything is
    ''' printed.
    ''' </summary>
    Friend Sub imprimirInforme(ByVal id As Integer)
        Dim empresa As DataRow = consultar("SELECT * FROM empresas WHERE id=" & frmPrincipal.lbId.Text & "", bdComunServer).Rows(0)
        ' Joins the certificate to its client site, so this row carries every site column besides
        ' fecha, idtecnico and idactividad. The site name and address below, and idcliente for the
        ' client lookup, are read from it.
        Dim orden As DataRow = consultar("SELECT extintor_certificadoOperaciones.fecha, extintor_certificadoOperaciones.idtecnico, extintor_certificadoOperaciones.idactividad, ing_clientes_locales.* FROM extintor_certificadoOperaciones JOIN ing_clientes_locales ON extintor_certificadoOperaciones.idclientelocal=ing_clientes_locales.id WHERE extintor_certificadoOperaciones.id=" & id & "", bdEmpresaServer).Rows(0)
        ' The technician is a worker of rrhh_obreros and may return no rows. The tecnico
        ' block below then leaves the name blank instead of failing.
        Dim table22 As DataTable = consultar("SELECT TRIM(CONCAT(nombre,' ',apellido1,' ',apellido2)) AS nombretecnico, cif AS ciftecnico FROM rrhh_obreros WHERE id=" & orden("idtecnico") & " ", bdEmpresaServer)
        ' idcliente comes from the site columns in orden; this client row supplies the customer
        ' name, address and CIF.
        Dim cliente As DataRow = consultar("SELECT * FROM ing_clientes WHERE id=" & orden("idcliente") & "", bdEmpresaServer).Rows(0)
        ' Certificate lines joined to their products become the report's detail rows; the constant
        ' column ud gives each line a quantity of 1.
        Dim table3 As DataTable = consultar($"SELECT alm_productos.concepto, 1 ud, alm_productos.marca, extintor_certificadoOperacionesPartidas.placa_ubicacion, extintor_certificadoOperacionesPartidas.fabricacion, alm_productos.agente, alm_productos.gas, alm_productos.kg, extintor_certificadoOperacionesPartidas.pph, extintor_certificadoOperacionesPartidas.accion, extintor_certificadoOperacionesPartidas.revision FROM extintor_certificadoOperacionesPartidas JOIN alm_productos ON extintor_certificadoOperacionesPartidas.idproducto=alm_productos.id WHERE extintor_certificadoOperacionesPartidas.idCertificadoOperacion={id}", bdEmpresaServer)
        Dim report As rptCertificadoOperaciones = New rptCertificadoOperaciones
        report.SetDataSource(table3)
        report.SetParameterValue("img", obtenerLogo(orden("idactividad")))
        ' Only when IDLICENCIA equals 35 does firma point to an image file in the application
        ' folder; any other value gets an empty path.
        If IDLICENCIA = 35 Then
            Dim pathString As String = My.Application.Info.DirectoryPath
            report.SetParameterValue("firma", pathString & "\FIRMA_ABC.png")
        Else
            report.SetParameterValue("firma", "")
        End If

        Dim cifEm As String = empresa("cif")
        ' Any exception while appending the industrial registry number is swallowed, so cifEm then
        ' stays as the bare CIF.
        Try
            cifEm += " / " & "Nº Registro Industrial: " & empresa("reg_industrial")
        Catch ex As Exception

        End Try

        report.SetParameterValue("prmNombreEmpresa", empresa("nombre"))
        report.SetParameterValue("prmCifEmpresa", cifEm)
        ' Each non-empty part is appended with one trailing space; the postal code gets a "- "
        ' prefix and the province goes in parentheses. Parts are compared with "" late-bound, so
        ' they must hold text rather than DBNull. Example: via "V", direccion "D", numero "7",
        ' codigopostal "10001", poblacion "P", provincia "R" gives "V D 7 - 10001 P (R) ".
        Dim direc2empresa As String = ""
        If empresa("via") <> "" Then
            direc2empresa += empresa("via") & " "
        End If

        If empresa("direccion") <> "" Then
            direc2empresa += empresa("direccion") & " "
        End If

        If empresa("numero") <> "" Then
            direc2empresa += empresa("numero") & " "
        End If

        If empresa("escalera") <> "" Then
            direc2empresa += empresa("escalera") & " "
        End If

        If empresa("piso") <> "" Then
            direc2empresa += empresa("piso") & " "
        End If

        If empresa("puerta") <> "" Then
            direc2empresa += empresa("puerta") & " "
        End If
        If empresa("codigopostal") <> "" Then
            direc2empresa += "- " & empresa("codigopostal") & " "
        End If

        If empresa("poblacion") <> "" Then
            direc2empresa += empresa("poblacion") & " "
        End If

        If empresa("provincia") <> "" Then
            direc2empresa += "(" & empresa("provincia") & ") "
        End If

        ' The prologue takes direc2empresa as built so far, before the country, phones, fax and
        ' email are appended below. Moving those appends above this call would put contact details
        ' into the prologue. The trailing space produces text such as "(R) , homologada".
        report.SetParameterValue("prmPrologo", "" & empresa("nombre") & " actuando como empresa instaladora y mantenedora de Sistemas de Protección" &
                                 " Contra Incendios, con domicilio en " & direc2empresa & ", homologada por el Ministerio de Industria y" &
                                 " Contraincendios, Real Decreto Energia, con RIGA " & empresa("reg_industrial") & ", siguiendo el Reglamento de" &
                                 " instalaciones de Protección 513/2017, del 22 de Mayo de 2017, informa que se han realizado las operacioens a continuación indicadas:")

        report.SetParameterValue("prmNombreCliente", cliente("nombre"))
        ' The client street line uses its own separators: a space before direccion, ", " before
        ' numero, " Esc:" before escalera and " - " before piso, with puerta appended directly.
        ' Example: via "V", direccion "D", numero "7", piso "2", puerta "B" gives "V D, 7 - 2B";
        ' with via empty the line starts with a space.
        Dim direccliente As String = ""
        If cliente("via") <> "" Then
            direccliente = cliente("via")
        End If
        If cliente("direccion") <> "" Then
            direccliente += " " & cliente("direccion")
        End If
        If cliente("numero") <> "" Then
            direccliente += ", " & cliente("numero")
        End If
        If cliente("escalera") <> "" Then
            direccliente += " Esc:" & cliente("escalera")
        End If
        If cliente("piso") <> "" Then
            direccliente += " - " & cliente("piso")
        End If
        If cliente("puerta") <> "" Then
            direccliente += cliente("puerta")
        End If

        report.SetParameterValue("prmDireccionCliente", direccliente)

        ' Postal code, town and bracketed province, for example "10001 P (R)"; the line starts
        ' with a space when the postal code is empty.
        Dim poblacioncliente As String = ""
        If cliente("codigopostal") <> "" Then
            poblacioncliente = cliente("codigopostal")
        End If
        If cliente("poblacion") <> "" Then
            poblacioncliente += " " & cliente("poblacion")
        End If
        If cliente("provincia") <> "" Then
            poblacioncliente += " (" & cliente("provincia") & ")"
        End If
        report.SetParameterValue("prmPoblacionCliente", poblacioncliente)
        ' The "CIF: " prefix is always printed, even when the client's cif is empty.
        report.SetParameterValue("prmCifCliente", "CIF: " & cliente("cif"))

        ' nombrecomercial and the address columns below come from the site columns in orden, not
        ' from the client row.
        report.SetParameterValue("prmNombreLocal", orden("nombrecomercial"))

        ' Same separators as the client street line, applied to the site address.
        Dim calleLocal As String = ""
        If orden("via") <> "" Then
            calleLocal = orden("via")
        End If
        If orden("direccion") <> "" Then
            calleLocal += " " & orden("direccion")
        End If
        If orden("numero") <> "" Then
            calleLocal += ", " & orden("numero")
        End If
        If orden("escalera") <> "" Then
            calleLocal += " Esc:" & orden("escalera")
        End If
        If orden("piso") <> "" Then
            calleLocal += " - " & orden("piso")
        End If
        If orden("puerta") <> "" Then
            calleLocal += orden("puerta")
        End If
        report.SetParameterValue("prmDireccionLocal", calleLocal)

        Dim poblacionlocal As String = ""
        If orden("codigopostal") <> "" Then
            poblacionlocal = orden("codigopostal")
        End If
        If orden("poblacion") <> "" Then
            poblacionlocal += " " & orden("poblacion")
        End If
        If orden("provincia") <> "" Then
            poblacionlocal += " (" & orden("provincia") & ")"
        End If
        report.SetParameterValue("prmPoblacionLocal", poblacionlocal)

        ' Name and CIF are joined by one space and reused for two parameters; with no technician
        ' row both stay empty.
        Dim tecnico As String = ""
        If table22.Rows.Count > 0 Then
            tecnico = table22(0)("nombretecnico") & " " & table22(0)("ciftecnico")
        End If
        report.SetParameterValue("prmTecnico1", tecnico)
        report.SetParameterValue("prmTrabajorRealizadosPor", tecnico)

        report.SetParameterValue("prmDeclaracionEmpresa", "(*) " & empresa("nombre") & " declara que el técnico indicado está habilitado a todos los" &
                                 " efectos para la realización de las operaciones referidas en el presente certificado")
        ' The custom format pads day and month to two digits; "yyy" prints at least three year
        ' digits, so a four-digit year appears in full. CDate needs fecha to convert to a date.
        report.SetParameterValue("proConocimientoExpedicion", "Todo lo cual ponemos en su conocimiento y se expide el presente certificado en " & empresa("poblacion") & " a " & Format(CDate(orden("fecha")), "dd/MM/yyy") & ".")
        report.SetParameterValue("prmIngeniero", "")
        report.SetParameterValue("prmFirmaEmpresa", empresa("nombre"))
        ' Weekday and month names come from the current culture, because Format is given no
        ' culture here.
        report.SetParameterValue("prmFechaFirma", "En " & empresa("poblacion") & " a " & Format(orden("fecha"), "dddd, d 'de' MMMM 'de' yyyy"))
        ' From here direc2empresa grows into the full company footer. The country comes first with
        ' a trailing space, then the phones, fax and email, each preceded by "- ".
        If empresa("pais") <> "" Then
            direc2empresa += empresa("pais") & " "
        End If
        If empresa("telefono") <> "" Then
            direc2empresa += "- Tefl.: " & empresa("telefono") & " "
        End If
        If empresa("telefono2") <> "" Then
            direc2empresa += "- " & empresa("telefono2") & " "
        End If
        If empresa("fax") <> "" Then
            direc2empresa += "- Fax: " & empresa("fax") & " "
        End If

        If empresa("email") <> "" Then
            direc2empresa += "- Email: " & empresa("email") & " "
        End If
        ' This parameter gets the full string, including the contact details that the prologue
        ' leaves out.
        report.SetParameterValue("prmDireccionEmpresa", direc2empresa)

        Try
            ' Sends one uncollated copy to the default printer; start and end page 0 print all
            ' pages. The Finally block closes the report even if printing throws.
            report.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
            report.PrintToPrinter(1, False, 0, 0)
        Finally
            report.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the same certificate and exports it as a PDF to the file path ruta instead of
    ''' printing. Every step matches imprimirInforme except the prmIngeniero text.
    ''' </summary>
    Friend Sub imprimirInformePdf(ByVal id As Integer, ByVal ruta As String)

        ' diskOpts receives the target path inside the Try below and is then attached to the
        ' report's export options.
        Dim diskOpts As New DiskFileDestinationOptions()
        Dim formatOpts As New PdfRtfWordFormatOptions()

        Dim empresa As DataRow = consultar("SELECT * FROM empresas WHERE id=" & frmPrincipal.lbId.Text & "", bdComunServer).Rows(0)
        Dim orden As DataRow = consultar("SELECT extintor_certificadoOperaciones.fecha, extintor_certificadoOperaciones.idtecnico, extintor_certificadoOperaciones.idactividad, ing_clientes_locales.* FROM extintor_certificadoOperaciones JOIN ing_clientes_locales ON extintor_certificadoOperaciones.idclientelocal=ing_clientes_locales.id WHERE extintor_certificadoOperaciones.id=" & id & "", bdEmpresaServer).Rows(0)
        ' An empty result here is allowed; the tecnico block below falls back to an empty string.
        Dim table22 As DataTable = consultar("SELECT TRIM(CONCAT(nombre,' ',apellido1,' ',apellido2)) AS nombretecnico, cif AS ciftecnico FROM rrhh_obreros WHERE id=" & orden("idtecnico") & " ", bdEmpresaServer)
        Dim cliente As DataRow = consultar("SELECT * FROM ing_clientes WHERE id=" & orden("idcliente") & "", bdEmpresaServer).Rows(0)
        Dim table3 As DataTable = consultar($"SELECT alm_productos.concepto, 1 ud, alm_productos.marca, extintor_certificadoOperacionesPartidas.placa_ubicacion, extintor_certificadoOperacionesPartidas.fabricacion, alm_productos.agente, alm_productos.gas, alm_productos.kg, extintor_certificadoOperacionesPartidas.pph, extintor_certificadoOperacionesPartidas.accion, extintor_certificadoOperacionesPartidas.revision FROM extintor_certificadoOperacionesPartidas JOIN alm_productos ON extintor_certificadoOperacionesPartidas.idproducto=alm_productos.id WHERE extintor_certificadoOperacionesPartidas.idCertificadoOperacion={id}", bdEmpresaServer)
        Dim report As rptCertificadoOperaciones = New rptCertificadoOperaciones
        report.SetDataSource(table3)
        report.SetParameterValue("img", obtenerLogo(orden("idactividad")))
        If IDLICENCIA = 35 Then
            Dim pathString As String = My.Application.Info.DirectoryPath
            report.SetParameterValue("firma", pathString & "\FIRMA_ABC.png")
        Else
            report.SetParameterValue("firma", "")
        End If

        ' The same swallowed-exception rule applies: a failure to append the registry number
        ' leaves cifEm as the bare CIF.
        Dim cifEm As String = empresa("cif")
        Try
            cifEm += " / " & "Nº Registro Industrial: " & empresa("reg_industrial")
        Catch ex As Exception

        End Try

        report.SetParameterValue("prmNombreEmpresa", empresa("nombre"))
        report.SetParameterValue("prmCifEmpresa", cifEm)
        Dim direc2empresa As String = ""
        If empresa("via") <> "" Then
            direc2empresa += empresa("via") & " "
        End If

        If empresa("direccion") <> "" Then
            direc2empresa += empresa("direccion") & " "
        End If

        If empresa("numero") <> "" Then
            direc2empresa += empresa("numero") & " "
        End If

        If empresa("escalera") <> "" Then
            direc2empresa += empresa("escalera") & " "
        End If

        If empresa("piso") <> "" Then
            direc2empresa += empresa("piso") & " "
        End If

        If empresa("puerta") <> "" Then
            direc2empresa += empresa("puerta") & " "
        End If
        If empresa("codigopostal") <> "" Then
            direc2empresa += "- " & empresa("codigopostal") & " "
        End If

        If empresa("poblacion") <> "" Then
            direc2empresa += empresa("poblacion") & " "
        End If

        If empresa("provincia") <> "" Then
            direc2empresa += "(" & empresa("provincia") & ") "
        End If

        ' As in the printed version, the prologue uses the address before the contact details are
        ' appended further down.
        report.SetParameterValue("prmPrologo", "" & empresa("nombre") & " actuando como empresa instaladora y mantenedora de Sistemas de Protección" &
                                 " Contra Incendios, con domicilio en " & direc2empresa & ", homologada por el Ministerio de Industria y" &
                                 " Contraincendios, Real Decreto Energia, con RIGA " & empresa("reg_industrial") & ", siguiendo el Reglamento de" &
                                 " instalaciones de Protección 513/2017, del 22 de Mayo de 2017, informa que se han realizado las operacioens a continuación indicadas:")

        report.SetParameterValue("prmNombreCliente", cliente("nombre"))
        Dim direccliente As String = ""
        If cliente("via") <> "" Then
            direccliente = cliente("via")
        End If
        If cliente("direccion") <> "" Then
            direccliente += " " & cliente("direccion")
        End If
        If cliente("numero") <> "" Then
            direccliente += ", " & cliente("numero")
        End If
        If cliente("escalera") <> "" Then
            direccliente += " Esc:" & cliente("escalera")
        End If
        If cliente("piso") <> "" Then
            direccliente += " - " & cliente("piso")
        End If
        If cliente("puerta") <> "" Then
            direccliente += cliente("puerta")
        End If

        report.SetParameterValue("prmDireccionCliente", direccliente)

        Dim poblacioncliente As String = ""
        If cliente("codigopostal") <> "" Then
            poblacioncliente = cliente("codigopostal")
        End If
        If cliente("poblacion") <> "" Then
            poblacioncliente += " " & cliente("poblacion")
        End If
        If cliente("provincia") <> "" Then
            poblacioncliente += " (" & cliente("provincia") & ")"
        End If
        report.SetParameterValue("prmPoblacionCliente", poblacioncliente)
        report.SetParameterValue("prmCifCliente", "CIF: " & cliente("cif"))

        report.SetParameterValue("prmNombreLocal", orden("nombrecomercial"))

        Dim calleLocal As String = ""
        If orden("via") <> "" Then
            calleLocal = orden("via")
        End If
        If orden("direccion") <> "" Then
            calleLocal += " " & orden("direccion")
        End If
        If orden("numero") <> "" Then
            calleLocal += ", " & orden("numero")
        End If
        If orden("escalera") <> "" Then
            calleLocal += " Esc:" & orden("escalera")
        End If
        If orden("piso") <> "" Then
            calleLocal += " - " & orden("piso")
        End If
        If orden("puerta") <> "" Then
            calleLocal += orden("puerta")
        End If
        report.SetParameterValue("prmDireccionLocal", calleLocal)

        Dim poblacionlocal As String = ""
        If orden("codigopostal") <> "" Then
            poblacionlocal = orden("codigopostal")
        End If
        If orden("poblacion") <> "" Then
            poblacionlocal += " " & orden("poblacion")
        End If
        If orden("provincia") <> "" Then
            poblacionlocal += " (" & orden("provincia") & ")"
        End If
        report.SetParameterValue("prmPoblacionLocal", poblacionlocal)

        Dim tecnico As String = ""
        If table22.Rows.Count > 0 Then
            tecnico = table22(0)("nombretecnico") & " " & table22(0)("ciftecnico")
        End If
        report.SetParameterValue("prmTecnico1", tecnico)
        report.SetParameterValue("prmTrabajorRealizadosPor", tecnico)

        report.SetParameterValue("prmDeclaracionEmpresa", "(*) " & empresa("nombre") & " declara que el técnico indicado está habilitado a todos los" &
                                 " efectos para la realización de las operaciones referidas en el presente certificado")
        report.SetParameterValue("proConocimientoExpedicion", "Todo lo cual ponemos en su conocimiento y se expide el presente certificado en " & empresa("poblacion") & " a " & Format(CDate(orden("fecha")), "dd/MM/yyy") & ".")
        ' Unlike the printed version, the PDF fills prmIngeniero with an engineer caption on
        ' separate lines, with a blank gap after "Colegiado nº".
        report.SetParameterValue("prmIngeniero", vbCrLf & "Ingeniero industrial" & vbCrLf & "Colegiado nº         de ICOIIG")
        report.SetParameterValue("prmFirmaEmpresa", empresa("nombre"))
        report.SetParameterValue("prmFechaFirma", "En " & empresa("poblacion") & " a " & Format(orden("fecha"), "dddd, d 'de' MMMM 'de' yyyy"))
        ' Appending country and contact data only after the prologue keeps them out of it;
        ' prmDireccionEmpresa gets the longer string.
        If empresa("pais") <> "" Then
            direc2empresa += empresa("pais") & " "
        End If
        If empresa("telefono") <> "" Then
            direc2empresa += "- Tefl.: " & empresa("telefono") & " "
        End If
        If empresa("telefono2") <> "" Then
            direc2empresa += "- " & empresa("telefono2") & " "
        End If
        If empresa("fax") <> "" Then
            direc2empresa += "- Fax: " & empresa("fax") & " "
        End If

        If empresa("email") <> "" Then
            direc2empresa += "- Email: " & empresa("email") & " "
        End If
        report.SetParameterValue("prmDireccionEmpresa", direc2empresa)

        Try
            ' ruta is the file the export writes; the options set PDF format and a disk
            ' destination. The Finally block closes the report whether or not Export succeeds.
            diskOpts.DiskFileName = ruta

            With report.ExportOptions
                .DestinationOptions = diskOpts
                .ExportFormatType = ExportFormatType.PortableDocFormat
                .ExportDestinationType = ExportDestinationType.DiskFile
            End With

            report.Export()
        Finally
            report.Close()
        End Try

    End Sub


End Module
