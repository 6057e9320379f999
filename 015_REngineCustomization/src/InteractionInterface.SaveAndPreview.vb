' Serialises the current interaction to disk for saving, previewing, HTML5 previewing and copying
' into the user's examples, and refreshes the embedded players afterwards. Every save path loads
' the interaction's source XML with Utils.LoadXML and passes it to UpdateInteractionInstanceXML
' together with two companion documents, which are created only when OutputType is "XML". In XML
' mode the source goes to EncryptIDX, the first companion is saved beside it with an ".xml"
' extension, and the second is saved as "_html.xml" only for certain packs and versions. Preview
' methods write into Utils.mstrTempFolderPath under the name "trial", and the preview handlers
' read from the same place. Each public routine catches its own exceptions, logs them through
' Utils.LogException, and either returns False or does nothing further.
Imports System.Xml
Imports System.Drawing.Printing
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports REnginePathManager
Imports System.Text
Partial Public Class InteractionInterface
#Region "Declaration of variables"
#End Region 'End declaration of variables

    ''' <summary>
    ''' Save the XML file which stores all prirmitives values.
    ''' </summary>
    Public Function Save() As Boolean
        Dim objCrpt As FusionCryptoLayer.FusionCryptography
        Dim xmlIDX As Xml.XmlDocument
        Dim defaultfilepath As String
        Dim xmlSourceDoc As Xml.XmlDocument
        Dim filename As String
        Dim xmlXHTMLIDX As Xml.XmlDocument
        Dim XHTMLdefaultFile As String = String.Empty
        Try
            ' The target path comes from the interaction itself, so its extension is later swapped
            ' to build the sibling file names.
            filename = musrInteraction.InteractionXMLSaveLocation
            objCrpt = New FusionCryptoLayer.FusionCryptography
            ' The OutputType test is case-insensitive twice over, through ToUpper and
            ' CompareMethod.Text. When the type is not XML, both companion documents stay Nothing.
            If VB.StrComp(musrInteraction.OutputType.ToUpper, "XML", CompareMethod.Text) = 0 Then
                xmlIDX = New Xml.XmlDocument
                xmlXHTMLIDX = New Xml.XmlDocument
            End If
            xmlSourceDoc = Utils.LoadXML(musrInteraction.InteractionXMLSource)
            ' The empty third argument sets this call apart from SaveToMyExamples, which passes
            ' the example's file name there.
            UpdateInteractionInstanceXML(xmlSourceDoc, xmlXHTMLIDX, "", xmlIDX)
            If VB.StrComp(musrInteraction.OutputType.ToUpper, "XML", CompareMethod.Text) = 0 Then
                objCrpt.EncryptIDX(xmlSourceDoc.OuterXml, filename)
                ' Example: "C:\out\quiz.dll" gives indexPos 11 and defaultfilepath
                ' "C:\out\quiz.xml". A path with no dot gives -1, Substring throws, and the Catch
                ' returns False.
                Dim indexPos As Integer = filename.LastIndexOf(".")
                defaultfilepath = filename.Substring(0, indexPos) + ".xml"
                xmlIDX.Save(defaultfilepath)
                musrInteraction.FindPackVersion()
                ' The HTML companion is written only for one of four hard-coded pack names at the
                ' 7.4 version threshold, or for the pack named by the "powerpackname" resource at
                ' the 1.3 threshold. FindPackVersion is called first so that PackVersion is
                ' current before the test.
                If ((musrInteraction.InteractionPack.ToString.ToLower = "raptivity games turbopack" Or musrInteraction.InteractionPack.ToString.ToLower = "raptivity 3d turbopack" Or musrInteraction.InteractionPack.ToString.ToLower = "raptivity standard pack 1" Or musrInteraction.InteractionPack.ToString.ToLower = "it pack") And musrInteraction.PackVersion >= "7.4") Or (musrInteraction.InteractionPack.ToString.ToLower().Equals(Utils.GetString("powerpackname").ToLower()) And musrInteraction.PackVersion >= "1.3") Then
                    ' This reuses indexPos from the .dll path, so "C:\out\quiz.dll" becomes
                    ' "C:\out\quiz_html.xml".
                    XHTMLdefaultFile = filename.Substring(0, indexPos) + "_html.xml"
                    xmlXHTMLIDX.Save(XHTMLdefaultFile)
                End If
            Else
                ' For any non-XML output the updated source is written as plain XML straight to
                ' the save location.
                xmlSourceDoc.Save(filename)
            End If
            ' TXT output has already been written to filename in the Else branch above. This block
            ' also produces a ".txt" sibling, for example "C:\out\quiz.txt".
            If VB.StrComp(musrInteraction.OutputType.ToUpper, "TXT", CompareMethod.Text) = 0 Then
                Dim intIndexPos As Integer = filename.LastIndexOf(".")
                filename = filename.Substring(0, intIndexPos) + ".txt"
                ' The source is reloaded from disk instead of reusing xmlSourceDoc, so the text
                ' file reflects UpdateFlashInstanceXML alone and not the interaction-instance
                ' update.
                xmlSourceDoc = New XmlDataDocument
                xmlSourceDoc.Load(musrInteraction.InteractionXMLSource)
                UpdateFlashInstanceXML(xmlSourceDoc, "")
                xmlSourceDoc.Save(filename)
            End If
            If Not mfrmInteractionXMLEditor Is Nothing Then
                ' The editor is closed with OK only while one of the three Utils flags is set,
                ' which lets a save driven by those settings finish the editing session. The wait
                ' cursor is set once the form is gone.
                If Utils.ApplyGlobalSettings Or Utils.IsGSUndoRedo Or Utils.RtoLFlagCheck Then
                    mfrmInteractionXMLEditor.Hide()
                    mfrmInteractionXMLEditor.DialogResult = DialogResult.OK
                    mfrmInteractionXMLEditor.Close()
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                End If
                xmlSourceDoc = Nothing
            End If
            ' The result is returned by assigning to the function name. The Catch replaces it with
            ' False.
            Save = True
        Catch ex As Exception
            Utils.LogException(ex, "InteractionInterface.Save")
            Save = False
        Finally
            If Not IsNothing(objCrpt) Then
                objCrpt = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' On Clicking Preview button, thie function is called to save the xml file before showing preview
    ''' </summary>
    Public Function SaveXMLForPreview(Optional ByVal exportFilePath As String = "") As Boolean
        Dim xmlIDX As Xml.XmlDocument
        Dim xmlSourceDoc As Xml.XmlDocument
        Dim defaultfilepath As String
        Dim xmlXHTMLIDX As Xml.XmlDocument
        Dim XHTMLdefaultFile As String = String.Empty
        ' isExport is a shared field, so its value remains set after this call for any other code
        ' that reads it.
        isExport = Not String.IsNullOrEmpty(exportFilePath)
        Try
            ' Every preview writes into the temp folder under the fixed base name "trial". The
            ' wizard preview reads back from the same path.
            defaultfilepath = Utils.mstrTempFolderPath + "\trial.dll"
            ' When there is no interaction, nothing is written and True is still returned.
            If Not IsNothing(musrInteraction) Then
                If VB.StrComp(musrInteraction.OutputType.ToUpper, "XML", CompareMethod.Text) = 0 Then
                    xmlIDX = New Xml.XmlDocument
                    xmlXHTMLIDX = New Xml.XmlDocument
                End If
                xmlSourceDoc = Utils.LoadXML(musrInteraction.InteractionXMLSource)
                UpdateInteractionInstanceXML(xmlSourceDoc, xmlXHTMLIDX, "", xmlIDX)
                If VB.StrComp(musrInteraction.OutputType.ToUpper, "XML", CompareMethod.Text) = 0 Then
                    Dim indexPos As Integer = defaultfilepath.LastIndexOf(".")
                    ' IIf evaluates both branches, so the temp-path Substring runs even when
                    ' exporting. For a normal preview the result is "<temp>\trial.xml".
                    defaultfilepath = IIf(isExport, exportFilePath, defaultfilepath.Substring(0, indexPos) + ".xml")
                    ' indexPos is recomputed because defaultfilepath may now be the export path,
                    ' whose dot position differs.
                    indexPos = defaultfilepath.LastIndexOf(".")
                    xmlIDX.Save(defaultfilepath)
                    musrInteraction.FindPackVersion()
                    If ((musrInteraction.InteractionPack.ToString.ToLower = "raptivity games turbopack" Or musrInteraction.InteractionPack.ToString.ToLower = "raptivity 3d turbopack" Or musrInteraction.InteractionPack.ToString.ToLower = "raptivity standard pack 1" Or musrInteraction.InteractionPack.ToString.ToLower = "it pack") And musrInteraction.PackVersion >= "7.4") Or (musrInteraction.InteractionPack.ToString.ToLower().Equals(Utils.GetString("powerpackname").ToLower()) And musrInteraction.PackVersion >= "1.3") Then
                        ' In an export only the main companion file goes to exportFilePath. The
                        ' HTML companion is skipped.
                        If Not isExport Then
                            XHTMLdefaultFile = defaultfilepath.Substring(0, indexPos) + "_html.xml"
                            xmlXHTMLIDX.Save(XHTMLdefaultFile)
                        End If
                    End If

                Else
                    ' For non-XML output the plain source becomes "<temp>\trial.dll". In XML mode
                    ' the source itself is not written here.
                    xmlSourceDoc.Save(defaultfilepath)
                End If
            End If
            Return True
        Catch ex As Exception
            Utils.LogException(ex, "InteractionInterface.SaveXmlForPreview")
            Return False
        End Try
    End Function

    Public Function SaveXMLForHTML5Preview(Optional ByVal exportFilePath As String = "") As Boolean
        Dim objCrpt As FusionCryptoLayer.FusionCryptography
        Dim xmlIDX As Xml.XmlDocument
        Dim xmlXHTMLIDX As Xml.XmlDocument
        Dim xmlSourceDoc As Xml.XmlDocument
        Dim defaultfilepath As String
        Dim XHTMLdefaultFile As String = String.Empty
        ' Sets the same shared isExport field as SaveXMLForPreview.
        isExport = Not String.IsNullOrEmpty(exportFilePath)
        Try
            objCrpt = New FusionCryptoLayer.FusionCryptography
            defaultfilepath = Utils.mstrTempFolderPath + "\trial.dll"
            If Not IsNothing(musrInteraction) Then
                If VB.StrComp(musrInteraction.OutputType.ToUpper, "XML", CompareMethod.Text) = 0 Then
                    xmlIDX = New Xml.XmlDocument
                    xmlXHTMLIDX = New Xml.XmlDocument
                End If
                xmlSourceDoc = Utils.LoadXML(musrInteraction.InteractionXMLSource)
                UpdateInteractionInstanceXML(xmlSourceDoc, xmlXHTMLIDX, "", xmlIDX)
                If VB.StrComp(musrInteraction.OutputType.ToUpper, "XML", CompareMethod.Text) = 0 Then
                    Dim indexPos As Integer = defaultfilepath.LastIndexOf(".")
                    ' The path is chosen the same way as in SaveXMLForPreview: the export path if
                    ' one was given, otherwise "<temp>\trial.xml".
                    defaultfilepath = IIf(isExport, exportFilePath, defaultfilepath.Substring(0, indexPos) + ".xml")
                    indexPos = defaultfilepath.LastIndexOf(".")
                    xmlIDX.Save(defaultfilepath)
                    musrInteraction.FindPackVersion()
                    If ((musrInteraction.InteractionPack.ToString.ToLower = "raptivity games turbopack" Or musrInteraction.InteractionPack.ToString.ToLower = "raptivity 3d turbopack" Or musrInteraction.InteractionPack.ToString.ToLower = "raptivity standard pack 1" Or musrInteraction.InteractionPack.ToString.ToLower = "it pack") And musrInteraction.PackVersion >= "7.4") Or (musrInteraction.InteractionPack.ToString.ToLower().Equals(Utils.GetString("powerpackname").ToLower()) And musrInteraction.PackVersion >= "1.3") Then
                        If Not isExport Then
                            XHTMLdefaultFile = defaultfilepath.Substring(0, indexPos) + "_html.xml"
                            xmlXHTMLIDX.Save(XHTMLdefaultFile)
                        End If
                    End If
                Else
                    xmlSourceDoc.Save(defaultfilepath)
                End If
                ' Unlike SaveXMLForPreview, this method writes the updated source to
                ' "<temp>\trial.dll" in every output mode. It saves plainly first and then hands
                ' the same path to EncryptIDX. For non-XML output the file was already saved once
                ' just above.
                Dim strIDXFilePath As String = String.Empty
                strIDXFilePath = Utils.mstrTempFolderPath + "\trial.dll"
                xmlSourceDoc.Save(strIDXFilePath)
                objCrpt.EncryptIDX(xmlSourceDoc.OuterXml, strIDXFilePath)
            End If
            Return True
        Catch ex As Exception
            Utils.LogException(ex, "InteractionInterface.SaveXMLForHTML5Preview")
            Return False
        Finally
            If Not IsNothing(objCrpt) Then
                objCrpt = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Refreshes the editor's preview only when Utils.mblnChangedFlag says something changed, and
    ''' clears the flag afterwards so the next call with nothing changed does nothing.
    ''' </summary>
    Public Sub ShowPreviewForDetailMode(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Utils.mblnChangedFlag Then
                SaveXMLForPreview()
                ' Movie is cycled through a single space and back, so the player is given a
                ' changed value before the original file name is restored.
                Dim jnkStr As String = mfrmInteractionXMLEditor.axFlshInteraction.Movie
                mfrmInteractionXMLEditor.axFlshInteraction.Movie = " "
                mfrmInteractionXMLEditor.axFlshInteraction.Movie = jnkStr
                Utils.mblnChangedFlag = False
            End If
        Catch ex As Exception
            Utils.LogException(ex, "InteractionInterface.ShowPreviewForDetailMode")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the preview dialog, with the wizard's own player blanked while the dialog is open.
    ''' </summary>
    Private Sub ShowPreview(ByVal sender As Object, ByVal e As EventArgs)

        mfrmPreviewHandler = New frmPreviewHandler
        Try

            ' sender is typed as Object, so Focus is resolved late-bound at run time.
            sender.Focus()
            SaveXMLForPreview()
            Dim jnkStr As String = mfrmInteractionWizard.axWizardPreview.Movie
            ' The wizard's player is blanked during the modal dialog and restored only after the
            ' dialog is disposed.
            mfrmInteractionWizard.axWizardPreview.Movie = " "
            mfrmPreviewHandler.musrInteraction = musrInteraction
            mfrmPreviewHandler.ShowDialog()
            mfrmPreviewHandler.Dispose()
            mfrmInteractionWizard.axWizardPreview.Movie = jnkStr
        Catch ex As Exception
            Utils.LogException(ex, "InteractionInterface.ShowPreview")
        End Try
    End Sub

    ''' <summary>
    ''' Has no error handling of its own, so any exception propagates to the caller.
    ''' SaveXMLForPreview must run first so that the temp files exist before the paths below point
    ''' at them.
    ''' </summary>
    Public Sub ShowPreviewOnWizardForm()
        SaveXMLForPreview()
        ' The Flash path is built from the player's current Movie value, which is assumed to be a
        ' file name relative to the temp folder.
        mfrmInteractionWizard.mstrFlashfilePath = Utils.mstrTempFolderPath & "\" & mfrmInteractionWizard.axWizardPreview.Movie
        mfrmInteractionWizard.mstrXMlPath = Utils.mstrTempFolderPath & "\" & "trial.dll"
        Dim jnkStr As String = mfrmInteractionWizard.axWizardPreview.Movie
        mfrmInteractionWizard.axWizardPreview.Movie = " "
        mfrmInteractionWizard.axWizardPreview.Movie = jnkStr
        ' Moves the preview player to (8, 65) and sets its height to 185 pixels on the wizard
        ' form.
        mfrmInteractionWizard.axWizardPreview.Location = New System.Drawing.Point(8, 65)
        mfrmInteractionWizard.axWizardPreview.Height = 185
    End Sub

    Public Sub SaveXMLEventHandler(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Focus moves to the OK button before saving, so any focus-loss handling on the field
            ' being edited runs before Save reads the data.
            mfrmInteractionXMLEditor.btnOK.Focus()
            Save()
        Catch ex As Exception
            Utils.LogException(ex, "InteractionInterface.SaveXMLEventHandler")
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as Save, except that the XML editor is never closed here. Exceptions are logged
    ''' under the "InteractionInterface.Save" label.
    ''' </summary>
    Public Function SaveForShowProperty() As Boolean
        Dim objCrpt As FusionCryptoLayer.FusionCryptography
        Dim xmlIDX As Xml.XmlDocument
        Dim defaultfilepath As String
        Dim xmlSourceDoc As Xml.XmlDocument
        Dim filename As String
        Dim xmlXHTMLIDX As Xml.XmlDocument
        Dim XHTMLdefaultFile As String = String.Empty
        Try
            filename = musrInteraction.InteractionXMLSaveLocation
            objCrpt = New FusionCryptoLayer.FusionCryptography
            If VB.StrComp(musrInteraction.OutputType.ToUpper, "XML", CompareMethod.Text) = 0 Then
                xmlIDX = New Xml.XmlDocument
                xmlXHTMLIDX = New Xml.XmlDocument
            End If
            xmlSourceDoc = Utils.LoadXML(musrInteraction.InteractionXMLSource)
            UpdateInteractionInstanceXML(xmlSourceDoc, xmlXHTMLIDX, "", xmlIDX)
            If VB.StrComp(musrInteraction.OutputType.ToUpper, "XML", CompareMethod.Text) = 0 Then
                objCrpt.EncryptIDX(xmlSourceDoc.OuterXml, filename)
                Dim indexPos As Integer = filename.LastIndexOf(".")
                defaultfilepath = filename.Substring(0, indexPos) + ".xml"
                xmlIDX.Save(defaultfilepath)
                musrInteraction.FindPackVersion()
                If ((musrInteraction.InteractionPack.ToString.ToLower = "raptivity games turbopack" Or musrInteraction.InteractionPack.ToString.ToLower = "raptivity 3d turbopack" Or musrInteraction.InteractionPack.ToString.ToLower = "raptivity standard pack 1" Or musrInteraction.InteractionPack.ToString.ToLower = "it pack") And musrInteraction.PackVersion >= "7.4") Or (musrInteraction.InteractionPack.ToString.ToLower().Equals(Utils.GetString("powerpackname").ToLower()) And musrInteraction.PackVersion >= "1.3") Then
                    XHTMLdefaultFile = filename.Substring(0, indexPos) + "_html.xml"
                    xmlXHTMLIDX.Save(XHTMLdefaultFile)
                End If
            Else
                xmlSourceDoc.Save(filename)
            End If
            If VB.StrComp(musrInteraction.OutputType.ToUpper, "TXT", CompareMethod.Text) = 0 Then
                Dim intIndexPos As Integer = filename.LastIndexOf(".")
                ' Writes the same ".txt" sibling as Save, built from the source reloaded from
                ' disk.
                filename = filename.Substring(0, intIndexPos) + ".txt"
                xmlSourceDoc = New XmlDataDocument
                xmlSourceDoc.Load(musrInteraction.InteractionXMLSource)
                UpdateFlashInstanceXML(xmlSourceDoc, "")
                xmlSourceDoc.Save(filename)
            End If
            SaveForShowProperty = True
        Catch ex As Exception
            Utils.LogException(ex, "InteractionInterface.Save")
            SaveForShowProperty = False
        Finally
            If Not IsNothing(objCrpt) Then
                objCrpt = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Copies the current interaction into the user's examples. This writes the interaction files
    ''' into a folder named after the chosen name, adds an entry to the examples catalog, and copies
    ''' the template file alongside.
    ''' </summary>
    Public Sub SaveToMyExamples(ByVal sender As Object, ByVal e As EventArgs)
        Dim Attributes As Xml.XmlNode
        Dim objMyExampleFileNameForm As New frmFilenameForMyExample
        Dim objCrpt As New FusionCryptoLayer.FusionCryptography
        Dim xmlIDX As Xml.XmlDocument
        Dim filePath As String
        Dim objXMLSnippetDoc As Xml.XmlDocument
        Dim filename As String
        Dim xmlXHTMLIDX As Xml.XmlDocument
        Dim newFilepath As String
        Dim Catnode As Xml.XmlNode
        Dim newNode As Xml.XmlNode
        Dim xmlMyExamplesDoc As Xml.XmlDocument
        Dim templatedllname As String
        Dim XHTMLFile As String = String.Empty
        Try
            ' If the pack has no path, the template is looked up under Utils.mstrFlashPath.
            ' Otherwise it is taken from the pack's "Flash" subfolder.
            templatedllname = Utils.GetPackPath(musrInteraction.InteractionPack)
            If String.IsNullOrEmpty(templatedllname) Then
                templatedllname = Utils.mstrFlashPath & "\" & musrInteraction.InteractionCodebase
            Else
                templatedllname = templatedllname + "\Flash\" & musrInteraction.InteractionCodebase
            End If
            ' A missing template stops the whole operation before any dialog is shown or anything
            ' is written.
            If System.IO.File.Exists(templatedllname) = False Then
                MsgBox(My.Resources.Resource.SaveMyTemplateError, MsgBoxStyle.Information, Utils.GetString(101))
                Exit Sub
            End If
            xmlMyExamplesDoc = New Xml.XmlDocument
            xmlMyExamplesDoc.Load(Utils.mstrMyExampleXMLPath)

            filePath = Utils.mgstrActivityBuilderPath & "\" & "IDX"
            ' The name dialog is given the loaded catalog document, and Cancel leaves everything
            ' untouched.
            objMyExampleFileNameForm.mXMLDocumnet = xmlMyExamplesDoc
            If objMyExampleFileNameForm.ShowDialog() = DialogResult.Cancel Then
                objMyExampleFileNameForm = Nothing
                Exit Sub
            End If
            ' Example: name "Quiz1" yields "...\IDX\MyExamples\Quiz1\Quiz1.dll". The siblings
            ' become Quiz1.xml and, when the pack test passes, Quiz1_html.xml.
            newFilepath = Utils.AllUsersApplicationDataPath + "\" & Utils.INIManager.ApplicationName + "\Interactivities\" & "\IDX\MyExamples\" & objMyExampleFileNameForm.txtFilename.Text + "\" + objMyExampleFileNameForm.txtFilename.Text & ".dll"
            If VB.StrComp(musrInteraction.OutputType.ToUpper, "XML", CompareMethod.Text) = 0 Then
                xmlIDX = New Xml.XmlDocument
                xmlXHTMLIDX = New Xml.XmlDocument
            End If
            objXMLSnippetDoc = Utils.LoadXML(musrInteraction.InteractionXMLSource)
            ' The chosen example name is passed where the other save paths pass an empty string.
            UpdateInteractionInstanceXML(objXMLSnippetDoc, xmlXHTMLIDX, objMyExampleFileNameForm.txtFilename.Text, xmlIDX)

            If VB.StrComp(musrInteraction.OutputType.ToUpper, "XML", CompareMethod.Text) = 0 Then
                objCrpt.EncryptIDX(objXMLSnippetDoc.OuterXml, newFilepath)
                Dim indexPos As Integer = newFilepath.LastIndexOf(".")
                filename = newFilepath.Substring(0, indexPos) + ".xml"
                xmlIDX.Save(filename)
                musrInteraction.FindPackVersion()
                If ((musrInteraction.InteractionPack.ToString.ToLower = "raptivity games turbopack" Or musrInteraction.InteractionPack.ToString.ToLower = "raptivity 3d turbopack" Or musrInteraction.InteractionPack.ToString.ToLower = "raptivity standard pack 1" Or musrInteraction.InteractionPack.ToString.ToLower = "it pack") And musrInteraction.PackVersion >= "7.4") Or (musrInteraction.InteractionPack.ToString.ToLower().Equals(Utils.GetString("powerpackname").ToLower()) And musrInteraction.PackVersion >= "1.3") Then
                    XHTMLFile = newFilepath.Substring(0, indexPos) + "_html.xml"
                    xmlXHTMLIDX.Save(XHTMLFile)
                End If
            Else
                objXMLSnippetDoc.Save(newFilepath)
            End If
            'Collect data in Mydoc Example file 
            Catnode = xmlMyExamplesDoc.DocumentElement.SelectSingleNode("//Catagories").ChildNodes(0)
            newNode = xmlMyExamplesDoc.CreateNode(XmlNodeType.Element, "Interaction", "")
            Attributes = xmlMyExamplesDoc.CreateNode(XmlNodeType.Attribute, "name", "")
            Attributes.Value = objMyExampleFileNameForm.txtFilename.Text
            newNode.Attributes.SetNamedItem(Attributes)
            Attributes = xmlMyExamplesDoc.CreateNode(XmlNodeType.Attribute, "xmlFile", "")
            ' xmlFile is stored relative to the IDX folder and matches the folder and file name
            ' built into newFilepath.
            Attributes.Value = "MyExamples\" + objMyExampleFileNameForm.txtFilename.Text + "\" + objMyExampleFileNameForm.txtFilename.Text + ".dll"
            newNode.Attributes.SetNamedItem(Attributes)
            Attributes = xmlMyExamplesDoc.CreateNode(XmlNodeType.Attribute, "swf", "")
            Attributes.Value = musrInteraction.InteractionCodebase
            newNode.Attributes.SetNamedItem(Attributes)
            Attributes = xmlMyExamplesDoc.CreateNode(XmlNodeType.Attribute, "description", "")
            Attributes.Value = musrInteraction.InteractionHelp
            newNode.Attributes.SetNamedItem(Attributes)
            Attributes = xmlMyExamplesDoc.CreateNode(XmlNodeType.Attribute, "path", "")
            Attributes.Value = musrInteraction.Path
            newNode.Attributes.SetNamedItem(Attributes)
            Attributes = xmlMyExamplesDoc.CreateNode(XmlNodeType.Attribute, "width", "")
            Attributes.Value = musrInteraction.Width
            newNode.Attributes.SetNamedItem(Attributes)
            Attributes = xmlMyExamplesDoc.CreateNode(XmlNodeType.Attribute, "height", "")
            Attributes.Value = musrInteraction.Height
            newNode.Attributes.SetNamedItem(Attributes)
            Attributes = xmlMyExamplesDoc.CreateNode(XmlNodeType.Attribute, "originalname", "")
            Attributes.Value = musrInteraction.InteractionName
            newNode.Attributes.SetNamedItem(Attributes)
            Attributes = xmlMyExamplesDoc.CreateNode(XmlNodeType.Attribute, "categoryname", "")
            Attributes.Value = musrInteraction.InteractionCategory
            newNode.Attributes.SetNamedItem(Attributes)

            Attributes = xmlMyExamplesDoc.CreateNode(XmlNodeType.Attribute, "packname", "")
            Attributes.Value = musrInteraction.InteractionPack
            newNode.Attributes.SetNamedItem(Attributes)
            Catnode.AppendChild(newNode)


            ' The catalog is saved before the template copy, so the entry exists even if the copy
            ' below fails.
            xmlMyExamplesDoc.Save(Utils.mstrMyExampleXMLPath)
            xmlMyExamplesDoc.Load(Utils.mstrMyExampleXMLPath)

            Dim newtemplatepath As String = Utils.AllUsersApplicationDataPath + "\" & Utils.INIManager.ApplicationName + "\Interactivities\" & "\IDX\MyExamples\" & objMyExampleFileNameForm.txtFilename.Text + "\" + musrInteraction.InteractionCodebase
            ' File.Copy is called without overwrite, so an existing file at that path raises an
            ' exception. The Catch logs it, and the confirmation message is not shown.
            System.IO.File.Copy(templatedllname, newtemplatepath)
            MessageBox.Show(My.Resources.Resource.TemplateSaveMsg + objMyExampleFileNameForm.txtFilename.Text + My.Resources.Resource.TemplateSaveMsg1, Utils.INIManager.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            objMyExampleFileNameForm = Nothing
            xmlMyExamplesDoc = Nothing
        Catch ex As Exception
            xmlMyExamplesDoc = Nothing
            Utils.LogException(ex, "InteractionInterface.SaveToMyExamples")
        Finally
            If Not IsNothing(objCrpt) Then
                objCrpt = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes the temp preview files first and then performs the full save. The Boolean results of
    ''' both calls are discarded.
    ''' </summary>
    Public Sub SaveXMLEventHandlerForWizard(ByVal sender As Object, ByVal e As EventArgs)
        Try
            SaveXMLForPreview()
            Save()
        Catch ex As Exception
            Utils.LogException(ex, "InteractionInterface.SaveXMLEventHandlerForWizard")
        End Try
    End Sub

End Class
