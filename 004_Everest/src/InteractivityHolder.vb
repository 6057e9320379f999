''' <summary>
''' Hosts an interactive Flash movie in a form, answering the movie's FSCommand requests and
''' offering a right-click menu of editor actions. The FSCommand and mouse handlers are public and
''' carry no Handles clause, so whatever code creates the Flash control must attach them. Both read
''' shared state from GlobalVars: folder paths come from InteractivityInst, and each menu action
''' forwards to InteractivityEditorViewInst. Each method catches its own exceptions and logs them
''' under CLASSNAME plus its name instead of rethrowing, so a failure never reaches the form's
''' caller.
''' </summary>
Public Class InteractivityHolder
    Inherits System.Windows.Forms.Form

    Const CLASSNAME = "InteractivityHolder"

    Private _IsSaved As Boolean
    Public Property IsSaved() As Boolean
        Get
            Return _IsSaved
        End Get
        Set(ByVal value As Boolean)
            _IsSaved = value
        End Set
    End Property

    Public Sub FsCommandforInteractivity(ByVal sender As Object, ByVal e As AxShockwaveFlashObjects._IShockwaveFlashEvents_FSCommandEvent)
        Try
            Select Case e.command
                Case "getvar"
                    Dim SWFInfoFile As String = GlobalVars.InteractivityInst.InteractivityFolderPath & _
                            "\" & "Activities" & "\" & _
                            GlobalVars.InteractivityInst.InteractivityDLL
                    ' The movie reads the activity file from xmlPath. The picture and sound paths
                    ' end in a backslash so the movie can append file names directly.
                    sender.SetVariable("xmlPath", SWFInfoFile)
                    sender.SetVariable("picPath", GlobalVars.InteractivityInst.InteractivityFolderPath & _
                            "\" & "Pics" & "\")
                    sender.SetVariable("soundPath", GlobalVars.InteractivityInst.InteractivityFolderPath & _
                           "\" & "Waves" & "\")
                Case "alert"
                    ' The movie's argument text is shown unchanged in a modal message box.
                    MsgBox(e.args)

            End Select
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & "." & "FsCommandforInteractivity")
        End Try
    End Sub

    Private Sub InteractivityHolder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The holder starts out marked as saved each time the form loads.
            _IsSaved = True
            Me.Dock = DockStyle.Fill
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & "." & "InteractivityHolder_Load")
        End Try
    End Sub

    Public Sub ShowRightClickMenuForInteractivity(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            ' Only the right button opens the menu; every other button is ignored.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim pLoc As New Point(e.X, e.Y)
                ' The shared ctxInteraction menu is attached to whichever control raised the
                ' event. The click point is relative to that control, so the menu opens where the
                ' user clicked.
                sender.ContextMenu = ctxInteraction
                sender.ContextMenu.Show(sender, pLoc)
            End If
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & "." & "ShowRightClickMenuForInteractivity")
        End Try

    End Sub


    ''' <summary>
    ''' Each menu handler from here down only forwards to the matching method on
    ''' InteractivityEditorViewInst, so the actual behavior lives there.
    ''' </summary>
    Private Sub mnuSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        Try
            GlobalVars.InteractivityEditorViewInst.SaveInteractivity()
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & "." & "mnuSave_Click")
        End Try
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Try
            GlobalVars.InteractivityEditorViewInst.DeleteInteractivity()
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & "." & "mnuDelete_Click")
        End Try
    End Sub

    Private Sub mnuClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Try
            GlobalVars.InteractivityEditorViewInst.CloseInteractivity()
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & "." & "mnuClose_Click")
        End Try
    End Sub

    Private Sub ctsmnuDetailedCustomization_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctsmnuDetailedCustomization.Click
        Try
            GlobalVars.InteractivityEditorViewInst.DetailedCustomization()
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & "." & "ctsmnuDetailedCustomization_Click")
        End Try
    End Sub

    Private Sub ctsmnuWizardCustomization_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctsmnuWizardCustomization.Click
        Try
            GlobalVars.InteractivityEditorViewInst.WizardCustomization()
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & "." & "ctsmnuWizardCustomization_Click")
        End Try
    End Sub

    Private Sub ctxPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxPreview.Click
        Try
            GlobalVars.InteractivityEditorViewInst.Preview()
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & "." & "ctxPreview_Click")
        End Try
    End Sub

    Private Sub ctxPublish_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxPublish.Click
        Try
            GlobalVars.InteractivityEditorViewInst.Publish()
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & "." & "ctxPublish_Click")
        End Try
    End Sub


End Class
