' Holds layout values for the core panels and forwards panel commands to the shared
' EverestMainInst object. Four properties store two split positions, an editor heading text and an
' interactivity name. The Set... methods ask EverestMainInst to apply a setting without passing
' any value. The ...State methods pass a visibility flag through unchanged. Every method wraps its
' call so that exceptions are logged through LogException and are not rethrown.
Imports FusionExceptionHandler.MainClass
Imports CIM_Builder
Imports System.Windows.Forms
Public Class CorePanelView
    Private Const CLASSNAME As String = "CorePanelView"

    ''' <summary>
    ''' The four properties are plain holders for callers; the Set... methods below do not hand
    ''' these values over as arguments.
    ''' </summary>
    Private _MainSplitPosition As Integer

    Public Property MainSplitPosition() As Integer
        Get
            Return _MainSplitPosition
        End Get
        Set(ByVal value As Integer)
            _MainSplitPosition = value
        End Set
    End Property


    Private _ExplorerSettingSplitPosition As Integer

    Public Property ExplorerSettingSplitPosition() As Integer
        Get
            Return _ExplorerSettingSplitPosition
        End Get
        Set(ByVal value As Integer)
            _ExplorerSettingSplitPosition = value
        End Set
    End Property


    Private _EditorHeadingText As String

    Public Property EditorHeadingText() As String
        Get
            Return _EditorHeadingText
        End Get
        Set(ByVal value As String)
            _EditorHeadingText = value
        End Set
    End Property


    Private _InteractivityName As String

    Public Property InteractivityName() As String
        Get
            Return _InteractivityName
        End Get
        Set(ByVal value As String)
            _InteractivityName = value
        End Set
    End Property


    ''' <summary>
    ''' Each method here wraps one EverestMainInst call of the same name in a Try, logging any
    ''' failure under "CorePanelView.&lt;method&gt;", so a failure never reaches the caller. Each is
    ''' declared as a Function with no type and has no Return, so it always yields Nothing.
    ''' </summary>
    Public Function SetMainSplitPosition()

        Try

            EverestMainInst.SetMainSplitPosition()

        Catch ex As Exception
            LogException(ex, "CorePanelView.SetMainSplitPosition")
        End Try

    End Function

    Public Function SetExplorerSettingSplitPosition()

        Try

            EverestMainInst.SetExplorerSettingSplitPosition()

        Catch ex As Exception
            LogException(ex, "CorePanelView.SetExplorerSettingSplitPosition")
        End Try

    End Function

    Public Function SetEditorHeadingText()

        Try

            EverestMainInst.SetEditorHeadingText()

        Catch ex As Exception
            LogException(ex, "CorePanelView.SetEditorHeadingText")
        End Try

    End Function

    Public Function SetInteractivityName()

        Try

            EverestMainInst.SetInteractivityName()

        Catch ex As Exception
            LogException(ex, "CorePanelView.SetInteractivityName")
        End Try

    End Function


    ''' <summary>
    ''' The ...State methods pass isVisible straight through. What showing or hiding the named panel
    ''' involves is decided by EverestMainInst, not here.
    ''' </summary>
    Public Function MainSplitState(ByVal isVisible As Boolean)

        Try

            EverestMainInst.MainSplitState(isVisible)

        Catch ex As Exception
            LogException(ex, "CorePanelView.MainSplitState")
        End Try

    End Function

    Public Function ExplorerSettingSplitState(ByVal isVisible As Boolean)

        Try

            EverestMainInst.ExplorerSettingSplitState(isVisible)

        Catch ex As Exception
            LogException(ex, "CorePanelView.ExplorerSettingSplitState")
        End Try

    End Function

    Public Function BottomPanelState(ByVal isVisible As Boolean)

        Try

            EverestMainInst.BottomPanelState(isVisible)

        Catch ex As Exception
            LogException(ex, "CorePanelView.BottomPanelState")
        End Try

    End Function

    Public Function EditorHeadingPanelState(ByVal isVisible As Boolean)

        Try

            EverestMainInst.EditorHeadingPanelState(isVisible)

        Catch ex As Exception
            LogException(ex, "CorePanelView.EditorHeadingPanelState")
        End Try

    End Function

    Public Function LeftPanelState(ByVal isVisible As Boolean)

        Try

            EverestMainInst.LeftPanelState(isVisible)

        Catch ex As Exception
            LogException(ex, "CorePanelView.LeftPanelState")
        End Try

    End Function
End Class
