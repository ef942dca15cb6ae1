''' <summary>
''' Builds AEAT tax-form declarations from JSON definitions. A definition is loaded once per model
''' code and cached. CalcularDesdeContabilidad fills box values from the accounting tables according
''' to each row's origin and then runs AplicarFormulas, which evaluates formulas and limits and
''' picks a declaration type the result allows. GuardarPresentada, CargarPresentada and
''' EliminarPresentada keep declarations in a per-model table plus a "_casillas" table, creating or
''' altering the schema first through AsegurarEstructura. Validar and GenerarFichero read the
''' definition's Fichero pages to check the values and lay out the fixed-width text file. Every box
''' key passes through NormalizarCasilla, so "1", "01" and "001" all address the same value.
''' </summary>
Module modModelosAeat

    '----------------------------------------------------------------------
    ' Motor genérico de modelos tributarios de la AEAT (presentación por Sede).
    ' Toda la inteligencia de un modelo (casillas, fórmulas, origen de datos
    ' en la contabilidad y maquetación del fichero de texto de la AEAT) está
    ' en la definición JSON de cada modelo (carpeta «datos» o recurso
    ' embebido): centralizada, fácil de revisar y comparable con la página
    ' oficial de la AEAT al subir una nueva versión del modelo.
    '----------------------------------------------------------------------

#Region "Definición en JSON"

    ''' <summary>
    ''' Root object that Newtonsoft.Json builds from a model's JSON file; each public field is
    ''' filled from the JSON property of the same name, and the initialisers give the values used
    ''' when the JSON leaves a property out.
    ''' </summary>
    Friend Class DefinicionModelo
        Public Modelo As String
        Public Version As String
        Public Descripcion As String
        Public Titulo As String
        Public IndicePermiso As Integer = 4
        ''' <summary>
        ''' Box read by DeclaracionModelo.Resultado; it drives FormasDePago, AjustarTipoDeclaracion,
        ''' the legacy 303 mapping and the accounting entry.
        ''' </summary>
        Public CasillaResultado As String = "71"
        Public Redeme As Boolean
        ''' <summary>
        ''' When true, GuardarPresentada regenerates the accounting entry through GenerarAsiento
        ''' after storing the boxes.
        ''' </summary>
        Public Asiento As Boolean
        Public TipoSoloLectura As Boolean
        Public Columnas As Dictionary(Of String, String)
        ' casillas que se declaran en el fichero como importe entero
        Public CasillasEnteras As New List(Of String)
        ' situación del resultado (positivo, negativo, cero) → tipos de declaración permitidos
        Public FormasPago As Dictionary(Of String, List(Of String))
        ''' <summary>
        ''' CargarDefinicion rejects a definition with no sections, and TodasLasFilas walks them in
        ''' file order, which is also the order in which origins are evaluated.
        ''' </summary>
        Public Apartados As New List(Of ApartadoModelo)
        ''' <summary>
        ''' Validar and GenerarFichero dereference this without a check, so a definition without a
        ''' file layout can be calculated and saved but not validated or exported.
        ''' </summary>
        Public Fichero As FicheroModelo
    End Class

    Friend Class ApartadoModelo
        Public Titulo As String
        Public Filas As New List(Of FilaModelo)
    End Class

    ''' <summary>
    ''' One row of a form section. Base, Tipo and Cuota hold box identifiers, and Formula, Minimo
    ''' and Maximo hold expressions for EvaluadorFormula that may reference boxes written as [nn].
    ''' </summary>
    Friend Class FilaModelo
        Public Texto As String
        Public Base As String
        Public Tipo As String
        Public Cuota As String
        Public Formula As String
        Public Total As Boolean
        Public Editable As Boolean
        Public Porcentaje As Boolean
        Public Destacar As Boolean
        ''' <summary>
        ''' Written into the Cuota box at the start of CalcularDesdeContabilidad, before that row's
        ''' origins, so an origin or formula for the same box replaces it.
        ''' </summary>
        Public Defecto As Decimal?
        Public Origen As OrigenModelo
        Public Origenes As Dictionary(Of String, OrigenModelo)
        Public Minimo As String
        Public Maximo As String

        ''' <summary>
        ''' Yields the non-empty identifiers in the order Base, Tipo, Cuota, normalised; for example
        ''' Base "1", Tipo "" and Cuota "003" give "01" and "03".
        ''' </summary>
        Friend Function Casillas() As IEnumerable(Of String)
            Return {Base, Tipo, Cuota}.
                   Where(Function(c) Not String.IsNullOrEmpty(c)).
                   Select(Function(c) NormalizarCasilla(c))
        End Function

        ''' <summary>
        ''' True when the row gets its value from a formula, a single origin or at least one entry
        ''' in Origenes; an empty Origenes dictionary does not count.
        ''' </summary>
        Friend ReadOnly Property Calculada As Boolean
            Get
                Return Not String.IsNullOrEmpty(Formula) OrElse Origen IsNot Nothing OrElse (Origenes IsNot Nothing AndAlso Origenes.Count > 0)
            End Get
        End Property
    End Class

    '----------------------------------------------------------------------
    ' Un origen de datos desde la contabilidad: bases y cuotas de IVA por
    ' tipo («iva»), importes de apuntes por cuentas («apuntes») o el
    ' acumulado de una casilla en los periodos anteriores del ejercicio
    ' («periodosAnteriores»). Si la fila tiene «Origenes», cada clave es una
    ' casilla que se alimenta de su propio origen.
    '----------------------------------------------------------------------
    Friend Class OrigenModelo
        ''' <summary>
        ''' Operation type ids put into an "idtipooperacion IN (...)" filter by ConsultarOrigen; an
        ''' empty list adds no filter.
        ''' </summary>
        Public Operaciones As New List(Of Integer)
        ''' <summary>
        ''' "positivo" or "negativo" restricts the sign of ap.importe in both query builders; any
        ''' other value, such as the default, adds no condition.
        ''' </summary>
        Public Importe As String = "todos"
        ''' <summary>
        ''' "si" keeps only entries linked to a fixed asset and "no" only those that are not; any
        ''' other value leaves both in.
        ''' </summary>
        Public Inmovilizado As String = "todos"
        ''' <summary>
        ''' "re" groups and filters on ap.re instead of ap.iva and drops rows whose ap.re is zero;
        ''' the value is also matched against the legacy 303 groups "iva" and "re".
        ''' </summary>
        Public Agrupar As String = "iva"
        ''' <summary>
        ''' Rates this row declares; Nothing means every rate returned by the query is added into
        ''' the row.
        ''' </summary>
        Public Tipos As List(Of Decimal)
        ''' <summary>
        ''' Multiplier applied to each summed amount, so -1 turns credit balances into positive
        ''' figures; ignored when Absoluto is set.
        ''' </summary>
        Public Signo As Integer = 1
        ''' <summary>
        ''' For IVA origins, "base" writes only the summed base and anything else writes base and
        ''' quota; for "apuntes" origins, "perceptores" and "retencion" pick those result columns
        ''' and anything else picks the amount.
        ''' </summary>
        Public Valor As String = "baseCuota"
        ''' <summary>
        ''' Takes priority over Tipo: the row's Cuota comes from CuotasPendientesPeriodoAnterior
        ''' instead of a query.
        ''' </summary>
        Public PeriodoAnterior As Boolean
        ' --- tipo "apuntes": importes de los apuntes de las cuentas indicadas
        Public Tipo As String = "iva"
        Public OrigenAsiento As List(Of String)
        Public Cuentas As List(Of String)
        Public Modelo As String
        Public ModeloExcluir As String
        Public Ret As List(Of Decimal)
        Public RetExcluir As List(Of Decimal)
        ''' <summary>
        ''' Returns the absolute value of the aggregate and skips Signo.
        ''' </summary>
        Public Absoluto As Boolean
        ' --- tipo "periodosAnteriores": acumulado de una casilla de otros periodos
        Public Acumulado As Boolean
        Public Casilla As String
        ''' <summary>
        ''' Leaves out negative values when adding up earlier periods.
        ''' </summary>
        Public SoloPositivos As Boolean

        Friend Function Clave() As String
            Return Tipo & "|" & String.Join(",", Operaciones) & "|" & Importe & "|" & Inmovilizado & "|" & Agrupar
        End Function
    End Class

    Friend Class FicheroModelo
        Public Cabecera As CabeceraModelo
        Public Paginas As New List(Of PaginaModelo)
    End Class

    Friend Class CabeceraModelo
        ''' <summary>
        ''' Written into the AUX header as a 9-character alphanumeric field.
        ''' </summary>
        Public NifDesarrollador As String = ""
    End Class

    ''' <summary>
    ''' Longitud is the width of the space-filled buffer each page starts from; every field is
    ''' copied into that buffer.
    ''' </summary>
    Friend Class PaginaModelo
        Public Pagina As String
        Public Longitud As Integer
        Public Campos As New List(Of CampoModelo)
    End Class

    ''' <summary>
    ''' One fixed-width field. Pos is 1-based, Lon is the width, and Tipo "An" means left-aligned
    ''' text padded with spaces, while other types are right-aligned and zero-filled. ValorCampo
    ''' uses Casilla first, then Dato, then Valor.
    ''' </summary>
    Friend Class CampoModelo
        Public N As Integer
        Public Pos As Integer
        Public Lon As Integer
        Public Tipo As String = "An"
        Public Valor As String
        Public ValorUltimoPeriodo As String
        Public ValorPeriodos As Dictionary(Of String, String)
        Public Dato As String
        Public Casilla As String
        Public Desc As String
    End Class

