Imports System.IO
Imports System.Xml
Imports REnginePathManager.REnginePathManager

Namespace REnginePermitManager

    ''' <summary>
    ''' The licence of the program. It reads the licence file (encrypted XML with an LINFO element:
    ''' its mode attribute and SerialKey) from the path in the settings, and the pack activation data
    ''' that the activation wizards keep in trial.dat, and answers which packs may be used. Without
    ''' licence data, or without an activated Essential Pack, StartLicenceEngine refuses with its
    ''' message and offers the activation wizard.
    ''' </summary>
    Public Class License

#Region "Declarations"

        Private Const CLASSNAME As String = "License"
        Private Const NOT_AVAILABLE As String = "NA"

        Private Shared _instance As License

        ''' <summary>The editions that CheckLicenseMode tells apart by the licence mode.</summary>
        Public Enum Licensetype
            NetworkEdition
            DesktopAnywhere
        End Enum

        Private _licenseFilePath As String
        Private _logFilePath As String
        Private _system32FilePath As String
        Private _applicationInstalledPath As String
        Private _iniManager As INIFile
        Private _serverRequestManager As SuiteActivation.ServerRequestManager

        Private _licenceDocument As XmlDocument
        Private _mode As String = ""
        Private _serialKey As String = NOT_AVAILABLE
        Private _extendedDays As Integer
        Private _packList As New List(Of Pack)

#End Region

#Region "Constructor"

        Private Sub New()
        End Sub

        Public Shared Function getInstance() As License
            If _instance Is Nothing Then
                _instance = New License
            End If
            Return _instance
        End Function

#End Region

#Region "Paths and helpers"

        Public Property LicenseFilePath() As String
            Get
                Return _licenseFilePath
            End Get
            Set(ByVal value As String)
                _licenseFilePath = value
            End Set
        End Property

        Public Property LogFilePath() As String
            Get
                Return _logFilePath
            End Get
            Set(ByVal value As String)
                _logFilePath = value
            End Set
        End Property

        Public Property System32FilePath() As String
            Get
                Return _system32FilePath
            End Get
            Set(ByVal value As String)
                _system32FilePath = value
            End Set
        End Property

        Public Property ApplicationInstalledPath() As String
            Get
                Return _applicationInstalledPath
            End Get
            Set(ByVal value As String)
                _applicationInstalledPath = value
            End Set
        End Property

        ''' <summary>The settings (resources.xml) that name the paths and server addresses.</summary>
        Public Property INIManager() As INIFile
            Get
                Return _iniManager
            End Get
            Set(ByVal value As INIFile)
                _iniManager = value
            End Set
        End Property

        ''' <summary>The client of the network edition's licence server.</summary>
        Public Property ServerRequestManager() As SuiteActivation.ServerRequestManager
            Get
                Return _serverRequestManager
            End Get
            Set(ByVal value As SuiteActivation.ServerRequestManager)
                _serverRequestManager = value
                SetServerAddresses()
            End Set
        End Property

#End Region

#Region "Licence data"

        Public ReadOnly Property AppName() As String
            Get
                If _iniManager Is Nothing OrElse _iniManager.ApplicationName Is Nothing Then Return ""
                Return _iniManager.ApplicationName
            End Get
        End Property

        ''' <summary>The mode attribute of the licence (e.g. Trial, NFR, NetworkEdition); empty without a licence.</summary>
        Public ReadOnly Property Mode() As String
            Get
                Return _mode
            End Get
        End Property

        ''' <summary>The serial key of the licence, or NA.</summary>
        Public ReadOnly Property SerialKey() As String
            Get
                Return _serialKey
            End Get
        End Property

        ''' <summary>The packs of the licence, as ReloadLicenceData read them.</summary>
        Public Property PackList() As List(Of Pack)
            Get
                Return _packList
            End Get
            Set(ByVal value As List(Of Pack))
                _packList = value
            End Set
        End Property

        ''' <summary>The names of the packs that are not activated.</summary>
        Public ReadOnly Property NonActivatedPacks() As List(Of String)
            Get
                Dim lstNames As New List(Of String)
                For Each objPack As Pack In _packList
                    If Not objPack.Activated Then lstNames.Add(objPack.PackName)
                Next
                Return lstNames
            End Get
        End Property

        ''' <summary>An annual subscription is an extended period of a year or more.</summary>
        Public ReadOnly Property IsAnnualSubscription() As Boolean
            Get
                Return _extendedDays >= 365
            End Get
        End Property

        ''' <summary>True when the licence lists a pack besides the Essential Pack.</summary>
        Public ReadOnly Property AnyPackExists() As Boolean
            Get
                Dim objFileManager As New SuiteActivation.FileManager
                Return objFileManager.IsAnyPackExists()
            End Get
        End Property

        ''' <summary>Activation or Deactivation while a request of the wizard waits for its response; else empty.</summary>
        Public ReadOnly Property ActionPending() As String
            Get
                Dim objFileManager As New SuiteActivation.FileManager
                If objFileManager.IsFileEntryPresent("DeactivationRequest") Then Return "Deactivation"
                If objFileManager.IsFileEntryPresent("ActivationRequest") Then Return "Activation"
                Return ""
            End Get
        End Property

        ''' <summary>
        ''' Reads the licence file and trial.dat again. Returns False when the licence file is
        ''' missing or cannot be read.
        ''' </summary>
        Public Function ReloadLicenceData() As Boolean
            Dim objFileManager As New SuiteActivation.FileManager
            Dim objNode As XmlNode
            Try
                _mode = ""
                _serialKey = NOT_AVAILABLE
                _extendedDays = 0
                _packList = New List(Of Pack)
                _licenceDocument = LoadLicenceDocument()

                If Not _licenceDocument Is Nothing Then
                    objNode = _licenceDocument.SelectSingleNode("//LINFO")
                    If Not objNode Is Nothing AndAlso Not objNode.Attributes("mode") Is Nothing Then
                        _mode = objNode.Attributes("mode").Value
                    End If
                    objNode = _licenceDocument.SelectSingleNode("//LINFO/SerialKey")
                    If Not objNode Is Nothing AndAlso objNode.InnerText.Trim() <> "" Then
                        _serialKey = objNode.InnerText.Trim()
                    End If
                End If

                ' The packs and the extended period come from trial.dat, which the wizards write.
                If objFileManager.ReadPacks() Then
                    If _serialKey = NOT_AVAILABLE Then _serialKey = objFileManager.ReadFileEntry("SerialKey")
                    Integer.TryParse(objFileManager.ReadFileEntry("Extended_Days"), _extendedDays)
                    For Each strName As String In objFileManager.NonDeactivatedPacks
                        If Not strName Is Nothing Then _packList.Add(ReadPack(objFileManager, strName, True))
                    Next
                    For Each strName As String In objFileManager.NonActivatedPacks
                        If Not strName Is Nothing Then _packList.Add(ReadPack(objFileManager, strName, False))
                    Next
                End If
                Return Not _licenceDocument Is Nothing
            Catch ex As Exception
                Utils.LogException(ex, CLASSNAME & ".ReloadLicenceData")
                Return False
            End Try
        End Function

        ' One pack of trial.dat: "name=True$activation date$extended". A pack in extended mode
        ' counts its days from Extended_Start_Date, and once they have run out it is no longer
        ' activated.
        Private Function ReadPack(ByVal objFileManager As SuiteActivation.FileManager, ByVal strName As String, ByVal blnActivated As Boolean) As Pack
            Dim objPack As New Pack(strName, GetPackVersion(strName), blnActivated, False, 0)
            Dim astrData() As String = objFileManager.ReadFileEntry(strName).Split("$"c)
            Dim dtStart As Date
            If blnActivated AndAlso astrData.Length = 3 AndAlso astrData(2).Trim().ToLower() = "true" Then
                objPack.ExtendedMode = True
                If Date.TryParse(objFileManager.ReadFileEntry("Extended_Start_Date"), dtStart) Then
                    objPack.ExtendedDays = _extendedDays - CInt((Date.Today - dtStart.Date).TotalDays)
                End If
                If objPack.ExtendedDays <= 0 Then objPack.Activated = False
            End If
            Return objPack
        End Function

        ' The version attribute of the pack in PackInfoXml.xml, else the program's version (major.minor).
        Private Function GetPackVersion(ByVal strName As String) As String
            Dim objDocument As New XmlDocument
            Dim objNode As XmlNode
            Dim astrVersion() As String
            Try
                If Not _iniManager Is Nothing AndAlso File.Exists(_iniManager.PackInfoXmlPath) Then
                    objDocument.Load(_iniManager.PackInfoXmlPath)
                    For Each objNode In objDocument.SelectNodes("//PackInfo/*")
                        If Not objNode.Attributes("name") Is Nothing AndAlso Not objNode.Attributes("version") Is Nothing _
                            AndAlso String.Compare(objNode.Attributes("name").Value, strName, True) = 0 Then
                            Return objNode.Attributes("version").Value
                        End If
                    Next
                End If
                astrVersion = _iniManager.Version.Split("."c)
                Return astrVersion(0) & "." & astrVersion(1)
            Catch ex As Exception
                Return "0"
            End Try
        End Function

        ' The decrypted licence file, or Nothing when it is missing or is not XML.
        Private Function LoadLicenceDocument() As XmlDocument
            Dim objCrypto As FusionCryptoLayer.FusionCryptography
            Dim objDocument As XmlDocument
            Dim strContent As String
            If String.IsNullOrEmpty(_licenseFilePath) OrElse Not File.Exists(_licenseFilePath) Then Return Nothing
            objCrypto = New FusionCryptoLayer.FusionCryptography
            strContent = objCrypto.DecryptLicense(_licenseFilePath)
            If String.IsNullOrEmpty(strContent) Then Return Nothing
            objDocument = New XmlDocument
            objDocument.LoadXml(strContent)
            Return objDocument
        End Function

#End Region

#Region "Checks"

        ''' <summary>
        ''' Starts the licence: reads the licence data and refuses, with its message in
        ''' prmsStatusMsg, when there is no licence or the Essential Pack is not activated (or its
        ''' extended period has run out). On a refusal the user may open the activation wizard;
        ''' the licence is then checked again.
        ''' </summary>
        Public Function StartLicenceEngine(ByRef prmsStatusMsg As String) As Boolean
            Try
                ReloadLicenceData()
                prmsStatusMsg = GetRefusal()
                If prmsStatusMsg = "" Then Return True

                If MsgBox(prmsStatusMsg & vbNewLine & vbNewLine & Utils.GetString("ACTIVATE_NOW"), MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, AppName) = MsgBoxResult.Yes Then
                    If ActivateProduct() Then
                        prmsStatusMsg = GetRefusal()
                    End If
                End If
                Return prmsStatusMsg = ""
            Catch ex As Exception
                Utils.LogException(ex, CLASSNAME & ".StartLicenceEngine")
                prmsStatusMsg = Utils.GetString("LICENCE_NOT_FOUND")
                Return False
            End Try
        End Function

        ' The message of the refusal, or empty when the licence lets the program run.
        Private Function GetRefusal() As String
            Dim intIndex As Integer
            If _licenceDocument Is Nothing Then Return Utils.GetString("LICENCE_NOT_FOUND")
            intIndex = GetEssentialPackIndex()
            If intIndex < 0 Then Return Utils.GetString("ESSENTIAL_NOT_ACTIVATED")
            If _packList(intIndex).Activated Then Return ""
            If _packList(intIndex).ExtendedMode Then Return Utils.GetString("LICENCE_EXPIRED")
            Return Utils.GetString("ESSENTIAL_NOT_ACTIVATED")
        End Function

        ''' <summary>
        ''' True when the named pack is activated. prmbInValidExtendedDays is set True when the
        ''' pack runs on extended days.
        ''' </summary>
        Public Function isPackActivated(ByVal prmsPackName As String, ByRef prmbInValidExtendedDays As Boolean) As Boolean
            For Each objPack As Pack In _packList
                If String.Compare(objPack.PackName, prmsPackName, True) = 0 Then
                    prmbInValidExtendedDays = objPack.ExtendedMode
                    Return objPack.Activated
                End If
            Next
            Return False
        End Function

        ''' <summary>The index in PackList of the Essential Pack named in the settings, or -1.</summary>
        Public Function GetEssentialPackIndex() As Integer
            Dim intIndex As Integer
            If _iniManager Is Nothing Then Return -1
            For intIndex = 0 To _packList.Count - 1
                If String.Compare(_packList(intIndex).PackName, _iniManager.EssentialPackName, True) = 0 Then Return intIndex
            Next
            Return -1
        End Function

        Public Function CheckLicenseMode(ByVal prmLicenseType As Licensetype) As Boolean
            Return String.Compare(_mode, prmLicenseType.ToString(), True) = 0
        End Function

#End Region

#Region "Activation"

        ''' <summary>Opens the activation wizard and reads the licence data again. False when the wizard could not run.</summary>
        Public Function ActivateProduct() As Boolean
            Dim objWizard As SuiteActivation.ActivationWizard = Nothing
            Try
                SetServerAddresses()
                objWizard = New SuiteActivation.ActivationWizard
                objWizard.ShowDialog()
                ReloadLicenceData()
                Return True
            Catch ex As Exception
                Utils.LogException(ex, CLASSNAME & ".ActivateProduct")
                Return False
            Finally
                If Not objWizard Is Nothing Then objWizard.Dispose()
            End Try
        End Function

        ''' <summary>Opens the deactivation wizard and reads the licence data again. False when the wizard could not run.</summary>
        Public Function DeactivateProduct() As Boolean
            Dim objWizard As SuiteActivation.DeactivationWizard = Nothing
            Try
                SetServerAddresses()
                objWizard = New SuiteActivation.DeactivationWizard
                objWizard.ShowDialog()
                ReloadLicenceData()
                Return True
            Catch ex As Exception
                Utils.LogException(ex, CLASSNAME & ".DeactivateProduct")
                Return False
            Finally
                If Not objWizard Is Nothing Then objWizard.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Network edition: the licence server has granted the Essential Pack, which is marked
        ''' activated in trial.dat.
        ''' </summary>
        Public Function ActivateEssentialPack() As Boolean
            Dim objFileManager As New SuiteActivation.FileManager
            Try
                Return objFileManager.UpdateFileEntry(_iniManager.EssentialPackName, "True$" & Now.ToShortDateString & "$False")
            Catch ex As Exception
                Utils.LogException(ex, CLASSNAME & ".ActivateEssentialPack")
                Return False
            End Try
        End Function

        ''' <summary>Marks every pack of trial.dat as not activated.</summary>
        Public Function DeactivateAllPacks() As Boolean
            Dim objFileManager As New SuiteActivation.FileManager
            Return objFileManager.DeactivateAllPacks()
        End Function

        ''' <summary>Counts, in the licence file, the interactivities inserted from a pack.</summary>
        Public Sub UpdateInteractivityInsertCount(ByVal prmsPackName As String)
            Dim objCrypto As New FusionCryptoLayer.FusionCryptography
            Dim objLinfo As XmlNode
            Dim objCount As XmlElement
            Try
                If _licenceDocument Is Nothing Then Exit Sub
                objLinfo = _licenceDocument.SelectSingleNode("//LINFO")
                objCount = CType(objLinfo.SelectSingleNode("InsertCount[@pack='" & prmsPackName.Replace("'", "") & "']"), XmlElement)
                If objCount Is Nothing Then
                    objCount = _licenceDocument.CreateElement("InsertCount")
                    objCount.SetAttribute("pack", prmsPackName.Replace("'", ""))
                    objCount.InnerText = "0"
                    objLinfo.AppendChild(objCount)
                End If
                objCount.InnerText = CStr(CInt(objCount.InnerText) + 1)
                objCrypto.EncryptLicense(_licenceDocument.OuterXml, _licenseFilePath)
            Catch ex As Exception
                Utils.LogException(ex, CLASSNAME & ".UpdateInteractivityInsertCount")
            End Try
        End Sub

        ' Hands the server addresses of the settings to the activation part.
        Private Sub SetServerAddresses()
            If _iniManager Is Nothing Then Exit Sub
            SuiteActivation.Utils.OnlineActivationUrl = _iniManager.OnlineActivationUrl
            SuiteActivation.Utils.OfflineActivationUrl = _iniManager.OfflineActivationUrl
            SuiteActivation.Utils.OfflineDeactivationUrl = _iniManager.OfflineDeactivationUrl
            SuiteActivation.Utils.LicenseServerPort = _iniManager.GetNodeValue("License Server Port")
        End Sub

#End Region

    End Class

End Namespace
