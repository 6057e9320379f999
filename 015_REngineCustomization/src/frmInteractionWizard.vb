' Runs a step-by-step customization wizard for one Interaction: the panels in mcolCollection are
' shown one at a time, and Next and Back restyle or inspect the text controls on the panel they
' move to. InteractionObject and mcolCollection are never assigned in this form, so they must be
' set before Load and before the first Next, Back or spell check. The outcome is shared with the
' rest of the program through Utils flags (RightLeftAlign, ApplyGlobalSettings, IsFinishClicked,
' BlankTemplate), and Closing clears ApplyGlobalSettings unless Finish was clicked first. Spell
' checking runs in order: SpellCheck guards, SpellCheckerInstalled reads AddOns.xml, and
' ActivateSpellChecker walks the current panel's text controls with one reused checker dialog. A
' Flash preview control asks for media and XML paths through its FSCommand event.
Imports System.IO
Imports System.Text
Imports Microsoft.Win32
Imports System.Xml
Imports System.Configuration
Imports System.ComponentModel

Public Class frmInteractionWizard
    ''' <summary>
    ''' The interaction being customized. Load, Next, the settings dialog and the right-to-left and
    ''' blank-template handlers all read it, so a Nothing value makes those handlers throw and log.
    ''' </summary>
    Public InteractionObject As Interaction

#Region " Properties "
    ''' <summary>
    ''' Returns the 1-based position of the visible panel. The Integer field is converted implicitly
    ''' to String.
    ''' </summary>
    Public ReadOnly Property CollectionIndex() As String
        Get
            CollectionIndex = mintCollectionIndex
        End Get
    End Property
#End Region

