' Gives the image editor form its custom look and lets the user drag it by its body or title area.
' Paint handlers draw a grey border around the preview group box and draw fixed captions on four
' buttons. EnabledChanged handlers switch those buttons' backgrounds between two colours from
' resources. The mouse handlers share _xDifference, _yDifference and _mouseDown: MouseDown records
' the cursor's offset from the form, MouseMove repositions the form while the flag is set, and
' MouseUp clears it. Escape closes the form with a Cancel result.
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D

Partial Public Class frmImageEditor
    Inherits System.Windows.Forms.Form

#Region "GroupBox"
    Private Sub grpImagePreview_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles grpImagePreview.Paint
        Dim myPen1 As New Pen(Color.Gray, 1)
        ' A GDI+ outline drawn with DrawRectangle spans width+1 pixels, so Width-2 keeps the right
        ' and bottom edges one pixel inside the control; a 200-pixel-wide box gets its right edge
        ' at x=198.
        e.Graphics.DrawRectangle(myPen1, 0, 0, grpImagePreview.Width - 2, grpImagePreview.Height - 2)
        ' The pen is created on every paint, so it is disposed here to release its GDI+ handle.
        myPen1.Dispose()
    End Sub
#End Region
#Region "Button"
    ''' <summary>
    ''' Recolours the button whenever its Enabled state flips, so a disabled button looks distinct.
    ''' </summary>
    Private Sub btnCropScale_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCropScale.EnabledChanged
        Try
            ' Both colours are HTML-style strings in resources and are parsed on every change; a
            ' string that fails to parse is caught and logged, and the button keeps its old
            ' colours.
            Dim coloractive As Color = ColorTranslator.FromHtml(My.Resources.Resource.FormGreyButtonColor)
            Dim colordisable As Color = ColorTranslator.FromHtml(My.Resources.Resource.FormGreyButtonColorDisable)
            ' sender is typed Object, so .enabled is resolved at run time. The text stays white in
            ' both branches; only the background differs.
            If (sender.enabled = False) Then
                btnCropScale.ForeColor = Color.White
                btnCropScale.BackColor = colordisable
            Else
                btnCropScale.ForeColor = Color.White
                btnCropScale.BackColor = coloractive
            End If
        Catch ex As Exception
            LogException(ex, "frmImageEditor.btnSelectTitleColor_EnabledChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Paints a fixed "Apply" caption with the button's current ForeColor and Font, centred on the
    ''' whole button.
    ''' </summary>
    Private Sub btnCropScale_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles btnCropScale.Paint
        Try
            ' These locals have no declared type, so they are Object and the calls on them below
            ' bind at run time.
            Dim b, br, sf
            b = CType(sender, Button)
            br = New SolidBrush(b.ForeColor)
            sf = New StringFormat()
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Center
            ' Clearing Text stops the button's own text from being drawn under the custom caption.
            ' After the first paint the text is already empty, so the later sets change nothing.
            btnCropScale.Text = String.Empty
            ' The rectangle covers the whole button and both alignments are Center, so the caption
            ' stays centred at any button size.
            e.Graphics.DrawString("Apply", b.Font, br, New RectangleF(0, 0, b.Width, b.Height), sf)
            ' The brush and format are created on each paint and disposed here rather than kept
            ' between paints.
            br.Dispose()
            sf.Dispose()
        Catch ex As Exception
            LogException(ex, "frmImageEditor.btnSelectTitleColor_Paint")
        End Try
    End Sub

    ''' <summary>
    ''' Same colour switching as for btnCropScale, applied to btnCropCancel.
    ''' </summary>
    Private Sub btnCropCancel_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCropCancel.EnabledChanged
        Try
            Dim coloractive As Color = ColorTranslator.FromHtml(My.Resources.Resource.FormGreyButtonColor)
            Dim colordisable As Color = ColorTranslator.FromHtml(My.Resources.Resource.FormGreyButtonColorDisable)
            If (sender.enabled = False) Then
                btnCropCancel.ForeColor = Color.White
                btnCropCancel.BackColor = colordisable
            Else
                btnCropCancel.ForeColor = Color.White
                btnCropCancel.BackColor = coloractive
            End If
        Catch ex As Exception
            LogException(ex, "frmImageEditor.btnSelectTitleColor_EnabledChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Same drawing as btnCropScale_Paint, but the caption is "Cancel".
    ''' </summary>
    Private Sub btnCropCancel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles btnCropCancel.Paint
        Try
            Dim b, br, sf
            b = CType(sender, Button)
            br = New SolidBrush(b.ForeColor)
            sf = New StringFormat()
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Center
            btnCropCancel.Text = String.Empty
            e.Graphics.DrawString("Cancel", b.Font, br, New RectangleF(0, 0, b.Width, b.Height), sf)
            br.Dispose()
            sf.Dispose()
        Catch ex As Exception
            LogException(ex, "frmImageEditor.btnSelectTitleColor_Paint")
        End Try
    End Sub
    ''' <summary>
    ''' Same colour switching, applied to btnScale.
    ''' </summary>
    Private Sub btnScale_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScale.EnabledChanged
        Try
            Dim coloractive As Color = ColorTranslator.FromHtml(My.Resources.Resource.FormGreyButtonColor)
            Dim colordisable As Color = ColorTranslator.FromHtml(My.Resources.Resource.FormGreyButtonColorDisable)
            If (sender.enabled = False) Then
                btnScale.ForeColor = Color.White
                btnScale.BackColor = colordisable
            Else
                btnScale.ForeColor = Color.White
                btnScale.BackColor = coloractive
            End If
        Catch ex As Exception
            LogException(ex, "frmImageEditor.btnSelectTitleColor_EnabledChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Draws a centred "Apply" caption in the same way as the crop Apply button.
    ''' </summary>
    Private Sub btnScale_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles btnScale.Paint
        Try
            Dim b, br, sf
            b = CType(sender, Button)
            br = New SolidBrush(b.ForeColor)
            sf = New StringFormat()
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Center
            btnScale.Text = String.Empty
            e.Graphics.DrawString("Apply", b.Font, br, New RectangleF(0, 0, b.Width, b.Height), sf)
            br.Dispose()
            sf.Dispose()
        Catch ex As Exception
            LogException(ex, "frmImageEditor.btnSelectTitleColor_Paint")
        End Try
    End Sub
    ''' <summary>
    ''' Same colour switching, applied to btnSizeCancel.
    ''' </summary>
    Private Sub btnSizeCancel_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSizeCancel.EnabledChanged
        Try
            Dim coloractive As Color = ColorTranslator.FromHtml(My.Resources.Resource.FormGreyButtonColor)
            Dim colordisable As Color = ColorTranslator.FromHtml(My.Resources.Resource.FormGreyButtonColorDisable)
            If (sender.enabled = False) Then
                btnSizeCancel.ForeColor = Color.White
                btnSizeCancel.BackColor = colordisable
            Else
                btnSizeCancel.ForeColor = Color.White
                btnSizeCancel.BackColor = coloractive
            End If
        Catch ex As Exception
            LogException(ex, "frmImageEditor.btnSelectTitleColor_EnabledChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Draws a centred "Cancel" caption in the same way as the crop Cancel button.
    ''' </summary>
    Private Sub btnSizeCancel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles btnSizeCancel.Paint
        Try
            Dim b, br, sf
            b = CType(sender, Button)
            br = New SolidBrush(b.ForeColor)
            sf = New StringFormat()
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Center
            btnSizeCancel.Text = String.Empty
            e.Graphics.DrawString("Cancel", b.Font, br, New RectangleF(0, 0, b.Width, b.Height), sf)
            br.Dispose()
            sf.Dispose()
        Catch ex As Exception
            LogException(ex, "frmImageEditor.btnSelectTitleColor_Paint")
        End Try
    End Sub
#End Region

    '''[   SHOWUP FORM USERCONTROL FRMIMAGEDITOR  ]
    Private Sub frmImageEditor_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, pnlTitlebg.MouseDown, lblTitle.MouseDown
        Try
            ' Cursor.Position and the form's Location are both screen coordinates, so the
            ' difference is the grab point inside the form. Example: cursor (500,300) and form
            ' (420,280) give offsets 80 and 20.
            _xDifference = Windows.Forms.Cursor.Position.X - Me.Location.X
            _yDifference = Windows.Forms.Cursor.Position.Y - Me.Location.Y
            _mouseDown = True
        Catch ex As Exception
            LogException(ex, "frmImageEditor.frmImageEditor_MouseDown")
        End Try

    End Sub

    Private Sub frmImageEditor_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseMove, pnlTitlebg.MouseMove, Me.MouseMove
        Try
            ' The form moves only between a MouseDown and a MouseUp; plain hovering changes
            ' nothing.
            If _mouseDown Then
                ' Subtracting the stored offsets keeps the grab point under the cursor; with
                ' offsets 80 and 20, a cursor at (600,350) puts the form at (520,330).
                Dim pntPoint As New Point(Windows.Forms.Cursor.Position.X - _xDifference, Windows.Forms.Cursor.Position.Y - _yDifference)
                Me.Location = pntPoint
            End If
        Catch ex As Exception
            LogException(ex, "frmImageEditor.frmImageEditor_MouseMove")
        End Try
    End Sub
    Private Sub frmImageEditor_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, pnlTitlebg.MouseUp, lblTitle.MouseUp
        ' Clearing the flag ends the drag; later MouseMove events leave the form where it is.
        _mouseDown = False
    End Sub
    Private Sub frmImageEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Escape Then
                ' DialogResult is set before Close, so a caller that opened the form with
                ' ShowDialog receives Cancel.
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            End If
        Catch ex As Exception
            LogException(ex, "frmImageEditor.frmImageEditor_KeyDown")
        End Try
    End Sub
End Class
