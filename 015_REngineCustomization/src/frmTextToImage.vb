' Lets the user type formatted text in an embedded rich text editor on a borderless form and save
' it as a PNG image. The constructor sizes the form. Load applies resource colors, hides the
' hyperlink tools and turns off scrolling. The capture button warns if the last character is
' clipped, then stores the editor's RTF as base64 in RTF. It draws each text character onto a
' bitmap through CaptureImage, saves that to FileName and closes with OK. The title-bar mouse
' handlers share three drag fields, and LocationChanged keeps the form on the primary screen.
#Region "Using"
Imports System.Drawing.Imaging
Imports System.Text
Imports System.Text.RegularExpressions

#End Region

Public Class frmTextToImage
#Region "Constants"

#End Region

#Region "Members"

    Private msFileName As String
    ''' <summary>
    ''' Backing field for TypeSelected; within this form it is only stored and returned, never used
    ''' to change behavior.
    ''' </summary>
    Private mEnmTypeSelected As Utils.EnmActionType
    Private Const CLASSNAME As String = "frmTextToImage"
    ''' <summary>
    ''' Procedure name handed to LogException; handlers overwrite it on entry, so it holds whichever
    ''' one set it last.
    ''' </summary>
    Dim PROC As String = ""
    Dim StringSize As New SizeF
    Public testvar As String

#End Region

#Region "Constructor"

    Public Sub New(ByVal lsWidth As Integer, ByVal lsHeight As Integer)


        ' This call is required by the designer.
        InitializeComponent()
        ' Docking makes the inner text box fill its host, so the host's size decides the capture
        ' area.
        RichTextBox1.rchTextBox.Dock = DockStyle.Fill
        ' Requested sizes are raised to at least 357 x 220; for example New(300, 500) gives a form
        ' 357 wide and 500 high.
        If lsWidth < 357 Then
            lsWidth = 357
        End If
        If lsHeight < 220 Then
            lsHeight = 220
        End If

        ' Add any initialization after the InitializeComponent() call.
        RichTextBox1.rchTextBox.Height = lsHeight
        Me.Width = lsWidth
        Me.Height = lsHeight
        If lsWidth < 178 Then
            chkRTL.SendToBack()
            btnHelp.BringToFront()
            cmdCapture.BringToFront()
        End If
    End Sub

#End Region

#Region "Properties"

    Public Property TypeSelected As Utils.EnmActionType
        Get
            Return mEnmTypeSelected
        End Get
        Set(value As Utils.EnmActionType)
            mEnmTypeSelected = value
        End Set
    End Property

    Public Property FileName As String
        Get
            Return msFileName
        End Get
        Set(value As String)

            msFileName = value

        End Set
    End Property

    ''' <summary>
    ''' Filled by cmdCapture_Click with base64 of the ASCII bytes of the editor's RTF, not with raw
    ''' RTF; decode before loading it back into a RichTextBox.
    ''' </summary>
    Private _rtf As String
    Public Property RTF() As String
        Get
            Return _rtf
        End Get
        Set(ByVal value As String)
            _rtf = value
        End Set
    End Property

    ''' <summary>
    ''' Mirrors chkRTL; setting a different value raises chkRTL_CheckedChanged, which realigns the
    ''' text.
    ''' </summary>
    Public Property IsRTL As Boolean

        Get
            Return chkRTL.Checked
        End Get
        Set(ByVal value As Boolean)
            chkRTL.Checked = value
        End Set
    End Property

#End Region

