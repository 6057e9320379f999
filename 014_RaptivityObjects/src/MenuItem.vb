' Describes one menu entry with its display text, paths, parent name, separator flag and integer
' spacing, and keeps such entries in MenuItemList. The list can check whether an entry is present
' and can return an entry by Name, matching while ignoring case through ToLower. It always returns
' the first match in list order. Exceptions raised while scanning are logged with the label stored
' in _proc and treated as not found.
Imports System.Collections.Generic
Public Class MenuItem

#Region "Variables"

    Private _name As String
    Private _isSeperatorNeeded As Boolean
    Private _text As String
    Private _path As String
    Private _childPath As String
    Private _parent As String
    ''' <summary>
    ''' Space is stored exactly as given, and no range is enforced.
    ''' </summary>
    Private _space As Integer

#End Region

#Region "Properties"

    Public Property Name() As String
        Get
            Return Me._name
        End Get
        Set(ByVal Value As String)
            Me._name = Value
        End Set
    End Property

    Public Property IsSeparatorNeeded() As Boolean
        Get
            Return Me._isSeperatorNeeded
        End Get
        Set(ByVal Value As Boolean)
            Me._isSeperatorNeeded = Value
        End Set
    End Property

    Public Property Text() As String
        Get
            Return Me._text
        End Get
        Set(ByVal Value As String)
            Me._text = Value
        End Set
    End Property

    Public Property Path() As String
        Get
            Return Me._path
        End Get
        Set(ByVal Value As String)
            Me._path = Value
        End Set
    End Property

    Public Property ChildPath() As String
        Get
            Return Me._childPath
        End Get
        Set(ByVal Value As String)
            Me._childPath = Value
        End Set
    End Property

    Public Property Parent() As String
        Get
            Return Me._parent
        End Get
        Set(ByVal Value As String)
            Me._parent = Value
        End Set
    End Property

    Public Property Space() As Integer
        Get
            Return Me._space
        End Get
        Set(ByVal Value As Integer)
            Me._space = Value
        End Set
    End Property

#End Region

#Region "Methods"
#End Region

End Class


''' <summary>
''' Being a plain List(Of MenuItem), it allows duplicate names, and the lookups below only see the
''' first of them.
''' </summary>
Public Class MenuItemList
    Inherits List(Of MenuItem)

#Region "Variables"

    Const CLASSNAME As String = "MenuItemList"
    Private _proc As String = String.Empty

#End Region


#Region "Methods"

    ''' <summary>
    ''' Lowercases both sides before comparing, so "Open" and "OPEN" match. A Nothing menuItemName
    ''' or item Name throws; the exception is logged and the method returns False.
    ''' </summary>
    Public Function IsMenuItemPresent(ByVal menuItemName As String) As Boolean

        _proc = "MenuItemList.IsMenuExtensionPresent"
        Dim _menuItemPresent As Boolean = False
        Try
            For Each _menuItem As MenuItem In Me
                If _menuItem.Name.ToLower.Equals(menuItemName.ToLower) Then
                    _menuItemPresent = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            LogException(ex, _proc)
        End Try
        Return _menuItemPresent

    End Function

    ''' <summary>
    ''' Returns the first MenuItem whose lowercased Name equals the lowercased argument, or Nothing
    ''' when there is none or the scan fails, so callers must check the result.
    ''' </summary>
    Public Function GetMenuItem(ByVal menuItemName As String) As MenuItem

        _proc = "MenuItemList.GetMenuExtension"

        Dim _menuItem As MenuItem = Nothing
        Try
            For Each tempMenuItem As MenuItem In Me
                If tempMenuItem.Name.ToLower.Equals(menuItemName.ToLower) Then
                    _menuItem = tempMenuItem
                    Exit For
                End If
            Next
        Catch ex As Exception
            LogException(ex, _proc)
        End Try

        Return _menuItem

    End Function

#End Region

End Class
