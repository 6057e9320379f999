' Builds publish output for an interaction from the publisher form: HTML wrapper pages that embed
' the SWF movie, the HTML5 publish with its pack and version checks, and the per-format setup
' applied when the user picks a publish type. The publish-type combo handler dispatches to
' SFO_Publish, MFO_Publish or Mobile_Publish. Each of these sets the output path text box and
' writes the chosen mode into the nodecnt SCORM option objects through reflection. GetHTMLCode
' reads sizes and the name from the shared _InteractivityInst model, and PublishAsHTML5 reads the
' output path that those handlers leave in txtSendtopathDisplay. Failures are logged through
' Utils.LogException and not rethrown, so callers see an empty string or an early return.
#Region " Option Statements "

Option Explicit On

#End Region

#Region " imports "

Imports System.IO
Imports System
Imports REnginePublisher
Imports REnginePathManager
Imports REnginePermitManager.REnginePermitManager
Imports REngineCustomization
Imports System.Windows.Forms
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports System.Management
Imports REngineSFO.SFO.ScormOptions
Imports REngineSFO.SFO.PublishSettings
Imports System.Net.Sockets
Imports System.Net.Mail
Imports REngineCustomization.CustomOUM
Imports RaptivityObjects.CExternalFunctionsInteraction


#End Region

Partial Public Class frmIntPublisher
    Inherits System.Windows.Forms.Form

#Region "Variables"


#End Region


