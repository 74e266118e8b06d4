Imports CRF1

''' <summary>
''' The accounts that may log in: Users records kept in Resources/Users.xml in the program's
''' folder, which ships with one account per level.
''' </summary>
Public Class UserAccounts
    Public Shared ReadOnly Property FilePath As String
        Get
            Return DefaultPaths.AppFolder & "Resources/Users.xml"
        End Get
    End Property

    ''' <summary>
    ''' The accounts in the file; none when it cannot be read.
    ''' </summary>
    Public Shared Function Load() As List(Of Users)
        Dim accounts As New List(Of Users)
        Utilities.FileControl.LoadDataXml(FilePath, accounts)
        Return accounts
    End Function

    Public Shared Function Save(ByVal accounts As List(Of Users)) As Boolean
        Return Utilities.FileControl.SaveDataXml(FilePath, accounts)
    End Function

    ''' <summary>
    ''' The account with this ID (any case) and exactly this password, or Nothing.
    ''' </summary>
    Public Shared Function Find(ByVal id As String, ByVal password As String) As Users
        Return Load().FirstOrDefault(Function(u) String.Equals(u.ID, id, StringComparison.OrdinalIgnoreCase) AndAlso u.Password = password)
    End Function
End Class
