' Dialog for the default unit variant: on load it shows the configured value, and Set stores the
' typed text and closes with OK only when Status accepts it, otherwise it shows and logs an error
' and stays open.
Imports System.Windows.Forms

Public Class FrmDefaultUnitVersion

    Private _newValue As Decimal

    Public Property NewValue() As Decimal
        Get
            Return _newValue
        End Get
        Set(ByVal value As Decimal)
            _newValue = value
        End Set
    End Property

    Private Sub FrmDefaultUnitVersion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextBoxChangeStartTemp.Text = CRF1.Config.Instance.Application.Profile.DefaultVariant
    End Sub

    Private Sub BtnSet_Click(sender As Object, e As EventArgs) Handles BtnSet.Click
        ' If the text is rejected, the configured variant is left unchanged and DialogResult is
        ' not set.
        If CRF1.Status.Instance.DefaultDeviceType(TextBoxChangeStartTemp.Text) Then
            CRF1.Config.Instance.Application.Profile.DefaultVariant = TextBoxChangeStartTemp.Text
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show("Default unit variant is not compatable with the current range file", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Utilities.cEventLog.Write("Default unit variant is not compatable with the current range file", Utilities.cEventLog.EventID.General, EventLogEntryType.Warning)
        End If

    End Sub

End Class
