Imports System.Reflection
Imports Everest

''' <summary>
''' Scenarios of the jobs that rest on what the install leaves (My Favorites and My
''' Examples in the common application data folder), run as those of Scenarios are, with its helpers.
''' </summary>
Public Module InstallScenarios
    ''' <summary>Runs the scenario of that name; False when there is none here.</summary>
    Public Function Run(ByVal strScenario As String) As Boolean
        Select Case strScenario
            Case "FavoriteFromTile" : FavoriteFromTile()
            Case "ExampleListed" : ExampleListed()
            Case Else : Return False
        End Select
        Return True
    End Function

    ''' <summary>A helper of Scenarios, by name (Scenarios2's way).</summary>
    Private Function Helper(ByVal strName As String, ByVal ParamArray aobjArgs() As Object) As Object
        Return Scenarios2.Helper(strName, aobjArgs)
    End Function

    ''' <summary>A control of a form by its name.</summary>
    Private Function Named(ByVal objForm As Form, ByVal strName As String) As Control
        Return objForm.Controls.Find(strName, True).First()
    End Function

    ''' <summary>In the media explorer: a click on the menu entry of that name; reports the tiles it shows.</summary>
    Private Sub ReportTiles(ByVal objForm As Form, ByVal strMenu As String, ByVal strKey As String)
        Helper("Click", Named(objForm, strMenu))
        Helper("Pump", 500)
        For Each objTile As ThumbnailInterface.ThumbnailBase In Descendants(objForm).OfType(Of ThumbnailInterface.ThumbnailBase)()
            Helper("Report", strKey, CType(objTile.Tag, RaptivityObjects.Interactivity).Name)
        Next
    End Sub

    Private Function Descendants(ByVal objRoot As Control) As IEnumerable(Of Control)
        Return objRoot.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Descendants(c)))
    End Function

    ''' <summary>
    ''' In the media explorer: Essential Pack, Questions, a right click on the Quiz Question tile and
    ''' Add to My Favorites on the menu it shows, then My Favorites.
    ''' </summary>
    Private Function AddFavorite(ByVal objForm As Form) As Boolean
        If Not TypeOf objForm Is InteractivityExplorer.MediaExplorer Then Return False
        CType(Descendants(objForm).First(Function(c) TypeOf c Is RaptivityButton.VistaButton AndAlso c.Text = "Essential Pack"), RaptivityButton.VistaButton).PerformClick()
        CType(Descendants(objForm).First(Function(c) TypeOf c Is RaptivityButton.VistaButton AndAlso c.Text = "Questions"), RaptivityButton.VistaButton).PerformClick()
        Dim objTile As Control = Descendants(objForm).OfType(Of ThumbnailInterface.ThumbnailBase)().First()
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(objTile, {New MouseEventArgs(MouseButtons.Right, 1, 10, 10, 0)})
        ' The menu the tile's right click shows (Mono keeps the tool strips it shows in ToolStripManager).
        Dim lstStrips As List(Of WeakReference) = CType(GetType(ToolStripManager).GetField("toolstrips", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), List(Of WeakReference))
        Dim objMenu As ContextMenuStrip = lstStrips.Select(Function(w) TryCast(w.Target, ContextMenuStrip)).Last(Function(m) Not m Is Nothing AndAlso m.Visible)
        Helper("Report", "menu", String.Join("|", objMenu.Items.Cast(Of ToolStripItem)().Select(Function(i) i.Text)))
        objMenu.Items.Cast(Of ToolStripItem)().First(Function(i) i.Text = "Add to My Favorites").PerformClick()
        Helper("Pump", 500)
        ReportTiles(objForm, "MyFavorites", "favorite")
        objForm.Close()
        Return True
    End Function

    ''' <summary>Add to My Favorites from a tile's menu in the media explorer lists the model under My Favorites.</summary>
    Private Sub FavoriteFromTile()
        Using objDialogs As Dialogs = CType(Helper("OpenMain", "", New Func(Of Form, Boolean)(AddressOf AddFavorite)), Dialogs)
            GlobalVars.EverestMainInst.mnuFromMediaExplorer.PerformClick()
            Helper("Pump", 500)
            Helper("ReportAll", "message", objDialogs.Messages)
        End Using
    End Sub

    ''' <summary>In the media explorer (opened again after the save): My Examples.</summary>
    Private Function ShowExamples(ByVal objForm As Form) As Boolean
        If Not TypeOf objForm Is InteractivityExplorer.MediaExplorer Then Return False
        ReportTiles(objForm, "MyExamples", "example")
        objForm.Close()
        Return True
    End Function

    ''' <summary>
    ''' Save as My Example from the toolbar (named MyQuiz), then New from the media
    ''' explorer (the untitled one not saved) lists the example under My Examples.
    ''' </summary>
    Private Sub ExampleListed()
        Using objDialogs As Dialogs = CType(Helper("NewQuiz", "No*", New Func(Of Form, Boolean)() {Function(f) CBool(Helper("NameExample", f))}), Dialogs)
            CType(Helper("ToolButton", Utils.GetString("ToolstripSaveExm")), ToolStripItem).PerformClick()
            Helper("Pump", 500)
            Helper("ReportAll", "message", objDialogs.Messages)
        End Using
        Using objDialogs As New Dialogs("No*", AddressOf ShowExamples)
            GlobalVars.EverestMainInst.mnuFromMediaExplorer.PerformClick()
            Helper("Pump", 500)
            Helper("ReportAll", "message", objDialogs.Messages)
        End Using
    End Sub
End Module
