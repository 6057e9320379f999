''' <summary>
''' Shows an HTML5 preview in an embedded WebBrowser inside a window the user can drag by its body,
''' title label or top panel. Each of the three close paths (Escape on the form, Escape in the
''' browser, and the close picture) runs the same steps in the same order: it empties and disposes
''' the browser, clears Utils.HTML5PublishClick, and then closes the form. A mouse-down stores the
''' cursor's offset from the form's corner. Mouse-move then reuses that offset until mouse-up.
''' </summary>
Public Class frmInteractivityPreview
    ''' <summary>
    ''' Starts empty and is read and written only through Moviename.
    ''' </summary>
    Private Movie As String = String.Empty

    Public Property Moviename As String
        Get
            Return Movie
        End Get
        Set(value As String)
            Movie = value
        End Set
    End Property

    Private Sub frmInteractivityPreview_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Escape Then
                ' Runs before Close so the browser is emptied and disposed while the form still
                ' exists.
                ResetWebBrowser()
                Utils.HTML5PublishClick = False
                Close()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmInteractivityPreview_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Panel1.BackgroundImage = My.Resources.Resource.publish_screen_topbar
        Catch ex As Exception
        End Try
    End Sub

    Private Sub pic_close_Click(sender As System.Object, e As System.EventArgs) Handles pic_close.Click
        Try
            ResetWebBrowser()
            Utils.HTML5PublishClick = False
            Close()
        Catch ex As Exception

        End Try
    End Sub

    Public Sub ResetWebBrowser()
        Try
            ' Acts only when a page has loaded; otherwise nothing is cleared or disposed.
            If Me.web_HTML5Preview.Document IsNot Nothing Then
                Me.web_HTML5Preview.Document.Body.InnerHtml = String.Empty
                Me.web_HTML5Preview.DocumentText = String.Empty
                Me.web_HTML5Preview.Refresh()
                Me.web_HTML5Preview.Dispose()
                ' Drops the form's reference after disposal, so later code sees Nothing instead of
                ' a disposed control.
                Me.web_HTML5Preview = Nothing
            End If
        Catch ex As Exception
            REngineCustomization.Utils.LogException(ex, "frmInteractivityPreview.SetPathVariables")
        End Try
    End Sub

    Private Sub lnklbHere_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklbHere.LinkClicked
        Try
            Process.Start(My.Resources.Resource.IELinkUrl)
        Catch ex As Exception
            REngineCustomization.Utils.LogException(ex, "lnklbHere_LinkClicked")
        End Try
    End Sub

    ''' <summary>
    ''' Drag state shared by the three mouse handlers.
    ''' </summary>
    Dim _mouseDown As Boolean = False
    Dim _xDifference As Integer
    Dim _yDifference As Integer

    Private Sub frmInteractivityPreview_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, lblTitle.MouseDown, Panel1.MouseDown
        Try
            ' Offset of the cursor from the form's top-left corner. For example, a cursor at
            ' (500,300) over a form at (400,250) gives an offset of (100,50).
            _xDifference = MousePosition.X - Me.Location.X
            _yDifference = MousePosition.Y - Me.Location.Y
            _mouseDown = True
        Catch ex As Exception
            REngineCustomization.Utils.LogException(ex, "frmInteractivityPreview_MouseDown")
        End Try
    End Sub

    Private Sub frmInteractivityPreview_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, lblTitle.MouseMove, Panel1.MouseMove
        Try
            If _mouseDown Then
                ' With the (100,50) offset, moving the cursor to (520,310) places the form at
                ' (420,260), so the grabbed point stays under the cursor.
                Dim point As System.Drawing.Point = New System.Drawing.Point(MousePosition.X - _xDifference, MousePosition.Y - _yDifference)
                Me.Location = point
            End If
        Catch ex As Exception
            REngineCustomization.Utils.LogException(ex, "frmFilenameForMyExample_MouseMove")
        End Try
    End Sub

    Private Sub frmInteractivityPreview_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, lblTitle.MouseUp, Panel1.MouseUp
        ' Ends the drag, so further mouse moves leave the form where it is.
        _mouseDown = False
    End Sub

    Private Sub web_HTML5Preview_DocumentCompleted(sender As System.Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles web_HTML5Preview.DocumentCompleted
        Try
            ' Reapplied after each page load to hide the page's scrollbars.
            Me.web_HTML5Preview.Document.Body.Style = "overflow:hidden"
        Catch ex As Exception
            REngineCustomization.Utils.LogException(ex, "web_HTML5Preview_DocumentCompleted")
        End Try
    End Sub

    ''' <summary>
    ''' Catches Escape while the browser has focus, where the form's KeyDown handler does not
    ''' receive it.
    ''' </summary>
    Private Sub web_HTML5Preview_PreviewKeyDown(sender As System.Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles web_HTML5Preview.PreviewKeyDown
        Try
            If e.KeyCode = Keys.Escape Then
                ResetWebBrowser()
                Utils.HTML5PublishClick = False
                Close()
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
