''' <summary>
''' Two-button on/off picker whose constructor preselects the button matching onState, whose click
''' handler unclicks every other control in the same parent so only one stays selected, and whose
''' Selected reports the On button's state.
''' </summary>
Public Class FrmAudioAlarmEntry
    Public Sub New(ByVal onState As Boolean)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        If Not onState Then
            ProfileButtonOff.Selected = True
        Else
            ProfileButtonOn.Selected = True
        End If
    End Sub
    Public Function Selected() As Boolean
        Return ProfileButtonOn.Selected
    End Function

    Private Sub AudioButton_Click(sender As Object, e As EventArgs) Handles ProfileButtonOff.Click, ProfileButtonOn.Click
        For Each btn As Control In sender.Parent.Controls
            If Not sender.Equals(btn) Then
                DirectCast(btn, ProfileButton).UnClick()
            End If
        Next
    End Sub
End Class
