''' <summary>
''' The base of an interaction model tile. The menus build tiles by reflection and know them only
''' through this class: they hook its two click events and call StopMovie before removing one.
''' </summary>
Public Class ThumbnailBase
    Inherits UserControl

    ''' <summary>A left click (or Enter) on the tile: the host inserts the tile's interactivity.</summary>
    Public Event InteractivityClicked(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>A right click on the tile or its label; sender is the control clicked.</summary>
    Public Event IntercativityRightClicked(ByVal sender As Object, ByVal e As MouseEventArgs)

    Protected Sub OnInteractivityClicked(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent InteractivityClicked(sender, e)
    End Sub

    Protected Sub OnIntercativityRightClicked(ByVal sender As Object, ByVal e As MouseEventArgs)
        RaiseEvent IntercativityRightClicked(sender, e)
    End Sub

    ''' <summary>Stops the tile's preview; a tile without one has nothing to stop.</summary>
    Public Overridable Sub StopMovie()
    End Sub

End Class
