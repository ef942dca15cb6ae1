' Builds the fixed-width text file of the 036 declaration from a company's database rows. A JSON
' record layout is loaded once and cached; it lists pages, each with a line width and numbered
' fields with position, length and type. CargarDatos reads the company, activities, premises and
' representatives, OpcionesPorDefecto derives starting options, and Validar returns warnings;
' Generar never calls Validar, so callers run it first. Generar picks the pages that the
' declaration type and modified boxes require, fills Pagina036 objects by field number, and joins
' them under a header, an AUX block and a VECTOR of page codes. GenerarFichero writes the result
' in Latin-1 to the user's Documents folder.
Option Strict On
Option Explicit On
Imports System.Text

Module modModelo036

    ''' <summary>
    ''' Cache for the layout, filled on the first call to Definicion and kept for the rest of the
    ''' process; nothing resets or locks it.
    ''' </summary>
    Private _definicion As Definicion036

    Friend Const URL_FORMULARIO_036 As String = "https://www1.agenciatributaria.gob.es/wlpl/OVCT-CXEW/DialogoRepresentacion?ref=%2Fwlpl%2FBU36-M036%2FMOD036%2Findex.zul"

    ''' <summary>Definición del diseño de registro del modelo 036, leída de su JSON.</summary>
    Friend Function Definicion() As Definicion036
        ' If CargarDefinicion throws, the cache stays Nothing, so the next call tries to load
        ' again.
        If _definicion Is Nothing Then _definicion = CargarDefinicion()
        Return _definicion
    End Function

    Private Function CargarDefinicion() As Definicion036
        Dim json As String
        ' A modelo036.json in the data folder takes precedence over the copy embedded in the
        ' assembly, so the layout can be replaced without rebuilding.
        Dim ruta = IO.Path.Combine(CarpetaDatos(), "modelo036.json")
        If IO.File.Exists(ruta) Then
            json = IO.File.ReadAllText(ruta, Encoding.UTF8)
        Else
            ' GetManifestResourceStream returns Nothing when no resource has that name, which is
            ' why the next line checks for it.
            Using st = Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("ElreLix.modelo036.json")
                If st Is Nothing Then Throw New ApplicationException("No se encuentra la definición del modelo 036 (modelo036.json) dentro del programa.")
                Using sr As New IO.StreamReader(st, Encoding.UTF8)
                    json = sr.ReadToEnd()
                End Using
            End Using
        End If
        ' Json.NET fills the public fields by name; a missing "Paginas" key keeps the empty list
        ' from the field initialiser.
        Dim def = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Definicion036)(json)
        ' At least one page is required, because every Pagina036 looks its layout up by page code
        ' in this list.
        If def Is Nothing OrElse def.Paginas.Count = 0 Then Throw New ApplicationException("La definición del modelo 036 está vacía o no es válida.")
        Return def
    End Function

#Region "Generación del fichero"

    ''' <summary>
    ''' Coloca un valor en su lugar dentro de una línea de longitud fija, acorde con el
    ''' tipo de dato definido: los numéricos se rellenan por la izquierda con ceros
    ''' (solo dígitos) y los alfanuméricos por la derecha con espacios. El valor se
    ''' recorta si excede la longitud definida; un texto con el prefijo especial
    ''' (\u0001) se escribe de forma literal, en latin1, conservando sus minúsculas.
    ''' </summary>
    Private Function Formatear(valor As String, longitud As Integer, tipo As String) As String
        ' Numeric fields keep only digits and, when too long, the rightmost ones: "12.345,6" with
        ' length 5 gives "123456" and then "23456"; "42" with length 4 gives "0042". Nothing or
        ' empty gives all zeros.
        If tipo = "Num" Then
            Dim digitos = New String((If(valor, "")).Where(AddressOf Char.IsDigit).ToArray())
            If digitos.Length > longitud Then digitos = digitos.Substring(digitos.Length - longitud)
            Return digitos.PadLeft(longitud, "0"c)
        Else
            Dim t As String
            ' The ChrW(1) prefix is added by PonerLiteral; such text skips TextoAn, so case and
            ' signs outside the TextoAn set survive, and only characters outside the printable
            ' Latin-1 range are dropped.
            If valor IsNot Nothing AndAlso valor.StartsWith(ChrW(1)) Then
                t = SoloLatin1(valor.Substring(1))
            Else
                t = TextoAn(valor)
            End If
            ' Text is cut on the right, unlike numbers, which lose their leftmost digits; shorter
            ' text is padded with spaces to the exact width.
            If t.Length > longitud Then t = t.Substring(0, longitud)
            Return t.PadRight(longitud)
        End If
    End Function

    ''' <summary>
    ''' Deja un texto en mayúsculas reducido a letras A-Z sin acentos (Ñ y Ç se
    ''' conservan), dígitos y los signos " &amp;-./,'()ºª". Cualquier otro carácter se
    ''' sustituye por un espacio y se comprimen los dobles espacios.
    ''' </summary>
    Friend Function TextoAn(texto As String) As String
        Dim sb As New StringBuilder()
        ' Upper-casing first turns ñ and ç into Ñ and Ç, so the check below catches them before
        ' normalisation would strip their marks.
        Dim u = If(texto, "").ToUpperInvariant()
        For Each c In u
            If c = "Ñ"c OrElse c = "Ç"c Then
                sb.Append(c)
            Else
                ' FormD splits an accented letter into its base letter plus combining marks;
                ' taking the first character keeps the base, so "É" becomes "E" and "Ü" becomes
                ' "U".
                Dim b = c.ToString().Normalize(NormalizationForm.FormD)(0)
                If (b >= "A"c AndAlso b <= "Z"c) OrElse Char.IsDigit(b) OrElse " &-./,'()ºª".Contains(b) Then
                    sb.Append(b)
                Else
                    sb.Append(" "c)
                End If
            End If
        Next
        Dim t = sb.ToString()
        ' A single Replace can leave double spaces behind, so it repeats until none remain:
        ' "A@@@B" becomes "A   B", then "A  B", then "A B"; Trim then drops spaces at the ends.
        While t.Contains("  ")
            t = t.Replace("  ", " ")
        End While
        Return t.Trim()
    End Function

    Private Function SoloLatin1(texto As String) As String
        ' Drops control characters below space and anything above U+00FF, so literal text stays
        ' within the Latin-1 encoding that GenerarFichero writes with.
        Return New String((texto).Where(Function(ch) ch >= " "c AndAlso ch <= ChrW(255)).ToArray())
    End Function

    ''' <summary>Diseño de registro del modelo 036.</summary>
    Friend Class Definicion036
        Public Modelo As String
        Public Version As String
        ''' <summary>
        ''' Written into field 3 of page 010.
        ''' </summary>
        Public FechaVersion As String
        Public DisenoRegistro As String
        ''' <summary>
        ''' Initialised so a JSON without pages deserialises to an empty list, which
        ''' CargarDefinicion then rejects.
        ''' </summary>
        Public Paginas As New List(Of DefPagina036)
    End Class

    Friend Class DefPagina036
        Public Pagina As String
        ''' <summary>
        ''' Width of the page's line; Pagina036.Texto starts from this many spaces.
        ''' </summary>
        Public Longitud As Integer
        Public Campos As New List(Of DefCampo036)
    End Class

    Friend Class DefCampo036
        ''' <summary>
        ''' Field number used as the key by Poner, Marcar and the other setters; Pos is 1-based, Lon
        ''' is the width, and only Tipo "Num" formats as digits, any other value as text.
        ''' </summary>
        Public N As Integer
        Public Pos As Integer
        Public Lon As Integer
        Public Tipo As String = "An"
        Public Casilla As String
        Public Desc As String
    End Class

    ''' <summary>Página del fichero: valores por número de campo, según su definición.</summary>
    Friend Class Pagina036
        ''' <summary>
        ''' Resolved once in the constructor from the page code, so a Pagina036 cannot exist for a
        ''' page absent from the layout.
        ''' </summary>
        Friend ReadOnly Def As DefPagina036
        ''' <summary>
        ''' Set by Generar for repeated page codes; Texto then writes "C" in field 2 instead of a
        ''' space.
        ''' </summary>
        Friend Complementaria As Boolean
        ''' <summary>
        ''' Raw values by field number; a later write to the same number replaces the earlier one,
        ''' and fields never written are formatted from Nothing, giving zeros or spaces.
        ''' </summary>
        Private ReadOnly _valores As New Dictionary(Of Integer, String)

        Friend Sub New(codigo As String)
            ' Touches Definicion, so the layout loads here if it has not yet; with duplicate codes
            ' the first page in the JSON wins.
            Def = Definicion().Paginas.FirstOrDefault(Function(p) p.Pagina = codigo)
            If Def Is Nothing Then Throw New ApplicationException("La definición del modelo 036 no tiene la página " & codigo & ".")
        End Sub

        Friend ReadOnly Property Codigo As String
            Get
                Return Def.Pagina
            End Get
        End Property

        Friend Sub Poner(n As Integer, valor As Object)
            ' Nothing and DBNull become an empty string, which Formatear turns into zeros for
            ' numeric fields and spaces for text fields.
            _valores(n) = If(valor Is Nothing OrElse IsDBNull(valor), "", valor.ToString())
        End Sub

        ''' <summary>Texto que se escribe tal cual, sin pasarlo a mayúsculas.</summary>
        Friend Sub PonerLiteral(n As Integer, valor As Object)
            ' The stored value always carries the marker, even when empty; Formatear strips it and
            ' writes the trimmed text without upper-casing.
            _valores(n) = ChrW(1) & If(valor Is Nothing OrElse IsDBNull(valor), "", valor.ToString().Trim())
        End Sub

        Friend Sub Marcar(n As Integer, condicion As Boolean, Optional valor As String = "S")
            ' A false condition leaves any earlier value in place; the default mark is "S".
            If condicion Then _valores(n) = valor
        End Sub

        ''' <summary>Pone día, mes y año en los campos n, n+1 y n+2.</summary>
        Friend Sub PonerFecha(n As Integer, fecha As Date?)
            ' Without a date the three fields are left as they were; with one, day 5 becomes "05"
            ' and the year is always four digits.
            If fecha.HasValue Then
                _valores(n) = fecha.Value.Day.ToString("00")
                _valores(n + 1) = fecha.Value.Month.ToString("00")
                _valores(n + 2) = fecha.Value.Year.ToString("0000")
            End If
        End Sub

        Friend Function Texto() As String
            ' Starts from a blank line of the page width, so layout positions with no field remain
            ' spaces.
            Dim linea = New String(" "c, Def.Longitud).ToCharArray()
            ' The highest field number is the closing tag; Max throws InvalidOperationException if
            ' a page has no fields.
            Dim ultimo = Def.Campos.Max(Function(c) c.N)
            For Each campo In Def.Campos
                Dim s As String
                ' Fields 1, 2 and the last are always generated here, overriding anything set with
                ' Poner under those numbers.
                If campo.N = 1 Then
                    s = "<T036" & Def.Pagina & ">"
                ElseIf campo.N = ultimo Then
                    s = "</T036" & Def.Pagina & ">"
                ElseIf campo.N = 2 Then
                    s = If(Complementaria, "C", " ")
                Else
                    Dim valor As String = Nothing
                    _valores.TryGetValue(campo.N, valor)
                    s = Formatear(valor, campo.Lon, campo.Tipo)
                End If
                ' Pos is 1-based, hence the -1; at most Lon characters are copied, so a tag longer
                ' than its field is cut. Fields later in Campos overwrite overlapping earlier
                ' ones, and a field reaching past Longitud makes CopyTo throw.
                s.CopyTo(0, linea, campo.Pos - 1, Math.Min(s.Length, campo.Lon))
            Next
            Return New String(linea)
        End Function
    End Class

    ''' <summary>Datos de entrada para generar el 036.</summary>
    Friend Class Datos036
        Public Empresa As DataRow
        Public Actividades As DataTable
        Public Locales As DataTable
        Public Representantes As DataTable

        Friend ReadOnly Property Nif As String
            Get
                ' Upper-cased with hyphens and spaces removed, so "b-12 34" becomes "B1234"; a
                ' missing or null "cif" column gives an empty NIF.
                Return Texto(Empresa, "cif").ToUpperInvariant().Replace("-", "").Replace(" ", "")
            End Get
        End Property
        Friend ReadOnly Property EsPersonaFisica As Boolean
            Get
                ' Depends only on the exact label returned by TipoCif for the cleaned NIF.
                Return TipoCif(Nif) = "Persona fisica"
            End Get
        End Property
        ''' <summary>Entidades sin personalidad jurídica (Herencia yacente, UTE, comunidad de bienes, etc.).</summary>
        Friend ReadOnly Property SinPersonalidadJuridica As Boolean
            Get
                ' An empty NIF gives False; otherwise the first character decides, and only when
                ' TipoCif does not already report a natural person.
                Return Not EsPersonaFisica AndAlso Nif.Length > 0 AndAlso "EJHUV".Contains(Nif(0))
            End Get
        End Property
    End Class

    ''' <summary>Opciones de generación.</summary>
    Friend Class Opciones036
        Public Tipo As String = "A"             ' A=alta inicial, M=modificación, B=baja
        Public FechaEfectos As Date = Date.Today
        Public FechaFirma As Date = Date.Today
        Public Lugar As String = ""
        ''' <summary>
        ''' Box codes as strings such as "127"; they choose which pages Generar adds and which flags
        ''' page 010 marks, and are only read when Tipo is "M".
        ''' </summary>
        Public CasillasModificacion As New List(Of String)
        Public CausaBaja As String = ""
        ' Páginas 02A/02B — avisos
        Public AvisosEmailMovil As Boolean = True
        ' Página 05 — IVA
        Public SinIva As Boolean
        ''' <summary>
        ''' Pagina5 treats "504" specially; any other value, including this default, uses the other
        ''' start-of-VAT fields.
        ''' </summary>
        Public InicioIva As String = "502"
        Public CriterioCaja As Boolean
        Public Roi As Boolean
        Public Redeme As Boolean
        ' Página 06 — persona física
        Public MetodoIrpf As String = "EDS"     ' EDS, EDN o EO
        Public PagosFraccionados As Boolean = True
        ' Página 06 — entidades con personalidad jurídica
        Public ImpuestoSociedades As Boolean = True
        ''' <summary>
        ''' Written as two-digit day and month on page 060 for entities with legal personality.
        ''' </summary>
        Public CierreDia As Integer = 31
        Public CierreMes As Integer = 12
        ' Página 07 — retenciones
        Public RetTrabajo As Boolean
        Public RetProfesionales As Boolean
        Public RetArrendamientos As Boolean
        ' Página 02B — persona jurídica
        Public FechaConstitucion As Date?
        Public FormaJuridica As String = ""
        ' Página 03 — representantes
        Public IncluirRepresentantes As Boolean = True
        ''' <summary>
        ''' "L" also writes ClaveLegal on page 03; "V" makes page 03 appear for natural persons in
        ''' an initial registration.
        ''' </summary>
        Public CausaRepresentacion As String = "L"
        Public ClaveLegal As String = "02"
        Public TipoRepresentacion As String = "08"
        Public TituloRepresentacion As String = "11"
        ' Página 08 — socios, herederos y comuneros
        Public IncluirSocios As Boolean = True
    End Class

#Region "Calculadas"

    ''' <summary>Carga de la base de datos la empresa, sus actividades, locales y representantes.</summary>
    Friend Function CargarDatos(idEmpresa As Integer) As Datos036
        Dim d As New Datos036()
        Dim dt = consultar("SELECT * FROM empresas WHERE id=" & idEmpresa, bdComunServer)
        ' Only the first matching row is used as the company.
        If dt.Rows.Count = 0 Then Throw New ApplicationException("No se encuentra la empresa " & idEmpresa & ".")
        d.Empresa = dt.Rows(0)
        ' Rows with papelera other than 0 are left out; ordering by principal descending puts a
        ' flagged main activity first, which is the row Pagina5 falls back to.
        d.Actividades = consultar("SELECT * FROM empresa_actividades WHERE idempresa=" & idEmpresa & " AND papelera=0 ORDER BY principal DESC, alta, id", bdComunServer)
        d.Locales = consultar("SELECT * FROM empresa_locales WHERE idempresa=" & idEmpresa & " ORDER BY id", bdComunServer)
        ' The orden column sets the signer in Firmante, the pairing on page 03 and the slots on
        ' page 08.
        d.Representantes = consultar("SELECT * FROM empresa_representantes WHERE idempresa=" & idEmpresa & " ORDER BY orden", bdComunServer)
        Return d
    End Function

    ''' <summary>Opciones por defecto del modelo 036 a partir de los datos de la empresa.</summary>
    Friend Function OpcionesPorDefecto(idEmpresa As Integer, d As Datos036) As Opciones036
        Dim o As New Opciones036()
        o.Lugar = Texto(d.Empresa, "poblacion")
        ' The effective date defaults to the earliest registration date among the activities; with
        ' none it stays today.
        Dim fechas = (From r As DataRow In d.Actividades.Rows.Cast(Of DataRow)() Select Fecha(r, "alta")).Where(Function(f) f.HasValue).Select(Function(f) f.Value).ToList()
        If fechas.Count > 0 Then o.FechaEfectos = fechas.Min()
        ' Only the first obligations row is read; each non-empty column switches the matching
        ' option on.
        Dim dtO = consultar("SELECT * FROM empresa_obligaciones WHERE idempresa=" & idEmpresa, bdComunServer)
        If dtO.Rows.Count > 0 Then
            Dim ro = dtO.Rows(0)
            o.RetTrabajo = Texto(ro, "mod_111") <> ""
            o.RetArrendamientos = Texto(ro, "mod_115") <> ""
            o.Roi = Texto(ro, "mod_349") <> ""
            ' VAT is marked absent only when both the mod_303 and mod_309 columns are empty.
            o.SinIva = (Texto(ro, "mod_303") = "" AndAlso Texto(ro, "mod_309") = "")
            ' mod_131 wins over mod_130; with neither, fractional payments are turned off and
            ' MetodoIrpf keeps its default "EDS".
            If Texto(ro, "mod_131") <> "" Then
                o.MetodoIrpf = "EO" : o.PagosFraccionados = True
            ElseIf Texto(ro, "mod_130") <> "" Then
                o.MetodoIrpf = "EDS" : o.PagosFraccionados = True
            Else
                o.PagosFraccionados = False
            End If
        End If
        ' The same registration date also fills fields 15-17 of page 02B directly.
        Dim fc = Fecha(d.Empresa, "fecharegistro")
        If fc.HasValue Then o.FechaConstitucion = fc
        Return o
    End Function

    ''' <summary>Valida los datos antes de generar el fichero. Devuelve los avisos; vacío si no hay ninguno.</summary>
    Friend Function Validar(d As Datos036, o As Opciones036) As List(Of String)
        ' An empty list means nothing was found; the checks below skip blocks whose pages Generar
        ' would not add for the chosen type.
        Dim r As New List(Of String)
        ' Only the length is checked: nine characters after the cleaning done in Nif.
        If d.Nif.Length <> 9 Then r.Add("El NIF de la empresa no es válido (" & d.Nif & ").")
        If d.EsPersonaFisica Then
            If Texto(d.Empresa, "apellido1") = "" Then r.Add("Falta el primer apellido del titular.")
            If Texto(d.Empresa, "nombre") = "" Then r.Add("Falta el nombre del titular.")
        Else
            If Texto(d.Empresa, "nombre") = "" Then r.Add("Falta la razón social.")
        End If
        ' The address is required for an initial registration or when box 122 is modified.
        If o.Tipo = "A" OrElse o.CasillasModificacion.Contains("122") Then
            If Texto(d.Empresa, "direccion") = "" Then r.Add("Falta la dirección del domicilio fiscal.")
            If Not CodigoPostalValido(Texto(d.Empresa, "codigopostal")) Then r.Add("El código postal del domicilio fiscal no es válido.")
            If Texto(d.Empresa, "poblacion") = "" Then r.Add("Falta el municipio del domicilio fiscal.")
        End If
        ' ActividadesDeclaradas applies the same date filter as page 04, so the warning matches
        ' what would be written.
        If o.Tipo = "A" OrElse o.CasillasModificacion.Contains("127") Then
            If ActividadesDeclaradas(d, o).Count = 0 Then
                r.Add(If(o.Tipo = "A", "La empresa no tiene actividades dadas de alta (pestaña Actividades).",
                         "No hay actividades con alta o baja a partir del " & o.FechaEfectos.ToShortDateString() & "."))
            End If
            For Each ra In ActividadesDeclaradas(d, o)
                If Texto(ra, "epigrafe") = "" Then r.Add("La actividad """ & Texto(ra, "descripcion") & """ no tiene epígrafe.")
                If Not Fecha(ra, "alta").HasValue Then r.Add("La actividad """ & Texto(ra, "descripcion") & """ no tiene fecha de alta.")
            Next
        End If
        If o.Tipo = "B" AndAlso o.CausaBaja.Trim() = "" Then r.Add("Indique la causa de la baja [151].")
        If o.Tipo = "M" AndAlso o.CasillasModificacion.Count = 0 Then r.Add("Marque qué datos se modifican.")
        ' Representatives are required only for companies that are not natural persons, and for a
        ' modification only when box 126 is marked.
        If Not d.EsPersonaFisica AndAlso o.IncluirRepresentantes Then
            If o.Tipo = "A" OrElse ModificaAlguna(o, "126") Then
                If d.Representantes.Rows.Count = 0 Then r.Add("La empresa no tiene representantes (pestaña Representantes).")
            End If
        End If
        Return r
    End Function

    Friend Function Generar(d As Datos036, o As Opciones036) As String
        Dim paginas As New List(Of Pagina036)
        ' Page 010 is always first; a deregistration ("B") skips the 02 and 03 pages.
        paginas.Add(Pagina1(d, o))
        If o.Tipo <> "B" Then
            paginas.Add(If(d.EsPersonaFisica, Pagina2A(d, o), Pagina2B(d, o)))
            If IncluirPagina3(d, o) Then paginas.AddRange(Paginas3(d, o))
        End If
        ' Page 04 goes into every initial registration and deregistration, and into a modification
        ' only with box 127.
        If o.Tipo = "A" OrElse o.Tipo = "B" OrElse o.CasillasModificacion.Contains("127") Then paginas.AddRange(Paginas4(d, o))
        If o.Tipo = "A" OrElse ModificaAlguna(o, "129", "130", "131") Then paginas.Add(Pagina5(d, o))
        ' Entities without legal personality never get page 06.
        If Not d.SinPersonalidadJuridica AndAlso (o.Tipo = "A" OrElse ModificaAlguna(o, "132", "133")) Then paginas.Add(Pagina6(d, o))
        ' And binds tighter than OrElse, so this reads as (initial registration with any
        ' withholding option) or a modification of box 136.
        If o.Tipo = "A" AndAlso (o.RetTrabajo OrElse o.RetProfesionales OrElse o.RetArrendamientos) OrElse ModificaAlguna(o, "136") Then paginas.Add(Pagina7(d, o))
        ' Page 08 lists the same representative rows, only for entities without legal personality.
        If d.SinPersonalidadJuridica AndAlso o.IncluirSocios AndAlso (o.Tipo = "A" OrElse ModificaAlguna(o, "139")) Then paginas.AddRange(Paginas8(d, o))
        ' Las páginas repetidas se marcan como complementarias a partir de la segunda
        For i = 1 To paginas.Count - 1
            If paginas.Take(i).Any(Function(p) p.Codigo = paginas(i).Codigo) Then paginas(i).Complementaria = True
        Next
        ' The signing year appears in both the opening and closing tags, which must match.
        Dim sf = o.FechaFirma.Year.ToString("0000")
        Dim sb As New StringBuilder()
        sb.Append("<T0360" & sf & "0A0000>")
        sb.Append("<AUX>")
        sb.Append("0000000000000W")
        sb.Append(Formatear(d.Nif, 9, "An"))
        ' Spaces are removed before taking three letters, so a surname "De la Fuente" gives
        ' "DELAFUENTE" and then "DEL"; companies use their name instead.
        Dim ape = TextoAn(If(d.EsPersonaFisica, Texto(d.Empresa, "apellido1"), Texto(d.Empresa, "nombre"))).Replace(" ", "")
        sb.Append(Formatear(ape, 3, "An"))
        sb.Append(New String(" "c, 274))
        sb.Append("</AUX>")
        sb.Append("<VECTOR>")
        ' Page codes are joined in output order and ended with "FIN": pages 010, 02A and 040 give
        ' "01002A040FIN" padded to 300. PadRight does not shorten, so more than 99 pages would
        ' make this block longer.
        sb.Append((String.Concat(From p In paginas Select p.Codigo) & "FIN").PadRight(300))
        sb.Append("</VECTOR>")
        ' Each page line ends with CRLF; the header, AUX and VECTOR blocks run straight into the
        ' first page without a break.
        For Each p In paginas
            sb.Append(p.Texto())
            sb.Append(vbCrLf)
        Next
        sb.Append("</T0360" & sf & "0A0000>")
        Return sb.ToString()
    End Function

    Friend Function GenerarFichero(d As Datos036, o As Opciones036) As String
        ' The folder is created when missing; CreateDirectory throws if the path cannot be
        ' created.
        Dim dir = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "ficheros_impuestos")
        If Not IO.Directory.Exists(dir) Then IO.Directory.CreateDirectory(dir)
        ' Named after the NIF, so a new file for the same company overwrites the previous one.
        Dim ruta = IO.Path.Combine(dir, d.Nif & ".036.txt")
        ' Code page 28591 is Latin-1, one byte per character, which keeps the fixed positions of
        ' each line intact.
        IO.File.WriteAllText(ruta, Generar(d, o), System.Text.Encoding.GetEncoding(28591))
        Return ruta
    End Function

#End Region

#Region "Páginas"

    ''' <summary>
    ''' Página 01 — identificación del contribuyente y destinatario, y tipo de declaración.
    ''' </summary>
    Private Function Pagina1(d As Datos036, o As Opciones036) As Pagina036
        Dim p As New Pagina036("010")
        Dim e = d.Empresa
        p.Poner(3, Definicion().FechaVersion)
        p.Poner(4, d.Nif)
        ' A natural person's two surnames go into field 5 and the first name into 46; other
        ' companies put only their name in 5.
        If d.EsPersonaFisica Then
            p.Poner(5, Texto(e, "apellido1") & " " & Texto(e, "apellido2"))
            p.Poner(46, Texto(e, "nombre"))
        Else
            p.Poner(5, Texto(e, "nombre"))
        End If
        Select Case o.Tipo
            Case "A"
                p.Marcar(8, True)
            Case "M"
                ' Maps modification box codes to page 010 field numbers; codes not in the map are
                ' ignored without warning.
                Dim map As New Dictionary(Of String, Integer) From {
                    {"122", 11}, {"123", 12}, {"124", 13}, {"125", 14}, {"126", 15}, {"127", 16}, {"128", 17},
                    {"129", 18}, {"130", 19}, {"131", 20}, {"132", 21}, {"133", 22}, {"136", 25}, {"137", 26},
                    {"139", 28}, {"142", 44}, {"143", 45}}
                For Each c In o.CasillasModificacion
                    If map.ContainsKey(c) Then p.Marcar(map(c), True)
                Next
            Case "B"
                ' Deregistration marks field 33, writes the cause in 34 and the effective date in
                ' 35-37.
                p.Marcar(33, True)
                p.Poner(34, o.CausaBaja)
                p.PonerFecha(35, o.FechaEfectos)
        End Select
        p.Poner(38, o.Lugar)
        p.PonerFecha(39, o.FechaFirma)
        p.Poner(42, If(d.EsPersonaFisica, "3", "1"))
        ' Firmante gives the holder's own name for natural persons, otherwise the first
        ' representative's.
        p.Poner(43, Firmante(d))
        Return p
    End Function

    ''' <summary>Página 02A — datos del declarante persona física.</summary>
    Private Function Pagina2A(d As Datos036, o As Opciones036) As Pagina036
        Dim p As New Pagina036("02A")
        Dim e = d.Empresa
        p.Poner(3, "S")
        p.Poner(5, d.Nif)
        p.Poner(6, Texto(e, "apellido1"))
        p.Poner(7, Texto(e, "apellido2"))
        p.Poner(8, Texto(e, "nombre"))
        p.Poner(9, Texto(e, "nombrecomercial"))
        ' The address block starts at field 10 here and at 18 on page 02B.
        PonerDomicilio(p, 10, e)
        If o.AvisosEmailMovil Then
            Dim em = Texto(e, "email")
            ' In a single-line If both statements after Then are conditional, so the notice flag
            ' is marked only when an email exists; the email keeps its case through PonerLiteral.
            If em <> "" Then p.PonerLiteral(27, em) : p.Marcar(34, True)
            Dim mv = TelefonoMovil(e)
            ' TelefonoMovil returns only a nine-digit number starting with 6 or 7, so landlines
            ' never mark field 47.
            If mv <> "" Then p.Poner(46, mv) : p.Marcar(47, True)
        End If
        Dim web = Texto(e, "web")
        If web <> "" Then p.PonerLiteral(40, web)
        Return p
    End Function

    ''' <summary>Página 02B — declarante persona jurídica o sin personalidad jurídica.</summary>
    Private Function Pagina2B(d As Datos036, o As Opciones036) As Pagina036
        Dim p As New Pagina036("02B")
        Dim e = d.Empresa
        p.Poner(3, "S")
        p.Poner(5, d.Nif)
        p.Poner(6, Texto(e, "nombre"))
        ' The effective date fields 12-14 come from the options; fields 15-17 always use the row's
        ' fecharegistro.
        p.PonerFecha(12, o.FechaConstitucion)
        p.PonerFecha(15, Fecha(e, "fecharegistro"))
        PonerDomicilio(p, 18, e)
        If o.AvisosEmailMovil Then
            Dim em = Texto(e, "email")
            If em <> "" Then p.PonerLiteral(35, em) : p.Marcar(42, True)
            Dim mv = TelefonoMovil(e)
            If mv <> "" Then p.Poner(54, mv) : p.Marcar(55, True)
        End If
        Dim web = Texto(e, "web")
        If web <> "" Then p.PonerLiteral(48, web)
        ' Entities without legal personality get "N" in 106, the mark in 109 and the legal form in
        ' 110; others get "S", 107 and 108.
        If d.SinPersonalidadJuridica Then
            p.Poner(106, "N")     ' entidad sin personalidad jurídica
            p.Marcar(109, True)
            p.Poner(110, o.FormaJuridica)
        Else
            p.Poner(106, "S")     ' persona jurídica
            p.Marcar(107, True)
            p.Poner(108, o.FormaJuridica)
        End If
        Return p
    End Function

    ''' <summary>Rellena el bloque de domicilio (páginas 2A y 2B) a partir de n.</summary>
    Private Sub PonerDomicilio(p As Pagina036, n As Integer, e As DataRow)
        ' "12B" becomes "12" and the type "NUM"; with no digits the type is "S/N" and the number
        ' field stays empty.
        Dim num = SoloDigitos(Texto(e, "numero"))
        p.Poner(n, CodigoVia(Texto(e, "via")))
        p.Poner(n + 2, Texto(e, "direccion"))
        p.Poner(n + 3, If(num = "", "S/N", "NUM"))
        p.Poner(n + 4, num)
        p.Poner(n + 8, Texto(e, "escalera"))
        p.Poner(n + 9, Texto(e, "piso"))
        p.Poner(n + 10, Texto(e, "puerta"))
        p.Poner(n + 13, Texto(e, "codigopostal"))
        p.Poner(n + 15, Texto(e, "poblacion"))
        ' The province is the first two digits of the postal code, empty when fewer than two
        ' digits.
        p.Poner(n + 16, CodigoProvincia(Texto(e, "codigopostal")))
    End Sub

    ''' <summary>Indica si debe imprimirse la página 03 de representantes.</summary>
    Private Function IncluirPagina3(d As Datos036, o As Opciones036) As Boolean
        ' No representative rows or the option switched off means no page 03, whatever the
        ' declaration type.
        If Not o.IncluirRepresentantes OrElse d.Representantes.Rows.Count = 0 Then Return False
        If o.Tipo = "M" Then Return o.CasillasModificacion.Contains("126")
        ' In an initial registration non-natural persons always get page 03, natural persons only
        ' with voluntary representation "V"; deregistrations fall through to False.
        If o.Tipo = "A" Then Return (Not d.EsPersonaFisica) OrElse o.CausaRepresentacion = "V"
        Return False
    End Function

    ''' <summary>Página 03 — representantes legales y voluntarios (dos por página lógica).</summary>
    Private Function Paginas3(d As Datos036, o As Opciones036) As List(Of Pagina036)
        Dim lista As New List(Of Pagina036)
        Dim cur As Pagina036 = Nothing
        For i = 0 To d.Representantes.Rows.Count - 1
            Dim r = d.Representantes.Rows(i)
            ' A new "030" page starts at every even index; three representatives give two pages,
            ' the second holding one.
            If i Mod 2 = 0 Then cur = New Pagina036("030") : lista.Add(cur)
            ' The second representative on a page is shifted by 20 fields: fields 3-22 for the
            ' first, 23-42 for the second.
            Dim b = If(i Mod 2 = 0, 0, 20)
            cur.Poner(3 + b, "A")
            cur.PonerFecha(4 + b, o.FechaEfectos)
            cur.Poner(7 + b, Texto(r, "cif"))
            cur.Poner(8 + b, (Texto(r, "apellido1") & " " & Texto(r, "apellido2") & " " & Texto(r, "nombre")).Trim())
            cur.Poner(9 + b, "S")     ' indicador de persona física
            cur.Poner(19 + b, o.CausaRepresentacion)
            ' The legal key is written only for legal representation "L".
            If o.CausaRepresentacion = "L" Then cur.Poner(20 + b, o.ClaveLegal)
            cur.Poner(21 + b, o.TipoRepresentacion)
            cur.Poner(22 + b, o.TituloRepresentacion)
        Next
        Return lista
    End Function

    ''' <summary>Actividades que se declaran en la página 04 según el tipo de declaración.</summary>
    Private Function ActividadesDeclaradas(d As Datos036, o As Opciones036) As List(Of DataRow)
        Select Case o.Tipo
            Case "A"
                ' Initial registration: every activity without a deregistration date.
                Return (From r As DataRow In d.Actividades.Rows.Cast(Of DataRow)() Where Not Fecha(r, "baja").HasValue).ToList()
            Case "B"
                ' Deregistration: activities still open, or closed on or after the effective date.
                Return (From r As DataRow In d.Actividades.Rows.Cast(Of DataRow)() Where Not Fecha(r, "baja").HasValue OrElse Fecha(r, "baja").Value >= o.FechaEfectos).ToList()
            Case Else
                ' Modification: activities registered or deregistered on or after the effective
                ' date, so older unchanged ones are left out.
                Return (From r As DataRow In d.Actividades.Rows.Cast(Of DataRow)() Where (Fecha(r, "alta").HasValue AndAlso Fecha(r, "alta").Value >= o.FechaEfectos) OrElse (Fecha(r, "baja").HasValue AndAlso Fecha(r, "baja").Value >= o.FechaEfectos)).ToList()
        End Select
    End Function

    ''' <summary>Página 04 — obligados tributarios y locales (hasta 2 locales).</summary>
    Private Function Paginas4(d As Datos036, o As Opciones036) As List(Of Pagina036)
        Dim lista As New List(Of Pagina036)
        ' At most the first two premises are used, and the same ones appear on every activity
        ' page.
        Dim locales = (From r As DataRow In d.Locales.Rows.Cast(Of DataRow)() Take 2).ToList()
        For Each ra In ActividadesDeclaradas(d, o)
            Dim p As New Pagina036("040")
            ' A clave without digits defaults to "1", matching EpigrafeIva.
            Dim clave = SoloDigitos(Texto(ra, "clave"))
            If clave = "" Then clave = "1"
            ' A deregistration reports no registration date; an open activity is closed on the
            ' effective date by the next line.
            Dim alta = If(o.Tipo <> "B", Fecha(ra, "alta"), Nothing)
            Dim baja = Fecha(ra, "baja")
            If o.Tipo = "B" AndAlso Not baja.HasValue Then baja = o.FechaEfectos
            ' In a modification, registration dates before the effective date are dropped so only
            ' changes from that date are reported.
            If o.Tipo = "M" AndAlso alta.HasValue AndAlso alta.Value < o.FechaEfectos Then alta = Nothing
            p.Poner(3, Texto(ra, "descripcion"))
            p.Poner(4, clave)
            p.Poner(5, Epigrafe(ra))
            p.Poner(6, TipoActividad(ra, clave))
            ' Without premises the dates go into fields 7-14 and the company municipality and
            ' province into 16-17; with premises they go into each premise block.
            If locales.Count = 0 Then
                If alta.HasValue Then p.Marcar(7, True) : p.PonerFecha(8, alta)
                If baja.HasValue Then p.Marcar(11, True) : p.PonerFecha(12, baja)
                p.Poner(16, Texto(d.Empresa, "poblacion"))
                p.Poner(17, CodigoProvincia(Texto(d.Empresa, "codigopostal")))
            Else
                For l = 0 To locales.Count - 1
                    ' The first premise starts at field 19 with indicator field 125, the second at
                    ' 45 with indicator 126.
                    PonerLocal(p, If(l = 0, 19, 45), If(l = 0, 125, 126), locales(l), alta, baja)
                Next
            End If
            lista.Add(p)
        Next
        Return lista
    End Function

    ''' <summary>Rellena el bloque de un local de la página 04 a partir de n.</summary>
    Private Sub PonerLocal(p As Pagina036, n As Integer, nIndicador As Integer, l As DataRow, alta As Date?, baja As Date?)
        Dim refCatastral = Texto(l, "referenciaCatastral").Replace(" ", "")
        Dim cp = Texto(l, "codigopostal")
        p.Poner(n, refCatastral)
        p.Poner(n + 1, CodigoVia(Texto(l, "via")))
        p.Poner(n + 2, Texto(l, "direccion"))
        p.Poner(n + 3, SoloDigitos(Texto(l, "numero")))
        p.Poner(n + 4, Texto(l, "piso"))
        p.Poner(n + 5, Texto(l, "puerta"))
        p.Poner(n + 6, cp)
        p.Poner(n + 7, Texto(l, "poblacion"))
        p.Poner(n + 8, CodigoProvincia(cp))
        ' Comma becomes a dot, Val reads the leading number and Fix truncates: "85,7 m2" gives 85;
        ' an unreadable or zero area leaves the field empty.
        Dim superficie = CInt(Fix(Val(Texto(l, "superficie").Replace(",", "."))))
        If superficie > 0 Then p.Poner(n + 10, superficie.ToString())
        p.Poner(n + 11, "100")
        If alta.HasValue Then p.Marcar(n + 12, True) : p.PonerFecha(n + 13, alta)
        If baja.HasValue Then p.Marcar(n + 16, True) : p.PonerFecha(n + 17, baja)
        ' The indicator is written only when a cadastral reference exists.
        If refCatastral <> "" Then p.Poner(nIndicador, IndicadorCatastral(cp))
    End Sub

    ''' <summary>Página 05 — actividades en el IVA.</summary>
    Private Function Pagina5(d As Datos036, o As Opciones036) As Pagina036
        Dim p As New Pagina036("050")
        ' Only activities without a deregistration date count for VAT; the first of them is the
        ' fallback activity below.
        Dim acts = (From r As DataRow In d.Actividades.Rows.Cast(Of DataRow)() Where Not Fecha(r, "baja").HasValue).ToList()
        Dim fEfectos As Date = o.FechaEfectos
        If o.Tipo = "A" OrElse ModificaAlguna(o, "131") Then
            p.Poner(11, "S")
            p.Poner(12, If(o.SinIva, "S", "N"))
        End If
        If o.Tipo = "A" AndAlso Not o.SinIva Then
            ' "504" marks field 17 with the date in 18-20; any other value marks 13 with the date
            ' in 14-16.
            If o.InicioIva = "504" Then
                p.Marcar(17, True) : p.PonerFecha(18, fEfectos)
            Else
                p.Marcar(13, True) : p.PonerFecha(14, fEfectos)
            End If
        End If
        If o.Tipo = "A" OrElse ModificaAlguna(o, "131") Then
            If Not o.SinIva Then
                ' Finds the first open activity whose regime, upper-cased, equals the given name,
                ' and writes the flag, its clave-prefixed heading and the later of its
                ' registration and effective dates.
                Dim Poner = Sub(nCampo As Integer, valor As String, nombre As String)
                                Dim a = (From r As DataRow In acts Where Texto(r, "regimen").ToUpperInvariant() = nombre).FirstOrDefault()
                                If a IsNot Nothing Then
                                    p.Poner(nCampo, valor)
                                    p.Poner(nCampo + 1, EpigrafeIva(a))
                                    p.PonerFecha(nCampo + 2, MaxFecha(Fecha(a, "alta"), o.FechaEfectos))
                                End If
                            End Sub
                Poner(29, "A", "GENERAL")
                Poner(34, "A", "RECARGO DE EQUIVALENCIA")
                Poner(39, "A", "BIENES USADOS")
                Poner(55, "1", "AGRICULTURA, GANADERIA Y PESCA")
                ' Only when no open activity has any regime is the first one placed under the
                ' general regime; a regime matching none of the four names does not trigger this.
                If Not acts.Any(Function(a) Texto(a, "regimen") <> "") AndAlso acts.Count > 0 Then
                    p.Poner(29, "A") : p.Poner(30, EpigrafeIva(acts(0))) : p.PonerFecha(31, MaxFecha(Fecha(acts(0), "alta"), o.FechaEfectos))
                End If
                ' Criterio de caja
                If o.CriterioCaja AndAlso acts.Count > 0 Then
                    p.Poner(89, "1") : p.Poner(90, EpigrafeIva(acts(0))) : p.PonerFecha(91, o.FechaEfectos)
                End If
            End If
        End If
        If o.Tipo = "A" OrElse ModificaAlguna(o, "129") Then
            If o.Redeme Then p.Poner(70, "A")
        End If
        If o.Tipo = "A" OrElse ModificaAlguna(o, "130") Then
            If o.Roi Then p.Poner(71, "A") : p.PonerFecha(72, o.FechaEfectos)
        End If
        Return p
    End Function

    ''' <summary>Página 06 — retenciones (trabajo personal e imposición directa) e ingresos a cuenta.</summary>
    Private Function Pagina6(d As Datos036, o As Opciones036) As Pagina036
        Dim p As New Pagina036("060")
        ' Natural persons get fractional payments and an income tax method: "EO" uses fields
        ' 11-14, "EDN" 15-18, and anything else, including "EDS", 19-22.
        If d.EsPersonaFisica Then
            If o.PagosFraccionados Then p.Poner(3, "A") : p.PonerFecha(4, o.FechaEfectos)
            Select Case o.MetodoIrpf
                Case "EO" : p.Poner(11, "1") : p.PonerFecha(12, o.FechaEfectos)
                Case "EDN" : p.Poner(15, "1") : p.PonerFecha(16, o.FechaEfectos)
                Case Else : p.Poner(19, "1") : p.PonerFecha(20, o.FechaEfectos)
            End Select
        ElseIf Not d.SinPersonalidadJuridica Then
            If o.ImpuestoSociedades Then p.Poner(47, "A") : p.PonerFecha(48, o.FechaEfectos)
            p.Poner(51, o.CierreDia.ToString("00"))
            p.Poner(52, o.CierreMes.ToString("00"))
        End If
        Return p
    End Function

    ''' <summary>Página 07 — retenciones soportadas.</summary>
    Private Function Pagina7(d As Datos036, o As Opciones036) As Pagina036
        Dim p As New Pagina036("070")
        ' Each withholding option fills its own pair of fields independently.
        If o.RetTrabajo Then p.Poner(3, "A") : p.PonerFecha(4, o.FechaEfectos)
        If o.RetProfesionales Then p.Poner(7, "A") : p.PonerFecha(8, o.FechaEfectos)
        If o.RetArrendamientos Then p.Poner(11, "A") : p.PonerFecha(12, o.FechaEfectos)
        Return p
    End Function

    ''' <summary>Página 08 — socios, herederos y comuneros (cuatro por página lógica).</summary>
    Private Function Paginas8(d As Datos036, o As Opciones036) As List(Of Pagina036)
        Dim lista As New List(Of Pagina036)
        Dim cur As Pagina036 = Nothing
        For i = 0 To d.Representantes.Rows.Count - 1
            Dim r = d.Representantes.Rows(i)
            ' A new "080" page starts every four rows, each row shifted by 13 fields: starting at
            ' 3, 16, 29 and 42.
            If i Mod 4 = 0 Then cur = New Pagina036("080") : lista.Add(cur)
            Dim b = 3 + (i Mod 4) * 13
            ' "33,33%" becomes 33.33 and then "3333" below; empty or unreadable text gives 0.
            Dim part As Decimal = CDec(Val(Texto(r, "participacion").Replace("%", "").Replace(",", ".")))
            cur.Poner(b, "A")
            cur.PonerFecha(b + 1, o.FechaEfectos)
            cur.Poner(b + 4, Texto(r, "cif"))
            cur.Poner(b + 5, (Texto(r, "apellido1") & " " & Texto(r, "apellido2") & " " & Texto(r, "nombre")).Trim())
            cur.Poner(b + 10, CLng(part * 100).ToString())
            cur.Poner(b + 11, CLng(part * 100).ToString())
        Next
        Return lista
    End Function

    ''' <summary>True si es una modificación y se modifica alguna de las casillas indicadas.</summary>
    Private Function ModificaAlguna(o As Opciones036, ParamArray casillas As String()) As Boolean
        ' Always False for initial registrations and deregistrations, even if boxes are listed.
        Return o.Tipo = "M" AndAlso casillas.Any(Function(c) o.CasillasModificacion.Contains(c))
    End Function

#End Region

#Region "Dominio"

    Friend Function Texto(r As DataRow, columna As String) As String
        ' A missing row, a missing column or DBNull all give an empty string; other values are
        ' trimmed.
        If r Is Nothing OrElse Not r.Table.Columns.Contains(columna) OrElse IsDBNull(r(columna)) Then Return ""
        Return r(columna).ToString().Trim()
    End Function

    Friend Function Fecha(r As DataRow, columna As String) As Date?
        ' Date values before 1900 count as no date; text is parsed with the current culture and
        ' the time part is dropped.
        If r Is Nothing OrElse Not r.Table.Columns.Contains(columna) OrElse IsDBNull(r(columna)) Then Return Nothing
        Dim v = r(columna)
        If TypeOf v Is Date Then
            Dim fv = CDate(v)
            If fv.Year < 1900 Then Return Nothing
            Return fv.Date
        End If
        Dim f As Date
        If Date.TryParse(v.ToString(), f) AndAlso f.Year >= 1900 Then Return f.Date
        Return Nothing
    End Function

    Private Function MaxFecha(a As Date?, b As Date) As Date
        ' Returns the later of the two; a missing first date gives the second.
        If a.HasValue AndAlso a.Value > b Then Return a.Value
        Return b
    End Function

    Private Function SoloDigitos(texto As String) As String
        Return New String((If(texto, "")).Where(AddressOf Char.IsDigit).ToArray())
    End Function

    Private Function CodigoPostalValido(cp As String) As Boolean
        ' Exactly five digits and five characters after trimming: "2801A" and "28 01" both fail,
        ' and Nothing fails without reaching Trim.
        Return SoloDigitos(cp).Length = 5 AndAlso cp.Trim().Length = 5
    End Function

    Private Function CodigoProvincia(cp As String) As String
        Dim d = SoloDigitos(cp)
        If d.Length < 2 Then Return ""
        Return d.Substring(0, 2)
    End Function

    ''' <summary>Indicador de situación del inmueble según la provincia del código postal.</summary>
    Private Function IndicadorCatastral(cp As String) As String
        ' Provinces 01, 20 and 48 give "2", 31 gives "3", all others "1".
        Select Case CodigoProvincia(cp)
            Case "01", "20", "48" : Return "2"
            Case "31" : Return "3"
            Case Else : Return "1"
        End Select
    End Function

    Private Function Epigrafe(r As DataRow) As String
        ' Dots and spaces are removed: "659.4" becomes "6594".
        Return Texto(r, "epigrafe").Replace(".", "").Replace(" ", "")
    End Function

    Private Function EpigrafeIva(r As DataRow) As String
        ' The clave digits, "1" when empty, are prefixed: clave "1" with heading "659.4" gives
        ' "16594".
        Dim c = SoloDigitos(Texto(r, "clave"))
        If c = "" Then c = "1"
        Return c & Epigrafe(r)
    End Function

    ''' <summary>
    ''' Tipo de actividad: el campo "tipo" de la fila y, si está vacío, el que
    ''' corresponde a la clave (2 -&gt; A05, 3 -&gt; A04, resto -&gt; A03).
    ''' </summary>
    Private Function TipoActividad(r As DataRow, seccion As String) As String
        ' The row's own type, upper-cased, wins over the one derived from the clave.
        Dim t = Texto(r, "tipo").ToUpperInvariant()
        If t <> "" Then Return t
        Select Case seccion
            Case "2"
                Return "A05"
            Case "3"
                Return "A04"
            Case Else
                Return "A03"
        End Select
    End Function

    ''' <summary>
    ''' Teléfono móvil (9 dígitos, empezando por 6 o 7) de los campos telefono y
    ''' telefono2, sin el prefijo "34"; cadena vacía si no hay ninguno.
    ''' </summary>
    Private Function TelefonoMovil(e As DataRow) As String
        ' telefono is checked before telefono2, and the first qualifying number is returned.
        For Each col In {"telefono", "telefono2"}
            Dim t = SoloDigitos(Texto(e, col))
            ' An 11-digit number starting with 34 loses that prefix, so a mobile number written
            ' with it still passes the nine-digit check.
            If t.Length = 11 AndAlso t.StartsWith("34") Then t = t.Substring(2)
            If t.Length = 9 Then
                If t.StartsWith("6") OrElse t.StartsWith("7") Then Return t
            End If
        Next
        Return ""
    End Function

    Private Function Firmante(d As Datos036) As String
        ' Name first, then surnames; missing parts leave inner spaces, only the ends are trimmed.
        If d.EsPersonaFisica Then Return (Texto(d.Empresa, "nombre") & " " & Texto(d.Empresa, "apellido1") & " " & Texto(d.Empresa, "apellido2")).Trim()
        If d.Representantes.Rows.Count = 0 Then Return ""
        Dim r = d.Representantes.Rows(0)
        Return (Texto(r, "nombre") & " " & Texto(r, "apellido1") & " " & Texto(r, "apellido2")).Trim()
    End Function

    Friend Function CodigoVia(via As String) As String
        ' TextoAn upper-cases and strips accents, then dots go: "Avda." becomes "AVDA" and then
        ' "AV"; "C/" survives because "/" is in the allowed set.
        Dim v = TextoAn(via).Replace(".", "").Trim()
        If v = "" Then Return "CL"
        ' The dictionary is rebuilt on every call; "PL" maps to "PZ" while "PLAZUELA" maps to
        ' "PL".
        Dim mapa As New Dictionary(Of String, String) From {
            {"CALLE", "CL"}, {"C", "CL"}, {"C/", "CL"}, {"AVENIDA", "AV"}, {"AVDA", "AV"}, {"PLAZA", "PZ"}, {"PL", "PZ"},
            {"PASEO", "PS"}, {"CARRETERA", "CR"}, {"CTRA", "CR"}, {"CAMINO", "CM"}, {"RONDA", "RD"}, {"TRAVESIA", "TR"},
            {"URBANIZACION", "UR"}, {"URB", "UR"}, {"POLIGONO", "PG"}, {"POL", "PG"}, {"GLORIETA", "GL"}, {"CALLEJON", "CJ"},
            {"BARRIO", "BO"}, {"LUGAR", "LG"}, {"PASAJE", "PJ"}, {"CUESTA", "CU"}, {"RAMBLA", "RB"}, {"BULEVAR", "BV"},
            {"PARQUE", "PQ"}, {"SECTOR", "SC"}, {"AUTOVIA", "AU"}, {"PARTIDA", "PD"}, {"ALAMEDA", "AL"}, {"PLAZUELA", "PL"},
            {"COSTANILLA", "CT"}, {"EDIFICIO", "ED"}, {"COLONIA", "CO"}, {"PARAJE", "PJ"}, {"DISEMINADO", "DS"}, {"VIA", "VI"}}
        If mapa.ContainsKey(v) Then Return mapa(v)
        ' Types not in the map are kept, cut to their first five characters.
        Return If(v.Length > 5, v.Substring(0, 5), v)
    End Function

#End Region

#End Region

End Module
