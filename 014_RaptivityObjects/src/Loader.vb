''' <summary>
''' Handles its own Shown event with an empty handler, so showing it runs no extra code.
''' </summary>
Public Class Loader

    Private Sub Loader_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

    End Sub
 
End Class
