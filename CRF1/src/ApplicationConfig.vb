Imports System.Xml.Serialization

''' <summary>
''' The application settings saved as App.xml. A new instance holds the defaults written on a
''' first run.
''' </summary>
<Serializable()> Public Class ApplicationConfig
    ''' <summary>
    ''' Each register request that Serial builds puts this value in its first byte as the unit
    ''' address, so it has to match the address set on the unit.
    ''' </summary>
    Private _deviceID As Byte = 1
    ''' <summary>
    ''' Every section starts as its own new instance, so a fresh or default object never holds
    ''' Nothing for a section, and chains such as Report.TemplateDir work without null checks.
    ''' </summary>
    Private _comms As New CommsConfig
    ''' <summary>
    ''' GetCloneFileInfo takes the digits before the decimal separator of the clone value and
    ''' compares them with each entry by exact string equality. So "1" matches a clone value of
    ''' 1.05, but "01" would not.
    ''' </summary>
    Private _crf1CloneFile As String() = {"1"}
    Private _report As New ReportConfig
    Private _profile As New ProfileConfig
    Private _log As New LogConfig
    Private _reportTemplate As New aReportTemplate
    Private _format As New FormatConfig

    ''' <summary>
    ''' The unit's address on the register protocol.
    ''' </summary>
    Public Property DeviceID As Byte
        Get
            Return _deviceID
        End Get
        Set(value As Byte)
            _deviceID = value
        End Set
    End Property

    Public Property Comms As CommsConfig
        Get
            Return _comms
        End Get
        Set(value As CommsConfig)
            _comms = value
        End Set
    End Property

    ''' <summary>
    ''' Clone file part numbers that mark a unit as a CRF1.
    ''' </summary>
    Public Property CRF1CloneFile As String()
        Get
            Return _crf1CloneFile
        End Get
        Set(value As String())
            ' Keeps the caller's own array, not a copy, so changes the caller makes later to that
            ' array also show up here.
            _crf1CloneFile = value
        End Set
    End Property

    Public Property Report As ReportConfig
        Get
            Return _report
        End Get
        Set(value As ReportConfig)
            _report = value
        End Set
    End Property

    Public Property Profile As ProfileConfig
        Get
            Return _profile
        End Get
        Set(value As ProfileConfig)
            _profile = value
        End Set
    End Property

    Public Property Log As LogConfig
        Get
            Return _log
        End Get
        Set(value As LogConfig)
            _log = value
        End Set
    End Property

    Public Property ReportTemplate As aReportTemplate
        Get
            Return _reportTemplate
        End Get
        Set(value As aReportTemplate)
            _reportTemplate = value
        End Set
    End Property

    Public Property Format As FormatConfig
        Get
            Return _format
        End Get
        Set(value As FormatConfig)
            _format = value
        End Set
    End Property
End Class

''' <summary>
''' OpenFendelia copies these values onto the shared port, but Open does not, so they take effect
''' only through OpenFendelia. IsThisCRFTComPort changes Port for the length of a probe and then
''' puts it back.
''' </summary>
Public Class CommsConfig
    Private _port As String = "COM1"
    ''' <summary>
    ''' Used as SerialPort.BaudRate with 8 data bits, no parity and one stop bit.
    ''' </summary>
    Private _baud As Integer = 9600

    Public Property Port As String
        Get
            Return _port
        End Get
        Set(value As String)
            _port = value
        End Set
    End Property

    Public Property Baud As Integer
        Get
            Return _baud
        End Get
        Set(value As Integer)
            _baud = value
        End Set
    End Property
End Class

Public Class ReportConfig
    Private _tsvLogEnabled As Boolean = False
    ''' <summary>
    ''' AreaInfo builds each logo path as this folder followed directly by "FIRST" or "SECOND". A
    ''' value set without the trailing separator would therefore join the folder name and the area
    ''' name into one file name.
    ''' </summary>
    Private _templateDir As String = DefaultPaths.DefaultTemplatePath

    ''' <summary>
    ''' When True a tab-separated copy of each run log is written beside the encrypted one.
    ''' </summary>
    Public Property TSVLlogEnabled As Boolean
        Get
            Return _tsvLogEnabled
        End Get
        Set(value As Boolean)
            _tsvLogEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' Folder of the report header images; ends with the separator.
    ''' </summary>
    Public Property TemplateDir As String
        Get
            Return _templateDir
        End Get
        Set(value As String)
            _templateDir = value
        End Set
    End Property
End Class

Public Class ProfileConfig
    ''' <summary>
    ''' Kept as text. Config.HeadRange accepts head text such as "3" or "03" and returns Nothing
    ''' when the text is not a whole number.
    ''' </summary>
    Private _defaultVariant As String = "0"
    Private _defaultDir As String = DefaultPaths.DefaultProfilePath

    ''' <summary>
    ''' The head number used while no unit is connected.
    ''' </summary>
    Public Property DefaultVariant As String
        Get
            Return _defaultVariant
        End Get
        Set(value As String)
            _defaultVariant = value
        End Set
    End Property

    Public Property DefaultDir As String
        Get
            Return _defaultDir
        End Get
        Set(value As String)
            _defaultDir = value
        End Set
    End Property
End Class

Public Class LogConfig
    ''' <summary>
    ''' The default folders come from DefaultPaths and end with the separator, so callers can add
    ''' file names directly.
    ''' </summary>
    Private _defaultDir As String = DefaultPaths.DefaultLogPath
    ''' <summary>
    ''' Nothing checks the range when the value is set, so 0 or a negative number is stored as
    ''' given.
    ''' </summary>
    Private _logRate As Integer = 1
    Private _includeDate As Boolean = True
    Private _includeTime As Boolean = True
    Private _includeSerialNo As Boolean = True

    Public Property DefaultDir As String
        Get
            Return _defaultDir
        End Get
        Set(value As String)
            _defaultDir = value
        End Set
    End Property

    ''' <summary>
    ''' Seconds between logged samples.
    ''' </summary>
    Public Property LogRate As Integer
        Get
            Return _logRate
        End Get
        Set(value As Integer)
            _logRate = value
        End Set
    End Property

    Public Property IncludeDate As Boolean
        Get
            Return _includeDate
        End Get
        Set(value As Boolean)
            _includeDate = value
        End Set
    End Property

    Public Property IncludeTime As Boolean
        Get
            Return _includeTime
        End Get
        Set(value As Boolean)
            _includeTime = value
        End Set
    End Property

    Public Property IncludeSerialNo As Boolean
        Get
            Return _includeSerialNo
        End Get
        Set(value As Boolean)
            _includeSerialNo = value
        End Set
    End Property
End Class

''' <summary>
''' How dates are written into file names.
''' </summary>
Public Class FormatConfig
    ''' <summary>
    ''' 15 Dec 2026 with separator "_" gives "2026_12_15".
    ''' </summary>
    Public Function Convert(ByVal dt As DateTime, ByVal separator As String) As String
        ' Each part is formatted on its own with zero padding, so the year always comes first,
        ' then a two-digit month and day, whatever the culture order. For example, month 3 becomes
        ' "03". Names built this way sort by date, and an empty separator gives eight plain
        ' digits.
        Return String.Join(separator, {dt.ToString("yyyy"), dt.ToString("MM"), dt.ToString("dd")})
    End Function
End Class
