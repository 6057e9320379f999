Option Explicit On

' ==============================================================
' COMPONENT:   InteractivityPreview
' DESCRIPTION: The preview manager that the script plug-in (008) creates once a publish
'              has written its output and before it offers the preview. Its only caller
'              constructs it and raises ShowPublishPreview; the preview itself is shown by
'              the program's own preview view, so this class holds no further members.
' ==============================================================
Public Class PreviewManager

    Private Const CLASSNAME As String = "PreviewManager"

End Class
