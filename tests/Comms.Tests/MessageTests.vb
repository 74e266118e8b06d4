Imports Xunit

Public Class MessageTests
    <Fact>
    Public Sub ReadAndWriteFramesCarryTheModbusCrc()
        Dim m As New Message
        ' The read frame is address, function, start, count, then the CRC with its low byte first
        ' (&H84 then &HA).
        Assert.Equal(New Byte() {1, 3, 0, 0, 0, 1, &H84, &HA}, m.Build(1, 3, 0, 1))
        ' The write goes to 4966 (&H1366) with a byte count of 4. Each Short is sent big-endian,
        ' so -2 is &HFF,&HFE. Take(11) leaves out the CRC.
        Assert.Equal(New Byte() {1, &H10, &H13, &H66, 0, 2, 4, &HFF, &HFE, 0, 7}, m.Build(1, &H10, 4966, New Short() {-2, 7}).Take(11).ToArray())
        ' A byte payload of odd length builds the same frame as that payload padded with one
        ' trailing zero.
        Assert.Equal(m.Build(1, &H10, 5, New Byte() {65, 66, 67, 0}), m.Build(1, &H10, 5, New Byte() {65, 66, 67}))
    End Sub

    <Fact>
    Public Sub CheckResponseRefusesABadCrcAndAnExceptionReply()
        Dim m As New Message
        Dim reply As Byte() = m.Build(1, 3, &H102, 7)
        Assert.True(m.CheckResponse(reply))
        reply(3) = reply(3) Xor CByte(1)
        Assert.False(m.CheckResponse(reply))
        Dim exception As Byte() = {1, &H83, 2, 0, 0}
        ' The CRC is stored low byte first, so the exception frame passes the CRC check. Its
        ' rejection therefore comes from function &H83. After the function byte is changed to 3
        ' the CRC no longer matches.
        Dim crc As UShort = Message.Crc16(exception, 3)
        exception(3) = CByte(crc And &HFF)
        exception(4) = CByte(crc >> 8)
        Assert.False(m.CheckResponse(exception))
        exception(1) = 3
        Assert.False(m.CheckResponse(exception))
    End Sub
End Class
