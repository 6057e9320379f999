' Provides a draggable, skinned conversion dialog. Load colours the form and its three buttons
' from strings looked up with GetString, then fills the message and help file. The backup check
' box copies its state into the global gbConvertInteractivity, and OK or Cancel return a
' DialogResult. Mouse-down, move and up on the title panel, title label or form share the drag
' fields, so the form follows the cursor while the button is held.
Imports System.Windows.Forms.ToolTip

Public Class ConversionManager

	''' <summary>
	''' Prefix for the location reported to LogException by the help handler.
	''' </summary>
	Private Const CLASSNAME As String = "TextFontSettings"
	''' <summary>
	''' True only between a mouse-down and the next mouse-up on the title panel, title label or
	''' form; MouseMove moves the form only while it is set.
	''' </summary>
	Dim _mouseDown As Boolean = False
	''' <summary>
	''' Cursor offset from the form's top-left corner at mouse-down, so the grab point stays under
	''' the cursor: form at (100,50) and cursor at (130,60) give 30 and 10, and a later cursor at
	''' (200,90) moves the form to (170,80).
	''' </summary>
	Dim _xDifference, _yDifference As Integer
	Public Sub New()
		InitializeComponent()

	End Sub
	Private Sub ConversionManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Try
			' Each key must yield an HTML colour string; if FromHtml cannot parse one, the catch
			' skips the rest of the styling and LoadFormDetails.
			Dim _backColor As Color = ColorTranslator.FromHtml(GetString("FormBackColor"))
			Dim _buttonColor As Color = ColorTranslator.FromHtml(GetString("FormButtonColor"))
			Dim _titleColor As Color = ColorTranslator.FromHtml(GetString("FormTitleColor"))
			Dim _buttonMouseOverColor As Color = ColorTranslator.FromHtml(GetString("FormButtonMouseOverColor"))

			Me.BackColor = _backColor
			Me.pnlTitlebg.BackColor = _titleColor
			Me.pnlTitlebg.BackgroundImage = My.Resources.rescString.publish_screen_topbar


			Me.btnOk.BackColor = _buttonColor
			Me.btnOk.BackgroundImage = My.Resources.rescString.Final_Button_gradient
			Me.btnOk.FlatAppearance.MouseDownBackColor = _buttonMouseOverColor
			Me.btnOk.FlatAppearance.MouseOverBackColor = _buttonMouseOverColor


			Me.btnCancel.BackColor = _buttonColor
			Me.btnCancel.BackgroundImage = My.Resources.rescString.Final_Button_gradient
			Me.btnCancel.FlatAppearance.MouseDownBackColor = _buttonMouseOverColor
			Me.btnCancel.FlatAppearance.MouseOverBackColor = _buttonMouseOverColor


			Me.btnHelp.BackColor = _buttonColor
			Me.btnHelp.BackgroundImage = My.Resources.rescString.Final_Button_gradient
			Me.btnHelp.FlatAppearance.MouseDownBackColor = _buttonMouseOverColor
			Me.btnHelp.FlatAppearance.MouseOverBackColor = _buttonMouseOverColor

			Me.chkCreateBackUp.Focus()

			LoadFormDetails()
		Catch ex As Exception
			LogException(ex, "ConversionManager_Load")
		End Try

	End Sub

	''' <summary>
	''' Sets the help provider's HelpNamespace, which btnHelp_Click reads, so help works only after
	''' Load has reached this call.
	''' </summary>
	Private Function LoadFormDetails()
		Me.lblInfo.Text = GetString("Conversion_mesage")

		Me.hlpConverter.HelpNamespace = GlobalVars.ApplicationControllerInst.HelpFile
	End Function

	''' <summary>
	''' The global flag changes only when the box is toggled; if the user never clicks it, the flag
	''' keeps whatever value it had before.
	''' </summary>
	Private Sub chkCreateBackUp_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCreateBackUp.CheckedChanged
		If chkCreateBackUp.Checked Then
			gbConvertInteractivity = True
		Else
			gbConvertInteractivity = False
		End If
	End Sub
	''' <summary>
	''' On a modally shown form, setting DialogResult closes it and returns OK to the caller.
	''' </summary>
	Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

		Me.DialogResult = DialogResult.OK
	End Sub
	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

		Me.DialogResult = DialogResult.Cancel
		' Cancel disposes the form right after setting the result, unlike OK.
		Me.Dispose()
	End Sub

	Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
		Try
			' Opens the ConversionManager.htm topic in the help file assigned during Load.
			hlpConverter.SetHelpKeyword(Me, "ConversionManager.htm")
			System.Windows.Forms.Help.ShowHelp(Me, hlpConverter.HelpNamespace, HelpNavigator.Topic, "ConversionManager.htm")
		Catch ex As Exception
			LogException(ex, CLASSNAME & ".btnHelp_Click_1")
		End Try

	End Sub

	Private Sub pic_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_close.Click
		Try
			Me.Close()
		Catch ex As Exception
			LogException(ex, "TextFontSettings.pic_close_Click")
		End Try
	End Sub

	Private Sub ConversionManager_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlTitlebg.MouseDown, lblTitle.MouseDown, Me.MouseDown
		' MousePosition and a top-level form's Location are both screen coordinates, so the
		' difference is the grab offset.
		_xDifference = MousePosition.X - Me.Location.X
		_yDifference = MousePosition.Y - Me.Location.Y
		_mouseDown = True
	End Sub

	Private Sub ConversionManager_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlTitlebg.MouseMove, lblTitle.MouseMove, Me.MouseMove
		If _mouseDown = True Then
			Dim p As New Point
			p = New Point(MousePosition.X - _xDifference, MousePosition.Y - _yDifference)
			Me.Location = p
		End If
	End Sub

	Private Sub ConversionManager_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, pnlTitlebg.MouseUp, lblTitle.MouseUp
		_mouseDown = False
	End Sub

	Private Sub ConversionManager_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Try
			If e.KeyCode = Keys.Escape Then
				Me.Close()
			End If
		Catch ex As Exception
			LogException(ex, "TextFontSettings.ConversionManager_KeyDown")
		End Try
	End Sub
End Class
