' Builds the financial-instrument notes of the annual-accounts memoria as Clave elements, each a
' Codigo plus a Valor, on a shared XmlTextWriter. memoriaApartado5 writes only a fixed text block.
' memoriaApartado6 writes its own fixed text, then runs a series of aggregate queries for one year
' that sum ledger amounts by three-digit account prefix into short-term and long-term figures.
' Each figure is negated, with importeSuma turning a database null into zero, and written next to
' its total. A subtotal and a grand total are then built from those local values, so every group
' must be computed before the totals are written.
Imports MySql.Data.MySqlClient
Imports System.Xml
Imports Newtonsoft.Json
Imports System.Security.Cryptography
Partial Module modCuentasAnuales


    ''' <summary>
    ''' Writes the liabilities note for the year in ejercicio: one text Clave, then triples of codes
    ''' ending in 1, 6 and 7 (short term, long term and their sum), in the order they appear here.
    ''' Nothing is returned; every Clave is written as a sibling at whatever depth the writer is at
    ''' when the method is called.
    ''' </summary>
    Private Sub memoriaApartado6(documentoXml As XmlTextWriter, ejercicio As Integer)
        ' The text says there are no long-term items and introduces the short-term part; the
        ' figures that follow are not inserted into this text but written as separate codes.
        Dim texto As String = "El valor en libros de cada una de las categorías de pasivos financieros señalados en la norma de registro y valoración novena. A estos efectos, se desglosa cada epígrafe atendiendo a las categorías establecidas en la norma de registro y valoración novena:
a) Instrumentos financieros a largo plazo.
                No existen partidas que consignar en este apartado
