Imports REnginePermitManager
Imports REnginePermitManager.REnginePermitManager

''' <summary>
''' Keeps watch on the licence server of a network licence (DesktopAnywhere) while the program
''' runs: at each interval it asks the server whether it is still running, and raises
''' ServerExpired the first time it is not. ApplicationController.worker_DoWork starts it once the
''' packs are activated; PostConnectionProcessing stops and destroys it when the main window closes.
''' </summary>
Public Class ServerTimer
    Private Const CLASSNAME As String = "ServerTimer"
    ''' <summary>
    ''' One check a minute.
    ''' </summary>
    Private Const CHECK_INTERVAL As Double = 60000

    Public Delegate Sub ServerExpiredEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ServerExpired As ServerExpiredEventHandler

    Private WithEvents _timer As System.Timers.Timer
    Private _ServerIP As String = String.Empty
    Private _ServerRequestManager As ServerRequestManager

    Public Property ServerIP() As String
        Get
            Return _ServerIP
        End Get
        Set(ByVal Value As String)
            _ServerIP = Value
        End Set
    End Property

    Public Property ServerRequestManager() As ServerRequestManager
        Get
            Return _ServerRequestManager
        End Get
        Set(ByVal Value As ServerRequestManager)
            _ServerRequestManager = Value
        End Set
    End Property

    Public Sub startServerTimer()
        Try
            If _timer Is Nothing Then
                _timer = New System.Timers.Timer(CHECK_INTERVAL)
                _timer.AutoReset = True
            End If
            _timer.Start()
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".startServerTimer")
        End Try
    End Sub

    Public Sub pauseTimer()
        Try
            If Not _timer Is Nothing Then
                _timer.Stop()
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".pauseTimer")
        End Try
    End Sub

    Public Sub DestroyTimer()
        Try
            If Not _timer Is Nothing Then
                _timer.Stop()
                _timer.Dispose()
                _timer = Nothing
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".DestroyTimer")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a timer thread. The timer is stopped before the event is raised, so the handler is
    ''' called once.
    ''' </summary>
    Private Sub _timer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles _timer.Elapsed
        Try
            If Not _ServerRequestManager.IsServerRunning(_ServerIP, False) Then
                pauseTimer()
                RaiseEvent ServerExpired(Me, EventArgs.Empty)
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME & "._timer_Elapsed")
        End Try
    End Sub
End Class
