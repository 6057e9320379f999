Option Compare Text
Imports System.IO
Imports System.Reflection
Imports System.Resources
Imports System.Runtime.InteropServices
Imports System.Text
Imports Microsoft.Win32
Imports System.Xml
Public NotInheritable Class Utils

#Region "Constants"

	Private Const CLASSNAME As String = "Utils"

	'||Path Variables
	Public Shared mgstrActivityBuilderPath As String
	Public Shared mgstrFlashPath As String
	Public Shared mgstrXMLPath As String
	Public Shared mgstrPicturePath As String
	Public Shared mgstrSoundPath As String
	Public Shared mgstrVideoPath As String
	Public Shared PackInstallerPath As String

	'||Encryption password
	Private Const ENCRYPTION_PASSWORD As String = "ENCRYPTION_PASSWORD_PLACEHOLDER"
	'||Encryption Algorithm RC2
	Private Const CAPICOM_ENCRYPTION_ALGORITHM_RC2 As Integer = 0
	'||Encyption Key Length 40 Bits
	Private Const CAPICOM_ENCRYPTION_KEY_LENGTH_40_BITS As Integer = 1
	'' Maximum count of page interactivities
       Public Const MAX_PER_PAGE_INTERACTIVITIES_COUNT As Integer = 10
	Public Const MAX_PER_PAGE_COUNT As Integer = 10
       Public Const START_PAGE_NUMBER As Integer = 1
	Public Const START_MAX_PAGE_COUNT As Integer = 10
       Public Const MAX_PER_PAGE_CATEGORY_COUNT As Integer = 12
       Public Const INTERACTION_WIDTH As Integer = 780
       Public Const INTERACTION_HEIGHT As Integer = 500
       Public Const MAX_PER_PAGE_CATEGORY_INTERACTION As Integer = 66


#End Region

	Private Shared _resourceManager As New ResourceManager("SelvoTo.Resources", Assembly.GetExecutingAssembly())

