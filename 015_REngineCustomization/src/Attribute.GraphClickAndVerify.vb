' Runs the graph button in the property pane. It stops early if Excel is not installed. Otherwise
' it reads per-interaction limits from IDX\Graph.xml under the interaction's folder and opens
' frmGraph with them. After the user confirms, it checks the returned grid and passes it to the
' chart routine whose key phrase appears in the interaction name. The grid is a String(,) with row
' 0 holding column titles and column 0 holding category text. The verify functions check that
' shape and the cell formats before any chart routine runs. ColumnGraph writes the grid into the
' property-pane tree through the shared SelectedTreeNode and the m-prefixed control fields, and
' each successful branch ends with a preview refresh.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Text
Imports System.IO
Imports System.Drawing
Imports System.Data
Imports System.Xml
Imports System.Windows.Forms
Imports System.IO.IsolatedStorage
Imports REngineSkinsManager
Imports REngineSkinsManager.Skins
Imports Microsoft.Win32
Imports REngineInteractionManager
Imports REngineInteractionManager.Utils
Imports REngineInteractionManager.Constants
Imports System.Security
Imports REngineSpellCheckerForInteractions
Imports REngineCustomization.Utils
Imports REngineCustomization.Audio
Imports FeatureTypes
Imports REnginePublisher

Partial Public Class Attribute

