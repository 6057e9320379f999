' Builds and services one attribute's editing controls on the interaction wizard form.
' GetControlForWizard picks a builder from Displaycontrol, and the event handlers here write the
' user's edit into mstrAttrvalue and then call clsInteractionInterface.ShowPreviewOnWizardForm.
' The handlers share the control fields (mtxtTextBox, mcmdButton, mPicBoxColor, mlblFont and
' others), re-pointing them at the control that raised each event. Dialog buttons find their
' target control through their Tag. ChangeCollectionObjectsForWizard keeps the count of repeated
' parameter control sets on the form in step with a number the user enters. Errors are logged
' through LogException and not rethrown, and the functions then return Nothing.
Imports System.Windows
Imports System.Drawing
Imports System.Security

Partial Public Class Attribute

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''Variables which store the reference to the current form control.
    '' These variabels are not persisted


    ''Variable to store reference to the interaction interface
#Region "WizardEvent"

    ''' <summary>
    ''' Keeps text boxes for INTEGER, TIME and COLLECTIONSIZE attributes holding a whole number, and
    ''' records the last valid text in mstrAttrvalue; TEXT, STRING and other types pass through
    ''' untouched. Each Text assignment below raises TextChanged again, so every cleanup step
    ''' re-enters this handler with the new text. The steps act on mtxtTextBox as it stands on
    ''' entry, and the field is pointed at Sender only once the text has been checked.
    ''' </summary>
    Private Sub WizardTextControl_TextChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Try

            If UCase(mstrType) = "INTEGER" Or UCase(mstrType) = "TIME" Or UCase(mstrType) = "COLLECTIONSIZE" Then

                'Dont allow persons to enter Characters and '.' only in the Numeric and Time field. Rest are allowed for Numeric fields only in Time fields.
                mtxtTextBox.Text = Trim(mtxtTextBox.Text)
                ' Make sure that the user entered number.
                If IsNumeric(mtxtTextBox.Text) Then
                    Dim iValue As Short
                    ' The result of CheckCharacter is treated as a 1-based position of a character
                    ' to drop. Comparing with Nothing here means comparing with 0, so a zero
                    ' result leaves the text alone, while a result of 3 removes index 2, the third
                    ' character.
                    iValue = CShort(CheckCharacter(mtxtTextBox.Text))
                    If iValue > Nothing Then
                        mtxtTextBox.Text = mtxtTextBox.Text.Remove(iValue - 1, 1)
                    End If

                    ' Reparsing normalises the number, so "007" becomes "7", and the Integer is
                    ' turned back into text implicitly. Text that IsNumeric accepts but
                    ' Integer.Parse rejects throws, and the outer Catch logs it, leaving the
                    ' trimmed text in place.
                    mtxtTextBox.Text = Integer.Parse(Trim(mtxtTextBox.Text))
                End If

                'Check that property can only be of max 6 digits
                If mtxtTextBox.Text <> "" Then
                    ' MaxLength limits only what the user types; text set from code, as above, is
                    ' not cut to 6 characters.
                    mtxtTextBox.MaxLength = 6
                    Dim iCursorPos As Integer
                    ' The same removal runs again, so a character is dropped even when the text
                    ' was not numeric on entry.
                    iCursorPos = CheckCharacter(mtxtTextBox.Text)
                    If iCursorPos > Nothing Then
                        mtxtTextBox.Text = mtxtTextBox.Text.Remove(iCursorPos - 1, 1)
                    End If
                    If Not IsNumeric(mtxtTextBox.Text) Then
                        ' Non-numeric text is rolled back to the last accepted value, so
                        ' mstrAttrvalue always holds the latest valid entry.
                        mtxtTextBox.Text = mstrAttrvalue
                        mtxtTextBox = CType(Sender, Windows.Forms.TextBox)
                        Return
                    Else
                        mtxtTextBox = CType(Sender, Windows.Forms.TextBox)
                        mstrAttrvalue = mtxtTextBox.Text
                    End If

                End If


            ElseIf UCase(mstrType) = "TEXT" Or UCase(mstrType) = "STRING" Then
            Else
            End If
        Catch ex As Exception
            ' Errors are logged under this tag and swallowed, so a bad keystroke never surfaces as
            ' an exception on the form.
            LogException(ex, "Arrtibute.WizardTextContol_TextChanged")
        End Try


    End Sub

    ''' <summary>
    ''' Stores the Boolean Checked state in mstrAttrvalue, where it becomes the text "True" or
    ''' "False". It then redraws the preview so the change shows at once.
    ''' </summary>
    Private Sub WizardCheckBoxControl_CheckStateChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Try
            mchkCheckBox = CType(Sender, CheckBox)
            mstrAttrvalue = mchkCheckBox.Checked
            clsInteractionInterface.ShowPreviewOnWizardForm()
        Catch ex As Exception
            LogException(ex, "Arrtibute.WizardCheckBoxControl_CheckStateChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Stores the combo's displayed Text rather than a bound value, so the attribute keeps the item
    ''' text the user sees.
    ''' </summary>
    Private Sub WizardComboboxControl_SelectedValueChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Try
            mcboComboBox = CType(Sender, ComboBox)
            mstrAttrvalue = mcboComboBox.Text

            clsInteractionInterface.ShowPreviewOnWizardForm()
        Catch ex As Exception
            LogException(ex, "Arrtibute.WizardComboboxControl_SelectedValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' The button's Tag must hold the PictureBox swatch. The dialog opens on the swatch's current
    ''' colour, and only OK updates the swatch and the value, stored as the HTML colour from
    ''' GetHTMLColor. The preview is refreshed after Cancel too.
    ''' </summary>
    Private Sub WizardColorDialogBoxButton_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Try
            mcmdButton = CType(Sender, Button)
            mPicBoxColor = CType(mcmdButton.Tag, PictureBox)
            mdlgColorDialog.Color = mPicBoxColor.BackColor

            If mdlgColorDialog.ShowDialog = DialogResult.OK Then
                mPicBoxColor.BackColor = mdlgColorDialog.Color
                mstrAttrvalue = GetHTMLColor(mPicBoxColor.BackColor)
            End If
            clsInteractionInterface.ShowPreviewOnWizardForm()
        Catch ex As Exception
            LogException(ex, "Arrtibute.WizardColorDialogBoxButton_Click")
        End Try
    End Sub

    ''' <summary>
    ''' mstrAttrvalue holds a font as "{Name}{Size}{Bold}{Italic}", which is read back one part at a
    ''' time with GetFontPart 1 to 4. Empty parts fall back to Arial, size 10, not bold and not
    ''' italic.
    ''' </summary>
    Private Sub WizardFontDialogBoxButton_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim strFont As String
            Dim strSize As String
            Dim strBold As String
            Dim strItalic As String

            mcmdButton = CType(Sender, Button)
            mlblFont = CType(mcmdButton.Tag, Label)

            strFont = GetFontPart(mstrAttrvalue, 1)
            strSize = GetFontPart(mstrAttrvalue, 2)
            strBold = GetFontPart(mstrAttrvalue, 3)
            strItalic = GetFontPart(mstrAttrvalue, 4)

            If strFont = "" Then
                strFont = "Arial"
            End If
            If strSize = "" Then
                strSize = "10"
            End If
            If strBold = "" Then
                strBold = "False"
            End If
            If strItalic = "" Then
                strItalic = "False"
            End If
            ' CInt rounds half to even, so a stored size of "10.5" opens the dialog at 10 and
            ' "11.5" at 12.
            mdlgFontDialog.Font = ReturnFont(strFont, CInt(strSize), CBool(strBold), CBool(strItalic), False)
            mdlgFontDialog.ShowEffects = False
            If mdlgFontDialog.ShowDialog = DialogResult.OK Then
                ' The label shows the chosen face and style at a fixed size of 10, so it fits its
                ' space; the real size is kept only in the stored value.
                mlblFont.Font = ReturnFont(mdlgFontDialog.Font.Name, 10, mdlgFontDialog.Font.Bold, mdlgFontDialog.Font.Italic, False)
                mlblFont.Text = mdlgFontDialog.Font.Name
                ' Arial 12 bold, for example, is stored as "{Arial}{12}{True}{False}", in the same
                ' order that GetFontPart reads back.
                mstrAttrvalue = "{" & mdlgFontDialog.Font.Name & "}{" & mdlgFontDialog.Font.SizeInPoints & "}{" & mdlgFontDialog.Font.Bold & "}{" & mdlgFontDialog.Font.Italic & "}"
            End If
            clsInteractionInterface.ShowPreviewOnWizardForm()

        Catch ex As Exception
            LogException(ex, "Arrtibute.WizardFontDialogBoxButton_Click")
        End Try

    End Sub

    ''' <summary>
    ''' The button's Tag must hold the TextBox that shows the file name. The attachment dialog opens
    ''' on the current name with a type taken from mstrType; other types leave the dialog's own
    ''' default type.
    ''' </summary>
    Private Sub WizardFileDialogBoxButton_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Try

            Dim frmAttachment As frmObjectAttachment
            mcmdButton = CType(Sender, Button)
            mtxtTextBox = CType(mcmdButton.Tag, TextBox)

            frmAttachment = New frmObjectAttachment
            frmAttachment.FileName = mtxtTextBox.Text 'BugId : 37677 & 37967
            If UCase(mstrType) = "IMAGE" Then
                frmAttachment.TypeSelected = Utils.EnmActionType.EnmPicture
            ElseIf UCase(mstrType) = "SOUND" Then
                frmAttachment.TypeSelected = Utils.EnmActionType.EnmSound
            ElseIf UCase(mstrType) = "VIDEO" Then
                frmAttachment.TypeSelected = Utils.EnmActionType.EnmVideo
            End If
            ' The inner Finally disposes the dialog even if ShowDialog or the assignments throw,
            ' and the outer Catch then logs the error.
            Try
            If frmAttachment.ShowDialog = DialogResult.OK Then
                If UCase(mstrType) = "IMAGE" Then
                    mtxtTextBox.Text = frmAttachment.FileName
                    'Store the width and height of the picture instead of the image for chabby time being.
                    If UCase(Utils.GetExtension(frmAttachment.FileName)) = "JPG" Or UCase(Utils.GetExtension(frmAttachment.FileName)) = "GIF" Or UCase(Utils.GetExtension(frmAttachment.FileName)) = "PNG" Then

                        mstrAttrvalue = Utils.GetImageWidthHeight(frmAttachment.FileName)
                    Else
                        mstrAttrvalue = frmAttachment.FileName
                    End If
                ElseIf UCase(mstrType) = "SOUND" Or UCase(mstrType) = "VIDEO" Then
                    mtxtTextBox.Text = frmAttachment.FileName
                    mstrAttrvalue = frmAttachment.FileName
                End If
                ' The preview is refreshed only when the dialog returns OK.
                clsInteractionInterface.ShowPreviewOnWizardForm()

            End If
            Finally
                frmAttachment.Dispose()
            End Try
        Catch ex As Exception
            LogException(ex, "Arrtibute.WizardFileDialogBoxButton_Click")
        End Try

    End Sub


