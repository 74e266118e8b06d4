''' <summary>
''' Pairs a text value with a Decimal version number, both stored as set with no checks, starting as
''' Nothing and 0.
''' </summary>
Public Class aHead
    Private _Text As String
    Private _Version As Decimal

    Public Property Text As String
        Get
            Return _Text
        End Get
        Set(value As String)
            _Text = value
        End Set
    End Property
    Public Property Version As Decimal
        Get
            Return _Version
        End Get
        Set(ByVal value As Decimal)
            _Version = value
        End Set
    End Property
End Class
