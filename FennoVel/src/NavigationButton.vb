''' <summary>
''' Button drawn as a navigation item with three looks: hovered or focused (light blue, black text),
''' selected (dark blue, white text), or plain (white, black text). The color getters work these out
''' from two flags instead of returning a stored color. Clicking selects the button and UnClick
''' deselects it. Mouse and focus events set the hover flag and refresh so the new colors are drawn.
''' </summary>
Public Class NavigationButton
    Inherits Button

    Public Delegate Sub TitleChangedDelegate(ByVal sender As Object)
    Public Shared Event TitleChanged As TitleChangedDelegate
    Private _selected As Boolean
    Private _mouseOver As Boolean

    ''' <summary>
    ''' Setting this flag does not repaint; only OnClick and UnClick refresh after changing it.
    ''' </summary>
    Public Property Selected() As Boolean
        Get
            Selected = _selected
        End Get
        Set(ByVal value As Boolean)
            _selected = value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores into the base, but the getter ignores that value and picks a color from
    ''' the flags; hover wins over selection.
    ''' </summary>
    Public Overrides Property BackColor() As System.Drawing.Color
        Get
            If _mouseOver Then
                BackColor = Drawing.Color.LightBlue
            ElseIf _selected Then
                BackColor = Drawing.Color.FromArgb(0, 51, 153)
            Else
                BackColor = Drawing.Color.White
            End If
        End Get
        Set(ByVal value As System.Drawing.Color)
            MyBase.BackColor = value
        End Set
    End Property

    Public Overrides Property ForeColor() As System.Drawing.Color
        Get
            If _mouseOver Then
                ForeColor = Drawing.Color.Black
            ElseIf _selected Then
                ForeColor = Drawing.Color.White
            Else
                ForeColor = Drawing.Color.Black
            End If
        End Get
        Set(ByVal value As System.Drawing.Color)
            MyBase.ForeColor = value
        End Set
    End Property

    ''' <summary>
    ''' Selection is set before the base raises Click, so Click handlers already see Selected as
    ''' True.
    ''' </summary>
    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        If Not _selected Then
            _selected = True
        End If
        MyBase.OnClick(e)
        Refresh()
    End Sub

    ''' <summary>
    ''' Repaints only when the selection actually changes.
    ''' </summary>
    Public Sub UnClick()
        If _selected Then
            _selected = False
            Refresh()
        End If
    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        If Not _mouseOver Then
            _mouseOver = True
            Refresh()
        End If
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        If Not _mouseOver Then
            _mouseOver = True
            Refresh()
        End If
        MyBase.OnGotFocus(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        If _mouseOver Then
            _mouseOver = False
        End If
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        If _mouseOver Then
            _mouseOver = False
            Refresh()
        End If
        MyBase.OnLostFocus(e)
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal kevent As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(kevent)
    End Sub

End Class
