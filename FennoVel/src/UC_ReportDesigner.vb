Imports CRF1

''' <summary>
''' The report header: one panel per area (FIRST and SECOND), each holding a text or a logo.
''' The layout is saved in App.xml when the program closes.
''' </summary>
Public Class UC_ReportDesigner
    Inherits UserControl

    Private ReadOnly _areas As New List(Of UC_TemplateSetup)

    Public Sub New()
        Size = New Size(866, 300)
        For Each position As AreaInfo.Psn In {AreaInfo.Psn.FIRST, AreaInfo.Psn.SECOND}
            Dim area As New UC_TemplateSetup With {.Index = position, .Location = New Point(10, 10 + 100 * position)}
            _areas.Add(area)
            Controls.Add(area)
        Next
    End Sub

    Public Sub SetSize(ByVal width As Integer, ByVal height As Integer)
        Size = New Size(width, height)
    End Sub

    ''' <summary>
    ''' Saves the template with the application settings.
    ''' </summary>
    Public Sub Closing()
        Utilities.FileControl.SaveDataXml(DefaultPaths.DefaultConfigPath & "App.xml", Config.Instance.Application)
    End Sub
End Class
