' Runs a modal picker for attaching an image, audio or video file to an interaction. TypeSelected
' must be set before the form loads, because Load uses it to fill the gallery list and to set up
' the window's labels and buttons. Files come in from the browse dialog, an assets folder, an
' image cropping editor or a sound recorder loaded at run time. Each of these paths writes a path
' into FileName and then calls Utils.AddFiletoList(Me), so FileName passes the value to that
' helper. Insert copies the selected entry into FileName, sets DialogResult OK and hides the form,
' while close and Escape hide it with Cancel.
#Region " Imports "

Option Explicit On

Imports System.Reflection

#End Region

#Region " Forms"

Friend Class frmObjectAttachment
	Inherits System.Windows.Forms.Form

#Region " Declarations "

	Const CLASSNAME As String = "frmObjectAttachment"

    ''' <summary>
    ''' Shared slot for a path. It is written just before each Utils.AddFiletoList(Me) call, and on
    ''' Insert it ends up holding the selected gallery entry.
    ''' </summary>
    Private msFileName As String
    ''' <summary>
    ''' Chooses the media kind. Load, the tooltip, Browse, and the preview border painting all
    ''' branch on this value.
    ''' </summary>
    Private mEnmTypeSelected As Utils.EnmActionType
    ''' <summary>
    ''' Only stored and returned within this form.
    ''' </summary>
    Private msWinStr As String

#End Region

#Region " Initialise Windows and Application Icons "

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' If the icon file is missing or unreadable, the error is logged and the form keeps its
        ' default icon. Construction still succeeds.
        Try

            Dim sDirectory As String = Utils.INIManager.ApplicationInstallPath
            Dim sFile As String = Utils.INIManager.ApplicationName & ".ico"
            Me.Icon = New Icon(IO.Path.Combine(sDirectory, sFile))

        Catch excep As Exception
            Utils.LogException(excep, "frmObjectAttachment.New()")
        End Try

    End Sub

    ''' <summary>
    ''' A plain pass-through to msWinStr, with no checks or side effects.
    ''' </summary>
    Public Property WinSizeStr() As String
        Get
            Return msWinStr
        End Get
        Set(ByVal value As String)
            msWinStr = value
        End Set
    End Property

    ''' <summary>
    ''' Load reads this property, so it must be assigned before the form is first shown.
    ''' </summary>
    Public Property TypeSelected() As Utils.EnmActionType
        Get
            Return mEnmTypeSelected
        End Get
        Set(ByVal Value As Utils.EnmActionType)
            mEnmTypeSelected = Value
        End Set
    End Property

    ''' <summary>
    ''' A plain pass-through to msFileName. Callers read it after the dialog returns OK.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return msFileName
        End Get
        Set(ByVal Value As String)
            msFileName = Value
        End Set
    End Property

#End Region

#Region " Check box preview "

    ''' <summary>
    ''' Checking the box shows a preview of the current list entry. Unchecking it resets the whole
    ''' preview area to its placeholder state.
    ''' </summary>
    Private Sub chkPreview_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkPreview.CheckStateChanged
        Try
            lblShowSound.Text = ""
            If chkPreview.Checked = True Then

                ' In VB an empty string compares equal to Nothing, so an empty selection text
                ' exits here before any preview is attempted.
                If lstGallery.Text = Nothing Then Exit Sub

                LblText.Visible = False
                Call Utils.ShowPreview(lstGallery.Text, Me)
            Else
                LblText.Visible = False
                LblText.Text = My.Resources.Resource.str241 & vbNewLine & My.Resources.Resource.str242
                PicSound.Visible = False
                LblPreview.Visible = True
                LblText.Visible = False
                lblShowSound.Visible = False
                ImgPicPreview.Image = Nothing
                ' Sends stop and then close to the media control, so playing audio or video is
                ' halted before the preview area is cleared.
                MediaPreview.Command = "stop"
                MediaPreview.Command = "Close"
                ' The placeholder text is restored and brought to the front, and the Flash preview
                ' is stopped and sent behind it.
                LblText.BringToFront()
                ShFlashPreview.Stop()
                ShFlashPreview.SendToBack()
            End If
        Catch excep As Exception
            Utils.LogException(excep, "frmObjectAttachment.chkPreview_CheckStateChanged")
        End Try
    End Sub

#End Region

#Region " Browse Form "

    Private Sub CmdBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdBrowse.Click

        ' Any runtime error jumps to errhandle, which logs it unless the dialog was cancelled.
        On Error GoTo errhandle

        ' For pictures, preview is switched on before the dialog opens. This fires the
        ' CheckStateChanged handler, which previews the current list entry.
        If TypeSelected = Utils.EnmActionType.EnmPicture Then
            chkPreview.CheckState = CheckState.Checked
        End If

        ' The old file name is cleared so that the dialog does not open with the last pick already
        ' filled in.
        DlgResourceType.FileName = ""
        Dim dlgResult As DialogResult = DlgResourceType.ShowDialog
        If dlgResult = DialogResult.Cancel Then Exit Sub

        If DlgResourceType.FileName <> Nothing Then
            FileName = DlgResourceType.FileName
            ' After adding the file, the Insert button and the empty-list hint are refreshed from
            ' the list count. The same toggle is used in Load and after sound recording.
            Utils.AddFiletoList(Me)
            If lstGallery.Items.Count = 0 Then
                CmdOk.Enabled = False
                lbllstgallarymessage.Visible = True
                lbllstgallarymessage1.Visible = True
            Else
                CmdOk.Enabled = True
                lbllstgallarymessage.Visible = False
                lbllstgallarymessage1.Visible = False
            End If

            If chkPreview.Checked = False Then
                LblText.Visible = False
            End If

        End If

        Exit Sub
errhandle:

        Select Case Err.Number
            Case 32755 'cancel was pressed
                Exit Sub
            Case Else
                Utils.LogException(Err.GetException(), "frmObjectAttachment.CmdBrowse_Click")
        End Select

    End Sub

#End Region

#Region " OK Button - Back to the window state "

    ''' <summary>
    ''' With no selection, a message is shown and the method returns before DialogResult is set, so
    ''' the form stays open.
    ''' </summary>
    Private Sub CmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOk.Click
        Try
            MediaPreview.Command = "Close"
            Cursor.Current = Cursors.Default

            Dim intResID As Integer
            If lstGallery.SelectedItem Is Nothing Then
                intResID = 155
                MsgBox(Utils.GetString(intResID), MsgBoxStyle.Information, Utils.INIManager.ApplicationName)
                Exit Sub
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
            FileName = CStr(lstGallery.SelectedItem)
            ' EndsWith is case-sensitive here, so only lower-case .flv, .ogv or .mp4 names trigger
            ' the extra video message. It also appears only when the application name matches one
            ' specific value.
            If FileName.EndsWith(".flv") Or FileName.EndsWith(".ogv") Or FileName.EndsWith(".mp4") Then
                If Utils.INIManager.ApplicationName = "Raptivity Presenter" Then
                    intResID = 233
                    MsgBox(Utils.GetString(intResID) & Utils.mgstrVideoPath & Utils.GetString(234), MsgBoxStyle.Information, Utils.INIManager.ApplicationName)
                End If
            End If
            ' Hide rather than Close keeps the instance alive, so the caller can still read
            ' FileName and DialogResult.
            Me.Hide()

        Catch excep As Exception
            Utils.LogException(excep, "frmObjectAttachment.CmdOk_Click")
        End Try
    End Sub

#End Region

#Region " Frame Enbled or Disbled Object Sub Routings "

    Private Sub frmObjectAttachment_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim formBackColor As System.Drawing.Color
        ' Theme colours are parsed from HTML colour strings stored in the resources, then applied
        ' to the title panel and every action button.
        formBackColor = System.Drawing.ColorTranslator.FromHtml(My.Resources.Resource.FormBackColor)
        Dim buttonColor As System.Drawing.Color
        buttonColor = System.Drawing.ColorTranslator.FromHtml(My.Resources.Resource.FormButtonColor)
        Dim titleColor As System.Drawing.Color
        titleColor = System.Drawing.ColorTranslator.FromHtml(My.Resources.Resource.FormTitleColor)
        Dim buttonMouseOverColor As System.Drawing.Color
        buttonMouseOverColor = System.Drawing.ColorTranslator.FromHtml(My.Resources.Resource.FormButtonMouseOverColor)

        Try
            Me.BackColor = formBackColor
            Me.pnlTitlebg.BackColor = titleColor
            Me.pnlTitlebg.BackgroundImage = My.Resources.Resource.publish_screen_topbar
            Me.btnAssets.BackColor = buttonColor
            Me.btnAssets.BackgroundImage = My.Resources.Resource.Button_gradient
            Me.btnAssets.FlatAppearance.MouseDownBackColor = buttonMouseOverColor
            Me.btnAssets.FlatAppearance.MouseOverBackColor = buttonMouseOverColor

            Me.CmdBrowse.BackColor = buttonColor
            Me.CmdBrowse.BackgroundImage = My.Resources.Resource.Button_gradient
            Me.CmdBrowse.FlatAppearance.MouseDownBackColor = buttonMouseOverColor
            Me.CmdBrowse.FlatAppearance.MouseOverBackColor = buttonMouseOverColor

            Me.CmdOk.BackColor = buttonColor
            Me.CmdOk.BackgroundImage = My.Resources.Resource.Button_gradient
            Me.CmdOk.FlatAppearance.MouseDownBackColor = buttonMouseOverColor
            Me.CmdOk.FlatAppearance.MouseOverBackColor = buttonMouseOverColor
            Me.btnSoundRecorder.BackColor = buttonColor
            Me.btnSoundRecorder.BackgroundImage = My.Resources.Resource.Button_gradient
            Me.btnSoundRecorder.FlatAppearance.MouseDownBackColor = buttonMouseOverColor
            Me.btnSoundRecorder.FlatAppearance.MouseOverBackColor = buttonMouseOverColor

            Me.btnImageEditor.BackColor = buttonColor
            Me.btnImageEditor.BackgroundImage = My.Resources.Resource.Button_gradient
            Me.btnImageEditor.FlatAppearance.MouseDownBackColor = buttonMouseOverColor
            Me.btnImageEditor.FlatAppearance.MouseOverBackColor = buttonMouseOverColor

            ' For a real type, the list is loaded from Utils and the dialog filter caption is set.
            ' For EnmNone, only the filter caption is set, and the list keeps whatever the
            ' designer gave it.
            If TypeSelected <> Utils.EnmActionType.EnmNone Then
                Utils.LoadFileList(TypeSelected, Me)
                Utils.SetFilterCaption(TypeSelected, Me)
            Else
                TypeSelected = Utils.EnmActionType.EnmNone
                Utils.SetFilterCaption(TypeSelected, Me)
            End If

            SetBrowseButtonToolTip()
            LblPreview.Visible = True
            lblShowSound.Text = ""

            ' With an empty list, Insert is disabled and a hint names the media kind. The gap of
            ' spaces in the hint text leaves room for the lbllstgallarymessage1 label shown beside
            ' it.
            If lstGallery.Items.Count = 0 Then
                If TypeSelected = Utils.EnmActionType.EnmVideo Then
                    CmdOk.Enabled = False
                    lbllstgallarymessage.Visible = True
                    Me.lbllstgallarymessage.Text = "Browse for video files to be added here. Once added, select the required file and click on             below."
                    lbllstgallarymessage1.Visible = True
                ElseIf TypeSelected = Utils.EnmActionType.EnmSound Then
                    CmdOk.Enabled = False
                    lbllstgallarymessage.Visible = True
                    Me.lbllstgallarymessage.Text = "Browse for audio files to be added here. Once added, select the required file and click on             below."
                    lbllstgallarymessage1.Visible = True
                Else
                    CmdOk.Enabled = False
                    lbllstgallarymessage.Visible = True
                    Me.lbllstgallarymessage.Text = "Browse for image files to be added here. Once added, select the required file and click on             below."
                    lbllstgallarymessage1.Visible = True
                End If
            Else
                CmdOk.Enabled = True
                lbllstgallarymessage.Visible = False
                lbllstgallarymessage1.Visible = False
            End If

            ' The next three blocks run in order, and later ones overwrite earlier ones. For
            ' EnmVideo, the sound block's Else sets "Insert Image" and the picture block's Else
            ' sets "Insert Audio". The video block then sets "Insert Video", which is what
            ' remains.
            If TypeSelected = Utils.EnmActionType.EnmSound Then
                Me.lblTitle.Text = "Insert Audio"
                Me.LblList.Text = "Interaction Audio"
                Me.btnSoundRecorder.Visible = True
                Me.LblPreview.Visible = True
            Else
                Me.lblTitle.Text = "Insert Image"
                Me.LblList.Text = "Interaction Images"
                Me.btnSoundRecorder.Visible = False
                Me.LblPreview.Visible = True
                Me.chkPreview.Visible = False
            End If

            If TypeSelected = Utils.EnmActionType.EnmPicture Then
                Me.chkPreview.Checked = True
                Me.lblTitle.Text = "Insert Image"
                Me.LblList.Text = "Interaction Images"
                Me.btnImageEditor.Visible = True
                Me.chkPreview.Visible = False
                ' The assets button appears only when the lower-cased application name equals one
                ' specific value. For every other name it is hidden.
                If Utils.INIManager.ApplicationName.ToLower = "raptivity" Then
                    Me.btnAssets.Visible = True
                Else
                    Me.btnAssets.Visible = False
                End If
            Else
                ' For sound, this Else is what turns preview on and hides the image editor. It
                ' also sets the audio title a second time.
                Me.chkPreview.Checked = True
                Me.btnImageEditor.Visible = False
                Me.lblTitle.Text = "Insert Audio"
                Me.LblList.Text = "Interaction Audio"
                Me.btnAssets.Visible = False
            End If

            ' Video turns off the preview checkbox and the preview label entirely, so selecting a
            ' video never gets an automatic preview through the checkbox path.
            If TypeSelected = Utils.EnmActionType.EnmVideo Then
                Me.chkPreview.Checked = False
                Me.chkPreview.Enabled = False
                Me.chkPreview.Visible = False
                Me.chkPreview.Text = "Preview Video"
                Me.btnImageEditor.Visible = False
                Me.lblTitle.Text = "Insert Video"
                Me.LblList.Text = "Interaction Video"
                Me.LblPreview.Visible = False
                Me.btnAssets.Visible = False
            End If

            ' Resets a shared Utils flag to "0" on every load, after all other setup has finished.
            Utils.SavedImClose = "0"

        Catch excep As Exception
            Utils.LogException(excep, "frmObjectAttachment.frmObjectAttachment_Load")
        End Try
    End Sub

    ''' <summary>
    ''' Picks the Browse tooltip from a resource string ID for each media kind. For EnmNone, or any
    ''' other value, the tooltip is left unchanged.
    ''' </summary>
    Private Sub SetBrowseButtonToolTip()
        Try
            Select Case TypeSelected
                Case Utils.EnmActionType.EnmPicture
                    ToolTip1.SetToolTip(CmdBrowse, Utils.GetString(14413))
                Case Utils.EnmActionType.EnmSound
                    ToolTip1.SetToolTip(CmdBrowse, Utils.GetString(14414))
                Case Utils.EnmActionType.EnmVideo
                    ToolTip1.SetToolTip(CmdBrowse, Utils.GetString(14415))
                Case Utils.EnmActionType.EnmFlash
                    ToolTip1.SetToolTip(CmdBrowse, Utils.GetString(14416))
            End Select
        Catch excep As Exception
            Utils.LogException(excep, "frmObjectAttachment.SetBrowseButtonToolTip")
        End Try
    End Sub

#End Region

#Region " Resource List Box "

    ''' <summary>
    ''' The supported-format label is hidden while Utils.ShowPreview runs and shown again
    ''' afterwards. If the preview throws, the label stays hidden. When preview is off, the sound
    ''' icon and text label are hidden first.
    ''' </summary>
    Private Sub lstGallery_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstGallery.SelectedIndexChanged
        ' This ListViewItem is created on every selection change but is not used afterwards.
        Dim listitem As New System.Windows.Forms.ListViewItem
        Try
            lblSupportedFormat.Visible = False
            If chkPreview.Checked = True Then
            Else
                LblText.Visible = False
                PicSound.Visible = False
            End If
            Call Utils.ShowPreview(lstGallery.SelectedItem, Me)
            lblSupportedFormat.Visible = True
        Catch excep As Exception
            Utils.LogException(excep, "frmObjectAttachment.lstGallery_SelectedIndexChanged")
        End Try
    End Sub

