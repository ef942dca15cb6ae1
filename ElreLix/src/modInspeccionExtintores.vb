' Builds an inspection report for one `extintor_inspeccionextintores` record and either sends it
' to the printer or exports it to a PDF file. Both entry points run the same three queries: the
' company row picked by the id shown in `frmPrincipal.lbId`, the inspection joined to its client
' site, and the inspection's item rows with their periodicity and concept. They bind the item rows
' as report data and fill the same parameters: logo, company name, CIF, dates, site location,
' observations and company address line. A new `rptInspeccionExtintores` is created on each call
' and closed in a `Finally`, so no report object outlives its call.
Imports System.Drawing.Printing
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Newtonsoft.Json
Imports ElreLix.InformesCrystal

Module modInspeccionExtintores

    ''' <summary>
    ''' A new `PrinterSettings` refers to the system default printer; within this module only
    ''' `imprimirInforme` reads it, to pick where the report prints.
    ''' </summary>
    Dim impresorapredeterminada As New PrinterSettings

    ''' <summary>
    ''' Prints the report for inspection `id`. The company and site queries must each return at
    ''' least one row, because `Rows(0)` on an empty result throws before any report is created.
    ''' Parameters are all set after `SetDataSource` and before `PrintToPrinter`, so the printed
    ''' copy carries every value.
    ''' </summary>
    Friend Sub imprimirInforme(id As Integer)

        ' The company is chosen by the text of `frmPrincipal.lbId` converted with `CInt`, so that
        ' label must hold a whole number or the conversion throws.
        Dim drDatosEmpresa As DataRow = consultar("SELECT * FROM empresas WHERE id=" & CInt(frmPrincipal.lbId.Text) & "", bdComunServer).Rows(0)

        ' The join adds the client site's columns to the inspection row, so later lookups such as
        ' `idactividad`, `via` or `pais` come from the site.
        Dim drClienteLocal As DataRow = consultar("SELECT * FROM extintor_inspeccionextintores JOIN ing_clientes_locales ON extintor_inspeccionextintores.idclientelocal=ing_clientes_locales.id WHERE extintor_inspeccionextintores.id=" & id & " ", bdEmpresaServer).Rows(0)
        ' One row per inspection item of this inspection, each carrying its configured
        ' `periodicidad` and `concepto` plus the `si`, `na` and `no` values; this table is the
        ' report's data source.
        Dim dtDatos As DataTable = consultar("SELECT extintor_conf_informeinspeccionpartidas.periodicidad, extintor_conf_informeinspeccionpartidas.concepto, extintor_inspeccionextintorespartidas.si, extintor_inspeccionextintorespartidas.na, extintor_inspeccionextintorespartidas.no FROM extintor_inspeccionextintorespartidas JOIN extintor_conf_informeinspeccionpartidas ON extintor_inspeccionextintorespartidas.idinformeinspeccionpartidas=extintor_conf_informeinspeccionpartidas.id WHERE extintor_inspeccionextintorespartidas.idinspeccionextintores=" & id & "", bdEmpresaServer)

        ' Created before `Try` so that the `Finally` can always close it; if a query above throws,
        ' no report exists yet and nothing needs closing.
        Dim report As New rptInspeccionExtintores
        Try

        report.SetDataSource(dtDatos)

        ' The logo depends on the site's activity: `idactividad` goes to `obtenerLogo` and its
        ' result fills the `img` parameter.
        report.SetParameterValue("img", obtenerLogo(drClienteLocal.Item("idactividad")))

        Dim cif As String = drDatosEmpresa.Item("cif")
        ' Reading `reg_industrial` by name throws if the column is absent from the company table;
        ' the exception is swallowed, and the CIF is then shown alone.
        Try
            cif = cif & " / Nº Registro Industrial: " & drDatosEmpresa.Item("reg_industrial")
        Catch ex As Exception

        End Try

        '**MODIFICADO PARA IMPRIMIR LA DIRECCION COMPLETA SI EXISTE, COD POSTAL, POBLACION, PROVINCIA Y PAIS**
        Dim loc As String = ""
        Dim dir As String = ""

        'Parametros del resporte
        report.SetParameterValue("prmNombreEmpresa", drDatosEmpresa.Item("nombre"))
        report.SetParameterValue("prmCifEmpresa", cif)
        ' Each date parameter gets the stored value, or an empty string when the column holds
        ' `DBNull`, so every parameter is set whether or not the date exists.
        If Not IsDBNull(drClienteLocal.Item("fechamarcha")) Then
            report.SetParameterValue("prmFechaMarcha", drClienteLocal.Item("fechamarcha"))
        Else
            report.SetParameterValue("prmFechaMarcha", "")
        End If
        If Not IsDBNull(drClienteLocal.Item("fecharevision")) Then
            report.SetParameterValue("prmFechaRevision", drClienteLocal.Item("fecharevision"))
        Else
            report.SetParameterValue("prmFechaRevision", "")
        End If
        If Not IsDBNull(drClienteLocal.Item("fecharevisionanual")) Then
            report.SetParameterValue("prmFechaRevisionAnual", drClienteLocal.Item("fecharevisionanual"))
        Else
            report.SetParameterValue("prmFechaRevisionAnual", "")
        End If
        If Not IsDBNull(drClienteLocal.Item("fecharevisiontrimestral")) Then
            report.SetParameterValue("prmFechaRevisionTrimestral", drClienteLocal.Item("fecharevisiontrimestral"))
        Else
            report.SetParameterValue("prmFechaRevisionTrimestral", "")
        End If


        loc = ""
        ' The location line starts with the trade name and appends only non-empty parts. Example:
        ' `N`, via `V`, direccion `D`, numero `5`, piso `2`, puerta `A`, codigopostal `28001`,
        ' poblacion `P`, provincia `R`, pais `ESPAÑA` gives "N - V D, 5 - 2A - 28001 P (R)".
        loc = loc & drClienteLocal.Item("nombrecomercial")
        If drClienteLocal.Item("via") <> "" Then
            loc = loc & " - " & drClienteLocal.Item("via")
        End If
        If drClienteLocal.Item("direccion") <> "" Then
            loc = loc & " " & drClienteLocal.Item("direccion")
        End If
        If drClienteLocal.Item("numero") <> "" Then
            loc = loc & ", " & drClienteLocal.Item("numero")
        End If
        If drClienteLocal.Item("escalera") <> "" Then
            loc = loc & " Esc:" & drClienteLocal.Item("escalera")
        End If
        If drClienteLocal.Item("piso") <> "" Then
            loc = loc & " - " & drClienteLocal.Item("piso")
        End If
        If drClienteLocal.Item("puerta") <> "" Then
            ' The door is appended with no separator, so it reads directly after the floor, as in
            ' "2A".
            loc = loc & drClienteLocal.Item("puerta")
        End If
        If drClienteLocal.Item("codigopostal") <> "" Then
            loc = loc & " - " & drClienteLocal.Item("codigopostal")
        End If
        If drClienteLocal.Item("poblacion") <> "" Then
            loc = loc & " " & drClienteLocal.Item("poblacion")
        End If
        If drClienteLocal.Item("provincia") <> "" Then
            loc = loc & " (" & drClienteLocal.Item("provincia") & ")"
        End If
        ' The country is added only when it is non-empty and differs from `ESPAÑA`, so sites in
        ' that country show no country name.
        If drClienteLocal.Item("pais") <> "" And drClienteLocal.Item("pais") <> "ESPAÑA" Then
            loc = loc & " " & drClienteLocal.Item("pais")
        End If

        report.SetParameterValue("prmLocalizacionInstalacion", loc)

        ' Observations are passed straight from the site row, with no `DBNull` substitution as the
        ' dates have.
        report.SetParameterValue("prmObservaciones", drClienteLocal.Item("observaciones"))

        ' The company address line puts a space after every non-empty part, with "- " before the
        ' postal code, phones, fax and email. Example: via `V`, direccion `D`, numero `5`,
        ' codigopostal `28001`, poblacion `P`, telefono `900` gives "V D 5 - 28001 P - Tefl.: 900
        ' " with a trailing space. Unlike the site line, the country is added whenever it is
        ' non-empty.
        dir = ""
        If drDatosEmpresa.Item("via") <> "" Then
            dir = dir & drDatosEmpresa.Item("via") & " "
        End If
        If drDatosEmpresa.Item("direccion") <> "" Then
            dir = dir & drDatosEmpresa.Item("direccion") & " "
        End If
        If drDatosEmpresa.Item("numero") <> "" Then
            dir = dir & drDatosEmpresa.Item("numero") & " "
        End If
        If drDatosEmpresa.Item("escalera") <> "" Then
            dir = dir & drDatosEmpresa.Item("escalera") & " "
        End If
        If drDatosEmpresa.Item("piso") <> "" Then
            dir = dir & drDatosEmpresa.Item("piso") & " "
        End If
        If drDatosEmpresa.Item("puerta") <> "" Then
            dir = dir & drDatosEmpresa.Item("puerta") & " "
        End If
        If drDatosEmpresa.Item("codigopostal") <> "" Then
            dir = dir & "- " & drDatosEmpresa.Item("codigopostal") & " "
        End If
        If drDatosEmpresa.Item("poblacion") <> "" Then
            dir = dir & drDatosEmpresa.Item("poblacion") & " "
        End If
        If drDatosEmpresa.Item("provincia") <> "" Then
            dir = dir & "(" & drDatosEmpresa.Item("provincia") & ") "
        End If
        If drDatosEmpresa.Item("pais") <> "" Then
            dir = dir & drDatosEmpresa.Item("pais") & " "
        End If
        If drDatosEmpresa.Item("telefono") <> "" Then
            dir = dir & "- Tefl.: " & drDatosEmpresa.Item("telefono") & " "
        End If
        If drDatosEmpresa.Item("telefono2") <> "" Then
            dir = dir & "- " & drDatosEmpresa.Item("telefono2") & " "
        End If
        If drDatosEmpresa.Item("fax") <> "" Then
            dir = dir & "- Fax: " & drDatosEmpresa.Item("fax") & " "
        End If
        If drDatosEmpresa.Item("email") <> "" Then
            dir = dir & "- Email: " & drDatosEmpresa.Item("email") & " "
        End If
        report.SetParameterValue("prmDireccionEmpresa", dir)

        ' The printer name must be set before `PrintToPrinter`, since printing goes to whatever
        ' name `PrintOptions` holds at that moment.
        report.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        report.PrintToPrinter(1, False, 0, 0)

        Finally
        ' Runs whether printing succeeds or throws, releasing the report opened for this call.
        report.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Same queries and parameters as `imprimirInforme`, but the report is written as a PDF to
    ''' `ruta` instead of being printed. `id` arrives as a string and is converted with `CInt` in
    ''' each query, so non-numeric text throws before any report is created.
    ''' </summary>
    Friend Sub imprimirInformePdf(id As String, ruta As String)

        Dim destOptions As New DiskFileDestinationOptions()
        Dim rtfFormatOptions As New PdfRtfWordFormatOptions()

        ' Company chosen from `frmPrincipal.lbId` exactly as in `imprimirInforme`.
        Dim drDatosEmpresa As DataRow = consultar("SELECT * FROM empresas WHERE id=" & CInt(frmPrincipal.lbId.Text) & "", bdComunServer).Rows(0)

        Dim drClienteLocal As DataRow = consultar("SELECT * FROM extintor_inspeccionextintores JOIN ing_clientes_locales ON extintor_inspeccionextintores.idclientelocal=ing_clientes_locales.id WHERE extintor_inspeccionextintores.id=" & CInt(id) & " ", bdEmpresaServer).Rows(0)
        Dim dtDatos As DataTable = consultar("SELECT extintor_conf_informeinspeccionpartidas.periodicidad, extintor_conf_informeinspeccionpartidas.concepto, extintor_inspeccionextintorespartidas.si, extintor_inspeccionextintorespartidas.na, extintor_inspeccionextintorespartidas.no FROM extintor_inspeccionextintorespartidas JOIN extintor_conf_informeinspeccionpartidas ON extintor_inspeccionextintorespartidas.idinformeinspeccionpartidas=extintor_conf_informeinspeccionpartidas.id WHERE extintor_inspeccionextintorespartidas.idinspeccionextintores=" & CInt(id) & "", bdEmpresaServer)

        Dim report As New rptInspeccionExtintores
        Try

        report.SetDataSource(dtDatos)

        report.SetParameterValue("img", obtenerLogo(drClienteLocal.Item("idactividad")))

        Dim cif As String = drDatosEmpresa.Item("cif")
        Try
            cif = cif & " / Nº Registro Industrial: " & drDatosEmpresa.Item("reg_industrial")
        Catch ex As Exception

        End Try

        '**MODIFICADO PARA IMPRIMIR LA DIRECCION COMPLETA SI EXISTE, COD POSTAL, POBLACION, PROVINCIA Y PAIS**
        Dim loc As String = ""
        Dim dir As String = ""

        'Parametros del resporte
        report.SetParameterValue("prmNombreEmpresa", drDatosEmpresa.Item("nombre"))
        report.SetParameterValue("prmCifEmpresa", cif)
        If Not IsDBNull(drClienteLocal.Item("fechamarcha")) Then
            report.SetParameterValue("prmFechaMarcha", drClienteLocal.Item("fechamarcha"))
        Else
            report.SetParameterValue("prmFechaMarcha", "")
        End If
        If Not IsDBNull(drClienteLocal.Item("fecharevision")) Then
            report.SetParameterValue("prmFechaRevision", drClienteLocal.Item("fecharevision"))
        Else
            report.SetParameterValue("prmFechaRevision", "")
        End If
        If Not IsDBNull(drClienteLocal.Item("fecharevisionanual")) Then
            report.SetParameterValue("prmFechaRevisionAnual", drClienteLocal.Item("fecharevisionanual"))
        Else
            report.SetParameterValue("prmFechaRevisionAnual", "")
        End If
        If Not IsDBNull(drClienteLocal.Item("fecharevisiontrimestral")) Then
            report.SetParameterValue("prmFechaRevisionTrimestral", drClienteLocal.Item("fecharevisiontrimestral"))
        Else
            report.SetParameterValue("prmFechaRevisionTrimestral", "")
        End If


        loc = ""
        loc = loc & drClienteLocal.Item("nombrecomercial")
        If drClienteLocal.Item("via") <> "" Then
            loc = loc & " - " & drClienteLocal.Item("via")
        End If
        If drClienteLocal.Item("direccion") <> "" Then
            loc = loc & " " & drClienteLocal.Item("direccion")
        End If
        If drClienteLocal.Item("numero") <> "" Then
            loc = loc & ", " & drClienteLocal.Item("numero")
        End If
        If drClienteLocal.Item("escalera") <> "" Then
            loc = loc & " Esc:" & drClienteLocal.Item("escalera")
        End If
        If drClienteLocal.Item("piso") <> "" Then
            loc = loc & " - " & drClienteLocal.Item("piso")
        End If
        If drClienteLocal.Item("puerta") <> "" Then
            loc = loc & drClienteLocal.Item("puerta")
        End If
        If drClienteLocal.Item("codigopostal") <> "" Then
            loc = loc & " - " & drClienteLocal.Item("codigopostal")
        End If
        If drClienteLocal.Item("poblacion") <> "" Then
            loc = loc & " " & drClienteLocal.Item("poblacion")
        End If
        If drClienteLocal.Item("provincia") <> "" Then
            loc = loc & " (" & drClienteLocal.Item("provincia") & ")"
        End If
        If drClienteLocal.Item("pais") <> "" And drClienteLocal.Item("pais") <> "ESPAÑA" Then
            loc = loc & " " & drClienteLocal.Item("pais")
        End If

        report.SetParameterValue("prmLocalizacionInstalacion", loc)

        report.SetParameterValue("prmObservaciones", drClienteLocal.Item("observaciones"))

        dir = ""
        If drDatosEmpresa.Item("via") <> "" Then
            dir = dir & drDatosEmpresa.Item("via") & " "
        End If
        If drDatosEmpresa.Item("direccion") <> "" Then
            dir = dir & drDatosEmpresa.Item("direccion") & " "
        End If
        If drDatosEmpresa.Item("numero") <> "" Then
            dir = dir & drDatosEmpresa.Item("numero") & " "
        End If
        If drDatosEmpresa.Item("escalera") <> "" Then
            dir = dir & drDatosEmpresa.Item("escalera") & " "
        End If
        If drDatosEmpresa.Item("piso") <> "" Then
            dir = dir & drDatosEmpresa.Item("piso") & " "
        End If
        If drDatosEmpresa.Item("puerta") <> "" Then
            dir = dir & drDatosEmpresa.Item("puerta") & " "
        End If
        If drDatosEmpresa.Item("codigopostal") <> "" Then
            dir = dir & "- " & drDatosEmpresa.Item("codigopostal") & " "
        End If
        If drDatosEmpresa.Item("poblacion") <> "" Then
            dir = dir & drDatosEmpresa.Item("poblacion") & " "
        End If
        If drDatosEmpresa.Item("provincia") <> "" Then
            dir = dir & "(" & drDatosEmpresa.Item("provincia") & ") "
        End If
        If drDatosEmpresa.Item("pais") <> "" Then
            dir = dir & drDatosEmpresa.Item("pais") & " "
        End If
        If drDatosEmpresa.Item("telefono") <> "" Then
            dir = dir & "- Tefl.: " & drDatosEmpresa.Item("telefono") & " "
        End If
        If drDatosEmpresa.Item("telefono2") <> "" Then
            dir = dir & "- " & drDatosEmpresa.Item("telefono2") & " "
        End If
        If drDatosEmpresa.Item("fax") <> "" Then
            dir = dir & "- Fax: " & drDatosEmpresa.Item("fax") & " "
        End If
        If drDatosEmpresa.Item("email") <> "" Then
            dir = dir & "- Email: " & drDatosEmpresa.Item("email") & " "
        End If
        report.SetParameterValue("prmDireccionEmpresa", dir)

        ' The target file path is set on the disk destination options, which are attached to the
        ' report's export options below.
        destOptions.DiskFileName = ruta

        With report.ExportOptions
            .DestinationOptions = destOptions
            ' Format and destination together make `Export` write a PDF file to `ruta`; all three
            ' export settings must be assigned before `Export` is called.
            .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
            .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile
        End With


        report.Export()
        Finally
        ' Closes the report even if the export throws, so each call leaves no report open.
        report.Close()
        End Try

    End Sub

End Module

''' <summary>
''' Report type used by both methods above; its constructor hands the base class the file name
''' `rptInspeccionExtintores.rpt`, and each `New` makes a separate instance that the caller closes.
''' </summary>
Public Class rptInspeccionExtintores
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptInspeccionExtintores.rpt")
    End Sub
End Class

''' <summary>
''' `ToolboxItem(False)` keeps this component out of the designer toolbox; it adds no members to
''' `Component`.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptInspeccionExtintores
    Inherits System.ComponentModel.Component
End Class
