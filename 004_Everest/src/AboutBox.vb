' Shows an About window for the licensed application: the constructor reads the shared license
' object and sets the window icon and title from it. The Load handler then colours the controls
' from configured strings and fills in the version, serial-key, extended-days and updated-version
' labels. The link handlers either build a support e-mail that carries license, pack and OS
' details, or open a web page in Internet Explorer. The three mouse handlers share a pressed flag
' and grab offsets so the user can drag the window. The OK button, the close picture and the
' Escape key all close it, and the constructor, Load, link, button and key handlers log exceptions
' rather than letting them escape.
Imports REnginePublisher
Imports REnginePermitManager
Imports System.IO
Imports Microsoft.Win32
Public Class AboutBox
    
    Private Const CLASSNAME As String = "AboutBox"
    ''' <summary>
    ''' Assigned once in the constructor and read again by Load. If the constructor throws before
    ''' assigning it, Load's uses of it throw inside its Try and are logged.
    ''' </summary>
    Private lObjLicense As REnginePermitManager.REnginePermitManager.License

    ''' <summary>
    ''' Drag state shared by the MouseDown, MouseMove and MouseUp handlers. It is set on press and
    ''' cleared on release.
    ''' </summary>
    Private _mouseDown As Boolean = False
    ''' <summary>
    ''' Cursor offset from the form's top-left corner at press time, in screen coordinates. It keeps
    ''' the form from jumping when dragging starts.
    ''' </summary>
    Private _xDifference As Integer
    Private _yDifference As Integer

    Public Sub New()

        Try
            ' This call is required by the Windows Form Designer.
            InitializeComponent()

            ' The icon file must be at the install path joined with AppName plus ".ico". If it is
            ' missing, the icon line throws, the title text is skipped, and the error is only
            ' logged, so the form keeps its designer icon and title.
            lObjLicense = Utils.GetSingletonLicenseObject()

            Dim lstrApplicationInstalledPath As String, strIconName As String

            lstrApplicationInstalledPath = lObjLicense.ApplicationInstalledPath
            strIconName = lObjLicense.AppName & ".ico"
            Me.Icon = New Drawing.Icon(Path.Combine(lstrApplicationInstalledPath, strIconName))
            lblTitle.Text = "About " & lObjLicense.AppName

            ' Add any initialization after the InitializeComponent() call.
        Catch ex As Exception
            ' Write into the Logfile/EventLog and Ignore the Exception
            Utils.LogException(ex, "AboutBox.New")
        End Try
    End Sub

