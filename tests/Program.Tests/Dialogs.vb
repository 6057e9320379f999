Imports System.Reflection

''' <summary>
''' Answers the dialogs that the program opens while a scenario runs on the UI thread: a timer of
''' that thread (it ticks inside the dialogs' modal loops) presses the chosen button of each
''' message box, keeping its text, and hands every other new form to the scenario's step.
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly _answers As New Queue(Of String)
    Private ReadOnly _step As Func(Of Form, Boolean)
    ''' <summary>The button pressed when no answer is left in the queue.</summary>
    Public DefaultAnswer As String = "OK"
    Private WithEvents _timer As New Windows.Forms.Timer With {.Interval = 200}

    ''' <param name="pstrAnswers">The buttons to press on the message boxes, in turn ("Yes,No"); OK when none
    ''' is left, or the one marked with "*" ("Yes*": Yes to every message box).</param>
    ''' <param name="pfnStep">Handles a form other than a message box; True once it has dealt with it.</param>
    Public Sub New(ByVal pstrAnswers As String, Optional ByVal pfnStep As Func(Of Form, Boolean) = Nothing)
        For Each strAnswer As String In pstrAnswers.Split(","c)
            If strAnswer.EndsWith("*") Then
                DefaultAnswer = strAnswer.TrimEnd("*"c)
            ElseIf strAnswer <> "" Then
                _answers.Enqueue(strAnswer)
            End If
        Next
        _step = pfnStep
        _timer.Start()
    End Sub

    Private Sub OnTick(ByVal sender As Object, ByVal e As EventArgs) Handles _timer.Tick
        For Each objForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            ' A dialog shown again (Mono's file dialogs keep their form) is answered again.
            If Not objForm.Visible AndAlso "done".Equals(objForm.Tag) Then objForm.Tag = Nothing
            If Not objForm.Visible OrElse "done".Equals(objForm.Tag) Then Continue For
            If objForm.GetType().Name = "MessageBoxForm" Then
                objForm.Tag = "done"
                Messages.Add(CStr(objForm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(objForm)))
                Dim strAnswer As String = If(_answers.Count > 0, _answers.Dequeue(), DefaultAnswer)
                Dim objButton As Button = Nothing
                For Each strText As String In {strAnswer, "OK", "Cancel"}
                    objButton = objForm.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = strText)
                    If Not objButton Is Nothing Then Exit For
                Next
                If objButton Is Nothing Then objButton = objForm.Controls.OfType(Of Button)().First()
                objForm.BeginInvoke(New Action(AddressOf objButton.PerformClick))
            ElseIf Not _step Is Nothing Then
                objForm.Tag = "done"
                objForm.BeginInvoke(New Action(Sub()
                                                   If Not _step(objForm) Then objForm.Tag = Nothing
                                               End Sub))
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Stop()
        _timer.Dispose()
    End Sub
End Class
