' Builds a filled report document for one proforma. It first loads the active company, the
' proforma header joined to its activity's numbering settings, the proforma's lines, the client
' and the activity. The company's modeloFactura picks which report class is created and which
' header parameters it gets; an empty or unmatched value falls back to rptProforma. Every layout
' then receives the same shared parameters: the number, the date, client data, up to four tax
' groups, the payment schedule and the legend. The document is returned as an untyped object for
' the caller to show or export.
Imports System.Net.Mail
Imports ElreLix.databaseDataSet
Imports ElreLix.databaseDataSetTableAdapters

Partial Module modIngresos
    '********************************************************************************************************
    'Dataset prororma
    '********************************************************************************************************
    Private Function documentoProforma(ByVal idProforma As Integer)
        ' doc has no declared type, so it can hold whichever report class the Select creates, and
        ' every SetParameterValue call on it is resolved at run time. It stays Nothing until a
        ' layout is chosen, and the fallback check after the Select depends on that.
        Dim doc

        ' Each lookup reads Rows(0) directly, so a missing company, proforma, client or activity
        ' raises an exception instead of producing an empty document. The company and activity
        ' come from bdComunServer; the proforma, its lines and the client come from
        ' bdEmpresaServer.
        Dim drEmpresaActiva As DataRow = modConexionServer.consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA & "", bdComunServer).Rows(0)
        ' The header is joined to empresa_actividades in the schema named by USUARIOSERVIDOR plus
        ' "_god_comun". This brings in digitosNumProforma and serieProforma, which control how
        ' prmNumero is built further down.
        Dim drFactura As DataRow = modConexionServer.consultar("SELECT ing_proformas.*, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.digitosNumProforma, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.serieProforma FROM ing_proformas JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades ON ing_proformas.idactividad=" & USUARIOSERVIDOR & "_god_comun.empresa_actividades.id WHERE ing_proformas.id=" & idProforma & "", bdEmpresaServer).Rows(0)
        ' The lines, sorted by orden, become the report's data source in every layout. The tax
        ' totals are queried separately further down.
        Dim dtPartidas As DataTable = modConexionServer.consultar("SELECT * FROM ing_proformapartidas WHERE idProforma=" & drFactura.Item("id") & "  ORDER BY orden", bdEmpresaServer)
        Dim drCliente As DataRow = modConexionServer.consultar("SELECT * FROM ing_clientes WHERE id=" & drFactura.Item("idcliente") & "", bdEmpresaServer).Rows(0)
        Dim drActividad As DataRow = modConexionServer.consultar("SELECT * FROM empresa_actividades WHERE id= " & drFactura.Item("idactividad") & "", bdComunServer).Rows(0)

        ' The company address adds each field only when it is not empty, and these fields are
        ' compared with "" without an IsDBNull guard. Example: via "C/", direccion "Mayor", numero
        ' "5", piso "2", puerta "A" gives "C/ Mayor, 5 2A". The Trim after direccion removes the
        ' leading space when via is empty.
        Dim direccion As String = ""
        If drEmpresaActiva.Item("via") <> "" Then direccion = direccion & drEmpresaActiva.Item("via")
        If drEmpresaActiva.Item("direccion") <> "" Then direccion = (direccion & " " & drEmpresaActiva.Item("direccion")).ToString.Trim
        If drEmpresaActiva.Item("numero") <> "" Then direccion = direccion & ", " & drEmpresaActiva.Item("numero")
        If drEmpresaActiva.Item("escalera") <> "" Then direccion = direccion & " " & drEmpresaActiva.Item("escalera")
        If drEmpresaActiva.Item("piso") <> "" Then direccion = direccion & " " & drEmpresaActiva.Item("piso")
        If drEmpresaActiva.Item("puerta") <> "" Then direccion = direccion & drEmpresaActiva.Item("puerta")

        ' The postcode and town are not trimmed. Example: codigopostal "28001", poblacion
        ' "Madrid", provincia "Madrid" gives "28001 Madrid (Madrid)". With an empty postcode the
        ' result starts with a space.
        Dim poblacion As String = ""
        If drEmpresaActiva.Item("codigopostal") <> "" Then poblacion = poblacion & drEmpresaActiva.Item("codigopostal")
        If drEmpresaActiva.Item("poblacion") <> "" Then poblacion = poblacion & " " & drEmpresaActiva.Item("poblacion")
        If drEmpresaActiva.Item("provincia") <> "" Then poblacion = poblacion & " (" & drEmpresaActiva.Item("provincia") & ")"
        If drEmpresaActiva.Item("pais") <> "" Then poblacion = poblacion & " " & drEmpresaActiva.Item("pais")

        ' The separator "- " is added before telefono2, fax and email whether or not an earlier
        ' part exists. Example: telefono "911" and fax "912" give "Tefl.: 911- Fax: 912". With
        ' only a fax, the text starts with "- Fax: ".
        Dim telefono As String = ""
        If drEmpresaActiva.Item("telefono") <> "" Then telefono = telefono & "Tefl.: " & drEmpresaActiva.Item("telefono")
        If drEmpresaActiva.Item("telefono2") <> "" Then telefono = telefono & "- " & drEmpresaActiva.Item("telefono2")
        If drEmpresaActiva.Item("fax") <> "" Then telefono = telefono & "- Fax: " & drEmpresaActiva.Item("fax")
        If drEmpresaActiva.Item("email") <> "" Then telefono = telefono & "- Email: " & drEmpresaActiva.Item("email")

        ' The registry text is built only when provinciaregistro is filled. Without it, registro
        ' stays "" even if tomo, folio and the other fields have values.
        Dim registro As String = ""
        If drEmpresaActiva.Item("provinciaregistro") <> "" Then
            registro = registro & drEmpresaActiva.Item("provinciaregistro")
            If drEmpresaActiva.Item("tomo") <> "" Then registro = registro & " - Tomo: " & drEmpresaActiva.Item("tomo")
            If drEmpresaActiva.Item("libro") <> "" Then registro = registro & " - Libro: " & drEmpresaActiva.Item("libro")
            If drEmpresaActiva.Item("seccion") <> "" Then registro = registro & " - Sección: " & drEmpresaActiva.Item("seccion")
            If drEmpresaActiva.Item("folio") <> "" Then registro = registro & " - Folio:  " & drEmpresaActiva.Item("folio")
            If drEmpresaActiva.Item("hoja") <> "" Then registro = registro & " - Hoja " & drEmpresaActiva.Item("hoja")
            If drEmpresaActiva.Item("inscripcion") <> "" Then registro = registro & " - Inscripción:  " & drEmpresaActiva.Item("inscripcion")

            Dim varFecha As String = ""
            ' fecharegistro is the only registry field checked for DBNull. A non-null value is
            ' converted to a string implicitly, so its date format follows the current regional
            ' settings.
            If IsDBNull(drEmpresaActiva.Item("fecharegistro")) = False Then varFecha = drEmpresaActiva.Item("fecharegistro")
            If varFecha <> "" Then registro = registro & " - con fecha:  " & varFecha
        End If
        ' The industrial registration number is appended to the CIF text only when reg_industrial
        ' is not empty. For company id 50 the word "Industrial" in that suffix is replaced.
        Dim cifEmpresa As String = drEmpresaActiva.Item("cif")
        If drEmpresaActiva.Item("reg_industrial") <> "" Then
            cifEmpresa = (cifEmpresa & " / Nº Registro Industrial: " & drEmpresaActiva.Item("reg_industrial"))
            If IDEMPRESAACTIVA = 50 Then cifEmpresa = cifEmpresa.Replace("Industrial", "R.E.A.")
        End If

        ' rea keeps the raw reg_industrial value. Only the "Personalizada 2" layout passes it to
        ' the report, as prmRea.
        Dim rea As String = drEmpresaActiva.Item("reg_industrial")


        Dim modeloFactura As String = ""
        ' A null modeloFactura becomes "", which skips the Select and leads to the fallback
        ' layout.
        If IsDBNull(drEmpresaActiva.Item("modeloFactura")) = False Then modeloFactura = drEmpresaActiva.Item("modeloFactura")
        ' An empty or null model falls back to the default layout, and so does a non-empty value
        ' that matches none of these Case labels.
        If modeloFactura <> "" Then
            ' The layouts expect different header parameters. "Por defecto" packs address, town
            ' and contact into one prmDireccionEmpresa joined by " - ". Layouts 1 and 3 pass them
            ' separately, and layout 4 names the contact parameter prmComunicacionEmpresa.
            Select Case modeloFactura
                Case "Por defecto"
                    doc = New rptProforma()
                    doc.SetDataSource(dtPartidas)

                    ' obtenerLogo is keyed by the activity id, so the logo follows the proforma's
                    ' activity, not the company.
                    doc.SetParameterValue("img", obtenerLogo(drActividad.Item("id")))
                    ' The company name is the name and both surnames joined by spaces, untrimmed,
                    ' so missing surnames leave trailing spaces. Only layout 2 trims it.
                    doc.SetParameterValue("prmNombreEmpresa", drEmpresaActiva.Item("nombre") & " " & drEmpresaActiva.Item("apellido1") & " " & drEmpresaActiva.Item("apellido2"))
                    doc.SetParameterValue("prmCifEmpresa", cifEmpresa)
                    doc.SetParameterValue("prmDireccionEmpresa", direccion & " - " & poblacion & " - " & telefono)
                    doc.SetParameterValue("prmRegistro", registro)

                Case "Personalizada 1"
                    doc = New rptProforma1()
                    doc.SetDataSource(dtPartidas)
                    doc.SetParameterValue("img", obtenerLogo(drActividad.Item("id")))
                    doc.SetParameterValue("prmNombreEmpresa", drEmpresaActiva.Item("nombre") & " " & drEmpresaActiva.Item("apellido1") & " " & drEmpresaActiva.Item("apellido2"))
                    doc.SetParameterValue("prmCifEmpresa", cifEmpresa)

                    doc.SetParameterValue("prmDireccionEmpresa", direccion)
                    doc.SetParameterValue("prmPoblacionEmpresa", poblacion)
                    doc.SetParameterValue("prmContactoEmpresa", telefono)

                    doc.SetParameterValue("prmRegistro", registro)

                Case "Personalizada 2"
                    ' Layout 2 blanks the name, CIF and address parameters, sets no logo, and
                    ' carries the company identity in prmRegistro. For company 50 that is just the
                    ' trimmed name. Otherwise, when registro is non-empty, it is prefixed.
                    ' Example: name "X", cif "B1", registro "Madrid" gives " | X - B1Madrid".
                    Dim nombreEmpresa As String = (drEmpresaActiva.Item("nombre") & " " & drEmpresaActiva.Item("apellido1") & " " & drEmpresaActiva.Item("apellido2")).ToString.Trim
                    Select Case IDEMPRESAACTIVA
                        Case 50
                            doc = New rptProforma2_rod()
                            registro = nombreEmpresa
                        Case Else
                            doc = New rptProforma2()
                            If registro <> "" Then registro = " | " & nombreEmpresa & " - " & cifEmpresa & registro
                    End Select

                    doc.SetDataSource(dtPartidas)
                    doc.SetParameterValue("prmNombreEmpresa", "")
                    doc.SetParameterValue("prmCifEmpresa", "")
                    doc.SetParameterValue("prmDireccionEmpresa", "")
                    doc.SetParameterValue("prmRea", rea)
                    doc.SetParameterValue("prmRegistro", registro)

                Case "Personalizada 3"
                    doc = New rptProforma3()
                    doc.SetDataSource(dtPartidas)

                    doc.SetParameterValue("img", obtenerLogo(drActividad.Item("id")))
                    doc.SetParameterValue("prmNombreEmpresa", drEmpresaActiva.Item("nombre") & " " & drEmpresaActiva.Item("apellido1") & " " & drEmpresaActiva.Item("apellido2"))
                    doc.SetParameterValue("prmCifEmpresa", cifEmpresa)
                    doc.SetParameterValue("prmDireccionEmpresa", direccion)
                    doc.SetParameterValue("prmPoblacionEmpresa", poblacion)
                    doc.SetParameterValue("prmContactoEmpresa", telefono)
                    doc.SetParameterValue("prmRegistro", registro)

                Case "Personalizada 4"
                    doc = New rptProforma4()
                    doc.SetDataSource(dtPartidas)

                    doc.SetParameterValue("img", obtenerLogo(drActividad.Item("id")))
                    doc.SetParameterValue("prmNombreEmpresa", drEmpresaActiva.Item("nombre") & " " & drEmpresaActiva.Item("apellido1") & " " & drEmpresaActiva.Item("apellido2"))
                    ' Layout 4 relabels the registration suffix before setting prmCifEmpresa.
                    ' cifEmpresa is not read again after this case, so the change affects only
                    ' this layout.
                    cifEmpresa = cifEmpresa.Replace("Nº Registro Industrial", "RGSEAA")
                    doc.SetParameterValue("prmCifEmpresa", cifEmpresa)
                    doc.SetParameterValue("prmDireccionEmpresa", direccion)
                    doc.SetParameterValue("prmPoblacionEmpresa", poblacion)
                    doc.SetParameterValue("prmComunicacionEmpresa", telefono)
                    doc.SetParameterValue("prmRegistro", registro)

            End Select
        End If
        ' This runs when modeloFactura is empty or matches no Case. It sets the same parameters as
        ' "Por defecto".
        If doc Is Nothing Then
            doc = New rptProforma()
            doc.SetDataSource(dtPartidas)

            doc.SetParameterValue("img", obtenerLogo(drActividad.Item("id")))
            doc.SetParameterValue("prmNombreEmpresa", drEmpresaActiva.Item("nombre") & " " & drEmpresaActiva.Item("apellido1") & " " & drEmpresaActiva.Item("apellido2"))
            doc.SetParameterValue("prmCifEmpresa", cifEmpresa)
            doc.SetParameterValue("prmDireccionEmpresa", direccion & " - " & poblacion & " - " & telefono)
            doc.SetParameterValue("prmRegistro", registro)
        End If

        ' The number is passed to formatoNumeroDigitos only when the activity's configured digit
        ' count is larger than the number's current length. Example: numero "42" with 5 digits is
        ' reformatted, while a 6-character number is kept as is.
        Dim numFactura As String = drFactura.Item("numero")
        If drFactura.Item("digitosNumProforma") > numFactura.Length Then numFactura = formatoNumeroDigitos(numFactura, drFactura.Item("digitosNumProforma"))
        Dim serieProforma As String = drFactura.Item("serieProforma")
        ' The empty check comes first because Substring(Length - 1) would fail on an empty
        ' serieProforma. When serieProforma ends in "_", the proforma's serie goes before the
        ' number; otherwise it goes after. Example: serie "A" and number "00042" give "A00042" or
        ' "00042A".
        If serieProforma <> "" Then
            If serieProforma.Substring(serieProforma.Length - 1, 1) = "_" Then
                doc.SetParameterValue("prmNumero", drFactura.Item("serie") & numFactura)
            Else
                doc.SetParameterValue("prmNumero", numFactura & drFactura.Item("serie"))
            End If
        Else
            doc.SetParameterValue("prmNumero", numFactura & drFactura.Item("serie"))
        End If

        doc.SetParameterValue("prmFecha", drFactura.Item("fecha"))

        doc.SetParameterValue("prmNombreCliente", drCliente.Item("nombre") & " " & drCliente.Item("apellido1") & " " & drCliente.Item("apellido2"))

        ' The client address uses different separators from the company's: escalera gets " Esc:"
        ' and piso gets " - ". Example: via "C/", direccion "Sol", numero "3", escalera "B", piso
        ' "1", puerta "D" gives "C/ Sol, 3 Esc:B - 1D".
        Dim direccionCliente As String = ""
        If drCliente.Item("via") <> "" Then direccionCliente = drCliente.Item("via")
        If drCliente.Item("direccion") <> "" Then direccionCliente = direccionCliente & " " & drCliente.Item("direccion")
        If drCliente.Item("numero") <> "" Then direccionCliente = direccionCliente & ", " & drCliente.Item("numero")
        If drCliente.Item("escalera") <> "" Then direccionCliente = direccionCliente & " Esc:" & drCliente.Item("escalera")
        If drCliente.Item("piso") <> "" Then direccionCliente = direccionCliente & " - " & drCliente.Item("piso")
        If drCliente.Item("puerta") <> "" Then direccionCliente = direccionCliente & drCliente.Item("puerta")
        doc.SetParameterValue("prmDireccionCliente", direccionCliente)

        Dim poblacionCliente As String = ""
        If drCliente.Item("codigopostal") <> "" Then poblacionCliente = drCliente.Item("codigopostal")
        If drCliente.Item("poblacion") <> "" Then poblacionCliente = poblacionCliente & " " & drCliente.Item("poblacion")
        If drCliente.Item("provincia") <> "" Then poblacionCliente = poblacionCliente & " (" & drCliente.Item("provincia") & ")"
        ' The country is added only when it is filled and is not "ESPAÑA". And evaluates both
        ' comparisons either way.
        If drCliente.Item("pais") <> "" And drCliente.Item("pais") <> "ESPAÑA" Then poblacionCliente = poblacionCliente & " " & drCliente.Item("pais")
        doc.SetParameterValue("prmPoblacionCliente", poblacionCliente)

        ' The "CIF: " label is always printed, even when the client's cif is empty.
        doc.SetParameterValue("prmCifCliente", "CIF: " & drCliente.Item("cif"))

        Dim ruta As String = ""
        If drCliente.Item("ruta") <> "" Then ruta = "Ruta: " & drCliente.Item("ruta")
        doc.SetParameterValue("prmRuta", ruta)

        Dim obra As String = ""
        ' AndAlso makes sure the comparison with "" runs only on a non-null obra. A null or empty
        ' obra leaves prmObra blank.
        If IsDBNull(drFactura.Item("obra")) = False AndAlso drFactura.Item("obra") <> "" Then obra = "Obra: " & drFactura.Item("obra")
        doc.SetParameterValue("prmObra", obra)

        Dim mencion As String = ""
        If IsDBNull(drFactura.Item("exencionIva")) = False Then mencion = drFactura.Item("exencionIva")
        doc.SetParameterValue("prmMencion", mencion)

        ' The lines are grouped by VAT rate and withholding, then ordered by iva descending, so
        ' row 0 is the highest VAT rate. Slots 1 to 4 show rows 0 to 3, and any group beyond the
        ' fourth is not printed.
        Dim dtTotal As DataTable = modConexionServer.consultar("SELECT Sum(total) AS SumaDetotal, iva, Sum(cuotaiva) AS SumaDecuotaiva, retencion, Sum(cuotaretencion) AS SumaDecuotaretencion, idProforma FROM ing_proformapartidas  GROUP BY iva, retencion, idProforma HAVING idProforma=" & drFactura.Item("id") & " ORDER BY iva DESC", bdEmpresaServer)
        ' Each slot read is wrapped in Try. With fewer groups, dtTotal(n) throws and that
        ' parameter gets 0. Example: a proforma with two VAT rates gets 0 in every slot 3 and slot
        ' 4 parameter.
        Try
            doc.SetParameterValue("prmBase1", FormatNumber(dtTotal(0).Item("SumaDetotal")))
        Catch ex As Exception
            doc.SetParameterValue("prmBase1", 0)
        End Try
        Try
            doc.SetParameterValue("prmTipoIva1", FormatNumber(dtTotal(0).Item("iva")))
        Catch ex As Exception
            doc.SetParameterValue("prmTipoIva1", 0)
        End Try
        Try
            doc.SetParameterValue("prmCuotaIva1", FormatNumber(dtTotal(0).Item("SumaDecuotaiva")))
        Catch ex As Exception
            doc.SetParameterValue("prmCuotaIva1", 0)
        End Try
        ' When the header's recargo is non-zero, recargoValor returns the surcharge rate for this
        ' group's VAT rate on the proforma date, and the amount is base times rate over 100.
        ' Example: base 1000 at rate 5.2 gives 52. The rate is set as a raw Double; the amount
        ' goes through FormatNumber.
        If drFactura.Item("recargo") <> 0 Then
            Try
                Dim rec As Double = recargoValor(dtTotal(0).Item("iva"), formatoFechaDb(drFactura.Item("fecha")), 0)
                doc.SetParameterValue("prmTipoRe1", rec)
                doc.SetParameterValue("prmCuotaRe1", FormatNumber(((dtTotal(0).Item("SumaDetotal") * rec) / 100)))
            Catch ex As Exception
                ' If the group row is missing or the rate lookup fails, both surcharge parameters
                ' fall back to "". The inner Try sets 0 when the report does not accept the empty
                ' string.
                Try
                    doc.SetParameterValue("prmTipoRe1", "")
                Catch ex1 As Exception
                    doc.SetParameterValue("prmTipoRe1", 0)
                End Try
                Try
                    doc.SetParameterValue("prmCuotaRe1", "")
                Catch ex1 As Exception
                    doc.SetParameterValue("prmCuotaRe1", 0)
                End Try
            End Try
        Else
            ' Without a surcharge, both surcharge parameters are blanked, using the same "" then 0
            ' fallback as the failure path.
            Try
                doc.SetParameterValue("prmTipoRe1", "")
            Catch ex As Exception
                doc.SetParameterValue("prmTipoRe1", 0)
            End Try
            Try
                doc.SetParameterValue("prmCuotaRe1", "")
            Catch ex As Exception
                doc.SetParameterValue("prmCuotaRe1", 0)
            End Try
        End If

        Try
            ' The withholding rate and amount for the first group are formatted with regional
            ' settings. Each falls back to 0 when the row is missing.
            doc.SetParameterValue("prmTipoRet1", FormatNumber(dtTotal(0).Item("retencion")))
        Catch ex As Exception
            doc.SetParameterValue("prmTipoRet1", 0)
        End Try
        Try
            doc.SetParameterValue("prmCuotaRet1", FormatNumber(dtTotal(0).Item("SumaDecuotaretencion")))
        Catch ex As Exception
            doc.SetParameterValue("prmCuotaRet1", 0)
        End Try

        Try
            ' Slot 2 repeats the slot 1 logic on dtTotal(1), the second-highest VAT rate.
            doc.SetParameterValue("prmBase2", FormatNumber(dtTotal(1).Item("SumaDetotal")))
        Catch ex As Exception
            doc.SetParameterValue("prmBase2", 0)
        End Try
        Try
            doc.SetParameterValue("prmTipoIva2", FormatNumber(dtTotal(1).Item("iva")))
        Catch ex As Exception
            doc.SetParameterValue("prmTipoIva2", 0)
        End Try
        Try
            doc.SetParameterValue("prmCuotaIva2", FormatNumber(dtTotal(1).Item("SumaDecuotaiva")))
        Catch ex As Exception
            doc.SetParameterValue("prmCuotaIva2", 0)
        End Try
        If drFactura.Item("recargo") <> 0 Then
            Try
                Dim rec As Double = recargoValor(dtTotal(1).Item("iva"), formatoFechaDb(drFactura.Item("fecha")), 0)
                doc.SetParameterValue("prmTipoRe2", rec)
                doc.SetParameterValue("prmCuotaRe2", FormatNumber(((dtTotal(1).Item("SumaDetotal") * rec) / 100)))
            Catch ex As Exception
                Try
                    doc.SetParameterValue("prmTipoRe2", "")
                Catch ex1 As Exception
                    doc.SetParameterValue("prmTipoRe2", 0)
                End Try
                Try
                    doc.SetParameterValue("prmCuotaRe2", "")
                Catch ex1 As Exception
                    doc.SetParameterValue("prmCuotaRe2", 0)
                End Try
            End Try
        Else
            Try
                doc.SetParameterValue("prmTipoRe2", "")
            Catch ex As Exception
                doc.SetParameterValue("prmTipoRe2", 0)
            End Try
            Try
                doc.SetParameterValue("prmCuotaRe2", "")
            Catch ex As Exception
                doc.SetParameterValue("prmCuotaRe2", 0)
            End Try
        End If

        Try
            doc.SetParameterValue("prmTipoRet2", FormatNumber(dtTotal(1).Item("retencion")))
        Catch ex As Exception
            doc.SetParameterValue("prmTipoRet2", 0)
        End Try
        Try
            doc.SetParameterValue("prmCuotaRet2", FormatNumber(dtTotal(1).Item("SumaDecuotaretencion")))
        Catch ex As Exception
            doc.SetParameterValue("prmCuotaRet2", 0)
        End Try

        Try
            ' Slot 3 repeats the same logic on dtTotal(2).
            doc.SetParameterValue("prmBase3", FormatNumber(dtTotal(2).Item("SumaDetotal")))
        Catch ex As Exception
            doc.SetParameterValue("prmBase3", 0)
        End Try
        Try
            doc.SetParameterValue("prmTipoIva3", FormatNumber(dtTotal(2).Item("iva")))
        Catch ex As Exception
            doc.SetParameterValue("prmTipoIva3", 0)
        End Try
        Try
            doc.SetParameterValue("prmCuotaIva3", FormatNumber(dtTotal(2).Item("SumaDecuotaiva")))
        Catch ex As Exception
            doc.SetParameterValue("prmCuotaIva3", 0)
        End Try
        If drFactura.Item("recargo") <> 0 Then
            Try
                Dim rec As Double = recargoValor(dtTotal(2).Item("iva"), formatoFechaDb(drFactura.Item("fecha")), 0)
                doc.SetParameterValue("prmTipoRe3", rec)
                doc.SetParameterValue("prmCuotaRe3", FormatNumber(((dtTotal(2).Item("SumaDetotal") * rec) / 100)))
            Catch ex As Exception
                Try
                    doc.SetParameterValue("prmTipoRe3", "")
                Catch ex1 As Exception
                    doc.SetParameterValue("prmTipoRe3", 0)
                End Try
                Try
                    doc.SetParameterValue("prmCuotaRe3", "")
                Catch ex1 As Exception
                    doc.SetParameterValue("prmCuotaRe3", 0)
                End Try
            End Try
        Else
            Try
                doc.SetParameterValue("prmTipoRe3", "")
            Catch ex As Exception
                doc.SetParameterValue("prmTipoRe3", 0)
            End Try
            Try
                doc.SetParameterValue("prmCuotaRe3", "")
            Catch ex As Exception
                doc.SetParameterValue("prmCuotaRe3", 0)
            End Try
        End If

        Try
            doc.SetParameterValue("prmTipoRet3", FormatNumber(dtTotal(2).Item("retencion")))
        Catch ex As Exception
            doc.SetParameterValue("prmTipoRet3", 0)
        End Try
        Try
            doc.SetParameterValue("prmCuotaRet3", FormatNumber(dtTotal(2).Item("SumaDecuotaretencion")))
        Catch ex As Exception
            doc.SetParameterValue("prmCuotaRet3", 0)
        End Try

        Try
            ' Slot 4 repeats the same logic on dtTotal(3). This is the last group the report can
            ' show.
            doc.SetParameterValue("prmBase4", FormatNumber(dtTotal(3).Item("SumaDetotal")))
        Catch ex As Exception
            doc.SetParameterValue("prmBase4", 0)
        End Try
        Try
            doc.SetParameterValue("prmTipoIva4", FormatNumber(dtTotal(3).Item("iva")))
        Catch ex As Exception
            doc.SetParameterValue("prmTipoIva4", 0)
        End Try
        Try
            doc.SetParameterValue("prmCuotaIva4", FormatNumber(dtTotal(3).Item("SumaDecuotaiva")))
        Catch ex As Exception
            doc.SetParameterValue("prmCuotaIva4", 0)
        End Try
        If drFactura.Item("recargo") <> 0 Then
            Try
                Dim rec As Double = recargoValor(dtTotal(3).Item("iva"), formatoFechaDb(drFactura.Item("fecha")), 0)
                doc.SetParameterValue("prmTipoRe4", rec)
                doc.SetParameterValue("prmCuotaRe4", FormatNumber(((dtTotal(3).Item("SumaDetotal") * rec) / 100)))

            Catch ex As Exception
                Try
                    doc.SetParameterValue("prmTipoRe4", "")
                Catch ex1 As Exception
                    doc.SetParameterValue("prmTipoRe4", 0)
                End Try
                Try
                    doc.SetParameterValue("prmCuotaRe4", "")
                Catch ex1 As Exception
                    doc.SetParameterValue("prmCuotaRe4", 0)
                End Try
            End Try
        Else
            Try
                doc.SetParameterValue("prmTipoRe4", "")
            Catch ex As Exception
                doc.SetParameterValue("prmTipoRe4", 0)
            End Try
            Try
                doc.SetParameterValue("prmCuotaRe4", "")
            Catch ex As Exception
                doc.SetParameterValue("prmCuotaRe4", 0)
            End Try
        End If

        Try
            doc.SetParameterValue("prmTipoRet4", FormatNumber(dtTotal(3).Item("retencion")))
        Catch ex As Exception
            doc.SetParameterValue("prmTipoRet4", 0)
        End Try
        Try
            doc.SetParameterValue("prmCuotaRet4", FormatNumber(dtTotal(3).Item("SumaDecuotaretencion")))
        Catch ex As Exception
            doc.SetParameterValue("prmCuotaRet4", 0)
        End Try

        Try
            ' The total is read from the header, not summed from the lines. It falls back to 0 if
            ' the value cannot be formatted.
            doc.SetParameterValue("prmTotalFactura", FormatNumber(drFactura.Item("total")))
        Catch ex As Exception
            doc.SetParameterValue("prmTotalFactura", 0)
        End Try


        doc.SetParameterValue("prmFormaPago", drFactura.Item("formapago"))


        ' aux starts at the full total and is reduced by each rounded installment, so the last
        ' installment absorbs the rounding. Example: a total of 100 in 3 payments gives 33.33,
        ' 33.33 and 34 less 0.66, that is 33.34.
        Dim aux As Double = drFactura.Item("total")

        ' All four payment slots are cleared first, so unused slots print blank whatever the
        ' payment method.
        doc.SetParameterValue("prmPago1", "")
        doc.SetParameterValue("prmPago2", "")
        doc.SetParameterValue("prmPago3", "")
        doc.SetParameterValue("prmPago4", "")


        ' For any method other than "GIRO BANCARIO", each installment's due date is the proforma
        ' date plus pagoN days, read with Val. Only installments 1 to 4 produce text. A numpagos
        ' of zero runs no iterations and leaves every slot blank.
        If drFactura.Item("formapago") <> "GIRO BANCARIO" Then
            Dim numPagos As Integer = Int(drFactura.Item("numpagos"))
            For ip As Integer = 1 To numPagos
                If ip <> drFactura.Item("numpagos") Then
                    If ip = 1 Then doc.SetParameterValue("prmPago1", "Vto: " & DateAdd("d", Val(drFactura.Item("pago1")), DateValue(drFactura.Item("fecha"))) & "  Importe: " & FormatNumber(drFactura.Item("total") / drFactura.Item("numpagos")))
                    If ip = 2 Then doc.SetParameterValue("prmPago2", "Vto: " & DateAdd("d", Val(drFactura.Item("pago2")), DateValue(drFactura.Item("fecha"))) & "  Importe: " & FormatNumber(drFactura.Item("total") / drFactura.Item("numpagos")))
                    If ip = 3 Then doc.SetParameterValue("prmPago3", "Vto: " & DateAdd("d", Val(drFactura.Item("pago3")), DateValue(drFactura.Item("fecha"))) & "  Importe: " & FormatNumber(drFactura.Item("total") / drFactura.Item("numpagos")))
                    If ip = 4 Then doc.SetParameterValue("prmPago4", "Vto: " & DateAdd("d", Val(drFactura.Item("pago4")), DateValue(drFactura.Item("fecha"))) & "  Importe: " & FormatNumber(drFactura.Item("total") / drFactura.Item("numpagos")))
                    ' FormatNumber returns a rounded string, which is converted back to a number
                    ' for the subtraction. That conversion depends on the regional decimal
                    ' separator.
                    aux = aux - FormatNumber(drFactura.Item("total") / drFactura.Item("numpagos"))
                Else
                    If ip = 1 Then doc.SetParameterValue("prmPago1", "Vto: " & DateAdd("d", Val(drFactura.Item("pago1")), DateValue(drFactura.Item("fecha"))) & "  Importe:  " & FormatNumber(aux))
                    If ip = 2 Then doc.SetParameterValue("prmPago2", "Vto: " & DateAdd("d", Val(drFactura.Item("pago2")), DateValue(drFactura.Item("fecha"))) & "  Importe: " & FormatNumber(aux))
                    If ip = 3 Then doc.SetParameterValue("prmPago3", "Vto: " & DateAdd("d", Val(drFactura.Item("pago3")), DateValue(drFactura.Item("fecha"))) & "  Importe: " & FormatNumber(aux))
                    If ip = 4 Then doc.SetParameterValue("prmPago4", "Vto: " & DateAdd("d", Val(drFactura.Item("pago4")), DateValue(drFactura.Item("fecha"))) & "  Importe: " & FormatNumber(aux))

                End If
            Next

            ' When imprimircuentaempresa is set and fewer than four installments were printed, the
            ' company's default bank account goes into the next free slot. Example: two
            ' installments put the account in prmPago3.
            If drFactura.Item("imprimircuentaempresa") = True AndAlso numPagos < 4 Then
                numPagos = numPagos + 1

                Dim dtCuenta As DataTable = Nothing
                Try
                    dtCuenta = consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & drEmpresaActiva.Item("id") & " AND pordefecto=true", bdComunServer)
                    Dim drcuenta As DataRow = dtCuenta.Rows(0)
                    ' The account is split into six blocks of four characters with Mid. Blocks
                    ' past the end of a shorter account come out empty, which leaves trailing
                    ' spaces.
                    doc.SetParameterValue("prmPago" & numPagos, Mid(drcuenta.Item("cuentabanco"), 1, 4) & " " & Mid(drcuenta.Item("cuentabanco"), 5, 4) & " " & Mid(drcuenta.Item("cuentabanco"), 9, 4) & " " & Mid(drcuenta.Item("cuentabanco"), 13, 4) & " " & Mid(drcuenta.Item("cuentabanco"), 17, 4) & " " & Mid(drcuenta.Item("cuentabanco"), 21, 4))
                Catch ex As Exception When dtCuenta IsNot Nothing AndAlso dtCuenta.Rows.Count = 0
                    MsgBox("No existe ningun codigo IBAN de empresa", MsgBoxStyle.Information, "Aviso")
                End Try
            End If

        Else
            ' With "GIRO BANCARIO", no installments are listed. The client's IBAN, in blocks of
            ' four characters, goes into prmPago2, and prmPago1 stays blank.
            doc.SetParameterValue("prmPago2", "Cuenta cliente: " & Mid(drCliente.Item("iban"), 1, 4) & " " & Mid(drCliente.Item("iban"), 5, 4) & " " & Mid(drCliente.Item("iban"), 9, 4) & " " & Mid(drCliente.Item("iban"), 13, 4) & " " & Mid(drCliente.Item("iban"), 17, 4) & " " & Mid(drCliente.Item("iban"), 21, 4))
        End If

        Dim leyenda As String = ""
        ' The legend comes from escificacionFactura and is empty when that field is null.
        If IsDBNull(drEmpresaActiva.Item("escificacionFactura")) = False Then leyenda = drEmpresaActiva.Item("escificacionFactura")
        doc.SetParameterValue("prmLeyenda", leyenda)

        ' The function has no declared return type, so it returns Object. The caller late-binds to
        ' the report or casts it.
        Return doc

    End Function

End Module
