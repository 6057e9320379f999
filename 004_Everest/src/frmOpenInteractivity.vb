Public Class frmOpenInteractivity
    ''' <summary>
    ''' Holds the recent interactivity entries taken from the interactivity manager on load. Each
    ''' entry is shown as a link label whose Tag keeps the raw entry.
    ''' </summary>
    Dim _RecentList As ArrayList
    ''' <summary>
    ''' StartupView that receives the chosen interactivity and does the actual opening.
    ''' </summary>
    Dim Startup As New StartupView
    Const CLASSNAME As String = "frmOpenInteractivity"

    ''' <summary>
    ''' Lets callers replace the list. ShowRecentlySavedIMs reads whatever list is held at the
    ''' moment it runs.
    ''' </summary>
    Public Property RecentInteractivityList() As ArrayList
        Get
            Return _RecentList
        End Get
        Set(ByVal Value As ArrayList)
            _RecentList = Value
        End Set
    End Property

    ''' <summary>
    ''' Fills up to four link labels from the front of _RecentList, in list order.
    ''' </summary>
    Private Sub ShowRecentlySavedIMs()
        Try
            'reset recent
            recentlySaved1.Visible = False
            recentlySaved2.Visible = False
            recentlySaved3.Visible = False
            recentlySaved4.Visible = False

            ' All four labels share one click handler, which tells them apart by the Tag set
            ' below.
            AddHandler recentlySaved1.LinkClicked, AddressOf OpenInteractivity
            AddHandler recentlySaved2.LinkClicked, AddressOf OpenInteractivity
            AddHandler recentlySaved3.LinkClicked, AddressOf OpenInteractivity
            AddHandler recentlySaved4.LinkClicked, AddressOf OpenInteractivity

            ' Gives the index of the last entry to show, capped at 3. Five entries give 4, which
            ' is capped to 3, so four slots are filled. Two entries give 1, so slots 1 and 2 are
            ' filled. An empty list gives -1, which matches no case, so nothing is shown.
            Dim ii As Integer = _RecentList.Count - 1
            If (ii > 3) Then
                ii = 3
            End If

            Select Case ii
                Case 0
                    ' The label shows the ParseFileName result, while Tag keeps the full entry for
                    ' opening.
                    recentlySaved1.Text = ParseFileName(_RecentList(0))
                    recentlySaved1.Tag = _RecentList(0)
                    recentlySaved1.Visible = True
                    Icon1.Visible = True
                Case 1
                    recentlySaved1.Text = ParseFileName(_RecentList(0))
                    recentlySaved1.Tag = _RecentList(0)
                    recentlySaved1.Visible = True
                    Icon1.Visible = True

                    recentlySaved2.Text = ParseFileName(_RecentList(1))
                    recentlySaved2.Tag = _RecentList(1)
                    recentlySaved2.Visible = True
                    Icon2.Visible = True
                Case 2
                    recentlySaved1.Text = ParseFileName(_RecentList(0))
                    recentlySaved1.Tag = _RecentList(0)
                    recentlySaved1.Visible = True
                    Icon1.Visible = True

                    recentlySaved2.Text = ParseFileName(_RecentList(1))
                    recentlySaved2.Tag = _RecentList(1)
                    recentlySaved2.Visible = True
                    Icon2.Visible = True

                    recentlySaved3.Text = ParseFileName(_RecentList(2))
                    recentlySaved3.Tag = _RecentList(2)
                    recentlySaved3.Visible = True
                    Icon3.Visible = True
                Case 3
                    recentlySaved1.Text = ParseFileName(_RecentList(0))
                    recentlySaved1.Tag = _RecentList(0)
                    recentlySaved1.Visible = True
                    Icon1.Visible = True

                    recentlySaved2.Text = ParseFileName(_RecentList(1))
                    recentlySaved2.Tag = _RecentList(1)
                    recentlySaved2.Visible = True
                    Icon2.Visible = True

                    recentlySaved3.Text = ParseFileName(_RecentList(2))
                    recentlySaved3.Tag = _RecentList(2)
                    recentlySaved3.Visible = True
                    Icon3.Visible = True

                    recentlySaved4.Text = ParseFileName(_RecentList(3))
                    recentlySaved4.Tag = _RecentList(3)
                    recentlySaved4.Visible = True
                    Icon4.Visible = True
            End Select

        Catch ex As Exception
            ' Failures, such as a null list, are logged rather than raised, so the form stays up
            ' with whatever was already set.
            LogException(ex, "ShowRecentlySavedIMs")
        End Try

    End Sub

    ''' <summary>
    ''' Handles a click on any recent link.
    ''' </summary>
    Private Sub OpenInteractivity(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try

            ' The form is closed first, so the dialog is gone while the interactivity loads.
            Me.Close()
            ' Tag holds the entry without extension, and ".int" is appended to form the name given
            ' to StartupView. Tag is read late-bound from the sender.
            Startup.SelectedInteractivity = sender.Tag + ".int"

            ' With no explorer view yet there is nothing open to compare against, so it opens
            ' directly.
            If (InteractivityExplorerViewInst Is Nothing) Then
                Startup.OpenInteractivity()
                Exit Sub
            End If

            If InteractivityExplorerViewInst.SelectedInteracivity Is Nothing Then
                Startup.OpenInteractivity()
            Else
                ' The comparison ignores case. The same interactivity is reopened only when the
                ' container panel is hidden. If the panel is visible, the click just closes the
                ' form.
                If InteractivityExplorerViewInst.SelectedInteracivity.ToLower = Startup.SelectedInteractivity.ToLower Then
                    If EverestMainInst.pnlDCContainer.Visible = False Then
                        Startup.OpenInteractivity()
                    End If
                Else
                    Startup.OpenInteractivity()
                End If

            End If
        Catch ex As Exception
            LogException(ex, "OpenInteractivity")
        End Try
    End Sub

    Private Sub frmOpenInteractivity_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The manager refreshes its list before the reference is taken, so the links show the
            ' current recent entries.
            InteractivityManagerInst.GetRecentInteractivities()

            _RecentList = InteractivityManagerInst.RecentInteractivityPathList

            ' Must run after _RecentList is assigned.
            Me.ShowRecentlySavedIMs()
        Catch ex As Exception
            LogException(ex, "frmOpenInteractivity_Load")
        End Try
    End Sub

    Private Sub Pic_OpenInteractivity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pic_OpenInteractivity.Click
        Try
            Me.Close()
            ' Closes this dialog, then hands the click to the main window's Open toolbar handler,
            ' which takes over choosing a file.
            EverestMainInst.tlbOpen_Click(sender, e)
        Catch ex As Exception
            LogException(ex, "Pic_OpenInteractivity_Click")
        End Try
    End Sub

    Private Sub pic_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_close.Click
        Me.Close()
    End Sub

    Private Sub frmOpenInteractivity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Escape dismisses the dialog, the same as pic_close.
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            LogException(ex, "frmOpenInteractivity_KeyDown")
        End Try
    End Sub
End Class