#Region "Public Methods"


    ''' <summary>
    ''' Returns a complete HTML page that hosts the interaction's SWF in an OBJECT/EMBED pair,
    ''' centred in the preview window; viewMode "Preview" gives the bare preview page, any other
    ''' value gives the full published page. pbComplianceFlag drops the transparent wmode settings.
    ''' On any exception the error is logged and an empty string is returned.
    ''' </summary>
    Private Function GetHTMLCode(ByVal lassetsPath As String, ByVal viewMode As String, ByVal pbComplianceFlag As Boolean) As String

        Dim lstrHTMLPreparedCode As String

        Dim lstrResultHTMLCode As String

        Dim lstrInteractivityName As String

        Dim lHeight As Integer
        Dim lWidth As Integer

        Dim lintLeft As Integer
        Dim lintTop As Integer

        Dim lstrIntName As String

        Try

            ' The movie file is always the interaction name plus ".swf", resolved relative to
            ' lassetsPath in the PARAM and EMBED tags below.
            lstrIntName = _InteractivityInst.InteractivityName & ".swf"

            ' Centre horizontally only when the interaction fits the preview window; a wider
            ' interaction is pinned to the left edge instead of getting a negative offset.
            If (_InteractivityInst.InteractivityWidth <= _InteractivityInst.PreviewWindowWidth) Then
                ' The division yields a Double and CType rounds it to the nearest integer, with
                ' halves going to the even number: a preview width of 801 and an interaction width
                ' of 600 give 400.5 - 300 = 100.5, which becomes 100.
                lintLeft = CType(_InteractivityInst.PreviewWindowWidth / 2 - _InteractivityInst.InteractivityWidth / 2, Integer)
            Else
                lintLeft = 0
            End If

            ' Vertical centring follows the same rule as the horizontal case, with 0 when the
            ' interaction is taller than the preview window.
            If (_InteractivityInst.InteractivityHeight <= _InteractivityInst.PreviewWindowHeight) Then
                lintTop = CType(_InteractivityInst.PreviewWindowHeight / 2 - _InteractivityInst.InteractivityHeight / 2, Integer)
            Else
                lintTop = 0
            End If

            ' Published output sizes the movie by the SWF dimensions unless _IsToUseViewSize is
            ' set; preview always uses the view Width and Height.
            If _IsPreview = False Then
                If Not _IsToUseViewSize Then
                    lWidth = _InteractivityInst.SwfWidth
                    lHeight = _InteractivityInst.SwfHeight
                Else
                    lWidth = _InteractivityInst.Width
                    lHeight = _InteractivityInst.Height
                End If
            Else
                lWidth = _InteractivityInst.Width
                lHeight = _InteractivityInst.Height
            End If

            ' The name becomes the OBJECT ID and the prefix of script function names, so dots,
            ' hyphens and spaces are turned into underscores and "Id_" is prepended: "My quiz-1.2"
            ' becomes "Id_My_quiz_1_2".
            lstrInteractivityName = _InteractivityInst.InteractivityName

            lstrInteractivityName = lstrInteractivityName.Replace(".", "_")

            lstrInteractivityName = lstrInteractivityName.Replace("-", "_")

            lstrInteractivityName = "Id_" + lstrInteractivityName.Replace(" ", "_")

            ' Only the exact string "Preview" selects the preview page; the comparison is
            ' case-sensitive.
            If viewMode = "Preview" Then
                lstrHTMLPreparedCode = ""

                ' The preview page opens directly at BODY, with no HTML, HEAD, title or viewport
                ' tags, and uses a grey background.
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "<BODY style=""background-color:#c0c0c0"">" & ControlChars.CrLf

                ' On Windows Internet Explorer this script writes a VBScript Sub named
                ' <ID>_FSCommand that forwards to <ID>_DoFSCommand. The ActiveX player routes
                ' movie commands to a handler named after the OBJECT ID, which is why the
                ' sanitised name is used in both places.
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "<SCRIPT LANGUAGE=JavaScript>" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "<!--" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "if (navigator.appName && navigator.appName.indexOf(""Microsoft"") != -1 &&" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "navigator.userAgent.indexOf(""Windows"") != -1 && navigator.userAgent.indexOf(""Windows 3.1"") == -1) {" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "document.write('<SCRIPT LANGUAGE=VBScript\> \n');" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "document.write('on error resume next \n');" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "document.write('Sub " & lstrInteractivityName & "_FSCommand(ByVal command, ByVal args)\n');" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "document.write('  call " & lstrInteractivityName & "_DoFSCommand(command, args)\n');" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "document.write('end sub\n');" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "document.write('</SCRIPT\> \n');" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "}" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "//-->" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "</SCRIPT>" & ControlChars.CrLf

                ' Preview ignores the lassetsPath argument and loads the movie from the fixed
                ' relative folder "../Activities/".
                lassetsPath = "../Activities/"

                ' The OBJECT element is for ActiveX hosts; the nested EMBED written below serves
                ' plugin-based browsers, so both carry the same source, name and size.
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "<OBJECT classid=""clsid:D27CDB6E-AE6D-11cf-96B8-444553540000""" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "codebase = ""http://download.macromedia.com/pub/shockwave/cabs/flash/swflash.cab#version=5,0,0,0""" & ControlChars.CrLf
                ' Absolute positioning uses the centring offsets computed above. The width and
                ' height come from the size branch above, so they can differ from the dimensions
                ' used for centring.
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "ID=" & lstrInteractivityName & " style=""position:absolute;top:" & lintTop & ";left:" & lintLeft & ";Z-Index:1;"" " & "WIDTH=" & lWidth & " HEIGHT=" & lHeight & " >" & ControlChars.CrLf

                'Swf should not transparent in the case of Authorware / Toolbook / Solutionbuilder
                If pbComplianceFlag = True Then
                    lstrHTMLPreparedCode = lstrHTMLPreparedCode & "<PARAM NAME=movie VALUE=""" & lassetsPath & lstrIntName & """> <PARAM NAME=quality VALUE=high>" & ControlChars.CrLf
                Else
                    lstrHTMLPreparedCode = lstrHTMLPreparedCode & "<PARAM NAME=movie VALUE=""" & lassetsPath & lstrIntName & """> <PARAM NAME=quality VALUE=high><PARAM NAME=wmode VALUE=transparent>" & ControlChars.CrLf
                End If
                ' Allows the movie to call page script whatever domain it is served from; in
                ' preview only the OBJECT gets this setting, not the EMBED.
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "<PARAM NAME=""allowScriptAccess"" value=""always"" />"

                'Swf should not transparent in the case of Authorware / Toolbook / Solutionbuilder
                If pbComplianceFlag = True Then
                    lstrHTMLPreparedCode = lstrHTMLPreparedCode & "<EMBED src=""" & lassetsPath & lstrIntName & """ swLiveConnect=true NAME=" & lstrInteractivityName & " TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"" height=" & lHeight & " width=" & lWidth & " ></EMBED>" & ControlChars.CrLf
                Else
                    lstrHTMLPreparedCode = lstrHTMLPreparedCode & "<EMBED src=""" & lassetsPath & lstrIntName & """ swLiveConnect=true NAME=" & lstrInteractivityName & " TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"" height=" & lHeight & " width=" & lWidth & " wmode=transparent ></EMBED>" & ControlChars.CrLf
                End If

                ' The preview branch closes with the same tags as the publish branch, including
                ' </HTML>.
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "</OBJECT></BODY></HTML>" & ControlChars.CrLf
            Else
                ' The published page adds an HTML/HEAD section with a viewport tag for mobile
                ' clients, sized to the movie.
                lstrHTMLPreparedCode = ""
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "<HTML><HEAD>"

                'for Mobile client
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "<META name=""viewport"" content=""width=" & lWidth & "; height=" & lHeight & "; initial-scale=1.0; maximum-scale=1.0; user-scalable=1;"">"

                ' The page title is the interaction name, with the partner text appended for NFR
                ' interactions.
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "<TITLE>" & AppendMsgIfResaleVerExists() & "</TITLE>"

                ' NFR interactions get an onLoad call to NFRMessage() on the body; otherwise the
                ' body matches the preview page.
                If _InteractivityInst.IsNFR Then
                    lstrHTMLPreparedCode = lstrHTMLPreparedCode & "</HEAD><BODY onLoad=NFRMessage() style=""background-color:#c0c0c0"">"
                Else
                    lstrHTMLPreparedCode = lstrHTMLPreparedCode & "</HEAD><BODY style=""background-color:#c0c0c0"">"
                End If

                lstrHTMLPreparedCode = lstrHTMLPreparedCode & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "<SCRIPT LANGUAGE=JavaScript>" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "<!--" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "if (navigator.appName && navigator.appName.indexOf(""Microsoft"") != -1 &&" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "navigator.userAgent.indexOf(""Windows"") != -1 && navigator.userAgent.indexOf(""Windows 3.1"") == -1) {" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "document.write('<SCRIPT LANGUAGE=VBScript\> \n');" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "document.write('on error resume next \n');" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "document.write('Sub " & lstrInteractivityName & "_FSCommand(ByVal command, ByVal args)\n');" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "document.write('  call " & lstrInteractivityName & "_DoFSCommand(command, args)\n');" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "document.write('end sub\n');" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "document.write('</SCRIPT\> \n');" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "}" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "//-->" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "</SCRIPT>" & ControlChars.CrLf

                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "<OBJECT classid=""clsid:D27CDB6E-AE6D-11cf-96B8-444553540000""" & ControlChars.CrLf
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "codebase = ""http://download.macromedia.com/pub/shockwave/cabs/flash/swflash.cab#version=5,0,0,0""" & ControlChars.CrLf

                ' Unlike preview, the published OBJECT style also sets overflow:scroll.
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "ID=" & lstrInteractivityName & " style=""position:absolute;overflow:scroll;top:" & lintTop & ";left:" & lintLeft & ";Z-Index:1;"" " & "WIDTH=" & lWidth & " HEIGHT=" & lHeight & " >" & ControlChars.CrLf

                'Swf should not transparent in the case of Authorware / Toolbook / Solutionbuilder
                If pbComplianceFlag = True Then
                    lstrHTMLPreparedCode = lstrHTMLPreparedCode & "<PARAM NAME=movie VALUE=""" & lassetsPath & lstrIntName & """> <PARAM NAME=quality VALUE=high>" & ControlChars.CrLf
                Else
                    lstrHTMLPreparedCode = lstrHTMLPreparedCode & "<PARAM NAME=movie VALUE=""" & lassetsPath & lstrIntName & """> <PARAM NAME=quality VALUE=high><PARAM NAME=wmode VALUE=transparent>" & ControlChars.CrLf
                End If
                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "<PARAM NAME=""allowScriptAccess"" value=""always"" />"

                'Swf should not transparent in the case of Authorware / Toolbook / Solutionbuilder
                If pbComplianceFlag = True Then
                    ' The published EMBED repeats allowScriptAccess so plugin-based browsers get
                    ' the same script access as the OBJECT PARAM.
                    lstrHTMLPreparedCode = lstrHTMLPreparedCode & "<EMBED src=""" & lassetsPath & lstrIntName & """ swLiveConnect=true NAME=" & lstrInteractivityName & " TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"" height=" & lHeight & " width=" & lWidth & " allowScriptAccess=""always"" ></EMBED>" & ControlChars.CrLf
                Else
                    lstrHTMLPreparedCode = lstrHTMLPreparedCode & "<EMBED src=""" & lassetsPath & lstrIntName & """ swLiveConnect=true NAME=" & lstrInteractivityName & " TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"" height=" & lHeight & " width=" & lWidth & " wmode=transparent allowScriptAccess=""always""></EMBED>" & ControlChars.CrLf
                End If

                lstrHTMLPreparedCode = lstrHTMLPreparedCode & "</OBJECT></BODY></HTML>" & ControlChars.CrLf
            End If

            lstrResultHTMLCode = lstrHTMLPreparedCode

        Catch ex As Exception
            ' Logging and returning an empty string lets callers detect failure by checking for an
            ' empty page.
            Utils.LogException(ex, "frmIntPublisher.GetHTMLCode")
            lstrResultHTMLCode = String.Empty
        End Try

        Return lstrResultHTMLCode
    End Function

    ''' <summary>
    ''' Gives the page title: the interaction name, followed by the localized "PartnerCopyText"
    ''' resource when the interaction is NFR. Returns an empty string if reading the model fails.
    ''' </summary>
    Public Function AppendMsgIfResaleVerExists() As String
        Dim PageTitle As String
        Try
            If _InteractivityInst.IsNFR Then
                PageTitle = _InteractivityInst.InteractivityName & GetString("PartnerCopyText")
            Else
                PageTitle = _InteractivityInst.InteractivityName
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmIntPublisher. AppendMsgIfResaleVerExists")
            PageTitle = String.Empty
        End Try
        Return PageTitle
    End Function

    ''' <summary>
    ''' Checks that the interaction's pack allows HTML5 publishing and that the pack or interaction
    ''' version is high enough. It then confirms any overwrite of an existing output folder and, for
    ''' NFR interactions, asks for confirmation before calling HTMLPublish on the model. Every
    ''' refusal ends the sub after a message box, without publishing.
    ''' </summary>
    Private Sub PublishAsHTML5()
        Dim lObjPack As REnginePermitManager.Pack = Nothing
        Dim lstrOutPutPath As String = String.Empty
        Try

            ' The folder name is stored with a leading backslash so it can be appended directly to
            ' "\Publish" when building the output path below.
            _InteractivityInst.PublishFolderName = "\" & GetString("HTML5PublishFolder")
            Try
                ' The pack is considered installed when the pack is the IT pack or the interaction
                ' is a pre-7 glossary; otherwise the licence pack list is searched.
                _InteractivityInst.isPackInstalled = False
                _InteractivityInst.PackVersion = FindPackVersion()
                ' And binds tighter than Or here, so this reads: IT pack, or (interaction version
                ' below 7 and interaction name GLOSSARY).
                If packName.ToString().ToLower() = "it pack" Or (InteractionVersion < 7) And UCase(InteractionName) = "GLOSSARY" Then
                    _InteractivityInst.isPackInstalled = True
                Else

                    ' An exact pack name match counts as installed. An interaction from the HTML5
                    ' pack also counts as installed when the licence holds the HTML5 TurboPack.
                    ' After Exit For, lObjPack holds the matching pack whose version is checked
                    ' next.
                    For Each lObjPack In lObjLicense.PackList
                        If lObjPack.PackName.Equals(packName) Then
                            _InteractivityInst.isPackInstalled = True
                            Exit For
                        ElseIf packName = "Raptivity HTML5 Pack" Then
                            If lObjPack.PackName.Equals("Raptivity HTML5 TurboPack") Then
                                _InteractivityInst.isPackInstalled = True
                                Exit For

                            End If
                        End If
                    Next

                End If

                ' The IT pack and standard pack 4 need version 7. The installed pack's version is
                ' tested when present, otherwise the interaction's own version; for example, an
                ' installed pack reporting "6.5" shows the version message and stops.
                If packName.ToLower.Equals("it pack") Or packName.ToLower.Equals("raptivity standard pack 4") Then
                    If _InteractivityInst.isPackInstalled And Convert.ToDouble(lObjPack.PackVersion) < 7 Then
                        MessageBox.Show(GetString("PackVersionCheck") & packName & GetString("PackVersionCheck1"), GetString("Everest"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    ElseIf Not _InteractivityInst.isPackInstalled And InteractionVersion < 7 Then
                        MessageBox.Show(GetString("PackVersionCheck") & packName & GetString("PackVersionCheck1"), GetString("Everest"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                Else
                    ' The power pack and the HTML5 TurboPack skip the version gate; every other
                    ' pack needs 7.3, so a pack at 7.2 is refused while 7.3 passes.
                    If Not packName.ToLower.Equals(GetString("powerpackname")) Then
                        If Not packName.ToLower.Equals("raptivity html5 turbopack") Then
                            If _InteractivityInst.isPackInstalled And Convert.ToDouble(lObjPack.PackVersion) < 7.3 Then
                                MessageBox.Show(GetString("PackVersionCheck") & packName & GetString("PackVersionCheck1"), GetString("Everest"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Sub
                            ElseIf Not _InteractivityInst.isPackInstalled And InteractionVersion < 7.3 Then
                                MessageBox.Show(GetString("PackVersionCheck") & packName & GetString("PackVersionCheck1"), GetString("Everest"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Sub
                            End If
                        End If


                    End If

                End If

                ' Without an installed pack, HTML5 publishing still proceeds when the interaction
                ' folder already contains an "Html5" subfolder; if neither holds, an error is
                ' shown.
                If Not _InteractivityInst.isPackInstalled And System.IO.Directory.Exists(_InteractivityInst.InteractivityFolderPath + "\Html5") = False Then
                    MessageBox.Show(GetString("Html5PublishError"), GetString("Everest"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            Catch ex As Exception

            End Try


            ' This is the default output location, inside the interaction's own Publish folder; it
            ' is compared case-insensitively with the path currently shown in the text box.
            lstrOutPutPath = _InteractivityInst.InteractivityFolderPath + "\Publish" + _InteractivityInst.PublishFolderName
            ' When the user kept the default location, the overwrite prompt checks the
            ' interaction's Publish folder; answering No ends the publish.
            If lstrOutPutPath.ToLower.Equals(txtSendtopathDisplay.Text.ToLower) Then
                If Directory.Exists(_InteractivityInst.InteractivityFolderPath + "\Publish\" & _InteractivityInst.PublishFolderName) Then
                    Dim lstrOutputFolderName As String = _InteractivityInst.PublishFolderName.Replace("\", "")
                    Dim OverwriteMsgResult As DialogResult = MessageBox.Show(GetString("OverWrite_Message_PartI") & lstrOutputFolderName & GetString("OverWrite_Message_PartII"), GetString("Everest"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If OverwriteMsgResult = DialogResult.No Then
                        Exit Sub
                    End If
                End If
            Else
                ' For a user-chosen location the same overwrite check runs under that path. Only
                ' in this case is PublishedOutput set to the custom folder, so the default case
                ' leaves the model's value as it was.
                If Directory.Exists(txtSendtopathDisplay.Text + "\Publish\" & _InteractivityInst.PublishFolderName) Then
                    Dim lstrOutputFolderName As String = _InteractivityInst.PublishFolderName.Replace("\", "")
                    Dim OverwriteMsgResult As DialogResult = MessageBox.Show(GetString("OverWrite_Message_PartI") & lstrOutputFolderName & GetString("OverWrite_Message_PartII"), GetString("Everest"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If OverwriteMsgResult = DialogResult.No Then
                        Exit Sub
                    End If
                End If
                _InteractivityInst.PublishedOutput = txtSendtopathDisplay.Text + "\Publish\" + _InteractivityInst.PublishFolderName
            End If


            ' NFR interactions need an extra Yes before publishing; No ends the sub without
            ' publishing.
            If _InteractivityInst.IsNFR = True Then
                If (MsgBox(GetString("NFR_Publish"), MsgBoxStyle.Question + MsgBoxStyle.YesNo, INIManager.ApplicationName) = MsgBoxResult.Yes) Then

                    ' HTMLPublish reports success as a Boolean, kept in lbPublishIM; the
                    ' completion message is shown only when it returns True.
                    lbPublishIM = _InteractivityInst.HTMLPublish()
                    If lbPublishIM = True Then

                        MsgBox(GetString("HTML5PublishCompleted"), MsgBoxStyle.Information, GetString("Everest"))
                    End If
                Else
                    Exit Sub

                End If
            Else

                lbPublishIM = _InteractivityInst.HTMLPublish()
                If lbPublishIM = True Then

                    MsgBox(GetString("HTML5PublishCompleted"), MsgBoxStyle.Information, GetString("Everest"))
                End If

            End If

        Catch ex As Exception
            Utils.LogException(ex, "frmIntPublisher.PublishAsHTML5")
        End Try
    End Sub

    ''' <summary>
    ''' Configures single-file-output publishing. When tracking is off it points the output text box
    ''' at a Publish subfolder named from resources, with the AS2 or AS3 suffix from Utils when
    ''' either radio is checked. It then marks each of the nodecnt SCORM option objects as "SFO" and
    ''' sets media assets to live in the publish folder with an empty assets folder name. As a
    ''' Function without a return type it returns Nothing.
    ''' </summary>
    Public Function SFO_Publish()
        Try
            ' With tracking checked the output path is left as it is; only the option objects are
            ' updated.
            If Not chkTracking.Checked Then
                _PublishFolderName = GetString(("SFO_Publish_Msg"))
                If Not _InteractivityInst Is Nothing Then
                    If rbtAS2Publish.Checked Then
                        txtSendtopathDisplay.Text = _InteractivityInst.InteractivityFolderPath + "\Publish\" + _PublishFolderName + Utils.AS2AppendString
                    ElseIf rbtAS3Publish.Checked Then
                        txtSendtopathDisplay.Text = _InteractivityInst.InteractivityFolderPath + "\Publish\" + _PublishFolderName + Utils.AS3AppendString
                    Else
                        txtSendtopathDisplay.Text = _InteractivityInst.InteractivityFolderPath + "\Publish\" + _PublishFolderName
                    End If
                End If
            End If
            ' usertype(i) must be the runtime type of ScormOptions(i), since each property is
            ' looked up on usertype(i) and then set on ScormOptions(i).
            _selected = "SFO"
            Dim ScormOption As PropertyInfo = Nothing

            For i As Integer = 0 To nodecnt - 1
                Dim OptionSelect As PropertyInfo = usertype(i).GetProperty("OptionSelected")
                OptionSelect.SetValue(ScormOptions(i), _selected, Nothing)
                ScormOption = usertype(i).GetProperty("IsPublishAsAS3")

                ' GetProperty returns Nothing for option types without IsPublishAsAS3, so those
                ' objects are skipped rather than failing the loop.
                If Not ScormOption Is Nothing Then
                    ScormOption.SetValue(ScormOptions(i), rbtAS3Publish.Checked, Nothing)
                End If

            Next

            ' A blank InteractionModel is created when none is loaded so the assets folder reset
            ' below has an object to write to.
            If (_InteractivityInst Is Nothing) Then
                _InteractivityInst = New REnginePublisher.InteractionModel()
            End If

            ' Clearing both the model's and the form's assets folder names means no separate
            ' assets folder, which matches IsMediaAssetsInPublishFolder set to True below.
            _InteractivityInst.AssetsFolderName = ""

            _mediaAssetsFolder = ""


            For i As Integer = 0 To nodecnt - 1

                Dim IsMediaAssetsInPublishFolderProperty As PropertyInfo = usertype(i).GetProperty("IsMediaAssetsInPublishFolder")
                IsMediaAssetsInPublishFolderProperty.SetValue(ScormOptions(i), True, Nothing)

                Dim AssetsFolderNameProperty As PropertyInfo = usertype(i).GetProperty("AssetsFolderName")
                AssetsFolderNameProperty.SetValue(ScormOptions(i), _mediaAssetsFolder, Nothing)

            Next

            ' Tracking is enabled once a publish type has been chosen.
            chkTracking.Enabled = True

        Catch ex As Exception
            Utils.LogException(ex, "frmIntPublisher.SFO_Publish")
        End Try

    End Function

    ''' <summary>
    ''' Configures multi-file-output publishing. It sets the output path like SFO_Publish and marks
    ''' each option object as "MFO", but leaves the AS3 flag and the media asset settings as they
    ''' were.
    ''' </summary>
    Public Function MFO_Publish()
        Try
            If Not chkTracking.Checked Then
                _PublishFolderName = GetString("MFO_Publish_Msg")
                If rbtAS2Publish.Checked Then
                    txtSendtopathDisplay.Text = _InteractivityInst.InteractivityFolderPath + "\Publish\" + _PublishFolderName + Utils.AS2AppendString
                ElseIf rbtAS3Publish.Checked Then
                    txtSendtopathDisplay.Text = _InteractivityInst.InteractivityFolderPath + "\Publish\" + _PublishFolderName + Utils.AS3AppendString
                Else
                    txtSendtopathDisplay.Text = _InteractivityInst.InteractivityFolderPath + "\Publish\" + _PublishFolderName
                End If
            End If
            ' This string is what every option object receives in OptionSelected, so it must match
            ' the values the option types expect.
            _selected = "MFO"
            For i As Integer = 0 To nodecnt - 1
                Dim OptionSelect As PropertyInfo = usertype(i).GetProperty("OptionSelected")
                OptionSelect.SetValue(ScormOptions(i), _selected, Nothing)
            Next
            chkTracking.Enabled = True
        Catch ex As Exception
            Utils.LogException(ex, "frmIntPublisher.MFO_Publish")
        End Try
    End Function

    ''' <summary>
    ''' Configures mobile publishing: the output path is set as in SFO_Publish, each option object
    ''' is marked "Mobile", and the same AS3 flag and media asset settings are applied.
    ''' </summary>
    Public Function Mobile_Publish()
        Try
            If Not chkTracking.Checked Then
                _PublishFolderName = GetString("Mobile_Publish_Msg")
                If rbtAS2Publish.Checked Then
                    txtSendtopathDisplay.Text = _InteractivityInst.InteractivityFolderPath + "\Publish\" + _PublishFolderName + Utils.AS2AppendString
                ElseIf rbtAS3Publish.Checked Then
                    txtSendtopathDisplay.Text = _InteractivityInst.InteractivityFolderPath + "\Publish\" + _PublishFolderName + Utils.AS3AppendString
                Else
                    txtSendtopathDisplay.Text = _InteractivityInst.InteractivityFolderPath + "\Publish\" + _PublishFolderName
                End If
            End If

            _selected = "Mobile"

            Dim ScormOption As PropertyInfo = Nothing

            For i As Integer = 0 To nodecnt - 1
                Dim OptionSelect As PropertyInfo = usertype(i).GetProperty("OptionSelected")
                OptionSelect.SetValue(ScormOptions(i), _selected, Nothing)
                ScormOption = usertype(i).GetProperty("IsPublishAsAS3")
                ' Option types without IsPublishAsAS3 make SetValue fail on a Nothing
                ' PropertyInfo; the inner Try drops that failure so the loop continues with the
                ' next object.
                Try
                    ScormOption.SetValue(ScormOptions(i), rbtAS3Publish.Checked, Nothing)
                Catch ex As Exception
                End Try

            Next

            If (_InteractivityInst Is Nothing) Then
                _InteractivityInst = New REnginePublisher.InteractionModel()
            End If

            _InteractivityInst.AssetsFolderName = ""

            _mediaAssetsFolder = ""


            ' As in SFO_Publish, media assets are placed in the publish folder with an empty
            ' assets folder name on every option object.
            For i As Integer = 0 To nodecnt - 1

                Dim IsMediaAssetsInPublishFolderProperty As PropertyInfo = usertype(i).GetProperty("IsMediaAssetsInPublishFolder")
                IsMediaAssetsInPublishFolderProperty.SetValue(ScormOptions(i), True, Nothing)

                Dim AssetsFolderNameProperty As PropertyInfo = usertype(i).GetProperty("AssetsFolderName")
                AssetsFolderNameProperty.SetValue(ScormOptions(i), _mediaAssetsFolder, Nothing)

            Next

            chkTracking.Enabled = True
        Catch ex As Exception
            Utils.LogException(ex, "frmIntPublisher.rbtMobilePublish_Click")
        End Try
    End Function

#End Region


    ''' <summary>
    ''' Dispatches a publish-type selection to the matching setup method by comparing lowercased
    ''' localized labels, so the combo items must use the same resource strings.
    ''' </summary>
    Private Sub cmbPublishType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPublishType.SelectedIndexChanged
        Dim selectedItem As String = String.Empty
        Try

            ' SelectedItem is Nothing when nothing is selected; ToString then throws and the
            ' exception is logged.
            selectedItem = cmbPublishType.SelectedItem.ToString()
            ' Cases are tested in order and the first matching label wins; text that matches none
            ' runs no setup method.
            Select Case selectedItem.ToLower()
                Case GetString("SFO_Publish").ToLower()

                    SFO_Publish()

                Case GetString("MFO_Publish").ToLower()

                    MFO_Publish()

                Case GetString("Mobile_Publish").ToLower()

                    Mobile_Publish()

                Case GetString("HTML5Publish").ToLower()
                    HTML_Publish()

            End Select
            ' Runs after every selection, including one that matched no case, so controls are
            ' refreshed for whichever type is now shown.
            EnableDisableForHtml5Publish()
        Catch ex As Exception
            Utils.LogException(ex, "frmIntPublisher.cmbPublishType_SelectedIndexChanged")
        End Try
    End Sub
End Class