#End Region

#Region " Assets button "

    Private Sub btnAssets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAssets.Click
        Try
            ' Limits the dialog to jpg, gif and png files and opens it in the Assets folder under
            ' the install path. The path is built by plain concatenation, so it relies on the
            ' install path ending with a separator.
            dlgAssets.Filter = "Picture Files(*.jpg;*.gif;*.png;)|*.jpg;*.gif;*.png;"
            dlgAssets.InitialDirectory = Utils.INIManager.ApplicationInstallPath & "Assets"
            dlgAssets.FileName = ""
            Dim dlgResult As DialogResult = dlgAssets.ShowDialog
            If dlgResult = DialogResult.Cancel Then Exit Sub

            ' The same hand-off as Browse: FileName is set, then Utils.AddFiletoList(Me) is
            ' called. Unlike Browse, the Insert button state is not refreshed here.
            If dlgAssets.FileName <> Nothing Then
                FileName = dlgAssets.FileName
                Utils.AddFiletoList(Me)

                If chkPreview.Checked = False Then
                    LblText.Visible = False
                    LblText.Text = My.Resources.Resource.str241 & vbNewLine & My.Resources.Resource.str242
                End If
            End If
        Catch excep As Exception
            Utils.LogException(excep, "frmObjectAttachment.btnAssets_Click")
        End Try
    End Sub

