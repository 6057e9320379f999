' Sets up the main form when it loads and handles its File, Tools, Help, customization and toolbar
' commands. The Load handler runs a fixed sequence: search box and autocomplete, the core pack
' check, opening or converting a pending interactivity file, license XML handling, the update
' panel, and finally an expiry banner. Most commands hand straight off to the shared
' MenuToolbarViewInst, InteractivityEditorViewInst, ApplicationControllerInst and lObjLicense
' objects. Every handler catches its own exceptions and passes them to LogException, so a failing
' command never closes the form.
Imports System.Reflection
Imports System.IO
Imports REngineInteractionManager.Interaction_Manager
Imports System.Xml
Imports REngineCustomization
Imports REnginePermitManager
Imports REnginePermitManager.Utils
Imports System.Net.Dns
Imports System.Net
Imports System.Net.Sockets
Imports System.Management
Imports FusionCryptoLayer


Partial Public Class EverestMain
    Inherits System.Windows.Forms.Form


#Region "Global Variables"
    'Global Objects

#End Region

#Region "Controls"

#End Region

#Region "Events of EverestMain"

    Private Sub EverestMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objNewInt As String = String.Empty
        Dim parametersArray(0) As Object, objForm As Object, asm As [Assembly]
        Dim converterPath, Result As String
        Dim xmlLocal As New XmlDataDocument
        Dim objXmlDoc As XmlDocument
        Try
            'Code to enable/disable recent files menu 

            If GlobalVars.EverestMainInst.RecentFileList.Count = 0 Then
                Me.mnuRecentFile.Enabled = False
            Else
                Me.mnuRecentFile.Enabled = True
            End If

            ' UpdateLocalXml runs before the search dialog is built.
            UpdateLocalXml()

            ' Sizes the search icon and its container to the text box's height. It then records
            ' all three original locations in fields the rest of the class can use.
            searchTextImage.Height = txtSearchbox.Height
            SearchTextContainer.Height = txtSearchbox.Height

            SearchTextOriLoc = txtSearchbox.Location
            SerchIconLoc = searchTextImage.Location
            SerchContLoc = SearchTextContainer.Location

            _searchDialog = New frmSearchForm
            _searchDialog.ShowInTaskbar = True

            ' Both fill calls run before CacheList is assigned as the autocomplete source, so
            ' suggestions are ready when the form first shows.
            _searchDialog.FillSearchTermData()
            _searchDialog.FillCacheList()

            txtSearchbox.AutoCompleteMode = AutoCompleteMode.Suggest
            txtSearchbox.AutoCompleteSource = AutoCompleteSource.CustomSource
            txtSearchbox.AutoCompleteCustomSource = _searchDialog.CacheList

            ToolStripPanel1.Controls.Add(RaptivityToolstripMenu.CommonToolStrip())
            Me.Cursor = Cursors.WaitCursor

            REM Check COREPACK Activation
            Dim ExtendedDatePopup As Boolean = False
            ' The popup flag starts as False and is read only after the check. At load, an
            ' activated pack with an extended date only shows a message and clears IsFullyPaid;
            ' unlike the New and Open commands, it does not stop anything.
            If IsPackActivated(GetString("RAPTIVITY_COREPACK"), ExtendedDatePopup) Then
                REM if activated and date has already been extended 
                If ExtendedDatePopup Then
                    MsgBox(GetString("EXTENDED_DAYS"), MsgBoxStyle.Information, INIManager.ApplicationName)
                    IsFullyPaid = False
                End If
            End If


            AddHandlers()


            hlpContent.HelpNamespace = ApplicationControllerInst.HelpFile


            ' A pending file name is opened only if the file still exists. A file whose
            ' Interactivity element has an eVersion attribute loads directly; one without it must
            ' go through the converter first.
            If MenuToolbarViewInst.SeletedInteractivity <> "" Then
                ApplicationControllerInst.SelectedInteractivity = MenuToolbarViewInst.SeletedInteractivity
                If IO.File.Exists(MenuToolbarViewInst.SeletedInteractivity) Then
                    objXmlDoc = New XmlDocument
                    objXmlDoc.Load(MenuToolbarViewInst.SeletedInteractivity)
                    Dim objXmlElemAT As XmlElement = objXmlDoc.DocumentElement.SelectSingleNode("//Interactivity")
                    If objXmlElemAT.HasAttribute("eVersion") Then
                        Result = objXmlElemAT.Attributes("eVersion").Value
                        ApplicationControllerInst.ExecuteCommand("LoadInteractivity")
                    Else
                        ' Builds the .dat path from the file's folder and the element's name
                        ' attribute. For example, C:\Work\Quiz.xml with name Quiz gives
                        ' C:\Work\Activities\Quiz.dat. A path with no backslash makes Substring
                        ' throw, and the outer handler logs it.
                        converterPath = MenuToolbarViewInst.SeletedInteractivity.Substring(0, MenuToolbarViewInst.SeletedInteractivity.LastIndexOf("\")) & "\Activities\" & objXmlElemAT.Attributes("name").Value & ".dat"
                        Result = ""
                        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
                        ' The key is opened read-only. If the subkey is absent, subKey is Nothing
                        ' and the next line throws, which ends up in the general catch and is
                        ' logged.
                        Dim subKey As Microsoft.Win32.RegistryKey = key.OpenSubKey(GetString("RAPTIVITY_PATH"), False)
                        Dim ConverterInstalled As String = CStr(subKey.GetValue("ConverterInstalled"))
                        subKey.Close()
                        If ConverterInstalled = "True" Then
                            Dim converterUI As New ConversionManager()
                            Dim returnVal As Integer = converterUI.ShowDialog()
                            converterUI.Dispose()

                            ' Nothing is converted or loaded unless the ConversionManager dialog
                            ' returns OK. The backup is taken before the converter touches the
                            ' .dat file.
                            If returnVal = DialogResult.OK Then ' OK was clicked
                                'Backup the interactivity if gbConvertInteractivity is set
                                If gbConvertInteractivity = True Then
                                    CreateBackup(converterPath)
                                End If
                                ' The converter form is created by reflection through its
                                ' constructor taking one String, the .dat path. If that
                                ' constructor throws, the TargetInvocationException is caught by
                                ' the outer handler and shown as an error message box.
                                asm = System.Reflection.Assembly.LoadFrom(Application.StartupPath & "\REngineConversionManager.exe")
                                Dim type As Type = asm.GetType("REngineConversionManager.frmConverter")
                                Dim types(0) As Type
                                types(0) = GetType(String)

                                Dim ctor As ConstructorInfo = type.GetConstructor(types)
                                parametersArray(0) = converterPath
                                objForm = ctor.Invoke(parametersArray)
                                objForm.ShowDialog()

                                ApplicationControllerInst.ExecuteCommand("LoadInteractivity")

                                ' The file is stamped with the current eVersion and saved only
                                ' after conversion and loading. On the next start it therefore
                                ' takes the direct-load branch.
                                objXmlElemAT.SetAttribute("eVersion", INIManager.eVersion)
                                objXmlDoc.Save(MenuToolbarViewInst.SeletedInteractivity)
                            End If
                        Else
                            MsgBox(GetString("InstallConverter"), MsgBoxStyle.Information, INIManager.ApplicationName)

                        End If

                    End If


                End If
            End If


            Me.AutoScroll = False


            ' The server settings menu is shown and enabled only for the network edition license;
            ' otherwise it keeps its designer state.
            If lObjLicense.CheckLicenseMode(REnginePermitManager.REnginePermitManager.License.Licensetype.NetworkEdition) = True Then

                REM Network.xml
                Me.mnuServerSettings.Visible = True
                Me.mnuServerSettings.Enabled = True
            End If

            'Registered name for the iLP user
            Dim RegisterNameDoc As New XmlDocument
            RegisterNameDoc = LoadLicenseXML(LicenceFilePath)
            'LINFO
            Dim lLinfo As XmlNodeList
            lLinfo = RegisterNameDoc.GetElementsByTagName("LINFO")
            'User key

            Dim SerilaKey As String
            ' The serial key is the first child (the text) of the first LINFO/SerialKey node. If
            ' the node is missing, this throws and the rest of the load is skipped.
            SerilaKey = RegisterNameDoc.SelectSingleNode("//LINFO/SerialKey").ChildNodes(0).Value


            Dim objCryptography As FusionCryptoLayer.FusionCryptography = New FusionCryptoLayer.FusionCryptography
            If IsNothing(objCryptography) Then
                Exit Sub
            Else
                ' The loaded license document's XML is handed, with its path, to EncryptLicense.
                ' The object was just created with New, so the Else branch is the one that runs.
                objCryptography.EncryptLicense(RegisterNameDoc.OuterXml, LicenceFilePath)
            End If


            Dim sr As StreamReader = Nothing
            Dim objAdd
            Dim ip As String = String.Empty, MyCompName As String
            ' Takes the first IPv4 (InterNetwork) entry of the returned address list; any IPv6
            ' entries before it are passed over.
            objAdd = System.Net.Dns.GetHostEntry(ip).AddressList

            Dim Address As IPAddress
            For Each Address In objAdd
                If Address.AddressFamily = AddressFamily.InterNetwork Then
                    MyCompName = Address.ToString()
                    Exit For
                End If
            Next
            Dim objClass As ManagementClass
            Dim objInstances As ManagementObjectCollection
            Dim objInstance As ManagementObject

            ' The adapters come from WMI, which Mono does not have (NotImplementedException); the
            ' address is not used further on, so the load goes on without it.
            Try
                objClass = New ManagementClass("Win32_NetworkAdapterConfiguration")
                objInstances = objClass.GetInstances()
                Dim strMacAddr As String
                For Each objInstance In objInstances
                    If objInstance("IPEnabled") = True Then
                        strMacAddr = objInstance("MacAddress")
                        strMacAddr = strMacAddr.Replace(":", "-")
                        Exit For
                    End If
                Next
            Catch ex As NotImplementedException
            End Try


            Dim odt As Date
            odt = Date.Now



            Dim xmlLocation = Utils.AllUsersApplicationDataPath & "\Raptivity\UpdateAdd.xml"
            ' MoveNewUpdateAssets runs before the NewUpdatesScreen is created.
            MoveNewUpdateAssets()
            Dim NewUpdateAdd As New NewUpdatesScreen()
            ' Centres the screen in the panel; CInt rounds half to even. With a panel 801 wide and
            ' a screen 400 wide, 400.5 − 200 = 200.5 becomes 200.
            NewUpdateAdd.Left = CInt((Me.pnlUpdateScreen.Width / 2) - (NewUpdateAdd.Width / 2))
            NewUpdateAdd.Top = CInt((Me.pnlUpdateScreen.Height / 2) - (NewUpdateAdd.Height / 2))
            pnlUpdateScreen.Controls.Add(NewUpdateAdd)
            pnlUpdateScreen.BringToFront()

            ' Errors in the expiry check are swallowed without logging, so they can never stop the
            ' load or reach the outer handlers.
            Try


                Dim i As Integer = lObjLicense.GetEssentialPackIndex()
                Dim DateExtended As Boolean = False

                ' Only a pack in extended mode is checked. The grace limit is 60 days for an
                ' annual subscription and 7 otherwise. For example, 45 extended days on an annual
                ' plan shows the banner, while 10 days on a non-annual plan does not.
                If (lObjLicense.PackList(i).ExtendedMode) Then

                    If lObjLicense.IsAnnualSubscription = True And lObjLicense.PackList(i).ExtendedDays <= 60 Then

                        DateExtended = True
                    ElseIf lObjLicense.IsAnnualSubscription = False And lObjLicense.PackList(i).ExtendedDays <= 7 Then
                        DateExtended = True
                    Else
                        DateExtended = False
                    End If


                    If DateExtended = True Then


                        Dim objExpiryNotification As New ExpiryNotification()
                        ' Places the banner near the top right. With a form 1280 wide and a banner
                        ' 300 wide, Left is 1280 − 300 − 8 = 972 and Top is 20.
                        objExpiryNotification.Left = Me.Width - objExpiryNotification.Width - 8
                        objExpiryNotification.Top = 20
                        objExpiryNotification.BringToFront()
                        objExpiryNotification.StartTimerToHideScreen()
                        Me.Controls.Add(objExpiryNotification)
                        objExpiryNotification.BringToFront()
                    End If
                End If

            Catch Exp As Exception

            End Try


        Catch Exp As Reflection.TargetInvocationException
            ' A TargetInvocationException and a COMException both get the same error box built
            ' from two resource strings. Everything else is only logged.
            MessageBox.Show(GetString("Everest") & GetString("FlashPlayerCheck"), GetString("Everest"), MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch Exp As Runtime.InteropServices.COMException
            MessageBox.Show(GetString("Everest") & GetString("FlashPlayerCheck"), GetString("Everest"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogException(ex, "EverestMain.EverstMain_Load")
        Finally
            Me.Cursor = Cursors.Arrow
            objXmlDoc = Nothing
        End Try


    End Sub


    ''' <summary>
    ''' Keeps the form either minimized or maximized: any other state, including a restore to normal
    ''' size, is forced back to Maximized. The search dialog is closed whenever the form minimizes.
    ''' </summary>
    Private Sub EverestMain_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            'If startup view is nothing that means app is being closed
            If Not IsNothing(StartupViewInst) Then
                StartupViewInst.SetPosition()
            End If
            If WindowState = FormWindowState.Minimized Then
                _searchDialog.Close()
                Me.WindowState = FormWindowState.Minimized
            Else
                Me.WindowState = FormWindowState.Maximized
            End If
        Catch ex As Exception
            LogException(ex, "EverestMain.EverestMain_Resize")
        End Try
    End Sub
#End Region

#Region " File Menu "

    ''' <summary>
    ''' This item and mnuFromIB both call NewInteractivity, but unlike mnuNew they skip the core
    ''' pack check and the new-interactivity flags.
    ''' </summary>
    Private Sub mnuFromMediaExplorer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFromMediaExplorer.Click
        Try
            MenuToolbarViewInst.NewInteractivity()
        Catch ex As Exception
            LogException(ex, "EverestMain.mnuFromMediaExplorer_Click")
        End Try
    End Sub

    Private Sub mnuFromMyRaptivity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFromMyRaptivity.Click
        Try
            MenuToolbarViewInst.OpenMyRaptivityExplorer()

        Catch ex As Exception
            LogException(ex, "EverestMain.mnuFromMyRaptivity_Click")
        End Try
    End Sub

    Private Sub mnuMyRaptivity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMyRaptivity.Click
        Try
            ' Calls CIMController.Main directly rather than going through MenuToolbarViewInst.
            CIM_Builder.CIMController.Main()

        Catch ex As Exception

            LogException(ex, "EverestMain.mnuMyRaptivity_Click")
        End Try
    End Sub

    Private Sub mnuFromIB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFromIB.Click


        Try
            MenuToolbarViewInst.NewInteractivity()


        Catch ex As Exception
            LogException(ex, "EverestMain.mnuFromIB_Click")
        End Try
    End Sub

    Private Sub mnuFromCIM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFromCIM.Click
        Try
            MenuToolbarViewInst.OpenMyRaptivityExplorer()
        Catch ex As Exception
            LogException(ex, "EverestMain.mnuFromCIM_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The flags are set before the pack check, so they change even when the extended-date message
    ''' blocks creation. Only an activated pack with an extended date blocks it; a pack that is not
    ''' activated still creates a new interactivity.
    ''' </summary>
    Private Sub mnuNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNew.Click

        Try

            AfterNewIntClose = False
            NewInterActFlag = True

            REM Check COREPACK Activation
            Dim ExtendedDatePopup As Boolean = False
            If IsPackActivated(GetString("RAPTIVITY_COREPACK"), ExtendedDatePopup) Then
                REM if activated and date has already been extended 
                If ExtendedDatePopup Then
                    MsgBox(GetString("EXTENDED_DAYS"), MsgBoxStyle.Information, INIManager.ApplicationName)
                Else
                    MenuToolbarViewInst.NewInteractivity()

                End If
            Else
                MenuToolbarViewInst.NewInteractivity()
            End If

        Catch ex As Exception
            LogException(ex, "EverestMain.mnuNew_Click")
        End Try
    End Sub

#End Region

#Region "Tools Menu"

    Private Sub mnuFlashSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFlashSettings.Click

        Try
            ' Relies on HelpNamespace having been set from ApplicationControllerInst.HelpFile
            ' during Load; the topic is opened by its file name.
            hlpContent.SetHelpKeyword(Me, "Flash Player Requirements.htm")
            Help.ShowHelp(Me, hlpContent.HelpNamespace, HelpNavigator.Topic, "Flash Player Requirements.htm")
        Catch ex As Exception
            LogException(ex, "EverestMain.mnuFlashSettings_Click")
        End Try

    End Sub

    ''' <summary>
    ''' The current font name and size are copied into the view and Load is called before Show. The
    ''' values are read back right after Show returns. The cursor is reset in Finally even if the
    ''' view throws.
    ''' </summary>
    Public Sub mnuFontSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFontSettings.Click
        Dim FontSetting As TextFontSettingsView
        Try
            Cursor.Current = Cursors.WaitCursor
            FontSetting = New TextFontSettingsView
            FontSetting.TextFontName = Me.TextFontName
            FontSetting.TextFontSize = Me.TextFontSize
            FontSetting.Load()
            Cursor.Current = Cursors.Arrow
            FontSetting.Show()
            Me.TextFontName = FontSetting.TextFontName
            Me.TextFontSize = FontSetting.TextFontSize
        Catch ex As Exception
            LogException(ex, "EverestMain.mnuFontSettings_Click")
        Finally
            FontSetting = Nothing
            Cursor.Current = Cursors.Arrow
        End Try

    End Sub

#End Region

#Region "Help Menu"

    Private Sub mnuRaptivityWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRaptivityWeb.Click
        Dim ConStr As String = String.Empty
        Dim path As String = String.Empty
        Try
            ' The address comes from the RaptivityOnTheWeb app setting. If the key is absent, Get
            ' returns Nothing and Process.Start throws, which is logged.
            path = System.Configuration.ConfigurationSettings.AppSettings.Get("RaptivityOnTheWeb")
            System.Diagnostics.Process.Start(path)
        Catch ex As Exception
            LogException(ex, "EverestMain.mnuRaptivityWeb_Click")
        End Try
    End Sub

    Private Sub menuActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuActivate.Click
        Try

            Try

                ' A False return only shows the no-permission message; the upgrade state below is
                ' refreshed either way.
                If lObjLicense.ActivateProduct = False Then
                    MsgBox(GetString("ACTN_NOPERM"), vbCritical)

                End If


                Try

                    ' VB string comparison treats Nothing as "", so a Nothing, empty or "NA"
                    ' serial key disables upgrade; any other value enables it. Both comparisons
                    ' are evaluated because Or does not short-circuit.
                    If lObjLicense.SerialKey = "" Or lObjLicense.SerialKey = "NA" Then
                        RaptivityToolstripMenu.UpgradeEnabledDisabled(False)
                    Else
                        RaptivityToolstripMenu.UpgradeEnabledDisabled(True)
                    End If
                Catch ex As Exception
                    LogException(ex, "EverestMain.menuActivate_Click")
                End Try


            Catch ex As Exception
                LogException(ex, "EverestMain.menuActivate_Click")
            End Try
        Finally
        End Try
    End Sub

    Private Sub menuDeactivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuDeactivate.Click
        Try
            Try

                ' Deactivation follows the same refresh pattern as activation, then checks for a
                ' pending action.
                If lObjLicense.DeactivateProduct() = False Then
                    MsgBox(GetString("DEACTN_NOPERM"), vbCritical)
                End If


                Try

                    If lObjLicense.SerialKey = "" Or lObjLicense.SerialKey = "NA" Then
                        RaptivityToolstripMenu.UpgradeEnabledDisabled(False)
                    Else
                        RaptivityToolstripMenu.UpgradeEnabledDisabled(True)
                    End If
                Catch ex As Exception
                    LogException(ex, "EverestMain.menuDeactivate_Click")
                End Try

                ' The check is case-insensitive through ToLower. A pending deactivation shows a
                ' closing notice, exits through MenuToolbarViewInst and then closes the main form
                ' if it still exists. A Nothing ActionPending throws here and is logged.
                If lObjLicense.ActionPending.ToLower.Equals("deactivation") Then
                    MsgBox(GetString("RAPTIVITY_CLOSING"), MsgBoxStyle.Information, INIManager.ApplicationName)
                    MenuToolbarViewInst.ExitApllication()
                    If GlobalVars.EverestMainInst IsNot Nothing Then
                        GlobalVars.EverestMainInst.Close()
                    End If

                End If
            Catch ex As Exception
                LogException(ex, "EverestMain.menuDeactivate_Click")
            End Try
        Finally
        End Try
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuServerSettings.Click
        Dim objfrmServersSettings As frmServersSettings
        Dim objServer As ServerSettings
        Dim InfoString As String = String.Empty
        Dim FolderPath As String = ""
        Dim ServerXmlPath As String = ""
        Try
            lObjINIManger = Utils.GetSingletonINIObject
            objServer = New ServerSettings
            ' The settings file is read from <all-users app
            ' data>\<ApplicationName>\SeverSettings.xml. ServerXml must be set before
            ' ParseServerXML.
            FolderPath = System.IO.Path.Combine(Utils.AllUsersApplicationDataPath, lObjINIManger.ApplicationName)
            ServerXmlPath = System.IO.Path.Combine(FolderPath, "SeverSettings.xml")

            objServer.ServerXml = ServerXmlPath

            objServer.ParseServerXML()

            ' The parsed settings object is passed to the modal dialog, which is disposed once it
            ' closes.
            objfrmServersSettings = New frmServersSettings()
            objfrmServersSettings.FrmServerSettings = objServer
            objfrmServersSettings.ShowDialog()
            objServer = Nothing
            If Not IsNothing(objfrmServersSettings) Then
                objfrmServersSettings.Dispose()
                objfrmServersSettings = Nothing
            End If
        Catch ex As Exception
            LogException(ex, "EverestMain.MenuItem2_Click")
        End Try
    End Sub

#End Region

#Region "Customization Methods"

    Private Sub btnDetailCustomization_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDetailCustomization.Click

        Try
            ' The editor made anew takes the place of the one shown, as the menu's Detailed
            ' customization does.
            ApplicationControllerInst.ShowCustomizationEditor()
        Catch ex As Exception
            LogException(ex, "EverestMain.btnDetailCustomization_Click")
        End Try

    End Sub

    Private Sub btnWizardCustomization_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizardCustomization.Click

        Try
            InteractivityEditorViewInst.WizardCustomization()
        Catch ex As Exception
            LogException(ex, "EverestMain.btnWizardCustomization_Click")
        End Try

    End Sub

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click

        Try
            InteractivityEditorViewInst.Preview()
        Catch ex As Exception
            LogException(ex, "EverestMain.btnPreview_Click")
        End Try

    End Sub

#End Region

#Region "Toolbar Click Methods"

    ''' <summary>
    ''' Same flow as mnuNew_Click: flags are set first, and only an activated pack with an extended
    ''' date shows the message instead of creating.
    ''' </summary>
    Private Sub tlbnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbnew.Click
        Try

            AfterNewIntClose = False
            NewInterActFlag = True

            REM Check COREPACK Activation
            Dim ExtendedDatePopup As Boolean = False
            If IsPackActivated(GetString("RAPTIVITY_COREPACK"), ExtendedDatePopup) Then
                REM if activated and date has already been extended 
                If ExtendedDatePopup Then
                    MsgBox(GetString("EXTENDED_DAYS"), MsgBoxStyle.Information, INIManager.ApplicationName)
                Else
                    MenuToolbarViewInst.NewInteractivity()
                End If
            Else
                MenuToolbarViewInst.NewInteractivity()
            End If

        Catch ex As Exception
            LogException(ex, "EverestMain.tlbnew_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same core pack gate as the New commands, then opens with the argument True.
    ''' </summary>
    Public Sub tlbOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbOpen.Click
        Try

            REM Check COREPACK Activation
            Dim ExtendedDatePopup As Boolean = False
            If IsPackActivated(GetString("RAPTIVITY_COREPACK"), ExtendedDatePopup) Then
                REM if activated and date has already been extended 
                If ExtendedDatePopup Then
                    MsgBox(GetString("EXTENDED_DAYS"), MsgBoxStyle.Information, INIManager.ApplicationName)
                Else
                    MenuToolbarViewInst.OpenInteractivity(True)
                End If
            Else
                MenuToolbarViewInst.OpenInteractivity(True)
            End If

        Catch ex As Exception
            LogException(ex, "EverestMain.tlbOpen_Click")
        End Try
    End Sub

    Private Sub tlbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbSave.Click
        Try
            MenuToolbarViewInst.SaveWithoutAsking()
        Catch ex As Exception
            LogException(ex, "EverestMain.tlbSave_Click")
        End Try
    End Sub

    Private Sub tblDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tblDelete.Click
        Try
            MenuToolbarViewInst.DeleteInteractivity()
        Catch ex As Exception
            LogException(ex, "EverestMain.tblDelete_Click")
        End Try
    End Sub

    Private Sub tlbPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbPreview.Click
        Try
            MenuToolbarViewInst.Preview()
        Catch ex As Exception
            LogException(ex, "EverestMain.tlbPreview_Click")
        End Try
    End Sub

    Private Sub tlbPublish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbPublish.Click
        Try
            ' The editor is paused before publishing starts.
            InteractivityEditorViewInst.Pause()
            MenuToolbarViewInst.Publish()
        Catch ex As Exception
            LogException(ex, "EverestMain.tlbPublish_Click")
        End Try
    End Sub

    Private Sub tlbHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbHelp.Click
        Try
            ' Uses the help file set during Load and opens the introduction topic by its file
            ' name.
            hlpContent.SetHelpKeyword(Me, "Introducing Raptivity.htm")
            Help.ShowHelp(Me, hlpContent.HelpNamespace, HelpNavigator.Topic, "Introducing Raptivity.htm")
        Catch ex As Exception
            LogException(ex, "EverestMain.tlbHelp_Click")
        End Try
    End Sub

#End Region

End Class
