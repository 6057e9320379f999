' Serializable data holder for one category: a name, codebase, description, pack name, explorer
' icon path and the list of interactivities it groups. The constructor gives each new instance a
' fresh InteractivityList, so callers can add items without first creating the list. The
' Interactivities setter can still replace that list, including with Nothing. CategoryList looks
' categories up by Name, not by CategoryName.
Option Strict On

<Serializable()> Public Class Category
    Private _name As String
    Private _codebase As String
    ''' <summary>
    ''' Binary serialization of a Category also walks this list, so the Interactivity type must be
    ''' serializable for the whole object to serialize.
    ''' </summary>
    Private _interactivities As List(Of Interactivity)
    Private _description As String
    Private _packName As String
    Private _CategoryName As String
    Private _iconFilePathForExplorerView As String

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property
    Public Property Codebase() As String
        Get
            Return _codebase
        End Get
        Set(ByVal Value As String)
            _codebase = Value
        End Set
    End Property

    Public Property Interactivities() As List(Of Interactivity)
        Get
            Return _interactivities
        End Get
        Set(ByVal value As List(Of Interactivity))
            _interactivities = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
        End Set
    End Property
    Public Property Packname() As String
        Get
            Return _packName
        End Get
        Set(ByVal value As String)
            _packName = value
        End Set
    End Property

    Public Property CategoryName() As String
        Get
            Return _CategoryName
        End Get
        Set(ByVal value As String)
            _CategoryName = value
        End Set
    End Property


    Public Property IconFilePathForExploreView() As String
        Get
            Return _iconFilePathForExplorerView
        End Get
        Set(ByVal value As String)
            _iconFilePathForExplorerView = value
        End Set
    End Property


    Public Sub IsPresent(ByVal prmInteractivityName As String)

    End Sub
    Public Sub New()
        ' Storing an InteractivityList in a List(Of Interactivity) field is a widening assignment
        ' that Option Strict accepts only because of inheritance.
        _interactivities = New InteractivityList
    End Sub
End Class
