Namespace My.Resources
    ''' <summary>The images of Resources.resx (blank placeholders).</summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources
        Private ReadOnly resourceMan As New Global.System.Resources.ResourceManager("RaptivityObjects.Resources", GetType(Resources).Assembly)

        Friend ReadOnly Property Processing() As System.Drawing.Bitmap
            Get
                Return CType(resourceMan.GetObject("Processing"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
