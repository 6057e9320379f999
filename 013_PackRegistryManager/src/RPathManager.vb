Imports System.IO
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Xml
Imports System.Resources
Imports System.Windows.Forms


Public Class RPathManager

#Region "Initialisation & destruction"
	
	Private Const CLASSNAME As String = "RPathManager"
    Private Const RAPTIVITYCOREPACKVERSION As String = "5.0.3012.2008"
    Private Const RAPTIVITYMINIPACKVERSION As String = "5.0.3012.2008"
	Private gsAlluserpath As String
	Private gsRaptivityAllUsersPath As String
	Private gAryLstModifiableFiles As ArrayList
	' Installation directory of Raptivity, read from the registry.
	Private gsRaptivityInstallationDir As String
	'Contains path of system32. 
  	Private gsSystem32Path As String
	Public Shared gsApplicationStartupPath As String
    Public pyramidPath As String = GetRaptivityPath() + "\Pyramid.000"
    Dim Enc As Encrypt
    Private Shared _ResourceManagerObject As ResourceManager = _
            New ResourceManager("PackRegistryManager.Resource", _
            System.Reflection.Assembly.GetExecutingAssembly())

	Sub New()

		' Get the commomn application data dorectory.
		' This directory represets the location where Raptivity
		' creates the files which can be shared to all the users.
		' e.g. RecentCIM.xml Or RecentInteractivities.xml
		Enc = New Encrypt
		gsApplicationStartupPath = Application.StartupPath() & "\"
        gsAlluserpath = System.Environment.GetFolderPath( _
       System.Environment.SpecialFolder.CommonApplicationData)
		gsSystem32Path = System.Environment.GetFolderPath( _
		System.Environment.SpecialFolder.System)
		gsRaptivityAllUsersPath = gsAlluserpath & "\Raptivity"

		' Initialise the module variables
		Try
			gsRaptivityInstallationDir = GetRaptivityPath() & "\"
			gAryLstModifiableFiles = New ArrayList

			' Here we add all those files to the array which should be copied to the user path
			' only if they do not exist.
			gAryLstModifiableFiles.Add(gsRaptivityInstallationDir + "License_ViewLog.txt")
			gAryLstModifiableFiles.Add(gsRaptivityInstallationDir + "AddOns.xml")
		Catch ex As Exception

		End Try


    End Sub

#End Region

