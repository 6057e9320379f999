Imports System.Windows.Forms

''' <summary>
''' Answers the message boxes a publish shows, as a user would: while one is open it is closed
''' with the given answer, and its text is kept in Texts.
''' </summary>
Public Class DialogAnswerer
    Implements IDisposable

    Private WithEvents mobjTimer As New Timer With {.Interval = 50}
    Private ReadOnly menmAnswer As DialogResult
    Public ReadOnly Texts As New List(Of String)

    Public Sub New(Optional ByVal penmAnswer As DialogResult = DialogResult.Yes)
        menmAnswer = penmAnswer
        mobjTimer.Start()
    End Sub

    Private Sub mobjTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mobjTimer.Tick
        For Each objForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If objForm.Modal Then
                ' Mono's message box keeps its text in a field rather than a control.
                Dim objField = objForm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Texts.Add(If(objField Is Nothing, objForm.Text, CStr(objField.GetValue(objForm))))
                objForm.DialogResult = menmAnswer
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mobjTimer.Stop()
        mobjTimer.Dispose()
    End Sub
End Class
