Imports REnginePermitManager
Public Class Utils

    Private Const CLASSNAME As String = "Utils"
    Private Shared _ResourceManagerObject As New Resources.ResourceManager("REngineScoAgent.rescString", System.Reflection.Assembly.GetExecutingAssembly())
    Private Shared lObjLicense As REnginePermitManager.REnginePermitManager.License
    Public Shared AllUsersApplicationDataPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
    Public Shared ExceptionLogger As New FusionExceptionHandler.ExceptionHandler
    Public Shared AS3StringSeparator As String = "#@@R@@#"
    Public Const CONST_INTERACTIVITY_ROOT As String = "Interactivity"
    ' changes need to be done in ICategorizedComposer class and REngineInterop.vshan project.
    Public Const CONST_INTERACTIVITY_ATTR_DLLNAME As String = "dllName"
    Public Const TINCANDRIVERJS = "tincan-min.js"

    ''' <summary>
    ''' wrapper function to get string from resources.
    ''' </summary>
    ''' <param name="pId">name of the resource key.</param>
    ''' <returns>the string correcponding to resource key.</returns>
    ''' <remarks>
    ''' Date: 9-Jan-2013
    ''' What: Creation
    ''' Why : not present earlier, implemented for new AICC implementation.
    ''' </remarks>
    Public Shared Function GetString(ByRef pId As String) As String
        Try
            Dim pstrMessage As String
            ' A missing key returns Nothing rather than raising, so the empty string is returned
            ' only when the lookup throws.
            pstrMessage = _ResourceManagerObject.GetString(pId)
            GetString = pstrMessage
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".GetString")
            GetString = ""
        End Try

    End Function

    ''' <summary>
    ''' function log the exception caught.
    ''' </summary>
    ''' <param name="pObjException">object of exception. This will hold all the information about exception caught.</param>
    ''' <param name="pstrErrorSource">name of the session or class or function etc in which exception occured.</param>
    ''' <remarks>
    ''' Date: 9-Jan-2013
    ''' What: Creation
    ''' Why : not present earlier, implemented for new AICC implementation.
    ''' </remarks>
    Public Shared Sub LogException(ByRef pObjException As Exception, ByVal pstrErrorSource As String)
        ' Every caller writes to the same log file.
        ExceptionLogger.LogException(pObjException, "IB_ErrorLog.txt", pstrErrorSource, "")
    End Sub

    ''' <summary>
    ''' This function is used to convert the dll name to have idx extension instead of dll & update the configuration file to have the new dll name for interactivity
    ''' </summary>
    ''' <param name="prmsFolderPath">Project Foler path on hard drive</param>
    ''' <param name="prmsDLLFileName">Name of the DLL file present in the Activities folder path</param>
    ''' <param name="prmsINTFileName">Name of the .int file path present in the Activities folder path</param>
    ''' <returns>returns the name of iDevice initialization file with compatible extension (.idx)</returns>
    Public Shared Function GetIDXWithCompatibleExtension(ByVal prmsFolderPath As String, ByVal prmsDLLFileName As String, ByVal prmsINTFileName As String) As String
        Dim lDLLFileName As String
        Dim lDotPos As Integer
        Dim lXDoc As System.Xml.XmlDocument
        Dim lINTRoot As System.Xml.XmlNode
        Dim lFileHandler As Object
        Try
            lDLLFileName = prmsDLLFileName
            lDotPos = lDLLFileName.LastIndexOf(".")
            ' Takes exactly three characters after the last dot, so "Quiz.dll" gives "dll". A name
            ' with fewer than three characters there throws, and the function logs it and returns
            ' Nothing.
            lDLLFileName = lDLLFileName.Substring(lDotPos + 1, 3)

            If (StrComp(LCase(lDLLFileName), "dll", CompareMethod.Text) = 0) Then
                lDLLFileName = prmsDLLFileName
                lDotPos = lDLLFileName.LastIndexOf(".")
                ' Drops the old extension and appends the IDXExtension resource. For example,
                ' "Quiz.dll" becomes "Quiz" plus that extension.
                lDLLFileName = lDLLFileName.Substring(0, lDotPos)
                lDLLFileName = lDLLFileName & GetString("IDXExtension")
                ' This is a late-bound FileSystemObject. MoveFile raises an error if the target
                ' name already exists.
                lFileHandler = CreateObject("Scripting.FileSystemObject")

                'Moving DLL to IDX file
                lFileHandler.MoveFile(prmsFolderPath & "\Activities\" & prmsDLLFileName, prmsFolderPath & "\Activities\" & lDLLFileName)

                'Updating the DLL name in Interactivity.Int file
                lXDoc = New System.Xml.XmlDocument
                ' The file has already been moved at this point. If loading or saving the XML
                ' fails, the Catch gives the file its old name back, which the configuration
                ' names.
                lXDoc.Load(prmsINTFileName)
                lINTRoot = lXDoc.DocumentElement.SelectSingleNode("//Interactivity")

                If (Not lINTRoot Is Nothing) Then
                    ' Only the first child of the Interactivity node is updated. An empty node
                    ' list yields Nothing here, so the save is skipped.
                    If (Not lINTRoot.ChildNodes(0) Is Nothing) Then
                        lINTRoot.ChildNodes(0).Attributes(CONST_INTERACTIVITY_ATTR_DLLNAME).Value = lDLLFileName
                        lXDoc.Save(prmsINTFileName)
                    End If
                End If
            Else
                lDLLFileName = prmsDLLFileName
            End If

            ' This is only reached on success. After a logged exception the function returns
            ' Nothing, or the old name when the file was moved back.
            GetIDXWithCompatibleExtension = lDLLFileName
        Catch ex As Exception
            LogException(ex, "Utils.GetIDXWithCompatibleExtension")
            ' lXDoc is set only once the file has been moved.
            If Not lXDoc Is Nothing Then
                lFileHandler.MoveFile(prmsFolderPath & "\Activities\" & lDLLFileName, prmsFolderPath & "\Activities\" & prmsDLLFileName)
                GetIDXWithCompatibleExtension = prmsDLLFileName
            End If
        Finally
            lFileHandler = Nothing
            lXDoc = Nothing
            lINTRoot = Nothing
        End Try
    End Function

    Public Shared Function GetSingletonLicenseObject() As REnginePermitManager.REnginePermitManager.License
        ' There is no Try here. An exception from getInstance reaches the caller, and the next
        ' call tries again because the cache is still empty.
        If IsNothing(lObjLicense) Then
            ' while getting singleton object for the first time, It will internally verify the signature of license file.
            ' If signature is valid, it proceeds to fetch object of License class else it throws exception.
            lObjLicense = REnginePermitManager.REnginePermitManager.License.getInstance
        End If

        'returning the license object within protected scope
        GetSingletonLicenseObject = lObjLicense
    End Function
End Class
