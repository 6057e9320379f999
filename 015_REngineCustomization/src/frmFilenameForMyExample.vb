' Asks the user for a name for a saved example, checks it, and prepares a matching folder tree on
' disk before closing with OK. The OK handlers trim the text and reject empty input. They then run
' CheckFileName to refuse path characters and dots, and call CheckForExistingFolder. That method
' either creates a fresh folder for the name, or, if the user agrees to overwrite, deletes the old
' folder, removes the matching category node from mXMLDocumnet, saves the XML and recreates the
' folders. The caller must set mXMLDocumnet before the overwrite path can run, and reads the
' outcome through DialogResult. The other handlers swap plain and hover button images, forward
' clicks from the styled buttons, filter keystrokes and let the user drag the window.
Imports System.IO
Imports System.Xml
Imports REngineCustomization.Utils
Imports REnginePermitManager.PermitDataItems
Imports REnginePermitManager.PermitManager
Imports REnginePathManager.REnginePathManager

Partial Public Class frmFilenameForMyExample
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' After the designer builds the controls, the window icon is loaded from the install path,
    ''' using the application name plus ".ico". Any failure, such as a missing icon file, is logged
    ''' and the form keeps its default icon.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Try
            Dim stremFilePath As String
            Dim strIconFileName As String
            Dim objINI As REnginePathManager.REnginePathManager.INIFile
            objINI = INIManager()
            stremFilePath = objINI.ApplicationInstallPath
            strIconFileName = objINI.ApplicationName & ".ico"
            Me.Icon = New System.Drawing.Icon(IO.Path.Combine(stremFilePath, strIconFileName))
        Catch ex As Exception
            LogException(ex, "frmFilenameForMyExample.New")
        End Try
    End Sub