#Region "Methods"

	''' <summary>
	''' Appends a three-line entry (time, source, description) to IB_ErrorLog.txt in the
	''' application's base directory; every Catch block in this class reports through here.
	''' </summary>
	Public Shared Function LogException(ByVal pstrErrorSource As String, ByVal pstrErrorDescription As String, Optional ByVal pbRaiseEexception As Boolean = False) As Boolean
		Dim lstrTime As String
		'||Path of the log file.
		Dim lstrLogFilePath As String
		Dim lstrmStream As StreamWriter

		lstrLogFilePath = AppDomain.CurrentDomain.BaseDirectory + "IB_ErrorLog.txt"
		' The date is built day first with no zero padding and does not follow the current
		' culture, while the time part uses the culture's short time format.
		lstrTime = System.DateTime.Now.Day.ToString + "/" + System.DateTime.Now.Month.ToString + "/" + System.DateTime.Now.Year.ToString + " " + System.DateTime.Now.ToShortTimeString()

		' An existing log is appended to, so earlier entries are kept; only a missing log is
		' created fresh.
		If File.Exists(lstrLogFilePath) = True Then
			lstrmStream = File.AppendText(lstrLogFilePath)
		Else
			lstrmStream = File.CreateText(lstrLogFilePath)
		End If

		lstrmStream.WriteLine(("Error occured on : " + lstrTime))
		lstrmStream.WriteLine(("Source : " + pstrErrorSource))
		' The trailing CrLf adds a blank line, so consecutive entries are separated.
		lstrmStream.WriteLine(("Error Description : " + (pstrErrorDescription + ControlChars.CrLf)))
		lstrmStream.Close()
		lstrmStream = Nothing
	End Function

	''' <summary>
	''' Reads the install path from HKEY_LOCAL_MACHINE under the key name stored in resources, then
	''' derives the Flash and IDX folders from it. Returns False when the key is absent or its
	''' ApplicationPath value is empty.
	''' </summary>
	Public Shared Function SetPathVariables() As Boolean

		Dim lobjActivityBuilderKey As RegistryKey
		Try
			lobjActivityBuilderKey = Registry.LocalMachine.OpenSubKey(GetString("RAPTIVITY_REGKEY"), False)

			If lobjActivityBuilderKey Is Nothing Then
				Return False
			Else
				mgstrActivityBuilderPath = CType(lobjActivityBuilderKey.GetValue("ApplicationPath"), String)
				lobjActivityBuilderKey.Close()
				' StrComp treats Nothing as an empty string, so a missing ApplicationPath value
				' also returns False here.
				If StrComp(mgstrActivityBuilderPath, "") = 0 Then
					Return False
				End If

				' The trailing separator lets folder names be joined directly, e.g. "C:\App"
				' becomes "C:\App\Flash".
				mgstrActivityBuilderPath = mgstrActivityBuilderPath + "\"
                   mgstrFlashPath = mgstrActivityBuilderPath + "Flash"
                   mgstrXMLPath = mgstrActivityBuilderPath + "IDX"
				Return True
			End If
		Catch ex As Exception
			LogException("Utils.SetPathVariables, " + ex.Source, ex.Message, False)
		End Try
	End Function

	''' <summary>
	''' ResourceManager.GetString returns Nothing for an unknown key; an empty string comes back
	''' only when the lookup throws.
	''' </summary>
	Public Shared Function GetString(ByRef pId As String) As String
		Try
			Return _resourceManager.GetString(pId)
		Catch ex As Exception
			LogException("Utils.GetString, " + ex.Source, ex.Message, False)
			Return ""
		End Try
	End Function

	'|| This Function parses File name from a given path
	Public Shared Function ParseFileName(ByRef sPath As String) As String
		Dim icount As Integer
		Try
			' This finds the last backslash by binary comparison, or 0 if there is none, so the
			' whole path is kept. For "a\b\c.xml" it gives 4, and Right takes 9 - 4 = 5
			' characters, returning "c.xml".
			icount = InStrRev(sPath, "\", -1, CompareMethod.Binary)
			Return Right(sPath, Len(sPath) - icount)
		Catch ex As Exception
			LogException("Utils.ParseFileName, " + ex.Source, ex.Message, False)
		End Try
	End Function

	'||To Return the decrypted xml string after selecting the option encrypted by internal toolkit write
       Public Shared Function GetDecryptedXMLString(ByVal pstrXmlPath As String) As String
           Dim lStreamReader As StreamReader
           Dim lstrReadText As String

           Try
               ' Open the text stream
               lStreamReader = File.OpenText(pstrXmlPath)
               ' Check for file empty
               If (Not IsNothing(lStreamReader)) Then
                   ' The whole file is read as one string before it is decrypted.
                   lstrReadText = lStreamReader.ReadToEnd()
               End If
               Return DecryptXML(lstrReadText)
           Catch ex As Exception
               LogException("Utils.GetDecryptedXMLString, " + ex.Source, ex.Message, False)
           Finally
               ' The reader is closed whether reading or decryption succeeded or threw.
               If (Not IsNothing(lStreamReader)) Then
                   lStreamReader.Close()
                   lStreamReader = Nothing
               End If
           End Try
       End Function

	''' <summary>
	''' Uses a late-bound CAPICOM EncryptedData COM object. CreateObject throws if the component is
	''' not registered, and that exception is logged.
	''' </summary>
	Public Shared Function DecryptXML(ByVal pstrEncryptedData As String) As String
		Dim lEncryptedData As Object
		Try
			lEncryptedData = CreateObject("CAPICOM.EncryptedData")
			If Not IsNothing(lEncryptedData) Then
				' The algorithm, key length and secret set here must match the settings the data
				' was encrypted with. After Decrypt, Content holds the plain XML text.
				lEncryptedData.Algorithm.Name = CAPICOM_ENCRYPTION_ALGORITHM_RC2
				lEncryptedData.Algorithm.KeyLength = CAPICOM_ENCRYPTION_KEY_LENGTH_40_BITS
				lEncryptedData.SetSecret(ENCRYPTION_PASSWORD)
				lEncryptedData.Decrypt(pstrEncryptedData)
				Return lEncryptedData.Content
			End If
		Catch ex As Exception
			LogException("Utils.DecryptXML, " + ex.Source, ex.Message, False)
		Finally
			If Not IsNothing(lEncryptedData) Then
				' Dropping the reference lets the COM object be released once it is collected.
				lEncryptedData = Nothing
			End If
		End Try
	End Function

#End Region

End Class
