''' <summary>
''' Hosts the workspace tree of interactivities and turns clicks, keys and expand or collapse events
''' on it into calls on the shared explorer view, which does the actual selecting, saving, deleting,
''' previewing and publishing. Selecting a node runs ProcessSelectionTreeNode through either
''' AfterSelect or MouseDown. Two flags coordinate them. _IsToCallAfterSelectNode keeps processing
''' from running again while a cancelled selection is rolled back to prevNode. _ExpandFlag, raised
''' by expand and collapse, makes the next selection pass skip processing once. Nodes tagged with
''' the application name or the NewInteractivity, NewInteractivity1 or OpenedInteractivities strings
''' are treated as structural and get no context menu and no Delete-key action.
''' </summary>
Public Class InteractivityExplorer
    Inherits Form
    Private Const CLASSNAME As String = "InteractivityExplorer"

    ''' <summary>
    ''' The getter of OpenedInteractivityPathList returns this same list object, so changes a caller
    ''' makes to it are seen here; the setter replaces it outright.
    ''' </summary>
    Private _OpenedInteractivitiesPathList As New ArrayList
    ''' <summary>
    ''' Starts as an empty string and is only read or written through SeletedInteractivity in this
    ''' class.
    ''' </summary>
    Dim _SelectedInteractivity As String = ""
    Dim _OpenedInteractivityNode As TreeNode
    ''' <summary>
    ''' Set by BeforeCollapse and AfterExpand. While True, the next AfterSelect or left-button
    ''' MouseDown skips ProcessSelectionTreeNode and then clears it, so the selection pass that
    ''' follows an expand or collapse is not processed.
    ''' </summary>
    Dim _ExpandFlag As Boolean
    ''' <summary>
    ''' True lets the selection handlers process a node. It is False only while a cancelled
    ''' selection is being reverted, so the AfterSelect raised by that revert does nothing, and it
    ''' is set back to True afterwards.
    ''' </summary>
    Dim _IsToCallAfterSelectNode As Boolean

    ''' <summary>
    ''' Handlers reset this to True after each selection pass that _ExpandFlag does not suppress, so
    ''' a False set from outside lasts at most until then.
    ''' </summary>
    Public Property IsToCallAfterSelectNode() As Boolean
        Get
            Return Me._IsToCallAfterSelectNode
        End Get
        Set(ByVal Value As Boolean)
            Me._IsToCallAfterSelectNode = Value
        End Set
    End Property

    Public Property OpenedInteractivityPathList() As ArrayList
        Get
            Return _OpenedInteractivitiesPathList
        End Get
        Set(ByVal Value As ArrayList)
            _OpenedInteractivitiesPathList = Value
        End Set
    End Property

    Public Property SeletedInteractivity() As String
        Get
            Return _SelectedInteractivity
        End Get
        Set(ByVal Value As String)
            _SelectedInteractivity = Value
        End Set
    End Property

    Public Property OpenedInteractivityTreeNode() As TreeNode
        Get
            Return _OpenedInteractivityNode
        End Get
        Set(ByVal Value As TreeNode)
            _OpenedInteractivityNode = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub InteractivityExplorer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
        Catch ex As Exception
            LogException(ex, "InteractivityExplorer.InteractivityExplorer_Load")
        End Try
    End Sub

