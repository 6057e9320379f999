' Prepares an interaction-customization editor. Customize stages the interaction's working XML as
' "trial.dll" in the temp folder, along with its codebase file. It then creates the editor and
' wizard forms and gives both the same Interaction object. It writes storyboard HTML pages,
' allocates the shared collections, builds the input and output parameter trees and panels, wires
' the form's buttons, and sets undo/redo state. InteractionObject must be set before Customize
' runs, because every step reads musrInteraction. The shared controlIndx and several globals are
' reset here, so each Customize call starts them from scratch.
#Region " Imports "

Imports System.IO
Imports System.Xml
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Drawing.Text
Imports AxShockwaveFlashObjects


#End Region

Partial Public Class InteractionInterface
#Region " Constants "

    Private Const CLASSNAME As String = "InteractionInterface"

#End Region

#Region " Private Variables "

    ''' <summary>
    ''' Shared across all instances; Customize resets it to 0 and uses it as the numeric prefix of
    ''' generated control names, such as "0 508Compliant".
    ''' </summary>
    Private Shared controlIndx As Integer = 0
    ' Form object representing the XML editor
    Public mfrmInteractionXMLEditor As frmInteractionEditor
    ' <CC- Interactive Wizard Feature
    Public mfrmInteractionWizard As frmInteractionWizard
    ' CC- Interactive Wizard Feature ->
    Private Shared frmLoader As New Loader

    Private mfrmPreviewHandler As frmPreviewHandler

    ' Interaction object that contains interaction-specific data
    Private musrInteraction As Interaction

    Private _deleteNodeContextMenu As ToolStripMenuItem
    Private _copyNodeContextMenu As ToolStripMenuItem
    Private _addNodeContextMenu As ToolStripMenuItem
    Private Shared mblnMultipleReferences As Boolean = False

    'Treeview object in the XML editor
    Private mInteractionTree As System.Windows.Forms.TreeView

    'Label Object for Help Text 
    Private mctrlHelpLabel As Control
    ''' <summary>
    ''' Taken from the editor's input tree view font during Customize.
    ''' </summary>
    Private mobjControlFont As Font
    Private counter As Integer


    ' Collection object that contains the rules applicable for WIZARD
    Public mcolWizardCollection As Collection
    ' collection object to hold reference to StoryBoard panel
    Public mcolStoryBoardPanelCollection As Collection
    ' Collection object that contains the rules applicable for control controls
    Public mcolControlCollection As Collection
    ' Collection object to hold reference to PreprocessorObject
    Public mcolPreprocessorObjects As Collection
    ' Collection object to hold reference to InPlaceCustomization
    Public mcolInPlaceCustomization As Collection
    ' Collection object to hold reference to a control and its triggers
    Public mcolRelation As Collection
    ' Collection object to hold reference to a Counter and its triggers
    Public mcolCountRelation As Collection

    ''' <summary>
    ''' Recreated empty on every Customize call, like the other relation collections.
    ''' </summary>
    Public mcolParentCountRelation As Collection
    ' Collection object that contains the rules applicable for Compliance control controls
    Public mcolComplianceControls As Collection
    ' Collection object to hold reference to a reference controls
    Public mcolReferenceControls As Collection

    ''' <summary>
    ''' Recreated empty on every Customize call; unlike some of the other collections, it is not
    ''' handed to the editor form here.
    ''' </summary>
    Public mcolParentReferenceRelation As Collection

    Private Shared lintCounterRelationIndx As Integer = 0

    ' Zoom Factor
    Public TaregtViewSizeFactor As Double

    Public paramList() As String
    Private isExport As Boolean

#End Region

