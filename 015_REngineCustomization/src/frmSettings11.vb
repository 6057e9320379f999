''' <summary>
''' A modal dialog that lets the user choose a view height and width while keeping them in the
''' aspect ratio of the swf dimensions, capped by screen-based maxima. Before showing it, the caller
''' sets swfWidth and swfHeight, and optionally ViewHeight and ViewWidth. Load copies the view
''' values into the text boxes and then derives MaxWidth and MaxHeight. Pressing Enter in a box, or
''' leaving it, validates that box and recomputes the other box from the ratio. OK copies both texts
''' back into ViewHeight and ViewWidth, and Restore resets the boxes to the swf dimensions.
''' </summary>
Public Class frmSettings11

	''' <summary>
	''' These fields have no declared type, so they hold Object values. CONST_HEIGHT is used as the
	''' fallback when Enter is pressed on non-numeric height text.
	''' </summary>
	Private CONST_HEIGHT = 500
	Private CONST_WIDTH = 715
	''' <summary>
	''' Prefix passed to LogException so each log entry names the method that failed.
	''' </summary>
	Private Const CLASSNAME As String = " frmSettings11"
	''' <summary>
	''' Upper limits for the text boxes, set in Load. They stay 0 until Load has run.
	''' </summary>
	Dim _MaxHeight As Integer
	Dim _MaxWidth As Integer
	''' <summary>
	''' The reference size: its ratio links the two boxes, and Restore returns to it. It must be set
	''' before the form loads.
	''' </summary>
	Dim _swfWidth As Integer
	Dim _swfHeight As Integer

	Public Sub New()

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		Try
			Dim mAppName As String
			Dim mAppPath As String
			' The icon path is the install path plus the application name with ".ico". If the file
			' is missing or unreadable, the error is logged and the form keeps its default icon.
			With INIManager
                mAppPath = .ApplicationInstallPath
                mAppName = .ApplicationName & ".ico"
            End With
            Me.Icon = New Icon(System.IO.Path.Combine(mAppPath, mAppName))
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".New")
        End Try
	End Sub

	''' <summary>
	''' Carries the height text in and out: it is read into the box by LoadDetails and written back
	''' by btnOk_Click.
	''' </summary>
	Public Property ViewHeight() As String
		Get
			Return _ViewHeight
		End Get
		Set(ByVal Value As String)
			_ViewHeight = Value
		End Set
	End Property

	Dim _ViewHeight As String
	Dim _ViewWidth As String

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
		Set(ByVal Value As Integer)
			_MaxHeight = Value
		End Set
	End Property

	Public Property MaxWidth() As Integer
		Get
			Return _MaxWidth
		End Get
		Set(ByVal Value As Integer)
			_MaxWidth = Value
		End Set
	End Property

	Public Property swfWidth() As Integer
		Get
			Return _swfWidth
		End Get
		Set(ByVal Value As Integer)
			_swfWidth = Value
		End Set
	End Property

	Public Property swfHeight() As Integer
		Get
			Return _swfHeight
		End Get
		Set(ByVal Value As Integer)
			_swfHeight = Value
		End Set
	End Property

	''' <summary>
	''' LoadDetails runs first, then the limits are computed. An exception is logged and leaves any
	''' limit not yet assigned at 0.
	''' </summary>
	Private Sub frmInteractivitySettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            LoadDetails()

            ' The longer swf side takes the full screen size and the other side is scaled. For
            ' example, a 800x600 swf on a 1920x1080 screen gives MaxWidth 1920 and MaxHeight
            ' (1920/800)*600 = 1440.
            If swfWidth > swfHeight Then
                Me.MaxWidth = Screen.PrimaryScreen.Bounds.Width
                Me.MaxHeight = ((MaxWidth / swfWidth) * swfHeight)
                ' When swfHeight is 0 the scaled height comes out 0, so the screen height is used
                ' instead.
                If MaxHeight = 0 Then
                    Me.MaxHeight = Screen.PrimaryScreen.Bounds.Height
                End If
            Else
                Me.MaxHeight = Screen.PrimaryScreen.Bounds.Height
                ' For example, a 600x800 swf on a 1080-high screen gives MaxWidth (1080/800)*600 =
                ' 810. The Double result is converted to Integer on assignment.
                Me.MaxWidth = ((MaxHeight / swfHeight) * swfWidth)
                If MaxWidth = 0 Then
                    Me.MaxWidth = Screen.PrimaryScreen.Bounds.Width
                End If

            End If

        Catch ex As Exception
            LogException(ex, CLASSNAME & ".frmInteractivitySettings_Load")
        End Try

	End Sub

	Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' Setting DialogResult closes the modal form once this handler returns, so the two
            ' assignments below still run first.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            ' Moving focus to the button lets a text box LostFocus handler finish its checks
            ' before the text is read.
            sender.focus()
            ViewHeight = txtViewHeight.Text

            ViewWidth = txtViewWidth.Text
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".btnOk_Click")
        End Try
	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

            sender.focus()

        Catch ex As Exception
            LogException(ex, CLASSNAME & ".btnCancel_Click")
        End Try
	End Sub

    ''' <summary>
    ''' Called only from Load. Split and UBound run on the string from GetString, but what reaches
    ''' the form is the copy of ViewHeight and ViewWidth.
    ''' </summary>
    Function LoadDetails()
        Try
            Dim mContentHeight As Integer = 200
            Dim mContents As String = GetString(mContentHeight)
            Dim mTempContents() As String
            Dim mHigh As Integer
            mTempContents = Split(mContents, ",", , vbBinaryCompare)
            mHigh = UBound(mTempContents)

            ' A value that is still Nothing leaves the box with its designer text.
            If Not ViewHeight Is Nothing Then
                txtViewHeight.Text = ViewHeight
            End If

            If Not ViewWidth Is Nothing Then
                txtViewWidth.Text = ViewWidth
            End If

        Catch ex As Exception
            LogException(ex, CLASSNAME & ".LoadDetails")
        End Try
    End Function
	
	''' <summary>
	''' Checks run in order: non-numeric text becomes _MaxHeight; a value above _MaxHeight is
	''' reported and reset; a value equal to the number in resource "206" is reported and reset to
	''' MaxHeight. The width box is then recomputed.
	''' </summary>
	Private Sub txtViewHeight_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtViewHeight.LostFocus

        Try
            If Not IsNumeric(txtViewHeight.Text) Then
                txtViewHeight.Text = _MaxHeight
            End If

            If CType(txtViewHeight.Text, Integer) > _MaxHeight Then
                MsgBox(GetString("204") & _MaxHeight, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, GetString("101"))
                txtViewHeight.Text = _MaxHeight
                txtViewHeight.Focus()
            End If

            ' If resource "206" does not convert to Integer, the cast throws and the general
            ' handler logs it.
            If CType(txtViewHeight.Text, Integer) = CType(GetString("206"), Integer) Then
                MsgBox(GetString("208") & GetString("206"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, GetString("101"))
                txtViewHeight.Text = MaxHeight
                txtViewHeight.Focus()
            End If

            Dim ViewWidth2 As Integer
            ' For example, with an 800x600 swf and height 300, the width is (800/600)*300 = 400.
            ' If swfHeight is 0, the infinite result cannot become an Integer, and the
            ' OverflowException lands in the ArithmeticException handler.
            ViewWidth2 = (swfWidth / swfHeight) * CType(txtViewHeight.Text, Integer)

            txtViewWidth.Text = ViewWidth2

        Catch myException As System.ArithmeticException

            txtViewHeight.Text = _MaxHeight

        Catch ex As Exception
            LogException(ex, CLASSNAME & ".txtViewHeight_LostFocus")
        End Try
		
	End Sub

	Private Sub txtViewHeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtViewHeight.KeyPress

        Try
            ' Only digits and control keys such as Backspace and Enter reach the box. Pasted text
            ' is not filtered here, which is why the numeric checks follow.
            If Not (Char.IsDigit(e.KeyChar)) And Not (Char.IsControl(e.KeyChar)) Then
                e.Handled = True
            Else

                Select Case e.KeyChar
                    Case ChrW(Keys.Return)

                        ' On Enter, non-numeric height falls back to CONST_HEIGHT (500), unlike
                        ' LostFocus, which uses _MaxHeight.
                        If Not IsNumeric(txtViewHeight.Text) Then
                            txtViewHeight.Text = CONST_HEIGHT
                        End If
                        If CType(txtViewHeight.Text, Integer) > _MaxHeight Then
                            MsgBox(GetString("204") & _MaxHeight, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, GetString("101"))
                            txtViewHeight.Text = _MaxHeight
                        End If

                        If CType(txtViewHeight.Text, Integer) = CType(GetString("206"), Integer) Then
                            MsgBox(GetString("208") & GetString("206"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, GetString("101"))
                            txtViewHeight.Text = MaxHeight
                            txtViewHeight.Focus()
                        End If

                        Dim ViewWidth2 As Integer
                        ViewWidth2 = (swfWidth / swfHeight) * CType(txtViewHeight.Text, Integer)

                        txtViewWidth.Text = ViewWidth2

                End Select
            End If
        Catch myException As System.ArithmeticException
            ' Catches any attempts to divide by zero.
            txtViewHeight.Text = _MaxHeight
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".txtViewHeight_KeyPress")
        End Try
	End Sub

	''' <summary>
	''' Mirrors the height key handler for width, using resources "205", "207" and "209" and scaling
	''' the height by swfHeight/swfWidth.
	''' </summary>
	Private Sub txtViewWidth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtViewWidth.KeyPress
        Try
            If Not (Char.IsDigit(e.KeyChar)) And Not (Char.IsControl(e.KeyChar)) Then
                e.Handled = True
            Else
                Select Case e.KeyChar
                    Case ChrW(Keys.Return)
                        If Not IsNumeric(txtViewWidth.Text) Then
                            txtViewWidth.Text = _MaxWidth
                        End If

                        If CType(txtViewWidth.Text, Integer) > _MaxWidth Then
                            MsgBox(GetString("205") & _MaxWidth, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, GetString("101"))
                            txtViewWidth.Text = _MaxWidth
                        End If

                        If CType(txtViewWidth.Text, Integer) = CType(GetString("207"), Integer) Then
                            MsgBox(GetString("209") & GetString("207"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, GetString("101"))
                            txtViewWidth.Text = MaxWidth
                            txtViewWidth.Focus()
                        End If

                        Dim ViewHeight2 As Integer
                        ViewHeight2 = (swfHeight / swfWidth) * CType(txtViewWidth.Text, Integer)
                        txtViewHeight.Text = ViewHeight2

                End Select
            End If
        Catch myException As System.ArithmeticException
            ' Catches any attempts to divide by zero.
            txtViewWidth.Text = _MaxWidth
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".txtViewWidth_KeyPress")
        End Try
	End Sub

	''' <summary>
	''' Same checks as the height LostFocus handler, applied to width against _MaxWidth and resource
	''' "207".
	''' </summary>
	Private Sub txtViewWidth_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtViewWidth.LostFocus
        Try
            If Not IsNumeric(txtViewWidth.Text) Then
                txtViewWidth.Text = _MaxWidth
            End If

            If CType(txtViewWidth.Text, Integer) > _MaxWidth Then
                MsgBox(GetString("205") & _MaxWidth, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, GetString("101"))
                txtViewWidth.Text = _MaxWidth
                txtViewWidth.Focus()
            End If

            If CType(txtViewWidth.Text, Integer) = CType(GetString("207"), Integer) Then
                MsgBox(GetString("209") & GetString("207"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, GetString("101"))
                txtViewWidth.Text = MaxWidth
                txtViewWidth.Focus()
            End If

            Dim ViewHeight2 As Double
            ' Math.Round rounds the height to a whole number before display. For example, with an
            ' 800x600 swf and width 500, the height is (600/800)*500 = 375.
            ViewHeight2 = Math.Round((swfHeight / swfWidth) * CType(txtViewWidth.Text, Integer))

            txtViewHeight.Text = ViewHeight2
        Catch myException As System.ArithmeticException
            ' Catches any attempts to divide by zero.
            txtViewWidth.Text = _MaxWidth
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".txtViewWidth_LostFocus")
        End Try
	End Sub

	Private Sub txtViewWidth_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtViewWidth.TextChanged
        Try
            ' The text is compared numerically with swfWidth. Any difference shows the enabled
            ' Restore button above its disabled twin. Text that cannot be converted throws; the
            ' exception is logged and the buttons stay as they were.
            If txtViewWidth.Text <> swfWidth Then
                btnRestore_Disabled.SendToBack()
                btnRestore_Disabled.Visible = False
                btnRestore.BringToFront()
                btnRestore.Enabled = True
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".txtViewWidth_TextChanged")
        End Try
	End Sub

	Private Sub txtViewHeight_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtViewHeight.TextChanged
        Try
            If txtViewHeight.Text <> swfHeight Then
                btnRestore_Disabled.SendToBack()
                btnRestore_Disabled.Visible = False
                btnRestore.BringToFront()
                btnRestore.Enabled = True
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".txtViewHeight_TextChanged")
        End Try
	End Sub

	Private Sub btnRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestore.Click
        Try
            ' Writing the swf values fires both TextChanged handlers, but the values match swf, so
            ' those handlers change nothing.
            If Not IsNothing(swfHeight) Then
                txtViewHeight.Text = swfHeight
            End If
            If Not IsNothing(swfWidth) Then
                txtViewWidth.Text = swfWidth
            End If

            ' The buttons are swapped after the text assignments, so Restore always ends disabled
            ' until the user edits a box again.
            btnRestore_Disabled.BringToFront()
            btnRestore_Disabled.Visible = True
            btnRestore.SendToBack()
            btnRestore.Enabled = False
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".btnRestore_Click")
        End Try
	End Sub

End Class
