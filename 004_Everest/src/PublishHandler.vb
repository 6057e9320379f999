' Shows a preview of a published interactivity, either in an embedded Flash player or in a web
' browser control, loading the content at FilePath. Callers must set FilePath and
' IsToPublishWithSFO before the form loads, because the Load handler reads both to choose and size
' the viewer. Load applies configured colors, fixes the form size and centers the content inside a
' 715 by 500 area using the interactivity size from GlobalVars. F5 reloads the content, and Escape
' or the close controls close the form. The mouse handlers share three fields so the window can be
' dragged by its title panel, its label or its body.
#Region "Imports"

Imports System
Imports System.Drawing
Imports System.Data
Imports System.Windows.Forms
Imports REnginePath
Imports REnginePath.REngineCoreFileFolderNames
Imports REnginePath.REngineCoreFileNames
Imports System.ComponentModel
Imports System.Text
Imports System.IO
Imports System.Threading.Thread
Imports System.Drawing.Drawing2D
Imports REnginePermitManager
Imports System.Runtime.InteropServices
#End Region
Public Class PublishHandler

    Private Const CLASSNAME As String = "PublishHandler"
    Private _FilePath As String
    Private _IsToPublishWithSFO As Boolean
    ''' <summary>
    ''' Set on MouseDown and cleared on MouseUp. While it is true, MouseMove moves the form.
    ''' </summary>
    Dim _mouseDown As Boolean = False
    ''' <summary>
    ''' Horizontal distance from the form's left edge to the cursor when the press began. It keeps
    ''' the same point of the form under the cursor while dragging.
    ''' </summary>
    Dim _xDifference As Integer
    Dim _yDifference As Integer

    Public Sub New()
        MyBase.New()
        Try
            InitializeComponent()
            ' The icon path is the license's installed path plus the application name and ".ico".
            ' If the path is missing or the file is unreadable, the exception goes to
            ' Utils.LogException and the form keeps its default icon.
            Dim icoFileName As String
            Dim licenseHelper As REnginePermitManager.REnginePermitManager.License = Utils.LicenseObject
            With licenseHelper
                icoFileName = .ApplicationInstalledPath
                Dim applicationname As String = (.AppName) & ".ico"
                Me.Icon = New Drawing.Icon(System.IO.Path.Combine(icoFileName, applicationname))
            End With
        Catch ex As Exception
            Utils.LogException(ex, "PublishHandler.New")
        End Try
    End Sub

    Public Property FilePath() As String
        Get
            Return _FilePath
        End Get
        Set(ByVal Value As String)
            _FilePath = Value
        End Set
    End Property
    Public Property IsToPublishWithSFO() As Boolean
        Get
            Return _IsToPublishWithSFO
        End Get
        Set(ByVal Value As Boolean)
            _IsToPublishWithSFO = Value
        End Set
    End Property

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
    End Sub

    Private Sub PublishHandler_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' These settings are HTML color strings. An invalid one makes FromHtml throw, which
            ' skips the rest of Load, including the viewer setup, and goes straight to the catch.
            Dim formBackColor As Color = ColorTranslator.FromHtml(Utils.GetString("FormBackColor"))
            Dim btnBackColor As Color = ColorTranslator.FromHtml(Utils.GetString("FormButtonColor"))
            Dim FormTitleColor As Color = ColorTranslator.FromHtml(Utils.GetString("FormTitleColor"))
            Dim btnMouseOverColor As Color = ColorTranslator.FromHtml(Utils.GetString("FormButtonMouseOverColor"))

            Me.BackColor = formBackColor
            btnClose.BackColor = btnBackColor
            pnlTitle.BackColor = FormTitleColor
            pnlTitle.BackgroundImage = My.Resources.rescString.publish_screen_topbar
            btnClose.BackgroundImage = My.Resources.rescString.Final_Button_gradient
            btnClose.BackgroundImageLayout = ImageLayout.Stretch
            btnClose.FlatAppearance.MouseDownBackColor = btnMouseOverColor
            btnClose.FlatAppearance.MouseOverBackColor = btnMouseOverColor
            pnlPreviewContainer.BackColor = Color.White
            lblTitle.Text = Utils.INIManager.ApplicationName & " - " & GlobalVars.InteractivityInst.InteractivityName & " - " & GlobalVars.InteractivityInst.InteractivityWidth & " X " & GlobalVars.InteractivityInst.InteractivityHeight
            Me.Width = 745
            Me.Height = 590
            ' The preview container and the close picture are placed from the fixed form width:
            ' 745 - 21 = 724.
            pnlPreviewContainer.Width = Me.Width - 21
            btnClose.Top = Me.Height - 40
            btnClose.Visible = True
            picPreviewClose.Left = Me.Width - 21
            If IsToPublishWithSFO Then
                Me.WebBrowserPreview.Visible = False
                Me.panPreview.Visible = True
                Me.axFlshInteraction.Visible = True
                Me.axFlshInteraction.Movie = Me.FilePath
                Me.axFlshInteraction.Width = GlobalVars.InteractivityInst.InteractivityWidth
                Me.axFlshInteraction.Height = GlobalVars.InteractivityInst.InteractivityHeight
                Me.panPreview.Width = 715
                Me.panPreview.Height = 500
                Me.btnClose.Visible = True
                ' When the movie is narrower than the panel, it is centered. For a 400 wide movie,
                ' Left = CInt(357.5 - 200) = 158 under CInt's round-half-to-even. Otherwise it
                ' takes the left edge of the settings view.
                If Me.axFlshInteraction.Width < Me.panPreview.Width Then
                    Me.axFlshInteraction.Left = CInt(Me.panPreview.Width / 2 - Me.axFlshInteraction.Width / 2)
                Else
                    Me.axFlshInteraction.Left = GlobalVars.InteractivitySettingViewInst.Left
                End If
                ' The same centering is applied vertically against the 500 high panel. For a 300
                ' high movie, Top = 250 - 150 = 100.
                If Me.axFlshInteraction.Height < Me.panPreview.Height Then
                    Me.axFlshInteraction.Top = CInt(Me.panPreview.Height / 2 - Me.axFlshInteraction.Height / 2)
                Else
                    Me.axFlshInteraction.Top = GlobalVars.InteractivitySettingViewInst.Top
                End If
                Me.btnClose.Left = CInt(Me.Width / 2 - Me.btnClose.Width / 2)
            Else
                Me.WebBrowserPreview.Visible = True
                Me.panPreview.Visible = False
                Me.axFlshInteraction.Visible = False
                ' The constant 357.5 is half of the 715 wide area. A 300 wide interactivity gets
                ' Left = CInt(207.5) = 208. Wider content is clamped to 715 at Left 4, and the
                ' browser scrolls instead.
                If GlobalVars.InteractivityInst.InteractivityWidth < 715 Then
                    Me.WebBrowserPreview.Width = GlobalVars.InteractivityInst.InteractivityWidth
                    Me.WebBrowserPreview.Left = CInt(357.5 - GlobalVars.InteractivityInst.InteractivityWidth / 2)
                Else
                    Me.WebBrowserPreview.Width = 715
                    Me.WebBrowserPreview.Left = 4
                End If
                ' The constant 250 is half of the 500 high area. A 200 high interactivity gets Top
                ' = 150, while taller content is clamped to 500 at Top 4.
                If GlobalVars.InteractivityInst.InteractivityHeight < 500 Then
                    Me.WebBrowserPreview.Height = GlobalVars.InteractivityInst.InteractivityHeight
                    Me.WebBrowserPreview.Top = CInt(250 - GlobalVars.InteractivityInst.InteractivityHeight / 2)
                Else
                    Me.WebBrowserPreview.Height = 500
                    Me.WebBrowserPreview.Top = 4
                End If
                Me.btnClose.Left = CInt(Me.Width / 2 - Me.btnClose.Width / 2)
                Me.WebBrowserPreview.Navigate(Me.FilePath)
            End If

            Me.StartPosition = FormStartPosition.CenterScreen
        Catch ex As Exception
            Utils.LogException(ex, "PublishHandler.PublishHandler_Load")
        End Try
    End Sub

    Private Sub WebBrowserPreview_DocumentComplete(ByVal sender As System.Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_DocumentCompleteEvent) Handles WebBrowserPreview.DocumentComplete
        Try
            Dim MyDoc As Object
            ' Because Load clamps the browser to at most 715 by 500, scrollbars turn on only when
            ' the interactivity is larger than that area in either dimension. MyDoc is typed as
            ' Object, so the Scroll property is set through late binding on the document body.
            If (GlobalVars.InteractivityInst.InteractivityHeight <= Me.WebBrowserPreview.Height And GlobalVars.InteractivityInst.InteractivityWidth <= Me.WebBrowserPreview.Width) Then
                MyDoc = WebBrowserPreview.Document.body
                MyDoc.Scroll = "no"
            Else
                MyDoc = WebBrowserPreview.Document.body
                MyDoc.Scroll = "yes"
            End If
        Catch ex As Exception
            Utils.LogException(ex, "PublishHandler.WebBrowserPreview_DocumentComplete")
        End Try
    End Sub

    Private Sub PublishHandler_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' The test compares the last four characters of FilePath, in upper case, with "HTML".
            ' For "a.html" (length 6), Mid starts at 3 and yields "html". Any other ending reloads
            ' the Flash movie instead. A path shorter than four characters, or Nothing, gives Mid
            ' a start below 1, which throws into the catch.
            If e.KeyCode = Keys.F5 AndAlso UCase(Mid(Me.FilePath, Len(Me.FilePath) - 3, 4)) = "HTML" Then
                ' Navigating away first makes the second Navigate load the file again rather than
                ' staying on the same address. The Flash branch below does the same with a blank
                ' Movie value.
                Me.WebBrowserPreview.Navigate("")
                Me.WebBrowserPreview.Navigate(Me.FilePath)
            ElseIf (e.KeyCode = Keys.F5) Then
                Me.axFlshInteraction.Movie = " "
                Me.axFlshInteraction.Movie = Me.FilePath
            End If
            ' This check is separate from the F5 branches, so Escape closes the form whatever the
            ' file type.
            If (e.KeyCode = Keys.Escape) Then
                Me.Close()
            End If
        Catch ex As Exception
            Utils.LogException(ex, "PublishHandler.PublishHandler_KeyDown")
        End Try
    End Sub

    Private Sub PublishHandler_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Every close path, including Escape and picPreviewClose, passes through here, so the form
        ' and its viewer controls are disposed when it closes.
        Me.Dispose(True)
    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            Me.Close()
            Me.Dispose(True)
            ' The sender is typed as Object, so focus is called through late binding. Any failure
            ' in this handler is logged rather than raised.
            sender.focus()
        Catch ex As Exception
            Utils.LogException(ex, "PublishHandler.btnClose_Click")
        End Try
    End Sub

    Private Sub picPreviewClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picPreviewClose.Click
        Me.Close()
    End Sub

#Region "Movable Control"
    Private Sub PublishHandler_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlTitle.MouseDown, lblTitle.MouseDown, MyBase.MouseDown

        ' The cursor offset from the form's top-left is recorded here. For example, a cursor at
        ' (500,300) over a form at (400,250) gives offsets (100,50). Moving the cursor to
        ' (520,310) then places the form at (420,260).
        _xDifference = Windows.Forms.Control.MousePosition.X - Me.Location.X
        _yDifference = Windows.Forms.Control.MousePosition.Y - Me.Location.Y
        _mouseDown = True

    End Sub

    Private Sub PublishHandler_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlTitle.MouseMove, lblTitle.MouseMove, MyBase.MouseMove

        If _mouseDown Then
            ' Screen coordinates from Control.MousePosition are used instead of e.Location,
            ' because the event may come from pnlTitle, lblTitle or the form, each with its own
            ' client coordinates.
            Me.Location = New Point(System.Windows.Forms.Control.MousePosition.X - _xDifference, _
                System.Windows.Forms.Control.MousePosition.Y - _yDifference)
        End If

    End Sub

    Private Sub PublishHandler_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlTitle.MouseUp, lblTitle.MouseUp, MyBase.MouseUp

        ' Releasing over any of the three controls stops the drag. A release outside them leaves
        ' _mouseDown set until the next MouseUp.
        _mouseDown = False

    End Sub
#End Region

End Class
