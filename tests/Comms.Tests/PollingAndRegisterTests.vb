Imports System.IO.Ports
Imports CRF1
Imports Xunit

''' <summary>
''' The connected paths: Open as FormMain opens the port, the status timer, and the register
''' protocol built by Message.
''' </summary>
<Collection("Serial")>
Public Class PollingAndRegisterTests
    Implements IDisposable

    Private ReadOnly _unit As New CrfDeviceStandIn()

    Public Sub New()
        Serial.Instance.Port.PortName = _unit.PortPath
        Serial.Instance.Port.BaudRate = 9600
        Serial.Instance.Port.ReadTimeout = 300
        Serial.Instance.Port.WriteTimeout = 300
        ' Open must succeed here, or every test in the class would fail later for the wrong
        ' reason.
        Assert.True(Serial.Instance.Open())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Serial.Instance.Close()
        _unit.Dispose()
    End Sub

    <Fact>
    Public Sub StatusTimerFillsStatusAndRaisesNavButtonsLockOnAChange()
        Dim locks As New List(Of Boolean)
        Dim handler As Serial.NavButtonsLockDelegate = Sub(sender, lock) locks.Add(lock)
        AddHandler Serial.Instance.NavButtonsLock, handler
        Try
            Status.Instance.PlateTemperature = -99
            Serial.Instance.PauseStatusInfo = False
            Dim deadline As DateTime = DateTime.Now.AddSeconds(10)
            While locks.Count = 0 AndAlso DateTime.Now < deadline
                Threading.Thread.Sleep(100)
            End While
            ' Exactly one event, with the value True, is raised while the unit is Ready.
            Assert.Equal({True}, locks)
            Assert.Equal(Status.Status_enum.Ready, Status.Instance.ProgramStatus)
            Assert.True(Status.Instance.ReadyToStart)
            Assert.Equal(20.0, Status.Instance.PlateTemperature)
            Assert.Equal(20.0, Status.Instance.SetTemperature)
            Assert.Equal(1.0, Status.Instance.CurrentProgramID)

            Dim r(256) As Byte
            ' State 0 starts a run, and the status poll then reports Run and raises a lock event
            ' with the value False.
            Assert.Equal("", Serial.Instance.SetStateFendelia(0, r))
            deadline = DateTime.Now.AddSeconds(10)
            While Not locks.Contains(False) AndAlso DateTime.Now < deadline
                Threading.Thread.Sleep(100)
            End While
            Assert.Contains(False, locks)
            Assert.Equal(Status.Status_enum.Run, Status.Instance.ProgramStatus)
            Assert.True(Status.Instance.SegTimeRemaining > TimeSpan.Zero)
            Assert.True(Status.Instance.ProgramTimeRemaining > Status.Instance.SegTimeRemaining)
            ' The timer is paused again so it does not poll during whichever test comes next.
            Serial.Instance.PauseStatusInfo = True
        Finally
            RemoveHandler Serial.Instance.NavButtonsLock, handler
        End Try
    End Sub

    <Fact>
    Public Sub RegistersRoundTripAndFillTheDeviceRecord()
        Dim firmware As Short
        ' Register 107 holds &H270, which GetFirmwareVersion shows as "2.70".
        Serial.Instance.ReadDevice(107, firmware)
        Assert.Equal(&H270S, firmware)

        Dim device As New Status.Device_t
        Serial.Instance.GetFirmwareVersion(device)
        Serial.Instance.GetCloneFileInfo(device)
        Serial.Instance.GetDeviceInfo(device)
        Assert.Equal("2.70", device.FirmwareVersion)
        Assert.Equal("1", device.CloneFilePartNo)
        Assert.Equal("B", device.CloneFilePartIssue)
        Assert.True(device.IsCRF1)
        Assert.Equal("CY", device.SerialNumberPrefix)
        Assert.Equal("1531042", device.SerialNumber)
        Assert.Equal("CRF-1", device.UnitType)
        Assert.Equal("03", device.HeadFitted)

        ' Three words are written at 4966. The six-word read from 4964 shows them at positions 2
        ' to 4, between the words 1, 3 before them and 0 after them.
        Serial.Instance.WriteDevice(4966, 3, New Short() {17, 2, 123})
        Serial.Instance.WriteDevice(9000, -5S)
        Dim block(5) As UShort
        Serial.Instance.ReadDevice(4964, 6, block)
        Assert.Equal(New UShort() {1, 3, 17, 2, 123, 0}, block)
        Dim stored As Short
        Serial.Instance.ReadDevice(9000, stored)
        Assert.Equal(-5S, stored)
        Dim name As String = ""
        ' The name is read as text from 16 registers, and the trailing NULs are trimmed before
        ' comparing.
        Serial.Instance.ReadDevice(21365, 16, name)
        Assert.Equal("Profile 1", name.TrimEnd(ChrW(0)))

        ' Each of the two values takes two words, high word first. -1.1 as an IEEE single is
        ' &HBF8C,&HCCCD. The Float32IEE write of 100000 reads back as 1,&H86A0, which is &H186A0,
        ' the 32-bit integer 100000.
        Serial.Instance.SetData(New EurothermConfigData(9010, EurothermConfigData.DataType.Float32, 1, Nothing, Nothing), -1.1)
        Serial.Instance.SetData(New EurothermConfigData(9012, EurothermConfigData.DataType.Float32IEE, 1, Nothing, Nothing), 100000)
        Dim words(3) As UShort
        Serial.Instance.ReadDevice(9010, 4, words)
        Assert.Equal(New UShort() {&HBF8C, &HCCCD, 1, &H86A0}, words)

        Serial.Instance.SetData(Config.Instance.CommsAddrs.StartTemperature, -12.5)
        Serial.Instance.PauseStatusInfo = False
        ' CRFTimerUpdate is called directly with polling unpaused, so Status is refreshed without
        ' waiting for the timer.
        Serial.Instance.CRFTimerUpdate()
        Serial.Instance.CRFTimerUpdate()
        Assert.Equal(-12.5, Status.Instance.StartTemperature)
        Assert.Equal(20.0, Status.Instance.SetTemperature)
        Serial.Instance.PauseStatusInfo = True
    End Sub
End Class
