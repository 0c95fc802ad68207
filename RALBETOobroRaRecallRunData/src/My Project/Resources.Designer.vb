Namespace My.Resources

    ''' <summary>
    ''' The program's images, from Resources.resx (blank placeholders).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("RALBETO.obroRa.RecallRunData.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property AddFile() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AddFile"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AppendFile() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AppendFile"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RemoveFile() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RemoveFile"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ToggleFileVisibility() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ToggleFileVisibility"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
