Option Strict On
Option Explicit On

Namespace Nominas

    ''' <summary>Límites de base mínima y máxima de un grupo de cotización. Las bases mínima y máxima de los
    ''' grupos de ingresos bajos (8 a 11) son diarias; las del resto, mensuales.</summary>
    Public Class LimitesGrupo
        Public Property Grupo As Integer
        Public Property Descripcion As String = ""
        Public Property EsDiaria As Boolean
        Public Property BaseMinima As Decimal
        Public Property BaseMaxima As Decimal
    End Class

    ''' <summary>Porcentajes de una cotización, partidos entre empresa y trabajador.</summary>
    Public Structure TipoReparto
        Public Empresa As Decimal
        Public Trabajador As Decimal
        Public Sub New(empresa As Decimal, trabajador As Decimal)
            Me.Empresa = empresa
            Me.Trabajador = trabajador
        End Sub
        ''' <summary>
        ''' Rates are whole percentages, not fractions. For common contingencies, 23.6 + 4.7 gives
        ''' 28.3.
        ''' </summary>
        Public ReadOnly Property Total As Decimal
            Get
                Return Empresa + Trabajador
            End Get
        End Property
    End Structure

    ''' <summary>Un tramo del Mecanismo de Equidad Intergeneracional: la parte de la base que cae hasta el
    ''' tope del factor indicado se cotiza al tipo del tramo; el porcentaje sobrante, al tipo del siguiente.</summary>
    Public Class TramoSolidaridad
        Public Property HastaFactorTope As Decimal?
        Public Property Tipo As TipoReparto
    End Class

    ''' <summary>Todos los parámetros normativos del cálculo de cotización y liquidación, para un ejercicio.
    ''' Son variables: cada año, el legislador fija topes y tipos. Un nuevo ejercicio es una nueva
    ''' configuración de esta clase.</summary>
    Public Class ParametrosCotizacion

        Public Property Ejercicio As Integer
        Public Property TopeMaximoMensual As Decimal
        Public Property TopeMinimoMensual As Decimal
        Public Property Grupos As Dictionary(Of Integer, LimitesGrupo) = New Dictionary(Of Integer, LimitesGrupo)()

        'Porcentajes por concepto de recaudación conjunta
        Public Property ContingenciasComunes As TipoReparto
        ''' <summary>
        ''' Being a structure, any rate left unset in a configuration is 0 for both parties rather
        ''' than Nothing.
        ''' </summary>
        Public Property MEI As TipoReparto
        Public Property DesempleoIndefinido As TipoReparto
        Public Property DesempleoTemporal As TipoReparto
        Public Property Fogasa As TipoReparto
        Public Property FormacionProfesional As TipoReparto
        Public Property HorasExtraFuerzaMayor As TipoReparto
        Public Property HorasExtraNormales As TipoReparto

        'Tramos del Mecanismo de Equidad Intergeneracional, en orden de factor tope creciente
        Public Property Solidaridad As List(Of TramoSolidaridad) = New List(Of TramoSolidaridad)()

        'IT: porcentajes de la prestación por tramos de días
        Public Property ITComunPorcentajeDias4a20 As Decimal = 60D
        ''' <summary>
        ''' These defaults apply to every instance, including years whose factory method does not
        ''' set them.
        ''' </summary>
        Public Property ITComunPorcentajeDesdeDia21 As Decimal = 75D
        Public Property ITProfesionalPorcentaje As Decimal = 75D

        ''' <summary>Devuelve los límites del grupo de cotización indicado.</summary>
        Public Function Grupo(numero As Integer) As LimitesGrupo
            Dim g As LimitesGrupo = Nothing
            If Not Grupos.TryGetValue(numero, g) Then
                ' An unknown group number fails here with an ArgumentException naming the year,
                ' instead of returning Nothing.
                Throw New ArgumentException($"Grupo de cotización {numero} no definido para {Ejercicio}.")
            End If
            Return g
        End Function

        ''' <summary>Parámetros del ejercicio 2026.</summary>
        Public Shared Function Ejercicio2026() As ParametrosCotizacion
            Dim p As New ParametrosCotizacion With {
                .Ejercicio = 2026,
                .TopeMaximoMensual = 5101.2D,
                .TopeMinimoMensual = 1424.4D,
                .ContingenciasComunes = New TipoReparto(23.6D, 4.7D),
                .MEI = New TipoReparto(0.75D, 0.15D),
                .DesempleoIndefinido = New TipoReparto(5.5D, 1.55D),
                .DesempleoTemporal = New TipoReparto(6.7D, 1.6D),
                .Fogasa = New TipoReparto(0.2D, 0D),
                .FormacionProfesional = New TipoReparto(0.6D, 0.1D),
                .HorasExtraFuerzaMayor = New TipoReparto(12D, 2D),
                .HorasExtraNormales = New TipoReparto(23.6D, 4.7D)
            }
            ' Bands must stay in ascending order of factor. With the 5101.2 cap, the first band
            ' reaches 5611.32 (×1.1) and the second 7651.80 (×1.5).
            p.Solidaridad.Add(New TramoSolidaridad With {.HastaFactorTope = 1.1D, .Tipo = New TipoReparto(0.96D, 0.19D)})
            p.Solidaridad.Add(New TramoSolidaridad With {.HastaFactorTope = 1.5D, .Tipo = New TipoReparto(1.04D, 0.21D)})
            ' A Nothing factor marks the open-ended last band, which takes everything above the
            ' previous limit. It must stay last.
            p.Solidaridad.Add(New TramoSolidaridad With {.HastaFactorTope = Nothing, .Tipo = New TipoReparto(1.22D, 0.24D)})
            Dim g = Sub(n As Integer, d As String, diaria As Boolean, mn As Decimal, mx As Decimal)
                        ' The indexer overwrites an existing group with the same number instead of
                        ' throwing on a duplicate.
                        p.Grupos(n) = New LimitesGrupo With {.Grupo = n, .Descripcion = d, .EsDiaria = diaria, .BaseMinima = mn, .BaseMaxima = mx}
                    End Sub
            ' The maximum for groups 1 to 7 equals TopeMaximoMensual. Keep them in step when a new
            ' year's figures are entered.
            g(1, "Ingenieros y Licenciados", False, 1989.3D, 5101.2D)
            g(2, "Ingenieros Técnicos, Peritos y Ayudantes Titulados", False, 1649.7D, 5101.2D)
            g(3, "Jefes Administrativos y de Taller", False, 1435.2D, 5101.2D)
            g(4, "Ayudantes no Titulados", False, 1424.4D, 5101.2D)
            g(5, "Oficiales Administrativos", False, 1424.4D, 5101.2D)
            g(6, "Subalternos", False, 1424.4D, 5101.2D)
            g(7, "Auxiliares Administrativos", False, 1424.4D, 5101.2D)
            ' The daily figures are the monthly caps divided by 30: 47.48 × 30 = 1424.4 and 170.04
            ' × 30 = 5101.2.
            g(8, "Oficiales de primera y segunda", True, 47.48D, 170.04D)
            g(9, "Oficiales de tercera y Especialistas", True, 47.48D, 170.04D)
            g(10, "Peones", True, 47.48D, 170.04D)
            g(11, "Trabajadores menores de dieciocho años", True, 47.48D, 170.04D)
            Return p
        End Function

    End Class

End Namespace
