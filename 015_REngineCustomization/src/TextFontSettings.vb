''' <summary>
''' Shows a dialog where the user picks fonts and colors for three text categories (title,
''' instruction and other) and an optional background image, and writes these to the application's
''' configuration file. On load, LoadDetails fills the font combos from the installed font families
''' and a comma-separated size list. LoadDetailsForGlobalSettings then reads the stored settings
''' into frmInteractionEditor.GlobalFontObjects and spreads each category's record across its
''' combos, checkboxes and sample label. On OK, CreateObjectsForGlobalSettings writes the three
''' categories and the background entry, copies the chosen image to a fixed Background.jpg, and
''' reloads GlobalFontObjects. TextFontName and TextFontSize return either the Other font or the
''' system default font to the caller. Shared globals such as gbBGImageName, gbSetBGImage and
''' SetBGImage carry state between the browse, checkbox and save steps.
''' </summary>
Public Class TextFontSettings

#Region " Class variables"

    ''' <summary>
    ''' Prefix for the method names passed to LogException, so logged failures can be traced to this
    ''' form.
    ''' </summary>
    Const CLASSNAME As String = "TextFontSettings"
    Private _FontName As String
    ''' <summary>
    ''' Font size is kept as text because it is copied straight from combo items and written back to
    ''' the settings file as a string.
    ''' </summary>
    Private _Fontsize As String
    ''' <summary>
    ''' Drag state shared by the three mouse handlers at the end of the class: set on MouseDown,
    ''' read on MouseMove, cleared on MouseUp.
    ''' </summary>
    Private _mouseDown As Boolean = False
    ''' <summary>
    ''' Horizontal offset in screen pixels between the cursor and the form's left edge, captured at
    ''' MouseDown so the form keeps the same grip point while dragged.
    ''' </summary>
    Private _xDifference As Integer
    Private _yDifference As Integer
    ''' <summary>
    ''' Despite its name, this holds an HTML color string produced by ColorTranslator.ToHtml, not a
    ''' font name.
    ''' </summary>
    Private lsTempFontName As String = String.Empty
    ''' <summary>
    ''' Last color decoded from an HTML string, either from a color dialog pick or from a stored
    ''' settings record.
    ''' </summary>
    Private lsTempColor As Color

#End Region

#Region " Properties"

    ''' <summary>
    ''' Font family name handed back to the caller; OK fills it from the Other combo or the system
    ''' default font, and Cancel clears it to an empty string.
    ''' </summary>
    Public Property TextFontName() As String
        Get
            Return _FontName
        End Get
        Set(ByVal Value As String)
            _FontName = Value
        End Set
    End Property

    ''' <summary>
    ''' Font size as text, paired with TextFontName; when the system default font is used it holds
    ''' that font's Single size converted to a string.
    ''' </summary>
    Public Property TextFontSize() As String
        Get
            Return _Fontsize
        End Get
        Set(ByVal Value As String)
            _Fontsize = Value
        End Set
    End Property
#End Region

#Region " events"
    Public Sub New()
        Try
            InitializeComponent()
            Dim strAppFileName, strAppPath As String

            ' The window icon file is expected in the install folder and named after the
            ' application, so AppName "X" loads "X.ico"; if the file is missing, the error is
            ' logged and the form keeps its default icon.
            With LicenseObject
                strAppPath = .ApplicationInstalledPath
                strAppFileName = .AppName + ".ico"
            End With
            Me.Icon = New Icon(System.IO.Path.Combine(strAppPath, strAppFileName))
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".New")
        End Try
    End Sub

    Private Sub TextFontSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Theme colors come from resource strings as HTML color text and are decoded with
        ' ColorTranslator.FromHtml before anything is applied.
        Dim bgColor, btnColor, titleColor, gbtnColor, btnMouseOvrColor As Color
        bgColor = ColorTranslator.FromHtml(GetString("FormBackColor"))
        btnColor = ColorTranslator.FromHtml(GetString("FormButtonColor"))
        titleColor = ColorTranslator.FromHtml(GetString("FormTitleColor"))
        gbtnColor = ColorTranslator.FromHtml(GetString("FormGreyButtonColor"))
        btnMouseOvrColor = ColorTranslator.FromHtml(GetString("FormButtonMouseOverColor"))
        Try
            Me.BackColor = bgColor
            Me.btnHelp.BackColor = btnColor
            Me.btnCancel.BackColor = btnColor
            Me.btnOK.BackColor = btnColor
            ' The OK, Cancel and Help buttons share one color for both hover and press, so there
            ' is no separate pressed shade.
            Me.btnOK.FlatAppearance.MouseDownBackColor = btnMouseOvrColor
            Me.btnOK.FlatAppearance.MouseOverBackColor = btnMouseOvrColor
            Me.btnCancel.FlatAppearance.MouseDownBackColor = btnMouseOvrColor
            Me.btnCancel.FlatAppearance.MouseOverBackColor = btnMouseOvrColor
            Me.btnHelp.FlatAppearance.MouseDownBackColor = btnMouseOvrColor
            Me.btnHelp.FlatAppearance.MouseOverBackColor = btnMouseOvrColor
            Me.pnlTitle.BackColor = titleColor
            Me.pnlTitle.BackgroundImage = My.Resources.Resource.publish_screen_topbar
            Me.btnSelectTitleColor.BackColor = gbtnColor
            Me.btnSelectInstrColor.BackColor = gbtnColor
            Me.btnSelectOtherColor.BackColor = gbtnColor
            Me.btnSelectTitleColor.BackgroundImage = My.Resources.Resource.Final_Button_gradient
            Me.btnSelectInstrColor.BackgroundImage = My.Resources.Resource.Final_Button_gradient
            Me.btnSelectOtherColor.BackgroundImage = My.Resources.Resource.Final_Button_gradient
            Me.btnSelectOtherColor.BackgroundImageLayout = ImageLayout.Stretch
            Me.btnSelectTitleColor.BackgroundImageLayout = ImageLayout.Stretch
            Me.btnSelectInstrColor.BackgroundImageLayout = ImageLayout.Stretch
            Me.pnlTabContainer.BackColor = Color.White
            Me.btnHelp.BackgroundImage = My.Resources.Resource.Final_Button_gradient
            Me.btnOK.BackgroundImage = My.Resources.Resource.Final_Button_gradient
            Me.btnHelp.BackgroundImageLayout = ImageLayout.Stretch
            Me.btnOK.BackgroundImageLayout = ImageLayout.Stretch
            Me.btnCancel.BackgroundImage = My.Resources.Resource.Final_Button_gradient
            Me.btnCancel.BackgroundImageLayout = ImageLayout.Stretch
            ' Items are cleared before LoadDetails adds them again, so opening the form again does
            ' not duplicate entries in these two combos.
            cboFontName.Items.Clear()
            cboFontSize.Items.Clear()
            LoadDetails()
            ' The help file path is built from the install folder plus a Help subfolder; the F1
            ' key handler and the Help button both use this namespace.
            hlpTextFontSetting.HelpNamespace = INIManager.ApplicationInstallPath & "\Help\" & gsHelpFileName
            hlpTextFontSetting.SetHelpKeyword(Me, "Text Font Settings.htm")
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".TextFontSettings_Load")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Returning Cancel with both properties emptied lets a caller that reads them see that
            ' no font was chosen.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.TextFontName = ""
            Me.TextFontSize = ""
            sender.focus()
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".btnCancel_Click")
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' StrComp returns 0 when the strings match and -1 or 1 when they differ, and a nonzero
            ' value converts to True, so this branch runs only when the trimmed selection is not
            ' empty.
            If (StrComp((Trim(cboFontName.SelectedItem)), "")) Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.TextFontName = cboFontName.SelectedItem
                Me.TextFontSize = cboFontSize.SelectedItem
                sender.focus()
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".btnOk_Click")
        End Try
    End Sub
    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            hlpTextFontSetting.SetHelpKeyword(Me, "Text Font Settings.htm")
            ' Opens the "Text Font Settings.htm" topic of the compiled help file set on the
            ' provider during Load.
            Windows.Forms.Help.ShowHelp(Me, hlpTextFontSetting.HelpNamespace, HelpNavigator.Topic, "Text Font Settings.htm")
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".btnHelp_Click")
        End Try
    End Sub
    Private Sub TextFontSettings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' F1 opens the "Text Font Settings.htm" topic, while the Help button below opens
            ' "GlobalSettings.htm".
            If e.KeyValue = Keys.F1 Then
                hlpTextFontSetting.SetHelpKeyword(Me, "Text Font Settings.htm")
                Windows.Forms.Help.ShowHelp(Me, hlpTextFontSetting.HelpNamespace, HelpNavigator.Topic, "Text Font Settings.htm")
            End If

            ' Escape closes the form without running the OK logic, so nothing is written to the
            ' settings file.
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If

        Catch ex As Exception
            LogException(ex, CLASSNAME + ".TextFontSettings_KeyDown")
        End Try

    End Sub

    Private Sub btnHelp_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Try
            hlpTextFontSetting.SetHelpKeyword(Me, "GlobalSettings.htm")
            Windows.Forms.Help.ShowHelp(Me, hlpTextFontSetting.HelpNamespace, HelpNavigator.Topic, "GlobalSettings.htm")
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".btnHelp_Click_1")
        End Try
    End Sub

    ''' <summary>
    ''' Wired to the Cancel button: it returns Cancel and empties both font properties, and it does
    ''' not touch the settings file or the background globals.
    ''' </summary>
    Private Sub btnCancel_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.TextFontName = ""
            Me.TextFontSize = ""
            sender.focus()
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".btnCancel_Click_1")
        End Try
    End Sub

    ''' <summary>
    ''' Wired to the OK button. It sets the returned font, checks that a background image exists
    ''' when one is requested, then saves all settings and shows the confirmation dialog.
    ''' bCanContinue stops the save when that check fails.
    ''' </summary>
    Private Sub btnOk_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim bCanContinue As Boolean = True
        Dim frmSaveComplete As TextFontSettingsMsgBox
        Try
            ' With Other unchecked, the returned font is the system default instead; for example,
            ' if that font were 8.25 pt, TextFontSize would become "8.25".
            If chkOther.Checked Then
                ' The same StrComp test as in btnOk_Click: the properties change only when the
                ' Other font name is not empty, otherwise they keep their earlier values.
                If (StrComp((Trim(cboOtherFontName.SelectedItem)), "")) Then
                    Me.TextFontName = cboOtherFontName.SelectedItem
                    Me.TextFontSize = cboOtherFontSize.SelectedItem
                End If
            Else
                Me.TextFontName = SystemFonts.DefaultFont.Name
                Me.TextFontSize = SystemFonts.DefaultFont.Size
            End If
            If chkSetBG.Checked Then
                ' An empty gbBGImageName means neither browsing nor the stored settings supplied
                ' an image, so the save is refused.
                If gbBGImageName = "" Then
                    gbSetBGImage = False
                    Windows.Forms.MessageBox.Show(GetString("Provide_Image"), _
                                                  GetString("Everest"), _
                                                  Windows.Forms.MessageBoxButtons.OK, _
                                                  Windows.Forms.MessageBoxIcon.Exclamation)
                    ' Setting DialogResult to None keeps the modal form open so the user can
                    ' browse for an image and press OK again.
                    Me.DialogResult = Windows.Forms.DialogResult.None
                    bCanContinue = False
                Else
                    SetBGImage = gbSetBGImage
                End If
            End If
            If bCanContinue Then
                ' Settings are written before DialogResult is set, and assigning OK closes the
                ' modal form once this handler returns, after the confirmation box is dismissed.
                CreateObjectsForGlobalSettings()
                Me.DialogResult = Windows.Forms.DialogResult.OK
                frmSaveComplete = New TextFontSettingsMsgBox
                frmSaveComplete.ShowDialog()
            End If
            sender.focus()
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".btnOk_Click1")
        End Try
    End Sub
#End Region

#Region " public methods"
    ''' <summary>
    ''' Fills the default font name and size combos, preselects the caller's TextFontName and
    ''' TextFontSize, then loads the per-category global settings. Any exception is logged and the
    ''' remaining steps are skipped.
    ''' </summary>
    Public Function LoadDetails()
        ' Load combo boxes on the form and other specified parameters.
        Dim Families() As FontFamily
        Dim i As Integer
        Dim sFontSize As String
        Dim arrFSize As String()
        Dim index As Integer
        Dim lenArr As Integer
        Try
            Families = FontFamily.Families
            For i = 0 To Families.Length - 1
                Dim Family As FontFamily
                Family = Families(i)
                ' Families without a regular style are left out, because a regular Font cannot be
                ' created for them.
                If Family.IsStyleAvailable(FontStyle.Regular) Then
                    cboFontName.Items.Add(Family.Name)
                End If
            Next
            sFontSize = GetString("Font_Size")
            arrFSize = Split(sFontSize, ",")
            ' The loop stops at UBound minus one, so the last comma-separated piece is never
            ' added; for example "8,10,12," splits into four pieces (the last one empty) and only
            ' 8, 10 and 12 are added.
            lenArr = UBound(arrFSize)
            For index = 0 To lenArr - 1
                cboFontSize.Items.Add(arrFSize(index))
            Next

            If Not IsNothing(cboFontName) Then
                If IsNothing(Me.TextFontName) = False Then
                    ' IndexOf returns -1 for a name not in the list; -1 still passes the test
                    ' below, and SelectedIndex -1 leaves the combo with no selection.
                    i = cboFontName.Items.IndexOf(Me.TextFontName)
                    If i <= cboFontName.Items.Count Then
                        cboFontName.SelectedIndex = i
                    Else
                        cboFontName.SelectedIndex = 0
                    End If
                Else
                    If cboFontName.Items.Count > 0 Then
                        cboFontName.SelectedIndex = 0
                    End If
                End If
            End If
            If Not IsNothing(cboFontSize) Then
                ' TextFontSize stays Nothing unless the caller set it before the form loaded, in
                ' which case the first size is selected instead.
                If IsNothing(Me.TextFontSize) = False Then
                    index = cboFontSize.Items.IndexOf(Me.TextFontSize)
                    If index <= cboFontSize.Items.Count Then
                        cboFontSize.SelectedIndex = index
                    Else
                        cboFontSize.SelectedIndex = 0
                    End If
                Else
                    If cboFontSize.Items.Count > 0 Then
                        cboFontSize.SelectedIndex = 0
                    End If
                End If
            End If

            ' Runs after the default combos are filled so that both sets of combos come from the
            ' same font and size lists.
            LoadDetailsForGlobalSettings()

        Catch ex As Exception
            LogException(ex, CLASSNAME + ".LoadDetails")
        End Try
    End Function
