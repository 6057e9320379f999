Imports System.IO
Imports System.Xml
Imports RaptivityObjects

''' <summary>
''' Adds or modifies a learning theory of My Learning Theories. A theory is an entry of
''' My Theories\TheoriesMetaData.dll (name, path, description, image) and an encrypted category
''' file My Theories\name.dll: its stages as Catagory elements holding the chosen interaction models,
''' as XmlDataObjectsFiller.FillDataForMyTheories reads them.
''' </summary>
Public Class LTWizardController
    Private Const CLASSNAME As String = "LTWizardController"
    Private Const THEORY_IMAGE As String = "MyLearningTheory.png"

    ''' <summary>
    ''' Opens the wizard on an empty theory with the explorer tree loaded. On OK it saves with no
    ''' old name, so nothing is removed first: a name that already has an entry gets a second Theory
    ''' entry beside it.
    ''' </summary>
    Public Sub AddNewTheory()
        Try
            Dim objWizard As New frmLTWizard()
            objWizard.LoadExplorerTree(Utils.mgTvExplorer)
            If objWizard.ShowDialog() = DialogResult.OK Then
                SaveTheory(objWizard.TheoryName, objWizard.TheoryDescription, objWizard.Stages, Nothing)
            End If
        Catch ex As Exception
            Common.LogException(ex, CLASSNAME & ".AddNewTheory")
        End Try
    End Sub

    ''' <summary>Opens the wizard on the theory as Common.MyLearningTheories holds it.</summary>
    Public Sub ModifyLearningTheory(ByVal pstrTheoryName As String)
        Try
            Dim objTheory As Pack = Common.MyLearningTheories.GetPack(pstrTheoryName)
            Dim objWizard As New frmLTWizard()
            objWizard.LoadExplorerTree(Utils.mgTvExplorer)
            ' Filled before ShowDialog so the wizard opens showing the theory's current name,
            ' description and stages.
            objWizard.LoadTheory(objTheory)
            If objWizard.ShowDialog() = DialogResult.OK Then
                ' The name the theory was opened under is passed on, so a renamed theory loses its
                ' old metadata entry and old category file instead of being listed twice.
                SaveTheory(objWizard.TheoryName, objWizard.TheoryDescription, objWizard.Stages, pstrTheoryName)
            End If
        Catch ex As Exception
            Common.LogException(ex, CLASSNAME & ".ModifyLearningTheory")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the theory's category file and its metadata entry, replacing the entry (and the file)
    ''' of pstrOldName when a theory is modified.
    ''' </summary>
    Public Shared Function SaveTheory(ByVal pstrName As String, ByVal pstrDescription As String, ByVal pobjStages As List(Of Category), ByVal pstrOldName As String) As Boolean
        ' Both files live in My Theories under the all-users folder. CreateDirectory below does
        ' nothing when the folder already exists.
        Dim strFolder As String = Common.AllUsersIDXPath & "/My Theories"
        Dim strMetaFile As String = strFolder & "/" & Common.GetString("TheoriesMetaDataFileName")
        Dim objMeta As New XmlDocument
        Dim objCategories As New XmlDocument
        Try
            Directory.CreateDirectory(strFolder)
            ' The category document is built entirely in memory before any file is touched. An
            ' empty stage list still gives an empty root. Stages and their models keep the order
            ' the wizard gave them.
            objCategories.LoadXml("<Catagories/>")
            For Each objStage As Category In pobjStages
                Dim objStageNode As XmlElement = objCategories.CreateElement("Catagory")
                objStageNode.SetAttribute("name", objStage.Name)
                objStageNode.SetAttribute("description", objStage.Description)
                objStageNode.SetAttribute("image", THEORY_IMAGE)
                For Each objModel As Interactivity In objStage.Interactivities
                    objStageNode.AppendChild(CreateInteractionNode(objCategories, objModel))
                Next
                objCategories.DocumentElement.AppendChild(objStageNode)
            Next
            ' A missing metadata file is not an error: the first saved theory starts a new
            ' Theories root.
            If File.Exists(strMetaFile) Then
                objMeta.Load(strMetaFile)
            Else
                objMeta.LoadXml("<Theories/>")
            End If
            If Not String.IsNullOrEmpty(pstrOldName) Then
                ' A name holding an apostrophe cannot sit inside a single-quoted XPath literal, so
                ' it is split into concat pieces. For example, O'Neil becomes
                ' concat('O',"'",'Neil'), and a plain name such as Intro becomes 'Intro'.
                Dim objOld As XmlNode = objMeta.SelectSingleNode("//Theories/Theory[@name=" & If(pstrOldName.Contains("'"), "concat('" & pstrOldName.Replace("'", "',""'"",'") & "')", "'" & pstrOldName & "'") & "]")
                ' SelectSingleNode takes the first match only, so only one entry with that name is
                ' removed.
                If objOld IsNot Nothing Then objMeta.DocumentElement.RemoveChild(objOld)
                ' This also runs when the name is unchanged; the file is written again under the
                ' same name further down.
                If File.Exists(strFolder & "/" & pstrOldName & ".dll") Then File.Delete(strFolder & "/" & pstrOldName & ".dll")
            End If
            Dim objTheoryNode As XmlElement = objMeta.CreateElement("Theory")
            objTheoryNode.SetAttribute("name", pstrName)
            ' The attribute holds the folder; the category file's name comes from the theory name.
            objTheoryNode.SetAttribute("path", strFolder)
            objTheoryNode.SetAttribute("description", pstrDescription)
            objTheoryNode.SetAttribute("image", THEORY_IMAGE)
            ' Appended at the end, so a modified theory moves to the end of the list.
            objMeta.DocumentElement.AppendChild(objTheoryNode)
            Dim objCrypto As New FusionCryptoLayer.FusionCryptography
            objCrypto.EncryptCategories(objCategories.OuterXml, strFolder & "/" & pstrName & ".dll")
            ' The metadata is saved last, so an exception while writing the category file leaves
            ' the metadata file on disk as it was.
            objMeta.Save(strMetaFile)
            Return True
        Catch ex As Exception
            ' Any failure is logged and reported as False instead of being thrown to the wizard's
            ' caller.
            Common.LogException(ex, CLASSNAME & ".SaveTheory")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Builds one Interaction element holding the model's properties. Each flag is stored as the
    ''' text "True" or "False".
    ''' </summary>
    Private Shared Function CreateInteractionNode(ByVal pobjDocument As XmlDocument, ByVal pobjModel As Interactivity) As XmlElement
        Dim objNode As XmlElement = pobjDocument.CreateElement("Interaction")
        objNode.SetAttribute("name", pobjModel.Name)
        objNode.SetAttribute("pack", pobjModel.PackName)
        ' For the movie and the definition file, only the file names are kept and their folders
        ' are dropped.
        objNode.SetAttribute("swf", Path.GetFileName(pobjModel.Codebase))
        objNode.SetAttribute("xmlFile", Path.GetFileName(pobjModel.IDXFilePath))
        objNode.SetAttribute("description", pobjModel.Description)
        objNode.SetAttribute("keywords", pobjModel.Keywords)
        objNode.SetAttribute("width", pobjModel.Width.ToString())
        objNode.SetAttribute("height", pobjModel.Height.ToString())
        objNode.SetAttribute("FlexiIM", pobjModel.IsFlexibilityEnabled.ToString())
        objNode.SetAttribute("FlexibilityInformation", pobjModel.FlexibilityInformation)
        objNode.SetAttribute("SoundEnabled", pobjModel.IsSoundEnabled.ToString())
        objNode.SetAttribute("SoundInformation", pobjModel.SoundInformation)
        objNode.SetAttribute("Is508", pobjModel.Is508Compliant.ToString())
        objNode.SetAttribute("Is508Information", pobjModel.Standard508Information)
        objNode.SetAttribute("IsSnapEnabled", pobjModel.IsSnapEnabled.ToString())
        objNode.SetAttribute("SnapInformation", pobjModel.SnapInformation)
        objNode.SetAttribute("IsXMLImportExportEnabled", pobjModel.IsXMLImportExportEnabled.ToString())
        objNode.SetAttribute("XMLImportExportInformation", pobjModel.XMLImportExportInformation)
        objNode.SetAttribute("IsHTML5Enabled", pobjModel.IsHTML5Enabled.ToString())
        objNode.SetAttribute("HTML5Information", pobjModel.HTML5Information)
        Return objNode
    End Function

End Class
