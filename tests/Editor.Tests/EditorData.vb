Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports REngineCustomization
Imports Xunit

''' <summary>
''' Lays out data/ once in a temporary run folder (encrypted as the build does), gives the editor
''' its settings as the interaction manager does (the install folder holds REngineStringsManager.dll
''' and IDX\), hands the licence object its settings and its pack list, and opens a sample
''' interaction as InteractionManager.Customize does. Paths go to the code in its own form, with
''' backslashes.
''' </summary>
Public Module EditorData
    Public RunFolder As String
    Public WorkFolder As String
    Private mblnStarted As Boolean

    Public Sub Start()
        If mblnStarted Then Exit Sub
        mblnStarted = True
        Dim strBin As String = AppDomain.CurrentDomain.BaseDirectory
        Dim strRepo As String = strBin
        Do Until File.Exists(Path.Combine(strRepo, "data", "encrypt.lst"))
            strRepo = Path.GetDirectoryName(strRepo.TrimEnd("/"c, "\"c))
        Loop
        Dim strTemp As String = Path.Combine(Path.GetTempPath(), "editor-tests-" & Guid.NewGuid().ToString("N"))
        RunFolder = Path.Combine(strTemp, "run")
        Layout.Layout.LayOut(Path.Combine(strRepo, "data"), RunFolder)
        For Each strLibrary As String In {"REngineStringsManager.dll", "ExcelReaderWriter.dll"}
            File.Copy(Path.Combine(strBin, strLibrary), Path.Combine(RunFolder, strLibrary))
        Next
        WorkFolder = Path.Combine(strTemp, "work")
        Directory.CreateDirectory(WorkFolder)

        ' The settings as the program reads them from its folder.
        Dim objINI As New REnginePathManager.REnginePathManager.INIFile(Path.Combine(RunFolder, "resources.xml"))
        Assert.True(objINI.parseINIFile())
        ' What the install leaves: the program's key, where the pack installer (012) records the
        ' pack metadata file, in a registry of this run's own (Mono's machine registry, read from
        ' MONO_REGISTRY_PATH at its first use), as Program.Tests gives its scenarios one.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(strTemp, "registry"))
        Using objKey As RegistryKey = Registry.LocalMachine.CreateSubKey(objINI.RegistryKey)
            objKey.SetValue("IMPackMetaDataPath", objINI.InteractivitesFolder & "\PackMetaData.xml")
        End Using
        Dim objLicense = REnginePermitManager.REnginePermitManager.License.getInstance()
        objLicense.INIManager = objINI
        objLicense.PackList = New List(Of REnginePermitManager.Pack) From {New REnginePermitManager.Pack("Essential Pack", "1.0", True, False, 0)}
        Utils.LicenseObject = objLicense
        Interaction.LicenseObject = objLicense
        Utils.AllUsersApplicationDataPath = Path.Combine(strTemp, "AllUsers")
        ' As the interaction manager sets it: the essential pack's folder.
        Utils.mgstrActivityBuilderPath = RunFolder & "\IM_Packs\Essential Pack\"
        Utils.INIManager = objINI
        ' The program's toolbar hands the editor its undo and redo buttons.
        Utils.UndoToolstripButton = New ToolStripButton()
        Utils.RedoToolstripButton = New ToolStripButton()
        Utils.FittoViewRadioButton = New RadioButton()
        Utils.DefaultViewRadioButton = New RadioButton() With {.Checked = True}
        Utils.chkRightLeft = New CheckBox()
        Utils.MoveRightRadioButton = New RadioButton() With {.Checked = True}
        Utils.MoveLeftRadioButton = New RadioButton()
    End Sub

    ''' <summary>A working copy of a sample definition, the file the editor saves to.</summary>
    Public Function WorkingCopy(ByVal pstrIDX As String) As String
        Start()
        Dim strCopy As String = WorkFolder & "\" & Guid.NewGuid().ToString("N") & ".dll"
        File.Copy(RunFolder & "\IM_Packs\Essential Pack\IDX\" & pstrIDX, strCopy)
        Return strCopy
    End Function

    ''' <summary>The interaction of a definition file, loaded as InteractionManager.Customize loads it
    ''' (with the pack's data types, or those of the file given).</summary>
    Public Function Load(ByVal pstrFile As String, Optional ByVal pstrDataTypes As String = Nothing) As Interaction
        Start()
        If Directory.Exists(Utils.mstrTempFolderPath & "") Then Directory.Delete(Utils.mstrTempFolderPath, True)
        Dim objInteraction As New Interaction(Utils.INIManager)
        Dim objTypes As New ParameterDataTypes()
        objTypes.PopulateFromXML(If(pstrDataTypes, Utils.mgstrActivityBuilderPath & "IDX\ParameterDataTypes.dll"))
        objInteraction.ParameterDataTypes = objTypes
        objInteraction.InteractionXMLSource = pstrFile
        objInteraction.InteractionXMLSaveLocation = pstrFile
        objInteraction.PictureFilesPath = WorkFolder
        objInteraction.SoundFilesPath = WorkFolder
        objInteraction.VideoFilesPath = WorkFolder
        objInteraction.Path = RunFolder & "\IM_Packs\Essential Pack" ' the pack's folder (PackPath), where IDX\Graph.xml is read
        Assert.True(objInteraction.PopulateFromIDXML(True))
        Return objInteraction
    End Function

    ''' <summary>Opens the detailed editor on a definition and shows it, as the program does.</summary>
    Public Function OpenEditor(ByVal pstrFile As String, Optional ByVal pstrDataTypes As String = Nothing) As frmInteractionEditor
        Dim objInteraction As Interaction = Load(pstrFile, pstrDataTypes)
        Dim frmEditor As frmInteractionEditor
        Using New DialogAnswerer(DialogResult.OK)
        Assert.True(objInteraction.Customize())
        frmEditor = Utils.gfrmInteractivityEditor
        ' The program hosts the editor in its main window's container, beside the tooltip panel.
        Dim frmHost As New Form With {.Size = Screen.PrimaryScreen.Bounds.Size}
        Dim pnlContainer As New Panel With {.Name = "pnlDCContainer", .Dock = DockStyle.Fill}
        frmHost.Controls.Add(New Panel With {.Name = "pnlTooltip"})
        frmHost.Controls.Add(pnlContainer)
        frmEditor.TopLevel = False
        pnlContainer.Controls.Add(frmEditor)
        frmHost.Show()
        frmEditor.Show()
        End Using
        Return frmEditor
    End Function

    ''' <summary>Closes the editor, answering its question about unsaved changes.</summary>
    Public Sub CloseEditor(ByVal frmEditor As Form, Optional ByVal penmAnswer As DialogResult = DialogResult.No)
        Dim frmHost As Form = frmEditor.ParentForm
        Using New DialogAnswerer(penmAnswer)
            frmEditor.Close()
        End Using
        If frmHost IsNot Nothing Then frmHost.Close()
    End Sub

    ''' <summary>An attribute of the interaction's parameters, found by its name.</summary>
    Public Function AttributeOf(ByVal frmEditor As frmInteractionEditor, ByVal pstrName As String) As Attribute
        Return AttributeOf(CType(frmEditor.InteractionInterfaceObject.InteractionObject, Interaction), pstrName)
    End Function

    Public Function AttributeOf(ByVal objInteraction As Interaction, ByVal pstrName As String) As Attribute
        Dim arrParameters As InputParameter() = objInteraction.GetType().GetMethod("GetInputParameterList", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(objInteraction, Nothing)
        Return arrParameters.SelectMany(Function(p) p.GetAttributeList()).Single(Function(a) a.AttributeName = pstrName)
    End Function

    Public Iterator Function AllControls(ByVal objParent As Control) As IEnumerable(Of Control)
        For Each objControl As Control In objParent.Controls
            Yield objControl
            For Each objChild As Control In AllControls(objControl)
                Yield objChild
            Next
        Next
    End Function

    ''' <summary>Raises a control's event (Enter, Leave, Click, MouseDown...) as the user's action does.</summary>
    Public Sub Raise(ByVal objControl As Control, ByVal pstrEvent As String, Optional ByVal objArgs As EventArgs = Nothing)
        GetType(Control).GetMethod("On" & pstrEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(objControl, New Object() {If(objArgs, EventArgs.Empty)})
    End Sub
End Module