#End Region

#Region " private methods"
    ''' <summary>
    ''' Writes the Title, Instruction and Other records and the BGImage entry to the configuration
    ''' file under the install folder. It copies a newly chosen background to the fixed data-folder
    ''' path and reloads GlobalFontObjects so the editor sees the new values. Errors are logged, and
    ''' any records already written stay written.
    ''' </summary>
    Private Function CreateObjectsForGlobalSettings()
        Dim strGlobalSettingsFilePath As String = String.Empty
        Dim sFontName As String = ""
        Dim iFontSize As String = ""
        Dim strFontApplyFlag As String = ""
        Dim strColorLocation As String = ""
        Dim strColorApplyFlag As String = ""
        Dim iLoopCount As Integer
        Dim bFileCopied As Boolean
        Dim sFilePath As String
        Try
            strGlobalSettingsFilePath = INIManager.ApplicationInstallPath + "\" + INIManager.ConfigFileName
            ' A category whose font box is unchecked is written with an empty name and size and
            ' the flag "false", so later loads disable its combos.
            If chkTitle.Checked Then
                sFontName = cboTitleFontName.Text
                iFontSize = cboTitleFontSize.Text
                strFontApplyFlag = "true"
            Else
                sFontName = ""
                iFontSize = ""
                strFontApplyFlag = "false"
            End If
            If chkTitleColor.Checked Then
                ' The sample label's BackColor is the color the user picked, and ToHtml turns it
                ' into text such as "#FF0000", which FromHtml reads back in
                ' LoadFontDetailsForForm.
                lsTempFontName = System.Drawing.ColorTranslator.ToHtml(lbltitleSampleColor.BackColor)
                strColorLocation = lsTempFontName
                strColorApplyFlag = "true"
            Else
                strColorLocation = ""
                strColorApplyFlag = "false"
            End If
            ' The argument order is name, size, file, entry type, font flag, color, color flag;
            ' LoadFontDetailsForForm reads the stored record back as fields 0 to 4 in the matching
            ' order.
            SetGlobalSettingsToFile("Title", sFontName, iFontSize, strGlobalSettingsFilePath, "font", strFontApplyFlag, strColorLocation, strColorApplyFlag)

            If chkInstruction.Checked Then
                sFontName = cboInstrFontName.Text
                iFontSize = cboInstrFontSize.Text
                strFontApplyFlag = "true"
            Else
                sFontName = ""
                iFontSize = ""
                strFontApplyFlag = "false"
            End If
            If chkInstrColor.Checked Then
                lsTempFontName = System.Drawing.ColorTranslator.ToHtml(lblInstrSampleColor.BackColor)
                strColorLocation = lsTempFontName
                strColorApplyFlag = "true"
            Else
                strColorLocation = ""
                strColorApplyFlag = "false"
            End If
            SetGlobalSettingsToFile("Instruction", sFontName, iFontSize, strGlobalSettingsFilePath, "font", strFontApplyFlag, strColorLocation, strColorApplyFlag)

            If chkOther.Checked Then
                sFontName = cboOtherFontName.Text
                iFontSize = cboOtherFontSize.Text
                strFontApplyFlag = "true"
            Else
                sFontName = ""
                iFontSize = ""
                strFontApplyFlag = "false"
            End If
            If chkOtherColor.Checked Then
                lsTempFontName = System.Drawing.ColorTranslator.ToHtml(lblOtherSampleColor.BackColor)
                strColorLocation = lsTempFontName
                strColorApplyFlag = "true"
            Else
                strColorLocation = ""
                strColorApplyFlag = "false"
            End If
            SetGlobalSettingsToFile("Other", sFontName, iFontSize, strGlobalSettingsFilePath, "font", strFontApplyFlag, strColorLocation, strColorApplyFlag)

            If chkSetBG.Checked Then
                ' The stored background always uses the name Background.jpg, whatever the format
                ' of the chosen file.
                sFilePath = AllUsersApplicationDataPath + "\" + INIManager.ApplicationName + "\" + "Background.jpg"
                ' The entry records only the fixed file name and the "true" flag; the image itself
                ' reaches that path through the copy below.
                SetGlobalSettingsToFile("BGImage", "Background.jpg", "true", strGlobalSettingsFilePath, "image", "", "", "")

                ' The comparison ignores case because LoadBGImageDetails stores the path with a
                ' lower-case "background.jpg"; when the stored image is still selected, the two
                ' paths match and the file is not copied onto itself.
                If Not gbBGImageName.ToLower.Equals(sFilePath.ToLower) Then
                    ' Collecting garbage and pumping messages gives unreferenced objects, such as
                    ' images that may still hold the target file open, a chance to be released
                    ' before the delete and copy.
                    GC.Collect()
                    System.Windows.Forms.Application.DoEvents()
                    iLoopCount = 0
                    bFileCopied = False
                    ' The copy is retried while the file stays locked; iLoopCount exceeds 10 after
                    ' the eleventh failure, so there are at most eleven attempts, and then the
                    ' loop gives up without reporting an error.
                    While Not bFileCopied
                        Try
                            ' File.Copy without overwrite throws if the target exists, so any
                            ' existing Background.jpg is deleted first.
                            If IO.File.Exists(sFilePath) And gbBGImageName IsNot Nothing Then
                                IO.File.Delete(sFilePath)
                            End If
                            IO.File.Copy(gbBGImageName, sFilePath)
                            bFileCopied = True
                        Catch ex As Exception
                            bFileCopied = False
                            iLoopCount += 1
                        End Try
                        If iLoopCount > 10 Then Exit While
                    End While
                End If

            Else

                ' Unchecking the background writes "false" but leaves any existing Background.jpg
                ' on disk.
                SetGlobalSettingsToFile("BGImage", "Background.jpg", "false", strGlobalSettingsFilePath, "image", "", "", "")
            End If

            ' need to load global settings variables again with changed data.
            GetGlobalSettingsFromFile(frmInteractionEditor.GlobalFontObjects, strGlobalSettingsFilePath)
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".CreateObjectsForGlobalSettings")
        End Try
    End Function

    ''' <summary>
    ''' Fills the three category combo pairs with the same fonts and sizes as LoadDetails, loads the
    ''' stored settings, and passes each category's comma-separated record to
    ''' LoadFontDetailsForForm. It then syncs the returned font and the background controls.
    ''' </summary>
    Private Function LoadDetailsForGlobalSettings()
        Dim Families() As FontFamily
        Dim i As Integer
        Dim sFontSize As String
        Dim arrFSize As String()
        Dim index As Integer
        Dim lenArr As Integer
        Dim sFontDetails As String = String.Empty
        Dim strGlobalSettingsFilePath As String
        Dim strCompareToFontColor As String = "NA"
        Try
            Families = FontFamily.Families
            For i = 0 To Families.Length - 1
                Dim Family As FontFamily
                Family = Families(i)
                If Family.IsStyleAvailable(FontStyle.Regular) Then
                    cboTitleFontName.Items.Add(Family.Name)
                    cboInstrFontName.Items.Add(Family.Name)
                    cboOtherFontName.Items.Add(Family.Name)
                End If
            Next
            sFontSize = GetString("Font_Size")
            arrFSize = Split(sFontSize, ",")
            lenArr = UBound(arrFSize)
            ' Uses the same UBound minus one bound as LoadDetails, so all six size combos hold the
            ' same items.
            For index = 0 To lenArr - 1
                cboTitleFontSize.Items.Add(arrFSize(index))
                cboInstrFontSize.Items.Add(arrFSize(index))
                cboOtherFontSize.Items.Add(arrFSize(index))
            Next

            strGlobalSettingsFilePath = INIManager.ApplicationInstallPath + "\" + INIManager.ConfigFileName
            ' The settings file is read again here, so the form shows what is on disk rather than
            ' any unsaved values held in memory.
            GetGlobalSettingsFromFile(frmInteractionEditor.GlobalFontObjects, strGlobalSettingsFilePath)

            'Load Title, Instruction and other - fontname, fontsize and font color variable details if flag is on
            sFontDetails = frmInteractionEditor.GlobalFontObjects("Title")
            LoadFontDetailsForForm(cboTitleFontName, cboTitleFontSize, sFontDetails, chkTitle, chkTitleColor, lbltitleSampleColor, btnSelectTitleColor)

            sFontDetails = frmInteractionEditor.GlobalFontObjects("Instruction")
            LoadFontDetailsForForm(cboInstrFontName, cboInstrFontSize, sFontDetails, chkInstruction, chkInstrColor, lblInstrSampleColor, btnSelectInstrColor)

            sFontDetails = frmInteractionEditor.GlobalFontObjects("Other")
            LoadFontDetailsForForm(cboOtherFontName, cboOtherFontSize, sFontDetails, chkOther, chkOtherColor, lblOtherSampleColor, btnSelectOtherColor)

            If chkOther.Checked = True Then
                ' SelectedText is the highlighted portion of the combo's edit text, not the
                ' selected item, so these values depend on what text is highlighted at this point.
                Me.TextFontName = cboOtherFontName.SelectedText
                Me.TextFontSize = cboOtherFontSize.SelectedText
            End If

            ' Runs last, after gbSetBGImage has been filled by GetGlobalSettingsFromFile, which
            ' LoadBGImageDetails then uses to decide whether a background is active.
            LoadBGImageDetails(picBGPreview, gbSetBGImage)

        Catch ex As Exception
            LogException(ex, CLASSNAME + ".LoadDetailsForGlobalSettings")
        End Try

    End Function

    ''' <summary>
    ''' When the background flag is on, this loads the stored Background.jpg into the preview,
    ''' enables the background group and points gbBGImageName at that file; when it is off, it
    ''' disables the group and clears gbBGImageName. Setting chkSetBG.Checked also fires
    ''' chkSetBG_CheckedChanged, which updates the same globals.
    ''' </summary>
    Private Function LoadBGImageDetails(ByRef prmlBGName As PictureBox, ByRef prmbBGSettings As Boolean)
        Try
            If prmbBGSettings Then
                If System.IO.File.Exists(AllUsersApplicationDataPath + "\" + INIManager.ApplicationName + "\" + "Background.jpg") Then
                    Dim strfilepath As String
                    strfilepath = AllUsersApplicationDataPath + "\" + INIManager.ApplicationName + "\" + "Background.jpg"
                    ' Image.FromFile keeps the file locked until the image is disposed, so the old
                    ' preview is released before it is replaced.
                    If picBGPreview.Image IsNot Nothing Then
                        picBGPreview.Image.Dispose()
                        picBGPreview.Image = Nothing
                    End If
                    ' Image.FromFile reads no backslash path under Mono, so the separators are the platform's.
                    picBGPreview.Image = System.Drawing.Image.FromFile(strfilepath.Replace("\"c, IO.Path.DirectorySeparatorChar))
                End If
                grpBGSettings.Enabled = True
                chkSetBG.Checked = True
                ' This is set even when the file is missing, so a later OK with the box still
                ' checked treats this path as the chosen image.
                gbBGImageName = AllUsersApplicationDataPath + "\" + INIManager.ApplicationName + "\" + "background.jpg"
            Else
                grpBGSettings.Enabled = False
                chkSetBG.Checked = False
                gbBGImageName = ""
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".LoadBGImageDetails")
        End Try
    End Function

    ''' <summary>
    ''' Takes a record of the form "name,size,fontFlag,color,colorFlag" and applies it to one
    ''' category's controls; for example "Arial,12,true,#FF0000,false" selects Arial and 12, enables
    ''' the font combos, and leaves the color box unchecked. A record with fewer than five fields
    ''' throws when the code reads the missing field; the error is logged, and any controls set
    ''' before that point keep their new values.
    ''' </summary>
    Private Function LoadFontDetailsForForm( _
        ByRef prmcbFontName As Windows.Forms.ComboBox, _
        ByRef prmcbFontSize As Windows.Forms.ComboBox, _
        ByRef prmsFontDetails As String, _
        ByRef prmchkApplyFont As Windows.Forms.CheckBox, _
        ByRef prmchkApplyColor As Windows.Forms.CheckBox, _
        ByRef prmlblColor As Windows.Forms.Label, _
        ByRef prmbtnSelectcolor As Windows.Forms.Button)
        Dim idxtemp As Integer
        Dim tempcFontDetails() As String
        Try
            'Load font details for required variable and controls
            tempcFontDetails = prmsFontDetails.Split(",")
            If Not IsNothing(prmcbFontName) Then
                If IsNothing(tempcFontDetails(0)) = False Then
                    idxtemp = prmcbFontName.Items.IndexOf(tempcFontDetails(0))
                    If idxtemp <= cboTitleFontName.Items.Count Then
                        prmcbFontName.SelectedIndex = idxtemp
                    Else
                        prmcbFontName.SelectedIndex = 0
                    End If
                Else
                    If prmcbFontName.Items.Count > 0 Then
                        prmcbFontName.SelectedIndex = 0
                    End If
                End If
            End If

            If Not IsNothing(prmcbFontSize) Then
                If IsNothing(tempcFontDetails(1)) = False Then
                    idxtemp = prmcbFontSize.Items.IndexOf(tempcFontDetails(1))
                    If idxtemp <= prmcbFontSize.Items.Count Then
                        prmcbFontSize.SelectedIndex = idxtemp
                    Else
                        prmcbFontSize.SelectedIndex = 0
                    End If
                Else
                    If prmcbFontSize.Items.Count > 0 Then
                        prmcbFontSize.SelectedIndex = 0
                    End If
                End If
            End If

            ' Any value other than "true" (ignoring case) unchecks the box and disables both
            ' combos.
            If tempcFontDetails(2).ToLower.Equals("true") Then
                prmchkApplyFont.Checked = True
                prmcbFontName.Enabled = True
                prmcbFontSize.Enabled = True
            Else
                prmchkApplyFont.Checked = False
                prmcbFontName.Enabled = False
                prmcbFontSize.Enabled = False
            End If

            ' The stored color is decoded only when its flag is true; otherwise the label keeps
            ' its designer color, which is what gets saved if the box is checked later without
            ' picking a color.
            If tempcFontDetails(4).ToLower.Equals("true") Then
                lsTempColor = System.Drawing.ColorTranslator.FromHtml(tempcFontDetails(3))
                prmlblColor.BackColor = lsTempColor
                prmchkApplyColor.Checked = True
                prmbtnSelectcolor.Enabled = True
            Else
                prmchkApplyColor.Checked = False
                prmbtnSelectcolor.Enabled = False
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".LoadFontDetailsForForm")
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Keeps the title font combos editable only while their checkbox is ticked; this also fires
    ''' when LoadFontDetailsForForm sets Checked.
    ''' </summary>
    Private Sub chkTitle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTitle.CheckedChanged
        If chkTitle.Checked Then
            cboTitleFontName.Enabled = True
            cboTitleFontSize.Enabled = True
        Else
            cboTitleFontName.Enabled = False
            cboTitleFontSize.Enabled = False

        End If
    End Sub

    Private Sub chkInstruction_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInstruction.CheckedChanged
        If chkInstruction.Checked Then
            cboInstrFontName.Enabled = True
            cboInstrFontSize.Enabled = True
        Else
            cboInstrFontName.Enabled = False
            cboInstrFontSize.Enabled = False

        End If
    End Sub

    Private Sub chkOther_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOther.CheckedChanged
        If chkOther.Checked Then
            cboOtherFontName.Enabled = True
            cboOtherFontSize.Enabled = True
        Else
            cboOtherFontName.Enabled = False
            cboOtherFontSize.Enabled = False

        End If
    End Sub


    ''' <summary>
    ''' Mirrors the checkbox into gbSetBGImage and SetBGImage so the OK handler and other code see
    ''' the current choice; errors here are swallowed without logging.
    ''' </summary>
    Private Sub chkSetBG_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSetBG.CheckedChanged
        Try
            If chkSetBG.Checked Then
                Me.grpBGSettings.Enabled = True
                gbSetBGImage = True
                SetBGImage = True
            Else
                Me.grpBGSettings.Enabled = False
                gbSetBGImage = False
                SetBGImage = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub picBrowseBG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBrowseBG.Click
        ' The chosen file is only remembered and previewed here; CreateObjectsForGlobalSettings
        ' copies it when OK is pressed.
        Dim objdlg As OpenFileDialog = New OpenFileDialog()
        Dim strfileName As String = String.Empty

        Try

            ' Reset clears any earlier filter and folder before the image filter is set.
            objdlg.Reset()
            objdlg.Filter = "Image Files(*.BMP;*.JPG;*.GIF;*.PNG)|*.BMP;*.JPG;*.GIF;*.PNG"
            ' The file must also still exist, so a name typed in the dialog that does not exist
            ' leaves gbBGImageName unchanged.
            If objdlg.ShowDialog() = DialogResult.OK AndAlso IO.File.Exists(objdlg.FileName) Then
                gbBGImageName = objdlg.FileName
                ' The previous preview is disposed first so it releases its file, which matters
                ' when that file is the Background.jpg the save step must overwrite.
                If picBGPreview.Image IsNot Nothing Then
                    picBGPreview.Image.Dispose()
                    picBGPreview.Image = Nothing
                End If
                picBGPreview.Image = System.Drawing.Image.FromFile(objdlg.FileName)
            End If

            If objdlg IsNot Nothing Then
                objdlg = Nothing
            End If

        Catch ex As Exception
            LogException(ex, "picBrowseBG_Click")
        End Try
    End Sub

    Private Sub btnSelectTitleColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectTitleColor.Click
        Try
            If cdSelectColor.ShowDialog() = DialogResult.OK Then
                ' The round trip through ToHtml and FromHtml drops the alpha channel, so the
                ' sample label shows exactly the color that will be saved from its BackColor.
                lsTempFontName = System.Drawing.ColorTranslator.ToHtml(cdSelectColor.Color)
                lsTempColor = System.Drawing.ColorTranslator.FromHtml(lsTempFontName)
                lbltitleSampleColor.BackColor = lsTempColor
                ' TitleFontColour is updated even if the title color box is later unchecked; the
                ' file, however, receives the color only when that box is ticked.
                TitleFontColour = lsTempFontName
            End If
        Catch ex As Exception
            LogException(ex, "btnSelectTitleColor_Click")
        End Try
    End Sub

    Private Sub btnSelectInstrColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectInstrColor.Click
        Try
            If cdSelectColor.ShowDialog() = DialogResult.OK Then
                lsTempFontName = System.Drawing.ColorTranslator.ToHtml(cdSelectColor.Color)
                lsTempColor = System.Drawing.ColorTranslator.FromHtml(lsTempFontName)
                lblInstrSampleColor.BackColor = lsTempColor
                InstructionFontColour = lsTempFontName
            End If
        Catch ex As Exception
            LogException(ex, "btnSelectInstrColor_Click")
        End Try
    End Sub

    Private Sub btnOtherColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectOtherColor.Click
        Try
            If cdSelectColor.ShowDialog() = DialogResult.OK Then
                lsTempFontName = System.Drawing.ColorTranslator.ToHtml(cdSelectColor.Color)
                lsTempColor = System.Drawing.ColorTranslator.FromHtml(lsTempFontName)
                lblOtherSampleColor.BackColor = lsTempColor
                OtherFontColour = lsTempFontName
            End If
        Catch ex As Exception
            LogException(ex, "btnOtherColor_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Enabling the button also fires its EnabledChanged handler, which switches it between its
    ''' normal and greyed background colors.
    ''' </summary>
    Private Sub chkTitleColor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTitleColor.CheckedChanged
        If chkTitleColor.Checked Then
            btnSelectTitleColor.Enabled = True
        Else
            btnSelectTitleColor.Enabled = False
        End If
    End Sub

    Private Sub chkInstrColor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInstrColor.CheckedChanged
        If chkInstrColor.Checked Then
            btnSelectInstrColor.Enabled = True
        Else
            btnSelectInstrColor.Enabled = False
        End If
    End Sub

    Private Sub chkOtherColor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOtherColor.CheckedChanged
        If chkOtherColor.Checked Then
            btnSelectOtherColor.Enabled = True
        Else
            btnSelectOtherColor.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The close picture acts as the form's close box, returning the default Cancel result without
    ''' saving.
    ''' </summary>
    Private Sub picGlobalSettingsClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picGlobalSettingsClose.Click
        Me.Close()
    End Sub

#Region "btnSelectInstrColor"

    ''' <summary>
    ''' Recolors the instruction color button when it is enabled or disabled: the normal grey theme
    ''' color or the disabled grey, both from resource strings, with white text in both cases.
    ''' </summary>
    Private Sub btnSelectInstrColor_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectInstrColor.EnabledChanged
        Dim btnColor As Color
        Dim btnGreyedOutColor As Color
        Try
            btnColor = ColorTranslator.FromHtml(GetString("FormGreyButtonColor"))
            btnGreyedOutColor = ColorTranslator.FromHtml(GetString("FormDisabledGreyColor"))
            ' sender is typed as Object, so Enabled is read through a late-bound call.
            If sender.enabled = False Then
                btnSelectInstrColor.ForeColor = Color.White
                btnSelectInstrColor.BackColor = btnGreyedOutColor
            Else
                btnSelectInstrColor.ForeColor = Color.White
                btnSelectInstrColor.BackColor = btnColor
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".btnSelectInstrColor_EnabledChanged")
        End Try
    End Sub
    Private Sub btnSelectInstrColor_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles btnSelectInstrColor.Paint
        ' These variables are declared without types, so the calls on them below are late-bound.
        Dim myButton, myBrush, format
        Try
            myButton = CType(sender, Button)
            myBrush = New SolidBrush(CType(myButton.ForeColor, Color))

            format = New StringFormat()
            format.Alignment = StringAlignment.Center
            format.LineAlignment = StringAlignment.Center
            ' The Text is cleared so the framework draws no caption of its own; the caption is
            ' drawn here in ForeColor, which stays white even when the button is disabled.
            Me.btnSelectInstrColor.Text = String.Empty
            ' The rectangle covers the whole button and both alignments are Center, so "Select
            ' Color" is centered horizontally and vertically.
            e.Graphics.DrawString("Select Color", myButton.Font, myBrush, New RectangleF(0, 0, myButton.Width, myButton.Height), format)
            myBrush.Dispose()
            format.Dispose()
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".btnSelectInstrColor_Paint")
        End Try
    End Sub
