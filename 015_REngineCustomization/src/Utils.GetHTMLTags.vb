' Converts the text and formatting of a RichTextControl's inner rich text box into an HTML-like
' string built from html, p, Font, textformat, U, B, I, UL and LI tags, with anchor tags for
' hyperlinks. When the process path contains powerpnt, the whole conversion is handed to an
' external generator program and its output is returned. Otherwise each recognised hyperlink in
' the RTF is rewritten as separator-wrapped display text, and its target is stored in the shared
' links dictionary. The rewritten RTF is then loaded into a private RichTextBox and scanned one
' character at a time, comparing each character's formatting with the previous one's and emitting
' tags at every change. GetHyperlinkTag writes the anchors during that scan, so links must be
' filled before it starts.
#Region " Imports "

Imports System.Text.RegularExpressions
Imports System.Xml
Imports REngineSpellChecker
Imports REngineSkinsManager
Imports REngineChabby

Imports REngineSpellChecker.My

Imports REnginePublisher
Imports REnginePublisher.ContentStructure
Imports REnginePublisher.Objects
Imports REnginePublisher.Utils

#End Region


Partial Public NotInheritable Class Utils

    ''' <summary>
    ''' Takes the rich-edit-control and saves it into HTML tag based string
    ''' </summary>
    ''' <param name="prmRichTextBox">RichEditControl object containing the current text</param>
    ''' <returns>string containing HTML tags</returns>
    ''' ****************************************************************************************************************************************************************
    ''' This function has been debugged THOROUGHLY. Every time you try tampering with this function, do not forget that you are doing it at your own risk. All bullet-lists
    ''' will not be exported after modification of this function. Also, all paragraphs within lists will also lose the correct HTML tags. Please be very clear before modifying
    ''' it.
    ''' ****************************************************************************************************************************************************************
    ''' In some macros/eLaunchers..where we extract data from PPT or Word object ...this function has been called by passing the mblnHyperlinkEnabled as 'True' .Here certain 
    ''' lowercase alphabets are split as "<U>L</U>"(Capital "L" is underlined).So again while importing these macros/eLauncher ,this function needs to be called with it's post 
    ''' imports assignement value 'False' without parameter.This is to compare the URL tags with their display text tags.
    Public Shared Function GetHTMLTags(ByVal prmRichTextBox As RichTextControl, Optional ByVal mblnHyperlinkEnabled As Boolean = False) As String
        Dim strHtmlText As String
        Dim strHTMLTags As String
        ' A private RichTextBox that receives the rewritten RTF; every selection the scan makes
        ' happens on it rather than on the caller's control, and the Finally block disposes it.
        Dim objRichEditControl As New System.Windows.Forms.RichTextBox
        Dim lstTagStack As New List(Of String)
        Dim rxLink As Regex
        Dim intLinkStartPoint As Integer
        Dim objMatch As Match
        Dim blnIsHyperlink As Boolean
        ' Running shift between match positions, which are taken from the unmodified RTF, and the
        ' same positions in the RTF being rewritten. Each replacement adds the helper length minus
        ' the removed length to it.
        Dim intHyperlink As Integer = 0
        Dim intCount As Integer
        Dim intLength As Integer
        Dim intRichEditTextLength As Long
        Dim blnIsBullet As Boolean
        Dim blnIsListOpen As Boolean
        Dim blnIsListItemOpen As Boolean
        Dim blnIsBold As Boolean
        Dim blnIsItalic As Boolean
        Dim blnIsUnderline As Boolean
        Dim blnIsIndentDone As Boolean
        Dim blnIsFontDone As Boolean
        Dim blnHyperlinkString As Boolean
        ' Set once a paragraph has been closed at a line feed. The next character then opens a
        ' fresh paragraph, and at the end the flag suppresses a second closing p tag.
        Dim blnIsfinal As Boolean
        Dim intTagPosition As Integer
        Dim intTagCount As Integer
        ' Index at which the closed tag sat in lstTagStack; after its removal, the tags from that
        ' index onward are the ones that must be reopened.
        Dim intListTag As Integer
        Dim rxRegCommand As Regex
        Dim strLinkHelper As String
        Dim strHyperlinkText As String
        Dim rxHyperlinkText As Regex
        Dim rxLinkHelper_Address As Regex
        Dim chrChar As Char
        Dim strProcessexRTF As String

        ' Marker written on both sides of every hyperlink's display text in the RTF. It is 11
        ' characters long, which is why the scan compares 11 characters and skips 11 plus the text
        ' length.
        Dim hyperlinkSeparator As String = "$$Rap_Sep$$"

        ' Matches one of two forms. The first is a run of text followed by a target in angle
        ' brackets, captured in the groups text and link. The second is a bare address beginning
        ' with WWW, FTP, HTTP, HTTPS or MAILTO in all capitals or all lower case, with optional
        ' quotes or spaces around it. The class range +-> takes every character from plus up to
        ' greater-than, which includes digits, colon, slash and the angle brackets.
        rxLink = New Regex("(\s(?<text>([\s\w\.]*?))<(?<link>(.*?))>)|([""'\s]*((WWW)|(FTP)|(HTTP)|(HTTPS)|(MAILTO)|(ftp)|(http)|(https)|(www)|(mailto))([a-zA-Z0-9_\./!$^*@%#&=?+->]+))[""'\s]*", RegexOptions.Compiled)
        rxLinkHelper_Address = New Regex("\s[""']*((http)|(https)|(www)|(mailto))([a-zA-Z\./%#&=?+->]+)[""'\s]*")
        ' Matches an RTF HYPERLINK field. The link group captures the quoted or bare target, and
        ' alt captures the text after the last run of braces or spaces up to the closing three
        ' braces, which is where the field's displayed result sits.
        rxRegCommand = New Regex("HYPERLINK\s(?<link>[""']*([a-zA-Z\./:@%#&=?+->]+))[""']*\s(.*?)([\{\s]+)(?<alt>(.*?))\}\}\}")
        strProcessexRTF = String.Empty
        '---------------------------------------------------------------------------------------------------------------------------------------------------------------
        'This is done to replace the URI of hyperlink with hyperlinkText(without this ,there is no way to get the link text present in the hyperlink text format),
        'and it's link is stored in links variable for each hyperlink
        links = New Dictionary(Of String, String)
        ' Applied to a field's displayed result so that control words are removed before the text
        ' is searched for inside the RTF.
        rxHyperlinkText = New Regex("\\[a-zA-Z0-9]+") 'this is regular expression to identify any starting with backslash followed by alphaes

        Try


            Dim strLink As String
            Dim objHorizontalAlignment As System.Windows.Forms.VisualStyles.HorizontalAlign
            ' Suffix added to each key of links, so the same display text appearing twice gets two
            ' entries, for example Home:0 and Home:1.
            Dim intStartHop As Integer ' building the links dictionary at this point

            intStartHop = 0
            ' The rewriting below works on this copy of the RTF string, never on the caller's
            ' control.
            strProcessexRTF = prmRichTextBox.rchTextBox.Rtf
            ' Shared flag set from the running executable's path: it is true when that path
            ' contains powerpnt in any letter case, and it selects the external-generator path
            ' just below.
            IsAddinGeneratedRTF = System.Windows.Forms.Application.ExecutablePath.ToLower().Contains("powerpnt")


            ' In that host the conversion is delegated to an external program found in the
            ' Extension folder under INIManager.ApplicationInstallPath.
            If IsAddinGeneratedRTF = True Then
                Dim p As Process = New Process
                Dim psi As ProcessStartInfo = New ProcessStartInfo

                psi.FileName = INIManager.ApplicationInstallPath & "Extension\Generator.exe"
                ' The whole RTF goes on the command line as one quoted argument, its quotes and the
                ' backslashes before them or at its end escaped so that it stays one argument,
                ' followed by the flag as a quoted "True" or "False". The generator's standard
                ' output is returned as is, and none of the processing below runs.
                psi.Arguments = """" & Regex.Replace(Regex.Replace(strProcessexRTF, "(\\*)""", "$1$1\"""), "(\\+)\z", "$1$1") & """" & " " & """" & mblnHyperlinkEnabled.ToString() & """"
                ' Redirecting standard output requires UseShellExecute to be False; CreateNoWindow
                ' keeps a console window from appearing.
                psi.RedirectStandardOutput = True
                psi.UseShellExecute = False
                psi.CreateNoWindow = True

                p.StartInfo = psi
                p.Start()


                ' Output is read to the end before WaitForExit, so the child process cannot block
                ' on a full output pipe while this side waits for it to exit.
                strHtmlText = p.StandardOutput.ReadToEnd()

                p.WaitForExit()
                p.Dispose()

                strHTMLTags = strHtmlText
                Return strHTMLTags

            Else


                ' With hyperlinks enabled, the RTF is searched either for HYPERLINK fields or with
                ' rxLink. Each found link's display text is replaced in the RTF by the
                ' separator-wrapped form, and its target is stored in links.
                If mblnHyperlinkEnabled = True Then

                    If IsAddinGeneratedRTF = True Then

                        ' Each match is one HYPERLINK field. Matches hold positions in the RTF as
                        ' it was before any rewriting, so intHyperlink is added to every index
                        ' used below.
                        Dim lnkColl As MatchCollection = rxRegCommand.Matches(strProcessexRTF)

                        If lnkColl.Count > 0 Then

                            Dim intLinkCount As Integer = 0
                            For Each objMatch In lnkColl
                                ' The display text is the alt group with leading and trailing dots
                                ' and spaces trimmed, then stripped of control words.
                                strHyperlinkText = objMatch.Result("${alt}").Trim(".").Trim(" ")

                                strHyperlinkText = rxHyperlinkText.Replace(strHyperlinkText, "")
                                ' A backslash left after the control words are stripped marks
                                ' where the display text ends, and the text is cut just before it.
                                ' A backslash at position zero does not cut the text.
                                If strHyperlinkText.IndexOf("\") > 0 Then
                                    strHyperlinkText = Mid(strHyperlinkText, 1, strHyperlinkText.IndexOf("\"))
                                End If
                                ' If nothing readable is left, the whole match becomes the display
                                ' text and GetLink derives the target from it; otherwise the
                                ' target comes from the link group.
                                If String.IsNullOrEmpty(strHyperlinkText) Then
                                    strHyperlinkText = objMatch.Value
                                    strLink = Utils.GetLink(strHyperlinkText.Trim().Trim(""""))
                                Else
                                    strLink = Utils.GetLink(objMatch.Result("${link}"))
                                End If

                                ' The display text is located after the first fldrslt inside the
                                ' match, offset by the match start and intHyperlink, and cut out
                                ' of the RTF; the helper is inserted at the same spot.
                                strProcessexRTF = strProcessexRTF.Remove(objMatch.Index + (objMatch.Value.IndexOf(strHyperlinkText, objMatch.Value.IndexOf("fldrslt"))) + intHyperlink, strHyperlinkText.Length)

                                ' The helper is a space, the separator, the text, the separator
                                ' and a space, so its length is the text length plus 24; for Home
                                ' that gives 28 characters.
                                strLinkHelper = " " & hyperlinkSeparator & strHyperlinkText.Trim & hyperlinkSeparator & " "
                                strProcessexRTF = strProcessexRTF.Insert(objMatch.Index + (objMatch.Value.IndexOf(strHyperlinkText, objMatch.Value.IndexOf("fldrslt"))) + intHyperlink, strLinkHelper)

                                ' The key pairs the trimmed display text with intStartHop, and the
                                ' counter advances only when a new entry is added.
                                If links.ContainsKey(strHyperlinkText.Trim & ":" & intStartHop.ToString()) = False Then
                                    links.Add(strHyperlinkText.Trim.Trim(""""c) & ":" & intStartHop.ToString(), strLink)
                                    intStartHop += 1
                                End If
                                intLinkCount = intLinkCount + 1
                                ' Only the display text was replaced here, so the shift grows by
                                ' helper length minus text length; for Home, 28 minus 4 adds 24.
                                intHyperlink += (strLinkHelper.Length - strHyperlinkText.Length)
                            Next
                        End If
                    Else

                        ' rxLink matches both bracketed and bare addresses; only matches
                        ' containing a recognisable scheme or www prefix are rewritten.
                        Dim lnkColl As MatchCollection = rxLink.Matches(strProcessexRTF)

                        If lnkColl.Count > 0 Then

                            Dim intLinkCount As Integer = 0
                            For Each objMatch In lnkColl
                                If objMatch.ToString().Contains(My.Resources.Resource.HyperlinkIdentifier) Then
                                    intLinkStartPoint = objMatch.ToString().LastIndexOf(My.Resources.Resource.HyperlinkIdentifier)
                                    objMatch.ToString().Remove(intLinkStartPoint)
                                End If


                                ' The test lowercases the match, so the prefixes are recognised in
                                ' any letter case, unlike the regex's own alternatives.
                                If objMatch.Value.ToLower.Contains("www.") Or objMatch.Value.ToLower.Contains("http:/") Or objMatch.Value.ToLower.Contains("mailto:/") Or objMatch.Value.ToLower.Contains("http://www") Or objMatch.Value.ToLower.Contains("ftp:/") Or objMatch.Value.ToLower.Contains("https:/") Then
                                    blnIsHyperlink = True
                                Else
                                    blnIsHyperlink = False
                                End If

                                If blnIsHyperlink = True Then
                                    ' For a bare address the text group is empty, so the fallback
                                    ' uses the whole match both as display text and as input to
                                    ' GetLink. For text followed by a bracketed target, the link
                                    ' group is stored as it is, without GetLink.
                                    strHyperlinkText = objMatch.Result("${text}").Trim(".").Trim(" ")

                                    If String.IsNullOrEmpty(strHyperlinkText) Then
                                        strHyperlinkText = objMatch.Value
                                        strLink = Utils.GetLink(strHyperlinkText.Trim().Trim(""""))
                                    Else
                                        strLink = objMatch.Result("${link}")
                                    End If

                                    ' Here the whole match, including any bracketed target, is
                                    ' removed and replaced by the helper, so only the display text
                                    ' survives in the RTF.
                                    strProcessexRTF = strProcessexRTF.Remove(objMatch.Index + intHyperlink, objMatch.Value.Length)

                                    strLinkHelper = " " & hyperlinkSeparator & strHyperlinkText.Trim & hyperlinkSeparator & " "
                                    strProcessexRTF = strProcessexRTF.Insert(objMatch.Index + intHyperlink, strLinkHelper)

                                    If links.ContainsKey(strHyperlinkText.Trim & ":" & intStartHop.ToString()) = False Then
                                        links.Add(strHyperlinkText.Trim.Trim(""""c) & ":" & intStartHop.ToString(), strLink)
                                        intStartHop += 1
                                    End If

                                    intLinkCount = intLinkCount + 1
                                    ' Example: a 40-character match replaced by a 28-character
                                    ' helper makes every later index 12 smaller in the rewritten
                                    ' string, so intHyperlink drops by 12.
                                    intHyperlink = intHyperlink + (strLinkHelper.Length - objMatch.Value.Length)
                                End If
                            Next
                        End If

                    End If

                Else

                    ' With hyperlinks disabled, the same rxLink rewriting is applied, so in either
                    ' mode links end up as separator-wrapped text with their targets in links.
                    Dim lnkColl As MatchCollection = rxLink.Matches(strProcessexRTF)
                    If lnkColl.Count > 0 Then

                        Dim intLinkCount As Integer = 0

                        For Each objMatch In lnkColl
                            ' To find whether the link and the text in ('') is equal
                            If objMatch.ToString.Contains(My.Resources.Resource.HyperlinkIdentifier) Then
                                intLinkStartPoint = objMatch.ToString.LastIndexOf(My.Resources.Resource.HyperlinkIdentifier)
                                objMatch.ToString.Remove(intLinkStartPoint)
                            End If

                            ' is in link text recognizable format?
                            If objMatch.Value.ToLower.Contains("www.") Or objMatch.Value.ToLower.Contains("http:/") Or objMatch.Value.ToLower.Contains("mailto:/") Or objMatch.Value.ToLower.Contains("http://www") Or objMatch.Value.ToLower.Contains("ftp:/") Or objMatch.Value.ToLower.Contains("https:/") Then
                                blnIsHyperlink = True
                            Else
                                blnIsHyperlink = False
                            End If

                            ' If the link is in recognizable form then :
                            If blnIsHyperlink = True Then
                                ' Same rule as the enabled branch: use the text group when
                                ' present, otherwise use the whole match passed through GetLink.
                                strHyperlinkText = objMatch.Result("${text}").Trim(".").Trim(" ")


                                If String.IsNullOrEmpty(strHyperlinkText) Then
                                    strHyperlinkText = objMatch.Value
                                    strLink = Utils.GetLink(strHyperlinkText.Trim().Trim(""""))
                                Else
                                    strLink = objMatch.Result("${link}")
                                End If

                                ' The removal and insertion points include intHyperlink so that
                                ' they land on the match in the already rewritten string.
                                strProcessexRTF = strProcessexRTF.Remove(objMatch.Index + intHyperlink, objMatch.Value.Length)

                                strLinkHelper = " " & hyperlinkSeparator & strHyperlinkText.Trim & hyperlinkSeparator & " "
                                strProcessexRTF = strProcessexRTF.Insert(objMatch.Index + intHyperlink, strLinkHelper)

                                If links.ContainsKey(strHyperlinkText.Trim & ":" & intStartHop.ToString()) = False Then
                                    links.Add(strHyperlinkText.Trim.Trim(""""c) & ":" & intStartHop.ToString(), strLink)
                                    intStartHop += 1
                                End If

                                intLinkCount = intLinkCount + 1
                                ' Keeps later match indexes aligned with the rewritten string, as
                                ' in the enabled branch.
                                intHyperlink = intHyperlink + (strLinkHelper.Length - objMatch.Value.Length)
                            End If
                        Next
                    End If
                End If

            End If

            ' Loading the rewritten RTF turns the separators into plain characters in Text, which
            ' is where the character scan looks for them.
            objRichEditControl.Rtf = strProcessexRTF

            ' The counter restarts at zero for the tag pass, where it is handed to GetHyperlinkTag
            ' with each link found.
            intStartHop = 0

            ' Empty text returns an empty string rather than an html wrapper; the Finally block
            ' still disposes the private control.
            If objRichEditControl.Text.Length = 0 Then
                strHtmlText = ""
                strHTMLTags = strHtmlText
                Return strHTMLTags
            End If

            ' Kept so the whole text can be selected again once the scan ends.
            intRichEditTextLength = objRichEditControl.TextLength
            ' The first character's formatting supplies the opening tags and also seeds the
            ' previous-character values that the loop compares against.
            objRichEditControl.Select(0, 1)
            blnIsBullet = objRichEditControl.SelectionBullet
            Dim selectionColor As Color = objRichEditControl.SelectionColor
            Dim selectionFont As String = objRichEditControl.SelectionFont.FontFamily.Name
            ' Assigning the Single size to a Short rounds it, so sizes are compared as whole
            ' numbers. The tag writes the size plus 5, so 12 points becomes size 17.
            Dim selectionFontSize As Short = objRichEditControl.SelectionFont.Size
            Dim selectionAlignment As System.Windows.Forms.HorizontalAlignment = objRichEditControl.SelectionAlignment


            ' The opening sequence is html, then UL and LI when the first line is bulleted, then a
            ' p whose align is the alignment enum's name such as Left or Center. A Font tag and a
            ' textformat tag follow, the latter carrying the indent in pixels as leftmargin.
            strHtmlText = "<html>"
            If blnIsBullet Then
                strHtmlText += "<UL><LI>"
                blnIsListOpen = True
                blnIsListItemOpen = True
            End If
            strHtmlText += "<p align=""" & (objRichEditControl.SelectionAlignment).ToString & """>"
            strHtmlText += "<Font face=""" & selectionFont & """ size=""" & selectionFontSize + 5 & """ color=""" & GetHTMLColor(selectionColor) & """>"
            If Not blnIsIndentDone Then
                strHtmlText += "<textformat tabstops='[20]' leftmargin='" & objRichEditControl.SelectionIndent & "'>"
                blnIsIndentDone = True
            End If
            blnIsFontDone = False
            ' Tags are pushed in the order U, B, I, so underline is outermost and italic
            ' innermost, and lstTagStack records that order for every later close.
            If objRichEditControl.SelectionFont.Underline Then
                strHtmlText += "<U>"
                blnIsUnderline = True
                lstTagStack.Add("U")
            End If
            If objRichEditControl.SelectionFont.Bold Then
                strHtmlText = strHtmlText & "<B>"
                blnIsBold = True
                lstTagStack.Add("B")
            End If
            If objRichEditControl.SelectionFont.Italic Then
                strHtmlText += "<I>"
                blnIsItalic = True
                lstTagStack.Add("I")
            End If
            ' Characters that need special handling are left for the loop by starting it at
            ' position 1: the loop escapes < and >, and a $ or # may begin a hyperlink marker. Any
            ' other first character is copied here, and the loop starts at position 2.
            If objRichEditControl.Text.Substring(0, 1) = "<" Then
                intLength = 1
            ElseIf objRichEditControl.Text.Substring(0, 1) = ">" Then
                intLength = 1
                'Checking for hyperlink.
            ElseIf objRichEditControl.Text.Substring(0, 1).Equals("$") Or objRichEditControl.Text.Substring(0, 1).Equals("#") Then
                intLength = 1
            Else
                ' To differentiate cases when a entry is multisentence paragraph
                ' and when the user has added a new line as part of the paragraph by hitting ENTER
                ' and also this new line has a list point as its starting
                ' after we take care of the above conditions only then we consider the paragraph as multiline
                strHtmlText += objRichEditControl.Text.Substring(0, 1)
                ' Both outcomes set 2, so a leading line feed is copied like any other character;
                ' it is tested again inside the loop when intCount is 2.
                If objRichEditControl.Text.Substring(0, 1) = Convert.ToChar(10) Then
                    intLength = 2
                Else
                    intLength = 2
                End If
            End If

            ' intCount is 1-based to match Mid, while Substring and Select use intCount minus 1.
            ' The end value is fixed when the loop starts, and the hyperlink branches move
            ' intCount forward themselves to skip marked text.
            For intCount = intLength To objRichEditControl.Text.Length
                ' Checking Hyperlink text in the selection                
                Try
                    ' Reads the alignment of the previous selection before the selection moves; if
                    ' the read fails, the value from the earlier iteration is kept.
                    objHorizontalAlignment = objRichEditControl.SelectionAlignment
                Catch ex As Exception
                End Try
                ' One character is selected at a time, so every Selection property read below
                ' describes just that character.
                objRichEditControl.Select(intCount - 1, 1)
                ' With RightLeftAlign set, each character takes the previous selection's
                ' alignment, so a paragraph keeps the alignment it began with.
                If RightLeftAlign = True Then
                    objRichEditControl.SelectionAlignment = objHorizontalAlignment
                End If
                ' This early hyperlink check runs only when SelectionType equals the combined
                ' MultiChar and Text flags; otherwise markers are handled after the formatting
                ' routines.
                If objRichEditControl.SelectionType = (RichTextBoxSelectionTypes.MultiChar Or RichTextBoxSelectionTypes.Text) Then
                    chrChar = Mid(objRichEditControl.Text, intCount, 1)
                    If chrChar.Equals("$"c) Then
                        Try
                            'Checking for hyperlink.
                            If objRichEditControl.Text.Length >= intCount + 10 Then
                                If objRichEditControl.Text.Substring(intCount - 1, 11).Equals(hyperlinkSeparator) Then
                                    Dim strHyperlink As String
                                    Try
                                        If blnHyperlinkString = False Then
                                            ' The link text is what lies between this separator
                                            ' and the next. Example: with the separator at 1-based
                                            ' position 3, the text starts at 0-based 13; if the
                                            ' next separator is at 0-based 16, the text is the 3
                                            ' characters from 13 to 15.
                                            strHyperlink = objRichEditControl.Text.Substring(intCount + 10, (objRichEditControl.Text.IndexOf(hyperlinkSeparator, intCount + 10)) - (intCount + 10))
                                        End If
                                    Catch ex As Exception
                                    End Try
                                    'Rewriting a hyperlink on save as it is not a hyperlink when entered but tagged with the hyperlink symbol $.
                                    'HTML tag for this hyperlink and Return it to Strhtmltext
                                    strHtmlText += GetHyperlinkTag(True, strHyperlink, intStartHop, intCount) & strHyperlink & "</u></a>"
                                    blnHyperlinkString = False
                                    'To check for bullet points with hyperlink 
                                    blnIsBullet = objRichEditControl.SelectionBullet
                                    ' The current character's formatting becomes the
                                    ' previous-character state, so the text after the link is
                                    ' compared against it.
                                    selectionColor = objRichEditControl.SelectionColor
                                    selectionFont = objRichEditControl.SelectionFont.FontFamily.Name
                                    selectionFontSize = objRichEditControl.SelectionFont.Size
                                    selectionAlignment = objRichEditControl.SelectionAlignment

                                    'As soon as you come accross a hyperlink starting point, jump length of hyperlinktext + 11,else it will continue checking from the current position rather than from current position +1
                                    intCount += 11 + strHyperlink.Length

                                    ' Continue For skips the formatting routines and the character
                                    ' output for this iteration.
                                    Continue For
                                End If
                            ElseIf objRichEditControl.Text.Length >= intCount + 9 Then
                                If objRichEditControl.Text.Substring(intCount - 1, 10).Equals(hyperlinkSeparator) Then
                                    Dim strHyperlink As String
                                    Try
                                        If blnHyperlinkString = False Then
                                            strHyperlink = objRichEditControl.Text.Substring(intCount + 9, (objRichEditControl.Text.IndexOf(hyperlinkSeparator, intCount + 9)) - (intCount + 9))
                                        End If
                                    Catch ex As Exception
                                    End Try

                                    strHtmlText += GetHyperlinkTag(True, strHyperlink, intStartHop, intCount) & strHyperlink & "</u></a>"
                                    blnHyperlinkString = False

                                    'Also consider the formatting of the hyperlink that actually goes before it.
                                    blnIsBullet = objRichEditControl.SelectionBullet
                                    selectionColor = objRichEditControl.SelectionColor
                                    selectionFont = objRichEditControl.SelectionFont.FontFamily.Name
                                    selectionFontSize = objRichEditControl.SelectionFont.Size
                                    selectionAlignment = objRichEditControl.SelectionAlignment

                                    intCount += 11 + strHyperlink.Length
                                    Continue For
                                End If
                            End If
                        Catch ex As Exception
                            ' A failure inside the check is logged, and the character is then
                            ' processed as ordinary text.
                            LogException(ex, "Utils.GetHTMLTags")
                        End Try
                    End If

                End If

#Region " Color Code Handling Routine "

                ' When the colour, font family or whole-point size differs from the previous
                ' character, italic, bold and underline are closed through the tag stack and a new
                ' Font tag is started. These styles are not reopened here, only at the start of a
                ' later paragraph.
                If objRichEditControl.SelectionColor <> selectionColor Or _
                    objRichEditControl.SelectionFont.FontFamily.Name <> selectionFont Or _
                    CShort(objRichEditControl.SelectionFont.Size) <> selectionFontSize Then

                    If blnIsItalic Then
                        For intTagPosition = lstTagStack.Count - 1 To 0 Step -1
                            If lstTagStack.Item(intTagPosition) = "I" Then
                                strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                                lstTagStack.RemoveAt(intTagPosition)
                                intListTag = intTagPosition
                                Exit For
                            Else
                                strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                            End If
                        Next
                        ' Reopens the tags that sat above the removed one, in their original
                        ' order; when it was innermost, nothing is reopened.
                        For intTagCount = intListTag To lstTagStack.Count - 1
                            strHtmlText += "<" & lstTagStack.Item(intTagCount) & ">"
                        Next
                        blnIsItalic = False
                    End If

                    If blnIsBold Then
                        ' Example: with lstTagStack holding U, B, I, closing B writes </I></B> and
                        ' removes B, leaving U, I. It then sets intListTag to 1 and writes <I>
                        ' again, so italic stays open and the nesting stays valid.
                        For intTagPosition = lstTagStack.Count - 1 To 0 Step -1
                            If lstTagStack.Item(intTagPosition) = "B" Then
                                strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                                lstTagStack.RemoveAt(intTagPosition)
                                intListTag = intTagPosition
                                Exit For
                            Else
                                strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                            End If
                        Next
                        For intTagCount = intListTag To lstTagStack.Count - 1
                            strHtmlText += "<" & lstTagStack.Item(intTagCount) & ">"
                        Next
                        blnIsBold = False
                    End If

                    If blnIsUnderline Then
                        For intTagPosition = lstTagStack.Count - 1 To 0 Step -1
                            If lstTagStack.Item(intTagPosition) = "U" Then
                                strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                                lstTagStack.RemoveAt(intTagPosition)
                                intListTag = intTagPosition
                                Exit For
                            Else
                                strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                            End If
                        Next
                        For intTagCount = intListTag To lstTagStack.Count - 1
                            strHtmlText += "<" & lstTagStack.Item(intTagCount) & ">"
                        Next
                        blnIsUnderline = False
                    End If

                    ' textformat was opened inside Font, so it is closed before any Font tag is
                    ' replaced.
                    If blnIsIndentDone Then
                        strHtmlText += "</textformat>"
                        blnIsIndentDone = False
                    End If


                    ' For text that begins with a line feed, the second character's font replaces
                    ' the first Font tag.
                    If intCount = 2 And objRichEditControl.Text.Substring(0, 1) = Convert.ToChar(10) Then
                        If Not blnIsFontDone Then
                            strHtmlText += "</Font>"
                            blnIsFontDone = True
                        End If
                        strHtmlText += "<Font face=""" & objRichEditControl.SelectionFont.FontFamily.Name & """ size=""" & objRichEditControl.SelectionFont.Size + 5 & """ color=""" & GetHTMLColor(objRichEditControl.SelectionColor) & """ >"
                        blnIsFontDone = False
                    End If
                    Try
                        ' A new Font and textformat are written only when neither this character
                        ' nor the previous one is a line feed, because at a line break the newline
                        ' routine closes and reopens them itself. When intCount is 1 the Substring
                        ' throws, and the Catch path writes a new Font and textformat instead.
                        If Not ((objRichEditControl.Text.Substring(intCount - 2, 1) = Convert.ToChar(10)) Or (objRichEditControl.Text.Substring(intCount - 1, 1) = Convert.ToChar(10))) Then
                            If blnIsIndentDone Then
                                strHtmlText += "</textformat>"
                                blnIsIndentDone = False
                            End If
                            If Not blnIsFontDone Then
                                strHtmlText += "</Font>"
                            End If
                            strHtmlText += "<Font face=""" & objRichEditControl.SelectionFont.FontFamily.Name & """ size=""" & objRichEditControl.SelectionFont.Size + 5 & """ color=""" & GetHTMLColor(objRichEditControl.SelectionColor) & """ >"
                            If Not blnIsIndentDone Then
                                strHtmlText += "<textformat tabstops='[20]' leftmargin='" & objRichEditControl.SelectionIndent & "'>"
                                blnIsIndentDone = True
                            End If
                            blnIsFontDone = False
                        End If
                    Catch ex As Exception
                        If blnIsIndentDone Then
                            strHtmlText += "</textformat>"
                            blnIsIndentDone = False
                        End If
                        If Not blnIsFontDone Then
                            blnIsFontDone = True
                        End If
                        strHtmlText += "<Font face=""" & objRichEditControl.SelectionFont.FontFamily.Name & """ size=""" & objRichEditControl.SelectionFont.Size + 5 & """ color=""" & GetHTMLColor(objRichEditControl.SelectionColor) & """ >"
                        If Not blnIsIndentDone Then
                            strHtmlText += "<textformat tabstops='[20]' leftmargin='" & objRichEditControl.SelectionIndent & "'>"
                            blnIsIndentDone = True
                        End If
                        blnIsFontDone = False
                    End Try

                End If

#End Region

#Region "Italic Code Handling Routine"

                If objRichEditControl.SelectionFont.Italic = Nothing Then
                    If blnIsItalic Then
                        For intTagPosition = lstTagStack.Count - 1 To 0 Step -1
                            If lstTagStack.Item(intTagPosition) = "I" Then
                                strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                                lstTagStack.RemoveAt(intTagPosition)
                                intListTag = intTagPosition
                                Exit For
                            Else
                                strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                            End If
                        Next
                        For intTagCount = intListTag To lstTagStack.Count - 1
                            strHtmlText += "<" & lstTagStack.Item(intTagCount) & ">"
                        Next
                        blnIsItalic = False
                    End If
                End If

#End Region

#Region "Bold Code Handling Routine"

                ' Same pattern for bold: a character that is not bold closes an open B.
                If objRichEditControl.SelectionFont.Bold = Nothing Then
                    If blnIsBold Then
                        For intTagPosition = lstTagStack.Count - 1 To 0 Step -1
                            If lstTagStack.Item(intTagPosition) = "B" Then
                                strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                                lstTagStack.RemoveAt(intTagPosition)
                                intListTag = intTagPosition
                                Exit For
                            Else
                                strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                            End If
                        Next
                        For intTagCount = intListTag To lstTagStack.Count - 1
                            strHtmlText += "<" & lstTagStack.Item(intTagCount) & ">"
                        Next
                        blnIsBold = False
                    End If
                End If

#End Region

#Region "Underline Code Handling Routine"

                ' Same pattern for underline: a character that is not underlined closes an open U.
                If objRichEditControl.SelectionFont.Underline = Nothing Then
                    If blnIsUnderline Then
                        For intTagPosition = lstTagStack.Count - 1 To 0 Step -1
                            If lstTagStack.Item(intTagPosition) = "U" Then
                                strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                                lstTagStack.RemoveAt(intTagPosition)
                                intListTag = intTagPosition
                                Exit For
                            Else
                                strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                            End If
                        Next
                        For intTagCount = intListTag To lstTagStack.Count - 1
                            strHtmlText += "<" & lstTagStack.Item(intTagCount) & ">"
                        Next
                        blnIsUnderline = False
                    End If
                End If

#End Region

#Region "New Line Handling Routine"

                'This code handles the lists in the entry
                'Byte(10) is the ascii code for new line
                If intCount > 1 Then
                    ' A line feed as the previous character means this character starts a new
                    ' line. A line without a bullet closes the open list, and a bulleted one
                    ' starts a new list item.
                    If objRichEditControl.Text.Substring(intCount - 2, 1) = Convert.ToChar(10) Then
                        'If the bullet list ends here
                        If blnIsListOpen And Not objRichEditControl.SelectionBullet Then
                            strHtmlText += "</UL>"
                            blnIsListOpen = False
                        End If
                        'If the bullet list goes on
                        If blnIsListOpen And objRichEditControl.SelectionBullet Then
                            strHtmlText += "<LI>"
                            blnIsListItemOpen = True
                        End If
                    End If
                End If
                ' A bulleted character with no list open starts a list and its first item, which
                ' also covers the first bullet after plain paragraphs.
                If Not blnIsListOpen And objRichEditControl.SelectionBullet Then
                    strHtmlText += "<UL><LI>"
                    blnIsListOpen = True
                    blnIsListItemOpen = True
                End If
                ' Check if alignment changes
                If objRichEditControl.Text.Substring(intCount - 1, 1) = Convert.ToChar(10) Then ' If line change then need to  change the Format Font
                    If StrComp(selectionAlignment.ToString(), objRichEditControl.SelectionAlignment.ToString(), CompareMethod.Text) = 0 Then
                        If blnIsItalic Then
                            For intTagPosition = lstTagStack.Count - 1 To 0 Step -1
                                If lstTagStack.Item(intTagPosition) = "I" Then
                                    strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                                    lstTagStack.RemoveAt(intTagPosition)
                                    intListTag = intTagPosition
                                    Exit For
                                Else
                                    strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                                End If
                            Next
                            For intTagCount = intListTag To lstTagStack.Count - 1
                                strHtmlText += "<" & lstTagStack.Item(intTagCount) & ">"
                            Next
                            blnIsItalic = False
                        End If
                        If blnIsBold Then
                            For intTagPosition = lstTagStack.Count - 1 To 0 Step -1
                                If lstTagStack.Item(intTagPosition) = "B" Then
                                    strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                                    lstTagStack.RemoveAt(intTagPosition)
                                    intListTag = intTagPosition
                                    Exit For
                                Else
                                    strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                                End If
                            Next
                            For intTagCount = intListTag To lstTagStack.Count - 1
                                strHtmlText += "<" & lstTagStack.Item(intTagCount) & ">"
                            Next
                            blnIsBold = False
                        End If
                        If blnIsUnderline Then
                            For intTagPosition = lstTagStack.Count - 1 To 0 Step -1
                                If lstTagStack.Item(intTagPosition) = "U" Then
                                    strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                                    lstTagStack.RemoveAt(intTagPosition)
                                    intListTag = intTagPosition
                                    Exit For
                                Else
                                    strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                                End If
                            Next
                            For intTagCount = intListTag To lstTagStack.Count - 1
                                strHtmlText += "<" & lstTagStack.Item(intTagCount) & ">"
                            Next
                            blnIsUnderline = False
                        End If
                        ' Insert new line character
                        If blnIsIndentDone Then
                            strHtmlText += "</textformat>"
                            blnIsIndentDone = False
                        End If
                        If Not blnIsFontDone Then
                            strHtmlText += "</Font>"
                            blnIsFontDone = True
                        End If
                        strHtmlText += "</p>"
                        ' blnIsfinal makes the next character open the next paragraph; the line
                        ' feed itself is still appended below, after the closing tags.
                        blnIsfinal = True
                    Else

                        If blnIsIndentDone Then
                            strHtmlText += "</textformat>"
                            blnIsIndentDone = False
                        End If
                        ' In this branch Font is closed without checking blnIsFontDone.
                        strHtmlText += "</Font>"
                        strHtmlText += "</p>"
                        blnIsFontDone = True
                        blnIsfinal = True
                    End If
                    ' An open list item ends together with its paragraph.
                    If blnIsListItemOpen Then
                        strHtmlText += "</LI>"
                        blnIsListItemOpen = False
                    End If
                ElseIf blnIsfinal Then  ' Detect the change in alignment or the beginning of new entry
                    If blnIsItalic Then
                        For intTagPosition = lstTagStack.Count - 1 To 0 Step -1
                            If lstTagStack.Item(intTagPosition) = "I" Then
                                strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                                lstTagStack.RemoveAt(intTagPosition)
                                intListTag = intTagPosition
                                Exit For
                            Else
                                strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                            End If
                        Next
                        For intTagCount = intListTag To lstTagStack.Count - 1
                            strHtmlText += "<" & lstTagStack.Item(intTagCount) & ">"
                        Next
                        blnIsItalic = False
                    End If
                    If blnIsBold Then
                        For intTagPosition = lstTagStack.Count - 1 To 0 Step -1
                            If lstTagStack.Item(intTagPosition) = "B" Then
                                strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                                lstTagStack.RemoveAt(intTagPosition)
                                intListTag = intTagPosition
                                Exit For
                            Else
                                strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                            End If
                        Next
                        For intTagCount = intListTag To lstTagStack.Count - 1
                            strHtmlText += "<" & lstTagStack.Item(intTagCount) & ">"
                        Next
                        blnIsBold = False
                    End If
                    If blnIsUnderline Then
                        For intTagPosition = lstTagStack.Count - 1 To 0 Step -1
                            If lstTagStack.Item(intTagPosition) = "U" Then
                                strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                                lstTagStack.RemoveAt(intTagPosition)
                                intListTag = intTagPosition
                                Exit For
                            Else
                                strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                            End If
                        Next
                        For intTagCount = intListTag To lstTagStack.Count - 1
                            strHtmlText += "<" & lstTagStack.Item(intTagCount) & ">"
                        Next
                        blnIsUnderline = False
                    End If
                    ' The alignment is taken from this character, so each paragraph gets its own
                    ' align value.
                    strHtmlText = strHtmlText + "<p align=""" & (objRichEditControl.SelectionAlignment).ToString & """>"
                    blnIsfinal = False
                    blnIsFontDone = False
                    strHtmlText += "<Font face=""" & objRichEditControl.SelectionFont.FontFamily.Name & """ size=""" & objRichEditControl.SelectionFont.Size + 5 & """ color=""" & GetHTMLColor(objRichEditControl.SelectionColor) & """ >"
                    If Not blnIsIndentDone Then
                        strHtmlText += "<textformat tabstops='[20]' leftmargin='" & objRichEditControl.SelectionIndent & "'>"
                        blnIsIndentDone = True
                    End If
                    If objRichEditControl.SelectionFont.Underline And Not blnIsUnderline Then
                        strHtmlText += "<U>"
                        blnIsUnderline = True
                        lstTagStack.Add("U")
                    End If
                    If objRichEditControl.SelectionFont.Bold And Not blnIsBold Then
                        strHtmlText = strHtmlText & "<B>"
                        blnIsBold = True
                        lstTagStack.Add("B")
                    End If
                    If objRichEditControl.SelectionFont.Italic And Not blnIsItalic Then
                        strHtmlText += "<I>"
                        blnIsItalic = True
                        lstTagStack.Add("I")
                    End If
                    ' Resetting the previous-character state here stops the colour routine from
                    ' firing again on the next character for the change just handled.
                    blnIsBullet = objRichEditControl.SelectionBullet
                    selectionColor = objRichEditControl.SelectionColor
                    selectionFont = objRichEditControl.SelectionFont.FontFamily.Name
                    selectionFontSize = objRichEditControl.SelectionFont.Size
                    selectionAlignment = objRichEditControl.SelectionAlignment
                End If
#End Region

                ' for replacing '<' character in the string to HTML equivalent string 
                If Mid(objRichEditControl.Text, intCount, 1) = "<" Then
                    ' Only < and > are replaced by entities; every other character is written as
                    ' it is.
                    strHtmlText += "&lt;"

                    ' for replacing '>' character in the string to HTML equivalent string 
                ElseIf Mid(objRichEditControl.Text, intCount, 1) = ">" Then
                    strHtmlText += "&gt;"

                Else
                    chrChar = Mid(objRichEditControl.Text, intCount, 1)
                    ' A # may start the HyperlinkIdentifier marker, which the comparison takes as
                    ' 12 characters. On a match, the text up to the next occurrence becomes
                    ' hyperText and hyperCheck is set. intCount then jumps by 24 plus that length
                    ' plus one, and chrChar is re-read there so that a $ goes straight into the
                    ' separator check below.
                    If chrChar.Equals("#"c) Then
                        Try
                            'Checking for hyperlink and handling text after the end of hyperlink.
                            If objRichEditControl.Text.Length >= intCount + 11 Then
                                If objRichEditControl.Text.Substring(intCount - 1, 12).Equals(My.Resources.Resource.HyperlinkIdentifier) Then
                                    ' hyperCheck and hyperText are class-level state rather than
                                    ' locals, so their values outlive this call.
                                    hyperCheck = True
                                    ' Example: with the marker at 1-based position 5, the text
                                    ' starts at 0-based 16, and a next marker at 0-based 19 gives
                                    ' a 3-character hyperText; intCount then becomes 5 plus 24
                                    ' plus 3 plus 1, which is 33.
                                    hyperText = objRichEditControl.Text.Substring(intCount + 11, (objRichEditControl.Text.IndexOf(My.Resources.Resource.HyperlinkIdentifier, intCount + 11)) - (intCount + 11))
                                    intCount = intCount + 24 + hyperText.Length + 1
                                    chrChar = Mid(objRichEditControl.Text, intCount, 1)
                                End If
                            End If
                        Catch ex As Exception
                            ErrLog(0, 0, ex.ToString(), False, "CutsomHyperlinkCheckfor#", CLASSNAME)
                        End Try
                    End If
                    ' This second separator check is reached when the early check did not run or
                    ' did not match; like the first, it writes the anchor and skips over the link
                    ' text.
                    If chrChar.Equals("$"c) Then
                        Try
                            'Checking for hyperlink.
                            If objRichEditControl.Text.Length >= intCount + 10 Then
                                If objRichEditControl.Text.Substring(intCount - 1, 11).Equals(hyperlinkSeparator) Then
                                    Dim strHyperlink As String
                                    Try
                                        If blnHyperlinkString = False Then
                                            strHyperlink = objRichEditControl.Text.Substring(intCount + 10, (objRichEditControl.Text.IndexOf(hyperlinkSeparator, intCount + 10)) - (intCount + 10))
                                        End If
                                    Catch ex As Exception
                                    End Try
                                    'Rewriting a hyperlink on save as it is not a hyperlink when entered but tagged with the hyperlink symbol $.
                                    'HTML tag for this hyperlink and Return it to Strhtmltext
                                    If hyperCheck = True Then
                                        ' After a # marker, hyperText is shown as the anchor text
                                        ' while strHyperlink still goes to GetHyperlinkTag.
                                        strHtmlText += GetHyperlinkTag(True, strHyperlink, intStartHop, intCount) & hyperText & "</u></a>"
                                    Else
                                        strHtmlText += GetHyperlinkTag(True, strHyperlink, intStartHop, intCount) & strHyperlink & "</u></a>"
                                    End If
                                    blnHyperlinkString = False
                                    If hyperCheck = True Then
                                        'For Loop will increment counter by one hence 11 follwed by strhyperlink.length followed by -1 eg. hndl becomes 13 hence increment counter by (11 + 3 +1)-1
                                        intCount += 11 + strHyperlink.Length + 1
                                        hyperCheck = False
                                    Else
                                        intCount += 11 + strHyperlink.Length
                                    End If
                                    'As soon as you come accross a hyperlink starting point, jump length of hyperlinktext + 11,else it will continue checking from the current position rather than from current position +1
                                    'To check for bullet points with hyperlink 
                                    blnIsBullet = objRichEditControl.SelectionBullet
                                    selectionColor = objRichEditControl.SelectionColor
                                    selectionFont = objRichEditControl.SelectionFont.FontFamily.Name
                                    selectionFontSize = objRichEditControl.SelectionFont.Size
                                    selectionAlignment = objRichEditControl.SelectionAlignment
                                    Continue For
                                End If
                            ElseIf objRichEditControl.Text.Length >= intCount + 9 Then
                                If objRichEditControl.Text.Substring(intCount - 1, 10).Equals(hyperlinkSeparator) Then
                                    Dim strHyperlink As String
                                    Try
                                        If blnHyperlinkString = False Then
                                            strHyperlink = objRichEditControl.Text.Substring(intCount + 9, (objRichEditControl.Text.IndexOf(hyperlinkSeparator, intCount + 9)) - (intCount + 9))
                                        End If
                                    Catch ex As Exception
                                        ErrLog(0, 0, ex.ToString(), False, "HyperlinkCheckfor $", CLASSNAME)
                                    End Try
                                    'HTML tag for this hyperlink and Return it to Strhtmltext
                                    strHtmlText += GetHyperlinkTag(True, strHyperlink, intStartHop, intCount) & strHyperlink & "</u></a>"
                                    blnHyperlinkString = False
                                    ' The skip matches the 11-character branch, so the loop
                                    ' continues from the same place whichever length test applied.
                                    intCount += 11 + strHyperlink.Length
                                    'To check for bullet points with hyperlink 
                                    blnIsBullet = objRichEditControl.SelectionBullet
                                    selectionColor = objRichEditControl.SelectionColor
                                    selectionFont = objRichEditControl.SelectionFont.FontFamily.Name
                                    selectionFontSize = objRichEditControl.SelectionFont.Size
                                    selectionAlignment = objRichEditControl.SelectionAlignment
                                    Continue For
                                End If
                            End If

                        Catch ex As Exception

                            LogException(ex, "Utils.GetHTMLTags")

                        End Try

                    End If
                    ' Ordinary characters, including the line feeds that end paragraphs, are
                    ' appended as they are.
                    strHtmlText += Mid(objRichEditControl.Text, intCount, 1)
                End If

                ' The current character's formatting becomes the previous-character state for the
                ' next iteration's comparisons.
                blnIsBullet = objRichEditControl.SelectionBullet
                selectionColor = objRichEditControl.SelectionColor
                selectionFont = objRichEditControl.SelectionFont.FontFamily.Name
                selectionFontSize = objRichEditControl.SelectionFont.Size
                selectionAlignment = objRichEditControl.SelectionAlignment
            Next

            'Insert all the ending tags at the end of the text

            If blnIsItalic Then
                ' At the end of the text, styles still open are closed through the same stack
                ' routine: italic first, then bold, then underline.
                For intTagPosition = lstTagStack.Count - 1 To 0 Step -1
                    If lstTagStack.Item(intTagPosition) = "I" Then
                        strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                        lstTagStack.RemoveAt(intTagPosition)
                        intListTag = intTagPosition
                        Exit For
                    Else
                        strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                    End If
                Next
                For intTagCount = intListTag To lstTagStack.Count - 1
                    strHtmlText += "<" & lstTagStack.Item(intTagCount) & ">"
                Next
                blnIsItalic = False
            End If
            If blnIsBold Then
                For intTagPosition = lstTagStack.Count - 1 To 0 Step -1
                    If lstTagStack.Item(intTagPosition) = "B" Then
                        strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                        lstTagStack.RemoveAt(intTagPosition)
                        intListTag = intTagPosition
                        Exit For
                    Else
                        strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                    End If
                Next
                For intTagCount = intListTag To lstTagStack.Count - 1
                    strHtmlText += "<" & lstTagStack.Item(intTagCount) & ">"
                Next
                blnIsBold = False
            End If
            If blnIsUnderline Then
                For intTagPosition = lstTagStack.Count - 1 To 0 Step -1
                    If lstTagStack.Item(intTagPosition) = "U" Then
                        strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                        lstTagStack.RemoveAt(intTagPosition)
                        intListTag = intTagPosition
                        Exit For
                    Else
                        strHtmlText += "</" & lstTagStack.Item(intTagPosition) & ">"
                    End If
                Next
                For intTagCount = intListTag To lstTagStack.Count - 1
                    strHtmlText += "<" & lstTagStack.Item(intTagCount) & ">"
                Next
                blnIsUnderline = False
            End If

            If Not blnIsFontDone Then
                ' textformat is closed before Font, the reverse of the order in which they were
                ' opened.
                If blnIsIndentDone Then
                    strHtmlText += "</textformat>"
                    blnIsIndentDone = False
                End If
                strHtmlText += "</Font>"
                blnIsFontDone = True
            End If
            ' If the text ended on a line feed the paragraph is already closed, so the closing p
            ' is written here only otherwise.
            If Not blnIsfinal Then
                strHtmlText += "</p>"
            End If

            ' The list item and the list are closed last, outside the paragraph, in the same order
            ' used at line breaks.
            If blnIsListItemOpen Then
                strHtmlText += "</LI>"
            End If
            If blnIsListOpen Then
                strHtmlText += "</UL>"
            End If
            If blnIsBold Then
                strHtmlText += ""
            End If
            If blnIsItalic Then
                strHtmlText += ""
            End If
            strHtmlText += "</html>"

            objRichEditControl.Select(0, intRichEditTextLength)
            strHTMLTags = strHtmlText

        Catch ex As Exception

            ' Any failure is logged, and the function returns strHTMLTags as it stood, which is
            ' Nothing when the failure came before it was assigned.
            LogException(ex, "Utils.GetHTMLTags")

        Finally
            ' Runs on every exit, including the early returns, so the private control is released
            ' in each case.
            objRichEditControl.Dispose()
            objRichEditControl = Nothing
        End Try

        Return strHTMLTags
    End Function


End Class
