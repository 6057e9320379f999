' Answers commands raised by the embedded Flash movie and routes each one by its command name. It
' pushes file paths, the view mode and the selected tree position into the movie. It writes
' positions or values sent back by the movie into the matching object in mcolPreprocessorObjects,
' and adds or removes hotspots. It also imports updated attribute data and toggles the
' show-property flag. Every recorded change pushes a command on the undo stack, clears the redo
' stack, enables undo and disables redo on both the toolbar and the toolstrip. ResizeControls
' separately rescales a control tree by the screen factors.
Partial Public Class frmInteractionEditor
    Inherits System.Windows.Forms.Form

#Region " Interface Object "

#End Region

#Region " Fields "

#End Region

#Region "FSCOMMAND"
    ''' <summary>
    ''' Any exception from any branch, such as an index out of range from an args string with too
    ''' few commas, is caught and logged at the end, so the movie gets no reply and nothing is
    ''' rethrown.
    ''' </summary>
    Private Sub axFlshInteraction_FSCommand(ByVal sender As Object, ByVal e As AxShockwaveFlashObjects._IShockwaveFlashEvents_FSCommandEvent) Handles axFlshInteraction.FSCommand
        ' Collects the same values that are set one by one below, joined by AS3StringSeparator, so
        ' SetFlashVariableForAS3 can send them as one string.
        Dim strSuffixData As String = String.Empty
        Dim inLastIndex As Integer
        Dim strXml As String
        Try
            Select Case e.command
                Case Is = "getvar"
                    ' For XML output the extension of mstrXMlPath is swapped for .xml, e.g.
                    ' "C:\d\a.dat" gives LastIndexOf(".") = 6 and "C:\d\a" + ".xml"; a path with
                    ' no dot gives -1 and Substring throws.
                    If StrComp(InteractionObject.OutputType.ToUpper, "XML", CompareMethod.Text) = 0 Then
                        inLastIndex = mstrXMlPath.LastIndexOf(".")
                        strXml = mstrXMlPath.Substring(0, inLastIndex) + ".xml"
                        axFlshInteraction.SetVariable("xmlPath", strXml)
                        strSuffixData += strXml
                    Else
                        axFlshInteraction.SetVariable("xmlPath", mstrXMlPath)
                        strSuffixData += mstrXMlPath
                    End If
                    'set the input parameter paths
                    axFlshInteraction.SetVariable("picPath", mgstrPicturePath)
                    axFlshInteraction.SetVariable("soundPath", mgstrSoundPath)
                    axFlshInteraction.SetVariable("videoPath", mgstrVideoPath)
                    'Start of lines added/edited for bug 2671
                    If mblnInteractivityPreviewMode = True Then
                        axFlshInteraction.SetVariable("Viewmode", "Preview Mode")
                        ' The suffix order is path, mode, picture path, sound path, video path and
                        ' then the optional tree index, so the receiving side must read the fields
                        ' in this order.
                        strSuffixData += AS3StringSeparator & "Preview Mode"
                    Else
                        axFlshInteraction.SetVariable("Viewmode", "Authoring Mode")
                        strSuffixData += AS3StringSeparator & "Authoring Mode"
                    End If
                    'End of lines added/edited for bug 2671
                    strSuffixData = strSuffixData & AS3StringSeparator & mgstrPicturePath & AS3StringSeparator & mgstrSoundPath & AS3StringSeparator & mgstrVideoPath
                    Dim strIndex As String
                    ' An index path is built only for a selected node that sits below the
                    ' INPUT_PARAMETERS node, where neither the node nor its parent has that text.
                    If Not tvwInputTree.SelectedNode Is Nothing Then
                        If Not tvwInputTree.SelectedNode.Parent Is Nothing Then
                            If Not UCase(tvwInputTree.SelectedNode.Parent.Text) = UCase(INPUT_PARAMETERS) And _
                            Not UCase(tvwInputTree.SelectedNode.Text) = UCase(INPUT_PARAMETERS) Then
                                strIndex = ""
                                Dim node As TreeNode
                                Dim arrIndex As Array
                                Dim intCount As Integer
                                node = tvwInputTree.SelectedNode
                                ' Walks upward, appending each node's position among its siblings,
                                ' and stops at the child of INPUT_PARAMETERS (its index included)
                                ' or at a root; e.g. indexes 2, 1, 0 from the bottom up give
                                ' "2$1$0$".
                                Do Until node.Parent Is Nothing OrElse UCase(node.Parent.Text) = UCase(INPUT_PARAMETERS)
                                    strIndex = strIndex & node.Index & "$"
                                    node = node.Parent
                                Loop
                                ' Drops the trailing "$" and then reverses the parts so the path
                                ' reads from the top down: "2$1$0" becomes "0$1$2".
                                strIndex = Microsoft.VisualBasic.Left(strIndex, strIndex.Length - 1)
                                arrIndex = strIndex.Split("$")
                                strIndex = ""
                                intCount = arrIndex.Length - 1
                                For counter As Integer = intCount To 0 Step -1
                                    strIndex = strIndex & arrIndex(counter) & "$"
                                Next
                                strIndex = Microsoft.VisualBasic.Left(strIndex, strIndex.Length - 1)
                                ' Prefixes the selected node's text and "#", e.g. "Width#0$1$2".
                                strIndex = tvwInputTree.SelectedNode.Text & "#" & strIndex
                                axFlshInteraction.SetVariable("txtHidden", strIndex)
                                strSuffixData += AS3StringSeparator & strIndex
                            End If
                        End If
                    End If
                    SetFlashVariableForAS3(strSuffixData, axFlshInteraction)

                ' Args are "key,position" where the position is "$"-separated; the key selects the
                ' object, and objects that are neither InputParameter nor Attribute are ignored.
                Case Is = "setPosition"
                    Dim arrArgs() As String
                    Dim ss As Object
                    Dim arrNewPosn() As String
                    Dim arrOldPosn() As String
                    Dim objPosChngCommand As PositionChangeCommand
                    arrArgs = Split(e.args, ",")
                    ss = mcolPreprocessorObjects(arrArgs(0))
                    If Not (ss Is Nothing) Then
                        objPosChngCommand = New PositionChangeCommand
                        If TypeOf ss Is InputParameter Then
                            objPosChngCommand.TargetObject = ss
                            objPosChngCommand.OriginalValue = ss.PValue
                            arrNewPosn = Split(arrArgs(1), "$")
                            ' If either split array fails IsVarArrayFilled, the handler returns at
                            ' once and the value is left unchanged.
                            If Not IsVarArrayFilled(arrNewPosn) Then Exit Sub
                            arrOldPosn = Split(ss.PValue, "$")
                            If Not IsVarArrayFilled(arrOldPosn) Then Exit Sub
                            ' With five or more fields on both sides, the first four are compared
                            ' and an undo entry is made only if one of them moves by more than 2;
                            ' e.g. old "10$20$100$50$0" to new "11$21$100$50$0" is stored
                            ' silently, but a first field of 13 (difference -3) is recorded.
                            If UBound(arrNewPosn) >= 4 And UBound(arrOldPosn) >= 4 Then
                                'increasing the tolerance for undo/redo of move.
                                If CDbl(arrOldPosn(0)) - CDbl(arrNewPosn(0)) > 2 Or CDbl(arrOldPosn(0)) - CDbl(arrNewPosn(0)) < -2 Or _
                                CDbl(arrOldPosn(1)) - CDbl(arrNewPosn(1)) > 2 Or CDbl(arrOldPosn(1)) - CDbl(arrNewPosn(1)) < -2 Or _
                                CDbl(arrOldPosn(2)) - CDbl(arrNewPosn(2)) > 2 Or CDbl(arrOldPosn(2)) - CDbl(arrNewPosn(2)) < -2 Or _
                                CDbl(arrOldPosn(3)) - CDbl(arrNewPosn(3)) > 2 Or CDbl(arrOldPosn(3)) - CDbl(arrNewPosn(3)) < -2 Then
                                    ' The new position is always stored; the tolerance decides
                                    ' only whether an undo entry is made.
                                    ss.PValue = arrArgs(1)
                                    'Recording the position of the control for undo/redo purpose
                                    objPosChngCommand.NewValue = ss.PValue
                                    ' Pushing a new undo entry invalidates any redo history, so
                                    ' the redo stack is cleared and toolbar items 0 and 1 and the
                                    ' toolstrip buttons are set to match.
                                    Utils.UndoStack.Push(objPosChngCommand)
                                    Utils.RedoStack.DeleteStack()
                                    tlbMain.Items.Item(0).Enabled = True
                                    tlbMain.Items.Item(1).Enabled = False
                                    UndoToolstripButton.Enabled = True
                                    RedoToolstripButton.Enabled = False
                                Else
                                    ss.PValue = arrArgs(1)
                                End If
                            Else
                                ss.PValue = arrArgs(1)
                            End If
                            ' On the paths that skip recording, the command built above is simply
                            ' dropped.
                            objPosChngCommand = Nothing
                        ElseIf TypeOf ss Is Attribute Then
                            objPosChngCommand.TargetObject = ss
                            objPosChngCommand.OriginalValue = ss.AttributeValue
                            arrNewPosn = Split(arrArgs(1), "$")
                            If Not IsVarArrayFilled(arrNewPosn) Then Exit Sub
                            arrOldPosn = Split(ss.AttributeValue, "$")
                            If Not IsVarArrayFilled(arrOldPosn) Then Exit Sub
                            If UBound(arrNewPosn) >= 4 And UBound(arrOldPosn) >= 4 Then
                                If CDbl(arrOldPosn(0)) - CDbl(arrNewPosn(0)) > 2 Or CDbl(arrOldPosn(0)) - CDbl(arrNewPosn(0)) < -2 Or _
                                CDbl(arrOldPosn(1)) - CDbl(arrNewPosn(1)) > 2 Or CDbl(arrOldPosn(1)) - CDbl(arrNewPosn(1)) < -2 Or _
                                CDbl(arrOldPosn(2)) - CDbl(arrNewPosn(2)) > 2 Or CDbl(arrOldPosn(2)) - CDbl(arrNewPosn(2)) < -2 Or _
                                CDbl(arrOldPosn(3)) - CDbl(arrNewPosn(3)) > 2 Or CDbl(arrOldPosn(3)) - CDbl(arrNewPosn(3)) < -2 Then
                                    ss.AttributeValue = arrArgs(1)
                                    'Recording the position of the control for undo/redo purpose
                                    objPosChngCommand.NewValue = ss.AttributeValue
                                    Utils.UndoStack.Push(objPosChngCommand)
                                    Utils.RedoStack.DeleteStack()
                                    tlbMain.Items.Item(0).Enabled = True
                                    tlbMain.Items.Item(1).Enabled = False
                                    UndoToolstripButton.Enabled = True
                                    RedoToolstripButton.Enabled = False
                                Else
                                    ss.AttributeValue = arrArgs(1)
                                End If
                            Else
                                ss.AttributeValue = arrArgs(1)
                            End If
                            objPosChngCommand = Nothing
                        End If
                    End If
                ' Args are "name,index" with an optional third and fourth field; the object key is
                ' the name with "1" appended, e.g. "Hotspot,3" looks up "Hotspot1" with index 3.
                Case Is = "Add"
                    Dim arrHotSpot() As String
                    arrHotSpot = Split(e.args, ",")
                    ' paramList receives the whole split array even when the lookup below finds
                    ' nothing.
                    InteractionInterfaceObject.paramList = arrHotSpot
                    Dim objParam As Object
                    Dim strText As String
                    objParam = mcolPreprocessorObjects(arrHotSpot(0) & "1")
                    strText = Nothing
                    ' The label text is taken only when exactly four fields arrive; otherwise an
                    ' empty label is passed.
                    If arrHotSpot.Length = 4 Then
                        strText = arrHotSpot(3)
                    End If

                    If Not objParam Is Nothing Then
                        If TypeOf objParam Is InputParameter Then
                            If Not String.IsNullOrEmpty(strText) Then
                                AddFlashHotspot(objParam, CInt(arrHotSpot(1)), strText)
                            Else
                                AddFlashHotspot(objParam, CInt(arrHotSpot(1)), "")
                            End If
                        End If
                    End If
                ' Uses the same key rule as Add, and passes the bare name and the numeric index to
                ' DeleteFlashHotspot.
                Case Is = "Delete"
                    Dim arrHotSpot() As String
                    arrHotSpot = Split(e.args, ",")
                    Dim objParam As Object
                    objParam = mcolPreprocessorObjects(arrHotSpot(0) & "1")
                    If Not objParam Is Nothing Then
                        If TypeOf objParam Is InputParameter Then
                            DeleteFlashHotspot(objParam, arrHotSpot(0), CInt(arrHotSpot(1)))
                        End If
                    End If
                ' Trailing commas are trimmed before parsing; Parser fills arrParsedXml, also
                ' using arrLocalXml.
                Case Is = "Update"
                    Dim argUpdtData As String
                    Dim strAttribData As String
                    Dim arrArgs() As String
                    Dim trimChars() As Char = {","}
                    argUpdtData = (e.args).TrimEnd(trimChars)
                    Dim strXmlData As String
                    Dim arrLocalXml(,) As String
                    Dim arrParsedXml(,) As Object
                    Dim objParameter As Attribute
                    strXmlData = argUpdtData
                    arrParsedXml = Parser(strXmlData, arrLocalXml)

                    arrArgs = strXmlData.Split(",")
                    ' The first comma field, lower-cased, names the attribute handed to
                    ' ImportFromFlash together with the parsed array and _row and _col.
                    strAttribData = arrArgs(0).Remove(0, 0)
                    objParameter = New Attribute
                    objParameter.ImportFromFlash((strAttribData.ToLower), arrParsedXml, _row, _col)
                Case Is = "ShowParameter"
                    ShowParameter(e.args)
                Case Is = "ShowMessage"
                    ShowMessage(e.args)
                Case Is = "alert"
                    MsgBox(e.args)
                ' Args are split on the literal "<SEP>" into key and value, so a value may contain
                ' commas.
                Case Is = "SetParameter"
                    Dim arr() As String
                    Dim objParam As Object
                    Dim objPosChngCmd As PositionChangeCommand
                    arr = Split(e.args, "<SEP>")
                    objParam = mcolPreprocessorObjects(arr(0))
                    If Not (objParam Is Nothing) Then
                        objPosChngCmd = New PositionChangeCommand
                        If TypeOf objParam Is InputParameter Then
                            objPosChngCmd.TargetObject = objParam
                            objPosChngCmd.OriginalValue = objParam.PValue
                            ' Unlike setPosition there is no tolerance here: any change in the
                            ' text is recorded for undo, and an equal value is stored again
                            ' without an entry.
                            If objParam.PValue <> arr(1) Then
                                objParam.PValue = arr(1)
                                'Recording the position of the control for undo/redo purpose
                                objPosChngCmd.NewValue = objParam.PValue
                                Utils.UndoStack.Push(objPosChngCmd)
                                Utils.RedoStack.DeleteStack()
                                tlbMain.Items.Item(0).Enabled = True
                                tlbMain.Items.Item(1).Enabled = False
                                UndoToolstripButton.Enabled = True
                                RedoToolstripButton.Enabled = False
                            Else
                                objParam.PValue = arr(1)
                            End If
                            objPosChngCmd = Nothing
                        ElseIf TypeOf objParam Is Attribute Then
                            objPosChngCmd.TargetObject = objParam
                            objPosChngCmd.OriginalValue = objParam.AttributeValue
                            If objParam.AttributeValue <> arr(1) Then
                                objParam.AttributeValue = arr(1)
                                objPosChngCmd.NewValue = objParam.AttributeValue
                                Utils.UndoStack.Push(objPosChngCmd)
                                Utils.RedoStack.DeleteStack()
                                tlbMain.Items.Item(0).Enabled = True
                                tlbMain.Items.Item(1).Enabled = False
                                UndoToolstripButton.Enabled = True
                                RedoToolstripButton.Enabled = False
                            Else
                                objParam.AttributeValue = arr(1)
                            End If
                            objPosChngCmd = Nothing
                        End If
                    End If

                ' The args carry the flag as text; exactly "False" turns the property display on,
                ' and any other value turns it off.
                Case Is = "showpropertyflag"

                    Dim objGenCmd As ShowPropertyCommand

                    ' Captures the menu's checked state before the toggle so it can become the
                    ' command's original value.
                    mstrAttrvalue = CStr(mnuShowProperty.Checked)
                    If e.args = "False" Then
                        mnuShowProperty.Checked = True
                        ShowProperty = True
                        InteractionObject.ShowPropFlagInt = True
                    Else
                        mnuShowProperty.Checked = False
                        ShowProperty = False
                        InteractionObject.ShowPropFlagInt = False
                    End If

                    ' While gblnUndoRedoFlag is set, the toggle is being replayed by undo or redo,
                    ' so no new entry is pushed and the redo stack is kept.
                    If Not gblnUndoRedoFlag Then

                        objGenCmd = New ShowPropertyCommand
                        objGenCmd.TargetObject = Me
                        objGenCmd.OriginalValue = CBool(mstrAttrvalue)
                        ' Reads the checked state again after the toggle so that NewValue holds
                        ' the opposite of OriginalValue.
                        mstrAttrvalue = CStr(mnuShowProperty.Checked)
                        objGenCmd.NewValue = CBool(mstrAttrvalue)

                        UndoStack.Push(objGenCmd)
                        RedoStack.DeleteStack()

                        tlbMain.Items.Item(0).Enabled = True
                        tlbMain.Items.Item(1).Enabled = False
                        UndoToolstripButton.Enabled = True
                        RedoToolstripButton.Enabled = False

                        objGenCmd = Nothing
                    End If
            End Select
        Catch ex As Exception
            ' The logged source name lets entries from this handler be told apart from
            ' ResizeControls failures.
            LogException(ex, "frmInteractionEditor.vb.axFlshInteraction_FSCommand")
        End Try
    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Scales Left and Width by ScreenWidth and Top and Height by ScreenHeight, rounding with CInt;
    ''' e.g. factor 1.25 turns Left 80 and Width 200 into 100 and 250. Each call scales every
    ''' control in the tree once, so calling it twice on the same tree compounds the factors.
    ''' </summary>
    Private Sub ResizeControls(ByVal c As System.Windows.Forms.Control)
        Dim ctrl As Control
        Try
            If c.Controls.Count = 0 Then
                c.Left = CInt(c.Left * ScreenWidth)
                c.Height = CInt(c.Height * ScreenHeight)
                c.Top = CInt(c.Top * ScreenHeight)
                c.Width = CInt(c.Width * ScreenWidth)
            Else
                ' Child containers are scaled inside the recursive call; leaf children are scaled
                ' here directly, so none is scaled twice.
                For Each ctrl In c.Controls
                    If ctrl.Controls.Count <> 0 Then
                        ResizeControls(ctrl)
                    Else
                        ctrl.Left = CInt(ctrl.Left * ScreenWidth)
                        ctrl.Height = CInt(ctrl.Height * ScreenHeight)
                        ctrl.Top = CInt(ctrl.Top * ScreenHeight)
                        ctrl.Width = CInt(ctrl.Width * ScreenWidth)
                    End If
                Next
                ' After its children are handled, the container itself is scaled too.
                c.Left = CInt(c.Left * ScreenWidth)
                c.Height = CInt(c.Height * ScreenHeight)
                c.Top = CInt(c.Top * ScreenHeight)
                c.Width = CInt(c.Width * ScreenWidth)
            End If
        Catch ex As Exception
            ' A failure partway through leaves some controls scaled and others not.
            LogException(ex, "ResizeControls()")
        End Try

    End Sub
#End Region

#Region "member variables"

#End Region

#Region "Support"
#End Region
End Class
