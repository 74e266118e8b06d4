Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' The report header layout saved in App.xml: two areas, each holding a text or a logo.
''' </summary>
Public Class aReportTemplate
    Private _area As New AreaInfo

    Public Property Area As AreaInfo
        Get
            Return _area
        End Get
        Set(value As AreaInfo)
            _area = value
        End Set
    End Property
End Class

''' <summary>
''' Both header areas. Index chooses the area that DisplayText, ImageFilename, sPosition and the
''' checks read and write. A logo is copied into Report.TemplateDir under the area's sPosition
''' name, where the PDF writer reads it.
''' </summary>
Public Class AreaInfo
    Public Enum Psn
        FIRST
        SECOND
    End Enum

    Private _index As Integer = Psn.FIRST
    Private _displayText As String() = {String.Empty, String.Empty}
    Private _imageFilename As String() = {String.Empty, String.Empty}

    <XmlIgnore()> Public Property Index As Integer
        Get
            Return _index
        End Get
        Set(value As Integer)
            _index = value
        End Set
    End Property

    ''' <summary>
    ''' The area's name, "FIRST" or "SECOND", which is also the file name of its logo.
    ''' </summary>
    <XmlIgnore()> Public ReadOnly Property sPosition As String
        Get
            Return CType(_index, Psn).ToString()
        End Get
    End Property

    <XmlIgnore()> Public Property DisplayText As String
        Get
            Return _displayText(_index)
        End Get
        Set(value As String)
            _displayText(_index) = value
        End Set
    End Property

    ''' <summary>
    ''' The name of the logo file the user chose, kept for display.
    ''' </summary>
    <XmlIgnore()> Public Property ImageFilename As String
        Get
            Return _imageFilename(_index)
        End Get
        Set(value As String)
            _imageFilename(_index) = value
        End Set
    End Property

    ''' <summary>
    ''' The texts of both areas, as saved.
    ''' </summary>
    Public Property DisplayTexts As String()
        Get
            Return _displayText
        End Get
        Set(value As String())
            _displayText = value
        End Set
    End Property

    Public Property ImageFilenames As String()
        Get
            Return _imageFilename
        End Get
        Set(value As String())
            _imageFilename = value
        End Set
    End Property

    ''' <summary>
    ''' True when the area has a logo chosen and its copy is in the template folder.
    ''' </summary>
    <XmlIgnore()> Public ReadOnly Property IsImageValid As Boolean
        Get
            Return Not String.IsNullOrEmpty(ImageFilename) AndAlso File.Exists(ImagePath)
        End Get
    End Property

    <XmlIgnore()> Public ReadOnly Property IsTextValid As Boolean
        Get
            Return Not String.IsNullOrEmpty(DisplayText)
        End Get
    End Property

    ''' <summary>
    ''' Copies the chosen logo into the template folder as this area's image, replacing any
    ''' earlier one.
    ''' </summary>
    Public Sub CopyImage(ByVal sourcePath As String)
        Utilities.FileControl.CheckFolderExists(Config.Instance.Application.Report.TemplateDir)
        File.Copy(sourcePath, ImagePath, True)
    End Sub

    Private ReadOnly Property ImagePath As String
        Get
            Return Config.Instance.Application.Report.TemplateDir & sPosition
        End Get
    End Property
End Class
