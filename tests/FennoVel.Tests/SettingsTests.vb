Imports System.IO
Imports CRF1
Imports Comms
Imports Xunit

''' <summary>
''' The software and user settings screens.
''' </summary>
<Collection("Program")>
Public Class SettingsTests
    Private ReadOnly _p As ProgramFixture

    Public Sub New(ByVal fixture As ProgramFixture)
        _p = fixture
    End Sub

    ''' <summary>
    ''' This clicks a menu button and casts the first control in PanelMain to T. If a different
    ''' screen is there, an InvalidCastException is thrown.
    ''' </summary>
    Private Function Screen(Of T As Control)(ByVal button As Button) As T
        button.PerformClick()
        Return CType(_p.Form.PanelMain.Controls(0), T)
    End Function

    <Fact>
    Public Sub BaudRateIsSavedAndUsedByTheNextConnect()
        ' Selecting the rate saves App.xml by itself, with no save button pressed.
        _p.Run(Sub() Screen(Of UC_SoftwareConfig)(_p.Form.BtnAppConfig).CBBaudRate.SelectedItem = 19200)
        Assert.Contains("<Baud>19200</Baud>", File.ReadAllText(Path.Combine(_p.Home, "CRF Controller", "Config", "App.xml")))
        ' Disconnecting and reconnecting reopens the port, which must then pick up the saved rate.
        _p.Connected(False)
        _p.Connected(True)
        Assert.Equal(19200, Serial.Instance.Port.BaudRate)
        _p.Connected(False)
        ' 9600 is selected again so later tests sharing the fixture start from that rate.
        _p.Run(Sub() Screen(Of UC_SoftwareConfig)(_p.Form.BtnAppConfig).CBBaudRate.SelectedItem = 9600)
    End Sub

    Private Sub SetDefaultVariant(ByVal head As String)
        ' The handler answers the modal dialog. It enters the head and presses Set, and if the
        ' dialog is still open because the value was refused, it cancels so the modal call
        ' returns.
        _p.Driver.Handlers(GetType(FrmDefaultUnitVersion)) = Sub(f)
                                                                 Dim dialog As FrmDefaultUnitVersion = CType(f, FrmDefaultUnitVersion)
                                                                 dialog.TextBoxChangeStartTemp.Text = head
                                                                 dialog.BtnSet.PerformClick()
                                                                 If dialog.Visible Then dialog.BtnCancel.PerformClick()
                                                             End Sub
        _p.Run(Sub() Screen(Of UC_SoftwareConfig)(_p.Form.BtnAppConfig).ButtonDefaultVariant.PerformClick())
    End Sub

    <Fact>
    Public Sub DefaultVariantMustBeAHeadOfTheRangeFile()
        ' An accepted head shows up in the config, in the device status and in App.xml.
        SetDefaultVariant("5")
        Assert.Equal("5", Config.Instance.Application.Profile.DefaultVariant)
        Assert.Equal("5", Status.Instance.Device.HeadProfile)
        Assert.Contains("<DefaultVariant>5</DefaultVariant>", File.ReadAllText(Path.Combine(_p.Home, "CRF Controller", "Config", "App.xml")))

        _p.Driver.Messages.Clear()
        ' Head 12 is refused with exactly this one message, and the earlier value 5 stays in
        ' place.
        SetDefaultVariant("12")
        Assert.Equal({"Default unit variant is not compatable with the current range file"}, _p.Driver.Messages)
        Assert.Equal("5", Config.Instance.Application.Profile.DefaultVariant)
    End Sub

    <Fact>
    Public Sub AnAddedAccountLogsInAtItsLevelUntilRemoved()
        _p.Run(Sub()
                   Dim users As UC_UserConfig = Screen(Of UC_UserConfig)(_p.Form.BtnUserConfig)
                   users.TextBoxID.Text = "nurse"
                   users.TextBoxPassword.Text = "n-42"
                   users.ComboBoxLevel.SelectedIndex = 1
                   users.ButtonAdd.PerformClick()
               End Sub)
        ' Each queued ID and password pair answers one login prompt after log-out. Level index 1
        ' sees the profile button but not user configuration.
        _p.Driver.Logins.Enqueue({"nurse", "n-42"})
        _p.Run(Sub() _p.Form.BtnLogOut.PerformClick())
        _p.Run(Sub()
                   Assert.Equal("nurse", _p.Form.LblUser.Text)
                   Assert.True(_p.Form.BtnProfile.Visible)
                   Assert.False(_p.Form.BtnUserConfig.Visible)
               End Sub)

        _p.Driver.Logins.Enqueue({"admin", "admin"})
        _p.Run(Sub() _p.Form.BtnLogOut.PerformClick())
        _p.Run(Sub()
                   Dim users As UC_UserConfig = Screen(Of UC_UserConfig)(_p.Form.BtnUserConfig)
                   users.ListViewUsers.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "nurse").Selected = True
                   users.ButtonRemove.PerformClick()
               End Sub)
        _p.Driver.Messages.Clear()
        _p.Driver.Logins.Enqueue({"nurse", "n-42"})
        ' The removed account's login is rejected and uses up the first pair. The prompt then
        ' takes the sysadmin pair, so exactly one error message appears.
        _p.Driver.Logins.Enqueue({"sysadmin", "sysadmin"})
        _p.Run(Sub() _p.Form.BtnLogOut.PerformClick())
        Assert.Equal({"The user ID or password is not correct"}, _p.Driver.Messages)
        _p.Run(Sub() Assert.Equal("sysadmin", _p.Form.LblUser.Text))
    End Sub
End Class
