''' <summary>
''' Builds an XBRL annual-accounts instance for the active company from its ledger and writes it to
''' a fixed file name in a chosen folder. generar loads the company row into the module field
''' rwEmpresa and then calls generarDeposito_xbrl, which declares namespaces, contexts and units and
''' then writes facts in a fixed order while it adds subtotals up in local Doubles. Each
''' ledger-backed amount comes from sqlSituacion for balance-sheet lines or from sqlPyg for
''' profit-and-loss lines. Both return one row with a prior-year column ejer_0 and a current-year
''' column ejer_1. The company row is shared module state, so the writer depends on generar having
''' loaded it first in the same call chain. saldoPyG builds its own single-column query over the
''' same joined ledger tables.
''' </summary>
Module modLegalizacionCuentas

    ''' <summary>
    ''' Holds the active company row loaded by generar. generarDeposito_xbrl has no other source for
    ''' it, so it must always run after generar has set it for the same company.
    ''' </summary>
    Dim rwEmpresa As DataRow

    ''' <summary>
    ''' Genera las cuentas anuales
    ''' </summary>
    ''' <param name="ejercicio">Ejercicio</param>
    ''' <param name="ruta">Ruta del fichero en el que guarda las cuentas anuales</param>
    ''' <param name="fechaJunta">Fecha de la junta general</param>
    ''' <param name="bgwLegalizacion">BackGroundWorker para mostrar el Form de progreso</param>
    Friend Sub generar(ejercicio As Integer, ruta As String, fechaJunta As String, bgwLegalizacion As System.ComponentModel.BackgroundWorker)

        ' Rows(0) throws when no empresas row has the active company's id, so no file is started
        ' in that case. The row is kept in rwEmpresa for the cif, name and address read later.
        rwEmpresa = modConexionServer.consultar("SELECT * FROM empresas WHERE id=" & modComunes.IDEMPRESAACTIVA, modConexionServer.bdComunServer).Rows(0)

        ' The call runs on the caller's thread and returns only after the writer has been closed.
        ' No Try block appears in either method, so an exception from a query or from the XML
        ' writer propagates out of generar to its caller. ejercicio and ruta are passed through
        ' unchanged.
        generarDeposito_xbrl(ejercicio, ruta, bgwLegalizacion)

    End Sub

    ''' <summary>
    ''' Writes DEPOSITO.xbrl into the folder ruta. The file contains the namespace declarations,
    ''' four contexts, three units, balance-sheet and profit-and-loss facts for ejercicio and the
    ''' year before, and then company, staff, period and profit-distribution notes. Totals are
    ''' accumulated while their components are written, so the order of the blocks is what makes
    ''' each total correct.
    ''' </summary>
    Private Sub generarDeposito_xbrl(ejercicio As Integer, ruta As String, bgwLegalizacion As System.ComponentModel.BackgroundWorker)
        ' Holds only the local part of a concept name. Each write block puts a namespace prefix in
        ' front of it, and the variable is reassigned before every concept, so a later block never
        ' reuses an earlier block's name by accident.
        Dim sNombreFichero As String
        ' Asset accumulators. Visual Basic sets local Doubles to 0 when they are declared, so
        ' every running total here starts at zero without an explicit assignment. The *Act
        ' variables follow ejercicio and the *Ant variables follow the year before.
        Dim dNoCorrAct, dNoCorrAnt, dCorrAct, dCorrAnt, dDeudAct, dDeudAnt, dTotalActivoAct, dTotalActivoAnt As Double
        ' Equity accumulators form a three-level chain. dCapital feeds dFondos, and dFondos feeds
        ' dPatrimonio, each only through the block that writes the subtotal below it.
        Dim dCapitalAct, dCapitalAnt, dFondosAct, dFondosAnt, dPatrimonioAct, dPatrimonioAnt As Double
        ' Non-current liability accumulators. dDeudasLP collects the two long-term debt lines and
        ' is the only value ever added into dPasNoCorr.
        Dim dDeudasLPAct, dDeudasLPAnt, dPasNoCorrAct, dPasNoCorrAnt As Double
        ' Current liability accumulators. dDeudasCP and dAcreed each collect two ledger lines and
        ' are then both added into dPasCorr. dTotalPasivo is assigned once, from the three
        ' top-level equity and liability totals, rather than accumulated.
        Dim dDeudasCPAct, dDeudasCPAnt, dPasCorrAct, dPasCorrAnt, dAcreedAct, dAcreedAnt, dTotalPasivoAct, dTotalPasivoAnt As Double
        ' Profit-and-loss accumulators. dExplot and dFinanc collect ledger lines. dAntesImp and
        ' dResultado are assigned from them rather than accumulated, and dBaseReparto is a copy of
        ' the current-year result.
        Dim dExplotAct, dExplotAnt, dFinancAct, dFinancAnt, dAntesImpAct, dAntesImpAnt, dResultadoAct, dResultadoAnt, dBaseReparto As Double
        ' dt is reassigned by every query call, so each block reads only the row returned by its
        ' own query. Code that reads dt after a later query would get another concept's figures.
        Dim dt As DataTable
        Dim cif As String
        ' Every element in the file is written through this single XmlTextWriter, which keeps its
        ' own stack of open elements. The order of the Start and End calls is therefore what
        ' decides which element is nested inside which.
        Dim wr As System.Xml.XmlTextWriter

        ' The same cif identifies the entity in all four contexts.
        cif = rwEmpresa.Item("cif")

        ' ruta is a folder and the file name is fixed, so an existing DEPOSITO.xbrl in that folder
        ' is replaced.
        wr = New System.Xml.XmlTextWriter(ruta & "\DEPOSITO.xbrl", System.Text.Encoding.UTF8)
        ' Indented formatting only adds line breaks and indentation between elements, so the file
        ' is readable by eye while element names, attribute values and fact text stay the same.
        wr.Formatting = System.Xml.Formatting.Indented
        ' Emits the XML declaration before any element. The encoding it names follows the UTF8
        ' encoding that was passed to the constructor.
        wr.WriteStartDocument()
        ' Inside the With block every leading dot refers to wr, so each of the many repeated
        ' blocks below is a call on the same writer.
        With wr
            ' The root element stays open until WriteEndDocument at the end of the method.
            .WriteStartElement("xbrli:xbrl")

            ' Every prefix used in an element name below has to be declared in this list, or that
            ' element is left outside the namespace it is meant to belong to. The taxonomy URIs
            ' carry dated paths that must agree with the schema reference written next.
            .WriteAttributeString("xmlns:pgc07p", "http://www.icac.meh.es/es/fr/gaap/pgc07/cuentas/pymes/2018-01-01")
            ' The prefixes are declared as xmlns attributes on the root element, so they are in
            ' scope for every element below and for any prefixed name written as element text,
            ' such as the unit measures.
            .WriteAttributeString("xmlns:pgc07mp", "http://www.icac.meh.es/es/fr/gaap/pgc07/memoria/pymes/2018-01-01")
            .WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
            .WriteAttributeString("xmlns:pgc07m-roles", "http://www.icac.meh.es/es/fr/gaap/pgc07/memoria/roles/2018-01-01")
            ' pgc-07-c-bs and pgc-07-c-ap are the two prefixes used by every balance-sheet and
            ' profit-and-loss fact in this file, so the financial facts depend on these two
            ' declarations.
            .WriteAttributeString("xmlns:pgc-07-c-bs", "http://www.icac.meh.es/es/fr/gaap/pgc07/comun-base/2018-01-01")
            ' The iso4217 prefix names no element. It appears only in the text of the euro unit's
            ' measure, a prefixed name that is resolved through this declaration.
            .WriteAttributeString("xmlns:iso4217", "http://www.xbrl.org/2003/iso4217")
            .WriteAttributeString("xmlns:dgi-gen-ex", "http://www.xbrl.org.es/es/2008/dgi/gp/gen-ex/2016-01-01")
            .WriteAttributeString("xmlns:pgc-07-ref", "http://www.icac.meh.es/es/fr/gaap/pgc07/referenceParts/2018-01-01")
            ' xlink is used for attribute names on the schema reference and on the footnote link,
            ' not as an element prefix.
            .WriteAttributeString("xmlns:xlink", "http://www.w3.org/1999/xlink")
            .WriteAttributeString("xmlns:dgi-rel", "http://www.xbrl.org.es/es/2008/dgi/gp/rel/2016-01-01")
            .WriteAttributeString("xmlns:dgi-lc-int", "http://www.xbrl.org.es/es/2008/dgi/gp/lc-int/2016-01-01")
            ' pgc07mc-apdo0 prefixes the identification, activity, staff and presentation tuples,
            ' together with several of the elements nested inside them.
            .WriteAttributeString("xmlns:pgc07mc-apdo0", "http://www.icac.meh.es/es/fr/gaap/pgc07/memoria/comun/apartado0/IdentificacionGeneral/2018-01-01")
            ' The link prefix names the schema reference written just after these declarations and
            ' the footnote link written last.
            .WriteAttributeString("xmlns:link", "http://www.xbrl.org/2003/linkbase")
            ' dgi-eco-bas prefixes the activity description, the activity-code container and every
            ' staff count inside the staff tuples.
            .WriteAttributeString("xmlns:dgi-eco-bas", "http://www.xbrl.org.es/es/2008/dgi/gp/eco-bas/2016-01-01")
            .WriteAttributeString("xmlns:dgi-dat-inf", "http://www.xbrl.org.es/es/2008/dgi/gp/dat-inf/2016-01-01")
            .WriteAttributeString("xmlns:pgc-07-p-pyg", "http://www.icac.meh.es/es/fr/gaap/pgc07/cuentas/pymes/PerdidasGanancias/2018-01-01")
            .WriteAttributeString("xmlns:pgc07d-reclsf", "http://www.icac.meh.es/es/fr/gaap/pgc07/memoria/comun/ReclasificacionInstrumentosFinancieros/Dimension/2018-01-01")
            ' pgc07mc-bs prefixes the profit-distribution facts and the payment-period facts
            ' written near the end of the file.
            .WriteAttributeString("xmlns:pgc07mc-bs", "http://www.icac.meh.es/es/fr/gaap/pgc07/memoria/comun/base/2018-01-01")
            .WriteAttributeString("xmlns:pgc07m-d-pv", "http://www.icac.meh.es/es/fr/gaap/pgc07/memoria/comun/PartesVinculadas/Dimension/2018-01-01")
            ' dgi-est-gen prefixes the identifier value, legal name, address line, municipality,
            ' postal code and telephone facts of the identification tuple.
            .WriteAttributeString("xmlns:dgi-est-gen", "http://www.xbrl.org.es/es/2008/dgi/gp/est-gen/2016-01-01")
            .WriteAttributeString("xmlns:xbrli", "http://www.xbrl.org/2003/instance")
            .WriteAttributeString("xmlns:pgc07d-plzven", "http://www.icac.meh.es/es/fr/gaap/pgc07/memoria/comun/PlazoVencimientoInstrumentosFinancieros/Dimension/2018-01-01")
            .WriteAttributeString("xmlns:pgc-07-p", "http://www.icac.meh.es/es/fr/gaap/pgc07/pymes/2018-01-01")
            .WriteAttributeString("xmlns:dgi-lc-es", "http://www.xbrl.org.es/es/2008/dgi/gp/lc-es/2016-01-01")
            ' pgc07mp-apdo0 is used by a single fact, the flag written as the literal text False
            ' after the presentation tuples.
            .WriteAttributeString("xmlns:pgc07mp-apdo0", "http://www.icac.meh.es/es/fr/gaap/pgc07/memoria/pymes/apartado0/IdentificacionGeneral/2018-01-01")
            .WriteAttributeString("xmlns:pgc07mc-ap", "http://www.icac.meh.es/es/fr/gaap/pgc07/memoria/comun/abreviadoPymes/2018-01-01")
            .WriteAttributeString("xmlns:pgc-07-types", "http://www.icac.meh.es/es/fr/gaap/pgc07/types/2018-01-01")
            .WriteAttributeString("xmlns:pgc07d-clase", "http://www.icac.meh.es/es/fr/gaap/pgc07/memoria/comun/ClasesInstrumentosFinancieros/Dimension/2018-01-01")
            .WriteAttributeString("xmlns:dgi-types", "http://www.xbrl.org.es/es/2008/dgi/gp/types/2016-01-01")
            .WriteAttributeString("xmlns:xbrldt", "http://xbrl.org/2005/xbrldt")
            .WriteAttributeString("xmlns:pgc-07-roles", "http://www.icac.meh.es/es/fr/gaap/pgc07/roles/2018-01-01")
            .WriteAttributeString("xmlns:dgi-cnae-09", "http://www.xbrl.org.es/es/2008/dgi/gp/lc-cnae-2009/2016-01-01")
            .WriteAttributeString("xmlns:ref", "http://www.xbrl.org/2004/ref")
            .WriteAttributeString("xmlns:pgc-07-p-bal", "http://www.icac.meh.es/es/fr/gaap/pgc07/cuentas/pymes/balance/2018-01-01")
            .WriteAttributeString("xmlns:dgi-gen-bas", "http://www.xbrl.org.es/es/2008/dgi/gp/gen-bas/2016-01-01")
            .WriteAttributeString("xmlns:pgc-07-c-ap", "http://www.icac.meh.es/es/fr/gaap/pgc07/comun-abreviadopymes/2018-01-01")

            ' Points the instance at the taxonomy entry point for small firms that it is validated
            ' against.
            .WriteElementString("link:schemaRef xlink:type=""simple"" xlink:href=""http://www.icac.meh.es/taxonomia/pgc-2018-01-01/pgc07-pymes.xsd""", "")

            ' Four contexts are declared. The I.* contexts are instants on 31 December and are
            ' used by the balance sheet. The D.* contexts run from 1 January to 31 December and
            ' are used by profit and loss and the notes. ACTUAL is ejercicio and ANTERIOR is the
            ' year before. For ejercicio 2024, I.ANTERIOR is 2023-12-31 and D.ACTUAL runs from
            ' 2024-01-01 to 2024-12-31. Every contextRef written below has to name one of these
            ' four ids exactly.
            .WriteStartElement("xbrli:context")
            ' These id values are the only targets of the contextRef attributes. They are plain
            ' strings, and nothing in this method checks that a contextRef written later matches
            ' one of them.
            .WriteAttributeString("id", "I.ACTUAL")
            .WriteStartElement("xbrli:entity")
            .WriteStartElement("xbrli:identifier")
            ' The scheme attribute qualifies the cif. The same scheme string is repeated in each
            ' of the four contexts, and scheme and identifier together are what make the four
            ' contexts describe one entity, so both must stay identical in all four.
            .WriteAttributeString("scheme", "http://www.icac.meh.es/xbrl")
            .WriteString(cif)
            ' The first call closes the identifier and the second closes the entity, so the period
            ' that follows is a sibling of the entity inside the same context.
            .WriteEndElement()
            .WriteEndElement()
            .WriteStartElement("xbrli:period")
            .WriteStartElement("xbrli:instant")
            ' The period is built from the year alone, so every filing covers a calendar year
            ' ending on 31 December.
            .WriteString(ejercicio & "-12-31")
            .WriteEndElement()
            .WriteEndElement()
            ' The third close ends the context itself, so the next context starts directly under
            ' the root as a sibling.
            .WriteEndElement()


            .WriteStartElement("xbrli:context")
            ' The instant one year before I.ACTUAL, on the same month and day. The balance-sheet
            ' blocks send every ejer_0 amount to this context.
            .WriteAttributeString("id", "I.ANTERIOR")
            .WriteStartElement("xbrli:entity")
            .WriteStartElement("xbrli:identifier")
            .WriteAttributeString("scheme", "http://www.icac.meh.es/xbrl")
            .WriteString(cif)
            .WriteEndElement()
            .WriteEndElement()
            .WriteStartElement("xbrli:period")
            .WriteStartElement("xbrli:instant")
            .WriteString((ejercicio - 1) & "-12-31")
            .WriteEndElement()
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("xbrli:context")
            ' D.ACTUAL covers the whole of ejercicio. It is used by the current-year
            ' profit-and-loss lines, the identification and activity tuples, the first staff and
            ' presentation tuples and the current-year distribution facts.
            .WriteAttributeString("id", "D.ACTUAL")
            .WriteStartElement("xbrli:entity")
            .WriteStartElement("xbrli:identifier")
            .WriteAttributeString("scheme", "http://www.icac.meh.es/xbrl")
            .WriteString(cif)
            .WriteEndElement()
            .WriteEndElement()
            .WriteStartElement("xbrli:period")
            ' A duration period has separate startDate and endDate children in that order, where
            ' the I.* contexts have a single instant element.
            .WriteStartElement("xbrli:startDate")
            .WriteString(ejercicio & "-01-01")
            .WriteEndElement()
            .WriteStartElement("xbrli:endDate")
            .WriteString(ejercicio & "-12-31")
            .WriteEndElement()
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("xbrli:context")
            ' D.ANTERIOR is used by the prior-year profit-and-loss lines, the second staff tuple,
            ' the second presentation tuple and most of the prior-year distribution facts.
            .WriteAttributeString("id", "D.ANTERIOR")
            .WriteStartElement("xbrli:entity")
            .WriteStartElement("xbrli:identifier")
            .WriteAttributeString("scheme", "http://www.icac.meh.es/xbrl")
            .WriteString(cif)
            .WriteEndElement()
            .WriteEndElement()
            .WriteStartElement("xbrli:period")
            .WriteStartElement("xbrli:startDate")
            ' & binds more loosely than -, so the subtraction happens before the text is appended.
            ' For 2024 this gives "2023-01-01".
            .WriteString(ejercicio - 1 & "-01-01")
            .WriteEndElement()
            .WriteStartElement("xbrli:endDate")
            .WriteString(ejercicio - 1 & "-12-31")
            .WriteEndElement()
            .WriteEndElement()
            .WriteEndElement()

            ' The ids declared here are what the unitRef attributes refer to, matched character
            ' for character. Renaming an id means changing every unitRef that uses it.
            .WriteStartElement("xbrli:unit")
            ' Every monetary fact in the file points to this unit through unitRef="euro".
            .WriteAttributeString("id", "euro")
            .WriteStartElement("xbrli:measure")
            ' The measure is written as plain text. Its iso4217 prefix is resolved through the
            ' namespace declared on the root element.
            .WriteString("iso4217:EUR")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("xbrli:unit")
            .WriteAttributeString("id", "shares")
            .WriteStartElement("xbrli:measure")
            .WriteString("xbrli:shares")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("xbrli:unit")
            ' pure is the unit of the staff counts and the page count, which are plain numbers
            ' with no currency.
            .WriteAttributeString("id", "pure")
            .WriteStartElement("xbrli:measure")
            .WriteString("xbrli:pure")
            .WriteEndElement()
            .WriteEndElement()

            ' sNombreFichero is the concept name appended after the namespace prefix. Changing it
            ' changes which taxonomy element the amount is reported under.
            sNombreFichero = "ActivoNoCorrienteInmovilizadoIntangible"
            ' The first argument is a comma-separated list of account prefixes. sqlSituacion turns
            ' it into an OR chain of LIKE tests and returns one row whose ejer_0 and ejer_1
            ' columns the two blocks below read.
            dt = sqlSituacion("20,280,290", ejercicio)
            ' Every ledger-backed line below follows this pattern. ejer_1 feeds the fact for the
            ' chosen year and ejer_0 feeds the fact for the year before. A NULL or zero sum writes
            ' no element and adds nothing to the running total, so an account group with no
            ' movement simply does not appear in the file. The IsDBNull test must stay first,
            ' because AndAlso is what keeps the numeric comparison from ever seeing a DBNull
            ' value.
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                ' decimals="2" states the precision of the reported figure as two decimal places.
                ' It is an attribute of the fact and does not itself round the text that is
                ' written.
                .WriteAttributeString("decimals", "2")
                ' I.ACTUAL, because a balance-sheet line reports a position at the closing instant
                ' rather than a flow over the year.
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                ' The raw column value is passed to formatoDecimalDb, and the same value is added
                ' to the running total just below, so the written fact and the total both come
                ' from one read of the row.
                .WriteString(formatoDecimalDb(dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                ' Running totals are only increased inside the block that writes the matching
                ' fact. Each subtotal therefore equals the sum of its component facts as they
                ' appear in the file.
                dNoCorrAct = dNoCorrAct + dt.Rows(0).Item("ejer_1")
            End If
            ' The prior-year fact goes to I.ANTERIOR and accumulates into the *Ant variable. The
            ' two years never share a total, so every change has to be made on both halves.
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                ' The item is an Object, so this addition relies on Visual Basic converting it at
                ' run time. That conversion cannot meet DBNull, because the IsDBNull test in the
                ' condition has already ruled it out.
                dNoCorrAnt = dNoCorrAnt + dt.Rows(0).Item("ejer_0")
            End If

            sNombreFichero = "ActivoNoCorrienteInmovilizadoMaterial"
            ' Four prefixes this time. The result row has the same two columns whatever the number
            ' of prefixes in the list.
            dt = sqlSituacion("21,281,291,23", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dNoCorrAct = dNoCorrAct + dt.Rows(0).Item("ejer_1")
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dNoCorrAnt = dNoCorrAnt + dt.Rows(0).Item("ejer_0")
            End If

            sNombreFichero = "ActivoNoCorrienteInmovilizadoMaterialTerrenosConstrucciones"
            ' None of these prefixes overlaps those of the previous block, which are 21, 281, 291
            ' and 23, so no ledger line is summed in both blocks.
            dt = sqlSituacion("22,282,292", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dNoCorrAct = dNoCorrAct + dt.Rows(0).Item("ejer_1")
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dNoCorrAnt = dNoCorrAnt + dt.Rows(0).Item("ejer_0")
            End If

            sNombreFichero = "ActivoNoCorrienteInversionesEmpresasGrupoEmpresasAsociadasLargoPlazo"
            ' Four-digit prefixes such as 2403 select only part of a three-digit group, so the
            ' rest of that group can go to another block. For example, 2405 appears in the next
            ' block's list.
            dt = sqlSituacion("2403,2404,2413,2414,2423,2424,2493,2494,293,2943,2944,2953,2954", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dNoCorrAct = dNoCorrAct + dt.Rows(0).Item("ejer_1")
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dNoCorrAnt = dNoCorrAnt + dt.Rows(0).Item("ejer_0")
            End If

            sNombreFichero = "ActivoNoCorrienteInversionesFinancierasLargoPlazo"
            ' 26 is a two-digit prefix here, so it takes every subcuenta that starts with 26,
            ' whatever its remaining digits.
            dt = sqlSituacion("2405,2415,2425,2495,250,251,252,253,254,255,257,258,259,26,2945,2955,297,298", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dNoCorrAct = dNoCorrAct + dt.Rows(0).Item("ejer_1")
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dNoCorrAnt = dNoCorrAnt + dt.Rows(0).Item("ejer_0")
            End If

            ' This total is written only after all five non-current groups above have been added.
            ' A group moved below this point would be missing from it. For example, intangible
            ' 5000.00 plus material 20000.00 gives 25000.00.
            sNombreFichero = "ActivoNoCorriente"
            ' Zero means either that no component was written or that the components cancelled
            ' out. In both cases the total element is left out, while a negative total is still
            ' written.
            If dNoCorrAct <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dNoCorrAct))
                .WriteEndElement()
            End If
            If dNoCorrAnt <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dNoCorrAnt))
                .WriteEndElement()
            End If


            ' Current assets start here. dCorrAct and dCorrAnt collect inventories directly,
            ' receivables through the dDeud subtotal below, and then short-term investments and
            ' cash.
            sNombreFichero = "ActivoCorrienteExistencias"
            ' 407 is listed here among the 3x prefixes, so subcuentas starting with 407 count
            ' towards inventories. The payables block on the liabilities side lists 400 to 406 and
            ' leaves 407 out.
            dt = sqlSituacion("30,31,32,33,34,35,36,39,407", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dCorrAct = dCorrAct + dt.Rows(0).Item("ejer_1")
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dCorrAnt = dCorrAnt + dt.Rows(0).Item("ejer_0")
            End If

            ' Receivables accumulate into dDeudAct and dDeudAnt first. They reach the
            ' current-asset total only through the subtotal that closes this group.
            sNombreFichero = "ActivoCorrienteDeudoresComercialesOtrasCuentasCobrarClientesVentasPrestacionesServicios"
            ' The three-digit prefixes 436 and 437 are distinct from 438, which the
            ' other-creditors block reads on the liabilities side, so no line is shared between
            ' the two.
            dt = sqlSituacion("430,431,432,433,434,435,436,437,490,493", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dDeudAct = dDeudAct + dt.Rows(0).Item("ejer_1")
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dDeudAnt = dDeudAnt + dt.Rows(0).Item("ejer_0")
            End If

            sNombreFichero = "ActivoCorrienteDeudoresComercialesOtrasCuentasCobrarOtrosDeudores"
            ' 44 is a two-digit prefix, so it takes every 44x subcuenta. None of the other
            ' 4-prefixed codes in this file begins with 44, so none of them overlaps this one.
            dt = sqlSituacion("44,460,470,471,472,473,5531,5533,544", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                ' This concept is written under the pgc-07-c-ap prefix, while its neighbours use
                ' pgc-07-c-bs. The prefix decides which taxonomy the element is resolved in, so it
                ' cannot be swapped without changing the concept itself.
                .WriteStartElement("pgc-07-c-ap:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dDeudAct = dDeudAct + dt.Rows(0).Item("ejer_1")
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                ' The prior-year branch uses the same pgc-07-c-ap element as the current-year
                ' branch. The prefix has to match in the two branches for both years to report the
                ' same concept.
                .WriteStartElement("pgc-07-c-ap:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dDeudAnt = dDeudAnt + dt.Rows(0).Item("ejer_0")
            End If

            ' The subtotal is written and added to current assets only when it is non-zero. For
            ' example, customers at 8000.00 and other debtors at 1500.00 give 9500.00 here and add
            ' 9500.00 to dCorrAct.
            sNombreFichero = "ActivoCorrienteDeudoresComercialesOtrasCuentasCobrar"
            If dDeudAct <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dDeudAct))
                .WriteEndElement()
                ' Adding the subtotal rather than each component keeps every receivables amount
                ' counted exactly once in dCorrAct.
                dCorrAct = dCorrAct + dDeudAct
            End If
            If dDeudAnt <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dDeudAnt))
                .WriteEndElement()
                dCorrAnt = dCorrAnt + dDeudAnt
            End If

            sNombreFichero = "ActivoCorrienteInversionesFinancierasCortoPlazo"
            ' Prefixes 540 to 549 appear here except 544, which the other-debtors block above
            ' reads. Each of those subcuentas therefore lands in exactly one of the two blocks.
            dt = sqlSituacion("5305,5315,5325,5335,5345,5355,5395,540,541,542,543,545,546,547,548,549,5590,5593,565,566,5945,5955,597,598", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dCorrAct = dCorrAct + dt.Rows(0).Item("ejer_1")
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dCorrAnt = dCorrAnt + dt.Rows(0).Item("ejer_0")
            End If

            ' A single two-digit prefix, so every account beginning with 57 is included.
            sNombreFichero = "ActivoCorrienteEfectivoOtrosActivosLiquidosEquivalentes"
            dt = sqlSituacion("57", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dCorrAct = dCorrAct + dt.Rows(0).Item("ejer_1")
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dCorrAnt = dCorrAnt + dt.Rows(0).Item("ejer_0")
            End If


            sNombreFichero = "ActivoCorriente"
            ' At this point dCorrAct holds inventories, the receivables subtotal if it was
            ' non-zero, short-term investments and cash. Only a zero total is skipped, so a
            ' negative total is still written.
            If dCorrAct <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dCorrAct))
                .WriteEndElement()
            End If
            If dCorrAnt <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dCorrAnt))
                .WriteEndElement()
            End If

            ' The grand total is current plus non-current assets. For example, 12000.00 plus
            ' 30000.00 gives 42000.00.
            sNombreFichero = "TotalActivo"
            ' Both totals are computed from the final current and non-current accumulators before
            ' either is written. None of the asset variables changes after this point.
            dTotalActivoAct = dCorrAct + dNoCorrAct
            dTotalActivoAnt = dCorrAnt + dNoCorrAnt
            If dCorrAct <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dTotalActivoAct))
                .WriteEndElement()
            End If
            If dCorrAnt <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dTotalActivoAnt))
                .WriteEndElement()
            End If


            ' From here on, balances are negated before they are written and summed, so an amount
            ' stored as negative in importe is reported as a positive figure. For example, an
            ' ejer_1 of -3000.00 is written as 3000.00 and adds 3000.00 to the total.
            sNombreFichero = "PatrimonioNetoFondosPropiosCapitalEscriturado"
            ' Prefixes 100 to 102 feed dCapital rather than dFondos, so they pass through the
            ' capital subtotal before they reach own funds.
            dt = sqlSituacion("100,101,102", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                ' The negated expression written here is the same one used on the accumulation
                ' line, so the written value and the amount added to dCapitalAct always agree.
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dCapitalAct = dCapitalAct + (-dt.Rows(0).Item("ejer_1"))
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dCapitalAnt = dCapitalAnt + (-dt.Rows(0).Item("ejer_0"))
            End If

            ' Capital is itself a subtotal. Its only component is the subscribed capital above,
            ' and it reaches dFondos only through this block.
            sNombreFichero = "PatrimonioNetoFondosPropiosCapital"
            If dCapitalAct <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dCapitalAct))
                .WriteEndElement()
                ' The capital subtotal enters dFondos only when it is non-zero. A zero subtotal
                ' would add nothing anyway, so the result is the same as an unconditional
                ' addition.
                dFondosAct = dFondosAct + dCapitalAct
            End If
            If dCapitalAnt <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dCapitalAnt))
                .WriteEndElement()
                dFondosAnt = dFondosAnt + dCapitalAnt
            End If


            ' Reserves, prior-year results and the result for the year are added straight into
            ' dFondos, with no intermediate subtotal.
            sNombreFichero = "PatrimonioNetoFondosPropiosReservas"
            ' The list goes from 115 straight to 119, so only these five three-digit prefixes are
            ' summed as reserves.
            dt = sqlSituacion("112,113,114,115,119", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dFondosAct = dFondosAct + (-dt.Rows(0).Item("ejer_1"))
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dFondosAnt = dFondosAnt + (-dt.Rows(0).Item("ejer_0"))
            End If

            sNombreFichero = "PatrimonioNetoFondosPropiosResultadosEjerciciosAnteriores"
            ' After negation, a positive stored sum for 120 or 121 is written as a negative figure
            ' and lowers dFondos, and a negative stored sum raises it.
            dt = sqlSituacion("120,121", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dFondosAct = dFondosAct + (-dt.Rows(0).Item("ejer_1"))
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dFondosAnt = dFondosAnt + (-dt.Rows(0).Item("ejer_0"))
            End If

            ' This is the balance-sheet account for the result. The profit-and-loss result further
            ' down is computed on its own from income and expense accounts, and nothing compares
            ' the two figures.
            sNombreFichero = "PatrimonioNetoFondosPropiosResultadoEjercicio"
            ' Only the 129 prefix is read. The profit-and-loss result calculated later is not fed
            ' back into this line, so it shows whatever the ledger posts to 129 inside each year.
            dt = sqlSituacion("129", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dFondosAct = dFondosAct + (-dt.Rows(0).Item("ejer_1"))
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dFondosAnt = dFondosAnt + (-dt.Rows(0).Item("ejer_0"))
            End If

            sNombreFichero = "PatrimonioNetoFondosPropios"
            If dCorrAct <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dFondosAct))
                .WriteEndElement()
                dPatrimonioAct = dPatrimonioAct + dFondosAct
            End If
            If dCorrAnt <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dFondosAnt))
                .WriteEndElement()
                dPatrimonioAnt = dPatrimonioAnt + dFondosAnt
            End If

            ' Net equity is built from own funds only, so it holds dFondos whenever own funds were
            ' added to it above.
            sNombreFichero = "PatrimonioNeto"
            If dPatrimonioAct <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dPatrimonioAct))
                .WriteEndElement()
            End If
            If dPatrimonioAnt <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dPatrimonioAnt))
                .WriteEndElement()
            End If


            ' Liabilities use the same negation as equity. Long-term bank debt and other long-term
            ' debt combine into dDeudasLP, which is the only component of non-current liabilities.
            sNombreFichero = "PasivoNoCorrienteDeudasLargoPlazoDeudasEntidadesCredito"
            ' 1605 and 170 are the two prefixes summed here. They are negated like the equity
            ' lines, so a stored negative balance is written as a positive debt figure.
            dt = sqlSituacion("1605,170", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dDeudasLPAct = dDeudasLPAct + (-dt.Rows(0).Item("ejer_1"))
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dDeudasLPAnt = dDeudasLPAnt + (-dt.Rows(0).Item("ejer_0"))
            End If

            sNombreFichero = "PasivoNoCorrienteDeudasLargoPlazoOtrasDeudas"
            ' The pgc-07-c-ap prefix again, as on the other OtrasDeudas and Otros lines in this
            ' file. The subtotal that follows goes back to pgc-07-c-bs.
            dt = sqlSituacion("1615,1635,171,172,173,175,176,177,178,179,180,185,189", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-ap:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dDeudasLPAct = dDeudasLPAct + (-dt.Rows(0).Item("ejer_1"))
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-ap:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dDeudasLPAnt = dDeudasLPAnt + (-dt.Rows(0).Item("ejer_0"))
            End If

            sNombreFichero = "PasivoNoCorrienteDeudasLargoPlazo"
            ' Written under pgc-07-c-bs even though one of its components used pgc-07-c-ap. A
            ' subtotal and its components are resolved separately, so they do not need to share a
            ' prefix.
            If dDeudasLPAct <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dDeudasLPAct))
                .WriteEndElement()
                ' This is the only addition to dPasNoCorrAct, so the non-current total always
                ' equals the long-term debt subtotal. The same holds for the prior-year pair.
                dPasNoCorrAct = dPasNoCorrAct + dDeudasLPAct
            End If
            If dDeudasLPAnt <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dDeudasLPAnt))
                .WriteEndElement()
                dPasNoCorrAnt = dPasNoCorrAnt + dDeudasLPAnt
            End If

            sNombreFichero = "PasivoNoCorriente"
            ' Because dPasNoCorrAct equals dDeudasLPAct, this element is written exactly when the
            ' subtotal above was written, and with the same value.
            If dPasNoCorrAct <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dPasNoCorrAct))
                .WriteEndElement()
            End If
            If dPasNoCorrAnt <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dPasNoCorrAnt))
                .WriteEndElement()
            End If

            ' Short-term debt and trade payables each feed their own subtotal, and both of those
            ' subtotals feed dPasCorr.
            sNombreFichero = "PasivoCorrienteDeudasCortoPlazoDeudasEntidadesCredito"
            ' 5105, 520 and 527 are read here. The other 52x prefixes listed in this method go to
            ' the next block.
            dt = sqlSituacion("5105,520,527", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dDeudasCPAct = dDeudasCPAct + (-dt.Rows(0).Item("ejer_1"))
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dDeudasCPAnt = dDeudasCPAnt + (-dt.Rows(0).Item("ejer_0"))
            End If

            sNombreFichero = "PasivoCorrienteDeudasCortoPlazoOtrasDeudas"
            ' The longest list in the method, mixing 1xx and 5xx prefixes. 1034 and 1044 are
            ' four-digit codes, so they take only the subcuentas of 103 and 104 that begin with
            ' those four digits.
            dt = sqlSituacion("1034,1044,190,192,194,500,501,505,506,509,5115,5135,5145,521,522,523,525,526,528,551,5525,5530,5532,555,5565,5566,5595,5598,560,561,569", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-ap:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dDeudasCPAct = dDeudasCPAct + (-dt.Rows(0).Item("ejer_1"))
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-ap:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dDeudasCPAnt = dDeudasCPAnt + (-dt.Rows(0).Item("ejer_0"))
            End If

            sNombreFichero = "PasivoCorrienteDeudasCortoPlazo"
            If dDeudasCPAct <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dDeudasCPAct))
                .WriteEndElement()
                ' Like the other subtotals, dDeudasCP reaches dPasCorr only through this branch,
                ' so a zero subtotal contributes nothing to current liabilities.
                dPasCorrAct = dPasCorrAct + dDeudasCPAct
            End If
            If dDeudasCPAnt <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dDeudasCPAnt))
                .WriteEndElement()
                dPasCorrAnt = dPasCorrAnt + dDeudasCPAnt
            End If

            sNombreFichero = "PasivoCorrienteAcreedoresComercialesOtrasCuentasPagarProveedores"
            ' The list runs from 400 to 406 without 402. 407 is read with inventories on the asset
            ' side.
            dt = sqlSituacion("400,401,403,404,405,406", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dAcreedAct = dAcreedAct + (-dt.Rows(0).Item("ejer_1"))
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dAcreedAnt = dAcreedAnt + (-dt.Rows(0).Item("ejer_0"))
            End If

            sNombreFichero = "PasivoCorrienteAcreedoresComercialesOtrasCuentasPagarOtrosAcreedores"
            ' 41 is a two-digit prefix, so every 41x subcuenta is included. 438 is taken from the
            ' 43x group, whose other listed prefixes are read on the asset side.
            dt = sqlSituacion("41,438,465,466,475,476,477", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-ap:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dAcreedAct = dAcreedAct + (-dt.Rows(0).Item("ejer_1"))
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-ap:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dAcreedAnt = dAcreedAnt + (-dt.Rows(0).Item("ejer_0"))
            End If

            sNombreFichero = "PasivoCorrienteAcreedoresComercialesOtrasCuentasPagar"
            If dAcreedAct <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dAcreedAct))
                .WriteEndElement()
                dPasCorrAct = dPasCorrAct + dAcreedAct
            End If
            If dAcreedAnt <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dAcreedAnt))
                .WriteEndElement()
                dPasCorrAnt = dPasCorrAnt + dAcreedAnt
            End If

            sNombreFichero = "PasivoCorriente"
            ' dPasCorrAct is the sum of whichever of the two subtotals were non-zero. For example,
            ' short-term debt of 7000.00 and trade payables of 5000.00 give 12000.00, the current
            ' figure used in the total example below.
            If dPasCorrAct <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dPasCorrAct))
                .WriteEndElement()
            End If
            If dPasCorrAnt <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dPasCorrAnt))
                .WriteEndElement()
            End If

            ' Computed only once every equity and liability subtotal is final. The three parts are
            ' added as they stand. For example, equity 20000.00, non-current 10000.00 and current
            ' 12000.00 give 42000.00, the same figure as the total-asset example above.
            dTotalPasivoAnt = dPatrimonioAnt + dPasNoCorrAnt + dPasCorrAnt
            ' Only the three top-level totals are added, not their components, so no amount is
            ' counted twice.
            dTotalPasivoAct = dPatrimonioAct + dPasNoCorrAct + dPasCorrAct
            sNombreFichero = "PatrimonioNetoPasivoTotal"
            ' The sum itself is tested, so the total is written whenever it is non-zero, even if
            ' one of its three parts was left out because it was zero.
            If dTotalPasivoAct <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dTotalPasivoAct))
                .WriteEndElement()
            End If
            If dTotalPasivoAnt <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dTotalPasivoAnt))
                .WriteEndElement()
            End If


            ' Profit-and-loss lines use the D.* duration contexts, because they cover the whole
            ' year rather than a single date. Every amount from sqlPyg is negated: income stored
            ' as negative becomes positive and expenses stored as positive become negative, so the
            ' lines can simply be added together. For example, sales of -10000.00 and supplies of
            ' 4000.00 are written as 10000.00 and -4000.00.
            sNombreFichero = "PerdidasGananciasOperacionesContinuadasImporteNetoCifraNegocios"
            ' 705 is listed twice, but because the codes are joined with OR its accounts are still
            ' counted once.
            dt = sqlPyg("700,701,702,703,704,705,706,708,709,705", ejercicio)
            ' ejer_1 now comes from sqlPyg, which leaves out Regularizacion entries as well as
            ' Cierre entries.
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                ' D.ACTUAL, because a profit-and-loss line reports a flow over the whole year
                ' rather than a position at one instant.
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dExplotAct = dExplotAct + (-dt.Rows(0).Item("ejer_1"))
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dExplotAnt = dExplotAnt + (-dt.Rows(0).Item("ejer_0"))
            End If

            sNombreFichero = "PerdidasGananciasOperacionesContinuadasTrabajosRealizadosEmpresaActivo"
            ' 73 is a two-digit prefix, so it covers every subcuenta beginning with 73.
            dt = sqlPyg("73", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dExplotAct = dExplotAct + (-dt.Rows(0).Item("ejer_1"))
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dExplotAnt = dExplotAnt + (-dt.Rows(0).Item("ejer_0"))
            End If

            sNombreFichero = "PerdidasGananciasOperacionesContinuadasAprovisionamientos"
            ' This list mixes 6xx prefixes with 7931, 7932 and 7933. Amounts from both ranges are
            ' summed in one query and negated together, so they are netted into the single figure
            ' that is written.
            dt = sqlPyg("600,601,602,607,608,609,61,6932,6933,606,7931,7932,7933", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dExplotAct = dExplotAct + (-dt.Rows(0).Item("ejer_1"))
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dExplotAnt = dExplotAnt + (-dt.Rows(0).Item("ejer_0"))
            End If

            sNombreFichero = "PerdidasGananciasOperacionesContinuadasGestionPersonal"
            ' 64 together with 7950 and 7957. As in the previous block, amounts from both ranges
            ' are netted before they are written.
            dt = sqlPyg("64,7950,7957", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dExplotAct = dExplotAct + (-dt.Rows(0).Item("ejer_1"))
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dExplotAnt = dExplotAnt + (-dt.Rows(0).Item("ejer_0"))
            End If


            sNombreFichero = "PerdidasGananciasOperacionesContinuadasOtrosGastosExplotacion"
            ' 7954 is listed here, while 7950 and 7957 are in the staff list, so each of these
            ' three 795x codes is assigned to exactly one block.
            dt = sqlPyg("62,631,634,636,639,650,694,695,794,7954", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dExplotAct = dExplotAct + (-dt.Rows(0).Item("ejer_1"))
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dExplotAnt = dExplotAnt + (-dt.Rows(0).Item("ejer_0"))
            End If

            sNombreFichero = "PerdidasGananciasOperacionesContinuadasAmortizacionInmovilizado"
            ' 68 is a two-digit prefix, so every 68x subcuenta is included in this single line.
            dt = sqlPyg("68", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dExplotAct = dExplotAct + (-dt.Rows(0).Item("ejer_1"))
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dExplotAnt = dExplotAnt + (-dt.Rows(0).Item("ejer_0"))
            End If

            ' This line is added into the operating total, not into the financial one.
            sNombreFichero = "PerdidasGananciasOtrosResultados"
            ' A single three-digit prefix, 778, fills this line.
            dt = sqlPyg("778", ejercicio)

            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dExplotAct = dExplotAct + (-dt.Rows(0).Item("ejer_1"))
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dExplotAnt = dExplotAnt + (-dt.Rows(0).Item("ejer_0"))
            End If

            ' The sum of every operating line above. With the example figures plus staff costs of
            ' -2500.00, 10000.00 - 4000.00 - 2500.00 gives 3500.00.
            sNombreFichero = "PerdidasGananciasResultadoExplotacion"
            If dExplotAct <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dExplotAct))
                .WriteEndElement()
            End If
            If dExplotAnt <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dExplotAnt))
                .WriteEndElement()
            End If

            ' Financial income and expenses go into dFinanc and stay separate from the operating
            ' total until the pre-tax result is formed.
            sNombreFichero = "PerdidasGananciasOperacionesContinuadasIngresosFinancieros"
            ' Prefixes in the 76x range. After negation they add to dFinanc in the same direction
            ' in which operating income adds to dExplot.
            dt = sqlPyg("760,761,762,767,769", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dFinancAct = dFinancAct + (-dt.Rows(0).Item("ejer_1"))
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dFinancAnt = dFinancAnt + (-dt.Rows(0).Item("ejer_0"))
            End If

            sNombreFichero = "PerdidasGananciasOperacionesContinuadasGastosFinancieros"
            ' 66x prefixes, which lower dFinanc after negation. For example, financial income
            ' stored as -200.00 and expenses stored as 700.00 give 200.00 - 700.00 = -500.00, the
            ' financial result used in the pre-tax example below.
            dt = sqlPyg("660,661,662,664,665,669", ejercicio)
            If Not IsDBNull(dt.Rows(0).Item("ejer_1")) AndAlso dt.Rows(0).Item("ejer_1") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_1")))
                .WriteEndElement()
                dFinancAct = dFinancAct + (-dt.Rows(0).Item("ejer_1"))
            End If
            If Not IsDBNull(dt.Rows(0).Item("ejer_0")) AndAlso dt.Rows(0).Item("ejer_0") <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-dt.Rows(0).Item("ejer_0")))
                .WriteEndElement()
                dFinancAnt = dFinancAnt + (-dt.Rows(0).Item("ejer_0"))
            End If

            sNombreFichero = "PerdidasGananciasResultadoFinanciero"
            ' Written only when the financial lines net to a non-zero figure. Income and expenses
            ' of equal size leave the element out.
            If dFinancAct <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dFinancAct))
                .WriteEndElement()
            End If
            If dFinancAnt <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dFinancAnt))
                .WriteEndElement()
            End If


            ' Operating plus financial result. For example, 3500.00 plus -500.00 gives 3000.00.
            sNombreFichero = "PerdidasGananciasResultadoAntesImpuestos"
            ' Each year's figure is computed from its own two subtotals, whether or not they were
            ' written. A subtotal that was left out as zero simply adds nothing here.
            dAntesImpAnt = dExplotAnt + dFinancAnt
            dAntesImpAct = dExplotAct + dFinancAct
            ' A zero pre-tax result writes nothing here, and because the result for the year is
            ' set to the same value, that element is left out as well.
            If dAntesImpAct <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dAntesImpAct))
                .WriteEndElement()
            End If
            If dAntesImpAnt <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dAntesImpAnt))
                .WriteEndElement()
            End If

            ' No tax line is read, so the result for the year is written equal to the pre-tax
            ' result, 3000.00 in the example, for both years.
            sNombreFichero = "PerdidasGananciasResultadoEjercicio"
            dResultadoAnt = dAntesImpAnt
            dResultadoAct = dAntesImpAct
            If dResultadoAct <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dResultadoAct))
                .WriteEndElement()
            End If
            If dResultadoAnt <> 0 Then
                .WriteStartElement("pgc-07-c-bs:" & sNombreFichero & "")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(dResultadoAnt))
                .WriteEndElement()
            End If

            ' Every fact in the identification tuple uses D.ACTUAL. The cif is the same value
            ' already used as the entity identifier in the four contexts.
            .WriteStartElement("pgc07mc-apdo0:IdentificacionEmpresaTupla")
            ' Each Xcode_ element holds fixed literal text equal to the suffix of its own name;
            ' for example Xcode_NMT.DS holds DS. The tuple's children are written in the fixed
            ' order shown.
            .WriteStartElement("dgi-lc-es:Xcode_IDC.NIF")
            ' Every fact inside the tuple carries its own contextRef. The tuple element itself has
            ' no context attribute.
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString("NIF")
            .WriteEndElement()

            .WriteStartElement("dgi-est-gen:IdentifierValue ")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString(rwEmpresa.Item("cif"))
            .WriteEndElement()

            ' The literal 023 is written as text, so its leading zero is kept exactly as shown.
            .WriteStartElement("dgi-lc-es:Xcode_LFC0.023")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString("023")
            .WriteEndElement()

            .WriteStartElement("dgi-lc-es:Xcode_NMT.DS")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString("DS")
            .WriteEndElement()

            .WriteStartElement("dgi-est-gen:LegalNameValue")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            ' The name parts are joined with single spaces and then trimmed, so missing surnames
            ' leave no space at the end. A nombre of "X" with both surnames empty gives "X". An
            ' empty apellido1 between two filled parts still leaves two spaces inside the name.
            .WriteString((rwEmpresa.Item("nombre") & " " & rwEmpresa.Item("apellido1") & " " & rwEmpresa.Item("apellido2")).ToString.Trim)
            .WriteEndElement()

            .WriteStartElement("dgi-lc-es:Xcode_ADL.01")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString("01")
            .WriteEndElement()

            ' Each non-empty part is followed by one space, so the address ends with a space
            ' whenever any part exists and is empty when every part is empty. For example, via
            ' "C/", direccion "Mayor" and numero "5" give "C/ Mayor 5 ".
            Dim sDireccion As String = ""
            ' Empty parts are skipped rather than appended, so no double space appears where a
            ' part is missing. The order of the six tests fixes the order of the parts in the
            ' line.
            If rwEmpresa.Item("via") <> "" Then sDireccion = sDireccion & rwEmpresa.Item("via") & " "
            If rwEmpresa.Item("direccion") <> "" Then sDireccion = sDireccion & rwEmpresa.Item("direccion") & " "
            If rwEmpresa.Item("numero") <> "" Then sDireccion = sDireccion & rwEmpresa.Item("numero") & " "
            If rwEmpresa.Item("escalera") <> "" Then sDireccion = sDireccion & rwEmpresa.Item("escalera") & " "
            If rwEmpresa.Item("piso") <> "" Then sDireccion = sDireccion & rwEmpresa.Item("piso") & " "
            If rwEmpresa.Item("puerta") <> "" Then sDireccion = sDireccion & rwEmpresa.Item("puerta") & " "

            .WriteStartElement("dgi-est-gen:AddressLine")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString(sDireccion)
            .WriteEndElement()

            .WriteStartElement("dgi-est-gen:MunicipalityName")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            ' poblacion, codigopostal, telefono and email are written as read from the company
            ' row, with no trimming or reformatting.
            .WriteString(rwEmpresa.Item("poblacion"))
            .WriteEndElement()

            .WriteStartElement("dgi-lc-es:Xcode_RCI0.36")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString("36")
            .WriteEndElement()

            .WriteStartElement("dgi-est-gen:ZipPostalCode")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString(rwEmpresa.Item("codigopostal"))
            .WriteEndElement()

            .WriteStartElement("dgi-lc-int:Xcode_UN3155.TE")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString("TE")
            .WriteEndElement()

            .WriteStartElement("dgi-est-gen:CommunicationValue")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString(rwEmpresa.Item("telefono"))
            .WriteEndElement()

            .WriteStartElement("dgi-lc-int:Xcode_UN3155.EM")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString("EM")
            .WriteEndElement()

            .WriteStartElement("pgc07mc-apdo0:CommunicationValueEMail")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString(rwEmpresa.Item("email"))
            .WriteEndElement()

            ' Closes IdentificacionEmpresaTupla. Every fact written since it was opened is a
            ' direct child of it.
            .WriteEndElement()

            ' The activity description and code are fixed literals rather than values read from
            ' the company row, so every company is reported with the same activity.
            .WriteStartElement("pgc07mc-apdo0:ActividadTupla")

            .WriteStartElement("dgi-eco-bas:ActivityDescription")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString("EXCAVACION Y PREPARACION TERRENOS")
            .WriteEndElement()

            ' ActivityCodeCNAE2009 carries no contextRef itself. It is a container whose single
            ' child holds the code text and the context.
            .WriteStartElement("dgi-eco-bas:ActivityCodeCNAE2009")

            .WriteStartElement("dgi-cnae-09:Xcode_ACC.CNAE.4312")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString("4312")
            ' Three closes in a row end, in order, the code element, its container and the
            ' ActividadTupla.
            .WriteEndElement()
            .WriteEndElement()
            .WriteEndElement()

            ' Staff figures are written as 0 for both years. Average counts carry decimals=2 and
            ' year-end counts by sex carry decimals=0, and all of them use the pure unit.
            .WriteStartElement("pgc07mc-apdo0:PersonalAsalariadoTupla")
            ' This group holds the average-count facts for D.ACTUAL. The second staff tuple below
            ' repeats the whole structure for D.ANTERIOR.
            .WriteStartElement("pgc07mc-apdo0:NumeroMediopersonasEmpleadasCursoEjercicioTipoContratoEmpleoDiscapacidad")

            .WriteStartElement("dgi-eco-bas:PermanentContractTotal")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteAttributeString("unitRef", "pure")
            ' WriteString takes a String, so the Integer 0 is converted to the text 0 before it is
            ' written.
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("dgi-eco-bas:TemporaryContractTotal")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteAttributeString("unitRef", "pure")
            .WriteString(0)
            .WriteEndElement()

            ' Ends the average-count group before the year-end counts by sex begin.
            .WriteEndElement()

            ' The by-sex group nests two levels, a contract-type group and then Male and Female
            ' facts inside it.
            .WriteStartElement("pgc07mc-apdo0:PersonalAsalariadoTerminoEjercicioTipoContratoSexo")
            .WriteStartElement("pgc07mc-apdo0:PersonalAsalariadoTerminoEjercicioTipoContratoFijo")

            .WriteStartElement("dgi-eco-bas:Male")
            .WriteAttributeString("decimals", "0")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteAttributeString("unitRef", "pure")
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("dgi-eco-bas:Female")
            .WriteAttributeString("decimals", "0")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteAttributeString("unitRef", "pure")
            .WriteString(0)
            .WriteEndElement()

            ' Closes the Fijo group, so that NoFijo opens as its sibling inside the by-sex group.
            .WriteEndElement()

            .WriteStartElement("pgc07mc-apdo0:PersonalAsalariadoTerminoEjercicioTipoContratoNoFijo")
            .WriteStartElement("dgi-eco-bas:Male")
            .WriteAttributeString("decimals", "0")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteAttributeString("unitRef", "pure")
            .WriteString(0)
            .WriteEndElement()
            .WriteStartElement("dgi-eco-bas:Female")
            .WriteAttributeString("decimals", "0")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteAttributeString("unitRef", "pure")
            .WriteString(0)
            .WriteEndElement()

            ' These three calls close, in order, the NoFijo group, the by-sex group and the whole
            ' PersonalAsalariadoTupla. Starts and ends must stay balanced, or every later element
            ' ends up nested inside the wrong parent.
            .WriteEndElement()
            .WriteEndElement()
            .WriteEndElement()
            '------TUPLA2

            .WriteStartElement("pgc07mc-apdo0:PersonalAsalariadoTupla")
            ' Same layout as the first staff tuple, with D.ANTERIOR on every fact instead of
            ' D.ACTUAL.
            .WriteStartElement("pgc07mc-apdo0:NumeroMediopersonasEmpleadasCursoEjercicioTipoContratoEmpleoDiscapacidad")

            .WriteStartElement("dgi-eco-bas:PermanentContractTotal")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ANTERIOR")

            .WriteAttributeString("unitRef", "pure")
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("dgi-eco-bas:TemporaryContractTotal")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteAttributeString("unitRef", "pure")
            .WriteString(0)
            .WriteEndElement()
            ' Closes the average-count group of the prior-year tuple before its by-sex group
            ' begins.
            .WriteEndElement()

            .WriteStartElement("pgc07mc-apdo0:PersonalAsalariadoTerminoEjercicioTipoContratoSexo")
            .WriteStartElement("pgc07mc-apdo0:PersonalAsalariadoTerminoEjercicioTipoContratoFijo")

            .WriteStartElement("dgi-eco-bas:Male")
            .WriteAttributeString("decimals", "0")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteAttributeString("unitRef", "pure")
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("dgi-eco-bas:Female")
            .WriteAttributeString("decimals", "0")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteAttributeString("unitRef", "pure")
            .WriteString(0)
            .WriteEndElement()
            ' Closes the prior-year Fijo group so that NoFijo opens as its sibling.
            .WriteEndElement()
            .WriteStartElement("pgc07mc-apdo0:PersonalAsalariadoTerminoEjercicioTipoContratoNoFijo")
            .WriteStartElement("dgi-eco-bas:Male")
            .WriteAttributeString("decimals", "0")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteAttributeString("unitRef", "pure")
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("dgi-eco-bas:Female")
            .WriteAttributeString("decimals", "0")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteAttributeString("unitRef", "pure")
            .WriteString(0)
            .WriteEndElement()
            ' The same three closings for the prior-year staff tuple.
            .WriteEndElement()
            .WriteEndElement()
            .WriteEndElement()

            '------TUPLA3

            .WriteStartElement("pgc07mc-apdo0:PresentacionCuentasTupla")

            ' The period bounds are repeated as separate year, month and day facts. Month and day
            ' are fixed to 1 January and 31 December, in line with the D.* contexts.
            .WriteStartElement("pgc07mc-apdo0:YearFechaInicioCuentas")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            ' ejercicio is an Integer, so WriteString receives its plain decimal text, with no
            ' padding or separators.
            .WriteString(ejercicio)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-apdo0:MonthFechaInicioCuentas")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            ' Months and days are written as two-digit literals, keeping the leading zero.
            .WriteString("01")
            .WriteEndElement()

            .WriteStartElement("pgc07mc-apdo0:DayFechaInicioCuentas")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString("01")
            .WriteEndElement()

            .WriteStartElement("pgc07mc-apdo0:YearFechaCierreCuentas")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString(ejercicio)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-apdo0:MonthFechaCierreCuentas")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString("12")
            .WriteEndElement()

            .WriteStartElement("pgc07mc-apdo0:DayFechaCierreCuentas")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString("31")
            .WriteEndElement()

            ' The page count is written as 0, with decimals="0" and the pure unit.
            .WriteStartElement("dgi-dat-inf:TotalPagesPresented")
            .WriteAttributeString("decimals", "0")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteAttributeString("unitRef", "pure")
            .WriteString(0)
            .WriteEndElement()

            ' Closes the current-year presentation tuple. The same element name is opened again
            ' just below for the prior year.
            .WriteEndElement()
            '----------TUPLA4
            .WriteStartElement("pgc07mc-apdo0:PresentacionCuentasTupla")

            .WriteStartElement("pgc07mc-apdo0:YearFechaInicioCuentas")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            ' ejercicio - 1 is written in its string form, so a 2024 filing gives 2023.
            .WriteString(ejercicio - 1)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-apdo0:MonthFechaInicioCuentas")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteString("01")
            .WriteEndElement()

            .WriteStartElement("pgc07mc-apdo0:DayFechaInicioCuentas")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteString("01")
            .WriteEndElement()

            .WriteStartElement("pgc07mc-apdo0:YearFechaCierreCuentas")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteString(ejercicio - 1)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-apdo0:MonthFechaCierreCuentas")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteString("12")
            .WriteEndElement()

            .WriteStartElement("pgc07mc-apdo0:DayFechaCierreCuentas")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteString("31")
            .WriteEndElement()

            .WriteStartElement("dgi-dat-inf:TotalPagesPresented")
            .WriteAttributeString("decimals", "0")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteAttributeString("unitRef", "pure")
            .WriteString(0)
            .WriteEndElement()

            ' Closes the prior-year presentation tuple.
            .WriteEndElement()

            ' The flag is written as the literal text False rather than from a Boolean, so its
            ' spelling and casing are fixed here.
            .WriteStartElement("pgc07mp-apdo0:CasoAdopcionConjuntaCrteriosEspecificosMicroPyme")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString("False")
            .WriteEndElement()

            ' The result and the distribution base total are written only for a profit. A zero
            ' result or a loss leaves both elements out, while the other distribution items are
            ' always written as 0.
            If dResultadoAct > 0 Then
                ' This fact exists only inside the If, and its value is dResultadoAct itself.
                .WriteStartElement("pgc07mc-bs:AplicacionResultadosBaseRepartoResultadoSaldoCuentaPerdidasGanancias")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                ' dResultadoAct goes to WriteString directly instead of through formatoDecimalDb,
                ' so its text comes from Visual Basic's implicit Double-to-String conversion. For
                ' the example result of 3000.00 this writes 3000.
                .WriteString(dResultadoAct)
                .WriteEndElement()
            End If

            ' The remnant, voluntary-reserve and other-reserve bases are written unconditionally
            ' as 0 for D.ACTUAL.
            .WriteStartElement("pgc07mc-bs:AplicacionResultadosBaseRepartoResultadoRemanente")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-bs:AplicacionResultadosBaseRepartoResultadoReservasVoluntarias")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-bs:AplicacionResultadosRepartoOtrasReservasLibreDisposicion")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(0)
            .WriteEndElement()

            ' The distribution base is the result for the year alone. The remnant and reserve
            ' bases above are written as 0 and are not added into it.
            dBaseReparto = dResultadoAct
            ' Written only for a positive base. With the example result of 3000.00 the base is
            ' 3000.00 and the element is written, while a loss of -800.00 leaves it out.
            If dBaseReparto > 0 Then
                .WriteStartElement("pgc07mc-bs:AplicacionResultadosBaseTotalBaseRepartoResultadoTotalAplicacion")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(dBaseReparto)
                .WriteEndElement()
            End If

            ' The proposed applications that follow are all fixed at 0 for D.ACTUAL. None of them
            ' is computed from dBaseReparto.
            .WriteStartElement("pgc07mc-bs:AplicacionResultadosPropuestaResultadoAplicacionAReservaLegal")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-bs:AplicacionResultadosPropuestaAplicacionAReservasEspeciales")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-bs:AplicacionResultadosPropuestaAplicacionAReservasVoluntarias")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-bs:AplicacionResultadosPropuestaAplicacionADividendos")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-bs:AplicacionResultadosPropuestaAplicacionARemanenteYOtros")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-bs:AplicacionResultadosPropuestaAplicacionACompensacionPerdidasEjerciciosAnteriores")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-bs:AplicacionResultadosPropuestaAplicacionATotalAplicacionTotalBaseReparto")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-bs:PeriodoMedioPagoPeriodoMedioPagoProveedores")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(60)
            .WriteEndElement()


            ' The prior-year distribution facts start here and repeat the concept names used for
            ' the current year.
            .WriteStartElement("pgc07mc-bs:AplicacionResultadosBaseRepartoResultadoRemanente")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-bs:AplicacionResultadosBaseRepartoResultadoReservasVoluntarias")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-bs:AplicacionResultadosRepartoOtrasReservasLibreDisposicion")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(0)
            .WriteEndElement()

            ' For the prior year the base total is written unconditionally as 0, while the
            ' current-year base depends on dBaseReparto.
            .WriteStartElement("pgc07mc-bs:AplicacionResultadosBaseTotalBaseRepartoResultadoTotalAplicacion")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-bs:AplicacionResultadosPropuestaResultadoAplicacionAReservaLegal")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-bs:AplicacionResultadosPropuestaAplicacionAReservasEspeciales")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-bs:AplicacionResultadosPropuestaAplicacionAReservasVoluntarias")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-bs:AplicacionResultadosPropuestaAplicacionADividendos")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-bs:AplicacionResultadosPropuestaAplicacionARemanenteYOtros")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-bs:AplicacionResultadosPropuestaAplicacionACompensacionPerdidasEjerciciosAnteriores")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-bs:AplicacionResultadosPropuestaAplicacionATotalAplicacionTotalBaseReparto")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(60)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-bs:PeriodoMedioPagoPeriodoMedioPagoProveedores")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(0)
            .WriteEndElement()

            ' The footnote link is opened and closed straight away, so it has no children.
            .WriteStartElement("link:footnoteLink")
            .WriteAttributeString("xlink:Type", "extended")
            .WriteAttributeString("xlink:role", "http://www.xbrl.org/2003/role/link")
            .WriteEndElement()

            ' WriteEndDocument closes every element still open, including the xbrli:xbrl root,
            ' which no WriteEndElement call closes. Close then flushes the output and releases the
            ' file.
            .WriteEndDocument()
            .Close()
        End With
    End Sub

    ''' <summary>
    ''' Net movement for ejercicio on accounts matching '129%', leaving out 'Cierre' entries. The
    ''' function starts at 0 and keeps that value when the query returns no rows.
    ''' </summary>
    Private Function saldoPyG(ejercicio As Integer) As Double
        Dim dt As DataTable
        Dim sql As String
        saldoPyG = 0
        ' The date bounds cover ejercicio only, built as text from the year, and there is no split
        ' into two columns as in sqlSituacion. The account filter tests cont_cuentas.cuenta, which
        ' the join equates with the first three characters of the subcuenta, so '129%' matches
        ' only the code 129.
        sql = "SELECT SUM(importe) saldo FROM cont_subcuentas JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta " &
        "JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id JOIN cont_cuentas ON SUBSTRING(cont_subcuentas.subcuenta,1,3)=cont_cuentas.cuenta " &
        "WHERE cont_asientos.fecha Between '" & ejercicio & "-01-01' And '" & ejercicio & "-12-31' And cont_asientos.origen<>'Cierre' " &
        "And cont_cuentas.cuenta Like '129%'"
        ' The query runs on the company connection bdEmpresaServer, while generar reads the
        ' company row from bdComunServer.
        dt = modConexionServer.consultar(sql, modConexionServer.bdEmpresaServer)
        If dt.Rows.Count > 0 Then saldoPyG = dt.Rows(0).Item("saldo")
    End Function

    ''' <summary>
    ''' Returns one row with two columns. ejer_0 is the net movement in the year before ejercicio
    ''' and ejer_1 is the net movement in ejercicio itself, over every account that starts with any
    ''' of the comma-separated codes in cuentas. For ejercicio 2024, lines dated in 2023 go to
    ''' ejer_0 and lines dated in 2024 go to ejer_1. The date range drops anything outside those two
    ''' years. Entries whose origen is 'Cierre' are left out of both sums. Only entries dated inside
    ''' a year count for it, so an amount carried over from an earlier year appears only if an entry
    ''' inside the year posts it.
    ''' </summary>
    Private Function sqlSituacion(cuentas As String, ejercicio As Integer) As DataTable
        Dim dt As DataTable

        ' The list is split on commas with no trimming. A code written with a space after the
        ' comma keeps that space as its first character and so matches no account. An empty
        ' cuentas gives a single empty code, and LIKE '%' then matches every account.
        Dim arrCuentas() As String = cuentas.Split(",") 'This will contain your array of values to check

        ' c builds up the whole SQL text, while condCuentas holds only the OR-joined account
        ' filter that is placed inside the final parentheses.
        Dim c, condCuentas As String

        ' An aggregate with no GROUP BY returns exactly one row even when nothing matches, which
        ' is why every caller reads Rows(0) without checking the row count. If no ledger line
        ' matches at all, both SUMs come back as NULL rather than 0. If lines match but none fall
        ' in a given year, the CASE turns them into 0 for that year.
        c = "SELECT " &
         "SUM(Case When YEAR(cont_asientos.fecha)=" & ejercicio - 1 & " Then cont_apuntes.importe Else 0 End) ejer_0, " &
         "SUM(Case When YEAR(cont_asientos.fecha)=" & ejercicio & " Then cont_apuntes.importe Else 0 End) ejer_1 " &
          "FROM cont_subcuentas JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta " &
          "JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id JOIN cont_cuentas ON SUBSTRING(cont_subcuentas.subcuenta,1,3)=cont_cuentas.cuenta " &
          "WHERE cont_asientos.fecha Between '" & ejercicio - 1 & "-01-01' And '" & ejercicio & "-12-31' AND cont_asientos.origen<>'Cierre' And ("

        ' Starts empty so that the loop can put an OR separator before every code except the
        ' first.
        condCuentas = ""
        ' Codes are joined with OR, so an account matched by two codes in the same list is still
        ' summed once, and repeating a code changes nothing. A ledger line whose account matches
        ' codes passed in two different calls is counted in both results.
        For i As Integer = 0 To arrCuentas.Length - 1
            ' i > 0 places OR only between codes, so a single code gives a condition with no OR at
            ' all. For "20,280,290" the filter is three LIKE tests joined by two ORs.
            If i > 0 Then
                condCuentas += " OR "
            End If
            ' Each code is a prefix, so "57" matches every subcuenta beginning with 57. The match
            ' is made against the subcuenta, so a four-digit code such as "5303" also finds its
            ' accounts.
            condCuentas += "cont_subcuentas.subcuenta Like '" & arrCuentas(i) & "%'"
        Next
        ' The closing parenthesis ends the group opened at the end of the WHERE text, so the OR
        ' chain stays bound by the date and origen conditions rather than bypassing them.
        c += condCuentas & ") ORDER BY cont_cuentas.cuenta"
        ' Runs on the company connection, the same one that saldoPyG and sqlPyg use.
        dt = modConexionServer.consultar(c, modConexionServer.bdEmpresaServer)
        ' The table goes straight back to the caller, which reads Rows(0) without checking the row
        ' count.
        Return dt
    End Function


    ''' <summary>
    ''' Same shape and column names as sqlSituacion, so callers read ejer_0 and ejer_1 the same way.
    ''' The difference is that it also leaves out entries whose origen is 'Regularizacion', which
    ''' sqlSituacion keeps.
    ''' </summary>
    Private Function sqlPyg(cuentas As String, ejercicio As Integer) As DataTable
        Dim dt As DataTable

        ' Split the same way as in sqlSituacion: on commas, with no trimming of the codes.
        Dim arrCuentas() As String = cuentas.Split(",") 'This will contain your array of values to check

        Dim c, condCuentas As String

        ' Apart from the extra origen test, the SELECT, joins, date bounds and year split are the
        ' same text as in sqlSituacion. A change to one query usually has to be made in the other
        ' for the balance-sheet and profit-and-loss figures to stay comparable.
        c = "SELECT  " &
          "SUM(Case When YEAR(cont_asientos.fecha)=" & ejercicio - 1 & " Then cont_apuntes.importe Else 0 End) ejer_0, " &
         "SUM(Case When YEAR(cont_asientos.fecha)=" & ejercicio & " Then cont_apuntes.importe Else 0 End) ejer_1 " &
          "FROM cont_subcuentas JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta " &
          "JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id JOIN cont_cuentas ON SUBSTRING(cont_subcuentas.subcuenta,1,3)=cont_cuentas.cuenta " &
          "WHERE cont_asientos.fecha Between '" & ejercicio - 1 & "-01-01' And '" & ejercicio & "-12-31' And cont_asientos.origen<>'Cierre' AND cont_asientos.origen<>'Regularizacion' And ("


        condCuentas = ""
        ' Same loop as in sqlSituacion. The 705 listed twice by the sales block produces two
        ' identical LIKE tests in this OR chain.
        For i As Integer = 0 To arrCuentas.Length - 1
            If i > 0 Then
                condCuentas += " OR "
            End If
            condCuentas += "cont_subcuentas.subcuenta Like '" & arrCuentas(i) & "%'"
        Next
        ' Closes the account group, so both origen exclusions and the date range apply to every
        ' code in the list.
        c += condCuentas & ") ORDER BY cont_cuentas.cuenta"
        dt = modConexionServer.consultar(c, modConexionServer.bdEmpresaServer)
        ' Returns the single aggregate row. Callers read ejer_0 and ejer_1 from it exactly as they
        ' do for sqlSituacion.
        Return dt
    End Function


End Module
