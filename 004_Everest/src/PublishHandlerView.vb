''' <summary>
''' Wraps a PublishHandler form created in the constructor, so the size properties work before Load.
''' FilePath and IsToPublishWithSFO must be set before Load, which copies them into the form. Show
''' runs the form modally, then unpauses and refreshes the interactivity editor.
''' </summary>
Public Class PublishHandlerView
    'object Name
    Private Const CLASSNAME As String = "PublishHandlerView"

#Region "PublishHandlerView's Properties"

    'Storyboarded
    '[Contains]
    Private _PublishHandler As PublishHandler

    Public Property PreviewHeight() As Integer

        Get
            Return _PublishHandler.Height
        End Get

        Set(ByVal Value As Integer)
            ' Heights up to 500 become a fixed 600, and larger ones add 100. Either way the close
            ' button sits 75 above the bottom edge: 800 gives height 900 and button top 825.
            If Value <= 500 Then
                _PublishHandler.Height = 600
                _PublishHandler.btnClose.Top = 525
            Else
                _PublishHandler.Height = Value + 100
                _PublishHandler.btnClose.Top = Value + 25
            End If
        End Set

    End Property

    Public Property PreviewWidth() As Integer
        Get
            Return _PublishHandler.Width
        End Get
        Set(ByVal Value As Integer)
            ' Widths up to 715 become 721 with the button centred at 360. Wider ones add 6 and
            ' centre it at half the value, so 1000 gives width 1006 and centre 500. The getter
            ' returns the form's real width.
            If Value <= 715 Then
                _PublishHandler.Width = 721
                _PublishHandler.btnClose.Left = CInt(360 - (_PublishHandler.btnClose.Width / 2))
            Else
                _PublishHandler.Width = Value + 6
                _PublishHandler.btnClose.Left = CInt((Value / 2) - (_PublishHandler.btnClose.Width / 2))
            End If
        End Set
    End Property

    'Data Members
    Private _FilePath As String
    Private _IsToPublishWithSFO As Boolean

    Public Property FilePath() As String
        Get
            Return _FilePath
        End Get
        Set(ByVal Value As String)
            _FilePath = Value
        End Set
    End Property

    Public Property IsToPublishWithSFO() As Boolean
        Get
            Return _IsToPublishWithSFO
        End Get
        Set(ByVal Value As Boolean)
            _IsToPublishWithSFO = Value
        End Set
    End Property

#End Region

#Region "PublishHandlerView's Methods"

    Public Sub Load()
        Try
            _PublishHandler.FilePath = FilePath
            _PublishHandler.IsToPublishWithSFO = IsToPublishWithSFO
        Catch ex As Exception
            LogException(ex, "PublishHandlerView.Load")
        End Try
    End Sub

    Public Sub Show()
        Try
            _PublishHandler.ShowDialog()
            GlobalVars.InteractivityEditorViewInst.UnPause()
            GlobalVars.InteractivityEditorViewInst.RefreshInteractivity()
        Catch ex As Exception
            LogException(ex, "PublishHandlerView.Show")
        End Try
    End Sub

    Public Sub New()
        _PublishHandler = New PublishHandler
    End Sub
#End Region

End Class
