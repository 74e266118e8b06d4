''' <summary>
''' A plain button that can be marked as selected, like the navigation buttons.
''' </summary>
Public Class StandardButton
    Inherits Button

    Private _selected As Boolean

    Public Property Selected() As Boolean
        Get
            Return _selected
        End Get
        Set(ByVal value As Boolean)
            _selected = value
        End Set
    End Property
End Class
