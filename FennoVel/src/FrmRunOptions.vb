Option Compare Text

''' <summary>
''' Dialog for choosing profile, log folder and log rate. Accept returns OK; Cancel works through
''' CancelButton.
''' </summary>
Public Class FrmRunOptions
    ''' <summary>
    ''' Initialises a new instance of the <see cref="FrmRunOptions"/> class
    ''' used to configure Profile, Log Path and Log Rate for GEF data logging.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        ' specialised control adding items from program profiles
        For progNum As Integer = 0 To Recipe.AllPrograms.Instance.Program.Length - 1
            ' Items are added in program order, so a combo index equals a program index for
            ' GetProgramIndex.
            ComboBoxProfile.Items.Add(Recipe.AllPrograms.Instance.Program(progNum).Profile.Name)
        Next
        ' Needs at least one program, because setting index 0 on an empty list throws.
        ComboBoxProfile.SelectedIndex = 0

        ' Set logging configuration items
        TextBoxLogPath.Text = CRF1.Config.Instance.Application.Log.DefaultDir
        ' The preview uses the time at construction. GetFullPath builds the name again, so the two
        ' can differ.
        TextBoxExample.Text = CreateFileName()
        CbLogRate.SelectedItem = CStr(CRF1.Config.Instance.Application.Log.LogRate)

    End Sub

    ''' <summary>
    ''' Returns the current selection ComboBoxProfile
    ''' *Note -1 when no item has been selected
    ''' </summary>
    ''' <returns>Selected Program Number</returns>
    Public Function GetProgramIndex() As Integer

        ' Return program index as integer
        Return ComboBoxProfile.SelectedIndex

    End Function

    ''' <summary>
    ''' Returns Full Path to logging directory with filename
    ''' </summary>
    ''' <returns>C:\Log\data.GEF for example</returns>
    Public Function GetFullPath() As String
        Return String.Format("{0}/{1}", TextBoxLogPath.Text, CreateFileName)
    End Function

    ''' <summary>
    ''' Returns the log rate to the data logger
    ''' </summary>
    ''' <returns>1,2,3,5,10,15,30,60 or 1 if Invalid index</returns>
    Public Function GetDatalogRate() As Integer
        ' This maps the list position, not the item text. Nothing selected (-1) gives 1.
        Select Case CbLogRate.SelectedIndex
            Case 0
                Return 1
            Case 1
                Return 2
            Case 2
                Return 3
            Case 3
                Return 5
            Case 4
                Return 10
            Case 5
                Return 15
            Case 6
                Return 30
            Case 7
                Return 60
            Case Else
                Return 1
        End Select
    End Function

    ''' <summary>
    ''' Creates filename from config settings for logging
    ''' </summary>
    ''' <returns>Filename string</returns>
    Private Function CreateFileName() As String
        Dim dtNow As DateTime = DateTime.Now
        Dim strbFilename As New System.Text.StringBuilder

        If CRF1.Config.Instance.Application.Log.IncludeDate Then
            ' Works on a separate culture object so the date separator can be changed without
            ' touching the thread's culture.
            Dim ci As Globalization.CultureInfo = New System.Globalization.CultureInfo(Globalization.CultureInfo.CurrentUICulture.Name)
            Dim dtfinfo As System.Globalization.DateTimeFormatInfo = ci.DateTimeFormat
            ' Puts "_" in place of the culture's date separator so the short date holds no
            ' slashes.
            dtfinfo.DateSeparator = "_"
            strbFilename.Append(dtNow.ToString("d", dtfinfo))
        End If

        If CRF1.Config.Instance.Application.Log.IncludeTime Then
            ' "__" goes only between parts, never at the start.
            If strbFilename.Length > 0 Then
                strbFilename.Append("__")
            End If
            ' Uses the 24-hour clock with two digits each, so 9:05 gives "09_05".
            strbFilename.Append(String.Format("{0:00}_{1:00}", dtNow.Hour, dtNow.Minute))
        End If

        If CRF1.Config.Instance.Application.Log.IncludeSerialNo Then
            If strbFilename.Length > 0 Then
                strbFilename.Append("__")
            End If
            ' A serial that is Nothing or empty is written as "NoSerial".
            If CRF1.Status.Instance.Device.SerialNumber Is Nothing Or CRF1.Status.Instance.Device.SerialNumber = String.Empty Then
                strbFilename.Append("NoSerial")
            Else
                strbFilename.Append(CRF1.Status.Instance.Device.SerialNumberPrefix).Append(CRF1.Status.Instance.Device.SerialNumber)
            End If
        End If
        ' With all three options off, the name is just ".GEF".
        strbFilename.Append(".GEF")
        Return strbFilename.ToString
    End Function

    ''' <summary>
    ''' Disable keyboard character entry for profile selection
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TextEntryPrevention_KeyDown(sender As Object, e As KeyEventArgs) Handles ComboBoxProfile.KeyDown, CbLogRate.KeyDown
        ' Only Up and Down get through, and KeyPress blocks typed characters, so the selection
        ' always comes from the list.
        If e.KeyData = Keys.Up Or e.KeyData = Keys.Down Then
            ' do nothing for incr/decr
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TextEntryPrevention_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBoxProfile.KeyPress, CbLogRate.KeyPress
        e.Handled = True
    End Sub

    Private Sub ProfileButtonAccept_Click(sender As Object, e As EventArgs) Handles ProfileButtonAccept.Click
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Lets the user pick the log folder; Cancel leaves the path as it was.
    ''' </summary>
    Private Sub ButtonLogPath_Click(sender As Object, e As EventArgs) Handles ButtonLogPath.Click
        Dim fb As New FolderBrowserDialog With {.SelectedPath = TextBoxLogPath.Text}
        If fb.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBoxLogPath.Text = fb.SelectedPath
        End If
    End Sub
End Class
