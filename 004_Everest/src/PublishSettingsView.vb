' Holds the publish options chosen in the publisher dialog and turns them into a publish run. Load
' creates the dialog form. Show reads the compliance flags of the current interactivity, enables
' or disables the tracking checkbox and shows the dialog modally. Publish copies the dialog's
' fields into this object and runs the shared "Publish" command through the application
' controller. PublishToLMS does the same copying, maps a numeric feed type to tracking and SFO
' flags, stores this instance in GlobalVars.PublishSettingsViewInst, runs the command and zips the
' resulting publish folder.
Imports System.IO



Public Class PublishSettingsView


#Region "Declarations"
    Private Const CLASSNAME As String = "PublishSettingView"

    ''' <summary>
    ''' The dialog form that supplies every publish field. Load or PublishToLMS creates it, and Show
    ''' and Publish need it to be non-null before they run.
    ''' </summary>
    Dim _PubishSettings As frmInteractivityPublisher
    ''' <summary>
    ''' Holds the inverse of the media-asset checkbox: a checked box gives False.
    ''' </summary>
    Dim _IsMediaAssetsInPublishFolder As Boolean
    Dim _AssetsFolderName As String
    Dim _SendToPath As String
    Dim _isSCOCompliant As Boolean
    Dim _isSFOCompliant As Boolean
    Dim _IsToPublishWithSFO As Boolean
    Dim _IsToPublishWithSCORM1_2 As Boolean
    Dim _IsToPublishWithSCORM2004 As Boolean
    Dim _IsToPublishWithAICC As Boolean
    Dim _IsTrackInJavaScript As Boolean
    Dim _IsTrackInSharedObject As Boolean
    Dim _SharedObjectName As String
    ''' <summary>
    ''' Both publish paths set this to True just before the Publish command runs, and nothing here
    ''' sets it back to False.
    ''' </summary>
    Dim _IsToUseViewSize As Boolean


#End Region

#Region "Properties"
    Public Property ToUseViewSize() As Boolean
        Get
            Return _IsToUseViewSize
        End Get
        Set(ByVal value As Boolean)
            _IsToUseViewSize = value
        End Set
    End Property

    Public Property SCOCompliant() As Boolean
        Get
            Return _isSCOCompliant
        End Get
        Set(ByVal Value As Boolean)
            _isSCOCompliant = Value
        End Set
    End Property
    Public Property SFOCompliant() As Boolean
        Get
            Return _isSFOCompliant
        End Get
        Set(ByVal Value As Boolean)
            _isSFOCompliant = Value
        End Set
    End Property
    Public Property IsToPublishWithSCORM1_2() As Boolean
        Get
            Return _IsToPublishWithSCORM1_2
        End Get
        Set(ByVal value As Boolean)
            _IsToPublishWithSCORM1_2 = value
        End Set
    End Property
    Public Property IsToPublishWithSCORM2004() As Boolean
        Get
            Return _IsToPublishWithSCORM2004
        End Get
        Set(ByVal value As Boolean)
            _IsToPublishWithSCORM2004 = value
        End Set
    End Property
    Public Property IsToPublishWithAICC() As Boolean
        Get
            Return _IsToPublishWithAICC
        End Get
        Set(ByVal value As Boolean)
            _IsToPublishWithAICC = value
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

    Public Property SharedObjectName() As String
        Get
            Return _SharedObjectName
        End Get
        Set(ByVal value As String)
            _SharedObjectName = value
        End Set
    End Property


    Public Property IsToPublishWithSFO() As Boolean
        Get
            Return _IsToPublishWithSFO
        End Get
        Set(ByVal value As Boolean)
            _IsToPublishWithSFO = value
        End Set
    End Property
    Public Property PublishSettingForm() As frmInteractivityPublisher
        Get
            Return _PubishSettings
        End Get
        Set(ByVal value As frmInteractivityPublisher)
            _PubishSettings = value
        End Set
    End Property

    ''' <summary>
    ''' This property has no declared type, so it is Object. The getter returns the Boolean boxed,
    ''' and the setter converts whatever is assigned to Boolean, which throws for values that cannot
    ''' convert.
    ''' </summary>
    Public Property IsMediaAssetsInPublishFolder()
        Get
            Return _IsMediaAssetsInPublishFolder
        End Get
        Set(ByVal Value)
            _IsMediaAssetsInPublishFolder = Value
        End Set
    End Property
    Public Property AssetsFolderName() As String
        Get
            Return _AssetsFolderName
        End Get
        Set(ByVal value As String)
            _AssetsFolderName = value
        End Set
    End Property

    Public Property SendToPath() As String
        Get
            Return _SendToPath
        End Get
        Set(ByVal value As String)
            _SendToPath = value
        End Set
    End Property

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Each call builds a fresh dialog and drops any earlier one along with its entered values. An
    ''' exception is logged, not rethrown, and the function returns Nothing.
    ''' </summary>
    Public Function Load()
        Try
            _PubishSettings = New frmInteractivityPublisher
        Catch ex As Exception
            Utils.LogException(ex, "PublishSettingView.Load")
        End Try
    End Function
    ''' <summary>
    ''' Clears the asset and path fields before the dialog opens, so values from an earlier run do
    ''' not survive unless Publish runs again.
    ''' </summary>
    Public Function Show()
        Try
            _IsMediaAssetsInPublishFolder = False
            _AssetsFolderName = ""
            _SendToPath = ""
            ' With no interactivity loaded, the compliance flags keep their previous values, which
            ' are False on a new instance.
            If GlobalVars.InteractivityInst IsNot Nothing Then
                _isSFOCompliant = GlobalVars.InteractivityInst.SFOCompliant
                _isSCOCompliant = GlobalVars.InteractivityInst.SCOCompliant
            End If
            ' The tracking checkbox can be used in the dialog only for an SCO-compliant
            ' interactivity.
            If (_isSCOCompliant = True) Then
                _PubishSettings.chkTracking.Enabled = True
            Else
                _PubishSettings.chkTracking.Enabled = False
            End If
            If (_isSFOCompliant = True) Then
            End If
            If GlobalVars.InteractivityInst IsNot Nothing AndAlso StrComp(Trim(GlobalVars.InteractivityInst.SharedObjectName), "") <> 0 Then
            End If
            ' The dialog is modal, so the editor is unpaused and refreshed only after it closes,
            ' however it closes. If Load was never called, the null form throws, the exception is
            ' logged, and UnPause is skipped.
            _PubishSettings.ShowDialog()
            GlobalVars.InteractivityEditorViewInst.UnPause()
            GlobalVars.InteractivityEditorViewInst.RefreshInteractivity()
        Catch ex As Exception
            Utils.LogException(ex, "PublishSettingView.Show")
        End Try
    End Function
    Public Function Publish()
        Try
            Try

                ' The checkbox is inverted: when it is checked, assets are not kept in the publish
                ' folder.
                If _PubishSettings.ChkMediaAssetSetting.Checked Then
                    _IsMediaAssetsInPublishFolder = False
                Else
                    _IsMediaAssetsInPublishFolder = True
                End If
                _AssetsFolderName = Trim(_PubishSettings.txtAssetFolderName.Text)
                ' The text is not trimmed, so a path made only of spaces does not count as empty.
                ' An empty path shows a message and leaves the dialog open with nothing published.
                If (StrComp(_PubishSettings.txtSendtopathDisplay.Text, "", CompareMethod.Text) = 0) Then
                    Dim bstr_TagText As String
                    bstr_TagText = "SendToPathEmpty"
                    MsgBox(Utils.GetString(bstr_TagText), MsgBoxStyle.Information, Utils.INIManager.ApplicationName)
                Else
                    _SendToPath = _PubishSettings.txtSendtopathDisplay.Text
                    _IsToUseViewSize = True
                    ' In NFR mode the user must confirm first. Answering No leaves the dialog
                    ' open, but _SendToPath has already been updated.
                    If GlobalVars.InteractionManager.IsNFR Then
                        Dim strMessage As String = Utils.GetString("NFR_Publish")
                        Dim vbYesNoConstant1 As MsgBoxStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question
                        Dim strCaption As String = "Everest"
                        If MsgBox(strMessage, vbYesNoConstant1, Utils.GetString(strCaption)) = MsgBoxResult.Yes Then
                            GlobalVars.ApplicationControllerInst.ExecuteCommand("Publish")
                        Else
                            Exit Function
                        End If

                    Else
                        GlobalVars.ApplicationControllerInst.ExecuteCommand("Publish")
                    End If
                    ' Closing happens only after the command returns, on both the NFR and the
                    ' normal branch.
                    _PubishSettings.Close()
                End If
            Catch ex As Exception
                Utils.LogException(ex, "PublishSettingView.Publish")
            End Try
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the Publish command has run and the zip was fully written. Every
    ''' early Exit Function returns the default value, False.
    ''' </summary>
    Public Function PublishToLMS(ByVal prmiFeedType As Integer) As Boolean
        Try
            ' Unlike Publish, this method works without a prior Load. A newly created form
            ' supplies its default control values.
            If _PubishSettings Is Nothing Then
                _PubishSettings = New frmInteractivityPublisher
            End If
            If _PubishSettings.ChkMediaAssetSetting.Checked Then
                _IsMediaAssetsInPublishFolder = False
            Else
                _IsMediaAssetsInPublishFolder = True
            End If
            _AssetsFolderName = Trim(_PubishSettings.txtAssetFolderName.Text)
            If (StrComp(_PubishSettings.txtSendtopathDisplay.Text, "", CompareMethod.Text) = 0) Then
                Dim bstr_TagText As String
                bstr_TagText = "SendToPathEmpty"
                MsgBox(Utils.GetString(bstr_TagText), MsgBoxStyle.Information, Utils.INIManager.ApplicationName)
                Exit Function
            End If

            _SendToPath = _PubishSettings.txtSendtopathDisplay.Text

            ' All tracking and standard flags are cleared first, so after the Select Case at most
            ' the one chosen there is True.
            _IsTrackInJavaScript = False
            _IsTrackInSharedObject = False
            _IsToPublishWithSCORM1_2 = False
            _IsToPublishWithSCORM2004 = False
            _IsToPublishWithAICC = False
            ' Even values 0 to 10 set SFO to True, and odd values 1 to 11 set it to False. The
            ' pairs choose the tracking: 2–3 JavaScript, 4–5 shared object, 6–7 SCORM 1.2, 8–9
            ' SCORM 2004, 10–11 AICC, while 0–1 use no tracking. For example, 7 gives SCORM 1.2
            ' without SFO, with the checkbox checked. Any other value gives SFO with tracking off.
            Select Case prmiFeedType
                Case 0
                    '' Sfo compliant activity
                    _IsToPublishWithSFO = True
                    ' The dialog's tracking checkbox is set to match whether tracking is on.
                    _PubishSettings.chkTracking.Checked = False

                Case 1
                    '' Non Sfo compliant activity
                    _IsToPublishWithSFO = False
                    _PubishSettings.chkTracking.Checked = False
                Case 2
                    '' Interactivity with JavaScript for LMS
                    IsTrackInJavaScript = True
                    _IsToPublishWithSFO = True
                    _PubishSettings.chkTracking.Checked = True
                Case 3
                    '' Interactivity with JavaScript for LMS
                    IsTrackInJavaScript = True
                    _IsToPublishWithSFO = False
                    _PubishSettings.chkTracking.Checked = True
                Case 4
                    IsTrackInSharedObject = True
                    _IsToPublishWithSFO = True
                    _PubishSettings.chkTracking.Checked = True
                Case 5
                    IsTrackInSharedObject = True
                    _IsToPublishWithSFO = False
                    _PubishSettings.chkTracking.Checked = True
                Case 6
                    IsToPublishWithSCORM1_2 = True
                    _IsToPublishWithSFO = True
                    _PubishSettings.chkTracking.Checked = True
                    _IsToPublishWithSCORM1_2 = True
                Case 7
                    IsToPublishWithSCORM1_2 = True
                    _IsToPublishWithSFO = False
                    _PubishSettings.chkTracking.Checked = True
                Case 8
                    IsToPublishWithSCORM2004 = True
                    _IsToPublishWithSFO = True
                    _PubishSettings.chkTracking.Checked = True
                Case 9
                    IsToPublishWithSCORM2004 = True
                    _IsToPublishWithSFO = False
                    _PubishSettings.chkTracking.Checked = True
                Case 10
                    IsToPublishWithAICC = True
                    _IsToPublishWithSFO = True
                    _PubishSettings.chkTracking.Checked = True
                Case 11
                    IsToPublishWithAICC = True
                    _IsToPublishWithSFO = False
                    _PubishSettings.chkTracking.Checked = True
                Case Else
                    '' When none of the optionare selected 
                    _IsToPublishWithSFO = True
                    _PubishSettings.chkTracking.Checked = False
            End Select

            _IsToUseViewSize = True
            ' Registers this instance globally before the Publish command runs, so the command can
            ' reach these settings through GlobalVars.
            GlobalVars.PublishSettingsViewInst = Me
            If GlobalVars.InteractionManager.IsNFR Then
                Dim vbAnswer As String
                Dim strMessage As String = Utils.GetString("NFR_Publish")

                If MsgBox(strMessage, vbYesNo + vbQuestion, Utils.INIManager.ApplicationName) = vbYes Then
                    GlobalVars.ApplicationControllerInst.ExecuteCommand("Publish")
                Else
                    Exit Function
                End If
            Else
                GlobalVars.ApplicationControllerInst.ExecuteCommand("Publish")
            End If

            ' The archive is written to InteractivityFolderPath\Publish\InteractivityName.zip from
            ' the Publish subfolder whose name the controller returns. For example, folder C:\A,
            ' name Quiz and publish folder Out zip C:\A\Publish\Out into C:\A\Publish\Quiz.zip.
            Dim publishFolderName As String = GlobalVars.ApplicationControllerInst.GetPublishFolderName()

            Dim strInteractivityZip As String = GlobalVars.InteractivityInst.InteractivityFolderPath & "\Publish\" & GlobalVars.InteractivityInst.InteractivityName & ".zip"

            ' An old archive is removed so that File.Create starts from an empty file.
            If File.Exists(strInteractivityZip) Then
                File.Delete(strInteractivityZip)
            End If

            Dim strFolder As String = GlobalVars.InteractivityInst.InteractivityFolderPath & "\Publish\" & publishFolderName
            Dim strmZipOutputStream As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(File.Create(strInteractivityZip))
            ' Passing the folder as both arguments makes it the root that entry names are made
            ' relative to. If zipping fails, the partial archive is closed and deleted.
            If Not ZipDir(strmZipOutputStream, strFolder, strFolder) Then
                strmZipOutputStream.Close()
                File.Delete(strInteractivityZip)
                Return False
            End If
            ' Finish writes the zip central directory, which the archive needs in order to be
            ' read. Close then also closes the underlying file stream.
            strmZipOutputStream.Finish()
            strmZipOutputStream.Close()

            ' The dialog is closed only on the success path.
            _PubishSettings.Close()

            Return True

        Catch ex As Exception
            Utils.LogException(ex, "PublishSettingView.PublishToLMS")
            Return False
        End Try


    End Function
    ''' <summary>
    ''' Walks SourcePath recursively and adds each file as an entry named by its path relative to
    ''' srcPath. A folder with no files and no subfolders becomes a directory entry. The first
    ''' exception is logged and makes the function return False, which stops every level of the
    ''' recursion.
    ''' </summary>
    Private Function ZipDir(ByRef strmZipOutputStream As ICSharpCode.SharpZipLib.Zip.ZipOutputStream, ByVal SourcePath As String, ByRef srcPath As String) As Boolean
        Dim crc As New ICSharpCode.SharpZipLib.Checksum.Crc32()
        Try
            Dim zipEnt As ICSharpCode.SharpZipLib.Zip.ZipEntry
            Dim iPostion As Integer
            Dim iLength As Integer
            Dim strFileName As String
            Dim strFolder As String

            'Zip all the files in the given directory
            Dim filenames() As String = System.IO.Directory.GetFiles(SourcePath)
            Dim folders() As String = System.IO.Directory.GetDirectories(SourcePath)
            Dim fileitem As String
            Dim strStream As FileStream
            Dim arrBuffer As Byte()
            Dim strRelativePath As String
            For Each fileitem In filenames
                strStream = File.OpenRead(fileitem)
                ' The whole file is read into memory. A zero-length file gives ReDim
                ' arrBuffer(-1), which is an empty array.
                ReDim arrBuffer(strStream.Length - 1)
                iLength = srcPath.Length
                strRelativePath = fileitem
                ' Removes the root and one separator character. For example, root C:\P\Out and
                ' file C:\P\Out\img\a.png give img\a.png.
                strRelativePath = strRelativePath.Substring(iLength + 1, strRelativePath.Length - iLength - 1)
                strStream.Read(arrBuffer, 0, arrBuffer.Length)
                iPostion = fileitem.LastIndexOf("\")
                strFileName = fileitem.Substring(iPostion, (fileitem.Length - iPostion))
                zipEnt = New ICSharpCode.SharpZipLib.Zip.ZipEntry(strRelativePath)
                ' The entry's timestamp is the time of zipping, not the file's own modified time.
                zipEnt.DateTime = DateTime.Now
                zipEnt.Size = strStream.Length
                strStream.Close()
                ' The CRC is reset for each file so every checksum covers only that entry's bytes.
                ' The CRC and Size are set before PutNextEntry writes the header.
                crc.Reset()
                crc.Update(arrBuffer)
                zipEnt.Crc = crc.Value
                strmZipOutputStream.PutNextEntry(zipEnt)
                strmZipOutputStream.Write(arrBuffer, 0, arrBuffer.Length)
            Next

            'check if the forder is blank even though the folder can contain sub-folders, but still considered blank
            'if no file is loaded in the whole tree
            For Each strFolder In folders
                Dim objDirectory As DirectoryInfo = New DirectoryInfo(strFolder)

                ' A folder is written as an explicit entry only when it has no files and no
                ' subfolders. Any other folder is recursed into with the same srcPath, so entry
                ' names stay relative to the top folder.
                If objDirectory.GetDirectories().Length = 0 And objDirectory.GetFiles().Length = 0 Then
                    'Empty Directory
                    iLength = srcPath.Length
                    strRelativePath = strFolder
                    strRelativePath = strRelativePath.Substring(iLength + 1, strRelativePath.Length - iLength - 1)
                    ' The trailing "/" marks the entry as a directory in the zip format.
                    zipEnt = New ICSharpCode.SharpZipLib.Zip.ZipEntry(strRelativePath + "/")
                    strmZipOutputStream.PutNextEntry(zipEnt)
                    strmZipOutputStream.CloseEntry()
                Else
                    If Not ZipDir(strmZipOutputStream, strFolder, srcPath) Then
                        Return False
                    End If
                End If

            Next
            Return True
        Catch ex As Exception
            Utils.LogException(ex, "PublishSettingView.ZipDir")
            Return False
        End Try
    End Function
#End Region

End Class
