Public Class frmRenameFolder
    Private Const CLASSNAME As String = "frmRenameFolder.vb"
    Dim gblApplicationName As String = String.Empty

    ''' <summary>
    ''' Property for get/set text
    ''' </summary>
    ''' <value>Folder name</value>
    ''' <returns> return the Folder name</returns>
    ''' <remarks>call on get time the property returns folder name and set the FolderName property assign the text to FolderName</remarks>

    Public Property FolderName() As String
        Get
            Return txtNodeName.Text
        End Get
        Set(ByVal value As String)
            txtNodeName.Text = value
        End Set
    End Property

    ''' <summary>
    ''' for initialize  form
    ''' </summary>
    ''' <remarks> call when form is created; sets the label text, icon, colours and other form components</remarks>

    Public Sub New()
        InitializeComponent()
        Me.lblNodeName.Text = Utils.GetString("RenameFolderLabel")
        Dim objREnginePathManager As REnginePathManager.REnginePathManager.INIFile = Utils.INIManager
        Dim strIniFilePath As String = ""

        Try

            Dim strApplicationInstallPath As String = objREnginePathManager.ApplicationInstallPath
            gblApplicationName = objREnginePathManager.ApplicationName
            Dim _strICONFileName As String = objREnginePathManager.ApplicationName & ".ico"
            Me.Icon = New Icon(IO.Path.Combine(strApplicationInstallPath, _strICONFileName))
            Dim formBgColor As Color = ColorTranslator.FromHtml(My.Resources.Resource.FormBackColor)
            Dim formButtonColor As Color = ColorTranslator.FromHtml(My.Resources.Resource.FormButtonColor)
            Dim formTitleColor As Color = ColorTranslator.FromHtml(My.Resources.Resource.FormTitleColor)
            Dim formButtonMouseOverColor As Color = ColorTranslator.FromHtml(My.Resources.Resource.FormButtonMouseOverColor)
            Me.BackColor = formBgColor
            Me.pnlTitle.BackColor = formTitleColor
            Me.pnlTitle.BackgroundImage = My.Resources.Resource.publish_screen_topbar
            Me.pnlContainer.BackColor = Color.White
            Me.lblTitle.Text = gblApplicationName
            Me.txtNodeName.Focus()
            Me.txtNodeName.Select()
            Me.btnCancel.BackgroundImageLayout = ImageLayout.Stretch
            Me.btnCancel.BackColor = formButtonColor
            Me.btnCancel.BackgroundImage = My.Resources.Resource.Button_gradient
            Me.btnCancel.FlatAppearance.MouseDownBackColor = formButtonMouseOverColor
            Me.btnCancel.FlatAppearance.MouseOverBackColor = formButtonMouseOverColor
            Me.btnOK.BackgroundImageLayout = ImageLayout.Stretch
            Me.btnOK.BackColor = formButtonColor
            Me.btnOK.BackgroundImage = My.Resources.Resource.Button_gradient
            Me.btnOK.FlatAppearance.MouseDownBackColor = formButtonMouseOverColor
            Me.btnOK.FlatAppearance.MouseOverBackColor = formButtonMouseOverColor
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".New")
        End Try
    End Sub

    ''' <summary>
    ''' handle click event of OK button and check whether FolderName is empty or not
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks> call on click time of OK button if text is empty we display message box like aleart then DialogResult is none</remarks>

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If String.IsNullOrEmpty(txtNodeName.Text) Then
            System.Windows.Forms.MessageBox.Show(Utils.GetString("BlankFolderName"), gblApplicationName, MessageBoxButtons.OK)
            Me.DialogResult = Windows.Forms.DialogResult.None
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' handle click event of cancel button; the button's DialogResult closes the form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks> call when click to the Cancel button</remarks>

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        'do nothing
    End Sub

    ''' <summary>
    ''' using for focus to Textbox
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks> initially called when form was loaded</remarks>

    Private Sub frmRenameFolder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtNodeName.Focus()
        Me.txtNodeName.Select()
    End Sub

    ''' <summary>
    ''' handle key press event on FolderName text box and filter charaters by their Ascii code;
    ''' only allow upper and lower case letters, spaces, digits, hyphens, underscores and backspace
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks> call time of key press event hadle and filter charaters</remarks>

    Private Sub txtNodeName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNodeName.KeyPress
        Select Case Asc(e.KeyChar)
            Case 48 To 57 : e.Handled = False ' 0 to 9
            Case 65 To 90 : e.Handled = False ' A to Z
            Case 97 To 122 : e.Handled = False ' a to z
            Case 32 : e.Handled = False ' Spaces
            Case 8 : e.Handled = False 'backspace
            Case 45 : e.Handled = False 'hyphen
            Case 95 : e.Handled = False 'underscore
            Case Else
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Handle close button click event 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks> call time of click on sender we close the form.</remarks>

    Private Sub picCloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picCloseButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Handle exit from form by presssing escape key.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks> call time of key down event press escape key event will closing the form</remarks>

    Private Sub frmRenameFolder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
