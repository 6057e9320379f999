Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports Everest

''' <summary>
''' The publish scenarios, run as those of Scenarios are, with its helpers: a
''' saved interactivity published from the program's own dialog, as the main window opens it, and
''' what was written where the dialog showed.
''' </summary>
Public Module ScenariosPublish
    ''' <summary>Runs the scenario of that name; False when there is none here.</summary>
    Public Function Run(ByVal strScenario As String) As Boolean
        Select Case strScenario
            Case "PublishShown" : PublishShown()
            Case "PublishTextSlide" : PublishTextSlide()
            Case "PublishBrowsed" : PublishBrowsed()
            Case Else : Return False
        End Select
        Return True
    End Function

    ''' <summary>The location the publish dialog showed when Publish was pressed.</summary>
    Private _strShown As String
    ''' <summary>When set, the folder the publish dialog's Browse picks before Publish.</summary>
    Private _strBrowseTo As String

    ''' <summary>A helper of Scenarios, by name (Scenarios2's way).</summary>
    Private Function Helper(ByVal strName As String, ByVal ParamArray aobjArgs() As Object) As Object
        Return Scenarios2.Helper(strName, aobjArgs)
    End Function

    ''' <summary>A new work folder, and the file dialog's step that saves the new interactivity there under that name.</summary>
    Private Function SaveAs(ByVal strName As String) As Func(Of Form, Boolean)
        Helper("ClearWorkFolder")
        Return CType(Helper("FileDialog", CObj(New String() {Path.Combine(RunFolder.Folder, "Work", strName)})), Func(Of Form, Boolean))
    End Function

    ''' <summary>File, Publish as Flash, once for each key (the dialog's step chooses how), and what each wrote.</summary>
    Private Sub PublishAsFlash(ByVal strName As String, ByVal ParamArray astrKeys() As String)
        For Each strKey As String In astrKeys
            GlobalVars.EverestMainInst.mnuFlashPublish.PerformClick()
            Helper("Pump", 500)
            ReportPublished(strKey, strName)
        Next
    End Sub

    ''' <summary>
    ''' In the publish dialog, for each publish in turn: nothing for the output type it opens with,
    ''' another output type (by its name), or With Tracking and the option's radio button (by name);
    ''' then Browse when a folder is to be picked (BrowseTo), and Publish.
    ''' </summary>
    Private Function PublishWith(ByVal ParamArray astrOptions() As String) As Func(Of Form, Boolean)
        Dim objOptions As New Queue(Of String)(astrOptions)
        Return Function(objForm)
                   If Not TypeOf objForm Is frmIntPublisher OrElse objOptions.Count = 0 Then Return False
                   Dim objPublisher As frmIntPublisher = CType(objForm, frmIntPublisher)
                   Dim strOption As String = objOptions.Dequeue()
                   Helper("Report", "outputType", If(objPublisher.cmbPublishType.SelectedItem, "").ToString())
                   If objPublisher.cmbPublishType.Items.Contains(strOption) Then
                       objPublisher.cmbPublishType.SelectedItem = strOption
                   ElseIf strOption <> "" Then
                       Helper("Click", objPublisher.chkTracking)
                       Dim objRadio As RadioButton = CType(objPublisher.Controls.Find(strOption, True)(0), RadioButton)
                       Helper("Report", strOption, objRadio.Enabled)
                       objRadio.PerformClick()
                   End If
                   If Not _strBrowseTo Is Nothing Then Helper("Click", objPublisher.btnSelectSedtopath)
                   _strShown = objPublisher.txtSendtopathDisplay.Text.Replace("\", "/")
                   objPublisher.cmdPublish.PerformClick()
                   Return True
               End Function
    End Function

    ''' <summary>
    ''' What the last publish wrote in the folder the dialog showed (or in strUnder there): the
    ''' folder, its files, and what names the interactivity in them (the page's size, movie and
    ''' scripts; the manifest's identifiers, the AICC course title, the Tin Can launch page).
    ''' </summary>
    Private Sub ReportPublished(ByVal strKey As String, ByVal strName As String, Optional ByVal strUnder As String = "")
        Dim strFolder As String = Path.Combine(_strShown, strUnder)
        Helper("Report", strKey & "Shown", _strShown)
        Helper("Report", strKey & "Files", String.Join("|", Directory.GetFiles(strFolder, "*", SearchOption.AllDirectories).Select(Function(f) f.Substring(strFolder.Length + 1)).OrderBy(Function(f) f, StringComparer.Ordinal)))
        Dim strPage As String = Path.Combine(strFolder, strName & ".html")
        If File.Exists(strPage) Then Helper("Report", strKey & "Page", String.Join(" ", Regex.Matches(File.ReadAllText(strPage), "WIDTH=\d+ HEIGHT=\d+|movie VALUE=""[^""]*""|src=""[^""]*\.js""|xmlPath = ""[^""]*""").Cast(Of Match)().Select(Function(m) m.Value)))
        For Each strFile As String In Directory.GetFiles(strFolder).Where(Function(f) f.EndsWith(".xml") OrElse f.EndsWith(".crs"))
            For Each objMatch As Match In Regex.Matches(File.ReadAllText(strFile), "identifier=""[^""]*""|Course_Title=[^\r\n]*|<launch[^>]*>[^<]*")
                Helper("Report", strKey & "Names", objMatch.Value)
            Next
        Next
    End Sub

    ''' <summary>
    ''' A new Quiz Question saved as PeruQuiz, published from File, Publish as Flash, as
    ''' Multiple files (the output type the dialog opens with) and with SCORM 1.2, AICC and
    ''' JavaScript tracking.
    ''' </summary>
    Private Sub PublishShown()
        Using objDialogs As Dialogs = CType(Helper("NewQuiz", "No*", New Func(Of Form, Boolean)() {SaveAs("PeruQuiz"), PublishWith("", "rbtScorm12", "rbtAicc", "rbtJavascript")}), Dialogs)
            GlobalVars.EverestMainInst.mnuSave.PerformClick()
            Helper("Pump", 500)
            PublishAsFlash("PeruQuiz", "mfo", "scorm12", "aicc", "javascript")
            Helper("ReportAll", "message", objDialogs.Messages)
        End Using
    End Sub

    ''' <summary>In the media explorer: Essential Pack, Presentation, then the Text Slide tile.</summary>
    Private Function PickTextSlide(ByVal objForm As Form) As Boolean
        If Not TypeOf objForm Is InteractivityExplorer.MediaExplorer Then Return False
        For Each strButton As String In {"Essential Pack", "Presentation"}
            Find(Of RaptivityButton.VistaButton)(objForm, strButton).PerformClick()
        Next
        Helper("Click", Find(Of ThumbnailInterface.ThumbnailBase)(objForm, Nothing))
        Return True
    End Function

    Private Function Find(Of T As Control)(ByVal objRoot As Control, ByVal strText As String) As T
        Return CType(GetType(Scenarios).GetMethod("Find", BindingFlags.NonPublic Or BindingFlags.Static).MakeGenericMethod(GetType(T)).Invoke(Nothing, New Object() {objRoot, strText}), T)
    End Function

    ''' <summary>The publish chooser: whether HTML5 is offered, then HTML5. The preview window: Close.</summary>
    Private Function ChooseHtml5(ByVal objForm As Form) As Boolean
        If TypeOf objForm Is frmPublish Then
            Helper("Report", "html5Offered", CType(objForm, frmPublish).rbt_HTML5.Enabled)
            CType(objForm, frmPublish).rbt_HTML5.PerformClick()
            objForm.Close()
            Return True
        ElseIf TypeOf objForm Is PublishHandler Then
            CType(objForm, PublishHandler).btnClose.PerformClick()
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' A new Text Slide (HTML5, single-file and Tin Can enabled) saved as Slide1 and
    ''' previewed (its HTML5 files copied beside it), then published as HTML5 from the toolbar's
    ''' chooser, as a single file (the output type the Flash dialog opens with) and with Tin Can.
    ''' </summary>
    Private Sub PublishTextSlide()
        Dim afnSteps() As Func(Of Form, Boolean) = {AddressOf PickTextSlide, SaveAs("Slide1"), AddressOf ChooseHtml5, PublishWith("", "", "rbtTincan")}
        Using objDialogs As Dialogs = CType(Helper("OpenMain", "No*", Helper("Steps", CObj(afnSteps))), Dialogs)
            For Each objItem As ToolStripMenuItem In {GlobalVars.EverestMainInst.mnuFromMediaExplorer, GlobalVars.EverestMainInst.mnuSave}
                objItem.PerformClick()
                Helper("Pump", 500)
            Next
            MainWindowScenarios.ClickOnScreen("&Preview")
            Dim strHtml5 As String = Path.Combine(RunFolder.Folder, "Work", "Slide1", "HTML5")
            Helper("Report", "html5Copied", If(Directory.Exists(strHtml5), String.Join("|", Directory.GetFiles(strHtml5).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal)), "(none)"))
            CType(Helper("ToolButton", Utils.GetString("ToolstripPublish")), ToolStripItem).PerformClick()
            Helper("Pump", 500)
            ReportPublished("html5", "Slide1")
            PublishAsFlash("Slide1", "single", "tincan")
            Helper("ReportAll", "message", objDialogs.Messages)
        End Using
    End Sub

    ''' <summary>In Mono's folder dialog: Personal (the home folder) opened, the folder _strBrowseTo there selected, then OK.</summary>
    Private Function BrowseTo(ByVal objForm As Form) As Boolean
        Dim objTree As TreeView = objForm.Controls.OfType(Of TreeView)().FirstOrDefault()
        If objTree Is Nothing Then Return False
        Dim objHome As TreeNode = objTree.Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "Personal")
        objHome.Expand()
        objTree.SelectedNode = objHome.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = Path.GetFileName(_strBrowseTo))
        objForm.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
        Return True
    End Function

    ''' <summary>
    ''' A new Text Slide saved as Slide1, published to a folder of one's own picked with
    ''' Browse: from File, Publish as Flash, as Mobile; from the toolbar's chooser as HTML5 with SCORM
    ''' 1.2 (the SCORM and AICC plug-in) and with JavaScript tracking (the script plug-in). Each is
    ''' written in Publish under that folder.
    ''' </summary>
    Private Sub PublishBrowsed()
        Dim afnSteps() As Func(Of Form, Boolean) = {AddressOf PickTextSlide, SaveAs("Slide1"), AddressOf ChooseHtml5, PublishWith("Mobile", "rbtScorm12", "rbtJavascript"), AddressOf BrowseTo}
        Using objDialogs As Dialogs = CType(Helper("OpenMain", "No*", Helper("Steps", CObj(afnSteps))), Dialogs)
            For Each objItem As ToolStripMenuItem In {GlobalVars.EverestMainInst.mnuFromMediaExplorer, GlobalVars.EverestMainInst.mnuSave}
                objItem.PerformClick()
                Helper("Pump", 500)
            Next
            _strBrowseTo = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "pub")
            If Directory.Exists(_strBrowseTo) Then Directory.Delete(_strBrowseTo, True)
            Directory.CreateDirectory(_strBrowseTo)
            GlobalVars.EverestMainInst.mnuFlashPublish.PerformClick()
            Helper("Pump", 500)
            ReportPublished("mobile", "Slide1", "Publish/Mobile_AS2")
            CType(Helper("ToolButton", Utils.GetString("ToolstripPublish")), ToolStripItem).PerformClick()
            Helper("Pump", 500)
            ReportPublished("scorm12", "Slide1", "Publish/SCORM1_2_Html5")
            CType(Helper("ToolButton", Utils.GetString("ToolstripPublish")), ToolStripItem).PerformClick()
            Helper("Pump", 500)
            ReportPublished("javascript", "Slide1", "Publish/JavaScript_Tracking_Html5")
            Helper("ReportAll", "message", objDialogs.Messages)
        End Using
    End Sub
End Module