#End Region

#Region " Image Editor "

    ''' <summary>
    ''' Opens the cropper on the selected entry. If it returns OK with a cropped path, that path is
    ''' added to the list as a new file. The editor is always disposed in Finally.
    ''' </summary>
    Private Sub btnImageEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImageEditor.Click
        Dim objImgEditor As New frmImageEditor
        Try
            objImgEditor.FileName = CType(Me.lstGallery.SelectedItem, String)
            Dim dlgResult As DialogResult = objImgEditor.ShowDialog

            If dlgResult = DialogResult.OK Then
                If objImgEditor.CroppedFileName <> Nothing Then
                    FileName = objImgEditor.CroppedFileName
                    Utils.AddFiletoList(Me)
                End If
            End If
        Catch excep As Exception
            Utils.LogException(excep, "frmObjectAttachment.btnImageEditor_Click")
        Finally
            objImgEditor.Dispose()
        End Try
    End Sub

#End Region

#Region " Sound recording "

    Private Sub btnSoundRecorder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSoundRecorder.Click
        ' Both start as plain Objects and are reached through late binding. If no matching type is
        ' found, the ShowDialog call below fails and the error is logged.
        Dim frmsoundrecorder As Object = New Object
        Dim frmsoundrecordertypehandler As Object = New Object
        Try
            Me.chkPreview.CheckState = CheckState.Unchecked
            Dim processInfo As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Utils.INIManager.ApplicationInstallPath & "\cswavrec.dll")
            Dim asmType As Type
            ' Every type whose full name contains "mainform" is instantiated. Those whose names
            ' also contain "handler" become the file-name holder, and the others become the
            ' recorder window. If several match, the last one of each kind is kept.
            For Each asmType In processInfo.GetTypes
                If asmType.FullName.ToLower.Contains("mainform") Then
                    If Not asmType.FullName.ToLower.Contains("handler") Then
                        frmsoundrecorder = processInfo.CreateInstance(asmType.FullName)
                    Else
                        frmsoundrecordertypehandler = processInfo.CreateInstance(asmType.FullName)
                    End If
                End If
            Next
            ' Only when the recorder returns OK is each name in the handler's _fileNames list
            ' passed through FileName into Utils.AddFiletoList, one at a time.
            If frmsoundrecorder.ShowDialog = DialogResult.OK Then
                If Not frmsoundrecordertypehandler._fileNames Is Nothing Then
                    If frmsoundrecordertypehandler._fileNames.Count <> 0 Then
                        For index As Integer = 0 To frmsoundrecordertypehandler._fileNames.Count - 1
                            FileName = frmsoundrecordertypehandler._fileNames(index)
                            Utils.AddFiletoList(Me)
                        Next
                    End If
                End If
            End If
            If lstGallery.Items.Count = 0 Then
                CmdOk.Enabled = False
                lbllstgallarymessage.Visible = True
                lbllstgallarymessage1.Visible = True
            Else
                CmdOk.Enabled = True
                lbllstgallarymessage.Visible = False
                lbllstgallarymessage1.Visible = False
            End If

        Catch excep As Exception
            Utils.LogException(excep, "frmObjectAttachment.btnSoundRecorder_Click")
        Finally
            ' Empties the handler's _fileNames list by removing the first entry once for each
            ' original entry. For example, with three names the loop runs three times and always
            ' removes item 0. FileName keeps the last name removed.
            Try
                If Not frmsoundrecordertypehandler._fileNames Is Nothing Then
                    If frmsoundrecordertypehandler._fileNames.Count <> 0 Then
                        For i As Integer = 0 To frmsoundrecordertypehandler._fileNames.Count - 1
                            FileName = frmsoundrecordertypehandler._fileNames(0)
                            frmsoundrecordertypehandler._fileNames.Remove(FileName)
                        Next
                    End If
                End If
            Catch excep As Exception
                Utils.LogException(excep, "frmObjectAttachment.btnSoundRecorder_Click")
            End Try
            ' The recorder window is disposed only if the created object implements IDisposable.
            ' Both references are then dropped.
            If TypeOf frmsoundrecorder Is IDisposable Then DirectCast(frmsoundrecorder, IDisposable).Dispose()
            frmsoundrecorder = Nothing
            frmsoundrecordertypehandler = Nothing
        End Try
    End Sub
