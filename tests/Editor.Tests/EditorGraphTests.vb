Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports NPOI.HSSF.UserModel
Imports REngineCustomization
Imports Xunit

''' <summary>
''' The graph from a workbook, which the Pie Chart model of the sample pack reaches:
''' Import from Excel on its Segments screen, the workbook picked in the import dialog, and the
''' segments filled from it.
''' </summary>
<Collection("Editor")>
Public Class EditorGraphTests

    ''' <summary>A workbook of the user's (rows of cells: text, or a number).</summary>
    Private Function Workbook(ByVal ParamArray arrRows()() As Object) As String
        Start()
        Dim strFile As String = Path.Combine(WorkFolder, Guid.NewGuid().ToString("N") & ".xls")
        Dim objBook As New HSSFWorkbook()
        Dim objSheet = objBook.CreateSheet("Energy")
        For intRow As Integer = 0 To arrRows.Length - 1
            For intColumn As Integer = 0 To arrRows(intRow).Length - 1
                Dim objCell = If(objSheet.GetRow(intRow), objSheet.CreateRow(intRow)).CreateCell(intColumn)
                If TypeOf arrRows(intRow)(intColumn) Is String Then objCell.SetCellValue(CStr(arrRows(intRow)(intColumn))) Else objCell.SetCellValue(CDbl(arrRows(intRow)(intColumn)))
            Next
        Next
        Using objStream As New FileStream(strFile, FileMode.Create)
            objBook.Write(objStream)
        End Using
        Return strFile
    End Function

    ''' <summary>
    ''' Opens Pie Chart on its Segments screen and clicks Import from Excel; in the import dialog
    ''' the user browses to the workbook and presses OK. Returns the editor and the messages shown.
    ''' </summary>
    Private Function Import(ByVal pstrWorkbook As String, ByVal lstMessages As List(Of String)) As frmInteractionEditor
        ' What an installed spreadsheet program leaves: its ProgID and version (stubs/Office reads the workbook).
        Using objKey As RegistryKey = Registry.ClassesRoot.CreateSubKey("Excel.Application\CurVer")
            objKey.SetValue("", "Excel.Application.16")
        End Using
        Dim frmEditor As frmInteractionEditor = OpenEditor(WorkingCopy("PieChart.xml"))
        frmEditor.tvwInputTree.SelectedNode = frmEditor.tvwInputTree.Nodes(0).Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = "Chart").Nodes(0)
        Application.DoEvents()
        Using New DialogAnswerer(DialogResult.OK, Sub(f)
                                                      If Not TypeOf f Is frmGraph Then Exit Sub
                                                      Using objBrowse As New DialogAnswerer(DialogResult.OK, Sub(d)
                                                                                                                 If Not d.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm" Then
                                                                                                                     lstMessages.Add(DialogAnswerer.MessageText(d))
                                                                                                                     Exit Sub
                                                                                                                 End If
                                                                                                                 d.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = pstrWorkbook
                                                                                                                 d.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                                                                                                             End Sub)
                                                          objBrowse.Seen.Add(f)
                                                          Raise(f.Controls.Find("btnBrowse", True).Single(), "Click")
                                                      End Using
                                                      Raise(f.Controls.Find("btnOK", True).Single(), "Click")
                                                  End Sub)
            Raise(AllControls(CType(frmEditor.tvwInputTree.SelectedNode.Tag, Panel)).OfType(Of GraphButton)().Single(), "Click")
        End Using
        Application.DoEvents()
        Return frmEditor
    End Function

    ''' <summary>The number of segments, then each segment's title and value, as the editor shows them and holds them.</summary>
    Private Function Segments(ByVal frmEditor As frmInteractionEditor) As String()
        Dim tvnSegments As TreeNode = frmEditor.tvwInputTree.Nodes(0).Nodes(0).Nodes(0)
        Dim lstShown As New List(Of String) From {AllControls(CType(tvnSegments.Tag, Panel)).OfType(Of TextBox)().Single().Text}
        For Each tvnSegment As TreeNode In tvnSegments.Nodes
            Dim objTitle As RichTextControl = AllControls(CType(tvnSegment.Tag, Panel)).OfType(Of RichTextControl)().Single()
            Dim txtValue As TextBox = AllControls(CType(tvnSegment.Tag, Panel)).OfType(Of TextBox)().Single(Function(t) t.Name.EndsWith("a:Value"))
            Assert.Contains(">" & objTitle.rchTextBox.Text & "<", CType(objTitle.Tag, Attribute).AttributeValue)
            Assert.Equal(txtValue.Text, CType(txtValue.Tag, Attribute).AttributeValue)
            lstShown.Add(tvnSegment.Text & ": " & objTitle.rchTextBox.Text & " " & txtValue.Text)
        Next
        Return lstShown.ToArray()
    End Function

    <Fact>
    Public Sub ImportFromExcelFillsTheSegmentsFromTheWorkbook()
        Dim lstMessages As New List(Of String)
        ' A heading row, then each segment's title in A and its value in B: one segment more than the chart has.
        Dim frmEditor As frmInteractionEditor = Import(Workbook({"", "Share"}, {"Coal", 20}, {"Gas", 35}, {"Sun", 25}, {"Wind", 20}), lstMessages)
        Try
            Assert.Empty(lstMessages)
            Assert.Equal({"4", "Segment 1: Coal 20", "Segment 2: Gas 35", "Segment 3: Sun 25", "Segment 4: Wind 20"}, Segments(frmEditor))
        Finally
            CloseEditor(frmEditor)
        End Try
    End Sub

    <Fact>
    Public Sub AWorkbookOfMoreValueColumnsThanThePieTakesIsRefused()
        Dim lstMessages As New List(Of String)
        Dim frmEditor As frmInteractionEditor = Import(Workbook({"", "2023", "2024"}, {"Coal", 20, 15}, {"Gas", 35, 30}), lstMessages)
        Try
            Assert.Equal({"The sheet has more columns than the graph takes (between 1 and 1)."}, lstMessages)
            Assert.Equal({"3", "Segment 1: Solar 30", "Segment 2: Wind 45", "Segment 3: Water 25"}, Segments(frmEditor))
        Finally
            CloseEditor(frmEditor)
        End Try
    End Sub

    <Fact>
    Public Sub ASheetOfAsManyRowsAsItsRowCountSaysIsReadWhole()
        ' The graph sheet's other layout: the row count in B1, the value columns in B2, then per row two labels and its values.
        Dim strWorkbook As String = Workbook({"Rows", 2}, {"Columns", 1}, {"Coal", "Share", 20}, {"Gas", "Share", 35})
        Dim lstMessages As New List(Of String)
        Dim objGraph As Dictionary(Of Short, GraphItem)
        Using New DialogAnswerer(DialogResult.OK, Sub(f) lstMessages.Add(DialogAnswerer.MessageText(f)))
            objGraph = New GraphMaker().GetGrapthObject("Pie Chart", strWorkbook)
        End Using
        Assert.Empty(lstMessages)
        Assert.Equal({"0: Coal Share 20", "1: Gas Share 35"}, objGraph.Select(Function(p) p.Key & ": " & p.Value.XAxisLabel & " " & p.Value.YAxisLabel & " " & String.Join(" ", p.Value.List)))
    End Sub

End Class
