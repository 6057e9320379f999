#Region "Imports"

Imports System.Runtime.InteropServices
Imports System.Xml
Imports REnginePublisher
Imports System.IO
Imports REngineManifestMaker
Imports System.Threading
Imports REngineCustomization
Imports REnginePathManager
Imports REngineSFO.PostMessage
Imports RaptivityObjects
Imports REngineInteractionManager
Imports System.Net
Imports System.Text.RegularExpressions
Imports REnginePermitManager.REnginePermitManager
Imports REnginePermitManager.Constants
Imports RaptivityObjects.ApplicationController
Imports Raptivity

#End Region

''' <summary>
''' Main mdi parent form
''' </summary>
Partial Public Class EverestMain
    Inherits System.Windows.Forms.Form

#Region "Variables And Constants"

    ''' <summary>
    ''' Stored as a String even though the SearchString property takes an Object, because its setter
    ''' converts with CStr first.
    ''' </summary>
    Private _searchString As String = String.Empty

    Dim _elementLeftPos As Int32 = 5
    Dim _topFactor As Int32 = 30

    Dim _elementTopPos As Int32 = 0

    Dim _cacheList As New System.Windows.Forms.AutoCompleteStringCollection

    ''' <summary>
    ''' Empty until UpdateLocalXml reads it from the "SERVER_PATH" resource string, so it only holds
    ''' a usable base for downloads after that call.
    ''' </summary>
    Private SERVER_PATH As String = String.Empty
    ''' <summary>
    ''' DownloadUpgradeRelatedFiles requests this folder's listing page, scans it for links, and
    ''' builds each download address by appending a bare file name to this base.
    ''' </summary>
    Dim UPGRADE_SERVER_PATH As String = "http://licensing.vendor.example/productsetup/Upgrade/"
    ''' <summary>
    ''' Shared by DownloadUpgradeRelatedFiles and Upgrade_click: downloaded upgrade files land here
    ''' and are read or started from here. It ends with a separator, so file names can be appended
    ''' directly.
    ''' </summary>
    Dim LOCAL_PATH As String = Utils.AllUsersApplicationDataPath + "\" + Utils.ApplicationName + "\" + "UpgradeData" + "\"

    ''' <summary>
    ''' Folder holding the local search-term XML that UpdateLocalXml checks and may overwrite with
    ''' the server copy.
    ''' </summary>
    Dim LOCAL_PATHHelp As String = Utils.AllUsersApplicationDataPath + "\" + Utils.ApplicationName + "\" + _
                                   "Interactivities" + "\" + _
                                   "IDX" + "\"
    ''' <summary>
    ''' Downloaded into LOCAL_PATH and started from there only after the user confirms an upgrade in
    ''' Upgrade_click.
    ''' </summary>
    Dim RaptivityUpgardeExeName As String = "RaptivityUpgrade.exe"

