Namespace My.Resources

    ''' <summary>The images in Resources.resx.</summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("BRANEVIK.SwiftIntegration.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Help() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Help"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tra2() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tra2"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property InfoBig() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("InfoBig"), Global.System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
