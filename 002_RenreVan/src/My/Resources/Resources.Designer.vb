Namespace My.Resources
    ''' <summary>The images of Resources.resx (blank placeholders).</summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources
        Private ReadOnly resourceMan As New Global.System.Resources.ResourceManager("RenreVan.Resources", GetType(Resources).Assembly)

        Friend ReadOnly Property bg_description() As System.Drawing.Bitmap
            Get
                Return CType(resourceMan.GetObject("bg_description"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property captur_icon() As System.Drawing.Bitmap
            Get
                Return CType(resourceMan.GetObject("captur_icon"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon_html5() As System.Drawing.Bitmap
            Get
                Return CType(resourceMan.GetObject("icon_html5"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon_import() As System.Drawing.Bitmap
            Get
                Return CType(resourceMan.GetObject("icon_import"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mnuAddToMyFavorites_Image() As System.Drawing.Bitmap
            Get
                Return CType(resourceMan.GetObject("mnuAddToMyFavorites_Image"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mnuAssetsInformation_Image() As System.Drawing.Bitmap
            Get
                Return CType(resourceMan.GetObject("mnuAssetsInformation_Image"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mnuInsert_Image() As System.Drawing.Bitmap
            Get
                Return CType(resourceMan.GetObject("mnuInsert_Image"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tab1() As System.Drawing.Bitmap
            Get
                Return CType(resourceMan.GetObject("tab1"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
