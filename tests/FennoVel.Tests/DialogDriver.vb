Imports System.Reflection

''' <summary>
''' Answers the program's dialogs as a user would, from a timer on the UI thread (each click is
''' posted, so that the dialog it opens is answered by a later tick): each login
''' dialog gets the next ID and password queued, each message box is answered with the button
''' named in Answer (else its first), and its text is kept. The tests fill the queues and
''' handlers from their own thread, so those are concurrent collections.
''' </summary>
Public Class DialogDriver
    Public ReadOnly Logins As New Concurrent.ConcurrentQueue(Of String())
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>
    ''' Paths to give the file dialogs, in turn.
    ''' </summary>
    Public ReadOnly FilePaths As New Concurrent.ConcurrentQueue(Of String)
    Public Property Answer As String = "OK"
    ''' <summary>
    ''' What to do with the next dialog of a type: each is used once.
    ''' </summary>
    Public ReadOnly Handlers As New Concurrent.ConcurrentDictionary(Of Type, Action(Of Form))
    Private ReadOnly _handled As New HashSet(Of Form)
    Private WithEvents _timer As New Timer With {.Interval = 200}

    Public Sub New()
        _timer.Start()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs) Handles _timer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible OrElse _handled.Contains(f) Then Continue For
            Dim handler As Action(Of Form) = Nothing, login As String() = Nothing, path As String = Nothing
            If Handlers.TryRemove(f.GetType(), handler) Then
                f.BeginInvoke(New Action(Sub() handler(f)))
            ElseIf TypeOf f Is Frmlogin AndAlso Logins.TryDequeue(login) Then
                _handled.Add(f)
                f.Controls.Find("TextBoxID", True)(0).Text = login(0)
                f.Controls.Find("TextBoxPassword", True)(0).Text = login(1)
                Dim button As Button = f.Controls.OfType(Of Button).First(Function(b) b.Text = "Login")
                f.BeginInvoke(New Action(Sub()
                                             button.PerformClick()
                                             _handled.Remove(f)
                                         End Sub))
            ElseIf f.GetType().Name = "DialogForm" AndAlso FilePaths.TryDequeue(path) Then
                _handled.Add(f)
                Dim dialog As Object = f.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                Dim field = Function(name As String) dialog.GetType().BaseType.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog)
                CType(field("fileNameComboBox"), ComboBox).Text = path
                Dim button As Button = CType(field("openSaveButton"), Button)
                f.BeginInvoke(New Action(AddressOf button.PerformClick))
            ElseIf f.GetType().Name = "MessageBoxForm" Then
                _handled.Add(f)
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                Dim buttons As Button() = CType(f.GetType().GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), Button()).Where(Function(b) b IsNot Nothing).ToArray()
                Dim button As Button = If(buttons.FirstOrDefault(Function(b) b.Text = Answer), buttons(0))
                f.BeginInvoke(New Action(AddressOf button.PerformClick))
            End If
        Next
    End Sub
End Class
