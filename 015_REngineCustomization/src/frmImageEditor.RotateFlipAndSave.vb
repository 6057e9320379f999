' Handles the editor form's rotate, flip, undo, redo, help, save and cancel buttons. Rotate and
' flip each build a new picture from the one in cropPictureBox, record the before and after images
' in a new command object and push it on UndoStack for Undo and Redo. Each edit also clears the
' crop preview box. Because of that, Save writes the whole main picture unless a crop preview is
' present, in which case it writes the preview at the size typed in the selection boxes. SavePhoto
' redraws the chosen image onto a transparent 32-bit bitmap and writes it as PNG, and a successful
' save closes the form with OK.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Partial Public Class frmImageEditor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns the picture a quarter turn clockwise. It moves the four corners so the centre is the
    ''' origin, rotates them, and shifts them back so the smallest coordinate is zero. It then draws
    ''' the picture onto a new bitmap through the first three corners.
    ''' </summary>
    Private Sub btnRotateClockwise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRotateClockwise.Click
        Dim originalBM, rotatedBM As Bitmap
        Dim pts() As PointF
        Dim cx, cy, theta, X, Y, Dx, Dy As Single
        Dim gr_dest As Graphics
        Dim i As Long
        Dim width, height As Single
        Try
            ' New Bitmap(Image) makes a separate copy to draw from, so the displayed image is not
            ' read while it is being replaced.
            originalBM = New Bitmap(cropPictureBox.Image)
            width = originalBM.Width - 0
            height = originalBM.Height - 0
            ' Holds the corners in source order: upper-left, upper-right, lower-left, lower-right.
            ' DrawImage later relies on that order for the first three.
            pts = New PointF(3) {New PointF(0, 0), New PointF(width, 0), New PointF(0, height), New PointF(width, height)}
            cx = width / 2
            cy = height / 2
            ' Shows this button's active icon and resets every other tool button to its normal
            ' icon. Each handler below repeats the pattern for its own button.
            btnRotateClockwise.Image = My.Resources.Resource.img_editor_rotateright_active
            btnCropImage.Image = My.Resources.Resource.img_editor_crop
            btnSizeImage.Image = My.Resources.Resource.img_editor_size
            btnRotateCounterClockwise.Image = My.Resources.Resource.img_editor_rotateleft
            btnFlipVertical.Image = My.Resources.Resource.img_editor_fliphor
            btnFlipHorizontal.Image = My.Resources.Resource.img_editor_flipver
            btnRedo.Image = My.Resources.Resource.img_editor_redo
            btnUndo.Image = My.Resources.Resource.img_editor_undo
            btnHelp.Image = My.Resources.Resource.img_editor_help
            ' Clearing CroppedImagePicBox matters to btnSave_Click. With no preview image, Save
            ' writes the whole rotated picture at its own size.
            grpDescription.Visible = False
            grpImagePreview.Visible = False
            CroppedImagePicBox.Image = Nothing
            ' A click is the user's own edit, not an undo or redo, so the change is marked below.
            gblnUndoRedoFlag = False
            txtSelectionWidth.Text = 0
            txtSelectionHeight.Text = 0
            ' A fresh command per click, so each rotation is its own undo step. It is pushed on
            ' UndoStack only after the new layout is recorded.
            gObjRotateObject = New RotateImageCommand
            gObjRotateObject.TargetObject = Me
            gObjRotateObject.RotateClockWise = True
            ' The clone keeps the pre-rotation picture for the command, separate from the bitmap
            ' that is about to be replaced.
            gObjRotateObject.OriginalImage = CType(cropPictureBox.Image.Clone, Image)

            ' Translate by -cx, -cy.
            For i = 0 To 3
                ' PointF keeps the half-pixel centre offset of an odd width or height.
                pts(i).X = pts(i).X - cx
                pts(i).Y = pts(i).Y - cy
            Next i

            ' Rotate by theta.
            theta = CSng(270 * Math.PI / 180.0)
            Dy = CSng(Math.Sin(theta))
            Dx = CSng(Math.Cos(theta))
            For i = 0 To 3
                X = pts(i).X
                Y = pts(i).Y
                ' The tiny cosine left over from the single-precision 270-degree angle is rounded
                ' away where the bitmap is sized.
                pts(i).X = X * Dx + Y * Dy
                pts(i).Y = -X * Dy + Y * Dx
            Next i

            ' Translate so X >= 0 and Y >= 0 for all corners.
            X = pts(0).X
            Y = pts(0).Y
            For i = 1 To 3
                If X > pts(i).X Then X = pts(i).X
                If Y > pts(i).Y Then Y = pts(i).Y
            Next i
            For i = 0 To 3
                pts(i).X = pts(i).X - X
                pts(i).Y = pts(i).Y - Y
            Next i

            'Get the target Bitmap
            'Return the part of image thats inside
            rotatedBM = New Bitmap(CInt(-2.0 * X), CInt(-2.0 * Y))

            'Draw using our favorite Graphics object.
            gr_dest = Graphics.FromImage(rotatedBM)
            ' DrawImage with a point array takes exactly three points, the destination of the
            ' source's upper-left, upper-right and lower-left corners. The fourth corner is
            ' implied and is dropped here.
            ReDim Preserve pts(2)
            ' In the example, the source's upper-left lands at (300,0), the top-right of the new
            ' bitmap, and its upper-right lands at (300,400). That places the picture's top edge
            ' down the right side.
            gr_dest.DrawImage(originalBM, pts)
            gr_dest.Dispose()
            originalBM.Dispose()
            cropPictureBox.Image = rotatedBM
            ' NewImage is the very bitmap now shown, not a copy.
            gObjRotateObject.NewImage = cropPictureBox.Image
            ' The exact 480x310 and 310x480 boxes are swapped with the form resized, and both
            ' layouts are recorded in the command.
            If cropPictureBox.Width = 480 And cropPictureBox.Height = 310 Then
                cropPictureBox.Size = New System.Drawing.Size(310, 480)
                cropPictureBox.Location = New Point(97, 68)
                Me.Size = New System.Drawing.Size(728, 595)
                gObjRotateObject.OriginalImageSize = New System.Drawing.Size(480, 310)
                gObjRotateObject.OriginalImageLocation = New Point(12, 68)
                gObjRotateObject.OriginalFormSize = New System.Drawing.Size(728, 460)
                gObjRotateObject.NewImageSize = New System.Drawing.Size(310, 480)
                gObjRotateObject.NewImageLocation = New Point(97, 68)
                gObjRotateObject.NewFormSize = New System.Drawing.Size(728, 595)
            ElseIf cropPictureBox.Width = 310 And cropPictureBox.Height = 480 Then
                cropPictureBox.Size = New System.Drawing.Size(480, 310)
                cropPictureBox.Location = New Point(12, 68)
                Me.Size = New System.Drawing.Size(728, 460)
                gObjRotateObject.OriginalImageSize = New System.Drawing.Size(310, 480)
                gObjRotateObject.OriginalImageLocation = New Point(97, 68)
                gObjRotateObject.OriginalFormSize = New System.Drawing.Size(728, 595)
                gObjRotateObject.NewImageSize = New System.Drawing.Size(480, 310)
                gObjRotateObject.NewImageLocation = New Point(12, 68)
                gObjRotateObject.NewFormSize = New System.Drawing.Size(728, 460)
            Else
                ' Any other box turns with the picture about its own centre, so the picture is not
                ' stretched across the box of the old orientation, and the form keeps its size.
                gObjRotateObject.OriginalImageSize = cropPictureBox.Size
                gObjRotateObject.OriginalImageLocation = cropPictureBox.Location
                gObjRotateObject.OriginalFormSize = Me.Size
                ' Location is computed from the old width and height before the size is swapped,
                ' so this order must stay. A 200x100 box at (10,20) moves to (60,-30) and becomes
                ' 100x200, keeping its centre at (110,70). The \ operator drops any odd half
                ' pixel.
                cropPictureBox.Location = New Point(cropPictureBox.Left + (cropPictureBox.Width - cropPictureBox.Height) \ 2, cropPictureBox.Top + (cropPictureBox.Height - cropPictureBox.Width) \ 2)
                cropPictureBox.Size = New System.Drawing.Size(cropPictureBox.Height, cropPictureBox.Width)
                gObjRotateObject.NewImageSize = cropPictureBox.Size
                gObjRotateObject.NewImageLocation = cropPictureBox.Location
                gObjRotateObject.NewFormSize = Me.Size
            End If

            UndoStack.Push(gObjRotateObject)
            btnUndo.Enabled = True
            ' A cross cursor left on the picture box is put back to the default after the edit.
            If cropPictureBox.Cursor = System.Windows.Forms.Cursors.Cross Then
                cropPictureBox.Cursor = System.Windows.Forms.Cursors.Default
            End If
            If gblnUndoRedoFlag = False Then
                mblnChangedFlag = True
            End If
            ' Any successful rotation gives something to save.
            btnSave.Enabled = True

        Catch ex As Exception
            ' A failure stops the rotation where it occurred. Icon and preview changes already
            ' made stay, and nothing is pushed on UndoStack if the failure comes before the push.
            LogException(ex, "frmImageEditor.btnRotateClockwise_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the picture top to bottom and records the change as a FlipImageCommand for undo.
    ''' </summary>
    Private Sub btnFlipVertical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFlipVertical.Click
        Dim originalverticalBM As Image
        Try
            ' RotateFlip changes an image in place, so the flip is done on this clone. A second
            ' clone is kept as the command's original image.
            originalverticalBM = CType(cropPictureBox.Image.Clone, Image)

            grpDescription.Visible = False
            grpImagePreview.Visible = False
            CroppedImagePicBox.Image = Nothing
            ' A click is the user's own edit, not an undo or redo, so the change is marked below.
            gblnUndoRedoFlag = False
            txtSelectionWidth.Text = 0
            txtSelectionHeight.Text = 0

            btnFlipVertical.Image = My.Resources.Resource.img_editor_fliphor_active
            btnSizeImage.Image = My.Resources.Resource.img_editor_size
            btnCropImage.Image = My.Resources.Resource.img_editor_crop
            btnRotateCounterClockwise.Image = My.Resources.Resource.img_editor_rotateleft
            btnRotateClockwise.Image = My.Resources.Resource.img_editor_rotateright
            btnFlipHorizontal.Image = My.Resources.Resource.img_editor_flipver
            btnRedo.Image = My.Resources.Resource.img_editor_redo
            btnUndo.Image = My.Resources.Resource.img_editor_undo
            btnHelp.Image = My.Resources.Resource.img_editor_help

            gObjFlipObject = New FlipImageCommand
            gObjFlipObject.TargetObject = Me
            gObjFlipObject.FlippedVertically = True
            gObjFlipObject.OriginalImage = CType(cropPictureBox.Image.Clone, Image)

            'Get flipped vertically image
            originalverticalBM.RotateFlip(RotateFlipType.RotateNoneFlipY)
            'Set flipped vertically image to Image editor's Picture box
            cropPictureBox.Image = originalverticalBM
            ' The command holds the same image object that the picture box now displays.
            gObjFlipObject.NewVerticalImage = cropPictureBox.Image

            UndoStack.Push(gObjFlipObject)
            btnUndo.Enabled = True
            If cropPictureBox.Cursor = System.Windows.Forms.Cursors.Cross Then
                cropPictureBox.Cursor = System.Windows.Forms.Cursors.Default
            End If
            If gblnUndoRedoFlag = False Then
                mblnChangedFlag = True
            End If
            btnSave.Enabled = True

        Catch ex As Exception
            LogException(ex, "frmImageEditor.btnFlipVertical_Click")
        End Try
    End Sub


    ''' <summary>
    ''' Mirrors the picture left to right. The steps match the vertical flip, except that
    ''' RotateNoneFlipX is used and the result is stored as NewHorizontalImage.
    ''' </summary>
    Private Sub btnFlipHorizontal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFlipHorizontal.Click
        Dim originalhorizontalBM As Image
        Try
            originalhorizontalBM = CType(cropPictureBox.Image.Clone, Image)

            grpDescription.Visible = False
            grpImagePreview.Visible = False
            CroppedImagePicBox.Image = Nothing
            ' A click is the user's own edit, not an undo or redo, so the change is marked below.
            gblnUndoRedoFlag = False
            txtSelectionWidth.Text = 0
            txtSelectionHeight.Text = 0

            btnFlipHorizontal.Image = My.Resources.Resource.img_editor_flipver_active
            btnSizeImage.Image = My.Resources.Resource.img_editor_size
            btnCropImage.Image = My.Resources.Resource.img_editor_crop
            btnRotateCounterClockwise.Image = My.Resources.Resource.img_editor_rotateleft
            btnRotateClockwise.Image = My.Resources.Resource.img_editor_rotateright
            btnFlipVertical.Image = My.Resources.Resource.img_editor_fliphor
            btnRedo.Image = My.Resources.Resource.img_editor_redo
            btnUndo.Image = My.Resources.Resource.img_editor_undo
            btnHelp.Image = My.Resources.Resource.img_editor_help

            gObjFlipObject = New FlipImageCommand
            gObjFlipObject.TargetObject = Me
            gObjFlipObject.FlippedHorizontally = True
            gObjFlipObject.OriginalImage = CType(cropPictureBox.Image.Clone, Image)
            'Get flipped horizontally image
            originalhorizontalBM.RotateFlip(RotateFlipType.RotateNoneFlipX)
            'Set flipped horizontally image to Image editor's Picture box
            cropPictureBox.Image = originalhorizontalBM
            gObjFlipObject.NewHorizontalImage = cropPictureBox.Image
            UndoStack.Push(gObjFlipObject)
            btnUndo.Enabled = True
            If cropPictureBox.Cursor = System.Windows.Forms.Cursors.Cross Then
                cropPictureBox.Cursor = System.Windows.Forms.Cursors.Default
            End If
            If gblnUndoRedoFlag = False Then
                mblnChangedFlag = True
            End If
            btnSave.Enabled = True

        Catch ex As Exception
            LogException(ex, "frmImageEditor.btnFlipHorizontal_Click")
        End Try
    End Sub

    Private Sub btnUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUndo.Click
        Try
            ' Undo runs before the icons change, so if it throws, the icons keep their previous
            ' state.
            Undo()
            btnUndo.Image = My.Resources.Resource.img_editor_undo_active
            btnSizeImage.Image = My.Resources.Resource.img_editor_size
            btnCropImage.Image = My.Resources.Resource.img_editor_crop
            btnRotateCounterClockwise.Image = My.Resources.Resource.img_editor_rotateleft
            btnRotateClockwise.Image = My.Resources.Resource.img_editor_rotateright
            btnFlipVertical.Image = My.Resources.Resource.img_editor_fliphor
            btnFlipHorizontal.Image = My.Resources.Resource.img_editor_flipver
            btnRedo.Image = My.Resources.Resource.img_editor_redo
            btnHelp.Image = My.Resources.Resource.img_editor_help
        Catch ex As Exception
            LogException(ex, "frmImageEditor.btnUndo_Click")
        End Try

    End Sub

    Private Sub btnRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRedo.Click
        Try
            ' Redo runs first for the same reason, and any failure is logged without changing
            ' icons.
            Redo()
            btnRedo.Image = My.Resources.Resource.img_editor_redo_active
            btnSizeImage.Image = My.Resources.Resource.img_editor_size
            btnCropImage.Image = My.Resources.Resource.img_editor_crop
            btnRotateCounterClockwise.Image = My.Resources.Resource.img_editor_rotateleft
            btnRotateClockwise.Image = My.Resources.Resource.img_editor_rotateright
            btnFlipVertical.Image = My.Resources.Resource.img_editor_fliphor
            btnFlipHorizontal.Image = My.Resources.Resource.img_editor_flipver
            btnUndo.Image = My.Resources.Resource.img_editor_undo
            btnHelp.Image = My.Resources.Resource.img_editor_help
        Catch ex As Exception
            LogException(ex, "frmImageEditor.btnRedo_Click")
        End Try
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Try
            btnHelp.Image = My.Resources.Resource.img_editor_help_active
            btnSizeImage.Image = My.Resources.Resource.img_editor_size
            btnCropImage.Image = My.Resources.Resource.img_editor_crop
            btnRotateCounterClockwise.Image = My.Resources.Resource.img_editor_rotateleft
            btnRotateClockwise.Image = My.Resources.Resource.img_editor_rotateright
            btnFlipVertical.Image = My.Resources.Resource.img_editor_fliphor
            btnFlipHorizontal.Image = My.Resources.Resource.img_editor_flipver
            btnRedo.Image = My.Resources.Resource.img_editor_redo
            btnUndo.Image = My.Resources.Resource.img_editor_undo
            ' Sets the keyword that the help provider opens for this form, then immediately shows
            ' the same topic from the help file named by HelpNamespace.
            Help_ImageEditor.SetHelpKeyword(Me, "ImageEditor.htm")
            System.Windows.Forms.Help.ShowHelp(Me, Help_ImageEditor.HelpNamespace, HelpNavigator.Topic, "ImageEditor.htm")
        Catch ex As Exception
            LogException(ex, "frmImageEditor.btnHelp_Click")
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Dim sfdialog As SaveFileDialog = New SaveFileDialog()
        Dim height As Integer
        Dim width As Integer
        Try

            ' FilterIndex is one-based, so PNG is the filter selected when the dialog opens.
            sfdialog.Filter = "PNG files (*.png)|*.png|All files (*.*)|*.*"
            sfdialog.FilterIndex = 1
            ' RestoreDirectory puts the process's current directory back after the dialog closes.
            sfdialog.RestoreDirectory = True

            If sfdialog.ShowDialog() = DialogResult.OK Then
                CroppedFileName = sfdialog.FileName
                Dim img As Image = CroppedImagePicBox.Image
                ' The preview box is empty after any rotate or flip. In that case the whole main
                ' picture is saved at its own pixel size.
                If img Is Nothing Then
                    img = cropPictureBox.Image
                    width = img.Width
                    height = img.Height
                Else
                    ' The selection boxes hold text that is converted to Integer implicitly.
                    ' Non-numeric text throws, and the Catch below logs it without closing the
                    ' form.
                    width = txtSelectionWidth.Text
                    height = txtSelectionHeight.Text
                End If
                ' Setting DialogResult on a form shown with ShowDialog closes it. None keeps it
                ' open after a cancelled file dialog or a failed save.
                If SavePhoto(img, CroppedFileName, width, height) Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.None
                End If
            Else
                Me.DialogResult = Windows.Forms.DialogResult.None
            End If
        Catch ex As Exception
            LogException(ex, "frmImageEditor.btnSave_Click")
        End Try

    End Sub

