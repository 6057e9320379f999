' Holds descriptive metadata for one interactivity as plain serializable get/set properties, and
' provides InteractivityList, a serializable List(Of Interactivity) that finds entries by exact,
' case-sensitive name. The properties store values unchanged, with no validation or defaults, and
' nothing links each Is…Enabled flag to its matching Information string, so callers must keep
' those pairs consistent. Both lookups walk the list in order and stop at the first match. Each
' first sets the shared _proc label, so that any exception is logged under the right method name
' and then treated as a miss.
Imports System.Collections.Generic

''' <summary>
''' A binary formatter serializes every private field below as-is, so any type later stored in a
''' field must also be serializable.
''' </summary>
<Serializable()> _
Public Class Interactivity

#Region "Variables"


    ''' <summary>
    ''' Fields keep their defaults until a setter runs: strings start as Nothing, Booleans as False
    ''' and Height and Width as 0, so readers must handle Nothing.
    ''' </summary>
    Private _codebase As String
    Private _flexibilityInformation As String
    Private _height As Integer
    Private _help As String
    Private _idxFilePath As String
    Private _is508Compliant As Boolean
    Private _isFlexiblityEnabled As Boolean
    Private _isSoundEnabled As Boolean
    Private _name As String
    Private _sampleFilePath As String
    Private _soundInformation As String
    Private _standard508Information As String
    Private _version As String
    Private _width As Integer
    Private _description As String
    Private _categoryName As String
    Private _packName As String
    Private _keywords As String
    Private _isPreviewOnly As Boolean
    Private _isSnapEnabled As Boolean
    Private _snapInformation As String

    ''' <summary>
    ''' Each optional capability is kept as a Boolean flag plus a free-text Information string, and
    ''' setting one never changes the other.
    ''' </summary>
    Private _isXMLImportExportEnabled As Boolean
    Private _XMLImportExportInformation As String
    Private _isHtml5Enabled As Boolean
    Private _HTML5EnabledInformation As String

    Private _sampleImagePath As String

    Public Property SampleImagePath() As String
        Get
            Return Me._sampleImagePath
        End Get
        Set(ByVal Value As String)
            Me._sampleImagePath = Value
        End Set
    End Property

    Public Property IsHTML5Enabled() As Boolean
        Get
            Return Me._isHtml5Enabled
        End Get
        Set(ByVal Value As Boolean)
            Me._isHtml5Enabled = Value
        End Set
    End Property

    Public Property HTML5Information() As String
        Get
            Return Me._HTML5EnabledInformation
        End Get
        Set(ByVal Value As String)
            Me._HTML5EnabledInformation = Value
        End Set
    End Property

    Public Property IsXMLImportExportEnabled() As Boolean
        Get
            Return Me._isXMLImportExportEnabled
        End Get
        Set(ByVal Value As Boolean)
            Me._isXMLImportExportEnabled = Value
        End Set
    End Property

    Public Property XMLImportExportInformation() As String
        Get
            Return Me._XMLImportExportInformation
        End Get
        Set(ByVal Value As String)
            Me._XMLImportExportInformation = Value
        End Set
    End Property

    Public Property IsSnapEnabled() As Boolean
        Get
            Return Me._isSnapEnabled
        End Get
        Set(ByVal Value As Boolean)
            Me._isSnapEnabled = Value
        End Set
    End Property

    Public Property SnapInformation() As String
        Get
            Return Me._snapInformation
        End Get
        Set(ByVal Value As String)
            Me._snapInformation = Value
        End Set
    End Property


    ''' <summary>
    ''' InteractivityList matches on Name with String.Equals, so the comparison is exact: "Quiz" and
    ''' "quiz" are different entries.
    ''' </summary>
    Public Property Name() As String
        Get
            Return Me._name
        End Get
        Set(ByVal Value As String)
            Me._name = Value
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

    Public Property IDXFilePath() As String
        Get
            Return Me._idxFilePath
        End Get
        Set(ByVal Value As String)
            Me._idxFilePath = Value
        End Set
    End Property

    Public Property SampleFilePath() As String
        Get
            Return Me._sampleFilePath
        End Get
        Set(ByVal Value As String)
            Me._sampleFilePath = Value
        End Set
    End Property

    Public Property Version() As String
        Get
            Return Me._version
        End Get
        Set(ByVal Value As String)
            Me._version = Value
        End Set
    End Property

    Public Property Is508Compliant() As Boolean
        Get
            Return Me._is508Compliant
        End Get
        Set(ByVal Value As Boolean)
            Me._is508Compliant = Value
        End Set
    End Property

    Public Property Standard508Information() As String
        Get
            Return Me._standard508Information
        End Get
        Set(ByVal Value As String)
            Me._standard508Information = Value
        End Set
    End Property

    Public Property IsFlexibilityEnabled() As Boolean
        Get
            Return Me._isFlexiblityEnabled
        End Get
        Set(ByVal Value As Boolean)
            Me._isFlexiblityEnabled = Value
        End Set
    End Property

    Public Property FlexibilityInformation() As String
        Get
            Return Me._flexibilityInformation
        End Get
        Set(ByVal Value As String)
            Me._flexibilityInformation = Value
        End Set
    End Property

    Public Property IsSoundEnabled() As Boolean
        Get
            Return Me._isSoundEnabled
        End Get
        Set(ByVal Value As Boolean)
            Me._isSoundEnabled = Value
        End Set
    End Property

    Public Property SoundInformation() As String
        Get
            Return Me._soundInformation
        End Get
        Set(ByVal Value As String)
            Me._soundInformation = Value
        End Set
    End Property

    Public Property Help() As String
        Get
            Return Me._help
        End Get
        Set(ByVal Value As String)
            Me._help = Value
        End Set
    End Property

    ''' <summary>
    ''' Height and Width accept any Integer, including zero or negative values; nothing checks them
    ''' against a range or each other.
    ''' </summary>
    Public Property Height() As Integer
        Get
            Return Me._height
        End Get
        Set(ByVal Value As Integer)
            Me._height = Value
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return Me._width
        End Get
        Set(ByVal Value As Integer)
            Me._width = Value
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

    Public Property CategoryName() As String
        Get
            Return Me._categoryName
        End Get
        Set(ByVal Value As String)
            Me._categoryName = Value
        End Set
    End Property

    Public Property PackName() As String
        Get
            Return Me._packName
        End Get
        Set(ByVal Value As String)
            Me._packName = Value
        End Set
    End Property


    Public Property Keywords() As String
        Get
            Return Me._keywords
        End Get
        Set(ByVal Value As String)
            Me._keywords = Value
        End Set
    End Property

    Public Property IsPreviewOnly() As Boolean
        Get
            Return Me._isPreviewOnly
        End Get
        Set(ByVal Value As Boolean)
            Me._isPreviewOnly = Value
        End Set
    End Property

