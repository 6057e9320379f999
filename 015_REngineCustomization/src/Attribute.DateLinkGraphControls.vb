' Builds and services the editor controls for date, time, link and graph attributes, and records
' file-attachment edits. Each Get...Control function creates a new control seeded from
' mstrAttrvalue, stores it in a shared field and wires a click or value-changed handler. The date
' and attachment paths write the edited value back to mstrAttrvalue and wrap it in a change
' command. That command is pushed on UndoStack, RedoStack is cleared, the undo/redo buttons are
' updated and mblnChangedFlag is raised. The link handler instead copies a question chosen in a
' dialog into the sibling editors of the selected tree node's panel and refreshes the preview.
Imports System.IO
Imports System.Text

Partial Public Class Attribute

#Region "Private Method"
    ''' <summary>
    ''' Objects the attachment process.
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="lObjFrmObjectAttachment">The L object FRM object attachment.</param>
    Private Sub ObjectAttachmentProcess(ByVal sender As Object, ByVal lObjFrmObjectAttachment As Object)
        ' Records the edit as a FileChangeCommand holding this attribute and its value before and
        ' after, so undo can restore OriginalValue.
        Try
            ' Track the file selection changes
            Dim objFileChangeCommand As New FileChangeCommand
            objFileChangeCommand.TargetObject = Me
            objFileChangeCommand.OriginalValue = Me.mstrAttrvalue
            ' Only snap controls take a new value from the attachment form; for any other type
            ' NewValue ends up equal to OriginalValue.
            If UCase(Me.mstrType) = "SNAPCONTROL" Then
                If UCase(Me.mstrName) = "BACKGROUND IMAGE" Then
                    ' For the background image, the result of UncheckSelectedTheme is kept on the
                    ' command as PreviousColorTheme before the value is replaced.
                    objFileChangeCommand.PreviousColorTheme = Me.clsInteractionInterface.UncheckSelectedTheme()
                End If
                ' The extension is compared upper-cased against JPG, GIF and PNG. For these image
                ' types the form's FileName is first cut down to its bare file name, and the
                ' stored value is whatever GetImageWidthHeight returns for that name, not the path
                ' itself.
                If UCase(GetExtension(lObjFrmObjectAttachment.FileName)) = "JPG" Or UCase(GetExtension(lObjFrmObjectAttachment.FileName)) = "GIF" Or UCase(GetExtension(lObjFrmObjectAttachment.FileName)) = "PNG" Then
                    lObjFrmObjectAttachment.FileName = Path.GetFileName(lObjFrmObjectAttachment.FileName)
                    Me.mstrAttrvalue = GetImageWidthHeight(lObjFrmObjectAttachment.FileName)
                Else
                    ' Any other extension stores the form's FileName exactly as given.
                    Me.mstrAttrvalue = lObjFrmObjectAttachment.FileName
                End If
            End If
            ' NewValue must be read after the branch above so that it captures the updated
            ' mstrAttrvalue.
            objFileChangeCommand.NewValue = Me.mstrAttrvalue
            'Add the as Command to Undo Stack 
            UndoStack.Push(objFileChangeCommand)
            'Clear the Stack 
            RedoStack.DeleteStack()
            'Enable/Disable the toolstrip buttons
            CType(sender.FindForm(), frmInteractionEditor).tlbMain.Items(0).Enabled = True
            ' sender is late-bound and must be a control whose form is a frmInteractionEditor;
            ' toolbar items 0 and 1 are put into the same enabled-undo, disabled-redo state as the
            ' two toolstrip buttons.
            CType(sender.FindForm(), frmInteractionEditor).tlbMain.Items(1).Enabled = False
            UndoToolstripButton.Enabled = True
            RedoToolstripButton.Enabled = False
            objFileChangeCommand = Nothing
            'Flag for Confirmation
            mblnChangedFlag = True
        Catch ex As Exception
            ' Failures are logged and swallowed; if the exception comes before the flag is set,
            ' mblnChangedFlag is left unchanged.
            LogException(ex, "Arrtibute.ObjectAttachmentProcess")
        End Try
    End Sub
