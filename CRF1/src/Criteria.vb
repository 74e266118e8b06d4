' Builds one shared set of test criteria on the first read of Instance by loading
' Resources/Criteria.xml from the application folder into a TestCriteria tree, where each model
' entry lists the application model numbers it covers and holds profiles, and each profile holds
' segments. Each public lookup runs GetTestSegment, which parses the model number and walks
' models, profiles and segments until the first match. The lookups then return one field of that
' segment, or zero when nothing matches. The XML classes keep IDs as strings and parse them to
' integers when read.
Imports System.Xml.Serialization
Imports Utilities

Public Class Criteria
    ''' <summary>
    ''' Private, so the file is read only when Instance first builds the object.
    ''' </summary>
    Private Sub New()
        Dim path As String

        ' An empty TestCriteria, whose Model list starts empty, is handed to the loader as its
        ' target.
        _testData = New TestCriteria

        ' AppFolder is joined with no separator, so it must end with a separator for the path to
        ' reach the Resources folder.
        path = String.Format("{0}{1}", DefaultPaths.AppFolder(), "Resources/Criteria.xml")
        FileControl.LoadDataXml(path, _testData)
    End Sub

    Public Shared ReadOnly Property Instance() As Criteria
        Get
            ' Later reads return the object built on the first read, so the file is not read
            ' again.
            If (_instance Is Nothing) Then
                _instance = New Criteria
            End If
            Return _instance
        End Get
    End Property

    Private Shared _instance As Criteria = Nothing

    ''' <summary>
    ''' Returns the segment's Type attribute text; the no-match branch returns 0, which converts to
    ''' the string "0".
    ''' </summary>
    Public Function StepType(ByVal applicationModel As String, ByVal programID As Integer, ByVal segmentNumber As Integer) As String
        Dim segment As New TestSegment
        If GetTestSegment(applicationModel, programID, segmentNumber, segment) Then
            Return segment.TypeStr
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Every lookup does a full search of the tree; a result of 0 cannot be told apart from a
    ''' missing segment.
    ''' </summary>
    Public Function RampRateExp(ByVal applicationModel As String, ByVal programID As Integer, ByVal segmentNumber As Integer) As Decimal
        Dim segment As New TestSegment
        If GetTestSegment(applicationModel, programID, segmentNumber, segment) Then
            Return segment.RateExp
        Else
            Return 0.0D
        End If
    End Function

    Public Function TempTolerance(ByVal applicationModel As String, ByVal programID As Integer, ByVal segmentNumber As Integer) As Decimal
        Dim segment As New TestSegment
        If GetTestSegment(applicationModel, programID, segmentNumber, segment) Then
            Return segment.TempTolerance
        Else
            Return 0.0D
        End If
    End Function

    Public Function DwellExpected(ByVal applicationModel As String, ByVal programID As Integer, ByVal segmentNumber As Integer) As Decimal
        Dim segment As New TestSegment
        If GetTestSegment(applicationModel, programID, segmentNumber, segment) Then
            Return segment.DwellExpected
        Else
            Return 0.0D
        End If
    End Function

    Public Function RateTolerance(ByVal applicationModel As String, ByVal programID As Integer, ByVal segmentNumber As Integer) As Decimal
        Dim segment As New TestSegment
        If GetTestSegment(applicationModel, programID, segmentNumber, segment) Then
            Return segment.RateTol
        Else
            Return 0.0D
        End If
    End Function


    ''' <summary>
    ''' PartNo and Issue come straight from the root elements of the loaded file.
    ''' </summary>
    Public ReadOnly Property PartNo As Integer
        Get
            Return _testData.PartNo
        End Get
    End Property

    Public ReadOnly Property Issue As String
        Get
            Return _testData.Issue
        End Get
    End Property

    Private _testData As TestCriteria

    ''' <summary>
    ''' Returns True and sets segment to the first matching TestSegment; segment is left unchanged
    ''' on False.
    ''' </summary>
    Private Function GetTestSegment(ByVal applicationModel As String, ByVal programID As Integer, _
                                  ByVal segmentNumber As Integer, ByRef segment As TestSegment) As Boolean
        Dim appModel As Integer
        ' A model string that is not a whole number, such as "12A", skips every loop and returns
        ' False.
        If Int32.TryParse(applicationModel, appModel) Then

            For Each model As TestModel In _testData.Model
                Dim found As Boolean = False
                ' Scans the whole array, so a model listing 12 and 15 matches "15" as well as
                ' "12".
                For Each modelNumber As Integer In model.AppModel
                    If modelNumber = appModel Then
                        found = True
                    End If
                Next
                If found Then
                    ' Only profiles under a matching model are searched; programID is compared
                    ' with the parsed profile Id.
                    For Each profile As TestProfile In model.Profile
                        If profile.ID = programID Then
                            For Each candidate As TestSegment In profile.Segment
                                If candidate.ID = segmentNumber Then
                                    ' Search stops here, so a later duplicate of the same model,
                                    ' profile and segment in the file is never reached.
                                    segment = candidate
                                    Return True
                                End If
                            Next
                        End If
                    Next
                End If
            Next
        End If
        ' Reached when the model string fails to parse or no model, profile or segment matches.
        Return False
    End Function

