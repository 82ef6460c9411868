Namespace My.Resources

    ''' <summary>
    ''' The program's resources, kept in My Project\Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("DORDATRA.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property BackGroundImage() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BackGroundImage"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property nofile() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("nofile"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property largefile() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("largefile"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property jprinfo() As String
            Get
                Return ResourceManager.GetString("jprinfo")
            End Get
        End Property

    End Module

End Namespace
