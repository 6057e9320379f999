' Loads a picture file into a form's picture box and lets the user scale it, select an area to
' crop and rotate it counterclockwise. Load fits the box to the picture, empties the undo and redo
' stacks and enters size mode through btnSizeImage_Click. btnCropImage_Click switches the box
' cursor to a cross, and only then do left-button drags in MouseMove draw a selection rectangle
' and fill the preview box. Scale and rotate each store the old and new image in a command object
' pushed on UndoStack; rotate also stores the box and form geometry. Both then set
' mblnChangedFlag. Apart from MouseUp, each handler catches any exception and passes it to
' LogException tagged with its own name.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Partial Public Class frmImageEditor
    Inherits System.Windows.Forms.Form

#Region "Private member used to implement propery"

#End Region

    ''' <summary>
    ''' Styles the form from colour strings in the resources. Then, when a file name is set, it
    ''' loads the picture, fits the box to it and starts a fresh editing session with empty undo and
    ''' redo stacks.
    ''' </summary>
    Private Sub frmImageEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strPath As String
        Dim clrFormBackColor As Color
        Dim clrFormButtonColor As Color
        Dim clrGreyButtonColor As Color
        Dim clrGreyButtonColorDisable As Color
        Dim clrButtonMouseOver As Color
        Dim clrTitleColor As Color

        'Create path to selected image
        ' Image.FromFile reads no backslash path under Mono, so the separators are the platform's.
        strPath = (mgstrPicturePath & FileName).Replace("\"c, IO.Path.DirectorySeparatorChar)

        'get colors for the main form from resource file
        clrFormBackColor = ColorTranslator.FromHtml(My.Resources.Resource.FormBackColor)
        clrFormButtonColor = ColorTranslator.FromHtml(My.Resources.Resource.FormButtonColor)
        clrGreyButtonColor = ColorTranslator.FromHtml(My.Resources.Resource.FormGreyButtonColor)
        clrGreyButtonColorDisable = ColorTranslator.FromHtml(My.Resources.Resource.FormGreyButtonColorDisable)
        clrTitleColor = ColorTranslator.FromHtml(My.Resources.Resource.FormTitleColor)
        clrButtonMouseOver = ColorTranslator.FromHtml(My.Resources.Resource.FormButtonMouseOverColor)

        ' The colour conversions above run before this Try, so a resource string that FromHtml
        ' cannot parse escapes this handler's catch.
        Try

            Me.BackColor = clrFormBackColor
            Me.pnlTitlebg.BackColor = clrTitleColor
            Me.pnlTitlebg.BackgroundImage = My.Resources.Resource.publish_screen_topbar
            Me.btnSave.BackColor = clrFormButtonColor
            Me.btnSave.BackgroundImage = My.Resources.Resource.Button_gradient
            Me.btnSave.FlatAppearance.MouseDownBackColor = clrButtonMouseOver
            Me.btnSave.FlatAppearance.MouseOverBackColor = clrButtonMouseOver
            Me.btnCancel.BackColor = clrFormButtonColor
            Me.btnCancel.BackgroundImage = My.Resources.Resource.Button_gradient
            Me.btnCancel.FlatAppearance.MouseDownBackColor = clrButtonMouseOver
            Me.btnCancel.FlatAppearance.MouseOverBackColor = clrButtonMouseOver
            Me.btnScale.BackColor = clrGreyButtonColor
            Me.btnScale.BackgroundImage = My.Resources.Resource.Button_gradient
            Me.btnSizeCancel.BackColor = clrGreyButtonColor
            Me.btnSizeCancel.BackgroundImage = My.Resources.Resource.Button_gradient
            Me.btnCropScale.BackColor = clrGreyButtonColorDisable
            Me.btnCropScale.BackgroundImage = My.Resources.Resource.Button_gradient
            Me.btnCropCancel.BackColor = clrGreyButtonColorDisable
            Me.btnCropCancel.BackgroundImage = My.Resources.Resource.Button_gradient
            ' Set Label
            Me.lblImageName.Text = FileName
            gsHelpFileName = "Raptivity.chm"
            Me.Help_ImageEditor.HelpNamespace = INIManager.ApplicationInstallPath & "\Help\" & gsHelpFileName
            ' strPath was built before this check; in VB, concatenating Nothing gives an empty
            ' string, so that line does not fail when no file is named.
            If FileName IsNot Nothing Then

                'Load selected image in the page
                cropPictureBox.Image = Image.FromFile(strPath)
                ' originalBitmap is a new bitmap copied from the loaded picture, and its size
                ' picks the box layout below.
                originalBitmap = New Bitmap(cropPictureBox.Image)
                ' condition to set the picturebox width & height
                If originalBitmap.Width < 715 And originalBitmap.Height > 500 Then
                    cropPictureBox.Width = originalBitmap.Width
                    cropPictureBox.Height = 500
                    cropPictureBox.Location = New Point(CInt(((715 - originalBitmap.Width) / 2)), 0)
                ElseIf originalBitmap.Width > 715 And originalBitmap.Height < 500 Then
                    cropPictureBox.Height = originalBitmap.Height
                    cropPictureBox.Width = 715
                    cropPictureBox.Location = New Point(0, CInt(((500 - originalBitmap.Height) / 2)))
                ElseIf originalBitmap.Width > 715 Or originalBitmap.Height > 500 Then
                    cropPictureBox.Width = 529
                    cropPictureBox.Height = 420
                    cropPictureBox.Location = New Point(0, 0)
                Else
                    cropPictureBox.Width = originalBitmap.Width
                    cropPictureBox.Height = originalBitmap.Height
                    cropPictureBox.Location = New Point(CInt(((523 - originalBitmap.Width) / 2)), CInt(((416 - originalBitmap.Height) / 2)))
                End If
                ' Both pairs hold the picture's own pixel size, not the box size set above.
                mintOriginalHeight = cropPictureBox.Image.Height
                mintOriginalWidth = cropPictureBox.Image.Width


                originalHeight = Me.cropPictureBox.Image.Height
                originalWidth = Me.cropPictureBox.Image.Width


                ' The size fields start at the picture's size, and btnScale_Click reads them as
                ' the target size.
                Me.txtWidth.Text = cropPictureBox.Image.Width
                Me.txtHeight.Text = cropPictureBox.Image.Height
                ' Clearing both stacks means undo cannot step back past the picture just loaded.
                UndoStack.DeleteStack()
                RedoStack.DeleteStack()
                ' The size button's handler puts the form in size mode with the default cursor, so
                ' MouseMove draws no selection until crop mode is chosen.
                btnSizeImage_Click(sender, e)

            End If

        Catch ex As Exception
            ' When the picture fails to load, the layout, size fields and stack clearing are
            ' skipped, but the styling above is already applied.
            LogException(ex, "frmImageEditor.frmImageEditor_Load")
        End Try
    End Sub


    ''' <summary>
    ''' Only a left press starts a selection, setting both corners to the press point and making a
    ''' new blue pen. Any press clears the old selection size and the preview. Refresh also erases
    ''' the rectangle last drawn on the box, because that rectangle was painted through
    ''' CreateGraphics and does not survive a repaint.
    ''' </summary>
    Private Sub cropPictureBox_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cropPictureBox.MouseDown
        Try
            If (e.Button = Windows.Forms.MouseButtons.Left) Then
                cropPen = New Pen(Color.Blue, 1.0F)
                cropPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                cropX1 = e.X
                cropY1 = e.Y
                cropX2 = e.X
                cropY2 = e.Y
            End If
            Me.txtSelectionWidth.Text = 0
            Me.txtSelectionHeight.Text = 0
            cropWidth = 0
            cropHeight = 0
            CroppedImagePicBox.Image = Nothing
            cropPictureBox.Refresh()
        Catch ex As Exception
            LogException(ex, "frmImageEditor.cropPictureBox_MouseDown")
        End Try
    End Sub

    ''' <summary>
    ''' Draws the drag rectangle and fills the preview with the selected area, but only while the
    ''' left button is held in crop mode (cross cursor). Coordinates are the box's, and sourceBitmap
    ''' is the picture rescaled to the box size, so the crop is taken from the picture as shown in
    ''' the box.
    ''' </summary>
    Private Sub cropPictureBox_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cropPictureBox.MouseMove
        Dim cropRectangle As Rectangle
        Dim sourceBitmap As Bitmap
        Try
            If (cropPictureBox.Image Is Nothing) Then Exit Sub
            ' A fresh box-sized copy is made on every move, even with no button held, and is
            ' disposed in Finally.
            sourceBitmap = New Bitmap(cropPictureBox.Image, cropPictureBox.Width, cropPictureBox.Height)
            If (e.Button = Windows.Forms.MouseButtons.Left And _
                cropPictureBox.Cursor = Cursors.Cross) Then
                ' Refresh erases the rectangle drawn on the previous move before the new one is
                ' painted.
                cropPictureBox.Refresh()
                cropX2 = e.X
                cropY2 = e.Y
                cropWidth = (Math.Abs(cropX2 - cropX1))
                cropHeight = (Math.Abs(cropY2 - cropY1))
                ' Taking the Min of the two corners lets a drag go in any direction: pressing at
                ' (100,80) and moving to (40,50) gives a rectangle at (40,50), 60 wide and 30
                ' high.
                cropRectangle = New Rectangle(Math.Min(cropX1, cropX2), Math.Min(cropY1, cropY2), cropWidth, cropHeight)
                Me.txtSelectionWidth.Text = cropWidth
                Me.txtSelectionHeight.Text = cropHeight
                ' Any drag in crop mode enables the crop buttons that btnCropImage_Click disabled.
                btnCropScale.Enabled = True
                btnCropCancel.Enabled = True
                Using boxGraphics As Graphics = cropPictureBox.CreateGraphics()
                    boxGraphics.DrawRectangle(cropPen, Math.Min(cropX1, cropX2), Math.Min(cropY1, cropY2), cropWidth, cropHeight)
                End Using

                ' A zero width or height would make the Bitmap constructor throw, so a drag that
                ' has not moved both horizontally and vertically stops here.
                If (cropWidth < 1 Or cropHeight < 1) Then Exit Sub
                cropBitmap = New Bitmap(cropWidth, cropHeight)
                Dim g1 As Graphics
                g1 = Graphics.FromImage(cropBitmap)
                g1.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                g1.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                g1.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
                g1.CompositingQuality = Drawing.Drawing2D.CompositingQuality.HighQuality
                ' Copies the selected part of the box-sized bitmap, unscaled, to the top-left of
                ' cropBitmap.
                g1.DrawImage(sourceBitmap, 0, 0, cropRectangle, GraphicsUnit.Pixel)
                g1.Dispose()
                ' The old preview is disposed only after the new one is assigned, so the preview
                ' box never shows a disposed image.
                Dim previousPreview As Image = CroppedImagePicBox.Image
                CroppedImagePicBox.Image = cropBitmap
                If previousPreview IsNot Nothing Then previousPreview.Dispose()
            End If
        Catch ex As Exception
            LogException(ex, "frmImageEditor.cropPictureBox_MouseMove")
        Finally
            If sourceBitmap IsNot Nothing Then sourceBitmap.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' Ends a drag by resetting the form's cursor, not the box's, so crop mode stays on. Save
    ''' becomes available after any mouse release on the box.
    ''' </summary>
    Private Sub cropPictureBox_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cropPictureBox.MouseUp

        Cursor = Cursors.Default
        btnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Resizes the picture to the width and height typed in the size fields and records the change
    ''' as a ScaleImageCommand on UndoStack. If CInt cannot convert the text, or the Bitmap
    ''' constructor rejects the size, for example a zero, the handler throws and logs. The shown
    ''' picture then stays as it was.
    ''' </summary>
    Private Sub btnScale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScale.Click
        Try

            Dim objbmp1 As Bitmap
            Dim objImage1 As Bitmap
            Dim objgraph As Graphics
            ' A click is the user's own edit, not an undo or redo, so the change is marked below.
            gblnUndoRedoFlag = False
            gObjScaleObject = New ScaleImageCommand

            gObjScaleObject.TargetObject = Me
            ' The command keeps a clone of the current picture, separate from the bitmap the box
            ' shows after scaling.
            gObjScaleObject.OriginalImage = CType(Me.cropPictureBox.Image.Clone(), Image)
            gObjScaleObject.OriginalImageWidth = Me.cropPictureBox.Image.Width
            gObjScaleObject.OriginalImageHeight = Me.cropPictureBox.Image.Height

            objImage1 = New Bitmap(cropPictureBox.Image)
            objbmp1 = New Bitmap(CInt(Me.txtWidth.Text), CInt(Me.txtHeight.Text))

            objgraph = Graphics.FromImage(objbmp1)
            ' The destination rectangle is one pixel larger than objbmp1 on the right and bottom.
            ' The excess falls outside the bitmap and is clipped.
            objgraph.DrawImage(objImage1, 0, 0, objbmp1.Width + 1, objbmp1.Height + 1)
            objgraph.Dispose()
            objImage1.Dispose()
            cropPictureBox.Image = objbmp1
            mintOriginalHeight = CInt(Me.txtHeight.Text)
            mintOriginalWidth = CInt(Me.txtWidth.Text)
            ' The same box layout rules as in Load apply to the new size; for example, scaling to
            ' 800x300 gives a 715x300 box at (0,100).
            If objbmp1.Width < 715 And objbmp1.Height > 500 Then
                cropPictureBox.Width = objbmp1.Width
                cropPictureBox.Height = 500
                cropPictureBox.Location = New Point(CInt(((715 - objbmp1.Width) / 2)), 0)
            ElseIf objbmp1.Width > 715 And objbmp1.Height < 500 Then
                cropPictureBox.Height = objbmp1.Height
                cropPictureBox.Width = 715
                cropPictureBox.Location = New Point(0, CInt(((500 - objbmp1.Height) / 2)))
            ElseIf objbmp1.Width > 715 Or objbmp1.Height > 500 Then

                cropPictureBox.Width = 529
                cropPictureBox.Height = 420
                cropPictureBox.Location = New Point(0, 0)
            Else
                cropPictureBox.Width = objbmp1.Width
                cropPictureBox.Height = objbmp1.Height

                cropPictureBox.Location = New Point(CInt(((523 - objbmp1.Width) / 2)), CInt(((416 - objbmp1.Height) / 2)))
            End If
            gObjScaleObject.NewImage = Me.cropPictureBox.Image
            gObjScaleObject.NewImageWidth = CInt(Me.txtWidth.Text)
            gObjScaleObject.NewImageHeight = CInt(Me.txtHeight.Text)
            ' The selection fields mirror the new size.
            Me.txtSelectionWidth.Text = txtWidth.Text
            Me.txtSelectionHeight.Text = txtHeight.Text

            UndoStack.Push(gObjScaleObject)
            Me.btnScale.Enabled = False
            Me.btnUndo.Enabled = True
            Me.btnSave.Enabled = True
            If (gblnUndoRedoFlag = False) Then
                mblnChangedFlag = True
            End If
        Catch ex As Exception
            LogException(ex, "frmImageEditor.btnScale_Click")

        End Try
    End Sub

    ''' <summary>
    ''' Enters crop mode only from the default cursor. A click while already in crop mode just
    ''' refreshes the box, which wipes any rectangle drawn on it. The crop buttons stay disabled
    ''' until MouseMove sees a drag.
    ''' </summary>
    Private Sub btnCropImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCropImage.Click
        Try
            If Me.cropPictureBox.Cursor = Cursors.Default Then
                Me.cropPictureBox.Cursor = Cursors.Cross
                Me.grpImagePreview.Visible = True
                Me.grpDescription.Visible = False
                CroppedImagePicBox.Image = Nothing
                Me.btnCropImage.Image = My.Resources.Resource.img_editor_crop_active
                Me.btnSizeImage.Image = My.Resources.Resource.img_editor_size
                Me.btnRotateCounterClockwise.Image = My.Resources.Resource.img_editor_rotateleft
                Me.btnRotateClockwise.Image = My.Resources.Resource.img_editor_rotateright
                Me.btnFlipVertical.Image = My.Resources.Resource.img_editor_fliphor
                Me.btnFlipHorizontal.Image = My.Resources.Resource.img_editor_flipver
                Me.btnRedo.Image = My.Resources.Resource.img_editor_redo
                Me.btnUndo.Image = My.Resources.Resource.img_editor_undo
                Me.btnHelp.Image = My.Resources.Resource.img_editor_help
                Me.btnCropScale.Enabled = False
                Me.btnCropCancel.Enabled = False
            End If
            cropPictureBox.Refresh()
        Catch ex As Exception
            LogException(ex, "frmImageEditor.btnCropImage_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Leaves crop mode by restoring the default cursor, which MouseMove checks, and shows size
    ''' mode with both the preview and description groups visible. Load calls this handler to set
    ''' the starting mode.
    ''' </summary>
    Private Sub btnSizeImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSizeImage.Click
        Try
            cropPictureBox.Cursor = Cursors.Default
            Me.grpImagePreview.Visible = True
            Me.grpDescription.Visible = True
            CroppedImagePicBox.Image = Nothing
            Me.btnSizeImage.Image = My.Resources.Resource.img_editor_size_active
            Me.btnCropImage.Image = My.Resources.Resource.img_editor_crop
            Me.btnRotateCounterClockwise.Image = My.Resources.Resource.img_editor_rotateleft
            Me.btnRotateClockwise.Image = My.Resources.Resource.img_editor_rotateright
            Me.btnFlipVertical.Image = My.Resources.Resource.img_editor_fliphor
            Me.btnFlipHorizontal.Image = My.Resources.Resource.img_editor_flipver
            Me.btnRedo.Image = My.Resources.Resource.img_editor_redo
            Me.btnUndo.Image = My.Resources.Resource.img_editor_undo
            Me.btnHelp.Image = My.Resources.Resource.img_editor_help
            cropPictureBox.Refresh()
        Catch ex As Exception
            LogException(ex, "frmImageEditor.btnSizeImage_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Turns the picture 90 degrees counterclockwise: it rotates the picture's corners about its
    ''' centre and draws the picture onto three of the mapped corners. It then swaps the box's
    ''' orientation and pushes a RotateImageCommand holding the before and after images and
    ''' geometry.
    ''' </summary>
    Private Sub btnRotateCounterClockwise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRotateCounterClockwise.Click
        Try

            ' These locals hide the same-named originalWidth and originalHeight that Load assigns,
            ' so those values are not changed here.
            Dim originalImage As New Bitmap(cropPictureBox.Image)
            Dim originalWidth As Single = originalImage.Width
            Dim originalHeight As Single = originalImage.Height

            ' Initially define the rectangle to be the
            ' same size as the original image.
            Dim corners(3) As PointF
            ' Corners are PointF values, so Single assignments below are kept unrounded. For an
            ' odd size, for example width 401, the half-pixel centre 200.5 is kept and both
            ' edges land on -200.5 and 200.5.
            corners(0) = New PointF(0, 0)
            corners(1) = New PointF(originalWidth, 0)
            corners(2) = New PointF(0, originalHeight)
            corners(3) = New PointF(originalWidth, originalHeight)

            ' Translate the object to center the rotation at (0, 0). 
            Dim centerX As Single = originalWidth / 2
            Dim centerY As Single = originalHeight / 2

            ' Display the result.
            Me.btnRotateCounterClockwise.Image = My.Resources.Resource.img_editor_rotateleft_active
            Me.btnCropImage.Image = My.Resources.Resource.img_editor_crop
            Me.btnSizeImage.Image = My.Resources.Resource.img_editor_size
            Me.btnRotateClockwise.Image = My.Resources.Resource.img_editor_rotateright
            Me.btnFlipVertical.Image = My.Resources.Resource.img_editor_fliphor
            Me.btnFlipHorizontal.Image = My.Resources.Resource.img_editor_flipver
            Me.btnRedo.Image = My.Resources.Resource.img_editor_redo
            Me.btnUndo.Image = My.Resources.Resource.img_editor_undo
            Me.btnHelp.Image = My.Resources.Resource.img_editor_help
            ' Rotation hides both groups and clears the preview and the selection size fields.
            Me.grpDescription.Visible = False
            Me.grpImagePreview.Visible = False
            CroppedImagePicBox.Image = Nothing
            ' A click is the user's own edit, not an undo or redo, so the change is marked below.
            gblnUndoRedoFlag = False
            Me.txtSelectionWidth.Text = 0
            Me.txtSelectionHeight.Text = 0
            gObjRotateObject = New RotateImageCommand

            gObjRotateObject.TargetObject = Me
            gObjRotateObject.RotateAntiClockWise = True
            gObjRotateObject.OriginalImage = CType(Me.cropPictureBox.Image.Clone(), Image)

            Dim i As Long
            For i = 0 To 3
                corners(i).X -= centerX
                corners(i).Y -= centerY
            Next i

            ' Rotate.Your degrees rotate
            Dim theta As Single
            Dim sin_theta As Single
            Dim cos_theta As Single
            Dim X As Single
            Dim Y As Single
            ' theta is 90 degrees in radians, so (X, Y) becomes (Y, -X). For a 400x300 picture
            ' centred on (0,0), the corners (-200,-150), (200,-150), (-200,150) and (200,150) move
            ' to (-150,200), (-150,-200), (150,200) and (150,-200).
            theta = Single.Parse(90) * Math.PI / 180.0#
            sin_theta = CType(Math.Sin(theta), Single)
            cos_theta = CType(Math.Cos(theta), Single)
            For i = 0 To 3
                X = corners(i).X
                Y = corners(i).Y
                corners(i).X = CType(X * cos_theta + Y * sin_theta, Single)
                corners(i).Y = CType(-X * sin_theta + Y * cos_theta, Single)
            Next i

            ' Translate so X >= 0 and Y >= 0 for all corners.
            Dim xmin As Single = corners(0).X
            Dim ymin As Single = corners(0).Y
            For i = 1 To 3
                If (xmin > corners(i).X) Then xmin = corners(i).X
                If (ymin > corners(i).Y) Then ymin = corners(i).Y
            Next i
            For i = 0 To 3
                corners(i).X -= xmin
                corners(i).Y -= ymin
            Next i

            ' Create the result bitmap.
            Dim bm As Bitmap
            ' Because the corners were centred, -2 times each minimum is the rotated extent: 300
            ' by 400 in the example. CInt rounds away the small error left by the Single cosine of
            ' 90 degrees.
            bm = New Bitmap(CInt(-2 * xmin), CInt(-2 * ymin))

            ' Draw the result onto the output bitmap.
            Dim gr As Graphics
            gr = Graphics.FromImage(bm)
            ' DrawImage with three points maps the source's upper-left, upper-right and lower-left
            ' corners to corners 0, 1 and 2, so the fourth corner is dropped. In the example the
            ' top edge runs from (0,400) up to (0,0), which turns the picture counterclockwise.
            ReDim Preserve corners(2)
            gr.DrawImage(originalImage, corners)
            gr.Dispose()
            originalImage.Dispose()

            cropPictureBox.Image = bm

            gObjRotateObject.NewImage = cropPictureBox.Image
            ' These two exact box sizes swap orientation and resize the form.
            If cropPictureBox.Width = 480 And cropPictureBox.Height = 310 Then
                cropPictureBox.Size = New System.Drawing.Size(310, 480)
                cropPictureBox.Location = New Point(97, 68)
                Me.Size = New System.Drawing.Size(728, 595)
                ' Each branch records the box and form geometry before and after the turn in the
                ' same six properties of the command.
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
                ' Location is moved before Size is swapped, because both lines read the current
                ' Width and Height. A 400x300 box at (61,58) becomes a 300x400 box at (111,8).
                ' Integer division truncates toward zero, so an odd difference such as 101 moves
                ' the box by 50 each way.
                cropPictureBox.Location = New Point(cropPictureBox.Left + (cropPictureBox.Width - cropPictureBox.Height) \ 2, cropPictureBox.Top + (cropPictureBox.Height - cropPictureBox.Width) \ 2)
                cropPictureBox.Size = New System.Drawing.Size(cropPictureBox.Height, cropPictureBox.Width)
                gObjRotateObject.NewImageSize = cropPictureBox.Size
                gObjRotateObject.NewImageLocation = cropPictureBox.Location
                gObjRotateObject.NewFormSize = Me.Size
            End If
            ' After the push, undo is enabled, and a rotation leaves crop mode by restoring the
            ' default cursor.
            UndoStack.Push(gObjRotateObject)
            btnUndo.Enabled = True
            If cropPictureBox.Cursor = Cursors.Cross Then

                cropPictureBox.Cursor = Cursors.Default

            End If
            If (gblnUndoRedoFlag = False) Then
                mblnChangedFlag = True
            End If
            btnSave.Enabled = True
        Catch ex As Exception
            LogException(ex, "frmImageEditor.btnRotateCounterClockwise_Click")
        End Try
    End Sub
End Class
