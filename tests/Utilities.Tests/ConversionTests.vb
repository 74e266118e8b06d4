Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports Xunit

''' <summary>
''' Sharing the "System event log" collection with FileControlTests means xUnit never runs the two
''' classes in parallel while MONO_EVENTLOG_TYPE is changed.
''' </summary>
<Collection("System event log")>
Public Class ConversionTests
    <Fact>
    Public Sub IEEFloatConvertsBothWays()
        ' The hex arguments are raw single-precision bit patterns, and the same method name turns
        ' a Decimal back into bits.
        Assert.Equal(100.0F, IEEFloat.Convert(&H42C80000))
        Assert.Equal(-2.5F, IEEFloat.Convert(CInt(&HC0200000)))
        Assert.Equal(&H42C80000, IEEFloat.Convert(100D))
        Assert.Equal(1234.05F, IEEFloat.Convert(IEEFloat.Convert(1234.05D)))
    End Sub

    <Fact>
    Public Sub DecimalSeparatorFollowsTheCulture()
        Dim previous As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
            Assert.Equal(",", SplitDecimal.DecimalFactorSeperator())
            Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
            Assert.Equal(".", SplitDecimal.DecimalFactorSeperator())
        Finally
            ' The thread culture is restored in Finally so later tests on this thread keep it.
            Thread.CurrentThread.CurrentCulture = previous
        End Try
    End Sub

    <Fact>
    Public Sub BytesAndTextRoundTripEveryByteValue()
        Dim all(255) As Byte
        For i As Integer = 0 To 255
            all(i) = CByte(i)
        Next
        Assert.Equal("CZ", ByteArrayToString.Convert(New Byte() {67, 90}))
        Assert.Equal(New Byte() {42, 42}, StrToByteArray.Convert("**"))
        ' All 256 byte values come back unchanged through text. The test that 67, 90 gives "CZ"
        ' shows one character per byte.
        Assert.Equal(all, StrToByteArray.Convert(ByteArrayToString.Convert(all)))
    End Sub

    <Fact>
    Public Sub EventLogEntryIsWrittenToTheEventLogFolder()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "crf-eventlog-" & Guid.NewGuid().ToString("N"))
        ' Under Mono, "local:" plus a folder stores event log entries as files there. A fresh GUID
        ' folder keeps runs apart.
        Environment.SetEnvironmentVariable("MONO_EVENTLOG_TYPE", "local:" & folder)
        Try
            cEventLog.Write("port lost on test", cEventLog.EventID.Warning_Connection, EventLogEntryType.Warning)
            Dim found As Boolean = False
            ' Every file below the folder is searched, because the test does not fix the entry's
            ' file name.
            For Each f As String In Directory.GetFiles(folder, "*", SearchOption.AllDirectories)
                If File.ReadAllText(f).Contains("port lost on test") Then found = True
            Next
            Assert.True(found)
        Finally
            Environment.SetEnvironmentVariable("MONO_EVENTLOG_TYPE", Nothing)
        End Try
    End Sub
End Class
