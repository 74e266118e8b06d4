''' <summary>
''' Holds three Decimal values, X2Value, XValue and CValue, stored and returned exactly as set, with
''' each starting at zero on a new instance.
''' </summary>
Public Class aCRFTValues
    Private _X2Value As Decimal
    Private _XValue As Decimal
    Private _CValue As Decimal

    Public Property X2Value As Decimal
        Get
            Return _X2Value
        End Get
        Set(value As Decimal)
            _X2Value = value
        End Set
    End Property

    Public Property XValue As Decimal
        Get
            Return _XValue
        End Get
        Set(value As Decimal)
            _XValue = value
        End Set
    End Property

    Public Property CValue As Decimal
        Get
            Return _CValue
        End Get
        Set(value As Decimal)
            _CValue = value
        End Set
    End Property
End Class
