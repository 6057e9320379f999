' Keeps a library of multiple-choice questions grouped into folders. Each folder is one CSV file
' in a shared application-data folder and appears as a top-level tree node, whose child nodes
' carry Question objects in their Tag. At construction every file in that folder is parsed into
' the tree; import parses an outside file the same way and saves a copy. Each add, edit or delete
' rewrites the affected folder's file through Save and GetCSVFileContent. The form switches
' between a 360-pixel view that shows only the tree and an 818-pixel view that adds the question
' editor, whose option panels are named Option0 upward and kept in step with the option-count
' combo. The shared lclQuestionModified flag and gblSelectedNode tie the editor to the node being
' edited, and Insert hands the chosen question back through SelectedQuestionNode with DialogResult
' OK.
Imports System.Windows.Forms
Imports System.Drawing.Imaging
Imports REnginePathManager
Imports REngineCustomization.Utils
Public Class frmQuestionLibrary
    ''' <summary>
    ''' Shared by every instance of the form. Typing in the question text or changing the option
    ''' count sets it. AfterSelect checks it to offer a save, and an update or a selection change
    ''' clears it.
    ''' </summary>
    Public Shared lclQuestionModified As Boolean = False
    Dim gblFileName As String = String.Empty
    Dim gblAnswerListNode As TreeNode = Nothing
    Dim gblCSVData As List(Of Question) = Nothing
    Dim gblSelectedNode As TreeNode = Nothing
    Dim gblTargetNode As TreeNode = Nothing
    Const CLASSNAME As String = "frmQuestionLibrary.vb"
    Const MAX_OPTION_COUNT As Integer = 7
    Const GBL_START_ANSWER_INDEX As Integer = 2
    ''' <summary>
    ''' Combo index the option panels were last built for. Index n means n + 2 options, so 0 is two
    ''' options; cmbBxOptionCount_SelectedIndexChanged adds or removes panels by the difference from
    ''' this value.
    ''' </summary>
    Dim previousSelectedOptionIndex As Integer = 0
    Dim _gblSelectedQuestionNode As Question = Nothing
    ''' <summary>
    ''' Built anew by btnOk_Click and btnUpdate_Click. The edit and double-click handlers declare a
    ''' local of the same name, so they leave this field untouched.
    ''' </summary>
    Dim m_questionObject As Question
    ''' <summary>
    ''' Question chosen by Insert. The caller reads it after the form closes with DialogResult OK.
    ''' </summary>
    Public Property SelectedQuestionNode() As Question
        Get
            Return _gblSelectedQuestionNode
        End Get
        Set(ByVal value As Question)
            _gblSelectedQuestionNode = value
        End Set
    End Property
    ''' <summary>
    ''' Set by changes to folders or questions. SaveToolStripMenuItem_Click writes the folders only
    ''' while it is set, and clears it.
    ''' </summary>
    Dim gblTreeViewModieifed As Boolean = False
    ''' <summary>
    ''' Caption for every message box, read from the INI settings in the constructor.
    ''' </summary>
    Dim gblApplicationName As String = String.Empty
    Private lObjINIReader As REnginePathManager.REnginePathManager.INIFile
    'button color
    Private btnInsertColor As Color
