Namespace My.Resources
    ''' <summary>
    ''' The program's resources, from My Project\Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("BIMLINKvY.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property logo() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("logo"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
