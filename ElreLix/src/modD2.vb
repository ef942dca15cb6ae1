' Produces the annual-accounts deposit package for the company selected by IDEMPRESAACTIVA: an
' XBRL instance, an RTF notes file and an approval certificate, all written into the folder ruta.
' gererarD2 runs these steps in a fixed order on a BackgroundWorker. The XBRL writer gets two-year
' ledger sums from sqlSituacion for balance lines and from sqlPyg for profit and loss lines. It
' writes each non-zero figure and adds it to local accumulators, whose subtotals and totals are
' written after their inputs. Company details come from bdComunServer, while every ledger query
' runs against bdEmpresaServer.
Partial Module modD2
    ''' <summary>
    ''' Runs on a BackgroundWorker. ReportProgress throws InvalidOperationException unless the
    ''' worker has WorkerReportsProgress set. Stages 1, 2 and 3 are reported even when deposito or
    ''' memoria skips a step, so the progress display always passes through all three. The
    ''' certificate step always runs, whatever the two flags are.
    ''' </summary>
    Friend Sub gererarD2(ejercicio As Integer, ruta As String, bgwLegalizacion As System.ComponentModel.BackgroundWorker, fechaJunta As String, deposito As Boolean, memoria As Boolean)

        ' The three steps run one after another on the worker thread. If generarDeposito_xbrl
        ' throws, this method ends at once: no progress is reported and neither the notes step nor
        ' the certificate step runs.
        If deposito Then
            ' The deposit step gets the year and folder unchanged and writes figures for ejercicio
            ' and for ejercicio - 1 side by side. When the ledger holds no entries for ejercicio -
            ' 1, the previous-year facts are left out of the file.
            generarDeposito_xbrl(ejercicio, ruta, bgwLegalizacion)
        End If

        ' Progress 1 is reported whether or not the deposit file was written.
        bgwLegalizacion.ReportProgress(1)

        ' This flag controls only MEMORIA.rtf. The deposit and notes steps each read the ledger on
        ' their own, so either can be produced without the other. With both flags false, the
        ' certificate is still written.
        If memoria Then
            ' The notes step writes into the same folder as the deposit file. It reads the year's
            ' result through saldoPyG rather than from the XBRL accumulators, so the two figures
            ' come from different queries.
            generarDeposito_memoria(ejercicio, ruta, bgwLegalizacion)
        End If

        ' ReportProgress raises ProgressChanged on the synchronization context that started the
        ' worker, so a handler can update the interface directly. The integer travels as the
        ' percentage argument, but here it works as a stage number from 1 to 3.
        bgwLegalizacion.ReportProgress(2)

        ' This is the only step with no flag, and it is the only one that receives fechaJunta.
        generarCertificadoDeposito(ejercicio, ruta, bgwLegalizacion, fechaJunta)

        ' Stage 3 is reached only after the certificate call returns without an exception. A
        ' handler that receives 3 therefore knows that every requested step completed.
        bgwLegalizacion.ReportProgress(3)

    End Sub

    ''' <summary>
    ''' Escribe MEMORIA.rtf en ruta: actividad de la empresa, bases de presentación y resultado del
    ''' ejercicio (saldo de la cuenta 129).
    ''' </summary>
    Private Sub generarDeposito_memoria(ejercicio As Integer, ruta As String, bgwLegalizacion As System.ComponentModel.BackgroundWorker)
        ' The company id is passed as the value for @p0. Calling Rows(0) on an empty result throws
        ' IndexOutOfRangeException, so the notes step needs an existing company row, just as the
        ' deposit step does.
        Dim drEmpresa As DataRow = modConexionServer.consultar("SELECT * FROM empresas WHERE id=@p0", bdComunServer, IDEMPRESAACTIVA).Rows(0)
        ' Rows are sorted on principal in descending order, so the row with the highest principal
        ' value comes first in the joined list. This sort alone decides the order of activities in
        ' the text.
        Dim actividades As DataTable = modConexionServer.consultar("SELECT descripcion FROM empresa_actividades WHERE idempresa=@p0 ORDER BY principal DESC", bdComunServer, IDEMPRESAACTIVA)
        ' The activity list is joined with "; " and ends with a full stop: descriptions A and B
        ' give "A; B.", and an empty table gives "-." rather than an empty phrase. FormatNumber
        ' with no digit argument takes decimals and grouping from the current regional settings.
        ' After the title, the arguments alternate between a heading string and its paragraph, in
        ' the order they appear in the file.
        guardarRtf(ruta & "\MEMORIA.rtf", "#MEMORIA DEL EJERCICIO " & ejercicio,
            "#1. ACTIVIDAD DE LA EMPRESA",
            nombreCompleto(drEmpresa) & ", con NIF " & drEmpresa("cif") & " y domicilio en " & direccionCompleta(drEmpresa) & ", tiene por actividad: " &
                If(actividades.Rows.Count = 0, "-", String.Join("; ", actividades.AsEnumerable().Select(Function(r) r("descripcion").ToString))) & ".",
            "#2. BASES DE PRESENTACIÓN DE LAS CUENTAS ANUALES",
            "Las cuentas anuales se han obtenido de los registros contables de la empresa y se presentan según el Plan General de Contabilidad de Pymes.",
            "#3. RESULTADO DEL EJERCICIO",
            "El saldo de la cuenta 129, Resultado del ejercicio, es de " & FormatNumber(saldoPyG(ejercicio)) & " euros.")
    End Sub

    ''' <summary>
    ''' Escribe en ruta el certificado de aprobación de las cuentas del ejercicio por la junta.
    ''' </summary>
    Private Sub generarCertificadoDeposito(ejercicio As Integer, ruta As String, bgwLegalizacion As System.ComponentModel.BackgroundWorker, fechaJunta As String)
        ' The company row is read again here rather than shared with the other steps, so the
        ' certificate does not depend on the deposit or notes step having run first. The query and
        ' the empty-result behaviour match those in generarDeposito_memoria.
        Dim drEmpresa As DataRow = modConexionServer.consultar("SELECT * FROM empresas WHERE id=@p0", bdComunServer, IDEMPRESAACTIVA).Rows(0)
        ' fechaJunta is passed on exactly as the caller supplied it, with no parsing or check in
        ' this method. The output path is ruta plus the fixed name CERTIFICADO.rtf.
        certificadoAprobacionCuentas(drEmpresa, ejercicio, fechaJunta, ruta & "\CERTIFICADO.rtf")
    End Sub

    ''' <summary>
    ''' Sums the entries of ejercicio on accounts whose code starts with 129, leaving out entries
    ''' whose origin is 'Cierre'. Only the one calendar year is covered, unlike sqlSituacion.
    ''' </summary>
    Private Function saldoPyG(ejercicio As Integer) As Double
        ' Starting at 0.0 gives a defined return value when the branch below is skipped.
        Dim resultado = 0.0

        ' The range runs from January 1 to December 31 of ejercicio, and 'Cierre' entries are left
        ' out so that the closing entry does not offset the balance of 129.
        Dim tablaDatos = consultar("SELECT SUM(importe) saldo FROM cont_subcuentas JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id JOIN cont_cuentas ON SUBSTRING(cont_subcuentas.subcuenta,1,3)=cont_cuentas.cuenta" &
                                   " WHERE cont_asientos.fecha Between '" & ejercicio & "-01-01' And '" & ejercicio & "-12-31' And cont_asientos.origen<>'Cierre' And cont_cuentas.cuenta Like '129%'", bdEmpresaServer)
        ' An aggregate with no GROUP BY returns one row even when nothing matches. This branch is
        ' therefore taken whenever the query itself succeeds, and the row count does not signal an
        ' empty year.
        If tablaDatos.Rows.Count > 0 Then
            ' The join on the first three characters of the subaccount lets Like '129%' test the
            ' three-digit account code; a subaccount 1290000001 joins account 129 and matches. The
            ' value is the raw ledger sum with no sign reversal, whereas generarDeposito_xbrl
            ' negates account 129 before writing it.
            resultado = tablaDatos.Rows.Item(0)!saldo
        End If

        Return resultado
    End Function

    ''' <summary>
    ''' Builds and runs the two-year balance query for a comma-separated list of code prefixes.
    ''' generarDeposito_xbrl calls it once per balance-sheet line, reading ejer_1 for I.ACTUAL and
    ''' ejer_0 for I.ANTERIOR.
    ''' </summary>
    Private Function sqlSituacion(cuentas As String, ejercicio As Integer) As DataTable
        ' The list is split on commas only and nothing is trimmed, so entries must carry no
        ' spaces. A list such as "20, 280" would produce the pattern ' 280%', which cannot match a
        ' code that starts with 280. An empty list gives the single pattern '%', which matches
        ' every account.
        Dim vector = cuentas.Split(",")
        ' where starts as Nothing. Appending to Nothing with &= treats it as an empty string, so
        ' the first term needs no initial value.
        Dim where As String
        ' Each entry is used as a prefix, so "20" also takes in every account code beginning with
        ' 20. The terms are joined with OR, and the caller wraps the whole chain in parentheses so
        ' that the OR cannot escape the date and origin conditions around it.
        For i = 0 To vector.Length - 1
            ' The OR goes in front of every term except the first, so "20,280" gives two Like
            ' terms joined by one OR with nothing left over at either end. A duplicated entry only
            ' repeats a term, and a matching row is still counted once.
            If i > 0 Then
                where &= " OR "
            End If
            where &= "cont_subcuentas.subcuenta Like '" & vector(i) & "%'"
        Next

        ' Each sum covers only the entries dated inside its own year. ejer_1 therefore equals a
        ' position at the close of ejercicio only when that year's entries include the balances
        ' carried over. The Like test runs on the full subaccount code, and the inner join to
        ' cont_cuentas on the three-digit prefix drops any subaccount whose prefix has no account
        ' row.
        Dim sql As String
        ' ejer_0 holds the year before ejercicio and ejer_1 holds ejercicio itself. The date range
        ' spans both years and each CASE keeps only its own year, so one query returns both
        ' columns. There is no GROUP BY, so the result is always a single row and callers read
        ' Rows(0) directly. When no entry matches, both sums come back as DBNull rather than 0.
        sql = "SELECT SUM(Case When YEAR(cont_asientos.fecha)=" & ejercicio - 1 & " Then cont_apuntes.importe Else 0 End) ejer_0, SUM(Case When YEAR(cont_asientos.fecha)=" & ejercicio & " Then cont_apuntes.importe Else 0 End) ejer_1" &
              " FROM cont_subcuentas JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id JOIN cont_cuentas ON SUBSTRING(cont_subcuentas.subcuenta,1,3)=cont_cuentas.cuenta" &
              " WHERE cont_asientos.fecha Between '" & ejercicio - 1 & "-01-01' And '" & ejercicio & "-12-31' AND cont_asientos.origen<>'Cierre' And (" & where & ") ORDER BY cont_cuentas.cuenta"

        ' Ledger queries go to bdEmpresaServer. Every caller reads Rows(0), relying on the single
        ' aggregate row described above.
        Dim tablaDatos = consultar(sql, bdEmpresaServer)

        ' The table is returned as consultar built it. Callers test each column for DBNull before
        ' using it, because a prefix range with no entries gives DBNull in that column.
        Return tablaDatos
    End Function

    ''' <summary>
    ''' Works like sqlSituacion and is used for every D.ACTUAL and D.ANTERIOR profit and loss line.
    ''' The WHERE builder below is the same code, so list entries must again be separated by commas
    ''' with no spaces.
    ''' </summary>
    Private Function sqlPyg(cuentas As String, ejercicio As Integer) As DataTable
        Dim vector = cuentas.Split(",")
        Dim where As String
        ' Each prefix becomes one Like term on the full subaccount code: "64" covers every
        ' subaccount beginning with 64, and "7950" only those beginning with 7950.
        For i = 0 To vector.Length - 1
            If i > 0 Then
                where &= " OR "
            End If
            where &= "cont_subcuentas.subcuenta Like '" & vector(i) & "%'"
        Next

        Dim sql As String
        ' This is the same two-year query as sqlSituacion, but it also drops entries whose origin
        ' is 'Regularizacion'. Those entries move income and expense balances to the result
        ' account, so keeping them would net each income and expense account to zero for the year.
        ' Only the year's own movements would be lost from the profit and loss lines.
        sql = "SELECT  SUM(Case When YEAR(cont_asientos.fecha)=" & ejercicio - 1 & " Then cont_apuntes.importe Else 0 End) ejer_0, SUM(Case When YEAR(cont_asientos.fecha)=" & ejercicio & " Then cont_apuntes.importe Else 0 End) ejer_1" &
              " FROM cont_subcuentas JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id JOIN cont_cuentas ON SUBSTRING(cont_subcuentas.subcuenta,1,3)=cont_cuentas.cuenta" &
              " WHERE cont_asientos.fecha Between '" & ejercicio - 1 & "-01-01' And '" & ejercicio & "-12-31' And cont_asientos.origen<>'Cierre' AND cont_asientos.origen<>'Regularizacion' And (" & where & ") ORDER BY cont_cuentas.cuenta"

        ' The query runs on bdEmpresaServer like the balance queries, and the result has the same
        ' single-row shape with ejer_0 and ejer_1.
        Dim tablaDatos = consultar(sql, bdEmpresaServer)

        Return tablaDatos
    End Function

    ''' <summary>
    ''' Writes DEPOSITO.xbrl into ruta. Balance-sheet lines use the instant contexts (I.*) and the
    ''' profit-and-loss component lines use the duration contexts (D.*). An amount is written only
    ''' when its sum is neither DBNull nor zero, so a zero line is left out of the file rather than
    ''' reported as 0.00. Subtotals are built in accumulators as their components are written. A
    ''' component block must therefore stay above the subtotal block it feeds.
    ''' </summary>
    Private Sub generarDeposito_xbrl(ejercicio As Integer, ruta As String, bgwLegalizacion As System.ComponentModel.BackgroundWorker)
        Dim drEmpresa As DataRow
        ' Rows.Item(0) throws when IDEMPRESAACTIVA matches no row in empresas, so an active
        ' company must exist before this runs. The company record comes from bdComunServer, while
        ' all ledger sums come from bdEmpresaServer. The same row supplies the cif for all four
        ' contexts and the identification block at the end.
        drEmpresa = consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA, bdComunServer).Rows.Item(0)
        ' cif is copied into a String once for the four contexts. The identification tuple near
        ' the end reads drEmpresa!cif directly, so both take their value from the same field.
        Dim cif As String = drEmpresa!cif

        ' Opening the writer on a file name creates the file or truncates an existing one, so a
        ' previous DEPOSITO.xbrl in ruta is replaced. Indented formatting only adds whitespace.
        Dim docXBRL As New Xml.XmlTextWriter(ruta & "\DEPOSITO.xbrl", Text.Encoding.UTF8) With {.Formatting = Xml.Formatting.Indented}
        ' WriteStartDocument writes the XML declaration with the UTF-8 encoding given to the
        ' constructor. It must be the writer's first call, because the writer rejects it once any
        ' content has been written.
        docXBRL.WriteStartDocument()

        ' This With block ends after the unit declarations. Each fact block below opens its own
        ' With docXBRL, and all of them write to the same open writer.
        With docXBRL
            ' Every prefix used in an element name below must be declared on this root element. A
            ' fact added under a new prefix needs its xmlns declaration here as well.
            .WriteStartElement("xbrli:xbrl")
            ' Each prefix is declared through a plain attribute named xmlns:prefix, and the
            ' element names below carry their prefix inside the name string. A prefix misspelt in
            ' an element name yields a name whose prefix has no declaration.
            .WriteAttributeString("xmlns:pgc07p", "http://www.icac.meh.es/es/fr/gaap/pgc07/cuentas/pymes/2018-01-01")
            .WriteAttributeString("xmlns:pgc07mp", "http://www.icac.meh.es/es/fr/gaap/pgc07/memoria/pymes/2018-01-01")
            .WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
            .WriteAttributeString("xmlns:pgc07m-roles", "http://www.icac.meh.es/es/fr/gaap/pgc07/memoria/roles/2018-01-01")
            .WriteAttributeString("xmlns:pgc-07-c-bs", "http://www.icac.meh.es/es/fr/gaap/pgc07/comun-base/2018-01-01")
            .WriteAttributeString("xmlns:iso4217", "http://www.xbrl.org/2003/iso4217")
            .WriteAttributeString("xmlns:dgi-gen-ex", "http://www.xbrl.org.es/es/2008/dgi/gp/gen-ex/2016-01-01")
            .WriteAttributeString("xmlns:pgc-07-ref", "http://www.icac.meh.es/es/fr/gaap/pgc07/referenceParts/2018-01-01")
            .WriteAttributeString("xmlns:xlink", "http://www.w3.org/1999/xlink")
            .WriteAttributeString("xmlns:dgi-rel", "http://www.xbrl.org.es/es/2008/dgi/gp/rel/2016-01-01")
            .WriteAttributeString("xmlns:dgi-lc-int", "http://www.xbrl.org.es/es/2008/dgi/gp/lc-int/2016-01-01")
            .WriteAttributeString("xmlns:pgc07mc-apdo0", "http://www.icac.meh.es/es/fr/gaap/pgc07/memoria/comun/apartado0/IdentificacionGeneral/2018-01-01")
            .WriteAttributeString("xmlns:link", "http://www.xbrl.org/2003/linkbase")
            .WriteAttributeString("xmlns:dgi-eco-bas", "http://www.xbrl.org.es/es/2008/dgi/gp/eco-bas/2016-01-01")
            .WriteAttributeString("xmlns:dgi-dat-inf", "http://www.xbrl.org.es/es/2008/dgi/gp/dat-inf/2016-01-01")
            .WriteAttributeString("xmlns:pgc-07-p-pyg", "http://www.icac.meh.es/es/fr/gaap/pgc07/cuentas/pymes/PerdidasGanancias/2018-01-01")
            .WriteAttributeString("xmlns:pgc07d-reclsf", "http://www.icac.meh.es/es/fr/gaap/pgc07/memoria/comun/ReclasificacionInstrumentosFinancieros/Dimension/2018-01-01")
            .WriteAttributeString("xmlns:pgc07mc-bs", "http://www.icac.meh.es/es/fr/gaap/pgc07/memoria/comun/base/2018-01-01")
            .WriteAttributeString("xmlns:pgc07m-d-pv", "http://www.icac.meh.es/es/fr/gaap/pgc07/memoria/comun/PartesVinculadas/Dimension/2018-01-01")
            .WriteAttributeString("xmlns:dgi-est-gen", "http://www.xbrl.org.es/es/2008/dgi/gp/est-gen/2016-01-01")
            ' xbrli is declared partway down the list even though the root element uses it. A
            ' declaration on an element applies to that element and its attributes whatever the
            ' attribute order, so its position in the list has no effect.
            .WriteAttributeString("xmlns:xbrli", "http://www.xbrl.org/2003/instance")
            .WriteAttributeString("xmlns:pgc07d-plzven", "http://www.icac.meh.es/es/fr/gaap/pgc07/memoria/comun/PlazoVencimientoInstrumentosFinancieros/Dimension/2018-01-01")
            .WriteAttributeString("xmlns:pgc-07-p", "http://www.icac.meh.es/es/fr/gaap/pgc07/pymes/2018-01-01")
            .WriteAttributeString("xmlns:dgi-lc-es", "http://www.xbrl.org.es/es/2008/dgi/gp/lc-es/2016-01-01")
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

            ' The taxonomy date in this schema address matches the date in the pgc07 namespace
            ' URIs above. Moving to another taxonomy release means revising both together.
            .WriteElementString("link:schemaRef xlink:type=""simple"" xlink:href=""http://www.icac.meh.es/taxonomia/pgc-2018-01-01/pgc07-pymes.xsd""", "")

            'contextos
            .WriteStartElement("xbrli:context")
            ' The four context ids are referenced verbatim by the contextRef attribute of every
            ' fact. Renaming one here means changing every contextRef that uses it.
            .WriteAttributeString("id", "I.ACTUAL")
            ' Every context carries the same cif as entity identifier; only the id and the period
            ' differ between the four contexts.
            .WriteStartElement("xbrli:entity")
            .WriteStartElement("xbrli:identifier")
            ' The scheme together with the identifier value names the reporting entity, and both
            ' are repeated unchanged in each context.
            .WriteAttributeString("scheme", "http://www.icac.meh.es/xbrl")
            .WriteString(cif)
            .WriteEndElement() 'identifier
            .WriteEndElement() 'entity
            ' An instant period holds one date, which fits balance figures. The duration contexts
            ' further down use a startDate and an endDate instead.
            .WriteStartElement("xbrli:period")
            .WriteStartElement("xbrli:instant")
            ' I.ACTUAL is the instant at the close of ejercicio. Balance figures are positions at
            ' that moment.
            .WriteString(ejercicio & "-12-31")
            .WriteEndElement() 'instant
            .WriteEndElement() 'period
            ' The trailing labels on the WriteEndElement calls only mark which element each call
            ' closes. The writer always closes the innermost open element, so the calls must stay
            ' in reverse order of their starts.
            .WriteEndElement() 'context id=I.ACTUAL

            .WriteStartElement("xbrli:context")
            ' I.ANTERIOR is the close of the previous year and carries every ejer_0 balance figure
            ' written below.
            .WriteAttributeString("id", "I.ANTERIOR")
            .WriteStartElement("xbrli:entity")
            .WriteStartElement("xbrli:identifier")
            .WriteAttributeString("scheme", "http://www.icac.meh.es/xbrl")
            .WriteString(cif)
            .WriteEndElement() 'identifier
            .WriteEndElement() 'entity
            .WriteStartElement("xbrli:period")
            .WriteStartElement("xbrli:instant")
            ' Subtraction binds tighter than &, so ejercicio - 1 & "-12-31" first computes the
            ' previous year and then appends the month and day. The same holds for every ejercicio
            ' - 1 in the SQL strings.
            .WriteString(ejercicio - 1 & "-12-31")
            .WriteEndElement() 'instant
            .WriteEndElement() 'period
            .WriteEndElement() 'context id=I.ANTERIOR

            .WriteStartElement("xbrli:context")
            ' D.ACTUAL spans the whole calendar year ejercicio. Like the SQL date ranges, this
            ' assumes the fiscal year is the calendar year.
            .WriteAttributeString("id", "D.ACTUAL")
            .WriteStartElement("xbrli:entity")
            .WriteStartElement("xbrli:identifier")
            .WriteAttributeString("scheme", "http://www.icac.meh.es/xbrl")
            .WriteString(cif)
            .WriteEndElement() 'identifier
            .WriteEndElement() 'entity
            .WriteStartElement("xbrli:period")
            .WriteStartElement("xbrli:startDate")
            ' Start and end are built from the same ejercicio, so the duration always spans one
            ' calendar year. Every current-year profit and loss fact refers to this context.
            .WriteString(ejercicio & "-01-01")
            .WriteEndElement() 'startDate
            .WriteStartElement("xbrli:endDate")
            .WriteString(ejercicio & "-12-31")
            .WriteEndElement() 'endDate
            .WriteEndElement() 'period
            .WriteEndElement() 'context id=D.ACTUAL

            .WriteStartElement("xbrli:context")
            ' D.ANTERIOR is the previous calendar year. It carries every ejer_0 profit and loss
            ' figure and the previous-year tuples near the end.
            .WriteAttributeString("id", "D.ANTERIOR")
            .WriteStartElement("xbrli:entity")
            .WriteStartElement("xbrli:identifier")
            .WriteAttributeString("scheme", "http://www.icac.meh.es/xbrl")
            .WriteString(cif)
            .WriteEndElement() 'identifier
            .WriteEndElement() 'entity
            .WriteStartElement("xbrli:period")
            .WriteStartElement("xbrli:startDate")
            ' Both boundaries use ejercicio - 1, so this context ends on the same day as
            ' I.ANTERIOR, just as D.ACTUAL ends with I.ACTUAL.
            .WriteString(ejercicio - 1 & "-01-01")
            .WriteEndElement() 'startDate
            .WriteStartElement("xbrli:endDate")
            .WriteString(ejercicio - 1 & "-12-31")
            .WriteEndElement() 'endDate
            .WriteEndElement() 'period
            .WriteEndElement() 'context id=D.ANTERIOR


            'unidades
            .WriteStartElement("xbrli:unit")
            ' Unit ids, like context ids, are matched by the unitRef attribute of each numeric
            ' fact, so renaming one means changing every unitRef that uses it.
            .WriteAttributeString("id", "shares")
            .WriteStartElement("xbrli:measure")
            .WriteString("xbrli:shares")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("xbrli:unit")
            ' Monetary facts refer to this unit. Head-counts and page counts refer to pure.
            .WriteAttributeString("id", "euro")
            .WriteStartElement("xbrli:measure")
            ' The measure iso4217:EUR uses the prefix declared on the root element, and monetary
            ' facts tie to it through unitRef euro.
            .WriteString("iso4217:EUR")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("xbrli:unit")
            .WriteAttributeString("id", "pure")
            .WriteStartElement("xbrli:measure")
            .WriteString("xbrli:pure")
            .WriteEndElement()
            .WriteEndElement()

        End With
        'retos
        Dim etiqueta As String
        ' tablaDatos is reassigned for each line, so it always holds the single-row result of the
        ' latest query. The subtotal blocks do not read it.
        Dim tablaDatos As DataTable

        ' etiqueta holds the element name without a prefix. Each block puts pgc-07-c-bs or
        ' pgc-07-c-ap in front of it, so the same variable serves both prefixes.
        etiqueta = "ActivoNoCorrienteInmovilizadoIntangible"
        ' ejer_1 is written under I.ACTUAL and ejer_0 under I.ANTERIOR. The same pattern repeats
        ' in every balance block below.
        tablaDatos = sqlSituacion("20,280,290", ejercicio)
        ' Declared As Double without an initializer, so both accumulators start at 0. They collect
        ' the five non-current blocks that follow.
        Dim acumuladoSubactivoAct As Double
        Dim acumuladoSubactivoAnt As Double
        ' IsDBNull is tested first and AndAlso short-circuits. The comparison with 0, and the
        ' addition below, therefore never see the DBNull that an account range with no entries
        ' returns.
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                ' Asset figures are written as the ledger sums them, with no sign change, unlike
                ' the equity and liability blocks further down. formatoDecimalDb turns the Object
                ' from the row into the text of the fact, and decimals 2 states its precision.
                .WriteString(formatoDecimalDb(tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            ' A value is accumulated only when its fact is written, so every subtotal equals the
            ' sum of the lines actually present in the file. For example, intangible 1,200.00 and
            ' material 8,800.00, with the other three blocks absent, give ActivoNoCorriente
            ' 10,000.00.
            acumuladoSubactivoAct += tablaDatos.Rows(0)!ejer_1
        End If
        ' The previous-year check repeats the current-year test on ejer_0, so the two columns are
        ' independent: a line can appear for one year and be absent for the other.
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            ' The previous-year accumulator grows only from ejer_0 values, so the I.ANTERIOR total
            ' never mixes in current-year figures.
            acumuladoSubactivoAnt += tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "ActivoNoCorrienteInmovilizadoMaterial"
        ' Four prefixes feed this line. The two-digit entries "21" and "23" take in every
        ' subaccount code beginning with those digits, while "281" and "291" are narrower.
        tablaDatos = sqlSituacion("21,281,291,23", ejercicio)
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoSubactivoAct += tablaDatos.Rows(0)!ejer_1
        End If
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoSubactivoAnt += tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "ActivoNoCorrienteInmovilizadoMaterialTerrenosConstrucciones"
        ' This line adds into the same non-current accumulator as the material line above, so both
        ' figures count separately toward ActivoNoCorriente.
        tablaDatos = sqlSituacion("22,282,292", ejercicio)
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoSubactivoAct += tablaDatos.Rows(0)!ejer_1
        End If
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoSubactivoAnt += tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "ActivoNoCorrienteInversionesEmpresasGrupoEmpresasAsociadasLargoPlazo"
        ' Four-digit prefixes pick subaccounts more narrowly than three-digit ones: '2403%'
        ' matches a code starting 2403 but not one starting 2405, which the next block collects
        ' instead.
        tablaDatos = sqlSituacion("2403,2404,2413,2414,2423,2424,2493,2494,293,2943,2944,2953,2954", ejercicio)
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoSubactivoAct += tablaDatos.Rows(0)!ejer_1
        End If
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoSubactivoAnt += tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "ActivoNoCorrienteInversionesFinancierasLargoPlazo"
        ' The list mixes two-, three- and four-digit prefixes, and '26' reaches any subaccount
        ' beginning with 26. The 24xx entries here end in 5, while the previous block takes those
        ' ending in 3 and 4, so the two lists share no prefix.
        tablaDatos = sqlSituacion("2405,2415,2425,2495,250,251,252,253,254,255,257,258,259,26,2945,2955,297,298", ejercicio)
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoSubactivoAct += tablaDatos.Rows(0)!ejer_1
        End If
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoSubactivoAnt += tablaDatos.Rows(0)!ejer_0
        End If

        ' This total is written only after all five non-current blocks above have added into the
        ' accumulators. Moving this block higher would report a partial sum.
        etiqueta = "ActivoNoCorriente"
        ' For example, if only intangibles of 1,200.00 and long-term financial investments of
        ' 300.00 were written for the current year, this writes 1,500.00. When every input was
        ' zero or absent, no ActivoNoCorriente fact appears at all.
        If acumuladoSubactivoAct <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoSubactivoAct))
                .WriteEndElement()
            End With
        End If

        ' The previous-year total is tested on its own, so a company with assets only in the
        ' current year gets an I.ACTUAL total and no I.ANTERIOR total.
        If acumuladoSubactivoAnt <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoSubactivoAnt))
                .WriteEndElement()
            End With
        End If

        etiqueta = "ActivoCorrienteExistencias"
        ' The prefix 407 is listed here, while the supplier block later lists 400, 401 and 403 to
        ' 406. Subaccounts starting with 407 are therefore counted in inventories and not in
        ' suppliers.
        tablaDatos = sqlSituacion("30,31,32,33,34,35,36,39,407", ejercicio)
        ' The current-asset accumulators take inventories, the debtors subtotal, short-term
        ' investments and cash, in that order.
        Dim acumuladoSubactivoCorrienteAct = 0.0
        Dim acumuladoSubactivoCorrienteAnt = 0.0
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            ' Inventories add straight into current assets, with no intermediate subtotal of their
            ' own.
            acumuladoSubactivoCorrienteAct += tablaDatos.Rows(0)!ejer_1
        End If
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoSubactivoCorrienteAnt += tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "ActivoCorrienteDeudoresComercialesOtrasCuentasCobrarClientesVentasPrestacionesServicios"
        ' The client prefixes 430 to 437 are listed one by one, so 438 is not part of this line.
        ' The other-creditors block on the liability side lists 438, which places those
        ' subaccounts there.
        tablaDatos = sqlSituacion("430,431,432,433,434,435,436,437,490,493", ejercicio)
        ' This is a second-level accumulator for trade debtors. Clients and other debtors add into
        ' it. Its total is written as ActivoCorrienteDeudoresComercialesOtrasCuentasCobrar and
        ' only then added into current assets.
        Dim acumuladoSubSubactivoCorrienteAct = 0.0
        Dim acumuladoSubSubactivoCorrienteAnt = 0.0

        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            ' Clients add into the second-level debtor accumulator, not into current assets. They
            ' reach current assets only through the debtors subtotal written below.
            acumuladoSubSubactivoCorrienteAct += tablaDatos.Rows(0)!ejer_1
        End If
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoSubSubactivoCorrienteAnt += tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "ActivoCorrienteDeudoresComercialesOtrasCuentasCobrarOtrosDeudores"
        ' 544 appears here, and the short-term investments list later skips from 543 to 545, so
        ' subaccounts beginning with 544 are counted once, under other debtors. '44' is a
        ' two-digit prefix and takes every code starting with 44.
        tablaDatos = sqlSituacion("44,460,470,471,472,473,5531,5533,544", ejercicio)
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                ' The other-debtors fact uses the pgc-07-c-ap prefix while the neighbouring facts
                ' use pgc-07-c-bs. The prefix is part of the element name and must match the
                ' taxonomy that defines that element.
                .WriteStartElement("pgc-07-c-ap:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoSubSubactivoCorrienteAct += tablaDatos.Rows(0)!ejer_1
        End If
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-ap:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoSubSubactivoCorrienteAnt += tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "ActivoCorrienteDeudoresComercialesOtrasCuentasCobrar"
        ' The debtors subtotal is written only when clients and other debtors together are
        ' non-zero. Figures that cancel, such as 400.00 and -400.00, leave out both the subtotal
        ' fact and its contribution to current assets.
        If acumuladoSubSubactivoCorrienteAct <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoSubSubactivoCorrienteAct))
                .WriteEndElement()
            End With
            ' For example, clients of 3,000.00 and other debtors of 500.00 are written here as
            ' 3,500.00, and 3,500.00 is added to current assets.
            acumuladoSubactivoCorrienteAct += acumuladoSubSubactivoCorrienteAct

        End If

        ' The previous-year subtotal follows the same rule on its own accumulator and adds into
        ' the previous-year current-asset total.
        If acumuladoSubSubactivoCorrienteAnt <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoSubSubactivoCorrienteAnt))
                .WriteEndElement()
            End With
            acumuladoSubactivoCorrienteAnt += acumuladoSubSubactivoCorrienteAnt
        End If

        etiqueta = "ActivoCorrienteInversionesFinancierasCortoPlazo"
        ' Twenty-four prefixes feed this line, mostly four-digit ones. From the 559 range only
        ' 5590 and 5593 are listed here; 5595 and 5598 appear in the short-term other debts list
        ' on the liability side.
        tablaDatos = sqlSituacion("5305,5315,5325,5335,5345,5355,5395,540,541,542,543,545,546,547,548,549,5590,5593,565,566,5945,5955,597,598", ejercicio)
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            ' Short-term investments add straight into current assets, after the debtors subtotal
            ' has already been added.
            acumuladoSubactivoCorrienteAct += tablaDatos.Rows(0)!ejer_1
        End If

        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoSubactivoCorrienteAnt += tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "ActivoCorrienteEfectivoOtrosActivosLiquidosEquivalentes"
        ' The single prefix '57' gives a one-term WHERE clause with no OR.
        tablaDatos = sqlSituacion("57", ejercicio)
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoSubactivoCorrienteAct += tablaDatos.Rows(0)!ejer_1
        End If

        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoSubactivoCorrienteAnt += tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "ActivoCorriente"
        ' For example, inventories of 1,000.00, the debtors subtotal of 3,500.00 and no
        ' investments or cash leave current assets at 4,500.00, the figure used in the
        ' total-assets example below.
        If acumuladoSubactivoCorrienteAct <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoSubactivoCorrienteAct))
                .WriteEndElement()
            End With
        End If

        If acumuladoSubactivoCorrienteAnt <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoSubactivoCorrienteAnt))
                .WriteEndElement()
            End With
        End If

        etiqueta = "TotalActivo"
        ' Total assets are non-current plus current assets, for example 10,000.00 + 4,500.00 =
        ' 14,500.00.
        Dim acumuladoActivoAct As Double = acumuladoSubactivoCorrienteAct + acumuladoSubactivoAct
        Dim acumuladoActivoAnt As Double = acumuladoSubactivoCorrienteAnt + acumuladoSubactivoAnt
        ' Total assets are tested on the sum, so a company with only current assets still gets a
        ' TotalActivo fact even though no ActivoNoCorriente fact was written.
        If acumuladoActivoAct <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoActivoAct))
                .WriteEndElement()
            End With
        End If

        If acumuladoActivoAnt <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoActivoAnt))
                .WriteEndElement()
            End With
        End If

        ' These accumulators get their first values in the non-current liability blocks.
        ' acumuladoPasivoAct ends up holding only non-current liabilities, because current
        ' liabilities have their own pair further down.
        Dim acumuladoPasivoAct = 0.0
        Dim acumuladoPasivoAnt = 0.0

        ' Declared without initializers, these start at 0. They receive only the own-funds total
        ' and feed PatrimonioNeto and the equity-plus-liabilities total.
        Dim acumuladoPatrimonioNeto As Double
        Dim acumuladoPatrimonioNetoAnt As Double

        ' Equity and liability sums are written and accumulated with the ledger sign reversed. A
        ' summed balance of -6,000.00 on 100, 101 and 102 is reported as 6,000.00, and the totals
        ' below add these reversed figures.
        etiqueta = "PatrimonioNetoFondosPropiosCapitalEscriturado"
        ' Subscribed capital feeds the capital subtotal, which in turn feeds own funds. Reserves,
        ' prior-year results and the year's result add straight into own funds, with no
        ' intermediate subtotal.
        Dim acumuladoPatrimonioNetoFPCap As Double
        Dim acumuladoPatrimonioNetoFPCapAnt As Double
        Dim acumuladoPatrimonioNetoFP As Double
        Dim acumuladoPatrimonioNetoFPAnt As Double
        ' Prefixes 100, 101 and 102 feed subscribed capital. Each is a three-digit prefix, so any
        ' subaccount starting with one of them is included.
        tablaDatos = sqlSituacion("100,101,102", ejercicio)
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                ' Unary minus is applied late-bound to the Object read from the row. The written
                ' value and the accumulated value are both the negated figure, so they always
                ' agree.
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoPatrimonioNetoFPCap += -tablaDatos.Rows(0)!ejer_1
        End If
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoPatrimonioNetoFPCapAnt += -tablaDatos.Rows(0)!ejer_0
        End If

        ' The capital subtotal has only the subscribed capital line as input, so both figures are
        ' always equal.
        etiqueta = "PatrimonioNetoFondosPropiosCapital"
        ' For example, a summed ledger balance of -6,000.00 on the capital accounts becomes
        ' 6,000.00 in acumuladoPatrimonioNetoFPCap, which is written here and then passed on to
        ' own funds.
        If acumuladoPatrimonioNetoFPCap <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoPatrimonioNetoFPCap))
                .WriteEndElement()
            End With
            acumuladoPatrimonioNetoFP += acumuladoPatrimonioNetoFPCap
        End If

        If acumuladoPatrimonioNetoFPCapAnt <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoPatrimonioNetoFPCapAnt))
                .WriteEndElement()
            End With
            acumuladoPatrimonioNetoFPAnt += acumuladoPatrimonioNetoFPCapAnt
        End If

        etiqueta = "PatrimonioNetoFondosPropiosReservas"
        ' Reserves add directly into own funds and skip the capital subtotal. Their figure
        ' therefore appears in PatrimonioNetoFondosPropios but in no intermediate total.
        tablaDatos = sqlSituacion("112,113,114,115,119", ejercicio)
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoPatrimonioNetoFP += -tablaDatos.Rows(0)!ejer_1
        End If

        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoPatrimonioNetoFPAnt += -tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "PatrimonioNetoFondosPropiosResultadosEjerciciosAnteriores"
        ' 120 and 121 are both read with the negation. A positive ledger sum on these accounts
        ' appears as a negative figure in the file and lowers own funds.
        tablaDatos = sqlSituacion("120,121", ejercicio)
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoPatrimonioNetoFP += -tablaDatos.Rows(0)!ejer_1
        End If

        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoPatrimonioNetoFPAnt += -tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "PatrimonioNetoFondosPropiosResultadoEjercicio"
        ' Account 129 is read through sqlSituacion, which keeps regularization entries. It
        ' therefore holds the year's result after income and expense have been transferred to it,
        ' unlike the profit and loss queries further down.
        tablaDatos = sqlSituacion("129", ejercicio)
        ' Reversal turns a negative ledger sum on 129 into a positive own-funds figure. For
        ' example, -2,850.00 becomes 2,850.00 and raises own funds by that amount.
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoPatrimonioNetoFP += -tablaDatos.Rows(0)!ejer_1
        End If
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoPatrimonioNetoFPAnt += -tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "PatrimonioNetoFondosPropios"
        ' For example, capital of 6,000.00, reserves of 150.00 and the year's result of 2,850.00
        ' give own funds of 9,000.00, the equity figure used in the total equity and liabilities
        ' example below.
        If acumuladoPatrimonioNetoFP <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoPatrimonioNetoFP))
                .WriteEndElement()
            End With
            acumuladoPatrimonioNeto += acumuladoPatrimonioNetoFP
        End If

        If acumuladoPatrimonioNetoFPAnt <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoPatrimonioNetoFPAnt))
                .WriteEndElement()
            End With
            acumuladoPatrimonioNetoAnt += acumuladoPatrimonioNetoFPAnt
        End If

        ' Equity is built from own funds alone, so PatrimonioNeto equals whatever was added to
        ' acumuladoPatrimonioNeto in the block above.
        etiqueta = "PatrimonioNeto"
        If acumuladoPatrimonioNeto <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoPatrimonioNeto))
                .WriteEndElement()
            End With
        End If

        If acumuladoPatrimonioNetoAnt <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoPatrimonioNetoAnt))
                .WriteEndElement()
            End With
        End If

        'PasivoNoCorrienteDeudasLargoPlazoDeudasEntidadesCredito

        etiqueta = "PasivoNoCorrienteDeudasLargoPlazoDeudasEntidadesCredito"
        ' Long-term debts with credit institutions and other long-term debts both feed
        ' PasivoNoCorrienteDeudasLargoPlazo. That subtotal is the only input to PasivoNoCorriente.
        tablaDatos = sqlSituacion("1605,170", ejercicio)
        Dim acumuladoSubpasivoAct = 0.0
        Dim acumuladoSubpasivoAnt = 0.0
        ' 1605 and 170 are the only prefixes for debt with credit institutions. Other 16xx
        ' subaccounts count only where another list names them, such as 1615 and 1635 in the next
        ' block.
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoSubpasivoAct += -tablaDatos.Rows(0)!ejer_1
        End If
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoSubpasivoAnt += -tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "PasivoNoCorrienteDeudasLargoPlazoOtrasDeudas"
        ' Thirteen prefixes feed other long-term debts. The fact uses the pgc-07-c-ap prefix,
        ' while the subtotal it feeds is written with pgc-07-c-bs.
        tablaDatos = sqlSituacion("1615,1635,171,172,173,175,176,177,178,179,180,185,189", ejercicio)
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-ap:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoSubpasivoAct += -tablaDatos.Rows(0)!ejer_1
        End If
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-ap:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoSubpasivoAnt += -tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "PasivoNoCorrienteDeudasLargoPlazo"
        ' For example, debt with credit institutions of 2,000.00 and other long-term debts of
        ' 1,000.00 give 3,000.00 here, which then becomes PasivoNoCorriente, the 3,000.00 in the
        ' total equity and liabilities example.
        If acumuladoSubpasivoAct <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoSubpasivoAct))
                .WriteEndElement()
            End With
            acumuladoPasivoAct += acumuladoSubpasivoAct
        End If

        If acumuladoSubpasivoAnt <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoSubpasivoAnt))
                .WriteEndElement()
            End With
            acumuladoPasivoAnt += acumuladoSubpasivoAnt
        End If

        etiqueta = "PasivoNoCorriente"
        ' PasivoNoCorriente is written from acumuladoPasivoAct, whose only input is the long-term
        ' debts subtotal, so when both are written they carry the same figure.
        If acumuladoPasivoAct <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoPasivoAct))
                .WriteEndElement()
            End With
        End If

        If acumuladoPasivoAnt <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoPasivoAnt))
                .WriteEndElement()
            End With
        End If

        ' Current liabilities have two subtotals: short-term debts (credit institutions plus other
        ' debts) and trade creditors (suppliers plus other creditors). Both subtotals feed
        ' PasivoCorriente.
        etiqueta = "PasivoCorrienteDeudasCortoPlazoDeudasEntidadesCredito"
        ' 5105, 520 and 527 feed short-term debt with credit institutions. The other short-term
        ' debts list holds 521, 522, 523, 525, 526 and 528, so the two lists share no prefix.
        tablaDatos = sqlSituacion("5105,520,527", ejercicio)
        Dim acumuladoPasivoCorrienteAct = 0.0
        Dim acumuladoPasivoCorrienteAnt = 0.0
        ' The two short-term debt lines add into acumuladoSubpasCorriente. Keeping it apart from
        ' acumuladoPasivoCorriente lets PasivoCorrienteDeudasCortoPlazo be written before the
        ' trade creditors are added.
        Dim acumuladoSubpasCorrienteAct = 0.0
        Dim acumuladoSubpasCorrienteAnt = 0.0
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoSubpasCorrienteAct += -tablaDatos.Rows(0)!ejer_1
        End If
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoSubpasCorrienteAnt += -tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "PasivoCorrienteDeudasCortoPlazoOtrasDeudas"
        tablaDatos = sqlSituacion("1034,1044,190,192,194,500,501,505,506,509,5115,5135,5145,521,522,523,525,526,528,551,5525,5530,5532,555,5565,5566,5595,5598,560,561,569", ejercicio)
        ' The list begins with 1034, 1044 and three 19x codes, so subaccounts from groups 1 and 5
        ' both feed this current-liability line. Each still matches only by prefix on the full
        ' subaccount code.
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-ap:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoSubpasCorrienteAct += -tablaDatos.Rows(0)!ejer_1
        End If
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-ap:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoSubpasCorrienteAnt += -tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "PasivoCorrienteDeudasCortoPlazo"
        ' For example, debt with credit institutions of 800.00 and other short-term debts of
        ' 200.00 give 1,000.00 here, which is added into current liabilities.
        If acumuladoSubpasCorrienteAct <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoSubpasCorrienteAct))
                .WriteEndElement()
            End With
            acumuladoPasivoCorrienteAct += acumuladoSubpasCorrienteAct
        End If

        If acumuladoSubpasCorrienteAnt <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoSubpasCorrienteAnt))
                .WriteEndElement()
            End With
            acumuladoPasivoCorrienteAnt += acumuladoSubpasCorrienteAnt
        End If

        ' The trade-creditor accumulators take suppliers and other creditors and pass their total
        ' into PasivoCorriente.
        etiqueta = "PasivoCorrienteAcreedoresComercialesOtrasCuentasPagarProveedores"
        ' The supplier prefixes are 400, 401 and 403 to 406, while 407 sits in the inventories
        ' list on the asset side.
        tablaDatos = sqlSituacion("400,401,403,404,405,406", ejercicio)
        Dim acumuladoPasivoCorrienteAcPrAct = 0.0
        Dim acumuladoPasivoCorrienteAcPrAnt = 0.0
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoPasivoCorrienteAcPrAct += -tablaDatos.Rows(0)!ejer_1
        End If
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoPasivoCorrienteAcPrAnt += -tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "PasivoCorrienteAcreedoresComercialesOtrasCuentasPagarOtrosAcreedores"
        ' '41' is a two-digit prefix and takes every code starting with 41. 438 is listed here and
        ' not among the client prefixes, so its balance is negated and counted as a liability.
        tablaDatos = sqlSituacion("41,438,465,466,475,476,477", ejercicio)
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-ap:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoPasivoCorrienteAcPrAct += -tablaDatos.Rows(0)!ejer_1
        End If
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-ap:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoPasivoCorrienteAcPrAnt += -tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "PasivoCorrienteAcreedoresComercialesOtrasCuentasPagar"
        ' For example, suppliers of 1,200.00 and other creditors of 300.00 give 1,500.00. Together
        ' with the short-term debts subtotal of 1,000.00, that makes current liabilities of
        ' 2,500.00, the figure in the total equity and liabilities example.
        If acumuladoPasivoCorrienteAcPrAct <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoPasivoCorrienteAcPrAct))
                .WriteEndElement()
            End With
            acumuladoPasivoCorrienteAct += acumuladoPasivoCorrienteAcPrAct
        End If

        If acumuladoPasivoCorrienteAcPrAnt <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoPasivoCorrienteAcPrAnt))
                .WriteEndElement()
            End With
            acumuladoPasivoCorrienteAnt += acumuladoPasivoCorrienteAcPrAnt
        End If

        etiqueta = "PasivoCorriente"
        ' Current liabilities come from the two subtotals only. A subtotal that nets to zero adds
        ' nothing here, even if its own line facts were written.
        If acumuladoPasivoCorrienteAct <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoPasivoCorrienteAct))
                .WriteEndElement()
            End With
        End If

        If acumuladoPasivoCorrienteAnt <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoPasivoCorrienteAnt))
                .WriteEndElement()
            End With
        End If


        ' Total equity and liabilities is equity plus non-current plus current liabilities. For
        ' example, 9,000.00 + 3,000.00 + 2,500.00 = 14,500.00, which equals total assets only when
        ' the ledger balances.
        Dim acumuladoTotalPatrimonioNetoPasivoTotal As Double = acumuladoPatrimonioNetoAnt + acumuladoPasivoAnt + acumuladoPasivoCorrienteAnt
        ' Each total is built from its own three accumulators. The previous year is declared
        ' first, but the facts below are written current year first, like every other pair.
        Dim acumuladoTotalPatrimonioNetoPasivoTotalAct As Double = acumuladoPatrimonioNeto + acumuladoPasivoAct + acumuladoPasivoCorrienteAct

        etiqueta = "PatrimonioNetoPasivoTotal"
        ' No comparison with TotalActivo is made. The two facts are written independently, each
        ' only when it is non-zero.
        If acumuladoTotalPatrimonioNetoPasivoTotalAct <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoTotalPatrimonioNetoPasivoTotalAct))
                .WriteEndElement()
            End With
        End If

        If acumuladoTotalPatrimonioNetoPasivoTotal <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "I.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoTotalPatrimonioNetoPasivoTotal))
                .WriteEndElement()
            End With
        End If

        'cuenta de resultados
        Dim acumuladoImporteNetoCifraAct = 0.0
        ' The accumulators acumuladoImporteNetoCifraAct and acumuladoImporteNetoCifraAnt collect
        ' every operating line below: turnover, own work capitalised, supplies, personnel, other
        ' operating expenses, depreciation and other results. They do not hold the turnover line
        ' alone.
        Dim acumuladoImporteNetoCifraAnt As Double

        ' Every profit and loss line uses sqlPyg and the D contexts and adds into either
        ' acumuladoImporteNetoCifra or the financial accumulator. No profit and loss figure
        ' touches the balance-sheet accumulators.
        etiqueta = "PerdidasGananciasOperacionesContinuadasImporteNetoCifraNegocios"
        ' Profit and loss sums are also sign-reversed. An income sum of -10,000.00 is reported as
        ' 10,000.00 and an expense sum of 4,000.00 as -4,000.00, so simply adding the lines gives
        ' the result. With supplies of 3,000.00 as well, the operating result is 10,000.00 -
        ' 4,000.00 - 3,000.00 = 3,000.00.
        tablaDatos = sqlPyg("700,701,702,703,704,705,706,708,709,705", ejercicio)
        ' '705' appears twice in the list passed above. The repeated Like term changes nothing,
        ' because a matching row is counted once whichever term it matches.
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoImporteNetoCifraAct += -tablaDatos.Rows(0)!ejer_1
        End If
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoImporteNetoCifraAnt += -tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "PerdidasGananciasOperacionesContinuadasTrabajosRealizadosEmpresaActivo"
        ' '73' is a two-digit prefix, so every subaccount beginning with 73 counts as own work
        ' capitalised.
        tablaDatos = sqlPyg("73", ejercicio)
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoImporteNetoCifraAct += -tablaDatos.Rows(0)!ejer_1
        End If
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoImporteNetoCifraAnt += -tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "PerdidasGananciasOperacionesContinuadasAprovisionamientos"
        ' The list mixes 6x expense prefixes with the 7931 to 7933 codes, and all of them go into
        ' one SUM. Debit and credit entries therefore net inside this figure before the sign is
        ' reversed.
        tablaDatos = sqlPyg("600,601,602,607,608,609,61,6932,6933,606,7931,7932,7933", ejercicio)
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoImporteNetoCifraAct += -tablaDatos.Rows(0)!ejer_1
        End If
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoImporteNetoCifraAnt += -tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "PerdidasGananciasOperacionesContinuadasGestionPersonal"
        ' Personnel costs combine every subaccount under 64 with the 7950 and 7957 codes, netted
        ' in one sum in the same way as supplies.
        tablaDatos = sqlPyg("64,7950,7957", ejercicio)
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoImporteNetoCifraAct += -tablaDatos.Rows(0)!ejer_1
        End If
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoImporteNetoCifraAnt += -tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "PerdidasGananciasOperacionesContinuadasOtrosGastosExplotacion"
        ' Ten prefixes feed other operating expenses. '62' is two digits long and covers every
        ' subaccount beginning with 62.
        tablaDatos = sqlPyg("62,631,634,636,639,650,694,695,794,7954", ejercicio)
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoImporteNetoCifraAct += -tablaDatos.Rows(0)!ejer_1
        End If
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoImporteNetoCifraAnt += -tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "PerdidasGananciasOperacionesContinuadasAmortizacionInmovilizado"
        ' '68' alone feeds depreciation. With an expense sum of 500.00, the fact is written as
        ' -500.00 and the operating result falls by that amount.
        tablaDatos = sqlPyg("68", ejercicio)
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoImporteNetoCifraAct += -tablaDatos.Rows(0)!ejer_1
        End If
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoImporteNetoCifraAnt += -tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "PerdidasGananciasOtrosResultados"
        ' Other results read only the prefix 778, yet the figure still joins the operating
        ' accumulator, so it counts toward PerdidasGananciasResultadoExplotacion.
        tablaDatos = sqlPyg("778", ejercicio)
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoImporteNetoCifraAct += -tablaDatos.Rows(0)!ejer_1
        End If
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoImporteNetoCifraAnt += -tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "PerdidasGananciasResultadoExplotacion"
        ' For example, turnover of 10,000.00, personnel of -4,000.00 and supplies of -3,000.00
        ' leave 3,000.00 here. A year whose lines cancel exactly writes no operating-result fact.
        If acumuladoImporteNetoCifraAct <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoImporteNetoCifraAct))
                .WriteEndElement()
            End With
        End If

        If acumuladoImporteNetoCifraAnt <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoImporteNetoCifraAnt))
                .WriteEndElement()
            End With
        End If

        ' Financial income and financial expenses share one accumulator. For example, 200.00 of
        ' income and 350.00 of expense give a financial result of -150.00.
        etiqueta = "PerdidasGananciasOperacionesContinuadasIngresosFinancieros"
        ' Financial income uses the prefixes 760, 761, 762, 767 and 769 and is negated like the
        ' other income lines, so a sum of -200.00 is written as 200.00.
        tablaDatos = sqlPyg("760,761,762,767,769", ejercicio)
        Dim acumuladoIngresosFinancierosAct = 0.0
        Dim acumuladoIngresosFinancierosAnt = 0.0
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoIngresosFinancierosAct += -tablaDatos.Rows(0)!ejer_1
        End If
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoIngresosFinancierosAnt += -tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "PerdidasGananciasOperacionesContinuadasGastosFinancieros"
        ' Financial expenses are negated too and share the financial accumulator, so they lower
        ' it: an expense sum of 350.00 is written as -350.00.
        tablaDatos = sqlPyg("660,661,662,664,665,669", ejercicio)
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_1) AndAlso tablaDatos.Rows(0)!ejer_1 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_1))
                .WriteEndElement()
            End With
            acumuladoIngresosFinancierosAct += -tablaDatos.Rows(0)!ejer_1
        End If
        If Not IsDBNull(tablaDatos.Rows(0)!ejer_0) AndAlso tablaDatos.Rows(0)!ejer_0 <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(-tablaDatos.Rows(0)!ejer_0))
                .WriteEndElement()
            End With
            acumuladoIngresosFinancierosAnt += -tablaDatos.Rows(0)!ejer_0
        End If

        etiqueta = "PerdidasGananciasResultadoFinanciero"
        If acumuladoIngresosFinancierosAct <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoIngresosFinancierosAct))
                .WriteEndElement()
            End With
        End If

        If acumuladoIngresosFinancierosAnt <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoIngresosFinancierosAnt))
                .WriteEndElement()
            End With
        End If

        ' The result before tax is the operating result plus the financial result, for example
        ' 3,000.00 + (-150.00) = 2,850.00.
        etiqueta = "PerdidasGananciasResultadoAntesImpuestos"
        Dim acumuladoPerdidasGananciasResultadoAntesImpuestosAnt = acumuladoImporteNetoCifraAnt + acumuladoIngresosFinancierosAnt
        Dim acumuladoPerdidasGananciasResultadoAntesImpuestosAct = acumuladoImporteNetoCifraAct + acumuladoIngresosFinancierosAct
        ' The test is on the combined figure, so the before-tax fact is written whenever the
        ' operating and financial results do not cancel, even when one of them was left out.
        If acumuladoPerdidasGananciasResultadoAntesImpuestosAct <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoPerdidasGananciasResultadoAntesImpuestosAct))
                .WriteEndElement()
            End With
        End If

        If acumuladoPerdidasGananciasResultadoAntesImpuestosAnt <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoPerdidasGananciasResultadoAntesImpuestosAnt))
                .WriteEndElement()
            End With
        End If

        ' The year's result is taken as the before-tax result computed above. No tax line is read
        ' or subtracted in this method.
        etiqueta = "PerdidasGananciasResultadoEjercicio"
        Dim acumuladoResultadoEjercicioAnt = acumuladoPerdidasGananciasResultadoAntesImpuestosAnt
        Dim acumuladoResultadoEjercicioAct = acumuladoPerdidasGananciasResultadoAntesImpuestosAct
        ' acumuladoResultadoEjercicioAct is a copy of the before-tax figure, so this fact and the
        ' one above always carry the same value for the same year.
        If acumuladoResultadoEjercicioAct <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoResultadoEjercicioAct))
                .WriteEndElement()
            End With
        End If

        If acumuladoResultadoEjercicioAnt <> 0 Then
            With docXBRL
                .WriteStartElement("pgc-07-c-bs:" & etiqueta)
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ANTERIOR")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoResultadoEjercicioAnt))
                .WriteEndElement()
            End With
        End If


        'HASTA AQUI PYG

        With docXBRL

            ' Tuples carry no contextRef of their own, and each fact inside them carries D.ACTUAL.
            ' Within this tuple, each fixed code element precedes the value element it goes with;
            ' for example, the NIF code comes before IdentifierValue.
            .WriteStartElement("pgc07mc-apdo0:IdentificacionEmpresaTupla")

            ' Fixed code elements like this one carry a literal text. Only the elements filled
            ' from drEmpresa vary from one company to another.
            .WriteStartElement("dgi-lc-es:Xcode_IDC.NIF")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString("NIF")
            .WriteEndElement()

            ' The identifier value is read straight from drEmpresa!cif, the same field used for
            ' the context identifiers.
            .WriteStartElement("dgi-est-gen:IdentifierValue ")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString(drEmpresa!cif)
            .WriteEndElement()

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
            ' Name and both surnames are joined with spaces and then trimmed. A record with empty
            ' surnames, such as "NAME", "" and "", therefore yields "NAME" with no trailing
            ' spaces.
            .WriteString((drEmpresa!nombre & " " & drEmpresa!apellido1 & " " & drEmpresa!apellido2).ToString.Trim())
            .WriteEndElement()

            .WriteStartElement("dgi-lc-es:Xcode_ADL.01")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString("01")
            .WriteEndElement()

            ' Each non-empty address part is followed by one space and empty parts are skipped.
            ' "CL", "MAYOR" and "5" with the rest empty give "CL MAYOR 5 ", which keeps its
            ' trailing space.
            Dim domicilio As String = ""
            ' Each part is compared with an empty string through a late-bound test, and the parts
            ' are appended in the fixed order via, direccion, numero, escalera, piso, puerta.
            If drEmpresa!via <> "" Then : domicilio &= drEmpresa!via & " " : End If
            If drEmpresa!direccion <> "" Then : domicilio &= drEmpresa!direccion & " " : End If
            If drEmpresa!numero <> "" Then : domicilio &= drEmpresa!numero & " " : End If
            If drEmpresa!escalera <> "" Then : domicilio &= drEmpresa!escalera & " " : End If
            If drEmpresa!piso <> "" Then : domicilio &= drEmpresa!piso & " " : End If
            If drEmpresa!puerta <> "" Then : domicilio &= drEmpresa!puerta & " " : End If

            ' domicilio goes out with its trailing space. The writer escapes markup characters in
            ' it, as it does for every WriteString value.
            .WriteStartElement("dgi-est-gen:AddressLine")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString(domicilio)
            .WriteEndElement()

            .WriteStartElement("dgi-est-gen:MunicipalityName")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            ' Municipality, postal code, telephone and email are written as stored in the company
            ' row, with no trimming or formatting.
            .WriteString(drEmpresa!poblacion)
            .WriteEndElement()

            .WriteStartElement("dgi-lc-es:Xcode_RCI0.36")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString("36")
            .WriteEndElement()

            .WriteStartElement("dgi-est-gen:ZipPostalCode")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString(drEmpresa!codigopostal)
            .WriteEndElement()

            .WriteStartElement("dgi-lc-int:Xcode_UN3155.TE")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString("TE")
            .WriteEndElement()

            .WriteStartElement("dgi-est-gen:CommunicationValue")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString(drEmpresa!telefono)
            .WriteEndElement()

            .WriteStartElement("dgi-lc-int:Xcode_UN3155.EM")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString("EM")
            .WriteEndElement()

            .WriteStartElement("pgc07mc-apdo0:CommunicationValueEMail")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString(drEmpresa!email)
            .WriteEndElement()

            ' This closes IdentificacionEmpresaTupla. Every element opened inside it was already
            ' closed right after its value, so one call is enough.
            .WriteEndElement()

            .WriteStartElement("pgc07mc-apdo0:ActividadTupla")

            .WriteStartElement("dgi-eco-bas:ActivityDescription")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            ' The activity description and CNAE code are literals rather than values read from
            ' drEmpresa, so every company file receives the same ones.
            .WriteString("EXCAVACION Y PREPARACION TERRENOS")
            .WriteEndElement()

            ' The code element sits inside ActivityCodeCNAE2009, which is why two WriteEndElement
            ' calls follow.
            .WriteStartElement("dgi-eco-bas:ActivityCodeCNAE2009")
            .WriteStartElement("dgi-cnae-09:Xcode_ACC.CNAE.4312")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString("4312")
            .WriteEndElement()
            .WriteEndElement()


            ' This closes ActividadTupla, after the description and the nested code element.
            .WriteEndElement()


            ' Employee tuples are written once per year, with every count set to 0. Averages use
            ' decimals 2 and year-end head-counts use decimals 0.
            .WriteStartElement("pgc07mc-apdo0:PersonalAsalariadoTupla")

            ' The average-count group sits directly under the tuple. The year-end group holds a
            ' Fijo and a NoFijo element, each with Male and Female counts, so closing calls run
            ' down through three levels.
            .WriteStartElement("pgc07mc-apdo0:NumeroMediopersonasEmpleadasCursoEjercicioTipoContratoEmpleoDiscapacidad")

            .WriteStartElement("dgi-eco-bas:PermanentContractTotal")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteAttributeString("unitRef", "pure")
            ' WriteString receives the Integer 0, which is converted to the text "0" on the way
            ' in.
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("dgi-eco-bas:TemporaryContractTotal")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteAttributeString("unitRef", "pure")
            .WriteString(0)
            .WriteEndElement()

            .WriteEndElement() 'Mediopersonas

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

            .WriteEndElement() 'fijo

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

            .WriteEndElement() 'no fijo

            .WriteEndElement() 'sexo

            ' Closing the outer tuple here ends the current-year employee block before the
            ' previous-year copy starts, so the two tuples are siblings rather than nested.
            .WriteEndElement() 'asalariado

            ' This second tuple repeats the one above under D.ANTERIOR for the previous year.
            .WriteStartElement("pgc07mc-apdo0:PersonalAsalariadoTupla")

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

            .WriteEndElement() 'Mediopersonas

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

            .WriteEndElement() 'fijo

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

            .WriteEndElement() 'no fijo

            .WriteEndElement() 'sexo

            .WriteEndElement() 'asalariado

            ' Start and close dates are split into year, month and day. The year comes from
            ' ejercicio, while month and day are fixed two-digit strings matching the
            ' calendar-year contexts.
            .WriteStartElement("pgc07mc-apdo0:PresentacionCuentasTupla")

            .WriteStartElement("pgc07mc-apdo0:YearFechaInicioCuentas")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            ' ejercicio is an Integer written as plain decimal text without padding, while month
            ' and day are literal two-digit strings.
            .WriteString(ejercicio)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-apdo0:MonthFechaInicioCuentas")
            .WriteAttributeString("contextRef", "D.ACTUAL")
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

            ' The page count is the literal 0, with decimals 0 and the pure unit.
            .WriteStartElement("dgi-dat-inf:TotalPagesPresented")
            .WriteAttributeString("decimals", "0")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteAttributeString("unitRef", "pure")
            .WriteString(0)
            .WriteEndElement()


            .WriteEndElement() 'presentacion actual

            ' This second tuple is the same block for the previous year, under D.ANTERIOR.
            .WriteStartElement("pgc07mc-apdo0:PresentacionCuentasTupla")

            .WriteStartElement("pgc07mc-apdo0:YearFechaInicioCuentas")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            ' ejercicio - 1 is computed first and then converted to text for the previous-year
            ' start.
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

            .WriteEndElement() 'presentacion anterior

            ' This flag fact is the literal text False under D.ACTUAL, with no unit or decimals
            ' because it is not numeric.
            .WriteStartElement("pgc07mp-apdo0:CasoAdopcionConjuntaCrteriosEspecificosMicroPyme")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteString("False")
            .WriteEndElement() 'final caso adopcion

            'inicio aplicacion resultado
            If acumuladoResultadoEjercicioAct > 0 Then
                ' The base for distribution is written only for a profit. A zero result or a loss
                ' leaves this fact out, together with the total base further down.
                .WriteStartElement("pgc07mc-bs:AplicacionResultadosBaseRepartoResultadoSaldoCuentaPerdidasGanancias")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(acumuladoResultadoEjercicioAct))
                .WriteEndElement()
            End If

            ' The remaining base items are always written as 0, so they appear in the file whether
            ' the year shows a profit or a loss.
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

            ' The distribution base is the year's result alone. Remanente and the reserves in the
            ' base are written as 0, so nothing else adds to it.
            Dim baseRepartoAct As Double = acumuladoResultadoEjercicioAct
            ' For example, a result of 2,850.00 writes 2,850.00 here and in the base line above. A
            ' result of -150.00 writes neither, while the zero-valued lines around them are still
            ' written.
            If baseRepartoAct > 0 Then
                .WriteStartElement("pgc07mc-bs:AplicacionResultadosBaseTotalBaseRepartoResultadoTotalAplicacion")
                .WriteAttributeString("decimals", "2")
                .WriteAttributeString("contextRef", "D.ACTUAL")
                .WriteAttributeString("unitRef", "euro")
                .WriteString(formatoDecimalDb(baseRepartoAct))
                .WriteEndElement()
            End If

            ' Every proposed-application line, the total application included, is written as 0,
            ' whatever base was written above.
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

            ' The average payment period is the literal 60 for both years, and no ledger figure
            ' feeds it.
            .WriteStartElement("pgc07mc-bs:PeriodoMedioPagoPeriodoMedioPagoProveedores")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ACTUAL")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(60)
            .WriteEndElement()

            ' From here on, the previous-year block repeats the current-year element names under
            ' D.ANTERIOR with every value fixed at 0, including the total base that the current
            ' year computes.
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
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-bs:AplicacionResultadosPropuestaAplicacionATotalAplicacionTotalBaseReparto")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(0)
            .WriteEndElement()

            .WriteStartElement("pgc07mc-bs:PeriodoMedioPagoPeriodoMedioPagoProveedores")
            .WriteAttributeString("decimals", "2")
            .WriteAttributeString("contextRef", "D.ANTERIOR")
            .WriteAttributeString("unitRef", "euro")
            .WriteString(60)
            .WriteEndElement()

            ' An extended footnote link with no children is written after the last fact, before
            ' the root closes.
            .WriteStartElement("link:footnoteLink")
            .WriteAttributeString("xlink:type", "extended")
            .WriteAttributeString("xlink:role", "http://www.xbrl.org/2003/role/link")
            .WriteEndElement()
        End With
        ' WriteEndDocument closes every element still open, including the root xbrli:xbrl, which
        ' is never closed explicitly. Close then flushes the buffered output and releases the
        ' file, so the file is complete only after this point.
        docXBRL.WriteEndDocument()
        docXBRL.Close()
        ' Setting the variable to Nothing after Close only drops the reference, since Close has
        ' already released the file.
        docXBRL = Nothing

    End Sub

    ''' <summary>
    ''' Returns one row per account description for ejercicio. saldoInicial sums entries whose
    ''' origin is 'Apertura', adiciones sums every other entry, and saldoFinal sums all of them,
    ''' with closing entries excluded throughout. Rows are grouped by description, so two accounts
    ''' with the same description merge into one row. Accounts are joined through
    ''' cont_subcuentas.idcuenta rather than the three-digit prefix used by the other queries.
    ''' </summary>
    Private Function sqlInmobilizado(cuentas As String, ejercicio As Integer, origen As String) As DataTable
        ' This builds the same OR chain of prefixes as the other queries, but each prefix is
        ' matched against cont_cuentas.cuenta rather than the full subaccount code.
        Dim vector = cuentas.Split(",")
        Dim where As String
        For i = 0 To vector.Length - 1
            If i > 0 Then
                where &= " OR "
            End If
            where &= "cont_cuentas.cuenta Like '" & vector(i) & "%'"
        Next

        ' The two CASE sums split the same entries between them, so saldoFinal always equals
        ' saldoInicial plus adiciones. For example, 10,000.00 + 2,500.00 = 12,500.00.
        Dim sql As String = "SELECT cont_cuentas.descripcion, SUM(Case When cont_asientos.origen='Apertura' Then cont_apuntes.importe Else 0 End) saldoInicial, SUM(Case When cont_asientos.origen<>'Apertura' Then cont_apuntes.importe Else 0 End) adiciones, SUM(cont_apuntes.importe) saldoFinal" &
              " FROM cont_asientos JOIN cont_apuntes ON cont_apuntes.idasiento=cont_asientos.id JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id JOIN cont_cuentas ON cont_subcuentas.idcuenta=cont_cuentas.id" &
              " WHERE cont_asientos.origen<>'Cierre' AND cont_asientos.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31' And (" & where & ") GROUP BY cont_cuentas.descripcion ORDER BY cont_cuentas.cuenta"

        ' The date range covers ejercicio alone, unlike the two-year queries, so each row
        ' describes one year's opening balance and additions.
        Dim tablaDatos As DataTable = consultar(sql, bdEmpresaServer)

        Return tablaDatos
    End Function
End Module