#End Region

#Region "Declaración de un modelo (datos en memoria)"

    ''' <summary>
    ''' In-memory declaration. Valores is keyed by normalised box, and Manuales lists boxes that
    ''' formulas must not recompute. IdModelo stays 0 until the declaration is saved or loaded.
    ''' </summary>
    Friend Class DeclaracionModelo
        Public Modelo As String = "303"
        Public Ejercicio As Integer
        Public Periodo As String
        Public Valores As New Dictionary(Of String, Decimal)
        ''' <summary>
        ''' Must hold normalised keys, because AplicarFormulasUnaVez and GuardarPresentada test
        ''' membership with normalised box ids.
        ''' </summary>
        Public Manuales As New HashSet(Of String)
        Public TipoDeclaracion As String = ""
        Public Iban As String = ""
        ''' <summary>
        ''' User-facing messages collected while calculating, reloading old data or clamping manual
        ''' boxes; AplicarFormulasUnaVez does not add the same text twice.
        ''' </summary>
        Public Avisos As New List(Of String)
        Public IdModelo As Integer = 0
        Public Redeme As Boolean

        ''' <summary>
        ''' A box that was never assigned reads as 0, so formulas and exports treat absent boxes as
        ''' zero.
        ''' </summary>
        Friend Function Valor(casilla As String) As Decimal
            Dim v As Decimal
            If Valores.TryGetValue(NormalizarCasilla(casilla), v) Then Return v
            Return 0D
        End Function

        ''' <summary>
        ''' Normalises the key and overwrites any earlier value.
        ''' </summary>
        Friend Sub Asignar(casilla As String, valor As Decimal)
            Valores(NormalizarCasilla(casilla)) = valor
        End Sub

        ''' <summary>
        ''' Loads the definition on first use and reads its result box; because Valor never fails,
        ''' an unset result box gives 0.
        ''' </summary>
        Friend ReadOnly Property Resultado As Decimal
            Get
                Return Valor(Definicion(Modelo).CasillaResultado)
            End Get
        End Property

        Friend ReadOnly Property UltimoPeriodo As Boolean
            Get
                ' True only for the fourth quarter or for month 12 written as "12M".
                Return Periodo = "4T" OrElse Periodo = "12M"
            End Get
        End Property

        ' identificador de periodo tal como lo manda la AEAT
        Friend ReadOnly Property PeriodoAeat As String
            Get
                ' Monthly periods drop the M and are padded to two digits, so "3M" becomes "03"
                ' and "12M" stays "12"; quarterly periods such as "2T" pass through unchanged.
                If Periodo.EndsWith("M") Then Return Periodo.Replace("M", "").PadLeft(2, "0"c)
                Return Periodo
            End Get
        End Property
    End Class

#End Region

#Region "Carga de la definición"

    ''' <summary>
    ''' Process-wide cache keyed by model code with case-sensitive keys; once a model has been read,
    ''' later changes to its JSON file are not seen until the process restarts.
    ''' </summary>
    Private ReadOnly _definiciones As New Dictionary(Of String, DefinicionModelo)
    ''' <summary>
    ''' Database/model pairs, joined with "|", whose schema has already been checked; this keeps
    ''' AsegurarEstructura from re-running its DDL on every call.
    ''' </summary>
    Private ReadOnly _estructuraRevisada As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

    Friend Function Definicion(modelo As String) As DefinicionModelo
        Dim def As DefinicionModelo = Nothing
        ' Loads and caches on the first request; a failed load throws and is not cached, so the
        ' next call tries again.
        If Not _definiciones.TryGetValue(modelo, def) Then
            def = CargarDefinicion(modelo)
            _definiciones(modelo) = def
        End If
        Return def
    End Function

    ''' <summary>
    ''' A file in the data folder takes precedence over the resource embedded in the assembly, and
    ''' an error is raised when neither exists.
    ''' </summary>
    Private Function CargarDefinicion(modelo As String) As DefinicionModelo
        Dim nombreArchivo As String = "modelo" & modelo & ".json"
        Dim texto As String = Nothing
        ' primero la copia que venga en la carpeta «datos» (más actualizada)
        Dim ruta As String = System.IO.Path.Combine(CarpetaDatos(), nombreArchivo)
        If System.IO.File.Exists(ruta) Then
            texto = System.IO.File.ReadAllText(ruta, System.Text.Encoding.UTF8)
        Else
            Using stream As System.IO.Stream = Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("ElreLix." & nombreArchivo)
                If stream Is Nothing Then Throw New ApplicationException("No se encuentra la definición del modelo " & modelo & " (" & nombreArchivo & ") dentro del programa.")
                Using lector As New System.IO.StreamReader(stream, System.Text.Encoding.UTF8)
                    texto = lector.ReadToEnd()
                End Using
            End Using
        End If
        Dim def As DefinicionModelo = Newtonsoft.Json.JsonConvert.DeserializeObject(Of DefinicionModelo)(texto)
        ' A definition that deserialises to nothing, or that has an empty section list, is
        ' rejected.
        If def Is Nothing OrElse def.Apartados.Count = 0 Then Throw New ApplicationException("La definición del modelo " & modelo & " está vacía o no es válida.")
        ' Falls back to the requested code when the JSON does not name its own model.
        If String.IsNullOrEmpty(def.Modelo) Then def.Modelo = modelo
        ' Normalised once here so that ValorCampo can test integer boxes with a plain Contains.
        def.CasillasEnteras = def.CasillasEnteras.Select(Function(c) NormalizarCasilla(c)).ToList()
        Return def
    End Function

#End Region

#Region "Cálculo desde la contabilidad"

    ''' <summary>
    ''' Per-model header table name, for example "modelo303"; box values live in the same name with
    ''' a "_casillas" suffix.
    ''' </summary>
    Private Function Tabla(modelo As String) As String
        Return "modelo" & modelo
    End Function

    Friend Function NormalizarCasilla(casilla As String) As String
        ' Trims, strips leading zeros and pads to at least two digits: " 007" becomes "07", "5"
        ' becomes "05", "110" stays "110", and "0" or "000" becomes "00".
        Dim c As String = casilla.Trim().TrimStart("0"c)
        If c = "" Then c = "0"
        Return If(c.Length >= 2, c, c.PadLeft(2, "0"c))
    End Function

    Friend Sub FechasPeriodo(ejercicio As Integer, periodo As String, ByRef desde As Date, ByRef hasta As Date)
        ' Quarters map to fixed ranges; any other value is read as a month number followed by M.
        ' For example "2M" in 2024 runs from 1 February to 1 March minus one day, which is 29
        ' February. A value that does not parse makes CInt or the Date constructor throw.
        Select Case periodo
            Case "1T" : desde = New Date(ejercicio, 1, 1) : hasta = New Date(ejercicio, 3, 31)
            Case "2T" : desde = New Date(ejercicio, 4, 1) : hasta = New Date(ejercicio, 6, 30)
            Case "3T" : desde = New Date(ejercicio, 7, 1) : hasta = New Date(ejercicio, 9, 30)
            Case "4T" : desde = New Date(ejercicio, 10, 1) : hasta = New Date(ejercicio, 12, 31)
            Case Else
                Dim m As Integer = CInt(periodo.Replace("M", ""))
                desde = New Date(ejercicio, m, 1) : hasta = desde.AddMonths(1).AddDays(-1)
        End Select
    End Sub

    Friend Sub PeriodoAnterior(ejercicio As Integer, periodo As String, ByRef ejercicioAnterior As Integer, ByRef periodoAnterior As String)
        ejercicioAnterior = ejercicio
        ' Quarter one rolls back to the prior year's "4T" and month one to the prior year's "12M";
        ' other months step down by one, so "5M" becomes "4M".
        Select Case periodo
            Case "1T" : ejercicioAnterior = ejercicio - 1 : periodoAnterior = "4T"
            Case "2T" : periodoAnterior = "1T"
            Case "3T" : periodoAnterior = "2T"
            Case "4T" : periodoAnterior = "3T"
            Case Else
                Dim m As Integer = CInt(periodo.Replace("M", ""))
                If m = 1 Then
                    ejercicioAnterior = ejercicio - 1 : periodoAnterior = "12M"
                Else
                    periodoAnterior = (m - 1) & "M"
                End If
        End Select
    End Sub

    ' Presenta las casillas que se calculan de la contabilidad y el usuario completa el resto.
    Friend Function CalcularDesdeContabilidad(modelo As String, ejercicio As Integer, periodo As String) As DeclaracionModelo
        Dim def As DefinicionModelo = Definicion(modelo)
        ' Built fresh, so every box not written below stays unset and reads as zero.
        Dim d As New DeclaracionModelo With {.Modelo = modelo, .Ejercicio = ejercicio, .Periodo = periodo}
        Dim desde As Date, hasta As Date
        FechasPeriodo(ejercicio, periodo, desde, hasta)
        ' Query results are cached per OrigenModelo.Clave, so several rows split by rate run one
        ' query; tipoOrigen records, for each query, the rates that some row declares, for the
        ' warnings at the end.
        Dim cache As New Dictionary(Of String, DataTable)()
        Dim tipoOrigen As New Dictionary(Of String, HashSet(Of Decimal))()
        For Each f As FilaModelo In TodasLasFilas(def)
            If f.Defecto.HasValue AndAlso Not String.IsNullOrEmpty(f.Cuota) Then d.Asignar(f.Cuota, f.Defecto.Value)
            If f.Origenes IsNot Nothing Then
                ' Each entry writes its own key box from its own origin; this happens before the
                ' row's single Origen is handled and does not depend on it.
                For Each o In f.Origenes
                    d.Asignar(o.Key, EvaluarOrigen(o.Value, d, desde, hasta))
                Next
            End If
            If f.Origen Is Nothing Then Continue For
            Dim or1 = f.Origen
            ' Checked before Tipo, so a previous-period origin never runs a query.
            If or1.PeriodoAnterior Then
                d.Asignar(f.Cuota, CuotasPendientesPeriodoAnterior(modelo, ejercicio, periodo))
            ElseIf or1.Tipo <> "iva" Then
                d.Asignar(f.Cuota, EvaluarOrigen(or1, d, desde, hasta))
            Else
                Dim filas As DataTable = Nothing
                ' The first row with a given key runs the query, and later rows with the same key
                ' reuse the same DataTable.
                If Not cache.TryGetValue(or1.Clave(), filas) Then
                    filas = ConsultarOrigen(or1, desde, hasta)
                    cache(or1.Clave()) = filas
                End If
                If or1.Tipos IsNot Nothing Then
                    ' Rates are rounded to two decimals when recorded, matching how the query's
                    ' rates are rounded below.
                    If Not tipoOrigen.ContainsKey(or1.Clave()) Then tipoOrigen(or1.Clave()) = New HashSet(Of Decimal)()
                    For Each t In or1.Tipos
                        tipoOrigen(or1.Clave()).Add(Math.Round(t, 2))
                    Next
                End If
                Dim cuota As Decimal = 0, imponible As Decimal = 0
                ' Within the loop, cuota accumulates the signed base and imponible accumulates
                ' base times rate, with each row rounded to cents before it is added. For example,
                ' with Tipos {21} and rows at 21 % with 1000 and at 10 % with 200, the results are
                ' 1000 and 210.00.
                For Each fila As DataRow In filas.Rows
                    ' A null rate counts as 0 %, and rates are rounded to two decimals so that
                    ' 21.00 and 21 compare equal.
                    Dim tipo As Decimal = If(IsDBNull(fila("tipo")), 0D, Math.Round(CDec(fila("tipo")), 2))
                    If or1.Tipos Is Nothing OrElse or1.Tipos.Any(Function(t) Math.Round(t, 2) = tipo) Then
                        Dim base As Decimal = CDec(If(IsDBNull(fila("base")), 0D, fila("base"))) * or1.Signo
                        cuota += base
                        imponible += Math.Round(base * tipo / 100D, 2, MidpointRounding.AwayFromZero)
                    End If
                Next
                ' Only the summed base is rounded here; the quota sum is already exact to the cent
                ' because each part was rounded.
                cuota = Math.Round(cuota, 2, MidpointRounding.AwayFromZero)
                If or1.Valor = "base" Then
                    ' The value goes into Cuota when Cuota is not Nothing, and into Base
                    ' otherwise.
                    d.Asignar(If(f.Cuota, f.Base), cuota)
                Else
                    If Not String.IsNullOrEmpty(f.Base) Then d.Asignar(f.Base, cuota)
                    If Not String.IsNullOrEmpty(f.Cuota) Then d.Asignar(f.Cuota, imponible)
                    ' The rate box is filled only when the row covers exactly one rate and some
                    ' base was found, so empty rows leave the rate box at zero.
                    If Not String.IsNullOrEmpty(f.Tipo) AndAlso or1.Tipos IsNot Nothing AndAlso or1.Tipos.Count = 1 AndAlso cuota <> 0 Then d.Asignar(f.Tipo, or1.Tipos(0))
                End If
            End If
        Next
        ' Avisos: tipos con base que no tienen casilla en el modelo y por tanto no se declaran.
        For Each t In tipoOrigen
            For Each fila As DataRow In cache(t.Key).Rows
                Dim tipo As Decimal = If(IsDBNull(fila("tipo")), 0D, Math.Round(CDec(fila("tipo")), 2))
                Dim base As Decimal = If(IsDBNull(fila("base")), 0D, CDec(fila("base")))
                If base <> 0 AndAlso Not t.Value.Contains(tipo) Then
                    d.Avisos.Add("Hay " & FormatNumber(Math.Abs(base)) & " € de base al " & tipo.ToString("0.##") & " % que no tienen casilla en el modelo (operaciones " & t.Key.Split("|"c)(1) & "). Revise la contabilidad o añádala a mano.")
                End If
            Next
        Next
        ' Formulas run after every origin so that they see all the values fetched from the
        ' accounting tables.
        AplicarFormulas(d)
        Return d
    End Function

    Private Function EvaluarOrigen(o As OrigenModelo, d As DeclaracionModelo, desde As Date, hasta As Date) As Decimal
        Select Case o.Tipo
            Case "apuntes"
                ' Acumulado moves the start date to 1 January of desde's year while keeping the
                ' same end date.
                Dim desdeConsulta As Date = If(o.Acumulado, New Date(desde.Year, 1, 1), desde)
                Dim sql As New System.Text.StringBuilder
                ' Always one aggregate row: the summed amount, the number of distinct subjects,
                ' and the withholding worked out as importe times ret divided by 100 for each
                ' entry.
                sql.Append("SELECT SUM(ap.importe) importe, COUNT(DISTINCT a.idsujeto) perceptores, SUM(ap.importe*ap.ret/100) retencion")
                sql.Append(" FROM cont_asientos a JOIN cont_apuntes ap ON a.id=ap.idasiento JOIN cont_subcuentas s ON ap.idsubcuenta=s.id")
                sql.Append(" WHERE a.fecha BETWEEN '" & desdeConsulta.ToString("yyyy-MM-dd") & "' AND '" & hasta.ToString("yyyy-MM-dd") & "'")
                If o.OrigenAsiento IsNot Nothing AndAlso o.OrigenAsiento.Count > 0 Then
                    sql.Append(" AND a.origen IN ('" & String.Join("','", o.OrigenAsiento) & "')")
                End If
                ' Matches the model code as a substring of ap.modelos; the exclusion uses COALESCE
                ' so that entries with a null list are kept.
                If Not String.IsNullOrEmpty(o.Modelo) Then sql.Append(" AND ap.modelos LIKE '%" & o.Modelo & "%'")
                If Not String.IsNullOrEmpty(o.ModeloExcluir) Then sql.Append(" AND COALESCE(ap.modelos,'') NOT LIKE '%" & o.ModeloExcluir & "%'")
                ' Account codes act as prefixes combined with OR, so "4751" also matches every
                ' longer subaccount that starts with it.
                If o.Cuentas IsNot Nothing AndAlso o.Cuentas.Count > 0 Then sql.Append(" AND (" & String.Join(" OR ", o.Cuentas.Select(Function(c) "s.subcuenta LIKE '" & c & "%'")) & ")")
                ' Invariant culture keeps the decimal point as "." in the generated SQL whatever
                ' the machine's locale.
                If o.Ret IsNot Nothing AndAlso o.Ret.Count > 0 Then sql.Append(" AND ap.ret IN (" & String.Join(",", o.Ret.Select(Function(r) r.ToString(System.Globalization.CultureInfo.InvariantCulture))) & ")")
                If o.RetExcluir IsNot Nothing AndAlso o.RetExcluir.Count > 0 Then sql.Append(" AND ap.ret NOT IN (" & String.Join(",", o.RetExcluir.Select(Function(r) r.ToString(System.Globalization.CultureInfo.InvariantCulture))) & ")")
                Select Case o.Importe
                    Case "negativo" : sql.Append(" AND ap.importe<0")
                    Case "positivo" : sql.Append(" AND ap.importe>0")
                End Select
                Dim fila As DataRow = consultar(sql.ToString(), bdEmpresaServer).Rows(0)
                Dim col As String = If(o.Valor = "perceptores" OrElse o.Valor = "retencion", o.Valor, "importe")
                ' The SUM of an empty set comes back as DBNull and is read as 0.
                Dim v As Decimal = If(IsDBNull(fila(col)), 0D, CDec(fila(col)))
                v = If(o.Absoluto, Math.Abs(v), v * o.Signo)
                Return Math.Round(v, 2, MidpointRounding.AwayFromZero)
            ' Adds the box Casilla from every stored declaration of the same year whose period
            ' comes earlier. Each stored row is reloaded in full through CargarGuardada, so legacy
            ' rows are converted before they are read.
            Case "periodosAnteriores"
                Dim total As Decimal = 0
                AsegurarEstructura(d.Modelo)
                Dim anteriores As DataTable = consultar("SELECT * FROM " & Tabla(d.Modelo) & " WHERE ejercicio=" & d.Ejercicio, bdEmpresaServer)
                For Each fila As DataRow In anteriores.Rows
                    ' Compares on OrdenPeriodo's month scale: for "3T" (9), rows for "1T" (3) and
                    ' "2T" (6) count; for "5M" (5), "1T" counts but "2T" does not.
                    If OrdenPeriodo(fila("periodo").ToString()) >= OrdenPeriodo(d.Periodo) Then Continue For
                    Dim dec As DeclaracionModelo = CargarGuardada(d.Modelo, fila, d.Ejercicio, fila("periodo").ToString())
                    Dim valor As Decimal = dec.Valor(o.Casilla)
                    If o.SoloPositivos AndAlso valor < 0 Then Continue For
                    total += valor
                Next
                Return total
            Case Else
                Throw New ApplicationException("Origen desconocido en la definición del modelo " & d.Modelo & ": " & o.Tipo)
        End Select
    End Function

    ''' <summary>
    ''' Quarters map to their last month so that quarterly and monthly periods share one ordering,
    ''' e.g. "2T" is 6 and "7M" is 7; unparsable text gives 0, which sorts before every real period.
    ''' </summary>
    Private Function OrdenPeriodo(periodo As String) As Integer
        Select Case periodo
            Case "1T" : Return 3
            Case "2T" : Return 6
            Case "3T" : Return 9
            Case "4T" : Return 12
            Case Else
                Dim m As Integer
                If Integer.TryParse(periodo.Replace("M", ""), m) Then Return m
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Returns one row per rate with the summed amount, limited to entries flagged basecalculo=1
    ''' whose modelos list contains "303", whatever model is being calculated.
    ''' </summary>
    Private Function ConsultarOrigen(o As OrigenModelo, desde As Date, hasta As Date) As DataTable
        Dim campo As String = If(o.Agrupar = "re", "ap.re", "ap.iva")
        Dim sql As New System.Text.StringBuilder
        sql.Append("SELECT " & campo & " tipo, SUM(ap.importe) base")
        sql.Append(" FROM cont_asientos a JOIN cont_apuntes ap ON a.id=ap.idasiento")
        sql.Append(" WHERE a.fecha BETWEEN '" & desde.ToString("yyyy-MM-dd") & "' AND '" & hasta.ToString("yyyy-MM-dd") & "'")
        sql.Append(" AND ap.basecalculo=1 AND ap.modelos LIKE '%303%'")
        If o.Operaciones IsNot Nothing AndAlso o.Operaciones.Count > 0 Then
            sql.Append(" AND ap.idtipooperacion IN (" & String.Join(",", o.Operaciones) & ")")
        End If
        Select Case o.Importe
            Case "negativo" : sql.Append(" AND ap.importe<0")
            Case "positivo" : sql.Append(" AND ap.importe>0")
        End Select
        Select Case o.Inmovilizado
            Case "si" : sql.Append(" AND ap.idinmobilizado<>0")
            Case "no" : sql.Append(" AND ap.idinmobilizado=0")
        End Select
        ' Surcharge grouping leaves out entries without a surcharge rate, so no 0 % surcharge
        ' group appears.
        If o.Agrupar = "re" Then sql.Append(" AND ap.re<>0")
        sql.Append(" GROUP BY " & campo)
        Return consultar(sql.ToString(), bdEmpresaServer)
    End Function

    ' Casilla 87 de la declaración del periodo anterior más, si fue complementaria
    ' con resultado negativo, el importe de ese resultado.
    Friend Function CuotasPendientesPeriodoAnterior(m As String, ejercicio As Integer, periodo As String) As Decimal
        Dim ejercicioAnterior As Integer, periodoPrevio As String = ""
        ' Moves back one period, crossing into the previous year for the first quarter or month.
        PeriodoAnterior(ejercicio, periodo, ejercicioAnterior, periodoPrevio)
        AsegurarEstructura(m)
        ' Takes the most recent stored row for that period and ignores older duplicates.
        Dim anterior As DataTable = consultar("SELECT * FROM " & Tabla(m) & " WHERE ejercicio=" & ejercicioAnterior & " AND " & FiltroPeriodo(periodoPrevio) & " ORDER BY id DESC", bdEmpresaServer)
        ' With no declaration for the previous period nothing is carried over.
        If anterior.Rows.Count = 0 Then Return 0
        Dim d As DeclaracionModelo = CargarGuardada(m, anterior.Rows(0), ejercicioAnterior, periodoPrevio)
        Dim suma As Decimal = d.Valor("87")
        ' For example, a previous box "87" of 100 with type "C" and a result of -50 adds up to
        ' 150.
        If d.TipoDeclaracion = "C" AndAlso d.Resultado < 0 Then suma += Math.Abs(d.Resultado)
        Return suma
    End Function

#End Region

#Region "Fórmulas de la definición"

    ' Calcula las casillas-fórmula y ajusta la forma de ingreso del resultado;
    ' se repite (hasta tres veces) mientras cambie el tipo de declaración.
    Friend Sub AplicarFormulas(d As DeclaracionModelo)
        ' Formulas can read the declaration type through devolucion(), and the allowed type
        ' depends on the result formulas produce, so both steps repeat until the type stops
        ' changing or three rounds have run.
        For n As Integer = 1 To 3
            Dim tipoAntes As String = d.TipoDeclaracion
            AplicarFormulasUnaVez(d)
            AjustarTipoDeclaracion(d)
            If d.TipoDeclaracion = tipoAntes Then Exit For
        Next
    End Sub

    ''' <summary>
    ''' Builds both row lists once, then repeats passes until nothing changes or 20 passes have run.
    ''' </summary>
    Private Sub AplicarFormulasUnaVez(d As DeclaracionModelo)
        ' Fórmulas
        Dim conFormula As List(Of FilaModelo) = TodasLasFilas(Definicion(d.Modelo)).Where(Function(f) Not String.IsNullOrEmpty(f.Formula) AndAlso Not String.IsNullOrEmpty(f.Cuota)).ToList()
        ' Límites (mínimo y máximo) de las casillas de cuota
        Dim conLimites As List(Of FilaModelo) = TodasLasFilas(Definicion(d.Modelo)).Where(Function(f) (Not String.IsNullOrEmpty(f.Minimo) OrElse Not String.IsNullOrEmpty(f.Maximo)) AndAlso Not String.IsNullOrEmpty(f.Cuota)).ToList()
        Dim n As Integer = 1
        Do
            Dim cambio As Boolean = False
            For Each f As FilaModelo In conFormula
                Dim casilla As String = NormalizarCasilla(f.Cuota)
                ' Manual boxes keep the user's value here, but the limit check below still clamps
                ' them.
                If d.Manuales.Contains(casilla) Then Continue For
                ' A new evaluator reads the current values, so a formula sees results written
                ' earlier in the same pass; rows that depend on later rows settle on a following
                ' pass.
                Dim valor As Decimal = Math.Round(New EvaluadorFormula(f.Formula, d).Evaluar(), 2, MidpointRounding.AwayFromZero)
                If d.Valor(casilla) <> valor Then
                    d.Asignar(casilla, valor)
                    cambio = True
                End If
            Next
            ' Both limits are compared with the value before clamping, and the minimum is applied
            ' last: a value of 50 with maximum 40 and minimum 60 ends at 60.
            For Each f As FilaModelo In conLimites
                Dim casilla As String = NormalizarCasilla(f.Cuota)
                Dim valor As Decimal = d.Valor(casilla)
                Dim ajustado As Decimal? = Nothing
                If Not String.IsNullOrEmpty(f.Maximo) Then
                    Dim maximo As Decimal = Math.Round(New EvaluadorFormula(f.Maximo, d).Evaluar(), 2, MidpointRounding.AwayFromZero)
                    If valor > maximo Then ajustado = maximo
                End If
                If Not String.IsNullOrEmpty(f.Minimo) Then
                    Dim minimo As Decimal = Math.Round(New EvaluadorFormula(f.Minimo, d).Evaluar(), 2, MidpointRounding.AwayFromZero)
                    If valor < minimo Then ajustado = minimo
                End If
                ' A clamp counts as a change so that formulas depending on this box run again;
                ' only manual boxes get a warning, because they are the ones the user typed.
                If ajustado IsNot Nothing Then
                    d.Asignar(casilla, ajustado.Value)
                    cambio = True
                    If d.Manuales.Contains(casilla) Then
                        Dim aviso As String = "La casilla [" & casilla & "] se ha ajustado a " & FormatNumber(ajustado.Value) & " (límite permitido por la AEAT)."
                        If Not d.Avisos.Contains(aviso) Then d.Avisos.Add(aviso)
                    End If
                End If
            Next
            ' Stops as soon as a full pass leaves every box as it was.
            If Not cambio Then Exit Do
            n += 1
        Loop While n <= 20
    End Sub

    Friend Sub AjustarTipoDeclaracion(d As DeclaracionModelo)
        Dim permitidas As List(Of String) = FormasDePago(d)
        ' A type the result still allows is kept; otherwise the first allowed type replaces it,
        ' which fills the empty initial type.
        If Not permitidas.Contains(d.TipoDeclaracion) Then d.TipoDeclaracion = permitidas(0)
    End Sub

    Friend Function FormasDePago(d As DeclaracionModelo) As List(Of String)
        ' Classifies the result as positive, negative or zero and uses the definition's list for
        ' that case when it exists and is not empty.
        Dim situacion As String = If(d.Resultado > 0, "positivo", If(d.Resultado < 0, "negativo", "cero"))
        Dim formas As Dictionary(Of String, List(Of String)) = Definicion(d.Modelo).FormasPago
        Dim permitidas As List(Of String) = Nothing
        If formas IsNot Nothing AndAlso formas.TryGetValue(situacion, permitidas) AndAlso permitidas IsNot Nothing AndAlso permitidas.Count > 0 Then Return permitidas
        If d.Resultado <= 0 Then
            ' Fallback lists: a result of zero allows "N", a negative result allows "C" or "D",
            ' and a positive one allows "U" or "I".
            Return If(d.Resultado >= 0, New List(Of String) From {"N"}, New List(Of String) From {"C", "D"})
        End If
        Return New List(Of String) From {"U", "I"}
    End Function