#End Region

#Region " Picture close "

    ''' <summary>
    ''' Works the same way as Escape: media is closed, DialogResult is set to Cancel, and the form
    ''' is hidden rather than closed.
    ''' </summary>
    Private Sub pic_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_close.Click
        Try
            MediaPreview.Command = "Close"
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Hide()
        Catch ex As Exception
            Utils.LogException(ex, "frmObjectAttachment.pic_close_Click")
        End Try
    End Sub

#End Region

#Region "GetStatus"

    ''' <summary>
    ''' Owner-drawn list rows. Selected rows get a light grey fill drawn over the default
    ''' background, and all text is drawn in black.
    ''' </summary>
    Private Sub lstGallery_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstGallery.DrawItem
        e.DrawBackground()
        Try
            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                ' Draw the background of the ListBox control for each item.
                e.Graphics.FillRectangle(Brushes.LightGray, e.Bounds)
            End If
            e.Graphics.DrawString(lstGallery.GetItemText(lstGallery.Items(e.Index)), e.Font, Brushes.Black, e.Bounds)
            ' Draw the focus rectangle
            e.DrawFocusRectangle()
        Catch ex As Exception
            Utils.LogException(ex, "frmObjectAttachment.lstGallery_DrawItem")
        End Try
    End Sub

#End Region

