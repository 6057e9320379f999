''' <summary>
''' A plain Button subclass whose painting is left entirely to the base class.
''' </summary>
Public Class GraphButton

    Public Sub New()
        InitializeComponent()
    End Sub

    ' Override the OnPaint method.
    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)

        ' Call the OnPaint method of the base class.
        MyBase.OnPaint(pe)

    End Sub

End Class
