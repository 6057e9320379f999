Imports System.Text


Partial Public Class Attribute

#Region "Wizard Part's Variables"

#End Region

#Region "Various Controls' Creation"

    ''' <summary>
    ''' This method creates the rich text control for rendering in IW. This method also sets the properties of rich text control
    ''' according to the datatype and other information.
    ''' </summary>
    ''' <param name="pObjContainer">This is the Control which holds the attribute control.For example,Panel is a Control which can
    ''' hold another control(textbox).</param>
    ''' <returns>This will return the RichTextControl control which will be displayed in the IW property Grid for selected objec</returns>
    ''' <remarks></remarks>
    Public Function GetRichTextControlForWizard(Optional ByVal pObjContainer As Control = Nothing) As RichTextControl

        ' Every builder logs an exception and returns Nothing, so callers must check for Nothing
        ' before placing the control.
        Try
            mrchTxtboxControl = New RichTextControl
            ' An Integer compared with Nothing is compared with 0, so a limit of 0 means no limit,
            ' here and in every check below.
            If (Not mintMaxValue = Nothing) Then
                mrchTxtboxControl.rchTextBox.MaxLength = mintMaxValue
            End If

            Dim encoding As ASCIIEncoding = New ASCIIEncoding
            ' The stored value is HTML text, then the marker, then Base64 RTF, as
            ' WizardTextControl_Leave writes it. Only the last piece is decoded, so a value
            ' without the marker is decoded whole. Text that is not valid Base64 throws, and this
            ' method then returns Nothing.
            Dim strRtfText() As String = Split(mstrAttrvalue, "$$RAPTIVITY_RTF$$")
            mrchTxtboxControl.rchTextBox.Rtf = encoding.GetString(Convert.FromBase64String(strRtfText(strRtfText.Length - 1)))
            mrchTxtboxControl.pnlToolStripContainer.Visible = False
            mrchTxtboxControl.rchTextBox.Top = 1
            mrchTxtboxControl.rchTextBox.Left = 1
            mrchTxtboxControl.Width = 220
            mrchTxtboxControl.Height = 66
            mrchTxtboxControl.rchTextBox.Height = 50
            mrchTxtboxControl.rchTextBox.Width = 175
            mrchTxtboxControl.rchTextBox.SelectAll()
            ' Handlers go on the RichTextControl, not its inner rchTextBox, because the Leave
            ' handler casts Sender to RichTextControl.
            AddHandler mrchTxtboxControl.TextChanged, AddressOf WizardTextControl_TextChanged
            AddHandler mrchTxtboxControl.KeyPress, AddressOf WizardTextControl_KeyPress
            AddHandler mrchTxtboxControl.Leave, AddressOf WizardTextControl_Leave
            Return mrchTxtboxControl
        Catch ex As Exception
            Utils.LogException(ex, "Arrtibute.GetRichTextControlForWizard")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' This method creates the textbox control for rendering in IW. This method also sets the properties of textbox control
    ''' according to the datatype and other information.
    ''' </summary>
    ''' <param name="pObjContainer">This is the Control which holds the attribute control.For example,Panel is a Control which can
    ''' hold another control(textbox).</param>
    ''' <returns>This will return the textbox control which will be displayed in the IW property Grid for selected objec</returns>
    ''' <remarks></remarks>
    Public Function GetTextControlForWizard(Optional ByVal pObjContainer As Control = Nothing) As Control

        Try
            mtxtTextBox = New TextBox
            mtxtTextBox.Left = 135
            If (Utils.RightLeftAlign = True) Then
                mtxtTextBox.TextAlign = HorizontalAlignment.Right
            End If
            mcmdButton = New Button()
            mcmdButton.BackColor = Control.DefaultBackColor
            ' Type names are compared in upper case, so "Text" and "TEXT" are treated alike.
            If (UCase(mstrType) = "TEXT") Then
                mtxtTextBox.Multiline = True
                mtxtTextBox.Height = 60
                mtxtTextBox.Width = 215
                mtxtTextBox.ScrollBars = ScrollBars.Vertical
                If Not mintMaxValue = Nothing Then
                    mtxtTextBox.MaxLength = mintMaxValue
                End If
            ElseIf (UCase(mstrType) = "STRING") Then
                mtxtTextBox.Multiline = False
                mtxtTextBox.Height = 20
                mtxtTextBox.Width = 215
                mtxtTextBox.ScrollBars = ScrollBars.None
                If Not mintMaxValue = Nothing Then
                    mtxtTextBox.MaxLength = mintMaxValue
                End If
            Else
                ' Other types get a narrow box with no MaxLength. Numeric limits are enforced as
                ' values in the KeyPress and Leave handlers.
                mtxtTextBox.Multiline = False
                mtxtTextBox.Height = 20
                mtxtTextBox.Width = 100
                mtxtTextBox.ScrollBars = ScrollBars.None

            End If
            ' Text is set before the handlers are attached, so loading the stored value raises no
            ' TextChanged.
            mtxtTextBox.Text = mstrAttrvalue
            AddHandler mtxtTextBox.TextChanged, AddressOf WizardTextControl_TextChanged
            AddHandler mtxtTextBox.KeyPress, AddressOf WizardTextControl_KeyPress
            AddHandler mtxtTextBox.Leave, AddressOf WizardTextControl_Leave
            Return mtxtTextBox
        Catch ex As Exception
            Utils.LogException(ex, "Arrtibute.GetTextControlForWizard")
            Return Nothing
        End Try
    End Function

    Private Sub RightToLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' This handler only sets the flag. Text boxes built afterwards start right-aligned.
            Utils.RightLeftAlign = True
        Catch ex As Exception
            Utils.LogException(ex, "Arrtibute.GetTextControlForWizard")
        End Try
    End Sub

    ''' <summary>
    ''' This method creates the checkbox control for rendering in IW. This method also sets the properties of checkbox control
    ''' according to the values in specific attribute.
    ''' </summary>
    ''' <param name="pObjContainer">This is the Control which holds the attribute control.For example,Panel is a Control which can
    ''' hold another control(Checkbox).</param>
    ''' <returns>This will return the checkbox control which will be displayed in the IW property Grid for selected object</returns>
    ''' <remarks></remarks>
    Public Function GetCheckBoxForWizard(Optional ByVal pObjContainer As Control = Nothing) As Control

        Try
            mchkCheckBox = New CheckBox
            mchkCheckBox.Left = 135
            ' CBool accepts "True", "False" or a number. Other text throws, and the method returns
            ' Nothing. An empty value leaves the box unchecked.
            If Not mstrAttrvalue = "" Then
                mchkCheckBox.Checked = CBool(mstrAttrvalue)
            Else
                mchkCheckBox.Checked = False
            End If
            ' The handler is attached after Checked is set, so the initial state raises no event.
            AddHandler mchkCheckBox.CheckStateChanged, AddressOf WizardCheckBoxControl_CheckStateChanged
            Return mchkCheckBox
        Catch ex As Exception
            Utils.LogException(ex, "Arrtibute.GetCheckBoxForWizard")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' This method creates the combobox control for rendering in IW. This method also sets the properties of combobox control
    ''' according to choices the attribute can have.
    ''' </summary>
    ''' <param name="pObjContainer">This is the Control which holds the attribute control.For example,Panel is a Control which can
    ''' hold another control(Combobox).</param>
    ''' <returns>This will return the combobox control which will be displayed in the IW property Grid for selected object</returns>
    ''' <remarks></remarks>
    Public Function GetComboBoxForWizard(Optional ByVal pObjContainer As Control = Nothing) As Control

        Dim iLngString As Integer
        Try
            mcboComboBox = New ComboBox
            mcboComboBox.Left = 135
            mcboComboBox.DropDownStyle = ComboBoxStyle.DropDownList
            If Not mstrChoices = Nothing And Not mstrChoices = "" Then
                ' VariableChoice items are split on "%%$%%", so they may contain commas. Other
                ' choice lists are split on commas.
                If (UCase(mstrType) = UCase("VariableChoice")) Then
                    mcboComboBox.Width = 300
                    mcboComboBox.Items.AddRange(Split(mstrChoices, "%%$%%"))
                Else : mcboComboBox.Items.AddRange(Split(mstrChoices, ","))
                End If
                ' This finds the index of the longest item and keeps the first one on ties.
                ' Example: "Yes", "Maybe", "No" gives index 1.
                For iCount As Integer = 0 To mcboComboBox.Items.Count - 1
                    iLngString = CInt(IIf(mcboComboBox.Items(iCount).Length > mcboComboBox.Items(iLngString).Length, iCount, iLngString))
                Next
                ' The box is sized to the measured width of the longest item plus 35 pixels. This
                ' replaces the width of 300 set for VariableChoice.
                Using grpMeasure As System.Drawing.Graphics = mcboComboBox.CreateGraphics()
                    mcboComboBox.Width = CInt(grpMeasure.MeasureString(CStr(mcboComboBox.Items(iLngString)), mcboComboBox.Font).Width + 35)
                End Using
            End If

            ' With DropDownList, setting Text selects the item whose text matches. The handler is
            ' added afterwards, so this initial selection does not raise it.
            mcboComboBox.Text = mstrAttrvalue
            AddHandler mcboComboBox.SelectedValueChanged, AddressOf WizardComboboxControl_SelectedValueChanged
            Return mcboComboBox
        Catch ex As Exception
            Utils.LogException(ex, "Arrtibute.GetComobBoxForWizard")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' This method creates the color dialog control for rendering in IW. This method also sets the properties of color dialog
    ''' control according to values in the attribute.
    ''' </summary>
    ''' <param name="pObjContainer">This is the Control which holds the attribute control.For example,Panel is a Control which can
    ''' hold another control(Colordialogbox).</param>
    ''' <returns>This will return the color dialog control which will be displayed in the IW property Grid for selected object</returns>
    ''' <remarks></remarks>
    Public Function GetColorDialogForWizard(Optional ByVal pObjContainer As Control = Nothing) As Control

        Dim blColor As System.Drawing.Color
        Dim strColor() As String
        Try
            mdlgColorDialog = New ColorDialog
            mPicBoxColor = New PictureBox

            mPicBoxColor.BorderStyle = BorderStyle.FixedSingle
            mPicBoxColor.Left = 135
            mPicBoxColor.Width = 50
            mPicBoxColor.Height = 24

            ' Only the button is returned, so the colour swatch is placed in the container here.
            ' The button's Tag carries the swatch to the click handler.
            If Not pObjContainer Is Nothing Then
                pObjContainer.Controls.Add(mPicBoxColor)
            End If

            mcmdButton = New Button
            mcmdButton.BackColor = Control.DefaultBackColor
            mcmdButton.Left = 240
            mcmdButton.Width = 85
            mcmdButton.Height = 24
            mcmdButton.Tag = mPicBoxColor
            mcmdButton.Text = Utils.GetString(133)
            blColor = New Color
            strColor = mstrAttrvalue.Split(",")
            ' This expects HTML colour text such as "#FF0000" or a colour name. Unreadable text
            ' throws, and no button is returned.
            mPicBoxColor.BackColor = System.Drawing.ColorTranslator.FromHtml(mstrAttrvalue)
            AddHandler mcmdButton.Click, AddressOf WizardColorDialogBoxButton_Click
            Return mcmdButton
        Catch ex As Exception
            Utils.LogException(ex, "Arrtibute.GetColorDialogForWizard")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' This method creates the font dialog control for rendering in IW. This method also sets the properties of font dialog
    ''' control according to values in the attribute.
    ''' </summary>
    ''' <param name="pObjContainer">This is the Control which holds the attribute control.For example,Panel is a Control which can
    ''' hold another control(Fontdialogbox).</param>
    ''' <returns>This will return the font dialog control which will be displayed in the IW property Grid for selected object</returns>
    ''' <remarks></remarks>
    Public Function GetFontDialogForWizard(Optional ByVal pObjContainer As Control = Nothing) As Control

        Dim strItalic As String
        Dim strBold As String
        Dim strSize As String
        Dim strName As String
        Try
            mdlgFontDialog = New FontDialog
            mlblFont = New Label
            mlblFont.Left = 135
            mlblFont.Width = 90
            mlblFont.Height = 35


            If Not pObjContainer Is Nothing Then
                pObjContainer.Controls.Add(mlblFont)
            End If

            mcmdButton = New Button
            mcmdButton.BackColor = Control.DefaultBackColor
            mcmdButton.Left = 240
            mcmdButton.Width = 85
            mcmdButton.Height = 24
            mcmdButton.Tag = mlblFont
            mcmdButton.Text = Utils.GetString(132)
            strName = Utils.GetFontPart(mstrAttrvalue, 1)
            strSize = Utils.GetFontPart(mstrAttrvalue, 2)
            strItalic = Utils.GetFontPart(mstrAttrvalue, 3)
            strBold = Utils.GetFontPart(mstrAttrvalue, 4)
            ' Missing parts fall back to Arial, 10, not italic and not bold.
            If strName = "" Then strName = "Arial"
            If strSize = "" Then strSize = "10"
            If strItalic = "" Then strItalic = "False"
            If strBold = "" Then strBold = "False"
            ' The label always shows the font at size 10, whatever size is stored. CBool throws on
            ' text other than True, False or a number.
            mlblFont.Font = Utils.ReturnFont(strName, 10, CBool(strItalic), CBool(strBold), False)
            mlblFont.Text = mlblFont.Font.Name
            AddHandler mcmdButton.Click, AddressOf WizardFontDialogBoxButton_Click
            Return mcmdButton
        Catch ex As Exception
            Utils.LogException(ex, "Arrtibute.GetFontDialogForWizard")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' This method creates the file open dialog control for rendering in IW. This method also sets the properties of file open dialog
    ''' control according to values in the attribute.
    ''' </summary>
    ''' <param name="pObjContainer">This is the Control which holds the attribute control.For example,Panel is a Control which can
    ''' hold another control(Fileopendialogbox).</param>
    ''' <returns>This will return the file open dialog control which will be displayed in the IW property Grid for selected object</returns>
    ''' <remarks></remarks>
    Public Function GetFileOpenDialogForWizard(Optional ByVal pObjContainer As Control = Nothing) As Control

        Dim strValues As String()
        Try
            mdlgOpenFileDialog = New OpenFileDialog
            mtxtTextBox = New TextBox
            mtxtTextBox.Left = 135
            mtxtTextBox.Width = 160
            mtxtTextBox.Height = 21
            mtxtTextBox.BackColor = System.Drawing.Color.White
            mtxtTextBox.Multiline = True
            mtxtTextBox.WordWrap = False
            If Not pObjContainer Is Nothing Then
                ' As with the colour and font editors, the text box is placed here and reached
                ' from the returned button through its Tag.
                pObjContainer.Controls.Add(mtxtTextBox)
            End If


            AddHandler mtxtTextBox.TextChanged, AddressOf WizardTextControl_TextChanged
            AddHandler mtxtTextBox.KeyPress, AddressOf WizardTextControl_KeyPress
            AddHandler mtxtTextBox.Leave, AddressOf WizardTextControl_Leave


            mcmdButton = New Button
            mcmdButton.BackColor = Control.DefaultBackColor
            mcmdButton.Left = 300
            mcmdButton.Width = 25
            mcmdButton.Height = 21
            mcmdButton.Tag = mtxtTextBox

            mcmdButton.Text = "..."

            AddHandler mcmdButton.Click, AddressOf WizardFileDialogBoxButton_Click

            If (UCase(mstrType) = "IMAGE") Then
                If Not mstrAttrvalue = "" Then
                    ' Image values have the form path*width*height. Only the path is shown for
                    ' editing, and the Leave handler puts the size part back.
                    strValues = Split(mstrAttrvalue, "*")
                    If Utils.IsVarArrayFilled(strValues) Then
                        mtxtTextBox.Text = strValues(0)
                    Else
                        mtxtTextBox.Text = mstrAttrvalue
                    End If
                Else
                    mtxtTextBox.Text = mstrAttrvalue
                End If
            Else
                mtxtTextBox.Text = mstrAttrvalue
            End If
            Return mcmdButton
        Catch ex As Exception
            Utils.LogException(ex, "Arrtibute.GetFileOpenDialogForWizard")
            Return Nothing
        End Try
    End Function

