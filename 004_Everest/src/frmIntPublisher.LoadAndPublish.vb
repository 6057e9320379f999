' Sets up and runs the publish dialog for an interactivity: it offers the output types, loads
' option panels from plugin assemblies and runs the chosen publish. The constructor fills the
' output-type combo and may preselect it; Load then reads that choice. Load reads the manifest
' nodes, loads each listed assembly by reflection, puts its control on a tab and hooks its events
' to handlers on this form by name. The instances and their types are kept side by side in
' ScormOptions and usertype, and later code reaches into them. The Publish click sets license
' flags on the shared InteractionModel and then sends HTML5, SFO, MFO or mobile output down
' separate paths. Toggling tracking resizes the form and shows or hides the tracking options.
Imports REngineInteractionManager
Imports REngineCustomization
Imports REngineManifestMaker
Imports REngineManifestMaker.Manifest

Imports System.Xml

Imports REnginePermitManager
Imports REngineSFO.SFOCompiler
Imports REnginePublisher
Imports System.IO
Imports Everest.Utils
Imports REnginePublisher.InteractionModel
Imports System.Xml.Serialization

Partial Public Class frmIntPublisher
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sized and filled in Load, with one tab per manifest node; it stays disabled after loading.
    ''' </summary>
    Private WithEvents tabcntrl As New System.Windows.Forms.TabControl

    ''' <summary>
    ''' Holds the result of MFOPublish. It is assigned here only in the MFO branch of the Publish
    ''' click, so other publish types act on whatever value it already has.
    ''' </summary>
    Public lbPublishIM As Boolean = False
  
    ''' <summary>
    ''' Set in Load from checkIfTincanEnabled; it decides whether the first plugin's Tin Can option
    ''' is enabled and checked.
    ''' </summary>
    Dim IsTincanEnabled As Boolean = False

#Region "Variables"

    ''' <summary>Flag used to indicate whether or not settings have been selected.</summary>
    ''' <remarks>The publish functions should call SetPublishDetails in order to apply selected settings.</remarks>
    Public SettingDone As Boolean
    ''' <summary>The path to the compiled SFO.</summary>
    Public SFOPath As String
    ''' <summary>The path to the compiled XPS.</summary>
    Public XPSPath As String
    Dim CONST_HEIGHT As Integer = 500
    Dim CONST_WIDTH As Integer = 780
    Dim _SettingFlag As Boolean = False


    ''' <summary>
    ''' Filled in Load with the plugin type at each manifest position, in step with ScormOptions.
    ''' Index bounds are 0 to 5, so at most six manifest nodes fit.
    ''' </summary>
    Dim usertype(5) As Type
    ''' <summary>
    ''' Plugin instances created in Load, at the same index as their types in usertype. Other code
    ''' calls into them late-bound, as Object.
    ''' </summary>
    Dim ScormOptions(5) As Object
    Dim _mouseDown As Boolean = False
    Dim _IsValidHeight As Boolean = True
    Dim _IsValdiWidth As Boolean = True
    Public _SettingsChanged As Boolean = False
#End Region

#Region "Event Handlers"



#Region "Form Events"
    ''' <summary>
    ''' New constructor used for initializations.
    ''' </summary>
    ''' <remarks>
    ''' This is being done to set properties of the publish settings form.
    ''' </remarks>
    Public Sub New()
        ' An exception anywhere in this block is logged and skips every later step, so a missing
        ' icon file also leaves the combo empty.
        Try
            Dim bSupportPdf As Boolean = True
            InitializeComponent()
            Dim lic As REnginePermitManager.REnginePermitManager.License = Utils.LicenseObject
            Dim appDir As String = lic.ApplicationInstalledPath
            Dim IconPath As String = lic.AppName & ".ico"
            ' The icon file is expected in the install folder under the application's name plus
            ' .ico.
            Me.Icon = New System.Drawing.Icon(System.IO.Path.Combine(appDir, IconPath))

            ' The SFO entry is added only when the interactivity allows it, so the entry indexes
            ' shift. When SFO is allowed, index 0 is SFO and index 1 is MFO; when it is not, index
            ' 0 is MFO.
            If GlobalVars.InteractivityInst.SFOCompliant Then
                cmbPublishType.Items.Add(GetString("SFO_Publish"))
            End If
            cmbPublishType.Items.Add(GetString("MFO_Publish"))
            cmbPublishType.Items.Add(GetString("Mobile_Publish"))
            If GlobalVars.InteractivityInst.IsHTML5Enabled = True Then
                frmPublish.rbt_HTML5.Enabled = True

            End If
            ' For HTML5 the combo is left with nothing selected. Load and the Publish click then
            ' take the publish type from a resource string, not from SelectedItem.
            If frmPublish.HTML5Clicked = True Then

            ElseIf frmPublish.FlashClicked = True Then
                ' For Flash the first entry is preselected, SFO or MFO by the rule above, so Load
                ' can read SelectedItem.
                cmbPublishType.SelectedIndex = 0
            End If
            chkTracking.Enabled = True
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.New()")
        End Try
    End Sub

    Public Sub frmIntPublisher_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim xmlList As XmlNodeList
        Dim AssemblyPath(5), ManifestinstanceName(5) As String
        Dim publishType As String = String.Empty
        Dim defaultColor As Color =
            ColorTranslator.FromHtml(GetString("FormBackColor"))
        Dim defaultButtonColor As Color = ColorTranslator.FromHtml(GetString("FormButtonColor"))
        Dim defaultTitleColor As Color = ColorTranslator.FromHtml(GetString("FormTitleColor"))
        Dim defaultButtonMoverColor As Color = _
                ColorTranslator.FromHtml(GetString("FormButtonMouseOverColor"))
        Dim packVersion As String = String.Empty
        Try
            ' Hands this form and its tracking controls to the shared Utils fields so that other
            ' code can reach them.
            Utils.frmPublishInst = Me
            Utils.tincanRB = rbtTincan
            Utils.scorm12RB = rbtScorm12
            Utils.chkTracking = chkTracking
            Utils.txtlocation = Me.txtSendtopathDisplay
            Utils.txtSharedobjName = Me.txtSharedObjName
            Utils.lnkSettings = Me.lnklbSettings0
            Utils.lnklbMoodle = Me.lnklbMoodle
            Utils.lnkSettingsTemp = Me.lnklbSettings1

            Me.BackColor = defaultColor

            Me.cmdPublish.BackColor = defaultButtonColor
            Me.cmdCancel.BackColor = defaultButtonColor
            Me.pnlTitle.BackColor = defaultTitleColor

            pnlTitle.BackgroundImage = My.Resources.rescString.publish_screen_topbar
            Me.cmdPublish.BackgroundImage = My.Resources.rescString.Final_Button_gradient

            Me.cmdCancel.BackgroundImage = My.Resources.rescString.Final_Button_gradient
            Me.cmdPublish.BackgroundImageLayout = ImageLayout.Stretch
            Me.cmdCancel.BackgroundImageLayout = ImageLayout.Stretch
            Me.cmdCancel.FlatAppearance.MouseDownBackColor = defaultButtonMoverColor
            Me.cmdCancel.FlatAppearance.MouseOverBackColor = defaultButtonMoverColor

            Me.cmdPublish.FlatAppearance.MouseDownBackColor = defaultButtonMoverColor
            Me.cmdPublish.FlatAppearance.MouseOverBackColor = defaultButtonMoverColor
            ' Only one of the two component setups runs. If neither Flash nor HTML5 is flagged,
            ' SelectedItem below is Nothing and the resulting exception is logged.
            If frmPublish.FlashClicked Then
                InitFlashComponents()
            ElseIf frmPublish.HTML5Clicked Then
                frmHTML5Publish_Load()
                InitHtmlComponents()
            End If


            ' Plugin assembly filenames from the manifest are resolved against this folder.
            strManifestPath = Application.StartupPath & "\Publish\"

            If frmPublish.HTML5Clicked = True Then
                publishType = GetString("HTML5Publish")
            Else
                publishType = cmbPublishType.SelectedItem.ToString()
            End If

            'Load all label text from the language file.
            LoadAllLabelText()
            packVersion = FindPackVersion()
            ' The version string is parsed with the invariant culture, so "7.4" reads as 7.4 on
            ' any locale. The AS3 option is hidden if the pack version is below 7.5 or the
            ' interaction version is below 6.5; for example, pack 8.0 with interaction 6.0 still
            ' hides it.
            If (Convert.ToDouble(packVersion, System.Globalization.CultureInfo.InvariantCulture) < 7.5 Or Utils.InteractionVersion < 6.5) Then
                Me.rbtAS3Publish.Visible = False
            Else
                Me.rbtAS3Publish.Visible = True
            End If

            ' Only SFO and MFO set a folder name here; the mobile and HTML5 types keep the current
            ' _PublishFolderName.
            If publishType.ToLower().Equals(GetString("SFO_Publish").ToLower) Then
                _PublishFolderName = GetString("SFO_Publish_Msg")

            ElseIf publishType.ToLower().Equals(GetString("MFO_Publish").ToLower) Then

                _PublishFolderName = GetString("MFO_Publish_Msg")
            End If

            GetInteractivityPath()
            ' Creates an empty model when GetInteractivityPath left none, so the property reads
            ' below don't hit Nothing.
            If _InteractivityInst Is Nothing Then
                _InteractivityInst = New InteractionModel

            End If
            ' Default target is the interactivity folder, then Publish, then the output-type
            ' folder plus the AS2 suffix; for example, folder X with the MFO type gives
            ' X\Publish\<MFO folder><AS2 suffix>.
            txtSendtopathDisplay.Text = _InteractivityInst.InteractivityFolderPath & "\Publish\" & _PublishFolderName & AS2AppendString

            _InteractivityInst.GetDetails()

            IsTincanEnabled = _InteractivityInst.checkIfTincanEnabled()


            ' Each node is expected to carry Name, Filename and Instance attributes. A missing one
            ' gives Nothing and then an exception, which is logged.
            xmlList = ReadManifestFile()
            nodecnt = xmlList.Count
            tabcntrl.Height = 190
            tabcntrl.Width = 637
            tabcntrl.Location = New System.Drawing.Point(6, 15)

            tabcntrl.Enabled = False
            For i As Integer = 0 To nodecnt - 1
                Dim ScormOptionsXmlNode As XmlNode = xmlList.Item(i)
                tabpage = New TabPage
                tabpage.BackColor = Color.White
                ' Attributes(name), the collection's indexer: Attributes.Item is XmlNamedNodeMap.Item,
                ' which takes a position, so Item("Name") threw.
                tabpage.Text = ScormOptionsXmlNode.Attributes("Name").Value

                ' Reads the assembly file and class name from the manifest node; the class is then
                ' instantiated by its full name.
                AssemblyPath(i) = strManifestPath + ScormOptionsXmlNode.Attributes("Filename").Value
                ManifestinstanceName(i) = ScormOptionsXmlNode.Attributes("Instance").Value

                tabcntrl.TabPages.Add(tabpage)

                Dim objdll As System.Reflection.Assembly
                objdll = System.Reflection.Assembly.LoadFrom(AssemblyPath(i))
                ScormOptions(i) = objdll.CreateInstance(ManifestinstanceName(i))
                usertype(i) = objdll.GetType(ManifestinstanceName(i))

                ' CreateInstance returns Nothing when the name isn't found, and DirectCast fails
                ' if the type is not a Control. Either case ends loading through the outer
                ' handler.
                Dim ctrl As Control = DirectCast(ScormOptions(i), System.Windows.Forms.Control)
                ctrl.Location = New Point(0, 0)
                tabcntrl.TabPages(i).Controls.Add(ctrl)
                Dim RaiseEvent1 As Reflection.EventInfo
                RaiseEvent1 = usertype(i).GetEvent("evtOptionSelected")

                If Not RaiseEvent1 Is Nothing Then
                    ' Binds this form's method by name, so SetPublishPath must match the event's
                    ' delegate signature or CreateDelegate throws. Plugins without the event are
                    ' left unhooked.
                    Dim handler1 As System.Delegate = System.Delegate.CreateDelegate(RaiseEvent1.EventHandlerType, Me, "SetPublishPath")
                    RaiseEvent1.AddEventHandler(ScormOptions(i), handler1)
                End If

                Dim RaiseEvent2 As Reflection.EventInfo
                RaiseEvent2 = usertype(i).GetEvent("ShowPublishPreview")
                If Not RaiseEvent2 Is Nothing Then
                    ' Same binding by name as above, with ShowPreview as the handler for the
                    ' preview event.
                    Dim handler2 As System.Delegate = System.Delegate.CreateDelegate(RaiseEvent2.EventHandlerType, Me, "ShowPreview")
                    RaiseEvent2.AddEventHandler(ScormOptions(i), handler2)
                End If

            Next i

            ' Default selection before the type-specific setup runs. Further down, _selected also
            ' forms a resource key as _selected & "_Publish_Msg", so it must stay a prefix such as
            ' SFO or MFO.
            _selected = "SFO"

            If publishType.ToLower().Equals(GetString("SFO_Publish").ToLower) Then
                SFO_Publish()
            ElseIf publishType.ToLower().Equals(GetString("MFO_Publish").ToLower) Then
                MFO_Publish()
            ElseIf publishType.ToLower().Equals(GetString("HTML5Publish").ToLower) Then
                HTML_Publish()
            End If
            For Indx As Integer = 0 To nodecnt - 1
                ' Every plugin type must expose writable OptionSelected and InteractivityPath
                ' properties; both are pushed whichever output type the dialog opens with.
                Dim property1 As Reflection.PropertyInfo = usertype(Indx).GetProperty("OptionSelected")
                property1.SetValue(ScormOptions(Indx), _selected, Nothing)
                Dim property2 As Reflection.PropertyInfo = usertype(Indx).GetProperty("InteractivityPath")
                property2.SetValue(ScormOptions(Indx), _InteractivityInst.InteractivityPath, Nothing)
            Next


            ' Added after the plugin properties are set, so TabSelected does not fire during
            ' setup.
            AddHandler tabcntrl.Selected, New TabControlEventHandler(AddressOf TabSelected)
            Try

                ' Reaches the first plugin's Name and radio buttons late-bound, as Object. Any
                ' failure here, including a first plugin without those members, is swallowed
                ' without logging.
                If Not ScormOptions Is Nothing Then
                    If ScormOptions(0).Name.Equals("ScormAiccWorker") Then

                        ' Keeps the plugin's radio buttons and the form's own buttons, reached
                        ' through Utils, in the same state. With Tin Can both sides select it;
                        ' without it both fall back to the SCORM 1.2 option.
                        If IsTincanEnabled Then
                            ScormOptions(0).rbtTincan.Enabled = True

                            ScormOptions(0).rbtTincan.Checked = True
                            tincanRB.Checked = True
                            tincanRB.Enabled = True
                        Else
                            ScormOptions(0).rbtTincan.Enabled = False
                            ScormOptions(0).rbtScorm12.Checked = True
                            scorm12RB.Checked = True
                            tincanRB.Enabled = False

                            ' Without Tin Can, the output path is reset: HTML5 uses its own folder
                            ' with no suffix, other types the folder of the output type chosen
                            ' above (SFO or MFO) plus the AS2 suffix.
                            If frmPublish.HTML5Clicked = True Then
                                Me._PublishFolderName = GetString("HTML5PublishFolder")
                                Me.txtSendtopathDisplay.Text = Me._InteractivityInst.InteractivityFolderPath & "\Publish\" & Me._PublishFolderName
                            Else
                                Me._PublishFolderName = GetString(_selected & "_Publish_Msg") & AS2AppendString
                                Me.txtSendtopathDisplay.Text = Me._InteractivityInst.InteractivityFolderPath & "\Publish\" & Me._PublishFolderName

                            End If

                        End If
                    End If
                End If

            Catch ex As Exception
            End Try

        Catch ex As Exception
            LogException(ex, "frmIntPublisher.frmIntPublisher_Load")

        End Try

    End Sub


    ''' <summary>
    ''' Publish button Click event handler
    ''' </summary>
    ''' <remarks>Encapsulates call to MFOPublish function with appropriate prompts (notification and confirmation messages) </remarks>
    Public Sub cmdPublish_Click(ByVal sender As Object, _
                                ByVal e As EventArgs)
        Dim ProjectPath As String
        Dim publishType As String

        Try
            ProjectPath = String.Empty
            publishType = String.Empty
            ' The Finally block restores the arrow cursor on every exit, including the early
            ' Returns.
            Cursor.Current = Cursors.WaitCursor

            If frmPublish.HTML5Clicked = True Then
                publishType = GetString("HTML5Publish")
            Else
                publishType = cmbPublishType.SelectedItem.ToString()
            End If

            lObjLicense = GetSingletonLicenseObject()

            ' The NFR check compares the license mode exactly and is case-sensitive.
            If lObjLicense.Mode = "NFR" Then
                _InteractivityInst.IsNFR = True
            Else
                _InteractivityInst.IsNFR = False
            End If

            _InteractivityInst.GetDetails()

            ' For the "it pack" case, the pack counts as activated only if none of the three named
            ' packs is in the non-activated list. Any other pack is checked by its own name.
            If packName.ToString().ToLower() = "it pack" Then
                If lObjLicense.NonActivatedPacks.Contains("Raptivity Essential Pack") Or lObjLicense.NonActivatedPacks.Contains("Raptivity HTML5 Starter Pack") Or lObjLicense.NonActivatedPacks.Contains("Raptivity Zest Software") Then
                    _InteractivityInst.isPackActivated = False
                Else
                    _InteractivityInst.isPackActivated = True
                End If
            Else
                If lObjLicense.NonActivatedPacks.Contains(packName) Then
                    _InteractivityInst.isPackActivated = False
                Else
                    _InteractivityInst.isPackActivated = True
                End If
            End If


            _InteractivityInst.ChangeTypeInSmallXml()

            If frmPublish.HTML5Clicked = True Then

                ' HTML5 publishes and then closes both this dialog and the parent publish form. It
                ' returns before the output-type logic below.
                PublishAsHTML5()

                Me.Close()
                If (GlobalVars.frmPublishInst IsNot Nothing) Then
                    Try
                        GlobalVars.frmPublishInst.Close()
                    Catch ex As Exception

                    End Try

                End If

                Return
            End If


            publishType = cmbPublishType.SelectedItem.ToString()
            ' The AS3 flag follows the radio button even for SFO and mobile output.
            _InteractivityInst.IsPublishAsAS3 = rbtAS3Publish.Checked
            If publishType.ToLower().Equals(GetString("SFO_Publish").ToLower) Then
                PublishSFO()
            ElseIf publishType.ToLower().Equals(GetString("MFO_Publish").ToLower) Then
                ' The folder name starts with a backslash. The AS2 or AS3 suffix is added to match
                ' the checked radio button, and no suffix is added when neither is checked.
                If rbtAS2Publish.Checked Then
                    _InteractivityInst.PublishFolderName = "\" & GetString("MFO_Publish_Msg") & AS2AppendString
                ElseIf rbtAS3Publish.Checked Then
                    _InteractivityInst.PublishFolderName = "\" & GetString("MFO_Publish_Msg") & AS3AppendString
                Else
                    _InteractivityInst.PublishFolderName = "\" & GetString("MFO_Publish_Msg")
                End If
                _InteractivityInst.AssetsFolderName = GetString("DefaultAssetFolder")
                _InteractivityInst.IsMediaAssetsInPublishFolder = False
                ' With the leading backslash in PublishFolderName, this gives <interactivity
                ' folder>\Publish\<folder>, the same form as the default shown in the path box.
                ProjectPath = _InteractivityInst.InteractivityFolderPath + "\Publish" + _InteractivityInst.PublishFolderName

                ' Case-insensitive match with the path box means the user kept the default
                ' location. That branch leaves PublishedOutput unset; the other branch points it
                ' under the location the user entered.
                If ProjectPath.ToLower.Equals(Me.txtSendtopathDisplay.Text.ToLower()) Then
                    If Directory.Exists(_InteractivityInst.InteractivityFolderPath + "\Publish\" + _InteractivityInst.PublishFolderName) Then

                        ' Backslashes are removed so the folder name reads plainly in the
                        ' overwrite prompt.
                        Dim Publish_folder As String = _InteractivityInst.PublishFolderName.Replace("\", "")
                        If MessageBox.Show(GetString("OverWrite_Message_PartI") & Publish_folder & GetString("OverWrite_Message_PartII"), GetString("Everest"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                            ' Choosing No returns before anything is published and leaves the
                            ' dialog open so the user can change the location.
                            Return
                        End If
                    End If
                Else
                    If Directory.Exists(txtSendtopathDisplay.Text + "\Publish\" + _InteractivityInst.PublishFolderName) Then

                        Dim Publish_folder As String = _InteractivityInst.PublishFolderName.Replace("\", "")
                        If MessageBox.Show(GetString("OverWrite_Message_PartI") & Publish_folder & GetString("OverWrite_Message_PartII"), GetString("Everest"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                            Return
                        End If
                    End If
                    _InteractivityInst.PublishedOutput = txtSendtopathDisplay.Text + "\Publish\" + _InteractivityInst.PublishFolderName

                End If

                If _InteractivityInst.IsNFR Then
                    ' Style 36 is YesNo plus Question; the NFR mode asks for confirmation before
                    ' each MFO publish.
                    If MsgBox(GetString("NFR_Publish"), 36, GetString("Everest")) = MsgBoxResult.Yes Then
                        lbPublishIM = _InteractivityInst.MFOPublish()
                    Else
                        Exit Sub
                    End If
                Else
                    lbPublishIM = _InteractivityInst.MFOPublish()
                End If
            ElseIf publishType.ToLower().Equals(GetString("Mobile_Publish").ToLower) Then
                ' Mobile output runs the SFO publish first and then writes the HTML file.
                PublishSFO()
                PublishHTMLFile()
            End If
            ' The completion prompt appears only when publishing reported success and an output
            ' path was set. Otherwise the dialogs simply close.
            If lbPublishIM AndAlso Not IsNothing(_InteractivityInst.PublishedOutput) AndAlso Trim(_InteractivityInst.PublishedOutput) <> "" Then
                If MsgBox(GetString("Publish_complete_message"), 36, GetString("Everest")) = MsgBoxResult.Yes Then
                    Dim pubHandlerView As PublishHandlerView = New PublishHandlerView
                    pubHandlerView.FilePath = _InteractivityInst.PublishedOutput
                    ' The preview handler is told to use SFO for both SFO and mobile output,
                    ' matching the mobile branch above.
                    If publishType.ToLower().Equals(GetString("SFO_Publish").ToLower()) Or publishType.ToLower().Equals(GetString("Mobile_Publish").ToLower()) Then
                        pubHandlerView.IsToPublishWithSFO = True
                    End If
                    pubHandlerView.PreviewHeight = _InteractivityInst.Height
                    pubHandlerView.PreviewWidth = _InteractivityInst.Width
                    pubHandlerView.Load()
                    pubHandlerView.Show()
                End If
            End If
           
            ' The parent publish form is closed too; an error while closing it is ignored so the
            ' handler still finishes.
            Me.Close()
            If (GlobalVars.frmPublishInst IsNot Nothing) Then
                Try
                    GlobalVars.frmPublishInst.Close()
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception

            LogException(ex, "frmIntPublisher.cmdPublish_Click")
        Finally
            Cursor.Current = Cursors.Arrow

        End Try


    End Sub


#End Region


   
#End Region

#Region " Tracking "
    
    Private Sub cbTracking_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTracking.Click

        Try

            Try
                ' Calls the third plugin late-bound. If fewer than three plugins loaded, or the
                ' member is absent, the error is swallowed and the layout change still runs.
                ScormOptions(2).GetPlugins()
            Catch ex As Exception

            End Try

            If frmPublish.FlashClicked Then
                If chkTracking.Checked = False Then

                    ' Collapsed Flash layout: the tracking panel shrinks to a 40-pixel strip and
                    ' the buttons move up to 138. The form drops from 428 to 228 pixels high.
                    pnlTracking.Size = New System.Drawing.Size(545, 40)
                    pnlLocButtons.Size = New System.Drawing.Size(555, 45)
                    pnlLocButtons.Top = 138
                    pnlLocButtons.Left = 7
                    Me.Size = New System.Drawing.Size(582, 228)
                    pnlMainPanel.Size = New System.Drawing.Size(567, 185)

                    rbtTincan.Visible = False
                    rbtScorm12.Visible = False
                    rbtScorm2004.Visible = False
                    rbtAicc.Visible = False
                    rbtJavascript.Visible = False
                    rbtSharedObject.Visible = False
                    picTrackingTip.Visible = False
                    lblTrackingTitle.Visible = False
                    lblTackingData.Visible = False
                    lnklbClickHere.Visible = False

                Else

                    ' Expanded Flash layout: it restores the 233-pixel tracking panel and the
                    ' 428-pixel form. The settings links are moved into place but stay hidden
                    ' here.
                    pnlTracking.Size = New System.Drawing.Size(545, 233)
                    pnlLocButtons.Size = New System.Drawing.Size(555, 45)
                    pnlLocButtons.Top = 334
                    pnlLocButtons.Left = 7
                    Me.Size = New System.Drawing.Size(582, 428)
                    pnlMainPanel.Size = New System.Drawing.Size(567, 382)

                    rbtTincan.Visible = True
                    rbtScorm12.Visible = True
                    rbtScorm2004.Visible = True
                    rbtAicc.Visible = True
                    rbtJavascript.Visible = True
                    rbtSharedObject.Visible = True
                    picTrackingTip.Visible = True
                    lnklbSettings0.Visible = False
                    lnklbSettings1.Visible = False

                    lnklbSettings0.Location = New Point(262, 178)
                    lnklbSettings1.Location = New Point(262, 202)
                    picTrackingTip.Location = New Point(265, 9)
                    lnklbMoodle.Location = New Point(14, 192)

                    lblTrackingTitle.Visible = False
                    lblTackingData.Visible = True
                    lblShredObjName.Visible = False
                    txtSharedObjName.Visible = False

                    ' The help link goes next to whichever option is checked. If both blocks ran,
                    ' the JavaScript position, set second, would win.
                    If rbtTincan.Checked Then
                        lnklbClickHere.Visible = True
                        lnklbClickHere.Location = New Point(286, 90)
                        lnklbClickHere.BringToFront()
                    End If

                    If rbtJavascript.Checked Then
                        lnklbClickHere.Visible = True
                        lnklbClickHere.Location = New Point(320, 106)
                        lnklbClickHere.BringToFront()
                    End If

                End If

            ElseIf frmPublish.HTML5Clicked Then
                If chkTracking.Checked = False Then

                    ' Collapsed HTML5 layout is taller than Flash's, 260 against 228 pixels. This
                    ' leaves room for the HTML5-specific controls above the tracking panel.
                    pnlTracking.Size = New System.Drawing.Size(545, 40)
                    pnlLocButtons.Size = New System.Drawing.Size(555, 45)
                    pnlLocButtons.Top = 168
                    pnlLocButtons.Left = 7
                    Me.Size = New System.Drawing.Size(582, 260)
                    pnlMainPanel.Size = New System.Drawing.Size(567, 217)

                    rbtTincan.Visible = False
                    rbtScorm12.Visible = False
                    rbtScorm2004.Visible = False
                    rbtAicc.Visible = False
                    rbtJavascript.Visible = False
                    rbtSharedObject.Visible = False
                    lnklbSettings0.Visible = False
                    lnklbSettings1.Visible = False
                    picTrackingTip.Visible = False
                    lblTrackingTitle.Visible = False
                    lblTackingData.Visible = False
                    lnklbClickHere.Visible = False
                Else


                    ' Expanded HTML5 layout keeps the shared-object option hidden and uses
                    ' slightly different panel and link positions from the Flash layout.
                    pnlTracking.Size = New System.Drawing.Size(545, 207)
                    pnlLocButtons.Size = New System.Drawing.Size(555, 45)
                    pnlLocButtons.Top = 335
                    pnlLocButtons.Left = 7

                    Me.Size = New System.Drawing.Size(582, 426)
                    pnlMainPanel.Size = New System.Drawing.Size(567, 383)

                    rbtTincan.Visible = True
                    rbtScorm12.Visible = True
                    rbtScorm2004.Visible = True
                    rbtAicc.Visible = True
                    rbtJavascript.Visible = True
                    rbtSharedObject.Visible = False
                    lnklbSettings0.Visible = False
                    lnklbSettings1.Visible = False

                    lnklbMoodle.Location = New Point(14, 167)
                    lnklbSettings0.Location = New Point(262, 153)
                    lnklbSettings1.Location = New Point(262, 177)
                    picTrackingTip.Location = New Point(265, 6)
                    picTrackingTip.Visible = True

                    lblTrackingTitle.Visible = False
                    lblTackingData.Visible = True

                    If rbtTincan.Checked Then
                        lnklbClickHere.Visible = True
                        lnklbClickHere.Location = New Point(286, 90)
                        lnklbClickHere.BringToFront()
                    End If

                    If rbtJavascript.Checked Then
                        lnklbClickHere.Visible = True
                        lnklbClickHere.Location = New Point(320, 106)
                        lnklbClickHere.BringToFront()
                    End If

                End If
            End If

        Catch ex As Exception
            LogException(ex, "frmIntPublisher.cbTracking_Click")

        End Try

    End Sub

#End Region

End Class
