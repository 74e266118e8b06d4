''' <summary>
''' The program's settings in one shared place: the application settings (App.xml), the register
''' maps (Address.xml), the head ranges (Range.xml) and the account logged in.
''' </summary>
Public Class Config
    Private Shared _instance As Config = Nothing

    Private _application As New ApplicationConfig
    Private _eurothermList As New EurothermConfigList
    Private _rangeList As New RangeCriteria
    Private _user As New Users

    Private Sub New()
    End Sub

    Public Shared ReadOnly Property Instance() As Config
        Get
            If _instance Is Nothing Then
                _instance = New Config
            End If
            Return _instance
        End Get
    End Property

    Public Property Application As ApplicationConfig
        Get
            Return _application
        End Get
        Set(value As ApplicationConfig)
            _application = value
        End Set
    End Property

    Public Property EurothermList As EurothermConfigList
        Get
            Return _eurothermList
        End Get
        Set(value As EurothermConfigList)
            _eurothermList = value
        End Set
    End Property

    Public Property RangeList As RangeCriteria
        Get
            Return _rangeList
        End Get
        Set(value As RangeCriteria)
            _rangeList = value
        End Set
    End Property

    Public Property User As Users
        Get
            Return _user
        End Get
        Set(value As Users)
            _user = value
        End Set
    End Property

    ''' <summary>
    ''' The register map whose FirmwareVersion matches the connected unit's, else the first map,
    ''' else the built-in 2.70 defaults.
    ''' </summary>
    Public ReadOnly Property CommsAddrs As EurothermConfig
        Get
            For Each map As EurothermConfig In _eurothermList.ConfigList
                If map.FirmwareVersion = Status.Instance.Device.FirmwareVersion Then
                    Return map
                End If
            Next
            If _eurothermList.ConfigList.Count > 0 Then
                Return _eurothermList.ConfigList(0)
            End If
            Return New EurothermConfig
        End Get
    End Property

    ''' <summary>
    ''' The range model of the current head (Status.Device.HeadProfile); Nothing when the range
    ''' file has none for it.
    ''' </summary>
    Public ReadOnly Property Range As aRangeModel
        Get
            Return HeadRange(Status.Instance.Device.HeadProfile)
        End Get
    End Property

    Public ReadOnly Property RangeExists As Boolean
        Get
            Return Range IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' The range model whose ApplicableModel holds the head number given as text ("3" or "03").
    ''' </summary>
    Public Function HeadRange(ByVal headText As String) As aRangeModel
        Dim head As Integer
        If Not Integer.TryParse(headText, head) Then
            Return Nothing
        End If
        For Each model As aRangeModel In _rangeList.RangeModel
            If model.ApplicableModel IsNot Nothing AndAlso model.ApplicableModel.Contains(head) Then
                Return model
            End If
        Next
        Return Nothing
    End Function
End Class
