''' <summary>
''' Wraps a TextFontSettings dialog. Callers set the font name and size, then call Load to create
''' the dialog. Show copies the values in, opens the dialog modally, and copies them back only when
''' the user confirms.
''' </summary>
Public Class TextFontSettingsView
    Private Const CLASSNAME As String = "TextFontSettingsView"

    Private _FontName As String
    Private _Fontsize As String

     Private _TextFontSettings As TextFontSettings
#Region "Members"

    Public Property TextFontName() As String
        Get
            Return _FontName
        End Get
        Set(ByVal value As String)
            _FontName = value
        End Set
    End Property

    Public Property TextFontSize() As String
        Get
            Return _Fontsize
        End Get
        Set(ByVal value As String)
            _Fontsize = value
        End Set
    End Property

#End Region


    Public Sub Load()

        Try
            _TextFontSettings = New TextFontSettings()
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".Load")
        End Try
    End Sub

    Public Sub Show()
        Try
            ' Show depends on Load having run first; otherwise the dialog field is Nothing and the
            ' resulting exception is logged instead.
            _TextFontSettings.TextFontName = TextFontName
            _TextFontSettings.TextFontSize = TextFontSize

            ' Any result other than OK, such as Cancel, keeps the earlier name and size.
            If _TextFontSettings.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                TextFontName = _TextFontSettings.TextFontName
                TextFontSize = _TextFontSettings.TextFontSize
            End If
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".Show")
        End Try
    End Sub
End Class
