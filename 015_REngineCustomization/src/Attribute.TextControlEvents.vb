' Validates and stores the value typed into an attribute's text box. KeyPress filters characters
' and checks the value on Enter, while Leave runs a fuller check by type and records the result.
' Both handlers share the fields mtxtTextBox, mstrAttrvalue and oldValue: the box is repointed at
' Sender, the accepted text lands in mstrAttrvalue, and oldValue is compared with it to decide
' whether the containing panel is rearranged. Numeric types are clamped to mintMinValue and
' mintMaxValue, text types are checked by length, and rich text and image values are built into
' composite strings. After a value is accepted, count-related parameters are recomputed and the
' detail preview is refreshed; Leave also pushes an undo entry and reports any correction through
' the form's mblnValidateFlag.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text

Partial Public Class Attribute

    ''' <summary>
    ''' KeyPress fires before the typed character is inserted, so each mstrAttrvalue assignment here
    ''' captures the text as it was before this key. The final value is settled on Enter or in
    ''' TextControl_Leave. Only the four numeric types are filtered: TEXT and STRING return at once,
    ''' and RICHTEXTCONTROL or any other type lets every key through.
    ''' </summary>
    Private Sub TextControl_KeyPress(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim intKeyAscii As Short
        intKeyAscii = Asc(e.KeyChar)

        Try

            If UCase(mstrType) = "INTEGER" Or UCase(mstrType) = "NEGATIVEINTEGER" Or UCase(mstrType) = "TIME" Or UCase(mstrType) = "COLLECTIONSIZE" Then

                ' A selection of any length clears the whole box before an accepted key lands, so
                ' typing over part of the text replaces all of it.
                If mtxtTextBox.SelectionLength >= 1 And ((intKeyAscii >= 48 And intKeyAscii <= 57) Or intKeyAscii = 45 Or intKeyAscii = 8 Or (intKeyAscii = 46 And UCase(mstrType) <> "INTEGER")) Then
                    mtxtTextBox.Text = ""
                End If

                ' This matches only the exact spelling NegativeInteger, unlike the UCase
                ' comparisons around it. That type gets room for 10 characters, and every other
                ' numeric type, or a type string in another letter case, gets 6.
                If mstrType = "NegativeInteger" Then

                    mtxtTextBox.MaxLength = 10

                Else

                    mtxtTextBox.MaxLength = 6

                End If

                ' Enter validates and commits the text, with the checks in this order. A minus
                ' anywhere but first is rejected; for example, "5-" gives IndexOf 1. A trailing
                ' period is rejected next; for example, "3." has its period at Length - 1. Both of
                ' these leave the text in place for the user to fix.
                If intKeyAscii = 13 Then ' ascii for Enter key

                    If mtxtTextBox.Text.Contains("-") And mtxtTextBox.Text.IndexOf("-") <> 0 Then

                        MessageBox.Show(GetString("NegativeValue"), GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        mtxtTextBox.Focus()
                        Exit Sub

                    ElseIf mtxtTextBox.Text.Contains(".") And mtxtTextBox.Text.IndexOf(".") = mtxtTextBox.Text.Length - 1 Then

                        MessageBox.Show(GetString("NegativeValue"), GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        mtxtTextBox.Focus()
                        Exit Sub

                    ElseIf mtxtTextBox.Text = "" OrElse ((mintMaxValue <> Nothing Or mintMinValue <> Nothing) AndAlso Not IsNumeric(mtxtTextBox.Text)) Then
                        MessageBox.Show(GetString(135), GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)

                        mtxtTextBox.Text = mintMinValue
                        mtxtTextBox = Sender
                        mstrAttrvalue = mtxtTextBox.Text
                        mtxtTextBox.Focus()

                        ' oldValue is only compared and refreshed here and never seeded, so while
                        ' it is empty no rearranging happens on this path.
                        If Not String.IsNullOrEmpty(oldValue) Then

                            If oldValue.Trim <> mstrAttrvalue.Trim Then
                                RearrangePanelControls(mtxtTextBox.Parent)
                                oldValue = mstrAttrvalue
                            End If

                        End If

                        Exit Sub

                    ElseIf mintMaxValue <> Nothing Then

                        If CInt(mtxtTextBox.Text) > mintMaxValue Then

                            MessageBox.Show(GetString(136) & mintMaxValue & ".", GetString(101), _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)

                            mtxtTextBox.Text = mintMaxValue
                            mtxtTextBox = Sender
                            mstrAttrvalue = mtxtTextBox.Text
                            mtxtTextBox.Focus()

                            If Not String.IsNullOrEmpty(oldValue) Then

                                If oldValue.Trim <> mstrAttrvalue.Trim Then
                                    RearrangePanelControls(mtxtTextBox.Parent)
                                    oldValue = mstrAttrvalue
                                End If

                            End If

                            Exit Sub
                        End If

                    End If

                    ' This is reached when no maximum is set or the value is within it, because
                    ' the maximum test ends the ElseIf chain above. A value below the minimum is
                    ' raised to it.
                    If mintMinValue <> Nothing Then

                        If CInt(mtxtTextBox.Text) < mintMinValue Then

                            MessageBox.Show(GetString(137) & mintMinValue & ".", GetString(101), _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)

                            mtxtTextBox.Text = mintMinValue
                            mtxtTextBox = Sender
                            mstrAttrvalue = mtxtTextBox.Text
                            mtxtTextBox.Focus()

                            If Not String.IsNullOrEmpty(oldValue) Then

                                If oldValue.Trim <> mstrAttrvalue.Trim Then
                                    RearrangePanelControls(mtxtTextBox.Parent)
                                    oldValue = mstrAttrvalue
                                End If

                            End If

                            Exit Sub
                        End If

                    End If

                    ' All checks have passed, so the text is committed. The panel is rearranged if
                    ' the text differs from oldValue after trimming.
                    mtxtTextBox = Sender
                    mstrAttrvalue = mtxtTextBox.Text

                    If Not String.IsNullOrEmpty(oldValue) Then

                        If oldValue.Trim <> mstrAttrvalue.Trim Then
                            RearrangePanelControls(mtxtTextBox.Parent)
                            oldValue = mstrAttrvalue
                        End If

                    End If

                    ' For collection sizes in the two named interactions, the size is also kept in
                    ' CharacterCollectionSize when the box name shows it belongs to that
                    ' collection. ChangeCollectionObjects is then called with the same sender and
                    ' arguments.
                    If UCase(mstrType) = "COLLECTIONSIZE" Then

                        If gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Character Dialog") AndAlso mtxtTextBox.Name.Contains("Character Collection") Then
                            CharacterCollectionSize = mstrAttrvalue
                        End If

                        If gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Drag-Drop-Sort") AndAlso mtxtTextBox.Name.Contains("Bucket Collection") Then
                            CharacterCollectionSize = mstrAttrvalue
                        End If

                        ChangeCollectionObjects(Sender, e)

                    End If

                    If mstrCountRelation <> "" Then

                        ' The box sits either directly in a Panel or one level deeper. Child
                        ' positions in an AutoScroll panel are offset by the scroll position, so
                        ' the dependent parameters are updated with the panel scrolled to its
                        ' origin. The user's scroll position is restored afterwards.
                        Dim pnlContainingPanel As Panel = If(TypeOf Sender.parent Is Panel, CType(Sender.parent, Panel), CType(Sender.parent.parent, Panel))
                        Dim scrollposition As Drawing.Point = pnlContainingPanel.AutoScrollPosition

                        pnlContainingPanel.AutoScrollPosition = New Point(0, 0)

                        UpdateCountRelatedParameter()
                        UpdateMultipleCountRelatedParameter()

                        pnlContainingPanel.AutoScrollPosition = scrollposition

                    End If

                    mtxtTextBox.Focus()
                    clsInteractionInterface.ShowPreviewForDetailMode(Sender, e)

                End If

                ' Character filter, judged against the text before the key. Empty text accepts a
                ' digit, a minus or a period. Non-empty text always accepts digits but refuses a
                ' period or minus if it already holds one. INTEGER refuses the period outright.
                ' Typing "-" after "12" is allowed here and caught later by the minus-position
                ' check.
                If (intKeyAscii >= 48 And intKeyAscii <= 57) Or intKeyAscii = 45 Or intKeyAscii = 46 Then

                    If UCase(mstrType) = "INTEGER" And intKeyAscii = 46 Then
                        e.Handled = True
                    Else

                        mtxtTextBox = Sender

                        If mtxtTextBox.Text.Trim.Length = 0 And (e.KeyChar = "-" Or Char.IsDigit(e.KeyChar) Or e.KeyChar = ".") Then
                            mstrAttrvalue = mtxtTextBox.Text
                        ElseIf mtxtTextBox.Text.Trim.Length <> 0 And e.KeyChar = "." Then
                            If mtxtTextBox.Text.Contains(".") Then
                                e.Handled = True
                            Else
                                mstrAttrvalue = mtxtTextBox.Text
                            End If
                        ElseIf mtxtTextBox.Text.Trim.Length <> 0 And e.KeyChar = "-" Then
                            If mtxtTextBox.Text.Contains("-") Then
                                e.Handled = True
                            Else
                                mstrAttrvalue = mtxtTextBox.Text
                            End If
                        ElseIf mtxtTextBox.Text.Trim.Length <> 0 And Char.IsDigit(e.KeyChar) Then
                            mstrAttrvalue = mtxtTextBox.Text
                        Else
                            e.Handled = True
                        End If

                    End If

                ElseIf intKeyAscii = 46 Or intKeyAscii = 8 Then

                Else
                    mtxtTextBox.Focus()
                    e.Handled = True
                    Exit Sub
                End If

            ElseIf UCase(mstrType) = "TEXT" Or UCase(mstrType) = "STRING" Then
                Exit Sub
            ElseIf UCase(mstrType) = "RICHTEXTCONTROL" Then
            End If
        Catch ex As Exception
            ' After a failure, e.Handled is forced to True only when the key code is 0. Any other
            ' key keeps whatever e.Handled was set to before the failure.
            LogException(ex, "Arrtibute.TextControl_KeyPress")
            If intKeyAscii = 0 Then
                e.Handled = True 'no invalid keys allowed
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Applies the alignment chosen by RightLeftAlign to the box currently held in mtxtTextBox,
    ''' rather than to Sender.
    ''' </summary>
    Private Sub TextControl_MouseClick(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Try
            If RightLeftAlign Then
                mtxtTextBox.TextAlign = HorizontalAlignment.Right
            Else
                mtxtTextBox.TextAlign = HorizontalAlignment.Left
            End If
        Catch ex As Exception
            LogException(ex, "Arrtibute.TextControl_MouseClick")
        End Try
    End Sub

    ''' <summary>
    ''' Settles the value when focus leaves the box. It checks the value by type and stores it in
    ''' mstrAttrvalue. Most branches set the form's mblnValidateFlag to True when the text had to be
    ''' corrected and False when it was accepted. An accepted change is then recorded for undo,
    ''' dependent count parameters are updated and the preview is refreshed; branches that exit
    ''' early skip all of that.
    ''' </summary>
    Private Sub TextControl_Leave(ByVal Sender As Object, ByVal e As System.EventArgs)

        Dim CheckFrm As frmInteractionEditor
        Dim intStrLength As Integer
        Dim asciiEncoder As ASCIIEncoding
        Dim htmlTextCode As String
        Dim rtfTextCode As String
        Try
            ' Nothing is checked or stored unless this file exists in mstrTempFolderPath.
            If Not File.Exists(mstrTempFolderPath & "\trial.dll") Then
                Return
            End If

            ' The cast throws if the box is on another form type. The Catch then only logs, and
            ' nothing is stored.
            CheckFrm = CType(CType(Sender, System.Windows.Forms.Control).FindForm(), frmInteractionEditor)

            If UCase(mstrType) = "INTEGER" Or UCase(mstrType) = "NEGATIVEINTEGER" Or UCase(mstrType) = "TIME" Or UCase(mstrType) = "COLLECTIONSIZE" Then
                ' These are the same bound checks as the Enter path in TextControl_KeyPress,
                ' including CInt rounding, but each correction here also sets mblnValidateFlag.
                If mtxtTextBox.Text = "" OrElse ((mintMaxValue <> Nothing Or mintMinValue <> Nothing) AndAlso Not IsNumeric(mtxtTextBox.Text)) Then
                    MessageBox.Show(GetString(135), GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    mtxtTextBox.Text = mintMinValue
                    mtxtTextBox = Sender
                    mstrAttrvalue = mtxtTextBox.Text
                    CheckFrm.mblnValidateFlag = True

                    'Set focus to the text box that is being edited
                    mtxtTextBox.Focus()

                    If Not String.IsNullOrEmpty(oldValue) Then

                        If oldValue.Trim <> mstrAttrvalue.Trim Then
                            RearrangePanelControls(mtxtTextBox.Parent)
                            oldValue = mstrAttrvalue
                        End If

                    End If

                    Exit Sub

                ElseIf mintMaxValue <> Nothing Then
                    If CInt(mtxtTextBox.Text) > mintMaxValue Then
                        MessageBox.Show(GetString(136) & mintMaxValue & ".", GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        mtxtTextBox.Text = mintMaxValue
                        mtxtTextBox = Sender
                        mstrAttrvalue = mtxtTextBox.Text
                        CheckFrm.mblnValidateFlag = True

                        'Set focus to the text box that is being edited
                        mtxtTextBox.Focus()

                        If Not String.IsNullOrEmpty(oldValue) Then

                            If oldValue.Trim <> mstrAttrvalue.Trim Then
                                RearrangePanelControls(mtxtTextBox.Parent)
                                oldValue = mstrAttrvalue
                            End If

                        End If

                        Exit Sub
                    End If
                End If

                If mintMinValue <> Nothing Then
                    If CInt(mtxtTextBox.Text) < mintMinValue Then
                        MessageBox.Show(GetString(137) & mintMinValue & ".", GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        mtxtTextBox.Text = mintMinValue
                        mtxtTextBox = Sender
                        mstrAttrvalue = mtxtTextBox.Text
                        CheckFrm.mblnValidateFlag = True

                        'Set focus to the text box that is being edited
                        mtxtTextBox.Focus()

                        If Not String.IsNullOrEmpty(oldValue) Then

                            If oldValue.Trim <> mstrAttrvalue.Trim Then
                                RearrangePanelControls(mtxtTextBox.Parent)
                                oldValue = mstrAttrvalue
                            End If

                        End If

                        Exit Sub
                    End If
                End If

                mtxtTextBox = Sender

                ' These format checks run before the value is stored and the flag cleared. Exiting
                ' here skips undo recording, related-parameter updates and the preview.
                If UCase(mstrType) = "NEGATIVEINTEGER" Then

                    ' This rejects "5-" (minus not first), "-" alone, and text ending in a period
                    ' such as "-3.". These exits leave mblnValidateFlag as it was. Other numeric
                    ' types get no format check on Leave, whereas Enter applies the minus and
                    ' trailing-period checks to all four.
                    If mtxtTextBox.Text.Contains("-") = True And mtxtTextBox.Text.IndexOf("-") <> 0 Then

                        MessageBox.Show(GetString("NegativeValue"), GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        mtxtTextBox.Focus()
                        Exit Sub

                    ElseIf mtxtTextBox.Text.Contains("-") = True And mtxtTextBox.Text.Length = 1 Then

                        MessageBox.Show(GetString("NegativeValue"), GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        mtxtTextBox.Focus()
                        Exit Sub

                    ElseIf mtxtTextBox.Text.Contains(".") = True And mtxtTextBox.Text.EndsWith(".") = True Then

                        MessageBox.Show(GetString("NegativeValue"), GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        mtxtTextBox.Focus()
                        Exit Sub

                    ElseIf mtxtTextBox.Text.Contains(".") = True And mtxtTextBox.Text.Length = 1 Then

                        MessageBox.Show(GetString("NegativeValue"), GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        mtxtTextBox.Focus()
                        Exit Sub

                    End If

                End If

                mstrAttrvalue = mtxtTextBox.Text
                CheckFrm.mblnValidateFlag = False

                ' Once oldValue is synced here, the oldValue comparison near the end of this
                ' method finds no difference for numeric types.
                If Not String.IsNullOrEmpty(oldValue) Then

                    If oldValue.Trim <> mstrAttrvalue.Trim Then
                        RearrangePanelControls(mtxtTextBox.Parent)
                        oldValue = mstrAttrvalue
                    End If

                End If

            ElseIf UCase(mstrType) = "RICHTEXTCONTROL" Then
                ' The stored value is the HTML from GetHTMLTags, then a fixed marker, then the
                ' control's RTF as ASCII bytes in Base64. A reader can split on the marker to get
                ' both forms back. ASCII encoding turns any non-ASCII character in the RTF into
                ' '?'.
                asciiEncoder = New ASCIIEncoding
                htmlTextCode = GetHTMLTags(mrchTxtboxControl, mblnHyperlinkEnabled)

                rtfTextCode = Convert.ToBase64String(asciiEncoder.GetBytes(mrchTxtboxControl.rchTextBox.Rtf))

                mstrAttrvalue = htmlTextCode & "$$RAPTIVITY_RTF$$" & rtfTextCode

                CheckFrm.mblnValidateFlag = False
            ElseIf UCase(mstrType) = "TEXT" Or UCase(mstrType) = "STRING" Then

                If mintMaxValue <> Nothing Then

                    ' Text that is too long is cut to the maximum. With a maximum of 5, "abcdefg"
                    ' has length 7 and Remove(5, 2) leaves "abcde".
                    If mtxtTextBox.TextLength > mintMaxValue Then
                        intStrLength = mtxtTextBox.Text.Length
                        MessageBox.Show(My.Resources.Resource.str250 & mintMaxValue, GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        mtxtTextBox.Text = mtxtTextBox.Text.Remove(mintMaxValue, intStrLength - mintMaxValue)
                        mtxtTextBox = Sender
                        mstrAttrvalue = mtxtTextBox.Text
                        mtxtTextBox.Focus()
                        CheckFrm.mblnValidateFlag = True
                        Exit Sub
                    End If

                End If

                If mintMinValue <> Nothing Then
                    ' Text that is too short is put back to mstrAttrvalue. That field still holds
                    ' the last accepted value, because KeyPress returns at once for text types.
                    If mtxtTextBox.TextLength < mintMinValue Then
                        intStrLength = mtxtTextBox.Text.Length
                        MessageBox.Show(My.Resources.Resource.str251 & mintMinValue, GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)

                        mtxtTextBox.Text = mstrAttrvalue
                        mtxtTextBox = Sender
                        mstrAttrvalue = mtxtTextBox.Text
                        mtxtTextBox.Focus()
                        CheckFrm.mblnValidateFlag = True
                        Exit Sub
                    End If
                End If

                mtxtTextBox = Sender
                mstrAttrvalue = mtxtTextBox.Text
                CheckFrm.mblnValidateFlag = False

            ElseIf UCase(mstrType) = "IMAGE" Then

                mtxtTextBox = Sender

                ' mstrAttrvalue still holds the previous value here. When the box is empty, the
                ' value gets the default size "*100*100" without an image being read.
                If mtxtTextBox.Text <> "" Then
                    ' For JPG, GIF or PNG paths, the value comes from GetImageWidthHeight, and
                    ' everything from its first '*' on is kept as a size suffix. If it returned
                    ' "a.png*200*150", InStr gives 6 and Len gives 13, so Right takes 8 characters
                    ' and the value becomes the path followed by "*200*150". Without a '*', the
                    ' suffix is "*100*100". This branch never changes mblnValidateFlag.
                    If UCase(GetExtension(mtxtTextBox.Text)) = "JPG" Or UCase(GetExtension(mtxtTextBox.Text)) = "GIF" Or UCase(GetExtension(mtxtTextBox.Text)) = "PNG" Then
                        mstrAttrvalue = GetImageWidthHeight(mtxtTextBox.Text)
                    Else
                        mstrAttrvalue = mtxtTextBox.Text
                    End If

                    If InStr(mstrAttrvalue, "*") <> 0 Then
                        mstrAttrvalue = mtxtTextBox.Text & Right(mstrAttrvalue, Len(mstrAttrvalue) - InStr(mstrAttrvalue, "*") + 1)
                    Else
                        mstrAttrvalue = mtxtTextBox.Text & "*100*100"
                    End If
                Else
                    mstrAttrvalue = mtxtTextBox.Text & "*100*100"
                End If
            Else

                ' Any other type is stored as typed.
                mtxtTextBox = Sender
                mstrAttrvalue = mtxtTextBox.Text
                CheckFrm.mblnValidateFlag = False
            End If

            'Name added to the label and textbox inside the property window updated properly on undo
            If mblnChangedFlag = True Then
                ' gObjTextChangeObject must already be set whenever mblnChangedFlag is True. It
                ' receives the new value and goes on the undo stack. The redo stack is then
                ' cleared and toolbar items 0 and 1 and the undo and redo buttons are switched to
                ' match. The reference is finally dropped, so the next edit needs a fresh object.
                gObjTextChangeObject.NewValue = mstrAttrvalue

                UndoStack.Push(gObjTextChangeObject)

                RedoStack.DeleteStack()
                CType(CType(Sender, System.Windows.Forms.Control).FindForm(), frmInteractionEditor).tlbMain.Items(0).Enabled = True
                CType(CType(Sender, System.Windows.Forms.Control).FindForm(), frmInteractionEditor).tlbMain.Items(1).Enabled = False
                UndoToolstripButton.Enabled = True
                RedoToolstripButton.Enabled = False
                gObjTextChangeObject = Nothing
            End If

            ' This is the same scroll-preserving update of dependent parameters as on Enter.
            If mstrCountRelation <> "" Then

                Dim pnlContainingPanel As Panel

                If (TypeOf Sender.parent Is Panel) Then
                    pnlContainingPanel = CType(Sender.parent, Panel)
                Else
                    pnlContainingPanel = CType(Sender.parent.parent, Panel)
                End If

                Dim scrollposition As Drawing.Point = pnlContainingPanel.AutoScrollPosition

                pnlContainingPanel.AutoScrollPosition = New Point(0, 0)

                UpdateCountRelatedParameter()
                UpdateMultipleCountRelatedParameter()

                pnlContainingPanel.AutoScrollPosition = scrollposition

            End If

            ' Collection sizes skip this block and get no preview on Leave; their preview is shown
            ' after Enter.
            If UCase(mstrType) <> "COLLECTIONSIZE" Then

                If Not String.IsNullOrEmpty(oldValue) Then

                    If oldValue.Trim <> mstrAttrvalue.Trim Then

                        If TypeOf mtxtTextBox.Parent Is Panel Or TypeOf mtxtTextBox.Parent Is GroupBox Then
                            RearrangePanelControls(mtxtTextBox.Parent)
                        End If
                        ' Every child node of the owning tree node has its Tag panel flagged True
                        ' in panelsToRefresh, added if missing. Each Tag is therefore expected to
                        ' be a Panel. oldValue is not updated in this block.
                        Dim parentNode As TreeNode = Pparent.PTreeNode
                        If parentNode IsNot Nothing Then
                            For Each Child As TreeNode In parentNode.Nodes
                                If panelsToRefresh.ContainsKey(CType(Child.Tag, Panel)) Then
                                    panelsToRefresh(CType(Child.Tag, Panel)) = True
                                Else
                                    panelsToRefresh.Add(CType(Child.Tag, Panel), True)
                                End If
                            Next
                        End If
                    End If

                End If

                ' The preview refresh runs for every type other than collection size, whether or
                ' not the value changed.
                clsInteractionInterface.ShowPreviewForDetailMode(Sender, e)

            End If

            CheckFrm = Nothing

        Catch ex As Exception
            LogException(ex, "Arrtibute.TextControl_Leave")
        End Try

    End Sub
End Class
