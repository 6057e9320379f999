Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Windows
Imports System.Drawing.Imaging
Imports REnginePermitManager
Imports REnginePublisher

Partial Public Class frmImageEditor
    Inherits System.Windows.Forms.Form

    'Global variables.
    Private mintOriginalHeight As Integer : Private mintOriginalWidth As Integer
    ''' <summary>
    ''' originalHeight, originalWidth and originalBitmap drive the aspect-ratio maths and the cancel
    ''' resets. mintOriginalHeight and mintOriginalWidth hold the size after the last crop-scale and
    ''' decide when Scale is enabled.
    ''' </summary>
    Private originalHeight, originalWidth As Integer : Private originalBitmap As Bitmap

    ''' <summary>
    ''' Redo the command.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Redo()
        'Set the Global variables.
        gblnUndoRedoFlag = True
        ' Declared As Object, so members such as NewImage and NewImageWidth are bound late, and a
        ' missing member only throws at run time into the Catch below.
        Dim objRedoCommand As Object
        ' The command is popped and pushed onto the undo stack before its Redo runs. If Redo
        ' throws, the error is only logged, the command stays on the undo stack and the buttons
        ' keep their state.
        Try
            'Check if there are any commands in Redo stack
            If RedoStack.IsStackEmpty = False Then
                'Pop the command out of redo stack.
                objRedoCommand = RedoStack.Pop
                'Push the command onto Undo stack
                UndoStack.Push(objRedoCommand) 'push onto undo stack
                'Call the Redo function for the command
                objRedoCommand.Redo()
                'When any command other then scale is performed then hide the crop panel.
                Select Case objRedoCommand.GetType.Name
                    ' Dispatch is by the runtime type name, so renaming a command class makes its
                    ' redo skip these control updates without any error.
                    Case "HeightWidthChangeCommand"
                        'Set textbox to the previous value.
                        txtHeight.Text = objRedoCommand.NewHeightValue
                        ' Moving focus off txtHeight raises txtHeight_Leave, and moving it back
                        ' raises txtWidth_Leave. When aspect ratio is kept, both sizes are
                        ' recomputed and the scale buttons are re-enabled, and the last call
                        ' leaves the caret in txtHeight.
                        txtHeight.Focus() : txtWidth.Focus() : txtHeight.Focus()
                    Case "FlipImageCommand"
                        'Check if the image is flipped horizontaly.
                        If objRedoCommand.FlippedHorizontally = True Then
                            cropPictureBox.Image = objRedoCommand.NewHorizontalImage
                            'Check if the image is flipped horizontaly.
                        ElseIf objRedoCommand.FlippedVertically = True Then
                            cropPictureBox.Image = objRedoCommand.NewVerticalImage
                        End If
                    Case "RotateImageCommand"
                        'Set the orignal image.
                        cropPictureBox.Image = objRedoCommand.NewImage
                        ' The box turns again with the picture, as the rotation turned it.
                        If Not objRedoCommand.NewImageSize.IsEmpty Then
                            cropPictureBox.Size = objRedoCommand.NewImageSize
                            cropPictureBox.Location = objRedoCommand.NewImageLocation
                            Me.Size = objRedoCommand.NewFormSize
                        End If
                    ' This layout rule is shared with the Browse case, both cancel handlers and
                    ' crop-scale. A narrow, tall image gets a 500-high box centred across 715, and
                    ' a wide, short one gets a 715-wide box centred down 500. Anything else over
                    ' either limit gets a fixed 529 x 420 box at the origin, and the rest keeps
                    ' its size centred in 523 x 416. Keep all five copies in step.
                    Case "ScaleImageCommand"
                        'Set the orignal image and its size. 
                        cropPictureBox.Image = objRedoCommand.NewImage
                        txtWidth.Text = objRedoCommand.NewImageWidth
                        txtHeight.Text = objRedoCommand.NewImageHeight
                        'Check if image size is less then the cropPictureBox size.
                        If objRedoCommand.NewImageWidth < 715 And objRedoCommand.NewImageHeight > 500 Then
                            'Set the new picture box dimensions and center it.
                            cropPictureBox.Width = objRedoCommand.NewImageWidth
                            cropPictureBox.Height = 500
                            ' The division yields a Double that is rounded half to even when
                            ' converted. Width 600 gives (715 - 600) / 2 = 57.5, so the box is
                            ' placed at x = 58.
                            cropPictureBox.Location = New Point(((715 - objRedoCommand.NewImageWidth) / 2), 0)
                            'Check if image size is less then the cropPictureBox size.
                        ElseIf objRedoCommand.NewImageWidth > 715 And objRedoCommand.NewImageHeight < 500 Then
                            'Set the new picture box dimensions and center it.
                            cropPictureBox.Height = objRedoCommand.NewImageHeight
                            cropPictureBox.Width = 715
                            cropPictureBox.Location = New Point(0, ((500 - objRedoCommand.NewImageHeight) / 2))
                            'Check if image new size is greter then the cropPictureBox size.
                        ElseIf objRedoCommand.NewImageWidth > 715 Or objRedoCommand.NewImageHeight > 500 Then
                            'Set the new picture box dimensions and center it.
                            cropPictureBox.Width = 529
                            ' A dimension equal to 715 or 500 fails the strict tests of the first
                            ' two branches, so 715 wide by 600 high lands here in the fixed box.
                            cropPictureBox.Height = 420
                            cropPictureBox.Location = New Point(0, 0)
                        Else
                            'Set the new picture box dimensions and center it.
                            cropPictureBox.Width = objRedoCommand.NewImageWidth
                            cropPictureBox.Height = objRedoCommand.NewImageHeight
                            ' A 300 x 200 image is placed at ((523 - 300) / 2, (416 - 200) / 2) =
                            ' (111.5, 108), which becomes (112, 108).
                            cropPictureBox.Location = New Point(((523 - objRedoCommand.NewImageWidth) / 2) _
                                                           , ((416 - objRedoCommand.NewImageHeight) / 2))
                        End If
                    ' Same layout rules as the scale case. The image is shown before the box is
                    ' resized.
                    Case "BrowseImageCommand"
                        'Set the new image.
                        cropPictureBox.Image = objRedoCommand.NewImage
                        'Check if image size is less then the cropPictureBox size.
                        If (objRedoCommand.NewImageWidth < 715 And objRedoCommand.NewImageHeight > 500) Then
                            'Set the new picture box dimensions and center it.
                            cropPictureBox.Width = objRedoCommand.NewImageWidth
                            cropPictureBox.Height = 500
                            cropPictureBox.Location = New Point(((715 - objRedoCommand.NewImageWidth) / 2), 0)
                            'Check if image size is less then the cropPictureBox size.
                        ElseIf (objRedoCommand.NewImageWidth > 715 And objRedoCommand.NewImageHeight < 500) Then
                            'Set the new picture box dimensions and center it.
                            cropPictureBox.Height = objRedoCommand.NewImageHeight
                            cropPictureBox.Width = 715
                            cropPictureBox.Location = New Point(0, ((500 - objRedoCommand.NewImageHeight) / 2))
                            'Check if image new size is greter then the cropPictureBox size.
                        ElseIf objRedoCommand.NewImageWidth > 715 Or objRedoCommand.NewImageHeight > 500 Then
                            'Set the new picture box dimensions and center it.
                            cropPictureBox.Width = 529
                            cropPictureBox.Height = 420
                            cropPictureBox.Location = New Point(0, 0)
                        Else
                            'Set the new picture box dimensions and center it.
                            cropPictureBox.Width = objRedoCommand.NewImageWidth
                            cropPictureBox.Height = objRedoCommand.NewImageHeight
                            cropPictureBox.Location = New Point(((523 - objRedoCommand.NewImageWidth) / 2) _
                                                           , ((416 - objRedoCommand.NewImageHeight) / 2))

                        End If
                End Select
                'Enable the undobtn.
                btnUndo.Enabled = True
                'Check if Redo stack is empty.
                If RedoStack.IsStackEmpty = True Then
                    'Disable redo button.
                    btnRedo.Enabled = False
                End If
            End If
            'Destroy Objects.
            objRedoCommand = Nothing
        Catch ex As Exception
            'Log any exception.
            LogException(ex, "frmImageEditor.Redo")
            'Destroy Objects.
            objRedoCommand = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Undo the command: the mirror of Redo. The command goes from the undo stack to the redo
    ''' stack and the picture box gets back the image (and size) from before the command.
    ''' </summary>
    Public Function Undo()
        gblnUndoRedoFlag = True
        Dim objUndoCommand As Object
        Try
            If UndoStack.IsStackEmpty = False Then
                objUndoCommand = UndoStack.Pop
                RedoStack.Push(objUndoCommand)
                objUndoCommand.Undo()
                Select Case objUndoCommand.GetType.Name
                    Case "HeightWidthChangeCommand"
                        txtHeight.Text = objUndoCommand.OriginalHeightValue
                        txtHeight.Focus() : txtWidth.Focus() : txtHeight.Focus()
                    Case "FlipImageCommand"
                        cropPictureBox.Image = objUndoCommand.OriginalImage
                    Case "RotateImageCommand"
                        cropPictureBox.Image = objUndoCommand.OriginalImage
                        ' Every rotation records the box it turned.
                        If Not objUndoCommand.OriginalImageSize.IsEmpty Then
                            cropPictureBox.Size = objUndoCommand.OriginalImageSize
                            cropPictureBox.Location = objUndoCommand.OriginalImageLocation
                            Me.Size = objUndoCommand.OriginalFormSize
                        End If
                    Case "ScaleImageCommand", "BrowseImageCommand"
                        cropPictureBox.Image = objUndoCommand.OriginalImage
                        If objUndoCommand.GetType.Name = "ScaleImageCommand" Then
                            txtWidth.Text = objUndoCommand.OriginalImageWidth
                            txtHeight.Text = objUndoCommand.OriginalImageHeight
                        End If
                        ' The same box layout as Redo uses for the new size.
                        Dim intWidth As Integer = objUndoCommand.OriginalImageWidth
                        Dim intHeight As Integer = objUndoCommand.OriginalImageHeight
                        If intWidth < 715 And intHeight > 500 Then
                            cropPictureBox.Width = intWidth
                            cropPictureBox.Height = 500
                            cropPictureBox.Location = New Point(((715 - intWidth) / 2), 0)
                        ElseIf intWidth > 715 And intHeight < 500 Then
                            cropPictureBox.Height = intHeight
                            cropPictureBox.Width = 715
                            cropPictureBox.Location = New Point(0, ((500 - intHeight) / 2))
                        ElseIf intWidth > 715 Or intHeight > 500 Then
                            cropPictureBox.Width = 529
                            cropPictureBox.Height = 420
                            cropPictureBox.Location = New Point(0, 0)
                        Else
                            cropPictureBox.Width = intWidth
                            cropPictureBox.Height = intHeight
                            cropPictureBox.Location = New Point(((523 - intWidth) / 2), ((416 - intHeight) / 2))
                        End If
                End Select
                btnRedo.Enabled = True
                If UndoStack.IsStackEmpty = True Then
                    btnUndo.Enabled = False
                End If
            End If
            objUndoCommand = Nothing
        Catch ex As Exception
            LogException(ex, "frmImageEditor.Undo")
            objUndoCommand = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Changed event of picture width.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtWidth_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWidth.Leave
        ' With aspect ratio kept, height = round(originalHeight / originalWidth * width), so an
        ' 800 x 600 original typed to width 400 gives 300. An empty or non-numeric width makes
        ' CInt throw, which is logged and leaves the buttons unchanged. A zero originalWidth makes
        ' the conversion overflow, which is logged the same way.
        Try
            'set the flag to indicate that one of the image property is changed.
            gblnUndoRedoFlag = True
            'Check if aspect ratio is checked.
            If chkaspectRatio.Checked Then
                'Calculate the height based on the width.
                Dim newWidth As Integer = CInt(Math.Round(originalHeight / originalWidth * CInt(txtWidth.Text)))
                'Set the new height to the browseHeight textbox.
                txtHeight.Text = newWidth
            End If
            'Check if height textbox or width textbox is null or different then original content.
            If Not (String.IsNullOrEmpty(txtHeight.Text) Or String.IsNullOrEmpty(txtWidth.Text)) Then
                ' This compares with mintOriginalHeight and mintOriginalWidth, the size after the
                ' last crop-scale, not the file's size. The buttons are only ever enabled here, so
                ' typing the earlier size back does not disable them.
                If mintOriginalHeight <> CInt(txtHeight.Text) Or mintOriginalWidth <> CInt(txtWidth.Text) Then
                    'Enable scale and cencel buttons.
                    btnScale.Enabled = True : btnSizeCancel.Enabled = True
                End If
            End If
        Catch ex As Exception
            'Log any exception.
            LogException(ex, "frmImageEditor.txtWidth.TextChanged")
        End Try
    End Sub


    ''' <summary>
    ''' Shared by both size boxes. Control characters pass so Backspace works. Pasted text is not
    ''' filtered by KeyPress, so the CInt calls elsewhere can still meet non-digits.
    ''' </summary>
    Private Sub txtHeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHeight.KeyPress, txtWidth.KeyPress
        'This event is used to accept any digit value. No negative sign and '.' allowed.
        If (Not Char.IsDigit(e.KeyChar) And Not Char.IsControl(e.KeyChar)) Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Changed event of picture height.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtHeight_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHeight.Leave
        ' This is the inverse: width = round(originalWidth / originalHeight * height), so an 800 x
        ' 600 original typed to height 300 gives 400. Math.Round rounds halves to even.
        Try
            'set the flag to indicate that one of the image property is changed.
            gblnUndoRedoFlag = True
            'Check if aspect ratio is checked.
            If chkaspectRatio.Checked Then
                'Calculate the width based on the height.
                Dim newWidth As Integer = CInt(Math.Round(originalWidth / originalHeight * CInt(txtHeight.Text)))
                'Set the new width to the browseWidth textbox.
                txtWidth.Text = newWidth
            End If
            'Check if height textbox or width textbox is null or different then original content.
            If Not (String.IsNullOrEmpty(txtHeight.Text) Or String.IsNullOrEmpty(txtWidth.Text)) Then
                If mintOriginalHeight <> CInt(txtHeight.Text) Or mintOriginalWidth <> CInt(txtWidth.Text) Then
                    'Enable scale and cencel buttons.
                    btnScale.Enabled = True : btnSizeCancel.Enabled = True
                End If
            End If
        Catch ex As Exception
            'Log any exception.
            LogException(ex, "frmImageEditor.txtHeight.TextChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Cleared on every close, including Cancel, so the flag does not carry over into a later use.
    ''' </summary>
    Private Sub frmImageEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        're-initialising global variable
        gblnUndoRedoFlag = False
    End Sub

    Private Sub pic_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_close.Click
        ' Setting DialogResult before Close makes a ShowDialog caller receive Cancel.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    ''' <summary>
    ''' cancel the scale action.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSizeCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSizeCancel.Click
        'get the path of the folder
        Dim strPath = (mgstrPicturePath + FileName).Replace("\"c, IO.Path.DirectorySeparatorChar)
        ' Image.FromFile keeps the file open until the image is disposed. A missing or unreadable
        ' file throws here and is logged, leaving the picture, fields and both stacks as they
        ' were.
        Try
            ''get the image from the path of the folder
            Dim oldImage As Image = cropPictureBox.Image : Dim oldBitmap As Bitmap = originalBitmap
            Using fileImage As Image = Image.FromFile(strPath)
                cropPictureBox.Image = New Bitmap(fileImage)
            End Using
            'Set the original bitmap.
            originalBitmap = New Bitmap(cropPictureBox.Image)
            'Check if image size is less then the cropPictureBox size.
            If (originalBitmap.Width < 715 And originalBitmap.Height > 500) Then
                'Set the picture box dimensions and center position.
                cropPictureBox.Width = originalWidth
                ' Box sizes come from originalWidth and originalHeight while the tests and
                ' centring use the reloaded bitmap, so those fields must equal the file's pixel
                ' size.
                cropPictureBox.Height = 500
                cropPictureBox.Location = New Point(((715 - originalBitmap.Width) / 2), 0)
                'Check if image size is less then the cropPictureBox size.
            ElseIf originalBitmap.Width > 715 And originalBitmap.Height < 500 Then
                'Set the picture box dimensions and center position.
                cropPictureBox.Height = originalHeight
                cropPictureBox.Width = 715
                cropPictureBox.Location = New Point(0, ((500 - originalBitmap.Height) / 2))
                'Check if image size is greter then the cropPictureBox size.
            ElseIf originalBitmap.Width > 715 Or originalBitmap.Height > 500 Then
                'Set the picture box dimensions and center position.
                cropPictureBox.Width = 529
                cropPictureBox.Height = 420
                cropPictureBox.Location = New Point(0, 0)
            Else
                'Set the picture box dimensions and center position.
                cropPictureBox.Width = originalWidth
                cropPictureBox.Height = originalHeight
                cropPictureBox.Location = New Point(((523 - originalBitmap.Width) / 2), ((416 - originalBitmap.Height) / 2))

            End If
            'Set the values.
            txtHeight.Text = originalHeight
            txtWidth.Text = originalWidth
            txtSelectionWidth.Text = originalWidth
            txtSelectionHeight.Text = originalHeight
            btnScale.Enabled = False
            btnSizeCancel.Enabled = False
            'Delete both stacks.
            UndoStack.DeleteStack()
            RedoStack.DeleteStack()
            If oldImage IsNot Nothing Then oldImage.Dispose()
            If oldBitmap IsNot Nothing Then oldBitmap.Dispose()

        Catch ex As Exception
            'Log any exception.
            LogException(ex, "frmImageEditor.btnSizeCancel.Click")
        End Try
    End Sub

    ''' <summary>
    ''' To scale an image.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCropScale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCropScale.Click
        Try
            'Set the global variable.
            ' A click is the user's own edit, not an undo or redo, so the change is marked below.
            gblnUndoRedoFlag = False
            'Initialize object of ScaleImageCommand.
            gObjScaleObject = New ScaleImageCommand
            'Set the crop form.
            gObjScaleObject.TargetObject = Me
            'Get the original image.
            gObjScaleObject.OriginalImage = CType(cropPictureBox.Image.Clone, Image)
            'Get the original image height and width.
            gObjScaleObject.OriginalImageWidth = cropPictureBox.Image.Width
            gObjScaleObject.OriginalImageHeight = cropPictureBox.Image.Height
            'Initialize image bitmap.
            Dim bmpImage As New Bitmap(CroppedImagePicBox.Image)
            ' An empty or zero selection size fails here because CInt or the Bitmap constructor
            ' throws, so nothing is pushed and the display is unchanged.
            Dim bmpCropped As Bitmap = New Bitmap(CInt(txtSelectionWidth.Text), CInt(txtSelectionHeight.Text))
            ' The source is stretched to the selection size into a destination one pixel larger on
            ' each axis. For example, a 400 x 300 selection draws into 401 x 301, and the extra
            ' column and row fall outside bmpCropped and are clipped.
            Dim g As Graphics = Graphics.FromImage(bmpCropped)
            'Draw new image.
            g.DrawImage(bmpImage, 0, 0, bmpCropped.Width + 1, bmpCropped.Height + 1)
            g.Dispose() : bmpImage.Dispose()
            ' Right after this, mintOriginalHeight and mintOriginalWidth take the selection size,
            ' so the Leave handlers measure later edits against the scaled image.
            cropPictureBox.Image = bmpCropped
            'Set the original height and width.
            mintOriginalHeight = CInt(txtSelectionHeight.Text) : mintOriginalWidth = CInt(txtSelectionWidth.Text)
            'Check if image size is less then the cropPictureBox size.
            If (bmpCropped.Width < 715 And bmpCropped.Height > 500) Then
                'Set the new picture box dimensions and center it.
                cropPictureBox.Width = bmpCropped.Width
                cropPictureBox.Height = 500
                cropPictureBox.Location = New Point(((715 - bmpCropped.Width) / 2), 0)
                'Check if image size is less then the cropPictureBox size.
            ElseIf bmpCropped.Width > 715 And bmpCropped.Height < 500 Then
                'Set the new picture box dimensions and center it.
                cropPictureBox.Height = bmpCropped.Height
                cropPictureBox.Width = 715
                cropPictureBox.Location = New Point(0, ((500 - bmpCropped.Height) / 2))
                'Check if image new size is greter then the cropPictureBox size.
            ElseIf bmpCropped.Width > 715 Or bmpCropped.Height > 500 Then
                'Set the new picture box dimensions and center it.
                cropPictureBox.Width = 529
                cropPictureBox.Height = 420
                cropPictureBox.Location = New Point(0, 0)
            Else
                'Set the new picture box dimensions and center it.
                cropPictureBox.Width = bmpCropped.Width
                cropPictureBox.Height = bmpCropped.Height
                cropPictureBox.Location = New Point(((523 - bmpCropped.Width) / 2), ((416 - bmpCropped.Height) / 2))
            End If
            'Get the new image with new size.
            gObjScaleObject.NewImage = bmpCropped
            ' Redo reads NewImageWidth and NewImageHeight back into txtWidth and txtHeight and
            ' sizes the box from them.
            gObjScaleObject.NewImageWidth = CInt(txtSelectionWidth.Text)
            gObjScaleObject.NewImageHeight = CInt(txtSelectionHeight.Text)
            'Set the crop form height and width textbox to the new values.
            txtWidth.Text = txtSelectionWidth.Text : txtHeight.Text = txtSelectionHeight.Text
            'Push object onto the stack.
            UndoStack.Push(gObjScaleObject)
            'Enable the undobtn, rest btn......... .
            btnUndo.Enabled = True : btnSave.Enabled = True : btnCropScale.Enabled = False
            'Check if the image is scalled by userAction and not by undo/redo.
            If Not gblnUndoRedoFlag Then
                'Set the changed flag.
                mblnChangedFlag = True
            End If
        Catch ex As Exception
            'Log any exception.
            LogException(ex, "frmImageEditor.btnCropScale.Click")
        End Try
    End Sub


    ''' <summary>
    ''' cancel the scale action.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCropCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCropCancel.Click
        'get the path of the folder
        Dim strPath = (mgstrPicturePath + FileName).Replace("\"c, IO.Path.DirectorySeparatorChar)
        ' This resets to the file just like the size Cancel, but it disables the crop buttons
        ' instead of Scale and its Cancel.
        Try
            ''get the image from the path of the folder
            Dim oldImage As Image = cropPictureBox.Image : Dim oldBitmap As Bitmap = originalBitmap
            Using fileImage As Image = Image.FromFile(strPath)
                cropPictureBox.Image = New Bitmap(fileImage)
            End Using
            'Set the original bitmap.
            originalBitmap = New Bitmap(cropPictureBox.Image)
            'Check if image size is less then the cropPictureBox size.
            If (originalBitmap.Width < 715 And originalBitmap.Height > 500) Then
                'Set the picture box dimensions and center position.
                cropPictureBox.Width = originalWidth
                cropPictureBox.Height = 500
                cropPictureBox.Location = New Point(((715 - originalBitmap.Width) / 2), 0)
                'Check if image size is less then the cropPictureBox size.
            ElseIf originalBitmap.Width > 715 And originalBitmap.Height < 500 Then
                'Set the picture box dimensions and center position.
                cropPictureBox.Height = originalHeight
                cropPictureBox.Width = 715
                cropPictureBox.Location = New Point(0, ((500 - originalBitmap.Height) / 2))
                'Check if image size is greter then the cropPictureBox size.
            ElseIf originalBitmap.Width > 715 Or originalBitmap.Height > 500 Then
                'Set the picture box dimensions and center position.
                cropPictureBox.Width = 529
                cropPictureBox.Height = 420
                cropPictureBox.Location = New Point(0, 0)
            Else
                'Set the picture box dimensions and center position.
                cropPictureBox.Width = originalWidth
                cropPictureBox.Height = originalHeight
                cropPictureBox.Location = New Point(((523 - originalBitmap.Width) / 2), ((416 - originalBitmap.Height) / 2))

            End If
            'Set the values.
            txtSelectionHeight.Text = originalHeight
            txtSelectionWidth.Text = originalWidth
            txtWidth.Text = originalWidth
            txtHeight.Text = originalHeight
            'Delete both stacks.
            UndoStack.DeleteStack()
            RedoStack.DeleteStack()
            'Disable the crop buttons.
            btnCropScale.Enabled = False
            btnCropCancel.Enabled = False
            If oldImage IsNot Nothing Then oldImage.Dispose()
            If oldBitmap IsNot Nothing Then oldBitmap.Dispose()
        Catch ex As Exception
            'Log any exception.
            LogException(ex, "frmImageEditor.btnCropCancel.Click")
        End Try
    End Sub
    ''' <summary>
    ''' aspect ratio changed event, to mantain image aspect ratio.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkaspectRatio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkaspectRatio.CheckedChanged
        ' This only acts when the box is checked and txtWidth has text, so unchecking changes
        ' nothing. Height is fitted to width first, then width to the new height, which can move
        ' the width: a 1000 x 333 original at width 500 gives height 166 (166.5 rounds to even),
        ' then width 498. An empty height makes CDbl throw, which is logged.
        Try
            'Check if textbox is empty.
            If txtWidth.Text <> String.Empty Then
                'Check if checkbox is checked and textbox value is not same as image width.
                If chkaspectRatio.Checked And CDbl(txtWidth.Text) <> originalWidth Then
                    'Calculate the height based on newWidth.
                    Dim newHeight As Integer = CInt(Math.Round(originalHeight / originalWidth * CInt(txtWidth.Text)))
                    'Set the new height to the textbox.
                    txtHeight.Text = newHeight
                End If
                'Check if checkbox is checked and textbox value is not same as image height.
                If chkaspectRatio.Checked And CDbl(txtHeight.Text) <> originalHeight Then
                    'Calculate the width based on newHeight.
                    Dim newWidth As Integer = CInt(Math.Round(originalWidth / originalHeight * CInt(txtHeight.Text)))
                    'Set the new width to the textbox.
                    txtWidth.Text = newWidth
                End If
            End If
        Catch ex As Exception
            'Log any exception.
            LogException(ex, "frmImageEditor.chkaspectRatio_CheckedChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Paint event of panel.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Overridable Sub pnlPicturebox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlPicturebox.Paint
        'Set pen property. 
        Dim gp As New Pen(Color.Gray, 1)
        'Draw rectangle using pen on the panel.
        e.Graphics.DrawRectangle(gp, 0, 0, pnlPicturebox.Width - 1, pnlPicturebox.Height - 2)
        ' DrawRectangle covers width + 1 pixels, so Width - 1 puts the right edge on the last
        ' column (x = 529 for a 530-wide panel) and Height - 2 puts the bottom edge one row above
        ' the last. The pen is released each time because Paint runs on every redraw.
        gp.Dispose()
    End Sub

    ''' <summary>
    ''' Paint event of groupbox.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grpDescription_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles grpDescription.Paint
        'Set pen property. 
        Dim gp As New Pen(Color.Gray, 1)
        'Draw rectangle using pen on the groupbox.
        e.Graphics.DrawRectangle(gp, 0, 0, grpDescription.Width - 2, grpDescription.Height - 2)
        ' Width - 2 and Height - 2 put the right and bottom edges one pixel inside the group box,
        ' for example x = 298 for a 300-wide box.
        gp.Dispose()
    End Sub

End Class
