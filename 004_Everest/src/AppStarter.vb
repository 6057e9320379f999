''' <summary>
''' Starts the application from a form that never stays open: Load shows a wait cursor, stores a new
''' ApplicationController in GlobalVars, and switches the thread to en-US culture. It then replaces
''' that culture's date format with a fresh DateTimeFormatInfo using "/" as separator, waits two
''' seconds, and runs the "StartApp" command. Failures in Load or the constructor are logged rather
''' than rethrown. The form closes itself after Load whether or not startup succeeded.
''' </summary>
Public Class AppStarter
    Inherits System.Windows.Forms.Form
    Private Const CLASSNAME As String = "AppStarter"


    Private Sub AppStarter_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            GlobalVars.ApplicationControllerInst = New ApplicationController
            Dim dtfi As New System.Globalization.DateTimeFormatInfo
            dtfi.DateSeparator = "/"
            Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
            Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat = dtfi
            System.Threading.Thread.Sleep(2000)
            GlobalVars.ApplicationControllerInst.ExecuteCommand("StartApp")
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".AppStarter_Load")
        Finally
        End Try

        Me.Close()
    End Sub


    Public Sub New()
        ' This call is required by the Windows Form Designer.
        Try
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.

        Catch ex As Exception
            LogException(ex, CLASSNAME & ".New")
        End Try

    End Sub


End Class