" & vbCrLf & "b)  Instrumentos financieros a corto  plazo"
        ' The text block is written first, so it comes before every numeric code in the output.
        documentoXml.WriteStartElement("Clave")
        documentoXml.WriteElementString("Codigo", "9079001")
        documentoXml.WriteElementString("Valor", texto)
        documentoXml.WriteEndElement()
        ' Every query here has the same shape. It joins each entry to its subaccount, its journal
        ' entry, and the account whose code equals the first three characters of the subaccount.
        ' It keeps entries dated inside the calendar year whose origen is not Cierre, and sums
        ' importe into two columns by prefix. For ejercicio 2023 the filter reads BETWEEN
        ' '2023-01-01' AND '2023-12-31'. With no GROUP BY the result always has exactly one row,
        ' so Rows(0) exists; when nothing matches, SUM gives NULL.
        Dim bd As DataTable = consultar("SELECT SUM(CASE WHEN c.cuenta LIKE '510%' OR c.cuenta LIKE '520%' OR c.cuenta LIKE '527%' THEN a.importe ELSE 0 END) AS cortoPlazo, SUM(CASE WHEN c.cuenta LIKE '160%' OR c.cuenta LIKE '170%' THEN a.importe ELSE 0 END) AS largoPlazo 
FROM cont_subcuentas s JOIN cont_apuntes a ON s.id = a.idsubcuenta JOIN cont_asientos asn ON a.idasiento = asn.id JOIN cont_cuentas c ON SUBSTRING(s.subcuenta,1,3) = c.cuenta
WHERE asn.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31' AND asn.origen <> 'Cierre'", bdEmpresaServer)
        ' Negation flips the stored sign: a summed importe of -2500.00 becomes 2500.00 in the
        ' document, and a NULL sum becomes 0.
        Dim cortoPlazo As Decimal = -importeSuma(bd.Rows(0)!cortoPlazo)
        Dim largoPlazo As Decimal = -importeSuma(bd.Rows(0)!largoPlazo)
        ' The total adds the two already negated figures, so 2500 short and 1000 long give 3500
        ' under 94207.
        Dim totalPlazo As Decimal = cortoPlazo + largoPlazo
        documentoXml.WriteStartElement("Clave")
        documentoXml.WriteElementString("Codigo", "94201")
        With documentoXml
            ' A zero figure is written as an empty Valor rather than left out, so each code still
            ' appears once; only non-zero values go through formatoDecimalDb.
            .WriteElementString("Valor", If(cortoPlazo <> 0, formatoDecimalDb(cortoPlazo), ""))
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "94206")
            .WriteElementString("Valor", If(largoPlazo <> 0, formatoDecimalDb(largoPlazo), ""))
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "94207")
            .WriteElementString("Valor", If(totalPlazo <> 0, formatoDecimalDb(totalPlazo), ""))
            .WriteEndElement()
        End With
        ' Same query shape with prefixes 512 and 524 for short term and 162 and 174 for long term,
        ' feeding codes 94211 to 94217.
        Dim deo As DataTable = consultar("SELECT SUM(CASE WHEN c.cuenta LIKE '512%' OR c.cuenta LIKE '524%' THEN a.importe ELSE 0 END) AS cortoPlazo, SUM(CASE WHEN c.cuenta LIKE '162%' OR c.cuenta LIKE '174%' THEN a.importe ELSE 0 END) AS largoPlazo 
FROM cont_subcuentas s JOIN cont_apuntes a ON s.id = a.idsubcuenta JOIN cont_asientos asn ON a.idasiento = asn.id JOIN cont_cuentas c ON SUBSTRING(s.subcuenta,1,3) = c.cuenta
WHERE asn.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31' AND asn.origen <> 'Cierre'", bdEmpresaServer)
        Dim cortoPlazoOtro As Decimal = -importeSuma(deo.Rows(0)!cortoPlazo)
        Dim largoPlazoOtro As Decimal = -importeSuma(deo.Rows(0)!largoPlazo)
        ' This group's figures are written, but they do not enter the grand total built at the end
        ' of the method.
        Dim totalPlazoOtro = cortoPlazoOtro + largoPlazoOtro
        documentoXml.WriteStartElement("Clave")
        documentoXml.WriteElementString("Codigo", "94211")
        With documentoXml
            .WriteElementString("Valor", If(cortoPlazoOtro <> 0, formatoDecimalDb(cortoPlazoOtro), ""))
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "94216")
            .WriteElementString("Valor", If(largoPlazoOtro <> 0, formatoDecimalDb(largoPlazoOtro), ""))
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "94217")
            .WriteElementString("Valor", If(totalPlazoOtro <> 0, formatoDecimalDb(totalPlazoOtro), ""))
            .WriteEndElement()
        End With
        Dim re As DataTable = consultar("SELECT SUM(CASE WHEN c.cuenta LIKE '103%' OR c.cuenta LIKE '104%' OR c.cuenta LIKE '190%' OR c.cuenta LIKE '192%' OR c.cuenta LIKE '194%' OR c.cuenta LIKE '400%' OR c.cuenta LIKE '500%' OR c.cuenta LIKE '501%' OR c.cuenta LIKE '505%' OR c.cuenta LIKE '506%' OR c.cuenta LIKE '509%' OR c.cuenta LIKE '511%' OR c.cuenta LIKE '513%' OR c.cuenta LIKE '514%' OR c.cuenta LIKE '521%' OR c.cuenta LIKE '522%' OR c.cuenta LIKE '523%' OR c.cuenta LIKE '525%' OR c.cuenta LIKE '526%' OR c.cuenta LIKE '528%' OR c.cuenta LIKE '551%' OR c.cuenta LIKE '552%' OR c.cuenta LIKE '553%' OR c.cuenta LIKE '555%' OR c.cuenta LIKE '556%' OR c.cuenta LIKE '559%' OR c.cuenta LIKE '560%' OR c.cuenta LIKE '561%' OR c.cuenta LIKE '569%' THEN a.importe ELSE 0 END) AS cortoPlazo,
        SUM(CASE WHEN c.cuenta LIKE '161%' OR c.cuenta LIKE '163%' OR c.cuenta LIKE '171%' OR c.cuenta LIKE '172%' OR c.cuenta LIKE '173%' OR c.cuenta LIKE '175%' OR c.cuenta LIKE '176%' OR c.cuenta LIKE '177%' OR c.cuenta LIKE '178%' OR c.cuenta LIKE '179%' OR c.cuenta LIKE '180%' OR c.cuenta LIKE '185%' OR c.cuenta LIKE '189%' THEN a.importe ELSE 0 END) AS largoPlazo
        FROM cont_subcuentas s JOIN cont_apuntes a ON s.id = a.idsubcuenta JOIN cont_asientos asn ON a.idasiento = asn.id JOIN cont_cuentas c ON SUBSTRING(s.subcuenta,1,3) = c.cuenta
        WHERE asn.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31' AND asn.origen <> 'Cierre';", bdEmpresaServer)
        ' As in the other groups, the summed importe is negated before it is written.
        Dim cortoPlazoOtroActivo As Decimal = -importeSuma(re.Rows(0)!cortoPlazo)
        Dim largoPlazoOtroActivo As Decimal = -importeSuma(re.Rows(0)!largoPlazo)
        Dim totalPlazoOtroActivo As Decimal = cortoPlazoOtroActivo + largoPlazoOtroActivo
        documentoXml.WriteStartElement("Clave")
        documentoXml.WriteElementString("Codigo", "94221")
        With documentoXml
            .WriteElementString("Valor", If(cortoPlazoOtroActivo <> 0, formatoDecimalDb(cortoPlazoOtroActivo), ""))
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "94226")
            .WriteElementString("Valor", If(largoPlazoOtroActivo <> 0, formatoDecimalDb(largoPlazoOtroActivo), ""))
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "94227")
            .WriteElementString("Valor", If(totalPlazoOtroActivo <> 0, formatoDecimalDb(totalPlazoOtroActivo), ""))
            .WriteEndElement()
        End With
        ' Every prefix in this query also appears in one of the three earlier queries: 510 and 160
        ' in the first, 512 and 162 in the second, and the rest in the third. The same entries are
        ' therefore summed again here under codes 94231 to 94237.
        Dim bdr As DataTable = consultar("SELECT SUM(CASE WHEN c.cuenta LIKE '510%' OR c.cuenta LIKE '511%' OR c.cuenta LIKE '512%' OR c.cuenta LIKE '513%' OR c.cuenta LIKE '514%' OR c.cuenta LIKE '552%' OR c.cuenta LIKE '556%' THEN a.importe ELSE 0 END) AS cortoPlazo, SUM(CASE WHEN c.cuenta LIKE '160%' OR c.cuenta LIKE '161%' OR c.cuenta LIKE '162%' OR c.cuenta LIKE '163%' THEN a.importe ELSE 0 END) AS largoPlazo
        FROM cont_subcuentas s JOIN cont_apuntes a ON s.id = a.idsubcuenta JOIN cont_asientos asn ON a.idasiento = asn.id JOIN cont_cuentas c ON SUBSTRING(s.subcuenta,1,3) = c.cuenta
        WHERE asn.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31' AND asn.origen <> 'Cierre';", bdEmpresaServer)
        Dim cortoPlazoOtroPasivo As Decimal = -importeSuma(bdr.Rows(0)!cortoPlazo)
        Dim largoPlazooPasivo As Decimal = -importeSuma(bdr.Rows(0)!largoPlazo)
        Dim totalPlazooPasivo As Decimal = cortoPlazoOtroPasivo + largoPlazooPasivo
        documentoXml.WriteStartElement("Clave")
        documentoXml.WriteElementString("Codigo", "94231")
        With documentoXml
            .WriteElementString("Valor", If(cortoPlazoOtroPasivo <> 0, formatoDecimalDb(cortoPlazoOtroPasivo), ""))
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "94236")
            .WriteElementString("Valor", If(largoPlazooPasivo <> 0, formatoDecimalDb(largoPlazooPasivo), ""))
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "94237")
            .WriteElementString("Valor", If(totalPlazooPasivo <> 0, formatoDecimalDb(totalPlazooPasivo), ""))
            .WriteEndElement()
        End With
        ' For this group only the short-term column is summed, and prefix 400 also appears in the
        ' third query. largoPlazo is the literal 0, so the long-term code always comes out empty
        ' and the total equals the short figure.
        Dim bec As DataTable = consultar("SELECT SUM(CASE WHEN c.cuenta LIKE '400%' OR c.cuenta LIKE '401%' OR c.cuenta LIKE '403%' OR c.cuenta LIKE '404%' OR c.cuenta LIKE '405%' OR c.cuenta LIKE '406%' THEN a.importe ELSE 0 END) AS cortoPlazo, 0 AS largoPlazo
FROM cont_subcuentas s JOIN cont_apuntes a ON s.id = a.idsubcuenta JOIN cont_asientos asn ON a.idasiento = asn.id JOIN cont_cuentas c ON SUBSTRING(s.subcuenta,1,3) = c.cuenta
WHERE asn.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31' AND asn.origen <> 'Cierre'", bdEmpresaServer)
        Dim cortoPlazoProveedoresEntidades As Decimal = -importeSuma(bec.Rows(0)!cortoPlazo)
        ' No importeSuma call is needed because the column is a constant 0, never a database null;
        ' negating the late-bound value still gives 0.
        Dim largoPlazoProveedoresEntidades As Decimal = -bec.Rows(0)!largoPlazo
        Dim totalPlazoProveedoresEntidades As Decimal = cortoPlazoProveedoresEntidades + largoPlazoProveedoresEntidades
        ' These two accumulators collect only this group and the next one. After both are added,
        ' they give the subtotal written under 94251 to 94257.
        Dim pasivosTotalesCortoPlazo As Decimal = 0
        Dim pasivosTotalesLargoPazo As Decimal = 0
        pasivosTotalesCortoPlazo = pasivosTotalesCortoPlazo + cortoPlazoProveedoresEntidades
        pasivosTotalesLargoPazo = pasivosTotalesLargoPazo + largoPlazoProveedoresEntidades
        documentoXml.WriteStartElement("Clave")
        documentoXml.WriteElementString("Codigo", "94261")
        With documentoXml
            .WriteElementString("Valor", If(cortoPlazoProveedoresEntidades <> 0, formatoDecimalDb(cortoPlazoProveedoresEntidades), ""))
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "94266")
            .WriteElementString("Valor", If(largoPlazoProveedoresEntidades <> 0, formatoDecimalDb(largoPlazoProveedoresEntidades), ""))
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "94267")
            .WriteElementString("Valor", If(totalPlazoProveedoresEntidades <> 0, formatoDecimalDb(totalPlazoProveedoresEntidades), ""))
            .WriteEndElement()
        End With
        ' Same constant-zero long-term column. Because c.cuenta is matched to the first three
        ' characters of the subaccount, the 41% pattern covers every account code from 410 to 419.
        Dim ben As DataTable = consultar("SELECT SUM(CASE WHEN c.cuenta LIKE '41%' OR c.cuenta LIKE '438%' OR c.cuenta LIKE '465%' OR c.cuenta LIKE '466%' OR c.cuenta LIKE '475%' OR c.cuenta LIKE '476%' OR c.cuenta LIKE '477%' THEN a.importe ELSE 0 END) AS cortoPlazo, 0 AS largoPlazo
FROM cont_subcuentas s JOIN cont_apuntes a ON s.id = a.idsubcuenta JOIN cont_asientos asn ON a.idasiento = asn.id JOIN cont_cuentas c ON SUBSTRING(s.subcuenta,1,3) = c.cuenta
WHERE asn.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31' AND asn.origen <> 'Cierre'", bdEmpresaServer)
        Dim cortoPlazoAcreedores As Decimal = -importeSuma(ben.Rows(0)!cortoPlazo)
        Dim largoPlazoAcreedores As Decimal = -ben.Rows(0)!largoPlazo
        Dim totalPlazoAcreedores As Decimal = cortoPlazoAcreedores + largoPlazoAcreedores
        pasivosTotalesCortoPlazo = pasivosTotalesCortoPlazo + cortoPlazoAcreedores
        pasivosTotalesLargoPazo = pasivosTotalesLargoPazo + largoPlazoAcreedores
        documentoXml.WriteStartElement("Clave")
        documentoXml.WriteElementString("Codigo", "94271")
        With documentoXml
            .WriteElementString("Valor", If(cortoPlazoAcreedores <> 0, formatoDecimalDb(cortoPlazoAcreedores), ""))
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "94276")
            .WriteElementString("Valor", If(largoPlazoAcreedores <> 0, formatoDecimalDb(largoPlazoAcreedores), ""))
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "94277")
            .WriteElementString("Valor", If(totalPlazoAcreedores <> 0, formatoDecimalDb(totalPlazoAcreedores), ""))
            .WriteEndElement()
        End With
        ' The subtotal codes 94251 to 94257 are written after the detail codes 94261 to 94277,
        ' because they need the values of both groups.
        Dim pasivosTotalesPlazo As Decimal = pasivosTotalesCortoPlazo + pasivosTotalesLargoPazo
        documentoXml.WriteStartElement("Clave")
        documentoXml.WriteElementString("Codigo", "94251")
        With documentoXml
            .WriteElementString("Valor", If(pasivosTotalesCortoPlazo <> 0, formatoDecimalDb(pasivosTotalesCortoPlazo), ""))
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "94256")
            .WriteElementString("Valor", If(pasivosTotalesLargoPazo <> 0, formatoDecimalDb(pasivosTotalesLargoPazo), ""))
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "94257")
            .WriteElementString("Valor", If(pasivosTotalesPlazo <> 0, formatoDecimalDb(pasivosTotalesPlazo), ""))
            .WriteEndElement()
        End With
        ' The grand total adds the first group, the creditor subtotal, the third group and the
        ' fourth group; the second group is not part of it. For example, short figures of 2500,
        ' 800, 400 and 300 give 4000 under 94291.
        Dim totalCortoPlazo As Decimal = cortoPlazo + pasivosTotalesCortoPlazo + cortoPlazoOtroActivo + cortoPlazoOtroPasivo
        Dim totalLargoPlazo As Decimal = largoPlazo + pasivosTotalesLargoPazo + largoPlazoOtroActivo + largoPlazooPasivo
        Dim totalTotal As Decimal = totalCortoPlazo + totalLargoPlazo
        documentoXml.WriteStartElement("Clave")
        documentoXml.WriteElementString("Codigo", "94291")
        With documentoXml
            .WriteElementString("Valor", If(totalCortoPlazo <> 0, formatoDecimalDb(totalCortoPlazo), ""))
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "94296")
            .WriteElementString("Valor", If(totalLargoPlazo <> 0, formatoDecimalDb(totalLargoPlazo), ""))
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "94297")
            .WriteElementString("Valor", If(totalTotal <> 0, formatoDecimalDb(totalTotal), ""))
            .WriteEndElement()
        End With
    End Sub

    ''' <summary>
    ''' Writes the financial-assets note as one fixed text Clave under code 9069001. Unlike
    ''' memoriaApartado6, it takes no year and runs no query.
    ''' </summary>
    Private Sub memoriaApartado5(documentoXml As XmlTextWriter)
        ' The text joins line breaks embedded in the literal with explicit vbCrLf pairs, so the
        ' written Valor contains both.
        Dim texto As String = "El valor en libros de cada una de las categorías de activos financieros señaladas en la norma de registro y valoración octava, salvo las inversiones en el patrimonio de empresas del grupo, multigrupo y asociadas se compone de las siguientes clases 

