' Fills the chart editor tree from a two-dimensional string grid for a bubble, pie or horizontal
' bar chart. Each routine moves SelectedTreeNode to the last child of the first child of the
' tree's root and writes the grid's sizes into that node's panel. It then walks the node's
' children and writes grid cells into the Attribute objects held in each control's Tag, echoing
' every stored value back into the control's text. Row 0 is a header row: bubble and pie data
' start at row 1, and the bar routine reads bar titles from row 0. ShowPreviewForDetailMode is
' called after the writes, and its exceptions are swallowed so the rest of the work still runs.
Imports REngineInteractionManager
Imports REnginePublisher
Imports System.Text
Imports RaptivityButton
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports REngineChabby
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop.Word

Partial Public Class Attribute


#Region "Declarations"

    ''' <summary>
    ''' Copies a bubble grid into the tree: child node j, counting from 1, gets column 0 in its
    ''' "X-axis" box, column 1 in "Y-axis" and column 2 in "Size". RowCount goes into every
    ''' Attribute-tagged TextBox on the parent panel. ColumCount is not read.
    ''' </summary>
    Private Sub BubbleChart(ByVal lclGraphCollection(,) As String, ByVal e As EventArgs, ByVal RowCount As Int16, ByVal ColumCount As Int16)
        Dim lclpanel As System.Windows.Forms.Panel = Nothing
        Dim lclControl As System.Windows.Forms.Control
        Dim j As Int16
        Dim lclGraphButton As GraphButton
        Dim lclTreeNodeItem As TreeNode
        Dim lclSubTreeNodeItem As TreeNode
        Dim lclSummarizationText As String = String.Empty
        Dim lclObjectiveLabels As String = String.Empty
        Dim lclWLOSText As String = String.Empty
        ' j starts at 1 so grid row 0, the header, is skipped, and the first child node pairs with
        ' row 1.
        j = 1
        SelectedTreeNode.TreeView.Refresh()
        ' The path root, then first child, then that child's last child must exist, and these
        ' lines run before the Try. A failure here goes to the caller instead of being logged.
        SelectedTreeNode = SelectedTreeNode.TreeView.Nodes(0)
        SelectedTreeNode = SelectedTreeNode.FirstNode.LastNode
        lclTreeNodeItem = SelectedTreeNode
        ' Expanding the node makes its child nodes visible in the tree while they are filled.
        SelectedTreeNode.Expand()
        Try

            ' A tree node's Tag holds the Panel of editing controls for that node. If the Tag has
            ' another type, DirectCast throws and the outer Catch logs it under "BubbleChart".
            lclpanel = DirectCast(SelectedTreeNode.Tag, System.Windows.Forms.Panel)
            For Each lclControl In lclpanel.Controls
                If TypeOf lclControl Is System.Windows.Forms.TextBox Then
                    lclControl = DirectCast(lclControl, System.Windows.Forms.TextBox)
                    Dim lclattribute As Attribute
                    lclattribute = CType(lclControl.Tag, Attribute)

                    ' A TextBox's Tag holds its Attribute. The value is stored in the Attribute
                    ' first and then copied to Text, so the box shows exactly what was stored.
                    If lclattribute IsNot Nothing Then
                        lclControl.Focus()
                        lclControl.Select()
                        ' Every Attribute-tagged TextBox on the parent panel receives the row
                        ' count, not just one named box.
                        lclattribute.AttributeValue = CStr(RowCount)
                        lclControl.Text = lclattribute.AttributeValue
                        Try
                            ' The preview refreshes for each count box. Errors are ignored so the
                            ' remaining controls are still processed.
                            Me.clsInteractionInterface.ShowPreviewForDetailMode(lclControl, e)
                        Catch ex As Exception
                        End Try
                    End If
                ElseIf TypeOf lclControl Is GraphButton Then
                    ' Only the last GraphButton on the panel is kept. Its text is copied to
                    ' mstrAttrvalue after the children are filled.
                    lclGraphButton = DirectCast(lclControl, GraphButton)
                    lclGraphButton.Focus()
                End If
            Next
            ' First pass only focuses and selects the axis and size boxes in each child, including
            ' boxes nested one level inside a GroupBox. No values are written in this pass.
            For Each lclTreeNode As TreeNode In lclTreeNodeItem.Nodes
                If lclTreeNode IsNot Nothing Then
                    lclpanel = DirectCast(lclTreeNode.Tag, System.Windows.Forms.Panel)
                    For Each lclNodeControl As System.Windows.Forms.Control In lclpanel.Controls
                        If TypeOf lclNodeControl Is System.Windows.Forms.TextBox Then
                            ' Contains is case-sensitive here, so a name such as "Bubble X-axis"
                            ' matches but "x-axis" does not.
                            If lclNodeControl.Name.Contains("X-axis") Then
                                lclNodeControl.Focus()
                                lclNodeControl.Select()
                            ElseIf lclNodeControl.Name.Contains("Y-axis") Then
                                lclNodeControl.Focus()
                                lclNodeControl.Select()
                            ElseIf lclNodeControl.Name.Contains("Size") Then
                                lclNodeControl.Focus()
                                lclNodeControl.Select()
                            End If
                        ElseIf TypeOf lclNodeControl Is System.Windows.Forms.GroupBox Then
                            For Each lclControlSub As System.Windows.Forms.Control In lclNodeControl.Controls
                                If TypeOf lclControlSub Is System.Windows.Forms.TextBox Then

                                    If lclControlSub.Name.Contains("X-axis") Then
                                        lclControlSub.Focus()
                                        lclControlSub.Select()
                                    ElseIf lclControlSub.Name.Contains("Y-axis") Then
                                        lclControlSub.Focus()
                                        lclControlSub.Select()
                                    ElseIf lclControlSub.Name.Contains("Size") Then
                                        lclControlSub.Focus()
                                        lclControlSub.Select()
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If
            Next
            ' Second pass writes the values, but only to TextBoxes placed directly on each child
            ' panel. Boxes inside a GroupBox are left unchanged. If there are more children than
            ' grid rows, the index throws, the remaining children are skipped, and the error is
            ' logged.
            For Each lclSubTreeNodeItem In lclTreeNodeItem.Nodes
                lclpanel = DirectCast(lclSubTreeNodeItem.Tag, System.Windows.Forms.Panel)
                ' Example: if row 1 holds "10", "20" and "5", the first child gets X-axis 10,
                ' Y-axis 20 and Size 5.
                lclSummarizationText = lclGraphCollection(j, 0)
                lclObjectiveLabels = lclGraphCollection(j, 1)
                lclWLOSText = lclGraphCollection(j, 2)
                For Each lclFieldControl As System.Windows.Forms.Control In lclpanel.Controls
                    If TypeOf lclFieldControl Is System.Windows.Forms.TextBox Then
                        If lclFieldControl.Name.Contains("X-axis") Then
                            Dim lclattribute As Attribute
                            lclattribute = CType(lclFieldControl.Tag, Attribute)
                            If lclattribute IsNot Nothing Then
                                lclFieldControl.Focus()
                                lclFieldControl.Select()
                                lclattribute.AttributeValue = lclSummarizationText
                                lclFieldControl.Text = lclattribute.AttributeValue
                            End If
                        ElseIf lclFieldControl.Name.Contains("Y-axis") Then
                            Dim lclattribute As Attribute
                            lclattribute = CType(lclFieldControl.Tag, Attribute)
                            If lclattribute IsNot Nothing Then
                                lclFieldControl.Focus()
                                lclFieldControl.Select()
                                lclattribute.AttributeValue = lclObjectiveLabels
                                lclFieldControl.Text = lclattribute.AttributeValue
                            End If

                        ElseIf lclFieldControl.Name.Contains("Size") Then
                            Dim lclattribute As Attribute
                            lclattribute = CType(lclFieldControl.Tag, Attribute)
                            If lclattribute IsNot Nothing Then
                                lclFieldControl.Focus()
                                lclFieldControl.Select()
                                lclattribute.AttributeValue = lclWLOSText
                                lclFieldControl.Text = lclattribute.AttributeValue
                            End If
                        End If
                    End If
                Next
                ' j is Int16, so it advances once per child node and overflows past 32767.
                j = j + 1
            Next
            ' mstrAttrvalue is left holding the graph button's text once all the fields are
            ' written.
            mstrAttrvalue = lclGraphButton.Text

            ' Both the field and the TreeView selection return to the chart's parent node.
            SelectedTreeNode = lclTreeNodeItem
            SelectedTreeNode.TreeView.SelectedNode = lclTreeNodeItem
            Try
                lclGraphButton.Focus()
                lclGraphButton.Select()
                lclGraphButton.Refresh()
                ' lclControl still refers to the last control visited by the loop over the parent
                ' panel, because that loop variable is declared outside the loop.
                Me.clsInteractionInterface.ShowPreviewForDetailMode(lclControl, e)
            Catch ex As Exception
            End Try

        Catch ex As Exception
            ' Any other failure in the routine is logged under the name "BubbleChart".
            Utils.LogException(ex, "BubbleChart")
        End Try
    End Sub
    ''' <summary>
    ''' Copies a pie grid into the tree: child node j, counting from 1, gets column 0 as the
    ''' "Segment Title" rich text and column 1 as "Value". RowCount goes to every Attribute-tagged
    ''' TextBox on the parent panel. ColumCount is not read.
    ''' </summary>
    Private Sub PieChart(ByVal lclGraphCollection(,) As String, ByVal e As EventArgs, ByVal RowCount As Int16, ByVal ColumCount As Int16)

        Dim lclpanel As System.Windows.Forms.Panel = Nothing
        Dim lclControl As System.Windows.Forms.Control
        Dim j As Int16
        Dim lclGraphButton As GraphButton
        Dim lclSegmentTitle As String = String.Empty
        Dim lclValue As String = String.Empty
        j = 1
        Dim lclTreeNodeItem As TreeNode
        Dim lclSubTreeNodeItem As TreeNode
        ' ASCIIEncoding turns any character outside 7-bit ASCII into '?'. The RTF text must be
        ' ASCII for the bytes to match it.
        Dim lclASCIIEncoding As System.Text.ASCIIEncoding = New System.Text.ASCIIEncoding
        ' The TreeView is selected before the path is followed. Unlike the bubble routine, the
        ' node is not expanded.
        SelectedTreeNode.TreeView.Select()
        SelectedTreeNode.TreeView.Refresh()
        SelectedTreeNode = (SelectedTreeNode.TreeView.Nodes(0))
        SelectedTreeNode = SelectedTreeNode.FirstNode.LastNode

        lclTreeNodeItem = SelectedTreeNode
        Try
            lclpanel = DirectCast(lclTreeNodeItem.Tag, System.Windows.Forms.Panel)
            For Each lclControl In lclpanel.Controls


                If TypeOf lclControl Is System.Windows.Forms.TextBox Then
                    lclControl = DirectCast(lclControl, System.Windows.Forms.TextBox)
                    Dim lclattribute As Attribute
                    lclattribute = CType(lclControl.Tag, Attribute)
                    If lclattribute IsNot Nothing Then
                        ' Here the count is written without focusing the box first. The box is
                        ' only selected afterwards.
                        lclattribute.AttributeValue = CStr(RowCount)
                        lclControl.Text = lclattribute.AttributeValue
                        lclControl.Select()
                    End If

                ElseIf TypeOf lclControl Is GraphButton Then
                    lclGraphButton = DirectCast(lclControl, GraphButton)
                    lclGraphButton.Focus()
                End If

            Next

            ' First pass only selects the segment title and value controls in each child. The
            ' field mrchTxtboxControl is left pointing at the last title control found.
            For Each lclSubTreeNodeItem In lclTreeNodeItem.Nodes
                If lclSubTreeNodeItem IsNot Nothing Then
                    Dim lclPieChart As System.Windows.Forms.GroupBox
                    lclpanel = DirectCast(lclSubTreeNodeItem.Tag, System.Windows.Forms.Panel)
                    lclPieChart = TryCast(lclpanel.Controls(0), System.Windows.Forms.GroupBox)

                    For Each lclNodeControl As System.Windows.Forms.Control In lclpanel.Controls

                        If TypeOf lclNodeControl Is RichTextControl Then

                            If lclNodeControl.Name.Contains("Segment Title") Then

                                mrchTxtboxControl = DirectCast(lclNodeControl, RichTextControl)
                                mrchTxtboxControl.Select()
                            End If

                        ElseIf TypeOf lclNodeControl Is System.Windows.Forms.TextBox Then
                            If lclNodeControl.Name.Contains("Value") Then
                                lclNodeControl.Select()
                            End If
                        End If
                    Next
                End If
            Next

            ' Second pass: j advances only for child nodes that are not Nothing. A skipped node
            ' therefore does not use up a grid row.
            For Each lclSubTreeNodeItem In lclTreeNodeItem.Nodes
                If lclSubTreeNodeItem IsNot Nothing Then
                    lclpanel = DirectCast(lclSubTreeNodeItem.Tag, System.Windows.Forms.Panel)

                    lclSegmentTitle = lclGraphCollection(j, 0)
                    lclValue = lclGraphCollection(j, 1)
                    For Each lclNodeControl As System.Windows.Forms.Control In lclpanel.Controls

                        If TypeOf lclNodeControl Is RichTextControl Then

                            If lclNodeControl.Name.Contains("Segment Title") Then

                                mrchTxtboxControl = DirectCast(lclNodeControl, RichTextControl)
                                ' Setting plain Text on the inner rich text box replaces any
                                ' existing formatting. The Rtf read back below describes only this
                                ' new text.
                                mrchTxtboxControl.rchTextBox.Text = lclSegmentTitle

                                Dim lclAttribute As Attribute = CType(mrchTxtboxControl.Tag, Attribute)
                                If lclAttribute IsNot Nothing Then

                                    ' The stored value is the HTML tags from GetHTMLTags, then the
                                    ' literal marker, then the RTF encoded as base64. For example,
                                    ' tags TAGS and base64 B64 give TAGS, then the marker, then
                                    ' B64, with no spaces.
                                    Dim lclTags = GetHTMLTags(mrchTxtboxControl, mblnHyperlinkEnabled)
                                    Dim lclRTFString = Convert.ToBase64String(lclASCIIEncoding.GetBytes(mrchTxtboxControl.rchTextBox.Rtf))
                                    ' mstrAttrvalue is a shared field. After this loop it holds
                                    ' the last segment's encoded value, until it is overwritten
                                    ' with the button text.
                                    mstrAttrvalue = lclTags + "$$RAPTIVITY_RTF$$" + lclRTFString
                                    lclAttribute.AttributeValue = mstrAttrvalue
                                    mrchTxtboxControl.Select()
                                End If
                            End If
                        ElseIf TypeOf lclNodeControl Is System.Windows.Forms.TextBox Then
                            If lclNodeControl.Name.Contains("Value") Then
                                Dim lclattribute As Attribute
                                lclattribute = CType(lclNodeControl.Tag, Attribute)
                                If lclattribute IsNot Nothing Then
                                    ' The value cell is stored as given, with no number check. An
                                    ' empty or Nothing cell simply clears the field.
                                    lclattribute.AttributeValue = lclValue
                                    lclNodeControl.Text = lclattribute.AttributeValue
                                    lclNodeControl.Select()
                                End If

                            End If
                        End If
                    Next
                    j = j + 1
                End If

            Next
            ' As in the bubble routine, the graph button's text becomes mstrAttrvalue once every
            ' segment is written.
            mstrAttrvalue = lclGraphButton.Text
            ' The routine moves back to the same parent node and re-selects the TreeView before
            ' refreshing the preview.
            SelectedTreeNode = SelectedTreeNode.TreeView.Nodes(0)
            SelectedTreeNode = SelectedTreeNode.FirstNode.LastNode
            SelectedTreeNode.TreeView.Select()
            Try
                Me.clsInteractionInterface.ShowPreviewForDetailMode(lclControl, e)
            Catch ex As Exception

            End Try
        Catch ex As Exception
            ' Unlike the other two routines, errors are shown to the user in a message box with
            ' the stack trace instead of being logged.
            MessageBox.Show("PieChart " + ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Copies a bar grid into a three-level tree. The parent panel gets RowCount as the category
    ''' count, ColumCount as the bar count, and row 0, columns 1 to 6, as bar titles. Category node
    ''' k gets column 0 of row k as its label. Its value boxes get columns 1 onward of row k.
    ''' </summary>
    Private Sub HorizontalBarChart(ByVal lclGraphCollection(,) As String, ByVal e As EventArgs, ByVal RowCount As Int16, ByVal ColumCount As Int16)

        Dim lclpanel As System.Windows.Forms.Panel = Nothing
        Dim lclControl As System.Windows.Forms.Control
        Dim j As Int16
        Dim lclGraphButton As GraphButton
        Dim lclTreeNodeItem As TreeNode
        Dim lclSummarizationText As String = String.Empty
        Dim lclObjectiveLabels As String = String.Empty
        Dim lclASCIIEncoding As System.Text.ASCIIEncoding = New System.Text.ASCIIEncoding
        SelectedTreeNode = SelectedTreeNode.TreeView.Nodes(0)
        SelectedTreeNode = SelectedTreeNode.FirstNode.LastNode
        lclTreeNodeItem = SelectedTreeNode
        Try
            j = 1

            lclpanel = DirectCast(SelectedTreeNode.Tag, System.Windows.Forms.Panel)
            ' The parent panel's controls are matched by lowercase name. Count and title boxes are
            ' TextBoxes, and the bar count is a ComboBox matched by its Attribute's name.
            For Each lclControl In lclpanel.Controls

                If TypeOf lclControl Is GraphButton Then
                    lclGraphButton = DirectCast(lclControl, GraphButton)
                    lclGraphButton.Focus()
                ElseIf TypeOf lclControl Is System.Windows.Forms.TextBox Then
                    lclControl = DirectCast(lclControl, System.Windows.Forms.TextBox)
                    ' Lowercasing the name makes the match case-insensitive, so "Number Of
                    ' Categories" also matches.
                    If lclControl.Name.ToLower.Contains("number of categories") Then
                        Dim lclattribute As Attribute
                        lclattribute = CType(lclControl.Tag, Attribute)
                        If lclattribute IsNot Nothing Then
                            lclattribute.AttributeValue = CStr(RowCount)
                            lclControl.Text = lclattribute.AttributeValue
                            lclControl.Select()
                        End If
                    ElseIf lclControl.Name.ToLower.Contains("bar 1: title") Then
                        Dim lclattribute As Attribute
                        lclattribute = CType(lclControl.Tag, Attribute)
                        If Not lclattribute Is Nothing Then
                            ' The bar 1 title is read without a guard. A grid with only one column
                            ' throws here, and the outer Catch logs the error and stops the
                            ' routine.
                            lclattribute.AttributeValue = lclGraphCollection(0, 1)
                            lclControl.Text = lclattribute.AttributeValue
                            lclControl.Select()
                        End If
                    ElseIf lclControl.Name.ToLower.Contains("bar 2: title") Then
                        Dim lclattribute As Attribute
                        lclattribute = CType(lclControl.Tag, Attribute)
                        If Not lclattribute Is Nothing Then
                            Try
                                ' For bars 2 to 6, a Nothing cell leaves the title unchanged, and
                                ' an index past the grid's width is swallowed. Example: with
                                ' columns 0 to 3, bars 4 to 6 keep their old titles.
                                If Not lclGraphCollection(0, 2) Is Nothing Then
                                    lclattribute.AttributeValue = lclGraphCollection(0, 2)
                                    lclControl.Text = lclattribute.AttributeValue
                                    lclControl.Select()
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    ElseIf lclControl.Name.ToLower.Contains("bar 3: title") Then
                        Dim lclattribute As Attribute
                        lclattribute = CType(lclControl.Tag, Attribute)
                        If Not lclattribute Is Nothing Then
                            Try
                                If Not lclGraphCollection(0, 3) Is Nothing Then
                                    lclattribute.AttributeValue = lclGraphCollection(0, 3)
                                    lclControl.Text = lclattribute.AttributeValue
                                    lclControl.Select()
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    ElseIf lclControl.Name.ToLower.Contains("bar 4: title") Then
                        Dim lclattribute As Attribute
                        lclattribute = CType(lclControl.Tag, Attribute)
                        If Not lclattribute Is Nothing Then
                            Try
                                If Not lclGraphCollection(0, 4) Is Nothing Then
                                    lclattribute.AttributeValue = lclGraphCollection(0, 4)
                                    lclControl.Text = lclattribute.AttributeValue
                                    lclControl.Select()
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    ElseIf lclControl.Name.ToLower.Contains("bar 5: title") Then
                        Dim lclattribute As Attribute
                        lclattribute = CType(lclControl.Tag, Attribute)
                        If Not lclattribute Is Nothing Then
                            Try
                                If Not lclGraphCollection(0, 5) Is Nothing Then
                                    lclattribute.AttributeValue = lclGraphCollection(0, 5)
                                    lclControl.Text = lclattribute.AttributeValue
                                    lclControl.Select()
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    ElseIf lclControl.Name.ToLower.Contains("bar 6: title") Then
                        Dim lclattribute As Attribute
                        lclattribute = CType(lclControl.Tag, Attribute)
                        If Not lclattribute Is Nothing Then
                            Try
                                If Not lclGraphCollection(0, 6) Is Nothing Then
                                    lclattribute.AttributeValue = lclGraphCollection(0, 6)
                                    lclControl.Text = lclattribute.AttributeValue
                                    lclControl.Select()
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                ElseIf TypeOf lclControl Is System.Windows.Forms.ComboBox Then
                    mcboComboBox = DirectCast(lclControl, System.Windows.Forms.ComboBox)
                    Dim lclattribute As Attribute
                    lclattribute = CType(mcboComboBox.Tag, Attribute)
                    ' This box is matched by its Attribute's name in uppercase, not by the
                    ' control's name as the TextBoxes are.
                    If lclattribute.AttributeName.ToUpper.Contains("NUMBER OF BARS") Then
                        lclattribute.AttributeValue = CStr(ColumCount)
                        mcboComboBox.Text = lclattribute.AttributeValue
                        ' Both Text and SelectedItem are given the bar count as a string.
                        ' SelectedItem only changes if the list holds an item equal to that
                        ' string.
                        mcboComboBox.SelectedItem = lclattribute.AttributeValue
                        mcboComboBox.Focus()
                        mcboComboBox.Select()
                    End If
                ElseIf TypeOf lclControl Is System.Windows.Forms.LinkLabel Then
                    lclControl = DirectCast(lclControl, System.Windows.Forms.LinkLabel)
                    lclControl.Focus()
                End If
            Next

            ' k numbers the category nodes from 1, pairing each with grid row k.
            Dim k As Int16 = 1
            For Each lclSubTreeNodeItem As TreeNode In SelectedTreeNode.Nodes
                lclpanel = DirectCast(lclSubTreeNodeItem.Tag, System.Windows.Forms.Panel)
                lclSummarizationText = lclGraphCollection(k, 0)
                ' Only the first RichTextControl on a category panel is written, and Exit For
                ' stops the scan there. It uses the same tags, marker and base64 RTF encoding as
                ' the pie segment titles.
                For Each lclNodeControl As System.Windows.Forms.Control In lclpanel.Controls
                    If TypeOf lclNodeControl Is RichTextControl Then
                        mrchTxtboxControl = DirectCast(lclNodeControl, RichTextControl)
                        mrchTxtboxControl.rchTextBox.Text = lclSummarizationText
                        Dim lclAttribute As Attribute = CType(mrchTxtboxControl.Tag, Attribute)
                        Dim lclTags = GetHTMLTags(mrchTxtboxControl, mblnHyperlinkEnabled)
                        Dim lclRTFString = Convert.ToBase64String(lclASCIIEncoding.GetBytes(mrchTxtboxControl.rchTextBox.Rtf))
                        mstrAttrvalue = lclTags + "$$RAPTIVITY_RTF$$" + lclRTFString
                        lclAttribute.AttributeValue = mstrAttrvalue
                        mrchTxtboxControl.Select()
                        Exit For
                    End If
                Next


                ' For each child of a category, the first Attribute-tagged "number of bar" box
                ' gets ColumCount. Exit For leaves only the control loop, so every child node is
                ' still visited.
                For Each lclChildTreeNode As TreeNode In lclSubTreeNodeItem.Nodes
                    lclpanel = DirectCast(lclChildTreeNode.Tag, System.Windows.Forms.Panel)
                    For Each lclChildControl As System.Windows.Forms.Control In lclpanel.Controls
                        If TypeOf lclChildControl Is System.Windows.Forms.TextBox Then
                            If lclChildControl.Name.ToLower.Contains("number of bar") Then
                                Dim lclTreeAattribute As Attribute
                                lclTreeAattribute = CType(lclChildControl.Tag, Attribute)
                                If Not lclTreeAattribute Is Nothing Then
                                    lclTreeAattribute.AttributeValue = CStr(ColumCount)
                                    lclChildControl.Text = lclTreeAattribute.AttributeValue
                                    lclChildControl.Focus()
                                    lclChildControl.Select()
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                Next


                k = k + 1
            Next
            ' The preview runs once here, with the counts, titles and labels in place. It runs
            ' again at the end, after the values are filled.
            SelectedTreeNode.TreeView.Refresh()
            lclpanel = DirectCast(SelectedTreeNode.Tag, System.Windows.Forms.Panel)
            lclControl.Select()
            Try
                Me.clsInteractionInterface.ShowPreviewForDetailMode(lclControl, e)
            Catch ex As Exception
            End Try

            ' Third pass: category k, then its child nodes, then their child nodes, whose "value"
            ' boxes take grid row k.
            k = 1
            For Each lclSubTreeNodeItem As TreeNode In lclTreeNodeItem.Nodes
                For Each lclSubNodeSubItem As TreeNode In lclSubTreeNodeItem.Nodes
                    Dim l As Object
                    ' l restarts at 1 for each child node. Example: a child whose two value boxes
                    ' pair with row 2 holding "Q2", "4", "7" gets 4 and 7. A second child of the
                    ' same category also starts again from "4".
                    l = 1
                    For Each lclTreeNode As TreeNode In lclSubNodeSubItem.Nodes
                        lclpanel = DirectCast(lclTreeNode.Tag, System.Windows.Forms.Panel)
                        For Each lclValueControl As System.Windows.Forms.Control In lclpanel.Controls
                            If TypeOf lclValueControl Is System.Windows.Forms.TextBox Then
                                If lclValueControl.Name.ToLower.Contains("value") Then
                                    Dim lclTreeAattribute As Attribute
                                    lclTreeAattribute = CType(lclValueControl.Tag, Attribute)
                                    If lclTreeAattribute IsNot Nothing Then
                                        Try
                                            ' If column l is beyond the grid, the exception is
                                            ' swallowed and l does not advance. Every later box in
                                            ' that child then fails the same way and keeps its old
                                            ' value.
                                            lclTreeAattribute.AttributeValue = lclGraphCollection(k, l)
                                            lclValueControl.Text = lclTreeAattribute.AttributeValue
                                            lclValueControl.Focus()
                                            lclValueControl.Select()
                                            l = l + 1
                                        Catch ex As Exception
                                        End Try
                                    End If
                                End If
                            End If
                        Next

                    Next

                Next
                k = k + 1
            Next


            ' The graph button's text is stored, then the routine moves back to the parent node
            ' and refreshes the preview a final time.
            mstrAttrvalue = lclGraphButton.Text
            SelectedTreeNode = SelectedTreeNode.TreeView.Nodes(0)
            SelectedTreeNode = SelectedTreeNode.FirstNode.LastNode
            lclpanel = DirectCast(SelectedTreeNode.Tag, System.Windows.Forms.Panel)
            lclControl.Select()
            Try
                Me.clsInteractionInterface.ShowPreviewForDetailMode(lclControl, e)
            Catch ex As Exception
            End Try

        Catch ex As Exception
            ' Other failures are logged under "BarChart", not under the routine's own name.
            Utils.LogException(ex, "BarChart")
        End Try
    End Sub


#End Region

End Class
