''' <summary>
''' A button that can be selected and then renamed in place. A first click selects it, and a second
''' click on the selected button starts name editing when AllowEdit is set. While editing, typed
''' keys rewrite Text until another click or a loss of focus ends editing and raises the shared
''' TitleChanged event. Colours are not stored but worked out from the edit, hover and selected
''' flags in the BackColor and ForeColor getters, so each flag change is followed by Refresh to
''' repaint.
''' </summary>
Public Class ProfileButton
    Inherits Button

    Public Delegate Sub TitleChangedDelegate(sender As Object)

    ''' <summary>
    ''' Shared, so one handler receives renames from every ProfileButton, and sender tells which one
    ''' changed.
    ''' </summary>
    Public Shared Event TitleChanged As TitleChangedDelegate
    Private _selected As Boolean
    Private _mouseOver As Boolean
    Private _nameEdit As Boolean
    ''' <summary>
    ''' True right after editing starts, so the first typed character replaces the whole old name.
    ''' </summary>
    Private _firstEdit As Boolean
    Private _allowEdit As Boolean = True

    Public Property Selected() As Boolean
        Set(value As Boolean)
            _selected = value
            Refresh
        End Set
        Get
            Return _selected
        End Get
    End Property

    Public Property AllowEdit () As Boolean
        Set (ByVal value As Boolean)
            _allowEdit = value
            Refresh ()
        End Set
        Get
            Return _allowEdit
        End Get
    End Property

    ''' <summary>
    ''' The getter ignores the stored colour and picks one by state in priority order: LightGray
    ''' while editing, LightBlue on hover, dark blue when selected, otherwise White.
    ''' </summary>
    Public Overrides Property BackColor() As System.Drawing.Color
        Get
            If _nameEdit Then
                Return Color.LightGray
            Else
                If _mouseOver Then
                    Return Color.LightBlue
                Else
                    If _selected Then
                        Return Color.FromArgb(0, 51, 153)
                    Else
                        Return Color.White
                    End If
                End If
            End If
        End Get
        Set(value As System.Drawing.Color)
            MyBase.BackColor = Value       
        End Set
    End Property

    Public Overrides Property ForeColor() As System.Drawing.Color
        Get
            If _mouseOver Then
                Return Color.Black
            Else
                If _selected Then
                    Return Color.White
                Else
                    Return Color.Black
                End If
            End If
        End Get
        Set(value As System.Drawing.Color)
            MyBase.ForeColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Advances the state: an unselected button becomes selected, a selected one starts editing if
    ''' allowed, and one being edited finishes. The base OnClick runs after this, so Click handlers
    ''' see the new state.
    ''' </summary>
    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        If _nameEdit Then
            EditFinished
        Else
            If _selected = False Then
                _selected = True
            Else
                If _allowEdit Then
                    _firstEdit = True
                    _nameEdit = True
                End If
            End If
        End If

        MyBase.OnClick(e)

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Deselects without raising Click; Refresh runs only when the state actually changes.
    ''' </summary>
    Public Sub UnClick ()
        If _selected = True Then
            _selected = False
            Me.Refresh ()
        End If
    End Sub

    Public Sub ForceClick ()
        If _selected = False Then
            _selected = True
            Me.Refresh
        End If
    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        If _mouseOver = False Then
            _mouseOver = True
            Me.Refresh()
        End If

        MyBase.OnMouseEnter(e)
    End Sub

    ''' <summary>
    ''' Keyboard focus counts as hover, so a focused button shows the hover colours.
    ''' </summary>
    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
        If _mouseOver = False Then
            _mouseOver = True
            Me.Refresh()
        End If
        MyBase.OnGotFocus(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        If _mouseOver = True Then
            _mouseOver = False
        End If

        MyBase.OnMouseLeave(e)
    End Sub

    ''' <summary>
    ''' Leaving the button commits an edit in progress, for example when tabbing away after typing a
    ''' new name.
    ''' </summary>
    Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
        If _mouseOver = True Then
            _mouseOver = False
        End If
        If _nameEdit Then
            EditFinished()
        End If

        MyBase.OnLostFocus(e)
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal kevent As KeyEventArgs)
        If _nameEdit Then
            ' Space is kept from the base Button, which treats it as a press; the character still
            ' reaches OnKeyPress as text.
            If Not kevent.KeyCode = Keys.Space Then
                MyBase.OnKeyDown(kevent)
            End If
        Else
            MyBase.OnKeyDown(kevent)
        End If
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        If _nameEdit Then
            Dim newString As String = Me.Text

            ' Backspace drops the last character and clears _firstEdit so later keys append.
            ' Otherwise the first key replaces the name (for example, "Home" then "W" gives "W"),
            ' and later keys append only while the name is under 16 characters.
            If e.KeyChar = ControlChars.Back Then
                If newString.Length > 0 Then newString = newString.Remove(Me.Text.Length - 1, 1)
                _firstEdit = False
            ElseIf _firstEdit Then
                newString = e.KeyChar
                _firstEdit = False
            Else
                If newString.Length < 16 Then newString = newString & e.KeyChar
            End If

            Me.Text = newString
        End If
    End Sub

    Private Sub EditFinished()
        _nameEdit = False

        Me.Refresh()

        Try
            ' Handler exceptions are swallowed so a failing subscriber cannot break the click or
            ' focus path that ended editing.
            RaiseEvent TitleChanged (Me)
        Catch ex As Exception

        End Try
    End Sub
End Class
