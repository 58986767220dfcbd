Namespace My.Resources

    '''<summary>
    '''  PPLib's own resources (Resources.resx): imageClose, the image of the close button that frmPreview
    '''  adds to the viewer's toolbar.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("PPLib.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property imageClose() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("imageClose"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
