''' <summary>
''' Plain holder for one pack's settings. No property validates or converts its value, so a Nothing
''' or empty string read from the config is stored as it is.
''' </summary>
Public Class PackInfo

#Region "VARIABLE DECLARATION AND DEFINITION"

    Const CLASSNAME As String = "PackInfo"

    ''' <summary>
    ''' name of interaction model
    ''' </summary>
    Private _name As String

    ''' <summary>
    ''' source interaction model path
    ''' </summary>
    Private _sourcePath As String

    ''' <summary>
    ''' package destination path
    ''' </summary>
    Private _destinationPath As String

    ''' <summary>
    ''' package installation date
    ''' </summary>
    Private _installedDate As Date

    ''' <summary>
    ''' package last modified date
    ''' </summary>
    Private _modifiedDate As Date

    ''' <summary>
    ''' package version
    ''' </summary>
    Private _version As String

    ''' <summary>
    ''' whether install/uninstall/update
    ''' </summary>
    Public Enum SETUP_TYPE
        ''' <summary>
        ''' Values follow declaration order: enumInsatll 0, enumUninstall 1, enumUpdate 2.
        ''' Reordering changes the number behind any stored or compared value. Installer picks the
        ''' action from a string, not from this enum.
        ''' </summary>
        enumInsatll
        enumUninstall
        enumUpdate
    End Enum
    Private _setupType As SETUP_TYPE

    ''' <summary>
    ''' license key
    ''' </summary>
    Private _licenseKey As String

    ''' <summary>
    ''' imageName
    ''' </summary>
    Private _imageName As String

    ''' <summary>
    ''' pack installer application path
    ''' </summary>
    Public _packInstallerApplicationPath As String

    ''' <summary>
    ''' string description
    ''' </summary>
    Private _description As String

    ''' <summary>
    ''' stores package major version
    ''' </summary>
    Dim _majorVersion As String

    ''' <summary>
    ''' stores package minor version
    ''' </summary>
    Dim _minorVersion As String

#End Region

    ''' <summary>
    ''' Gets or sets name of the interaction or text name
    ''' </summary>
    Public Property Name() As String

        Get
            Return _name
        End Get

        Set(ByVal value As String)
            _name = value
        End Set

    End Property

    ''' <summary>
    ''' gets or sets source path of installation
    ''' </summary>
    Public Property SourcePath() As String
        Get
            Return _sourcePath
        End Get

        Set(ByVal value As String)
            _sourcePath = value
        End Set

    End Property

    ''' <summary>
    ''' gets or sets the destination path for install/update
    ''' </summary>
    Public Property DestinationPath() As String
        Get
            Return _destinationPath
        End Get

        Set(ByVal value As String)
            _destinationPath = value
        End Set

    End Property

    ''' <summary>
    ''' gets or sets installation date
    ''' </summary>
    Public Property InstalledDate() As Date
        Get
            Return _installedDate
        End Get

        Set(ByVal value As Date)
            _installedDate = value
        End Set

    End Property

    ''' <summary>
    ''' gets or sets modified date
    ''' </summary>
    Public Property ModifiedDate() As Date
        Get
            Return _modifiedDate
        End Get

        Set(ByVal value As Date)
            ' Date is a value type, so assigning Nothing stores its default rather than an empty
            ' value. Installer relies on this for the ModifiedDate of a new pack.
            _modifiedDate = value
        End Set

    End Property

    ''' <summary>
    ''' gets or sets version information
    ''' </summary>
    Public Property Version() As String
        Get
            Return _version
        End Get

        Set(ByVal value As String)
            _version = value
        End Set

    End Property

    ''' <summary>
    ''' gets or sets setupType
    ''' </summary>
    Public Property SetupType() As SETUP_TYPE
        Get
            Return _setupType
        End Get

        Set(ByVal value As SETUP_TYPE)
            _setupType = value
        End Set

    End Property

    ''' <summary>
    ''' gets or sets license information
    ''' </summary>
    Public Property LicenseKey() As String
        Get
            Return _licenseKey
        End Get

        Set(ByVal value As String)
            _licenseKey = value
        End Set

    End Property

    ''' <summary>
    ''' gets or sets pack installer application path
    ''' </summary>
    Public Property PackInstallerApplicationPath() As String
        Get
            Return _packInstallerApplicationPath
        End Get

        Set(ByVal value As String)
            _packInstallerApplicationPath = value
        End Set
    End Property

    ''' <summary>
    ''' gets or sets the Image
    ''' </summary>
    Public Property [Codebase]() As String
        Get
            ' Codebase is backed by _imageName and carries the image name that the registry writes
            ' as the Image attribute.
            Return _imageName
        End Get

        Set(ByVal value As String)
            _imageName = value
        End Set
    End Property

    ''' <summary>
    ''' gets or sets the pack description, specified in the i_Config.xml
    ''' </summary>
    Public Property Description() As String
        Get

            Return _description
        End Get

        Set(ByVal value As String)
            _description = value
        End Set

    End Property

    ''' <summary>
    ''' gets or sets package major version
    ''' </summary>
    Public Property MajorVersion() As String
        Get
            ' Kept as the text read from the config. Installer converts stored versions to Double
            ' only when comparing during an update, so the value must be numeric for that
            ' comparison to succeed.
            Return _majorVersion
        End Get

        Set(ByVal value As String)
            _majorVersion = value
        End Set

    End Property

    ''' <summary>
    ''' gets or sets package minor version
    ''' </summary>
    Public Property MinorVersion() As String
        Get
            Return _minorVersion
        End Get

        Set(ByVal value As String)
            _minorVersion = value
        End Set

    End Property

End Class