#Region "Panel Preview Paint"

    ''' <summary>
    ''' Draws a one-pixel grey border for picture and sound types only. Width-1 and Height-1 keep
    ''' the right and bottom edges inside the panel. For example, a 200x150 panel gives a rectangle
    ''' spanning pixels 0 to 199 and 0 to 149.
    ''' </summary>
    Private Sub pnlPreview_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlPreview.Paint
        Try
            If TypeSelected = Utils.EnmActionType.EnmPicture Or TypeSelected = Utils.EnmActionType.EnmSound Then
                Dim pen As New System.Drawing.Pen(Color.Gray, 1.0F)
                e.Graphics.DrawRectangle(pen, 0, 0, pnlPreview.Width - 1, pnlPreview.Height - 1)
                pen.Dispose()
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmObjectAttachment.lstGallery_DrawItem")
        End Try
    End Sub

#End Region

#Region " Mouse down/Move Events "

    ''' <summary>
    ''' Drag state for the borderless window. While the flag is set, the offsets between the pointer
    ''' and the form's top-left corner stay fixed.
    ''' </summary>
    Private _mouseDown As Boolean = False
    Private _xDifference As Integer
    Private _yDifference As Integer

    Private Sub frmObjectAttachment_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseDown, pnlTitlebg.MouseDown, MyBase.MouseDown
        Try
            ' Records the pointer's offset in screen coordinates. For example, a form at (100,50)
            ' pressed at (130,60) gives offsets of 30 and 10.
            _xDifference = MousePosition.X - Me.Location.X
            _yDifference = MousePosition.Y - Me.Location.Y
            _mouseDown = True
        Catch ex As Exception
            Utils.LogException(ex, "frmObjectAttachment.frmObjectAttachment_MouseDown")
        End Try
    End Sub

    Private Sub frmObjectAttachment_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseMove, pnlTitlebg.MouseMove, MyBase.MouseMove
        Try
            If _mouseDown Then
                ' Keeps the recorded offset. With offsets of 30 and 10, moving the pointer to
                ' (200,100) places the form at (170,90).
                Dim p As Point = New Point(MousePosition.X - _xDifference, MousePosition.Y - _yDifference)
                Me.Location = p
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmObjectAttachment.frmObjectAttachment_MouseMove")
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the flag on release stops later mouse moves from moving the form.
    ''' </summary>
    Private Sub frmObjectAttachment_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseUp, pnlTitlebg.MouseUp, MyBase.MouseUp
        _mouseDown = False
    End Sub
