Imports System.Windows.Forms

''' <summary>
''' Answers the modal forms that open while it runs, as a user would: Handler sees each one first
''' (to fill it in), then it is closed with the answer.
''' </summary>
Public Class DialogAnswerer
    Implements IDisposable

    Private WithEvents mobjTimer As New Timer With {.Interval = 100}
    Private ReadOnly menmAnswer As DialogResult
    Private ReadOnly mobjHandler As Action(Of Form)
    Public ReadOnly Seen As New List(Of Form)

    Public Sub New(Optional ByVal penmAnswer As DialogResult = DialogResult.OK, Optional ByVal pobjHandler As Action(Of Form) = Nothing)
        menmAnswer = penmAnswer
        mobjHandler = pobjHandler
        mobjTimer.Start()
    End Sub

    Private Sub mobjTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mobjTimer.Tick
        For Each objForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If objForm.Modal AndAlso Not Seen.Contains(objForm) Then
                Seen.Add(objForm)
                If mobjHandler IsNot Nothing Then mobjHandler(objForm)
                objForm.DialogResult = menmAnswer
            End If
        Next
    End Sub

    ''' <summary>The text of Mono's message box, or Nothing for another form.</summary>
    Public Shared Function MessageText(ByVal objForm As Form) As String
        If Not objForm.GetType().Name = "MessageBoxForm" Then Return Nothing
        Return CStr(objForm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(objForm))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        mobjTimer.Stop()
        mobjTimer.Dispose()
    End Sub
End Class