#Region "Helpers"


    ''' <summary>
    ''' Returns True after writing dest as PNG, scaled to width by height. On any exception it logs
    ''' and falls off the end, returning False. On success it disposes src, so callers must not draw
    ''' that image again. A zero or negative size makes the Bitmap constructor throw, which yields
    ''' False.
    ''' </summary>
    Public Function SavePhoto(ByVal src As Image, ByVal dest As String, ByVal width As Integer, ByVal height As Integer) As Boolean
        Try

            Dim source As Image = src
            ' Premultiplied 32-bit ARGB with a transparent clear means any area the drawing does
            ' not cover stays transparent in the PNG.
            Using b As New Bitmap(width, height, PixelFormat.Format32bppPArgb)
                Dim rec As System.Drawing.Rectangle = New Rectangle(0, 0, width, b.Height)
                Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(b)
                    g.SmoothingMode = SmoothingMode.HighQuality
                    g.CompositingQuality = CompositingQuality.HighQuality
                    g.InterpolationMode = InterpolationMode.High
                    g.Clear(Color.Transparent)
                    ' Draws the full source rectangle scaled into rec. A 400x300 source saved at
                    ' 200x150 is scaled down by half in each direction.
                    g.DrawImage(source, rec, 0, 0, source.Width, source.Height, GraphicsUnit.Pixel)
                End Using
                b.Save(dest, ImageFormat.Png)
            End Using
            source.Dispose()
            Return True

        Catch ex As Exception

            LogException(ex, "frmImageEditor.SavePhoto")

        End Try
    End Function


#End Region

    Private Sub btnCancel_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Setting Cancel tells the caller of ShowDialog that nothing was saved. Close then
        ' dismisses the form.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


End Class