#Region " Public Properties "
    ''' <summary>
    ''' Question last built by OK or Update; Nothing until one of them has run.
    ''' </summary>
    Public ReadOnly Property QuestionObject() As Question
        Get
            Return m_questionObject
        End Get
    End Property
#End Region
#Region " CTOR"
    ''' <summary>
    ''' Builds the tree from the library folder first, then reads the application name and styles
    ''' the form and its buttons from colour strings in the resources. The empty Catch swallows any
    ''' exception in the styling, which leaves the remaining controls with their designer colours.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        InitializeGrid()
        Dim lStrMessage As String = ""
        Try
            lObjINIReader = INIManager
            Dim lStrApplicationinstallPath As String = lObjINIReader.ApplicationInstallPath
            gblApplicationName = lObjINIReader.ApplicationName
            Dim GblIconPath As String = lObjINIReader.ApplicationName + ".ico"
            Me.lblTitle.Text = "Question Library"
            Dim lclFormBackColor As Color
            Dim lclbuttonColor As Color
            Dim lclButtonMouseHoverbackColor As Color
            Dim lclTitleBackcolor As Color
            ' The resource strings are in HTML colour notation, which is what
            ' ColorTranslator.FromHtml parses. A string it cannot parse throws, and the styling
            ' stops at that point.
            lclFormBackColor = ColorTranslator.FromHtml(My.Resources.Resource.FormBackColor)
            lclbuttonColor = ColorTranslator.FromHtml(My.Resources.Resource.FormButtonColor)
            lclTitleBackcolor = ColorTranslator.FromHtml(My.Resources.Resource.FormTitleColor)
            lclButtonMouseHoverbackColor = ColorTranslator.FromHtml(My.Resources.Resource.FormButtonMouseOverColor)
            Me.BackColor = lclFormBackColor
            pnlTitle.BackColor = lclTitleBackcolor
            pnlTitle.BackgroundImage = My.Resources.Resource.publish_screen_topbar
            pnlQuestionContainer.BackColor = Color.White
            pnlQuestionDetails.BackColor = Color.White

            ' Every button gets the same stretched gradient image over the base colour, and the
            ' hover colour serves for both the mouse-over and the pressed state.
            btnUpdate.BackColor = lclbuttonColor
            btnUpdate.BackgroundImage = My.Resources.Resource.Button_gradient
            btnUpdate.FlatAppearance.MouseDownBackColor = lclButtonMouseHoverbackColor
            btnUpdate.FlatAppearance.MouseOverBackColor = lclButtonMouseHoverbackColor
            btnUpdate.BackgroundImageLayout = ImageLayout.Stretch

            btnCancel.BackgroundImageLayout = ImageLayout.Stretch
            btnCancel.BackColor = lclbuttonColor
            btnCancel.BackgroundImage = My.Resources.Resource.Button_gradient
            btnCancel.FlatAppearance.MouseDownBackColor = lclButtonMouseHoverbackColor
            btnCancel.FlatAppearance.MouseOverBackColor = lclButtonMouseHoverbackColor

            btnHelp.BackgroundImageLayout = ImageLayout.Stretch
            btnHelp.BackColor = lclbuttonColor
            btnHelp.BackgroundImage = My.Resources.Resource.Button_gradient
            btnHelp.FlatAppearance.MouseDownBackColor = lclButtonMouseHoverbackColor
            btnHelp.FlatAppearance.MouseOverBackColor = lclButtonMouseHoverbackColor


            btnOk.BackColor = lclbuttonColor
            btnOk.BackgroundImage = My.Resources.Resource.Button_gradient
            btnOk.FlatAppearance.MouseDownBackColor = lclButtonMouseHoverbackColor
            btnOk.FlatAppearance.MouseOverBackColor = lclButtonMouseHoverbackColor
            btnOk.BackgroundImageLayout = ImageLayout.Stretch

            btnInsert.BackgroundImageLayout = ImageLayout.Stretch
            btnInsert.BackColor = lclbuttonColor
            btnInsert.BackgroundImage = My.Resources.Resource.Button_gradient
            btnInsert.FlatAppearance.MouseDownBackColor = lclButtonMouseHoverbackColor
            btnInsert.FlatAppearance.MouseOverBackColor = lclButtonMouseHoverbackColor

            ' Centres the form vertically on the primary screen and puts its right edge at the
            ' screen's horizontal midpoint. For a 1920 by 1080 screen and a 360 by 500 form this
            ' gives X = 960 − 360 = 600 and Y = 540 − 250 = 290.
            Me.Location = New Point(( _
                  (Screen.PrimaryScreen.Bounds.Width / 2) - Me.Width), _
              ((Screen.PrimaryScreen.Bounds.Height / 2) - (Me.Height / 2)))

        Catch ex As Exception

        End Try

    End Sub
#End Region
#Region " Helper Functions "
    ''' <summary>
    ''' Fills the tree with one top-level node per file in the library folder, then applies the
    ''' narrow layout. With no files, the editing commands are disabled and the empty-library
    ''' message is shown instead. Every file, whatever its extension, goes to parseCSV with
    ''' prmInvokedFromLoad True, so folder names are kept as they are and nothing is rewritten.
    ''' </summary>
    Private Sub InitializeGrid()
        Dim lStrFilePath() As String
        Try
            ' GetFiles throws when the folder does not exist; the Catch logs the exception and the
            ' tree stays empty.
            lStrFilePath = IO.Directory.GetFiles(LibraryFolderPath())
            If lStrFilePath.Length = 0 Then
                Me.ExportToolStripMenuItem.Enabled = False
                Me.ModifyToolStripMenuItem.Enabled = False
                Me.DeleteToolStripMenuItem.Enabled = False
                Me.tsAddQuestion.Enabled = False
                Me.tsDeleteFolder.Enabled = False
                Me.tsDeleteQuestion.Enabled = False
                Me.tsModifyFolder.Enabled = False
                Me.tsModifyQuestion.Enabled = False
                Me.tsAddQuestion.Enabled = False
                Me.btnInsert.Enabled = False
                txtNoQuestion.Visible = True
                Me.txtNoQuestion.BringToFront()
                Me.txtNoQuestion.Text = GetString("EmptyQuestionSet")
            Else
                Me.txtNoQuestion.Visible = False
                Me.txtNoQuestion.SendToBack()
                Me.txtNoQuestion.Text = String.Empty
                For Each file As String In lStrFilePath
                    parseCSV(file, True)
                Next
            End If

            ' Narrow layout: the menu and its container are set to 345 pixels, and the close
            ' button is pinned 7 pixels from the right edge. For a 20-pixel button that gives Left
            ' = 360 − 20 − 7 = 333.
            Width = 360
            Me.menuStrip1.Width = 345
            pnlMenuStripContainer.Width = 345
            Me.picCloseButton.Left = Me.Width - Me.picCloseButton.Width - 7
            ' AllowDrop lets the tree raise drop events; ExpandAll shows the questions of every
            ' folder at once.
            Me.gblQuestionTreeView.AllowDrop = True
            Me.gblQuestionTreeView.ExpandAll()
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.InitializeGrid")
        End Try

    End Sub

    ''' <summary>
    ''' Copies source into line and returns it, so one While condition can read a line, keep it and
    ''' test it for Nothing. At end of file StreamReader.ReadLine gives Nothing and the loop stops.
    ''' </summary>
    Private Function ReadLine(ByRef line As String, ByRef source As String) As String
        line = source
        Return line
    End Function


    ''' <summary>
    ''' Splits a line at the commas outside double quotes. A field that starts with a double quote
    ''' runs to the closing one, and two double quotes inside it stand for one, so "a, b",2 gives
    ''' a, b and 2.
    ''' </summary>
    Private Function SplitCSVLine(ByVal prmLine As String) As String()
        ' Characters collect in lField until a comma outside quotes closes the field. A quote
        ' opens quoting only at the start of a field, so ab"c keeps its quote. Text after a
        ' closing quote is appended to the same field, so "a"b gives ab.
        Dim lFields As New List(Of String)
        Dim lField As New System.Text.StringBuilder
        Dim blnQuoted As Boolean = False
        Dim lIntIndex As Integer = 0
        Do While lIntIndex < prmLine.Length
            Dim lChar As Char = prmLine(lIntIndex)
            If blnQuoted Then
                If lChar <> """"c Then
                    lField.Append(lChar)
                ElseIf lIntIndex + 1 < prmLine.Length AndAlso prmLine(lIntIndex + 1) = """"c Then
                    ' A doubled quote inside a quoted field stands for one quote. One quote is
                    ' kept and the index skips the second.
                    lField.Append(lChar)
                    lIntIndex = lIntIndex + 1
                Else
                    blnQuoted = False
                End If
            ElseIf lChar = ","c Then
                lFields.Add(lField.ToString())
                lField.Length = 0
            ElseIf lChar = """"c AndAlso lField.Length = 0 Then
                blnQuoted = True
            Else
                lField.Append(lChar)
            End If
            lIntIndex = lIntIndex + 1
        Loop
        ' The last field is added after the loop, so every line yields at least one field. An
        ' empty line gives one empty field, a trailing comma gives a final empty field, and the
        ' nine-comma spacer row gives ten empty fields.
        lFields.Add(lField.ToString())
        Return lFields.ToArray()
    End Function

    ''' <summary>
    ''' Quotes a field that holds a comma or a double quote, doubling its double quotes, as
    ''' SplitCSVLine reads it back: a, b gives "a, b".
    ''' </summary>
    Private Function QuoteCSVField(ByVal prmField As String) As String
        If prmField.Contains(",") OrElse prmField.Contains("""") Then
            Return """" & prmField.Replace("""", """""") & """"
        End If
        Return prmField
    End Function

    ''' <summary>
    ''' Reads the file once before parseCSV builds anything from it. The header must split into
    ''' exactly 9 fields, and the line after it is read without a check. Any later row with more
    ''' fields than the header makes the file invalid, while rows with fewer fields are accepted. An
    ''' empty file never enters the loop and counts as valid; a read error counts as invalid and is
    ''' logged.
    ''' </summary>
    Private Function CheckForValidCSVFile(ByVal prmCSVFilePath As String) As Boolean
        Dim blnValidFile As Boolean = True
        Try
            Using streamreader As New IO.StreamReader(prmCSVFilePath)
                Dim lStrCurrentLine As String = String.Empty
                
                Dim blnIsHeaderRecord As Boolean = True
                Dim lQuestionObject As Question = Nothing
                Dim lRootNode As TreeNode = Nothing
                Dim lMaxAnswerCount As Integer = -1
                Dim lChildNodeName As String = String.Empty
                Dim lIntNodeCount As Integer = -1
                Dim lStrFields() As String
                Dim lIntColumnCount As Integer = -1
                Do While Not ReadLine(lStrCurrentLine, streamreader.ReadLine()) Is Nothing

                    ' Fields are split on the commas outside double quotes, as GetCSVFileContent
                    ' writes them. Rows with fewer fields than the header are accepted here.
                    lStrFields = SplitCSVLine(lStrCurrentLine)
                    If (blnIsHeaderRecord) Then
                        lIntColumnCount = lStrFields.Length
                        If lStrFields.Length <> 9 Then
                            blnValidFile = False
                            Exit Do
                        Else
                            ' The spacer row that GetCSVFileContent writes after the header splits
                            ' into 10 fields. It is skipped here because it would otherwise fail
                            ' the column-count test below.
                            streamreader.ReadLine() '/*Read Dummy Line. which is there to show maximum options allowed sofar*/
                            blnIsHeaderRecord = False
                        End If
                    End If
                    ' The header row also reaches this test and passes, since 9 does not exceed 9.
                    ' A question with all 7 options writes 9 fields, which is the most a row can
                    ' hold.
                    If lStrFields.Length > lIntColumnCount Then
                        blnValidFile = False
                        Exit Do
                    End If
                Loop
            End Using
        Catch ex As Exception
            blnValidFile = False
            LogException(ex, "frmQuestionLibrary.vb.CheckForValidCSVFile")
        End Try
        Return blnValidFile
    End Function
    ''' <summary>
    ''' Builds one top-level node from a library file or an import file, once CheckForValidCSVFile
    ''' accepts it. The header row creates the folder node, named after the file. Each later row
    ''' with a non-empty first field becomes a child node tagged with a Question. On import the new
    ''' folder is saved into the library under the name it was given; on load nothing is written. An
    ''' invalid file, or any exception while reading, shows the invalid-file message.
    ''' </summary>
    Private Sub parseCSV(ByVal prmCSVFilePath As String, ByVal prmInvokedFromLoad As Boolean)
        Try
            If CheckForValidCSVFile(prmCSVFilePath) Then
                Using streamreader As New IO.StreamReader(prmCSVFilePath)
                    Dim lStrCurrentLine As String = String.Empty
                    Dim blnIsHeaderRecord As Boolean = True
                    Dim lQuestionObject As Question = Nothing
                    Dim lRootNode As TreeNode = Nothing
                    Dim lMaxAnswerCount As Integer = -1
                    Dim lChildNodeName As String = String.Empty
                    Dim lIntNodeCount As Integer = -1
                    Do While Not ReadLine(lStrCurrentLine, streamreader.ReadLine()) Is Nothing

                        Dim lStrFields() As String = SplitCSVLine(lStrCurrentLine)
                        If (blnIsHeaderRecord) Then
                            Dim lStrRootNodeName As String = GetRootNodeName(prmCSVFilePath)
                            ' On import, a name already used by a top-level node becomes "Copy (n)
                            ' of name", where n is the lowest number from 1 not already used that way.
                            ' With one Geography folder present the new one is "Copy (1) of
                            ' Geography". On load, names are taken as they stand.
                            If Not prmInvokedFromLoad Then
                                If (gblQuestionTreeView.Nodes.ContainsKey(lStrRootNodeName)) Then
                                    lIntNodeCount = 1
                                    Do While gblQuestionTreeView.Nodes.ContainsKey("Copy (" & lIntNodeCount & ") of " & lStrRootNodeName)
                                        lIntNodeCount = lIntNodeCount + 1
                                    Loop
                                End If
                                If lIntNodeCount <> -1 Then
                                    lChildNodeName = "Copy (" & lIntNodeCount & ") of " & lStrRootNodeName
                                Else
                                    lChildNodeName = lStrRootNodeName
                                End If
                            Else
                                lChildNodeName = lStrRootNodeName
                            End If
                            ' Nodes.Add(key, text) sets both Name and Text to the folder name,
                            ' which later ContainsKey checks and file names rely on.
                            lRootNode = gblQuestionTreeView.Nodes.Add(lChildNodeName, lChildNodeName)
                            ' Discards the spacer row so it is not read as a question.
                            streamreader.ReadLine() '/*Read Dummy Line. which is there to show maximum options allowed so-far*/
                            blnIsHeaderRecord = False
                        Else
                            ' Rows with empty question text are skipped, and so is a blank line.
                            If Not (String.IsNullOrEmpty(lStrFields(0))) Then
                                lQuestionObject = New Question()
                                lQuestionObject.Text = lStrFields(0)
                                ' Field 1 holds the option count, and the options are fields 2 to
                                ' count + 1. For Capital?,3,Paris,Rome,Oslo the count is 3, and
                                ' fields 2, 3 and 4 become the options. A non-numeric count
                                ' throws, and so does a count larger than the fields present; both
                                ' reach the Catch and its message.
                                lQuestionObject.OptionCount = Convert.ToInt32(lStrFields(1))
                                Dim lOptionList = New List(Of String)
                                For indx As Integer = 2 To (lQuestionObject.OptionCount + 2) - 1
                                    lOptionList.Add(lStrFields(indx))
                                Next
                                lQuestionObject.OptionList = lOptionList
                                Dim TreeNode = New TreeNode
                                TreeNode.Text = lQuestionObject.Text
                                TreeNode.Name = lQuestionObject.Text
                                TreeNode.Tag = lQuestionObject
                                ' The node's Name equals the question text, which the duplicate
                                ' check in btnOk_Click uses as the key within a folder.
                                lRootNode.Nodes.Add(TreeNode)
                            End If
                        End If

                    Loop
                    If Not prmInvokedFromLoad Then
                        ' Writes the imported folder into the library under lRootNode.Name. A
                        ' renamed copy therefore gets its own file and does not replace the
                        ' existing one.
                        Save(lRootNode.Nodes, lRootNode.Name)
                    End If

                End Using
            Else
                MessageBox.Show(GetString("InvalidCSVFile"), gblApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show(GetString("InvalidCSVFile"), gblApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The folder name is the file name without directory or extension, so Geography.csv gives
    ''' Geography. A path error is rethrown as a plain exception, which the Catch in parseCSV turns
    ''' into its invalid-file message.
    ''' </summary>
    Private Function GetRootNodeName(ByVal prmCSVFilePath As String) As String
        Try
            Return IO.Path.GetFileNameWithoutExtension(prmCSVFilePath)
        Catch ex As Exception
            Throw New Exception("Invalid CSV File Name")
        End Try
    End Function

    ''' <summary>
    ''' Uses Integer.TryParse, which accepts surrounding spaces and a sign, so " 12 " gives 12.
    ''' Input such as 12a or an empty string throws rather than returning a value.
    ''' </summary>
    Private Function ConvertStringToInt(ByVal prmStrParameter As String) As Integer
        Dim intReturnValue As Integer = -1
        If Not Integer.TryParse(prmStrParameter, intReturnValue) Then
            Throw New Exception("Failed to convert string to Integer")
        End If
        Return intReturnValue
    End Function

    ''' <summary>
    ''' Builds the lines of a folder file from its question nodes: the header, the spacer, then one
    ''' row per node in tree order. In VB the array gets Count + 2 slots, so a folder of 3 questions
    ''' gives 5 lines and an empty folder gives only the header and spacer. Every node must carry a
    ''' Question in its Tag. An exception is logged, and the array is returned as far as it was
    ''' filled.
    ''' </summary>
    Private Function GetCSVFileContent(ByVal treeNodeCollection As TreeNodeCollection) As String()
        'Columns: Question, Answers(comma separated)
        Dim CSVContent() As String = Nothing
        Try
            Dim lQuestionObject As Question = Nothing
            Dim lIntIndex As Integer = 0
            CSVContent = New String(treeNodeCollection.Count + 1) {}
            ' The header has 9 fields, which is the exact count CheckForValidCSVFile requires.
            ' Changing the number of columns makes saved files unreadable.
            CSVContent(lIntIndex) = "Question,Answer Count,Answer 1,Answer 2,Answer 3,Answer 4,Answer 5,Answer 6, Answer 7"
            lIntIndex = lIntIndex + 1
            ' Spacer row of nine commas, which both readers skip without parsing.
            CSVContent(lIntIndex) = ",,,,,,,,,"
            lIntIndex = lIntIndex + 1
            ' Rows are written in tree order, and parseCSV adds them back in the same order.
            For Each lCurrentRootNode As TreeNode In treeNodeCollection
                lQuestionObject = DirectCast(lCurrentRootNode.Tag, Question)
                ' Each row holds the text, the count and exactly OptionCount options, so rows are
                ' ragged; a two-option question writes 4 fields. Text with a comma or a double
                ' quote is quoted. CorrectOptionID has no column and is not stored.
                CSVContent(lIntIndex) = QuoteCSVField(lQuestionObject.Text) & "," & lQuestionObject.OptionCount & "," & String.Join(",", Array.ConvertAll(lQuestionObject.OptionList.ToArray(), AddressOf QuoteCSVField))
                lIntIndex = lIntIndex + 1
            Next
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.GetCSVFileContent")
        End Try

        Return CSVContent
    End Function

    ''' <summary>
    ''' Joins option numbers with hyphens in array order: {0, 2} gives 0-2, {3} gives 3 and an empty
    ''' array gives an empty string. The empty-string test marks the first item, so every later item
    ''' gets a hyphen before it.
    ''' </summary>
    Private Function GetCorrectOptionString(ByVal CorrectAnswerList() As Integer) As String
        Dim strCorrectOptionList As String = String.Empty

        Try

            For Each c As Integer In CorrectAnswerList
                If (String.IsNullOrEmpty(strCorrectOptionList)) Then
                    strCorrectOptionList = c.ToString
                Else
                    strCorrectOptionList = strCorrectOptionList & "-" & c.ToString
                End If
            Next
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.GetCorrectOptionString")
        End Try
        Return strCorrectOptionList
    End Function

    ''' <summary>
    ''' The library root lies under the machine-wide application-data folder, which all users share.
    ''' Each folder file sits directly inside it.
    ''' </summary>
    Private Function LibraryFolderPath() As String
        Return IO.Path.Combine _
        (Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Raptivity\Question Library")
    End Function

    ''' <summary>
    ''' Maps a folder name to its file, so Geography becomes Geography.CSV in the library folder.
    ''' Folder names must therefore also be valid file names.
    ''' </summary>
    Private Function GetLibrayPath(ByVal prmStrFileName As String) As String
        Return IO.Path.Combine(LibraryFolderPath(), prmStrFileName & ".CSV")
    End Function
#End Region

#Region " Treeview Events "

    ''' <summary>
    ''' Runs after each selection change. It offers to save a pending edit, records the new node as
    ''' gblSelectedNode, sets the toolbar for a folder (level 0) or a question (level 1), returns to
    ''' the narrow view and clears the modified flag.
    ''' </summary>
    Private Sub gblQuestionTreeView_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles gblQuestionTreeView.AfterSelect

        If frmQuestionLibrary.lclQuestionModified Then
            'Need to show Save Confirmation dialog
            Dim lstrMessageText As String = GetString("SaveQuestion")
            Dim result As DialogResult = MessageBox.Show(lstrMessageText, gblApplicationName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            ' On Yes the update runs before gblSelectedNode moves to e.Node. btnUpdate_Click
            ' writes into gblSelectedNode, so reversing the order would store the edit on the node
            ' just selected.
            If (result = DialogResult.Yes) Then
                'Persist the existing data.
                Me.btnUpdate.PerformClick()
                gblSelectedNode = e.Node
            Else
                gblSelectedNode = e.Node
            End If
        Else
            gblSelectedNode = e.Node
        End If
        ' A folder can be renamed, deleted, exported or given new questions, but not inserted. A
        ' question can be edited, deleted or inserted.
        If e.Node.Level = 0 Then

            Me.tsDeleteFolder.Enabled = True
            Me.tsDeleteQuestion.Enabled = False
            Me.tsModifyFolder.Enabled = True
            Me.tsModifyQuestion.Enabled = False
            Me.tsAddFolder.Enabled = True
            Me.tsAddQuestion.Enabled = True
            Me.ExportToolStripMenuItem.Enabled = True
            Me.btnInsert.Enabled = False
        ElseIf (e.Node.Level = 1) Then

            Me.tsDeleteFolder.Enabled = False
            Me.tsDeleteQuestion.Enabled = True
            Me.tsModifyFolder.Enabled = False
            Me.tsModifyQuestion.Enabled = True
            Me.tsAddFolder.Enabled = False
            Me.tsAddQuestion.Enabled = False
            Me.ExportToolStripMenuItem.Enabled = False
            Me.btnInsert.Enabled = True

            ' Restores the Insert colour recorded at Load. This runs after setting Enabled has let
            ' btnInsert_EnabledChanged apply its own colour.
            Me.btnInsert.BackColor = btnInsertColor
            Me.btnInsert.ForeColor = Color.White

        End If
        ' Leaving the wide view closes any open editor without saving it, and Insert is enabled
        ' with its recorded colour.
        If Me.Width <> 360 Then
            Me.Width = 360
            'CTC-663 Start
            'To Hide the menu bar
            Me.menuStrip1.Width = 345
            Me.pnlMenuStripContainer.Width = 345
            Me.picCloseButton.Left = Me.Width - Me.picCloseButton.Width - 7
            Me.btnInsert.ForeColor = Color.White
            Me.btnInsert.Enabled = True
            Me.btnInsert.BackColor = btnInsertColor
            'CTC-663 End
        End If

        ' Cleared whatever the answer was, so choosing No drops the pending edit.
        lclQuestionModified = False
    End Sub

    Private Sub gblQuestionTreeView_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles gblQuestionTreeView.BeforeSelect

    End Sub

    Private Sub gblQuestionTreeView_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gblQuestionTreeView.MouseDown

    End Sub
    ''' <summary>
    ''' Ends the dialog with the selected question. Setting DialogResult to OK closes a form shown
    ''' with ShowDialog, and the question stays in SelectedQuestionNode; None keeps the form open. A
    ''' selected folder does nothing, a declined confirmation keeps the form open, and no selection
    ''' shows an error.
    ''' </summary>
    Private Sub btnInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsert.Click
        Try
            If (Not (gblQuestionTreeView.SelectedNode Is Nothing)) Then
                If gblQuestionTreeView.SelectedNode.Level = 0 Then
                    Me.DialogResult = Windows.Forms.DialogResult.None
                Else
                    Dim strmessage As String = GetString("InsertActionConfirmation")

                    If (MessageBox.Show(strmessage, gblApplicationName, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes) Then
                        ' The Question object stored in the node's Tag is passed on unchanged.
                        SelectedQuestionNode = DirectCast(gblQuestionTreeView.SelectedNode.Tag, Question)
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    Else
                        Me.DialogResult = Windows.Forms.DialogResult.None
                    End If
                End If
            Else
                Dim strmessage As String = GetString("InvalidQuestionSelectedForInsert")
                MessageBox.Show(strmessage, gblApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.DialogResult = Windows.Forms.DialogResult.None
            End If
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.btnInsert_Click")
        End Try

    End Sub

#End Region

#Region " Menu Strip Events "
    ''' <summary>
    ''' Asks frmRenameFolder for a name and adds it as a new top-level node. A name already used as
    ''' a node key is refused; TreeNodeCollection key matching ignores case, so History and history
    ''' clash.
    ''' </summary>
    Private Sub AddFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsAddFolder.Click
        Try
            Dim frmAddFolder As New frmRenameFolder
            Dim lChildNode As TreeNode
            Dim dlgResult As DialogResult = frmAddFolder.ShowDialog()
            If (dlgResult = Windows.Forms.DialogResult.OK) Then
                If (gblQuestionTreeView.Nodes.ContainsKey(frmAddFolder.FolderName)) Then
                    Dim strMessage As String = GetString("DuplicateFolderName")
                    MessageBox.Show(strMessage, gblApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    lChildNode = New TreeNode(frmAddFolder.FolderName)
                    lChildNode.Name = frmAddFolder.FolderName
                    gblQuestionTreeView.Nodes.Add(lChildNode)
                    gblTreeViewModieifed = True
                    gblQuestionTreeView.SelectedNode = lChildNode
                    ' The new folder is written to disk at once, as a file holding only the header
                    ' and spacer rows.
                    Save(gblQuestionTreeView.SelectedNode.Nodes, gblQuestionTreeView.SelectedNode.Text)
                    Me.ExportToolStripMenuItem.Enabled = True
                    Me.ModifyToolStripMenuItem.Enabled = True
                    Me.DeleteToolStripMenuItem.Enabled = True
                    Me.tsAddQuestion.Enabled = True
                    Me.txtNoQuestion.Visible = False
                    Me.txtNoQuestion.SendToBack()
                    Me.txtNoQuestion.Text = String.Empty
                End If
            End If
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.AddFolderToolStripMenuItem_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the editor in add mode for the selected folder: OK replaces Update, the form widens to
    ''' 818 pixels, the text is cleared and two blank option panels, Option0 and Option1, are added.
    ''' A selected question, or no selection, shows an error instead.
    ''' </summary>
    Private Sub AddQuestionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsAddQuestion.Click
        Try
            Dim message As String

            If Not (gblQuestionTreeView.SelectedNode Is Nothing) Then
                If gblQuestionTreeView.SelectedNode.Level = 0 Then
                    btnOk.Visible = True
                    btnUpdate.Visible = False
                    Me.Width = 818
                    'CTC-663 Start
                    'To show the menu bar
                    Me.menuStrip1.Width = 802
                    Me.pnlMenuStripContainer.Width = 802
                    Me.picCloseButton.Left = Me.Width - Me.picCloseButton.Width - 7
                    Me.btnInsert.Enabled = False
                    'CTC-663 End

                    Me.txtBxQuestion.Text = String.Empty
                    ' previousSelectedOptionIndex is reset before SelectedIndex. If
                    ' SelectedIndexChanged fires, it then sees no difference and leaves the panels
                    ' alone; they are rebuilt just below.
                    Me.previousSelectedOptionIndex = 0
                    Me.cmbBxOptionCount.SelectedIndex = 0
                    Me.pnlOptionList.Controls.Clear()

                    ' GBL_START_ANSWER_INDEX is 2, matching combo index 0, so this adds Option0
                    ' and Option1.
                    For i As Integer = 0 To GBL_START_ANSWER_INDEX - 1
                        AddOptionToPanel(i)
                    Next
                    gblTreeViewModieifed = True
                Else

                    message = GetString("InvalidFolderAdd_Question")
                    MessageBox.Show(message, gblApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                message = GetString("InvalidFolderAdd_Question")
                MessageBox.Show(message, gblApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.AddQuestionToolStripMenuItem_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites one library file per top-level node, but only while gblTreeViewModieifed is set,
    ''' and clears the flag first. Each file name comes from the node's Text through GetLibrayPath,
    ''' and GetCSVFileContent supplies the lines.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If gblTreeViewModieifed Then
                gblTreeViewModieifed = False
                Dim lstrFileName As String = String.Empty
                For Each lCurrentRootNode As TreeNode In gblQuestionTreeView.Nodes
                    lstrFileName = GetLibrayPath(lCurrentRootNode.Text)
                    Dim lArrCSVContent() As String = GetCSVFileContent(lCurrentRootNode.Nodes)
                    IO.File.WriteAllLines(lstrFileName, lArrCSVContent)
                Next
            End If
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.SaveToolStripMenuItem_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick a CSV file and passes it to parseCSV with prmInvokedFromLoad False. A
    ''' clashing folder name is therefore renamed, and the folder is saved into the library. The
    ''' editing commands are enabled afterwards and the empty-library message is hidden.
    ''' </summary>
    Private Sub ImportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportToolStripMenuItem.Click
        Try
            Dim strFilePath As String = String.Empty
            openFileDialog.FileName = String.Empty
            openFileDialog.Filter = ".csv|*.csv"
            If (openFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                strFilePath = openFileDialog.FileName
                parseCSV(strFilePath, False)
                gblQuestionTreeView.ExpandAll()
                Me.ExportToolStripMenuItem.Enabled = True
                Me.ModifyToolStripMenuItem.Enabled = True
                Me.DeleteToolStripMenuItem.Enabled = True
                Me.tsDeleteFolder.Enabled = True
                Me.tsDeleteQuestion.Enabled = True
                Me.tsModifyFolder.Enabled = True
                Me.tsModifyQuestion.Enabled = True
                Me.tsAddQuestion.Enabled = True
                gblTreeViewModieifed = True
                Me.txtNoQuestion.Visible = False
                Me.txtNoQuestion.SendToBack()
                Me.txtNoQuestion.Text = String.Empty
            End If
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.ImportToolStripMenuItem_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Leaves the editor without saving: the form returns to the narrow view and Insert is
    ''' restored. The editor fields keep their contents until the next add or edit resets them.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Width = 360
        'CTC-663 Start
        'To Hide the menu bar
        Me.menuStrip1.Width = 345
        Me.pnlMenuStripContainer.Width = 345
        Me.picCloseButton.Left = Me.Width - Me.picCloseButton.Width - 7
        Me.btnInsert.ForeColor = Color.White
        Me.btnInsert.Enabled = True
        Me.btnInsert.BackColor = btnInsertColor
        gblQuestionTreeView.Enabled = True
    End Sub

    ''' <summary>
    ''' Adds a blank option panel named Option followed by i. RemoveOptionFromPanel and the OK and
    ''' Update handlers look panels up by this name, so panels must be numbered from 0 without gaps.
    ''' </summary>
    Private Sub AddOptionToPanel(ByVal i As Integer)
        Dim optionControl As New OptionControl
        optionControl.Name = "Option" & i
        pnlOptionList.Controls.Add(optionControl)
    End Sub

    Private Sub AddOptionToPanel(ByVal i As Integer, ByVal optionTxt As String)
        Dim optionControl As New OptionControl
        optionControl.Name = "Option" & i
        optionControl.TextValue = optionTxt
        ' Loaded options are shown in regular style, whatever style the control's font had before.
        optionControl.OptionTextControl.Font = New Font(optionControl.OptionTextControl.Font, FontStyle.Regular)
        pnlOptionList.Controls.Add(optionControl)
    End Sub


    ''' <summary>
    ''' Removes the panel with that name; if no panel has the name, the collection is left as it
    ''' was.
    ''' </summary>
    Private Sub RemoveOptionFromPanel(ByVal i As Integer)
        pnlOptionList.Controls.RemoveByKey("Option" & i)
    End Sub

    ''' <summary>
    ''' Keeps the panels in step with the combo, where index n means n + 2 options. Going from index
    ''' 1 (Option0 to Option2) to index 3 adds Option3 and Option4, and going back from 3 to 1
    ''' removes the same two. Any change marks the question as modified.
    ''' </summary>
    Private Sub cmbBxOptionCount_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBxOptionCount.SelectedIndexChanged
        If (previousSelectedOptionIndex <> Me.cmbBxOptionCount.SelectedIndex) Then
            ' Delta will decide whether to remove option or add option
            Dim delta As Integer = Me.cmbBxOptionCount.SelectedIndex - Me.previousSelectedOptionIndex
            If (delta > 0) Then
                frmQuestionLibrary.lclQuestionModified = True
                For i As Integer = previousSelectedOptionIndex + 2 To Me.cmbBxOptionCount.SelectedIndex + 1
                    AddOptionToPanel(i)
                Next
            ElseIf (delta < 0) Then
                frmQuestionLibrary.lclQuestionModified = True
                For i As Integer = Me.cmbBxOptionCount.SelectedIndex + 2 To previousSelectedOptionIndex + 1
                    RemoveOptionFromPanel(i)
                Next
            End If
            ' Recorded for the next change, so the following add or remove starts from the current
            ' number of panels.
            Me.previousSelectedOptionIndex = Me.cmbBxOptionCount.SelectedIndex
        End If

    End Sub

    ''' <summary>
    ''' Re-stacks every panel after one is added, 5 pixels from the left and 5 pixels apart. With
    ''' panels of equal height h, panel i sits at 5 + i × (h + 5); for h = 30 that is 5, 40 and 75.
    ''' </summary>
    Private Sub pnlOptionList_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles pnlOptionList.ControlAdded
        'correct the order of the controls based on their index
        Try
            Dim Panel As Panel = TryCast(sender, Panel)

            ' Define the top minimum padding from the 
            ' top of the control to the label control.
            Dim top As Integer = 5
            ' The panel is scrolled to the top first because Location is relative to the scrolled
            ' view. Placing controls while scrolled would shift them by the scroll amount.
            Panel.AutoScrollPosition = New Point(0, 0)
            ' Loop through all of the Label controls
            ' and define their location properties.
            For i As Integer = 0 To Panel.Controls.Count - 1
                ' Add the last label height to the top
                ' variable in order to stack each label
                ' underneath one another. This also adds
                ' the minimum of five pixel padding as
                ' defined by the original top value.
                If i > 0 Then
                    top += Panel.Controls(i).Height + 5
                End If

                ' Set the location of the Label control.
                Panel.Controls(i).Location = New Point(5, top)
            Next
            ' AutoScrollPosition reads back as negative values but is set with positive ones,
            ' hence Math.Abs. Scrolling to the last top value brings the newest panel into view.
            Panel.AutoScrollPosition = New Point(Math.Abs(Panel.AutoScrollPosition.X), Math.Abs(top))
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.pnlOptionList_ControlAdded")
        End Try

    End Sub

    ''' <summary>
    ''' Same stacking as ControlAdded, run after a panel is removed so no gap remains;
    ''' Controls.Clear raises this event too.
    ''' </summary>
    Private Sub pnlOptionList_ControlRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles pnlOptionList.ControlRemoved
        Try
            Dim Panel As Panel = TryCast(sender, Panel)

            ' Define the top minimum padding from the 
            ' top of the control to the label control.
            Dim top As Integer = 5
            Panel.AutoScrollPosition = New Point(0, 0)
            ' Loop through all of the Label controls
            ' and define their location properties.
            For i As Integer = 0 To Panel.Controls.Count - 1
                ' Add the last label height to the top
                ' variable in order to stack each label
                ' underneath one another. This also adds
                ' the minimum of five pixel padding as
                ' defined by the original top value.
                If i > 0 Then
                    top += Panel.Controls(i).Height + 5
                End If

                ' Set the location of the Label control.
                Panel.Controls(i).Location = New Point(5, top)
            Next
            Panel.AutoScrollPosition = New Point(Math.Abs(Panel.AutoScrollPosition.X), Math.Abs(top))
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.pnlOptionList_ControlRemoved")
        End Try
    End Sub

    ''' <summary>
    ''' Checks only the question text, after trimming, so text made of spaces is refused. Option
    ''' texts may be empty.
    ''' </summary>
    Private Function ValidateQuestion() As Boolean
        Dim blnIsValid As Boolean = True
        Dim lOptionNumber As Integer = 2
        Try
            If (String.IsNullOrEmpty(Me.txtBxQuestion.Text.Trim())) Then
                Dim message As String = GetString("BlankQuestionText")
                MessageBox.Show(message, gblApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                blnIsValid = False
                Return blnIsValid
            End If
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.ValidateQuestion")
            blnIsValid = False
        End Try
        Return blnIsValid
    End Function

    ''' <summary>
    ''' Builds a new Question from the editor and adds it under the selected node, which add mode
    ''' requires to be a folder. OptionCount comes from the combo, and the options are read from
    ''' panels Option0 upward. A text already used by a sibling is refused and the editor stays
    ''' open. Otherwise the folder file is rewritten, the form narrows and the new node is selected.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim lList As New List(Of String)

        Try
            If (ValidateQuestion()) Then
                m_questionObject = New Question
                m_questionObject.Text = Me.txtBxQuestion.Text
                ' Since indices begin with zero, need to add '2' to index
                m_questionObject.OptionCount = Me.cmbBxOptionCount.SelectedIndex + 2
                m_questionObject.CorrectOptionID = {0} 'First answer option will always be correct answer
                ' Reads as many panels as the panel list holds, looked up by name in numeric
                ' order, so the options keep their order on screen.
                For i As Integer = 0 To pnlOptionList.Controls.Count - 1
                    Dim optControl As OptionControl = DirectCast(pnlOptionList.Controls("Option" & i), OptionControl)
                    lList.Add(optControl.TextValue)
                Next
                m_questionObject.OptionList = lList
                ' Question texts are the node keys, so this refuses a second question with the
                ' same text in one folder.
                If (gblQuestionTreeView.SelectedNode.Nodes.ContainsKey(m_questionObject.Text)) Then
                    Dim strMessage As String = GetString("DuplicateDragDropQuestion")
                    MessageBox.Show(strMessage, gblApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    Dim TreeNode As TreeNode = New TreeNode()
                    TreeNode.Tag = Me.m_questionObject
                    TreeNode.Text = m_questionObject.Text
                    TreeNode.Name = m_questionObject.Text
                    gblQuestionTreeView.SelectedNode.Nodes.Add(TreeNode)
                    ' Rewrites the whole folder file from its nodes, with the new question last.
                    Save(gblQuestionTreeView.SelectedNode.Nodes, gblQuestionTreeView.SelectedNode.Text)
                    Me.Width = 360
                    'CTC-663 Start
                    'To Hide the menu bar
                    Me.menuStrip1.Width = 345
                    Me.pnlMenuStripContainer.Width = 345
                    Me.picCloseButton.Left = Me.Width - Me.picCloseButton.Width - 7
                    Me.btnInsert.ForeColor = Color.White
                    Me.btnInsert.Enabled = True
                    Me.btnInsert.BackColor = btnInsertColor
                    gblQuestionTreeView.Enabled = True
                    gblQuestionTreeView.SelectedNode = TreeNode
                    gblTreeViewModieifed = True
                End If
            End If
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.btnOk_Click")
        End Try

    End Sub

    ''' <summary>
    ''' After confirmation, deletes the folder's file and its node. When the last folder goes, the
    ''' editing commands are disabled and the empty-library message comes back. If a question is
    ''' selected, nothing happens.
    ''' </summary>
    Private Sub RemoveFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDeleteFolder.Click
        Try
            If Not gblQuestionTreeView.SelectedNode Is Nothing Then
                If gblQuestionTreeView.SelectedNode.Level = 0 Then
                    Dim strMessage As String = GetString("ConfirmFolderRemoval")
                    If (MessageBox.Show(strMessage, gblApplicationName, MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Yes) Then
                        ' The file name comes from the node's Text. A missing file is skipped, and
                        ' the node is still removed.
                        If (IO.File.Exists(GetLibrayPath(gblQuestionTreeView.SelectedNode.Text))) Then
                            IO.File.Delete(GetLibrayPath(gblQuestionTreeView.SelectedNode.Text))
                        End If
                        Me.gblQuestionTreeView.Nodes.Remove(gblQuestionTreeView.SelectedNode)
                        If gblQuestionTreeView.Nodes.Count = 0 Then

                            Me.ExportToolStripMenuItem.Enabled = False
                            Me.ModifyToolStripMenuItem.Enabled = False
                            Me.DeleteToolStripMenuItem.Enabled = False
                            Me.tsAddQuestion.Enabled = False
                            Me.tsDeleteFolder.Enabled = False
                            Me.tsDeleteQuestion.Enabled = False
                            Me.tsModifyFolder.Enabled = False
                            Me.tsModifyQuestion.Enabled = False
                            Me.tsAddQuestion.Enabled = False

                            Me.txtNoQuestion.Visible = True
                            Me.txtNoQuestion.BringToFront()
                            Me.txtNoQuestion.Text = GetString("EmptyQuestionSet")
                        End If
                        gblTreeViewModieifed = True
                    End If
                End If
            Else
                Dim strMessage As String = GetString("InvalidFolderRemove_Folder")
                MessageBox.Show(strMessage, gblApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.RemoveFolderToolStripMenuItem_Click")
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, removes the selected question and rewrites its folder's file. If a
    ''' folder is selected, nothing happens.
    ''' </summary>
    Private Sub RemoveQuestionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDeleteQuestion.Click
        Try
            If (Not gblQuestionTreeView.SelectedNode Is Nothing) Then
                If gblQuestionTreeView.SelectedNode.Level = 1 Then
                    Dim lStrMessage As String = GetString("ConfirmQuestionRemoval")

                    If (MessageBox.Show(lStrMessage, gblApplicationName, MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Yes) Then
                        ' The parent is captured before Remove, because Remove detaches the node
                        ' and leaves its Parent as Nothing. The folder is then rewritten without
                        ' the question.
                        Dim lstrRootNodeText As String = gblQuestionTreeView.SelectedNode.Parent.Text
                        Dim lCurrentRootNode As TreeNode = gblQuestionTreeView.SelectedNode.Parent
                        gblQuestionTreeView.SelectedNode.Remove()
                        Save(lCurrentRootNode.Nodes, lstrRootNodeText)
                        gblTreeViewModieifed = True
                    End If
                End If
            Else
                Dim strMessage As String = GetString("InvalidQuestionRemove_Question")
                MessageBox.Show(strMessage, gblApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.RemoveQuestionToolStripMenuItem_Click")
        End Try

    End Sub


    ''' <summary>
    ''' Renames a folder's file and its node together. The file is moved first; if File.Move throws,
    ''' for example because a file with the new name already exists, the Catch logs it and the node
    ''' keeps its old name.
    ''' </summary>
    Private Sub RenameFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsModifyFolder.Click
        Try
            If gblQuestionTreeView.SelectedNode.Level = 0 Then
                Dim lFrmRenameFolder As New frmRenameFolder
                lFrmRenameFolder.FolderName = gblQuestionTreeView.SelectedNode.Name
                Dim dialogResult As DialogResult = lFrmRenameFolder.ShowDialog
                If dialogResult = Windows.Forms.DialogResult.OK Then

                    IO.File.Move(GetLibrayPath(gblQuestionTreeView.SelectedNode.Text), GetLibrayPath(lFrmRenameFolder.FolderName))

                    gblQuestionTreeView.SelectedNode.Name = lFrmRenameFolder.FolderName
                    gblQuestionTreeView.SelectedNode.Text = lFrmRenameFolder.FolderName
                    gblTreeViewModieifed = True
                End If
            Else
                Dim strMessage As String = GetString("InvalidFolder_Rename")
                MessageBox.Show(strMessage, gblApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.RenameFolderToolStripMenuItem_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Loads the selected question into the editor in update mode, with Update shown instead of OK,
    ''' and widens the form to 818 pixels.
    ''' </summary>
    Private Sub EditQuestionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsModifyQuestion.Click
        Try
            If gblQuestionTreeView.SelectedNode.Level = 1 Then

                btnOk.Visible = False
                btnUpdate.Visible = True
                Dim m_questionObject As Question = DirectCast(gblQuestionTreeView.SelectedNode.Tag, Question)
                Me.txtBxQuestion.Text = m_questionObject.Text
                ' The index is count − 2, so 4 options select index 2. Changing the index can
                ' raise SelectedIndexChanged and adjust the panels, but the Clear below rebuilds
                ' them from OptionList anyway.
                Me.cmbBxOptionCount.SelectedIndex = m_questionObject.OptionCount - 2
                Me.cmbBxOptionCount.SelectedItem = m_questionObject.OptionCount.ToString()
                Me.Width = 818
                'CTC-663 Start
                'To show the menu bar
                Me.menuStrip1.Width = 802
                Me.pnlMenuStripContainer.Width = 802
                Me.picCloseButton.Left = Me.Width - Me.picCloseButton.Width - 7
                Me.btnInsert.Enabled = False
                'CTC-663 End
                previousSelectedOptionIndex = cmbBxOptionCount.SelectedIndex
                Me.pnlOptionList.Controls.Clear()

                ' Adds one panel per stored option, named Option0 upward and filled with the
                ' stored text, which btnUpdate_Click reads back by the same names.
                For i As Integer = 0 To m_questionObject.OptionCount - 1
                    AddOptionToPanel(i, m_questionObject.OptionList(i))
                Next

            End If
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.EditQuestionToolStripMenuItem_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the Question on gblSelectedNode with one built from the editor, renames the node to
    ''' the new text and rewrites its folder's file. The modified flag is cleared even when
    ''' validation fails.
    ''' </summary>
    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Dim lList As New List(Of String)
        Try
            If (ValidateQuestion()) Then
                m_questionObject = New Question
                m_questionObject.Text = Me.txtBxQuestion.Text
                ' Since indices begin with zero, need to add '2' to index
                m_questionObject.OptionCount = Me.cmbBxOptionCount.SelectedIndex + 2
                m_questionObject.CorrectOptionID = {0} 'First answer option will always be correct answer
                For i As Integer = 0 To pnlOptionList.Controls.Count - 1
                    Dim optControl As OptionControl = DirectCast(pnlOptionList.Controls("Option" & i), OptionControl)
                    lList.Add(optControl.TextValue)
                Next
                m_questionObject.OptionList = lList

                ' AfterSelect set gblSelectedNode when the question was chosen, so the edit lands
                ' on the node that was opened in the editor.
                gblSelectedNode.Tag = m_questionObject
                gblSelectedNode.Text = m_questionObject.Text
                gblSelectedNode.Name = m_questionObject.Text
                gblSelectedNode.Tag = m_questionObject
                Me.Width = 360
                'CTC-663 Start
                'To Hide the menu bar
                Me.menuStrip1.Width = 345
                Me.pnlMenuStripContainer.Width = 345
                Me.picCloseButton.Left = Me.Width - Me.picCloseButton.Width - 7
                Me.btnInsert.ForeColor = Color.White
                Me.btnInsert.Enabled = True
                Me.btnInsert.BackColor = btnInsertColor
                'CTC-663 End
                gblTreeViewModieifed = True

                ' The parent is the folder, and its whole file is rewritten from the nodes, so the
                ' edited question keeps its place.
                Save(gblSelectedNode.Parent.Nodes, gblSelectedNode.Parent.Text)
            End If
            frmQuestionLibrary.lclQuestionModified = False
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.btnUpdate_Click")
        End Try
    End Sub

    '''''''''''''''''' Context Menu''''''''''''''''''''''''''''''''''''

    Private Sub gblQuestionTreeView_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles gblQuestionTreeView.NodeMouseClick

        ' Any click on a node returns the form to the narrow view. A right click also selects the
        ' node, stores it in the tree's Tag for the context-menu handlers, and opens the menu next
        ' to the cursor with Add shown only for folders.
        If Me.Width <> 360 Then
            Me.Width = 360
            'CTC-663 Start
            'To Hide the menu bar
            Me.menuStrip1.Width = 345
            Me.pnlMenuStripContainer.Width = 345
            Me.picCloseButton.Left = Me.Width - Me.picCloseButton.Width - 7
            Me.btnInsert.ForeColor = Color.White
            Me.btnInsert.Enabled = True
            Me.btnInsert.BackColor = btnInsertColor
        End If
        If (e.Button = Windows.Forms.MouseButtons.Right) Then
            gblQuestionTreeView.SelectedNode = e.Node

            gblQuestionTreeView.Tag = gblQuestionTreeView.SelectedNode
            ' The menu height drops from 70 to 50 pixels when Add is hidden.
            If (gblQuestionTreeView.SelectedNode.Level = 0) Then
                cms_Add.Visible = True
                contextMenuStrip.Height = 70
            Else
                cms_Add.Visible = False
                contextMenuStrip.Height = 50
            End If
            Me.contextMenuStrip.Show(Me.gblQuestionTreeView, New Point(e.X + 5, e.Y))
        End If
    End Sub

    ''' <summary>
    ''' Enter returns the form to the narrow view. The context-menu key opens the same menu as a
    ''' right click, placed 20 pixels into the selected node's bounds.
    ''' </summary>
    Private Sub gblQuestionTreeView_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gblQuestionTreeView.KeyDown

        If e.KeyCode = Keys.Enter Then
            If Me.Width <> 360 Then
                Me.Width = 360
                'CTC-663 Start
                'To Hide the menu bar
                Me.menuStrip1.Width = 345
                Me.pnlMenuStripContainer.Width = 345
                Me.picCloseButton.Left = Me.Width - Me.picCloseButton.Width - 7
                Me.btnInsert.ForeColor = Color.White
                Me.btnInsert.Enabled = True
                Me.btnInsert.BackColor = btnInsertColor
                'CTC-663 End
            End If
        End If

        If e.KeyCode = Keys.Apps AndAlso gblQuestionTreeView.SelectedNode IsNot Nothing Then
            gblQuestionTreeView.Tag = gblQuestionTreeView.SelectedNode

            If (gblQuestionTreeView.SelectedNode.Level = 0) Then
                cms_Add.Visible = True
                contextMenuStrip.Height = 70
            Else
                cms_Add.Visible = False
                contextMenuStrip.Height = 50
            End If
            Me.contextMenuStrip.Show(Me.gblQuestionTreeView, New Point(gblQuestionTreeView.SelectedNode.Bounds.X + 20, gblQuestionTreeView.SelectedNode.Bounds.Y))
        End If

    End Sub

    ''' <summary>
    ''' Points the help provider at the help file under the install path. It also records Insert's
    ''' designer colour, which the narrow-view code restores whenever Insert is enabled again.
    ''' </summary>
    Private Sub frmQuestionLibrary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Help_QuestionLibrary.HelpNamespace = INIManager.ApplicationInstallPath & "\Help\Raptivity.chm"
            btnInsertColor = btnInsert.BackColor
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.frmQuestionLibrary_Load")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the text of the selected folder's saved library file to a file the user chooses. The
    ''' dialog suggests the folder name as the file name.
    ''' </summary>
    Private Sub ExportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToolStripMenuItem.Click
        Try
            Dim myStream As IO.Stream = Nothing
            Dim saveFileDialog2 As New System.Windows.Forms.SaveFileDialog()
            saveFileDialog.FileName = gblQuestionTreeView.SelectedNode.Text
            saveFileDialog.Filter = "csv|*.csv"
            saveFileDialog.Title = gblApplicationName & ": Export to CSV"
            saveFileDialog.RestoreDirectory = True

            If saveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                myStream = saveFileDialog.OpenFile()

                If (myStream IsNot Nothing) Then
                    Dim lstrLibryFilePath As String = GetLibrayPath(gblQuestionTreeView.SelectedNode.Text)
                    Dim sw As New IO.StreamWriter(myStream)
                    Try
                        ' Reads the whole library file as text and writes it to the chosen stream.
                        ' Finally closes the writer and the stream even if reading fails.
                        sw.Write(IO.File.ReadAllText(lstrLibryFilePath))
                        sw.Flush()
                    Finally
                        sw.Close()
                        myStream.Close()
                    End Try
                End If

            End If
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.ExportToolStripMenuItem_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces a folder's file with lines built from its nodes, so Geography goes to Geography.CSV
    ''' in the library folder. Exceptions are left to the Catch of the calling handler.
    ''' </summary>
    Private Sub Save(ByVal treeNodeCollection As TreeNodeCollection, ByVal FileName As String)
        If (IO.File.Exists(GetLibrayPath(FileName))) Then
            IO.File.Delete(GetLibrayPath(FileName))
        End If
        Dim lArrCSVContent() As String = GetCSVFileContent(treeNodeCollection)
        IO.File.WriteAllLines(GetLibrayPath(FileName), lArrCSVContent)
    End Sub

    ''' <summary>
    ''' Context-menu items act on the node stored in the tree's Tag when the menu opened. They
    ''' forward to the toolbar items so that the same handlers and checks run; Add forwards only for
    ''' a folder.
    ''' </summary>
    Private Sub cms_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cms_Add.Click
        Dim TreeNode As TreeNode
        TreeNode = DirectCast(gblQuestionTreeView.Tag, TreeNode)
        If TreeNode.Level = 0 Then
            tsAddQuestion.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Forwards to folder rename for a folder node and to question edit for a question node.
    ''' </summary>
    Private Sub cms_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cms_Modify.Click
        Dim TreeNode As TreeNode
        TreeNode = DirectCast(gblQuestionTreeView.Tag, TreeNode)
        If TreeNode.Level = 0 Then
            tsModifyFolder.PerformClick()
        Else
            tsModifyQuestion.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Forwards to folder delete or question delete according to the node's level.
    ''' </summary>
    Private Sub cms_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cms_Delete.Click
        Dim TreeNode As TreeNode
        TreeNode = DirectCast(gblQuestionTreeView.Tag, TreeNode)
        If TreeNode.Level = 0 Then
            tsDeleteFolder.PerformClick()
        Else
            tsDeleteQuestion.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Opens the question-library topic in the help file set at Load.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Try
            Help_QuestionLibrary.SetHelpKeyword(Me, "Question Bank.htm")
            Help.ShowHelp(Me, Help_QuestionLibrary.HelpNamespace, HelpNavigator.Topic, "Question Bank.htm")
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.btnHelp_Click")
        End Try
    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Double-clicking a question opens it in the editor the same way
    ''' EditQuestionToolStripMenuItem_Click does; double-clicking a folder does nothing.
    ''' </summary>
    Private Sub gblQuestionTreeView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gblQuestionTreeView.DoubleClick
        If gblQuestionTreeView.SelectedNode IsNot Nothing AndAlso gblQuestionTreeView.SelectedNode.Level = 1 Then
            Try
                If gblQuestionTreeView.SelectedNode.Level = 1 Then

                    btnOk.Visible = False
                    btnUpdate.Visible = True
                    Dim m_questionObject As Question = DirectCast(gblQuestionTreeView.SelectedNode.Tag, Question)
                    Me.txtBxQuestion.Text = m_questionObject.Text
                    Me.cmbBxOptionCount.SelectedIndex = m_questionObject.OptionCount - 2
                    Me.cmbBxOptionCount.SelectedItem = m_questionObject.OptionCount.ToString()
                    Me.Width = 818
                    'CTC-663 Start
                    'To show the menu bar
                    Me.menuStrip1.Width = 802
                    Me.pnlMenuStripContainer.Width = 802
                    Me.picCloseButton.Left = Me.Width - Me.picCloseButton.Width - 7
                    Me.btnInsert.Enabled = False
                    'CTC-663 End
                    previousSelectedOptionIndex = cmbBxOptionCount.SelectedIndex
                    Me.pnlOptionList.Controls.Clear()

                    For i As Integer = 0 To m_questionObject.OptionCount - 1
                        AddOptionToPanel(i, m_questionObject.OptionList(i))
                    Next
                End If
            Catch ex As Exception
                LogException(ex, "frmQuestionLibrary.vb.gblQuestionTreeView_DoubleClick")
            End Try
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        Try
            Help_QuestionLibrary.SetHelpKeyword(Me, "Question Bank.htm")
            Help.ShowHelp(Me, Help_QuestionLibrary.HelpNamespace, HelpNavigator.Topic, "Question Bank.htm")
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.btnHelp_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Any key pressed in the question text marks the question as modified, including keys that
    ''' change nothing, such as the arrow keys.
    ''' </summary>
    Private Sub txtBxQuestion_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtBxQuestion.KeyDown
        frmQuestionLibrary.lclQuestionModified = True
    End Sub

    Private Sub picCloseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picCloseButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Colours Insert by its state: a fixed colour when disabled and the resource button colour
    ''' when enabled, with white text in both cases. sender.enabled is resolved at run time.
    ''' </summary>
    Private Sub btnInsert_EnabledChanged(ByVal sender As Object, ByVal e As EventArgs) Handles btnInsert.EnabledChanged
        Try
            Dim lclButtonColor As Color = ColorTranslator.FromHtml(My.Resources.Resource.FormButtonColor)
            Dim lclButtonColordisabled As Color = ColorTranslator.FromHtml("#e49947")
            If sender.enabled = False Then
                Me.btnInsert.ForeColor = Color.White
                Me.btnInsert.BackColor = lclButtonColordisabled
            Else
                Me.btnInsert.ForeColor = Color.White
                Me.btnInsert.BackColor = lclButtonColor
            End If
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.btnInsert_EnabledChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Draws a fixed caption centred on the button in its ForeColor. Text is emptied first so the
    ''' button's own caption does not show underneath.
    ''' </summary>
    Private Sub btnInsert_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles btnInsert.Paint
        Try
            Dim btn As Button = DirectCast(sender, Button)
            Dim brush = New SolidBrush(btn.ForeColor)
            Dim format = New StringFormat()
            format.Alignment = StringAlignment.Center
            format.LineAlignment = StringAlignment.Center

            btnInsert.Text = String.Empty
            e.Graphics.DrawString("Update this question", btn.Font, brush, New RectangleF(0, 0, btn.Width, btn.Height), format)

            brush.Dispose()
            format.Dispose()
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.btnInsert_Paint")
        End Try
    End Sub

    ''' <summary>
    ''' Paints each node of the owner-drawn tree. A selected node gets a fill in the resource colour
    ''' and white text in the node's font, falling back to the tree's font. Other nodes get a white
    ''' fill and black text in the tree font, offset 2 pixels from the corner of their bounds.
    ''' </summary>
    Protected Sub OnDrawNode(ByVal sender As Object, ByVal e As DrawTreeNodeEventArgs) Handles gblQuestionTreeView.DrawNode
        Try
            Dim selectedNodeColor As String = My.Resources.Resource.SelectedNodeColor
            If ((e.State And TreeNodeStates.Selected) = TreeNodeStates.Selected) Then
                Dim font As Font = e.Node.NodeFont
                If font Is Nothing Then
                    font = CType(sender, TreeView).Font
                End If
                Using selectedBrush As New SolidBrush(ColorTranslator.FromHtml(selectedNodeColor))
                    e.Graphics.FillRectangle(selectedBrush, e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
                End Using
                e.Graphics.DrawString(e.Node.Text, font, Brushes.White, (e.Bounds.Left + 2), (e.Bounds.Top + 2))

            Else
                ' A node whose label is being edited is not painted, which leaves the edit box
                ' alone.
                If Not e.Node.IsEditing Then
                    e.Graphics.FillRectangle(Brushes.White, e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
                    e.Graphics.DrawString(e.Node.Text, Me.gblQuestionTreeView.Font, Brushes.Black, (e.Bounds.Left + 2), (e.Bounds.Top + 2))
                End If
                ' Setting a node's colour repaints the tree, so it is set only when it differs.
                If e.Node.ForeColor <> Color.Black Then e.Node.ForeColor = Color.Black
            End If
        Catch ex As Exception
            LogException(ex, ":tvwInputTree_DrawNode")
        End Try
    End Sub
#End Region

#Region " Window form events "
    ''' <summary>
    ''' Drag state for moving the form by its title area: whether the mouse button is down, and the
    ''' cursor's offset from the form's top-left corner.
    ''' </summary>
    Private _mouseDown As Boolean
    Private _xDifference As Integer
    Private _yDifference As Integer

    ''' <summary>
    ''' Records the cursor's offset from the form's top-left corner. A form at (100, 50) with the
    ''' cursor at (130, 60) gives an offset of (30, 10).
    ''' </summary>
    Private Sub frmQuestionLibrary_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlTitle.MouseDown, Me.MouseDown, lblTitle.MouseDown
        Try
            _xDifference = Control.MousePosition.X - Location.X
            _yDifference = Control.MousePosition.Y - Location.Y
            _mouseDown = True
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.frmQuestionLibrary_MouseDown")
        End Try

    End Sub

    Private Sub frmQuestionLibrary_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlTitle.MouseMove, Me.MouseMove, lblTitle.MouseMove
        Try
            If _mouseDown Then
                ' Keeps that offset as the mouse moves, so a cursor at (200, 90) puts the form at
                ' (170, 80).
                Location = New Point(Control.MousePosition.X - _xDifference, Control.MousePosition.Y - _yDifference)
            End If
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.frmQuestionLibrary_MouseMove")
        End Try
    End Sub

    Private Sub frmQuestionLibrary_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlTitle.MouseUp, Me.MouseUp, lblTitle.MouseUp
        _mouseDown = False
    End Sub

    ''' <summary>
    ''' Escape closes the form without choosing a question.
    ''' </summary>
    Private Sub frmQuestionLibrary_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            LogException(ex, "frmQuestionLibrary.vb.frmQuestionLibrary_KeyDown")
        End Try
    End Sub
#End Region

End Class
