' A dialog that lets the user pick an interaction-model file, either by browsing or from a list of
' recent paths, and previews the Flash movie that sits in a Content folder beside the chosen file.
' Choosing a file goes through GlobalVars.MyRaptivityExplorerViewInst, and its CIMFilePath then
' drives every preview and movie path built here. When the movie asks for its settings, the form
' answers with content paths and a tracking type. RecentCIMFilePathList must be set before
' FillRecentFile runs, and the list box rows must stay in the same order as that list, because
' selection handling looks up full paths by list-box index. Callers read IsCancel, ToOpen and
' SelectedCIMFromRecentList afterwards.
Option Explicit On

Public Class MyBelrivoExplorer


    ''' <summary>
    ''' These are the full paths. The list box shows shortened text, so a row's index is the only
    ''' link back to its full path.
    ''' </summary>
    Dim _RecentCIMFilePathList As ArrayList

    Property SelectedCIMFromRecentList() As String
        Get
            Return _SelectedCIMFromRecentList
        End Get
        Set(ByVal Value As String)
            _SelectedCIMFromRecentList = Value
        End Set
    End Property

    Property RecentCIMFilePathList() As ArrayList
        Get
            Return _RecentCIMFilePathList
        End Get
        Set(ByVal Value As ArrayList)
            _RecentCIMFilePathList = Value
        End Set
    End Property

    ''' <summary>
    ''' Closing, Closed and the Cancel buttons all set this to True. Any closing of the form
    ''' therefore leaves it True, and ToOpen is what tells an OK apart from a cancel.
    ''' </summary>
    Dim _IsCancel As Boolean = False
    Public Property IsCancel() As Boolean
        Get
            Return _IsCancel
        End Get
        Set(ByVal Value As Boolean)
            _IsCancel = Value
        End Set
    End Property

    Dim _SelectedCIMFromRecentList As String

    ''' <summary>
    ''' Set True by OK and reset to False whenever the path text box gets focus.
    ''' </summary>
    Dim _ToOpen As Boolean

    Property ToOpen() As Boolean
        Get
            Return _ToOpen
        End Get
        Set(ByVal Value As Boolean)
            _ToOpen = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        Try
            'This call is required by the Windows Form Designer.
            InitializeComponent()
            Dim iconFullPath As String
            Dim iconName As String
            ' The icon is loaded from the file "<AppName>.ico" in the installed folder. If loading
            ' fails, the error is logged and the form is still built, keeping its default icon.
            With Utils.LicenseObject
                iconFullPath = .ApplicationInstalledPath
                iconName = String.Format("{0}.ico", .AppName)
            End With
            Me.Icon = New System.Drawing.Icon(IO.Path.Combine(iconFullPath, iconName))
            'Add any initialization after the InitializeComponent() call.
        Catch ex As Exception
            Utils.LogException(ex, "MyBelrivoExplorer.New")
        End Try

    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        Dim cimPath As String
        Try
            ' The selection and path text are cleared first, so a stale recent choice does not sit
            ' next to a browsed file.
            listRecentCIMFiles.ClearSelected()
            txtCIMPath.Text = ""
            txtDescription.Text = Utils.GetString("InteractionModelDescText")
            axInteractivity.Movie = " "
            ' The preview is only reloaded when the dialog reports success and gives back a
            ' non-empty path.
            If GlobalVars.MyRaptivityExplorerViewInst.SelectCIMFile() Then
                If GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath <> "" Then
                    ' The movie is blanked before the existence check, so a missing .swf leaves an
                    ' empty preview rather than the previous movie.
                    axInteractivity.Movie = ""
                    ' For example, if GetFolderPath yields C:\Models\ and GetName yields Quiz, the
                    ' movie path is C:\Models\Content\Quiz.swf.
                    cimPath = Utils.GetFolderPath(GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath) + "Content\" + Utils.GetName(Utils.ParseFileName(GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath)) + ".swf"
                    If System.IO.File.Exists(Utils.GetFolderPath(GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath) + "Content\" + Utils.GetName(Utils.ParseFileName(GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath)) + ".swf") Then
                        axInteractivity.Movie = Utils.GetFolderPath(GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath) + "Content\" + Utils.GetName(Utils.ParseFileName(GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath)) + ".swf"
                    End If
                End If
            End If
        Catch ex As Exception
            Utils.LogException(ex, "MyBelrivoExplorer.cmdBrowse_Click")
        End Try
    End Sub

    Private Sub axInteractivity_FSCommand(ByVal sender As Object, ByVal e As AxShockwaveFlashObjects._IShockwaveFlashEvents_FSCommandEvent) Handles axInteractivity.FSCommand
        Dim xmlPath As String
        Try
            ' The movie sends "getvar" to request its settings and "alert" to show a message. Any
            ' other command is ignored.
            Select Case e.command
                Case "getvar"
                    ' The XML data file has the same base name as the movie, with an .xml
                    ' extension, in the same Content folder.
                    xmlPath = Utils.GetFolderPath(GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath) + "Content\" + Utils.GetName(Utils.ParseFileName(GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath)) + ".xml"
                    sender.SetVariable("xmlPath", xmlPath)
                    sender.SetVariable("picPath", Utils.GetFolderPath(GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath) + "Content\")
                    ' When Utils.IsActive is False, the sound path is sent empty, while picture
                    ' and video paths are sent either way.
                    If Not Utils.IsActive Then
                        sender.SetVariable("soundPath", "")
                    Else
                        sender.SetVariable("soundPath", Utils.GetFolderPath(GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath) + "Content\")

                    End If
                    sender.SetVariable("videoPath", Utils.GetFolderPath(GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath) + "Content\")
                    ' The JavaScript flag is tested before the shared-object flag. If neither is
                    ' set, outputType is not sent at all.
                    If GlobalVars.InteractivityInst.IsTrackInJavaScript Then
                        sender.SetVariable("outputType", Utils.GetString("Tracking_HTML"))
                    ElseIf GlobalVars.InteractivityInst.IsTrackInSharedObject Then
                        sender.SetVariable("outputType", Utils.GetString("Tracking_Shared_Object"))
                    End If
                Case "alert"
                    MsgBox(e.args)
            End Select
        Catch ex As Exception
            Utils.LogException(ex, "MyBelrivoExplorer.axInteractivity_FSCommand")
        End Try
    End Sub
    ''' <summary>
    ''' Adds one row per stored path, in list order, and does not clear existing rows. Calling it
    ''' twice duplicates the rows and breaks the index match with RecentCIMFilePathList.
    ''' </summary>
    Public Function FillRecentFile()
        Dim tList() As String
        Try
            For i As Int32 = 0 To _RecentCIMFilePathList.Count - 1
                Dim lstFilePath As String = CType(_RecentCIMFilePathList(i), String)
                ' A path longer than 25 characters keeps its first two segments and its file name.
                ' For example, C:\Projects\Models\Set\Quiz.cim (31 characters) is shown as
                ' C:\Projects\.....\Quiz.cim.
                If lstFilePath.Length > 25 Then
                    tList = lstFilePath.Split("\"c)
                    lstFilePath = tList(0) + "\" + tList(1) + "\" + ".....\" + tList(tList.Length - 1)
                End If
                listRecentCIMFiles.Items.Add(lstFilePath)
            Next

        Catch ex As Exception
            Utils.LogException(ex, "MyBelrivoExplorer.FillRecentFiles")
        End Try
    End Function

    Private Sub MyBelrivoExplorer_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            _IsCancel = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MyBelrivoExplorer_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Closed
        Try
            _IsCancel = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves the normal image, the hover image and the hidden button.
    ''' </summary>
    Private Sub picCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picCancel.Click, cmdCancel1.Click, picCanelOver.Click
        Try
            _IsCancel = True
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' OK does not close the form. It marks ToOpen and asks the view to open the file that is
    ''' currently selected.
    ''' </summary>
    Private Sub picOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picOk.Click, cmdOk1.Click, picokover.Click
        Try
            _ToOpen = True
            GlobalVars.MyRaptivityExplorerViewInst.OpenCIMFile()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Hovering swaps in the highlight image. Because the normal image is then hidden, the restore
    ''' happens on the highlight image's MouseLeave.
    ''' </summary>
    Private Sub picOk_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles picOk.MouseEnter
        Try
            picokover.Visible = True
            picOk.Visible = False
        Catch ex As Exception
        End Try
    End Sub

    Private Sub picokover_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles picokover.MouseLeave
        picOk.Visible = True
        picokover.Visible = False
    End Sub
    Private Sub picCancel_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles picCancel.MouseEnter
        Try
            picCancel.Visible = False
            picCanelOver.Visible = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub picCanelOver_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles picCanelOver.MouseLeave
        picCancel.Visible = True
        picCanelOver.Visible = False
    End Sub

    Private Sub MyBelrivoExplorer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Focus starts on Browse.
            cmdBrowse.Focus()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtCIMPath_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCIMPath.GotFocus
        _ToOpen = False
    End Sub

    Private Sub listRecentCIMFiles_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listRecentCIMFiles.SelectedValueChanged

    End Sub

    Private Sub listRecentCIMFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listRecentCIMFiles.SelectedIndexChanged
        Try
            ' The full path comes from the stored list at the same index, not from the shortened
            ' row text. When there is no selection (index -1), the lookup throws, and the
            ' exception is caught and logged.
            _SelectedCIMFromRecentList = CType(_RecentCIMFilePathList(listRecentCIMFiles.SelectedIndex), String)
            txtCIMPath.Text = ""


            ' The tooltip shows the full path, because the row text may be shortened.
            ToolTip1.SetToolTip(listRecentCIMFiles, CStr(_RecentCIMFilePathList(listRecentCIMFiles.SelectedIndex)))

            ' The view resolves the chosen recent path into CIMFilePath, and the preview below
            ' follows the same blank-then-check pattern as Browse.
            GlobalVars.MyRaptivityExplorerViewInst.SelectCIMFileFromRecent()
            If GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath <> "" Then
                axInteractivity.Movie = ""
                If System.IO.File.Exists(Utils.GetFolderPath(GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath) + "Content\" + Utils.GetName(Utils.ParseFileName(GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath)) + ".swf") Then
                    axInteractivity.Movie = Utils.GetFolderPath(GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath) + "Content\" + Utils.GetName(Utils.ParseFileName(GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath)) + ".swf"
                End If
            End If
        Catch ex As Exception
            Utils.LogException(ex, "MyBelrivoExplorer.listRecentCIMFiles_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub listRecentCIMFiles_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles listRecentCIMFiles.MouseMove
        Try

        Catch ex As Exception
        End Try
    End Sub
End Class
