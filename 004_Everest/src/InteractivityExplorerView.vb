' Runs a tree-based explorer panel for interactivities and turns tree actions into named commands
' for the application controller. The tree has three fixed nodes: the root, a new-interactivity
' entry and an opened-interactivities folder. Each opened interactivity is a child of that folder
' whose Tag holds its path, and ProcessSelectionTreeNode routes each selection by that Tag. Load
' must run before Show and before any other member, because they all use the InteractivityExplorer
' form that Load creates. Before the current interactivity is left, SaveInteractivity asks about
' unsaved changes and returns a code that callers check before they go on. Every Function and Sub
' catches its exceptions and logs them under its own name instead of rethrowing them.
Option Strict Off
Option Explicit On
Public Class InteractivityExplorerView
    Private Const CLASSNAME As String = "InteractivityExplorerView"
    ''' <summary>
    ''' MsgBox returns an Integer. Because Option Strict is Off, the Select Case in
    ''' SaveInteractivity converts it implicitly to compare with these strings; 6 and 7 are the Yes
    ''' and No values of MsgBoxResult.
    ''' </summary>
    Private Const CONST_YES As String = "6"
    Private Const CONST_NO As String = "7"
    Private Const CONST_CANCEL As String = "3"
    Dim _InteractivityExplorer As InteractivityExplorer
    ''' <summary>
    ''' Path of the interactivity being added or looked up. AddInteractivity stores it as a node
    ''' Tag, and SelectTreeNode matches node Tags against it.
    ''' </summary>
    Dim _SelectedInteractivity As String
    ''' <summary>
    ''' Path to drop from the opened-interactivities folder. RemoveNode compares it with node Tags,
    ''' ignoring case.
    ''' </summary>
    Dim _RemoveThisInteractivity As String
    ''' <summary>
    ''' Reference to the form's image list, copied by GetTheImageListForTree while the tree is
    ''' built. It stays Nothing until GenerateInteractivityExplorerTree has run, and
    ''' AddInteractivity and RemoveNode assign it back to the tree.
    ''' </summary>
    Dim _ImageList As ImageList

    Public Property InteractivityExplorerForm() As InteractivityExplorer
        Get
            InteractivityExplorerForm = _InteractivityExplorer
        End Get
        Set(ByVal Value As InteractivityExplorer)
            _InteractivityExplorer = Value
        End Set
    End Property


    ''' <summary>
    ''' The property name keeps its spelling because callers bind to it. It reads and writes
    ''' _SelectedInteractivity.
    ''' </summary>
    Public Property SelectedInteracivity() As String
        Get
            SelectedInteracivity = _SelectedInteractivity
        End Get
        Set(ByVal Value As String)
            _SelectedInteractivity = Value
        End Set
    End Property


    Public Property RemoveThisInteractivity() As String
        Get
            RemoveThisInteractivity = _RemoveThisInteractivity
        End Get
        Set(ByVal Value As String)
            _RemoveThisInteractivity = Value
        End Set
    End Property

    ''' <summary>
    ''' Clears the current interactivity path, so SaveInteractivity's same-path check (which returns
    ''' 3) cannot match the old path. It then selects the root's first child, which is the
    ''' new-interactivity node in the order GenerateInteractivityExplorerTree adds nodes.
    ''' </summary>
    Public Function SelectNewInteractivityNode()
        Try
            GlobalVars.InteractivityInst.InteractivityPath = ""
            If Not IsNothing(_InteractivityExplorer.tvWorkspaceTree.Nodes(0).Nodes(0)) Then

                _InteractivityExplorer.tvWorkspaceTree.SelectedNode = _InteractivityExplorer.tvWorkspaceTree.Nodes(0).Nodes(0)
            End If
        Catch exception As Exception
            Utils.LogException(exception, "InteractivityExplorerView.SelectNewInteractivityNode")
        End Try
    End Function

    Public Function Load()
        Try
            ' Every other member of this class uses this instance, so Load has to run first.
            _InteractivityExplorer = New InteractivityExplorer
        Catch exception As Exception
            Utils.LogException(exception, "InteractivityExplorerView.Load")
        End Try
    End Function

    Public Function Show()
        Try
            ' A child form inside a panel: TopLevel False, as an MDI child would be. Mono refuses a
            ' form with an MdiParent in a panel's Controls, so MdiParent is not set.
            _InteractivityExplorer.TopLevel = False
            _InteractivityExplorer.Parent = GlobalVars.EverestMainInst.panExplorer
            _InteractivityExplorer.Dock = System.Windows.Forms.DockStyle.Fill
            GlobalVars.EverestMainInst.panExplorer.Controls.Add(_InteractivityExplorer)

            ' Hands the manager's list of opened interactivities to the form before the tree is
            ' rebuilt.
            _InteractivityExplorer.OpenedInteractivityPathList = GlobalVars.InteractivityManagerInst.OpenedInteractivitiesList
            Me.GenerateInteractivityExplorerTree()
            ' With HideSelection False, the tree keeps showing the selected node after it loses
            ' focus.
            _InteractivityExplorer.tvWorkspaceTree.HideSelection = False
            ' Index 1 under the root is the opened-interactivities folder, the second child added
            ' by GenerateInteractivityExplorerTree. The panel therefore opens with that folder
            ' selected, and ExpandAll then shows all of the tree's nodes.
            _InteractivityExplorer.tvWorkspaceTree.SelectedNode = _InteractivityExplorer.tvWorkspaceTree.Nodes(0).Nodes(1)
            _InteractivityExplorer.tvWorkspaceTree.ExpandAll()
            _InteractivityExplorer.Show()
        Catch exception As Exception
            Utils.LogException(exception, "InteractivityExplorerView.Show")
        End Try
    End Function

    Private Function GetTheImageListForTree()
        Try
            ' Takes the form's image list, so the image indexes 0 to 3 used on tree nodes point
            ' into that list.
            _ImageList = _InteractivityExplorer._ImageList

        Catch exception As Exception
            Utils.LogException(exception, "InteractivityExplorerView.GetTheImageListForTree")
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the tree from empty with three fixed nodes: the root, tagged with the application
    ''' name (image 0); a new-interactivity child (image 1); and the opened-interactivities folder
    ''' (image 2), which is saved on the form. Each fixed node's Tag is the same as its text, so
    ''' ProcessSelectionTreeNode can tell it from an interactivity node, whose Tag is a path. Show
    ''' and SelectNewInteractivityNode depend on this child order.
    ''' </summary>
    Private Function GenerateInteractivityExplorerTree()
        Try
            Dim parentViewTreeNode As TreeNode
            Dim childViewTreeNode As TreeNode
            _InteractivityExplorer.tvWorkspaceTree.Nodes.Clear()
            ' The image list has to be fetched before it is assigned to the tree on the next line,
            ' or the tree would get Nothing.
            GetTheImageListForTree()
            _InteractivityExplorer.tvWorkspaceTree.ImageList = _ImageList
            parentViewTreeNode = _InteractivityExplorer.tvWorkspaceTree.Nodes.Add(Utils.INIManager.ApplicationName)
            parentViewTreeNode.Tag = Utils.INIManager.ApplicationName
            parentViewTreeNode.ImageIndex = 0
            parentViewTreeNode.SelectedImageIndex = 0

            childViewTreeNode = parentViewTreeNode.Nodes.Add(Utils.GetString("NewInteractivity1"))
            childViewTreeNode.Tag = Utils.GetString("NewInteractivity1")
            childViewTreeNode.ImageIndex = 1
            childViewTreeNode.SelectedImageIndex = 1

            ' The folder node is kept on the form so that later adds, lookups and removals can
            ' reach its children directly, without searching the tree.
            _InteractivityExplorer.OpenedInteractivityTreeNode = parentViewTreeNode.Nodes.Add(Utils.GetString("OpenedInteractivities"))
            _InteractivityExplorer.OpenedInteractivityTreeNode.Tag = Utils.GetString("OpenedInteractivities")
            _InteractivityExplorer.OpenedInteractivityTreeNode.ImageIndex = 2
            _InteractivityExplorer.OpenedInteractivityTreeNode.SelectedImageIndex = 2

        Catch exception As Exception
            Utils.LogException(exception, "InteractivityExplorerView.GenerateInteractivityExplorerTree")
        End Try
    End Function

    ''' <summary>
    ''' Adds the interactivity in _SelectedInteractivity under the opened folder and selects it. The
    ''' node text is the name taken from the parsed file name, the Tag is the full path, and the
    ''' image index is 3.
    ''' </summary>
    Public Function AddInteractivity()
        Try
            Dim interactivityViewTN As TreeNode
            ' The form's flag is cleared before the selection changes. SelectTreeNode and
            ' ProcessSelectionTreeNode also clear it before they act on a selection.
            _InteractivityExplorer.IsToCallAfterSelectNode = False
            _InteractivityExplorer.OpenedInteractivityPathList = GlobalVars.InteractivityManagerInst.OpenedInteractivitiesList
            interactivityViewTN = _InteractivityExplorer.OpenedInteractivityTreeNode.Nodes.Add(Utils.GetName((Utils.ParseFileName(_SelectedInteractivity))))
            interactivityViewTN.Tag = _SelectedInteractivity
            interactivityViewTN.ImageIndex = 3
            interactivityViewTN.SelectedImageIndex = 3
            _InteractivityExplorer.tvWorkspaceTree.SelectedNode = interactivityViewTN
            ' A node was just added, so this count is at least 1 whenever the add succeeded. The
            ' settings view is then cleared, and the image list and the folder's image are set
            ' again.
            If _InteractivityExplorer.OpenedInteractivityTreeNode.GetNodeCount(False) <> 0 Then
                GlobalVars.InteractivitySettingViewInst.ClearAll()
                _InteractivityExplorer.tvWorkspaceTree.ImageList = _ImageList
                _InteractivityExplorer.OpenedInteractivityTreeNode.ImageIndex = 2
            End If
        Catch exception As Exception
            Utils.LogException(exception, "InteractivityExplorerView.AddInteractivity")
        End Try
    End Function

    ''' <summary>
    ''' ProcessSelectionTreeNode puts the selected node's Tag into the form's SeletedInteractivity
    ''' before calling this. This method passes that value to the controller and runs the
    ''' LoadInteractivity command.
    ''' </summary>
    Public Function TreeNodeSeletected()
        Try
            GlobalVars.ApplicationControllerInst.SelectedInteractivity = _InteractivityExplorer.SeletedInteractivity
            GlobalVars.ApplicationControllerInst.ExecuteCommand("LoadInteractivity")
        Catch exception As Exception
            Utils.LogException(exception, "InteractivityExplorerView.TreeNodeSeletected")
        End Try
    End Function

    Public Function ShowStartup()
        Try
            ' If no interactivities are open, the root node is selected before the startup command
            ' runs.
            If _InteractivityExplorer.OpenedInteractivityTreeNode.GetNodeCount(False) = 0 Then
                _InteractivityExplorer.tvWorkspaceTree.SelectedNode = _InteractivityExplorer.tvWorkspaceTree.Nodes(0)
            End If
            GlobalVars.ApplicationControllerInst.ExecuteCommand("ShowStartup")
        Catch exception As Exception
            Utils.LogException(exception, "InteractivityExplorerView.ShowStartup")
        End Try

    End Function

    ''' <summary>
    ''' Selects the first opened-interactivity node whose Tag equals _SelectedInteractivity,
    ''' comparing both in upper case. For example, "Lesson1" matches "LESSON1". If nothing matches,
    ''' the selection is left as it was.
    ''' </summary>
    Public Function SelectTreeNode()
        Dim interactivityColl As TreeNodeCollection

        Try
            ' If the tree has not been built, the collection stays Nothing and the search is
            ' skipped.
            If Not _InteractivityExplorer.OpenedInteractivityTreeNode Is Nothing Then
                interactivityColl = _InteractivityExplorer.OpenedInteractivityTreeNode.Nodes
            End If
            If Not interactivityColl Is Nothing Then
                Dim interactivityNode As TreeNode
                For Each interactivityNode In interactivityColl
                    If (UCase(interactivityNode.Tag) = UCase(_SelectedInteractivity)) Then
                        _InteractivityExplorer.IsToCallAfterSelectNode = False
                        _InteractivityExplorer.tvWorkspaceTree.SelectedNode = interactivityNode
                        Exit For
                    End If
                Next
            End If
        Catch exception As Exception
            Utils.LogException(exception, "InteractivityExplorerView.SelectTreeNode")
        End Try
    End Function

    ''' <summary>
    ''' Removes the first opened node whose Tag matches _RemoveThisInteractivity in a text
    ''' comparison. The loop stops after that match, so only one node is removed even if two nodes
    ''' have the same Tag.
    ''' </summary>
    Public Function RemoveNode()
        Dim interactivityNode As TreeNode
        Dim prevNode As TreeNode
        Dim selNode As String
        Try
            For Each interactivityNode In _InteractivityExplorer.OpenedInteractivityTreeNode.Nodes
                selNode = interactivityNode.Tag
                If (StrComp(selNode, _RemoveThisInteractivity, CompareMethod.Text) = 0) Then
                    ' The previous sibling has to be read before Remove, because a detached node
                    ' no longer has siblings.
                    prevNode = interactivityNode.PrevNode
                    interactivityNode.Remove()
                    If Not prevNode Is Nothing Then
                        _InteractivityExplorer.IsToCallAfterSelectNode = True
                    End If
                    ' Example for the opened list [A, B, C]. Removing B leaves prevNode = A, and
                    ' the flag is set. Removing A gives no previous sibling, but two nodes remain,
                    ' so the flag is set and prevNode becomes B.
                    If prevNode Is Nothing Then
                        If _InteractivityExplorer.OpenedInteractivityTreeNode.GetNodeCount(False) <> 0 Then
                            _InteractivityExplorer.IsToCallAfterSelectNode = True
                            prevNode = _InteractivityExplorer.OpenedInteractivityTreeNode.Nodes(0)
                        End If
                    End If
                    ' When the last opened node goes, the folder's image and the tree's image list
                    ' are set again. A lone node's removal leaves the flag as it was.
                    If _InteractivityExplorer.OpenedInteractivityTreeNode.GetNodeCount(False) = 0 Then
                        _InteractivityExplorer.tvWorkspaceTree.ImageList = _ImageList
                        _InteractivityExplorer.OpenedInteractivityTreeNode.ImageIndex = 2
                    End If
                    Exit For
                End If
            Next
        Catch exception As Exception
            Utils.LogException(exception, "InteractivityExplorerView.RemoveNode")
        End Try
    End Function

    ''' <summary>
    ''' Shows the startup screen through the controller without changing the tree selection.
    ''' ShowStartup, by contrast, first moves the selection to the root when no interactivities are
    ''' open.
    ''' </summary>
    Public Function ShowStartupForm()
        Try
            GlobalVars.ApplicationControllerInst.ExecuteCommand("ShowStartup")
        Catch exception As Exception
            Utils.LogException(exception, "InteractivityExplorerView.ShowStartupForm")
        End Try
    End Function

    Public Function NewInteractivity()
        Try
            GlobalVars.ApplicationControllerInst.ExecuteCommand("NewInteractivity")
        Catch exception As Exception
            Utils.LogException(exception, "InteractivityExplorerView.NewInteractivity")
        End Try
    End Function

    ''' <summary>
    ''' cancelFlag is reset on entry so that a cancel left over from an earlier prompt cannot block
    ''' this selection. Each branch first asks SaveInteractivity whether the current work may be
    ''' left, then acts on the selected node's Tag.
    ''' </summary>
    Public Sub ProcessSelectionTreeNode()
        Utils.cancelFlag = False
        Dim msgValue As Integer
        Try
            If Not _InteractivityExplorer.tvWorkspaceTree.SelectedNode Is Nothing Then
                If Not _InteractivityExplorer.tvWorkspaceTree.SelectedNode.Tag Is Nothing Then 'added in to take care of null exception when it happens
                    ' This branch is taken by any Tag other than the three fixed labels, which
                    ' means an opened interactivity's path.
                    If _InteractivityExplorer.tvWorkspaceTree.SelectedNode.Tag <> Utils.INIManager.ApplicationName And _
                        _InteractivityExplorer.tvWorkspaceTree.SelectedNode.Tag <> Utils.GetString("NewInteractivity1") And _
                        _InteractivityExplorer.tvWorkspaceTree.SelectedNode.Tag <> Utils.GetString("OpenedInteractivities") Then
                        _InteractivityExplorer.IsToCallAfterSelectNode = False
                        REngineCustomization.Utils.newClickTest = False
                        ' Codes 1 (Save As done) and 2 (nothing to save, saved, or discarded) both
                        ' load the selected interactivity. Code 3 (the selection is the
                        ' interactivity already open) and code 9 (cancel) leave everything as it
                        ' is.
                        msgValue = SaveInteractivity()
                        Select Case msgValue
                            Case 1
                                'Save as
                                _InteractivityExplorer.SeletedInteractivity = _InteractivityExplorer.tvWorkspaceTree.SelectedNode.Tag
                                TreeNodeSeletected()
                            Case 2
                                'saved already
                                _InteractivityExplorer.SeletedInteractivity = _InteractivityExplorer.tvWorkspaceTree.SelectedNode.Tag
                                TreeNodeSeletected()
                            Case 3
                        End Select
                    ElseIf _InteractivityExplorer.tvWorkspaceTree.SelectedNode.Tag = Utils.GetString("OpenedInteractivities") Then
                        _InteractivityExplorer.IsToCallAfterSelectNode = False
                        msgValue = SaveInteractivity()
                        ' Code 9 comes together with cancelFlag being set, so this check stops the
                        ' move to the startup screen only when the user cancelled the prompt.
                        If Not (Utils.cancelFlag = True And msgValue = 9) Then
                            GlobalVars.ApplicationControllerInst.ExecuteCommand("ShowStartup")
                            GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm = Nothing
                        End If
                    ElseIf _InteractivityExplorer.tvWorkspaceTree.SelectedNode.Tag = Utils.GetString("NewInteractivity") Then
                        _InteractivityExplorer.IsToCallAfterSelectNode = False
                        ' The handler stops on code 3. Otherwise, unless the prompt was cancelled,
                        ' the editor's form reference is dropped and a new interactivity is
                        ' started.
                        If SaveInteractivity() = 3 Then
                            Exit Sub
                        Else
                            If Utils.cancelFlag = False Then
                                GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm = Nothing
                                Me.NewInteractivity()
                            End If
                        End If

                    ElseIf _InteractivityExplorer.tvWorkspaceTree.SelectedNode.Tag = Utils.INIManager.ApplicationName Then
                        _InteractivityExplorer.IsToCallAfterSelectNode = False
                        ' saveFlag is reset so that only a Save made in this prompt can block the
                        ' startup form. For example, answering Yes for a titled item runs
                        ' SaveInteractivity, which sets saveFlag and returns 2, and then the
                        ' startup form is not shown. Answering No leaves saveFlag False, and the
                        ' startup form is shown.
                        Utils.saveFlag = False
                        msgValue = SaveInteractivity()
                        If msgValue = 3 Then
                            Exit Sub
                        Else
                            If Utils.saveFlag = False Then
                                If Not (Utils.cancelFlag = True And msgValue = 9) Then
                                    GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm = Nothing
                                    Me.ShowStartupForm()
                                End If
                            End If
                        End If
                    ElseIf _InteractivityExplorer.tvWorkspaceTree.SelectedNode.Tag = Utils.GetString("NewInteractivity1") Then
                        _InteractivityExplorer.IsToCallAfterSelectNode = False
                        If SaveInteractivity() = 3 Then
                            Exit Sub
                        Else
                            If Utils.cancelFlag = False Then
                                GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm = Nothing
                                Me.NewInteractivity()
                            End If
                        End If
                    ElseIf _InteractivityExplorer.tvWorkspaceTree.SelectedNode.Tag = Utils.GetString("NewMyRaptivity") Then
                        _InteractivityExplorer.IsToCallAfterSelectNode = False
                        ' Any code except 3 opens the explorer and then shows the startup form,
                        ' and a cancel (code 9) is treated the same way.
                        If SaveInteractivity() <> 3 Then
                            GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm = Nothing
                            GlobalVars.ApplicationControllerInst.ExecuteCommand("OpenMyRaptivityExplorer")
                            Me.ShowStartupForm()
                        End If
                    End If
                End If
            End If
        Catch exception As Exception
            Utils.LogException(exception, "InteractivityExplorerView.ProcessSelectionTreeNode")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Saves through the controller with no prompt and no return code. Callers that must decide
    ''' whether to continue use SaveInteractivity instead.
    ''' </summary>
    Public Function SaveWithoutAsking()
        Try
            GlobalVars.ApplicationControllerInst.ExecuteCommand("SaveInteractivity")
        Catch exception As Exception
            Utils.LogException(exception, "InteractivityExplorerView.SaveWithoutAsking")
        End Try
    End Function

    ''' <summary>
    ''' Return codes: 2 when no editor form is open, when the form is saved and no cancel is
    ''' pending, or after Yes on a titled item or No; 3 when the selected node is the interactivity
    ''' already open; 1 after a successful Save As of an untitled item; 9 on Cancel. If an exception
    ''' is caught, the Integer default 0 is returned.
    ''' </summary>
    Public Function SaveInteractivity() As Integer
        Dim MsgValue As Integer
        Dim strMessage As String
        Try
            If GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm Is Nothing Then
                Return 2
            End If
            'prevent multiple saves
            If (Not GlobalVars.InteractivityInst.InteractivityName Is Nothing) Then
                ' Tag is an Object, so ToUpper is late-bound here under Option Strict Off. A
                ' selected Tag "Lesson1" and a current path "LESSON1" give 3, and no prompt is
                ' shown.
                If _InteractivityExplorer.tvWorkspaceTree.SelectedNode.Tag.ToUpper = GlobalVars.InteractivityInst.InteractivityPath.ToUpper Then
                    MsgValue = 3
                    Return MsgValue
                End If
            End If

            ' A pending cancelFlag makes the prompt appear again even for a saved form.
            If GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved = False OrElse Utils.cancelFlag = True Then
                ' Status 0 marks an untitled interactivity. It changes the closing text of the
                ' message, and Yes then means Save As instead of Save.
                If (GlobalVars.InteractivityInst.InteractivityStatus = 0) Then
                    strMessage = Utils.GetString("SaveInteractivity_Message") & _
                            GlobalVars.InteractivityInst.InteractivityName & " " & _
                            Utils.GetString("SaveInteractivityIfNo")
                Else
                    strMessage = Utils.GetString("SaveInteractivity_Message") & _
                        GlobalVars.InteractivityInst.InteractivityName & " " & _
                        Utils.GetString("SaveInteractivtyIfChanges")
                End If

                MsgValue = MsgBox(strMessage, MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, Utils.INIManager.ApplicationName)

                Select Case MsgValue
                    Case CONST_YES
                        If (GlobalVars.InteractivityInst.InteractivityStatus = 0) Then
                            ' Both flags are cleared before Save As. If Save As fails, the
                            ' repeated prompt then starts from a clean state.
                            Utils.cancelFlag = False
                            Utils.saveFlag = False
                            If GlobalVars.ApplicationControllerInst.ExecuteCommand("SaveAsInteractivity") Then
                                GlobalVars.InteractivityEditorViewInst.RefreshInteractivity()
                                Return 1
                            Else
                                ' A failed Save As shows the prompt again. The result of that
                                ' inner call is passed back.
                                Return SaveInteractivity()
                            End If
                        Else
                            GlobalVars.ApplicationControllerInst.ExecuteCommand("SaveInteractivity")
                            Utils.saveFlag = True
                            Return 2
                        End If
                    Case CONST_NO
                        ' No marks the form saved so it is not asked about again. An untitled item
                        ' is also discarded and closed, and 2 lets the caller go on.
                        Utils.saveFlag = False
                        Utils.cancelFlag = False
                        With GlobalVars.InteractivityEditorViewInst
                            .SelectedInteractivityForm.IsSaved = True
                        End With
                        If (GlobalVars.InteractivityInst.InteractivityStatus = 0) Then
                            GlobalVars.ApplicationControllerInst.ExecuteCommand("DonotSaveUntiteld")
                            GlobalVars.ApplicationControllerInst.ExecuteCommand("CloseInteractivity")
                        End If
                        Return 2
                    ' 2 is the Cancel value of MsgBoxResult. cancelFlag is set and 9 returned, and
                    ' callers test the two together.
                    Case "2"
                        Utils.cancelFlag = True
                        Return 9
                End Select
            Else
                Return 2
            End If
        Catch exception As Exception
            Utils.LogException(exception, "InteractivityExplorerView.SaveInteractivity")
        End Try
    End Function


    Public Function DeleteInteractivity()
        Try
            ' This and the wrappers after it only send one named command to the application
            ' controller and log any exception.
            GlobalVars.ApplicationControllerInst.ExecuteCommand("DeleteInteractivity")
        Catch exception As Exception
            Utils.LogException(exception, "InteractivityExplorerView.DeleteInteractivity")
        End Try
    End Function

    Public Function CloseInteractivity()
        Try
            GlobalVars.ApplicationControllerInst.ExecuteCommand("CloseInteractivity")
        Catch exception As Exception
            Utils.LogException(exception, "InteractivityExplorerView.CloseInteractivity")
        End Try
    End Function

    Public Function DetailedCustomization()
        Try
            GlobalVars.ApplicationControllerInst.ExecuteCommand("DetailedCustomization")
        Catch exception As Exception
            Utils.LogException(exception, "InteractivityExplorerView.DetailedCustomization")
        End Try
    End Function

    Public Function ExpressCustomization()
        Try
            GlobalVars.ApplicationControllerInst.ExecuteCommand("ExpressCustomization")
        Catch exception As Exception
            Utils.LogException(exception, "InteractivityExplorerView.ExpressCustomization")
        End Try
    End Function

    Public Function Preview()
        Try
            GlobalVars.ApplicationControllerInst.ExecuteCommand("Preview")
        Catch exception As Exception
            Utils.LogException(exception, "InteractivityExplorerView.Preview")
        End Try
    End Function

    Public Function Publish()
        Try
            ' Publishing runs the controller's AcceptPublishSettings command.
            GlobalVars.ApplicationControllerInst.ExecuteCommand("AcceptPublishSettings")
        Catch exception As Exception
            Utils.LogException(exception, "InteractivityExplorerView.Publish")
        End Try
    End Function

End Class
