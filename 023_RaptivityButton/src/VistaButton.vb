Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' A button drawn as glass: its back colour with a shine over the upper half, a glow while the
''' mouse is over it, an inner and an outer border, and a focus border in AlternativeFocusBorderColor.
''' Image, text and their layout are those of the ordinary Button.
''' </summary>
Public Class VistaButton
    Inherits Button

#Region " Private Variables "
    ''' <summary>
    ''' Painted at alpha 60 over the whole face while the mouse is over an enabled button.
    ''' </summary>
    Private mclrGlowColor As Color = Color.FromArgb(141, 189, 255)
    Private mclrShineColor As Color = Color.White
    ''' <summary>
    ''' Transparent has alpha 0, so by default OnPaint draws no inner border.
    ''' </summary>
    Private mclrInnerBorderColor As Color = Color.Transparent
    Private mclrOuterBorderColor As Color = Color.Black
    ''' <summary>
    ''' Color.Empty means the outer border keeps OuterBorderColor when the button has focus.
    ''' </summary>
    Private mclrAlternativeFocusBorderColor As Color = Color.Empty
    Private mstrToolTipText As String = ""
    ''' <summary>
    ''' Created on the first assignment of ToolTipText, so a button that never sets a tip has no
    ''' ToolTip.
    ''' </summary>
    Private mobjToolTip As ToolTip
    ''' <summary>
    ''' Set by OnMouseEnter and cleared by OnMouseLeave; OnPaint reads it to decide on the glow.
    ''' </summary>
    Private mblnHover As Boolean = False
#End Region

#Region " Properties "
    <Category("Appearance")> Public Property GlowColor() As Color
        Get
            Return mclrGlowColor
        End Get
        Set(ByVal value As Color)
            mclrGlowColor = value
            ' Each colour setter invalidates so the next paint uses the new colour at once.
            Invalidate()
        End Set
    End Property

    <Category("Appearance")> Public Property ShineColor() As Color
        Get
            Return mclrShineColor
        End Get
        Set(ByVal value As Color)
            mclrShineColor = value
            Invalidate()
        End Set
    End Property

    <Category("Appearance")> Public Property InnerBorderColor() As Color
        Get
            Return mclrInnerBorderColor
        End Get
        Set(ByVal value As Color)
            mclrInnerBorderColor = value
            Invalidate()
        End Set
    End Property

    <Category("Appearance")> Public Property OuterBorderColor() As Color
        Get
            Return mclrOuterBorderColor
        End Get
        Set(ByVal value As Color)
            mclrOuterBorderColor = value
            Invalidate()
        End Set
    End Property

    <Category("Appearance")> Public Property AlternativeFocusBorderColor() As Color
        Get
            Return mclrAlternativeFocusBorderColor
        End Get
        Set(ByVal value As Color)
            mclrAlternativeFocusBorderColor = value
            Invalidate()
        End Set
    End Property

    <Category("Behavior")> Public Property ToolTipText() As String
        Get
            Return mstrToolTipText
        End Get
        Set(ByVal value As String)
            mstrToolTipText = value
            If mobjToolTip Is Nothing Then mobjToolTip = New ToolTip()
            ' SetToolTip replaces any earlier text for this button, so repeated assignments keep
            ' one tip.
            mobjToolTip.SetToolTip(Me, value)
        End Set
    End Property
#End Region

#Region " Painting "
    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        mblnHover = True
        Invalidate()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        mblnHover = False
        Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnPaint(ByVal pevent As PaintEventArgs)
        ' The base paint runs first and draws the back colour, image and text; every layer below
        ' is laid over it.
        MyBase.OnPaint(pevent)
        Dim g As Graphics = pevent.Graphics
        ' A one-pixel pen draws to x + width inclusive, so a 100 x 30 button gets corners (0,0)
        ' and (99,29) and stays inside the client area.
        Dim rctOuter As New Rectangle(0, 0, Width - 1, Height - 1)
        g.SmoothingMode = SmoothingMode.AntiAlias
        If Enabled Then
            ' For Height 30 the shine is (28 \ 2) = 14 pixels high from y = 1; Math.Max keeps at
            ' least one pixel on very short buttons.
            Dim rctShine As New Rectangle(1, 1, Width - 2, Math.Max(1, (Height - 2) \ 2))
            ' Alpha falls from 90 at the top to 20 at the middle, so the back colour shows through
            ' more lower down.
            Using objShine As New LinearGradientBrush(rctShine, Color.FromArgb(90, mclrShineColor), Color.FromArgb(20, mclrShineColor), LinearGradientMode.Vertical)
                g.FillRectangle(objShine, rctShine)
            End Using
            If mblnHover Then
                Using objGlow As New SolidBrush(Color.FromArgb(60, mclrGlowColor))
                    g.FillRectangle(objGlow, rctOuter)
                End Using
            End If
        End If
        ' Drawn one pixel inside the outer border, on enabled and disabled buttons alike.
        If mclrInnerBorderColor.A > 0 Then
            Using objPen As New Pen(mclrInnerBorderColor)
                g.DrawRectangle(objPen, 1, 1, Width - 3, Height - 3)
            End Using
        End If
        Dim clrBorder As Color = mclrOuterBorderColor
        ' While focused, a non-empty AlternativeFocusBorderColor replaces OuterBorderColor for the
        ' outer border only.
        If Focused AndAlso Not mclrAlternativeFocusBorderColor.IsEmpty Then clrBorder = mclrAlternativeFocusBorderColor
        Using objPen As New Pen(clrBorder)
            g.DrawRectangle(objPen, rctOuter)
        End Using
    End Sub
#End Region

End Class
