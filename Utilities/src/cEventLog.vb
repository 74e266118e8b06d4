''' <summary>
''' Writes entries to the system event log under the program's own source. A failure to log is
''' swallowed, so logging never stops the caller.
''' </summary>
Public Class cEventLog
    Public Const Source As String = "CRFController"
    Public Const LogName As String = "Application"

    Public Enum EventID
        General = 1
        Warning_Connection = 2
    End Enum

    Public Shared Sub Write(ByVal msg As String, ByVal id As Integer, ByVal type As EventLogEntryType)
        Try
            If Not EventLog.SourceExists(Source) Then
                EventLog.CreateEventSource(Source, LogName)
            End If
            EventLog.WriteEntry(Source, msg, type, id)
        Catch ex As Exception
            Debug.Print("cEventLog: " & ex.Message)
        End Try
    End Sub
End Class
