Imports System.IO
Imports CRF1

''' <summary>
''' The program's audit log: one line per event (time, user, event, text) appended to
''' EventLog.txt in DefaultEventsPath. Each line written is also handed to listeners of
''' _updateEventLogGUIPDF, such as the diagnostics screen's list.
''' </summary>
Public Class EventLog
    Public Enum EventID
        CRF1Connected
        CRF1Disconnected
        UserLoggedOut
        BackupProfiles
        RestoreProfiles
        FactoryRestore
        ProfileLoaded
        ProfileSaved
        ProfileEditied
    End Enum

    Public Delegate Sub UpdateEventLogDelegate(ByVal sender As Object, ByRef EventStr As String)
    Public Shared Event _updateEventLogGUIPDF As UpdateEventLogDelegate

    Public Const FileName As String = "EventLog.txt"
    Private Shared ReadOnly LockObj As New Object

    Private _time As DateTime = DateTime.Now
    Private _userID As String
    Private _event As EventID
    Private _text As String

    Public Sub New(ByVal userID As String, ByVal id As EventID, Optional ByVal text As String = "")
        _userID = userID
        _event = id
        _text = text
    End Sub

    ''' <summary>
    ''' The line as written, fields separated by tabs.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return String.Join(vbTab, {_time.ToString("yyyy-MM-dd HH:mm:ss"), _userID, _event.ToString(), _text})
    End Function

    ''' <summary>
    ''' Appends the event to the audit log and tells the listeners. A failure to write is put in
    ''' the system event log and does not stop the caller.
    ''' </summary>
    Public Shared Sub WriteEventLog(ByVal ev As EventLog)
        Dim line As String = ev.ToString()
        Try
            SyncLock LockObj
                Utilities.FileControl.CheckFolderExists(DefaultPaths.DefaultEventsPath)
                File.AppendAllText(DefaultPaths.DefaultEventsPath & FileName, line & Environment.NewLine)
            End SyncLock
        Catch ex As Exception
            Utilities.cEventLog.Write("EventLog: " & ex.Message, Utilities.cEventLog.EventID.General, EventLogEntryType.Warning)
        End Try
        RaiseEvent _updateEventLogGUIPDF(ev, line)
    End Sub
End Class
