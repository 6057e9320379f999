' Wraps an AboutBox dialog. Load creates the form and Show displays it modally, so Load must run
' before Show. Failures in either are logged, not rethrown.
Imports FusionExceptionHandler.MainClass

Public Class AboutBoxView
    Private Const CLASSNAME As String = "AboutBoxView"

    Private _aboutEverestForm As AboutBox

    Public Sub Load()
        Try
            _aboutEverestForm = New AboutBox
        Catch ex As Exception
            LogException(ex, "AboutBoxView.Load")
        End Try
    End Sub

    Public Sub Show()
        Try
            _aboutEverestForm.ShowDialog()
        Catch ex As Exception
            LogException(ex, "AboutBoxView.Show")
        End Try
    End Sub

End Class
