Imports System.Reflection

''' <summary>Finds controls of a shown form and answers the message boxes that the jobs raise.</summary>
Public Module Ui
    Public Function Find(Of T As Control)(ByVal pobjRoot As Control, Optional ByVal pstrText As String = Nothing) As T
        For Each objChild As Control In pobjRoot.Controls
            If TypeOf objChild Is T AndAlso (pstrText Is Nothing OrElse objChild.Text = pstrText) Then Return CType(objChild, T)
            Dim objFound As T = Find(Of T)(objChild, pstrText)
            If objFound IsNot Nothing Then Return objFound
        Next
        Return Nothing
    End Function

    ''' <summary>Clicks a control the way the mouse does (UserControls have no PerformClick).</summary>
    Public Sub Click(ByVal pobjControl As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(pobjControl, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>Runs the action; every message box it opens is answered with the button given.</summary>
    Public Sub Answering(ByVal pstrButton As String, ByVal pobjAction As Action)
        Dim objTimer As New Timer With {.Interval = 50}
        AddHandler objTimer.Tick, Sub()
                                      For Each objForm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                          Dim objButton As Button = Find(Of Button)(objForm, pstrButton)
                                          If objForm.Modal AndAlso objButton IsNot Nothing Then objButton.PerformClick()
                                      Next
                                  End Sub
        objTimer.Start()
        Try
            pobjAction()
        Finally
            objTimer.Stop()
        End Try
    End Sub
End Module
