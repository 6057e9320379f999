' Dialog for choosing the on-screen size of the interactivity view, starting from the native
' dimensions held in swfWidth and swfHeight, which callers must set before the form loads because
' the Load handler scales from them. On load it derives MaxWidth and MaxHeight by stretching the
' swf along its longer side to the primary screen. The height and width boxes take digits only. On
' Enter or on losing focus, each box is clamped to its maximum, reset if it equals a
' resource-defined value, and then used to recompute the other box so the swf aspect ratio holds.
' OK copies both texts into ViewHeight and ViewWidth and pushes them to the global interactivity
' editor, and Restore Default writes the swf size back into the boxes.
Option Explicit On

Imports System.ArithmeticException
Imports System.Drawing
Imports REnginePublisher.frmPublisher
Imports REnginePathManager.REnginePathManager
Imports REnginePermitManager.REnginePermitManager
Imports REngineSpellChecker.REngineSpellChecker

Public Class frmInteractivitySettings

#Region "Fields"
    Private Const CLASSNAME As String = "frmInteractivitySettings"
    Private CONST_HEIGHT = 500
    Private CONST_WIDTH = 780
    ''' <summary>
    ''' Text of the two boxes as accepted on OK; the boxes also fall back to these values when they
    ''' hold non-numeric text.
    ''' </summary>
    Private _ViewWidth As String
    Private _ViewHeight As String
    ''' <summary>
    ''' Upper limits for the boxes, computed in the Load handler from the screen size and the swf
    ''' aspect ratio.
    ''' </summary>
    Private _MaxHeight As Integer
    Private _MaxWidth As Integer
    ''' <summary>
    ''' Native swf size; every ratio used to keep the two boxes in proportion is taken from these
    ''' two values.
    ''' </summary>
    Private _swfWidth As Integer
    Private _swfHeight As Integer
    ''' <summary>
    ''' Cross-gates the two LostFocus handlers. While one box is correcting itself and pulling focus
    ''' back, its flag is False, so the other box's LostFocus skips its checks.
    ''' </summary>
    Private _IsValidHeight As Boolean = True
    Private _IsValdiWidth As Boolean = True
    Private _SettingsChanged As Boolean = False

#End Region

#Region "Members"


    Public Property ViewHeight() As String
        Get
            Return _ViewHeight
        End Get
        Set(ByVal Value As String)
            _ViewHeight = Value
        End Set
    End Property

    Public Property ViewWidth() As String
        Get
            Return _ViewWidth
        End Get
        Set(ByVal Value As String)
            _ViewWidth = Value
        End Set
    End Property

    Public Property MaxHeight() As Integer
        Get
            Return _MaxHeight
        End Get
        Set(ByVal value As Integer)
            _MaxHeight = value
        End Set
    End Property

    Public Property MaxWidth() As Integer
        Get
            Return _MaxWidth
        End Get
        Set(ByVal value As Integer)
            _MaxWidth = value
        End Set
    End Property
    'SWF width
    Public Property swfWidth() As Integer
        Get
            Return _swfWidth
        End Get
        Set(ByVal value As Integer)
            _swfWidth = value
        End Set
    End Property

    'SWF height
    Public Property swfHeight() As Integer
        Get
            Return _swfHeight
        End Get
        Set(ByVal value As Integer)
            _swfHeight = value
        End Set
    End Property

    Public Property SettingsChanged() As Boolean
        Get
            Return _SettingsChanged
        End Get
        Set(ByVal value As Boolean)
            _SettingsChanged = value
        End Set
    End Property


