Partial Class NumericTextBox1

End Class

Public Class NumericTextBox
    Inherits System.Windows.Forms.TextBox

    Private nonNumberEntered As Boolean = False

    Public Sub New()
        Me.Width = 150 'OK so here is one property that is moved to the constructor
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If nonNumberEntered = True Then e.Handled = True
        MyBase.OnKeyPress(e)
    End Sub

    ''' <summary>
    ''' KeyDown arrives before KeyPress for the same key, so the flag set here decides whether
    ''' OnKeyPress swallows the character.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        nonNumberEntered = False

        ' This blocks digits too, since Shift with a top-row digit types a symbol.
        If e.Shift OrElse e.Alt Then   ' Disallow both the Shift and the Alt key from here now.
            nonNumberEntered = True
        ElseIf Not e.Control Then   ' Allow the Control key, for example, to allow Ctlr + V to do its magic.
            If (e.KeyCode < Keys.D0 OrElse e.KeyCode > Keys.D9) AndAlso (e.KeyCode < Keys.NumPad0 OrElse e.KeyCode > Keys.NumPad9) Then

                If e.KeyCode <> Keys.Back Then
                    nonNumberEntered = True
                End If

            End If
        End If

        MyBase.OnKeyDown(e)
    End Sub

End Class
