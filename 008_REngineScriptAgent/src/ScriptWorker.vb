''' <summary>
''' A WinForms user control that takes the tracking choice (page JavaScript or a shared object) and
''' publishes an interactivity through one REnginePublisher.InteractionModel held in
''' _InteractivityInst. The host sets the properties (path, option, publish path, assets folder, AS3
''' flag), Load passes the path to the model, and the radio handlers raise evtOptionSelected with a
''' base folder name. btnPublish_Click validates the input, builds the suffixed folder name with
''' GetPublishFolderName, checks license and pack state, and calls SFOPublish, HTMLPublish or
''' MFOPublish depending on OptionSelected. Around those calls it writes extra files: GetJSFileCode
''' and GetHTMLCode build script and page text for SFO and Mobile output, and UpdateHtmlFile patches
''' the HTML5 page. When the model reports a published output it offers a preview through
''' ShowPublishPreview, and then it closes the hosting form.
''' </summary>
Public Class ScriptWorker
    Inherits System.Windows.Forms.UserControl
#Region " Class Level Declarations "
    Private Const CLASSNAME As String = "ScriptWorker"
    ''' <summary>
    ''' License object, assigned in btnPublish_Click from GetSingletonLicenseObject. Its Mode,
    ''' PackList and NonActivatedPacks drive the NFR flags and the pack checks. FindPackVersion
    ''' reads it, so this field must be assigned before that method runs.
    ''' </summary>
    Dim lObjLicense As REnginePermitManager.REnginePermitManager.License
    Private _PreviewManager As InteractivityPreview.PreviewManager
    Private _PreviewObj As RaptivityObjects.Interactivity
    ''' <summary>
    ''' GetHTMLCode reads this flag and _IsToUseViewSize. When either is True the page uses the
    ''' model's Width and Height; otherwise it uses SwfWidth and SwfHeight. Both flags start False.
    ''' </summary>
    Private _IsPreview As Boolean
    Private _IsToUseViewSize As Boolean
    ''' <summary>
    ''' Model shared by every method here. Load and the publish click give it InteractivityPath and
    ''' call GetDetails, and the publish click sets its flags and PublishFolderName. The script,
    ''' page and patch builders read its names, sizes and PublishedOutput.
    ''' </summary>
    Private _InteractivityInst As New REnginePublisher.InteractionModel
    ''' <summary>
    ''' Created anew in btnPublish_Click, and created lazily in GetJSFileCode if still Nothing;
    ''' GetJSFileCode reads its IsNFR to decide whether to emit NFRMessage.
    ''' </summary>
    Private _InteractionManager As REnginePublisher.Interaction_Manager
    ''' <summary>
    ''' Empty means output goes under the interactivity's own folder; see PublishPath.
    ''' </summary>
    Private _publishPath As String = String.Empty
    ''' <summary>
    ''' Publish mode text that btnPublish_Click compares against "SFO", "MFO", "Mobile" and "HTML5".
    ''' Any other value leaves _IsToPublishWithSFO and _IsToPublishWithHtml5 as they already were.
    ''' </summary>
    Private _selected As String
    Private _AssetsFolderName As String
    Private _IsMediaAssetsInPublishFolder As Boolean
    Private _SendToPath As String
    Private _Path As String
    Private _FolderPath As String
    Private _SharedObjectName As String
    ''' <summary>
    ''' Tracking flags. btnPublish_Click sets them from the radio buttons so at most one is True; if
    ''' neither button is checked, the values set through the properties stay. If both are True,
    ''' JavaScript wins in GetPublishFolderName and GetJSFileCode.
    ''' </summary>
    Private _IsTrackInJavaScript As Boolean
    Private _IsTrackInSharedObject As Boolean
    Private _PublishFolderName As String
    ''' <summary>
    ''' Set from _selected in btnPublish_Click: SFO and Mobile set _IsToPublishWithSFO, HTML5 sets
    ''' _IsToPublishWithHtml5, and MFO clears both. GetJSFileCode reads _IsToPublishWithSFO to leave
    ''' out PassVar.
    ''' </summary>
    Private _IsToPublishWithSFO As Boolean
    Private _IsToPublishWithHtml5 As Boolean
    ''' <summary>
    ''' Chooses between the _AS3 and _AS2 suffixes in GetPublishFolderName whenever HTML5 output
    ''' isn't in play; the default False gives _AS2.
    ''' </summary>
    Private _isPublishAsAS3 As Boolean = False
    ''' <summary>
    ''' Suffixes added to the localized base folder name so each output kind gets its own folder;
    ''' for example, base name B with AS3 output becomes "B_AS3".
    ''' </summary>
    Private Const AS3AppendString As String = "_AS3"
    Private Const AS2AppendString As String = "_AS2"
    Private Const Html5AppendString As String = "_Html5"
#End Region

#Region " Events to be published "
    Public Event evtOptionSelected(ByVal sender As Object, ByVal publishFolderName As String)
    Public Event ShowPublishPreview()
#End Region

#Region " Properties "
    Public Property SharedObjectName() As String
        Get
            Return _SharedObjectName
        End Get
        Set(ByVal value As String)
            _SharedObjectName = value
        End Set
    End Property

    Public Property IsMediaAssetsInPublishFolder() As Boolean
        Get
            Return _IsMediaAssetsInPublishFolder
        End Get
        Set(ByVal value As Boolean)
            _IsMediaAssetsInPublishFolder = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing and "" count as equal in VB string comparison, so either one makes btnPublish_Click
    ''' keep media assets in the publish folder with an empty asset path. A name such as "media"
    ''' gives the asset path "media/". The click clears this field when the name is CON, PRN or AUX.
    ''' </summary>
    Public Property AssetsFolderName() As String
        Get
            Return _AssetsFolderName
        End Get
        Set(ByVal value As String)
            _AssetsFolderName = value
        End Set
    End Property

    ''' <summary>
    ''' Read by btnPublish_Click as the publish mode; see _selected.
    ''' </summary>
    Public Property OptionSelected() As String
        Get
            Return _selected
        End Get
        Set(ByVal value As String)
            _selected = value
        End Set
    End Property

    ''' <summary>
    ''' Both the setter and the getter lower-case the value, so it always reads back in lower case,
    ''' even if the field was set some other way.
    ''' </summary>
    Public Property InteractivityFolderPath() As String
        Get
            Return _FolderPath.ToLower()
        End Get
        Set(ByVal value As String)
            _FolderPath = value.ToLower()
        End Set
    End Property

    ''' <summary>
    ''' Given to the model as InteractivityPath in Load and again on every publish click before
    ''' GetDetails, so a change made after Load still takes effect at publish time.
    ''' </summary>
    Public Property InteractivityPath() As String
        Get
            Return _Path
        End Get
        Set(ByVal value As String)
            _Path = value
        End Set
    End Property

    Public Property IsTrackInJavaScript() As Boolean
        Get
            Return _IsTrackInJavaScript
        End Get
        Set(ByVal value As Boolean)
            _IsTrackInJavaScript = value
        End Set
    End Property

    Public Property IsTrackInSharedObject() As Boolean
        Get
            Return _IsTrackInSharedObject
        End Get
        Set(ByVal value As Boolean)
            _IsTrackInSharedObject = value
        End Set
    End Property

    ''' <summary>
    ''' The radio handlers set the bare localized base name. btnPublish_Click then overwrites it
    ''' with "\" plus the suffixed name from GetPublishFolderName before passing it to the model.
    ''' </summary>
    Public Property PublishFolderName() As String
        Get
            Return _PublishFolderName
        End Get
        Set(ByVal value As String)
            _PublishFolderName = value
        End Set
    End Property

    ''' <summary>
    ''' Empty makes the interactivity folder the root of the Publish folder. A non-empty value is
    ''' used instead and is also stored as the model's PublishedOutput, both in btnPublish_Click and
    ''' in PublishHTMLFile.
    ''' </summary>
    Public Property PublishPath() As String
        Get
            Return _publishPath
        End Get
        Set(ByVal value As String)
            _publishPath = value
        End Set
    End Property

    ''' <summary>
    ''' Copied into the model on publish, and read by GetPublishFolderName to choose the _AS3 or
    ''' _AS2 suffix.
    ''' </summary>
    Public Property IsPublishAsAS3() As Boolean
        Get
            Return _isPublishAsAS3
        End Get
        Set(ByVal value As Boolean)
            _isPublishAsAS3 = value
        End Set
    End Property

#End Region

#Region "Constructor"
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region

#Region "Event handlers "

    ''' <summary>
    ''' Localizes the radio and note captions, then passes the current path to the model. GetDetails
    ''' runs only when a path is set, so an empty host path leaves the model unloaded until
    ''' btnPublish_Click calls GetDetails itself. Any exception is logged and the control still
    ''' shows.
    ''' </summary>
    Public Sub ScriptWorker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            rbtJavascript.Text = GetString("JavaScript_Tracking")
            rbtSharedObject.Text = GetString("Flash_Shared_Object_Tracking")

            lblTracking_Notes.Text = GetString("Tracking_Notes")


            _InteractivityInst.InteractivityPath = _Path
            If Not String.IsNullOrEmpty(_Path) Then
                _InteractivityInst.GetDetails()
            End If
        Catch ex As Exception
            LogException(ex, "ScriptWorker.ScriptWorker_Load")
        End Try

    End Sub
    ''' <summary>
    ''' This is a handler for javascript(RadiobuttonTRacking) option select event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>

    Public Sub rbtJavascript_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtJavascript.CheckedChanged
        ' CheckedChanged fires for the button losing the check as well as the one gaining it. Each
        ' handler acts only when its own button is now checked, so the event is raised once per
        ' switch.
        Try


            If rbtJavascript.Checked Then
                ' Base name only; GetPublishFolderName adds the _AS2, _AS3 or _Html5 suffix later.
                _PublishFolderName = GetString("Tracking_HTML_Publish")

                ' JavaScript tracking needs no shared object name, so the name field is hidden.
                ' Its text is kept, and btnPublish_Click later blanks the model's name for this
                ' mode.
                lblShredObjName.Visible = False
                txtSharedObjName.Visible = False
                ' Tells the host the base folder name that goes with the chosen tracking.
                RaiseEvent evtOptionSelected(Me, _PublishFolderName)
            End If
        Catch ex As Exception
            LogException(ex, "ScriptWorker.rbtJavascript_CheckedChanged")
        End Try

    End Sub
    ''' <summary>
    ''' This is a handler for on shared (radioshared object tracking) object option select event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>

    Public Sub rbtSharedObject_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtSharedObject.CheckedChanged
        Try

            If rbtSharedObject.Checked Then
                _PublishFolderName = GetString("Tracking_SO_Publish")

                ' Reloads the model's details so the name box shows the shared object name
                ' currently stored for the interactivity. Without a path, the box gets whatever
                ' the model already holds.
                If Not String.IsNullOrEmpty(_Path) Then
                    _InteractivityInst.GetDetails()
                End If


                txtSharedObjName.Text = _InteractivityInst.SharedObjectName

                lblShredObjName.Visible = True
                txtSharedObjName.Visible = True
                ' Focus goes to the name because btnPublish_Click rejects a blank or invalid name
                ' in this mode.
                txtSharedObjName.Focus()
                RaiseEvent evtOptionSelected(Me, _PublishFolderName)
            End If
        Catch ex As Exception
            LogException(ex, "ScriptWorker.rbtSharedObject_CheckedChanged")
        End Try
    End Sub
#End Region


#Region "Private Functions "

    ''' <summary>
    ''' Builds the suffixed folder name from this control's own flags, not the model's. JavaScript
    ''' tracking gives the HTML base name plus _Html5, _AS3 or _AS2, and HTML5 takes precedence over
    ''' AS3. Shared-object tracking ignores HTML5 and gives the shared-object base name plus _AS3 or
    ''' _AS2. With neither tracking flag set the result is "". For example, JavaScript tracking with
    ''' no HTML5 and IsPublishAsAS3 True yields the HTML base name followed by "_AS3". Errors are
    ''' logged and return "".
    ''' </summary>
    Public Function GetPublishFolderName() As String

        Dim lstrFolderName As String = String.Empty
        Try
            If IsTrackInJavaScript Then
                If _IsToPublishWithHtml5 Then
                    lstrFolderName = GetString("Tracking_HTML_Publish") + Html5AppendString
                Else
                    If _isPublishAsAS3 Then
                        lstrFolderName = GetString("Tracking_HTML_Publish") + AS3AppendString
                    Else
                        lstrFolderName = GetString("Tracking_HTML_Publish") + AS2AppendString
                    End If
                End If

            ElseIf IsTrackInSharedObject Then

                If _isPublishAsAS3 Then
                    lstrFolderName = GetString("Tracking_SO_Publish") + AS3AppendString
                Else
                    lstrFolderName = GetString("Tracking_SO_Publish") + AS2AppendString
                End If

            End If


            Return lstrFolderName
        Catch ex As Exception
            LogException(ex, "ScriptWorker.GetPublishFolderName")
            Return ""
        Finally
        End Try
    End Function

#Region "NFR publish changes"
    ''' <summary>
    ''' Builds the text of the script that goes with the interactivity. viewMode "Preview" uses
    ''' fixed ../Activities, ../Pics, ../Waves and ../Video folders. Any other value means published
    ''' mode, where lassetsPath is the prefix for every asset path and tracking or NFR code may be
    ''' added. An lstroutputtype of "xml" (any case) points xmlPath at &lt;name&gt;.xml; anything
    ''' else points it at the interactivity DLL. The script defines PassVar&lt;id&gt;, which pushes
    ''' paths into the movie, and &lt;id&gt;_DoFSCommand, which answers its commands. Returns "" on
    ''' error.
    ''' </summary>
    Private Function GetJSFileCode(ByVal lassetsPath As String, ByVal viewMode As String, ByVal lstroutputtype As String) As String

        Dim lstrJSFileCode As String = String.Empty
        Try
            Dim lstrCodeString, lstrflashDocumentId As String
            lstrCodeString = ""
            Dim lstrFlashVar As String = String.Empty


            ' Element id: dots, hyphens and spaces become underscores and "Id_" is prefixed, so
            ' "My quiz-1.v2" gives "Id_My_quiz_1_v2". GetHTMLCode builds the same id, and the
            ' function names here come from it, so the two rules must stay identical.
            lstrflashDocumentId = _InteractivityInst.InteractivityName
            lstrflashDocumentId = lstrflashDocumentId.Replace(".", "_")
            lstrflashDocumentId = lstrflashDocumentId.Replace("-", "_")
            lstrflashDocumentId = "Id_" & lstrflashDocumentId.Replace(" ", "_")


            'script starts here 
            lstrCodeString = "//********************************************************" & vbCrLf
            ' Fixed comment banner at the top of every generated script.
            lstrCodeString &= "//Copyright © 2005-2010 Daldania Knowledge Products" & vbCrLf
            lstrCodeString &= "//all rights reserved" & vbCrLf
            lstrCodeString &= "//********************************************************" & vbCrLf
            lstrCodeString &= "   " & vbCrLf

            lstrFlashVar = String.Empty
            ' Preview mode ignores the lassetsPath argument; each asset path is set to a fixed
            ' relative folder before use.
            If viewMode = "Preview" Then

                lstrCodeString &= "function PassVar" & lstrflashDocumentId & "()" & vbCrLf
                lstrCodeString &= "{" & vbCrLf

                lstrCodeString &= "var flashVarString = '';" & vbCrLf
                lstrCodeString &= "try{" & vbCrLf
                'code for xml file path
                lassetsPath = "../Activities/"
                ' Each path goes out twice: once through SetVariable as a named movie variable,
                ' and once appended to lstrFlashVar, which getVariablesForAS3 receives as a single
                ' string.
                If StrComp(lstroutputtype.ToLower, "xml", CompareMethod.Text) = 0 Then
                    lstrCodeString &= "   window.document." & lstrflashDocumentId & ".SetVariable(""xmlPath"",""" & lassetsPath & _InteractivityInst.InteractivityName & ".xml"");" & vbCrLf
                    lstrFlashVar &= lassetsPath & _InteractivityInst.InteractivityName & ".xml"
                Else
                    lstrCodeString &= "   window.document." & lstrflashDocumentId & ".SetVariable(""xmlPath"",""" & lassetsPath & _InteractivityInst.InteractivityDLL & """);" & vbCrLf
                    lstrFlashVar &= lassetsPath & _InteractivityInst.InteractivityDLL
                End If
                'end code here
                lstrFlashVar &= AS3StringSeparator
                lassetsPath = "../Pics/"
                lstrCodeString &= "   window.document." & lstrflashDocumentId & ".SetVariable(""picPath"",""" & lassetsPath & """);" & vbCrLf
                ' The separator added after the xml path, plus the one here, leave an empty field.
                ' The fields so far are: xml path, empty, pics, waves, video.
                lstrFlashVar &= AS3StringSeparator & lassetsPath
                lassetsPath = "../Waves/"
                lstrCodeString &= "   window.document." & lstrflashDocumentId & ".SetVariable(""soundPath"",""" & lassetsPath & """);" & vbCrLf
                lstrFlashVar &= AS3StringSeparator & lassetsPath
                lassetsPath = "../Video/"
                lstrCodeString &= "   window.document." & lstrflashDocumentId & ".SetVariable(""videoPath"",""" & lassetsPath & """);" & vbCrLf
                lstrFlashVar &= AS3StringSeparator & lassetsPath

                ' Three more separators end the string, so splitting gives eight fields: xml path,
                ' empty, ../Pics/, ../Waves/, ../Video/ and three empty ones. Published mode puts
                ' the output type in the eighth field.
                lstrFlashVar &= AS3StringSeparator
                lstrFlashVar &= AS3StringSeparator
                lstrFlashVar &= AS3StringSeparator

                lstrCodeString &= "flashVarString = '" & lstrFlashVar & "';" & vbCrLf
                lstrCodeString &= "window.document." & lstrflashDocumentId & ".getVariablesForAS3(flashVarString);" & vbCrLf

                ' Errors inside PassVar, for example when the page has no element with this id,
                ' are caught and ignored so the page keeps running.
                lstrCodeString &= "}catch(ex){}" & vbCrLf
                lstrCodeString &= "}" & vbCrLf


            Else

                lstrFlashVar = String.Empty
                ' Page-level variables that the DoFSCommand switch below fills in. tincanSep is
                ' the marker that makes DoFSCommand ignore a command.
                If IsTrackInJavaScript Then
                    lstrCodeString &= "// These variables store the values for output parameters of the interactivity" & " " & vbCrLf
                    lstrCodeString &= "var raptivity_score=0;               //Stores the interactivity score" & vbCrLf
                    lstrCodeString &= "var raptivity_completionStatus=""""; //Stores the completion status of the interactivity" & vbCrLf
                    lstrCodeString &= "var raptivity_result="""";           //Stores the result of the interactivity" & vbCrLf
                    lstrCodeString &= "var raptivity_maxscore=0;            //Stores the max score of the interactivity" & vbCrLf
                    lstrCodeString &= "var tincanSep = ""&&_&&"";                         //Tincan separator for Tincan-Flash" & vbCrLf
                End If

                ' SFO publishing writes no PassVar, and the getvar branch below is left out under
                ' the same condition, so the script never calls a function it lacks.
                If Not _IsToPublishWithSFO Then
                    lstrCodeString &= "function PassVar" & lstrflashDocumentId & "()" & vbCrLf
                    lstrCodeString &= "{" & vbCrLf
                    lstrCodeString &= "var flashVarString = '';" & vbCrLf
                    lstrCodeString &= "try{" & vbCrLf

                    'code for xml file path
                    If StrComp(lstroutputtype.ToLower, "xml", CompareMethod.Text) = 0 Then
                        ' In published mode the asset prefix is used as given for the xml, picture
                        ' and sound paths, so "" gives paths relative to the page.
                        lstrCodeString &= "   window.document." & lstrflashDocumentId & ".SetVariable(""xmlPath"",""" & lassetsPath & _InteractivityInst.InteractivityName & ".xml"");" & vbCrLf
                        lstrFlashVar &= lassetsPath & _InteractivityInst.InteractivityName & ".xml"
                    Else
                        lstrCodeString &= "   window.document." & lstrflashDocumentId & ".SetVariable(""xmlPath"",""" & lassetsPath & _InteractivityInst.InteractivityDLL & """);" & vbCrLf
                        lstrFlashVar &= lassetsPath & _InteractivityInst.InteractivityDLL
                    End If
                    'end code here
                    lstrFlashVar &= AS3StringSeparator

                    lstrCodeString &= "   window.document." & lstrflashDocumentId & ".SetVariable(""picPath"",""" & lassetsPath & """);" & vbCrLf
                    lstrFlashVar &= AS3StringSeparator & lassetsPath
                    lstrCodeString &= "   window.document." & lstrflashDocumentId & ".SetVariable(""soundPath"",""" & lassetsPath & """);" & vbCrLf
                    lstrFlashVar &= AS3StringSeparator & lassetsPath
                    ' Only video gets "../" before a non-empty prefix. With lassetsPath "media/",
                    ' picPath is "media/" but videoPath is "../media/"; an empty prefix stays
                    ' empty.
                    If StrComp(lassetsPath, "", CompareMethod.Text) = 0 Then
                        lstrCodeString &= "   window.document." & lstrflashDocumentId & ".SetVariable(""videoPath"",""" & lassetsPath & """);" & vbCrLf
                        lstrFlashVar &= AS3StringSeparator & lassetsPath
                    Else
                        lstrCodeString &= "   window.document." & lstrflashDocumentId & ".SetVariable(""videoPath"",""../" & lassetsPath & """);" & vbCrLf
                        lstrFlashVar &= AS3StringSeparator & "../" & lassetsPath
                    End If
                    ' Two empty fields follow, then the output type with its own leading
                    ' separator. This gives the same eight-field layout as preview, with the
                    ' output type as field eight. With neither tracking flag set, only seven
                    ' fields are produced.
                    lstrFlashVar &= AS3StringSeparator
                    lstrFlashVar &= AS3StringSeparator

                    If IsTrackInJavaScript Then
                        lstrCodeString &= "   window.document." & lstrflashDocumentId & ".SetVariable(""OutPutType"",""" & GetString("Tracking_HTML") & """);" & vbCrLf
                        lstrFlashVar &= AS3StringSeparator & GetString("Tracking_HTML")

                    ElseIf IsTrackInSharedObject Then
                        lstrCodeString &= "   window.document." & lstrflashDocumentId & ".SetVariable(""OutPutType"",""" & GetString("Tracking_Shared_Object") & """);" & vbCrLf
                        lstrFlashVar &= AS3StringSeparator & GetString("Tracking_Shared_Object")

                    End If

                    lstrCodeString &= "flashVarString = '" & lstrFlashVar & "';" & vbCrLf
                    lstrCodeString &= "window.document." & lstrflashDocumentId & ".getVariablesForAS3(flashVarString);" & vbCrLf
                    lstrCodeString &= "}catch(ex){}" & vbCrLf
                    lstrCodeString &= "}" & vbCrLf

                End If
            End If

            ' The name must be <id>_DoFSCommand, because the VBScript stub that GetHTMLCode writes
            ' forwards each <id>_FSCommand call to it.
            lstrCodeString &= "function " & lstrflashDocumentId & "_DoFSCommand(command, args) " & vbCrLf
            lstrCodeString &= "{" & vbCrLf

            ' The getvar handler is emitted in the cases where PassVar was written: preview, or
            ' any publish that isn't SFO.
            If Not _IsToPublishWithSFO Or StrComp(UCase(viewMode), "PREVIEW", CompareMethod.Binary) = 0 Then
                lstrCodeString &= "if(command==""getvar"")" & vbCrLf
                lstrCodeString &= "{" & vbCrLf
                lstrCodeString &= "   PassVar" & lstrflashDocumentId & "();" & vbCrLf
                lstrCodeString &= "}" & vbCrLf
            End If

            ' Tracking code appears in published mode only. A command whose args contain tincanSep
            ' returns early. For "scormData", args are split on "$", so "7$0$10$completed$45$ok"
            ' sets the page globals Score 7, MinScore 0, MaxScore 10, Status completed, TimeValue
            ' 45 and IMResult ok. Any other command sets the matching raptivity_ variable.
            If StrComp(UCase(viewMode), "PREVIEW", CompareMethod.Binary) <> 0 Then
                If IsTrackInJavaScript Then
                    lstrCodeString &= "if (args.toString().indexOf(tincanSep) >= 0) " & vbCrLf
                    lstrCodeString &= "   return;" & vbCrLf
                    lstrCodeString &= "if(command==""scormData"")" & vbCrLf
                    lstrCodeString &= "{" & vbCrLf
                    lstrCodeString &= "str = String(args).split(""$"")" & vbCrLf
                    lstrCodeString &= "Score=str[0];" & vbCrLf
                    lstrCodeString &= "MinScore=str[1];" & vbCrLf
                    lstrCodeString &= "MaxScore=str[2];" & vbCrLf
                    lstrCodeString &= "Status=str[3];" & vbCrLf
                    lstrCodeString &= "TimeValue=str[4];" & vbCrLf
                    lstrCodeString &= "IMResult=str[5];" & vbCrLf
                    lstrCodeString &= "}" & vbCrLf
                    lstrCodeString &= "else" & vbCrLf
                    lstrCodeString &= "{" & vbCrLf
                    lstrCodeString &= "// This function sets the values of the variables" & vbCrLf
                    lstrCodeString &= " " & vbCrLf
                    lstrCodeString &= "    switch(command)" & vbCrLf
                    lstrCodeString &= "    {" & vbCrLf
                    lstrCodeString &= "        case ""CompletionStatus"":" & vbCrLf
                    lstrCodeString &= "                 raptivity_completionStatus = args;" & vbCrLf
                    lstrCodeString &= "                 break;" & vbCrLf
                    lstrCodeString &= "        case ""Score"":" & vbCrLf
                    lstrCodeString &= "                 raptivity_score = args;" & vbCrLf
                    lstrCodeString &= "                 break;" & vbCrLf
                    lstrCodeString &= "        case ""Result"":" & vbCrLf
                    lstrCodeString &= "                 raptivity_result = args;" & vbCrLf
                    lstrCodeString &= "                 break;" & vbCrLf
                    lstrCodeString &= "        case ""MaxScore"":" & vbCrLf
                    lstrCodeString &= "                 raptivity_maxscore = args;" & vbCrLf
                    lstrCodeString &= "                 break;" & vbCrLf
                    lstrCodeString &= "    }" & vbCrLf
                    lstrCodeString &= "}" & vbCrLf


                End If
            End If
            lstrCodeString &= "}" & vbCrLf
            ' Only published mode (viewMode "") can add NFRMessage, the function that
            ' GetHTMLCode's body onLoad calls when the model's IsNFR is set. btnPublish_Click sets
            ' both IsNFR flags from the same license mode before calling here, so the page and the
            ' script agree.
            If viewMode = "" Then
                If _InteractionManager Is Nothing Then
                    _InteractionManager = New REnginePublisher.Interaction_Manager
                End If

                If _InteractionManager.IsNFR Then
                    lstrCodeString &= "function NFRMessage()" & vbCrLf
                    lstrCodeString &= "{" & vbCrLf
                    lstrCodeString &= "alert(""" & GetString("NFR_Publish_Onload") & """);" & vbCrLf
                    lstrCodeString &= "}" & vbCrLf
                End If

            End If
            lstrJSFileCode = lstrCodeString

        Catch ex As Exception
            LogException(ex, "ScriptWorker.GetJSFileCode")
            Return ""
        End Try

        Return lstrJSFileCode

    End Function

#End Region

    ''' <summary>
    ''' Checks the shared object name box for characters not allowed in a file name. Any of \ / .
    ''' &lt; &gt; : * ? | or a double quote makes it return False. A space still returns True but
    ''' sets pbSpaceFound, which the caller treats as a separate error. The tests run in that order,
    ''' so "a b.c" returns False with pbSpaceFound False. Empty text passes, since btnPublish_Click
    ''' checks for a blank name first. Errors are logged and return False.
    ''' </summary>
    Public Function CheckFileName(ByRef pbSpaceFound As Boolean) As Boolean
        Try
            Dim lsString As String

            ' Cleared first so the flag is meaningful to the caller after every return.
            pbSpaceFound = False
            lsString = txtSharedObjName.Text
            If InStr(lsString, "\") > 0 Then
                Return False
            End If
            If InStr(lsString, "/") > 0 Then
                Return False
            End If
            If InStr(lsString, ".") > 0 Then
                Return False
            End If
            If InStr(lsString, "<") > 0 Then
                Return False
            End If
            If InStr(lsString, ">") > 0 Then
                Return False
            End If
            If InStr(lsString, ":") > 0 Then
                Return False
            End If
            If InStr(lsString, "*") > 0 Then
                Return False
            End If
            If InStr(lsString, "?") > 0 Then
                Return False
            End If
            If InStr(lsString, "|") > 0 Then
                Return False
            End If
            If InStr(lsString, """") > 0 Then
                Return False
            End If
            If InStr(lsString, " ") > 0 Then
                pbSpaceFound = True
                Return True
            End If
            Return True

        Catch ex As Exception
            LogException(ex, "ScriptWorker.CheckFileName")
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Publishes the interactivity. The steps run in this order: mode and tracking flags; license
    ''' NFR state; asset folder and shared object name checks; model reload; folder name; pack name,
    ''' version and activation; small xml update; overwrite prompt; and finally SFO, HTML5 or MFO
    ''' publishing. Each failed check shows a message and exits with the form still open. Reaching
    ''' the end closes the hosting form, whether or not the publish call returned True.
    ''' </summary>
    Public Sub btnPublish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPublish.Click
        Try
            Dim blnResult As Boolean
            Dim lstrpckName As String = String.Empty
            Dim lstrAssetsPath As String
            Dim lstrfilepath As String = String.Empty
            Dim lstrXmlPath As String
            Dim objScriptingFileSystem As Object
            Dim objFileHandle As Object
            Dim lstrJSCode As String = String.Empty
            Dim llPackInteractionName As String
            Dim pbSpaceFound As Boolean
            Dim lblnResSpace As Boolean
            Dim lsNFRAppendString As String
            lstrpckName = String.Empty
            lstrAssetsPath = String.Empty
            'codes for nfr publish changes
            If _selected = "SFO" Then
                ' A value outside these four leaves both flags as an earlier click set them.
                _IsToPublishWithSFO = True
                _IsToPublishWithHtml5 = False
            ElseIf _selected = "MFO" Then
                _IsToPublishWithSFO = False
                _IsToPublishWithHtml5 = False
            ElseIf _selected = "Mobile" Then
                ' Mobile uses the same flags and publish call as SFO. It differs only further
                ' down, where JavaScript tracking also writes an HTML page through
                ' PublishHTMLFile.
                _IsToPublishWithSFO = True
                _IsToPublishWithHtml5 = False
            ElseIf _selected = "HTML5" Then
                _IsToPublishWithHtml5 = True
                _IsToPublishWithSFO = False
            End If


            ' The radio buttons override the tracking properties; if neither is checked, the
            ' values the host set stay in force.
            If rbtJavascript.Checked Then
                IsTrackInJavaScript = True
                IsTrackInSharedObject = False
            ElseIf rbtSharedObject.Checked Then
                IsTrackInSharedObject = True
                IsTrackInJavaScript = False
            End If


            ' lsNFRAppendString is the localized tracking label later passed to
            ' UpdateSmallXMLFile. It stays Nothing when neither tracking flag is set.
            If IsTrackInJavaScript Then
                lsNFRAppendString = GetString("HTML")
                _InteractivityInst.IsTrackInJavaScript = IsTrackInJavaScript
            ElseIf IsTrackInSharedObject Then
                lsNFRAppendString = GetString("Shared_Object_Tracking")
                _InteractivityInst.IsTrackInSharedObject = IsTrackInSharedObject

            End If
            'end code here
            lObjLicense = GetSingletonLicenseObject()
            ' An exact, case-sensitive match on the license mode string sets the model's IsNFR.
            ' That flag later triggers the NFR confirmation before publishing, and the NFR title
            ' and onLoad in GetHTMLCode.
            If lObjLicense.Mode = "NFR" Then
                _InteractivityInst.IsNFR = True
            Else
                _InteractivityInst.IsNFR = False
            End If


            ' In VB string comparison Nothing equals "", so both an unset and an empty assets name
            ' take the Else branch and keep media in the publish folder.
            If _AssetsFolderName <> Nothing Then
                _InteractivityInst.IsMediaAssetsInPublishFolder = False
                ' For example, "media" becomes the asset prefix "media/" that GetJSFileCode uses.
                lstrAssetsPath = _AssetsFolderName & "/"
                ' CON, PRN and AUX are refused in any case (ToUpper plus a text compare). The
                ' stored name is cleared and the click ends, so the host must supply a new name.
                ' MsgBox style 16 shows the critical icon; style 64 below shows the information
                ' icon.
                If StrComp(_AssetsFolderName.ToUpper, "CON", CompareMethod.Text) = 0 Then
                    MsgBox(GetString("FileName_ErrorMessage"), 16, GetString("Everest"))
                    _AssetsFolderName = ""
                    Exit Sub
                ElseIf StrComp(_AssetsFolderName.ToUpper, "PRN", CompareMethod.Text) = 0 Then
                    MsgBox(GetString("FileName_ErrorMessage"), 16, GetString("Everest"))
                    _AssetsFolderName = ""
                    Exit Sub
                ElseIf StrComp(_AssetsFolderName.ToUpper, "AUX", CompareMethod.Text) = 0 Then
                    MsgBox(GetString("FileName_ErrorMessage"), 16, GetString("Everest"))
                    _AssetsFolderName = ""
                    Exit Sub
                End If

            Else
                _InteractivityInst.IsMediaAssetsInPublishFolder = True
                lstrAssetsPath = ""
            End If

            If _InteractivityInst.IsMediaAssetsInPublishFolder = False And (_AssetsFolderName = "") Then
                MsgBox(GetString("BlankFolder_ErrorMessage"), 64, GetString("Everest"))
                Exit Sub
            End If

            If rbtSharedObject.Checked Then
                ' Shared-object tracking only. The name must be non-blank after trimming, contain
                ' no character that CheckFileName rejects, and contain no space. Every failure
                ' returns focus to the box, and the last two also clear its text.
                If (Trim(Me.txtSharedObjName.Text) = String.Empty) Then
                    MsgBox(GetString("BlankSharedObject_ErrorMessage"), 64, GetString("Everest"))
                    Me.txtSharedObjName.Focus()
                    Exit Sub
                End If
                lblnResSpace = CheckFileName(pbSpaceFound)
                If Not (lblnResSpace) Then
                    MsgBox(GetString("SharedObjectNameInvalidChars"), 16, GetString("Everest"))
                    txtSharedObjName.Text = ""
                    txtSharedObjName.Focus()
                    Exit Sub
                End If
                If (pbSpaceFound) Then
                    MsgBox(GetString("SharedObjectNameSpaceError"), 16, GetString("Everest"))
                    txtSharedObjName.Text = ""
                    txtSharedObjName.Focus()
                    Exit Sub
                End If
            End If

            ' The path is set again and details reloaded on every click, so the model is current
            ' before the pack checks read its folder path and DLL name.
            _InteractivityInst.InteractivityPath = _Path
            _InteractivityInst.GetDetails()
            _InteractivityInst.IsPublishAsAS3 = IsPublishAsAS3

            ' The leading "\" is required because the publish joins "\Publish" and this name
            ' without a separator. The overwrite prompt strips it again for display. For example,
            ' "X_AS3" is stored as "\X_AS3".
            PublishFolderName = "\" & GetPublishFolderName()

            ' The model receives the name with its leading backslash; both path builders and the
            ' overwrite prompt read it from there.
            _InteractivityInst.PublishFolderName = PublishFolderName

            _InteractionManager = New REnginePublisher.Interaction_Manager
            ' The pack name comes from the interactivity DLL in the Activities subfolder,
            ' <folder>\Activities\<dll>.
            lstrpckName = _InteractionManager.GetPackName(_InteractivityInst.InteractivityFolderPath & "\Activities\" & _InteractivityInst.InteractivityDLL)

            ' FindPackVersion reads lObjLicense, which is assigned earlier in this method, and
            ' gives Nothing when no licensed pack matches.
            _InteractivityInst.PackVersion = FindPackVersion(lstrpckName)

            ' "it pack" (any case) counts as activated only when none of the three packs named in
            ' the condition appears in NonActivatedPacks. Any other pack is activated unless its
            ' own exact name is listed.
            If lstrpckName.ToString.ToLower = "it pack" Then
                If lObjLicense.NonActivatedPacks.Contains("Raptivity Essential Pack") Or lObjLicense.NonActivatedPacks.Contains("Raptivity HTML5 Starter Pack") Or lObjLicense.NonActivatedPacks.Contains("Raptivity Zest Software") Then
                    _InteractivityInst.isPackActivated = False
                Else
                    _InteractivityInst.isPackActivated = True

                End If


            Else

                If lObjLicense.NonActivatedPacks.Contains(lstrpckName) Then
                    _InteractivityInst.isPackActivated = False
                Else
                    _InteractivityInst.isPackActivated = True
                End If

            End If

            _InteractivityInst.ChangeTypeInSmallXml()

            ' Target folder for the overwrite check and the .js file: the Publish folder under
            ' PublishPath, or under the interactivity folder when PublishPath is empty. Only the
            ' PublishPath case records PublishedOutput here.
            If PublishPath = "" Then
                lstrfilepath = _InteractivityInst.InteractivityFolderPath & "\Publish\" & _InteractivityInst.PublishFolderName
            Else
                lstrfilepath = PublishPath & "\Publish\" & _InteractivityInst.PublishFolderName
                _InteractivityInst.PublishedOutput = lstrfilepath
            End If

            ' Passes the same license object to RaptivityObjects.Common.LicObject before any
            ' publish call.
            RaptivityObjects.Common.LicObject = lObjLicense

            ' A blank name box leaves the model's shared object name as GetDetails loaded it.
            ' JavaScript tracking then blanks that name, so UpdateSmallXMLFile receives "" in that
            ' mode.
            If StrComp(Trim(Me.txtSharedObjName.Text), "", CompareMethod.Binary) <> 0 Then
                SharedObjectName = Me.txtSharedObjName.Text
                _InteractivityInst.SharedObjectName = SharedObjectName
            End If
            If _InteractionManager Is Nothing Then
                _InteractionManager = New REnginePublisher.Interaction_Manager
            End If
            If IsTrackInJavaScript Then _InteractivityInst.SharedObjectName = ""

            ' The manager's IsNFR follows the same license mode as the model's; GetJSFileCode
            ' reads it to decide whether to write NFRMessage.
            If lObjLicense.Mode = "NFR" Then
                _InteractionManager.IsNFR = True
            Else
                _InteractionManager.IsNFR = False
            End If
            ' The small xml file <folder>\Activities\<name>.xml is updated with the tracking label
            ' and shared object name before the overwrite prompt. It is therefore changed even
            ' when the user then declines to overwrite.
            lstrXmlPath = _InteractivityInst.InteractivityFolderPath & "\Activities\" & _InteractivityInst.InteractivityName & ".xml"
            _InteractionManager.UpdateSmallXMLFile(lstrXmlPath, lsNFRAppendString, _InteractivityInst.SharedObjectName)

            ' Answering No clears PublishedOutput and exits, leaving the form open.
            If System.IO.Directory.Exists(lstrfilepath) Then
                If System.Windows.Forms.MessageBox.Show(GetString("OverWrite_Message_PartI") & _InteractivityInst.PublishFolderName.Replace("\", "") & GetString("OverWrite_Message_PartII"), _
                    GetString("Everest"), System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    _InteractivityInst.PublishedOutput = ""
                    Exit Sub
                End If
            End If
            ' Every NFR publish asks for confirmation first, and No exits without publishing. The
            ' three branches are SFO (which also covers Mobile), HTML5, and MFO for everything
            ' else.
            If _IsToPublishWithSFO Then
                If _InteractivityInst.IsNFR Then
                    If System.Windows.Forms.MessageBox.Show(GetString("NFR_Publish"), GetString("Everest"), System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = DialogResult.Yes Then
                        blnResult = _InteractivityInst.SFOPublish(lObjLicense.AppName)
                    Else
                        Exit Sub
                    End If
                Else
                    blnResult = _InteractivityInst.SFOPublish(lObjLicense.AppName)
                End If

                ' Runs whatever SFOPublish returned, so the Mobile page is written even if the
                ' publish call returned False.
                If rbtJavascript.Checked And _selected = "Mobile" Then
                    PublishHTMLFile()
                End If
                If blnResult Then
                    ' The .js file is written only after a successful SFO publish with JavaScript
                    ' tracking. GetJSFileCode gets viewMode "" (published mode), the asset prefix
                    ' worked out above, and "" as the output type, so xmlPath names the
                    ' interactivity DLL.
                    If IsTrackInJavaScript Then
                        objScriptingFileSystem = CreateObject("Scripting.FileSystemObject")

                        If Not objScriptingFileSystem Is Nothing Then
                            ' FileSystemObject.CreateTextFile is called with overwrite and unicode
                            ' both True, so an existing script is replaced and the file is written
                            ' as Unicode. It goes beside the movie SFOPublish wrote, where the
                            ' Mobile page links both, for example "<publish>\<name>.js".
                            objFileHandle = objScriptingFileSystem.CreateTextFile(lstrfilepath & "\" & _InteractivityInst.InteractivityName & ".js", True, True)
                            If Not objFileHandle Is Nothing Then
                                lstrJSCode = GetJSFileCode(lstrAssetsPath, "", "")
                                objFileHandle.WriteLine(lstrJSCode)
                                objFileHandle.Close()
                            End If
                        End If

                    End If


                    ' The interaction name read from the DLL is stored on the model only after a
                    ' successful publish.
                    _InteractivityInst.InteractionName = _InteractionManager.GetInteractionName(_InteractivityInst.InteractivityFolderPath & "\Activities\" & _InteractivityInst.InteractivityDLL)

                End If
            ElseIf Not (_IsToPublishWithSFO) And (_IsToPublishWithHtml5) Then

                ' Pre-publish checks for HTML5. Any exception inside this block is caught and
                ' ignored, and publishing continues as if the checks had passed.
                Try
                    Dim lobjPack As REnginePermitManager.Pack = Nothing
                    _InteractionManager = New REnginePublisher.Interaction_Manager
                    lstrpckName = _InteractionManager.GetPackName(_InteractivityInst.InteractivityFolderPath & "\Activities\" & _InteractivityInst.InteractivityDLL)
                    ' "it pack" counts as installed. Any other pack is installed when PackList has
                    ' an entry with exactly the same name; that entry is kept in lobjPack for the
                    ' version checks.
                    _InteractivityInst.isPackInstalled = False

                    If lstrpckName.ToString.ToLower = "it pack" Then
                        _InteractivityInst.isPackInstalled = True

                    Else
                        For Each lobjPack In lObjLicense.PackList
                            If lobjPack.PackName.Equals(lstrpckName) Then
                                _InteractivityInst.isPackInstalled = True
                                Exit For
                            End If
                        Next
                    End If

                    llPackInteractionName = _InteractionManager.GetInteractionName(lstrXmlPath)
                    ' Minimum versions: "it pack" and one named standard pack need 7. Every other
                    ' pack needs 7.3, except the localized power pack and the drag-and-drop
                    ' interaction of another named standard pack. An installed pack is judged by
                    ' its PackVersion, converted with the current culture; otherwise the manager's
                    ' lsInteractionVersion is used. For example, an installed "7.2" is below 7.3
                    ' and stops the publish.
                    If lstrpckName.ToLower.Equals("it pack") Or lstrpckName.ToLower.Equals("raptivity standard pack 4") Then
                        If _InteractivityInst.isPackInstalled And Convert.ToDouble(lobjPack.PackVersion) < 7 Then
                            MessageBox.Show(GetString("PackVersionCheck") & lstrpckName & GetString("PackVersionCheck1"), GetString("Everest"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                        If Not _InteractivityInst.isPackInstalled And _InteractionManager.lsInteractionVersion < 7 Then
                            MessageBox.Show(GetString("PackVersionCheck") & lstrpckName & GetString("PackVersionCheck1"), GetString("Everest"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                    ElseIf Not lstrpckName.ToLower.Equals(GetString("powerpackname")) And Not (lstrpckName.Equals("Raptivity Standard Pack 1") And llPackInteractionName.ToString.ToUpper.Equals("DRAG AND DROP")) Then
                        If _InteractivityInst.isPackInstalled And Convert.ToDouble(lobjPack.PackVersion) < 7.3 Then
                            MessageBox.Show(GetString("PackVersionCheck") & lstrpckName & GetString("PackVersionCheck1"), GetString("Everest"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                        If Not _InteractivityInst.isPackInstalled And _InteractionManager.lsInteractionVersion < 7.3 Then
                            MessageBox.Show(GetString("PackVersionCheck") & lstrpckName & GetString("PackVersionCheck1"), GetString("Everest"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                    End If

                    ' A pack that isn't installed still passes if the interactivity folder has an
                    ' Html5 subfolder; with neither, the publish stops.
                    If Not _InteractivityInst.isPackInstalled And Not System.IO.Directory.Exists(_InteractivityInst.InteractivityFolderPath & "\" & "Html5") Then
                        MessageBox.Show(GetString("Html5PublishError"), GetString("Everest"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If


                Catch ex As Exception

                End Try

                If _InteractivityInst.IsNFR Then
                    If System.Windows.Forms.MessageBox.Show(GetString("NFR_Publish"), GetString("Everest"), System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = DialogResult.Yes Then
                        blnResult = _InteractivityInst.HTMLPublish()
                    Else
                        Exit Sub
                    End If
                Else
                    blnResult = _InteractivityInst.HTMLPublish()
                End If

                ' UpdateHtmlFile runs even when HTMLPublish returned False; it edits
                ' PublishedOutput only if that names an existing file.
                UpdateHtmlFile()
                If blnResult Then
                    MsgBox(GetString("HTML5PublishCompleted"), 64, GetString("Everest"))
                End If
            Else
                ' Only the MFO branch passes the asset folder name to the model.
                _InteractivityInst.AssetsFolderName = _AssetsFolderName
                If _InteractivityInst.IsNFR Then
                    If System.Windows.Forms.MessageBox.Show(GetString("NFR_Publish"), GetString("Everest"), System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = DialogResult.Yes Then
                        blnResult = _InteractivityInst.MFOPublish()
                    Else
                        Exit Sub
                    End If
                Else
                    blnResult = _InteractivityInst.MFOPublish()
                End If
            End If

            ' The completion prompt appears only when the model reports a non-blank
            ' PublishedOutput. MsgBox style 36 is Yes/No with the question icon, and Yes raises
            ' ShowPublishPreview for the host.
            If Not (IsNothing(_InteractivityInst.PublishedOutput)) Then
                If Trim(_InteractivityInst.PublishedOutput) <> "" Then


                    _PreviewObj = New RaptivityObjects.Interactivity
                    _PreviewManager = New InteractivityPreview.PreviewManager


                    If MsgBox(GetString("Publish_complete_message"), 36, GetString("Everest")) = MsgBoxResult.Yes Then
                        RaiseEvent ShowPublishPreview()
                    End If
                End If
            End If

            ' Reached after every publish attempt that didn't exit early, including one whose
            ' publish call returned False.
            Me.FindForm.Close()


        Catch ex As Exception
            LogException(ex, "ScriptWorker.cmdPublish_Click")

        End Try


    End Sub


    ''' <summary>
    ''' This sub creates a Html file of an interactivity. This function is called when the interactivity is published as Mobile.
    ''' The function creates a Html file with a JavaScript file in it. 
    ''' </summary>
    Private Sub PublishHTMLFile()

        ' This method has no Try block, so a failure to create the scripting object or the file
        ' goes up to btnPublish_Click's handler. That handler logs it and skips the rest of the
        ' publish, leaving the form open.
        Dim lstrHTMLCode As String = String.Empty
        Dim objScriptingFileSystem As Object
        Dim objFileHandle As Object
        Dim lstrfilepath As String

        ' Same folder rule as btnPublish_Click, so the page lands beside the movie and the .js
        ' file. With PublishPath set, it records PublishedOutput again.
        If PublishPath = "" Then
            lstrfilepath = _InteractivityInst.InteractivityFolderPath & "\Publish\" & _InteractivityInst.PublishFolderName

        Else
            lstrfilepath = PublishPath & "\Publish\" & _InteractivityInst.PublishFolderName
            _InteractivityInst.PublishedOutput = lstrfilepath
        End If

        objScriptingFileSystem = CreateObject("Scripting.FileSystemObject")

        If Not objScriptingFileSystem Is Nothing Then
            ' Overwrite and Unicode are both True, so any existing <name>.html in that folder is
            ' replaced.
            objFileHandle = objScriptingFileSystem.CreateTextFile(lstrfilepath & "\" & _InteractivityInst.InteractivityName & ".html", True, True)
            If Not objFileHandle Is Nothing Then
                ' Published output with compliance off, so the page uses wmode=transparent. The
                ' script and the movie are in the page's own folder.
                lstrHTMLCode = GetHTMLCode("", "", False)
                objFileHandle.WriteLine(lstrHTMLCode)

                objFileHandle.Close()
            End If
        End If

    End Sub

#Region "Html Code Creation"
    ''' <summary>
    ''' Builds the page that hosts the movie. hgap and vgap centre the movie in the preview window.
    ''' Preview mode writes only a BODY with fixed ../Activities/ paths; any other viewMode writes a
    ''' full page whose HEAD links &lt;lassetsPath&gt;&lt;name&gt;.js. pbComplianceFlag False adds
    ''' wmode=transparent to both the OBJECT and EMBED tags.
    ''' </summary>
    Private Function GetHTMLCode(ByVal lassetsPath As String, ByVal viewMode As String, ByVal pbComplianceFlag As Boolean) As String
        Dim swfVar As String
        Dim htmlSTR As String
        Dim HNum, WNum As Integer
        Dim flashDocumentId As String
        Dim hgap As Integer
        Dim vgap As Integer
        Dim interactivityPath As String


        Try

            interactivityPath = _InteractivityInst.InteractivityName & ".swf"

            If _InteractivityInst.InteractivityWidth <= _InteractivityInst.PreviewWindowWidth Then
                ' Half the spare width. A preview window 801 wide and a movie 600 wide give 400.5
                ' - 300 = 100.5, which Integer assignment rounds to even, giving 100. A movie
                ' wider than the window gets 0.
                hgap = (_InteractivityInst.PreviewWindowWidth / 2) - (_InteractivityInst.InteractivityWidth / 2)
            Else
                hgap = 0
            End If
            If _InteractivityInst.InteractivityHeight <= _InteractivityInst.PreviewWindowHeight Then
                vgap = (_InteractivityInst.PreviewWindowHeight / 2) - (_InteractivityInst.InteractivityHeight / 2)
            Else
                vgap = 0
            End If

            ' Published pages use SwfWidth and SwfHeight unless _IsToUseViewSize is set; preview
            ' and view-size pages use Width and Height.
            If Not _IsPreview Then
                If Not _IsToUseViewSize Then
                    WNum = _InteractivityInst.SwfWidth
                    HNum = _InteractivityInst.SwfHeight
                Else
                    WNum = _InteractivityInst.Width
                    HNum = _InteractivityInst.Height
                End If

            Else
                WNum = _InteractivityInst.Width
                HNum = _InteractivityInst.Height
            End If

            ' Same id rule as GetJSFileCode. The OBJECT ID, the EMBED NAME and the stub names must
            ' match the functions that script defines.
            flashDocumentId = _InteractivityInst.InteractivityName
            flashDocumentId = flashDocumentId.Replace(".", "_")
            flashDocumentId = flashDocumentId.Replace("-", "_")
            flashDocumentId = "Id_" & flashDocumentId.Replace(" ", "_")

            ' Preview output has no HEAD and no script link, and lassetsPath is reset to
            ' ../Activities/, so the movie loads from there.
            If viewMode = "Preview" Then
                swfVar = ""
                swfVar &= "<BODY style=""background-color:#c0c0c0"">"
                swfVar &= vbCrLf
                swfVar &= "<SCRIPT LANGUAGE=JavaScript>" & vbCrLf
                swfVar &= "<!--" & vbCrLf
                ' Only when navigator.appName contains "Microsoft" on Windows: a VBScript Sub
                ' named <id>_FSCommand is written into the page, and it forwards each call to the
                ' JavaScript <id>_DoFSCommand in the script.
                swfVar &= "if (navigator.appName && navigator.appName.indexOf(""Microsoft"") != -1 &&" & vbCrLf
                swfVar &= "navigator.userAgent.indexOf(""Windows"") != -1 && navigator.userAgent.indexOf(""Windows 3.1"") == -1) {" & vbCrLf
                swfVar &= "document.write('<SCRIPT LANGUAGE=VBScript\> \n');" & vbCrLf
                swfVar &= "document.write('on error resume next \n');" & vbCrLf
                swfVar &= "document.write('Sub " & flashDocumentId & "_FSCommand(ByVal command, ByVal args)\n');" & vbCrLf
                swfVar &= "document.write('  call " & flashDocumentId & "_DoFSCommand(command, args)\n');" & vbCrLf
                swfVar &= "document.write('end sub\n');" & vbCrLf
                swfVar &= "document.write('</SCRIPT\> \n');" & vbCrLf
                swfVar &= "}" & vbCrLf
                swfVar &= "//-->" & vbCrLf
                swfVar &= "</SCRIPT>" & vbCrLf

                lassetsPath = "../Activities/"

                ' OBJECT carries the id as ID and EMBED carries it as NAME. Both are sized WNum by
                ' HNum, and the OBJECT is placed absolutely at vgap from the top and hgap from the
                ' left.
                swfVar &= "<OBJECT classid=""clsid:D27CDB6E-AE6D-11cf-96B8-444553540000""" & vbCrLf
                swfVar &= "codebase = ""http://download.macromedia.com/pub/shockwave/cabs/flash/swflash.cab#version=5,0,0,0""" & vbCrLf
                swfVar &= "ID=" & flashDocumentId & " style=""position:absolute;top:" & vgap & ";left:" & hgap & ";Z-Index:1;"" WIDTH=" & WNum & " HEIGHT=" & HNum & " >" & vbCrLf
                If pbComplianceFlag Then
                    swfVar &= "<PARAM NAME=movie VALUE=""" & lassetsPath & interactivityPath & """> <PARAM NAME=quality VALUE=high>" & vbCrLf
                Else
                    swfVar &= "<PARAM NAME=movie VALUE=""" & lassetsPath & interactivityPath & """> <PARAM NAME=quality VALUE=high><PARAM NAME=wmode VALUE=transparent>" & vbCrLf
                End If
                ' allowScriptAccess always lets the movie call the page's script functions, which
                ' FSCommand and getvar rely on.
                swfVar &= "<PARAM NAME=""allowScriptAccess"" value=""always"" />"
                If pbComplianceFlag Then
                    swfVar &= "<EMBED src=""" & lassetsPath & interactivityPath & """ swLiveConnect=true NAME=" & flashDocumentId & " TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"" height=" & HNum & " width=" & WNum & " ></EMBED>" & vbCrLf
                Else
                    swfVar &= "<EMBED src=""" & lassetsPath & interactivityPath & """ swLiveConnect=true NAME=" & flashDocumentId & " TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"" height=" & HNum & " width=" & WNum & " wmode=transparent ></EMBED>" & vbCrLf
                End If
                swfVar &= "</OBJECT></BODY></HTML>" & vbCrLf
            Else
                swfVar = ""
                swfVar &= "<HTML><HEAD>"
                ' Links the script that btnPublish_Click writes as <name>.js. With an empty
                ' lassetsPath, which PublishHTMLFile passes, the script is looked up beside the
                ' page.
                swfVar &= "<script Language=""Javascript"" src=""" & lassetsPath & _InteractivityInst.InteractivityName & ".js""></script>" & vbCrLf
                swfVar &= "<META name=""viewport"" content=""width=device-width; height=device-height; initial-scale=1.0; maximum-scale=1.0; user-scalable=1;"">" & vbCrLf
                ' The title adds the not-for-resale note when the model's IsNFR is set.
                swfVar &= "<TITLE>" & AppendMsgIfResaleVerExists() & "</TITLE>"

                ' NFRMessage exists only in a published-mode script written while the manager's
                ' IsNFR was set; btnPublish_Click keeps that flag and the model's in step.
                If _InteractivityInst.IsNFR Then
                    swfVar &= "</HEAD><BODY onLoad=NFRMessage() style=""background-color:#c0c0c0"">"
                Else
                    swfVar &= "</HEAD><BODY style=""background-color:#c0c0c0"">"
                End If

                swfVar &= vbCrLf
                swfVar &= "<SCRIPT LANGUAGE=JavaScript>" & vbCrLf
                swfVar &= "<!--" & vbCrLf
                swfVar &= "if (navigator.appName && navigator.appName.indexOf(""Microsoft"") != -1 &&" & vbCrLf
                swfVar &= "navigator.userAgent.indexOf(""Windows"") != -1 && navigator.userAgent.indexOf(""Windows 3.1"") == -1) {" & vbCrLf
                swfVar &= "document.write('<SCRIPT LANGUAGE=VBScript\> \n');" & vbCrLf
                swfVar &= "document.write('on error resume next \n');" & vbCrLf
                swfVar &= "document.write('Sub " & flashDocumentId & "_FSCommand(ByVal command, ByVal args)\n');" & vbCrLf
                swfVar &= "document.write('  call " & flashDocumentId & "_DoFSCommand(command, args)\n');" & vbCrLf
                swfVar &= "document.write('end sub\n');" & vbCrLf
                swfVar &= "document.write('</SCRIPT\> \n');" & vbCrLf
                swfVar &= "}" & vbCrLf
                swfVar &= "//-->" & vbCrLf
                swfVar &= "</SCRIPT>" & vbCrLf

                swfVar &= "<OBJECT classid=""clsid:D27CDB6E-AE6D-11cf-96B8-444553540000""" & vbCrLf
                swfVar &= "codebase = ""http://download.macromedia.com/pub/shockwave/cabs/flash/swflash.cab#version=5,0,0,0""" & vbCrLf
                swfVar &= "ID=" & flashDocumentId & " style=""position:absolute;top:" & vgap & ";left:" & hgap & ";Z-Index:1;"" WIDTH=" & WNum & " HEIGHT=" & HNum & " >" & vbCrLf
                If pbComplianceFlag Then
                    swfVar &= "<PARAM NAME=movie VALUE=""" & lassetsPath & interactivityPath & """> <PARAM NAME=quality VALUE=high>" & vbCrLf
                Else
                    swfVar &= "<PARAM NAME=movie VALUE=""" & lassetsPath & interactivityPath & """> <PARAM NAME=quality VALUE=high><PARAM NAME=wmode VALUE=transparent>" & vbCrLf
                End If
                swfVar &= "<PARAM NAME=""allowScriptAccess"" value=""always"" />"
                ' Unlike the preview tags, published EMBED tags also carry allowScriptAccess as an
                ' attribute.
                If pbComplianceFlag Then
                    swfVar &= "<EMBED src=""" & lassetsPath & interactivityPath & """ swLiveConnect=true NAME=" & flashDocumentId & " TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"" height=" & HNum & " width=" & WNum & " allowScriptAccess=""always"" ></EMBED>" & vbCrLf
                Else
                    swfVar &= "<EMBED src=""" & lassetsPath & interactivityPath & """ swLiveConnect=true NAME=" & flashDocumentId & " TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"" height=" & HNum & " width=" & WNum & " wmode=transparent allowScriptAccess=""always""></EMBED>" & vbCrLf
                End If

                swfVar &= "</OBJECT></BODY></HTML>" & vbCrLf

            End If

            htmlSTR = swfVar
            Return htmlSTR

        Catch ex As Exception
            LogException(ex, "ScriptWorker.GetHTMLCode")
        End Try


    End Function
#End Region

    ''' <summary>
    ''' Page title text: the interactivity name, with " - Partner copy; not for resale" appended
    ''' when the model's IsNFR is set, for example "Quiz - Partner copy; not for resale". On error
    ''' it logs and falls through, returning Nothing.
    ''' </summary>
    Public Function AppendMsgIfResaleVerExists() As String
        Try
            If _InteractivityInst.IsNFR Then
                Return _InteractivityInst.InteractivityName & " - Partner copy; not for resale"
            Else
                Return _InteractivityInst.InteractivityName
            End If
        Catch ex As Exception
            LogException(ex, "ScriptWorker. AppendMsgIfResaleVerExists")
        End Try
    End Function

    ''' <summary>
    ''' Keystroke filter for the shared object name: digits, ASCII letters, space, Enter, Backspace,
    ''' hyphen and underscore pass, and every other key is suppressed by setting Handled. Space is
    ''' allowed here even though btnPublish_Click rejects a name containing one. CheckFileName
    ''' checks the whole text again at publish time.
    ''' </summary>
    Private Sub txtSharedObjName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSharedObjName.KeyPress
        Dim iAsc As Integer
        ' Asc gives the code in the current ANSI code page, so accented and other non-ASCII
        ' letters fall outside the ranges below and are blocked.
        iAsc = Asc(e.KeyChar)
        ' Handle Numeric Key
        If iAsc >= 48 And iAsc <= 57 Then
            e.Handled = False
            ' Handle Alphabetic Key
        ElseIf iAsc >= 65 And iAsc <= 90 Then
            e.Handled = False
        ElseIf iAsc >= 97 And iAsc <= 122 Then
            e.Handled = False
        ElseIf iAsc = 32 Then
            e.Handled = False
        ElseIf iAsc = 13 Then
            e.Handled = False
        ElseIf iAsc = 8 Then
            e.Handled = False
        ElseIf iAsc = 45 Then
            e.Handled = False
        ElseIf iAsc = 95 Then
            e.Handled = False
        Else
            ' Anything not listed above, including punctuation such as a dot or slash, is dropped.
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Patches the page at PublishedOutput after an HTML5 publish. It inserts a script tag for
    ''' ./LMSTracking.js just before the first &lt;/head&gt;, found case-insensitively. It also
    ''' rewrites the body tag so its onload sets IMProgressStatus to 'incomplete'. The file is read
    ''' whole, rebuilt in memory and written back with StreamWriter, which defaults to UTF-8.
    ''' Nothing happens when the path doesn't name an existing file, and errors are logged.
    ''' </summary>
    Public Sub UpdateHtmlFile()
        Dim HtmlFileName As String = String.Empty
        Dim mPCheckMyFile As System.IO.StreamReader = Nothing
        Dim output As System.IO.StreamWriter = Nothing
        Dim DataTodisplay As String = String.Empty
        Dim Start As Integer = -1
        Dim Length As Integer = -1
        Dim producedFileData As String = String.Empty
        Dim completeFileData As String = String.Empty
        ' Replacement body tags used below; the second one also keeps the reloadOnceOnly call.
        Dim searchBodyStringJigsaw As String = "<body onload=""javascript:IMProgressStatus='incomplete';"">"
        Dim searchJigsawStringBody As String = "<body onload=""javascript:IMProgressStatus='incomplete';reloadOnceOnly();"">"

        Try
            If Not _InteractivityInst Is Nothing Then
                ' The page HTMLPublish wrote, at the default or the browsed location.
                HtmlFileName = _InteractivityInst.PublishedOutput

                If System.IO.File.Exists(HtmlFileName) Then
                    mPCheckMyFile = New System.IO.StreamReader(HtmlFileName)
                    DataTodisplay = mPCheckMyFile.ReadToEnd()
                    mPCheckMyFile.Close()

                    completeFileData = DataTodisplay
                    ' The position of </head> is found in a lower-cased copy and used to cut the
                    ' original text. For example, "<html><head></head>" gives Start 12, so the new
                    ' tag goes between "<html><head>" and "</head>".
                    Start = completeFileData.ToLower.IndexOf("</head>")
                    If Start <> -1 Then
                        Dim leftStr As String = DataTodisplay.Substring(0, Start)
                        producedFileData = leftStr
                        producedFileData &= "<script src=""./LMSTracking.js"" type=""text/javascript""></script>"


                    End If

                    ' Length runs from </head> to the end, so rightStr is everything from that tag
                    ' on.
                    Length = (completeFileData.Length) - Start

                    Dim rightStr As String = DataTodisplay.Substring(Start, Length)
                    producedFileData &= rightStr

                    ' Exact match on the interaction name. That interaction's body already calls
                    ' reloadOnceOnly, so its exact tag is swapped for one that sets the status and
                    ' then still calls reloadOnceOnly.
                    If (_InteractivityInst.InteractionName = "Jigsaw Puzzle - Advanced") Then
                        producedFileData = producedFileData.Replace("<body onLoad=""reloadOnceOnly()"">", searchJigsawStringBody)
                    Else
                        Dim options As System.Text.RegularExpressions.RegexOptions = System.Text.RegularExpressions.RegexOptions.IgnorePatternWhitespace
                        ' "<body>" contains no regex metacharacters or whitespace, so this is a
                        ' literal, case-sensitive replace of every occurrence. "<BODY>", or a body
                        ' tag with attributes, is left unchanged.
                        producedFileData = System.Text.RegularExpressions.Regex.Replace(producedFileData, "<body>", searchBodyStringJigsaw, options)
                    End If


                    output = New System.IO.StreamWriter(HtmlFileName)
                    output.Write(producedFileData)
                    output.Close()
                End If
            End If
        Catch ex As Exception
            LogException(ex, "ScriptWorker.UpdateHtmlFile")
        Finally
            mPCheckMyFile = Nothing
            output = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Returns the licensed version for a pack name. "it pack" (any case) takes the first PackList
    ''' entry named as one of the three packs in the condition; any other name needs an exact,
    ''' case-sensitive match in PackList. With no match, or on a logged error, the function returns
    ''' Nothing. lObjLicense must already be set, as btnPublish_Click does before calling.
    ''' </summary>
    Public Function FindPackVersion(ByVal packName As String) As String
        Dim pack As REnginePermitManager.Pack
        Dim packVersion As String = String.Empty
        Try
            If packName.ToString.ToLower = "it pack" Then
                For Each pack In lObjLicense.PackList
                    If pack.PackName.Equals("Raptivity Essential Pack") Or pack.PackName.Equals("Raptivity HTML5 Starter Pack") Or pack.PackName.Equals("Raptivity Zest Software") Then
                        Return pack.PackVersion
                    End If
                Next

            Else
                For Each pack In lObjLicense.PackList
                    If pack.PackName.Equals(packName) Then
                        Return pack.PackVersion
                    End If

                Next
            End If

        Catch ex As Exception
            LogException(ex, "ScriptWorker.FindPackVersion")
        End Try
    End Function

#End Region

End Class
