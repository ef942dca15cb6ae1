' Holds one subaccount record as thirteen private fields, each exposed through a public read/write
' property. The constructor fills every field from its positional arguments, and each property
' returns or overwrites its field without checks. A new instance therefore carries whatever values
' the caller passed, and any of them can be changed later through the matching setter.
Imports System.Drawing.Printing

Public Class SubCuenta

    ''' <summary>
    ''' Arguments map by position only, and eleven of them are Strings or Integers sitting side by
    ''' side, so swapping two of them compiles silently and stores values in the wrong fields.
    ''' Values are stored exactly as given, including Nothing for the strings, with no trimming or
    ''' validation.
    ''' </summary>
    Sub New(id As Integer, idorigen As Integer, idtipooperacion As Integer, subcuenta As String, conceptoSubcuenta As String, conceptoCuenta As String, origen As String, tipoDocumento As String, contrapartida As String, tipoiva As String, tiporetencion As String, modelos As String, recargo As Boolean)
        _id = id
        _idorigen = idorigen
        _idtipooperacion = idtipooperacion
        _subcuenta = subcuenta
        _conceptoSubcuenta = conceptoSubcuenta
        _conceptoCuenta = conceptoCuenta
        _origen = origen
        _tipoDocumento = tipoDocumento
        _contrapartida = contrapartida
        _tipoiva = tipoiva
        _tiporetencion = tiporetencion
        _modelos = modelos
        _recargo = recargo
    End Sub

    ''' <summary>
    ''' These backing fields are the only state of the object; no other constructor is declared, so
    ''' every instance gets all thirteen from the constructor call.
    ''' </summary>
    Private _id As Integer
    Private _idorigen As Integer
    Private _idtipooperacion As Integer
    Private _subcuenta As String
    Private _conceptoSubcuenta As String
    Private _conceptoCuenta As String
    Private _origen As String
    Private _tipoDocumento As String
    Private _contrapartida As String
    Private _tipoiva As String
    Private _tiporetencion As String
    Private _modelos As String
    Private _recargo As Boolean

    ''' <summary>
    ''' The setter replaces the identifier with no check, so code that keys records by Id must not
    ''' change it on an object that is already stored elsewhere.
    ''' </summary>
    Public Property Id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            _id = value
        End Set
    End Property

    Public Property Idorigen As Integer
        Get
            Return _idorigen
        End Get
        Set(value As Integer)
            _idorigen = value
        End Set
    End Property

    Public Property Idtipooperacion As Integer
        Get
            Return _idtipooperacion
        End Get
        Set(value As Integer)
            _idtipooperacion = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a String rather than a number, so any leading zeros in the value are kept as
    ''' given.
    ''' </summary>
    Public Property Subcuenta As String
        Get
            Return _subcuenta
        End Get
        Set(value As String)
            _subcuenta = value
        End Set
    End Property

    Public Property ConceptoSubcuenta As String
        Get
            Return _conceptoSubcuenta
        End Get
        Set(value As String)
            _conceptoSubcuenta = value
        End Set
    End Property

    Public Property ConceptoCuenta As String
        Get
            Return _conceptoCuenta
        End Get
        Set(value As String)
            _conceptoCuenta = value
        End Set
    End Property
    Public Property Origen As String
        Get
            Return _origen
        End Get
        Set(value As String)
            _origen = value
        End Set
    End Property
    Public Property TipoDocumento As String
        Get
            Return _tipoDocumento
        End Get
        Set(value As String)
            _tipoDocumento = value
        End Set
    End Property
    Public Property Contrapartida As String
        Get
            Return _contrapartida
        End Get
        Set(value As String)
            _contrapartida = value
        End Set
    End Property
    Public Property Tipoiva As String
        Get
            Return _tipoiva
        End Get
        Set(value As String)
            _tipoiva = value
        End Set
    End Property
    Public Property Tiporetencion As String
        Get
            Return _tiporetencion
        End Get
        Set(value As String)
            _tiporetencion = value
        End Set
    End Property
    Public Property Modelos As String
        Get
            Return _modelos
        End Get
        Set(value As String)
            _modelos = value
        End Set
    End Property
    ''' <summary>
    ''' The only Boolean in the record; the other twelve values are Integers or Strings.
    ''' </summary>
    Public Property Recargo As Boolean
        Get
            Return _recargo
        End Get
        Set(value As Boolean)
            _recargo = value
        End Set
    End Property
End Class
