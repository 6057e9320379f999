' Fills an already-built chart attribute tree from a two-dimensional string table, once for
' stacked bar charts and once for line charts. Both methods jump to a fixed node of the shared
' tree held in Utils.SelectedTreeNode. They write the series count and series titles into the
' controls on that node's panel, then walk its child nodes to fill category labels, per-category
' counts and the individual data values. Every value is written both to the Attribute object kept
' in the control's Tag and to the control's visible text, so the two stay in step. Row 0 of the
' table holds series titles from column 1 onward, column 0 of later rows holds category labels,
' and the remaining cells hold values. After filling, each method asks clsInteractionInterface to
' rebuild the preview, and leaves the class fields mcboComboBox, mrchTxtboxControl and
' mstrAttrvalue referring to the last items it handled.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports REngineChabby, REngineCustomization
Imports System.Drawing
Partial Public Class Attribute

#Region " private Function StackChart() "
    ''' <summary>
    ''' Fills a stacked bar chart from lclGraphCollection, with RowCount written as the category
    ''' count and ColumCount as the bar count. For example, with two categories and two bars the
    ''' table could hold (0,1)="A", (0,2)="B", (1,0)="Jan", (1,1)="4", (1,2)="6", (2,0)="Feb",
    ''' (2,1)="5", (2,2)="3". The bar titles come from row 0, the category labels from column 0, and
    ''' the values from the rest. Any failure not caught locally is logged under "StackChart" and
    ''' the method returns without rethrowing.
    ''' </summary>
    Private Sub StackChart(ByVal lclGraphCollection As String(,), ByVal e As System.EventArgs, ByVal RowCount As Int16, ByVal ColumCount As Int16)
        Dim cmdGraph As GraphButton
        Dim grpCtrl As Control
        Dim mpnlPanel As Panel = Nothing
        Dim mtxtTextBox As TextBox
        Dim strPanelName, GrpTexts As String
        Dim strPanelControlName As String = String.Empty
        Dim strPanelText As String = String.Empty
        Dim objencoder As New System.Text.ASCIIEncoding
        Dim rchText As String
        Dim SelectedPanel As Int16
        ' Moves the shared selection to the last child of the first child of the tree's first root
        ' node; the chart settings panel is expected there, and everything below works relative to
        ' this node.
        Utils.SelectedTreeNode = Utils.SelectedTreeNode.TreeView.Nodes.Item(0)
        Utils.SelectedTreeNode = Utils.SelectedTreeNode.FirstNode.LastNode
        ' suitableNode keeps this node for the value pass; the category pass reaches the same node
        ' through Utils.SelectedTreeNode.
        Dim suitableNode As TreeNode = Utils.SelectedTreeNode
        Dim rowValue As DataRow
        SelectedPanel = 1
        Try
            ' The node's Tag must hold the Panel with the chart-level controls; with Option Strict
            ' Off a Tag of another type fails at run time, and the outer Catch logs it.
            mpnlPanel = suitableNode.Tag
            ' Each control is matched first by type and then by a lower-cased substring of its
            ' Name. Because grpCtrl is the loop variable, after the loop it still refers to the
            ' last control on the panel, and that control is later used for Select and as the
            ' sender of the preview calls.
            For Each grpCtrl In mpnlPanel.Controls
                If TypeOf grpCtrl Is GraphButton Then
                    ' The graph button is kept so that its Text can be copied into mstrAttrvalue
                    ' at the end of the method.
                    cmdGraph = grpCtrl
                    cmdGraph.Focus()
                ElseIf TypeOf grpCtrl Is TextBox Then
                    grpCtrl = DirectCast(grpCtrl, TextBox)
                    ' The category count is stored as the decimal text of RowCount, so 3 becomes
                    ' "3". A text box whose Tag is Nothing is skipped.
                    If grpCtrl.Name.ToLower.Contains("number of categories") Then
                        Dim pAttributeboj As Attribute
                        pAttributeboj = grpCtrl.Tag
                        If Not pAttributeboj Is Nothing Then
                            pAttributeboj.AttributeValue = CType(RowCount, String)
                            grpCtrl.Text = pAttributeboj.AttributeValue
                            grpCtrl.Select()
                        End If
                    ElseIf grpCtrl.Name.ToLower.Contains("bar 1: title") Then
                        Dim pAttributeboj As Attribute
                        pAttributeboj = grpCtrl.Tag
                        If Not pAttributeboj Is Nothing Then
                            ' The first title is read from cell (0,1) without the Nothing check or
                            ' local Try used for the other titles. An index error here therefore
                            ' reaches the outer Catch and stops the whole fill.
                            pAttributeboj.AttributeValue = lclGraphCollection(0, 1)
                            grpCtrl.Text = pAttributeboj.AttributeValue
                            grpCtrl.Select()
                        End If
                    ElseIf grpCtrl.Name.ToLower.Contains("bar 2: title") Then
                        Dim pAttributeboj As Attribute
                        pAttributeboj = grpCtrl.Tag
                        If Not pAttributeboj Is Nothing Then
                            ' Titles 2 to 6 are optional. A Nothing cell leaves the text box
                            ' unchanged, and an index past the table's last column is caught and
                            ' ignored, so a chart with fewer bars still gets its other titles
                            ' filled.
                            Try
                                If Not lclGraphCollection(0, 2) Is Nothing Then
                                    pAttributeboj.AttributeValue = lclGraphCollection(0, 2)
                                    grpCtrl.Text = pAttributeboj.AttributeValue
                                    grpCtrl.Select()
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    ElseIf grpCtrl.Name.ToLower.Contains("bar 3: title") Then
                        Dim pAttributeboj As Attribute
                        pAttributeboj = grpCtrl.Tag
                        If Not pAttributeboj Is Nothing Then
                            Try
                                If Not lclGraphCollection(0, 3) Is Nothing Then
                                    pAttributeboj.AttributeValue = lclGraphCollection(0, 3)
                                    grpCtrl.Text = pAttributeboj.AttributeValue
                                    grpCtrl.Select()
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    ElseIf grpCtrl.Name.ToLower.Contains("bar 4: title") Then
                        Dim pAttributeboj As Attribute
                        pAttributeboj = grpCtrl.Tag
                        If Not pAttributeboj Is Nothing Then
                            Try
                                If Not lclGraphCollection(0, 4) Is Nothing Then
                                    pAttributeboj.AttributeValue = lclGraphCollection(0, 4)
                                    grpCtrl.Text = pAttributeboj.AttributeValue
                                    grpCtrl.Select()
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    ElseIf grpCtrl.Name.ToLower.Contains("bar 5: title") Then
                        Dim pAttributeboj As Attribute
                        pAttributeboj = grpCtrl.Tag
                        If Not pAttributeboj Is Nothing Then
                            Try
                                If Not lclGraphCollection(0, 5) Is Nothing Then
                                    pAttributeboj.AttributeValue = lclGraphCollection(0, 5)
                                    grpCtrl.Text = pAttributeboj.AttributeValue
                                    grpCtrl.Select()
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    ElseIf grpCtrl.Name.ToLower.Contains("bar 6: title") Then
                        Dim pAttributeboj As Attribute
                        pAttributeboj = grpCtrl.Tag
                        If Not pAttributeboj Is Nothing Then
                            Try
                                If Not lclGraphCollection(0, 6) Is Nothing Then
                                    pAttributeboj.AttributeValue = lclGraphCollection(0, 6)
                                    grpCtrl.Text = pAttributeboj.AttributeValue
                                    grpCtrl.Select()
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    End If

                ElseIf TypeOf grpCtrl Is ComboBox Then
                    mcboComboBox = grpCtrl
                    Dim pAttributeboj As Attribute
                    pAttributeboj = mcboComboBox.Tag
                    ' The bar count goes only to a combo box whose Attribute name contains "NUMBER
                    ' OF BARS", with Text and SelectedItem both set to the same string. Other
                    ' combo boxes on the panel are left unchanged.
                    If pAttributeboj.AttributeName.ToUpper.Contains("NUMBER OF BARS") Then
                        pAttributeboj.AttributeValue = CType(ColumCount, String)
                        mcboComboBox.Text = pAttributeboj.AttributeValue
                        mcboComboBox.SelectedItem = pAttributeboj.AttributeValue
                        mcboComboBox.Select()
                    End If
                ElseIf TypeOf grpCtrl Is LinkLabel Then
                    grpCtrl = DirectCast(grpCtrl, LinkLabel)
                    grpCtrl.Focus()
                End If

            Next

            ' j is the table row for the current category node. It starts at 1 because row 0 holds
            ' the titles, so the first child node reads row 1, the second reads row 2, and so on.
            ' The table needs one more row than there are child nodes, or the index error ends the
            ' method through the outer Catch.
            Dim j As Int16
            j = 1
            For Each nodeTree As TreeNode In Utils.SelectedTreeNode.Nodes
                Dim nodePanel As Panel = DirectCast(nodeTree.Tag, Panel)
                GrpTexts = lclGraphCollection(j, 0)
                For Each control As Control In nodePanel.Controls
                    ' Only the first RichTextControl on a category panel receives the label; Exit
                    ' For stops the scan after it.
                    If TypeOf control Is RichTextControl Then
                        mrchTxtboxControl = CType(control, RichTextControl)
                        mrchTxtboxControl.rchTextBox.Text = GrpTexts
                        Dim pAttributeboj As Attribute
                        pAttributeboj = mrchTxtboxControl.Tag
                        ' The HTML form of the label comes from Utils.GetHTMLTags, using the
                        ' class's mblnHyperlinkEnabled setting.
                        Dim strValue As String = Utils.GetHTMLTags(mrchTxtboxControl, mblnHyperlinkEnabled)
                        ' ASCIIEncoding replaces any character above code 127 in the RTF with a
                        ' question mark before Base64 encoding.
                        rchText = Convert.ToBase64String(objencoder.GetBytes(mrchTxtboxControl.rchTextBox.Rtf))
                        ' The stored value joins the HTML and the Base64 RTF with a fixed marker.
                        ' Base64 output never contains '$', so the marker cannot occur inside the
                        ' encoded part.
                        mstrAttrvalue = strValue & "$$RAPTIVITY_RTF$$" & rchText
                        pAttributeboj.AttributeValue = mstrAttrvalue
                        mrchTxtboxControl.Select()
                        Exit For
                    End If
                Next

                ' Under each category node, every child panel's first text box whose name contains
                ' "number of bar" receives ColumCount, so each such box shows the same bar count
                ' as the combo box.
                For Each control As TreeNode In nodeTree.Nodes
                    Dim valuePanel As Panel = DirectCast(control.Tag, Panel)
                    For Each controlText As Control In valuePanel.Controls
                        If TypeOf controlText Is TextBox Then
                            If controlText.Name.ToLower.Contains("number of bar") Then
                                Dim pAttributeboj As Attribute
                                pAttributeboj = controlText.Tag
                                If Not pAttributeboj Is Nothing Then
                                    pAttributeboj.AttributeValue = CType(ColumCount, String)
                                    controlText.Text = pAttributeboj.AttributeValue
                                    controlText.Focus()
                                    controlText.Select()
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                Next
                j = j + 1
            Next

            ' The tree is repainted and the preview built once after titles, labels and counts are
            ' set, before any values are written.
            Utils.SelectedTreeNode.TreeView.Refresh()
            mpnlPanel = Utils.SelectedTreeNode.Tag

            ' grpCtrl here is the last control enumerated from the settings panel.
            grpCtrl.Select()

            ' Preview errors are swallowed so that a failed redraw does not block the value pass
            ' that follows.
            Try
                clsInteractionInterface.ShowPreviewForDetailMode(grpCtrl, e)

            Catch ex As Exception

            End Try

            ' The value pass walks three levels below suitableNode. i picks the table row for each
            ' category node, and colIndex, reset to 1 for each node one level down, counts the
            ' value boxes filled beneath it. For example, a category with i=2 whose inner node has
            ' three value boxes writes cells (2,1), (2,2) and (2,3). If a category has several
            ' inner nodes, each one starts again at column 1 of the same row.
            Dim i As Int16
            i = 1

            For Each parentNode As TreeNode In suitableNode.Nodes
                For Each innerNodes As TreeNode In parentNode.Nodes
                    ' colIndex is an Object, so with Option Strict Off the array index and the
                    ' increment are resolved at run time.
                    Dim colIndex As Object
                    colIndex = 1
                    For Each childNode As TreeNode In innerNodes.Nodes
                        Dim childNodeValue As Panel = DirectCast(childNode.Tag, Panel)
                        For Each control As Control In childNodeValue.Controls
                            If TypeOf control Is TextBox Then
                                ' Any text box whose lower-cased Name contains "value" is treated
                                ' as a data cell, in the order the panel lists its controls.
                                If control.Name.ToLower.Contains("value") Then
                                    Dim pAttributeboj As Attribute
                                    pAttributeboj = CType(control.Tag, Attribute)
                                    If Not pAttributeboj Is Nothing Then
                                        Try
                                            ' A cell outside the table throws here and is caught
                                            ' silently. colIndex then does not advance, so the
                                            ' next value box tries the same column.
                                            pAttributeboj.AttributeValue = lclGraphCollection(i, colIndex)
                                            control.Text = pAttributeboj.AttributeValue
                                            control.Focus()
                                            control.Select()
                                            colIndex = colIndex + 1
                                        Catch ex As Exception

                                        End Try
                                    End If
                                End If
                            End If
                        Next
                    Next
                Next
                i = i + 1
            Next

            ' mstrAttrvalue is overwritten with the graph button's text; the rich-text values
            ' built earlier are already held by their Attributes.
            mstrAttrvalue = cmdGraph.Text
            ' The selection is reset to the same settings node, and the preview is rebuilt with
            ' the final values.
            Utils.SelectedTreeNode = Utils.SelectedTreeNode.TreeView.Nodes.Item(0)
            Utils.SelectedTreeNode = Utils.SelectedTreeNode.FirstNode.LastNode
            Try
                clsInteractionInterface.ShowPreviewForDetailMode(grpCtrl, e)
            Catch ex As Exception

            End Try
        Catch ex As Exception
            ' Anything not caught by the inner Try blocks ends the fill here and is logged with
            ' the method name.
            Utils.LogException(ex, "StackChart")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Fills a line chart the same way as StackChart, with RowCount as the category count and
    ''' titles for up to ten line series. ColumCount goes to the combo box named for the line count
    ''' and to every "number of point" box. Failures not caught locally are logged under
    ''' "LineChart".
    ''' </summary>
    Private Sub LineChart(ByVal lclGraphCollection As String(,), ByVal e As System.EventArgs, ByVal RowCount As Int16, ByVal ColumCount As Int16)
        Dim cmdGraph As GraphButton
        Dim grpCtrl As Control
        Dim mpnlPanel As Panel = Nothing
        Dim mtxtTextBox As TextBox
        Dim strPanelName, GrpTexts As String
        Dim strPanelControlName As String = String.Empty
        Dim strPanelText As String = String.Empty
        Dim objencoder As New System.Text.ASCIIEncoding
        Dim rchText As String
        Dim SelectedPanel As Int16
        ' As in StackChart, the selection moves to the last child of the first child of the first
        ' root node, and suitableNode keeps it for the value pass.
        Utils.SelectedTreeNode = Utils.SelectedTreeNode.TreeView.Nodes.Item(0)
        Utils.SelectedTreeNode = Utils.SelectedTreeNode.FirstNode.LastNode
        Dim suitableNode As TreeNode = Utils.SelectedTreeNode
        Dim rowValue As DataRow

        SelectedPanel = 1
        Try
            mpnlPanel = Utils.SelectedTreeNode.Tag
            For Each grpCtrl In mpnlPanel.Controls
                If TypeOf grpCtrl Is GraphButton Then
                    cmdGraph = grpCtrl
                    cmdGraph.Focus()
                ElseIf TypeOf grpCtrl Is TextBox Then

                    grpCtrl = DirectCast(grpCtrl, TextBox)
                    If grpCtrl.Name.ToLower.Contains("number of categories") Then
                        Dim pAttributeboj As Attribute
                        pAttributeboj = grpCtrl.Tag
                        If Not pAttributeboj Is Nothing Then
                            pAttributeboj.AttributeValue = CType(RowCount, String)
                            grpCtrl.Text = pAttributeboj.AttributeValue
                            grpCtrl.Select()
                        End If
                    ElseIf grpCtrl.Name.ToLower.Contains("line 1: title") Then
                        Dim pAttributeboj As Attribute
                        pAttributeboj = grpCtrl.Tag
                        If Not pAttributeboj Is Nothing Then
                            ' The first series title is read without a Nothing check or local Try,
                            ' so the table must have at least two columns, or the outer Catch ends
                            ' the fill.
                            pAttributeboj.AttributeValue = lclGraphCollection(0, 1)
                            grpCtrl.Text = pAttributeboj.AttributeValue
                            grpCtrl.Select()
                        End If
                    ElseIf grpCtrl.Name.ToLower.Contains("line 2: title") Then
                        Dim pAttributeboj As Attribute
                        pAttributeboj = grpCtrl.Tag
                        If Not pAttributeboj Is Nothing Then
                            ' Titles for the second to tenth series are optional: a Nothing cell
                            ' is skipped, and an index error is absorbed by this Try.
                            Try
                                If Not lclGraphCollection(0, 2) Is Nothing Then
                                    pAttributeboj.AttributeValue = lclGraphCollection(0, 2)
                                    grpCtrl.Text = pAttributeboj.AttributeValue
                                    grpCtrl.Select()
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    ElseIf grpCtrl.Name.ToLower.Contains("line 3: title") Then
                        Dim pAttributeboj As Attribute
                        pAttributeboj = grpCtrl.Tag
                        If Not pAttributeboj Is Nothing Then
                            Try
                                If Not lclGraphCollection(0, 3) Is Nothing Then
                                    pAttributeboj.AttributeValue = lclGraphCollection(0, 3)
                                    grpCtrl.Text = pAttributeboj.AttributeValue
                                    grpCtrl.Select()
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    ElseIf grpCtrl.Name.ToLower.Contains("line 4: title") Then
                        Dim pAttributeboj As Attribute
                        pAttributeboj = grpCtrl.Tag
                        If Not pAttributeboj Is Nothing Then
                            Try
                                If Not lclGraphCollection(0, 4) Is Nothing Then
                                    pAttributeboj.AttributeValue = lclGraphCollection(0, 4)
                                    grpCtrl.Text = pAttributeboj.AttributeValue
                                    grpCtrl.Select()
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    ElseIf grpCtrl.Name.ToLower.Contains("line 5: title") Then
                        Dim pAttributeboj As Attribute
                        pAttributeboj = grpCtrl.Tag
                        If Not pAttributeboj Is Nothing Then
                            Try
                                If Not lclGraphCollection(0, 5) Is Nothing Then
                                    pAttributeboj.AttributeValue = lclGraphCollection(0, 5)
                                    grpCtrl.Text = pAttributeboj.AttributeValue
                                    grpCtrl.Select()
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    ElseIf grpCtrl.Name.ToLower.Contains("line 6: title") Then
                        Dim pAttributeboj As Attribute
                        pAttributeboj = grpCtrl.Tag
                        If Not pAttributeboj Is Nothing Then
                            Try
                                If Not lclGraphCollection(0, 6) Is Nothing Then
                                    pAttributeboj.AttributeValue = lclGraphCollection(0, 6)
                                    grpCtrl.Text = pAttributeboj.AttributeValue
                                    grpCtrl.Select()
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    ElseIf grpCtrl.Name.ToLower.Contains("line 7: title") Then
                        Dim pAttributeboj As Attribute
                        pAttributeboj = grpCtrl.Tag
                        If Not pAttributeboj Is Nothing Then
                            Try
                                If Not lclGraphCollection(0, 7) Is Nothing Then
                                    pAttributeboj.AttributeValue = lclGraphCollection(0, 7)
                                    grpCtrl.Text = pAttributeboj.AttributeValue
                                    grpCtrl.Select()
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    ElseIf grpCtrl.Name.ToLower.Contains("line 8: title") Then
                        Dim pAttributeboj As Attribute
                        pAttributeboj = grpCtrl.Tag
                        If Not pAttributeboj Is Nothing Then
                            Try
                                If Not lclGraphCollection(0, 8) Is Nothing Then
                                    pAttributeboj.AttributeValue = lclGraphCollection(0, 8)
                                    grpCtrl.Text = pAttributeboj.AttributeValue
                                    grpCtrl.Select()
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    ElseIf grpCtrl.Name.ToLower.Contains("line 9: title") Then
                        Dim pAttributeboj As Attribute
                        pAttributeboj = grpCtrl.Tag
                        If Not pAttributeboj Is Nothing Then
                            Try
                                If Not lclGraphCollection(0, 9) Is Nothing Then
                                    pAttributeboj.AttributeValue = lclGraphCollection(0, 9)
                                    grpCtrl.Text = pAttributeboj.AttributeValue
                                    grpCtrl.Select()
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    ElseIf grpCtrl.Name.ToLower.Contains("line 10: title") Then
                        Dim pAttributeboj As Attribute
                        pAttributeboj = grpCtrl.Tag
                        If Not pAttributeboj Is Nothing Then
                            Try
                                ' Cell (0,10) exists only when the table has at least eleven
                                ' columns. Smaller tables leave this title box unchanged.
                                If Not lclGraphCollection(0, 10) Is Nothing Then
                                    pAttributeboj.AttributeValue = lclGraphCollection(0, 10)
                                    grpCtrl.Text = pAttributeboj.AttributeValue
                                    grpCtrl.Select()
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    End If

                ElseIf TypeOf grpCtrl Is ComboBox Then
                    mcboComboBox = grpCtrl
                    Dim pAttributeboj As Attribute
                    pAttributeboj = mcboComboBox.Tag
                    ' Unlike StackChart, the combo box also receives focus before it is selected.
                    If pAttributeboj.AttributeName.ToUpper.Contains("NUMBER OF LINE") Then
                        pAttributeboj.AttributeValue = CType(ColumCount, String)
                        mcboComboBox.Text = pAttributeboj.AttributeValue
                        mcboComboBox.SelectedItem = pAttributeboj.AttributeValue
                        mcboComboBox.Focus()
                        mcboComboBox.Select()
                    End If
                ElseIf TypeOf grpCtrl Is LinkLabel Then
                    grpCtrl = DirectCast(grpCtrl, LinkLabel)
                    grpCtrl.Focus()
                End If

            Next

            Dim j As Int16
            j = 1
            ' The category pass reads row j, starting at 1, for each child of the settings node,
            ' exactly as in StackChart.
            For Each nodeTree As TreeNode In Utils.SelectedTreeNode.Nodes
                Dim nodePanel As Panel = DirectCast(nodeTree.Tag, Panel)
                GrpTexts = lclGraphCollection(j, 0)
                For Each control As Control In nodePanel.Controls
                    If TypeOf control Is RichTextControl Then
                        mrchTxtboxControl = CType(control, RichTextControl)
                        mrchTxtboxControl.rchTextBox.Text = GrpTexts
                        Dim pAttributeboj As Attribute
                        pAttributeboj = mrchTxtboxControl.Tag
                        Dim strValue As String = Utils.GetHTMLTags(mrchTxtboxControl, mblnHyperlinkEnabled)
                        ' The RTF is encoded with ASCIIEncoding and Base64, then joined to the
                        ' HTML form with the same fixed marker.
                        rchText = Convert.ToBase64String(objencoder.GetBytes(mrchTxtboxControl.rchTextBox.Rtf))
                        mstrAttrvalue = strValue & "$$RAPTIVITY_RTF$$" & rchText
                        pAttributeboj.AttributeValue = mstrAttrvalue
                        mrchTxtboxControl.Select()
                        Exit For
                    End If
                Next

                ' Each child panel's first text box whose name contains "number of point" receives
                ' ColumCount.
                For Each control As TreeNode In nodeTree.Nodes
                    Dim valuePanel As Panel = DirectCast(control.Tag, Panel)
                    For Each controlText As Control In valuePanel.Controls
                        If TypeOf controlText Is TextBox Then
                            If controlText.Name.ToLower.Contains("number of point") Then
                                Dim pAttributeboj As Attribute
                                pAttributeboj = controlText.Tag
                                If Not pAttributeboj Is Nothing Then
                                    pAttributeboj.AttributeValue = CType(ColumCount, String)
                                    controlText.Text = pAttributeboj.AttributeValue
                                    controlText.Focus()
                                    controlText.Select()
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                Next
                j = j + 1
            Next

            ' First preview, built after the titles, labels and counts are set and before the
            ' values are written.
            Utils.SelectedTreeNode.TreeView.Refresh()
            mpnlPanel = Utils.SelectedTreeNode.Tag

            grpCtrl.Select()
            Try
                clsInteractionInterface.ShowPreviewForDetailMode(grpCtrl, e)

            Catch ex As Exception

            End Try

            Dim i As Int16
            i = 1

            ' The value pass uses row i per category node and colIndex per inner node, as in
            ' StackChart; out-of-range cells are skipped without advancing colIndex.
            For Each parentNode As TreeNode In suitableNode.Nodes
                For Each innerNodes As TreeNode In parentNode.Nodes
                    Dim colIndex As Object
                    colIndex = 1
                    For Each childNode As TreeNode In innerNodes.Nodes
                        Dim childNodeValue As Panel = DirectCast(childNode.Tag, Panel)
                        For Each control As Control In childNodeValue.Controls
                            If TypeOf control Is TextBox Then
                                If control.Name.ToLower.Contains("value") Then
                                    Dim pAttributeboj As Attribute
                                    pAttributeboj = CType(control.Tag, Attribute)
                                    If Not pAttributeboj Is Nothing Then
                                        Try
                                            ' Values are copied as strings with no numeric check;
                                            ' whatever text the table cell holds becomes the
                                            ' attribute value.
                                            pAttributeboj.AttributeValue = lclGraphCollection(i, colIndex)
                                            control.Text = pAttributeboj.AttributeValue
                                            control.Focus()
                                            control.Select()
                                            colIndex = colIndex + 1
                                        Catch ex As Exception

                                        End Try
                                    End If
                                End If
                            End If
                        Next
                    Next
                Next
                i = i + 1
            Next

            ' After the values are written, the graph button's text replaces mstrAttrvalue.
            mstrAttrvalue = cmdGraph.Text
            Utils.SelectedTreeNode = Utils.SelectedTreeNode.TreeView.Nodes.Item(0)
            Utils.SelectedTreeNode = Utils.SelectedTreeNode.FirstNode.LastNode
            ' mpnlPanel is reloaded from the reset node, which is the same settings panel read at
            ' the start, before grpCtrl is selected again.
            mpnlPanel = Utils.SelectedTreeNode.Tag
            grpCtrl.Select()
            Try
                ' The second preview reflects all written values; its errors are swallowed like
                ' those of the first.
                clsInteractionInterface.ShowPreviewForDetailMode(grpCtrl, e)

            Catch ex As Exception

            End Try
        Catch ex As Exception
            ' Anything not caught by the inner Try blocks ends the fill here and is logged with
            ' the method name.
            Utils.LogException(ex, "LineChart")
        End Try
    End Sub

End Class