#End Region


    ''' <summary>
    ''' Loads the window icon from the install path plus the application name with ".ico". A missing
    ''' or bad file is only logged, and the form keeps its default icon.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Try
            Dim sInstallationPath, sLogoName As String
            With INIManager
                sInstallationPath = .ApplicationInstallPath
                sLogoName = .ApplicationName & ".ico"
            End With
            Me.Icon = New Icon(System.IO.Path.Combine(sInstallationPath, sLogoName))
        Catch ex As Exception
            LogException(ex, "frmInteractivitySettings.New")
        End Try


    End Sub

    Private Sub frmInteractivitySettings_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave

    End Sub

    Private Sub frmInteractivitySettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Try
            LoadDetails()
            ' Scales along the longer swf side. For example, a 800x600 swf on a 1920x1080 screen
            ' gives MaxWidth 1920 and MaxHeight round(1920/800*600) = 1440. A portrait or square
            ' swf is fitted to the screen height instead.
            If swfWidth > swfHeight Then
                MaxWidth = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
                MaxHeight = CInt(Math.Round(MaxWidth / swfWidth * swfHeight))
                ' A zero swfHeight makes the scaled value 0, so the screen height is used as the
                ' limit instead.
                If MaxHeight = 0 Then
                    MaxHeight = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
                End If
            Else
                MaxHeight = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
                ' With swfHeight 0 here the division yields a non-finite Double, and CInt throws
                ' an overflow that the outer handler only logs.
                MaxWidth = CInt(Math.Round(MaxHeight / swfHeight * swfWidth))
                If MaxWidth = 0 Then
                    MaxWidth = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
                End If
            End If

            ' The help file path is built from the global application path, so F1 in the KeyDown
            ' handler depends on this line having run.
            hlpInteractivitySetting.HelpNamespace = mgstrActivityBuilderPath & "\Help\" & gsHelpFileName
        Catch ex As Exception
            LogException(ex, "frmInteractivitySettings.frmInteractivitySettings_Load")
        End Try


    End Sub

    ''' <summary>
    ''' Stores the box texts and closes with OK, but unlike btnOkNew_Click it does not set
    ''' chkChanged or update the editor.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Focus()
            Me.DialogResult = DialogResult.OK
            ViewHeight = Me.txtViewHeight.Text
            ViewWidth = Me.txtViewWidth.Text
        Catch ex As Exception
            LogException(ex, "frmInteractivitySettings.btnOk_Click")
        End Try

    End Sub

    Public Function LoadDetails()
        Try
            Dim aviDescription() As String
            Dim delimCharacterValue As String = ","

            ' Splits string resource 200 on commas; the parts and their upper bound stay local to
            ' this method.
            Dim VideoValues As String = GetString(200)
            aviDescription = Split(VideoValues, delimCharacterValue)
            Dim sizeOfAviDecription As Integer = UBound(aviDescription)
        Catch ex As Exception
            LogException(ex, "frmInteractivitySettings.LoadDetails")
        End Try
    End Function

    ''' <summary>
    ''' Validates the height when focus leaves the box: it falls back to ViewHeight, clamps to
    ''' MaxHeight, rejects the resource value 206, and then derives the width.
    ''' </summary>
    Private Sub txtViewHeight_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtViewHeight.LostFocus
        Dim iWidth As Integer

        Try
            If Not (IsNumeric(txtViewHeight.Text)) Then
                txtViewHeight.Text = CStr(ViewHeight)
            End If
            ' Skipped while the width box is in the middle of its own correction, so the two
            ' handlers do not fight over focus.
            If _IsValdiWidth Then
                If CInt(txtViewHeight.Text) > _MaxHeight Then
                    _IsValidHeight = False
                    MsgBox(GetString(CStr(204)) & CStr(_MaxHeight) & ".", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, GetString(CStr(101)))
                    txtViewHeight.Text = CStr(_MaxHeight)
                    txtViewHeight.Focus()
                End If

                ' A value equal to the number in string resource 206 is refused, and the box
                ' reverts to the last accepted ViewHeight. A non-numeric resource makes CInt
                ' throw, and that is only logged.
                If CInt(txtViewHeight.Text) = CInt(GetString(CStr(206))) Then
                    _IsValidHeight = False
                    MsgBox(GetString(CStr(208)) & GetString(CStr(206)) + ".", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, GetString(CStr(101)))
                    txtViewHeight.Text = CStr(ViewHeight)
                    txtViewHeight.Focus()
                End If

                ' Width follows the swf ratio. For example, with an 800x600 swf, a height of 300
                ' gives round(800/600*300) = 400.
                iWidth = CInt(Math.Round(swfWidth / swfHeight * CInt(txtViewHeight.Text)))
                txtViewWidth.Text = CStr(iWidth)
                _IsValidHeight = True
            End If
        Catch aex As System.ArithmeticException
            txtViewHeight.Text = CStr(_MaxHeight)
        Catch ex As Exception
            LogException(ex, "frmInteractivitySettings.txtViewHeight_LostFocus")
        End Try

    End Sub

    Private Sub txtViewHeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtViewHeight.KeyPress
        Dim iWidth As Integer

        Try

            'Accept only control and numeric charecter
            If Char.IsDigit(e.KeyChar) = False And Char.IsControl(e.KeyChar) = False Then
                ' Set this flag to prevent the char from being processed
                e.Handled = True
                Return
            End If

            Select Case e.KeyChar
                ' Enter runs the same clamp, reject and recompute steps as LostFocus, but without
                ' the validity flags.
                Case ChrW(13)
                    If Not (IsNumeric(txtViewHeight.Text)) Then
                        txtViewHeight.Text = CStr(ViewHeight)
                    End If

                    If CInt(txtViewHeight.Text) > _MaxHeight Then

                        MsgBox(GetString(CStr(204)) & CStr(_MaxHeight) & ".", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, GetString(CStr(101)))
                        txtViewHeight.Text = CStr(_MaxHeight)
                    End If

                    If CInt(txtViewHeight.Text) = CInt(GetString(CStr(206))) Then

                        MsgBox(GetString(CStr(208)) & GetString(CStr(206)) + ".", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, GetString(CStr(101)))
                        txtViewHeight.Text = CStr(ViewHeight)
                        txtViewHeight.Focus()
                    End If

                    iWidth = CInt(Math.Round(swfWidth / swfHeight * CInt(txtViewHeight.Text)))
                    txtViewWidth.Text = CStr(iWidth)
            End Select

        Catch aex As System.ArithmeticException
            txtViewHeight.Text = CStr(_MaxHeight)
        Catch ex As Exception
            LogException(ex, "frmInteractivitySettings.txtViewHeight_KeyPress")
        End Try


    End Sub

    ''' <summary>
    ''' Mirror of the height KeyPress handler for the width, using resources 205, 207 and 209 and
    ''' deriving the height instead.
    ''' </summary>
    Private Sub txtViewWidth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtViewWidth.KeyPress
        Dim iHeight As Integer
        Try
            'Accept only control and numeric charecter
            If Char.IsDigit(e.KeyChar) = False And Char.IsControl(e.KeyChar) = False Then
                ' Set this flag to prevent the char from being processed
                e.Handled = True
                Return
            End If

            Select Case e.KeyChar
                Case ChrW(13)
                    If Not (IsNumeric(txtViewWidth.Text)) Then
                        txtViewWidth.Text = CStr(ViewWidth)
                    End If
                    If CInt(txtViewWidth.Text) > _MaxWidth Then

                        MsgBox(GetString(CStr(205)) & CStr(_MaxWidth) & ".", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, GetString(CStr(101)))
                        txtViewWidth.Text = CStr(_MaxWidth)
                    End If

                    If CInt(txtViewWidth.Text) = CInt(GetString(CStr(207))) Then

                        MsgBox(GetString(CStr(209)) & GetString(CStr(207)) + ".", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, GetString(CStr(101)))
                        txtViewWidth.Text = CStr(ViewWidth)
                        txtViewWidth.Focus()
                    End If

                    ' For example, with an 800x600 swf, a width of 400 gives round(600/800*400) =
                    ' 300.
                    iHeight = CInt(Math.Round(swfHeight / swfWidth * CInt(txtViewWidth.Text)))
                    txtViewHeight.Text = CStr(iHeight)
            End Select


        Catch aex As System.ArithmeticException
            txtViewWidth.Text = CStr(_MaxWidth)
        Catch ex As Exception
            LogException(ex, "frmInteractivitySettings.txtViewWidth_KeyPress")
        End Try

    End Sub

    ''' <summary>
    ''' Validates the width when focus leaves the box. It runs only while the height is not
    ''' mid-correction, and it clears _IsValdiWidth while it forces focus back.
    ''' </summary>
    Private Sub txtViewWidth_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtViewWidth.LostFocus
        ' Kept as a Double, so CStr writes the rounded value directly. Math.Round rounds halves to
        ' even: a 400x300 swf with width 250 gives 187.5, which becomes 188.
        Dim iHeight As Double

        Try
            If Not (IsNumeric(txtViewWidth.Text)) Then
                txtViewWidth.Text = CStr(ViewWidth)
            End If

            If _IsValidHeight Then
                If CInt(txtViewWidth.Text) > _MaxWidth Then
                    _IsValdiWidth = False
                    MsgBox(GetString(CStr(205)) & CStr(_MaxWidth) & ".", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, GetString(CStr(101)))
                    txtViewWidth.Text = CStr(_MaxWidth)
                    txtViewWidth.Focus()

                End If

                If CInt(txtViewWidth.Text) = CInt(GetString(CStr(207))) Then
                    _IsValdiWidth = False
                    MsgBox(GetString(CStr(209)) & GetString(CStr(207)) + ".", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, GetString(CStr(101)))
                    txtViewWidth.Text = CStr(ViewWidth)
                    txtViewWidth.Focus()
                End If


                iHeight = Math.Round(swfHeight / swfWidth * CInt(txtViewWidth.Text))
                txtViewHeight.Text = CStr(iHeight)
                _IsValdiWidth = True

            End If
        Catch aex As System.ArithmeticException
            txtViewWidth.Text = CStr(_MaxWidth)
        Catch ex As Exception
            LogException(ex, "frmInteractivitySettings.txtViewWidth_LostFocu")
        End Try


    End Sub

    ''' <summary>
    ''' Enables Restore Default once the width differs from the native swf width. Clearing the box
    ''' makes CDbl throw, and that is only logged.
    ''' </summary>
    Private Sub txtViewWidth_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtViewWidth.TextChanged
        Try
            If CDbl(txtViewWidth.Text) <> swfWidth Then
                btnRestoreDefault.Enabled = True
            End If
        Catch ex As Exception
            LogException(ex, "frmInteractivitySettings.txtViewWidth_TextChanged")
        End Try

    End Sub

    Private Sub txtViewHeight_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtViewHeight.TextChanged
        Try
            If CDbl(txtViewHeight.Text) <> swfHeight Then
                btnRestoreDefault.Enabled = True
            End If
        Catch ex As Exception
            LogException(ex, "frmInteractivitySettings.txtViewHeight_TextChanged")
        End Try


    End Sub

    Private Sub frmInteractivitySettings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Key value 112 is F1. It opens the view-size topic in the help file set during Load.
            If e.KeyValue = 112 Then
                Me.hlpInteractivitySetting.SetShowHelp(Me, True)
                Me.hlpInteractivitySetting.SetHelpKeyword(Me, "html/Specify Interactivity View Size.htm")
                Help.ShowHelp(Me, hlpInteractivitySetting.HelpNamespace, HelpNavigator.Topic, "html/Specify Interactivity View Size.htm")
            End If
        Catch ex As Exception
            LogException(ex, "frmInteractivitySettings.frmInteractivitySettings_KeyDown")
        End Try


    End Sub

    ''' <summary>
    ''' For the listed swf sizes it returns height/width times the argument; for any other size it
    ''' uses width/height. For example, 400x300 with 150 gives round(112.5) = 112 (half rounds to
    ''' even), and 800x600 with 150 gives 200. Returns -1 on any exception.
    ''' </summary>
    Public Function GetWidthAspectWRTHeight(ByVal prmiHeight As Integer) As Integer
        Try
            If (swfWidth = 715 And swfHeight = 500) Or (swfWidth = 400 And swfHeight = 300) Or (swfWidth = 250 And swfHeight = 250) Or (swfWidth = 667 And swfHeight = 500) Or (swfWidth = 715 And swfHeight = 300) Or (swfWidth = 715 And swfHeight = 200) Or (swfWidth = 300 And swfHeight = 250) Then
                Return CInt(Math.Round(swfHeight / swfWidth * prmiHeight))
            Else
                Return CInt(Math.Round(swfWidth / swfHeight * prmiHeight))
            End If
        Catch ex As Exception
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Always scales by width/height. For example, 800x600 with 300 gives 400. A zero swfHeight
    ''' overflows CInt, which returns -1.
    ''' </summary>
    Public Function GetWidthAspectWRTHeightMax(ByVal prmiHeight As Integer) As Integer
        Try
            Return CInt(Math.Round(swfWidth / swfHeight * prmiHeight))
        Catch ex As Exception
            Return -1
        End Try

    End Function

    Private Sub btnCancelNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelNew.Click
        Try
            Me.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            LogException(ex, "frmInteractivitySettings.btnCancelNew_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the global chkChanged flag and stores both box texts before passing them to the editor.
    ''' </summary>
    Private Sub btnOkNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOkNew.Click
        Try
            Me.Focus()
            Me.DialogResult = DialogResult.OK
            chkChanged = True
            ViewHeight = txtViewHeight.Text
            ViewWidth = txtViewWidth.Text

            ' Late-bound through Object, so width and height are assigned as strings to whatever
            ' InteractionObject the global editor exposes. Nothing is pushed when no editor
            ' instance exists.
            Dim liveviewinstance As Object = gfrmInteractivityEditor
            If Not liveviewinstance Is Nothing Then
                liveviewinstance.InteractionObject.width = Me.ViewWidth
                liveviewinstance.InteractionObject.height = Me.ViewHeight
            End If
        Catch ex As Exception
            LogException(ex, "frmInteractivitySettings.btnOk_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the native swf size back into both boxes. The resulting TextChanged events find the
    ''' values equal to the swf size and leave the button state unchanged.
    ''' </summary>
    Private Sub btnRestoreDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreDefault.Click
        Try
            If Not (IsNothing(swfHeight)) Then
                txtViewHeight.Text = CStr(swfHeight)
            End If

            If Not (IsNothing(swfWidth)) Then
                txtViewWidth.Text = CStr(swfWidth)
            End If
        Catch ex As Exception
            LogException(ex, "frmInteractivitySettings.btnRestore_Click")
        End Try

    End Sub
End Class
