' Describes a pack with its name, description, codebase, root directory, selection flag and
' category list, and collects packs in PackList. PackList finds packs by exact, case-sensitive
' name. It can also return a deep copy of itself by serializing to memory with BinaryFormatter and
' reading the data back, which needs every object reachable from the list to be serializable.
' Failures are caught: lookups log them and report a miss, while Clone returns Nothing.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Collections.Generic

<Serializable()> _
Public Class Pack

#Region "Variables"

    Private _codebase As String
    Private _description As String
    Private _name As String
    Private _isSelectPack As Integer
    ''' <summary>
    ''' Each new Pack gets its own empty category list, so Categories is not Nothing until a caller
    ''' replaces it.
    ''' </summary>
    Private _categories As New CategoryList()
    Private _rootDirectory As String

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

    Public Property Description() As String
        Get
            Return Me._description
        End Get
        Set(ByVal Value As String)
            Me._description = Value
        End Set
    End Property

    Private _PackName As String
    Public Property PackName() As String
        Get
            Return Me._PackName
        End Get
        Set(ByVal Value As String)
            Me._PackName = Value
        End Set
    End Property


    Private _CategoryName As String
    Public Property CategoryName() As String
        Get
            Return Me._CategoryName
        End Get
        Set(ByVal Value As String)
            Me._CategoryName = Value
        End Set
    End Property

    Public Property Codebase() As String
        Get
            Return Me._codebase
        End Get
        Set(ByVal Value As String)
            Me._codebase = Value
        End Set
    End Property

    ''' <summary>
    ''' The flag is stored as an Integer. Setting True stores CInt(True), which is -1, and False
    ''' stores 0; when reading, any nonzero value counts as True.
    ''' </summary>
    Public Property IsSelectPack() As Boolean
        Get
            Return CBool(Me._isSelectPack)
        End Get
        Set(ByVal Value As Boolean)
            Me._isSelectPack = CInt(Value)
        End Set
    End Property

    Public Property Categories() As list(Of Category)
        Get
            Return Me._categories
        End Get
        Set(ByVal Value As List(Of Category))
            Me._categories = Value
        End Set
    End Property

    Public Property RootDirectory() As String
        Get
            Return Me._rootDirectory
        End Get
        Set(ByVal Value As String)
            Me._rootDirectory = Value
        End Set
    End Property

#End Region

#Region "Methods"
#End Region

End Class

<Serializable()> _
Public Class PackList

    Inherits List(Of Pack)
    Implements ICloneable

#Region "Variables"

    Const CLASSNAME As String = "PackList"
    Private _proc As String = String.Empty

#End Region

#Region "Methods"


    ''' <summary>
    ''' Returns True at the first pack whose Name equals the argument exactly, so "Basic" does not
    ''' match "basic".
    ''' </summary>
    Public Function IsPackPresent(ByVal _packName As String) As Boolean

        _proc = "PackList.IsInteractivityPresent"
        Try
            For Each _pack As Pack In Me
                If _pack.Name.Equals(_packName) Then
                    Return True
                End If
            Next
        Catch ex As Exception
            LogException(ex, _proc)
        End Try

        Return False

    End Function


    ''' <summary>
    ''' This lookup does not stop at a match, so when two packs share a name the last one in the
    ''' list is returned. It returns Nothing when none matches or the scan throws.
    ''' </summary>
    Public Function GetPack(ByVal _packName As String) As Pack

        _proc = "PackList.IsInteractivityPresent"
        Dim pack As Pack = Nothing
        Try
            For Each _pack As Pack In Me
                If _pack.Name.Equals(_packName) Then
                    pack = _pack
                End If
            Next
        Catch ex As Exception

            LogException(ex, _proc)
        End Try

        Return pack

    End Function

    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim funcReturn As Object
        _proc = "PackList.Clone"

        Try
            Using _cloneMemoryStream As New MemoryStream()
                Dim _cloneFormatter As New BinaryFormatter()
                _cloneFormatter.Serialize(_cloneMemoryStream, Me)
                ' Serialize leaves the stream positioned at its end; rewinding to 0 lets
                ' Deserialize read back the graph just written.
                _cloneMemoryStream.Position = 0
                ' The result is a new PackList whose packs and categories are separate copies, so
                ' changing them leaves the original list untouched.
                funcReturn = _cloneFormatter.Deserialize(_cloneMemoryStream)
                Return funcReturn
            End Using
        Catch ex As Exception

        End Try
        Return Nothing
    End Function


#End Region


End Class
