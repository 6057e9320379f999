' Provides exception logging and a lenient Boolean parser for the settings class.
Imports FusionExceptionHandler

Friend Class Utils

    Private Shared gsLoggingPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & ""
    Private Shared gsLogFileName As String = "INI_ErrorLog.txt"
    'This global object should be used throughout the application 
    Public Shared ExceptionLogger As New ExceptionHandler
    Private Shared AllUsersAppDataPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)

    ''' <summary>
    ''' Writes every exception to the fixed file name "IB_ErrorLog.txt"; the application name
    ''' argument is not used.
    ''' </summary>
    Public Shared Sub LogException(ByRef pObjException As System.Exception, ByVal pstrAppName As String, ByVal pstrErrorSource As String)
        ExceptionLogger.LogException(pObjException, "IB_ErrorLog.txt", pstrErrorSource, "")
    End Sub

    ''' <summary>
    ''' Returns False for Nothing, "NA" or any text TryParse rejects, because boolValue stays False;
    ''' "true" returns True.
    ''' </summary>
    Public Shared Function parseBoolean(ByRef prmsStr As String) As Boolean

        Dim result As Boolean = False
        Dim boolValue As Boolean = False
        result = Boolean.TryParse(prmsStr, boolValue)
        Return boolValue
    End Function

End Class
