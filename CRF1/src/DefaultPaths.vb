Imports System.IO

''' <summary>
''' The program's folders. Each ends with the directory separator, because callers append file
''' names directly. AppFolder is the folder the program runs from; the others lie under the
''' user's application-data folder.
''' </summary>
Public Class DefaultPaths
    ''' <summary>
    ''' Used only to name the base folder under the user's application-data folder.
    ''' </summary>
    Private Const BaseFolderName As String = "CRF Controller"

    Public Shared ReadOnly Property AppFolder As String
        Get
            ' BaseDirectory normally already ends with the separator, and in that case
            ' WithSeparator returns it as it is.
            Return WithSeparator(AppDomain.CurrentDomain.BaseDirectory)
        End Get
    End Property

    Public Shared ReadOnly Property DefaultBasePath As String
        Get
            ' Worked out again on each read; nothing is cached and no folder is created here.
            Return WithSeparator(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), BaseFolderName))
        End Get
    End Property

    Public Shared ReadOnly Property DefaultConfigPath As String
        Get
            Return SubFolder("Config")
        End Get
    End Property

    Public Shared ReadOnly Property DefaultEventsPath As String
        Get
            Return SubFolder("Events")
        End Get
    End Property

    Public Shared ReadOnly Property DefaultLogPath As String
        Get
            Return SubFolder("Logs")
        End Get
    End Property

    Public Shared ReadOnly Property DefaultReportsPath As String
        Get
            Return SubFolder("Reports")
        End Get
    End Property

    Public Shared ReadOnly Property DefaultTemplatePath As String
        Get
            Return SubFolder("Templates")
        End Get
    End Property

    Public Shared ReadOnly Property DefaultBackupPath As String
        Get
            Return SubFolder("Backup")
        End Get
    End Property

    Public Shared ReadOnly Property DefaultProfilePath As String
        Get
            Return SubFolder("Profiles")
        End Get
    End Property

    Private Shared Function SubFolder(ByVal name As String) As String
        ' Path.Combine adds a separator between the base, which already ends in one, and the name,
        ' so "Logs" gives the base path followed by "Logs" and a final separator.
        Return WithSeparator(Path.Combine(DefaultBasePath, name))
    End Function

    Private Shared Function WithSeparator(ByVal folder As String) As String
        ' An empty string also passes through this method and comes back as the separator alone.
        If folder.EndsWith(Path.DirectorySeparatorChar) Then
            Return folder
        End If
        Return folder & Path.DirectorySeparatorChar
    End Function
End Class
