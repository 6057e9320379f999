Public Class ServerRequestManager

    Public Function IsServerRunning(ByVal prmsServerIPAddress As String) As Boolean

    End Function

    Public Function IsRaptivityEssentialAvailable() As Boolean

    End Function

    Public Function DeactivateRequestedPacks(ByVal prmsPackInfo As String) As String

    End Function

    Public Function CloseRaptivityInstance() As Boolean

    End Function


End Class
