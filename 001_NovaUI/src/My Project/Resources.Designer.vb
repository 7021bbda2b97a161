Namespace My.Resources

    ''' <summary>
    ''' The library's own resources (My Project/Resources.resx).
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Nova.UI.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property calendar_week() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("calendar_week", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property idle() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("idle", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property nova_icon() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("nova_icon", Culture), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property nova_logo() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("nova_logo", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property nova_sonne() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("nova_sonne", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property running() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("running", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WindowsListViewSmallImageList_ImageStream() As Global.System.Windows.Forms.ImageListStreamer
            Get
                Return CType(ResourceManager.GetObject("WindowsListViewSmallImageList_ImageStream", Culture), Global.System.Windows.Forms.ImageListStreamer)
            End Get
        End Property

    End Module

End Namespace
