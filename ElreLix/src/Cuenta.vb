''' <summary>
''' Holds one account record: an integer id plus four strings for the account, description, subgroup
''' and group. The constructor fills all five fields, and each is read or replaced afterwards
''' through its own property with no validation, so null or empty strings are kept as given.
''' </summary>
Public Class Cuenta


    Private _id As Integer
    Private _cuenta As String
    Private _descripcion As String
    Private _subgrupo As String
    Private _grupo As String


    ''' <summary>
    ''' Arguments map one-to-one onto the backing fields in order, so the caller must pass the
    ''' account value second.
    ''' </summary>
    Public Sub New(id As Integer, cuenta As String, descripcion As String, subgrupo As String, grupo As String)
        _id = id
        _cuenta = cuenta
        _descripcion = descripcion
        _subgrupo = subgrupo
        _grupo = grupo

    End Sub
    Public Property Id() As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            _id = value
        End Set
    End Property
    ''' <summary>
    ''' This property reads and writes the field filled by the constructor's cuenta argument.
    ''' </summary>
    Public Property bdo() As String
        Get
            Return _cuenta
        End Get
        Set(value As String)
            _cuenta = value
        End Set
    End Property
    Public Property Descripcion() As String
        Get
            Return _descripcion
        End Get
        Set(value As String)
            _descripcion = value
        End Set
    End Property
    Public Property Subgrupo() As String
        Get
            Return _subgrupo
        End Get
        Set(value As String)
            _subgrupo = value
        End Set
    End Property
    Public Property Grupo() As String
        Get
            Return _grupo
        End Get
        Set(value As String)
            _grupo = value
        End Set
    End Property
End Class
