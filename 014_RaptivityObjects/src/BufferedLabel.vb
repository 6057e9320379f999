''' <summary>
''' A label painted through a double buffer, so the Loader's animated image does not flicker.
''' </summary>
Public Class BufferedLabel
    Inherits Label

    Public Sub New()
        MyBase.New()
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
    End Sub

End Class
