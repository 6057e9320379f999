''' <summary>
''' One entry of a left-pane menu: an optional icon and the display text, with an optional
''' separator line under it. A click anywhere on the entry raises MenuClick with the entry as sender,
''' so handlers find their MenuItem in its Tag.
''' </summary>
Public Class RaptivityMenu
    Inherits UserControl

#Region " Private Variables "
    Private WithEvents lblMenu As New Label
    Private WithEvents picSeparator As New PictureBox
    Private mblnIsSeparatorNeeded As Boolean
#End Region

    Public Event MenuClick(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub New()
        lblMenu.Dock = DockStyle.Fill
        lblMenu.TextAlign = ContentAlignment.MiddleLeft
        lblMenu.ImageAlign = ContentAlignment.MiddleRight
        lblMenu.BackColor = Color.Transparent
        lblMenu.Padding = New Padding(8, 0, 0, 0)
        picSeparator.Dock = DockStyle.Bottom
        picSeparator.Height = 1
        picSeparator.SizeMode = PictureBoxSizeMode.StretchImage
        picSeparator.Visible = False
        picSeparator.BackColor = SystemColors.ControlDark
        Controls.Add(lblMenu)
        Controls.Add(picSeparator)
        Size = New Size(232, 26)
    End Sub

#Region " Properties "
    Public Property MenuDisplayText() As String
        Get
            Return lblMenu.Text
        End Get
        Set(ByVal value As String)
            lblMenu.Text = value
        End Set
    End Property

    Public Property MenuBackColor() As Color
        Get
            Return lblMenu.BackColor
        End Get
        Set(ByVal value As Color)
            lblMenu.BackColor = value
        End Set
    End Property

    Public Property MenuForeColor() As Color
        Get
            Return lblMenu.ForeColor
        End Get
        Set(ByVal value As Color)
            lblMenu.ForeColor = value
        End Set
    End Property

    ''' <summary>Shown at the right end of the entry, e.g. a marker on the selected entry.</summary>
    Public Property MenuIconImage() As Image
        Get
            Return lblMenu.Image
        End Get
        Set(ByVal value As Image)
            lblMenu.Image = value
        End Set
    End Property

    Public Property IsSeparatorNeeded() As Boolean
        Get
            Return mblnIsSeparatorNeeded
        End Get
        Set(ByVal value As Boolean)
            mblnIsSeparatorNeeded = value
            picSeparator.Visible = value
        End Set
    End Property

    Public Property SeparatorBackColor() As Color
        Get
            Return picSeparator.BackColor
        End Get
        Set(ByVal value As Color)
            picSeparator.BackColor = value
        End Set
    End Property

    Public Property SeparatorImage() As Image
        Get
            Return picSeparator.Image
        End Get
        Set(ByVal value As Image)
            picSeparator.Image = value
        End Set
    End Property
#End Region

    Private Sub Menu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblMenu.Click, Me.Click
        RaiseEvent MenuClick(Me, e)
    End Sub

    ''' <summary>Raises MenuClick as a click would: the explorer's search and refresh use it.</summary>
    Public Sub PerformClick()
        RaiseEvent MenuClick(Me, EventArgs.Empty)
    End Sub

End Class
