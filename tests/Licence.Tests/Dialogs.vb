Imports System.Reflection
Imports System.Threading

''' <summary>
''' Test helper: runs a piece of UI on its own thread, and answers the message boxes and drives the
''' forms that it opens from a timer, keeping the text of each message box shown.
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly _answer As String
    Private ReadOnly _step As Func(Of Form, Boolean)
    Private WithEvents _timer As New Windows.Forms.Timer With {.Interval = 150}
    Private _busy As Boolean

    ''' <param name="pstrAnswer">The button pressed on a Yes/No message box ("Yes" or "No").</param>
    ''' <param name="pfnStep">Called with each other open form; does one step and returns True when it did.</param>
    Public Sub New(ByVal pstrAnswer As String, Optional ByVal pfnStep As Func(Of Form, Boolean) = Nothing)
        _answer = pstrAnswer
        _step = pfnStep
        _timer.Start()
    End Sub

    Private Sub OnTick(ByVal sender As Object, ByVal e As EventArgs) Handles _timer.Tick
        For Each objForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If objForm.GetType().Name = "MessageBoxForm" Then
                If objForm.Tag Is Nothing Then
                    objForm.Tag = "seen"
                    Messages.Add(CStr(objForm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(objForm)))
                    For Each objButton As Button In objForm.Controls.OfType(Of Button)()
                        If objButton.Text = "OK" OrElse objButton.Text = _answer Then objButton.PerformClick() : Exit For
                    Next
                End If
            ElseIf Not _busy AndAlso Not _step Is Nothing AndAlso objForm.Visible Then
                ' The step runs from the message loop, not in this tick, so that the timer keeps
                ' ticking (and answering message boxes) while the step waits on a modal dialog.
                _busy = True
                objForm.BeginInvoke(Sub()
                                        Try
                                            _step(objForm)
                                        Finally
                                            _busy = False
                                        End Try
                                    End Sub)
            End If
        Next
    End Sub

    ''' <summary>A named control of a form.</summary>
    Public Shared Function Find(Of T As Control)(ByVal objForm As Form, ByVal strName As String) As T
        Return CType(objForm.Controls.Find(strName, True)(0), T)
    End Function

    ''' <summary>Runs the action on a new thread (UI code runs modal loops there) and rethrows its failure.</summary>
    Public Shared Sub RunOnUiThread(ByVal pAction As Action)
        Dim objError As Exception = Nothing
        Dim objThread As New Thread(Sub()
                                        Try
                                            pAction()
                                        Catch ex As Exception
                                            objError = ex
                                        End Try
                                    End Sub)
        objThread.SetApartmentState(ApartmentState.STA)
        objThread.Start()
        If Not objThread.Join(TimeSpan.FromMinutes(1)) Then Throw New TimeoutException("The dialog did not close.")
        If Not objError Is Nothing Then Throw New Exception("UI thread failed", objError)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Stop()
        _timer.Dispose()
    End Sub
End Class