#End Region

#Region "Presentadas almacenadas"

    Private Sub AsegurarEstructura(m As String)
        ' The check is remembered for each bdEmpresaServer value and model, so moving to another
        ' database value checks the schema again.
        If _estructuraRevisada.Contains(bdEmpresaServer & "|" & m) Then Exit Sub
        For Each sql As String In {
            "CREATE TABLE IF NOT EXISTS " & Tabla(m) & " (id INT(11) NOT NULL AUTO_INCREMENT, ejercicio INT(17), periodo VARCHAR(5), PRIMARY KEY (id))",
            "CREATE TABLE IF NOT EXISTS " & Tabla(m) & "_casillas (id INT(11) NOT NULL AUTO_INCREMENT, idmodelo INT(11) DEFAULT 0, casilla VARCHAR(5) DEFAULT '', valor DECIMAL(17,2) DEFAULT 0, manual BOOLEAN DEFAULT False, PRIMARY KEY (id), INDEX idx_idmodelo (idmodelo))",
            "ALTER TABLE " & Tabla(m) & " MODIFY COLUMN periodo VARCHAR(5)",
            "ALTER TABLE " & Tabla(m) & " ADD COLUMN tipoDeclaracion VARCHAR(1) DEFAULT ''",
            "ALTER TABLE " & Tabla(m) & " ADD COLUMN iban VARCHAR(34) DEFAULT ''",
            "ALTER TABLE " & Tabla(m) & " ADD COLUMN version VARCHAR(10) DEFAULT ''"}
            ' Each statement runs on its own and any error is ignored, so a table or column that
            ' already exists does not stop the later steps.
            Try
                execSql(sql, bdEmpresaServer)
            Catch
                ' ya existe
            End Try
        Next
        _estructuraRevisada.Add(bdEmpresaServer & "|" & m)
    End Sub

    Private Function FiltroPeriodo(periodo As String) As String
        ' A three-character monthly period also matches its two-digit form: "10M" finds rows
        ' stored as "10M" or "10"; "3M" matches only "3M".
        If periodo.Length = 3 AndAlso periodo.EndsWith("M") Then
            Return "(periodo='" & periodo & "' OR periodo='" & periodo.Substring(0, 2) & "')"
        End If
        Return "periodo='" & periodo & "'"
    End Function

    Friend Function CargarPresentada(m As String, ejercicio As Integer, periodo As String) As DeclaracionModelo
        AsegurarEstructura(m)
        ' Several rows can exist for one period, and the newest id is the one used.
        Dim presentadas As DataTable = consultar("SELECT * FROM " & Tabla(m) & " WHERE ejercicio=" & ejercicio & " AND " & FiltroPeriodo(periodo) & " ORDER BY id DESC", bdEmpresaServer)
        If presentadas.Rows.Count = 0 Then Return Nothing
        Dim fila As DataRow = presentadas.Rows(0)
        ' A row that has a version but no box rows is deleted and Nothing is returned, so the
        ' caller falls back to calculating; rows without a version go on to the legacy reading in
        ' CargarGuardada.
        If presentadas.Columns.Contains("version") AndAlso fila("version").ToString() <> "" AndAlso
           CInt(consultar("SELECT COUNT(*) n FROM " & Tabla(m) & "_casillas WHERE idmodelo=" & fila("id"), bdEmpresaServer).Rows(0)("n")) = 0 Then
            ' Versión incompatible (sin casillas): se borra y se vuelve a calcular con la contabilidad.
            execSql("DELETE FROM " & Tabla(m) & " WHERE id=" & fila("id"), bdEmpresaServer)
            Return Nothing
        End If
        Return CargarGuardada(m, presentadas.Rows(0), ejercicio, periodo)
    End Function

    ' Las declaraciones guardadas con una versión anterior de la 303 tienen los tipos de
    ' IVA en otras casillas: se recolocan, por porcentaje, en las de la definición vigente.
    Private Sub ReordenarTiposAntiguos303(d As DeclaracionModelo)
        ' Legacy 303 layout: three triples of base, rate and quota boxes for the IVA group and
        ' three for the surcharge group.
        Dim apartados As New Dictionary(Of String, String()()) From {
            {"iva", {New String() {"01", "02", "03"}, New String() {"04", "05", "06"}, New String() {"07", "08", "09"}}},
            {"re", {New String() {"16", "17", "18"}, New String() {"19", "20", "21"}, New String() {"22", "23", "24"}}}}
        For Each apartado In apartados
            ' Maps each rate to the current row that declares exactly that one rate and has a rate
            ' box in this group; if two rows share a rate, the later row wins.
            Dim fila As New Dictionary(Of Decimal, FilaModelo)
            For Each f As FilaModelo In TodasLasFilas(Definicion(d.Modelo))
                If f.Origen IsNot Nothing AndAlso f.Origen.Tipos IsNot Nothing AndAlso f.Origen.Tipos.Count = 1 AndAlso Not String.IsNullOrEmpty(f.Tipo) AndAlso String.Equals(f.Origen.Agrupar, apartado.Key, StringComparison.OrdinalIgnoreCase) Then
                    fila(Math.Round(f.Origen.Tipos(0), 2)) = f
                End If
            Next
            Dim datos As New List(Of Decimal()) ' base, porcentaje, cuota de las casillas de la versión antigua
            For Each ids As String() In apartado.Value
                ' Every old triple is read before any box is changed, so the writes below cannot
                ' affect the values being moved.
                datos.Add({d.Valor(ids(0)), d.Valor(ids(1)), d.Valor(ids(2))})
            Next
            Dim tipos As New List(Of Decimal())
            Dim filas As New List(Of FilaModelo)
            For i As Integer = 0 To apartado.Value.Length - 1
                Dim valores As Decimal() = datos(i)
                ' Triples with neither base nor quota are left alone.
                If valores(0) = 0 AndAlso valores(2) = 0 Then Continue For
                Dim actual As FilaModelo = Nothing
                ' When no current row has that rate, the warning is added and the amounts stay in
                ' their old boxes.
                If Not fila.TryGetValue(Math.Round(valores(1), 2), actual) Then
                    d.Avisos.Add("Declaración guardada con la versión anterior: hay importes al " & valores(1).ToString("0.##") & " % en las casillas [" & apartado.Value(i)(0) & "]-[" & apartado.Value(i)(2) & "] que no corresponden a ese tipo en el modelo actual.")
                    Continue For
                End If
                ' Old boxes are cleared before any new boxes are written; clearing after writing
                ' would wipe values that land in boxes another old triple used, such as moving 21
                ' % into "07"-"09" while the old 10 % sat there.
                For Each ca As String In apartado.Value(i)
                    d.Asignar(ca, 0D)
                Next
                tipos.Add(valores)
                filas.Add(actual)
            Next
            For i As Integer = 0 To tipos.Count - 1
                ' Base and quota are added to the target, so two old triples with the same rate
                ' are summed, while the rate box is simply overwritten.
                d.Asignar(filas(i).Base, d.Valor(filas(i).Base) + tipos(i)(0))
                d.Asignar(filas(i).Tipo, tipos(i)(1))
                d.Asignar(filas(i).Cuota, d.Valor(filas(i).Cuota) + tipos(i)(2))
            Next
        Next
    End Sub

    Private Function CargarGuardada(m As String, fila As DataRow, ejercicio As Integer, periodo As String) As DeclaracionModelo
        ' Header columns are read only when the table has them, so tables created before those
        ' columns existed still load.
        Dim d As New DeclaracionModelo With {.Modelo = m, .Ejercicio = ejercicio, .Periodo = periodo, .IdModelo = CInt(fila("id"))}
        If fila.Table.Columns.Contains("tipoDeclaracion") Then d.TipoDeclaracion = fila("tipoDeclaracion").ToString()
        If fila.Table.Columns.Contains("iban") Then d.Iban = fila("iban").ToString()
        Dim casillas As DataTable = consultar("SELECT casilla, valor, manual FROM " & Tabla(m) & "_casillas WHERE idmodelo=" & d.IdModelo, bdEmpresaServer)
        ' Current format: one row per box, with a manual flag that is normalised before it goes
        ' into Manuales.
        If casillas.Rows.Count > 0 Then
            For Each c As DataRow In casillas.Rows
                d.Asignar(c("casilla").ToString(), CDec(c("valor")))
                If Not IsDBNull(c("manual")) AndAlso CBool(c("manual")) Then d.Manuales.Add(NormalizarCasilla(c("casilla").ToString()))
            Next
        Else
            ' Versión anterior: columnas casilla1..200 de la tabla del modelo.
            For n As Integer = 1 To 200
                Dim col As String = "casilla" & n
                ' Legacy format: each non-zero column casilla1 to casilla200 becomes the box with
                ' that number.
                If fila.Table.Columns.Contains(col) AndAlso Not IsDBNull(fila(col)) AndAlso CDec(fila(col)) <> 0 Then d.Asignar(n.ToString(), CDec(fila(col)))
            Next
            ' Models other than 303 get only "I" for a positive result or "N" otherwise, and no
            ' further mapping.
            If m <> "303" Then
                Dim resultadoAntiguo As Decimal = d.Resultado
                d.TipoDeclaracion = If(resultadoAntiguo > 0, "I", "N")
                Return d
            End If
            ' La 303 sufrió cambios de formato entre versiones; se alinea con la vigente.
            ReordenarTiposAntiguos303(d)
            ' A non-zero legacy "67" is copied into both "110" and "78".
            If d.Valor("67") <> 0 Then
                d.Asignar("110", d.Valor("67"))
                d.Asignar("78", d.Valor("67"))
            End If
            ' Select Case True picks the first case that holds: a non-zero "72" sets type "C" and
            ' writes "71" as its negative absolute value, so 300 becomes -300; "73" does the same
            ' with "D".
            Select Case True
                Case d.Valor("72") <> 0
                    d.TipoDeclaracion = "C"
                    d.Asignar("71", -Math.Abs(d.Valor("72")))
                Case d.Valor("73") <> 0
                    d.TipoDeclaracion = "D"
                    d.Asignar("71", -Math.Abs(d.Valor("73")))
                Case d.Valor("71") > 0
                    d.TipoDeclaracion = "I"
                Case Else
                    d.TipoDeclaracion = "N"
            End Select
        End If
        Return d
    End Function

    Friend Function GuardarPresentada(d As DeclaracionModelo) As Integer
        Dim m As String = d.Modelo
        AsegurarEstructura(m)
        ' Reuses the newest row for the period when one exists and inserts a row only when none
        ' does.
        Dim existente As DataTable = consultar("SELECT id FROM " & Tabla(m) & " WHERE ejercicio=" & d.Ejercicio & " AND " & FiltroPeriodo(d.Periodo) & " ORDER BY id DESC", bdEmpresaServer)
        If existente.Rows.Count = 0 Then
            ' Single quotes are removed from the IBAN, and the definition's version is stored so
            ' that CargarPresentada can tell formats apart.
            execSql("INSERT INTO " & Tabla(m) & " (ejercicio, periodo, tipoDeclaracion, iban, version) VALUES (" & d.Ejercicio & ", '" & d.Periodo & "', '" & d.TipoDeclaracion & "', '" & d.Iban.Replace("'", "") & "', '" & Definicion(m).Version & "')", bdEmpresaServer)
            ' The new id is taken as the highest id for that year and period.
            Dim nuevoId = consultar("SELECT MAX(id) id FROM " & Tabla(m) & " WHERE ejercicio=" & d.Ejercicio & " AND " & FiltroPeriodo(d.Periodo), bdEmpresaServer).Rows(0)("id")
            If IsDBNull(nuevoId) Then Throw New ApplicationException("No se ha podido crear el registro del modelo " & m & " (" & d.Periodo & "/" & d.Ejercicio & ").")
            d.IdModelo = CInt(nuevoId)
        Else
            d.IdModelo = CInt(existente.Rows(0)("id"))
            ' The period is rewritten, so a row found under "10" is stored from now on as "10M".
            execSql("UPDATE " & Tabla(m) & " SET periodo='" & d.Periodo & "', tipoDeclaracion='" & d.TipoDeclaracion & "', iban='" & d.Iban.Replace("'", "") & "', version='" & Definicion(m).Version & "' WHERE id=" & d.IdModelo, bdEmpresaServer)
        End If
        ' Box rows are replaced as a set: deleted, then inserted again from Valores in one
        ' statement.
        execSql("DELETE FROM " & Tabla(m) & "_casillas WHERE idmodelo=" & d.IdModelo, bdEmpresaServer)
        Dim valores As New List(Of String)
        For Each v As KeyValuePair(Of String, Decimal) In d.Valores
            ' Zero values are skipped unless the box is manual, so a manual zero keeps its flag
            ' when reloaded.
            If v.Value <> 0 OrElse d.Manuales.Contains(v.Key) Then
                valores.Add("(" & d.IdModelo & ", '" & v.Key & "', " & v.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", " & If(d.Manuales.Contains(v.Key), "1", "0") & ")")
            End If
        Next
        If valores.Count > 0 Then
            execSql("INSERT INTO " & Tabla(m) & "_casillas (idmodelo, casilla, valor, manual) VALUES " & String.Join(", ", valores), bdEmpresaServer)
        End If
        GuardarColumnasAntiguas(d)
        ' Runs after the box rows are stored, and only for definitions with Asiento set.
        If Definicion(m).Asiento Then GenerarAsiento(d)
        Return d.IdModelo
    End Function

    ' Mantiene al día las columnas casilla1..200 que tenga la tabla del modelo
    ' (formato de versiones anteriores).
    Private Sub GuardarColumnasAntiguas(d As DeclaracionModelo)
        Dim m As String = d.Modelo
        ' Writes every legacy column the table has, including zeros; for 303 the columns "67",
        ' "72" and "73" are filled in reverse of CargarGuardada's mapping. Any error is swallowed
        ' so that saving still succeeds.
        Try
            Dim columnas As DataColumnCollection = consultar("SELECT * FROM " & Tabla(m) & " WHERE id=" & d.IdModelo, bdEmpresaServer).Columns
            Dim sets As New List(Of String)
            For n As Integer = 1 To 200
                Dim col As String = "casilla" & n
                If Not columnas.Contains(col) Then Continue For
                Dim v As Decimal = d.Valor(n.ToString())
                If m = "303" Then
                    Select Case n
                        Case 67 : v = d.Valor("78")
                        ' "72" gets the absolute result only for type "C", so a result of -300 is
                        ' stored as 300; "73" works the same way for "D".
                        Case 72 : v = If(d.TipoDeclaracion = "C", Math.Abs(d.Resultado), 0D)
                        Case 73 : v = If(d.TipoDeclaracion = "D", Math.Abs(d.Resultado), 0D)
                    End Select
                End If
                sets.Add(col & "=" & v.ToString(System.Globalization.CultureInfo.InvariantCulture))
            Next
            If sets.Count > 0 Then execSql("UPDATE " & Tabla(m) & " SET " & String.Join(", ", sets) & " WHERE id=" & d.IdModelo, bdEmpresaServer)
        Catch ex As Exception
            ' las columnas antiguas son opcionales: un fallo aquí no impide guardar
        End Try
    End Sub

    Friend Sub EliminarPresentada(m As String, ejercicio As Integer, periodo As String)
        AsegurarEstructura(m)
        ' Every stored row for the period is removed, together with its box rows and any
        ' accounting entry whose origin text is "Modelo " followed by the model code.
        For Each fila As DataRow In consultar("SELECT id FROM " & Tabla(m) & " WHERE ejercicio=" & ejercicio & " AND " & FiltroPeriodo(periodo), bdEmpresaServer).Rows
            execSql("DELETE FROM " & Tabla(m) & "_casillas WHERE idmodelo=" & fila("id"), bdEmpresaServer)
            execSql("DELETE FROM cont_apuntes WHERE idasiento IN (SELECT id FROM cont_asientos WHERE origen='Modelo " & m & "' AND idorigen=" & fila("id") & ")", bdEmpresaServer)
            execSql("DELETE FROM cont_asientos WHERE origen='Modelo " & m & "' AND idorigen=" & fila("id"), bdEmpresaServer)
            execSql("DELETE FROM " & Tabla(m) & " WHERE id=" & fila("id"), bdEmpresaServer)
        Next
    End Sub

