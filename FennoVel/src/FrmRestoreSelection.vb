''' <summary>
''' One tick per program; Item(idx) says whether program idx (0 to 9) is to be restored.
''' </summary>
Public Class FrmRestoreSelection
    Inherits Form

    ''' <summary>
    ''' One box per program, in program order, so box idx answers for program idx.
    ''' </summary>
    Private ReadOnly _boxes As New List(Of CheckBox)

    Public Sub New()
        Text = "Restore programs"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(260, 360)
        ' Each box is labelled from 1 and placed 28 pixels below the last one; idx 2, for example,
        ' gives "Profile 3" at y = 71. Every box starts ticked, so pressing Restore without
        ' changes selects every program.
        For idx As Integer = 0 To Recipe.AllPrograms.Count - 1
            Dim box As New CheckBox With {.Text = "Profile " & (idx + 1).ToString(), .Location = New Point(20, 15 + idx * 28), .AutoSize = True, .Checked = True}
            _boxes.Add(box)
            Controls.Add(box)
        Next
        ' Each button carries its own DialogResult, so a click closes the dialog with that result
        ' without a handler. AcceptButton and CancelButton map Enter and Esc to them.
        Dim ok As New Button With {.Text = "Restore", .DialogResult = DialogResult.OK, .Location = New Point(20, 320)}
        Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(140, 320)}
        Controls.AddRange({ok, cancel})
        AcceptButton = ok
        CancelButton = cancel
    End Sub

    Default Public ReadOnly Property Item(ByVal idx As Integer) As Boolean
        Get
            ' Reads the tick live, so it is meaningful after ShowDialog returns.
            Return _boxes(idx).Checked
        End Get
    End Property
End Class
