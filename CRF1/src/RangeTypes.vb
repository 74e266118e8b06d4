''' <summary>
''' Index of a rate range in aRangeModel.RateRange: DefaultRange adds cooling first.
''' </summary>
Public Enum RateRanges
    Cooling = 0
    Heating = 1
End Enum

''' <summary>
''' The plate temperature limits of a head, in °C.
''' </summary>
Public Class aTemperatureRange
    Private _max As Decimal
    Private _min As Decimal

    Public Property Max As Decimal
        Get
            Return _max
        End Get
        Set(value As Decimal)
            _max = value
        End Set
    End Property

    Public Property Min As Decimal
        Get
            Return _min
        End Get
        Set(value As Decimal)
            _min = value
        End Set
    End Property
End Class

''' <summary>
''' The ramp rate limits of a head in °C per minute; Type is "Cooling" or "Heating".
''' </summary>
Public Class aRateRange
    Private _type As String
    Private _max As Decimal
    Private _min As Decimal

    Public Property Type As String
        Get
            Return _type
        End Get
        Set(value As String)
            _type = value
        End Set
    End Property

    Public Property Max As Decimal
        Get
            Return _max
        End Get
        Set(value As Decimal)
            _max = value
        End Set
    End Property

    Public Property Min As Decimal
        Get
            Return _min
        End Get
        Set(value As Decimal)
            _min = value
        End Set
    End Property
End Class
