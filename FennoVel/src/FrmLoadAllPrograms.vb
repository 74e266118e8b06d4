Imports System.Threading
Imports Comms
Imports Recipe

''' <summary>
''' Reads all ten programs from the instrument. It closes with Cancel on a comms error and OK when
''' all were read.
''' </summary>
Public Class FrmLoadAllPrograms

    Private Delegate Sub DisplayValueDelegateType(_value As Integer)
    Private Delegate Sub CloseWindowDelegateType()
    Public Delegate Sub LoadAllProgramDelegate(ByVal sender As Object)

    Public Shared Event _loadAllProgramEvent As LoadAllProgramDelegate

    Private Sub UpdateProgressBar(indx As Integer)
        Try
            ' Called from the worker thread, so it marshals onto the UI thread. Errors are
            ' swallowed, for example if the form is already gone.
            If Me.InvokeRequired Then
                Dim d As New DisplayValueDelegateType(AddressOf UpdateProgressBar)
                Me.Invoke(d, New Object() {indx})
            Else
                ProgressBar1.Value = indx
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CloseWindow()
        Try
            If Me.InvokeRequired Then
                Dim d As New CloseWindowDelegateType(AddressOf CloseWindow)
                Me.Invoke(d)
            Else
                Me.Close()

            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub LoadProgram()
        Dim Cmd As String = String.Empty
        Dim i, j As Integer

        For i = 0 To CRF1.Status.Device_t.NumberOfPrograms - 1
            'set the progress bar to the current in loop
            UpdateProgressBar(i + 1)

            If Not (AllPrograms.Instance.Program(i).Profile.Read(i, Cmd)) Then
                AllPrograms.Instance.Program(i).Segments.Clear() 'clear the segments out
                For j = 0 To 24  'read max 25 segments

                    Dim SegTemp As New Segments
                    If Not (SegTemp.Read(j, Cmd)) Then   'only need to read the locations that have something
                        AllPrograms.Instance.Program(i).Segments.Add(SegTemp)
                        If (SegTemp.SegType = Segments.SegmentType.EndProgram) Then Exit For
                    Else
                        Me.DialogResult = DialogResult.Cancel
                        CloseWindow()
                        MsgBox(Cmd, MsgBoxStyle.Critical, "Comm Error")
                        Exit Sub
                    End If
                Next
            Else
                Me.DialogResult = DialogResult.Cancel
                CloseWindow()
                MsgBox(Cmd, MsgBoxStyle.Critical, "Comm Error")
                Exit Sub
            End If
        Next

        Try
            Serial.Instance.PauseStatusInfo = False  'need this flag here...only place it gets turnedback on
            Thread.Sleep(1500)
            RaiseEvent _loadAllProgramEvent(Me)
        Catch : End Try


        Me.DialogResult = DialogResult.OK
        CloseWindow()

    End Sub

    Private Sub LoadProgramFendelia()
        Dim Cmd As String = String.Empty
        Dim i, j As Integer

        'pause the status
        Serial.Instance.UpdateConnStatus(False)

        ' The instrument numbers programs 1 to 10, while Program() is indexed 0 to 9.
        ' ProgressBar1.Maximum is 10 to match.
        For i = 1 To CRF1.Status.Device_t.NumberOfPrograms
            'set the progress bar to the current in loop
            UpdateProgressBar(i)

            ' A False return means success. True means failure, with the message left in Cmd.
            If Not (AllPrograms.Instance.Program(i - 1).Profile.ReadFendelia(i, Cmd)) Then
                AllPrograms.Instance.Program(i - 1).Segments.Clear() 'clear the segments out

                ' Reads at most 25 segments. It stops after the EndProgram segment, which is kept.
                For j = 0 To 24  'read max 25 segments

                    Dim SegTemp As New Segments
                    If Not (SegTemp.ReadFendelia(i, j, Cmd)) Then   'only need to read the locations that have something
                        AllPrograms.Instance.Program(i - 1).Segments.Add(SegTemp)
                        If (SegTemp.SegType = Segments.SegmentType.EndProgram) Then Exit For
                    Else
                        ' DialogResult is set before closing so the caller sees Cancel. This
                        ' program's segments were already cleared, so it stays partly loaded.
                        Me.DialogResult = DialogResult.Cancel
                        CloseWindow()
                        MsgBox(Cmd, MsgBoxStyle.Critical, "Comm Error")
                        Exit Sub
                    End If
                Next
            Else
                Me.DialogResult = DialogResult.Cancel
                CloseWindow()
                MsgBox(Cmd, MsgBoxStyle.Critical, "Comm Error")
                Exit Sub
            End If
        Next

        Try
            Serial.Instance.PauseStatusInfo = False  'need this flag here...only place it gets turnedback on
            Thread.Sleep(1500)
            ' This shared event is raised on the worker thread, so handlers that touch the UI must
            ' marshal.
            RaiseEvent _loadAllProgramEvent(Me)
        Catch : End Try

        Serial.Instance.UpdateConnStatus(True)
        Me.DialogResult = DialogResult.OK ' because all was loaded correct
        CloseWindow()

    End Sub


    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub LoadAllPrograms_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        'load the comms in a separate thread so as not to hold up the form
        Dim threadGetComms As New Thread(AddressOf LoadProgramFendelia)
        ' Started on Shown so the form is visible first. The thread is a foreground thread, so it
        ' keeps the process alive until it finishes.
        threadGetComms.Start()
    End Sub

End Class
