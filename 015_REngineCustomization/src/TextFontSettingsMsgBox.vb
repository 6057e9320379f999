' A themed message box that styles itself when built and then only waits to be closed. The
' constructor takes the window icon from the licensed install folder and the colours and title
' from string settings. OK, the close image and Escape all close it.
Imports REnginePermitManager.REnginePermitManager
Imports System.IO
Public Class TextFontSettingsMsgBox

#Region "Constructor"
    Public Sub New()
        InitializeComponent()
        Try
            ' The license object gives both the install folder and the app name, so the icon is
            ' read from that folder as the app name plus ".ico".
            Dim clientLicense As License = Utils.LicenseObject

            Dim installationPath As String = clientLicense.ApplicationInstalledPath
            Dim iconName As String = clientLicense.AppName + ".ico"
            Me.Icon = New Icon(Path.Combine(installationPath, iconName))
            ' FromHtml accepts values such as "#RRGGBB" or colour names. A setting it cannot parse
            ' throws and skips all styling after this point.
            Dim formBackColor As System.Drawing.Color = ColorTranslator.FromHtml(Utils.GetString("FormBackColor"))
            Dim formButtonColor As System.Drawing.Color = ColorTranslator.FromHtml(Utils.GetString("FormButtonColor"))
            Dim formTitleColor As System.Drawing.Color = ColorTranslator.FromHtml(Utils.GetString("FormTitleColor"))
            Dim formButtonMouseOverColor As System.Drawing.Color = ColorTranslator.FromHtml(Utils.GetString("FormButtonMouseOverColor"))

            Me.BackColor = formBackColor
            btnOk.BackColor = formButtonColor
            pnlTitle.BackColor = formTitleColor
            pnlTitle.BackgroundImage = My.Resources.Resource.publish_screen_topbar
            ' Pressed and hover states share one colour, so the button does not change look
            ' between the two.
            btnOk.FlatAppearance.MouseDownBackColor = formButtonMouseOverColor
            btnOk.FlatAppearance.MouseOverBackColor = formButtonMouseOverColor
            pnlTextContainer.BackColor = Color.White

            btnOk.BackgroundImage = My.Resources.Resource.Final_Button_gradient
            ' Stretch scales the gradient image to the button's full size.
            btnOk.BackgroundImageLayout = ImageLayout.Stretch


            lblTitle.Text = Utils.GetString("Everest")
        Catch ex As Exception
            ' The exception is logged and not rethrown, so the form still opens with whatever
            ' styling was applied before the failure.
            Utils.LogException(ex, "TextFontSettingsMsgBoxTextFontSettingsMsgBox.New")
        End Try
    End Sub
#End Region

#Region "Button Control Methods"

    ''' <summary>
    ''' Handles OK button click event. Closes the form.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

#End Region

    Private Sub lblMessage2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub picSettingsClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picSettingsClose.Click
        Me.Close()
    End Sub

    Private Sub TextFontSettingsMsgBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Escape gives the same result as OK or the close image.
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
