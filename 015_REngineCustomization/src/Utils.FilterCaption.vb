' Prepares a resource-selection form for one media type by setting its file dialog filter,
' supported-format label, selected type and preview controls. The form is passed as an Object, so
' every member access is late-bound. A second method reads a path's extension through the
' Scripting.FileSystemObject COM object. Both methods log exceptions instead of rethrowing them.
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports System.IO
Partial Public NotInheritable Class Utils

    ''' <summary>
    ''' Each member of psForm must exist at run time, or the call fails into the Catch block. An
    ''' Index value with no matching Case leaves the form unchanged.
    ''' </summary>
    Public Shared Sub SetFilterCaption(ByRef Index As EnmActionType, ByRef psForm As Object)
        Try

            Select Case Index

                Case EnmActionType.EnmSound
                    psForm.DlgResourceType.Filter = My.Resources.Resource.str245
                    psForm.lblSupportedFormat.Text = "Supported formats:.mp3, .ogg"
                    psForm.TypeSelected = EnmActionType.EnmSound
                    psForm.lblDesc.Text = "Note:" & vbCrLf & "Use .ogg format only for HTML5 interactions"
                    psForm.chkPreview.Enabled = True
                Case EnmActionType.EnmPicture
                    psForm.DlgResourceType.Filter = My.Resources.Resource.str246
                    psForm.lblSupportedFormat.Text = "Supported formats:.jpg, .gif, .png"
                    psForm.TypeSelected = EnmActionType.EnmPicture
                    psForm.chkPreview.Enabled = True
                Case EnmActionType.EnmFlashInteractivity
                    psForm.DlgResourceType.Filter = My.Resources.Resource.str248
                    psForm.lblSupportedFormat.Text = "Supported formats:.swf"
                    psForm.TypeSelected = EnmActionType.EnmFlashInteractivity
                    psForm.chkPreview.Enabled = True
                Case EnmActionType.EnmFlash
                    psForm.DlgResourceType.Filter = "Flash Files(*.swf)|*.swf"
                    psForm.lblSupportedFormat.Text = "Supported formats:.swf"
                    psForm.TypeSelected = EnmActionType.EnmFlash
                    psForm.chkPreview.Enabled = True
                Case EnmActionType.EnmVideo
                    psForm.DlgResourceType.Filter = My.Resources.Resource.str247
                    psForm.lblSupportedFormat.Text = "Supported formats:.flv, .ogv, .f4v, .mp4"
                    psForm.TypeSelected = EnmActionType.EnmVideo
                    ' Only the video case moves lblDesc and hides the preview controls. No other
                    ' case restores them, so a later call for another type keeps them moved and
                    ' hidden.
                    psForm.lblDesc.Top = 112
                    psForm.lblDesc.Text = "Note:" & vbCrLf & "Use .ogv and .mp4 file formats for HTML5 interactions"
                    psForm.chkPreview.Enabled = False
                    psForm.chkPreview.Visible = False
                    psForm.LblPreview.Visible = False
                ' PDF disables the preview checkbox but leaves it visible. Only the sound and
                ' video cases set lblDesc text.
                Case EnmActionType.EnmPdfFile
                    psForm.DlgResourceType.Filter = My.Resources.Resource.str249
                    psForm.lblSupportedFormat.Text = "Supported formats:.pdf"
                    psForm.TypeSelected = EnmActionType.EnmPdfFile
                    psForm.chkPreview.Enabled = False

            End Select

        Catch ex As Exception
            ' Failures here can leave the form partly configured, because earlier assignments are
            ' not undone.
            LogException(ex, "Utils.SetFilterCaption")
        End Try
    End Sub

    Public Shared Function GetExtension(ByRef sPath As Object) As String
        Try
            ' For "C:\a\clip.mp4", GetExtensionName returns "mp4" without the dot. After an
            ' exception the function returns Nothing.
            Dim objFso As Object = CreateObject("Scripting.FileSystemObject")
            GetExtension = objFso.GetExtensionName(sPath)
            objFso = Nothing
        Catch ex As Exception
            LogException(ex, "Utils.GetExtension")
        End Try
    End Function

End Class
