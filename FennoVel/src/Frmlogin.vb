Imports CRF1

''' <summary>
''' Asks for an ID and password and checks them against the accounts file. A match becomes
''' Config.Instance.User and closes the dialog with OK; Exit closes it with Cancel.
''' </summary>
Public Class Frmlogin
    Inherits Form

    Private ReadOnly TextBoxID As New TextBox With {.Location = New Point(110, 20), .Width = 180, .Name = "TextBoxID"}
    Private ReadOnly TextBoxPassword As New TextBox With {.Location = New Point(110, 55), .Width = 180, .UseSystemPasswordChar = True, .Name = "TextBoxPassword"}
    Private WithEvents ButtonLogin As New Button With {.Text = "Login", .Location = New Point(110, 95), .Width = 85}
    Private ReadOnly ButtonExit As New Button With {.Text = "Exit", .Location = New Point(205, 95), .Width = 85, .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "Login"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(320, 140)
        Controls.Add(New Label With {.Text = "User ID", .Location = New Point(20, 23), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Password", .Location = New Point(20, 58), .AutoSize = True})
        Controls.AddRange({TextBoxID, TextBoxPassword, ButtonLogin, ButtonExit})
        AcceptButton = ButtonLogin
        CancelButton = ButtonExit
    End Sub

    ''' <summary>
    ''' False after a logout, where the program goes on and the dialog can only log someone in.
    ''' </summary>
    Public Property ShowExitButton As Boolean
        Get
            Return ButtonExit.Visible
        End Get
        Set(value As Boolean)
            ButtonExit.Visible = value
            ControlBox = value
            CancelButton = If(value, ButtonExit, Nothing)
        End Set
    End Property

    Private Sub ButtonLogin_Click(sender As Object, e As EventArgs) Handles ButtonLogin.Click
        Dim account As Users = UserAccounts.Find(TextBoxID.Text, TextBoxPassword.Text)
        If account Is Nothing Then
            MessageBox.Show("The user ID or password is not correct", "Login", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Utilities.cEventLog.Write("Failed login for " & TextBoxID.Text, Utilities.cEventLog.EventID.General, EventLogEntryType.Warning)
            TextBoxPassword.Clear()
            TextBoxPassword.Focus()
            Exit Sub
        End If
        Config.Instance.User = account
        DialogResult = DialogResult.OK
    End Sub

    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        ' Without the exit button only a login closes the dialog.
        If Not ShowExitButton AndAlso DialogResult <> DialogResult.OK Then e.Cancel = True
        MyBase.OnFormClosing(e)
    End Sub
End Class
