' Lets the user pick one HoldBacks value: the constructor highlights the button matching the value
' it is given, a click on any button clears the highlight on its siblings, and Selected reads the
' choice back by checking the buttons in a fixed order.
Imports Recipe.Segments

Public Class FrmHoldBackEntry
    Public Sub New(ByVal current As HoldBacks)
        InitializeComponent()
        ' NotHoldBack, or any value not listed here, leaves every button unselected, so Selected
        ' then returns NotHoldBack.
        Select Case current
            Case HoldBacks.Off
                ProfileButtonOff.Selected = True
                ProfileButtonOff.Invalidate()
            Case HoldBacks.Low
                ProfileButtonLow.Selected = True
                ProfileButtonLow.Invalidate()
            Case HoldBacks.High
                ProfileButtonHigh.Selected = True
                ProfileButtonHigh.Invalidate()
            Case HoldBacks.Band
                ProfileButtonBand.Selected = True
                ProfileButtonBand.Invalidate()
            Case HoldBacks.NotHoldBack
        End Select

    End Sub

    Public Function Selected() As HoldBacks
        If ProfileButtonOff.Selected Then Return HoldBacks.Off
        If ProfileButtonLow.Selected Then Return HoldBacks.Low
        If ProfileButtonHigh.Selected Then Return HoldBacks.High
        If ProfileButtonBand.Selected Then Return HoldBacks.Band
        Return HoldBacks.NotHoldBack
    End Function

    Private Sub ProfileButton_Click(sender As Object, e As EventArgs) Handles ProfileButtonHigh.Click, ProfileButtonLow.Click, ProfileButtonBand.Click, ProfileButtonOff.Click
        'hook all new buttons clicks, so that only the one clicked, remains highlighted
        For Each ctrl As Control In sender.Parent.Controls
            ' Every other control in the clicked button's parent is cast to ProfileButton, so that
            ' container must hold only ProfileButtons.
            If Not sender.Equals(ctrl) Then
                DirectCast(ctrl, ProfileButton).UnClick()
            End If
        Next
    End Sub


End Class