#Region " Variables "
    ''' <summary>
    ''' A 1-based VB Collection of panels. Next and Back cast each item to GroupBox, and members
    ''' such as .controls are reached late bound.
    ''' </summary>
    Public mcolCollection As Collection
    ''' <summary>
    ''' Starts at 1 in Load. Next and Back keep it between 1 and mcolCollection.Count.
    ''' </summary>
    Private mintCollectionIndex As Integer
    Public musrInteraction As Interaction
    Public mstrFlashfilePath As String
    ''' <summary>
    ''' The path handed to the Flash preview. When the interaction's OutputType is XML, its
    ''' extension is swapped for .xml first.
    ''' </summary>
    Public mstrXMlPath As String
    Dim msFontName As String
    Dim msFontSize As String
    ''' <summary>
    ''' A single checker dialog. It is created for the first control checked, restarted for later
    ''' controls and later runs, and disposed by Cancel and Finish.
    ''' </summary>
    Dim spellChecker As Spell_Checker.frmSpellChecker
    ''' <summary>
    ''' Guards against re-entry, so pressing F7 or the button again while a check is in progress
    ''' does nothing.
    ''' </summary>
    Private spellCheckerRunning As Boolean
    Private misSpeltSentence As String
    ''' <summary>
    ''' Set once AddOns.xml is found. SpellCheck uses it to show the not-installed message only when
    ''' the file exists but has no spell checker entry.
    ''' </summary>
    Private AddOnXMLPresent As Boolean = False
    ''' <summary>
    ''' The cursor saved before a check starts. It is restored while a dialog is shown and when the
    ''' run ends.
    ''' </summary>
    Private oldCursor As Cursor
    ''' <summary>
    ''' When True, the next checked control builds a new checker dialog instead of calling
    ''' restartSpellChecker on the existing one.
    ''' </summary>
    Private lFirstTime As Boolean
    ''' <summary>
    ''' Keeps a rich text control's formatting so the checker can return corrected RTF rather than
    ''' plain text.
    ''' </summary>
    Private misSpeltSentenceRTF As String

#End Region

#Region " Constants "
    Const CLASSNAME As String = "frmInteractionWizard"
#End Region

#Region " Constructors "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' If any step throws, such as a missing icon file, the error is logged and the later steps
        ' in this block are skipped, while the form is still created.
        Try

        'Change Title bar Text to match Application Name
        Dim iconFileName As String
        Dim iconPath As String      'Path of Icon file
        With Utils.INIManager
            iconPath = .ApplicationInstallPath
            iconFileName = .ApplicationName & ".ico"
            ' The icon file is named after the application and read from the install folder; an
            ' application named "Demo" loads "Demo.ico" there.
            Me.Icon = New Icon(Path.Combine(iconPath, iconFileName))
            Me.Text = .ApplicationName
            If .ShowMyExamples Then
                cmdSavetoMyExamples.Visible = True
            Else
                cmdSavetoMyExamples.Visible = False
            End If
            If .ShowTargetViewButton Then
                cmdSettings.Visible = True
                lblSettings.Visible = True
            Else
                cmdSettings.Visible = False
                lblSettings.Visible = False
            End If
            ' Hidden unconditionally, so its CheckedChanged handler only runs if the box is
            ' checked in code.
            chkApplyGlobalSettings.Visible = False
        End With

        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionWizard.New")

        End Try
     End Sub
#End Region

#Region "Methods "

#Region  " form properties "
    Public Sub frmInteractionWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Utils.NoFlag = True
            ' Setting Checked in code does not raise the Click event, so the version and pack
            ' checks in chkRightLeftAlign_Click are not applied to this initial state.
            If InteractionObject.RtoLflag OrElse Utils.RightLeftAlign Then
                chkRightLeftAlign.Checked = True

            Else
                chkRightLeftAlign.Checked = False
            End If
            If Utils.BlankTemplate Then
            Else

            End If

            ' Makes the first spell check of this form build a fresh checker dialog.
            lFirstTime = True
            Me.spellCheckerRunning = False
            ' Starts disabled. Next enables it when the panel it moves to holds a TextBox or
            ' RichTextControl.
            Me.btnSpellChecker.Enabled = False

            'Assign funda wizard no i.e.1
            mintCollectionIndex = 1

            lblInteractionHelp.TabStop = False
            lblClickToNext.TabStop = False

            'Change Help file name to match application name
            Utils.gsHelpFileName = "Raptivity.chm"

            ' The help file path is the install path plus Help\ plus the file name. F1, the help
            ' button and the spell checker dialog all use it.
            hlpWizard.HelpNamespace = Utils.INIManager.ApplicationInstallPath & "\" & "Help" & "\" & Utils.gsHelpFileName
            lblSettings.BringToFront()
            Dim interactionName As String = InteractionObject.InteractionName
            btnShowFlockPod.Visible = False

        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionWizard.frmInteractionWizard_Load")

        End Try
    End Sub
#End Region

#Region "  next button "
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Try
            ' The checkbox is copied into the global flag first, because the alignment below reads
            ' Utils.RightLeftAlign.
            If chkRightLeftAlign.Checked Then
                Utils.RightLeftAlign = True
            Else
                Utils.RightLeftAlign = False
            End If

            'Turn off spell checker initially
            btnSpellChecker.Enabled = False
            sender.Focus()
            ' Once the last panel is reached, the block at the end of this method disables Next,
            ' so this branch normally runs with the index below Count and the increment stays in
            ' range.
            If mintCollectionIndex <= mcolCollection.Count Then
                'Turn off display for current object
                mcolCollection(mintCollectionIndex).Visible = False

                'Increment global wizard no.
                mintCollectionIndex = mintCollectionIndex + 1

                'Set display of next object
                With CType(mcolCollection(mintCollectionIndex), GroupBox)
                    .Visible = True
                    .BringToFront()
                    'Turn on the Back button
                    cmdBack.Enabled = True
                    'Change heading
                    lblHeading.Text = My.Resources.Resource.str289
                End With

                ' Only the panel's direct child controls are counted. Text boxes nested inside
                ' another container on the panel are not restyled.
                Dim iNumberOfPanelControls As Integer = mcolCollection(mintCollectionIndex).controls.count
                'Text Alignment of Customization Wizard TextBoxes when an interaction be selected
                If IsNothing(InteractionObject.TextFontName) Then
                    InteractionObject.TextFontName = "Arial"
                End If

                If IsNothing(InteractionObject.TextFontSize) Then
                    InteractionObject.TextFontSize = 10
                End If

                Dim i As Integer
                ' Each matching control takes focus in turn, so the last TextBox or
                ' RichTextControl in the panel keeps it; with two text boxes, the second is
                ' focused.
                For i = 0 To iNumberOfPanelControls - 1
                    If TypeOf mcolCollection(mintCollectionIndex).controls(i) Is TextBox Then
                        mcolCollection(mintCollectionIndex).controls(i).Font = Utils.ReturnFont(InteractionObject.TextFontName, InteractionObject.TextFontSize, False, False, False)
                        btnSpellChecker.Enabled = True
                        mcolCollection(mintCollectionIndex).controls(i).Focus()

                        'ArabicRTL Changes
                        If Utils.RightLeftAlign Then
                            ' In right-to-left mode each text box is aligned by its own content:
                            ' right when Utils.CheckRToL accepts its text, otherwise left. Outside
                            ' that mode, every text box is aligned left.
                            If Utils.CheckRToL(mcolCollection(mintCollectionIndex).controls(i).Text.ToString) Then
                                mcolCollection(mintCollectionIndex).controls(i).TextAlign = HorizontalAlignment.Right
                            Else
                                mcolCollection(mintCollectionIndex).controls(i).TextAlign = HorizontalAlignment.Left
                            End If
                        Else
                            mcolCollection(mintCollectionIndex).controls(i).TextAlign = HorizontalAlignment.Left
                        End If

                    End If
                    If TypeOf mcolCollection(mintCollectionIndex).controls(i) Is RichTextControl Then
                        btnSpellChecker.Enabled = True
                        mcolCollection(mintCollectionIndex).controls(i).Focus()
                        If Utils.RightLeftAlign Then
                            ' The rich text control is not given the interaction's font here. Its
                            ' alignment is applied through the selection of its activeControl.
                            mcolCollection(mintCollectionIndex).controls(i).activeControl.SelectionAlignment = HorizontalAlignment.Right
                        Else
                            mcolCollection(mintCollectionIndex).controls(i).activeControl.SelectionAlignment = HorizontalAlignment.Left
                        End If

                    End If
                Next
            End If
            ' Reaching the last panel disables Next. With three panels, moving from 2 to 3 makes
            ' the index equal Count and turns Next off.
            If mintCollectionIndex = mcolCollection.Count Then
                cmdNext.Enabled = False
                cmdBack.Enabled = True
                'Change heading
                lblHeading.Text = My.Resources.Resource.str289
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionWizard.cmdNext_Click")
        End Try
    End Sub
#End Region

#Region "  back button "
    ''' <summary>
    ''' Mirrors cmdNext_Click in reverse, but it does not reapply fonts or alignment. It only
    ''' re-enables the spell checker when the panel it returns to has text controls.
    ''' </summary>
    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Try
            If chkRightLeftAlign.Checked Then
                Utils.RightLeftAlign = True
            Else
                Utils.RightLeftAlign = False
            End If
            sender.Focus()

            'Turn off spell checker
            btnSpellChecker.Enabled = False

            'Don't do anything if we are already at the beginning
            If mintCollectionIndex > 1 Then
                'Turn off display for current object
                mcolCollection(mintCollectionIndex).Visible = False

                'Decrement global wizard no.
                mintCollectionIndex = mintCollectionIndex - 1

                'Set display of next object
                With CType(mcolCollection(mintCollectionIndex), GroupBox)
                    .Visible = True
                    .BringToFront()

                    'Turn on the Next button
                    cmdNext.Enabled = True
                    'Change heading
                    lblHeading.Text = My.Resources.Resource.str289

                End With

                Dim iNumberOfPanelControls As Integer = mcolCollection(mintCollectionIndex).controls.count

                Dim i As Integer
                For i = 0 To iNumberOfPanelControls - 1
                    If TypeOf mcolCollection(mintCollectionIndex).controls(i) Is TextBox Then
                        btnSpellChecker.Enabled = True
                    End If
                    If TypeOf mcolCollection(mintCollectionIndex).controls(i) Is RichTextControl Then
                        btnSpellChecker.Enabled = True
                    End If
                Next
            End If
            'Turn off Previous in first wizard
            If mintCollectionIndex = 1 Then
                'Change heading
                lblHeading.Text = My.Resources.Resource.str292
                cmdBack.Enabled = False
                cmdNext.Enabled = True
                btnSpellChecker.Enabled = False
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionWizard.cmdBack_Click")
        End Try

    End Sub
#End Region

#Region "  cancel button "
    ''' <summary>
    ''' Cleans up in a fixed order: dispose the checker dialog, close the form, delete the temp
    ''' folder, then clear ApplyGlobalSettings.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        sender.Focus()
        Try
            If Not spellChecker Is Nothing Then
                spellChecker.Dispose()
                spellChecker = Nothing
            End If
            ' Close raises the Closing handler. Because Finish was not clicked, that handler also
            ' clears ApplyGlobalSettings.
            Me.Close()
            Dim FileSystemObjVar
            ' The temp folder is removed through the late-bound COM Scripting.FileSystemObject.
            ' DeleteFolder removes its contents as well, and a failure such as a locked file is
            ' logged.
            FileSystemObjVar = CreateObject("Scripting.FileSystemObject")

            If FileSystemObjVar.FolderExists(Utils.mstrTempFolderPath) Then
                FileSystemObjVar.DeleteFolder(Utils.mstrTempFolderPath)
            End If
            Utils.ApplyGlobalSettings = False
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionWizard.cmdCancel_Click")
        End Try
    End Sub
