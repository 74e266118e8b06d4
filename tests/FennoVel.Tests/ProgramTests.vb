Imports System.IO
Imports CRF1
Imports Comms
Imports Xunit

''' <summary>
''' The jobs of the main window, driven as a user drives them.
''' </summary>
<Collection("Program")>
Public Class ProgramTests
    Private ReadOnly _p As ProgramFixture

    Public Sub New(ByVal fixture As ProgramFixture)
        _p = fixture
    End Sub

    ''' <summary>
    ''' Settings files live under Home, in "CRF Controller/Config".
    ''' </summary>
    Private ReadOnly Property ConfigFile(ByVal name As String) As String
        Get
            Return Path.Combine(_p.Home, "CRF Controller", "Config", name)
        End Get
    End Property

    ''' <summary>
    ''' Takes user and password pairs, so it needs an even count; an odd count throws
    ''' IndexOutOfRangeException. All pairs are queued before Log Out, so the login dialog can
    ''' refuse one pair and take the next.
    ''' </summary>
    Private Sub LogInAs(ByVal ParamArray accounts As String())
        For i As Integer = 0 To accounts.Length - 1 Step 2
            _p.Driver.Logins.Enqueue({accounts(i), accounts(i + 1)})
        Next
        _p.Run(Sub() _p.Form.BtnLogOut.PerformClick())
    End Sub

    <Fact>
    Public Sub StartWritesTheSettingsFindsTheUnitAndLogsIn()
        ' The fixture has already started the program, so these files were written at start-up and
        ' the port is the one the fixture bound the unit to.
        Assert.True(File.Exists(ConfigFile("App.xml")))
        Assert.True(File.Exists(ConfigFile("Address.xml")))
        Assert.Equal("/dev/ttyS0", Config.Instance.Application.Comms.Port)
        Assert.Equal(3, Config.Instance.EurothermList.ConfigList.Count)
        Assert.Equal(10, Config.Instance.RangeList.RangeModel.Count)
        ' Run afterwards so the Connect button and status label reflect the closed port.
        _p.Connected(False)
        _p.Run(Sub()
                   Assert.True(_p.Form.BtnConnect.Enabled)
                   Assert.Equal("Disconnected", _p.Form.LblCommStatus.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub LoginRefusesAWrongPasswordAndEachLevelSeesItsButtons()
        ' The wrong admin password is refused, and the next queued pair logs in as user.
        LogInAs("admin", "wrong", "user", "user")
        Assert.Contains("The user ID or password is not correct", _p.Driver.Messages)
        _p.Run(Sub()
                   Assert.Equal("user", _p.Form.LblUser.Text)
                   Assert.False(_p.Form.BtnProfile.Visible)
                   Assert.False(_p.Form.BtnDiag.Visible)
                   Assert.True(_p.Form.BtnReport.Visible)
               End Sub)
        LogInAs("service", "service")
        _p.Run(Sub()
                   Assert.True(_p.Form.BtnProfile.Visible)
                   Assert.True(_p.Form.BtnReportDesign.Visible)
                   Assert.False(_p.Form.BtnUserConfig.Visible)
               End Sub)
        ' Admin's diagnostics screen shows one tab; clicking Monitor afterwards leaves the main
        ' panel on its usual screen.
        LogInAs("admin", "admin")
        _p.Run(Sub()
                   _p.Form.BtnDiag.PerformClick()
                   Assert.Equal(1, CType(_p.Form.PanelMain.Controls(0), UC_Diagnostics).TabControlCtrlType.TabPages.Count)
                   _p.Form.BtnMonitor.PerformClick()
               End Sub)
        ' Ends logged in as sysadmin, the fixture's starting account, so later tests keep its
        ' buttons.
        LogInAs("sysadmin", "sysadmin")
        _p.Run(Sub()
                   Assert.Equal("sysadmin", _p.Form.LblUser.Text)
                   Assert.True(_p.Form.BtnDiag.Visible)
                   Assert.True(_p.Form.BtnAppConfig.Visible)
                   _p.Form.BtnAppConfig.PerformClick()
                   Assert.True(CType(_p.Form.PanelMain.Controls(0), UC_SoftwareConfig).CBBaudRate.Enabled)
                   _p.Form.BtnMonitor.PerformClick()
               End Sub)
        Assert.Contains("UserLoggedOut", File.ReadAllText(Path.Combine(_p.Home, "CRF Controller", "Events", EventLog.FileName)))
    End Sub

    <Fact>
    Public Sub ConnectLoadsTheProgramsAndDisconnectClearsThePanel()
        _p.Connected(False)
        ' Clicked directly because the port is known to be closed, so the click connects.
        _p.Run(Sub() _p.Form.BtnConnect.PerformClick())
        _p.Run(Sub()
                   Assert.Equal("Connected", _p.Form.LblCommStatus.Text)
                   ' Serial number and unit type come from the unit's replies.
                   Assert.Equal("CZ1531042", _p.Form.LblSerialNo.Text)
                   Assert.Equal("CZ- H3", _p.Form.LblUnitType.Text)
                   Assert.Equal("Disconnect", _p.Form.BtnConnect.Text)
               End Sub)
        Assert.Equal("Profile 4", Recipe.AllPrograms.Instance.Program(3).Profile.Name)
        Assert.Equal(5, Recipe.AllPrograms.Instance.Program(3).Segments.Count)
        Assert.Equal(16D, Recipe.AllPrograms.Instance.Program(3).Segments(1).TargetSP)
        Assert.Equal(Recipe.Segments.SegmentType.EndProgram, Recipe.AllPrograms.Instance.Program(3).Segments(4).SegType)
        Assert.Contains("CRF1Connected", File.ReadAllText(Path.Combine(_p.Home, "CRF Controller", "Events", EventLog.FileName)))

        ' A second click on the same button disconnects, and the serial-number label is emptied.
        _p.Run(Sub() _p.Form.BtnConnect.PerformClick())
        Assert.False(Serial.Instance.Port.IsOpen)
        _p.Run(Sub()
                   Assert.Equal("Disconnected", _p.Form.LblCommStatus.Text)
                   Assert.Equal("", _p.Form.LblSerialNo.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub ConnectingToASilentUnitShowsTheErrorAndClosesThePort()
        _p.Connected(False)
        ' SIGSTOP freezes the unit's process so it stops answering while the port stays present.
        Using Process.Start("kill", "-STOP " & _p.Unit.ProcessId)
        End Using
        Try
            _p.Driver.Messages.Clear()
            _p.Run(Sub() _p.Form.BtnConnect.PerformClick())
            Assert.Contains(_p.Driver.Messages, Function(m) m.StartsWith("Unable to connect to device"))
            Assert.False(Serial.Instance.Port.IsOpen)
        Finally
            ' In Finally so the unit always resumes and later tests can connect to it.
            Process.Start("kill", "-CONT " & _p.Unit.ProcessId).WaitForExit()
        End Try
    End Sub

    <Fact>
    Public Sub NavigationShowsEachScreenAndResizesIt()
        _p.Run(Sub()
                   ' Each button must put its own screen type at PanelMain's index 0.
                   Dim screens As New Dictionary(Of Button, Type) From {
                       {_p.Form.BtnReport, GetType(UC_Report)}, {_p.Form.BtnProfile, GetType(UC_ProfileEditor)},
                       {_p.Form.BtnReportDesign, GetType(UC_ReportDesigner)}, {_p.Form.BtnAppConfig, GetType(UC_SoftwareConfig)},
                       {_p.Form.BtnUserConfig, GetType(UC_UserConfig)}, {_p.Form.BtnDiag, GetType(UC_Diagnostics)},
                       {_p.Form.BtnMonitor, GetType(UC_Monitor)}}
                   For Each screen As KeyValuePair(Of Button, Type) In screens
                       screen.Key.PerformClick()
                       Assert.IsType(screen.Value, _p.Form.PanelMain.Controls(0))
                   Next
                   ' Resizing should keep fixed margins; for example, a form width of 1024 gives a
                   ' panel of 867 and a screen of 873.
                   _p.Form.Width += 100
                   Assert.Equal(_p.Form.Width - 151, _p.Form.PanelMain.Controls(0).Width)
                   Assert.Equal(_p.Form.Width - 157, _p.Form.PanelMain.Width)
               End Sub)

        _p.Connected(True)
        _p.Driver.Messages.Clear()
        ' While connected, closing only shows this message, and nothing else is shown.
        _p.Run(Sub() _p.Form.Close())
        Assert.Equal({"Please Disconnect before trying to close the application"}, _p.Driver.Messages)
        _p.Connected(False)
        ' "No" declines the quit prompt, so the form stays open; Dispose later sets "Yes" to close
        ' it for real.
        _p.Driver.Answer = "No"
        _p.Run(Sub() _p.Form.Close())
        Assert.Equal("Are You Sure You Want To Quit ?", _p.Driver.Messages.Last())
        Assert.True(_p.Form.Visible)
        _p.Driver.Answer = "OK"
    End Sub
End Class