a) Activos financieros a largo plazo, salvo inversiones en el patrimonio de empresas del grupo, multigrupo y asociadas:
             No existen partidas que consignar en este apartado
" & vbCrLf & "b) Activos financieros a corto plazo, salvo inversiones en el patrimonio de empresas del grupo, multigrupo y asociadas" & vbCrLf &
vbCrLf & "
" & vbCrLf & "2. No existen movimiento de cuentas representativas de correccion por deterioro de creditos derivados de operaciones comerciales.
" & vbCrLf & "3. No existen activos financieros  que se hayan valorado por su valor razonable
No existen traspasos ni reclasificaciones entre las diferentes categorías de activos financieros
" & vbCrLf & "4. No existen participaciones en empresas del grupo, multigrupo ni asociadas."
        documentoXml.WriteStartElement("Clave")
        documentoXml.WriteElementString("Codigo", "9069001")
        documentoXml.WriteElementString("Valor", texto)
        documentoXml.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Returns the value of a SUM column as Decimal, taking a database null as 0.
    ''' </summary>
    Private Function importeSuma(valor As Object) As Decimal
        ' A SUM over no matching rows yields a single row holding DBNull, which would make CDec
        ' throw, so it is mapped to zero here.
        If IsDBNull(valor) Then Return 0D
        ' Any other value is converted with CDec, so a non-numeric value raises an exception
        ' instead of being treated as zero.
        Return CDec(valor)
    End Function

End Module