#End Region

#Region "btnSelectOtherColor"

    ''' <summary>
    ''' Same recoloring as the instruction button, applied to the Other color button.
    ''' </summary>
    Private Sub btnSelectOtherColor_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectOtherColor.EnabledChanged
        Dim btnColor As Color
        Dim btnGreyedOutColor As Color
        Try
            btnColor = ColorTranslator.FromHtml(GetString("FormGreyButtonColor"))
            btnGreyedOutColor = ColorTranslator.FromHtml(GetString("FormDisabledGreyColor"))
            If sender.enabled = False Then
                btnSelectOtherColor.ForeColor = Color.White
                btnSelectOtherColor.BackColor = btnGreyedOutColor
            Else
                btnSelectOtherColor.ForeColor = Color.White
                btnSelectOtherColor.BackColor = btnColor
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".btnSelectOtherColor_EnabledChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Draws the fixed "Select Color" caption on the Other color button, as the instruction
    ''' button's Paint handler does.
    ''' </summary>
    Private Sub btnSelectOtherColor_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles btnSelectOtherColor.Paint
        Dim myButton, myBrush, format
        Try
            myButton = CType(sender, Button)
            myBrush = New SolidBrush(CType(myButton.ForeColor, Color))

            format = New StringFormat()
            format.Alignment = StringAlignment.Center
            format.LineAlignment = StringAlignment.Center
            Me.btnSelectOtherColor.Text = String.Empty
            e.Graphics.DrawString("Select Color", myButton.Font, myBrush, New RectangleF(0, 0, myButton.Width, myButton.Height), format)
            myBrush.Dispose()
            format.Dispose()
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".btnSelectOtherColor_Paint")
        End Try
    End Sub

#End Region

#Region "btnSelectTitleColor"

    ''' <summary>
    ''' Same recoloring as the instruction button, applied to the title color button.
    ''' </summary>
    Private Sub btnSelectTitleColor_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectTitleColor.EnabledChanged
        Dim btnColor As Color
        Dim btnGreyedOutColor As Color
        Try
            btnColor = ColorTranslator.FromHtml(GetString("FormGreyButtonColor"))
            btnGreyedOutColor = ColorTranslator.FromHtml(GetString("FormDisabledGreyColor"))
            If sender.enabled = False Then
                btnSelectTitleColor.ForeColor = Color.White
                btnSelectTitleColor.BackColor = btnGreyedOutColor
            Else
                btnSelectTitleColor.ForeColor = Color.White
                btnSelectTitleColor.BackColor = btnColor
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".btnSelectTitleColor_EnabledChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Draws the fixed "Select Color" caption on the title color button, as the instruction
    ''' button's Paint handler does.
    ''' </summary>
    Private Sub btnSelectTitleColor_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles btnSelectTitleColor.Paint
        Dim myButton, myBrush, format
        Try
            myButton = CType(sender, Button)
            myBrush = New SolidBrush(CType(myButton.ForeColor, Color))

            format = New StringFormat()
            format.Alignment = StringAlignment.Center
            format.LineAlignment = StringAlignment.Center
            Me.btnSelectTitleColor.Text = String.Empty
            e.Graphics.DrawString("Select Color", myButton.Font, myBrush, New RectangleF(0, 0, myButton.Width, myButton.Height), format)
            myBrush.Dispose()
            format.Dispose()
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".btnSelectTitleColor_Paint")
        End Try
    End Sub

