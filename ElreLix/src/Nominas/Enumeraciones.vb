' Declares the payroll enumerations. RelacionIrpf and CausaExtincion number their members
' implicitly from 0, while the other enumerations set every value explicitly.
Namespace Nominas

    ' Los valores numéricos son los que guardan las columnas INT de las tablas rrhh_*.

    Public Enum GradoDiscapacidad
        Ninguna = 0
        Entre33y65 = 1
        Igual33y65ConMovilidadReducida = 2
        Igual65OSuperior = 3
    End Enum

    Public Enum DuracionContrato
        ''' <summary>
        ''' There is no member with value 0, so a field that was never assigned holds a value that
        ''' is not a named member.
        ''' </summary>
        Indefinido = 1
        Temporal = 2
    End Enum

    Public Enum TipoSalario
        Mensual = 1
        Diario = 2
        SalarioHora = 3
    End Enum

    Public Enum SituacionFamiliar
        SolteroHijosACargo = 1
        ConyugeACargo = 2
        Otras = 3
    End Enum

    Public Enum ContingenciaIT
        Comun = 1
        Profesional = 2
    End Enum

    Public Enum ClaseHoraExtra
        Ninguna = 0
        Normal = 1
        FuerzaMayor = 2
    End Enum

    Public Enum RelacionIrpf
        ''' <summary>
        ''' General has the implicit value 0, so a new, unassigned field defaults to General.
        ''' </summary>
        General
        InferiorAnio
        RelacionEspecial
    End Enum

    Public Enum CausaExtincion
        ''' <summary>
        ''' These values are implicit, so inserting a member shifts the numbers of every member
        ''' after it.
        ''' </summary>
        FinContratoTemporal
        DespidoObjetivo
        DespidoImprocedente
        DespidoColectivo
        DimisionVoluntaria
        DespidoDisciplinarioProcedente
        NoSuperarPeriodoPrueba
        Otras
    End Enum

    Public Enum OrigenLinea
        ''' <summary>
        ''' Values are written to the origen column of rrhh_nominas_lineas through CInt, so changing
        ''' them changes the meaning of stored lines.
        ''' </summary>
        Devengo = 1
        PrestacionIT = 2
        ComplementoIT = 3
        DeduccionSS = 4
        DeduccionIRPF = 5
        DeduccionOtra = 6
        AportacionEmpresa = 7
    End Enum

End Namespace