#End Region
#Region "Constructor"

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <remarks>
    ''' All Form controls (GUI-elements) are initialized from InitializeComponent methods,
    ''' defined inside hidden region of the code 
    ''' </remarks>
    Public Sub New()
        ''Note: Do not place any code before InitializeComponent() call.
        ''All Form controls (GUI-elements) are initialized from InitializeComponent methods, defined inside hidden region of the code 
        InitializeComponent()

        ' The Me.Controls property contains all the controls on the form.
        For Each oChildControl As Control In Me.Controls
            ' Each child control gets its own Try, so one failed cast is logged and the loop moves
            ' on to the rest.
            Try
                ' An MDI parent hosts its child windows in an MdiClient control whose default
                ' background differs from the form's. Copying BackColor makes the child area match
                ' the rest of the form.
                If TypeOf oChildControl Is MdiClient Then
                    Dim oMdiWindow As MdiClient = DirectCast(oChildControl, MdiClient)
                    oMdiWindow.BackColor = Me.BackColor
                End If
            Catch ex As InvalidCastException
                Utils.LogException(ex, "EverestMain.New")
            End Try
        Next

        ' The license object is kept in a form field because other handlers here read its serial
        ' key and pack list later.
        lObjLicense = Utils.GetSingletonLicenseObject
        Dim lStrInstalledPath As String
        Dim lStrIconName As String
        Try
            ' The icon file is expected in the install folder, named after the application. For
            ' example, AppName "Demo" gives "Demo.ico" there. If the file is missing, the
            ' exception is logged and the form keeps its default icon and caption, because the
            ' title is only set after the icon loads.
            lStrInstalledPath = lObjLicense.ApplicationInstalledPath

            lStrIconName = lObjLicense.AppName & ".ico"

            Me.Icon = New Icon(IO.Path.Combine(lStrInstalledPath, lStrIconName))

            Me.Text = lObjLicense.AppName

        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.New")
        End Try

    End Sub

#End Region

#Region "Event Handlers"

#Region "Button actions"

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        ' Each visible button forwards to the matching toolbar item, so the toolbar handler holds
        ' the only copy of the command logic.
        tlbnew.PerformClick()
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        tlbOpen.PerformClick()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        tlbSave.PerformClick()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        tblDelete.PerformClick()
    End Sub

    Private Sub btnPreviewTB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreviewTB.Click
        tlbPreview.PerformClick()
    End Sub

    Private Sub btnPublish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPublish.Click
        tlbPublish.PerformClick()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        tlbHelp.PerformClick()
    End Sub

    ' The glass buttons run the handlers of the plain buttons, which stay hidden (a hidden button's
    ' PerformClick does nothing).
    Private Sub btnDetailedCustGlass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDetailedCustGlass.Click
        ' The glass button's sender and event args are passed on unchanged, so the plain handler
        ' sees the glass button as its sender.
        btnDetailCustomization_Click(sender, e)
    End Sub

    Private Sub btnWizardCustGlass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizardCustGlass.Click
        btnWizardCustomization_Click(sender, e)
    End Sub

    Private Sub btnPreviewGlass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreviewGlass.Click
        btnPreview_Click(sender, e)
    End Sub

#End Region


    Private Sub panBottom_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panBottom.Paint
        ' The alpha of 100 makes the grey border partly transparent over whatever the panel paints
        ' behind it.
        ControlPaint.DrawBorder(e.Graphics, Me.ClientRectangle, Color.FromArgb(100, 90, 92, 97), ButtonBorderStyle.Solid)
    End Sub

    Private Sub mnuImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImport.Click
        Try
            ' Exceptions from the dialog or the editor are logged here, so a failed import never
            ' escapes the menu click.
            ImportInteractivtyFromSmallXML()
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.mnuImport_Click")
        End Try
    End Sub

#Region "Export Related Function Calls - Raptivity 5.0 Changes"

    ''' <summary>
    ''' Imports the values of an exported interactivity XML into the open interactivity: the
    ''' customization form is closed, and detailed customization opens again on the chosen file's
    ''' values (the interaction manager applies them) in its place, as ShowCustomizationEditor does.
    ''' </summary>
    Private Sub ImportInteractivtyFromSmallXML()
        ' Only .xml files are offered. Cancelling the dialog returns early, but the Finally block
        ' still runs and clears IsImport.
        Dim objOpenFile As OpenFileDialog
        Try
            objOpenFile = New OpenFileDialog()
            objOpenFile.Filter = "XML File(*.xml)|*.xml"
            If objOpenFile.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
            ' The chosen path is placed on the interaction manager before ShowCustomizationEditor
            ' runs, so the editor finds it when it opens.
            GlobalVars.InteractionManager.ImportXMLPath = objOpenFile.FileName
            ' IsImport is raised only for the duration of the ShowCustomizationEditor call. The
            ' Finally block lowers it again whether the call succeeds, throws, or the user
            ' cancels.
            GlobalVars.ApplicationControllerInst.IsImport = True
            GlobalVars.ApplicationControllerInst.ShowCustomizationEditor()
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.ImportInteractivtyFromSmallXML")
        Finally
            GlobalVars.ApplicationControllerInst.IsImport = False
        End Try
    End Sub

    Private Sub ExportInteractivityToSmallXML()
        Try
            ' Both export menus go through the same controller method and differ only in the
            ' ExportFileType value passed.
            GlobalVars.ApplicationControllerInst.ExportInteractivity(REngineCustomization.Utils.ExportFileType.XML)
        Catch ex As Exception
            Utils.LogException(ex, "ExportInteractivityToSmallXML")
        End Try
    End Sub

    Private Sub ExportInteractivityToXLS()
        ' This path has no local Try, so any exception from the controller surfaces in the menu
        ' click handler that calls it.
        GlobalVars.ApplicationControllerInst.ExportInteractivity(REngineCustomization.Utils.ExportFileType.XLS)
    End Sub

    Private Sub ExportAsXMLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportAsXMLToolStripMenuItem.Click
        ExportInteractivityToSmallXML()
    End Sub

    Private Sub ExportAsExcelWorkBookXLSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportAsExcelWorkBookXLSToolStripMenuItem.Click
        ExportInteractivityToXLS()
    End Sub

