Imports System.Windows.Forms

''' <summary>
''' A window for watching the serial traffic. Serial creates one and keeps it; it is not shown
''' unless a caller shows it.
''' </summary>
Public Class FrmDebugComms
    Inherits Form

    Public Sub New()
        Text = "Comms debug"
    End Sub
End Class
