Imports System.Globalization
Imports ElreLix.Nominas

''' Puente entre la persistencia de <c>ElreLix.Nominas</c> (los PARAMETROS
''' de cotización evolucionan de un EJERCICIO a otro y se guardan en
''' la tabla <c>rrhh_parametros</c>, claves clave/valor) y el motor de
''' cálculo <c>CalculadoraMensual</c> / <c>CalculadoraIrpf</c>. Aqui vive
''' todo lo que toca la <c>BaseDatos</c>; las clases del motor representan
''' los datos ya leidos.
''' El conjunto de parametros necesarios es cerrado y conocido: para
''' asegurarse de que esta el juego completo, las claves se leen con un
''' indizador del diccionario, y una clave ausente lanza
''' <c>KeyNotFoundException</c> (en vez de devolver un cero silencioso que
''' produciria calculos erroneos).
Friend Module RepositorioNominas

    ''' Representacion basica (clave/valor/descripcion) de una fila de la
    ''' tabla <c>rrhh_parametros</c>, ya desempaquetada.
    Friend Class FilaParametro
        Public Clave As String
        Public Valor As Decimal
        Public Descripcion As String
        Public Sub New(clave As String, valor As Decimal, descripcion As String)
            Me.Clave = clave
            Me.Valor = valor
            Me.Descripcion = descripcion
        End Sub
    End Class

    ''' Filas de una tabla <c>rrhh_parametros</c> para un EJERCICIO. La
    ''' tabla conserva un historico: cada ANIO se congela con los valores
    ''' vigentes (los datos legales varian de un ejercicio a otro)
    Friend Class FilasParametros
        Public Parametros As List(Of FilaParametro)
        Public Sub New()
            Me.Parametros = New List(Of FilaParametro)()
        End Sub
    End Class

    ''' <summary>
    ''' Convierte el conjunto de parámetros de un EJERCICIO en filas de la tabla <c>rrhh_parametros</c> (una fila clave/valor/descripcion por parametro).
    ''' </summary>
    ''' <remarks>
    ''' Incluye cotización, el SMI del ejercicio e IRPF. Los límites de cotización y las bases mínimas por grupos no son una constante global sino un dato por grupo almacenado en su propia tabla, y cada obrero está adscrito a un grupo (campo del obrero), de modo que el motor los toma directamente junto a cada obrero. Por eso los parámetros generales no incluyen los límites/bases, que ya son conocidos por grupo.
    ''' </remarks>
    Friend Function ParametrosComoFilas(c As ParametrosCotizacion, i As ParametrosIrpf) As FilasParametros
        Dim r As New FilasParametros()
        ' Rows are appended in call order, one per parameter.
        Dim fila = Sub(clave As String, valor As Decimal, descripcion As String) _
            r.Parametros.Add(New FilaParametro(clave, valor, descripcion))

        ' --- Cotización ---
        fila("COT_TOPE_MAX", c.TopeMaximoMensual, "Tope máximo base de cotización mensual")
        fila("COT_TOPE_MIN", c.TopeMinimoMensual, "Tope mínimo base de cotización mensual")
        fila("COT_CC_EMP", c.ContingenciasComunes.Empresa, "Contingencias comunes empresa %")
        fila("COT_CC_TRA", c.ContingenciasComunes.Trabajador, "Contingencias comunes trabajador %")
        fila("COT_MEI_EMP", c.MEI.Empresa, "MEI empresa %")
        fila("COT_MEI_TRA", c.MEI.Trabajador, "MEI trabajador %")
        fila("COT_DESIND_EMP", c.DesempleoIndefinido.Empresa, "Desempleo indefinido empresa %")
        fila("COT_DESIND_TRA", c.DesempleoIndefinido.Trabajador, "Desempleo indefinido trabajador %")
        fila("COT_DESTEM_EMP", c.DesempleoTemporal.Empresa, "Desempleo temporal empresa %")
        fila("COT_DESTEM_TRA", c.DesempleoTemporal.Trabajador, "Desempleo temporal trabajador %")
        fila("COT_FOGASA_EMP", c.Fogasa.Empresa, "FOGASA empresa %")
        fila("COT_FP_EMP", c.FormacionProfesional.Empresa, "Formación profesional empresa %")
        fila("COT_FP_TRA", c.FormacionProfesional.Trabajador, "Formación profesional trabajador %")
        fila("COT_HEFM_EMP", c.HorasExtraFuerzaMayor.Empresa, "Horas extra fuerza mayor empresa %")
        fila("COT_HEFM_TRA", c.HorasExtraFuerzaMayor.Trabajador, "Horas extra fuerza mayor trabajador %")
        fila("COT_HEN_EMP", c.HorasExtraNormales.Empresa, "Horas extra resto empresa %")
        fila("COT_HEN_TRA", c.HorasExtraNormales.Trabajador, "Horas extra resto trabajador %")
        ' Tranche numbers start at 1, which matches the loader's loop.
        For n As Integer = 0 To c.Solidaridad.Count - 1
            Dim s = c.Solidaridad(n)
            ' A tranche with no upper limit is stored as 0, and the loader turns 0 back into
            ' Nothing. A real limit of 0 therefore can't be stored.
            fila($"COT_SOL{n + 1}_HASTA", If(s.HastaFactorTope, 0D), $"Solidaridad tramo {n + 1}: hasta (múltiplo del tope, 0 = sin límite)")
            fila($"COT_SOL{n + 1}_EMP", s.Tipo.Empresa, $"Solidaridad tramo {n + 1} empresa %")
            fila($"COT_SOL{n + 1}_TRA", s.Tipo.Trabajador, $"Solidaridad tramo {n + 1} trabajador %")
        Next

        ' --- SMI ---
        fila("SMI_MENSUAL", 1221D, "SMI mensual (RD 126/2026)")
        fila("SMI_DIARIO", 40.7D, "SMI diario (RD 126/2026)")
        fila("SMI_ANUAL", 17094D, "SMI anual (RD 126/2026)")

        ' --- IRPF GENERAL ---
        fila("IRPF_GASTOS", i.OtrosGastosGeneral, "Otros gastos deducibles")
        fila("IRPF_GASTOS_MOVILIDAD", i.IncrementoMovilidad, "Incremento por movilidad geográfica")
        fila("IRPF_GASTOS_DISC33", i.IncrementoDiscapacidad33, "Incremento gastos discapacidad 33-65 %")
        fila("IRPF_GASTOS_DISC65", i.IncrementoDiscapacidad65, "Incremento gastos discapacidad >= 65 % o movilidad reducida")
        fila("IRPF_RED20_U1", i.Red20Umbral1, "Reducción rend. trabajo: umbral 1")
        fila("IRPF_RED20_I1", i.Red20Importe1, "Reducción rend. trabajo: importe 1")
        fila("IRPF_RED20_U2", i.Red20Umbral2, "Reducción rend. trabajo: umbral 2")
        fila("IRPF_RED20_C1", i.Red20Coef1, "Reducción rend. trabajo: coeficiente 1")
        fila("IRPF_RED20_I2", i.Red20Importe2, "Reducción rend. trabajo: importe 2")
        fila("IRPF_RED20_U3", i.Red20Umbral3, "Reducción rend. trabajo: umbral 3")
        fila("IRPF_RED20_C2", i.Red20Coef2, "Reducción rend. trabajo: coeficiente 2")
        fila("IRPF_RED_MAS2HIJOS", i.ReduccionMasDosDescendientes, "Reducción más de dos descendientes")
        fila("IRPF_RED_PENSIONISTA", i.ReduccionPensionista, "Reducción pensionistas")
        fila("IRPF_RED_DESEMPLEADO", i.ReduccionDesempleado, "Reducción desempleados")
        fila("IRPF_MIN_CONTRIB", i.MinimoContribuyente, "Mínimo del contribuyente")
        fila("IRPF_MIN_65", i.MinimoMayor65, "Incremento mínimo mayor de 65")
        fila("IRPF_MIN_75", i.MinimoMayor75, "Incremento mínimo mayor de 75")
        For n As Integer = 0 To i.MinimoDescendientes.Length - 1
            fila($"IRPF_MIN_DESC{n + 1}", i.MinimoDescendientes(n), $"Mínimo descendiente {n + 1}º")
        Next
        fila("IRPF_MIN_DESC_MENOR3", i.MinimoDescendienteMenor3, "Incremento descendiente menor de 3 años")
        fila("IRPF_MIN_ASC65", i.MinimoAscendiente65, "Mínimo ascendiente mayor de 65 o con discapacidad")
        fila("IRPF_MIN_ASC75", i.MinimoAscendiente75, "Incremento ascendiente mayor de 75")
        fila("IRPF_MIN_DISC33", i.MinimoDiscapacidad33, "Mínimo discapacidad 33-65 %")
        fila("IRPF_MIN_DISC65", i.MinimoDiscapacidad65, "Mínimo discapacidad >= 65 %")
        fila("IRPF_MIN_ASISTENCIA", i.MinimoGastosAsistencia, "Gastos de asistencia")
        fila("IRPF_MIN_ANUALIDADES", i.IncrementoMinimoAnualidades, "Incremento mínimo con anualidades por alimentos")
        ' Key order and indices must match the reading loop in CargarParametrosIrpf.
        For s As Integer = 1 To 3
            For h As Integer = 0 To 2
                fila($"IRPF_LIM_S{s}_H{h}", i.LimitesExcluyentes(s - 1, h), $"Límite excluyente situación {s}, {h}{If(h = 2, " o más", "")} hijos")
            Next
        Next
        fila("IRPF_LIM43_UMBRAL", i.UmbralLimite43, "Retribución hasta la que se aplica el límite del 43 %")
        fila("IRPF_LIM43_PCT", i.PorcentajeLimite, "Porcentaje del límite de cuota")
        fila("IRPF_VIVIENDA_UMBRAL", i.UmbralPrestamoVivienda, "Retribución máxima para la minoración por vivienda")
        fila("IRPF_VIVIENDA_PCT", i.PorcentajePrestamoVivienda, "Minoración por préstamo vivienda %")
        fila("IRPF_TIPO_MIN_INF_ANIO", i.TipoMinimoInferiorAnio, "Tipo mínimo contratos inferiores al año")
        fila("IRPF_TIPO_MIN_ESPECIAL", i.TipoMinimoRelacionEspecial, "Tipo mínimo relaciones especiales")
        fila("IRPF_TIPO_MAX", i.TipoMaximo, "Tipo máximo de retención")
        fila("IRPF_FACTOR_CEUTA", i.FactorCeutaMelilla, "Factor Ceuta y Melilla")

        Return r
    End Function

    ''' <summary>
    ''' Lee de rrhh_parametros (bdComunServer) los parametros de
    ''' cotizacion y la escala de grupos de cotizacion de un <c>ejercicio</c>
    ''' y los ensambla en un objeto <c>ParametrosCotizacion</c>. Lanza
    ''' <c>InvalidOperationException</c> si el ejercicio no esta cargado (sin
    ''' parámetros que leer no hay cálculo de nómina posible).
    ''' </summary>
    ''' <remarks>El ejercicio fiscal se conoce ya, de forma que carga directa. El ejercicio al que se le calcula la nómina es el del ACUMULADO; los parámetros por grupo se amarran al ejercicio que toque.</remarks>
    Friend Function CargarParametrosCotizacion(ejercicio As Integer) As ParametrosCotizacion
        Dim v = LeerClaves(ejercicio)
        ' This passes when the year has any row at all, including IRPF-only rows. A year with
        ' incomplete COT_ keys fails further down with KeyNotFoundException instead.
        If v.Count = 0 Then Throw New InvalidOperationException($"No hay parámetros de cotización cargados para {ejercicio}.")

        Dim c As New ParametrosCotizacion() With {
            .Ejercicio = ejercicio,
            .TopeMaximoMensual = v("COT_TOPE_MAX"),
            .TopeMinimoMensual = v("COT_TOPE_MIN"),
            .ContingenciasComunes = New TipoReparto(v("COT_CC_EMP"), v("COT_CC_TRA")),
            .MEI = New TipoReparto(v("COT_MEI_EMP"), v("COT_MEI_TRA")),
            .DesempleoIndefinido = New TipoReparto(v("COT_DESIND_EMP"), v("COT_DESIND_TRA")),
            .DesempleoTemporal = New TipoReparto(v("COT_DESTEM_EMP"), v("COT_DESTEM_TRA")),
            .Fogasa = New TipoReparto(v("COT_FOGASA_EMP"), 0D),
            .FormacionProfesional = New TipoReparto(v("COT_FP_EMP"), v("COT_FP_TRA")),
            .HorasExtraFuerzaMayor = New TipoReparto(v("COT_HEFM_EMP"), v("COT_HEFM_TRA")),
            .HorasExtraNormales = New TipoReparto(v("COT_HEN_EMP"), v("COT_HEN_TRA"))
        }
        ' Tramos de solidaridad.
        Dim n As Integer = 1
        ' Tranches are read as COT_SOL1, COT_SOL2, … and reading stops at the first n with no
        ' _EMP key, so a gap in the numbering silently drops every later tranche.
        While v.ContainsKey($"COT_SOL{n}_EMP")
            ' Every tranche that has an _EMP key must also have _HASTA and _TRA, or the
            ' indexer throws KeyNotFoundException.
            Dim hasta As Decimal = v($"COT_SOL{n}_HASTA")
            c.Solidaridad.Add(New TramoSolidaridad With {
                    .HastaFactorTope = If(hasta <> 0D, CType(hasta, Decimal?), Nothing),
                    .Tipo = New TipoReparto(v($"COT_SOL{n}_EMP"), v($"COT_SOL{n}_TRA"))
                })
            n += 1
        End While


        ' Las bases mínimas/máximas constan en un grupo concreto a en vigente a una fecha concreta, de modo que se amarra al ejercicio (que es el fiscal que se está calculando) 
        Dim tGrupos As DataTable = consultar($"SELECT * FROM rrhh_param_grupos WHERE ejercicio={ejercicio} ORDER BY grupo", bdComunServer)
        For Each r As DataRow In tGrupos.Rows
            ' Grupos is keyed by group number, so a repeated group row overwrites the earlier
            ' one. With no rows for the year, Grupos stays empty.
            c.Grupos(CInt(r("grupo"))) = New LimitesGrupo With {
                .Grupo = CInt(r("grupo")),
                .Descripcion = CStr(r("descripcion")),
                .EsDiaria = CBool(r("diaria")),
                .BaseMinima = CDec(r("baseMinima")),
                .BaseMaxima = CDec(r("baseMaxima"))
            }
        Next

        Return c
    End Function

    ''' <summary>
    ''' Lee de rrhh_parametros (bdComunServer) los parametros de IRPF, la 
    ''' tabla de limites excluyentes y la escala general de retención de un <c>ejercicio</c> y los ensambla en un objeto <c>ParametrosIrpf</c> 
    ''' </summary>
    ''' <remarks> A diferencia de la cotización, la base (la escala general, los límites) no está aquí, sino aparte </remarks>
    Friend Function CargarParametrosIrpf(ejercicio As Integer) As ParametrosIrpf
        Dim v = LeerClaves(ejercicio)
        ' Only IRPF_MIN_CONTRIB is checked up front; any other missing IRPF key throws
        ' KeyNotFoundException while the object is being built.
        If Not v.ContainsKey("IRPF_MIN_CONTRIB") Then Throw New InvalidOperationException($"No hay parámetros de IRPF cargados para {ejercicio}.")

        Dim i As New ParametrosIrpf() With {
            .Ejercicio = ejercicio,
            .OtrosGastosGeneral = v("IRPF_GASTOS"),
            .IncrementoMovilidad = v("IRPF_GASTOS_MOVILIDAD"),
            .IncrementoDiscapacidad33 = v("IRPF_GASTOS_DISC33"),
            .IncrementoDiscapacidad65 = v("IRPF_GASTOS_DISC65"),
            .Red20Umbral1 = v("IRPF_RED20_U1"),
            .Red20Importe1 = v("IRPF_RED20_I1"),
            .Red20Umbral2 = v("IRPF_RED20_U2"),
            .Red20Coef1 = v("IRPF_RED20_C1"),
            .Red20Importe2 = v("IRPF_RED20_I2"),
            .Red20Umbral3 = v("IRPF_RED20_U3"),
            .Red20Coef2 = v("IRPF_RED20_C2"),
            .ReduccionMasDosDescendientes = v("IRPF_RED_MAS2HIJOS"),
            .ReduccionPensionista = v("IRPF_RED_PENSIONISTA"),
            .ReduccionDesempleado = v("IRPF_RED_DESEMPLEADO"),
            .MinimoContribuyente = v("IRPF_MIN_CONTRIB"),
            .MinimoMayor65 = v("IRPF_MIN_65"),
            .MinimoMayor75 = v("IRPF_MIN_75"),
            .MinimoDescendientes = {v("IRPF_MIN_DESC1"), v("IRPF_MIN_DESC2"), v("IRPF_MIN_DESC3"), v("IRPF_MIN_DESC4")},
            .MinimoDescendienteMenor3 = v("IRPF_MIN_DESC_MENOR3"),
            .MinimoAscendiente65 = v("IRPF_MIN_ASC65"),
            .MinimoAscendiente75 = v("IRPF_MIN_ASC75"),
            .MinimoDiscapacidad33 = v("IRPF_MIN_DISC33"),
            .MinimoDiscapacidad65 = v("IRPF_MIN_DISC65"),
            .MinimoGastosAsistencia = v("IRPF_MIN_ASISTENCIA"),
            .IncrementoMinimoAnualidades = v("IRPF_MIN_ANUALIDADES"),
            .UmbralLimite43 = v("IRPF_LIM43_UMBRAL"),
            .PorcentajeLimite = v("IRPF_LIM43_PCT"),
            .UmbralPrestamoVivienda = v("IRPF_VIVIENDA_UMBRAL"),
            .PorcentajePrestamoVivienda = v("IRPF_VIVIENDA_PCT"),
            .TipoMinimoInferiorAnio = v("IRPF_TIPO_MIN_INF_ANIO"),
            .TipoMinimoRelacionEspecial = v("IRPF_TIPO_MIN_ESPECIAL"),
            .TipoMaximo = v("IRPF_TIPO_MAX"),
            .FactorCeutaMelilla = v("IRPF_FACTOR_CEUTA")
        }

        ' Tabla de limites excluyentes.
        Dim li(2, 2) As Decimal
        For s As Integer = 1 To 3
            For h As Integer = 0 To 2
                li(s - 1, h) = v($"IRPF_LIM_S{s}_H{h}")
            Next
        Next
        i.LimitesExcluyentes = li

        ' La escala, en la tabla de tramos por ejercicio
        Dim tEsc As DataTable = consultar($"SELECT * FROM rrhh_param_escala_irpf WHERE ejercicio={ejercicio} ORDER BY desde", bdComunServer)
        ' Tranches are added in ascending desde order because of the ORDER BY.
        For Each r As DataRow In tEsc.Rows
            i.Escala.Add(New TramoEscala With {
                .Desde = CDec(r("desde")),
                .CuotaDesde = CDec(r("cuotaDesde")),
                .Tipo = CDec(r("tipo"))
            })
        Next

        Return i
    End Function

    ''' Lee de rrhh_parametros (bdComunServer) clave->valor de todos los parametros almacenados para un <c>ejercicio</c>.
    Private Function LeerClaves(ejercicio As Integer) As Dictionary(Of String, Decimal)
        ' Keys match case-insensitively. If two rows differ only in case, the row read last
        ' overwrites the earlier one.
        Dim v As New Dictionary(Of String, Decimal)(StringComparer.OrdinalIgnoreCase)
        Dim t As DataTable = consultar($"SELECT clave, valor FROM rrhh_parametros WHERE ejercicio={ejercicio}", bdComunServer)
        For Each r As DataRow In t.Rows
            v(CStr(r("clave"))) = CDec(r("valor"))
        Next
        Return v
    End Function

    ''' <summary>Contrato del obrero vigente en un mes (el que estaba en vigor con alta en ese mes), o Nothing si no tiene</summary>
    Friend Function ContratoVigente(idObrero As Integer, anio As Integer, mes As Integer) As DataRow
        ' Dates are built as 'yyyy-MM-dd', so comparing them as strings follows calendar
        ' order. The last day comes from AddMonths(1).AddDays(-1); for a February in a leap
        ' year that gives the 29th.
        Dim desde As String = $"{anio:0000}-{mes:00}-01"
        Dim hasta As String = New DateTime(anio, mes, 1).AddMonths(1).AddDays(-1).ToString("yyyy-MM-dd")
        ' The month is covered when the contract started on or before its last day and has no
        ' fechaBaja or one on or after its first day. Among overlapping contracts, the latest
        ' fechaAlta wins.
        Dim t As DataTable = consultar($"SELECT * FROM rrhh_contratos WHERE idobrero={idObrero} AND papelera=0 " &
                                       $"AND fechaAlta<='{hasta}' AND (fechaBaja IS NULL OR fechaBaja>='{desde}') " &
                                       "ORDER BY fechaAlta DESC LIMIT 1", bdEmpresaServer)
        ' Returns Nothing when no contract covers the month.
        Return If(t.Rows.Count = 0, Nothing, t.Rows(0))
    End Function

    ''<summary>Prepara el DatosNomina con el contrato y sus conceptos</summary>
    Friend Function PrepararNomina(idContrato As Integer, anio As Integer, mes As Integer, tipoIrpf As Decimal) As DatosNomina
        ' Rows(0) throws if the contract id does not exist.
        Dim c As DataRow = consultar($"SELECT * FROM rrhh_contratos WHERE id={idContrato}", bdEmpresaServer).Rows(0)

        Dim d As New DatosNomina() With {.Anio = anio, .Mes = mes, .TipoIRPF = tipoIrpf}
        Dim g = d.Contrato
        g.GrupoCotizacion = CInt(c!grupoCotizacion)
        g.Duracion = CType(CInt(c!duracion), DuracionContrato)
        g.TipoSalario = CType(CInt(c!tipoSalario), TipoSalario)
        g.CoeficienteParcialidad = CDec(c!coeficienteParcialidad)
        g.PagasProrrateadas = CBool(c!pagasProrrateadas)
        g.TipoAtIT = CDec(c!tipoAtIT)
        g.TipoAtIMS = CDec(c!tipoAtIMS)
        g.FechaAlta = CDate(c!fechaAlta)
        ' FechaBaja is set only when the contract has one.
        If Not IsDBNull(c!fechaBaja) Then g.FechaBaja = CDate(c!fechaBaja)

        Dim tCo As DataTable = consultar("SELECT cc.importe, c.* FROM rrhh_contrato_conceptos cc " &
                                         "INNER JOIN rrhh_conceptos c ON c.id=cc.idconcepto " &
                                         $"WHERE cc.idcontrato={idContrato} ORDER BY c.codigo", bdEmpresaServer)
        For Each r As DataRow In tCo.Rows
            d.Conceptos.Add(ConceptoDesdeFila(r, CDec(r("importe"))))
        Next

        ' Pagas extraordinarias. Solo se incorporan a la base cuando estan prorrateadas (al devengo), que imputa un DoceavoPago. 
        ' Si no estan prorrateadas, la paga solo se cobra en su mes, asi que se modela como concepto fijo eso sí con el mes de cobro para que solo entre la del mes en curso
        Dim tPe As DataTable = consultar($"SELECT * FROM rrhh_contrato_pagas WHERE idcontrato={idContrato}", bdEmpresaServer)
        For Each r As DataRow In tPe.Rows
            d.Contrato.PagasExtra.Add(New PagaExtraordinaria() With {.Descripcion = r!descripcion.ToString, .Importe = CDec(r!importe)})
            ' Every extra payment goes into PagasExtra. Only when they are not prorated, and
            ' only in the payment month, is the paga also added as a PEX concept line.
            If Not d.Contrato.PagasProrrateadas AndAlso CInt(r!mesPago) = mes Then
                d.Conceptos.Add(New LineaConcepto() With {
                    .Codigo = "PEX",
                    .Descripcion = r!descripcion.ToString,
                    .Importe = CDec(r!importe),
                    .EsPagaExtra = True,
                    .ProrrateaPorDias = False
                })
            End If
        Next

        ' Periodos de I.T. que se desarrollan (o continuan) durante el mes, cada uno con su contingencia.
        Dim primerDia As String = $"{anio:0000}-{mes:00}-01"
        Dim ultimoDia As String = New DateTime(anio, mes, 1).AddMonths(1).AddDays(-1).ToString("yyyy-MM-dd")
        ' A process overlaps the month when it started on or before the last day and is still
        ' open or ended after the first day. A process whose fechaAlta is exactly day 1 is
        ' excluded.
        Dim tIt As DataTable = consultar($"SELECT * FROM rrhh_it_procesos WHERE idcontrato={idContrato} AND fechaBaja<='{ultimoDia}' AND (fechaAlta IS NULL OR fechaAlta>'{primerDia}')", bdEmpresaServer)

        For Each r As DataRow In tIt.Rows
            Dim i As New ProcesoIT() With {
            .FechaBaja = CDate(r!fechaBaja),
            .Contingencia = CType(CInt(r!contingencia), ContingenciaIT),
            .BaseReguladoraDiaria = CDec(r!baseReguladoraDiaria),
            .PorcentajeComplementoConvenio = CDec(r!porcentajeComplemento),
            .ComplementaPrimerosDias = CBool(r!complementaPrimerosDias)
        }
            ' A process with no fechaAlta is still open and keeps the property's default.
            If Not IsDBNull(r!fechaAlta) Then i.FechaAlta = CDate(r!fechaAlta)
            d.ProcesosIT.Add(i)
        Next

        ' Base de cotización del mes anterior (base de IT del mes), con sus días cotizados.
        Dim mesAnt As Date = New DateTime(anio, mes, 1).AddMonths(-1)
        ' If the previous month was saved more than once, the row with the highest id is used.
        Dim tBase As DataTable = consultar($"SELECT baseCC, diasCotizados FROM rrhh_nominas WHERE idcontrato={idContrato} " &
                                           $"AND periodoAnio={mesAnt.Year} AND periodoMes={mesAnt.Month} " &
                                           "ORDER BY id DESC LIMIT 1", bdEmpresaServer)
        ' With no payslip saved for the previous month, BaseCCMesAnterior and DiasMesAnterior
        ' keep their defaults.
        If tBase.Rows.Count > 0 Then
            d.BaseCCMesAnterior = CDec(tBase.Rows(0)!baseCC)
            ' The stored day count is kept at 1 or more, so a saved 0 becomes 1.
            d.DiasMesAnterior = Math.Max(1, CInt(tBase.Rows(0)!diasCotizados))
        End If
        Return d
    End Function

    '' <summary>
    '' Convierte la fila de un CONCEPTO de nómina al LineaConcepto del motor
    '' </summary>
    Friend Function ConceptoDesdeFila(r As DataRow, importe As Decimal) As LineaConcepto
        Return New LineaConcepto() With {.Codigo = CStr(r!codigo),
            .Descripcion = CStr(r!descripcion),
            .Importe = importe,
            .CotizaCC = CBool(r!cotizaCC),
            .CotizaAT = CBool(r!cotizaAT),
            .TributaIRPF = CBool(r!tributaIRPF),
            .EsEspecie = CBool(r!especie),
            .ProrrateaPorDias = CBool(r!prorrateaDias),
            .EsPagaExtra = CBool(r!pagaExtra),
            .HoraExtra = CType(CInt(r!horaExtra), ClaseHoraExtra)
        }
    End Function

    ''' <summary>
    ''' Prepara el DatosIrpf de un obrero para determinar el tipo
    ''' </summary>
    ''' <remarks>
    ''' <para>
    '''   Solo se rellenan los datos INTERNOS (los que viven en la BD y el mes
    '''   de la nómina no afecta). Los datos EXTERNOS (cambio a/de pensionista en
    '''   mitad del ejercicio) hay que fijarlos en la nómina.
    '''   La retribucion anual prevista, no necesaria para el tipo, la calcula
    '''   la ficha de IRPF al preparar el test.
    ''' </para>
    ''' </remarks>
    Friend Function PrepararIrpf(idObrero As Integer, ejercicio As Integer) As DatosIrpf
        Dim i As New DatosIrpf() With {.Ejercicio = ejercicio}

        ' Rows(0) throws if the obrero does not exist. A null birth date leaves AnioNacimiento
        ' at its default.
        Dim [tO] As DataRow = consultar($"SELECT fechanacimiento FROM rrhh_obreros WHERE id={idObrero}", bdEmpresaServer).Rows(0)
        If Not IsDBNull([tO]("fechanacimiento")) Then i.AnioNacimiento = CDate([tO]("fechanacimiento")).Year

        ' Datos propios del trabajador del último año (la vigencia del registro de IRPF)
        Dim tP As DataTable = consultar("SELECT * FROM rrhh_obreros_irpf " &
                                        $"WHERE idobrero={idObrero} AND ejercicio<={ejercicio} " &
                                        "ORDER BY ejercicio DESC LIMIT 1", bdEmpresaServer)
        If tP.Rows.Count > 0 Then
            Dim r As DataRow = tP.Rows(0)
            i.Situacion = CType(CInt(r!situacion), SituacionFamiliar)
            i.Discapacidad = CType(CInt(r!discapacidad), GradoDiscapacidad)
            i.MovilidadGeografica = CBool(r!movilidad)
            i.Pensionista = CBool(r!pensionista)
            i.DesempleadoInscrito = CBool(r!desempleado)
            i.PrestamoVivienda = CBool(r!prestamoVivienda)
            i.CeutaMelilla = CBool(r!ceutaMelilla)
            i.PensionCompensatoriaConyuge = CDec(r!pensionCompensatoria)
            i.AnualidadesAlimentosHijos = CDec(r!anualidadesAlimentos)
        End If

        ' Familiares: se añaden con el AÑO DE NACIMIENTO sin importar donde ni
        ' cuando se hayan cursado, pues se mandan los datos reales y luego
        ' cuando se desee deben deducirse de aqui
        Dim tF As DataTable = consultar($"SELECT * FROM rrhh_obreros_familiares WHERE idobrero={idObrero}", bdEmpresaServer)
        For Each r As DataRow In tF.Rows
            ' The comparison is exact and case-sensitive. Any tipo other than "ASCENDIENTE" is
            ' handled as a descendant.
            If CStr(r!tipo) = "ASCENDIENTE" Then
                i.Ascendientes.Add(New Ascendiente() With {
                    .AnioNacimiento = CInt(r!anioNacimiento),
                    .Discapacidad = CType(CInt(r!discapacidad), GradoDiscapacidad),
                    .Convivencia = CInt(r!convivencia)
                })
            ElseIf ejercicio - CInt(r!anioNacimiento) < 25 OrElse CInt(r!discapacidad) > 0 Then
                ' Solo se añaden los descendientes del periodo (que todavía  son descendientes en el ejercicio; si ya pasaron los 25 anios no generan reducción salvo alguna discapacidad) 
                i.Descendientes.Add(New Descendiente() With {
                    .AnioNacimiento = CInt(r!anioNacimiento),
                    .Discapacidad = CType(CInt(r!discapacidad), GradoDiscapacidad),
                    .PorEntero = CBool(r!porEntero)
                })
            End If
        Next

        Return i
    End Function

    ''' <summary>
    ''' Retribución anual prevista del contrato, proyectada a todo el ejercicio. 
    ''' No es la minima requerida, sino solo lo que se sabe en el momento de guardar la nómina, pues para el tipo IRPF de los otros obreros con los que hay que hacer comparaciones independientes solo se va a necesitar cada uno su última nómina.
    ''' También indica si es INFERIOR AL ANIO (el resto rigen límite y tipos mínimos generales; la RELACIÓN ESPECIAL la fija el usuario a mano).
    '''</summary>
    Friend Function RetribucionAnualPrevista(idContrato As Integer, ejercicio As Integer) As (retIrpf As Decimal, baseCotizacion As Decimal, duracion As DuracionContrato, inferiorAnio As Boolean)
        Dim c As DataRow = consultar($"SELECT * FROM rrhh_contratos WHERE id={idContrato}", bdEmpresaServer).Rows(0)

        Dim alta As Date = CDate(c!fechaAlta)
        ' The period is clamped to the ejercicio: alta is no earlier than 1 January and baja
        ' no later than 31 December or the contract's fechaBaja.
        If alta.Year < ejercicio Then alta = New Date(ejercicio, 1, 1)
        Dim baja As Date = New Date(ejercicio, 12, 31)
        If Not IsDBNull(c!fechaBaja) AndAlso CDate(c!fechaBaja) < baja Then baja = CDate(c!fechaBaja)

        ' Meses efectivos de ejercicio completo (0..12): los meses concernientes si se trabaja todo en el ejercicio.
        Dim meses As Decimal = Math.Max(0D, CDec((baja - alta).TotalDays + 1) / 365D * 12D)
        ' Al hora proyectada en el ejercicio
        Dim porHora As Boolean = CInt(c!tipoSalario) = TipoSalario.SalarioHora

        Dim ret As Decimal = 0D
        Dim bcc As Decimal = 0D
        Dim conceptos As DataTable = consultar("SELECT cc.importe, c.cotizaCC, c.tributaIRPF FROM rrhh_contrato_conceptos cc " &
                                               "INNER JOIN rrhh_conceptos c ON c.id=cc.idconcepto " &
                                               $"WHERE cc.idcontrato={idContrato}", bdEmpresaServer)
        For Each r As DataRow In conceptos.Rows
            ' Importe anual del concepto
            Dim anual As Decimal = If(porHora,
                                      CDec(r!importe) * CDec((baja - alta).TotalDays + 1),
                                      CDec(r!importe) * meses)
            If CBool(r!tributaIRPF) Then ret += anual
            If CBool(r!cotizaCC) Then bcc += anual
        Next


        ' Pagas EXTRA: aportan al IRPF y a la base de CC. Se ponderan por los meses del ejercicio.
        For Each r As DataRow In consultar($"SELECT importe FROM rrhh_contrato_pagas WHERE idcontrato={idContrato}", bdEmpresaServer).Rows
            ' Each extra payment counts once for a full year and proportionally for a shorter
            ' one, capped at 1. About 6.05 months gives roughly half its importe. It is added
            ' to both totals whatever the concept flags say.
            Dim pex As Decimal = CDec(r!importe) * Math.Min(1D, meses / 12D)
            ret += pex
            bcc += pex
        Next

        Dim duracion As DuracionContrato = CType(CInt(c!duracion), DuracionContrato)
        ' This uses the contract's own dates, not the ones clamped to the ejercicio. Only a
        ' temporary contract with a known fechaBaja less than 365 days after fechaAlta counts
        ' as under a year.
        Dim inferiorAnio As Boolean = duracion = DuracionContrato.Temporal AndAlso Not IsDBNull(c!fechaBaja) _
                                 AndAlso (CDate(c!fechaBaja) - CDate(c!fechaAlta)).TotalDays < 365
        ' Esto es lo que devuelve para usar en la ficha.
        Return (Redondeo.R2(ret), Redondeo.R2(bcc), duracion, inferiorAnio)
    End Function

    ''' <summary>
    ''' Calcula el tipo IRPF de una nómina de un obrero en un ejercicio para un contrato a partir de los datos personales familiares y su situación de discapacidad, movilidad, pensionista, desempleado (internos a la BD y LEIDOS DESDE LA BD) y de la retribución anual prevista, cotizaciones y duración del contrato.
    ''' <para>
    ''' Une la lectura de la BD (este módulo) y el motor de
    ''' calculo en un solo calculo.
    ''' </para>
    ''' </summary>
    Friend Function CalcularTipoIrpf(idObrero As Integer, idContrato As Integer, ejercicio As Integer) As ResultadoIrpf
        ' Each loader throws if the ejercicio has no parameters, so no rate is calculated from
        ' an incomplete set.
        Dim cot As ParametrosCotizacion = CargarParametrosCotizacion(ejercicio)
        Dim ip As ParametrosIrpf = CargarParametrosIrpf(ejercicio)
        Dim d As DatosIrpf = PrepararIrpf(idObrero, ejercicio)

        Dim r = RetribucionAnualPrevista(idContrato, ejercicio)
        d.RetribucionAnual = r.retIrpf
        d.CotizacionesAnuales = CalculadoraIrpf.EstimarCotizacionesAnuales(r.baseCotizacion, cot, r.duracion)
        ' Relacion is only changed for contracts under a year; otherwise it keeps whatever
        ' value DatosIrpf starts with.
        If r.inferiorAnio Then d.Relacion = RelacionIrpf.InferiorAnio

        Return New CalculadoraIrpf(ip).Calcular(d)
    End Function

    ' =====================================================================
    ' ======================== GUARDADOS DE NÓMINA ========================
    ' =====================================================================

    ''' <summary>
    ''' Guarda una nómina calculada (cabecera en rrhh_nominas y líneas en
    ''' rrhh_nominas_lineas) y devuelve el id guardado (idNomina solo se usa
    ''' si es edición; sino, se crea una nueva)
    ''' </summary>
    Friend Function GuardarNomina(idNomina As Integer, idObrero As Integer,
                                  idContrato As Integer,
                                  d As DatosNomina, r As ResultadoNomina,
                                  formaPago As String, iban As String, idActividad As Integer) As Integer

        ' Día de pago: el último día del mes de la nómina.
        Dim fechaPago As String = New DateTime(d.Anio, d.Mes, 1).AddMonths(1).AddDays(-1).ToString("yyyy-MM-dd")

        ' Aportación de la empresa = lo que paga al TC1 menos lo retenido al
        ' trabajador (el delegado de IT adelanta la prestación; se le reintegra).
        Dim totalTc1 As Decimal = r.TotalDeduccionesSS + r.TotalAportacionEmpresa - r.PagoDelegadoIT
        ' Masa salarial que soporta la empresa: coste total menos devengo.
        Dim seguridadSocialEmpresa As Decimal = r.CosteEmpresa - r.TotalDevengado

        Dim campos As String = $"idobrero={idObrero}, " &
                               $"fecha='{fechaPago}', " &
                               $"costeEmpresa='{Dec2Sql(r.CosteEmpresa)}', " &
                               $"liquidoPercibir='{Dec2Sql(r.LiquidoPercibir)}', " &
                               $"totalDevengado='{Dec2Sql(r.TotalDevengado)}', " &
                               $"tipoirpf='{Dec2Sql(d.TipoIRPF)}', " &
                               $"tributacionIrpf='{Dec2Sql(r.RetencionIRPF)}', " &
                               $"totalTc1='{Dec2Sql(totalTc1)}', " &
                               $"seguridadSocialEmpresa='{Dec2Sql(seguridadSocialEmpresa)}', " &
                               $"formapago='{formaPago.Replace("\", "\\").Replace("'", "''")}', " &
                               $"iban='{iban.Replace("\", "\\").Replace("'", "''")}', " &
                               $"idactividad={idActividad}, " &
                               $"idcontrato={idContrato}, " &
                               $"periodoAnio={d.Anio}, " &
                               $"periodoMes={d.Mes}, " &
                               $"diasCotizados={r.DiasTrabajados + r.DiasIT}, " &
                               $"diasIT={r.DiasIT}, " &
                               $"baseCC='{Dec2Sql(r.BaseCC)}', " &
                               $"baseCP='{Dec2Sql(r.BaseCP)}', " &
                               $"baseHorasExtra='{Dec2Sql(r.BaseHorasExtraNormales + r.BaseHorasExtraFuerzaMayor)}', " &
                               $"baseIRPF='{Dec2Sql(r.BaseIRPF)}', " &
                               $"cuotaTrabajador='{Dec2Sql(r.TotalDeduccionesSS)}', " &
                               $"cuotaEmpresa='{Dec2Sql(r.TotalAportacionEmpresa)}', " &
                               $"pagoDelegadoIT='{Dec2Sql(r.PagoDelegadoIT)}', " &
                               $"otrasDeducciones='{Dec2Sql(r.TotalOtrasDeducciones + r.TotalEspecie)}', " &
                               $"calculada=1"

        ' An idNomina of 0 means a new payslip. Its id is then taken as the id generated by
        ' its own INSERT on the same connection.
        If idNomina = 0 Then
            idNomina = CInt(consultar($"INSERT INTO rrhh_nominas SET {campos}; SELECT LAST_INSERT_ID()", bdEmpresaServer).Rows(0)(0))
        Else
            execSql($"UPDATE rrhh_nominas SET {campos} WHERE id={idNomina}", bdEmpresaServer)
        End If

        ' Se borran las líneas anteriores y se insertan las nuevas.
        execSql($"DELETE FROM rrhh_nominas_lineas WHERE idnomina={idNomina}", bdEmpresaServer)
        Dim orden As Integer = 0
        For Each l In r.Lineas
            orden += 1
            execSql($"INSERT INTO rrhh_nominas_lineas (idnomina, orden, origen, codigo, descripcion, base, tipo, importe) " &
                    $"VALUES ({idNomina}, {orden}, {CInt(l.Origen)}, '{l.Codigo.Replace("\", "\\").Replace("'", "''")}', '{l.Descripcion.Replace("\", "\\").Replace("'", "''")}', '{Dec2Sql(l.Base)}', '{Dec2Sql(l.Tipo)}', '{Dec2Sql(l.Importe)}')",
                    bdEmpresaServer)
        Next

        Return idNomina
    End Function

    ''' <summary>
    ''' Invariant culture always writes '.' as the decimal separator; a Spanish culture would
    ''' write ','.
    ''' </summary>
    Private Function Dec2Sql(v As Decimal) As String
        Return v.ToString(CultureInfo.InvariantCulture)
    End Function

End Module
