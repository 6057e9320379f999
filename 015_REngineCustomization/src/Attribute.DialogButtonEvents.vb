' The Attribute class handles the color, font and file picker buttons that sit beside an
' attribute's editor, and builds that editor through GetControl. Each click handler takes its
' companion PictureBox, Label or TextBox from the button's Tag and shows a dialog seeded from it
' or from mstrAttrvalue. On OK, the handler rewrites mstrAttrvalue and pushes a change command
' holding the old and new values onto UndoStack. It then clears RedoStack, enables undo and
' disables redo, sets mblnChangedFlag and refreshes the preview. GetControl picks a builder by
' Displaycontrol, tags the result with this Attribute, and files it in shared collections on
' clsInteractionInterface keyed by reference IDs, dependency names and count relations.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Color
Imports REnginePublisher.clsAttributeList
Imports RaptivityButton.ClsButtonControl
Imports REnginePublisher.clsChabbyInteraction
Imports REnginePublisher.clsZoomContainer
Imports REnginePermitManager.clsColors
Imports AxSHOCKWAVEFLASHOBJECTSLib
Imports REnginePublisher.frmObjectAttachment
Imports REnginePublisher.clsExplanation
Imports Microsoft.Office.Interop.Word
Imports REnginePublisher.clsResources
Imports REnginePublisher.clsSounds
Imports REnginePublisher.clsVideos
Imports REnginePublisher.Utils
Imports REnginePublisher.clsObjective
Imports REnginePublisher.clsTerminology
Imports REngineSkinsManager.Globals
Imports REnginePublisher.clsBackgrounds
Imports REnginePublisher.clsPromptTemplate
Imports REnginePublisher.clsSlideShow
Imports REnginePublisher.clsImage
Imports REnginePublisher.clsGraphImport
Imports REnginePublisher.clsFlashInteractivity
Imports REnginePublisher.clsTextbox
Imports REnginePublisher.clsRichTextControl
Imports REnginePublisher.clsLinkControl
Imports REnginePublisher.clsScore
Imports REnginePublisher.clsPrompt
Imports REnginePublisher.clsHotspot
Imports REnginePathManager.PathManager
Imports RaptivityButton
Imports REnginePermitManager.PermitManager
Imports REngineChabby

Partial Public Class Attribute

#Region " Attribute Private Variables "

#End Region

#Region " Collection Attribute Private Variables "
#End Region

