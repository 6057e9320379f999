Imports System.Windows.Forms

''' <summary>
''' The rich text editor that Attribute.GetRichTextControl and frmTextToImage place: a format bar
''' (font name and size, bold, italic, underline, bullet, alignment, hyperlink) over the text box
''' rchTextBox. Its value is read through rchTextBox.Rtf. A hyperlink is written as
''' " text&lt;address&gt;", underlined, the form Utils.GetHTMLTags turns into a link: the underline's
''' control word in the RTF ends the run of words before it, so the link's text is its own.
''' </summary>
Public Class RichTextControl
    Inherits UserControl

    Private Const CLASSNAME As String = "RichTextControl"

    Public WithEvents rchTextBox As RtfTextBox
    Public pnlToolStripContainer As Panel
    Public tlsFormat As ToolStrip
    Public WithEvents cboFontName As ToolStripComboBox
    Public WithEvents cboFontSize As ToolStripComboBox
    Public WithEvents btnBold As ToolStripButton
    Public WithEvents btnItalic As ToolStripButton
    Public WithEvents btnUnderline As ToolStripButton
    Public WithEvents btnBullet As ToolStripButton
    Public WithEvents btnLeft As ToolStripButton
    Public WithEvents btnCenter As ToolStripButton
    Public WithEvents btnRight As ToolStripButton
    Public WithEvents btnhyperlink As ToolStripButton
    Public WithEvents btnRemoveHyperlink As ToolStripButton
    Public tsl_TempLabel As ToolStripLabel
    Public WithEvents HyperLinkToolStripMenuItem As ToolStripMenuItem
    Public WithEvents RemoveHyperlinkToolStripMenuItem As ToolStripMenuItem

    Private mblnBlockNonTextElement As Boolean
    Private mblnUpdating As Boolean

    Public Sub New()
        rchTextBox = New RtfTextBox With {.Dock = DockStyle.Fill, .DetectUrls = False}
        tlsFormat = New ToolStrip With {.GripStyle = ToolStripGripStyle.Hidden, .Dock = DockStyle.Fill}
        cboFontName = New ToolStripComboBox With {.Width = 110, .DropDownStyle = ComboBoxStyle.DropDownList}
        cboFontSize = New ToolStripComboBox With {.Width = 40}
        btnBold = NewButton("B", FontStyle.Bold)
        btnItalic = NewButton("I", FontStyle.Italic)
        btnUnderline = NewButton("U", FontStyle.Underline)
        btnBullet = NewButton("•", FontStyle.Regular)
        btnLeft = NewButton("L", FontStyle.Regular)
        btnCenter = NewButton("C", FontStyle.Regular)
        btnRight = NewButton("R", FontStyle.Regular)
        btnhyperlink = NewButton("Link", FontStyle.Underline)
        btnRemoveHyperlink = NewButton("Unlink", FontStyle.Regular)
        tsl_TempLabel = New ToolStripLabel
        For Each lobjFamily As FontFamily In FontFamily.Families
            cboFontName.Items.Add(lobjFamily.Name)
        Next
        cboFontSize.Items.AddRange(New Object() {"8", "9", "10", "11", "12", "14", "16", "18", "20", "24", "28", "36"})
        tlsFormat.Items.AddRange(New ToolStripItem() {cboFontName, cboFontSize, btnBold, btnItalic, btnUnderline, btnBullet, _
                                                      btnLeft, btnCenter, btnRight, btnhyperlink, btnRemoveHyperlink, tsl_TempLabel})
        pnlToolStripContainer = New Panel With {.Dock = DockStyle.Top, .Height = 25}
        pnlToolStripContainer.Controls.Add(tlsFormat)
        HyperLinkToolStripMenuItem = New ToolStripMenuItem("Hyperlink")
        RemoveHyperlinkToolStripMenuItem = New ToolStripMenuItem("Remove Hyperlink")
        rchTextBox.ContextMenuStrip = New ContextMenuStrip
        rchTextBox.ContextMenuStrip.Items.AddRange(New ToolStripItem() {HyperLinkToolStripMenuItem, RemoveHyperlinkToolStripMenuItem})
        Controls.Add(rchTextBox)
        Controls.Add(pnlToolStripContainer)
        Size = New Size(300, 110)
    End Sub

    Private Function NewButton(ByVal pstrText As String, ByVal penmStyle As FontStyle) As ToolStripButton
        Dim lbtnButton As New ToolStripButton(pstrText)
        lbtnButton.DisplayStyle = ToolStripItemDisplayStyle.Text
        lbtnButton.Font = New Font(lbtnButton.Font, penmStyle)
        Return lbtnButton
    End Function

#Region " Properties "

    ''' <summary>
    ''' When set, pasting accepts plain text only, so no picture or object enters the text.
    ''' </summary>
    Public Property BlockNonTextElement() As Boolean
        Get
            Return mblnBlockNonTextElement
        End Get
        Set(ByVal value As Boolean)
            mblnBlockNonTextElement = value
        End Set
    End Property

    Public Property IsRTL() As Boolean
        Get
            Return rchTextBox.RightToLeft = RightToLeft.Yes
        End Get
        Set(ByVal value As Boolean)
            rchTextBox.RightToLeft = IIf(value, RightToLeft.Yes, RightToLeft.No)
        End Set
    End Property

    Public Property Bold() As Boolean
        Get
            Return HasStyle(FontStyle.Bold)
        End Get
        Set(ByVal value As Boolean)
            SetStyle(FontStyle.Bold, value)
        End Set
    End Property

    Public Property Italic() As Boolean
        Get
            Return HasStyle(FontStyle.Italic)
        End Get
        Set(ByVal value As Boolean)
            SetStyle(FontStyle.Italic, value)
        End Set
    End Property

    Public Property Underline() As Boolean
        Get
            Return HasStyle(FontStyle.Underline)
        End Get
        Set(ByVal value As Boolean)
            SetStyle(FontStyle.Underline, value)
        End Set
    End Property

    Public Property Bullet() As Boolean
        Get
            Return rchTextBox.SelectionBullet
        End Get
        Set(ByVal value As Boolean)
            rchTextBox.SelectionBullet = value
        End Set
    End Property

    Public Property LeftAllignment() As Boolean
        Get
            Return rchTextBox.SelectionAlignment = HorizontalAlignment.Left
        End Get
        Set(ByVal value As Boolean)
            If value Then rchTextBox.SelectionAlignment = HorizontalAlignment.Left
        End Set
    End Property

    Public Property CenterAllignment() As Boolean
        Get
            Return rchTextBox.SelectionAlignment = HorizontalAlignment.Center
        End Get
        Set(ByVal value As Boolean)
            If value Then rchTextBox.SelectionAlignment = HorizontalAlignment.Center
        End Set
    End Property

    Public Property RightAllignment() As Boolean
        Get
            Return rchTextBox.SelectionAlignment = HorizontalAlignment.Right
        End Get
        Set(ByVal value As Boolean)
            If value Then rchTextBox.SelectionAlignment = HorizontalAlignment.Right
        End Set
    End Property

    Public Property FontName() As String
        Get
            Return CurrentFont.Name
        End Get
        Set(ByVal value As String)
            If value <> "" Then ApplyFont(New Font(value, CurrentFont.Size, CurrentFont.Style))
        End Set
    End Property

    Public Property FontSize() As String
        Get
            Return CStr(CurrentFont.Size)
        End Get
        Set(ByVal value As String)
            If Val(value) <= 0 Then Exit Property
            Dim lsngSize As Single = CSng(Val(value))
            Dim lintStart As Integer = rchTextBox.SelectionStart, lintEnd As Integer = lintStart + rchTextBox.SelectionLength
            If lintEnd = lintStart Then ApplyFont(New Font(CurrentFont.FontFamily, lsngSize, CurrentFont.Style))
            ' Run by run of one font, each keeping its face and style: a selection of several fonts
            ' has no one font to build on (Mono gives it none, or the font of its first character).
            Dim lintRun As Integer = lintStart
            For lintIndex As Integer = lintStart + 1 To lintEnd
                rchTextBox.Select(lintRun, 1)
                Dim lobjFont As Font = rchTextBox.SelectionFont
                If lintIndex < lintEnd Then rchTextBox.Select(lintIndex, 1)
                If lintIndex = lintEnd OrElse Not lobjFont.Equals(rchTextBox.SelectionFont) Then
                    rchTextBox.Select(lintRun, lintIndex - lintRun)
                    rchTextBox.SelectionFont = New Font(lobjFont.FontFamily, lsngSize, lobjFont.Style)
                    lintRun = lintIndex
                End If
            Next
            rchTextBox.Select(lintStart, lintEnd - lintStart)
        End Set
    End Property

