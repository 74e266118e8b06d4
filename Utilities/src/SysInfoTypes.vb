''' <summary>
''' One operating system entry of SysInfo.OSList.
''' </summary>
Public Class OS
    Public Property Name As String
    Public Property Version As String
    Public Property Manufacture As String
End Class

''' <summary>
''' One processor entry of SysInfo.ProcList, every value kept as the text WMI gives.
''' </summary>
Public Class Processor
    Public Property AddressWidth As String
    Public Property Architecture As String
    Public Property Availability As String
    Public Property CPUStatus As String
    Public Property ClockSpeed As String
    Public Property DataWidth As String
    Public Property Description As String
    Public Property DeviceID As String
    Public Property ExtClock As String
    Public Property Family As String
    Public Property L2CacheSize As String
    Public Property Manufacturer As String
    Public Property Name As String
    Public Property ID As String
    Public Property Type As String
    Public Property SocketDesignation As String
    Public Property Status As String
    Public Property Version As String
End Class
