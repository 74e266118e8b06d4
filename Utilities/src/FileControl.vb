Imports System.IO
Imports System.IO.Compression
Imports System.Security.AccessControl
Imports System.Security.Cryptography
Imports System.Security.Principal
Imports System.Xml.Serialization

''' <summary>
''' Reads and writes the program's files: plain XML for settings, and gzipped, encrypted XML for
''' run logs. Folders are created as needed.
''' </summary>
Public Class FileControl
    ''' <summary>
    ''' Key material of the log file format; a log written by SaveDataCryptGz is read back with it.
    ''' </summary>
    Private Shared ReadOnly CryptSalt As Byte() = {&H43, &H52, &H46, &H2D, &H4C, &H4F, &H47, &H31}
    Private Const CryptPass As String = "CRFController.GEF"

    ''' <summary>
    ''' Fills target from the XML file. Returns False, leaving target as it was, when the file is
    ''' missing or cannot be read as that type.
    ''' </summary>
    Public Shared Function LoadDataXml(Of T)(ByVal path As String, ByRef target As T) As Boolean
        Return Load(path, target, False, "LoadDataXml ")
    End Function

    Public Shared Function SaveDataXml(ByVal path As String, ByVal obj As Object) As Boolean
        Return Save(path, obj, False, "SaveDataXml ")
    End Function

    ''' <summary>
    ''' Writes obj as XML, gzipped, then AES encrypted.
    ''' </summary>
    Public Shared Function SaveDataCryptGz(ByVal path As String, ByVal obj As Object) As Boolean
        Return Save(path, obj, True, "SaveDataCryptGz ")
    End Function

    ''' <summary>
    ''' Reads a file written by SaveDataCryptGz into target. False when it cannot be read.
    ''' </summary>
    Public Shared Function LoadDataCryptGz(Of T)(ByVal path As String, ByRef target As T) As Boolean
        Return Load(path, target, True, "LoadDataCryptGz ")
    End Function

    ''' <summary>
    ''' Reads target from the file as XML, decrypted and unzipped first when crypt is set. A
    ''' failure is logged under the caller's name and leaves target as it was.
    ''' </summary>
    Private Shared Function Load(Of T)(ByVal path As String, ByRef target As T, ByVal crypt As Boolean, ByVal caller As String) As Boolean
        Try
            Using aes As Aes = If(crypt, CreateAes(), Nothing), fs As New FileStream(path, FileMode.Open, FileAccess.Read),
                  body As Stream = If(crypt, New GZipStream(New CryptoStream(fs, aes.CreateDecryptor(), CryptoStreamMode.Read), CompressionMode.Decompress), fs)
                target = CType(New XmlSerializer(GetType(T)).Deserialize(body), T)
            End Using
            Return True
        Catch ex As Exception
            cEventLog.Write(caller & path & ": " & ex.Message, cEventLog.EventID.General, EventLogEntryType.Warning)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes obj to the file as XML, zipped and encrypted when crypt is set, creating its folder.
    ''' </summary>
    Private Shared Function Save(ByVal path As String, ByVal obj As Object, ByVal crypt As Boolean, ByVal caller As String) As Boolean
        Try
            CheckFolderExists(path)
            Using aes As Aes = If(crypt, CreateAes(), Nothing), fs As New FileStream(path, FileMode.Create, FileAccess.Write),
                  body As Stream = If(crypt, New GZipStream(New CryptoStream(fs, aes.CreateEncryptor(), CryptoStreamMode.Write), CompressionMode.Compress), fs)
                Dim serializer As New XmlSerializer(obj.GetType())
                serializer.Serialize(body, obj)
            End Using
            Return True
        Catch ex As Exception
            cEventLog.Write(caller & path & ": " & ex.Message, cEventLog.EventID.General, EventLogEntryType.Warning)
            Return False
        End Try
    End Function

    Private Shared Function CreateAes() As Aes
        Dim aes As Aes = Aes.Create()
        Using kdf As New Rfc2898DeriveBytes(CryptPass, CryptSalt, 1000)
            aes.Key = kdf.GetBytes(32)
            aes.IV = kdf.GetBytes(16)
        End Using
        Return aes
    End Function

    ''' <summary>
    ''' Makes sure the folder exists, creating it. A path with a file name (one with an extension
    ''' and no trailing separator) checks that file's folder. False when the folder cannot be made.
    ''' </summary>
    Public Shared Function CheckFolderExists(ByVal path As String) As Boolean
        Try
            Dim folder As String = path
            If IO.Path.HasExtension(path) AndAlso Not path.EndsWith(IO.Path.DirectorySeparatorChar) Then
                folder = IO.Path.GetDirectoryName(path)
            End If
            If Not Directory.Exists(folder) Then
                Directory.CreateDirectory(folder)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Gives the local Users group the rights on the folder, inherited by what it holds. Where the
    ''' platform has no Windows access lists the failure is logged and nothing changes.
    ''' </summary>
    Public Shared Sub AddFolderSecurity(ByVal path As String, ByVal rights As FileSystemRights, ByVal controlType As AccessControlType)
        Try
            Dim security As DirectorySecurity = Directory.GetAccessControl(path)
            security.AddAccessRule(New FileSystemAccessRule(UsersSid(), rights,
                                   InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, PropagationFlags.None, controlType))
            Directory.SetAccessControl(path, security)
        Catch ex As Exception
            cEventLog.Write("AddFolderSecurity " & path & ": " & ex.Message, cEventLog.EventID.General, EventLogEntryType.Warning)
        End Try
    End Sub

    Public Shared Sub AddFileSecurity(ByVal path As String, ByVal rights As FileSystemRights, ByVal controlType As AccessControlType)
        Try
            Dim security As FileSecurity = File.GetAccessControl(path)
            security.AddAccessRule(New FileSystemAccessRule(UsersSid(), rights, controlType))
            File.SetAccessControl(path, security)
        Catch ex As Exception
            cEventLog.Write("AddFileSecurity " & path & ": " & ex.Message, cEventLog.EventID.General, EventLogEntryType.Warning)
        End Try
    End Sub

    Private Shared Function UsersSid() As SecurityIdentifier
        Return New SecurityIdentifier(WellKnownSidType.BuiltinUsersSid, Nothing)
    End Function
End Class
