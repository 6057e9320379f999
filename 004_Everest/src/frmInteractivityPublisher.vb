' Lets the user pick how an interactivity is published (single-file, multi-file, mobile or HTML5
' output, with optional tracking) and then runs that publish through an InteractionModel instance.
' On load it decrypts a manifest in the application's Publish folder, loads each listed option
' assembly by reflection, hosts each created control on its own tab, and binds their
' evtOptionSelected and ShowPublishPreview events back to SetPublishPath and ShowPreview. The
' parallel arrays usertype and ScormOptions, counted by nodecnt, are the shared state every
' handler walks to push settings into those controls by property name. The send-to path in
' txtSendtopathDisplay is mirrored into Utils.txtlocation, and at publish time it decides where
' output goes and whether an overwrite prompt appears.
Imports System.Reflection
Imports System.Xml
Imports RaptivityObjects.ENumerated
Imports REnginePermitManager.REnginePermitManager

Public Class frmInteractivityPublisher
    ''' <summary>
    ''' Publisher model this form configures and publishes through. Several handlers create it on
    ''' demand when it is Nothing. GetInteractivityPath fills its InteractivityPath and
    ''' InteractivityFolderPath, and every send-to path built in this form starts from
    ''' InteractivityFolderPath.
    ''' </summary>
    Public _InteractivityInst As REnginePublisher.InteractionModel
    Const CLASSNAME As String = "frmInteractivityPublisher"
    ''' <summary>
    ''' Created fresh on each ReadManifestFile call. Its only use here is to decrypt the publish
    ''' manifest before it is parsed as XML.
    ''' </summary>
    Private _objEncDecLayer As FusionCryptoLayer.FusionCryptography
    ''' <summary>
    ''' Filled only in cmdPublish_Click. PublishAsHTML5 walks its PackList, so that method relies on
    ''' cmdPublish_Click having run first, which is the only path that calls it.
    ''' </summary>
    Private lObjLicense As REnginePermitManager.REnginePermitManager.License
    ''' <summary>
    ''' Created with the form and placed inside grpTracking during load. Load adds one TabPage per
    ''' manifest option. EnableDisableForHtml5Publish reaches into its second page by position.
    ''' </summary>
    Public tabcntrl As New TabControl
    Public tabpage As TabPage
    ''' <summary>
    ''' Read only in GetHTMLCode in this file. With the default False, GetHTMLCode sizes the output
    ''' from SwfWidth/SwfHeight unless _IsToUseViewSize is True.
    ''' </summary>
    Private _IsPreview As Boolean
    Private _IsToUseViewSize As Boolean
    ''' <summary>
    ''' Result of the last publish call. cmdPublish_Click offers the post-publish preview only when
    ''' this is True. A declined prompt leaves it at its previous value, which starts as False.
    ''' </summary>
    Private lbPublishIM As Boolean = False
    ''' <summary>
    ''' Set during load from the model's checkIfTincanEnabled. It decides the tracking folder name
    ''' (Tincan_Publish versus SCORM1_2_Publish) and which radio button is checked on a
    ''' ScormAiccWorker option control.
    ''' </summary>
    Public IsTincanEnabled As Boolean = False
#Region "Private Members Of Frm Interactivity Publisher"
    ''' <summary>
    ''' Backing store for IsSendToPathOptionSelected. LoadAllLabelText resets it to False every time
    ''' the form loads.
    ''' </summary>
    Private _SettingFlag As Boolean = False
#End Region
#Region "PROPERTIES"
    Public Property IsSendToPathOptionSelected() As Boolean
        Get
            Return _SettingFlag
        End Get
        Set(ByVal value As Boolean)
            _SettingFlag = value
        End Set
    End Property
    ''' <summary>
    ''' Name of the output folder for the current choice. The displayed path is always built as
    ''' InteractivityFolderPath &amp; "\Publish\" &amp; this value, for example C:\Work plus name X
    ''' giving C:\Work\Publish\X.
    ''' </summary>
    Private _PublishFolderName As String
    ''' <summary>
    ''' Mode string pushed into each option control's OptionSelected property. SFO_Publish sets
    ''' "SFO", MFO_Publish "MFO", Mobile_Publish "Mobile" and HTML_Publish "HTML5".
    ''' </summary>
    Private _selected As String
    ''' <summary>
    ''' usertype(i) and ScormOptions(i) describe the same manifest entry: its Type and its created
    ''' control instance. Both arrays have indexes 0 to 5, so a manifest with a seventh Option node
    ''' raises IndexOutOfRangeException during load, and the load handler's Catch logs it.
    ''' </summary>
    Public usertype(5) As Type
    Public ScormOptions(5) As Object
    ''' <summary>
    ''' Count of Option nodes read from the manifest. It stays 0 until load finishes reading the
    ''' manifest, so every settings loop that runs earlier, such as the one triggered from the
    ''' constructor, does nothing.
    ''' </summary>
    Private nodecnt As Integer
    ''' <summary>
    ''' Set in the Load handler to the startup folder plus "\Publish\". Both the manifest file and
    ''' every option assembly named in it are resolved against this folder.
    ''' </summary>
    Private strManifestPath As String
    ''' <summary>
    ''' Asset folder name last pushed to the option controls. It is empty whenever media assets are
    ''' to stay inside the publish folder.
    ''' </summary>
    Private _mediaAssetsFolder As String
#End Region
#Region "Constructor"
    Public Sub New()
        MyBase.New()
        Try
            Dim flag As Boolean = True
            'This call is required by the Windows Form Designer.
            InitializeComponent()
            'Add any initialization after the InitializeComponent() call.
            Me.Icon = New Drawing.Icon(System.IO.Path.Combine(Utils.LicenseObject.ApplicationInstalledPath, Utils.LicenseObject.AppName & ".ico"))
            ' The skin is applied after the combo items and the radio button states are set, so
            ' the skin is applied to the finished controls.
            Dim skinManager As New REngineSkinsManager.SkinManager(Utils.LicenseObject.AppName)
            skinManager.SkinFolder = Utils.LicenseObject.ApplicationInstalledPath & "\skins\Publish\"
            ' The single-file entry exists only for SFO-compliant interactivities, so item
            ' positions shift between interactivities. This is why every later check compares the
            ' item text rather than the index.
            If GlobalVars.InteractivityInst.SFOCompliant = True Then
                Me.cmbPublishType.Items.Add(Utils.GetString("SFO_Publish"))
            End If
            Me.cmbPublishType.Items.Add(Utils.GetString("MFO_Publish"))
            Me.cmbPublishType.Items.Add(Utils.GetString("Mobile_Publish"))
            If GlobalVars.InteractivityInst.IsHTML5Enabled = True Then
                Me.cmbPublishType.Items.Add(Utils.GetString("HTML5Publish"))
                rbtHTML5Publish.Enabled = True
                ' This also enables the HTML5 radio button on frmPublish's default instance,
                ' keeping the two forms consistent.
                frmPublish.rbt_HTML5.Enabled = True
            End If
            ' When HTML5 is enabled its entry is the last one, so this selects HTML5; otherwise
            ' the first entry is selected. Setting it raises
            ' cmbPublishType_SelectedIndexChanged while nodecnt is still 0 and no option tabs
            ' exist.
            cmbPublishType.SelectedIndex = If(GlobalVars.InteractivityInst.IsHTML5Enabled = True, cmbPublishType.Items.Count - 1, 0)
            chkTracking.Enabled = True
            ' Utils.chkTracking is a second tracking checkbox held in Utils. Throughout this form
            ' the two are enabled, disabled and checked together.
            Utils.chkTracking.Enabled = True
            skinManager.SkinXmlPath = Utils.LicenseObject.ApplicationInstalledPath & "\skins\Publish\Publish.xml"
            skinManager.applySkin(Me)
            skinManager = Nothing
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.New()")
        End Try
    End Sub
#End Region

