' Describes one user account for XML storage: ID, password, level and creation date, each written
' as an attribute. Objects are built either empty, for the serializer, or with all four values at
' once; nothing is checked or converted.
Imports System.Xml.Serialization

<Serializable()> Public Class Users
    ''' <summary>
    ''' Only four distinct values exist, 0 to 3; every later name is an alias equal to one of them,
    ''' and five aliases share the value 3.
    ''' </summary>
    Public Enum UserLevel
        Standard
        Advanced
        Administrator
        Fendelia
        Basic = Standard
        Service = Advanced
        Admin = Administrator
        SystemAdmin = Fendelia
        Manufacture = Fendelia
        Development = Fendelia
        Developer_Access = Fendelia
    End Enum

    Private _ID As String

    <XmlAttribute()> Public Property Password() As String
        Get
            Return _Password
        End Get
        Set(value As String)
            _Password = value
        End Set
    End Property

    Private _Password As String

    <XmlAttribute()> Public Property ID() As String
        Get
            Return _ID
        End Get
        Set(value As String)
            _ID = value
        End Set
    End Property

    ''' <summary>
    ''' A user whose XML has no Level attribute stays at Standard.
    ''' </summary>
    Private _Level As UserLevel = UserLevel.Standard

    <XmlAttribute()> Public Property Level() As UserLevel
        Get
            Return _Level
        End Get
        Set(value As UserLevel)
            _Level = value
        End Set
    End Property

    Private _DateCreated As String

    <XmlAttribute()> Public Property DateCreated() As String
        Get
            Return _DateCreated
        End Get
        Set(value As String)
            _DateCreated = value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer needs a public parameterless constructor to create objects when reading.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Assigns the fields directly; DateCreated is kept as given, in no enforced format.
    ''' </summary>
    Public Sub New(ByVal ID As String, ByVal Password As String, ByVal Level As UserLevel, ByVal DateCreated As String)
        _ID = ID
        _Password = Password
        _Level = Level
        _DateCreated = DateCreated
    End Sub
End Class
