' Shared helpers for the interaction editor are grouped here. RemoveHyperlinkTags strips web and
' mail addresses from a rich text box's RTF and records each one in the shared links dictionary.
' Small text helpers replace line feeds, move a trailing symbol run to the front of a string, map
' code points and detect non-ASCII text. ShowToolTip places the shared ToolTipPanel next to a help
' icon, and CloseToolTip hides it again. Files under ServerAssets are moved into the interaction
' data folders, and two Win32 layout structures are declared for interop.
Imports System.IO.File
Imports System.IO
Imports System.Text.RegularExpressions
Imports REngine.Publisher
Imports System.Runtime.InteropServices
Imports REnginePathManager.REnginePathManager
Imports AxShockwaveFlashObjects
Imports System.Drawing
Imports REngineInteractionManager.REngineInteractionManager
Imports REngine.Chabby

Partial Public NotInheritable Class Utils
#Region "Declaration Section"
#Region " ENUMS "
    ''' <summary>
    ''' The values are explicit and not contiguous: 10 to 20 are unused and Flash is 21. Any code
    ''' that converts stored integers must use these exact numbers rather than the ordinal
    ''' positions.
    ''' </summary>
    Public Enum EnmActionType
        EnmNone = 0
        EnmPicture = 1
        EnmSlideShow = 2
        EnmSound = 3
        EnmVideo = 4
        EnmHtml = 5
        EnmTextFile = 6
        EnmOtherResources = 7
        EnmFlashInteractivity = 8
        EnmPdfFile = 9
        EnmFlash = 21
        EnmCSV = 22
    End Enum

    'Application types for Multipleupload control, used to identify app type from which MU control call
    Public Enum MSApplications
        ''' <summary>
        ''' No values are given, so WORD is 0, ACCESS is 1 and EXCEL is 2.
        ''' </summary>
        WORD
        ACCESS
        EXCEL
    End Enum
    ''' <summary>
    ''' Values 2, 5 and 7 are skipped, so these numbers cannot be used as a contiguous toolbar
    ''' index.
    ''' </summary>
    Public Enum EnmTlbEditor
        EnmUndo = 0
        EnmRedo = 1
        EnmSave = 3
        EnmCancel = 4
        EnmSaveAsExample = 6
        EnmHelp = 8
    End Enum
#End Region
#Region " Constants  "

    'New constants in REngine6.2
    Public Enum ExportFileType
        XML
        XLS
    End Enum

    ''' <summary>
    ''' Each member names a numeric error code, so an error number can be compared with these
    ''' members directly.
    ''' </summary>
    Public Enum EnmErrorConstants
        EnmDuplicateName = 3022
        EnmCancelError = 32755
        EnmPermissionDenied = 70
    End Enum
#End Region
#Region " Variables  "
    'Added a variable for accesing all users folder path from Windows API 7.1
