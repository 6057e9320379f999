Namespace My.Resources
    ''' <summary>The images of Resources.resx (blank placeholders).</summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources
        Private ReadOnly resourceMan As New Global.System.Resources.ResourceManager("MiscMenu.Resources", GetType(Resources).Assembly)

        Friend ReadOnly Property mnuAddToMyFavorites() As System.Drawing.Bitmap
            Get
                Return CType(resourceMan.GetObject("mnuAddToMyFavorites"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mnuAssetsInformation() As System.Drawing.Bitmap
            Get
                Return CType(resourceMan.GetObject("mnuAssetsInformation"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mnuInsert() As System.Drawing.Bitmap
            Get
                Return CType(resourceMan.GetObject("mnuInsert"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mnuInteractionSample() As System.Drawing.Bitmap
            Get
                Return CType(resourceMan.GetObject("mnuInteractionSample"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mnuPreview() As System.Drawing.Bitmap
            Get
                Return CType(resourceMan.GetObject("mnuPreview"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
