''' <summary>
''' A Windows Forms dialog that previews an interaction in an embedded Flash ActiveX control. The
''' caller fills the public fields before showing the form. Load then sets the title, points the
''' movie at the interaction's file in the temp folder, and sizes and centres the control. When the
''' running movie raises the "getvar" FSCommand, the handler sends back the XML path and the
''' picture, sound and video folders, both as separate variables and as one separator-joined string.
''' Escape or the close button disposes the form, and F5 reloads the movie.
''' </summary>
Public Class frmPreviewHandler
    Inherits System.Windows.Forms.Form

    Private Const CLASSNAME As String = "frmPreviewHandler"
    ''' <summary>
    ''' Required unless mbExampleFlag is True: Load reads its name, size and codebase, and the
    ''' FSCommand handler reads OutputType.
    ''' </summary>
    Public musrInteraction As Interaction
    Public mstrFlashfilePath As String
    Public mstrXMlPath As String
    Public mstrInteractionName As String = ""
    ''' <summary>
    ''' When True, Load only sets the title, so the caller must supply mstrFlashfilePath and
    ''' mstrXMlPath itself.
    ''' </summary>
    Public mbExampleFlag As Boolean = False
    ''' <summary>
    ''' The three media folder overrides are used only as a set; if any one of them is empty, the
    ''' global Utils paths replace all three.
    ''' </summary>
    Public mstrPics As String = ""
    Public mstrWaves As String = ""
    Public mstrVideo As String = ""

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Try
            Dim objINI As REnginePathManager.REnginePathManager.INIFile = Utils.INIManager
            Dim strDir As String = objINI.ApplicationInstallPath     'The directory
            Dim strFileName As String = objINI.ApplicationName & ".ico"  'Name of the file
            ' If the icon file is missing or unreadable, the exception is logged and the form
            ' keeps its default icon.
            Me.Icon = New System.Drawing.Icon(System.IO.Path.Combine(strDir, strFileName))
        Catch ex As Exception
            REngineCustomization.Utils.LogException(ex, CLASSNAME & ".New")
        End Try
    End Sub

#Region "flash commands"
    Private Sub axflaPreview_FSCommand(ByVal sender As Object, ByVal e As AxShockwaveFlashObjects._IShockwaveFlashEvents_FSCommandEvent) Handles axflaPreview.FSCommand
        Dim tempCode As String
        Dim i As Integer
        Dim temp As String
        Try
            tempCode = String.Empty
            Select Case e.command
                Case "getvar"
                    tempCode = String.Empty
                    If StrComp(musrInteraction.OutputType.ToUpper, "XML", CompareMethod.Text) = 0 Then
                        i = mstrXMlPath.LastIndexOf(".")
                        ' This swaps the extension for ".xml", so "C:\tmp\trial.dll" becomes
                        ' "C:\tmp\trial.xml". A path with no dot makes i equal -1, Substring
                        ' throws, and the exception is logged.
                        temp = (mstrXMlPath.Substring(0, i)) & ".xml"
                        axflaPreview.SetVariable("xmlPath", temp)
                        tempCode = tempCode & temp
                    Else
                        axflaPreview.SetVariable("xmlPath", mstrXMlPath)
                        tempCode = tempCode & (mstrXMlPath)
                    End If

                    ' Together with the separator that opens the next append, this puts two
                    ' separators between the XML path and the picture folder. The full string is
                    ' xml,S,S,pic,S,sound,S,video,S.
                    tempCode = tempCode & Utils.AS3StringSeparator
                    If mstrPics = "" Or mstrWaves = "" Or mstrVideo = "" Then
                        axflaPreview.SetVariable("picPath", Utils.mgstrPicturePath)
                        axflaPreview.SetVariable("soundPath", Utils.mgstrSoundPath)
                        axflaPreview.SetVariable("videoPath", Utils.mgstrVideoPath)
                        tempCode = tempCode & Utils.AS3StringSeparator & Utils.mgstrPicturePath & Utils.AS3StringSeparator & Utils.mgstrSoundPath & Utils.AS3StringSeparator & Utils.mgstrVideoPath
                    Else
                        axflaPreview.SetVariable("picPath", mstrPics)
                        axflaPreview.SetVariable("soundPath", mstrWaves)
                        axflaPreview.SetVariable("videoPath", mstrVideo)
                        tempCode = tempCode & Utils.AS3StringSeparator & mstrPics & Utils.AS3StringSeparator & mstrWaves & Utils.AS3StringSeparator & mstrVideo
                    End If
                    tempCode = tempCode & Utils.AS3StringSeparator
                    ' The movie receives the same values twice: once as the named variables set
                    ' above, and once as this single combined string.
                    Utils.SetFlashVariableForAS3((tempCode), axflaPreview)
            End Select
        Catch ex As System.Exception
            Utils.LogException(ex, CLASSNAME & ".axflaPreview_FSCommand")
        End Try
    End Sub
