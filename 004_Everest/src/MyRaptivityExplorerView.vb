''' <summary>
''' Drives a modal explorer form (MyBelrivoExplorer) for picking a CIM file, either through a file
''' dialog or from a recent-files list, and for checking that the file's resources exist before it
''' is opened. Load must run first. It creates the form that every other method uses, and without it
''' each call just logs the exception. Show fills the recent list and runs the form modally while
''' the startup view is hidden. If the form's ToOpen flag is set when it closes, Show issues the
''' open command. The selection methods and OpenCIMFile pass the path to
''' GlobalVars.MyRaptivityIntegratorInst, creating it when it is Nothing.
''' </summary>
Public Class MyRaptivityExplorerView
    'object Name
    Private Const CLASSNAME As String = "MyRaptivityExplorerView"

#Region "MyRaptivityExplorerView's Data Members"


    'Storyboarded
    '[Contains]
    Private _MyRaptivityExplorer As MyBelrivoExplorer


    ''' <summary>
    ''' Path of the chosen CIM file. An empty string means nothing is selected, and OpenCIMFile
    ''' stops in that case. A cancelled dialog and most failure paths reset it to "".
    ''' </summary>
    Private _CIMFilePath As String

    'MultiValued
    Private _RecentCIMFilePathList As ArrayList

    ''' <summary>
    ''' Copied into the form's description box right after the GetHelpFromCIMFromIB command runs.
    ''' Within this class it is written only through the Help property.
    ''' </summary>
    Private _Help As String

#End Region

#Region "MyRaptivityExplorerView's Properties"

    Public Property MyRaptivityExplorer() As MyBelrivoExplorer

        Get
            Return _MyRaptivityExplorer
        End Get

        Set(ByVal Value As MyBelrivoExplorer)
            _MyRaptivityExplorer = Value
        End Set

    End Property


    Public Property CIMFilePath() As String

        Get
            Return _CIMFilePath
        End Get

        Set(ByVal Value As String)
            _CIMFilePath = Value
        End Set

    End Property


    'MultiValued

    Public Property RecentCIMFilePathList() As ArrayList

        Get
            Return _RecentCIMFilePathList
        End Get

        Set(ByVal Value As ArrayList)
            _RecentCIMFilePathList = Value
        End Set

    End Property


    Public Property Help() As String

        Get
            Return _Help
        End Get

        Set(ByVal Value As String)
            _Help = Value
        End Set

    End Property
#End Region

#Region "MyRaptivityExplorerView's Methods"
    ''' <summary>
    ''' Builds a new form on each call, so any earlier form's state is dropped. ToOpen starts False,
    ''' so Show opens nothing unless the form sets it.
    ''' </summary>
    Public Function Load()
        Try
            _MyRaptivityExplorer = New MyBelrivoExplorer
            _MyRaptivityExplorer.ToOpen = False
        Catch ex As Exception
            LogException(ex, "MyRaptivityExplorerView.Load")
        End Try
    End Function

    Public Function Show()

        Try
            If GlobalVars.MyRaptivityIntegratorInst Is Nothing Then
                GlobalVars.MyRaptivityIntegratorInst = New MyRaptivityIntegrator
            End If

            ' The integrator reloads its recent list, and both this view and the form are set from
            ' that list before FillRecentFile runs.
            GlobalVars.MyRaptivityIntegratorInst.GetRecentCIMList()
            _RecentCIMFilePathList = GlobalVars.MyRaptivityIntegratorInst.RecentCIMFilePathList

            _MyRaptivityExplorer.RecentCIMFilePathList = GlobalVars.MyRaptivityIntegratorInst.RecentCIMFilePathList
            ShowRecentCIMFilesInList()

            ' With no recent entries there is nothing to pick from the list, so focus goes
            ' straight to the path text box.
            If _RecentCIMFilePathList.Count = 0 Then
                _MyRaptivityExplorer.txtCIMPath.Focus()
            End If

            ' The startup view is hidden only while ShowDialog blocks and is shown again after it
            ' returns; both steps are skipped when there is no startup view.
            If Not (GlobalVars.StartupViewInst Is Nothing) Then
                GlobalVars.StartupViewInst.Hide()
            End If

            _MyRaptivityExplorer.ShowDialog()
            If Not (GlobalVars.StartupViewInst Is Nothing) Then
                GlobalVars.StartupViewInst.Show()
            End If

            ' ToOpen is read after the dialog has closed. The command runs while _CIMFilePath
            ' still holds the chosen path, and only then are the flag and the path cleared.
            If _MyRaptivityExplorer.ToOpen = True Then
                GlobalVars.ApplicationControllerInst.ExecuteCommand("OpenNewUsingCIMFIle")
                _MyRaptivityExplorer.ToOpen = False
                _CIMFilePath = ""
            End If
        Catch ex As Exception
            LogException(ex, "MyRaptivityExplorerView.Show")
        End Try

    End Function

    Public Function Close()
        Try
            _MyRaptivityExplorer.Close()
        Catch ex As Exception
            LogException(ex, "MyRaptivityExplorerView.Close")
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when a file was picked, has a CIM extension and the integrator read it.
    ''' Cancel and a failed read clear _CIMFilePath and return False. A wrong extension does the
    ''' same through Exit Function, which yields the Boolean default, and a logged exception also
    ''' yields False.
    ''' </summary>
    Public Function SelectCIMFile() As Boolean
        Try
            Dim objOpenFileDlg As New OpenFileDialog
            objOpenFileDlg.Filter = "CIM File(*.cim,*.CIM)|*.cim;*.CIM"
            If objOpenFileDlg.ShowDialog = DialogResult.OK Then
                ' The extension is uppercased and accepted with or without its dot, so "Quiz.cim"
                ' passes whether GetExtension gives "cim" or ".cim".
                If (StrComp(GetExtension(objOpenFileDlg.FileName).ToUpper, "CIM") <> 0) And (StrComp(GetExtension(objOpenFileDlg.FileName).ToUpper, ".CIM") <> 0) Then
                    Dim strMessage As String = "InvalidCIMFile_ErrorMessage"
                    MsgBox(GetString(strMessage), MsgBoxStyle.Information, INIManager.ApplicationName)
                    _CIMFilePath = ""
                    Exit Function
                End If

                If GlobalVars.MyRaptivityIntegratorInst Is Nothing Then
                    GlobalVars.MyRaptivityIntegratorInst = New MyRaptivityIntegrator
                End If

                ' The program splits paths at "\"; Mono's dialog gives "/".
                _MyRaptivityExplorer.txtCIMPath.Text = objOpenFileDlg.FileName.Replace("/"c, "\"c)
                _CIMFilePath = _MyRaptivityExplorer.txtCIMPath.Text

                ' The integrator takes its path from the global view's CIMFilePath, not from
                ' _CIMFilePath. The value set just above reaches it only when this object is
                ' GlobalVars.MyRaptivityExplorerViewInst.
                GlobalVars.MyRaptivityIntegratorInst.InteractivityPath = GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath
                'Filled the text properties of the ViewItems.
                Dim bResult As Boolean = GlobalVars.MyRaptivityIntegratorInst.GetInformationFromCIMFile()

                ' A failed read resets the form to its empty state: path box cleared, default
                ' description, ToOpen off and the player's Movie set to a single space.
                If bResult <> True Then
                    Dim strMessage As String = "MissingResources"
                    MsgBox(GetString(strMessage), MsgBoxStyle.Information, INIManager.ApplicationName)
                    _MyRaptivityExplorer.txtCIMPath.Text = ""
                    _MyRaptivityExplorer.txtDescription.Text = GetString("InteractionModelDescText")
                    _MyRaptivityExplorer.ToOpen = False
                    _MyRaptivityExplorer.axInteractivity.Movie = " "
                    _CIMFilePath = ""
                    Return bResult
                End If
                GlobalVars.ApplicationControllerInst.ExecuteCommand("GetHelpFromCIMFromIB")
                _MyRaptivityExplorer.txtDescription.Text = _Help

                Return True
            Else
                _CIMFilePath = ""
                Return False
            End If
        Catch ex As Exception
            LogException(ex, "MyRaptivityExplorerView.SelectCIMFile")
        End Try
    End Function

    Public Function SelectCIMFileFromRecent()
        Try
            ' The selected recent entry is treated as a path without extension and ".cim" is
            ' appended, so "C:\T\Quiz" becomes "C:\T\Quiz.cim".
            _CIMFilePath = _MyRaptivityExplorer.SelectedCIMFromRecentList + ".cim"

            If System.IO.File.Exists(_CIMFilePath) Then
                If GlobalVars.MyRaptivityIntegratorInst Is Nothing Then
                    GlobalVars.MyRaptivityIntegratorInst = New MyRaptivityIntegrator
                End If

                GlobalVars.MyRaptivityIntegratorInst.InteractivityPath = GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath
                'Filled the text properties of the ViewItems.
                GlobalVars.MyRaptivityIntegratorInst.GetInformationFromCIMFile()
                GlobalVars.ApplicationControllerInst.ExecuteCommand("GetHelpFromCIMFromIB")
                _MyRaptivityExplorer.txtDescription.Text = _Help
            Else
                ' When the file is no longer on disk, the player and description are blanked
                ' before the message appears.
                _MyRaptivityExplorer.axInteractivity.Movie = " "
                _MyRaptivityExplorer.txtDescription.Text = ""
                Dim strMessage As String = "CIMNotPresent"
                MsgBox(GetString(strMessage), MsgBoxStyle.Information, INIManager.ApplicationName)
            End If
        Catch ex As Exception
            LogException(ex, "MyRaptivityExplorerView.SelectCIMFileFromRecent")
        End Try
    End Function

    ''' <summary>
    ''' Validates the chosen file and closes the form only when everything it needs is present. The
    ''' checks run in order: Content folder, the integrator's InteractivityDLL, its
    ''' InteractivitySWF, then the XML file. The first missing item shows "MissingResources", resets
    ''' the form and leaves it open.
    ''' </summary>
    Public Function OpenCIMFile()
        Try
            ' An empty path stops here with ToOpen cleared, so Show will not issue the open
            ' command.
            If StrComp(_CIMFilePath, "") = 0 Then
                Dim strMessage As String = "EmptyCIMFilePath"
                MsgBox(GetString(strMessage), MsgBoxStyle.Information, INIManager.ApplicationName)
                _MyRaptivityExplorer.ToOpen = False
                Exit Function
            End If

            If StrComp(_CIMFilePath, "") <> 0 Then

                If GlobalVars.MyRaptivityIntegratorInst Is Nothing Then
                    GlobalVars.MyRaptivityIntegratorInst = New MyRaptivityIntegrator
                End If

                GlobalVars.MyRaptivityIntegratorInst.InteractivityPath = GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath

                'Filled the text properties of the ViewItems.
                GlobalVars.MyRaptivityIntegratorInst.GetInformationFromCIMFile()
                ' "Content" is appended directly, so GetFolderPath must return the folder with its
                ' trailing separator. For "C:\T\Quiz.cim" the folder checked is "C:\T\Content".
                Dim strFilePath As String = GetFolderPath(GlobalVars.MyRaptivityIntegratorInst.InteractivityPath)

                If Not (System.IO.Directory.Exists(strFilePath & "Content")) Then
                    Dim strMessage As String = "MissingResources"
                    MsgBox(GetString(strMessage), MsgBoxStyle.Information, INIManager.ApplicationName)
                    _MyRaptivityExplorer.txtCIMPath.Text = ""
                    _MyRaptivityExplorer.txtDescription.Text = GetString("InteractionModelDescText")
                    _MyRaptivityExplorer.ToOpen = False
                    _MyRaptivityExplorer.axInteractivity.Movie = " "
                    Exit Function
                End If

                If Not (System.IO.File.Exists(strFilePath & "Content\" & GlobalVars.MyRaptivityIntegratorInst.InteractivityDLL)) Then
                    Dim strMessage As String = "MissingResources"
                    MsgBox(GetString(strMessage), MsgBoxStyle.Information, INIManager.ApplicationName)
                    _MyRaptivityExplorer.txtCIMPath.Text = ""
                    _MyRaptivityExplorer.txtDescription.Text = GetString("InteractionModelDescText")
                    _MyRaptivityExplorer.ToOpen = False
                    _MyRaptivityExplorer.axInteractivity.Movie = " "
                    Exit Function
                End If

                If Not (System.IO.File.Exists(strFilePath & "Content\" & GlobalVars.MyRaptivityIntegratorInst.InteractivitySWF)) Then
                    Dim strMessage As String = "MissingResources"
                    MsgBox(GetString(strMessage), MsgBoxStyle.Information, INIManager.ApplicationName)
                    _MyRaptivityExplorer.txtCIMPath.Text = ""
                    _MyRaptivityExplorer.txtDescription.Text = GetString("InteractionModelDescText")
                    _MyRaptivityExplorer.ToOpen = False
                    _MyRaptivityExplorer.axInteractivity.Movie = " "
                    Exit Function
                End If

                ' For "C:\T\Quiz.cim" this gives "C:\T\Content\Quiz.xml" (the one Content folder that the CIM file's resources are read from).
                Dim strXMLFilePath As String = GetFolderPath(GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath) & "Content\" & GetName(ParseFileName(GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath)) & ".xml"

                If Not (System.IO.File.Exists(strXMLFilePath)) Then
                    Dim strMessage As String = "MissingResources"
                    MsgBox(GetString(strMessage), MsgBoxStyle.Information, INIManager.ApplicationName)
                    _MyRaptivityExplorer.txtCIMPath.Text = ""
                    _MyRaptivityExplorer.txtDescription.Text = GetString("InteractionModelDescText")
                    _MyRaptivityExplorer.ToOpen = False
                    _MyRaptivityExplorer.axInteractivity.Movie = " "
                    Exit Function
                End If
                ' Closing the form ends the ShowDialog call in Show, which then looks at ToOpen;
                ' this method never sets that flag itself.
                _MyRaptivityExplorer.Close()
            End If
        Catch ex As Exception
            LogException(ex, "MyRaptivityExplorerView.OpenCIMFile")
        End Try
    End Function

    ''' <summary>
    ''' Hands list filling to the form's FillRecentFile. Show calls this only after giving the form
    ''' its recent list.
    ''' </summary>
    Public Function ShowRecentCIMFilesInList()
        Try
            _MyRaptivityExplorer.FillRecentFile()
        Catch ex As Exception
            LogException(ex, "MyRaptivityExplorerView.ShowRecentCIMFilesInList")
        End Try
    End Function
#End Region

End Class