#Region "Getting Installation path of Raptivity"

    ' Function for GetRaptivityPath
    Public Shared Function GetRaptivityPath() As String
		Dim mSRaptivityAppPath As String = ""
		Try
            Dim prmsId As String
            prmsId = "RAPTIVITY_REG_KEY"
			Dim RegLocation As String = GetString(prmsId)
			Dim key As Microsoft.Win32.RegistryKey
			key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegLocation, False)
			If key Is Nothing Then
				GetRaptivityPath = CStr(False)
				Exit Function
			Else
				mSRaptivityAppPath = CStr(key.GetValue("ApplicationPath"))
				key.Close()
				GetRaptivityPath = mSRaptivityAppPath
				Exit Function
			End If
		Catch ex As Exception
			Register.LogException("RPathManager.GetRaptivityPath, " + ex.Source, ex.Message, False)
			GetRaptivityPath = CStr(False)
		End Try
	End Function

    ' *************************************************************
    ' Function Name:	GetString
    ' Parameters:		pId -> Passed Id
    ' Returns:			String from resource file by the passed id
    ' Purpose:			Get the string from resource file by passed id.
    ' *************************************************************
    Public Shared Function GetString(ByRef pId As String) As String

        Try
            Dim strValue As String

            strValue = _ResourceManagerObject.GetString(pId)

            Return strValue

        Catch ex As Exception
            Register.LogException("RPathManager.GetString, " + ex.Source, ex.Message, False)
            Return ""
        End Try

    End Function

    ' *************************************************************
    ' Function Name:	SetFilePermission
    ' Parameters:		None
    ' Returns:			True/False
    ' Purpose:			This function assign permission to all users in raptivity installation path.
    ' *************************************************************
    Private Function SetFilePermission() As Boolean
        Try

            ' First Assign the permission to the folder "All users" and to user specific 
            ' the raptivity directories underneath.
            AssignPermission(gsRaptivityAllUsersPath)

            If Not Directory.Exists("c:\temp") Then
                Directory.CreateDirectory("c:\temp")
            End If
            'Assigning permissin to the temp folder of user
            AssignPermission("c:\temp")

            ' Now for all the files whch could be modified by the packs we need to remove the read only
            ' attribute from these files.
            ' Here the list od files which should not be readonly. (can be modified by other packs )
            ' gAryLstModifiableFiles will contain
            ' License_ViewLog.txt & AddOns.xml

            Dim strRaptivityPath As String = GetRaptivityPath()

            Try
                For Each sPath As String In gAryLstModifiableFiles
                    Try
                        AssignPermission(sPath)
                    Catch ex As Exception

                    End Try
                Next
            Catch ex As Exception

            End Try

            Return True
        Catch ex As Exception
            Register.LogException("RPathManager.SetFilePermission, " + ex.Source, ex.Message, False)
            Return False
        End Try
    End Function

    ' *************************************************************
    ' Function Name:	CreateRaptivityFolder
    ' Parameters:		None
    ' Returns:			True/False
    ' Purpose:			Copy the Raptivity.exe.config and AssemblyInfo.xml to user specific locaation
    '                   from installation folder.
    ' *************************************************************
    Private Function CreateRaptivityFolder() As Boolean

        Try
            If Directory.Exists(gsAlluserpath & "\Raptivity") Then
                ' If directory corresponding to the user "Raptivity" exists then we simply copy 
                ' the Raptivity.exe.config and AssemblyInfo.xml to this folder
                ' We copy raptiviy configure file if it does not exists
                ' Otherwise it will be replaced during any installation
                ' irrespective of version.

                If Not File.Exists(gsAlluserpath & "\Raptivity\Raptivity.exe.config") Then
                    File.Copy(gsApplicationStartupPath & "Raptivity.exe.config", _
                              gsAlluserpath & "\Raptivity\Raptivity.exe.config")
                End If

                ' We copy assemblyinfo.xml always.
                If (File.Exists(gsAlluserpath & "\Raptivity\AssemblyInfo.xml")) Then
                    File.Delete(gsAlluserpath & "\Raptivity\AssemblyInfo.xml")
                    File.Copy(gsApplicationStartupPath & "AssemblyInfo.xml", _
                        gsAlluserpath & "\Raptivity\AssemblyInfo.xml")
                Else
                    File.Copy(gsApplicationStartupPath & "AssemblyInfo.xml", _
                gsAlluserpath & "\Raptivity\AssemblyInfo.xml")
                End If

            Else

                Directory.CreateDirectory(gsAlluserpath & "\Raptivity")

                ' Copy the Raptivity.exe.config
                If Not File.Exists(gsAlluserpath & "\Raptivity\Raptivity.exe.config") Then
                    File.Copy(gsApplicationStartupPath & "Raptivity.exe.config", _
                              gsAlluserpath & "\Raptivity\Raptivity.exe.config")
                End If

                ' Copy or replace assemblyinfo.xml
                If (File.Exists(gsAlluserpath & "\Raptivity\AssemblyInfo.xml")) Then
                    File.Delete(gsAlluserpath & "\Raptivity\AssemblyInfo.xml")
                    File.Copy(gsApplicationStartupPath & "AssemblyInfo.xml", _
                        gsAlluserpath & "\Raptivity\AssemblyInfo.xml")
                Else
                    File.Copy(gsApplicationStartupPath & "AssemblyInfo.xml", _
                gsAlluserpath & "\Raptivity\AssemblyInfo.xml")
                End If
            End If

            If (File.Exists(gsAlluserpath & "\Raptivity\UpdateAdd.xml")) Then
                File.Delete(gsAlluserpath & "\Raptivity\UpdateAdd.xml")
                File.Copy(gsApplicationStartupPath & "UpdateAdd.xml", _
                    gsAlluserpath & "\Raptivity\UpdateAdd.xml")
            Else
                File.Copy(gsApplicationStartupPath & "UpdateAdd.xml", _
                gsAlluserpath & "\Raptivity\UpdateAdd.xml")
            End If

            ' Fill essential pack info into AssemblyInfo xml file.
            FillAssemblyInfoXMLFile()
            Return True
        Catch ex As Exception
            Register.LogException("RPathManager.CreateRaptivityFolder, " + ex.Source, ex.Message, False)
            Return False
        End Try
    End Function

    ' *************************************************************
    ' Function Name:	CreateRaptivityInteractivityFolder
    ' Parameters:		None
    ' Returns:			True/False
    ' Purpose:			Copy the EABLicense.dat and trial.dat file to user specific location
    '                   from installation folder.
    ' *************************************************************

    Private Function CreateRaptivityInteractivityFolder() As Boolean
        Try
            If Directory.Exists(gsAlluserpath & "\Raptivity\Interactivities") Then
                ' EABLicense file should not be overwritten.
                If Not File.Exists(gsAlluserpath & "\Raptivity\Interactivities\EABLicense.dat") Then
                    File.Copy(gsApplicationStartupPath & "EABLicense.dat", _
                              gsAlluserpath & "\Raptivity\Interactivities\EABLicense.dat")
                End If
            Else
                ' Create a new directory
                Directory.CreateDirectory(gsAlluserpath & "\Raptivity\Interactivities")
                If Not File.Exists(gsAlluserpath & "\Raptivity\Interactivities\EABLicense.dat") Then
                    File.Copy(gsApplicationStartupPath & "EABLicense.dat", _
                              gsAlluserpath & "\Raptivity\Interactivities\EABLicense.dat")
                End If
                If Not File.Exists(gsAlluserpath & "\Raptivity\Interactivities\Trial.dat") Then
                    ' As the current progress alogorithm does not create trial.dat file ,
                    ' for that case Setup/QM will be used as the first pack is going to be setup
                    ' or quickmatch.
                    File.Copy(gsApplicationStartupPath & "Trial.dat", _
                                gsAlluserpath & "\Raptivity\Interactivities\Trial.dat")
                End If
            End If
            Return True
        Catch ex As Exception
            Register.LogException("RPathManager.CreateRaptivityInteractivityFolder, " + ex.Source, ex.Message, False)
            Return False
        End Try
    End Function

    ' *************************************************************
    ' Function Name:	CreateRaptivityDataFolder
    ' Parameters:		None
    ' Returns:			True/False
    ' Purpose:			Copy files in Data folder to user specific locaation from installation folder.
    ' *************************************************************
    Private Function CreateRaptivityDataFolder() As Boolean
        Try


            If Not Directory.Exists(gsAlluserpath & "\Raptivity\Data") Then
                ' Create a new directory
                Directory.CreateDirectory(gsAlluserpath & "\Raptivity\Data")
                If Not File.Exists(gsAlluserpath & "\Raptivity\Data\RecentCIM.xml") Then
                    ' For the timebeing we copy RecentCIM
                    File.Copy(gsApplicationStartupPath & "RecentCIM.xml", _
                              gsAlluserpath & "\Raptivity\Data\RecentCIM.xml")
                End If
                If Not File.Exists(gsAlluserpath & "\Raptivity\Data\RecentInteractivities.xml") Then
                    ' For the timebeing we copy RecentInteractivities.xml
                    File.Copy(gsApplicationStartupPath & "RecentInteractivities.xml", _
                              gsAlluserpath & "\Raptivity\Data\RecentInteractivities.xml")
                End If
            End If
            Return True
        Catch ex As Exception
            Register.LogException("RPathManager.CreateRaptivityDataFolder, " + ex.Source, ex.Message, False)
            Return False
        End Try
    End Function

    ' *************************************************************
    ' Function Name:	CreateRaptivityIDXFolder
    ' Parameters:		None
    ' Returns:			True/False
    ' Purpose:			Copy the RegularDll.dll, TrialDll.dll & 
    '                  Copy the myexamples folder & its content, MyExamples.dll , MyFavorites.dll 
    '                   to user specific location from installation folder.
    ' *************************************************************
    Private Function CreateRaptivityIDXFolder() As Boolean
        Try

            ' *************************************************************
            ' Copy the idx + regulardll.dll, trailireg.dll, myexamples.dll, myfeatures.dll
            ' Also copy the folder My Examples.
            ' *************************************************************
            If Directory.Exists(gsAlluserpath & "\Raptivity\Interactivities\IDX") Then
                ' For embedded application data the RegularDLL file does not need to be copied.
                ' Only if there is a later version of the interactivty we have to overwite the same.
                ' Else we should not overwrite the RegularDll.dll file
                If (File.Exists(gsAlluserpath & "\Raptivity\Interactivities\IDX\RegularDLL.dll")) Then
                    File.Delete(gsAlluserpath & "\Raptivity\Interactivities\IDX\RegularDLL.dll")
                    File.Copy(gsApplicationStartupPath & "RegularDLL.dll", _
                              gsAlluserpath & "\Raptivity\Interactivities\IDX\RegularDLL.dll")
                Else
                    File.Copy(gsApplicationStartupPath & "RegularDLL.dll", _
                              gsAlluserpath & "\Raptivity\Interactivities\IDX\RegularDLL.dll")
                End If
                If Not File.Exists(gsAlluserpath & "\Raptivity\Interactivities\IDX\TrialDLL.dll") Then
                    File.Copy(gsApplicationStartupPath & "TrialDLL.dll", _
                              gsAlluserpath & "\Raptivity\Interactivities\IDX\TrialDLL.dll")
                End If
            Else
                ' Create a new directory
                Directory.CreateDirectory(gsAlluserpath & "\Raptivity\Interactivities\IDX")
                ' Copy the idx + regulardll.dll, trailireg.dll, myexamples.dll, myfeatures.dll
                ' Also copy the folder My Examples.
                If (File.Exists(gsAlluserpath & "\Raptivity\Interactivities\IDX\RegularDLL.dll")) Then
                    File.Delete(gsAlluserpath & "\Raptivity\Interactivities\IDX\RegularDLL.dll")
                    File.Copy(gsApplicationStartupPath & "RegularDLL.dll", _
                              gsAlluserpath & "\Raptivity\Interactivities\IDX\RegularDLL.dll")
                Else
                    File.Copy(gsApplicationStartupPath & "RegularDLL.dll", _
                              gsAlluserpath & "\Raptivity\Interactivities\IDX\RegularDLL.dll")
                End If
                If Not File.Exists(gsAlluserpath & "\Raptivity\Interactivities\IDX\TrialDLL.dll") Then
                    File.Copy(gsApplicationStartupPath & "TrialDLL.dll", _
                              gsAlluserpath & "\Raptivity\Interactivities\IDX\TrialDLL.dll")
                End If

                If Not Directory.Exists(gsAlluserpath & "Raptivity\Interactivities\IDX\MyExamples") _
                    AndAlso Not (CopyOldMyExampleFolder()) Then
                    ' Create a new directory
                    Directory.CreateDirectory(gsAlluserpath & "\Raptivity\Interactivities\IDX\MyExamples")
                End If

                ' For the time being we will copy a blank myexamples.dll file from the installation folder.
                If Not File.Exists(gsAlluserpath & "\Raptivity\Interactivities\IDX\MyExamples.dll") Then
                    File.Copy(gsApplicationStartupPath & "MyExamples.dll", _
                              gsAlluserpath & "\Raptivity\Interactivities\IDX\MyExamples.dll")
                End If
                ' We will copy a blank myfavorites.dll file from the installation folder.
                If Not File.Exists(gsAlluserpath & "\Raptivity\Interactivities\IDX\MyFavorites.dll") Then
                    File.Copy(gsApplicationStartupPath & "MyFavorites.dll", _
                              gsAlluserpath & "\Raptivity\Interactivities\IDX\MyFavorites.dll")
                End If
            End If
            Return True
        Catch ex As Exception
            Register.LogException("RPathManager.CreateRaptivityIDXFolder, " + ex.Source, ex.Message, False)
            Return False
        End Try
    End Function

