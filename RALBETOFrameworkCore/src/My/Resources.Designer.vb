Namespace My.Resources

    ''' <summary>
    ''' The images of the library (RALBETO.Framework.Core.Resources, from My\Resources.resx).
    ''' </summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("RALBETO.Framework.Core.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property UpArrow32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("UpArrow32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DownArrow32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DownArrow32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OptionNotSelected() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OptionNotSelected", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CheckNotSelected() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CheckNotSelected", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BlueOptionSelected() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BlueOptionSelected", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BlueClose() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BlueClose", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BlueCheckSelected() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BlueCheckSelected", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property btnDeleteImage() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("btnDeleteImage", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DragAndDrop() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DragAndDrop", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property JaldenexLogo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("JaldenexLogo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
