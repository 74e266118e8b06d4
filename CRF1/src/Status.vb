' Holds one shared, in-memory snapshot of a unit's live state: temperatures, program and segment
' position, times remaining, heater and cooler power, and status bytes, along with a Device_t
' record of the unit's identity strings. Values are stored as set with little conversion, except
' ProgramStatus, SensorBreakStatus and the time values. Each TimeSpan property is hidden from XML
' and paired with an Int64 Ticks property so the time can be serialized. DefaultDeviceType changes
' HeadProfile before asking Config whether a range exists, then restores it if not.
Imports System.ComponentModel
Imports System.Xml.Serialization

Public Class Status
    Private Sub New()

    End Sub

    Private Shared _instance As Status = Nothing

    Public Shared ReadOnly Property Instance() As Status
        Get
            If _instance Is Nothing Then
                _instance = New Status()
            End If
            Return _instance
        End Get
    End Property


    ''' <summary>
    ''' Start and Run share 0, and Reset and Ready share 5, so comparisons cannot tell those pairs
    ''' apart.
    ''' </summary>
    Public Enum Status_enum
        Start = 0
        Reset = 5
        Run = 0
        Stopped = 1
        AwaitingSelection = 2
        [Continue] = 3
        Diagnostic = 4
        Ready = 5
        StartSampling = 6
        [End] = 7
        Holdback = 99
        Startup = -2
    End Enum

    ''' <summary>
    ''' A structure, so reading Device gives a copy; changing a field means assigning the whole
    ''' value back to Device.
    ''' </summary>
    Public Structure Device_t
        Public CloneFilePartNo As String
        Public CloneFilePartIssue As String
        Public SerialNumberPrefix As String
        Public SerialNumber As String
        Public UnitType As String
        Public HeadProfile As String
        Public HeadFitted As String
        Public FirmwareVersion As String
        Public IsCRF1 As Boolean
        Public IsCRFT As Boolean
        Public UnitDescription As String
        ''' <summary>
        ''' A constant, so it is the same for every Device_t value and is not stored in it.
        ''' </summary>
        Public Const NumberOfPrograms As Integer = 10
    End Structure

    Private _Device As Device_t

    Public Property Device As Device_t
        Get
            Return _Device
        End Get
        Set(ByVal value As Device_t)
            _Device = value
        End Set
    End Property

    Private _plateTemperature As Double

    Public Property PlateTemperature() As Double
        Get
            Return _plateTemperature
        End Get
        Set(value As Double)
            _plateTemperature = value
        End Set
    End Property

    Private _setTemperature As Double

    Public Property SetTemperature() As Double
        Get
            Return _setTemperature
        End Get
        Set(value As Double)
            _setTemperature = value
        End Set
    End Property

    Private _startTemperature As Double

    Public Property StartTemperature() As Double
        Get
            Return _startTemperature
        End Get
        Set(value As Double)
            _startTemperature = value
        End Set
    End Property

    ''' <summary>
    ''' Held as Double, so a program number set here keeps any fraction it is given.
    ''' </summary>
    Private _currentProgramID As Double

    Public Property CurrentProgramID() As Double
        Get
            Return _currentProgramID
        End Get
        Set(value As Double)
            _currentProgramID = value
        End Set
    End Property

    ''' <summary>
    ''' Kept as Double and cast on read, so any number written survives. Values that no unit
    ''' state uses, such as -1, read back as undeclared Status_enum members.
    ''' </summary>
    Private _programStatus As Double

    Public Property ProgramStatus() As Status_enum
        Get
            ' The setter stores the enum's number widened to Double, and the getter converts it
            ' back.
            Return CType(_programStatus, Status_enum)
        End Get
        Set(value As Status_enum)
            _programStatus = value
        End Set
    End Property

    Private _programTimeRemaining As TimeSpan

    ''' <summary>
    ''' Hidden from XML; ProgramTimeRemainingTicks carries the same value as an Int64 for
    ''' serialization.
    ''' </summary>
    <XmlIgnore()>
    Public Property ProgramTimeRemaining() As TimeSpan
        Get
            Return _programTimeRemaining
        End Get
        Set(value As TimeSpan)
            _programTimeRemaining = value
        End Set
    End Property

    ''' <summary>
    ''' A tick is 100 nanoseconds, so 90 seconds reads as 900000000 and writing that back restores
    ''' 90 seconds.
    ''' </summary>
    Public Property ProgramTimeRemainingTicks As Int64
        Get
            Return _programTimeRemaining.Ticks
        End Get
        Set(value As Int64)
            _programTimeRemaining = TimeSpan.FromTicks(value)
        End Set
    End Property

    Private _segTimeRemaining As TimeSpan

    <XmlIgnore()>
    Public Property SegTimeRemaining() As TimeSpan
        Get
            Return _segTimeRemaining
        End Get
        Set(value As TimeSpan)
            _segTimeRemaining = value
        End Set
    End Property

    Public Property SegTimeRemainingTicks As Int64
        Get
            Return _segTimeRemaining.Ticks
        End Get
        Set(value As Int64)
            _segTimeRemaining = TimeSpan.FromTicks(value)
        End Set
    End Property

    Private _currentSegment As Double

    Public Property CurrentSegment() As Double
        Get
            Return _currentSegment
        End Get
        Set(value As Double)
            _currentSegment = value
        End Set
    End Property

    Private _HeaterPower As Double

    Public Property HeaterPower() As Double
        Get
            Return _HeaterPower
        End Get
        Set(value As Double)
            _HeaterPower = value
        End Set
    End Property

    Private _CoolerPower As Double

    Public Property CoolerPower() As Double
        Get
            Return _CoolerPower
        End Get
        Set(value As Double)
            _CoolerPower = value
        End Set
    End Property

    Private _sensorBreakStatus As Boolean

    ''' <summary>
    ''' Stored as Boolean: any nonzero value sets True, and True reads back as -1, so setting 2.5
    ''' reads back -1 and setting 0 reads back 0.
    ''' </summary>
    Public Property SensorBreakStatus() As Double
        Get
            Return _sensorBreakStatus
        End Get
        Set(value As Double)
            _sensorBreakStatus = (value <> 0.0)
        End Set
    End Property

    Private _timeToNucleation As TimeSpan

    <XmlIgnore()>
    Public Property TimeToNucleation As TimeSpan
        Get
            Return _timeToNucleation
        End Get
        Set(value As TimeSpan)
            _timeToNucleation = value
        End Set
    End Property

    Public Property TimeToNucleationTicks As Int64
        Get
            Return _timeToNucleation.Ticks
        End Get
        Set(value As Int64)
            _timeToNucleation = TimeSpan.FromTicks(value)
        End Set
    End Property

    Private _readyToStart As Boolean

    Public Property ReadyToStart As Boolean
        Get
            Return _readyToStart
        End Get
        Set(value As Boolean)
            _readyToStart = value
        End Set
    End Property

    ''' <summary>
    ''' Kept as the raw byte; no bit is decoded here.
    ''' </summary>
    Private _errorFlags As Byte

    Public Property ErrorFlags As Byte
        Get
            Return _errorFlags
        End Get
        Set(value As Byte)
            _errorFlags = value
        End Set
    End Property

    Private _FPSCStatus As Byte

    Public Property FPSCStatus As Byte
        Get
            Return _FPSCStatus
        End Get
        Set(value As Byte)
            _FPSCStatus = value
        End Set
    End Property

    ''' <summary>
    ''' Set all of the device information to empty strings
    ''' </summary>
    Public Sub ClearDeviceInfo()
        ' Writes the _Device field directly, so the change sticks; HeadProfile is not touched
        ' here.
        _Device.CloneFilePartNo = String.Empty
        _Device.CloneFilePartIssue = String.Empty
        _Device.SerialNumberPrefix = String.Empty
        _Device.SerialNumber = String.Empty
        _Device.UnitType = String.Empty
        _Device.HeadFitted = String.Empty
        _Device.FirmwareVersion = String.Empty
        _Device.UnitDescription = String.Empty
        _Device.IsCRF1 = False
        _Device.IsCRFT = False
    End Sub

    ''' <summary>
    ''' Set the range at start up, when the Head Profile range is unknown
    ''' </summary>
    Public Function DefaultDeviceType(ByVal Type As String) As Boolean
        ' The new value is in place when Config.Instance.RangeExists is checked; if that is False,
        ' the old value is restored, so a failed call leaves HeadProfile unchanged.
        Dim previous As String = _Device.HeadProfile
        _Device.HeadProfile = Type
        If Not Config.Instance.RangeExists Then
            _Device.HeadProfile = previous
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Always returns False, whatever Head holds.
    ''' </summary>
    Public Function SetHeadProfile(ByVal Head As String) As Boolean
        _Device.HeadProfile = String.Format("{0:00}", Head)
        Return False
    End Function

    Public Function SetHeadFitted(ByVal Head As String) As Boolean
        _Device.HeadFitted = String.Format("{0:00}", Head)
        Return False
    End Function
End Class
