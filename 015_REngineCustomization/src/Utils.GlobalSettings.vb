' Carries global font and background-image settings from an XML configuration file into the
' rich-text and image entries of an IDX document, alongside a set of standalone helpers.
' SetGlobalSettings drives the main flow. GetGlobalSettingsFromFile fills GlobalFontObject and
' SetBGImage from the config, and GetRichTextControls turns those strings into Font objects
' through GetFontObject and rewrites each RichTextControl attribute through SetGlobalFontSettings.
' The background image entry is then renamed and the picture copied, while SetGlobalSettingsToFile
' writes the same config attributes back. The other routines share only the class's shared fields,
' such as the control list that CollectAllControls fills and DisposeAllControls releases.
Option Explicit On 

Imports Microsoft.VisualBasic
Imports System
Imports System.Xml
Imports System.IO
Imports System.IO.Path
Imports System.Collections
Imports System.Collections.CollectionBase
Imports System.Collections.Generic
Imports System.Text
Imports REngineChabby
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Graphics
Imports System.Drawing.Image
Imports System.Drawing.Bitmap
Imports AxShockwaveFlashObjects
Imports Microsoft.Win32

Partial Public NotInheritable Class Utils

#Region " Declarations "

    ''' <summary>
    ''' Class name handed to ErrLog together with the method name, so logged errors can be traced to
    ''' this class.
    ''' </summary>
    Private Const CLASSNAME As String = "Utils"

#End Region