#End Region

#Region "Asiento contable (solo modelos con «Asiento»)"

    Private Sub GenerarAsiento(d As DeclaracionModelo)
        ' Any earlier entry for this declaration is deleted first, so saving again replaces it
        ' rather than adding another.
        execSql("DELETE FROM cont_apuntes WHERE idasiento IN (SELECT id FROM cont_asientos WHERE origen='Modelo 303' AND idorigen=" & d.IdModelo & ")", bdEmpresaServer)
        execSql("DELETE FROM cont_asientos WHERE origen='Modelo 303' AND idorigen=" & d.IdModelo, bdEmpresaServer)
        ' No entry is created when both "27" and "45" are zero.
        If d.Valor("27") = 0 AndAlso d.Valor("45") = 0 Then Exit Sub
        Dim idActividad As Integer = 0
        ' Uses the first activity flagged as principal, or 0 when there is none.
        For Each fila As DataRow In cargarActividades(False).Rows
            If CBool(fila("principal")) Then idActividad = CInt(fila("id")) : Exit For
        Next
        Dim desde As Date, hasta As Date
        FechasPeriodo(d.Ejercicio, d.Periodo, desde, hasta)
        ' The entry is dated on the last day of the period.
        execSql("INSERT INTO cont_asientos (fecha, origen, idorigen, idactividad) VALUES ('" & hasta.ToString("yyyy-MM-dd") & "', 'Modelo 303', " & d.IdModelo & ", " & idActividad & ")", bdEmpresaServer)
        ' The new entry's id is taken as the highest id carrying this origin and declaration id.
        Dim idAsiento As Integer = CInt(consultar("SELECT MAX(id) id FROM cont_asientos WHERE origen='Modelo 303' AND idorigen=" & d.IdModelo, bdEmpresaServer).Rows(0)("id"))
        Dim concepto As String = "Modelo 303 " & d.Periodo & "/" & d.Ejercicio
        ' For example, "27"=2100, "45"=1000, "78"=0 and a result of 1100 give +2100 on 477, -1000
        ' on 472 and -1100 on 475; a negative result is posted to 470 instead.
        Apunte(idAsiento, "477", concepto, d.Valor("27"))
        Apunte(idAsiento, "472", concepto, -d.Valor("45"))
        Apunte(idAsiento, "470", concepto, -d.Valor("78"))
        If d.Resultado <> 0 Then Apunte(idAsiento, If(d.Resultado < 0, "470", "475"), concepto, -d.Resultado)
    End Sub

    Private Sub Apunte(idAsiento As Integer, cuenta As String, concepto As String, importe As Decimal)
        ' Zero amounts produce no line.
        If importe = 0 Then Exit Sub
        Dim cuentaFormateada As String = formatoCuentaContable(cuenta)
        Dim subcuenta As DataTable = consultar("SELECT id FROM cont_subcuentas WHERE subcuenta='" & cuentaFormateada & "'", bdEmpresaServer)
        ' When the subaccount is missing, the user is asked to create it; if they decline, or it
        ' still does not exist after the dialog, that single line is skipped and the rest of the
        ' entry is still posted.
        If subcuenta.Rows.Count = 0 Then
            If MsgBox("No existe la subcuenta " & cuentaFormateada & " para el asiento del modelo 303. ¿Desea crearla?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Modelo 303") = MsgBoxResult.No Then Exit Sub
            With frmEditarSubCuenta
                .txtSubCuenta.Text = cuentaFormateada
                .ShowDialog()
            End With
            subcuenta = consultar("SELECT id FROM cont_subcuentas WHERE subcuenta='" & cuentaFormateada & "'", bdEmpresaServer)
            If subcuenta.Rows.Count = 0 Then Exit Sub
        End If
        execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe) VALUES (" & idAsiento & ", " & subcuenta.Rows(0)("id") & ", '" & concepto & "', '" & importe.ToString(System.Globalization.CultureInfo.InvariantCulture) & "')", bdEmpresaServer)
    End Sub

