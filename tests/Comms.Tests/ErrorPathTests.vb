Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports CRF1
Imports Xunit

''' <summary>
''' Replies the unit never gives: a pseudo-terminal pair (socat) with this test as the peer.
''' </summary>
<Collection("Serial")>
Public Class ErrorPathTests
    Implements IDisposable

    Private ReadOnly _socat As Process
    Private ReadOnly _peer As New SerialPort()
    ''' <summary>
    ''' GetTempFileName creates two empty files only to reserve unique names. The constructor
    ''' deletes them so that socat can create its links at those paths.
    ''' </summary>
    Private ReadOnly _ends As String() = {Path.GetTempFileName(), Path.GetTempFileName()}

    Public Sub New()
        For Each f As String In _ends
            File.Delete(f)
        Next
        ' socat joins two pseudo-terminals back to back. The code under test opens _ends(0)
        ' through the config, and this test plays the unit on _ends(1). raw and echo=0 pass bytes
        ' through unchanged and do not echo them back.
        _socat = Process.Start("socat", String.Format("pty,raw,echo=0,link={0} pty,raw,echo=0,link={1}", _ends(0), _ends(1)))
        ' socat creates its links asynchronously, so the constructor polls every 50 ms until both
        ' links exist.
        While Not (File.Exists(_ends(0)) AndAlso File.Exists(_ends(1)))
            Thread.Sleep(50)
        End While
        _peer.PortName = _ends(1)
        ' A read that waits 2 s throws a TimeoutException. The catch around the answering loop
        ' takes it, so that thread ends once no request comes in.
        _peer.ReadTimeout = 2000
        _peer.Open()
        ' The config must name the port before OpenFendelia runs, because OpenFendelia opens the
        ' port the config names.
        Config.Instance.Application.Comms.Port = _ends(0)
        Assert.True(Serial.Instance.OpenFendelia())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Serial.Instance.CloseFendelia()
        _peer.Close()
        _socat.Kill()
        _socat.WaitForExit()
    End Sub

    ''' <summary>
    ''' Answers each request with the payload given, framed; corrupt spoils the XOR byte.
    ''' </summary>
    Private Sub AnswerWith(ByVal payload As Byte(), ByVal corrupt As Boolean)
        ' The thread resyncs on a 42,42 header and reads the length byte. It then discards
        ' length+2 bytes, which are the payload and its two check bytes, and replies with
        ' 42,42,length,payload,XOR,sum, where both checks cover every byte before them. For
        ' example, payload {46,0} gives the frame 42,42,2,46,0, with XOR 44 and sum 132.
        Dim t As New Thread(Sub()
                                Try
                                    While _peer.IsOpen
                                        ' If the first byte is 42 but the second is not, the
                                        ' second byte has already been consumed. The search for a
                                        ' header then carries on from the next byte.
                                        If _peer.ReadByte() <> 42 OrElse _peer.ReadByte() <> 42 Then Continue While
                                        Dim length As Integer = _peer.ReadByte()
                                        For i As Integer = 1 To length + 2
                                            _peer.ReadByte()
                                        Next
                                        Dim frame As New List(Of Byte) From {42, 42, CByte(payload.Length)}
                                        frame.AddRange(payload)
                                        Dim x As Byte = 0, sum As Integer = 0
                                        For Each b As Byte In frame
                                            x = x Xor b
                                            sum += b
                                        Next
                                        ' Flipping the lowest bit spoils only the XOR byte. The
                                        ' sum byte stays correct, so only the XOR check can fail.
                                        frame.Add(If(corrupt, CByte(x Xor 1), x))
                                        frame.Add(CByte(sum And &HFF))
                                        _peer.Write(frame.ToArray(), 0, frame.Count)
                                    End While
                                Catch
                                End Try
                            End Sub)
        ' A background thread that is blocked in ReadByte does not keep the test process alive.
        t.IsBackground = True
        t.Start()
    End Sub

    <Fact>
    Public Sub SilentPortGivesFailureTextInsteadOfHanging()
        Dim r(256) As Byte
        Dim started As DateTime = DateTime.Now
        ' No answering thread is started, so nothing replies. The call must return a failure text,
        ' and the next line checks that it returns within 5 seconds.
        Assert.NotEqual("", Serial.Instance.CheckProfileFendelia(r))
        Assert.True(DateTime.Now - started < TimeSpan.FromSeconds(5))
    End Sub

    <Fact>
    Public Sub BadChecksumIsReported()
        AnswerWith({Asc("."), 0}, True)
        Dim r(256) As Byte
        Assert.Equal("Failed XOR checksum", Serial.Instance.CheckProfileFendelia(r))
    End Sub

    <Fact>
    Public Sub ShortReplyReportsBadLength()
        ' The reply carries three payload bytes after "X", and the expected text says that is not
        ' the length an X reply should have.
        AnswerWith({Asc("X"), 0, 0}, False)
        Dim r(256) As Byte, s As String = ""
        Assert.Equal("Bad length in X", Serial.Instance.GetDescriptionFendelia(s, s, s, s, s, s, r))
    End Sub

    <Fact>
    Public Sub ErrorReplyToAReadKeepsTheTerms()
        ' An "E" reply with code 11 makes the call return a failure text. The assert below checks
        ' that p and i keep the values they had before the call.
        AnswerWith({Asc("E"), 11}, False)
        Dim r(256) As Byte, p As Double = 1.5, i As Double = 2.5, d As Double = 3.5, status As Byte
        Assert.NotEqual("", Serial.Instance.PandIFendelia(0, p, i, d, status, r))
        Assert.Equal({1.5, 2.5}, {p, i})
    End Sub

    <Fact>
    Public Sub WrongCommandEchoIsReported()
        ' The reply echoes "M" to a "." request, and the error text names both commands.
        AnswerWith({Asc("M"), 0}, False)
        Dim r(256) As Byte
        Assert.Equal("Sent a . but received a M", Serial.Instance.CheckProfileFendelia(r))
    End Sub
End Class