#End Region

#Region "Help-Write To Support"

    Public Sub mnuWriteToSupport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWriteToSupport.Click

        Try

            Dim SendPackDetails As String = String.Empty
            Dim SendOS As String = String.Empty
            ' The mail text is built as a URL-style body in which %0A stands for a line break. The
            ' result is passed to the mailto: handler that the shell registers.
            Dim EmailID As String = "support@vendor.example"
            Dim UrlLink As String = String.Empty
            Dim urlBrowserTitle As String = String.Empty
            Dim SubText As String = "A Query to Raptivity Support"

            SendOS = "Hello Support,%0A%0AI have a query/issue with Raptivity as mentioned below:%0A%0A"
            SendOS = SendOS + "................................................................................%0A%0A%0A"
            SendOS = SendOS + ".................PLEASE DO NOT DELETE THIS INFORMATION. WE WILL BE USING IT TO SERVE YOU BETTER.........................."

            ''Serial key
            SendOS += "%0A%0ASerial Key: " & lObjLicense.SerialKey
            SendOS += "%0ARaptivity version : " & GlobalVars.ApplicationControllerInst.EvrestVersion
            SendOS += "%0A%0APacks Installed: "
            Dim packCountIndex As Int32 = 0
            For packCountIndex = 0 To lObjLicense.PackList.Count - 1
                ' Packs are numbered from 1 in the mail body. For example, index 0 becomes "1. "
                ' followed by the pack name, version and activated flag.
                SendOS += "%0A" & packCountIndex + 1 & ". " & lObjLicense.PackList(packCountIndex).PackName & "  V: " & lObjLicense.PackList(packCountIndex).PackVersion & "  Activated:  " & lObjLicense.PackList(packCountIndex).Activated
            Next
            SendOS += "%0A%0AOperating System : "
            SendOS += "%0AOS FullName: " & My.Computer.Info.OSFullName
            Try
                ' A processor identifier containing "x86" is reported as 32-bit, and any other
                ' identifier as 64-bit. If the registry key or value is missing, the resulting
                ' exception is swallowed and the architecture line is simply left out.
                Dim macType As String = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Hardware\Description\System\CentralProcessor\0").GetValue("Identifier").ToString()

                If macType.Contains("x86") Then
                    SendOS += "%0AOS Architecture: " & "32 bit Machine%0A%0A"
                Else
                    SendOS += "%0AOS Architecture: " & "64 bit Machine%0A%0A"
                End If
            Catch ex As Exception

            End Try

            Try
                ' If no mail handler can be started, the Catch falls back to opening the contact
                ' web page in the browser found under the Program Files folder.
                System.Diagnostics.Process.Start("mailto:" & EmailID & "?subject=" & SubText & "&body=" & SendOS)
            Catch ex As Exception
                UrlLink = "http://www.vendor.example/contact"
                Dim ProgramFilesPath = Environ("PROGRAMFILES")
                Shell("" & ProgramFilesPath & "\Internet Explorer\iexplore.exe " & UrlLink, AppWinStyle.MaximizedFocus)
            End Try

        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.mnuWriteToSupport_Click")
        End Try

    End Sub


    ''' <summary>
    ''' Returns no value, so callers receive Nothing. Every failure, including a missing folder or a
    ''' locked file, is only logged.
    ''' </summary>
    Public Function CreateFileForLicenseInfo()
        Try
            Dim filePath As String
            filePath = Utils.AllUsersApplicationDataPath + "\Raptivity\LicenseInfo.txt"
            Dim writer As StreamWriter
            Dim packDetailsList As String
            ' The date is written day/month/year without zero padding. For example, 5 March gives
            ' "5/3/" followed by the year and the short time.
            Dim dateInfo As String = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " " & DateTime.Now.ToShortTimeString
            ' Any existing file is deleted first, so the output always reflects only the current
            ' license and system details.
            If File.Exists(filePath) Then
                File.Delete(filePath)
            End If
            writer = File.CreateText(filePath)
            writer.WriteLine("Raptivity license key : " & lObjLicense.SerialKey)
            writer.WriteLine(" ")
            writer.WriteLine("Raptivity version : " & GlobalVars.ApplicationControllerInst.EvrestVersion)
            writer.WriteLine(" ")
            writer.WriteLine("Packs Installed: ")
            Dim packCountIndex As Int32 = 0
            For packCountIndex = 0 To lObjLicense.PackList.Count - 1
                packDetailsList += lObjLicense.PackList(packCountIndex).PackName & "Version: " & lObjLicense.PackList(packCountIndex).PackVersion & "Activated:  " & lObjLicense.PackList(packCountIndex).Activated
                writer.WriteLine("" & packCountIndex + 1 & ". " & lObjLicense.PackList(packCountIndex).PackName & "  Version: " & lObjLicense.PackList(packCountIndex).PackVersion & "  Activated:  " & lObjLicense.PackList(packCountIndex).Activated)
            Next
            writer.WriteLine(" ")
            writer.WriteLine("Operating System : ")
            writer.WriteLine("OS FullName: " & My.Computer.Info.OSFullName)
            writer.WriteLine("OS Platform: " & My.Computer.Info.OSPlatform)
            writer.WriteLine("OS Version: " & My.Computer.Info.OSVersion)
            Try
                ' Uses the same x86 test as the support mail. A registry failure skips the
                ' architecture line but still writes the rest of the file.
                Dim macType As String = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Hardware\Description\System\CentralProcessor\0").GetValue("Identifier").ToString()

                If macType.Contains("x86") Then
                    writer.WriteLine("OS Architecture: " & "32 bit Machine")
                Else
                    writer.WriteLine("OS Architecture: " & "64 bit Machine")
                End If
            Catch ex As Exception

            End Try
            writer.WriteLine(" ")
            writer.WriteLine("Created on : " & dateInfo)
            ' Closing the writer flushes the text to disk. An exception thrown before this line
            ' leaves the writer open until it is collected.
            writer.Close()
            writer = Nothing
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.CreateFile")
        End Try
    End Function

