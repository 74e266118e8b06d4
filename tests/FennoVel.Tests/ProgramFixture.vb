Imports System.IO
Imports System.Threading
Imports Xunit

''' <summary>
''' The program as it starts: FormMain on its own UI thread, with the device stand-in as
''' /dev/ttyS0 (the test command runs in the private mount namespace of with-shim.sh), settings
''' in a new folder, and DialogDriver answering the dialogs. It logs in as sysadmin.
''' </summary>
Public Class ProgramFixture
    Implements IDisposable

    Public ReadOnly Home As String = Path.Combine(Path.GetTempPath(), "crf-app-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Unit As CrfDeviceStandIn
    Public Driver As DialogDriver
    Public Form As FormMain
    Private ReadOnly _ui As Thread

    Public Sub New()
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Home)
        Environment.SetEnvironmentVariable("MONO_EVENTLOG_TYPE", "local:" & Path.Combine(Home, "eventlog"))
        File.Delete(CRF1.DefaultPaths.AppFolder & "Resources/Range.xml")
        Unit = New CrfDeviceStandIn(60)
        Mount(Unit.PortPath)
        Dim ready As New ManualResetEventSlim
        _ui = New Thread(Sub()
                             Driver = New DialogDriver
                             Driver.Logins.Enqueue({"sysadmin", "sysadmin"})
                             Form = New FormMain
                             ready.Set()
                             Application.Run(Form)
                         End Sub)
        _ui.SetApartmentState(ApartmentState.STA)
        _ui.Start()
        Assert.True(ready.Wait(TimeSpan.FromMinutes(2)), "the program started")
        Assert.True(File.Exists(CRF1.DefaultPaths.AppFolder & "Resources/Range.xml"), "the range file was written")
    End Sub

    ''' <summary>
    ''' Shows the stand-in's port as /dev/ttyS0.
    ''' </summary>
    Private Shared Sub Mount(ByVal link As String)
        Using p As Process = Process.Start("mount", "--bind " & link & " /dev/ttyS0")
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub

    ''' <summary>
    ''' Runs the action on the UI thread, as a click would, and waits for it.
    ''' </summary>
    Public Sub Run(ByVal action As Action)
        Form.Invoke(action)
    End Sub

    ''' <summary>
    ''' Clicks Connect or Disconnect when the port is not as wanted.
    ''' </summary>
    Public Sub Connected(ByVal wanted As Boolean)
        If Comms.Serial.Instance.Port.IsOpen <> wanted Then Run(Sub() Form.BtnConnect.PerformClick())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Driver.Answer = "Yes"
        Dim closing As DateTime = DateTime.Now.AddSeconds(-1)
        If Form.IsHandleCreated Then Form.BeginInvoke(New Action(AddressOf Form.Close))
        _ui.Join(TimeSpan.FromMinutes(1))
        ' Closing saved the settings.
        Assert.True(File.GetLastWriteTime(Path.Combine(Home, "CRF Controller", "Config", "App.xml")) > closing)
        Unit.Dispose()
        Process.Start("umount", "/dev/ttyS0").WaitForExit()
    End Sub
End Class

''' <summary>
''' One program for all the tests that drive it, as there is one main window per process.
''' </summary>
<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class
