' Produces a mechanics work order from database rows, either printed or exported as PDF. The two
' public entry points, imprimirOrdenTrabajo and pdfOrdenTrabajo, each call documentoOrdenTrabajo
' to get a filled report, send it to its output, and close it in a Finally block.
' documentoOrdenTrabajo reads the order, its client, its vehicle, and its service and material
' lines. It formats the client and company data into strings and passes them to the report as
' parameters, while the line tables feed two subreports. Company data comes from RWEMPRESA and
' from frmPrincipal's labels, not from these queries.
Imports ElreLix.InformesCrystal
Module modOrdenTrabajoMecanica

    ''' <summary>
    ''' This is created once, when the module is first used, so it holds whichever printer was the
    ''' system default at that moment. If the default printer changes later, imprimirOrdenTrabajo
    ''' keeps printing to the earlier one.
    ''' </summary>
    Private impresorapredeterminada As New System.Drawing.Printing.PrinterSettings()

    ''' <summary>
    ''' Prints one order to the stored printer.
    ''' </summary>
    Friend Sub imprimirOrdenTrabajo(ByVal idOrdenTrabajo As Integer)
        Dim documento = documentoOrdenTrabajo(idOrdenTrabajo)
        Try
            documento.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
            documento.PrintToPrinter(1, False, 0, 0)
        Finally
            ' Runs in Finally, so the report is closed even when printing throws.
            documento.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Exports the order as a PDF to ruta, which is a full file name rather than a folder. The
    ''' export options must be set on the report before Export is called. Close runs in Finally, so
    ''' a failed export still closes the report.
    ''' </summary>
    Friend Sub pdfOrdenTrabajo(ByVal idOrdenTrabajo As Integer, ByVal ruta As String)
        Dim opcionesSalida As DiskFileDestinationOptions = New DiskFileDestinationOptions()
        Dim exportOpciones1 As PdfRtfWordFormatOptions = New PdfRtfWordFormatOptions()
        Dim documento = documentoOrdenTrabajo(idOrdenTrabajo)
        opcionesSalida.DiskFileName = ruta
        With documento.ExportOptions
            .DestinationOptions = opcionesSalida
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
        End With
        Try
            documento.Export()
        Finally
            documento.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the report for one order and returns it open, so the caller must close it. The order
    ''' and client rows are read with Rows.Item(0), so both the order id and its client must exist.
    ''' The vehicle is optional.
    ''' </summary>
    Private Function documentoOrdenTrabajo(ByVal idOrdenTrabajo As Integer)
        Dim rwOrden = consultar("SELECT * FROM ing_ordenestrabajo WHERE id =" & idOrdenTrabajo & "", bdEmpresaServer).Rows.Item(0)
        Dim rwCliente = consultar("SELECT * FROM ing_clientes WHERE id=" & rwOrden("idcliente") & "", bdEmpresaServer).Rows.Item(0)
        Dim dtVehiculo = consultar("SELECT * FROM ing_clientes_vehiculos WHERE id=" & rwOrden("idVehiculo") & "", bdEmpresaServer)
        Dim dtOrdenes = consultar("SELECT * FROM ing_ordenestrabajoOrden WHERE idOrdenTrabajo = " & idOrdenTrabajo & "", bdEmpresaServer)
        Dim dtMateriales = consultar("SELECT * FROM ing_ordenestrabajoMateriales WHERE idOrdenTrabajo = " & idOrdenTrabajo & "", bdEmpresaServer)

        ' Number and series are joined with no separator, e.g. numero 15 and serie A give 15A.
        Dim numero As String = rwOrden("numero") & rwOrden("serie")
        Dim Fecha As String = rwOrden("fecha")
        Dim nomCliente As String = (rwCliente("nombre") & " " & rwCliente("apellido1") & " " & rwCliente("apellido2")).ToString.Trim
        ' Each client address part is added only when it is neither DBNull nor empty. Example: via
        ' C/, direccion Mayor, numero 5, escalera A, piso 2 and puerta B give "C/ Mayor, 5 Esc:A -
        ' 2B".
        Dim direccionCliente As String = ""
        If Not IsDBNull(rwCliente("via")) AndAlso rwCliente("via") <> "" Then
            direccionCliente = rwCliente("via")
        End If
        If Not IsDBNull(rwCliente("direccion")) AndAlso rwCliente("direccion") <> "" Then
            direccionCliente = direccionCliente & " " & rwCliente("direccion")
        End If
        If Not IsDBNull(rwCliente("numero")) AndAlso rwCliente("numero") <> "" Then
            direccionCliente = direccionCliente & ", " & rwCliente("numero")
        End If
        If Not IsDBNull(rwCliente("escalera")) AndAlso rwCliente("escalera") <> "" Then
            direccionCliente = direccionCliente & " Esc:" & rwCliente("escalera")
        End If
        If Not IsDBNull(rwCliente("piso")) AndAlso rwCliente("piso") <> "" Then
            direccionCliente = direccionCliente & " - " & rwCliente("piso")
        End If
        If Not IsDBNull(rwCliente("puerta")) AndAlso rwCliente("puerta") <> "" Then
            direccionCliente = direccionCliente & rwCliente("puerta")
        End If


        ' Builds the postal line, e.g. 28001, Madrid and provincia Madrid give "28001 Madrid
        ' (Madrid)". The country is appended only when it differs from ESPAÑA, so Spanish clients
        ' show no country.
        Dim poblacionCliente As String = ""
        If Not IsDBNull(rwCliente("codigopostal")) AndAlso rwCliente("codigopostal") <> "" Then
            poblacionCliente = rwCliente("codigopostal")
        End If
        If Not IsDBNull(rwCliente("poblacion")) AndAlso rwCliente("poblacion") <> "" Then
            poblacionCliente = poblacionCliente & " " & rwCliente("poblacion")
        End If
        If Not IsDBNull(rwCliente("provincia")) AndAlso rwCliente("provincia") <> "" Then
            poblacionCliente = poblacionCliente & " (" & rwCliente("provincia") & ")"
        End If
        If Not IsDBNull(rwCliente("pais")) AndAlso rwCliente("pais") <> "" AndAlso rwCliente("pais") <> "ESPAÑA" Then
            poblacionCliente = poblacionCliente & " " & rwCliente("pais")
        End If


        Dim cifCliente As String = rwCliente("cif")
        Dim matrVehiculoCliente As String = ""
        Dim marcaModelVehiculo As String = ""
        Dim bastidor As String = ""
        ' When the vehicle query returns no row, plate, make/model and chassis all stay empty.
        If dtVehiculo.Rows.Count > 0 Then
            matrVehiculoCliente = dtVehiculo.Rows.Item(0)("matricula")
            marcaModelVehiculo = (dtVehiculo.Rows.Item(0)("marca") & " " & dtVehiculo.Rows.Item(0)("modelo")).ToString.Trim
            bastidor = dtVehiculo.Rows.Item(0)("bastidor")
        End If
        Dim Kilometros As String = rwOrden("kilometros")

        ' FormatNumber is called with its defaults, so regional settings decide the decimals and
        ' grouping. The same total can therefore print differently on machines with different
        ' cultures.
        Dim totalServicios As String = FormatNumber(rwOrden("totalServicios"))
        Dim totalMateriales As String = FormatNumber(rwOrden("totalMateriales"))
        Dim total As String = FormatNumber(rwOrden("total"))
        Dim Leyenda As String = ""
        ' Leyenda stays empty when the company has no work-order text.
        If Not IsDBNull(RWEMPRESA("especificacionOrdenTrabajo")) Then
            Leyenda = RWEMPRESA("especificacionOrdenTrabajo")
        End If


        ' Follows the client address pattern with two differences. The Trim after direccion drops
        ' the leading space when via is empty, and escalera gets a plain space instead of Esc:.
        Dim direccionEmpresa As String = ""
        If RWEMPRESA("via") <> "" Then
            direccionEmpresa = direccionEmpresa & RWEMPRESA("via")
        End If
        If RWEMPRESA("direccion") <> "" Then
            direccionEmpresa = (direccionEmpresa & " " & RWEMPRESA("direccion")).ToString.Trim
        End If
        If RWEMPRESA("numero") <> "" Then
            direccionEmpresa = direccionEmpresa & ", " & RWEMPRESA("numero")
        End If
        If RWEMPRESA("escalera") <> "" Then
            direccionEmpresa = direccionEmpresa & " " & RWEMPRESA("escalera")
        End If
        If RWEMPRESA("piso") <> "" Then
            direccionEmpresa = direccionEmpresa & " " & RWEMPRESA("piso")
        End If
        If RWEMPRESA("puerta") <> "" Then
            direccionEmpresa = direccionEmpresa & RWEMPRESA("puerta")
        End If
        Dim poblacionEmpresa As String = ""
        If RWEMPRESA("codigopostal") <> "" Then
            poblacionEmpresa = poblacionEmpresa & RWEMPRESA("codigopostal")
        End If
        If RWEMPRESA("poblacion") <> "" Then
            poblacionEmpresa = poblacionEmpresa & " " & RWEMPRESA("poblacion")
        End If
        If RWEMPRESA("provincia") <> "" Then
            poblacionEmpresa = poblacionEmpresa & " (" & RWEMPRESA("provincia") & ")"
        End If
        If RWEMPRESA("pais") <> "" Then
            poblacionEmpresa = poblacionEmpresa & " " & RWEMPRESA("pais")
        End If
        ' Contact parts are joined with "- ", e.g. telefono 911, telefono2 922 and fax 933 give
        ' "Tefl.: 911- 922- Fax: 933".
        Dim telefonoEmpresa As String = ""
        If RWEMPRESA("telefono") <> "" Then
            telefonoEmpresa = telefonoEmpresa & "Tefl.: " & RWEMPRESA("telefono")
        End If
        If RWEMPRESA("telefono2") <> "" Then
            telefonoEmpresa = telefonoEmpresa & "- " & RWEMPRESA("telefono2")
        End If
        If RWEMPRESA("fax") <> "" Then
            telefonoEmpresa = telefonoEmpresa & "- Fax: " & RWEMPRESA("fax")
        End If
        If RWEMPRESA("email") <> "" Then
            telefonoEmpresa = telefonoEmpresa & "- Email: " & RWEMPRESA("email")
        End If
        ' Registry details appear only when provinciaregistro is set. Inside that block, each
        ' filled part and then the registration date (when not DBNull) are appended with " - " and
        ' a label.
        Dim Registro As String = ""
        If RWEMPRESA("provinciaregistro") <> "" Then
            Registro = Registro & RWEMPRESA("provinciaregistro")
            If RWEMPRESA("tomo") <> "" Then
                Registro = Registro & " - Tomo: " & RWEMPRESA("tomo")
            End If
            If RWEMPRESA("libro") <> "" Then
                Registro = Registro & " - Libro: " & RWEMPRESA("libro")
            End If
            If RWEMPRESA("seccion") <> "" Then
                Registro = Registro & " - Sección: " & RWEMPRESA("seccion")
            End If
            If RWEMPRESA("folio") <> "" Then
                Registro = Registro & " - Folio:  " & RWEMPRESA("folio")
            End If
            If RWEMPRESA("hoja") <> "" Then
                Registro = Registro & " - Hoja " & RWEMPRESA("hoja")
            End If
            If RWEMPRESA("inscripcion") <> "" Then
                Registro = Registro & " - Inscripción:  " & RWEMPRESA("inscripcion")
            End If
            Dim fechaRegistro As String = ""
            If Not IsDBNull(RWEMPRESA("fecharegistro")) Then
                fechaRegistro = RWEMPRESA("fecharegistro")
            End If
            If fechaRegistro <> "" Then
                Registro = Registro & " - con fecha:  " & fechaRegistro
            End If
        End If
        ' Subreports are looked up by name, so these names must match the subreports inside
        ' rptOrdenTrabajoMecanica.rpt. Their rows are the order's service lines and material
        ' lines.
        Dim documento As New rptOrdenTrabajoMecanica()
        documento.Subreports("SubOrdenes").SetDataSource(dtOrdenes)
        documento.Subreports("SubMateriales").SetDataSource(dtMateriales)
        ' The logo is chosen by the order's idactividad.
        documento.SetParameterValue("img", obtenerLogo(rwOrden("idactividad")))
        ' Company name and CIF are read from frmPrincipal's labels, not from RWEMPRESA.
        documento.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        documento.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        documento.SetParameterValue("prmNumero", numero)
        documento.SetParameterValue("prmFecha", Fecha)
        'Datos cliente
        documento.SetParameterValue("prmNombreCliente", nomCliente)
        documento.SetParameterValue("prmDireccionCliente", direccionCliente)
        documento.SetParameterValue("prmPoblacionCliente", poblacionCliente)
        ' The label is prefixed here, so an empty cif still prints "CIF: ".
        documento.SetParameterValue("prmCifCliente", "CIF: " & cifCliente)
        documento.SetParameterValue("prmMatriculaVehiculo", matrVehiculoCliente)
        documento.SetParameterValue("prmMarcaModeloVehiculo", marcaModelVehiculo)
        documento.SetParameterValue("prmBastidor", bastidor)
        documento.SetParameterValue("prmKilometrosVehiculo", Kilometros)
        documento.SetParameterValue("prmTotalServicios", totalServicios)
        documento.SetParameterValue("prmTotalMateriales", totalMateriales)
        documento.SetParameterValue("prmTotalReparacion", total)
        documento.SetParameterValue("prmLeyenda", Leyenda)
        documento.SetParameterValue("prmRegistro", Registro)
        ' Address, postal line and contacts are joined with " - " even when one of them is empty,
        ' e.g. an empty phone part leaves a trailing " - ".
        documento.SetParameterValue("prmDireccionEmpresa", direccionEmpresa & " - " & poblacionEmpresa & " - " & telefonoEmpresa)
        Return documento
    End Function
End Module
''' <summary>
''' Report class bound to the file rptOrdenTrabajoMecanica.rpt through the base constructor.
''' documentoOrdenTrabajo creates a new instance on each call.
''' </summary>
Public Class rptOrdenTrabajoMecanica
    Inherits ElreLix.InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptOrdenTrabajoMecanica.rpt")
    End Sub
End Class

''' <summary>
''' ToolboxItem(False) hides this component from the designer toolbox. It declares no members of its
''' own.
''' </summary>
<Global.System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptOrdenTrabajoMecanica
    Inherits System.ComponentModel.Component
End Class