#End Region

#Region "DatePicker"
    ''' <summary>
    ''' Creates a new picker on every call and stores it in mdtDatePicker, replacing any earlier
    ''' one; types other than datepicker and timeselector get a picker with its default format and
    ''' value.
    ''' </summary>
    Public Function GetDateTimePicker(Optional ByVal pObjContainer As Control = Nothing) As Control
        Try
            mdtDatePicker = New DateTimePicker
            mdtDatePicker.Left = 135
            If mstrType.ToLower.Equals("datepicker") Then
                mdtDatePicker.Format = DateTimePickerFormat.Custom
                ' The picker displays MM/dd/yyyy, but the value that DatePicker_ValueChanged
                ' stores back is not zero-padded.
                mdtDatePicker.CustomFormat = "MM/dd/yyyy"
                Dim ldtPickerValue As Date = ConvertStringToDateForm(Me.mstrAttrvalue)
                ' ConvertStringToDateForm yields the default Date for an empty or unparsable
                ' value; that is below the picker's MinDate, so the picker keeps its own initial
                ' value instead of throwing on assignment.
                If ldtPickerValue >= mdtDatePicker.MinDate Then mdtDatePicker.Value = ldtPickerValue
            ElseIf mstrType.ToLower.Equals("timeselector") Then
                mdtDatePicker.Format = DateTimePickerFormat.Time
                ' ShowUpDown replaces the drop-down calendar with spin buttons for entering a
                ' time.
                mdtDatePicker.ShowUpDown = True
                Dim ldtPickerValue As Date = ConvertStringToDateForm(Me.mstrAttrvalue)
                If ldtPickerValue >= mdtDatePicker.MinDate Then mdtDatePicker.Value = ldtPickerValue
            End If
            ' The handler is attached only after the initial Value is set, so seeding the picker
            ' does not record an undo command.
            AddHandler mdtDatePicker.ValueChanged, AddressOf DatePicker_ValueChanged
            Return mdtDatePicker
        Catch ex As Exception
            LogException(ex, "Arrtibute.GetDateTimePicker")
            Return Nothing
        End Try
    End Function

    Private Sub DatePicker_ValueChanged(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            ' Runs only while the global undo/redo flag is off, so value changes made under that
            ' flag push no further command.
            If gblnUndoRedoFlag = False Then
                ' Rebinds the shared field to the picker that raised the event, because
                ' mdtDatePicker may hold a picker created later.
                mdtDatePicker = Sender
                ' In the Event Calendar interaction a start date later than endDateString is
                ' pulled back to it, and an end date earlier than startDateString is raised to it;
                ' assigning Value raises ValueChanged again, so the handler re-enters with the
                ' clamped value.
                If gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Event Calendar") AndAlso mdtDatePicker.Name.Contains("Start Date") AndAlso mdtDatePicker.Value > endDateString Then
                    mdtDatePicker.Value = endDateString
                ElseIf gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Event Calendar") AndAlso mdtDatePicker.Name.Contains("End Date") AndAlso mdtDatePicker.Value < startDateString Then
                    mdtDatePicker.Value = startDateString
                End If
                Dim objDatePickerChangeCommand As New DatePickerChangeCommand
                objDatePickerChangeCommand.TargetObject = Me
                objDatePickerChangeCommand.OriginalValue = Me.mstrAttrvalue
                Dim lObjDate As Date = mdtDatePicker.Value
                ' Datepicker values are stored as month/day/year with no padding: month 3 and day
                ' 7 give "3/7/" followed by the four-digit year, which ConvertStringToDateForm
                ' splits back apart on "/".
                If mstrType.ToLower.Equals("datepicker") Then
                    mdtDatePicker.Format = DateTimePickerFormat.Custom
                    mdtDatePicker.CustomFormat = "MM/dd/yyyy"
                    Me.mstrAttrvalue = lObjDate.Month.ToString & "/" & lObjDate.Day.ToString & "/" & lObjDate.Year.ToString
                ElseIf mstrType.ToLower.Equals("timeselector") Then
                    mdtDatePicker.Format = DateTimePickerFormat.Time
                    mdtDatePicker.ShowUpDown = True
                    ' Time values are stored with Date.ToString under the current culture and are
                    ' read back with CDate under the same culture.
                    mstrAttrvalue = lObjDate.ToString
                End If
                objDatePickerChangeCommand.NewValue = mstrAttrvalue
                'Add the as Command to Undo Stack 
                UndoStack.Push(objDatePickerChangeCommand)
                'Clear the Stack 
                RedoStack.DeleteStack()
                'Enable/Disable the toolstrip buttons
                CType(CType(Sender, Control).FindForm(), frmInteractionEditor).tlbMain.Items(0).Enabled = True
                CType(CType(Sender, Control).FindForm(), frmInteractionEditor).tlbMain.Items(1).Enabled = False
                UndoToolstripButton.Enabled = True
                RedoToolstripButton.Enabled = False
                objDatePickerChangeCommand = Nothing
                'Flag for Confirmation
                mblnChangedFlag = True
                ' The preview refresh and the SavedImClose reset come after the value is stored,
                ' so the preview sees the new value.
                Me.clsInteractionInterface.ShowPreviewForDetailMode(Sender, e)
                SavedImClose = "0"
            End If
        Catch ex As Exception
            LogException(ex, "Arrtibute.DatePicker_ValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' prmsDate is passed ByRef but never modified. An empty or null string, or any type other than
    ''' datepicker and timeselector, returns the default Date. A parse failure returns Nothing,
    ''' which is also the default Date. Callers detect all of these by comparing the result against
    ''' the picker's MinDate.
    ''' </summary>
    Private Function ConvertStringToDateForm(ByRef prmsDate As String) As Date
        Try
            Dim arrTemp() As String
            Dim lobjDate As Date
            Dim ldatReturnDate As Date
            If Not String.IsNullOrEmpty(prmsDate) Then
                If mstrType.ToLower.Equals("datepicker") Then
                    arrTemp = prmsDate.Split("/")
                    ' Expects exactly three slash-separated numbers, in the order month, day,
                    ' year. Fewer parts, non-numeric parts or an impossible day raise an exception
                    ' that is handled below.
                    lobjDate = New Date(CInt(arrTemp(2)), CInt(arrTemp(0)), CInt(arrTemp(1)))
                ElseIf mstrType.ToLower.Equals("timeselector") Then
                    arrTemp = prmsDate.Split("/")
                    ' The whole string is parsed with CDate; the result of the split is not used.
                    lobjDate = CDate(prmsDate)
                End If
                ldatReturnDate = lobjDate
                Return ldatReturnDate
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
#End Region

#Region "LinkControl"
    ''' <summary>
    ''' Creates a new LinkLabel on every call, replacing mdtLinkLabel. It shows the attribute value
    ''' at x 135 with a width of 250, and clicking it opens the question library through
    ''' LinkLabel_Clicked.
    ''' </summary>
    Public Function GetLinkControl(Optional ByVal pObjContainer As Control = Nothing) As Control
        Try
            mdtLinkLabel = New LinkLabel
            mdtLinkLabel.Text = mstrAttrvalue
            mdtLinkLabel.Left = 135
            mdtLinkLabel.Width = 250
            AddHandler mdtLinkLabel.Click, AddressOf LinkLabel_Clicked

            Return Me.mdtLinkLabel
        Catch ex As Exception
            LogException(ex, "Arrtibute.GetLinkControl")
            Return Nothing
        End Try
    End Function

    Private Sub LinkLabel_Clicked(ByVal Sender As Object, ByVal e As EventArgs)
        Dim lObjQuestionSelector As frmQuestionLibrary = Nothing
        ' The editor form and its interaction are looked up before the Try block is entered.
        mfrmXmlEditor = CType(CType(Sender, Control).FindForm, frmInteractionEditor)
        Dim lObjInteraction As Interaction = mfrmXmlEditor.InteractionObject
        Try
            If gblnUndoRedoFlag = False Then
                lObjQuestionSelector = New frmQuestionLibrary
                ' lclQuestionModified is reset on the frmQuestionLibrary type before the dialog
                ' opens; the copying below runs only when the dialog closes with OK.
                frmQuestionLibrary.lclQuestionModified = False
                If lObjQuestionSelector.ShowDialog = DialogResult.OK Then
                    Dim lObjSelectedQuestionNode As Question = lObjQuestionSelector.SelectedQuestionNode
                    Dim encoding As ASCIIEncoding = New ASCIIEncoding()
                    ' The selected tree node's Tag must be the Panel holding the attribute
                    ' editors; its controls are walked so the chosen question can be copied into
                    ' them.
                    Dim pnlContainerPanel As Panel = CType(SelectedTreeNode.Tag, Panel)
                    Dim lintCorrectAnswerId As Integer() = Nothing
                    Dim lintNBoxOptionCounter As Integer = 1
                    Dim lintNBOptionCount As Integer = 1
                    Dim lstrChoiceOptions As List(Of String) = Nothing

                    ' There are two layouts. When the panel's first control is a GroupBox, only
                    ' that box's children are visited. Otherwise the panel's own controls are
                    ' visited, and any GroupBoxes among them are entered one level deep.
                    If TypeOf pnlContainerPanel.Controls(0) Is GroupBox Then
                        For Each lObjControl As Control In pnlContainerPanel.Controls(0).Controls
                            If TypeOf lObjControl Is RichTextControl Then
                                mrchTxtboxControl = CType(lObjControl, RichTextControl)
                                mrchTxtboxControl.rchTextBox.Text = lObjSelectedQuestionNode.Text
                                Dim lObjAttr As Attribute = mrchTxtboxControl.Tag
                                Dim lStrWithHtml As String = GetHTMLTags(mrchTxtboxControl, Me.mblnHyperlinkEnabled)
                                ' The stored value joins three parts: the HTML form from
                                ' GetHTMLTags, the marker string, and the editor's RTF as ASCII
                                ' bytes encoded in Base64. It is written both to mstrAttrvalue and
                                ' to the attribute tagged on the editor.
                                Dim lstrRichText As String = Convert.ToBase64String(encoding.GetBytes(mrchTxtboxControl.rchTextBox.Rtf))
                                Me.mstrAttrvalue = lStrWithHtml & "$$RAPTIVITY_RTF$$" & lstrRichText
                                lObjAttr.AttributeValue = mstrAttrvalue
                            ElseIf TypeOf lObjControl Is TextBox Then
                                mtxtTextBox = CType(lObjControl, TextBox)
                                Dim lobjAttribute As Attribute = CType(mtxtTextBox.Tag, Attribute)
                                ' In this layout the choice boxes depend on the NUMBER OF CHOICE
                                ' box coming earlier in the control collection. Before that box is
                                ' reached, the count is 1 and the option list is Nothing, so a
                                ' choice box met first raises an exception that is logged and
                                ' skips the remaining steps.
                                If lobjAttribute.AttributeName.ToUpper.StartsWith("NUMBER OF CHOICE") Then
                                    mtxtTextBox.Text = CStr(lObjSelectedQuestionNode.OptionCount)
                                    lintNBOptionCount = lObjSelectedQuestionNode.OptionCount
                                    lstrChoiceOptions = lObjSelectedQuestionNode.OptionList
                                    lintCorrectAnswerId = lObjSelectedQuestionNode.CorrectOptionID
                                    lobjAttribute.AttributeValue = mtxtTextBox.Text
                                    ' RearrangePanelControls lays out the box's parent again after
                                    ' the choice count changes.
                                    RearrangePanelControls(mtxtTextBox.Parent)
                                ElseIf lobjAttribute.AttributeName.ToUpper.StartsWith("CHOICE") Then
                                    ' The choice number is the second word of the attribute name:
                                    ' "Choice 3" splits into "CHOICE" and "3". With an option
                                    ' count of 4 the box gets OptionList item 2; with a count of 2
                                    ' it is cleared.
                                    Dim lArrTemp As String() = lobjAttribute.AttributeName.ToUpper.Split(CStr(" "c))
                                    If Convert.ToInt32(lArrTemp(1)) <= lintNBOptionCount Then
                                        mtxtTextBox.Text = lstrChoiceOptions.Item(Convert.ToInt32(lArrTemp(1)) - 1)
                                    Else
                                        mtxtTextBox.Text = String.Empty
                                    End If
                                    lobjAttribute.AttributeValue = mtxtTextBox.Text
                                End If
                            ElseIf TypeOf lObjControl Is ComboBox Then
                                mcboComboBox = CType(lObjControl, ComboBox)
                                Dim lobjAttribute As Attribute = CType(mcboComboBox.Tag, Attribute)
                                If lobjAttribute.AttributeName.ToUpper.StartsWith("QUESTION TYPE") Then
                                    ' The question type is forced to the fixed multiple-answer
                                    ' label, and both Text and SelectedItem are set on the combo.
                                    lobjAttribute.AttributeValue = "Multiple Choice Multiple Answer"
                                    mcboComboBox.Text = lobjAttribute.AttributeValue
                                    mcboComboBox.SelectedItem = lobjAttribute.AttributeValue
                                End If
                            End If
                        Next
                    Else

                        For Each lObjControl As Control In pnlContainerPanel.Controls
                            If TypeOf lObjControl Is RichTextControl Then
                                mrchTxtboxControl = CType(lObjControl, RichTextControl)
                                mrchTxtboxControl.rchTextBox.Text = lObjSelectedQuestionNode.Text
                                Dim lobjAttribute As Attribute = CType(mrchTxtboxControl.Tag, Attribute)
                                Dim lStrWithHtml As String = GetHTMLTags(mrchTxtboxControl, Me.mblnHyperlinkEnabled)
                                Dim lstrRichText As String = Convert.ToBase64String(encoding.GetBytes(mrchTxtboxControl.rchTextBox.Rtf))
                                Me.mstrAttrvalue = lStrWithHtml & "$$RAPTIVITY_RTF$$" & lstrRichText
                                lobjAttribute.AttributeValue = mstrAttrvalue
                            ElseIf TypeOf lObjControl Is TextBox Then
                                mtxtTextBox = CType(lObjControl, TextBox)
                                Dim lobjAttribute As Attribute = CType(mtxtTextBox.Tag, Attribute)

                                ' Here every text box reads the count, options and correct IDs
                                ' from the question before its own name is checked, so the order
                                ' of the controls does not matter.
                                lintNBOptionCount = lObjSelectedQuestionNode.OptionCount
                                lstrChoiceOptions = lObjSelectedQuestionNode.OptionList
                                lintCorrectAnswerId = lObjSelectedQuestionNode.CorrectOptionID
                                If lobjAttribute.AttributeName.ToUpper.StartsWith("NUMBER OF CHOICE") Then mtxtTextBox.Text = CStr(lObjSelectedQuestionNode.OptionCount)
                                ' The attribute takes the box's current text, and the parent is
                                ' laid out again for every text box, not only the count box;
                                ' choice boxes then overwrite that value below.
                                lobjAttribute.AttributeValue = mtxtTextBox.Text
                                RearrangePanelControls(mtxtTextBox.Parent)

                                If lobjAttribute.AttributeName.ToUpper.StartsWith("NUMBER OF CHOICE") Then
                                    mtxtTextBox.Text = CStr(lObjSelectedQuestionNode.OptionCount)
                                ElseIf lobjAttribute.AttributeName.ToUpper.StartsWith("CHOICE") Then
                                    Dim lArrTemp As String() = lobjAttribute.AttributeName.ToUpper.Split(CStr(" "c))
                                    If Convert.ToInt32(lArrTemp(1)) <= lintNBOptionCount Then
                                        mtxtTextBox.Text = lstrChoiceOptions.Item(Convert.ToInt32(lArrTemp(1)) - 1)
                                    Else
                                        mtxtTextBox.Text = String.Empty
                                    End If
                                    lobjAttribute.AttributeValue = mtxtTextBox.Text
                                End If
                            ElseIf TypeOf lObjControl Is ComboBox Then
                                mcboComboBox = CType(lObjControl, ComboBox)
                                Dim lobjAttribute As Attribute = CType(mcboComboBox.Tag, Attribute)
                                If lobjAttribute.AttributeName.ToUpper.StartsWith("QUESTION TYPE") Then
                                    lobjAttribute.AttributeValue = "Multiple Choice Multiple Answer"
                                    mcboComboBox.Text = lobjAttribute.AttributeValue
                                    mcboComboBox.SelectedItem = lobjAttribute.AttributeValue
                                End If
                            ElseIf TypeOf lObjControl Is GroupBox Then
                                For Each lObjMultipleControl As Control In lObjControl.Controls
                                    If TypeOf lObjMultipleControl Is RichTextControl Then
                                        mrchTxtboxControl = CType(lObjMultipleControl, RichTextControl)
                                        ' In the Rapid Fire interaction only the rich text whose
                                        ' attribute is named exactly "Question Text" receives the
                                        ' question; in other interactions every rich text in the
                                        ' group box does.
                                        If lObjInteraction.InteractionName.Equals("Rapid Fire") = True Then
                                            If mrchTxtboxControl.Tag.AttributeName.Equals("Question Text") Then
                                                mrchTxtboxControl.rchTextBox.Text = lObjSelectedQuestionNode.Text
                                                Dim lObjAttr As Attribute = mrchTxtboxControl.Tag
                                                Dim lStrWithHtml As String = GetHTMLTags(mrchTxtboxControl, Me.mblnHyperlinkEnabled)
                                                Dim lstrRichText As String = Convert.ToBase64String(encoding.GetBytes(mrchTxtboxControl.rchTextBox.Rtf))
                                                Me.mstrAttrvalue = lStrWithHtml & "$$RAPTIVITY_RTF$$" & lstrRichText
                                                lObjAttr.AttributeValue = mstrAttrvalue
                                            End If
                                        Else
                                            mrchTxtboxControl.rchTextBox.Text = lObjSelectedQuestionNode.Text
                                            Dim lObjAttr As Attribute = mrchTxtboxControl.Tag
                                            Dim lStrWithHtml As String = GetHTMLTags(mrchTxtboxControl, Me.mblnHyperlinkEnabled)
                                            Dim lstrRichText As String = Convert.ToBase64String(encoding.GetBytes(mrchTxtboxControl.rchTextBox.Rtf))
                                            Me.mstrAttrvalue = lStrWithHtml & "$$RAPTIVITY_RTF$$" & lstrRichText
                                            lObjAttr.AttributeValue = mstrAttrvalue
                                        End If
                                    ElseIf TypeOf lObjMultipleControl Is TextBox Then
                                        mtxtTextBox = CType(lObjMultipleControl, TextBox)
                                        Dim lobjAttribute As Attribute = CType(mtxtTextBox.Tag, Attribute)
                                        ' Controls inside a group box may carry no Attribute in
                                        ' Tag; those controls are skipped.
                                        If lobjAttribute IsNot Nothing Then
                                            lintNBOptionCount = lObjSelectedQuestionNode.OptionCount
                                            lstrChoiceOptions = lObjSelectedQuestionNode.OptionList
                                            lintCorrectAnswerId = lObjSelectedQuestionNode.CorrectOptionID
                                            If lobjAttribute.AttributeName.ToUpper.StartsWith("NUMBER OF CHOICE") Then mtxtTextBox.Text = CStr(lObjSelectedQuestionNode.OptionCount)
                                            lobjAttribute.AttributeValue = mtxtTextBox.Text
                                            RearrangePanelControls(mtxtTextBox.Parent)
                                            If lobjAttribute.AttributeName.ToUpper.StartsWith("NUMBER OF CHOICE") Then
                                                mtxtTextBox.Text = CStr(lObjSelectedQuestionNode.OptionCount)
                                            ElseIf lobjAttribute.AttributeName.ToUpper.StartsWith("CHOICE") Then
                                                Dim lArrTemp As String() = lobjAttribute.AttributeName.ToUpper.Split(CStr(" "c))
                                                If Convert.ToInt32(lArrTemp(1)) <= lintNBOptionCount Then
                                                    mtxtTextBox.Text = lstrChoiceOptions.Item(Convert.ToInt32(lArrTemp(1)) - 1)
                                                Else
                                                    mtxtTextBox.Text = String.Empty
                                                End If
                                                lobjAttribute.AttributeValue = mtxtTextBox.Text
                                            End If
                                        End If
                                    ElseIf TypeOf lObjMultipleControl Is ComboBox Then
                                        mcboComboBox = CType(lObjMultipleControl, ComboBox)
                                        Dim lobjAttribute As Attribute = CType(mcboComboBox.Tag, Attribute)
                                        If lobjAttribute IsNot Nothing Then
                                            If lobjAttribute.AttributeName.ToUpper.StartsWith("QUESTION TYPE") Then
                                                lobjAttribute.AttributeValue = "Multiple Choice Multiple Answer"
                                                mcboComboBox.Text = lobjAttribute.AttributeValue
                                                mcboComboBox.SelectedItem = lobjAttribute.AttributeValue
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                End If
                ' After the dialog closes, whatever its result, this attribute's own value is
                ' reset to the link text, replacing what the rich text branches wrote into
                ' mstrAttrvalue.
                Me.mstrAttrvalue = CType(Sender, LinkLabel).Text
                ' The preview is refreshed with mrchTxtboxControl as sender, which is the last
                ' rich text editor assigned. Unlike the date and file handlers, no undo command is
                ' pushed here and mblnChangedFlag is cleared.
                Me.clsInteractionInterface.ShowPreviewForDetailMode(Me.mrchTxtboxControl, e)
                SavedImClose = "0"
                mblnChangedFlag = False
            End If
        Catch ex As Exception
            LogException(ex, "Arrtibute.LinkLabel_Clicked")
        Finally
            lObjInteraction = Nothing
        End Try

    End Sub
#End Region

#Region "GraphControl"
    ''' <summary>
    ''' Creates a new GraphButton on every call, stored in mdtImportLabel, labeled with the
    ''' attribute value at x 135 with a width of 100. Clicks go to GraphControl_Clicked, and any
    ''' failure is logged and Nothing is returned.
    ''' </summary>
    Public Function GetGraphControl(Optional ByVal pObjContainer As Control = Nothing) As Control
        Try
            mdtImportLabel = New GraphButton
            mdtImportLabel.Text = mstrAttrvalue
            mdtImportLabel.Left = 135
            mdtImportLabel.Width = 100
            AddHandler mdtImportLabel.Click, AddressOf GraphControl_Clicked
            Return Me.mdtImportLabel
        Catch ex As Exception
            LogException(ex, "Arrtibute.GetGraphControl")
            Return Nothing
        End Try
    End Function
#End Region
End Class
