' Collects a new start temperature: the key filter limits what can be typed, Validating parses and
' range-checks the text into _newValue, and the confirm button closes with OK after a prompt. The
' caller sets NewValue before showing the form, so Load can display it, and reads NewValue after
' OK.
Option Compare Text

Public Class FrmSetStartTemp
    ''' <summary>
    ''' Written directly by Decimal.TryParse during validation, so a failed parse leaves it at 0.
    ''' </summary>
    Private _newValue As Decimal

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property NewValue() As Decimal
        Get
            Return _newValue
        End Get
        Set(value As Decimal)
            _newValue = value
        End Set
    End Property

    Private Sub TextBoxChangeStartTemp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxChangeStartTemp.KeyPress
        'Checks to see if you can put a minus sign at the beginning of the set temperature
        If Char.IsDigit(e.KeyChar) Then
            MyBase.OnKeyPress(e)
        ElseIf e.KeyChar.Equals(Chr(System.Windows.Forms.Keys.Back)) Then
            MyBase.OnKeyPress(e)
        ElseIf e.KeyChar.Equals("-"c) Then
            ' Typing a minus clears the box, so the sign can only ever stand first; the minus
            ' itself is still inserted.
            TextBoxChangeStartTemp.Text = String.Empty
            MyBase.OnKeyPress(e)
        ElseIf e.KeyChar.ToString.Equals(Utilities.SplitDecimal.DecimalFactorSeperator) And Not TextBoxChangeStartTemp.Text.Contains(Utilities.SplitDecimal.DecimalFactorSeperator) Then
            MyBase.OnKeyPress(e)
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub FrmSetStartTemp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextBoxChangeStartTemp.Text = _newValue
    End Sub

    Private Sub BtnSetTemp_Click(sender As Object, e As EventArgs) Handles BtnSetTemp.Click
        Dim explain As String = "The new start temperature will be applied to the current profile only and be the new Set Temperature if connected, are you sure?"
        Dim caption As String = "Confirm"
        If MessageBox.Show(explain, caption, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
            ' OK is only set once the user confirms the prompt; Cancel leaves the form open.
            DialogResult = DialogResult.OK
            Close()
        End If
    End Sub

    Private Sub TextBoxChangeStartTemp_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBoxChangeStartTemp.Validating
        Dim inRange As Boolean = True
        Try
            ' The local separator becomes "." so the invariant culture can parse it.
            Dim newText As String = Replace(TextBoxChangeStartTemp.Text, Utilities.SplitDecimal.DecimalFactorSeperator, ".")
            If Decimal.TryParse(newText, System.Globalization.NumberStyles.AllowLeadingSign Or System.Globalization.NumberStyles.AllowDecimalPoint, System.Globalization.CultureInfo.InvariantCulture, _newValue) Then
                If _newValue < CRF1.Config.Instance.Range.TemperatureRange.Min Or _newValue > CRF1.Config.Instance.Range.TemperatureRange.Max Then
                    inRange = False
                End If
            Else
                inRange = False
            End If
        Catch ex As Exception

        End Try

        ' Out of range or unparsable text is replaced by the nearest bound and focus is kept. With
        ' a Min of -20 and a Max of 150, "200" becomes "150", while "abc" parses to 0 and becomes
        ' "-20". _newValue keeps the rejected value until the next validation.
        If Not inRange Then
            If _newValue > CRF1.Config.Instance.Range.TemperatureRange.Max Then
                TextBoxChangeStartTemp.Text = CRF1.Config.Instance.Range.TemperatureRange.Max.ToString()
            Else
                TextBoxChangeStartTemp.Text = CRF1.Config.Instance.Range.TemperatureRange.Min.ToString()
            End If
            e.Cancel = True
        End If

    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click

    End Sub
End Class
