''' <summary>
''' Double-buffered versions of the start page controls (Startup.Designer), so that the links,
''' pictures and the background panel repaint without flicker over the skin image.
''' </summary>
Public Class BufferedLinkLabel
    Inherits System.Windows.Forms.LinkLabel

    Public Sub New()
        MyBase.New()
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.SupportsTransparentBackColor, True)
    End Sub
End Class

Public Class BufferedPanel
    Inherits System.Windows.Forms.Panel

    Public Sub New()
        MyBase.New()
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint, True)
    End Sub
End Class

Public Class BufferedPictureBox
    Inherits System.Windows.Forms.PictureBox

    Public Sub New()
        MyBase.New()
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub
End Class
