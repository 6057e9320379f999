' Publishes the current interactivity and keeps the send-to path box in step with the chosen
' output. Tab selection and the tracking check box pick a folder name and pass it to
' SetPublishPath, which first reloads the interactivity folder through GetInteractivityPath and
' then rebuilds txtSendtopathDisplay with a suffix for AS2, AS3 or tracked HTML5 output.
' PublishSFO compares its own folder path with that text box, asks before overwriting an existing
' folder, and then calls SFOPublish on the engine. The folder browser pushes a chosen path into
' the option controls through reflection. _InteractivityInst, _PublishFolderName and the text box
' are the shared state these routines read and overwrite.
#Region "Imports"

Imports System.Xml
Imports FusionEncryptionLayer
Imports System.Runtime.InteropServices
Imports System.Collections.Generic

Imports System.Management
Imports REngine.Parsing
Imports System.IO
Imports System.Reflection
#End Region

Partial Public Class frmIntPublisher
   Inherits System.Windows.Forms.Form

#Region "Variable declarations"

#End Region


#Region "Object Publish Folder Routines"
   Private Sub PublishSFO()
      Dim strSFOpath As String = String.Empty
      Dim strFolderName As String = String.Empty
      Dim strInteractivityName As String
      Try

         ' The HTML5 choice from frmPublish takes precedence over the combo box; if the resulting
         ' name matches neither case below, PublishFolderName keeps the value it already had.
         If (frmPublish.HTML5Clicked) = True Then
            strFolderName = Utils.GetString("HTML5Publish")
         Else
            strFolderName = cmbPublishType.SelectedItem.ToString()
         End If

         ' Both sides are lowercased, so the resource strings match the selection regardless of
         ' case.
         Select Case strFolderName.ToLower()
            Case Utils.GetString("SFO_Publish").ToLower
               If rbtAS2Publish.Checked Then
                  ' The name starts with a backslash so it can be appended straight after
                  ' "\Publish" to form a path.
                  _InteractivityInst.PublishFolderName = "\" & Utils.GetString("SFO_Publish_Msg") & Utils.AS2AppendString
               ElseIf rbtAS3Publish.Checked Then
                  _InteractivityInst.PublishFolderName = "\" & Utils.GetString("SFO_Publish_Msg") & Utils.AS3AppendString
               Else
                  _InteractivityInst.PublishFolderName = "\" & Utils.GetString("SFO_Publish_Msg")
               End If
            Case Utils.GetString("Mobile_Publish").ToLower
               If rbtAS2Publish.Checked Then
                  _InteractivityInst.PublishFolderName = "\" & Utils.GetString("Mobile_Publish_Msg") & Utils.AS2AppendString
               ElseIf rbtAS3Publish.Checked Then
                  _InteractivityInst.PublishFolderName = "\" & Utils.GetString("Mobile_Publish_Msg") & Utils.AS3AppendString
               Else
                  _InteractivityInst.PublishFolderName = "\" & Utils.GetString("Mobile_Publish_Msg")
               End If
         End Select

         ' No separator is added here because PublishFolderName already begins with "\"; with
         ' folder path C:\Work\Demo and name "\X" this gives C:\Work\Demo\Publish\X.
         strSFOpath = _InteractivityInst.InteractivityFolderPath & "\Publish" & _InteractivityInst.PublishFolderName

         ' Equal (ignoring case) means the user kept the default location under the interactivity
         ' folder, so the existence check is made there.
         If strSFOpath.ToLower.Equals(txtSendtopathDisplay.Text.ToLower) Then
            If System.IO.Directory.Exists(_InteractivityInst.InteractivityFolderPath & "\Publish\" & _InteractivityInst.PublishFolderName) Then
               ' The leading backslash is removed so the overwrite prompt shows a plain folder
               ' name.
               strInteractivityName = _InteractivityInst.PublishFolderName.Replace("\", "")
               If MessageBox.Show(Utils.GetString("OverWrite_Message_PartI") & _
                                    (strInteractivityName) & Utils.GetString("OverWrite_Message_PartII"), _
                                     Utils.GetString("Everest"), MessageBoxButtons.YesNo, _
                                     MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                  ' Answering No stops here, before anything is written or the NFR prompt appears.
                  Exit Sub
               End If
            End If
         Else
            ' A custom send-to location was chosen, so the existing-folder check runs beneath that
            ' location instead.
            If System.IO.Directory.Exists(txtSendtopathDisplay.Text & "\Publish\" & _InteractivityInst.PublishFolderName) Then
               strInteractivityName = _InteractivityInst.PublishFolderName.Replace("\", "")
               If MessageBox.Show(Utils.GetString("OverWrite_Message_PartI") & _
               (strInteractivityName) & Utils.GetString("OverWrite_Message_PartII"), _
                Utils.GetString("Everest"), MessageBoxButtons.YesNo, _
                MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then

                  Exit Sub
               End If
            End If
            'Used to maintain path of selected Sendtopath location
            _InteractivityInst.PublishedOutput = txtSendtopathDisplay.Text & "\Publish\" & _InteractivityInst.PublishFolderName
         End If


         ' NFR interactivities need an extra Yes before publishing; No ends the routine without
         ' publishing.
         If _InteractivityInst.IsNFR Then
            If MsgBox(Utils.GetString("NFR_Publish"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Utils.INIManager.ApplicationName) = MsgBoxResult.Yes Then
               ' The engine's result is kept in lbPublishIM for use elsewhere in the form.
               lbPublishIM = _InteractivityInst.SFOPublish(Utils.INIManager.ApplicationName)
            Else
               Exit Sub
            End If
         Else
            lbPublishIM = _InteractivityInst.SFOPublish(Utils.INIManager.ApplicationName)
         End If


      Catch ex As Exception
         ' Any exception is logged and swallowed, so the caller gets no sign that publishing
         ' failed.
         Utils.LogException(ex, "frmIntPublisher.PublishSFO")

      End Try

   End Sub

   Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmdCancel.Click
      Try
         'Cancel button on Publish dialog box
         Me.Close()
         ' The preview window is closed as well; errors from closing it are ignored by the inner
         ' Try and never logged.
         If GlobalVars.frmPublishInst IsNot Nothing Then
            Try
               'Close browse window name Preview
               GlobalVars.frmPublishInst.Close()
            Catch ex As Exception

            End Try
         End If
      Catch ex As Exception
         Utils.LogException(ex, "frmIntPublisher.cmdCancel_Click")

      End Try
   End Sub
   Private Sub ShowPreview()
      Try
         ' Preview is delegated to the shared explorer view.
         GlobalVars.InteractivityExplorerViewInst.Preview()
      Catch ex As Exception
         Utils.LogException(ex, "frmIntPublisher.ShowPreview")
      End Try
   End Sub
#End Region

   Private Sub LoadAllLabelText()
      Dim ptPosition As System.Drawing.Point
      ptPosition = New System.Drawing.Point
      Try
         ' Resets the settings flag and clears the send-to path so it is rebuilt later.
         _SettingFlag = False
         txtSendtopathDisplay.Text = ""
         txtSendtopathDisplay.Text = ""
      Catch ex As Exception
         Utils.LogException(ex, "frmIntPublisher.LoadAllLabelText")
      End Try

   End Sub

   Private Function GetInteractivityPath() As String
      Dim strSelectedInteractivity As String
      Dim strSelectedInteractivityWorksapce As String
      Dim strFileName As String()
      Try
         ' The engine model is created once and reused by later calls; each call refreshes its INI
         ' manager and paths from the global interactivity.
         If _InteractivityInst Is Nothing Then
            _InteractivityInst = New REnginePublisher.InteractionModel()
         End If
         _InteractivityInst.SetINIManager(Utils.LicenseObject.INIManager)
         strSelectedInteractivity = GlobalVars.InteractivityInst.InteractivityPath
         _InteractivityInst.InteractivityPath = GlobalVars.InteractivityInst.InteractivityPath
         ' Splitting on backslash isolates the file name as the last element so its length can be
         ' cut off the full path.
         strFileName = strSelectedInteractivity.Split("\"c)
         ' Example: for C:\Work\Demo\Demo.int the last part is Demo.int (8 characters), leaving
         ' C:\Work\Demo\; a path with no backslash leaves an empty string, and the Remove that
         ' follows then throws and is logged.
         strSelectedInteractivityWorksapce = strSelectedInteractivity.Substring(0, strSelectedInteractivity.Length - strFileName(strFileName.Length - 1).Length)
         'Bug Id: #5179
         'Issue: Extra '\' is appeneded after publishing interaction
         'Date: 09 April 2009
         strSelectedInteractivityWorksapce = strSelectedInteractivityWorksapce.Remove(strSelectedInteractivityWorksapce.Length - 1, 1)
         ' This overwrites any folder set earlier, including one picked with the folder browser.
         _InteractivityInst.InteractivityFolderPath = strSelectedInteractivityWorksapce
      Catch ex As Exception
         Utils.LogException(ex, "frmIntPublisher.GetInteractivityPath")
      End Try
   End Function
   Private Function ReadManifestFile() As XmlNodeList
      Dim xmlDoc As XmlDocument
      Dim optionNodes As XmlNodeList
      Dim publishOptionsNode As XmlNode
      Dim strXmlData As String
      Dim strMFO As String
      Dim strSFO As String
      Dim strReturnMessage As String = String.Empty
      Try
         xmlDoc = New XmlDocument()
         _objEncDecLayer = New FusionCryptoLayer.FusionCryptography()
         ' The manifest is stored encrypted; it is decrypted to XML text before loading.
         strXmlData = _objEncDecLayer.DecryptCategories(strManifestPath & Utils.GetString("PublishManifestFile"))
         xmlDoc.LoadXml(strXmlData)
         ' The "//" query collects Option elements anywhere in the document, not just direct
         ' children.
         optionNodes = xmlDoc.DocumentElement.SelectNodes("//Option")
         publishOptionsNode = xmlDoc.DocumentElement.SelectSingleNode("//PublishOptions")
         ' A missing PublishOptions node or attribute raises an exception here, which is logged,
         ' and the function then returns Nothing.
         strSFO = publishOptionsNode.Attributes("SFO").Value
         strMFO = publishOptionsNode.Attributes("MFO").Value
         If strSFO.ToLower = "true" Then
         End If
         If strMFO.ToLower = "true" Then
         End If
         Return optionNodes
      Catch  ex As Exception
         Utils.LogException(ex, "frmIntPublisher.ReadManifestFile")
      End Try
   End Function

#Region "TabControl routines"
   Private Sub SetControlPositions()
      Try

      Catch ex As Exception

      End Try
   End Sub

   Private Sub TabSelected(ByVal sender As Object, ByVal e As TabControlEventArgs)
      Try
         ' The tracking tab is recognised either by its resource name or by the literal text
         ' "Tracking".
         If e.TabPage.Text = Utils.GetString("SCORMAICC_TabName") Or e.TabPage.Text.Equals("Tracking") Then
            txtSendtopathDisplay.Visible = True
            btnSelectSedtopath.Visible = True
            ' TinCan output gets its own folder; otherwise the SCORM 1.2 folder name is used.
            If IsTincanEnabled Then
               _PublishFolderName = Utils.GetString("Tincan_Publish")

            Else
               _PublishFolderName = Utils.GetString("SCORM1_2_Publish")
            End If
            ' Errors from the option controls are ignored so the publish path below is still
            ' updated.
            Try
               If ScormOptions Is Nothing = False Then

                  ' Only the first option control is adjusted, and only when it is the
                  ' ScormAiccWorker control.
                  If ScormOptions(0).Name.Equals("ScormAiccWorker") Then
                     If IsTincanEnabled Then
                        ScormOptions(0).rbtTincan.Enabled = True
                        ScormOptions(0).rbtTincan.Checked = True
                     Else
                        ScormOptions(0).rbtTincan.Enabled = False
                        ScormOptions(0).rbtScorm12.Checked = True
                     End If
                  End If
               End If
            Catch ex As Exception
            End Try
            SetPublishPath(sender, _PublishFolderName)

         ElseIf e.TabPage.Text = Utils.GetString("ScriptFlash_TabName") Then
            txtSendtopathDisplay.Visible = True
            btnSelectSedtopath.Visible = True
            _PublishFolderName = Utils.GetString("Tracking_HTML_Publish")
            SetPublishPath(sender, _PublishFolderName)

         ElseIf e.TabPage.Text = Utils.GetString("LMS_TabName") Then
            ' The LMS tab hides the path controls and leaves the current path and folder name
            ' untouched.
            txtSendtopathDisplay.Visible = False
            btnSelectSedtopath.Visible = False

         ElseIf e.TabPage.Text = Utils.GetString("BBLMS_TabName") Then
            txtSendtopathDisplay.Visible = True
            btnSelectSedtopath.Visible = True
            _PublishFolderName = Utils.GetString("LMS_Publish")
            SetPublishPath(sender, _PublishFolderName)
         Else
            txtSendtopathDisplay.Visible = True
            btnSelectSedtopath.Visible = True
         End If

      Catch ex As Exception
         Utils.LogException(ex, "frmIntPublisher.TabSelected")
      End Try
   End Sub
   Private Sub SetPublishPath(ByVal sender As Object, ByVal publishFolderName As String)
      Try
         'Added to clear the selected interactivity path 
         'and get the correct values from GetInteractivityPath() function
         GetInteractivityPath()

         If txtSendtopathDisplay.Text.EndsWith(Utils.AS2AppendString) _
         Or txtSendtopathDisplay.Text.EndsWith(Utils.AS3AppendString) _
         Or txtSendtopathDisplay.Text.EndsWith(Utils.Html5AppendString) Then
            ' Cuts the text at its last underscore to drop an existing suffix before one is added
            ' again.
            txtSendtopathDisplay.Text = txtSendtopathDisplay.Text.Substring(0, txtSendtopathDisplay.Text.LastIndexOf("_"))
         End If

         ' AS2 wins over AS3, and the HTML5 suffix is used only when HTML5 was chosen and tracking
         ' is checked; otherwise the path has no suffix.
         If rbtAS2Publish.Checked = True Then
            txtSendtopathDisplay.Text = (_InteractivityInst.InteractivityFolderPath & "\Publish\" & publishFolderName) & _
                                        Utils.AS2AppendString
         ElseIf rbtAS3Publish.Checked = True Then
            txtSendtopathDisplay.Text = (_InteractivityInst.InteractivityFolderPath & "\Publish\" & publishFolderName) & _
                                        Utils.AS3AppendString
         ElseIf frmPublish.HTML5Clicked = True And (chkTracking.Checked = True) Then
            txtSendtopathDisplay.Text = (_InteractivityInst.InteractivityFolderPath & "\Publish\" & publishFolderName) & _
                                        Utils.Html5AppendString
         Else
            txtSendtopathDisplay.Text = _InteractivityInst.InteractivityFolderPath & "\Publish\" & publishFolderName
         End If

      Catch ex As Exception
         Utils.LogException(ex, "frmIntPublisher.SetPublishPath")
      End Try
   End Sub

   Private Sub chkTracking_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTracking.CheckStateChanged
      Dim cmbIndex As String = String.Empty
      Dim myPropInfo As PropertyInfo
      Try

         ' Checking tracking switches to a TinCan or SCORM 1.2 folder and brings the option
         ' controls and the shared radio buttons in Utils into line.
         If chkTracking.Checked Then

            If IsTincanEnabled Then
               _PublishFolderName = Utils.GetString("Tincan_Publish")

            Else
               _PublishFolderName = Utils.GetString("SCORM1_2_Publish")
            End If

            lblTrackingTitle.Visible = False
            lblTackingData.Visible = True

            Try
                If ScormOptions Is Nothing = False Then

                    If ScormOptions(0).Name.Equals("ScormAiccWorker") Then
                        If IsTincanEnabled Then
                            ScormOptions(0).rbtTincan.Enabled = True
                            ScormOptions(0).rbtTincan.Checked = True
                            ' The shared radio buttons in Utils are set as well, so they agree
                            ' with the option control.
                            Utils.tincanRB.Checked = True
                            Utils.tincanRB.Enabled = True

                        Else
                            ScormOptions(0).rbtTincan.Enabled = False
                            ScormOptions(0).rbtScorm12.Checked = True
                            Utils.scorm12RB.Checked = True
                            Utils.tincanRB.Enabled = False
                        End If

                    End If
                End If
            Catch ex As Exception
            End Try


            SetPublishPath(sender, _PublishFolderName)
            Try
               If chkTracking.Checked Then
                  myPropInfo = Nothing
                  ' usertype and ScormOptions are read with the same index; each of the first
                  ' nodecnt controls receives the AS3 choice through reflection, and a missing
                  ' property throws, which is silently ignored and ends the loop.
                  For k = 0 To nodecnt - 1
                     myPropInfo = usertype(k).GetProperty("IsPublishAsAS3")
                     myPropInfo.SetValue(ScormOptions(k), rbtAS3Publish.Checked, Nothing)
                  Next
               End If
            Catch ex As Exception
            End Try

         Else
            ' Unchecking returns to the first tab, disables the tab control and falls back to the
            ' plain publish folder.
            tabcntrl.SelectedIndex = 0
            tabcntrl.Enabled = False
            cmdPublish.Visible = True
            lblTrackingTitle.Visible = False
            lblTackingData.Visible = False

            If (frmPublish.HTML5Clicked = True) Then
               _PublishFolderName = Utils.GetString("HTML5PublishFolder")
            Else
               ' If the combo selection matches no case, _PublishFolderName keeps its previous
               ' value.
               cmbIndex = cmbPublishType.SelectedItem.ToString
               Select Case cmbIndex.ToLower
                  Case Utils.GetString("SFO_Publish").ToLower
                     _PublishFolderName = Utils.GetString("SFO_Publish_Msg")
                  Case Utils.GetString("MFO_Publish").ToLower
                     _PublishFolderName = Utils.GetString("MFO_Publish_Msg")
                  Case Utils.GetString("Mobile_Publish").ToLower
                     _PublishFolderName = Utils.GetString("Mobile_Publish_Msg")
               End Select
            End If
            SetPublishPath(sender, _PublishFolderName)
         End If
      Catch ex As Exception
         Utils.LogException(ex, "frmIntPublisher.chkTracking_CheckStateChanged")
      End Try
   End Sub
#End Region

   Private Sub btnSelectSedtopath_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelectSedtopath.Click

      'Selecting SendTopath button
      Dim intTabIndex As Integer
      Dim myPropInfo As PropertyInfo
      Dim fileDialog As FolderBrowserDialog
      Try
         fileDialog = New FolderBrowserDialog()
         fileDialog.Description = Utils.GetString("SelectPath")
         ''Get SendToPath
         If fileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The chosen folder replaces both the displayed path and the model's folder path.
            txtSendtopathDisplay.Text = fileDialog.SelectedPath
            _InteractivityInst.InteractivityFolderPath = txtSendtopathDisplay.Text

            ' Every tab index must have matching entries in usertype and ScormOptions; otherwise
            ' the exception ends the loop and is logged.
            For intTabIndex = 0 To tabcntrl.TabCount - 1
               myPropInfo = usertype(intTabIndex).GetProperty("PublishPath")
               myPropInfo.SetValue(ScormOptions(intTabIndex), (txtSendtopathDisplay.Text), Nothing)
            Next

         End If
      Catch ex As Exception
         Utils.LogException(ex, "frmIntPublisher.btnSelectSedtopath_Click")
      Finally
         fileDialog = Nothing
      End Try
   End Sub

   Private Sub PublishHTMLFile()
      Dim strAssetsPath As String = String.Empty
      Dim strPublishHTML As String = String.Empty
      Dim objFile As Object
      Dim oFso As Object
      Dim strPublishFolderPath As String
      Try
         ' A case-insensitive match means the text box already holds the full default publish
         ' folder, so it is used as it is; otherwise Publish plus the folder name is appended to
         ' it.
         If StrComp(_InteractivityInst.InteractivityFolderPath & "\Publish" & _InteractivityInst.PublishFolderName, txtSendtopathDisplay.Text, vbTextCompare) = 0 Then
            strPublishFolderPath = txtSendtopathDisplay.Text
         Else
            strPublishFolderPath = txtSendtopathDisplay.Text & "\Publish" & _
                                                      _InteractivityInst.PublishFolderName
         End If
         ' FileSystemObject is created late-bound through COM; if it is unavailable, nothing is
         ' written.
         oFso = CreateObject("Scripting.FileSystemObject")
         If oFso Is Nothing Then
            Exit Sub
         End If

         ' The two True arguments overwrite any existing file and write it as Unicode, named after
         ' the interactivity.
         objFile = oFso.CreateTextFile(strPublishFolderPath & "\" & _InteractivityInst.InteractivityName & ".html", True, True)
         If objFile Is Nothing Then
            Exit Sub
         End If
         ''In this function just one file is publish other files also publish while 
         ''copying the folder itself
         strPublishHTML = GetHTMLCode(_InteractivityInst.AssetsFolderName, "", False)
         objFile.WriteLine(strPublishHTML)
         objFile.Close()
      Catch ex As Exception
         Utils.LogException(ex, "PublishHTMLFile")
      End Try
   End Sub
End Class
