Namespace My.Resources

    ''' <summary>
    ''' Strongly typed access to the project's Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("BelreRio.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property PelsalixLogotype() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PelsalixLogotype"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