#Region "Graph"

    ''' <summary>
    ''' Sender must be a Button whose Tag holds an Attribute. If the cast to Button fails, the outer
    ''' Try catches the error and only logs it.
    ''' </summary>
    Private Sub GraphControl_Clicked(ByVal Sender As Object, ByVal e As System.EventArgs)
        '---------------------------------------------------------------------------------------------
        'Purpose:   Write Graph detail in the Definition.xml
        'Input:     Sender as Button
        '           e as Event Arguments
        'Return:    None
        '---------------------------------------------------------------------------------------------
        Try
            Dim strMessageText As String = String.Empty
            ' Without Excel the handler stops before reading any file or opening the form. Message
            ' 238 is shown with caption 101.
            If IsInstalled(MSApplications.EXCEL) = False Then
                strMessageText = Utils.GetString(238)
                MsgBox(strMessageText, MsgBoxStyle.Critical, Utils.GetString(101))
                Exit Sub
            End If

            Dim intTitleMaxLength As Short = 12
            Dim intTitleMinLength As Short = 1
            Dim intRowMaxLength As Short = 6
            Dim intRowMinLength As Short = 1
            Dim XmlFilePath As Object

            Dim frmBuildGraph As frmGraph = Nothing

            Dim strInteractionName As String = String.Empty

            Dim pnlcontrols As Panel = Nothing

            Dim PassingValueToExcel As String(,)
            Dim strInteractionPath As String
            Dim LimitColumCollection As Dictionary(Of Short, GraphItem) = Nothing

            Dim tmpButton As Button = CType(Sender, Button)
            Dim tmpGraphSkinAttribute As Attribute
            ' The Tag is assigned through late binding. When it is Nothing, the form is still
            ' shown, but every chart branch below skips its work.
            tmpGraphSkinAttribute = tmpButton.Tag

            Try
                strInteractionName = clsInteractionInterface.InteractionObject.InteractionName
                strInteractionPath = clsInteractionInterface.InteractionObject.Path
                ' The file is always <interaction path>\IDX\Graph.xml, built with two Path.Combine
                ' calls so no separators have to be handled by hand.
                XmlFilePath = System.IO.Path.Combine(System.IO.Path.Combine(strInteractionPath, "IDX"), "Graph.xml")
                ' The name is lowercased here, so the name attribute in Graph.xml must be
                ' lowercase to match. A Nothing result covers a missing file, a missing node or a
                ' non-numeric limit. In that case no form is shown, and the only effect is the
                ' SavedImClose reset below.
                Dim GraphLimitation As Short(,) = GetGraphLimits(strInteractionName.ToLower, XmlFilePath)
                If GraphLimitation IsNot Nothing Then
                    ' The four limits go to frmGraph in the order their elements appear in
                    ' Graph.xml: cells (0,0), (0,1), (1,0) and (1,1).
                    frmBuildGraph = New frmGraph(strInteractionName, GraphLimitation(0, 0), GraphLimitation(0, 1), GraphLimitation(1, 0), GraphLimitation(1, 1))
                    If frmBuildGraph.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        ' Branches are tested in this order with Contains, so the first phrase
                        ' found wins. A name matching none of them closes the dialog with nothing
                        ' written. In every branch the chart routine and preview run only when the
                        ' verify function returns True; the verify function has already shown its
                        ' own message.
                        If strInteractionName.ToLower.Contains("bubble chart") Then
                            If Not tmpGraphSkinAttribute Is Nothing Then
                                PassingValueToExcel = frmBuildGraph.ExcelCollection
                                ' Bubble data must have exactly two value columns. Any other shape
                                ' stops here with message 256.
                                If VerifyBubbleGraph(PassingValueToExcel, frmBuildGraph.RowCount, frmBuildGraph.ColumnCount) Then
                                    BubbleChart(PassingValueToExcel, e, frmBuildGraph.RowCount, frmBuildGraph.ColumnCount)
                                    clsInteractionInterface.ShowPreviewForDetailMode(tmpButton, e)
                                End If
                            End If
                        ElseIf strInteractionName.ToLower().Contains("pie chart") Then
                            If Not tmpGraphSkinAttribute Is Nothing Then
                                PassingValueToExcel = frmBuildGraph.ExcelCollection
                                ' Pie data must have exactly one whole-number column per category.
                                If VerifyPIEGraph(PassingValueToExcel, frmBuildGraph.RowCount, frmBuildGraph.ColumnCount) Then
                                    PieChart(PassingValueToExcel, e, frmBuildGraph.RowCount, frmBuildGraph.ColumnCount)
                                    clsInteractionInterface.ShowPreviewForDetailMode(tmpButton, e)
                                End If
                            End If
                        ElseIf strInteractionName.ToLower().Contains("bar graph") Then
                            If Not tmpGraphSkinAttribute Is Nothing Then
                                PassingValueToExcel = frmBuildGraph.ExcelCollection
                                ' Bar, stack, line and column graphs all share VerifyOtherGraph.
                                ' It requires every title and every data cell, with numeric data.
                                If VerifyOtherGraph(PassingValueToExcel, frmBuildGraph.RowCount, frmBuildGraph.ColumnCount) Then
                                    HorizontalBarChart(PassingValueToExcel, e, frmBuildGraph.RowCount, frmBuildGraph.ColumnCount)
                                    clsInteractionInterface.ShowPreviewForDetailMode(tmpButton, e)
                                End If
                            End If
                        ElseIf strInteractionName.ToLower().Contains("stack chart") Then
                            If Not tmpGraphSkinAttribute Is Nothing Then
                                PassingValueToExcel = frmBuildGraph.ExcelCollection
                                If VerifyOtherGraph(PassingValueToExcel, frmBuildGraph.RowCount, frmBuildGraph.ColumnCount) Then
                                    StackChart(PassingValueToExcel, e, frmBuildGraph.RowCount, frmBuildGraph.ColumnCount)
                                    clsInteractionInterface.ShowPreviewForDetailMode(tmpButton, e)
                                End If
                            End If
                        ElseIf strInteractionName.ToLower().Contains("line graph") Then
                            If Not tmpGraphSkinAttribute Is Nothing Then
                                PassingValueToExcel = frmBuildGraph.ExcelCollection
                                If VerifyOtherGraph(PassingValueToExcel, frmBuildGraph.RowCount, frmBuildGraph.ColumnCount) Then
                                    LineChart(PassingValueToExcel, e, frmBuildGraph.RowCount, frmBuildGraph.ColumnCount)
                                    clsInteractionInterface.ShowPreviewForDetailMode(tmpButton, e)
                                End If
                            End If
                        ElseIf strInteractionName.ToLower().Contains("column graph") Then
                            If Not tmpGraphSkinAttribute Is Nothing Then
                                PassingValueToExcel = frmBuildGraph.ExcelCollection
                                If VerifyOtherGraph(PassingValueToExcel, frmBuildGraph.RowCount, frmBuildGraph.ColumnCount) Then
                                    ' ColumnGraph already calls the preview twice on its own. The
                                    ' call after it refreshes the preview once more, this time for
                                    ' the clicked button.
                                    ColumnGraph(PassingValueToExcel, e, frmBuildGraph.RowCount, frmBuildGraph.ColumnCount)
                                    clsInteractionInterface.ShowPreviewForDetailMode(tmpButton, e)
                                End If
                            End If
                        End If
                    End If
                End If

                'Set value of Variable SavedImClose when an image saved or closed
                SavedImClose = "0"
            Catch ex As Exception
                ' SavedImClose is reset on the error path as well, so it reads "0" after any run
                ' that reaches the inner Try.
                SavedImClose = "0"
                LogException(ex, "Arrtibute.GraphControl_Clicked")
            End Try
        Catch ex As Exception
            ' Reached only by failures before the inner Try, such as Sender not being a Button or
            ' the Excel check throwing.
            LogException(ex, "Arrtibute.GraphControl_Clicked")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a 2x2 Short array from the first four child nodes of the matching Interaction
    ''' element. Returns Nothing if any step fails.
    ''' </summary>
    Private Function GetGraphLimits(ByVal InteractionName As String, ByVal GraphXMLPath As String) As Short(,)
        ' Bounds of (1, 1) give indexes 0 and 1 in each dimension, so the array holds four cells.
        Dim LimitCollection(1, 1) As Short
        Dim APPLICATION_DEFINITION_DOCUMENT As Xml.XmlDocument
        Try
            APPLICATION_DEFINITION_DOCUMENT = LoadXML(GraphXMLPath)
            ' Each line runs the same XPath query again. ChildNodes(i) is positional, so the
            ' limits must be the first four child nodes, each with text as its first child. A
            ' missing node, non-numeric text or a value outside -32768..32767 all throw and fall
            ' to the Catch. So does a name containing a single quote, because the quote ends the
            ' XPath literal early.
            LimitCollection(0, 0) = System.Convert.ToInt16(APPLICATION_DEFINITION_DOCUMENT.SelectSingleNode("Interactions/Interaction[@name='" & InteractionName & "']").ChildNodes(0).FirstChild.Value)
            LimitCollection(0, 1) = System.Convert.ToInt16(APPLICATION_DEFINITION_DOCUMENT.SelectSingleNode("Interactions/Interaction[@name='" & InteractionName & "']").ChildNodes(1).FirstChild.Value)
            LimitCollection(1, 0) = System.Convert.ToInt16(APPLICATION_DEFINITION_DOCUMENT.SelectSingleNode("Interactions/Interaction[@name='" & InteractionName & "']").ChildNodes(2).FirstChild.Value)
            LimitCollection(1, 1) = System.Convert.ToInt16(APPLICATION_DEFINITION_DOCUMENT.SelectSingleNode("Interactions/Interaction[@name='" & InteractionName & "']").ChildNodes(3).FirstChild.Value)

        Catch ex As Exception
            ' Callers treat Nothing as "no limits" and skip the form entirely.
            LimitCollection = Nothing
        Finally
            If Not APPLICATION_DEFINITION_DOCUMENT Is Nothing Then
                APPLICATION_DEFINITION_DOCUMENT = Nothing
            End If
        End Try
        Return LimitCollection
    End Function

    Private Sub ColumnGraph(ByVal lclGraphCollection As String(,), ByVal e As System.EventArgs, ByVal RowCount As Short, ByVal ColumCount As Short)
        '---------------------------------------------------------------------------------------------
        'Purpose:   Finds the Graph control in the property Pane and Clicks on it
        'Input:     lclGraphCollection as String(,)
        '           e as Event Arguments
        '           RowCount As Short
        '           ColumCount As Short
        'Return:    None
        '---------------------------------------------------------------------------------------------
        Dim pnlcontrols As Panel = Nothing
        Dim tmpButton As GraphButton
        Dim selectcontrol As Control
        Dim strText As String = String.Empty
        Dim strTemp As String = String.Empty
        Dim objASCIIEnc As New System.Text.ASCIIEncoding()

        ' Moves from the tree root to the first root node, then its first child, then that child's
        ' last child. This code is outside the Try, so a tree missing a level throws into the
        ' caller's Catch. tnAttributeNode keeps this node for the value pass further down.
        SelectedTreeNode = SelectedTreeNode.TreeView.Nodes(0)
        SelectedTreeNode = SelectedTreeNode.FirstNode.LastNode
        Dim tnAttributeNode As TreeNode
        tnAttributeNode = SelectedTreeNode
        Dim intCounter As Short = 1

        Try
            pnlcontrols = SelectedTreeNode.Tag
            ' selectControl here is the method-level selectcontrol, because VB names are
            ' case-insensitive. After the loop it still refers to the last control in the panel,
            ' and that control is later selected and passed to the preview.
            For Each selectControl In pnlcontrols.Controls
                ' The GraphButton found is kept in tmpButton. Its Text is read at the end, so a
                ' panel without one ends in a NullReferenceException and the outer Catch.
                If TypeOf (selectControl) Is GraphButton Then
                    tmpButton = CType(selectControl, GraphButton)
                    tmpButton.Focus()
                ElseIf TypeOf (selectControl) Is TextBox Then
                    selectControl = CType(selectControl, TextBox)
                    ' Number of categories takes RowCount, which counts data rows only. The verify
                    ' functions treat row 0 as titles, not data.
                    If selectControl.Name.ToLower().Contains("number of categories") Then
                        Dim NoOfColumn As Attribute = selectControl.Tag
                        If NoOfColumn IsNot Nothing Then
                            NoOfColumn.AttributeValue = RowCount
                            selectControl.Text = NoOfColumn.AttributeValue
                            selectControl.Select()
                        End If
                    ElseIf selectControl.Name.ToLower().Contains("column 1: title") Then
                        Dim ColumnTitle As Attribute = selectControl.Tag
                        If ColumnTitle IsNot Nothing Then

                            ColumnTitle.AttributeValue = lclGraphCollection(0, 1)
                            selectControl.Text = ColumnTitle.AttributeValue
                            selectControl.Select()
                        End If
                    ElseIf selectControl.Name.ToLower().Contains("column 2: title") Then
                        Dim ColumnTitle As Attribute = selectControl.Tag
                        If ColumnTitle IsNot Nothing Then
                            ' With ColumCount 3, titles 1 to 3 are filled. For titles 4 to 6 the
                            ' cell may be Nothing or outside the array; the null test and the
                            ' empty Catch skip them and leave those boxes unchanged.
                            Try
                                If lclGraphCollection(0, 2) IsNot Nothing Then
                                    ColumnTitle.AttributeValue = lclGraphCollection(0, 2)
                                    selectControl.Text = ColumnTitle.AttributeValue
                                    selectControl.Select()
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    ElseIf selectControl.Name.ToLower().Contains("column 3: title") Then
                        Dim ColumnTitle As Attribute = selectControl.Tag
                        If ColumnTitle IsNot Nothing Then
                            Try
                                If lclGraphCollection(0, 3) IsNot Nothing Then
                                    ColumnTitle.AttributeValue = lclGraphCollection(0, 3)
                                    selectControl.Text = ColumnTitle.AttributeValue
                                    selectControl.Select()
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    ElseIf selectControl.Name.ToLower().Contains("column 4: title") Then
                        Dim ColumnTitle As Attribute = selectControl.Tag
                        If ColumnTitle IsNot Nothing Then
                            Try
                                If lclGraphCollection(0, 4) IsNot Nothing Then
                                    ColumnTitle.AttributeValue = lclGraphCollection(0, 4)
                                    selectControl.Text = ColumnTitle.AttributeValue
                                    selectControl.Select()
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    ElseIf selectControl.Name.ToLower().Contains("column 5: title") Then
                        Dim ColumnTitle As Attribute = selectControl.Tag
                        If ColumnTitle IsNot Nothing Then
                            Try
                                If lclGraphCollection(0, 5) IsNot Nothing Then
                                    ColumnTitle.AttributeValue = lclGraphCollection(0, 5)
                                    selectControl.Text = ColumnTitle.AttributeValue
                                    selectControl.Select()
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    ElseIf selectControl.Name.ToLower().Contains("column 6: title") Then
                        Dim ColumnTitle As Attribute = selectControl.Tag
                        If ColumnTitle IsNot Nothing Then
                            Try
                                If lclGraphCollection(0, 6) IsNot Nothing Then
                                    ColumnTitle.AttributeValue = lclGraphCollection(0, 6)
                                    selectControl.Text = ColumnTitle.AttributeValue
                                    selectControl.Select()
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    End If
                ElseIf TypeOf (selectControl) Is ComboBox Then
                    ' Only a combo whose Attribute name contains NUMBER OF COLUMNS changes. Its
                    ' Tag must hold an Attribute, because AttributeName is read without a null
                    ' test. mcboComboBox is a shared field and keeps the last combo seen.
                    mcboComboBox = selectControl
                    Dim tmpAttribute As Attribute = mcboComboBox.Tag
                    If tmpAttribute.AttributeName.ToUpper().Contains("NUMBER OF COLUMNS") Then
                        tmpAttribute.AttributeValue = ColumCount
                        mcboComboBox.Text = tmpAttribute.AttributeValue
                        mcboComboBox.SelectedItem = tmpAttribute.AttributeValue
                        mcboComboBox.Focus()
                        mcboComboBox.Select()
                    End If
                ElseIf TypeOf (selectControl) Is LinkLabel Then
                    selectControl = CType(selectControl, LinkLabel)
                    selectControl.Focus()
                End If
            Next

            intCounter = 1
            ' Second pass: each child node of the top-level node is one category, matched to grid
            ' row intCounter starting at 1. The first child takes row 1, the second row 2. This
            ' read has no inner Try, so more child nodes than grid rows ends the method through
            ' the outer Catch.
            For Each tvnChildNode As TreeNode In SelectedTreeNode.Nodes
                Dim tmpPanelObject As Panel = tvnChildNode.Tag
                strText = lclGraphCollection(intCounter, 0)
                For Each ctrlChild As Control In tmpPanelObject.Controls
                    ' Only the first RichTextControl in each panel is filled. Clear runs first, so
                    ' the category text replaces any earlier content and formatting.
                    If TypeOf (ctrlChild) Is RichTextControl Then
                        mrchTxtboxControl = ctrlChild
                        mrchTxtboxControl.rchTextBox.Clear()

                        mrchTxtboxControl.rchTextBox.Text = strText
                        Dim oAttribute As Attribute = mrchTxtboxControl.Tag
                        Dim strHtmlText As String = Utils.GetHTMLTags(mrchTxtboxControl, mblnHyperlinkEnabled)
                        ' The stored value holds the text twice: the HTML from Utils.GetHTMLTags,
                        ' then the $$RAPTIVITY_RTF$$ marker, then the RTF as Base64 of its ASCII
                        ' bytes. mstrAttrvalue is a shared field and keeps this value until the
                        ' button text overwrites it at the end.
                        Dim strRTFText As String = System.Convert.ToBase64String(objASCIIEnc.GetBytes(mrchTxtboxControl.rchTextBox.Rtf))
                        mstrAttrvalue = strHtmlText & "$$RAPTIVITY_RTF$$" & strRTFText
                        oAttribute.AttributeValue = mstrAttrvalue
                        mrchTxtboxControl.Select()
                        Exit For
                    End If
                Next
                ' In each grandchild panel of a category, the first TextBox named with "number of
                ' column" gets ColumCount. Exit For leaves only that panel's control loop, so
                ' every grandchild node is still visited.
                For Each tvnInnerChildNode As TreeNode In tvnChildNode.Nodes
                    Dim tmpInnerPanelObject As Panel = tvnInnerChildNode.Tag
                    For Each ctrlInner As Control In tmpInnerPanelObject.Controls
                        If TypeOf (ctrlInner) Is TextBox Then
                            If ctrlInner.Name.ToLower().Contains("number of column") Then
                                Dim NoOfColumn As Attribute = ctrlInner.Tag
                                If NoOfColumn IsNot Nothing Then
                                    NoOfColumn.AttributeValue = ColumCount
                                    ctrlInner.Text = NoOfColumn.AttributeValue
                                    ctrlInner.Focus()
                                    ctrlInner.Select()
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                Next
                intCounter = intCounter + 1
            Next
            ' Repaints the tree after the text changes. The preview call below is wrapped so that
            ' a preview error does not stop the value pass.
            SelectedTreeNode.TreeView.Refresh()
            'refresh which updates all controls of the property panel
            pnlcontrols = SelectedTreeNode.Tag
            selectControl.Select()
            Try
                clsInteractionInterface.ShowPreviewForDetailMode(selectControl, e)
            Catch ex As Exception

            End Try

            intCounter = 1
            ' Third pass: the depth runs attribute node, then category, then second-level node,
            ' then value panels. Within each second-level node, the TextBoxes named with "value"
            ' take columns 1, 2, 3 and so on of the category's row, in the order met. For the
            ' second category with three series, the boxes get (2,1), (2,2) and (2,3).
            For Each TreenodeLevel1 As TreeNode In tnAttributeNode.Nodes
                For Each tvnInnerChildNode As TreeNode In TreenodeLevel1.Nodes
                    ' The column index restarts at 1 for every second-level node. When an index
                    ' passes the row's last column, the empty Catch skips the box and the index
                    ' does not advance.
                    Dim intSubChildCount As Object = 1
                    For Each tvnInnerInnerChildNode As TreeNode In tvnInnerChildNode.Nodes
                        Dim tmpInnerInnerPanelObject As Panel = tvnInnerInnerChildNode.Tag
                        For Each ctrlValue As Control In tmpInnerInnerPanelObject.Controls
                            If TypeOf (ctrlValue) Is TextBox Then
                                If ctrlValue.Name.ToLower().Contains("value") Then
                                    Dim PercentageValue As Attribute = ctrlValue.Tag
                                    If PercentageValue IsNot Nothing Then
                                        Try
                                            PercentageValue.AttributeValue = lclGraphCollection(intCounter, intSubChildCount)
                                            ctrlValue.Text = PercentageValue.AttributeValue
                                            ctrlValue.Focus()
                                            ctrlValue.Select()
                                            intSubChildCount += 1
                                        Catch ex As Exception

                                        End Try

                                    End If

                                End If
                            End If
                        Next
                    Next
                Next
                ' This pass and the label pass iterate the same nodes in the same order. So
                ' category n's text and its values both come from row n.
                intCounter += 1

            Next
            ' mstrAttrvalue ends as the graph button's text. The node is found again the same way
            ' as at the start, leaving SelectedTreeNode on the top-level node for later code.
            mstrAttrvalue = tmpButton.Text
            SelectedTreeNode = SelectedTreeNode.TreeView.Nodes(0)
            SelectedTreeNode = SelectedTreeNode.FirstNode.LastNode
            Try
                clsInteractionInterface.ShowPreviewForDetailMode(selectControl, e)
            Catch ex As Exception
            End Try
        Catch ex As Exception
            LogException(ex, "ColumnGraph")
        End Try
    End Sub

    ''' <summary>
    ''' No return type is declared, so this returns Object: True or False on the checked paths, or
    ''' Nothing after a logged exception. The caller's If converts Nothing to False.
    ''' </summary>
    Public Function VerifyBubbleGraph(ByVal attributeValues As String(,), ByVal RC As Integer, ByVal CC As Integer)
        '---------------------------------------------------------------------------------------------
        'Purpose:   Checks the validation for Bubble Graph
        'Input:     attributeValues as String(,)
        '           RC as Integer
        '           CC as Integer
        'Return:    Object
        '---------------------------------------------------------------------------------------------
        Dim intColumnCount As Integer
        Dim intRowCount As Integer
        Dim strMessage As String = String.Empty
        Dim intNumber As Integer = 0
        Dim dblNumDouble As Double = 0
        Try
            ' Needs exactly two value columns (CC = 2) and at least one row; for example, CC = 3
            ' gives message 256. Or evaluates both tests, which is harmless here.
            If CC <> 2 Or RC < 1 Then
                strMessage = Utils.GetString(256)
                MessageBox.Show(strMessage, Utils.GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            Else
                ' Row 0 (titles) is not checked. Rows 1..RC and columns 0..CC are checked,
                ' inclusive, which means three columns per row.
                For intRowCount = 1 To RC
                    For intColumnCount = 0 To CC
                        If intColumnCount = 0 Then
                            If String.IsNullOrEmpty(attributeValues(intRowCount, intColumnCount)) Then
                                strMessage = Utils.GetString(239)

                                MessageBox.Show(strMessage, Utils.GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return (False)
                            End If
                        End If

                        If intColumnCount = 1 Then
                            Dim strvalue As String = attributeValues(intRowCount, intColumnCount)
                            ' Column 1 must parse as a Double in the current culture, and its
                            ' default string form must be at most 10 characters. 12345.6789 (10
                            ' characters) passes; 12345.67891 (11) fails. "007" parses to 7 and
                            ' counts as 1 character.
                            If Double.TryParse(strvalue, dblNumDouble) = False Or dblNumDouble.ToString().Length > 10 Then
                                strMessage = Utils.GetString(241)
                                MessageBox.Show(strMessage, Utils.GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return False
                            End If
                        End If

                        If intColumnCount = 2 Then
                            Dim strvalue As String = attributeValues(intRowCount, intColumnCount)
                            ' Column 2 must be a whole number from 0 to 999999, so 1000000 fails
                            ' on length. When TryParse fails, intNumber is 0, so the extra Or
                            ' tests add nothing.
                            If Integer.TryParse(strvalue, intNumber) = False Or intNumber < 0 Or intNumber.ToString().Length > 6 Then
                                strMessage = Utils.GetString(240)
                                MessageBox.Show(strMessage, Utils.GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return False

                            End If
                        End If
                    Next

                Next
                Return True
            End If
        Catch ex As Exception
            LogException(ex, "VerifyBubbleGraph")
        End Try
    End Function

    ''' <summary>
    ''' Returns Object like VerifyBubbleGraph. Unlike the other two verify functions, this one
    ''' checks row 0, so every column title must be filled; only the corner cell (0,0) may be empty.
    ''' </summary>
    Public Function VerifyOtherGraph(ByVal attributeValues As String(,), ByVal RC As Integer, ByVal CC As Integer)
        '---------------------------------------------------------------------------------------------
        'Purpose:   Checks the validation for Bar, Stack, Line and Column Graph
        'Input:     attributeValues as String(,)
        '           RC as Integer
        '           CC as Integer
        'Return:    Object
        '---------------------------------------------------------------------------------------------
        Dim intColumnCount As Integer
        Dim intRowCount As Integer
        Dim strMessage As String = String.Empty
        Dim intNumber As Double = 0
        Try
            ' At least one data column and one data row are needed.
            If CC < 1 Or RC < 1 Then
                strMessage = Utils.GetString(256)
                MessageBox.Show(strMessage, Utils.GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            Else
                ' Both loops are inclusive of 0, so a 3-row, 2-column grid checks 4 x 3 = 12
                ' cells.
                For intRowCount = 0 To RC
                    For intColumnCount = 0 To CC
                        If String.IsNullOrEmpty(attributeValues(intRowCount, intColumnCount)) = True And (intRowCount <> 0 Or intColumnCount <> 0) Then
                            strMessage = Utils.GetString(239)
                            MessageBox.Show(strMessage, Utils.GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return (False)
                        End If
                        If intRowCount <> 0 And intColumnCount <> 0 Then
                            Dim strvalue As String = attributeValues(intRowCount, intColumnCount)
                            ' intNumber is a Double here. Each data cell must parse, and its
                            ' default string form must be at most 10 characters. -1234567.5 is
                            ' exactly 10 and passes; 0.12345678901 is 13 and fails. A value
                            ' printed in exponent form, such as 1E+15, is short enough to pass.
                            If Double.TryParse(strvalue, intNumber) = False Or intNumber.ToString().Length > 10 Then
                                strMessage = Utils.GetString(242)
                                MessageBox.Show(strMessage, Utils.GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return False

                            End If
                        End If
                    Next

                Next
                Return True
            End If
        Catch ex As Exception
            LogException(ex, "VerifyOtherGraph")
        End Try
    End Function

    ''' <summary>
    ''' Declared As Boolean, so a logged exception returns the default, False.
    ''' </summary>
    Private Function VerifyPIEGraph(ByVal attributeValues As String(,), ByVal RC As Integer, ByVal CC As Integer) As Boolean
        '---------------------------------------------------------------------------------------------
        'Purpose:   Checks the validation for Pie Graph
        'Input:     attributeValues as String(,)
        '           RC as Integer
        '           CC as Integer
        'Return:    Boolean
        '---------------------------------------------------------------------------------------------
        Dim intColumnCount As Integer
        Dim intRowCount As Integer
        Dim intNumber As Integer = 0
        Dim strMessage As String = String.Empty
        Try
            ' Pie data needs exactly one value column and at least one row.
            If CC <> 1 Or RC < 1 Then
                strMessage = Utils.GetString(256)
                MessageBox.Show(strMessage, Utils.GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            Else
                For intRowCount = 1 To RC
                    For intColumnCount = 0 To CC
                        If intColumnCount = 0 Then
                            If String.IsNullOrEmpty(attributeValues(intRowCount, intColumnCount)) = True Then
                                strMessage = Utils.GetString(239)
                                MessageBox.Show(strMessage, Utils.GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return (False)
                            End If
                        End If
                        If intColumnCount = 1 Then
                            Dim strvalue As String = attributeValues(intRowCount, intColumnCount)
                            ' Each value must be a whole number from 0 to 999999, the same rule as
                            ' bubble column 2; "-5" or "2.5" fail.
                            If Integer.TryParse(strvalue, intNumber) = False Or intNumber < 0 Or intNumber.ToString().Length > 6 Then
                                strMessage = Utils.GetString(240)
                                MessageBox.Show(strMessage, Utils.GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return False

                            End If
                        End If
                    Next

                Next
                Return True
            End If
        Catch ex As Exception
            LogException(ex, "VerifyPIEGraph")
        End Try
    End Function

#End Region


End Class
