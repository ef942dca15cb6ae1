' Computes, for one calendar year, the form's numbered casilla fields from the company's
' accounting entries and from stored modelo303 and modelo390 rows. Query methods sum
' cont_apuntes.importe from January 1 to December 31 of año, usually filtered by operation type
' ids looked up in operaciones_fiscales on the common database. They keep each result in a
' form-level DataTable and copy it into casilla fields. Totalling methods only combine casilla
' fields already filled, so each must run after the methods that fill its inputs. The order runs
' from the per-rate queries to their box totals, then sumadededucciones and
' totalcuotasIVAyrecargodeequivalencia, resultadoregimengeneral, sumaderesultados and
' compensacióndecuotasdelejercicioanterior, ending with resultadodelaliquidacion.
Imports System.Runtime.InteropServices.Marshalling
Imports System.Text.RegularExpressions
Imports FacturaScripts.Dto
Imports FacturaScripts.Dto.Diario
Imports iText.IO.Image
Imports iText.Kernel.Pdf
Imports iText.Layout
Imports iText.Layout.Element
Imports OpenQA.Selenium

Partial Public Class frmModelo390
    Inherits Form

    ''' <summary>
    ''' Sums the year's calculation-base entries whose operation type matches any 'Exentas sin
    ''' derecho a deducción' type for issued invoices, and stores the negated sum in casilla105.
    ''' </summary>
    Private Sub operacionesexentassinderechoadeduccion(año As Integer)
        Dim wheres As String
        Dim tbOperacionesFiscales As DataTable = modConexionServer.consultar("SELECT * FROM operaciones_fiscales WHERE descripcion='Exentas sin derecho a deducción' And origen='Fact. Expedida'",
                                                                  modConexionServer.bdComunServer)
        For i = 0 To tbOperacionesFiscales.Rows.Count - 1
            ' An unassigned String compares equal to "" in VB, so the first id opens the group and
            ' later ids are joined with OR; ids 3 and 7 give " AND (
            ' cont_apuntes.idtipooperacion=3 OR  cont_apuntes.idtipooperacion=7)".
            If wheres = "" Then
                wheres += " AND ("
            Else
                wheres += " OR "
            End If
            wheres = wheres & " cont_apuntes.idtipooperacion=" & tbOperacionesFiscales.Rows(i)("id") & ""
        Next
        ' The group is closed only when one was opened, so the SQL stays balanced when no
        ' operation type matches.
        If wheres <> "" Then wheres += ")"
        tbOperacionesexentassinderechoadeduccion =
             consultar("SELECT SUM(cont_apuntes.importe) base FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '" & año & "-01-01' AND '" & año & "-12-31' " & wheres & " And cont_apuntes.basecalculo=1",
                        bdEmpresaServer)
        ' SUM returns a single row, holding NULL when no entry matches; in that case casilla105
        ' keeps whatever value it already had.
        If tbOperacionesexentassinderechoadeduccion.Rows.Count > 0 AndAlso
            Not IsDBNull(tbOperacionesexentassinderechoadeduccion.Rows(0)("base")) Then
            ' The stored sum is negated, so a ledger total of -1500 becomes 1500 in the box.
            casilla105 = -tbOperacionesexentassinderechoadeduccion.Rows(0)("base")
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as the exempt-without-deduction method, but it matches both 'Exportaciones' and
    ''' 'Exentas con derecho a deducción' types and writes the negated sum to casilla104.
    ''' </summary>
    Private Sub exportacionesyotrasoperacionesexentasconderechoadeducción(año As Integer)
        Dim wheres As String
        Dim tbOperacionesFiscales As DataTable = modConexionServer.consultar("SELECT * FROM operaciones_fiscales WHERE (descripcion='Exportaciones' Or descripcion='Exentas con derecho a deducción') And origen='Fact. Expedida'",
                                                                  modConexionServer.bdComunServer)
        For i = 0 To tbOperacionesFiscales.Rows.Count - 1
            If wheres = "" Then
                wheres += " AND ("
            Else
                wheres += " OR "
            End If
            wheres = wheres & " cont_apuntes.idtipooperacion=" & tbOperacionesFiscales.Rows(i)("id") & ""
        Next
        wheres += ")"
        'Cuerpo de asiento no es por cliente
        tbExportacionesyotrasoperacionesexentasconderechoadeducción =
             consultar("SELECT SUM(cont_apuntes.importe) base FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '" & año & "-01-01' AND '" & año & "-12-31' " & wheres & " And cont_apuntes.basecalculo=1",
                        bdEmpresaServer)
        If tbExportacionesyotrasoperacionesexentasconderechoadeducción.Rows.Count > 0 AndAlso
            Not IsDBNull(tbExportacionesyotrasoperacionesexentasconderechoadeducción.Rows(0)("base")) Then
            casilla104 = -tbExportacionesyotrasoperacionesexentasconderechoadeducción.Rows(0)("base")
        End If
    End Sub

    ''' <summary>
    ''' Uses the fixed operation type 5 instead of a lookup and keeps only entries tagged for 303
    ''' with negative importe. The negated sum goes to casilla103, so a total of -800 is stored as
    ''' 800.
    ''' </summary>
    Private Sub entregasintracomunitariasexentas(año As Integer)
        tbEntregasIntracomunitariasExentas =
            consultar("SELECT SUM(cont_apuntes.importe) base FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '" & año & "-01-01' AND '" & año & "-12-31' And cont_apuntes.idtipooperacion=5 And cont_apuntes.basecalculo=1 And cont_apuntes.modelos Like '%303%' AND cont_apuntes.importe<0;", bdEmpresaServer)
        If tbEntregasIntracomunitariasExentas.Rows.Count > 0 AndAlso
            Not IsDBNull(tbEntregasIntracomunitariasExentas.Rows(0)("base")) Then
            casilla103 = -tbEntregasIntracomunitariasExentas.Rows(0)("base")
        End If
    End Sub

    ''' <summary>
    ''' Sums calculation-base entries of operation type 1 tagged for 303 over the year and stores
    ''' the negated total in casilla99.
    ''' </summary>
    Private Sub operacionesenregimengeneral(año As Integer)
        tbTotalOperacionesRegimenGeneral =
            consultar("SELECT SUM(cont_apuntes.importe) base FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '" & año & "-01-01' AND '" & año & "-12-31' And cont_apuntes.idtipooperacion=1 And cont_apuntes.basecalculo=1 And cont_apuntes.modelos Like '%303%' #AND cont_apuntes.importe<0;", bdEmpresaServer)
        If tbTotalOperacionesRegimenGeneral.Rows.Count > 0 AndAlso
            Not IsDBNull(tbTotalOperacionesRegimenGeneral.Rows(0)("base")) Then
            casilla99 = -tbTotalOperacionesRegimenGeneral.Rows(0)("base")
        End If
    End Sub

    ''' <summary>
    ''' Always sets casilla662 to zero; nothing is read from the database.
    ''' </summary>
    Private Sub cuotaspendientesdecompensacionalterminodelejercicio()
        casilla662 = 0
    End Sub
    ''' <summary>
    ''' Reads the '4T' modelo303 row for año and carries only one of its two result boxes forward.
    ''' </summary>
    Private Sub resultadodelaautoliquidacióndelultimoperiodonegativo(año As Integer)
        tbCompemsarDevolverUltimoPeriodo = modConexionServer.consultar("SELECT * FROM modelo303 WHERE periodo='4T' AND ejercicio=" & año & "", modConexionServer.bdEmpresaServer)
        If tbCompemsarDevolverUltimoPeriodo.Rows.Count > 0 Then
            ' Select Case True takes the first true case. When casilla72 is nonzero it goes to
            ' casilla97 and casilla73 is ignored; when it is zero and casilla73 is nonzero,
            ' casilla73 goes to casilla98. When both are zero, neither field changes.
            Select Case True
                Case tbCompemsarDevolverUltimoPeriodo.Rows(0)("casilla72") <> 0
                    casilla97 = tbCompemsarDevolverUltimoPeriodo.Rows(0)("casilla72")
                    Exit Select
                Case tbCompemsarDevolverUltimoPeriodo.Rows(0)("casilla73") <> 0
                    casilla98 = tbCompemsarDevolverUltimoPeriodo.Rows(0)("casilla73")
                    Exit Select
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Adds casilla71 over the year's modelo303 rows where it is positive, so negative quarters do
    ''' not reduce the total; quarters of 500, -200, 300 and 0 give 800.
    ''' </summary>
    Private Sub totalresultadosaingresarenlasautoliquidacionesdeIVAdelejercicio(año As Integer)
        tbTotalResultadosIngresarTrimestres =
            consultar("SELECT SUM(casilla71) resultados FROM modelo303 WHERE ejercicio=" & año & " AND casilla71>0", bdEmpresaServer)
        ' The aggregate always yields one row, so Rows(0) exists, but it is NULL when no quarter
        ' is positive, and then casilla95 is left unchanged.
        If Not IsDBNull(tbTotalResultadosIngresarTrimestres.Rows(0)("resultados")) Then
            casilla95 = tbTotalResultadosIngresarTrimestres.Rows(0)("resultados")
        End If

    End Sub

    ''' <summary>
    ''' Needs casilla84 from sumaderesultados and casilla85 from
    ''' compensacióndecuotasdelejercicioanterior to be set first; 1200 minus 300 gives 900.
    ''' </summary>
    Private Sub resultadodelaliquidacion()
        casilla86 = casilla84 - casilla85
    End Sub
    ''' <summary>
    ''' Takes casilla97 from the first stored modelo390 row whose ejercicio equals the año passed
    ''' in, so the caller chooses which year's row is read; with no row, casilla85 keeps its value.
    ''' </summary>
    Private Sub compensacióndecuotasdelejercicioanterior(año As Integer)
        tbCompemsacionAnoAnterior = modConexionServer.consultar("SELECT * FROM modelo390 WHERE ejercicio=" & año & "", modConexionServer.bdEmpresaServer)
        If tbCompemsacionAnoAnterior.Rows.Count > 0 Then
            casilla85 = tbCompemsacionAnoAnterior.Rows(0)("casilla97")
        End If

    End Sub
    ''' <summary>
    ''' Copies casilla65 unchanged, so resultadoregimengeneral must run before this.
    ''' </summary>
    Private Sub sumaderesultados()
        casilla84 = casilla65
    End Sub

    ''' <summary>
    ''' General-regime result as total quotas minus deductions; with casilla47 at 2100 and casilla64
    ''' at 900 it is 1200.
    ''' </summary>
    Private Sub resultadoregimengeneral()
        casilla65 = Round2(casilla47 - casilla64)
    End Sub

    ''' <summary>
    ''' Adds the deductible quota boxes; casilla49, casilla51, casilla57 and casilla598 come from
    ''' the total methods in this class and must be filled first.
    ''' </summary>
    Private Sub sumadededucciones()
        casilla64 = Round2(casilla49 + casilla51 + casilla57 + casilla59 + casilla598 + casilla62)
    End Sub
    ''' <summary>
    ''' Adds three base boxes into casilla597 and the matching quota boxes into casilla598, which
    ''' sumadededucciones then uses.
    ''' </summary>
    Private Sub totalbasesimponiblesycuotasdeduciblesenadquisicionesintracomunitariasdeservicios()
        casilla597 = Round2(casilla587 + casilla635 + casilla637)
        casilla598 = Round2(casilla588 + casilla636 + casilla638)
    End Sub
    ''' <summary>
    ''' Totals the per-rate intra-community acquisition boxes filled by
    ''' adquisicionesintracomunitariasBienesIvaDeducible: bases into casilla56 and quotas into
    ''' casilla57.
    ''' </summary>
    Private Sub totalbasesimponiblesycuotasdeduciblesenadquisicionesintracomunitariasdebienescorrientes()
        casilla56 = Round2(casilla214 + casilla627 + casilla629)
        casilla57 = Round2(casilla215 + casilla628 + casilla630)
    End Sub
    ''' <summary>
    ''' Groups the year's 303-tagged calculation-base entries of the matching received-invoice types
    ''' by VAT rate, highest rate first, and computes each rate's quota from its summed base.
    ''' </summary>
    Private Sub adquisicionesintracomunitariasBienesIvaDeducible(año As Integer)
        Dim wheres As String
        Dim tbOperacionesFiscales As DataTable = modConexionServer.consultar("SELECT * FROM operaciones_fiscales WHERE descripcion='Adquisiciones Intracomunitarias de bienes' And origen='Fact. Recibida'",
                                                                  modConexionServer.bdComunServer)
        For i = 0 To tbOperacionesFiscales.Rows.Count - 1
            If wheres = "" Then
                wheres += " AND ("
            Else
                wheres += " OR "
            End If
            wheres = wheres & " cont_apuntes.idtipooperacion=" & tbOperacionesFiscales.Rows(i)("id") & ""
        Next
        wheres += ")"
        'Cuerpo de asiento no es por cliente
        tbAdquisicionesIntracomunitariasBienesInversion =
             consultar("SELECT SUM(cont_apuntes.importe) base, cont_apuntes.iva FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha  BETWEEN '" & año & "-01-01' AND '" & año & "-12-31' And cont_apuntes.basecalculo=1 And cont_apuntes.modelos Like '%303%' " & wheres & " GROUP BY cont_apuntes.iva ORDER BY cont_apuntes.iva DESC",
                        bdEmpresaServer)
        For i = 0 To tbAdquisicionesIntracomunitariasBienesInversion.Rows.Count - 1
            Dim base As Double = tbAdquisicionesIntracomunitariasBienesInversion.Rows(i)("base")
            Dim porcntIva As Double = tbAdquisicionesIntracomunitariasBienesInversion.Rows(i)("iva")
            ' The quota is derived, not read from the ledger: a base of 1000 at rate 21 gives 210.
            Dim cuotaIva As Double = Round2((base * (porcntIva / 100)))
            ' Only rates 4, 10 and 21 have boxes; rows with any other rate are skipped. Values are
            ' stored with their ledger sign, unlike the negated sales sums above.
            Select Case True
                Case porcntIva = 4
                    casilla214 = FormatNumber(base)
                    casilla215 = FormatNumber(cuotaIva)
                    Exit Select
                Case porcntIva = 10
                    casilla627 = FormatNumber(base)
                    casilla628 = FormatNumber(cuotaIva)
                    Exit Select
                Case porcntIva = 21
                    casilla629 = FormatNumber(base)
                    casilla630 = FormatNumber(cuotaIva)
                    Exit Select
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Totals the investment-goods boxes filled by soportadoOperacionesCorrientesBienesInversion:
    ''' bases into casilla50 and quotas into casilla51.
    ''' </summary>
    Private Sub totalbasesimponiblesycuotasdeduciblesenoperacionesinterioresdebienesdeinversión()
        casilla50 = Round2(casilla196 + casilla611 + casilla613)
        casilla51 = Round2(casilla197 + casilla612 + casilla614)
    End Sub

    ''' <summary>
    ''' Uses the same operation types as soportadoOperacionesCorrientes, but keeps only entries with
    ''' idinmobilizado&lt;&gt;0. The two methods therefore split the same entries into disjoint
    ''' sets. Rate 4, 10 and 21 rows fill casilla196/197, 611/612 and 613/614.
    ''' </summary>
    Private Sub soportadoOperacionesCorrientesBienesInversion(año As Integer)
        Dim wheres As String
        Dim tbOperacionesFiscales As DataTable = modConexionServer.consultar("SELECT * FROM operaciones_fiscales WHERE (descripcion='Interiores I.V.A. deducible' OR descripcion='Deducible por Inv. Sujeto Pasivo') AND origen='Fact. Recibida'",
                                                                  modConexionServer.bdComunServer)
        For i = 0 To tbOperacionesFiscales.Rows.Count - 1
            ' The group is keyed on the loop index, and " OR" needs no trailing space because each
            ' condition starts with one.
            If i = 0 Then
                wheres += " AND ("
            Else
                wheres += " OR"
            End If
            wheres &= " cont_apuntes.idtipooperacion=" & tbOperacionesFiscales.Rows(i)("id") & ""
        Next
        wheres += ")"
        'Cuerpo de asiento no es por cliente
        tbIvaSoportadoBienesInversion = modConexionServer.consultar("SELECT SUM(cont_apuntes.importe) base, cont_apuntes.iva FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '" & año & "-01-01' AND '" & año & "-12-31' " & wheres &
                                                                    " And cont_apuntes.basecalculo=1 And cont_apuntes.modelos Like '%303%' AND cont_apuntes.idinmobilizado<>0 GROUP BY cont_apuntes.iva ORDER BY cont_apuntes.iva DESC", bdEmpresaServer)
        For i = 0 To tbIvaSoportadoBienesInversion.Rows.Count - 1
            Dim base As Double = tbIvaSoportadoBienesInversion.Rows(i)("base")
            Dim porcntIva As Double = tbIvaSoportadoBienesInversion.Rows(i)("iva")
            Dim cuotaIva As Double = Round2((base * (porcntIva / 100)))
            Select Case True
                Case porcntIva = 4
                    casilla196 = base
                    casilla197 = cuotaIva
                    Exit Select
                Case porcntIva = 10
                    casilla611 = base
                    casilla612 = cuotaIva
                    Exit Select
                Case porcntIva = 21
                    casilla613 = base
                    casilla614 = cuotaIva
                    Exit Select
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Totals the current-operations boxes from soportadoOperacionesCorrientes: bases into
    ''' casilla48 and quotas into casilla49, which sumadededucciones reads.
    ''' </summary>
    Private Sub totalbasesimponiblesycuotasdeduciblesenoperacionesinterioresdebienesyservicioscorrientes()
        casilla48 = Round2(casilla190 + casilla603 + casilla605)
        casilla49 = Round2(casilla191 + casilla604 + casilla606)
    End Sub
    ''' <summary>
    ''' Keeps only entries with idinmobilizado=0, the complement of the investment-goods method.
    ''' Each rate's summed base and derived quota go to casilla190/191, 603/604 or 605/606; other
    ''' rates are ignored.
    ''' </summary>
    Private Sub soportadoOperacionesCorrientes(año As Integer)
        Dim wheres As String
        Dim tbOperacionesFiscales As DataTable = modConexionServer.consultar("SELECT * FROM operaciones_fiscales WHERE (descripcion='Interiores I.V.A. deducible' OR descripcion='Deducible por Inv. Sujeto Pasivo') AND origen='Fact. Recibida'",
                                                                  modConexionServer.bdComunServer)
        For i = 0 To tbOperacionesFiscales.Rows.Count - 1
            If i = 0 Then
                wheres += " AND ("
            Else
                wheres += " OR"
            End If
            wheres &= " cont_apuntes.idtipooperacion=" & tbOperacionesFiscales.Rows(i)("id") & ""
        Next
        wheres += ")"
        'Cuerpo de asiento no es por cliente
        tbIvaSoportado = modConexionServer.consultar("SELECT SUM(cont_apuntes.importe) base, cont_apuntes.iva FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '" & año & "-01-01' AND '" & año & "-12-31' " & wheres &
                                                      " And cont_apuntes.basecalculo=1 And cont_apuntes.modelos Like '%303%' AND cont_apuntes.idinmobilizado=0 GROUP BY cont_apuntes.iva ORDER BY cont_apuntes.iva DESC", bdEmpresaServer)
        For i = 0 To tbIvaSoportado.Rows.Count - 1
            Dim base As Double = tbIvaSoportado.Rows(i)("base")
            Dim porcntIva As Double = tbIvaSoportado.Rows(i)("iva")
            Dim cuotaIva As Double = Round2((base * (porcntIva / 100)))
            Select Case True
                Case porcntIva = 4
                    casilla190 = base
                    casilla191 = cuotaIva
                    Exit Select
                Case porcntIva = 10
                    casilla603 = base
                    casilla604 = cuotaIva
                    Exit Select
                Case porcntIva = 21
                    casilla605 = base
                    casilla606 = cuotaIva
                    Exit Select
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Total accrued quota; casilla34 comes from totalbasesycuotasiva and casilla44 from
    ''' modificacionesBasesRe, so both must run first.
    ''' </summary>
    Private Sub totalcuotasIVAyrecargodeequivalencia()
        casilla47 = Round2(casilla34 + casilla36 + casilla600 + casilla602 + casilla44)

    End Sub

    ''' <summary>
    ''' Recovers bases from surcharge quotas booked on 477 subaccounts for issued-invoice types,
    ''' grouped by surcharge percentage.
    ''' </summary>
    Private Sub modificacionesBasesRe(año As Integer)
        'Cuerpo de asiento no es por cliente
        Dim wheres, query As String
        Dim tbOperacionesFiscales As DataTable = modConexionServer.consultar("SELECT * FROM operaciones_fiscales WHERE descripcion='Interiores Sujetas a I.V.A.' AND origen='Fact. Expedida'",
                                                                  modConexionServer.bdComunServer)
        For i = 0 To tbOperacionesFiscales.Rows.Count - 1
            If wheres = "" Then
                wheres += " AND ("
            Else
                wheres += " OR "
            End If
            wheres = wheres & " cont_apuntes.idtipooperacion=" & tbOperacionesFiscales.Rows(i)("id") & ""
        Next
        If wheres <> "" Then wheres += ")"
        ' Only positive importe and nonzero re rows are summed; the re<>0 filter keeps the later
        ' division from dividing by zero.
        query = "SELECT cont_apuntes.re, SUM(cont_apuntes.importe) cuotaRe FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '" & año & "-01-01' AND '" & año & "-12-31' " & wheres & " AND cont_apuntes.re<>0 " &
                                                                  "And cont_subcuentas.subcuenta Like '477%' AND cont_apuntes.modelos LIKE '%303%' And cont_apuntes.importe>0 GROUP BY cont_apuntes.re ORDER BY cont_apuntes.re DESC "
        Dim tbModificacionBases As DataTable = modConexionServer.consultar(query, bdEmpresaServer)
        'Calcular baseImponible a partir de la basecuotaRe y el porcentajeRe
        Dim SumBasesImpo, SumCuotasRe As Double
        For i = 0 To tbModificacionBases.Rows.Count - 1
            Dim porcntRe As Double = tbModificacionBases.Rows(i)("re")
            Dim cuotazRe As Double = Math.Abs(tbModificacionBases.Rows(i)("cuotaRe"))
            ' The base is rebuilt from the quota and percentage: a quota of 52 at 5.2 gives 100 ×
            ' 52 / 5.2 = 1000.
            Dim baseIva As Double = Round2(cuotazRe * 100 / porcntRe)

            SumBasesImpo = Round2(SumBasesImpo + baseIva)
            SumCuotasRe = Round2(SumCuotasRe + cuotazRe)
        Next
        ' Both totals are always assigned and negated; since they add absolute values, the boxes
        ' end up zero or negative, and an empty result writes zero.
        casilla43 = FormatNumber(-SumBasesImpo)
        casilla44 = FormatNumber(-SumCuotasRe)

    End Sub

    ''' <summary>
    ''' Adds the odd-numbered base boxes into casilla33 and the even-numbered quota boxes into
    ''' casilla34, including casilla29 and casilla30 from modificacionesBases.
    ''' </summary>
    Private Sub totalbasesycuotasiva()
        casilla33 = Round2(casilla01 + casilla03 + casilla05 + casilla21 + casilla23 + casilla25 + casilla545 + casilla547 + casilla551 + casilla27 + casilla29)
        casilla34 = Round2(casilla02 + casilla04 + casilla06 + casilla22 + casilla24 + casilla26 + casilla546 + casilla548 + casilla552 + casilla28 + casilla30)
    End Sub

    Private Sub modificacionesBases(año As Integer)
        'Cuerpo de asiento no es por cliente
        Dim wheres As String
        Dim tbOperacionesFiscales As DataTable = modConexionServer.consultar("SELECT * FROM operaciones_fiscales WHERE descripcion='Interiores Sujetas a I.V.A.' AND origen='Fact. Expedida'",
                                                                  modConexionServer.bdComunServer)
        For i = 0 To tbOperacionesFiscales.Rows.Count - 1
            wheres = wheres & " AND cont_apuntes.idtipooperacion=" & tbOperacionesFiscales.Rows(i)("id") & ""
        Next
        ' The query is fixed to operation type 1 with positive importe, grouped by VAT rate.
        tbModificacionBases = modConexionServer.consultar("SELECT SUM(cont_apuntes.importe) base, cont_apuntes.iva FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '" & año & "-01-01' AND '" & año & "-12-31' AND cont_apuntes.idtipooperacion=1 AND cont_apuntes.basecalculo=1 And cont_apuntes.modelos Like '%303%' AND cont_apuntes.importe>0 GROUP BY cont_apuntes.iva ORDER BY cont_apuntes.iva DESC", bdEmpresaServer)
        'Calcular baseImponible a partir de la base y el porcentajeIva
        Dim SumaBasesImponibles, SumaCuotas As Double
        For i = 0 To tbModificacionBases.Rows.Count - 1
            Dim baseI As Double = tbModificacionBases.Rows(i)("base")
            Dim porcntIva As Double = tbModificacionBases.Rows(i)("iva")
            ' Every rate contributes, unlike the per-rate methods; 200 at 21 plus 100 at 10 gives
            ' bases 300 and quotas 42 + 10 = 52.
            Dim cuotaIva As Double = Round2((baseI * (porcntIva / 100)))
            SumaBasesImponibles = Round2(SumaBasesImponibles + baseI)
            SumaCuotas = Round2(SumaCuotas + cuotaIva)
        Next
        ' The totals are always assigned and negated, so that example stores -300 in casilla29 and
        ' -52 in casilla30.
        casilla29 = FormatNumber(-SumaBasesImponibles)
        casilla30 = FormatNumber(-SumaCuotas)

    End Sub

End Class
