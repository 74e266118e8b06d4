Imports System.IO

''' <summary>
''' Starts the device stand-in (stubs/CrfDevice) on a pseudo-terminal for a test and stops it.
''' </summary>
Public Class CrfDeviceStandIn
    Implements IDisposable

    Private ReadOnly _process As Process
    Public ReadOnly Property PortPath As String

    Public ReadOnly Property ProcessId As Integer
        Get
            Return _process.Id
        End Get
    End Property

    ''' <summary>
    ''' The constructor walks up from the test binaries' folder until it finds the stubs/CrfDevice
    ''' folder. It then starts the script, passing a new link path and the speed. The speed is
    ''' formatted with the invariant culture, so 1.5 is passed as "1.5" on any locale.
    ''' </summary>
    Public Sub New(Optional ByVal speed As Double = 1)
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        While Not Directory.Exists(Path.Combine(folder, "stubs", "CrfDevice"))
            folder = Path.GetDirectoryName(folder.TrimEnd(Path.DirectorySeparatorChar))
        End While
        Dim link As String = Path.Combine(Path.GetTempPath(), "crf-" & Guid.NewGuid().ToString("N"))
        Dim info As New ProcessStartInfo("python3", String.Format("""{0}"" --link ""{1}"" --speed {2}",
            Path.Combine(folder, "stubs", "CrfDevice", "crf_device.py"), link, speed.ToString(Globalization.CultureInfo.InvariantCulture)))
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        _process = Process.Start(info)
        ' The constructor blocks until the script prints its first line, and that line is used as
        ' the port path.
        PortPath = _process.StandardOutput.ReadLine()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Kill runs only if the script is still alive. WaitForExit makes sure the process has
        ' ended before the port file is deleted.
        If Not _process.HasExited Then _process.Kill()
        _process.WaitForExit()
        If File.Exists(PortPath) Then File.Delete(PortPath)
    End Sub
End Class