#Region "Form Load"
    Public Sub frmInteractivityPublisher_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' A request from frmPublish for HTML5 reselects the HTML5 entry, the last one.
            If frmPublish.HTML5Clicked = True Then
                cmbPublishType.SelectedIndex = cmbPublishType.Items.Count - 1
            End If
            ' Must be set before ReadManifestFile runs below, because the manifest path is built
            ' from this folder.
            strManifestPath = Application.StartupPath + "\Publish\"
            hlpContent.HelpNamespace = GlobalVars.ApplicationControllerInst.HelpFile
            Dim ObjectName As String = ""
            ' The constructor always selects an item, so SelectedItem is normally set. If it were
            ' Nothing, ToString would throw and the outer Catch would skip the rest of the load.
            ObjectName = cmbPublishType.SelectedItem.ToString()
            ' LoadAllLabelText clears both path boxes, so it must run before the path is rebuilt a
            ' few lines below.
            LoadAllLabelText()
            ' Asset-folder controls start disabled. Only the multi-file branch below enables them,
            ' because only that output can place media assets in a separate folder.
            ChkMediaAssetSetting.Enabled = False
            lblName.Enabled = False
            txtAssetFolderName.Enabled = False
            If ObjectName.ToLower.Equals(Utils.GetString("SFO_Publish").ToLower) Then
                _PublishFolderName = Utils.GetString("SFO_Publish_Msg")
            ElseIf ObjectName.ToLower.Equals(Utils.GetString("MFO_Publish").ToLower) Then
                _PublishFolderName = Utils.GetString("MFO_Publish_Msg")
                ChkMediaAssetSetting.Enabled = True
                ChkMediaAssetSetting.Checked = False
                lblName.Enabled = True
                txtAssetFolderName.Enabled = True
                btnMediaSettingexpand.Visible = True
                btnMediaSettingexpand.Enabled = True
            End If
            grpPublishType.Height = 105
            ' GetInteractivityPath creates _InteractivityInst if needed and fills
            ' InteractivityFolderPath, which the next two lines read. Without this call, building
            ' the path would use an empty folder or a Nothing instance.
            GetInteractivityPath()
            txtSendtopathDisplay.Text = _InteractivityInst.InteractivityFolderPath + "\Publish\" + _PublishFolderName
            Utils.txtlocation.Text = _InteractivityInst.InteractivityFolderPath + "\Publish\" + _PublishFolderName
            If _InteractivityInst Is Nothing Then
                _InteractivityInst = New REnginePublisher.InteractionModel()
            End If
            Call _InteractivityInst.GetDetails()
            ' GetDetails is called first so that the Tin Can check sees the current
            ' interactivity's details.
            IsTincanEnabled = _InteractivityInst.checkIfTincanEnabled()
            ' ReadManifestFile also shifts the layout according to the manifest's SFO/MFO flags.
            ' If it fails it returns Nothing, Count throws, and the outer Catch ends the load,
            ' leaving no tabs.
            Dim objXmlNodes As XmlNodeList = ReadManifestFile()
            nodecnt = objXmlNodes.Count
            tabcntrl.Height = 190
            tabcntrl.Width = 637
            tabcntrl.Location = New Point(6, 15)
            grpTracking.Controls.Add(tabcntrl)
            ' The tab control stays disabled until tracking is checked in
            ' chkTracking_CheckStateChanged.
            tabcntrl.Enabled = False
            Dim objNode As XmlNode
            Dim strPath(5), strInstance(5) As String
            Dim i As Integer
            ' Each Option node must carry Name (the tab caption), Filename (an assembly in the
            ' manifest folder) and Instance (a full type name inside that assembly). A missing
            ' attribute throws and stops the load at that entry.
            For i = 0 To nodecnt - 1
                objNode = objXmlNodes(i)
                tabpage = New TabPage
                tabpage.BackColor = Color.White
                tabpage.Text = objNode.Attributes("Name").Value
                strPath(i) = strManifestPath + objNode.Attributes("Filename").Value
                strInstance(i) = objNode.Attributes("Instance").Value
                tabcntrl.TabPages.Add(tabpage)
                Dim frmAssem As Assembly
                frmAssem = System.Reflection.Assembly.LoadFrom(strPath(i))
                ' CreateInstance returns Nothing when the type name is not found, and the cast and
                ' Location assignment below then fail. The created object must be a Control,
                ' because it is hosted directly on the tab page.
                ScormOptions(i) = frmAssem.CreateInstance(strInstance(i))
                usertype(i) = frmAssem.GetType(strInstance(i))
                Dim ctrl As Control = ScormOptions(i)
                ctrl.Location = New Point(0, 0)
                tabcntrl.TabPages(i).Controls.Add(ctrl)
                Dim Inetrface As Type
                Dim dlgt As [Delegate]
                Inetrface = usertype(i)
                ' The event is looked up by name, and its delegate type must match
                ' SetPublishPath(Object, String). Otherwise CreateDelegate throws. An option
                ' control can raise it to make the form rebuild the displayed path with a folder
                ' name of its choice.
                Dim EvtInfo As System.Reflection.EventInfo = Inetrface.GetEvent("evtOptionSelected")
                If EvtInfo IsNot Nothing Then
                    dlgt = [Delegate].CreateDelegate(EvtInfo.EventHandlerType, Me, "SetPublishPath")
                    EvtInfo.AddEventHandler(ScormOptions(i), dlgt)
                End If
                Dim iNnterface As Type
                Dim dlgt1 As [Delegate]
                iNnterface = usertype(i)
                Dim EvtInfpre As System.Reflection.EventInfo = iNnterface.GetEvent("ShowPublishPreview")
                If EvtInfpre IsNot Nothing Then
                    ' ShowPublishPreview is bound to the parameterless ShowPreview, so the event's
                    ' delegate type must take no arguments.
                    dlgt1 = [Delegate].CreateDelegate(EvtInfpre.EventHandlerType, Me, "ShowPreview")
                    EvtInfpre.AddEventHandler(ScormOptions(i), dlgt1)
                End If
            Next
            ' The constructor's selection ran while nodecnt was still 0, so no option control
            ' received OptionSelected then. The two branches below repeat that push now that the
            ' controls exist. HTML_Publish overwrites this "SFO" with "HTML5" before its loop
            ' runs.
            _selected = "SFO"
            If ObjectName.ToLower.Equals(Utils.GetString("SFO_Publish").ToLower) Then
                SFO_Publish()
                Dim propInfo As PropertyInfo
                Dim f As Integer
                For f = 0 To nodecnt - 1 'option selected, interactivity path properties
                    ' Every option control must expose OptionSelected and InteractivityPath. A
                    ' missing property leaves GetProperty returning Nothing, and SetValue then
                    ' throws into the outer Catch, skipping the remaining load steps.
                    propInfo = usertype(f).GetProperty("OptionSelected")
                    propInfo.SetValue(ScormOptions(f), _selected, Nothing)
                    Dim InteractivityPath As PropertyInfo
                    InteractivityPath = usertype(f).GetProperty("InteractivityPath")
                    InteractivityPath.SetValue(ScormOptions(f), _InteractivityInst.InteractivityPath, Nothing)
                Next
            End If
            If ObjectName.ToLower.Equals(Utils.GetString("HTML5Publish").ToLower) Then
                HTML_Publish()
                Dim propInfo As PropertyInfo
                Dim f As Integer
                For f = 0 To nodecnt - 1 'option selected, interactivity path properties
                    propInfo = usertype(f).GetProperty("OptionSelected")
                    propInfo.SetValue(ScormOptions(f), _selected, Nothing)
                    Dim InteractivityPath As PropertyInfo
                    InteractivityPath = usertype(f).GetProperty("InteractivityPath")
                    InteractivityPath.SetValue(ScormOptions(f), _InteractivityInst.InteractivityPath, Nothing)
                Next
            End If
            ' Attached once, after all pages have been added, so only later user tab changes reach
            ' TabSelected.
            AddHandler tabcntrl.Selected, AddressOf TabSelected
            chkTracking.Enabled = True
            Utils.chkTracking.Enabled = True
            Try
                ' ScormOptions(0) is an Object, so Name, rbtTincan and rbtScorm12 are resolved by
                ' late binding. This applies only when the first hosted control is the one named
                ' ScormAiccWorker. Any failure here, including an empty slot 0, falls into the
                ' empty Catch and does not end the load.
                If Not ScormOptions Is Nothing AndAlso ScormOptions(0).Name.Equals("ScormAiccWorker") Then
                    If IsTincanEnabled = True Then
                        ScormOptions(0).rbtTincan.Enabled = True
                        ScormOptions(0).rbtTincan.Checked = True
                        Utils.tincanRB.Checked = True
                        ' With Tin Can on, its radio button is checked in both the hosted control
                        ' and the Utils mirror, and SCORM 1.2 stays selectable.
                        Utils.scorm12RB.Enabled = True
                    Else
                        ScormOptions(0).rbtTincan.Enabled = False
                        ScormOptions(0).rbtScorm12.Checked = True
                        Utils.scorm12RB.Checked = True
                        Utils.tincanRB.Enabled = False
                        ' Without Tin Can, the folder name is reset to the single-file name and
                        ' the displayed path is rebuilt to match.
                        _PublishFolderName = Utils.GetString("SFO_Publish_Msg")
                        txtSendtopathDisplay.Text = _InteractivityInst.InteractivityFolderPath + "\Publish\" + _PublishFolderName
                        Utils.txtlocation.Text = _InteractivityInst.InteractivityFolderPath + "\Publish\" + _PublishFolderName
                    End If
                End If
            Catch ex As Exception

            End Try
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.frmInteractivityPublisher_Load")
        End Try
    End Sub

    ''' <summary>
    ''' Expands the asset-folder panel. btnMediaSetting (collapse) and btnMediaSettingexpand
    ''' (expand) swap visibility, so only one of them can be clicked at a time. Each expand adds the
    ''' SetControlPosition(True) offsets, which the collapse removes.
    ''' </summary>
    Private Sub btnMediaSettingexpand_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMediaSettingexpand.Click
        Try
            Me.btnMediaSetting.Visible = True
            Me.btnMediaSettingexpand.Visible = False
            txtAssetFolderName.Visible = True
            lblName.Visible = True
            ChkMediaAssetSetting.Visible = True
            ' The shift must pair with the SetControlPosition(False) in btnMediaSetting_Click.
            ' Repeated expands without a collapse would keep pushing the lower controls down.
            SetControlPosition(True)
            Dim skinManager As New REngineSkinsManager.SkinManager(Utils.LicenseObject.AppName)
            skinManager.SkinFolder = Utils.LicenseObject.ApplicationInstalledPath & "\skins\Publish\"
            skinManager.SkinXmlPath = Utils.LicenseObject.ApplicationInstalledPath & "\skins\Publish\Publish.xml"
            ' The skin is reapplied after the layout change so that the newly shown controls get
            ' skinned.
            skinManager.applySkin(Me)
            skinManager = Nothing
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.btnMediaSettingexpand_Click")
        End Try
    End Sub

    Private Sub btnMediaSetting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMediaSetting.Click
        Try
            Me.btnMediaSetting.Visible = False
            Me.btnMediaSettingexpand.Visible = True
            txtAssetFolderName.Visible = False
            lblName.Visible = False
            ' The checkbox is cleared before it is hidden, so a hidden option cannot stay in
            ' effect. Its CheckedChanged handler then pushes "assets in publish folder" to every
            ' option control.
            ChkMediaAssetSetting.Checked = False
            ChkMediaAssetSetting.Visible = False
            SetControlPosition(False)
            Dim skinManager As New REngineSkinsManager.SkinManager(Utils.LicenseObject.AppName)
            skinManager.SkinFolder = Utils.LicenseObject.ApplicationInstalledPath & "\skins\Publish\"
            skinManager.SkinXmlPath = Utils.LicenseObject.ApplicationInstalledPath & "\skins\Publish\Publish.xml"
            skinManager.applySkin(Me)
            skinManager = Nothing
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.btnMediaSetting_Click")
        End Try
    End Sub

#End Region

#Region "cmdPublish Click.."
    ''' <summary>
    ''' The publish sequence runs in this order: refresh the model's license flags and details, then
    ''' take the HTML5 path if its radio button is checked, otherwise branch on the combo text.
    ''' After a successful publish the user may open a preview, and then the form closes. Every Exit
    ''' Sub leaves the form open, and the Finally block restores the cursor on all paths.
    ''' </summary>
    Public Sub cmdPublish_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPublish.Click
        Try
            Dim strPath As String = String.Empty
            Dim strName As String = String.Empty

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Dim strFolderPath As String
            Dim strText As String
            Dim result As DialogResult
            strName = cmbPublishType.SelectedItem.ToString()

            ' The license object is stored in a field because PublishAsHTML5 reads its PackList
            ' later in this same call.
            lObjLicense = Utils.GetSingletonLicenseObject
            If lObjLicense.Mode = "NFR" Then
                _InteractivityInst.IsNFR = True
            Else
                _InteractivityInst.IsNFR = False
            End If
            ' GetDetails runs after IsNFR is set and before the custom size and pack flags are
            ' copied, so those values are not overwritten by the refresh.
            _InteractivityInst.GetDetails()
            _InteractivityInst.CustomizedWidth = Utils.CustomizedWidth
            _InteractivityInst.CustomizedHeight = Utils.CustomizedHeight

            ' For the pack name tested here, activation depends on whether any of the three packs
            ' listed on the next lines is non-activated. For every other pack, it depends only on
            ' whether the current pack name appears in NonActivatedPacks.
            If Utils.packName.ToString.ToLower = "it pack" Then
                If lObjLicense.NonActivatedPacks.Contains("Raptivity Essential Pack") _
                Or lObjLicense.NonActivatedPacks.Contains("Raptivity HTML5 Starter Pack") Or lObjLicense.NonActivatedPacks.Contains("Raptivity Zest Software") Then
                    _InteractivityInst.isPackActivated = False
                Else
                    _InteractivityInst.isPackActivated = True
                End If
            Else
                If lObjLicense.NonActivatedPacks.Contains(Utils.packName) Then
                    _InteractivityInst.isPackActivated = False
                Else
                    _InteractivityInst.isPackActivated = True
                End If
            End If

            _InteractivityInst.ChangeTypeInSmallXml()
            ' The HTML5 radio button takes precedence over the combo box. The form closes after
            ' PublishAsHTML5 returns, even if that method stopped early at a prompt or a version
            ' check.
            If rbtHTML5Publish.Checked = True Then
                PublishAsHTML5()
                Me.Close()
                Exit Sub
            End If
            strName = cmbPublishType.SelectedItem.ToString()
            _InteractivityInst.IsPublishAsAS3 = rbtAS3Publish.Checked
            If strName.ToLower.Equals(Utils.GetString("SFO_Publish").ToLower) Then
                Call PublishSFO()
            ElseIf strName.ToLower.Equals(Utils.GetString("MFO_Publish").ToLower) Then
                ' The folder name is stored with a leading backslash, so "\Publish" plus this
                ' value gives the same text as the displayed default path. For example, C:\Work
                ' and name X give C:\Work\Publish\X.
                _InteractivityInst.PublishFolderName = "\" & Utils.GetString("MFO_Publish_Msg")
                If ChkMediaAssetSetting.Checked = True Then
                    ' Comparing a String to Nothing in VB treats Nothing as "", so a blank or
                    ' whitespace-only folder name fails this test and the user must type a name.
                    If Trim(txtAssetFolderName.Text) <> Nothing Then
                        _InteractivityInst.AssetsFolderName = txtAssetFolderName.Text
                        _InteractivityInst.IsMediaAssetsInPublishFolder = False
                    Else
                        MsgBox(Utils.GetString("BlankFolder_ErrorMessage"), MsgBoxStyle.Information, Utils.INIManager.ApplicationName)
                        txtAssetFolderName.Text = ""
                        txtAssetFolderName.Focus()
                        Exit Sub
                    End If
                Else
                    _InteractivityInst.AssetsFolderName = ""
                    _InteractivityInst.IsMediaAssetsInPublishFolder = True
                End If
                strPath = _InteractivityInst.InteractivityFolderPath + "\Publish" + _InteractivityInst.PublishFolderName
                ' A case-insensitive match means the user kept the default location, and
                ' PublishedOutput is not set here. Any other text is treated as a chosen base
                ' folder, and the output goes to its Publish subfolder, which is recorded in
                ' PublishedOutput.
                If strPath.ToLower.Equals(Me.txtSendtopathDisplay.Text.ToLower) Then
                    If System.IO.Directory.Exists(_InteractivityInst.InteractivityFolderPath + "\Publish\" + _InteractivityInst.PublishFolderName) Then
                        strFolderPath = _InteractivityInst.PublishFolderName.Replace("\", "")
                        strText = Utils.GetString("OverWrite_Message_PartI") + strFolderPath + Utils.GetString("OverWrite_Message_PartII")
                        result = MessageBox.Show(strText, Utils.GetString("Everest"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        ' Answering No keeps the form open without publishing. The Finally block
                        ' still resets the cursor.
                        If result = DialogResult.No Then Exit Sub
                    End If
                Else
                    If System.IO.Directory.Exists(Me.txtSendtopathDisplay.Text + "\Publish\" + _InteractivityInst.PublishFolderName) Then
                        strFolderPath = _InteractivityInst.PublishFolderName.Replace("\", "")
                        strText = Utils.GetString("OverWrite_Message_PartI") + strFolderPath + Utils.GetString("OverWrite_Message_PartII")
                        result = MessageBox.Show(strText, Utils.GetString("Everest"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If result = DialogResult.No Then Exit Sub
                    End If
                    _InteractivityInst.PublishedOutput = txtSendtopathDisplay.Text + "\Publish\" + _InteractivityInst.PublishFolderName
                End If
                ' A not-for-resale license requires explicit confirmation before publishing.
                ' Declining exits with lbPublishIM unchanged.
                If _InteractivityInst.IsNFR = True Then
                    If MsgBox(Utils.GetString("NFR_Publish"), MsgBoxStyle.Question + MsgBoxStyle.YesNo, Utils.GetString("Everest")) = MsgBoxResult.Yes Then
                        lbPublishIM = _InteractivityInst.MFOPublish
                    Else
                        Exit Sub
                    End If
                Else
                    lbPublishIM = _InteractivityInst.MFOPublish

                End If
            ElseIf strName.ToLower.Equals(Utils.GetString("Mobile_Publish").ToLower) Then
                ' Mobile output reuses the single-file publish and then writes an HTML page for
                ' the output. PublishHTMLFile picks the same folder by the same default-path
                ' comparison.
                Call PublishSFO()
                Call PublishHTMLFile()
            End If
            ' IsNothing is checked before Trim, so a Nothing output path is rejected and never
            ' trimmed. The preview is offered only when the publish reported success and an output
            ' folder is known.
            If lbPublishIM = True AndAlso _
            IsNothing(_InteractivityInst.PublishedOutput) = False _
            AndAlso Trim(_InteractivityInst.PublishedOutput) <> "" Then
                ' The style value 36 combines the Yes/No buttons (4) with the question icon (32).
                If MsgBox(Utils.GetString("Publish_complete_message"), 36, Utils.GetString("Everest")) = MsgBoxResult.Yes Then
                    Dim objPubPreview As New PublishHandlerView
                    objPubPreview.FilePath = _InteractivityInst.PublishedOutput
                    ' The single-file and mobile outputs are both produced by SFOPublish, so both
                    ' are previewed in single-file mode.
                    If strName.ToLower.Equals(Utils.GetString("SFO_Publish").ToLower) _
                     Or strName.ToLower.Equals(Utils.GetString("Mobile_Publish").ToLower) Then
                        objPubPreview.IsToPublishWithSFO = True
                    End If
                    ' The preview window uses the model's Width and Height, which GetDetails
                    ' refreshed earlier in this call.
                    objPubPreview.PreviewHeight = _InteractivityInst.Height
                    objPubPreview.PreviewWidth = _InteractivityInst.Width
                    objPubPreview.Load()
                    objPubPreview.Show()
                End If
            End If
            Me.Close()
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.cmdPublish_Click")
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Arrow
        End Try
    End Sub
    ''' <summary>
    ''' Single-file publish, shared by the single-file and mobile choices. The folder name comes
    ''' from the combo text, and the overwrite check and PublishedOutput rule are the same as for
    ''' the multi-file branch of cmdPublish_Click. If the combo text matches neither choice,
    ''' PublishFolderName keeps whatever value it held before.
    ''' </summary>
    Private Sub PublishSFO()
        Dim strPath As String = String.Empty
        Dim strName As String = String.Empty

        Dim strFolderPath As String
        Dim strText As String
        Dim result As DialogResult
        Try
            strName = cmbPublishType.SelectedItem.ToString()
            If strName.ToLower.Equals(Utils.GetString("SFO_Publish").ToLower) Then
                _InteractivityInst.PublishFolderName = "\" & Utils.GetString("SFO_Publish_Msg")
            ElseIf strName.ToLower.Equals(Utils.GetString("Mobile_Publish").ToLower) Then
                _InteractivityInst.PublishFolderName = "\" & Utils.GetString("Mobile_Publish_Msg")
            End If
            strPath = _InteractivityInst.InteractivityFolderPath + "\Publish" + _InteractivityInst.PublishFolderName
            ' For the default location only the existing-folder prompt applies. For a custom
            ' location, PublishedOutput is also set so that cmdPublish_Click can offer the preview
            ' of that folder.
            If strPath.ToLower.Equals(Me.txtSendtopathDisplay.Text.ToLower) Then
                If System.IO.Directory.Exists(_InteractivityInst.InteractivityFolderPath + "\Publish\" + _InteractivityInst.PublishFolderName) Then
                    strFolderPath = _InteractivityInst.PublishFolderName.Replace("\", "")
                    strText = Utils.GetString("OverWrite_Message_PartI") + strFolderPath + Utils.GetString("OverWrite_Message_PartII")
                    result = MessageBox.Show(strText, Utils.GetString("Everest"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If result = DialogResult.No Then Exit Sub
                End If
            Else
                If System.IO.Directory.Exists(Me.txtSendtopathDisplay.Text + "\Publish\" + _InteractivityInst.PublishFolderName) Then
                    strFolderPath = _InteractivityInst.PublishFolderName.Replace("\", "")
                    strText = Utils.GetString("OverWrite_Message_PartI") + strFolderPath + Utils.GetString("OverWrite_Message_PartII")
                    result = MessageBox.Show(strText, Utils.GetString("Everest"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If result = DialogResult.No Then Exit Sub
                End If
                _InteractivityInst.PublishedOutput = txtSendtopathDisplay.Text + "\Publish\" + _InteractivityInst.PublishFolderName
            End If

            If _InteractivityInst.IsNFR = True Then
                Dim strMsg As String = Utils.GetString("NFR_Publish")
                If MsgBox(strMsg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, Utils.INIManager.ApplicationName) = MsgBoxResult.Yes Then
                    ' SFOPublish receives the application name from the INI manager. Its Boolean
                    ' result becomes lbPublishIM, which cmdPublish_Click reads after this method
                    ' returns.
                    lbPublishIM = _InteractivityInst.SFOPublish(Utils.INIManager.ApplicationName)
                Else
                    Exit Sub
                End If
            Else
                lbPublishIM = _InteractivityInst.SFOPublish(Utils.INIManager.ApplicationName)
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.PublishSFO")
        End Try

    End Sub
#End Region

#Region "cmdCancel click"
#End Region
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.cmdCancel_Click")
        End Try
    End Sub
    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        Try
            ' The keyword is set before ShowHelp is called, and both use the same topic page in
            ' the help file assigned during load.
            Call hlpContent.SetHelpKeyword(Me, "Publish Interactivity.htm")
            Call Help.ShowHelp(Me, hlpContent.HelpNamespace, HelpNavigator.Topic, "Publish Interactivity.htm")
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.cmdHelp_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Bound by name to each option control's ShowPublishPreview event. The preview itself is
    ''' delegated to the explorer view held in GlobalVars.
    ''' </summary>
    Private Sub ShowPreview()
        Try
            GlobalVars.InteractivityExplorerViewInst.Preview()
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.ShowPreview")
        End Try
    End Sub
    ''' <summary>
    ''' Moves the controls below the asset-folder panel. Expanding adds 47 pixels to the
    ''' publish-type group, the tracking checkbox and the tracking group, 21 to the send-to label
    ''' and 18 to the send-to box and browse button, and collapsing subtracts the same amounts.
    ''' Calls must alternate, or the layout drifts by these steps. The function returns Nothing.
    ''' </summary>
    Public Function SetControlPosition(ByVal bExpand As Boolean)
        Try
            Dim intExpand As Integer = 18
            Dim i As Integer
            If bExpand = True Then
                i = 47
            Else
                i = -47
            End If
            grpPublishType.Height = grpPublishType.Height + i
            chkTracking.Top = chkTracking.Top + i
            grpTracking.Top = grpTracking.Top + i
            If bExpand = True Then
                lblSendto.Top = lblSendto.Top + (intExpand + 3)
                txtSendtopathDisplay.Top = txtSendtopathDisplay.Top + intExpand
                btnSelectSedtopath.Top = btnSelectSedtopath.Top + intExpand
            Else
                lblSendto.Top = lblSendto.Top - (intExpand + 3)
                txtSendtopathDisplay.Top = txtSendtopathDisplay.Top - intExpand
                btnSelectSedtopath.Top = btnSelectSedtopath.Top - intExpand
            End If
            Exit Function

        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.SetControlPosition")
        End Try
    End Function
    ''' <summary>
    ''' Puts localized text on every label and resets the form's transient state: the send-to flag
    ''' is cleared, both path boxes are emptied, and the asset-folder box gets the default folder
    ''' name.
    ''' </summary>
    Private Sub LoadAllLabelText()
        Dim location As New Point
        Try
            _SettingFlag = False
            txtSendtopathDisplay.Text = ""
            Utils.txtlocation.Text = ""
            lblName.Text = Utils.GetString("AssetFolder_label")
            ChkMediaAssetSetting.Text = Utils.GetString("AssetsOption2_label")
            txtAssetFolderName.Text = Utils.GetString("DefaultAssetFolder")
            txtSendtopathDisplay.Text = ""
            Utils.txtlocation.Text = ""
            lblSendto.Text = Utils.GetString("Sendto_label")
            chkTracking.Text = Utils.GetString("Publish_with_tracking")
            lblNote.Text = Utils.GetString("PublishNote")
            lblPublishType.Text = Utils.GetString("SelectOutput")
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.LoadAllLabelText")
        End Try
    End Sub

    ''' <summary>
    ''' Derives the interactivity's folder by cutting the last backslash-separated segment from its
    ''' full path. For example, C:\Work\Item\a.dat splits into a last segment "a.dat" of 5
    ''' characters, the Substring keeps "C:\Work\Item\", and Remove drops the trailing backslash to
    ''' give C:\Work\Item. The function returns Nothing.
    ''' </summary>
    Private Function GetInteractivityPath() As String
        Try
            Dim strFullPath As String
            Dim strFolderPath As String
            Dim strArray() As String
            If _InteractivityInst Is Nothing Then
                _InteractivityInst = New REnginePublisher.InteractionModel()
            End If
            ' The INI manager is handed over before any path is copied, so the model has it for
            ' later publish calls.
            Call _InteractivityInst.SetINIManager(Utils.LicenseObject.INIManager)
            strFullPath = GlobalVars.InteractivityInst.InteractivityPath
            _InteractivityInst.InteractivityPath = GlobalVars.InteractivityInst.InteractivityPath
            strArray = strFullPath.Split("\"c)
            ' A path with no backslash leaves an empty string here, and the Remove on the next
            ' line then throws. The exception is logged and InteractivityFolderPath keeps its
            ' previous value.
            strFolderPath = strFullPath.Substring(0, strFullPath.Length - strArray(strArray.Length - 1).Length)
            strFolderPath = strFolderPath.Remove(strFolderPath.Length - 1, 1)
            _InteractivityInst.InteractivityFolderPath = strFolderPath
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.GetInteractivityPath")
        End Try
    End Function
    ''' <summary>
    ''' Returns every Option node of the decrypted manifest, wherever it sits, and adjusts the
    ''' layout from the PublishOptions element's SFO and MFO attributes. The comparison is
    ''' case-insensitive and only "true" counts as enabled. On any failure the function returns
    ''' Nothing, which the callers do not check before reading Count.
    ''' </summary>
    Private Function ReadManifestFile() As XmlNodeList
        Dim strMessage As String = String.Empty
        Try
            Dim xmlDoc As New XmlDocument
            Dim strCategoryContent As String
            _objEncDecLayer = New FusionCryptoLayer.FusionCryptography

            Dim objCategoriesNodes As XmlNodeList
            ' The manifest file name is itself a localized string, joined to strManifestPath, so
            ' the Load handler must set strManifestPath before this call.
            strCategoryContent = _objEncDecLayer.DecryptCategories(strManifestPath + Utils.GetString("PublishManifestFile"))
            xmlDoc.LoadXml(strCategoryContent)
            objCategoriesNodes = xmlDoc.DocumentElement.SelectNodes("//Option")
            ' The PublishOptions element must exist and carry both SFO and MFO attributes.
            ' Otherwise this throws and the function returns Nothing.
            Dim OptionNode As XmlNode = xmlDoc.DocumentElement.SelectSingleNode("//PublishOptions")
            Dim SFO As String = OptionNode.Attributes("SFO").Value
            Dim MFO As String = OptionNode.Attributes("MFO").Value
            ' When single-file output is not enabled, the asset toggle buttons move to (270, 24),
            ' the asset controls move up 34 pixels, and SetControlPositions lifts everything below
            ' by another 34.
            If SFO.ToLower = "true" Then
            Else
                btnMediaSettingexpand.Visible = True
                btnMediaSetting.Visible = True
                btnMediaSetting.Location = New Point(270, 24)
                btnMediaSettingexpand.Location = New Point(270, 24)
                ChkMediaAssetSetting.Location = New Point(ChkMediaAssetSetting.Location.X, ChkMediaAssetSetting.Location.Y - 34)
                lblName.Location = New Point(lblName.Location.X, lblName.Location.Y - 34)
                txtAssetFolderName.Location = New Point(txtAssetFolderName.Location.X, txtAssetFolderName.Location.Y - 34)
                SetControlPositions()

            End If
            ' When multi-file output is not enabled, the asset toggle buttons are hidden and the
            ' lower controls move up another 34 pixels. With both flags off, the total lift is 68
            ' pixels and the form is 68 pixels shorter.
            If MFO.ToLower = "true" Then

            Else
                btnMediaSettingexpand.Visible = False
                btnMediaSetting.Visible = False
                SetControlPositions()
            End If
            Return objCategoriesNodes
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.ReadManifestFile")
        End Try
    End Function
    ''' <summary>
    ''' Lifts every control below the publish-type area by 34 pixels and shrinks the form by the
    ''' same amount. The shift is cumulative, so each call repeats it and two calls give a 68-pixel
    ''' lift.
    ''' </summary>
    Private Sub SetControlPositions()
        Try
            chkTracking.Location = New Point(chkTracking.Location.X, chkTracking.Location.Y - 34)
            grpTracking.Location = New Point(grpTracking.Location.X, grpTracking.Location.Y - 34)
            lblSendto.Location = New Point(lblSendto.Location.X, lblSendto.Location.Y - 34)
            txtSendtopathDisplay.Location = New Point(txtSendtopathDisplay.Location.X, txtSendtopathDisplay.Location.Y - 34)
            btnSelectSedtopath.Location = New Point(btnSelectSedtopath.Location.X, btnSelectSedtopath.Location.Y - 34)
            cmdPublish.Location = New Point(cmdPublish.Location.X, cmdPublish.Location.Y - 34)
            cmdHelp.Location = New Point(cmdHelp.Location.X, cmdHelp.Location.Y - 34)
            cmdCancel.Location = New Point(cmdCancel.Location.X, cmdCancel.Location.Y - 34)
            Me.Height = Me.Height - 34
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.SetControlPositions")
        End Try
    End Sub
    ''' <summary>
    ''' Reacts to tab changes by comparing the page caption with localized tab names. The literal
    ''' "Tracking" also counts as the SCORM/AICC tab. Every branch except the LMS one shows the
    ''' send-to controls. The SCORM/AICC, script-tracking and Blackboard branches reset the folder
    ''' name and rebuild the displayed path through SetPublishPath.
    ''' </summary>
    Private Sub TabSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs)
        Try
            If e.TabPage.Text = Utils.GetString("SCORMAICC_TabName") Or e.TabPage.Text.Equals("Tracking") Then
                'Scorm/AICC tab have been selected, show sendtopath textbox, 
                'call scorm/AICC function which sets the publish path
                txtSendtopathDisplay.Visible = True
                lblSendto.Visible = True
                btnSelectSedtopath.Visible = True
                If IsTincanEnabled = True Then
                    _PublishFolderName = Utils.GetString("Tincan_Publish")
                Else
                    _PublishFolderName = Utils.GetString("SCORM1_2_Publish")
                End If
                Try
                    ' The same late-bound radio update as in the Load handler, without touching
                    ' the Utils mirrors. Failures are ignored so that the path update below still
                    ' runs.
                    If Not ScormOptions Is Nothing AndAlso ScormOptions(0).Name.Equals("ScormAiccWorker") Then
                        If IsTincanEnabled = True Then
                            ScormOptions(0).rbtTincan.Enabled = True
                            ScormOptions(0).rbtTincan.Checked = True
                        Else
                            ScormOptions(0).rbtTincan.Enabled = False
                            ScormOptions(0).rbtScorm12.Checked = True
                        End If
                    End If
                Catch ex As Exception

                End Try
                SetPublishPath(sender, _PublishFolderName)
            ElseIf e.TabPage.Text = Utils.GetString("ScriptFlash_TabName") Then
                txtSendtopathDisplay.Visible = True
                lblSendto.Visible = True
                btnSelectSedtopath.Visible = True
                _PublishFolderName = Utils.GetString("Tracking_HTML_Publish")
                SetPublishPath(sender, _PublishFolderName)
            ElseIf e.TabPage.Text = Utils.GetString("LMS_TabName") Then
                'Moodle have been selected, hide sendtopath textbox
                txtSendtopathDisplay.Visible = False
                lblSendto.Visible = False
                btnSelectSedtopath.Visible = False
            ElseIf e.TabPage.Text = Utils.GetString("BBLMS_TabName") Then
                'blackboard have been selected, show sendtopath textbox,
                'and set the publish path
                txtSendtopathDisplay.Visible = True
                lblSendto.Visible = True
                btnSelectSedtopath.Visible = True
                _PublishFolderName = Utils.GetString("LMS_Publish")
                SetPublishPath(sender, _PublishFolderName)
            Else
                txtSendtopathDisplay.Visible = True
                lblSendto.Visible = True
                btnSelectSedtopath.Visible = True
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.TabSelected")
        End Try
    End Sub
    ''' <summary>
    ''' Also the target of every option control's evtOptionSelected event, so its parameters must
    ''' match that event's signature. The sender is not used. Because GetInteractivityPath reloads
    ''' InteractivityFolderPath from GlobalVars, the rebuilt path always starts from the
    ''' interactivity's own folder, even after btnSelectSedtopath_Click stored a browsed folder
    ''' there.
    ''' </summary>
    Private Sub SetPublishPath(ByVal sender As Object, ByVal publishFolderName As String)
        'Sets the path and displays it in the send-to textbox
        Try
            GetInteractivityPath()
            txtSendtopathDisplay.Text = _InteractivityInst.InteractivityFolderPath + "\Publish\" + publishFolderName
            Utils.txtlocation.Text = _InteractivityInst.InteractivityFolderPath + "\Publish\" + publishFolderName
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.SetPublishPath")
        End Try
    End Sub

    ''' <summary>
    ''' Switches the form between tracked and untracked publishing. With either checkbox checked,
    ''' the option tabs are enabled, the Publish button is hidden and the path moves to the tracking
    ''' folder. When the branch is not taken, the form returns to the first tab, shows Publish again
    ''' and restores the folder name for the selected output type.
    ''' </summary>
    Public Sub chkTracking_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkTracking.CheckStateChanged
        Dim strName As String = String.Empty
        Try
            ' The tracking group follows only this form's checkbox, while the branch below also
            ' accepts the Utils mirror.
            grpTracking.Enabled = chkTracking.Checked
            If chkTracking.Checked Or Utils.chkTracking.Checked Then
                tabcntrl.Enabled = True
                ' While tracking is on, cmdPublish is hidden, so cmdPublish_Click cannot run until
                ' tracking is turned off again.
                cmdPublish.Visible = False
                If IsTincanEnabled = True Then
                    _PublishFolderName = Utils.GetString("Tincan_Publish")
                Else
                    _PublishFolderName = Utils.GetString("SCORM1_2_Publish")
                End If
                Try
                    If Not ScormOptions Is Nothing AndAlso ScormOptions(0).Name.Equals("ScormAiccWorker") Then
                        If IsTincanEnabled = True Then
                            ScormOptions(0).rbtTincan.Enabled = True
                            ScormOptions(0).rbtTincan.Checked = True
                            Utils.tincanRB.Checked = True
                            Utils.tincanRB.Enabled = True

                        Else
                            ScormOptions(0).rbtTincan.Enabled = False
                            ScormOptions(0).rbtScorm12.Checked = True
                            Utils.scorm12RB.Checked = True
                            Utils.tincanRB.Enabled = False
                        End If
                    End If
                Catch ex As Exception

                End Try


                SetPublishPath(sender, _PublishFolderName)
                Try
                    If chkTracking.Checked = True Or Utils.chkTracking.Checked Then
                        Dim prop As PropertyInfo = Nothing
                        ' Pushes the AS3 choice to every option control. A control without
                        ' IsPublishAsAS3 makes SetValue throw, and the empty Catch then skips the
                        ' remaining controls.
                        For i = 0 To nodecnt - 1
                            prop = usertype(i).GetProperty("IsPublishAsAS3")
                            prop.SetValue(ScormOptions(i), rbtAS3Publish.Checked, Nothing)

                        Next
                    End If
                Catch ex As Exception

                End Try
                Exit Sub
            End If
            ' The first tab is reselected before the control is disabled, so re-enabling tracking
            ' later starts on the first option page.
            tabcntrl.SelectedIndex = 0
            tabcntrl.Enabled = False
            cmdPublish.Visible = True
            ' HTML5 has its own folder name whatever the combo says. Otherwise the name follows
            ' the combo text, and an unmatched text leaves _PublishFolderName as it was.
            If rbtHTML5Publish.Checked = True Then
                _PublishFolderName = Utils.GetString("HTML5PublishFolder")
            Else
                strName = cmbPublishType.SelectedItem.ToString()
                If strName.ToLower.Equals(Utils.GetString("SFO_Publish").ToLower) Then
                    _PublishFolderName = Utils.GetString("SFO_Publish_Msg")
                ElseIf strName.ToLower.Equals(Utils.GetString("MFO_Publish").ToLower) Then
                    _PublishFolderName = Utils.GetString("MFO_Publish_Msg")
                ElseIf strName.ToLower.Equals(Utils.GetString("Mobile_Publish").ToLower) Then
                    _PublishFolderName = Utils.GetString("Mobile_Publish_Msg")
                End If
            End If
            SetPublishPath(sender, _PublishFolderName)

        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.chkTracking_CheckStateChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Pushes the asset-folder choice to every option control. When checked, assets go to the
    ''' folder named in the textbox, with IsMediaAssetsInPublishFolder False. When unchecked, the
    ''' name is empty and the flag is True. txtAssetFolderName_Leave repeats the same push so that
    ''' edits made after checking the box also reach the controls.
    ''' </summary>
    Private Sub ChkMediaAssetSetting_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkMediaAssetSetting.CheckedChanged
        Try
            If _InteractivityInst Is Nothing Then
                _InteractivityInst = New REnginePublisher.InteractionModel()
            End If
            If ChkMediaAssetSetting.Checked = True Then
                ' Only the checked case updates the model's AssetsFolderName here.
                ' cmdPublish_Click sets it again from the textbox at publish time.
                _InteractivityInst.AssetsFolderName = txtAssetFolderName.Text
                _mediaAssetsFolder = txtAssetFolderName.Text
                Dim prop As PropertyInfo
                For i = 0 To nodecnt - 1
                    prop = usertype(i).GetProperty("IsMediaAssetsInPublishFolder")
                    prop.SetValue(ScormOptions(i), False, Nothing)
                    Dim path As PropertyInfo
                    path = usertype(i).GetProperty("AssetsFolderName")
                    path.SetValue(ScormOptions(i), _mediaAssetsFolder, Nothing)
                Next
            Else
                _mediaAssetsFolder = ""
                Dim prop As PropertyInfo
                For i = 0 To nodecnt - 1
                    prop = usertype(i).GetProperty("IsMediaAssetsInPublishFolder")
                    prop.SetValue(ScormOptions(i), True, Nothing)
                    Dim path As PropertyInfo
                    path = usertype(i).GetProperty("AssetsFolderName")
                    path.SetValue(ScormOptions(i), _mediaAssetsFolder, Nothing)
                Next
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.ChkMediaAssetSetting_CheckedChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Lets the user pick a base folder for the output. The chosen folder replaces the text in the
    ''' send-to box and the model's InteractivityFolderPath, and each option control receives it as
    ''' PublishPath. Cancelling the dialog leaves everything unchanged.
    ''' </summary>
    Public Sub btnSelectSedtopath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectSedtopath.Click
        Dim objBrowseSendTo As FolderBrowserDialog
        Try
            objBrowseSendTo = New FolderBrowserDialog()
            objBrowseSendTo.Description = Utils.GetString("SelectPath")
            If objBrowseSendTo.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.txtSendtopathDisplay.Text = objBrowseSendTo.SelectedPath
                _InteractivityInst.InteractivityFolderPath = txtSendtopathDisplay.Text
                'Set Publish path on the next tab is selected
                For i = 0 To tabcntrl.TabCount - 1
                    Dim path As PropertyInfo
                    path = usertype(i).GetProperty("PublishPath")
                    path.SetValue(ScormOptions(i), txtSendtopathDisplay.Text, Nothing)
                Next
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.btnSelectSedtopath_Click")
        Finally
            objBrowseSendTo = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Accepts only digits, ASCII letters, space, hyphen, underscore, Enter and Backspace; every
    ''' other key is swallowed. Keys.Space, Keys.Enter and Keys.Back have the values 32, 13 and 8,
    ''' which are the same as those characters' codes. Only typed keys are filtered; text placed in
    ''' the box by code is not.
    ''' </summary>
    Private Sub txtAssetFolderName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAssetFolderName.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If KeyAscii >= Asc("0") AndAlso KeyAscii <= Asc("9") Then
            e.Handled = False
        ElseIf KeyAscii >= Asc("A") AndAlso KeyAscii <= Asc("Z") Then
            e.Handled = False
        ElseIf KeyAscii >= Asc("a") AndAlso KeyAscii <= Asc("z") Then
            e.Handled = False
        ElseIf KeyAscii = Keys.Space Then
            e.Handled = False
        ElseIf KeyAscii = Keys.Enter Then
            e.Handled = False
        ElseIf KeyAscii = Keys.Back Then
            e.Handled = False
        ElseIf KeyAscii = Asc("-") Then
            e.Handled = False
        ElseIf KeyAscii = Asc("_") Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub txtAssetFolderName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAssetFolderName.Leave
        Try
            If _InteractivityInst Is Nothing Then
                _InteractivityInst = New REnginePublisher.InteractionModel()
            End If
            If ChkMediaAssetSetting.Checked = True Then
                _InteractivityInst.AssetsFolderName = txtAssetFolderName.Text
                _mediaAssetsFolder = txtAssetFolderName.Text
                Dim prop As PropertyInfo
                For i = 0 To nodecnt - 1
                    prop = usertype(i).GetProperty("IsMediaAssetsInPublishFolder")
                    prop.SetValue(ScormOptions(i), False, Nothing)
                    Dim path As PropertyInfo
                    path = usertype(i).GetProperty("AssetsFolderName")
                    path.SetValue(ScormOptions(i), _mediaAssetsFolder, Nothing)
                Next
            Else
                _mediaAssetsFolder = ""
                Dim prop As PropertyInfo
                For i = 0 To nodecnt - 1
                    prop = usertype(i).GetProperty("IsMediaAssetsInPublishFolder")
                    prop.SetValue(ScormOptions(i), True, Nothing)
                    Dim path As PropertyInfo
                    path = usertype(i).GetProperty("AssetsFolderName")
                    path.SetValue(ScormOptions(i), _mediaAssetsFolder, Nothing)
                Next
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.txtAssetFolderName_Leave")
        End Try
    End Sub
    Private Sub rbtMobilePublish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtMobilePublish.Click
    End Sub
    ''' <summary>
    ''' Writes &lt;InteractivityName&gt;.html next to the mobile output. If the send-to box still
    ''' holds the default path (compared case-insensitively), the file goes there. Otherwise it goes
    ''' into the publish folder name under the Publish subfolder of the chosen folder.
    ''' </summary>
    Private Sub PublishHTMLFile()

        Dim oFile As Object
        Dim newLine As String = String.Empty
        Dim strPath As String
        If StrComp((_InteractivityInst.InteractivityFolderPath &
                   "\Publish" & _InteractivityInst.PublishFolderName), txtSendtopathDisplay.Text, vbTextCompare) = 0 Then
            strPath = txtSendtopathDisplay.Text
        Else
            strPath = txtSendtopathDisplay.Text & "\Publish\" & _InteractivityInst.PublishFolderName
        End If
        Dim oFso As Object
        ' The file is written through the late-bound COM Scripting.FileSystemObject.
        ' CreateTextFile with both flags True replaces an existing file and writes it as Unicode.
        oFso = CreateObject("Scripting.FileSystemObject")
        If Not oFso Is Nothing Then
            oFile = oFso.CreateTextFile(strPath & "\" _
                & _InteractivityInst.InteractivityName & ".html", True, True)
            If Not oFile Is Nothing Then
                ' The empty view mode selects GetHTMLCode's non-preview page, and the False
                ' compliance flag adds transparent window mode to the embedded movie.
                newLine = Me.GetHTMLCode(_InteractivityInst.AssetsFolderName, "", False)
                oFile.WriteLine(newLine)
                oFile.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds an HTML page that embeds the interactivity's .swf through an OBJECT tag with an EMBED
    ''' fallback. viewMode "Preview" produces a page that starts at BODY and loads the movie from
    ''' ../Activities/. Any other value produces a full page with a viewport meta tag and a title,
    ''' loading from lassetsPath. pbComplianceFlag True leaves out the transparent window mode. On
    ''' an exception the function returns Nothing.
    ''' </summary>
    Private Function GetHTMLCode(ByVal lassetsPath As String, ByVal viewMode As String, ByVal pbComplianceFlag As Boolean) As String
        Dim lastrHTML5Script As String
        Dim lstrRaptFile As String
        Dim lintWidth As Integer
        Dim lintHieght As Integer
        Dim strTAgId As String
        Dim lintLeft As Integer
        Dim lintTop As Integer
        Try
            lstrRaptFile = _InteractivityInst.InteractivityName & ".swf"
            ' The movie is centred in the preview window when it fits, otherwise it is pinned to
            ' 0. For example, window 800 and movie 600 give 400 - 300 = 100. Window 801 gives
            ' 100.5, which VB rounds to the even value 100 when storing it as an Integer.
            If _InteractivityInst.InteractivityWidth <= _InteractivityInst.PreviewWindowWidth Then
                lintLeft = _InteractivityInst.PreviewWindowWidth / 2 - _InteractivityInst.InteractivityWidth / 2
            Else
                lintLeft = 0
            End If
            If _InteractivityInst.InteractivityHeight <= _InteractivityInst.PreviewWindowHeight Then
                lintTop = _InteractivityInst.PreviewWindowHeight / 2 - _InteractivityInst.InteractivityHeight / 2
            Else
                lintTop = 0
            End If
            'Code can use user defined size, size based on the view type(3 sizes: small , medium, large),
            'Size from view type and user defined size
            If _IsPreview = False Then
                If Not _IsToUseViewSize Then
                    lintWidth = _InteractivityInst.SwfWidth
                    lintHieght = _InteractivityInst.SwfHeight
                Else
                    lintWidth = _InteractivityInst.Width
                    lintHieght = _InteractivityInst.Height
                End If
            Else
                lintWidth = _InteractivityInst.Width
                lintHieght = _InteractivityInst.Height
            End If
            ' Dots, hyphens and spaces become underscores, and the id gets the "Id_" prefix, so
            ' the name is usable as a script identifier. For example, "My Quiz-1.v2" becomes
            ' Id_My_Quiz_1_v2.
            strTAgId = _InteractivityInst.InteractivityName
            strTAgId = strTAgId.Replace(".", "_")
            strTAgId = strTAgId.Replace("-", "_")
            strTAgId = "Id_" + strTAgId.Replace(" ", "_")
            If viewMode = "Preview" Then
                lastrHTML5Script = ""
                lastrHTML5Script = lastrHTML5Script & "<BODY style=""background-color:#c0c0c0"">"
                lastrHTML5Script = lastrHTML5Script & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "<SCRIPT LANGUAGE=JavaScript>" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "<!--" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "if (navigator.appName && navigator.appName.indexOf(""Microsoft"") != -1 &&" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "navigator.userAgent.indexOf(""Windows"") != -1 && navigator.userAgent.indexOf(""Windows 3.1"") == -1) {" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "document.write('<SCRIPT LANGUAGE=VBScript\> \n');" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "document.write('on error resume next \n');" & vbCrLf
                ' The generated VBScript forwards the movie's FSCommand calls to a
                ' <id>_DoFSCommand routine, so the id used here must match the OBJECT ID and EMBED
                ' NAME written below.
                lastrHTML5Script = lastrHTML5Script & "document.write('Sub " & strTAgId & "_FSCommand(ByVal command, ByVal args)\n');" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "document.write('  call " & strTAgId & "_DoFSCommand(command, args)\n');" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "document.write('end sub\n');" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "document.write('</SCRIPT\> \n');" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "}" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "//-->" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "</SCRIPT>" & vbCrLf
                ' The preview page ignores the passed asset path and always loads the movie from
                ' the Activities folder one level up.
                lassetsPath = "../Activities/"
                lastrHTML5Script = lastrHTML5Script & "<OBJECT classid=""clsid:D27CDB6E-AE6D-11cf-96B8-444553540000""" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "codebase = ""http://download.macromedia.com/pub/shockwave/cabs/flash/swflash.cab#version=5,0,0,0"""
                lastrHTML5Script = lastrHTML5Script & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "ID=" & strTAgId & " style=""position:absolute;top:" & lintTop & ";left:" & lintLeft & ";Z-Index:1;"" WIDTH=" & lintWidth & " HEIGHT=" & lintHieght & " >" & vbCrLf
                If pbComplianceFlag = True Then
                    lastrHTML5Script = lastrHTML5Script & "<PARAM NAME=movie VALUE=""" & lassetsPath & lstrRaptFile & """> <PARAM NAME=quality VALUE=high>" & vbCrLf
                Else
                    lastrHTML5Script = lastrHTML5Script & "<PARAM NAME=movie VALUE=""" & lassetsPath & lstrRaptFile & """> <PARAM NAME=quality VALUE=high><PARAM NAME=wmode VALUE=transparent>" & vbCrLf
                End If
                lastrHTML5Script = lastrHTML5Script & "<PARAM NAME=""allowScriptAccess"" value=""always"" />"
                If pbComplianceFlag = True Then
                    lastrHTML5Script = lastrHTML5Script & "<EMBED src=""" & lassetsPath & lstrRaptFile & """ swLiveConnect=true NAME=" _
                                & strTAgId & " TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"" height=" _
                                & lintHieght & " width=" & lintWidth & " ></EMBED>" & vbCrLf
                Else
                    lastrHTML5Script = lastrHTML5Script & "<EMBED src=""" & lassetsPath & lstrRaptFile & """ swLiveConnect=true NAME=" _
                               & strTAgId & " TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"" height=" _
                               & lintHieght & " width=" & lintWidth & " wmode=transparent ></EMBED>" & vbCrLf
                End If
                lastrHTML5Script = lastrHTML5Script & "</OBJECT></BODY></HTML>" & vbCrLf
            Else
                lastrHTML5Script = ""
                lastrHTML5Script = lastrHTML5Script & "<HTML><HEAD>"
                lastrHTML5Script = lastrHTML5Script & "<META name=""viewport"" content=""width=" & lintWidth & "; height=" & lintHieght & "; initial-scale=1.0; maximum-scale=1.0; user-scalable=1;"">"
                ' The page title is the interactivity name, plus the localized partner-copy text
                ' when the license is not for resale.
                lastrHTML5Script = lastrHTML5Script & "<TITLE>" & AppendMsgIfResaleVerExists() & "</TITLE>"
                ' For a not-for-resale license the body calls NFRMessage when the page loads. The
                ' generated page must therefore define that script function, and nothing in this
                ' method writes it.
                If _InteractivityInst.IsNFR = True Then
                    lastrHTML5Script = lastrHTML5Script & "</HEAD><BODY onLoad=NFRMessage() style=""background-color:#c0c0c0"">"
                Else
                    lastrHTML5Script = lastrHTML5Script & "</HEAD><BODY style=""background-color:#c0c0c0"">"
                End If

                lastrHTML5Script = lastrHTML5Script & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "<SCRIPT LANGUAGE=JavaScript>" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "<!--" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "if (navigator.appName && navigator.appName.indexOf(""Microsoft"") != -1 &&" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "navigator.userAgent.indexOf(""Windows"") != -1 && navigator.userAgent.indexOf(""Windows 3.1"") == -1) {" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "document.write('<SCRIPT LANGUAGE=VBScript\> \n');" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "document.write('on error resume next \n');" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "document.write('Sub " & strTAgId & "_FSCommand(ByVal command, ByVal args)\n');" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "document.write('  call " & strTAgId & "_DoFSCommand(command, args)\n');" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "document.write('end sub\n');" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "document.write('</SCRIPT\> \n');" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "}" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "//-->" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "</SCRIPT>" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "<OBJECT classid=""clsid:D27CDB6E-AE6D-11cf-96B8-444553540000""" & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "codebase = ""http://download.macromedia.com/pub/shockwave/cabs/flash/swflash.cab#version=5,0,0,0"""
                lastrHTML5Script = lastrHTML5Script & vbCrLf
                lastrHTML5Script = lastrHTML5Script & "ID=" & strTAgId & " style=""position:absolute;overflow:scroll;top:" & lintTop & ";left:" & lintLeft & ";Z-Index:1;"" WIDTH=" & lintWidth & " HEIGHT=" & lintHieght & " >" & vbCrLf
                If pbComplianceFlag = True Then
                    lastrHTML5Script = lastrHTML5Script & "<PARAM NAME=movie VALUE=""" & lassetsPath & lstrRaptFile & """> <PARAM NAME=quality VALUE=high>" & vbCrLf
                Else
                    lastrHTML5Script = lastrHTML5Script & "<PARAM NAME=movie VALUE=""" & lassetsPath & lstrRaptFile & """> <PARAM NAME=quality VALUE=high><PARAM NAME=wmode VALUE=transparent>" & vbCrLf
                End If
                lastrHTML5Script = lastrHTML5Script & "<PARAM NAME=""allowScriptAccess"" value=""always"" />"
                If pbComplianceFlag = True Then
                    lastrHTML5Script = lastrHTML5Script & "<EMBED src=""" & lassetsPath & lstrRaptFile & """ swLiveConnect=true NAME=" _
                               & strTAgId & " TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"" height=" _
                               & lintHieght & " width=" & lintWidth & " allowScriptAccess=""always"" ></EMBED>" & vbCrLf
                Else
                    lastrHTML5Script = lastrHTML5Script & "<EMBED src=""" & lassetsPath & lstrRaptFile & """ swLiveConnect=true NAME=" _
                               & strTAgId & " TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"" height=" _
                               & lintHieght & " width=" & lintWidth & " wmode=transparent allowScriptAccess=""always""></EMBED>" & vbCrLf

                End If

                lastrHTML5Script = lastrHTML5Script & "</OBJECT></BODY></HTML>" & vbCrLf
            End If
            GetHTMLCode = lastrHTML5Script
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.GetHTMLCode")
        End Try
    End Function


    ''' <summary>
    ''' Title text for generated pages: the interactivity name alone, or the name followed by the
    ''' localized partner-copy text in not-for-resale mode. On an exception the function returns
    ''' Nothing.
    ''' </summary>
    Public Function AppendMsgIfResaleVerExists() As String
        Try
            If _InteractivityInst.IsNFR = True Then
                AppendMsgIfResaleVerExists = _InteractivityInst.InteractivityName &
                 Utils.GetString("PartnerCopyText")
            Else
                AppendMsgIfResaleVerExists = _InteractivityInst.InteractivityName
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher. AppendMsgIfResaleVerExists")
        End Try
    End Function
    Private Sub rbtHTML5Publish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtHTML5Publish.Click
    End Sub


    ''' <summary>
    ''' HTML5 publish. It checks the pack and version requirements first, then runs the same
    ''' default-path/overwrite logic as the other outputs, publishes through HTMLPublish, and
    ''' reports success. Each failed check shows an error and returns without publishing.
    ''' </summary>
    Private Sub PublishAsHTML5()
        Dim lstrPath As String = String.Empty
        Dim objPack As REnginePermitManager.Pack
        Try
            _InteractivityInst.PublishFolderName = "\" & Utils.GetString("HTML5PublishFolder")
            Try
                _InteractivityInst.isPackInstalled = False
                ' The pack is treated as installed for the pack name tested on the next line, or
                ' for an interaction named GLOSSARY below version 7. For any other pack it counts
                ' as installed only if the license's PackList holds an entry with exactly that
                ' name.
                _InteractivityInst.PackVersion = FindPackVersion()
                If Utils.packName.ToString.ToLower = "it pack" Or (Utils.InteractionVersion < 7 And UCase(Utils.InteractionName) = "GLOSSARY") Then
                    _InteractivityInst.isPackInstalled = True
                Else
                    For Each objPack In lObjLicense.PackList
                        If objPack.PackName.Equals(Utils.packName) Then

                            _InteractivityInst.isPackInstalled = True
                            Exit For
                        End If
                    Next

                End If
                ' Two pack names need version 7, and every other pack except the one named by the
                ' localized powerpackname string and the one named on the next test needs 7.3. The
                ' installed pack's own version is compared when it is present, otherwise the
                ' interaction version. For example, an installed pack at 7.2 under the 7.3 rule is
                ' rejected.
                If Utils.packName.ToLower.Equals("it pack") Or Utils.packName.ToLower.Equals("raptivity standard pack 4") Then
                    If _InteractivityInst.isPackInstalled = True And Convert.ToDouble(objPack.PackVersion) < 7 Then
                        Dim strMsg As String = Utils.GetString("PackVersionCheck") & Utils.packName & Utils.GetString("PackVersionCheck1")
                        MessageBox.Show(strMsg, Utils.GetString("Everest"), MessageBoxButtons.OK,
                              MessageBoxIcon.Error)
                        Exit Sub
                    ElseIf _InteractivityInst.isPackInstalled = False And Utils.InteractionVersion < 7 Then
                        Dim strMsg As String = Utils.GetString("PackVersionCheck") & Utils.packName & Utils.GetString("PackVersionCheck1")
                        MessageBox.Show(strMsg, Utils.GetString("Everest"), MessageBoxButtons.OK,
                              MessageBoxIcon.Error)
                        Exit Sub
                    End If
                ElseIf Not (Utils.packName.ToLower.Equals(Utils.GetString("powerpackname"))) Then
                    If Not (Utils.packName.ToLower.Equals("raptivity html5 turbopack")) Then
                        If _InteractivityInst.isPackInstalled = True And Convert.ToDouble(objPack.PackVersion) < 7.3 Then
                            Dim strMsg As String = Utils.GetString("PackVersionCheck") & Utils.packName & Utils.GetString("PackVersionCheck1")
                            MessageBox.Show(strMsg, Utils.GetString("Everest"), MessageBoxButtons.OK,
                                  MessageBoxIcon.Error)
                            Exit Sub
                        ElseIf _InteractivityInst.isPackInstalled = False And Utils.InteractionVersion < 7.3 Then
                            Dim strMsg As String = Utils.GetString("PackVersionCheck") & Utils.packName & Utils.GetString("PackVersionCheck1")
                            MessageBox.Show(strMsg, Utils.GetString("Everest"), MessageBoxButtons.OK,
                                  MessageBoxIcon.Error)
                            Exit Sub
                        End If
                    End If
                End If


                ' Without an installed pack, the interactivity folder must contain an Html5
                ' subfolder for the publish to go ahead.
                If _InteractivityInst.isPackInstalled = False And System.IO.Directory.Exists(_InteractivityInst.InteractivityFolderPath & "\Html5") = False Then

                    Dim strMsg As String = Utils.GetString("Html5PublishError")
                    MessageBox.Show(strMsg, Utils.GetString("Everest"), MessageBoxButtons.OK,
                          MessageBoxIcon.Error)
                    Exit Sub
                End If

            Catch ex As Exception
            End Try

            lstrPath = _InteractivityInst.InteractivityFolderPath + "\Publish" + _InteractivityInst.PublishFolderName
            If lstrPath.ToLower.Equals(txtSendtopathDisplay.Text.ToLower) Then
                If System.IO.Directory.Exists(_InteractivityInst.InteractivityFolderPath + "\Publish\" + _InteractivityInst.PublishFolderName) Then
                    Dim strFolderPath As String = _InteractivityInst.PublishFolderName.Replace("\", "")
                    Dim _text As String = Utils.GetString("OverWrite_Message_PartI") + strFolderPath + Utils.GetString("OverWrite_Message_PartII")
                    Dim _result As DialogResult = MessageBox.Show(_text, Utils.GetString("Everest"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If _result = DialogResult.No Then Exit Sub
                End If
            Else
                If System.IO.Directory.Exists(Me.txtSendtopathDisplay.Text + "\Publish\" + _InteractivityInst.PublishFolderName) Then
                    Dim strFolderPath As String = _InteractivityInst.PublishFolderName.Replace("\", "")
                    Dim _text As String = Utils.GetString("OverWrite_Message_PartI") + strFolderPath + Utils.GetString("OverWrite_Message_PartII")
                    Dim _result As DialogResult = MessageBox.Show(_text, Utils.GetString("Everest"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If _result = DialogResult.No Then Exit Sub
                End If
                _InteractivityInst.PublishedOutput = Me.txtSendtopathDisplay.Text + "\Publish\" + _InteractivityInst.PublishFolderName
            End If
            If _InteractivityInst.IsNFR = True Then
                If MsgBox(Utils.GetString("NFR_Publish"), MsgBoxStyle.Question + MsgBoxStyle.YesNo, Utils.INIManager.ApplicationName) _
                = MsgBoxResult.Yes Then
                    lbPublishIM = _InteractivityInst.HTMLPublish()
                    If lbPublishIM = True Then
                        ' Style 64 shows the information icon.
                        MsgBox(Utils.GetString("HTML5PublishCompleted"), 64, Utils.GetString("Everest"))
                    End If
                Else
                    Exit Sub
                End If
            Else
                lbPublishIM = _InteractivityInst.HTMLPublish
                If lbPublishIM = True Then
                    MsgBox(Utils.GetString("HTML5PublishCompleted"), 64, Utils.GetString("Everest"))
                End If

            End If

        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.PublishAsHTML5")
        End Try
    End Sub


    ''' <summary>
    ''' Dispatches on the combo text to the handler for that output type, then updates the tracking
    ''' option page for HTML5 or non-HTML5 mode. The constructor's first selection already runs
    ''' this, before any option control exists.
    ''' </summary>
    Private Sub cmbPublishType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPublishType.SelectedIndexChanged
        Dim ObjectName As String = String.Empty
        Try
            ObjectName = cmbPublishType.SelectedItem.ToString()
            If ObjectName.ToLower.Equals(Utils.GetString("SFO_Publish").ToLower) Then
                Call SFO_Publish()
            ElseIf ObjectName.ToLower.Equals(Utils.GetString("MFO_Publish").ToLower) Then
                Call MFO_Publish()
            ElseIf ObjectName.ToLower.Equals(Utils.GetString("Mobile_Publish").ToLower) Then
                Call Mobile_Publish()
            ElseIf ObjectName.ToLower.Equals(Utils.GetString("HTML5Publish").ToLower) Then
                Call HTML_Publish()
            End If
            EnableDisableForHtml5Publish()
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.PublishAsHTML5")
        End Try
    End Sub
    ''' <summary>
    ''' Prepares the form for single-file output. The path is reset only when tracking is off, so a
    ''' tracking path is kept. The method pushes "SFO" and the AS3 choice to every option control,
    ''' forces assets into the publish folder, collapses the asset panel if it is open, and leaves
    ''' the expand button visible but disabled. It returns Nothing.
    ''' </summary>
    Public Function SFO_Publish()
        Try
            If Not chkTracking.Checked Then
                _PublishFolderName = Utils.GetString("SFO_Publish_Msg")
                ' Guarded because the constructor reaches this method through the combo selection
                ' before _InteractivityInst may exist.
                If Not _InteractivityInst Is Nothing Then
                    txtSendtopathDisplay.Text = _InteractivityInst.InteractivityFolderPath + "\Publish\" + _PublishFolderName
                    Utils.txtlocation.Text = _InteractivityInst.InteractivityFolderPath + "\Publish\" + _PublishFolderName
                End If
            End If
            Dim pInfo As PropertyInfo
            _selected = "SFO"
            pInfo = Nothing
            Dim k As Integer
            For k = 0 To nodecnt - 1 'option selected, interactivity path properties
                Dim propInfo As PropertyInfo
                propInfo = usertype(k).GetProperty("OptionSelected")
                propInfo.SetValue(ScormOptions(k), _selected, Nothing)
                pInfo = usertype(k).GetProperty("IsPublishAsAS3")
                If Not pInfo Is Nothing Then
                    pInfo.SetValue(ScormOptions(k), rbtAS3Publish.Checked, Nothing)
                End If
            Next

            Dim skinManager As New REngineSkinsManager.SkinManager(Utils.LicenseObject.AppName)
            skinManager.SkinFolder = Utils.LicenseObject.ApplicationInstalledPath & "\skins\Publish\"
            skinManager.SkinXmlPath = Utils.LicenseObject.ApplicationInstalledPath & "\skins\Publish\Publish.xml"
            skinManager.applySkin(Me)
            skinManager = Nothing
            If _InteractivityInst Is Nothing Then
                _InteractivityInst = New REnginePublisher.InteractionModel()
            End If
            _InteractivityInst.AssetsFolderName = ""
            _mediaAssetsFolder = ""
            Dim prop As PropertyInfo
            For i = 0 To nodecnt - 1
                prop = usertype(i).GetProperty("IsMediaAssetsInPublishFolder")
                prop.SetValue(ScormOptions(i), True, Nothing)
                Dim path As PropertyInfo
                path = usertype(i).GetProperty("AssetsFolderName")
                path.SetValue(ScormOptions(i), _mediaAssetsFolder, Nothing)
            Next
            ChkMediaAssetSetting.Checked = False
            ' btnMediaSetting is visible only while the asset panel is expanded, so this collapses
            ' the panel exactly once and keeps the SetControlPosition offsets paired.
            If Me.btnMediaSetting.Visible = True Then
                ChkMediaAssetSetting.Visible = False
                lblName.Visible = False
                txtAssetFolderName.Visible = False
                SetControlPosition(False)
                Me.grpSfoMfo.Height = 135
            End If
            btnMediaSettingexpand.Visible = True
            btnMediaSettingexpand.Enabled = False
            btnMediaSetting.Visible = False
            chkTracking.Enabled = True
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.SFO_Publish")
        End Try
    End Function
    ''' <summary>
    ''' Prepares the form for multi-file output, the only choice that enables the asset-folder
    ''' controls. Unlike the other output handlers, it does not reset the asset settings pushed to
    ''' the option controls.
    ''' </summary>
    Public Function MFO_Publish()
        Try
            If Not chkTracking.Checked Then
                _PublishFolderName = Utils.GetString("MFO_Publish_Msg")
                txtSendtopathDisplay.Text = _InteractivityInst.InteractivityFolderPath + "\Publish\" + _PublishFolderName
                Utils.txtlocation.Text = _InteractivityInst.InteractivityFolderPath + "\Publish\" + _PublishFolderName
            End If
            _selected = "MFO"
            For i = 0 To nodecnt - 1 'option selected, interactivity path properties
                Dim propInfo As PropertyInfo
                propInfo = usertype(i).GetProperty("OptionSelected")
                propInfo.SetValue(ScormOptions(i), _selected, Nothing)
            Next
            ChkMediaAssetSetting.Enabled = True
            lblName.Enabled = True
            txtAssetFolderName.Enabled = True
            ' The expand button is shown and enabled only while the panel is collapsed. While the
            ' panel is open, the collapse button remains the visible toggle.
            If ChkMediaAssetSetting.Visible = False Then
                btnMediaSettingexpand.Visible = True
                btnMediaSettingexpand.Enabled = True
            End If
            If btnMediaSettingexpand.Visible = True Then
                btnMediaSettingexpand.Enabled = True
            End If
            chkTracking.Enabled = True
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.MFO_Publish")
        End Try
    End Function

    ''' <summary>
    ''' Same preparation as SFO_Publish for mobile output, with mode "Mobile", its own folder name
    ''' and a collapsed group height of 110 instead of 135.
    ''' </summary>
    Public Function Mobile_Publish()
        Try
            If Not chkTracking.Checked Then
                _PublishFolderName = Utils.GetString("Mobile_Publish_Msg")
                txtSendtopathDisplay.Text = _InteractivityInst.InteractivityFolderPath + "\Publish\" + _PublishFolderName
                Utils.txtlocation.Text = _InteractivityInst.InteractivityFolderPath + "\Publish\" + _PublishFolderName
            End If
            Dim pInfo As PropertyInfo
            _selected = "Mobile"

            pInfo = Nothing
            Dim k As Integer
            For k = 0 To nodecnt - 1 'option selected, interactivity path properties
                Dim propInfo As PropertyInfo
                propInfo = usertype(k).GetProperty("OptionSelected")
                propInfo.SetValue(ScormOptions(k), _selected, Nothing)
                pInfo = usertype(k).GetProperty("IsPublishAsAS3")
                pInfo.SetValue(ScormOptions(k), rbtAS3Publish.Checked, Nothing)
            Next

            Dim skinManager As New REngineSkinsManager.SkinManager(Utils.LicenseObject.AppName)
            skinManager.SkinFolder = Utils.LicenseObject.ApplicationInstalledPath & "\skins\Publish\"
            skinManager.SkinXmlPath = Utils.LicenseObject.ApplicationInstalledPath & "\skins\Publish\Publish.xml"
            skinManager.applySkin(Me)
            skinManager = Nothing

            If _InteractivityInst Is Nothing Then
                _InteractivityInst = New REnginePublisher.InteractionModel()
            End If
            _InteractivityInst.AssetsFolderName = ""
            _mediaAssetsFolder = ""
            Dim prop As PropertyInfo
            For i = 0 To nodecnt - 1
                prop = usertype(i).GetProperty("IsMediaAssetsInPublishFolder")
                prop.SetValue(ScormOptions(i), True, Nothing)
                Dim path As PropertyInfo
                path = usertype(i).GetProperty("AssetsFolderName")
                path.SetValue(ScormOptions(i), _mediaAssetsFolder, Nothing)
            Next
            ChkMediaAssetSetting.Checked = False
            If Me.btnMediaSetting.Visible = True Then
                ChkMediaAssetSetting.Visible = False
                lblName.Visible = False
                txtAssetFolderName.Visible = False
                SetControlPosition(False)
                Me.grpSfoMfo.Height = 110
            End If
            btnMediaSettingexpand.Visible = True
            btnMediaSettingexpand.Enabled = False
            btnMediaSetting.Visible = False
            chkTracking.Enabled = True
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.rbtMobilePublish_Click")
        End Try
    End Function
    ''' <summary>
    ''' Prepares the form for HTML5 output. For the two pack names tested first, tracking is
    ''' disabled and unchecked; unchecking raises chkTracking_CheckStateChanged, which restores the
    ''' untracked path. Then "HTML5" and the AS3 choice are pushed to every option control, the
    ''' asset settings are reset and the asset panel is collapsed.
    ''' </summary>
    Private Function HTML_Publish()
        Try

            If Utils.packName.ToLower.Equals("raptivity html5 turbopack") Or Utils.packName.ToLower.Equals("raptivity html5 pack") Then
                chkTracking.Enabled = False
                Utils.chkTracking.Enabled = False
                chkTracking.Checked = False
                Utils.chkTracking.Checked = False
            Else
                chkTracking.Enabled = True
                Utils.chkTracking.Enabled = True
            End If

            If Not chkTracking.Checked Then
                _PublishFolderName = Utils.GetString("HTML5PublishFolder")
                txtSendtopathDisplay.Text = _InteractivityInst.InteractivityFolderPath + "\Publish\" + _PublishFolderName
                Utils.txtlocation.Text = _InteractivityInst.InteractivityFolderPath + "\Publish\" + _PublishFolderName
            End If
            _selected = "HTML5"
            ' If the radio button was not yet checked, this raises rbtHTML5Publish_CheckedChanged,
            ' which calls this method again. On that second pass the button is already checked, so
            ' the nesting stops at one level.
            rbtHTML5Publish.Checked = True

            Dim pInfo As PropertyInfo
            pInfo = Nothing
            Dim k As Integer
            For k = 0 To nodecnt - 1 'option selected, interactivity path properties
                Dim propInfo As PropertyInfo
                propInfo = usertype(k).GetProperty("OptionSelected")
                propInfo.SetValue(ScormOptions(k), _selected, Nothing)
                pInfo = usertype(k).GetProperty("IsPublishAsAS3")
                If Not pInfo Is Nothing Then
                    pInfo.SetValue(ScormOptions(k), rbtAS3Publish.Checked, Nothing)
                End If
            Next

            Dim skinManager As New REngineSkinsManager.SkinManager(Utils.LicenseObject.AppName)
            skinManager.SkinFolder = Utils.LicenseObject.ApplicationInstalledPath & "\skins\Publish\"
            skinManager.SkinXmlPath = Utils.LicenseObject.ApplicationInstalledPath & "\skins\Publish\Publish.xml"
            skinManager.applySkin(Me)
            skinManager = Nothing

            If _InteractivityInst Is Nothing Then
                _InteractivityInst = New REnginePublisher.InteractionModel()
            End If
            _InteractivityInst.AssetsFolderName = ""
            _mediaAssetsFolder = ""
            Dim prop As PropertyInfo
            For i = 0 To nodecnt - 1
                prop = usertype(i).GetProperty("IsMediaAssetsInPublishFolder")
                prop.SetValue(ScormOptions(i), True, Nothing)
                Dim path As PropertyInfo
                path = usertype(i).GetProperty("AssetsFolderName")
                path.SetValue(ScormOptions(i), _mediaAssetsFolder, Nothing)
            Next
            ChkMediaAssetSetting.Checked = False
            If Me.btnMediaSetting.Visible = True Then
                ChkMediaAssetSetting.Visible = False
                lblName.Visible = False
                txtAssetFolderName.Visible = False
                SetControlPosition(False)
                Me.grpSfoMfo.Height = 135
            End If
            btnMediaSettingexpand.Visible = True
            btnMediaSettingexpand.Enabled = False
            btnMediaSetting.Visible = False
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.HTML_Publish")
        End Try
    End Function

    ''' <summary>
    ''' Adapts the second option page to the output type. This applies only when the tab control has
    ''' exactly three pages and that page hosts a single control. In HTML5 mode the shared-object
    ''' radio button is disabled, the JavaScript one is selected, and the shared-object name label
    ''' and box are hidden. Otherwise the radio button whose text matches the localized
    ''' shared-object caption is enabled again.
    ''' </summary>
    Public Sub EnableDisableForHtml5Publish()
        Dim ctrl As Control = Nothing
        Try
            If rbtHTML5Publish.Checked = True Then
                If Not tabcntrl Is Nothing Then
                    If tabcntrl.Controls.Count = 3 Then
                        If tabcntrl.Controls(1).Controls.Count = 1 Then
                            For Each ctrl In tabcntrl.Controls(1).Controls(0).Controls
                                If TypeOf ctrl Is RadioButton And ctrl.Name = "rbtSharedObject" Then
                                    ctrl.Enabled = False
                                End If
                                If TypeOf ctrl Is RadioButton And ctrl.Name = "rbtJavascript" Then
                                    ctrl.Select()
                                End If
                                If TypeOf ctrl Is Label And ctrl.Name = "lblShredObjName" Then
                                    ctrl.Visible = False
                                End If
                                If TypeOf ctrl Is TextBox And ctrl.Name = "txtSharedObjName" Then
                                    ctrl.Visible = False
                                End If
                            Next
                        End If
                    End If
                End If

            Else
                If Not tabcntrl Is Nothing Then
                    If tabcntrl.Controls.Count = 3 Then
                        If tabcntrl.Controls(1).Controls.Count = 1 Then
                            For Each ctrl In tabcntrl.Controls(1).Controls(0).Controls
                                If TypeOf ctrl Is RadioButton And ctrl.Text.ToLower = Utils.GetString("Flash_Shared_Object_Tracking").ToLower Then
                                    ctrl.Enabled = True
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.EnableDisableForHtml5Publish")
        End Try

    End Sub

    Public Function FindPackVersion() As String
        Dim strPackVersion As String = String.Empty
        Try
            If Utils.packName.ToString.ToLower = "it pack" Then
                Dim tempstring() As String = Utils.RaptivityVersion.ToString.Split(New Char() {CChar(".")})
                Dim strRaptivityVersion As String = tempstring(0) & "." & tempstring(1)
                Return strRaptivityVersion
            End If
            Dim objPack As REnginePermitManager.Pack
            For Each objPack In Utils.LicenseObject.PackList
                If objPack.PackName.Equals(Utils.packName) Then
                    Return objPack.PackVersion
                End If
            Next

        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.FindPackVersion")
        End Try

    End Function

    ''' <summary>
    ''' Filled only by loadAssembly with controls that are created but never placed on a tab page.
    ''' </summary>
    Public tempScormoptions(5) As Object
    Public tempusertype(5) As Type

    ''' <summary>
    ''' Checking one Flash version radio button unchecks the other, so both handlers normally run on
    ''' a single switch. Each one resets the combo to its first item, reapplies single-file settings
    ''' through ShowHideControls, and pushes the current AS3 state. Controls without IsPublishAsAS3
    ''' are skipped.
    ''' </summary>
    Private Sub rbtAS2Publish_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtAS2Publish.CheckedChanged
        Dim prop As PropertyInfo = Nothing
        Try
            ShowHideControls("as2")
            For i = 0 To nodecnt - 1
                prop = usertype(i).GetProperty("IsPublishAsAS3")
                If Not prop Is Nothing Then prop.SetValue(ScormOptions(i), rbtAS3Publish.Checked, Nothing)
            Next
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.rbtAS2Publish_CheckedChanged")
        End Try
    End Sub
    Private Sub rbtAS3Publish_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtAS3Publish.CheckedChanged
        Dim prop As PropertyInfo = Nothing
        Try
            ShowHideControls("as3")
            For i = 0 To nodecnt - 1
                prop = usertype(i).GetProperty("IsPublishAsAS3")
                If Not prop Is Nothing Then prop.SetValue(ScormOptions(i), rbtAS3Publish.Checked, Nothing)
            Next
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.rbtAS3Publish_CheckedChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Only the checked transition acts. Unchecking happens when AS2 or AS3 is chosen, and their
    ''' own handlers take care of that case.
    ''' </summary>
    Private Sub rbtHTML5Publish_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtHTML5Publish.CheckedChanged
        Try
            If rbtHTML5Publish.Checked = True Then
                HTML_Publish()
                ShowHideControls("html5")
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.rbtHTML5Publish_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the output-type controls for the chosen Flash or HTML5 mode, then refreshes
    ''' the tracking option page. For AS2/AS3, the combo is shown again and set to its first item,
    ''' which also raises cmbPublishType_SelectedIndexChanged when the selection changes, and
    ''' single-file settings are applied. For HTML5, the combo and the asset toggles are hidden and
    ''' an open asset panel is collapsed.
    ''' </summary>
    Private Sub ShowHideControls(ByVal publishType As String)
        Try
            Select Case publishType.ToLower
                Case "as2", "as3"

                    Me.lblPublishType.Visible = True
                    Me.cmbPublishType.Visible = True
                    Me.cmbPublishType.SelectedItem = cmbPublishType.Items.Item(0)
                    Call SFO_Publish()
                    If Me.btnMediaSettingexpand.Visible = False And Me.btnMediaSetting.Visible = False Then
                        Me.btnMediaSettingexpand.Visible = True
                    End If
                Case "html5"
                    Me.lblPublishType.Visible = False
                    Me.cmbPublishType.Visible = False
                    Me.btnMediaSetting.Visible = False
                    Me.btnMediaSettingexpand.Visible = False
                    ' The collapse runs only when the asset panel is open, which keeps the
                    ' SetControlPosition offsets paired.
                    If Me.txtAssetFolderName.Visible = True Then
                        Me.txtAssetFolderName.Visible = False
                        Me.lblName.Visible = False
                        Me.ChkMediaAssetSetting.Checked = False
                        ChkMediaAssetSetting.Visible = False
                        SetControlPosition(False)
                    End If
            End Select
            EnableDisableForHtml5Publish()
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.ShowHideControls")
        End Try
        
    End Sub

    Public Sub BrowseforFolder(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim objBrowseSendTo As FolderBrowserDialog
        Try
            objBrowseSendTo = New FolderBrowserDialog()
            objBrowseSendTo.Description = Utils.GetString("SelectPath")
            If objBrowseSendTo.ShowDialog() = Windows.Forms.DialogResult.OK Then
                'Set Publish path on the next tab is selected
                For i = 0 To tabcntrl.TabCount - 1
                    Dim path As PropertyInfo
                    path = usertype(i).GetProperty("PublishPath")
                Next
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractivityPublisher.BrowseforFolder")
        Finally
            objBrowseSendTo = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Repeats the Load handler's manifest loading into tempScormoptions and tempusertype, creating
    ''' the controls and binding their events without adding tab pages. Each call also repeats
    ''' ReadManifestFile's layout shifts, and nodecnt is replaced by the new manifest's count.
    ''' </summary>
    Public Sub loadAssembly()
        Dim objXmlNodes As XmlNodeList = ReadManifestFile()
        nodecnt = objXmlNodes.Count
        Dim objNode As XmlNode
        Dim strPath(5), strInstance(5) As String
        Dim i As Integer
        For i = 0 To nodecnt - 1
            objNode = objXmlNodes(i)
            strPath(i) = strManifestPath + objNode.Attributes("Filename").Value
            strInstance(i) = objNode.Attributes("Instance").Value
            Dim frmAssem As Assembly
            frmAssem = System.Reflection.Assembly.LoadFrom(strPath(i))
            tempScormoptions(i) = frmAssem.CreateInstance(strInstance(i))
            tempusertype(i) = frmAssem.GetType(strInstance(i))
            Dim ctrl As Control = tempScormoptions(i)
            ctrl.Location = New Point(0, 0)
            Dim Inetrface As Type
            Dim dlgt As [Delegate]
            Inetrface = tempusertype(i)
            Dim EvtInfo As System.Reflection.EventInfo = Inetrface.GetEvent("evtOptionSelected")
            If EvtInfo IsNot Nothing Then
                dlgt = [Delegate].CreateDelegate(EvtInfo.EventHandlerType, Me, "SetPublishPath")
                EvtInfo.AddEventHandler(tempScormoptions(i), dlgt)
            End If
            Dim iNnterface As Type
            Dim dlgt1 As [Delegate]
            iNnterface = usertype(i)
            Dim EvtInfpre As System.Reflection.EventInfo = iNnterface.GetEvent("ShowPublishPreview")
            If EvtInfpre IsNot Nothing Then
                dlgt1 = [Delegate].CreateDelegate(EvtInfpre.EventHandlerType, Me, "ShowPreview")
                EvtInfpre.AddEventHandler(tempScormoptions(i), dlgt1)
            End If
        Next
    End Sub
End Class
