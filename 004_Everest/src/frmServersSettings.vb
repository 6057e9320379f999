Public Class frmServersSettings
    Private Const CLASSNAME As String = "frmServersSettings"
    Private objServerSettings As ServerSettings
    Public Shared AllUsersApplicationDataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
#Region "Properties"

    ''' <summary>
    ''' Reads and writes the text box, not the settings object. When Load runs with a settings
    ''' object, a value set here beforehand is replaced.
    ''' </summary>
    Public Property IPAddress() As String
        Get
            Return txtServerIPAddress.Text
        End Get
        Set(ByVal Value As String)
            txtServerIPAddress.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing after a successful save, because CmdOk_Click clears the field before
    ''' closing.
    ''' </summary>
    Public Property FrmServerSettings() As ServerSettings
        Get
            Return objServerSettings
        End Get
        Set(ByVal Value As ServerSettings)
            objServerSettings = Value
        End Set
    End Property

    ''' <summary>
    ''' Mirrors the off-domain check box. Like IPAddress, it is overwritten in Load when a settings
    ''' object was supplied.
    ''' </summary>
    Public Property IsRemote() As Boolean
        Get
            Return chkBoxOffDomain.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkBoxOffDomain.Checked = Value
        End Set
    End Property
#End Region

#Region "Form Events"
    Private Sub frmServersSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strText As String = String.Empty
        Try
            If Not IsNothing(objServerSettings) Then
                If Not (objServerSettings.MachineName = String.Empty) And Not objServerSettings.MachineName.Equals("NA") Then
                    txtServerIPAddress.Text = objServerSettings.MachineName
                Else
                    txtServerIPAddress.Text = objServerSettings.IPAddress
                End If
                chkBoxOffDomain.Checked = objServerSettings.IsRemote
            End If
            Activate()
            Me.BringToFront()

            Dim backColor As Color
            Dim titleColor As Color
            Dim buttonColor As Color
            Dim buttonMouseOverColor As Color
            ' Each string from Utils.GetString is parsed as HTML colour notation. If any lookup or
            ' parse throws, the empty catch skips all the styling below, and the controls keep
            ' their designer appearance.
            backColor = ColorTranslator.FromHtml(Utils.GetString("PreviewFormBackColor"))
            titleColor = ColorTranslator.FromHtml(Utils.GetString("PreviewFormTitleColor"))
            buttonColor = ColorTranslator.FromHtml(Utils.GetString("FormButtonColor"))
            buttonMouseOverColor = ColorTranslator.FromHtml(Utils.GetString("ButtonMouseOverColor"))

            cmdCancel.BackColor = buttonColor
            cmdCancel.FlatAppearance.BorderColor = buttonColor
            cmdCancel.FlatAppearance.MouseDownBackColor = buttonMouseOverColor
            cmdCancel.FlatAppearance.MouseOverBackColor = buttonMouseOverColor
            ' Both buttons get the same stretched gradient image over their flat colours. The
            ' hover and press colours differ from the resting colour only through the mouse-over
            ' value.
            cmdCancel.BackgroundImage = My.Resources.rescString.Final_Button_gradient
            cmdCancel.BackgroundImageLayout = ImageLayout.Stretch
            CmdOk.BackColor = buttonColor
            CmdOk.FlatAppearance.BorderColor = buttonColor
            CmdOk.FlatAppearance.MouseDownBackColor = buttonMouseOverColor
            CmdOk.FlatAppearance.MouseOverBackColor = buttonMouseOverColor
            CmdOk.BackgroundImage = My.Resources.rescString.Final_Button_gradient
            CmdOk.BackgroundImageLayout = ImageLayout.Stretch
            Me.BackColor = backColor
            pnlTitle.BackColor = titleColor
            pnlTitle.BackgroundImage = My.Resources.rescString.publish_screen_topbar
            picClose.Image = My.Resources.Resources.closebtn_2ndlevel
            pnlMain.BackColor = Color.White
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtServerIPAddress_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            ' Only digits, control characters and "." get through. Every other key is marked
            ' handled, so it never reaches the text box.
            If (Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar))) Then
                If (Not (StrComp(Char.ToString(e.KeyChar), ".", CompareMethod.Text) = 0)) Then
                    e.Handled = True
                    Return
                End If
            End If

            ' Carriage return passes the filter above because it is a control character. Enter
            ' therefore runs the same path as the OK button.
            Select Case e.KeyChar
                Case ControlChars.Cr
                    btnOk_MouseOver_Click(sender, e)
            End Select
        Catch ex As Exception
        End Try
    End Sub
    Private Sub txtServerIPAddress_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
        Catch ex As Exception
        End Try
    End Sub
    Private Sub btnCancel_MouseOver_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        cmdCancel_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The OK handlers form a chain: btnOk_Click calls this method, which calls CmdOk_Click. Any
    ''' exception that escapes is swallowed here.
    ''' </summary>
    Private Sub btnOk_MouseOver_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            CmdOk_Click(sender, e)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            btnOk_MouseOver_Click(sender, e)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors the OK chain: btnCancel_Click, then btnCancel_MouseOver_Click, then cmdCancel_Click.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            btnCancel_MouseOver_Click(sender, e)
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Handles both the cancel button and the close picture, so either one closes the form without
    ''' saving.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click, picClose.Click
        Try
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Without the settings object from the constructor, the first write below throws and the catch
    ''' reports the problem, so nothing is saved.
    ''' </summary>
    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        Dim strIPAddress As String = String.Empty
        Dim blnValidIP As Boolean = False
        Try
            ' Written before any validation, so the object's remote flag changes even when the
            ' entry is rejected below.
            objServerSettings.IsRemote = chkBoxOffDomain.Checked
            If txtServerIPAddress.Text.Trim() = String.Empty Then
                MsgBox("Please enter valid IP address or Machine Name", MsgBoxStyle.Exclamation, "Raptivity")
                txtServerIPAddress.Focus()
                txtServerIPAddress.SelectAll()
            Else
                strIPAddress = String.Empty
                ' A literal IP address leaves strIPAddress empty. Anything else is treated as a
                ' machine name and resolved to an address.
                blnValidIP = objServerSettings.ValidateIPAddress(txtServerIPAddress.Text)
                If blnValidIP = False Then
                    'machine name supplied
                    'Try to get the machine name into ip address , if it is not successful then warn him user.
                    strIPAddress = objServerSettings.GetIpAddressFromMachineName(txtServerIPAddress.Text)
                    If strIPAddress = String.Empty Then
                        MsgBox(Utils.GetString("EnterIPAddressText"), MsgBoxStyle.Exclamation, "Raptivity")
                        txtServerIPAddress.Focus()
                        txtServerIPAddress.SelectAll()
                        Exit Sub
                    End If
                End If
                If strIPAddress <> String.Empty Then
                    objServerSettings.IPAddress = strIPAddress
                    objServerSettings.MachineName = txtServerIPAddress.Text
                Else
                    objServerSettings.IPAddress = txtServerIPAddress.Text
                    objServerSettings.MachineName = String.Empty
                End If
                If objServerSettings.SaveServerXml() = True Then 'Save server settings
                    MsgBox(Utils.GetString("SettingSavedText"), MsgBoxStyle.Information, "Raptivity")
                    ' Clearing the field makes FrmServerSettings return Nothing afterwards. A
                    ' caller that still needs the settings must keep its own reference.
                    objServerSettings = Nothing
                    Me.Close()
                    Exit Sub
                Else
                    MsgBox(Utils.GetString("ProblemUpdateIPAddressText"), MsgBoxStyle.Exclamation, "Raptivity")
                    ' The form stays open after a failed save, so the user can correct the entry
                    ' and try again.
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            MsgBox(Utils.GetString("ProblemUpdateIPAddressText"), MsgBoxStyle.Exclamation, "Raptivity")

        End Try

    End Sub


#End Region
    ''' <summary>
    ''' No settings object is stored here. Load then skips filling the fields from settings.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Keeps the passed object, which Load reads to fill the fields and CmdOk_Click updates and
    ''' saves.
    ''' </summary>
    Public Sub New(ByRef prmServSettings As ServerSettings)
        InitializeComponent()
        objServerSettings = prmServSettings
    End Sub

    ''' <summary>
    ''' Escape closes the form without saving, the same as the cancel button.
    ''' </summary>
    Private Sub frmServersSettings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    'on pressing escape , close the form 
                    Me.Close()
            End Select
        Catch ex As Exception
        End Try
    End Sub
End Class
