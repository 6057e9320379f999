' Lets the user set the display height and width of an interactivity item in two text boxes,
' keeping the pair in the swf's own aspect ratio and within MaxHeight and MaxWidth, which the
' caller assigns. Each box lets only digits and control keys through as they are typed. When a box
' loses focus or gets Enter, it validates and clamps its value, then recomputes the other
' dimension. Each pass that gets through its checks ends with
' GlobalVars.InteractivitySettingViewInst.UpdateSettings(). The restore button writes the swf's
' native size back and greys itself out until a dimension is edited again.
Option Compare Text

Imports System.Windows.Forms
Imports System.Drawing

Public Class InteractivitySettings

#Region "Class level variables"
    Private Const CLASSNAME As String = "InteractivitySettings"

    ''' <summary>
    ''' Declared without a type, so it holds an Object; CONST_HEIGHT (500) is the value the height
    ''' Enter handler writes when the box is not numeric.
    ''' </summary>
    Private CONST_HEIGHT = 500
    Private CONST_WIDTH = 780
    ''' <summary>
    ''' Upper bound for the height box. It stays 0 until the caller sets MaxHeight, and with 0 every
    ''' positive entry is over the limit.
    ''' </summary>
    Private _MaxHeight As Integer
    Public Property MaxHeight() As Integer
        Get
            Return _MaxHeight
        End Get
        Set(ByVal value As Integer)
            _MaxHeight = value
        End Set
    End Property

    Private _MaxWidth As Integer
    Public Property MaxWidth() As Integer
        Get
            Return _MaxWidth
        End Get
        Set(ByVal value As Integer)
            _MaxWidth = value
        End Set
    End Property

