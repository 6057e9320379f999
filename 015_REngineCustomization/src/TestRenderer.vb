' Supplies a tool strip renderer that draws no separators or button backgrounds and paints the
' strip background transparent, so only the items themselves stay visible.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Text



Public Class TestRenderer
    Inherits ToolStripRenderer

    Protected Overrides Sub OnRenderSeparator(ByVal e As System.Windows.Forms.ToolStripSeparatorRenderEventArgs)
    End Sub

    ''' <summary>
    ''' Empty overrides stop the base renderer's drawing for these parts.
    ''' </summary>
    Protected Overrides Sub OnRenderButtonBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
    End Sub
    Protected Overrides Sub OnRenderToolStripBackground(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
        ' always render the back background as transparent
        e.Graphics.FillRectangle(Brushes.Transparent, e.AffectedBounds)
    End Sub
End Class
