Imports CRF1

''' <summary>
''' The application settings a user may change: the serial baud rate (FormMain enables it for
''' SystemAdmin only) and the default unit variant. They are saved in App.xml.
''' </summary>
Public Class UC_SoftwareConfig
    Inherits UserControl

    ''' <summary>
    ''' Choosing a rate in this box writes App.xml at once, through CBBaudRate_SelectedIndexChanged
    ''' and ForceSave.
    ''' </summary>
    Friend WithEvents CBBaudRate As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(160, 20), .Width = 120}
    Friend WithEvents ButtonDefaultVariant As New Button With {.Text = "Default unit variant...", .Location = New Point(20, 60), .AutoSize = True}
    Private ReadOnly LabelVariant As New Label With {.Location = New Point(200, 66), .AutoSize = True}

    Public Sub New()
        Size = New Size(600, 200)
        ' The rates go in as boxed Integers, so the handler reads the choice back with CInt and
        ' ShowSettings selects by comparing against the saved Baud.
        CBBaudRate.Items.AddRange({1200, 2400, 4800, 9600, 19200, 38400, 57600, 115200}.Cast(Of Object).ToArray())
        Controls.Add(New Label With {.Text = "Serial baud rate", .Location = New Point(20, 24), .AutoSize = True})
        Controls.AddRange({CBBaudRate, ButtonDefaultVariant, LabelVariant})
        ' The handler is already wired at this point, so filling the box here raises
        ' SelectedIndexChanged. The equality check in the handler keeps that from rewriting
        ' App.xml.
        ShowSettings()
    End Sub

    Private Sub ShowSettings()
        ' The values are read from the shared Config each time, so the control shows changes made
        ' anywhere else in the program.
        CBBaudRate.SelectedItem = Config.Instance.Application.Comms.Baud
        LabelVariant.Text = "Head " & Config.Instance.Application.Profile.DefaultVariant
    End Sub

    Private Sub CBBaudRate_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBBaudRate.SelectedIndexChanged
        ' The method exits when nothing is selected or the rate is the one already saved. Setting
        ' the box from ShowSettings lands here and leaves the file untouched.
        If CBBaudRate.SelectedItem Is Nothing OrElse CInt(CBBaudRate.SelectedItem) = Config.Instance.Application.Comms.Baud Then Exit Sub
        Config.Instance.Application.Comms.Baud = CInt(CBBaudRate.SelectedItem)
        ForceSave()
    End Sub

    Private Sub ButtonDefaultVariant_Click(sender As Object, e As EventArgs) Handles ButtonDefaultVariant.Click
        ' App.xml is saved only on an OK result. ShowSettings runs either way, so the label always
        ' shows the variant Config holds after the dialog closes.
        Dim frm As New FrmDefaultUnitVersion
        If frm.ShowDialog() = DialogResult.OK Then
            ForceSave()
        End If
        ShowSettings()
    End Sub

    Private Sub UC_SoftwareConfig_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' The control refreshes each time it is shown, because settings can change while it is
        ' hidden.
        If Visible Then ShowSettings()
    End Sub

    ''' <summary>
    ''' Writes the application settings to App.xml.
    ''' </summary>
    Public Sub ForceSave()
        ' The whole Application section is written, not only the field that changed. FileControl
        ' creates the config folder when needed and writes any failure to the event log.
        Utilities.FileControl.SaveDataXml(DefaultPaths.DefaultConfigPath & "App.xml", Config.Instance.Application)
    End Sub
End Class