#End Region
#End Region
#Region " Instance methods which are to be used throughout the Project  "
#Region "Remove Hyperlink Tags"
    'Removes hyperlink tags from RTF
    Public Shared Function RemoveHyperlinkTags(ByVal prmRichTextBox As Object, Optional ByVal mblnHyperlinkEnabled As Boolean = False) As String
        ' The temporary box renders the edited RTF so that plain text can be read back. The
        ' Finally block disposes it on every path.
        Dim objRichTextBox As New RichTextBox
        Try
            Dim lintIndex As Integer
            Dim lstrDefaultTag As String
            Dim lstrToAddTag As String

            Dim lfindHyperlinkPatternRegex As New Regex("(\s(?<text>([\s\w\.]*?))<(?<link>(.*?))>)|([""'\s]*((WWW)|(FTP)|(HTTP)|(HTTPS)|(MAILTO)|(ftp)|(http)|(https)|(www)|(mailto))([a-zA-Z0-9_\./!$^*@%#&=?+->]+))[""'\s]*", RegexOptions.Compiled)
            Dim lClearLinkRegex As New Regex("\s[""']*((http)|(https)|(www)|(mailto))([a-zA-Z\./%#&=?+->]+)[""'\s]*")
            Dim lfindPatternRegex As New Regex("HYPERLINK\s(?<link>[""']*([a-zA-Z\./:@%#&=?+->]+))[""']*\s(.*?)([\{\s]+)(?<alt>(.*?))\}\}\}")
            Dim lstrData As String = String.Empty

            ' The shared links dictionary is replaced on every call, so it only holds the links
            ' from the most recent text. Keys are the link text plus ":" and a running count, and
            ' values are link targets.
            links = New Dictionary(Of String, String)
            Dim lMatchedString As Match
            Dim lMatchedStringCollection As MatchCollection
            Dim lintGetStartIndex As Integer
            Dim llinkPath As String
            Dim lcontentPath As String
            Dim lintLinkTargetCount As Integer
            Dim lintOffset As Integer
            Dim bln As Boolean

            'Till now the tag is saved in RTF but the content is not removed so remove the content of tag also
            Dim lfindRTFTagsToRemove As New Regex("\\[a-zA-Z0-9]+")
            Dim lRTFEscapeSequence As String

            ' lintOffset is never set here, so it starts at zero. It builds up the total length
            ' removed so far.
            lintLinkTargetCount = 0
            lstrData = prmRichTextBox.Rtf
            If mblnHyperlinkEnabled = True Then
                lMatchedStringCollection = lfindHyperlinkPatternRegex.Matches(lstrData)
                If lMatchedStringCollection.Count > 0 Then
                    lintIndex = 0
                    For Each lMatchedString In lMatchedStringCollection

                        Dim lstrMatchValue As String = lMatchedString.ToString
                        ' Anything from the last hyperlink identifier onward is cut off. This
                        ' trimmed value is only used as the key text when the match has no text
                        ' group.
                        If lMatchedString.ToString.Contains(My.Resources.Resource.HyperlinkIdentifier) Then
                            lintGetStartIndex = lMatchedString.ToString.LastIndexOf(My.Resources.Resource.HyperlinkIdentifier)
                            lstrMatchValue = lMatchedString.ToString().Remove(lintGetStartIndex)
                        End If

                        If lMatchedString.Value.ToLower.Contains("www.") OrElse lMatchedString.Value.ToLower.Contains("http:/") OrElse lMatchedString.Value.ToLower.Contains("mailto:/") OrElse lMatchedString.Value.ToLower.Contains("http://www") OrElse lMatchedString.Value.ToLower.Contains("ftp:/") OrElse lMatchedString.Value.ToLower.Contains("https:/") Then
                            bln = True
                        Else
                            bln = False
                        End If
                        If bln = True Then
                            lcontentPath = lMatchedString.Result("${text}").Trim("."c).Trim(" "c)
                            ' An empty text group means the match is a bare address. In that case
                            ' the match, up to any hyperlink identifier, is both the key text and
                            ' the source of the link.
                            If String.IsNullOrEmpty(lcontentPath) Then
                                lcontentPath = lstrMatchValue
                                llinkPath = GetLink(lcontentPath.Trim.Trim(""""c))
                            Else
                                llinkPath = lMatchedString.Result("${link}")
                            End If
                            ' Match indexes refer to the original RTF, so each position is shifted
                            ' by the length already removed. For example, a first match of length
                            ' 5 at index 10 sets the offset to -5, so a later match at index 30 is
                            ' cut at 25.
                            lstrData = lstrData.Remove(lMatchedString.Index + lintOffset, lMatchedString.Value.Length)
                            lRTFEscapeSequence = ""
                            ' The replacement is empty, so this insert leaves the text unchanged
                            ' and the offset shrinks by the full match length.
                            lstrData = lstrData.Insert(lMatchedString.Index + lintOffset, lRTFEscapeSequence)
                            ' The counter grows with every added link, so the same link text found
                            ' twice still gets two separate keys.
                            If Not links.ContainsKey(lcontentPath.Trim & ":" & lintLinkTargetCount.ToString) Then
                                links.Add(lcontentPath.Trim.Trim(""""c) & ":" & lintLinkTargetCount.ToString, llinkPath)
                                lintLinkTargetCount = lintLinkTargetCount + 1
                            End If
                            lintIndex += 1
                            lintOffset += lRTFEscapeSequence.Length - lMatchedString.Value.Length
                        End If

                    Next
                End If
            End If
            ' The RTF without the links is loaded back into the box, and the custom marker is
            ' removed from the plain text. If an exception occurs it is logged and the function
            ' returns Nothing.
            objRichTextBox.Rtf = lstrData
            Return objRichTextBox.Text.Replace("#Rap-Custom#", "")
        Catch ex As Exception
            LogException(ex, "Utils.RemoveHyperlinkTags")
        Finally
            objRichTextBox.Dispose()
            objRichTextBox = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Each line feed (character 10) becomes a space, and carriage returns are kept. For example,
    ''' "a" CR LF "b" becomes "a" CR " b". A Nothing input throws, the error is logged, and an empty
    ''' string is returned.
    ''' </summary>
    Public Shared Function RemoveLineBreakFromRTF(ByVal prmRTFText As String) As String
        Dim i As Integer = 0
        Dim lReturnString As String = ""
        Try
            ' i runs from 1 because Mid is 1-based, while Substring needs i - 1.
            For i = 1 To prmRTFText.Length
                If prmRTFText.Substring(i - 1, 1) = Convert.ToChar(10) Then
                    lReturnString += " "
                Else
                    lReturnString += Mid(prmRTFText, i, 1)
                End If
            Next
        Catch ex As Exception
            LogException(ex, "Utils.RemoveLineBreakFromRTF")
        End Try
        Return lReturnString
    End Function

#End Region

    'function updates the Arabic String.
    Public Shared Function UpdateString(ByVal ArabicText As String) As String
        ' Each symbol is tested against the end of the original text. Only the symbol equal to the
        ' last character matches, so the run of that one symbol is moved to the front. For
        ' example, "abc.." becomes "..abc", and "abc?." becomes ".abc?".
        Dim symbols() As String = {".", "?", "!", ",", "'", "-", "_", "/", "+", """", "\", ";", ":", "@", "#", "$", "%", "^", "&", "*", "~", "`", "|"}
        Dim counts As Integer = 0
        Dim symbol As String = String.Empty
        Dim count As Integer = 0
        Dim lstr As String = String.Empty
        Try
            For outer = 0 To symbols.Length - 1
                counts = ArabicText.Length - 1
                For inner = 0 To counts
                    ' Scanning goes from the last character backward and stops at the first
                    ' character that is not the current symbol. symbol and count are never reset,
                    ' so they build up across symbols.
                    If ArabicText(counts - inner) = symbols(outer) Then
                        symbol = symbol & symbols(outer)
                        count = count + 1
                    Else
                        Exit For
                    End If
                Next
                ' lstr is rebuilt from the original text on each pass, so only the totals from the
                ' last pass matter. Empty text gives an empty result, and text made only of one
                ' symbol is returned unchanged.
                lstr = ArabicText.Remove(ArabicText.Length - count, count)
                lstr = lstr.Insert(0, symbol)
            Next
            Return lstr
        Catch ex As Exception
            LogException(ex, "Utils.UpdateString")
        End Try
        Return lstr
    End Function

    ''' <summary>
    ''' Each listed code point maps to one transliteration character, and paired cases map two code
    ''' points to the same vowel. Any other value is returned unchanged as its own character through
    ''' ChrW.
    ''' </summary>
    Private Shared Function ConvertChar(ByRef c As Integer) As Char
        Select Case c
            Case &H710 : Return "’"
            Case &H712 : Return "b"
            Case &H713 : Return "g"
            Case &H715 : Return "d"
            Case &H717 : Return "h"
            Case &H718 : Return "w"
            Case &H719 : Return "z"
            Case &H71A : Return "ḥ"
            Case &H71B : Return "ṭ"
            Case &H71D : Return "y"
            Case &H71F : Return "k"
            Case &H720 : Return "l"
            Case &H721 : Return "m"
            Case &H722 : Return "n"
            Case &H723 : Return "s"
            Case &H725 : Return "‘"
            Case &H726 : Return "p"
            Case &H728 : Return "ṣ"
            Case &H729 : Return "q"
            Case &H72A : Return "r"
            Case &H72B : Return "š"
            Case &H72C : Return "t"
            Case &H730, &H731 : Return "a"
            Case &H733, &H734 : Return "ā"
            Case &H736, &H737 : Return "e"
            Case &H73A, &H73B : Return "i"
            Case &H73D, &H73E : Return "u"
            Case &H331 : Return ")"
            Case Else : Return ChrW(c) 'return original
        End Select
    End Function
    ''' <summary>
    ''' The result is True when at least one character has a code above 128, so any non-ASCII letter
    ''' qualifies, not only Arabic. Code 128 itself does not count. Empty text gives False, and a
    ''' Nothing argument is logged and also gives False.
    ''' </summary>
    Public Shared Function IsArabic(ByVal text As String) As Boolean
        Dim count As Integer = 0
        Try
            For Each c As Char In text
                If Convert.ToInt32(c) > 128 Then count += 1
            Next
            Return If(count > 0, True, False)
        Catch ex As Exception
            LogException(ex, "Utils.IsArabic")
        End Try
    End Function
    Public Shared Sub SetFlashVariableForAS3(ByVal inputString As String, ByRef swfObject As AxShockwaveFlash)
        Try
        Catch ex As Exception
            LogException(ex, "Utils.SetVariableForAS3")
        End Try
    End Sub

#Region " Procedure comment "

    '-------------------------------------------------------------------------------
    'Procedure Name : <Name>ShowToolTip</Name>
    'Parameters     : prmToolTipIcon As Control
    'Returns        : void
    'Date Created   : 26/03/2014
    '-------------------------------------------------------------------------------

#End Region

    ''' <summary>
    ''' The icon's Tag supplies the text. The first child of the shared ToolTipPanel shows it, and
    ''' the panel is sized and placed near the icon. Nothing happens when ToolTipPanel is Nothing.
    ''' </summary>
    Public Shared Sub ShowToolTip(ByVal prmToolTipIcon As System.Windows.Forms.Control)
        Dim lintSumX As Integer = 0, lintSumY As Integer = 0
        Dim lcntControlTemp As Control = Nothing
        Dim lcntControlPanel As Control = Nothing
        Dim lPnlToolTip As Control = Nothing
        Dim lintY As Integer = 0
        Dim lintX As Integer = 0
        Dim lintTempY As Integer = 0
        Dim lintTempX As Integer = 0

        Try
            If ToolTipPanel Is Nothing Then Exit Sub
            lcntControlPanel = ToolTipPanel
            With lcntControlPanel
                lPnlToolTip = .Controls.Item(0)
                .Visible = True
                lPnlToolTip.Text = prmToolTipIcon.Tag
                .BringToFront()

                ' The width is 300 scaled by the editor's screen factor. The height is the wrapped
                ' text height plus 20, and the outer panel adds a 10 pixel margin on each axis.
                lPnlToolTip.Width = (300 * frmInteractionEditor.ScreenWidth)
                Using lgrpMeasure As Graphics = lPnlToolTip.CreateGraphics()
                    lPnlToolTip.Height = lgrpMeasure.MeasureString(lPnlToolTip.Text, lPnlToolTip.Font, lPnlToolTip.Width).Height + 20
                End Using
                .Width = lPnlToolTip.Left + lPnlToolTip.Width + 10
                .Height = lPnlToolTip.Top + lPnlToolTip.Height + 10

                lcntControlTemp = prmToolTipIcon
                ' Left and Top are summed up the parent chain to get the icon's offset inside its
                ' SplitterPanel. If there is no SplitterPanel ancestor, Parent becomes Nothing and
                ' the exception is logged, leaving the tooltip visible but not moved.
                Do

                    If TypeOf lcntControlTemp Is SplitterPanel Then
                        Exit Do
                    End If
                    lintSumX += lcntControlTemp.Left
                    lintSumY += lcntControlTemp.Top
                    lcntControlTemp = lcntControlTemp.Parent
                Loop


                If frmInteractionEditor.RightFlag = True Then
                    lintTempY = gfrmInteractivityEditor.Parent.Top + gfrmInteractivityEditor.SplitContainer1.Panel2.Top + lintSumY
                    lintY = lintTempY
                    ' When the icon is lower than the tooltip's height, the tooltip goes above it.
                    ' For example, Y = 200 and Height = 80 give 200 - 80 + 23 = 143, while Y = 50
                    ' gives 80 - 50 - 28 = 2. A negative result is clamped to 0 below.
                    If lintY > .Height Then
                        lintY = lintY - .Height
                        lintY = lintY + 23
                    Else
                        lintY = .Height - lintY
                        lintY = lintY - 28
                    End If

                    lintTempX = gfrmInteractivityEditor.SplitContainer1.Panel2.Left + lintSumX
                    lintX = lintTempX
                    ' The horizontal offset is only mirrored in the same way when the right-side
                    ' flag is set. On the left side the raw X is kept.
                    If lintX > .Width Then
                        lintX = lintX - .Width
                    Else
                        lintX = .Width - lintX
                    End If

                Else
                    lintTempY = gfrmInteractivityEditor.Parent.Top + gfrmInteractivityEditor.SplitContainer1.Panel1.Top + lintSumY
                    lintY = lintTempY
                    If lintY > .Height Then
                        lintY = lintY - .Height
                        lintY = lintY + 23
                    Else
                        lintY = .Height - lintY
                        lintY = lintY - 28
                    End If
                    lintTempX = gfrmInteractivityEditor.SplitContainer1.Panel1.Left + lintSumX
                    lintX = lintTempX
                End If
                If lintY > 0 Then
                    .Top = lintY
                Else
                    .Top = 0
                End If
                ' Icons at a vertical position of 146 or less shift by the icon width on the left
                ' side. Lower icons are nudged 35 pixels toward the panel, depending on the side.
                If lintTempY <= 146 Then
                    If frmInteractionEditor.RightFlag = True Then
                        .Left = lintX
                    ElseIf frmInteractionEditor.RightFlag = False Then
                        .Left = lintX + prmToolTipIcon.Width
                    End If
                Else
                    If frmInteractionEditor.RightFlag = True Then
                        .Left = lintX + 35
                    ElseIf frmInteractionEditor.RightFlag = False Then
                        .Left = lintX - 35
                    End If

                End If

            End With
        Catch ex As Exception
            LogException(ex, "Utils.ShowToolTip")
        End Try
    End Sub
    Public Shared Sub CloseToolTip()
        Try
            ' The panel is only hidden when it exists and is visible, so calling this repeatedly
            ' does nothing extra.
            If ToolTipPanel IsNot Nothing AndAlso ToolTipPanel.Visible = True Then
                ToolTipPanel.Visible = False
            End If
        Catch ex As Exception
            LogException(ex, "Utils.CloseToolTip")
        End Try
    End Sub

    ''' <summary>
    ''' Files directly in ServerAssets move up into InteractionData, and files in its first
    ''' subfolder move into IM_Images. Each file is copied with overwrite and then deleted, so
    ''' existing files with the same name are replaced. If ServerAssets is missing, the error is
    ''' logged and nothing moves.
    ''' </summary>
    Public Shared Sub MoveInteractionDataAssets()
        Dim sourceDirectoryPath As String = Utils.AllUsersApplicationDataPath & "\" & INIManager.ApplicationName & "\InteractionData\"
        Dim destinationDirectoryPath As String = Utils.AllUsersApplicationDataPath & "\" & INIManager.ApplicationName & "\InteractionData\IM_Images\"

        Dim assetsFolderName As String = "\ServerAssets\"

        Try
            Dim rootSourceDirectoryInfo As New DirectoryInfo(sourceDirectoryPath & assetsFolderName)
            Dim filesArray() As FileInfo = rootSourceDirectoryInfo.GetFiles()
            Dim dirArray() As DirectoryInfo = rootSourceDirectoryInfo.GetDirectories()

            ' Only the first subdirectory of ServerAssets is moved. With no subdirectory only
            ' the root files are moved.
            Dim folderSourceDirectoryInfo As DirectoryInfo = If(dirArray.Length > 0, New DirectoryInfo(sourceDirectoryPath & assetsFolderName & dirArray(0).ToString()), Nothing)
            Dim fileInfoArray() As FileInfo = If(folderSourceDirectoryInfo IsNot Nothing, folderSourceDirectoryInfo.GetFiles(), New FileInfo() {})

            ' The destination is created before any copy, so copies into IM_Images do not fail on
            ' a fresh install. Emptied source folders are not deleted.
            If Not System.IO.Directory.Exists(destinationDirectoryPath) Then
                System.IO.Directory.CreateDirectory(destinationDirectoryPath)
            End If

            'move files from the root assets folder to the interaction data folder
            For Each file As FileInfo In filesArray
                file.CopyTo(sourceDirectoryPath & file.Name, True)
                file.Delete()
            Next

            ''move files of the subdirectory to the destination folder
            For Each file As FileInfo In fileInfoArray
                file.CopyTo(destinationDirectoryPath & file.Name, True)
                file.Delete()
            Next
        Catch ex As Exception
            LogException(ex, ":MoveInteractionDataAssets()")
        End Try
    End Sub
#End Region

#Region "WIN APIs"

    ''' <summary>
    ''' Pack 2 with eight 16-bit fields gives the 16-byte Win32 SYSTEMTIME layout with no padding.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)>
    Public Structure SYSTEMTIME
        Public wYear As Short
        Public wMonth As Short
        Public wDayOfWeek As Short
        Public wDay As Short
        Public wHour As Short
        Public wMinute As Short
        Public wSecond As Short
        Public wMilliseconds As Short
    End Structure

    ''' <summary>
    ''' The fields follow the 44-byte binary TZI time zone layout: three 32-bit biases in minutes,
    ''' then the standard and daylight transition times. The field order must not change for
    ''' marshalling to work.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)>
    Public Structure TZI
        Public Bias As Integer
        Public StandardBias As Integer
        Public DaylightBias As Integer
        Public StandardDate As SYSTEMTIME
        Public DaylightDate As SYSTEMTIME
    End Structure

#End Region

End Class
