''' <summary>
''' A form that hosts an interactivity's Flash content inside the main MDI window, answers the
''' content's FSCommand requests and routes its right-click menu to
''' GlobalVars.InteractivityEditorViewInst. On "getvar" FsCommandforInteractivity reads the current
''' GlobalVars.InteractivityInst and pushes data, picture, sound and video folder paths plus a
''' tracking output type back into the movie. The load handler docks the form in
''' GlobalVars.EverestMainInst and attaches the right-click handler. Each menu item calls one
''' matching method on the shared view instance, so the open interactivity lives in that global
''' state and not in this form. Every handler logs exceptions and never rethrows them.
''' </summary>
Public Class InteractivityEditor

#Region "Constants"

    Private Const CLASSNAME As String = "InteractivityEditor"

#End Region

#Region "Members"

    ''' <summary>
    ''' The property below returns and replaces this same reference, so every caller works on one
    ''' shared list.
    ''' </summary>
    Private _OpenedInteractivities As ArrayList


#End Region


#Region "Properties"
    Public Property OpenedInteractiviesList() As ArrayList
        Get
            Return _OpenedInteractivities
        End Get
        Set(ByVal Value As ArrayList)
            _OpenedInteractivities = Value
        End Set
    End Property

    Private _IsSaved As Boolean
    ''' <summary>
    ''' The setter only stores the flag, so setting True can still read back False while
    ''' SavedImClose is "0".
    ''' </summary>
    Public Property IsSaved() As Boolean
        Get
            ' Not saved either while the editor holds a change it has not saved (SavedImClose "0").
            Return _IsSaved AndAlso REngineCustomization.Utils.SavedImClose <> "0"
        End Get
        Set(ByVal value As Boolean)
            _IsSaved = Value
        End Set
    End Property

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' function/method to receive the frame commands to save it in the
    ''' xml file
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub FsCommandforInteractivity(ByVal sender As System.Object, ByVal e As AxShockwaveFlashObjects._IShockwaveFlashEvents_FSCommandEvent)
        Try
            ' Only "getvar" and "alert" are handled; any other command from the movie is ignored.
            Select Case e.command
                Case "getvar"

                    Dim filepath As String
                    ' The data path is always InteractivityFolderPath plus "\Activities\" plus
                    ' InteractivityDLL, and only an output type of XML (any case) swaps the
                    ' extension: "Quiz.dll" becomes "...\Activities\Quiz.xml". A missing
                    ' OutPutType keeps the name unchanged.
                    If Not IsNothing(GlobalVars.InteractivityInst.OutPutType) Then
                        If (StrComp(GlobalVars.InteractivityInst.OutPutType.ToUpper, "XML", CompareMethod.Text) = 0) Then
                            filepath = GlobalVars.InteractivityInst.InteractivityFolderPath + "\Activities\" + GlobalVars.InteractivityInst.InteractivityDLL
                            Dim index As Integer
                            ' If InteractivityDLL has no dot, LastIndexOf gives -1, Substring
                            ' throws and the Catch logs it before any variable reaches the movie.
                            index = filepath.LastIndexOf(".")
                            filepath = filepath.Substring(0, index) + ".xml"
                        Else
                            filepath = GlobalVars.InteractivityInst.InteractivityFolderPath + "\Activities\" + GlobalVars.InteractivityInst.InteractivityDLL
                        End If
                    Else
                        filepath = GlobalVars.InteractivityInst.InteractivityFolderPath + "\Activities\" + GlobalVars.InteractivityInst.InteractivityDLL
                    End If

                    ' sender is typed Object, so SetVariable is resolved late on the Flash control
                    ' that raised the event.
                    sender.SetVariable("xmlPath", filepath)

                    '''for getting the path configured for Pictures       
                    sender.SetVariable("picPath", GlobalVars.InteractivityInst.InteractivityFolderPath + "\Pics\")
                    
                    ' When IsActive is False the movie gets empty sound and video folders, while
                    ' the picture folder is always sent.
                    If IsActive = False Then
                        sender.SetVariable("soundPath", "")
                        sender.SetVariable("videoPath", "")
                    Else
                        sender.SetVariable("soundPath", GlobalVars.InteractivityInst.InteractivityFolderPath + "\Waves\")
                        sender.SetVariable("videoPath", GlobalVars.InteractivityInst.InteractivityFolderPath + "\Video\")
                    End If


                    ''for javascripttrackingwizardname
                    If (GlobalVars.InteractivityInst.IsTrackInJavaScript = True) Then
                        sender.SetVariable("outputType", GetString("Tracking_HTML"))
                        Exit Sub
                    End If

                    ''for shared object tracking wizard
                    If (GlobalVars.InteractivityInst.IsTrackInSharedObject = True) Then
                        sender.SetVariable("outputType", GetString("Tracking_Shared_Object"))
                        Exit Sub
                    End If

                Case "alert"
                    ' The movie's own message text (e.args) is shown as a plain message box.
                    MsgBox(e.args)
            End Select

        Catch ex As Exception
            ' The error is logged and swallowed, so variables already set before the failure stay
            ' in the movie.
            LogException(ex, "InteractivityEditor.FsCommandforInteractivity")
        End Try
    End Sub

    ''' <summary>
    ''' Displaying the RightClick Menu
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub ShowRightClickMenuForInteractivity(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim currentmousepos As Point
        Try
            ' Other buttons pass through with no effect.
            If e.Button = MouseButtons.Right Then
                currentmousepos = New Point(e.X, e.Y)
                ' The menu is attached to whichever control raised the event before showing it, at
                ' the click point relative to that control.
                sender.ContextMenuStrip = ctxmnuInteraction
                sender.ContextMenuStrip.Show(sender, currentmousepos)

            End If

        Catch ex As Exception
            LogException(ex, "InteractivityEditor.ShowRightClickMenuForInteractivity")
        End Try

    End Sub

    ''' <summary>
    ''' Called on loading of InteractivityEditor Form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub InteractivityEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            lblInformationText.Text = GetString("InteractivityViewer_Message")
            ' Hooked here rather than in the designer, so only right-clicks on the form surface
            ' itself open the menu.
            AddHandler Me.MouseDown, AddressOf ShowRightClickMenuForInteractivity
            ' Must run before Dock so the form fills the main window's client area as an MDI
            ' child.
            Me.MdiParent = GlobalVars.EverestMainInst
            Me.Dock = DockStyle.Fill
        Catch ex As Exception
            LogException(ex, "InteractivityEditor.InteractivityEditor_Load")
        End Try

    End Sub

    ''' <summary>
    ''' Delting the interactivity
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Try
            ' The form holds no interactivity state of its own; deletion, like the other menu
            ' actions below, is done entirely by the shared view instance.
            GlobalVars.InteractivityEditorViewInst.DeleteInteractivity()
        Catch ex As Exception
            LogException(ex, "InteractivityEditor.mnuDelete_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Closing the interactivity
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Try
            ' Closing goes through the view instance, which decides what happens to the open
            ' interactivity.
            GlobalVars.InteractivityEditorViewInst.CloseInteractivity()
        Catch ex As Exception
            LogException(ex, "InteractivityEditor.mnuClose_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Calling Detailed Customization
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ctsmnuDetailedCustomization_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctsmnuDetailedCustomization.Click
        Try
            ' Failures inside the view's customization are logged here and leave the form open.
            GlobalVars.InteractivityEditorViewInst.DetailedCustomization()
        Catch ex As Exception
            LogException(ex, "InteractivityEditor.ctsmnuDetailedCustomization_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Calling Wizard Customization
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ctsmnuWizardCustomization_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctsmnuWizardCustomization.Click
        Try
            ' Same routing as detailed customization, to the wizard path of the view instance.
            GlobalVars.InteractivityEditorViewInst.WizardCustomization()
        Catch ex As Exception
            LogException(ex, "InteractivityEditor.ctsmnuWizardCustomization_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Calling Preview
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ctxPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxPreview.Click
        Try
            ' Preview runs in the view instance; this form only forwards the click.
            GlobalVars.InteractivityEditorViewInst.Preview()
        Catch ex As Exception
            LogException(ex, "InteractivityEditor.ctxPreview_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Calling Publish
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ctxPublish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxPublish.Click
        Try
            ' Publish is forwarded the same way, with any exception logged under this handler's
            ' name.
            GlobalVars.InteractivityEditorViewInst.Publish()
        Catch ex As Exception
            LogException(ex, "InteractivityEditor.ctxPublish_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Calling Save
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuSaveInteractivity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveInteractivity.Click
        Try
            ' Saving runs in the view instance; IsSaved above reflects it only if that code sets
            ' the flag.
            GlobalVars.InteractivityEditorViewInst.SaveInteractivity()
        Catch ex As Exception
            LogException(ex, "InteractivityEditor.mnuSaveInteractivity_Click")
        End Try
    End Sub

    Private Sub InteractivityEditor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub
End Class
