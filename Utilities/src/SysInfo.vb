' Reads operating-system and hardware details through WMI queries and copies them into
' string-valued records held in public lists. The caller picks a category with the GetInfo enum,
' calls Read, then reads the matching list. Each category runs its own query inside its own Try
' block, so an exception in one section does not stop the later ones. Every value is stored as
' text, whatever its WMI type.
Imports System.Management

''' <summary>
''' Holds one Win32_BaseBoard result, with each property copied as text by Read.
''' </summary>
Public Class MB
    Public Property Description As String
    Public Property HostingBoard As String
    Public Property Manufacturer As String
    Public Property Name As String
    Public Property PoweredOn As String
    Public Property Product As String
    Public Property SerialNumber As String
End Class

''' <summary>
''' One logical disk that passes Read's MediaType filter; Size and Remain hold the Size and
''' FreeSpace values as text.
''' </summary>
Public Class HardDisk
    Public Property ID As String
    Public Property Size As String
    Public Property Remain As String
End Class

Public Class SysInfo
    ''' <summary>
    ''' Results of the most recent Read call; Read empties all four lists and then refills only the
    ''' requested categories.
    ''' </summary>
    Public OSList As New List(Of OS)
    Public ProcList As New List(Of Processor)
    Public MBList As New List(Of MB)
    Public HDList As New List(Of HardDisk)

    ''' <summary>
    ''' All selects every section of Read; each other member selects exactly one section.
    ''' </summary>
    Public Enum GetInfo
        All
        OperatingSystem
        Processor
        MotherBoard
        HardDrive
    End Enum

    Public Sub Read(GetInfo As GetInfo)
        ' Every list is cleared first, so after Read(GetInfo.Processor) the OS, board and disk
        ' lists are empty even if an earlier call filled them.
        OSList.Clear()
        ProcList.Clear()
        MBList.Clear()
        HDList.Clear()

        Dim objMgmt As ManagementObject
        Dim objMgmtSearcher As ManagementObjectSearcher

        Try
            ' An exception anywhere in this block, such as ToString on a property that comes back
            ' as Nothing, skips the remaining objects, but entries already added stay in OSList.
            If GetInfo = GetInfo.OperatingSystem Or GetInfo = GetInfo.All Then
                objMgmtSearcher = New ManagementObjectSearcher("SELECT * FROM Win32_OperatingSystem")

                For Each objMgmt In objMgmtSearcher.Get()
                    Dim OS As New OS
                    ' Name and the base version come from My.Computer.Info rather than from the
                    ' WMI object, and only the service-pack numbers and manufacturer come from the
                    ' query. With major 1 and minor 0, Version is the OSVersion text followed by "
                    ' Service Pack 1.0".
                    OS.Name = My.Computer.Info.OSFullName
                    OS.Version = My.Computer.Info.OSVersion & " Service Pack " & objMgmt("ServicePackMajorVersion").ToString & "." & objMgmt("ServicePackMinorVersion").ToString
                    OS.Manufacture = objMgmt("Manufacturer").ToString
                    OSList.Add(OS)
                Next
            End If
        Catch ex As Exception
        End Try

        Try
            If GetInfo = GetInfo.Processor Or GetInfo = GetInfo.All Then
                objMgmtSearcher = New ManagementObjectSearcher("SELECT * FROM Win32_Processor")

                For Each objMgmt In objMgmtSearcher.Get()
                    Dim Processor As New Processor
                    Processor.AddressWidth = objMgmt("AddressWidth").ToString
                    Processor.Architecture = objMgmt("Architecture").ToString
                    Processor.Availability = objMgmt("Availability").ToString
                    Processor.CPUStatus = objMgmt("CpuStatus").ToString
                    Processor.ClockSpeed = objMgmt("CurrentClockSpeed").ToString
                    Processor.DataWidth = objMgmt("DataWidth").ToString
                    Processor.Description = objMgmt("Description").ToString
                    Processor.DeviceID = objMgmt("DeviceID").ToString
                    Processor.ExtClock = objMgmt("ExtClock").ToString
                    Processor.Family = objMgmt("Family").ToString
                    Processor.L2CacheSize = objMgmt("L2CacheSize").ToString
                    Processor.Manufacturer = objMgmt("Manufacturer").ToString
                    ' LTrim removes leading spaces from the Name text, and trailing spaces are
                    ' kept.
                    Processor.Name = LTrim(objMgmt("Name").ToString)
                    Processor.ID = objMgmt("ProcessorId").ToString
                    Processor.Type = objMgmt("ProcessorType").ToString
                    Processor.SocketDesignation = objMgmt("SocketDesignation").ToString
                    Processor.Status = objMgmt("StatusInfo").ToString
                    Processor.Version = objMgmt("Version").ToString
                    ProcList.Add(Processor)
                Next
            End If
        Catch ex As Exception
        End Try

        Try
            If GetInfo = GetInfo.MotherBoard Or GetInfo = GetInfo.All Then
                objMgmtSearcher = New ManagementObjectSearcher("SELECT * FROM Win32_BaseBoard")

                For Each objMgmt In objMgmtSearcher.Get()
                    Dim MB As New MB
                    MB.Description = objMgmt("Description").ToString
                    MB.HostingBoard = objMgmt("HostingBoard").ToString
                    MB.Manufacturer = objMgmt("Manufacturer").ToString
                    MB.Name = objMgmt("Name").ToString
                    MB.PoweredOn = objMgmt("PoweredOn").ToString
                    MB.Product = objMgmt("Product").ToString
                    MB.SerialNumber = objMgmt("SerialNumber").ToString

                    MBList.Add(MB)
                Next
            End If
        Catch ex As Exception
        End Try

        Try
            If GetInfo = GetInfo.HardDrive Or GetInfo = GetInfo.All Then
                objMgmtSearcher = New ManagementObjectSearcher("SELECT * FROM Win32_LogicalDisk")

                For Each objMgmt In objMgmtSearcher.Get()
                    ' Convert.ToString turns a missing MediaType into an empty string instead of
                    ' throwing, so such disks are skipped. Only disks whose MediaType text equals
                    ' "12" are kept.
                    If Convert.ToString(objMgmt("MediaType")) = "12" Then
                        Dim HDD As New HardDisk
                        ' DeviceID is assigned without ToString, so it relies on implicit
                        ' conversion of the returned Object to String.
                        HDD.ID = objMgmt("DeviceID")
                        HDD.Size = objMgmt("Size").ToString
                        HDD.Remain = objMgmt("FreeSpace").ToString
                        HDList.Add(HDD)
                    End If
                Next
            End If
        Catch ex As Exception
        End Try

    End Sub

End Class
