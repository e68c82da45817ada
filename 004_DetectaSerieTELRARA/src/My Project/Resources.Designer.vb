Namespace My.Resources

    ''' <summary>
    ''' The images of the program's resources.
    ''' </summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("DetectaSerieTELRARA.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property bg() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bg"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FondoCalcs() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("FondoCalcs"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
