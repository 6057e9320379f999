' Drives a form's progress bar and resets its preview area through late-bound calls on a form
' passed as Object, so members resolve at run time and any failure is logged, not raised. Both
' progress routines stop once the form's Tag equals gOk.
Imports System.Drawing.Printing
Imports REngineChabby
Imports REngineSpellChecker
Imports REnginePathManager
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Interop.Excel
Imports REngineSkinsManager
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Partial Public NotInheritable Class Utils

    Public Shared Sub StartProgressBar(ByRef psForm As Object)

        Try

            ' Adds one step per pass up to 600; a bar already at or above 600 skips the loop
            ' entirely.
            While psForm.PBarMain.Value < 600

                If psForm.Tag = gOk Then

                    Exit Sub

                End If

                psForm.PBarMain.Value = psForm.PBarMain.Value + 1

                ' Yielding lets the bar repaint and lets other handlers set Tag, which ends the
                ' loop early.
                System.Windows.Forms.Application.DoEvents()

            End While

        Catch ex As Exception

            LogException(ex, "Utils.StartProgressBar")

        End Try

    End Sub

    Public Shared Sub EndProgressBar(ByRef psForm As Object)

        Try

            ' Same count as StartProgressBar but without yielding, so it fills in one pass.
            While psForm.PBarMain.Value < 600

                If psForm.Tag = gOk Then

                    Exit Sub

                End If

                psForm.PBarMain.Value = psForm.PBarMain.Value + 1

            End While

        Catch ex As Exception

            LogException(ex, "Utils.EndProgressBar")

        End Try

    End Sub

    Public Shared Sub MakePreviewInvisible(ByRef psForm As Object)

        Try

            psForm.ImgPicPreview.Visible = False

            psForm.RtfTextPreview.Visible = False

            psForm.ShFlashPreview.Visible = False

            psForm.ShFlashPreview.Movie = " "

            psForm.PicVideoPreview.Visible = False

            psForm.PicSound.Visible = False

            psForm.lblShowSound.visible = False

            psForm.MediaPreview.Command = "Close"
            psForm.MediaPreview.Command = "Stop"

            ' Shows two resource strings on separate lines.
            psForm.LblText.Text = My.Resources.Resource.str241 & vbCrLf & My.Resources.Resource.str242

        Catch ex As Exception

            LogException(ex, "Utils.MakePreviewInvisible")

        End Try

    End Sub

End Class
