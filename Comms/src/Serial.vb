Option Explicit On

Imports Utilities
Imports System.Threading
Imports CRF1
Imports System.Diagnostics
Imports System.IO.Ports
Imports System.Text

''' <summary>
''' Singleton driver for one serial port that speaks two protocols: register reads and writes
''' built by Message, and '**'-framed checksummed commands in the *Fendelia methods. LockObj
''' serialises port access between the pollers and other callers.
''' </summary>
Public Class Serial
    ''' <summary>
    ''' Fast poll items for CRFTimerUpdate, visited in declaration order. The values must stay
    ''' consecutive from 0, because the cycle advances with += 1.
    ''' </summary>
    Public Enum UpdateListQuick
        SetTemperature = 0
        CurrentTemperature
        SegTimeRemaining
        CurrentSegment
    End Enum

    ''' <summary>
    ''' Slow poll items, visited in declaration order from ProgramStatus = 0. The values must
    ''' stay consecutive for the += 1 step.
    ''' </summary>
    Public Enum UpdateListSlow
        ProgramStatus = 0
        StartTemperature
        CurrentProgramID
        FPSCPower
        SensorBreakStatus
        ReadyStatusLight
    End Enum

    ''' <summary>
    ''' States of the frame parser in GetResponseFendelia. Completed and Err end the loop. ECommand
    ''' turns an error reply into text and then moves to Completed.
    ''' </summary>
    Enum ResponseState
        FirstStar = 0
        SecondStar
        Length
        Command
        Err
        Finish
        Completed
        ECommand
    End Enum

    ''' <summary>
    ''' Values are the segment type byte of the 'h' and 'H' commands. End, Step and Call are
    ''' reserved words in Visual Basic, hence the leading underscores.
    ''' </summary>
    Public Enum SegmentType As UShort
        Unknown = &H80
        _End = 0
        Rate = 1
        Time = 2
        Dwell = 3
        _Step = 4
        Wait = 5
        _Call = 200
    End Enum

    'Debug variables
    Dim DebugComms As FrmDebugComms = Nothing


    'Serial Port reading method for Eurotherm
    '------------------------------------------------------------------------
    Public Sub ReadDevice(ByVal StartAddrs As Integer, ByVal Length As Integer, ByRef values As String)
        ' Tries up to three times and drops the earlier failures silently. The third failure
        ' closes the port, which clears _connectionRequired and pauses polling, then rethrows
        ' with only the message text.
        Dim counter As Integer = 0

        While counter < 3
            counter += 1
            Try
                ReadString(StartAddrs, Length, values)
                Exit While
            Catch ex As Exception
                If counter = 3 Then
                    Close()
                    Throw New Exception(ex.Message)
                End If
            End Try
        End While
    End Sub

    Public Sub ReadDevice(ByVal StartAddrs As Integer, ByVal Length As Integer, ByRef values As UShort())
        ' Same three-attempt rule as the string overload.
        Dim counter As Integer = 0

        While counter < 3
            counter += 1
            Try
                ReadRegisters(StartAddrs, Length, values)
                Exit While
            Catch ex As Exception
                If counter = 3 Then
                    Close()
                    Throw New Exception(ex.Message)
                End If
            End Try
        End While

    End Sub

    Public Sub ReadDevice(ByVal StartAddrs As Integer, ByRef value As Short)
        Dim counter As Integer = 0

        While counter < 3
            counter += 1
            Try
                ReadRegister(StartAddrs, value)
                Exit While
            Catch ex As Exception
                If counter = 3 Then
                    Close()
                    Throw New Exception(ex.Message)
                End If
            End Try
        End While
    End Sub

    Private Sub ReadString(ByVal StartAddrs As Integer, ByVal Length As Integer, ByRef values As String)
        Dim request() As Byte
        ' Room for the reply: three bytes before the data, Length data bytes and two bytes
        ' after. Length counts bytes and the request asks for Length / 2 registers, so Length
        ' 8 reads 4 registers into a 13-byte reply.
        Dim response(5 + Length - 1) As Byte
        Try
            If _connectionRequired Then
                request = _Message.Build(Config.Instance.Application.DeviceID, &H4, StartAddrs, Length / 2)
                SyncLock LockObj
                    ' Stale input is dropped so GetResponse, which reads a fixed byte count,
                    ' starts at the new reply.
                    _Port.DiscardOutBuffer()
                    _Port.DiscardInBuffer()
                    _Port.Write(request, 0, request.Length)
                    GetResponse(response)
                End SyncLock

                If _Message.CheckResponse(response) = True Then
                    Dim byteData(response.Length - 5 - 1) As Byte
                    Dim counter As Integer
                    ' Data starts at offset 3. Copying stops at the first zero byte, which
                    ' ends the string, and the rest of byteData stays zero.
                    For counter = 0 To response.Length - 5 - 1
                        If response(counter + 3) = Nothing Then
                            Exit For
                        Else
                            byteData(counter) = response(counter + 3)
                        End If
                    Next

                    values = ByteArrayToString.Convert(byteData)
                Else
                    Throw New Exception("Response error")
                End If
            End If
        Catch ex As Exception
            Throw New Exception("Serial port error:" + ex.Message)
        End Try
    End Sub

    Private Sub ReadRegisters(ByVal StartAddrs As Integer, ByVal Length As Integer, ByRef values As UShort())
        Dim request() As Byte
        ' Size is 5 + 2 × Length: Length 2 gives a 9-byte reply with data in bytes 3 to 6.
        Dim response(4 + (2 * Length)) As Byte
        Try
            If _connectionRequired Then
                request = _Message.Build(Config.Instance.Application.DeviceID, &H3, StartAddrs, Length)
                SyncLock LockObj
                    _Port.DiscardOutBuffer()
                    _Port.DiscardInBuffer()
                    _Port.Write(request, 0, request.Length)
                    GetResponse(response)
                End SyncLock

                If _Message.CheckResponse(response) = True Then
                    Dim counter As Integer
                    ' Registers arrive high byte first: bytes 0x01 0x2C give 300. values must
                    ' already hold at least Length elements.
                    For counter = 0 To (response.Length - 5) / 2 - 1
                        values(counter) = response(2 * counter + 3)
                        values(counter) <<= 8

                        values(counter) += response(2 * counter + 4)
                    Next
                Else
                    Throw New Exception("Response error")
                End If
            End If
        Catch ex As Exception
            Throw New Exception("Serial port error: " + ex.Message)
        End Try
    End Sub

    Private Sub ReadRegister(ByVal StartAddrs As Integer, ByRef value As Short)
        Dim request() As Byte = {}
        ' Seven bytes in all: three before the single register, two data bytes and two after.
        Dim response(1) As Byte
        ReDim response(6)
        Try
            If _connectionRequired Then
                request = _Message.Build(Config.Instance.Application.DeviceID, &H3, StartAddrs, 1)
                SyncLock LockObj
                    _Port.DiscardOutBuffer()
                    _Port.DiscardInBuffer()
                    _Port.Write(request, 0, request.Length)
                    GetResponse(response)
                End SyncLock

                If _Message.CheckResponse(response) = True Then
                    ' The shift is not overflow-checked, so a high byte of 0x80 or more yields
                    ' a negative Short: 0xFF 0x38 gives -200.
                    value = response(3)
                    value <<= 8

                    value += response(4)
                Else
                    Throw New Exception("Response error")
                End If
            End If
        Catch ex As Exception
            Throw New Exception("Serial port error: " + ex.Message)
        End Try
    End Sub

    Public Delegate Sub ConnStatusDelegate(ByVal sender As Object, ByVal connected As Boolean)
    Public Delegate Sub FastDataUpdatedDelegate()
    Public Delegate Sub NavButtonsLockDelegate(ByVal sender As Object, ByVal lock As Boolean)

    Public Event _connStatus As ConnStatusDelegate
    Public Event NavButtonsLock As NavButtonsLockDelegate
    Public Event _fastDataUpdated As FastDataUpdatedDelegate
    ''' <summary>
    ''' The interval of 50 here is replaced by 1000 in the constructor. The timer is started and
    ''' stopped only through UpdateConnStatus.
    ''' </summary>
    Private myTimerQuick As New System.Timers.Timer(50)

    ''' <summary>
    ''' Shared by both protocols. Each register exchange holds it across its write and read, so
    ''' two exchanges do not interleave on the wire.
    ''' </summary>
    Private Shared LockObj As New Object
    Private Shared _instance As Serial = Nothing
    Private _Port As New SerialPort
    Private _Ports As String
    Private _ListPorts As New List(Of String)
    Private _Version As String
    Private _PartNo As String
    Private _Message As Message = New Message
    Private _updateListQuick As UpdateListQuick = UpdateListQuick.SetTemperature
    Private _updateListSlow As UpdateListSlow = UpdateListSlow.ProgramStatus
    ''' <summary>
    ''' Set only by Open and cleared by Close. Register reads and writes and both pollers do
    ''' nothing while it is False. OpenFendelia leaves it unchanged.
    ''' </summary>
    Private _connectionRequired As Boolean = False
    ''' <summary>
    ''' Starts True, so no status polling happens until a caller sets PauseStatusInfo to False.
    ''' Close sets it back to True.
    ''' </summary>
    Private _PauseStatusInfo As Boolean = True

    Const _FirmWareAddrs = 107
    Const _SerialNoAddrs = 4966
    Const _ModelTypeAddrs = 4964
    ''' <summary>
    ''' Applied as the read and write timeout by OpenFendelia only.
    ''' </summary>
    Const CommsTimeOutms As Integer = 300

    ''' <summary>
    ''' Created on first use. The constructor is private, so every caller shares one port and
    ''' one poll timer.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As Serial
        Get
            If _instance Is Nothing Then
                _instance = New Serial
            End If

            Return _instance
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return _Version
        End Get
    End Property

    Public ReadOnly Property PartNo() As String
        Get
            Return _PartNo
        End Get
    End Property

    Public ReadOnly Property ListPorts() As List(Of String)
        Get
            Return _ListPorts
        End Get
    End Property

    Public Property Port() As SerialPort
        Set(ByVal value As SerialPort)
            _Port = value
        End Set
        Get
            Return _Port
        End Get
    End Property

    Public Property PauseStatusInfo() As Boolean
        Set(ByVal value As Boolean)
            _PauseStatusInfo = value
        End Set
        Get
            Return _PauseStatusInfo
        End Get
    End Property

    ''' <summary>
    ''' The handler is wired but the timer is not started here. UpdateConnStatus(True), called
    ''' from Open, starts it.
    ''' </summary>
    Private Sub New()
        myTimerQuick.Interval = 1000
        DebugComms = New FrmDebugComms
        AddHandler myTimerQuick.Elapsed, AddressOf OnTimerEventMS
    End Sub

    ''' <summary>
    ''' Enables the poll timer to match the connection state, then notifies listeners.
    ''' Exceptions thrown by handlers are swallowed, so a failing listener cannot undo the port
    ''' change.
    ''' </summary>
    Public Sub UpdateConnStatus(ByVal connected As Boolean)
        Try
            myTimerQuick.Enabled = connected
            RaiseEvent _connStatus(Me, connected)
        Catch ex As Exception
            'No event to catch, most likely
        End Try
    End Sub

    Public Sub OnTimerEventMS(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)
        CRFTimerUpdateFendelia()
    End Sub

    ''' <summary>
    ''' Timer handler for the checksummed-command device. System.Timers.Timer raises Elapsed on
    ''' a thread-pool thread, so handlers of NavButtonsLock and _fastDataUpdated run off the UI
    ''' thread. Polls only after Open has set _connectionRequired and PauseStatusInfo has been
    ''' cleared.
    ''' </summary>
    Public Sub CRFTimerUpdateFendelia()
        ' CloseFendelia does not stop the timer, so this guard keeps a tick from using a closed
        ' port.
        If Not _Port.IsOpen Then Return

        Dim decSetPoint As Decimal
        Dim decMeasuredTemp As Decimal
        Dim ErrorFlags As Integer 'byte sum ErrIntTemp ErrSetPoint ErrExtTemp
        Dim blnReadyLight As Boolean
        Dim blnNucleate As Boolean
        Dim blnCycle As Boolean
        Dim blnHeater As Boolean
        Dim blnAlarm As Boolean
        Dim bytFPSCStatus As Byte
        Dim bytHeaterPower As Byte
        Dim bytCoolingPower As Byte
        Dim bytCurrentState As Byte
        Dim bytCurrentProfile As Byte
        Dim bytCurrentSegment As Byte
        Dim dblSecondLeftInProfile As Double
        Dim dblSecondLeftInSegment As Double
        Dim str As String
        Dim dataToBeRec(256) As Byte


        If _connectionRequired And Not _PauseStatusInfo Then
            str = MeterFendelia(decSetPoint, decMeasuredTemp, ErrorFlags, blnReadyLight,
                             blnNucleate, blnCycle, blnHeater, blnAlarm, bytFPSCStatus,
                             bytHeaterPower, bytCoolingPower, bytCurrentState,
                             bytCurrentProfile, bytCurrentSegment, dblSecondLeftInProfile,
                             dblSecondLeftInSegment, dataToBeRec)

            ' A failed poll leaves Status untouched, so the last good values stay in place.
            If str <> "" Then
                Debug.Print("************Meter Error*******************: " + str)
            Else
                Status.Instance.SetTemperature = CDbl(decSetPoint)
                Status.Instance.PlateTemperature = CDbl(decMeasuredTemp)
                ' Remaining time is an unsigned 16-bit count of seconds, so the longest span
                ' is 65535 s, about 18.2 hours.
                Status.Instance.SegTimeRemaining = TimeSpan.FromSeconds(dblSecondLeftInSegment)
                Status.Instance.ProgramTimeRemaining = TimeSpan.FromSeconds(dblSecondLeftInProfile)
                Status.Instance.CurrentProgramID = bytCurrentProfile
                Status.Instance.HeaterPower = bytHeaterPower
                Status.Instance.CoolerPower = bytCoolingPower
                Status.Instance.CurrentSegment = bytCurrentSegment
                Status.Instance.ErrorFlags = ErrorFlags

                Status.Instance.FPSCStatus = bytFPSCStatus
                ' The previous state is captured before it is overwritten, so only a change
                ' raises NavButtonsLock: state 0 unlocks and any other state locks. After
                ' Close sets -1, the first successful poll always counts as a change.
                Dim previousStatus As Integer = Status.Instance.ProgramStatus
                Status.Instance.ProgramStatus = CType(bytCurrentState, Status.Status_enum)

                If previousStatus <> Status.Instance.ProgramStatus Then
                    If Status.Instance.ProgramStatus = 0 Then
                        RaiseEvent NavButtonsLock(Me, False)
                    Else
                        RaiseEvent NavButtonsLock(Me, True)
                    End If

                End If

                ' ReadyToStart follows the state byte, not the ready-light bit that MeterFendelia
                ' decodes.
                Status.Instance.ReadyToStart = (Status.Instance.ProgramStatus = Status.Status_enum.Ready) 'New way is more reliable

                'Note: In the earlier inplementation, the code was reading 'bytCurrentSegment', but was comparing
                '					  it to "Status.Instance.CurrentSegment" (yes, same vars). For our purposes, there is no
                '					  appreciable difference, but make sure you take notice of this as opposed to the the
                '					  actual CurrentSegment variable contents failing to update (current register and DB values)
                Dim tmpdbl2 = CDbl(bytCurrentSegment)
                If tmpdbl2 = bytCurrentSegment Then
                    Status.Instance.CurrentSegment = tmpdbl2

                    ' Reached on every successful poll, since tmpdbl2 is built from
                    ' bytCurrentSegment itself.
                    RaiseEvent _fastDataUpdated()
                Else
                    Status.Instance.CurrentSegment = tmpdbl2
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Register-protocol poll. Each call reads one fast item and one slow item in turn, so a
    ''' fast value refreshes every fourth call and a slow value every sixth. A read that fails
    ''' three times closes the port and the exception leaves this method.
    ''' </summary>
    Public Sub CRFTimerUpdate()
        If _connectionRequired And Not _PauseStatusInfo Then


            ' ****************************************************
            'REAL TIME CALL
            Select Case _updateListQuick
                Case UpdateListQuick.SetTemperature
                    Status.Instance.SetTemperature = GetData(Config.Instance.CommsAddrs.SetTemperature)

                Case UpdateListQuick.CurrentTemperature
                    Status.Instance.PlateTemperature = GetData(Config.Instance.CommsAddrs.PlateTemperature)

                Case UpdateListQuick.SegTimeRemaining
                    Dim time As Double = GetData(Config.Instance.CommsAddrs.SegTimeRemaining)

                    If time >= 0 Then ' Checking for value -1. No negative time remains
                        If Config.Instance.CommsAddrs.SegTimeRemaining.Type = EurothermConfigData.DataType.Float32IEE Then
                            ' This register provides milliseconds
                            Status.Instance.SegTimeRemaining = TimeSpan.FromMilliseconds(time)
                        Else
                            ' Any other register type is scaled by 6 to get seconds: a raw 10
                            ' becomes 60 s.
                            Status.Instance.SegTimeRemaining = TimeSpan.FromSeconds(time * 6)
                        End If
                    Else
                        Status.Instance.SegTimeRemaining = New TimeSpan
                    End If

                Case UpdateListQuick.CurrentSegment
                    Dim segment As Double = GetData(Config.Instance.CommsAddrs.CurrentSegment)
                    ' The comparison runs before the new value is stored, so the event fires
                    ' only while the segment is unchanged.
                    If segment = Status.Instance.CurrentSegment Then 'Just need to update the current date
                        RaiseEvent _fastDataUpdated()
                    End If
                    Status.Instance.CurrentSegment = segment

            End Select

            ' The wrap test names the last member, so a member added after CurrentSegment
            ' needs this test changed too.
            If _updateListQuick = UpdateListQuick.CurrentSegment Then
                _updateListQuick = UpdateListQuick.SetTemperature
            Else
                _updateListQuick += 1
            End If

            ' ****************************************************

            '*****************************************************

            ' SLOIWER ACQUISITIONS
            Select Case _updateListSlow

                Case UpdateListSlow.StartTemperature
                    Status.Instance.StartTemperature = GetData(Config.Instance.CommsAddrs.StartTemperature)

                Case UpdateListSlow.CurrentProgramID
                    Status.Instance.CurrentProgramID = GetData(Config.Instance.CommsAddrs.CurrentProgramID)

                Case UpdateListSlow.ProgramStatus
                    Dim previousStatus As Integer = Status.Instance.ProgramStatus
                    Status.Instance.ProgramStatus = GetData(Config.Instance.CommsAddrs.ProgramStatus)

                    If previousStatus <> Status.Instance.ProgramStatus Then
                        If Status.Instance.ProgramStatus = 0 Then
                            RaiseEvent NavButtonsLock(Me, False)
                        Else
                            RaiseEvent NavButtonsLock(Me, True)
                        End If

                    End If

                Case UpdateListSlow.FPSCPower
                    ' The register may read negative; only its magnitude is kept as
                    ' HeaterPower.
                    Status.Instance.HeaterPower = Math.Abs(GetData(Config.Instance.CommsAddrs.FpscPower))

                Case UpdateListSlow.SensorBreakStatus
                    Status.Instance.SensorBreakStatus = GetData(Config.Instance.CommsAddrs.SensorBreakStatus)

                Case UpdateListSlow.ReadyStatusLight
                    Status.Instance.ReadyToStart = (GetData(Config.Instance.CommsAddrs.ReadyToStart) <> 0)

            End Select

            ' The wrap test names the last member. ProgramStatus is 0, so the cycle restarts
            ' with it.
            If _updateListSlow = UpdateListSlow.ReadyStatusLight Then
                _updateListSlow = UpdateListSlow.ProgramStatus
            Else
                _updateListSlow += 1
            End If
            ' ****************************************************
        End If
    End Sub

    ''' <summary>
    ''' Reads one configured value. Returns 0 when not connected or when the type is none of the
    ''' three handled here. Read failures propagate from ReadDevice.
    ''' </summary>
    Private Function GetData(ByVal posData As EurothermConfigData) As Double
        Dim result As Double = 0
        Dim resultInt As Int32

        If _connectionRequired Then
            If posData.Type = EurothermConfigData.DataType.Float32IEE Then
                Dim response() As UShort = New UShort(1) {} ' 2 bytes x2 registers. 4 bytes total
                ReadDevice(posData.Address, 2, response)

                ' Float32IEE is two registers joined as a whole number, high word first:
                ' 0x0001 and 0x86A0 give 100000. No MultiplyFactor is applied.
                result = response(0)
                result = CLng(result) << 16 ' See below
                result += response(1)
            ElseIf posData.Type = EurothermConfigData.DataType.Float32 Then
                Dim response() As UShort = New UShort(1) {} ' 2 bytes x2 registers. 4 bytes total
                ReadDevice(posData.Address, 2, response)

                ' Float32 joins the two words into one 32-bit pattern, high word first. The
                ' shift is not overflow-checked, so bit 31 survives, and the pattern is handed
                ' to IEEFloat.Convert.
                resultInt = response(0)
                resultInt <<= 16 ' Got this from "Intersting things to note" paragraph - de Eurotherm 2500 Communication Handbook
                resultInt += response(1)

                ' A MultiplyFactor equal to Nothing, which is 0 for a numeric field, means the
                ' value is used unscaled.
                If posData.MultiplyFactor <> Nothing Then
                    result = Utilities.IEEFloat.Convert(resultInt) * posData.MultiplyFactor
                Else
                    result = Utilities.IEEFloat.Convert(resultInt)
                End If

            ElseIf posData.Type = EurothermConfigData.DataType.Int16 Then
                Dim response As Int16
                Me.ReadDevice(posData.Address, response)
                If posData.MultiplyFactor <> Nothing Then
                    result = response * posData.MultiplyFactor
                Else
                    result = response
                End If
            End If
        End If
        Return result
    End Function


    ''' <summary>
    ''' True when the system lists any serial port. It says nothing about whether that port is
    ''' free.
    ''' </summary>
    Public Function PortAvailiable() As Boolean
        Dim ports() As String
        Dim Count As Integer


        ports = SerialPort.GetPortNames
        Count = ports.Length

        If Count = 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Appends to ListPorts without clearing it, so a second call lists each port twice.
    ''' </summary>
    Public Sub ListPort()
        Dim ports() As String
        Dim eachport As String

        ports = SerialPort.GetPortNames
        For Each eachport In ports
            ListPorts.Add(eachport)
        Next

    End Sub

    ''' <summary>
    ''' Opens with whatever settings the port already has; OpenFendelia is the method that sets
    ''' name, baud, framing and timeouts. Only this path sets _connectionRequired and starts the
    ''' poll timer. A failed open returns False and changes no state.
    ''' </summary>
    Public Function Open() As Boolean
        'open serial port and init


        Dim result As Boolean = True

        If Not _Port.IsOpen Then
            Try
                _Port.Open()
                _connectionRequired = True
                UpdateConnStatus(True)

            Catch ex As Exception
                result = False
            End Try
        End If
        Return result
    End Function

    ''' <summary>
    ''' The flags are cleared before the port closes, so a timer tick running now skips polling.
    ''' </summary>
    Public Function Close() As Boolean


        Dim result As Boolean = True
        If _Port.IsOpen Then
            Try
                _connectionRequired = False
                _PauseStatusInfo = True

                _Port.Close()
                ' -1 matches no state byte, so the first poll after reconnecting is always
                ' seen as a change.
                Status.Instance.ProgramStatus = -1
                UpdateConnStatus(False)
            Catch ex As Exception
                result = False
            End Try
        End If
        Return result

    End Function

    ''' <summary>
    ''' Reads exactly response.Length bytes. Each ReadByte waits up to ReadTimeout, which
    ''' SerialPort leaves infinite unless set; OpenFendelia sets it to 300 ms. A timeout throws
    ''' TimeoutException, with the bytes read so far already in response.
    ''' </summary>
    Public Sub GetResponse(ByRef response() As Byte)
        Dim i As Integer


        For i = 0 To response.Length - 1
            response(i) = _Port.ReadByte
        Next
    End Sub

    ''' <summary>
    ''' Inverse of GetData: the value is divided by MultiplyFactor before encoding, so with a
    ''' factor of 0.1 a value of 25 is written as 250. Does nothing when not connected.
    ''' </summary>
    Public Sub SetData(ByVal posData As EurothermConfigData, ByVal newValue As Double)
        If _connectionRequired Then
            Dim valueToWrite As Double

            If posData.MultiplyFactor <> Nothing Then
                valueToWrite = newValue / posData.MultiplyFactor
            Else
                valueToWrite = newValue
            End If

            If posData.Type = EurothermConfigData.DataType.Float32IEE Then
                ' The high word first. Each word goes as the Short that WriteDevice sends, taken
                ' from BitConverter's little-endian bytes, so no bit of either word is lost.
                Dim bytes As Byte() = BitConverter.GetBytes(CLng(valueToWrite))
                Dim value As Object = New Short(1) {}
                value(0) = BitConverter.ToInt16(bytes, 2)
                value(1) = BitConverter.ToInt16(bytes, 0)
                WriteDevice(posData.Address, 2, value)
            ElseIf posData.Type = EurothermConfigData.DataType.Float32 Then
                Dim byteData As Integer
                byteData = Utilities.IEEFloat.Convert(CDec(valueToWrite))

                Dim bytes As Byte() = BitConverter.GetBytes(byteData)
                Dim value As Object = New Short(1) {}

                value(0) = BitConverter.ToInt16(bytes, 2)
                value(1) = BitConverter.ToInt16(bytes, 0)

                WriteDevice(posData.Address, 2, value)
            ElseIf posData.Type = EurothermConfigData.DataType.Int16 Then
                ' CShort rounds halves to even and throws OverflowException outside -32768 to
                ' 32767.
                WriteRegister(posData.Address, CShort(valueToWrite))
            End If
        End If
    End Sub

    '*******************************************************************************
    '*******************************************************************************
    '*******************************************************************************
    Public Sub GetCloneFileInfo(ByRef device As Status.Device_t)
        Dim result As Double = 0
        Dim str As String
        Dim stringArray As String()
        Dim intIssue As Integer


        ' The value is formatted with two decimals and split at the decimal separator: 1234.05
        ' gives part "1234" and issue 5, shown as the letter "E" (64 + 5). Zero means no clone
        ' data and is reported as an error.
        Try
            result = GetData(Config.Instance.CommsAddrs.CloneFileInfo)

            If result <> 0 Then
                str = result.ToString("0.00")
                stringArray = str.Split(Utilities.SplitDecimal.DecimalFactorSeperator)
                device.CloneFilePartNo = stringArray(0)

                If Int32.TryParse(stringArray(1), intIssue) = True Then
                    device.CloneFilePartIssue = Chr(64 + intIssue)
                End If

                device.IsCRF1 = False

                ' IsCRF1 is set only when the part number appears in the configured CRF1 list.
                For Each Str In Config.Instance.Application.CRF1CloneFile
                    If Str = device.CloneFilePartNo Then
                        device.IsCRF1 = True
                    End If
                Next

            Else
                Throw New Exception("Clone file information not available")
            End If


        Catch ex As Exception
            Throw New Exception("Read Error: " + ex.Message)
        End Try

    End Sub


    Public Sub GetFirmwareVersion(ByRef device As Status.Device_t)
        Dim data As Short
        Try

            ReadDevice(_FirmWareAddrs, data)
            ' Three hex digits become major.minor: 0x105 gives "1.05". Only the first three
            ' characters are used, so a value above 0xFFF loses its last digit.
            Dim tmp As String = String.Format("{0:X3}", data)

            device.FirmwareVersion = tmp.Chars(0) & "." & tmp.Chars(1) & tmp.Chars(2)

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub


    Public Sub GetDeviceInfo(ByRef device As Status.Device_t)
        Dim data(5) As UShort
        Dim headFitted As Integer

        Try
            If device.IsCRF1 = True Then
                ' Six registers from the model address: 0 model, 1 head fitted, 2-4 serial
                ' parts, 5 prefix selector. Parts 12, 3 and 45 give the serial "1203045", and
                ' head 5 becomes "05".
                Instance.ReadDevice(_ModelTypeAddrs, 6, data)

                If data(5) = 0 Then
                    device.SerialNumberPrefix = "CY"
                ElseIf data(5) = 1 Then
                    device.SerialNumberPrefix = "29"
                Else
                    device.SerialNumberPrefix = "00"
                End If

                device.SerialNumber = String.Format("{0:00}{1:00}{2:000}",
                                                                data(2), data(3), data(4))
                device.UnitType = "CRF-" & data(0).ToString

                If Int32.TryParse(data(1).ToString, headFitted) = True Then
                    device.HeadFitted = String.Format("{0:00}", headFitted)
                Else
                    device.HeadFitted = data(1).ToString
                End If
            Else
                device.SerialNumber = "NA"
                device.UnitType = "CRF-"
            End If

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    '###############################################################################################################################################################################
    '###############################################################################################################################################################################

    '==================================================
    'Open :
    '==================================================
    Public Function OpenFendelia() As Boolean
        'open serial port and init
        Dim result As Boolean = True

        ' SerialPort throws InvalidOperationException if PortName changes while the port is
        ' open, so call this with the port closed. Framing is fixed at 8 data bits, no parity
        ' and one stop bit.
        Instance.Port.PortName = Config.Instance.Application.Comms.Port
        Instance.Port.BaudRate = Config.Instance.Application.Comms.Baud
        Instance.Port.DataBits = 8
        Instance.Port.Parity = Parity.None
        Instance.Port.StopBits = StopBits.One
        Instance.Port.ReadTimeout = CommsTimeOutms
        Instance.Port.WriteTimeout = CommsTimeOutms


        ' Unlike Open, this neither sets _connectionRequired nor starts the poll timer, so a
        ' probe such as IsThisCRFTComPort does not start polling.
        If _Port.IsOpen = False Then
            Try
                _Port.Open()

            Catch ex As Exception
                result = False
            End Try
        End If
        Return result
    End Function
    '==================================================
    'Close :
    '==================================================
    Public Function CloseFendelia() As Boolean
        Dim result As Boolean = True

        ' Leaves _connectionRequired and the timer as they were.
        If _Port.IsOpen Then
            Try
                _Port.Close()

            Catch ex As Exception
                result = False
            End Try
        End If
        Return result

    End Function



    '==================================================
    'BytesToRead
    '==================================================
    Public Function BytesToRead() As Integer
        ' Returns -1 when the port is closed, so callers can tell a closed port from an empty
        ' buffer.
        If _Port.IsOpen = True Then
            Return _Port.BytesToRead
        End If

        Return -1
    End Function

    '==================================================
    'GetResponseFendelia :
    '==================================================
    Public Function GetResponseFendelia(ByRef response() As Byte) As String
        Dim i As Integer
        Dim temp As Byte
        Dim result As String = ""
        Dim CheckSumAdd As UInteger = 0
        Dim CheckSumXOR As Byte = 0
        Dim ResponseCheckSumADD As Byte = 0
        Dim ResponseCheckSumXOR As Byte = 0
        Dim FrameLength As Byte
        Dim ResponseState As Serial.ResponseState = Serial.ResponseState.FirstStar


        ' 257 bytes covers any payload, since the length byte is at most 255. Once the payload
        ' is read the array is trimmed to the frame length, so callers see Response.Length
        ' equal to the payload size.
        ReDim response(256)

        ' The loop ends on Completed or Err; an Err result already holds the checksum message.
        ' A ReadByte timeout leaves as an exception instead.
        While (ResponseState <> Serial.ResponseState.Completed) And (ResponseState <> Serial.ResponseState.Err)
            Select Case ResponseState

                ' Bytes before the "**" start marker are skipped. A lone '*' followed by
                ' anything else sends the parser back to looking for the first star.
                Case Serial.ResponseState.FirstStar
                    temp = _Port.ReadByte
                    If temp = Asc("*") Then ResponseState = Serial.ResponseState.SecondStar

                Case Serial.ResponseState.SecondStar
                    temp = _Port.ReadByte
                    If temp = Asc("*") Then
                        ResponseState = Serial.ResponseState.Length
                    Else
                        ResponseState = Serial.ResponseState.FirstStar
                    End If

                Case Serial.ResponseState.Length
                    FrameLength = _Port.ReadByte
                    ResponseState = Serial.ResponseState.Command

                Case Serial.ResponseState.Command
                    For i = 0 To FrameLength - 1
                        response(i) = _Port.ReadByte
                    Next
                    ResponseState = Serial.ResponseState.Finish

                Case Serial.ResponseState.Finish

                    '--------------------------------------
                    'We are assuming correct frame and get the Response(0..1) as checksum to compare against craculated
                    'We are reading here response(0..length)
                    'Everything was read in on a low level before

                    ReDim Preserve response(FrameLength - 1)
                    ResponseCheckSumXOR = _Port.ReadByte
                    ResponseCheckSumADD = _Port.ReadByte

                    'Calculate385 Checksum starting with the beginning of the Frame

                    CheckSumAdd += Asc("*")
                    ' Both checksums cover the two stars, the length byte and the payload, the
                    ' same span WriteFendeliaLL covers when sending. Example: payload 'S' (83)
                    ' with length 1 gives XOR 42 xor 42 xor 1 xor 83 = 82 and sum 42+42+1+83 =
                    ' 168, so the device must send 82 then 168.
                    CheckSumXOR = CheckSumXOR Xor Asc("*")
                    CheckSumAdd += Asc("*")
                    CheckSumXOR = CheckSumXOR Xor Asc("*")
                    CheckSumAdd += FrameLength
                    CheckSumXOR = CheckSumXOR Xor FrameLength

                    'Calculate checksum of response Array as it gets processed
                    For i = 0 To FrameLength - 1
                        CheckSumAdd += response(i)
                        CheckSumXOR = CheckSumXOR Xor response(i)
                    Next

                    '-----------------------------------------
                    'See if there is an error
                    If ResponseCheckSumXOR <> CheckSumXOR Then
                        result = "Failed XOR checksum"
                        ResponseState = Serial.ResponseState.Err
                    ElseIf ResponseCheckSumADD <> (CheckSumAdd And &HFF) Then
                        ' CheckSumAdd is a running UInteger total and only its low byte is
                        ' compared, so a sum of 300 must match a received byte of 44.
                        result = "Failed ADD checksum"
                        ResponseState = Serial.ResponseState.Err
                    Else
                        ' An 'E' in byte 0 is a device error reply. Its code is turned into
                        ' text and returned as the result, so callers see it as a failure
                        ' string.
                        If response(0) = Asc("E") Then
                            ResponseState = Serial.ResponseState.ECommand
                        Else
                            ResponseState = Serial.ResponseState.Completed
                        End If
                    End If


                Case Serial.ResponseState.Completed
                    Exit While

                Case Serial.ResponseState.ECommand
                    'This passes it to the Error decoder which converts it to a string result
                    result = DecodeError(response)
                    ResponseState = Serial.ResponseState.Completed

                Case Serial.ResponseState.Err

            End Select
        End While

        Return result
    End Function

    '==================================================
    '1) Description command "X"
    '==================================================
    Public Function GetDescriptionFendelia(ByRef Model As String, ByRef YearOfManufacture As String, ByRef WeekOfManufacture As String,
                                          ByRef SerialNumber As String, ByRef FirmwareVersion As String, ByRef CompatibilityNumber As String,
                                          ByRef response() As Byte) As String

        Dim Result As String
        Dim tmp(256) As Byte
        Dim Cmd(256) As Byte

        Cmd(0) = Asc("X")
        ReDim Preserve Cmd(0)

        Result = Instance.WriteFendelia(Cmd, response)

        ' Needs at least 11 payload bytes. The length check comes before Result, so a short
        ' reply reports "Bad length" even when Result holds another error.
        If response.Length < 11 Then Return "Bad length in " & Chr(Cmd(0))

        If Result = "" Then
            ' Payload layout: byte 0 'X', bytes 3-4 the model characters, 5 the two-digit year
            ' (15 gives "2015"), 6 the week, 7 the serial number, 8-9 firmware major and
            ' minor, and 10 the compatibility number.
            tmp(0) = response(3)
            tmp(1) = response(4)
            ReDim Preserve tmp(1)
            Model = ByteArrayToString.Convert(tmp)

            YearOfManufacture = "20" + response(5).ToString
            WeekOfManufacture = response(6).ToString
            SerialNumber = response(7).ToString
            FirmwareVersion = response(8).ToString & "." & response(9).ToString
            CompatibilityNumber = response(10).ToString
        End If

        Return Result
    End Function

    '==================================================
    '2) Meter status command "M"
    '==================================================
    Public Function MeterFendelia(ByRef SetPoint As Decimal, ByRef MeasuredTemp As Decimal,
                               ByRef ErrorFlags As Integer,
                               ByRef ReadyLight As Boolean, ByRef Nucleate As Boolean,
                               ByRef Cycle As Boolean,
                               ByRef Heater As Boolean, ByRef Alarm As Boolean,
                               ByRef FPSCStatus As Byte, ByRef HeaterPower As Byte,
                               ByRef CoolingPower As Byte, ByRef CurrentState As Byte,
                               ByRef CurrentProfile As Byte, ByRef CurrentSegment As Byte,
                               ByRef SecondLeftInProfile As Double,
                               ByRef SecondLeftInSegment As Double,
                               ByRef response() As Byte) As String

        Dim Result As String
        Dim tmp(256) As Byte
        Dim Cmd(256) As Byte

        Cmd(0) = Asc("M")
        ReDim Preserve Cmd(0)

        Result = Instance.WriteFendelia(Cmd, response)

        ' Needs at least 17 payload bytes.
        If response.Length < 17 Then Return "Bad length in " & Chr(Cmd(0))

        If Result = "" Then
            If response(0) = Asc("M") Then
                ' Set point and measured temperature are signed hundredths of a degree: 0xF6
                ' 0x3C reads as -25.00.
                SetPoint = BytesToDouble(response(1), response(2), 100)
                MeasuredTemp = BytesToDouble(response(3), response(4), 100)
                ErrorFlags = response(5).ToString
                ReadyLight = (response(6) And &H10) <> 0
                Nucleate = (response(6) And &H8) <> 0
                Cycle = (response(6) And &H4) <> 0
                Heater = (response(6) And &H2) <> 0
                Alarm = (response(6) And &H1) <> 0

                FPSCStatus = response(7)
                HeaterPower = response(8)
                CoolingPower = response(9)
                CurrentState = response(10)
                CurrentProfile = response(11)
                CurrentSegment = response(12)
                ' Remaining times are unsigned 16-bit seconds, high byte first: 0x0E 0x10 is
                ' 3600 s.
                SecondLeftInProfile = (response(13) * 256) + response(14)
                SecondLeftInSegment = (response(15) * 256) + response(16)

            Else
                MsgBox("Stop", vbOKOnly, "Debug")
            End If
        End If

        Return Result
    End Function

    '==================================================
    '3) Copy profile command ">"
    '==================================================
    Public Function CopyProfileFendelia(ByVal Direction As Integer, ByVal Location As Integer, ByVal Name As String, ByRef response() As Byte) As String
        'Cmd byte 0 - The character > (ASCI 62)
        'Cmd byte 1 - Direction (0 =list with size of 1, 1 = load your Name with size of 2, 2 = Save with Name of size of 3)
        'Cmd byte 2 - List location in your data base and the other way around with paramenters of your own Name size of 3
        'Cmd byte 3 - Name length 16 in length

        Dim Result As String
        Dim Cmd(256) As Byte

        ' Name MAUST 1 Buchstabe für einen gültigen String haben
        If Name.Length < 1 Then
            Result = "The profile name has to be at least one letter!"

        End If
        '
        '-------------------------------------------

        Cmd(0) = Asc(">")
        ' Direction and Location go out as single bytes, so each must be 0 to 255 or the
        ' assignment throws OverflowException.
        Cmd(1) = Direction
        Cmd(2) = Location
        ' The payload is three bytes: '>', Direction and Location.
        ReDim Preserve Cmd(2)

        Result = Instance.WriteFendelia(Cmd, response)

        Return Result
    End Function

    '==================================================
    '4) Set state command "S"
    '==================================================
    Public Function SetStateFendelia(ByVal State As Integer, ByRef response() As Byte) As String
        'Cmd byte 0 - The letter S (ASCI 83)
        'Cmd byte 1 - The state to change to (1 = entering chmb, 2 = standby, 3 = ramping, 4 = diagnostic mode, 5 = configuration mode, 6 = no heads, 7 = sensor break, 8 = stepped mode, 9 = auto tuning mode)
        'Cmd byte 2- Filler
        'Cmd byte 3- Filler
        'Cmd byte 4- Filler
        'Cmd byte 5- Filler

        Dim Result As String
        Dim Cmd(256) As Byte

        Cmd(0) = Asc("S")
        ' State must fit in a byte. The payload is just 'S' and the state.
        Cmd(1) = State
        ReDim Preserve Cmd(1)

        'typeError (0-xxx-xxx) = sending word as byte

        Result = Instance.WriteFendelia(Cmd, response)

        Return Result
    End Function

    '==================================================
    '5) Set data command "g"
    '==================================================
    Public Function SetDataFendelia(ByVal Model As String, ByVal TwoDigYear As Byte,
                                  ByVal WeekOfMan As Byte, ByVal SerialNo As Byte,
                                  ByVal SlopeCorrection As Single,
                                  ByVal OffsetCorrection As Single, ByRef response() As Byte) As String
        'Cmd byte 0 - The letter g (ASCI 103)
        'Cmd byte 1 - First byte of model number
        'Cmd byte 2 - Second byte of model number
        'Cmd byte 3 - Two digit year normally 8(ASCI 8)
        'Cmd byte 4 - Week of manufacture normally “31”(ASCI 31)
        'Cmd byte 5 - Serial number
        'Cmd byte 6 - Slope correction MSB
        'Cmd byte 7 - Slope correction MB
        'Cmd byte 8 - Slope correction MLSB
        'Cmd byte 9 - Slope correction LSB
        'Cmd byte 10 - Offset correction MSB
        'Cmd byte 11 - Offset correction MB
        'Cmd byte 12 - Offset correction MLSB
        'Cmd byte 13 - Offset correction LSB
        'Cmd byte 14 - Filler upper
        'Cmd byte 15 - Filler lower

        Dim Result As String
        Dim byt(4) As Byte
        Dim Cmd(256) As Byte

        Cmd(0) = Asc("g")
        ' Model needs at least two characters: Mid$ returns an empty string past the end, and
        ' Asc of an empty string throws ArgumentException.
        Cmd(1) = Asc(Mid$(Model, 1, 1))
        Cmd(2) = Asc(Mid$(Model, 2, 1))
        Cmd(3) = TwoDigYear
        Cmd(4) = WeekOfMan
        Cmd(5) = SerialNo

        byt = BitConverter.GetBytes(SlopeCorrection)
        ' BitConverter uses the host byte order, little-endian on Windows, so taking indexes 3
        ' down to 0 sends the float MSB first: 1.0 (0x3F800000) goes out as 3F 80 00 00.
        Cmd(6) = byt(3)
        Cmd(7) = byt(2)
        Cmd(8) = byt(1)
        Cmd(9) = byt(0)

        byt = BitConverter.GetBytes(OffsetCorrection)
        Cmd(10) = byt(3)
        Cmd(11) = byt(2)
        Cmd(12) = byt(1)
        Cmd(13) = byt(0)

        'Send factory save constant
        DoubleToBytes(1763, Cmd(14), Cmd(15), 1)

        ' Sixteen-byte payload: command, two model bytes, year, week, serial, two 4-byte
        ' floats and the constant pair. With factor 1, the constant 1763 is sent as 6 and 227
        ' (0x06E3).
        ReDim Preserve Cmd(15)

        Result = Instance.WriteFendelia(Cmd, response)

        Return Result
    End Function

    '==================================================
    '5) Get data command "G"
    '==================================================
    Public Function GetDataFendelia(ByRef Model As String, ByRef TwoDigYear As Byte,
                                  ByRef WeekOfMan As Byte, ByRef SerialNo As Byte,
                                  ByRef SlopeCorrection As Single,
                                  ByRef OffsetCorrection As Single, ByRef response() As Byte) As String
        'Cmd byte 0 - The letter G (ASCI 71)

        Dim Result As String
        Dim byt(4) As Byte
        Dim Cmd(256) As Byte

        Cmd(0) = Asc("G")
        ReDim Preserve Cmd(0)

        Result = Instance.WriteFendelia(Cmd, response)

        ' Needs 14 payload bytes. Reads the same layout SetDataFendelia writes and reverses each
        ' float back into host order.
        If response.Length < 14 Then Return "Bad length in " & Chr(Cmd(0))

        If Result = "" Then
            Model = Chr(response(1))
            Model = Model & Chr(response(2))
            TwoDigYear = response(3)
            WeekOfMan = response(4)
            SerialNo = response(5)

            byt(3) = response(6)
            byt(2) = response(7)
            byt(1) = response(8)
            byt(0) = response(9)
            SlopeCorrection = BitConverter.ToSingle(byt, 0)

            byt(3) = response(10)
            byt(2) = response(11)
            byt(1) = response(12)
            byt(0) = response(13)
            OffsetCorrection = BitConverter.ToSingle(byt, 0)
        End If

        Return Result
    End Function

    '==================================================
    '6) Set head ID command "c"
    '==================================================
    Public Function SetHardwareFendelia(ByVal HeadNumber As Byte, ByVal IDText As String, ByRef response() As Byte) As String
        'Cmd byte 0 - The letter c (ASCI 99)
        'Cmd byte 1 - The head number fitted (0 to 6)
        'Cmd byte 2 - The first character of the ID
        'Cmd byte ... - The ID characters
        'Cmd byte n+1 - The last character of the ID

        Dim i As Integer
        Dim Result As String
        Dim Cmd(256) As Byte

        ' The ID must be 1 to 19 characters long.
        If IDText.Length < 1 Then
            Result = "IDText must be at least 1 charater!"
            Return Result
        End If
        If IDText.Length > 19 Then
            Result = "IDText must be less than 20 charaters!"
            Return Result
        End If

        Cmd(0) = Asc("c")
        Cmd(1) = HeadNumber

        For i = 0 To IDText.Length - 1
            Cmd(i + 2) = Asc(Mid$(IDText, i + 1, 1))
        Next
        ' The payload is 'c', the head number and the ID, so "AB" gives four bytes.
        ReDim Preserve Cmd(IDText.Length + 1)

        Result = Instance.WriteFendelia(Cmd, response)

        Return Result
    End Function

    '==================================================
    '6) Get head ID command "C"
    '==================================================
    Public Function GetHardwareFendelia(ByRef HeadNumber As Byte, ByRef IDText As String, ByRef response() As Byte) As String

        Dim i As Integer
        Dim Result As String
        Dim Cmd(256) As Byte

        Cmd(0) = Asc("C")
        ReDim Preserve Cmd(0)

        Result = Instance.WriteFendelia(Cmd, response)

        If Result = "" Then
            Try

                ' Every payload byte after index 1 is ID text, because the reply array is
                ' trimmed to the frame length. A payload under two bytes throws on response(1)
                ' and is reported as a corrupt length.
                HeadNumber = response(1)
                IDText = ""
                For i = 0 To response.Length - 3
                    IDText = IDText & Chr(response(i + 2))
                Next

            Catch ex As Exception
                Result = "The length in the C command is corrupt"
            End Try

        End If

        Return Result
    End Function

    '==================================================
    '7) Set segment command "h"
    '==================================================
    ' Constructs a string with the message to be written to the machine
    ' for a segment to be set (CommandHSetSegment). Values passed
    ' should be correctly shifted and scaled according to measuring
    ' units. Values that are stored in the machine as integers with no
    ' shift or scale, should be an InputLine Value of 1. Integers being
    ' stored as values shifted and scaled are dynamically calculated.
    ' For example, something displayed as °C and stored as an integer
    ' in °C X 100.
    Public Function SetSegmentFendelia(Number As Integer, Type As Integer, TypeParameter As Double,
                                    FinalSetPoint As Double, Uio As Integer, ByRef response() As Byte) As String
        'Cmd byte 0 - The letter h (ASCII 104)
        'Cmd byte 1 - Segment Number
        'Cmd byte 2 - Segment Type
        'Cmd byte 3-4 - Type parameter (hi-byte, lo-byte) (MSB first)
        '  type 0: End
        '    Byte 3 = 0
        '    Byte 4 = 0
        '  type 1: Rate
        '    Rate in tenths of a degree per minute (MSB First)
        '  type 2: Time
        '    Target time in seconds (minimum is 6 sec) (MSB First)
        '  type 3: Dwell
        '    Dwell time in seconds (MSB First)
        '  type 4: Step
        '    Temperature difference (not currently used)
        '  type 5: Wait
        '    Byte 3 = 0
        '    Byte 4 = 1 'wait if above wait value, 2 = wait if below
        '  type 200: Call
        '    Byte 3 - Number of times to repeat.
        '    Byte 4 - Segment number to repeat from.
        '
        'Cmd byte 5-6 - Target Setpoint (in °C x 100) (MSB first)
        'Cmd byte 7 - Uio digital outputs (not currently used)

        Dim Result As String
        Dim Cmd(256) As Byte
        Dim multiplyFactor As Double = 1
        Dim result1 As Integer                       ' Needed byref in a method so not strongly typed
        Dim result2 As Integer

        Cmd(0) = Asc("h")
        ' Number, Type and Uio must each fit in a byte, or the assignment throws
        ' OverflowException.
        Cmd(1) = Number
        Cmd(2) = Type

        ' Only Rate is scaled, by 100, matching GetSegmentFendelia's divisor so a value reads
        ' back as written: 1.5 goes out as 0x00 0x96. Other types are sent as whole numbers.
        ' For Call, the high byte is the repeat count and the low byte the segment, so 3
        ' repeats from segment 2 is a TypeParameter of 770.
        If Type = SegmentType.Rate Then
            multiplyFactor = 100 ' Same behaviour of GetSegmentFendelia
        End If
        DoubleToBytes(TypeParameter, result1, result2, multiplyFactor)
        Cmd(3) = result1
        Cmd(4) = result2

        ' The set point is in hundredths of a degree, two's complement: -80.0 goes out as 0xE0
        ' 0xC0.
        DoubleToBytes(FinalSetPoint, result1, result2, 100)
        Cmd(5) = result1
        Cmd(6) = result2

        Cmd(7) = Uio

        ' Eight-byte payload: command, number, type, parameter pair, set point pair and Uio.
        ReDim Preserve Cmd(7)

        Result = Instance.WriteFendelia(Cmd, response)

        Return Result
    End Function

    'GetSegmentFendelia
    'Constructs a message to be sent os a get segment command (SegmentHIoRGetSegment).
    'Returns numbers shifted and scaled according to calling values Parameters
    'going in, and result from "Instance.WriteFendelia(Cmd, response))" opens up ports?
    Public Function GetSegmentFendelia(ByVal Number As Integer,
        ByRef Type As Integer, ByRef TypeParameter As Double, ByRef FinalSetPoint As Double,
        ByRef Uio As Integer, ByRef response() As Byte) As String
        'Cmd byte 0 - The letter H (ASCII 72)
        'Cmd byte 1 - Segment Number
        'Cmd byte 2 - Segment Type
        'Cmd byte 3-4 - Type parameter (hi-byte, lo-byte) (MSB first)
        '  type 0: End
        '    Byte 3 = 0
        '    Byte 4 = 0
        '  type 1: Rate
        '    Rate in tenths of a degree per minute (MSB First)
        '  type 2: Time
        '    Target time in seconds (minimum is 6 sec) (MSB First)
        '  type 3: Dwell
        '    Dwell time in seconds (MSB First)
        '  type 4: Step
        '    Temperature difference (not currently used)
        '  type 5: Wait
        '    Byte 3 = 0
        '    Byte 4 = 1 'wait if above wait value, 2 = wait if below
        '  type 200: Call
        '    Byte 3 - Number of times to repeat.
        '    Byte 4 - Segment number to repeat from.
        '
        'Cmd byte 5-6 - Target Setpoint (in °C x 100) (MSB first)
        'Cmd byte 7 - Uio digital outputs (not currently used)

        Dim Result As String
        Dim Cmd(256) As Byte
        Dim Multiplier As Double = 1
        Cmd(0) = Asc("H")
        Cmd(1) = Number
        ReDim Preserve Cmd(1)

        Result = Instance.WriteFendelia(Cmd, response)

        ' Needs eight payload bytes.
        If response.Length < 8 Then Return "Bad length in " & Chr(Cmd(0))

        If Result = "" Then
            Type = response(2)
            ' Type 1 is divided by 100. Other parameters are unscaled but still follow
            ' BytesToDouble's sign rule.
            If Type = 1 Then
                Multiplier = 100
            End If
            TypeParameter = BytesToDouble(response(3), response(4), Multiplier)
            FinalSetPoint = BytesToDouble(response(5), response(6), 100)
            Uio = response(7)
        End If

        Return Result
    End Function

    '==================================================
    '8) Check profile command "."
    '==================================================
    Public Function CheckProfileFendelia(ByRef response() As Byte) As String
        'Cmd byte 0 - The letter . (ASCI 46)
        'Cmd byte 1 - Filler
        'Cmd byte 2 - Filler
        'Cmd byte 3 - Filler
        'Cmd byte 4 - Filler
        'Cmd byte 5 - Filler

        Dim Result As String
        Dim Cmd(256) As Byte

        Cmd(0) = Asc(".")
        ReDim Preserve Cmd(0)

        Result = Instance.WriteFendelia(Cmd, response)

        Return Result
    End Function

    '==================================================
    '9) Set profile command "p"
    '==================================================
    Public Function SetProfileFendelia(ByVal Profile As Integer, ByVal HeadNumber As Integer,
                                    ByVal Name As String, ByVal ShortForm As Boolean, ByRef response() As Byte) As String
        'Cmd byte 0 - The letter p (ASCI 112)
        'Cmd byte 1 - Profile number(0-9)
        'Cmd byte 2 - Head fitted
        'Cmd byte 3 - Name length (0-19)
        'Cmd byte 3 plus name length - Profile name to be saved
        'Cmd byte name length plus 4 - Filler

        Dim result As String
        Dim Cmd(256) As Byte


        ' The short form sends only 'p' and the profile number and skips the name checks. The
        ' long form needs a name of 1 to 16 characters.
        If ShortForm = False Then
            'Can't have a Name longer than 16
            If Name.Length < 1 Then
                result = "The profile name has to be at least one letter!"
                Return result
            End If

            If Name.Length > 16 Then
                result = "The profile name can't be longer than 16!"
                Return result
            End If
        End If

        Cmd(0) = Asc("p")
        Cmd(1) = Profile

        If ShortForm = True Then
            ReDim Preserve Cmd(1)
        Else
            Cmd(2) = HeadNumber
            Cmd(3) = Name.Length

            Dim i As Integer
            For i = 0 To Name.Length - 1
                Cmd(i + 4) = Asc(Mid$(Name, i + 1, 1))
            Next

            ' Four header bytes, the name, then one zero filler byte: a 5-character name gives
            ' a 10-byte payload.
            ReDim Preserve Cmd(Name.Length + 4)
        End If

        result = Instance.WriteFendelia(Cmd, response)

        Return result
    End Function

    '==================================================
    '9) Get profile command "P"
    '==================================================
    Public Function GetProfileFendelia(ByRef Profile As Integer, ByRef Duration As Integer,
                                    ByRef HeadNumber As Integer, ByRef Name As String,
                                   ByRef response() As Byte) As String
        'Cmd byte 0 - The letter P (ASCI 80)
        'Cmd byte 1 - Profile (0-9)
        'Cmd byte 2 - Filler
        'Cmd byte 3 - Filler
        'Cmd byte 4 - filler
        'Cmd byte 5 - filler

        Dim i As Integer
        Dim result As String
        Dim Cmd(256) As Byte

        Cmd(0) = Asc("P")
        Cmd(1) = Profile
        ReDim Preserve Cmd(1)

        result = Instance.WriteFendelia(Cmd, response)

        If result = "" Then
            '1 byte for Cmd, "2,3" byte of the duration, 4 byte headfitted, 5 byte name length, 6 byte = start of name
            Try

                ' Layout: byte 1 profile, 2-3 duration with the high byte first, 4 head, 5
                ' name length, and the name from byte 6. A length byte larger than the bytes
                ' received throws and is reported as corrupt.
                Profile = response(1)
                Duration = (response(2) * 256) + response(3)
                HeadNumber = response(4)
                Name = ""
                For i = 0 To response(5) - 1
                    Name = Name & Chr(response(i + 6))
                Next


            Catch ex As Exception
                result = "The length in the P command is corrupt"
            End Try
        End If


        Return result
    End Function

    '==================================================
    '10) Misc commands "m"
    '==================================================
    Public Function MiscCommandFendelia(ByRef Parameter As Integer, ByRef response() As Byte) As String
        'Cmd byte 0 - The letter m (ASCI 109)
        'Cmd byte 1 - certain thing that has to be written with 1 byte because of security?
        'Cmd byte 2 - Filler
        'Cmd byte 3 - Filler
        'Cmd byte 4 - Filler
        'Cmd byte 5 - Filler

        Dim Result As String
        Dim Cmd(256) As Byte

        Cmd(0) = Asc("m")
        Cmd(1) = Parameter
        ReDim Preserve Cmd(1)

        Result = Instance.WriteFendelia(Cmd, response)

        Return Result
    End Function

    '==================================================
    '11) Set P and I command "+"
    '==================================================
    Public Function PandIFendelia(ByVal Direction As Integer, ByRef P As Double,
                                ByRef I As Double, ByRef D As Double,
                                ByRef Status As Byte, ByRef response() As Byte) As String

        'Cmd byte 0 - The letter +
        'Cmd byte 1 - 0=load value , 1= upload a tune, 2= read P and I, 3 = upload a single d value tune?
        'Cmd byte 2 - Filler
        'Cmd byte 3 - Filler
        'Cmd byte 4 - Filler
        'Cmd byte 5 - Filler

        Dim Result As String
        Dim Cmd(256) As Byte

        ' 99 stays in Status when the reply carries no status byte.
        Status = 99
        Cmd(0) = Asc("+")
        Cmd(1) = Direction

        ' These directions send only the command and direction bytes.
        If Direction = 0 Or Direction = 2 Or Direction = 3 _
            Or Direction = 4 Or Direction = 5 Then
            ReDim Preserve Cmd(1)
        ElseIf Direction = 1 Then
            DoubleToBytes(P, Cmd(2), Cmd(3), 100)
            DoubleToBytes(I, Cmd(4), Cmd(5), 10000)
            DoubleToBytes(D, Cmd(6), Cmd(7), 100)
            ReDim Preserve Cmd(7)
        End If

        Result = Instance.WriteFendelia(Cmd, response)

        ' D is read only when the payload is longer than six bytes; otherwise D keeps the
        ' value passed in.
        If Direction = 0 And Result = "" Then
            P = BytesToDouble(response(2), response(3), 100)
            I = BytesToDouble(response(4), response(5), 10000)
            'Assuming that firewall is saying D is present, 30Jan2012
            If response.Length > 6 Then
                D = BytesToDouble(response(6), response(7), 100)
            End If
        ElseIf Direction = 3 And response.Length > 2 Then
            Status = response(2)
        ElseIf Direction = 5 And response.Length > 2 Then
            Status = response(2)
        End If

        Return Result
    End Function

    '==================================================
    '11) Get head information command "B"
    '==================================================
    Public Function GetHeadFendelia(ByRef HeadNo As Byte, ByRef Version As Byte,
                                    ByRef X2 As Single, ByRef X As Single,
                                    ByRef C As Single, ByRef MinTemp As Single,
                                    ByRef MaxTemp As Single, ByRef MaxRampCooling As Single,
                                    ByRef MaxRampHeating As Single, ByRef response() As Byte) As String

        'Cmd byte 0 - The letter B (ASCI 66) (Get head info from head XX)
        'Cmd byte 1 - Head no (0-6)
        'Cmd byte 2 - Version number
        'Cmd byte 3-6 - X2 test
        'Cmd byte 7-10 - X test
        'Cmd byte 11 - C test
        'Cmd byte 12 - Min temp (hi-byte, lo-byte) (MSB first)
        'Cmd byte 13 - Max temp (hi-byte, lo-byte) (MSB first)
        'Cmd byte 14 - Max cooling ramp rate (°C x 100 per min) (hi-byte, lo-byte) (MSB first)
        'Cmd byte 15 - Max heating ramp rate (°C x 100 per min) (hi-byte, lo-byte) (MSB first)
        'Cmd byte 16 - Electronic ramping (not currently used)

        Dim Result As String
        Dim byt(4) As Byte
        Dim Cmd(256) As Byte

        Cmd(0) = Asc("B")
        Cmd(1) = HeadNo
        ReDim Preserve Cmd(1)

        Result = Instance.WriteFendelia(Cmd, response)

        ' Needs 23 payload bytes: 1 head, 2 version, 3-6 X2, 7-10 X and 11-14 C as MSB-first
        ' floats, then min temp, max temp, max cooling rate and max heating rate as signed
        ' hundredths in pairs from byte 15.
        If response.Length < 23 Then Return "Bad length in " & Chr(Cmd(0))

        If Result = "" Then
            HeadNo = response(1)
            Version = response(2)

            byt(3) = response(3)
            byt(2) = response(4)
            byt(1) = response(5)
            byt(0) = response(6)
            X2 = BitConverter.ToSingle(byt, 0)

            byt(3) = response(7)
            byt(2) = response(8)
            byt(1) = response(9)
            byt(0) = response(10)
            X = BitConverter.ToSingle(byt, 0)

            byt(3) = response(11)
            byt(2) = response(12)
            byt(1) = response(13)
            byt(0) = response(14)
            C = BitConverter.ToSingle(byt, 0)

            MinTemp = BytesToDouble(response(15), response(16), 100)
            MaxTemp = BytesToDouble(response(17), response(18), 100)
            MaxRampCooling = BytesToDouble(response(19), response(20), 100)
            MaxRampHeating = BytesToDouble(response(21), response(22), 100)
        End If

        Return Result
    End Function

    '==================================================
    '21) Set head information command "b"
    '==================================================
    Public Function SetHeadFendelia(ByRef HeadNo As Byte, ByRef Version As Byte,
                                ByRef X2 As Single, ByRef X As Single,
                                ByRef C As Single, ByRef MinTemp As Single,
                                ByRef MaxTemp As Single, ByRef MaxRampCooling As Single,
                                ByRef MaxRampHeating As Single, ByRef response() As Byte) As String

        'Cmd byte 0 - The letter b (ASCI 98)
        'Cmd byte 1 - Head no (0-6)
        'Cmd byte 2 - Version number
        'Cmd byte 3-6 - X2 test
        'Cmd byte 7-10 - X test
        'Cmd byte 11 - C test
        'Cmd byte 12 - Min temp (hi-byte, lo-byte) (MSB first)
        'Cmd byte 13 - Max temp (hi-byte, lo-byte) (MSB first)
        'Cmd byte 14 - Max cooling ramp rate (°C x 100 per min) (hi-byte, lo-byte) (MSB first)
        'Cmd byte 15 - Max heating ramp rate (°C x 100 per min) (hi-byte, lo-byte) (MSB first)
        'Cmd byte 16 - Electronic ramping (not currently used)

        Dim Result As String
        Dim byt(4) As Byte
        Dim Cmd(256) As Byte

        ' Builds the same 23-byte layout that GetHeadFendelia reads, so values read from a head
        ' can be written back.
        Cmd(0) = Asc("b")
        Cmd(1) = HeadNo

        Cmd(2) = Version

        byt = BitConverter.GetBytes(X2)
        Cmd(3) = byt(3)
        Cmd(4) = byt(2)
        Cmd(5) = byt(1)
        Cmd(6) = byt(0)

        byt = BitConverter.GetBytes(X)
        Cmd(7) = byt(3)
        Cmd(8) = byt(2)
        Cmd(9) = byt(1)
        Cmd(10) = byt(0)

        byt = BitConverter.GetBytes(C)
        Cmd(11) = byt(3)
        Cmd(12) = byt(2)
        Cmd(13) = byt(1)
        Cmd(14) = byt(0)

        DoubleToBytes(MinTemp, Cmd(15), Cmd(16), 100)
        DoubleToBytes(MaxTemp, Cmd(17), Cmd(18), 100)
        DoubleToBytes(MaxRampCooling, Cmd(19), Cmd(20), 100)
        DoubleToBytes(MaxRampHeating, Cmd(21), Cmd(22), 100)

        ReDim Preserve Cmd(22)

        Result = Instance.WriteFendelia(Cmd, response)

        Return Result
    End Function

    '==================================================
    'Utilities :
    '==================================================
    Public Function DecodeError(response() As Byte) As String

        ' The error code is payload byte 1 of an 'E' reply. The code is appended to the text,
        ' as in "Index is out of range (Error:23)", and each decoded error is also written to
        ' the event log.
        Select Case response(1)
            Case 10 : DecodeError = "Unit in fatal fault"
            Case 11 : DecodeError = "One of the command parameters is invalid"
            Case 12 : DecodeError = "The command failed due to a fault condition"
            Case 13 : DecodeError = "The command failed due a busy comms interface"
            Case 20 : DecodeError = "Request to set unit state that cannot be achieved"
            Case 21 : DecodeError = "The host has tried to move to a state that the unit is already in."
            Case 22 : DecodeError = "Command not implemented"
            Case 23 : DecodeError = "Index is out of range"
            Case 28 : DecodeError = "Request not allowed as memory is full"
            Case 29 : DecodeError = "Can't do that because no setup exists"
            Case 40 : DecodeError = "Logger configuration can't be changed"
            Case 41 : DecodeError = "Parameter that follows command is incorrect"
            Case 42 : DecodeError = "The channel number is invalid"
            Case 43 : DecodeError = "unable to restore that setup"
            Case 81 : DecodeError = "Setup is empty or open failed"
            Case 82 : DecodeError = "Load of current setup failed"
            Case 83 : DecodeError = "Copy of setup failed"
            Case 85 : DecodeError = "Can't load/run profile as fitted head does not match profile"
            Case 86 : DecodeError = "Temp is too high or too low"
            Case 87 : DecodeError = "Ramp is too quick or too slow"
            Case 88 : DecodeError = "Time is too short or too long"
            Case 89 : DecodeError = "Factory setup needs to be done first"
            Case Else : DecodeError = "Unknown error"
        End Select
        DecodeError = DecodeError & " (Error:" & response(1).ToString & ")"

        Call Utilities.cEventLog.Write(DecodeError, Utilities.cEventLog.EventID.General, EventLogEntryType.Error)

        Return DecodeError

    End Function

    ''' <summary>
    ''' Scales a value and packs it as a 16-bit two's-complement pair, MSB first. Example: -25.0
    ''' with factor 100 gives -2500; plus 65536 that is 63036, so Msb is 246 (0xF6) and Lsb is
    ''' 60 (0x3C). CInt rounds halves to even. After scaling the value must lie in -65536 to
    ''' 65535, or a conversion throws OverflowException. Only -32767 to 32768 reads back
    ''' unchanged through BytesToDouble.
    ''' </summary>
    Private Sub DoubleToBytes(Dbl As Double, ByRef Msb As Byte, ByRef Lsb As Byte,
                              ScaleFactor As Double)
        Dim Scaled As Integer
        Scaled = CInt(Dbl * ScaleFactor)
        If Scaled < 0 Then Scaled = Scaled + 65536
        Dim Remainder As Integer
        Msb = CByte(Math.DivRem(Scaled, 256, Remainder))
        Lsb = CByte(Remainder And &HFF)
    End Sub

    ''' <summary>
    ''' Inverse of DoubleToBytes: 0xF6 0x3C is 63036, minus 65536 is -2500, and divided by 100
    ''' is -25.0. Only totals above 32768 turn negative, so 0x80 0x00 reads as +32768.
    ''' </summary>
    Private Function BytesToDouble(Msb As Byte, Lsb As Byte, ScaleFactor As Double) As Double
        Dim Scaled As Integer

        Scaled = (Msb * 256) + Lsb
        If Scaled > 32768 Then Scaled = Scaled - 65536
        Return Scaled / ScaleFactor
    End Function

    '-------------------------------------------------------
    'GetCRFTInfo
    '-------------------------------------------------------
    'Returns an error string when theres an error
    'Returns "" when all is good
    Public Function GetCRFTInfo(ByRef device As Status.Device_t) As String
        ' Returns "" on success, otherwise the first error text. Thrown exceptions come back
        ' carrying only their message.
        Dim response() As Byte
        Dim Result As String = ""
        Dim HeadFitted As Byte

        Try

            response = New Byte(256) {}

            Dim Model As String = ""
            Dim SerialNumber As String = ""
            Dim UnitType As String = ""
            Dim SerialNumberPrefix As String = ""


            Dim WeekOfManufacture As String = ""
            Dim FirmwareVersion As String = ""
            Dim CompatibilityNumber As String = ""

            ' Arguments are positional: UnitType receives the model characters and
            ' SerialNumberPrefix the year text. The stored prefix is therefore year then week,
            ' so "2015" and "31" give "201531".
            Result = Instance.GetDescriptionFendelia(UnitType, SerialNumberPrefix, WeekOfManufacture,
                                           SerialNumber, FirmwareVersion, CompatibilityNumber,
                                           response)

            If Not (Result = "") Then
                MsgBox(Result, vbOKOnly, "Error")
                Return Result
            End If

            ' A successful 'X' reply marks the unit as both CRFT and CRF1.
            device.IsCRFT = True
            device.IsCRF1 = True
            device.UnitType = CStr(UnitType) & "-"
            device.FirmwareVersion = CStr(FirmwareVersion) & "." & CStr(CompatibilityNumber)
            device.SerialNumberPrefix = SerialNumberPrefix.ToString & WeekOfManufacture.ToString
            device.SerialNumber = CStr(SerialNumber)
            device.CloneFilePartNo = 1
            device.CloneFilePartIssue = 2

            'Get the head ID
            response = New Byte(256) {}

            ' A failed head query is shown but does not undo the description already stored,
            ' and its error text is returned.
            Result = Instance.GetHardwareFendelia(HeadFitted, Model, response)

            If Not (Result = "") Then
                MsgBox(Result, vbOKOnly, "Error")
            Else
                'Head Fitted
                device.HeadFitted = CStr(HeadFitted)
                device.UnitDescription = Model
            End If

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

        Return Result
    End Function

    '-------------------------------------------------------
    'IsThisCRFTComPort
    '-------------------------------------------------------
    Public Function IsThisCRFTComPort(ByVal CommPort As String)
        'Save the current setting
        Dim currentCommPort As String = Config.Instance.Application.Comms.Port
        Dim response(256) As Byte
        Dim FendeliaError As String
        Dim IsCRFT As Boolean = False
        Dim Model As String = ""
        Dim SerialNumber As String = ""
        Dim YearOfManufacture As String = ""
        Dim WeekOfManufacture As String = ""
        Dim FirmwareVersion As String = ""
        Dim CompatibilityNumber As String = ""

        'Try to open the passed in comm port
        Config.Instance.Application.Comms.Port = CommPort
        ' The configured port is swapped for the probe and restored afterwards, whether or not
        ' it opened. A port counts only if 'X' answers without error and the model is "CZ".
        If Instance.OpenFendelia = True Then
            'We got it, so see if we are connected to a CRFT device
            FendeliaError = Instance.GetDescriptionFendelia(Model, YearOfManufacture, WeekOfManufacture,
                                           SerialNumber, FirmwareVersion, CompatibilityNumber,
                                           response)
            Instance.CloseFendelia()

            If Not FendeliaError = "" Then
                IsCRFT = False
            Else
                IsCRFT = IIf(Model = "CZ", True, False)
            End If

        End If
        'Retstore the original value
        Config.Instance.Application.Comms.Port = currentCommPort
        Return IsCRFT
    End Function


    Sub WriteDevice(ByVal StartAddrs As Integer, ByVal Length As Integer, ByVal values As String)
        Dim counter As Integer = 0
        ' Does nothing when not connected. Buffers are cleared after each failed try, so the
        ' next attempt does not read leftovers of the failed reply. The third failure closes
        ' the port and rethrows only the message.
        If _connectionRequired = True Then

            While counter < 3
                Try
                    counter += 1
                    WriteString(StartAddrs, Length, values)
                    Exit While
                Catch ex As Exception
                    _Port.DiscardOutBuffer()
                    _Port.DiscardInBuffer()
                    If counter = 3 Then
                        Close()
                        Throw New Exception(ex.Message)
                    End If
                End Try
            End While
        End If
    End Sub

    Sub WriteDevice(ByVal StartAddrs As Integer, ByVal Length As Integer, ByVal values() As Short)
        Dim counter As Integer = 0
        If _connectionRequired = True Then

            While counter < 3
                Try
                    counter += 1
                    WriteRegisters(StartAddrs, Length, values)
                    Exit While
                Catch ex As Exception
                    _Port.DiscardOutBuffer()
                    _Port.DiscardInBuffer()
                    If counter = 3 Then
                        Close()
                        Throw New Exception(ex.Message)
                    End If
                End Try
            End While
        End If

    End Sub

    Public Sub WriteDevice(ByVal StartAddrs As Integer, ByVal values As Short)
        Dim counter As Integer = 0
        If _connectionRequired = True Then

            While counter < 3
                Try
                    counter += 1
                    WriteRegister(StartAddrs, values)
                    Exit While
                Catch ex As Exception
                    _Port.DiscardOutBuffer()
                    _Port.DiscardInBuffer()
                    If counter = 3 Then
                        Close()
                        Throw New Exception(ex.Message)
                    End If
                End Try
            End While
        End If
    End Sub
    '===============================================================================
    '===============================================================================
    '===============================================================================
    Private Sub DebugCommsPrint(ByVal Str As String, ByVal Bytes() As Byte)
        ' Logs a frame as hex and as text, with control bytes shown as '?'. Byte 0 is printed
        ' again first as the command letter.
        Dim sbhex As New StringBuilder(Bytes.Length * 2)
        Dim sbstr As New StringBuilder(Bytes.Length * 2)

        For Each b As Byte In Bytes
            sbhex.Append(Hex(b).ToString().PadLeft(2, "0"c))
            sbhex.Append(" ")

            If Char.IsControl(ChrW(b)) Then
                sbstr.Append("?")
            Else
                sbstr.Append(Chr(b))
            End If

        Next

        If Bytes.Length > 0 Then
            Debug.Print(Str + Chr(Bytes(0)) + "-[" + sbhex.ToString() + "]-'" + sbstr.ToString() + "'-" + Now.ToString("HH:mm:ss"))
        Else
            Debug.Print(Str + "Bytes is zero length! -" + Now.ToString("HH:mm:ss"))
        End If
    End Sub

    '==================================================
    'WriteFendelia
    'Writes to write cmd then returns response:
    'string msg (empty if no error):
    '==================================================
    Public Function WriteFendelia(ByVal Cmd() As Byte, ByRef Response() As Byte) As String
        Dim i As Integer
        Dim result As String = ""

        ' Up to three attempts. The loop stops at the first empty result, or at once on an 'E'
        ' reply, which is returned without sending the command again. If an attempt never
        ' reached the read, Response still holds the caller's buffer.
        i = 1
        Do
            Debug.Print("Bytes in the read buffer:" + BytesToRead().ToString())
            result = WriteFendeliaLL(Cmd, Response)

            DebugCommsPrint("-> ", Cmd)
            DebugCommsPrint("<- ", Response)
            'Shouldn't be and error just some garbage in the buffer. Want to keep reading until we get what we want
            If Response(0) = Asc("E") Then
                Exit Do
            End If

            If result = "" Then
                Exit Do
            End If

            i += 1

        Loop Until i > 3

        Return result

    End Function

    '--------------------------------------------------
    'WriteFendelia :
    '--------------------------------------------------
    Private Function WriteFendeliaLL(ByVal Cmd() As Byte, ByRef Response() As Byte) As String
        ' Frame layout: two '*' bytes, a length byte equal to Cmd.Length, the command bytes,
        ' then an XOR byte and the low byte of the sum, both taken over everything before
        ' them. Frame holds 257 bytes, so Cmd may be at most 252 bytes long.
        Dim Frame(256) As Byte
        Dim result As String = ""
        Dim CheckSumAdd As UInteger = 0
        Dim CheckSumXOR As Byte = 0
        ' Static in an instance method keeps one flag for the instance across calls. A caller
        ' arriving mid-exchange waits 250 ms and gets "in function" instead of touching the
        ' port, and WriteFendelia counts that as a failed attempt and tries again.
        Static WriteFendeliaIsAlreadyInUse As Boolean = False
        Dim i As Integer
        Dim alreadyInUse As Boolean

        ' The flag is tested and set under LockObj, so two callers cannot both find it clear.
        SyncLock LockObj
            alreadyInUse = WriteFendeliaIsAlreadyInUse
            If Not alreadyInUse Then WriteFendeliaIsAlreadyInUse = True
        End SyncLock

        If alreadyInUse = True Then
            Thread.Sleep(250)
            result = "in function"
            Return result
        End If


        ' Write to port
        '-------------------------------------------------
        Frame(0) = Asc("*")
        Frame(1) = Asc("*")
        ' Every caller trims Cmd with ReDim Preserve before sending, because Cmd.Length
        ' becomes this length byte. An untrimmed 257-byte buffer does not fit in a Byte, and
        ' the assignment throws OverflowException.
        Frame(2) = Cmd.Length

        For i = 0 To Cmd.Length - 1
            Frame(3 + i) = Cmd(i)
        Next

        'Calculate checksum on Frame and send at the end of FrameLen
        For i = 0 To Cmd.Length - 1 + 3
            CheckSumAdd += Frame(i)
            CheckSumXOR = CheckSumXOR Xor Frame(i)
        Next
        Frame(Cmd.Length + 3) = CheckSumXOR
        Frame(Cmd.Length + 4) = CheckSumAdd And &HFF

        Try
            SyncLock LockObj
                ' Both buffers are emptied before sending, so leftover bytes from an earlier
                ' or timed-out exchange are not parsed as this reply. LockObj is taken
                ' separately for the write and for the read.
                _Port.DiscardOutBuffer()
                _Port.DiscardInBuffer()
                _Port.Write(Frame, 0, Cmd.Length + 5)
            End SyncLock
            'can now read until next command which will have another delay
        Catch ex As Exception
            ' The in-use flag is cleared on every return path. A path that left it set would
            ' make every later command return "in function".
            WriteFendeliaIsAlreadyInUse = False
            Return ex.Message
        End Try

        'Need to give time for response to come in
        Thread.Sleep(250)

        ' After the wait, GetResponseFendelia blocks in ReadByte for each byte until it arrives
        ' or ReadTimeout expires. A timeout comes back as the exception message, not as a
        ' parser result.
        Try
            SyncLock LockObj
                result = GetResponseFendelia(Response)
            End SyncLock
        Catch ex As Exception
            WriteFendeliaIsAlreadyInUse = False
            Return ex.Message
        End Try

        ' If it is not an E(CommandCommandUnknown) then GetResponseFendelia() returns "".
        ' If it is an E(CommandCommandUnknown), it attempts to decipher the message and returns the text.
        If result = "" Then
            ' If it is not an E(CommandCommandUnknown)
            If Cmd(0) <> Response(0) Then
                ' A good reply echoes the command letter in byte 0. Any other letter is
                ' reported as a mismatch even though the checksums passed.
                result = "Sent a " & Chr(Cmd(0)) & " but received a " & Chr(Response(0))
            End If
        End If

        WriteFendeliaIsAlreadyInUse = False

        Return result

    End Function


    'Serial Port writing method for Eurotherm
    '------------------------------------------------------------------------
    Private Sub WriteString(ByVal StartAddrs As Integer, ByVal Length As Integer, ByVal values As String)
        Dim response(7) As Byte
        Dim request() As Byte
        Dim byteData(5 + Length - 1) As Byte
        Try
            If _connectionRequired Then

                ' byteData is replaced by the converted string, so its declared size has no
                ' effect on what is sent.
                byteData = StrToByteArray.Convert(values)

                request = _Message.Build(Config.Instance.Application.DeviceID, &H10, StartAddrs, byteData)
                SyncLock LockObj
                    _Port.DiscardOutBuffer()
                    _Port.DiscardInBuffer()
                    _Port.Write(request, 0, request.Length)
                    GetResponse(response)
                End SyncLock
                If response(1) <> &H10 Then
                    Throw New Exception("Response error")
                End If
            End If

        Catch ex As Exception
            ' A success reply repeats function 0x10 in byte 1. If the reply is shorter than
            ' eight bytes, GetResponse times out, and this catch still sees the bytes that
            ' arrived; 0x90 in byte 1 then reports the device's code from byte 2.
            If response(1) = &H90 Then
                Throw New Exception("Serial port error: Response packet error(" + response(2).ToString + ")")
            Else
                Throw New Exception("Serial port error: " + ex.Message)
            End If
        End Try
    End Sub

    Private Sub WriteRegisters(ByVal StartAddrs As Integer, ByVal Length As Integer, ByVal values() As Short)
        Dim response(7) As Byte
        Dim request() As Byte
        Try
            If _connectionRequired Then

                request = _Message.Build(Config.Instance.Application.DeviceID, &H10, StartAddrs, values)
                SyncLock LockObj
                    _Port.DiscardOutBuffer()
                    _Port.DiscardInBuffer()
                    _Port.Write(request, 0, request.Length)
                    GetResponse(response)
                End SyncLock
                If response(1) <> &H10 Then
                    Throw New Exception("response error")
                End If
            End If

        Catch ex As Exception
            If response(1) = &H90 Then
                Throw New Exception("Serial port error: Response packet error(" + response(2).ToString + ")")
            Else
                Throw New Exception("Serial port error: " + ex.Message)
            End If
        End Try
    End Sub

    Private Sub WriteRegister(ByVal StartAddrs As Integer, ByVal values As Short)
        Dim response(7) As Byte
        Dim request() As Byte
        Try
            If _connectionRequired Then
                Dim arr(0) As Short
                arr(0) = values
                request = _Message.Build(Config.Instance.Application.DeviceID, &H10, StartAddrs, arr)
                SyncLock LockObj

                    _Port.DiscardOutBuffer()
                    _Port.DiscardInBuffer()
                    _Port.Write(request, 0, request.Length)
                    GetResponse(response)
                End SyncLock
                If response(1) <> &H10 Then
                    Throw New Exception("response error")
                End If
            End If

        Catch ex As Exception
            If response(1) = &H90 Then
                Throw New Exception("Serial port error: Response packet error(" + response(2).ToString + ")")
            Else
                Throw New Exception("Serial port error: " + ex.Message)
            End If
        End Try
    End Sub
End Class
