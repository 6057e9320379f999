' Runs an activation wizard form that hands frame navigation to an ActivationWizardHandler created
' on load. The Next and Back buttons, and Enter in the serial key box, call the handler and then
' copy its enabled flags back onto both buttons. Leaving the wizard asks for confirmation unless
' the handler reports the Finish frame. The lbExitButton flag tells the Closing handler that the
' exit button has already confirmed, so the question is asked only once. The pack checklist keeps
' its core item checked, and the other handlers open help, the log file, links and mail.
Option Explicit On
Imports System.IO

Public Class ActivationWizard
    Inherits System.Windows.Forms.Form
    Private Const CLASSNAME As String = "ActivationWizard"
    Private Const HELP_PAGE As String = "Activation.htm"

    Private _Utils As Utils
    ''' <summary>
    ''' Holds the current frame and the Next/Back enabled state. It stays Nothing until Load runs,
    ''' which is why Closing tests it.
    ''' </summary>
    Private gFormController As ActivationWizardHandler
    ''' <summary>
    ''' Set True just before a confirmed or Finish-frame close so that ActivationWizard_Closing
    ''' skips its own prompt. Reset to False at the start of each exit-button attempt.
    ''' </summary>
    Private lbExitButton As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub ActivationWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The handler receives the form itself, so it is created here, after InitializeComponent
        ' has built the controls.
        gFormController = New ActivationWizardHandler(Me)
        AddHandler KeyDown, AddressOf Me.ActivationWizard_KeyDown
        ' Selecting the first item raises SelectedIndexChanged, which forces the core item checked
        ' if it sits at index 0. An empty list is skipped because index 0 would be out of range.
        If (clbPackList.Items.Count <> 0) Then
            clbPackList.SelectedIndex = 0
        End If

        hlpEditor.HelpNamespace = Utils.GetBelrivoPath & "\help\Belrivo.chm"
    End Sub

    Private Sub btnNext2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext2.Click
        ' Navigation changes the frame first, so the enabled flags read afterwards describe the
        ' new frame.
        gFormController.NavigateToNextFrame()
        btnNext2.Enabled = gFormController.IsNextButtonEnabled
        btnBack2.Enabled = gFormController.IsPreviousButtonEnabled
    End Sub

    Private Sub btnBack2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack2.Click
        gFormController.NavigateToPreviousFrame()
        btnNext2.Enabled = gFormController.IsNextButtonEnabled
        btnBack2.Enabled = gFormController.IsPreviousButtonEnabled

    End Sub

    Private Sub btnExit2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit2.Click
        Try
            ' Cleared on entry so that a declined prompt leaves Closing free to ask again on a
            ' later close attempt.
            lbExitButton = False
            ' On the Finish frame activation is complete, so the form closes without asking.
            If gFormController.CurrentFrame = ActivationWizardHandler.Frame.Finish Then
                lbExitButton = True
                Me.Close()
                Exit Sub
            End If

            If (MsgBox(Utils.GetString("NO_ACTIVATION_COMPLETED"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Utils.GetString(1026))) = MsgBoxResult.Yes Then

                ' Only on the SerialKey frame is the pending ActivationRequest entry removed
                ' through FileManager before closing.
                If gFormController.CurrentFrame = ActivationWizardHandler.Frame.SerialKey Then
                    Dim FileManagerObj As New FileManager
                    FileManagerObj.DeleteFileEntry("ActivationRequest")
                End If
                lbExitButton = True
                Me.Close()
            Else
                ' Declining resets DialogResult to None so that a modal dialog stays open.
                Me.DialogResult = DialogResult.None
            End If
        Catch ex As Exception
            Utils.LogException("ActivationWizard.btnExit2_Click, " & ex.Source, ex.Message, False)
        End Try
    End Sub


    'DIP.Algo: Method to set help file namespace
    ' ------------------
    'PARAMETERS: filename: full path of the help file
    'RETURN VALUE: None
    'DESCRIPTION: Sets Namespace property of Help provider object
    ' ------------------
    Public Sub SetHelpFileNamespace(ByVal filename As String)
        hlpEditor.HelpNamespace = filename
    End Sub

    Private Sub linkActivate_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkActivate.LinkClicked
        Try
            System.Diagnostics.Process.Start(Utils.OfflineActivationUrl)
        Catch ex As Exception
            Utils.LogException("ActivationWizard.linkActivate_LinkClicked, " & ex.Source, ex.Message, False)
        End Try
    End Sub

    'DIP.Algo: Method to handle support link
    ' ------------------
    'PARAMETERS: 2
    'RETURN VALUE: None
    'DESCRIPTION: Method to handle support link from the welcome frame (Online activation)
    ' ------------------
    Private Sub linkSupport_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start("mailto:support@vendor.example")
        Catch ex As Exception
            Utils.LogException("ActivationWizard.linkSupport_LinkClicked, " & ex.Source, ex.Message, False)
        End Try
    End Sub

    Private Sub linksamples_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start("http://www.vendor.example/Demo%20Courses/Interactivity%20Builder%20Sample%20Course/Content/All.htm")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub linkWebinar_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start("http://vendor.example/Webinar/webinar_registration.htm")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub linkNewsLetter_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start("http://vendor.example/News%20And%20Events/news.htm")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Escape goes through the exit button path, including its confirmation, rather than closing
    ''' directly.
    ''' </summary>
    Private Sub ActivationWizard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        If e.KeyValue = System.Windows.Forms.Keys.F1 Then
            hlpEditor.SetShowHelp(Me, True)
            hlpEditor.SetHelpKeyword(Me, HELP_PAGE)
            ' Opens the fixed topic in the compiled help file whose path is set in Load or by
            ' SetHelpFileNamespace. This is the same sequence as btnHelp_Click.
            Help.ShowHelp(Me, hlpEditor.HelpNamespace, HelpNavigator.Topic, HELP_PAGE)
        End If

        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            btnExit2_Click(sender, e)
        End If

    End Sub

    Private Sub linkSupport_LinkClicked_1(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkSupport.LinkClicked
        Try
            System.Diagnostics.Process.Start("mailto:support@vendor.example")
        Catch ex As Exception
            Utils.LogException("ActivationWizard.linkSupport_LinkClicked, " & ex.Source, ex.Message, False)
        End Try
    End Sub

    'DIP.Algo: Method to handle View log button
    ' ------------------
    'PARAMETERS: 2
    'RETURN VALUE: None
    'DESCRIPTION: Method to handle viewlog button( Launches License_ViewLog.txt file in default text editor )
    ' ------------------
    Private Sub btnViewLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewLog.Click
        Try
            ' The log sits under the machine-wide application data folder, not the user profile.
            ' Process.Start opens it with the program associated with .txt files, and any
            ' exception, such as a missing file, is only logged.
            Dim ApplicationData As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
            System.Diagnostics.Process.Start(ApplicationData & "\Belrivo\License_ViewLog.txt")
        Catch ex As Exception
            Utils.LogException("ActivationWizard.btnViewLog_Click, " & ex.Source, ex.Message, False)
        End Try

    End Sub

    Private Sub txtSerialkey_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSerialkey.KeyUp
        ' Enter in the serial key box acts like the Next button, including refreshing both button
        ' states.
        If e.KeyValue = System.Windows.Forms.Keys.Enter Then
            gFormController.NavigateToNextFrame()
            btnNext2.Enabled = gFormController.IsNextButtonEnabled
            btnBack2.Enabled = gFormController.IsPreviousButtonEnabled

        End If
    End Sub

    Private Sub ActivationWizard_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            If Not gFormController Is Nothing Then
                ' Skipped when the exit button has already confirmed. Otherwise a window close
                ' (title bar, Alt+F4) gets the same Finish check and confirmation as
                ' btnExit2_Click, with a different message key.
                If Not lbExitButton Then
                    If gFormController.CurrentFrame = ActivationWizardHandler.Frame.Finish Then
                        lbExitButton = True
                        Me.Close()
                        Exit Sub
                    End If
                    If (MsgBox(Utils.GetString("NO_PACK_ACTIVATED"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Utils.GetString(1026))) = MsgBoxResult.Yes Then

                        If gFormController.CurrentFrame = ActivationWizardHandler.Frame.SerialKey Then
                            Dim FileManagerObj As New FileManager
                            FileManagerObj.DeleteFileEntry("ActivationRequest")
                        End If
                        lbExitButton = True
                        Me.Close()
                    Else
                        Me.DialogResult = DialogResult.None
                        ' Cancelling the event is what keeps the form open when the user answers
                        ' No.
                        e.Cancel = True
                    End If

                End If
            End If
        Catch ex As Exception
            Utils.LogException("ActivationWizard.ActivationWizard_Closing, " & ex.Source, ex.Message, False)
        End Try
    End Sub

    Private Sub clbPackList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clbPackList.SelectedIndexChanged
        ' The binary comparison makes the match case sensitive. Only this core item is forced to
        ' stay checked, and if it is already checked the Next button is re-enabled.
        If StrComp(clbPackList.Items(clbPackList.SelectedIndex), "Belrivo Software (Required) with included Essential Pack", CompareMethod.Binary) = 0 Then
            If Not clbPackList.GetItemChecked(clbPackList.SelectedIndex) Then
                clbPackList.SetItemChecked(clbPackList.SelectedIndex, True)
            Else
                btnNext2.Enabled = True
            End If
        End If
    End Sub

    'DIP.Algo: Method to handle Help button
    ' ------------------
    'PARAMETERS: 2
    'RETURN VALUE: None
    'DESCRIPTION: Handles HTML Help button click ( Launches help page )
    ' ------------------
    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Try
            hlpEditor.SetShowHelp(Me, True)
            hlpEditor.SetHelpKeyword(Me, HELP_PAGE)
            Help.ShowHelp(Me, hlpEditor.HelpNamespace, HelpNavigator.Topic, HELP_PAGE)
        Catch ex As Exception
            Utils.LogException("ActivationWizard.btnHelp_Click, " & ex.Source, ex.Message, False)

        End Try
    End Sub

    Private Sub clbPackList_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles clbPackList.LostFocus
        Dim bIsMiniPack As Boolean
        Dim nCorePackIndex As Integer
        Dim RequiredPack As String

        ' prmIsMiniPack is passed ByRef, so GetCorePackIndex reports which of the two core item
        ' names it matched. The flag then selects the name to compare against.
        nCorePackIndex = GetCorePackIndex(bIsMiniPack)
        If bIsMiniPack = True Then
            RequiredPack = "Belrivo Zest Software"
        Else
            RequiredPack = "Belrivo Software (Required) with included Essential Pack"
        End If
        ' If neither name is in the list the index comes back as 0, and the comparison then fails
        ' unless item 0 happens to be the required name.
        If StrComp(clbPackList.Items(nCorePackIndex), RequiredPack, CompareMethod.Binary) = 0 Then
            If Not clbPackList.GetItemChecked(nCorePackIndex) Then
                MsgBox(" You need to select " & RequiredPack & " for Activation.", MsgBoxStyle.Information, "Belrivo")
                ' Re-checking after the message means the core item cannot be left unchecked by
                ' moving focus away from the list.
                clbPackList.SetItemChecked(nCorePackIndex, True)
            Else
                btnNext2.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the first index holding either core item name, scanning upward from 0. For example,
    ''' with the first name at index 2 and the second at index 1, it returns 1 with the flag set
    ''' True. With no match, or after an exception, the function ends without Return, so it yields 0
    ''' (the Integer default) and leaves the flag unchanged.
    ''' </summary>
    Private Function GetCorePackIndex(Optional ByRef prmIsMiniPack As Boolean = False) As Integer
        Dim x As Integer
        Try
            'If Belrivo software is found then it is main software
            For x = 0 To clbPackList.Items.Count - 1
                If clbPackList.Items(x) = "Belrivo Software (Required) with included Essential Pack" Then
                    Return x
                End If
                If clbPackList.Items(x) = "Belrivo Zest Software" Then
                    prmIsMiniPack = True
                    Return x
                End If
            Next
        Catch ex As Exception

        End Try
    End Function

    Private Sub tbRequest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbRequest.Click
        ' Selects the whole content of the box on each click.
        tbRequest.SelectAll()
    End Sub
End Class
