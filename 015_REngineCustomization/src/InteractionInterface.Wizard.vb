Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Partial Public Class InteractionInterface

    '******************************************************************************************
    ' CreateWizard()
    '
    ' Description: This is the first method that is called to display a frmInteractionWizard for
    ' '              * configuring an interaction.
    ' Arguments:
    ' Returns:     True -> Wizard created successfully
    '              False -> Wizard could not be created successfullyy
    '******************************************************************************************
    Public Function CreateWizard() As Boolean

        mfrmInteractionWizard = New frmInteractionWizard
        mcolWizardCollection = New Collection
        ' The welcome frame goes in first, so it is item 1 and the parameter pages added by
        ' CustomizeWizard follow it in the order they are created.
        mcolWizardCollection.Add(mfrmInteractionWizard.fraWelcome, Nothing, Nothing, Nothing)
        ' The module-level reference is set before any page is built, so code run during building
        ' already sees this form.
        gfrmInteractivityWizard = mfrmInteractionWizard

        Dim larrParameters() As InputParameter

        Dim lobjFileSystem As Object
        Dim lobjTempFolderFileSystem As Object

        Try

            mobjControlFont = mfrmInteractionWizard.lblInteractionHelp.Font

            lobjFileSystem = CreateObject("Scripting.FileSystemObject")
            lobjTempFolderFileSystem = CreateObject("Scripting.FileSystemObject")

            ' Create the temp folder if it is missing, since the Flash movie is copied into it and
            ' the preview movie and mstrXMlPath both point there.
            If Not lobjFileSystem.FolderExists(mstrTempFolderPath) Then
                lobjFileSystem.CreateFolder(mstrTempFolderPath)
            End If

            'Note: Copy Flash in Temp Folder
            If ((StrComp(musrInteraction.InteractionPack.ToUpper, "CIM") <> 0) And (StrComp(musrInteraction.InteractionPack, "IT Pack", CompareMethod.Text) <> 0)) Then

                If Not lobjFileSystem.FileExists(mstrTempFolderPath & "\" & musrInteraction.InteractionCodebase) Then
                    If musrInteraction.Path <> "" Then
                        'Get the path of the meta data from the registery

                        Dim lstrPath As String() = GetIMPackMetaDataPath().Split("\")
                        Dim lstrFlashPath As String
                        ' A source outside that prefix takes its movie from the folder holding the
                        ' XML source. A source under it takes the movie from the pack's own Flash
                        ' folder.
                        If Not musrInteraction.InteractionXMLSource.StartsWith(lstrPath(0) & "\" & lstrPath(1) & "\" & lstrPath(2)) Then

                            lstrFlashPath = musrInteraction.InteractionXMLSource
                            Dim lintSegment As Integer
                            lintSegment = InStrRev(lstrFlashPath, "\")
                            If lintSegment >= 0 Then
                                ' This keeps the text up to and including the last backslash. For
                                ' example, "C:\Packs\X\item.xml" has 19 characters with the last
                                ' "\" at 11, so Right gives the 8-character "item.xml" and Left(19
                                ' - 8) gives "C:\Packs\X\". With no backslash InStrRev returns 0
                                ' and the result is empty.
                                lstrFlashPath = VB.Left(lstrFlashPath, Len(lstrFlashPath) - Len(Right(lstrFlashPath, Len(lstrFlashPath) - lintSegment)))
                                If lobjFileSystem.FileExists(lstrFlashPath & musrInteraction.InteractionCodebase) Then
                                    lobjFileSystem.CopyFile((lstrFlashPath & musrInteraction.InteractionCodebase), (mstrTempFolderPath & "\" & musrInteraction.InteractionCodebase), True)
                                End If
                            End If
                        Else
                            ' This uses the interaction's own Path plus "\Flash\", whereas the
                            ' branch with no Path uses the module-level mstrFlashPath.
                            If lobjTempFolderFileSystem.FileExists(musrInteraction.Path & "\Flash\" & musrInteraction.InteractionCodebase) Then
                                lobjFileSystem.CopyFile((musrInteraction.Path & "\Flash\" & musrInteraction.InteractionCodebase), (mstrTempFolderPath & "\" & musrInteraction.InteractionCodebase), True)
                            End If

                        End If

                    Else

                        Dim lstrPath As String() = GetIMPackMetaDataPath().Split("\")
                        Dim lstrFlashPath As String
                        If Not musrInteraction.InteractionXMLSource.StartsWith(lstrPath(0) & "\" & lstrPath(1) & "\" & lstrPath(2)) Then
                            lstrFlashPath = musrInteraction.InteractionXMLSource
                            Dim lintSegment As Integer
                            lintSegment = InStrRev(lstrFlashPath, "\")
                            If lintSegment >= 0 Then
                                lstrFlashPath = VB.Left(lstrFlashPath, Len(lstrFlashPath) - Len(Right(lstrFlashPath, Len(lstrFlashPath) - lintSegment)))
                                If lobjFileSystem.FileExists(lstrFlashPath & musrInteraction.InteractionCodebase) Then
                                    lobjFileSystem.CopyFile((lstrFlashPath & musrInteraction.InteractionCodebase), (mstrTempFolderPath & "\" & musrInteraction.InteractionCodebase), True)
                                End If
                            End If

                        Else
                            If lobjTempFolderFileSystem.FileExists(mstrFlashPath & "\" & musrInteraction.InteractionCodebase) Then
                                lobjFileSystem.CopyFile((mstrFlashPath & "\" & musrInteraction.InteractionCodebase), (mstrTempFolderPath & "\" & musrInteraction.InteractionCodebase), True)
                            End If
                        End If


                    End If


                End If
            Else
                ' For CIM and IT Pack the movie is always copied from the XML source folder and
                ' overwrites any copy already in the temp folder.
                Dim lstrFlashPath As String
                lstrFlashPath = musrInteraction.InteractionXMLSource
                Dim lintSegment As Integer
                lintSegment = InStrRev(lstrFlashPath, "\")
                If lintSegment >= 0 Then
                    lstrFlashPath = VB.Left(lstrFlashPath, Len(lstrFlashPath) - Len(Right(lstrFlashPath, Len(lstrFlashPath) - lintSegment)))
                    If lobjTempFolderFileSystem.FileExists(lstrFlashPath & musrInteraction.InteractionCodebase) Then
                        lobjFileSystem.CopyFile((lstrFlashPath & musrInteraction.InteractionCodebase), (mstrTempFolderPath & "\" & musrInteraction.InteractionCodebase), True)
                    End If
                End If
            End If

            ' This must be set before the title and help text below, because they read
            ' InteractionObject.
            mfrmInteractionWizard.InteractionObject = musrInteraction

            ' Saving to My Examples is turned off only for CIM. IT Pack keeps it enabled.
            If StrComp(musrInteraction.InteractionPack, "CIM", CompareMethod.Text) = 0 Then
                mfrmInteractionWizard.cmdSavetoMyExamples.Enabled = False
            Else
                mfrmInteractionWizard.cmdSavetoMyExamples.Enabled = True
            End If

            mfrmInteractionWizard.Text = My.Resources.Resource.str278 & mfrmInteractionWizard.InteractionObject.InteractionName
            mfrmInteractionWizard.lblInteractionHelp.Text = mfrmInteractionWizard.InteractionObject.InteractionHelp
            mfrmInteractionWizard.lblInteractionHelp.BringToFront()

            'Note: Here we are calling the GetInputParameterList of Interaction Class 

            larrParameters = musrInteraction.GetInputParameterList
            ' The Boolean result is not checked. A failure while building pages is only logged,
            ' and the wizard still opens with whatever pages were added.
            CustomizeWizard(larrParameters)

            ' The collection is handed over only after every page, including nested and
            ' collection-item pages, has been added.
            mfrmInteractionWizard.mcolCollection = mcolWizardCollection

            With mfrmInteractionWizard
                Dim lcmdOK As Button = .cmdFinish
                Dim lcmdPreview As Button = .cmdPreview
                Dim lcmdsaveExample As Button = .cmdSavetoMyExamples
                ' The form is new on each call, so these handlers are attached once per form and
                ' never stack up.
                AddHandler lcmdPreview.Click, AddressOf ShowPreview
                AddHandler lcmdOK.Click, AddressOf SaveXMLEventHandlerForWizard
                AddHandler lcmdsaveExample.Click, AddressOf SaveToMyExamples
                ShowPreviewOnWizardForm()
                .mstrXMlPath = mstrTempFolderPath & "\trial.dll"
                ' The movie points at the temp copy. If no copy was made above, this file may not
                ' exist.
                .axWizardPreview.Movie = mstrTempFolderPath & "\" & musrInteraction.InteractionCodebase
            End With

            ' The form is disposed on both outcomes, so mfrmInteractionWizard cannot be shown
            ' again and the next call must create a new one.
            If mfrmInteractionWizard.ShowDialog() = DialogResult.OK Then
                lobjTempFolderFileSystem = Nothing
                lobjFileSystem = Nothing
                mfrmInteractionWizard.Dispose()
                Return (True)
            Else
                lobjTempFolderFileSystem = Nothing
                lobjFileSystem = Nothing
                mfrmInteractionWizard.Dispose()
                Return (False)
            End If

        Catch exp As Exception
            lobjTempFolderFileSystem = Nothing
            lobjFileSystem = Nothing
            If Not mfrmInteractionWizard Is Nothing Then mfrmInteractionWizard.Dispose()
            LogException(exp, "InteractionInterface.CreateWizard")
            Return (False)
        End Try
    End Function

    '******************************************************************************************
    ' CustomizeWizard (...)
    '
    ' Description: Raw parameters and Attributes Needs to be Customised First. For the W
    '              wizard form: Some Controls,Labels and Other helps need To
    '              be Added Dynamically For showing Different Parameters and Attributes.
    '
    '              This method travereses the entier array of Parameters or Attributes
    '              passed to it and calls AddLabelForWizard() method for adding a Pdynamic Lable
    '              and GetControlForWizard() for Adding Appropriate Text Or CmbBox Control. It'also calls
    '              AssignControlPropertiesForWizard() for Assining proper Appropriate Property
    '              to the control just created.
    '
    'Returns :    True or False based on execution
    '******************************************************************************************

    Public Function CustomizeWizard(ByVal parrParemeters() As InputParameter, Optional ByVal pstrObjectName As String = "") As Boolean
        Try

            Dim larrAttributes() As Attribute
            Dim lctrlControl As Control
            Dim lintAttributeCount As Integer
            Dim lintParameterCount As Integer
            Dim lintCollectionIndex As Integer
            Dim lintAttributeIndex As Integer
            Dim lintParameterIndex As Integer
            Dim lgrpGroupBox As GroupBox
            Dim lstrCtrlTypeSelected As String

            Dim lclsParam As InputParameter
            Dim lclsAttribute As Attribute
            Dim lintAttributeLength As Integer
            Dim lstrText As String

            ' A Nothing array throws here, which is logged and makes the call return False.
            lintParameterCount = parrParemeters.Length
            For lintParameterIndex = 0 To lintParameterCount - 1

                lclsParam = parrParemeters(lintParameterIndex)

                'Conditional Checking Loop For 'DirectAttibute' And Just getting the 'Attribute'(s) hierachy
                'And Not the Parameter itself
                If Not parrParemeters(lintParameterIndex) Is Nothing Then
                    lstrCtrlTypeSelected = musrInteraction.ParameterDataTypes.GetDisplayControl(lclsParam.PType)
                    Select Case lstrCtrlTypeSelected

                        ' TreeNode and GroupBox parameters get no page of their own. Their
                        ' attributes, collection items and child parameters below are still
                        ' processed.
                        Case "TreeNode" 'No control needs to be made for the TreeNode parameter as it servers as a parent for other parameters in its heirarchy
                            'nothing has to be done for TreeView Node
                        Case "GroupBox"
                            'Do nothing. Wizard does not display Group Box.
                        Case Else

                            ' A parameter whose type maps to no display control gets no page.
                            If lstrCtrlTypeSelected Is Nothing Then
                            Else
                                'no need to create a control for FolderObjectWizard and FileObjectWizard parameter.
                                lclsParam.Displaycontrol = lstrCtrlTypeSelected
                                lclsParam.clsInteractionInterface = Me
                                'Note: Adding control for the parameters whose PSource is -> User or User/Container.
                                ' and whose PMandatory is true. 
                                'Create the lables and the text boxes in wizard mode
                                If ((UCase(lclsParam.PSource) = "USER") Or (UCase(lclsParam.PSource) = "USER/CONTAINER")) And _
                                    (UCase(lclsParam.PMandatory) = "TRUE") Then

                                    'Groupbox is an UI control which contains a set of controls into one group.
                                    'Adding Group Box on wizard
                                    lgrpGroupBox = AddGroupBoxForWizard()
                                    mfrmInteractionWizard.Controls.Add(lgrpGroupBox)

                                    'Note: Adding all controls(Label, Control, Help text and so on) in lgrpList collection.
                                    'Index is the number of controls in lgrpList collection
                                    mcolWizardCollection.Add(lgrpGroupBox, mcolWizardCollection.Count + 1, Nothing, Nothing)

                                    'Here we are adding some labels for paremetrs or attributes on wizard.
                                    lctrlControl = AddLabelForWizard(16, 24, lclsParam.PName, lclsParam.PName, lclsParam.PHelp)

                                    lgrpGroupBox.Controls.Add(lctrlControl)

                                    ' This is empty for top-level calls. For collection items it
                                    ' holds the caption built from PDisplayText.
                                    lgrpGroupBox.Text = pstrObjectName
                                    'Here we are fetching the control for paremeters. For example; for textbox parameter,
                                    'GetControlForWizard method fetchs the text box.
                                    lctrlControl = lclsParam.GetControlForWizard(lgrpGroupBox)

                                    'lctrlControl will be nothing in case the  parameter is a
                                    'collection paremeter or collection parameter has all the mandatory attributes
                                    '(and Mandatory attributes don't show up in the wizard)
                                    lctrlControl.BringToFront()
                                    lctrlControl.Visible = True

                                    lgrpGroupBox.Controls.Add(lctrlControl)
                                    'Assigns proper property to the control just created
                                    AssignControlPropertiesForWizard(lctrlControl, 24, 150, "p:" & lclsParam.PName, Nothing, Nothing)

                                    'Adding Help Lable(Note) without border
                                    lctrlControl = AddHelpLableForWizard()

                                    lgrpGroupBox.Controls.Add(lctrlControl)

                                    'Adding label(Textbox) with text in wizard
                                    lctrlControl = AddHelpTextControlForWizard()
                                    lctrlControl.Text = lclsParam.PHelp
                                    lgrpGroupBox.Controls.Add(lctrlControl)


                                End If
                            End If

                    End Select

                End If
                'end of conditional checking loop
                If lclsParam Is Nothing Then Continue For

                larrAttributes = lclsParam.GetAttributeList()
                If Not larrAttributes Is Nothing Then

                    lintAttributeCount = larrAttributes.Length

                    'First: Add all of the direct attibute(s)
                    For lintAttributeIndex = 0 To lintAttributeCount - 1

                        lclsAttribute = larrAttributes(lintAttributeIndex)

                        'Create the lables and the text boxes in wizard mode
                        If Not lclsAttribute Is Nothing Then
                            'Note: Adding control for the attributes whose AttributeSource is -> User or User/Container.
                            ' and whose AttributeMandatory is true. 
                            If (((UCase(lclsAttribute.AttributeSource) = "USER")) Or ((UCase(lclsAttribute.AttributeSource) = "USER/CONTAINER"))) And _
                                (UCase(lclsAttribute.AttributeMandatory) = "TRUE") Then
                                lstrText = musrInteraction.ParameterDataTypes.GetDisplayControl(lclsAttribute.AttributeType)

                                lstrCtrlTypeSelected = lstrText
                                lclsAttribute.Displaycontrol = lstrCtrlTypeSelected
                                lclsAttribute.clsInteractionInterface = Me

                                ' An attribute whose type maps to no display control gets no page.
                                If Not (lstrCtrlTypeSelected = "") And Not (lstrCtrlTypeSelected = Nothing) Then

                                    'Groupbox is an UI control which contains a set of controls into one group.
                                    'Adding Group Box on wizard
                                    lgrpGroupBox = AddGroupBoxForWizard()
                                    mfrmInteractionWizard.Controls.Add(lgrpGroupBox)

                                    'Note: Adding all controls(Label, Control, Help text and so on) in lgrpList collection.
                                    'Index is the number of controls in lgrpList collection
                                    mcolWizardCollection.Add(lgrpGroupBox, mcolWizardCollection.Count + 1, Nothing, Nothing)

                                    'Here we are adding some labels for paremetrs or attributes on wizard.
                                    lctrlControl = AddLabelForWizard(16, 24, lclsAttribute.AttributeName, lclsAttribute.AttributeName, lclsAttribute.AttributeHelp)
                                    lgrpGroupBox.Controls.Add(lctrlControl)

                                    lgrpGroupBox.Text = pstrObjectName

                                    lctrlControl.Visible = True

                                    'Here we are fetching the control for Attributes. For example; for textbox attribute,
                                    'GetControlForWizard method fetchs the text box.
                                    lctrlControl = lclsAttribute.GetControlForWizard(lgrpGroupBox)

                                    lctrlControl.BringToFront()
                                    lctrlControl.Visible = True

                                    lgrpGroupBox.Controls.Add(lctrlControl)

                                    ' The CollectionSize attribute of a Collection or
                                    ' FixedCollection drives how many item pages exist.
                                    If (lclsAttribute.Pparent.PType = "Collection" Or lclsAttribute.Pparent.PType = "FixedCollection") Then
                                        If (lclsAttribute.AttributeType = "CollectionSize") Then
                                            ' The attribute shares the parameter's PCollection, so
                                            ' its Leave handler works on the same item list that
                                            ' the loop further down turns into pages.
                                            lclsAttribute.PCollection = lclsParam.PCollection
                                            ' A limit of two characters caps the size that can be
                                            ' typed at 99.
                                            CType(lctrlControl, TextBox).MaxLength = 2
                                            lintAttributeLength = GetAttrbuteLength(larrAttributes)
                                            ' The Tag records the current page count plus
                                            ' GetAttrbuteLength of the sibling attributes. For
                                            ' example, 5 pages and a length of 3 give 8. A control
                                            ' that is not a TextBox throws at the CType above, and
                                            ' that is logged as a failure.
                                            lctrlControl.Tag = (mcolWizardCollection.Count + lintAttributeLength)
                                            ' The handler runs when focus leaves the box and is
                                            ' bound to this particular attribute instance.
                                            AddHandler lctrlControl.Leave, AddressOf lclsAttribute.ChangeCollectionObjectsForWizard
                                        End If
                                    End If

                                    'Assigns proper property to the control just created
                                    AssignControlPropertiesForWizard(lctrlControl, 24, 150, "p:" & lclsParam.PName & ".a:" & lclsAttribute.AttributeName, Nothing, Nothing)

                                    'Adding Help Lable(Note) without border
                                    lctrlControl = AddHelpLableForWizard()

                                    lgrpGroupBox.Controls.Add(lctrlControl)

                                    'Adding label(Textbox) with text in wizard
                                    lctrlControl = AddHelpTextControlForWizard()
                                    lctrlControl.Text = lclsAttribute.AttributeHelp
                                    lgrpGroupBox.Controls.Add(lctrlControl)

                                End If

                            End If
                        End If

                    Next lintAttributeIndex
                End If

                'generating a new label for the Collections
                If (lclsParam.PType = "Collection" Or lclsParam.PType = "FixedCollection") Then
                    Dim lstrDisplayText As String

                    ' VB Collection items are 1-based. Each item is passed back in as its own
                    ' parameter array and gets its own pages.
                    For lintCollectionIndex = 1 To lclsParam.PCollection.Count
                        If InStr(lclsParam.PDisplayText, "%i") Then
                            ' "%i" in PDisplayText is replaced by the item number, so "Item %i"
                            ' gives "Item 2". Without "%i" the number is appended after a space,
                            ' so "Item" gives "Item 2".
                            lstrDisplayText = Replace(lclsParam.PDisplayText, "%i", lintCollectionIndex)
                        Else
                            lstrDisplayText = lclsParam.PDisplayText & " " & lintCollectionIndex
                        End If
                        CustomizeWizard(lclsParam.PCollection(lintCollectionIndex), lstrDisplayText)
                    Next lintCollectionIndex

                End If


                Dim larrSPList() As InputParameter
                'Retrive the parameter list and recursivly call this method
                larrSPList = lclsParam.GetParameterList
                If Not larrSPList Is Nothing Then
                    ' Child parameters keep the caller's caption. The nested Boolean results are
                    ' not checked, so a failure deep in the tree is logged and this loop carries
                    ' on.
                    CustomizeWizard(larrSPList, pstrObjectName)
                End If

            Next lintParameterIndex
            Return True
        Catch exp As Exception
            LogException(exp, "InteractionInterface.CustomizeWizard")
            Return False
        End Try

    End Function


    '******************************************************************************************
    ' AddGroupBoxForWixard()
    '
    ' Description: Adds a GroupBox control dynamically for wizard.
    '
    ' Output: the dynamically created GroupBox
    ' (required for assigning it to tag property of Label, Control and help Text)
    '******************************************************************************************
    Function AddGroupBoxForWizard() As GroupBox

        Dim lgrpTempGroupBox As New GroupBox

        Try
            ' Every page has the same bounds, 280,36 at 384x240, so pages lie on top of each
            ' other. They start hidden.
            mfrmInteractionWizard.Controls.Add(lgrpTempGroupBox)
            lgrpTempGroupBox.Font = mobjControlFont
            lgrpTempGroupBox.Visible = False
            lgrpTempGroupBox.Left = 280
            lgrpTempGroupBox.Top = 36
            lgrpTempGroupBox.Width = 384
            lgrpTempGroupBox.Height = 240
            lgrpTempGroupBox.FlatStyle = FlatStyle.Popup
            lgrpTempGroupBox.TabStop = True
            lgrpTempGroupBox.TabIndex = 1

            Return (lgrpTempGroupBox)
        Catch exp As Exception
            LogException(exp, "InteractionInterface.AddGroupBoxForWizard")
        End Try


    End Function


    '******************************************************************************************
    ' AddHelpTextControlForWizard()
    '
    ' Description: Adds a Text Control dynamically for wizard for help text.
    '
    ' Output: the dynamically created help Text control
    ' (required for assigning it to tag property of Label, Control and help Text)
    '******************************************************************************************
    Function AddHelpTextControlForWizard() As RichTextBox

        ' On failure each of these helpers logs the error and returns Nothing, because the
        ' function ends without a Return.
        Dim lctrlControl As New RichTextBox
        Try

            ' When the caller then adds this control to a group box, it moves out of the form,
            ' since a control has one parent. Its coordinates are therefore relative to the group
            ' box.
            mfrmInteractionWizard.Controls.Add(lctrlControl)
            lctrlControl.Font = mobjControlFont
            lctrlControl.Visible = True
            lctrlControl.Left = 16
            ' Placed at top 110 with a height of 120, the box ends at 230, inside the 240-high
            ' group box. It is read-only and borderless on the default back colour, and it scrolls
            ' when the help text is long.
            lctrlControl.Top = 110
            lctrlControl.Width = 360
            lctrlControl.WordWrap = True
            lctrlControl.TabStop = False
            lctrlControl.TabIndex = 2
            lctrlControl.ReadOnly = True
            lctrlControl.ScrollBars = RichTextBoxScrollBars.Vertical
            lctrlControl.BackColor = Control.DefaultBackColor
            lctrlControl.Height = 120
            lctrlControl.BorderStyle = BorderStyle.None
            Return (lctrlControl)
        Catch exp As Exception
            LogException(exp, "InteractionInterface.AddHelpTextControlForWizard")
        End Try


    End Function


    '******************************************************************************************
    ' AddHelpLableForWizard()
    '
    ' Description: Adds a Label control dynamically for wizard. Shows 'Note' to user
    '
    ' Output: the dynamically created help control
    ' (required for assigning it to tag property of Label, Control and help Text)
    '******************************************************************************************
    Function AddHelpLableForWizard() As Label
        Dim lctrlControl As New Label
        Try

            mfrmInteractionWizard.Controls.Add(lctrlControl)
            lctrlControl.Font = mobjControlFont
            lctrlControl.Text = "Note :"
            lctrlControl.Visible = True
            lctrlControl.Left = 16
            ' The label spans 90 to 110, ending where the help text box begins.
            lctrlControl.Top = 90
            lctrlControl.Width = 48
            lctrlControl.Height = 20
            lctrlControl.TabStop = True
            lctrlControl.TabIndex = 2
            Return (lctrlControl)
        Catch exp As Exception
            LogException(exp, "InteractionInterface.AddHelpLableForWizard")
        End Try
    End Function

    '******************************************************************************************
    ' AddLabelForWizard (...)
    '
    ' Description: Creates a Label control dynamically for the wizard.
    '
    ' Arguments: pintLeft -> left location of the control
    '            pintTop -> top location of the control
    '            pstrName -> name of the control
    '            pstrText -> text of the control
    '            pstrTag -> tag value for control
    '
    ' Output: the dynamically created control
    '******************************************************************************************
    Private Function AddLabelForWizard(ByVal pintLeft As Integer, ByVal pintTop As Integer, ByVal pstrName As String, ByVal pstrText As String, ByVal pstrTag As String) As Control
        Dim lctrlControl As Control
        Dim lcmdHelp As Label

        lcmdHelp = New Label

        Try
            lcmdHelp.Font = mobjControlFont
            lcmdHelp.Left = pintLeft
            lcmdHelp.Top = pintTop
            lcmdHelp.Text = pstrText
            lcmdHelp.Width = 132
            ' The height fits the text wrapped at the 132 px width, plus 15 px of padding.
            lcmdHelp.Height = lcmdHelp.CreateGraphics.MeasureString(lcmdHelp.Text, lcmdHelp.Font, lcmdHelp.Width).Height + 15
            lcmdHelp.Name = pstrName
            lcmdHelp.Tag = pstrTag
            lcmdHelp.Visible = True

            lctrlControl = lcmdHelp
            Return (lctrlControl)
        Catch exp As Exception
            LogException(exp, "InteractionInterface.AddLabelForWizard")
        End Try

    End Function

    ''' <summary>
    ''' Zero, Nothing or empty arguments are skipped. Integer &lt;&gt; Nothing means non-zero, so a
    ''' top or left of 0 is never applied. String &lt;&gt; Nothing also treats "" as Nothing.
    ''' </summary>
    Private Sub AssignControlPropertiesForWizard(ByVal pctrlControl As Control, ByVal pintTop As Integer, ByVal pintLeft As Integer, ByVal pstrName As String, ByVal pstrText As String, ByVal pstrTag As String)
        Try

            pctrlControl.Font = mobjControlFont

            If pintTop <> Nothing Then
                pctrlControl.Top = pintTop
                ' A control held in Tag is a companion that is moved along with this one. It is
                ' accessed late-bound, which Option Strict Off allows.
                If TypeOf pctrlControl.Tag Is Control Then
                    pctrlControl.Tag.Top = pintTop
                End If
            End If
            If pintLeft <> Nothing Then

                ' With a TextBox companion, the companion sits at pintLeft and this control 165 px
                ' to its right, so 150 gives 315. With any other companion control the gap is 105,
                ' so 150 gives 255.
                If TypeOf pctrlControl.Tag Is TextBox Then
                    pctrlControl.Tag.Font = mobjControlFont
                    pctrlControl.Tag.Left = pintLeft
                    pctrlControl.Left = pintLeft + 165
                ElseIf TypeOf pctrlControl.Tag Is Control Then
                    pctrlControl.Tag.Left = pintLeft
                    pctrlControl.Left = pintLeft + 105
                Else
                    pctrlControl.Left = pintLeft
                End If

            End If

            If pstrName <> Nothing Then
                pctrlControl.Name = pstrName
            End If

            If pstrText <> Nothing Then
                pctrlControl.Text = pstrText
            End If

            ' The Tag is replaced only after the layout above has used the old Tag as the
            ' companion control.
            If pstrTag <> Nothing Then
                pctrlControl.Tag = pstrTag
            End If

            If TypeOf pctrlControl Is Button Then
                ' A "..." button gets the tooltip from string 134. Any other button's tooltip
                ' repeats its own text.
                If pctrlControl.Text = "..." Then
                    'Adding investigation tooltip 
                    mfrmInteractionWizard.ToolTip1.SetToolTip(pctrlControl, GetString(134))
                Else
                    mfrmInteractionWizard.ToolTip1.SetToolTip(pctrlControl, pctrlControl.Text)
                End If
            End If
        Catch exp As Exception
            LogException(exp, "InteractionInterface.AssignControlPropertiesForWizard")
        End Try


    End Sub

End Class