#End Region

#Region "Validación"

    Friend Function Validar(d As DeclaracionModelo) As List(Of String)
        Dim errores As New List(Of String)
        For Each pagina In Definicion(d.Modelo).Fichero.Paginas
            For Each c In pagina.Campos
                ' Only fields of type "Num" that are linked to a box are checked; "N" fields can
                ' hold negatives, which Importe writes with an "N" prefix.
                If Not String.IsNullOrEmpty(c.Casilla) AndAlso c.Tipo = "Num" AndAlso d.Valor(c.Casilla) < 0 Then
                    errores.Add("La casilla [" & NormalizarCasilla(c.Casilla) & "] no puede ser negativa (" & FormatNumber(d.Valor(c.Casilla)) & ").")
                End If
            Next
        Next
        If d.TipoDeclaracion = "U" OrElse d.TipoDeclaracion = "D" Then
            ' Direct debit or refund needs at least 15 characters of IBAN once spaces are removed.
            If d.Iban.Replace(" ", "").Length < 15 Then
                errores.Add("Para " & If(d.TipoDeclaracion = "U", "domiciliar el ingreso", "solicitar la devolución") & " hay que indicar el IBAN.")
            End If
        End If
        ' A refund outside "4T" or "12M" is rejected unless the declaration's Redeme flag is set.
        If d.TipoDeclaracion = "D" AndAlso Not d.UltimoPeriodo AndAlso Not d.Redeme Then
            errores.Add("La devolución solo se puede pedir en el último periodo (4T o diciembre), salvo inscritos en el REDEME.")
        End If
        Return errores
    End Function