#Region "Methods and functions"
    Private Sub cmdCapture_Click(sender As Object, e As EventArgs) Handles cmdCapture.Click
        PROC = "frmTextToImage.cmdCapture_Click"
        Dim lsLocalIni As String

        Try


            ' Finds the screen point of the last character so the code can tell whether that line
            ' runs past the visible box, since scrollbars are off.
            Dim lppt As Point = RichTextBox1.rchTextBox.GetPositionFromCharIndex(RichTextBox1.rchTextBox.Text.Length - 1)
            ' The Integer length acts as a Boolean here: any nonzero length selects the last
            ' character so SelectionFont reports its font.
            If RichTextBox1.rchTextBox.Text.Length Then
                RichTextBox1.rchTextBox.Select(RichTextBox1.rchTextBox.Text.Length - 1, 1)
            End If
            ' Bottom edge is the character's top plus its font height; for example Y = 200 with an
            ' 18 px font gives 218, which in a 220 px box exceeds 216 and triggers the warning.
            Dim lnCharBottomEdge As Integer = lppt.Y + RichTextBox1.rchTextBox.SelectionFont.Height

            ' The 4 px margin matches the 4 px trimmed off the captured bitmap; answering No
            ' aborts without saving.
            If lnCharBottomEdge > RichTextBox1.rchTextBox.Bounds.Size.Height - 4 Then
                lsLocalIni = "TEXT_CUT"

                If MessageBox.Show(GetString(lsLocalIni), INIManager.ApplicationName, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then
                    Return
                End If
            End If

            ' Removes the border and resets any translucency set through TrackBar1 before the
            ' image is taken.
            FormBorderStyle = Windows.Forms.FormBorderStyle.None
            Opacity = 1

            ' Collapses the selection made above before the RTF is read and the text is drawn.
            RichTextBox1.rchTextBox.Select(0, 0)
            Dim aEncode As ASCIIEncoding = New ASCIIEncoding()
            _rtf = Convert.ToBase64String(aEncode.GetBytes(RichTextBox1.rchTextBox.Rtf))

            ' A zero-sized editor cannot produce a bitmap, so the user gets SnapMessage instead.
            If RichTextBox1.rchTextBox.Bounds.Size.Width > 0 And RichTextBox1.rchTextBox.Bounds.Size.Height > 0 Then

                Dim sz As Size = RichTextBox1.rchTextBox.Bounds.Size
                sz.Width = sz.Width - 4
                sz.Height = sz.Height - 4
                ' CaptureImage clears its bitmap to transparent and draws only glyphs, so this
                ' color does not appear in the saved image.
                RichTextBox1.rchTextBox.BackColor = Color.Tan
                Application.DoEvents()
                ' Screen position of the editor content; capture goes ahead only when both
                ' coordinates are positive.
                Dim lnLeft As Integer = Me.Left + RichTextBox1.rchTextBox.Left + 2
                Dim lnTop As Integer = Me.Top + RichTextBox1.rchTextBox.Top + 3


                If lnLeft > 0 And lnTop > 0 And sz.Width > 0 And sz.Height > 0 Then
                    Dim bmpImg As Bitmap = CaptureImage(RichTextBox1.rchTextBox)
                    ' The name joins the day, month, year, hour, minute, second and millisecond
                    ' numbers with no separators or padding, under the common application data
                    ' folder.
                    FileName = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & INIManager.ApplicationName & "\SC" & Date.Today.Day & Date.Today.Month & Date.Today.Year & Now.Hour & Now.Minute & Now.Second & Now.Millisecond & ".png"
                    ' Finally disposes the bitmap even if Save throws; the exception then reaches
                    ' the outer Catch and the form stays open.
                    Try
                        bmpImg.Save(FileName)
                    Finally
                        bmpImg.Dispose()
                    End Try
                    ' OK is set only after a successful save, so the caller can rely on FileName
                    ' pointing to a written file.
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()

                Else
                    lsLocalIni = "SnapMessage"
                    MessageBox.Show(GetString(lsLocalIni), INIManager.ApplicationName, MessageBoxButtons.OK)

                End If


            Else
                lsLocalIni = "SnapMessage"
                MessageBox.Show(GetString(lsLocalIni), INIManager.ApplicationName, MessageBoxButtons.OK)

            End If

        Catch ex As Exception
            ' Errors are logged, not rethrown, so a failed capture leaves the form open.
            LogException(ex, PROC)
        Finally
        End Try
    End Sub

    ' To create image from text
    Private Function CaptureImage(ByVal rtb As RichTextBox) As Image
        PROC = "frmTextToImage.CaptureImage"
        ' The bitmap is 4 px smaller in each dimension than the control, matching the margin used
        ' by cmdCapture_Click.
        Dim bm As New Bitmap(rtb.Width - 4, rtb.Height - 4)
        Dim reg As New Regex("pichgoal(?<height>\d{1,})")
        Dim regw As New Regex("picwgoal(?<width>\d{1,})")
        Dim grRTBImage As Graphics
        Try
            grRTBImage = Graphics.FromImage(bm)
            grRTBImage.Clear(Color.Transparent)
            ' Each character is selected and drawn in its own color and font at its client
            ' position, which keeps mixed formatting. Non-text selections such as embedded objects
            ' are skipped. Glyphs past the bitmap edge are clipped, and the control's selection is
            ' changed as a side effect.
            For i As Integer = 0 To rtb.Text.Length - 1
                rtb.Select(i, 1)
                If rtb.SelectionType = RichTextBoxSelectionTypes.Text Then
                    Using brush As New SolidBrush(rtb.SelectionColor)
                        grRTBImage.DrawString(rtb.SelectedText, rtb.SelectionFont, brush, rtb.GetPositionFromCharIndex(i))
                    End Using
                End If
            Next i

            grRTBImage.Flush()
        Catch ex As Exception
            LogException(ex, PROC)
        Finally
            ' The Graphics is always disposed; the returned bitmap belongs to the caller, who
            ' disposes it after saving.
            grRTBImage.Dispose()
        End Try
        Return bm
    End Function

    Private Function tempMethod() As Boolean
        Return False
    End Function

#End Region

#Region "Event handling"

    Private Sub frmTextToImage_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Copies the editor's direction into chkRTL so IsRTL reports it after the form closes.
        IsRTL = RichTextBox1.IsRTL
    End Sub
    Private Sub frmTextToImage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PROC = "frmTextToImage.frmTextToImage_Load"
        ' Colors come from resource strings in HTML notation and are parsed before the Try block.
        Dim BackColor As Drawing.Color = System.Drawing.ColorTranslator.FromHtml(My.Resources.Resource.FormBackColor)
        Dim ButtonBackColor As Drawing.Color = System.Drawing.ColorTranslator.FromHtml(My.Resources.Resource.FormButtonColor)
        Dim ButtonGreyBackColor As Drawing.Color = System.Drawing.ColorTranslator.FromHtml(My.Resources.Resource.FormGreyButtonColor)
        Dim ButtonGreyBackColorDisable As Drawing.Color = System.Drawing.ColorTranslator.FromHtml(My.Resources.Resource.FormGreyButtonColorDisable)
        Dim TitleBackColor As Drawing.Color = System.Drawing.ColorTranslator.FromHtml(My.Resources.Resource.FormTitleColor)
        Dim buttonmouseoverBackColor As Drawing.Color = System.Drawing.ColorTranslator.FromHtml(My.Resources.Resource.FormButtonMouseOverColor)

        Try
            Me.BackColor = BackColor
            pnlTitlebg.BackColor = TitleBackColor
            pnlTitlebg.BackgroundImage = My.Resources.Resource.publish_screen_topbar

            btnHelp.BackColor = ButtonBackColor
            btnHelp.BackgroundImage = My.Resources.Resource.Button_gradient
            btnHelp.FlatAppearance.MouseDownBackColor = buttonmouseoverBackColor
            btnHelp.FlatAppearance.MouseOverBackColor = buttonmouseoverBackColor

            cmdCapture.BackColor = ButtonBackColor
            cmdCapture.BackgroundImage = My.Resources.Resource.Button_gradient
            cmdCapture.FlatAppearance.MouseDownBackColor = buttonmouseoverBackColor
            cmdCapture.FlatAppearance.MouseOverBackColor = buttonmouseoverBackColor
            ' Without scrollbars, overflowing text is hidden rather than scrolled, which is why
            ' the capture checks for cut text.
            RichTextBox1.rchTextBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
            RichTextBox1.BlockNonTextElement = True


            Dim sz As Size = RichTextBox1.rchTextBox.Bounds.Size
            sz.Width = sz.Width - 4
            sz.Height = sz.Height - 4
            ' Panel1 takes the form size minus a 14 px width and 44 px height allowance; a 357 x
            ' 220 form gives 343 x 176.
            Panel1.Width = Me.Width - 14
            Panel1.Height = Me.Height - 44
            pnlTitlebg.Width = Me.Width
            StatusStrip1.Location = New Point(10, RichTextBox1.Bottom - 1)
            ' The numeric strings are converted back to numbers for the subtraction. With Panel1
            ' at 343 x 176, the label reads 324 followed by 176 minus the editor height.
            lblWidthValue.Text = (Panel1.Width.ToString - 19).ToString & " x " & ((Panel1.Height.ToString) - (RichTextBox1.Height.ToString)).ToString & " px"
            RichTextBox1.btnhyperlink.Visible = False
            RichTextBox1.btnRemoveHyperlink.Visible = False
            RichTextBox1.HyperLinkToolStripMenuItem.Visible = False
            RichTextBox1.RemoveHyperlinkToolStripMenuItem.Visible = False
            RichTextBox1.tsl_TempLabel.Visible = False
        Catch ex As Exception
            LogException(ex, PROC)
        Finally
        End Try
    End Sub
#End Region

    Private Sub frmTextToImage_ResizeBegin(sender As Object, e As EventArgs) Handles Me.ResizeBegin

    End Sub

    Private Sub TrackBar1_Scroll(sender As Object, e As EventArgs) Handles TrackBar1.Scroll
        ' The track bar value is treated as a percentage; a value of 50 gives an opacity of 0.5.
        Opacity = TrackBar1.Value / 100

    End Sub

    Private Sub frmTextToImage_LocationChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LocationChanged
        PROC = "frmTextToImage.frmTextToImage_LocationChanged"

        Try
            ' Each correction moves the form back inside the primary screen, and each assignment
            ' raises this event again, which then finds it in range. For example, a 357-wide form
            ' at X = 1700 on a screen ending at 1920 is moved to X = 1563.
            If Me.Location.X < 0 Then
                Me.Location = New Point(0, Me.Location.Y)
            End If
            If Me.Location.X + Me.Width > My.Computer.Screen.Bounds.Right Then
                Me.Location = New Point(My.Computer.Screen.Bounds.Right - Me.Width, Me.Location.Y)
            End If
            If Me.Location.Y < 0 Then
                Me.Location = New Point(Me.Location.X, 0)
            End If
            If Me.Location.Y + Me.Height > My.Computer.Screen.Bounds.Bottom Then
                Me.Location = New Point(Me.Location.X, My.Computer.Screen.Bounds.Bottom - Me.Height)
            End If
        Catch ex As Exception
            LogException(ex, PROC)
        End Try
    End Sub

    Private Sub frmTextToImage_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        PROC = "frmTextToImage.frmTextToImage_Resize"
        Try
            Dim sz As Size = RichTextBox1.rchTextBox.Bounds.Size
            sz.Width = sz.Width - 4
            sz.Height = sz.Height - 4
            ' Overwrites the label set in Load with the editor size minus the 4 px margin; an
            ' editor of 340 x 150 shows 336x146.
            lblWidthValue.Text = sz.Width.ToString & "x" & sz.Height.ToString
        Catch ex As Exception
            LogException(ex, PROC)
        End Try
    End Sub

    Private Sub btnHelp_Click(sender As System.Object, e As System.EventArgs) Handles btnHelp.Click
        PROC = "frmTextToImage.btnHelp_Click"
        Try
            ' The help file is expected in a Help folder under the path returned by
            ' GetRaptivityApplicationPath.
            SnapHelp.HelpNamespace = GetRaptivityApplicationPath() & "\Help\Raptivity.chm"
            SnapHelp.SetHelpKeyword(Me, "SnapShotUtility.htm")
            Help.ShowHelp(Me, SnapHelp.HelpNamespace, HelpNavigator.Topic, "SnapShotUtility.htm")
        Catch ex As Exception
            LogException(ex, PROC)
        End Try
    End Sub

    Private Sub chkRTL_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkRTL.CheckedChanged
        Try
            Dim strRTFString As String

            ' Left alignment becomes right and right becomes left, while centered text is left as
            ' it is.
            If chkRTL.Checked = True Then
                RichTextBox1.rchTextBox.SelectAll()
                If RichTextBox1.rchTextBox.SelectionAlignment = HorizontalAlignment.Left Then RichTextBox1.rchTextBox.SelectionAlignment = HorizontalAlignment.Right
                RichTextBox1.rchTextBox.Select(0, 0)
                ' The RTF is saved before RightToLeft changes and loaded back afterward, so the
                ' formatting is reapplied after the direction switch.
                strRTFString = RichTextBox1.rchTextBox.Rtf
                RichTextBox1.RightToLeft = RightToLeft.Yes
                RichTextBox1.rchTextBox.Rtf = strRTFString
                ' chkRTL is already checked here, so setting IsRTL does not raise this event
                ' again.
                IsRTL = True
            Else
                RichTextBox1.rchTextBox.SelectAll()
                If RichTextBox1.rchTextBox.SelectionAlignment = HorizontalAlignment.Right Then RichTextBox1.rchTextBox.SelectionAlignment = HorizontalAlignment.Left
                RichTextBox1.rchTextBox.Select(0, 0)
                strRTFString = RichTextBox1.rchTextBox.Rtf
                RichTextBox1.RightToLeft = RightToLeft.No
                RichTextBox1.rchTextBox.Rtf = strRTFString
                IsRTL = False
            End If
        Catch ex As Exception
            LogException(ex, PROC)
        End Try
    End Sub

#Region "Title bar and its contents events and delegates"


#Region "Form Close"

    Private Sub pic_close_Click(sender As Object, e As EventArgs) Handles pic_close.Click
        Me.Close()
    End Sub

#End Region

#Region "Form move"

    ''' <summary>
    ''' Offset from the form's top-left corner to the cursor, recorded when a drag starts, plus a
    ''' flag for whether the button is held.
    ''' </summary>
    Private Dim _xDifference As Integer
    Private Dim _yDifference As Integer
    Private Dim _mouseDown As Boolean = False

    Private Sub frmTextToImage_MouseDown(sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseDown, pnlTitlebg.MouseDown, Me.MouseDown
        Try

            ' Both values are screen coordinates; with the cursor at X 500 and the form at 400 the
            ' offset is 100, so moving the cursor to 650 puts the form at 550.
            _xDifference = Control.MousePosition.X - Me.Location.X
            _yDifference = Control.MousePosition.Y - Me.Location.Y
            _mouseDown = True
        Catch ex As Exception
            LogException(ex, "frmTextToImage.frmImageEditor_MouseDown")
        End Try

    End Sub

    Private Sub frmTextToImage_MouseMove(sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseMove, pnlTitlebg.MouseMove, Me.MouseMove
        Try

            If _mouseDown Then
                ' Each move also raises LocationChanged, which keeps the dragged form on screen.
                Me.Location = New Point(Control.MousePosition.X - _xDifference, Control.MousePosition.Y - _yDifference)
            End If
        Catch ex As Exception
            LogException(ex, "frmTextToImage.frmImageEditor_MouseMove")
        End Try
    End Sub

    Private Sub frmTextToImage_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseUp, pnlTitlebg.MouseUp, Me.MouseUp

        ' Releasing the button ends the drag so later mouse moves no longer reposition the form.
        _mouseDown = False

    End Sub


#End Region

#End Region

    Private Sub frmTextToImage_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Escape closes without capturing, so DialogResult is not set to OK and FileName keeps
            ' its previous value.
            If e.KeyCode = Keys.Escape Then
                Close()
            End If
        Catch ex As Exception
            LogException(ex, "frmTextToImage.frmTextToImage_KeyDown")
        End Try
    End Sub
End Class
