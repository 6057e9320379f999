''' <summary>
''' Holds the IDX details of one interactivity for display. Common.GetThumbnailFromInteractivity
''' fills it. Every field starts as Nothing, 0 or False until set.
''' </summary>
Public Class InteractionThumbnail

#Region "Class Constants and Variable declaration"

    Private Const CLASSNAME As String = "InteractionThumbnail"

    'Private variable for collecting name from IDX file.
    Private mstrName As String

    'Private variable for collecting help from IDX file.
    Private mstrHelp As String

    'Private variable for collecting category name from IDX file.
    Private mstrCategory As String

    'Private variable for collecting codebase path from IDX file.
    Private mstrCodebase As String

    'Private variable for collecting XmlSource path from IDX file.
    Private mstrXmlSource As String

    'Private variable for collecting Version from IDX file.
    Private mstrVersion As String

    'Private variable for collecting Pack name from IDX file.
    Private mstrPack As String

    'Private variable for collecting Height from IDX file.
    Private mintHeight As Integer

    'Private variable for collecting Width from IDX file.
    Private mintWidth As Integer

    'Private variable for collecting FlashLocation from IDX file.
    Private mstrFlashLocation As String

    'Private variable for collecting SampleFilePath from IDX file.
    Private mstrSampleFilePath As String

    'Private variable for collecting IDXFilePath from IDX file.
    Private mstrIDXFilePath As String

    'Private variable for collecting PackName from IDX file.
    Private mstrPackName As String

    'Private variable for collecting 508 Compliance information from IDX file.
    Private marr508 As String

    'Private variable for collecting Sound information from IDX file.
    Private marrSound As String

    'Private variable for collecting Flexibility information from IDX file.
    Private marrFlexIM As String

    'Private variable for collecting 508 Compliance descriptionfrom IDX file.
    Private marr508Information As String

    'Private variable for collecting Sound  descriptionfrom IDX file.
    Private marrSoundInformation As String

    'Private variable for collecting Flecibility descriptionfrom IDX file.
    Private marrFlexibilityInformation As String

    ''' <summary>
    ''' Stays False unless the caller copies it from the interactivity.
    ''' </summary>
    Private _isSnapEnabled As Boolean
    Private _snapInformation As String

    Private _isXMLImportExportEnabled As Boolean
    Private _xmlImportExportInformation As String

    ''' <summary>
    ''' Common.GetThumbnailFromInteractivity copies these two inside their own Try. If that read
    ''' fails, this stays False and the information stays Nothing, while the other fields are still
    ''' filled.
    ''' </summary>
    Private _isHTML5Enabled As Boolean
    Private _html5Information As String
#End Region


