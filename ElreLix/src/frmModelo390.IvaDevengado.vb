' Fills the yearly VAT-accrued boxes (the casilla fields) from accounting entries. Each method
' takes a year and looks up operation-type ids in the common database by description and origin.
' It joins them into an SQL filter, sums that year's company-database entries tagged 303 grouped
' by rate, and writes base and quota per rate into fixed boxes. The methods share only form
' fields: result tables in tb fields and the boxes, which are assigned, not added, so a rate with
' no rows leaves its boxes unchanged. No method reads another's output, so call order among them
' does not matter.
Partial Public Class frmModelo390
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' OTRAS OPERACIONES POR LAS QUE EL SUJETO PASIVO DEBE DE AUTOLIQUIDAR EL IMPUESTO
    ''' </summary>
    ''' <param name="año">AÑO OBJETO DE CONSULTA</param>
    Private Sub otrasOperacionIverSujetoPasivo(ByVal año As Integer)
        Dim condiciontipooperacion As String
        ' The description and origin must match the common table's text exactly; no match yields
        ' no ids.
        Dim tbtipooperacion = consultar("SELECT * FROM operaciones_fiscales WHERE descripcion='Deducible por Inv. Sujeto Pasivo' And origen='Fact. Recibida'", bdComunServer)
        For i = 0 To tbtipooperacion.Rows.Count - 1
            ' condiciontipooperacion starts as Nothing, which VB compares equal to "" and appends
            ' to as empty, so the first id opens " AND (" and later ids join with OR; ids 7 and 9
            ' give " AND ( cont_apuntes.idtipooperacion=7 OR  cont_apuntes.idtipooperacion=9"
            ' before the closing parenthesis.
            If condiciontipooperacion = "" Then
                condiciontipooperacion &= " AND ("
            Else
                condiciontipooperacion &= " OR "
            End If
            condiciontipooperacion &= " cont_apuntes.idtipooperacion=" & tbtipooperacion.Rows(i).Item("id") & ""
        Next
        ' With no matching ids the filter stays empty, so the query below takes every 477 entry
        ' tagged 303 whatever its operation type.
        If condiciontipooperacion <> "" Then condiciontipooperacion &= ")"
        ' Summing subaccount 477 amounts gives the tax quota per rate, not the base; the base is
        ' derived from it below.
        tbOtrasOperacionIverSujetoPasivo = consultar("SELECT cont_apuntes.iva, SUM(cont_apuntes.importe) cuotaIva FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '" & año & "-01-01' AND '" & año & "-12-31' AND cont_subcuentas.subcuenta Like '477%' AND cont_apuntes.modelos LIKE '%303%' " & condiciontipooperacion & " GROUP BY cont_apuntes.iva ORDER BY cont_apuntes.iva DESC", bdEmpresaServer)
        Dim baseimponible, cuotaiva, baseimponiblesumatorio, cuotaivasumatorio As Double
        For i = 0 To tbOtrasOperacionIverSujetoPasivo.Rows.Count - 1
            Dim iva As Double = tbOtrasOperacionIverSujetoPasivo.Rows(i).Item("iva")
            ' Despite its name, baseimponible holds the absolute quota and cuotaiva the base
            ' derived from it: a sum of -210 at rate 21 gives 210, then 210 * 100 / 21 = 1000.
            baseimponible = Math.Abs(tbOtrasOperacionIverSujetoPasivo.Rows(i).Item("cuotaIva"))
            cuotaiva = Round2(baseimponible * 100 / iva)
            ' The totals are crossed back, so baseimponiblesumatorio accumulates bases and
            ' cuotaivasumatorio quotas over all rates, giving box 27 the base and box 28 the
            ' quota.
            baseimponiblesumatorio = Round2(baseimponiblesumatorio + cuotaiva)
            cuotaivasumatorio = Round2(cuotaivasumatorio + baseimponible)
        Next
        ' FormatNumber then CDbl round-trips the value through a current-culture string, cutting
        ' it to the regional decimal count.
        casilla27 = CDbl(FormatNumber(baseimponiblesumatorio))
        casilla28 = CDbl(FormatNumber(cuotaivasumatorio))

    End Sub
    ''' <summary>
    ''' PARA ADQUISICIONES INTRACOMUNITARIAS DE SERVICIOS Y DEVENGAR
    ''' </summary>
    Private Sub adquisicionesintracomunitariasServiciosIvaDevengado(ByVal año As Integer)
        Dim condiciontipooperacion As String
        Dim tbtipooperacion = consultar("SELECT * FROM operaciones_fiscales WHERE descripcion='Adquisiciones Intracomunitaria de servicios' And origen='Fact. Recibida'", bdComunServer)
        For i = 0 To tbtipooperacion.Rows.Count - 1
            If condiciontipooperacion = "" Then
                condiciontipooperacion &= " AND ("
            Else
                condiciontipooperacion &= " OR "
            End If
            condiciontipooperacion &= " cont_apuntes.idtipooperacion=" & tbtipooperacion.Rows(i).Item("id") & ""
        Next
        ' Unlike the methods that drop the filter, an empty id list here appends " AND 1=0", so
        ' the query returns no rows and no box is touched.
        If condiciontipooperacion = "" Then condiciontipooperacion = " AND 1=0" Else condiciontipooperacion &= ")"
        ' basecalculo=1 keeps the base entries, so each sum is the taxable base for one rate;
        ' GROUP BY gives one row per rate.
        tbAdquisicionesIntracomunitariasServicios = consultar("SELECT SUM(cont_apuntes.importe) base, cont_apuntes.iva FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '" & año & "-01-01' AND '" & año & "-12-31' And cont_apuntes.basecalculo=1 And cont_apuntes.modelos Like '%303%' " & condiciontipooperacion & " GROUP BY cont_apuntes.iva ORDER BY cont_apuntes.iva DESC", bdEmpresaServer)
        Dim baseimponible, iva, cuotaiva As Double
        For i = 0 To tbAdquisicionesIntracomunitariasServicios.Rows.Count - 1
            baseimponible = tbAdquisicionesIntracomunitariasServicios.Rows(i).Item("base")
            iva = tbAdquisicionesIntracomunitariasServicios.Rows(i).Item("iva")
            ' The quota comes from the base: 1000 at rate 10 gives 100.
            cuotaiva = Round2(baseimponible * (iva / 100))
            ' Only exact rates 4, 10 and 21 set boxes; any other rate is ignored. Each matched
            ' rate writes the same base and quota into two box pairs.
            Select Case True
                Case iva = 4
                    casilla545 = CDbl(FormatNumber(baseimponible))
                    casilla546 = CDbl(FormatNumber(cuotaiva))
                    casilla587 = CDbl(FormatNumber(baseimponible))
                    casilla588 = CDbl(FormatNumber(cuotaiva))
                Case iva = 10
                    casilla547 = CDbl(FormatNumber(baseimponible))
                    casilla548 = CDbl(FormatNumber(cuotaiva))
                    casilla635 = CDbl(FormatNumber(baseimponible))
                    casilla636 = CDbl(FormatNumber(cuotaiva))
                Case iva = 21
                    casilla551 = CDbl(FormatNumber(baseimponible))
                    casilla552 = CDbl(FormatNumber(cuotaiva))
                    casilla637 = CDbl(FormatNumber(baseimponible))
                    casilla638 = CDbl(FormatNumber(cuotaiva))
            End Select
        Next

    End Sub
    ''' <summary>
    ''' PARA ADQUISICIONES INTRACOMUNITARIAS DE BIENES Y DEVENGAR
    ''' </summary>

    Private Sub adquisicionesintracomunitariasBienesIvaDevengado(ByVal año As Integer)
        Dim condiciontipooperacion As String
        Dim tbtipooperacion = consultar("SELECT * FROM operaciones_fiscales WHERE descripcion='Adquisiciones Intracomunitarias de bienes' And origen='Fact. Recibida'", bdComunServer)
        For i = 0 To tbtipooperacion.Rows.Count - 1
            If condiciontipooperacion = "" Then
                condiciontipooperacion &= " AND ("
            Else
                condiciontipooperacion &= " OR "
            End If
            condiciontipooperacion &= " cont_apuntes.idtipooperacion=" & tbtipooperacion.Rows(i).Item("id") & ""
        Next
        ' An empty id list forces " AND 1=0", so no rows come back and boxes 21 to 26 stay as they
        ' were.
        If condiciontipooperacion = "" Then condiciontipooperacion = " AND 1=0" Else condiciontipooperacion &= ")"
        tbAdquisicionesIntracomunitariasBienes = consultar("SELECT SUM(cont_apuntes.importe) base, cont_apuntes.iva FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha  BETWEEN '" & año & "-01-01' AND '" & año & "-12-31' And cont_apuntes.basecalculo=1 And cont_apuntes.modelos Like '%303%' " & condiciontipooperacion & " GROUP BY cont_apuntes.iva ORDER BY cont_apuntes.iva DESC", bdEmpresaServer)
        Dim baseimponible, iva, cuotaiva As Double
        For i = 0 To tbAdquisicionesIntracomunitariasBienes.Rows.Count - 1
            baseimponible = tbAdquisicionesIntracomunitariasBienes.Rows(i).Item("base")
            iva = tbAdquisicionesIntracomunitariasBienes.Rows(i).Item("iva")
            ' A base of 1000 at rate 4 gives a quota of 40.
            cuotaiva = Round2(baseimponible * (iva / 100))
            ' Rates 4, 10 and 21 map to the pairs 21/22, 23/24 and 25/26; other rates are skipped.
            Select Case True
                Case iva = 4
                    casilla21 = CDbl(FormatNumber(baseimponible))
                    casilla22 = CDbl(FormatNumber(cuotaiva))
                Case iva = 10
                    casilla23 = CDbl(FormatNumber(baseimponible))
                    casilla24 = CDbl(FormatNumber(cuotaiva))
                Case iva = 21
                    casilla25 = CDbl(FormatNumber(baseimponible))
                    casilla26 = CDbl(FormatNumber(cuotaiva))
            End Select
        Next
    End Sub
    ''' <summary>
    ''' RE
    ''' </summary>
    ''' <param name="año">AÑO</param>

    Private Sub recargoEquivalencia(ByVal año As Integer)
        Dim condiciontipooperacion As String
        Dim tbtipooperacion = consultar("SELECT * FROM operaciones_fiscales WHERE descripcion='Interiores Sujetas a I.V.A.' AND origen='Fact. Expedida'", bdComunServer)
        For i = 0 To tbtipooperacion.Rows.Count - 1
            If condiciontipooperacion = "" Then
                condiciontipooperacion &= " AND ("
            Else
                condiciontipooperacion &= " OR "
            End If
            condiciontipooperacion &= " cont_apuntes.idtipooperacion=" & tbtipooperacion.Rows(i).Item("id") & ""
        Next
        ' As in the reverse-charge method, no matching ids leaves no operation filter at all.
        If condiciontipooperacion <> "" Then condiciontipooperacion &= ")"
        ' importe<0 keeps only negative 477 entries, so each sum is negative and is made positive
        ' with Math.Abs below; re<>0 keeps a zero surcharge rate out of the division that follows.
        Dim tbtipooperacionre = consultar("SELECT cont_apuntes.re, SUM(cont_apuntes.importe) cuotaRe FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '" & año & "-01-01' AND '" & año & "-12-31' " & condiciontipooperacion & " AND cont_apuntes.importe<0 AND cont_apuntes.re<>0 And cont_subcuentas.subcuenta Like '477%' AND cont_apuntes.modelos LIKE '%303%' GROUP BY cont_apuntes.re ORDER BY cont_apuntes.re DESC ", bdEmpresaServer)
        For i = 0 To tbtipooperacionre.Rows.Count - 1
            Dim re As Double = tbtipooperacionre.Rows(i).Item("re")
            Dim cuotaRe As Double = Math.Abs(tbtipooperacionre.Rows(i).Item("cuotaRe"))
            ' The base is rebuilt from the surcharge quota: 52 at 5.2 gives 52 * 100 / 5.2 = 1000.
            Dim baseImponible As Double = Round2(cuotaRe * 100 / re)
            ' Surcharge rates 0.5, 1.4 and 5.2 map to boxes 35/36, 599/600 and 601/602; other
            ' rates are skipped.
            Select Case True
                Case re = 0.5
                    casilla35 = CDbl(FormatNumber(baseImponible))
                    casilla36 = CDbl(FormatNumber(cuotaRe))
                Case re = 1.4
                    casilla599 = CDbl(FormatNumber(baseImponible))
                    casilla600 = CDbl(FormatNumber(cuotaRe))
                Case re = 5.2
                    casilla601 = CDbl(FormatNumber(baseImponible))
                    casilla602 = CDbl(FormatNumber(cuotaRe))
            End Select
        Next
    End Sub
    ''' <summary>
    ''' PARA EL RÉGIMEN GENERAL DE OPERACIONES LOCALES DENTRO DE LA PROVINCIA (IVA DEVENGADO)
    ''' </summary>
    ''' <param name="año">AÑO FISCAL</param>
    Private Sub regimenGeneral(ByVal año As Integer)
        Dim condiciontipooperacion As String
        Dim tbtipooperacion = consultar("SELECT * FROM operaciones_fiscales WHERE descripcion='Interiores Sujetas a I.V.A.' AND origen='Fact. Expedida'", bdComunServer)
        For i = 0 To tbtipooperacion.Rows.Count - 1
            condiciontipooperacion &= " AND cont_apuntes.idtipooperacion=" & tbtipooperacion.Rows(i).Item("id") & ""
        Next
        ' The query filters on operation type 1 and base entries with negative amounts, so each
        ' rate's sum comes out negative.
        tbIvaRepercutido = consultar($"SELECT SUM(cont_apuntes.importe) base, cont_apuntes.iva FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '{CStr(año)}-01-01' AND '{CStr(año)}-12-31' AND cont_apuntes.idtipooperacion=1 AND cont_apuntes.basecalculo=1 And cont_apuntes.modelos Like '%303%' AND cont_apuntes.importe<0 GROUP BY cont_apuntes.iva ORDER BY cont_apuntes.iva DESC", bdEmpresaServer)
        Dim iva, baseimponible, cuotasoportada As Double
        For i = 0 To tbIvaRepercutido.Rows.Count - 1
            ' Negating flips the negative sum to a positive base: -1000 at rate 21 gives a base of
            ' 1000 and a quota of 210.
            baseimponible = CDbl(-tbIvaRepercutido.Rows(i).Item("base"))
            iva = CDbl(tbIvaRepercutido.Rows(i).Item("iva"))
            cuotasoportada = Round2(baseimponible * (iva / 100))
            ' Rates 4, 10 and 21 fill boxes 01/02, 03/04 and 05/06 with the values as computed,
            ' without the FormatNumber round-trip.
            Select Case True
                Case iva = 4
                    casilla01 = baseimponible
                    casilla02 = cuotasoportada
                Case iva = 10
                    casilla03 = baseimponible
                    casilla04 = cuotasoportada
                Case iva = 21
                    casilla05 = baseimponible
                    casilla06 = cuotasoportada
            End Select
        Next
    End Sub
  
End Class