#End Region

#Region "Maquetación del fichero de texto"

    ' Construye el fichero de texto que se sube en Certificación y Presentación Telemática (Sede).
    Friend Function GenerarFichero(d As DeclaracionModelo, nif As String, nombre As String, Optional apellidos As String = "", Optional nombrePila As String = "") As String
        Dim def As DefinicionModelo = Definicion(d.Modelo)
        Dim ejercicio As String = d.Ejercicio.ToString()
        Dim periodo As String = d.PeriodoAeat
        Dim versionElreLix As String = frmPrincipal.lbVersion.Text.Replace("Version:", "").Trim()
        Dim txt As New System.Text.StringBuilder
        ' Opening tag made of model, "0", year, AEAT period and "0000": 303 for 2024 "1T" gives
        ' "<T303020241T0000>"; the closing tag repeats it with "</T".
        txt.Append("<T" & d.Modelo & "0" & ejercicio & periodo & "0000>")
        ' AUX block: 70 spaces, the version text as a 4-character numeric field, 4 spaces, the
        ' developer NIF in 9 characters and 213 spaces.
        txt.Append("<AUX>")
        txt.Append(New String(" "c, 70))
        txt.Append(Ajustar(versionElreLix, 4, "Num"))
        txt.Append(New String(" "c, 4))
        txt.Append(Ajustar(def.Fichero.Cabecera.NifDesarrollador, 9, "An"))
        txt.Append(New String(" "c, 213))
        txt.Append("</AUX>")
        For Each pagina In def.Fichero.Paginas
            ' Each page starts as spaces and every field is copied at Pos-1, cut to Lon; later
            ' fields overwrite overlapping ones, and a field running past Longitud makes CopyTo
            ' throw.
            Dim cadena As Char() = New String(" "c, pagina.Longitud).ToCharArray()
            For Each c In pagina.Campos
                Dim valor As String = ValorCampo(c, d, nif, nombre, apellidos, nombrePila)
                valor.CopyTo(0, cadena, c.Pos - 1, Math.Min(valor.Length, c.Lon))
            Next
            txt.Append(cadena)
        Next
        txt.Append("</T" & d.Modelo & "0" & ejercicio & periodo & "0000>")
        Return txt.ToString()
    End Function

    Private Function ValorCampo(c As CampoModelo, d As DeclaracionModelo, nif As String, nombre As String, apellidos As String, nombrePila As String) As String
        If Not String.IsNullOrEmpty(c.Casilla) Then
            ' Integer boxes drop the sign and round to units with Math.Round's default
            ' half-to-even rule, so 2.5 becomes 2 and 3.5 becomes 4.
            If Definicion(d.Modelo).CasillasEnteras.Contains(NormalizarCasilla(c.Casilla)) Then
                Return Ajustar(Convert.ToInt64(Math.Round(Math.Abs(d.Valor(c.Casilla)), 0)).ToString(), c.Lon, "Num")
            End If
            Return Importe(d.Valor(c.Casilla), c.Lon, c.Tipo)
        End If
        If Not String.IsNullOrEmpty(c.Dato) Then
            Select Case c.Dato
                Case "tipoDeclaracion" : Return Ajustar(d.TipoDeclaracion, c.Lon, "An")
                ' Always one character, whatever Lon says.
                Case "redeme" : Return If(d.Redeme, "1", "2")
                Case "nif" : Return Ajustar(nif.ToUpperInvariant(), c.Lon, "An")
                Case "nombre" : Return Ajustar(TextoAeat(nombre), c.Lon, "An")
                Case "apellidos" : Return Ajustar(TextoAeat(apellidos), c.Lon, "An")
                Case "nombrePila" : Return Ajustar(TextoAeat(nombrePila), c.Lon, "An")
                Case "ejercicio" : Return Ajustar(d.Ejercicio.ToString(), c.Lon, "Num")
                Case "periodo" : Return Ajustar(d.PeriodoAeat, c.Lon, "An")
                ' Marked "X" only for type "N" when both "27" and "45" are zero.
                Case "sinActividad" : Return Ajustar(If(d.TipoDeclaracion = "N" AndAlso d.Valor("27") = 0 AndAlso d.Valor("45") = 0, "X", ""), c.Lon, "An")
                Case "iban" : Return Ajustar(If(d.TipoDeclaracion = "U" OrElse d.TipoDeclaracion = "D", d.Iban.Replace(" ", "").ToUpperInvariant(), ""), c.Lon, "An")
                ' "0" unless a refund is requested; for a refund, "1" when the IBAN starts with ES
                ' and "2" otherwise.
                Case "marcaSepa" : Return If(d.TipoDeclaracion <> "D", "0", If(d.Iban.Replace(" ", "").ToUpperInvariant().StartsWith("ES"), "1", "2"))
                Case Else
                    Throw New ApplicationException("Dato desconocido en la definición del modelo " & d.Modelo & ": " & c.Dato)
            End Select
        End If
        If c.Valor IsNot Nothing Then
            Dim valor As String = c.Valor
            ' A per-period value replaces the default, and for the last period ValorUltimoPeriodo
            ' takes precedence over both.
            If c.ValorPeriodos IsNot Nothing AndAlso c.ValorPeriodos.ContainsKey(d.PeriodoAeat) Then valor = c.ValorPeriodos(d.PeriodoAeat)
            If d.UltimoPeriodo AndAlso c.ValorUltimoPeriodo IsNot Nothing Then valor = c.ValorUltimoPeriodo
            Return Ajustar(valor, c.Lon, c.Tipo)
        End If
        ' Fields with no source are blank for "An" and zero-filled for every other type.
        Return If(c.Tipo = "An", New String(" "c, c.Lon), New String("0"c, c.Lon))
    End Function

    Private Function Importe(valor As Decimal, longitud As Integer, tipo As String) As String
        ' Works in cents on the absolute value with halves rounded away from zero: -12.345 becomes
        ' 1235.
        Dim n As Long = Convert.ToInt64(Math.Round(Math.Abs(valor) * 100D, 0, MidpointRounding.AwayFromZero))
        ' Only type "N" keeps a negative sign, as a leading "N" followed by one digit fewer; every
        ' other type writes the magnitude alone. Text longer than the width is not cut here, and
        ' GenerarFichero then keeps only its leftmost Lon characters.
        If valor < 0 AndAlso tipo = "N" Then Return "N" & n.ToString().PadLeft(longitud - 1, "0"c)
        Return n.ToString().PadLeft(longitud, "0"c)
    End Function

    Private Function Ajustar(texto As String, longitud As Integer, tipo As String) As String
        If texto Is Nothing Then texto = ""
        If tipo = "An" Then
            ' Text fields keep their left part and pad with spaces: "AB" at width 4 becomes "AB
            ' ".
            Return If(texto.Length > longitud, texto.Substring(0, longitud), texto.PadRight(longitud))
        End If
        ' Numeric fields keep their rightmost characters and pad with zeros: "12345" at width 3
        ' becomes "345", and "7" becomes "007".
        Return If(texto.Length > longitud, texto.Substring(texto.Length - longitud), texto.PadLeft(longitud, "0"c))
    End Function

    ' Texto permitido por la AEAT: mayúsculas, cifras, Ñ y Ç; las letras acentuadas
    ' pierden el acento y cualquier otro carácter pasa a espacio.
    Friend Function TextoAeat(texto As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In (If(texto, "")).ToUpperInvariant()
            If c = "Ñ"c OrElse c = "Ç"c Then sb.Append(c) : Continue For
            ' The first character of the FormD decomposition is the letter without its accent, so
            ' "É" becomes "E"; anything that is not a letter or digit becomes a space, and
            ' "José-María" ends as "JOSE MARIA".
            Dim base As Char = c.ToString().Normalize(System.Text.NormalizationForm.FormD)(0)
            sb.Append(If(Char.IsLetterOrDigit(base), base, " "c))
        Next
        Dim resultado As String = sb.ToString()
        ' Repeated spaces collapse to one, and the result is trimmed.
        Do While resultado.Contains("  ")
            resultado = resultado.Replace("  ", " ")
        Loop
        Return resultado.Trim()
    End Function

#End Region

#Region "Fórmulas: casillas, cifras y funciones"

    ''' <summary>
    ''' Recursive-descent evaluator over the formula with spaces removed: Expresion handles + and -,
    ''' Termino handles * and /, and Factor handles unary minus, parentheses, [box] references,
    ''' numbers and functions, all moving the shared cursor _p.
    ''' </summary>
    Private Class EvaluadorFormula
        Private ReadOnly _t As String, _d As DeclaracionModelo
        Private _p As Integer
        Public Sub New(formula As String, d As DeclaracionModelo)
            _t = formula.Replace(" ", "")
            _d = d
        End Sub
        Public Function Evaluar() As Decimal
            Dim r As Decimal = Expresion()
            ' Any text left after a complete expression makes the formula invalid; for example
            ' "[01]*21/100" gives the value of box "01" times 0.21.
            If _p < _t.Length Then Throw New ApplicationException("Fórmula no válida del modelo: " & _t)
            Return r
        End Function
        Private Function Expresion() As Decimal
            Dim r As Decimal = Termino()
            Do While _p < _t.Length AndAlso (_t(_p) = "+"c OrElse _t(_p) = "-"c)
                Dim op As Char = _t(_p) : _p += 1
                Dim d2 As Decimal = Termino()
                r = If(op = "+"c, r + d2, r - d2)
            Loop
            Return r
        End Function
        Private Function Termino() As Decimal
            Dim r As Decimal = Factor()
            Do While _p < _t.Length AndAlso (_t(_p) = "*"c OrElse _t(_p) = "/"c)
                Dim op As Char = _t(_p) : _p += 1
                Dim d2 As Decimal = Factor()
                ' Dividing by zero yields 0 instead of raising an error.
                r = If(op = "*"c, r * d2, If(d2 = 0D, 0D, r / d2))
            Loop
            Return r
        End Function
        Private Function Factor() As Decimal
            If _p >= _t.Length Then Throw New ApplicationException("Fórmula incompleta del modelo: " & _t)
            Select Case _t(_p)
                Case "-"c
                    _p += 1 : Return -Factor()
                Case "("c
                    ' The closing character after a parenthesised expression is skipped without
                    ' being checked.
                    _p += 1 : Dim r As Decimal = Expresion() : _p += 1 : Return r
                Case "["c
                    Dim f As Integer = _t.IndexOf("]"c, _p)
                    Dim ref As String = _t.Substring(_p + 1, f - _p - 1)
                    _p = f + 1
                    ' References go through DeclaracionModelo.Valor, so "[1]" and "[01]" read the
                    ' same box and an unset box reads 0.
                    Return _d.Valor(ref)
                Case Else
                    If Char.IsDigit(_t(_p)) OrElse _t(_p) = "."c Then
                        Dim i As Integer = _p
                        Do While _p < _t.Length AndAlso (Char.IsDigit(_t(_p)) OrElse _t(_p) = "."c) : _p += 1 : Loop
                        ' Digits and dots are parsed with the invariant culture, so "21.5" means
                        ' twenty-one and a half.
                        Return Decimal.Parse(_t.Substring(i, _p - i), System.Globalization.CultureInfo.InvariantCulture)
                    End If
                    If Char.IsLetter(_t(_p)) Then
                        Dim i As Integer = _p
                        Do While _p < _t.Length AndAlso Char.IsLetter(_t(_p)) : _p += 1 : Loop
                        Dim nombre As String = _t.Substring(i, _p - i).ToLowerInvariant()
                        ' Skips the "(" after the name; the arguments are comma-separated
                        ' expressions, and the ")" is skipped afterwards.
                        _p += 1
                        Dim ps As New List(Of Decimal)
                        If _p < _t.Length AndAlso _t(_p) <> ")"c Then
                            ps.Add(Expresion())
                            Do While _p < _t.Length AndAlso _t(_p) = ","c
                                _p += 1 : ps.Add(Expresion())
                            Loop
                        End If
                        _p += 1
                        Select Case nombre
                            ' All arguments are evaluated before the choice is made, so both
                            ' branches of si are always computed; devolucion takes no arguments
                            ' and reads the current declaration type.
                            Case "si" : Return If(ps(0) <> 0D, ps(1), ps(2))
                            Case "devolucion" : Return If(_d.TipoDeclaracion = "D", 1D, 0D)
                            Case "min" : Return ps.Min()
                            Case "max" : Return ps.Max()
                            Case "abs" : Return Math.Abs(ps(0))
                            Case "redondear" : Return Math.Round(ps(0), 2, MidpointRounding.AwayFromZero)
                            Case Else : Throw New ApplicationException("Función desconocida en la definición del modelo: " & nombre)
                        End Select
                    End If
            End Select
            Throw New ApplicationException("Fórmula no válida del modelo: " & _t)
        End Function
    End Class

    ''' <summary>
    ''' Yields rows lazily, section by section, in the order the definition lists them; every caller
    ''' that filters or loops over rows relies on this order.
    ''' </summary>
    Friend Iterator Function TodasLasFilas(def As DefinicionModelo) As IEnumerable(Of FilaModelo)
        For Each apartado In def.Apartados
            For Each f In apartado.Filas
                Yield f
            Next
        Next
    End Function

#End Region

End Module
