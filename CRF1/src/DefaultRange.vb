' Builds the default range settings and defines the XML shape they are stored in.
' DefaultRange.Create gives a RangeCriteria ten head labels in Head0 through Head9 and ten
' aRangeModel entries in RangeModel. Every entry gets a temperature range of -90 to 25, a cooling
' and a heating rate range of 0.12 to 5, and CRFT values X2Value 1, XValue 2, CValue 12.34. The
' entries therefore differ only in the single number held in ApplicableModel, 0 through 9.
' RangeCriteria and aRangeModel carry XmlElement attributes that fix how their members appear when
' serialized.
Imports System.Xml.Serialization
Public Class DefaultRange

    ''' <summary>
    ''' Sets PartNo to 0 and Issue to "A". It then appends to ranges.RangeModel without clearing
    ''' it, so a second call adds ten more models. The HeadN objects must already exist; the
    ''' RangeCriteria field initializers provide them.
    ''' </summary>
    Public Sub Create(ByVal ranges As RangeCriteria)

        ' ranges must not be Nothing, or this line throws a NullReferenceException. Its RangeModel
        ' must not have been set to Nothing, or the first Add below throws.
        ranges.PartNo = 0
        ranges.Issue = "A"

        ' Ten temperature ranges, one per model. Each slot is its own object, so editing one
        ' model's limits later does not touch the others.
        Dim range(9) As aTemperatureRange
        range(0) = New aTemperatureRange
        range(1) = New aTemperatureRange
        range(2) = New aTemperatureRange
        range(3) = New aTemperatureRange
        range(4) = New aTemperatureRange
        range(5) = New aTemperatureRange
        range(6) = New aTemperatureRange
        range(7) = New aTemperatureRange
        range(8) = New aTemperatureRange
        range(9) = New aTemperatureRange

        ' Twenty rate ranges: slot i is model i's cooling range and slot i + 10 its heating range.
        ' For example, model 3 takes rateRange(3) and rateRange(13).
        Dim rateRange(19) As aRateRange
        rateRange(0) = New aRateRange
        rateRange(1) = New aRateRange
        rateRange(2) = New aRateRange
        rateRange(3) = New aRateRange
        rateRange(4) = New aRateRange
        rateRange(5) = New aRateRange
        rateRange(6) = New aRateRange
        rateRange(7) = New aRateRange
        rateRange(8) = New aRateRange
        rateRange(9) = New aRateRange
        rateRange(10) = New aRateRange
        rateRange(11) = New aRateRange
        rateRange(12) = New aRateRange
        rateRange(13) = New aRateRange
        rateRange(14) = New aRateRange
        rateRange(15) = New aRateRange
        rateRange(16) = New aRateRange
        rateRange(17) = New aRateRange
        rateRange(18) = New aRateRange
        rateRange(19) = New aRateRange

        ' One aRangeModel per model index 0 to 9; these are the objects that end up in
        ' ranges.RangeModel.
        Dim rangeV(9) As aRangeModel
        rangeV(0) = New aRangeModel
        rangeV(1) = New aRangeModel
        rangeV(2) = New aRangeModel
        rangeV(3) = New aRangeModel
        rangeV(4) = New aRangeModel
        rangeV(5) = New aRangeModel
        rangeV(6) = New aRangeModel
        rangeV(7) = New aRangeModel
        rangeV(8) = New aRangeModel
        rangeV(9) = New aRangeModel

        ' One CRFT value set per model, kept as separate instances even though all hold the same
        ' numbers.
        Dim databaseVal(9) As aCRFTValues
        databaseVal(0) = New aCRFTValues
        databaseVal(1) = New aCRFTValues
        databaseVal(2) = New aCRFTValues
        databaseVal(3) = New aCRFTValues
        databaseVal(4) = New aCRFTValues
        databaseVal(5) = New aCRFTValues
        databaseVal(6) = New aCRFTValues
        databaseVal(7) = New aCRFTValues
        databaseVal(8) = New aCRFTValues
        databaseVal(9) = New aCRFTValues

        ' Each label's position, Head0 to Head9, matches the number added to ApplicableModel for
        ' the model of the same index below. Version is reset to Nothing on every head.
        ranges.Head0.Text = "CBS Straw"
        ranges.Head0.Version = Nothing
        ranges.Head1.Text = "IMV Straw"
        ranges.Head1.Version = Nothing
        ranges.Head2.Text = "Cryovial (0.5ml)"
        ranges.Head2.Version = Nothing
        ranges.Head3.Text = "Flat"
        ranges.Head3.Version = Nothing
        ' Head4 is labelled "[UNUSED]", yet model 4 below still gets the same ranges and values as
        ' every other model.
        ranges.Head4.Text = "[UNUSED]"
        ranges.Head4.Version = Nothing
        ranges.Head5.Text = "Matrix Tube (SLAS Microplate)"
        ranges.Head5.Version = Nothing
        ranges.Head6.Text = "Cryovial (1.0ml)"
        ranges.Head6.Version = Nothing
        ranges.Head7.Text = "CBS Combined"
        ranges.Head7.Version = Nothing
        ranges.Head8.Text = "IMV Combined"
        ranges.Head8.Version = Nothing
        ranges.Head9.Text = "Variable"
        ranges.Head9.Version = Nothing

        ' Every model uses the same limits, with Min -90 below Max 25.
        range(0).Max = 25
        range(0).Min = -90

        ' Cooling and heating share the bounds 0.12 to 5, so only the Type string tells the two
        ' entries apart.
        rateRange(0).Type = "Cooling"
        rateRange(0).Max = 5
        rateRange(0).Min = 0.12
        rateRange(10).Type = "Heating"
        rateRange(10).Max = 5
        rateRange(10).Min = 0.12

        ' The three CRFT numbers are identical for all ten models.
        databaseVal(0).X2Value = 1
        databaseVal(0).XValue = 2
        databaseVal(0).CValue = 12.34

        ' Each model gets a fresh list holding only its own index. A model meant to cover several
        ' indices would need more Add calls here.
        rangeV(0).ApplicableModel = New List(Of Integer)
        rangeV(0).ApplicableModel.Add(0)
        rangeV(0).TemperatureRange = range(0)
        ' Every model lists its cooling range first and its heating range second.
        rangeV(0).RateRange = New List(Of aRateRange)
        rangeV(0).RateRange.Add(rateRange(0))
        rangeV(0).RateRange.Add(rateRange(10))
        rangeV(0).CRFTValues = databaseVal(0)

        ' Models are appended in index order, so RangeModel(k) holds model k only when the list
        ' started empty.
        ranges.RangeModel.Add(rangeV(0))


        ' Models 1 to 9 repeat the block above, with index i in place of 0 and rateRange(i + 10)
        ' as the heating range.
        range(1).Max = 25
        range(1).Min = -90

        rateRange(1).Type = "Cooling"
        rateRange(1).Max = 5
        rateRange(1).Min = 0.12
        rateRange(11).Type = "Heating"
        rateRange(11).Max = 5
        rateRange(11).Min = 0.12

        databaseVal(1).X2Value = 1
        databaseVal(1).XValue = 2
        databaseVal(1).CValue = 12.34

        rangeV(1).ApplicableModel = New List(Of Integer)
        rangeV(1).ApplicableModel.Add(1)
        rangeV(1).TemperatureRange = range(1)
        rangeV(1).RateRange = New List(Of aRateRange)
        rangeV(1).RateRange.Add(rateRange(1))
        rangeV(1).RateRange.Add(rateRange(11))
        rangeV(1).CRFTValues = databaseVal(1)

        ranges.RangeModel.Add(rangeV(1))

        ' Model 2 shares index 2 with Head2, "Cryovial (0.5ml)".
        range(2).Max = 25
        range(2).Min = -90

        rateRange(2).Type = "Cooling"
        rateRange(2).Max = 5
        rateRange(2).Min = 0.12
        rateRange(12).Type = "Heating"
        rateRange(12).Max = 5
        rateRange(12).Min = 0.12

        databaseVal(2).X2Value = 1
        databaseVal(2).XValue = 2
        databaseVal(2).CValue = 12.34

        rangeV(2).ApplicableModel = New List(Of Integer)
        rangeV(2).ApplicableModel.Add(2)
        rangeV(2).TemperatureRange = range(2)
        rangeV(2).RateRange = New List(Of aRateRange)
        rangeV(2).RateRange.Add(rateRange(2))
        rangeV(2).RateRange.Add(rateRange(12))
        rangeV(2).CRFTValues = databaseVal(2)

        ranges.RangeModel.Add(rangeV(2))

        range(3).Max = 25
        range(3).Min = -90

        rateRange(3).Type = "Cooling"
        rateRange(3).Max = 5
        rateRange(3).Min = 0.12
        rateRange(13).Type = "Heating"
        rateRange(13).Max = 5
        rateRange(13).Min = 0.12

        databaseVal(3).X2Value = 1
        databaseVal(3).XValue = 2
        databaseVal(3).CValue = 12.34

        rangeV(3).ApplicableModel = New List(Of Integer)
        rangeV(3).ApplicableModel.Add(3)
        rangeV(3).TemperatureRange = range(3)
        rangeV(3).RateRange = New List(Of aRateRange)
        rangeV(3).RateRange.Add(rateRange(3))
        rangeV(3).RateRange.Add(rateRange(13))
        rangeV(3).CRFTValues = databaseVal(3)

        ranges.RangeModel.Add(rangeV(3))

        range(4).Max = 25
        range(4).Min = -90

        rateRange(4).Type = "Cooling"
        rateRange(4).Max = 5
        rateRange(4).Min = 0.12
        rateRange(14).Type = "Heating"
        rateRange(14).Max = 5
        rateRange(14).Min = 0.12

        databaseVal(4).X2Value = 1
        databaseVal(4).XValue = 2
        databaseVal(4).CValue = 12.34

        rangeV(4).ApplicableModel = New List(Of Integer)
        rangeV(4).ApplicableModel.Add(4)
        rangeV(4).TemperatureRange = range(4)
        rangeV(4).RateRange = New List(Of aRateRange)
        rangeV(4).RateRange.Add(rateRange(4))
        rangeV(4).RateRange.Add(rateRange(14))
        rangeV(4).CRFTValues = databaseVal(4)

        ranges.RangeModel.Add(rangeV(4))

        range(5).Max = 25
        range(5).Min = -90

        rateRange(5).Type = "Cooling"
        rateRange(5).Max = 5
        rateRange(5).Min = 0.12
        rateRange(15).Type = "Heating"
        rateRange(15).Max = 5
        rateRange(15).Min = 0.12

        databaseVal(5).X2Value = 1
        databaseVal(5).XValue = 2
        databaseVal(5).CValue = 12.34

        rangeV(5).ApplicableModel = New List(Of Integer)
        rangeV(5).ApplicableModel.Add(5)
        rangeV(5).TemperatureRange = range(5)
        rangeV(5).RateRange = New List(Of aRateRange)
        rangeV(5).RateRange.Add(rateRange(5))
        rangeV(5).RateRange.Add(rateRange(15))
        rangeV(5).CRFTValues = databaseVal(5)

        ranges.RangeModel.Add(rangeV(5))

        ' Model 6 shares index 6 with Head6, "Cryovial (1.0ml)".
        range(6).Max = 25
        range(6).Min = -90

        rateRange(6).Type = "Cooling"
        rateRange(6).Max = 5
        rateRange(6).Min = 0.12
        rateRange(16).Type = "Heating"
        rateRange(16).Max = 5
        rateRange(16).Min = 0.12

        databaseVal(6).X2Value = 1
        databaseVal(6).XValue = 2
        databaseVal(6).CValue = 12.34

        rangeV(6).ApplicableModel = New List(Of Integer)
        rangeV(6).ApplicableModel.Add(6)
        rangeV(6).TemperatureRange = range(6)
        rangeV(6).RateRange = New List(Of aRateRange)
        rangeV(6).RateRange.Add(rateRange(6))
        rangeV(6).RateRange.Add(rateRange(16))
        rangeV(6).CRFTValues = databaseVal(6)

        ranges.RangeModel.Add(rangeV(6))

        range(7).Max = 25
        range(7).Min = -90

        rateRange(7).Type = "Cooling"
        rateRange(7).Max = 5
        rateRange(7).Min = 0.12
        rateRange(17).Type = "Heating"
        rateRange(17).Max = 5
        rateRange(17).Min = 0.12

        databaseVal(7).X2Value = 1
        databaseVal(7).XValue = 2
        databaseVal(7).CValue = 12.34

        rangeV(7).ApplicableModel = New List(Of Integer)
        rangeV(7).ApplicableModel.Add(7)
        rangeV(7).TemperatureRange = range(7)
        rangeV(7).RateRange = New List(Of aRateRange)
        rangeV(7).RateRange.Add(rateRange(7))
        rangeV(7).RateRange.Add(rateRange(17))
        rangeV(7).CRFTValues = databaseVal(7)

        ranges.RangeModel.Add(rangeV(7))

        range(8).Max = 25
        range(8).Min = -90

        rateRange(8).Type = "Cooling"
        rateRange(8).Max = 5
        rateRange(8).Min = 0.12
        rateRange(18).Type = "Heating"
        rateRange(18).Max = 5
        rateRange(18).Min = 0.12

        databaseVal(8).X2Value = 1
        databaseVal(8).XValue = 2
        databaseVal(8).CValue = 12.34

        rangeV(8).ApplicableModel = New List(Of Integer)
        rangeV(8).ApplicableModel.Add(8)
        rangeV(8).TemperatureRange = range(8)
        rangeV(8).RateRange = New List(Of aRateRange)
        rangeV(8).RateRange.Add(rateRange(8))
        rangeV(8).RateRange.Add(rateRange(18))
        rangeV(8).CRFTValues = databaseVal(8)

        ranges.RangeModel.Add(rangeV(8))

        range(9).Max = 25
        range(9).Min = -90

        rateRange(9).Type = "Cooling"
        rateRange(9).Max = 5
        rateRange(9).Min = 0.12
        rateRange(19).Type = "Heating"
        rateRange(19).Max = 5
        rateRange(19).Min = 0.12

        databaseVal(9).X2Value = 1
        databaseVal(9).XValue = 2
        databaseVal(9).CValue = 12.34

        rangeV(9).ApplicableModel = New List(Of Integer)
        ' Index 9 matches Head9, "Variable".
        rangeV(9).ApplicableModel.Add(9)
        rangeV(9).TemperatureRange = range(9)
        rangeV(9).RateRange = New List(Of aRateRange)
        rangeV(9).RateRange.Add(rateRange(9))
        rangeV(9).RateRange.Add(rateRange(19))
        rangeV(9).CRFTValues = databaseVal(9)


        ' Last of the ten; after this, RangeModel has grown by exactly ten entries.
        ranges.RangeModel.Add(rangeV(9))

    End Sub
End Class
''' <summary>
''' Root object for the range settings: PartNo, Issue, the model list and ten fixed heads. Field
''' initializers give each new instance an empty model list and ten distinct aHead objects. PartNo
''' starts at 0 and Issue at Nothing until set.
''' </summary>
<Serializable()> Public Class RangeCriteria

    Private _issue As String
    Private _partNo As Integer

    ''' <summary>
    ''' Backs the RangeModel property and holds aRangeModel entries.
    ''' </summary>
    Private _configList As List(Of aRangeModel) = New List(Of aRangeModel)

    Private _Head0 As aHead = New aHead
    Private _Head1 As aHead = New aHead
    Private _Head2 As aHead = New aHead
    Private _Head3 As aHead = New aHead
    Private _Head4 As aHead = New aHead
    Private _Head5 As aHead = New aHead
    Private _Head6 As aHead = New aHead
    Private _Head7 As aHead = New aHead
    Private _Head8 As aHead = New aHead
    Private _Head9 As aHead = New aHead

    ''' <summary>
    ''' The XmlElement names repeat the property names, pinning the element names so that renaming a
    ''' property does not change the XML.
    ''' </summary>
    <XmlElement("PartNo")> _
    Public Property PartNo() As Integer
        Get
            Return _partNo
        End Get
        Set(ByVal Value As Integer)
            _partNo = Value
        End Set
    End Property
    <XmlElement("Issue")> _
    Public Property Issue() As String
        Get
            Return _issue
        End Get
        Set(ByVal Value As String)
            _issue = Value
        End Set
    End Property
 
    ''' <summary>
    ''' XmlElement on a list makes XmlSerializer write each aRangeModel as its own repeated
    ''' RangeModel element directly under the root, with no wrapping element.
    ''' </summary>
    <XmlElement()> _
    Public Property RangeModel() As List(Of aRangeModel)
        Get
            Return _configList
        End Get
        Set(ByVal Value As List(Of aRangeModel))
            ' Accepts Nothing. DefaultRange.Create would then throw on its first Add.
            _configList = Value
        End Set
    End Property
    ''' <summary>
    ''' Ten fixed head properties rather than a list, so the number of heads is set by this class.
    ''' An eleventh head would need a new field, property and XmlElement name.
    ''' </summary>
    <XmlElement("Head0")> _
    Public Property Head0() As aHead
        Get
            Return _Head0
        End Get
        Set(ByVal Value As aHead)
            _Head0 = Value
        End Set
    End Property
    <XmlElement("Head1")> _
    Public Property Head1() As aHead
        Get
            Return _Head1
        End Get
        Set(ByVal Value As aHead)
            _Head1 = Value
        End Set
    End Property
    <XmlElement("Head2")> _
    Public Property Head2() As aHead
        Get
            Return _Head2
        End Get
        Set(ByVal Value As aHead)
            _Head2 = Value
        End Set
    End Property
    <XmlElement("Head3")> _
    Public Property Head3() As aHead
        Get
            Return _Head3
        End Get
        Set(ByVal Value As aHead)
            _Head3 = Value
        End Set
    End Property
    <XmlElement("Head4")> _
    Public Property Head4() As aHead
        Get
            Return _Head4
        End Get
        Set(ByVal Value As aHead)
            _Head4 = Value
        End Set
    End Property
    <XmlElement("Head5")> _
    Public Property Head5() As aHead
        Get
            Return _Head5
        End Get
        Set(ByVal Value As aHead)
            _Head5 = Value
        End Set
    End Property
    <XmlElement("Head6")> _
    Public Property Head6() As aHead
        Get
            Return _Head6
        End Get
        Set(ByVal Value As aHead)
            _Head6 = Value
        End Set
    End Property
    <XmlElement("Head7")> _
    Public Property Head7() As aHead
        Get
            Return _Head7
        End Get
        Set(ByVal Value As aHead)
            _Head7 = Value
        End Set
    End Property
    <XmlElement("Head8")> _
    Public Property Head8() As aHead
        Get
            Return _Head8
        End Get
        Set(ByVal Value As aHead)
            _Head8 = Value
        End Set
    End Property
    <XmlElement("Head9")> _
    Public Property Head9() As aHead
        Get
            Return _Head9
        End Get
        Set(ByVal Value As aHead)
            _Head9 = Value
        End Set
    End Property

End Class

''' <summary>
''' One range entry: the model indices it applies to, one temperature range, a list of rate ranges
''' and one CRFT value set. Unlike RangeCriteria, no field is initialized, so a new instance has
''' Nothing in all four until assigned, as DefaultRange.Create does for each.
''' </summary>
Public Class aRangeModel
    Private _appModel As List(Of Integer)
    Private _tempRange As aTemperatureRange
    Private _rateRange As List(Of aRateRange)
    Private _CRFTValues As aCRFTValues

    ''' <summary>
    ''' As with RangeModel, XmlElement on a list writes each integer as a repeated ApplicableModel
    ''' element with no wrapper.
    ''' </summary>
    <XmlElement()> _
    Public Property ApplicableModel() As List(Of Integer)
        Get
            Return _appModel
        End Get
        Set(ByVal Value As List(Of Integer))
            _appModel = Value
        End Set
    End Property

    ''' <summary>
    ''' A single object, not a list, so each entry holds exactly one temperature range.
    ''' </summary>
    <XmlElement()> _
    Public Property TemperatureRange() As aTemperatureRange
        Get
            Return _tempRange
        End Get
        Set(ByVal Value As aTemperatureRange)
            _tempRange = Value
        End Set
    End Property
 
    ''' <summary>
    ''' Each rate range is written as a repeated RateRange element. Create puts cooling before
    ''' heating, and that order is kept in the XML.
    ''' </summary>
    <XmlElement()> _
    Public Property RateRange() As List(Of aRateRange)
        Get
            Return _rateRange
        End Get
        Set(ByVal Value As List(Of aRateRange))
            _rateRange = Value
        End Set
    End Property
    ''' <summary>
    ''' A single object, so each entry carries one CRFT value set.
    ''' </summary>
    <XmlElement()> _
    Public Property CRFTValues() As aCRFTValues
        Get
            Return _CRFTValues
        End Get
        Set(ByVal Value As aCRFTValues)
            _CRFTValues = Value
        End Set
    End Property
End Class
''' <summary>
''' Wraps one string in Value. It has no XML attributes, so XmlSerializer would use the default
''' element name Value.
''' </summary>
Public Class aApplicableModel

    Private valueField As String

    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set(ByVal value As String)
            Me.valueField = value
        End Set
    End Property
End Class
