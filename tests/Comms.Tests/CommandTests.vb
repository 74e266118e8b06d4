Imports CRF1
Imports Xunit

''' <summary>
''' Each '**' command of Serial against the device stand-in, as the program opens the port.
''' </summary>
<Collection("Serial")>
Public Class CommandTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets a new _unit and a port opened
    ''' afresh in the constructor.
    ''' </summary>
    Private ReadOnly _unit As New CrfDeviceStandIn(60)
    ''' <summary>
    ''' With an upper bound of 256 the array holds 257 bytes. Every command gets _r for the unit's
    ''' reply, and some tests read its bytes directly.
    ''' </summary>
    Private _r(256) As Byte

    Public Sub New()
        ' The port path goes into Config first, because OpenFendelia takes the port from the
        ' application settings.
        Config.Instance.Application.Comms.Port = _unit.PortPath
        Assert.True(Serial.Instance.OpenFendelia())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The port is closed before _unit is disposed.
        Serial.Instance.CloseFendelia()
        _unit.Dispose()
    End Sub

    ''' <summary>
    ''' The Meter reply is returned raw. The tests read byte 10 as the state, byte 11 as the
    ''' profile, and bytes 1 and 2 as the set point in hundredths, high byte first: 20.00 is 2000.
    ''' </summary>
    Private Function Meter() As Byte()
        Dim sp, plate As Decimal, flags As Integer, ready, nuc, cyc, heater, alarm As Boolean
        Dim fpsc, heat, cool, state, profile, segment As Byte, leftProfile, leftSegment As Double
        ' Each command returns "" on success and the error text otherwise, so an empty string is
        ' the check for success.
        Assert.Equal("", Serial.Instance.MeterFendelia(sp, plate, flags, ready, nuc, cyc, heater, alarm, fpsc, heat, cool, state, profile, segment, leftProfile, leftSegment, _r))
        Return _r
    End Function

    <Fact>
    Public Sub IdentifyFillsTheDeviceRecord()
        Dim device As Status.Device_t = Status.Instance.Device
        ' The prefix "201531" is year 2015 followed by week 31, the same values
        ' GetDescriptionFendelia returns as separate fields in a later test.
        Assert.Equal("", Serial.Instance.GetCRFTInfo(device))
        Assert.Equal("CZ-", device.UnitType)
        Assert.Equal("2.70.1", device.FirmwareVersion)
        Assert.Equal("201531", device.SerialNumberPrefix)
        Assert.Equal("42", device.SerialNumber)
        Assert.Equal("3", device.HeadFitted)
        Assert.Equal("Flat", device.UnitDescription)
        Assert.True(device.IsCRFT)
    End Sub

    <Fact>
    Public Sub WrittenValuesReadBack()
        Dim model As String = "", year, week, serialNo As Byte, slope, offset As Single
        ' The year, week and serial number go to the unit as single bytes: 16, 20 and 7.
        Assert.Equal("", Serial.Instance.SetDataFendelia("CZ", 16, 20, 7, 1.5F, -0.25F, _r))
        Assert.Equal("", Serial.Instance.GetDataFendelia(model, year, week, serialNo, slope, offset, _r))
        Assert.Equal({"CZ", "16", "20", "7", "1.5", "-0.25"}, {model, year.ToString, week.ToString, serialNo.ToString, slope.ToString, offset.ToString})

        Dim head As Byte, id As String = ""
        Assert.Equal("", Serial.Instance.SetHardwareFendelia(5, "Vial head", _r))
        Assert.Equal("", Serial.Instance.GetHardwareFendelia(head, id, _r))
        Assert.Equal(5, head)
        Assert.Equal("Vial head", id)

        Dim type, uio As Integer, param, target As Double
        ' Segment 1 is written as a Rate with parameter 1.5, target -8.5 and uio 4. Rate reads
        ' back as type 1.
        Assert.Equal("", Serial.Instance.SetSegmentFendelia(1, Serial.SegmentType.Rate, 1.5, -8.5, 4, _r))
        Assert.Equal("", Serial.Instance.GetSegmentFendelia(1, type, param, target, uio, _r))
        Assert.Equal({1.0, 1.5, -8.5, 4.0}, {CDbl(type), param, target, CDbl(uio)})
        ' For a _Call segment the parameter 3*256+1 = 769 comes back unchanged, and the type reads
        ' back as 200.
        Assert.Equal("", Serial.Instance.SetSegmentFendelia(2, Serial.SegmentType._Call, 3 * 256 + 1, -8.5, 0, _r))
        Assert.Equal("", Serial.Instance.GetSegmentFendelia(2, type, param, target, uio, _r))
        Assert.Equal(200, type)
        Assert.Equal(769.0, param)

        Dim profile, duration, profileHead As Integer, name As String = ""
        Assert.Equal("", Serial.Instance.SetProfileFendelia(4, 2, "Sperm", False, _r))
        ' profile is ByRef and passed in first, to choose which profile GetProfileFendelia reads.
        ' The duration of 42 is not set by this test; it is what _unit reports.
        profile = 4
        Assert.Equal("", Serial.Instance.GetProfileFendelia(profile, duration, profileHead, name, _r))
        Assert.Equal({4, 2}, {profile, profileHead})
        Assert.Equal("Sperm", name)
        Assert.Equal(42, duration)

        Dim v As Byte, x2, x, c, lo, hi, cool, heat As Single
        ' Every Single here is exactly representable in binary, so the exact equality after the
        ' round trip can hold.
        Assert.Equal("", Serial.Instance.SetHeadFendelia(2, 7, 1.25F, -2.5F, 3.0F, -80.0F, 30.0F, 4.5F, 2.25F, _r))
        Assert.Equal("", Serial.Instance.GetHeadFendelia(2, v, x2, x, c, lo, hi, cool, heat, _r))
        Assert.Equal({7.0F, 1.25F, -2.5F, 3.0F, -80.0F, 30.0F, 4.5F, 2.25F}, {CSng(v), x2, x, c, lo, hi, cool, heat})

        Dim p As Double = 12.5, i As Double = 0.25, d As Double = 3, tune As Byte
        Assert.Equal("", Serial.Instance.PandIFendelia(1, p, i, d, tune, _r))
        p = 0 : i = 0 : d = 0
        Assert.Equal("", Serial.Instance.PandIFendelia(0, p, i, d, tune, _r))
        Assert.Equal({12.5, 0.25, 3.0}, {p, i, d})
        Assert.Equal("", Serial.Instance.PandIFendelia(5, p, i, d, tune, _r))
        Assert.Equal(1, CInt(tune))
        Assert.Equal("", Serial.Instance.PandIFendelia(2, p, i, d, tune, _r))
        Assert.Equal("", Serial.Instance.PandIFendelia(3, p, i, d, tune, _r))
        Assert.NotEqual(0, CInt(tune))
    End Sub

    <Fact>
    Public Sub DescriptionAndMeterDecodeTheUnitsValues()
        Dim model As String = "", year As String = "", week As String = "", serialNo As String = "", firmware As String = "", compat As String = ""
        Assert.Equal("", Serial.Instance.GetDescriptionFendelia(model, year, week, serialNo, firmware, compat, _r))
        ' These are the fields of the "2.70.1" firmware and "201531" prefix that GetCRFTInfo
        ' reported.
        Assert.Equal({"CZ", "2015", "31", "42", "2.70", "1"}, {model, year, week, serialNo, firmware, compat})

        Dim sp, plate As Decimal, flags As Integer, ready, nuc, cyc, heater, alarm As Boolean
        Dim fpsc, heat, cool, state, profile, segment As Byte, leftProfile, leftSegment As Double
        Assert.Equal("", Serial.Instance.MeterFendelia(sp, plate, flags, ready, nuc, cyc, heater, alarm, fpsc, heat, cool, state, profile, segment, leftProfile, leftSegment, _r))
        ' A set point of 20 matches the 2000 hundredths that the running-profile test expects the
        ' set point to ramp down from.
        Assert.Equal(20D, sp)
        Assert.Equal(Status.Status_enum.Ready, CType(state, Status.Status_enum))
        Assert.True(ready)
        Assert.False(cyc)
        Assert.Equal(1, profile)
    End Sub

    <Fact>
    Public Sub StatesProfilesAndARunningProfile()
        Dim profile, duration, head As Integer, name As String = ""
        Assert.Equal("", Serial.Instance.CopyProfileFendelia(1, 3, "Profile 3", _r))
        Assert.Equal("", Serial.Instance.GetProfileFendelia(profile, duration, head, name, _r))
        Assert.Equal("Profile 3", name)
        ' Meter byte 11 reads 3 after profile 3 is loaded with mode 1.
        Assert.Equal(3, Meter()(11))

        Assert.Equal("", Serial.Instance.SetSegmentFendelia(1, Serial.SegmentType.Rate, 2, 10, 0, _r))
        Assert.Equal("", Serial.Instance.CheckProfileFendelia(_r))
        ' After mode 0 and then mode 1 on slot 6, segment 1 still reads 2 and 10. Mode 2 puts the
        ' name in the reply from byte 4 on.
        Assert.Equal("", Serial.Instance.CopyProfileFendelia(0, 6, "Profile 6", _r))
        Dim type, uio As Integer, param, target As Double
        Assert.Equal("", Serial.Instance.CopyProfileFendelia(1, 6, "Profile 6", _r))
        Assert.Equal("", Serial.Instance.GetSegmentFendelia(1, type, param, target, uio, _r))
        Assert.Equal({2.0, 10.0}, {param, target})
        Assert.Equal("", Serial.Instance.CopyProfileFendelia(2, 6, "Profile 6", _r))
        ' ByteArrayToString maps one byte to one character. The whole tail equals the name only if
        ' the call leaves _r exactly as long as the reply.
        Assert.Equal("Profile 6", Utilities.ByteArrayToString.Convert(_r.Skip(4).ToArray()))

        Assert.Equal("", Serial.Instance.SetStateFendelia(4, _r))
        Assert.Equal(4, Meter()(10))
        ' Asking for the state the unit is already in (4) returns error 21 as text, not as an
        ' exception.
        Assert.Equal("The host has tried to move to a state that the unit is already in. (Error:21)", Serial.Instance.SetStateFendelia(4, _r))
        Assert.Equal("", Serial.Instance.MiscCommandFendelia(0, _r))
        ' MiscCommandFendelia(0) moves the unit to state 5; an unknown code such as 9 gives error
        ' 22.
        Assert.Equal(5, Meter()(10))
        Assert.Equal("Command not implemented (Error:22)", Serial.Instance.MiscCommandFendelia(9, _r))

        Assert.Equal("", Serial.Instance.SetStateFendelia(0, _r))
        ' Straight after a run starts the state is 0 or 6. After 1.5 s it must be 0, with the set
        ' point below 2000, that is 20.00.
        Dim first() As Byte = Meter()
        Assert.Contains(first(10), New Byte() {0, 6})
        Threading.Thread.Sleep(1500)
        Dim second() As Byte = Meter()
        Assert.Equal(0, second(10))
        Assert.True(second(1) * 256 + second(2) < 2000, "the set point ramps down from 20.00")
        Assert.Equal("", Serial.Instance.SetStateFendelia(2, _r))
        Assert.Equal(2, Meter()(10))
        Assert.Equal("", Serial.Instance.SetStateFendelia(3, _r))
        Assert.Equal(0, Meter()(10))
        ' While the run is in state 0, loading profile 2 leaves Meter bytes 10 and 11 at 0 and 6.
        Assert.Equal("", Serial.Instance.CopyProfileFendelia(1, 2, "Profile 2", _r))
        Assert.Equal({0, 6}, Meter().Skip(10).Take(2).Select(Function(b) CInt(b)))
        Assert.Equal("", Serial.Instance.SetStateFendelia(5, _r))
        Assert.Equal(5, Meter()(10))
    End Sub

    <Fact>
    Public Sub RefusedCommandsComeBackAsTheirErrorText()
        ' Segment index 30 and profile 11 are both refused with error 23.
        Assert.Equal("Index is out of range (Error:23)", Serial.Instance.SetSegmentFendelia(30, 1, 1, 0, 0, _r))
        Assert.Equal("Index is out of range (Error:23)", Serial.Instance.GetProfileFendelia(11, 0, 0, "", _r))
        ' A target of 50 is accepted when the segment is written; it is refused only later, with
        ' error 86, by CheckProfileFendelia and by starting a run.
        Assert.Equal("", Serial.Instance.SetSegmentFendelia(1, 1, 1, 50, 0, _r))
        Assert.Equal("Temp is too high or too low (Error:86)", Serial.Instance.CheckProfileFendelia(_r))
        Assert.Equal("Temp is too high or too low (Error:86)", Serial.Instance.SetStateFendelia(0, _r))
        ' With a different head fitted, profile 2 still loads, but starting it fails with error
        ' 85.
        Assert.Equal("", Serial.Instance.SetHardwareFendelia(1, "Straw", _r))
        Assert.Equal("", Serial.Instance.CopyProfileFendelia(1, 2, "Profile 2", _r))
        Assert.Equal("Can't load/run profile as fitted head does not match profile (Error:85)", Serial.Instance.SetStateFendelia(0, _r))
    End Sub
End Class