#End Region


#Region "Check relevant entry in the pack xml file"

    Private Function IsPackEntryPresent(ByVal prmsPackName As String) As Boolean

        ' Check if the entry of the pass packname is present or not.
        Dim m_domDocument As XmlDocument
        Try

            ' open the dom for PackInfoXml.xml
            m_domDocument = New XmlDocument
            Dim nodeElement As XmlNode
            Dim i As Integer

            Dim bPackEntryFound As Boolean

            m_domDocument.Load(gsRaptivityInstallationDir + "PackInfoXml.xml")
            nodeElement = m_domDocument.DocumentElement.SelectSingleNode("//PackInfo")

            For i = 0 To nodeElement.ChildNodes.Count - 1
                ' Check if current packname is present 
                If StrComp(prmsPackName, nodeElement.ChildNodes(i).Attributes("name").Value(), CompareMethod.Text) = 0 Then
                    ' found the pack. no need to proceed further..
                    bPackEntryFound = True
                    Exit For
                End If
            Next
            Return bPackEntryFound
        Catch ex As Exception
            Register.LogException("RPathManager.IsPackEntryPresent, " + ex.Source, ex.Message, False)
        Finally
            ' Free all the objects.
            m_domDocument = Nothing
        End Try


    End Function

#End Region

    ' *************************************************************
    ' Function Name:	UpdatePackInfoXmlFile
    ' Parameters:		prmsPackName - Name of the pack
    ' Returns:			True/False
    ' Purpose:			Updates pack info xml file at the installation folder.
    '                   when new pack is being installed.
    ' *************************************************************
    Private Function UpdatePackInfoXmlFile(ByVal prmsPackName) As Boolean

        Dim nIdNo As Integer
        Dim m_domDocument As XmlDocument
        Dim nodeElement As XmlNode

        Try
            ' Read Version no from command Line Argumnet
            nIdNo = CInt(Environment.GetCommandLineArgs(3))
            m_domDocument = New XmlDocument
            m_domDocument.Load(gsRaptivityInstallationDir + "PackInfoXml.xml")

            nodeElement = m_domDocument.DocumentElement.SelectSingleNode("//PackInfo")

            Dim nodeElementNew As XmlNode = _
                m_domDocument.CreateNode(XmlNodeType.Element, "Pack", "")
            Dim newAttribute As XmlNode


            newAttribute = m_domDocument.CreateNode(XmlNodeType.Attribute, "id", "")
            newAttribute.Value = nIdNo
            nodeElementNew.Attributes.SetNamedItem(newAttribute)

            newAttribute = m_domDocument.CreateNode(XmlNodeType.Attribute, "name", "")
            newAttribute.Value = prmsPackName
            nodeElementNew.Attributes.SetNamedItem(newAttribute)

            nodeElement.AppendChild(nodeElementNew)

            m_domDocument.Save(gsRaptivityInstallationDir + "PackInfoXml.xml")
            Return True

        Catch ex As Exception
            Register.LogException("RPathManager.UpdatePackInfoXmlFile, " + ex.Source, ex.Message, False)
            Return False
        Finally
            ' Free all the objects.
            m_domDocument = Nothing
        End Try
    End Function



#Region " UpdateXMLSchema dlls "

    ' *************************************************************
    ' Function Name:	UpdateXMLSchemaDlls
    ' Parameters:		None
    ' Returns:			True on success or false on failure
    ' Purpose:			This function will write/overwrite default Raptivity schema dll files.
    '                   Bug #4266
    ' Created On:       10/09/2006
    ' *************************************************************
    Public Function UpdateXMLSchemaDlls() As Boolean
        Dim dblVersion As Double
        Dim strVersionComponents() As String
        Dim objHKPRegKey As RegistryKey

        Try
            objHKPRegKey = (Registry.LocalMachine).OpenSubKey("SOFTWARE\RensaLio\Raptivity", False)
            If Not IsNothing(objHKPRegKey) Then
                strVersionComponents = objHKPRegKey.GetValue("Version").Split(".")
                Dim nMajor As Integer = CInt(strVersionComponents.GetValue(0))
                Dim nMinor As Integer = CInt(strVersionComponents.GetValue(1))

                If nMajor < 4 OrElse (nMajor = 4 AndAlso nMinor < 7) Then
                    File.Copy(Application.StartupPath() & "\test.dll", GetRaptivityPath() & "\Interactivities\IDX\test.dll", True)
                End If
            End If

            Return True
        Catch ex As Exception
            Register.LogException("RPathManager.UpdateXMLSchemaDlls, " & ex.Source, ex.Message, False)
            Return False
        End Try
    End Function

#End Region

    ' *************************************************************
    ' Function Name:	AssignPermission
    ' Parameters:		prmPath - Files or Folder for asssign permission
    ' Returns:			True on success or false on failure
    ' Purpose:			Assign permission to the passed file or folder
    ' Created On:       26/09/2006
    ' *************************************************************
    Public Function AssignPermission(ByVal prmPath As String) As Boolean
        Try
            Dim sCacls As String
            sCacls = """" & prmPath & """ /T /E /G ""Authenticated Users"":C"
            Shell("CACLS " & sCacls, AppWinStyle.Hide)
            Return True
        Catch ex As Exception
            Register.LogException("RPathManager.prmPath, " & ex.Source, ex.Message, False)
            Return False
        End Try
    End Function

#Region " Copy Files "
    Public Function CopyAlluserFiles() As Boolean
        Try
            If Not CreateRaptivityFolder() Then
                Return (False)
            End If
            If Not CreateRaptivityInteractivityFolder() Then
                Return (False)
            End If
            ' *************************************************************
            ' Create rapitivity/data folder and files underneath this dir.
            ' *************************************************************
            If Not CreateRaptivityDataFolder() Then
                Return (False)
            End If

            ' Create Raptivity IDX folder
            If Not CreateRaptivityIDXFolder() Then
                Return (False)
            End If

            ' check if trial version registry entry is present
            CreateRegistryEntryForTrialVersion()
            SetFilePermission()


            ' It is neccessary to update the pack info xml at this stage
            ' otherwise it wont be recored in case the installation succeeds but
            ' logic to update pack info xml file at this point fails.
            If Not (CheckAndUpdatePackInfoXmlFile()) Then
                Return (False)
            End If
            Return True
        Catch
            Return False
        End Try

    End Function
