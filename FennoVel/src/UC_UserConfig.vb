Imports CRF1

''' <summary>
''' The accounts that may log in: list them, add one, remove one.
''' </summary>
Public Class UC_UserConfig
    Inherits UserControl

    ''' <summary>
    ''' Only one row can be selected, so ButtonRemove_Click reads only SelectedItems(0).
    ''' </summary>
    Friend ReadOnly ListViewUsers As New ListView With {.View = View.Details, .FullRowSelect = True, .MultiSelect = False, .Location = New Point(10, 10), .Size = New Size(460, 300)}
    Friend ReadOnly TextBoxID As New TextBox With {.Location = New Point(560, 10), .Width = 150}
    Friend ReadOnly TextBoxPassword As New TextBox With {.Location = New Point(560, 40), .Width = 150, .UseSystemPasswordChar = True}
    ''' <summary>
    ''' ButtonAdd_Click casts the selected index to Users.UserLevel, so the order of the items sets
    ''' the level value that is saved.
    ''' </summary>
    Friend ReadOnly ComboBoxLevel As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(560, 70), .Width = 150}
    Friend WithEvents ButtonAdd As New Button With {.Text = "Add", .Location = New Point(560, 105), .Width = 150}
    Friend WithEvents ButtonRemove As New Button With {.Text = "Remove selected", .Location = New Point(10, 320), .Width = 150}

    ''' <summary>
    ''' The level names as saved; several levels share a value under other names.
    ''' </summary>
    Private Shared ReadOnly LevelNames As String() = {"Standard", "Advanced", "Administrator", "Fendelia"}

    Public Sub New()
        Size = New Size(740, 360)
        ListViewUsers.Columns.Add("ID", 150)
        ListViewUsers.Columns.Add("Level", 150)
        ListViewUsers.Columns.Add("Created", 150)
        ' Index n of LevelNames serves both ways: it is the UserLevel saved by ButtonAdd_Click,
        ' and ShowAccounts uses it to name the level. For example, index 2 saves level 2 and lists
        ' it as "Administrator".
        ComboBoxLevel.Items.AddRange(LevelNames)
        ' Index 0 is selected from the start, so SelectedIndex is never -1 when an account is
        ' added.
        ComboBoxLevel.SelectedIndex = 0
        Controls.Add(New Label With {.Text = "User ID", .Location = New Point(480, 13), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Password", .Location = New Point(480, 43), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Level", .Location = New Point(480, 73), .AutoSize = True})
        Controls.AddRange({ListViewUsers, TextBoxID, TextBoxPassword, ComboBoxLevel, ButtonAdd, ButtonRemove})
        ShowAccounts()
    End Sub

    Private Sub ShowAccounts()
        ' The list is rebuilt from Users.xml every time. An unreadable file gives an empty list,
        ' because UserAccounts.Load returns no accounts in that case.
        ListViewUsers.Items.Clear()
        For Each account As Users In UserAccounts.Load()
            ' The columns are ID, Level and Created. The item's Text is the ID, which
            ' ButtonRemove_Click uses to find the account.
            ListViewUsers.Items.Add(New ListViewItem({account.ID, LevelNames(account.Level), account.DateCreated}))
        Next
    End Sub

    Private Sub UC_UserConfig_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' The list is reloaded whenever the control is shown, so it matches the file even if the
        ' file changed while the control was hidden.
        If Visible Then ShowAccounts()
    End Sub

    Private Sub ButtonAdd_Click(sender As Object, e As EventArgs) Handles ButtonAdd.Click
        ' The accounts are read fresh from the file before the checks, so the duplicate test sees
        ' what is saved on disk, not the rows on screen.
        Dim accounts As List(Of Users) = UserAccounts.Load()
        ' The ID is trimmed, but the password is kept exactly as typed. An ID of "  bob " is
        ' checked and stored as "bob".
        If TextBoxID.Text.Trim() = "" OrElse TextBoxPassword.Text = "" Then
            MessageBox.Show("Enter a user ID and a password", "Users", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' IDs are compared without regard to case, so "Bob" is refused when "bob" exists. This
        ' matches how UserAccounts.Find matches IDs at login.
        If accounts.Any(Function(u) String.Equals(u.ID, TextBoxID.Text.Trim(), StringComparison.OrdinalIgnoreCase)) Then
            MessageBox.Show("That user ID is already in use", "Users", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' The creation date is stored as text in yyyy-MM-dd form, and that text is shown as-is in
        ' the Created column.
        accounts.Add(New Users(TextBoxID.Text.Trim(), TextBoxPassword.Text, CType(ComboBoxLevel.SelectedIndex, Users.UserLevel), DateTime.Now.ToString("yyyy-MM-dd")))
        ' The whole list is written back, replacing Users.xml.
        UserAccounts.Save(accounts)
        ' The ID and password boxes are cleared, but the chosen level stays for the next account.
        TextBoxID.Clear()
        TextBoxPassword.Clear()
        ShowAccounts()
    End Sub

    ''' <summary>
    ''' Removes the selected account; the account logged in stays.
    ''' </summary>
    Private Sub ButtonRemove_Click(sender As Object, e As EventArgs) Handles ButtonRemove.Click
        If ListViewUsers.SelectedItems.Count = 0 Then Exit Sub
        Dim id As String = ListViewUsers.SelectedItems(0).Text
        ' Config.Instance.User holds the account that is logged in. Its ID is matched without
        ' regard to case, as when adding.
        If String.Equals(id, Config.Instance.User.ID, StringComparison.OrdinalIgnoreCase) Then
            MessageBox.Show("The account logged in cannot be removed", "Users", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim accounts As List(Of Users) = UserAccounts.Load()
        ' Every record whose ID equals the listed text is removed, and the file is then rewritten
        ' with what remains.
        accounts.RemoveAll(Function(u) u.ID = id)
        UserAccounts.Save(accounts)
        ShowAccounts()
    End Sub
End Class
