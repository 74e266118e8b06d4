''' <summary>
''' Modbus RTU frames for the register protocol (Eurotherm 2500 communication handbook): read
''' holding registers (3), read input registers (4) and write multiple registers (16), each
''' ending in a CRC-16 sent low byte first.
''' </summary>
Public Class Message
    Public Sub New()
    End Sub

    ''' <summary>
    ''' A read request (function 3 or 4) for count registers from startAddr.
    ''' </summary>
    Public Function Build(ByVal deviceId As Byte, ByVal functionCode As Byte, ByVal startAddr As Integer, ByVal count As Integer) As Byte()
        Return WithCrc({deviceId, functionCode, CByte(startAddr >> 8 And &HFF), CByte(startAddr And &HFF),
                        CByte(count >> 8 And &HFF), CByte(count And &HFF)})
    End Function

    ''' <summary>
    ''' A write request (function 16) of the bytes as registers, high byte first; an odd count is
    ''' padded with a zero byte.
    ''' </summary>
    Public Function Build(ByVal deviceId As Byte, ByVal functionCode As Byte, ByVal startAddr As Integer, ByVal data As Byte()) As Byte()
        Dim registers As Integer = (data.Length + 1) \ 2
        Dim frame As New List(Of Byte) From {deviceId, functionCode, CByte(startAddr >> 8 And &HFF), CByte(startAddr And &HFF),
                                             CByte(registers >> 8 And &HFF), CByte(registers And &HFF), CByte(registers * 2)}
        frame.AddRange(data)
        If data.Length Mod 2 = 1 Then frame.Add(0)
        Return WithCrc(frame.ToArray())
    End Function

    ''' <summary>
    ''' A write request (function 16) of the registers given.
    ''' </summary>
    Public Function Build(ByVal deviceId As Byte, ByVal functionCode As Byte, ByVal startAddr As Integer, ByVal values As Short()) As Byte()
        Dim data As New List(Of Byte)
        For Each value As Short In values
            data.Add(CByte(value >> 8 And &HFF))
            data.Add(CByte(value And &HFF))
        Next
        Return Build(deviceId, functionCode, startAddr, data.ToArray())
    End Function

    ''' <summary>
    ''' True when the reply's CRC is right and it is not an exception reply (function code with
    ''' the high bit set).
    ''' </summary>
    Public Function CheckResponse(ByVal response As Byte()) As Boolean
        If response Is Nothing OrElse response.Length < 4 Then Return False
        Dim crc As UShort = Crc16(response, response.Length - 2)
        If response(response.Length - 2) <> (crc And &HFF) OrElse response(response.Length - 1) <> (crc >> 8) Then
            Return False
        End If
        Return (response(1) And &H80) = 0
    End Function

    ''' <summary>
    ''' Modbus CRC-16 (polynomial &amp;HA001 reflected, start &amp;HFFFF) of the first length bytes.
    ''' </summary>
    Public Shared Function Crc16(ByVal data As Byte(), ByVal length As Integer) As UShort
        Dim crc As Integer = &HFFFF
        For i As Integer = 0 To length - 1
            crc = crc Xor data(i)
            For bit As Integer = 0 To 7
                If (crc And 1) <> 0 Then
                    crc = (crc >> 1) Xor &HA001
                Else
                    crc >>= 1
                End If
            Next
        Next
        Return CUShort(crc)
    End Function

    Private Function WithCrc(ByVal frame As Byte()) As Byte()
        Dim crc As UShort = Crc16(frame, frame.Length)
        Dim result(frame.Length + 1) As Byte
        frame.CopyTo(result, 0)
        result(frame.Length) = CByte(crc And &HFF)
        result(frame.Length + 1) = CByte(crc >> 8)
        Return result
    End Function
End Class