#End Region

    ' *************************************************************
    ' Function Name:	CreatePyramidFileEntry
    ' Parameters:       String that is quickmatch or setup product id and type of registry
    ' Returns:			Nothing
    ' Purpose:		    To Create Pyramid File Entry.
    '                   
    ' Created On:       22 Dec, 2005
    ' *************************************************************
    Public Function CreatePyramidFileEntry(ByVal ProductId As String, ByVal SessionId As String)
        Dim sFile As System.IO.StreamWriter
        Try
            If File.Exists(pyramidPath) Then
                File.Delete(pyramidPath)
            End If

            If Not File.Exists(pyramidPath) Then
                sFile = File.CreateText(pyramidPath)
                Dim rFile As System.IO.StreamWriter
                Dim strEncFileName As String = RandomString(7, True) + ".dat"
                sFile.WriteLine(Enc.EncryptRegistryCode("FileName=" + strEncFileName))
                If Not (File.Exists(gsSystem32Path & strEncFileName)) Then
                    rFile = File.CreateText(gsSystem32Path + "/" + strEncFileName)
                    AssignPermission(gsSystem32Path + "/" + strEncFileName)
                    rFile.WriteLine(Enc.EncryptRegistryCode("ProductId=" + ProductId))
                    rFile.WriteLine(Enc.EncryptRegistryCode("SessionId=" + SessionId))
                    rFile.Close()
                    rFile = Nothing
                Else
                    sFile.Close()
                    sFile = Nothing
                    File.Delete(pyramidPath)
                    CreatePyramidFileEntry(ProductId, SessionId)
                End If
                sFile.Close()
                sFile = Nothing
            End If
        Catch ex As Exception
            Register.LogException("RPathManager.CreatePyramidFileEntry, " + ex.Source, ex.Message, False)
        Finally
            If Not sFile Is Nothing Then
                sFile.Close()
                sFile = Nothing
            End If

        End Try
    End Function

#Region "Delete Registry Entry for Setup and Quickmatch"

    ' *************************************************************
    ' Function Name:	DeletePyramidFileEntry
    ' Parameters:		None
    ' Returns:			True/False
    ' Purpose:			Deletes the pyramid file and the file it refers to in system32.
    ' Created On:       Aug 22, 2005
    ' *************************************************************
    Public Function DeletePyramidFileEntry() As Boolean
        Dim sFile As System.IO.StreamReader
        Try
            Dim sDetail As String
            Dim sText As String
            Dim aryDetail() As String
            Dim strfilename As String
            If File.Exists(pyramidPath) Then
                If File.Exists(pyramidPath) Then
                    sFile = File.OpenText(pyramidPath)
                    Do
                        sText = sFile.ReadLine()
                        If StrComp(sText, "") Then
                            sDetail = Enc.decryptRegistryCode(sText)
                            Dim s As String = sDetail
                            aryDetail = s.Split(New Char() {"="})
                            If StrComp(aryDetail(0), "FileName") = 0 Then
                                strfilename = aryDetail(1)
                            End If
                        End If
                    Loop Until (sText Is Nothing)
                    sFile.Close()
                    sFile = Nothing
                    If File.Exists(gsSystem32Path + "/" + strfilename) Then
                        File.Delete(gsSystem32Path + "/" + strfilename)
                    End If
                    File.Delete(pyramidPath)
                End If
            End If
            Return (True)
        Catch ex As Exception
            Register.LogException("RPathManager.DeletePyramidFileEntry, " + ex.Source, ex.Message, False)
            Return (False)
        Finally
            ' Free all the objects.
            If Not sFile Is Nothing Then
                sFile.Close()
                sFile = Nothing
            End If
        End Try
    End Function
#End Region

#Region "Generate random string"

    ' *************************************************************
    ' Function Name:	RandomString
    ' Parameters:		size - number of characters, lowerCase - convert to lowercase
    ' Returns:			random string in UPPERCASE or lowercase form
    ' Purpose:			Generate a random string
    ' Created On:       23 Dec, 2005
    ' *************************************************************

    Public Shared Function RandomString( _
        ByVal size As Integer, ByVal lowerCase As Boolean) As String

        ' Create a new StringBuilder instance.
        ' This will contain the random string when assembled.
        Dim builder As New System.Text.StringBuilder()

        Dim character As Char
        Dim i As Integer
        ' Create a new Random object.
        ' This will be used to get successive random character values.
        Dim rand As New Random

        Try

            For i = 0 To size - 1
                ' Generate a random character value.
                character = CChar(CStr(rand.NextDouble() * 10))


                builder.Append(character)
            Next i

            ' Assemble the string.
            If lowerCase Then
                Return builder.ToString().ToLower()
            End If
            Return builder.ToString()
        Catch ex As Exception
            Register.LogException("RPathManager.RandomString, " + ex.Source, ex.Message, False)
        End Try


    End Function

#End Region

