Imports System.Xml.Serialization
Imports Comms
Imports Utilities

''' <summary>
''' The unit's ten programs. Each program has a profile (name and head) and its segments. The
''' *Fendelia methods talk to the unit: it holds ten stored programs (1 to 10) and a working
''' program (0); segments are read and written through the working program, which '>' loads from
''' and copies back to a stored one. Every method that talks to the unit returns True on failure,
''' with the error text in msg.
''' </summary>
Namespace Recipe

    <Serializable()> Public Class AllPrograms
        Public Const Count As Integer = 10
        Private Shared _instance As AllPrograms = Nothing
        Private _program(Count - 1) As Program

        Public Sub New()
            For idx As Integer = 0 To Count - 1
                _program(idx) = New Program(idx)
            Next
        End Sub

        Public Shared ReadOnly Property Instance() As AllPrograms
            Get
                If _instance Is Nothing Then
                    _instance = New AllPrograms
                End If
                Return _instance
            End Get
        End Property

        Public Property Program As Program()
            Get
                Return _program
            End Get
            Set(value As Program())
                _program = value
            End Set
        End Property

        Public Shared Function SaveData(ByVal path As String, ByVal programs As AllPrograms) As Boolean
            Return FileControl.SaveDataXml(path, programs)
        End Function

        ''' <summary>
        ''' False, leaving target as it was, when the file is missing or not a backup of ten
        ''' programs.
        ''' </summary>
        Public Shared Function LoadData(ByVal path As String, ByRef target As AllPrograms) As Boolean
            Dim loaded As AllPrograms = Nothing
            If FileControl.LoadDataXml(path, loaded) AndAlso loaded.Program IsNot Nothing AndAlso loaded.Program.Length = Count Then
                target = loaded
                Return True
            End If
            Return False
        End Function
    End Class

    <Serializable()> Public Class Program
        Private Shared _selectedID As Integer = 0
        Private _profile As New Profile
        Private _segments As New List(Of Segments)

        Public Sub New()
        End Sub

        ''' <summary>
        ''' A new program of the unit's list: named after its number, a first segment and the end.
        ''' </summary>
        Friend Sub New(ByVal index As Integer)
            _profile.Name = "Profile " & (index + 1).ToString()
            _segments.Add(New Segments With {.SegType = Recipe.Segments.SegmentType.FirstSeg})
            _segments.Add(New Segments With {.SegType = Recipe.Segments.SegmentType.EndProgram})
        End Sub

        ''' <summary>
        ''' The program (0 to 9) that the editor works on; Segments.Write and Read use it.
        ''' </summary>
        Public Shared Sub SelectProgID(ByVal index As Integer)
            _selectedID = index
        End Sub

        Public Shared ReadOnly Property SelectedID As Integer
            Get
                Return _selectedID
            End Get
        End Property

        Public Property Profile As Profile
            Get
                Return _profile
            End Get
            Set(value As Profile)
                _profile = value
            End Set
        End Property

        Public Property Segments As List(Of Segments)
            Get
                Return _segments
            End Get
            Set(value As List(Of Segments))
                _segments = value
            End Set
        End Property

        Public Shared Function SaveData(ByVal path As String, ByVal program As Program) As Boolean
            Return FileControl.SaveDataXml(path, program)
        End Function

        Public Shared Function LoadData(ByVal path As String, ByRef target As Program) As Boolean
            Dim loaded As Program = Nothing
            If FileControl.LoadDataXml(path, loaded) AndAlso loaded.Segments.Count > 0 Then
                target = loaded
                Return True
            End If
            Return False
        End Function
    End Class

    <Serializable()> Public Class Profile
        Private _name As String = String.Empty
        Private _headNumber As Integer = 0

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                _name = value
            End Set
        End Property

        Public Property HeadNumber As Integer
            Get
                Return _headNumber
            End Get
            Set(value As Integer)
                _headNumber = value
            End Set
        End Property

        ''' <summary>
        ''' Reads program idx (0 to 9).
        ''' </summary>
        Public Function Read(ByVal idx As Integer, ByRef msg As String) As Boolean
            Return ReadFendelia(idx + 1, msg)
        End Function

        ''' <summary>
        ''' Reads the name and head of the unit's program progNo (1 to 10).
        ''' </summary>
        Public Function ReadFendelia(ByVal progNo As Integer, ByRef msg As String) As Boolean
            Dim response(256) As Byte
            Dim duration As Integer, head As Integer, name As String = String.Empty
            msg = Serial.Instance.GetProfileFendelia(progNo, duration, head, name, response)
            If msg <> "" Then Return True
            _name = name
            _headNumber = head
            Return False
        End Function

        ''' <summary>
        ''' Writes this name and head to the unit's program idx (0 to 9); nothing is sent while the
        ''' port is closed.
        ''' </summary>
        Public Function UpdateFendelia(ByVal idx As Short, ByRef msg As String) As Boolean
            Dim response(256) As Byte
            If Not Serial.Instance.Port.IsOpen Then Return False
            msg = Serial.Instance.SetProfileFendelia(idx + 1, _headNumber, _name, False, response)
            Return msg <> ""
        End Function
    End Class

    <Serializable()> Public Class Segments
        ''' <summary>
        ''' Temperature ramps at RampRate to TargetSP; Duration holds TargetSP for Duration;
        ''' dataPoint reaches TargetSP in Duration; AbsoluteTemp and FirstSeg (the start
        ''' temperature, always first) set TargetSP at once; PgmInstruction waits; Loop and
        ''' BackTrack repeat earlier segments; EndProgram (also Terminate) ends the program.
        ''' </summary>
        Public Enum SegmentType
            EndProgram
            PgmInstruction
            dataPoint
            AbsoluteTemp
            Duration
            Temperature
            [Loop]
            FirstSeg
            BackTrack
            Terminate = EndProgram
        End Enum

        Public Enum HoldBacks
            Off
            Low
            High
            Band
            NotHoldBack
        End Enum

        ''' <summary>
        ''' Bit of the unit's output byte that sounds the alarm; the outputs use the bits below it.
        ''' </summary>
        Private Const AlarmBit As Byte = &H40

        Private _segType As SegmentType = SegmentType.Temperature
        Private _targetSP As Decimal
        Private _rampRate As Decimal
        Private _duration As TimeSpan
        Private _eventOuts As New EventOut
        Private _holdBack As HoldBacks = HoldBacks.Off
        Private _alarm As Boolean

        Public Property SegType As SegmentType
            Get
                Return _segType
            End Get
            Set(value As SegmentType)
                _segType = value
            End Set
        End Property

        Public Property TargetSP As Decimal
            Get
                Return _targetSP
            End Get
            Set(value As Decimal)
                _targetSP = value
            End Set
        End Property

        ''' <summary>
        ''' Degrees a minute; for Loop and BackTrack the repeat count times 256 plus the segment
        ''' repeated from.
        ''' </summary>
        Public Property RampRate As Decimal
            Get
                Return _rampRate
            End Get
            Set(value As Decimal)
                _rampRate = value
            End Set
        End Property

        <XmlIgnore()> Public Property Duration As TimeSpan
            Get
                Return _duration
            End Get
            Set(value As TimeSpan)
                _duration = value
            End Set
        End Property

        Public Property DurationTicks As Long
            Get
                Return _duration.Ticks
            End Get
            Set(value As Long)
                _duration = TimeSpan.FromTicks(value)
            End Set
        End Property

        Public Property EventOuts As EventOut
            Get
                Return _eventOuts
            End Get
            Set(value As EventOut)
                _eventOuts = value
            End Set
        End Property

        Public Property HoldBack As HoldBacks
            Get
                Return _holdBack
            End Get
            Set(value As HoldBacks)
                _holdBack = value
            End Set
        End Property

        Public Property Alarm As Boolean
            Get
                Return _alarm
            End Get
            Set(value As Boolean)
                _alarm = value
            End Set
        End Property

        ''' <summary>
        ''' Reads segment segIdx of the selected program.
        ''' </summary>
        Public Function Read(ByVal segIdx As Integer, ByRef msg As String) As Boolean
            Return ReadFendelia(Program.SelectedID + 1, segIdx, msg)
        End Function

        ''' <summary>
        ''' Reads segment segIdx of the unit's program progNo (1 to 10). Reading segment 0 first
        ''' loads that program into the unit's working program, which the later segments come from.
        ''' </summary>
        Public Function ReadFendelia(ByVal progNo As Integer, ByVal segIdx As Integer, ByRef msg As String) As Boolean
            Dim response(256) As Byte
            If segIdx = 0 Then
                msg = Serial.Instance.CopyProfileFendelia(1, progNo, "Profile " & progNo.ToString(), response)
                If msg <> "" Then Return True
            End If
            Dim type As Integer, param As Double, target As Double, uio As Integer
            msg = Serial.Instance.GetSegmentFendelia(segIdx, type, param, target, uio, response)
            If msg <> "" Then Return True
            _targetSP = CDec(target)
            _eventOuts.Value = CByte(uio And Not AlarmBit)
            _alarm = (uio And AlarmBit) <> 0
            Select Case type
                Case Serial.SegmentType._End
                    _segType = SegmentType.EndProgram
                Case Serial.SegmentType.Rate
                    _segType = SegmentType.Temperature
                    _rampRate = CDec(param)
                Case Serial.SegmentType.Time
                    _segType = SegmentType.dataPoint
                    _duration = TimeSpan.FromSeconds(param)
                Case Serial.SegmentType.Dwell
                    _segType = SegmentType.Duration
                    _duration = TimeSpan.FromSeconds(param)
                Case Serial.SegmentType._Step
                    _segType = If(segIdx = 0, SegmentType.FirstSeg, SegmentType.AbsoluteTemp)
                Case Serial.SegmentType.Wait
                    _segType = SegmentType.PgmInstruction
                    _holdBack = If(param = 2, HoldBacks.Low, HoldBacks.High)
                Case Else
                    _segType = SegmentType.Loop
                    _rampRate = CDec(param)
            End Select
            Return False
        End Function

        Public Function Write(ByVal segIdx As Integer, ByRef msg As String) As Boolean
            Return WriteFendelia(segIdx, msg)
        End Function

        ''' <summary>
        ''' Writes this segment as segment segIdx of the program it belongs to (of the selected
        ''' program when it belongs to none): the unit's copy of that program is loaded into its
        ''' working program and the segment set there; the caller then checks and copies the working
        ''' program back. Nothing is sent while the port is closed.
        ''' </summary>
        Public Function WriteFendelia(ByVal segIdx As Integer, ByRef msg As String) As Boolean
            Dim response(256) As Byte
            If Not Serial.Instance.Port.IsOpen Then Return False
            Dim progNo As Integer = Array.FindIndex(AllPrograms.Instance.Program, Function(p) p.Segments.Contains(Me)) + 1
            If progNo = 0 Then progNo = Program.SelectedID + 1
            msg = Serial.Instance.CopyProfileFendelia(1, progNo, "Profile " & progNo.ToString(), response)
            If msg <> "" Then Return True
            Dim type As Integer, param As Double
            Select Case _segType
                Case SegmentType.EndProgram
                    type = Serial.SegmentType._End
                Case SegmentType.Temperature
                    type = Serial.SegmentType.Rate
                    param = _rampRate
                Case SegmentType.dataPoint
                    type = Serial.SegmentType.Time
                    param = _duration.TotalSeconds
                Case SegmentType.Duration
                    type = Serial.SegmentType.Dwell
                    param = _duration.TotalSeconds
                Case SegmentType.FirstSeg, SegmentType.AbsoluteTemp
                    type = Serial.SegmentType._Step
                Case SegmentType.PgmInstruction
                    type = Serial.SegmentType.Wait
                    param = If(_holdBack = HoldBacks.Low, 2, 1)
                Case Else
                    type = Serial.SegmentType._Call
                    param = _rampRate
            End Select
            Dim uio As Integer = _eventOuts.Value Or If(_alarm, AlarmBit, 0)
            msg = Serial.Instance.SetSegmentFendelia(segIdx, type, param, _targetSP, uio, response)
            Return msg <> ""
        End Function
    End Class

    ''' <summary>
    ''' The outputs a segment switches, one bit each.
    ''' </summary>
    <Serializable()> Public Class EventOut
        Public Enum BitOffsets
            LoadLight
            NucFlashing
            NucLightOn
            CycleLightFlash
            CycleLightOn
            PlatenHeaterOn
        End Enum

        Private _value As Byte

        Public Property Value As Byte
            Get
                Return _value
            End Get
            Set(value As Byte)
                _value = value
            End Set
        End Property

        Public Function GetValue(ByVal bit As BitOffsets) As Boolean
            Return (_value And (1 << bit)) <> 0
        End Function

        Public Sub SetValue(ByVal bit As BitOffsets)
            _value = CByte(_value Or (1 << bit))
        End Sub

        Public Sub ClearValue(ByVal bit As BitOffsets)
            _value = CByte(_value And Not (1 << bit))
        End Sub
    End Class
End Namespace
