Namespace CapitalMobiliario
''' <summary>
''' Tablas de referencia para el módulo de retenciones de capital mobiliario
''' (modelos 123 / 193): claves A-D, naturalezas de la renta y
''' porcentajes de retención por defecto.
''' </summary>
Public Module ClavesCapitalMobiliario
    ' Retención general del capital mobiliario
    Public Const RETENCION_GENERAL As Decimal = 19D

    ''' <summary>Claves de retención e ingreso a cuenta (claves A-D).</summary>
    Public ReadOnly Claves As New List(Of KeyValuePair(Of String, String)) From {
        New KeyValuePair(Of String, String)("A", "A - Dividendos y participación en fondos propios"),
        New KeyValuePair(Of String, String)("B", "B - Intereses y cesión de capitales propios"),
        New KeyValuePair(Of String, String)("C", "C - Otros rendimientos del capital mobiliario"),
        New KeyValuePair(Of String, String)("D", "D - Cesión de capitales a entidad vinculada (exceso)")
    }

    ''' <summary>Naturalezas de la renta (código + descripción) para una clave.</summary>
    Public Function Naturalezas(ByVal clave As String) As List(Of KeyValuePair(Of Integer, String))
        Dim lista As New List(Of KeyValuePair(Of Integer, String))
        ' The code is padded to two digits in the text, e.g. 3 gives "03 - ...".
        Dim add = Sub(n As Integer, t As String) lista.Add(New KeyValuePair(Of Integer, String)(n, n.ToString("00") & " - " & t))

        Select Case clave
            Case "A"
                add(1, "Primas por asistencia a juntas")
                add(2, "Dividendos y participaciones en beneficios")
                add(3, "Activos que facultan para participar en beneficios")
                add(4, "Uso o disfrute de valores o participaciones")
                add(5, "Otras utilidades por la condición de socio")
                add(6, "Rendimientos exentos")
                add(7, "Dividendos de instituciones de inversión colectiva")
                add(8, "Dividendos no sometidos a retención")
            Case "B", "D"
                add(1, "Intereses de obligaciones, bonos u otros títulos privados")
                add(2, "Intereses de títulos públicos")
                add(3, "Intereses de préstamos no bancarios")
                add(4, "Régimen transitorio (DT 6ª Ley 27/2014)")
                add(5, "Transmisión de créditos por entidad financiera")
                add(6, "Otros rendimientos por cesión de capitales")
                add(7, "Rendimientos exentos")
            ' Any key other than A, B or D, including an unknown key, gets the C list.
            Case Else
                add(1, "Propiedad intelectual (perceptor no autor)")
                add(2, "Propiedad industrial no afecta a actividad")
                add(3, "Asistencia técnica")
                add(4, "Arrendamiento de bienes muebles, negocios o minas")
                add(5, "Rentas vitalicias o temporales")
                add(6, "Cesión del derecho de imagen (IRPF)")
                add(7, "Subarrendamiento de inmuebles urbanos")
                add(8, "Derechos de imagen (IS / IRNR)")
                add(9, "Premios (IS / IRNR)")
                add(10, "Cargos de administrador (IS / IRNR)")
                add(11, "Rendimientos exentos")
                add(12, "Otros a integrar en la base general")
                add(13, "Otros a integrar en la base del ahorro")
                add(14, "Otros, perceptor no contribuyente del IRPF")
                add(15, "Anticipos por derechos de autor")
        End Select

        Return lista
    End Function

    ''' <summary>Naturaleza por defecto al cambiar de clave.</summary>
    Public Function NaturalezaPorDefecto(ByVal clave As String) As Integer
        Select Case clave
            Case "A" : Return 2
            Case "B", "D" : Return 3
            ' Unknown keys get C's default nature, which matches the list Naturalezas returns for
            ' them.
            Case Else : Return 13
        End Select
    End Function

    ''' <summary>Porcentaje de retención por defecto para clave + naturaleza.</summary>
    Public Function PorcentajePorDefecto(ByVal clave As String, ByVal naturaleza As Integer) As Decimal
        ' Exempt and non-withheld natures return 0 before any other rule applies.
        If clave = "A" AndAlso (naturaleza = 6 OrElse naturaleza = 8) Then Return 0D
        If (clave = "B" OrElse clave = "D") AndAlso naturaleza = 7 Then Return 0D

        ' This test is exact, so an unknown key gets 19 here even though Naturalezas and
        ' NaturalezaPorDefecto treat it as C.
        If clave = "C" Then
            Select Case naturaleza
                ' Example: C/15 gives 7, C/3 falls through to the general 19.
                Case 1 : Return 15D
                Case 6, 8 : Return 24D
                Case 11 : Return 0D
                Case 15 : Return 7D
            End Select
        End If

        ' Every pair not listed above falls back to the general rate, including an unknown nature.
        Return RETENCION_GENERAL
    End Function

    ''' <summary>Cuenta PGC por defecto para el cargo en el asiento de la liquidación.</summary>
    Public Function CuentaCargoPorDefecto(ByVal clave As String) As String
        Select Case clave
            Case "A" : Return "526"
            Case "B", "D" : Return "662"
            Case Else : Return "629"
        End Select
    End Function

    ''' <summary>Cuenta PGC por defecto para el abono (líquido a pagar).</summary>
    Public Function CuentaLiquidoPorDefecto(ByVal clave As String) As String
        Select Case clave
            Case "A" : Return "572"
            Case "B", "D" : Return "528"
            Case Else : Return "410"
        End Select
    End Function

    ''' <summary>
    ''' Código de grupo del Modelo 123 (D = dividendos, R = resto de rentas).
    ''' </summary>
    Public Function GrupoModelo123(ByVal clave As String) As String
        ' Every key other than A, including D, is reported in group R.
        Return If(clave = "A", "D", "R")
    End Function
End Module
End Namespace