#End Region
    Public mstrFileName As String
    ''' <summary>
    ''' XML document supplied by the caller. CheckForExistingFolder removes a category node from it
    ''' and saves it when an existing example is overwritten, so it must be loaded before that path
    ''' runs.
    ''' </summary>
    Public mXMLDocumnet As XmlDocument
    Private Const CLASSNAME As String = "frmFilenameForMyExample"

    ''' <summary>
    ''' Shared by the command button and both image buttons, so every way of pressing OK runs the
    ''' same three checks. Each failure leaves the dialog open with focus back in the text box. Only
    ''' a name that passes all three sets DialogResult to OK and closes.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click, btnOk.Click, btnOkOver.Click
        Dim iMsgBoxResult As Integer
        ' Trimming in place means the checks and the folder name use the same text the user sees;
        ' for example "  Demo " becomes "Demo".
        txtFilename.Text = txtFilename.Text.Trim

        If Trim(txtFilename.Text) = "" Then
            iMsgBoxResult = MsgBox(My.Resources.Resource.str293, vbInformation, GetString(101))
            txtFilename.Focus()
            Exit Sub
        End If

        If CheckFileName() = False Then
            iMsgBoxResult = MsgBox(My.Resources.Resource.str294, vbCritical, GetString(101))
            ' Clearing the rejected text forces the user to type a new name rather than edit the
            ' bad one.
            txtFilename.Text = ""
            txtFilename.Focus()
            Exit Sub
        End If

        'check if folder exists with name _txtFileName.Text
        If (CheckForExistingFolder(txtFilename.Text) = False) Then
            ' Reached both when the user declines to overwrite and when an exception was logged,
            ' so the name is cleared in either case.
            txtFilename.Text = ""
            txtFilename.Focus()
            Exit Sub
        Else
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Prefills a default name. When the application name matches one of three names, ignoring
    ''' case, it applies resource colours parsed from HTML colour strings and gradient images to the
    ''' title panel and the two styled buttons. Any other name keeps the designer styling, and the
    ''' three branches set identical values.
    ''' </summary>
    Private Sub frmFilenameForMyExample_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        txtFilename.Text = "Template1"
        Dim formBgColor As Color = ColorTranslator.FromHtml(My.Resources.Resource.FormBackColor)
        Dim formButtonColor As Color = ColorTranslator.FromHtml(My.Resources.Resource.FormButtonColor)
        Dim formTitleColor As Color = ColorTranslator.FromHtml(My.Resources.Resource.FormTitleColor)
        Dim formButtonMouseOverColor As Color = ColorTranslator.FromHtml(My.Resources.Resource.FormButtonMouseOverColor)
        If (INIManager.ApplicationName.ToLower().Equals("raptivity presenter")) Then
            Me.BackColor = formBgColor
            pnlTitlebg.BackColor = formTitleColor
            pnlTitlebg.BackgroundImage = My.Resources.Resource.publish_screen_topbar
            btnOkNew.BackColor = formButtonColor
            btnOkNew.BackgroundImage = My.Resources.Resource.Button_gradient
            btnOkNew.FlatAppearance.MouseDownBackColor = formButtonMouseOverColor
            btnOkNew.FlatAppearance.MouseOverBackColor = formButtonMouseOverColor
            btnCancelNew.BackColor = formButtonColor
            btnCancelNew.BackgroundImage = My.Resources.Resource.Button_gradient
            btnCancelNew.FlatAppearance.MouseDownBackColor = formButtonMouseOverColor
            btnCancelNew.FlatAppearance.MouseOverBackColor = formButtonMouseOverColor
        ElseIf (INIManager.ApplicationName.ToLower().Equals("sitejazzer desktop")) Then
            Me.BackColor = formBgColor
            pnlTitlebg.BackColor = formTitleColor
            pnlTitlebg.BackgroundImage = My.Resources.Resource.publish_screen_topbar
            btnOkNew.BackColor = formButtonColor
            btnOkNew.BackgroundImage = My.Resources.Resource.Button_gradient
            btnOkNew.FlatAppearance.MouseDownBackColor = formButtonMouseOverColor
            btnOkNew.FlatAppearance.MouseOverBackColor = formButtonMouseOverColor
            btnCancelNew.BackColor = formButtonColor
            btnCancelNew.BackgroundImage = My.Resources.Resource.Button_gradient
            btnCancelNew.FlatAppearance.MouseDownBackColor = formButtonMouseOverColor
            btnCancelNew.FlatAppearance.MouseOverBackColor = formButtonMouseOverColor
        ElseIf (INIManager.ApplicationName.ToLower().Equals("raptivity")) Then
            Me.BackColor = formBgColor
            pnlTitlebg.BackColor = formTitleColor
            pnlTitlebg.BackgroundImage = My.Resources.Resource.publish_screen_topbar
            btnOkNew.BackColor = formButtonColor
            btnOkNew.BackgroundImage = My.Resources.Resource.Button_gradient
            btnOkNew.FlatAppearance.MouseDownBackColor = formButtonMouseOverColor
            btnOkNew.FlatAppearance.MouseOverBackColor = formButtonMouseOverColor
            btnCancelNew.BackColor = formButtonColor
            btnCancelNew.BackgroundImage = My.Resources.Resource.Button_gradient
            btnCancelNew.FlatAppearance.MouseDownBackColor = formButtonMouseOverColor
            btnCancelNew.FlatAppearance.MouseOverBackColor = formButtonMouseOverColor
        End If

        ' Focusing the command button raises cmdOk_GotFocus, which shows the hover image of the OK
        ' button from the start.
        Me.cmdOk.Focus()
    End Sub

    ''' <summary>
    ''' Shared by the command button and both cancel images. It reports Cancel so the caller skips
    ''' any follow-up on the name.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click, btnCancel.Click, btnCancelOver.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns False at the first listed character found in the text box, including a dot, so names
    ''' with extensions are refused. InStr is 1-based and returns 0 when the character is absent,
    ''' hence the &gt; 0 tests. For example, "My.Example" fails at the dot check while "My Example"
    ''' passes. The method reads txtFilename directly rather than taking a parameter, and an
    ''' exception also yields False.
    ''' </summary>
    Public Function CheckFileName() As Boolean
        'checks file name
        'valid filename should not contios following chars
        'character		invalid filename character
        '\ 	backslash
        '/ 	forward slash
        '< 	left angle bracket
        '> 	right angle bracket
        ': 	colon (do not use within drive designator)
        '* 	asterisk
        '? 	question mark
        '| 	vertical bar (pipe)
        '. 	dot
        '" 	quotes

        'function returns true if file name is valid 

        Try

            Dim strFileName As String = txtFilename.Text


            If InStr(strFileName, "\") > 0 Then
                Return False
            End If

            If InStr(strFileName, "/") > 0 Then
                Return False
            End If
            If InStr(strFileName, "<") > 0 Then
                Return False
            End If

            If InStr(strFileName, ">") > 0 Then
                Return False
            End If

            If InStr(strFileName, ":") > 0 Then
                Return False
            End If

            If InStr(strFileName, "*") > 0 Then
                Return False
            End If

            If InStr(strFileName, "?") > 0 Then
                Return False
            End If

            If InStr(strFileName, "|") > 0 Then
                Return False
            End If

            If InStr(strFileName, ".") > 0 Then
                Return False
            End If

            ' Chr(34) is the double-quote character, which cannot be written plainly inside a
            ' string literal.
            If InStr(strFileName, Chr(34)) > 0 Then
                Return False
            End If

            Return True

        Catch ex As Exception
            LogException(ex, "frmFilenameForMyExample.CheckFileName")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns True only after a fresh folder named pstrFileName, with Pics, Waves and Video
    ''' subfolders, has been created under MyExamples in the all-users application data tree. An
    ''' existing name prompts the user: No returns False, and Yes deletes and rebuilds the folder
    ''' and updates the XML. Any exception is logged and returns False.
    ''' </summary>
    Public Function CheckForExistingFolder(ByVal pstrFileName As String) As Boolean
        Try

            Dim objfso As Object, strUserPath As String
            Dim xmlNodeCatagories, xmlCat As XmlNode
            Dim xNodes As XmlNodeList
            ' Late-bound COM file-system object, so its FolderExists, CreateFolder, DeleteFile and
            ' DeleteFolder calls are resolved at run time. Any failure in them surfaces as an
            ' exception caught below.
            objfso = CreateObject("Scripting.FileSystemObject")
            strUserPath = AllUsersApplicationDataPath & "\" & INIManager.ApplicationName & "\Interactivities\\IDX"


            If Not objfso.FolderExists(strUserPath & "\MyExamples") Then
                ' Directory.CreateDirectory also builds missing parent folders, so the first run
                ' works even when the application data tree does not exist yet.
                IO.Directory.CreateDirectory(strUserPath & "\MyExamples")
            End If

            If objfso.FolderExists(strUserPath & "\MyExamples") Then


                'if folder with _txtFilename does not exsists then create it
                If Not objfso.FolderExists(strUserPath & "\MyExamples\" & pstrFileName) Then
                    ' CreateFolder makes one level at a time, so the example folder must exist
                    ' before its three subfolders are added.
                    objfso.CreateFolder(strUserPath & "\MyExamples\" & pstrFileName)
                    'add folders also
                    objfso.CreateFolder(strUserPath & "\MyExamples\" & pstrFileName & "\Pics")
                    objfso.CreateFolder(strUserPath & "\MyExamples\" & pstrFileName & "\Waves")
                    objfso.CreateFolder(strUserPath & "\MyExamples\" & pstrFileName & "\Video")
                    Return True
                Else

                    'if folder with pstrfilename exists then 
                    'messagebox that example with this name exists do you want to overwrite
                    If objfso.FolderExists(strUserPath & "\MyExamples\" & pstrFileName) Then
                        Dim strRawMsg As String = vbCrLf
                        Dim strOverwrieExampleMsg As String = GetString(215)
                        Dim strOverwrieExampleQuestionMsg As String = GetString(216)
                        Dim strMsg As String = strOverwrieExampleMsg & strRawMsg & strOverwrieExampleQuestionMsg

                        ' vbQuestion + vbYesNo shows a question icon with Yes and No buttons, and
                        ' only Yes proceeds to the delete-and-rebuild path.
                        Dim iMsgBoxResult As Integer = MsgBox(strMsg, vbQuestion + vbYesNo, GetString(101))
                        If (iMsgBoxResult = CInt(MsgBoxResult.Yes)) Then

                            ' The dll named after the example and the three subfolders are removed
                            ' first, then the example folder itself.
                            If objfso.FileExists(strUserPath & "\MyExamples\" & pstrFileName & "\" & pstrFileName & ".dll") Then objfso.DeleteFile(strUserPath & "\MyExamples\" & pstrFileName & "\" & pstrFileName & ".dll")

                            If objfso.FolderExists(strUserPath & "\MyExamples\" & pstrFileName & "\Pics") Then objfso.DeleteFolder(strUserPath & "\MyExamples\" & pstrFileName & "\Pics")
                            If objfso.FolderExists(strUserPath & "\MyExamples\" & pstrFileName & "\Waves") Then objfso.DeleteFolder(strUserPath & "\MyExamples\" & pstrFileName & "\Waves")
                            If objfso.FolderExists(strUserPath & "\MyExamples\" & pstrFileName & "\Video") Then objfso.DeleteFolder(strUserPath & "\MyExamples\" & pstrFileName & "\Video")
                            objfso.DeleteFolder(strUserPath & "\MyExamples\" & pstrFileName)


                            ' Uses the first child of the first Catagories element anywhere in the
                            ' document as the parent of the category entries. If that node is
                            ' missing, the exception is logged and the result is False, even
                            ' though the folders were already deleted.
                            xmlNodeCatagories = mXMLDocumnet.DocumentElement.SelectSingleNode("//Catagories").ChildNodes(0)

                            xNodes = xmlNodeCatagories.ChildNodes
                            For i As Integer = 0 To xNodes.Count - 1
                                xmlCat = xNodes(i)

                                ' Matches the category whose name attribute equals the example
                                ' name ignoring case, so "demo" matches "Demo". Exit For removes
                                ' only the first match and stops walking the child list once it
                                ' has changed.
                                If xmlCat.Attributes.GetNamedItem("name").Value.ToLower = pstrFileName.ToLower Then
                                    xmlNodeCatagories.RemoveChild(xmlCat)
                                    Exit For
                                End If
                            Next

                            ' Writes to mstrMyExampleXMLPath, a path not declared in this class.
                            ' This makes the removal persist before the folders are recreated.
                            mXMLDocumnet.Save(mstrMyExampleXMLPath)

                            ' Rebuilds the same empty structure as a brand-new example, so an
                            ' overwritten example starts with no pictures, sounds or videos.
                            objfso.CreateFolder(strUserPath & "\MyExamples\" & pstrFileName)
                            objfso.CreateFolder(strUserPath & "\MyExamples\" & pstrFileName & "\Pics")
                            objfso.CreateFolder(strUserPath & "\MyExamples\" & pstrFileName & "\Waves")
                            objfso.CreateFolder(strUserPath & "\MyExamples\" & pstrFileName & "\Video")
                            Return True
                        Else
                            Return False
                        End If
                    End If

                End If


            End If

            Return False
        Catch ex As Exception
            LogException(ex, "frmFilenameForMyExample.CheckForExistingFolder")
            Return False
        End Try

    End Function


    ''' <summary>
    ''' The plain and hover OK images are swapped by visibility. MouseEnter and MouseHover both show
    ''' the hover image, and the hover image's own MouseLeave restores the plain one.
    ''' </summary>
    Private Sub btnOk_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.MouseEnter
        Try
            btnOk.Visible = False
            btnOkOver.Visible = True
        Catch ex As Exception
            LogException(ex, "frmFilenameForMyExample.btnOk_MouseEnter")
        End Try
    End Sub

    Private Sub btnOk_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.MouseHover
        Try
            btnOk.Visible = False
            btnOkOver.Visible = True
        Catch ex As Exception
            LogException(ex, "frmFilenameForMyExample.btnOk_MouseHover")
        End Try
    End Sub

    Private Sub btnOkOver_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOkOver.MouseLeave
        Try
            btnOk.Visible = True
            btnOkOver.Visible = False
        Catch ex As Exception
            LogException(ex, "frmFilenameForMyExample.btnOkOver_MouseLeave")
        End Try
    End Sub

    ''' <summary>
    ''' Same visibility swap as for OK, applied to the plain and hover Cancel images.
    ''' </summary>
    Private Sub btnCancel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.MouseEnter
        Try
            btnCancel.Visible = False
            btnCancelOver.Visible = True
        Catch ex As Exception
            LogException(ex, "frmFilenameForMyExample.btnCancel_MouseEnter")
        End Try
    End Sub

    Private Sub btnCancel_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.MouseHover
        Try
            btnCancel.Visible = False
            btnCancelOver.Visible = True
        Catch ex As Exception
            LogException(ex, "frmFilenameForMyExample.btnCancel_MouseHover")
        End Try
    End Sub

    Private Sub btnCancelOver_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelOver.MouseLeave
        Try
            btnCancel.Visible = True
            btnCancelOver.Visible = False
        Catch ex As Exception
            LogException(ex, "frmFilenameForMyExample.btnCancelOver_MouseLeave")
        End Try
    End Sub

    ''' <summary>
    ''' Keyboard focus on the OK command mirrors the mouse hover state, so the highlighted image
    ''' also follows focus.
    ''' </summary>
    Private Sub cmdOk_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.GotFocus
        Try
            btnOk.Visible = False
            btnOkOver.Visible = True
        Catch ex As Exception
            LogException(ex, "frmFilenameForMyExample.cmdOk_GotFocus")
        End Try
    End Sub

    Private Sub cmdOk_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.LostFocus
        Try
            btnOk.Visible = True
            btnOkOver.Visible = False
        Catch ex As Exception
            LogException(ex, "frmFilenameForMyExample.cmdOk_LostFocus")
        End Try
    End Sub

    Private Sub cmdCancel_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.GotFocus
        Try
            btnCancel.Visible = False
            btnCancelOver.Visible = True
        Catch ex As Exception
            LogException(ex, "frmFilenameForMyExample.cmdCancel_GotFocus")
        End Try
    End Sub

    Private Sub cmdCancel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.LostFocus
        Try
            btnCancel.Visible = True
            btnCancelOver.Visible = False
        Catch ex As Exception
            LogException(ex, "frmFilenameForMyExample.cmdCancel_LostFocus")
        End Try
    End Sub

    ''' <summary>
    ''' Delegates to the command button so the styled buttons reuse its validation and folder
    ''' handling.
    ''' </summary>
    Private Sub btnOkNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOkNew.Click
        cmdOk.PerformClick()
    End Sub

    Private Sub btnCancelNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelNew.Click
        cmdCancel.PerformClick()
    End Sub

    ''' <summary>
    ''' Lets through only digits (48–57), uppercase (65–90) and lowercase (97–122) ASCII letters,
    ''' space (32), Enter (13), Backspace (8), hyphen (45) and underscore (95). Setting Handled to
    ''' True discards any other typed character. Pasted text does not raise KeyPress, so
    ''' CheckFileName still sees unfiltered text on OK.
    ''' </summary>
    Private Sub txtFilename_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFilename.KeyPress
        Select Case Asc(e.KeyChar)
            Case 48 To 57 : e.Handled = False
            Case 65 To 90 : e.Handled = False
            Case 97 To 122 : e.Handled = False
            Case 32 : e.Handled = False
            Case 13 : e.Handled = False
            Case 8 : e.Handled = False
            Case 45 : e.Handled = False
            Case 95 : e.Handled = False
            Case Else : e.Handled = True
        End Select
    End Sub


    ''' <summary>
    ''' When the form is shown with ShowDialog, closing without setting DialogResult reports Cancel
    ''' to the caller.
    ''' </summary>
    Private Sub pic_close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Drag state shared by the three mouse handlers: set on MouseDown, read on MouseMove and
    ''' cleared on MouseUp.
    ''' </summary>
    Private _mouseDown As Boolean = False
    Private _xDifference As Integer
    Private _yDifference As Integer
    Private Sub frmFilenameForMyExample_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlTitlebg.MouseDown,
        lblTitle.MouseDown, Me.MouseDown
        Try
            ' Stores the cursor's offset from the form's top-left corner in screen coordinates.
            ' For example, a cursor at 500,300 with the form at 420,280 gives 80,20.
            _xDifference = Windows.Forms.Control.MousePosition.X - Me.Location.X
            _yDifference = Control.MousePosition.Y - Me.Location.Y
            _mouseDown = True
        Catch ex As Exception
            LogException(ex, "frmFilenameForMyExample.frmFilenameForMyExample_MouseDown")
        End Try

    End Sub

    Private Sub frmFilenameForMyExample_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlTitlebg.MouseMove,
        lblTitle.MouseMove, Me.MouseMove
        Try
            If (_mouseDown) Then
                ' Keeps that offset fixed while dragging. With offset 80,20 and the cursor moved
                ' to 550,310, the form moves to 470,290.
                Me.Location = New System.Drawing.Point(Control.MousePosition.X - _xDifference,
                                                       Control.MousePosition.Y - _yDifference)
            End If
        Catch ex As Exception
            LogException(ex, "frmFilenameForMyExample.frmFilenameForMyExample_MouseMove")
        End Try

    End Sub

    Private Sub frmFilenameForMyExample_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlTitlebg.MouseUp, lblTitle.MouseUp, Me.MouseUp
        ' Without this reset, later mouse moves over the form would keep dragging it after the
        ' button is released.
        _mouseDown = False

    End Sub


    Private Sub frmFilenameForMyExample_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Escape closes the form without setting DialogResult, the same way as the close
            ' picture.
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            LogException(ex, "frmFilenameForMyExample.frmFilenameForMyExample_KeyDown")
        End Try
    End Sub

End Class
