' A user control that edits one area of the shared report template, either its display text or a
' logo image, chosen by radio buttons. All instances share the single
' Config.Instance.Application.ReportTemplate.Area object, so each handler first sets Area.Index to
' this control's _index and then reads or writes that area. Index must be assigned before the
' control loads. The logo box cannot be typed into; its value comes only from the file dialog,
' which copies the image before the name is stored.
Option Compare Text
Imports System.Windows.Forms

Imports CRF1


Public Class UC_TemplateSetup
    ''' <summary>
    ''' Defaults to zero when Index is never set, so the control would then edit area 0.
    ''' </summary>
    Private _index As Integer

    Public WriteOnly Property Index() As Integer
        Set(ByVal value As Integer)
            _index = value
        End Set
    End Property

    Private Sub UC_TemplateSetup_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Setting TbText.Text fires TbText_TextChanged, and checking a radio button fires
        ' Rb_Checked, so loading also writes back into Area; when the image is valid, the logo
        ' branch clears DisplayText.
        Config.Instance.Application.ReportTemplate.Area.Index = _index
        GroupBox.Text = Config.Instance.Application.ReportTemplate.Area.sPosition

        TbText.Text = Config.Instance.Application.ReportTemplate.Area.DisplayText
        TbLogo.Text = Config.Instance.Application.ReportTemplate.Area.ImageFilename

        ' Mode follows IsImageValid, not whether ImageFilename is empty.
        If Config.Instance.Application.ReportTemplate.Area.IsImageValid Then
            RbLogo.Checked = True
        Else
            RbText.Checked = True
        End If
    End Sub

    Private Sub BtnClick_Click(sender As System.Object, e As System.EventArgs) Handles BtnClick.Click
        Try
            Dim oImgFile As String = String.Empty
            Dim sPath As String = String.Empty

            ' sPath receives the full selected path and oImgFile only the file name.
            If ShowFileDialog(sPath, oImgFile) Then
                ' Re-select this panel's area, since another panel may have changed Index since
                ' Load. The name is kept only once the image is copied.
                Config.Instance.Application.ReportTemplate.Area.Index = _index
                Config.Instance.Application.ReportTemplate.Area.CopyImage(sPath)
                Config.Instance.Application.ReportTemplate.Area.ImageFilename = oImgFile
                TbLogo.Text = oImgFile
            End If

        Catch ex As Exception
            ' If CopyImage throws, ImageFilename and TbLogo keep their previous values.
            MessageBox.Show("Unable to copy the image: " & ex.Message, "Report Template", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Fires twice per switch, once for the button being unchecked and once for the one being
    ''' checked. Reading RbText instead of sender sends both calls to the same branch.
    ''' </summary>
    Private Sub Rb_Checked(sender As Object, e As System.EventArgs) Handles RbText.CheckedChanged, RbLogo.CheckedChanged
        Config.Instance.Application.ReportTemplate.Area.Index = _index

        If RbText.Checked = True Then
            ' Text mode discards any stored image name for this area.
            Config.Instance.Application.ReportTemplate.Area.ImageFilename = String.Empty

            TbLogo.Text = String.Empty
            TbLogo.Enabled = False

            BtnClick.Enabled = False

            TbText.Enabled = True
            TbText.Focus()
        Else
            ' Logo mode discards any stored text for this area.
            Config.Instance.Application.ReportTemplate.Area.DisplayText = String.Empty

            TbText.Text = String.Empty

            TbLogo.Enabled = True
            BtnClick.Enabled = True

            BtnClick.Focus()

            TbText.Enabled = False
        End If
    End Sub

    Private Sub TbText_TextChanged(sender As System.Object, e As System.EventArgs) Handles TbText.TextChanged
        Config.Instance.Application.ReportTemplate.Area.Index = _index
        Config.Instance.Application.ReportTemplate.Area.DisplayText = TbText.Text
    End Sub

    Private Sub TextEntryPrevention_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TbLogo.KeyDown, TbLogo.KeyUp, TbText.KeyUp, TbText.KeyDown
        ' KeyData includes modifiers, so only a bare Return is left unhandled; Shift+Return is
        ' swallowed too.
        If e.KeyData = Keys.Return Then
        Else
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' TbLogo also swallows every character, so its text changes only from code.
    ''' </summary>
    Private Sub TextEntryPrevention_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TbLogo.KeyPress
        e.Handled = True
    End Sub

    Private Function ShowFileDialog(ByRef Directory As String, ByRef [File] As String) As Boolean
        Dim ofDialog As New OpenFileDialog
        ofDialog.Filter = "JPEG Images (*.jpg,*.jpeg)|*.jpg;*.jpeg|Gif Images (*.gif)|*.gif|Bitmaps (*.bmp)|*.bmp"
        ' For "C:\App\prog.exe", InStrRev returns 7 and Mid gives "C:\App\", the executable's
        ' folder with its trailing backslash.
        ofDialog.InitialDirectory = Mid(Application.ExecutablePath, 1, InStrRev(Application.ExecutablePath, "\"))
        ofDialog.AddExtension = True

        If (ofDialog.ShowDialog() = DialogResult.OK) Then
            ' Despite its name, Directory receives the full file path. On cancel, both ByRef
            ' arguments keep their incoming values.
            Directory = ofDialog.FileName
            [File] = ofDialog.SafeFileName
            Return True
        Else
            Return False
        End If
    End Function

End Class
