' Stand-in for Microsoft.Office.Interop.Word: Word, a host program, is not on this platform.
' Starting it fails as it does where Word is not installed, so HTMLtoRTF.IsWordInstalled answers
' False and the editor takes its own path. Only the members that 015 calls.
Namespace Global.Microsoft.Office.Interop.Word

    Public Enum WdSaveFormat
        wdFormatDocument = 0
        wdFormatRTF = 6
        wdFormatHTML = 8
    End Enum

    Public Enum WdSaveOptions
        wdDoNotSaveChanges = 0
        wdPromptToSaveChanges = -2
        wdSaveChanges = -1
    End Enum

    Public Class ApplicationClass
        Public Sub New()
            Throw New System.Runtime.InteropServices.COMException("Microsoft Word is not installed.")
        End Sub

        Public ReadOnly Property Documents() As Documents
            Get
                Return Nothing
            End Get
        End Property

        Public Sub Quit(Optional ByRef SaveChanges As Object = Nothing, Optional ByRef OriginalFormat As Object = Nothing, Optional ByRef RouteDocument As Object = Nothing)
        End Sub
    End Class

    Public Class Documents
        Public Function Open(ByRef FileName As Object, ParamArray args() As Object) As Document
            Throw New System.Runtime.InteropServices.COMException("Microsoft Word is not installed.")
        End Function
    End Class

    Public Class Document
        Public Sub SaveAs(ByRef FileName As Object, ParamArray args() As Object)
        End Sub

        Public Sub Close(Optional ByRef SaveChanges As Object = Nothing, Optional ByRef OriginalFormat As Object = Nothing, Optional ByRef RouteDocument As Object = Nothing)
        End Sub
    End Class

End Namespace