#End Region

#Region " Button Enabled"

    ''' <summary>
    ''' Swaps the Insert button's back colour between the normal and disabled theme colours. The
    ''' fore colour is white in both states because CmdOk_Paint draws the label with it.
    ''' </summary>
    Private Sub CmdOk_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdOk.EnabledChanged
        Try
            Dim buttonColor As System.Drawing.Color = System.Drawing.ColorTranslator.FromHtml(My.Resources.Resource.FormButtonColor)
            Dim disablebuttonColor As System.Drawing.Color = System.Drawing.ColorTranslator.FromHtml(My.Resources.Resource.FormButtonColorDisable)
            If sender.enabled = False Then
                Me.CmdOk.ForeColor = System.Drawing.Color.White
                Me.CmdOk.BackColor = disablebuttonColor
            Else
                Me.CmdOk.ForeColor = System.Drawing.Color.White
                Me.CmdOk.BackColor = buttonColor
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmObjectAttachment.CmdOk_EnabledChanged")
        End Try
    End Sub

#End Region

#Region " Button color Changed to disable to enable"

    ''' <summary>
    ''' Each paint blanks the button's own text and draws "Insert" centred in the fore colour
    ''' instead. So the label reads "Insert" whatever Text was set to.
    ''' </summary>
    Private Sub CmdOk_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles CmdOk.Paint
        Try
            Dim btn As Object = CType(sender, Button)
            Dim brush As Object = New SolidBrush(CType(btn.ForeColor, Color))
            'Create the format object
            Dim fmt As Object = New StringFormat
            fmt.Alignment = StringAlignment.Center
            fmt.LineAlignment = StringAlignment.Center

            'Clear the button's text
            CmdOk.Text = String.Empty

            'Tell e, THIS guy to draw a string with brush from its font, for the given rectangle, with the given format (text style)
            e.Graphics.DrawString("Insert", btn.Font, brush, New RectangleF(0, 0, btn.Width, btn.Height), fmt)

            'We don't need this anymore, so lets get rid of it
            brush.Dispose()
            'We don't need this anymore, so lets get rid of it
            fmt.Dispose()
        Catch excep As Exception
            Utils.LogException(excep, "frmObjectAttachment.CmdOk_Paint")
        End Try
    End Sub

#End Region

#Region " Keydown Escape"

    ''' <summary>
    ''' Escape closes the media preview, sets Cancel and hides the form. This handler fires only if
    ''' the form receives the key event.
    ''' </summary>
    Private Sub frmObjectAttachment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Keys.Escape Then
                MediaPreview.Command = "Close"
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Hide()
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmObjectAttachment.frmObjectAttachment_KeyDown")
        End Try
    End Sub

#End Region

End Class
#End Region
