Option Strict On
Option Explicit On

Imports System.IO
Imports CAPICOM

Public Class FileManager

    Private Const CLASSNAME As String = "FileManager"
    Private _TrialFilePath As String
    Private _PackInfo As ArrayList
    Private _ActivatedPackInfo(1) As String
    Private _DeactivatedPackInfo(1) As String
    Private _PackName As String
    Private _ActivatedStatus As Boolean
    Private _ActivationDate As String
    Private _ExtendedDays As String
    Private _encrptObj As New Encrypt()

	Public gsRequest As String
	Public gsResponse As String

    Private Const ENCRYPTION_PASSWORD As String = "<ENCRYPTION_PASSWORD>"

    Sub New()

        Try

            'Path for the  trial.dat file

            _TrialFilePath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) + "\Belrivo\Interactivities"

        Catch exp As Exception
            Utils.LogException("FileManager.GetBelrivoPath, " & exp.Source, exp.Message, False)
        End Try

    End Sub

    'Encrypt orginal data into Encrypted data
    Public Function Encrypt(ByVal strSourceDataBuffer As String) As String

        Try

            '   Declare variables.
            Dim oEncryptedData As New CAPICOM.EncryptedData
            Dim varEncryptedData As Object

            '   It must have some text.
            If strSourceDataBuffer = "" Then
                Throw New Exception("DataBuffer cannot be empty")
            End If

            '   Set algorithm and strength.
            oEncryptedData.Algorithm.Name = CAPICOM_ENCRYPTION_ALGORITHM.CAPICOM_ENCRYPTION_ALGORITHM_RC2
            oEncryptedData.Algorithm.KeyLength = CAPICOM_ENCRYPTION_KEY_LENGTH.CAPICOM_ENCRYPTION_KEY_LENGTH_40_BITS

            '   Encrypt the string with password (password also could be in a password list).
            oEncryptedData.Content = strSourceDataBuffer
            oEncryptedData.SetSecret(ENCRYPTION_PASSWORD, CAPICOM_SECRET_TYPE.CAPICOM_SECRET_PASSWORD)
            varEncryptedData = oEncryptedData.Encrypt(CAPICOM_ENCODING_TYPE.CAPICOM_ENCODE_BASE64)

            If Len(varEncryptedData) < 1 Then
                Encrypt = ""
            Else
                Encrypt = CStr(varEncryptedData)
            End If

            oEncryptedData = Nothing
        Catch exp As Exception
            Utils.LogException("FileManager.Encrypt, " & exp.Source, exp.Message, False)
        End Try

    End Function

    'Decrypt data from prepared encrypted data
    Public Function Decrypt(ByVal strEncryptedData As String) As String

        Try

            Dim oDecryptEncryptedData As New CAPICOM.EncryptedData

            '   Set algorithm and strength.
            oDecryptEncryptedData.Algorithm.Name = CAPICOM_ENCRYPTION_ALGORITHM.CAPICOM_ENCRYPTION_ALGORITHM_RC2
            oDecryptEncryptedData.Algorithm.KeyLength = CAPICOM_ENCRYPTION_KEY_LENGTH.CAPICOM_ENCRYPTION_KEY_LENGTH_56_BITS

            '   Set the password used for decryption.
            oDecryptEncryptedData.SetSecret(ENCRYPTION_PASSWORD, CAPICOM_SECRET_TYPE.CAPICOM_SECRET_PASSWORD)

            oDecryptEncryptedData.Decrypt(strEncryptedData)
            Dim ldsContent As String = oDecryptEncryptedData.Content
            Decrypt = ldsContent

        Catch exp As Exception
            Utils.LogException("FileManager.Decrypt, " & exp.Source, exp.Message, False)
        End Try

    End Function

    'Read the trial file and write its encrypted form back
    Public Function EncryptFile() As Boolean

        Dim strFullPath As String = _TrialFilePath & "\trial.dat"
        Dim strDecryptPath As String = _TrialFilePath & "\decty.txt"
        Dim SReader As StreamReader
        Dim SWriter As StreamWriter
        Try
            If (File.Exists(strDecryptPath)) Then
                File.Delete(strDecryptPath)
            End If
            SWriter = File.CreateText(strDecryptPath)
            'Create a reader for the trial.dat file
            SReader = File.OpenText(strFullPath)
            Dim OrginalData As Object = SReader.ReadToEnd()

            Dim EncryptedData As Object
            ''Encrypt orginal data into Encrypted data
            ''This is the main step does the encrypt
            EncryptedData = Me.Encrypt(CStr(OrginalData))
            SWriter.Write(EncryptedData)
            'closing a readers is very important also the Writers
            'as failure to close would led to interference with the application is object remained in the memory
            ''Close the reader
            If Not SReader Is Nothing Then
                SReader.Close()
                SReader = Nothing
            End If
            ''Close the writer
            If Not SWriter Is Nothing Then
                SWriter.Close()
                SWriter = Nothing
            End If

            File.Delete(strFullPath)
            File.Copy(strDecryptPath, strFullPath)
            File.Delete(strDecryptPath)

            Return True

        Catch exp As Exception
            Utils.LogException("FileManager.EncryptFile, " & exp.Source, exp.Message, False)
            Return False
        Finally
            If Not SReader Is Nothing Then
                SReader.Close()
                SReader = Nothing
            End If
            ''Close the writer
            If Not SWriter Is Nothing Then
                SWriter.Close()
                SWriter = Nothing
            End If
            If (File.Exists(strDecryptPath)) Then
                File.Delete(strDecryptPath)
            End If

        End Try

    End Function

    'Read the encrypted file and write its original form to a text file    
    Public Function DecryptFile() As Boolean

        Dim strFullPath As String = _TrialFilePath + "\trial.dat"
        Dim strDecryptPath As String = _TrialFilePath & "\decty.txt"
        Dim SReader As StreamReader
        Dim SWriter As StreamWriter
        Try
            If (File.Exists(strDecryptPath)) Then
                File.Delete(strDecryptPath)
            End If
            SWriter = File.CreateText(strDecryptPath)
            'Create a reader for the trial.dat file
            SReader = File.OpenText(strFullPath)
            Dim OrginalData As Object = SReader.ReadToEnd()

            Dim EncryptedData As Object
            'Decrypt the encrypted data into orginal data
            'This is the main step does the decrypt
            EncryptedData = Me.Decrypt(CStr(OrginalData))
            SWriter.Write(EncryptedData)
            'closing a readers is very important also the Writers
            'as failure to close would led to interference with the application is object remained in the memory
            'Close the reader
            SReader.Close()
            SReader = Nothing
            'Close the Wirter
            SWriter.Close()
            SWriter = Nothing

            File.Delete(strFullPath)
            File.Copy(strDecryptPath, strFullPath)
            File.Delete(strDecryptPath)

            Return True

        Catch exp As Exception
            Utils.LogException("FileManager.DecryptFile, " & exp.Source, exp.Message, False)
            Return False
        Finally
            If Not SReader Is Nothing Then
                SReader.Close()
                SReader = Nothing
            End If
            'Close the writer
            If Not SWriter Is Nothing Then
                SWriter.Close()
                SWriter = Nothing
            End If
            If (File.Exists(strDecryptPath)) Then
                File.Delete(strDecryptPath)
            End If

        End Try

    End Function

    'Read pack name and activation status (true/false) of all packs and stores in an array_list
    Public Function ReadPacks() As Boolean

        Dim SReader As StreamReader
        Dim lsLine As String
        Dim liCnt1 As Integer
        Dim liCtrPack As Integer
        Dim liCtrpack1 As Integer
        Dim lsEncryptedStr As String
        Dim lsDecryptedStr As String
        Dim lasDecryptedTxt() As String
        Dim lasPackData() As String
        Dim lasStrKeyValue() As String
        Dim liIndex1 As Integer

        'Create a reader for the trial.dat file
        Try

            SReader = File.OpenText(_TrialFilePath + "\trial.dat")
            lsEncryptedStr = SReader.ReadToEnd()
            SReader.Close()
            SReader = Nothing


            liCtrPack = 0
            liCtrpack1 = 0

            lsDecryptedStr = Decrypt(lsEncryptedStr)
            lasDecryptedTxt = Split(lsDecryptedStr, vbLf)

            For liCnt1 = 0 To (lasDecryptedTxt.Length - 1)
                lsLine = lasDecryptedTxt(liCnt1)

                If StrComp(lsLine.Trim(), "<PackInfo>", CompareMethod.Text) = 0 Then

                    For liIndex1 = liCnt1 + 1 To (lasDecryptedTxt.Length - 1)

                        ReDim lasPackData(5)
                        lsLine = lasDecryptedTxt(liIndex1)

                        If StrComp(lsLine.Trim(), "</PackInfo>", CompareMethod.Text) = 0 Then
                            Exit For
                        End If

                        lasStrKeyValue = lsLine.Split("="c)

                        lasPackData = lasStrKeyValue(1).Split("$"c)
                        If lasPackData.Length = 3 Then

                            _PackName = lasStrKeyValue(0)
                            _ActivatedStatus = CBool(lasPackData(0).Trim())

                            If _ActivatedStatus = True Then
                                'Redim and preserve the ActivatedPackInfo array
                                ReDim Preserve _ActivatedPackInfo(liCtrPack)
                                _ActivatedPackInfo(liCtrPack) = _PackName
                                'Increment the counter
                                liCtrPack = liCtrPack + 1

                            Else
                                'Redim and preserve the DeactivatedPackInfo array
                                ReDim Preserve _DeactivatedPackInfo(liCtrpack1)
                                _DeactivatedPackInfo(liCtrpack1) = _PackName

                                'Increment the counter
                                liCtrpack1 = liCtrpack1 + 1
                            End If

                            _ActivationDate = lasPackData(1)
                            _ExtendedDays = lasPackData(2)

                        Else
                            _PackName = lasStrKeyValue(0)
                            _ActivatedStatus = False
                            'Redim and preserve the DeactivatedPackInfo array
                            ReDim Preserve _DeactivatedPackInfo(liCtrpack1)
                            _DeactivatedPackInfo(liCtrpack1) = _PackName

                            'Increment the counter
                            liCtrpack1 = liCtrpack1 + 1

                        End If
                    Next
                End If
            Next

            Return True

        Catch exp As Exception
            Utils.LogException("FileManager.ReadPacks, " & exp.Source, exp.Message, False)
            Return False
        Finally
            If Not SReader Is Nothing Then
                SReader.Close()
                SReader = Nothing
            End If

        End Try

    End Function

    'Update the value of the Attribute
    Public Function UpdateFileEntry(ByVal lsAttribute As String, ByVal lsRawKey As String) As Boolean

        Dim SReader As StreamReader
        Dim SWriter As StreamWriter
        Dim lsReadLine As String
        Dim lasStrSplit() As String

        Try

            '	Decrypt the trial.dat file
            DecryptFile()

            SWriter = File.CreateText(_TrialFilePath + "\temp.txt")

            'Create a reader for the trial.dat file
            SReader = File.OpenText(_TrialFilePath + "\trial.dat")

            lsReadLine = SReader.ReadLine()

            'Writes sample key for the driver 
            SWriter.WriteLine(lsReadLine)

            Do
                lsReadLine = SReader.ReadLine()

                If Not (IsNothing(lsReadLine)) Then
                    lasStrSplit = Split(lsReadLine.Trim(), "=")

                    'condition makes sure that no logging upon
                    'entry of incorrect registry entry in trial.dat files
                    'Hence we never create a registry entries with more than one '=' sign
                    If lasStrSplit.Length = 2 Then
                        'Check whether we the Attribute
                        If StrComp(lasStrSplit(0), lsAttribute, CompareMethod.Text) = 0 Then
                            'If yes write the new value
                            SWriter.WriteLine(lsAttribute & "=" & lsRawKey)
                        Else
                            'If no then write the old value
                            SWriter.WriteLine(lsReadLine)
                        End If
                    Else
                        'if no '=' sign present write the line
                        SWriter.WriteLine(lsReadLine)
                    End If
                End If
            Loop While Not (lsReadLine Is Nothing)

            SReader.Close()
            SWriter.Close()
            SReader = Nothing
            SWriter = Nothing

            File.Delete(_TrialFilePath + "\trial.dat")
            File.Move(_TrialFilePath + "\temp.txt", _TrialFilePath + "\trial.dat")
            File.Delete(_TrialFilePath + "\temp.txt")
            'Encrypt the trial.dat
            EncryptFile()

        Catch exp As Exception
            Utils.LogException("FileManager.UpdateFileEntry, " & exp.Source, exp.Message, False)
        Finally

            'Close and set to nothing
            If Not SReader Is Nothing Then
                SReader.Close()
                SReader = Nothing
            End If

            'Close and set to nothing
            If Not SWriter Is Nothing Then
                SWriter.Close()
                SWriter = Nothing
            End If

            If File.Exists(_TrialFilePath + "\temp.txt") Then
                File.Delete(_TrialFilePath + "\temp.txt")
            End If

        End Try

    End Function

    'Delete the attribute's entry in the trial.dat
    Public Function DeleteFileEntry(ByVal lsAttribute As String) As Boolean

        Dim SReader As StreamReader
        Dim SWriter As StreamWriter
        Dim lsReadLine As String
        Dim lasStrSplit() As String

        Try

            '	Decrypt the trial.dat file
            DecryptFile()

            If File.Exists(_TrialFilePath + "\temp.txt") Then
                File.Delete(_TrialFilePath + "\temp.txt")
            End If

            SWriter = File.CreateText(_TrialFilePath + "\temp.txt")

            'Create a reader for the trial.dat file
            SReader = File.OpenText(_TrialFilePath + "\trial.dat")

            lsReadLine = SReader.ReadLine()

            'Writes sample key for the driver 
            SWriter.WriteLine(lsReadLine)

            Do
                lsReadLine = SReader.ReadLine()

                If Not (IsNothing(lsReadLine)) Then
                    lasStrSplit = Split(lsReadLine.Trim(), "=")

                    'condition makes sure that no logging upon
                    'entry of incorrect registry entry in trial.dat files
                    'Hence we never create a registry entries with more than one '=' sign
                    If lasStrSplit.Length = 2 Then
                        'Check whether we the Attribute
                        If StrComp(lasStrSplit(0), lsAttribute, CompareMethod.Text) = 0 Then
                            'If yes write NA as the value
                            SWriter.WriteLine(lsAttribute & "=NA")
                        Else
                            'If no then write the old value
                            SWriter.WriteLine(lsReadLine)
                        End If
                    Else
                        'if no '=' sign present write the line
                        SWriter.WriteLine(lsReadLine)
                    End If
                End If
            Loop While Not (lsReadLine Is Nothing)

            If Not SReader Is Nothing Then
                'Close the reader
                SReader.Close()
                SReader = Nothing
            End If

            If Not SWriter Is Nothing Then
                'Close the writer
                SWriter.Close()
                SWriter = Nothing
            End If

            File.Delete(_TrialFilePath + "\trial.dat")
            File.Move(_TrialFilePath + "\temp.txt", _TrialFilePath + "\trial.dat")
            File.Delete(_TrialFilePath + "\temp.txt")
            'Encrypt the trial.dat
            EncryptFile()

            Return True

        Catch exp As Exception

            Utils.LogException("FileManager.DeleteFileEntry, " & exp.Source, exp.Message, False)

            Return False

        Finally

            'Close and set to nothing
            If Not SReader Is Nothing Then
                SReader.Close()
                SReader = Nothing
            End If

            'Close and set to nothing
            If Not SWriter Is Nothing Then
                SWriter.Close()
                SWriter = Nothing
            End If

            If File.Exists(_TrialFilePath + "\temp.txt") Then
                File.Delete(_TrialFilePath + "\temp.txt")
            End If

        End Try

    End Function

    'Read the value of the attribute from the trial.dat
    Public Function ReadFileEntry(ByVal lsAttribute As String) As String

        Dim SReader As StreamReader
        Dim lsLine As String
        Dim liCnt1 As Integer
        Dim lsEncryptedStr As String
        Dim lsDecryptedStr As String
        Dim lasDecryptedTxt() As String
        Dim lasLineSplit() As String

        'Create a reader for the trial.dat file
        Try

            SReader = File.OpenText(_TrialFilePath + "\trial.dat")
            lsEncryptedStr = SReader.ReadToEnd()
            SReader.Close()
            SReader = Nothing

            lsDecryptedStr = Decrypt(lsEncryptedStr)
            lasDecryptedTxt = Split(lsDecryptedStr, vbLf)

            For liCnt1 = 0 To (lasDecryptedTxt.Length - 1)
                lsLine = lasDecryptedTxt(liCnt1)

                lasLineSplit = Split(lsLine.Trim(), "=")

                If lasLineSplit.Length = 2 Then
                    If StrComp(lasLineSplit(0), lsAttribute, CompareMethod.Text) = 0 Then
                        Return (lasLineSplit(1))
                    End If
                End If

            Next

            Return "NA"

        Catch exp As Exception
            Utils.LogException("FileManager.ReadFileEntry, " & exp.Source, exp.Message, False)
        Finally
            If Not SReader Is Nothing Then
                SReader.Close()
                SReader = Nothing
            End If

        End Try

    End Function

    'Check whether the attribute is present in the trial.dat
    Public Function IsFileEntryPresent(ByVal lsAttribute As Object) As Boolean

        Dim SReader As StreamReader
        Dim lsLine As String
        Dim liCnt1 As Integer
        Dim lsEncryptedStr As String
        Dim lsDecryptedStr As String
        Dim lasDecryptedTxt() As String
        Dim lasLineSplit() As String

        Try

            SReader = File.OpenText(_TrialFilePath + "\trial.dat")
            lsEncryptedStr = SReader.ReadToEnd()
            SReader.Close()
            SReader = Nothing

            lsDecryptedStr = Decrypt(lsEncryptedStr)
            lasDecryptedTxt = Split(lsDecryptedStr, vbLf)

            For liCnt1 = 0 To (lasDecryptedTxt.Length - 1)
                lsLine = lasDecryptedTxt(liCnt1)
                lasLineSplit = Split(lsLine.Trim(), "=")

                If lasLineSplit.Length = 2 Then

                    If StrComp(lasLineSplit(0), CStr(lsAttribute), CompareMethod.Text) = 0 Then
                        If Not StrComp(lasLineSplit(1), "NA", CompareMethod.Text) = 0 Then
                            Return True
                        Else
                            'if the value is NA then also return false
                            Return False
                        End If
                    End If
                End If
            Next

        Catch exp As Exception
            Utils.LogException("FileManager.IsFileEntryPresent, " & exp.Source, exp.Message, False)
            Return False
        Finally
            If Not SReader Is Nothing Then
                SReader.Close()
                SReader = Nothing
            End If

        End Try

    End Function

    'Copy the Regular code dll into the temporary location(Some folder)
    'Replace the Trial code dll in the Belrivo interactivity folder with the Regular dll
    Public Function ReplaceTrialToRegularFile() As Boolean
        Dim lsBelrivoPath As String = _TrialFilePath + "\IDX\RegularDLL.dll"
        Dim lsFilterPath As String = _TrialFilePath + "\IDX\TrialDLL.dll"
        Dim lsTemporaryPath As String = _TrialFilePath + "\EABLicense.dat"
        Try

            'COPYING THE FILE CONTENTS FROM EABLicense.dat TO Trial DLL
            If File.Exists((lsFilterPath)) Then
                File.Delete((lsFilterPath))
            End If
            File.Copy(lsTemporaryPath, lsFilterPath)
            'COPYING THE FILE CONTENTS FROM RegularDll to EabLicense.dat 
            If File.Exists(lsTemporaryPath) Then
                File.Delete(lsTemporaryPath)
            End If
            File.Copy(lsBelrivoPath, lsTemporaryPath)

            Return True

        Catch ex As Exception
            Utils.LogException("FileManager.ReplaceTrialToRegularFile, " & ex.Source, ex.Message, False)
        Finally


        End Try

    End Function

    'Copy the trial code DLL into the temporary location (like some folder)
    'Replaces the Regular code Dll in the Belrivo interactivity folder with the Trial dll 
    Public Function ReplaceRegularToTrialFile() As Boolean

        Dim lsBelrivoPath As String = _TrialFilePath + "\IDX\RegularDLL.dll"
        Dim lsFilterPath As String = _TrialFilePath + "\IDX\TrialDLL.dll"
        Dim lsTemporaryPath As String = _TrialFilePath + "\EABLicense.dat"
        Try
            'COPYING THE FILE CONTENTS FROM EABLicense.dat TO Reg DLL
            If File.Exists((lsBelrivoPath)) Then
                File.Delete((lsBelrivoPath))
            End If
            File.Copy(lsTemporaryPath, lsBelrivoPath)
            'COPYING THE FILE CONTENTS FROM TrialDll to EabLicense.dat 
            If File.Exists(lsTemporaryPath) Then
                File.Delete(lsTemporaryPath)
            End If
            File.Copy(lsFilterPath, lsTemporaryPath)

            Return True
        Catch ex As Exception
            Utils.LogException("FileManager.ReplaceRegularToTrialFile, " & ex.Source, ex.Message, False)
            Return False
        Finally


        End Try
    End Function

    'Check whether the activation status of all packs matches the given status
    Public Function ReadAllPacksStatus(ByVal lsAttribute As Boolean) As Boolean

        Dim SReader As StreamReader

        Dim lsReadLine As String
        Dim lasStrSplit() As String
        Dim lasStrSplit1() As String

        Try
            'Decrypt the trial.dat file
            DecryptFile()
            'Create a reader for the trial.dat file
            SReader = File.OpenText(_TrialFilePath + "\trial.dat")
            lsReadLine = SReader.ReadLine()
            Do
                lsReadLine = SReader.ReadLine()

                If Not (IsNothing(lsReadLine)) Then
                    'Compare the tag <packInfo>
                    If StrComp(lsReadLine.Trim(), "<packInfo>", CompareMethod.Text) = 0 Then


                        While StrComp(lsReadLine.Trim(), "</packInfo>", CompareMethod.Text) <> 0
                            lsReadLine = SReader.ReadLine()
                            'split with =
                            lasStrSplit = Split(lsReadLine.Trim(), "=")

                            If lasStrSplit.Length = 2 Then
                                'split with $
                                lasStrSplit1 = lasStrSplit(1).Split("$"c)

                                'Check the first split for the activated status
                                If CBool(lasStrSplit1(0).Trim()) <> lsAttribute Then

                                    ReadAllPacksStatus = False
                                    'Close
                                    SReader.Close()
                                    'Set to nothing
                                    SReader = Nothing
                                    'Encrypt the file
                                    EncryptFile()
                                    'Jst exit the function don't do anything
                                    Exit Function
                                End If
                            End If
                        End While
                    End If
                End If
            Loop While Not (lsReadLine Is Nothing)

            'Close
            SReader.Close()
            'Set to nothing
            SReader = Nothing
            ReadAllPacksStatus = True
            'Encrypt the file
            EncryptFile()

        Catch exp As Exception
            Utils.LogException("FileManager.ReadAllPacksStatus, " & exp.Source, exp.Message, False)
        Finally
            If Not SReader Is Nothing Then
                SReader.Close()
                SReader = Nothing
            End If
        End Try


    End Function

    'Check whether all packs are activated
    Public Function ReadAllPacksPaid() As Boolean

        Dim SReader As StreamReader

        Dim lsReadLine As String
        Dim lasStrSplit() As String
        Dim lasStrSplit1() As String

        Try

            'Decrypt the trial.dat file
            DecryptFile()
            'Create a reader for the trial.dat file
            SReader = File.OpenText(_TrialFilePath + "\trial.dat")
            lsReadLine = SReader.ReadLine()

            Do
                lsReadLine = SReader.ReadLine()
                ReadAllPacksPaid = True

                If Not (IsNothing(lsReadLine)) Then
                    'Compare the tag <packInfo>
                    If StrComp(lsReadLine.Trim(), "<PackInfo>", CompareMethod.Text) = 0 Then

                        While StrComp(lsReadLine.Trim(), "</PackInfo>", CompareMethod.Text) <> 0

                            ReDim lasStrSplit1(5)
                            lsReadLine = SReader.ReadLine()

                            If StrComp(lsReadLine.Trim(), "</PackInfo>", CompareMethod.Text) = 0 Then
                                Exit While
                            End If

                            'split with =
                            lasStrSplit = lsReadLine.Split("="c)

                            'split with $
                            lasStrSplit1 = lasStrSplit(1).Split("$"c)

                            'Check the third split for the paid status
                            If lasStrSplit1.Length = 3 Then
                                If Not CBool(lasStrSplit1(2).Trim()) Then
                                    ReadAllPacksPaid = False
                                End If
                            End If
                        End While
                    End If
                End If
            Loop While Not (lsReadLine Is Nothing)

            'Close
            SReader.Close()
            'Set to nothing
            SReader = Nothing
            'Encrypt the file
            EncryptFile()
            ReadAllPacksPaid = False

        Catch exp As Exception
            Utils.LogException("FileManager.ReadAllPacksPaid, " & exp.Source, exp.Message, False)
        Finally
            If Not SReader Is Nothing Then
                SReader.Close()
                SReader = Nothing
            End If
        End Try

    End Function

    'Check whether the given pack is paid
    Public Function ReadPackPaid(ByVal lsAttribute As String) As Boolean

        Dim SReader As StreamReader
        Dim lsLine As String
        Dim liCnt1 As Integer
        Dim liIndex1 As Integer
        Dim lsEncryptedStr As String
        Dim lsDecryptedStr As String
        Dim lasDecryptedTxt() As String
        Dim lasStrKeyValue() As String
        Dim lasPackData() As String

        'Create a reader for the trial.dat file
        Try

            SReader = File.OpenText(_TrialFilePath + "\trial.dat")
            lsEncryptedStr = SReader.ReadToEnd()
            SReader.Close()
            SReader = Nothing

            lsDecryptedStr = Decrypt(lsEncryptedStr)
            lasDecryptedTxt = Split(lsDecryptedStr, vbLf)

            For liCnt1 = 0 To (lasDecryptedTxt.Length - 1)
                lsLine = lasDecryptedTxt(liCnt1)
                ReadPackPaid = True

                If StrComp(lsLine.Trim(), "<PackInfo>", CompareMethod.Text) = 0 Then

                    For liIndex1 = liCnt1 + 1 To (lasDecryptedTxt.Length - 1)

                        ReDim lasPackData(5)
                        lsLine = lasDecryptedTxt(liIndex1)

                        If StrComp(lsLine.Trim(), "</PackInfo>", CompareMethod.Text) = 0 Then
                            Exit For
                        End If

                        lasStrKeyValue = lsLine.Split("="c)

                        lasPackData = lasStrKeyValue(1).Split("$"c)

                        If lasPackData.Length = 3 Then

                            'WRT pack if is activated
                            If StrComp(lasStrKeyValue(0), lsAttribute, CompareMethod.Text) = 0 Then
                                If Not CBool(lasPackData(2).Trim()) Then
                                    ReadPackPaid = False
                                    Exit Function
                                End If
                            End If
                        End If
                    Next
                End If
            Next

        Catch exp As Exception
            Utils.LogException("FileManager.ReadPackPaid, " & exp.Source, exp.Message, False)
            Return False
        Finally
            If Not SReader Is Nothing Then
                SReader.Close()
                SReader = Nothing
            End If

        End Try

    End Function

    'Update the value of the Attribute
    Public Function UpdatePyramidFileEntry(ByVal lsAttribute As String, ByVal lsRawKey As String) As Boolean

        Dim SReader As StreamReader
        Dim SFilterReader As StreamReader
        Dim lsPyramidFile As String
        Dim SWriter As StreamWriter
        Dim lsReadLine As String
        Dim lasStrSplit() As String
        Dim x As Integer
        Dim lsReadFromPyramid As String
        Dim lasStrSplitCode() As String

        Dim StFile As Stream

        Dim liCount As Integer
        Dim lsLine As String

        Dim lsSysPath As String


        Dim Encrypt As New Encrypt()
        Dim filterArray(15) As String

        Try

            If File.Exists(Utils.GetBelrivoPath() + "\Pyramid.000") Then
                lsSysPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.System)
                'Create a reader for the Pyramid.000 file
                If (File.Exists(Utils.GetBelrivoPath() + "\Pyramid.000")) Then
                    SReader = File.OpenText(Utils.GetBelrivoPath() + "\Pyramid.000")
                    Do
                        lsReadFromPyramid = SReader.ReadLine
                        If (StrComp(lsReadFromPyramid, "", vbBinaryCompare) <> 0) Then


                            lsReadLine = Encrypt.decryptRegistryCode(lsReadFromPyramid)
                            lasStrSplit = lsReadLine.Split("="c)

                            If (StrComp(lasStrSplit(0), "FileName", vbBinaryCompare) = 0) Then
                                lsPyramidFile = lasStrSplit(1)
                            End If
                        End If
                    Loop While lsReadFromPyramid Is Nothing = False

                    SReader.Close()
                    SReader = Nothing
                    liCount = 0
                    x = 0

                    lsPyramidFile = PopUnecessaryChars(lsPyramidFile)


                    If File.Exists(lsSysPath + "\" + lsPyramidFile) Then
                        'Create a reader for the pyramid file
                        SFilterReader = File.OpenText(lsSysPath + "\" + lsPyramidFile)

                        Do
                            lsLine = SFilterReader.ReadLine()
                            filterArray(liCount) = Encrypt.decryptRegistryCode(lsLine)
                            lasStrSplitCode = filterArray(liCount).Split("="c)
                            If StrComp(LCase(lasStrSplitCode(0)), LCase(lsAttribute), vbBinaryCompare) = 0 Then
                                x = CInt(liCount)
                                filterArray(liCount) = lasStrSplitCode(0) & "=" & lsRawKey
                                Exit Do
                            End If

                            liCount = CInt(liCount) + 1
                        Loop While (lsLine Is Nothing) = False
                        SFilterReader.Close()

                        SFilterReader = Nothing

                        StFile = File.Open(lsSysPath + "\" + lsPyramidFile, FileMode.Truncate)
                        StFile.Close()
                        StFile = Nothing

                        SWriter = File.AppendText(lsSysPath + "\" + lsPyramidFile)

                        For liCount = 0 To 2
                            SWriter.WriteLine(Encrypt.EncryptRegistryCode(filterArray(liCount)))
                        Next

                        SWriter.Close()
                        SWriter = Nothing
                    End If
                End If
            End If

        Catch exp As Exception
            MsgBox(exp.Message)
        Finally

            'Close and set to nothing
            If Not SReader Is Nothing Then
                SReader.Close()
                SReader = Nothing
            End If
            If Not SFilterReader Is Nothing Then
                SFilterReader.Close()
                SFilterReader = Nothing
            End If


            If Not SWriter Is Nothing Then
                SWriter.Close()
                SWriter = Nothing
            End If
            If Not StFile Is Nothing Then
                StFile.Close()
                StFile = Nothing
            End If
        End Try


    End Function

    Private Function GetProperSessionID(ByVal prmsTargetStr As String) As String

        Try
            GetProperSessionID = Mid(prmsTargetStr, 1, 5)

        Catch ex As Exception

        End Try

    End Function

    Private Function PopUnecessaryChars(ByVal prmsTargetStr As String) As String

        Dim recentIndex As Integer

        Try
            recentIndex = prmsTargetStr.LastIndexOf(".dat")
            PopUnecessaryChars = Mid(prmsTargetStr, 1, recentIndex + 4)

        Catch ex As Exception

        End Try

    End Function

    Public Function VerifySessionID() As Boolean


        Dim SReader As StreamReader
        Dim SSessionReader As StreamReader
        Dim decrptObj As New Encrypt
        Dim lsPyramidFile As String
        Dim lsReadLine As String
        Dim lsReadFromPyramid As String
        Dim lasStrSplit() As String
        Dim lsSysPath As String
        Dim lsSessionID As String
        Dim lasSessIDSplit() As String
        Dim lsReadSessionID As String
        Dim lsSessionIDinTrial As String
        Dim lsFilePath As String

        Try
            If File.Exists(Utils.GetBelrivoPath() + "\Pyramid.000") Then
                lsSysPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.System)
                'Create a reader for the Pyramid.000 file
                SReader = File.OpenText(Utils.GetBelrivoPath() + "\Pyramid.000")
                Do
                    lsReadFromPyramid = SReader.ReadLine
                    If (StrComp(lsReadFromPyramid, "", vbBinaryCompare) <> 0) Then


                        lsReadLine = decrptObj.decryptRegistryCode(lsReadFromPyramid)
                        lasStrSplit = Split(lsReadLine, "=")

                        If (StrComp(lasStrSplit(0), "FileName", vbBinaryCompare) = 0) Then
                            lsPyramidFile = lasStrSplit(1).ToString
                        End If
                    End If
                Loop While lsReadFromPyramid Is Nothing = False
                SReader.Close()
                SReader = Nothing

                lsPyramidFile = PopUnecessaryChars(lsPyramidFile)
                lsFilePath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.System) + "/" + lsPyramidFile.ToString
                lsFilePath = lsFilePath.Trim

                If System.IO.File.Exists(lsFilePath) Then
                    SSessionReader = File.OpenText(lsSysPath + "/" + lsPyramidFile)

                    Do
                        lsSessionID = SSessionReader.ReadLine
                        lsSessionID = decrptObj.decryptRegistryCode(lsSessionID)

                        lasSessIDSplit = lsSessionID.Split("="c)
                        If StrComp(lasSessIDSplit(0).ToLower, "sessionid", vbBinaryCompare) = 0 Then
                            lsReadSessionID = lasSessIDSplit(1)
                            Exit Do
                        End If
                    Loop While lsSessionID Is Nothing = False

                    SSessionReader.Close()
                    SSessionReader = Nothing
                End If

            End If

            lsSessionIDinTrial = ReadFileEntry("SessionID")

            If StrComp(GetProperSessionID(lsReadSessionID), lsSessionIDinTrial, vbBinaryCompare) = 0 Then
                VerifySessionID = True
            Else
                VerifySessionID = False
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            VerifySessionID = False
        Finally
            If Not SReader Is Nothing Then
                SReader.Close()
                SReader = Nothing
            End If
            If Not SSessionReader Is Nothing Then
                SSessionReader.Close()
                SSessionReader = Nothing
            End If
        End Try

    End Function

    'Make all packs deactivated
    Public Function MakeAllPacksDeactivated() As Boolean


    End Function

    'To check whether any Pack file exists.
    'A pack that trial.dat lists and that is not activated is one that can still be activated.
    Public Function IsAnyPackExists() As Boolean

        Dim lsPackName As String

        If Not ReadPacks() Then Return False
        For Each lsPackName In _DeactivatedPackInfo
            If Not lsPackName Is Nothing Then Return True
        Next
        Return False

    End Function

    'Write every activated pack of trial.dat back as not activated
    Public Function DeactivateAllPacks() As Boolean

        Dim lsPackName As String

        If Not ReadPacks() Then Return False
        For Each lsPackName In _ActivatedPackInfo
            If Not lsPackName Is Nothing Then UpdateFileEntry(lsPackName, "False")
        Next
        Return True

    End Function

	Public ReadOnly Property NonDeactivatedPacks() As String()
		Get
			Return _ActivatedPackInfo
		End Get
	End Property

	Public ReadOnly Property NonActivatedPacks() As String()
		Get
			Return _DeactivatedPackInfo
		End Get
	End Property

End Class