#End Region

    ''' <summary>
    ''' When the Updates form is displayed at first time when no IM is opened, then the list of recently IM names will be 
    ''' updated when user opens a new IM
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub pnlUpdateScreen_VisibleChanged(sender As Object, e As EventArgs) Handles pnlUpdateScreen.VisibleChanged
        Try
            ' Both conditions are evaluated because And does not short-circuit. The cast below
            ' assumes the first child control is the updates screen, and any other type throws an
            ' InvalidCastException that gets logged.
            If pnlUpdateScreen.Visible And pnlUpdateScreen.Controls.Count > 0 Then

                ' Reloading the recent names each time the panel becomes visible picks up files
                ' opened since the screen was last shown.
                DirectCast(pnlUpdateScreen.Controls.Item(0), NewUpdatesScreen).LoadRecentOpened_IM_Names()

            End If

        Catch ex As Exception

            Utils.LogException(ex, ":pnlUpdateScreen_VisibleChanged")
        End Try
    End Sub

    ''' <summary>
    ''' A new two-pixel pen is created on every paint. Exceptions are swallowed so a paint failure
    ''' cannot break the tooltip panel.
    ''' </summary>
    Private Sub pnltooltip_Paint(sender As Object, e As PaintEventArgs) Handles pnltooltip.Paint
        Try
            ''Bug 3519 Changed Tooltip Line from Custom to Solid
            e.Graphics.DrawRectangle(New Pen(ColorTranslator.FromHtml("#d4d4a3"), 2), pnltooltip.ClientRectangle)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtSearchbox_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtSearchbox.KeyDown

        Try

            ' Only Enter with non-blank text opens the search window. Whitespace-only input is
            ' ignored.
            If (e.KeyCode = Keys.Enter) And (txtSearchbox.Text.Trim.Length <> 0) Then

                Dim txtPt As Integer

                txtPt = Me.txtSearchbox.Top

                ' A new search form is created on every search, and the field then points at the
                ' newest one. The other handlers close it through this field.
                _searchDialog = New frmSearchForm
                _searchDialog.DisposeObject()
                _searchDialog.FillSearchTermData()
                _searchDialog.FillCacheList()

                _searchDialog.SearchString = txtSearchbox.Text.Trim()

                ' The window is placed just below the toolbar panel. The 430-pixel offset from the
                ' panel's right edge lines up with SearchTextContainer.Left in the KeyPress and
                ' Click handlers.
                _searchDialog.Top = ToolStripPanel1.Top + (txtSearchbox.Height)

                _searchDialog.Left = ToolStripPanel1.Right - 430

                _searchDialog.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

                ' The form is shown modeless, so typing continues in the toolbar box while results
                ' are open. The existing comment explains why it is not added as an MDI child.
                _searchDialog.Show()
                _searchDialog.Focus()
                _searchDialog.ShowInTaskbar = False

                ''adding frmSearchForm to the controls of the mdi parent will not work

            End If

        Catch ex As Exception
            Utils.LogException(ex, ":txtSearchbox_KeyDown")
        End Try

    End Sub


    Private Sub txtSearchbox_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearchbox.KeyPress

        Try

            ' The box is widened to the search window's width on each key press. If no search
            ' window has been created yet, this throws, the error is logged, and e.Handled is left
            ' false, so the key is accepted.
            txtSearchbox.Width = _searchDialog.Width - 24
            SearchTextContainer.Width = _searchDialog.Width
            ''bug - 488
            txtSearchbox.Left = ToolStripPanel1.Right - 405
            SearchTextContainer.Left = ToolStripPanel1.Right - 430

            ' Matches a character made up only of letters, digits, hyphens or whitespace. Setting
            ' e.Handled to True discards any other character, except the listed control keys.
            Dim _regexToMatchSearchTerm As New System.Text.RegularExpressions.Regex("^([a-zA-Z0-9\-\s]+)$")

            e.Handled = Not (_regexToMatchSearchTerm.IsMatch(e.KeyChar) Or _
                    e.KeyChar = ChrW(Keys.Back) Or _
                    e.KeyChar = ChrW(Keys.Right) _
                    Or e.KeyChar = ChrW(Keys.Space))

        Catch ex As Exception
            Utils.LogException(ex, ":txtSearchbox_KeyPress")
        End Try

    End Sub

    Private Sub txtSearchbox_TextChanged(sender As Object, e As System.EventArgs) Handles txtSearchbox.TextChanged
        Try
            ' Any edit closes the open result window, so results never stay on screen for text
            ' that has changed.
            _searchDialog.Close()
            If txtSearchbox.Text = String.Empty Then
                ' An emptied box returns to its compact layout. The container is 20 pixels wider
                ' than the text box here, while the expanded layout uses a 24-pixel difference.
                txtSearchbox.Width = 137
                SearchTextContainer.Width = 157
                txtSearchbox.Location = CType(SearchTextOriLoc, Point)
                SearchTextContainer.Location = CType(SerchContLoc, Point)
            End If
        Catch ex As Exception
            Utils.LogException(ex, ":txtSearchbox_TextChanged")
        End Try
    End Sub

    Private Sub txtSearchbox_Click(sender As Object, e As System.EventArgs) Handles txtSearchbox.Click
        Try
            _searchDialog.Close()
            ' The expanded layout places the text box 25 pixels right of the container (430 minus
            ' 405) and 24 pixels narrower than it, sized to the search window's width.
            SearchTextContainer.Width = _searchDialog.Width
            txtSearchbox.Left = ToolStripPanel1.Right - 405
            txtSearchbox.Width = SearchTextContainer.Width - 24
            SearchTextContainer.Left = ToolStripPanel1.Right - 430
        Catch ex As Exception
            Utils.LogException(ex, ":txtSearchbox_Click")
        End Try
    End Sub

    Private Sub mnuFlashPublish_Click(sender As System.Object, e As System.EventArgs) Handles mnuFlashPublish.Click

        Try
            ' Exactly one publish flag is True when the shared "AcceptPublishSettings" command
            ' runs, and it marks which menu item the user picked.
            Utils.FlashPublishMenu = True
            Utils.HTML5PublishMenu = False
            GlobalVars.ApplicationControllerInst.ExecuteCommand("AcceptPublishSettings")
        Catch ex As Exception

            Utils.LogException(ex, "EverestMain.mnuFlashPublish_Click")

        End Try

    End Sub

    Private Sub mnuHTML5Publish_Click(sender As System.Object, e As System.EventArgs) Handles mnuHTML5Publish.Click

        Try
            Utils.FlashPublishMenu = False
            Utils.HTML5PublishMenu = True
            GlobalVars.ApplicationControllerInst.ExecuteCommand("AcceptPublishSettings")
        Catch ex As Exception

            Utils.LogException(ex, "EverestMain.mnuHTML5Publish_Click")
        End Try

    End Sub

    Private Sub mnuPublish_MouseHover(sender As System.Object, e As System.EventArgs) Handles mnuPublish.MouseHover

        Try
            ''If Html5 is enbaled enable publish as html5 option

            If (GlobalVars.InteractivityInst.IsHTML5Enabled) Then

                mnuHTML5Publish.Enabled = True

            Else

                mnuHTML5Publish.Enabled = False

            End If

        Catch ex As Exception

            Utils.LogException(ex, "EverestMain.mnuPublish_Click")
        End Try

    End Sub

    Public Sub Upgrade_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim packNode As XmlNode = Nothing
            Dim licNode As XmlNode = Nothing
            Dim installVersion As String = String.Empty
            Dim packName As String = String.Empty
            Dim licDoc As XmlDocument = Nothing
            Dim packNameDoc As New XmlDocument()
            Dim packNameList As String = String.Empty
            Dim isUpgradeAvailable As Boolean = False

            ' This local variable shadows the field of the same name with an identical path, so
            ' files downloaded through the field's path are found here.
            Dim LOCAL_PATH As String = Utils.AllUsersApplicationDataPath + "\" + Utils.ApplicationName + "\" _
                                                       + "UpgradeData" + "\"
            If (Not System.IO.Directory.Exists(LOCAL_PATH)) Then

                System.IO.Directory.CreateDirectory(LOCAL_PATH)

            End If

            ' The pack list is fetched before the license file is read. If the download fails, the
            ' error is only logged and Load below reads whatever copy is already on disk; if there
            ' is none, it throws to the outer Catch.
            DownloadUpgradeRelatedFiles("PackNameXml.xml")
            packNameList = LOCAL_PATH + "PackNameXml.xml"
            licDoc = Utils.LoadLicenseXML(Utils.LicenceFilePath)
            packNameDoc.Load(packNameList)
            licNode = licDoc.SelectSingleNode("//Licenses")
            For Each packNode In licNode.ChildNodes
                Dim latestVerion As String = String.Empty
                packName = packNode.Attributes("name").Value
                installVersion = packNode.Attributes("version").Value
                ' Looks up the server's entry for each licensed pack by its name attribute. Packs
                ' that the server list does not contain are skipped.
                Dim packDocNode As XmlNode = packNameDoc.SelectSingleNode("//PackInfo//Pack[@name='" & packName & "']")
                If (Not packDocNode Is Nothing) Then


                    latestVerion = packDocNode.Attributes("version").Value
                    ' Versions are compared as strings in text order. For example, "2.0" < "3.1"
                    ' is true, so the loop stops at the first pack that is behind.
                    If installVersion < latestVerion Then
                        isUpgradeAvailable = True
                        Exit For

                    End If
                End If

            Next
            If isUpgradeAvailable Then

                Try
                    Dim result As Int32 = 0

                    result = MsgBox(Utils.GetString("UpgradeConfirmation"), MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, _
                               Utils.GetString("Everest"))
                    ' Of the Yes, No and Cancel choices, only Yes downloads the upgrade program
                    ' and starts it from LOCAL_PATH.
                    If result = MsgBoxResult.Yes Then

                        DownloadUpgradeRelatedFiles(RaptivityUpgardeExeName)

                        System.Diagnostics.Process.Start(LOCAL_PATH + RaptivityUpgardeExeName)

                    End If

                Catch ex As Exception

                End Try

            Else

                MsgBox(Utils.GetString("UpgradeAlready"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, _
                          Utils.GetString("Everest"))

            End If

        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.Upgrade_click")
        End Try
    End Sub


    Public Sub DownloadUpgradeRelatedFiles(ByVal Filename As String)
        Try
            Dim filePath As String = String.Empty
            Dim Targetfilename As String = String.Empty
            ' The listing request times out after 5 seconds. A timeout or HTTP error ends the
            ' method through the outer Catch with a log entry, and nothing is downloaded.
            Dim request As HttpWebRequest = CType(WebRequest.Create(UPGRADE_SERVER_PATH), HttpWebRequest)
            'Set 5 sec timeout to get the page
            request.Timeout = 5000
            Dim response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
            Dim reader As New System.IO.StreamReader(response.GetResponseStream)
            Dim html As String = reader.ReadToEnd()
            Dim regLink As Regex
            ' Captures each href attribute up to its closing quote. The match value still includes
            ' the leading href=" text.
            regLink = New Regex("href=\""([^\""]*)", RegexOptions.IgnoreCase)
            Dim matches As MatchCollection = regLink.Matches(html)
            If matches.Count > 0 Then
                Dim match As Match
                For Each match In matches
                    If match.Success Then
                        ' Replace is case-sensitive, so only links written as
                        ' HREF="/productsetup/Upgrade/ reduce to a bare file name. For example,
                        ' HREF="/productsetup/Upgrade/PackNameXml.xml becomes "PackNameXml.xml"
                        ' and matches the requested name.
                        Targetfilename = match.Value.Replace("HREF=""/productsetup/Upgrade/", String.Empty)
                        Try

                            If Filename = Targetfilename Then

                                Try
                                    ' Any old copy is removed before downloading. A failed delete
                                    ' is ignored, and the download then tries to overwrite the
                                    ' file.
                                    If System.IO.File.Exists(LOCAL_PATH + Targetfilename) Then
                                        System.IO.File.Delete(LOCAL_PATH + Targetfilename)
                                    End If
                                Catch ex As Exception

                                End Try
                                Dim webClient1 As New WebClient
                                ' The download is synchronous and blocks the UI thread until the
                                ' file is saved. Errors for this one link are swallowed, and the
                                ' loop goes on to the other links.
                                webClient1.DownloadFile(New Uri((UPGRADE_SERVER_PATH + Targetfilename)), LOCAL_PATH + Targetfilename)
                            End If

                        Catch ex As Exception

                        End Try

                    End If
                Next
            End If
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.DownloadUpgradeRelatedFiles")
        End Try

    End Sub


    Private Sub UpdateLocalXml()
        Dim stream As System.IO.Stream
        Dim serverVerionNumber As String = String.Empty
        Dim localVerionNumber As String = String.Empty
        Dim closeIndex As Int32 = 0
        Dim contentsNode As XmlNode = Nothing

        Dim reader As StreamReader = Nothing
        Dim queryString As String = String.Empty
        Try
            queryString = "filename=producthelp"
            Dim req As System.Net.WebRequest = WebRequest.Create(Utils.GetString("CheckVersion_Xml_Path") _
                + "?" + queryString)
            ' The version request times out after 2 seconds. Any failure in the inner Try sets the
            ' server version to "0", which usually stops the local file from being replaced.
            req.Timeout = 2000
            Try

                SERVER_PATH = Utils.GetString("SERVER_PATH")
                Dim response As System.Net.WebResponse = req.GetResponse
                stream = response.GetResponseStream
                reader = New StreamReader(stream)
                Dim chars(256) As Char
                ' Only the first 256 characters are read. The version is the trimmed text before
                ' the first "<", so a reply of "3 <html>..." gives "3". If the reply has no "<",
                ' IndexOf returns -1, Substring throws, and the version becomes "0".
                Dim res As Int32 = reader.Read(chars, 0, 256)
                serverVerionNumber = New String(chars, 0, res)
                closeIndex = serverVerionNumber.IndexOf("<")
                serverVerionNumber = serverVerionNumber.Substring(0, closeIndex).Trim
            Catch ex As Exception

                serverVerionNumber = "0"

            End Try


            Dim XmlDocServer As New XmlDocument
            Dim xmlDocLocal As New XmlDocument
            xmlDocLocal.Load(LOCAL_PATHHelp + XML_FILE_PATH)
            If Not XmlDocServer Is Nothing And Not xmlDocLocal Is Nothing Then
                localVerionNumber = xmlDocLocal.DocumentElement.SelectSingleNode("//SearchTerms").Attributes("version").Value
                ' The versions are compared as strings. When the server's text sorts after the
                ' local SearchTerms version attribute, the server XML is loaded from SERVER_PATH
                ' and saved over the local copy.
                If serverVerionNumber > localVerionNumber Then
                    XmlDocServer.Load(SERVER_PATH + XML_FILE_PATH)
                    XmlDocServer.Save(LOCAL_PATHHelp + XML_FILE_PATH)
                End If
            End If

        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.UpdateLocalXml")
        End Try
    End Sub

    Private Sub EverestMain_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If (e.Alt = True And Keys.Tab) Then
                ' Closes the current search result window for key combinations the test accepts.
                ' If no search window exists yet, the exception is logged.
                _searchDialog.Close()
            End If
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.EverestMain_KeyDown")
        End Try
    End Sub
#End Region

End Class
