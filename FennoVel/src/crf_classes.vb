''' <summary>
''' Class to contain Test Report
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public Class TestReport

    'Data Members
    Private _testDateTime As DateTime
    Private _testedBy As String = String.Empty
    Private _profileRun As String = String.Empty
    ''' <summary>
    ''' Assigning Nothing to an Integer gives 0, so ProfileID reads 0 until it is set.
    ''' </summary>
    Private _profileID As Integer = Nothing
    Private _testDatafolder As String = String.Empty
    Private _testDateFile As String = String.Empty
    Private _unitType As String = String.Empty
    Private _unitVariant As String = String.Empty
    Private _unitSerial As String = String.Empty
    Private _unitSerialPrefix As String = String.Empty
    Private _cloneFilePartNo As String = String.Empty
    Private _cloneFilePartIssue As String = String.Empty
    Private _notes As String = String.Empty
    ''' <summary>
    ''' The recipe is created with each report, so ProgramRecipe returns an object rather than
    ''' Nothing unless a caller assigns Nothing through the setter.
    ''' </summary>
    Private _program As New FennoVel.Recipe.Program
    ''' <summary>
    ''' The list exists from construction, so AddData and ClearData work on a new report without any
    ''' setup call.
    ''' </summary>
    Private _recordedData As New List(Of RunData)
    'Properties
    <Xml.Serialization.XmlIgnore()> _
    Public Property TestDateTime As DateTime
        Set(ByVal value As DateTime)
            Me._testDateTime = value
        End Set

        Get
            Return Me._testDateTime
        End Get
    End Property

    ''' <summary>
    ''' TestDateTime carries XmlIgnore, so the XML serializer writes and reads the timestamp only
    ''' through this tick count. For example, 0 ticks gives DateTime.MinValue.
    ''' </summary>
    Public Property TestDateTimeTicks As Long
        Set(ByVal value As Long)
            ' The DateTime is rebuilt from ticks alone, so its Kind comes back as Unspecified
            ' after a round trip. A tick value outside the DateTime range makes the constructor
            ' throw ArgumentOutOfRangeException.
            Me._testDateTime = New DateTime(value)
        End Set

        Get
            Return Me._testDateTime.Ticks
        End Get
    End Property

    Public Property TestedBy As String
        Set(ByVal value As String)
            Me._testedBy = value
        End Set

        Get
            Return Me._testedBy
        End Get
    End Property

    Public Property ProfileRun As String
        Set(ByVal value As String)
            Me._profileRun = value
        End Set

        Get
            Return Me._profileRun
        End Get
    End Property
    Public Property ProfileID As Integer
        Set(ByVal value As Integer)
            Me._profileID = value
        End Set

        Get
            Return Me._profileID
        End Get
    End Property

    Public Property TestDatafolder As String
        Set(ByVal value As String)
            Me._testDatafolder = value
        End Set

        Get
            Return Me._testDatafolder
        End Get
    End Property

    Public Property TestDateFile As String
        Set(ByVal value As String)
            Me._testDateFile = value
        End Set

        Get
            Return Me._testDateFile
        End Get
    End Property

    Public Property UnitVariant As String
        Set(ByVal value As String)
            Me._unitVariant = value
        End Set

        Get
            Return Me._unitVariant
        End Get
    End Property

    Public Property UnitType As String
        Set(ByVal value As String)
            Me._unitType = value
        End Set

        Get
            Return Me._unitType
        End Get
    End Property

    Public Property UnitSerial As String
        Set(ByVal value As String)
            Me._unitSerial = value
        End Set

        Get
            Return Me._unitSerial
        End Get
    End Property

    Public Property UnitSerialPrefix As String
        Set(ByVal value As String)
            Me._unitSerialPrefix = value
        End Set

        Get
            Return Me._unitSerialPrefix
        End Get
    End Property
    Public Property CloneFilePartNo As String
        Set(ByVal value As String)
            Me._cloneFilePartNo = value
        End Set

        Get
            Return Me._cloneFilePartNo
        End Get
    End Property
    Public Property CloneFilePartIssue As String
        Set(ByVal value As String)
            Me._cloneFilePartIssue = value
        End Set

        Get
            Return Me._cloneFilePartIssue
        End Get
    End Property

    Public Property Notes As String
        Set(ByVal value As String)
            Me._notes = value
        End Set

        Get
            Return Me._notes
        End Get
    End Property

    Public Property ProgramRecipe As FennoVel.Recipe.Program
        Set(ByVal value As FennoVel.Recipe.Program)
            Me._program = value
        End Set

        Get
            Return Me._program
        End Get
    End Property

    ''' <summary>
    ''' The getter hands out the live list, not a copy, so changes a caller makes to it change the
    ''' report. The setter swaps in the caller's list, and later AddData and ClearData calls act on
    ''' that list.
    ''' </summary>
    Public Property RecordedData As List(Of RunData)
        Set(ByVal value As List(Of RunData))
            Me._recordedData = value
        End Set

        Get
            Return Me._recordedData
        End Get
    End Property

    ''' <summary>
    ''' Each call builds one RunData through its eight-value constructor, passing the arguments in
    ''' the same order, and appends it at the end. The list order is therefore the order of the
    ''' calls. The stepNumber and FPSCStatus arguments are Bytes, so only 0 to 255 fit.
    ''' </summary>
    Public Sub AddData(ByVal temperature As Decimal, ByVal SetTemp As Decimal, ByVal FPSCPower As Decimal, ByVal stepNumber As Byte, ByVal recordedTime As TimeSpan, ByVal HeaterPower As Decimal, ByVal CoolerPower As Decimal, ByVal FPSCStatus As Byte)
        'Add data instance to the internal list
        'Create the runData instance
        Dim data As New RunData(temperature, SetTemp, FPSCPower, stepNumber, recordedTime, HeaterPower, CoolerPower, FPSCStatus)
        'Add the instance to the list
        Me._recordedData.Add(data)
    End Sub

    ''' <summary>
    ''' The same list instance is emptied in place, so any reference obtained earlier from
    ''' RecordedData also becomes empty.
    ''' </summary>
    Public Sub ClearData()
        Me._recordedData.Clear()
    End Sub

End Class

''' <summary>
''' Class to contain recorded data from an ECT Run
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public Class RunData

    Private _temperature As Decimal
    Private _SetTemp As Decimal
    Private _FPSCPower As Decimal
    Private _stepNumber As Byte
    ''' <summary>
    ''' Nothing for a TimeSpan is TimeSpan.Zero, which is the value objects made by the
    ''' parameterless constructor start with.
    ''' </summary>
    Private _recordedTime As TimeSpan = Nothing
    Private _HeaterPower As Decimal
    Private _CoolerPower As Decimal
    Private _FPSCStatus As Byte

    ''' <summary>
    ''' XmlSerializer needs a public parameterless constructor to create each RunData while reading,
    ''' and it then fills the object through the public properties. Every field keeps its default
    ''' (zero) until then.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' The values are stored as given, with no range or consistency checks between them.
    ''' </summary>
    Public Sub New(ByVal temperature As Decimal, ByVal SetTemp As Decimal, ByVal FPSCPower As Decimal, ByVal stepNumber As Byte, ByVal recordedTime As TimeSpan, ByVal HeaterPower As Decimal, ByVal CoolerPower As Decimal, ByVal FPSCStatus As Byte)
        'Constructor with Values
        Me._temperature = temperature
        Me._SetTemp = SetTemp
        Me._FPSCPower = FPSCPower
        Me._stepNumber = stepNumber
        Me._recordedTime = recordedTime
        Me._HeaterPower = HeaterPower
        Me._CoolerPower = CoolerPower
        Me._FPSCStatus = FPSCStatus
    End Sub

    Public Property Temperature As Decimal
        'Temperature
        Get
            Return Me._temperature
        End Get

        Set(ByVal value As Decimal)
            Me._temperature = value
        End Set
    End Property

    Public Property SetTemp As Decimal
        'SetTempature
        Get
            Return Me._SetTemp
        End Get

        Set(ByVal value As Decimal)
            Me._SetTemp = value
        End Set
    End Property

    Public Property FPSCPower As Decimal
        'FPSCPower
        Get
            Return Me._FPSCPower
        End Get

        Set(ByVal value As Decimal)
            Me._FPSCPower = value
        End Set
    End Property

    Public Property HeaterPower As Decimal
        'HeaterPower
        Get
            Return Me._HeaterPower
        End Get

        Set(ByVal value As Decimal)
            Me._HeaterPower = value
        End Set
    End Property

    Public Property CoolerPower As Decimal
        'CoolerPower
        Get
            Return Me._CoolerPower
        End Get

        Set(ByVal value As Decimal)
            Me._CoolerPower = value
        End Set
    End Property

    ''' <summary>
    ''' The status is stored as a Byte but exposed as a Decimal, and the getter widens it without
    ''' loss. The setter's CByte rounds a fraction to the nearest whole number, taking the even one
    ''' on a tie: 7.6 becomes 8, and 2.5 becomes 2. It throws OverflowException for results outside
    ''' 0 to 255.
    ''' </summary>
    Public Property FPSCStatus As Decimal
        'FPSCStatus
        Get
            Return New Decimal(Me._FPSCStatus)
        End Get

        Set(ByVal value As Decimal)
            Me._FPSCStatus = CByte(value)
        End Set
    End Property

    Public Property StepNumber As Byte
        'Step Number Property
        Get
            Return Me._stepNumber
        End Get
        Set(ByVal value As Byte)
            Me._stepNumber = value
        End Set
    End Property

    ''' <summary>
    ''' The serializer skips this property, so the duration reaches the XML only through
    ''' RecordedTimeTicks.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property RecordedTime As TimeSpan
        'Recorded Time property in duration the run has been going for
        Set(ByVal value As TimeSpan)
            Me._recordedTime = value
        End Set

        Get
            Return Me._recordedTime
        End Get
    End Property

    ''' <summary>
    ''' One tick is 100 nanoseconds, so a reading taken 90 seconds into the run is stored as
    ''' 900,000,000. Setting this property replaces the same field that RecordedTime reads.
    ''' </summary>
    Public Property RecordedTimeTicks As Long
        'Recorded time in ticks for XML serialisation
        Set(ByVal value As Long)
            Me._recordedTime = New TimeSpan(value)
        End Set

        Get
            ' No rounding takes place in either direction, so a duration converted to ticks and
            ' back is restored exactly.
            Return Me._recordedTime.Ticks
        End Get
    End Property

End Class