#Region "Public Properites"

    Public Property IsXMLImportExportEnabled() As Boolean
        Get
            Return _isXMLImportExportEnabled
        End Get
        Set(ByVal value As Boolean)
            _isXMLImportExportEnabled = value
        End Set
    End Property

    Public Property XMLImportExportInformation() As String
        Get
            Return _xmlImportExportInformation
        End Get
        Set(ByVal value As String)
            _xmlImportExportInformation = value
        End Set
    End Property

    Public Property IsSnapEnabled() As Boolean
        Get
            Return _isSnapEnabled
        End Get
        Set(ByVal value As Boolean)
            _isSnapEnabled = value
        End Set
    End Property

    Public Property SnapInformation() As String
        Get
            Return _snapInformation
        End Get
        Set(ByVal value As String)
            _snapInformation = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Dim function_retVal As String = mstrName
            '    'Gives the name field as string
            Return function_retVal
        End Get
        Set(ByVal Value As String)
            mstrName = Value
        End Set
    End Property
    Public Property Help() As String
        Get
            Dim function_retVal As String = mstrHelp
            '    'Gives the help field as string
            Return function_retVal
        End Get
        Set(ByVal Value As String)
            mstrHelp = Value
        End Set
    End Property

    Public Property CategoryName() As String
        Get
            Dim function_retVal As String = mstrCategory
            '    'Gives the categoryname field as string
            Return function_retVal
        End Get
        Set(ByVal Value As String)
            mstrCategory = Value
        End Set
    End Property

    'Note: CodeBase consists of path of the fla file
    Public Property Codebase() As String
        Get
            Dim function_retVal As String = mstrCodebase
            '    'Gives the code base field as string
            Return function_retVal
        End Get
        Set(ByVal Value As String)
            mstrCodebase = Value
        End Set
    End Property

    'Note: This consists of path of the XML file
    Public Property XMLSource() As String
        Get
            Dim function_retVal As String = mstrXmlSource
            '    'Gives the XmlSource field as string
            Return function_retVal
        End Get
        Set(ByVal Value As String)
            mstrXmlSource = Value
        End Set
    End Property

    'Note: This consists of Package version name, for example Name of interactivity is RapCue then there can be an project installed with version name RapCue1, RapCue2
    Public Property Version() As String
        Get
            Dim function_retVal As String = mstrVersion
            '    'Gives the version field as string
            Return function_retVal
        End Get
        Set(ByVal Value As String)
            mstrVersion = Value
        End Set
    End Property

    ''' <summary>
    ''' Common.GetThumbnailFromInteractivity sets both Pack and PackName from the same PackName, so
    ''' keep them equal when setting one.
    ''' </summary>
    Public Property Pack() As String
        Get
            Dim function_retVal As String = mstrPack
            '    'Gives the packname field as string
            Return function_retVal
        End Get
        Set(ByVal Value As String)
            mstrPack = Value
        End Set
    End Property


    'Note: This consists of width of the fla file.
    Public Property Width() As Integer
        Get
            Dim function_retVal As Integer = mintWidth
            '    'Gives the Width field
            Return function_retVal
        End Get
        Set(ByVal Value As Integer)
            mintWidth = Value
        End Set
    End Property

    'Note: This consists of height of the fla file.
    Public Property Height() As Integer
        Get
            Dim function_retVal As Integer = mintHeight
            '    'Gives the Height field
            Return function_retVal
        End Get
        Set(ByVal Value As Integer)
            mintHeight = Value
        End Set
    End Property

    'Note: This consists of flash location path of the demo fla
    Public Property FlashLocation() As String
        Get
            Dim function_retVal As String = mstrFlashLocation
            '    'Gives the Flashlocation field as string
            Return function_retVal
        End Get
        Set(ByVal Value As String)
            mstrFlashLocation = Value
        End Set
    End Property

    'Note: this consists of path of demo samples of interactivity fla
    Public Property SampleFilePath() As String
        Get
            Dim function_retVal As String = mstrSampleFilePath
            '    'Gives the samplefilepath field as string
            Return function_retVal
        End Get
        Set(ByVal Value As String)
            mstrSampleFilePath = Value
        End Set
    End Property

    'Note: This consists of folder path of the idx files
    Public Property IDXFilePath() As String
        Get
            Dim function_retVal As String = mstrIDXFilePath
            '    'Gives the IDXFilePath field as string
            Return function_retVal
        End Get
        Set(ByVal Value As String)
            mstrIDXFilePath = Value
        End Set
    End Property

    Public Property PackName() As String
        Get
            Dim function_retVal As String = mstrPackName
            '    'Gives the PackName field as string
            Return function_retVal
        End Get
        Set(ByVal Value As String)
            mstrPackName = Value
        End Set
    End Property

    ''' <summary>
    ''' A Boolean stored as text. It holds "True" or "False" from Boolean.ToString, so compare it as
    ''' a string, not as a Boolean.
    ''' </summary>
    Public Property Arr508() As String
        Get
            Dim function_retVal As String = marr508
            '    'Gives the 508 Compliance field as string
            Return function_retVal
        End Get
        Set(ByVal Value As String)
            marr508 = Value
        End Set
    End Property

    ''' <summary>
    ''' A Boolean stored as text, "True" or "False", like Arr508.
    ''' </summary>
    Public Property Sound() As String
        Get
            Dim function_retVal As String = marrSound
            '    'Gives the Sound field Existence information as string
            Return function_retVal
        End Get
        Set(ByVal Value As String)
            marrSound = Value
        End Set
    End Property


    ''' <summary>
    ''' A Boolean stored as text, "True" or "False", like Arr508.
    ''' </summary>
    Public Property FlexiIM() As String
        Get
            Dim function_retVal As String = marrFlexIM
            '    'Gives the Flexibility Value as string
            Return function_retVal
        End Get
        Set(ByVal Value As String)
            marrFlexIM = Value
        End Set
    End Property


    Public Property Information508() As String
        Get
            Dim function_retVal As String = marr508Information
            '    'Gives the 508 Compliance information as string
            Return function_retVal
        End Get
        Set(ByVal Value As String)
            marr508Information = Value
        End Set
    End Property

    Public Property SoundInformation() As String
        Get
            Dim function_retVal As String = marrSoundInformation
            '    'Gives the Sound field Existence information as string
            Return function_retVal
        End Get
        Set(ByVal Value As String)
            marrSoundInformation = Value
        End Set
    End Property

    Public Property FlexibilityInformation() As String
        Get
            Dim function_retVal As String = marrFlexibilityInformation
            '    'Gives the Flexibility field Existence information as string
            Return function_retVal
        End Get
        Set(ByVal Value As String)
            marrFlexibilityInformation = Value
        End Set
    End Property
    Public Property IsHTML5Enabled() As Boolean
        Get
            Return _isHTML5Enabled
        End Get
        Set(ByVal Value As Boolean)
            _isHTML5Enabled = Value
        End Set
    End Property

    Public Property HTML5Information() As String
        Get
            Return _html5Information
        End Get
        Set(ByVal Value As String)
            _html5Information = Value
        End Set
    End Property

#End Region


End Class
