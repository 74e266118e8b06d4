Imports CRF1
Imports Xunit

<Collection("Serial")>
Public Class ProbeTests
    <Fact>
    Public Sub ProbeFindsTheUnitOnlyOnItsPort()
        Using unit As New CrfDeviceStandIn()
            ' The sentinel value shows that probing leaves the configured port unchanged. The last
            ' assert checks that probing also leaves the port closed.
            Config.Instance.Application.Comms.Port = "kept"
            Assert.True(Serial.Instance.IsThisCRFTComPort(unit.PortPath))
            ' A path that is not the unit and a path that does not exist both return False rather
            ' than throwing.
            Assert.False(Serial.Instance.IsThisCRFTComPort("/dev/null"))
            Assert.False(Serial.Instance.IsThisCRFTComPort("/tmp/no-such-port"))
            Assert.Equal("kept", Config.Instance.Application.Comms.Port)
            Assert.False(Serial.Instance.Port.IsOpen)
        End Using
    End Sub
End Class
