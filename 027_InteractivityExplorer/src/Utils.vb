''' <summary>
''' Settings the interaction manager hands the explorer.
''' </summary>
Public Class Utils
    ''' <summary>The interactivity builder's folder, set by the interaction manager when it starts.</summary>
    Public Shared InteractivityBuilderPath As String
End Class
