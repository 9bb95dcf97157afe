Namespace My.Resources

    ''' <summary>
    ''' Strongly typed access to the images and icons in Resources.resx (blank 16x16 placeholders).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("privaBex.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Devices() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Devices"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property log() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("log"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Events() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Events"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property HDNotConnected() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("HDNotConnected"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property HSConnectedActive() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("HSConnectedActive"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property HSConnectedInactive() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("HSConnectedInactive"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BoarderYes() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BoarderYes"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BoarderNo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BoarderNo"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OnTopYes() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OnTopYes"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OnTopNo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OnTopNo"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property HSNotConnectedIcon() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("HSNotConnectedIcon"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property HSConnectedActiveIcon() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("HSConnectedActiveIcon"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property HSConnectedInactiveIcon() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("HSConnectedInactiveIcon"), System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
