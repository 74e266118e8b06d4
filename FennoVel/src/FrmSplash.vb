Public Class FrmSplash

    Private Sub Splash_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Replaces the designer placeholder; ToString gives all four parts, e.g. 1.2.0.0.
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString
        lblCopyright.Text = My.Application.Info.Copyright
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub
End Class
