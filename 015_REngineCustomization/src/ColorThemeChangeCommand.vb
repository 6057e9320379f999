''' <summary>
''' Groups the color changes made by applying one color theme so they can be undone or redone as a
''' single step. The list holds change commands that are called late-bound with Undo(True) or
''' Redo(True), so each command updates only its value and swatch. Before replaying them, the
''' matching theme is checked in the theme menu and its text is copied into gstrCurrentColorTheme.
''' After the loop the changed flag is set and the preview is refreshed once.
''' </summary>
Public Class ColorThemeChangeCommand
    Private Const CLASSNAME As String = "ColorThemeChangeCommand"

    ''' <summary>
    ''' Collection of color change commands; each element must expose Undo and Redo taking one
    ''' Boolean, since the calls are resolved at run time.
    ''' </summary>
    Private mObjColorChangeCommandList As Collection
    ''' <summary>
    ''' Backing field for pPreviousColorTheme, the theme active before this change.
    ''' </summary>
    Private mstrColorTheme As String

    Private Sub Class_Terminate_Renamed()
    End Sub

    Public Property ColorChangeCommandList() As Object
        Get
            ColorChangeCommandList = mObjColorChangeCommandList
        End Get
        Set(ByVal Value As Object)
            mObjColorChangeCommandList = Value
        End Set
    End Property

    ''' <summary>
    ''' Backing field for pCurrentColorTheme, the theme applied by this change.
    ''' </summary>
    Private mstrCurrentColorTheme As String
    Public Property pPreviousColorTheme() As Object
        Get
            pPreviousColorTheme = mstrColorTheme
        End Get
        Set(ByVal Value As Object)
            mstrColorTheme = Value
        End Set
    End Property


    Public Property pCurrentColorTheme() As Object
        Get
            pCurrentColorTheme = mstrCurrentColorTheme
        End Get
        Set(ByVal Value As Object)
            mstrCurrentColorTheme = Value
        End Set
    End Property

    ''' <summary>
    ''' A Nothing list makes this a no-op; an empty list still updates the menu and the global theme
    ''' name, then refreshes the preview.
    ''' </summary>
    Public Sub Undo()
        Dim objChangeCommand As Object
        Dim ctxtColor As ToolStripMenuItem
        Try
            If Not IsNothing(mObjColorChangeCommandList) Then
                gfrmInteractivityEditor.InteractionInterfaceObject.ApplyCheckMarkToSelectedTheme(pPreviousColorTheme)
                If Not IsNothing(gfrmInteractivityEditor.ctxtstrColorTheme) Then
                    ' Stops at the first checked item and copies its text; if no item is checked,
                    ' gstrCurrentColorTheme ends as Nothing.
                    For Each ctxtColor In gfrmInteractivityEditor.ctxtstrColorTheme.Items
                        If ctxtColor IsNot Nothing Then
                            If ctxtColor.Checked = True Then
                                gstrCurrentColorTheme = ctxtColor.Text
                                Exit For
                            Else
                                gstrCurrentColorTheme = Nothing
                            End If
                        End If
                    Next
                End If
                ' The commands are undone in collection order, the same order Redo uses.
                For Each objChangeCommand In mObjColorChangeCommandList
                    objChangeCommand.Undo(True)
                Next
                mblnChangedFlag = True
                ' After the loop objChangeCommand still holds the last command, or Nothing for an
                ' empty list, and that value is passed as the preview sender.
                gfrmInteractivityEditor.InteractionInterfaceObject.ShowPreviewForDetailMode(objChangeCommand, New EventArgs())
            End If
        Catch ex As Exception
            LogException(ex, "ColorThemeChangeCommand.Undo")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of Undo that checks pCurrentColorTheme and replays each command forward.
    ''' </summary>
    Public Sub Redo()
        Dim objChangeCommand As Object
        Dim ctxtColor As ToolStripMenuItem
        Try

            If Not IsNothing(mObjColorChangeCommandList) Then
                gfrmInteractivityEditor.InteractionInterfaceObject.ApplyCheckMarkToSelectedTheme(pCurrentColorTheme)
                If Not IsNothing(gfrmInteractivityEditor.ctxtstrColorTheme) Then


                    For Each ctxtColor In gfrmInteractivityEditor.ctxtstrColorTheme.Items
                        If ctxtColor IsNot Nothing Then
                            If ctxtColor.Checked = True Then
                                gstrCurrentColorTheme = ctxtColor.Text
                                Exit For
                            Else
                                gstrCurrentColorTheme = Nothing
                            End If
                        End If
                    Next
                End If
                For Each objChangeCommand In mObjColorChangeCommandList
                    objChangeCommand.Redo(True)
                Next
                mblnChangedFlag = True
                ' As in Undo, the sender is the last command replayed, or Nothing if the list is
                ' empty.
                gfrmInteractivityEditor.InteractionInterfaceObject.ShowPreviewForDetailMode(objChangeCommand, New EventArgs())
            End If
        Catch ex As Exception
            LogException(ex, "ColorThemeChangeCommand.Redo")
        Finally
        End Try
    End Sub
End Class