#End Region

#Region "  form preview "
    Private Sub frmInteractionWizard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim basePath As String
        Try
            If e.KeyValue = Keys.F1 Then
                hlpWizard.SetShowHelp(Me, True)
                hlpWizard.SetHelpKeyword(Me, "html/Customization Wizard.htm")
                System.Windows.Forms.Help.ShowHelp(Me, hlpWizard.HelpNamespace, HelpNavigator.Topic, "html/Customization Wizard.htm")
            End If
            ' F7 behaves like the spell checker button, but only while that button is enabled,
            ' which is when the panel has text controls.
            If e.KeyValue = Keys.F7 AndAlso btnSpellChecker.Enabled = True Then
                oldCursor = Me.Cursor

                SpellCheck()
            End If
            If e.KeyValue = Keys.F10 Then
                Dim strChar As Array = Utils.mgstrActivityBuilderPath.Split("\")
                ' The base path keeps the first four backslash-separated segments of
                ' mgstrActivityBuilderPath; "C:\A\B\C\D" gives "C:\A\B\C". A path with fewer
                ' segments throws and the error is logged.
                basePath = strChar(0) + "\" + strChar(1) + "\" + strChar(2) + "\" + strChar(3)
                ' Starts the browser executable found under the base path's images folder, passing
                ' the address read from the app settings key, in a maximized window.
                Shell("""" + basePath + "\images\iexplore.exe"" " + ConfigurationSettings.AppSettings.Get("RaptivityOnTheWeb"), Microsoft.VisualBasic.AppWinStyle.MaximizedFocus)
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionWizard.frmInteractionWizard_KeyDown")
        End Try
    End Sub

    ''' <summary>
    ''' Answers the preview movie's "getvar" request in two ways: individual Flash variables, and
    ''' one separator-joined string passed on through Utils.SetFlashVariableForAS3.
    ''' </summary>
    Private Sub axWizardPreview_FSCommand(ByVal sender As Object, ByVal e As AxShockwaveFlashObjects._IShockwaveFlashEvents_FSCommandEvent) Handles axWizardPreview.FSCommand
        Try
            Dim sValue As String = String.Empty
            Select Case e.command
                Case "getvar"
                    sValue = String.Empty

                    If StrComp(InteractionObject.OutputType.ToUpper(), "XML", CompareMethod.Text) = 0 Then
                        ' Replaces everything after the last dot with xml; "C:\out\item.txt"
                        ' becomes "C:\out\item.xml". A path with no dot makes Substring throw, and
                        ' the error is logged.
                        Dim index As Integer = mstrXMlPath.LastIndexOf(".")
                        Dim xmlPath As String = mstrXMlPath.Substring(0, index) + ".xml"
                        axWizardPreview.SetVariable("xmlPath", xmlPath)
                        sValue = sValue + xmlPath
                    Else
                        axWizardPreview.SetVariable("xmlPath", mstrXMlPath)
                        sValue = sValue + mstrXMlPath
                    End If
                    sValue = sValue & Utils.AS3StringSeparator
                    axWizardPreview.SetVariable("picPath", Utils.mgstrPicturePath)
                    axWizardPreview.SetVariable("videoPath", Utils.mgstrVideoPath)
                    axWizardPreview.SetVariable("soundPath", "")
                    ' Writing the separator as S, with paths x, p and v, the finished string is
                    ' "xSSpSSvS". The empty slots sit between the paths, matching the blank
                    ' soundPath variable.
                    sValue = sValue + Utils.AS3StringSeparator + Utils.mgstrPicturePath + Utils.AS3StringSeparator + Utils.AS3StringSeparator + Utils.mgstrVideoPath
                    sValue = sValue & Utils.AS3StringSeparator

                    Utils.SetFlashVariableForAS3(sValue, axWizardPreview)
            End Select
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionWizard.axWizardPreview_FSCommand")
        End Try
    End Sub

#End Region

#Region " form help"
    ' form help button event
    Private Sub cmdHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        Try
            sender.Focus()
            hlpWizard.SetHelpKeyword(Me, "html/Customization Wizard.htm")
            System.Windows.Forms.Help.ShowHelp(Me, hlpWizard.HelpNamespace, System.Windows.Forms.HelpNavigator.Topic, "html/Customization Wizard.htm")

        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionWizard.cmdHelp_Click")
        End Try
    End Sub
#End Region

#Region " finish button "
    ''' <summary>
    ''' Disposes the checker and records that Finish was clicked, so the Closing handler keeps
    ''' ApplyGlobalSettings.
    ''' </summary>
    Private Sub cmdFinish_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFinish.Click
        Try
            If Not spellChecker Is Nothing Then

                spellChecker.Dispose()
                spellChecker = Nothing
            End If
            sender.Focus()
            ' This only ever sets the flag to True. An unchecked box leaves whatever value was
            ' already there.
            If chkApplyGlobalSettings.Checked Then
                Utils.ApplyGlobalSettings = True
            End If
            Utils.IsFinishClicked = True
            'ArabicRTL Changes
            If chkRightLeftAlign.Checked Then
                Utils.RightLeftAlign = True
            Else
                Utils.RightLeftAlign = False

            End If

        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionWizard.cmdFinish_Click")

        End Try
    End Sub
#End Region

#Region " settings button "
    ''' <summary>
    ''' Copies the interaction's view and swf sizes into the settings dialog. On OK only the view
    ''' height and width are read back, and IsDefaultView is cleared to mark a custom view size.
    ''' </summary>
    Private Sub cmdSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSettings.Click
        Dim frmSettings As frmInteractivitySettings
        Try
            frmSettings = New frmInteractivitySettings
            If Not (frmSettings Is Nothing) Then
                'get previous settings from InteractionObject
                frmSettings.ViewHeight = InteractionObject.Height
                frmSettings.ViewWidth = InteractionObject.Width
                frmSettings.swfHeight = InteractionObject.swfHeight
                frmSettings.swfWidth = InteractionObject.swfWidth
                frmSettings.txtViewHeight.Text = InteractionObject.Height
                frmSettings.txtViewWidth.Text = InteractionObject.Width
                'show dialog and take new values of view sizes
                If frmSettings.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    If Not InteractionObject Is Nothing Then
                        InteractionObject.Height = frmSettings.ViewHeight
                        InteractionObject.Width = frmSettings.ViewWidth
                        InteractionObject.IsDefaultView = False
                    End If
                End If
                frmSettings.Dispose()
            End If

        Catch ex As Exception
            ' The dialog is disposed on both the normal path and the error path.
            frmSettings.Dispose()
            Utils.LogException(ex, "frmInteractionWizard.cmdSettings_Click")
        End Try

    End Sub
#End Region

#Region " spell checker "
    Private Sub btnSpellChecker_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSpellChecker.Click
        oldCursor = Me.Cursor
        SpellCheck()
    End Sub

    ''' <summary>
    ''' Has no declared return type, so it returns Nothing. It checks that the add-on is installed
    ''' and that no check is running, sets the running flag and wait cursor, then hands off to
    ''' ActivateSpellChecker, which clears the flag when it finishes.
    ''' </summary>
    Public Function SpellCheck()
        Try
            'If Add Ons is not installed, then there is no need to proceed
            If Not SpellCheckerInstalled() Then
                ' A missing AddOns.xml was already reported inside SpellCheckerInstalled, so this
                ' message appears only when the file exists but has no spell checker entry.
                If AddOnXMLPresent Then
                    MsgBox(Utils.GetString(219), MsgBoxStyle.Information Or MsgBoxStyle.ApplicationModal, Utils.INIManager.ApplicationName)
                End If
                Exit Function
            End If
            'Don't run multiple instances of the spell checker
            If spellCheckerRunning Then
                Exit Function
            End If

            'Mark the spell checker as running
            spellCheckerRunning = True
            Cursor.Current = Cursors.WaitCursor

            ActivateSpellChecker()

        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionWizard.SpellCheck")
        End Try
    End Function

    ''' <summary>
    ''' Looks for a child of the first AddOns element whose name attribute is exactly "Spell
    ''' Checker"; the comparison is case-sensitive. An error, such as a child without a name
    ''' attribute or no AddOns element, is logged and the function returns the Boolean default,
    ''' False.
    ''' </summary>
    Public Function SpellCheckerInstalled() As Boolean
        Try
            Dim strAddOns() As String
            Dim xmlDoc As New XmlDocument
            Dim xmlAddOns As XmlNode
            Dim xmlNodes As XmlNodeList
            Dim objFileInfo As FileInfo

            objFileInfo = New FileInfo(Utils.GetRaptivityApplicationPath() + "\" + "AddOns.xml")
            If Not (objFileInfo.Exists) Then
                MsgBox(My.Resources.Resource.str240 + Utils.INIManager.ApplicationName + ".", MsgBoxStyle.Critical, Utils.INIManager.ApplicationName)
                Return False
            End If
            AddOnXMLPresent = True

            ' With no resolver, the load does not fetch external DTDs or entities referenced by
            ' the file.
            xmlDoc.XmlResolver = Nothing
            xmlDoc.Load(Utils.GetRaptivityApplicationPath() + "\" + "AddOns.xml")

            ' The "//AddOns" query matches AddOns elements at any depth, and only the first match
            ' is scanned.
            xmlNodes = xmlDoc.DocumentElement.SelectNodes("//AddOns")
            xmlAddOns = xmlNodes.Item(0)


            ReDim strAddOns(xmlAddOns.ChildNodes.Count - 1)
            Dim i As Integer
            If Not (xmlNodes Is Nothing) Then
                For i = 0 To xmlAddOns.ChildNodes.Count - 1
                    If xmlAddOns.ChildNodes.Item(i).Attributes("name").Value = "Spell Checker" Then
                        Return True
                    End If
                Next
            End If
            Return False
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionWizard.SpellCheckerInstalled")

        End Try
    End Function

    ''' <summary>
    ''' For each direct TextBox or RichTextControl child of the current panel, in order, it loads
    ''' the text into the checker, shows the dialog when there is something to correct, and writes
    ''' corrections back. It then restores the cursor, clears the running flag and shows a
    ''' completion message.
    ''' </summary>
    Private Function ActivateSpellChecker()
        Dim richTextCtrl As RichTextControl
        Dim iTotalControls, i As Integer
        Try
            Dim attrib As New Attribute
            iTotalControls = mcolCollection(mintCollectionIndex).controls.count
            For i = 0 To iTotalControls - 1
                If TypeOf mcolCollection(mintCollectionIndex).controls(i) Is TextBox Or TypeOf mcolCollection(mintCollectionIndex).controls(i) Is RichTextControl Then
                    If TypeOf mcolCollection(mintCollectionIndex).controls(i) Is RichTextControl Then
                        richTextCtrl = mcolCollection(mintCollectionIndex).controls(i)
                        misSpeltSentence = richTextCtrl.rchTextBox.Text
                        misSpeltSentenceRTF = richTextCtrl.rchTextBox.Rtf
                    Else
                        misSpeltSentence = mcolCollection(mintCollectionIndex).controls(i).Text
                    End If

                    ' Only the very first control checked builds a dialog, and any earlier
                    ' instance is disposed first. Later controls and later runs call
                    ' restartSpellChecker, until a Word-missing error sets lFirstTime back to
                    ' True.
                    If lFirstTime Then
                        If Not spellChecker Is Nothing Then
                            spellChecker.Dispose()
                        End If
                        If TypeOf mcolCollection(mintCollectionIndex).controls(i) Is RichTextControl Then
                            spellChecker = New Spell_Checker.frmSpellChecker(misSpeltSentence, hlpWizard.HelpNamespace, New Utils, Nothing, Nothing, misSpeltSentenceRTF)
                        Else
                            spellChecker = New Spell_Checker.frmSpellChecker(misSpeltSentence, hlpWizard.HelpNamespace, New Utils, Nothing, Nothing, Nothing)
                        End If
                        lFirstTime = False
                    Else
                        If TypeOf mcolCollection(mintCollectionIndex).controls(i) Is RichTextControl Then
                            spellChecker.restartSpellChecker(misSpeltSentence, misSpeltSentenceRTF)
                        Else
                            spellChecker.restartSpellChecker(misSpeltSentence, Nothing)
                        End If
                    End If

                    ' A non-null ex means the checker failed on this text. Only the "word not
                    ' installed" message (compared in lower case) ends the run and resets state;
                    ' any other error just moves on to the next control.
                    If spellChecker.ex Is Nothing Then
                        If spellChecker.noSuggestions = False Then
                            Cursor.Current = oldCursor
                            ' With no suggestions, or when the checker reports the sentence
                            ' already finished, no dialog is shown for this control.
                            If (spellChecker.sentenceFinished = False) Then
                                spellChecker.ShowDialog()
                            End If
                            'ArabicRTL Changes
                            If spellChecker.isSentenceChanged = True Then
                                If TypeOf mcolCollection(mintCollectionIndex).controls(i) Is RichTextControl Then
                                    richTextCtrl.rchTextBox.Rtf = spellChecker.rectifiedSentenceRTF
                                    Dim utf8 As System.Text.ASCIIEncoding = New System.Text.ASCIIEncoding
                                    Dim strEncryptedHTMLTag As String
                                    strEncryptedHTMLTag = Utils.GetHTMLTags(richTextCtrl, False)
                                    Dim base64String As String
                                    base64String = System.Convert.ToBase64String(utf8.GetBytes(richTextCtrl.rchTextBox.Rtf))
                                Else
                                    ' The checker returns bare line feeds, which are turned into
                                    ' CR LF for the TextBox; "a" LF "b" becomes "a" CR LF "b".
                                    mcolCollection(mintCollectionIndex).controls(i).Text = spellChecker.rectifiedSentence.Replace(Chr(10), vbCrLf)
                                End If
                                mcolCollection(mintCollectionIndex).controls(i).Focus()
                                Me.btnSpellChecker.Focus()
                            End If
                            ' The wait cursor is switched back on while the next control is
                            ' processed.
                            Cursor.Current = Cursors.WaitCursor
                        End If
                    Else
                        If spellChecker.ex.Message.ToLower = "word not installed" Then
                            MsgBox(Utils.GetString(220), MsgBoxStyle.OkOnly, Utils.INIManager.ApplicationName)
                            Cursor.Current = oldCursor
                            spellCheckerRunning = False
                            ' Resetting this makes the next attempt build a new checker dialog
                            ' instead of restarting the failed one.
                            lFirstTime = True
                            Exit Function
                        End If
                    End If
                End If

            Next i

            Cursor.Current = oldCursor
            spellCheckerRunning = False
            MsgBox(My.Resources.Resource.str290, MsgBoxStyle.Information, Utils.INIManager.ApplicationName)

        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionWizard.ActivateSpellChecker")
        End Try
    End Function
#End Region

#Region " Show Flock Pop UP "
    Private Sub btnShowFlockPod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowFlockPod.Click
        Try
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionWizard.btnShowFlockPod_Click")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Runs on every close, including Cancel and the title bar button. Unless Finish was clicked,
    ''' ApplyGlobalSettings is cleared so an abandoned wizard leaves it off.
    ''' </summary>
    Private Sub frmInteractionWizard_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        Try

            If (Not Utils.IsFinishClicked) Then
                Utils.ApplyGlobalSettings = False
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionWizard.frmInteractionWizard_Closing")
        End Try
    End Sub

#Region "  Apply Global Settings CheckBox"
    Private Sub chkApplyGlobalSettings_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkApplyGlobalSettings.CheckedChanged
        Dim userResponse As String = String.Empty
        Try
            ' Checking the box shows an information message before setting the flag. Any exception
            ' in this handler is swallowed without logging.
            If chkApplyGlobalSettings.Checked = True Then
                userResponse = MsgBox(Utils.GetString("GlobalSettings_WBC"), MsgBoxStyle.Information, Utils.GetString(101))
                Utils.ApplyGlobalSettings = True
            Else
                Utils.ApplyGlobalSettings = False

            End If

        Catch ex As Exception
        End Try
    End Sub
#End Region

    Private Sub cmdSavetoMyExamples_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSavetoMyExamples.Click

    End Sub

    'Blank Template CheckBoxes
    Private Sub chkblanktemplate_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim myReader As String
        Try
            Dim myKey As Microsoft.Win32.RegistryKey
            Dim FunDaTurboPack As Boolean
            ' Versions of 6.5 and above, or Utils.newClickTest, qualify directly. A 6.0
            ' interaction qualifies only if its pack matches the localized power pack name.
            If InteractionObject.InteractionVersion >= 6.5 OrElse Utils.newClickTest Then
                FunDaTurboPack = True
            Else
                FunDaTurboPack = False
            End If
            If FunDaTurboPack = True OrElse InteractionObject.InteractionPack.ToLower().Equals(Utils.GetString("powerpackname").ToLower()) Then
                ' If the registry key is absent, OpenSubKey returns Nothing and the GetValue call
                ' throws, and the error is logged.
                myKey = Registry.LocalMachine.OpenSubKey("Software\RensaLio\Raptivity", False)
                myReader = myKey.GetValue("Version", 0).ToString()
                myKey.Close()
                ' For the listed pack names, a blank template is refused when the interaction's
                ' version differs from its pack version. Every name is compared exactly and
                ' case-sensitively.
                If (InteractionObject.InteractionPack = "IT Pack" Or InteractionObject.InteractionPack = "Raptivity Booster Pack 1" Or InteractionObject.InteractionPack = "Raptivity Simulations TurboPack" Or InteractionObject.InteractionPack = "Raptivity WordPlay TurboPack" Or InteractionObject.InteractionPack = "Raptivity MindPlay TurboPack" Or InteractionObject.InteractionPack = "Raptivity Games TurboPack" Or InteractionObject.InteractionPack = "Raptivity 3D TurboPack" Or InteractionObject.InteractionPack = "Raptivity Standard Pack 1") And InteractionObject.InteractionVersion <> InteractionObject.PackVersion Then
                    MsgBox(My.Resources.Resource.str296, MsgBoxStyle.Information, Utils.GetString(101))
                    Utils.BlankTemplate = False
                    Exit Sub
                End If

            Else
                ' Interactions that do not qualify always get this message and have BlankTemplate
                ' cleared.
                MsgBox(My.Resources.Resource.str237, MsgBoxStyle.Information, Utils.GetString(101))
                Utils.BlankTemplate = False

            End If

        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionWizard.chkblanktemplate_Click")
        End Try

    End Sub

    ''' <summary>
    ''' A CheckBox's Click fires after AutoCheck has toggled it, so Checked already holds the user's
    ''' new choice here.
    ''' </summary>
    Public Sub chkRightLeftAlign_Click(ByVal sender As Object, ByVal e As EventArgs) Handles chkRightLeftAlign.Click
        Try
            ' This one interaction never allows right-to-left. Both this box and the shared
            ' Utils.chkRightLeft box are unchecked.
            If InteractionObject.InteractionName.Equals("Whiteboard with Gesture Audio Sync") Then
                MsgBox(My.Resources.Resource.str238, MsgBoxStyle.Information, Utils.GetString(101))
                chkRightLeftAlign.Checked = False
                Utils.chkRightLeft.Checked = False
                Exit Sub
            End If
            If InteractionObject.InteractionVersion >= 6.5 Or InteractionObject.InteractionPack.ToLower().Equals(Utils.GetString("powerpackname").ToLower()) Then
                If chkRightLeftAlign.Checked Then
                    Utils.RightLeftAlign = True
                    InteractionObject.RtoLflag = True
                Else
                    Utils.RightLeftAlign = False
                    InteractionObject.RtoLflag = False
                End If
                ' This second If runs after the first and overwrites both flags, so the values
                ' that remain follow Utils.chkRightLeft.Checked. For example, this box checked
                ' with Utils.chkRightLeft unchecked leaves RightLeftAlign False.
                If Utils.chkRightLeft.Checked Then
                    Utils.RightLeftAlign = True
                    InteractionObject.RtoLflag = True
                Else
                    Utils.RightLeftAlign = False
                    InteractionObject.RtoLflag = False
                End If
                Exit Sub
            Else
                ' Under newClickTest only the boxes are unchecked. RightLeftAlign and RtoLflag are
                ' left as they were, unlike the general case below.
                If Utils.newClickTest Then
                    MsgBox(My.Resources.Resource.str238, MsgBoxStyle.Information, Utils.GetString(101))
                    chkRightLeftAlign.Checked = False
                    Utils.chkRightLeft.Checked = False
                    Exit Sub
                End If
                MsgBox(My.Resources.Resource.str236, MsgBoxStyle.Information, Utils.GetString(101))
                chkRightLeftAlign.Checked = False
                Utils.RightLeftAlign = False
                InteractionObject.RtoLflag = False
                Utils.chkRightLeft.Checked = False
            End If

        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionWizard.chkRightLeftAlign_Click")
        End Try
    End Sub
#End Region
End Class