#Region "Reference indexing Variables"
#End Region

    ''' <summary>
    ''' The button's Tag must hold the PictureBox showing the current color; any other type makes
    ''' the cast throw, and the exception is only logged. Cancelling the dialog leaves the picture,
    ''' the value and both stacks untouched.
    ''' </summary>
    Private Sub ColorDialogBoxButton_Click(ByVal Sender As Object, ByVal e As EventArgs)
        Try

            mcmdButton = CType(Sender, Button)
            mPicBoxColor = CType(mcmdButton.Tag, PictureBox)
            mdlgColorDialog.Color = mPicBoxColor.BackColor
            Dim objChangeCommand As ColorChangeCommand
            If mdlgColorDialog.ShowDialog() = DialogResult.OK Then
                mPicBoxColor.BackColor = mdlgColorDialog.Color

                ' The theme name returned here is kept on the command as PreviousColorTheme, so
                ' the command records which theme was active before this manual color replaced it.
                Dim strColorThemeName As String = clsInteractionInterface.UncheckSelectedTheme()

                objChangeCommand = New ColorChangeCommand
                objChangeCommand.TargetObject = Me
                ' OriginalValue must be read before mstrAttrvalue is overwritten on the next line;
                ' reversing them would store the new color as both old and new. The value is
                ' stored in the form GetHTMLColor returns, not as a Color.
                objChangeCommand.OriginalValue = mstrAttrvalue
                mstrAttrvalue = GetHTMLColor(mPicBoxColor.BackColor)
                objChangeCommand.NewValue = mstrAttrvalue
                objChangeCommand.PreviousColorTheme = strColorThemeName
                ' A fresh command makes any redo history stale, so RedoStack is emptied. Toolbar
                ' items 0 and 1 of the owning frmInteractionEditor are toggled together with the
                ' undo and redo toolstrip buttons, so both stay in step.
                UndoStack.Push(objChangeCommand)
                RedoStack.DeleteStack()
                CType(CType(Sender, Control).FindForm, frmInteractionEditor).tlbMain.Items(0).Enabled = True
                CType(CType(Sender, Control).FindForm, frmInteractionEditor).tlbMain.Items(1).Enabled = False
                UndoToolstripButton.Enabled = True
                RedoToolstripButton.Enabled = False
                objChangeCommand = Nothing

                'Finally, set the flag to true meaning that something has changed
                mblnChangedFlag = True


                ' The preview is rebuilt only after the value and flag are set, so it renders the
                ' new color. SavedImClose is reset to "0" after every accepted change, as in the
                ' other two handlers.
                Call clsInteractionInterface.ShowPreviewForDetailMode(Sender, e)

                SavedImClose = "0"

            End If
        Catch exp As Exception
            LogException(exp, "Arrtibute.ColorDialogBoxButton_Click")
        End Try
    End Sub

    ''' <summary>
    ''' gblnIsFontChanged is raised at entry and lowered only at the end of the OK branch. The
    ''' button's Tag must hold the Label that displays the font name.
    ''' </summary>
    Private Sub FontDialogBoxButton_Click(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            gblnIsFontChanged = True
            Dim strFontName As String
            Dim strFontSize As String
            Dim strFontBold As String
            Dim strFontItalic As String
            mcmdButton = CType(Sender, Button)
            mlblFont = CType(mcmdButton.Tag, Label)

            'Providing default values for font dialog box so that recently used and invalid font settings can be avoided
            strFontName = GetFontPart(mstrAttrvalue, 1)
            ' The indexes 1 to 4 follow the order of the four braced parts that the OK branch
            ' writes: name, size, bold, italic.
            strFontSize = GetFontPart(mstrAttrvalue, 2)
            strFontBold = GetFontPart(mstrAttrvalue, 3)
            strFontItalic = GetFontPart(mstrAttrvalue, 4)

            ' Empty parts fall back to Arial, 10, not bold and not italic, so CInt and CBool below
            ' get parseable text. A size part that is not numeric would still make CInt throw, and
            ' the exception is caught and logged before the dialog opens.
            If strFontName = "" Then
                strFontName = "Arial"
            End If

            If strFontSize = "" Then
                strFontSize = "10"
            End If

            If strFontBold = "" Then
                strFontBold = "False"
            End If

            If strFontItalic = "" Then
                strFontItalic = "False"
            End If

            mdlgFontDialog.Font = ReturnFont(strFontName, CInt(strFontSize), CBool(strFontBold), CBool(strFontItalic))
            ' Effects are hidden because only name, size, bold and italic are kept in the
            ' attribute value; strikeout, underline and color would be dropped.
            mdlgFontDialog.ShowEffects = False
            If mdlgFontDialog.ShowDialog() = DialogResult.OK Then
                ' The label always renders at size 10 whatever size was picked, so the chosen size
                ' lives only in mstrAttrvalue. For example, Verdana 14 bold yields
                ' "{Verdana}{14}{True}{False}" while the label shows "Verdana" at 10. CInt rounds
                ' fractional sizes half to even, so 11.5 becomes 12.
                mlblFont.Font = ReturnFont(mdlgFontDialog.Font.Name, 10, mdlgFontDialog.Font.Bold, mdlgFontDialog.Font.Italic)
                mlblFont.Text = mdlgFontDialog.Font.Name
                Dim objChangeCommand As FontChangeCommand

                objChangeCommand = New FontChangeCommand
                objChangeCommand.TargetObject = Me
                objChangeCommand.OriginalValue = mstrAttrvalue
                mstrAttrvalue = "{" & mdlgFontDialog.Font.Name & "}{" & CInt(mdlgFontDialog.Font.SizeInPoints) & "}{" & mdlgFontDialog.Font.Bold & "}{" & mdlgFontDialog.Font.Italic & "}"
                objChangeCommand.NewValue = mstrAttrvalue

                ' The first check must run before the second clears the combo, or
                ' PreviousGlobalFont would never be filled. A per-attribute font clears the global
                ' face and gstrPreviousGlobalFont, and the command keeps the face that was
                ' cleared.
                If gfrmInteractivityEditor.cmbFontFace.Text <> "" Then
                    objChangeCommand.PreviousGlobalFont = gfrmInteractivityEditor.cmbFontFace.Text
                End If

                If gfrmInteractivityEditor.cmbFontFace.Text <> "" Then
                    gfrmInteractivityEditor.cmbFontFace.Text = Nothing
                    gstrPreviousGlobalFont = Nothing
                End If

                UndoStack.Push(objChangeCommand)
                RedoStack.DeleteStack()
                CType(CType(Sender, Control).FindForm, frmInteractionEditor).tlbMain.Items(0).Enabled = True
                CType(CType(Sender, Control).FindForm, frmInteractionEditor).tlbMain.Items(1).Enabled = False
                UndoToolstripButton.Enabled = True
                RedoToolstripButton.Enabled = False
                objChangeCommand = Nothing

                'Finally, set the flag to true meaning that something has changed
                mblnChangedFlag = True

                Call clsInteractionInterface.ShowPreviewForDetailMode(Sender, e)
                SavedImClose = "0"
                gblnIsFontChanged = False
            End If
        Catch exp As Exception
            LogException(exp, "Arrtibute.FontDialogBoxButton_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The button's Tag must hold the TextBox showing the path. mstrType is compared
    ''' case-insensitively to pick the dialog's TypeSelected; other types leave the dialog's
    ''' default. The Finally block disposes the dialog whether the user accepted, cancelled, or an
    ''' exception occurred.
    ''' </summary>
    Private Sub FileDialogBoxButton_Click(ByVal Sender As Object, ByVal e As EventArgs)
        Dim dlgFileOpen As frmObjectAttachment = Nothing
        Try
            mcmdButton = CType(Sender, Button)
            mtxtTextBox = CType(mcmdButton.Tag, TextBox)
            dlgFileOpen = New frmObjectAttachment
            dlgFileOpen.FileName = mtxtTextBox.Text

            If UCase(mstrType) = "IMAGE" Then
                dlgFileOpen.TypeSelected = EnmActionType.EnmPicture
            ElseIf UCase(mstrType) = "SOUND" Then
                dlgFileOpen.TypeSelected = EnmActionType.EnmSound
            ElseIf UCase(mstrType) = "VIDEO" Then
                dlgFileOpen.TypeSelected = EnmActionType.EnmVideo
            ElseIf UCase(mstrType) = "FLASHINTERACTIVITY" Then
                dlgFileOpen.TypeSelected = EnmActionType.EnmFlashInteractivity
            ElseIf UCase(mstrType) = "PDFFILE" Then
                dlgFileOpen.TypeSelected = EnmActionType.EnmPdfFile
            End If

            If dlgFileOpen.ShowDialog() = DialogResult.OK Then
                Dim objChangeCommand As New FileChangeCommand
                objChangeCommand.TargetObject = Me
                objChangeCommand.OriginalValue = mstrAttrvalue
                ' For a "Background Image" attribute, the selected theme is unchecked and its name
                ' kept on the command. JPG, GIF and PNG files store the value GetImageWidthHeight
                ' returns rather than the bare path. For example, "photo.png" gives the extension
                ' "PNG" and takes that branch. Other image extensions store the path as chosen.
                If UCase(mstrType) = "IMAGE" Then
                    If UCase(mstrName) = "BACKGROUND IMAGE" Then
                        objChangeCommand.PreviousColorTheme = clsInteractionInterface.UncheckSelectedTheme()
                    End If

                    mtxtTextBox.Text = dlgFileOpen.FileName
                    If UCase(GetExtension(dlgFileOpen.FileName)) = "JPG" Or UCase(GetExtension(dlgFileOpen.FileName)) = "GIF" Or UCase(GetExtension(dlgFileOpen.FileName)) = "PNG" Then
                        mstrAttrvalue = GetImageWidthHeight(dlgFileOpen.FileName)
                    Else
                        mstrAttrvalue = dlgFileOpen.FileName
                    End If
                ElseIf UCase(mstrType) = "SOUND" Or UCase(mstrType) = "VIDEO" Or UCase(mstrType) = "FLASHINTERACTIVITY" Or UCase(mstrType) = "PDFFILE" Then
                    mtxtTextBox.Text = dlgFileOpen.FileName
                    mstrAttrvalue = dlgFileOpen.FileName
                End If
                objChangeCommand.NewValue = mstrAttrvalue

                UndoStack.Push(objChangeCommand)
                RedoStack.DeleteStack()
                CType(CType(Sender, Control).FindForm, frmInteractionEditor).tlbMain.Items(0).Enabled = True
                CType(CType(Sender, Control).FindForm, frmInteractionEditor).tlbMain.Items(1).Enabled = False
                UndoToolstripButton.Enabled = True
                RedoToolstripButton.Enabled = False
                objChangeCommand = Nothing

                'Finally, set the flag to true meaning that something has changed
                mblnChangedFlag = True

                Call clsInteractionInterface.ShowPreviewForDetailMode(Sender, e)
                SavedImClose = "0"
            End If
        Catch exp As Exception
            LogException(exp, "Arrtibute.FileDialogBoxButton_Click")
        Finally
            If Not IsNothing(dlgFileOpen) Then
                dlgFileOpen.Dispose()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Displaycontrol is matched case-sensitively; an unrecognised value leaves the result Nothing,
    ''' and the early exit below skips every registration. For the TextBox, color, font and file
    ''' cases, lctlLinkedControl is the companion control, so it is filed under reference keys next
    ''' to the returned control. When IsCompliantParameter is set, those cases also add that
    ''' companion to the compliance list.
    ''' </summary>
    Public Overloads Function GetControl(Optional ByVal pObjContainer As Control = Nothing) As Control
        Dim lctlLinkedControl As Control = Nothing
        Try


            'Call the respective function that creates control
            Select Case Displaycontrol
                Case "TextBox"
                    GetControl = GetTextControl(pObjContainer)
                    'Compliance Enabled Controls
                    lctlLinkedControl = mtxtTextBox
                    If IsCompliantParameter Then
                        clsInteractionInterface.mcolComplianceControls.Add(mtxtTextBox)
                    End If
                    'Compliance Enabled Controls
                Case "CheckBox"
                    GetControl = GetCheckBox(pObjContainer)
                Case "ComboBox"

                    GetControl = GetComboBox(pObjContainer)

                    'Relations are added through reference ID and Index.
                    mblnMultipleReferences = IsMultiple
                    ' mblnMultipleReferences is assigned only in this case and decides the
                    ' reference key suffix used below; other display types use whatever the field
                    ' already holds. A non-numeric mstrCountRelationIndex makes CInt throw, and
                    ' the outer Catch then returns Nothing.
                    If mstrCountRelationIndex <> "" Then
                        lintCounterRelationIndx = CInt(mstrCountRelationIndex)
                    End If

                Case "ColorDialogBox"
                    GetControl = GetColorDialog(pObjContainer)

                    'Compliance Enabled Controls
                    lctlLinkedControl = mPicBoxColor
                    If IsCompliantParameter Then
                        clsInteractionInterface.mcolComplianceControls.Add(mPicBoxColor)
                    End If
                    'Compliance Enabled Controls
                Case "FontDialogBox"
                    GetControl = GetFontDialog(pObjContainer)
                    lctlLinkedControl = mlblFont
                    'Compliance Enabled Controls
                    If IsCompliantParameter Then
                        clsInteractionInterface.mcolComplianceControls.Add(mlblFont)
                    End If
                    'Compliance Enabled Controls
                Case "OpenFileDialogBox"
                    GetControl = GetFileOpenDialog(pObjContainer)
                    'Compliance Enabled Controls
                    lctlLinkedControl = mtxtTextBox
                    If IsCompliantParameter Then
                        clsInteractionInterface.mcolComplianceControls.Add(mtxtTextBox)
                    End If
                    'Compliance Enabled Controls
                Case "ListBox"
                    GetControl = GetListBox(pObjContainer)
                Case "RichTextControl"
                    GetControl = GetRichTextControl(pObjContainer)
                Case "SnapControl"
                    GetControl = GetSnapControl(pObjContainer)
                Case "DateTimePicker"
                    GetControl = GetDateTimePicker(pObjContainer)
                Case "LinkLabel"
                    GetControl = GetLinkControl(pObjContainer)
                Case "ExcelGraphImport"
                    GetControl = GetGraphControl(pObjContainer)

            End Select

            If IsNothing(GetControl) Then Exit Function

            'Store the object reference of the attribute in the control's Tag property
            If IsNothing(GetControl.Tag) Then
                GetControl.Tag = Me
            End If

            'Add the controls readily for compliance testing
            If IsCompliantParameter = True Then
                clsInteractionInterface.mcolComplianceControls.Add(GetControl)
            End If

            ' mstrReferenceID is comma-separated and empty entries are skipped. Each key is the ID
            ' plus mstrCollectionIdentifier, plus mstrCountRelationIndex when
            ' mblnMultipleReferences is set. For example, "A,,B" with identifier "_q", index "2"
            ' and multiple references gives the keys "A_q2" and "B_q2".
            If mstrReferenceID <> "" Then
                Dim varArrRefIDs() As String
                Dim intUpperBound As Integer
                Dim intCounter As Integer
                Dim lstrReferenceIDs As String
                Dim lcolRefControls As Collection

                varArrRefIDs = mstrReferenceID.Split(","c)
                If IsVarArrayFilled(varArrRefIDs) Then
                    intUpperBound = UBound(varArrRefIDs)
                    For intCounter = 0 To intUpperBound
                        If varArrRefIDs(intCounter) <> "" Then

                            lstrReferenceIDs = IIf(mblnMultipleReferences, varArrRefIDs(intCounter) & mstrCollectionIdentifier & mstrCountRelationIndex, varArrRefIDs(intCounter) & mstrCollectionIdentifier)
                            Try
                                ' Collection.Item throws for a missing key, and the Catch then
                                ' creates the collection for that key. Removing any existing entry
                                ' before Add keeps Add from throwing on a duplicate key.
                                lcolRefControls = clsInteractionInterface.mcolReferenceControls.Item(lstrReferenceIDs)
                                lcolRefControls.Add(GetControl)
                                If Not IsNothing(lctlLinkedControl) Then
                                    lcolRefControls.Add(lctlLinkedControl)
                                End If
                            Catch exp As Exception
                                lcolRefControls = New Collection
                                lcolRefControls.Add(GetControl)
                                If Not IsNothing(lctlLinkedControl) Then
                                    lcolRefControls.Add(lctlLinkedControl)
                                End If
                                If clsInteractionInterface.mcolReferenceControls.Contains(lstrReferenceIDs) Then
                                    clsInteractionInterface.mcolReferenceControls.Remove(lstrReferenceIDs)
                                End If
                                clsInteractionInterface.mcolReferenceControls.Add(lcolRefControls, lstrReferenceIDs)
                            End Try
                        End If
                    Next
                End If
            End If

            'Adding the relations
            If mstrDependentOn <> "" Then
                ' Each non-empty name in mstrDependentOn maps to a collection of the Attribute
                ' objects that depend on it; unlike the reference lists, the Attribute itself is
                ' stored here, not its control. The collection is created on first use through the
                ' exception from Item.
                Dim varArrRelations() As String
                Dim intUpperBound As Integer
                Dim intCounter As Integer
                Dim lcolRelations As Collection
                varArrRelations = mstrDependentOn.Split(","c)
                If IsVarArrayFilled(varArrRelations) Then
                    intUpperBound = UBound(varArrRelations)
                    For intCounter = 0 To intUpperBound
                        If varArrRelations(intCounter) <> "" Then
                            'code for adding the related attributes
                            Try
                                lcolRelations = clsInteractionInterface.mcolRelation.Item(varArrRelations(intCounter))
                                lcolRelations.Add(Me)

                            Catch exp As Exception
                                lcolRelations = New Collection
                                lcolRelations.Add(Me)
                                clsInteractionInterface.mcolRelation.Add(lcolRelations, varArrRelations(intCounter))
                            End Try
                        End If
                    Next
                End If
            End If

            ' Both fields must be non-empty. A name "Count" with index "3" forms the key
            ' "Count$3", and the generated control is appended to that key's collection.
            If mstrCountDependentOn <> "" And mstrCountRelationIndex <> "" Then
                Dim lstrRelationKEY As String

                lstrRelationKEY = mstrCountDependentOn & "$" & mstrCountRelationIndex

                Dim lcolCountRelations As Collection

                'The key is taken as attname+$+attvalue
                Try
                    lcolCountRelations = clsInteractionInterface.mcolCountRelation.Item(lstrRelationKEY)
                    lcolCountRelations.Add(GetControl)
                Catch exp As Exception
                    lcolCountRelations = New Collection
                    lcolCountRelations.Add(GetControl)
                    clsInteractionInterface.mcolCountRelation.Add(lcolCountRelations, lstrRelationKEY)
                End Try
            End If

            ' These lists are appended to with no duplicate check, so building the same
            ' attribute's control twice adds it twice. The "Reference" test is case-sensitive,
            ' unlike the UCase comparisons in the file handler.
            If mstrCountRelation <> "" Then
                clsInteractionInterface.mcolParentCountRelation.Add(Me)
            End If

            If mstrType = "Reference" Then
                clsInteractionInterface.mcolParentReferenceRelation.Add(Me)
            End If


        Catch exp As Exception
            ' Any failure returns Nothing, but entries already added to the shared collections
            ' before the failure stay there.
            LogException(exp, "Arrtibute.GetControl")
            GetControl = Nothing
        End Try
    End Function

End Class
