' Handles the HTML5 and ActionScript publish choices and the output-size settings of
' frmIntPublisher. The format handlers push the chosen format into each entry of ScormOptions by
' reflection, using the usertype entry at the same index to look up properties by name. They also
' rewrite the path in txtSendtopathDisplay so it ends with the suffix for that format.
' frmHTML5Publish_Load caches the interactivity and swf sizes and derives screen-based limits.
' After that, the width and height boxes keep each other in the swf aspect ratio when Enter is
' pressed or focus leaves. Most methods catch their own exceptions and log them through
' LogException, so a failure leaves whatever state was set before it.
#Region "Imports"

Imports System.Xml.XPath
Imports System.Reflection
Imports REngineCustomization.Utils
Imports REnginePublisher.InteractionModel
Imports System.Data.OleDb
Imports REnginePermitManager
Imports REngineManifestMaker
Imports REngineSFO.SFO
Imports REnginePublisher
Imports CIMBuilder.CIMTOC
Imports REngineSkinsManager
Imports REngineInteractionManager
Imports CommonFunctions
Imports RaptivityObjects.General
Imports System.management

#End Region

Partial Public Class frmIntPublisher : Inherits System.Windows.Forms.Form

    'Inorder to set or access any property of a class created by reflection a type variable is needed

    ' We want to set everything related to AS,Scorm,Aicc,Html5 field by reflection
    Private Function HTML_Publish()
        Try

            ' The pack name is compared case-insensitively against two pack names, and either
            ' match forces tracking off and locks the checkbox. Any other pack only re-enables the
            ' checkbox and keeps its current checked state.
            If (packName.ToLower.Equals("raptivity html5 turbopack") Or packName.ToLower.Equals("raptivity html5 pack")) Then
                chkTracking.Enabled = False
                chkTracking.Checked = False
            Else
                chkTracking.Enabled = True
            End If
            ' With tracking off, the publish path becomes the interactivity folder plus
            ' "\Publish\" plus the folder name read from the string resources. With tracking on,
            ' the path already in the box is kept.
            If chkTracking.Checked = False Then
                ' If the flag is false

                _PublishFolderName = GetString("HTML5PublishFolder")
                txtSendtopathDisplay.Text = _InteractivityInst.InteractivityFolderPath & "\Publish\" & _PublishFolderName

            End If
            _selected = "HTML5"

            Dim isPublishAsAS3 As PropertyInfo = Nothing
            ' usertype(i) and ScormOptions(i) are used as a pair, so both must hold at least
            ' nodecnt entries. If an option type has no OptionSelected property, SetValue is
            ' called on Nothing and throws, and the exception is logged at the catch below. That
            ' skips the remaining options and the asset settings. IsPublishAsAS3 is only written
            ' where the property exists.
            For i As Integer = 0 To nodecnt - 1
                Dim temp As PropertyInfo = usertype(i).GetProperty("OptionSelected")
                temp.SetValue(ScormOptions(i), _selected, Nothing)
                isPublishAsAS3 = usertype(i).GetProperty("IsPublishAsAS3")
                If Not isPublishAsAS3 Is Nothing Then
                    isPublishAsAS3.SetValue(ScormOptions(i), rbtAS3Publish.Checked, Nothing)
                End If
            Next

            If _InteractivityInst Is Nothing Then
                _InteractivityInst = New InteractionModel
            End If
            ' The asset folder name is cleared on the interactivity, and every option object is
            ' told that media assets go inside the publish folder under an empty assets-folder
            ' name.
            _InteractivityInst.AssetsFolderName = ""
            _mediaAssetsFolder = ""
            For j As Integer = 0 To nodecnt - 1
                Dim IsMediaAssetsInPublishFolder As PropertyInfo = usertype(j).GetProperty("IsMediaAssetsInPublishFolder")
                IsMediaAssetsInPublishFolder.SetValue(ScormOptions(j), True, Nothing)
                Dim AssetsFolderName As PropertyInfo = usertype(j).GetProperty("AssetsFolderName")
                AssetsFolderName.SetValue(ScormOptions(j), _mediaAssetsFolder, Nothing)
            Next

        Catch ex As Exception
            LogException(ex, "frmIntPublisher.HTML_Publish")
        End Try
    End Function

    Public Sub EnableDisableForHtml5Publish()
        Try

        Catch ex As Exception
            LogException(ex, "frmIntPublisher.EnableDisableForHtml5Publish")
        End Try
    End Sub

    Public Function FindPackVersion() As String
        Dim version As String = String.Empty
        Try
            If (packName.ToString.ToLower = "it pack") Then
                Dim ver() As String = RaptivityVersion.ToString.Split(".")
                Dim modver As String = ver(0) & "." & ver(1)
                Return modver
            End If
            ' Pack names are matched with exact, case-sensitive String.Equals. When no pack
            ' matches, or an exception is logged, the function reaches its end without a Return
            ' and yields Nothing.
            For Each pack As REnginePermitManager.Pack In LicenseObject.PackList
                If pack.PackName.Equals(packName) Then
                    version = pack.PackVersion
                    Return version
                End If
            Next
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.FindPackVersion")
        End Try
    End Function

    Private Sub rbtAS2Publish_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtAS2Publish.CheckedChanged
        Dim isPublishAsAS3 As PropertyInfo = Nothing
        Try
            ' CheckedChanged also fires on the button being unchecked, so work is only done for
            ' the newly checked one.
            If rbtAS2Publish.Checked = True Then
                If cmbPublishType.SelectedItem IsNot Nothing Then
                    ShowHideControls("as2")
                End If
                ' Path suffix handling: a path already ending with the AS2 suffix is left alone. A
                ' path ending with the AS3 or HTML5 suffix has everything from its last underscore
                ' onward replaced. Any other path simply gets the AS2 suffix appended, so
                ' switching formats never stacks suffixes.
                If txtSendtopathDisplay.Text.EndsWith(AS2AppendString) = True Then
                Else
                    If txtSendtopathDisplay.Text.EndsWith(AS3AppendString) = True Or txtSendtopathDisplay.Text.EndsWith(Html5AppendString) = True Then

                        txtSendtopathDisplay.Text = txtSendtopathDisplay.Text.Substring(0, txtSendtopathDisplay.Text.LastIndexOf("_")) & AS2AppendString
                    Else
                        txtSendtopathDisplay.Text = txtSendtopathDisplay.Text & AS2AppendString
                    End If
                End If
                ' The inner Try swallows reflection failures so the path change above still
                ' stands. The value written is the current Checked state of rbtAS3Publish, not of
                ' the AS2 button.
                Try
                    For i As Integer = 0 To nodecnt - 1
                        isPublishAsAS3 = usertype(i).GetProperty("IsPublishAsAS3")
                        If Not isPublishAsAS3 Is Nothing Then isPublishAsAS3.SetValue(ScormOptions(i), rbtAS3Publish.Checked, Nothing)
                    Next i
                Catch exP As Exception
                    'Do nothing
                End Try

            End If
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.rbtAS2Publish_CheckedChanged")
        End Try
    End Sub

    Private Sub rbtAS3Publish_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtAS3Publish.CheckedChanged
        Dim isPublishAsAS3 As PropertyInfo = Nothing

        Try
            If rbtAS3Publish.Checked = True Then

                ' Unlike the AS2 handler, this one calls ShowHideControls even when cmbPublishType
                ' has no selected item.
                ShowHideControls("as3")

                If txtSendtopathDisplay.Text.EndsWith(AS3AppendString) = True Then
                Else

                    ' The suffix is swapped the same way as in the AS2 handler: the text from the
                    ' last underscore is replaced when the path ends with the AS2 or HTML5 suffix.
                    If txtSendtopathDisplay.Text.EndsWith(AS2AppendString) = True Or txtSendtopathDisplay.Text.EndsWith(Html5AppendString) = True Then

                        txtSendtopathDisplay.Text = txtSendtopathDisplay.Text.Substring(0, txtSendtopathDisplay.Text.LastIndexOf("_")) & AS3AppendString
                    Else
                        txtSendtopathDisplay.Text = txtSendtopathDisplay.Text & AS3AppendString
                    End If
                End If
                Try
                    For i As Integer = 0 To nodecnt - 1
                        isPublishAsAS3 = usertype(i).GetProperty("IsPublishAsAS3")
                        If Not isPublishAsAS3 Is Nothing Then isPublishAsAS3.SetValue(ScormOptions(i), rbtAS3Publish.Checked, Nothing)
                    Next i


                Catch exP As Exception
                    'Do nothing
                End Try

            End If
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.rbtAS3Publish_CheckedChanged")
        End Try
    End Sub


    Private Sub ShowHideControls(ByVal publishType As String)
        Try

            ' Only "as2" and "as3" (in any letter case) change controls here. Any other value goes
            ' straight to EnableDisableForHtml5Publish.
            Select Case publishType.ToLower
                Case "as2", "as3"
                    cmbPublishType.Visible = True
                    ' The first combo item is always selected before SFO_Publish runs. Items(0)
                    ' throws on an empty list, and that is logged.
                    cmbPublishType.SelectedItem = cmbPublishType.Items(0)
                    SFO_Publish()
            End Select

            EnableDisableForHtml5Publish()
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.ShowHideControls")
        End Try
    End Sub

    Private Sub rbCustomized_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCustomized.CheckedChanged
        Try
            ' The customized size starts from the interactivity's own width and height, and both
            ' boxes become editable.
            If rbCustomized.Checked = True Then
                txtViewWidth.Enabled = True
                txtViewHeight.Enabled = True
                txtViewWidth.Text = GlobalVars.InteractivityInst.InteractivityWidth
                txtViewHeight.Text = GlobalVars.InteractivityInst.InteractivityHeight
                txtSendtopathDisplay.Visible = True
                lblPublishLocation.Visible = True
                btnSelectSedtopath.Visible = True

            End If
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.rbCustomized_CheckedChanged")
        End Try
    End Sub

    Private Sub rbDefault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbDefault.CheckedChanged
        Try
            ' The default size fills the boxes from the swf dimensions but leaves their Enabled
            ' state as it was.
            If rbDefault.Checked = True Then
                txtViewWidth.Text = GlobalVars.InteractivityInst.swfWidth
                txtViewHeight.Text = GlobalVars.InteractivityInst.swfHeight
                txtSendtopathDisplay.Visible = True
                lblPublishLocation.Visible = True
                btnSelectSedtopath.Visible = True

            End If
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.rbDefault_CheckedChanged")
        End Try
    End Sub

    Public Sub frmHTML5Publish_Load()


        Try
            ' LoadDetails runs first, and then the four sizes are cached for the validators to
            ' fall back on.
            LoadDetails()

            ViewHeight = GlobalVars.InteractivityInst.InteractivityHeight
            ViewWidth = GlobalVars.InteractivityInst.InteractivityWidth
            swfHeight = GlobalVars.InteractivityInst.swfHeight
            swfWidth = GlobalVars.InteractivityInst.swfWidth

            ' The longer swf side takes the full screen dimension and the other side is scaled by
            ' the swf ratio. On a 1920x1080 screen, an 800x600 swf gives MaxWidth 1920 and
            ' MaxHeight round(1920/800*600) = 1440. A 600x800 swf gives MaxHeight 1080 and
            ' MaxWidth round(1080/800*600) = 810.
            If swfWidth > swfHeight Then
                MaxWidth = Screen.PrimaryScreen.Bounds.Width
                MaxHeight = CInt(Math.Round(MaxWidth / swfWidth * swfHeight))

                ' A zero result, as with a zero swf height, falls back to the full screen height.
                If MaxHeight = 0 Then
                    MaxHeight = Screen.PrimaryScreen.Bounds.Height
                End If
            Else
                MaxHeight = Screen.PrimaryScreen.Bounds.Height
                MaxWidth = CInt(Math.Round(MaxHeight / swfHeight * swfWidth))

                If MaxWidth = 0 Then
                    MaxWidth = Screen.PrimaryScreen.Bounds.Height
                End If
            End If


            ' Fixed layout sizes and positions shrink the dialog to the size panel and location
            ' buttons.
            Me.pnlTracking.Size = New System.Drawing.Size(545, 40)
            Me.pnlLocButtons.Size = New System.Drawing.Size(555, 45)
            Me.pnlLocButtons.Top = 168
            Me.pnlLocButtons.Left = 7
            Me.Size = New System.Drawing.Size(580, 263)
            Me.pnlMainPanel.Size = New System.Drawing.Size(567, 217)

            ' The tracking-format radio buttons and the Moodle link are hidden, so this dialog
            ' offers none of them.
            Me.rbtTincan.Visible = False
            Me.rbtScorm12.Visible = False
            Me.rbtScorm2004.Visible = False
            Me.rbtAicc.Visible = False
            Me.rbtJavascript.Visible = False
            Me.rbtSharedObject.Visible = False
            Me.lnklbMoodle.Visible = False
            If rbDefault.Checked = True Then
                txtViewWidth.Text = GlobalVars.InteractivityInst.swfWidth
                txtViewHeight.Text = GlobalVars.InteractivityInst.swfHeight
            End If

            ' Pack names are compared exactly and case-sensitively. Only the listed packs get
            ' editable size boxes and an enabled Customized option from this check.
            If (GlobalVars.InteractivityInst.PackName = "IT Pack" Or GlobalVars.InteractivityInst.PackName = "Raptivity Games TurboPack" Or GlobalVars.InteractivityInst.PackName = "Raptivity 3D TurboPack" Or GlobalVars.InteractivityInst.PackName = "Raptivity Evolve" Or GlobalVars.InteractivityInst.PackName = "Raptivity Standard Pack 1") Then

                txtViewWidth.Enabled = True
                txtViewHeight.Enabled = True
                rbCustomized.Enabled = True

            End If

            ' When the stored interactivity size differs from the swf size, Customized is
            ' selected. Setting Checked raises rbCustomized_CheckedChanged, which enables both
            ' boxes, so a saved custom size stays editable even for packs outside the list above.
            If (GlobalVars.InteractivityInst.swfWidth <> GlobalVars.InteractivityInst.InteractivityWidth) Or (GlobalVars.InteractivityInst.swfHeight <> GlobalVars.InteractivityInst.InteractivityHeight) Then
                rbCustomized.Checked = True
                txtViewWidth.Text = GlobalVars.InteractivityInst.InteractivityWidth
                txtViewHeight.Text = GlobalVars.InteractivityInst.InteractivityHeight
            End If

        Catch ex As Exception
            LogException(ex, "frmIntPublisher.frmHTML5Publish_Load")
        End Try

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.Focus()

            ' Setting DialogResult to OK ends a modal dialog. The box texts are then copied into
            ' ViewHeight and ViewWidth by implicit conversion.
            DialogResult = System.Windows.Forms.DialogResult.OK

            ViewHeight = txtViewHeight.Text
            ViewWidth = txtViewWidth.Text

            Return
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.btnOk_Click")
        End Try
    End Sub


    Public Function LoadDetails()
        Try
            Dim TitleString As String = GetString(200)
            Dim SplitArray As String() = Split(TitleString, ",")
            Dim size As Integer = UBound(SplitArray)

        Catch ex As Exception
            LogException(ex, "frmIntPublisher.LoadDetails")
        End Try
    End Function

    ''' <summary>
    ''' Validation only runs while the width box last passed its own check. The two boxes gate each
    ''' other through _IsValdiWidth and _IsValidHeight. After clamping, the width is derived from
    ''' the swf ratio. Example: for a 800x600 swf, a height of 300 gives a width of
    ''' round(800/600*300) = 400. The width is kept within _MaxWidth, which the rounded _MaxHeight
    ''' can pass by one.
    ''' </summary>
    Private Sub txtViewHeight_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtViewHeight.LostFocus
        Dim newWidth As Integer
        Try

            ' Text that is not numeric is reverted to the last accepted ViewHeight before any
            ' comparison.
            If IsNumeric(txtViewHeight.Text) = False Then
                txtViewHeight.Text = ViewHeight
            End If
            If _IsValdiWidth = True Then
                ' An oversized height is clamped to _MaxHeight and focus is pulled back into the
                ' box. The false flag set here is overwritten at the end of this call unless the
                ' ratio calculation throws.
                If CInt(txtViewHeight.Text) > Me._MaxHeight Then
                    _IsValidHeight = False
                    txtViewHeight.Text = CStr(Me._MaxHeight)
                    txtViewHeight.Focus()
                End If
                ' A height equal to the number in string resource 206 is rejected and the last
                ' accepted ViewHeight is restored.
                If CInt(txtViewHeight.Text) = CInt(GetString("206")) Then
                    _IsValidHeight = False
                    txtViewHeight.Text = ViewHeight
                    txtViewHeight.Focus()
                End If

                newWidth = CInt(Math.Round(swfWidth / swfHeight * CInt(txtViewHeight.Text)))
                txtViewWidth.Text = CStr(Math.Min(newWidth, Me._MaxWidth))
                _IsValidHeight = True
            End If


        Catch calException As System.ArithmeticException
            ' OverflowException derives from ArithmeticException. Digit text too large for an
            ' Integer, such as 99999999999, passes IsNumeric but fails CInt, and is replaced with
            ' _MaxHeight.
            txtViewHeight.Text = Me._MaxHeight
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.txtViewHeight_LostFocus")
        End Try
    End Sub


    Private Sub txtViewHeight_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtViewHeight.KeyPress
        Dim newWidth As Integer
        Try

            ' Any key typed in the height box switches the size mode to Customized.
            rbCustomized.Checked = True
            ' checks whether not up/down/left/right/backspace
            If Char.IsDigit(e.KeyChar) = False And Char.IsControl(e.KeyChar) = False Then
                e.Handled = True
                Return
            End If

            ' enter key
            If (e.KeyChar = ChrW(13)) Then
                If IsNumeric(txtViewHeight.Text) = False Then
                    txtViewHeight.Text = ViewHeight
                End If
                If CInt(txtViewHeight.Text) > Me._MaxHeight Then
                    ' Style 64 is the information icon. The message text is resource 204 followed
                    ' by the limit.
                    MsgBox(GetString("204") & Me._MaxHeight & ".", 64, GetString("101"))
                    txtViewHeight.Text = Me._MaxHeight
                End If

                If CInt(txtViewHeight.Text) = CInt(GetString("206")) Then
                    MsgBox(GetString("208") & GetString("206") & ".", 64, GetString("101"))
                    txtViewHeight.Text = ViewHeight
                    txtViewHeight.Focus()
                End If

                ' The width follows the swf ratio and is capped at _MaxWidth, while the height
                ' stays as typed.
                newWidth = CInt(Math.Round(swfWidth / swfHeight * CInt(txtViewHeight.Text)))
                txtViewWidth.Text = CStr(Math.Min(newWidth, Me._MaxWidth))
            End If

        Catch calException As System.ArithmeticException
            txtViewHeight.Text = Me._MaxHeight
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.txtViewHeight_KeyPress")
        End Try
    End Sub

    Public Sub txtViewWidth_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtViewWidth.KeyPress
        Dim newHeight As Integer
        Try

            ' Any key typed in the width box switches the size mode to Customized.
            rbCustomized.Checked = True
            ' checks whether not up/down/left/right/backspace
            If Char.IsDigit(e.KeyChar) = False And Char.IsControl(e.KeyChar) = False Then
                e.Handled = True
                Return
            End If
            ' enter key
            If (e.KeyChar = ChrW(13)) Then
                If IsNumeric(txtViewWidth.Text) = False Then
                    txtViewWidth.Text = ViewWidth
                End If
                If CInt(txtViewWidth.Text) > Me._MaxWidth Then
                    MsgBox(GetString("205") & Me._MaxWidth & ".", 64, GetString("101"))
                    txtViewWidth.Text = Me._MaxWidth
                End If

                ' A width equal to the number in string resource 207 is rejected with message 209
                ' and the last accepted ViewWidth is restored.
                If CInt(txtViewWidth.Text) = CInt(GetString("207")) Then
                    MsgBox(GetString("209") & GetString("207") & ".", 64, GetString("101"))
                    txtViewWidth.Text = ViewWidth
                    txtViewWidth.Focus()
                End If

                ' The height is derived from the swf ratio without a cap. An 800x600 swf with
                ' width 400 gives round(600/800*400) = 300.
                newHeight = CInt(Math.Round(swfHeight / swfWidth * CInt(txtViewWidth.Text)))
                txtViewHeight.Text = CStr(newHeight)
            End If

        Catch calException As System.ArithmeticException
            txtViewWidth.Text = Me._MaxWidth
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.txtViewWidth_KeyPress")
        End Try
    End Sub


    Private Sub txtViewWidth_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtViewWidth.LostFocus
        Dim newHeight As Double
        Try

            If IsNumeric(txtViewWidth.Text) = False Then
                txtViewWidth.Text = ViewWidth
            End If

            ' The width check only runs while the height box last passed its own check. Completing
            ' it sets _IsValdiWidth, which opens the height box's LostFocus check.
            If _IsValidHeight = True Then
                If CInt(txtViewWidth.Text) > Me._MaxWidth Then
                    _IsValdiWidth = False
                    txtViewWidth.Text = CStr(Me._MaxWidth)
                    txtViewWidth.Focus()
                End If

                If CInt(txtViewWidth.Text) = CInt(GetString("207")) Then
                    _IsValdiWidth = False
                    txtViewWidth.Text = ViewWidth
                    txtViewWidth.Focus()
                End If

                ' Math.Round returns a whole Double, so CStr writes no decimals. A 1000 width on
                ' an 800x600 swf gives 750.
                newHeight = Math.Round((swfHeight / swfWidth) * CInt(txtViewWidth.Text))
                txtViewHeight.Text = CStr(newHeight)
                _IsValdiWidth = True
            End If

        Catch calException As System.ArithmeticException
            ' Width text too large for an Integer overflows CInt and is replaced with _MaxWidth.
            txtViewWidth.Text = Me._MaxWidth
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.txtViewWidth_LostFocu")
        End Try
    End Sub


    Private Sub txtViewWidth_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtViewWidth.TextChanged
        Try
            If CDbl(txtViewWidth.Text) <> swfWidth Then
            End If
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.txtViewWidth_TextChanged")
        End Try
    End Sub

    Private Sub txtViewHeight_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtViewHeight.TextChanged
        Try
            If CDbl(txtViewHeight.Text) <> swfHeight Then
            End If
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.txtViewHeight_TextChanged")
        End Try
    End Sub


    Private Sub frmInteractivitySettings_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            If e.KeyValue = Keys.F1 Then

            End If
            ' Escape closes the form, and unlike btnOk_Click no DialogResult is set here.
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.frmInteractivitySettings_KeyDown")
        End Try
    End Sub


    ''' <summary>
    ''' Returns -1 when the calculation throws. With a zero swf height, for example, Math.Round gives
    ''' Infinity and CInt overflows.
    ''' </summary>
    Public Function GetWidthAspectWRTHeight(ByVal prmiHeight As Integer) As Integer
        Try
            ' A 1024x768 swf with a height of 384 gives round(1024/768*384) = 512.
            Dim newWidth As Integer = CInt(Math.Round(swfWidth / swfHeight * prmiHeight))
            Return newWidth
        Catch ex As Exception
            Return -1
        End Try
    End Function

End Class
