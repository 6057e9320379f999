' Describes a menu extension by name, assembly path, strong name and its own MenuItemList, and
' collects extensions in MenuExtensionList together with an application name. The list finds
' entries by name while ignoring case, scanning in order and stopping at the first match. Any
' exception raised during the scan is logged under the method label held in _proc and reported as
' a miss.
Imports System.Collections.Generic
Public Class MenuExtension

#Region "Variables"

    Private _name As String
    Private _assemblyPath As String
    Private _strongName As String
    ''' <summary>
    ''' This field starts as Nothing and nothing here creates the list, so callers must assign
    ''' MenuItems before using it.
    ''' </summary>
    Private _menuItems As MenuItemList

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

    Public Property AssemblyPath() As String
        Get
            Return Me._assemblyPath
        End Get
        Set(ByVal Value As String)
            Me._assemblyPath = Value
        End Set
    End Property

    Public Property StrongName() As String
        Get
            Return Me._strongName
        End Get
        Set(ByVal Value As String)
            Me._strongName = Value
        End Set
    End Property

    Public Property MenuItems() As MenuItemList
        Get
            Return Me._menuItems
        End Get
        Set(ByVal Value As MenuItemList)
            Me._menuItems = Value
        End Set
    End Property

#End Region

#Region "Methods"
#End Region

End Class


''' <summary>
''' Unlike InteractivityList and PackList, this list is not marked serializable.
''' </summary>
Public Class MenuExtensionList
    Inherits List(Of MenuExtension)

#Region "Variables"

    Const CLASSNAME As String = "MenuExtensionList"
    Private _proc As String = String.Empty
    Private _apppName As String

#End Region

#Region "Properties"
    Public Property AppName() As String
        Get
            Return _apppName
        End Get
        Set(ByVal Value As String)
            _apppName = Value
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Lowercases both names before comparing, so "Export" matches "export", using the current
    ''' culture's ToLower. A Nothing argument or a Nothing entry Name throws inside the Try; the
    ''' exception is logged and the method returns False.
    ''' </summary>
    Public Function IsMenuExtensionPresent(ByVal menuExtensionName As String) As Boolean

        _proc = "MenuExtensionList.IsMenuExtensionPresent"
        Dim _menuExtensionPresent As Boolean = False
        Try
            For Each menutExtension As MenuExtension In Me
                If menutExtension.Name.ToLower.Equals(menuExtensionName.ToLower) Then
                    _menuExtensionPresent = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            LogException(ex, _proc)
        End Try
        Return _menuExtensionPresent

    End Function

    ''' <summary>
    ''' Runs the same case-insensitive scan and returns the first matching MenuExtension, or Nothing
    ''' when there is no match or the scan fails.
    ''' </summary>
    Public Function GetMenuExtension(ByVal menuExtensionName As String) As MenuExtension

        _proc = "MenuExtensionList.GetMenuExtension"

        Dim _menuExtension As MenuExtension = Nothing
        Try
            For Each tempMenuExtension As MenuExtension In Me
                If tempMenuExtension.Name.ToLower.Equals(menuExtensionName.ToLower) Then
                    _menuExtension = tempMenuExtension
                    Exit For
                End If
        Next
        Catch ex As Exception
            LogException(ex, _proc)
        End Try

        Return _menuExtension

    End Function

#End Region

End Class