#End Region

    Private Sub WizardTextControl_KeyPress(ByVal Sender As Object, ByVal e As KeyPressEventArgs)

        Dim lngKeyAsc As Short = Asc(e.KeyChar)
        Try
            If UCase(mstrType) = "INTEGER" Or UCase(mstrType) = "TIME" Or UCase(mstrType) = "COLLECTIONSIZE" Then
                If lngKeyAsc = 13 Then 'Enter Key Pressed
                    If mtxtTextBox.Text = "" Then
                        MessageBox.Show(Utils.GetString(135), Utils.GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        ' An empty box is refilled with the minimum and stored. With no minimum
                        ' set, this is 0.
                        mtxtTextBox.Text = mintMinValue
                        mtxtTextBox = CType(Sender, TextBox)
                        mstrAttrvalue = mtxtTextBox.Text
                        mtxtTextBox.Focus()
                        Exit Sub
                    End If
                    ' CInt rounds text with a decimal point to even, so "2.5" compares as 2 and
                    ' "3.5" as 4. Text that is no number is refused first, as on Leave.
                    If (Not mintMaxValue = Nothing Or Not mintMinValue = Nothing) AndAlso Not IsNumeric(mtxtTextBox.Text) Then
                        MessageBox.Show("Please enter a valid number for this parameter.", Utils.GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        mtxtTextBox.Text = mstrAttrvalue
                        mtxtTextBox.Focus()
                        Exit Sub
                    End If
                    If Not mintMaxValue = Nothing AndAlso CInt(mtxtTextBox.Text) > mintMaxValue Then
                        MessageBox.Show(Utils.GetString(136) & mintMaxValue & ".", Utils.GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        mtxtTextBox.Text = mintMaxValue
                        mtxtTextBox = CType(Sender, TextBox)
                        mstrAttrvalue = mtxtTextBox.Text
                        mtxtTextBox.Focus()
                        Exit Sub
                    End If
                    If Not mintMinValue = Nothing AndAlso CInt(mtxtTextBox.Text) < mintMinValue Then
                        MessageBox.Show(Utils.GetString(137) & mintMinValue & ".", Utils.GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        mtxtTextBox.Text = mintMinValue
                        mtxtTextBox = CType(Sender, TextBox)
                        mstrAttrvalue = mtxtTextBox.Text
                        mtxtTextBox.Focus()
                        Exit Sub
                    End If
                    mtxtTextBox = CType(Sender, TextBox)
                    mstrAttrvalue = mtxtTextBox.Text
                    ' Only Enter applies a new collection size. The Leave handler stores the value
                    ' but skips the preview for this type.
                    If UCase(mstrType) = "COLLECTIONSIZE" Then
                        ChangeCollectionObjectsForWizard(Sender, e)

                    End If
                    clsInteractionInterface.ShowPreviewOnWizardForm()
                End If

                If lngKeyAsc >= 48 And lngKeyAsc <= 57 Then
                    ' KeyPress fires before the character enters the box, so this stores the text
                    ' without the digit just typed. Enter and Leave store the complete text.
                    mtxtTextBox = CType(Sender, TextBox)
                    mstrAttrvalue = mtxtTextBox.Text
                ElseIf Not (lngKeyAsc = 46 Or lngKeyAsc = 8) Then
                    mtxtTextBox.Focus()
                    e.Handled = True
                    Exit Sub
                End If
            End If
            Return
        Catch ex As Exception
            Utils.LogException(ex, "Arrtibute.WizardTextControl_KeyPress")
        End Try
        ' This is reached only after an exception, since the normal path returns above. A null key
        ' character is then suppressed.
        If (lngKeyAsc = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub WizardTextControl_Enter(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            ' Alignment follows the text's direction only when right-to-left alignment is switched
            ' on.
            If (Utils.RightLeftAlign) Then
                If (Utils.CheckRToL(mtxtTextBox.Text.ToString())) Then
                    mtxtTextBox.TextAlign = HorizontalAlignment.Right
                Else
                    mtxtTextBox.TextAlign = HorizontalAlignment.Left
                End If
            End If
        Catch ex As Exception
            Utils.LogException(ex, "Arrtibute.WizardTextControl_KeyPress")
        End Try
    End Sub

    Private Sub WizardTextControl_Leave(ByVal Sender As Object, ByVal e As System.EventArgs)

        ' This is late-bound and outside the Try. The control must sit two levels below a
        ' frmInteractionWizard, or the exception leaves this handler without being logged.
        Dim frmTempForm As frmInteractionWizard = Sender.parent.parent
        Dim lngTextLength As Integer
        Dim hex2 As ASCIIEncoding
        Dim strRtf As String
        Try
            If UCase(mstrType) = "INTEGER" Or UCase(mstrType) = "TIME" Or UCase(mstrType) = "COLLECTIONSIZE" Then
                If mtxtTextBox.Text = "" Then
                    MessageBox.Show(Utils.GetString(135), Utils.GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    mtxtTextBox.Text = mintMinValue
                    mtxtTextBox = CType(Sender, TextBox)
                    mstrAttrvalue = mtxtTextBox.Text
                    mtxtTextBox.Focus()
                    Exit Sub
                End If
                If (Not mintMaxValue = Nothing Or Not mintMinValue = Nothing) AndAlso Not IsNumeric(mtxtTextBox.Text) Then
                    MessageBox.Show("Please enter a valid number for this parameter.", Utils.GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    mtxtTextBox.Text = mstrAttrvalue
                    mtxtTextBox.Focus()
                    Exit Sub
                End If
                If Not mintMaxValue = Nothing AndAlso CInt(mtxtTextBox.Text) > mintMaxValue Then
                    MessageBox.Show(Utils.GetString(136) & mintMaxValue & ".", Utils.GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    mtxtTextBox.Text = mintMaxValue
                    mtxtTextBox = CType(Sender, TextBox)
                    mstrAttrvalue = mtxtTextBox.Text
                    mtxtTextBox.Focus()
                    Exit Sub
                End If
                If Not mintMinValue = Nothing AndAlso CInt(mtxtTextBox.Text) < mintMinValue Then
                    MessageBox.Show(Utils.GetString(137) & mintMinValue & ".", Utils.GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    mtxtTextBox.Text = mintMinValue
                    mtxtTextBox = CType(Sender, TextBox)
                    mstrAttrvalue = mtxtTextBox.Text
                    mtxtTextBox.Focus()
                    Exit Sub
                End If
                mtxtTextBox = CType(Sender, TextBox)
                mstrAttrvalue = mtxtTextBox.Text

            ElseIf UCase(mstrType) = "RICHTEXTCONTROL" Then
                mrchTxtboxControl = CType(Sender, RichTextControl)
                hex2 = New ASCIIEncoding()
                Dim strTextSample As String = Utils.GetHTMLTags(mrchTxtboxControl, mblnHyperlinkEnabled)
                ' ASCII matches the decoding in GetRichTextControlForWizard. Characters above 127
                ' become "?", so only 7-bit RTF text survives the round trip.
                Dim byArr() As Byte = hex2.GetBytes(mrchTxtboxControl.rchTextBox.Rtf)
                strRtf = System.Convert.ToBase64String(byArr)
                mstrAttrvalue = strTextSample + "$$RAPTIVITY_RTF$$" + strRtf

            ElseIf UCase(mstrType) = "TEXT" Or UCase(mstrType) = "STRING" Then
                ' MaxLength stops typing past the limit but not text set in code, such as the
                ' value loaded at creation. Example: with a limit of 5, "abcdefg" becomes
                ' Remove(5, 2) = "abcde".
                If Not mintMaxValue = Nothing AndAlso mtxtTextBox.TextLength > mintMaxValue Then
                    lngTextLength = mtxtTextBox.Text.Length
                    MessageBox.Show("Characters for this parameter cannot be greater than " & mintMaxValue, Utils.GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    mtxtTextBox.Text = mtxtTextBox.Text.Remove(mintMaxValue, lngTextLength - mintMaxValue)
                    mtxtTextBox = CType(Sender, TextBox)
                    mstrAttrvalue = mtxtTextBox.Text
                    mtxtTextBox.Focus()
                    Exit Sub
                End If
                ' A too-short text is replaced by the last stored value rather than padded, and
                ' the box keeps focus.
                If Not mintMinValue = Nothing AndAlso mtxtTextBox.TextLength < mintMinValue Then
                    lngTextLength = mtxtTextBox.Text.Length
                    MessageBox.Show("Characters for this parameter cannot be less than " & mintMinValue, Utils.GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    mtxtTextBox.Text = mstrAttrvalue
                    mtxtTextBox = CType(Sender, TextBox)
                    mstrAttrvalue = mtxtTextBox.Text
                    mtxtTextBox.Focus()
                    Exit Sub
                End If
                mtxtTextBox = CType(Sender, TextBox)
                mstrAttrvalue = mtxtTextBox.Text
            ElseIf UCase(mstrType) = "IMAGE" Then
                mtxtTextBox = CType(Sender, TextBox)
                If (mstrAttrvalue <> "") Then
                    If (InStr(mstrAttrvalue, "*") <> 0) Then
                        ' Everything from the first "*" onward is kept, so only the path changes.
                        ' Example: "a.png*120*80" has "*" at position 6 and length 12, so Right
                        ' takes 12 - 6 + 1 = 7 characters, "*120*80", and typing "b.png" gives
                        ' "b.png*120*80".
                        mstrAttrvalue = mtxtTextBox.Text & Right(mstrAttrvalue, Len(mstrAttrvalue) - InStr(mstrAttrvalue, "*") + 1)
                    Else
                        ' A value without a size part gets the default "*100*100".
                        mstrAttrvalue = mtxtTextBox.Text & "*100*100"
                    End If
                Else
                    mstrAttrvalue = mtxtTextBox.Text & "*100*100"
                End If
            Else
                mtxtTextBox = CType(Sender, TextBox)
                mstrAttrvalue = mtxtTextBox.Text
            End If
            ' Every type except COLLECTIONSIZE refreshes the preview here. Paths that reset a
            ' value exit above and skip it.
            If Not UCase(mstrType) = "COLLECTIONSIZE" Then
                clsInteractionInterface.ShowPreviewOnWizardForm()
            End If
            frmTempForm = Nothing
            Return
        Catch ex As Exception
            Utils.LogException(ex, "Arrtibute.WizardTextControl_Leave")
        End Try
    End Sub

End Class
