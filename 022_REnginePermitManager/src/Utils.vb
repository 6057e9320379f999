Imports System.Net
Imports System.Resources
Imports REnginePathManager.REnginePathManager
Imports REnginePermitManager.REnginePermitManager

''' <summary>
''' Shared helpers of the licence manager: the licence and settings objects, its strings, the
''' error log and a few flags the program shares through it.
''' </summary>
Public NotInheritable Class Utils

#Region "Fields"

    Private Const CLASSNAME As String = "Utils"

    Public Shared AllUsersApplicationDataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)

    ''' <summary>Set when a new interactivity is started from the start page or the menu.</summary>
    Public Shared NewInterActFlag As Boolean
    ''' <summary>Set when the new-interactivity dialog has been closed.</summary>
    Public Shared AfterNewIntClose As Boolean

    Public Shared ExceptionLogger As New FusionExceptionHandler.ExceptionHandler
    Private Shared _ResourceManagerObject As New ResourceManager("REnginePermitManager.rescString", Reflection.Assembly.GetExecutingAssembly)

#End Region

#Region "Licence and settings"

    ''' <summary>The one License object of the program.</summary>
    Public Shared ReadOnly Property LicenseObject() As License
        Get
            Return License.getInstance()
        End Get
    End Property

    ''' <summary>The settings (resources.xml) the licence object works with.</summary>
    Public Shared Property INIManager() As INIFile
        Get
            Return GetSingletonINIObject()
        End Get
        Set(ByVal value As INIFile)
            LicenseObject.INIManager = value
        End Set
    End Property

    ''' <summary>
    ''' Gives the licence object's settings object, creating an empty one when the program has not
    ''' handed one in yet.
    ''' </summary>
    Public Shared Function GetSingletonINIObject() As INIFile
        If LicenseObject.INIManager Is Nothing Then
            LicenseObject.INIManager = New INIFile
        End If
        Return LicenseObject.INIManager
    End Function

#End Region

#Region "Strings and log"

    Public Shared Function GetString(ByVal pId As String) As String
        Try
            ' A missing id gives Nothing from ResourceManager.
            Return _ResourceManagerObject.GetString(pId)
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".GetString")
            Return ""
        End Try
    End Function

    Public Shared Function LogException(ByRef pObjException As Exception, ByVal pstrErrorSource As String) As Boolean
        ExceptionLogger.LogException(pObjException, "IB_ErrorLog.txt", pstrErrorSource, "")
    End Function

#End Region

    ''' <summary>True when the update address in the strings answers; any error gives False.</summary>
    Public Shared Function IsConnectionAvailable() As Boolean
        Dim request As WebRequest
        Dim response As WebResponse
        Try
            request = WebRequest.Create(New Uri(GetString("UpdateAd_XML")))
            response = request.GetResponse()
            response.Close()
            Return True
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".IsConnectionAvailable")
            Return False
        End Try
    End Function

End Class