#End Region

#Region "Mouse drag"

    ''' <summary>
    ''' Handles presses on the form, its title panel and its title label, so any of these can drag
    ''' the borderless window.
    ''' </summary>
    Private Sub TextFontSettings_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, pnlTitle.MouseDown, lblTitle.MouseDown
        Try
            ' MousePosition is in screen coordinates, as is Location for a top-level form; for
            ' example, a form at (100,50) pressed at (130,60) stores an offset of (30,10).
            _xDifference = MousePosition.X - Me.Location.X
            _yDifference = MousePosition.Y - Me.Location.Y
            _mouseDown = True
        Catch ex As Exception
            LogException(ex, "TextFontSettings.frmFilenameForMyExample_MouseDown")
        End Try
    End Sub


    Private Sub TextFontSettings_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, pnlTitle.MouseMove, lblTitle.MouseMove
        Try
            If _mouseDown = True Then
                Dim newPosition As Drawing.Point
                ' Continuing the example, moving the cursor to (200,90) places the form at
                ' (170,80), keeping the grip point under the cursor.
                newPosition = New Point(MousePosition.X - _xDifference, MousePosition.Y - _yDifference)
                Me.Location = newPosition
            End If
        Catch ex As Exception
            LogException(ex, "TextFontSettings.frmFilenameForMyExample_MouseMove")
        End Try
    End Sub


    Private Sub TextFontSettings_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, pnlTitle.MouseUp, lblTitle.MouseUp
        ' Ends the drag, so later mouse moves no longer reposition the form.
        _mouseDown = False
    End Sub


#End Region
End Class