End Class

''' <summary>
''' Root of the XML file; lists marked XmlElement are read as repeated elements with no wrapper
''' element.
''' </summary>
<Serializable()> Public Class TestCriteria
    Private _partNo As Integer

    <XmlElement("PartNo")> Public Property PartNo() As Integer
        Get
            Return _partNo
        End Get
        Set(value As Integer)
            _partNo = value
        End Set
    End Property

    Private _issue As String

    <XmlElement("Issue")> Public Property Issue() As String
        Get
            Return _issue
        End Get
        Set(value As String)
            _issue = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as an empty list, so Model is not Nothing on a new object.
    ''' </summary>
    Private _testModel As New List(Of TestModel)

    <XmlElement("TestModel")> Public Property Model() As List(Of TestModel)
        Get
            Return _testModel
        End Get
        Set(value As List(Of TestModel))
            _testModel = value
        End Set
    End Property
End Class

''' <summary>
''' One model entry applies its profiles to every number in its ApplicableModel elements.
''' </summary>
Public Class TestModel
    Private _applicableModel As Integer()

    <XmlElement("ApplicableModel")> Public Property AppModel() As Integer()
        Get
            Return _applicableModel
        End Get
        Set(value As Integer())
            _applicableModel = value
        End Set
    End Property

    Private _testProfile As List(Of TestProfile)

    <XmlElement("TestProfile")> Public Property Profile() As List(Of TestProfile)
        Get
            Return _testProfile
        End Get
        Set(value As List(Of TestProfile))
            _testProfile = value
        End Set
    End Property
End Class

Public Class TestProfile
    Private _id As String

    ' Note cannot mark same property with different langauage attributes ....
    <XmlIgnore()> Public Property ID() As Integer
        Get
            Dim parsedId As Integer
            If Int32.TryParse(_id, parsedId) Then
                Return parsedId
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            _id = value.ToString()
        End Set
    End Property
    ''' <summary>
    ''' The string form is what the serializer reads and writes, as the Id attribute.
    ''' </summary>
    <XmlAttribute("Id")> Public Property IDstr() As String
        Get
            Return _id
        End Get
        Set(value As String)
            _id = value
        End Set
    End Property

    Private _testSegment As List(Of TestSegment)

    <XmlElement("TestSegment")> Public Property Segment() As List(Of TestSegment)
        Get
            Return _testSegment
        End Get
        Set(value As List(Of TestSegment))
            _testSegment = value
        End Set
    End Property
End Class

Public Class TestSegment
    Private _id As String

    ' Note cannot mark same property with different langauage attributes ....
    <XmlIgnore()> Public Property ID() As Integer
        Get
            Dim parsedId As Integer
            If Int32.TryParse(_id, parsedId) Then
                Return parsedId
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            _id = value.ToString()
        End Set
    End Property
    <XmlAttribute("Id")> Public Property IDstr() As String
        Get
            Return _id
        End Get
        Set(value As String)
            _id = value
        End Set
    End Property

    ' Now the segment _type
    Private _type As String

    ''' <summary>
    ''' Kept as the raw Type attribute text and returned unchanged by Criteria.StepType.
    ''' </summary>
    <XmlAttribute("Type")> Public Property TypeStr() As String
        Get
            Return _type
        End Get
        Set(value As String)
            _type = value
        End Set
    End Property

    Private _rateExpected As Decimal

    ''' <summary>
    ''' Read from child elements; a segment missing one of these elements keeps that value at 0.
    ''' </summary>
    <XmlElement("RateExpected")> Public Property RateExp() As Decimal
        Get
            Return _rateExpected
        End Get
        Set(value As Decimal)
            _rateExpected = value
        End Set
    End Property

    Private _rateTolerance As Decimal

    <XmlElement("RateTolerance")> Public Property RateTol() As Decimal
        Get
            Return _rateTolerance
        End Get
        Set(value As Decimal)
            _rateTolerance = value
        End Set
    End Property

    Private _dwellExpected As Decimal

    <XmlElement("DwellExpected")> Public Property DwellExpected() As Decimal
        Get
            Return _dwellExpected
        End Get
        Set(value As Decimal)
            _dwellExpected = value
        End Set
    End Property

    Private _tempTolerance As Decimal

    <XmlElement("TempTolerance")> Public Property TempTolerance() As Decimal
        Get
            Return _tempTolerance
        End Get
        Set(value As Decimal)
            _tempTolerance = value
        End Set
    End Property
End Class
