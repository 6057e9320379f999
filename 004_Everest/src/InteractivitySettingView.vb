''' <summary>
''' Holds the size and position values and the movie width and height for one InteractivitySettings
''' form, and moves them between its own fields and that form's text boxes. Load must run first to
''' create the form. Show then docks it in the main window's settings panel, and ShowValues fills
''' its boxes. UpdateSettings reads height and width back, marks the selected interactivity editor
''' unsaved and raises the "InteractivitySettingChanged" command. ClearAll disables and empties the
''' boxes, and each method catches and logs its own errors under the class name.
''' </summary>
Public Class InteractivitySettingView
    Const CLASSNAME As String = "InteractivitySettingView"
    Dim _InteractivitySetting As InteractivitySettings
    Dim _Height As Integer
    Dim _Width As Integer
    Dim _Left As Integer
    Dim _Top As Integer

    Dim _SwfHeight As Integer
    Dim _SwfWidth As Integer
    Public Property SwfWidth() As Integer
        Get
            Return _SwfWidth
        End Get
        Set(ByVal value As Integer)
            _SwfWidth = value
        End Set
    End Property

    Public Property SwfHeight() As Integer
        Get
            Return _SwfHeight
        End Get
        Set(ByVal value As Integer)
            _SwfHeight = value
        End Set
    End Property

    ''' <summary>
    ''' The setter discards its value, so the form can only come from Load.
    ''' </summary>
    Public Property InteractivitySettingForm() As InteractivitySettings
        Get
            Return _InteractivitySetting
        End Get
        Set(ByVal Value As InteractivitySettings)
        End Set
    End Property



    Public Property Height() As Integer
        Get
            Return _Height
        End Get
        Set(ByVal Value As Integer)
            _Height = Value
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return _Width
        End Get
        Set(ByVal Value As Integer)
            _Width = Value
        End Set
    End Property

    Public Property Left() As Integer
        Get
            Return _Left
        End Get
        Set(ByVal Value As Integer)
            _Left = Value
        End Set
    End Property

    Public Property Top() As Integer
        Get
            Return _Top
        End Get
        Set(ByVal Value As Integer)
            _Top = Value
        End Set
    End Property

    Public Function Load()
        Try
            ' Each call makes a new form, and any earlier one is left as it was.
            _InteractivitySetting = New InteractivitySettings
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".Load")
        End Try
    End Function

    Public Function Show()
        Try
            ' Needs Load first, or the form is Nothing and the error is only logged. The form is
            ' hosted inside panSettings and fills it.
            ' A child form inside a panel: TopLevel False, as an MDI child would be. Mono refuses a
            ' form with an MdiParent in a panel's Controls, so MdiParent is not set.
            _InteractivitySetting.TopLevel = False
            _InteractivitySetting.Parent = GlobalVars.EverestMainInst.panSettings
            _InteractivitySetting.Dock = DockStyle.Fill
            GlobalVars.EverestMainInst.panSettings.Controls.Add(_InteractivitySetting)
            _InteractivitySetting.Show()

        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".Show")
        End Try
    End Function

    Public Function Close()
        Try
            ' Closing a shown modeless form disposes it, so Load should run again before the next
            ' Show.
            _InteractivitySetting.Close()
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".Close")
        End Try
    End Function

    Public Function ShowValues()
        Try

            _InteractivitySetting.txtInteractivityHeight.Enabled = True
            _InteractivitySetting.txtInteractivityWidth.Enabled = True
            _InteractivitySetting.txtInteractivityLeft.Enabled = True
            _InteractivitySetting.txtInteractivitytop.Enabled = True

            'Fix for Bug ID 6860
            ' The possible resolution for this fix is either to give the functionality of maximising the preview window
            ' or fit the movie as per current screen's maximum width or maximum height depending on which is maximum
            If _SwfWidth > _SwfHeight Then
                _InteractivitySetting.MaxWidth = Screen.PrimaryScreen.Bounds.Width
                _InteractivitySetting.MaxHeight = (_InteractivitySetting.MaxWidth / _SwfWidth) * _SwfHeight
                ' A movie height of 0 makes the computed height 0, so the full screen height is
                ' used instead.
                If _InteractivitySetting.MaxHeight = 0 Then
                    _InteractivitySetting.MaxHeight = Screen.PrimaryScreen.Bounds.Height
                End If
            Else
                _InteractivitySetting.MaxHeight = Screen.PrimaryScreen.Bounds.Height
                ' Guards against dividing by a zero movie height, which happens when both
                ' dimensions are 0. The zero width then falls back to the screen width just below.
                If _SwfHeight = 0 Then
                    _InteractivitySetting.MaxWidth = 0
                Else
                    _InteractivitySetting.MaxWidth = (_InteractivitySetting.MaxHeight / _SwfHeight) * _SwfWidth
                End If
                If _InteractivitySetting.MaxWidth = 0 Then
                    _InteractivitySetting.MaxWidth = Screen.PrimaryScreen.Bounds.Width
                End If
            End If

            ' Integers are converted to text implicitly; Left and Top show the stored values even
            ' though UpdateSettings later resets them.
            _InteractivitySetting.txtInteractivityHeight.Text = _Height
            _InteractivitySetting.txtInteractivityWidth.Text = _Width
            _InteractivitySetting.txtInteractivityLeft.Text = _Left
            _InteractivitySetting.txtInteractivitytop.Text = _Top

            ' Reads the values straight back; showing them leaves an open piece as saved as it was.
            Dim objForm As InteractivityEditor = GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm
            Dim blnSaved As Boolean = objForm Is Nothing OrElse objForm.IsSaved
            ' UpdateSettings always clears IsSaved, which is why the flag is captured before the
            ' call and put back after it.
            UpdateSettings()
            If Not objForm Is Nothing Then objForm.IsSaved = blnSaved
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".ShowValues")
        End Try
    End Function

    Public Function UpdateSettings()
        Try
            ' The text is converted to Integer implicitly. Empty or non-numeric text, such as
            ' after ClearAll, throws; the error is logged and the later fields keep their old
            ' values.
            _Height = _InteractivitySetting.txtInteractivityHeight.Text
            _Width = _InteractivitySetting.txtInteractivityWidth.Text
            ' Left and Top become 0 whatever the boxes hold.
            _Left = 0
            _Top = 0
            ' Without a selected editor nothing is marked unsaved and no command runs.
            If GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm IsNot Nothing Then
                GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved = False
                GlobalVars.ApplicationControllerInst.ExecuteCommand("InteractivitySettingChanged")
            End If
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".UpdateSettings")
        End Try
    End Function

    Public Function ClearAll()
        Try
            ' The boxes stay disabled until ShowValues enables them again.
            _InteractivitySetting.txtInteractivityHeight.Enabled = False
            _InteractivitySetting.txtInteractivityWidth.Enabled = False
            _InteractivitySetting.txtInteractivityLeft.Enabled = False
            _InteractivitySetting.txtInteractivitytop.Enabled = False
            _InteractivitySetting.btnRestoreDefaultSize.Enabled = False
            _InteractivitySetting.txtInteractivityHeight.Text = ""
            _InteractivitySetting.txtInteractivityWidth.Text = ""
            _InteractivitySetting.txtInteractivityLeft.Text = ""
            _InteractivitySetting.txtInteractivitytop.Text = ""
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".ClearAll")
        End Try
    End Function
End Class
