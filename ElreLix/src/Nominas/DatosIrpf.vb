Namespace Nominas

    ''' <summary>
    ''' Worker inputs for one Ejercicio. The amounts are yearly totals, as RetribucionAnual and
    ''' CotizacionesAnuales state.
    ''' </summary>
    Public Class DatosIrpf
        Public Property Ejercicio As Integer
        Public Property AnioNacimiento As Integer        ' - año de nacimiento para los mayores de 65
        ''' <summary>
        ''' These defaults apply when nothing is declared: family situation Otras, no disability,
        ''' General relationship.
        ''' </summary>
        Public Property Situacion As SituacionFamiliar = SituacionFamiliar.Otras
        Public Property Discapacidad As GradoDiscapacidad = GradoDiscapacidad.Ninguna
        Public Property Relacion As RelacionIrpf = RelacionIrpf.General
        Public Property MovilidadGeografica As Boolean
        Public Property Pensionista As Boolean
        Public Property DesempleadoInscrito As Boolean
        Public Property PrestamoVivienda As Boolean
        Public Property CeutaMelilla As Boolean
        ''' <summary>Pensión compensatoria al cónyuge (art. 42.2.b)).</summary>
        Public Property PensionCompensatoriaConyuge As Decimal
        ''' <summary>Anualidades por alimentos a los hijos (art. 42.2.c)).</summary>
        Public Property AnualidadesAlimentosHijos As Decimal
        ''' <summary>
        ''' Both lists start empty, so a worker with no family has an empty list, not Nothing.
        ''' </summary>
        Public Property Descendientes As New List(Of Descendiente)
        Public Property Ascendientes As New List(Of Ascendiente)
        Public Property RetribucionAnual As Decimal
        ''' <summary>Cotizaciones a la Seguridad Social, sindicatos y cuotas colegiales obligatorias.</summary>
        Public Property CotizacionesAnuales As Decimal
        ''' <summary>Reducción del art. 18.4 por importes irregulares y extraordinarios. Declarado siempre, aunque la empresa no la aplique.</summary>
        Public Property ReduccionIrregulares As Decimal

    End Class
End Namespace
