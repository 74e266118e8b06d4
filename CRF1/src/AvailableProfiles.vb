Imports System.IO

''' <summary>
''' Which user group may use each profile of a clone file, read once from
''' Resources/AvailableProfiles.txt (lines of part number, issue, profile index, usage).
''' </summary>
Public Class AvailableProfiles
    Public Enum Usage
        None
        User
        Service
        Manufacture
        Development
    End Enum

    Private Shared _instance As AvailableProfiles = Nothing
    Private _usage As New Dictionary(Of String, Usage)

    Private Sub New()
        Dim path As String = DefaultPaths.AppFolder & "Resources/AvailableProfiles.txt"
        Try
            For Each line As String In File.ReadAllLines(path)
                Dim fields As String() = line.Split(","c)
                Dim value As Usage
                If Not line.StartsWith("#") AndAlso fields.Length = 4 AndAlso [Enum].TryParse(fields(3).Trim(), value) Then
                    _usage(Key(fields(0).Trim(), fields(1).Trim(), CInt(fields(2)))) = value
                End If
            Next
        Catch ex As Exception
            Utilities.cEventLog.Write("AvailableProfiles " & path & ": " & ex.Message, Utilities.cEventLog.EventID.General, EventLogEntryType.Warning)
        End Try
    End Sub

    Public Shared ReadOnly Property Instance() As AvailableProfiles
        Get
            If _instance Is Nothing Then
                _instance = New AvailableProfiles
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' None when the file does not list that clone file and profile.
    ''' </summary>
    Public Function GetUsage(ByVal cloneFilePartNo As String, ByVal cloneFilePartIssue As String, ByVal profileIndex As Integer) As Usage
        Dim value As Usage
        If _usage.TryGetValue(Key(cloneFilePartNo, cloneFilePartIssue, profileIndex), value) Then
            Return value
        End If
        Return Usage.None
    End Function

    Private Shared Function Key(ByVal partNo As String, ByVal issue As String, ByVal index As Integer) As String
        Return partNo & "|" & issue & "|" & index.ToString()
    End Function
End Class
