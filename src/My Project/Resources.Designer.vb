Namespace My.Resources

    ''' <summary>
    ''' Strongly typed access to the button images in My Project/Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("NameSpaceX.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property FirstPointer() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("FirstPointer"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NextPointer() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("NextPointer"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FastForwardPointer() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("FastForwardPointer"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FastReversePointer() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("FastReversePointer"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Previous() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Previous"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LastPointer() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LastPointer"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
