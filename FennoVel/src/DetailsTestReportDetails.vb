Imports Recipe
Imports Recipe.Segments
Friend Class DetailsTestReportDetails
    Public _segmentIndex As Integer
    Public _segmentType As SegmentType
    ''' <summary>
    ''' Decimal.MinValue marks these temperature and rate fields as not yet set, so check for it
    ''' before using a value.
    ''' </summary>
    Public _startSegTemp As Decimal = Decimal.MinValue 'the set point programed by the test writer
    Public _startTemp As Decimal = Decimal.MinValue   'measured temp in a temp band
    Public _startTempTime As TimeSpan = New TimeSpan(0)
    Public _endSegTemp As Decimal = Decimal.MinValue
    Public _endTemp As Decimal = Decimal.MinValue
    Public _endTempTime As TimeSpan = New TimeSpan(0)
    ''' <summary>
    ''' A running sum and a sample count; dividing them gives the average only when the count is
    ''' above zero.
    ''' </summary>
    Public _measureAveTempTotal As Double = 0
    Public _measureAveTempValues As Integer = 0
    Public _rampRate As Decimal = Decimal.MinValue
    Public _measureRampRate As Decimal = Decimal.MinValue
    Public _maxTempDev As Decimal = 0    'derived with code
    ''' <summary>
    ''' Nothing on a TimeSpan is zero, the same as New TimeSpan(0).
    ''' </summary>
    Public _maxTempDevTime As TimeSpan = Nothing
    Public _rateExpected As Decimal = 0  'calculated with code
    Public _allowedTempDev As Decimal = 0
    Public _allowedRampDev As Decimal = 0

    Public _passOrFail As Boolean = False 'derived with code

    Sub New()

    End Sub

End Class