#Region " Methods "

    Private Sub AboutBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim lColorFormaccentBackground As System.Drawing.Color
        Dim lColorFormBackground As System.Drawing.Color
        Dim lColorFormButtonMouseOver As System.Drawing.Color
        Dim lColorFormTitle As System.Drawing.Color
        Dim lintEssentialPackIndex As Integer = 0

        ' These four conversions run before the Try, so an exception from them is not caught by
        ' this handler's logging.
        lColorFormBackground = System.Drawing.ColorTranslator.FromHtml(Utils.GetString("FormBackColor"))
        lColorFormaccentBackground = System.Drawing.ColorTranslator.FromHtml(Utils.GetString("FormButtonColor"))
        lColorFormTitle = System.Drawing.ColorTranslator.FromHtml(Utils.GetString("FormTitleColor"))
        lColorFormButtonMouseOver = System.Drawing.ColorTranslator.FromHtml(Utils.GetString("FormButtonMouseOverColor"))

        Try
            Me.BackColor = lColorFormBackground
            Me.pnlTitlebg.BackColor = lColorFormTitle

            Me.pnlTitlebg.BackgroundImage = My.Resources.rescString.publish_screen_topbar
            Me.btnOk.BackColor = lColorFormaccentBackground
            Me.btnOk.BackgroundImage = My.Resources.rescString.Final_Button_gradient
            Me.btnOk.FlatAppearance.MouseDownBackColor = lColorFormButtonMouseOver
            Me.btnOk.FlatAppearance.MouseOverBackColor = lColorFormButtonMouseOver

            lblBottomText.Text = Utils.GetString("CopyRight_Text")

            ' The remaining-days label stays hidden unless the essential pack turns out to be in
            ' extended mode below.
            Me.lblRemainingDays.Visible = False
            ' The mode check ignores case, so "Trial" or "TRIAL" also adds the evaluation suffix.
            If lObjLicense.Mode.ToLower.Equals("trial") Then
                lblVersionNo.Text = GlobalVars.ApplicationControllerInst.EvrestVersion & " " & Utils.GetString("EvalVersion")
            Else
                lblVersionNo.Text = GlobalVars.ApplicationControllerInst.EvrestVersion
            End If

            ' A serial key of "na" in any case hides both serial-key controls. Any other key is
            ' shown upper-cased.
            If lObjLicense.SerialKey.ToLower.Equals("na") Then
                lblSerialKey.Text = ""
                txtSerialkeyno.Text = ""
                lblSerialKey.Visible = False
                txtSerialkeyno.Visible = False
            Else
                lblSerialKey.Text = Utils.GetString("SERIAL_KEY") & "   :"

                txtSerialkeyno.Text = UCase(lObjLicense.SerialKey)
                txtSerialkeyno.Select()
                lintEssentialPackIndex = lObjLicense.GetEssentialPackIndex()

                ' The extended-days count is appended to the label's existing designer text, so
                ' the label shows that text followed by the number.
                If lObjLicense.PackList(lintEssentialPackIndex).ExtendedMode Then
                    lblRemainingDays.Visible = True
                    lblRemainingDays.Text = lblRemainingDays.Text & lObjLicense.PackList(lintEssentialPackIndex).ExtendedDays
                End If
            End If
            ' When no updated version is known, "0" is shown after the label text.
            If GlobalVars.ApplicationControllerInst.UpdatedVersion Is Nothing Then
                lblUpdatedVersion.Text = Utils.GetString("Updated_Version") & " " & "0"
            Else
                lblUpdatedVersion.Text = Utils.GetString("Updated_Version") & " " & GlobalVars.ApplicationControllerInst.UpdatedVersion
            End If
        Catch ex As Exception
            'Write into the Logfile/EventLog and Ignore the Exception
            Utils.LogException(ex, "AboutBox.AboutBox_Load")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the mailto URL by hand. Each %0A is a URL-encoded line feed, so the body breaks into
    ''' lines in the mail client.
    ''' </summary>
    Private Sub lnkMailRaptivity_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkMailRaptivity.LinkClicked
        Try
            Dim lstrMailBody As String = String.Empty
            Dim lstrSubject As String = String.Empty
            Dim lstrToID As String = "support@vendor.example"
            Dim lstrRaptivityUnInstallerURL As String = String.Empty
            Dim lstrTemp As String = String.Empty
            lstrSubject = "A Query to Raptivity Support"
            lstrMailBody = "Hello Support,%0A%0A"
            lstrMailBody = lstrMailBody & "I have a query/issue with Raptivity as mentioned below:" & "%0A%0A"
            lstrMailBody = lstrMailBody & "................................................................................%0A%0A%0A"
            lstrMailBody = lstrMailBody & ".................PLEASE DO NOT DELETE THIS INFORMATION. WE WILL BE USING IT TO SERVE YOU BETTER.........................."
            lstrMailBody = lstrMailBody & "%0A%0A" & "Serial Key: " & Utils.LicenseObject.SerialKey
            lstrMailBody = lstrMailBody & "%0A" & "Raptivity version : " & GlobalVars.ApplicationControllerInst.EvrestVersion
            lstrMailBody = lstrMailBody & "%0A%0A" & "Packs Installed: "

            Dim llngCount As Integer
            ' Writes one numbered line per pack, counting from 1, and reads Utils.LicenseObject
            ' rather than the lObjLicense field. For example, the first pack gives "1. name  V:
            ' version  Activated:  flag".
            For llngCount = 0 To Utils.LicenseObject.PackList.Count - 1
                lstrMailBody = lstrMailBody & "%0A" & llngCount + 1 & ". " & Utils.LicenseObject.PackList(llngCount).PackName & "  V: " & Utils.LicenseObject.PackList(llngCount).PackVersion & "  Activated:  " & Utils.LicenseObject.PackList(llngCount).Activated
            Next

            lstrMailBody = lstrMailBody & "%0A%0A" & "Operating System : "

            lstrMailBody = lstrMailBody & "%0A" & "OS FullName: " & My.Computer.Info.OSFullName
            ' The architecture line is best effort. If the first processor's Identifier contains
            ' "x86", the body reports 32 bit; any other value reports 64 bit; any failure is
            ' swallowed and the line is left out.
            Try
                Using lstrOSRegistryKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Hardware\Description\System\CentralProcessor\0")
                Dim lstrEnvironementBit As String = lstrOSRegistryKey.GetValue("Identifier").ToString()
                If lstrEnvironementBit.Contains("x86") Then
                    lstrMailBody = lstrMailBody & "%0A" & "OS Architecture: 32 bit Machine" & "%0A%0A"
                Else : lstrMailBody = lstrMailBody & "%0A" & "OS Architecture: 64 bit Machine" & "%0A%0A"
                End If
                End Using
            Catch ex As Exception
            End Try

            Try
                ' If starting the mailto handler throws, the Catch opens the contact page in
                ' Internet Explorer from the Program Files folder, maximized and focused.
                Process.Start("mailto:" & lstrToID & "?subject=" & lstrSubject & "&body=" & lstrMailBody)
            Catch ex As Exception
                lstrRaptivityUnInstallerURL = "http://www.vendor.example/contact"
                lstrTemp = Environ$("PROGRAMFILES")
                Call Shell("" & lstrTemp & "\Internet Explorer\iexplore.exe " & lstrRaptivityUnInstallerURL, vbMaximizedFocus)
            End Try
        Catch ex As Exception
            'Write into the Logfile/EventLog and Ignore the Exception
            Utils.LogException(ex, "AboutBox.lnkMailRaptivity_LinkClicked")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the browser command from the PROGRAMFILES environment variable plus the Internet
    ''' Explorer subfolder, then starts it maximized with focus. Any exception is logged.
    ''' </summary>
    Private Sub lnkWebSiteaddress_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Dim lstrTemp As String = String.Empty
        Dim lstrWebSiteUrl As String = String.Empty
        Try
            lstrWebSiteUrl = "http://www.vendor.example/index.html"
            lstrTemp = Environ$("PROGRAMFILES")
            Call Shell("" & lstrTemp & "\Internet Explorer\iexplore.exe " & lstrWebSiteUrl, vbMaximizedFocus)
        Catch ex As Exception
            'Write into the Logfile/EventLog and Ignore the Exception
            Utils.LogException(ex, "AboutBox.lnkWebSiteaddress_LinkClicked")
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            Me.Close()
        Catch ex As Exception
            'Write into the Logfile/EventLog and Ignore the Exception
            Utils.LogException(ex, "AboutBox.btnOk_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The close picture behaves exactly like the OK button.
    ''' </summary>
    Private Sub pic_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_close.Click
        Try
            Me.Close()
        Catch ex As Exception
            'Write into the Logfile/EventLog and Ignore the Exception
            Utils.LogException(ex, "AboutBox.pic_close_Click")
        End Try
    End Sub

    Private Sub pnllogo_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnllogo.Paint
        ' Draws a 1-pixel light-gray border. Subtracting 2 keeps the right and bottom edges inside
        ' the panel; for example, a 100-pixel-wide panel gets a border from x 0 to x 98.
        Dim p As New Pen(Color.LightGray, 1)
        e.Graphics.DrawRectangle(p, 0, 0, pnllogo.Width - 2, pnllogo.Height - 2)
        p.Dispose()
    End Sub

    Private Sub pnlWarning_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlWarning.Paint
        ' Draws the same border as the logo panel.
        Dim p As New Pen(Color.LightGray, 1)
        e.Graphics.DrawRectangle(p, 0, 0, pnlWarning.Width - 2, pnlWarning.Height - 2)
        p.Dispose()
    End Sub

    Private Sub AboutBox_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown, lblTitle.MouseDown, pnlTitlebg.MouseDown
        ' The form location and MousePosition are both in screen coordinates, so their difference
        ' is the grab point. Pressing on the form, the title label or the title panel starts a
        ' drag.
        _xDifference = MousePosition.X - Me.Location.X
        _yDifference = MousePosition.Y - Me.Location.Y
        _mouseDown = True
    End Sub

    Private Sub AboutBox_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove, lblTitle.MouseMove, pnlTitlebg.MouseMove
        If _mouseDown Then
            Dim myPoint As Point
            ' Keeps the grab offset while moving. For example, a cursor at (500,300) with offset
            ' (40,10) puts the form at (460,290).
            myPoint = New Point(MousePosition.X - _xDifference, MousePosition.Y - _yDifference)
            Me.Location = myPoint
        End If
    End Sub

    Private Sub AboutBox_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp, lblTitle.MouseUp, pnlTitlebg.MouseUp
        ' Clearing the flag stops MouseMove from repositioning the form.
        _mouseDown = False
    End Sub

    Private Sub AboutBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Only Escape closes the form; other keys are ignored.
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            'Write into the Logfile/EventLog and Ignore the Exception
            Utils.LogException(ex, "AboutBox.AboutBox_KeyDown")
        End Try
    End Sub

#End Region

End Class