#End Region

#Region " Formatting "

    Private ReadOnly Property CurrentFont() As Font
        Get
            If rchTextBox.SelectionFont IsNot Nothing Then Return rchTextBox.SelectionFont
            Return rchTextBox.Font
        End Get
    End Property

    Private Function HasStyle(ByVal penmStyle As FontStyle) As Boolean
        Return (CurrentFont.Style And penmStyle) = penmStyle
    End Function

    Private Sub SetStyle(ByVal penmStyle As FontStyle, ByVal pblnOn As Boolean)
        Dim lenmStyle As FontStyle = CurrentFont.Style
        lenmStyle = IIf(pblnOn, lenmStyle Or penmStyle, lenmStyle And Not penmStyle)
        ApplyFont(New Font(CurrentFont, lenmStyle))
    End Sub

    Private Sub ApplyFont(ByVal pobjFont As Font)
        If rchTextBox.SelectionLength = 0 And rchTextBox.TextLength = 0 Then
            rchTextBox.Font = pobjFont
        End If
        rchTextBox.SelectionFont = pobjFont
    End Sub

    ''' <summary>
    ''' The format bar follows the formatting at the caret.
    ''' </summary>
    Private Sub rchTextBox_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rchTextBox.SelectionChanged
        Try
            mblnUpdating = True
            btnBold.Checked = Bold
            btnItalic.Checked = Italic
            btnUnderline.Checked = Underline
            btnBullet.Checked = Bullet
            btnLeft.Checked = LeftAllignment
            btnCenter.Checked = CenterAllignment
            btnRight.Checked = RightAllignment
            cboFontName.Text = FontName
            cboFontSize.Text = FontSize
        Catch ex As Exception
            ' Mono's RichTextBox can throw reading the alignment while its handle is made.
            Utils.LogException(ex, CLASSNAME & ".rchTextBox_SelectionChanged")
        Finally
            mblnUpdating = False
        End Try
    End Sub

    Private Sub FormatButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBold.Click, btnItalic.Click, btnUnderline.Click, btnBullet.Click, btnLeft.Click, btnCenter.Click, btnRight.Click
        Try
            If sender Is btnBold Then Bold = Not Bold
            If sender Is btnItalic Then Italic = Not Italic
            If sender Is btnUnderline Then Underline = Not Underline
            If sender Is btnBullet Then Bullet = Not Bullet
            If sender Is btnLeft Then LeftAllignment = True
            If sender Is btnCenter Then CenterAllignment = True
            If sender Is btnRight Then RightAllignment = True
            rchTextBox.Focus()
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".FormatButton_Click")
        End Try
    End Sub

    Private Sub FontCombo_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles cboFontName.SelectedIndexChanged, cboFontSize.SelectedIndexChanged
        Try
            If mblnUpdating Then Exit Sub
            If sender Is cboFontName Then FontName = cboFontName.Text Else FontSize = cboFontSize.Text
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".FontCombo_Changed")
        End Try
    End Sub

    Private Sub rchTextBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles rchTextBox.KeyDown
        If mblnBlockNonTextElement AndAlso e.Control AndAlso e.KeyCode = Keys.V Then
            e.SuppressKeyPress = True
            If Clipboard.ContainsText() Then rchTextBox.SelectedText = Clipboard.GetText()
        End If
    End Sub

#End Region

#Region " Hyperlinks "

    ''' <summary>
    ''' Asks frmHyperLink for the text and the address and, on OK, puts " text&lt;address&gt;",
    ''' underlined, in place of the selection.
    ''' </summary>
    Private Sub Hyperlink_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnhyperlink.Click, HyperLinkToolStripMenuItem.Click
        Dim lfrmLink As New frmHyperLink
        Try
            lfrmLink.txtDisplayText.Text = rchTextBox.SelectedText
            If lfrmLink.ShowDialog(Me) = DialogResult.OK And lfrmLink.txtURL.Text.Trim <> "" And lfrmLink.txtDisplayText.Text.Trim <> "" Then
                Dim lstrLink As String = " " & lfrmLink.txtDisplayText.Text.Trim & "<" & lfrmLink.txtURL.Text.Trim & ">"
                Dim lintStart As Integer = rchTextBox.SelectionStart
                rchTextBox.SelectedText = lstrLink
                rchTextBox.Select(lintStart, lstrLink.Length)
                Underline = True
                rchTextBox.Select(lintStart + lstrLink.Length, 0)
            End If
            ' Mono gives the focus back to no control when the dialog closes (the box took no typing).
            rchTextBox.Focus()
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".Hyperlink_Click")
        Finally
            lfrmLink.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the text of the links in the selection and drops their addresses.
    ''' </summary>
    Private Sub RemoveHyperlink_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemoveHyperlink.Click, RemoveHyperlinkToolStripMenuItem.Click
        Try
            If rchTextBox.SelectionLength > 0 Then
                rchTextBox.SelectedText = System.Text.RegularExpressions.Regex.Replace(rchTextBox.SelectedText, "<[^<>]*>", "")
            End If
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".RemoveHyperlink_Click")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The text box. The editor gives it its RTF before it is shown, and Mono's RichTextBox drops
    ''' the formatting of its text when its font changes (the editor sets the control's font; a
    ''' parent's font comes down to it) and when its handle is made: the box keeps the RTF it is
    ''' given until its handle is made, and takes it again then. The handle is made on the box
    ''' emptied: Mono's layout, putting that font over a line of several fonts, left the line a first
    ''' run of no length in its old font and threw on joining the line again (a box of two sizes
    ''' shown a second time ended the program). Text set meanwhile replaces the RTF. Mono reads the
    ''' closing \par as one more, empty paragraph: the box drops it, so RTF read back and given
    ''' again keeps its paragraphs.
    ''' </summary>
    Public Class RtfTextBox
        Inherits RichTextBox

        Private mstrGivenRtf As String

        Public Shadows Property Rtf() As String
            Get
                Return MyBase.Rtf
            End Get
            Set(ByVal value As String)
                Dim lintPar As Integer = value.LastIndexOf("\par")
                If lintPar >= 0 AndAlso value.Substring(lintPar + 4).Trim() = "}" Then value = value.Remove(lintPar, 4)
                MyBase.Rtf = value
                If Not IsHandleCreated Then mstrGivenRtf = value
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            mstrGivenRtf = Nothing
            MyBase.OnTextChanged(e)
        End Sub

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            Dim lstrRtf As String = mstrGivenRtf
            If lstrRtf IsNot Nothing Then MyBase.Rtf = "{\rtf1}"
            MyBase.OnHandleCreated(e)
            If lstrRtf IsNot Nothing Then MyBase.Rtf = lstrRtf
            mstrGivenRtf = Nothing
        End Sub
    End Class

End Class
