' Lets the user edit an EventOut set of output bits through groups of ProfileButtons, one group
' per output. The constructor stores the caller's EventOut and calls SetupCurrent, which selects
' the button in each group that matches the current bits. Each click handler clears the other
' buttons in the clicked button's container, reads the button's Tag, and sets or clears the
' matching bits in that shared EventOut. The caller reads the edited bits back through NewEvents.
Imports Recipe

Public Class FrmProfileOutputEditor

    ''' <summary>
    ''' Button Tag values are parsed and compared with these: 0 means off, 1 on, 2 flashing.
    ''' </summary>
    Private Const OffTag As Integer = 0
    Private Const OnTag As Integer = 1
    Private Const FlashTag As Integer = 2


    Private _events As New EventOut
    Public Sub New(ByRef currentEvents As EventOut)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _events = currentEvents
        ' This runs before the Load handler, so buttons that Load later hides still start with the
        ' right selection.
        SetupCurrent()
    End Sub
    Public Function NewEvents() As EventOut
        ' Returns the same EventOut the form has been editing, so hidden outputs keep the values
        ' they were passed in with.
        Return _events
    End Function
    ''' <summary>
    ''' In the three-state groups the flashing bit is checked first, so if both the flashing and on
    ''' bits are set, the flashing button is selected.
    ''' </summary>
    Private Sub SetupCurrent()
        If _events.GetValue(EventOut.BitOffsets.LoadLight) Then
            ProfileButtonLoadOn.Selected = True
        Else
            ProfileButtonLoadOff.Selected = True
        End If
        If _events.GetValue(EventOut.BitOffsets.NucFlashing) Then
            ProfileButtonNucleateFlashing.Selected = True
        ElseIf _events.GetValue(EventOut.BitOffsets.NucLightOn) Then
            ProfileButtonNucleateOn.Selected = True
        Else
            ProfileButtonNecleateOff.Selected = True
        End If
        If _events.GetValue(EventOut.BitOffsets.CycleLightFlash) Then
            ProfileButtonCycleFlashing.Selected = True
        ElseIf _events.GetValue(EventOut.BitOffsets.CycleLightOn) Then
            ProfileButtonCycleOn.Selected = True
        Else
            ProfileButtonCycleOff.Selected = True
        End If
        If _events.GetValue(EventOut.BitOffsets.PlatenHeaterOn) Then
            ProfileButtonPlatenOn.Selected = True
        Else
            ProfileButtonPlatenOff.Selected = True
        End If
    End Sub
    ''' <summary>
    ''' Any tag other than 0 sets the bit, including the -1 returned for a missing Tag.
    ''' </summary>
    Private Sub ProfileButtonLoad_Click(sender As Object, e As EventArgs) Handles ProfileButtonLoadOff.Click, ProfileButtonLoadOn.Click
        Dim tag As Integer = ButtonClearTagReturn(sender)

        If tag = OffTag Then
            _events.ClearValue(EventOut.BitOffsets.LoadLight)
        Else
            _events.SetValue(EventOut.BitOffsets.LoadLight)
        End If

    End Sub

    ''' <summary>
    ''' Each branch leaves at most one of the on and flashing bits set; tag 2 or an unparsable tag
    ''' (-1) falls through to flashing.
    ''' </summary>
    Private Sub ProfileButtonNucleate_Click(sender As Object, e As EventArgs) Handles ProfileButtonNucleateFlashing.Click, ProfileButtonNucleateOn.Click, ProfileButtonNecleateOff.Click
        Dim tag As Integer = ButtonClearTagReturn(sender)
        If tag = OffTag Then
            _events.ClearValue(EventOut.BitOffsets.NucLightOn)
            _events.ClearValue(EventOut.BitOffsets.NucFlashing)
        ElseIf tag = OnTag Then
            _events.SetValue(EventOut.BitOffsets.NucLightOn)
            _events.ClearValue(EventOut.BitOffsets.NucFlashing)
        Else
            _events.SetValue(EventOut.BitOffsets.NucFlashing)
            _events.ClearValue(EventOut.BitOffsets.NucLightOn)
        End If
    End Sub

    Private Sub ProfileButtonCycle_Click(sender As Object, e As EventArgs) Handles ProfileButtonCycleFlashing.Click, ProfileButtonCycleOn.Click, ProfileButtonCycleOff.Click
        Dim tag As Integer = ButtonClearTagReturn(sender)
        If tag = OffTag Then
            _events.ClearValue(EventOut.BitOffsets.CycleLightOn)
            _events.ClearValue(EventOut.BitOffsets.CycleLightFlash)
        ElseIf tag = OnTag Then
            _events.SetValue(EventOut.BitOffsets.CycleLightOn)
            _events.ClearValue(EventOut.BitOffsets.CycleLightFlash)
        Else
            _events.SetValue(EventOut.BitOffsets.CycleLightFlash)
            _events.ClearValue(EventOut.BitOffsets.CycleLightOn)
        End If
    End Sub
    Private Sub ProfileButtonPlaten_Click(sender As Object, e As EventArgs) Handles ProfileButtonPlatenOn.Click, ProfileButtonPlatenOff.Click

        Dim tag As Integer = ButtonClearTagReturn(sender)

        If tag = OffTag Then
            _events.ClearValue(EventOut.BitOffsets.PlatenHeaterOn)
        Else
            _events.SetValue(EventOut.BitOffsets.PlatenHeaterOn)
        End If
    End Sub
    ''' <summary>
    ''' Every other control in the sender's parent is cast to ProfileButton, so that container must
    ''' hold only ProfileButtons or CType throws.
    ''' </summary>
    Private Function ButtonClearTagReturn(ByVal sender As ProfileButton) As Integer
        For Each c As Control In sender.Parent.Controls
            If Not sender.Equals(c) Then
                CType(c, ProfileButton).UnClick()
            End If
        Next
        Dim i As Integer
        ' A Tag of "1" returns 1; a Tag of Nothing or "x" fails to parse and returns -1.
        If Int16.TryParse(CStr(sender.Tag), i) Then
            Return i
        Else
            Return -1
        End If
    End Function

    Private Sub FrmProfileOutputEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'hides the options not selectable in the new program
        Label2.Visible = False
        Label4.Visible = False
        Label6.Visible = False
        ProfileButtonLoadOn.Visible = False
        ProfileButtonLoadOff.Visible = False
        ProfileButtonPlatenOn.Visible = False
        ProfileButtonPlatenOff.Visible = False
        ProfileButtonCycleFlashing.Visible = False
        ProfileButtonCycleOn.Visible = False
        ProfileButtonCycleOff.Visible = False
        ProfileButtonNucleateFlashing.Visible = False
    End Sub

End Class
