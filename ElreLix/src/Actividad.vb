''' <summary>
''' Holds one activity record in memory: an id, epigrafe, description, invoice series, a principal
''' flag and alta and baja dates. The constructor fills every field at once, and each property then
''' reads or writes its own backing field directly, with no validation or conversion.
''' </summary>
Public Class Actividad
    Private _id As Integer
    Private _epigrafe As String
    Private _descripcion As String
    Private _seriefactura As String
    Private _principal As Boolean
    Private _alta As DateTime
    Private baja As DateTime

    ''' <summary>
    ''' Every argument is stored as given; Date and DateTime are the same type in VB, so alta and
    ''' baja keep their exact values.
    ''' </summary>
    Public Sub New(id As Integer, epigrafe As String, descripcion As String, seriefactura As String, principal As Boolean, alta As Date, baja As Date)
        _id = id
        _epigrafe = epigrafe
        _descripcion = descripcion
        _seriefactura = seriefactura
        _principal = principal
        _alta = alta
        ' Me. is needed here, since a bare baja would name the parameter and leave the field at
        ' its default date.
        Me.baja = baja
    End Sub

    Public Property Id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            _id = value
        End Set
    End Property

    Public Property Epigrafe As String
        Get
            Return _epigrafe
        End Get
        Set(value As String)
            _epigrafe = value
        End Set
    End Property

    Public Property Descripcion As String
        Get
            Return _descripcion
        End Get
        Set(value As String)
            _descripcion = value
        End Set
    End Property

    Public Property Seriefactura As String
        Get
            Return _seriefactura
        End Get
        Set(value As String)
            _seriefactura = value
        End Set
    End Property

    Public Property Principal As Boolean
        Get
            Return _principal
        End Get
        Set(value As Boolean)
            _principal = value
        End Set
    End Property

    Public Property Alta As DateTime
        Get
            Return _alta
        End Get
        Set(value As DateTime)
            _alta = value
        End Set
    End Property

    ''' <summary>
    ''' A property named Baja would clash with the field baja, because VB names ignore case; this
    ''' property reads and writes that field.
    ''' </summary>
    Public Property Baja1 As Date
        Get
            Return baja
        End Get
        Set(value As Date)
            baja = value
        End Set
    End Property
End Class