#Region " Properties "

    ''' <summary>
    ''' Typed Object but backed by an Interaction; the setter's CType throws InvalidCastException
    ''' for any other type, while Nothing is accepted.
    ''' </summary>
    Public Property InteractionObject() As Object
        Get
            Return musrInteraction
        End Get

        Set(ByVal Value As Object)
            musrInteraction = CType(Value, Interaction)
        End Set
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Create XML editor and register event-handlers for various controls on XML edtior form.
    ''' </summary>
    ''' <returns>True when XML editor is successfully created and relevant event-handlers are registroed </returns>
    Public Function Customize() As Boolean

        Dim lpnlInputParam As Panel
        Dim lpnlParamCustomization As Panel
        Dim lobjNode As TreeNode
        Dim lintPos As Integer
        Dim lintInputCount As Integer
        Dim lintBlankHeight As Integer
        Dim leftPosition As Integer
        Dim topPosition As Integer
        Dim lenContainer As Integer
        Dim lpnlOutputParam As Panel
        Dim larrInputList As InputParameter()
        Dim larrOutputList As InputParameter()
        Dim loutputParamNode As TreeNode
        Dim llngVersion As Long

        Dim lstrPowerPackName As String = String.Empty
        Dim lintIndx As Integer
        ' Receives CustomizeParameters' result for the input list: element 0 becomes the next
        ' vertical position and element 1 the input count.
        Dim lintRowHeightArray() As Integer
        Try


            Dim mobjFS As Object
            ' The FileSystemObject is late-bound COM, so member calls on mobjFS are resolved only
            ' at run time.
            mobjFS = CreateObject("Scripting.FileSystemObject")
            ' The temp folder must exist before any of the CopyFile calls below target it.
            If Not mobjFS.FolderExists(mstrTempFolderPath) Then
                mobjFS.CreateFolder(mstrTempFolderPath)
            End If
            ' These three pack names share the essential pack's folder when a blank template is
            ' looked up.
            If musrInteraction.InteractionPack = "IT Pack" _
               Or musrInteraction.InteractionPack = "Raptivity Presenter Essential Pack" _
               Or musrInteraction.InteractionPack = "Raptivity Web Expert Essential Pack" Then
                lstrPowerPackName = INIManager.EssentialPackName
            Else
                lstrPowerPackName = musrInteraction.InteractionPack
            End If


            ' "trial.dll" is the working copy of the interaction XML; it is created only when
            ' absent, so an existing working copy survives another Customize call.
            If Not mobjFS.FileExists(mstrTempFolderPath & "\" & "trial.dll") Then
                If BlankTemplate Then
                    If Directory.Exists(REngineCustomization.Utils.GetRaptivityApplicationPath & "\IM_Packs\" & lstrPowerPackName & "\Blank_IDX\") Then
                        ' The template name is the codebase with its extension removed, e.g.
                        ' "Quiz.swf": LastIndexOf(".") is 4 and Remove(4, 4) leaves "Quiz", so
                        ' "Quiz.dat" is copied. Remove's count of 4 requires a dot followed by
                        ' three characters.
                        mobjFS.CopyFile(REngineCustomization.Utils.GetRaptivityApplicationPath & "\IM_Packs\" & lstrPowerPackName & "\Blank_IDX\" & musrInteraction.InteractionCodebase.Remove(musrInteraction.InteractionCodebase.LastIndexOf("."), 4) & ".dat", mstrTempFolderPath & "\" & "trial.dll", True)
                        musrInteraction.PopulateFromIDXML(True, mstrTempFolderPath & "\" & "trial.dll")
                        ' Cleared so later calls copy the interaction's own XML source instead of
                        ' the blank template.
                        BlankTemplate = False
                    Else
                        ' Without a Blank_IDX folder the user is told, and the interaction's
                        ' normal XML source is used instead.
                        MsgBox(My.Resources.Resource.str261, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, REngineCustomization.Utils.GetString(101))
                        mobjFS.CopyFile(musrInteraction.InteractionXMLSource, mstrTempFolderPath & "\" & "trial.dll", True)
                        BlankTemplate = False
                    End If
                Else
                    mobjFS.CopyFile(musrInteraction.InteractionXMLSource, mstrTempFolderPath & "\" & "trial.dll", True)
                End If
            End If

            'Codebase change from 'c:\program files\rengine in InteractionMetadata xml to InteractionMetadata path in registry.
            If Not StrComp(musrInteraction.InteractionPack.ToUpper, "CIM") = 0 And Not StrComp(musrInteraction.InteractionPack, "IT Pack", Microsoft.VisualBasic.CompareMethod.Text) = 0 Then
                If Not mobjFS.FileExists(mstrTempFolderPath & "\" & musrInteraction.InteractionCodebase) Then

                    ' A non-empty Path changes only the fallback source folder, Path\Flash, versus
                    ' mstrFlashPath below.
                    If musrInteraction.Path <> "" Then
                        Dim Path As String = REngineCustomization.Utils.GetIMPackMetaDataPath()
                        Dim PathInArray As String() = Path.Split("\")
                        ' Only the first three backslash-separated segments of the metadata path
                        ' are compared. E.g. "C:\A\B\C" gives the prefix "C:\A\B", and a path with
                        ' fewer than three segments makes PathInArray(2) throw.
                        If Not musrInteraction.InteractionXMLSource.StartsWith(PathInArray(0) & "\" & PathInArray(1) & "\" & PathInArray(2)) Then
                            Dim lstrSourcePath As String = musrInteraction.InteractionXMLSource

                            ' InStrRev gives the 1-based position of the last backslash, or 0 if
                            ' there is none.
                            Dim lintIndex As Integer = InStrRev(lstrSourcePath, "\")
                            If lintIndex >= 0 Then
                                ' Keeps the folder including its trailing backslash. E.g.
                                ' "D:\x\int.xml" has length 12 and its last "\" at 5, so Right
                                ' takes 7 characters, "int.xml", and Left keeps 12 - 7 = 5,
                                ' "D:\x\". With no backslash the folder becomes empty.
                                lstrSourcePath = Left(lstrSourcePath, Len(lstrSourcePath) - Len(Right(lstrSourcePath, Len(lstrSourcePath) - lintIndex)))
                                If mobjFS.FileExists(lstrSourcePath & musrInteraction.InteractionCodebase) Then
                                    mobjFS.CopyFile(lstrSourcePath & musrInteraction.InteractionCodebase, mstrTempFolderPath & "\" & musrInteraction.InteractionCodebase, True)
                                End If
                            End If
                        Else
                            ' The XML source lies under the metadata root, so the codebase is
                            ' taken from the interaction's own Flash subfolder.
                            If mobjFS.FileExists(musrInteraction.Path & "\Flash\" & musrInteraction.InteractionCodebase) Then
                                mobjFS.CopyFile(musrInteraction.Path & "\Flash\" & musrInteraction.InteractionCodebase, mstrTempFolderPath & "\" & musrInteraction.InteractionCodebase, True)
                            End If
                        End If
                    Else
                        ' Same choice as the branch above, except that the fallback folder is
                        ' mstrFlashPath because the interaction has no Path.
                        Dim Path As String = REngineCustomization.Utils.GetIMPackMetaDataPath()
                        Dim PathInArray As String() = Path.Split("\")
                        If Not musrInteraction.InteractionXMLSource.StartsWith(PathInArray(0) & "\" & PathInArray(1) & "\" & PathInArray(2)) Then
                            Dim lstrSourcePath As String = musrInteraction.InteractionXMLSource

                            Dim lintIndex As Integer = InStrRev(lstrSourcePath, "\")
                            If lintIndex >= 0 Then
                                lstrSourcePath = Left(lstrSourcePath, Len(lstrSourcePath) - Len(Right(lstrSourcePath, Len(lstrSourcePath) - lintIndex)))
                                If mobjFS.FileExists(lstrSourcePath & musrInteraction.InteractionCodebase) Then
                                    mobjFS.CopyFile(lstrSourcePath & musrInteraction.InteractionCodebase, mstrTempFolderPath & "\" & musrInteraction.InteractionCodebase, True)
                                End If
                            End If
                        Else
                            If mobjFS.FileExists(mstrFlashPath & "\" & musrInteraction.InteractionCodebase) Then
                                mobjFS.CopyFile(mstrFlashPath & "\" & musrInteraction.InteractionCodebase, mstrTempFolderPath & "\" & musrInteraction.InteractionCodebase, True)
                            End If
                        End If
                    End If
                End If
            Else
                ' CIM and IT Pack always take the codebase from the XML source's folder and
                ' overwrite any copy already in temp.
                Dim lstrSourcePath As String = musrInteraction.InteractionXMLSource

                Dim lintIndex As Integer = InStrRev(lstrSourcePath, "\")
                If lintIndex >= 0 Then
                    lstrSourcePath = Left(lstrSourcePath, Len(lstrSourcePath) - Len(Right(lstrSourcePath, Len(lstrSourcePath) - lintIndex)))
                    If mobjFS.FileExists(lstrSourcePath & musrInteraction.InteractionCodebase) Then
                        mobjFS.CopyFile(lstrSourcePath & musrInteraction.InteractionCodebase, mstrTempFolderPath & "\" & musrInteraction.InteractionCodebase, True)
                    End If
                End If
            End If
            'Codebase change from 'c:\program files\rengine in InteractionMetadata xml to InteractionMetadata path in registry.

            larrInputList = musrInteraction.GetInputParameterList()
            ' Each call creates fresh forms and also publishes them through globals so other code
            ' can reach the current editor and wizard.
            mfrmInteractionXMLEditor = New frmInteractionEditor
            gfrmInteractivityEditor = mfrmInteractionXMLEditor

            ' <CC- Interactive Wizard Feature
            mfrmInteractionWizard = New frmInteractionWizard
            gfrmInteractivityWizard = mfrmInteractionWizard
            ' CC- Interactive Wizard Feature ->

            lintBlankHeight = 900
            lenContainer = 15
            leftPosition = 15
            lintPos = 15
            lintInputCount = 0
            topPosition = 0

            ' Both forms reference the same Interaction instance, so edits made through either one
            ' act on the same object.
            mfrmInteractionXMLEditor.InteractionObject = musrInteraction
            ' <CC- Interactive Wizard Feature
            mfrmInteractionWizard.InteractionObject = musrInteraction
            ' Called only after both forms hold the interaction.
            CheckIFCompliant()
            ' CC- Interactive Wizard Feature -> 
            mfrmInteractionXMLEditor.InteractionInterfaceObject = Me
            ' Produces a label such as " <interaction name> - <interactivity name>", with a
            ' leading space.
            mfrmInteractionXMLEditor.lblInteractivityName.Text = " " & mfrmInteractionXMLEditor.InteractionObject.InteractionName & " - " & REngineCustomization.Utils.InteractivityName
            mInteractionTree = mfrmInteractionXMLEditor.tvwInputTree
            mobjControlFont = mfrmInteractionXMLEditor.tvwInputTree.Font


            ' The main storyboard page is always written. The Flex and Mobile pages are written
            ' only when that storyboard exists; otherwise any page left in temp by an earlier
            ' interaction is deleted.
            CreateStoryBoardHTMLFile(musrInteraction.InteractionStoryBoard, "InteractionStory.html")

            'Flex
            If musrInteraction.FlexInteractionStoryBoard <> Nothing Then
                If CreateStoryBoardHTMLFile(musrInteraction.FlexInteractionStoryBoard, "Flexinfo.html") Then
                End If
            Else
                If File.Exists(REngineCustomization.Utils.mstrTempFolderPath & "\Flexinfo.html") Then
                    File.Delete(REngineCustomization.Utils.mstrTempFolderPath & "\Flexinfo.html")
                End If
            End If
            'Flex

            'Mobile 
            If musrInteraction.MobileInteractionStoryBoard <> Nothing Then
                If CreateStoryBoardHTMLFile(musrInteraction.MobileInteractionStoryBoard, "Mobileinfo.html") Then
                End If
            Else
                If File.Exists(REngineCustomization.Utils.mstrTempFolderPath & "\Mobileinfo.html") Then
                    File.Delete(REngineCustomization.Utils.mstrTempFolderPath & "\Mobileinfo.html")
                End If
            End If
            'Mobile

            mcolStoryBoardPanelCollection = New Microsoft.VisualBasic.Collection
            mfrmInteractionXMLEditor.mcolStoryBoardPanelCollection = mcolStoryBoardPanelCollection

            mcolControlCollection = New Microsoft.VisualBasic.Collection
            mfrmInteractionXMLEditor.mcolControlCollection = mcolControlCollection

            ' The compliance, reference and relation collections are kept only on this object, not
            ' on the editor form.
            mcolComplianceControls = New Microsoft.VisualBasic.Collection
            mcolReferenceControls = New Microsoft.VisualBasic.Collection


            mcolPreprocessorObjects = New Microsoft.VisualBasic.Collection
            mfrmInteractionXMLEditor.mcolPreprocessorObjects = mcolPreprocessorObjects

            mcolInPlaceCustomization = New Microsoft.VisualBasic.Collection
            mfrmInteractionXMLEditor.mcolInPlaceCustomization = mcolInPlaceCustomization

            mcolRelation = New Microsoft.VisualBasic.Collection

            mcolParentReferenceRelation = New Microsoft.VisualBasic.Collection
            mcolCountRelation = New Microsoft.VisualBasic.Collection
            mcolParentCountRelation = New Microsoft.VisualBasic.Collection




            ' This shared collection is cleared before the input tree is built, so counts from a
            ' previous interaction do not carry over.
            Attribute.MaincountControlCollection = Nothing
            '-------------------------------------------
            lobjNode = CreateInteractionTree(Utils.INPUT_PARAMETERS)

            ' llngVersion is the minimum interaction version that gets output parameters. E.g.
            ' under "raptivity" with version "3.5", 3.5 < 4, so outputs are shown only if the pack
            ' matches the "powerpackname" resource.
            llngVersion = 0
            If INIManager.ApplicationName.ToLower.Equals("raptivity presenter") Then
                llngVersion = 100
            ElseIf INIManager.ApplicationName.ToLower.Equals("sitejazzer desktop") Then
                llngVersion = 0
            ElseIf INIManager.ApplicationName.ToLower.Equals("raptivity") Then
                llngVersion = 4
            End If


            ' If the input tree cannot be built, a message is shown and execution falls to the end
            ' of the function without a Return, so Customize yields False.
            If lobjNode Is Nothing Then
                MsgBox(My.Resources.Resource.str262, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Utils.GetString(101))
            Else
                lpnlInputParam = mfrmInteractionXMLEditor.InputParameterPanel
                lpnlOutputParam = mfrmInteractionXMLEditor.OutputParameterPanel
                lpnlParamCustomization = mfrmInteractionXMLEditor.InputOutputParameterPanel
                larrOutputList = musrInteraction.GetOutputParameterList()

                ' Reset so control name prefixes restart at 0 for each editor.
                controlIndx = 0

                If musrInteraction.IsCompliant Then
                    lintIndx = InteractionInterface.controlIndx
                    mfrmInteractionXMLEditor.lblisCompliant.Top = 5
                    mfrmInteractionXMLEditor.lblisCompliant.Left = leftPosition
                    Using lobjGraphics As Graphics = mfrmInteractionXMLEditor.lblisCompliant.CreateGraphics()
                        ' Height is measured with text wrapped to the label's current width plus
                        ' 10, before that width is replaced by the unwrapped text width plus 20.
                        mfrmInteractionXMLEditor.lblisCompliant.Height = lobjGraphics.MeasureString(mfrmInteractionXMLEditor.lblisCompliant.Text, mfrmInteractionXMLEditor.lblisCompliant.Font, mfrmInteractionXMLEditor.lblisCompliant.Width).Height + 10
                        mfrmInteractionXMLEditor.lblisCompliant.Width = lobjGraphics.MeasureString(mfrmInteractionXMLEditor.lblisCompliant.Text, mfrmInteractionXMLEditor.lblisCompliant.Font).Width + 20
                    End Using
                    ' The label and the checkbox share the same index prefix and differ by the
                    ' "p:" marker.
                    mfrmInteractionXMLEditor.lblisCompliant.Name = CStr(lintIndx) & " 508Compliant"

                    lpnlInputParam.Controls.Add(mfrmInteractionXMLEditor.lblisCompliant)

                    Dim lctrl As Control = AddHelpIcon(mfrmInteractionXMLEditor.lblisCompliant, 0, 5, "508Compliant", mfrmInteractionXMLEditor.lblisCompliant.Tag, False, Nothing, Nothing, lintIndx.ToString(), Nothing, True)
                    lpnlInputParam.Controls.Add(lctrl)

                    mfrmInteractionXMLEditor.chkIsCompliant.Name = CStr(lintIndx) & " p:508Compliant"
                    ' The checkbox sits 20 pixels below the label's bottom edge.
                    mfrmInteractionXMLEditor.chkIsCompliant.Top = mfrmInteractionXMLEditor.lblisCompliant.Top + mfrmInteractionXMLEditor.lblisCompliant.Height + 20
                    mfrmInteractionXMLEditor.chkIsCompliant.Left = leftPosition + 3

                    lpnlInputParam.Controls.Add(mfrmInteractionXMLEditor.chkIsCompliant)

                    ' Advanced so controls created by CustomizeParameters get the next index.
                    InteractionInterface.controlIndx += 1
                End If


                ' The return array comes from the input call only; the output call's result is
                ' discarded.
                lintRowHeightArray = CustomizeParameters(larrInputList, lintPos, lenContainer, leftPosition, lpnlInputParam, lobjNode)
                ' CDbl throws on a non-numeric version, which lands in the Catch. When neither
                ' condition holds, loutputParamNode stays Nothing and outputs are not customized.
                If Not (UCase(musrInteraction.InteractionPack) = "CIM") And CDbl(musrInteraction.InteractionVersion) >= llngVersion Then
                    loutputParamNode = CreateInteractionTree(OUTPUT_PARAMETERS, True)
                Else
                    If musrInteraction.InteractionPack.ToLower().Equals(REngineCustomization.Utils.GetString("powerpackname")) Then
                        loutputParamNode = CreateInteractionTree(OUTPUT_PARAMETERS, True)
                    End If
                End If
                ' Repeats the test above so output parameters are laid out only when their tree
                ' was created.
                If Not (UCase(musrInteraction.InteractionPack) = "CIM") And CDbl(musrInteraction.InteractionVersion) >= llngVersion Then
                    CustomizeParameters(larrOutputList, lintPos, lenContainer, leftPosition, lpnlOutputParam, loutputParamNode)
                Else
                    If musrInteraction.InteractionPack.ToLower().Equals(REngineCustomization.Utils.GetString("powerpackname")) Then
                        CustomizeParameters(larrOutputList, lintPos, lenContainer, leftPosition, lpnlOutputParam, loutputParamNode)
                    End If
                End If

                lintPos = lintRowHeightArray(0)
                lintInputCount = lintRowHeightArray(1)

                ' Runs after both parameter sets are built, so the relations can reach every
                ' generated control.
                UpdateAllCountRelations()

                ShowComplianceControls(musrInteraction.IsCompliantRequired)

                ' Attach event handlers to various buttons
                Dim lcmdSave As PictureBox = mfrmInteractionXMLEditor.cmdOk
                Dim lcmdOkMainMouseOver As PictureBox = mfrmInteractionXMLEditor.cmdOk_MouseOver
                Dim lcmdPreview As Button = mfrmInteractionXMLEditor.cmdInteractivityPreview
                ' The normal and mouse-over OK images both save, just as the enabled and disabled
                ' tab images below trigger the same action.
                AddHandler lcmdSave.Click, AddressOf SaveXMLEventHandler
                AddHandler lcmdOkMainMouseOver.Click, AddressOf SaveXMLEventHandler

                AddHandler lcmdPreview.Click, AddressOf cmdInteractivityPreview_Click
                Dim lbtnQuickView As PictureBox = mfrmInteractionXMLEditor.tabQuickview
                AddHandler lbtnQuickView.Click, AddressOf cmdInteractivityPreview_Click
                lbtnQuickView = mfrmInteractionXMLEditor.tabQuickview_dis
                AddHandler lbtnQuickView.Click, AddressOf cmdInteractivityPreview_Click


                Dim lcmdEditor As Button = mfrmInteractionXMLEditor.cmdInteractivityEditor
                AddHandler lcmdEditor.Click, AddressOf cmdInteractivityEditor_Click
                Dim lbtnEditor As PictureBox = mfrmInteractionXMLEditor.tabEditor
                AddHandler lbtnEditor.Click, AddressOf cmdInteractivityEditor_Click
                lbtnEditor = mfrmInteractionXMLEditor.tabEditor_dis
                AddHandler lbtnEditor.Click, AddressOf cmdInteractivityEditor_Click

                Dim lbtnCmdPreview As Button = mfrmInteractionXMLEditor.cmdPreview
                AddHandler lbtnCmdPreview.Click, AddressOf cmdPreview_Click
                Dim lbtnPreviewHTML5 As PictureBox = mfrmInteractionXMLEditor.tabHTML5_Preview
                AddHandler lbtnPreviewHTML5.Click, AddressOf cmdHTML5PublishPreview_Click


                mfrmInteractionXMLEditor.tvwInputTree.ExpandAll()

                ' Writes the preview XML before the Flash control's Movie is set to the codebase
                ' in the Flash folder.
                SaveXMLForPreview()
                mfrmInteractionXMLEditor.axFlshInteraction.Movie = mstrFlashPath & "\" & musrInteraction.InteractionCodebase
                ' Cleared after setup, so the controls built above are not counted as user
                ' changes.
                mblnChangedFlag = False

                Dim undoflag As Boolean = False
                Dim redoflag As Boolean = False
                ' Normal opens start with empty history. During global-settings undo/redo or
                ' application, existing non-empty stacks are kept and their buttons enabled.
                If Not (IsGSUndoRedo Or Utils.ApplyGlobalSettings) Then

                    UndoStack = New Stack()
                    RedoStack = New Stack()

                Else

                    If UndoStack Is Nothing Then
                        UndoStack = New Stack()
                    Else
                        If UndoStack.IsStackEmpty Then
                            UndoStack = New Stack()
                        Else
                            undoflag = True
                        End If
                    End If

                    If RedoStack Is Nothing Then
                        RedoStack = New Stack()
                    Else
                        If RedoStack.IsStackEmpty Then
                            RedoStack = New Stack()
                        Else
                            redoflag = True
                        End If
                    End If
                End If

                ' Toolbar items 0 and 1 are undo and redo, and they follow the same flags as the
                ' standalone toolbar buttons.
                mfrmInteractionXMLEditor.tlbMain.Items(0).Enabled = undoflag
                mfrmInteractionXMLEditor.tlbMain.Items(1).Enabled = redoflag


                UndoToolstripButton.Enabled = undoflag
                RedoToolstripButton.Enabled = redoflag

                ' Cleared so the next Customize call resets history unless the flag is set again.
                IsGSUndoRedo = False

                Return True
            End If
        Catch ex As Exception
            ' Any failure during setup is logged and reported as False.
            LogException(ex, "InteractionInterface.Customize")
            Return False
        End Try
    End Function

#End Region

End Class