#End Region


    Private Sub frmPreviewHandler_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Branding errors are swallowed here so they cannot stop the title and layout code
            ' below from running.
            Try
                If Utils.INIManager.ApplicationName.ToLower().Equals("raptivity presenter") Then
                    btnclose.GlowColor = Color.FromArgb(149, 0, 0)
                    btnclose.BackColor = Color.FromArgb(149, 0, 0)
                    btnclose.ShineColor = Color.FromArgb(172, 53, 42)

                ElseIf Utils.INIManager.ApplicationName.ToLower().Equals("sitejazzer desktop") Then
                    btnclose.GlowColor = Color.FromArgb(6, 103, 65)
                    btnclose.BackColor = Color.FromArgb(0, 53, 9)
                    btnclose.ShineColor = Color.FromArgb(255, 255, 255)

                ElseIf Utils.INIManager.ApplicationName.ToLower().Equals("raptivity") Then
                    btnclose.GlowColor = Color.FromArgb(6, 103, 65)
                    btnclose.BackColor = Color.FromArgb(0, 53, 9)
                    btnclose.ShineColor = Color.FromArgb(255, 255, 255)

                End If
            Catch ex As Exception

            End Try
            If mbExampleFlag Then
                Text = Utils.GetString(101) & " - " & mstrInteractionName
                Exit Sub
            End If
            Text = Utils.GetString(101) & " - " & musrInteraction.InteractionName & " - " & My.Resources.Resource.str279 & musrInteraction.Width & " X " & musrInteraction.Height
            ' The preview reads its data from a fixed file name in the temp folder, which the
            ' FSCommand handler may later rename to .xml.
            mstrXMlPath = Utils.mstrTempFolderPath & "\trial.dll"
            mstrFlashfilePath = Utils.mstrTempFolderPath & "\" & musrInteraction.InteractionCodebase
            axflaPreview.Movie = mstrFlashfilePath
            ' Width and Height are strings. CInt or CDbl throws on non-numeric text, and the outer
            ' Catch then logs the error and leaves the layout below unapplied.
            If Not musrInteraction.Width = "" And Not musrInteraction.Height = "" Then
                axflaPreview.Width = CInt(musrInteraction.Width)
                axflaPreview.Height = CInt(musrInteraction.Height)
                If CDbl(musrInteraction.Width) > 715 Then
                    PreviewPanel.Width = 700
                Else
                    PreviewPanel.Width = 715
                End If
                If CDbl(musrInteraction.Height) > 500 Then
                    PreviewPanel.Height = 500
                Else
                    PreviewPanel.Height = 500
                End If
                Me.Height = 600
                Me.Width = 715
                ' Centres the button horizontally. With a 715-pixel form and a 100-pixel button,
                ' 357.5 - 50 = 307.5, which CInt rounds to even, giving 308.
                btnclose.Left = CInt((Me.Width / 2) - (btnclose.Width / 2))
                If axflaPreview.Width < 715 Then
                    ' Centres a narrower movie in the panel. With a 715-pixel panel and a
                    ' 400-pixel movie, 357.5 - 200 = 157.5, which becomes 158.
                    axflaPreview.Left = CInt((PreviewPanel.Width / 2) - (axflaPreview.Width / 2))
                Else
                    axflaPreview.Left = 0
                End If
                ' Vertical placement follows the same rule as horizontal: centre the movie when it
                ' is shorter than 500, otherwise pin it to the top.
                If axflaPreview.Height < 500 Then
                    axflaPreview.Top = CInt((PreviewPanel.Height / 2) - (axflaPreview.Height / 2))
                Else
                    axflaPreview.Top = 0
                End If
            End If
        Catch ex As Exception
            REngineCustomization.Utils.LogException(ex, CLASSNAME & ".frmPreviewHandler_Load")
        End Try
    End Sub

#Region "Key down and mouse events"
    Private Sub frmPreviewHandler_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Escape Then
                ' Disposing the form closes it without a separate Close call.
                Dispose(True)
            End If
            If e.KeyCode = Keys.F5 Then
                ' Setting Movie to a blank value first forces the control to reload, even though
                ' the path is unchanged.
                axflaPreview.Movie = " "
                axflaPreview.Movie = mstrFlashfilePath
            End If
        Catch ex As Exception
            REngineCustomization.Utils.LogException(ex, CLASSNAME & ".frmPreviewHandler_KeyDown")
        End Try
    End Sub

    Private Sub btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.Click
        Try
            ' Any exception raised during disposal is logged, not passed on to the caller.
            Dispose(True)
        Catch ex As Exception
            REngineCustomization.Utils.LogException(ex, CLASSNAME & ".btnClose_Click")
        End Try
    End Sub
#End Region

End Class
