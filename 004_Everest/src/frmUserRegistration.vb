' Runs a borderless registration dialog that collects a user's name, e-mail, organization and
' country and reports them to a registration web address. On load it applies theme colours from
' the string table, fills the country list from CountriesDetails.xml and widens the inputs to fit
' the longest country name. Register Now validates the inputs, rewrites the license file, sends
' the fields as a query string and records the server's answer in the license's userRegistration
' attribute before opening the main window. The three mouse handlers share the drag offset and
' flag fields so the title area can move the window.
Imports System.IO
Imports System.Xml

Public Class frmUserRegistration
#Region "Fields"
    Dim connectionString As String = "Integrated Security=SSPI;Initial Catalog=LicenseDb;Data Source=localhost;"
    ''' <summary>
    ''' xmldoc holds the country file, while objxmlDocument and xmlnode are reused for each license
    ''' file pass and set to Nothing after it.
    ''' </summary>
    Dim xmldoc As XmlDataDocument = New XmlDataDocument
    Dim objxmlDocument As XmlDocument = New XmlDocument
    Dim xmlnode As XmlNodeList
    Private _mouseDown As Boolean = False
    ''' <summary>
    ''' Offset between the cursor and the form's top-left corner, captured on mouse down so the form
    ''' keeps its position relative to the cursor while dragged.
    ''' </summary>
    Private _xDifference, _yDifference As Integer
    ''' <summary>
    ''' Shared loop counter used when filling the country list.
    ''' </summary>
    Private i As Integer
    
    Const CLASSNAME As String = "UserRegistration"
#End Region
   
#Region "Events"
    Private Sub btnRegisterLater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegisterLater.Click
        Try
            ' Closed, not disposed: this form is still in its modal loop here, and under Mono one
            ' disposed there never leaves it (the main window then does not show).
            Me.Close()
            ' ShowDialog blocks until the main window closes, so this handler does not return
            ' until then.
            GlobalVars.EverestMainInst.ShowDialog()
        Catch ex As Exception
            LogException(ex, "UserRegistration.btnRegisterLater_Click")
        End Try
    End Sub

#End Region

#Region "Methods"
    Private Sub frmUserRegistration_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim backgroundColor, buttonColor, buttonMouseOverBackColor, titleColor As System.Drawing.Color
        ' The colours are parsed before the Try, so an exception from parsing them is not caught
        ' by this handler's Catch.
        backgroundColor = System.Drawing.ColorTranslator.FromHtml(GetString("FormBackColor"))
        buttonColor = System.Drawing.ColorTranslator.FromHtml(GetString("FormButtonColor"))
        titleColor = System.Drawing.ColorTranslator.FromHtml(GetString("FormTitleColor"))
        buttonMouseOverBackColor = System.Drawing.ColorTranslator.FromHtml(GetString("FormButtonMouseOverColor"))
        Try
            Me.BackColor = backgroundColor
            pnlTitlebg.BackColor = titleColor
            pnlTitlebg.BackgroundImage = My.Resources.rescString.publish_screen_topbar
            btnRegisterNow.BackColor = buttonColor
            btnRegisterNow.BackgroundImage = My.Resources.rescString.Final_Button_gradient
            btnRegisterNow.FlatAppearance.MouseDownBackColor = buttonMouseOverBackColor
            btnRegisterNow.FlatAppearance.MouseOverBackColor = buttonMouseOverBackColor
            btnRegisterLater.BackColor = buttonColor
            btnRegisterLater.BackgroundImage = My.Resources.rescString.Final_Button_gradient
            btnRegisterLater.FlatAppearance.MouseDownBackColor = buttonMouseOverBackColor
            btnRegisterLater.FlatAppearance.MouseOverBackColor = buttonMouseOverBackColor
            Dim CountriesDetailsXmlfileName As String = ApplicationInstallPath & "\CountriesDetails.xml"
            Me.Text = ApplicationName
            xmldoc.Load(CountriesDetailsXmlfileName)
            xmlnode = xmldoc.GetElementsByTagName("CountryInfo")
            ' Each child of the first CountryInfo element supplies one list item from its name
            ' attribute, in file order; the Register Now check rejects the item whose text is
            ' "---Select Country---".
            For i = 0 To xmlnode(0).ChildNodes.Count - 1
                cmbCountry.Items.Add(xmlnode(0).ChildNodes.Item(i).Attributes("name").Value)
            Next
            cmbCountry.SelectedIndex = 0
            Dim LengthOfItem As Integer
            Dim k As Integer
            ' Leaves in LengthOfItem the index of the longest item, starting from 0; the
            ' comparison is strict, so on a tie the earlier item wins. Example: "Chad", "Brazil",
            ' "Canada" gives index 1, since "Canada" is no longer than "Brazil".
            For k = 0 To (cmbCountry.Items.Count - 1)
                LengthOfItem = IIf((cmbCountry.Items(k).Length > cmbCountry.Items(LengthOfItem).Length), k, LengthOfItem)
            Next
            Using g As System.Drawing.Graphics = cmbCountry.CreateGraphics()
                ' The measured width of the longest name plus a fixed 50-pixel margin becomes the
                ' combo width, which the three text boxes then copy so the inputs line up.
                cmbCountry.Width = CInt(g.MeasureString(Me.cmbCountry.Items(LengthOfItem), Me.cmbCountry.Font).Width + 50)
            End Using
            Me.txtUserName.Width = cmbCountry.Width
            Me.txtUserEmail.Width = cmbCountry.Width
            Me.txtOrganization.Width = cmbCountry.Width
            CountriesDetailsXmlfileName = Nothing
            xmlnode = Nothing
            Dim dirPath As String
            Dim fileName As String
            dirPath = ApplicationInstallPath
            fileName = ApplicationName & ".ico"
            ' The icon file is named after the application and read from the install folder; for
            ' an application named X this loads X.ico.
            Me.Icon = New Icon(Path.Combine(dirPath, fileName))
            Me.Text = ApplicationName
            lblRegistrationFailed.Visible = False
            lblRegistrationFailed.Text = ""
        Catch ex As Exception
            LogException(ex, "UserRegistration.UserRegistration_Load")
        End Try
    End Sub
    Private Sub btnRegisterNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegisterNow.Click
        Dim userNameHasErrors, emailAddressHasErrors As Boolean
        Dim registerUserUrl, mode, gototag As String
        Dim crypto As FusionCryptoLayer.FusionCryptography
        Dim objResStream As Stream
        Dim objRequest As Net.WebRequest
        Dim objResponse As Net.WebResponse
        Dim objreader As StreamReader = Nothing
        lblRegistrationFailed.Visible = False
        lblRegistrationFailed.Text = ""
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Both validators run before either flag is checked, so both error icons can show at
            ' once; each one focuses its own box on failure, so the e-mail box ends up focused
            ' when both fail.
            If CheckForValidUserName(txtUserName.Text) = True Then
                ErrorProviderForName.SetError(txtUserName, "")
                userNameHasErrors = False
            Else
                txtUserName.Focus()
                userNameHasErrors = True
            End If

            If CheckForValidEmailAddress(txtUserEmail.Text) = True Then
                ErrorProviderForEmail.SetError(txtUserEmail, "")
                emailAddressHasErrors = False
            Else
                txtUserEmail.Focus()
                emailAddressHasErrors = True
            End If
            ' The country check exits at once, before the name and e-mail flags are tested.
            If cmbCountry.Text.Equals("---Select Country---") Then
                ErrorProviderForCountry.SetError(cmbCountry, GetString("SelectCountry"))
                cmbCountry.Focus()
                Exit Sub
            End If
          
            If userNameHasErrors = True OrElse emailAddressHasErrors = True Then
                Exit Sub
            End If

            ' Reads the mode attribute and SerialKey text of the first LINFO element, then saves
            ' the document to LicenceFilePath and passes its XML text and the same path to
            ' EncryptLicense.
            objxmlDocument = Utils.LoadLicenseXML(LicenceFilePath)
            xmlnode = objxmlDocument.GetElementsByTagName("LINFO")
            mode = xmlnode(0).Attributes("mode").Value
            gototag = objxmlDocument.SelectSingleNode("//LINFO/SerialKey").ChildNodes(0).Value
            objxmlDocument.Save(LicenceFilePath)
            crypto = New FusionCryptoLayer.FusionCryptography

            If IsNothing(crypto) Then
                Exit Sub
            End If
            crypto.EncryptLicense(objxmlDocument.OuterXml, LicenceFilePath)
            objxmlDocument = Nothing
            xmlnode = Nothing
            crypto = Nothing
            ' Each user field is escaped with Uri.EscapeDataString so spaces, ampersands and
            ' equals signs cannot split the query string. Example: "A & B" becomes "A%20%26%20B".
            registerUserUrl = "UserName=" & Uri.EscapeDataString(txtUserName.Text) & "&EmailId=" & Uri.EscapeDataString(txtUserEmail.Text) & "&Organization=" & Uri.EscapeDataString(txtOrganization.Text) & "&Country=" & Uri.EscapeDataString(cmbCountry.Text) & "&SerialKey=" & serialKey & "&LicenseType=" & licenseMode
            objRequest = Net.WebRequest.Create(UserRegistrationUrlPath & "?" & registerUserUrl)
            ' A network or server failure here throws into the Catch, which keeps the dialog open
            ' with the inputs cleared.
            objResponse = objRequest.GetResponse()
            objResStream = objResponse.GetResponseStream()
            objreader = New StreamReader(objResStream)
            Dim strFromStream As String
            Dim Arrnum As Integer
            Dim Arrchar(256) As Char
            ' A single Read of at most 256 characters is taken as the whole reply. Only an exact
            ' match of "Inserted Successfully" counts as success; any other text, including extra
            ' whitespace, takes the failure branch.
            Arrnum = objreader.Read(Arrchar, 0, 256)
            strFromStream = New String(Arrchar, 0, Arrnum)
            If (strFromStream.Equals("Inserted Successfully")) Then
                objxmlDocument = Utils.LoadLicenseXML(LicenceFilePath)
                xmlnode = objxmlDocument.GetElementsByTagName("LINFO")
                ' On success the license records userRegistration as "True", then goes through the
                ' same save-then-EncryptLicense sequence as before the request.
                xmlnode(0).Attributes("userRegistration").Value = "True"
                objxmlDocument.Save(LicenceFilePath)
                crypto = New FusionCryptoLayer.FusionCryptography
                If IsNothing(crypto) Then
                    Exit Sub
                End If
                crypto.EncryptLicense(objxmlDocument.OuterXml, LicenceFilePath)
                objxmlDocument = Nothing
                xmlnode = Nothing
                crypto = Nothing
            Else
                objxmlDocument = Utils.LoadLicenseXML(LicenceFilePath)
                xmlnode = objxmlDocument.GetElementsByTagName("LINFO")
                ' Any other reply records "False" in the license and sets the failure message. The
                ' form still closes below.
                xmlnode(0).Attributes("userRegistration").Value = "False"
                objxmlDocument.Save(LicenceFilePath)
                crypto = New FusionCryptoLayer.FusionCryptography
                If IsNothing(crypto) Then
                    Exit Sub
                End If
                crypto.EncryptLicense(objxmlDocument.OuterXml, LicenceFilePath)
                lblRegistrationFailed.Visible = True
                lblRegistrationFailed.Text = GetString("RegistrationFailed")
                objxmlDocument = Nothing
                xmlnode = Nothing
                crypto = Nothing
            End If
            ' Both server outcomes close this form and open the main window modally. Only an
            ' exception keeps the dialog open.
            ' Closed, not disposed: this form is still in its modal loop here, and under Mono one
            ' disposed there never leaves it (the main window then does not show).
            Me.Close()
            GlobalVars.EverestMainInst.ShowDialog()
        Catch ex As Exception
            ' On any exception the error is logged, the failure message shown and every input
            ' reset, with the country returned to the first list item.
            LogException(ex, "UserRegistration.btnRegisterNow_Click")
            lblRegistrationFailed.Visible = True
            lblRegistrationFailed.Text = GetString("RegistrationFailed")
            Me.txtUserName.Text = ""
            Me.txtUserEmail.Text = ""
            Me.cmbCountry.SelectedIndex = 0
            Me.txtOrganization.Text = ""
        Finally
            ' Restores the arrow cursor on every path, including the early Exit Sub returns from
            ' validation.
            Cursor.Current = Cursors.Arrow
        End Try
    End Sub
    Private Sub txtUserName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserName.Leave
        ' Leave only clears the name error icon when the trimmed text matches; it never sets one,
        ' as CheckForValidUserName does that. The pattern allows letters, apostrophes and
        ' whitespace, 1 to 40 characters, so "O'Neil Smith" passes and "Smith2" fails.
        Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(Trim(txtUserName.Text), "^[a-zA-Z''-'\s]{1,40}$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Try
            If Not Trim(txtUserName.Text).Equals("") Then
                If m.Success Then
                    ErrorProviderForName.SetError(txtUserName, "")
                End If
            End If
        Catch ex As Exception
            LogException(ex, "UserRegistration.txtUserName_Leave")
        End Try
    End Sub
    ''' <summary>
    ''' Sets the matching error message and focuses the name box when it returns False. If an
    ''' exception is caught, no Return runs, so the function yields Boolean's default, False.
    ''' </summary>
    Private Function CheckForValidUserName(ByVal userName As String) As Boolean
        Dim m As System.Text.RegularExpressions.Match
        Try
            ' The name is trimmed before matching, so leading and trailing spaces do not count
            ' toward the 40-character limit.
            m = System.Text.RegularExpressions.Regex.Match(Trim(userName), "^[a-zA-Z''-'\s]{1,40}$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            If Trim(userName) = "" Then
                ErrorProviderForName.SetError(txtUserName, GetString("EnterUserName"))
                txtUserName.Focus()
                Return False
            ElseIf Not m.Success Then
                ErrorProviderForName.SetError(txtUserName, GetString("ValidUserName"))
                txtUserName.Focus()
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            LogException(ex, "UserRegistration.CheckForValidUserName")
        End Try
    End Function
    Private Function CheckForValidEmailAddress(ByVal userEmailAddress As String) As Boolean
        Dim m As System.Text.RegularExpressions.Match
        Try
            m = System.Text.RegularExpressions.Regex.Match(Trim(userEmailAddress), "^(?("")("".+?""@)|(([0-9a-zA-Z]((\.(?!\.))|[-!#\$%&'\*\+/=\?\^`\{\}\|~\w])*)(?<=[0-9a-zA-Z])@))(?(\[)(\[(\d{1,3}\.){3}\d{1,3}\])|(([0-9a-zA-Z][-\w]*[0-9a-zA-Z]\.)+[a-zA-Z]{2,6}))$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            If Trim(userEmailAddress) = "" Then
                ErrorProviderForEmail.SetError(txtUserEmail, GetString("EnterEmailAddress"))
                txtUserEmail.Focus()
                Return False
            ElseIf Not m.Success Then
                ErrorProviderForEmail.SetError(txtUserEmail, GetString("ValidEmailAddress"))
                txtUserEmail.Focus()
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            LogException(ex, "UserRegistration.CheckForValidEmailAddress")
        End Try
    End Function
    Private Sub txtUserEmail_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserEmail.Leave
        Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(Trim(txtUserEmail.Text), "^(?("")("".+?""@)|(([0-9a-zA-Z]((\.(?!\.))|[-!#\$%&'\*\+/=\?\^`\{\}\|~\w])*)(?<=[0-9a-zA-Z])@))(?(\[)(\[(\d{1,3}\.){3}\d{1,3}\])|(([0-9a-zA-Z][-\w]*[0-9a-zA-Z]\.)+[a-zA-Z]{2,6}))$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Try
            ' Clears the e-mail error icon only for a non-blank match and never sets one.
            If m.Success AndAlso (Not Trim(txtUserEmail.Text).Equals("")) Then
                ErrorProviderForEmail.SetError(txtUserEmail, "")
            End If
        Catch ex As Exception
            LogException(ex, "UserRegistration.txtUserEmail_Leave")
        End Try
    End Sub
    Private Sub cmbCountry_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCountry.SelectedIndexChanged
        Try
            ' Clears the country error once any item other than the placeholder text is chosen.
            If Not cmbCountry.Text.Equals("---Select Country---") Then
                ErrorProviderForCountry.SetError(cmbCountry, "")
            End If
        Catch ex As Exception
            LogException(ex, "UserRegistration.CheckForValidEmailAddress")
        End Try
    End Sub
    Private Sub pic_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_close.Click
        ' Closes the dialog without opening the main window, unlike the two register buttons.
        Me.Close()
    End Sub
    Private Sub frmUserRegistration_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlTitlebg.MouseDown, lblTitle.MouseDown, MyBase.MouseDown
        ' MousePosition and Location are both screen coordinates, so the difference is the
        ' cursor's offset inside the form. Example: form at (100,100) and cursor at (130,110) give
        ' an offset of (30,10).
        _xDifference = MousePosition.X - Location.X
        _yDifference = MousePosition.Y - Location.Y
        _mouseDown = True
    End Sub

    Private Sub frmUserRegistration_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlTitlebg.MouseMove, lblTitle.MouseMove, MyBase.MouseMove
        If _mouseDown Then
            ' Continuing the example, moving the cursor to (200,150) places the form at (170,140).
            Location = New System.Drawing.Point(MousePosition.X - _xDifference, MousePosition.Y - _yDifference)
        End If
    End Sub

    Private Sub frmUserRegistration_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlTitlebg.MouseUp, lblTitle.MouseUp, MyBase.MouseUp
        ' Ends the drag, so later mouse moves no longer reposition the form.
        _mouseDown = False
    End Sub

    Private Sub frmUserRegistration_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Try
            ' Escape closes the dialog the same way as the close picture, without opening the main
            ' window.
            If e.KeyCode = Keys.Escape Then

                ''Command to close this form.
                Me.Close()

            End If

        Catch ex As Exception

            LogException(ex, "UserRegistration.frmUserRegistration_KeyDown")
        End Try

    End Sub

#End Region
    

End Class