#Region " Form Control events "

    Private Sub tvWorkspaceTree_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvWorkspaceTree.MouseDown
        Try
            Dim recPoint As Point
            Dim resFlag As Boolean
            resFlag = False
            Dim selectedNode As TreeNode
            selectedNode = tvWorkspaceTree.GetNodeAt(e.X, e.Y) 'Identifies the Node clicked

            If (selectedNode Is Nothing) Then
                ' Exit without doing anything if no node was clicked.
                Exit Sub
            Else
                ' When the core pack check reports the extended-days state through resFlag, the
                ' click is refused: a message is shown, IsFullyPaid is cleared and the node is not
                ' selected.
                If IsPackActivated(GetString("RAPTIVITY_COREPACK"), resFlag) = True Then
                    If resFlag = True Then
                        MsgBox(GetString("EXTENDED_DAYS"), MsgBoxStyle.Information, INIManager.ApplicationName)
                        IsFullyPaid = False
                        Exit Sub
                    End If
                End If

                Me._IsToCallAfterSelectNode = True
                ' Another node is processed by the AfterSelect that the assignment raises, except a
                ' NewInteractivity1 node, which AfterSelect leaves to this handler.
                Dim processHere As Boolean = tvWorkspaceTree.SelectedNode Is selectedNode OrElse StrComp(CStr(selectedNode.Tag), GetString("NewInteractivity1"), CompareMethod.Text) = 0
                ' processHere must be worked out before this assignment, because afterwards the
                ' clicked node is always the selected one. The assignment raises BeforeSelect,
                ' which records prevNode, and raises AfterSelect only when the selection really
                ' changes.
                tvWorkspaceTree.SelectedNode = selectedNode  'A clicked node is selected, as opposed to a key-based selection                 
                ' A right-click opens the context menu only while the editor's
                ' selected-interactivity form is visible and the node is not structural. The point
                ' is relative to the tree, which is the sender.
                If e.Button = Windows.Forms.MouseButtons.Right Then
                    If Not selectedNode.Tag Is Nothing Then
                        If GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.Visible = True Then
                            If selectedNode.Tag <> INIManager.ApplicationName And _
                                selectedNode.Tag <> GetString("NewInteractivity") And _
                                selectedNode.Tag <> GetString("NewInteractivity1") And _
                                    selectedNode.Tag <> GetString("OpenedInteractivities") Then
                                recPoint.X = e.X            ' x and y initialized from MouseEventArgs
                                recPoint.Y = e.Y
                                ctxInteraction.Show(DirectCast(sender, Control), recPoint)
                            End If
                        End If
                    End If
                ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
                    ' Left-click processing runs here only when AfterSelect will not do it: for
                    ' the node already selected, or for a NewInteractivity1 node. Example:
                    ' clicking the selected node again raises no AfterSelect, so this branch calls
                    ' ProcessSelectionTreeNode itself.
                    If Me._ExpandFlag = False Then
                        Me._ExpandFlag = False
                        If Me._IsToCallAfterSelectNode = True AndAlso processHere Then
                            GlobalVars.InteractivityExplorerViewInst.ProcessSelectionTreeNode()
                            ' Cleared before the possible revert, so the AfterSelect raised by
                            ' setting SelectedNode back to prevNode skips processing instead of
                            ' running it a second time.
                            Me._IsToCallAfterSelectNode = False
                            If cancelFlag Then
                                tvWorkspaceTree.SelectedNode = prevNode
                            End If
                        End If
                        Me._IsToCallAfterSelectNode = True
                    End If
                    Me._ExpandFlag = False
                End If
            End If
        Catch ex As Exception
            LogException(ex, "InteractivityExplorer.tvWorkspaceTree_MouseDown")
        End Try
    End Sub

#End Region

