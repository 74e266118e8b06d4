' Supplies the default table of value descriptors, one EurothermConfig per firmware version, and
' the types that hold them for XML serialization. DefaultEurothermConfig.Create fills a
' caller-supplied EurothermConfigList with three EurothermConfig objects, firmware "2.81", "2.70"
' and "2.61", appended in that order. Each EurothermConfig carries one EurothermConfigData per
' named value, and each EurothermConfigData holds an address, a data type, a multiply factor and
' two extra numbers. The EurothermConfig field initializers already hold the "2.70" values, so a
' bare instance matches that entry. EurothermConfigData writes every member as an XML attribute
' and keeps a parameterless constructor for deserialization.
Imports System.Xml.Serialization
Public Class DefaultEurothermConfig

    ''' <summary>
    ''' Appends to addresses.ConfigList without clearing it, so two calls leave six entries with
    ''' repeated firmware strings. addresses and its ConfigList must both be non-null, or the Add
    ''' calls throw a NullReferenceException. The three entries share every address except
    ''' CloneFileInfo, SegTimeRemaining and DeviceInfo, and also ProfileName for "2.61".
    ''' </summary>
    Public Sub Create(addresses As EurothermConfigList)
        Dim eConfig(5) As EurothermConfig
        ' Each New EurothermConfig starts with the "2.70" defaults from its field initializers.
        ' The assignments below replace the firmware string and all fourteen descriptors, so none
        ' of those default objects survive into the list.
        eConfig(0) = New EurothermConfig
        eConfig(1) = New EurothermConfig
        eConfig(2) = New EurothermConfig
        eConfig(0).FirmwareVersion = "2.81"
        ' Nothing passed for the two Decimal extra-info parameters arrives as 0, because Nothing
        ' converts to a value type's default. Only ProfileName passes real extra values.
        eConfig(0).SensorBreakStatus = New EurothermConfigData(258, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
        ' The three temperature descriptors (plate, set and start) use factor 0.01, FpscPower uses
        ' 0.1, and every other descriptor uses 1. These literals are Double and are converted to
        ' the Decimal parameter.
        eConfig(0).PlateTemperature = New EurothermConfigData(1, EurothermConfigData.DataType.FLOAT, 0.01, Nothing, Nothing)
        eConfig(0).SetTemperature = New EurothermConfigData(2, EurothermConfigData.DataType.FLOAT, 0.01, Nothing, Nothing)
        eConfig(0).FpscPower = New EurothermConfigData(4, EurothermConfigData.DataType.FLOAT, 0.1, Nothing, Nothing)
        eConfig(0).CurrentProgramID = New EurothermConfigData(5193, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
        ' CloneFileInfo is the only IEE descriptor. Its address varies by firmware: 50796 here,
        ' 50781 for "2.70" and 50706 for "2.61".
        eConfig(0).CloneFileInfo = New EurothermConfigData(50796, EurothermConfigData.DataType.IEE, 1, Nothing, Nothing)
        eConfig(0).StartTemperature = New EurothermConfigData(10259, EurothermConfigData.DataType.FLOAT, 0.01, Nothing, Nothing)
        eConfig(0).ProgramStatus = New EurothermConfigData(5195, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
        eConfig(0).ProgramTimeRemaining = New EurothermConfigData(5201, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
        ' SegTimeRemaining is the only DBL descriptor. Like DeviceInfo, it sits 9 above its "2.70"
        ' address (45782 vs 45773, 48009 vs 48000), while CloneFileInfo sits 15 above.
        eConfig(0).SegTimeRemaining = New EurothermConfigData(45782, EurothermConfigData.DataType.DBL, 1, Nothing, Nothing)
        eConfig(0).CurrentSegment = New EurothermConfigData(5194, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
        eConfig(0).DeviceInfo = New EurothermConfigData(48009, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
        ' ProfileName is the only STR descriptor and the only one with non-zero ExtraInfo1 and
        ' ExtraInfo2 (8 and 21). Its address 21365 is shared by "2.81" and "2.70".
        eConfig(0).ProfileName = New EurothermConfigData(21365, EurothermConfigData.DataType.STR, 1, 8, 21)
        eConfig(0).ReadyToStart = New EurothermConfigData(4902, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)

        ' Every value in this entry equals the EurothermConfig field defaults, so changing one
        ' without the other makes a bare instance stop matching the "2.70" entry.
        eConfig(1).FirmwareVersion = "2.70"
        eConfig(1).SensorBreakStatus = New EurothermConfigData(258, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
        eConfig(1).PlateTemperature = New EurothermConfigData(1, EurothermConfigData.DataType.FLOAT, 0.01, Nothing, Nothing)
        eConfig(1).SetTemperature = New EurothermConfigData(2, EurothermConfigData.DataType.FLOAT, 0.01, Nothing, Nothing)
        eConfig(1).FpscPower = New EurothermConfigData(4, EurothermConfigData.DataType.FLOAT, 0.1, Nothing, Nothing)
        eConfig(1).CurrentProgramID = New EurothermConfigData(5193, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
        eConfig(1).CloneFileInfo = New EurothermConfigData(50781, EurothermConfigData.DataType.IEE, 1, Nothing, Nothing)
        eConfig(1).StartTemperature = New EurothermConfigData(10259, EurothermConfigData.DataType.FLOAT, 0.01, Nothing, Nothing)
        eConfig(1).ProgramStatus = New EurothermConfigData(5195, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
        eConfig(1).ProgramTimeRemaining = New EurothermConfigData(5201, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
        eConfig(1).SegTimeRemaining = New EurothermConfigData(45773, EurothermConfigData.DataType.DBL, 1, Nothing, Nothing)
        eConfig(1).CurrentSegment = New EurothermConfigData(5194, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
        eConfig(1).DeviceInfo = New EurothermConfigData(48000, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
        eConfig(1).ProfileName = New EurothermConfigData(21365, EurothermConfigData.DataType.STR, 1, 8, 21)
        eConfig(1).ReadyToStart = New EurothermConfigData(4902, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)

        ' For "2.61", CloneFileInfo, SegTimeRemaining and DeviceInfo each sit 75 below their
        ' "2.70" addresses (50706, 45698, 47925), and ProfileName sits 45 below (21320).
        eConfig(2).FirmwareVersion = "2.61"
        eConfig(2).SensorBreakStatus = New EurothermConfigData(258, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
        eConfig(2).PlateTemperature = New EurothermConfigData(1, EurothermConfigData.DataType.FLOAT, 0.01, Nothing, Nothing)
        eConfig(2).SetTemperature = New EurothermConfigData(2, EurothermConfigData.DataType.FLOAT, 0.01, Nothing, Nothing)
        eConfig(2).FpscPower = New EurothermConfigData(4, EurothermConfigData.DataType.FLOAT, 0.1, Nothing, Nothing)
        eConfig(2).CurrentProgramID = New EurothermConfigData(5193, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
        eConfig(2).CloneFileInfo = New EurothermConfigData(50706, EurothermConfigData.DataType.IEE, 1, Nothing, Nothing)
        eConfig(2).StartTemperature = New EurothermConfigData(10259, EurothermConfigData.DataType.FLOAT, 0.01, Nothing, Nothing)
        eConfig(2).ProgramStatus = New EurothermConfigData(5195, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
        eConfig(2).ProgramTimeRemaining = New EurothermConfigData(5201, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
        eConfig(2).SegTimeRemaining = New EurothermConfigData(45698, EurothermConfigData.DataType.DBL, 1, Nothing, Nothing)
        eConfig(2).CurrentSegment = New EurothermConfigData(5194, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
        eConfig(2).DeviceInfo = New EurothermConfigData(47925, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
        eConfig(2).ProfileName = New EurothermConfigData(21320, EurothermConfigData.DataType.STR, 1, 8, 21)
        eConfig(2).ReadyToStart = New EurothermConfigData(4902, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)

        ' Entries go after anything already in the list, in the order "2.81", "2.70", "2.61".
        addresses.ConfigList.Add(eConfig(0))
        addresses.ConfigList.Add(eConfig(1))
        addresses.ConfigList.Add(eConfig(2))

    End Sub
End Class
''' <summary>
''' Holds the list of per-firmware entries. The constructor guarantees a non-null empty list, but
''' the setter accepts any list, including Nothing.
''' </summary>
Public Class EurothermConfigList
    Private _configList As List(Of EurothermConfig)
    Public Sub New()
        _configList = New List(Of EurothermConfig)
    End Sub
    ''' <summary>
    ''' Declared without an access modifier, so it is Public. The getter returns the stored list
    ''' itself, so Create's Add calls change the list held here.
    ''' </summary>
    Property ConfigList() As List(Of EurothermConfig)
        Get
            Return _configList
        End Get
        Set(ByVal Value As List(Of EurothermConfig))

            _configList = Value
        End Set
    End Property
End Class
''' <summary>
''' Holds the firmware string plus one EurothermConfigData per named value. Each field initializer
''' creates its own descriptor, so no property is Nothing unless a setter assigns it, and two
''' instances never share a descriptor object by default.
''' </summary>
<Serializable> Public Class EurothermConfig
    ''' <summary>
    ''' The default "2.70" matches the descriptor defaults below, which equal the "2.70" entry built
    ''' in DefaultEurothermConfig.Create.
    ''' </summary>
    Private _firmwareVersion As String = "2.70"
  
    Private _sensorBreakStatus As EurothermConfigData = New EurothermConfigData(258, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
    Private _plateTemperature As EurothermConfigData = New EurothermConfigData(1, EurothermConfigData.DataType.FLOAT, 0.01, Nothing, Nothing)
    Private _setTemperature As EurothermConfigData = New EurothermConfigData(2, EurothermConfigData.DataType.FLOAT, 0.01, Nothing, Nothing)
    Private _fpscPower As EurothermConfigData = New EurothermConfigData(4, EurothermConfigData.DataType.FLOAT, 0.1, Nothing, Nothing)
    Private _currentProgramID As EurothermConfigData = New EurothermConfigData(5193, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
    Private _cloneFileInfo As EurothermConfigData = New EurothermConfigData(50781, EurothermConfigData.DataType.IEE, 1, Nothing, Nothing)
    Private _startTemperature As EurothermConfigData = New EurothermConfigData(10259, EurothermConfigData.DataType.FLOAT, 0.01, Nothing, Nothing)
    Private _programStatus As EurothermConfigData = New EurothermConfigData(5195, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
    Private _programTimeRemaining As EurothermConfigData = New EurothermConfigData(5201, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
    Private _segTimeRemaining As EurothermConfigData = New EurothermConfigData(45773, EurothermConfigData.DataType.DBL, 1, Nothing, Nothing)
    Private _currentSegment As EurothermConfigData = New EurothermConfigData(5194, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
    Private _DeviceInfo As EurothermConfigData = New EurothermConfigData(48000, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
    Private _profileName As EurothermConfigData = New EurothermConfigData(21365, EurothermConfigData.DataType.STR, 1, 8, 21)
    Private _readyToStart As EurothermConfigData = New EurothermConfigData(4902, EurothermConfigData.DataType.FLOAT, 1, Nothing, Nothing)
    Public Property FirmwareVersion As String
        Get
            Return _firmwareVersion
        End Get
        Set(value As String)
            _firmwareVersion = value
        End Set
    End Property
    ''' <summary>
    ''' This and the descriptor properties after it are plain pass-throughs. Assigning Nothing is
    ''' accepted and leaves that value without a descriptor.
    ''' </summary>
    Public Property SensorBreakStatus As EurothermConfigData
        Get
            Return _sensorBreakStatus
        End Get
        Set(value As EurothermConfigData)
            _sensorBreakStatus = value
        End Set
    End Property
    Public Property PlateTemperature As EurothermConfigData
        Get
            Return _plateTemperature
        End Get
        Set(value As EurothermConfigData)
            _plateTemperature = value
        End Set
    End Property
    Public Property SetTemperature As EurothermConfigData
        Get
            Return _setTemperature
        End Get
        Set(value As EurothermConfigData)
            _setTemperature = value
        End Set
    End Property
    Public Property FpscPower As EurothermConfigData
        Get
            Return _fpscPower
        End Get
        Set(value As EurothermConfigData)
            _fpscPower = value
        End Set
    End Property
    Public Property CurrentProgramID As EurothermConfigData
        Get
            Return _currentProgramID
        End Get
        Set(value As EurothermConfigData)
            _currentProgramID = value
        End Set
    End Property
    Public Property CloneFileInfo As EurothermConfigData
        Get
            Return _cloneFileInfo
        End Get
        Set(value As EurothermConfigData)
            _cloneFileInfo = value
        End Set
    End Property
    Public Property StartTemperature As EurothermConfigData
        Get
            Return _startTemperature
        End Get
        Set(value As EurothermConfigData)
            _startTemperature = value
        End Set
    End Property
    Public Property ProgramStatus As EurothermConfigData
        Get
            Return _programStatus
        End Get
        Set(value As EurothermConfigData)
            _programStatus = value
        End Set
    End Property
    Public Property ProgramTimeRemaining As EurothermConfigData
        Get
            Return _programTimeRemaining
        End Get
        Set(value As EurothermConfigData)
            _programTimeRemaining = value
        End Set
    End Property
    Public Property SegTimeRemaining As EurothermConfigData
        Get
            Return _segTimeRemaining
        End Get
        Set(value As EurothermConfigData)
            _segTimeRemaining = value
        End Set
    End Property
    Public Property CurrentSegment As EurothermConfigData
        Get
            Return _currentSegment
        End Get
        Set(value As EurothermConfigData)
            _currentSegment = value
        End Set
    End Property
    Public Property DeviceInfo As EurothermConfigData
        Get
            Return _DeviceInfo
        End Get
        Set(value As EurothermConfigData)
            _DeviceInfo = value
        End Set
    End Property
    Public Property ProfileName As EurothermConfigData
        Get
            Return _profileName
        End Get
        Set(value As EurothermConfigData)
            _profileName = value
        End Set
    End Property
    Public Property ReadyToStart As EurothermConfigData
        Get
            Return _readyToStart
        End Get
        Set(value As EurothermConfigData)
            _readyToStart = value
        End Set
    End Property
    ''' <summary>
    ''' Every member has an explicit value and they are declared out of numeric order: Run 0,
    ''' STOPPED_G 1, Hold 2, CONTINUE_G 3, DIAGNOSTICS_G 4, Reset 5, INITIALISING_G 6, EndRun 7,
    ''' HoldBack 99. Reordering the lines changes nothing, but changing a number changes which
    ''' member an integer converts to.
    ''' </summary>
    Public Enum ProgramStatusEnum
        Reset = 5
        Run = 0
        Hold = 2
        HoldBack = 99
        EndRun = 7
        CONTINUE_G = 3
        DIAGNOSTICS_G = 4
        INITIALISING_G = 6
        STOPPED_G = 1
    End Enum
End Class
''' <summary>
''' Describes one value by its Address, its DataType, a MultiplyFactor and two extra Decimal values.
''' </summary>
<Serializable()> _
Public Class EurothermConfigData
    Private _address As Integer
    Private _dataType As DataType
    Private _multiplyFactor As Decimal
    Private _extraInfo1 As Decimal
    Private _extraInfo2 As Decimal

    ''' <summary>
    ''' Leaves every field at its default (0, and IEE for the enum). XmlSerializer needs this public
    ''' parameterless constructor to create instances while reading XML.
    ''' </summary>
    Sub New()
    End Sub
    ''' <summary>
    ''' Chains to the empty constructor, then stores each argument unchanged; multipleFactor is
    ''' stored in _multiplyFactor.
    ''' </summary>
    Sub New(ByVal address As Integer, ByVal type As DataType, ByVal multipleFactor As Decimal, ByVal extraInfo1 As Decimal, ByVal extraInfo2 As Decimal)
        Me.New()
        _address = address
        _dataType = type
        _multiplyFactor = multipleFactor
        _extraInfo1 = extraInfo1
        _extraInfo2 = extraInfo2
    End Sub
    ''' <summary>
    ''' XmlAttribute makes each of the five properties serialize as an attribute of the descriptor's
    ''' element rather than as a child element.
    ''' </summary>
    <XmlAttribute()> _
    Public Property Address() As Integer
        Get
            Return _address
        End Get
        Set(ByVal value As Integer)
            _address = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property Type() As DataType
        Get
            Return _dataType
        End Get
        Set(ByVal value As DataType)
            _dataType = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property MultiplyFactor() As Decimal
        Get
            Return _multiplyFactor
        End Get
        Set(ByVal value As Decimal)
            _multiplyFactor = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property ExtraInfo1 As Decimal
        Get
            Return _extraInfo1
        End Get
        Set(value As Decimal)
            _extraInfo1 = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property ExtraInfo2 As Decimal
        Get
            Return _extraInfo2
        End Get
        Set(value As Decimal)
            _extraInfo2 = value
        End Set
    End Property
    ''' <summary>
    ''' The last three members are aliases: Float32 equals IEE (0), Int16 equals FLOAT (1) and
    ''' Float32IEE equals DBL (3). A value set as Int16 therefore compares equal to FLOAT. STR (2)
    ''' has no alias.
    ''' </summary>
    Public Enum DataType
        IEE
        FLOAT
        STR
        DBL
        Float32 = IEE
        Int16 = FLOAT
        Float32IEE = DBL
    End Enum
End Class
