' ShowPreview takes a form as a late-bound Object, which Option Strict Off allows, and reads its
' preview checkbox and selected action type to decide which preview control to lay out and show.
' Pictures load into an image box, SWF files play in a flash control, MP3 and OGG sounds are sent
' to a media control, and PDF and other types only adjust labels. Each media path shows a wait
' cursor and runs StartProgressBar before loading and EndProgressBar after, then hides the bar and
' resets it to zero. When preview is unchecked, the labels are hidden and any loaded image is
' disposed. Any exception, including a member missing on the late-bound form, is logged after the
' cursor is restored.
Option Strict Off
Option Explicit On

Imports System.ComponentModel




Imports System.Threading.Thread
Imports System
Imports System.Security.Cryptography
Imports System.CodeDom.Compiler

Imports Microsoft.Office.Interop
Imports System.Net.Sockets
Imports System.Net.NetworkInformation

Partial Public NotInheritable Class Utils
#Region " ShowPreview "
    '================================================================
    '-Description   : Show Preview
    '-Updated date  : 25 FEB 2010
    '================================================================
    Public Shared Sub ShowPreview(ByRef psFileName As String, ByRef psForm As Object)
        ' Used only by the sound branch, which takes the extension from the full sound path.
        Dim strExtension As String
        Try
            ' Every member below is resolved at run time, so a form that lacks one of them raises
            ' an exception that the Catch block logs.
            If psForm.chkPreview.Checked = True Then
                Select Case psForm.TypeSelected
                    Case EnmActionType.EnmPicture
                        psForm.LblPreview.Visible = True
                        psForm.LblText.Visible = False
                        psForm.picsound.Visible = False
                        psForm.lblShowSound.visible = False
                        ' Both sides are upper-cased, so "photo.jpg" and "PHOTO.JPG" both match
                        ' "JPG". Or evaluates all three GetExtension calls. An extension other
                        ' than these or SWF leaves only the four label and sound controls changed
                        ' above.
                        If UCase(GetExtension(psFileName)) = "JPG" Or UCase(GetExtension(psFileName)) = "PNG" Or UCase(GetExtension(psFileName)) = "GIF" Then
                            Cursor.Current = Cursors.WaitCursor
                            psForm.PBarMain.Visible = True
                            ' Progress Bar
                            StartProgressBar(psForm)
                            ' Called before the image box is placed and made visible, so the image
                            ' box ends up visible whatever this call hides.
                            MakePreviewInvisible(psForm)
                            ' The image box is always 262 wide and 296 high at top 41. Only its
                            ' left edge depends on the host form.
                            psForm.ImgPicPreview.top = 41
                            psForm.ImgPicPreview.height = 296
                            psForm.ImgPicPreview.width = 262
                            ' The form's Name selects the left edge: 294 for frmObjectAttachment,
                            ' 192 for frmAttachments and 164 for any other form.
                            If psForm.Name = "frmObjectAttachment" Then
                                psForm.ImgPicPreview.left = 294
                            ElseIf psForm.Name = "frmAttachments" Then
                                psForm.ImgPicPreview.left = 192
                            Else
                                psForm.ImgPicPreview.left = 164
                            End If
                            psForm.ImgPicPreview.Visible = True
                            psForm.ImgPicPreview.BringToFront()
                            ' Image.FromFile reads no backslash path under Mono, so the separators are the platform's.
                            psForm.ImgPicPreview.Image = Image.FromFile((mgstrPicturePath & psFileName).Replace("\"c, IO.Path.DirectorySeparatorChar))
                            ' Progress Bar set 100% 
                            EndProgressBar(psForm)
                            ' The value goes back to 0 after the bar is hidden, so the next
                            ' preview does not start from the finished state.
                            psForm.PBarMain.Visible = False
                            psForm.PBarMain.Value = 0
                            Cursor.Current = Cursors.Arrow
                        ElseIf UCase(GetExtension(psFileName)) = "SWF" Then
                            Cursor.Current = Cursors.WaitCursor
                            psForm.PBarMain.Visible = True
                            MakePreviewInvisible(psForm)
                            ' Progress Bar
                            StartProgressBar(psForm)
                            ' The video box and the flash control share the same bounds, 260 by
                            ' 242 at top 24. On frmObjectAttachment they sit at left 270, not the
                            ' image box's 294.
                            psForm.PicVideoPreview.top = 24
                            psForm.PicVideoPreview.width = 260
                            psForm.PicVideoPreview.height = 242
                            If psForm.Name = "frmObjectAttachment" Then
                                psForm.PicVideoPreview.left = 270
                            ElseIf psForm.Name = "frmAttachments" Then
                                psForm.PicVideoPreview.left = 192
                            Else
                                psForm.PicVideoPreview.left = 164
                            End If
                            psForm.PicVideoPreview.Visible = True
                            ' Rewind comes before the new Movie is assigned, so the control does
                            ' not continue from a position left by an earlier clip.
                            psForm.ShFlashPreview.Rewind()
                            psForm.ShFlashPreview.top = 24
                            psForm.ShFlashPreview.width = 260
                            psForm.ShFlashPreview.height = 242
                            If psForm.Name = "frmObjectAttachment" Then
                                psForm.ShFlashPreview.left = 270
                            ElseIf psForm.Name = "frmAttachments" Then
                                psForm.ShFlashPreview.left = 192
                            Else
                                psForm.ShFlashPreview.left = 164
                            End If
                            psForm.ShFlashPreview.Visible = True
                            psForm.ShFlashPreview.BringToFront()
                            psForm.ShFlashPreview.Movie = mgstrPicturePath & psFileName
                            ' With Loop off, the clip plays once and stops after Play.
                            psForm.ShFlashPreview.Loop = False
                            psForm.ShFlashPreview.Play()
                            EndProgressBar(psForm)
                            psForm.PBarMain.Visible = False
                            psForm.PBarMain.Value = 0
                            Cursor.Current = Cursors.Arrow
                        End If
                    ' Video, flash and interactive flash share one path. Only the extension
                    ' decides whether anything plays.
                    Case EnmActionType.EnmVideo, EnmActionType.EnmFlash, EnmActionType.EnmFlashInteractivity
                        Cursor.Current = Cursors.WaitCursor
                        psForm.PBarMain.Visible = True
                        MakePreviewInvisible(psForm)
                        ' Progress Bar
                        StartProgressBar(psForm)
                        psForm.PicVideoPreview.top = 24
                        psForm.PicVideoPreview.width = 260
                        psForm.PicVideoPreview.height = 242
                        If psForm.Name = "frmObjectAttachment" Then
                            psForm.PicVideoPreview.left = 270
                        ElseIf psForm.Name = "frmAttachments" Then
                            psForm.PicVideoPreview.left = 192
                        Else
                            psForm.PicVideoPreview.left = 164
                        End If
                        psForm.PicVideoPreview.Visible = True
                        ' The extension here is read from the full video path, while the Case Else
                        ' test reads it from psFileName alone.
                        Select Case UCase(GetExtension(mgstrVideoPath & psFileName))
                            Case "SWF"
                                psForm.ShFlashPreview.Rewind()
                                psForm.ShFlashPreview.top = 24
                                psForm.ShFlashPreview.width = 260
                                psForm.ShFlashPreview.height = 242
                                If psForm.Name = "frmObjectAttachment" Then
                                    psForm.ShFlashPreview.left = 270
                                ElseIf psForm.Name = "frmAttachments" Then
                                    psForm.ShFlashPreview.left = 192
                                Else
                                    psForm.ShFlashPreview.left = 164
                                End If
                                psForm.ShFlashPreview.Visible = True
                                psForm.ShFlashPreview.BringToFront()
                                psForm.ShFlashPreview.Movie = mgstrVideoPath & psFileName
                                psForm.ShFlashPreview.Loop = False
                                psForm.ShFlashPreview.Play()
                            Case Else
                                ' FLV, OGV, F4V and MP4 are not played. The label gets centred
                                ' text from GetString(196) and is brought to the front, but its
                                ' Visible stays False. Other extensions leave only the empty video
                                ' box shown.
                                If UCase(GetExtension(psFileName)) = "FLV" Or UCase(GetExtension(psFileName)) = "OGV" Or UCase(GetExtension(psFileName)) = "F4V" Or UCase(GetExtension(psFileName)) = "MP4" Then
                                    psForm.LblText.BringToFront()
                                    psForm.LblText.TextAlign = ContentAlignment.MiddleCenter
                                    psForm.LblText.Visible = False
                                    psForm.LblText.Text = GetString(196)
                                End If
                        End Select
                        EndProgressBar(psForm)
                        psForm.PBarMain.Visible = False
                        psForm.PBarMain.Value = 0
                        Cursor.Current = Cursors.Arrow
                    ' For a sound, the label shows resource str282 with the file name on the next
                    ' line, for example the prompt, a new line, then "song.mp3".
                    Case EnmActionType.EnmSound
                        psForm.LblPreview.Visible = True
                        psForm.LblText.Visible = False
                        psForm.picsound.Visible = False
                        psForm.lblShowSound.visible = True
                        psForm.lblShowSound.BringToFront()
                        psForm.lblShowSound.Text = My.Resources.Resource.str282
                        psForm.lblShowSound.text += vbNewLine & psFileName
                        Cursor.Current = Cursors.WaitCursor
                        psForm.LblText.Visible = False
                        psForm.PBarMain.Visible = True
                        MakePreviewInvisible(psForm)
                        psForm.PicSound.Visible = False
                        psForm.lblShowSound.visible = True
                        ' The extension comes from the sound folder path joined with the file
                        ' name. It is kept in strExtension and tested below.
                        strExtension = GetExtension(mgstrSoundPath & psFileName)
                        ' Progress Bar
                        StartProgressBar(psForm)
                        ' newTune refers to the form's own MediaPreview control. Setting it to
                        ' Nothing afterwards only drops this local reference.
                        Dim newTune As Object = psForm.MediaPreview
                        ' Only MP3 and OGG files are sent to the media control. Any other sound
                        ' extension shows the label but plays nothing.
                        If UCase(strExtension) = "MP3" Or UCase(strExtension) = "OGG" Then
                            With newTune
                                ' Close is sent with Wait on and Notify off. The flags are then
                                ' flipped before Open and Play, so the control always gets the
                                ' order Close, Open, Play.
                                .Notify = False
                                .Wait = True
                                .Command = "Close"
                                .Shareable = False
                                If UCase(strExtension) = "MID" Then
                                    .FileName = mgstrSoundPath & psFileName
                                    .DeviceType = "Sequencer"
                                ElseIf UCase(strExtension) <> "MP3" And UCase(strExtension) <> "OGG" Then
                                    .FileName = mgstrSoundPath & psFileName
                                    .DeviceType = "WaveAudio"
                                Else
                                    .DeviceType = ""
                                    .FileName = mgstrSoundPath & psFileName
                                End If
                                ' FileName and DeviceType are set before Open, since Open acts on
                                ' whatever the control holds at that moment.
                                .Notify = True
                                .Wait = False
                                .Command = "Open"
                                .Command = "Play"
                            End With
                        End If
                        newTune = Nothing
                        ' Progress Bar set 100% 
                        EndProgressBar(psForm)
                        psForm.PBarMain.Visible = False
                        psForm.PBarMain.Value = 0
                        Cursor.Current = Cursors.Arrow
                    ' A PDF shows no preview. It only gets centred resource str283 text with the
                    ' label left hidden, and it has no cursor or progress bar change.
                    Case EnmActionType.EnmPdfFile
                        psForm.LblText.Visible = False
                        psForm.LblText.TextAlign = ContentAlignment.MiddleCenter
                        psForm.LblText.Text = My.Resources.Resource.str283
                    ' Any other action type only shows the preview caption label.
                    Case Else
                        psForm.LblPreview.Visible = True
                        psForm.LblText.Visible = False
                End Select
            Else
                ' When preview is unchecked, the labels are hidden but the video and flash
                ' controls are left as they were.
                psForm.LblText.Visible = False
                psForm.picsound.Visible = False
                psForm.lblShowSound.visible = False
                ' Image.FromFile keeps the file open until the image is disposed. Disposing and
                ' then clearing the reference releases the file and stops the box from painting a
                ' disposed image.
                If Not IsNothing(psForm.ImgPicPreview.Image) Then
                    psForm.ImgPicPreview.Image.Dispose()
                    psForm.imgPicPreview.Image = Nothing
                End If
            End If
        Catch ex As Exception
            ' An exception can skip the normal cursor reset in each branch, so the arrow is
            ' restored here before logging. The progress bar is left in whatever state it had
            ' reached.
            Cursor.Current = Cursors.Arrow
            LogException(ex, "Utils.ShowPreview")
        End Try
    End Sub
#End Region

End Class