#Region " Function to delete Remaining files "

    ' *************************************************************
    ' Function Name:	DeletAlluserFiles
    ' Parameters:		None
    ' Returns:			True/False
    ' Purpose:			Delete the files in user specific folder.
    '                   But before deleting this it backups some files. 
    ' *************************************************************
    Public Function DeletAlluserFiles() As Boolean
        Dim bIsTempCreated As Boolean = False
        Dim bMyExampleExists As Boolean = False
        Dim bMyExampleDirExists As Boolean = False
        Dim bMyFavoriesExists As Boolean = False
        Dim bMyTheoriesExists As Boolean = False
        Dim bTrialDatExists As Boolean = False
        Dim bLicenseLogExists As Boolean = False
        Dim bSetupErrorExists As Boolean = False
        Dim bIBErrorLogExists As Boolean = False
        Dim bPublishPlugin As Boolean = False

        Try

            ' Remoev the read only attribute from all files in the all the modulars folder.
            RemoveReadOnlyOfFiles(gsAlluserpath & "\Raptivity")

            If File.Exists(gsAlluserpath & "\Raptivity\AssemblyInfo.xml") Then
                File.Delete(gsAlluserpath & "\Raptivity\AssemblyInfo.xml")
            End If

            ' Back up trial.dat & myexamples.dll & myexamples  in temp folder.
            If (Not Directory.Exists(gsAlluserpath & "\Temp")) Then
                bIsTempCreated = True
                ' Create temp folder
                Directory.CreateDirectory(gsAlluserpath & "" & "\Temp")
            End If

            If File.Exists(gsAlluserpath & "\Raptivity\License_ViewLog.txt") Then
                File.Copy(gsAlluserpath & "\Raptivity\License_ViewLog.txt", _
                            gsAlluserpath & "\Temp\License_ViewLog.txt", True)
                bLicenseLogExists = True
            End If


            If File.Exists(gsAlluserpath & "\Raptivity\Setup_ErrorLog.txt") Then
                File.Copy(gsAlluserpath & "\Raptivity\Setup_ErrorLog.txt", _
                            gsAlluserpath & "\Temp\Setup_ErrorLog.txt", True)
                bSetupErrorExists = True
            End If
            If File.Exists(gsAlluserpath & "\Raptivity\IB_ErrorLog.txt") Then
                File.Copy(gsAlluserpath & "\Raptivity\IB_ErrorLog.txt", _
                            gsAlluserpath & "\Temp\IB_ErrorLog.txt", True)
                bIBErrorLogExists = True
            End If

            If File.Exists(gsAlluserpath & "\Raptivity\Interactivities\Trial.dat") Then

                bTrialDatExists = True
                File.Copy(gsAlluserpath & "\Raptivity\Interactivities\Trial.dat", _
                            gsAlluserpath & "\Temp\Trial.dat", True)
            End If
            If File.Exists(gsAlluserpath & "\Raptivity\Interactivities\IDX\MyExamples.dll") Then
                bMyExampleExists = True
                File.Copy(gsAlluserpath & "\Raptivity\Interactivities\IDX\MyExamples.dll", _
                            gsAlluserpath & "\Temp\MyExamples.dll", True)
            End If
            If File.Exists(gsAlluserpath & "\Raptivity\Interactivities\IDX\MyFavorites.dll") Then
                bMyFavoriesExists = True
                File.Copy(gsAlluserpath & "\Raptivity\Interactivities\IDX\MyFavorites.dll", _
                            gsAlluserpath & "\Temp\MyFavorites.dll", True)
            End If

            If Directory.Exists(gsAlluserpath & "\Raptivity\Interactivities\IDX\MyExamples") Then
                bMyExampleDirExists = True

                ' This direcotory is having a problem , first delete it if exists
                ' As the New directory structure is not flat and hence can have directories also.
                ' The above function fails in case there is a directory in the mentioned path.
                If Directory.Exists(gsAlluserpath & "\Temp\MyExamples") Then
                    Directory.Delete(gsAlluserpath & "\Temp\MyExamples", True)
                End If
                Directory.Move(gsAlluserpath & "\Raptivity\Interactivities\IDX\MyExamples", _
                               gsAlluserpath & "\Temp\MyExamples")
            End If

            If Directory.Exists(gsAlluserpath & "\Raptivity\Interactivities\IDX\My Theories") Then

                'Adding code to move My Theories
                bMyTheoriesExists = True
                If Directory.Exists(gsAlluserpath & "\Temp\My Theories") Then
                    Directory.Delete(gsAlluserpath & "\Temp\My Theories", True)
                End If
                Directory.Move(gsAlluserpath & "\Raptivity\Interactivities\IDX\My Theories", _
                               gsAlluserpath & "\Temp\My Theories")
            End If

            If File.Exists(gsAlluserpath & "\Raptivity\PublishPlugin.xml") Then

                File.Copy(gsAlluserpath & "\Raptivity\PublishPlugin.xml", _
                            gsAlluserpath & "\Temp\PublishPlugin.xml", True)
                bPublishPlugin = True
            End If

            Dim sFolder As String

            sFolder = gsAlluserpath & "\Raptivity"

            '' *************************************************************
            '' Delete raptivity folder.
            '' *************************************************************

            Directory.Delete(sFolder, True)

            '' *************************************************************
            '' Create raptivity folder and files underneath this dir.
            '' *************************************************************
            ' Create the rapitivity folder and other related files.
            Directory.CreateDirectory(gsAlluserpath & "\Raptivity")
            Directory.CreateDirectory(gsAlluserpath & "\Raptivity\Interactivities")
            Directory.CreateDirectory(gsAlluserpath & "\Raptivity\Interactivities\IDX")

            ' Copy trial.dat & myexamples.dll & and myexamples folder after installing packs.
            If bLicenseLogExists Then
                File.Copy(gsAlluserpath & "\Temp\License_ViewLog.txt", _
                            gsAlluserpath & "\Raptivity\License_ViewLog.txt", True)
            End If
            If bSetupErrorExists Then
                File.Copy(gsAlluserpath & "\Temp\Setup_ErrorLog.txt", _
                            gsAlluserpath & "\Raptivity\Setup_ErrorLog.txt", True)
            End If

            If bIBErrorLogExists Then
                File.Copy(gsAlluserpath & "\Temp\IB_ErrorLog.txt", _
                            gsAlluserpath & "\Raptivity\IB_ErrorLog.txt", True)
            End If

            If bTrialDatExists Then
                File.Copy(gsAlluserpath & "\Temp\Trial.dat", _
                            gsAlluserpath & "\Raptivity\Interactivities\Trial.dat", True)
            End If
            If bMyExampleExists Then
                File.Copy(gsAlluserpath & "\Temp\MyExamples.dll", _
                          gsAlluserpath & "\Raptivity\Interactivities\IDX\MyExamples.dll", True)
            End If
            If bMyFavoriesExists Then
                File.Copy(gsAlluserpath & "\Temp\MyFavorites.dll", _
                          gsAlluserpath & "\Raptivity\Interactivities\IDX\MyFavorites.dll", True)
            End If
            If bMyExampleDirExists Then
                Directory.Move(gsAlluserpath & "\Temp\MyExamples", _
                               gsAlluserpath & "\Raptivity\Interactivities\IDX\MyExamples")
            End If
            ' code for copying my theories folder.
            If bMyTheoriesExists Then
                Directory.Move(gsAlluserpath & "\Temp\My Theories", _
                               gsAlluserpath & "\Raptivity\Interactivities\IDX\My Theories")
            End If

            If bPublishPlugin Then
                File.Copy(gsAlluserpath & "\Temp\PublishPlugin.xml", _
                            gsAlluserpath & "\Raptivity\PublishPlugin.xml", True)
            End If

            ' If temp was notexisting earlier the created one should also be deleted.
            If bIsTempCreated Then
                Directory.Delete(gsAlluserpath & "\Temp", True)
            End If

            Return True
        Catch ex As Exception
            Register.LogException("RPathManager.DeletAlluserFiles, " + ex.Source, ex.Message, False)
            Return False
        End Try
    End Function
    Public Function CopyOldMyExampleFolder() As Boolean
        Try
            Dim bExamplesCopyied As Boolean = False

            ' Try to open the key
            Dim objHKPRegKey As RegistryKey
            objHKPRegKey = (Registry.LocalMachine).OpenSubKey _
            ("SOFTWARE\RensaLio\Raptivity", False)

            Dim sRaptivityPath As String
            ' get the raptivity path
            If Not (IsNothing(objHKPRegKey)) Then
                sRaptivityPath = CType(objHKPRegKey.GetValue("ApplicationPath"), String)
                If Not (IsNothing(sRaptivityPath)) Then

                    If (Directory.Exists(sRaptivityPath + "\Interactivities\IDX\MyExamples")) _
                        AndAlso File.Exists(sRaptivityPath + "\Interactivities\IDX\MyExamples.dll") _
                        AndAlso Not (File.Exists(gsAlluserpath & "\Interactivities\IDX\" + "MyExamples.dll")) _
                        AndAlso Not (Directory.Exists(gsAlluserpath & "\Raptivity\Interactivities\IDX\MyExamples")) Then
                        File.Copy(sRaptivityPath + "\Interactivities\IDX\MyExamples.dll", _
                        gsAlluserpath & "\Raptivity\Interactivities\IDX\MyExamples.dll")

                        Directory.Move(sRaptivityPath + "\Interactivities\IDX\MyExamples", _
                        gsAlluserpath & "\Raptivity\Interactivities\IDX\MyExamples")
                        bExamplesCopyied = True
                    Else
                        bExamplesCopyied = False
                    End If
                End If

            End If
            Return bExamplesCopyied
        Catch ex As Exception
            Register.LogException("RPathManager.CopyOldMyExampleFolder, " + ex.Source, ex.Message, False)
        End Try
    End Function

#End Region


#Region " Registry Entry for the trial version for SM and SU "

    ' *************************************************************
    ' Function Name:	CreateRegistryEntryForTrialVersion
    ' Parameters:		None
    ' Returns:			True/False
    ' Purpose:			Handles Registry Entry for the R_Author.
    ' *************************************************************
    Public Function CreateRegistryEntryForTrialVersion() As Boolean
        Try
            Dim strPath As String
            Dim objHKPRegKey As RegistryKey
            ' *************************************************************
            ' we need to add the R_Author 5.0 entry to the registry.
            ' This is done for the trial functionality. This entry is created at the time of
            ' user registration.
            ' *************************************************************

            ' Create or open the key
            strPath = "SOFTWARE"
            objHKPRegKey = Registry.LocalMachine.OpenSubKey(strPath, True)
            If Not IsNothing(objHKPRegKey) Then


                If IsNothing(objHKPRegKey.GetValue("R_Author50")) Then
                    ' Set the R_Author key so that the viewing of the trial can be
                    ' controlled from the EAB level.
                    objHKPRegKey.SetValue("R_Author50", "2")
                ElseIf objHKPRegKey.GetValue("R_Author50") = "2" Then
                    objHKPRegKey.SetValue("R_Author50", "1")
                ElseIf objHKPRegKey.GetValue("R_Author50") = "1" Then
                    objHKPRegKey.SetValue("R_Author50", "0")
                Else
                    objHKPRegKey.SetValue("R_Author50", "0")
                End If

            End If
            Return True
        Catch ex As Exception
            Register.LogException("RPathManager.CreateRegistryEntryForTrialVersion, " + ex.Source, ex.Message, False)
            Return False

        End Try
    End Function

#End Region


    ' *************************************************************
    ' Function Name:	RemoveHashtableFile
    ' Parameters:		None
    ' Returns:			True/False
    ' Purpose:			Remove Hashtable.bin file from user specific location.
    ' *************************************************************
    Public Function RemoveHashtableFile() As Boolean
        Try
            If File.Exists(gsAlluserpath & "\Raptivity\Interactivities\Hashtable.bin") Then
                File.Delete(gsAlluserpath & "\Raptivity\Interactivities\Hashtable.bin")
            End If
            Return True
        Catch ex As Exception
            Register.LogException("RPathManager.RemoveHashtableFile, " + ex.Source, ex.Message, False)
            Return False
        End Try
    End Function

#Region "IB Unistall"
    ' *************************************************************
    ' Function Name:	CreatePIInfoXMLFileOnUninstallation
    ' Parameters:		None
    ' Returns:			True/False
    ' Purpose:			Extracts information about Pack which are going to
    '                   unistalled message box when checking for multiple instance run .
    ' Created On:       June,9,2006
    ' *************************************************************
    Public Function CreatePIInfoXMLFileOnUninstallation() As Boolean

        Dim sFilePath As String
        Dim sPIInfoFilePath As String
        Dim domDoc As New XmlDocument
        Dim newDom As New XmlDocument
        Dim i As Integer
        Dim sVar As String
        Dim nodeElement As XmlNode
        Dim nodeList As XmlNodeList
        Try


            sFilePath = GetRaptivityPath() + "\IM_Packs\PackMetaData.xml"
            ' Creating  Pack info Xml file in the IM_Pack folder on Installation of  new Version 
            ' Base Packs also
            sPIInfoFilePath = GetRaptivityPath() + "\IM_Packs\PIInfo.xml"


            If File.Exists(sFilePath) Then
                If IsNothing(domDoc) = False Then
                    domDoc.Load(sFilePath)
                    sVar = "<NewNodes>"
                    nodeList = domDoc.DocumentElement.SelectNodes("//Pack")
                    If Not (nodeList Is Nothing) Then
                        For i = 0 To nodeList.Count - 1
                            nodeElement = nodeList.Item(i)
                            If Not (IsPackOldVersion(nodeElement.Attributes.GetNamedItem("Name").Value())) Then
                                sVar = sVar & nodeElement.OuterXml
                                domDoc.DocumentElement.RemoveChild(nodeElement)
                            End If
                        Next
                    End If
                    sVar = sVar & "</NewNodes>"
                    newDom.LoadXml(sVar)
                    domDoc.Save(sFilePath)
                    newDom.Save(sPIInfoFilePath)
                    Return True
                End If
            Else
                Return False
            End If

        Catch ex As Exception
            Register.LogException("RPathManager.CreatePIInfoXMLFileOnUninstallation, " + ex.Source, ex.Message, False)
        Finally
            domDoc = Nothing
            newDom = Nothing

        End Try
    End Function
    ' *************************************************************
    ' Function Name:	IsPackOldVersion
    ' Parameters:		Pack Name
    ' Returns:			True/False
    ' Purpose:			Checks whether Pack is old version or not.
    '                   
    ' Created On:       June,19,2006
    ' *************************************************************
    Public Function IsPackOldVersion(ByVal prmsPackName As String) As Boolean
        Try
            Dim objHKPRootKey As RegistryKey
            Dim objHKPRegKey As RegistryKey

            objHKPRootKey = (Registry.LocalMachine).OpenSubKey("SOFTWARE\RensaLio\" + prmsPackName, False)
            objHKPRegKey = (Registry.LocalMachine).OpenSubKey("SOFTWARE\RensaLio\" + prmsPackName + "\1.0", False)
            Dim bRootFound As Boolean = Not (IsNothing(objHKPRootKey))
            Dim bSubFound As Boolean = Not (IsNothing(objHKPRegKey))
            If bRootFound Then objHKPRootKey.Close()
            If bSubFound Then objHKPRegKey.Close()
            If bRootFound Then
                If bSubFound Then
                    Return True
                End If
                Return False
            End If
            Return False
        Catch ex As Exception
            Register.LogException("RPathManager.IsPackOldVersion, " + ex.Source, ex.Message, False)
        End Try
    End Function
    ' *************************************************************
    ' Function Name:	RemovePIInfoXMLFileOnInstallation
    ' Parameters:		None
    ' Returns:			True/False
    ' Purpose:			Deletes the old Entries from the PIInfo.xml and PackMetaData.xml files and in place
    '                   of old one gives the new Entries which is Pack.
    '                   
    ' Created On:       June,8,2006
    ' *************************************************************
    Public Function RemovePIInfoXMLFileOnInstallation() As Boolean

        Dim newDom As New XmlDocument
        Dim domDoc As New XmlDocument
        Dim sPIInfoFilePath As String
        Dim sPackmetadataFilePath As String
        Dim i As Integer
        Dim nodeElement As XmlNode
        Dim nodeList As XmlNodeList
        Dim nodecollection As XmlNode
        Dim newAttribute As XmlNode

        Try
            sPackmetadataFilePath = GetRaptivityPath() + "\IM_Packs\PackMetaData.xml"
            sPIInfoFilePath = GetRaptivityPath() + "\IM_Packs\PIInfo.xml"


            If File.Exists(sPIInfoFilePath) = True AndAlso File.Exists(sPackmetadataFilePath) = True Then

                If IsNothing(domDoc) = False AndAlso IsNothing(newDom) = False Then

                    domDoc.Load(sPackmetadataFilePath)
                    newDom.Load(sPIInfoFilePath)

                    nodecollection = domDoc.DocumentElement.SelectSingleNode("//Packs")
                    nodeList = newDom.DocumentElement.SelectNodes("//Pack")
                    nodeElement = domDoc.DocumentElement.SelectSingleNode("//Packs")
                    If Not (nodeList Is Nothing) Then

                        For i = 0 To nodeList.Count - 1

                            nodeElement = nodeList.Item(i)

                            If (IsPackExistsInRegistry(nodeElement.Attributes.GetNamedItem("Name").Value())) Then
                                newAttribute = domDoc.CreateNode(XmlNodeType.Element, "Pack", "")
                                Dim prevAttribute As XmlNode = domDoc.CreateNode(XmlNodeType.Attribute, "Name", "")

                                prevAttribute.Value = nodeElement.Attributes.GetNamedItem("Name").Value()
                                newAttribute.Attributes.SetNamedItem(prevAttribute)
                                prevAttribute = domDoc.CreateNode(XmlNodeType.Attribute, "Path", "")

                                prevAttribute.Value = nodeElement.Attributes.GetNamedItem("Path").Value()
                                newAttribute.Attributes.SetNamedItem(prevAttribute)
                                prevAttribute = domDoc.CreateNode(XmlNodeType.Attribute, "Image", "")

                                prevAttribute.Value = nodeElement.Attributes.GetNamedItem("Image").Value()
                                newAttribute.Attributes.SetNamedItem(prevAttribute)

                                prevAttribute = domDoc.CreateNode(XmlNodeType.Attribute, "Description", "")
                                prevAttribute.Value = nodeElement.Attributes.GetNamedItem("Description").Value()
                                newAttribute.Attributes.SetNamedItem(prevAttribute)

                                prevAttribute = domDoc.CreateNode(XmlNodeType.Attribute, "InstallDate", "")
                                prevAttribute.Value = nodeElement.Attributes.GetNamedItem("InstallDate").Value()
                                newAttribute.Attributes.SetNamedItem(prevAttribute)

                                prevAttribute = domDoc.CreateNode(XmlNodeType.Attribute, "ModifiedDate", "")
                                prevAttribute.Value = nodeElement.Attributes.GetNamedItem("ModifiedDate").Value()
                                newAttribute.Attributes.SetNamedItem(prevAttribute)
                                prevAttribute = domDoc.CreateNode(XmlNodeType.Element, "Version", "")
                                Dim versionAttribute As XmlNode = domDoc.CreateNode(XmlNodeType.Attribute, "Major", "")
                                versionAttribute.Value = nodeElement.LastChild.Attributes.GetNamedItem("Major").Value()
                                prevAttribute.Attributes.SetNamedItem(versionAttribute)
                                versionAttribute = domDoc.CreateNode(XmlNodeType.Attribute, "Minor", "")
                                versionAttribute.Value = nodeElement.LastChild.Attributes.GetNamedItem("Minor").Value()
                                prevAttribute.Attributes.SetNamedItem(versionAttribute)
                                newAttribute.AppendChild(prevAttribute)
                                nodeElement = nodeList.Item(i)
                                nodecollection.AppendChild(newAttribute)
                            End If
                        Next
                        domDoc.Save(sPackmetadataFilePath)
                        newDom.Save(sPIInfoFilePath)
                    End If
                    ' this part is handled in the unistalling part
                End If
            End If
            If File.Exists(sPIInfoFilePath) = True Then
                File.Delete(sPIInfoFilePath)
            End If
            Return True
        Catch ex As Exception
            Register.LogException("RPathManager.RemovePIInfoXMLFileOnInstallation, " + ex.Source, ex.Message, False)
            Return False
        Finally
            domDoc = Nothing
            newDom = Nothing
        End Try
    End Function
    ' *************************************************************
    ' Function Name:	IsPackExistsInRegistry
    ' Parameters:		Pack Name
    ' Returns:			True/False
    ' Purpose:			Checks whether Pack is still present in Registry or not.
    '                   
    ' Created On:       June,19,2006
    ' *************************************************************
    Public Function IsPackExistsInRegistry(ByVal prmsPackName As String) As Boolean
        Try
            Dim objHKPRootKey As RegistryKey
            objHKPRootKey = (Registry.LocalMachine).OpenSubKey("SOFTWARE\RensaLio\" + prmsPackName, False)
            If Not (IsNothing(objHKPRootKey)) Then objHKPRootKey.Close()
            If IsPackOldVersion(prmsPackName) Then
                Return False
            Else
                If Not (IsNothing(objHKPRootKey)) Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            Register.LogException("RPathManager.IsPackExistsInRegistry, " + ex.Source, ex.Message, False)
        End Try
    End Function

#End Region

#Region "Fill Assembly in Info xml file"

    ' *************************************************************
    ' Function Name:	FillAssemblyInfoXMLFile
    ' Parameters:		NONE
    ' Returns:			True/False
    ' Purpose:			Saves RaptivityCore & ZEST package information
    '                   In AssemblyInfo.xml file ,use to lock the both packs, Bug# 2772
    ' Created On:       June 23 ,2006
    ' *************************************************************
    Public Function FillAssemblyInfoXMLFile() As Boolean
        Dim strIp As String
        Dim strLicType As String
        Dim m_domDocument As New XmlDocument() '#4640 Preventing installtion folder info leakage
        Try

            Dim nodeElement As XmlNode
            Dim prmsPackName As String = Environment.GetCommandLineArgs(2)
            Dim strPakName As String
            Dim strVersion As String
            Dim strDescription As String
            Dim sEssentialPackName As String
            If StrComp(prmsPackName.ToLower(), GetString("RAPTIVITY_CORE"), CompareMethod.Text) = 0 Then
                strPakName = GetString("RAPTIVITY_CORE_PACK")
                strVersion = RAPTIVITYCOREPACKVERSION
                strDescription = GetString("CORE_DESCRIPTION")
                sEssentialPackName = GetString("RAPTIVITY_CORE_PACK")
            End If

            If StrComp(prmsPackName.ToLower(), GetString("RAPTIVITY_ZEST"), CompareMethod.Text) = 0 Then
                strPakName = GetString("ZEST")
                strVersion = RAPTIVITYMINIPACKVERSION
                strDescription = GetString("ZEST_DESCRIPTION")
                sEssentialPackName = GetString("RAPTIVITY_ZEST_PACK")
            End If

            strLicType = GetLicenseType()
            strIp = GetIPAddress()
           

            m_domDocument.Load(gsAlluserpath & "\Raptivity\AssemblyInfo.xml")
            nodeElement = m_domDocument.DocumentElement.SelectSingleNode("//AssemblyInfo")
            nodeElement.FirstChild.Attributes("name").Value() = strPakName
            nodeElement.FirstChild.Attributes("version").Value() = strVersion
            nodeElement.FirstChild.Attributes("EssentialPackName").Value() = sEssentialPackName
            nodeElement.FirstChild.Attributes("Type").Value() = strLicType
            nodeElement.FirstChild.Attributes("RaptivityServerIP").Value() = strIp
            nodeElement.FirstChild.InnerText = strDescription
            m_domDocument.Save(gsAlluserpath & "\Raptivity\AssemblyInfo.xml")

            Return True

        Catch ex As Exception
            Register.LogException("RPathManager.FillAssemblyInfoXMLFile, " + ex.Source, ex.Message, False)
            Return False
        Finally
            m_domDocument = Nothing
        End Try
    End Function
#End Region

#Region "Check And Update Pack Info Xml"
    ' *************************************************************
    ' Function Name:	CheckAndUpdatePackInfoXmlFile
    ' Parameters:		None
    ' Returns:			True/False
    ' Purpose:			Checks if PackInfoXml.xml file in  
    '                   gsRaptivityInstallationDir is there or not. If not there then copy 
    '                   this file from application startup folder.
    '                   Otherwise check by reading it that package is already installed or not
    '                   If not installed then copy the file from application startup folder.
    '                   while replacing the PackinfoXml.xml file.       
    ' Created On:       Jan 1, 2006
    ' *************************************************************
    Public Function CheckAndUpdatePackInfoXmlFile() As Boolean
        Dim prmsPackName As String
        Try
            prmsPackName = Environment.GetCommandLineArgs(2)

            prmsPackName = prmsPackName.Replace("_", " ")


            If File.Exists(gsRaptivityInstallationDir & "PackInfoXml.xml") Then
                ' Check whether packinfoxml.xml contains the name of the package or not.
                ' If not then we need to copy the packinfoxml.xml from the installtion folder
                ' For basetheme pack one thing , if for some reason User cancels the second time
                ' or third time installation of Base theme menu will show base theme pack is not
                ' installed and we need to enter base theme again when user do a retry. on third
                ' attempt the situation should not come as we encounter it bfore only
                If Not (IsPackEntryPresent(prmsPackName)) Then
                    File.Copy(gsApplicationStartupPath & "PackInfoXml.xml", _
                                                        gsRaptivityInstallationDir & "PackInfoXml.xml", True)
                    Return True
                End If
                ' Update the file if there is no entry of the packname in Packinfoxml.xml file.
            Else
                ' If PackInfoXml is not found then simply overwrite it so as to
                ' copy a fresh set of informartion to it from setup information.
                File.Copy(gsApplicationStartupPath & "PackInfoXml.xml", _
                                                                    gsRaptivityInstallationDir & "PackInfoXml.xml", True)
                Return True
            End If
            Return True

        Catch ex As Exception
            Register.LogException("RPathManager.CheckAndUpdatePackInfoXmlFile, " + ex.Source, ex.Message, False)

            Return False
        End Try
    End Function
#End Region

#Region "Get Type Of License Agreement and Raptivity sever IP"
    ' *************************************************************
    ' Function Name:	GetLicenseType
    ' Parameters:		None
    ' Returns:			License type string
    ' Purpose:			Check if setup is of Corporate edition and set field accordingly
    '*************************************************************
    Public Function GetLicenseType() As String
        Try
            If (File.Exists(gsApplicationStartupPath & "\Corporate.txt")) Then
                Return ("Corporate")
            Else
                Return ("Regular")
            End If
        Catch ex As Exception
            Register.LogException("RPathManager.GetLicenseType, " + ex.Source, ex.Message, False)
            Return ""
        End Try
    End Function
    Public Function GetIPAddress() As String
        Dim strFileName As String = "c:\IPAddress.txt"
        Dim strRead As String
        Dim sFile As System.IO.StreamReader
        Try
            If File.Exists(strFileName) Then
                sFile = File.OpenText(strFileName)
                strRead = sFile.ReadLine()
                If strRead Is Nothing = False Then
                    Return strRead
                Else
                    Return ""
                End If
            Else
                Return ""
            End If
        Catch ex As Exception
            Register.LogException("RPathManager.GetIPAddress, " + ex.Source, ex.Message, False)
            Return ""
        Finally
            If sFile Is Nothing = False Then
                sFile.Close()
                sFile = Nothing
            End If
        End Try
    End Function
#End Region

#Region "Remove Read Only Attributes of files"

    ' *************************************************************
    ' Function Name:	RemoveReadOnlyOfFiles
    ' Parameters:		Directory path from which the readonly attribute of 
    '                   files needs to be removed.
    ' Returns:			True/false
    ' Purpose:			The only way to copy a read only file is to actually modify
    '                   copy parameter. Copy parameter overwrites the files if copy file is not
    '                   marked for read only. Therefore we need to call this function 
    '                   before copying. This function removes readonly property of files.
    '                   For R_Author 5.0 Setup & Quick Match, Raptivity/Data dircetory 
    '                   was having files in read only modes and when DeletAlluserFiles
    '                   function tried to make a copy of the same , it failed for read only files.
    ' Created On:       Dec, 24 2005
    ' *************************************************************
    Public Function RemoveReadOnlyOfFiles(ByVal Dir As String) As Boolean
        Dim sDir As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(Dir)
        Dim sSubDirs() As System.IO.DirectoryInfo
        Dim sFiles() As System.IO.FileInfo
        'gather files info
        sFiles = sDir.GetFiles("*.*")
        'gather subdirectories info
        sSubDirs = sDir.GetDirectories("*.*")


        Try

            Dim sFile As System.IO.FileInfo
            For Each sFile In sFiles
                Try
                    ' Turn off the read only attribute...
                    If Not (sFile.Attributes And System.IO.FileAttributes.ReadOnly) = 0 Then
                        sFile.Attributes = sFile.Attributes And Not System.IO.FileAttributes.ReadOnly
                    End If
                Catch ex As Exception
                    Register.LogException("RPathManager.RemoveReadOnlyOfFiles, " + ex.Source, ex.Message, False)
                End Try
            Next

            Dim objDirectory As System.IO.DirectoryInfo
            'call reentrant procedure
            For Each objDirectory In sSubDirs
                Try
                    RemoveReadOnlyOfFiles(objDirectory.FullName)
                Catch ex As Exception
                    Register.LogException("RPathManager.RemoveReadOnlyOfFiles, " + ex.Source, ex.Message, False)
                End Try
            Next

            Return True

        Catch ex As Exception
            Register.LogException("RPathManager.RemoveReadOnlyOfFiles, " + ex.Source, ex.Message, False)
            Return False
        End Try
    End Function

#End Region

#Region " Replace SuiteActivation.dll "

    ' *************************************************************
    ' Function Name:	CheckAndReplaceSuiteActivationDll
    ' Parameters:		None
    ' Returns:			True on success false on failure.
    ' Purpose:			This function will replace suit activation dll and license key
    ' *************************************************************
    Public Function CheckAndReplaceSuiteActivationDll() As Boolean

        Try
            Return CheckAndUpdateAssembly()
        Catch ex As Exception
            Register.LogException("RPathManager.CheckAndReplaceSuiteActivationDll, " & ex.Source, ex.Message, False)
            Return False
        End Try
    End Function

    Private Function CheckAndUpdateAssembly() As Boolean

        Try
            Dim strSetupInfo As String
            Dim objTheDll As System.Reflection.AssemblyName
            Dim objThePackDll As System.Reflection.AssemblyName

            strSetupInfo = GetSetupInfo()

            If strSetupInfo.ToUpper.Equals("CORPORATE") = True Then
            Else
                '' Get security dll information from Raptivity installed folder.
                objTheDll = System.Reflection.AssemblyName.GetAssemblyName(gsRaptivityInstallationDir & "SuiteActivation.dll")
                ' Get security dll information from setup application.
                objThePackDll = System.Reflection.AssemblyName.GetAssemblyName(gsApplicationStartupPath & "SuiteActivation.dll")

                '' Replace security dll if pack security dll is latest one.
                If (objThePackDll.Version.CompareTo(objTheDll.Version) <= 0) Then
                    Return False
                Else
                    File.Copy(gsApplicationStartupPath & "SuiteActivation.dll", gsRaptivityInstallationDir & "SuiteActivation.dll", True)
                    Return True
                End If
            End If

        Catch ex As Exception

        End Try

    End Function

#Region " Get Setup Info "

    ' *************************************************************
    ' Function Name:	GetSetupInfo
    ' Parameters:		None
    ' Returns:			setup information string
    ' Purpose:			Get setup information from AssemblyInfo.xml file.
    ' Created On:       11 Oct, 2006
    ' *************************************************************
    Private Function GetSetupInfo() As String
        Dim strSetupInfo As String
        Dim strInstallationFilePath As String
        Dim objNodeElement As XmlNode
        Dim objDom As New XmlDocument()

        Try

            strInstallationFilePath = gsAlluserpath & "\Raptivity\AssemblyInfo.xml"
            objDom.Load(strInstallationFilePath)
            ' Check if dom is empty or not.
            If Not objDom Is Nothing Then
                objNodeElement = objDom.DocumentElement.SelectSingleNode("//AssemblyInfo")
                If Not (IsNothing(objNodeElement.FirstChild.Attributes("Type"))) Then
                    strSetupInfo = objNodeElement.FirstChild.Attributes("Type").Value()
                Else
                    Exit Function
                End If
            End If

            Return strSetupInfo
        Catch ex As Exception
            Register.LogException("RPathManager.GetSetupInfo, " & ex.Source, ex.Message, False)
            Return ""
        Finally
            objDom = Nothing
        End Try
    End Function

#End Region

#End Region

End Class