#End Region

#Region "Get Controls for Wizard"

    ''' <summary>
    ''' Displaycontrol must match one of these names exactly, including case. An unknown name or a
    ''' thrown exception returns Nothing, so callers must check the result. pObjContainer is passed
    ''' to the builder unchanged.
    ''' </summary>
    Public Function GetControlForWizard(Optional ByVal pObjContainer As Control = Nothing) As Control
        Try
            Select Case Displaycontrol
                Case "TextBox" 'BugId : 37913
                    Return GetTextControlForWizard(pObjContainer)
                Case "CheckBox"
                    Return GetCheckBoxForWizard(pObjContainer)
                Case "ComboBox"
                    Return GetComboBoxForWizard(pObjContainer)
                Case "ColorDialogBox"
                    Return GetColorDialogForWizard(pObjContainer)
                Case "FontDialogBox"
                    Return GetFontDialogForWizard(pObjContainer)
                Case "OpenFileDialogBox"
                    Return GetFileOpenDialogForWizard(pObjContainer)
                Case "RichTextControl"
                    Return GetRichTextControlForWizard(pObjContainer)
            End Select
        Catch ex As Exception
            LogException(ex, "Arrtibute.GetControlForWizard")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Handles a count control by resizing the repeated sets of parameter controls to match the
    ''' number entered. mColCollection is 1-based and holds one InputParameter array per item, with
    ''' item 1 serving as the template. The form's mcolCollection holds the controls in order, with
    ''' this attribute's items in one contiguous block.
    ''' </summary>
    Public Sub ChangeCollectionObjectsForWizard(ByVal Sender As Object, ByVal e As EventArgs)
        Dim objOldArrtibutes() As InputParameter
        Dim intIndexCount As Integer
        Dim intOldArrtibute As Integer
        Dim intNewCollectionCount As Integer
        Dim intOldNewArrtibuteDifference As Integer
        Dim intNewArrtibute As Integer
        Dim intCurrentLocation As Integer
        Dim intAttributeCount As Integer
        Dim objOldControl As Object
        Dim objNewArrtibutes() As InputParameter
        Dim objAttributes() As Attribute
        Dim intTotalAttrLength As Integer = 0
        Try
            'Use the font of the mfrmInteractionWizard
            Try
                ' The font comes from the help label on the sender's form. If the sender is not on
                ' a frmInteractionWizard, the cast fails and the method logs the error and leaves
                ' without changes.
                mobjControlFont = CType(CType(Sender, Control).FindForm(), frmInteractionWizard).lblInteractionHelp.Font
            Catch ex As Exception
                LogException(ex, "Arrtibute.ChangeCollectionObjectsForWizard")
                Exit Sub
            End Try

            ' Sender is accessed late-bound. Text that is not numeric, or outside
            ' mintMinValue..mintMaxValue inclusive, changes no controls, but the lines after this
            ' check still run.
            If IsNumeric(Sender.text) Then
                If CInt(Sender.text) >= mintMinValue And CInt(Sender.text) <= mintMaxValue Then
                    mfrmInteractionWizard = CType(Sender.parent.parent, frmInteractionWizard)

                    ' The block start for a nested attribute is the form's CollectionIndex plus
                    ' GetAttrbuteLength of the parent's attribute list. For a top-level attribute
                    ' it is the sender's Tag.
                    If Not Pparent Is Nothing Then
                        objAttributes = Pparent.GetAttributeList
                        If Not objAttributes Is Nothing Then
                            intTotalAttrLength = GetAttrbuteLength(objAttributes)
                            intCurrentLocation = CInt(CDbl(mfrmInteractionWizard.CollectionIndex) + intTotalAttrLength)
                        End If
                    Else
                        intCurrentLocation = Sender.tag
                    End If

                    intNewArrtibute = CInt(Sender.text)

                    intNewCollectionCount = mColCollection.Count

                    If intNewArrtibute > intNewCollectionCount Then
                        ' Each new item is copied from item 1 and laid out after the items before
                        ' it. With a block start of 5, 3 controls per item, and growth from 2 to
                        ' 4, item 3 goes at 5+3*2=11 and item 4 at 14, each labelled with its item
                        ' number.
                        For intIndexCount = intNewCollectionCount + 1 To intNewArrtibute
                            objOldArrtibutes = CType(mColCollection.Item(1), InputParameter())
                            objNewArrtibutes = FillParameterList(objOldArrtibutes, Nothing, intIndexCount, Me.Pparent)
                            mColCollection.Add(objNewArrtibutes)
                            intAttributeCount = GetParameterLength(objNewArrtibutes)
                            CustomizeWizard(objNewArrtibutes, intCurrentLocation + intAttributeCount * (intIndexCount - 1), If(Me.Pparent Is Nothing, AttributeName, Me.Pparent.PDisplayText) & " " & intIndexCount)
                        Next

                    ElseIf intNewArrtibute < intNewCollectionCount Then

                        objOldArrtibutes = CType(mColCollection.Item(1), InputParameter())

                        ' A throwaway set is built from the template only to measure how many
                        ' controls one item uses.
                        objNewArrtibutes = FillParameterList(objOldArrtibutes, Nothing, Nothing, Nothing)
                        intAttributeCount = GetParameterLength(objNewArrtibutes)

                        'we have extra set of controls which needs to be removed from the collection.
                        intOldNewArrtibuteDifference = intNewCollectionCount - intNewArrtibute
                        intOldArrtibute = intAttributeCount * intOldNewArrtibuteDifference
                        intCurrentLocation = intCurrentLocation + intNewArrtibute * intAttributeCount

                        ' Each removal shifts later controls down, so the same index is removed
                        ' every time. With a start of 5, 3 controls per item, and a shrink from 4
                        ' to 2, this removes 6 controls, each at index 5+2*3+1=12, disposing each
                        ' one first.
                        For intIndexCount = 1 To intOldArrtibute
                            objOldControl = mfrmInteractionWizard.mcolCollection.Item(intCurrentLocation + 1)
                            objOldControl.Dispose()
                            mfrmInteractionWizard.mcolCollection.Remove(intCurrentLocation + 1)
                        Next

                        ' Surplus items are removed from the end, highest index first, so the
                        ' indices still to be removed stay valid.
                        For intIndexCount = 1 To intNewCollectionCount - intNewArrtibute
                            mColCollection.Remove(intNewCollectionCount - intIndexCount + 1)
                        Next
                    End If

                End If
            End If

            ' Both attribute names copy the current AttributeValue into CharacterCollectionSize,
            ' whether or not the count above was accepted.
            If AttributeName = "Number of Characters" Then 'Change for 64679
                CharacterCollectionSize = AttributeValue
            End If
            If AttributeName = "Number of Buckets" Then 'Change for 64679
                CharacterCollectionSize = AttributeValue
            End If
            clsInteractionInterface.ShowPreviewOnWizardForm()
        Catch ex As Exception
            LogException(ex, "Arrtibute.ChangeCollectionObjectsForWizard")
        End Try
    End Sub

    ''' <summary>
    ''' Creates a hidden group box with a fixed size and position, which the caller must add and
    ''' show. It uses mobjControlFont, so that font must already be set, as
    ''' ChangeCollectionObjectsForWizard does from the wizard's help label.
    ''' </summary>
    Public Function AddGroupBoxForWizard() As GroupBox
        Dim pObjGroupbox As New GroupBox
        Try
            With pObjGroupbox
                .Font = mobjControlFont
                .Visible = False
                .Left = 280
                .Top = 32
                .Width = 384
                .Height = 240
                .FlatStyle = FlatStyle.Popup
                .TabStop = True
                .TabIndex = 2
            End With
            Return pObjGroupbox
        Catch ex As Exception
            LogException(ex, "Arrtibute.AddGroupBoxForWizard")
        End Try
        Return Nothing
    End Function

    Public Function AddHelpLableForWizard() As Label
        Dim lblHelpLabel As New Label
        Try
            ' Unlike the other builders, this adds the label to mfrmInteractionWizard itself, so
            ' that field must be set. If it is Nothing, Add throws, the error is logged, and
            ' Nothing is returned.
            mfrmInteractionWizard.Controls.Add(CType(lblHelpLabel, Control))
            With lblHelpLabel
                .Font = mobjControlFont
                .Text = "Note :"
                .Visible = True
                .Left = 16
                ' The label starts at top 90 and is 20 high, so it ends at 110, where the help
                ' text box begins.
                .Top = 90
                .Width = 48
                .Height = 20
                .TabStop = True
                .TabIndex = 2
            End With
            Return lblHelpLabel
        Catch ex As Exception
            LogException(ex, "Arrtibute.AddHelpLableForWizard")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' The label has a fixed width of 132, and its height is measured with the text wrapped at that
    ''' width, so longer text grows downward instead of being clipped. The Using block disposes the
    ''' Graphics from CreateGraphics.
    ''' </summary>
    Private Function AddLabelForWizard(ByVal pintLeft As Integer, ByVal pintTop As Integer, ByVal pstrName As String, ByVal pstrText As String, ByVal pstrTag As String) As Control
        Dim pObjLable As New System.Windows.Forms.Label
        Try
            With pObjLable
                .Font = mobjControlFont
                .Left = pintLeft
                .Top = pintTop
                .Text = pstrText
                .Width = 132
                Using objGraphics As Graphics = pObjLable.CreateGraphics()
                    .Height = CInt(((objGraphics.MeasureString(pObjLable.Text, pObjLable.Font, pObjLable.Width)).Height))
                End Using
                .Name = pstrName
                .Tag = pstrTag
                .Visible = True
            End With
            Return pObjLable
        Catch ex As Exception
            LogException(ex, "Arrtibute.AddLabelForWizard")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds a read-only, borderless box with the default control back colour, so help text reads
    ''' like label text. It scrolls vertically when the help is taller than its 120 height, and
    ''' TabStop False keeps it out of the tab order. The box is not added to the form here; the
    ''' caller must add it.
    ''' </summary>
    Public Function AddHelpTextControlForWizard() As RichTextBox
        Dim rtxtHelpText As New RichTextBox
        Try
            'Text box where help information appears
            With rtxtHelpText
                .Font = mobjControlFont
                .Visible = True
                .Left = 16
                .Top = 110
                .Width = 360
                .WordWrap = True
                .TabStop = False
                .TabIndex = 2
                .ReadOnly = True
                .ScrollBars = RichTextBoxScrollBars.Vertical
                .BackColor = Control.DefaultBackColor
                .Height = 120
                .BorderStyle = BorderStyle.None
            End With
            Return rtxtHelpText
        Catch ex As Exception
            LogException(ex, "Arrtibute.AddHelpTextControlForWizard")
        End Try
        Return Nothing
    End Function

#End Region

End Class