#Region " Context Menu Item Events "

    ''' <summary>
    ''' Each of the seven menu handlers from here through ctxPublish_Click forwards to the shared
    ''' explorer view and logs, rather than rethrows, any exception.
    ''' </summary>
    Private Sub mnuSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        Try
            GlobalVars.InteractivityExplorerViewInst.SaveWithoutAsking()
        Catch ex As Exception
            LogException(ex, "InteractivityExplorer.mnuSave_Click")
        End Try
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Try
            GlobalVars.InteractivityExplorerViewInst.DeleteInteractivity()
        Catch ex As Exception
            LogException(ex, "InteractivityExplorer.mnuDelete_Click")
        End Try
    End Sub

    Private Sub mnuClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Try
            GlobalVars.InteractivityExplorerViewInst.CloseInteractivity()
        Catch ex As Exception
            LogException(ex, "InteractivityExplorer.mnuClose_Click")
        End Try
    End Sub

    Private Sub ctsmnuDetailedCustomization_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctsmnuDetailedCustomization.Click
        Try
            GlobalVars.InteractivityExplorerViewInst.DetailedCustomization()
        Catch ex As Exception
            LogException(ex, "InteractivityExplorer.ctsmnuDetailedCustomization_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The wizard menu item maps to ExpressCustomization on the view.
    ''' </summary>
    Private Sub ctsmnuWizardCustomization_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctsmnuWizardCustomization.Click
        Try
            GlobalVars.InteractivityExplorerViewInst.ExpressCustomization()
        Catch ex As Exception
            LogException(ex, "InteractivityExplorer.ctsmnuWizardCustomization_Click")
        End Try
    End Sub

    Private Sub ctxPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxPreview.Click
        Try
            GlobalVars.InteractivityExplorerViewInst.Preview()
        Catch ex As Exception
            LogException(ex, "InteractivityExplorer.ctxPreview_Click")
        End Try
    End Sub

    Private Sub ctxPublish_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxPublish.Click
        Try
            GlobalVars.InteractivityExplorerViewInst.Publish()
        Catch ex As Exception
            LogException(ex, "InteractivityExplorer.ctxPublish_Click")
        End Try
    End Sub

    Private Sub tvWorkspaceTree_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvWorkspaceTree.Click
        Try


        Catch ex As Exception
            LogException(ex, "InteractivityExplorer.tvWorkspaceTree_Click")
        End Try
    End Sub

    Private Sub tvWorkspaceTree_BeforeCollapse(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvWorkspaceTree.BeforeCollapse
        Try
            If Not tvWorkspaceTree.SelectedNode Is Nothing AndAlso Not tvWorkspaceTree.SelectedNode.Tag Is Nothing Then
                ' _ExpandFlag is raised only when the selected node is not the
                ' OpenedInteractivities node, compared case-sensitively. If nothing is selected or
                ' its tag is Nothing, the flag keeps its previous value.
                If StrComp(CStr(tvWorkspaceTree.SelectedNode.Tag), GetString("OpenedInteractivities"), CompareMethod.Binary) <> 0 Then
                    Me._ExpandFlag = True
                Else
                    Me._ExpandFlag = False
                End If
            End If
        Catch ex As Exception
            LogException(ex, "InteractivityExplorer.tvWorkSpaceTree_BeforeCollapse")
        End Try
    End Sub

    Private Sub tvWorkspaceTree_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvWorkspaceTree.AfterExpand
        If Not tvWorkspaceTree.SelectedNode Is Nothing AndAlso Not tvWorkspaceTree.SelectedNode.Tag Is Nothing Then
            ' Same rule as BeforeCollapse, applied after a node opens.
            If StrComp(CStr(tvWorkspaceTree.SelectedNode.Tag), GetString("OpenedInteractivities"), CompareMethod.Binary) <> 0 Then
                Me._ExpandFlag = True
            Else
                Me._ExpandFlag = False
            End If
        End If
    End Sub

#End Region

#Region " Tree Click Events "

    Private Sub tvWorkspaceTree_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvWorkspaceTree.KeyDown
        Try
            ' Enter processes the current selection directly and ignores both flags.
            If e.KeyCode = Keys.Return Then
                GlobalVars.InteractivityExplorerViewInst.ProcessSelectionTreeNode()
            End If
            If e.KeyCode = Keys.Delete Then
                ' Delete ignores structural nodes; the context menu's Delete item is kept off them
                ' by the same tag test in the right-click path of MouseDown.
                If Not (tvWorkspaceTree.SelectedNode.Tag Is Nothing) Then
                    If (tvWorkspaceTree.SelectedNode.Tag <> INIManager.ApplicationName And _
                    _tvWorkspaceTree.SelectedNode.Tag <> GetString("NewInteractivity") And _
                        _tvWorkspaceTree.SelectedNode.Tag <> GetString("NewInteractivity1") And _
                        _tvWorkspaceTree.SelectedNode.Tag <> GetString("OpenedInteractivities")) Then
                        GlobalVars.InteractivityExplorerViewInst.DeleteInteractivity()
                    End If
                End If

            End If
        Catch ex As Exception
            LogException(ex, "InteractivityExplorer.tvWorkspaceTree_KeyDown")
        End Try
    End Sub

    Private Sub tvWorkspaceTree_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvWorkspaceTree.AfterSelect
        Try
            If Not IsNothing(e.Node) Then
                ' NewInteractivity1 nodes are left to MouseDown. This tag match ignores case,
                ' while the expand and collapse handlers compare OpenedInteractivities
                ' case-sensitively.
                If StrComp(CStr(e.Node.Tag), GetString("NewInteractivity1"), CompareMethod.Text) = 0 Then
                    Exit Sub
                End If
            End If

            ' Reset on every selection other than NewInteractivity1, even when the flags below
            ' skip processing.
            REngineCustomization.Utils.RightLeftAlign = False

            ' Same gate as the left-click path in MouseDown. If ProcessSelectionTreeNode leaves
            ' cancelFlag set, the selection returns to prevNode. The nested AfterSelect that this
            ' raises finds _IsToCallAfterSelectNode False and does nothing.
            If Me._ExpandFlag = False Then
                Me._ExpandFlag = False
                If Me._IsToCallAfterSelectNode = True Then
                    GlobalVars.InteractivityExplorerViewInst.ProcessSelectionTreeNode()
                    Me._IsToCallAfterSelectNode = False
                    If cancelFlag Then
                        tvWorkspaceTree.SelectedNode = prevNode
                    End If
                End If
                Me._IsToCallAfterSelectNode = True
            End If
            ' Cleared on every pass, so one expand or collapse suppresses at most one selection
            ' pass.
            Me._ExpandFlag = False
        Catch ex As Exception
            LogException(ex, "InteractivityExplorer.tvWorkspaceTree_AfterSelect")
        End Try
    End Sub

    ''' <summary>
    ''' Holds the node that was selected before the latest selection change, captured in
    ''' BeforeSelect, or Nothing if none was. MouseDown and AfterSelect restore it when cancelFlag
    ''' is set after ProcessSelectionTreeNode.
    ''' </summary>
    Public prevNode As TreeNode
    Private Sub tvWorkspaceTree_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvWorkspaceTree.BeforeSelect
        If Not IsNothing(e.Node) Then
            prevNode = tvWorkspaceTree.SelectedNode
        End If
    End Sub

#End Region
End Class
