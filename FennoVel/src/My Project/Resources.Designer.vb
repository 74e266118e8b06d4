Namespace My.Resources
    ''' <summary>
    ''' The program's resources (Resources.resx beside this file).
    ''' </summary>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("FennoVel.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        ''' <summary>
        ''' The splash screen picture (a blank placeholder).
        ''' </summary>
        Friend ReadOnly Property CRF_splash_screen() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CRF_splash_screen"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
