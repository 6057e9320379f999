' Controls the start-up screen form. It creates the form when needed, centres it in the main
' window's editor area, shows or hides it and refreshes its recent-files list. It also handles the
' screen's three actions: opening an existing interactivity file, starting a new one and opening
' the explorer. Each action first calls Utils.IsPackActivated and stops with a message when that
' call succeeds and its out-parameter reports the core pack as installed. Opening a file reads its
' manifest for an eVersion attribute, then either loads it directly or, when the attribute is
' missing, passes it through a converter loaded by reflection. Errors are logged rather than
' rethrown.
Imports System.Text
Imports System.IO
Imports Microsoft.Win32

Public Class StartupView

#Region "Declarations"
    Private Const CLASSNAME As String = "StartupView"
    ''' <summary>
    ''' These string values are 6, 7 and 3, the numeric values of MsgBoxResult Yes, No and Cancel.
    ''' They are compared with both MsgBox answers and SavedImClose.
    ''' </summary>
    Private Const CONST_YES As String = "6"
    Private Const CONST_NO As String = "7"
    Private Const CONST_CANCEL As String = "3"

    ''' <summary>
    ''' Created on demand by Load and the two link-hiding methods. SetPosition,
    ''' UpdateRecentFileList, Show, Visible, Hide and CloseStartupScreen need it to exist already,
    ''' or they throw and log the error.
    ''' </summary>
    Dim _Startup As StartUp
    Dim _SelectedInteractivity As String
    Dim _Left As Integer
    Dim _Top As Integer
#End Region

#Region "Properties"
    Public Property SelectedInteractivity() As String
        Get
            Return _SelectedInteractivity
        End Get
        Set(ByVal value As String)
            _SelectedInteractivity = value
        End Set
    End Property
    Public Property Left() As Integer
        Get
            Return _Left
        End Get
        Set(ByVal value As Integer)
            _Left = value
        End Set
    End Property
    Public Property Top() As Integer
        Get
            Return _Top
        End Get
        Set(ByVal value As Integer)
            _Top = value
        End Set
    End Property


    Public Property StartUpFormObject() As StartUp
        Get
            Return _Startup
        End Get
        Set(ByVal value As StartUp)
            _Startup = value
        End Set
    End Property

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Can create the form before Load runs, and Load then reuses that same instance.
    ''' </summary>
    Public Function HideMyRaptivityLink()
        Try
            If _Startup Is Nothing Then
                _Startup = New StartUp()
            End If
            _Startup.pnlCustomiseInteractivityLinks.Visible = False
        Catch ex As Exception
            Utils.LogException(ex, "StartupView.HideMyRaptivityLink")
        End Try
    End Function
    Public Function HideMyRaptivityIntegratorLink()
        Try
            If _Startup Is Nothing Then
                _Startup = New StartUp()
            End If
            ' Changes the form only when the controller says the integrator should not be shown;
            ' otherwise the form is left as it is.
            If GlobalVars.ApplicationControllerInst.ToShowMyRaptivityIntegrator = False Then
                _Startup.lblNewMyRaptivity.Visible = False
                _Startup.imgMyRaptivity.Visible = False
                _Startup.lblNew.Text = Utils.GetString("NewInteractivity1")
            End If

        Catch ex As Exception
            Utils.LogException(ex, "StartupView.HideMyRaptivityIntegratorLink")
        End Try
    End Function
    Public Function SetPosition()
        Try
            ' Centres the form across the width to the right of splitMain. For example, client
            ' width 1200, splitter ending at 300 and form width 400 give 900/2 − 200 = 250. The
            ' "/" operator produces a Double, which is rounded when stored into the Integer Left.
            _Startup.Left = ((GlobalVars.EverestMainInst.ClientSize.Width) - (GlobalVars.EverestMainInst.splitMain.Left + GlobalVars.EverestMainInst.splitMain.Width)) / 2 - _Startup.Width / 2
            ' Centres the form in the same way across the height below the editor heading panel.
            _Startup.Top = ((GlobalVars.EverestMainInst.ClientSize.Height) - (GlobalVars.EverestMainInst.panEditorHeading.Top + GlobalVars.EverestMainInst.panEditorHeading.Height)) / 2 - _Startup.Height / 2
        Catch ex As Exception
            Utils.LogException(ex, "StartupView.SetPosition")
        End Try
    End Function

    Public Function UpdateRecentFileList()
        Try

            _Startup.RecentInteractivityList = Nothing
            _Startup.RecentInteractivityList = GlobalVars.InteractivityManagerInst.RecentInteractivityPathList
            ' Redraws the list from the value just assigned from the interactivity manager.
            _Startup.ShowRecentFiles()

        Catch ex As Exception
            Utils.LogException(ex, "StartupView.UpdateRecentFileList")
        End Try

    End Function

    Public Sub Show()
        Try
            _Startup.Show()
        Catch ex As Exception
            Utils.LogException(ex, "StartupView.Show")
        End Try
    End Sub

    Public Sub Visible()
        Try
            _Startup.Visible = True
        Catch ex As Exception
            Utils.LogException(ex, "StartupView.Visible")
        End Try
    End Sub

    Public Sub Hide()
        Try
            _Startup.Hide()
        Catch ex As Exception
            Utils.LogException(ex, "StartupView.Hide")
        End Try
    End Sub

    Public Function Load()
        Try
            If _Startup Is Nothing Then
                _Startup = New StartUp()
            End If
            _Startup.RecentInteractivityList = GlobalVars.InteractivityManagerInst.RecentInteractivityPathList
            _Startup.Show()
        Catch ex As Exception
            Utils.LogException(ex, "StartupView.Load")
        End Try
    End Function

    Public Function CloseStartupScreen()
        Try
            _Startup.Close()
        Catch ex As Exception
            Utils.LogException(ex, "StartupView.CloseStartupScreen")
        End Try
    End Function

    ''' <summary>
    ''' Opens the manifest at _SelectedInteractivity. A file that already has eVersion is loaded
    ''' directly; otherwise it goes through the converter and is then stamped with the current
    ''' eVersion. Each open first asks to close the current editor, and the new one loads only if
    ''' the answer recorded in SavedImClose was Yes or No, so Cancel keeps the current editor open.
    ''' </summary>
    Public Function OpenInteractivity()

        Dim CorePackInstalled As Boolean
        Dim bstrCorePack As String
        Dim myAssembly As Reflection.Assembly
        Dim converterInstalled As String
        Dim converterPath As String = String.Empty
        Dim ConverterVariables(0) As Object
        Dim ConverterInstance As Object
        Dim sEverestVersionOfInteractivity As String
        Dim doc As System.Xml.XmlDocument
        Dim package As System.Xml.XmlElement
        Dim sPath As String

        Try
            '' Check for corepack and commercial activation before opening interacivity.
            CorePackInstalled = False
            bstrCorePack = "RAPTIVITY_COREPACK"
            ' When IsPackActivated returns False, opening goes ahead. When it returns True with
            ' the out flag set, the method shows a message, marks the session as not fully paid
            ' and stops.
            If Utils.IsPackActivated(Utils.GetString(bstrCorePack), CorePackInstalled) Then
                If CorePackInstalled Then
                    Dim str_TagText As String
                    str_TagText = "EXTENDED_DAYS"
                    MsgBox(Utils.GetString(str_TagText), MsgBoxStyle.Information, Utils.INIManager.ApplicationName)
                    Utils.IsFullyPaid = False
                    Exit Function
                Else
                    'CorePack is Activated
                End If
            End If
            ''Get SelectedInteractivity path
            GlobalVars.ApplicationControllerInst.SelectedInteractivity = _SelectedInteractivity

            If File.Exists(_SelectedInteractivity) = True Then
                doc = New System.Xml.XmlDocument
                doc.Load(_SelectedInteractivity)
                ' The XPath //Interactivity matches the first such element anywhere in the
                ' document. If there is none, package is Nothing, the next line throws, and the
                ' error is logged.
                package = CType(doc.DocumentElement.SelectSingleNode("//Interactivity"), System.Xml.XmlElement)
                If package.HasAttribute("eVersion") = True Then
                    sEverestVersionOfInteractivity = package.Attributes("eVersion").Value
                    GlobalVars.ApplicationControllerInst.InteractionEditorClose(New Object, New EventArgs)
                    If (StrComp(REngineCustomization.Utils.SavedImClose, CONST_YES) = 0 Or StrComp(REngineCustomization.Utils.SavedImClose, CONST_NO) = 0) Then
                        GlobalVars.ApplicationControllerInst.ExecuteCommand("LoadInteractivity")
                    End If
                Else
                    sPath = _SelectedInteractivity.Substring(0, _SelectedInteractivity.LastIndexOf("\")) + "\Activities\" + package.Attributes("name").Value + ".dat"
                    sEverestVersionOfInteractivity = ""
                    ' OpenSubKey returns Nothing when the key is missing, so the GetValue call
                    ' then throws and the error is logged.
                    Dim InteractionsConverter As RegistryKey = Registry.LocalMachine.OpenSubKey(Utils.GetString("RAPTIVITY_PATH"), False)
                    converterInstalled = CStr(InteractionsConverter.GetValue("ConverterInstalled"))
                    InteractionsConverter.Close()
                    ' The registry value must be exactly the string "True" for the converter to be
                    ' used.
                    If (converterInstalled = "True") Then
                        ''Open Interactivity in converter
                        Dim ConverterObject As New ConversionManager
                        Dim intValue As Integer = ConverterObject.ShowDialog()
                        ConverterObject.Dispose()
                        ' A result of 1 is DialogResult.OK; any other result leaves the file
                        ' unconverted and unopened.
                        If intValue = 1 Then
                            'First take a backup of Interactivity
                            If (Utils.gbConvertInteractivity) Then
                                Utils.CreateBackup(sPath)
                            End If
                            'Display the conversion form
                            myAssembly = System.Reflection.Assembly.LoadFrom(System.Windows.Forms.Application.StartupPath + "\REngineConversionManager.exe")
                            Dim converterType As System.Type = myAssembly.GetType("REngineConversionManager.frmConverter")

                            ''load the parameterised constructor
                            Dim types() As Type = New Type() {GetType(String)}
                            Dim constr As System.Reflection.ConstructorInfo = converterType.GetConstructor(types)

                            ConverterVariables(0) = sPath
                            ConverterInstance = constr.Invoke(ConverterVariables)
                            ConverterInstance.ShowDialog()
                            GlobalVars.ApplicationControllerInst.InteractionEditorClose(New Object, New EventArgs)

                            If (StrComp(REngineCustomization.Utils.SavedImClose, CONST_YES) = 0 Or StrComp(REngineCustomization.Utils.SavedImClose, CONST_NO) = 0) Then
                                GlobalVars.ApplicationControllerInst.ExecuteCommand("LoadInteractivity")
                            End If
                            ''set the version attribute in Manifest when conversion is successful
                            package.SetAttribute("eVersion", Utils.INIManager.eVersion)
                            doc.Save(_SelectedInteractivity)
                        End If
                    Else
                        MsgBox(Utils.GetString("InstallConverter"), MsgBoxStyle.Information, Utils.INIManager.ApplicationName)
                    End If
                End If
            Else
                MsgBox(Utils.GetString("FileNotPresent"), MsgBoxStyle.Information, Utils.INIManager.ApplicationName)
            End If
        Catch ex As Exception
            Utils.LogException(ex, "StartupView.OpenInteractivity")
        Finally
            ' Runs after both success and failure, releasing the XML document.
            doc = Nothing
        End Try

    End Function

    ''' <summary>
    ''' The only block is the case where the activation check succeeds and reports the core pack as
    ''' installed. In every other case the NewInteractivity command runs.
    ''' </summary>
    Public Function OpenNewInteractivity()
        Try
            Dim IsCorePackInstalled As Boolean = False
            Dim bstrCorePack As String = "RAPTIVITY_COREPACK"
            If Utils.IsPackActivated(Utils.GetString(bstrCorePack), IsCorePackInstalled) Then
                If IsCorePackInstalled Then
                    Dim str_TagText As String
                    str_TagText = "EXTENDED_DAYS"
                    MsgBox(Utils.GetString(str_TagText), MsgBoxStyle.Information, Utils.INIManager.ApplicationName)
                    Utils.IsFullyPaid = False
                Else
                    GlobalVars.ApplicationControllerInst.ExecuteCommand("NewInteractivity")
                End If
            Else
                GlobalVars.ApplicationControllerInst.ExecuteCommand("NewInteractivity")
            End If
        Catch ex As Exception
            Utils.LogException(ex, "StartupView.OpenNewInteractivity")
        End Try
    End Function

    Public Function OpenMyRaptivityExplorer()
        Try
            Dim IsCorePackInstalled As Boolean = False
            Dim bstrCorePack As String = "RAPTIVITY_COREPACK"
            If Utils.IsPackActivated(Utils.GetString(bstrCorePack), IsCorePackInstalled) Then
                If IsCorePackInstalled Then
                    Dim str_TagText As String
                    str_TagText = "EXTENDED_DAYS"
                    MsgBox(Utils.GetString(str_TagText), MsgBoxStyle.Information, Utils.INIManager.ApplicationName)
                    Utils.IsFullyPaid = False
                    Exit Function
                Else

                End If
            End If

            Dim Answer As Integer
            Dim strMsg As String
            ' The save prompt appears only when an editor form is open and unsaved.
            ' InteractivityStatus 0 uses the Save As wording and path, and any other value uses
            ' the plain save.
            If GlobalVars.InteractivityEditorViewInst IsNot Nothing Then
                If GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm IsNot Nothing Then
                    If (GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved = False) Then
                        If GlobalVars.InteractivityInst.InteractivityStatus = 0 Then
                            Answer = MsgBox(Utils.GetString("SaveInteractivity_Message") & GlobalVars.InteractivityInst.InteractivityName & " " & Utils.GetString("SaveInteractivityIfNo"), vbYesNo + vbQuestion)
                        Else
                            Answer = MsgBox(Utils.GetString("SaveInteractivity_Message") & GlobalVars.InteractivityInst.InteractivityName & " " & Utils.GetString("SaveInteractivtyIfChanges"), vbYesNo + vbQuestion)
                        End If

                        ' Answer is an Integer compared with the string constants, which VB
                        ' converts, so 6 matches Yes and 7 matches No.
                        Select Case Answer
                            Case CONST_YES
                                If GlobalVars.InteractivityInst.InteractivityStatus = 0 Then
                                    ' If Save As returns False, the method stops and the explorer
                                    ' is not opened.
                                    If GlobalVars.ApplicationControllerInst.ExecuteCommand("SaveAsInteractivity") Then
                                        GlobalVars.InteractivityEditorViewInst.RefreshInteractivity()
                                    Else
                                        Exit Function
                                    End If
                                Else
                                    GlobalVars.ApplicationControllerInst.ExecuteCommand("SaveInteractivity")
                                End If
                            Case CONST_NO
                                ' Marking the form as saved stops it prompting again. For status 0
                                ' the untitled interactivity is also discarded and closed.
                                GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved = True
                                If (GlobalVars.InteractivityInst.InteractivityStatus = 0) Then
                                    GlobalVars.ApplicationControllerInst.ExecuteCommand("DonotSaveUntiteld")
                                    GlobalVars.ApplicationControllerInst.ExecuteCommand("CloseInteractivity")
                                End If
                        End Select
                    End If
                End If

            End If

            If GlobalVars.InteractivityExplorerViewInst IsNot Nothing Then

            End If
            ' Reached after a Yes with a successful save, after a No, or when no prompt was
            ' needed.
            GlobalVars.ApplicationControllerInst.ExecuteCommand("OpenMyRaptivityExplorer")
        Catch ex As Exception
            Utils.LogException(ex, "StartupView.OpenMyRaptivityExplorer")
        End Try

    End Function
#End Region

End Class