#Region " public shared functions "

    ''' <summary>
    ''' Counts occurrences of Chars in OrigString by sliding a window of Chars' length forward one
    ''' position at a time, so overlapping matches each count: "aaa" searched for "aa" gives MaxPos
    ''' 2 and a count of 2. Comparison ignores case unless CaseSensitive is True.
    ''' </summary>
    Public Shared Function CountString(ByVal OrigString As String, _
                                              ByVal Chars As String _
, Optional ByVal CaseSensitive As Boolean = False) As Long

        Dim Count As Long
        Dim OrigLen As Long
        Dim CharsLen As Long
        Dim MaxPos As Long
        Dim ItPos As Long
        Dim CompMthd As Byte
        Dim OrigChars As String

        Try

            With OrigString

                ' Exit Function here leaves CountString at its Long default, so an empty
                ' OrigString yields 0.
                If OrigString = "" Then
                    Exit Function
                End If

                OrigLen = Len(OrigString)
                CharsLen = Len(Chars)
                ' Last start position at which a full window still fits: OrigLen 5 and CharsLen 2
                ' give 4. If Chars is longer than OrigString this falls below 1, the loop never
                ' runs, and the result is 0.
                MaxPos = OrigLen - CharsLen + 1

                ' vbBinaryCompare compares character codes and vbTextCompare ignores case; the
                ' chosen constant is passed to StrComp, which returns 0 on equality.
                CompMthd = IIf(True = CaseSensitive, vbBinaryCompare, vbTextCompare)
                For ItPos = 1 To MaxPos

                    OrigChars = Mid(OrigString, ItPos, CharsLen)

                    If 0 = StrComp(OrigChars, Chars, CompMthd) Then
                        Count = Count + 1

                    End If

                Next 'ItPos
            End With 'OrigString

        Catch objEx As Exception
            LogException(objEx, "CountString")
        End Try

        ' Also reached after a logged exception, so the count gathered up to the failure is
        ' returned.
        CountString = Count
    End Function

    ''' <summary>
    ''' Builds an opening anchor tag plus an underline tag, with the href looked up in the shared
    ''' links collection, and advances the caller's state through the ByRef parameters. isTagStarted
    ''' flips on every call, and linkCounter rises only on calls made while it was True, so two
    ''' successive calls share one counter value before it advances. charCount grows by 10 per call.
    ''' On an exception the empty string is returned and the ByRef values stay as they were.
    ''' </summary>
    Private Shared Function GetHyperlinkTag(ByRef isTagStarted As Boolean, ByVal str As String, ByRef linkCounter As Integer, ByRef charCount As Integer) As String
        Dim htmltxt As String = String.Empty

        Try
            ' The lookup key is the trimmed text, a colon and the counter: str "Link " with
            ' linkCounter 2 looks up "Link:2". The target _blank opens the link in a new window.
            htmltxt = "<a href=" + Chr(34) + links(str.Trim() + ":" + linkCounter.ToString()).Trim() + Chr(34) + " target=" + Chr(34) + "_blank" + Chr(34) + ">" + "<u>"

            If isTagStarted Then
                linkCounter = linkCounter + 1
            End If

            charCount = charCount + 10
            isTagStarted = Not (isTagStarted)

        Catch objEx As Exception
            LogException(objEx, "GetHyperlinkTag")
        End Try

        Return htmltxt

    End Function

    ''' <summary>
    ''' Creates the ResourceManager for the CustomizationResource resources in
    ''' REngineStringsManager.dll under the install path on the first call and caches it in the
    ''' shared myManager, so the assembly is loaded once. Load failures are not caught here and
    ''' reach the caller.
    ''' </summary>
    Private Shared Function GetResourceManager() As System.Resources.ResourceManager
        Dim myAssembly As System.Reflection.Assembly
        Dim strAssemblyName, strResourceName As String
        strAssemblyName = Nothing
        strResourceName = Nothing

        If myManager Is Nothing Then
            strAssemblyName = INIManager.ApplicationInstallPath & "\REngineStringsManager.dll"
            myAssembly = System.Reflection.Assembly.LoadFrom(strAssemblyName)
            strResourceName = "REngineStringsManager.CustomizationResource"
            myManager = New System.Resources.ResourceManager( _
                    strResourceName, myAssembly)
        End If

        Return myManager
    End Function

    ''' <summary>
    ''' Exposes the shared _undusedFiles map; ClearUnusedFiles deletes the picture files whose
    ''' entries are False.
    ''' </summary>
    Public Shared Property UnusedFiles() As Dictionary(Of String, Boolean)
        Get
            Return _undusedFiles
        End Get
        Set(ByVal value As Dictionary(Of String, Boolean))
            _undusedFiles = value
        End Set
    End Property

    ''' <summary>
    ''' Deletes from mgstrPicturePath each file whose entry is False. The file name is the part of
    ''' the key before the first ':' and then before the first '*', so key "pic.jpg*100*80:2"
    ''' deletes pic.jpg in that folder. The dictionary itself is left unchanged.
    ''' </summary>
    Public Shared Sub ClearUnusedFiles()
        Try
            ' A Nothing map fails here and is logged by the outer Catch. A failed delete inside
            ' the loop is swallowed, so the remaining entries are still tried.
            For Each dicentry As KeyValuePair(Of String, Boolean) In _undusedFiles
                If dicentry.Value = False Then
                    Try
                        Dim name As String = dicentry.Key.Split(":".ToCharArray(), StringSplitOptions.RemoveEmptyEntries)(0)
                        name = System.IO.Path.Combine(mgstrPicturePath, name.Split("*".ToCharArray(), StringSplitOptions.RemoveEmptyEntries)(0))
                        System.IO.File.Delete(name)
                    Catch ex As Exception

                    End Try
                End If
            Next
        Catch objException As Exception
            ErrLog(0, 0, objException.ToString(), False, "ClearUnusedFiles", Utils.CLASSNAME)
        End Try
    End Sub

    ''' <summary>
    ''' Reads width and height from a "name*width*height" value, the form SetGlobalSettings writes
    ''' for the background image: "bg.jpg*640*480" sets 640 and 480. Missing or non-numeric parts
    ''' are swallowed, and a width already assigned stays even if the height fails.
    ''' </summary>
    Public Shared Sub GetImageWidthHeightFromValue(ByVal prmsValue As String, ByRef prmsWidth As Integer, ByRef prmsHeight As Integer)
        Dim thumnailValues() As String
        Try
            thumnailValues = prmsValue.Split("*")
            prmsWidth = CInt(thumnailValues(1))
            prmsHeight = CInt(thumnailValues(2))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Applies a global font and colour to stored rich text and returns HTML, the separator and the
    ''' Base64 RTF. The RTF is loaded into the shared lObjRTB box and styled as a whole selection.
    ''' The HTML part comes from GetHTMLTags reading the box afterwards, with the hyperlink flag
    ''' passed through.
    ''' </summary>
    Public Shared Function SetGlobalFontSettings(ByRef prmsRichText As String, ByRef prmsFontObject As Font _
          , ByRef prmsIsFontApplied As String, ByRef prmsFontColor As String, ByRef prmsIsColorApplied As String _
          , ByVal prmbISHyperLinkEnabled As Boolean) As String
        Dim FontStyle As FontStyle
        'creating a ASCII encoding so that the rtf string does not contain any unicode characters, because word does
        'not understand unicode characters and creates problem while embedding content in word.
        Dim enc As System.Text.ASCIIEncoding = New System.Text.ASCIIEncoding()
        Dim objColor As Color = New Color()
        Try
            ' lObjRTB is a shared control reused on every call, so it is emptied first (Mono's
            ' RichTextBox takes no Rtf of Nothing) and must be assigned before this runs.
            lObjRTB.rchTextBox.Text = ""
            Dim fontToBeApplied As Font
            ' As metioned above will remove any unicode characters from the rtf
            Dim richText() As String = Split(prmsRichText, "$$RAPTIVITY_RTF$$", , vbBinaryCompare)
            ' Stored text is HTML, then "$$RAPTIVITY_RTF$$", then the RTF in Base64. Only the last
            ' piece is decoded, so text with no separator is decoded whole as Base64. A bad value
            ' ends in the Catch, and the function then returns the text as it was given.
            lObjRTB.rchTextBox.Rtf = enc.GetString(Convert.FromBase64String(richText(richText.Length - 1)))
            ' An empty box gets one blank so the select-all and font steps below act on at least
            ' one character.
            If lObjRTB.rchTextBox.TextLength = 0 Then
                lObjRTB.rchTextBox.Text = " "
            End If
            ' Selects all the text so the font and colour changes apply to every character.
            lObjRTB.rchTextBox.Select(0, lObjRTB.rchTextBox.TextLength)
            ' ToLower lets "True" or "TRUE" from the config count. Only family and size come from
            ' prmsFontObject; the style is kept from the selection, or Regular when the selection
            ' has no single font.
            If prmsIsFontApplied.ToLower.Equals("true") Then
                If lObjRTB.rchTextBox.SelectionFont Is Nothing Then
                    FontStyle = FontStyle.Regular
                Else
                    FontStyle = lObjRTB.rchTextBox.SelectionFont.Style
                End If
                fontToBeApplied = New Font(prmsFontObject.FontFamily, prmsFontObject.Size, FontStyle)
                lObjRTB.rchTextBox.SelectionFont = fontToBeApplied
            End If
            If prmsIsColorApplied.ToLower.Equals("true") Then
                objColor = ColorTranslator.FromHtml(prmsFontColor)
            Else
                ' Without a colour override, the selection's current colour is written back onto
                ' the same selection.
                objColor = lObjRTB.rchTextBox.SelectionColor
            End If
            lObjRTB.rchTextBox.SelectionColor = objColor
            ' Collapses the selection to the start before the box is read for HTML and RTF.
            lObjRTB.rchTextBox.Select(0, 0)
            Dim htmlText As String = GetHTMLTags(lObjRTB, prmbISHyperLinkEnabled)
            ' the below stuff will convert rtf to base64 encoding as it does not have any unicode characters hence
            ' not inferecing with information.
            Dim base64Encoded As String = System.Convert.ToBase64String(enc.GetBytes(lObjRTB.rchTextBox.Rtf))
            ' seperating html and rtf information using $$RAPTIVITY_RTF$$ as the seperator.
            Return (htmlText + ("$$RAPTIVITY_RTF$$" + base64Encoded))
        Catch objEx As Exception
            ErrLog(0, 0, objEx.ToString(), False, "SetGlobalFontSettings", Utils.CLASSNAME)
            Return prmsRichText
        End Try
    End Function

    ''' <summary>
    ''' Writes one font or image entry back into the config file, the add element whose key
    ''' attribute equals keyName. For "font", FontName and FontSize change only when
    ''' prmsIsFontApplied is "true", and FontColor only when prmsIsColorApplied is "true". Both
    ''' flags are always stored, so turning a flag off keeps the last font or colour in the file.
    ''' Any other type re-saves the file unchanged.
    ''' </summary>
    Public Shared Function SetGlobalSettingsToFile(ByVal keyName As String, ByVal valueName As String, ByVal valueSize As String, ByRef prmsConfigFilePath As String, ByRef type As String, _
    Optional ByVal prmsIsFontApplied As String = "", Optional ByVal prmsFontColor As String = "", Optional ByVal prmsIsColorApplied As String = "")

        Dim settings As XmlDocument = Nothing
        Dim key As XmlNode
        Try
            settings = New XmlDocument()
            settings.Load(prmsConfigFilePath)
            If type.Equals("font") Then
                key = settings.SelectSingleNode("configuration/GlobalFontSettings/add[@key='" & keyName & "']")
                If prmsIsFontApplied.ToLower.Equals("true") Then
                    key.Attributes("FontName").Value = valueName
                    key.Attributes("FontSize").Value = valueSize
                End If
                key.Attributes("isFontApplied").Value = prmsIsFontApplied
                If prmsIsColorApplied.ToLower.Equals("true") Then
                    key.Attributes("FontColor").Value = prmsFontColor
                End If
                key.Attributes("isColorApplied").Value = prmsIsColorApplied

            ElseIf type.Equals("image") Then
                ' For images, valueSize carries the isImageApplied flag, not a size, and the same
                ' value is copied into gbSetBGImage.
                key = settings.SelectSingleNode("configuration/GlobalImageSettings/add[@key='" & keyName & "']")
                key.Attributes("ImageName").Value = valueName
                key.Attributes("isImageApplied").Value = valueSize
                gbSetBGImage = valueSize
            End If
            settings.Save(prmsConfigFilePath)

        Catch objException As Exception
            ' A missing key leaves key as Nothing and fails on the attribute access; the error is
            ' logged and the file is not saved.
            LogException(objException, "Utils.SetGlobalSettingsToFile")
        Finally
            settings = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Rewrites every Attribute element of type RichTextControl in the IDX file with text restyled
    ''' by SetGlobalFontSettings, then passes the document to EncryptIDX for the same path. "Title
    ''' Text"/"Title" use the Title settings, "Instruction Text"/"Instruction" use the Instruction
    ''' settings, and every other name uses Other. A missing Title or Instruction entry skips only
    ''' that node. A node that needs Other when there is none ends the function at once, before
    ''' anything is written back.
    ''' </summary>
    Public Shared Function GetRichTextControls(ByRef prmsIDXPath As String)

        Dim objXMLDoc As New XmlDocument()
        Dim objChildNode As XmlNode = Nothing
        Dim strKey As String = String.Empty
        Dim strRichText As String = String.Empty
        Dim strPlainText As String = String.Empty
        Dim htmlText As Object
        Dim fontToBeApplied As Font
        Dim arrayValue As String()
        Dim isAdvanced As Boolean
        Try
            If System.IO.File.Exists(prmsIDXPath) Then
                objXMLDoc = LoadXML(prmsIDXPath)
                Dim nodeList As XmlNodeList
                nodeList = objXMLDoc.SelectNodes("//Attribute[@type='RichTextControl']")
                For Each objChildNode In nodeList
                    strKey = objChildNode.Attributes("name").Value
                    ' The advanced attribute, converted to Boolean, becomes SetGlobalFontSettings'
                    ' hyperlink flag.
                    If Not (objChildNode.Attributes("advanced") Is Nothing) Then
                        isAdvanced = objChildNode.Attributes("advanced").Value
                    End If
                    ' GlobalFont is rebuilt from GlobalFontObject for each node, so every node
                    ' gets fresh Font objects under the same keys.
                    GlobalFont = GetFontObject(GlobalFontObject)
                    Select Case strKey
                        Case "Title Text", "Title"
                            If GlobalFontObject.ContainsKey("Title") Then
                                TitleFont = GlobalFontObject.Item("Title")
                                fontToBeApplied = GlobalFont.Item("Title")
                                ' The value splits into name, size, isFontApplied, colour and
                                ' isColorApplied, the order GetGlobalSettingsFromFile builds, so
                                ' indexes 2 to 4 are the font flag, the colour and the colour
                                ' flag.
                                arrayValue = TitleFont.Split(","c)
                                strRichText = SetGlobalFontSettings(objChildNode.InnerText, fontToBeApplied, arrayValue(2), arrayValue(3), arrayValue(4), isAdvanced)
                                ' The restyled text goes into a CDATA section so its HTML markup
                                ' stays literal; the node's first child, the old content, is
                                ' removed before the new section is appended.
                                htmlText = objChildNode.OwnerDocument.CreateCDataSection(strRichText)
                                If objChildNode.ChildNodes.Count > 0 Then
                                    objChildNode.RemoveChild(objChildNode.FirstChild)
                                End If
                                objChildNode.AppendChild(htmlText)
                            End If
                        Case "Instruction Text", "Instruction"
                            If GlobalFontObject.ContainsKey("Instruction") Then
                                Instructionfont = GlobalFontObject.Item("Instruction")
                                arrayValue = Instructionfont.Split(","c)
                                fontToBeApplied = GlobalFont.Item("Instruction")
                                strRichText = SetGlobalFontSettings(objChildNode.InnerText, fontToBeApplied, arrayValue(2), arrayValue(3), arrayValue(4), isAdvanced)
                                htmlText = objChildNode.OwnerDocument.CreateCDataSection(strRichText)
                                If objChildNode.ChildNodes.Count > 0 Then
                                    objChildNode.RemoveChild(objChildNode.FirstChild)
                                End If
                                objChildNode.AppendChild(htmlText)
                            End If
                        Case Else
                            If GlobalFontObject.ContainsKey("Other") Then
                                OtherFont = GlobalFontObject.Item("Other")
                                fontToBeApplied = GlobalFont.Item("Other")
                                arrayValue = OtherFont.Split(","c)
                                strRichText = SetGlobalFontSettings(objChildNode.InnerText, fontToBeApplied, arrayValue(2), arrayValue(3), arrayValue(4), isAdvanced)
                                htmlText = objChildNode.OwnerDocument.CreateCDataSection(strRichText)
                                If objChildNode.ChildNodes.Count > 0 Then
                                    objChildNode.RemoveChild(objChildNode.FirstChild)
                                End If

                                objChildNode.AppendChild(htmlText)
                            Else
                                Exit Function
                            End If
                    End Select
                Next
            End If
            ' The whole document, changed or not, is handed to EncryptIDX at the path it was read
            ' from.
            Dim fusEnc As New FusionCryptoLayer.FusionCryptography()
            fusEnc.EncryptIDX(objXMLDoc.OuterXml, prmsIDXPath)
        Catch objException As Exception
            ErrLog(0, 0, objException.ToString(), False, "GetRichTextControls", Utils.CLASSNAME)
        End Try
    End Function

    ''' <summary>
    ''' Applies the global settings to one IDX file. The config at the install path is read first
    ''' because it fills GlobalFontObject and SetBGImage, which GetRichTextControls and the image
    ''' step depend on. When SetBGImage is set, the background image entry gets a new file name with
    ''' the picture's size. The IDX then goes to EncryptIDX again, and Background.jpg from the
    ''' shared application-data folder is copied under the new name.
    ''' </summary>
    Public Shared Function SetGlobalSettings(ByRef prmsIDXPath As String)       'Set Title,instruction and other font settings

        Dim objXMLDoc As New XmlDocument()
        Dim path, backgroundImage As String
        Dim img As Image
        path = String.Empty
        backgroundImage = String.Empty
        Try
            Cursor.Current = Cursors.WaitCursor
            GetGlobalSettingsFromFile(GlobalFontObject, INIManager.ApplicationInstallPath + "\" + INIManager.ConfigFileName)
            GetRichTextControls(prmsIDXPath)

            If SetBGImage Then
                If File.Exists(prmsIDXPath) Then
                    objXMLDoc = LoadXML(prmsIDXPath)
                    ' A Parameter named Background Image is kept only when its type attribute is
                    ' Image; otherwise an Attribute with that name is used instead.
                    Dim attr As XmlNode = objXMLDoc.SelectSingleNode("//Parameter[@name='Background Image']")
                    If attr Is Nothing Then
                        attr = objXMLDoc.SelectSingleNode("//Attribute[@name='Background Image']")
                    Else
                        If Not (attr Is Nothing) And Not (attr.Attributes("type").Value.ToString() = "Image") Then
                            attr = objXMLDoc.SelectSingleNode("//Attribute[@name='Background Image']")
                        End If
                    End If
                    If Not (attr Is Nothing) Then
                        ' Image.FromFile reads no backslash path under Mono, so the separators are the platform's.
                        img = Image.FromFile((AllUsersApplicationDataPath + "\" + INIManager.ApplicationName + "\Background.jpg").Replace("\"c, IO.Path.DirectorySeparatorChar))

                        ' Date ticks give a name such as "Background_<ticks>.jpg" that differs
                        ' between runs.
                        backgroundImage = "Background_" + Date.Now.Ticks.ToString() + ".jpg"

                        ' Stored as "name*width*height", the form GetImageWidthHeightFromValue
                        ' splits on '*'.
                        attr.Attributes("value").Value = backgroundImage & "*" & img.Width & "*" & img.Height
                    End If
                    Dim fusEnc As New FusionCryptoLayer.FusionCryptography()
                    fusEnc.EncryptIDX(objXMLDoc.OuterXml, prmsIDXPath)
                    img = Nothing
                End If

                ' Plain concatenation, so mgstrPicturePath must end with a separator. An existing
                ' file of that name is deleted first because File.Copy with two arguments does not
                ' overwrite.
                path = mgstrPicturePath + backgroundImage

                If File.Exists(path) Then
                    File.Delete(path)
                End If
                File.Copy(AllUsersApplicationDataPath + "\" + INIManager.ApplicationName + "\Background.jpg", path)
            End If

            Cursor.Current = Cursors.Arrow
        Catch ex As Exception
            ErrLog(0, 0, ex.ToString(), False, "SetGlobalSettings", Utils.CLASSNAME)

        End Try
    End Function

    'This function loads the font and image settings from the config file into a Dictionary object
    Public Shared Function GetGlobalSettingsFromFile(ByRef prmdGlobalSettings As Dictionary(Of String, String), ByRef prmsConfigFilePath As String)

        ' Each GlobalFontSettings add element becomes one entry keyed by its key attribute, with
        ' the value "FontName,FontSize,isFontApplied,FontColor,isColorApplied", for example
        ' "Sans,12,true,#000000,false". GetFontObject and GetRichTextControls index into that
        ' comma order. The dictionary is cleared first, and a duplicate key makes Add throw, which
        ' stops the read and is logged. For image entries only isImageApplied is used, converted
        ' into SetBGImage, and with several entries the last one wins.
        Dim keyValue As String = String.Empty
        Dim fontName, fontSize, fontColor, isFontApplied, isColorApplied As String
        Dim isImageApplied As String = String.Empty
        Dim value As String
        Dim key As String = String.Empty

        Dim node As XmlNode
        Dim nodeList As XmlNodeList
        Dim settings As XmlDocument
        Try
            prmdGlobalSettings.Clear()
            settings = New XmlDocument()
            settings.Load(prmsConfigFilePath)
            nodeList = settings.SelectNodes("configuration/GlobalFontSettings/add")
            For Each node In nodeList
                keyValue = node.Attributes("key").Value
                fontName = node.Attributes("FontName").Value
                fontSize = node.Attributes("FontSize").Value
                isFontApplied = node.Attributes("isFontApplied").Value
                fontColor = node.Attributes("FontColor").Value
                isColorApplied = node.Attributes("isColorApplied").Value
                value = fontName & "," & fontSize & "," & isFontApplied & "," & fontColor & "," & isColorApplied
                prmdGlobalSettings.Add(keyValue, value)
            Next
            nodeList = settings.SelectNodes("configuration/GlobalImageSettings/add")
            For Each node In nodeList
                keyValue = node.Attributes("ImageName").Value
                isImageApplied = node.Attributes("isImageApplied").Value
                SetBGImage = isImageApplied
            Next
        Catch objException As Exception
            LogException(objException, "Utils.GetGlobalSettingsFromFile")
        End Try
    End Function

    ''' <summary>
    ''' Turns each "name,size,..." string into a Font from its first two fields, clearing and
    ''' refilling the shared GlobalFont dictionary, which is also returned. Size goes through CSng,
    ''' so "12" or "10.5" both work. A bad entry is logged and Nothing is returned.
    ''' </summary>
    Public Shared Function GetFontObject(ByRef prmdGlobalFont As Dictionary(Of String, String)) As Dictionary(Of String, Font)

        Dim fontValue As Font
        Dim values As String()
        Dim key As String
        Try
            If GlobalFont Is Nothing Then
                GlobalFont = New Dictionary(Of String, Font)
            End If
            GlobalFont.Clear()


            For Each kvp As KeyValuePair(Of String, String) In prmdGlobalFont
                key = kvp.Key
                values = kvp.Value.Split(",")
                fontValue = New Font(values(0), CSng(values(1)))
                GlobalFont.Add(key, fontValue)
            Next kvp

            Return GlobalFont
        Catch objException As Exception
            LogException(objException, "Utils.SetConfigString")
            Return Nothing
        End Try
    End Function

    Public Shared Function GetSingletonINIObject() As REnginePathManager.REnginePathManager.INIFile

        ' --- Obtain a reference to the INIFile object, only instantiating if required. ---
        If lObjINIManager Is Nothing Then
            lObjINIManager = New REnginePathManager.REnginePathManager.INIFile()
        End If

        Return lObjINIManager

    End Function

    ''' <summary>
    ''' This function recursively collect all the controls and store them in a global Arraylist
    ''' </summary>
    ''' <param name="prmObjContainer">Control object</param>
    Public Shared Sub CollectAllControls(ByVal prmObjContainer As Control)

        Dim objControl As Control

        Try
            ' Children are added before their container, depth first, so DisposeAllControls
            ' disposes inner controls before the ones holding them. If lObjAryLst is Nothing,
            ' every Add fails quietly and nothing is collected.
            For Each objControl In prmObjContainer.Controls
                If objControl.Controls.Count > 0 Then
                    CollectAllControls(objControl)
                End If

                Try
                    lObjAryLst.Add(objControl)
                Catch ex As Exception
                    'Error occured in adding items to collection
                End Try

            Next
        Catch objEx As Exception
            'No controls in the container
        End Try

    End Sub

    ''' <summary>
    ''' This function disposes all the controls stored in the global Arraylist
    ''' </summary>
    Public Shared Sub DisposeAllControls()

        Dim index As Integer

        Try
            ' Walks the list from the front, disposing and clearing each entry. A failure on one
            ' entry is ignored so the rest are still processed.
            For index = 0 To lObjAryLst.Count
                Try
                    CType(lObjAryLst(index), Control).Dispose()
                    lObjAryLst(index) = Nothing
                Catch ex As Exception

                End Try
            Next
        Catch objEx As Exception

        Finally
            ' The list is dropped afterwards, so a new list must be assigned to lObjAryLst before
            ' CollectAllControls is used again.
            lObjAryLst = Nothing
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Looks for a pack element whose name attribute matches under evalpacks, in the license file
    ''' named by the EvalPackFileName string and read through DecryptLicense. It returns True only
    ''' when that element exists. A missing file, an empty install path or file name, or any caught
    ''' failure gives the Boolean default False.
    ''' </summary>
    Public Shared Function CheckIfEvalPack(ByRef prmsPackName As String) As Boolean
        Dim license As FusionCryptoLayer.FusionCryptography = Nothing
        Dim licenseFile As String = String.Empty
        Dim xmlEle As XmlElement
        Dim decryptedXML As String
        Dim IsEvalPackGiven As Boolean = False
        Dim doc As XmlDocument = Nothing
        Dim evalpackname As String = ""
        Try
            If Not String.IsNullOrEmpty(INIManager.ApplicationInstallPath) And Not String.IsNullOrEmpty(GetString("EvalPackFileName")) Then
                licenseFile = IO.Path.Combine(INIManager.ApplicationInstallPath, GetString("EvalPackFileName"))
            End If
            If File.Exists(licenseFile) Then
                doc = New XmlDocument
                license = New FusionCryptoLayer.FusionCryptography
                decryptedXML = license.DecryptLicense(licenseFile)
                doc.LoadXml(decryptedXML)
                xmlEle = doc.DocumentElement.SelectSingleNode("//evalpacks/pack[@name='" + prmsPackName + "']")
                If Not (xmlEle Is Nothing) Then
                    Return True
                End If
                Return False
            End If
        Catch ex As Exception
            LogException(ex, "Utils.CheckIfEvalPack")
        Finally
            license = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Fills the combo box with the Display value of each subkey of the Windows time zone registry
    ''' key, in the order GetSubKeyNames returns them. The box is cleared first, and nothing is
    ''' caught, so a missing key reaches the caller.
    ''' </summary>
    Public Shared Sub GetTimeZones(ByRef prmObjCmbBox As ComboBox)

        Dim regKey As Microsoft.Win32.RegistryKey
        Dim key As Microsoft.Win32.RegistryKey
        Dim value As String
        Dim subkey As String
        Dim subkeyname As String()

        regKey = Microsoft.Win32.Registry.LocalMachine
        regKey = regKey.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Time Zones\")
        subkeyname = regKey.GetSubKeyNames()   'returns string array

        prmObjCmbBox.Items.Clear()

        For Each subkey In subkeyname
            key = regKey.OpenSubKey(subkey)
            value = key.GetValue("Display")
            prmObjCmbBox.Items.Add(value)
        Next

    End Sub

    ''' <summary>
    ''' Counts an application as installed when HKEY_CLASSES_ROOT holds a key for the ProgID its
    ''' enum member selects; the Boolean comes back boxed as Object.
    ''' </summary>
    Public Shared Function IsInstalled(ByVal App As MSApplications) As Object

        Dim regClasses As Microsoft.Win32.RegistryKey
        Dim regKey As Microsoft.Win32.RegistryKey
        Dim progId As String

        Select Case App
            Case MSApplications.ACCESS
                progId = "Access.Application"
            Case MSApplications.EXCEL
                progId = "Excel.Application"
            Case MSApplications.WORD
                progId = "Word.Application"
        End Select

        regClasses = Microsoft.Win32.Registry.ClassesRoot
        regKey = regClasses.OpenSubKey(progId)

        Return Not (regKey Is Nothing)

    End Function

    ''' <summary>
    ''' Reads the default value of the ProgID's CurVer subkey and returns its third dot-separated
    ''' part as a Short: "X.Application.16" gives 16. No ProgID key, or a part that does not parse,
    ''' leaves 0.
    ''' </summary>
    Public Shared Function GetVersion(ByVal App As MSApplications) As Object

        Dim version As Short = 0
        Dim regClasses As Microsoft.Win32.RegistryKey
        Dim regKey As Microsoft.Win32.RegistryKey
        Dim progId As String

        Select Case App
            Case MSApplications.ACCESS
                progId = "Access.Application"
            Case MSApplications.EXCEL
                progId = "Excel.Application"
            Case MSApplications.WORD
                progId = "Word.Application"
        End Select

        regClasses = Microsoft.Win32.Registry.ClassesRoot
        regKey = regClasses.OpenSubKey(progId)

        If regKey IsNot Nothing Then
            Dim parsedVersion As Short
            If Short.TryParse(regKey.OpenSubKey("CurVer").GetValue(String.Empty).ToString().Split("."c)(2), parsedVersion) Then
                version = parsedVersion
            End If
        End If

        Return version

    End Function

    ''' <summary>
    ''' When RightLeftAlign is set, text longer than four characters returns False if it ends in one
    ''' of the listed image, audio or video extensions, or is blank; any other text returns True. So
    ''' "intro.mp4" gives False and "Hello world" gives True. With RightLeftAlign off, or after a
    ''' caught exception, the result is the default False.
    ''' </summary>
    Public Shared Function CheckRToL(ByRef textString As String) As Boolean

        Dim textLength As Integer

        Try
            textLength = textString.Length
            If RightLeftAlign Then
                If textLength > 4 Then
                    If textString.Trim().Substring(textLength - 4).ToUpper().Equals(".PNG") _
                        OrElse textString.Trim().Substring(textLength - 4).ToUpper().Equals(".JPG") _
                        OrElse textString.Trim().Substring(textLength - 5).ToUpper().Equals(".JPEG") _
                        OrElse textString.Trim().Substring(textLength - 4).ToUpper().Equals(".GIF") _
                        OrElse textString.Trim().Substring(textLength - 4).ToUpper().Equals(".MP3") _
                        OrElse textString.Trim().Substring(textLength - 4).ToUpper().Equals(".OGG") _
                        OrElse textString.Trim().Substring(textLength - 4).ToUpper().Equals(".F4V") _
                        OrElse textString.Trim().Substring(textLength - 4).ToUpper().Equals(".OGV") _
                        OrElse textString.Trim().Substring(textLength - 4).ToUpper().Equals(".FLV") _
                        OrElse textString.Trim().Substring(textLength - 4).ToUpper().Equals(".MP4") _
                        OrElse textString.Trim(" "c).Equals("") Then
                        Return False
                    Else
                        Return True
                    End If
                End If
                Return True
            End If
        Catch ex As Exception

        End Try

    End Function

End Class
