Imports System.IO
Imports REnginePathManager.REnginePathManager
Imports REnginePermitManager
Imports REnginePermitManager.REnginePermitManager
Imports Xunit

''' <summary>
''' The licence: License over the licence file and trial.dat, the activation and deactivation
''' wizards it opens, and their requests to the stand-in server, which refuses them all.
''' </summary>
Public Class LicenceTests
    Implements IDisposable

    ''' <summary>
    ''' trial.dat and AssemblyInfo.xml go in the machine-wide common application data folder,
    ''' outside the run folder. That is why the constructor and Dispose must put them in and take
    ''' them out.
    ''' </summary>
    Private Shared ReadOnly AllUsers As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
    Private Shared ReadOnly TrialFile As String = Path.Combine(AllUsers, "Belrivo", "Interactivities", "trial.dat")
    Private Shared ReadOnly AssemblyInfoFile As String = Path.Combine(AllUsers, "Raptivity", "AssemblyInfo.xml")
    ''' <summary>
    ''' Each test instance gets a fresh folder, named by a GUID without dashes. Separate tests never
    ''' share a layout, and Dispose can delete the folder whole.
    ''' </summary>
    Private ReadOnly _runFolder As String = Path.Combine(Path.GetTempPath(), "licence-tests-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _settings As INIFile
    ''' <summary>
    ''' getInstance gives the License object that every test shares. The constructor points its
    ''' settings and licence path at this run's folder each time.
    ''' </summary>
    Private ReadOnly _license As License = License.getInstance()
    ''' <summary>
    ''' This is True only when the constructor copied AssemblyInfo.xml in because none existed.
    ''' Dispose deletes the file only then, so a copy that was already there survives the tests.
    ''' </summary>
    Private ReadOnly _createdAssemblyInfo As Boolean

    ' Each test starts from a laid-out run folder (settings only, no licence file) and what the
    ' install leaves for the wizards, laid out from data/ProgramData: trial.dat (no pack activated)
    ' and AssemblyInfo.xml.
    Public Sub New()
        Dim strRepo As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(strRepo, "Everest.slnx"))
            ' The loop walks up from the test binaries' folder to the folder holding the solution
            ' file. TrimEnd drops a trailing separator first, because GetDirectoryName of "a\b\"
            ' gives "a\b" rather than "a".
            strRepo = Path.GetDirectoryName(strRepo.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        ' The repository's data folder is copied into the run folder. The resources.xml and
        ' ProgramData copies used below come from this copy.
        Global.Layout.Layout.LayOut(Path.Combine(strRepo, "data"), _runFolder)
        ' The settings point the servers at a free port of 127.0.0.1, where the tests run the stand-in.
        Dim objPort As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        ' Port 0 lets the system choose a free loopback port. The port is read from LocalEndpoint,
        ' and the listener is stopped so the server started later can bind it.
        objPort.Start()
        Dim objCrypto As New FusionCryptoLayer.FusionCryptography()
        Dim strSettings As String = Path.Combine(_runFolder, "resources.xml")
        ' The settings are decrypted, every 18080 is swapped for the chosen port, and the text is
        ' encrypted back over the same file. For example, a free port 51234 leaves settings naming
        ' 51234.
        objCrypto.EncryptLicense(objCrypto.DecryptLicense(strSettings).Replace("18080", CStr(CType(objPort.LocalEndpoint, Net.IPEndPoint).Port)), strSettings)
        objPort.Stop()
        _settings = New INIFile(Path.Combine(_runFolder, "resources.xml"))
        ' The settings are parsed and checked before their LicenseFilePath is handed to License
        ' below.
        Assert.True(_settings.parseINIFile())
        _license.INIManager = _settings
        _license.LicenseFilePath = _settings.LicenseFilePath
        Directory.CreateDirectory(Path.GetDirectoryName(TrialFile))
        ' Passing True overwrites any trial.dat already there, so no test sees entries left by
        ' another.
        File.Copy(Path.Combine(_runFolder, "ProgramData", "Belrivo", "Interactivities", "trial.dat"), TrialFile, True)
        If Not File.Exists(AssemblyInfoFile) Then
            Directory.CreateDirectory(Path.GetDirectoryName(AssemblyInfoFile))
            File.Copy(Path.Combine(_runFolder, "ProgramData", "Raptivity", "AssemblyInfo.xml"), AssemblyInfoFile)
            _createdAssemblyInfo = True
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' trial.dat is deleted, not restored, because the constructor overwrote whatever was
        ' there.
        If File.Exists(TrialFile) Then File.Delete(TrialFile)
        If _createdAssemblyInfo Then File.Delete(AssemblyInfoFile)
        Directory.Delete(_runFolder, True)
    End Sub

    ' Entries of the installed trial.dat replaced as the wizards replace them ("name=value").
    Private Shared Sub UpdateTrialData(ByVal ParamArray astrEntries() As String)
        For Each strEntry As String In astrEntries
            ' Each entry is split on "=". For "Extended_Days=030", the name is Extended_Days and
            ' the value is 030. Only the first two parts are used.
            Call New SuiteActivation.FileManager().UpdateFileEntry(strEntry.Split("="c)(0), strEntry.Split("="c)(1))
        Next
    End Sub

    <Fact>
    Public Sub WithNoLicenceDataStartIsRefusedWithItsMessage()
        Dim strMessage As String = Nothing
        ' blnStarted starts as True, so the assertion below proves that StartLicenceEngine set it
        ' to False. strMessage gets the refusal text back through the call's argument.
        Dim blnStarted As Boolean = True
        Dim objDialogs As Dialogs = Nothing
        Dialogs.RunOnUiThread(Sub()
                                  ' Dialogs is created on the UI thread, so its timer ticks in
                                  ' that thread's message loop. It answers No to any Yes/No box
                                  ' while StartLicenceEngine runs.
                                  objDialogs = New Dialogs("No")
                                  blnStarted = _license.StartLicenceEngine(strMessage)
                                  objDialogs.Dispose()
                              End Sub)
        Assert.False(blnStarted)
        Assert.Equal(Utils.GetString("LICENCE_NOT_FOUND"), strMessage)
        Assert.Single(objDialogs.Messages)
        ' Exactly one message box was shown, and its text begins with the returned message,
        ' possibly followed by more.
        Assert.StartsWith(strMessage, objDialogs.Messages(0))
        Assert.Equal({"Essential Pack"}, _license.NonActivatedPacks)
        Assert.Equal("", _license.Mode)
        Assert.Equal("NA", _license.SerialKey)
    End Sub

    <Fact>
    Public Sub AnEssentialPackWhoseExtendedDaysHaveRunOutIsNotActivated()
        Dim strMessage As String = Nothing
        Dim blnStarted As Boolean = True
        Dim objDialogs As Dialogs = Nothing
        ' An encrypted licence file holding only a Trial mode is written. The engine gets past the
        ' missing-licence case and reaches the pack checks.
        Call New FusionCryptoLayer.FusionCryptography().EncryptLicense("<LICENSE><LINFO mode=""Trial""/></LICENSE>", _settings.LicenseFilePath)
        ' The extended period allows 030 days from a start 31 days ago, so it ended a day ago. The
        ' pack line uses the same start date. Dates are written in the short date format of the
        ' current culture.
        UpdateTrialData("Extended_Days=030", "Extended_Start_Date=" & Date.Today.AddDays(-31).ToShortDateString,
                        "Essential Pack=True$" & Date.Today.AddDays(-31).ToShortDateString & "$True")

        Dialogs.RunOnUiThread(Sub()
                                  objDialogs = New Dialogs("No")
                                  blnStarted = _license.StartLicenceEngine(strMessage)
                                  objDialogs.Dispose()
                              End Sub)
        Assert.False(blnStarted)
        Assert.Equal(Utils.GetString("LICENCE_EXPIRED"), strMessage)
        Assert.Equal("Trial", _license.Mode)
        Dim objEssential As Pack = _license.PackList(_license.GetEssentialPackIndex())
        Assert.True(objEssential.ExtendedMode)
        ' A 30-day allowance that started 31 days ago is expected to show as -1, one day past its
        ' end.
        Assert.Equal(-1, objEssential.ExtendedDays)
        Assert.False(objEssential.Activated)
        Assert.Equal({"Essential Pack"}, _license.NonActivatedPacks)
        Assert.False(_license.IsAnnualSubscription)
    End Sub

    <Fact>
    Public Sub APackListHandedInAnswersTheChecks()
        Dim blnExtended As Boolean
        ' The pack list is set directly, without the licence files. The assertions show the third
        ' argument as activated and the fourth as extended: Booster Pack is neither, Essential
        ' Pack is both, and Paid Pack is activated only.
        _license.PackList = New List(Of Pack) From {
            New Pack("Booster Pack", "7.3", False, False, 0),
            New Pack("Essential Pack", "7.0", True, True, 20),
            New Pack("Paid Pack", "7.0", True, False, 0)}

        ' The lower-case name still finds Essential Pack. Each call sets blnExtended through its
        ' argument.
        Assert.True(_license.isPackActivated("essential pack", blnExtended))
        Assert.True(blnExtended)
        Assert.True(_license.isPackActivated("Paid Pack", blnExtended))
        Assert.False(blnExtended)
        Assert.False(_license.isPackActivated("Booster Pack", blnExtended))
        ' An unknown name gives False, as a non-activated pack does. NonActivatedPacks still lists
        ' only Booster Pack, so unknown names are not added.
        Assert.False(_license.isPackActivated("No Such Pack", blnExtended))
        Assert.Equal({"Booster Pack"}, _license.NonActivatedPacks)
        Assert.Equal(1, _license.GetEssentialPackIndex())
        _license.PackList.RemoveAt(1)
        ' Essential Pack was found by name at index 1. Once it is removed, -1 reports that it is
        ' absent.
        Assert.Equal(-1, _license.GetEssentialPackIndex())
    End Sub

    ' Drives a wizard: Next on the pack list, then a serial key (online or offline) and Next, then
    ' the request key shown and the one trial.dat keeps, (offline) a response code and Next, then Exit.
    Private _request As String
    ''' <summary>
    ''' _request holds the key shown on the wizard, and _kept holds the copy read from trial.dat at
    ''' the same step, so the offline test can compare them.
    ''' </summary>
    Private _kept As String

    Private Function WizardSteps(ByVal blnOnline As Boolean, ByVal strResponse As String) As Func(Of Form, Boolean)
        ' The returned lambda captures intStep, so the count carries across timer ticks and each
        ' call moves the wizard one page.
        Dim intStep As Integer = 0
        Return Function(objForm As Form)
                   ' Any other open form is ignored and not counted as a step.
                   If Not TypeOf objForm Is SuiteActivation.ActivationWizard AndAlso Not TypeOf objForm Is SuiteActivation.DeactivationWizard Then Return False
                   intStep += 1
                   Select Case intStep
                       Case 1
                           Dialogs.Find(Of Button)(objForm, "btnNext2").PerformClick()
                       Case 2
                           Dialogs.Find(Of TextBox)(objForm, "txtSerialkey").Text = "NOT-A-SERIAL-KEY"
                           ' The radio button decides page 3: offline needs a typed response,
                           ' online sends the request to the server.
                           Dialogs.Find(Of RadioButton)(objForm, If(blnOnline, "rbOnline", "rbOffline")).Checked = True
                           Dialogs.Find(Of Button)(objForm, "btnNext2").PerformClick()
                       Case 3
                           _request = Dialogs.Find(Of TextBox)(objForm, "tbRequest").Text
                           ' The wizard's type chooses which trial.dat entry holds its pending
                           ' request.
                           _kept = New SuiteActivation.FileManager().ReadFileEntry(If(TypeOf objForm Is SuiteActivation.ActivationWizard, "ActivationRequest", "DeactivationRequest"))
                           ' Online, nothing is clicked on page 3. The next step falls to Case
                           ' Else and presses Exit.
                           If Not blnOnline Then
                               Dialogs.Find(Of TextBox)(objForm, "tbResponse").Text = strResponse
                               Dialogs.Find(Of Button)(objForm, "btnNext2").PerformClick()
                           End If
                       Case Else
                           ' Every step after the third presses Exit, which closes the wizard so
                           ' that ActivateProduct or DeactivateProduct can return.
                           Dialogs.Find(Of Button)(objForm, "btnExit2").PerformClick()
                   End Select
                   Return True
               End Function
    End Function

    ' The requests the stand-in server got (it writes them to the output) while the last wizard ran.
    Private _served As New StringWriter

    ' Opens a wizard through License with the stand-in server running; gives the messages shown.
    Private Function RunWizard(ByVal blnActivate As Boolean, ByVal blnOnline As Boolean, Optional ByVal strResponse As String = "") As List(Of String)
        ' The server is built from this run's settings, which hold the port chosen in the
        ' constructor.
        Dim objServer As New StandInServer.StandInServer(Path.Combine(_runFolder, "resources.xml"))
        Dim objDialogs As Dialogs = Nothing
        Dim blnOpened As Boolean
        Dim objOut As TextWriter = Console.Out
        ' The server's output goes to _served while the wizard runs. The synchronized wrapper
        ' guards _served against writes from more than one thread.
        Console.SetOut(TextWriter.Synchronized(_served))
        objServer.Start()
        Try
            Dialogs.RunOnUiThread(Sub()
                                      objDialogs = New Dialogs("Yes", WizardSteps(blnOnline, strResponse))
                                      blnOpened = If(blnActivate, _license.ActivateProduct(), _license.DeactivateProduct())
                                      objDialogs.Dispose()
                                  End Sub)
        Finally
            ' Stopping the server and restoring Console.Out run even when the UI thread fails or
            ' times out, so later output goes back to the console.
            objServer.Stop()
            Console.SetOut(objOut)
        End Try
        ' True only says the wizard opened. The callers judge the activation itself from the
        ' returned messages.
        Assert.True(blnOpened)
        ' objDialogs was set on the UI thread. RunOnUiThread has already joined that thread, so
        ' Messages is complete here.
        Return objDialogs.Messages
    End Function

    <Fact>
    Public Sub OnlineActivationSendsTheRequestKeyAndShowsTheStandInsRefusal()
        Dim lstMessages As List(Of String) = RunWizard(True, True)
        Assert.Equal(192, _request.Length)
        ' Carriage returns are removed, so the check holds whether the server's lines end in CRLF
        ' or LF. The request must appear with the exact key and a line break after it.
        Assert.Contains("request /License/Page1.aspx?ClientInfo=" & _request & vbLf, _served.ToString().Replace(vbCr, ""))
        Assert.Equal(SuiteActivation.Utils.GetString(StandInServer.StandInServer.ACTIVATION_REFUSED), lstMessages(0))
        Assert.False(New SuiteActivation.FileManager().IsFileEntryPresent("ActivationRequest"))
        Assert.Equal({"Essential Pack"}, _license.NonActivatedPacks)
    End Sub

    <Fact>
    Public Sub OfflineActivationShowsTheRequestKeyKeepsItAndRefusesAMadeUpResponse()
        ' Forty-eight "1" characters are encrypted into a response code. It is typed into the
        ' response box, but it is not an answer to the request, and the wizard warns.
        Dim lstMessages As List(Of String) = RunWizard(True, False, New SuiteActivation.Encrypt().EncryptResponseCode(New String("1"c, 48)))
        Assert.Equal(192, _request.Length)
        Assert.Equal(_request, _kept)
        Assert.Equal(SuiteActivation.Utils.GetString("warningRes"), lstMessages(0))
        Assert.Equal({"Essential Pack"}, _license.NonActivatedPacks)
        ' A bare string fails the response code format check outright.
        Assert.False(New SuiteActivation.Validate().CheckValidResponseCodeFormat("not a response code"))
    End Sub

    <Fact>
    Public Sub OnlineDeactivationSendsTheRequestKeyAndShowsTheStandInsRefusal()
        ' The pack the wizard offers for deactivation has run out of extended days, so no licence is
        ' in force; the deactivation is reached behind the check, where License has its pack list.
        UpdateTrialData("Extended_Days=030", "Extended_Start_Date=" & Date.Today.AddDays(-60).ToShortDateString,
                        "Essential Pack=True$" & Date.Today.AddDays(-60).ToShortDateString & "$True")
        ' License gets one activated, non-extended Essential Pack directly. The deactivation
        ' wizard then has a pack to offer without the engine being started.
        _license.PackList = New List(Of Pack) From {New Pack("Essential Pack", "7.0", True, False, 0)}
        Dim lstMessages As List(Of String) = RunWizard(False, True)
        ' Only that a key was shown is checked here. The 192-character length is asserted for
        ' activation only.
        Assert.NotEmpty(_request)
        Assert.Contains("request /License/Page1.aspx?ClientInfo=" & _request & vbLf, _served.ToString().Replace(vbCr, ""))
        Assert.Equal(SuiteActivation.Utils.GetString(StandInServer.StandInServer.ACTIVATION_REFUSED), lstMessages(0))
        ' Refused and the wizard left, no request waits for its response.
        Assert.False(New SuiteActivation.FileManager().IsFileEntryPresent("DeactivationRequest"))
    End Sub

    <Fact>
    Public Sub TheNetworkLicenceServerRefuses()
        Dim objServer As New StandInServer.StandInServer(Path.Combine(_runFolder, "resources.xml"))
        objServer.Start()
        Try
            ' A fresh ServerRequestManager is used, so nothing from an earlier test carries into
            ' the checks.
            _license.ServerRequestManager = New SuiteActivation.ServerRequestManager
            Assert.False(_license.ServerRequestManager.IsServerRunning("127.0.0.1", False))
            Assert.False(_license.ServerRequestManager.IsRaptivityEssentialAvailable())
        Finally
            objServer.Stop()
        End Try
    End Sub
End Class