#End Region


#Region "Methods"
#End Region

End Class

''' <summary>
''' Being a List(Of Interactivity), it allows duplicate names; the lookups below only ever reach the
''' first entry with a given name.
''' </summary>
<Serializable()> _
Public Class InteractivityList
    Inherits List(Of Interactivity)

#Region "Variables"

    Const CLASSNAME As String = "InteractivityList"
    REM Set the property member variable to logging
    Private _proc As String = String.Empty

#End Region

#Region "Properties"
#End Region

#Region "Methods"

    ''' <summary>
    ''' Returns True as soon as an entry's Name equals the argument exactly, and False for an empty
    ''' list. A Nothing argument simply matches nothing. An entry with a Nothing Name throws, which
    ''' is logged and ends the scan with False, even if a later entry would have matched.
    ''' </summary>
    Public Function IsInteractivityPresent(ByVal _interactivityName As String) As Boolean

        ' _proc is instance state shared by both lookups, so it holds the label of whichever
        ' lookup started last.
        _proc = "InteractivityList.IsInteractivityPresent"
        Try
            For Each _interactivity As Interactivity In Me
                If _interactivity.Name.Equals(_interactivityName) Then
                    Return True
                End If
            Next
        Catch ex As Exception
            LogException(ex, _proc)
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Uses the same scan as IsInteractivityPresent but returns the matching Interactivity itself.
    ''' It returns Nothing when no entry matches or the scan throws, so callers must check for
    ''' Nothing.
    ''' </summary>
    Public Function GetInteractivity(ByVal _interactivityName As String) As Interactivity

        _proc = "InteractivityList.GetInteractivity"

        Dim _interactivity As Interactivity = Nothing
        Try
            For Each tempInteractivity As Interactivity In Me
                If tempInteractivity.Name.Equals(_interactivityName) Then
                    _interactivity = tempInteractivity
                    ' Leaving here keeps the first match; with two entries named "Quiz", the
                    ' earlier one is returned.
                    Exit For
                End If
            Next
        Catch ex As Exception
            LogException(ex, _proc)
        End Try

        Return _interactivity

    End Function

#End Region

End Class