#End Region

    Private Sub txtInteractivityLeft_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInteractivityLeft.TextChanged

    End Sub

    Private Sub txtInteractivityLeft_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInteractivityLeft.Leave

    End Sub

    Private Sub txtInteractivitytop_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInteractivitytop.Leave

    End Sub

    Private Sub txtInteractivitytop_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInteractivitytop.TextChanged

    End Sub

    Private Sub txtInteractivitytop_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInteractivitytop.KeyPress

    End Sub

    Private Sub txtInteractivityLeft_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInteractivityLeft.KeyPress

    End Sub
    ''' <summary>
    ''' InitializeComponent creates the text boxes and button that every handler below uses, so it
    ''' must run first.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

    End Sub

    Private Sub txtInteractivityHeight_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInteractivityHeight.Leave
        Try
            ' This catches text the KeyPress filter cannot stop, such as pasted letters. It is
            ' replaced by the maximum before any CInt runs on it.
            If Not IsNumeric(txtInteractivityHeight.Text) Then
                txtInteractivityHeight.Text = _MaxHeight
            End If
            If CInt(txtInteractivityHeight.Text) > _MaxHeight Then
                MsgBox(Utils.GetString("Height_Restriction") & _MaxHeight & ".", MsgBoxStyle.Information, Utils.INIManager.ApplicationName)
                txtInteractivityHeight.Text = _MaxHeight
                txtInteractivityHeight.Focus()
            End If
            ' The test is <=, so a value equal to Min_Height is also rejected. A too-small entry
            ' is reset to the maximum, not to the minimum.
            If CInt(txtInteractivityHeight.Text) <= CInt(Utils.GetString("Min_Height")) Then
                MsgBox(Utils.GetString("Min_Height_Restriction") & Utils.GetString("Min_Height") & ".", MsgBoxStyle.Information, Utils.INIManager.ApplicationName)
                txtInteractivityHeight.Text = _MaxHeight
                txtInteractivityHeight.Focus()
            End If
            ' The width follows the item's own swf proportions. For example, a 800 x 600 swf with
            ' a height of 450 gives 800 / 600 * 450 = 600. Math.Round rounds halves to the even
            ' number, so 600.5 becomes 600. The width is kept within _MaxWidth: _MaxHeight is
            ' rounded, so 780 x 500 on a 1280 screen allows a height of 821, which gives 1281.
            Dim intWidthVal As Integer = Math.Round(((CInt(GlobalVars.InteractivityInst.swfWidth) / CInt(GlobalVars.InteractivityInst.swfHeight)) * CInt(txtInteractivityHeight.Text)))
            txtInteractivityWidth.Text = Math.Min(intWidthVal, _MaxWidth)
            ' This runs only after both boxes hold their final values, so the view is notified
            ' with the finished pair.
            GlobalVars.InteractivitySettingViewInst.UpdateSettings()
        Catch ex As ArithmeticException
            txtInteractivityHeight.Text = _MaxHeight
        Catch ex As Exception
            Utils.LogException(ex, "InteractivitySettings.txtInteractivityHeight_LostFocus")
        End Try

    End Sub

    ''' <summary>
    ''' Lights the restore button when the entered value differs from the view's SwfHeight. It never
    ''' disables the button; only the restore click does that.
    ''' </summary>
    Private Sub txtInteractivityHeight_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInteractivityHeight.TextChanged
        Try
            txtInteractivityHeight.Text = Trim(txtInteractivityHeight.Text)
            ' A cleared box returns here, before CDbl. Other unreadable text, such as pasted
            ' letters, makes CDbl throw, and that is only logged.
            If StrComp(txtInteractivityHeight.Text, "") = 0 Then Return
            If CDbl(txtInteractivityHeight.Text) <> GlobalVars.InteractivitySettingViewInst.SwfHeight Then
                Me.btnRestoreDefaultSize.Enabled = True
                ' Alpha 100 over white; the restore click switches it back to a grey of the same
                ' alpha.
                btnRestoreDefaultSize.ForeColor = Color.FromArgb(100, 255, 255, 255)
            End If
        Catch ex As Exception
            Utils.LogException(ex, "InteractivitySettings.txtInteractivityHeight_TextChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the height handler with the roles swapped: it validates the width, then derives the
    ''' height from the swf ratio. For example, an 800 x 600 swf with width 400 gives 600 / 800 *
    ''' 400 = 300. The derived height is not checked against MaxHeight.
    ''' </summary>
    Private Sub txtInteractivityWidth_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInteractivityWidth.Leave
        Try
            If Not IsNumeric(txtInteractivityWidth.Text) Then
                txtInteractivityWidth.Text = _MaxWidth
            End If
            If CInt(txtInteractivityWidth.Text) > _MaxWidth Then
                MsgBox(Utils.GetString("Width_Restriction") & _MaxWidth & ".", MsgBoxStyle.Information, Utils.INIManager.ApplicationName)
                txtInteractivityWidth.Text = _MaxWidth
                txtInteractivityWidth.Focus()
            End If
            ' An Integer is compared with a lookup string, so VB converts the string to a number
            ' for the test. As with height, a value equal to Min_Width is rejected and the box is
            ' reset to the maximum.
            If CInt(txtInteractivityWidth.Text) <= Utils.GetString("Min_Width") Then
                MsgBox(Utils.GetString("Min_Width_Restriction") & Utils.GetString("Min_Width") & ".", MsgBoxStyle.Information, Utils.INIManager.ApplicationName)
                txtInteractivityWidth.Text = _MaxWidth
                txtInteractivityWidth.Focus()
            End If


            Dim intHeightVal As Double = Math.Round(((CInt(GlobalVars.InteractivityInst.swfHeight) / CInt(GlobalVars.InteractivityInst.swfWidth)) * CInt(txtInteractivityWidth.Text)))
            txtInteractivityHeight.Text = intHeightVal
            GlobalVars.InteractivitySettingViewInst.UpdateSettings()
        Catch ex As ArithmeticException
            txtInteractivityWidth.Text = _MaxWidth
        Catch ex As Exception
            Utils.LogException(ex, "InteractivitySettings.txtInteractivityWidth_LostFocus")
        End Try
    End Sub

    ''' <summary>
    ''' Same rules as the height TextChanged handler, compared against the view's SwfWidth.
    ''' </summary>
    Private Sub txtInteractivityWidth_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInteractivityWidth.TextChanged
        Try
            txtInteractivityWidth.Text = Trim(txtInteractivityWidth.Text)
            If StrComp(txtInteractivityWidth.Text, "") = 0 Then Return
            If CDbl(txtInteractivityWidth.Text) <> GlobalVars.InteractivitySettingViewInst.SwfWidth Then
                Me.btnRestoreDefaultSize.Enabled = True
                btnRestoreDefaultSize.ForeColor = Color.FromArgb(100, 255, 255, 255)
            End If
        Catch ex As Exception
            Utils.LogException(ex, "InteractivitySettings.txtInteractivityWidth_TextChanged")
        End Try

    End Sub

    ''' <summary>
    ''' KeyPress fires before the character enters the box, so Enter validates the text already
    ''' typed. Digits and control keys, including Backspace and Enter, pass the filter and light the
    ''' restore button. Any other character is swallowed through e.Handled.
    ''' </summary>
    Private Sub txtInteractivityHeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInteractivityHeight.KeyPress
        Try
            If Not Char.IsDigit(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
                e.Handled = True
            Else
                btnRestoreDefaultSize.Enabled = True
                btnRestoreDefaultSize.ForeColor = Color.FromArgb(100, 255, 255, 255)
                Select Case e.KeyChar
                    Case Microsoft.VisualBasic.ChrW(13)
                        ' Unlike the Leave handler, non-numeric text here falls back to
                        ' CONST_HEIGHT. Pressing Enter in an empty box writes 500, which then
                        ' still goes through the max and min checks.
                        If Not IsNumeric(txtInteractivityHeight.Text) Then
                            txtInteractivityHeight.Text = CONST_HEIGHT
                        End If
                        ' There is no Focus() call in this branch, since the box already has focus
                        ' while the key is pressed.
                        If CInt(txtInteractivityHeight.Text) > _MaxHeight Then
                            MsgBox(Utils.GetString("Height_Restriction") & _MaxHeight & ".", MsgBoxStyle.Information, Utils.INIManager.ApplicationName)
                            txtInteractivityHeight.Text = _MaxHeight
                        End If
                        If CInt(txtInteractivityHeight.Text) <= CInt(Utils.GetString("Min_Height")) Then
                            MsgBox(Utils.GetString("Min_Height_Restriction") & Utils.GetString("Min_Height") & ".", MsgBoxStyle.Information, Utils.INIManager.ApplicationName)
                            txtInteractivityHeight.Text = _MaxHeight
                            txtInteractivityHeight.Focus()
                        End If

                        ' Same ratio step as on Leave. For example, a 400 x 300 swf with height
                        ' 150 gives 400 / 300 * 150 = 200, capped by MaxWidth.
                        Dim intWidthVal As Integer = Math.Round(((CInt(GlobalVars.InteractivityInst.swfWidth) / CInt(GlobalVars.InteractivityInst.swfHeight)) * CInt(txtInteractivityHeight.Text)))
                        txtInteractivityWidth.Text = Math.Min(intWidthVal, _MaxWidth)
                        GlobalVars.InteractivitySettingViewInst.UpdateSettings()
                End Select
            End If
        Catch ex As ArithmeticException
            txtInteractivityHeight.Text = _MaxHeight
        Catch ex As Exception
            Utils.LogException(ex, "InteractivitySettings.txtInteractivityHeight_KeyPress")
        End Try
    End Sub

    ''' <summary>
    ''' Width counterpart of the height KeyPress handler. Its non-numeric fallback is _MaxWidth, and
    ''' it derives the height without a MaxHeight cap.
    ''' </summary>
    Private Sub txtInteractivityWidth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInteractivityWidth.KeyPress
        Try
            If Not Char.IsDigit(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
                e.Handled = True
            Else
                btnRestoreDefaultSize.Enabled = True
                btnRestoreDefaultSize.ForeColor = Color.FromArgb(100, 255, 255, 255)
                Select Case e.KeyChar
                    Case Microsoft.VisualBasic.ChrW(13)
                        If Not IsNumeric(txtInteractivityWidth.Text) Then
                            txtInteractivityWidth.Text = _MaxWidth
                        End If
                        If CInt(txtInteractivityWidth.Text) > _MaxWidth Then
                            MsgBox(Utils.GetString("Width_Restriction") & _MaxWidth & ".", MsgBoxStyle.Information, Utils.INIManager.ApplicationName)
                            txtInteractivityWidth.Text = _MaxWidth
                        End If
                        If CInt(txtInteractivityWidth.Text) <= Utils.GetString("Min_Width") Then
                            MsgBox(Utils.GetString("Min_Width_Restriction") & Utils.GetString("Min_Width") & ".", MsgBoxStyle.Information, Utils.INIManager.ApplicationName)
                            txtInteractivityWidth.Text = _MaxWidth
                            txtInteractivityWidth.Focus()
                        End If

                        ' For example, a 1000 x 500 swf with width 640 gives 500 / 1000 * 640 =
                        ' 320.
                        Dim intHeightVal As Integer = Math.Round(((CInt(GlobalVars.InteractivityInst.swfHeight) / CInt(GlobalVars.InteractivityInst.swfWidth)) * CInt(txtInteractivityWidth.Text)))
                        txtInteractivityHeight.Text = intHeightVal
                        GlobalVars.InteractivitySettingViewInst.UpdateSettings()
                End Select
            End If
        Catch ex As ArithmeticException
            txtInteractivityWidth.Text = _MaxWidth
        Catch ex As Exception
            Utils.LogException(ex, "InteractivitySettings.txtInteractivityHeight_KeyPress")
        End Try
    End Sub

    ''' <summary>
    ''' Writing both boxes raises their TextChanged handlers, which may re-enable the button.
    ''' Disabling it afterwards makes the restored state the one that remains.
    ''' </summary>
    Private Sub btnRestoreDefaultSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreDefaultSize.Click
        Try
            ' The native size comes from InteractivityInst, while TextChanged compares against
            ' InteractivitySettingViewInst.
            txtInteractivityHeight.Text = GlobalVars.InteractivityInst.swfHeight
            txtInteractivityWidth.Text = GlobalVars.InteractivityInst.swfWidth
            btnRestoreDefaultSize.Enabled = False
            btnRestoreDefaultSize.ForeColor = Color.FromArgb(100, 176, 178, 183)
            ' The view is notified only after both boxes hold the native size.
            GlobalVars.InteractivitySettingViewInst.UpdateSettings()
        Catch ex As Exception
            Utils.LogException(ex, "InteractivitySettings.btnRestoreDefaultSize_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Positions and sizes are forced at load, replacing the designer layout. This gives a fixed
    ''' 111-pixel label column with both boxes starting at x 128, and the button below them at y
    ''' 115.
    ''' </summary>
    Private Sub InteractivitySettings_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            lblHeight.Width = 111
            lblWidth.Width = 111
            txtInteractivityWidth.Left = 128
            txtInteractivityWidth.Top = 47
            txtInteractivityWidth.Width = 64
            txtInteractivityHeight.Left = 128
            txtInteractivityHeight.Top = 78
            txtInteractivityHeight.Width = 64
            btnRestoreDefaultSize.Left = 9
            btnRestoreDefaultSize.Top = 115
            btnRestoreDefaultSize.Width = 191
            btnRestoreDefaultSize.Height = 31
        Catch ex As Exception
            Utils.LogException(ex, "InteractivitySettings.InteractivitySettings_Load")
        End Try
    End Sub
End Class
