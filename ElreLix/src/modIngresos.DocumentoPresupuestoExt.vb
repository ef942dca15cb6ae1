' Builds the printable report for one budget (presupuesto) and returns it as an untyped object. It
' reads the active company row, the budget row with its activity's number width and series
' setting, the budget's line items in `orden` order, and the activity row used for the logo. From
' the company row it builds address, locality, contact, registry and tax-id strings. It then picks
' a report class from the company's `modeloFactura` (and, for "Personalizada 3", from
' `IDEMPRESAACTIVA`), binds the line items and sets the company parameters. After that it sets the
' budget number, date, work site, customer block, up to four tax groups, the total, the payment
' form and the legend. Because the report is held in an `Object`, every `SetDataSource` and
' `SetParameterValue` call is late-bound and is resolved at run time against whichever report
' class was chosen.
Imports Microsoft.VisualBasic.FileIO
Imports Spire.Pdf
Imports Newtonsoft.Json
Imports MailKit.Net.Smtp
Imports MailKit
Imports MimeKit
Imports MailKit.Net.Imap
Imports MailKit.Search

Partial Module modIngresos
    ''' <summary>
    ''' There is no `As` clause, so the function returns `Object`. Each single-row lookup below
    ''' reads `.Rows(0)`, so an id with no matching row raises `IndexOutOfRangeException` before any
    ''' report is created.
    ''' </summary>
    Private Function documentoPresupuestoExt(idPresupuesto As Integer)
        Dim rowEmpresa As DataRow
        ' The company id is read from the `lbId` label text on the main form and concatenated
        ' straight into the query, so that label must hold the active company's id when this runs.
        rowEmpresa = consultar("SELECT * FROM empresas WHERE id=" & frmPrincipal.lbId.Text & "", bdComunServer).Rows(0)
        Dim rowPresupuesto As DataRow
        ' The budget is joined to the activity table in the common database, addressed as
        ' `USUARIOSERVIDOR` followed by `_god_comun`, to bring in `digitosNumPresupuesto` and
        ' `seriepresupuesto`, which are needed later for `prmNumero`.
        rowPresupuesto = consultar("SELECT ing_presupuestos.*, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.digitosNumPresupuesto, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.seriepresupuesto FROM ing_presupuestos JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades ON ing_presupuestos.idactividad=" & USUARIOSERVIDOR & "_god_comun.empresa_actividades.id WHERE ing_presupuestos.id=" & idPresupuesto & "", bdEmpresaServer).Rows(0)
        ' These line items, sorted by `orden`, become the report's data source in every branch, so
        ' the report's detail rows follow this order.
        Dim tabla1 As DataTable = consultar("SELECT * FROM ing_presupuestospartidas WHERE idpresupuesto=" & idPresupuesto & " ORDER BY orden", bdEmpresaServer)
        Dim row2 As DataRow
        ' The activity row is read again from the common server; here only its `id` is used, as
        ' the key passed to `obtenerLogo`.
        row2 = consultar("SELECT * FROM empresa_actividades WHERE id= " & rowPresupuesto("idactividad") & "", bdComunServer).Rows(0)
        Dim direccionCompleta As String = ""

        ' The company address parts are joined with spaces, with ", " before the number; piso also adds a trailing space.
        ' Only fecharegistro, modeloFactura, seriepresupuesto and obra are checked for DBNull, and
        ' every other column is compared with "" directly.
        If rowEmpresa.Item("via") <> "" Then
            ' Worked trace: via "C/", direccion "Mayor", numero "5", escalera empty, piso "2",
            ' puerta "A" gives "C/" then "C/ Mayor" then "C/ Mayor, 5" then "C/ Mayor, 5 2 " then
            ' "C/ Mayor, 5 2 A". An empty via leaves a leading space before direccion.
            direccionCompleta = direccionCompleta & rowEmpresa.Item("via")
        End If
        If rowEmpresa.Item("direccion") <> "" Then
            direccionCompleta = direccionCompleta & " " & rowEmpresa.Item("direccion")
        End If
        If rowEmpresa.Item("numero") <> "" Then
            direccionCompleta = direccionCompleta & ", " & rowEmpresa.Item("numero")
        End If
        If rowEmpresa.Item("escalera") <> "" Then
            direccionCompleta = direccionCompleta & " " & rowEmpresa.Item("escalera")
        End If
        If rowEmpresa.Item("piso") <> "" Then
            direccionCompleta = direccionCompleta & " " & rowEmpresa.Item("piso") & " "
        End If
        If rowEmpresa.Item("puerta") <> "" Then
            direccionCompleta = direccionCompleta & rowEmpresa.Item("puerta")
        End If

        ' The locality is built as postcode, town, province in parentheses, then country. For
        ' example "12345", "Town", "Prov", "X" gives "12345 Town (Prov) X". Unlike the customer
        ' block, the company's country is appended whenever it is non-empty.
        Dim localidadCompleta As String = ""
        If rowEmpresa.Item("codigopostal") <> "" Then
            localidadCompleta = localidadCompleta & rowEmpresa.Item("codigopostal")
        End If
        If rowEmpresa.Item("poblacion") <> "" Then
            localidadCompleta = localidadCompleta & " " & rowEmpresa.Item("poblacion")
        End If
        If rowEmpresa.Item("provincia") <> "" Then
            localidadCompleta = localidadCompleta & " (" & rowEmpresa.Item("provincia") & ")"
        End If
        If rowEmpresa.Item("pais") <> "" Then
            localidadCompleta = localidadCompleta & " " & rowEmpresa.Item("pais")
        End If
        ' Each item after the phone starts with "-" and no leading space. Phone "111" plus fax
        ' "222" gives "Tefl.: 111- Fax: 222". With no phone, the string starts with "- ".
        Dim ContactoCompleto As String = ""
        If rowEmpresa.Item("telefono") <> "" Then
            ContactoCompleto = ContactoCompleto & "Tefl.: " & rowEmpresa.Item("telefono")
        End If
        If rowEmpresa.Item("telefono2") <> "" Then
            ContactoCompleto = ContactoCompleto & "- " & rowEmpresa.Item("telefono2")
        End If
        If rowEmpresa.Item("fax") <> "" Then
            ContactoCompleto = ContactoCompleto & "- Fax: " & rowEmpresa.Item("fax")
        End If
        If rowEmpresa.Item("email") <> "" Then
            ContactoCompleto = ContactoCompleto & "- Email: " & rowEmpresa.Item("email")
        End If
        Dim registro As String = ""
        ' Tomo, libro, sección, folio, hoja, inscripción and the date are only looked at when
        ' `provinciaregistro` is non-empty. Without it, `registro` stays "" whatever else is
        ' filled in.
        If rowEmpresa.Item("provinciaregistro") <> "" Then
            registro = registro & rowEmpresa.Item("provinciaregistro")
            If rowEmpresa.Item("tomo") <> "" Then
                registro = registro & " - Tomo: " & rowEmpresa.Item("tomo")
            End If
            If rowEmpresa.Item("libro") <> "" Then
                registro = registro & " - Libro: " & rowEmpresa.Item("libro")
            End If
            If rowEmpresa.Item("seccion") <> "" Then
                registro = registro & " - Sección: " & rowEmpresa.Item("seccion")
            End If
            If rowEmpresa.Item("folio") <> "" Then
                registro = registro & " - Folio:  " & rowEmpresa.Item("folio")
            End If
            If rowEmpresa.Item("hoja") <> "" Then
                registro = registro & " - Hoja " & rowEmpresa.Item("hoja")
            End If
            If rowEmpresa.Item("inscripcion") <> "" Then
                registro = registro & " - Inscripción:  " & rowEmpresa.Item("inscripcion")
            End If
            Dim fechaRegistro As String = ""
            If Not IsDBNull(rowEmpresa("fecharegistro")) Then
                ' The date column is converted implicitly to a string, so its text depends on the
                ' column's type and the current culture.
                fechaRegistro = rowEmpresa("fecharegistro")
            End If
            If fechaRegistro <> "" Then
                registro = registro & " - con fecha:  " & fechaRegistro
            End If
        End If


        ' The tax id always comes first. The industrial registry number is appended only when
        ' present, giving for example "X1 / Nº Registro Industrial: 9".
        Dim cifEmpresa As String = rowEmpresa.Item("cif")
        If rowEmpresa.Item("reg_industrial") <> "" Then
            cifEmpresa = cifEmpresa & " / Nº Registro Industrial: " & rowEmpresa.Item("reg_industrial")
        End If
        ' A null or empty `modeloFactura` falls through to the outer `Else`, which builds the same
        ' default report as "Por defecto".
        Dim modeloFactura As String = ""
        If Not IsDBNull(rowEmpresa("modeloFactura")) Then
            modeloFactura = rowEmpresa("modeloFactura")
        End If
        Dim rptPresupuesto As Object
        ' "Por defecto", any unrecognised model name and an empty model all create
        ' `rptPresupuestoExt` with identical parameters. Only the "Personalizada" models split
        ' address, locality and contact into separate parameters.
        If modeloFactura <> "" Then
            If modeloFactura = "Por defecto" Then
                rptPresupuesto = New rptPresupuestoExt
                rptPresupuesto.SetDataSource(tabla1)
                rptPresupuesto.SetParameterValue("img", obtenerLogo(row2("id")))
                rptPresupuesto.SetParameterValue("prmNombreEmpresa", rowEmpresa.Item("nombre") & " " & rowEmpresa.Item("apellido1") & " " & rowEmpresa.Item("apellido2"))
                rptPresupuesto.SetParameterValue("prmCifEmpresa", cifEmpresa)
                ' In the default layout, address, locality and contact share one parameter joined
                ' by " - ". Empty parts still leave their separators, for example "C/ Mayor, 5 -
                ' - Tefl.: 111".
                rptPresupuesto.SetParameterValue("prmDireccionEmpresa", direccionCompleta & " - " & localidadCompleta & " - " & ContactoCompleto)

                rptPresupuesto.SetParameterValue("prmRegistro", registro)
            ElseIf modeloFactura = "Personalizada 1" Then
                ' "Personalizada 1" passes address, locality and contact as three separate
                ' parameters, `prmDireccionEmpresa`, `prmPoblacionEmpresa` and
                ' `prmContactoEmpresa`.
                rptPresupuesto = New rptPresupuestoExt1
                rptPresupuesto.SetDataSource(tabla1)
                rptPresupuesto.SetParameterValue("img", obtenerLogo(row2("id")))
                rptPresupuesto.SetParameterValue("prmNombreEmpresa", rowEmpresa.Item("nombre") & " " & rowEmpresa.Item("apellido1") & " " & rowEmpresa.Item("apellido2"))
                rptPresupuesto.SetParameterValue("prmCifEmpresa", cifEmpresa)

                rptPresupuesto.SetParameterValue("prmDireccionEmpresa", direccionCompleta)
                rptPresupuesto.SetParameterValue("prmPoblacionEmpresa", localidadCompleta)

                rptPresupuesto.SetParameterValue("prmContactoEmpresa", ContactoCompleto)
                rptPresupuesto.SetParameterValue("prmRegistro", registro)
            ElseIf modeloFactura = "Personalizada 2" Then
                ' "Personalizada 2" sets no logo, name, tax-id or address parameters. All company
                ' identity goes into `prmRegistro`, and the " | " separator is added only when a
                ' registry text exists.
                rptPresupuesto = New rptPresupuestoExt2
                rptPresupuesto.SetDataSource(tabla1)
                If registro <> "" Then
                    registro = " | " & registro
                End If
                ' The name pieces are joined with spaces and then trimmed, so missing surnames
                ' leave no trailing blanks. Name "N" with empty surnames, tax id "X1" and registry
                ' "R" gives "N - X1 | R".
                rptPresupuesto.SetParameterValue("prmRegistro", (rowEmpresa.Item("nombre") & " " & rowEmpresa.Item("apellido1") & " " & rowEmpresa.Item("apellido2")).ToString.Trim & " - " & cifEmpresa & registro)
            ElseIf modeloFactura = "Personalizada 3" Then
                ' The layout variant is chosen by the active company id: 9 and 46 share one class,
                ' 6 has its own, and every other id uses the base class. After that, the
                ' parameters are the same as for "Personalizada 1".
                Select Case IDEMPRESAACTIVA
                    Case 9
                        rptPresupuesto = New rptPresupuestoExt3Rojo
                    Case 46
                        rptPresupuesto = New rptPresupuestoExt3Rojo
                    Case 6
                        rptPresupuesto = New rptPresupuestoExt3valdenor
                    Case Else
                        rptPresupuesto = New rptPresupuestoExt3
                End Select
                rptPresupuesto.SetDataSource(tabla1)
                rptPresupuesto.SetParameterValue("img", obtenerLogo(row2("id")))
                rptPresupuesto.SetParameterValue("prmNombreEmpresa", rowEmpresa.Item("nombre") & " " & rowEmpresa.Item("apellido1") & " " & rowEmpresa.Item("apellido2"))
                rptPresupuesto.SetParameterValue("prmCifEmpresa", cifEmpresa)

                rptPresupuesto.SetParameterValue("prmDireccionEmpresa", direccionCompleta)
                rptPresupuesto.SetParameterValue("prmPoblacionEmpresa", localidadCompleta)

                rptPresupuesto.SetParameterValue("prmContactoEmpresa", ContactoCompleto)
                rptPresupuesto.SetParameterValue("prmRegistro", registro)
            Else
                ' This is reached for any non-empty model name that matches none of the four texts
                ' above.
                rptPresupuesto = New rptPresupuestoExt
                rptPresupuesto.SetDataSource(tabla1)
                rptPresupuesto.SetParameterValue("img", obtenerLogo(row2("id")))
                rptPresupuesto.SetParameterValue("prmNombreEmpresa", rowEmpresa.Item("nombre") & " " & rowEmpresa.Item("apellido1") & " " & rowEmpresa.Item("apellido2"))
                rptPresupuesto.SetParameterValue("prmCifEmpresa", cifEmpresa)
                rptPresupuesto.SetParameterValue("prmDireccionEmpresa", direccionCompleta & " - " & localidadCompleta & " - " & ContactoCompleto)

                rptPresupuesto.SetParameterValue("prmRegistro", registro)
            End If
        Else
            rptPresupuesto = New rptPresupuestoExt
            rptPresupuesto.SetDataSource(tabla1)
            rptPresupuesto.SetParameterValue("img", obtenerLogo(row2("id")))
            rptPresupuesto.SetParameterValue("prmNombreEmpresa", rowEmpresa.Item("nombre") & " " & rowEmpresa.Item("apellido1") & " " & rowEmpresa.Item("apellido2"))
            rptPresupuesto.SetParameterValue("prmCifEmpresa", cifEmpresa)
            rptPresupuesto.SetParameterValue("prmDireccionEmpresa", direccionCompleta & " - " & localidadCompleta & " - " & ContactoCompleto)

            rptPresupuesto.SetParameterValue("prmRegistro", registro)
        End If


        ' The stored number is taken as text and padded through `formatoNumeroDigitos` only when
        ' the configured width is larger than its length. "42" with width 2 is left as it is; with
        ' width 5 it is passed to the formatter.
        Dim serieOrden As String = rowPresupuesto("numero")
        If rowPresupuesto("digitosNumPresupuesto") > serieOrden.Length Then
            serieOrden = formatoNumeroDigitos(serieOrden, rowPresupuesto("digitosNumPresupuesto"))
        End If

        ' The series placement is decided by the activity's `seriepresupuesto`, but the text
        ' placed is the budget's own `serie` column.
        Dim serieFactura As String = ""
        If Not IsDBNull(rowPresupuesto("seriepresupuesto")) Then
            serieFactura = rowPresupuesto("seriepresupuesto")
        End If
        If serieFactura <> "" Then
            ' A trailing "_" in the activity series puts the series before the number, for example
            ' "P_" and "00042" giving "P_00042". Otherwise the series goes after the number. The
            ' non-empty check just above keeps `Substring` from being called with start index -1.
            If serieFactura.Substring(serieFactura.Length - 1, 1) = "_" Then
                rptPresupuesto.SetParameterValue("prmNumero", rowPresupuesto("serie") & serieOrden)
            Else
                rptPresupuesto.SetParameterValue("prmNumero", serieOrden & rowPresupuesto("serie"))
            End If
        Else
            rptPresupuesto.SetParameterValue("prmNumero", serieOrden & rowPresupuesto("serie"))
        End If

        ' The date is passed as the raw column value, so its display format is left to the report.
        rptPresupuesto.SetParameterValue("prmFecha", rowPresupuesto("fecha"))
        Dim prmObra As String = ""
        If Not IsDBNull(rowPresupuesto("obra")) Then
            prmObra = rowPresupuesto("obra")
        End If
        If prmObra <> "" Then
            ' The "Obra: " prefix is added only to a non-empty work-site name, so a budget without
            ' one prints nothing for it.
            prmObra = "Obra: " & prmObra
        End If
        rptPresupuesto.SetParameterValue("prmObra", prmObra)

        ' An `idclientelocal` of 0 means the customer is only the free-text `cliente` column. The
        ' address, locality and tax-id parameters are still set to "" so that every customer
        ' parameter has a value.
        If rowPresupuesto("idclientelocal") = 0 Then
            rptPresupuesto.SetParameterValue("prmNombreCliente", rowPresupuesto("cliente"))
            rptPresupuesto.SetParameterValue("prmDireccionCliente", "")
            rptPresupuesto.SetParameterValue("prmPoblacionCliente", "")
            rptPresupuesto.SetParameterValue("prmCifCliente", "")
        Else
            Dim rowCliente As DataRow
            ' The local customer record supplies the address and trade name. The tax id comes from
            ' the parent customer reached through `idcliente`.
            rowCliente = consultar("SELECT ing_clientes_locales.*, ing_clientes.cif FROM ing_clientes_locales JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id WHERE ing_clientes_locales.id=" & rowPresupuesto.Item("idclientelocal") & "", bdEmpresaServer).Rows(0)
            rptPresupuesto.SetParameterValue("prmNombreCliente", rowCliente("nombrecomercial"))
            Dim direccionCompleta1 As String
            direccionCompleta1 = ""
            ' The customer address uses a different format from the company one. With the same
            ' parts plus escalera "B", it gives "C/ Mayor, 5 Esc:B - 2A", with no trailing space
            ' after the floor.
            If rowCliente.Item("via") <> "" Then
                direccionCompleta1 = rowCliente.Item("via")
            End If
            If rowCliente.Item("direccion") <> "" Then
                direccionCompleta1 = direccionCompleta1 & " " & rowCliente.Item("direccion")
            End If
            If rowCliente.Item("numero") <> "" Then
                direccionCompleta1 = direccionCompleta1 & ", " & rowCliente.Item("numero")
            End If
            If rowCliente.Item("escalera") <> "" Then
                direccionCompleta1 = direccionCompleta1 & " Esc:" & rowCliente.Item("escalera")
            End If
            If rowCliente.Item("piso") <> "" Then
                direccionCompleta1 = direccionCompleta1 & " - " & rowCliente.Item("piso")
            End If
            If rowCliente.Item("puerta") <> "" Then
                direccionCompleta1 = direccionCompleta1 & rowCliente.Item("puerta")
            End If
            rptPresupuesto.SetParameterValue("prmDireccionCliente", direccionCompleta1)
            Dim localidadCompleta1 As String = ""
            If rowCliente.Item("codigopostal") <> "" Then
                localidadCompleta1 = rowCliente.Item("codigopostal")
            End If
            If rowCliente.Item("poblacion") <> "" Then
                localidadCompleta1 = localidadCompleta1 & " " & rowCliente.Item("poblacion")
            End If
            If rowCliente.Item("provincia") <> "" Then
                localidadCompleta1 = localidadCompleta1 & " (" & rowCliente.Item("provincia") & ")"
            End If
            ' The country is left out when it is exactly "ESPAÑA". `And` does not short-circuit,
            ' so both comparisons are always evaluated.
            If rowCliente.Item("pais") <> "" And rowCliente.Item("pais") <> "ESPAÑA" Then
                localidadCompleta1 = localidadCompleta1 & " " & rowCliente.Item("pais")
            End If
            rptPresupuesto.SetParameterValue("prmPoblacionCliente", localidadCompleta1)
            rptPresupuesto.SetParameterValue("prmCifCliente", rowCliente.Item("cif"))
        End If

        ' Line items are grouped per distinct (iva, retencion) pair of this budget, highest rate
        ' first. Lines of base 100 at rate 21 and base 50 at rate 10, both with retention 0, give
        ' row 0 = (100, 21) and row 1 = (50, 10).
        Dim tablaIva As DataTable = consultar("SELECT Sum(total) AS SumaDetotal, iva, Sum(cuotaiva) AS SumaDecuotaiva, retencion, Sum(cuotaretencion) AS SumaDecuotaretencion, idpresupuesto FROM ing_presupuestospartidas  GROUP BY iva, retencion, idpresupuesto HAVING idpresupuesto=" & rowPresupuesto("id") & " ORDER BY iva DESC", bdEmpresaServer)

        ' Each parameter is set in its own `Try`. When fewer groups exist than slots,
        ' `tablaIva(n)` throws and that slot shows 0. With two groups, slots 3 and 4 are all 0,
        ' and any groups beyond the fourth are not printed. `FormatNumber` uses the regional
        ' settings for decimals and grouping.
        Try
            rptPresupuesto.SetParameterValue("prmBase1", FormatNumber(tablaIva(0)("SumaDetotal")))
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmBase1", 0)
        End Try
        Try
            rptPresupuesto.SetParameterValue("prmTipoIva1", FormatNumber(tablaIva(0)("iva")))
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmTipoIva1", 0)
        End Try
        Try
            rptPresupuesto.SetParameterValue("prmCuotaIva1", FormatNumber(tablaIva(0)("SumaDecuotaiva")))
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmCuotaIva1", 0)
        End Try
        ' The equivalence-surcharge parameters are always set to ""; their `Catch` blocks only run
        ' if setting the parameter itself fails.
        Try
            rptPresupuesto.SetParameterValue("prmTipoRe1", "")
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmTipoRe1", 0)
        End Try
        Try
            rptPresupuesto.SetParameterValue("prmCuotaRe1", "")
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmCuotaRe1", 0)
        End Try
        Try
            rptPresupuesto.SetParameterValue("prmTipoRet1", FormatNumber(tablaIva(0)("retencion")))
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmTipoRet1", 0)
        End Try
        Try
            rptPresupuesto.SetParameterValue("prmCuotaRet1", FormatNumber(tablaIva(0)("SumaDecuotaretencion")))
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmCuotaRet1", 0)
        End Try

        ' Second tax slot, filled from row 1 of the grouped totals, which is the next lower iva or
        ' another retention at the same iva.
        Try
            rptPresupuesto.SetParameterValue("prmBase2", FormatNumber(tablaIva(1)("SumaDetotal")))
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmBase2", 0)
        End Try
        Try
            rptPresupuesto.SetParameterValue("prmTipoIva2", FormatNumber(tablaIva(1)("iva")))
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmTipoIva2", 0)
        End Try
        Try
            rptPresupuesto.SetParameterValue("prmCuotaIva2", FormatNumber(tablaIva(1)("SumaDecuotaiva")))
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmCuotaIva2", 0)
        End Try
        Try
            rptPresupuesto.SetParameterValue("prmTipoRe2", "")
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmTipoRe2", 0)
        End Try
        Try
            rptPresupuesto.SetParameterValue("prmCuotaRe2", "")
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmCuotaRe2", 0)
        End Try
        Try
            rptPresupuesto.SetParameterValue("prmTipoRet2", FormatNumber(tablaIva(1)("retencion")))
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmTipoRet2", 0)
        End Try
        Try
            rptPresupuesto.SetParameterValue("prmCuotaRet2", FormatNumber(tablaIva(1)("SumaDecuotaretencion")))
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmCuotaRet2", 0)
        End Try

        ' Third tax slot, filled from row 2 of the grouped totals, and 0 when the budget has two
        ' or fewer groups.
        Try
            rptPresupuesto.SetParameterValue("prmBase3", FormatNumber(tablaIva(2)("SumaDetotal")))
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmBase3", 0)
        End Try
        Try
            rptPresupuesto.SetParameterValue("prmTipoIva3", FormatNumber(tablaIva(2)("iva")))
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmTipoIva3", 0)
        End Try
        Try
            rptPresupuesto.SetParameterValue("prmCuotaIva3", FormatNumber(tablaIva(2)("SumaDecuotaiva")))
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmCuotaIva3", 0)
        End Try
        Try
            rptPresupuesto.SetParameterValue("prmTipoRe3", "")
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmTipoRe3", 0)
        End Try
        Try
            rptPresupuesto.SetParameterValue("prmCuotaRe3", "")
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmCuotaRe3", 0)
        End Try
        Try
            rptPresupuesto.SetParameterValue("prmTipoRet3", FormatNumber(tablaIva(2)("retencion")))
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmTipoRet3", 0)
        End Try
        Try
            rptPresupuesto.SetParameterValue("prmCuotaRet3", FormatNumber(tablaIva(2)("SumaDecuotaretencion")))
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmCuotaRet3", 0)
        End Try

        ' Fourth and last tax slot, filled from row 3.
        Try
            rptPresupuesto.SetParameterValue("prmBase4", FormatNumber(tablaIva(3)("SumaDetotal")))
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmBase4", 0)
        End Try
        Try
            rptPresupuesto.SetParameterValue("prmTipoIva4", FormatNumber(tablaIva(3)("iva")))
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmTipoIva4", 0)
        End Try
        Try
            rptPresupuesto.SetParameterValue("prmCuotaIva4", FormatNumber(tablaIva(3)("SumaDecuotaiva")))
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmCuotaIva4", 0)
        End Try
        Try
            rptPresupuesto.SetParameterValue("prmTipoRe4", "")
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmTipoRe4", 0)
        End Try
        Try
            rptPresupuesto.SetParameterValue("prmCuotaRe4", "")
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmCuotaRe4", 0)
        End Try
        Try
            rptPresupuesto.SetParameterValue("prmTipoRet4", FormatNumber(tablaIva(3)("retencion")))
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmTipoRet4", 0)
        End Try
        Try
            rptPresupuesto.SetParameterValue("prmCuotaRet4", FormatNumber(tablaIva(3)("SumaDecuotaretencion")))
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmCuotaRet4", 0)
        End Try
        Try
            ' The printed total is the stored budget total, not a sum of the grouped rows above,
            ' so the two can differ only if the stored total disagrees with the line items.
            rptPresupuesto.SetParameterValue("prmTotalpresupuesto", FormatNumber(rowPresupuesto("total")))
        Catch ex As Exception
            rptPresupuesto.SetParameterValue("prmTotalpresupuesto", 0)
        End Try
        ' The payment form is passed as the raw column value without a null check.
        rptPresupuesto.SetParameterValue("prmFormaPago", rowPresupuesto("formapago"))

        Dim TotalFacturaRe As Double = rowPresupuesto("total")

        ' The legend text is taken as stored in escificacionpresupuesto; a null one gives an empty legend.
        Dim precifamosFactura As String = rowEmpresa("escificacionpresupuesto").ToString()
        rptPresupuesto.SetParameterValue("prmLeyenda", precifamosFactura)

        ' The caller receives a report with its data source and parameters already set. The set of
        ' company parameters depends on the branch taken, and "Personalizada 2" has no logo or
        ' separate name parameters.
        Return rptPresupuesto
    End Function

End Module
