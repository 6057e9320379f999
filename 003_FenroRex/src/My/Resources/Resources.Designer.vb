Namespace My.Resources
    ''' <summary>The images of Resources.resx (blank placeholders).</summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources
        Private ReadOnly resourceMan As New Global.System.Resources.ResourceManager("FenroRex.Resources", GetType(Resources).Assembly)

        Friend ReadOnly Property captur_icon() As System.Drawing.Bitmap
            Get
                Return CType(resourceMan.GetObject("captur_icon"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon_import() As System.Drawing.Bitmap
            Get
                Return CType(resourceMan.GetObject("icon_import"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
