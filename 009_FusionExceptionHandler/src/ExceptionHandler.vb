' Writes error reports and setup-event records to text log files, using settings read once from an
' XML file when the handler is constructed. The constructor calls ParseSettings, which fills three
' fields: detailed logging, prompting, and the log folder. LogException and LogSetupEvents then
' read those fields on each call. Both open the target file in append mode, write a block of
' lines, and close it. Any failure is swallowed, so logging never raises an error to the caller.
Imports System
Imports System.IO
Imports System.Diagnostics
Imports System.Windows.Forms
Imports Microsoft.Win32
Public Class ExceptionHandler
    Private Const CLASSNAME As String = "ExceptionHandler.vb"
    ''' <summary>
    ''' Defaults stay in force when the settings file is missing or cannot be read. With an empty
    ''' path, Path.Combine returns the bare file name, so logs land in the current directory.
    ''' </summary>
    Private _IsDetailLoggingEnabled As Boolean = False
    Private _IsPromptingEnabled As Boolean = False
    Private _LogFilePath As String = String.Empty
    Public Sub New()
        ParseSettings()
    End Sub
    Public Function GetAppPath() As String
        Dim regkey As RegistryKey
        Dim strPath As String

        Try
            ' The key is opened read-only. When it is absent, strPath becomes an empty string
            ' before Close is reached, and that empty string is what is returned.
            regkey = Registry.LocalMachine.OpenSubKey("SOFTWARE\RensaLio\Raptivity Presenter", False)
            If IsNothing(regkey) Then
                strPath = ""
            Else
                strPath = regkey.GetValue("ApplicationPath")
            End If
            regkey.Close()
        Catch ex As Exception
        Finally
            regkey = Nothing
        End Try
        Return strPath
    End Function

    Private Sub ParseSettings()
        Dim node As Xml.XmlElement
        Dim nodeList As Xml.XmlNodeList
        Dim settingsFilePath As String = ""
        Dim excepSettingsDoc As New Xml.XmlDocument
        Const XPATH = "//Settings"
        Try
            Dim AppPath As String = Application.StartupPath
            ' When the startup path contains this folder name, the settings file is looked for
            ' under the path stored in the registry instead of the executable's folder.
            If AppPath.ToLower.Contains("office11") Then AppPath = GetAppPath()
            settingsFilePath = Path.Combine(AppPath, "ExcepSettings.xml")
            ' Clearing the resolver stops Load from fetching external resources such as DTDs
            ' referenced by the settings file.
            excepSettingsDoc.XmlResolver = Nothing
            excepSettingsDoc.Load(settingsFilePath)
            ' The pattern matches every Settings element at any depth. A later element with the
            ' same type overwrites an earlier one.
            nodeList = excepSettingsDoc.DocumentElement.SelectNodes(XPATH)

            For Each node In nodeList
                Dim type As String = node.GetAttribute("type")
                Select Case type
                    Case "DetailedLog"
                        ' CType accepts text such as "True" or "false". Unconvertible text throws,
                        ' and the Catch then skips all remaining settings.
                        _IsDetailLoggingEnabled = CType(node.GetAttribute("value"), Boolean)
                    Case "Prompt"
                        _IsPromptingEnabled = CType(node.GetAttribute("value"), Boolean)
                    Case "LogFilePath"
                        _LogFilePath = node.GetAttribute("value")
                        ' An empty value falls back to ".", the current directory.
                        If String.IsNullOrEmpty(_LogFilePath) Then _LogFilePath = "."
                End Select
            Next
        Catch ex As Exception

        End Try
    End Sub

    Public Sub LogException(ByRef prmExeption As Exception, _
     ByVal pstrFileName As String, ByVal pstrErrorSource As String, ByVal pstrErrorDescription As String)
        ' Logs the current error.

        Dim errorFileFullPath As String
        Dim errorString As String
        Dim errorFile As StreamWriter = Nothing
        Dim FileName As String = pstrFileName
        Try
            errorFileFullPath = Path.Combine(_LogFilePath, FileName)

            ' Day, month and year have no zero padding, so day 5 of month 3 gives "5/3/", followed
            ' by the culture's short time.
            errorString = DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " " + _
                          DateTime.Now.ToShortTimeString

            If File.Exists(errorFileFullPath) Then 'added for creating new file if that doesn't exists
                errorFile = File.AppendText(errorFileFullPath)
            Else
                errorFile = File.CreateText(errorFileFullPath)
            End If
            errorFile.WriteLine("Error occured on : " + errorString)
            errorFile.WriteLine("Source :" + pstrErrorSource)
            ' The full exception text, including any stack trace, is always written even when
            ' detailed logging is off.
            errorFile.WriteLine("Error Description : " + prmExeption.ToString() + vbCrLf)

            If _IsDetailLoggingEnabled Then
                errorFile.WriteLine("**********D*E*T*A*I*L*E*D***********E*X*C*E*P*T*I*O*N***********")
                errorFile.WriteLine(" ")
                errorFile.WriteLine("Message: " + prmExeption.Message)
                errorFile.WriteLine(" ")
                errorFile.WriteLine("Exeption Info: " + prmExeption.ToString())
                errorFile.WriteLine(" ")
                errorFile.WriteLine("Stacktrace: " + prmExeption.StackTrace)
                errorFile.WriteLine(" ")
                errorFile.WriteLine("Source: " + prmExeption.Source)
                errorFile.WriteLine(" ")
                errorFile.WriteLine("****************************************************************")
            End If

            If _IsPromptingEnabled Then
                ' MsgBox is modal, so the calling thread waits here until the user closes it.
                MsgBox(prmExeption.StackTrace)
            End If

            errorFile.Close()
            ' Setting the writer to Nothing keeps the Finally block from closing it a second time.
            errorFile = Nothing
        Catch ex As Exception
        Finally
            ' Reached with an open writer only when a write failed, so the file handle is still
            ' released.
            If Not errorFile Is Nothing Then
                errorFile.Close()
                errorFile = Nothing
            End If

        End Try
    End Sub


    Public Sub LogSetupEvents(ByRef StatementID As String, ByRef pstrFileName As String)
        Dim errorFileFullPath As String
        Dim errorString As String
        Dim errorFile As StreamWriter = Nothing
        Dim FileName As String = pstrFileName
        Try
            errorFileFullPath = Path.Combine(_LogFilePath, FileName)

            errorString = DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " " + _
                          DateTime.Now.ToShortTimeString

            If File.Exists(errorFileFullPath) Then
                errorFile = File.AppendText(errorFileFullPath)
            Else
                errorFile = File.CreateText(errorFileFullPath)
            End If
            errorFile.WriteLine(vbCrLf + "****************************************************************")
            errorFile.WriteLine("Log: ")
            errorFile.WriteLine("Statement ID :" + StatementID)
            errorFile.WriteLine("Date/Time :" + errorString)
            ' Minutes and seconds are unpadded and read from a fresh clock call, so 7 minutes 5
            ' seconds prints "7:5".
            errorFile.WriteLine("Minutes/Seconds : " & DateTime.Now.Minute & ":" & DateTime.Now.Second)
            errorFile.WriteLine("****************************************************************")

            errorFile.Close()
            errorFile = Nothing
        Catch ex As Exception
        Finally
            If Not errorFile Is Nothing Then
                errorFile.Close()
                errorFile = Nothing
            End If

        End Try
    End Sub


End Class
